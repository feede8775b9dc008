Imports System.IO
Imports System.Reflection
Imports Xunit
Imports WorkPlan3
Imports WorkPlan3.WP3bas

''' <summary>
''' The two calendars (月別表示カレンダー, 一覧表形式Calendar), the day-memo dialog and the
''' recurring-entry editor, driven through the forms' own handlers on the shipped sample
''' (December 2026: memo 「忘年会 18:00」 on the 24th, 「月次報告」 on the 25th of every month,
''' yearly 記念日 「創立記念日」 from 2000/04/01).
''' </summary>
<Collection("WorkCheck")>
Public Class CalendarTests
    Implements IDisposable

    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "wp3cal" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Cal As 月別表示カレンダー
    Private Const F As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Public Sub New()
        Directory.CreateDirectory(Dir)
        SampleCopyForCalendars(Dir)
        TargetYMDserial = #12/15/2026#
        Cal = New 月別表示カレンダー
        RunOn(Cal, "GListIndexSelectedをGroupSelectListに表示")
        Show月(Cal, 2026, 12)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Cal.Dispose()
        Global.WorkPlan3.My.MyProject.Forms.メモ追加編集 = Nothing
        Global.WorkPlan3.My.MyProject.Forms.定型データ設定編集 = Nothing
        Directory.Delete(Dir, True)
    End Sub

    ''' <summary>Sets the year and month as the load does (no redraw while firstload) and draws.</summary>
    Private Shared Sub Show月(c As 月別表示カレンダー, y As Integer, m As Integer)
        c.NumericUpDown1.Value = y : c.NumericUpDown2.Value = m
        RunOn(c, "カレンダー表示")
    End Sub

    ''' <summary>Grid cell (1..42, 1 = top-left Sunday) of a date in the shown month.</summary>
    Private Function Cell(d As Date) As Integer
        Dim first As Date = DateSerial(Cal.NumericUpDown1.Value, Cal.NumericUpDown2.Value, 1)
        Return DateDiff(DateInterval.Day, first.AddDays(-Weekday(first)), d)
    End Function

    ''' <summary>A point inside the cell of a date, on its text line n (1 = first line under the date).</summary>
    Private Function Punkt(d As Date, Optional line As Integer = 1) As MouseEventArgs
        Dim c As Integer = Cell(d) - 1
        Dim w As Integer = (Cal.PictureBox4.Width - 3) \ 7, h As Integer = (Cal.PictureBox4.Height - 3) \ 6
        Return New MouseEventArgs(MouseButtons.Left, 1, (c Mod 7) * w + w \ 2, (c \ 7) * h + 20 + 13 * (line - 1) + 6, 0)
    End Function

    Private Function Lines(d As Date) As Integer
        Return CType(Fld(Cal, "PJkankeigyosu"), Integer())(Cell(d))
    End Function

    Private Shared Function MemoAt(d As Date) As List(Of String)
        Dim r As New List(Of String)
        For i As Integer = 1 To Tukigotomemolabelsu
            If Trim(TukigotoMemoText(i)) <> "" AndAlso DateSerial(TukigotoMemoYear(i), TukigotoMemoMonth(i), TukigotoMemoDay(i)) = d Then r.Add(TukigotoMemoText(i))
        Next
        Return r
    End Function

    ''' <summary>Answers the modal windows the code opens next, one step per window.</summary>
    Private Shared Sub Drive(ParamArray steps() As Action(Of Form))
        Dim q As New Queue(Of Action(Of Form))(steps)
        Dim done As New List(Of Form)
        Dim t As New Timer With {.Interval = 150}
        AddHandler t.Tick, Sub()
                               Dim top As Form = Nothing
                               For Each fm As Form In Application.OpenForms
                                   If fm.Modal AndAlso fm.Visible AndAlso Not done.Contains(fm) Then top = fm
                               Next
                               If top Is Nothing Then Exit Sub
                               done.Add(top)
                               Dim s As Action(Of Form) = q.Dequeue()
                               If q.Count = 0 Then t.Stop()
                               top.BeginInvoke(Sub() s(top))
                           End Sub
        t.Start()
    End Sub

    Private Shared ReadOnly OK As Action(Of Form) = Sub(fm) fm.DialogResult = DialogResult.OK

    ''' <summary>Brownish pixels (the sample's memo colour 165,42,42) inside a rectangle of a bitmap.</summary>
    Private Shared Function HasMemoInk(b As Bitmap, r As Rectangle) As Boolean
        For x As Integer = Math.Max(0, r.Left) To Math.Min(b.Width, r.Right) - 1
            For y As Integer = Math.Max(0, r.Top) To Math.Min(b.Height, r.Bottom) - 1
                Dim c As Color = b.GetPixel(x, y)
                If c.A > 0 AndAlso c.R > 110 AndAlso c.G < 90 AndAlso c.B < 90 AndAlso c.R - c.G > 50 Then Return True
            Next
        Next
        Return False
    End Function

    ' ---------------------------------------------------------------- monthly calendar

    ''' <summary>Month 13 and 0 roll into the next / previous year; a year before the range gives the message and goes back to this year.</summary>
    <Fact>
    Public Sub 月別_月送りと表示範囲()
        Cal.GetType().GetField("firstload", F).SetValue(Cal, False)   ' as Activated does
        Cal.NumericUpDown2.Value = 13
        Assert.Equal({2027D, 1D}, {Cal.NumericUpDown1.Value, Cal.NumericUpDown2.Value})
        Assert.True(Lines(#1/25/2027#) > 0)                          ' 月次報告 redrawn for January
        Cal.NumericUpDown2.Value = 0
        Assert.Equal({2026D, 12D}, {Cal.NumericUpDown1.Value, Cal.NumericUpDown2.Value})

        Dim shown As Boolean = False
        Drive(Sub(fm)
                  shown = True
                  fm.DialogResult = DialogResult.OK
              End Sub)
        Cal.NumericUpDown1.Value = Now.Year - BeforeNowYear - 1
        Assert.True(shown)
        Assert.Equal(CDec(Now.Year), Cal.NumericUpDown1.Value)
    End Sub

    ''' <summary>The month grid: six weeks from the Sunday on or before the 1st (a month starting on Sunday starts with its 1st).</summary>
    <Theory>
    <InlineData(2026, 2, "2026/02/01", "2026/03/14")>
    <InlineData(2026, 4, "2026/03/29", "2026/05/09")>
    <InlineData(2027, 1, "2026/12/27", "2027/02/06")>
    Public Sub 月別_マスの最初と最後の日(y As Integer, m As Integer, first As String, last As String)
        Cal.NumericUpDown1.Value = y : Cal.NumericUpDown2.Value = m
        Dim w As Integer = Cal.PictureBox4.Width, h As Integer = Cal.PictureBox4.Height
        Assert.Equal(CDate(first), CDate(RunOn(Cal, "GetYMD", w \ 14, h \ 12)))
        Assert.Equal(CDate(last), CDate(RunOn(Cal, "GetYMD", w - w \ 14, h - h \ 12)))
    End Sub

    ''' <summary>Group display: only the chosen group's tasks are drawn; the choice shows in Label18.</summary>
    <Fact>
    Public Sub 月別_表示グループの指定()
        Assert.Equal(1, Lines(#12/14/2026#))          ' 要件ヒアリング (顧客), done 12/14
        RunOn(Cal, "表示グループの指定ToolStripMenuItem_Click", Cal, EventArgs.Empty)
        RunOn(Cal, "GroupListSelect", 1)                 ' 社内
        RunOn(Cal, "Button25_Click", Cal, EventArgs.Empty)
        Assert.Equal("社内", Cal.Label18.Text)
        Assert.Equal(0, Lines(#12/14/2026#))
        Assert.Equal(1, Lines(#12/20/2026#))          ' 棚卸し担当の割当 (社内)
    End Sub

    ' ---------------------------------------------------------------- day memos

    ''' <summary>Shift+click, type, Enter: a new memo on the clicked day.</summary>
    <Fact>
    Public Sub 月別_メモ入力Enterで追加()
        Dim n As Integer = Tukigotomemolabelsu
        RunOn(Cal, "PictureBox4_MouseDown", Cal.PictureBox4, Punkt(#12/17/2026#))
        Cal.TextBox1.Text = "打合せ"
        RunOn(Cal, "TextBox1_KeyDown", Cal.TextBox1, New KeyEventArgs(Keys.Enter))
        Assert.Equal(n + 1, Tukigotomemolabelsu)
        Assert.Equal({"打合せ"}, MemoAt(#12/17/2026#))
        Assert.True(wp3datachange)
        Assert.Equal(n + 1, CType(Fld(Cal, "日毎メモIndex"), Integer(,))(Cell(#12/17/2026#), 1))
    End Sub

    ''' <summary>Right-click menu on a memo line: a move cancelled keeps the memo; move it to another day, then delete it there; a line with no memo is refused.</summary>
    <Fact>
    Public Sub 月別_メモの移動と削除()
        RunOn(Cal, "PictureBox4_MouseDown", Cal.PictureBox4, Punkt(#12/24/2026#))
        RunOn(Cal, "メモを他の日に移動ToolStripMenuItem_Click", Cal, EventArgs.Empty)
        RunOn(Cal, "キャンセルToolStripMenuItem_Click", Cal, EventArgs.Empty)
        Assert.Equal({"忘年会 18:00"}, MemoAt(#12/24/2026#))

        RunOn(Cal, "PictureBox4_MouseDown", Cal.PictureBox4, Punkt(#12/24/2026#))
        RunOn(Cal, "メモを他の日に移動ToolStripMenuItem_Click", Cal, EventArgs.Empty)
        Assert.Empty(MemoAt(#12/24/2026#))
        RunOn(Cal, "PictureBox4_MouseDown", Cal.PictureBox4, Punkt(#12/30/2026#))
        Assert.Equal({"忘年会 18:00"}, MemoAt(#12/30/2026#))

        RunOn(Cal, "PictureBox4_MouseDown", Cal.PictureBox4, Punkt(#12/30/2026#))
        RunOn(Cal, "メモの削除ToolStripMenuItem_Click", Cal, EventArgs.Empty)
        Assert.Empty(MemoAt(#12/30/2026#))

        Dim shown As Boolean = False
        Drive(Sub(fm)
                  shown = True
                  fm.DialogResult = DialogResult.OK
              End Sub)
        Dim e As MouseEventArgs = Punkt(#12/9/2026#)
        RunOn(Cal, "PictureBox4_MouseDown", Cal.PictureBox4, New MouseEventArgs(MouseButtons.Right, 1, e.X, e.Y, 0))
        Assert.True(shown)                              ' 「メモ行ではありませんので…」
    End Sub

    ''' <summary>Memo search: hits listed as yyyy/MM/dd + text; a double-click jumps to the day.</summary>
    <Fact>
    Public Sub 月別_メモ検索()
        Cal.ComboBox1.Text = "忘年会"
        RunOn(Cal, "ComboBox1_KeyDown", Cal.ComboBox1, New KeyEventArgs(Keys.Enter))
        Assert.Equal({"2026/12/24    忘年会 18:00"}, Cal.ListBox1.Items.Cast(Of String)().ToArray())
        Cal.ComboBox1.Text = "始め"
        RunOn(Cal, "ComboBox1_KeyDown", Cal.ComboBox1, New KeyEventArgs(Keys.Enter))
        RunOn(Cal, "ListBox1_DoubleClick", Cal.ListBox1, EventArgs.Empty)
        Assert.Equal({2027D, 1D}, {Cal.NumericUpDown1.Value, Cal.NumericUpDown2.Value})
        Assert.Equal(#1/4/2027#, TargetYMDserial)
        Cal.ComboBox1.Text = "該当なし語"
        RunOn(Cal, "ComboBox1_KeyDown", Cal.ComboBox1, New KeyEventArgs(Keys.Enter))
        Assert.Equal("    ******該当データなし******", Cal.ListBox1.Items(0))
    End Sub

    ''' <summary>Double-click a day: メモ追加編集 adds, edits and deletes that day's memos.</summary>
    <Fact>
    Public Sub メモ追加編集_追加修正削除()
        Dim n As Integer = Tukigotomemolabelsu
        Dim listed As String = Nothing, picked As String = Nothing
        Drive(Sub(fm)
                  Dim d As メモ追加編集 = CType(fm, メモ追加編集)
                  listed = String.Join("|", d.ListBox1.Items.Cast(Of String)())
                  d.TextBox1.Text = "プレゼント" : d.Button1.PerformClick()
                  d.ListBox1.SelectedIndex = 0
                  picked = d.TextBox1.Text
                  d.TextBox1.Text = "忘年会 19:00" : d.Button2.PerformClick()
                  d.ListBox1.SelectedIndex = 1 : d.Button3.PerformClick()
                  d.Button4.PerformClick()
              End Sub)
        RunOn(Cal, "PictureBox4_MouseDoubleClick", Cal.PictureBox4, Punkt(#12/24/2026#))
        Assert.Equal(#12/24/2026#, TargetYMDserial)
        Assert.Equal("忘年会 18:00", listed)
        Assert.Equal("忘年会 18:00", picked)
        Assert.Equal({"忘年会 19:00"}, MemoAt(#12/24/2026#))
        Assert.Equal(n + 1, Tukigotomemolabelsu)         ' the deleted one keeps its slot, blank
        Assert.True(wp3datachange)
    End Sub

    ' ---------------------------------------------------------------- per-project font

    ''' <summary>Double-clicking a project name while 「プロジェクト毎のカラー表示」 is off only warns.</summary>
    <Fact>
    Public Sub 月別_プロジェクト毎フォント_設定なしは警告()
        PJgotoColor = False
        Dim shown As Boolean = False
        Drive(Sub(fm)
                  shown = True
                  fm.DialogResult = DialogResult.OK
              End Sub)
        RunOn(Cal, "PictureBox2_DoubleClick", Cal.PictureBox2, New MouseEventArgs(MouseButtons.Left, 2, 10, 5, 0))
        Assert.True(shown)
        Assert.False(wp3datachange)
    End Sub

    ' ---------------------------------------------------------------- recurring entries

    ''' <summary>An empty new row is refused on OK; a 「第2 火曜日」 row is stored and drawn on the 2nd Tuesday only.</summary>
    <Fact>
    Public Sub 定型データ_第n曜日を追加して表示()
        Dim refused As Boolean = False
        Drive(Sub(fm)
                  Dim d As 定型データ設定編集 = CType(fm, 定型データ設定編集)
                  RunOn(d, "Button6_Click", d, EventArgs.Empty)
                  RunOn(d, "Button4_Click", d, EventArgs.Empty)   ' 「月間指定に未入力行あり」
                  Dim g As DataGridView = CType(d.GetType().GetProperty("DataGridView1", F).GetValue(d), DataGridView), r As Integer = g.Rows.Count - 1
                  g("表示Text", r).Value = "定例会" : g("指定日付", r).Value = ""
                  g("第週指定", r).Value = "" : g("第曜日指定", r).Value = "第2" : g("指定曜日", r).Value = "火曜日"
                  RunOn(d, "Button4_Click", d, EventArgs.Empty)
              End Sub,
              Sub(fm)
                  refused = True
                  fm.DialogResult = DialogResult.OK
              End Sub)
        RunOn(Cal, "定型データ表示設定ToolStripMenuItem_Click", Cal, EventArgs.Empty)
        Assert.True(refused)
        Assert.Equal(2, 定型データ数)
        Assert.Equal({"定例会", "", "2", "火"}, {hyozitext(2), hyozituki(2), hyoziyobinumber(2), hyoziyobi(2)})
        RunOn(Cal, "カレンダー表示")
        Assert.Equal(1, Lines(#12/8/2026#))           ' 2nd Tuesday of December 2026
        Assert.Equal(0, Lines(#12/1/2026#))
        Assert.Equal(0, Lines(#12/15/2026#))
        Assert.True(Lines(#12/25/2026#) >= 1)          ' 月次報告 (day 25) still there
    End Sub

    ''' <summary>The editor: a month list typed as the hint shows, kept across the font button, also with a new row without a font;
    ''' an empty cell opens an empty edit box; rows picked apart are deleted alone; a start date in another form; 年間の削除 with no row chosen deletes nothing.</summary>
    <Fact>
    Public Sub 定型データ_月の指定と書体ボタンと年間の削除()
        Dim months As String = Nothing, text As String = Nothing, yearly As Integer = -1, yearlyBefore As Integer = 0, edit As String = Nothing
        Drive(Sub(fm)
                  Dim d As 定型データ設定編集 = CType(fm, 定型データ設定編集)
                  Dim g As DataGridView = CType(d.GetType().GetProperty("DataGridView1", F).GetValue(d), DataGridView)
                  Dim tb As TextBox = CType(d.GetType().GetProperty("TextBox2", F).GetValue(d), TextBox)
                  g.CurrentCell = g("指定月", 0) : tb.Text = "5,6"
                  RunOn(d, "TextBox2_KeyDown", tb, New KeyEventArgs(Keys.Enter))
                  g.CurrentCell = g("表示Text", 0) : tb.Text = "月次報告書"
                  RunOn(d, "TextBox2_KeyDown", tb, New KeyEventArgs(Keys.Enter))
                  g.CurrentCell = g("第週指定", 0) : RunOn(d, "CellEdit") : Application.DoEvents()   ' the editor's {End} key
                  edit = tb.Text
                  RunOn(d, "TextBox2_KeyDown", tb, New KeyEventArgs(Keys.Escape))
                  RunOn(d, "Button6_Click", d, EventArgs.Empty)          ' a new row, no font chosen
                  RunOn(d, "Button1_Click", d, EventArgs.Empty)          ' a new yearly row, no font chosen
                  g.CurrentCell = g("表示Text", 0)
                  RunOn(d, "Button2_Click", d, EventArgs.Empty)          ' the font dialog, cancelled
                  months = CStr(g("指定月", 0).Value) : text = CStr(g("表示Text", 0).Value)
                  RunOn(d, "Button6_Click", d, EventArgs.Empty) : RunOn(d, "Button6_Click", d, EventArgs.Empty)
                  g("表示Text", 2).Value = "追加" : g("指定日付", 2).Value = "10日"
                  g.ClearSelection() : g(0, 1).Selected = True : g(0, 3).Selected = True
                  RunOn(d, "Button7_Click", d, EventArgs.Empty)          ' rows 2 and 4 picked apart: row 3 stays
                  Dim g2 As DataGridView = CType(d.GetType().GetProperty("DataGridView2", F).GetValue(d), DataGridView)
                  g2(0, 1).Value = "記念日" : g2(2, 1).Value = "2001/05/05"
                  Dim start As Object = g2(2, 0).Value
                  g2(2, 0).Value = "4/1/2000"
                  RunOn(d, "DataGridView2_CellMouseMove", g2, New DataGridViewCellMouseEventArgs(3, 0, 0, 0, New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0)))
                  g2(2, 0).Value = start
                  yearlyBefore = g2.Rows.Count
                  g2.ClearSelection()
                  RunOn(d, "Button3_Click", d, EventArgs.Empty)
                  yearly = g2.Rows.Count
                  RunOn(d, "Button4_Click", d, EventArgs.Empty)
              End Sub,
              Sub(fm) fm.DialogResult = DialogResult.Cancel)
        RunOn(Cal, "定型データ表示設定ToolStripMenuItem_Click", Cal, EventArgs.Empty)
        Assert.Equal("5,6月", months)
        Assert.Equal("月次報告書", text)
        Assert.Equal("", edit)
        Assert.Equal({"月次報告書", "5,6"}, {hyozitext(1), hyozituki(1)})
        Assert.Equal({"追加", "10"}, {hyozitext(2), hyozibi(2)})
        Assert.Equal(#5/5/2001#, 年表示起点日(2))
        Assert.True(yearlyBefore > 0)
        Assert.Equal(yearlyBefore, yearly)
    End Sub

    ''' <summary>Yearly entries land on their day each year; a December grid takes January dates of the next year.</summary>
    <Fact>
    Public Sub 年定型_毎年の日と年の変わり目()
        Show月(Cal, 2026, 4)
        Assert.Equal(1, Lines(#4/1/2026#))
        Assert.Equal("創立記念日 ２６周年", Cal.Get年TargetString(1, 26))
        年表示起点日(1) = #1/3/2000#
        Show月(Cal, 2026, 12)
        Assert.Equal(1, Lines(#1/3/2027#))            ' in the grid's tail row
        年定型表示終了日(1) = "2027/01/03"            ' the end date itself is excluded
        RunOn(Cal, "カレンダー表示")
        Assert.Equal(0, Lines(#1/3/2027#))
    End Sub

    ' ---------------------------------------------------------------- list calendar

    ''' <summary>A click picks day column*10+row in the month list; 「２週間表示へ」 starts the two weeks on the target's Sunday and draws each memo in its own day's row;
    ''' the month print leaves out a recurring day past the month's end.</summary>
    <Fact>
    Public Sub 一覧_月毎と２週間表示()
        Using c As New 一覧表形式Calendar
            RunOn(c, "GListIndexSelectedをGroupSelectListに表示")
            c.NumericUpDown1.Value = 2026 : c.NumericUpDown2.Value = 12
            RunOn(c, "一覧表示")
            Dim w As Integer = c.PictureBox1.Width, hh As Integer = CInt(Fld(c, "OneDayheight"))
            Assert.Equal(#12/24/2026#, CDate(RunOn(c, "GetClickDay", w * 5 \ 6, 20 + hh * 3 + hh \ 2)))

            TargetYMDserial = #12/16/2026#
            RunOn(c, "Button4_Click", c, EventArgs.Empty)
            Assert.Equal("月毎表示へ", c.Button4.Text)
            Assert.Equal(#12/13/2026#, CDate(Fld(c, "HyoziStartDay")))
            Dim b As Bitmap = CType(c.PictureBox1.BackgroundImage, Bitmap)
            Dim dw As Integer = CInt(Fld(c, "OneDayWidth")), h As Integer = CInt(Fld(c, "OneDayheight"))
            ' 12/24 is the 12th day: right column, 5th row (Thursday)
            Assert.True(HasMemoInk(b, New Rectangle(144 + dw, 20 + 4 * h, dw, h)))
            Assert.False(HasMemoInk(b, New Rectangle(144 + dw, 20, dw, h)))

            RunOn(c, "Button3_Click", c, EventArgs.Empty)       ' 次の週
            Assert.Equal(#12/20/2026#, CDate(Fld(c, "HyoziStartDay")))

            ' the month print of November, recurring entries chosen: one on day 31 is not drawn (on the 1st)
            hyozibi(1) = "31" : 定型FntColor(1) = Color.DarkGreen : 定型データ表示 = True
            c.GetType().GetField("TeikeiDataPrint", F).SetValue(c, True)
            RunOn(c, "Button4_Click", c, EventArgs.Empty)       ' 月毎表示へ
            c.NumericUpDown2.Value = 11
            RunOn(c, "一覧表示")
            Using p As New Bitmap(1200, 850), g As Graphics = Graphics.FromImage(p)
                g.Clear(Color.White)
                RunOn(c, "PrintDocument1_PrintPage", c.PrintDocument1, New Printing.PrintPageEventArgs(g, New Rectangle(0, 0, 1100, 800), New Rectangle(0, 0, 1200, 850), Nothing))
                Assert.DoesNotContain(Enumerable.Range(0, p.Width * p.Height).Select(Function(i) p.GetPixel(i Mod p.Width, i \ p.Width)), Function(px) px.G > 70 AndAlso px.R < 40 AndAlso px.B < 40)
            End Using
        End Using
    End Sub

    ''' <summary>Two weeks from Sunday 12/13: a 「第1週 月曜日」 entry is drawn on Monday 12/14; 削除 on that entry's line deletes no memo.</summary>
    <Fact>
    Public Sub 一覧_２週間表示の第1週月曜日とその行でのメモ削除()
        hyozibi(1) = "" : hyozisyu(1) = "" : hyoziyobi(1) = "月" : hyoziyobinumber(1) = ""
        Using c As New 一覧表形式Calendar
            RunOn(c, "GListIndexSelectedをGroupSelectListに表示")
            c.NumericUpDown1.Value = 2026 : c.NumericUpDown2.Value = 12
            TargetYMDserial = #12/16/2026#
            RunOn(c, "Button4_Click", c, EventArgs.Empty)
            Dim before As Integer() = CType(Fld(c, "PJkankeigyosu"), Integer()).Clone()
            hyozisyu(1) = "1"
            RunOn(c, "DualWeek一覧表示")
            Dim lines As Integer() = CType(Fld(c, "PJkankeigyosu"), Integer())
            Assert.Equal(before(2) + 1, lines(2))                 ' 12/14
            Assert.Equal(before(7), lines(7))                     ' 12/19
            Dim dw As Integer = CInt(Fld(c, "OneDayWidth")), h As Integer = CInt(Fld(c, "OneDayheight"))
            Dim at = Function(x As Integer, y As Integer) New MouseEventArgs(MouseButtons.Right, 1, x, y, 0)
            RunOn(c, "PictureBox1_MouseDown", c.PictureBox1, at(144 + dw + dw \ 2, 20 + 4 * h + 6))    ' 12/24, its memo
            RunOn(c, "メモのテキスト編集ToolStripMenuItem_Click", c, EventArgs.Empty)
            RunOn(c, "TextBox1_KeyDown", c.TextBox1, New KeyEventArgs(Keys.Escape))
            wp3datachange = False
            RunOn(c, "PictureBox1_MouseDown", c.PictureBox1, at(72 + dw \ 2, 20 + h + 6))            ' 12/14, the entry's line
            RunOn(c, "メモの削除ToolStripMenuItem_Click", c, EventArgs.Empty)
            Assert.Equal({"忘年会 18:00"}, MemoAt(#12/24/2026#))
            Assert.False(wp3datachange)
        End Using
    End Sub

    ' ---------------------------------------------------------------- print

    ''' <summary>カレンダー印刷: the page handler draws the memos only when 「メモ内容も印刷しますか」 was answered Yes, and clears that choice.</summary>
    <Fact>
    Public Sub 月別_印刷ページにメモ()
        Dim page = Function(memo As Boolean) As Bitmap
                       Dim b As New Bitmap(1200, 850)
                       Using g As Graphics = Graphics.FromImage(b)
                           g.Clear(Color.White)
                           Cal.GetType().GetField("Memoprint", F).SetValue(Cal, memo)
                           RunOn(Cal, "PrintDocument1_PrintPage", Cal.PrintDocument1,
                               New Printing.PrintPageEventArgs(g, New Rectangle(0, 0, 1100, 800), New Rectangle(0, 0, 1200, 850), Nothing))
                       End Using
                       Return b
                   End Function
        ' 12/24 is cell 26 of the printed grid: row 4, Thursday; cells are 151 x 122 from (55, 55)
        Dim r As New Rectangle(55 + 151 * 4, 55 + 122 * 3 + 20, 151, 100)
        Assert.True(HasMemoInk(page(True), r))
        Assert.False(CBool(Fld(Cal, "Memoprint")))
        Assert.False(HasMemoInk(page(False), r))
    End Sub

    ''' <summary>A deleted (blank) memo is dropped at the save; the memos after it keep their own fonts.</summary>
    <Fact>
    Public Sub 削除したメモの後のメモは書体を保つ()
        Dim n As Integer = Tukigotomemolabelsu
        Assert.True(n >= 2)
        TukigotoMemoTextFontName(n - 1) = "IPAGothic" : TukigotoMemoTextFontSize(n - 1) = 9
        TukigotoMemoTextFontName(n) = "IPAPMincho" : TukigotoMemoTextFontSize(n) = 14
        Dim last As String = TukigotoMemoText(n)
        TukigotoMemoText(n - 1) = ""
        Dim main As WorkCheck = Global.WorkPlan3.My.MyProject.Forms.WorkCheck
        main.各種設定及びＰＪデータ記録()
        main.各種設定とデータの読み込み()
        Assert.Equal(n - 1, Tukigotomemolabelsu)
        Assert.Equal(last, TukigotoMemoText(n - 1))
        Assert.Equal("IPAPMincho", TukigotoMemoTextFontName(n - 1))
        Assert.Equal(14, TukigotoMemoTextFontSize(n - 1))
    End Sub
End Class

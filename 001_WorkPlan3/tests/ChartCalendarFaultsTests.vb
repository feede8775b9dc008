Imports System.IO
Imports System.Reflection
Imports Xunit
Imports WorkPlan3
Imports WorkPlan3.WP3bas

''' <summary>
''' The progress chart's scroll positions, the list calendar's two weeks across two months, the
''' recurring-entry editor's edit box and a start calendar left by 表示変更; through the forms' own code on a
''' copy of the shipped sample (fourth and last project 新人研修, 実施日 2027/04/01; 月次報告 on the 25th).
''' </summary>
<Collection("WorkCheck")>
Public Class ChartCalendarFaultsTests
    Implements IDisposable

    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "wp3i19" & Guid.NewGuid().ToString("N"))
    Private Const F As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Public Sub New()
        Directory.CreateDirectory(Dir)
        SampleCopyForCalendars(Dir) : Clickday = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Global.WorkPlan3.My.MyProject.Forms.月別表示カレンダー = Nothing
        Global.WorkPlan3.My.MyProject.Forms.一覧表形式Calendar = Nothing
        Global.WorkPlan3.My.MyProject.Forms.WorkCheck = Nothing
        Directory.Delete(Dir, True)
    End Sub

    ''' <summary>Any pixel of the given colours inside a rectangle of a picture box's drawing.</summary>
    Private Shared Function Has(p As PictureBox, r As Rectangle, ParamArray colours() As Color) As Boolean
        Dim b As Bitmap = CType(p.BackgroundImage, Bitmap)
        Dim argb = colours.Select(Function(c) c.ToArgb()).ToList()
        For x As Integer = Math.Max(0, r.Left) To Math.Min(b.Width, r.Right) - 1
            For y As Integer = Math.Max(0, r.Top) To Math.Min(b.Height, r.Bottom) - 1
                If argb.Contains(b.GetPixel(x, y).ToArgb()) Then Return True
            Next
        Next
        Return False
    End Function

    ''' <summary>The chart opened (its own Load) on the fourth project or the given one, as WorkCheck's 進捗状況 does from its row.</summary>
    Private Shared Function Chart(Optional row As Integer = 4) As 進捗状況表示
        CurrentHyoziPJIndex = row : CurrentPJindex = EntryPJIndex(row)
        Dim c As New 進捗状況表示
        c.Show()
        Return c
    End Function

    ' ---------------------------------------------------------------- progress chart

    ''' <summary>Opening the chart draws it with the current project's row in view: its title is drawn in the title
    ''' pane, also for the first row, which leaves the scroll values as they were.</summary>
    <Fact>
    Public Sub 進捗状況_開くとカレントPJの行が見える()
        For Each row In {4, 1}
            Using c As 進捗状況表示 = Chart(row)
                Dim y As Integer = 20 * (CurrentHyoziPJIndex - 1 - c.VScrollBar1.Value)   ' rows are 20 px, drawn from the scroll row
                Assert.True(Has(c.PictureBox2, New Rectangle(0, y + 4, c.PictureBox2.Width, 14), Color.Black))
            End Using
        Next
    End Sub

    ''' <summary>After a zoom change, CurrentPJ表示 scrolls to the project's 実施日: the task cell on that day is drawn in the project's row.</summary>
    <Fact>
    Public Sub 進捗状況_拡大変更後のCurrentPJ表示で実施日が見える()
        Using c As 進捗状況表示 = Chart()
            c.TrackBar1.Value = 3 : c.TrackBar1.Value = 5
            c.VScrollBar1.Value = 0
            RunOn(c, "Button5_Click", c, EventArgs.Empty)
            ' the fourth row: the cell of its task 研修実施, planned on the 実施日
            Assert.True(Has(c.PictureBox3, New Rectangle(0, 65, c.PictureBox3.Width, 10), Color.Chartreuse))
        End Using
    End Sub

    ''' <summary>A right-click on the chart closes it when the button comes up, not on the press (closed on the press,
    ''' Mono's menus ignored the next clicks).</summary>
    <Fact>
    Public Sub 進捗状況_右クリックはボタンを離すと閉じる()
        Dim c As 進捗状況表示 = Chart()
        Dim e As New MouseEventArgs(MouseButtons.Right, 1, 50, 30, 0)
        RunOn(c.PictureBox2, "OnMouseDown", e)
        Assert.False(c.IsDisposed)
        RunOn(c.PictureBox2, "OnMouseUp", e)
        Assert.True(c.IsDisposed)
    End Sub

    ' ---------------------------------------------------------------- list calendar

    ''' <summary>Two weeks from 2026/11/29 show the monthly entries that fall in December: days 25,10 on 12/10, 第2 火曜日 on 12/8.</summary>
    <Fact>
    Public Sub 一覧_２週間表示で翌月の日の定型データ()
        Using c As New 一覧表形式Calendar
            RunOn(c, "GListIndexSelectedをGroupSelectListに表示")
            c.NumericUpDown1.Value = 2026 : c.NumericUpDown2.Value = 12
            RunOn(c, "一覧表示")
            Dim lines = Function() CType(Fld(c, "PJkankeigyosu"), Integer())   ' by day of the two weeks, 1 = first Sunday
            TargetYMDserial = #12/1/2026#
            hyozibi(1) = "25,10"
            RunOn(c, "Button4_Click", c, EventArgs.Empty)             ' ２週間表示へ
            Assert.Equal(#11/29/2026#, CDate(Fld(c, "HyoziStartDay")))
            Assert.Equal(1, lines()(12))
            hyozibi(1) = "" : hyoziyobinumber(1) = "2" : hyoziyobi(1) = "火"
            RunOn(c, "DualWeek一覧表示")
            Assert.Equal(1, lines()(10))
        End Using
    End Sub

    ' ---------------------------------------------------------------- recurring entries

    ''' <summary>The right-click editor of a new row: its box is in front of the grid and takes the keys, though the grid had opened its own editor (as Mono's grid does on the click).</summary>
    <Fact>
    Public Sub 定型データ_右クリック編集の枠が前面で入力を受ける()
        Using d As New 定型データ設定編集
            d.Show()
            RunOn(d, "Button6_Click", d, EventArgs.Empty)            ' 行データの追加
            Dim g As DataGridView = CType(d.GetType().GetProperty("DataGridView1", F).GetValue(d), DataGridView)
            Dim box As TextBox = CType(d.GetType().GetProperty("TextBox2", F).GetValue(d), TextBox)
            g.BeginEdit(False)
            RunOn(d, "CellEdit")
            Assert.Equal(0, box.Parent.Controls.GetChildIndex(box))
            Assert.True(box.Focused)
        End Using
    End Sub

    ' ---------------------------------------------------------------- start calendar

    ''' <summary>表示変更 in a calendar opened with ShowDialog (as the start screen is) shows the other calendar and leaves the main window enabled;
    ''' so does 年間計画 chosen in the list calendar's view combo.</summary>
    <Fact>
    Public Sub 開始カレンダー_表示変更後もメイン画面が使える()
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(RegistryKeyName(), False)
        Dim main As WorkCheck = Global.WorkPlan3.My.MyProject.Forms.WorkCheck
        Using New MsgBoxes("Yes")                                  ' the first start's question
            main.Show()
            Application.DoEvents()
        End Using
        Dim switch = Sub(cal As Form, other As Form, change As Action)
                         Using t As New Timer With {.Interval = 200}
                             AddHandler t.Tick, Sub()
                                                    t.Stop()
                                                    change()
                                                End Sub
                             t.Start()
                             cal.ShowDialog()
                         End Using
                         Assert.True(other.Visible)
                         Assert.True(main.Enabled)
                         other.Hide()
                     End Sub
        Dim month = Global.WorkPlan3.My.MyProject.Forms.月別表示カレンダー, list = Global.WorkPlan3.My.MyProject.Forms.一覧表形式Calendar
        switch(list, Global.WorkPlan3.My.MyProject.Forms.Nenkankeikaku, Sub() list.ToolStripComboBox2.SelectedIndex = 1)
        switch(month, list, Sub() RunOn(month, "表示変更ToolStripMenuItem_Click", month, EventArgs.Empty))
        switch(list, month, Sub() RunOn(list, "表示変更ToolStripMenuItem_Click", list, EventArgs.Empty))
    End Sub
End Class

Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports Xunit
Imports WP3DataFileEdit

''' <summary>
''' The editor's jobs, driven through its own menu items, buttons and handlers. Dialogs and message
''' boxes are answered from a timer as a user would answer them.
''' </summary>
<Collection("WP3PJFileEdit")>
Public Class WP3PJFileEditTests
    Implements IDisposable

    Private ReadOnly f As New WP3PJFileEdit
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "wp3edit-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly A As String = Path.Combine(Application.StartupPath, "SampleWP3Data.wp3p")
    Private ReadOnly B As String = Path.Combine(Application.StartupPath, "SampleB.wp3p")

    Public Sub New()
        Directory.CreateDirectory(dir)
        f.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        FileClose()
        f.Dispose()
        Directory.Delete(dir, True)
    End Sub

    ' ---- private members of the form, its own handlers and state ----
    Private Function Field(name As String) As Object
        Return GetType(WP3PJFileEdit).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    Private Sub SetField(name As String, value As Object)
        GetType(WP3PJFileEdit).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, value)
    End Sub

    Private Sub Run(name As String, ParamArray args() As Object)
        GetType(WP3PJFileEdit).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, args)
    End Sub

    ' ---- answers to the dialogs, one after the other, from a timer ----
    Private Function Answers(ParamArray steps() As Func(Of Boolean)) As Timer
        Dim q As New Queue(Of Func(Of Boolean))(steps)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               If q.Count > 0 AndAlso q.Peek()() Then q.Dequeue()
                               If q.Count = 0 Then t.Stop()
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>Clicks the button of the message box now open.</summary>
    Private Function Press(text As String) As Func(Of Boolean)
        Return Function()
                   Dim box = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.GetType().Name = "MessageBoxForm" AndAlso x.Visible)
                   If box Is Nothing Then Return False
                   box.Controls.OfType(Of Button).First(Function(x) x.Text = text).PerformClick()
                   Return True
               End Function
    End Function

    ''' <summary>Types a file name into the open or save dialog now shown and confirms it.</summary>
    Private Function Choose(dlg As FileDialog, file As String) As Func(Of Boolean)
        Return Function()
                   Dim dialogField = Function(n As String) CType(GetType(FileDialog).GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dlg), Control)
                   If Not dialogField("fileNameComboBox").Visible Then Return False
                   dialogField("fileNameComboBox").Text = file
                   CType(dialogField("openSaveButton"), Button).PerformClick()
                   Return True
               End Function
    End Function

    Private Sub LoadInto(listButton As Button, file As String)
        f.既存データファイルの読込ToolStripMenuItem.PerformClick()
        Assert.True(f.Panel1.Visible)
        Answers(Choose(f.OpenFileDialog1, file))
        listButton.PerformClick()
    End Sub

    Private Sub SelectCells(firstRow As Integer, lastRow As Integer, col As Integer)
        f.DataGridView1.ClearSelection()
        f.DataGridView1.CurrentCell = f.DataGridView1(col, firstRow)
        For r = firstRow To lastRow
            f.DataGridView1(col, r).Selected = True
        Next
        ' what the grid reports when the user selects with the mouse
        Run("DataGridView1_SelectionChanged", f.DataGridView1, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
    End Sub

    Private Function Row(r As Integer) As String()
        Return f.DataGridView1.Rows(r).Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value)).ToArray()
    End Function

    ''' <summary>Moves all projects of list A and of list B into the new list.</summary>
    Private Sub MoveAll()
        For Each list In {f.ListBox1, f.ListBox2}
            For i = 0 To list.Items.Count - 1
                list.SetSelected(i, True)
            Next
            SetField("sourcelist", If(list Is f.ListBox1, "List1", "List2"))
            Run("Button4_MouseClick", f.Button4, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Next
    End Sub

    ''' <summary>Menu 作成データファイルを記録 with both lists loaded: memo answer, Panel3 choice, file name.</summary>
    Private Sub Save(file As String, memos As String, fromB As Boolean)
        Answers(Press(memos), Inherit(fromB), Choose(f.SaveFileDialog1, file), Press("OK"))
        f.新規作成データファイル登録ToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>Panel3: the settings of list A or B, then OK.</summary>
    Private Function Inherit(fromB As Boolean) As Func(Of Boolean)
        Return Function()
                   If Not f.Panel3.Visible Then Return False
                   If fromB Then f.RadioButton2.Checked = True Else f.RadioButton1.Checked = True
                   f.OK_Button.PerformClick()
                   Return True
               End Function
    End Function

    <Fact>
    Public Sub 既存データファイルをAとBに読み込む()
        LoadInto(f.Button1, A)
        LoadInto(f.Button2, B)
        Assert.False(f.Panel1.Visible)
        Assert.Equal(A, f.Label5.Text)
        Assert.Equal({"2026/12/28  年末棚卸し", "2027/01/31  A社ホームページ改修", "2027/03/20  引越し準備", "2027/04/01  新人研修"},
                     f.ListBox1.Items.Cast(Of String).Select(Function(s) Left(s, InStr(s, "   ") - 1)).ToArray())
        Assert.Equal(2, f.ListBox2.Items.Count)
        ' B's colours are stored alpha first like A's (LightYellow row colour of the sample)
        Assert.Equal(Color.FromArgb(255, 255, 255, 224), Field("BPJkogoBackcolor1"))
        Assert.Equal(Field("APJkogoBackcolor1"), Field("BPJkogoBackcolor1"))
    End Sub

    <Fact>
    Public Sub プロジェクトの作業を見る()
        LoadInto(f.Button1, A)
        f.ListBox1.SetSelected(1, True)
        Run("ListBox1_MouseUp", f.ListBox1, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Assert.Equal({"2026/12/15  要件ヒアリング", "2027/01/10  デザイン案提出", "2027/01/25  公開作業"},
                     f.ListBox3.Items.Cast(Of String).Select(Function(s) Trim(Left(s, Len(s) - 4))).ToArray())
        Assert.True(f.Button4.Visible)
    End Sub

    <Fact>
    Public Sub プロジェクトと作業を新規一覧に移す()
        LoadInto(f.Button1, A)
        LoadInto(f.Button2, B)
        ' one project from list A
        f.ListBox1.SetSelected(1, True)
        Run("ListBox1_MouseUp", f.ListBox1, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        SetField("sourcelist", "List1")
        Run("Button4_MouseClick", f.Button4, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Assert.Equal(3, f.DataGridView1.Rows.Count)
        Assert.Equal({"2027/01/31", "A社ホームページ改修", "2026/12/15", "要件ヒアリング", "顧客", "C:\Work\A社\要件メモ.txt,https://www.example.com/",
                      "担当：佐藤　連絡先 03-0000-0000", "2026/12/14済", "False", Nothing}, Row(0))
        Assert.Equal(3, f.ListBox1.Items.Count)
        ' one task from list B
        f.ListBox2.SetSelected(1, True)
        Run("ListBox2_MouseUp", f.ListBox2, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        f.ListBox4.SetSelected(1, True)
        Run("ListBox4_MouseUp", f.ListBox4, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Run("Button4_MouseClick", f.Button4, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Assert.Equal({"2027/05/10", "展示会出展", "2027/05/01", "パンフレット印刷", "営業", Nothing, "500部", Nothing, "False", Nothing}, Row(3))
        Assert.Equal(1, f.ListBox4.Items.Count)
        Assert.Equal("データ数 = 4", f.Label11.Text)
        Assert.True(f.新規作成データファイル登録ToolStripMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub 行の追加挿入削除()
        LoadInto(f.Button1, A)
        MoveAll()
        Assert.Equal(11, f.DataGridView1.Rows.Count)
        ' row commands work in row mode only (Label8 switches the mode)
        SelectCells(1, 2, 0)
        Run("DataGridView1_KeyDown", f.DataGridView1, New KeyEventArgs(Keys.Insert))
        Assert.Equal(11, f.DataGridView1.Rows.Count)
        Run("Label8_Click", f.Label8, EventArgs.Empty)
        Assert.Equal("行選択モード", f.Label8.Text)
        Assert.True(f.ContextMenuStrip1.Items(0).Enabled)
        Assert.False(f.ContextMenuStrip1.Items(4).Enabled)
        f.DataGridView1.CurrentCell = f.DataGridView1(0, 2)
        f.DataGridView1.Rows(1).Selected = True
        ' Insert adds as many rows as are selected, above the current row
        Run("DataGridView1_KeyDown", f.DataGridView1, New KeyEventArgs(Keys.Insert))
        Assert.Equal(13, f.DataGridView1.Rows.Count)
        Assert.Equal("在庫リスト作成", f.DataGridView1("作業内容", 1).Value)
        Assert.Null(f.DataGridView1("作業内容", 2).Value)
        ' Shift+Insert inserts one row
        f.DataGridView1.CurrentCell = f.DataGridView1(0, 4)
        Run("DataGridView1_KeyDown", f.DataGridView1, New KeyEventArgs(Keys.Insert Or Keys.Shift))
        Assert.Equal(14, f.DataGridView1.Rows.Count)
        Assert.Null(f.DataGridView1("作業内容", 4).Value)
        ' Shift+Delete removes the selected rows
        f.DataGridView1.ClearSelection()
        For r = 2 To 4
            f.DataGridView1.Rows(r).Selected = True
        Next
        Run("DataGridView1_KeyDown", f.DataGridView1, New KeyEventArgs(Keys.Delete Or Keys.Shift))
        Assert.Equal(11, f.DataGridView1.Rows.Count)
        Assert.Equal({"在庫リスト作成", "棚卸し担当の割当"}, {f.DataGridView1("作業内容", 1).Value, f.DataGridView1("作業内容", 2).Value})
    End Sub

    <Fact>
    Public Sub 範囲のコピー移動貼付()
        LoadInto(f.Button1, A)
        MoveAll()
        Dim r0 = Row(0), r1 = Row(1)
        SelectCells(0, 1, 3)
        Run("DataGridView1_KeyDown", f.DataGridView1, New KeyEventArgs(Keys.C Or Keys.Control))
        Assert.Equal(Join(r0, vbTab) & vbCrLf & Join(r1, vbTab), Clipboard.GetText())
        ' paste from column 0 of the current row, adding the rows needed
        SelectCells(10, 10, 2)
        Run("DataGridView1_KeyDown", f.DataGridView1, New KeyEventArgs(Keys.V Or Keys.Control))
        Assert.Equal(12, f.DataGridView1.Rows.Count)
        Assert.Equal(Join(r0, vbTab), Join(Row(10), vbTab))
        Assert.Equal(Join(r1, vbTab), Join(Row(11), vbTab))
        ' cut removes the rows and keeps them on the clipboard
        Dim r2 = Row(2), r3 = Row(3)
        SelectCells(2, 3, 0)
        Run("DataGridView1_KeyDown", f.DataGridView1, New KeyEventArgs(Keys.X Or Keys.Control))
        Assert.Equal(10, f.DataGridView1.Rows.Count)
        Assert.Equal(Join(r2, vbTab) & vbCrLf & Join(r3, vbTab), Clipboard.GetText())
        Assert.Equal("要件ヒアリング", f.DataGridView1("作業内容", 2).Value)
    End Sub

    <Fact>
    Public Sub 範囲内の文字列を置換する()
        LoadInto(f.Button1, A)
        MoveAll()
        SelectCells(0, 3, 1)
        f.Button8.PerformClick()
        Assert.True(f.Panel2.Visible)
        Assert.Equal({"年末棚卸し"}, f.ComboBox1.Items.Cast(Of String).ToArray())
        f.ComboBox1.Text = "棚卸し"
        f.ComboBox2.Text = "在庫確認"
        f.Button5.PerformClick()
        Assert.False(f.Panel2.Visible)
        Assert.Equal("年末在庫確認", f.DataGridView1("プロジェクト名", 3).Value)
        Assert.Equal("棚卸し担当の割当", f.DataGridView1("作業内容", 2).Value)
        Assert.Equal("A社ホームページ改修", f.DataGridView1("プロジェクト名", 4).Value)
    End Sub

    ''' <summary>What 作成データ記録 writes, DataInputToA reads back field for field.</summary>
    <Fact>
    Public Sub 月ごとメモ付きでBの設定を引き継いで記録し読み直す()
        LoadInto(f.Button1, A)
        LoadInto(f.Button2, B)
        MoveAll()
        ' per-project font colours of list B are written for each project by its own index
        SetField("BPJFontArry3", New Object() {Nothing, Color.Red, Color.Blue})
        Dim rows = Enumerable.Range(0, 15).Select(Function(r) Row(r)).ToArray()
        Dim file = Path.Combine(dir, "新規.wp3p")
        Save(file, "Yes", True)
        Assert.True(IO.File.Exists(file))

        ' read back into list A of a fresh editor
        Using g As New WP3PJFileEdit
            g.Show()
            Dim get_ = Function(n As String) GetType(WP3PJFileEdit).GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(g)
            GetType(WP3PJFileEdit).GetField("AWP3DataPF", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(g, file)
            GetType(WP3PJFileEdit).GetMethod("DataInputToA", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, Nothing)
            Assert.Equal(15, get_("Azenwpdatasu"))
            ' every row, in WorkPlan3's order: 実施日, project, 作業予定日, 作業内容
            rows = rows.OrderBy(Function(x) x(0) & x(1) & x(2) & x(3)).ToArray()
            For r = 0 To 14
                Dim k = r + 1
                Assert.Equal(rows(r), {get_("Awp3Zissibi")(k), get_("Awp3Project")(k), get_("Awp3Sagyoyoteibi")(k), get_("Awp3Sagyo")(k), get_("Awp3group")(k),
                                       get_("Awp3FileData")(k), get_("Awp3Bikoran")(k), get_("Awp3Syoribi")(k), CStr(get_("Awp3MarkOnOff")(k)), get_("AWP3DelKill")(k)})
            Next
            Assert.Equal({"社内", "顧客", "個人", "開発", "営業"}.OrderBy(Function(s) s), CType(get_("AgroupSyurui"), String()).Skip(1).OrderBy(Function(s) s))
            ' B's settings, A's memos followed by B's
            Assert.Equal(file, get_("BWP3DataPF"))
            Assert.Equal("D:\BBackup", get_("AWP3dataBackUpFolder"))
            Assert.Equal(3, get_("ATukigotomemolabelsu"))
            Assert.Equal({"忘年会 18:00", "仕事始め", "節分の準備"}, CType(get_("ATukigotoMemoText"), String()).Skip(1))
            Assert.Equal({2027, 2, 1}, {get_("ATukigotoMemoYear")(3), get_("ATukigotoMemoMonth")(3), get_("ATukigotoMemoDay")(3)})
            Assert.Equal(Color.FromArgb(255, 165, 42, 42), get_("ATukigotoMemoFontColor"))
            Assert.Equal(6, get_("APjsu"))
            Assert.Equal({Color.Red, Color.Blue, Color.Black, Color.Black, Color.Black, Color.Black}.Select(Function(c) c.ToArgb()),
                         CType(get_("APJFontArry3"), Object()).Skip(1).Select(Function(c) CType(c, Color).ToArgb()))
            ' the fields after the memo block stay in place
            Assert.Equal(3, get_("Aバックアップ頻度"))
            For Each n In {"hyozisyu", "hyozitext", "hyoziyobi", "hyozibi", "hyoziyobinumber", "hyozituki"}
                Assert.Equal(Field("B" & n)(1), get_("A" & n)(1))
            Next
            Assert.Equal(1, get_("A定型データ数"))
            ' the template block in the layout WorkPlan3 writes and reads (its sample's yearly entry)
            Assert.Equal(1, get_("A年定型データ数"))
            Assert.Equal("創立記念日", get_("A年表示テキスト")(1))
        End Using
    End Sub

    <Fact>
    Public Sub 月ごとメモなしで記録し読み直す()
        LoadInto(f.Button1, A)
        LoadInto(f.Button2, B)
        MoveAll()
        Dim file = Path.Combine(dir, "nomemo.wp3p")
        Dim teikei = Field("Ahyozisyu")(1)
        Save(file, "No", False)
        ' the new file loads into list A again, memo count 0 and the later fields in place
        LoadInto(f.Button1, file)
        Assert.Equal(6, f.ListBox1.Items.Count)
        Assert.Equal(0, Field("ATukigotomemolabelsu"))
        Assert.True(String.IsNullOrEmpty(Field("AWP3dataBackUpFolder")))
        Assert.Equal(3, Field("Aバックアップ頻度"))
        Assert.Equal(teikei, Field("Ahyozisyu")(1))
    End Sub

    <Fact>
    Public Sub 記録をやめるとファイルは作られない()
        LoadInto(f.Button1, A)
        LoadInto(f.Button2, B)
        MoveAll()
        Answers(Press("Yes"), Function()
                                  If Not f.Panel3.Visible Then Return False
                                  f.Cancel_Button.PerformClick()
                                  Return True
                              End Function)
        f.新規作成データファイル登録ToolStripMenuItem.PerformClick()
        Assert.False(f.Panel3.Visible)
        Assert.Null(Field("TmpCurrentDataPF"))
        Assert.False(Field("NwpKirokuzumi"))
    End Sub

    ''' <summary>Go WorkCheck closes the editor; the settings key keeps the window and the saved file for the next start.</summary>
    <Fact>
    Public Sub GoWorkCheckで記録したファイルと画面位置を残す()
        LoadInto(f.Button1, A)
        LoadInto(f.Button2, B)
        MoveAll()
        Dim file = Path.Combine(dir, "saved.wp3p")
        Save(file, "No", True)
        f.Width = 900
        f.Height = 650
        f.GoWorkCheckToolStripMenuItem.PerformClick()
        Using key = Registry.CurrentUser.OpenSubKey(RegistryKeyName())
            Assert.Equal(file, key.GetValue("FEditSavedFile"))
        End Using
        Using g As New WP3PJFileEdit
            g.Show()
            Assert.Equal(900, g.Width)
            Assert.Equal(650, g.Height)
            g.Close()
        End Using
        Using key = Registry.CurrentUser.OpenSubKey(RegistryKeyName())
            Assert.Equal("", key.GetValue("FEditSavedFile"))
        End Using
    End Sub

    ''' <summary>A row added with 行追加 (its cells empty, MarkOnOff "" as in a pasted row) is written like the others: the file reads back whole.</summary>
    <Fact>
    Public Sub 追加した行も記録して読み直す()
        LoadInto(f.Button1, A)
        LoadInto(f.Button2, B)
        MoveAll()
        Run("Label8_Click", f.Label8, EventArgs.Empty)
        f.DataGridView1.CurrentCell = f.DataGridView1(0, 14)
        Run("DataGridView1_KeyDown", f.DataGridView1, New KeyEventArgs(Keys.Insert))
        f.DataGridView1("作業内容", 14).Value = "追加した作業"
        f.DataGridView1("MarkOnOff", 14).Value = ""
        Dim file = Path.Combine(dir, "added.wp3p")
        Save(file, "Yes", False)
        ' the new file loads into list A again, whole: every row, the memos and the templates
        LoadInto(f.Button1, file)
        Assert.Equal(16, Field("Azenwpdatasu"))
        Assert.Contains("追加した作業", CType(Field("Awp3Sagyo"), String()))
        Assert.Equal(3, Field("ATukigotomemolabelsu"))
        Assert.Equal(1, Field("A年定型データ数"))
    End Sub

    ''' <summary>A save that fails half-way (here the folder refuses the file) reports no new file.</summary>
    <Fact>
    Public Sub 記録に失敗したら作成を知らせない()
        LoadInto(f.Button1, A)
        LoadInto(f.Button2, B)
        MoveAll()
        Dim reported As Boolean
        Dim t = Answers(Press("No"), Inherit(False), Choose(f.SaveFileDialog1, "/proc/refused.wp3p"),
                        Function()
                            reported = Press("OK")()
                            Return reported
                        End Function)
        f.新規作成データファイル登録ToolStripMenuItem.PerformClick()
        t.Stop()
        Assert.False(reported)
        Assert.False(Field("NwpKirokuzumi"))
    End Sub

    ''' <summary>WorkPlan3's own reader (its main window, from the programs' folder out/) opens a file the editor made with All Group selected and each project's records together, so it shows the rows, each once.</summary>
    <Fact>
    Public Sub 作ったファイルをWorkPlan3で開くと行が表示される()
        LoadInto(f.Button1, A)
        LoadInto(f.Button2, B)
        ' a task of A社 first, the rest of its project after the other projects
        f.ListBox1.SetSelected(1, True)
        Run("ListBox1_MouseUp", f.ListBox1, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        f.ListBox3.SetSelected(0, True)
        Run("ListBox3_MouseUp", f.ListBox3, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Run("Button4_MouseClick", f.Button4, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        MoveAll()
        Dim file = Path.Combine(dir, "forWorkPlan3.wp3p")
        Save(file, "Yes", False)
        Dim main = Assembly.LoadFrom(Path.Combine(Application.StartupPath, "..", "..", "..", "..", "out", "WorkPlan3+Img.exe"))
        Dim bas = main.GetType("WorkPlan3.WP3bas")
        bas.GetField("WP3DataPF").SetValue(Nothing, file)
        Dim check = main.GetType("WorkPlan3.WorkCheck")
        Dim w As Form = Activator.CreateInstance(check)
        Dim label = Function(n As String) CType(check.GetProperty(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(w), Label).Text
        Try
            check.GetMethod("各種設定とデータの読み込み").Invoke(w, Nothing)
            Assert.Equal(15, bas.GetField("zenwpdatasu").GetValue(Nothing))
            Assert.Equal(3, bas.GetField("Tukigotomemolabelsu").GetValue(Nothing))
            check.GetMethod("OpenFirstScreen", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(w, Nothing)
            Assert.Equal({"Projects= 6", "Total= 14"}, {label("Label2"), label("Label4")})
            Assert.Equal(0, bas.GetField("FirstLoadScreen").GetValue(Nothing)) ' the main window, not hidden for a start screen
        Finally
            w.Dispose()
            Registry.CurrentUser.DeleteSubKeyTree(RegistryKeyName(), False)
        End Try
    End Sub

    ''' <summary>Projects, then tasks, picked apart with Ctrl+click in list A: exactly those move.</summary>
    <Fact>
    Public Sub 離れたプロジェクトを選んで移す()
        LoadInto(f.Button1, A)
        f.ListBox1.SetSelected(0, True)
        f.ListBox1.SetSelected(2, True)
        SetField("sourcelist", "List1")
        Run("Button4_MouseClick", f.Button4, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Assert.Equal({"年末棚卸し", "引越し準備"}, Enumerable.Range(0, f.DataGridView1.Rows.Count).Select(Function(r) CStr(f.DataGridView1("プロジェクト名", r).Value)).Distinct())
        Assert.Equal({"2027/01/31  A社ホームページ改修", "2027/04/01  新人研修"}, f.ListBox1.Items.Cast(Of String).Select(Function(s) Left(s, InStr(s, "   ") - 1)))
        Dim moved = f.DataGridView1.Rows.Count
        f.ListBox1.SetSelected(0, True)
        Run("ListBox1_MouseUp", f.ListBox1, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        f.ListBox3.SetSelected(0, True)
        f.ListBox3.SetSelected(2, True)
        Run("ListBox3_MouseUp", f.ListBox3, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Run("Button4_MouseClick", f.Button4, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Assert.Equal({"要件ヒアリング", "公開作業"}, Enumerable.Range(moved, f.DataGridView1.Rows.Count - moved).Select(Function(r) CStr(f.DataGridView1("作業内容", r).Value)))
        Assert.Equal({"2027/01/10  デザイン案提出"}, f.ListBox3.Items.Cast(Of String).Select(Function(s) Trim(Left(s, Len(s) - 4))))
    End Sub

    ''' <summary>A task moved after a project: the moved project stays out of list A; the task's own project moved later brings the task once.</summary>
    <Fact>
    Public Sub プロジェクトの後に作業を移す()
        LoadInto(f.Button1, A)
        f.ListBox1.SetSelected(0, True)
        SetField("sourcelist", "List1")
        Run("Button4_MouseClick", f.Button4, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Dim moved = f.DataGridView1.Rows.Count
        f.ListBox1.SetSelected(0, True)
        Run("ListBox1_MouseUp", f.ListBox1, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        f.ListBox3.SetSelected(0, True)
        Run("ListBox3_MouseUp", f.ListBox3, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Run("Button4_MouseClick", f.Button4, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Assert.Equal(moved + 1, f.DataGridView1.Rows.Count)
        Assert.Equal({"2027/01/31  A社ホームページ改修", "2027/03/20  引越し準備", "2027/04/01  新人研修"}, f.ListBox1.Items.Cast(Of String).Select(Function(s) Left(s, InStr(s, "   ") - 1)))
        ' then that task's project (3 tasks): the task already moved is not added again
        f.ListBox1.SetSelected(0, True)
        SetField("sourcelist", "List1")
        Run("Button4_MouseClick", f.Button4, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Assert.Equal(moved + 3, f.DataGridView1.Rows.Count)
    End Sub

    ''' <summary>Shift+Delete twice: the second, with no row selected, deletes nothing.</summary>
    <Fact>
    Public Sub 行削除を続けて二度()
        LoadInto(f.Button1, A)
        MoveAll()
        Run("Label8_Click", f.Label8, EventArgs.Empty)
        f.DataGridView1.CurrentCell = f.DataGridView1(0, 8)
        For r = 8 To 10
            f.DataGridView1.Rows(r).Selected = True
        Next
        Run("DataGridView1_KeyDown", f.DataGridView1, New KeyEventArgs(Keys.Delete Or Keys.Shift))
        Dim rows = Enumerable.Range(0, 8).Select(Function(r) Join(Row(r), vbTab)).ToArray()
        Run("DataGridView1_KeyDown", f.DataGridView1, New KeyEventArgs(Keys.Delete Or Keys.Shift))
        Assert.Equal(rows, Enumerable.Range(0, f.DataGridView1.Rows.Count).Select(Function(r) Join(Row(r), vbTab)))
        ' 範囲移動 (Ctrl+X, cell mode) on the same empty range
        Run("Label8_Click", f.Label8, EventArgs.Empty)
        Assert.Equal(0, f.DataGridView1.SelectedCells.Count)
        Run("DataGridView1_KeyDown", f.DataGridView1, New KeyEventArgs(Keys.X Or Keys.Control))
        Assert.Equal(rows, Enumerable.Range(0, f.DataGridView1.Rows.Count).Select(Function(r) Join(Row(r), vbTab)))
    End Sub

    ''' <summary>The context menu on a range of rows, as under Mono: a right-click selects the clicked cell alone and, on the current cell, opens its editor; 範囲コピー and 範囲貼付 still copy and paste the rows.</summary>
    <Fact>
    Public Sub 右クリックのメニューで範囲をコピーし貼り付ける()
        LoadInto(f.Button1, A)
        MoveAll()
        Dim r0 = Row(0), r1 = Row(1)
        SelectCells(0, 1, 3)
        RightClick(3, 5, f.範囲コピー)
        Assert.Equal(Join(r0, vbTab) & vbCrLf & Join(r1, vbTab), Clipboard.GetText())
        RightClick(3, 5, f.範囲貼付)
        f.DataGridView1.EndEdit()
        Assert.Equal({Join(r0, vbTab), Join(r1, vbTab)}, {Join(Row(5), vbTab), Join(Row(6), vbTab)})
    End Sub

    ''' <summary>A right-click on cell (col, row) as Mono's grid takes it, then a context menu item.</summary>
    Private Sub RightClick(col As Integer, row As Integer, item As ToolStripItem)
        Dim grid = f.DataGridView1
        Dim at = grid.GetCellDisplayRectangle(col, row, False)
        Dim click As New MouseEventArgs(MouseButtons.Right, 1, at.X + 5, at.Y + 5, 0)
        GetType(DataGridView).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {click})
        f.ContextMenuStrip1.Show(grid, at.Location)
        GetType(DataGridView).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {click})
        item.PerformClick()
        f.ContextMenuStrip1.Close()
    End Sub

    ''' <summary>Ctrl+X with Ctrl up before the X: Mono's grid asks to edit at the X's release; the cell editor stays shut.</summary>
    <Fact>
    Public Sub 範囲移動のキーを離してもセルは編集にならない()
        LoadInto(f.Button1, A)
        MoveAll()
        SelectCells(0, 1, 3)
        Run("DataGridView1_KeyDown", f.DataGridView1, New KeyEventArgs(Keys.X Or Keys.Control))
        Assert.Equal(9, f.DataGridView1.Rows.Count)
        f.DataGridView1.BeginEdit(True)
        Assert.False(f.DataGridView1.IsCurrentCellInEditMode)
        Run("DataGridView1_KeyUp", f.DataGridView1, New KeyEventArgs(Keys.X))
        f.DataGridView1.BeginEdit(True)
        Assert.True(f.DataGridView1.IsCurrentCellInEditMode)
        f.DataGridView1.CancelEdit()
    End Sub

    ''' <summary>Esc closes a cell editor and Mono's grid keeps no keyboard focus: a click on the grid takes the keys back.</summary>
    <Fact>
    Public Sub Escの後クリックでキーが戻る()
        LoadInto(f.Button1, A)
        MoveAll()
        Dim grid = f.DataGridView1
        grid.CurrentCell = grid(3, 0)
        grid.BeginEdit(True)
        ' what Mono's grid does at Esc
        grid.CancelEdit()
        Assert.False(grid.Focused)
        Dim at = grid.GetCellDisplayRectangle(3, 1, False)
        GetType(DataGridView).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New MouseEventArgs(MouseButtons.Left, 1, at.X + 5, at.Y + 5, 0)})
        Assert.True(grid.Focused)
    End Sub

End Class

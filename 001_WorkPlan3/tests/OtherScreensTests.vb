Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.IO
Imports System.IO.Compression
Imports System.Reflection
Imports Xunit
Imports WorkPlan3
Imports WorkPlan3.WP3bas

''' <summary>Types each answer into the next input box the code shows (VB InputBox: a form with a text box) and presses OK.</summary>
Friend Class InputAnswers
    Implements IDisposable
    Private ReadOnly Answers As Queue(Of String)
    Private WithEvents T As New Timer With {.Interval = 50, .Enabled = True}

    Public Sub New(ParamArray answers() As String)
        Me.Answers = New Queue(Of String)(answers)
    End Sub

    Private Sub T_Tick(sender As Object, e As EventArgs) Handles T.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            Dim box = f.Controls.OfType(Of TextBox)().FirstOrDefault()
            Dim ok = f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "OK")
            If Answers.Count = 0 OrElse Not f.Visible OrElse Not f.Modal OrElse box Is Nothing OrElse ok Is Nothing Then Continue For
            box.Text = Answers.Dequeue()
            ok.PerformClick()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        T.Dispose()
    End Sub
End Class

''' <summary>
''' The main program's other screens and outputs: DataFileStocker, progress chart, password, favourite
''' applications, memo pad and editor start, Excel, JustCalc, printing, update install; through their own handlers
''' on a copy of the shipped sample.
''' </summary>
<Collection("WorkCheck")>
Public Class OtherScreensTests
    Implements IDisposable

    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "wp3other" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Exe As String = Application.StartupPath
    ''' <summary>Files the jobs write beside the exe; removed after each test.</summary>
    Private ReadOnly Written As String() = {"TmpStockFile", "planFileDataStock", "WP3メモ帳.exe", "WP3DataFileEdit.exe",
                                             "WorkPlan3ImgNeed.zip", "Wp3CopyFile.bat", "WP3UnZip", "WP3TmpStockFile", "WP3FileDataStockFile"}

    ''' <summary>A first start answered Yes (WorkCheck's own Load and Show), then the data file is a copy in Dir.</summary>
    Public Sub New()
        Directory.CreateDirectory(Dir)
        FirstStartState() : StockFileDataChange = False
        Using New MsgBoxes("Yes")
            W.Show()
            Application.DoEvents()
        End Using
        WP3DataPF = Path.Combine(Dir, "plan.wp3p")
        File.Copy(Exe & "\SampleWP3Data.wp3p", WP3DataPF)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Global.WorkPlan3.My.MyProject.Forms.WorkCheck = Nothing
        For Each name In Written.Concat(Directory.GetFiles(Exe, "Book*-Sheet*.tsv").Select(Function(p) Path.GetFileName(p)))
            Dim p As String = Path.Combine(Exe, name)
            If File.Exists(p) Then File.Delete(p)
            If Directory.Exists(p) Then Directory.Delete(p, True)
        Next
        Directory.Delete(Dir, True)
    End Sub

    Private Shared Sub Click(target As Object, name As String)
        RunOn(target, name, Nothing, EventArgs.Empty)
    End Sub

    Private Shared Sub Key(target As Object, name As String, k As Keys)
        RunOn(target, name, Nothing, New KeyEventArgs(k))
    End Sub

    Private Shared Sub SetField(target As Object, name As String, value As Object)
        target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(target, value)
    End Sub

    ''' <summary>Pumps messages until the condition holds (a started program ended, a form closed...), at most 20 s.</summary>
    Private Shared Sub WaitFor(condition As Func(Of Boolean))
        Dim limit As Date = Now.AddSeconds(20)
        Do Until condition() OrElse Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>Waits until the program started by Process1 has ended and its Exited event has run on the form.</summary>
    Private Shared Sub Ended(p As Process)
        p.WaitForExit()
        Dim limit As Date = Now.AddMilliseconds(500)
        Do Until Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>An executable script standing for a program; it writes its name into Dir when it runs.</summary>
    Private Function Program(folder As String, name As String) As String
        Dim p As String = Path.Combine(folder, name)
        File.WriteAllText(p, "#!/bin/sh" & vbLf & "echo ran > '" & Path.Combine(Dir, name & ".ran") & "'" & vbLf)
        Process.Start("chmod", "+x '" & p & "'").WaitForExit()
        Return p
    End Function

    Private Function Ran(name As String) As Boolean
        Return File.Exists(Path.Combine(Dir, name & ".ran"))
    End Function

    ''' <summary>Opens DataFileStocker as its menu does (first use: OK, then the group name).</summary>
    Private Shared Function OpenStocker(ParamArray firstGroup() As String) As DataFileStock
        Dim f As New DataFileStock
        Using m As New MsgBoxes("OK"), i As New InputAnswers(firstGroup)
            f.Show()
            Application.DoEvents()
        End Using
        Return f
    End Function

    Private Shared Sub AddRow(f As DataFileStock, title As String, fullPath As String)
        Click(f, "レコード行追加CtrlSpaceToolStripMenuItem_Click")
        f.DataGridView1.EndEdit()
        Dim r As Integer = f.DataGridView1.Rows.Count - 1
        f.DataGridView1("TitleName", r).Value = title
        f.DataGridView1("FullPathFileName", r).Value = fullPath
        RunOn(f, "グループ毎データを配列に")
    End Sub

    Private Shared Function Titles(f As DataFileStock) As String()
        Return f.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("TitleName").Value)).ToArray()
    End Function

    ''' <summary>First use asks for a group; rows and a second group are kept in the stock file across a save and a new start.</summary>
    <Fact>
    Public Sub ストッカー_初回のグループ登録から保存と次回の読込まで()
        Dim f As DataFileStock
        Using m As New MsgBoxes("OK"), i As New InputAnswers("Docs")
            f = New DataFileStock
            f.Show()
            Application.DoEvents()
            Assert.Equal("記録されているデータが有りません！" & vbCrLf & "先ず，グループ名登録をしてください。", m.Texts.Single())
        End Using
        Assert.Equal({"Docs"}, f.ToolStripComboBox1.Items.Cast(Of String)())
        AddRow(f, "Memo", Path.Combine(Dir, "a.txt"))
        Using New InputAnswers("Web")
            Click(f, "新グループの登録ToolStripMenuItem_Click_1")
        End Using
        AddRow(f, "Site", "https://www.example.com/")
        ' more new groups than the five spare slots of a first start
        Using New InputAnswers("G3", "G4", "G5", "G6")
            For n = 3 To 6
                Click(f, "新グループの登録ToolStripMenuItem_Click_1")
            Next
        End Using
        AddRow(f, "Last", "/x/last.txt")
        f.Close()
        Assert.True(File.Exists(Exe & "\TmpStockFile"))
        ' the save (and the exit) of the main window puts the working copy in place as <exe>\<data name>FileDataStock
        RunOn(W, "StockDataFile書込")
        Assert.True(File.Exists(Exe & "\planFileDataStock"))
        Assert.False(File.Exists(Exe & "\TmpStockFile"))

        f = OpenStocker()
        Assert.Equal({"Docs", "Web", "G3", "G4", "G5", "G6"}, f.ToolStripComboBox1.Items.Cast(Of String)())
        f.ToolStripComboBox1.SelectedIndex = 5
        Assert.Equal({"Last"}, Titles(f))
        f.ToolStripComboBox1.SelectedIndex = 0
        Assert.Equal({"Memo"}, Titles(f))
        Assert.Equal(Path.Combine(Dir, "a.txt"), f.DataGridView1("FullPathFileName", 0).Value)
        Assert.Equal("********", f.DataGridView1("LastUsedDay", 0).Value)
        f.ToolStripComboBox1.SelectedIndex = 1
        Assert.Equal({"Site"}, Titles(f))
        f.Dispose()
    End Sub

    ''' <summary>Stock files of the old format (a row count, six Integers, the rows) under the older names are read into one group.</summary>
    <Fact>
    Public Sub ストッカー_旧形式のファイルを読み込む()
        Dim row As New DataFileStock.StockFileData0 With {.FileTitle = "Old", .FullPathData = Path.Combine(Dir, "old.txt"), .LastUsedDay = "********", .EntryDay = #12/1/2026#}
        For Each name In {"WP3TmpStockFile", "WP3FileDataStockFile"}
            FileOpen(5, Path.Combine(Exe, name), OpenMode.Binary)
            For Each v In {1, -1, -1, 200, 400, 100, 100}
                FilePut(5, v)
            Next
            FilePut(5, row)
            FileClose(5)
        Next
        Dim f = OpenStocker()
        Assert.Equal({"移行データ"}, f.ToolStripComboBox1.Items.Cast(Of String)())
        Assert.Equal({"Old"}, Titles(f))
        AddRow(f, "New", "/x/new.txt")
        f.Close()
        f = OpenStocker()
        Assert.Equal({"Old", "New"}, Titles(f))
        f.Dispose()
    End Sub

    ''' <summary>Groups are renamed, reordered (rows follow their group) and deleted.</summary>
    <Fact>
    Public Sub ストッカー_グループの名前変更と並べ替えと削除()
        Dim f = OpenStocker("Docs")
        AddRow(f, "Memo", "/x/memo.txt")
        Using New InputAnswers("Web")
            Click(f, "新グループの登録ToolStripMenuItem_Click_1")
        End Using
        AddRow(f, "Site", "https://www.example.com/")
        Using New InputAnswers("Links")
            Click(f, "グループ名編集ToolStripMenuItem_Click")
        End Using
        Assert.Equal({"Docs", "Links"}, f.ToolStripComboBox1.Items.Cast(Of String)())

        Click(f, "グループ名表示順変更ToolStripMenuItem_Click")
        f.ListBox1.SelectedIndex = 0
        Key(f, "ListBox1_KeyDown", Keys.Down Or Keys.Shift)
        Key(f, "ListBox1_KeyDown", Keys.Enter)
        Assert.Equal({"Links", "Docs"}, f.ToolStripComboBox1.Items.Cast(Of String)())
        f.ToolStripComboBox1.SelectedIndex = 0
        Assert.Equal({"Site"}, Titles(f))
        f.ToolStripComboBox1.SelectedIndex = 1
        Assert.Equal({"Memo"}, Titles(f))

        f.ToolStripComboBox1.SelectedIndex = 0
        Using m As New MsgBoxes("Cancel", "OK")
            Click(f, "グループの削除ToolStripMenuItem_Click")
            Assert.Equal({"Links", "Docs"}, f.ToolStripComboBox1.Items.Cast(Of String)())
            Click(f, "グループの削除ToolStripMenuItem_Click")
            Assert.StartsWith("本当にこのグループのデータを削除してよろしいですか", m.Texts(1))
        End Using
        Assert.Equal({"Docs"}, f.ToolStripComboBox1.Items.Cast(Of String)())
        f.ToolStripComboBox1.SelectedIndex = 0
        Assert.Equal({"Memo"}, Titles(f))
        f.Dispose()
    End Sub

    ''' <summary>Rows are copied and pasted, moved to another group, deleted; each check message is shown.</summary>
    <Fact>
    Public Sub ストッカー_行のコピー貼付け移動削除()
        Dim f = OpenStocker("Docs")
        AddRow(f, "Memo", "/x/memo.txt")
        AddRow(f, "Plan", "/x/plan.txt")
        f.DataGridView1.ClearSelection()
        Using m As New MsgBoxes()
            Click(f, "削除ToolStripMenuItem_Click")
            Assert.Equal("削除行が指定されていません", m.Texts.Single())
        End Using
        f.DataGridView1.Rows(1).Selected = True
        Click(f, "レコード行データコピーToolStripMenuItem_Click")
        Click(f, "レコード行データ追加貼り付けToolStripMenuItem_Click")
        Assert.Equal({"Memo", "Plan", "Plan"}, Titles(f))
        Assert.Equal("/x/plan.txt", f.DataGridView1("FullPathFileName", 2).Value)

        ' rows 1..2 go to a new group typed into the move box
        f.DataGridView1.ClearSelection()
        f.DataGridView1.Rows(1).Selected = True : f.DataGridView1.Rows(2).Selected = True
        Click(f, "他グループへの移動ToolStripMenuItem_Click")
        Assert.Equal({"Docs… 移動不可"}, f.ListBox3.Items.Cast(Of String)())
        f.TextBox1.Text = "Docs… 移動不可"
        f.ListBox3.SelectedIndex = 0
        Using m As New MsgBoxes("OK", "Yes")
            RunOn(f, "MoveWithText1")
            Assert.Equal("移動元グループと移動先グループが同じです", m.Texts.Single())
            f.TextBox1.Text = "Old"
            RunOn(f, "MoveWithText1")
            Assert.StartsWith("移動先グループがありません。", m.Texts(1))
        End Using
        Assert.Equal({"Memo"}, Titles(f))
        f.ToolStripComboBox1.SelectedIndex = 1
        Assert.Equal("Old", f.ToolStripComboBox1.Text)
        Assert.Equal({"Plan", "Plan"}, Titles(f))

        f.DataGridView1.ClearSelection()
        f.DataGridView1.Rows(0).Selected = True
        Click(f, "削除ToolStripMenuItem_Click")
        Assert.Equal({"Plan"}, Titles(f))
        Assert.True(StockFileDataChange)

        ' a group typed by name, not chosen in the list, takes the row
        f.DataGridView1.Rows(0).Selected = True
        Click(f, "他グループへの移動ToolStripMenuItem_Click")
        f.TextBox1.Text = "Docs"
        RunOn(f, "MoveWithText1")
        Assert.Empty(Titles(f))
        f.ToolStripComboBox1.SelectedIndex = 0
        Assert.Equal({"Memo", "Plan"}, Titles(f))
        f.Dispose()
    End Sub

    ''' <summary>A dropped shortcut is stored as its target; search by title over all groups; an entry is opened.</summary>
    <Fact>
    Public Sub ストッカー_ドロップと検索と起動()
        Dim f = OpenStocker("Docs")
        Using m As New MsgBoxes()
            Click(f, "起動ToolStripMenuItem_Click")
            Assert.Equal("DataFileが有りません！  ", m.Texts.Single())
        End Using
        Dim target As String = Program(Dir, "tool.sh")
        Dim lnk As String = Path.Combine(Dir, "tool.lnk")
        Dim sc = New IWshRuntimeLibrary.WshShell().CreateShortcut(lnk)
        sc.TargetPath = target
        sc.Save()
        Dim data As New DataObject(DataFormats.FileDrop, New String() {lnk})
        RunOn(f, "DataGridView1_DragDrop", Nothing, New DragEventArgs(data, 0, 0, 0, DragDropEffects.All, DragDropEffects.Copy))
        Assert.Equal(target, f.DataGridView1("FullPathFileName", 0).Value)
        Assert.Equal("tool.sh", f.DataGridView1("TitleName", 0).Value)
        ' closed with no other edit, the window keeps the dropped row
        f.Close()
        f = OpenStocker()
        Assert.Equal(target, f.DataGridView1("FullPathFileName", 0).Value)
        RunOn(f, "グループ毎データを配列に")

        ' search: a group must be chosen; " All Group" finds the title, the next search ends
        Click(f, "データ検索ToolStripMenuItem_Click")
        RunOn(f, "ListBox2_Gotfocus", Nothing, EventArgs.Empty)
        f.ListBox2.ClearSelected()
        Using m As New MsgBoxes()
            Click(f, "Button1_Click")
            Assert.Equal("グループを指定してください　！", m.Texts.Single())
            f.ListBox2.SelectedIndex = 0
            f.RadioButton1.Checked = True
            f.ComboBox1.Text = "tool"
            Click(f, "Button1_Click")
            Assert.Equal("継続検索(tool)", f.ComboBox1.Text)
            Assert.Equal(0, f.DataGridView1.CurrentCell.RowIndex)
            Click(f, "Button1_Click")
            Assert.Equal("検索が終わりました", m.Texts.Last())
        End Using

        f.DataGridView1.CurrentCell = f.DataGridView1(0, 0)
        Click(f, "起動ToolStripMenuItem_Click")
        Ended(W.Process1)
        Assert.True(Ran("tool.sh"))
        Assert.IsType(Of Date)(f.DataGridView1("LastUsedDay", 0).Value)

        ' a continued search goes on after its hit: by title from row 3, by path over a gap
        AddRow(f, "memo.txt", "/x/memo.txt")
        AddRow(f, "tool2.sh", "/x/tool2.sh")
        Using m As New MsgBoxes()
            f.ComboBox1.Text = "tool2"
            Click(f, "Button1_Click")
            Assert.Equal(2, f.DataGridView1.CurrentCell.RowIndex)
            Click(f, "Button1_Click")
            Assert.Equal(1, m.Texts.Count)
            f.RadioButton2.Checked = True
            f.ComboBox1.Text = "tool"
            Click(f, "Button1_Click")
            Click(f, "Button1_Click")
            Assert.Equal(2, f.DataGridView1.CurrentCell.RowIndex)
            Click(f, "Button1_Click")
            Assert.Equal(2, m.Texts.Count)
        End Using
        f.Dispose()
    End Sub

    ''' <summary>The chart from button 進捗状況 lists the projects; a double-click on a row returns to that project's row.</summary>
    <Fact>
    Public Sub 進捗状況_行のダブルクリックでその行へ戻る()
        Dim title As String = Nothing, button3 As Boolean = True
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim c = Application.OpenForms.OfType(Of 進捗状況表示)().FirstOrDefault()
                               If c Is Nothing OrElse Not c.Visible Then Exit Sub
                               t.Stop()
                               title = c.Label2.Text
                               Click(c, "Button3_Click")
                               button3 = c.Button3.Visible
                               ' the third project (引越し準備) is row 3 of the chart: y = 20 × 2 + 5 before scrolling
                               RunOn(c, "PictureBox2_MouseDoubleClick", Nothing, New MouseEventArgs(MouseButtons.Left, 2, 10, 45 - c.VScrollBar1.Value * 20, 0))
                           End Sub
        t.Start()
        W.DataGridView1.CurrentCell = W.DataGridView1(0, 0)
        Click(W, "Button12_Click")
        t.Dispose()
        Assert.Equal("<< 進捗状況表示 >>： All Group", title)
        Assert.False(button3)
        Assert.Equal(3, CurrentHyoziPJIndex)
        Assert.Equal(6, W.DataGridView1.CurrentRow.Index)
        Assert.Equal("引越し準備", W.DataGridView1(1, 6).Value)
    End Sub

    ''' <summary>A wrong password is refused (boxes cleared, nothing recorded); the label toggles the masking.</summary>
    <Fact>
    Public Sub パスワード_違うと受け付けず表示は切り替わる()
        RecognizedUser = False
        Dim p As New PassWordInp
        p.Show()
        Assert.True(p.TextBox1.UseSystemPasswordChar And p.TextBox2.UseSystemPasswordChar)
        Click(p, "Label4_Click")
        Assert.False(p.TextBox1.UseSystemPasswordChar Or p.TextBox2.UseSystemPasswordChar)
        Click(p, "Label4_Click")
        Assert.True(p.TextBox1.UseSystemPasswordChar And p.TextBox2.UseSystemPasswordChar)
        p.TextBox1.Text = "abc" : p.TextBox2.Text = "xyz"
        Using m As New MsgBoxes()
            Click(p, "OK_Button_Click")
            Assert.Equal("パスワードが違います !", m.Texts.Single())
        End Using
        Assert.Equal({"", ""}, {p.TextBox1.Text, p.TextBox2.Text})
        Assert.False(RecognizedUser Or DataFilePassWordOK)
        Assert.False(p.IsDisposed)
        Using k = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RegistryKeyName())
            Assert.Null(k?.GetValue("RegularUser"))
        End Using
        p.Dispose()
    End Sub

    ''' <summary>The favourite list shows, renames and launches; an empty list and a missing program are reported.</summary>
    <Fact>
    Public Sub よく使うアプリ_表示と名前変更と起動()
        Click(W, "よく使うＡｐｐToolStripMenuItem_Click")
        Assert.True(W.ListBox4.Visible)
        Assert.Equal({"メモ帳"}, W.ListBox4.Items.Cast(Of String)())
        W.ListBox4.SelectedIndex = 0
        RunOn(W, "ListBox4_MouseDown", Nothing, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
        Assert.True(W.TextBox3.Visible)
        W.TextBox3.Text = "Tool"
        Key(W, "TextBox3_KeyDown", Keys.Enter)
        Assert.Equal("Tool", UseAppName)
        Assert.True(wp3datachange)

        ' the sample's Windows path is not here: the missing-file message, then No to the file search
        Using m As New MsgBoxes("OK", "No")
            Key(W, "ListBox4_KeyDown", Keys.Enter)
            Assert.StartsWith("ファイルは移動or削除された等により指定場所にはありません！", m.Texts(0))
            Assert.Equal("ファイル検索をしますか ?", m.Texts(1))
        End Using
        Assert.False(W.ListBox4.Visible)
        UseAppPathandExeFileName = Program(Dir, "tool.sh")
        Click(W, "よく使うＡｐｐToolStripMenuItem_Click")
        W.ListBox4.SelectedIndex = 0
        Key(W, "ListBox4_KeyDown", Keys.Enter)
        Ended(W.Process1)
        Assert.True(Ran("tool.sh"))

        UseAppName = Nothing
        Using m As New MsgBoxes()
            Click(W, "よく使うＡｐｐToolStripMenuItem_Click")
            Assert.Equal("登録されたアプリケーションは有りません", m.Texts.Single())
        End Using
        Assert.False(W.ListBox4.Visible)
    End Sub

    ''' <summary>The memo pad and the editor start from the exe folder; the main window hides and comes back; the editor's save
    ''' of the open file is read again and shown.</summary>
    <Fact>
    Public Sub メモ帳と編集プログラムを起動して戻る()
        Program(Exe, "WP3メモ帳.exe")
        Click(W, "メモ帳ToolStripMenuItem_Click")
        Assert.False(W.Visible)
        WaitFor(Function() W.Visible)
        Assert.True(Ran("WP3メモ帳.exe"))
        Assert.True(W.Visible)
        Using k = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RegistryKeyName())
            Assert.Equal("True", k.GetValue("メモ帳起動fromWP3"))
        End Using

        Program(Exe, "WP3DataFileEdit.exe")
        Using k = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(RegistryKeyName())
            k.SetValue("FEditSavedFile", WP3DataPF) ' as the editor's file dialog names it here
        End Using
        WP3DataPF = Dir & "\plan.wp3p" ' as the program names its file on a first start
        Dim task As String = wp3Sagyo(1)
        wp3Sagyo(1) = "未保存" : 再表示必要 = False : WP3DFChanged = False : wp3datachange = True
        Using m As New MsgBoxes("No")
            Click(W, "仕事データファイル編集ToolStripMenuItem_Click")
            Assert.StartsWith("データの変更があります。", m.Texts.Single())
        End Using
        WaitFor(Function() wp3Sagyo(1) = task)
        Assert.True(Ran("WP3DataFileEdit.exe"))
        Assert.Equal(task, wp3Sagyo(1)) ' the file as the editor left it, read again
        Assert.False(WP3DFChanged Or 再表示必要) ' and shown
    End Sub

    ''' <summary>Excel export writes every row into a new sheet (the stand-in keeps it as Book&lt;n&gt;-Sheet1.tsv beside the exe).</summary>
    <Fact>
    Public Sub エクセル全行出力()
        Click(W, "Excel全行出力ToolStripMenuItem_Click")
        Dim sheet As String = Directory.GetFiles(Exe, "Book*-Sheet1.tsv").OrderBy(Function(p) File.GetLastWriteTime(p)).Last()
        Dim lines() As String = File.ReadAllLines(sheet)
        Assert.Equal(10, lines.Length)
        Assert.Equal({"2026/12/28", "年末棚卸し", "2026/12/10", "在庫リスト作成", "2026/12/11済"}, lines(0).Split(vbTab).Take(5))
        Assert.Equal({"2027/04/01", "新人研修", "2027/04/01", "研修実施", ""}, lines(9).Split(vbTab).Take(5))
    End Sub

    ''' <summary>The rows go to the clipboard; JustCalc.exe is not in the current folder here, so its message shows.</summary>
    <Fact>
    Public Sub JustCalc全行出力()
        Using m As New MsgBoxes("OK", "OK")
            Click(W, "JustCalc全行出力ToolStripMenuItem1_Click")
            Assert.Equal({"Ctrl+V　を押してデータを貼り付けてください。", "JustCalcがInstallされていません！"}, m.Texts)
        End Using
        Dim rows() As String = Clipboard.GetText().Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal(10, rows.Length)
        Assert.Contains(vbTab & "A社ホームページ改修" & vbTab & "2026/12/15" & vbTab & "要件ヒアリング", rows(3))
    End Sub

    ''' <summary>Printing the grid as shown (そのまま出力 全行) gives one page for the sample's ten rows.</summary>
    <Fact>
    Public Sub そのまま出力の印刷()
        SetField(W, "StartRowIndex", 0)
        SetField(W, "EndRowIndex", W.DataGridView1.Rows.Count - 1)
        Dim preview As New PreviewPrintController
        W.PrintDocument2.PrintController = preview
        W.PrintDocument2.Print()
        Assert.Single(preview.GetPreviewPageInfo())
    End Sub

    ''' <summary>A preview that stops a print running past a few pages.</summary>
    Private Class PagesUpTo5
        Inherits PreviewPrintController
        Public Pages As Integer
        Public Overrides Function OnStartPage(document As PrintDocument, e As PrintPageEventArgs) As Graphics
            Pages += 1
            If Pages > 5 Then Throw New InvalidOperationException("the print never ends")
            Return MyBase.OnStartPage(document, e)
        End Function
    End Class

    ''' <summary>The data-file names of a row longer than a page (60 lines, 50 a page) print on two pages and end.</summary>
    <Fact>
    Public Sub 作業ファイル名の印刷は次のページへ進む()
        wp3FileData(W.DataGridView1("dataserialnumber", 0).Value) = String.Join(",", Enumerable.Range(1, 60).Select(Function(i) "C:\f" & i & ".txt"))
        SetField(W, "StartRowIndex", 0)
        SetField(W, "EndRowIndex", 0)
        Dim preview As New PagesUpTo5
        W.PrintDocument1.PrintController = preview
        Using m As New MsgBoxes("OK")
            W.PrintDocument1.Print()
            Assert.Equal({"印刷が終了しました。"}, m.Texts)
        End Using
        Assert.Equal(2, preview.Pages)
    End Sub

    ''' <summary>A finished update download is unpacked at exit and the copy batch is written (cmd itself is Windows only).</summary>
    <Fact>
    Public Sub 更新のダウンロード完了と終了時の展開()
        Using m As New MsgBoxes()
            RunOn(W, "DownloadClient_DownloadFileCompleted", Nothing, New AsyncCompletedEventArgs(Nothing, False, Nothing))
            Assert.StartsWith("「WorkPlan3+Img」(", m.Texts.Single())
        End Using
        Assert.True(DownloadWP3)
        Using z = ZipFile.Open(Exe & "\WorkPlan3ImgNeed.zip", ZipArchiveMode.Create)
            Using s As New StreamWriter(z.CreateEntry("新機能.txt").Open())
                s.Write("new")
            End Using
        End Using
        Directory.CreateDirectory(Exe & "\WP3UnZip")
        Record.Exception(Sub() RunOn(W, "Application_ApplicationExit", Nothing, EventArgs.Empty))
        DownloadWP3 = False
        Assert.Equal("new", File.ReadAllText(Exe & "\WP3UnZip\新機能.txt"))
        Dim bat() As String = File.ReadAllLines(Exe & "\Wp3CopyFile.bat")
        Assert.Equal({"@echo off", "CD """ & Exe & "\WP3UnZip""", "Copy /y *.* """ & Exe & "\*.*"""}, bat.Take(3))
    End Sub

End Class

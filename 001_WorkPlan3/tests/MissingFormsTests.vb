Imports System.IO
Imports System.Reflection
Imports Xunit
Imports WorkPlan3
Imports WorkPlan3.WP3bas

''' <summary>
''' The six forms WorkCheck uses and the first commit lacked (年間計画, 過去年参照, Information,
''' CopyToFolder, FileCopyMove, WpFileKensaku), each opened by WorkCheck's own handler on the
''' shipped sample, as the user opens it.
''' </summary>
<Collection("WorkCheck")>
Public Class MissingFormsTests
    Implements IDisposable

    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "wp3forms" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Dir)
        WP3DataPF = Path.Combine(Dir, "plan.wp3p")
        File.Copy(Application.StartupPath & "\SampleWP3Data.wp3p", WP3DataPF)
        WP3MemoDataFile = Path.Combine(Dir, "memo.wp3m")
        W.各種設定とデータの読み込み()
        W.プロジェクト種類()
        wp3datachange = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each t In Timers : t.Stop() : t.Dispose() : Next
        ' the dialogs' default instances are disposed here (setting one to Nothing disposes it)
        With Global.WorkPlan3.My.MyProject.Forms
            .Information = Nothing : .CopyToFolder = Nothing : .FileCopyMove = Nothing : .WpFileKensaku = Nothing
        End With
        Directory.Delete(Dir, True)
    End Sub

    ''' <summary>Runs one of WorkCheck's own (private) handlers, as its control would.</summary>
    Private Shared Sub Handler(name As String, Optional e As EventArgs = Nothing)
        GetType(WorkCheck).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(W, {W, If(e, EventArgs.Empty)})
    End Sub

    Private ReadOnly Timers As New List(Of Timer)
    Private Unexpected As Integer   'modal windows that came after the expected ones (closed with Cancel)

    ''' <summary>
    ''' Answers the modal windows the code opens next, one step per window, newest first (a
    ''' message box is answered with a DialogResult, a dialog is driven by the step itself).
    ''' A later Drive takes over from an earlier one.
    ''' </summary>
    Private Sub Drive(ParamArray steps() As Action(Of Form))
        Dim q As New Queue(Of Action(Of Form))(steps)
        Dim done As New List(Of Form)
        For Each old In Timers : old.Stop() : Next
        Dim t As New Timer With {.Interval = 150}
        Timers.Add(t)
        AddHandler t.Tick, Sub()
                               Dim top As Form = Nothing
                               For Each fm As Form In Application.OpenForms
                                   If fm.Modal AndAlso fm.Visible AndAlso Not done.Contains(fm) Then top = fm
                               Next
                               If top Is Nothing Then Exit Sub
                               done.Add(top)
                               If q.Count = 0 Then Unexpected += 1 : top.DialogResult = DialogResult.Cancel : Exit Sub
                               Dim s As Action(Of Form) = q.Dequeue()
                               top.BeginInvoke(Sub() s(top))
                           End Sub
        t.Start()
    End Sub

    Private Shared Function Answer(r As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = r
    End Function

    Private Function NewFile(name As String) As String
        Dim p As String = Path.Combine(Dir, "src", name)
        Directory.CreateDirectory(Path.GetDirectoryName(p))
        File.WriteAllText(p, name)
        Return p
    End Function

    ''' <summary>年間計画 (Button13): a year's projects by month and group, for the chosen groups; widths into the data, geometry into the registry.</summary>
    <Fact>
    Public Sub 年間計画_月とグループで表示する()
        Handler("Button13_Click")
        Dim f As Nenkankeikaku = Global.WorkPlan3.My.MyProject.Forms.Nenkankeikaku
        Try
            f.NumericUpDown1.Value = 2027
            Dim g = f.DataGridView1
            Assert.Equal({"月", "社内", "顧客", "個人"}, g.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText).ToArray())
            Assert.Equal("01日 新人研修", g(1, 3).Value)
            Assert.Equal("31日 A社ホームページ改修", g(2, 0).Value)
            Assert.Equal("20日 引越し準備", g(3, 2).Value)
            f.NumericUpDown1.Value = 2026
            Assert.Equal("28日 年末棚卸し", g(1, 11).Value)

            ' only the group 個人 chosen in the group filter
            GListIndexSelected(0) = False : GListIndexSelected(3) = True
            f.年間計画表示()
            Assert.Equal(2, g.Columns.Count)
            Assert.Equal("個人", g.Columns(1).HeaderText)
            g.Columns(1).Width = 222
            Assert.Equal(222, NenkanColwidth(3))
            Assert.True(wp3datachange)
            f.Close()
            Using k = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RegistryKeyName())
                Assert.Equal(f.Width, CInt(k.GetValue("年間計画Width")))
            End Using
        Finally
            GListIndexSelected(0) = True : GListIndexSelected(3) = False
            f.Dispose()
        End Try
    End Sub

    ''' <summary>過去年参照 (Button14): this year and nine years back side by side by month; 11 widths into the data.</summary>
    <Fact>
    Public Sub 過去年参照_年ごとに並べる()
        For i As Integer = 1 To zenwpdatasu
            If wp3Project(i) = "新人研修" Then wp3Zissibi(i) = (Today.Year - 1) & "/04/01"
        Next
        W.プロジェクト種類()
        Handler("Button14_Click")
        Dim f As 過去年参照 = Global.WorkPlan3.My.MyProject.Forms.過去年参照
        Try
            Dim g = f.DataGridView1
            Assert.Equal(11, g.Columns.Count)
            Assert.Equal((Today.Year - 1) & "年", g.Columns(2).HeaderText)
            Assert.Equal("01日 新人研修", g(2, 3).Value)
            g.Columns(2).Width = 180
            Assert.Equal(180, KakonenColwidth(3))
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ''' <summary>Information (menu): the name, version and maker the splash shows.</summary>
    <Fact>
    Public Sub Information_名前と版を表示する()
        Dim ver As String = Nothing
        Drive(Sub(d)
                  Dim inf As Information = d
                  ver = inf.Label1.Text & " " & inf.Label3.Text & " " & inf.Label4.Text
                  d.DialogResult = DialogResult.OK
              End Sub)
        Handler("InformationToolStripMenuItem_Click")
        Assert.Equal("WorkPlan3+Img ver." & Application.ProductVersion & " 制作：zenmenia", ver)
        Assert.Equal(0, Unexpected)
    End Sub

    ''' <summary>データファイルをフォルダに出力 → 全出力: the linked files of the rows are copied; URLs and missing files are left out.</summary>
    <Fact>
    Public Sub CopyToFolder_行のファイルをフォルダにコピーする()
        Dim a As String = NewFile("a.txt"), b As String = NewFile("b.txt")
        Dim gone As String = Path.Combine(Dir, "src", "gone.txt")
        wp3FileData(5) = a & ",https://www.example.com/," & gone
        wp3FileData(6) = b
        W.DataGridView1.Rows.Clear()
        For Each n In {5, 6, 7}
            W.DataGridView1.Rows.Add()
            W.DataGridView1.Item("dataserialnumber", W.DataGridView1.Rows.Count - 1).Value = n
        Next
        Dim dest As String = Path.Combine(Dir, "out")
        Dim listed As String() = Nothing
        Drive(Sub(d)
                  Dim c As CopyToFolder = d
                  listed = c.ListBox1.Items.Cast(Of String).ToArray()
                  c.TextBox1.Text = dest
                  c.Button1.PerformClick()
              End Sub, Answer(DialogResult.OK))
        Handler("全出力ToolStripMenuItem1_Click")
        Assert.Equal("WorkCheck", FromWCheckStock)
        Assert.Equal({a, gone, b}, listed)
        Assert.Equal("a.txt", File.ReadAllText(Path.Combine(dest, "a.txt")))
        Assert.True(File.Exists(Path.Combine(dest, "b.txt")))
        Assert.Equal(2, Directory.GetFiles(dest).Length)
        Assert.Equal(0, Unexpected)
    End Sub

    ''' <summary>Alt on the link list: the selected files are moved and the links follow them.</summary>
    <Fact>
    Public Sub FileCopyMove_移動してリンクを直す()
        Dim a As String = NewFile("a.txt"), b As String = NewFile("b.txt")
        CDSN = 5
        W.ListBox1.Items.Clear()
        W.ListBox1.Items.AddRange({a, "https://www.example.com/", b})
        W.ListBox1.SetSelected(0, True) : W.ListBox1.SetSelected(2, True)
        Dim dest As String = Path.Combine(Dir, "moved")
        Drive(Sub(d)
                  Dim m As FileCopyMove = d
                  m.RadioButton2.Checked = True
                  m.TextBox1.Text = dest
                  m.Button1.PerformClick()
              End Sub, Answer(DialogResult.OK))
        Handler("ListBox1_KeyDown", New KeyEventArgs(Keys.Menu Or Keys.Alt))
        Dim na As String = dest & "\a.txt", nb As String = dest & "\b.txt"
        Assert.False(File.Exists(a))
        Assert.True(File.Exists(Path.Combine(dest, "b.txt")))
        Assert.Equal({na, "https://www.example.com/", nb}, W.ListBox1.Items.Cast(Of String).ToArray())
        Assert.Equal(na & ",https://www.example.com/," & nb, wp3FileData(5))
        Assert.True(wp3datachange)
        Assert.Equal(0, Unexpected)
    End Sub

    ''' <summary>A link whose file is gone: ファイル検索 finds it by name and the link is replaced; Cancel leaves it.</summary>
    <Fact>
    Public Sub WpFileKensaku_見つけたファイルでリンクを直す()
        Dim found As String = NewFile(Path.Combine("deep", "plan.txt"))
        Dim gone As String = Path.Combine(Dir, "old", "plan.txt")
        CDSN = 5
        W.ListBox1.Items.Clear()
        W.ListBox1.Items.Add(gone)
        W.ListBox1.SelectedIndex = 0
        Dim asked As String = Nothing
        Drive(Answer(DialogResult.OK), Answer(DialogResult.Yes),
              Sub(d)
                  Dim k As WpFileKensaku = d
                  asked = k.TextBox1.Text
                  k.TextBox2.Text = Path.Combine(Dir, "src")
                  k.Button1.PerformClick()
                  k.Button2.PerformClick()
              End Sub, Answer(DialogResult.OK))
        W.関連プログラム起動(gone, "PJFile")
        Assert.Equal("plan.txt", asked)
        Assert.Equal(found, W.ListBox1.Items(0))
        Assert.Equal(found, wp3FileData(5))
        Assert.Equal(Path.Combine(Dir, "src"), Kensakudirectry)

        ' Cancel: the caller keeps the link
        Drive(Answer(DialogResult.OK), Answer(DialogResult.Yes), Sub(d) CType(d, WpFileKensaku).Button4.PerformClick())
        W.ListBox1.Items(0) = gone
        W.関連プログラム起動(gone, "PJFile")
        Assert.Equal(gone, W.ListBox1.Items(0))
        Assert.Equal(0, Unexpected)
    End Sub

End Class

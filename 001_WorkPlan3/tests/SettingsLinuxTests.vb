Imports System.IO
Imports System.Reflection
Imports Xunit
Imports WorkPlan3
Imports WorkPlan3.WP3bas

''' <summary>
''' WP3各種設定 and DataFileStocker on this machine's file system: the folder tree from "/", a new data
''' file in a new folder, the memo path on a first start, the search group list, and a data file switch with
''' unsaved changes; through the forms' own handlers on a copy of the sample.
''' </summary>
<Collection("WorkCheck")>
Public Class SettingsLinuxTests
    Implements IDisposable

    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "wp3linux" & Guid.NewGuid().ToString("N"))
    Private ReadOnly DataFile As String
    Private ReadOnly F As WP3各種設定

    ''' <summary>As on a first start: the sample copy is in use, the registry holds no memo path yet.</summary>
    Public Sub New()
        Directory.CreateDirectory(Dir)
        DataFile = Path.Combine(Dir, "plan.wp3p")
        File.Copy(Application.StartupPath & "\SampleWP3Data.wp3p", DataFile)
        WP3DataPF = DataFile : WP3MemoDataFile = Path.Combine(Dir, "SampleMemo.wp3m")
        WP3DFChanged = False : NewWP3DataPF = False : wp3datachange = False : 設定データ変更有り = False
        各種設定起動回数 = 0
        Using k = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(RegistryKeyName())
            k.DeleteValue("WP3MemotyoFile", False) : k.DeleteValue("FStockX", False)
        End Using
        W.各種設定とデータの読み込み()
        PrimaryWp3dataPF = WP3DataPF : PrimaryWP3MemoDataFile = WP3MemoDataFile
        F = New WP3各種設定()
        F.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        F.Dispose()
        For Each name In {"TmpStockFile", "planFileDataStock"}
            If File.Exists(Path.Combine(Application.StartupPath, name)) Then File.Delete(Path.Combine(Application.StartupPath, name))
        Next
        Directory.Delete(Dir, True)
    End Sub

    ''' <summary>The tree opens from "/" at the data file's folder and lists its files; a file picked in the list is read.</summary>
    <Fact>
    Public Sub ツリーでフォルダを開きデータファイルを選ぶ()
        File.Copy(DataFile, Path.Combine(Dir, "other.wp3p"))
        RunOn(F, "RadioButton1_Click", F.RadioButton1, EventArgs.Empty)
        Assert.Equal(Dir, F.TreeView1.SelectedNode.FullPath)
        Assert.Equal({"other.wp3p", "plan.wp3p"}, F.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).OrderBy(Function(t) t).ToArray())
        F.ListView1.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "other.wp3p").Selected = True
        RunOn(F, "ListView1_MouseClick", F.ListView1, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Assert.True(File.Exists(WP3DataPF))
        Assert.Equal(Path.Combine(Dir, "other.wp3p"), WP3DataPF.Replace("\", "/"))
        Assert.True(WP3DFChanged)
    End Sub

    ''' <summary>A start picture picked from the tree's list is shown and kept as a path this machine's image reader opens.</summary>
    <Fact>
    Public Sub ツリーで起動画像を選ぶ()
        Directory.CreateDirectory(Path.Combine(Dir, "pics"))
        For Each name In {"a.jpg", "b.jpg"}
            Using b As New Bitmap(8, 8)
                b.Save(Path.Combine(Dir, "pics", name), Imaging.ImageFormat.Jpeg)
            End Using
        Next
        F.Label8.Text = Path.Combine(Dir, "pics", "a.jpg")
        F.TabControl1.SelectedIndex = 1
        F.ListView2.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "b.jpg").Selected = True
        Assert.Equal(Path.Combine(Dir, "pics", "b.jpg"), F.Label8.Text)
        Assert.NotNull(F.PictureBox1.Image)
    End Sub

    ''' <summary>A favourite without a backslash in its path is named after its file.</summary>
    <Fact>
    Public Sub よく使うアプリの名前はファイル名()
        F.ListBox1.Items.Add("/usr/local/bin/tool.exe")
        Using New MsgBoxes("OK")
            F.Button1.PerformClick()
        End Using
        Assert.EndsWith(",tool.exe", UseAppName)
    End Sub

    ''' <summary>A new data file typed in a folder that is not there yet is made, folder and all, after Yes;
    ''' Once it has been saved, a search folder set afterwards is kept by the next save.</summary>
    <Fact>
    Public Sub 新しいフォルダに新しいデータファイルを作る()
        Dim newfile As String = Path.Combine(Dir, "newproj", "Proj1")
        F.TextBox1.Text = newfile
        Using New MsgBoxes("Yes")
            RunOn(F, "TextBox1_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
        End Using
        Assert.True(File.Exists(newfile & ".wp3p"))
        Assert.Equal(newfile & ".wp3p", WP3DataPF)
        Assert.True(NewWP3DataPF)
        Using New MsgBoxes("OK")
            F.Button1.PerformClick()
        End Using
        W.各種設定及びＰＪデータ記録()
        Kensakudirectry = "/x/search"
        W.各種設定及びＰＪデータ記録()
        W.各種設定とデータの読み込み()
        Assert.Equal("/x/search", Kensakudirectry)
    End Sub

    ''' <summary>First start: the memo box shows the memo file in use, and OK records it.</summary>
    <Fact>
    Public Sub 初回起動のメモファイルをOKで記録する()
        Assert.Equal(Path.Combine(Dir, "SampleMemo.wp3m"), F.TextBox2.Text)
        Using New MsgBoxes("OK")
            F.Button1.PerformClick()
        End Using
        Using k = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RegistryKeyName())
            Assert.Equal(Path.Combine(Dir, "SampleMemo.wp3m"), k.GetValue("WP3MemotyoFile"))
        End Using
    End Sub

    ''' <summary>Switching to another data file with unsaved changes asks first; Yes writes them to the file being left.</summary>
    <Fact>
    Public Sub 切替の前に変更を保存する()
        Dim other As String = Path.Combine(Dir, "other.wp3p")
        File.Copy(DataFile, other)
        Kensakudirectry = "/x/search" : wp3datachange = True
        F.TextBox1.Text = other
        Using m As New MsgBoxes("Yes")
            RunOn(F, "TextBox1_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
            Assert.StartsWith("データの変更があります。", m.Texts.Single())
        End Using
        Assert.Equal(other, WP3DataPF)
        Assert.Equal(Path.Combine(Dir, "SampleMemo.wp3m"), F.TextBox2.Text)
        WP3DataPF = DataFile
        W.各種設定とデータの読み込み()
        Assert.Equal("/x/search", Kensakudirectry)
    End Sub

    ''' <summary>Opens DataFileStocker for the first time (OK, then the group name Docs).</summary>
    Private Shared Function Stocker() As DataFileStock
        Dim s As New DataFileStock
        Using m As New MsgBoxes("OK"), i As New InputAnswers("Docs")
            s.Show()
            Application.DoEvents()
        End Using
        Return s
    End Function

    ''' <summary>The group selector is on the menu bar at the window's default size.</summary>
    <Fact>
    Public Sub グループ選択は初期の幅で出る()
        Using s = Stocker()
            Assert.Equal(861, s.Width)
            Assert.Equal(ToolStripItemPlacement.Main, s.ToolStripComboBox1.Placement)
        End Using
    End Sub

    ''' <summary>The search panel's group list holds each group once, however often it gets the focus.</summary>
    <Fact>
    Public Sub 検索のグループ一覧は一度ずつ()
        Using s = Stocker()
            RunOn(s, "ListBox2_Gotfocus", s.ListBox2, EventArgs.Empty)
            RunOn(s, "ListBox2_Gotfocus", s.ListBox2, EventArgs.Empty)
            Assert.Equal({" All Group", "Docs"}, s.ListBox2.Items.Cast(Of String)())
        End Using
    End Sub

End Class

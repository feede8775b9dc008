Imports System.IO
Imports System.Reflection
Imports Xunit
Imports WorkPlan3
Imports WorkPlan3.WP3bas

''' <summary>WP3各種設定 (menu 環境設定): its own Load, OK, Cancel and file handlers, on a copy of the sample.</summary>
<Collection("WorkCheck")>
Public Class SettingsTests
    Implements IDisposable

    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "wp3settings" & Guid.NewGuid().ToString("N"))
    Private ReadOnly DataFile As String
    Private ReadOnly F As WP3各種設定

    ''' <summary>The main window holds the sample copy (as at start); the dialog is then opened on it.</summary>
    Public Sub New()
        Directory.CreateDirectory(Dir)
        DataFile = Path.Combine(Dir, "plan.wp3p")
        File.Copy(Application.StartupPath & "\SampleWP3Data.wp3p", DataFile)
        WP3DataPF = DataFile : WP3MemoDataFile = Path.Combine(Dir, "memo.wp3m") : WP3dataBackUpFolder = Dir
        WP3DFChanged = False : NewWP3DataPF = False : NewWP3MemoDataFile = False : NewWP3dataBackUpFolder = False
        wp3datachange = False : 設定データ変更有り = False
        各種設定起動回数 = 0
        Using k = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(RegistryKeyName())
            k.SetValue("WP3MemotyoFile", WP3MemoDataFile)
        End Using
        W.各種設定とデータの読み込み()
        File.Create(WP3MemoDataFile).Close() : WP3dataBackUpFolder = Dir
        PrimaryWp3dataPF = WP3DataPF : PrimaryWP3MemoDataFile = WP3MemoDataFile : PrimaryWP3dataBackUpFolder = WP3dataBackUpFolder
        F = New WP3各種設定()
        F.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Answering IsNot Nothing Then Answering.Stop()
        F.Dispose()
        Directory.Delete(Dir, True)
    End Sub

    Private Function Run(name As String, ParamArray args() As Object) As Object
        Return GetType(WP3各種設定).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F, args)
    End Function

    Private Sub Key(name As String, k As Keys)
        Run(name, Nothing, New KeyEventArgs(k))
    End Sub

    Private Answering As Timer

    ''' <summary>Answers the next message box the code shows (Yes / No / OK) from a timer inside its modal loop.</summary>
    Private Sub Answer(result As DialogResult)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each fm As Form In Application.OpenForms
                                   If fm.Modal Then t.Stop() : fm.DialogResult = result : Exit Sub
                               Next
                           End Sub
        Answering = t
        t.Start()
    End Sub

    ''' <summary>Load shows the settings of the data file in use, and takes the unchanged baseline.</summary>
    <Fact>
    Public Sub 設定を表示する()
        Assert.Equal(DataFile, F.TextBox1.Text)
        Assert.Equal("Primary: " & DataFile, F.Label25.Text)
        Assert.Equal("各種設定　　CurrentPjFile : " & DataFile, F.Text)
        Assert.Equal(2D, F.NumericUpDown3.Value)
        Assert.Equal(5, F.DataGridView2.RowCount)
        Assert.Equal("当面の仕事表示", F.DataGridView2.Item(0, 3).Value)
        Assert.Equal({"社内", "顧客", "個人"}, Enumerable.Range(0, 3).Select(Function(i) CStr(F.DataGridView3.Item(0, i).Value)).ToArray())
        Assert.Equal("C:\Windows\System32\notepad.exe", F.ListBox1.Items(0))
        Assert.True(F.RadioButton9.Checked)
        Assert.True(F.RadioButton1.Checked)
        Assert.Equal(Color.Yellow, F.TextBox1.BackColor)
        ' nothing touched: OK would say 「設定の変更はありません!」
        Assert.Equal(初期環境設定データチェーン, Run("設定データチェーン"))
    End Sub

    ''' <summary>OK with changes puts them in force and records the paths in the registry.</summary>
    <Fact>
    Public Sub OKで設定を反映する()
        F.NumericUpDown1.Value = 3
        F.CheckBox8.Checked = True
        F.RadioButton10.Checked = True
        F.RadioButton18.Checked = True
        F.Button1.PerformClick()
        Assert.True(設定データ変更有り)
        Assert.Equal(3, Tomenmae)
        Assert.True(年間複数行表示)
        Assert.Equal("一覧", 表示形式)
        Assert.Equal("２週間表示", 一覧形式)
        Assert.Equal(Dir & "\planImage.dat", WP3ImageDataPF)
        Using k = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RegistryKeyName())
            Assert.Equal(DataFile, k.GetValue("WP3ProjectData"))
        End Using
        Assert.True(W.プロジェクト入力ToolStripMenuItem.Enabled)
    End Sub

    ''' <summary>Opening the dialog keeps the column auto-fit; OK keeps the grid colour shown on Button10.</summary>
    <Fact>
    Public Sub 開いても列幅自動調整と罫線の色は変わらない()
        ColWidthAutoAdjust = True : WorkCheckGridColor = Color.Red
        Using g As New WP3各種設定()
            g.Show()
            Assert.True(g.CheckBox11.Checked)
            Assert.True(ColWidthAutoAdjust)
            g.NumericUpDown2.Value = 4
            g.Button1.PerformClick()
        End Using
        Assert.Equal(Color.Red.ToArgb(), WorkCheckGridColor.ToArgb())
        Assert.Equal(4, Tomenato)
    End Sub

    ''' <summary>A project row's font changed alone keeps its colour, and its colour changed alone keeps its font, whatever the dialogs held before.</summary>
    <Fact>
    Public Sub PJ行の書体だけと色だけを変える()
        F.CheckBox3.Checked = True
        Dim colour As Color = F.DataGridView1(3, 0).Style.BackColor
        F.ColorDialog1.Color = Color.Lime : F.FontDialog1.Font = New Font("IPAゴシック", 20)
        F.DataGridView1.CurrentCell = F.DataGridView1(1, 0)
        Answer(DialogResult.OK)
        Run("DataGridView1_CellMouseDoubleClick", F.DataGridView1, New DataGridViewCellMouseEventArgs(1, 0, 5, 5, New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)))
        Assert.Equal(colour.ToArgb(), F.DataGridView1(3, 0).Style.BackColor.ToArgb())
        F.FontDialog1.Font = New Font("IPAゴシック", 20)
        F.DataGridView1.CurrentCell = F.DataGridView1(3, 0)
        Answer(DialogResult.OK)
        Run("DataGridView1_CellMouseDoubleClick", F.DataGridView1, New DataGridViewCellMouseEventArgs(3, 0, 5, 5, New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)))
        Assert.Equal(CSng(PJFontArry2(1)), F.DataGridView1(0, 0).Style.Font.Size)
    End Sub

    ''' <summary>A favourite application added to the list alone is a change, and OK takes it.</summary>
    <Fact>
    Public Sub よく使うアプリを追加する()
        F.ListBox1.Items.Add("C:\Tools\calc.exe")
        Answer(DialogResult.OK) ' would close 「設定の変更はありません!」
        F.Button1.PerformClick()
        Assert.True(設定データ変更有り)
        Assert.Equal("C:\Windows\System32\notepad.exe,C:\Tools\calc.exe", UseAppPathandExeFileName)
        Assert.EndsWith(",calc.exe", UseAppName)
    End Sub

    ''' <summary>Enter on another existing data file reads it at once; OK keeps it.</summary>
    <Fact>
    Public Sub 別のデータファイルに切り替える()
        Dim other As String = Path.Combine(Dir, "other.wp3p")
        File.Copy(DataFile, other)
        zenwpdatasu = 0
        F.TextBox1.Text = other
        Key("TextBox1_KeyDown", Keys.Enter)
        Assert.Equal(other, WP3DataPF)
        Assert.True(WP3DFChanged)
        Assert.False(NewWP3DataPF)
        Assert.Equal(11, zenwpdatasu)
        Assert.Equal("各種設定　　CurrentPjFile : " & other, F.Text)
        F.Button1.PerformClick()
        Assert.Equal(other, WP3DataPF)
        Assert.True(File.Exists(other))
    End Sub

    ''' <summary>A new name (the extension is added) is made empty after Yes; Cancel deletes it and reads the previous file back.</summary>
    <Fact>
    Public Sub 新しいデータファイルを作りキャンセルする()
        Dim newfile As String = Path.Combine(Dir, "new")
        F.TextBox1.Text = newfile
        Answer(DialogResult.Yes)
        Key("TextBox1_KeyDown", Keys.Enter)
        Assert.True(File.Exists(newfile & ".wp3p"))
        Assert.Equal(newfile & ".wp3p", WP3DataPF)
        Assert.True(NewWP3DataPF)
        Assert.Equal(0, zenwpdatasu)
        F.Button2.PerformClick()
        Assert.False(File.Exists(newfile & ".wp3p"))
        Assert.Equal(DataFile, WP3DataPF)
        Assert.Equal(11, zenwpdatasu)
        Assert.False(NewWP3DataPF)
        Assert.False(WP3DFChanged)
    End Sub

    ''' <summary>On a first start (no primary file): Cancel after creating deletes it and reads nothing back.</summary>
    <Fact>
    Public Sub 初回起動で作ってキャンセルする()
        PrimaryWp3dataPF = Nothing
        F.TextBox1.Text = Path.Combine(Dir, "first.wp3p")
        Answer(DialogResult.Yes)
        Key("TextBox1_KeyDown", Keys.Enter)
        Assert.True(File.Exists(Path.Combine(Dir, "first.wp3p")))
        F.Button2.PerformClick()
        Assert.False(File.Exists(Path.Combine(Dir, "first.wp3p")))
        Assert.Null(WP3DataPF)
    End Sub

    ''' <summary>No leaves the name typed and nothing made; Esc and Primaryに戻す put the primary paths back.</summary>
    <Fact>
    Public Sub 作らない_Primaryに戻す()
        F.TextBox1.Text = Path.Combine(Dir, "none.wp3p")
        Answer(DialogResult.No)
        Key("TextBox1_KeyDown", Keys.Enter)
        Assert.False(File.Exists(Path.Combine(Dir, "none.wp3p")))
        Assert.Equal(DataFile, WP3DataPF)
        Key("TextBox1_KeyDown", Keys.Escape)
        Assert.Equal(DataFile, F.TextBox1.Text)
        F.TextBox2.Text = "x" : F.TextBox4.Text = "y"
        File.Copy(DataFile, Path.Combine(Dir, "b.wp3p"))
        F.TextBox1.Text = Path.Combine(Dir, "b.wp3p")
        Key("TextBox1_KeyDown", Keys.Enter)
        F.Button12.PerformClick()
        Assert.Equal({DataFile, Path.Combine(Dir, "memo.wp3m"), Dir}, {F.TextBox1.Text, F.TextBox2.Text, F.TextBox4.Text})
        Assert.Equal(DataFile, WP3DataPF)
        Assert.False(WP3DFChanged)
    End Sub

    ''' <summary>A memo file and a backup folder that are not there are made after Yes.</summary>
    <Fact>
    Public Sub メモファイルとバックアップフォルダを作る()
        Dim memo As String = Path.Combine(Dir, "m2.wp3m")
        F.TextBox2.Text = memo
        Answer(DialogResult.Yes)
        Key("TextBox2_KeyDown", Keys.Enter)
        Assert.True(File.Exists(memo))
        Assert.True(NewWP3MemoDataFile)
        Assert.Equal(Color.Yellow, F.TextBox2.BackColor)
        Key("TextBox2_KeyDown", Keys.Escape)
        Assert.Equal(Path.Combine(Dir, "memo.wp3m"), F.TextBox2.Text)
        Dim bk As String = Path.Combine(Dir, "bk")
        F.TextBox4.Text = bk
        Answer(DialogResult.Yes)
        Key("TextBox4_KeyDown", Keys.Enter)
        Assert.True(Directory.Exists(bk))
        Assert.True(NewWP3dataBackUpFolder)
        Assert.False(F.ListView1.Enabled)
    End Sub

    ''' <summary>The box of the checked radio button is yellow; a click on a box checks its button; the tree hint.</summary>
    <Fact>
    Public Sub 対象の欄とヒント()
        F.RadioButton4.Checked = True
        Assert.Equal({Color.White, Color.Yellow}, {F.TextBox1.BackColor, F.TextBox4.BackColor})
        Assert.False(F.ListView1.Enabled)
        Run("TextBox2_Click", F.TextBox2, EventArgs.Empty)
        Assert.True(F.RadioButton2.Checked)
        Assert.Equal({Color.White, Color.Yellow}, {F.TextBox4.BackColor, F.TextBox2.BackColor})
        Assert.True(F.ListView1.Enabled)
        Run("TextBox1_Click", F.TextBox1, EventArgs.Empty)
        Assert.True(F.RadioButton1.Checked)
        Run("TextBox4_Click", F.TextBox4, EventArgs.Empty)
        Assert.True(F.RadioButton4.Checked)
        Run("TreeView1_MouseEnter", F.TreeView1, EventArgs.Empty)
        Assert.Contains("ダブルクリック", F.Label7.Text)
        Run("TreeView1_MouseLeave", F.TreeView1, EventArgs.Empty)
        Assert.Equal("", F.Label7.Text)
    End Sub

End Class

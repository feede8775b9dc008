Imports System.IO
Imports System.Reflection
Imports Xunit
Imports WorkPlan3
Imports WorkPlan3.WP3bas

''' <summary>Answers the program's message boxes in turn (Mono shows each as a form) and keeps their texts.</summary>
Friend Class MsgBoxes
    Implements IDisposable
    Public ReadOnly Texts As New List(Of String)
    Private ReadOnly Answers As Queue(Of String)
    Private WithEvents T As New Timer With {.Interval = 50, .Enabled = True}

    ''' <summary>answers: button captions ("Yes", "No", "Cancel", "OK"); when they run out, OK or the last button.</summary>
    Public Sub New(ParamArray answers() As String)
        Me.Answers = New Queue(Of String)(answers)
    End Sub

    Private Sub T_Tick(sender As Object, e As EventArgs) Handles T.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name <> "MessageBoxForm" OrElse Not f.Visible Then Continue For
            Texts.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
            Dim a As String = If(Answers.Count > 0, Answers.Dequeue(), "OK")
            Dim bs = f.Controls.OfType(Of Button)().ToList()
            Dim b = If(bs.FirstOrDefault(Function(x) x.Text = a), bs.Last())
            b.PerformClick()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        T.Dispose()
    End Sub
End Class

''' <summary>The main window, the forms' own handlers and fields reached by name, and the first-start state, for every test class.</summary>
Friend Module FormsUnderTest
    ''' <summary>The main window, My.Forms' WorkCheck.</summary>
    Friend ReadOnly Property W As WorkCheck
        Get
            Return Global.WorkPlan3.My.MyProject.Forms.WorkCheck
        End Get
    End Property

    ''' <summary>Calls a handler or routine of a form (or another object) by name.</summary>
    Friend Function RunOn(target As Object, name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, args)
    End Function

    ''' <summary>As before a first start: no settings key, no data file, nothing changed, display mode 1.</summary>
    Friend Sub FirstStartState()
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(RegistryKeyName(), False)
        WP3DataPF = Nothing : WP3MemoDataFile = Nothing : WP3dataBackUpFolder = Nothing : WP3DFChanged = False
        wp3datachange = False : 設定データ変更有り = False : GroupSetteiChange = False : Hyozimode = 1
    End Sub

    ''' <summary>A copy of the sample in dir, read as the calendars find it after a start: its projects and the years shown.</summary>
    Friend Sub SampleCopyForCalendars(dir As String)
        WP3DataPF = Path.Combine(dir, "plan.wp3p")
        File.Copy(Application.StartupPath & "\SampleWP3Data.wp3p", WP3DataPF)
        WP3MemoDataFile = Path.Combine(dir, "memo.wp3m")
        W.各種設定とデータの読み込み()
        W.プロジェクト種類()
        BeforeNowYear = Math.Max(BeforeNowYear, Today.Year - 2025)   ' keeps the 2026-27 sample in view in later years
        W.表示対象年データ抽出()
        wp3datachange = False
    End Sub

    ''' <summary>A field of a form (or another object) by name.</summary>
    Friend Function Fld(target As Object, name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(target)
    End Function
End Module

''' <summary>WorkCheck (main window): start, viewing, saving and leaving, through its own handlers on the shipped sample.</summary>
<Collection("WorkCheck")>
Public Class WorkCheckTests
    Implements IDisposable

    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "wp3check" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Global.WorkPlan3.My.MyProject.Forms.WorkCheck = Nothing
        Directory.Delete(Dir, True)
    End Sub

    ''' <summary>Calls a handler or routine of WorkCheck by name.</summary>
    Private Shared Function Run(name As String, ParamArray args() As Object) As Object
        Return RunOn(W, name, args)
    End Function

    Private Shared Sub Click(name As String)
        Run(name, Nothing, EventArgs.Empty)
    End Sub

    Private Shared Sub Key(name As String, k As Keys)
        Run(name, Nothing, New KeyEventArgs(k))
    End Sub

    Private Shared Function Rows() As Integer
        Return W.DataGridView1.Rows.Count
    End Function

    ''' <summary>A first start: no settings key, the first-run question answered (WorkCheck's own Load, then shown).</summary>
    Private Shared Function Start(answer As String) As MsgBoxes
        FirstStartState()
        Dim m As New MsgBoxes(answer)
        W.Show()
        Application.DoEvents()
        Run("WorkCheck_Activated", W, EventArgs.Empty) ' as a desktop's window manager activates it
        Return m
    End Function

    ''' <summary>Starts on the sample, then works on a copy of it in the test folder.</summary>
    Private Function StartOnCopy() As String
        Start("Yes").Dispose()
        WP3DataPF = Path.Combine(Dir, "plan.wp3p")
        File.Copy(Application.StartupPath & "\SampleWP3Data.wp3p", WP3DataPF)
        Return WP3DataPF
    End Function

    ''' <summary>The sample that WorkCheck Load offers on the first start, read by WorkCheck's own reader.</summary>
    <Fact>
    Public Sub 同梱サンプルを読み込む()
        WP3DataPF = Application.StartupPath & "\SampleWP3Data.wp3p"
        WP3MemoDataFile = Application.StartupPath & "\SampleMemo.wp3m"
        W.各種設定とデータの読み込み()
        Assert.False(FileBroken)
        Assert.Equal(11, zenwpdatasu)
        Assert.Equal(3, Groupsu)
        Assert.Equal({"社内", "顧客", "個人"}, {groupSyurui(1), groupSyurui(2), groupSyurui(3)})
        Assert.Equal({"All Group", "社内", "顧客", "個人"}, W.GroupSelectList.Items.Cast(Of String)().ToArray())
        ' a deleted-but-kept task, a done task, a marked task, remarks and links
        Assert.Equal("Del", WP3DelKill(1))
        Assert.Equal("2026/12/11済", wp3Syoribi(2))
        Assert.True(wp3MarkOnOff(3))
        Assert.Equal("A社ホームページ改修", wp3Project(5))
        Assert.Equal("2027/01/31", wp3Zissibi(5))
        Assert.Equal("要件ヒアリング", wp3Sagyo(5))
        Assert.Equal("担当：佐藤　連絡先 03-0000-0000", wp3Bikoran(5))
        Assert.Equal("C:\Work\A社\要件メモ.txt,https://www.example.com/", wp3FileData(5))
        Assert.Equal("2027/04/01", wp3Sagyoyoteibi(11))
        Assert.Equal(2, BeforeNowYear)
        Assert.Equal(2, Tukigotomemolabelsu)
    End Sub

    ''' <summary>The first start asks, and Yes opens the shipped sample in display mode 1.</summary>
    <Fact>
    Public Sub 初回起動でサンプルを開く()
        Using m = Start("Yes")
            Assert.Equal("初めての起動なので，サンプルデータを読み込んでよろしいですか ？", m.Texts.Single())
        End Using
        Assert.Equal(Application.StartupPath & "\SampleWP3Data.wp3p", WP3DataPF)
        Assert.Equal(Application.StartupPath & "\SampleMemo.wp3m", WP3MemoDataFile)
        Assert.Equal(10, Rows())
        Assert.Equal({"Projects= 4", "Total= 10", "Marks= 1"}, {W.Label2.Text, W.Label4.Text, W.Label5.Text})
    End Sub


    ''' <summary>The splash shows the trial notice; F3 makes it sizable, Enter goes on to the main window.</summary>
    <Fact>
    Public Sub スプラッシュからメイン画面へ()
        RecognizedUser = True
        W.Enabled = False
        Dim s As New StartSplash
        s.Show()
        Assert.False(RecognizedUser)
        Dim keyDown = GetType(StartSplash).GetMethod("PictureBox1_KeyDown", BindingFlags.NonPublic Or BindingFlags.Instance)
        keyDown.Invoke(s, {Nothing, New KeyEventArgs(Keys.F3)})
        Assert.Equal(FormBorderStyle.Sizable, s.FormBorderStyle)
        keyDown.Invoke(s, {Nothing, New KeyEventArgs(Keys.Return)})
        Assert.True(s.IsDisposed)
        Assert.True(W.Enabled)
    End Sub

    ''' <summary>設定を初期値に戻す drops the settings key and puts the defaults back.</summary>
    <Fact>
    Public Sub 設定を初期値に戻す()
        Start("Yes").Dispose()
        Run("RegistrySet")
        BeforeNowYear = 5 : Tomenmae = 1
        Click("設定を初期値に戻すToolStripMenuItem_Click")
        Assert.Null(Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RegistryKeyName()))
        Assert.Equal({2, 10, 7}, {BeforeNowYear, Tomenmae, Tomenato})
        Assert.True(wp3datachange)
        Assert.True(設定データ変更有り)
    End Sub

    ''' <summary>The five display modes, their colours, and the empty case.</summary>
    <Fact>
    Public Sub 表示モードを切り替える()
        Start("Yes").Dispose()
        Click("Button5_Click")
        Assert.Equal(1, Rows())
        Assert.Equal("旧在庫データ削除", W.DataGridView1(3, 0).Value)
        Assert.Equal("Data復活", W.Button11.Text)
        Click("Button3_Click")
        Assert.Equal(10, Rows())
        Assert.Equal(Color.LavenderBlush, W.DataGridView1.DefaultCellStyle.BackColor)
        Assert.Equal("", W.DataGridView1(4, 0).Value)
        Assert.EndsWith("済", W.DataGridView1(4, 9).Value)
        Click("Button2_Click")
        Assert.Equal({"2026/12/10", "2027/04/01"}, {W.DataGridView1(0, 0).Value, W.DataGridView1(0, 9).Value})
        Tomenmae = -3650
        Click("Button4_Click")
        Assert.Equal("該当する表示データがありません!", W.DataGridView1(3, 0).Value)
        Assert.Equal("Total= 0", W.Label4.Text)
        Click("Button1_Click")
        Assert.Equal(10, Rows())
        Assert.Equal(Color.GreenYellow, W.Button1.BackColor)
    End Sub

    ''' <summary>Label11 opens the years box; Button16 applies the new count.</summary>
    <Fact>
    Public Sub 表示年数を変える()
        Start("Yes").Dispose()
        Click("Label11_Click")
        Assert.True(W.GroupBox3.Visible)
        Assert.Equal(2D, W.NumericUpDown1.Minimum)
        W.NumericUpDown1.Value = 3
        Click("Button16_Click")
        Assert.Equal(3, BeforeNowYear)
        Assert.Equal("実施日 3 年前データから表示", W.Label11.Text)
        Assert.False(W.GroupBox3.Visible)
        Assert.Equal(10, Rows())
    End Sub

    ''' <summary>Choosing one group in Panel2 and applying it with Button25.</summary>
    <Fact>
    Public Sub グループで絞り込む()
        Start("Yes").Dispose()
        Click("表示グループの指定ToolStripMenuItem_Click")
        Assert.True(W.Panel2.Visible)
        Dim h = W.GroupSelectList.GetItemHeight(0)
        Run("GroupSelectList_MouseClick", Nothing, New MouseEventArgs(MouseButtons.Left, 1, 5, h + 2, 0))
        Click("Button25_Click")
        Assert.Equal(5, Rows())
        Assert.Equal("社内", W.Label18.Text)
        Assert.False(W.Panel2.Visible)
    End Sub

    ''' <summary>Shift+Down moves a group in ListBox5, Enter takes the new order.</summary>
    <Fact>
    Public Sub グループの順を変える()
        Start("Yes").Dispose()
        Click("グループ名表示順編集ToolStripMenuItem_Click")
        Assert.Equal(3, W.ListBox5.Items.Count)
        W.ListBox5.SelectedIndex = 0
        Key("ListBox5_KeyDown", Keys.Down Or Keys.Shift)
        Key("ListBox5_KeyDown", Keys.Return)
        Assert.Equal({"顧客", "社内", "個人"}, {groupSyurui(1), groupSyurui(2), groupSyurui(3)})
        Assert.Equal({"All Group", "顧客", "社内", "個人"}, W.GroupSelectList.Items.Cast(Of String)().ToArray())
        Assert.True(wp3datachange)
    End Sub

    ''' <summary>End, Tab (wraps to the top), Space (next mark), Home and NearToday.</summary>
    <Fact>
    Public Sub 表の中を移動する()
        Start("Yes").Dispose()
        Key("DataGridView1_KeyDown", Keys.End)
        Assert.Equal(9, W.DataGridView1.CurrentRow.Index)
        Key("DataGridView1_KeyDown", Keys.Tab)
        Assert.Equal(0, W.DataGridView1.CurrentRow.Index)
        Key("DataGridView1_KeyDown", Keys.Tab)
        Assert.Equal(3, W.DataGridView1.CurrentRow.Index)
        Key("DataGridView1_KeyDown", Keys.Space)
        Assert.Equal(1, W.DataGridView1.CurrentRow.Index)
        Key("DataGridView1_KeyDown", Keys.Home)
        Assert.Equal(0, W.DataGridView1.CurrentRow.Index)
        Click("Button11_Click")
        Dim nearest = {"2026/12/28", "2027/01/31", "2027/03/20", "2027/04/01"}.OrderBy(Function(d) Math.Abs((CDate(d) - Today).TotalDays)).First()
        Assert.Equal(nearest, W.DataGridView1(0, W.DataGridView1.CurrentRow.Index).Value)
    End Sub

    ''' <summary>The project list, a search that finds, and one that does not.</summary>
    <Fact>
    Public Sub プロジェクトを探す()
        Start("Yes").Dispose()
        Click("プロジェクト一覧ToolStripMenuItem_Click")
        Assert.True(W.GroupBox2.Visible)
        Assert.Equal(4, W.ListBox3.Items.Count)
        W.TextBox5.Text = "ホームページ"
        Click("Button15_Click")
        Assert.Contains("A社ホームページ改修", CStr(W.ListBox3.SelectedItem))
        ' a hit on the last project, then another search starts from the top again
        W.TextBox5.Text = "新人研修"
        Click("Button15_Click")
        Assert.Equal(3, W.ListBox3.SelectedIndex)
        W.TextBox5.Text = "ホームページ"
        Click("Button15_Click")
        Assert.Contains("A社ホームページ改修", CStr(W.ListBox3.SelectedItem))
        W.TextBox5.Text = "存在しない"
        Using m As New MsgBoxes("OK")
            Click("Button15_Click")
            Assert.Equal("存在しないが含まれたプロジェクトは，ありません！", m.Texts.Single())
        End Using
    End Sub

    ''' <summary>Shift+M marks the row; マーク行を上に表示 pins the marked rows on top.</summary>
    <Fact>
    Public Sub マークを付ける()
        Start("Yes").Dispose()
        Key("DataGridView1_KeyDown", Keys.Home)
        Key("DataGridView1_KeyDown", Keys.M Or Keys.Shift)
        Assert.True(wp3MarkOnOff(2))
        Assert.Equal("Marks= 2", W.Label5.Text)
        Assert.Equal(Color.Yellow, W.DataGridView1.Rows(0).DefaultCellStyle.BackColor)
        Click("マーク行を上に表示ToolStripMenuItem_Click")
        Assert.Equal({"在庫リスト作成", "棚卸し担当の割当", "棚卸し実施"}, {W.DataGridView1(3, 0).Value, W.DataGridView1(3, 1).Value, W.DataGridView1(3, 2).Value})
        Assert.Equal("マーク行を元に戻す", W.マーク行を上に表示ToolStripMenuItem.Text)
    End Sub

    ''' <summary>Label17 switches the automatic column widths on and off.</summary>
    <Fact>
    Public Sub 列幅自動調整()
        Start("Yes").Dispose()
        ColWidthAutoAdjust = False
        Click("Label17_Click")
        Assert.True(ColWidthAutoAdjust)
        Assert.Equal("列幅自動調整ON", W.Label17.Text)
        Click("Label17_Click")
        Assert.Equal("列幅自動調整OFF", W.Label17.Text)
    End Sub

    ''' <summary>The menu save writes the .wp3p, and every record comes back by the reader, Japanese text included.</summary>
    <Fact>
    Public Sub 保存して読み直す()
        StartOnCopy()
        wp3Bikoran(4) = "本番前に確認" : wp3Syoribi(4) = "2026/12/28済" : wp3datachange = True
        Dim before = Records()
        Using m As New MsgBoxes("OK")
            Click("データファイル上書保存ToolStripMenuItem_Click")
            Assert.Equal("データファイルの上書保存が終了しました。", m.Texts.Last())
        End Using
        W.各種設定とデータの読み込み()
        Assert.Equal(before, Records())
        Assert.Equal(3, Groupsu)
        Assert.Equal(2, Tukigotomemolabelsu)
    End Sub

    ''' <summary>With no group at all, what the writer puts down the reader reads back.</summary>
    <Fact>
    Public Sub グループなしで保存して読み直す()
        StartOnCopy()
        For i = 1 To zenwpdatasu : wp3group(i) = "" : Next
        W.GroupSelectList.Items.Clear() : W.GroupSelectList.Items.Add("All Group")
        Groupsu = 0 : ReDim GListIndexSelected(1) : GListIndexSelected(0) = True : wp3datachange = True
        Dim before = Records()
        W.各種設定及びＰＪデータ記録()
        W.各種設定とデータの読み込み()
        Assert.Equal(0, Groupsu)
        Assert.Equal(before, Records())
        Assert.Equal(2, Tukigotomemolabelsu)
        Assert.Equal("Calendar", 表示形式)
    End Sub

    ''' <summary>An unregistered user with more than 40 records gets the trial message and nothing is written.</summary>
    <Fact>
    Public Sub 試用中は40件を超えると保存しない()
        Dim f = StartOnCopy()
        Dim bytes = File.ReadAllBytes(f)
        For Each a In {"wp3group", "wp3Zissibi", "wp3Project", "wp3Sagyo", "wp3Sagyoyoteibi", "wp3Bikoran", "WP3DelKill", "WP3TmpDataSelialNumber", "wp3FileData", "wp3Syoribi", "wp3MarkOnOff"}
            Dim fi = GetType(WP3bas).GetField(a)
            Dim old = CType(fi.GetValue(Nothing), Array)
            Dim arr = Array.CreateInstance(old.GetType().GetElementType(), 42)
            Array.Copy(old, arr, old.Length)
            fi.SetValue(Nothing, arr)
        Next
        zenwpdatasu = 41 : RecognizedUser = False : wp3datachange = True
        Using m As New MsgBoxes("OK")
            W.各種設定及びＰＪデータ記録()
            Assert.StartsWith("試用中の登録データ制限が４０を超えました。", m.Texts.Single())
        End Using
        Assert.Equal(bytes, File.ReadAllBytes(f))
    End Sub

    ''' <summary>Backup now, without a backup folder and with one.</summary>
    <Fact>
    Public Sub 今すぐバックアップ()
        StartOnCopy()
        WP3dataBackUpFolder = ""
        Using m As New MsgBoxes("OK")
            Click("カレントデータファイルのバックアップToolStripMenuItem_Click")
            Assert.Equal("バックアップフォルダが指定されていません", m.Texts.Single())
        End Using
        WP3dataBackUpFolder = Path.Combine(Dir, "bak")
        Using m As New MsgBoxes("OK")
            Click("カレントデータファイルのバックアップToolStripMenuItem_Click")
            Assert.StartsWith("カレントデータファイルのバックアップが", m.Texts.Single())
        End Using
        Assert.Equal(File.ReadAllBytes(WP3DataPF), File.ReadAllBytes(Path.Combine(Dir, "bak", "plan.wp3p.bak")))
    End Sub

    ''' <summary>Leaving with changes asks; Cancel stays, Yes saves, then the automatic backup runs.</summary>
    <Fact>
    Public Sub 終了時に保存とバックアップ()
        Dim f = StartOnCopy()
        WP3dataBackUpFolder = Path.Combine(Dir, "bak") : Directory.CreateDirectory(WP3dataBackUpFolder)
        定期自動バックアップ = True : バックアップ頻度 = 3
        wp3Sagyo(4) = "棚卸し本番" : wp3datachange = True
        Dim closing As New FormClosingEventArgs(CloseReason.UserClosing, False)
        Using m As New MsgBoxes("Cancel")
            Run("WorkCheck_FormClosing", W, closing)
            Assert.StartsWith("お疲れ様でした  v(^.^;)v", m.Texts.Single())
        End Using
        Assert.True(closing.Cancel)
        closing = New FormClosingEventArgs(CloseReason.UserClosing, False)
        Using m As New MsgBoxes("Yes", "OK")
            Run("WorkCheck_FormClosing", W, closing)
            Assert.Contains("See You Again !", m.Texts.Last())
        End Using
        Assert.False(closing.Cancel)
        W.各種設定とデータの読み込み()
        Assert.Equal("棚卸し本番", wp3Sagyo(4))
        Assert.Equal(File.ReadAllBytes(f), File.ReadAllBytes(Path.Combine(WP3dataBackUpFolder, "plan.wp3p.bak")))
    End Sub

    ''' <summary>Every field of every record, for the round trips.</summary>
    Private Shared Function Records() As String()
        Return Enumerable.Range(1, zenwpdatasu).Select(Function(i) String.Join("|", wp3group(i), wp3Zissibi(i), wp3Project(i), wp3Sagyo(i), wp3Sagyoyoteibi(i),
            wp3Bikoran(i), WP3DelKill(i), wp3FileData(i), wp3Syoribi(i), wp3MarkOnOff(i))).ToArray()
    End Function


    ''' <summary>Selects grid rows first..last (row indexes) and makes the first one current.</summary>
    Private Shared Sub SelectRows(first As Integer, last As Integer)
        W.DataGridView1.CurrentCell = W.DataGridView1(0, first)
        W.DataGridView1.ClearSelection()
        For r = first To last : W.DataGridView1.Rows(r).Selected = True : Next
    End Sub

    ''' <summary>Saves through the menu and reads the file back, as at the next start.</summary>
    Private Shared Sub SaveAndReload()
        Using New MsgBoxes("OK")
            Click("データファイル上書保存ToolStripMenuItem_Click")
        End Using
        W.各種設定とデータの読み込み()
    End Sub

    ''' <summary>Button8 stamps today's date with 済 on the current task.</summary>
    <Fact>
    Public Sub 処理日を記録する()
        StartOnCopy()
        W.DataGridView1.CurrentCell = W.DataGridView1(4, 2)
        Click("Button8_Click")
        Dim stamp = Today.ToShortDateString() & "済"
        Assert.Equal(stamp, W.DataGridView1(4, 2).Value)
        SaveAndReload()
        Assert.Equal(stamp, wp3Syoribi(4))
    End Sub

    ''' <summary>Remarks typed in TextBox1 are kept on Enter.</summary>
    <Fact>
    Public Sub 備考を書く()
        StartOnCopy()
        W.DataGridView1.CurrentCell = W.DataGridView1(0, 2)
        W.TextBox1.Text = "会議室を予約"
        Key("TextBox1_KeyDown", Keys.Enter)
        SaveAndReload()
        Assert.Equal("会議室を予約", wp3Bikoran(4))
    End Sub

    ''' <summary>A path typed in TextBox2 joins the task's links; Ctrl+Up reorders; a missing file is reported.</summary>
    <Fact>
    Public Sub 関連ファイルを登録する()
        StartOnCopy()
        W.DataGridView1.CurrentCell = W.DataGridView1(0, 3)
        Assert.Equal(2, W.ListBox1.Items.Count)
        W.TextBox2.Text = Application.StartupPath & "\SampleMemo.wp3m"
        Key("TextBox2_KeyDown", Keys.Enter)
        W.ListBox1.SelectedIndex = 2
        Key("ListBox1_KeyDown", Keys.Up Or Keys.Control)
        Assert.Equal("C:\Work\A社\要件メモ.txt," & Application.StartupPath & "\SampleMemo.wp3m,https://www.example.com/", wp3FileData(5))
        W.ListBox1.SelectedIndex = 0
        Using m As New MsgBoxes("OK", "No")
            Run("ListBox1_DoubleClick", Nothing, EventArgs.Empty)
            Assert.StartsWith("ファイルは移動or削除された等により指定場所にはありません！", m.Texts.First())
        End Using
        SaveAndReload()
        Assert.Equal(3, Split(wp3FileData(5), ",").Length)
    End Sub

    ''' <summary>Shift+Delete; Yes keeps the rows as Del (mode 5), No drops them (Kill, gone after a save).</summary>
    <Fact>
    Public Sub 行を削除する()
        StartOnCopy()
        SelectRows(8, 9)
        Using m As New MsgBoxes("OK", "Yes")
            Key("DataGridView1_KeyDown", Keys.Delete Or Keys.Shift)
            Assert.Equal(2, m.Texts.Count)
        End Using
        Assert.Equal(8, Rows())
        Assert.Equal({"Del", "Del"}, {WP3DelKill(10), WP3DelKill(11)})
        SelectRows(6, 7)
        Using New MsgBoxes("OK", "No")
            Key("DataGridView1_KeyDown", Keys.Delete Or Keys.Shift)
        End Using
        Assert.Equal(6, Rows())
        ' rows picked apart with Ctrl+click: the row between them stays
        Dim between As Integer = W.DataGridView1("dataserialnumber", 1).Value
        SelectRows(0, 0) : W.DataGridView1.Rows(2).Selected = True
        Using New MsgBoxes("OK", "Yes")
            Key("DataGridView1_KeyDown", Keys.Delete Or Keys.Shift)
        End Using
        Assert.Equal(4, Rows())
        Assert.True(WP3DelKill(between) = "")
        SaveAndReload()
        Assert.Equal(9, zenwpdatasu)
        Assert.DoesNotContain("引越し準備", wp3Project)
        Assert.Equal(5, WP3DelKill.Count(Function(d) d = "Del"))
    End Sub

    ''' <summary>In mode 5, Button11 (Data復活) brings the kept row back; with none left it says so and returns to mode 1.</summary>
    <Fact>
    Public Sub 削除データを復活する()
        StartOnCopy()
        WP3DelKill(2) = "Del" : WP3DelKill(3) = "Del"
        Click("Button5_Click")
        ' rows picked apart with Ctrl+click: the row between them stays deleted
        Dim between As Integer = W.DataGridView1("dataserialnumber", 1).Value
        SelectRows(0, 0) : W.DataGridView1.Rows(2).Selected = True
        Using New MsgBoxes("Yes")
            Click("Button11_Click")
        End Using
        Assert.Equal("Del", WP3DelKill(between))
        Assert.Equal(1, Rows())
        SelectRows(0, 0)
        Using m As New MsgBoxes("Yes", "OK")
            Click("Button11_Click")
            Assert.Equal("削除時保存データがありません", m.Texts.Last())
        End Using
        Assert.Equal(1, Hyozimode)
        Assert.Equal(11, Rows())
        SaveAndReload()
        Assert.True(WP3DelKill(1) = "")
    End Sub

    ''' <summary>This year's projects are copied to next year, dates shifted, done dates cleared.</summary>
    <Fact>
    Public Sub 本年データを次年度にコピーする()
        StartOnCopy()
        Dim thisYear = Enumerable.Range(0, Rows()).Select(Function(r) CInt(W.DataGridView1("dataserialnumber", r).Value)).Where(Function(i) CDate(wp3Zissibi(i)).Year = Today.Year).ToList()
        Dim first = String.Join("|", wp3Project(thisYear(0)), wp3Sagyo(thisYear(0)), Today.Year + 1 & Mid(wp3Sagyoyoteibi(thisYear(0)), 5), wp3Bikoran(thisYear(0)))
        Dim day = Today.Year + 1 & Mid(wp3Zissibi(thisYear(0)), 5), n = zenwpdatasu
        Click("本年データを丸ごとコピーして次年度に追加_Click")
        Assert.Equal(n + thisYear.Count, zenwpdatasu)
        SaveAndReload()
        Dim copies = Enumerable.Range(1, zenwpdatasu).Where(Function(i) wp3Zissibi(i) = day).ToList()
        Assert.Contains(first, copies.Select(Function(i) String.Join("|", wp3Project(i), wp3Sagyo(i), wp3Sagyoyoteibi(i), wp3Bikoran(i))))
        Assert.All(copies, Sub(i) Assert.True(wp3Syoribi(i) = ""))
    End Sub

    ''' <summary>A task entered twice in one project is removed once.</summary>
    <Fact>
    Public Sub 重複データを削除する()
        StartOnCopy()
        wp3Sagyoyoteibi(10) = wp3Sagyoyoteibi(11) : wp3Sagyo(10) = wp3Sagyo(11)
        W.プロジェクト種類()
        Using m As New MsgBoxes("OK")
            Click("重複データの削除ToolStripMenuItem_Click")
            Assert.Equal("  作業終了  削除数：1", m.Texts.Single())
        End Using
        SaveAndReload()
        Assert.Equal(10, zenwpdatasu)
        Assert.Equal(1, wp3Sagyo.Count(Function(s) s = "研修実施"))
    End Sub


    Private Shared Function Form(Of T As Form)(name As String) As T
        Return CType(GetType(Global.WorkPlan3.My.MyProject.MyForms).GetProperty(name).GetValue(Global.WorkPlan3.My.MyProject.Forms), T)
    End Function

    ''' <summary>WP3Input registers a task to the chosen project (date from the offset list); an empty field saves nothing; an unknown name is flagged;
    ''' Enter on the target day keeps the project, a new target day makes a new project of the same name.</summary>
    <Fact>
    Public Sub プロジェクト入力で作業を登録する()
        StartOnCopy()
        W.DataGridView1.CurrentCell = W.DataGridView1(0, 6)
        CurrentPJindex = W.DataGridView1("PJIndex", 6).Value
        Dim f = Form(Of WP3Input)("WP3Input")
        f.Show()
        Assert.Equal("引越し準備", f.TextBox1.Text)
        Assert.Equal("2027/03/20", f.TextBox4.Text)
        f.TextBox2.Text = "住所変更届"
        RunOn(f, "Button1_Click", Nothing, EventArgs.Empty)
        Assert.Equal(11, zenwpdatasu)
        f.ListBox2.SelectedIndex = 5 ' the offset list: 3 days before the target day
        Assert.Equal("2027/03/17", f.TextBox3.Text)
        Using m As New MsgBoxes("No")
            RunOn(f, "Button1_Click", Nothing, EventArgs.Empty)
            Assert.StartsWith("登録完了しました", m.Texts.Single())
        End Using
        Assert.True(f.IsDisposed)
        SaveAndReload()
        Assert.Equal(12, zenwpdatasu)
        Dim i = Array.IndexOf(wp3Sagyo, "住所変更届")
        Assert.Equal({"個人", "2027/03/20", "引越し準備", "2027/03/17"}, {wp3group(i), wp3Zissibi(i), wp3Project(i), wp3Sagyoyoteibi(i)})
        f = Form(Of WP3Input)("WP3Input")
        f.Show()
        f.TextBox1.Text = "存在しないプロジェクト"
        Using m As New MsgBoxes("Cancel")
            RunOn(f, "Textbox1_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
            Assert.Equal("未登録の新プロジェクトです", m.Texts.Single())
        End Using
        Assert.Equal("", f.TextBox1.Text)
        f.Close()
        f = Form(Of WP3Input)("WP3Input")
        f.Show()
        Dim name As String = f.TextBox1.Text, n As Integer = f.ListBox1.Items.Count
        RunOn(f, "TextBox4_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
        Assert.Equal(n, f.ListBox1.Items.Count)
        f.TextBox4.Text = "2027/05/01"
        RunOn(f, "TextBox4_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
        Assert.Equal(name, f.TextBox1.Text)
        Assert.Equal(name, f.ListBox1.Items(n))
        f.Close()
    End Sub

    ''' <summary>Quick input adds a task to an existing project.</summary>
    <Fact>
    Public Sub 簡易入力で作業を追加する()
        StartOnCopy()
        Dim current As Integer = W.DataGridView1("dataserialnumber", W.DataGridView1.CurrentRow.Index).Value
        Dim f = Form(Of Wp3QuickInput)("Wp3QuickInput")
        f.Text = "Quick Data Input"
        f.Show()
        ' a new project has no tasks to list
        f.ComboBox2.Text = "新規" : f.RadioButton2.Checked = True
        Assert.Empty(f.ListBox1.Items)
        ' a project confirmed with Enter, twice, lists its own tasks once; no other row is marked
        f.RadioButton1.Checked = True : f.ComboBox2.Text = "新人研修" : f.RadioButton2.Checked = True
        Dim tasks = f.ListBox1.Items.Cast(Of String).ToArray()
        RunOn(f, "ComboBox2_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
        RunOn(f, "ComboBox2_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
        Assert.Equal(tasks, f.ListBox1.Items.Cast(Of String).ToArray())
        f.TextBox1.Text = "2027/04/01"
        RunOn(f, "TextBox1_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
        Assert.NotEqual("Edited", WP3TmpDataSelialNumber(current))
        f.ComboBox1.Text = "社内" : f.ComboBox2.Text = "新人研修" : f.RadioButton1.Checked = True
        f.TextBox1.Text = "2027/04/01" : f.TextBox2.Text = "会場準備" : f.TextBox3.Text = "2027/03/25"
        RunOn(f, "Button1_Click", Nothing, EventArgs.Empty)
        Assert.Equal("Quick Data Input", QuickInpEdt)
        SaveAndReload()
        Assert.Equal(12, zenwpdatasu)
        Dim i = Array.IndexOf(wp3Sagyo, "会場準備")
        Assert.Equal({"社内", "2027/04/01", "新人研修", "2027/03/25"}, {wp3group(i), wp3Zissibi(i), wp3Project(i), wp3Sagyoyoteibi(i)})
        ' a second project named 年末棚卸し, listed once, comes before 新人研修: its own task is listed and edited
        wp3Project(Array.IndexOf(wp3Sagyo, "業者の見積もり")) = "年末棚卸し"
        W.プロジェクト種類()
        f = Form(Of Wp3QuickInput)("Wp3QuickInput")
        f.Text = "Quick Data Input"
        f.Show()
        f.ComboBox1.Text = "社内" : f.ComboBox2.Text = "新人研修" : f.RadioButton2.Checked = True
        Assert.Equal("2027/03/15 研修資料作成", f.ListBox1.Items(0))
        f.TextBox1.Text = "2027/04/01" : f.TextBox2.Text = "資料の印刷" : f.TextBox3.Text = "2027/03/15"
        RunOn(f, "Button1_Click", Nothing, EventArgs.Empty)
        Assert.Contains("業者の見積もり", wp3Sagyo)
        Assert.Equal("新人研修", wp3Project(Array.IndexOf(wp3Sagyo, "資料の印刷")))
        Assert.DoesNotContain("研修資料作成", wp3Sagyo)
    End Sub

    ''' <summary>Data 編集 changes the chosen row only, after its confirmation.</summary>
    <Fact>
    Public Sub 行データを編集する()
        StartOnCopy()
        CDSN = 9
        Dim f = Form(Of Wp3QuickInput)("Wp3QuickInput")
        f.Text = "Data 編集"
        f.Show()
        Assert.Equal({"引越し準備", "荷造り"}, {f.ComboBox2.Text, f.TextBox2.Text})
        ' Enter on an emptied 作業予定日 opens the calendar on the row's date
        Dim planned As String = f.TextBox3.Text
        f.TextBox3.Text = ""
        RunOn(f, "TextBox3_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
        Assert.True(f.DateTimePicker1.Visible)
        Assert.Equal(CDate(planned), f.DateTimePicker1.Value.Date)
        f.TextBox3.Text = planned
        f.TextBox2.Text = "荷造りと掃除"
        Using m As New MsgBoxes("OK")
            RunOn(f, "Button1_Click", Nothing, EventArgs.Empty)
            Assert.Equal("指定した行データだけを編修します。", m.Texts.Single())
        End Using
        SaveAndReload()
        Assert.Equal(11, zenwpdatasu)
        Assert.Contains("荷造りと掃除", wp3Sagyo)
        Assert.DoesNotContain("荷造り", wp3Sagyo)
    End Sub

    ''' <summary>Data 編集 in a data file without groups opens with an empty group.</summary>
    <Fact>
    Public Sub グループの無いデータで行データを編集する()
        StartOnCopy()
        Groupsu = 0 : CDSN = 9 : wp3group(9) = ""
        Dim f = Form(Of Wp3QuickInput)("Wp3QuickInput")
        f.Text = "Data 編集"
        Dim errors As New List(Of String)
        Dim record As Threading.ThreadExceptionEventHandler = Sub(s, e) errors.Add(e.Exception.Message)
        AddHandler Application.ThreadException, record
        f.Show()
        RemoveHandler Application.ThreadException, record
        Assert.Empty(errors)
        Assert.Equal({"", "引越し準備"}, {f.ComboBox1.Text, f.ComboBox2.Text})
        f.Close()
    End Sub

    ''' <summary>A copied row gets the new 実施日 and a * on its 作業予定日, and stays hidden until fixed.</summary>
    <Fact>
    Public Sub 行をコピーして追加する()
        StartOnCopy()
        CDSN = 10
        Dim f = Form(Of Wp3QuickInput)("Wp3QuickInput")
        f.Text = "RowDataをCopyして追加"
        f.Show()
        f.TextBox1.Text = "2027/10/01"
        Using m As New MsgBoxes("OK")
            RunOn(f, "Button1_Click", Nothing, EventArgs.Empty)
            Assert.Equal("指定した行データだけをコピーします。", m.Texts.Single())
        End Using
        SaveAndReload()
        Assert.Equal(12, zenwpdatasu)
        Dim i = Array.IndexOf(wp3Zissibi, "2027/10/01")
        Assert.Equal({"新人研修", "研修資料作成"}, {wp3Project(i), wp3Sagyo(i)})
        Assert.EndsWith("*", wp3Sagyoyoteibi(i))
        Click("Button1_Click")
        Assert.Equal(10, Rows())
    End Sub

    ''' <summary>セルデータ編集 edits a cell in place through TextBox4; the project name asks first.</summary>
    <Fact>
    Public Sub セルを直接編集する()
        StartOnCopy()
        Run("DataGridView1_CellMouseDown", Nothing, New DataGridViewCellMouseEventArgs(1, 2, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)))
        W.DataGridView1.CurrentCell = W.DataGridView1(3, 2)
        Click("セルデータ編集ToolStripMenuItem_Click")
        Assert.Equal("棚卸し実施", W.TextBox4.Text)
        W.TextBox4.Text = "棚卸し本番"
        Key("TextBox4_KeyDown", Keys.Enter)
        W.DataGridView1.CurrentCell = W.DataGridView1(1, 0)
        Using m As New MsgBoxes("Cancel")
            Click("セルデータ編集ToolStripMenuItem_Click")
            Assert.StartsWith("プロジェクトは，プロジェクト名と実施日によって識別されます。", m.Texts.Single())
        End Using
        SaveAndReload()
        Assert.Equal("棚卸し本番", wp3Sagyo(4))
        Assert.Equal("年末棚卸し", wp3Project(1))
    End Sub


    ''' <summary>A file dropped on TextBox2 is linked to the task; a dropped shortcut (.lnk) links its target.</summary>
    <Fact>
    Public Sub ファイルとショートカットをドロップする()
        StartOnCopy()
        W.DataGridView1.CurrentCell = W.DataGridView1(0, 2)
        Dim target = Path.Combine(Dir, "手順書.txt")
        File.WriteAllText(target, "x")
        ' a shell link with only LinkInfo: LocalBasePath (system code page) and an empty suffix
        Dim p = Text.Encoding.GetEncoding(932).GetBytes(target)
        Dim link(&H4C + &H1C + p.Length + 1) As Byte
        BitConverter.GetBytes(&H4C).CopyTo(link, 0) : BitConverter.GetBytes(2).CopyTo(link, &H14)
        BitConverter.GetBytes(&H1C + p.Length + 2).CopyTo(link, &H4C) : BitConverter.GetBytes(&H1C).CopyTo(link, &H4C + 4)
        BitConverter.GetBytes(1).CopyTo(link, &H4C + 8) : BitConverter.GetBytes(&H1C).CopyTo(link, &H4C + &H10)
        BitConverter.GetBytes(&H1C + p.Length).CopyTo(link, &H4C + &H18) : p.CopyTo(link, &H4C + &H1C)
        Dim lnk = Path.Combine(Dir, "手順書へのショートカット.lnk")
        File.WriteAllBytes(lnk, link)
        For Each f In {target, lnk}
            Run("TextBox2_DragDrop", Nothing, New DragEventArgs(New DataObject(DataFormats.FileDrop, {f}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
        Next
        Assert.Equal(target & "," & target, wp3FileData(4))
    End Sub


    ''' <summary>The menu's No opens GroupBox4 for the years; Button20 then asks, and Yes makes the done date the new planned date.</summary>
    <Fact>
    Public Sub 指定年を選んで次年度にコピーする()
        StartOnCopy()
        Using m As New MsgBoxes("No")
            Click("本年データを次年データにCopyして追加ToolStripMenuItem_Click")
            Assert.StartsWith("指定年を （ " & Today.Year & "年）", m.Texts.Single())
        End Using
        Assert.True(W.GroupBox4.Visible)
        W.NumericUpDown2.Value = 2026 : W.NumericUpDown3.Value = 2028
        Using New MsgBoxes("Yes")
            Click("Button20_Click")
        End Using
        SaveAndReload()
        Dim copies = Enumerable.Range(1, zenwpdatasu).Where(Function(i) wp3Zissibi(i) = "2028/12/28").ToList()
        Assert.Equal(3, copies.Count)
        Assert.Equal({"2028/12/11", "2028/12/20", "2028/12/28"}, copies.Select(Function(i) wp3Sagyoyoteibi(i)).OrderBy(Function(s) s).ToArray())
    End Sub

End Class

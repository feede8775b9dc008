Imports System.IO
Imports System.Reflection
Imports Xunit
Imports WorkPlan3
Imports WorkPlan3.WP3bas

''' <summary>
''' The rules the editing jobs rest on and the branches WorkCheckTests' one test per job
''' leaves out: WP3Input's new project, checks and date helpers, Wp3QuickInput's checks and
''' project-wide edit and copy, which rows each display mode shows after an edit, Del/Kill, and
''' the year shift of 「本年データを次年データにCopyして追加」. Each starts on a copy of the sample.
''' </summary>
<Collection("WorkCheck")>
Public Class EditingTests
    Implements IDisposable

    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "wp3edit" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Dir)
        FirstStartState()
        ' Shown as at a start (first-run question: Yes), so that the input forms' return to it
        ' (WorkCheck.Show) finds it loaded.
        Using New MsgBoxes("Yes")
            W.Show()
        End Using
        WP3DataPF = Path.Combine(Dir, "plan.wp3p")
        File.Copy(Application.StartupPath & "\SampleWP3Data.wp3p", WP3DataPF)
        Wp3ImgFolder = Dir & "\planImgFolder" : WP3ImageDataPF = Dir & "\planImage.dat"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        With Global.WorkPlan3.My.MyProject.Forms
            .WP3Input = Nothing : .Wp3QuickInput = Nothing : .WorkCheck = Nothing
        End With
        Directory.Delete(Dir, True)
    End Sub

    ''' <summary>Runs a (private) handler or routine of a form by name.</summary>
    Private Shared Function Run(name As String, ParamArray args() As Object) As Object
        Return RunOn(W, name, args)
    End Function

    Private Shared Sub Key(f As Form, name As String, k As Keys)
        RunOn(f, name, Nothing, New KeyEventArgs(k))
    End Sub

    Private Shared Sub Click(f As Form, name As String)
        RunOn(f, name, Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>WP3Input opened on project p (1-based), as from the menu.</summary>
    Private Shared Function OpenInput(p As Integer) As WP3Input
        CurrentPJindex = p
        Dim f = Global.WorkPlan3.My.MyProject.Forms.WP3Input
        f.Show()
        Return f
    End Function

    ''' <summary>Wp3QuickInput in one of its modes, on record CDSN.</summary>
    Private Shared Function OpenQuick(mode As String, Optional record As Integer = 0) As Wp3QuickInput
        CDSN = record
        Dim f = Global.WorkPlan3.My.MyProject.Forms.Wp3QuickInput
        f.Text = mode
        f.Show()
        Return f
    End Function

    ''' <summary>Picks a date as a user does: opens the picker's calendar, clicks the day, the calendar closes.</summary>
    Private Shared Sub Pick(p As DateTimePicker, d As Date)
        Dim t = GetType(DateTimePicker)
        Dim toggle = t.GetMethod("DropDownButtonClicked", BindingFlags.NonPublic Or BindingFlags.Instance)
        toggle.Invoke(p, Nothing)
        CType(t.GetField("month_calendar", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(p), MonthCalendar).SetDate(d)
        toggle.Invoke(p, Nothing)
        Application.DoEvents() ' CloseUp is posted until the calendar has closed
    End Sub

    ''' <summary>Saves the data file as the save menu does (the image list aside) and reads it back, as at the next start.</summary>
    Private Shared Sub SaveAndReload()
        W.各種設定及びＰＪデータ記録()
        W.各種設定とデータの読み込み()
    End Sub

    ''' <summary>The record numbers the grid shows now, in order.</summary>
    Private Shared Function Shown() As List(Of Integer)
        Return Enumerable.Range(0, W.DataGridView1.Rows.Count).Select(Function(r) CInt(W.DataGridView1("dataserialnumber", r).Value)).ToList()
    End Function

    Private Shared Function Find(task As String) As Integer
        Return Array.IndexOf(wp3Sagyo, task)
    End Function

    ''' <summary>A new project in a new group, its date from the offset list; an empty field saves nothing, a non-date is cleared.</summary>
    <Fact>
    Public Sub 新しいプロジェクトを新しいグループで登録する()
        Dim f = OpenInput(1)
        Click(f, "Button2_Click")
        Dim n = zenwpdatasu
        Click(f, "Button1_Click")
        Assert.Equal(n, zenwpdatasu)
        f.TextBox1.Text = "新店舗準備"
        Key(f, "Textbox1_KeyDown", Keys.Enter)
        f.ComboBox1.Text = "店舗"
        Key(f, "ComboBox1_KeyDown", Keys.Enter)
        f.TextBox4.Text = "2027/05/10"
        Key(f, "TextBox4_KeyDown", Keys.Enter)
        Assert.True(f.ListBox2.Visible)
        f.TextBox3.Text = "来週"
        Key(f, "TextBox3_KeyDown", Keys.Enter)
        Assert.Equal("", f.TextBox3.Text)
        f.ListBox2.SelectedIndex = 4
        Assert.Equal("2027/05/03", f.TextBox3.Text)
        f.TextBox2.Text = "物件の下見"
        Using m As New MsgBoxes("No")
            Click(f, "Button1_Click")
            Assert.StartsWith("登録完了しました", m.Texts.Single())
        End Using
        Assert.Equal(n + 1, zenwpdatasu)
        Assert.Equal("newAdded", WP3TmpDataSelialNumber(zenwpdatasu))
        Assert.Contains("店舗", W.GroupSelectList.Items.Cast(Of String))
        SaveAndReload()
        Dim i = Find("物件の下見")
        Assert.Equal({"店舗", "2027/05/10", "新店舗準備", "2027/05/03"}, {wp3group(i), wp3Zissibi(i), wp3Project(i), wp3Sagyoyoteibi(i)})
        Assert.Equal(4, Groupsu)
    End Sub

    ''' <summary>A known name typed as new asks (Cancel clears it); clicking 実施日 of a project warns; leaving with a typed task asks for Cancel first.</summary>
    <Fact>
    Public Sub プロジェクト入力の確認()
        Dim f = OpenInput(4)
        Using m As New MsgBoxes("OK")
            RunOn(f, "TextBox4_MouseClick", Nothing, New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
            Assert.StartsWith("同名のプロジェクトが有りますが、", m.Texts.Single())
        End Using
        Assert.Equal(0, f.DataGridView1.Rows.Count)
        Click(f, "Button2_Click")
        f.TextBox1.Text = "新人研修"
        Using m As New MsgBoxes("Cancel")
            Key(f, "Textbox1_KeyDown", Keys.Enter)
            Assert.StartsWith("同名のプロジェクトが既に記録されていますが，", m.Texts.Single())
        End Using
        Assert.Equal("", f.TextBox1.Text)
        f.TextBox3.Text = "2027/03/30" : f.TextBox2.Text = "打ち上げ"
        Using m As New MsgBoxes("OK")
            Click(f, "Button4_Click")
            Assert.StartsWith("Cancelをクリックしてから", m.Texts.Single())
        End Using
        Assert.False(f.IsDisposed)
        Click(f, "Button3_Click")
        Click(f, "Button4_Click")
        Assert.True(f.IsDisposed)
    End Sub

    ''' <summary>Dates picked in the calendar go to 実施日 and, in the lower grid, to the task; a task name edited in the grid is kept.</summary>
    <Fact>
    Public Sub カレンダーと下の表で直す()
        Dim f = OpenInput(1)
        RunOn(f, "TextBox4_DoubleClick", Nothing, New MouseEventArgs(MouseButtons.Left, 2, 2, 2, 0))
        Pick(f.DateTimePicker1, #1/5/2027#)
        Assert.Equal("2027/01/05", f.TextBox4.Text)
        f.DataGridView1.CurrentCell = f.DataGridView1(1, 3)
        f.DataGridView1.CurrentCell.Value = "棚卸し本番"
        RunOn(f, "DataGridView1_CellEndEdit", Nothing, New DataGridViewCellEventArgs(1, 3))
        f.DataGridView1.CurrentCell = f.DataGridView1(0, 3)
        RunOn(f, "DataGridView1_CellMouseDoubleClick", Nothing, New DataGridViewCellMouseEventArgs(0, 3, 1, 1, New MouseEventArgs(MouseButtons.Left, 2, 1, 1, 0)))
        Pick(f.DateTimePicker1, #12/27/2026#)
        f.Close()
        SaveAndReload()
        Dim i = Find("棚卸し本番")
        Assert.Equal("2026/12/27", wp3Sagyoyoteibi(i))
    End Sub

    ''' <summary>An empty 実施日 is asked for and any other empty field only gets the focus; the form stays open and nothing is added.</summary>
    <Fact>
    Public Sub 簡易入力の空欄では閉じない()
        Dim f = OpenQuick("Quick Data Input")
        Dim n = zenwpdatasu
        Using m As New MsgBoxes("OK")
            Click(f, "Button1_Click")
            Assert.Equal("実施日を記入してください。", m.Texts.Single())
        End Using
        f.TextBox1.Text = "2027/06/01"
        Using m As New MsgBoxes("OK")
            Click(f, "Button1_Click")
            Assert.Empty(m.Texts)
        End Using
        Assert.False(f.IsDisposed)
        Assert.Equal(n, zenwpdatasu)
        f.ComboBox1.Text = "勉強会"
        Key(f, "ComboBox1_KeyDown", Keys.Enter)
        f.ComboBox2.Text = "資格試験" : f.TextBox3.Text = "2027/05/20" : f.TextBox2.Text = "申込み"
        Click(f, "Button1_Click")
        Assert.True(f.IsDisposed)
        SaveAndReload()
        Dim i = Find("申込み")
        Assert.Equal({"勉強会", "資格試験", "2027/06/01"}, {wp3group(i), wp3Project(i), wp3Zissibi(i)})
        Assert.Contains("勉強会", groupSyurui)
    End Sub

    ''' <summary>「プロジェクト単位を対象」 renames and redates every task of the project, keeps each task's own fields, and a new group name is kept.</summary>
    <Fact>
    Public Sub プロジェクト単位で編集する()
        Dim f = OpenQuick("Data 編集", 8)
        f.RadioButton4.Checked = True
        Assert.Equal("2027/03/20", f.TextBox1.Text)
        f.ComboBox1.Text = "家族" : f.ComboBox2.Text = "引越し" : f.TextBox1.Text = "2027/03/27"
        Using m As New MsgBoxes("OK")
            Click(f, "Button1_Click")
            Assert.Equal("指定プロジェクトの全データを対象にした編修をします。", m.Texts.Single())
        End Using
        SaveAndReload()
        Dim rows = Enumerable.Range(1, zenwpdatasu).Where(Function(i) wp3Project(i) = "引越し").ToList()
        Assert.Equal({"業者の見積もり", "荷造り"}, rows.Select(Function(i) wp3Sagyo(i)))
        Assert.Equal({"2027/02/20", "2027/03/10"}, rows.Select(Function(i) wp3Sagyoyoteibi(i)))
        Assert.All(rows, Sub(i) Assert.Equal("2027/03/27" & "家族", wp3Zissibi(i) & wp3group(i)))
        Assert.DoesNotContain("引越し準備", wp3Project)
    End Sub

    ''' <summary>A whole project copied to a new 実施日: every task, each 作業予定日 marked *, hidden in all five display modes.</summary>
    <Fact>
    Public Sub プロジェクトをコピーすると未修正で隠れる()
        Dim f = OpenQuick("RowDataをCopyして追加", 10)
        f.RadioButton4.Checked = True
        Assert.Equal("", f.TextBox1.Text)
        f.TextBox1.Text = "2028/04/01"
        Using m As New MsgBoxes("OK")
            Click(f, "Button1_Click")
            Assert.Equal("指定プロジェクトの全データを対象にしてコピーします。", m.Texts.Single())
        End Using
        Dim copies = Enumerable.Range(1, zenwpdatasu).Where(Function(i) wp3Zissibi(i) = "2028/04/01").ToList()
        Assert.Equal({"2027/03/15*", "2027/04/01*"}, copies.Select(Function(i) wp3Sagyoyoteibi(i)))
        For Each b In {"Button1_Click", "Button2_Click", "Button3_Click", "Button4_Click", "Button5_Click"}
            Click(W, b)
            Assert.Empty(Shown().Intersect(copies))
        Next
    End Sub

    ''' <summary>処理日 and the display modes: a task done today leaves mode 4 and sinks below the undone ones in mode 3; a picked date and a clear are stored too.</summary>
    <Fact>
    Public Sub 処理日で表示が変わる()
        wp3Sagyoyoteibi(4) = Today.ToString("yyyy/MM/dd") : Tomenmae = 3 : Tomenato = 3
        W.プロジェクト種類() : W.表示対象年データ抽出()
        Click(W, "Button4_Click")
        Assert.Contains(4, Shown())
        W.DataGridView1.CurrentCell = W.DataGridView1(0, Shown().IndexOf(4))
        Click(W, "Button8_Click")
        Assert.Equal(Today.ToShortDateString() & "済", wp3Syoribi(4))
        Click(W, "Button4_Click")
        Assert.DoesNotContain(4, Shown())
        Click(W, "Button3_Click")
        Dim s = Shown()
        Assert.All(s.Where(Function(i) wp3Syoribi(i) = ""), Sub(i) Assert.True(s.IndexOf(i) < s.IndexOf(4)))
        Click(W, "Button1_Click")
        W.DataGridView1.CurrentCell = W.DataGridView1(0, Shown().IndexOf(7))
        RR = Shown().IndexOf(7) + 1
        Click(W, "Button9_Click")
        W.DateTimePicker1.Value = #1/20/2027#
        Run("DateTimePicker1_CloseUp", Nothing, EventArgs.Empty)
        W.DataGridView1.CurrentCell = W.DataGridView1(4, Shown().IndexOf(2))
        Click(W, "Button18_Click")
        SaveAndReload()
        Assert.Equal("2027/01/20済", wp3Syoribi(7))
        Assert.True(wp3Syoribi(2) = "")
    End Sub

    ''' <summary>Cancel at the keep-question deletes nothing; a kept row (Del) shows in mode 5 only; there Shift+Delete always drops (Kill).</summary>
    <Fact>
    Public Sub 削除の保存と完全削除()
        W.DataGridView1.CurrentCell = W.DataGridView1(0, 5)
        W.DataGridView1.ClearSelection() : W.DataGridView1.Rows(5).Selected = True
        Using New MsgBoxes("OK", "Cancel")
            Run("DataGridView1_KeyDown", Nothing, New KeyEventArgs(Keys.Delete Or Keys.Shift))
        End Using
        Assert.Equal(10, W.DataGridView1.Rows.Count)
        Assert.True(WP3DelKill(7) = "")
        Using New MsgBoxes("OK", "Yes")
            Run("DataGridView1_KeyDown", Nothing, New KeyEventArgs(Keys.Delete Or Keys.Shift))
        End Using
        Assert.Equal("Del", WP3DelKill(7))
        For Each b In {"Button1_Click", "Button2_Click", "Button3_Click", "Button4_Click"}
            Click(W, b)
            Assert.DoesNotContain(7, Shown())
        Next
        Click(W, "Button5_Click")
        Assert.Equal({1, 7}, Shown())
        W.DataGridView1.CurrentCell = W.DataGridView1(0, 0)
        W.DataGridView1.ClearSelection() : W.DataGridView1.Rows(0).Selected = True
        Using m As New MsgBoxes("OK")
            Run("DataGridView1_KeyDown", Nothing, New KeyEventArgs(Keys.Delete Or Keys.Shift))
            Assert.Contains("ここでのデータの削除は，削除時保存はありません", m.Texts.Single())
        End Using
        Assert.Equal("Kill", WP3DelKill(1))
        SaveAndReload()
        W.プロジェクト種類() : W.表示対象年データ抽出()
        Click(W, "Button5_Click")
        Assert.Equal({Find("公開作業")}, Shown())
        Assert.Equal(1, WP3DelKill.Count(Function(d) d = "Del"))
    End Sub

    ''' <summary>「本年データを次年データにCopyして追加」: asks for mode 1, then copies this year's projects a year on with 処理日 as the new 作業予定日 and remarks cleared; No lets GroupBox4 choose the years.</summary>
    <Fact>
    Public Sub 次年データに処理日で作業予定日を書き換えてコピーする()
        Click(W, "Button2_Click")
        Dim n = zenwpdatasu
        Using m As New MsgBoxes("OK", "Yes", "Yes")
            Click(W, "本年データを次年データにCopyして追加ToolStripMenuItem_Click")
            Assert.Equal(3, m.Texts.Count)
            Assert.Equal("プロジェクト順表示で行ってください。", m.Texts(0))
            Assert.Contains("「処理日」を「作業予定日」に書き換えますか", m.Texts(2))
        End Using
        Assert.Equal(1, Hyozimode)
        Dim y = Today.Year
        Dim copies = Enumerable.Range(n + 1, zenwpdatasu - n).ToList()
        Assert.Equal(Enumerable.Range(1, n).Count(Function(i) CDate(wp3Zissibi(i)).Year = y AndAlso WP3DelKill(i) = ""), copies.Count)
        Dim inventory = copies.Where(Function(i) wp3Sagyo(i) = "在庫リスト作成").Single()
        Assert.Equal((y + 1) & Mid(wp3Syoribi(2), 5, 6), wp3Sagyoyoteibi(inventory))
        Assert.Equal((y + 1) & "/12/28", wp3Zissibi(inventory))
        Assert.All(copies, Sub(i) Assert.True(wp3Syoribi(i) = "" AndAlso wp3Bikoran(i) = ""))
        n = zenwpdatasu
        Using New MsgBoxes("No")
            Click(W, "本年データを次年データにCopyして追加ToolStripMenuItem_Click")
        End Using
        Assert.True(W.GroupBox4.Visible)
        W.NumericUpDown2.Value = y + 1 : W.NumericUpDown3.Value = y + 3
        Using New MsgBoxes("No")
            Click(W, "Button20_Click")
        End Using
        Dim later = Enumerable.Range(n + 1, zenwpdatasu - n).ToList()
        Assert.Contains((y + 3) & "/01/31", later.Select(Function(i) wp3Zissibi(i)))
        Assert.Contains((y + 2) & "/12/15", later.Select(Function(i) wp3Sagyoyoteibi(i)))
    End Sub

End Class

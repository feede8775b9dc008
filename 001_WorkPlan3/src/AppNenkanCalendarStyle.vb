' Prepares the monthly calendar window each time it loads: it detaches other owned forms, makes
' WorkCheck its owner, restores size and position from the current user's registry key, and seeds
' the year and month spinners from TargetYMDserial. It then refreshes the group selection, sets
' the title and background image, draws the calendar, fills the memo search list and hides
' WorkCheck. The firstload flag is True during Load and is cleared on every activation.
Partial Public Class 月別表示カレンダー
    Inherits System.Windows.Forms.Form

    Private Sub 月別表示カレンダー_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        firstload = False
        Me.BringToFront()
    End Sub
    Private Sub 月別表示カレンダー_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        firstload = True
        On Error Resume Next
        ChangeFromCmb = False

        RemoveOwnedForm(Nenkankeikaku) : RemoveOwnedForm(一覧表形式Calendar) : RemoveOwnedForm(過去年参照)
        Me.Owner = WorkCheck

        Dim regkey As Microsoft.Win32.RegistryKey

        regkey = Microsoft.Win32.Registry.CurrentUser
        NumericUpDown1.Minimum = DataStartYear
        regkey = regkey.OpenSubKey(RegistryKeyName())
        Me.Width = 1073 : Me.Height = 763
        ' Under On Error Resume Next a missing key skips these reads, and a missing value reads as
        ' 0; the check below then replaces any width at or under 100 or height under 100 with 1037
        ' by 763.
        Me.Width = CType(regkey.GetValue("carenderWidth"), Integer)
        Me.Height = CType(regkey.GetValue("carenderHeight"), Integer)
        Dim w As Integer = 0
        Dim p As Integer = 0
        If regkey Is Nothing OrElse (Me.Width <= 100 Or Me.Height < 100) Then
            Me.Width = 1037 : Me.Height = 763
            基準FormHeight = Me.Height
        Else
            On Error GoTo 0
            基準FormHeight = Me.Height
            w = regkey.GetValue("月別表示画面Top")
            ' A saved position outside the primary screen's working area falls back to 0, so a
            ' stored Top of -20 puts the form at the top edge.
            If w < 0 Or w > Screen.PrimaryScreen.WorkingArea.Height Then w = 0
            p = regkey.GetValue("月別表示画面Left")
            If p < 0 Or p > Screen.PrimaryScreen.WorkingArea.Width Then p = 0
        End If
        On Error GoTo 0
        If regkey IsNot Nothing Then regkey.Close()
        Me.SetDesktopLocation(p, w)

        With NumericUpDown1
            .Maximum = Date.Today.Year + 10
            ' The minimum always reaches at least ten years back, so a DataStartYear of 2020 in
            ' 2025 gives 2015.
            .Minimum = Math.Min(DataStartYear, Today.Year - 10)
            .Value = TargetYMDserial.Year
        End With
        With NumericUpDown2
            .Maximum = 13
            .Minimum = 0
            .Value = TargetYMDserial.Month
        End With

        NumericUpDown1.Value = TargetYMDserial.Year
        NumericUpDown2.Value = TargetYMDserial.Month
        ' Button1 is shown only when the target year and month differ from today's.
        If TargetYMDserial.Year <> Date.Today.Year Or TargetYMDserial.Month <> Date.Today.Month Then
            Button1.Visible = True
        End If

        GListIndexSelectedをGroupSelectListに表示()
        選択グループ名を表示し配列GListIndexSelectedを更新する()
        ToolStripComboBox2.SelectedIndex = 0    'Comboboxの表示を更新する

        If RecognizedUser Then
            Me.Text = "WorkPlan3+Img  Ver." & Application.ProductVersion & "  CurrentDataFile: " & WP3DataPF
        Else
            Me.Text = "WorkPlan3+Img  Ver." & Application.ProductVersion & "  CurrentDataFile: " & WP3DataPF & "  GUEST試 用 中(40レコードの制限有)"
        End If

        If PerProjectFirstLoad Then ToolStripComboBox2.Visible = False

        ' The wallmoyo resource is used when no image path is set or the file is not found.
        If WPCalendarBackImage = Nothing Or My.Computer.FileSystem.FileExists(WPCalendarBackImage) = False Then
            Dim img1 = My.Resources.wallmoyo
            Me.BackgroundImage = img1
        Else
            Dim img1 As System.Drawing.Image
            img1 = System.Drawing.Image.FromFile(WPCalendarBackImage)
            Me.BackgroundImage = img1
        End If

        カレンダー表示()

        On Error Resume Next
        ' Errors here are ignored, so a MemoSerchString of Nothing leaves the list empty.
        ComboBox1.Items.AddRange(MemoSerchString)
        On Error GoTo 0

        WorkCheck.Hide()
    End Sub

End Class

' Prepares the list-style calendar window on load: it detaches from other forms, restores its
' saved size and position from the current user's registry key, sets the year and month pickers
' from the target date, then draws the monthly list or the two-week list. Saved bounds are checked
' against the primary screen so that bad values fall back to defaults.
Imports Microsoft.Win32

Partial Public Class 一覧表形式Calendar
    Inherits System.Windows.Forms.Form


    Private Sub 一覧表形式Calendar_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.BringToFront()
    End Sub
    Private Sub 一覧表形式Calendar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        firstload = True 'ロード中は行高さ制限をしない

        RemoveOwnedForm(Nenkankeikaku)
        RemoveOwnedForm(月別表示カレンダー)
        RemoveOwnedForm(過去年参照)
        Me.Owner = WorkCheck

        Dim gg = Registry.CurrentUser
        '最初の日からの年（窓に表示する）
        NumericUpDown1.Minimum = DataStartYear
        Button4.Text = "２週間表示へ"
        gg = gg.OpenSubKey(RegistryKeyName())
        Me.Width = gg?.GetValue("一覧Width")
        Me.Height = gg?.GetValue("一覧Height")
        ' A tiny or absent saved size, such as a width of 0 when the key is missing, resets the
        ' window to 1000 by 600.
        If Me.Width <= 140 Or Me.Height <= 40 Then
            Me.Width = 1000
            Me.Height = 600
        End If
        Dim iT As Integer = gg?.GetValue("一覧Top")
        ' A saved top of 2000 on a 1080-high working area resets to 0, which keeps the window
        ' reachable.
        If iT < 0 Or iT > System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height Then iT = 0
        Dim iL As Integer = gg?.GetValue("一覧Left")
        If iL < 0 Or iL > System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width Then iL = 0
        Me.Top = iT
        Me.Left = iL
        gg?.Close()
        Me.SetDesktopLocation(iL, iT)

        NumericUpDown1.Value = TargetYMDserial.Year
        NumericUpDown2.Value = TargetYMDserial.Month

        ' This range replaces the minimum set earlier from the data start year.
        With NumericUpDown1
            '最大は今年+10年までとする
            .Maximum = Today.Year + 10
            .Minimum = Today.Year - BeforeNowYear
            ' The value is set again because changing Minimum or Maximum can clamp it.
            .Value = TargetYMDserial.Year
        End With
        NumericUpDown2.Value = TargetYMDserial.Month

        ' The button shows only when the shown month is not the current month.
        If NumericUpDown1.Value <> Today.Year Or NumericUpDown2.Value <> Today.Month Then
            Button1.Visible = True
        ElseIf NumericUpDown1.Value = Today.Year And NumericUpDown2.Value = Today.Month Then
            Button1.Visible = False
        End If
        'グループリストToolStripComboBox1 に表示（rGListに代入済み)
        GListIndexSelectedをGroupSelectListに表示()
        '選択グループ名を表示し配列GListIndexSelectedを更新する
        選択グループ名を表示し配列GListIndexSelectedを更新する()
        ' データーグリッドビューは月ごとの表示とする
        ToolStripComboBox2.SelectedIndex = 0

        'ウィンドウタイトル
        If RecognizedUser = True Then
            Me.Text = "WorkPlan3+Img  Ver." & Application.ProductVersion & "  CurrentDataFile: " & WP3DataPF
        Else
            Me.Text = "WorkPlan3+Img  Ver." & Application.ProductVersion & "  CurrentDataFile: " & WP3DataPF & "  GUEST試 用 中(40レコードの制限有)"
        End If

        Clickday = False
        MemoCopyMove = ""
        '一覧表示
        If 表示形式 = "Calendar" Then
            一覧表示()
        ElseIf 一覧形式 = "月毎表示" Then
            一覧表示()
        Else
            DualWeek一覧表示()
        End If

        'メモキーワード
        On Error Resume Next
        ComboBox1.Items.AddRange(MemoSerchString)
        On Error GoTo 0
        WindowState = FormWindowState.Normal
    End Sub
End Class

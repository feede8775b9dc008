' Monthly calendar form in which year and month spinners, a vertical scroll bar, a project-name
' picture box and a memo picture box each update shared fields (firstload, Clickday, VS1,
' MemoCopyMove, BasisYMDserial, TargetYMDserial) and then call カレンダー表示 to redraw. Memo editing is
' a small state machine held in the MemoCopyMove string: idle ("") records a source day,
' "MemoCopy" pastes clipboard text on every later click until declined, and "MemoMove" pastes
' once. Closing the form saves settings through RegistrySet before another form is shown.
Partial Public Class 月別表示カレンダー
    Inherits System.Windows.Forms.Form

    Private Sub NumericUpDown1_ValueChanged(sender As System.Object, e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        Clickday = False
        If firstload = True Then Exit Sub
        ' The lowest allowed year is Now.Year - BeforeNowYear. For example, with BeforeNowYear 3
        ' and a current year Y, the year Y-4 is refused and the spinner is reset.
        If NumericUpDown1.Value < Now.Year - BeforeNowYear Then
            MsgBox("表示範囲指定を越えています。" & vbCrLf & "表示範囲指定をやり直してください。")
            ' Assigning Value raises ValueChanged again, so the redraw happens in that nested
            ' call.
            NumericUpDown1.Value = Now.Year
            Exit Sub
        End If
        カレンダー表示()
        Label7.Visible = False
    End Sub
    Private Sub NumericUpDown2_PreviewKeyDown(sender As System.Object, e As System.Windows.Forms.PreviewKeyDownEventArgs)
        If NumericUpDown2.Value = 1 Then
            NumericUpDown2.Value = 12
        ElseIf NumericUpDown2.Value = 12 Then
            NumericUpDown2.Value = 1
        End If
    End Sub
    Private Sub NumericUpDown2_ValueChanged(sender As System.Object, e As System.EventArgs) Handles NumericUpDown2.ValueChanged
        Clickday = False
        If firstload = True Then Exit Sub
        ' The values 13 and 0 act as wrap markers. 13 becomes January of the next year and 0
        ' becomes December of the previous year. Changing NumericUpDown1 runs its own handler,
        ' which also redraws.
        If NumericUpDown2.Value = 13 Then
            NumericUpDown2.Value = 1
            NumericUpDown1.Value = NumericUpDown1.Value + 1
        ElseIf NumericUpDown2.Value = 0 Then
            NumericUpDown2.Value = 12
            NumericUpDown1.Value = NumericUpDown1.Value - 1
        End If
        PictureBox4.Image = Nothing
        カレンダー表示()
        Label7.Visible = False
    End Sub
    Private Sub VScrollBar1_ValueChanged(sender As System.Object, e As System.EventArgs) Handles VScrollBar1.ValueChanged
        If firstload = True Then Exit Sub
        ' Converts the scroll position into a proportional offset of PJsu. For example, PJsu 40,
        ' Value 5 and Maximum 10 give VS1 = 20, which PictureBox2_DoubleClick adds to the click Y.
        VS1 = (PJsu) * VScrollBar1.Value / VScrollBar1.Maximum
        カレンダー表示()
    End Sub
    Private Sub GoWorkCheckToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        Me.Close()
        WorkCheck.Visible = True
    End Sub
    Private Sub 月別表示カレンダー_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Settings are saved first. PerProjectFirstLoad then decides whether WorkCheck or
        ' PerProjectCheck is shown.
        RegistrySet()
        If PerProjectFirstLoad = False Then WorkCheck.Show() : Exit Sub
        PerProjectCheck.Show()

    End Sub

    Private Sub PictureBox2_DoubleClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.DoubleClick
        Dim ROWs As Integer = 20
        Dim PJplus As Integer = 0
        Dim PJID As Integer = 0

        If PJgotoColor = False Then
            MessageBox.Show("「プロジェクト毎のカラー表示」が選択されていません", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' Rows are 20 pixels high. For example, e.Y 45 with VS1 0 gives Fix(2.25)+1 = row 3, which
        ' 本月関係ＰＪナンバー maps to a project index.
        PJplus = (Fix((e.Y + VS1) / ROWs)) + 1
        PJID = 本月関係ＰＪナンバー(PJplus)
        With FontDialog1
            .ShowEffects = True
            .AllowVerticalFonts = False
            .AllowVectorFonts = True
        End With

        FontDialog1.Font = Me.Font
        ' The stored font is used only when both a name and a positive size exist; otherwise the
        ' dialog starts from the form font.
        If PJFontArry1(PJID) <> Nothing AndAlso PJFontArry2(PJID) > 0 Then FontDialog1.Font = New Font(PJFontArry1(PJID), PJFontArry2(PJID), PJFontArry4(PJID))    'フォントの設定
        With ColorDialog1
            .AnyColor = True
            .FullOpen = True
        End With
        ' Cancelling the font dialog changes nothing. The color dialog result is not checked, and
        ' a cancelled color dialog keeps the stored color.
        If FontDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        PJFontArry1(PJID) = FontDialog1.Font.Name
        PJFontArry2(PJID) = FontDialog1.Font.Size
        PJFontArry4(PJID) = FontDialog1.Font.Style
        ColorDialog1.Color = PJFontArry3(PJID)
        ColorDialog1.ShowDialog()
        PJFontArry3(PJID) = ColorDialog1.Color
        ' Marks the data as changed.
        wp3datachange = True
        カレンダー表示()
    End Sub

    Private Sub プロジェクト毎フォント指定ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles プロジェクト毎フォント指定ToolStripMenuItem.Click
        Dim 对应 As DialogResult
        对应 = MessageBox.Show("進捗表示の左欄「プロジェクト名」をダブルクリックしてください。", "", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        ' OK only moves focus to PictureBox2; the editing itself happens on double-click.
        If 对应 = Windows.Forms.DialogResult.OK Then PictureBox2.Select() : Exit Sub
    End Sub

    Private Sub PictureBox4_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles PictureBox4.MouseDown
        TextBox1.Visible = False : TextBox1.Text = ""
        XX = e.X
        YY = e.Y
        Clickday = True
        ' The clicked day and memo row are recorded before the redraw.
        TargetYMDserial = GetYMD(e.X, e.Y)
        TukigotoMemoIndex = GetTukigotoMemoIndex(YY)
        カレンダー表示()
        ' A right click is refused when the click is not on a memo row (index 0).
        If (e.Button = Windows.Forms.MouseButtons.Right And TukigotoMemoIndex = 0) Then
            MsgBox("メモ行ではありませんので," & vbCrLf & "メモ編集は出来ません", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If MemoCopyMove = "" Then
            ' In the idle state each click becomes the source day for a later copy or move.
            BasisYMDserial = TargetYMDserial
            If (e.Button = Windows.Forms.MouseButtons.Left And Control.ModifierKeys = Keys.Shift) Then     '左クリック+shiftキーで新規追加
                Clickday = True
                カレンダー表示()
                ' Adds the PictureBox4 offsets because TextBox1 is placed in form coordinates.
                TextBox1.Left = e.X + PictureBox4.Left
                TextBox1.Top = e.Y + PictureBox4.Top
                TextBox1.Text = Nothing
                TextBox1.BringToFront()
                MemoCopyMove = "AddNewMemo"
                TextBox1.Visible = True : TextBox1.Select()
            End If
            MemoCopyMove = ""
            Exit Sub
        ElseIf MemoCopyMove = "MemoCopy" Then

            XX = e.X
            YY = e.Y
            TargetYMDserial = GetYMD(XX, YY)
            ' A second click on the source day cancels the mode without pasting.
            If BasisYMDserial = TargetYMDserial Then : MemoCopyMove = Nothing : Exit Sub : End If

            ' The clipboard text becomes the memo that NewMemoEntryHyozi enters for the target
            ' day.
            TextBox1.Text = Clipboard.GetText
            NewMemoEntryHyozi()
            Clickday = True
            カレンダー表示()
            Dim result As MsgBoxResult
            result = MsgBox("この同じメモデータを続けてコピーしますか", MsgBoxStyle.Question Or MsgBoxStyle.YesNo)
            If result = MsgBoxResult.No Then MemoCopyMove = "" : Clipboard.Clear() : Label7.Visible = False : Exit Sub
            ' Answering Yes stays in copy mode with the same source day and clipboard, so the next
            ' click pastes again.
            If result = MsgBoxResult.Yes Then MemoCopyMoveMode() : MemoCopyMove = "MemoCopy" : Exit Sub
        ElseIf MemoCopyMove = "MemoMove" Then
            XX = e.X
            YY = e.Y
            TargetYMDserial = GetYMD(XX, YY)
            If BasisYMDserial = TargetYMDserial Then : MemoCopyMove = Nothing : Exit Sub : End If
            TextBox1.Text = Clipboard.GetText
            NewMemoEntryHyozi()
            Clickday = True
            カレンダー表示()
            ' Move is one-shot, so the mode and clipboard are cleared after a single paste.
            MemoCopyMove = ""
            Clipboard.Clear()
            Label7.Visible = False
        End If


    End Sub
End Class

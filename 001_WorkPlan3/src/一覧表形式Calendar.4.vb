' Handles the events of a list-style calendar form: the year and month spinners, memo text entry,
' menu commands, printing, resizing and closing. Most handlers change shared state such as ynen,
' TargetYMDserial or the memo arrays, then redraw through 一覧表示 or DualWeek一覧表示. They choose
' between the two by Button4's caption, which reads "２週間表示へ" while the monthly view is in use. The
' firstload flag stops the spinner and resize handlers from redrawing. Closing the form saves its
' size and position to the registry and shows one of two other forms, chosen by
' PerProjectFirstLoad.
Partial Public Class 一覧表形式Calendar
    Inherits System.Windows.Forms.Form

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Setting the spinners below raises their ValueChanged handlers, which redraw the view,
        ' but only for values that actually change.
        TargetYMDserial = Today
        NumericUpDown1.Value = Today.Year
        NumericUpDown2.Value = Today.Month
    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NumericUpDown1.ValueChanged
        ' While firstload is set, the handler returns before ynen is updated, so setting the
        ' spinner from code causes no redraw.
        If firstload = True Then
            Exit Sub
        Else
            ynen = NumericUpDown1.Value
        End If
        ' ynen already holds the new year when this check runs. For example, with BeforeNowYear at
        ' 3 and the current year Y, year Y-4 is refused. Resetting the spinner to Y re-enters this
        ' handler, which then sets ynen to Y and redraws.
        If NumericUpDown1.Value < Now.Year - BeforeNowYear Then
            MsgBox("表示範囲指定を越えています。" & vbCrLf & "表示範囲指定をやり直してください。")
            NumericUpDown1.Value = Now.Year
            Exit Sub
        End If
        一覧表示()
        Label7.Visible = False
    End Sub

    Private Sub NumericUpDown2_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NumericUpDown2.ValueChanged
        ' Clickday is cleared before the firstload check, so it is reset even during setup.
        Clickday = False
        If firstload = True Then
            Exit Sub
        End If
        ' Month 13 becomes January of the next year, and month 0 becomes December of the previous
        ' year. Changing the year spinner raises its own handler and redraw before the redraw
        ' below.
        If NumericUpDown2.Value = 13 Then
            NumericUpDown2.Value = 1
            NumericUpDown1.Value += 1
        ElseIf NumericUpDown2.Value = 0 Then
            NumericUpDown2.Value = 12
            NumericUpDown1.Value -= 1
        End If
        一覧表示()
        Label7.Visible = False
    End Sub

    Private Sub NumericUpDown2_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles NumericUpDown2.PreviewKeyDown
        ' On any key previewed while the month is 1 or 12, the value flips to the other end of the
        ' year and the year spinner is left unchanged.
        If NumericUpDown2.Value = 1 Then
            NumericUpDown2.Value = 12
        ElseIf NumericUpDown2.Value = 12 Then
            NumericUpDown2.Value = 1
        End If
    End Sub

    Private Sub GoWorkCheckToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GoWorkCheckToolStripMenuItem.Click
        ' Close raises FormClosing, which saves the window geometry and itself shows WorkCheck or
        ' PerProjectCheck before this line runs.
        Me.Close()
        WorkCheck.Show()
    End Sub

    Private Sub 一覧表形式Calendar_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The geometry is saved before control passes to the other form.
        Call RegistrySet()
        If PerProjectFirstLoad = False Then
            WorkCheck.Show()
        Else
            PerProjectCheck.Show()
        End If
    End Sub

    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        ' Enter on empty text hides the editor and clears the mode. Other text adds a new memo
        ' unless the mode is "MemoTextEdit". Escape discards the text in either case.
        If e.KeyCode = Keys.Enter Then
            If TextBox1.Text = "" Then
                TextBox1.Visible = False
                MemoCopyMove = ""
                Exit Sub
            ElseIf TextBox1.Text <> Nothing And MemoCopyMove <> "MemoTextEdit" Then
                Call NewMemoEntryHyozi()
                If Button4.Text = "２週間表示へ" Then
                    一覧表示()
                Else
                    DualWeek一覧表示()
                End If
            ElseIf MemoCopyMove = "MemoTextEdit" Then
                ' In edit mode, the text replaces the monthly memo for year YY. The data is marked
                ' as changed, and the target date is restored from BasisYMDserial so the redraw
                ' returns to the base date.
                TukigotoMemoIndex = GetTukigotoMemoIndex(YY)
                TukigotoMemoText(TukigotoMemoIndex) = TextBox1.Text
                wp3datachange = True
                TextBox1.Visible = False
                TargetYMDserial = BasisYMDserial
                If Button4.Text = "２週間表示へ" Then
                    一覧表示()
                Else
                    DualWeek一覧表示()
                End If
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            TextBox1.Text = ""
            TextBox1.Visible = False
            MemoCopyMove = ""
        End If
    End Sub

    Private Sub ヘルプToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ヘルプToolStripMenuItem.Click
        WorkCheck.WorkPlanHelpHyozi()
    End Sub

    Private Sub プロジェクトの追加と編修ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles プロジェクトの追加と編修ToolStripMenuItem.Click
        Wp3QuickInput.Text = "Quick Data Input"
        Wp3QuickInput.ShowDialog()
        ' 再表示必要 is read after the modal dialog closes. Only the monthly view is redrawn here,
        ' whichever view is current.
        If 再表示必要 Then
            一覧表示()
        End If
    End Sub

    Private Sub 一覧表形式Calendar_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SizeChanged
        ' Once the form has loaded, a resize redraws the view that is current at that moment.
        If firstload = True Then
            Exit Sub
        End If
        If Button4.Text = "２週間表示へ" Then
            一覧表示()
        Else
            DualWeek一覧表示()
        End If
    End Sub

    ''' <summary>
    ''' Counts the projects in EntryPJIndex for month mtuki of year ynen whose group is selected in
    ''' GroupSelectList, or all projects when index 0 is selected. Tasks whose planned date contains
    ''' "*" are skipped. A task's end date is its planned date, or the first 10 characters of its
    ''' processing date when that is not empty. Exit For counts each project at most once. For
    ''' February in a common year, the range runs from Symday to Symday plus 27 days, the 28th.
    ''' </summary>
    Private Function GetTukiPjsu() As Integer
        Dim w, maxday As Integer
        Dim kaishibi, owaribi As Date
        Dim Symday As Date
        Dim jikkoubi As Date

        Symday = DateSerial(ynen, mtuki, 1)

        GetTukiPjsu = 0
        For w = 1 To UBound(EntryPJIndex)
            ' maxday holds the project's index taken from EntryPJIndex, not a day count.
            maxday = EntryPJIndex(w)
            If GroupSelectList.Items.IndexOf(wp3group(PjSiwakeData(maxday, 1))) > -1 Or GroupSelectList.SelectedIndex = 0 Then
                For ii = 1 To PjSiwakeDatasu(maxday)
                    jikkoubi = CDate(PjZissibi(maxday))
                    If InStr(wp3Sagyoyoteibi(PjSiwakeData(maxday, ii)), "*") = 0 Then
                        If wp3Syoribi(PjSiwakeData(maxday, ii)) = "" Then
                            owaribi = wp3Sagyoyoteibi(PjSiwakeData(maxday, ii))
                        Else
                            owaribi = CDate(Mid(wp3Syoribi(PjSiwakeData(maxday, ii)), 1, 10))
                        End If
                        ' And binds tighter than Or, so a task counts if either its project date
                        ' or its end date lies within the month, from the 1st to its last day.
                        If DateValue(jikkoubi) >= Symday And DateValue(jikkoubi) <= Symday.AddDays(DateTime.DaysInMonth(ynen, mtuki) - 1) Or
                            DateValue(owaribi) >= Symday And DateValue(owaribi) <= Symday.AddDays(DateTime.DaysInMonth(ynen, mtuki) - 1) Then
                            GetTukiPjsu += 1
                            Exit For
                        End If
                    End If
                Next ii
            End If
        Next w

    End Function

    Private Sub ToolStripComboBox2_MouseEnter(sender As Object, e As EventArgs) Handles ToolStripComboBox2.MouseEnter
        ' The drop-down opens on hover and closes when the pointer leaves.
        ToolStripComboBox2.DroppedDown = True
    End Sub
    Private Sub ToolStripComboBox2_MouseLeave(sender As Object, e As EventArgs) Handles ToolStripComboBox2.MouseLeave
        ToolStripComboBox2.DroppedDown = False
        ToolStripComboBox2.DroppedDown = False
    End Sub

    Private Sub RegistrySet()
        Dim RegistrySubKey As Microsoft.Win32.RegistryKey

        ' CreateSubKey opens the key under HKEY_CURRENT_USER if it already exists and creates it
        ' otherwise. The position is stored in desktop coordinates.
        RegistrySubKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(RegistryKeyName())
        RegistrySubKey.SetValue("一覧Width", Me.Width)
        RegistrySubKey.SetValue("一覧Height", Me.Height)
        RegistrySubKey.SetValue("一覧Top", Me.DesktopLocation.Y)
        RegistrySubKey.SetValue("一覧Left", Me.DesktopLocation.X)
        RegistrySubKey.Close()
    End Sub

    Private Sub 表示変更ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 表示変更ToolStripMenuItem.Click
        ' Clickday is set so the monthly calendar form can use the kept day of TargetYMDserial.
        ChangeFromCmb = False
        Clickday = True
        ' The day is capped at the chosen month's length so that DateSerial stays in that month.
        TargetYMDserial = DateSerial(NumericUpDown1.Value, NumericUpDown2.Value, Math.Min(TargetYMDserial.Day, DateTime.DaysInMonth(CInt(NumericUpDown1.Value), CInt(NumericUpDown2.Value))))
        月別表示カレンダー.Show()
        ' The form is hidden rather than closed, so FormClosing does not run here: no registry
        ' save and no switch to another form.
        Me.Hide()
        ' Mono: when a form opened with ShowDialog (a start calendar) hides, its ShowDialog ends but
        ' leaves the windows it disabled disabled; ending it by DialogResult enables them as Windows does.
        If Modal Then DialogResult = DialogResult.Cancel
    End Sub

    Private Sub カレンダー印刷ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles カレンダー印刷ToolStripMenuItem.Click
        ' The condition reduces to Button4.Text <> "月毎表示へ". PrintDocument1 serves the monthly view
        ' and PrintDocument2 the two-week view.
        If Button4.Text = "２週間表示へ" OrElse Button4.Text <> "月毎表示へ" Then
            PrintDocument1.DefaultPageSettings.Landscape = True
            With PrintDialog1
                .AllowPrintToFile = False
                .AllowSelection = False
                .AllowSomePages = False
                .Document = PrintDocument1
                .ShowNetwork = False
                .PrinterSettings.DefaultPageSettings.Landscape = True
            End With
            If (PrintDialog1.ShowDialog() = DialogResult.OK) Then
                ' Answering No leaves Memoprint and TeikeiDataPrint at whatever values they held
                ' before.
                Dim MesRes = MessageBox.Show("メモ内容も印刷しますか", "メモ印刷", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If MesRes = DialogResult.Yes Then
                    Memoprint = True
                End If
                Dim MesRes2 = MessageBox.Show("定型データ内容も印刷しますか", "定型データ印刷", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If MesRes2 = DialogResult.Yes Then
                    TeikeiDataPrint = True
                End If
                ' The first A4 size the printer lists is used. If there is none, the page keeps
                ' its default paper size.
                For Each Papersize As System.Drawing.Printing.PaperSize In PrintDocument1.PrinterSettings.PaperSizes
                    If Papersize.Kind = Drawing.Printing.PaperKind.A4 Then
                        PrintDocument1.DefaultPageSettings.PaperSize = Papersize
                        Exit For
                    End If
                Next
                PrintDocument1.Print()
            End If
        Else
            PrintDocument2.DefaultPageSettings.Landscape = True
            With PrintDialog1
                .AllowPrintToFile = False
                .AllowSelection = False
                .AllowSomePages = False
                .Document = PrintDocument2
                .ShowNetwork = False
                .PrinterSettings.DefaultPageSettings.Landscape = True
            End With
            If (PrintDialog1.ShowDialog() = DialogResult.OK) Then
                Dim MesRes = MessageBox.Show("メモ内容も印刷しますか", "メモ印刷", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If MesRes = DialogResult.Yes Then
                    Memoprint = True
                End If
                Dim MesRes2 = MessageBox.Show("定型データ内容も印刷しますか", "定型データ印刷", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If MesRes2 = DialogResult.Yes Then
                    TeikeiDataPrint = True
                End If
                For Each Papersize As System.Drawing.Printing.PaperSize In PrintDocument2.PrinterSettings.PaperSizes
                    If Papersize.Kind = Drawing.Printing.PaperKind.A4 Then
                        PrintDocument2.DefaultPageSettings.PaperSize = Papersize
                        Exit For
                    End If
                Next
                PrintDocument2.Print()
            End If
        End If
    End Sub

    Private Sub 定型データ表示設定ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 定型データ表示設定ToolStripMenuItem.Click
        定型データ設定編集.ShowDialog()
        ' firstload is set after the dialog closes, and this handler does not clear it. 一覧形式 is
        ' then set to match the current view before that view is redrawn.
        firstload = True
        If Button4.Text = "２週間表示へ" Then
            一覧形式 = "月毎表示"
            一覧表示()
        Else
            一覧形式 = "２週間表示"
            DualWeek一覧表示()
        End If
    End Sub

End Class

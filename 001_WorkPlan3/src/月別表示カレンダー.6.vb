' Handles hit-testing, memo copy, move, edit and delete, printing, resizing and view switching for
' a month calendar drawn in PictureBox4. The calendar is a grid of 7 columns by 6 rows that starts
' on the Sunday on or before the shown month's first day. Shared fields carry state between
' handlers: XX and YY hold a click point, TargetYMDserial the chosen date, MemoCopyMove the
' current memo mode, and Calendarday and TukigotoMemoIndex the cell and memo found by
' GetTukigotoMemoIndex. The copy, move and delete handlers reset TargetYMDserial to BasisYMDserial
' before that lookup, and MemoCopyMoveMode reads the Calendarday it leaves behind. Adding, editing
' and deleting memos set wp3datachange and redraw through カレンダー表示.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32

Partial Public Class 月別表示カレンダー
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Maps a point (XX, YY) in PictureBox4 to the date of the grid cell under it by walking all 42
    ''' cells and testing each cell's rectangle; the hit is stored in the shared TargetYMDserial and
    ''' returned. The comparisons are strict, so a point on a cell border or outside the grid
    ''' matches nothing and the earlier TargetYMDserial comes back unchanged.
    ''' </summary>
    Private Function GetYMD(ByVal XX, ByVal YY) As Date
        '該当日コントロールの日付を求める

        Dim currentYear As Integer = CInt(NumericUpDown1.Value)
        Dim currentMonth As Integer = CInt(NumericUpDown2.Value)

        '表示中の月の初日

        Dim StartMDY As Date = DateSerial(currentYear, currentMonth, 1)

        '開始曜日

        Dim StartWeekday As Integer = Weekday(DateSerial(currentYear, currentMonth, 1), FirstDayOfWeek.Sunday)

        'シリアル日付

        Dim StartSerial As Date = DateAdd(DateInterval.Day, -StartWeekday, StartMDY)

        ' StartSerial is the day before the first cell: Weekday counts Sunday as 1, so subtracting
        ' it lands one day before the Sunday on or before the 1st. For a month whose 1st is a
        ' Wednesday (Weekday 4), StartSerial is the Saturday before, and i = 1 gives the Sunday
        ' that opens row 1.
        Dim i As Integer
        Dim TargetNeSerial As Date
        Dim WeekNe As Integer
        Dim DayNe As Integer

        Dim mNowDayWidth As Integer
        Dim mNowWeekHeight As Integer

        ' Cell sizes come from Double division stored into Integer, so they are rounded; a
        ' 700-pixel-wide box gives 100-pixel columns.
        mNowDayWidth = PictureBox4.Width / 7
        mNowWeekHeight = PictureBox4.Height / 6

        For i = 1 To 42
            TargetNeSerial = DateAdd(DateInterval.Day, i, StartSerial)
            ' The row number is i / 7 rounded up: i = 7 stays in row 1 and i = 8 starts row 2.
            If i Mod 7 = 0 Then
                WeekNe = Int(i / 7)
            Else
                WeekNe = Int(i / 7) + 1
            End If
            ' The column follows the weekday, Sunday first; with 100-pixel columns an XX of 250
            ' lies between 200 and 300 and matches Tuesday (DayNe 3).
            DayNe = Weekday(TargetNeSerial, FirstDayOfWeek.Sunday)
            If XX > mNowDayWidth * (DayNe - 1) And XX < mNowDayWidth * DayNe And YY > mNowWeekHeight * (WeekNe - 1) And YY < mNowWeekHeight * WeekNe Then
                TargetYMDserial = TargetNeSerial
                Exit For
            End If
        Next
        Return TargetYMDserial
    End Function

    ''' <summary>
    ''' Finds the memo index under vertical position YY in the cell holding TargetYMDserial, so
    ''' callers must set TargetYMDserial first; it also leaves the cell's 1-based position in
    ''' Calendarday. Any runtime error jumps to L0 and the function returns 0, which the copy and
    ''' delete handlers treat as no memo.
    ''' </summary>
    Private Function GetTukigotoMemoIndex(ByVal YY) As Integer
        On Error GoTo L0
        Dim mYear, mMonth As Integer
        Dim i As Integer
        Dim DataGyo As Integer
        Dim StartSerial As Date
        Dim DiffCalendarday As Integer
        mYear = CInt(NumericUpDown1.Value)
        mMonth = CInt(NumericUpDown2.Value)

        '表示中の月の初日
        Dim StartMDY As Date = DateSerial(mYear, mMonth, 1)

        '開始曜日
        Dim StartWeekday As Integer = Weekday(StartMDY, FirstDayOfWeek.Sunday)

        'シリアル日付
        StartSerial = StartMDY.AddDays(-StartWeekday)

        '月の最初の日から見た日数
        Calendarday = DateDiff(DateInterval.Day, StartSerial, TargetYMDserial, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
        ' Calendarday counts days from StartSerial, so the first cell is 1 and the last of the 42
        ' cells is 42.
        Dim TukigotoHeight As Integer
        TukigotoHeight = (PictureBox4.Height - 3) / 6
        '該当データの行インデックス番号
        i = Int((YY Mod TukigotoHeight - 20) / 13) + 1 - PJkankeigyosu(Calendarday)
        '同日順先頭行インデックス番号
        DataGyo = Int((YY Mod TukigotoHeight - 20) / 13) + 1

        DiffCalendarday = PJkankeigyosu(Calendarday)
        TukigotoMemoIndex = 日毎メモIndex(Calendarday, i)

        Return TukigotoMemoIndex

L0:

    End Function

    Private Sub ヘルプToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ヘルプToolStripMenuItem.Click
        WorkCheck.WorkPlanHelpHyozi()
    End Sub

    ''' <summary>
    ''' Opens the quick-input dialog modally and redraws only when 再表示必要 is set after it closes.
    ''' </summary>
    Private Sub プロジェクトの追加と編修ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles プロジェクトの追加と編修ToolStripMenuItem.Click
        Wp3QuickInput.Text = "Quick Data Input"
        Wp3QuickInput.ShowDialog()

        If 再表示必要 Then
            カレンダー表示()
        End If
    End Sub

    ''' <summary>
    ''' Scales PictureBox2 by the ratio of the new form height to the height stored at the last
    ''' resize, then stacks PictureBox4 below it to fill the rest less 40 pixels. Going from 600 to
    ''' 720 pixels gives a ratio of 1.2, so a 100-pixel PictureBox2 becomes 120. Storing the new
    ''' height in 基準FormHeight makes the next resize relative to this one.
    ''' </summary>
    Private Sub ResizeSosa()
        Dim RatioHeight As Single

        RatioHeight = Me.Height / 基準FormHeight
        PictureBox2.Height = PictureBox2.Height * RatioHeight
        PictureBox3.Height = PictureBox2.Height
        VScrollBar1.Height = PictureBox2.Height
        PictureBox4.Top = PictureBox2.Top + PictureBox2.Height
        PictureBox4.Height = Me.Height - PictureBox2.Top - PictureBox2.Height - 40

        基準FormHeight = Me.Height
        Clickday = False

    End Sub

    Private Sub 月別表示カレンダー_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Resizing is skipped while firstload is set or while any of the three picture boxes has
        ' zero width.
        If firstload Or PictureBox1.Width = 0 Or PictureBox2.Width = 0 Or PictureBox3.Width = 0 Then Exit Sub
        ResizeSosa()
        カレンダー表示()
    End Sub

    ''' <summary>
    ''' Counts projects listed in EntryPJIndex (1 to its upper bound) whose group is in
    ''' GroupSelectList, or any project when the list's first item is selected, that have a date
    ''' inside the 42 displayed cells. The count builds up in the function name, so the result is 0
    ''' when nothing matches.
    ''' </summary>
    Private Function GetTukiPjsu() As Integer
        Dim mYear, mMonth As Integer


        Dim i, Tstart As Integer
        Dim startDATE As Date
        Dim Tjrg As Date

        Dim StartSerial As Date
        Dim FID As Integer

        mYear = CInt(NumericUpDown1.Value)
        mMonth = CInt(NumericUpDown2.Value)

        '表示中の月の初日
        Dim StartMDY As Date = DateSerial(mYear, mMonth, 1)

        '開始曜日
        Dim StartWeekday As Integer = Weekday(StartMDY, FirstDayOfWeek.Sunday)

        'シリアル日付
        StartSerial = StartMDY.AddDays(-StartWeekday)

        For FID = 1 To UBound(EntryPJIndex)

            i = EntryPJIndex(FID)

            If GroupSelectList.Items.IndexOf(wp3group(PjSiwakeData(i, 1))) > -1 Or GroupSelectList.GetSelected(0) Then
                For Tstart = 1 To PjSiwakeDatasu(i)
                    Tjrg = CDate(PjZissibi(i))
                    ' Entries whose planned date contains "*" are skipped; otherwise the start
                    ' date is the first 10 characters of wp3Syoribi when that is filled, else the
                    ' planned date.
                    If InStr(wp3Sagyoyoteibi(PjSiwakeData(i, Tstart)), "*") = 0 Then
                        If wp3Syoribi(PjSiwakeData(i, Tstart)) = "" Then
                            startDATE = CDate(wp3Sagyoyoteibi(PjSiwakeData(i, Tstart)))
                        Else
                            startDATE = CDate(Mid(wp3Syoribi(PjSiwakeData(i, Tstart)), 1, 10))
                        End If
                        ' The window (StartSerial, StartSerial + 42] covers exactly the cells i =
                        ' 1 to 42 in GetYMD, and DateValue of the string drops any time part. Exit
                        ' For counts each project at most once even when several of its entries
                        ' match.
                        If (DateValue(CStr(Tjrg)) > StartSerial And DateValue(CStr(Tjrg)) <= StartSerial.AddDays(42)) Or _
                             (DateValue(CStr(startDATE)) > StartSerial And DateValue(CStr(startDATE)) <= StartSerial.AddDays(42)) Then
                            GetTukiPjsu += 1
                            Exit For
                        End If

                    End If
                Next
            End If
        Next

    End Function

    Private Sub PictureBox4_Lostfocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.LostFocus
        Clickday = False
    End Sub

    Private Sub ToolStripComboBox2_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox2.MouseEnter
        ToolStripComboBox2.DroppedDown = True
    End Sub

    Private Sub ToolStripComboBox2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox2.MouseLeave
        ToolStripComboBox2.DroppedDown = False
    End Sub

    ''' <summary>
    ''' Saves the form's width, height and desktop position under the current user's key named by
    ''' RegistryKeyName(); CreateSubKey opens the key or creates it. The values are boxed Integers,
    ''' so they are stored as DWORDs.
    ''' </summary>
    Private Sub RegistrySet()
        Dim reg As RegistryKey = Registry.CurrentUser.CreateSubKey(RegistryKeyName())

        Dim keyData As Integer

        keyData = Me.Width
        reg.SetValue("carenderWidth", CObj(keyData))
        keyData = Me.Height
        reg.SetValue("carenderHeight", CObj(keyData))
        keyData = Me.DesktopLocation.Y
        reg.SetValue("月別表示画面Top", CObj(keyData))
        keyData = Me.DesktopLocation.X
        reg.SetValue("月別表示画面Left", CObj(keyData))

        reg.Close()
    End Sub

    Private Sub 定型データ表示設定ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 定型データ表示設定ToolStripMenuItem.Click
        定型データ設定編集.ShowDialog()

        ' Redraws after the settings dialog only when カレンダー描画省略 is set.
        If カレンダー描画省略 Then
            カレンダー表示()
        End If
    End Sub

    Private Sub 追加編集ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 追加編集ToolStripMenuItem1.Click
        ' When XX and YY are both zero the memo dialog opens on today; otherwise it opens on the
        ' date of the cell at that point.
        If XX = 0 And YY = 0 Then
            TargetYMDserial = Today()
        Else
            TargetYMDserial = GetYMD(XX, YY)
        End If

        メモ追加編集.ShowDialog()
        Clickday = False
        カレンダー表示()

    End Sub

    Private Sub 検索ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 検索ToolStripMenuItem1.Click

        ' The search menu works as a toggle: an open result list is hidden; otherwise the search
        ' panel is raised with an empty, focused ComboBox1.
        If ListBox1.Visible = True Then
            ListBox1.Visible = False
        Else
            Panel1.BringToFront()
            Panel1.Visible = True
            ComboBox1.Text = ""
            ComboBox1.Select()
        End If

    End Sub



    ''' <summary>
    ''' Enter commits TextBox1 and Escape discards it. In MemoTextEdit mode the text overwrites the
    ''' memo chosen by メモのテキスト編集 (TukigotoMemoIndex); in any other mode a non-empty text becomes a
    ''' new memo on TargetYMDserial; an empty text just closes the box. Each Enter path ends by
    ''' clearing the mode, setting wp3datachange and redrawing.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            Clickday = True
            If TextBox1.Text = "" Then
                TextBox1.Visible = False
                Label1.Visible = False
                MemoCopyMove = ""
            Else
                If TextBox1.Text <> Nothing And MemoCopyMove <> "MemoTextEdit" Then
                    Clickday = True
                    NewMemoEntryHyozi()
                ElseIf MemoCopyMove = "MemoTextEdit" Then
                    TukigotoMemoText(TukigotoMemoIndex) = TextBox1.Text
                    TextBox1.Visible = False
                    TargetYMDserial = BasisYMDserial
                    カレンダー表示()
                End If
            End If
            MemoCopyMove = ""
            wp3datachange = True
            カレンダー表示()
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape discards the typed text and leaves the memo arrays untouched.
            TextBox1.Text = ""
            MemoCopyMove = ""
            TextBox1.Visible = False

        End If
    End Sub

    ''' <summary>
    ''' Appends one memo. The count grows first and is then used as the new slot, which keeps the
    ''' eight parallel TukigotoMemo arrays at the same upper bound, Tukigotomemolabelsu; ReDim
    ''' Preserve keeps the earlier entries. The date parts come from TargetYMDserial and the text
    ''' from TextBox1, so callers set both before calling. The font fields copy the current
    ''' TukigotoMemoFont settings.
    ''' </summary>
    Private Sub NewMemoEntryHyozi()
        Tukigotomemolabelsu += 1
        ReDim Preserve TukigotoMemoYear(Tukigotomemolabelsu)
        ReDim Preserve TukigotoMemoMonth(Tukigotomemolabelsu)
        ReDim Preserve TukigotoMemoDay(Tukigotomemolabelsu)
        ReDim Preserve TukigotoMemoText(Tukigotomemolabelsu)
        ReDim Preserve TukigotoMemoTextFontName(Tukigotomemolabelsu)
        ReDim Preserve TukigotoMemoTextFontSize(Tukigotomemolabelsu)
        ReDim Preserve TukigotoMemoTextFontStyle(Tukigotomemolabelsu)
        ReDim Preserve TukigotoMemoTextFontColor(Tukigotomemolabelsu)

        TukigotoMemoYear(Tukigotomemolabelsu) = Year(TargetYMDserial)
        TukigotoMemoMonth(Tukigotomemolabelsu) = Month(TargetYMDserial)
        TukigotoMemoDay(Tukigotomemolabelsu) = DateAndTime.Day(TargetYMDserial)
        TukigotoMemoText(Tukigotomemolabelsu) = TextBox1.Text

        TukigotoMemoTextFontName(Tukigotomemolabelsu) = TukigotoMemoFontName
        TukigotoMemoTextFontSize(Tukigotomemolabelsu) = TukigotoMemoFontSize
        TukigotoMemoTextFontStyle(Tukigotomemolabelsu) = TukigotoMemoFontStyle
        TukigotoMemoTextFontColor(Tukigotomemolabelsu) = TukigotoMemoFontColor

        TextBox1.Text = Nothing
        TextBox1.Visible = False
        カレンダー表示()
        MemoCopyMove = ""
        Label7.Visible = False
        wp3datachange = True

    End Sub


    ''' <summary>
    ''' Switches to the list-style calendar on the shown year and month, keeping TargetYMDserial's
    ''' day. DateSerial rolls an excess day forward, so day 31 in a 30-day month becomes the 1st of
    ''' the next month.
    ''' </summary>
    Private Sub 表示変更ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 表示変更ToolStripMenuItem.Click
        ChangeFromCmb = False
        Clickday = True
        TargetYMDserial = DateSerial(CInt(NumericUpDown1.Value), CInt(NumericUpDown2.Value), TargetYMDserial.Day)
        一覧表形式Calendar.Show()
        Me.Hide()
        ' Mono: when a form opened with ShowDialog (a start calendar) hides, its ShowDialog ends but
        ' leaves the windows it disabled disabled; ending it by DialogResult enables them as Windows does.
        If Modal Then DialogResult = DialogResult.Cancel
    End Sub


    ''' <summary>
    ''' Prints the calendar in landscape. The dialog allows only whole-document printing, and two
    ''' Yes/No prompts then set the shared flags Memoprint and TeikeiDataPrint. Memoprint is set
    ''' only on Yes here, so a No keeps whatever value it already had.
    ''' </summary>
    Private Sub カレンダー印刷ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles カレンダー印刷ToolStripMenuItem.Click

        Dim i As Integer
        Dim Dresult As DialogResult

        PrintDocument1.DefaultPageSettings.Landscape = True
        With PrintDialog1
            .AllowPrintToFile = False
            .AllowSelection = False
            .AllowSomePages = False
            .Document = PrintDocument1
            .ShowNetwork = False
            .PrinterSettings.DefaultPageSettings.Landscape = True
        End With
        Dresult = PrintDialog1.ShowDialog()
        If Dresult = Windows.Forms.DialogResult.OK Then
            Dim result As DialogResult = MessageBox.Show("メモ内容も印刷しますか", "メモ印刷", MessageBoxButtons.YesNo, _
                MessageBoxIcon.Question, _
                MessageBoxDefaultButton.Button1)
            If result = Windows.Forms.DialogResult.Yes Then
                Memoprint = True
            End If
            result = MessageBox.Show("定型データ内容も印刷しますか", "定型データ印刷", MessageBoxButtons.YesNo, _
                MessageBoxIcon.Question, _
                MessageBoxDefaultButton.Button1)
            If result = Windows.Forms.DialogResult.Yes Then
                TeikeiDataPrint = True
            Else
                TeikeiDataPrint = False
            End If
            Dim p As System.Drawing.Printing.PaperSize

            ' A4 is chosen when the printer lists it; otherwise the page keeps its current paper
            ' size.
            For Each p In PrintDocument1.PrinterSettings.PaperSizes
                If p.Kind = Drawing.Printing.PaperKind.A4 Then
                    PrintDocument1.DefaultPageSettings.PaperSize = p
                    Exit For
                End If
            Next

            ' From here runtime errors are passed over, so a failing step in applying the settings
            ' or printing produces no message.
            On Error Resume Next

            '印刷設定オブジェクトを指定
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            ' Landscape is set again after the dialog's printer settings are applied to the
            ' document.
            PrintDocument1.DefaultPageSettings.Landscape = True
            PrintDocument1.Print()
        End If

    End Sub

    ''' <summary>
    ''' Shortens Label6.Text so the label fits a day cell of width OneDayWidth, and returns the
    ''' shortened text; it returns Nothing when the label already fits. Each pass keeps the first i
    ''' characters and appends "…": "ABCDE" becomes "ABCDE…", then "ABCD…", then "ABC…", stopping
    ''' once Label6.Width is below OneDayWidth. Label6.Text is left shortened, and the test depends
    ''' on the label's width following its text.
    ''' </summary>
    Private Function GetPrintString(ByVal OneDayWidth) As String

        GetPrintString = Nothing
        If OneDayWidth < Label6.Width Then
            For i As Integer = Len(Label6.Text) To 1 Step -1
                Label6.Text = Mid(Label6.Text, 1, i) & "…"

                If Label6.Width < OneDayWidth Then
                    Exit For
                End If
            Next
            GetPrintString = Label6.Text
        End If
    End Function

    ''' <summary>
    ''' A right click closes the search list and panel, and a plain left click raises the list. A
    ''' Shift+left click stores the point in XX and YY, which then hold ListBox1 coordinates.
    ''' </summary>
    Private Sub ListBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDown
        If e.Button = MouseButtons.Right Then
            ListBox1.Visible = False
            Panel1.Visible = False
            Exit Sub
        ElseIf e.Button = MouseButtons.Left And _
               Control.ModifierKeys = Keys.None Then

            ListBox1.BringToFront()
        ElseIf e.Button = MouseButtons.Left And _
            Control.ModifierKeys = Keys.Shift Then
            XX = e.X
            YY = e.Y
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Pastes clipboard text as a new memo on the cell at the stored XX, YY; NewMemoEntryHyozi
    ''' reads both the TextBox1 text and the TargetYMDserial set here.
    ''' </summary>
    Private Sub クリップボードからの貼付けToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles クリップボードからの貼付けToolStripMenuItem.Click
        TextBox1.Text = Clipboard.GetText

        TargetYMDserial = GetYMD(XX, YY)
        NewMemoEntryHyozi()

    End Sub

    ''' <summary>
    ''' Does nothing during firstload. Before switching, the owned views are detached and WorkCheck
    ''' becomes the owner. Index 0 closes this form with ChangeFromCmb cleared, and indexes 1 and 2
    ''' show the other views. The wait cursor set here is not restored in this method.
    ''' </summary>
    Private Sub ToolStripComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox2.SelectedIndexChanged

        If firstload = False Then

            ChangeFromCmb = True
            Me.RemoveOwnedForm(一覧表形式Calendar)
            Me.RemoveOwnedForm(Nenkankeikaku)
            Me.RemoveOwnedForm(過去年参照)
            Me.Owner = WorkCheck
            Me.Cursor = Cursors.WaitCursor

            Select Case ToolStripComboBox2.SelectedIndex
                Case 0
                    ChangeFromCmb = False
                    Me.Close()
                Case 1
                    Nenkankeikaku.Show()
                Case 2
                    過去年参照.Show()
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Copy mode puts the memo under YY in the cell at BasisYMDserial on the clipboard, and Label7
    ''' marks the cell. A result of 0 means there is no memo there, so the mode ends and the
    ''' clipboard is emptied. Any error resets the mode and hides the marker.
    ''' </summary>
    Private Sub メモをコピーして貼り付けToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles メモをコピーして貼り付けToolStripMenuItem.Click
        MemoCopyMove = "MemoCopy"
        On Error GoTo L0
        TargetYMDserial = BasisYMDserial
        TukigotoMemoIndex = GetTukigotoMemoIndex(YY)
        If TukigotoMemoIndex = 0 Then
            MemoCopyMove = ""
            Clipboard.Clear()
            Exit Sub
        End If
        Clipboard.SetText(TukigotoMemoText(TukigotoMemoIndex))
        MemoCopyMoveMode()
        PictureBox4.Select()
        Exit Sub

L0:
        MemoCopyMove = ""
        Label7.Visible = False
    End Sub



    ''' <summary>
    ''' The source of a pending move, its index and original text, read by the cancel handler to put
    ''' the text back.
    ''' </summary>
    Private MoveSourceIndex As Integer
    Private MoveSourceText As String = ""

    ''' <summary>
    ''' Move mode follows the copy handler's steps and then blanks the source text; errors reset the
    ''' mode and hide Label7 through L0.
    ''' </summary>
    Private Sub メモを他の日に移動ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles メモを他の日に移動ToolStripMenuItem.Click
        MemoCopyMove = "MemoMove"
        On Error GoTo L0
        TargetYMDserial = BasisYMDserial
        TukigotoMemoIndex = GetTukigotoMemoIndex(YY)
        Clipboard.SetText(TukigotoMemoText(TukigotoMemoIndex))
        ' A move blanks the source memo at once; its index and text are kept so that cancelling
        ' restores it.
        MoveSourceIndex = TukigotoMemoIndex
        MoveSourceText = TukigotoMemoText(TukigotoMemoIndex)
        TukigotoMemoText(TukigotoMemoIndex) = ""
        MemoCopyMoveMode()
        PictureBox4.Select()
        Exit Sub
L0:
        MemoCopyMove = ""
        Label7.Visible = False
    End Sub

    ''' <summary>
    ''' Places Label7 at the top-left corner of the selected cell: the column is (Calendarday - 1)
    ''' Mod 7 and the row is YY divided by the row height. With Calendarday 10 and 100-pixel rows at
    ''' YY = 250, that is column 2 and row 2, counting from zero. The method depends on Calendarday
    ''' having been set by GetTukigotoMemoIndex.
    ''' </summary>
    Private Sub MemoCopyMoveMode()
        Dim TDayWidth As Integer
        Dim THeight As Integer

        TDayWidth = (PictureBox4.Width - 3) / 7
        THeight = (PictureBox4.Height - 3) / 6

        Label7.Left = (Int((Calendarday - 1) Mod 7)) * TDayWidth + PictureBox4.Left + 2
        Label7.Top = (Int(YY / THeight)) * THeight + PictureBox4.Top + 2
        Label7.Text = "MemoCopy"
        Label7.BringToFront()
        Label7.Visible = True
    End Sub

    ''' <summary>
    ''' Cancels copy or move mode; in move mode the blanked source text is restored from
    ''' MoveSourceIndex and MoveSourceText.
    ''' </summary>
    Private Sub キャンセルToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles キャンセルToolStripMenuItem.Click
        If MemoCopyMove = "MemoMove" Then
            TukigotoMemoText(MoveSourceIndex) = MoveSourceText
        End If
        MemoCopyMove = Nothing
        Label7.Visible = False
        カレンダー表示()
    End Sub

    ''' <summary>
    ''' Deletion blanks the memo text instead of removing its array slot, so the indexes of other
    ''' memos do not shift. A 0 index or an error ends through L0 without any change.
    ''' </summary>
    Private Sub メモの削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles メモの削除ToolStripMenuItem.Click
        MemoCopyMove = "MemoDel"
        On Error GoTo L0
        TargetYMDserial = BasisYMDserial
        TukigotoMemoIndex = GetTukigotoMemoIndex(YY)
        If TukigotoMemoIndex = 0 Then GoTo L0
        TukigotoMemoText(TukigotoMemoIndex) = ""
        カレンダー表示()
        MemoCopyMove = ""
        wp3datachange = True
        Exit Sub
L0:
        MemoCopyMove = ""
        Label7.Visible = False

    End Sub

    ''' <summary>
    ''' Opens TextBox1 over the clicked point, holding the memo's text for editing; pressing Enter
    ''' in TextBox1_KeyDown writes the text back. Unlike the copy, move and delete handlers, this
    ''' one uses TargetYMDserial as it stands rather than resetting it to BasisYMDserial. A blank
    ''' memo ends edit mode at once.
    ''' </summary>
    Private Sub メモのテキスト編集ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles メモのテキスト編集ToolStripMenuItem.Click

        MemoCopyMove = "MemoTextEdit"
        On Error GoTo L0
        TukigotoMemoIndex = GetTukigotoMemoIndex(YY)
        TextBox1.Text = TukigotoMemoText(TukigotoMemoIndex)
        If TextBox1.Text = "" Then
            MemoCopyMove = ""
            Exit Sub
        End If
        TextBox1.Left = PictureBox4.Left + XX
        TextBox1.Top = PictureBox4.Top + YY
        ' The box is sized at 14 pixels per character, so a 10-character memo gets a 140-pixel
        ' box.
        TextBox1.Width = TukigotoMemoText(TukigotoMemoIndex).Length * 14
        TextBox1.BringToFront()
        TextBox1.Visible = True
        TextBox1.Select()
        Exit Sub
L0:
        MemoCopyMove = ""
        Label7.Visible = False
    End Sub

    ''' <summary>
    ''' Builds the display text for yearly entry nt from the years elapsed. Zero years returns
    ''' 年表示テキスト(nt); for a positive count the wording depends on 年表示DataType(nt). A negative count
    ''' or any other type returns an empty string. StrConv with Wide turns the number into
    ''' full-width digits.
    ''' </summary>
    Public Function Get年TargetString(ByVal nt, ByVal 経過年) As String

        Get年TargetString = ""
        If 経過年 = 0 Then
            Get年TargetString = 年表示テキスト(nt)
        ElseIf 経過年 > 0 Then
            If 年表示DataType(nt) = "年忌法要" Then
                ' Each listed year count maps to a fixed memorial label numbered one above 経過年,
                ' except the first; for example, 6 gives 七回忌 and 49 gives 五十回忌. Any other count
                ' appends the full-width year count to a fixed phrase.
                Select Case 経過年
                    Case 1
                        Get年TargetString = 付加表示文字列(nt) & "…一周忌"
                    Case 2
                        Get年TargetString = 付加表示文字列(nt) & "…三回忌"
                    Case 6
                        Get年TargetString = 付加表示文字列(nt) & "…七回忌"
                    Case 12
                        Get年TargetString = 付加表示文字列(nt) & "…十三回忌"
                    Case 16
                        Get年TargetString = 付加表示文字列(nt) & "…十七回忌"
                    Case 22
                        Get年TargetString = 付加表示文字列(nt) & "…二十三回忌"
                    Case 26
                        Get年TargetString = 付加表示文字列(nt) & "…二十七回忌"
                    Case 32
                        Get年TargetString = 付加表示文字列(nt) & "…三十三回忌"
                    Case 36
                        Get年TargetString = 付加表示文字列(nt) & "…三十七回忌"
                    Case 49
                        Get年TargetString = 付加表示文字列(nt) & "…五十回忌"
                    Case Else
                        Get年TargetString = 付加表示文字列(nt) & "…逝去後" & StrConv(経過年, VbStrConv.Wide) & "年経ちました"
                End Select
            ElseIf 年表示DataType(nt) = "誕生日" Then
                Get年TargetString = 付加表示文字列(nt) & " " & StrConv(経過年, VbStrConv.Wide) & "歳の誕生日です"
            ElseIf 年表示DataType(nt) = "記念日" Then
                Get年TargetString = 年表示テキスト(nt) & " " & StrConv(経過年, VbStrConv.Wide) & 付加表示文字列(nt)
            ElseIf 年表示DataType(nt) = "その他" Then
                Get年TargetString = 付加表示文字列(nt)
            End If
        End If

    End Function

End Class

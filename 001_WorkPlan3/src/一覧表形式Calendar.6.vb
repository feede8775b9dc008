' Handles mouse, menu and button input on the calendar list form: it picks a day from a click on
' PictureBox1, and it adds, edits, copies, moves and deletes the day memos kept in the parallel
' TukigotoMemo arrays. Button4's caption acts as the view flag: "２週間表示へ" means the month list
' (three ten-day columns, redrawn by 一覧表示), and any other caption means the two-week view (two
' seven-day columns from HyoziStartDay, redrawn by DualWeek一覧表示). Every geometry helper branches
' on that caption. MouseDown stores the click position XX/YY, TargetYMDserial and BasisYMDserial
' in shared fields, and the memo menu handlers read them later to find the memo under the pointer.
' MemoCopyMove carries a pending copy or move from a menu item to the next PictureBox1 click, and
' Label7 marks the source day until that operation ends.
Partial Public Class 一覧表形式Calendar
    Inherits System.Windows.Forms.Form


    Private Sub 追加編集ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 追加編集ToolStripMenuItem1.Click
        メモ追加編集.ShowDialog()

        カレンダー描画省略 = True
        If Button4.Text = "２週間表示へ" Then
            一覧表示()
        Else
            DualWeek一覧表示()
        End If
        ' This resets the click flag after the dialog so the next redraw does not treat the day as
        ' freshly clicked.
        Clickday = False
    End Sub

    Private Sub 検索ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 検索ToolStripMenuItem1.Click
        ' The item works as a toggle: if either the search panel or its result list is showing,
        ' both are hidden; otherwise the panel opens with an empty combo box that has focus.
        If Panel1.Visible = True Or ListBox1.Visible = True Then
            ListBox1.Visible = False
            Panel1.Visible = False
            Exit Sub
        End If
        Panel1.BringToFront()
        Panel1.Visible = True
        ComboBox1.Text = vbNullString

        ComboBox1.Select()
    End Sub
    ''' <summary>
    ''' The three ranges cover every day of month, so the incoming indentwidth is always replaced.
    ''' Each ten-day column adds 72 plus one column width: with onedaywidth 200, day 15 gives 144 +
    ''' 200 = 344.
    ''' </summary>
    Private Function GetIndentWidth(ByVal Calendarday As Date, ByVal onedaywidth As Integer, ByVal indentwidth As Integer) As Integer
        If Calendarday.Day < 11 Then
            indentwidth = 72
        ElseIf Calendarday.Day > 10 And Calendarday.Day < 21 Then
            indentwidth = 144 + onedaywidth
        ElseIf Calendarday.Day > 20 Then
            indentwidth = 216 + onedaywidth * 2
        End If

        Return indentwidth
    End Function

    Private Function GetIndentheight(ByVal Calendarday As Date, ByVal indentheight As Integer) As Integer
        ' The row is computed only in the month list; in the two-week view the caller's value
        ' comes back unchanged.
        If Button4.Text = "２週間表示へ" Then
            If Calendarday.Day < 11 Then
                indentheight = Calendarday.Day
            ElseIf Calendarday.Day > 10 And Calendarday.Day < 21 Then
                indentheight = Calendarday.Day - 10
            ElseIf Calendarday.Day > 20 Then
                ' The third column holds days 21 to 31, so the row number reaches 11 for day 31.
                indentheight = Calendarday.Day - 20
            End If
        End If

        Return indentheight
    End Function

    ''' <summary>
    ''' The result is also stored in the shared TargetYMDserial. Negative or fractional pixel values
    ''' are floored by Int.
    ''' </summary>
    Private Function GetClickDay(ByVal XX As Integer, ByVal YY As Integer) As Date
        Dim NanwekenmeDayClicked As Integer
        Dim Kichitonanweke As Integer
        Dim Nan As Integer
        ' Month list example: width 900 and XX 350 give column Int(350/300) = 1; a click 2.5
        ' day-heights below the title gives row 3; the day is 1*10 + 3 = 13. DateSerial rolls a
        ' day past the month's end into the next month.
        If Button4.Text = "２週間表示へ" Then
            NanwekenmeDayClicked = Int(XX / (PictureBox1.Width / 3))
            Nan = Int((YY - 列タイトル高) / OneDayheight) + 1
            Kichitonanweke = NanwekenmeDayClicked * 10 + Nan
            TargetYMDserial = DateSerial(ynen, mtuki, Kichitonanweke)
            Return TargetYMDserial

        ElseIf Button4.Text = "月毎表示へ" Then
            ' Two-week example: a click in the right half, 3.2 day-heights below the title, gives
            ' Nan 3 and HyoziStartDay + 10. The left column counts from 0 here, with no +1.
            NanwekenmeDayClicked = Int(XX / (PictureBox1.Width / 2))
            Nan = Int((YY - 列タイトル高) / OneDayheight)
            If NanwekenmeDayClicked = 0 Then
                TargetYMDserial = HyoziStartDay.AddDays(Nan)
            Else
                TargetYMDserial = HyoziStartDay.AddDays(Nan + 7)
            End If

        End If

        Return TargetYMDserial
    End Function

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        ' Any open in-place editor is discarded on every click, before the click is interpreted.
        TextBox1.Visible = False
        TextBox1.Text = vbNullString

        ' XX and YY are class fields. The memo menu handlers reuse them to locate the memo line
        ' under the pointer, so they must reflect the last click on the picture.
        XX = e.X
        YY = e.Y
        Clickday = True
        TargetYMDserial = GetClickDay(XX, YY)

        If Button4.Text = "２週間表示へ" Then
            一覧表示()
        Else
            DualWeek一覧表示()
        End If

        ' With no pending copy or move, the clicked day becomes the source day for the memo menu
        ' items. Shift+Left, alone without other modifiers, opens TextBox1 at the click point for
        ' typing a new memo.
        If MemoCopyMove = vbNullString Then '貼付けの場合でないときはメモコピーの機能により基本データの日付を記録
            BasisYMDserial = TargetYMDserial
            If e.Button = MouseButtons.Left And ModifierKeys = Keys.Shift Then
                Clickday = True
                MemoCopyMove = "AddNewMemo"
                TargetYMDserial = GetClickDay(XX, YY)
                TextBox1.Left = XX + PictureBox1.Left
                TextBox1.Top = YY + PictureBox1.Top
                TextBox1.Text = Nothing
                TextBox1.Visible = True
                TextBox1.Select()
            End If
            ' Every non-paste click leaves the mode empty, including after Shift+Left.
            MemoCopyMove = vbNullString
            Exit Sub
        End If

        If MemoCopyMove = "MemoCopy" Then
            XX = e.X
            YY = e.Y
            TargetYMDserial = GetClickDay(XX, YY)
            ' A click on the source day itself ends the copy without writing anything.
            If BasisYMDserial = TargetYMDserial Then
                MemoCopyMove = Nothing
                Exit Sub
            Else
                TextBox1.Text = Clipboard.GetText
                ' The clipboard text becomes a new entry on the clicked day. NewMemoEntryHyozi
                ' also clears MemoCopyMove and hides Label7, which is why the Yes branch below
                ' sets them again.
                NewMemoEntryHyozi()
            End If

            If Button4.Text = "２週間表示へ" Then
                一覧表示()
            Else
                DualWeek一覧表示()
            End If

            Dim result As MsgBoxResult
            result = MsgBox("この同じメモデータを続けてコピーしますか", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            Clickday = True
            If result = MsgBoxResult.No Then
                TargetYMDserial = GetClickDay(e.X, e.Y)
                MemoCopyMove = vbNullString
                Clipboard.Clear()
                Label7.Visible = False
            ElseIf result = MsgBoxResult.Yes Then
                MemoCopyMove = "MemoCopy"
                Label7.Visible = False
                TargetYMDserial = GetClickDay(e.X, e.Y)
                BasisYMDserial = TargetYMDserial

                GetTextLabelIti()
                Label7.Text = "MemoCopy"
                Label7.BringToFront()
                Label7.Visible = True
            End If
            If Button4.Text = "２週間表示へ" Then
                一覧表示()
            Else
                DualWeek一覧表示()
            End If

            Exit Sub
        End If

        If MemoCopyMove = "MemoMove" Then
            XX = e.X
            YY = e.Y
            TargetYMDserial = GetClickDay(XX, YY)
            ' The source text was already emptied by the move menu item. This step only writes the
            ' new entry on the target day.
            If BasisYMDserial = TargetYMDserial Then
                MemoCopyMove = Nothing
                Exit Sub
            Else
                TextBox1.Text = Clipboard.GetText
                NewMemoEntryHyozi()
            End If
            If Button4.Text = "２週間表示へ" Then
                一覧表示()
            Else
                DualWeek一覧表示()
            End If
            ' The move finishes here, so the clipboard is cleared and the marker is hidden.
            MemoCopyMove = vbNullString
            Clipboard.Clear()
            Label7.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' MouseDown has already run for this click, so the view is redrawn and the target day is set
    ''' again before the edit dialog opens.
    ''' </summary>
    Private Sub PictureBox1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDoubleClick

        XX = e.X
        YY = e.Y
        TargetYMDserial = GetClickDay(XX, YY)

        メモ追加編集.ShowDialog()
        If Button4.Text = "２週間表示へ" Then
            一覧表示()
        Else
            DualWeek一覧表示()
        End If
        Clickday = False
    End Sub
    Private Function GetPrintPageIndentWidth(ByVal Calendarday As Integer, ByVal OneDayWidth As Integer, ByVal indentwidth As Integer) As Integer
        If Calendarday < 11 Then
            indentwidth = 72
        ElseIf Calendarday > 10 AndAlso Calendarday < 21 Then
            indentwidth = 144 + OneDayWidth
        ElseIf Calendarday > 20 Then
            indentwidth = 216 + OneDayWidth * 2
        End If

        Return indentwidth
    End Function

    ''' <summary>
    ''' The day comes from the Calendarday member, not from a parameter. Unlike GetIndentheight, the
    ''' view mode is not checked. The untyped parameter is returned unchanged only if no branch
    ''' matches.
    ''' </summary>
    Private Function GetPrintPageIndentHeight(ByVal indentheight) As Integer
        If Calendarday.Day < 11 Then
            indentheight = Calendarday.Day
        ElseIf Calendarday.Day > 10 And Calendarday.Day < 21 Then
            indentheight = Calendarday.Day - 10
        ElseIf Calendarday.Day > 20 Then
            indentheight = Calendarday.Day - 20
        End If

        Return indentheight
    End Function

    Private Sub 一覧表形式Calendar_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Assigning the Double from / to Left converts it implicitly, so odd widths round. Button3
        ' sits 150 pixels right of the picture's centre line.
        Button3.Left = PictureBox1.Width / 2 + 150
        Button2.Top = MenuStrip1.Height + 2
        Button3.Top = Button2.Top

    End Sub
    Private Sub ToolStripComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripComboBox2.SelectedIndexChanged
        ' firstload suppresses this handler while the form sets values itself, as Button4_Click
        ' does.
        If firstload Then
            Exit Sub
        End If
        ' Owned links to the other calendar forms are dropped before one of them is shown, so
        ' hiding this form does not hide them too.
        ChangeFromCmb = True
        RemoveOwnedForm(月別表示カレンダー)
        RemoveOwnedForm(Nenkankeikaku)
        RemoveOwnedForm(過去年参照)
        Cursor = Cursors.WaitCursor
        Select Case ToolStripComboBox2.SelectedIndex

            Case 0
                ' Index 0 closes this form and does not count as a switch, so the DialogResult
                ' step below is skipped.
                ChangeFromCmb = False
                Close()
            Case 1
                Nenkankeikaku.Show()
                Me.Hide()


            Case 2
                過去年参照.Show()
                Me.Hide()

        End Select
        ' Mono: a hidden ShowDialog form leaves the windows it disabled disabled (see 表示変更).
        If Modal AndAlso ChangeFromCmb Then DialogResult = DialogResult.Cancel

    End Sub
    Private Sub ListBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox1.KeyDown
        If e.KeyCode = Keys.Escape Then
            ListBox1.Visible = False

        End If
    End Sub

    Private Sub ListBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDown
        If e.Button = MouseButtons.Right Then
            ListBox1.Visible = False
            Panel1.Visible = False
            Exit Sub
        End If
        ' A Shift+Left press records the grab point for the drag in ListBox1_MouseMove. These
        ' writes overwrite the click position that the memo menu handlers read.
        If e.Button = MouseButtons.Left And ModifierKeys = Keys.None Then
            ListBox1.Visible = True
        ElseIf e.Button = MouseButtons.Left And ModifierKeys = Keys.Shift Then
            XX = e.X
            YY = e.Y
        End If

    End Sub
    Private Sub ListBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseMove
        If e.Button = MouseButtons.Left And ModifierKeys = Keys.Shift Then
            ' e.X is relative to the list, and the list moves with the pointer, so the grab point
            ' stays fixed in list coordinates. Each move shifts the list by the pointer's offset
            ' from that point.
            ListBox1.Left = ListBox1.Left - (XX - e.X)
            ListBox1.Top = ListBox1.Top - (YY - e.Y)
        End If
    End Sub

    Private Sub メモのテキスト編集ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles メモのテキスト編集ToolStripMenuItem.Click
        ' The mode stays MemoTextEdit while TextBox1 is shown, so its commit sees an edit rather
        ' than an add. Any runtime error jumps to L0, which clears the mode and the marker.
        MemoCopyMove = "MemoTextEdit"
        On Error GoTo L0

        TukigotoMemoIndex = GetTukigotoMemoIndex(YY)
        TextBox1.Text = TukigotoMemoText(TukigotoMemoIndex)

        ' Text that comes back empty means there is nothing to edit, so the mode is dropped.
        If TextBox1.Text = vbNullString Then
            MemoCopyMove = vbNullString
            Exit Sub
        End If

        TextBox1.Left = PictureBox1.Left + XX
        TextBox1.Top = PictureBox1.Top + YY
        TextBox1.BringToFront()
        TextBox1.Visible = True
        TextBox1.Select()

        Exit Sub
L0:
        MemoCopyMove = vbNullString
        Label7.Visible = False
    End Sub

    Private Sub メモをコピーして他の日に貼り付けToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles メモをコピーして他の日に貼り付けToolStripMenuItem.Click
        MemoCopyMove = "MemoCopy"
        On Error GoTo L0
        ' GetTukigotoMemoIndex resolves the line against TargetYMDserial, so the target is reset
        ' to the source day clicked last.
        TargetYMDserial = BasisYMDserial
        TukigotoMemoIndex = GetTukigotoMemoIndex(YY)
        ' Index 0 means the pointer was not on a memo line.
        If TukigotoMemoIndex = 0 Then
            MemoCopyMove = vbNullString
            Clipboard.Clear()
            Exit Sub
        End If

        Clipboard.SetText(TukigotoMemoText(TukigotoMemoIndex))

        GetTextLabelIti()
        Label7.Text = "MemoCopy"
        Label7.BringToFront()
        Label7.Visible = True
        ' Focus goes back to the picture, so the next click there is read by MouseDown as the
        ' paste point.
        PictureBox1.Select()
        Exit Sub
L0:     MemoCopyMove = vbNullString
        Label7.Visible = False
    End Sub

    ''' <summary>
    ''' Only the キャンセル item reads these fields, and only while the mode is still MemoMove.
    ''' </summary>
    Private MoveSourceIndex As Integer
    Private MoveSourceText As String = ""

    Private Sub メモを他の日に移動ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles メモを他の日に移動ToolStripMenuItem.Click
        MemoCopyMove = "MemoMove"
        On Error GoTo L0
        TukigotoMemoIndex = GetTukigotoMemoIndex(YY)
        If TukigotoMemoIndex = 0 Then GoTo L0
        Clipboard.SetDataObject(TukigotoMemoText(TukigotoMemoIndex))
        ' The source text is emptied here. The pasting click then writes a new entry from the
        ' clipboard; its index and text are kept so that cancelling restores it.
        MoveSourceIndex = TukigotoMemoIndex
        MoveSourceText = TukigotoMemoText(TukigotoMemoIndex)
        TukigotoMemoText(TukigotoMemoIndex) = ""
        GetTextLabelIti()
        Label7.Text = "MemoMove"
        Label7.BringToFront()
        Label7.Visible = True
        PictureBox1.Select()
        Exit Sub
L0:     MemoCopyMove = vbNullString
        Label7.Visible = False
    End Sub

    Private Sub メモの削除ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles メモの削除ToolStripMenuItem.Click
        MemoCopyMove = "MemoDel"
        TargetYMDserial = BasisYMDserial
        On Error GoTo L0
        TukigotoMemoIndex = GetTukigotoMemoIndex(YY)
        If TukigotoMemoIndex = 0 Then GoTo L0
        ' Deleting empties the text but keeps the slot, so memo indexes stay stable and the arrays
        ' never shrink.
        TukigotoMemoText(TukigotoMemoIndex) = ""

        If Button4.Text = "２週間表示へ" Then
            一覧表示()
        Else
            DualWeek一覧表示()
        End If
        MemoCopyMove = ""
        ' This marks the memo data as changed.
        wp3datachange = True
        Exit Sub
L0:     MemoCopyMove = vbNullString
        Label7.Visible = False
    End Sub

    Private Sub キャンセルToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles キャンセルToolStripMenuItem.Click
        If MemoCopyMove = "MemoMove" Then
            TukigotoMemoText(MoveSourceIndex) = MoveSourceText
        End If
        MemoCopyMove = Nothing
        Label7.Visible = False
        If Button4.Text = "２週間表示へ" Then
            一覧表示()
        Else
            DualWeek一覧表示()
        End If
    End Sub

    ''' <summary>
    ''' Label7 is placed over BasisYMDserial's cell, 5 pixels in from the cell edge. In the month
    ''' list, OneDayWidth is recalculated assuming three 72-pixel margins: a width of 816 gives 200.
    ''' Day 15 then gives column 1, a left offset of 72 + 200 = 272, and row 4.
    ''' </summary>
    Private Sub GetTextLabelIti()
        If Button4.Text = "２週間表示へ" Then
            OneDayWidth = (PictureBox1.Width - 216) / 3

            indentwidth = 72 * Int((BasisYMDserial.Day - 1) / 10) + Int((BasisYMDserial.Day - 1) / 10) * OneDayWidth
            indentheight = Int((BasisYMDserial.Day - 1) Mod 10) * OneDayheight
        Else

            ' In the two-week view, the stored OneDayWidth is used and the column is the week
            ' offset from HyoziStartDay. The row comes from Weekday, Sunday = 1, which matches the
            ' day offset because HyoziStartDay is set to a Sunday.
            indentwidth = 72 * Int(DateDiff(DateInterval.Day, HyoziStartDay, BasisYMDserial) / 7) + Int(DateDiff(DateInterval.Day, HyoziStartDay, BasisYMDserial) / 7) * OneDayWidth
            indentheight = (Weekday(BasisYMDserial) - 1) * OneDayheight '曜日一日の高さ

        End If

        Label7.Left = indentwidth + PictureBox1.Left + 5
        Label7.Top = indentheight + PictureBox1.Top + 列タイトル高 + 5
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        HyoziStartDay = HyoziStartDay.AddDays(-7)
        ' This keeps the target inside the 14-day window. With the start moved back to the 1st, a
        ' target on the 15th lies beyond the 14th and moves back to the 8th.
        If HyoziStartDay.AddDays(13) < TargetYMDserial Then
            TargetYMDserial = TargetYMDserial.AddDays(-7)
        End If
        DualWeek一覧表示()
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        HyoziStartDay = HyoziStartDay.AddDays(7)
        ' If the start has moved past the target, the target moves forward a week, so it stays
        ' inside the window.
        If HyoziStartDay > TargetYMDserial Then
            TargetYMDserial = TargetYMDserial.AddDays(7)
        End If
        DualWeek一覧表示()
    End Sub

    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        PictureBox1.Image = Nothing
        Clickday = False
        Label7.Visible = False


        If Button4.Text = "２週間表示へ" Then
            ' This subtracts Weekday - 1 days to get back to Sunday. A Wednesday has Weekday 4, so
            ' the start is three days earlier.
            HyoziStartDay = TargetYMDserial.AddDays(-Weekday(TargetYMDserial) + 1)
            一覧形式 = "２週間表示"
            DualWeek一覧表示()
        Else
            ' firstload is raised before the year and month controls are set; the view combo
            ' handler returns early while it is set.
            firstload = True
            NumericUpDown1.Value = TargetYMDserial.Year
            NumericUpDown2.Value = TargetYMDserial.Month

            一覧形式 = "月毎表示"
            一覧表示()
            Label18.Left = 516
        End If

    End Sub


    Private Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.Click
        '　「今日の２週間へ」ボタン
        HyoziStartDay = Today.AddDays(-Weekday(Today) + 1)
        TargetYMDserial = Today
        Clickday = False
        DualWeek一覧表示()
    End Sub
    Private Function GetTukigotoMemoIndex(ByVal YY) As Integer
        Dim MemoGyo As Integer
        TukigotoMemoIndex = 0

        If Button4.Text = "月毎表示へ" Then
            MemoGyo = (Int(Int((YY - 列タイトル高) Mod OneDayheight) / 13) + 1 - PJkankeigyosu(DateDiff(DateInterval.Day, HyoziStartDay, TargetYMDserial) + 1))
            ' When the pointer is on one of those leading lines, MemoGyo is 0 or less, and 0 (no
            ' memo) is returned.
            If MemoGyo > 0 Then TukigotoMemoIndex = 日毎メモIndex(DateDiff(DateInterval.Day, HyoziStartDay, TargetYMDserial) + 1, MemoGyo)
        Else
            MemoGyo = (Int(Int((YY - 列タイトル高) Mod OneDayheight) / 13) + 1 - PJkankeigyosu(TargetYMDserial.Day))
            If MemoGyo > 0 Then TukigotoMemoIndex = 日毎メモIndex(TargetYMDserial.Day, MemoGyo)
        End If
        Return TukigotoMemoIndex
    End Function

    ''' <summary>
    ''' This appends one memo to the end of the eight parallel arrays, which must all grow together.
    ''' The count rises first, so new entries start at index 1 and slot 0 stays reserved, as the
    ''' array comment says.
    ''' </summary>
    Private Sub NewMemoEntryHyozi()

        Tukigotomemolabelsu += 1

        Clickday = False
        ' The date is resolved again from the stored click position, not taken from the caller.
        TargetYMDserial = GetClickDay(XX, YY)
        ReDim Preserve TukigotoMemoYear(Tukigotomemolabelsu) '0番は台帳用に確保済み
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

        ' Copy and move take the text from the clipboard; any other mode takes what was typed in
        ' TextBox1.
        If MemoCopyMove = "MemoCopy" Or MemoCopyMove = "MemoMove" Then
            TukigotoMemoText(Tukigotomemolabelsu) = Clipboard.GetText
        Else
            TukigotoMemoText(Tukigotomemolabelsu) = TextBox1.Text
        End If

        ' The new memo takes the current default font settings, not those of a copied source.
        TukigotoMemoTextFontName(Tukigotomemolabelsu) = TukigotoMemoFontName
        TukigotoMemoTextFontSize(Tukigotomemolabelsu) = TukigotoMemoFontSize
        TukigotoMemoTextFontStyle(Tukigotomemolabelsu) = TukigotoMemoFontStyle
        TukigotoMemoTextFontColor(Tukigotomemolabelsu) = TukigotoMemoFontColor

        TextBox1.Text = Nothing
        TextBox1.Visible = False
        MemoCopyMove = vbNullString
        Label7.Visible = False

        ' Clearing the mode and the marker here ends any paste; the flag marks the memo data as
        ' changed.
        wp3datachange = True

    End Sub


End Class

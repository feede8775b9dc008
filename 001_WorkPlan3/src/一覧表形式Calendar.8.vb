' Handles the list-style calendar form's context-menu, memo search and group-filter actions:
' pasting clipboard text as a new memo, changing a memo's font and colour, searching memo text and
' jumping to a hit, and choosing which groups are shown. Group choice runs through Panel2's
' GroupSelectList. GListIndexSelectedをGroupSelectListに表示 fills the list from the
' GListIndexSelected array, mouse clicks adjust the selection through GroupListSelect, and
' Button25 writes the selection back and redraws only when it changed. Each redraw calls 一覧表示 or
' DualWeek一覧表示, chosen by Button4's caption. MemoCopyMove is shared state that the font and colour
' edits set and then reset, and that Escape and the context menu also clear.
Partial Public Class 一覧表形式Calendar
    Inherits System.Windows.Forms.Form

    Private Sub クリップボードからメモの貼付けToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles クリップボードからメモの貼付けToolStripMenuItem.Click
        TextBox1.Text = Clipboard.GetText()
        ' The clipboard text is put in TextBox1 first, and the day is then resolved from the last
        ' click position, so the new-memo entry shows both.
        TargetYMDserial = GetClickDay(XX, YY)
        NewMemoEntryHyozi()
    End Sub

    Private Sub 表示グループの指定ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 表示グループの指定ToolStripMenuItem.Click

        If Panel2.Visible = False Then

            Panel2.Visible = True
            Panel2.BringToFront()
            GroupSelectListChange = False

            If GroupSetteiChange = True Then
                CheckBox1.Checked = True
            Else
                CheckBox1.Checked = False
            End If

            ' The list gets 15 pixels for each row from the upper bound of groupSyurui plus three;
            ' an upper bound of 4 gives 15 * 7 = 105.
            GroupSelectList.Height = 15 * (UBound(groupSyurui, 1) + 3)

            ' Panel2 is only grown to fit the list when there are more than two groups.
            If Groupsu > 2 Then

                Panel2.Height = GroupSelectList.Height + 15

            End If

            GListIndexSelectedをGroupSelectListに表示()

        Else

            Panel2.Visible = False

        End If

    End Sub

    Private Sub Button25_Click(sender As System.Object, e As System.EventArgs) Handles Button25.Click

        ' Keeps the selection from before the update so it can be compared with the refreshed
        ' array below.
        Dim TempGListIndexSelected(Groupsu + 1) As Boolean

        Array.Copy(GListIndexSelected, TempGListIndexSelected, Groupsu + 1)

        選択グループ名を表示し配列GListIndexSelectedを更新する()

        If GListIndexSelected.SequenceEqual(TempGListIndexSelected) = False Then

            GroupSelectListChange = True

        Else

            GroupSelectListChange = False

        End If


        ' A redraw happens only when the chosen groups differ. Clickday and firstload are set
        ' first so the view rebuilds as on a fresh load.
        If GroupSelectListChange Then

            Clickday = False
            firstload = True
            If Button4.Text = "２週間表示へ" Then
                一覧表示()
            ElseIf Button4.Text = "月毎表示へ" Then
                DualWeek一覧表示()
            End If

        End If

    End Sub

    Private Sub PictureBox1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles PictureBox1.KeyDown
        ' Escape cancels a pending memo copy or move by clearing its mode, the clipboard and the
        ' Label7 indicator.
        If e.KeyCode = Keys.Escape Then
            MemoCopyMove = ""
            Clipboard.Clear()
            Label7.Visible = False
        End If
    End Sub

    Private Sub ListBox1_DoubleClick(sender As Object, e As EventArgs) Handles ListBox1.DoubleClick
        ' The placeholder row shown when a search finds nothing has no date, so double-clicking it
        ' does nothing.
        If ListBox1.Items(0) <> "    ******該当データなし******" Then
            firstload = True
            ' Each result row starts with year/MM/dd as built in ComboBox1_KeyDown: the first 4
            ' characters are the year, characters 6-7 the month and the first 10 the full date.
            NumericUpDown1.Value = CInt(Strings.Left(ListBox1.SelectedItem, 4))
            NumericUpDown2.Value = CInt(Mid(ListBox1.SelectedItem, 6, 2))
            TargetYMDserial = DateValue(Strings.Left(ListBox1.SelectedItem, 10))
            If Button4.Text = "２週間表示へ" Then
                一覧表示()
            ElseIf Button4.Text = "月毎表示へ" Then
                DualWeek一覧表示()
            End If
            ListBox1.Visible = False
            firstload = False

        End If
    End Sub

    ''' <summary>
    ''' Item 0 is "All Group", items 1 to Groupsu are group names and item Groupsu+1 is "Only Memo".
    ''' Each item is added as a placeholder and then overwritten. "Only Memo" or "All Group", when
    ''' flagged, is selected alone and the other flags are cleared. Otherwise each group's flag is
    ''' mirrored.
    ''' </summary>
    Private Sub GListIndexSelectedをGroupSelectListに表示()

        GroupSelectList.Items.Clear()

        For i = 0 To Groupsu

            GroupSelectList.Items.Add(1)

            If i = 0 Then
                GroupSelectList.Items(0) = "All Group"
            Else
                GroupSelectList.Items(i) = groupSyurui(i)
            End If

        Next

        GroupSelectList.Items.Add(1)
        GroupSelectList.Items(Groupsu + 1) = "Only Memo"

        If GListIndexSelected(Groupsu + 1) Then

            GroupSelectList.SetSelected(Groupsu + 1, True)

            For i = 0 To Groupsu

                GroupSelectList.SetSelected(i, False)
                GListIndexSelected(i) = False

            Next

        ElseIf GListIndexSelected(0) Then

            GroupSelectList.SetSelected(0, True)

            For i = 1 To Groupsu + 1

                GroupSelectList.SetSelected(i, False)
                GListIndexSelected(i) = False

            Next

        Else

            For i = 1 To Groupsu
                If GListIndexSelected(i) Then
                    GroupSelectList.SetSelected(i, True)
                Else
                    GroupSelectList.SetSelected(i, False)
                End If

            Next

        End If

    End Sub

    Private Sub GroupSelectList_MouseClick(sender As Object, e As MouseEventArgs) Handles GroupSelectList.MouseClick
        Dim SelectIndex As Integer

        ' The row is found by dividing the click's Y by the item height and truncating; with
        ' 15-pixel items, Y = 47 gives 3.13, so row 3. Clicks below the last item are ignored.
        SelectIndex = CInt(Fix(e.Y / GroupSelectList.GetItemHeight(0)))
        If SelectIndex < GroupSelectList.Items.Count Then
            GroupListSelect(SelectIndex)
        End If

    End Sub

    ''' <summary>
    ''' Keeps "All Group" exclusive. Any click first deselects it, and clicking it again reselects
    ''' it and deselects everything else.
    ''' </summary>
    Private Sub GroupListSelect(SelectListIndex)

        If GroupSelectList.GetSelected(0) Then
            GroupSelectList.SetSelected(0, False)
        End If

        If SelectListIndex = 0 Then
            GroupSelectList.SelectedIndex = 0
            GroupSelectList.SetSelected(0, True)
            For i = 1 To GroupSelectList.Items.Count - 1
                GroupSelectList.SetSelected(i, False)
            Next
        Else
            GroupSelectList.SetSelected(0, False)
            GroupSelectList.SetSelected(SelectListIndex, True)
        End If

        ' An empty selection falls back to "All Group", so the filter never ends with nothing
        ' chosen.
        If GroupSelectList.SelectedItems.Count = 0 Then

            GListIndexSelected(0) = True
            GroupSelectList.SetSelected(0, True)
        End If

    End Sub


    ''' <summary>
    ''' Rewrites every flag from 0 to Groupsu+1 from the list's selection and shows the chosen names
    ''' in Label18, separated by spaces and trimmed.
    ''' </summary>
    Private Sub 選択グループ名を表示し配列GListIndexSelectedを更新する()

        Label18.Text = ""

        For i = 0 To Groupsu + 1

            If GroupSelectList.GetSelected(i) Then

                GListIndexSelected(i) = True

                Label18.Text += GroupSelectList.Items(i) & " "

            Else

                GListIndexSelected(i) = False

            End If

        Next

        Label18.Text = Trim(Label18.Text)

        Panel2.Visible = False

    End Sub

    Private Sub メモフォントカラー修正ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles メモフォントカラー修正ToolStripMenuItem.Click
        ' The success path also falls through to errHandler, so MemoCopyMove is reset on every
        ' exit, including errors.
        On Error GoTo errHandler
        TukigotoMemoIndex = GetTukigotoMemoIndex(YY)
        MemoCopyMove = "MemoFontColor"
        ' An alpha of 0 means the memo has no colour of its own, so the default memo font colour
        ' is offered.
        If TukigotoMemoTextFontColor(TukigotoMemoIndex).A = 0 Then
            ColorDialog1.Color = TukigotoMemoFontColor
        Else
            ColorDialog1.Color = Color.FromArgb(TukigotoMemoTextFontColor(TukigotoMemoIndex).A, TukigotoMemoTextFontColor(TukigotoMemoIndex).R, TukigotoMemoTextFontColor(TukigotoMemoIndex).G, TukigotoMemoTextFontColor(TukigotoMemoIndex).B)
        End If
        ColorDialog1.FullOpen = False
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TukigotoMemoTextFontColor(TukigotoMemoIndex) = ColorDialog1.Color
            ' Marks the data as modified. In this handler any caption other than the monthly one
            ' leads to the two-week redraw.
            wp3datachange = True
            If Button4.Text = "２週間表示へ" Then
                一覧表示()
            Else
                DualWeek一覧表示()
            End If

        End If

errHandler:
        MemoCopyMove = ""

    End Sub

    Private Sub Panel2_MouseDown(sender As Object, e As MouseEventArgs) Handles Panel2.MouseDown
        ' Reads the form's current MouseButtons state rather than e.Button.
        If MouseButtons = Windows.Forms.MouseButtons.Right Then
            Panel2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Measures with Label3. It cuts the text one character at a time and appends "…" until Label3
    ''' is narrower than OneDayWidth. Label3.Text is changed as a side effect. Text that already
    ''' fits returns Nothing, and if nothing fits the loop stops at one character plus "…".
    ''' </summary>
    Private Function GetPrintString(OneDayWidth) As String
        Dim PrintString As String
        PrintString = Nothing
        If OneDayWidth < Label3.Width Then

            For i As Integer = Len(Label3.Text) To 1 Step -1
                Label3.Text = Mid(Label3.Text, 1, i) + "…"
                If Label3.Width < OneDayWidth Then
                    Exit For
                End If
            Next
            PrintString = Label3.Text
        End If

        GetPrintString = PrintString
    End Function

    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) _
    Handles ContextMenuStrip1.Opening
        ' Opening the menu drops any pending copy or move mode.
        MemoCopyMove = Nothing

    End Sub

    Private Sub メモFont修正ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles メモFont修正ToolStripMenuItem.Click
        On Error GoTo errHandler
        TukigotoMemoIndex = GetTukigotoMemoIndex(YY)

        MemoCopyMove = "MemoFontNameSizeStyle"

        With FontDialog1
            .AllowScriptChange = True
            .AllowSimulations = True
            .AllowVectorFonts = True
            .AllowVerticalFonts = False
            .ShowEffects = True
        End With

        ' A memo with no stored font name starts from the default memo font.
        If TukigotoMemoTextFontName(TukigotoMemoIndex) = Nothing Then
            FontDialog1.Font = TukigotoMemoFont
        Else
            FontDialog1.Font = New Font(TukigotoMemoTextFontName(TukigotoMemoIndex), TukigotoMemoTextFontSize(TukigotoMemoIndex), TukigotoMemoTextFontStyle(TukigotoMemoIndex))
        End If

        ' The dialog is shown again until the size is 12 or less. Cancel jumps to errHandler,
        ' which skips saving and redrawing. CInt rounds the size, so 12.4 is accepted and stored
        ' as 12, while 12.6 becomes 13 and is rejected.
        Do
            If FontDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then GoTo errHandler
            If CInt(FontDialog1.Font.Size) > 12 Then

                MsgBox("データ表示数の関係から、12ポイント以下で指定してください。")
            Else
                TukigotoMemoTextFontName(TukigotoMemoIndex) = FontDialog1.Font.Name
                TukigotoMemoTextFontSize(TukigotoMemoIndex) = CInt(FontDialog1.Font.Size)
                TukigotoMemoTextFontStyle(TukigotoMemoIndex) = FontDialog1.Font.Style
                Exit Do
            End If

        Loop

        wp3datachange = True
        If Button4.Text = "２週間表示へ" Then
            一覧表示()
        Else
            DualWeek一覧表示()
        End If

errHandler:
        MemoCopyMove = ""
    End Sub

    Private Sub ComboBox1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyDown
        Dim FoundMemoIndex As Integer = 0
        If e.KeyCode = Keys.Return Then
            If ComboBox1.Text <> "" Then
                ListBox1.Items.Clear()
                ' ReDim without Preserve sizes the array to the old item count plus one and clears
                ' earlier entries. The term ends up at index Count-1, which is the new item's
                ' index or the last index if the term was already listed.
                ReDim MemoSerchString(ComboBox1.Items.Count)
                If ComboBox1.Items.IndexOf(ComboBox1.Text) < 0 Then ComboBox1.Items.Add(ComboBox1.Text)
                MemoSerchString(ComboBox1.Items.Count - 1) = ComboBox1.Text
                ListBox1.Visible = True
                ListBox1.BringToFront()
                ' Searches memos 1 to Tukigotomemolabelsu by case-insensitive ordinal substring.
                For i = 1 To Tukigotomemolabelsu
                    If TukigotoMemoText(i).IndexOf(ComboBox1.Text, StringComparison.OrdinalIgnoreCase) > -1 Then
                        FoundMemoIndex += 1
                        ' The year/MM/dd prefix plus four spaces is the layout that
                        ' ListBox1_DoubleClick parses back.
                        ListBox1.Items.Add(TukigotoMemoYear(i) & "/" & Format(TukigotoMemoMonth(i), "0#") & "/" & Format(TukigotoMemoDay(i), "0#") & Space(4) & TukigotoMemoText(i))
                    End If
                Next
                If FoundMemoIndex = 0 Then
                    ListBox1.Items.Add("    ******該当データなし******")
                Else
                    ' The last hit is preselected.
                    ListBox1.SelectedIndex = FoundMemoIndex - 1
                End If

            End If

        End If

    End Sub

    Private Sub Panel1_MouseDown(sender As Object, e As MouseEventArgs) Handles Panel1.MouseDown
        ' A right-click here, on ComboBox1 or on Label9 closes the search panel and its result
        ' list.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Panel1.Visible = False
            ListBox1.Visible = False
        End If
    End Sub

    Private Sub ComboBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles ComboBox1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Panel1.Visible = False
            ListBox1.Visible = False
        End If
    End Sub

    Private Sub Label9_MouseDown(sender As Object, e As MouseEventArgs) Handles Label9.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then
            Panel1.Visible = False
            ListBox1.Visible = False
        End If
    End Sub

    Private Sub メモ追加編集検索ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles メモ追加編集検索ToolStripMenuItem.Click

        ' Here this menu item only closes the search panel and list when either is open. When both
        ' are hidden it does nothing.
        If Panel1.Visible Or ListBox1.Visible Then
            ListBox1.Visible = False
            Panel1.Visible = False
        End If

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Panel2.Visible = False
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged

        ' Mirrors the box into GroupSetteiChange, which the group menu reads back when it reopens
        ' Panel2.
        If CheckBox1.Checked Then
            GroupSetteiChange = True
        Else
            GroupSetteiChange = False
        End If

    End Sub


End Class

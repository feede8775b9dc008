' This partial form class drives the monthly calendar's pop-up tools: a group filter panel (Panel2
' with GroupSelectList), a memo search box (ComboBox1 with the results in ListBox1), and menu
' items that restyle one memo's font. The group filter keeps its state in GListIndexSelected: the
' menu fills the list from that array, clicks change the selection through GroupListSelect, and
' Button25 writes the selection back and redraws only when it differs. Font edits write per-memo
' arrays at the index GetTukigotoMemoIndex(YY) returns, set wp3datachange and call カレンダー表示 to
' redraw.
Partial Public Class 月別表示カレンダー
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' XX and YY serve as the reference mouse position for Shift-dragging ListBox1, and YY also
    ''' picks which memo the font menu items act on.
    ''' </summary>
    Private XX, YY As Integer
    Private TukigotoMemoIndex As Integer
    ''' <summary>
    ''' Mode string: set to Nothing when the context menu opens, set to a font-edit name while a
    ''' dialog is open, and reset to "" afterwards or on Escape.
    ''' </summary>
    Private MemoCopyMove As String

    Friend WithEvents GroupSelectList As System.Windows.Forms.ListBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox

    Private Sub ListBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox1.KeyDown
        If e.KeyCode = Keys.Escape Then ListBox1.Visible = False
    End Sub

    Private Sub PictureBox4_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox4.MouseDoubleClick
        ' GetYMD turns the double-click position into the target date, the memo dialog edits that
        ' date modally, and the redraw then shows any change.
        TargetYMDserial = GetYMD(e.X, e.Y)
        メモ追加編集.ShowDialog()
        カレンダー表示()
    End Sub

    Private Sub ListBox1_MouseMove(sender As Object, e As MouseEventArgs) Handles ListBox1.MouseMove
        ' A Shift+left drag moves the list by the pointer's offset from XX/YY; with XX 10 and e.X
        ' 25, Left grows by 15.
        If ListBox1.Visible And e.Button = MouseButtons.Left And Control.ModifierKeys = Keys.Shift Then
            ListBox1.Left = ListBox1.Left - (XX - e.X)
            ListBox1.Top = ListBox1.Top - (YY - e.Y)
        End If
    End Sub

    Private Sub 表示グループの指定ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 表示グループの指定ToolStripMenuItem.Click
        ' The menu item toggles the panel, so a second click hides it without applying anything.
        If Panel2.Visible = False Then
            Panel2.Visible = True
            Panel2.BringToFront()
            ' The change flag is reset on each opening so Button25 starts from a clean state.
            GroupSelectListChange = False
            If GroupSetteiChange Then
                CheckBox1.Checked = True
            Else
                CheckBox1.Checked = False
            End If
            ' Each row is taken as 15 pixels; with UBound(groupSyurui) of 4 the list is 15 * 7 =
            ' 105 pixels tall.
            GroupSelectList.Height = (15 * (UBound(groupSyurui) + 3))
            ' The panel only grows with the list when there are more than two groups; otherwise it
            ' keeps its design height.
            If Groupsu > 2 Then Panel2.Height = GroupSelectList.Height + 15
            GListIndexSelectedをGroupSelectListに表示()
            'すでに選択されているグループにフォーカスを置く
        Else
            Panel2.Visible = False
            Exit Sub
        End If
    End Sub

    Private Sub Button25_Click(sender As Object, e As EventArgs) Handles Button25.Click
        ' The old flags are copied before the update so the SequenceEqual test below can tell
        ' whether the user changed anything.
        Dim GListIndexSelected2(Groupsu + 1) As Boolean
        System.Array.Copy(GListIndexSelected, GListIndexSelected2, Groupsu + 1)
        選択グループ名を表示し配列GListIndexSelectedを更新する()
        If GListIndexSelected.SequenceEqual(GListIndexSelected2) Then
            GroupSelectListChange = False
        Else
            GroupSelectListChange = True
        End If

        ' The calendar is redrawn only on a real change, then the flag is cleared again.
        If GroupSelectListChange Then
            カレンダー表示()
            GroupSelectListChange = False
        End If
    End Sub

    Private Sub メモのコピーと移動_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles メモのコピーと移動.Opening
        ' Opening the context menu clears any mode left over from an earlier action.
        MemoCopyMove = Nothing
    End Sub

    Private Sub PictureBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles PictureBox4.KeyDown
        ' Escape cancels a pending copy or move by clearing the mode and the clipboard and hiding
        ' Label7.
        If e.KeyCode = Keys.Escape Then
            MemoCopyMove = ""
            Clipboard.Clear()
            Label7.Visible = False
        End If
    End Sub

    Private Sub ListBox1_DoubleClick(sender As Object, e As EventArgs) Handles ListBox1.DoubleClick
        ' The placeholder row from a search with no hits holds no date, so double-clicking it does
        ' nothing.
        If ListBox1.Items(0) = "    ******該当データなし******" Then
            Exit Sub
        End If
        ' firstload stays True while the year and month controls and the target date are set and
        ' the calendar redrawn, and is reset afterwards.
        firstload = True
        ' Result rows start with "yyyy/MM/dd", so characters 1-4 are the year, 6-7 the month and
        ' the first 10 the whole date.
        NumericUpDown1.Value = CInt(Strings.Left(CStr(ListBox1.SelectedItem), 4))
        NumericUpDown2.Value = CInt(Mid(CStr(ListBox1.SelectedItem), 6, 2))
        TargetYMDserial = DateValue(Strings.Left(CStr(ListBox1.SelectedItem), 10))
        カレンダー表示()
        ListBox1.Visible = False
        firstload = False
    End Sub

    Private Sub GroupSelectList_MouseClick(sender As Object, e As MouseEventArgs) Handles GroupSelectList.MouseClick
        Dim SelectListIndex As Integer
        ' The row is the top visible index plus the click's Y divided by the item height. For
        ' example, unscrolled, Y 47 with 15-pixel items gives row 3.
        SelectListIndex = GroupSelectList.TopIndex + e.Y \ GroupSelectList.GetItemHeight(0)
        ' A click below the last item gives an index past the end and is ignored.
        If SelectListIndex >= GroupSelectList.Items.Count Then Exit Sub
        GroupListSelect(SelectListIndex)
    End Sub

    ''' <summary>
    ''' Row 0 ("All Group") excludes the others: choosing it clears every other row, and choosing
    ''' any other row clears row 0; if nothing is left selected, row 0 and its flag are set again so
    ''' the filter is never empty.
    ''' </summary>
    Private Sub GroupListSelect(SelectListIndex As Object)
        If GroupSelectList.GetSelected(0) Then GroupSelectList.SetSelected(0, False)
        If SelectListIndex = 0 Then
            GroupSelectList.SelectedIndex = 0
            GroupSelectList.SetSelected(0, True)
            For i = 1 To GroupSelectList.Items.Count - 1
                GroupSelectList.SetSelected(i, False)
            Next
        Else
            '全件選択をはずす
            GroupSelectList.SetSelected(0, False)
            GroupSelectList.SetSelected(CInt(SelectListIndex), True)
        End If
        'すべて選択されたがいないときに全件にフォーカス
        If GroupSelectList.SelectedItems.Count = 0 Then
            GListIndexSelected(0) = True
            GroupSelectList.SetSelected(0, True)
        End If
    End Sub

    Private Sub GListIndexSelectedをGroupSelectListに表示()
        ' The list is rebuilt each time: row 0 "All Group", rows 1 to Groupsu the group names, and
        ' row Groupsu+1 "Only Memo". Each row is added as a placeholder and then overwritten.
        GroupSelectList.Items.Clear()
        For i = 0 To Groupsu
            GroupSelectList.Items.Add(1)
            If Not i = 0 Then
                GroupSelectList.Items(i) = groupSyurui(i)
            Else
                GroupSelectList.Items(0) = "All Group"
            End If
        Next
        GroupSelectList.Items.Add(1)
        GroupSelectList.Items(Groupsu + 1) = "Only Memo"

        ' "Only Memo" wins over "All Group": when its flag is set, every group flag is cleared to
        ' match the single selection shown.
        If GListIndexSelected(Groupsu + 1) Then
            GroupSelectList.SetSelected(Groupsu + 1, True)
            For i = 0 To Groupsu
                GroupSelectList.SetSelected(i, False)
                GListIndexSelected(i) = False
            Next
        ElseIf GListIndexSelected(0) Then
            ' With "All Group" set, every later flag is cleared, "Only Memo" included.
            GroupSelectList.SetSelected(0, True)
            For i = 1 To Groupsu + 1
                GroupSelectList.SetSelected(i, False)
                GListIndexSelected(i) = False
            Next
        Else
            ' Otherwise each group row mirrors its own flag, and "Only Memo" stays unselected in
            ' the fresh list.
            For i = 1 To Groupsu
                If GListIndexSelected(i) Then
                    GroupSelectList.SetSelected(i, True)
                Else
                    GroupSelectList.SetSelected(i, False)
                End If
            Next
        End If
    End Sub

    Private Sub 選択グループ名を表示し配列GListIndexSelectedを更新する()
        Label18.Text = ""
        ' Every row, "Only Memo" included, is copied into its flag, and the selected names are
        ' joined with spaces; Trim then drops the trailing space.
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

    Private Sub Panel2_MouseDown(sender As Object, e As MouseEventArgs) Handles Panel2.MouseDown
        ' A right-click on the panel closes it without applying the selection.
        If Control.MouseButtons = System.Windows.Forms.MouseButtons.Right Then
            Panel2.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        TargetYMDserial = Today
        NumericUpDown1.Value = Today.Year
        NumericUpDown2.Value = Today.Month
    End Sub

    Private Sub メモフォントカラーToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles メモフォントカラーToolStripMenuItem.Click
        ' Any error, such as a failed memo lookup, jumps to skip so the mode is still reset.
        On Error GoTo skip
        TukigotoMemoIndex = GetTukigotoMemoIndex(YY)

        MemoCopyMove = "MemoFontColor"

        ' An alpha of 0 marks a memo with no colour of its own, so the dialog starts from the
        ' default TukigotoMemoFontColor.
        If TukigotoMemoTextFontColor(TukigotoMemoIndex).A = 0 Then
            ColorDialog1.Color = TukigotoMemoFontColor
        Else
            ColorDialog1.Color = Color.FromArgb(
        CInt(TukigotoMemoTextFontColor(TukigotoMemoIndex).A),
        CInt(TukigotoMemoTextFontColor(TukigotoMemoIndex).R),
        CInt(TukigotoMemoTextFontColor(TukigotoMemoIndex).G),
        CInt(TukigotoMemoTextFontColor(TukigotoMemoIndex).B))
        End If
        ColorDialog1.FullOpen = False

        ' The colour is stored only on OK with a different colour; storing it marks the data
        ' changed and redraws the calendar.
        If ColorDialog1.ShowDialog = DialogResult.OK AndAlso TukigotoMemoTextFontColor(TukigotoMemoIndex) <> ColorDialog1.Color Then
            TukigotoMemoTextFontColor(TukigotoMemoIndex) = ColorDialog1.Color
            wp3datachange = True
            カレンダー表示()
        End If

        '色選択ダイアログで、ユーザーが「キャンセル」をクリックした場合、処理を中断
skip:
        MemoCopyMove = ""
    End Sub

    Private Sub メモフォント名サイズToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles メモフォント名サイズToolStripMenuItem.Click
        On Error GoTo skip
        TukigotoMemoIndex = GetTukigotoMemoIndex(YY)
        MemoCopyMove = "MemoFontNameSizeStyle"
        With FontDialog1
            .AllowScriptChange = True
            .AllowSimulations = True
            .AllowVectorFonts = True
            .AllowVerticalFonts = False
            .ShowEffects = True
        End With
        ' A memo with no stored font name opens the dialog on the default memo font.
        If TukigotoMemoTextFontName(TukigotoMemoIndex) = Nothing Then
            FontDialog1.Font = TukigotoMemoFont
        Else
            FontDialog1.Font = New Font(TukigotoMemoTextFontName(TukigotoMemoIndex), CInt(TukigotoMemoTextFontSize(TukigotoMemoIndex)), CType(TukigotoMemoTextFontStyle(TukigotoMemoIndex), FontStyle))
        End If
skiped1:
        ' A font whose name, rounded size and style all match the stored ones counts as unchanged
        ' and skips the update.
        If FontDialog1.ShowDialog = DialogResult.OK Then
            '変更がない場合、処理を中断
            If TukigotoMemoTextFontName(TukigotoMemoIndex) = FontDialog1.Font.Name And
                TukigotoMemoTextFontSize(TukigotoMemoIndex) = CInt(FontDialog1.Font.Size) And
            TukigotoMemoTextFontStyle(TukigotoMemoIndex) = FontDialog1.Font.Style Then
                GoTo skip
            End If
            ' CInt rounds half to even, so 12.4 and 12.5 both become 12 and pass, while 12.6
            ' becomes 13, gets the warning, and the dialog reopens via skiped1.
            If CInt(FontDialog1.Font.Size) > 12 Then
                MsgBox("データ表示数の関係から、12ポイント以下で指定してください。")
                GoTo skiped1
            End If
            TukigotoMemoTextFontName(TukigotoMemoIndex) = FontDialog1.Font.Name
            TukigotoMemoTextFontSize(TukigotoMemoIndex) = CInt(FontDialog1.Font.Size)
            TukigotoMemoTextFontStyle(TukigotoMemoIndex) = FontDialog1.Font.Style
            wp3datachange = True
            カレンダー表示()
        End If
skip:
        MemoCopyMove = ""
    End Sub

    Private Sub ComboBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles ComboBox1.KeyDown

        Dim dataPetro As Integer = 0
        If e.KeyCode = Keys.Enter Then
            ' Enter with an empty box does nothing.
            If Not ComboBox1.Text = "" Then
                ListBox1.Items.Clear()
                ' ReDim without Preserve clears the array; the search text is then stored in its
                ' last slot, at the new item's index when the text was new.
                ReDim MemoSerchString(ComboBox1.Items.Count)
                If ComboBox1.Items.IndexOf(ComboBox1.Text) < 0 Then
                    ComboBox1.Items.Add(ComboBox1.Text)
                End If
                MemoSerchString(ComboBox1.Items.Count - 1) = ComboBox1.Text
            Else
                Exit Sub
            End If
            ListBox1.Visible = True
            ListBox1.BringToFront()
            ' Memos 1 to Tukigotomemolabelsu are scanned, and a hit is any memo containing the
            ' text, case-insensitively.
            For i = 1 To Tukigotomemolabelsu
                If TukigotoMemoText(i).IndexOf(ComboBox1.Text, StringComparison.OrdinalIgnoreCase) > -1 Then
                    dataPetro += 1
                    ' Each row is the zero-padded date (month 3 gives "03"), then four spaces,
                    ' then the memo text, the layout ListBox1_DoubleClick parses.
                    ListBox1.Items.Add(CStr(TukigotoMemoYear(i)) & "/" _
                                       & Format(TukigotoMemoMonth(i), "0#") & "/" _
                                       & Format(TukigotoMemoDay(i), "0#") _
                                       & Space(4) & TukigotoMemoText(i))
                End If
            Next
            If dataPetro = 0 Then
                ListBox1.Items.Add("    ******該当データなし******")
            Else
                ' When there are hits, the last one is preselected.
                ListBox1.SelectedIndex = dataPetro - 1
            End If
        End If

    End Sub


    Private Sub Panel1_MouseDown(sender As Object, e As MouseEventArgs) Handles Panel1.MouseDown
        ' A right-click on the search panel, its combo box or Label9 closes both the panel and the
        ' results list.
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Panel1.Visible = False
            ListBox1.Visible = False
        End If
    End Sub

    Private Sub ComboBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles ComboBox1.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Panel1.Visible = False
            ListBox1.Visible = False
        End If
    End Sub

    Private Sub Label9_MouseDown(sender As Object, e As MouseEventArgs) Handles Label9.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Panel1.Visible = False
            ListBox1.Visible = False
        End If
    End Sub

    Private Sub メモ追加編集検索ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles メモ追加編集検索ToolStripMenuItem.Click
        ' When the search panel is showing, this menu item closes it and the results; this handler
        ' does not open it.
        If Panel1.Visible Then
            Panel1.Visible = False
            ListBox1.Visible = False
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Closes the group panel without writing the selection back.
        Panel2.Visible = False
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        ' The checkbox mirrors GroupSetteiChange, which the menu handler reads to restore the
        ' checkbox on the next opening.
        If CheckBox1.Checked Then
            GroupSetteiChange = True
        Else
            GroupSetteiChange = False
        End If
    End Sub
End Class

Imports System.Data.OleDb
Imports System.Drawing.Imaging
Imports System.Security.Permissions
Imports Microsoft.VisualBasic.FileIO
Imports System.IO
Imports System.Text
Imports System.IO.Compression

Partial Public Class WorkCheck
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once as the application exits. When DownloadWP3 is set, it unpacks the downloaded
    ''' archive into a WP3UnZip subfolder. It then writes a batch file that copies the unpacked
    ''' files over the program folder, deletes the temporary folder and finally deletes itself.
    ''' Shell does not wait, so the batch runs as a separate process while this one finishes
    ''' exiting.
    ''' </summary>
    Private Sub Application_ApplicationExit(sender As Object, e As EventArgs)

        If DownloadWP3 Then
            ' The Shift-JIS encoding is used to decode entry names in the archive. Extraction
            ' throws if a file it would write already exists in WP3UnZip, and in that case no
            ' batch file is written or started.
            ZipFile.ExtractToDirectory(Application.StartupPath & "\WorkPlan3ImgNeed.zip", Application.StartupPath & "\WP3UnZip", Encoding.GetEncoding("shift_jis"))
            Dim xDirName As String = System.Windows.Forms.Application.StartupPath
            ' The second argument False makes the writer overwrite any batch file left from an
            ' earlier exit rather than append to it.
            Dim fs As New System.IO.StreamWriter(xDirName & "\Wp3CopyFile.bat", False)
            fs.WriteLine("@echo off")
            fs.WriteLine("CD """ & xDirName & "\WP3UnZip""")
            fs.WriteLine("Copy /y *.* """ & System.Windows.Forms.Application.StartupPath & "\*.*""")
            ' The batch moves to the drive root before removing WP3UnZip, so that cmd's current
            ' directory is not inside the folder being deleted.
            fs.WriteLine("CD \")
            fs.WriteLine("RD /s/q  """ & xDirName & "\WP3UnZip""")
            ' Deleting the batch file is its own last command, so nothing remains after the copy.
            fs.WriteLine("DEL """ & xDirName & "\Wp3CopyFile.bat""")
            fs.Close()
            Shell(Application.StartupPath & "\Wp3CopyFile.bat", AppWinStyle.MinimizedFocus)
        End If
        ' ApplicationExit is a shared Application event, so the handler is detached here;
        ' otherwise the event would keep holding a reference to this form.
        RemoveHandler Application.ApplicationExit, AddressOf Application_ApplicationExit
    End Sub
    ''' <summary>
    ''' Calls 定期バックアップ according to バックアップ頻度. A value of 3 backs up on every call, 7 backs up on one
    ''' weekday and 8 on the last day of the month. Any other value, or 定期自動バックアップ off, does
    ''' nothing.
    ''' </summary>
    Sub 自動バックアップ処理()
        If WP3bas.定期自動バックアップ Then
            Select Case WP3bas.バックアップ頻度
                Case 3
                    定期バックアップ()
                Case 7
                    ' DayOfWeek counts Sunday as 0 through Saturday as 6, so adding 1 gives 1 to
                    ' 7. バックアップ指定曜日 = 1 therefore means Sunday, and on a Wednesday the left side
                    ' is 3 + 1 = 4.
                    If (DateAndTime.Today.DayOfWeek + 1) = WP3bas.バックアップ指定曜日 Then
                        定期バックアップ()
                    End If
                Case 8
                    ' The test passes only on the month's last day: for a 30-day month only on day
                    ' 30, and for February in a leap year only on day 29.
                    If DateAndTime.Today.Day = Date.DaysInMonth(CInt(DateAndTime.Today.Year), CInt(DateAndTime.Today.Month)) Then
                        定期バックアップ()
                    End If
            End Select
        End If
    End Sub '自動バックアップルーチン終り

    ''' <summary>
    ''' Brings GroupBox3 above overlapping controls and puts the focus in NumericUpDown1, so a value
    ''' can be typed straight away.
    ''' </summary>
    Private Sub 表示対象データ設定暫定ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 表示対象データ設定暫定ToolStripMenuItem.Click
        GroupBox3.Visible = True
        GroupBox3.BringToFront()
        NumericUpDown1.Select()
    End Sub

    Private Sub GroupBox1_Leave(sender As Object, e As EventArgs) Handles GroupBox1.Leave
        GroupBox1.Visible = False
    End Sub
    Private Sub ListBox3_MouseDown(sender As Object, e As MouseEventArgs) Handles ListBox3.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            GroupBox2.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' A right click closes ListBox5 with its Label7 and gives input back to GroupSelectList.
    ''' </summary>
    Private Sub ListBox5_MouseDown(sender As Object, e As MouseEventArgs) Handles ListBox5.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ListBox5.Visible = False
            Label7.Visible = False
            GroupSelectList.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter appends the typed name to ListBox1 and saves the list through 作業ファイル更新. An empty text,
    ''' or a name already in the list, is appended as well.
    ''' </summary>
    Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Enter Then
            '新しいファイルを登録
            ListBox1.Items.Add(TextBox2.Text)
            作業ファイル更新()
        ElseIf e.KeyCode = Keys.Escape Then
            TextBox2.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Mono keeps Ctrl+Up/Down in ListBox1, Shift+Up/Down in ListBox5 and Tab in the grid for moving
    ''' the focus and raises no KeyDown for them; taken as input keys, they reach the KeyDown handlers.
    ''' </summary>
    Private Sub InputKeys_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles ListBox1.PreviewKeyDown, ListBox5.PreviewKeyDown, DataGridView1.PreviewKeyDown
        ' For the two lists, every Up or Down is marked as an input key, whatever the modifiers.
        ' ListBox1_KeyDown and the ListBox5 handler then pick out the modifier they act on.
        If If(sender Is DataGridView1, e.KeyCode = Keys.Tab, e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down) Then e.IsInputKey = True
    End Sub
    ''' <summary>
    ''' Handles three ListBox1 commands. Shift+Delete drops the selected names after confirmation.
    ''' Ctrl+Up and Ctrl+Down move the selected name one place. Alt with a selection opens
    ''' FileCopyMove. After each of them, Button19 is hidden.
    ''' </summary>
    Private Sub ListBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles ListBox1.KeyDown
        If ListBox1.Items.Count = 0 Then Exit Sub
        ' Control.ModifierKeys = Keys.Shift holds only when Shift is the sole modifier, so
        ' Ctrl+Shift+Delete does nothing here.
        If e.KeyCode = Keys.Delete And Control.ModifierKeys = Keys.Shift Then
            If ListBox1.SelectedItems.Count > 0 Then
                ' Only Cancel aborts; closing the box or pressing Escape also returns Cancel.
                If MsgBox("本当に指定のデータファイル名を" & vbCrLf & "削除してもよろしいですか ？" & vbCrLf & "（データファイル本体が削除される訳ではありません。" & vbCrLf & "WP3のデータから削除されます。)", vbExclamation + vbOKCancel, "削除の確認") <> vbCancel Then
                    ' Removal runs from the last index down, so removing an item never shifts an
                    ' index not yet checked. For example, with items 1 and 3 selected, 3 goes
                    ' first and 1 is still at index 1.
                    For i = ListBox1.Items.Count - 1 To 0 Step -1
                        If ListBox1.GetSelected(i) Then
                            ListBox1.Items.RemoveAt(i)
                        End If
                    Next i
                    ' After removal, TextBox2 shows the first remaining name, or is cleared when
                    ' none remain.
                    If ListBox1.Items.Count = 0 Then
                        TextBox2.Text = Nothing
                    Else
                        TextBox2.Text = CStr(ListBox1.Items(0))
                    End If
                    作業ファイル更新()
                    Button19.Visible = False
                End If
            End If
        ElseIf (e.Modifiers = (Keys.Control) And (e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up)) Then
            ' With several names selected, SelectedIndex is the lowest selected one, and only that
            ' name moves.
            If ListBox1.SelectedIndex < 0 Then Exit Sub
            Dim ListItemBuffer As String = ListBox1.Items(ListBox1.SelectedIndex).ToString
            Dim MovedIndex As Integer
            If e.KeyCode = Keys.Down Then
                ' Moving down puts a copy two places ahead and then removes the original. For
                ' A,B,C with A selected, the list becomes A,B,A,C and then B,A,C, so A lands at
                ' index 1. The last item cannot move down.
                If ListBox1.SelectedIndex + 2 > ListBox1.Items.Count Then Exit Sub
                MovedIndex = ListBox1.SelectedIndex + 1
                ListBox1.Items.Insert(ListBox1.SelectedIndex + 2, ListItemBuffer)
                ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
            ElseIf e.KeyCode = Keys.Up Then '上矢印キーを定義
                ' Moving up inserts the copy above, which pushes the original one place down to
                ' UpIndex + 1, where it is removed. For A,B,C with C selected: A,C,B,C becomes
                ' A,C,B. UpIndex keeps the index from before the insert.
                If ListBox1.SelectedIndex < 1 Then Exit Sub
                Dim UpIndex As Integer = ListBox1.SelectedIndex
                MovedIndex = UpIndex - 1
                ListBox1.Items.Insert(UpIndex - 1, ListItemBuffer)
                ListBox1.Items.RemoveAt(UpIndex + 1)
            End If
            ' The moved link is the one selected, so that the next key moves it on (its removed
            ' original took the selection with it).
            ListBox1.ClearSelected() : ListBox1.SelectedIndex = MovedIndex
            作業ファイル更新()
            Button19.Visible = False
            ' Handled: Mono's list would take the arrow on as well and select the neighbour too.
            e.Handled = True
        ElseIf e.Alt And ListBox1.SelectedItems.Count > 0 Then
            ' e.Alt is true for any key pressed while Alt is held, so every Alt combination with a
            ' selection opens the dialog. Shift+Delete and Ctrl+arrow are tested first.
            FileCopyMove.ShowDialog()
            Button19.Visible = False
        End If

    End Sub
    Private Sub ListBox4_MouseDown(sender As Object, e As MouseEventArgs) Handles ListBox4.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The row under the pointer is e.Y / 15 rounded down, so items are counted as 15
            ' pixels tall from the top. For example, e.Y = 32 gives row 2. Only a right click on
            ' the row already selected opens TextBox3 over it for renaming; a right click below
            ' the last item closes the list.
            If ListBox4.SelectedIndex = Int(e.Y / 15) And Int(e.Y / 15) >= 0 Then
                TextBox3.Top = ListBox4.Top + 15 * ListBox4.SelectedIndex
                TextBox3.Text = ListBox4.Items(ListBox4.SelectedIndex)
                TextBox3.Visible = True
                TextBox3.BringToFront()
                TextBox3.Select()
            ElseIf Int(e.Y / 15) > ListBox4.Items.Count - 1 Then
                TextBox3.Visible = False
                ListBox4.Visible = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Enter launches the selected entry through 関連プログラム起動 with the mode "よく使う"; Escape only
    ''' closes. The entry is the SelectedIndex-th comma-separated part of the app or data-file path
    ''' string, chosen by AppFile. Row positions must therefore match positions in that string:
    ''' "a.exe,b.exe" with row 1 selected gives "b.exe".
    ''' </summary>
    Private Sub ListBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles ListBox4.KeyDown
        If ListBox4.SelectedIndex < 0 Then Exit Sub
        Dim 開始モード As String = "よく使う"
        If e.KeyCode = Keys.Enter Then
            If AppFile = "App" Then
                Dim 起動アプリexe As String = Split(WP3bas.UseAppPathandExeFileName, ",")(ListBox4.SelectedIndex)
                関連プログラム起動(起動アプリexe, 開始モード)
            ElseIf AppFile = "DataFile" Then
                Dim 起動ファイル_e As String = Split(WP3bas.UseDataFilePathandName, ",")(ListBox4.SelectedIndex)
                関連プログラム起動(起動ファイル_e, 開始モード)
            End If
            ListBox4.Visible = False
            TextBox3.Visible = False
        ElseIf e.KeyCode = Keys.Escape Then
            ListBox4.Visible = False
            TextBox3.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Enter writes the edited text into the selected ListBox4 row. It then rebuilds UseAppName or
    ''' UseDataFileName as all rows joined by commas: rows "Edit" and "Calc" give "Edit,Calc". The
    ''' path strings that ListBox4_KeyDown launches from are left untouched.
    ''' </summary>
    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyCode = Keys.Enter Then
            ListBox4.Items(ListBox4.SelectedIndex) = TextBox3.Text
            If AppFile = "App" Then
                UseAppName = CStr(ListBox4.Items(0))
                For i = 1 To ListBox4.Items.Count - 1
                    UseAppName = UseAppName & "," & ListBox4.Items(i)
                Next
            ElseIf AppFile = "DataFile" Then
                UseDataFileName = CStr(ListBox4.Items(0))
                For i = 1 To ListBox4.Items.Count - 1
                    UseDataFileName = UseDataFileName & "," & ListBox4.Items(i)
                Next
            End If
            wp3datachange = True
            TextBox3.Visible = False
            ' Focus goes back to the list, so a following Enter there launches the entry.
            ListBox4.Select()
        ElseIf e.KeyCode = Keys.Escape Then
            TextBox3.Visible = False
            ListBox4.Select()
        End If

    End Sub

    ''' <summary>
    ''' Shift+left click sets DFCopyMove to "Copy" and Shift+right click sets it to "Move". Then any
    ''' Shift click with a selection starts a drag of the first selected name, with DragTarget
    ''' recording ListBox1 as the source. A Shift click with another button drags with DFCopyMove
    ''' left as it was.
    ''' </summary>
    Private Sub ListBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles ListBox1.MouseDown
        If ListBox1.Items.Count = 0 Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Left And Control.ModifierKeys = Keys.Shift Then
            DFCopyMove = "Copy"
        ElseIf e.Button = Windows.Forms.MouseButtons.Right And Control.ModifierKeys = Keys.Shift Then
            DFCopyMove = "Move"
        End If
        If ListBox1.SelectedItems.Count > 0 And Control.ModifierKeys = Keys.Shift Then
            DragTarget = "ListBox1"
            ' DoDragDrop does not return until the drag ends. Copy is the only effect offered,
            ' whichever DFCopyMove was set.
            Me.DoDragDrop(ListBox1.SelectedItem, DragDropEffects.Copy)
        End If
    End Sub

    ''' <summary>
    ''' Commits the in-place edit of a grid cell in row RR - 1. The column roles depend on
    ''' Hyozimode. In mode 2 the mark column is 2, the date column is 1 and the project column is 3;
    ''' otherwise they are 4, 0 or 2, and 1. Date columns and the project column also refresh the
    ''' display. Escape hides the box without writing.
    ''' </summary>
    Private Sub TextBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox4.KeyDown

        Dim TextBox4DateTime As Date
        If e.KeyCode = Keys.Enter Then
            DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            If (WP3bas.Hyozimode <> 2 And CurrentColumn = 4) Or (WP3bas.Hyozimode = 2 And CurrentColumn = 2) Then
                ' If an error is raised after this point, control jumps to NextRecord with the
                ' same mark column. Neither the date test nor the project test matches that
                ' column, so the raw text is written by the final Else. The handler stays active
                ' for the rest of the procedure.
                On Error GoTo NextRecord
                TextBox4.Visible = False
                Dim TextBox4char As String = TextBox4.Text
                ' A parsable date is stored in the current culture's short date form with "済"
                ' appended, and the current cell returns to column 0 of the row. Any other text is
                ' stored as typed.
                If Date.TryParse(TextBox4.Text, TextBox4DateTime) = True Then
                    Dim TextShortDateString As String = CDate(TextBox4.Text).ToShortDateString
                    DataGridView1.Item(CurrentColumn, WP3bas.RR - 1).Value = TextShortDateString & "済"
                    DataGridView1.CurrentCell = DataGridView1.Item(0, WP3bas.RR - 1)
                Else
                    DataGridView1.Item(CurrentColumn, WP3bas.RR - 1).Value = TextBox4.Text
                End If
                CellEditRecordKeep()
            Else
NextRecord:
                TextBox4.Visible = False
                If ((WP3bas.Hyozimode <> 2 And (CurrentColumn = 0 Or CurrentColumn = 2)) Or WP3bas.Hyozimode = 2 And CurrentColumn = 1) Then
                    ' Text that does not parse as a date leaves the cell unchanged and nothing is
                    ' refreshed. The change flag below is still set.
                    If Date.TryParse(TextBox4.Text, TextBox4DateTime) = True Then
                        Dim TextShortDateString As String = CDate(TextBox4.Text).ToShortDateString
                        DataGridView1.Item(CurrentColumn, WP3bas.RR - 1).Value = TextShortDateString
                        CellEditRecordKeep()
                        プロジェクト種類()
                        表示対象年データ抽出()
                        各HyoziMode毎に表示()
                    End If
                ElseIf (WP3bas.Hyozimode <> 2 And CurrentColumn = 1) Or (WP3bas.Hyozimode = 2 And CurrentColumn = 3) Then
                    DataGridView1.Item(CurrentColumn, WP3bas.RR - 1).Value = TextBox4.Text
                    CellEditRecordKeep()
                    プロジェクト種類()
                    各HyoziMode毎に表示()
                Else
                    DataGridView1.Item(CurrentColumn, WP3bas.RR - 1).Value = TextBox4.Text
                    CellEditRecordKeep()
                End If
            End If
            ' Reached on every Enter, whichever branch ran, so wp3datachange is set even when
            ' nothing was written.
            DateEdit = False
            WP3bas.wp3datachange = True
        ElseIf e.KeyCode = Keys.Escape Then
            DataGridView1.Enabled = True
            DataGridView1.Select()
            TextBox4.Visible = False
        End If
        ' These lines run for every key pressed in TextBox4, not only for Enter and Escape.
        DataGridView1.Enabled = True
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Label9.Text = "RowData編集=>Ctrl+右Click" & ChrW(&H3000) & ChrW(&H3000) & "RowDataをコピーして追加=>Alt+右クリック" & ChrW(&H3000) & ChrW(&H3000) & "セル編集=>Shift+右Click" & ChrW(&H3000) & ChrW(&H3000) & "Mark設定/解除=>Shit+M" & vbCrLf &
                                    "Ctrl+Insert(or Enter)=>QuickDataInput" & ChrW(&H3000) & "  " & "ダブルクリック=>データ入力" & ChrW(&H3000) & "  " & "Shift+Delete>=削除" & ChrW(&H3000) & ChrW(&H3000) & "Space=>Mark行移動"
        Label9.Visible = True
    End Sub
    ''' <summary>
    ''' Enter finds the next ListBox3 item containing the text. The search starts at Lst3SerchStart
    ''' and wraps around with Mod. With 5 items, a start of 3 and a match at item 1, CNT runs 3, 4,
    ''' 5, 6 and stops at 6 Mod 5 = 1; the next search starts at 2.
    ''' </summary>
    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        If e.KeyCode = Keys.Escape Then
            TextBox5.Text = ""
            Exit Sub
        End If
        If e.KeyCode = Keys.Enter Then
            If TextBox5.Text = "" Then Exit Sub
            For CNT = Lst3SerchStart To Lst3SerchStart + ListBox3.Items.Count - 1
                If InStr(CStr(ListBox3.Items(CNT Mod ListBox3.Items.Count)), TextBox5.Text) > 0 Then
                    ListBox3.SelectedIndex = CNT Mod ListBox3.Items.Count
                    Lst3SerchStart = CNT Mod ListBox3.Items.Count + 1
                    Exit For
                Else
                    ' Each miss resets the start to 0, but the loop bounds were fixed on entry, so
                    ' the loop continues. A match always leaves the start at 1 or more, so 0 after
                    ' the loop means no item matched. With an empty list the loop does not run and
                    ' the previous start is kept.
                    Lst3SerchStart = 0
                End If
            Next CNT
            If Lst3SerchStart = 0 Then
                MsgBox(TextBox5.Text & "が含まれたプロジェクトは，ありません！")
                TextBox5.Text = ""
                TextBox5.Select()
            Else
                ' Focus ends back in TextBox5, so the next Enter continues from the item after the
                ' match.
                ListBox3.Select()
                TextBox5.Select()
            End If
        End If

    End Sub

    Private Sub GroupBox3_MouseClick(sender As Object, e As MouseEventArgs) Handles GroupBox3.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            GroupBox3.Visible = False
        End If
    End Sub
    Private Sub Label8_MouseClick(sender As Object, e As MouseEventArgs) Handles Label8.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            GroupBox3.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' MouseClick is raised only by the mouse, so activating Button17 from the keyboard does not
    ''' hide the box.
    ''' </summary>
    Private Sub Button17_MouseClick(sender As Object, e As MouseEventArgs) Handles Button17.MouseClick
        GroupBox3.Visible = False
    End Sub

    ''' <summary>
    ''' Edits the remark of record CDSN. Escape restores the stored remark and discards the typing.
    ''' Enter stores the text and flags a change only when it differs from what is stored.
    ''' </summary>
    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Escape Then
            TextBox1.Text = WP3bas.wp3Bikoran(WP3bas.CDSN)
            Exit Sub
        End If
        If e.KeyCode = Keys.Enter And TextBox1.Text <> WP3bas.wp3Bikoran(WP3bas.CDSN) Then
            WP3bas.wp3Bikoran(WP3bas.CDSN) = TextBox1.Text
            WP3bas.wp3datachange = True
        End If
    End Sub

    Private Sub DateTimePicker1_KeyDown(sender As Object, e As KeyEventArgs) Handles DateTimePicker1.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The date is copied into TextBox4 and focus moves there, so a further Enter commits
            ' it through TextBox4_KeyDown.
            TextBox4.Text = DateTimePicker1.Value.ToShortDateString
            TextBox4.Select()
        End If
    End Sub
    Private Sub DataGridView1_MouseUp(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseUp
        ' When no row is selected, both calls return -1, and the label shows "-1～-1".
        StartRowIndex = DataGridView1.Rows.GetFirstRow(DataGridViewElementStates.Selected)
        EndRowIndex = DataGridView1.Rows.GetLastRow(DataGridViewElementStates.Selected)
        Label15.Text = StartRowIndex & "～" & EndRowIndex
    End Sub

    Private Sub TextBox2_MouseDown(sender As Object, e As MouseEventArgs) Handles TextBox2.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' With nothing selected, CStr(Nothing) gives an empty text.
            TextBox2.Text = CStr(ListBox1.SelectedItem)
            TextBox2.Select()
        End If
    End Sub
    Private Sub Panel2_MouseDown(sender As Object, e As MouseEventArgs) Handles Panel2.MouseDown
        ' Control.MouseButtons reads the buttons held at this moment rather than e.Button.
        If Control.MouseButtons = Windows.Forms.MouseButtons.Right Then
            Panel2.Visible = False
        End If
    End Sub
    Private Sub Button22_Click(sender As Object, e As EventArgs) Handles Button22.Click
        Panel2.Visible = False
    End Sub

    Private Sub DataGridView1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseDoubleClick
        ' Opens WP3Input modally for the current row, except in Hyozimode 5 or on the mark column
        ' that TextBox4_KeyDown fills with "済". CDSN and CurrentPJindex are set from the row
        ' first, so the dialog can read them.
        If WP3bas.Hyozimode <> 5 And e.Button = Windows.Forms.MouseButtons.Left Then
            If DataGridView1.CurrentCell Is Nothing Then Exit Sub
            If (WP3bas.Hyozimode <> 2 And DataGridView1.CurrentCell.ColumnIndex = 4) Or (WP3bas.Hyozimode = 2 And DataGridView1.CurrentCell.ColumnIndex = 2) Then Exit Sub
            WP3bas.CDSN = DataGridView1.Item("dataserialnumber", DataGridView1.CurrentRow.Index).Value
            WP3bas.CurrentPJindex = DataGridView1.Item("PJIndex", DataGridView1.CurrentRow.Index).Value
            WP3Input.ShowDialog()
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            WP3bas.GroupSetteiChange = True
        Else
            WP3bas.GroupSetteiChange = False
        End If
    End Sub
    Private Sub DataGridView1_Click(sender As Object, e As EventArgs) Handles DataGridView1.Click
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        WP3bas.CurrentHyoziPJIndex = DataGridView1.Item("HyoziPJNum", DataGridView1.CurrentRow.Index).Value
    End Sub

    Private Sub GroupSelectList_MouseClick(sender As Object, e As MouseEventArgs) Handles GroupSelectList.MouseClick
        Dim SelectListIndex As Integer
        ' The item index is the click height divided by the item height, truncated, counted as if
        ' the list were not scrolled. With 13-pixel items, e.Y = 30 gives 2. A click below the
        ' last item is ignored.
        SelectListIndex = Fix(e.Y / GroupSelectList.GetItemHeight(0))
        If SelectListIndex > GroupSelectList.Items.Count - 1 Then Exit Sub
        GroupListSelect(SelectListIndex)
    End Sub
    ''' <summary>
    ''' Item 0 is exclusive. Choosing it selects it alone and clears every other item. Choosing any
    ''' other item clears item 0 and adds the chosen one to the existing selection.
    ''' </summary>
    Private Sub GroupListSelect(SelectListIndex)
        If GroupSelectList.GetSelected(0) Then
            GroupSelectList.SetSelected(0, False)
        End If
        If SelectListIndex = 0 Then
            GroupSelectList.SelectedIndex = SelectListIndex
            GroupSelectList.SetSelected(SelectListIndex, True)
            For i = 1 To GroupSelectList.Items.Count - 1
                GroupSelectList.SetSelected(i, False)
            Next
        Else
            GroupSelectList.SetSelected(0, False)
            GroupSelectList.SetSelected(SelectListIndex, True)
        End If
        ' If nothing is left selected, item 0 is selected again and GListIndexSelected(0) is set.
        ' No other element of that array is written here.
        If GroupSelectList.SelectedItems.Count = 0 Then
            WP3bas.GListIndexSelected(0) = True
            GroupSelectList.SetSelected(0, True)
        End If
    End Sub

End Class

''' <summary>
''' Holds the state shared across the program's forms: settings flags and defaults, fonts and column
''' widths, the record arrays and the image registration tables. Handlers read and write these
''' fields directly. A change to stored data is signalled by setting wp3datachange.
''' </summary>
Module WP3bas
    ''' <summary>The settings key under HKCU for this program's folder (Mono refuses a name that begins with "/").</summary>
    Public Function RegistryKeyName() As String
        ' TrimStart removes every leading "/". A Windows path starting with a drive letter is
        ' returned unchanged, while "/opt/wp3" becomes "opt/wp3".
        Return Application.StartupPath.TrimStart("/"c)
    End Function
    ''' <summary>Takes image num of project pj out of the registration: the later entries move down one place and the count drops.</summary>
    Public Sub 登録画像を詰める(pj As Integer, num As Integer)
        ' Each entry from num onward takes the values of the one after it. With a count of 4 and
        ' num 2, entries 2 and 3 take the values of 3 and 4, and the count drops to 3. The entry
        ' at the old count keeps its values. If num is past count - 1, only the count drops.
        For n = num To ImgPJgotoTorokusu(pj) - 1
            Img登録DataName(pj, n) = Img登録DataName(pj, n + 1)
            Img撮影日時(pj, n) = Img撮影日時(pj, n + 1)
            ImgEntryMemo(pj, n) = ImgEntryMemo(pj, n + 1)
        Next
        ImgPJgotoTorokusu(pj) -= 1
    End Sub
    Public QuickInpEdt As String = Nothing
    Public 起動時表示行NearToday As Boolean = True
    Public NewWP3DataPF As Boolean = False
    Public NewWP3MemoDataFile As Boolean = False
    Public NewWP3dataBackUpFolder As Boolean = False
    Public WP3DFChanged As Boolean = False
    Public StockFileDataChange As Boolean = False
    ''' <summary>
    ''' Declared with upper bound 5, so it has indexes 0 to 5, as do the other arrays sized (5).
    ''' </summary>
    Public HyoziModeFontName(5) As String
    Public HyoziModeFontSize(5) As Integer
    Public HyoziModeFontColor(5) As Color
    Public Tomenmae As Integer = 7
    Public Tomenato As Integer = 10
    Public 設定データ変更有り As Boolean = False

    Public CpAddPJ As Boolean = True
    Public 定期自動バックアップ As Boolean = False
    ''' <summary>
    ''' 自動バックアップ処理 acts on 3 (every call), 7 (weekly) and 8 (last day of the month).
    ''' </summary>
    Public バックアップ頻度 As Integer = 3
    ''' <summary>
    ''' Uses the 1-to-7 numbering made from DayOfWeek + 1, in which 1 is Sunday.
    ''' </summary>
    Public バックアップ指定曜日 As Integer = 1
    ''' <summary>
    ''' Declared without a type, so the field is Object and holds a Boolean.
    ''' </summary>
    Public FileBroken = False
    Public 表示範囲年変更 As Boolean = False
    Public 初期環境設定データチェーン As String = Nothing
    Public 各種設定起動回数 As Integer = 0
    Public Titlesitei As Boolean = False
    Public PJkogoBackcolor1 As Color = Color.LightYellow
    Public PJkogoBackcolor2 As Color = Color.LightPink
    Public CheckGamenhyozihenko As Boolean = False
    Public KakonenColwidth(11) As Integer
    Public PJgotoColor As Boolean = False
    Public UseAppName As String = Nothing
    Public UseDataFileName As String = Nothing
    ''' <summary>
    ''' The bounds (5, 4) give 6 by 5 entries.
    ''' </summary>
    Public HyozimodeColwidth(5, 4) As Integer
    Public wp3datachange As Boolean = False
    Public 実施日表示無し As Boolean = True
    Public 年間複数行表示 As Boolean = True
    Public 過去年複数行表示 As Boolean = True
    Public Kensakudirectry As String = ""
    Public 修正ターゲット As String = Nothing
    ''' <summary>
    ''' The year text is converted back to Integer when the module is first used.
    ''' </summary>
    Public DataStartYear As Integer = Today.Year.ToString
    ''' <summary>
    ''' Set once, when the module is first used; it does not advance if the program runs past
    ''' midnight.
    ''' </summary>
    Public TargetYMDserial As Date = DateAndTime.Today '基準日を指定 for workCheck
    Public Clickday As Boolean = False
    Public TukibetuSintyokuHyozisutaio As Boolean = True
    Public Structure WP3Data0
        Public group As String
        Public Zissibi As String
        Public Project As String
        Public Sagyo As String
        Public Sagyoyoteibi As String
        Public Bikoran As String
        Public Yobi1 As String
        Public Yobi2 As String
        Public FileData As String
        Public Syoribi As String
        Public MarkOnOff As Boolean
    End Structure
    Public WP3Data As WP3bas.WP3Data0
    Public Structure TukigotoMemo
        Public TukigotoMemoYear0 As Integer
        Public TukigotoMemoMonth0 As Integer
        Public TukigotoMemoDay0 As Integer
        Public TukigotoMemoText0 As String
    End Structure
    Public Structure 定型データ0
        Public hyozitext As String
        Public hyozituki As String
        Public hyozibi As String
        Public hyozisyu As String
        Public hyoziyobinumber As String
        Public hyoziyobi As String
    End Structure
    Public 定型データ As WP3bas.定型データ0
    Public Structure 年定型データ0
        Public 年表示DataType As String
        Public 年表示テキスト As String
        Public 年表示起点日 As Date
        Public 付加表示文字列 As String
    End Structure
    Public 定型データ数 As Integer = 0
    Public 年定型データ数 As Integer = 0
    Public 定型データ表示 As Boolean = True
    Public 年定型データ As WP3bas.年定型データ0
    Public 表示形式 As String = "Calendar"
    Public 一覧形式 As String = "月毎表示"
    Public カレンダー描画省略 As Boolean = False
    Public Structure 定型font
        Public 定型FntName As String
        Public 定型FntSize As Integer
        Public 定型FntStyle As FontStyle
    End Structure
    Public 定型Fnt As WP3bas.定型font
    Public Structure 年定型font
        Public 年定型FntName As String
        Public 年定型FntSize As Integer
        Public 年定型FntStyle As FontStyle
    End Structure
    Public 年定型Fnt As WP3bas.年定型font
    Public 定型FntName() As String
    Public 年定型FntName() As String
    Public 定型FntSize() As Integer
    Public 年定型FntSize() As Integer
    Public 定型FntColor() As Color
    Public 年定型FntColor() As Color
    Public 定型FntStyle() As FontStyle
    Public 年定型FntStyle() As FontStyle
    Public HyoziMarkIndex() As Integer
    Public TukigotoMemoFontName As String = "ＭＳ　Ｐ明朝"
    Public TukigotoMemoFontSize As Integer = 10
    Public TukigotoMemoFontStyle As FontStyle = FontStyle.Regular
    Public TukigotoMemoFontColor As Color = Color.Brown
    Public TukigotoMemoFont As Font

    Public Tukigotomemolabelsu As Integer
    Public TukigotoMemoYear() As Integer
    Public TukigotoMemoMonth() As Integer
    Public TukigotoMemoDay() As Integer
    Public TukigotoMemoText() As String
    Public TukigotoMemoTextFontColor() As Color
    Public Structure TukigotoMemoTextFont
        Public TukigotoMemoTextFontName As String
        Public TukigotoMemoTextFontSize As Integer
        Public TukigotoMemoTextFontStyle As FontStyle
    End Structure
    Public MemoTextFnt As WP3bas.TukigotoMemoTextFont
    Public TukigotoMemoTextFontName() As String
    Public TukigotoMemoTextFontSize() As Integer
    Public TukigotoMemoTextFontStyle() As FontStyle

    Public FromWCheckStock As String = Nothing
    Public WorkCheckCellStyle As Integer = 1
    Public WorkCheckGridColor As Color = Color.LightGreen

    Public CurrentHyoziPJIndex As Integer
    Public DownloadWP3 As Boolean = False
    Public FirstLoadScreen As Integer

    Public PerProjectFirstLoad As Boolean
    Public Maxtorokusu As Integer
    Public サムネイル表示段数 As Integer = 3


    Public Wp3ImgFolder As String
    Public WP3ImageDataPF As String
    Public 登録フォルダ数 As Integer
    Public ImgPJgotoTorokusu() As Integer
    Public ImgMarkCheck() As Boolean
    Public Img登録DataName(,) As String
    Public Img撮影日時(,) As String
    Public ImgEntryMemo(,) As String
    Public ImgFolder() As String
    Public ColWidthAutoAdjust As Boolean
    Public MemoSerchString() As String
    Public 登録Imgデータの変更 As Boolean = False
    Public GroupSelectListChange As Boolean = False

    'グローバル変数部
    Public RR As Integer 'データグリッドビュー上記に関するカウント数　（正）
    ''' <summary>
    ''' In WorkCheck, mode 2 moves the mark, date and project columns to 2, 1 and 3 instead of 4,
    ''' 0/2 and 1, and mode 5 turns off double-click input.
    ''' </summary>
    Public Hyozimode As Integer
    Public Marksu As Integer
    ''' <summary>
    ''' GroupListSelect sets element 0 when it falls back to the first group item.
    ''' </summary>
    Public GListIndexSelected() As Boolean
    Public GroupSetteiChange As Boolean
    Public WP3DataPF As String
    Public WP3MemoDataFile As String
    Public WP3dataBackUpFolder As String
    Public WP3StartImageFile As String
    Public WPCheckBackImage As String
    Public WPCalendarBackImage As String
    Public BeforeNowYear As Integer
    Public DataFilePassWordOK As Boolean
    Public RecognizedUser As Boolean
    Public RegistryPassWord As String
    Public メモ帳PassWord As String

    ''' <summary>
    ''' Taken from the grid's dataserialnumber column on double-click; it indexes wp3Bikoran in
    ''' TextBox1_KeyDown.
    ''' </summary>
    Public CDSN As Integer
    Public 再表示必要 As Boolean

    Public KillImgFiles() As String
    'WorkCheck初期データからデータチェーン追加
    Public PrimaryWp3dataPF As String
    Public PrimaryWP3MemoDataFile As String
    Public PrimaryWP3dataBackUpFolder As String
    Public PrimaryWP3StartImageFile As String
    Public PrimaryGListIndexSelected() As Boolean

    Public GroupsiteiTitlemei() As String
    Public ZissiTitle As String
    Public KisuGusuTukibetuColor As Boolean
    Public KisugetuColor As Color
    Public GusugetuColor As Color
    Public NenkanColwidth() As Integer
    Public HyozimodeFontStyle(5) As FontStyle
    Public PJFontArry1() As String
    Public PJFontArry2() As Integer
    Public PJFontArry3() As Color
    Public PJFontArry4() As FontStyle
    ''' <summary>
    ''' Comma-separated paths whose positions match ListBox4 rows. The display names kept in
    ''' UseAppName are a separate list, rebuilt when a row is renamed.
    ''' </summary>
    Public UseAppPathandExeFileName As String
    Public UseDataFilePathandName As String
    Public HyozimodeTopgyo As Integer
    Public PerProjectCheckSyuryo As Boolean
    Public zenwpdatasu As Integer  '全レコード数
    Public DataHyozisu As Integer  '表示対象レコード数
    Public 表示有効データ数 As Integer       '表示対象データで何の処理もされていないもの
    'カレントレコードのデータ取得
    'データの定義を行っているのがデータベースモジュール
    Public wp3group() As String, wp3Zissibi() As String, wp3Project() As String
    Public wp3Sagyo() As String, wp3Sagyoyoteibi() As String, wp3Bikoran() As String
    Public WP3DelKill() As String, WP3TmpDataSelialNumber() As String, tmpWP3TmpDataSelialNumber() As String
    Public wp3FileData() As String, wp3Syoribi() As String, wp3MarkOnOff() As Boolean
    Public hyozituki() As String, hyozisyu() As String, hyozitext() As String, hyoziyobi() As String,
        hyozibi() As String, 表示開始日() As String, 表示終了日() As String, hyoziyobinumber() As String
    Public 年表示DataType() As String, 年表示テキスト() As String, 年表示起点日() As Date, 付加表示文字列() As String
    Public 年定型表示終了日() As String
    Public groupSyurui() As String, PjSyurui() As String, Groupsu As Integer
    Public PJsu As Integer, PjZissibi() As String, PjSiwakeData(,) As Integer
    Public PjSiwakeDatasu() As Integer, EntryPJsu As Integer, EntryDataSerial() As Integer

    Public PJIndexOfEntryData() As Integer '(W)
    Public EntryPJIndex() As Integer '(W)
    Public KensakuFile As String, KensakuFileIndex As Integer, 検索ディレクトリ変更 As Boolean
    Public KensakuFilewild As String
    Public CurrentPJindex As Integer

    Public fromform As String

End Module

' Drives a two-grid window: DataGridView1 lists projects by PJIndex and DataGridView2 lists data
' rows keyed by SerialNumber. Clicks, double-clicks and keys are turned into updates of shared
' state such as CurrentPJindex, CurrentSerialNumber, the mark arrays and the WP3DelKill table.
' Shift+Delete takes selected rows out of the display after two prompts, tags each affected serial
' "Del" or "Kill", has WorkCheck rebuild its views and sets wp3datachange. Shift+M toggles a mark
' on a DataGridView2 row and Space jumps to the next mark. Closing either hands control back to
' WorkCheck or, as the start screen, offers to save, runs the automatic backup and ends the
' session.
Partial Public Class PerProjectCheck
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Column of the last mouse-down in either grid; in DataGridView2, a right-click on column 2
    ''' opens the GroupBox1 date panel.
    ''' </summary>
    Dim CurrentColumn As Integer
    Dim SelectedRowIndex As Integer
    ''' <summary>
    ''' Bounds of the last row selection, shared by both grids' key handlers; GetFirstRow and
    ''' GetLastRow return -1 when no row is selected.
    ''' </summary>
    Dim StartRowIndex As Integer
    Dim EndRowIndex As Integer
    Dim SelectedImageTag1 As Integer
    Dim firstload As Boolean
    Dim k As Integer
    Dim SelectedImageFile1 As String
    Dim TxtChangeFromEntryPicture As Boolean
    Dim CurrentSelectedEntry, CurrentEntryImgNum As Integer
    Dim Xresio, Yresio As Single
    Dim preMeWidth, preMeHeight As Integer
    Dim 登録Imgデータ変更回数 As Integer
    Dim DFCopyMove, DragTarget As String
    Dim 外部アプリ実行終了 As Boolean

    ''' <summary>
    ''' Swaps the sunken border and the MediumVioletRed header onto DataGridView2 and returns
    ''' DataGridView1 to PowderBlue, so the header colour shows which grid has focus. Button11 is
    ''' moved to 100 pixels right of DataGridView2's left edge.
    ''' </summary>
    Private Sub DataGridView2_Gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView2.GotFocus
        DataGridView1.BorderStyle = Windows.Forms.BorderStyle.None
        DataGridView2.BorderStyle = Windows.Forms.BorderStyle.Fixed3D
        With DataGridView1
            .ColumnHeadersDefaultCellStyle.BackColor = Color.PowderBlue
            .ColumnHeadersDefaultCellStyle.SelectionBackColor = Color.PowderBlue
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.SelectionForeColor = Color.White
        End With
        With DataGridView2
            .ColumnHeadersDefaultCellStyle.BackColor = Color.MediumVioletRed
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.White
            .ColumnHeadersDefaultCellStyle.SelectionBackColor = Color.MediumVioletRed
            .ColumnHeadersDefaultCellStyle.SelectionForeColor = Color.White
        End With
        Button11.Left = DataGridView2.Left + 100
    End Sub

    ''' <summary>
    ''' PJIndex of the project last clicked in DataGridView1; it is also the first index of the
    ''' ImgEntryMemo lookup after a delete in DataGridView2.
    ''' </summary>
    Dim SelectedPJIndex As Integer
    ''' <summary>
    ''' Records the clicked project: SelectedPJIndex is its PJIndex cell value and
    ''' CurrentHyoziPJIndex is the 1-based row number, so row index 4 gives 5.
    ''' </summary>
    Private Sub DataGridView1_Click(sender As Object, e As EventArgs) Handles DataGridView1.Click
        SelectedPJIndex = DataGridView1.Item("PJIndex", DataGridView1.CurrentRow.Index).Value
        CurrentHyoziPJIndex = DataGridView1.CurrentRow.Index + 1
        With DataGridView1
            .ColumnHeadersDefaultCellStyle.BackColor = Color.MediumVioletRed
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.White
            .ColumnHeadersDefaultCellStyle.SelectionBackColor = Color.MediumVioletRed
            .ColumnHeadersDefaultCellStyle.SelectionForeColor = Color.White
        End With

    End Sub

    Private Sub DataGridView2_Click(sender As Object, e As EventArgs) Handles DataGridView2.Click
        With DataGridView2
            .ColumnHeadersDefaultCellStyle.BackColor = Color.MediumVioletRed
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.White
            .ColumnHeadersDefaultCellStyle.SelectionBackColor = Color.MediumVioletRed
            .ColumnHeadersDefaultCellStyle.SelectionForeColor = Color.White
        End With
    End Sub

    ''' <summary>
    ''' Opens WP3Input modally for the project in DataGridView1's current row. Visible is set False
    ''' first because ShowDialog throws on a form that is already visible.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick(sender As Object, e As Windows.Forms.MouseEventArgs) Handles DataGridView1.DoubleClick
        CurrentPJindex = DataGridView1.Item("PJIndex", DataGridView1.CurrentRow.Index).Value
        Dim CDSN As Integer = PjSiwakeData(CurrentPJindex, 1)
        WP3Input.Visible = False
        WP3Input.ShowDialog()
    End Sub

    ''' <summary>
    ''' A double-click on a data row also takes the project from DataGridView1's current row, not
    ''' from DataGridView2.
    ''' </summary>
    Private Sub DataGridView2_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView2.DoubleClick
        CurrentPJindex = DataGridView1.Item("PJIndex", DataGridView1.CurrentRow.Index).Value
        Dim CDSN As Integer = PjSiwakeData(CurrentPJindex, 1)
        WP3Input.Visible = False
        WP3Input.ShowDialog()
    End Sub


    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown

        ' While the confirmation is open, the selected rows are tinted MediumVioletRed. Cancel
        ' restores the highlight colour, deselects the rows and puts the current cell on the first
        ' selected row.
        If e.KeyCode = Keys.Delete AndAlso e.Shift Then
            StartRowIndex = DataGridView1.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            EndRowIndex = DataGridView1.Rows.GetLastRow(DataGridViewElementStates.Selected)
            DataGridView1.RowsDefaultCellStyle.SelectionBackColor = Color.MediumVioletRed
            If MsgBox(DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) & " 個のプロジェクトを削除してもよろしいですか？" & vbCrLf & vbCrLf & "（…データファイル本体が削除される訳ではありません。" & vbCrLf & "WP3の表示データから削除されるだけです。）", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "表データの削除") = MsgBoxResult.Cancel Then
                For irow As Integer = StartRowIndex To EndRowIndex
                    DataGridView1.RowsDefaultCellStyle.SelectionBackColor = SystemColors.Highlight
                    DataGridView1.Rows(irow).Selected = False
                Next
                DataGridView1.CurrentCell = DataGridView1.Item(0, StartRowIndex)
                Exit Sub
            End If
            ' OkCancel (1) plus AbortRetryIgnore (2) adds up to 3, the YesNoCancel style. Yes to
            ' saving tags serials "Del", No tags them "Kill", and Cancel backs out like the first
            ' prompt.
            Dim ans = MsgBox("削除するデータを保存しますか" & vbCrLf & vbCrLf & "保存しておくと、後で使うことになった場合、便利ですよ。" & vbCrLf & "…削除時保存データとして保存されます。" & vbCrLf & "プロジェクト毎に設定したフォントは，保存されません。(^.^;)", MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.AbortRetryIgnore, "削除データ保存確認")
            If ans = MsgBoxResult.Cancel Then
                For irow As Integer = StartRowIndex To EndRowIndex
                    DataGridView1.RowsDefaultCellStyle.SelectionBackColor = SystemColors.Highlight
                    DataGridView1.Rows(irow).Selected = False
                Next
                DataGridView1.CurrentCell = DataGridView1.Item(0, StartRowIndex)
                Exit Sub
            ElseIf ans = MsgBoxResult.No Then
                ' For each selected project row, the inner loop walks every row currently in
                ' DataGridView2. The serials tagged are therefore the ones DataGridView2 shows at
                ' this moment.
                For irow As Integer = StartRowIndex To EndRowIndex
                    Dim kaisu As Integer = DataGridView2.Rows.Count
                    For irow2 As Integer = 1 To kaisu
                        Dim SerialNumOfData As Integer = DataGridView2.Item("SerialNumber", irow2 - 1).Value
                        WP3DelKill(SerialNumOfData) = "Kill"
                    Next
                Next


            ElseIf ans = MsgBoxResult.Yes Then
                For irow As Integer = StartRowIndex To EndRowIndex
                    Dim kaisu As Integer = DataGridView2.Rows.Count
                    For irow2 As Integer = 1 To kaisu
                        Dim SerialNumOfData As Integer = DataGridView2.Item("SerialNumber", irow2 - 1).Value
                        WP3DelKill(SerialNumOfData) = "Del"
                    Next
                Next

            End If

            ' Rows are removed bottom-up so the pending indices stay valid. With rows 3 to 5
            ' selected, removing 5, then 4, then 3 never shifts a row still to be removed.
            ' Resetting AllowUserToDeleteRows to False keeps the grid's own Delete key from
            ' dropping rows.
            DataGridView1.AllowUserToDeleteRows = True
            For irow As Integer = EndRowIndex To StartRowIndex Step -1
                DataGridView1.Rows.RemoveAt(irow)
            Next
            DataGridView1.AllowUserToDeleteRows = False
            ' WorkCheck then rebuilds its project types, its year extraction and its display.
            ' wp3datachange marks unsaved changes for the close prompt, and PJ一覧 runs last.
            WorkCheck.プロジェクト種類()
            WorkCheck.表示対象年データ抽出()
            WorkCheck.各HyoziMode毎に表示()
            wp3datachange = True
            PJ一覧()
        ElseIf e.KeyCode = Keys.Escape Then
            DataGridView1.CancelEdit()
            DataGridView1.EndEdit()
        ElseIf e.KeyCode = Keys.Home Then
            DataGridView1.CurrentCell = DataGridView1.Item(0, 0)
            CurrentPJindex = DataGridView1.Item("PJIndex", 0).Value
        ElseIf e.KeyCode = Keys.End Then
            DataGridView1.CurrentCell = DataGridView1.Item(0, DataGridView1.Rows.Count - 1)
            CurrentPJindex = DataGridView1.Item("PJIndex", DataGridView1.Rows.Count - 1).Value
        ElseIf e.KeyCode = Keys.S And e.Control Then
            WorkCheck.各種設定及びＰＪデータ記録()
        ElseIf e.KeyCode = Keys.Down Then
            If DataGridView1.CurrentRow.Index = DataGridView1.Rows.Count - 1 Then
                SendKeys.Send("{Home}")
                DataGridView1.CurrentCell = DataGridView1.Item(0, 0)

            Else
                DataGridView1.CurrentCell = DataGridView1.Item(0, DataGridView1.CurrentRow.Index)
            End If
        ElseIf e.KeyCode = Keys.Up Then
            If DataGridView1.CurrentRow.Index = 0 Then
                SendKeys.Send("{End}")
                DataGridView1.CurrentCell = DataGridView1.Item(0, DataGridView1.Rows.Count - 1)
            Else
                DataGridView1.CurrentCell = DataGridView1.Item(0, DataGridView1.CurrentRow.Index)
            End If
        ElseIf e.KeyCode = Keys.Space Then
            ' Space jumps to the next marked row. HyoziMarkIndex holds 1-based row numbers. With
            ' marks {3, 7} in slots 1 and 2 and row index 2 current, selectedrow is 3; the loop
            ' finds 7 at i = 6 and selects row index 6. From row 7 (the last mark), selectedrow
            ' becomes 1 and the scan finds 3 at row index 2.
            Dim selectedrow As Integer = DataGridView1.CurrentRow.Index + 1
            'MarksuまでのArrayListを作ってみた。

            Dim arr As New ArrayList
            arr.AddRange(WP3bas.HyoziMarkIndex)
            If selectedrow = WP3bas.HyoziMarkIndex(WP3bas.Marksu) Then selectedrow = 1
            For i As Integer = selectedrow To DataGridView1.Rows.Count
                If arr.IndexOf(i + 1) >= 0 Then
                    selectedrow = WP3bas.HyoziMarkIndex(arr.IndexOf(i + 1))
                    DataGridView1.CurrentCell = DataGridView1.Item(0, selectedrow - 1)
                    Exit For
                End If
            Next

        End If
        ' After any key, the project and selection bounds are re-read as they stand when the
        ' handler ends, and the normal highlight colour is restored.
        CurrentPJindex = DataGridView1.Item("PJIndex", DataGridView1.CurrentRow.Index).Value
        StartRowIndex = DataGridView1.Rows.GetFirstRow(DataGridViewElementStates.Selected)
        EndRowIndex = DataGridView1.Rows.GetLastRow(DataGridViewElementStates.Selected)
        DataGridView1.RowsDefaultCellStyle.SelectionBackColor = SystemColors.Highlight
    End Sub

    Private Sub DataGridView2_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView2.KeyDown
        ' Records the data row the key was pressed on.
        SelectedRowIndex = DataGridView2.CurrentRow.Index
        If e.KeyCode = Keys.Delete AndAlso e.Shift Then
            DataGridView2.RowsDefaultCellStyle.SelectionBackColor = Color.MediumVioletRed
            StartRowIndex = DataGridView2.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            EndRowIndex = DataGridView2.Rows.GetLastRow(DataGridViewElementStates.Selected)

            If MsgBox(DataGridView2.Rows.GetRowCount(DataGridViewElementStates.Selected) & " 個のデータを削除してもよろしいですか？" & vbCrLf & vbCrLf & "（…データファイル本体が削除される訳ではありません。" & vbCrLf & "WP3の表示データから削除されるだけです。）", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "表データの削除") = MsgBoxResult.Cancel Then
                For irow As Integer = StartRowIndex To EndRowIndex
                    DataGridView2.RowsDefaultCellStyle.SelectionBackColor = SystemColors.Highlight
                    DataGridView2.Rows(irow).Selected = False
                Next
                DataGridView2.CurrentCell = DataGridView2.Item(0, StartRowIndex)
                Exit Sub
            End If
            ' Same three-button style as above: Yes tags "Del", No tags "Kill", Cancel restores
            ' the selection.
            Dim ans = MsgBox("削除するデータを保存しますか" & vbCrLf & vbCrLf & "保存しておくと、後で使うことになった場合、便利ですよ。" & vbCrLf & "…削除時保存データとして保存されます。" & vbCrLf & "プロジェクト毎に設定したフォントは，保存されません。(^.^;)", MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.AbortRetryIgnore, "削除データ保存確認")
            If ans = MsgBoxResult.Cancel Then
                For irow As Integer = StartRowIndex To EndRowIndex
                    DataGridView2.RowsDefaultCellStyle.SelectionBackColor = SystemColors.Highlight
                    DataGridView2.Rows(irow).Selected = False
                Next
                DataGridView2.CurrentCell = DataGridView2.Item(0, StartRowIndex)
                Exit Sub
            ElseIf ans = MsgBoxResult.No Then
                ' Only the selected data rows' serials are tagged here.
                For irow As Integer = StartRowIndex To EndRowIndex
                    Dim SerialNumOfData As Integer = DataGridView2.Item("SerialNumber", irow).Value
                    WP3DelKill(SerialNumOfData) = "Kill"
                Next
            ElseIf ans = MsgBoxResult.Yes Then
                For irow As Integer = StartRowIndex To EndRowIndex
                    Dim SerialNumOfData As Integer = DataGridView2.Item("SerialNumber", irow).Value
                    WP3DelKill(SerialNumOfData) = "Del"
                Next
            End If

            DataGridView2.AllowUserToDeleteRows = True
            For irow As Integer = EndRowIndex To StartRowIndex Step -1
                DataGridView2.Rows.RemoveAt(irow)
            Next
            DataGridView2.AllowUserToDeleteRows = False
            WorkCheck.プロジェクト種類()
            WorkCheck.表示対象年データ抽出()
            WorkCheck.各HyoziMode毎に表示()
            wp3datachange = True
            ' After removal, the row that slid up into StartRowIndex becomes current. Its remark
            ' text and the image memo for SelectedPJIndex and SelectedImageTag1 are loaded into
            ' the text boxes.
            CurrentSerialNumber = DataGridView2.Item("SerialNumber", StartRowIndex).Value
            CurrentPJindex = DataGridView1.Item("PJIndex", DataGridView1.CurrentRow.Index).Value
            DataGridView2.CurrentCell = DataGridView2.Item(0, StartRowIndex)
            TextBox1.Text = WP3bikoran(CurrentSerialNumber)
            TextBox3.Text = ImgEntryMemo(SelectedPJIndex, SelectedImageTag1)
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape here cancels and ends any edit in DataGridView1.
            DataGridView1.CancelEdit()
            DataGridView1.EndEdit()
        ElseIf e.KeyCode = Keys.Home Then
            DataGridView2.CurrentCell = DataGridView2.Item(0, 0)
            DataGridView2.CurrentRow.Selected = True
        ElseIf e.KeyCode = Keys.End Then
            DataGridView2.CurrentCell = DataGridView2.Item(0, DataGridView2.Rows.Count - 1)
        ElseIf e.KeyCode = Keys.S And e.Control Then
            WorkCheck.各種設定及びＰＪデータ記録()
        ElseIf e.KeyCode = Keys.M AndAlso e.Shift Then
            マーク行設定解除()
        ElseIf e.KeyCode = Keys.Space Then
            ToMarkRow()
        ElseIf e.KeyCode = Keys.Down Then
            ' At either end, a synthetic Home or End keystroke is sent. This same handler
            ' processes it and wraps to row 0 or the last row.
            If DataGridView2.CurrentRow.Index = DataGridView2.Rows.Count - 1 Then
                SendKeys.Send("{Home}")
            Else
                DataGridView2.CurrentCell = DataGridView2.Item(0, DataGridView2.CurrentRow.Index)
            End If
        ElseIf e.KeyCode = Keys.Up Then
            If DataGridView2.CurrentRow.Index = 0 Then
                SendKeys.Send("{End}")
            Else
                DataGridView2.CurrentCell = DataGridView2.Item(0, DataGridView2.CurrentRow.Index)
            End If
        End If

        ' These refreshes read DataGridView1, so after a key in this grid StartRowIndex and
        ' EndRowIndex describe DataGridView1's selection.
        CurrentPJindex = DataGridView1.Item("PJIndex", DataGridView1.CurrentRow.Index).Value
        StartRowIndex = DataGridView1.Rows.GetFirstRow(DataGridViewElementStates.Selected)
        EndRowIndex = DataGridView1.Rows.GetLastRow(DataGridViewElementStates.Selected)
        DataGridView2.RowsDefaultCellStyle.SelectionBackColor = SystemColors.Highlight

    End Sub
    ''' <summary>
    ''' Holds a DataGridView2 serial after key and mark handling but a plain row index after a
    ''' mouse-down, so read it only right after the path that set it.
    ''' </summary>
    Dim CurrentSerialNumber As Integer
    ''' <summary>
    ''' When PerProjectFirstLoad is False, WorkCheck opened this window. Closing then passes the
    ''' current project (CurrentPJindex, CDSN) back and reshows WorkCheck without prompting. Only
    ''' the start screen checks the change flags.
    ''' </summary>
    Private Sub PerProjectCheck_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If PerProjectFirstLoad = True Then
            PerProjectCheckSyuryo = True
        End If
        RegistrySet()
        CurrentHyoziPJIndex = DataGridView1.CurrentRow.Index + 1
        If PerProjectFirstLoad = False Then
            CurrentPJindex = DataGridView1.Item("PJIndex", DataGridView1.CurrentRow.Index).Value
            CDSN = PjSiwakeData(CurrentPJindex, 1)
            WorkCheck.Show()
            Exit Sub
        End If

        ' Question (32) plus OkCancel (1) plus AbortRetryIgnore (2) gives 35, YesNoCancel with a
        ' question icon. Yes saves whichever of settings/project data and image data changed, No
        ' closes without saving, and Cancel keeps the form open.
        If wp3datachange = True Or 設定データ変更有り = True Or 登録Imgデータの変更 = True Then
            Dim ans As MsgBoxResult
            ans = MsgBox("データ or 環境の変更がありました。" & vbCrLf & "変更を記録して終了しますか", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question)
            If ans = MsgBoxResult.Yes Then
                If wp3datachange = True Or 設定データ変更有り = True Then
                    WorkCheck.各種設定及びＰＪデータ記録()
                    wp3datachange = False
                End If
                If 登録Imgデータの変更 = True Then
                    WorkCheck.Wp3ImageDataPF書込()
                    登録Imgデータの変更 = False
                End If
            ElseIf ans = MsgBoxResult.Cancel Then
                e.Cancel = True : PerProjectCheckSyuryo = False    ' the session goes on: WorkCheck, when shown, hands over to this form again
                Exit Sub
            End If
        End If
        ' Backup and the farewell run after Yes or No, and also when nothing changed.
        WorkCheck.自動バックアップ処理()
        MsgBox("お疲れ様でした (^.^;)" & vbCrLf & "See You Again !", MsgBoxStyle.Exclamation)
    End Sub
    Private Sub PerProjectCheck_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' As the start screen this form ends the session, by its 終了 or its title bar: the hidden
        ' main form goes with it, which ends the application.
        If PerProjectFirstLoad Then WorkCheck.Dispose()
    End Sub

    ''' <summary>
    ''' RegistrySet runs on every move of the window, except while firstload is True.
    ''' </summary>
    Private Sub PerProjectCheck_Move(sender As Object, e As EventArgs) Handles MyBase.Move
        If firstload = True Then Exit Sub
        RegistrySet()
    End Sub

    ''' <summary>
    ''' Toggles the mark on DataGridView2's current row. The wp3MarkOnOff value for the row's serial
    ''' decides the direction, and the row colours and the MarkOnOff cell are set to match it.
    ''' </summary>
    Private Sub マーク行設定解除()
        CurrentSerialNumber = DataGridView2.Item("SerialNumber", DataGridView2.CurrentRow.Index).Value
        If wp3MarkOnOff(CurrentSerialNumber) = False Then   '今がFalseだからマーク付ける。
            wp3MarkOnOff(CurrentSerialNumber) = True
            DataGridView2.CurrentRow.DefaultCellStyle.BackColor = Color.Yellow
            DataGridView2.CurrentRow.DefaultCellStyle.ForeColor = Color.Black
            DataGridView2.CurrentRow.DefaultCellStyle.SelectionBackColor = Color.DarkBlue
            DataGridView2.CurrentRow.DefaultCellStyle.SelectionForeColor = Color.Aqua
            DataGridView2.Item("MarkOnOff", DataGridView2.CurrentRow.Index).Value = True
            ' Marking appends the 1-based row number: with Marksu at 2, marking row index 6 makes
            ' Marksu 3 and HyoziMarkIndex(3) = 7.
            Marksu += 1
            ReDim Preserve HyoziMarkIndex(Marksu)
            HyoziMarkIndex(Marksu) = DataGridView2.CurrentRow.Index + 1
        Else                                                    '今がTrueだから解除する。
            wp3MarkOnOff(CurrentSerialNumber) = False
            DataGridView2.CurrentRow.DefaultCellStyle.BackColor = Color.White
            DataGridView2.CurrentRow.DefaultCellStyle.ForeColor = DataGridView1.ForeColor
            DataGridView2.CurrentRow.DefaultCellStyle.SelectionBackColor = Color.Blue
            DataGridView2.CurrentRow.DefaultCellStyle.SelectionForeColor = Color.White
            DataGridView2.Item("MarkOnOff", DataGridView2.CurrentRow.Index).Value = False
            ' Unmarking recounts Marksu from zero by scanning every row's serial.
            ' CurrentSerialNumber is the scan variable, so afterwards it holds the last row's
            ' serial.
            Marksu = 0
            ' Starts with one element so ReDim Preserve always has an array. The HyoziPJNum values
            ' for marked rows are read from WorkCheck.DataGridView1 at the same row index.
            Dim NakamiHSD(0) As Object      'ﾅﾙﾎﾟ回避ワークエリア
            For yjj As Integer = 0 To DataGridView2.Rows.Count - 1
                CurrentSerialNumber = DataGridView2.Item("SerialNumber", yjj).Value
                If wp3MarkOnOff(CurrentSerialNumber) = True Then    'trueの時だけ記録を取る。
                    Marksu += 1
                    ReDim Preserve NakamiHSD(Marksu)
                    NakamiHSD(Marksu) = WorkCheck.DataGridView1.Item("HyoziPJNum", yjj).Value
                End If
            Next
        End If
        ' Either direction flags the change for the close prompt.
        wp3datachange = True
    End Sub

    ''' <summary>
    ''' Selects the next marked row after the current one, wrapping to the top once. Marksu = 0
    ''' exits early; otherwise wp3MarkOnOff by serial decides which rows count.
    ''' </summary>
    Private Sub ToMarkRow()
        If Marksu = 0 Then Exit Sub
        Dim syori As Integer = DataGridView2.CurrentRow.Index
        Dim RowNo As Integer
        Dim SelectedIndex As Integer
        ' First pass scans from the row after the current one, or from row 0 on the last row. If
        ' nothing is found, syori becomes -1, the second pass scans from row 0, and the loop then
        ' stops. With 10 rows, row 7 current and only row 2 marked, rows 8 and 9 fail, then the
        ' rescan selects row 2.
        Do
            If syori < DataGridView2.Rows.Count - 1 Then
                RowNo = syori + 1
            ElseIf syori = DataGridView2.Rows.Count - 1 Then
                RowNo = 0
            End If

            For irow As Integer = RowNo To DataGridView2.Rows.Count - 1
                SelectedIndex = DataGridView2.Item("SerialNumber", irow).Value
                If wp3MarkOnOff(SelectedIndex) = True Then
                    DataGridView2.CurrentCell = DataGridView2.Item(0, irow)
                    Exit Do
                End If
            Next
            If syori = -1 Then Exit Do
            syori = -1
        Loop
        Exit Sub
    End Sub

    ''' <summary>
    ''' Button11 hands off to NearToday.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        NearToday()
    End Sub

    Private Sub DataGridView1_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown
        ' Does nothing while zenwpdatasu is 0 or the grid is empty.
        If zenwpdatasu = 0 Or DataGridView1.Rows.Count = 0 Then Exit Sub
        On Error Resume Next
        CurrentColumn = e.ColumnIndex
        On Error GoTo 0
        DataGridView1.ImeMode = Windows.Forms.ImeMode.Off
        SelectedRowIndex = e.RowIndex
        ListBox1.Items.Clear()
        ' Modifiers are compared for equality with Control.ModifierKeys, so Right+Shift only
        ' matches when Shift alone is held. That branch switches to cell selection and edits the
        ' clicked column directly.
        If e.Button = Windows.Forms.MouseButtons.Right And Control.ModifierKeys = Keys.Shift Then
            DataGridView1.SelectionMode = DataGridViewSelectionMode.CellSelect
            Dim aiti As Integer = e.ColumnIndex
            セル直接編集(aiti)
        End If
        ' Right+Ctrl opens Wp3QuickInput captioned "Data 編集" for the clicked row's serial and
        ' project. Right+Alt opens it captioned "RowDataをCopyして追加". 再表示必要 is cleared before each
        ' opening.
        If e.Button = Windows.Forms.MouseButtons.Right And Control.ModifierKeys = Keys.Control Then
            CurrentSerialNumber = DataGridView1.Item("SerialNumber", e.RowIndex).Value
            CurrentPJindex = DataGridView1.Item("PJIndex", e.RowIndex).Value
            Wp3QuickInput.Text = "Data 編集"
            再表示必要 = False
            Wp3QuickInput.Visible = False
            Wp3QuickInput.ShowDialog()
        ElseIf e.Button = Windows.Forms.MouseButtons.Right And Control.ModifierKeys = Keys.Alt Then
            CurrentSerialNumber = DataGridView1.Item("SerialNumber", e.RowIndex).Value
            CurrentPJindex = DataGridView1.Item("PJIndex", e.RowIndex).Value
            Wp3QuickInput.Text = "RowDataをCopyして追加"
            再表示必要 = False
            Wp3QuickInput.Visible = False
            Wp3QuickInput.ShowDialog()

        End If
        ' CurrentSerialNumber ends holding the clicked row index, replacing any serial read above.
        CurrentSerialNumber = e.RowIndex
    End Sub

    Private Sub DataGridView2_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView2.CellMouseDown
        If zenwpdatasu = 0 Or DataGridView2.Rows.Count = 0 Then Exit Sub
        On Error Resume Next
        CurrentColumn = e.ColumnIndex
        On Error GoTo 0
        If GroupBox1.Visible = True Then        'その下でGroupbox1.Visibleに代入している場所があり、ここはそれに関係なく即出no。
            GroupBox1.Visible = False
            CurrentSerialNumber = e.RowIndex
            Exit Sub
        End If
        DataGridView2.ImeMode = Windows.Forms.ImeMode.Off
        SelectedRowIndex = e.RowIndex
        ' A right-click on column 2 makes that cell current, sets DateTimePicker1.Tag to 5, shows
        ' GroupBox1 and focuses Button8. The next mouse-down in this grid only hides the panel.
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso CurrentColumn = 2 Then
            DataGridView2.CurrentCell = DataGridView2.Item(CurrentColumn, e.RowIndex)
            DateTimePicker1.Tag = 5
            GroupBox1.Visible = True
            Button8.Select()
        End If
        If e.Button = Windows.Forms.MouseButtons.Right And Control.ModifierKeys = Keys.Shift Then
            DataGridView2.SelectionMode = DataGridViewSelectionMode.CellSelect
            Dim aiti As Integer = e.ColumnIndex
            セル直接編集(aiti)
        End If
        If e.Button = Windows.Forms.MouseButtons.Right And Control.ModifierKeys = Keys.Control Then
            CurrentSerialNumber = DataGridView2.Item("SerialNumber", e.RowIndex).Value
            ' The project is read from DataGridView1 at the same row index as the clicked data
            ' row.
            CurrentPJindex = DataGridView1.Item("PJIndex", e.RowIndex).Value
            Wp3QuickInput.Text = "Data 編集"
            再表示必要 = False
            Wp3QuickInput.ShowDialog()
        ElseIf e.Button = Windows.Forms.MouseButtons.Right And Control.ModifierKeys = Keys.Alt Then
            CurrentSerialNumber = DataGridView2.Item("SerialNumber", e.RowIndex).Value
            CurrentPJindex = DataGridView1.Item("PJIndex", e.RowIndex).Value
            Wp3QuickInput.Text = "RowDataをCopyして追加"
            再表示必要 = False
            Wp3QuickInput.Visible = False
            Wp3QuickInput.ShowDialog()

        End If
    End Sub

End Class

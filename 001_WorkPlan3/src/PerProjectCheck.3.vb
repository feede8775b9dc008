' Provides in-place editing for two grids by laying the overlay TextBox2 over a cell, with
' DateTimePicker1 as an optional calendar, and writes the result back into the wp3 arrays. The
' grid whose header back colour is MediumVioletRed is the one being edited; CurrentColumn,
' SelectedRowIndex and DateEdit carry the edit between handlers. DateTimePicker1.Tag records which
' date column the calendar serves, and CloseUp reads it to decide where the picked date goes.
' Committed edits go through CellEditRecordKeep, set wp3datachange, and for the first grid ask
' WorkCheck to rebuild its view. Files dropped on ListBox1 are stored as one comma-joined string
' per record, and the thumbnail area is reset when the project changes.
Imports System.Linq
Imports System.IO
Imports System.Drawing.Imaging


Partial Public Class PerProjectCheck
    Inherits System.Windows.Forms.Form

    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Button3 As Button
    Friend WithEvents Label11 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents 作業予定日 As DataGridViewTextBoxColumn

    ''' <summary>
    ''' Set True when the calendar is opened from TextBox2, and cleared on commit or after a Tag 5
    ''' CloseUp; the calendar's Enter hint is shown only while it is True.
    ''' </summary>
    Private DateEdit As Boolean
    ''' <summary>
    ''' Cleared at indices 0 to 9 when the project changes, so it is expected to hold at least ten
    ''' boxes.
    ''' </summary>
    Private EntryPicture1() As PictureBox
    ''' <summary>
    ''' Paging range of the thumbnails, reset to 1 through 10 each time a project's pictures are
    ''' shown.
    ''' </summary>
    Private StartImgNumber1, EndImgNumber1 As Integer
    ''' <summary>
    ''' ci is the column to edit. On the first grid, column 0 is never opened and columns 1 and 2
    ''' need confirmation; the second grid opens without asking.
    ''' </summary>
    Private Sub セル直接編集(ci)
        Dim MSB As MsgBoxResult
        Dim msg As String
        ' The header colour serves as the mode flag that says which grid the overlay belongs to;
        ' every handler below tests it the same way.
        If DataGridView1.ColumnHeadersDefaultCellStyle.BackColor = Color.MediumVioletRed Then
            If ci = 0 Then
                Exit Sub
            ElseIf ci = 1 Then
                msg = "「実施日」の変更"
            ElseIf ci = 2 Then
                msg = "「プロジェクト名」 の変更"
            End If
            ' The warning explains that a project is identified by both its name and its date, so
            ' a new date makes it count as a different project.
            MSB = MessageBox.Show("プロジェクトは，「プロジェクト名」と「実施日」によって識別されます。" + vbCrLf + "「実施日」を変更すると，プロジェクト名が同じでも異なったプロジェクトとして認識されます。" + vbCrLf + "それでも変更しますか  ", msg, MessageBoxButtons.OKCancel)
            ' Cancel restores row selection and returns before the overlay is shown, so nothing is
            ' written.
            If MSB = DialogResult.Cancel Then
                DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                Exit Sub
            Else
                TextBox2.Text = DataGridView1.Item(ci, SelectedRowIndex).Value
                ' The display rectangle is relative to the grid, so the grid's Left and Top are
                ' added to place the box in the form's coordinates.
                TextBox2.Left = DataGridView1.GetCellDisplayRectangle(ci, SelectedRowIndex, True).X + DataGridView1.Left
                TextBox2.Top = DataGridView1.GetCellDisplayRectangle(ci, SelectedRowIndex, True).Y + DataGridView1.Top
                TextBox2.Size = DataGridView1.GetCellDisplayRectangle(ci, SelectedRowIndex, True).Size
                If CurrentColumn = 1 Then
                    Label3.Text = "カレンダーから入力するには，ダブルクリックしてください。"
                    Label3.Visible = True
                End If
            End If
        ElseIf DataGridView2.ColumnHeadersDefaultCellStyle.BackColor = Color.MediumVioletRed Then
            TextBox2.Text = DataGridView2.Item(ci, SelectedRowIndex).Value
            TextBox2.Left = DataGridView2.GetCellDisplayRectangle(ci, SelectedRowIndex, True).X + DataGridView2.Left
            TextBox2.Top = DataGridView2.GetCellDisplayRectangle(ci, SelectedRowIndex, True).Y + DataGridView2.Top
            TextBox2.Size = DataGridView2.Item(ci, SelectedRowIndex).Size
            ' Columns 0 and 2 of the second grid hold dates, so only these get the calendar hint.
            If CurrentColumn = 0 Or CurrentColumn = 2 Then
                Label3.Text = "カレンダーから入力するには，ダブルクリックしてください。"
                Label3.Visible = True
            End If
        End If
        TextBox2.Visible = True
        TextBox2.Select()
    End Sub
    ''' <summary>
    ''' Enter commits the overlay text to the marked grid; Escape closes it without writing.
    ''' </summary>
    Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown
        Dim datevalue As Date
        If e.KeyCode = Keys.Enter Then
            If DataGridView1.ColumnHeadersDefaultCellStyle.BackColor = Color.MediumVioletRed Then
                TextBox2.Visible = False
                If CurrentColumn = 1 Then
                    ' A text that is not a date jumps straight to L0, which skips
                    ' CellEditRecordKeep, the DateEdit reset and wp3datachange, so neither the
                    ' cell data nor the arrays are changed.
                    If Not Date.TryParse(TextBox2.Text, datevalue) Then
                        GoTo L0
                    End If
                    Dim msg3 As String = CDate(TextBox2.Text).ToShortDateString
                    DataGridView1(CurrentColumn, DataGridView1.CurrentRow.Index).Value = msg3
                    DataGridView1(CurrentColumn, DataGridView1.CurrentRow.Index).Value = TextBox2.Text
                    CellEditRecordKeep()
                    ' These three WorkCheck calls run in this order after each change to the first
                    ' grid, so the other form's view matches the new date or name.
                    WorkCheck.プロジェクト種類()
                    WorkCheck.表示対象年データ抽出()
                    WorkCheck.各HyoziMode毎に表示()
                ElseIf CurrentColumn = 2 Then
                    DataGridView1(CurrentColumn, DataGridView1.CurrentRow.Index).Value = TextBox2.Text
                    CellEditRecordKeep()
                    WorkCheck.プロジェクト種類()
                    WorkCheck.表示対象年データ抽出()
                    WorkCheck.各HyoziMode毎に表示()
                End If
                DataGridView1.Select()
            ElseIf DataGridView2.ColumnHeadersDefaultCellStyle.BackColor = Color.MediumVioletRed Then
                DataGridView2.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                If CurrentColumn = 0 Then
                    If Not Date.TryParse(TextBox2.Text, datevalue) Then
                        GoTo L0
                    End If
                    Dim msg3 As String = CDate(TextBox2.Text).ToShortDateString
                    DataGridView2(CurrentColumn, DataGridView2.CurrentRow.Index).Value = msg3
                    DataGridView2(CurrentColumn, DataGridView2.CurrentRow.Index).Value = TextBox2.Text
                    CellEditRecordKeep()
                    WorkCheck.プロジェクト種類()
                    WorkCheck.表示対象年データ抽出()
                    WorkCheck.各HyoziMode毎に表示()
                ElseIf CurrentColumn = 2 Then
                    TextBox2.Visible = False
                    ' Only a text that parses as a date is stored, with the 済 suffix added; any
                    ' other text leaves the cell as it was.
                    If Date.TryParse(TextBox2.Text, datevalue) Then
                        Dim msg3 As String = CDate(TextBox2.Text).ToShortDateString + "済"
                        DataGridView2(CurrentColumn, DataGridView2.CurrentRow.Index).Value = msg3
                    End If
                Else
                    ' Every other column of the second grid takes the raw text unchanged.
                    DataGridView2(CurrentColumn, DataGridView2.CurrentRow.Index).Value = TextBox2.Text
                End If
                CellEditRecordKeep()
                DataGridView2.Select()
            End If
            TextBox2.Visible = False
        End If
        ' These two lines run for every key that reaches the handler, not only Enter, so any
        ' keystroke in the box marks the data changed.
        DateEdit = False
        wp3datachange = True
        ' Escape only closes the box and gives focus back to the first grid; the typed text is
        ' discarded.
        If e.KeyCode = Keys.Escape Then
            DataGridView1.Enabled = True
            DataGridView1.Select()
            TextBox2.Visible = False
        End If
' Reached by every key and by a failed date parse, so both grids return to full-row selection.
L0:
        DataGridView1.Enabled = True
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
    End Sub
    Private Sub TextBox2_DoubleClick(sender As Object, e As EventArgs) Handles TextBox2.DoubleClick
        ' The Tag mapping is column 1 to 1, column 0 to 3 and column 2 to 5; CloseUp treats 1 and
        ' 3 alike and gives 5 a direct write.
        If CurrentColumn = 1 Or CurrentColumn = 0 Or CurrentColumn = 2 Then
            Select Case CurrentColumn
                Case 1
                    DateTimePicker1.Tag = 1
                Case 0
                    DateTimePicker1.Tag = 3
                Case 2
                    DateTimePicker1.Tag = 5
            End Select
            ' Only the first 10 characters are taken, which drops a trailing 済 before the text is
            ' converted to the picker's Date.
            DateTimePicker1.Value = Strings.Left(TextBox2.Text, 10)
            DateEdit = True
            DataGridView1.Enabled = False
            DateTimePicker1.Select()
        End If
    End Sub

    ''' <summary>
    ''' For the first grid, the new date or name is copied to every record of the project. For the
    ''' second grid, only the record named by the row's SerialNumber is updated.
    ''' </summary>
    Private Sub CellEditRecordKeep()            'セルの内容をデータに記録し，更新
        Dim i As Integer
        ' Any run-time error, such as a grid with no current row, jumps to L1 and also skips the
        ' CurrentPJindex update and the Edited mark.
        On Error GoTo L1
        If DataGridView1.ColumnHeadersDefaultCellStyle.BackColor = Color.MediumVioletRed Then
            i = DataGridView1.CurrentRow.Index
            ' PjSiwakeDatasu gives the number of records in the project, and PjSiwakeData(project,
            ' j) gives the serial of the j-th record, counted from 1; with kazu = 3 the loop
            ' updates three serials.
            Dim kazu As Integer = PjSiwakeDatasu(DataGridView1.Item("PJIndex", i).Value)
            Dim SN As Integer
            For j = 1 To kazu
                SN = PjSiwakeData(DataGridView1.Item("PJIndex", i).Value, j)
                If CurrentColumn = 1 And wp3Zissibi(SN) <> DataGridView1.Item("実施日", i).Value Then
                    wp3Zissibi(SN) = DataGridView1.Item(1, i).Value
                    wp3datachange = True
                ElseIf CurrentColumn = 2 And PjSyurui(DataGridView1.Item("PJIndex", i).Value) <> DataGridView1.Item("Projects", i).Value Then
                    wp3Project(SN) = DataGridView1.Item(2, i).Value
                    wp3datachange = True
                End If
            Next j
        ElseIf DataGridView2.ColumnHeadersDefaultCellStyle.BackColor = Color.MediumVioletRed Then
            i = DataGridView2.CurrentRow.Index
            Dim kazu As Integer = PjSiwakeDatasu(DataGridView1.Item("PJIndex", i).Value)
            ' SerialNumber is the index into all the wp3 per-record arrays used below.
            Dim SelialNumber As Integer = DataGridView2.Item("SerialNumber", DataGridView2.CurrentRow.Index).Value
            Select Case DataGridView2.CurrentCell.ColumnIndex
                Case 0
                    If wp3Sagyoyoteibi(SelialNumber) <> DataGridView2.Item("作業予定日", i).Value Then
                        wp3Sagyoyoteibi(SelialNumber) = TextBox2.Text
                        wp3datachange = True
                    End If
                Case 1
                    If wp3Sagyo(SelialNumber) <> DataGridView2.Item("作業内容", i).Value Then
                        wp3Sagyo(SelialNumber) = TextBox2.Text
                        wp3datachange = True
                    End If
                Case 2
                    If wp3Syoribi(SelialNumber) <> DataGridView2.Item("処理日", i).Value Then
                        ' The cell value, which may carry the 済 suffix, is stored here rather than
                        ' the raw TextBox2 text.
                        wp3Syoribi(SelialNumber) = DataGridView2.Item("処理日", i).Value
                        wp3datachange = True
                    End If
            End Select
        End If
        CurrentPJindex = DataGridView1.Item("PJIndex", DataGridView1.CurrentRow.Index).Value
        ' The current second-grid record is marked as edited, on both paths, so a second-grid row
        ' must be current.
        WP3TmpDataSelialNumber(DataGridView2.Item("SerialNumber", DataGridView2.CurrentRow.Index).Value) = "Edited"
L1:
    End Sub
    Private Sub DateTimePicker1_KeyDown(sender As Object, e As KeyEventArgs) Handles DateTimePicker1.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Copies the picked date back into the overlay; a second Enter there commits it.
            TextBox2.Text = DateTimePicker1.Value.ToShortDateString
            TextBox2.Select()
        End If
    End Sub

    Private Sub DateTimePicker1_MouseEnter(sender As Object, e As EventArgs) Handles DateTimePicker1.MouseEnter
        If TextBox2.Visible And DateEdit = True Then
            Label3.Text = "Enterキーで入力セルにフォーカス移動"
            Label3.Visible = True
        End If
    End Sub

    Private Sub TextBox2_MouseEnter(sender As Object, e As EventArgs) Handles TextBox2.MouseEnter
        If CurrentColumn = 0 Or CurrentColumn = 1 Or CurrentColumn = 2 Then
            Label3.Text = "カレンダーから入力するには，ダブルクリックしてください。"
        Else
            Label3.Text = "編集後，Enterキーで確定"
        End If
        Label3.Visible = True
    End Sub

    ''' <summary>
    ''' Tags 1 and 3 only refill TextBox2 and wait for Enter. Tag 5 writes the 処理日 cell and
    ''' wp3Syoribi at once with the 済 suffix, with no Enter step.
    ''' </summary>
    Private Sub DateTimePicker1_CloseUp(sender As Object, e As EventArgs) Handles DateTimePicker1.CloseUp
        If DateTimePicker1.Tag = 1 Or DateTimePicker1.Tag = 3 Then
            TextBox2.Text = DateTimePicker1.Value.ToShortDateString
            TextBox2.Select()
        ElseIf DateTimePicker1.Tag = 5 Then
            CurrentSerialNumber = DataGridView2.Item("SerialNumber", DataGridView2.CurrentRow.Index).Value
            DataGridView2.Item("処理日", DataGridView2.CurrentRow.Index).Value = DateTimePicker1.Value.ToShortDateString + "済"
            CurrentPJindex = DataGridView1.Item("PJIndex", DataGridView1.CurrentRow.Index).Value
            wp3Syoribi(CurrentSerialNumber) = DataGridView2.Item("処理日", DataGridView2.CurrentRow.Index).Value
            wp3datachange = True
            DateEdit = False
            DataGridView2.Select()
        End If
    End Sub
    Private Sub DateTimePicker1_Gotfocus(sender As Object, e As EventArgs) Handles DateTimePicker1.GotFocus
        ' Resume Next lets a non-date in TextBox2 leave the picker's value as it is instead of
        ' raising an error.
        On Error Resume Next
        DateTimePicker1.Value = CDate(TextBox2.Text)
        ' F4 opens the drop-down at once, so choosing a day fires CloseUp.
        SendKeys.Send("{F4}")
    End Sub
    ''' <summary>
    ''' Takes MouseEventArgs and has no Handles clause; its Tag mapping sends column 0 to 1 and
    ''' column 1 to 3.
    ''' </summary>
    Private Sub TextBox2_DoubleClick(sender As Object, e As MouseEventArgs)
        If CurrentColumn = 0 Or CurrentColumn = 1 Or CurrentColumn = 2 Then
            Select Case CurrentColumn
                Case 0
                    DateTimePicker1.Tag = 1
                Case 1
                    DateTimePicker1.Tag = 3
                Case 2
                    DateTimePicker1.Tag = 5
            End Select
            DateTimePicker1.Value = Strings.Left(TextBox2.Text, 10)
            DateEdit = True
            DataGridView1.Enabled = False
            DateTimePicker1.Select()
        End If
    End Sub

    ''' <summary>
    ''' Stamps today's date with the 済 suffix into 処理日 and sets wp3datachange only when the stored
    ''' value actually differs.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        GroupBox1.Visible = False
        CurrentColumn = 2
        SelectedRowIndex = DataGridView2.CurrentRow.Index
        DataGridView2(CurrentColumn, SelectedRowIndex).Value = Date.Today.ToShortDateString + "済"
        CurrentSerialNumber = DataGridView2.Item("SerialNumber", SelectedRowIndex).Value
        If wp3Syoribi(CurrentSerialNumber) <> DataGridView2(CurrentColumn, SelectedRowIndex).Value Then
            wp3Syoribi(CurrentSerialNumber) = DataGridView2(CurrentColumn, SelectedRowIndex).Value
            wp3datachange = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the calendar for 処理日 with Tag 5, so CloseUp writes the chosen date straight into the
    ''' cell and array.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        GroupBox1.Visible = False
        CurrentColumn = 2
        SelectedRowIndex = DataGridView2.CurrentRow.Index
        DataGridView2.CurrentCell = DataGridView2(CurrentColumn, SelectedRowIndex)
        If DataGridView2.CurrentCell.Value <> Nothing Then
            ' Mid keeps the first 10 characters so the 済 suffix is removed before conversion.
            DateTimePicker1.Value = CDate(Mid(DataGridView2(CurrentColumn, SelectedRowIndex).Value, 1, 10))
            DataGridView2.CurrentCell.Value = DateTimePicker1.Value
        End If
        DateTimePicker1.Tag = 5
        DateTimePicker1.Select()
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        GroupBox1.Visible = False
    End Sub

    ''' <summary>
    ''' Clears 処理日 both in the grid and in wp3Syoribi for the current record.
    ''' </summary>
    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click
        DataGridView2.CurrentCell.Value = Nothing
        GroupBox1.Visible = False
        CurrentColumn = 2
        CurrentSerialNumber = DataGridView2.Item("SerialNumber", DataGridView2.CurrentRow.Index).Value
        wp3Syoribi(CurrentSerialNumber) = Nothing
        wp3datachange = True
    End Sub
    Private Sub ListBox1_DragEnter(sender As Object, e As DragEventArgs) Handles ListBox1.DragEnter
        ' Only file drops are accepted, and as a copy; the Link branch of DataFileDragDrop is
        ' reached only if a caller passes that effect.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
    ''' <summary>
    ''' efn is the drop effect and DEA the drag arguments. Each dropped path is added to ListBox1,
    ''' and TextBox2 is left showing the last one.
    ''' </summary>
    Private Sub DataFileDragDrop(efn, DEA)
        Dim p As Process()
        If efn = DragDropEffects.Copy Then
            Dim fn() As String = DEA.Data.GetData(DataFormats.FileDrop, False)
            For i As Integer = 0 To UBound(fn)
                If fn(i).EndsWith(".lnk") Then
                    ' Resume Next stays in effect for the rest of the procedure, so a shortcut
                    ' that cannot be read is added with its own path.
                    On Error Resume Next
                    ' When fn(i) is already a rooted path, Path.Combine returns it unchanged, so
                    ' the Recent folder is used only for relative names.
                    Dim LinkFileName = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Recent), fn(i))
                    Dim tmp As New IWshRuntimeLibrary.WshShell
                    ' CreateShortcut on an existing .lnk loads it, which lets TargetPath replace
                    ' the shortcut path with the file it points to.
                    Dim tmp2 As IWshRuntimeLibrary.IWshShortcut = tmp.CreateShortcut(LinkFileName)
                    fn(i) = tmp2.TargetPath
                    LinkFileName = Nothing
                    ' Both COM objects are released right away so that no shell object stays alive
                    ' for each shortcut.
                    Runtime.InteropServices.Marshal.FinalReleaseComObject(tmp2)
                    Runtime.InteropServices.Marshal.FinalReleaseComObject(tmp)
                End If
                ListBox1.Items.Add(fn(i))
                TextBox2.Text = fn(i)
            Next
        ElseIf efn = DragDropEffects.Link Then
            Dim MyTExtData As String = DEA.Data.GetData(DataFormats.Text)
            ListBox1.Items.Add(MyTExtData)
            TextBox2.Text = MyTExtData
        End If
        作業ファイル更新()
        p = Process.GetProcessesByName("EXPLORER.EXE")
        For Each p1 As Process In p
            p1.Kill()
        Next
        wp3datachange = True
    End Sub
    ''' <summary>
    ''' Joins the list as a comma string, so items a, b and c become "a,b,c". An empty list stores
    ''' Nothing, and one item is stored alone.
    ''' </summary>
    Private Sub 作業ファイル更新()
        Dim MyTmpstr As String = Nothing
        If ListBox1.Items.Count = 0 Then
            MyTmpstr = Nothing
        ElseIf ListBox1.Items.Count = 1 Then
            MyTmpstr = ListBox1.Items(0)
        ElseIf ListBox1.Items.Count > 1 Then
            For i = 0 To ListBox1.Items.Count - 2
                MyTmpstr = MyTmpstr & ListBox1.Items(i) & ","
            Next i
            MyTmpstr += ListBox1.Items(ListBox1.Items.Count - 1)
        End If
        ' The target record comes from the second grid at SelectedRowIndex; a later click on the
        ' first grid changes that index too.
        wp3FileData(DataGridView2.Item("SerialNumber", SelectedRowIndex).Value) = MyTmpstr
        wp3datachange = True
    End Sub
    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' Hiding the overlay discards any edit that was not committed; both grids write the same
        ' SelectedRowIndex, so the last grid clicked decides it.
        TextBox2.Visible = False
        SelectedRowIndex = DataGridView1.CurrentRow.Index
    End Sub

    Private Sub DataGridView2_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView2.CellClick
        TextBox2.Visible = False
        SelectedRowIndex = DataGridView2.CurrentRow.Index
    End Sub

    Private Sub 作業内容とEntryPicture1の表示()
        Dim ImgPjindex As Integer
        ' WorksInPJ runs before the error handler is set, so errors there are not caught by this
        ' procedure.
        Call WorksInPJ()
        On Error GoTo L0
        PictureBox1.Image = Nothing
        GroupBox2.Visible = False
        ImgPjindex = DataGridView1.Item("PJIndex", DataGridView1.CurrentRow.Index).Value
        ' The number of stored pictures for the project; the thumbnails are cleared every time,
        ' but filled only when this is positive.
        Dim siryoukazu As Integer = ImgPJgotoTorokusu(ImgPjindex)
        StartImgNumber1 = 1
        EndImgNumber1 = 10
        SelectedPJIndex = ImgPjindex
        Button3.Visible = False
        Call EntryPicture1配列の削除()
        If siryoukazu > 0 Then
            Call EntryPicture1表示()
        End If
        Label11.Text = ImgPJgotoTorokusu(SelectedPJIndex)
        ' If anything above fails, L0 is reached and both labels keep the previous project's text.
        Label8.Text = PjSyurui(ImgPjindex) + "　　実施日:" + PjZissibi(ImgPjindex)
        Label8.Visible = True
L0:
    End Sub

    Private Sub EntryPicture1配列の削除()
        ' If the array holds fewer than ten boxes or is not set, the error ends the loop early and
        ' the remaining boxes stay as they were.
        On Error GoTo L0
        PictureBox1.Visible = False
        PictureBox2.Visible = False
        For i = 0 To 9
            EntryPicture1(i).Image = Nothing
            EntryPicture1(i).Visible = False
        Next
L0:
    End Sub
End Class

' Moves records picked in one of four lists into DataGridView1 when Button4 is clicked, and
' sourcelist decides which list is read. ListBox1 and ListBox2 hold projects of the A and B data,
' while ListBox3 and ListBox4 hold record lines of A and B. Every item ends in a number, which is
' read from its last four characters. A moved record gets a leading "*" in Awp3Zissibi or
' Bwp3Zissibi, and the project list rebuilds test for that mark. Afterwards the matching 読込from
' flag is set, the grid takes focus and context menu items 0 to 2 are turned off while 4 to 6 are
' turned on.
Partial Public Class WP3PJFileEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Work is only done when the list named by sourcelist has a selection. With none, only the
    ''' closing steps run, so Button4 still hides and the grid still gets focus.
    ''' </summary>
    Private Sub Button4_MouseClick(sender As Object, e As MouseEventArgs) Handles Button4.MouseClick
        Button8.Visible = True
        Dim c As Integer
        If sourcelist = "List1" And ListBox1.SelectedItems.Count > 0 Then
            ' Each selected project (Ctrl+click may pick them apart), by the number its item ends in.
            For Each idx As Integer In ListBox1.SelectedIndices
                ' The project number sits in the item's last four characters, and CInt ignores the
                ' padding spaces in front of a short number.
                Dim pj As Integer = CInt(Strings.Right(CStr(ListBox1.Items(idx)), 4))
                ' APjSiwakeDatasu(pj) is the record count of project pj and APjSiwakeData(pj, k)
                ' is its k-th record number, counted from 1.
                For k As Integer = 1 To APjSiwakeDatasu(pj)
                    c = APjSiwakeData(pj, k)
                    ' Records already moved as tasks carry the "*" and are not moved again; the
                    ' others get it, as a task move gives it, so no list shows them again.
                    If InStr(Awp3Zissibi(c), "*") = 0 Then
                        DataGridView1.Rows.Add(1)
                        FromAtoDataGridview(c)
                        Awp3Zissibi(c) = "*" & Awp3Zissibi(c)
                    End If
                Next
            Next
            ' Removal runs from the end so that the indices of selected items not yet visited do
            ' not shift.
            For idx As Integer = ListBox1.Items.Count - 1 To 0 Step -1
                If ListBox1.GetSelected(idx) Then ListBox1.Items.RemoveAt(idx)
            Next
            ' After a project move, the A record list is emptied rather than updated.
            ListBox3.Items.Clear()
            読込fromA = True
        ElseIf sourcelist = "List2" And ListBox2.SelectedItems.Count > 0 Then
            ' Same steps as the List1 branch, using the B arrays, ListBox2 and ListBox4.
            For Each idx As Integer In ListBox2.SelectedIndices
                Dim pj As Integer = CInt(Strings.Right(CStr(ListBox2.Items(idx)), 4))
                For k As Integer = 1 To BPjSiwakeDatasu(pj)
                    c = BPjSiwakeData(pj, k)
                    If InStr(Bwp3Zissibi(c), "*") = 0 Then
                        DataGridView1.Rows.Add(1)
                        FromBtoDatagridview(c)
                        Bwp3Zissibi(c) = "*" & Bwp3Zissibi(c)
                    End If
                Next
            Next
            For idx As Integer = ListBox2.Items.Count - 1 To 0 Step -1
                If ListBox2.GetSelected(idx) Then ListBox2.Items.RemoveAt(idx)
            Next
            ListBox4.Items.Clear()
            読込fromB = True
        ElseIf sourcelist = "List3" And ListBox3.SelectedItems.Count > 0 Then
            ' The scan covers only the span between the first and last entries of SelectedIndices.
            ASelectIdxS = ListBox3.SelectedIndices(0)
            ASelectIdxE = ListBox3.SelectedIndices(ListBox3.SelectedIndices.Count - 1)
            Dim cnt As Integer
            For idx As Integer = ASelectIdxS To ASelectIdxE
                ' Only selected lines (Ctrl+click may pick them apart). Lines starting with "----"
                ' are separators, not data, and would not convert with CInt.
                If ListBox3.GetSelected(idx) And Strings.Left(CStr(ListBox3.Items(idx)), 4) <> "----" Then
                    DataGridView1.Rows.Add(1)
                    c = CInt(Strings.Right(CStr(ListBox3.Items(idx)), 4))
                    FromAtoDataGridview(c)
                End If
            Next
            読込fromA = True
            ' Marking and removal happen in a second, backward pass after all rows are added, so
            ' removing lines cannot shift the indices the first pass reads.
            For idx As Integer = ListBox3.Items.Count - 1 To 0 Step -1
                If ListBox3.GetSelected(idx) And Strings.Left(CStr(ListBox3.Items(idx)), 4) <> "----" Then
                    c = CInt(Strings.Right(CStr(ListBox3.Items(idx)), 4))
                    Awp3Zissibi(c) = "*" & Awp3Zissibi(c)
                    ListBox3.Items.RemoveAt(idx)
                End If
            Next
            ' ListBox1 is rebuilt from scratch, and a project is listed only while at least one of
            ' its records lacks the "*". For example, a project whose three records were all just
            ' moved drops out.
            ListBox1.Items.Clear()
            For pj As Integer = 1 To APjsu
                cnt = 0
                For k As Integer = 1 To APjSiwakeDatasu(pj)
                    Dim dataNo As Integer = APjSiwakeData(pj, k)
                    If InStr(Awp3Zissibi(dataNo), "*") = 0 Then
                        cnt += 1
                    End If
                Next
                If cnt > 0 Then
                    ' Space(100) pushes the project number to the end so that Right(..., 4) reads
                    ' it back. For pj = 12 the last four characters are two spaces followed by
                    ' "12".
                    ListBox1.Items.Add(APjZissibi(pj) & "  " & APjSyurui(pj) & Space(100) & CStr(pj))
                End If
            Next
            ' Removing lines can leave two equal "----" separators next to each other. Walking up
            ' from the end drops the lower one of each pair, and the loop stops at 1 because each
            ' line is compared with the one above it.
            For idx As Integer = ListBox3.Items.Count - 1 To 1 Step -1
                If ListBox3.Items(idx) = ListBox3.Items(idx - 1) And Strings.Left(CStr(ListBox3.Items(idx)), 4) = "----" Then
                    ListBox3.Items.RemoveAt(idx)
                End If
            Next
            ' When ListBox3 is empty, Items(0) would throw, so On Error Resume Next skips the
            ' check and On Error GoTo 0 restores normal error handling.
            On Error Resume Next
            If Strings.Left(CStr(ListBox3.Items(0)), 4) = "----" Then
                ListBox3.Items.RemoveAt(0)
            End If
            On Error GoTo 0
        ElseIf sourcelist = "List4" And ListBox4.SelectedItems.Count > 0 Then
            ' Same steps as the List3 branch, using the B arrays, ListBox4 and ListBox2.
            BSelectIdxS = ListBox4.SelectedIndices(0)
            BSelectIdxE = ListBox4.SelectedIndices(ListBox4.SelectedIndices.Count - 1)
            Dim cnt As Integer
            For idx As Integer = BSelectIdxS To BSelectIdxE
                If ListBox4.GetSelected(idx) And Strings.Left(CStr(ListBox4.Items(idx)), 4) <> "----" Then
                    DataGridView1.Rows.Add(1)
                    c = CInt(Strings.Right(CStr(ListBox4.Items(idx)), 4))
                    FromBtoDatagridview(c)
                End If
            Next
            読込fromB = True
            For idx As Integer = ListBox4.Items.Count - 1 To 0 Step -1
                If ListBox4.GetSelected(idx) And Strings.Left(CStr(ListBox4.Items(idx)), 4) <> "----" Then
                    c = CInt(Strings.Right(CStr(ListBox4.Items(idx)), 4))
                    Bwp3Zissibi(c) = "*" & Bwp3Zissibi(c)
                    ListBox4.Items.RemoveAt(idx)
                End If
            Next
            ListBox2.Items.Clear()
            For pj As Integer = 1 To BPjsu
                cnt = 0
                For k As Integer = 1 To BPjSiwakeDatasu(pj)
                    Dim dataNo As Integer = BPjSiwakeData(pj, k)
                    If InStr(Bwp3Zissibi(dataNo), "*") = 0 Then
                        cnt += 1
                    End If
                Next
                If cnt > 0 Then
                    ListBox2.Items.Add(BPjZissibi(pj) & "  " & BPjSyurui(pj) & Space(100) & CStr(pj))
                End If
            Next
            For idx As Integer = ListBox4.Items.Count - 1 To 1 Step -1
                If ListBox4.Items(idx) = ListBox4.Items(idx - 1) And Strings.Left(CStr(ListBox4.Items(idx)), 4) = "----" Then
                    ListBox4.Items.RemoveAt(idx)
                End If
            Next
            ' Here the empty case is guarded by the count test instead of On Error.
            If ListBox4.Items.Count > 0 AndAlso Strings.Left(CStr(ListBox4.Items(0)), 4) = "----" Then
                ListBox4.Items.RemoveAt(0)
            End If
        End If
        新規作成データファイル登録ToolStripMenuItem.Enabled = True
        ' Button4 hides after every click, whether or not anything was selected, and Button8 was
        ' already shown at the start.
        Button4.Visible = False
        DataGridView1.Focus()
        Label8.Text = "セル選択モード"
        Label11.Text = "データ数 = " & CStr(DataGridView1.Rows.Count)
        ' Item 3 of the context menu is left as it is.
        ContextMenuStrip1.Items(0).Enabled = False
        ContextMenuStrip1.Items(1).Enabled = False
        ContextMenuStrip1.Items(2).Enabled = False
        ContextMenuStrip1.Items(4).Enabled = True
        ContextMenuStrip1.Items(5).Enabled = True
        ContextMenuStrip1.Items(6).Enabled = True
    End Sub

End Class

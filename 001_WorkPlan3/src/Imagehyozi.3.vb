' Partial form class for an image viewer. Its handlers page a thumbnail grid, pick projects from a
' grid, fill three entry groups, and edit image memos. The thumbnail grid has サムネイル表示段数 rows of 20
' slots in Picturethumbnail, and Button12 and Button13 scroll it one row at a time. Both keep
' 表示Startthumbnailnum and 表示Endthumbnailnum as a 1-based range over the file names in ListBox1,
' whose total is ImgSu. A click in DataGridView1 loads the clicked project into the first unlocked
' entry group and records it in SelectedPJIndex. CurrentEntryGroupNumber and that group's selected
' image tag then decide which ImgEntryMemo slot the memo box writes to.
Partial Public Class Imagehyozi
    Inherits Form

    ''' <summary>
    ''' CheckBox3.Tag is used as a grid row index. Checking paints that row's first four cells
    ''' orange, and unchecking paints them white and hides group 3's paging buttons.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked Then
            For i As Integer = 0 To 3
                DataGridView1(i, CheckBox3.Tag).Style.BackColor = Color.Orange
            Next
        Else
            Button9.Visible = False
            Button11.Visible = False
            For i As Integer = 0 To 3
                DataGridView1(i, CheckBox3.Tag).Style.BackColor = Color.White
            Next
        End If
        ' Focus goes back to the grid so keyboard navigation keeps working after the click.
        DataGridView1.Select()
    End Sub
    ''' <summary>
    ''' Scrolls back one row. Rows shift down, the bottom row is dropped, and the top row is
    ''' reloaded from ListBox1. Example with 3 rows: a start of 41 becomes 21, so the view covers 21
    ''' to 80, capped at ImgSu.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        Dim Imgfilename As String
        Dim torkimgNZYuu() As String

        ' Only the bottom row's images are disposed, because they fall off the grid. The shift
        ' below copies references, so the other images must stay alive.
        For num As Integer = 0 To 19
            If Picturethumbnail(20 * (サムネイル表示段数 - 1) + num).Image IsNot Nothing Then Picturethumbnail(20 * (サムネイル表示段数 - 1) + num).Image.Dispose()
        Next
        ' Rows are walked from the bottom up so that each row is copied before it is overwritten.
        ' Going top-down would spread row 0 into every row.
        For rw As Integer = (サムネイル表示段数 - 1) To 1 Step -1
            For num As Integer = 0 To 19
                Picturethumbnail(20 * rw + num).Image = Picturethumbnail(20 * (rw - 1) + num).Image
                Picturethumbnail(20 * rw + num).Name = Picturethumbnail(20 * (rw - 1) + num).Name
                Picturethumbnail(20 * rw + num).Tag = Picturethumbnail(20 * (rw - 1) + num).Tag
                Picturethumbnail(20 * rw + num).BackColor = Picturethumbnail(20 * (rw - 1) + num).BackColor
            Next
        Next

        表示Startthumbnailnum -= 20
        ' A start of 1 means the first row is shown, so the end is the smaller of 20*rows and
        ' ImgSu, and there is nothing earlier to scroll to.
        If 表示Startthumbnailnum = 1 Then
            If ImgSu >= 20 * サムネイル表示段数 Then
                表示Endthumbnailnum = 20 * サムネイル表示段数
            Else
                表示Endthumbnailnum = ImgSu
            End If
            Button12.Visible = False
        Else
            ' Example with 3 rows, start 21 and ImgSu 70: 21+60-1 gives 80, which is at least 70,
            ' so the end is 70.
            If (表示Startthumbnailnum + 20 * サムネイル表示段数 - 1) >= ImgSu Then
                表示Endthumbnailnum = ImgSu
            Else
                表示Endthumbnailnum = 表示Startthumbnailnum + 20 * サムネイル表示段数 - 1
            End If
        End If
        Dim RowStartNum As Integer = 表示Startthumbnailnum + 20 * (サムネイル表示段数 - 1)

        ' The top row's old images now belong to the row below after the shift, so they are set to
        ' Nothing here rather than disposed.
        For num As Integer = 0 To 19
            If 表示Startthumbnailnum + num > ImgSu Then Exit For
            Picturethumbnail(num).Image = Nothing
            Picturethumbnail(num).Name = Nothing
            Picturethumbnail(num).Tag = Nothing
        Next

        ' 表示Startthumbnailnum is 1-based while the ListBox1 index is 0-based, hence the -1. Name
        ' keeps the file name and Tag keeps the list index as a string.
        For num As Integer = 0 To 19
            If 表示Startthumbnailnum + num > ImgSu Then Exit For
            Imgfilename = ListBox1.Items(表示Startthumbnailnum - 1 + num)
            ' A stream, since GDI+ under Mono does not take a "\" path.
            Picturethumbnail(num).Image = System.Drawing.Image.FromStream(New System.IO.FileStream(TreeView1.SelectedNode.FullPath & "\" & Imgfilename, System.IO.FileMode.Open, System.IO.FileAccess.Read))
            Picturethumbnail(num).Name = Imgfilename
            Picturethumbnail(num).Tag = (表示Startthumbnailnum - 1 + num).ToString
        Next

        ' Builds the registered-image list for the current row's project. Slot 0 is filler, and
        ' slots 1 to TorplanSu hold Img登録DataName with its first five characters removed, so they
        ' compare directly with the file names.
        Dim TorplanSu As Integer = ImgPJgotoTorokusu(DataGridView1("ProjectIndex", DataGridView1.CurrentRow.Index).Value)
        ReDim torkimgNZYuu(TorplanSu)
        torkimgNZYuu(0) = 0
        For tataku As Integer = 1 To TorplanSu
            torkimgNZYuu(tataku) = Mid(Img登録DataName(DataGridView1("ProjectIndex", DataGridView1.CurrentRow.Index).Value, tataku), 6)
        Next
        ' Thumbnails whose file name is registered to the project are highlighted orange, and all
        ' others take the form's back color.
        For num As Integer = 0 To 19

            Imgfilename = ListBox1.Items(表示Startthumbnailnum - 1 + num)
            If Array.IndexOf(torkimgNZYuu, Imgfilename) >= 0 Then
                Picturethumbnail(num).BackColor = Color.Orange
            Else
                Picturethumbnail(num).BackColor = Me.BackColor
            End If
        Next
        ' The range label reads "start ～ end 総数:total". The preview and the detail labels are
        ' cleared because the selected thumbnail may have scrolled away.
        Label7.Visible = True

        Label7.Text = 表示Startthumbnailnum & " ～ " & 表示Endthumbnailnum & "     　総数:" & ImgSu
        PictureBox1.Image = Nothing
        Label3.Visible = False

        ' After scrolling back there is always a later row, so the forward button is shown.
        Button13.Visible = True
        GroupBox2.Visible = False
        Label1.Visible = False
        Label2.Visible = False
        Label9.Visible = False
    End Sub


    ''' <summary>
    ''' Mirror of Button12. The top row is dropped, rows shift up, and the bottom row is loaded.
    ''' toutukimgSu is the 1-based number of the first image in the bottom row. Example with 3 rows
    ''' and ImgSu 70: start 21 gives toutukimgSu 61 and end 70, so slots 10 to 19 of the bottom row
    ''' stay empty.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Dim toutukimgSu As Integer
        Dim Imgfilename As String
        Dim torkimgNZYuu() As String

        ' The top row's images are disposed because they leave the grid. The shift copies
        ' references into the upper rows.
        For num As Integer = 0 To 19
            If Picturethumbnail(num).Image IsNot Nothing Then Picturethumbnail(num).Image.Dispose()
        Next
        ' Rows are walked top-down so that each row is read before it is overwritten.
        For rw As Integer = 0 To (サムネイル表示段数 - 2)
            For num As Integer = 0 To 19
                Picturethumbnail(20 * rw + num).Image = Picturethumbnail(20 * (rw + 1) + num).Image
                Picturethumbnail(20 * rw + num).Name = Picturethumbnail(20 * (rw + 1) + num).Name
                Picturethumbnail(20 * rw + num).Tag = Picturethumbnail(20 * (rw + 1) + num).Tag
                Picturethumbnail(20 * rw + num).BackColor = Picturethumbnail(20 * (rw + 1) + num).BackColor
            Next
        Next

        表示Startthumbnailnum += 20
        toutukimgSu = 表示Startthumbnailnum + 20 * (サムネイル表示段数 - 1)

        If toutukimgSu + 20 - 1 >= ImgSu Then
            表示Endthumbnailnum = ImgSu
        Else
            表示Endthumbnailnum = toutukimgSu + 20 - 1
        End If

        ' The bottom row's references were copied to the row above, so they are only cleared here.
        For num As Integer = 0 To 19
            Picturethumbnail(20 * (サムネイル表示段数 - 1) + num).Image = Nothing
            Picturethumbnail(20 * (サムネイル表示段数 - 1) + num).Name = Nothing
            Picturethumbnail(20 * (サムネイル表示段数 - 1) + num).Tag = Nothing
        Next
        For num As Integer = 0 To 19
            ' Here Tag receives an Integer, while Button12 stores a String.
            If toutukimgSu + num > ImgSu Then Exit For
            Imgfilename = ListBox1.Items(toutukimgSu + num - 1)
            Picturethumbnail(20 * (サムネイル表示段数 - 1) + num).Image = System.Drawing.Image.FromStream(New System.IO.FileStream(TreeView1.SelectedNode.FullPath & "\" & Imgfilename, System.IO.FileMode.Open, System.IO.FileAccess.Read))
            Picturethumbnail(20 * (サムネイル表示段数 - 1) + num).Name = (Imgfilename)
            Picturethumbnail(20 * (サムネイル表示段数 - 1) + num).Tag = toutukimgSu + num - 1
        Next
        On Error GoTo 0
        Dim rowno As Integer = DataGridView1("ProjectIndex", DataGridView1.CurrentRow.Index).Value
        Dim TorplanSu As Integer = ImgPJgotoTorokusu(rowno)
        ReDim torkimgNZYuu(TorplanSu)
        torkimgNZYuu(0) = 0

        For tataku As Integer = 1 To TorplanSu
            torkimgNZYuu(tataku) = Mid(Img登録DataName(DataGridView1("ProjectIndex", DataGridView1.CurrentRow.Index).Value, tataku), 6)
        Next
        ' The first slot past ImgSu hides the forward button and stops highlighting, which leaves
        ' the later slots' colors unchanged.
        For num As Integer = 0 To 19
            If toutukimgSu + num <= ImgSu Then
                Imgfilename = ListBox1.Items(toutukimgSu + num - 1)
            Else
                Button13.Visible = False
                Exit For
            End If

            If Array.IndexOf(torkimgNZYuu, Imgfilename) >= 0 Then
                Picturethumbnail(20 * (サムネイル表示段数 - 1) + num).BackColor = Color.Orange
            Else
                Picturethumbnail(20 * (サムネイル表示段数 - 1) + num).BackColor = Me.BackColor
            End If
        Next
        ' This also hides the button when the last image lands exactly in the final slot.
        If 表示Endthumbnailnum >= ImgSu Then Button13.Visible = False
        Label7.Visible = True
        Label7.Text = 表示Startthumbnailnum & " ～ " & 表示Endthumbnailnum & "     　総数:" & ImgSu
        PictureBox1.Image = Nothing
        Label3.Visible = False
        ' After scrolling forward there is always an earlier row.
        Button12.Visible = True
        GroupBox2.Visible = False
        Label1.Visible = False
        Label2.Visible = False
        Label9.Visible = False
    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        WorkCheck.WorkPlanHelpHyozi()
    End Sub
    ''' <summary>
    ''' Space jumps to the next marked row. Home and End move to the first or last row. Every branch
    ''' keeps CurrentPJindex equal to the project of the row that ends up current.
    ''' </summary>
    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown
        If e.KeyCode = Keys.Space Then
            ToMarkRow()
        ElseIf e.KeyCode = Keys.Home Then
            DataGridView1.CurrentCell = DataGridView1(0, 0)
            CurrentPJindex = DataGridView1("ProjectIndex", 0).Value
        ElseIf e.KeyCode = Keys.End Then
            DataGridView1.CurrentCell = DataGridView1(0, DataGridView1.Rows.Count - 1)
            CurrentPJindex = DataGridView1("ProjectIndex", DataGridView1.Rows.Count - 1).Value
        ElseIf e.KeyCode = Keys.Down Then
            ' Down on the last row wraps to the first row, and Up on the first row wraps to the
            ' last. The grid itself moves a row on the key (Mono's even when it is marked handled),
            ' so the wrap is posted to come after that, and CurrentPJindex is the row moved to.
            If DataGridView1.CurrentRow.Index = DataGridView1.Rows.Count - 1 Then
                BeginInvoke(New MethodInvoker(Sub() DataGridView1.CurrentCell = DataGridView1(0, 0)))
                CurrentPJindex = DataGridView1("ProjectIndex", 0).Value
            Else
                DataGridView1.CurrentCell = DataGridView1(0, DataGridView1.CurrentRow.Index)
                CurrentPJindex = DataGridView1("ProjectIndex", DataGridView1.CurrentRow.Index + 1).Value
            End If
        ElseIf e.KeyCode = Keys.Up Then
            If DataGridView1.CurrentRow.Index = 0 Then
                BeginInvoke(New MethodInvoker(Sub() DataGridView1.CurrentCell = DataGridView1(0, DataGridView1.Rows.Count - 1)))
                CurrentPJindex = DataGridView1("ProjectIndex", DataGridView1.Rows.Count - 1).Value
            Else
                DataGridView1.CurrentCell = DataGridView1(0, DataGridView1.CurrentRow.Index)
                CurrentPJindex = DataGridView1("ProjectIndex", DataGridView1.CurrentRow.Index - 1).Value
            End If
        End If

    End Sub
    ''' <summary>
    ''' Paints rows whose project is flagged in ImgMarkCheck yellow with black text, and blue with
    ''' aqua text when selected. Unflagged rows keep whatever style they already have.
    ''' </summary>
    Public Sub マーク行表示()
        For rowIndex As Integer = 0 To DataGridView1.Rows.Count - 1
            If ImgMarkCheck(DataGridView1("ProjectIndex", rowIndex).Value) Then
                DataGridView1.Rows(rowIndex).DefaultCellStyle.BackColor = Color.Yellow
                DataGridView1.Rows(rowIndex).DefaultCellStyle.ForeColor = Color.Black
                DataGridView1.Rows(rowIndex).DefaultCellStyle.SelectionBackColor = Color.Blue
                DataGridView1.Rows(rowIndex).DefaultCellStyle.SelectionForeColor = Color.Aqua
            End If
        Next rowIndex
    End Sub
    ''' <summary>
    ''' Hint line shown while the mouse is over the grid.
    ''' </summary>
    Private Sub DataGridView1_MouseEnter(sender As Object, e As EventArgs) Handles DataGridView1.MouseEnter
        Label8.Text = Space(5) & "   Space=>マーク行移動"
        Label8.Visible = True
    End Sub

    Private Sub DataGridView1_MouseLeave(sender As Object, e As EventArgs) Handles DataGridView1.MouseLeave
        Label8.Text = ""
        Label8.Visible = False
    End Sub
    ''' <summary>
    ''' Moves to the next marked row after the current one, wrapping to the first mark.
    ''' HyoziMarkIndex holds 1-based grid row numbers, and element Marksu is the last mark. Example
    ''' with marks at rows 3 and 7: from row 3 (index 2), CheckIndex is 3 and the loop finds 7,
    ''' which selects index 6. From row 7, CheckIndex is 7, which equals the last mark, so the
    ''' search restarts at 0 and finds 3.
    ''' </summary>
    Private Sub ToMarkRow()
        Dim CheckIndex As Integer = DataGridView1.CurrentRow.Index + 1
        Dim MarkIndex As Integer
        ' The ArrayList copy gives an IndexOf search. Its positions match HyoziMarkIndex, so the
        ' lookup below reads back the same row number.
        Dim KeepMarkindex As New ArrayList
        KeepMarkindex.AddRange(HyoziMarkIndex)
        If CheckIndex = HyoziMarkIndex(Marksu) Then
            CheckIndex = 0
        End If

        For rowIndex As Integer = CheckIndex To DataGridView1.Rows.Count
            If KeepMarkindex.IndexOf(rowIndex + 1) >= 0 Then
                MarkIndex = HyoziMarkIndex(KeepMarkindex.IndexOf(rowIndex + 1))
                DataGridView1.CurrentCell = DataGridView1(0, MarkIndex - 1)
                Exit Sub
            End If
        Next rowIndex
    End Sub

    ''' <summary>
    ''' Resets the preview and memo, then puts the clicked project into the first group, in order 1,
    ''' 2, 3, whose lock checkbox is unchecked and whose project isn't already shown in the other
    ''' two groups. A click that matches no group only resets the display.
    ''' </summary>
    Private Sub Dgvclick()

        Dim ClickedPJIndex As Integer
        Dim GroupName As String

        GroupBox2.Visible = False


        '一覧表で　クリック
        If RadioButton1.Checked And ModifierKeys = Keys.None Then
            GroupName = TreeView1.SelectedNode.FullPath
        End If

        PictureBox1.Image = Nothing
        Label1.Text = "撮影日時："
        Label2.Text = Nothing
        Label9.Text = Nothing
        ' The handler is detached while the placeholder is written. Otherwise TextChanged would
        ' store an empty memo over the previously selected image.
        RemoveHandler TextBox1.TextChanged, AddressOf TextBox1_TextChanged
        TextBox1.Text = "備考　メモ"
        AddHandler TextBox1.TextChanged, AddressOf TextBox1_TextChanged
        GroupBox3.Visible = False
        ClickedPJIndex = DataGridView1("ProjectIndex", DataGridView1.CurrentRow.Index).Value

        ' For the chosen group, paging is reset to images 1 to 10, the old pictures are removed,
        ' and the next-page button is shown only when more than 10 images are registered.
        If CheckBox1.Checked = False And ClickedPJIndex <> SelectedPJIndex(2) And ClickedPJIndex <> SelectedPJIndex(3) Then
            CurrentEntryGroupNumber = 1
            Dim ImgTorokuSu As Integer = ImgPJgotoTorokusu(ClickedPJIndex)
            StartImgNumber1 = 1
            EndImgNumber1 = 10
            EntryPicture1配列の削除()
            Label4.Visible = False
            CheckBox1.Visible = False
            Button6.Visible = False
            SelectedPJIndex(1) = ClickedPJIndex
            If ImgTorokuSu > 0 Then
                EntryPicture1表示()
                If ImgTorokuSu > 10 Then
                    Button5.Visible = True
                Else
                    Button5.Visible = False
                    Button6.Visible = False
                End If
            End If

        ElseIf CheckBox2.Checked = False And ClickedPJIndex <> SelectedPJIndex(1) And ClickedPJIndex <> SelectedPJIndex(3) Then
            CurrentEntryGroupNumber = 2
            Dim ImgTorokuSu As Integer = ImgPJgotoTorokusu(ClickedPJIndex)
            StartImgNumber2 = 1
            EndImgNumber2 = 10
            EntryPicture2配列の削除()
            EntryPicture2配列の作成()
            Label5.Visible = False
            CheckBox2.Visible = False
            Button8.Visible = False
            SelectedPJIndex(2) = ClickedPJIndex
            If ImgTorokuSu > 0 Then
                EntryPicture2表示()
                If ImgTorokuSu > 10 Then
                    Button10.Visible = True
                Else
                    Button10.Visible = False
                    Button8.Visible = False
                End If
            End If
        ElseIf CheckBox3.Checked = False And ClickedPJIndex <> SelectedPJIndex(2) And ClickedPJIndex <> SelectedPJIndex(1) Then
            CurrentEntryGroupNumber = 3
            Dim ImgTorokuSu As Integer = ImgPJgotoTorokusu(ClickedPJIndex)
            StartImgNumber3 = 1
            EndImgNumber3 = 10
            EntryPicture3配列の削除()
            EntryPicture3配列の作成()
            Label6.Visible = False
            CheckBox3.Visible = False
            Button9.Visible = False
            SelectedPJIndex(3) = ClickedPJIndex
            If ImgTorokuSu > 0 Then
                EntryPicture3表示()
                If ImgTorokuSu > 10 Then
                    Button11.Visible = True
                Else
                    Button11.Visible = False
                    Button9.Visible = False
                End If

            End If
        End If
        ' From here on, a failing line, such as one reading an entry picture array that has no
        ' element 0, is skipped and the next line runs.
        On Error Resume Next
        ' Group headers stack under the grid. Each header sits 23 px below the bottom of the
        ' previous group's first picture.
        CheckBox1.Top = DataGridView1.Top + DataGridView1.Height + 10
        Label4.Top = CheckBox1.Top
        CheckBox2.Top = CheckBox1.Top + EntryPicture1(0).Height + 23
        CheckBox3.Top = CheckBox2.Top + EntryPicture2(0).Height + 23
        ' The paging buttons are positioned, a fifth of a picture's height below each header, only
        ' in RadioButton2 mode.
        If RadioButton2.Checked Then
            Button5.Top = CInt(CheckBox1.Top + CheckBox1.Height + EntryPicture1(0).Height / 5)
            Button6.Top = Button5.Top
            Label5.Top = CheckBox2.Top
            Button10.Top = CInt(CheckBox2.Top + CheckBox2.Height + EntryPicture2(0).Height / 5)
            Button8.Top = Button10.Top
            Label6.Top = CheckBox3.Top
            Button11.Top = CInt(CheckBox3.Top + CheckBox3.Height + EntryPicture3(0).Height / 5)
            Button9.Top = Button11.Top
        End If
    End Sub
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click


        ' Copies 取出し元File to a path the user picks, with 送出File as the default name. Cancel does
        ' nothing.
        SaveFileDialog1.FileName = 送出File
        If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub ' 保存
        FileCopy(取出し元File, SaveFileDialog1.FileName)
    End Sub
    ''' <summary>
    ''' Each of RadioButton3 to RadioButton6 sets a reduction mode label. The name label becomes
    ''' Wp3S-, Wp3M-, Wp3L- or Wp3N- plus the selected thumbnail's file name. Get縮小サイズ is shown with
    ''' thousands separators, for example 1234567 as "1,234,567Byte".
    ''' </summary>
    Private Sub RadioButton3_Click(sender As Object, e As EventArgs) Handles RadioButton3.Click
        Dim imgsize As Integer

        GroupBox1.Visible = False
        Label10.Text = "縮小モード：Ｓ"
        Label2.Text = "Wp3S-" & ListBox1.Items(SelectedthumbnailIndex)
        imgsize = Get縮小サイズ()
        Label9.Text = "FileSize : " & Format(imgsize, "#,0") & "Byte"


    End Sub

    Private Sub RadioButton4_Click(sender As Object, e As EventArgs) Handles RadioButton4.Click
        Dim imgsize As Integer
        GroupBox1.Visible = False
        Label10.Text = "縮小モード：Ｍ"
        Label2.Text = "Wp3M-" & ListBox1.Items(SelectedthumbnailIndex)
        imgsize = Get縮小サイズ()
        Label9.Text = "FileSize : " & Format(imgsize, "#,0") & "Byte"
    End Sub

    Private Sub RadioButton5_Click(sender As Object, e As EventArgs) Handles RadioButton5.Click
        Dim imgsize As Integer
        GroupBox1.Visible = False
        Label10.Text = "縮小モード：Ｌ"
        Label2.Text = "Wp3L-" & ListBox1.Items(SelectedthumbnailIndex)
        imgsize = Get縮小サイズ()
        Label9.Text = "FileSize : " & Format(imgsize, "#,0") & "Byte"
    End Sub

    Private Sub RadioButton6_Click(sender As Object, e As EventArgs) Handles RadioButton6.Click
        Dim imgsize As Integer
        GroupBox1.Visible = False
        Label10.Text = "縮小モード：無し"
        Label2.Text = "Wp3N-" & ListBox1.Items(SelectedthumbnailIndex)
        imgsize = Get縮小サイズ()
        Label9.Text = "FileSize : " & Format(imgsize, "#,0") & "Byte"
    End Sub

    ''' <summary>
    ''' Writes the memo box text into ImgEntryMemo for the current group's project and selected
    ''' image. The placeholder text is stored as an empty memo. A tag of 0, or a group number
    ''' outside 1 to 3, writes nothing.
    ''' </summary>
    Private Sub EntryMemoToArry()
        Dim ImgIndexNumber As Integer

        If CurrentEntryGroupNumber = 1 Then
            ImgIndexNumber = SelectedImageTag1
        ElseIf CurrentEntryGroupNumber = 2 Then
            ImgIndexNumber = SelectedImageTag2
        ElseIf CurrentEntryGroupNumber = 3 Then
            ImgIndexNumber = SelectedImageTag3
        End If
        Dim Memo As String
        If TextBox1.Text = "備考　メモ" Then
            Memo = ""
        Else
            Memo = TextBox1.Text
        End If

        If ImgIndexNumber > 0 Then
            ' The memo is stored against the group's selected project, not against the project
            ' in the current grid row.
            ImgEntryMemo(SelectedPJIndex(CurrentEntryGroupNumber), ImgIndexNumber) = Memo
        End If
    End Sub

    Private Sub TextBox1_Click(sender As Object, e As EventArgs) Handles TextBox1.Click

        ' The first click removes the placeholder. Otherwise a Right key press is sent to the box.
        ' The IME is then turned on for Japanese input.
        TextBox1.ForeColor = Color.Black
        If TextBox1.Text <> "備考　メモ" Then
            SendKeys.Send("{right}")
        Else
            TextBox1.Text = Nothing
        End If

        TextBox1.ImeMode = ImeMode.On

    End Sub


    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        ' Enter stores the memo and marks the registered data as changed, also counting the
        ' change.
        If e.KeyCode = Keys.Enter Then
            EntryMemoToArry()
            登録Imgデータの変更 = True : 登録Imgデータ変更回数 += 1
        End If
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        ' While firstload is set, text changes are not stored.
        If firstload = False Then EntryMemoToArry()
    End Sub
    Private Sub TextBox1_Gotfocus(sender As Object, e As EventArgs) Handles TextBox1.GotFocus
        TxtChangeFromEntryPicture = False
    End Sub

    ''' <summary>
    ''' Toggles the registered-folder list, or reports that no folder has been registered.
    ''' </summary>
    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        If ListBox2.Items.Count = 0 Then
            MsgBox("登録されたフォルダがありません！")
            Exit Sub
        End If

        If ListBox2.Visible = False Then
            ListBox2.Visible = True
        Else
            ListBox2.Visible = False
        End If
    End Sub

    Private Sub TextBox1_Lostfocus(sender As Object, e As EventArgs) Handles TextBox1.LostFocus
        ' Leaving the box also stores the memo, but only Enter raises the change flag.
        EntryMemoToArry()
    End Sub

    Private Sub Button2_MouseEnter(sender As Object, e As EventArgs) Handles Button2.MouseEnter
        Label8.Visible = True
        Label8.Text = Space(5) & "登録したフォルダを表示します。"
    End Sub

    Private Sub Button2_MouseLeave(sender As Object, e As EventArgs) Handles Button2.MouseLeave
        Label8.Visible = False
        Label8.Text = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the project grid and scrolls so that row hyoziIti is first. If the image folder is
    ''' missing, the per-project arrays are reallocated by PJsu and Maxtorokusu with zero counts,
    ''' and the folder is created and flagged as changed.
    ''' </summary>
    Private Sub 一覧表示(hyoziIti)
        Dim GroupSIndex As Integer
        Dim wkI As Integer
        Dim PjIndex As Integer

        If My.Computer.FileSystem.DirectoryExists(Wp3ImgFolder) = False Then
            ReDim ImgPJgotoTorokusu(PJsu)
            ReDim ImgMarkCheck(PJsu)
            ReDim Img登録DataName(PJsu, Maxtorokusu)
            ReDim Img撮影日時(PJsu, Maxtorokusu)
            ReDim ImgEntryMemo(PJsu, Maxtorokusu)

            For i As Integer = 0 To PJsu - 1
                ImgPJgotoTorokusu(i + 1) = 0
            Next i
            My.Computer.FileSystem.CreateDirectory(Wp3ImgFolder)
            MsgBox("プロジェクトデータファイルと同じ場所に" & vbCrLf &
               "フォルダ" & Wp3ImgFolder & "を新たに作りました。")
            登録Imgデータの変更 = True
        End If

        DataGridView1.Rows.Clear()
        ' Any failing line from here to the end is skipped, for example a mark whose row is not in
        ' the rebuilt grid.
        On Error Resume Next
        DataGridView1.Rows.Clear()

        '複数選択可
        wkI = 0
        ' EntryPJIndex is walked from 1. Column 0 gets a running 1-based number, and the hidden
        ' ProjectIndex column maps each row back to its project.
        For i As Integer = 1 To UBound(EntryPJIndex)
            PjIndex = EntryPJIndex(i)

            GroupSIndex = PjSiwakeData(PjIndex, 1)

            ' A project is listed when its group is selected in WorkCheck's group list, when "All
            ' Group" is selected, or when GListIndexSelected(0) is set.
            If WorkCheck.GroupSelectList.SelectedItems.IndexOf(wp3group(GroupSIndex)) > -1 Or WorkCheck.GroupSelectList.SelectedItem = "All Group" Or GListIndexSelected(0) Then
                DataGridView1.Rows.Add(1)
                wkI = wkI + 1
                DataGridView1(0, wkI - 1).Value = wkI
                DataGridView1("実施日", wkI - 1).Value = PjZissibi(PjIndex)

                DataGridView1("プロジェクト名", wkI - 1).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                DataGridView1("プロジェクト名", wkI - 1).Value = PjSyurui(PjIndex)
                DataGridView1("ProjectIndex", wkI - 1).Value = PjIndex

                ' Projects that have registered images show the count in bold magenta on a
                ' turquoise row.
                If ImgPJgotoTorokusu(PjIndex) > 0 Then
                    DataGridView1("登録画数", wkI - 1).Value = ImgPJgotoTorokusu(PjIndex)
                    DataGridView1("登録画数", wkI - 1).Style.ForeColor = Color.Magenta
                    DataGridView1("登録画数", wkI - 1).Style.Font = New Font("ＭＳ Ｐ明朝", 9.75, FontStyle.Bold)
                    DataGridView1.Rows(wkI - 1).DefaultCellStyle.BackColor = Color.PaleTurquoise
                End If

            End If
        Next i
        ' マーク行に色つけ
        For i As Integer = 1 To UBound(HyoziMarkIndex)
            ' Marked rows are painted after that, so yellow overrides turquoise.
            ' CurrentHyoziPJIndex is 1-based.
            DataGridView1.Rows(HyoziMarkIndex(i) - 1).DefaultCellStyle.BackColor = Color.Yellow
        Next i
        DataGridView1.CurrentCell = DataGridView1(0, CurrentHyoziPJIndex - 1)
        DataGridView1.FirstDisplayedScrollingRowIndex = hyoziIti

    End Sub


    Private Sub TreeView1_MouseEnter(sender As Object, e As EventArgs) Handles TreeView1.MouseEnter
        Label8.Text = Space(5) & "イメージファイルのあるフォルダを指定してください。" & "   ドライブ　or フォルダをダブルクリックしてください。　bmp, jpg, gif, tiff, png，ico 画像を表示します。　" & vbCrLf &
        Space(5) & "フォルダの記録は，フォルダをクリックした後，Alt+Enterで指定します。"
        Label8.Visible = True
    End Sub

    Private Sub TreeView1_MouseLeave(sender As Object, e As EventArgs) Handles TreeView1.MouseLeave
        Label8.Text = ""
        Label8.Visible = False
    End Sub


    Private Sub TreeView1_KeyDown(sender As Object, e As KeyEventArgs) Handles TreeView1.KeyDown
        ' Alt+Enter appends the selected folder to ListBox2 and rebuilds ImgFolder as a 1-based
        ' copy of the list, with slot 0 unused.
        If e.KeyCode = Keys.Enter AndAlso Control.ModifierKeys = Keys.Alt Then
            ListBox2.Items.Add(TreeView1.SelectedNode.FullPath)

            ReDim ImgFolder(ListBox2.Items.Count)


            For num As Integer = 0 To ListBox2.Items.Count - 1
                ImgFolder(num + 1) = ListBox2.Items(num)
            Next num
            登録Imgデータの変更 = True : 登録Imgデータ変更回数 += 1

            MessageBox.Show("フォルダを記録しました。")
        End If
    End Sub

    Private Sub ListBox2_DoubleClick(sender As Object, e As EventArgs) Handles ListBox2.DoubleClick
        ' The wait cursor stays on for the tree, the list and the form while the jump to the
        ' chosen folder runs.
        TreeView1.UseWaitCursor = True
        ListBox2.Visible = False
        Dim kensakufolder As String = ListBox2.SelectedItem
        Me.UseWaitCursor = True
        ListBox2.UseWaitCursor = True
        指定フォルダへの移行(kensakufolder)
        TreeView1.UseWaitCursor = False
        ListBox2.UseWaitCursor = False
        Me.UseWaitCursor = False
    End Sub
End Class

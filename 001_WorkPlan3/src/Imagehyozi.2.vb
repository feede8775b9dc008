' Shows a selected job's registered images as strips of up to ten thumbnails, one strip per entry
' group (1 to 3), loading each file from Wp3ImgFolder. Each strip is a window onto the job's
' images: StartImgNumberN and EndImgNumberN bound it, the paging buttons move it by one image, and
' EntryPictureN表示 redraws it. Clicking a thumbnail shows the full image in PictureBox1 with its
' shooting time, file name, size and memo, and highlights the slot. The display routines build the
' PictureBox arrays on first use (EPn配列有り), and the removal routines for groups 2 and 3 clear
' those flags. Missing files are taken out of the registration as they are met.
Option Strict Off
Option Explicit On
Imports System.IO


Partial Public Class Imagehyozi
    Inherits System.Windows.Forms.Form
#Region "フォーム全域の宣言"

#End Region

#Region "メソッド"
#Region "彩エントリー１の表示と配列（イベント）"
    ''' <summary>
    ''' The click handler for a group 2 thumbnail. The image number is the slot's Tag plus the
    ''' window start, minus one. For example, with StartImgNumber2 = 5 and Tag = 3 the image is 7
    ''' and its slot index c is 7 - 5 = 2. The image number then indexes every per-image array for
    ''' the job in SelectedPJIndex(2).
    ''' </summary>
    Private Sub EntryPicture2_click(ByVal sender As Object, ByVal e As System.EventArgs)

        CurrentEntryGroupNumber = 2
        ' c still holds the slot highlighted by the previous click, so that slot is reset to plain
        ' before the new one is marked.
        EntryPicture2(c).BorderStyle = BorderStyle.None
        EntryPicture2(c).BackColor = Color.White
        TreeView1.Visible = False

        PictureBox1.Visible = True
        Button1.Text = "画像削除"
        Button1.BackColor = Color.OrangeRed
        GroupBox2.Visible = True
        GroupBox3.Visible = False
        Label1.Visible = True
        Label2.Visible = True
        Label9.Visible = True
        Label1.Text = "撮影日時："
        Label2.Text = Nothing
        Label9.Text = Nothing


        ' Tag is read late-bound (Option Strict Off), so a Tag that is not numeric fails here at
        ' run time.
        SelectedImageTag2 = sender.Tag + StartImgNumber2 - 1

        SelectedImageFile2 = Wp3ImgFolder & "\" & Img登録DataName(SelectedPJIndex(2), SelectedImageTag2)

        取出し元File = SelectedImageFile2

        Dim bmp As Bitmap
        ' The image is read through a stream and cloned. The clone is what stays in PictureBox1
        ' after the Using block disposes both the stream and the source image.
        Using fs As New System.IO.FileStream(SelectedImageFile2, System.IO.FileMode.Open, System.IO.FileAccess.Read), src As System.Drawing.Image = System.Drawing.Image.FromStream(fs)
            bmp = CType(src.Clone, Bitmap)
            PictureBox1.Image = bmp
            fs.Close()
        End Using

        ' Recomputes c from the new image number so the next click, and paging, know which slot is
        ' highlighted.
        c = SelectedImageTag2 - StartImgNumber2
        EntryPicture2(c).BorderStyle = BorderStyle.FixedSingle
        EntryPicture2(c).BackColor = Color.Yellow
        ' The flag is raised just before the memo box is filled; it is not cleared anywhere in
        ' this method.
        TxtChangeFromEntryPicture = True
        ' In VB, comparing a String to Nothing is also true for "", so an empty memo shows the
        ' silver placeholder too.
        If ImgEntryMemo(SelectedPJIndex(2), SelectedImageTag2) = Nothing Then
            TextBox1.Text = "備考　メモ"
            TextBox1.ForeColor = Color.Silver
        Else
            TextBox1.Text = ImgEntryMemo(SelectedPJIndex(2), SelectedImageTag2)
            TextBox1.ForeColor = Color.Black
        End If

        Label1.Text = "撮影日時：" & Img撮影日時(SelectedPJIndex(2), SelectedImageTag2)
        ' The displayed registered name is reused below as the name handed on (送出File) and as the
        ' source of the reduction-mode character.
        Label2.Text = Img登録DataName(SelectedPJIndex(2), SelectedImageTag2)
        ''         ファイル名が付けかわって登録されている可能性に対応
        Label10.Text = "縮小モード： " & Mid(Label2.Text, 4, 1)

        Dim fs2 As Object

        ' The size comes from a late-bound FileSystemObject. Format "#,0" puts in thousands
        ' separators, so 1234567 shows as "1,234,567".
        fs2 = CreateObject("Scripting.FileSystemObject")
        Label9.Text = "FileSize : " & Format(fs2.getfile(SelectedImageFile2).size, "#,0") & " Byte"
        送出File = Label2.Text
        fs2 = Nothing

        CurrentSelectedEntry = 2

        CurrentEntryImgNum = SelectedImageTag2
        ' Focus goes to the clicked slot; its index equals c.
        EntryPicture2(SelectedImageTag2 - StartImgNumber2).Select()

    End Sub

    ''' <summary>
    ''' The group 3 counterpart of EntryPicture2_click. It uses d as the highlighted-slot index and
    ''' SelectedPJIndex(3) as the job, and follows the same steps. For example, StartImgNumber3 = 11
    ''' and Tag = 1 give image 11 in slot 0.
    ''' </summary>
    Private Sub EntryPicture3_click(ByVal sender As Object, ByVal e As System.EventArgs)

        CurrentEntryGroupNumber = 3
        EntryPicture3(d).BorderStyle = BorderStyle.None
        EntryPicture3(d).BackColor = Color.White
        TreeView1.Visible = False

        PictureBox1.Visible = True
        Button1.Text = "画像削除"
        Button1.BackColor = Color.OrangeRed
        GroupBox2.Visible = True
        GroupBox3.Visible = False
        Label1.Visible = True
        Label2.Visible = True
        Label9.Visible = True
        Label1.Text = "撮影日時："
        Label2.Text = Nothing
        Label9.Text = Nothing


        SelectedImageTag3 = sender.Tag + StartImgNumber3 - 1

        SelectedImageFile3 = Wp3ImgFolder & "\" & Img登録DataName(SelectedPJIndex(3), SelectedImageTag3)
        取出し元File = SelectedImageFile3

        Dim bmp As Bitmap
        Using fs As New System.IO.FileStream(SelectedImageFile3, System.IO.FileMode.Open, System.IO.FileAccess.Read), src As System.Drawing.Image = System.Drawing.Image.FromStream(fs)
            bmp = CType(src.Clone, Bitmap)
            PictureBox1.Image = bmp
            fs.Close()
        End Using

        d = SelectedImageTag3 - StartImgNumber3
        EntryPicture3(d).BorderStyle = BorderStyle.FixedSingle
        EntryPicture3(d).BackColor = Color.Yellow
        TxtChangeFromEntryPicture = True
        If ImgEntryMemo(SelectedPJIndex(3), SelectedImageTag3) = Nothing Then
            TextBox1.Text = "備考　メモ"
            TextBox1.ForeColor = Color.Silver
        Else
            TextBox1.Text = ImgEntryMemo(SelectedPJIndex(3), SelectedImageTag3)
            TextBox1.ForeColor = Color.Black
        End If

        ' The separator here is " : ", while group 2 writes "撮影日時：".
        Label1.Text = "撮影日時 : " & Img撮影日時(SelectedPJIndex(3), SelectedImageTag3)
        Label2.Text = Img登録DataName(SelectedPJIndex(3), SelectedImageTag3)
        ''         ファイル名が付けかわって登録されている可能性に対応
        Label10.Text = "縮小モード： " & Mid(Label2.Text, 4, 1)

        Dim fs2 As Object

        fs2 = CreateObject("Scripting.FileSystemObject")
        Label9.Text = "FileSize : " & Format(fs2.getfile(SelectedImageFile3).size, "#,0") & " Byte"
        送出File = Label2.Text
        fs2 = Nothing

        CurrentSelectedEntry = 3

        CurrentEntryImgNum = SelectedImageTag3
        EntryPicture3(SelectedImageTag3 - StartImgNumber3).Select()


    End Sub


    'ボタンカーソ千イベントの定義
    Private Sub Entrypicture1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The hint is indented by five spaces. The same text is shown for all three groups.
        Label8.Text = Space(5) & "クリックして画像情報表示 画像削除・画像取出"
        Label8.Visible = True
    End Sub

    Private Sub Entrypicture2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        Label8.Text = Space(5) & "クリックして画像情報表示 画像削除・画像取出"
        Label8.Visible = True
    End Sub

    Private Sub Entrypicture3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        Label8.Text = Space(5) & "クリックして画像情報表示 画像削除・画像取出"
        Label8.Visible = True
    End Sub

    ''' <summary>
    ''' Leaving a thumbnail hides the hint that MouseEnter showed.
    ''' </summary>
    Private Sub Entrypicture1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Label8.Visible = False
    End Sub

    Private Sub Entrypicture2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Label8.Visible = False
    End Sub

    Private Sub Entrypicture3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Label8.Visible = False
    End Sub

    ''' <summary>
    ''' Only empties and hides group 1's ten slots. The controls stay in Controls and EP1配列有り is
    ''' left set, so the next EntryPicture1表示 reuses them. Any error, such as slots not yet created,
    ''' jumps straight to L0 and returns.
    ''' </summary>
    Private Sub EntryPicture1配列の削除()

        On Error GoTo L0
        Dim i As Integer

        PictureBox2.Visible = False

        CheckBox1.Visible = False
        Label4.Visible = False

        For i = 0 To 9

            EntryPicture1(i).Image = Nothing
            EntryPicture1(i).Visible = False

        Next
L0:
        Return

    End Sub

    ''' <summary>
    ''' Empties group 2's slots, then detaches each one's click handler, removes it from the form
    ''' and disposes it. Clearing EP2配列有り makes the next EntryPicture2表示 build a fresh array. An
    ''' error at any step jumps to L0 and leaves the rest undone. PictureBox2 and PictureBox3 are
    ''' both hidden here.
    ''' </summary>
    Private Sub EntryPicture2配列の削除()

        On Error GoTo L0
        Dim i As Integer
        PictureBox2.Hide()
        For i = 0 To 9
            EntryPicture2(i).Image = Nothing
            EntryPicture2(i).Visible = False

        Next
        PictureBox3.Visible = False

        CheckBox2.Visible = False
        Label5.Visible = False

        For Each obj As PictureBox In EntryPicture2
            RemoveHandler obj.Click, AddressOf EntryPicture2_click
            Me.Controls.Remove(obj)
            obj.Dispose()
        Next
        EP2配列有り = False
L0:
        Return

    End Sub

    ''' <summary>
    ''' Same teardown for group 3: PictureBox3 and PictureBox4 are hidden, the slots are detached
    ''' and disposed, and EP3配列有り is cleared.
    ''' </summary>
    Private Sub EntryPicture3配列の削除()

        On Error GoTo L0

        Dim i As Integer
        PictureBox3.Hide()


        For i = 0 To 9
            EntryPicture3(i).Image = Nothing
            EntryPicture3(i).Visible = False

        Next
        PictureBox4.Visible = False
        CheckBox3.Visible = False
        Label6.Visible = False

        For Each obj As PictureBox In EntryPicture3
            RemoveHandler obj.Click, AddressOf EntryPicture3_click
            Me.Controls.Remove(obj)
            obj.Dispose()
        Next
        EP3配列有り = False

L0:
        Return

    End Sub

    ''' <summary>
    ''' Redraws group 1's strip for the job in SelectedPJIndex(1). It clamps the window end, loads
    ''' each image in the window into slot imgnum - StartImgNumber1, and places the slot at x = 40 +
    ''' slot × (EntryPictureWidth + 1) just below CheckBox1.
    ''' </summary>
    Private Sub EntryPicture1表示()
        Dim XXposition As Integer
        Dim pjnum As Integer
        Dim imgnum As Integer

        pjnum = SelectedPJIndex(1)
        ''画像選択用のCombo(checkbox)に行索引を入れる
        CheckBox1.Tag = DataGridView1.CurrentRow.Index

        ' A job with no images hides the paging buttons, checkbox and caption and returns before
        ' any slot array is built.
        If ImgPJgotoTorokusu(pjnum) = 0 Then

            Button5.Visible = False
            Button6.Visible = False
            CheckBox1.Visible = False
            Label4.Visible = False
            Return
        End If
        If EP1配列有り = False Then EntryPicture1配列の作成()

        ' Group 1's select-all checkbox appears only for a recognised user; groups 2 and 3 show
        ' theirs unconditionally.
        If RecognizedUser = True Then CheckBox1.Visible = True
        Label4.Visible = True

        Dim B1 As New Bitmap(PictureBox2.Width, PictureBox2.Height)
        Label4.Text = PjSyurui(pjnum) + "　　実施日:" + PjZissibi(pjnum) + "    画像数:" + CStr(ImgPJgotoTorokusu(pjnum))
        ' The window is at most ten images. With 25 images and Start 1 the end is 10; with Start
        ' 18, 18 + 9 = 27 exceeds 25, so the end is 25.
        If ImgPJgotoTorokusu(pjnum) <= StartImgNumber1 + 9 Then
            EndImgNumber1 = ImgPJgotoTorokusu(pjnum)
        Else
            EndImgNumber1 = StartImgNumber1 + 9
        End If

        For imgnum = StartImgNumber1 To EndImgNumber1

            ' A For loop's upper bound is taken once when the loop starts. When a missing file
            ' lowers EndImgNumber1 mid-loop, this check is what actually stops it.
            If imgnum > EndImgNumber1 Then
                Exit For
            End If
            If My.Computer.FileSystem.FileExists(Wp3ImgFolder & "\" & Img登録DataName(pjnum, imgnum)) Then

                Dim filePpath6 As String
                filePpath6 = Wp3ImgFolder & "\" & Img登録DataName(pjnum, imgnum)
                Using fs As New System.IO.FileStream(filePpath6, System.IO.FileMode.Open, System.IO.FileAccess.Read), src As System.Drawing.Image = System.Drawing.Image.FromStream(fs)


                    Dim bmp As Bitmap = CType(src.Clone, Bitmap)
                    EntryPicture1(imgnum - StartImgNumber1).Image = bmp
                    XXposition = (imgnum - StartImgNumber1) * (EntryPictureWidth + 1)

                    EntryPicture1(imgnum - StartImgNumber1).Location = New Point(40 + XXposition, CheckBox1.Top + CheckBox1.Height)

                    EntryPicture1(imgnum - StartImgNumber1).Visible = True

                    fs.Close()
                End Using
            Else

                MsgBox("フォルダ" & Wp3ImgFolder & "に該当するファイルがありません")

                ' A missing file's entry is taken out: the later entries move down one place, this
                ' job's image count and the grid's 登録画数 cell drop, and the registered image data
                ' is flagged as changed. The same slot is then drawn again with the next entry, or
                ' hidden when none is left.
                登録画像を詰める(pjnum, imgnum)

                ' Group 1 writes the new count into the grid's current row, while groups 2 and 3
                ' use row pjnum - 1.
                DataGridView1.Item("登録画数", DataGridView1.CurrentRow.Index).Value = ImgPJgotoTorokusu(pjnum)

                登録Imgデータの変更 = True
                EndImgNumber1 = Math.Min(EndImgNumber1, ImgPJgotoTorokusu(pjnum))
                EntryPicture1(imgnum - StartImgNumber1).Visible = False
                imgnum -= 1
                Continue For

            End If
            ' Every drawn slot is reset to unhighlighted. The paging handlers re-mark the selected
            ' one afterwards.
            EntryPicture1(imgnum - StartImgNumber1).BorderStyle = BorderStyle.None
            EntryPicture1(imgnum - StartImgNumber1).BackColor = Color.White

        Next

        ' More than ten images makes forward paging possible. The back button is not touched here
        ' except in the empty case above.
        If ImgPJgotoTorokusu(pjnum) > 10 Then
            Button5.Visible = True
        Else
            Button5.Visible = False
        End If

        ' B1 stays undisposed while PictureBox2 holds it (under Mono a PictureBox checks its image
        ' whenever its window is made).
        PictureBox2.Image = B1

    End Sub


    ''' <summary>
    ''' Toggles GroupBox1. BringToFront keeps it drawn over the strips when it is shown.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If GroupBox1.Visible = False Then
            GroupBox1.Visible = True
            GroupBox1.BringToFront()
        Else
            GroupBox1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Moves group 1's window forward by one image. EntryPicture1表示 recomputes EndImgNumber1 from
    ''' the start, so the increment here only matters if the redraw returns early.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim 写真数 As Integer
        CurrentEntryGroupNumber = 1
        写真数 = ImgPJgotoTorokusu(SelectedPJIndex(1))


        Button6.Visible = True
        StartImgNumber1 += 1
        EndImgNumber1 += 1
        EntryPicture1表示()

        ' When the selected image has scrolled out of the window, its slot index is negative or
        ' above 9. The resulting error is skipped, so nothing is highlighted.
        On Error Resume Next
        ' The selected image keeps its number, so its highlight moves one slot left with the
        ' window. Image 1 is not highlighted again.
        If SelectedImageTag1 > 1 Then

            EntryPicture1(SelectedImageTag1 - StartImgNumber1).BorderStyle = BorderStyle.FixedSingle
            EntryPicture1(SelectedImageTag1 - StartImgNumber1).BackColor = Color.Yellow
        End If
        ' With 12 images, Start 2 gives End 11. One more click gives Start 3 and End 12, which
        ' reaches the count, so forward paging is hidden.
        If EndImgNumber1 >= 写真数 Then
            Button5.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Moves group 1's window back by one. Forward paging is shown again, and back paging is hidden
    ''' once the window starts at image 1.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim 写真数 As Integer
        CurrentEntryGroupNumber = 1
        写真数 = ImgPJgotoTorokusu(SelectedPJIndex(1))


        Button5.Visible = True
        StartImgNumber1 -= 1
        EndImgNumber1 -= 1
        EntryPicture1表示()

        On Error Resume Next
        If SelectedImageTag1 > 1 Then

            EntryPicture1(SelectedImageTag1 - StartImgNumber1).BorderStyle = BorderStyle.FixedSingle
            EntryPicture1(SelectedImageTag1 - StartImgNumber1).BackColor = Color.Yellow
        End If
        If StartImgNumber1 <= 1 Then
            Button6.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Back paging for group 2. It is the mirror of Button6, using EntryPicture2表示 and the
    ''' Button8/Button10 pair.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim 写真数 As Integer
        CurrentEntryGroupNumber = 2
        写真数 = ImgPJgotoTorokusu(SelectedPJIndex(2))


        Button10.Visible = True
        StartImgNumber2 -= 1
        EndImgNumber2 -= 1
        EntryPicture2表示()

        ' An error from a selected image outside the window is skipped.
        On Error Resume Next
        If SelectedImageTag2 > 1 Then

            EntryPicture2(SelectedImageTag2 - StartImgNumber2).BorderStyle = BorderStyle.FixedSingle
            EntryPicture2(SelectedImageTag2 - StartImgNumber2).BackColor = Color.Yellow
        End If
        If StartImgNumber2 <= 1 Then
            Button8.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Back paging for group 3, with Button9 going back and Button11 going forward.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim 写真数 As Integer
        CurrentEntryGroupNumber = 3
        写真数 = ImgPJgotoTorokusu(SelectedPJIndex(3))


        Button11.Visible = True
        StartImgNumber3 -= 1
        EndImgNumber3 -= 1
        EntryPicture3表示()

        On Error Resume Next
        If SelectedImageTag3 > 1 Then

            EntryPicture3(SelectedImageTag3 - StartImgNumber3).BorderStyle = BorderStyle.FixedSingle
            EntryPicture3(SelectedImageTag3 - StartImgNumber3).BackColor = Color.Yellow
        End If
        If StartImgNumber3 <= 1 Then
            Button9.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Forward paging for group 2. Button10 hides itself once the window end reaches the job's
    ''' image count.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click

        Dim 写真数 As Integer

        CurrentEntryGroupNumber = 2
        写真数 = ImgPJgotoTorokusu(SelectedPJIndex(2))

        Button8.Visible = True
        StartImgNumber2 += 1
        EndImgNumber2 += 1
        EntryPicture2表示()

        On Error Resume Next
        If SelectedImageTag2 > 1 Then

            EntryPicture2(SelectedImageTag2 - StartImgNumber2).BorderStyle = BorderStyle.FixedSingle
            EntryPicture2(SelectedImageTag2 - StartImgNumber2).BackColor = Color.Yellow
        End If
        If EndImgNumber2 >= 写真数 Then
            Button10.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Forward paging for group 3. It is laid out like Button10_Click but works on group 3's window
    ''' and arrays.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click

        Dim 写真数 As Integer

        CurrentEntryGroupNumber = 3
        写真数 = ImgPJgotoTorokusu(SelectedPJIndex(3))

        Button9.Visible = True
        StartImgNumber3 += 1
        EndImgNumber3 += 1
        EntryPicture3表示()

        On Error Resume Next
        If SelectedImageTag3 > 1 Then

            EntryPicture3(SelectedImageTag3 - StartImgNumber3).BorderStyle = BorderStyle.FixedSingle
            EntryPicture3(SelectedImageTag3 - StartImgNumber3).BackColor = Color.Yellow
        End If
        If EndImgNumber3 >= 写真数 Then
            Button11.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Redraws group 2's strip for the job in SelectedPJIndex(2). The steps match EntryPicture1表示,
    ''' with slots placed below CheckBox2 and the blank background set on PictureBox3.
    ''' </summary>
    Private Sub EntryPicture2表示()
        Dim XXposition As Integer
        Dim pjnum As Integer
        Dim imgnum As Integer

        pjnum = SelectedPJIndex(2)

        ''画像選択用のCombo(checkbox)に行索引を入れる
        CheckBox2.Tag = DataGridView1.CurrentRow.Index

        If ImgPJgotoTorokusu(pjnum) = 0 Then

            Button8.Visible = False
            Button10.Visible = False
            CheckBox2.Visible = False
            Label5.Visible = False
            Return
        End If
        If EP2配列有り = False Then EntryPicture2配列の作成()


        CheckBox2.Visible = True
        Label5.Visible = True

        Dim B2 As New Bitmap(PictureBox3.Width, PictureBox3.Height)
        Label5.Text = PjSyurui(pjnum) + "　　実施日:" + PjZissibi(pjnum) + "    画像数:" + CStr(ImgPJgotoTorokusu(pjnum))
        If ImgPJgotoTorokusu(pjnum) <= StartImgNumber2 + 9 Then
            EndImgNumber2 = ImgPJgotoTorokusu(pjnum)
        Else
            EndImgNumber2 = StartImgNumber2 + 9
        End If

        For imgnum = StartImgNumber2 To EndImgNumber2

            If imgnum > EndImgNumber2 Then
                Exit For
            End If
            If My.Computer.FileSystem.FileExists(Wp3ImgFolder & "\" & Img登録DataName(pjnum, imgnum)) Then

                Dim filePpath6 As String
                filePpath6 = Wp3ImgFolder & "\" & Img登録DataName(pjnum, imgnum)

                Using fs As New System.IO.FileStream(filePpath6, System.IO.FileMode.Open, System.IO.FileAccess.Read), src As System.Drawing.Image = System.Drawing.Image.FromStream(fs)
                    Dim bmp As Bitmap = CType(src.Clone, Bitmap)
                    EntryPicture2(imgnum - StartImgNumber2).Image = bmp

                    XXposition = (imgnum - StartImgNumber2) * (EntryPictureWidth + 1)
                    EntryPicture2(imgnum - StartImgNumber2).Location = New Point(40 + XXposition, CheckBox2.Top + CheckBox2.Height)

                    EntryPicture2(imgnum - StartImgNumber2).Visible = True


                    fs.Close()
                End Using
            Else

                MsgBox("フォルダ" & Wp3ImgFolder & "に該当するファイルがありません")

                登録画像を詰める(pjnum, imgnum)

                ' The count is written to grid row pjnum - 1, so job index 1 maps to row 0.
                DataGridView1.Item("登録画数", pjnum - 1).Value = ImgPJgotoTorokusu(pjnum)

                登録Imgデータの変更 = True
                ' The window end is clamped to the shrunken count. The imgnum -= 1 below makes the
                ' loop retry the same slot with the entry that moved into that place.
                EndImgNumber2 = Math.Min(EndImgNumber2, ImgPJgotoTorokusu(pjnum))
                EntryPicture2(imgnum - StartImgNumber2).Visible = False
                imgnum -= 1
                Continue For

            End If
            EntryPicture2(imgnum - StartImgNumber2).BorderStyle = BorderStyle.None
            EntryPicture2(imgnum - StartImgNumber2).BackColor = Color.White
        Next

        ' Forward paging appears only when the job has more than ten images.
        If ImgPJgotoTorokusu(pjnum) > 10 Then
            Button10.Visible = True
        Else
            Button10.Visible = False
        End If
        PictureBox3.Image = B2

    End Sub
    ''----------写真エントリーその3　表示用サブルーチン-----
    Private Sub EntryPicture3表示()
        ' Redraws group 3's strip for the job in SelectedPJIndex(3), placing slots below
        ' CheckBox3. It also resizes the form to fit this lowest strip.
        Dim XXposition As Integer
        Dim pjnum As Integer
        Dim imgnum As Integer

        pjnum = SelectedPJIndex(3)

        ''画像選択用のCombo(checkbox)に行索引を入れる
        CheckBox3.Tag = DataGridView1.CurrentRow.Index

        If ImgPJgotoTorokusu(pjnum) = 0 Then
            Button9.Visible = False
            Button11.Visible = False
            CheckBox3.Visible = False
            Label6.Visible = False
            Return
        End If
        If EP3配列有り = False Then EntryPicture3配列の作成()


        CheckBox3.Visible = True
        Label6.Visible = True

        Dim B2 As New Bitmap(PictureBox4.Width, PictureBox4.Height)
        Label6.Text = PjSyurui(pjnum) + "　　実施日:" + PjZissibi(pjnum) + "    画像数:" + CStr(ImgPJgotoTorokusu(pjnum))
        ' The test uses < rather than <=. When the count equals Start + 9 both branches give the
        ' same end, so the window is identical to the other groups'.
        If ImgPJgotoTorokusu(pjnum) < StartImgNumber3 + 9 Then
            EndImgNumber3 = ImgPJgotoTorokusu(pjnum)
        Else
            EndImgNumber3 = StartImgNumber3 + 9
        End If

        For imgnum = StartImgNumber3 To EndImgNumber3

            If imgnum > EndImgNumber3 Then
                Exit For
            End If

            If My.Computer.FileSystem.FileExists(Wp3ImgFolder & "\" & Img登録DataName(pjnum, imgnum)) Then

                Dim filePpath6 As String
                filePpath6 = Wp3ImgFolder & "\" & Img登録DataName(pjnum, imgnum)
                Using fs As New System.IO.FileStream(filePpath6, System.IO.FileMode.Open, System.IO.FileAccess.Read), src As System.Drawing.Image = System.Drawing.Image.FromStream(fs)
                    Dim bmp As Bitmap = CType(src.Clone, Bitmap)
                    EntryPicture3(imgnum - StartImgNumber3).Image = bmp

                    XXposition = (imgnum - StartImgNumber3) * (EntryPictureWidth + 1)
                    EntryPicture3(imgnum - StartImgNumber3).Location = New Point(40 + XXposition, CheckBox3.Top + CheckBox3.Height)

                    EntryPicture3(imgnum - StartImgNumber3).Visible = True


                    fs.Close()
                End Using

            Else

                MsgBox("フォルダ" & Wp3ImgFolder & "に該当するファイルがありません")

                登録画像を詰める(pjnum, imgnum)

                ' Like group 2, this writes the shrunken count to row pjnum - 1.
                DataGridView1.Item("登録画数", pjnum - 1).Value = ImgPJgotoTorokusu(pjnum)

                登録Imgデータの変更 = True
                EndImgNumber3 = Math.Min(EndImgNumber3, ImgPJgotoTorokusu(pjnum))
                EntryPicture3(imgnum - StartImgNumber3).Visible = False
                imgnum -= 1
                Continue For

            End If

            EntryPicture3(imgnum - StartImgNumber3).BorderStyle = BorderStyle.None
            EntryPicture3(imgnum - StartImgNumber3).BackColor = Color.White
        Next

        If ImgPJgotoTorokusu(pjnum) > 10 Then
            Button11.Visible = True
        Else
            Button11.Visible = False
        End If
        ' The form is made tall enough to show the third strip, with 120 pixels below CheckBox3.
        Me.Height = CheckBox3.Top + CheckBox3.Height + 120

        PictureBox4.Image = B2

    End Sub


#End Region
#End Region
#Region "チェックボックスでの全選択"
    ''' <summary>
    ''' Colours the first four cells of the grid row stored in CheckBox1.Tag: orange when checked
    ''' and white when cleared. Clearing also hides group 1's paging buttons. The Tag is used
    ''' late-bound as the row index, so it must have been set by EntryPicture1表示 first.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged

        If CheckBox1.Checked = True Then
            For index As Integer = 0 To 3
                DataGridView1.Item(index, CheckBox1.Tag).Style.BackColor = Color.Orange
            Next
        Else

            Button5.Visible = False
            Button6.Visible = False

            For index As Integer = 0 To 3
                DataGridView1.Item(index, CheckBox1.Tag).Style.BackColor = Color.White
            Next

        End If

        ' Focus is handed back to the grid after the checkbox click.
        DataGridView1.Select()
    End Sub
    ''' <summary>
    ''' The group 2 version. It colours the row in CheckBox2.Tag and hides Button8 and Button10 when
    ''' cleared.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = True Then
            For index As Integer = 0 To 3
                DataGridView1.Item(index, CheckBox2.Tag).Style.BackColor = Color.Orange
            Next
        Else
            Button8.Visible = False
            Button10.Visible = False
            For index As Integer = 0 To 3
                DataGridView1.Item(index, CheckBox2.Tag).Style.BackColor = Color.White
            Next

        End If

        DataGridView1.Select()
    End Sub

#End Region

End Class

Imports System.IO
Partial Public Class Imagehyozi
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label

    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label

    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label

    Friend WithEvents SagyoLst As System.Windows.Forms.ListBox
    Friend WithEvents 登録画数 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ProjectIndex As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

    Dim Picturethumbnail() As PictureBox
    Dim EntryPicture1() As PictureBox
    Dim EntryPicture2() As PictureBox
    Dim EntryPicture3() As PictureBox
    Dim EP1配列有り, EP2配列有り, EP3配列有り As Boolean   'Entrypicture1f配列あるかどうかのフラグ
    Dim CurrentEntryGroupNumber As Integer   '現在のグループNo.-1,2,3

    Dim SelectedImageFile1 As String '選択された工番の登録Fileを[ImgFolderTitleリスト]から探し出ITag1に入れる
    Dim SelectedthumbnailIndex As Integer   '画像のThumbnail行き先index
    Dim SelectedImageTag1, SelectedImageTag2, SelectedImageTag3 As Integer  'ここでは表示されるthumbnailのtag番号、EntryPicture1(SelectedImageTag)に入れるときにはImgFolderTitleリストのインデックス
    Dim StartImgNumber1, EndImgNumber1, StartImgNumber2, EndImgNumber2, StartImgNumber3, EndImgNumber3 As Integer
    Dim firstload As Boolean
    Dim SelectedPJIndex() As Integer    'thumbnailの入ったArrayに対応する工番を入れる配列を作り、その番号を保存する
    Dim TopgyoIndex As Integer  '閉じるときのDatagridviers1の上から何行目を表示しているかを記憶しておくため
    Dim CurrentSelectedEntry As Integer '現在選択されているentrypictureが属しているグループ
    Dim CurrentEntryImgNum As Integer   '現在選択されているentrypictureのインデックス。minus stsrtnumberされていない
    Dim 表示Startthumbnailnum As Integer      '表示されている画像のうち最初の画像のサムネールＮｏを記憶する

    Dim 取出し元File, 送出File As String

    Dim TxtChangeFromEntryPicture As Boolean    'EntryPictureのクリックで撮影日、工番が表示されるときTrue。txtのchangeイベントをトリゴツすることを避ける    
    Dim 登録Imgデータ変更回数 As Integer
    Dim EntryPictureWidth As Integer
    Dim a, b, d As Integer
    Dim c As Integer
    Dim ImgSu As Integer    'ListBox1に並べたフォルダ内の画像ファイル数
    Dim 表示Endthumbnailnum As Integer
    Dim SelectedImageFile2, SelectedImageFile3 As String

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' The grid row position and the project record index differ; the record index comes from
        ' the hidden ProjectIndex column and selects the data arrays.
        Dim SelectedPJRecIndex As Integer = DataGridView1.Item("ProjectIndex", DataGridView1.CurrentRow.Index).Value
        Dim TorokuCount = ImgPJgotoTorokusu(SelectedPJRecIndex)
        Label3.Visible = False
        ' CurrentHyoziPJIndex is one-based: grid row 0 is stored as 1.
        CurrentHyoziPJIndex = DataGridView1.CurrentRow.Index + 1
        ' Read before 一覧表示 rebuilds the grid, so the list can be redrawn at the same scroll
        ' position.
        Dim CurrentDisplayTopRow As Integer = DataGridView1.FirstDisplayedScrollingRowIndex

        If RadioButton1.Checked = True Then
            画像登録()
        ElseIf RadioButton2.Checked = True Then
            画像削除()
        End If
        一覧表示(CurrentDisplayTopRow)

        SagyoLst.Items.Clear()
        SagyoLst.Sorted = False

        ' Entries are one-based; with no stored photos the loop does not run and the list stays
        ' empty. Mid from 6 drops the first five characters of each stored file name.
        For i = 1 To ImgPJgotoTorokusu(SelectedPJRecIndex)
            SagyoLst.Items.Add(Mid(Img登録DataName(SelectedPJRecIndex, i), 6))
        Next

        登録Imgデータの変更 = True
        登録Imgデータ変更回数 += 1
        GroupBox1.Visible = False

    End Sub


    Private Sub 画像登録()

        Dim SelectedPJRecIndex As Integer = DataGridView1.Item("ProjectIndex", DataGridView1.CurrentRow.Index).Value
        Dim ImgTorokuCount = ImgPJgotoTorokusu(SelectedPJRecIndex)
        Label3.Visible = False
        ' Read first, because Label2 is cleared further down after the new entry is stored.
        Dim TempEntryImage As String = Label2.Text     '画像登録Fileのfilename、
        ' The new entry goes into the next free one-based slot: with 3 photos stored it is written
        ' at index 4.
        ImgTorokuCount += 1
        ビットマップの作成と保存()

        ' Maxtorokusu is the shared second bound of the three arrays, so it only grows when a
        ' project needs more slots than any before.
        If ImgTorokuCount >= Maxtorokusu Then
            Maxtorokusu = ImgTorokuCount
        End If

        ' ReDim Preserve may only change the last dimension, so PJsu must equal the existing first
        ' bound or this throws.
        ReDim Preserve Img登録DataName(PJsu, Maxtorokusu)
        ReDim Preserve Img撮影日時(PJsu, Maxtorokusu)
        ReDim Preserve ImgEntryMemo(PJsu, Maxtorokusu)

        Img登録DataName(SelectedPJRecIndex, ImgTorokuCount) = TempEntryImage '画像ファイル名をデータベースに追加
        ' A label still holding only the prompt stores an empty date.
        If Label1.Text = "撮影日時：" Then Label1.Text = Nothing
        ' Mid from Len + 1 strips the prompt: "撮影日時：X" stores "X".
        Img撮影日時(SelectedPJRecIndex, ImgTorokuCount) = Mid(Label1.Text, Len("撮影日時：") + 1)
        ' The grey placeholder text is stored as an empty memo.
        If TextBox1.Text = "備考　メモ" Then TextBox1.Text = ""
        ImgEntryMemo(SelectedPJRecIndex, ImgTorokuCount) = TextBox1.Text        'EntryMemoのアイテムに一緒に追加

        ImgPJgotoTorokusu(SelectedPJRecIndex) = ImgTorokuCount

        DataGridView1.Item("登録画数", DataGridView1.CurrentRow.Index).Value = ImgTorokuCount     '新しい画像の登録数を更新
        If ImgTorokuCount > 0 Then
            DataGridView1.Item("登録画数", DataGridView1.CurrentRow.Index).Style.ForeColor = Color.Magenta
            DataGridView1.Item("登録画数", DataGridView1.CurrentRow.Index).Style.Font = New Font("ＭＳ Ｐ明朝", 9.75, FontStyle.Bold)
        End If

        PictureBox1.Image = Nothing
        Label1.Text = Nothing
        Label2.Text = Nothing
        Label9.Text = Nothing
        ' Picturethumbnail holds only the thumbnails on screen, so the absolute index is shifted
        ' by the first one shown. With 表示Startthumbnailnum 11 and SelectedthumbnailIndex 13 this
        ' is element 3.
        Picturethumbnail(SelectedthumbnailIndex - 表示Startthumbnailnum + 1).BackColor = Color.Orange
        TextBox1.ForeColor = Color.Silver
        TextBox1.Text = "備考　メモ"
        PictureBox1.Visible = False
        SagyoLst.Items.Clear()
        ' Each row starts with the date, so sorting the rows orders the entries by date string,
        ' then by file name where dates are equal. The split below writes them back in that order.
        SagyoLst.Sorted = True

        For i = 0 To ImgTorokuCount - 1
            SagyoLst.Items.Add(Img撮影日時(SelectedPJRecIndex, i + 1) & "," & Img登録DataName(SelectedPJRecIndex, i + 1) & "," & ImgEntryMemo(SelectedPJRecIndex, i + 1))
        Next

        Dim SagyoLstArray1 As Array

        For j = 0 To SagyoLst.Items.Count - 1
            SagyoLstArray1 = Split(SagyoLst.Items(j), ",", 3)
            Img撮影日時(SelectedPJRecIndex, j + 1) = SagyoLstArray1(0)
            Img登録DataName(SelectedPJRecIndex, j + 1) = SagyoLstArray1(1)
            ImgEntryMemo(SelectedPJRecIndex, j + 1) = SagyoLstArray1(2)
        Next

        SagyoLst.Items.Clear()  '登録画面Labelに追加-完了
        ' Turned off before refilling so the visible list keeps the stored order.
        SagyoLst.Sorted = False '追加完了-ソートうっかり忘れに注意

        For n = 1 To ImgPJgotoTorokusu(SelectedPJRecIndex) '追加完了-ソートうっかり忘れに注意
            SagyoLst.Items.Add(Mid(Img登録DataName(SelectedPJRecIndex, n), 6))
        Next
        登録Imgデータの変更 = True
        登録Imgデータ変更回数 += 1
        GroupBox1.Visible = False
        GroupBox3.Visible = True
    End Sub

    Private Sub 画像削除()  '現在選択されているentrypictureを削除して、一覧表示を更新。Entrypictureの表示も再表示。前陽で表示されていた最初の画像番号にて表示。　但し削除するentrypictureより後ろの数が少ない場合の処理も必要←entrypicture削除で対応済み

        Dim SelectedPJRecIndex As Integer = DataGridView1.Item("ProjectIndex", DataGridView1.CurrentRow.Index).Value
        Label3.Visible = False
        GroupBox2.Visible = False   '削除できないグループ選択が表示されているなら非表示へ

        ' CurrentSelectedEntry is set by the picture click handlers and names the group whose
        ' project is edited.
        Select Case CurrentSelectedEntry
            Case 1
                ' Shifts every later entry one place down over the deleted one. When the last
                ' entry is deleted the loop does not run, and only the count drops.
                For n = CurrentEntryImgNum To ImgPJgotoTorokusu(SelectedPJIndex(1)) - 1
                    Img登録DataName(SelectedPJIndex(1), n) = Img登録DataName(SelectedPJIndex(1), n + 1)
                    Img撮影日時(SelectedPJIndex(1), n) = Img撮影日時(SelectedPJIndex(1), n + 1)
                    ImgEntryMemo(SelectedPJIndex(1), n) = ImgEntryMemo(SelectedPJIndex(1), n + 1)
                Next
                ImgPJgotoTorokusu(SelectedPJIndex(1)) -= 1
                DataGridView1.Item("登録画数", DataGridView1.CurrentRow.Index).Value = ImgPJgotoTorokusu(SelectedPJIndex(1))     '新しい画像の登録数を更新
                Dim ImgToroku As Integer = ImgPJgotoTorokusu(SelectedPJIndex(1))
                If ImgToroku > 0 Then
                    DataGridView1.Item("登録画数", DataGridView1.CurrentRow.Index).Style.ForeColor = Color.Magenta
                    DataGridView1.Item("登録画数", DataGridView1.CurrentRow.Index).Style.Font = New Font("ＭＳ Ｐ明朝", 9.75, FontStyle.Bold)
                End If
                ' After a delete the group shows its first page of ten again; the next-page button
                ' is shown only if more than ten remain.
                StartImgNumber1 = 1
                EndImgNumber1 = 10
                EntryPicture1配列の削除()
                EntryPicture1表示()
                If ImgToroku > 10 Then
                    Button5.Visible = True
                Else
                    Button5.Visible = False
                End If

            Case 2
                For n = CurrentEntryImgNum To ImgPJgotoTorokusu(SelectedPJIndex(2)) - 1
                    Img登録DataName(SelectedPJIndex(2), n) = Img登録DataName(SelectedPJIndex(2), n + 1)
                    Img撮影日時(SelectedPJIndex(2), n) = Img撮影日時(SelectedPJIndex(2), n + 1)
                    ImgEntryMemo(SelectedPJIndex(2), n) = ImgEntryMemo(SelectedPJIndex(2), n + 1)
                Next
                ImgPJgotoTorokusu(SelectedPJIndex(2)) -= 1
                DataGridView1.Item("登録画数", DataGridView1.CurrentRow.Index).Value = ImgPJgotoTorokusu(SelectedPJIndex(2))     '新しい画像の登録数を更新
                Dim ImgToroku As Integer = ImgPJgotoTorokusu(SelectedPJIndex(2))
                If ImgToroku > 0 Then
                    DataGridView1.Item("登録画数", DataGridView1.CurrentRow.Index).Style.ForeColor = Color.Magenta
                    DataGridView1.Item("登録画数", DataGridView1.CurrentRow.Index).Style.Font = New Font("ＭＳ Ｐ明朝", 9.75, FontStyle.Bold)
                End If
                StartImgNumber2 = 1
                EndImgNumber2 = 10
                EntryPicture2配列の削除()
                EntryPicture2表示()
                If ImgToroku > 10 Then
                    Button10.Visible = True
                Else
                    Button10.Visible = False
                End If

            Case 3
                For n = CurrentEntryImgNum To ImgPJgotoTorokusu(SelectedPJIndex(3)) - 1
                    Img登録DataName(SelectedPJIndex(3), n) = Img登録DataName(SelectedPJIndex(3), n + 1)
                    Img撮影日時(SelectedPJIndex(3), n) = Img撮影日時(SelectedPJIndex(3), n + 1)
                    ImgEntryMemo(SelectedPJIndex(3), n) = ImgEntryMemo(SelectedPJIndex(3), n + 1)
                Next
                ImgPJgotoTorokusu(SelectedPJIndex(3)) -= 1
                DataGridView1.Item("登録画数", DataGridView1.CurrentRow.Index).Value = ImgPJgotoTorokusu(SelectedPJIndex(3))     '新しい画像の登録数を更新
                Dim ImgToroku As Integer = ImgPJgotoTorokusu(SelectedPJIndex(3))
                If ImgToroku > 0 Then
                    DataGridView1.Item("登録画数", DataGridView1.CurrentRow.Index).Style.ForeColor = Color.Magenta
                    DataGridView1.Item("登録画数", DataGridView1.CurrentRow.Index).Style.Font = New Font("ＭＳ Ｐ明朝", 9.75, FontStyle.Bold)
                End If
                StartImgNumber3 = 1
                EndImgNumber3 = 10
                EntryPicture3配列の削除()
                EntryPicture3表示()
                If ImgToroku > 10 Then
                    Button10.Visible = True
                Else
                    Button10.Visible = False
                End If
        End Select


        PictureBox1.Image = Nothing
        PictureBox1.InitialImage = Nothing

        ' Concatenated file names of every other project with photos; InStr below matches against
        ' this as a substring.
        Dim KILImgFileName(PJsu)
        For i = 1 To PJsu
            If ImgPJgotoTorokusu(i) > 0 And i <> SelectedPJIndex(1) Then
                For j = 1 To ImgPJgotoTorokusu(i)
                    KILImgFileName(i) += Img登録DataName(i, j)
                Next
            End If
        Next

        For i = 1 To PJsu
            If ImgPJgotoTorokusu(i) > 0 AndAlso SelectedPJIndex(1) <> i AndAlso InStr(KILImgFileName(i), Label2.Text) > 0 Then
                Exit Sub
            End If
        Next
        a += 1
        ' The file is not deleted here; its path is queued in KillImgFiles, filled from
        ' index 1 with a as the last used index.
        ReDim Preserve KillImgFiles(a)
        KillImgFiles(a) = Wp3ImgFolder & "\" & Label2.Text
    End Sub

    Private Sub Imagehyozi_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        TopgyoIndex = DataGridView1.FirstDisplayedScrollingRowIndex
        CurrentHyoziPJIndex = DataGridView1.CurrentRow.Index + 1
        Dim ImgRecNo As Integer
        ' An image number of 0 means no picture was selected, and no memo is written back.
        If CurrentEntryGroupNumber = 1 Then
            ImgRecNo = SelectedImageTag1
        ElseIf CurrentEntryGroupNumber = 2 Then
            ImgRecNo = SelectedImageTag2
        ElseIf CurrentEntryGroupNumber = 3 Then
            ImgRecNo = SelectedImageTag3
        End If

        If ImgRecNo > 0 Then
            EntryMemoToArry()
            ' The memo still in the text box is saved to the selected image before the form's
            ' state is dropped.
            ImgEntryMemo(SelectedPJIndex(CurrentEntryGroupNumber), ImgRecNo) = TextBox1.Text
        End If

        EntryPicture1 = Nothing
        EntryPicture2 = Nothing
        EntryPicture3 = Nothing

        RegistrySet()

        ' The form reopens in register mode.
        firstload = True
        RadioButton1.Checked = True
        ' Opened with Show only by WorkCheck's menu, which hid WorkCheck; the ShowDialog callers show
        ' themselves again.
        If Not Me.Modal Then WorkCheck.Show()

    End Sub

    Private Sub RegistrySet()
        ' The key is named after the program's start folder, so each install location keeps its
        ' own window settings. CreateSubKey opens the key or creates it.
        Dim reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(RegistryKeyName())
        reg.SetValue("ImgFormTop", Me.Top)
        reg.SetValue("ImgFormLeft", Me.Left)
        reg.SetValue("ImagehyoziTopgyoIndex", TopgyoIndex)
        reg.SetValue("ImgFormWidth", Me.Width)
        reg.SetValue("ImgFormHeight", Me.Height)
        reg.Close()
    End Sub

    Private Sub ReadRegistry()
        Dim reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
        ' OpenSubKey returns Nothing if RegistrySet has never run for this folder, so it must have
        ' run once before. A missing value converts to 0.
        reg = reg.OpenSubKey(RegistryKeyName())
        Me.Top = reg.GetValue("ImgFormTop")
        Me.Left = reg.GetValue("ImgFormLeft")
        TopgyoIndex = reg.GetValue("ImagehyoziTopgyoIndex")
        Me.Width = reg.GetValue("ImgFormWidth")
        Me.Height = reg.GetValue("ImgFormHeight")
        reg.Close()
    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If RadioButton1.Checked = True Then
            TreeView1.Visible = True
            PictureBox1.Visible = False
            PictureBox1.Image = Nothing
            GroupBox2.Visible = False
            GroupBox3.Visible = False
            Label1.Visible = False
            Label2.Visible = False
            Label7.Text = ""
            Label9.Visible = False
            Picturethumbnail配列の削除()
        End If

    End Sub

    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right click toggles. At tree width the picture is already enlarged, so the tree
            ' view comes back; otherwise the picture covers the tree area, leaving GroupBox2's
            ' height free at the bottom.
            If PictureBox1.Width = TreeView1.Width Then
                TreeView1.Visible = True
                RadioButton1.Checked = True
                PictureBox1.Visible = False
                PictureBox1.Image = Nothing
                GroupBox2.Visible = False
                GroupBox3.Visible = False
                Label1.Visible = False
                Label2.Visible = False
                Label7.Visible = False
                Label9.Visible = False
                Picturethumbnail配列の削除()
            Else
                With PictureBox1
                    .Width = TreeView1.Width
                    .Height = TreeView1.Height - GroupBox2.Height
                    .Left = TreeView1.Left
                    .Top = TreeView1.Top
                End With
                TreeView1.Visible = False
                Me.ControlBox = True
                PictureBox1.Visible = True
            End If
        End If
    End Sub

    Private Sub Picturethumbnail配列の削除()
        ' For Each on a Nothing array, or Dispose on a Nothing element, jumps to L0. Controls
        ' after that point stay undisposed, and the array itself is kept.
        On Error GoTo L0
        For Each PB In Picturethumbnail
            PB.Dispose()
        Next
L0:
    End Sub

    Private Sub EntryPicture1配列の作成()
        ReDim EntryPicture1(9)
        EP1配列有り = True
        Me.SuspendLayout()
        ' Ten pictures share the gap between Button6's right edge and Button5, less 18 pixels.
        ' With Button6 at 10, width 30 and Button5 at 548, each is (548 - 10 - 30 - 18) / 10 = 49
        ' wide. Groups 2 and 3 reuse this value, so group 1 must be created first.
        EntryPictureWidth = ((Button5.Left - Button6.Left - Button6.Width - 18) / 10)    'entrypictureのwidth
        Dim y As Integer

        For x = StartImgNumber1 To EndImgNumber1
            ' y is the slot in the ten-element array; the Tag keeps the one-based slot y + 1.
            y = x - StartImgNumber1
            EntryPicture1(y) = New PictureBox()
            EntryPicture1(y).Name = "EntryPicture" & x.ToString
            EntryPicture1(y).Tag = (y + 1).ToString

            ' Height is 0.7 of the width: 49 gives 34.
            EntryPicture1(y).Size = New Size(EntryPictureWidth, EntryPictureWidth / 4 * 2.8)
            EntryPicture1(y).SizeMode = PictureBoxSizeMode.StretchImage
            EntryPicture1(y).Visible = True
            EntryPicture1(y).BringToFront()
            EntryPicture1(y).BorderStyle = BorderStyle.None
            EntryPicture1(y).BackColor = Color.Transparent
            EntryPicture1(y).Enabled = True
            AddHandler EntryPicture1(y).Click, AddressOf Me.EntryPicture1_click
            AddHandler EntryPicture1(y).MouseEnter, AddressOf Me.Entrypicture1_MouseEnter
            AddHandler EntryPicture1(y).MouseLeave, AddressOf Me.Entrypicture1_MouseLeave
        Next

        Me.Controls.AddRange(EntryPicture1)
        Me.ResumeLayout(False)
    End Sub

    Private Sub EntryPicture2配列の作成()
        ReDim EntryPicture2(9)
        EP2配列有り = True
        Me.SuspendLayout()
        Dim y As Integer

        For x = StartImgNumber2 To EndImgNumber2
            y = x - StartImgNumber2
            EntryPicture2(y) = New PictureBox()
            EntryPicture2(y).Name = "EntryPicture2" & x.ToString
            EntryPicture2(y).Tag = (y + 1).ToString

            EntryPicture2(y).Size = New Size(EntryPictureWidth, EntryPictureWidth / 4 * 2.8)
            EntryPicture2(y).SizeMode = PictureBoxSizeMode.StretchImage
            EntryPicture2(y).Visible = True
            EntryPicture2(y).BringToFront()
            EntryPicture2(y).BorderStyle = BorderStyle.None
            EntryPicture2(y).BackColor = Me.BackColor
            EntryPicture2(y).Enabled = True
            AddHandler EntryPicture2(y).Click, AddressOf Me.EntryPicture2_click
            AddHandler EntryPicture2(y).MouseEnter, AddressOf Me.Entrypicture2_MouseEnter
            AddHandler EntryPicture2(y).MouseLeave, AddressOf Me.Entrypicture2_MouseLeave
        Next

        Me.Controls.AddRange(EntryPicture2)
        Me.ResumeLayout(False)
    End Sub

    Private Sub EntryPicture3配列の作成()
        ReDim EntryPicture3(9)
        EP3配列有り = True
        Me.SuspendLayout()
        Dim y As Integer

        For x = StartImgNumber3 To EndImgNumber3
            y = x - StartImgNumber3
            EntryPicture3(y) = New PictureBox()
            EntryPicture3(y).Name = "EntryPicture3" & x.ToString
            EntryPicture3(y).Tag = (y + 1).ToString

            EntryPicture3(y).Size = New Size(EntryPictureWidth, EntryPictureWidth / 4 * 2.8)
            EntryPicture3(y).SizeMode = PictureBoxSizeMode.StretchImage
            EntryPicture3(y).Visible = True
            EntryPicture3(y).BringToFront()
            EntryPicture3(y).BorderStyle = BorderStyle.None
            EntryPicture3(y).BackColor = Me.BackColor
            EntryPicture3(y).Enabled = True
            AddHandler EntryPicture3(y).Click, AddressOf Me.EntryPicture3_click
            AddHandler EntryPicture3(y).MouseEnter, AddressOf Me.Entrypicture3_MouseEnter
            AddHandler EntryPicture3(y).MouseLeave, AddressOf Me.Entrypicture3_MouseLeave
        Next

        Me.Controls.AddRange(EntryPicture3)
        Me.ResumeLayout(False)
    End Sub

    Private Sub EntryPicture1_click(ByVal sender As Object, ByVal e As System.EventArgs)
        CurrentEntryGroupNumber = 1
        ' b still points at the picture highlighted last, which is reset before the new one is
        ' marked.
        EntryPicture1(b).BorderStyle = BorderStyle.None
        EntryPicture1(b).BackColor = Color.White
        TreeView1.Visible = False
        PictureBox1.Visible = True
        Button1.Text = "画像削除"
        Button1.BackColor = Color.OrangeRed
        GroupBox2.Visible = True
        GroupBox3.Visible = False
        Button15.Visible = True
        Label1.Visible = True
        Label2.Visible = True
        Label9.Visible = True
        Label1.Text = "撮影日時："
        Label2.Text = Nothing
        Label9.Text = Nothing
        ' Converts the clicked picture's Tag into an image number in the project's list: with
        ' StartImgNumber1 1 and Tag 3 this is image 3.
        SelectedImageTag1 = DirectCast(sender, PictureBox).Tag + StartImgNumber1 - 1
        SelectedImageFile1 = (Wp3ImgFolder & "\" & Img登録DataName(SelectedPJIndex(1), SelectedImageTag1))
        取出し元File = SelectedImageFile1

        Dim pic As Bitmap
        Dim imgfile As String = SelectedImageFile1
        Using fs As New System.IO.FileStream(imgfile, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            ' Image.FromStream needs its stream open while the image is in use. A clone is shown,
            ' and the Using block closes the file.
            Using srcImg As System.Drawing.Image = System.Drawing.Image.FromStream(fs)
                pic = CType(srcImg.Clone, Bitmap)
            End Using
            PictureBox1.Image = pic
            fs.Close()
        End Using

        b = SelectedImageTag1 - StartImgNumber1
        EntryPicture1(b).BorderStyle = BorderStyle.FixedSingle
        EntryPicture1(b).BackColor = Color.Yellow
        ' Set before the text box is filled below so its change handler can tell this fill from
        ' typing.
        TxtChangeFromEntryPicture = True

        ' No memo, an empty memo and the stored placeholder all show the grey placeholder.
        If ImgEntryMemo(SelectedPJIndex(1), SelectedImageTag1) = Nothing Or ImgEntryMemo(SelectedPJIndex(1), SelectedImageTag1) = "備考　メモ" Or ImgEntryMemo(SelectedPJIndex(1), SelectedImageTag1) = "" Then
            TextBox1.Text = "備考　メモ"
            TextBox1.ForeColor = Color.Silver
        Else
            TextBox1.Text = ImgEntryMemo(SelectedPJIndex(1), SelectedImageTag1)
            TextBox1.ForeColor = Color.Black
        End If
        Label1.Text = "撮影日時 : " & Img撮影日時(SelectedPJIndex(1), SelectedImageTag1)
        Label2.Text = Img登録DataName(SelectedPJIndex(1), SelectedImageTag1)
        ' The fourth character of the file name is shown as the reduction mode.
        Label10.Text = "縮小モード： " & Mid(Label2.Text, 4, 1)

        Dim ob1 = CreateObject("Scripting.FileSystemObject")
        Dim ret = ob1.getfile(SelectedImageFile1)
        ' "#,0" groups thousands: 1234567 bytes shows as "1,234,567 Byte".
        Label9.Text = "FileSize : " & Format(ret.size, "#,0") & " Byte"
        送出File = Label2.Text

        CurrentSelectedEntry = 1    '画像選択フラグを1
        ' Kept as the absolute image number; 画像削除 starts its shift from here.
        CurrentEntryImgNum = SelectedImageTag1 '現在選択されているentrypictureのimg番号　minus stsrtnumberされていない
        EntryPicture1(SelectedImageTag1 - StartImgNumber1).Select()
    End Sub

End Class

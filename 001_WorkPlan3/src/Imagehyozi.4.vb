' Drives the picture-registration window: the user picks a folder in a drive tree, sees its images
' as thumbnails under the project grid, and picks one to preview and then copy, either reduced or
' as it is, into Wp3ImgFolder. Load reads the saved geometry and the image data, fills ListBox2
' from ImgFolder and opens the tree at the data file's folder. Selecting a tree node reads that
' folder's subfolders and rebuilds the thumbnails through ListFolderItems. A thumbnail click sets
' SelectedImageFile1, which Get縮小サイズ and ビットマップの作成と保存 both read. ImgFolder (1-based) mirrors
' ListBox2, and every edit to it raises 登録Imgデータの変更 and 登録Imgデータ変更回数; firstload keeps layout code
' idle until Load ends.
Option Strict Off

Imports System.IO

Partial Public Class Imagehyozi
    Inherits System.Windows.Forms.Form

    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label

    ''' <summary>
    ''' Set in ResizeControl as the new form size over the size at the previous layout, e.g. a width
    ''' going from 1000 to 1200 gives Xresio = 1.2.
    ''' </summary>
    Private Xresio, Yresio As Single
#Region "20230804追加分   PictureBox1  DataGridView1col4"

    ''' <summary>
    ''' Members take 0 to 3 in order; the drive nodes built in 指定フォルダへの移行 pass image index 0
    ''' unselected and 1 selected, the positions of ClosedFolder and OpenedFolder.
    ''' </summary>
    Private Enum ItemImage
        ClosedFolder
        OpenedFolder
        DriveItem
        file
    End Enum

    ''' <summary>
    ''' Form size at the last layout. Load sets it once the final size is known, so the first
    ''' ResizeControl never divides by zero.
    ''' </summary>
    Private preMeWidth, preMeHeight As Integer                '20230817追加

#End Region

#Region "ListBox2関連"
    ''' <summary>
    ''' Enter opens the chosen folder in the tree; Shift+Del removes the entry from the folder
    ''' history.
    ''' </summary>
    Private Sub ListBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles ListBox2.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' With no entry selected this is Nothing, which VB compares equal to "", so 指定フォルダへの移行
            ' only rebuilds the drive list.
            Dim path As String = ListBox2.SelectedItem
            '選択されたフォルダを一覧表示(ListBox2.SelectedItem)
            指定フォルダへの移行(path)
            ListBox2.Visible = False
            Exit Sub
        End If
        ' Only Shift held alone counts, because ModifierKeys must equal Keys.Shift exactly, so
        ' Ctrl+Shift+Del removes nothing; nor does it with no entry selected.
        If e.KeyCode = Keys.Delete And Control.ModifierKeys = Keys.Shift And ListBox2.SelectedIndex >= 0 Then
            ListBox2.Items.RemoveAt(ListBox2.SelectedIndex)
            ' ImgFolder keeps slot 0 unused and the entries in 1..Count, e.g. three items left
            ' give ImgFolder(0 To 3) with the items in 1, 2 and 3.
            ReDim ImgFolder(ListBox2.Items.Count)
            For i As Integer = 0 To ListBox2.Items.Count - 1
                ImgFolder(i + 1) = ListBox2.Items(i)
            Next
            登録Imgデータの変更 = True
            登録Imgデータ変更回数 += 1
        End If
    End Sub

    Private Sub ListBox2_MouseEnter(sender As Object, e As EventArgs) Handles ListBox2.MouseEnter
        ' Hint text only while the pointer is over the list; MouseLeave clears it.
        Label8.Text = Space(5) & "ダブルクリックしてフォルダを展開    Shift+Del=>削除     右クリックして表示を消す"
        Label8.Visible = True
    End Sub

    Private Sub ListBox2_MouseLeave(sender As Object, e As EventArgs) Handles ListBox2.MouseLeave
        Label8.Text = ""                                      'ラベル非表示
        Label8.Visible = False
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from the drive roots and opens it down to TargetFolder one level at a
    ''' time. Setting SelectedNode raises TreeView1_AfterSelect, which reads that node's subfolders
    ''' and lists its images, so the children searched at the next level already exist by then. A
    ''' missing folder drops the selected ListBox2 entry and returns with the tree left empty.
    ''' </summary>
    Private Sub 指定フォルダへの移行(TargetFolder)
        Dim drv As String
        Dim nodDrv As TreeNode
        TreeView1.Nodes.Clear()
        ' E.g. "C:\Work\Img" gives {"C:", "Work", "Img"}; element 0 is compared with each drive's
        ' text.
        Dim DirSplit() As String = Split(TargetFolder, "\")
        If TargetFolder <> "" Then
            If Not Directory.Exists(TargetFolder) Then
                MessageBox.Show("検索フォルダ:「" & TargetFolder & "」が見つかりません" & vbCrLf & "初期値設定にします。", "Not Find")
                TargetFolder = My.Computer.FileSystem.GetParentPath(WP3DataPF)
                ' The missing folder is taken to be the selected history entry, and ImgFolder is
                ' rebuilt from the list as in Shift+Del.
                ListBox2.Items.RemoveAt(ListBox2.SelectedIndex)
                ReDim ImgFolder(ListBox2.Items.Count)
                For i As Integer = 0 To ListBox2.Items.Count - 1
                    ImgFolder(i + 1) = ListBox2.Items(i)
                Next
                登録Imgデータの変更 = True
                登録Imgデータ変更回数 += 1
                Dim Selindx As Integer
                ' The grid is refreshed with the same top row kept in view.
                Selindx = DataGridView1.FirstDisplayedScrollingRowIndex
                一覧表示(Selindx)
                Exit Sub
            End If
        End If
        'ドライブの一覧をTree作成
        For Each drv In Directory.GetLogicalDrives
            ' Drive text loses its backslash ("C:\" becomes "C:"), so FullPath joins as "C:\Work"
            ' and matches LastFolder built with "\".
            ' The root "/" of a Unix file system has an empty text, so that FullPath gives "\dir\..".
            nodDrv = New TreeNode(drv.Replace("\", "").TrimEnd("/"c), 0, 1)
            Me.TreeView1.Nodes.Add(nodDrv)
            ' Only the drive that matches the first path element is opened.
            If TargetFolder <> "" And drv.Replace("\", "").TrimEnd("/"c) = DirSplit(0) Then
                Me.TreeView1.SelectedNode = nodDrv
                nodDrv.Expand()
                Dim LastFolder As String = DirSplit(0)
                ' LastFolder grows one element per pass, "C:\Work" and then "C:\Work\Img", and is
                ' compared with node FullPath. Where a level finds no match, the selection stays
                ' at the last match and later levels match nothing, since their FullPath holds the
                ' missing level.
                For k As Integer = 1 To UBound(DirSplit)
                    LastFolder &= "\" & DirSplit(k)
                    If k = 1 Then
                        For n As Integer = 0 To nodDrv.GetNodeCount(False) - 1
                            If LastFolder = nodDrv.Nodes(n).FullPath Then
                                Me.TreeView1.SelectedNode = nodDrv.Nodes(n)
                                nodDrv.Nodes(n).Expand()
                                Exit For
                            End If
                        Next
                    Else
                        ' From level 2 on, the search runs under the node selected at the level
                        ' before.
                        For n As Integer = 0 To Me.TreeView1.SelectedNode.GetNodeCount(False) - 1
                            If LastFolder = Me.TreeView1.SelectedNode.Nodes(n).FullPath Then
                                Me.TreeView1.SelectedNode = Me.TreeView1.SelectedNode.Nodes(n)
                                Me.TreeView1.SelectedNode.Expand()
                                Exit For
                            End If
                        Next
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Right-click hides the history list without opening anything.
    ''' </summary>
    Private Sub ListBox2_MouseDown(sender As Object, e As MouseEventArgs) Handles ListBox2.MouseDown
        If e.Button = MouseButtons.Right Then                 '右クリック時の動作
            ListBox2.Visible = False                            'ListBox2を非表示に
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Right-click hides GroupBox4 and marks the image data as changed. The two label handlers
    ''' below do the same, so a click on a label inside the box also works.
    ''' </summary>
    Private Sub GroupBox4_MouseDown(sender As Object, e As MouseEventArgs) Handles GroupBox4.MouseDown
        If GroupBox4.Visible = True And e.Button = MouseButtons.Right Then  '右クリック時
            GroupBox4.Visible = False                'グループボックスの非表示
            登録Imgデータの変更 = True
            登録Imgデータ変更回数 += 1
        End If
    End Sub

    Private Sub Label11_MouseDown(sender As Object, e As MouseEventArgs) Handles Label11.MouseDown
        If GroupBox4.Visible = True And e.Button = MouseButtons.Right Then  '右クリック時
            GroupBox4.Visible = False                'グループボックスの非表示
            登録Imgデータの変更 = True
            登録Imgデータ変更回数 += 1
        End If
    End Sub

    Private Sub Label12_MouseDown(sender As Object, e As MouseEventArgs) Handles Label12.MouseDown
        If GroupBox4.Visible = True And e.Button = MouseButtons.Right Then  '右クリック時
            GroupBox4.Visible = False                'グループボックスの非表示
            登録Imgデータの変更 = True
            登録Imgデータ変更回数 += 1
        End If
    End Sub

    ''' <summary>
    ''' Not run during Load. Once the layout is redone, the folder view is listed again so the
    ''' thumbnails take the new sizes. Any error in that refresh is passed over, and Label7 is still
    ''' shown again.
    ''' </summary>
    Private Sub Imagehyozi_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        If firstload Then Exit Sub
        ResizeControl()
        On Error Resume Next

        If RadioButton1.Checked Then                                    'フォルダ別 表示
            Dim DirPath = TreeView1.SelectedNode.FullPath
            ListFolderItems(DirPath)
        End If
        Label7.Visible = True
    End Sub



    ''' <summary>
    ''' Lays the form out again from its current size: the grid takes 60% of the width and 50% of
    ''' the height, and the tree and preview sit to its right. E.g. Width 1012 gives a grid of 607
    ''' with columns 42, 103, 358 and 103 (7/17/59/17 per cent).
    ''' </summary>
    Private Sub ResizeControl()
        Visible = False
        ' Single division, so the ratio keeps its fraction.
        Xresio = Me.Width / preMeWidth
        Yresio = Me.Height / preMeHeight
        preMeWidth = Me.Width
        preMeHeight = Me.Height
        DataGridView1.Width = Me.Width * 0.6
        DataGridView1.Height = Me.Height * 0.5
        DataGridView1.Columns(0).Width = DataGridView1.Width * 0.07
        DataGridView1.Columns(1).Width = DataGridView1.Width * 0.17
        DataGridView1.Columns(2).Width = DataGridView1.Width * 0.59
        DataGridView1.Columns(3).Width = DataGridView1.Width * 0.17
        TreeView1.Top = DataGridView1.Top
        ' The tree starts 8 px right of the grid and leaves 23 px at the form's right edge.
        TreeView1.Left = DataGridView1.Left + DataGridView1.Width + 8
        TreeView1.Width = Me.Width - TreeView1.Left - 23            '満たない分の調整
        TreeView1.Height = Me.Height * 0.5

        PictureBox1.Top = TreeView1.Top
        PictureBox1.Left = DataGridView1.Left + DataGridView1.Width + 10
        PictureBox1.Width = Me.Width - TreeView1.Left - 30            '満たない分の調整
        PictureBox1.Height = TreeView1.Height - TreeView1.Top

        TextBox1.Width = GroupBox2.Width
        GroupBox2.Left = PictureBox1.Left
        GroupBox2.Width = PictureBox1.Width
        GroupBox2.Top = PictureBox1.Top + PictureBox1.Height

        CheckBox1.Top = DataGridView1.Top + DataGridView1.Height + 10          '*(僅かな差)
        Label4.Top = CheckBox1.Top
        ' The spacing of the three checkbox rows, PictureBox1.Height + 23, also sets the thumbnail
        ' height and row pitch in ListFolderItems.
        CheckBox2.Top = CheckBox1.Top + PictureBox1.Height + 23
        CheckBox3.Top = CheckBox2.Top + PictureBox1.Height + 23

        ' During Load only the geometry above is set; the entry pictures are not touched.
        If firstload = False Then
            If RadioButton2.Checked Then
                ' Needs EntryPicture1(0) to exist; the buttons go a fifth of that picture's height
                ' below the checkbox.
                Button5.Top = CheckBox1.Top + CheckBox1.Height + EntryPicture1(0).Height / 5
                Button6.Top = Button5.Top
                Label5.Top = CheckBox2.Top
                Button10.Top = CheckBox2.Top + CheckBox2.Height + EntryPicture2(0).Height / 5
                Button8.Top = Button10.Top
                Label6.Top = CheckBox3.Top
                Button11.Top = CheckBox3.Top + CheckBox3.Height + EntryPicture3(0).Height / 5
                Button9.Top = Button11.Top
            End If

            If RadioButton1.Checked Then                            'フォルダ別 表示
                Label7.Top = DataGridView1.Top + DataGridView1.Height + 5
                Label7.Left = DataGridView1.Width / 2
                TreeView1.Visible = True
                GroupBox2.Visible = False
            ElseIf RadioButton2.Checked = True Then
                ' A bound above 0 means entries exist past slot 0; they are deleted, made again
                ' and shown so they take the new sizes.
                If UBound(EntryPicture1) > 0 Then
                    Label4.Top = CheckBox1.Top
                    EntryPicture1配列の削除()
                    EntryPicture1配列の作成()
                    EntryPicture1表示()
                    ' The stream keeps SelectedImageFile1 open while the image is shown, and it
                    ' must hold a path (a stream, since GDI+ under Mono does not take a "\" path).
                    PictureBox1.Image = System.Drawing.Image.FromStream(New System.IO.FileStream(SelectedImageFile1, System.IO.FileMode.Open, System.IO.FileAccess.Read))
                    TreeView1.Visible = False
                    PictureBox1.Visible = True
                    GroupBox2.Visible = True
                End If
                If UBound(EntryPicture2) > 0 Then
                    Label5.Top = CheckBox2.Top
                    EntryPicture2配列の削除()
                    EntryPicture2配列の作成()
                    EntryPicture2表示()
                End If
                If UBound(EntryPicture3) > 0 Then
                    Label6.Top = CheckBox3.Top
                    EntryPicture3配列の削除()
                    EntryPicture3配列の作成()
                    EntryPicture3表示()
                End If
                ' Button12 and Button13 follow the first and last rows.
                Button12.Top = CheckBox1.Top + CheckBox1.Height
                Button13.Top = CheckBox3.Top + CheckBox3.Height
            End If
        End If
        ' Shown again after the layout (hidden above while it changes).
        Visible = True
    End Sub

    Private Sub DataGridView1_CurrentCellChanged(sender As Object, e As EventArgs) Handles DataGridView1.CurrentCellChanged
        ' Only in registration mode does moving the current cell hide the preview and reload it
        ' through Dgvclick. A grid being cleared by 一覧表示 has no current row.
        If RadioButton2.Checked AndAlso DataGridView1.CurrentRow IsNot Nothing Then
            PictureBox1.Visible = False
            Dgvclick()                              '20231013追加
        End If

    End Sub

    ''' <summary>
    ''' Hint text for the preview.
    ''' </summary>
    Private Sub PictureBox1_MouseEnter(sender As Object, e As EventArgs) Handles PictureBox1.MouseEnter
        Label8.Text = Space(5) & "右クリック⇒フォルダツリーの表示    左ダブルクリック=>画像拡大表示"
        Label8.Visible = True
    End Sub

    ''' <summary>
    ''' Enlarges the preview over the whole form and hides the control box, with the tree hidden
    ''' under it.
    ''' </summary>
    Private Sub PictureBox1_DoubleClick(sender As Object, e As EventArgs) Handles PictureBox1.DoubleClick
        TreeView1.Visible = False
        Me.ControlBox = False
        With PictureBox1
            .Left = 0
            .Top = 0
            .Width = Me.Width
            .Height = Me.Height
            .BringToFront()
        End With
    End Sub

    Private Sub Button15_MouseEnter(sender As Object, e As EventArgs) Handles Button15.MouseEnter
        Label8.Text = Space(5) & "保存先を指定して出力します"
        Label8.Visible = True
    End Sub

    Private Sub Button15_MouseLeave(sender As Object, e As EventArgs) Handles Button15.MouseLeave
        Label8.Visible = False
    End Sub

    Private Sub Imagehyozi_ResizeBegin(sender As Object, e As EventArgs) Handles Me.ResizeBegin
        Label7.Visible = False
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs)
        登録キャンセル()
    End Sub

    Private Sub PictureBox1_MouseDown(sender As Object, e As MouseEventArgs)
        If e.Button = MouseButtons.Right Then               '右クリック時に
            登録キャンセル()
        End If
    End Sub

    ''' <summary>
    ''' Hides every registration control and shows the display labels again. Label4 ends visible but
    ''' empty.
    ''' </summary>
    Private Sub 登録キャンセル()
        GroupBox2.Visible = False
        GroupBox3.Visible = False
        Button5.Visible = False
        Button6.Visible = False
        DataGridView1.Select()
        PictureBox1.Visible = False
        Label4.Visible = False
        Label5.Visible = False
        Label6.Visible = False
        Label7.Visible = False
        ' Cleared so no earlier file path stays shown.
        Label4.Text = ""                       'Label4=選択画像ファイルパスし
        Label5.Text = ""
        Label6.Text = ""
        TreeView1.Visible = False
        Label3.Visible = False
        TextBox1.Text = ""                     'TextBox1=表示のみの項目名とポイント　←　TextBox2用途に変更(非表示)
        Button2.Visible = False
        GroupBox3.Visible = False
        Label1.Visible = True                  '表示ラベル

        Label2.Visible = True                  '表示ラベル
        Label9.Visible = True                  '表示ラベル
        Label4.Visible = True                  '表示ラベル
        PictureBox2.Visible = False            '非表示 
        Button12.Visible = False                '登録ボタンを非表示にする
        Button13.Visible = False                '登録キャンセルボタンを非表示にする
    End Sub


#Region "20220601追加"
    ''' <summary>
    ''' Gives the byte size a copy gets in the chosen reduction mode. It draws the picture into a
    ''' bitmap of PictureBox1's size times 1, 3 or 5, saves it as JPEG at the path in Label2.Text
    ''' and reads that file's length. E.g. a 200x150 preview with RadioButton4 gives 600x450.
    ''' RadioButton6 returns the source file's length and writes nothing. CInt raises
    ''' OverflowException for a length above Integer.MaxValue.
    ''' </summary>
    Private Function Get縮小サイズ()

        Dim PictureTmp As New PictureBox
        Dim raito As Integer
        Dim newBmp As Bitmap
        Dim Backupg As Graphics
        Dim BackupPic As Bitmap

        PictureTmp.SizeMode = PictureBoxSizeMode.Zoom
        If RadioButton3.Checked Then
            raito = 1
        ElseIf RadioButton4.Checked Then
            raito = 3
        ElseIf RadioButton5.Checked Then
            raito = 5
        ElseIf RadioButton6.Checked Then
            Return CInt(My.Computer.FileSystem.GetFileInfo(SelectedImageFile1).Length)
        End If

        ' The target size comes from the preview box, not from the picture.
        PictureTmp.Width = PictureBox1.Width * raito
        PictureTmp.Height = PictureBox1.Height * raito

        newBmp = New Bitmap(PictureTmp.Width, PictureTmp.Height)
        ' A stream, since GDI+ under Mono does not take a "\" path.
        PictureTmp.Image = System.Drawing.Image.FromStream(New System.IO.FileStream(SelectedImageFile1, System.IO.FileMode.Open, System.IO.FileAccess.Read))
        'Graphicsオブジェクトの作成
        Backupg = Graphics.FromImage(newBmp)
        'Bitmapを作成  
        BackupPic = New Bitmap(PictureTmp.Image)
        ''補間方法として最近傍補間を指定する
        Backupg.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
        ''縮小して描画する
        Backupg.DrawImage(BackupPic, 0, 0, PictureTmp.Width, PictureTmp.Height)

        ' Any file already at that path is overwritten.
        newBmp.Save(Label2.Text, System.Drawing.Imaging.ImageFormat.Jpeg)
        Return CInt(My.Computer.FileSystem.GetFileInfo(Label2.Text).Length)
    End Function
#End Region
    ''' <summary>
    ''' Copies the selection of WorkCheck.GroupSelectList, for indexes 0..Groupsu, into
    ''' GListIndexSelected and shows the selected names in Label13, e.g. items "A" and "C" selected
    ''' give "A C". Slot Groupsu + 1 is always cleared, so the array must reach that index.
    ''' </summary>
    Private Sub 選択グループ名を表示し配列GListIndexSelectedを更新する()  '(登録確認から移動)

        Label13.Text = ""
        For i As Integer = 0 To Groupsu
            If WorkCheck.GroupSelectList.GetSelected(i) = True Then
                GListIndexSelected(i) = True
                Label13.Text += WorkCheck.GroupSelectList.Items(i) & " "
            Else
                GListIndexSelected(i) = False
            End If
        Next
        GListIndexSelected(Groupsu + 1) = False
        Label13.Text = Trim(Label13.Text)
        DataGridView1.Select()
        Panel2.Visible = False
    End Sub

    ''' <summary>
    ''' Order matters: firstload stays True until the end so the resize handlers do nothing, the
    ''' size is fixed before preMeWidth/preMeHeight take it, and the grid is filled before the tree,
    ''' whose selection lists folder images against the current grid row.
    ''' </summary>
    Private Sub Imagehyozi_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        firstload = True
        ' SelectedPJIndex gets slots 0 to 3.
        ReDim SelectedPJIndex(3)
        ' Image data not read yet in this session (PerProjectCheck reads it when it opens).
        If ImgPJgotoTorokusu Is Nothing Then PerProjectCheck.WP3ImageDataPF読込()
        ' A key never written keeps the designer geometry, and so does a size below 100.
        Try
            ReadRegistry()
        Catch ex As Exception
        End Try
        ' E.g. a stored 80x600 gives way to the designer size 1012x685.
        If Me.Width < 100 Or Me.Height < 100 Then
            Me.Width = 1012
            Me.Height = 685
        End If
        preMeWidth = Me.Width
        preMeHeight = Me.Height
        選択グループ名を表示し配列GListIndexSelectedを更新する()
        一覧表示(TopgyoIndex)
        ListBox2.Items.Clear()
        ' Slot 0 of ImgFolder is skipped, matching the 1-based layout kept by the Shift+Del code.
        For i As Integer = 1 To UBound(ImgFolder)
            ListBox2.Items.Add(ImgFolder(i))
        Next
        ' The folder tree starts at the data file's folder ("/" of a Unix path taken as "\").
        指定フォルダへの移行(Replace(My.Computer.FileSystem.GetParentPath(WP3DataPF), "/", "\"))
        firstload = False
    End Sub

    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' Subfolders are read when their folder is first selected, as in WP3各種設定.
        If e.Node.GetNodeCount(False) = 0 Then
            Try
                ' The added "\" makes a drive node "C:" open its root "C:\".
                For Each NewDir As DirectoryInfo In New DirectoryInfo(e.Node.FullPath & "\").GetDirectories()
                    ' Child nodes take the default image index; grandchildren are read only when
                    ' the child is selected.
                    e.Node.Nodes.Add(New TreeNode(NewDir.Name))
                Next
            Catch ex As Exception
                'アクセス拒否などの例外が発生したときは，何もしない
            End Try
        End If
        ' The folder is listed even when reading its subfolders failed.
        ListFolderItems(e.Node.FullPath)
    End Sub

    ''' <summary>
    ''' Leaves folder mode: the thumbnails go, and Dgvclick shows the current row's registered
    ''' pictures.
    ''' </summary>
    Private Sub RadioButton2_Click(sender As Object, e As EventArgs) Handles RadioButton2.Click
        ' The registered pictures of the current project are shown where the folder's thumbnails were.
        Picturethumbnail配列の削除()
        Label7.Visible = False
        Button12.Visible = False
        Button13.Visible = False
        Dgvclick()
    End Sub

    ''' <summary>
    ''' Lists the folder's image files (bmp, jpg, gif, tiff, png, ico) in ListBox1 and shows the first
    ''' 20 * サムネイル表示段数 of them as thumbnails under the project list, 20 to a row; Button12/13
    ''' page through the rest. Pictures already registered to the current project are orange.
    ''' </summary>
    Private Sub ListFolderItems(ByVal FolderPath As String)
        ' Same added "\" as in TreeView1_AfterSelect, so a drive node lists its root.
        Dim Dir As DirectoryInfo = New DirectoryInfo(FolderPath & "\")
        ' Old thumbnails are taken off the form before the array is dropped and ImgSu reset, so
        ' none stays behind.
        Picturethumbnail配列の削除()
        Picturethumbnail = Nothing
        ListBox1.Items.Clear()
        ImgSu = 0
        Label7.Text = ""
        Button12.Visible = False
        Button13.Visible = False
        ' A folder that cannot be read shows no thumbnails.
        On Error GoTo L0
        For Each FileInfo As FileInfo In Dir.GetFiles()
            ' Compared in lower case, so ".JPG" and ".jpg" both count.
            Select Case LCase(FileInfo.Extension)
                Case ".bmp", ".jpg", ".jpeg", ".gif", ".tif", ".tiff", ".png", ".ico"
                    ListBox1.Items.Add(FileInfo.Name)
            End Select
        Next
        ImgSu = ListBox1.Items.Count
        If ImgSu = 0 Then Exit Sub
        表示Startthumbnailnum = 1
        表示Endthumbnailnum = Math.Min(ImgSu, 20 * サムネイル表示段数)

        Dim torkimgNZYuu As New List(Of String)
        ' Registered names come from the project in the grid's current row, so a current row must
        ' exist.
        Dim PjIndex As Integer = DataGridView1("ProjectIndex", DataGridView1.CurrentRow.Index).Value
        For tataku As Integer = 1 To ImgPJgotoTorokusu(PjIndex)
            ' Mid from 6 drops the first five characters so the names compare with the plain file
            ' names in ListBox1.
            torkimgNZYuu.Add(Mid(Img登録DataName(PjIndex, tataku), 6))
        Next
        ' Twenty columns across the grid less 40 px, e.g. a 607 px grid gives 28 px each; rows
        ' take 90% of the gap between checkbox rows.
        Dim wid As Integer = (DataGridView1.Width - 40) / 20
        Dim hei As Integer = (CheckBox2.Top - CheckBox1.Top - CheckBox1.Height) * 0.9
        ' One slot per thumbnail position on a full page; slots past ImgSu stay blank with Tag
        ' Nothing, which Picturethumbnail_Click ignores.
        ReDim Picturethumbnail(20 * サムネイル表示段数 - 1)
        Me.SuspendLayout()
        For num As Integer = 0 To UBound(Picturethumbnail)
            Picturethumbnail(num) = New PictureBox
            With Picturethumbnail(num)
                .Size = New Size(wid - 2, hei)
                ' num Mod 20 gives the column and num \ 20 the row, e.g. num 23 with 28 px columns
                ' goes to x = 10 + 3 * 28 = 94 on the second row.
                .Location = New Point(10 + (num Mod 20) * wid, CheckBox1.Top + CheckBox1.Height + (num \ 20) * (CheckBox2.Top - CheckBox1.Top))
                .SizeMode = PictureBoxSizeMode.Zoom
                .BackColor = Me.BackColor
                .Padding = New Padding(2)
                ' Only the first page is filled here, so num is also the index into ListBox1.
                If num < ImgSu Then
                    ' A stream, since GDI+ under Mono does not take a "\" path.
                    .Image = System.Drawing.Image.FromStream(New System.IO.FileStream(FolderPath & "\" & ListBox1.Items(num), System.IO.FileMode.Open, System.IO.FileAccess.Read))
                    .Name = ListBox1.Items(num)
                    ' Tag is the 0-based position of the picture in ListBox1, as Button12/13 keep it.
                    .Tag = num.ToString
                    If torkimgNZYuu.Contains(ListBox1.Items(num)) Then .BackColor = Color.Orange
                End If
            End With
            AddHandler Picturethumbnail(num).Click, AddressOf Picturethumbnail_Click
        Next
        ' Added to the form itself and brought to the front so the grid and labels do not cover
        ' them.
        Me.Controls.AddRange(Picturethumbnail)
        For Each PB In Picturethumbnail
            PB.BringToFront()
        Next
        Me.ResumeLayout(False)
        ' Paging is offered only when there are more images than one page holds.
        Button13.Visible = ImgSu > 表示Endthumbnailnum
        Label7.Text = 表示Startthumbnailnum & " ～ " & 表示Endthumbnailnum & "     　総数:" & ImgSu
        Label7.Visible = True
L0:
    End Sub

    ''' <summary>
    ''' A thumbnail click selects that picture for registration: it is shown in place of the folder
    ''' tree with its date taken and the size its copy gets in the reduction mode chosen.
    ''' </summary>
    Private Sub Picturethumbnail_Click(sender As Object, e As EventArgs)
        ' Blank slots have no Tag and do nothing.
        If sender.Tag Is Nothing Then Exit Sub
        SelectedthumbnailIndex = CInt(sender.Tag)
        ' The path comes from the selected tree node, so the thumbnails must belong to that node.
        SelectedImageFile1 = TreeView1.SelectedNode.FullPath & "\" & ListBox1.Items(SelectedthumbnailIndex)
        取出し元File = SelectedImageFile1
        Dim 撮影日時 As String
        ' The file is closed when Using ends; the preview gets a clone taken before that.
        Using fs As New FileStream(SelectedImageFile1, FileMode.Open, FileAccess.Read)
            Dim img As Image = Image.FromStream(fs)
            ' The date taken is the Exif DateTimeOriginal (0x9003) "yyyy:MM:dd HH:mm:ss"; a picture
            ' without it takes the file's date.
            If Array.IndexOf(img.PropertyIdList, &H9003) >= 0 Then
                ' The ASCII value loses its trailing NUL; the first ten characters then get "/" in
                ' place of ":", so "yyyy:MM:dd HH:mm:ss" becomes "yyyy/MM/dd HH:mm:ss".
                Dim exif As String = System.Text.Encoding.ASCII.GetString(img.GetPropertyItem(&H9003).Value).TrimEnd(Chr(0))
                撮影日時 = Replace(Strings.Left(exif, 10), ":", "/") & Mid(exif, 11)
            Else
                撮影日時 = File.GetLastWriteTime(SelectedImageFile1).ToString("yyyy/MM/dd HH:mm:ss")
            End If
            PictureBox1.Image = CType(img.Clone, Bitmap)
        End Using
        TreeView1.Visible = False
        PictureBox1.Visible = True
        Button1.Text = "画像登録"
        Button1.BackColor = SystemColors.Control
        Button15.Visible = True
        GroupBox2.Visible = True
        GroupBox3.Visible = False
        Label1.Visible = True
        Label2.Visible = True
        Label9.Visible = True
        Label1.Text = "撮影日時：" & 撮影日時
        TextBox1.Text = "備考　メモ"
        TextBox1.ForeColor = Color.Silver
        送出File = ListBox1.Items(SelectedthumbnailIndex)
        CurrentSelectedEntry = 0
        ' Label2, Label9 and Label10 follow the reduction mode chosen last.
        If RadioButton3.Checked Then
            ' The reduction radio handlers are called directly, so the labels are refreshed for
            ' the new picture without a click.
            RadioButton3_Click(sender, e)
        ElseIf RadioButton4.Checked Then
            RadioButton4_Click(sender, e)
        ElseIf RadioButton5.Checked Then
            RadioButton5_Click(sender, e)
        Else
            RadioButton6_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Writes the copy of the selected picture into Wp3ImgFolder under the name in Label2
    ''' (Wp3S-/Wp3M-/Wp3L-/Wp3N- and the file name): for RadioButton3 to 5 the JPEG of the size
    ''' Get縮小サイズ measured, for RadioButton6 (no reduction) the file itself.
    ''' </summary>
    Private Sub ビットマップの作成と保存()
        Dim raito As Integer
        ' The target folder is created on first use.
        If Not My.Computer.FileSystem.DirectoryExists(Wp3ImgFolder) Then
            My.Computer.FileSystem.CreateDirectory(Wp3ImgFolder)
        End If
        If RadioButton3.Checked Then
            raito = 1
        ElseIf RadioButton4.Checked Then
            raito = 3
        ElseIf RadioButton5.Checked Then
            raito = 5
        Else
            ' No reduction copies the source file as it is, replacing any file of that name.
            My.Computer.FileSystem.CopyFile(SelectedImageFile1, Wp3ImgFolder & "\" & Label2.Text, True)
            Exit Sub
        End If
        ' Files go through streams, since GDI+ under Mono does not take a "\" path.
        Using fs As New FileStream(SelectedImageFile1, FileMode.Open, FileAccess.Read), BackupPic As Image = Image.FromStream(fs),
              newBmp As New Bitmap(PictureBox1.Width * raito, PictureBox1.Height * raito)
            ' Drawn at the same size and with the same interpolation as in Get縮小サイズ, so the copy
            ' has the dimensions it measured.
            Using Backupg As Graphics = Graphics.FromImage(newBmp)
                Backupg.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
                Backupg.DrawImage(BackupPic, 0, 0, newBmp.Width, newBmp.Height)
            End Using
            ' FileMode.Create replaces an existing copy of the same name.
            Using outfs As New FileStream(Wp3ImgFolder & "\" & Label2.Text, FileMode.Create)
                newBmp.Save(outfs, System.Drawing.Imaging.ImageFormat.Jpeg)
            End Using
        End Using
    End Sub

End Class

' Keeps a strip of up to ten thumbnails of the selected project's registered images, with a
' full-size preview, a per-image memo and an enlarged view. EntryPicture1配列の作成 builds the
' PictureBoxes, and EntryPicture1表示 fills them for the window StartImgNumber1 to EndImgNumber1.
' Button3 and Button2 move that window by one image, and a click on a thumbnail loads the chosen
' image into PictureBox1. Shared fields (SelectedPJIndex, StartImgNumber1, SelectedImageTag1, k)
' link these steps, and edits raise change flags instead of saving at once. The form also saves
' and restores its geometry under HKEY_CURRENT_USER, shows a group filter panel, jumps to the row
' dated nearest today and hides itself while an external memo program runs.
Imports System.IO
Imports Microsoft.Win32
Partial Public Class PerProjectCheck
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Click handler wired to every thumbnail at creation. It unhighlights the slot held in k,
    ''' loads the clicked image, then stores the new slot in k so that the next click can
    ''' unhighlight it in turn.
    ''' </summary>
    Private Sub EntryPicture1_click(sender As Object, e As System.EventArgs)
        EntryPicture1(k).BorderStyle = BorderStyle.None '前の選択画像を選択解除
        EntryPicture1(k).BackColor = Color.White

        PictureBox1.Visible = True '新たな選択画像を表示
        ' Tag holds the string "1" to "10" set at creation. For example, Tag "3" with
        ' StartImgNumber1 = 5 gives image number 7.
        SelectedImageTag1 = CType(sender, PictureBox).Tag + StartImgNumber1 - 1 '選択された画像番号
        SelectedImageFile1 = Wp3ImgFolder & "\" & Img登録DataName(SelectedPJIndex, SelectedImageTag1)
        Dim bmp1 As System.Drawing.Bitmap
        Dim fls As Object
        ' The image is cloned before the Using block closes the stream, because a GDI+ image read
        ' from a stream needs that stream for its lifetime. The clone stands alone, and the file
        ' is not left locked.
        Using fs As New System.IO.FileStream(SelectedImageFile1, System.IO.FileMode.Open, System.IO.FileAccess.Read), src As System.Drawing.Image = System.Drawing.Image.FromStream(fs)
            bmp1 = CType(src.Clone(), System.Drawing.Bitmap)
            PictureBox1.Image = bmp1
            GroupBox2.Visible = True
            fs.Close()
        End Using

        ' This is the slot index, which is one less than the Tag. Image 7 with StartImgNumber1 = 5
        ' gives slot 2.
        k = SelectedImageTag1 - StartImgNumber1
        EntryPicture1(k).BorderStyle = BorderStyle.FixedSingle 'この画像を選択する
        EntryPicture1(k).BackColor = Color.Yellow

        'コメントの表示
        TxtChangeFromEntryPicture = True
        ' A missing memo and an empty memo both leave the memo box blank.
        If ImgEntryMemo(SelectedPJIndex, SelectedImageTag1) = Nothing Or ImgEntryMemo(SelectedPJIndex, SelectedImageTag1) = "" Then
            TextBox3.Text = ""
        Else
            TextBox3.Text = ImgEntryMemo(SelectedPJIndex, SelectedImageTag1)
        End If

        Label4.Text = "撮影日時：" & Img撮影日時(SelectedPJIndex, SelectedImageTag1)
        Label5.Text = Img登録DataName(SelectedPJIndex, SelectedImageTag1)
        ' Mid is 1-based, so this shows the fourth character of the registered file name.
        Label6.Text = "縮小モード： " & Mid(Label5.Text, 4, 1)
        ' The file size is read through the COM FileSystemObject with late binding. Format "#,0"
        ' groups the digits, so 1234567 shows as "1,234,567".
        Dim fss As Object = CreateObject("Scripting.FileSystemObject")
        fls = fss.getfile(SelectedImageFile1)
        Label7.Text = "FileSize : " & Format(fls.size, "#,0") & " Byte"
        CurrentSelectedEntry = 1 'EntryPictureが選択された事を知らせる
        CurrentEntryImgNum = SelectedImageTag1
        EntryPicture1(SelectedImageTag1 - StartImgNumber1).Select()
    End Sub
    ''' <summary>
    ''' Fills the thumbnail slots for images StartImgNumber1 up to at most StartImgNumber1 + 9,
    ''' limited by the project's registered count. For example, with 23 images, a start of 5 ends at
    ''' 14 and a start of 15 ends at 23.
    ''' </summary>
    Private Sub EntryPicture1表示()
        Dim SelectedProject As Integer = SelectedPJIndex
        ' A blank bitmap the size of PictureBox2, assigned at the end so that it replaces whatever
        ' PictureBox2 showed.
        Dim bmp1 = New Bitmap(PictureBox2.Width, PictureBox2.Height)

        '各プロジェクトの登録済みイメージマックス数
        If ImgPJgotoTorokusu(SelectedProject) <= StartImgNumber1 + 9 Then
            EndImgNumber1 = ImgPJgotoTorokusu(SelectedProject)
        Else
            EndImgNumber1 = StartImgNumber1 + 9
        End If

        Dim bmp As System.Drawing.Bitmap
        Dim posX As Integer
        ' Spacing is a tenth of the room between Button3's right edge and Button2, less margins.
        ' If that room is 500, yohaku is 50 and slot 3 sits at x = 40 + 3 * 51 = 193.
        Dim yohaku As Integer = (Button2.Left - 3 - Button3.Left - Button3.Width - 15) / 10
        For ImgNum As Integer = StartImgNumber1 To EndImgNumber1
            ' A For loop reads its end value only once, at the start. EndImgNumber1 can shrink
            ' below when a file is removed, and this test makes the loop stop at the new end.
            If ImgNum > EndImgNumber1 Then Exit For

            If My.Computer.FileSystem.FileExists(Wp3ImgFolder & "\" & Img登録DataName(SelectedProject, ImgNum)) Then
                Using fs As New System.IO.FileStream(Wp3ImgFolder & "\" & Img登録DataName(SelectedProject, ImgNum), System.IO.FileMode.Open, System.IO.FileAccess.Read), src As System.Drawing.Image = System.Drawing.Image.FromStream(fs)
                    bmp = CType(src.Clone(), System.Drawing.Bitmap)
                    EntryPicture1(ImgNum - StartImgNumber1).Image = bmp
                    posX = (ImgNum - StartImgNumber1) * (yohaku + 1)
                    EntryPicture1(ImgNum - StartImgNumber1).Location = New Point(40 + posX, Label9.Top + Label9.Height + 2)
                    EntryPicture1(ImgNum - StartImgNumber1).Visible = True
                    fs.Close()
                End Using
            Else
                MsgBox("フォルダ" & Wp3ImgFolder & "に該当するファイル(" & Img登録DataName(SelectedProject, ImgNum) & "がありません")
                ' A missing file's entry is taken out: the later entries move down one place, the
                ' count drops and the image data is flagged as changed. The same slot is then
                ' drawn again with the next entry, or hidden when none is left.
                登録画像を詰める(SelectedProject, ImgNum)
                登録Imgデータの変更 = True
                ' The registered count has just dropped by one. If the window ended at 14 and only
                ' 12 images now remain, the end becomes 12.
                EndImgNumber1 = Math.Min(EndImgNumber1, ImgPJgotoTorokusu(SelectedProject))
                EntryPicture1(ImgNum - StartImgNumber1).Visible = False
                ImgNum -= 1
                Continue For
            End If
            ' Clears any yellow highlight left from the previous window. The scroll buttons
            ' highlight the selected image again after redrawing.
            EntryPicture1(ImgNum - StartImgNumber1).BorderStyle = BorderStyle.None
            EntryPicture1(ImgNum - StartImgNumber1).BackColor = Color.Transparent
        Next
        '前，次の画像ボタンの必要性を確認
        If ImgPJgotoTorokusu(SelectedProject) > 10 Then
            Button2.Visible = True
        Else
            Button2.Visible = False
        End If
        ' The bitmap stays undisposed while PictureBox2 holds it (under Mono a PictureBox checks its
        ' image whenever its window is made).
        PictureBox2.Image = bmp1
    End Sub
    ''' <summary>
    ''' Builds ten hidden PictureBoxes with width equal to a tenth of the strip less margins and
    ''' height of 0.7 times that width. A width of 60 gives a height of 42. The handlers are
    ''' attached and the boxes are added to the form.
    ''' </summary>
    Private Sub EntryPicture1配列の作成()
        ' The array has 11 elements, 0 to 10. The loop fills the ten slots 0 to 9, tagged 1 to 10.
        ReDim EntryPicture1(10)
        ' Layout is suspended so that adding the boxes causes no layout pass until ResumeLayout.
        Me.SuspendLayout()
        Dim ii As Integer
        Dim wid As Integer = (Button2.Left - Button3.Left - Button3.Width - 18) / 10
        For j = 1 To 10
            ii = j - 1
            EntryPicture1(ii) = New PictureBox
            EntryPicture1(ii).Name = "EntryPNewPicture" & j.ToString
            EntryPicture1(ii).Tag = j.ToString
            EntryPicture1(ii).Size = New Size(wid, wid / 4 * 2.8)
            EntryPicture1(ii).SizeMode = PictureBoxSizeMode.StretchImage
            EntryPicture1(ii).Visible = False
            EntryPicture1(ii).BringToFront()
            EntryPicture1(ii).BorderStyle = BorderStyle.None
            EntryPicture1(ii).BackColor = Color.Transparent
            EntryPicture1(ii).Enabled = True
            AddHandler EntryPicture1(ii).Click, AddressOf EntryPicture1_click
            AddHandler EntryPicture1(ii).MouseEnter, AddressOf EntryPicture1_MouseEnter
            AddHandler EntryPicture1(ii).MouseLeave, AddressOf EntryPicture1_mouseleave
        Next
        Me.Controls.AddRange(EntryPicture1)
        Me.ResumeLayout(False)
    End Sub
    ''' <summary>
    ''' Scrolls the window back by one image, redraws it and highlights the selected image again if
    ''' it is still in view.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim maxgazoSuu = ImgPJgotoTorokusu(SelectedPJIndex)
        Button2.Visible = True
        StartImgNumber1 -= 1
        EndImgNumber1 -= 1
        EntryPicture1表示()
        ' When the selected image is outside the window, the slot index is negative or past the
        ' array. For example, image 3 with a start of 5 gives -2, and that error is skipped.
        On Error Resume Next
        If SelectedImageTag1 > 0 Then
            EntryPicture1(SelectedImageTag1 - StartImgNumber1).BorderStyle = BorderStyle.FixedSingle
            EntryPicture1(SelectedImageTag1 - StartImgNumber1).BackColor = Color.Yellow
        End If
        ' At image 1 there is nothing earlier to show, so the "previous" button is hidden.
        If StartImgNumber1 <= 1 Then
            Button3.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Scrolls the window forward by one image, then highlights the selected image again in the
    ''' same way as Button3.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim maxgazoSuu = ImgPJgotoTorokusu(SelectedPJIndex)
        Button3.Visible = True
        StartImgNumber1 += 1
        EndImgNumber1 += 1
        EntryPicture1表示()
        On Error Resume Next
        If SelectedImageTag1 > 1 Then
            EntryPicture1(SelectedImageTag1 - StartImgNumber1).BorderStyle = BorderStyle.FixedSingle
            EntryPicture1(SelectedImageTag1 - StartImgNumber1).BackColor = Color.Yellow
        End If
        ' For example, with 23 images and a start of 14, the end is 23, so the "next" button is
        ' hidden.
        If EndImgNumber1 >= maxgazoSuu Then
            Button2.Visible = False
        End If
    End Sub
    Private Sub EntryPicture1_MouseEnter(sender As Object, e As EventArgs)
        Label3.Text = "画像サムネイルは，撮影日時順に表示されます。  クリックして画像情報表示"
    End Sub
    Private Sub EntryPicture1_mouseleave(sender As Object, e As EventArgs)
        Label3.Text = ""
    End Sub
    ''' <summary>
    ''' The image memo is only editable after a thumbnail has been chosen. Otherwise focus moves
    ''' back to the project grid.
    ''' </summary>
    Private Sub TextBox3_Click(sender As Object, e As EventArgs) Handles TextBox3.Click
        If PictureBox1.Image Is Nothing Then
            MsgBox("サムネイルが選択されていません。")
            DataGridView1.Select()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' The note index comes from the project in DataGridView1's current row and the 1-based row
    ''' number in DataGridView2. The note is written and wp3datachange is raised only when the text
    ''' really differs.
    ''' </summary>
    Private Sub TextBox1_Lostfocus(sender As Object, e As EventArgs) Handles TextBox1.LostFocus
        Dim kk = PjSiwakeData(DataGridView1("PJIndex", DataGridView1.CurrentRow.Index).Value, DataGridView2.CurrentRow.Index + 1)
        If TextBox1.Text <> wp3Bikoran(kk) Then
            wp3Bikoran(kk) = TextBox1.Text
            wp3datachange = True
        End If
    End Sub
    ''' <summary>
    ''' The memo of the selected image is stored only when it changed. Only then is the image data
    ''' flagged as changed, and an unchanged memo exits before the flag.
    ''' </summary>
    Private Sub TextBox3_Lostfocus(sender As Object, e As EventArgs) Handles TextBox3.LostFocus
        If TextBox3.Text <> ImgEntryMemo(SelectedPJIndex, SelectedImageTag1) Then
            ImgEntryMemo(SelectedPJIndex, SelectedImageTag1) = TextBox3.Text
        Else
            Exit Sub
        End If
        登録Imgデータの変更 = True
    End Sub
    ''' <summary>
    ''' Shows the same Image object in PictureBox3, nearly full form size and centred. A form width
    ''' of 1200 gives a 1050-wide box at left 75. The control box stays hidden until a right-click
    ''' closes the view.
    ''' </summary>
    Private Sub PictureBox1_DoubleClick(sender As Object, e As EventArgs) Handles PictureBox1.DoubleClick
        If PictureBox1.Image IsNot Nothing Then
            With PictureBox3
                .Top = 0
                .Width = Me.Width - 150
                .Height = Me.Height - 70
                .Left = (Me.Width - PictureBox3.Width) / 2
                .SizeMode = PictureBoxSizeMode.StretchImage
                .Image = PictureBox1.Image
                .BringToFront()
                .Visible = True
            End With
            ControlBox = False
        End If
    End Sub
    Private Sub PictureBox3_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox3.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            With PictureBox3
                ' This clears only PictureBox3's reference. PictureBox1 keeps showing the image.
                .Image = Nothing
                .Visible = False
            End With
            ControlBox = True
        End If
    End Sub
    Private Sub PictureBox1_MouseEnter(sender As Object, e As EventArgs) Handles PictureBox1.MouseEnter
        If PictureBox1.Image Is Nothing Then
            Label3.Text = ""
        Else
            Label3.Text = "ダブルクリックすると，画像が拡大表示されます。"
        End If

    End Sub
    Private Sub PictureBox1_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox1.MouseLeave
        Label3.Text = ""
    End Sub
    Private Sub PictureBox3_MouseEnter(sender As Object, e As EventArgs) Handles PictureBox3.MouseEnter
        Label3.Text = "右クリックで拡大表示が消えます。"
    End Sub
    Private Sub PictureBox3_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox3.MouseLeave
        Label3.Text = ""
    End Sub
    Private Sub TextBox1_MouseEnter(sender As Object, e As EventArgs) Handles TextBox1.MouseEnter
        Label3.Text = ""
    End Sub
    Private Sub TextBox3_MouseEnter(sender As Object, e As EventArgs) Handles TextBox3.MouseEnter
        Label3.Text = ""
    End Sub
    ''' <summary>
    ''' Saves the form position, size and project grid scroll and row under a per-user key, which
    ''' CreateSubKey opens or creates. Under Resume Next a failing step is skipped and the rest
    ''' still run.
    ''' </summary>
    Private Sub RegistrySet()
        On Error Resume Next
        Dim rrk = Registry.CurrentUser
        rrk = rrk.CreateSubKey(RegistryKeyName())
        rrk.SetValue("PerProjectFormTop", Me.Top)
        rrk.SetValue("PerProjectFormLeft", Me.Left)
        rrk.SetValue("PerProjectTopgyoIndex", DataGridView1.FirstDisplayedScrollingRowIndex)
        rrk.SetValue("PerProjectCurrentgyoIndex", DataGridView1.CurrentRow.Index)
        rrk.SetValue("PerProjectFormWidth", Me.Width)
        rrk.SetValue("PerProjectFormHeight", Me.Height)
        rrk.Close()
    End Sub
    ''' <summary>
    ''' Restores the values written by RegistrySet. The row and scroll values are applied only on
    ''' the first load. If the key is absent, OpenSubKey returns Nothing and every following step
    ''' fails and is skipped.
    ''' </summary>
    Private Sub ReadRegistry()
        On Error Resume Next
        Dim rrk = Registry.CurrentUser
        rrk = rrk.OpenSubKey(RegistryKeyName())
        Me.Top = rrk.GetValue("PerProjectFormTop")
        Me.Left = rrk.GetValue("PerProjectFormLeft")
        If PerProjectFirstLoad Then
            CurrentPJindex = rrk.GetValue("PerProjectCurrentgyoIndex")
            DataGridView1.FirstDisplayedScrollingRowIndex = rrk.GetValue("PerProjectTopgyoIndex")
            If DataGridView1.FirstDisplayedScrollingRowIndex < 0 Then DataGridView1.FirstDisplayedScrollingRowIndex += 1 'この段抜きエラーが発生する
        End If

        Me.Width = rrk.GetValue("PerProjectFormWidth")
        Me.Height = rrk.GetValue("PerProjectFormHeight")
        rrk.Close()
    End Sub
    ''' <summary>
    ''' The list is cleared before the error handler is set, so the old files never stay on show.
    ''' The comma-separated file data fills ListBox1 one name per item, so "a.txt,b.txt" gives two
    ''' items.
    ''' </summary>
    Private Sub DataGridView2_CurrentCellChanged(sender As Object, e As EventArgs) Handles DataGridView2.CurrentCellChanged
        ListBox1.Items.Clear()
        On Error Resume Next
        Dim ss As Integer = DataGridView2("SerialNumber", DataGridView2.CurrentRow.Index).Value
        TextBox1.Text = wp3Bikoran(ss)
        If wp3FileData(ss) = "" Then Exit Sub
        Dim data = Split(wp3FileData(ss), ",")
        ListBox1.Items.AddRange(data)
    End Sub
    ''' <summary>
    ''' Colours each project row pale turquoise when the project has at least one registered image,
    ''' and white when it has none.
    ''' </summary>
    Private Sub 画像が登録されているプロジェクトの行のバックカラーを変える()
        Dim sii As Integer
        For ii As Integer = 0 To DataGridView1.Rows.Count - 1  '行を一つづつ書き出す
            sii = DataGridView1("PJIndex", ii).Value
            If ImgPJgotoTorokusu(sii) > 0 Then
                DataGridView1.Rows(ii).DefaultCellStyle.BackColor = Color.PaleTurquoise
            Else
                DataGridView1.Rows(ii).DefaultCellStyle.BackColor = Color.White
            End If
        Next
    End Sub
    ''' <summary>
    ''' The ratios are taken before preMeWidth and preMeHeight are updated, so they compare the new
    ''' size with the old one. A width change from 800 to 1000 gives Xresio = 1.25.
    ''' </summary>
    Private Sub ReSizeSosa()
        Xresio = Me.Width / preMeWidth  'preMeの値は未だ前のままなので適当)
        Yresio = Me.Height / preMeHeight
        preMeWidth = Me.Width
        preMeHeight = Me.Height
        DataGridView2.Left = DataGridView1.Left + DataGridView1.Width + 10
        DataGridView2.Width = Me.Width - DataGridView2.Left - 25
        DataGridView2.Columns(0).Width = 90
        DataGridView2.Columns(2).Width = 100
        ' Column 1 takes whatever width is left after the fixed widths of 90 and 100.
        DataGridView2.Columns(1).Width = DataGridView2.Width - DataGridView2.Columns(0).Width - DataGridView2.Columns(2).Width

        ListBox1.Left = DataGridView2.Left
        ListBox1.Width = DataGridView2.Width
        TextBox1.Left = DataGridView2.Left
        TextBox1.Width = DataGridView2.Width
        GroupBox2.Left = DataGridView2.Left
        GroupBox2.Width = DataGridView2.Width
        PictureBox1.Top = 10
        PictureBox1.Left = 2
        PictureBox1.Width = 197
        TextBox3.Left = PictureBox1.Left + PictureBox1.Width + 4
        TextBox3.Width = GroupBox2.Width - TextBox3.Left - 2
        Label1.Left = DataGridView2.Left
        Label2.Left = DataGridView2.Left
        Label3.Left = Me.Width / 2 - 400
        ' The thumbnails are rebuilt because their size depends on the button positions. They must
        ' be created before EntryPicture1表示 fills them.
        EntryPicture1配列の削除()
        EntryPicture1配列の作成()
        EntryPicture1表示()
    End Sub
    ''' <summary>
    ''' Skipped during the first load. After that, each finished resize relays out the form and
    ''' saves the new geometry.
    ''' </summary>
    Private Sub PerProjectCheck_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        If firstload = False Then
            ReSizeSosa()
            RegistrySet()
        End If
    End Sub

    ''' <summary>
    ''' Any edit in either grid or the note box marks the view as needing a redraw. Process1_Exited
    ''' clears this mark.
    ''' </summary>
    Private Sub DataGridView2_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView2.CellValueChanged
        再表示必要 = True
    End Sub

    Private Sub DataGridView1_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        再表示必要 = True
    End Sub


    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        再表示必要 = True
    End Sub

    Private Sub DataGridView1_MouseEnter(sender As Object, e As EventArgs) Handles DataGridView1.MouseEnter
        Label3.Text = "Shift+右Click=>セル編集　  ダブルクリック=>データ入力　  Shift+Delete>=削除　"
    End Sub

    ''' <summary>
    ''' Starts the memo program from the application folder and hides this form. EnableRaisingEvents
    ''' lets Process1_Exited show the form again when the program ends.
    ''' </summary>
    Private Sub メモ帳ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles メモ帳ToolStripMenuItem.Click
        With Process1.StartInfo
            .UseShellExecute = True 'プロセスを起動する時にシェルの機能を使うか
            .FileName = Application.StartupPath & "\" & "WP3メモ帳.exe"
            .WindowStyle = ProcessWindowStyle.Normal '新しいプロセスウィンドウの状態を指定
        End With
        Process1.EnableRaisingEvents = True
        Process1.Start()
        Me.Hide()
        Return
    End Sub

    Private Sub DataFileStockerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DataFileStockerToolStripMenuItem.Click
        DataFileStock.ShowDialog()
    End Sub

    ''' <summary>
    ''' Toggles the group panel. The list height is 15 per item for UBound(groupSyurui) + 2 items,
    ''' so 4 gives 90. The panel height follows it only when there are more than two groups.
    ''' </summary>
    Private Sub 表示グループの指定ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        If Not Panel2.Visible Then
            Panel2.Visible = True

            Panel2.BringToFront()

            GroupSelectListChange = False
            If GroupSetteiChange Then
                CheckBox1.Checked = True
            Else
                CheckBox1.Checked = False
            End If

            GroupSelectList.Height = 15 * (UBound(groupSyurui) + 2)
            If Groupsu > 2 Then Panel2.Height = GroupSelectList.Height + 15
            'リストにデータを満たす
            GListIndexSelectedをGroupSelectListに表示()

        Else
            Panel2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Row 0 of the list is "All Group" and rows 1 to Groupsu are the group names. When entry 0 or
    ''' the extra entry Groupsu + 1 is set, only All Group is selected and the per-group flags are
    ''' cleared. Otherwise the stored per-group selection is restored, and the extra entry is always
    ''' reset.
    ''' </summary>
    Private Sub GListIndexSelectedをGroupSelectListに表示()
        GroupSelectList.Items.Clear()
        For ii As Integer = 0 To Groupsu
            GroupSelectList.Items.Add(1)
            If ii = 0 Then
                GroupSelectList.Items(0) = "All Group"
            Else
                GroupSelectList.Items(ii) = groupSyurui(ii)
            End If
        Next
        If GListIndexSelected(0) Or GListIndexSelected(Groupsu + 1) Then
            GroupSelectList.SetSelected(0, True) 'AllGruopを表示
            For ii As Integer = 1 To Groupsu
                GroupSelectList.SetSelected(ii, False)
                GListIndexSelected(ii) = False
            Next
            GListIndexSelected(Groupsu + 1) = False '「csv出力」ボタンがKickされていない
        Else
            GroupSelectList.SetSelected(0, False)
            GListIndexSelected(Groupsu + 1) = False '「csv出力」ボタンがKickされていない
            For ii As Integer = 1 To Groupsu
                If GListIndexSelected(ii) Then
                    GroupSelectList.SetSelected(ii, True)
                Else
                    GroupSelectList.SetSelected(ii, False)
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Passes the current project and its 1-based display row to the progress dialog. After the
    ''' dialog closes, the same row becomes current again.
    ''' </summary>
    Private Sub 進捗状況表示ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 進捗状況表示ToolStripMenuItem.Click
        CurrentPJindex = DataGridView1("PJIndex", DataGridView1.CurrentRow.Index).Value
        CurrentHyoziPJIndex = DataGridView1.CurrentRow.Index + 1
        進捗状況表示.ShowDialog()
        DataGridView1.CurrentCell = DataGridView1(0, CurrentHyoziPJIndex - 1)
    End Sub

    Private Sub DataGridView1_MouseLeave(sender As Object, e As EventArgs) Handles DataGridView1.MouseLeave
        Label3.Text = ""
    End Sub

    Private Sub ListBox1_MouseLeave(sender As Object, e As EventArgs) Handles ListBox1.MouseLeave
        Label3.Text = ""
    End Sub

    Private Sub DataGridView2_MouseEnter(sender As Object, e As EventArgs) Handles DataGridView2.MouseEnter
        Label3.Text = "Shift+右Click=>セル編集    RowData編集=>Ctrl+右Click　　RowDataをコピーして追加=>Alt+右クリック　　Mark設定/解除=>Shit+M" & vbNewLine &
            "ダブルクリック=>データ入力　  Shift+Delete>=削除　　Space=>Mark行移動"
        Label3.Visible = True
    End Sub

    Private Sub DataGridView2_MouseLeave(sender As Object, e As EventArgs) Handles DataGridView2.MouseLeave
        Label3.Text = ""
    End Sub

    ''' <summary>
    ''' Runs when the memo program ends. It re-enables and shows the form, clears the redraw and
    ''' data-changed flags and turns off exit events until the next launch.
    ''' </summary>
    Private Sub Process1_Exited(sender As Object, e As EventArgs) Handles Process1.Exited
        Me.Enabled = True
        firstload = False '不要かもしれない　？
        再表示必要 = False
        WP3DFChanged = False
        Me.Visible = True
        DataGridView1.Select()
        Process1.EnableRaisingEvents = False
        Return
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' When PerProjectFirstLoad is set, the close (unless cancelled) ends the whole application
        ' rather than just this form: see FormClosed.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Order matters: the list is redrawn from the stored flags, then read back into the flags and
    ''' the label, and then the project list is rebuilt and the row nearest today is selected.
    ''' </summary>
    Private Sub Button25_Click(sender As Object, e As EventArgs) Handles Button25.Click


        GListIndexSelectedをGroupSelectListに表示()
        選択グループ名を表示し配列GListIndexSelectedを更新する()
        PJ一覧()
        NearToday()
    End Sub
    ''' <summary>
    ''' Label18 lists the selected group names separated by spaces with the trailing space trimmed,
    ''' for example "A B". The panel is then hidden.
    ''' </summary>
    Private Sub 選択グループ名を表示し配列GListIndexSelectedを更新する()
        Label18.Text = ""
        For ii As Integer = 0 To Groupsu
            If GroupSelectList.GetSelected(ii) Then
                GListIndexSelected(ii) = True
                Label18.Text += GroupSelectList.Items(ii) & " "
            Else
                GListIndexSelected(ii) = False
            End If
        Next
        GListIndexSelected(Groupsu + 1) = False
        Label18.Text = Trim(Label18.Text)
        DataGridView1.Select()
        Panel2.Visible = False
    End Sub

    Private Sub Panel2_MouseDown(sender As Object, e As MouseEventArgs) Handles Panel2.MouseDown
        If Control.MouseButtons = Windows.Forms.MouseButtons.Right Then
            Panel2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Whichever grid has a MediumVioletRed header is searched for the row whose date lies fewest
    ''' days from today. Rows after the first replace the best date only when strictly closer. With
    ''' today at day 10 and dates 3, 12 and 8, the distances are 7, 2 and 2, so 12 wins and the tie
    ''' does not replace it. Any error jumps to L0 and ends the method.
    ''' </summary>
    Private Sub NearToday()
        ' DateValue keeps only the date part, so day differences ignore the time of day.
        Dim CurrentTodayDate = DateValue(DateString)
        Dim kn As Integer 'DataGridView1.CurrentCellを移動さえたい行番号
        Dim TD As Date 'TargerDate
        On Error GoTo L0
        If DataGridView1.ColumnHeadersDefaultCellStyle.BackColor = Color.MediumVioletRed Then
            Dim ww As Integer = PjSiwakeData(DataGridView1("PJIndex", 0).Value, 1)
            Dim NearDate = DateValue(wp3Zissibi(ww))
            Dim dd As Long
            For ii As Integer = 1 To DataGridView1.Rows.Count - 1
                TD = DataGridView1("実施日", ii).Value 'TargetData
                dd = DateDiff(DateInterval.Day, NearDate, CurrentTodayDate)
                If Math.Abs(DateDiff(DateInterval.Day, TD, CurrentTodayDate)) < Math.Abs(dd) Then
                    NearDate = TD
                    kn = ii - 1
                End If
            Next
            DataGridView1.CurrentCell = DataGridView1(0, kn)
            ' Scrolls the first visible row down by half the visible rows.
            DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.FirstDisplayedScrollingRowIndex + CInt(DataGridView1.DisplayedRowCount(True) / 2)
        ElseIf DataGridView2.ColumnHeadersDefaultCellStyle.BackColor = Color.MediumVioletRed Then
            Dim ww As Integer = DataGridView2("SerialNumber", 0).Value
            Dim NearDate = DateValue(wp3Sagyoyoteibi(ww))
            Dim dd As Long
            For ii As Integer = 1 To DataGridView2.Rows.Count - 1
                TD = DataGridView2("作業予定日", ii).Value 'TargetData
                dd = DateDiff(DateInterval.Day, NearDate, CurrentTodayDate)
                If Math.Abs(DateDiff(DateInterval.Day, TD, CurrentTodayDate)) < Math.Abs(dd) Then
                    NearDate = TD
                    kn = ii
                End If
            Next
            ' For the task grid, the serial number of the chosen row is stored in CDSN.
            CDSN = DataGridView2("SerialNumber", kn).Value
        End If
L0:
    End Sub

    ''' <summary>
    ''' Each change of project row redraws that project's tasks and its thumbnail strip.
    ''' </summary>
    Private Sub DataGridView1_CurrentCellChanged(sender As Object, e As EventArgs) Handles DataGridView1.CurrentCellChanged
        作業内容とEntryPicture1の表示()
    End Sub

    ''' <summary>
    ''' The form is hidden while the image registration dialog runs. Its geometry is saved first,
    ''' and the project list is rebuilt once the dialog returns.
    ''' </summary>
    Private Sub 関連画像登録ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 関連画像登録ToolStripMenuItem.Click
        Me.Hide()
        RegistrySet()
        Me.Cursor = Cursors.AppStarting
        fromform = "PerProjectCheck"
        Imagehyozi.ShowDialog()
        PJ一覧()
        Me.Show()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub 環境設定ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 環境設定ToolStripMenuItem.Click
        Me.Cursor = Cursors.AppStarting
        WP3各種設定.ShowDialog()
        Me.Cursor = Cursors.Default
    End Sub


    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Panel2.Visible = False
    End Sub

    ''' <summary>
    ''' GroupSetteiChange is kept in step with the box and read back when the panel opens.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            GroupSetteiChange = True
        Else
            GroupSetteiChange = False
        End If
    End Sub

    Private Sub GroupSelectList_MouseClick(sender As Object, e As MouseEventArgs) Handles GroupSelectList.MouseClick
        ' The row is the click height divided by the item height, with the fraction dropped. With
        ' items 15 high, Y = 37 gives row 2.
        Dim miy As Integer = CInt(Fix(e.Y / GroupSelectList.GetItemHeight(0)))
        GroupListSelect(miy)
    End Sub
End Class

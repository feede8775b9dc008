' Runs the folder and file browser panes of the settings form. A tab or radio-button handler first
' stores the tree and list pair to use in the shared fields CtrlTreeViewName and CtrlListViewName,
' then calls ShowDriveNodes or ShowDriveNodesfolder. Those methods add one node per logical drive
' and select nodes down the target path. Each selection raises AfterSelect, which loads subfolders
' on demand through AddSubNodes and fills the list through ListFolderItems, filtered by the tab
' index and radio buttons. Other handlers copy chosen paths into text boxes, delete files or
' folders, preview images, and add executables to ListBox1.
Imports System.IO
Imports System.Math
Imports System.Security.Cryptography


Partial Public Class WP3各種設定
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Full path of the folder last selected in TreeView3, set only by its AfterSelect handler;
    ''' ListView3 drags and AppFdataEntry prefix it to the file name.
    ''' </summary>
    Private SelectNodeFullPath As String
    ''' <summary>
    ''' Image path that Button6 restores; Nothing or "指定なし" makes it fall back to the built-in
    ''' resource image.
    ''' </summary>
    Private motoImageFile As String

    ''' <summary>
    ''' Rebuilds the drive tree for the current tab and, if targetfile exists on a drive, selects
    ''' folder nodes down its path. Each selection raises AfterSelect, which loads that node's
    ''' subfolders for the next step. Example: "C:\Data\a.wp3p" gives dirs {"C:","Data","a.wp3p"};
    ''' drive "C:\" becomes node "C:", and "C:\Data" then "C:\Data\a.wp3p" are compared with
    ''' FullPath. The file name matches no folder node, so the walk stops with Data selected.
    ''' </summary>
    Private Sub ShowDriveNodes(ByVal targetfile) 'ドライブを表示して始める，対象フォルダ探し
        'メモファイルdriveﾉｰﾄﾞ表示とノード選択
        Dim di As String = Mid(targetfile, 1, 3)
        Dim Node1 As System.Windows.Forms.TreeNode
        ' Replacing "/" first lets either separator work; "/tmp/x" splits to {"","tmp","x"}, and
        ' its empty first element matches the Unix root node, whose text becomes "" after the "\"
        ' removal and TrimEnd.
        Dim dirs() As String = Split(Replace(targetfile, "/", "\"), "\")

        ' For any other tab index, the pair already held in CtrlTreeViewName and CtrlListViewName
        ' stays in use, so one must have been set before.
        Select Case TabControl1.SelectedIndex
            Case 0
                TreeView1.Nodes.Clear()
                ListView1.Clear()
                CtrlTreeViewName = TreeView1
                CtrlListViewName = ListView1
            Case 1
                TreeView2.Nodes.Clear()
                ListView2.Clear()
                CtrlTreeViewName = TreeView2
                CtrlListViewName = ListView2
            Case 4
                TreeView3.Nodes.Clear()
                ListView3.Clear()
                CtrlTreeViewName = TreeView3
                CtrlListViewName = ListView3
        End Select
        ' The tree stays hidden while drives are added and the path is walked, and is shown again
        ' at the end.
        CtrlTreeViewName.Visible = False

        For Each di In System.IO.Directory.GetLogicalDrives()
            ' Selecting a node raises AfterSelect, which loads its subfolders, so each node must
            ' be selected before its Nodes collection is searched on the next step; that is what
            ' lets the loop below walk down level by level. A Unix root "/" gives a node without
            ' text (drawn as "/"), so with "/" as PathSeparator the paths below it read "/tmp/...".
            Node1 = New System.Windows.Forms.TreeNode(di.Replace("\", "").TrimEnd("/"c), 0, 1)
            CtrlTreeViewName.Nodes.Add(Node1)
            ' Only the drive whose node text equals the first path element is walked; all other
            ' drives just get an unexpanded node.
            If System.IO.File.Exists(targetfile) And di.Replace("\", "").TrimEnd("/"c) = dirs(0) Then
                CtrlTreeViewName.SelectedNode = Node1
                Node1.Expand()  'ドライブノードも展開
                Dim targetpath As String = dirs(0)
                For i As Integer = 1 To UBound(dirs)
                    targetpath = targetpath & CtrlTreeViewName.PathSeparator & dirs(i)
                    ' From here on, a failing step in the walk is skipped and the loop goes on, so
                    ' a path element that cannot be matched leaves the deepest matched node
                    ' selected.
                    On Error Resume Next
                    If i = 1 Then
                        Dim count As Integer = Node1.GetNodeCount(True)
                        Dim j As Integer
                        For j = 0 To count - 1
                            ' The first child whose FullPath equals the path built so far is
                            ' selected, which loads its subfolders, and is then expanded.
                            If targetpath = Node1.Nodes(j).FullPath Then
                                Select Case CtrlTreeViewName.Name
                                    Case "TreeView1"
                                        CtrlTreeViewName.SelectedNode = Node1.Nodes(j)
                                        Node1.Nodes(j).Expand()  'ドライブノードも展開
                                    Case Else
                                        CtrlTreeViewName.SelectedNode = Node1.Nodes(j)
                                        Node1.Nodes(j).Expand()  'ドライブノードも展開
                                End Select
                                Exit For
                            End If
                        Next
                    Else
                        ' Past the first level, the search runs under the node selected on the
                        ' previous step. If that step found no match, the later, longer paths are
                        ' compared under the same node and cannot match either.
                        Dim count As Integer = CtrlTreeViewName.SelectedNode.GetNodeCount(True)
                        Dim j As Integer
                        For j = 0 To count - 1
                            If targetpath = CtrlTreeViewName.SelectedNode.Nodes(j).FullPath Then
                                Select Case CtrlTreeViewName.Name
                                    Case "TreeView1", "TreeView3"
                                        CtrlTreeViewName.SelectedNode = CtrlTreeViewName.SelectedNode.Nodes(j)
                                        CtrlTreeViewName.SelectedNode.Expand()
                                    Case Else
                                        CtrlTreeViewName.SelectedNode = CtrlTreeViewName.SelectedNode.Nodes(j)
                                        CtrlTreeViewName.SelectedNode.Expand()
                                End Select
                                Exit For
                            End If
                        Next
                    End If
                Next
            ElseIf RadioButton2.Checked AndAlso Mid(di, 1, 1) = Mid(targetfile, 1, 1) _
            AndAlso Not System.IO.File.Exists(targetfile) Then
                Dim result As MsgBoxResult = MsgBox(targetfile & "　は，指定のフォルダに有りません" & vbCrLf &
                                            "新しいファイルを作りますか ?", vbQuestion + vbYesNo)
                If result = MsgBoxResult.Yes Then
                    'FileNameを作成
                    Dim NewFileFolder = Path.GetDirectoryName(targetfile)
                    If Not System.IO.Directory.Exists(NewFileFolder) Then
                        System.IO.Directory.CreateDirectory(NewFileFolder)
                    End If
                    On Error Resume Next
                    ' After the file is created, the recursive call finds it, walks to its folder,
                    ' and lists that folder. Exit For then stops this outer loop, because the
                    ' recursive call has already added every drive.
                    System.IO.File.Create(targetfile).Close()
                    TreeView1.Nodes.Clear()
                    ListView1.Clear()
                    ShowDriveNodes(targetfile)
                    Dim targetFname As String = NewFileFolder
                    ListFolderItems(targetFname)
                    On Error GoTo 0
                    Exit For
                ElseIf result = MsgBoxResult.No Then
                    ' Declining resets the memo file box to WP3bas.PrimaryWP3MemoDataFile.
                    TextBox2.Text = WP3bas.PrimaryWP3MemoDataFile
                End If
            End If
        Next
        CtrlTreeViewName.Visible = True
    End Sub

    ''' <summary>
    ''' Folder version of the same walk, always on TreeView1 and ListView1. Every path element is a
    ''' folder, so an existing target itself ends up selected and expanded. The existence check for
    ''' a missing folder runs after the tree is built, so the drives stay visible whatever the user
    ''' answers.
    ''' </summary>
    Private Sub ShowDriveNodesfolder(ByVal targetfolder) 'ドライブを表示して始める，対象フォルダ探し
        'フォルダドライブノード表示とノード選択
        Dim di As String
        Dim Node1 As System.Windows.Forms.TreeNode
        Dim dirs() As String = Split(Replace(targetfolder, "/", "\"), "\")

        TreeView1.Nodes.Clear()
        ListView1.Clear()
        CtrlTreeViewName = TreeView1
        CtrlListViewName = ListView1
        CtrlTreeViewName.Visible = False
        For Each di In System.IO.Directory.GetLogicalDrives()
            Node1 = New System.Windows.Forms.TreeNode(di.Replace("\", "").TrimEnd("/"c), 0, 1)
            CtrlTreeViewName.Nodes.Add(Node1)
            If System.IO.Directory.Exists(targetfolder) And di.Replace("\", "").TrimEnd("/"c) = dirs(0) Then
                CtrlTreeViewName.SelectedNode = Node1
                Node1.Expand()  'ドライブノードも展開
                Dim targetpath As String = dirs(0)
                For i As Integer = 1 To UBound(dirs)
                    targetpath = targetpath & CtrlTreeViewName.PathSeparator & dirs(i)
                    If i = 1 Then
                        Dim count As Integer = Node1.GetNodeCount(True)
                        Dim j As Integer
                        For j = 0 To count - 1
                            If targetpath = Node1.Nodes(j).FullPath Then
                                CtrlTreeViewName.SelectedNode = Node1.Nodes(j)
                                Node1.Nodes(j).Expand()  'ドライブノードも展開
                                Exit For
                            End If
                        Next
                    Else
                        Dim count As Integer = CtrlTreeViewName.SelectedNode.GetNodeCount(True)
                        Dim j As Integer
                        For j = 0 To count - 1
                            If targetpath = CtrlTreeViewName.SelectedNode.Nodes(j).FullPath Then
                                CtrlTreeViewName.SelectedNode = CtrlTreeViewName.SelectedNode.Nodes(j)
                                CtrlTreeViewName.SelectedNode.Expand()
                                Exit For
                            End If
                        Next
                    End If
                Next
            End If
        Next
        CtrlTreeViewName.Visible = True
        If Not System.IO.Directory.Exists(targetfolder) Then
            Dim result As MsgBoxResult = MsgBox(targetfolder & "　は，指定のドライブに有りません" & vbCrLf &
                                             "新しくフォルダを作りますか", vbQuestion + vbYesNo)
            ' Yes creates the folder and calls this method again, which now finds it and walks to
            ' it. No resets TextBox4 to WP3bas.PrimaryWP3dataBackUpFolder.
            If result = MsgBoxResult.Yes Then
                System.IO.Directory.CreateDirectory(targetfolder)
                TreeView1.Nodes.Clear()
                ListView1.Clear()
                ShowDriveNodesfolder(targetfolder)
            ElseIf result = MsgBoxResult.No Then
                TextBox4.Text = WP3bas.PrimaryWP3dataBackUpFolder
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds one child node per direct subfolder of the node's FullPath; grandchildren come only
    ''' when a child is selected. Any exception, such as access denied, leaves the node without
    ''' children, so it is read again on its next selection.
    ''' </summary>
    Private Sub AddSubNodes(ByVal ParentNode As System.Windows.Forms.TreeNode)
        Try
            'ノード下にフォルダがある場合はNodeを追加する
            Dim Dir As DirectoryInfo = New DirectoryInfo(ParentNode.FullPath & "\")
            Dim Node As TreeNode

            For Each NewDir As DirectoryInfo In Dir.GetDirectories()
                'Nodeの作成
                Node = New TreeNode(NewDir.Name, 0, 1)
                'ParentNodeの子Nodeとして追加
                ParentNode.Nodes.Add(Node)
            Next
        Catch ex As Exception
            'アクセス拒否などの例外が発生したときは，何もしない
        End Try

    End Sub

    ' Mono: the root "/" of a Unix file system is a node without text, so that FullPath gives
    ' "/tmp/.."; it is drawn as "/". Mono leaves the highlight of the selected node to this handler.
    Private Sub TreeView_DrawNode(sender As Object, e As DrawTreeNodeEventArgs) Handles TreeView1.DrawNode, TreeView2.DrawNode, TreeView3.DrawNode
        ' The highlight is painted before the default drawing, so a selected node shows as
        ' selected.
        If (e.State And TreeNodeStates.Selected) <> 0 Then e.Graphics.FillRectangle(SystemBrushes.Highlight, e.Bounds)
        ' Nodes with text use the default drawing. The text-less Unix root is drawn by hand as "/"
        ' at the node's bounds.
        e.DrawDefault = e.Node.Text <> ""
        If e.Node.Text = "" Then TextRenderer.DrawText(e.Graphics, "/", e.Node.TreeView.Font, e.Bounds.Location, e.Node.TreeView.ForeColor)
    End Sub

    ''' <summary>
    ''' Loads children only when the node has none yet, then lists the folder. The list filled is
    ''' CtrlListViewName, not a fixed ListView, so that field must already point at this tree's
    ''' list. A folder with no subfolders is read from disk again on every selection.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        'Nodeが選択されたイベントハンドラ
        If e.Node.GetNodeCount(False) = 0 Then
            'Nodeをトリックするとそのフォルダを見に行く
            '子Nodeを作成する
            AddSubNodes(e.Node)
        End If
        'リストを作って，ListViewに表示
        ListFolderItems(e.Node.FullPath)
    End Sub
    ''' <summary>
    ''' Same lazy loading and listing for the picture tab's tree.
    ''' </summary>
    Private Sub TreeView2_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView2.AfterSelect
        'Nodeが選択されたイベントハンドラ
        If e.Node.GetNodeCount(False) = 0 Then
            'Nodeをトリックするとそのフォルダを見に行く
            '子Nodeを作成する
            AddSubNodes(e.Node)
        End If
        'リストを作って，ListViewに表示
        ListFolderItems(e.Node.FullPath)
    End Sub
    ''' <summary>
    ''' Same for the executable tab, which also records the folder for building drag and entry
    ''' paths.
    ''' </summary>
    Private Sub TreeView3_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView3.AfterSelect
        'Nodeが選択されたイベントハンドラ
        If e.Node.GetNodeCount(False) = 0 Then
            'Nodeをトリックするとそのフォルダを見に行く
            '子Nodeを作成する
            AddSubNodes(e.Node)
        End If
        'リストを作って，ListViewに表示
        ListFolderItems(e.Node.FullPath)
        SelectNodeFullPath = e.Node.FullPath
    End Sub
    ''' <summary>
    ''' Fills CtrlListViewName with the folder's files, filtered by tab and mode. Any error, such as
    ''' a missing or unreadable folder, jumps to L0, so EndUpdate still pairs with BeginUpdate and
    ''' the list stays empty.
    ''' </summary>
    Private Sub ListFolderItems(ByVal FolderPath As String)
        'フォルダの内容をListViewに表示する
        'ListViewは，DetailsViewにすること

        Dim Dir As DirectoryInfo = New DirectoryInfo(FolderPath & "\")
        Dim DirInfo As DirectoryInfo
        Dim FileInfo As FileInfo
        CtrlListViewName.BeginUpdate()
        '一旦リストをクリアする
        CtrlListViewName.Items.Clear()
        On Error GoTo L0
        'DirInfoを取り出し，ListView1に表示
        Dim Lvw As ListViewItem = Nothing
        For Each DirInfo In Dir.GetDirectories()
            Lvw = New ListViewItem(DirInfo.Name, 0)
        Next   'FileInfoを取り出し，ListView1に表示
        If TabControl1.SelectedIndex = 0 Then 'メモファイルリスト表示
            For Each FileInfo In Dir.GetFiles()
                Lvw = New ListViewItem(FileInfo.Name)
                ' ファイルを分類して登録
                If RadioButton1.Checked Then
                    If Strings.Right(FileInfo.Name, 5) = ".wp3p" Then
                        CtrlListViewName.Items.Add(Lvw)
                    End If
                ElseIf RadioButton2.Checked Then
                    If (WP3bas.RecognizedUser) And (Strings.Right(FileInfo.Name, 4) = ".psw" Or Strings.Right(FileInfo.Name, 5) = ".wp3m") Then
                        CtrlListViewName.Items.Add(Lvw)
                    ElseIf Not WP3bas.RecognizedUser And Strings.Right(FileInfo.Name, 5) = ".wp3m" Then
                        CtrlListViewName.Items.Add(Lvw)
                    End If
                End If
            Next
        ElseIf TabControl1.SelectedIndex = 1 Then  '写真ファイルリスト表示
            For Each FileInfo In Dir.GetFiles()
                Lvw = New ListViewItem(FileInfo.Name)
                ' ファイルを分類して登録
                If Strings.Right(FileInfo.Name, 4) = ".bmp" Or Strings.Right(FileInfo.Name, 4) = ".jpg" _
                Or Strings.Right(FileInfo.Name, 4) = ".BMP" Or Strings.Right(FileInfo.Name, 4) = ".JPG" Then
                    CtrlListViewName.Items.Add(Lvw)
                End If
            Next
        ElseIf TabControl1.SelectedIndex = 4 Then  'Entry実行ファイルリスト表示
            ' Tab 4 lists files only in RadioButton5 mode. LCase makes the ".exe" and ".com"
            ' checks ignore case.
            If RadioButton5.Checked Then
                For Each FileInfo In Dir.GetFiles()
                    Lvw = New ListViewItem(FileInfo.Name)
                    ' ファイルを分類して登録
                    If LCase(Strings.Right(FileInfo.Name, 4)) = ".exe" Or LCase(Strings.Right(FileInfo.Name, 4)) = ".com" Then
                        CtrlListViewName.Items.Add(Lvw)
                    End If
                Next
            End If
        End If

L0:     CtrlListViewName.EndUpdate() 'リストを更新する
    End Sub

    ''' <summary>
    ''' Enter copies the selected folder into the box of the active mode. The file modes append "\"
    ''' so a file name can follow, while folder mode does not.
    ''' </summary>
    Private Sub TreeView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TreeView1.KeyDown
        If e.KeyCode = Keys.Enter Then
            If RadioButton1.Checked Then
                TextBox1.Text = TreeView1.SelectedNode.FullPath + "\"
            ElseIf RadioButton2.Checked Then
                TextBox2.Text = TreeView1.SelectedNode.FullPath + "\"
            ElseIf RadioButton4.Checked Then
                TextBox4.Text = TreeView1.SelectedNode.FullPath
            End If
        ElseIf e.KeyCode = Keys.Delete And Control.ModifierKeys = Keys.Shift Then
            Try
                ' Directory.Delete without the recursive flag fails on a non-empty folder. The
                ' message box then shows the error, and the node is removed only after a
                ' successful delete.
                Directory.Delete(TreeView1.SelectedNode.FullPath)
                TreeView1.SelectedNode.Remove()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Like Enter, but it also moves the caret to the end of the box for typing, and in folder mode
    ''' it calls FileFolderSet.
    ''' </summary>
    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.DoubleClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If RadioButton1.Checked Then
                TextBox1.Text = TreeView1.SelectedNode.FullPath + "\"
                TextBox1.Select()
                TextBox1.SelectionStart = TextBox1.TextLength
            ElseIf RadioButton2.Checked Then
                TextBox2.Text = TreeView1.SelectedNode.FullPath + "\"
                TextBox2.Select()
                TextBox2.SelectionStart = TextBox2.TextLength
            ElseIf RadioButton4.Checked Then
                TextBox4.Text = TreeView1.SelectedNode.FullPath
                TextBox4.Select()
                TextBox4.SelectionStart = TextBox4.TextLength
                FileFolderSet()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds TreeView1 around TextBox1's path and highlights TextBox1. If no node ends up
    ''' selected, the FullPath read fails and L0 exits quietly. The final ListFolderItems call lists
    ''' the deepest folder reached.
    ''' </summary>
    Private Sub RadioButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        On Error GoTo L0
        If RadioButton1.Checked Then
            TreeView1.Nodes.Clear()
            ListView1.Clear()
            CtrlTreeViewName = TreeView1
            CtrlListViewName = ListView1
            targetfile = TextBox1.Text
            ShowDriveNodes(targetfile)
            TextBox1.BackColor = System.Drawing.Color.Yellow
            TextBox2.BackColor = System.Drawing.Color.White
            TextBox4.BackColor = System.Drawing.Color.White
            ListView1.Enabled = True
            Button1.Enabled = True
            Dim pathnode As String = TreeView1.SelectedNode.FullPath
            ListFolderItems(pathnode)
        End If
L0:
    End Sub

    ''' <summary>
    ''' The handler's L0 also covers errors raised inside MemoFileHyozi, which has no handler of its
    ''' own.
    ''' </summary>
    Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        On Error GoTo L0
        If RadioButton2.Checked Then
            MemoFileHyozi() 'メモファイル指定の場合
        End If
L0:
    End Sub
    ''' <summary>
    ''' Memo-file mode: the same rebuild as mode 1, but driven by TextBox2 and highlighting it.
    ''' </summary>
    Private Sub MemoFileHyozi()
        TreeView1.Nodes.Clear()
        ListView1.Clear()
        CtrlTreeViewName = TreeView1
        CtrlListViewName = ListView1
        targetfile = TextBox2.Text
        ShowDriveNodes(targetfile)
        TextBox1.BackColor = System.Drawing.Color.White
        TextBox2.BackColor = System.Drawing.Color.Yellow
        TextBox4.BackColor = System.Drawing.Color.White
        ListView1.Enabled = True
        Button1.Enabled = True
        Dim pathnode As String = TreeView1.SelectedNode.FullPath
        ListFolderItems(pathnode)
    End Sub
    ''' <summary>
    ''' Folder mode: the list is disabled because a folder is chosen from the tree alone, and the
    ''' walk goes through ShowDriveNodesfolder.
    ''' </summary>
    Private Sub RadioButton4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton4.Click
        On Error GoTo L0
        If RadioButton4.Checked Then
            TreeView1.Nodes.Clear()
            ListView1.Clear()
            Dim SelectFolderName As String = TextBox4.Text
            TextBox1.BackColor = System.Drawing.Color.White
            TextBox2.BackColor = System.Drawing.Color.White
            TextBox4.BackColor = System.Drawing.Color.Yellow
            ListView1.Enabled = False
            ShowDriveNodesfolder(SelectFolderName)
        End If
L0:
    End Sub

    ''' <summary>
    ''' With ListBox1 empty, ListView3 is refilled from TreeView3's selection. Otherwise the first
    ''' entry is selected if none is, and the tree is walked to the folder of the selected entry.
    ''' </summary>
    Private Sub RadioButton5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton5.Click
        'ListBoxにファイル指定に変更の場合
        'Entry実行ファイルにファイル表示する
        On Error GoTo L0
        If RadioButton5.Checked Then
            'まず目的対象フォルダまで，TreeViewを移動
            ListView3.BackColor = ListBox1.BackColor
            'ファイルの内容をLisｔVLew3に表示し直す
            If ListBox1.Items.Count = 0 Then
                ListFolderItems(TreeView3.SelectedNode.FullPath)
            Else
                If ListBox1.SelectedItem = Nothing Then
                    ListBox1.SelectedItem = ListBox1.Items(0)
                    ListBox1.SelectedIndex = 0
                End If
                targetfile = ListBox1.SelectedItem
                ShowDriveNodes(targetfile)
            End If
        End If
L0:
    End Sub
    ''' <summary>
    ''' Every tab change clears all three trees and rebuilds only the one for the new tab, so the
    ''' other tabs start empty when shown.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Label7.Visible = False
        TreeView1.Nodes.Clear()
        TreeView2.Nodes.Clear()
        TreeView3.Nodes.Clear()
        ' Button1 is enabled again on leaving tab 0 if folder mode disabled it.
        If TabControl1.SelectedIndex > 0 And Button1.Enabled = False Then
            TextBox1.BackColor = Color.White
            Button1.Enabled = True
        End If
        Select Case TabControl1.SelectedIndex
            Case 0
                CtrlTreeViewName = TreeView1
                CtrlListViewName = ListView1
                targetfile = TextBox1.Text
                ShowDriveNodes(targetfile)
                Label7.Text = "Shift+左クリック or ダブルクリックで確定します"
                Label7.Visible = True
            Case 1
                CtrlTreeViewName = TreeView2
                CtrlListViewName = ListView2
                ' Label8 holds the start image path. "指定なし" or Nothing gives bare drive nodes with
                ' nothing selected.
                targetfile = (Label8.Text)
                If targetfile = Nothing Or targetfile = "指定なし" Then
                    Dim di As String
                    Dim Node1 As System.Windows.Forms.TreeNode
                    For Each di In System.IO.Directory.GetLogicalDrives()
                        Node1 = New System.Windows.Forms.TreeNode(di.Replace("\", "").TrimEnd("/"c), 0, 1)
                        CtrlTreeViewName.Nodes.Add(Node1)
                    Next
                Else
                    ShowDriveNodes(targetfile)
                End If
            Case 4
                CtrlTreeViewName = TreeView3
                CtrlListViewName = ListView3
                ' Tab 4 walks to whatever targetfile holds from earlier use, and errors there are
                ' ignored.
                On Error Resume Next
                ShowDriveNodes(targetfile)
        End Select
    End Sub

    ''' <summary>
    ''' Shows the clicked picture and records its full path in Label8. The old image is disposed
    ''' first, because an image loaded from a file keeps that file open. Errors such as no current
    ''' image or no selected item are skipped.
    ''' </summary>
    Private Sub ListView2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView2.SelectedIndexChanged
        On Error Resume Next
        PictureBox1.Image.Dispose()
        PictureBox1.Image = Nothing
        ' PathSeparator: GDI+ under Mono takes no "\" in a path.
        Dim motofoldername As String = TreeView2.SelectedNode.FullPath + TreeView2.PathSeparator
        Dim gazoname As String = ListView2.SelectedItems(0).Text
        Label8.Text = motofoldername + gazoname
        PictureBox1.Image = System.Drawing.Image.FromFile(Label8.Text)
        Button6.Visible = True
    End Sub

    ''' <summary>
    ''' Restores the original start image and writes it back to WP3bas.WP3StartImageFile. If that
    ''' file cannot be loaded, L0 shows the built-in resource image instead.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button6.Click
        If motoImageFile = Nothing Or motoImageFile = "指定なし" Then
            Label8.Text = "指定無し"
            PictureBox1.Image = My.Resources._01_08
        Else
            On Error GoTo L0
            PictureBox1.Image = System.Drawing.Image.FromFile(motoImageFile)
            WP3bas.WP3StartImageFile = motoImageFile
            Label8.Text = WP3bas.WP3StartImageFile
            Exit Sub
L0:         PictureBox1.Image = My.Resources._01_08
        End If
    End Sub

    ''' <summary>
    ''' Shift+left-click adds the item to ListBox1. A plain left-click starts a copy drag carrying
    ''' the file's full path as a string.
    ''' </summary>
    Private Sub ListView3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView3.MouseDown
        ' Mono raises MouseDown before the list selects the item under the pointer.
        If ListView3.GetItemAt(e.X, e.Y) IsNot Nothing Then ListView3.GetItemAt(e.X, e.Y).Selected = True
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If Control.ModifierKeys = Keys.Shift Then
                AppFdataEntry()
            ElseIf ListView3.SelectedItems.Count > 0 Then
                'ListViewからのドラッグをシミュレート
                'ドラッグされた時
                Dim targetStr As String = SelectNodeFullPath + "\" + ListView3.SelectedItems(0).Text
                '.DoDraDropの実行後に，DragDrop処理へ移行
                ListView3.DoDragDrop(targetStr, DragDropEffects.Copy)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shift+Enter is the keyboard form of Shift+click.
    ''' </summary>
    Private Sub ListView3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView3.KeyDown
        If e.KeyCode = Keys.Enter And Control.ModifierKeys = Keys.Shift Then
            AppFdataEntry()
        End If
    End Sub
    ''' <summary>
    ''' Works only in RadioButton5 mode and needs a selected ListView3 item. The new entry is
    ''' selected so it becomes ListBox1's current item.
    ''' </summary>
    Private Sub AppFdataEntry()
        If RadioButton5.Checked Then 'ﾄﾞﾗｯｸﾞ元がListViewの場合
            ListBox1.Items.Add(SelectNodeFullPath + "\" + ListView3.SelectedItems(0).Text)
            ListBox1.SelectedIndex = ListBox1.Items.Count - 1
        End If
    End Sub
    ''' <summary>
    ''' Shows the drag and entry hint only in RadioButton5 mode; leaving clears the text.
    ''' </summary>
    Private Sub ListView3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView3.MouseEnter
        If RadioButton5.Checked Then
            Label7.Text = "ファイル選択は， Shift+左クリック or Entry実行ファイルにドラッグドロップ"
        End If
        Label7.Visible = True
    End Sub
    Private Sub ListView3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView3.MouseLeave
        Label7.Text = Nothing
    End Sub
    ''' <summary>
    ''' The grid hints share Label7, and each leave handler clears it.
    ''' </summary>
    Private Sub DataGridView2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView2.MouseEnter
        Label7.Text = "セルをﾀﾞﾌﾞﾙｸﾘｯｸ=>設定選択"
        Label7.Visible = True
    End Sub
    Private Sub DataGridView2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView2.MouseLeave
        Label7.Text = Nothing
    End Sub
    Private Sub DataGridView3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView3.MouseEnter
        Label7.Text = "セルをﾀﾞﾌﾞﾙｸﾘｯｸ=>設定変更"
        Label7.Visible = True
    End Sub
    Private Sub DataGridView3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView3.MouseLeave
        Label7.Text = Nothing
    End Sub
    ''' <summary>
    ''' Shift+Delete on a single item deletes the file, unless its full path string equals
    ''' WP3bas.WP3DataPF, the current data file. In mode 2, Enter instead puts the file's full path
    ''' into TextBox2.
    ''' </summary>
    Private Sub ListView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyDown
        'ListViewのファイルをShift+Deleteで削除
        If RadioButton1.Checked Then
            If e.KeyCode = Keys.Delete And Control.ModifierKeys = Keys.Shift And ListView1.SelectedItems.Count = 1 Then
                If WP3bas.WP3DataPF = TreeView1.SelectedNode.FullPath + "\" + ListView1.SelectedItems(0).Text Then
                    MsgBox("削除指定ファイルがカレントデータファイルと同じです" + vbCrLf + "削除されません　！", MsgBoxStyle.Exclamation)
                Else
                    File.Delete(TreeView1.SelectedNode.FullPath + "\" + ListView1.SelectedItems(0).Text)
                    ListView1.Items.RemoveAt(ListView1.SelectedItems(0).Index)
                End If
            End If
        Else
            'メモファイルを決定＋Enter
            If RadioButton2.Checked And ListView1.SelectedItems.Count = 1 And e.KeyCode = Keys.Enter Then
                TextBox2.Text = TreeView1.SelectedNode.FullPath + "\" + ListView1.SelectedItems(0).Text
                Exit Sub
            End If
            If RadioButton2.Checked And e.KeyCode = Keys.Delete And Control.ModifierKeys = Keys.Shift And ListView1.SelectedItems.Count = 1 Then
                If WP3bas.WP3DataPF = TreeView1.SelectedNode.FullPath + "\" + ListView1.SelectedItems(0).Text Then
                    MsgBox("削除指定ファイルがカレントデータファイルと同じです" + vbCrLf + "削除されません　！", MsgBoxStyle.Exclamation)
                Else
                    File.Delete(TreeView1.SelectedNode.FullPath + "\" + ListView1.SelectedItems(0).Text)
                    ListView1.Items.RemoveAt(ListView1.SelectedItems(0).Index)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shift+right-click deletes the first selected file, using the same current-data-file check as
    ''' the keyboard path. Only the mode 1 branch turns on the jump to L0 for a failed delete.
    ''' </summary>
    Private Sub ListView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDown
        ' ListView上でマウスボタンが押された時のイベントは，さまざまな機能に使えます．
        '.右クリックでファイル削除
        If e.Button = Windows.Forms.MouseButtons.Right And Control.ModifierKeys = Keys.Shift And ListView1.SelectedItems.Count > 0 Then
            ' 右クリックかつShift 
            If RadioButton1.Checked And e.Button = Windows.Forms.MouseButtons.Right And Control.ModifierKeys = Keys.Shift Then
                ' 右クリックかつShift 
                If WP3bas.WP3DataPF = TreeView1.SelectedNode.FullPath + "\" + ListView1.SelectedItems(0).Text Then
                    MsgBox("削除指定ファイルがカレントデータファイルと同じです" + vbCrLf + "削除されません　！", MsgBoxStyle.Exclamation)
                Else
                    On Error GoTo L0
                    File.Delete(TreeView1.SelectedNode.FullPath + "\" + ListView1.SelectedItems(0).Text)
                    ListView1.Items.RemoveAt(ListView1.SelectedItems(0).Index)
                End If
            ElseIf RadioButton2.Checked And e.Button = Windows.Forms.MouseButtons.Right And Control.ModifierKeys = Keys.Shift Then
                ' 右クリックかつShift
                If WP3bas.WP3DataPF = TreeView1.SelectedNode.FullPath + "\" + ListView1.SelectedItems(0).Text Then
                    MsgBox("削除指定ファイルがカレントデータファイルと同じです" + vbCrLf + "削除されません　！", MsgBoxStyle.Exclamation)
                Else
                    File.Delete(TreeView1.SelectedNode.FullPath + "\" + ListView1.SelectedItems(0).Text)
                    ListView1.Items.RemoveAt(ListView1.SelectedItems(0).Index)
                End If

            End If
        End If
L0:
    End Sub
End Class

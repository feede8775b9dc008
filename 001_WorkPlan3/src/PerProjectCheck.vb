' Lists the projects whose group is selected in GroupSelectList, together with the tasks, file
' names, note and registered image count of the current project, and lets the user open, reorder
' or drop file entries and edit task notes and image memos. Load reads the registry, group
' selection and image data before PJ一覧 fills the project grid. PJ一覧 then fills the task grid
' through 作業内容とEntryPicture1の表示. All project, task and image data lives in arrays of the WP3bas
' module, reached through the hidden PJIndex and SerialNumber cells. Other views are opened
' modally while this form is hidden, and the form is shown again when they close.
Option Explicit On


Partial Public Class PerProjectCheck
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The columns 作業内容, 処理日, SerialNumber and MarkOnOff are the cell names WorksInPJ fills in
    ''' DataGridView2 for each task.
    ''' </summary>
    Friend WithEvents 作業内容 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 処理日 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SerialNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MarkOnOff As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button25 As System.Windows.Forms.Button
    Friend WithEvents GroupSelectList As System.Windows.Forms.ListBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    ''' <summary>
    ''' PJNo, 実施日, Projects and PJIndex are the cell names PJ一覧 fills in DataGridView1. PJIndex maps
    ''' a displayed row back to its project index in the WP3bas arrays.
    ''' </summary>
    Friend WithEvents PJNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 実施日 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Projects As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PJIndex As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 関連画像登録ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 環境設定ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Button5 As System.Windows.Forms.Button

    Private Sub PerProjectCheck_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The form stays hidden while the lists are built and the size is set, and is made visible
        ' again near the end of this handler.
        Me.Visible = False
        ' Set so that the Activated event following Load returns at once instead of repeating the
        ' work done here.
        Me.firstload = True
        JoinCloseUp(DateTimePicker1)
        ' The earliest date that can be picked is 1 January of WP3bas.DataStartYear, built as a
        ' "yyyy/01/01" string for CDate.
        DateTimePicker1.MinDate = CDate(WP3bas.DataStartYear & "/01/01")
        ReadRegistry()
        GListIndexSelectedをGroupSelectListに表示()
        選択グループ名を表示し配列GListIndexSelectedを更新する()
        ' The image folder sits beside the data file and is named after the data file name up to
        ' its first dot. For example, "C:\wp\abc.dat" gives "C:\wp\abcImgFolder".
        WP3bas.Wp3ImgFolder = My.Computer.FileSystem.GetParentPath(WP3bas.WP3DataPF) & "\" & Strings.Left(My.Computer.FileSystem.GetName(WP3bas.WP3DataPF), InStr(My.Computer.FileSystem.GetName(WP3bas.WP3DataPF), ".") - 1) & "ImgFolder"
        ' Continuing the example, this gives "C:\wp\abcImage.dat". Both paths must be set before
        ' WP3ImageDataPF読込 reads the image data.
        WP3bas.WP3ImageDataPF = Replace(WP3bas.Wp3ImgFolder, "ImgFolder", "Image.dat")
        WP3ImageDataPF読込()
        ' The current size and ratios of 1 are stored before ReSizeSosa runs.
        Me.preMeWidth = Me.Width
        Me.preMeHeight = Me.Height
        Me.Xresio = 1
        Me.Yresio = 1
        PJ一覧()
        ' When this is not the first load, the image registration and other view buttons are
        ' hidden. The current cell returns to the saved row number, which is 1-based, hence the
        ' minus one.
        If WP3bas.PerProjectFirstLoad = False Then
            Button4.Visible = False   '初期Load時だけ画像登録するため
            Button6.Visible = False
            Button13.Visible = False '一覧表(年間)
            Button14.Visible = False
            Button24.Visible = False
            DataGridView1.CurrentCell = DataGridView1.Item(0, WP3bas.CurrentHyoziPJIndex - 1)
        End If
        ' A width or height below 100 falls back to a size of 1012 by 685.
        If Me.Width < 100 Or Me.Height < 100 Then
            Me.Width = 1012
            Me.Height = 685
        End If
        ReSizeSosa()
        StartImgNumber1 = 1
        Label11.Text = WP3bas.ImgPJgotoTorokusu(Me.SelectedPJIndex)
        ' Shows the type and date of WP3bas.CurrentPJindex.
        Label8.Text = WP3bas.PjSyurui(WP3bas.CurrentPJindex) & "　　実施日:" & WP3bas.PjZissibi(WP3bas.CurrentPJindex)
        Me.Visible = True
        DataGridView1.ColumnHeadersDefaultCellStyle.BackColor = Color.MediumVioletRed
        DataGridView1.Select()
        WP3bas.再表示必要 = False
        Me.BringToFront()

        ' WorkCheck is hidden only after this form has been brought to the front.
        WorkCheck.Hide()
    End Sub
    Private Sub PerProjectCheck_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        ' Mono activates no owner window when a dialog closes: the redraw runs when it is enabled again.
        If Enabled AndAlso Visible Then PerProjectCheck_Activated(sender, e)
    End Sub
    Private Sub PerProjectCheck_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If Me.firstload = True Then   'Form.Loadで起動された場合は、PerProjectCheck_Activated(sender, e)をスキップする
            Me.firstload = False
            Exit Sub
        End If
        ' The progress chart leaves the row clicked there, also an empty one below the last project: the current project is kept then.
        If WP3bas.CurrentHyoziPJIndex > DataGridView1.RowCount Then WP3bas.CurrentHyoziPJIndex = DataGridView1.CurrentRow.Index + 1
        ' CurrentHyoziPJIndex is a 1-based row number. For example, 3 makes row index 2 current.
        DataGridView1.CurrentCell = DataGridView1.Item(0, WP3bas.CurrentHyoziPJIndex - 1)
        DataGridView1.Select()
        ' After an external program was started from ListBox1 or Button1, the task row saved in
        ' SelectedRowIndex is reselected. The handler then returns before the images and labels
        ' are reset.
        If 外部アプリ実行終了 = True Then
            DataGridView2.CurrentCell = DataGridView2.Item(0, Me.SelectedRowIndex)
            DataGridView2.Select()
            外部アプリ実行終了 = False
            Exit Sub
        End If
        ' The image array is deleted, created and shown in that order, and only when 登録Imgデータ変更回数
        ' is 0.
        If Me.登録Imgデータ変更回数 = 0 Then
            EntryPicture1配列の削除()
            EntryPicture1配列の作成()
            EntryPicture1表示()
        End If

        Label4.Text = "" 'ｲﾒｰｼﾞ目次番号
        Label5.Text = "" '目次番号履歴
        Label6.Text = ""
        Label7.Text = ""
        ' The selected project is read from the hidden PJIndex cell of the current row, not from
        ' the row position.
        Me.SelectedPJIndex = DataGridView1.Item("PJIndex", DataGridView1.CurrentRow.Index).Value
        If WP3bas.ImgPJgotoTorokusu(Me.SelectedPJIndex) > 0 Then '登録画像ありのPJは登録画像表示
            Label11.Text = WP3bas.ImgPJgotoTorokusu(Me.SelectedPJIndex)
        Else
            Label11.Text = "0"
        End If
        Me.Visible = True
        DataGridView1.Select()
        Me.firstload = False
    End Sub

    ''' <summary>
    ''' Rebuilds the project grid from WP3bas.EntryPJIndex, starting at element 1. Rows get PJNo
    ''' values 1, 2, … in display order. For example, if only entries 1 and 3 pass the filter, they
    ''' become rows 0 and 1 with PJNo 1 and 2.
    ''' </summary>
    Private Sub PJ一覧()  'START_PJ_CHECK
        Dim PJidx As Integer, HyouziPJIndex As Integer, i As Integer, sagyoIdx As Integer

        DataGridView1.Rows.Clear()
        For i = 1 To UBound(WP3bas.EntryPJIndex)
            PJidx = WP3bas.EntryPJIndex(i)
            sagyoIdx = WP3bas.PjSiwakeData(PJidx, 1)
            ' A project is kept when the group of its first task is among the selected items, when
            ' "All Group" is the selected item, or when GListIndexSelected(0) is True. Or
            ' evaluates all three conditions.
            If GroupSelectList.SelectedItems.IndexOf(WP3bas.wp3group(sagyoIdx)) > -1 Or GroupSelectList.SelectedItem = "All Group" Or WP3bas.GListIndexSelected(0) Then
                DataGridView1.Rows.Add(1)
                HyouziPJIndex = HyouziPJIndex + 1
                DataGridView1.Item("PJNo", HyouziPJIndex - 1).Value = HyouziPJIndex
                DataGridView1.Item("実施日", HyouziPJIndex - 1).Value = WP3bas.PjZissibi(PJidx)
                DataGridView1.Item("Projects", HyouziPJIndex - 1).Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                DataGridView1.Item("Projects", HyouziPJIndex - 1).Value = WP3bas.PjSyurui(PJidx)
                DataGridView1.Item("PJIndex", HyouziPJIndex - 1).Value = PJidx
                ' Projects with registered images get magenta text on a pale turquoise row.
                If WP3bas.ImgPJgotoTorokusu(PJidx) > 0 Then '登録画像ありのPJはセルに色つけ
                    DataGridView1.Item("PJNo", HyouziPJIndex - 1).Style.ForeColor = Color.Magenta
                    DataGridView1.Item("実施日", HyouziPJIndex - 1).Style.ForeColor = Color.Magenta
                    DataGridView1.Item("Projects", HyouziPJIndex - 1).Style.ForeColor = Color.Magenta
                    DataGridView1.Rows(HyouziPJIndex - 1).DefaultCellStyle.BackColor = Color.PaleTurquoise
                End If
            End If
        Next
        ' HyoziMarkIndex holds 1-based row numbers from element 1. Each must not exceed the number
        ' of rows just added. The yellow is applied after the turquoise, so it replaces it.
        For i = 1 To UBound(WP3bas.HyoziMarkIndex)
            DataGridView1.Rows(WP3bas.HyoziMarkIndex(i) - 1).DefaultCellStyle.BackColor = Color.Yellow
        Next
        ' The first row added became current before its cells were filled, so the tasks and images
        ' of the current row are shown now.
        作業内容とEntryPicture1の表示()
    End Sub

    ''' <summary>
    ''' Fills the task grid for the current project. PjSiwakeDatasu gives the task count, and
    ''' PjSiwakeData(project, i) gives the task serial number for each i from 1 to that count.
    ''' </summary>
    Private Sub WorksInPJ()

        DataGridView2.Rows.Clear()
        ListBox1.Items.Clear()
        TextBox1.Text = ""
        ' Any error while filling jumps to the end, leaving the rows added so far.
        On Error GoTo L0
        Dim UBrowNo As Integer = WP3bas.PjSiwakeDatasu(DataGridView1.Item("PJIndex", DataGridView1.CurrentRow.Index).Value)
        For i = 1 To UBrowNo
            Dim Index As Integer = WP3bas.PjSiwakeData(DataGridView1.Item("PJIndex", DataGridView1.CurrentRow.Index).Value, i)
            DataGridView2.Rows.Add(1)
            DataGridView2.Item("作業予定日", i - 1).Value = WP3bas.wp3Sagyoyoteibi(Index)
            DataGridView2.Item("作業内容", i - 1).Value = WP3bas.wp3Sagyo(Index)
            DataGridView2.Item("処理日", i - 1).Value = WP3bas.wp3Syoribi(Index)
            DataGridView2.Item("SerialNumber", i - 1).Value = Index
            DataGridView2.Item("MarkOnOff", i - 1).Value = WP3bas.wp3MarkOnOff(Index)
            ' Marked tasks get a yellow row with dark blue selection, and unmarked tasks a white
            ' row with blue selection.
            If WP3bas.wp3MarkOnOff(Index) Then
                DataGridView2.Rows(i - 1).DefaultCellStyle.BackColor = Color.Yellow
                DataGridView2.Rows(i - 1).DefaultCellStyle.ForeColor = Color.Black
                DataGridView2.Rows(i - 1).DefaultCellStyle.SelectionBackColor = Color.DarkBlue
                DataGridView2.Rows(i - 1).DefaultCellStyle.SelectionForeColor = Color.Aqua
            Else
                DataGridView2.Rows(i - 1).DefaultCellStyle.BackColor = Color.White
                DataGridView2.Rows(i - 1).DefaultCellStyle.ForeColor = Color.Black
                DataGridView2.Rows(i - 1).DefaultCellStyle.SelectionBackColor = Color.Blue
                DataGridView2.Rows(i - 1).DefaultCellStyle.SelectionForeColor = Color.White
            End If
        Next i

        ListBox1.Items.Clear()
        ' From here each failing line is skipped, for example when the grid has no current row.
        On Error Resume Next
        Dim Index1 As Integer = DataGridView2.Item("SerialNumber", DataGridView2.CurrentRow.Index).Value
        TextBox1.Text = WP3bas.wp3Bikoran(Index1)

        ' An empty file entry leaves the file list empty.
        If WP3bas.wp3FileData(Index1) = "" Then Exit Sub
        ' File names are stored comma-separated. For example, "a.xls,b.pdf" becomes two list
        ' items.
        Dim data() As String = Split(WP3bas.wp3FileData(Index1), ",")
        ListBox1.Items.AddRange(data)
L0:
    End Sub

    Private Sub ListBox1_DoubleClick(sender As Object, e As EventArgs) Handles ListBox1.DoubleClick
        If ListBox1.SelectedIndex >= 0 Then

            ' The task row is saved so that Activated can reselect it when the external program
            ' returns.
            Me.SelectedRowIndex = DataGridView2.CurrentRow.Index
            Dim FileName As String = ListBox1.Items(ListBox1.SelectedIndex)
            Dim FileType As String = "PJFile"

            WorkCheck.関連プログラム起動(FileName, FileType)

            外部アプリ実行終了 = True

        End If
    End Sub

    Private Sub ListBox1_Click(sender As Object, e As EventArgs) Handles ListBox1.Click
        ' Button1 is offered only when the list has items.
        If ListBox1.Items.Count > 0 Then
            Button1.Visible = True
        End If
    End Sub

    Private Sub ListBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles ListBox1.KeyDown
        Dim sel As String
        Dim i As Integer

        If ListBox1.Items.Count = 0 Then Exit Sub
        ' Shift+Delete removes the selected names after confirmation. Removal runs from the last
        ' index down, so earlier indices still to visit do not shift.
        If e.KeyCode = Keys.Delete AndAlso Control.ModifierKeys = Keys.Shift AndAlso ListBox1.SelectedItems.Count > 0 Then
            If MsgBox("本当に指定のデータファイル名を" & vbCrLf &
            "削除してもよろしいですか ？" & vbCrLf &
           "（データファイル本体が削除される訳ではありません。" & vbCrLf &
            "WP3のデータから削除されます。)", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question,
               "削除の確認") = MsgBoxResult.Cancel Then Exit Sub
            For i = ListBox1.Items.Count - 1 To 0 Step -1
                If ListBox1.GetSelected(i) Then ListBox1.Items.RemoveAt(i)
            Next
            ' Called after each change to the list order or contents.
            WorkCheck.作業ファイル更新()
            Button1.Visible = False
        ElseIf e.Modifiers = Keys.Control And (e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up) Then
            sel = ListBox1.SelectedItem
            If e.KeyCode = Keys.Down Then
                ' The last item cannot move down. With 3 items and index 2, 2 + 2 = 4 > 3, so the
                ' handler exits.
                If ListBox1.SelectedIndex + 2 > ListBox1.Items.Count Then Exit Sub
                ListBox1.Items.Insert(ListBox1.SelectedIndex + 2, sel)
                ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
            ElseIf e.KeyCode = Keys.Up Then
                ' The first item cannot move up.
                If ListBox1.SelectedIndex < 1 Then Exit Sub
                ListBox1.Items.Insert(ListBox1.SelectedIndex - 1, sel)
                ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
            End If
            WorkCheck.作業ファイル更新()
            Button1.Visible = False
        ElseIf e.Alt = True And ListBox1.SelectedItems.Count > 0 Then
            FileCopyMove.ShowDialog()
            Button1.Visible = False
        End If

    End Sub

    Private Sub ListBox1_DragDrop(sender As Object, e As DragEventArgs) Handles ListBox1.DragDrop

        ' The drop effect is passed on as an integer to DataFileDragDrop.
        Dim DragAction As Integer = e.Effect
        DataFileDragDrop(DragAction, e)

    End Sub

    Private Sub ListBox1_MouseEnter(sender As Object, e As EventArgs) Handles ListBox1.MouseEnter
        ' Focusing the list on hover lets ListBox1_KeyDown receive the shortcuts shown in Label3.
        ListBox1.Select()
        Label3.Text = "項目をﾀﾞﾌﾞﾙｸﾘｯｸ=>関連づけられたアプリを起動　　Shift+Delete=>データ削除　　ALT=>fileCopyToFolder　　Shift+↑↓=>範囲設定" & vbCrLf & " Ctrl+↑↓=>順変更　　ExploreからのDragDrop　　BrowserからのURLlinkのDragDrop　　BrowserのAddressBarを範囲指定しDragDrop"
        Label3.Visible = True
    End Sub

    Private Sub ListBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles ListBox1.MouseDown
        ' Shift+left sets DFCopyMove to "Copy", and Shift+right sets it to "Move".
        If e.Button = MouseButtons.Left And Control.ModifierKeys = Keys.Shift Then
            DFCopyMove = "Copy"
        ElseIf e.Button = MouseButtons.Right And Control.ModifierKeys = Keys.Shift Then
            DFCopyMove = "Move"
        End If
        ' With Shift held and a selection, a drag of the selected item starts, always offering the
        ' Copy effect, with DragTarget set to "ListBox1".
        If ListBox1.SelectedItems.Count > 0 And Control.ModifierKeys = Keys.Shift Then
            DragTarget = "ListBox1"
            Me.DoDragDrop(ListBox1.SelectedItem, DragDropEffects.Copy)
        End If
    End Sub


    ''' <summary>
    ''' Does the same as a double-click on the list, with a busy cursor shown while the program
    ''' starts.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If ListBox1.SelectedIndex < 0 Then Exit Sub
        Me.SelectedRowIndex = DataGridView2.CurrentRow.Index
        Me.Cursor = Cursors.AppStarting
        Dim FileName As String = ListBox1.Items(ListBox1.SelectedIndex)
        Dim FileType As String = "PJFile"
        WorkCheck.関連プログラム起動(FileName, FileType)
        外部アプリ実行終了 = True
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        ' Finds the task serial number from the project and the row position plus one, since
        ' PjSiwakeData numbers tasks from 1.
        Dim idx As Integer = WP3bas.PjSiwakeData(DataGridView1.Item("PJIndex", DataGridView1.CurrentRow.Index).Value, DataGridView2.CurrentRow.Index + 1)

        ' Escape restores the stored note. Enter saves a changed note and sets wp3datachange.
        If e.KeyCode = Keys.Escape Then
            TextBox1.Text = WP3bas.wp3Bikoran(idx)
        ElseIf e.KeyCode = Keys.Enter Then
            If TextBox1.Text <> WP3bas.wp3Bikoran(idx) Then
                WP3bas.wp3Bikoran(idx) = TextBox1.Text
                WP3bas.wp3datachange = True
            End If
        End If
    End Sub

    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Image memos are keyed by project and SelectedImageTag1. Enter sets 登録Imgデータの変更 only
            ' when the text differs.
            TextBox3.Text = WP3bas.ImgEntryMemo(Me.SelectedPJIndex, Me.SelectedImageTag1)
        ElseIf e.KeyCode = Keys.Enter Then
            If TextBox3.Text <> WP3bas.ImgEntryMemo(Me.SelectedPJIndex, Me.SelectedImageTag1) Then
                WP3bas.ImgEntryMemo(Me.SelectedPJIndex, Me.SelectedImageTag1) = TextBox3.Text
                WP3bas.登録Imgデータの変更 = True
            End If
        End If
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Me.Hide()
        Me.Cursor = Cursors.AppStarting
        ' WP3bas.表示形式 selects the calendar view. The dialog is modal, so the lines after it run
        ' only when it closes.
        If WP3bas.表示形式 = "Calendar" Then    'calender(月別表）の場合
            月別表示カレンダー.Visible = False  ' 初回表示のFlickerを無くす
            月別表示カレンダー.ShowDialog()
        Else
            一覧表形式Calendar.Visible = False  ' 初回表示のFlickerを無くす
            一覧表形式Calendar.ShowDialog()
        End If
        MyBase.Show()
        ' On return, GListIndexSelected is applied to GroupSelectList again.
        GListIndexSelectedをGroupSelectListに表示()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Me.Hide()
        Me.Cursor = Cursors.AppStarting
        Nenkankeikaku.Visible = False   '一覧表(年間)　初期表示のFlickerを無くす
        Nenkankeikaku.ShowDialog()
        MyBase.Show()
        GListIndexSelectedをGroupSelectListに表示()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Me.Hide()
        Me.Cursor = Cursors.AppStarting
        過去年参照.Visible = False
        過去年参照.ShowDialog()
        MyBase.Show()
        GListIndexSelectedをGroupSelectListに表示()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click
        Me.Hide()
        ' The control state is written by RegistrySet before the image view opens, and the caller
        ' name is recorded in WP3bas.fromform.
        RegistrySet()   ' 現在のControlの状況をTempRegistryに書き込む
        Me.Cursor = Cursors.AppStarting
        WP3bas.fromform = "PerProjectCheck"
        Imagehyozi.Visible = False
        Imagehyozi.ShowDialog()
        MyBase.Show()
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Marks DataGridView1 as the active grid with a 3D border and violet headers. DataGridView2
    ''' gets no border and powder blue headers, and Button11 is moved to left 103.
    ''' </summary>
    Private Sub DataGridView1_Gotfocus(sender As Object, e As EventArgs) Handles DataGridView1.GotFocus
        DataGridView1.BorderStyle = BorderStyle.Fixed3D
        DataGridView2.BorderStyle = BorderStyle.None
        With DataGridView1
            .ColumnHeadersDefaultCellStyle.BackColor = Color.MediumVioletRed
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.White
            .ColumnHeadersDefaultCellStyle.SelectionBackColor = Color.MediumVioletRed
            .ColumnHeadersDefaultCellStyle.SelectionForeColor = Color.White
        End With

        With DataGridView2
            .ColumnHeadersDefaultCellStyle.BackColor = Color.PowderBlue
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.SelectionBackColor = Color.PowderBlue
            .ColumnHeadersDefaultCellStyle.SelectionForeColor = Color.White
        End With
        Label3.Visible = True
        Button11.Left = 103
    End Sub


End Class

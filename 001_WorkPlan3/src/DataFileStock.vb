' Keeps lists of files, folders and web addresses in named groups, shows one group at a time in
' DataGridView1, and launches the chosen entry. The rows of every group live in the five
' two-dimensional DFS arrays, indexed (group number, row number) and both counted from 1, while
' the grid holds only the shown group; the group number is taken as
' ToolStripComboBox1.SelectedIndex + 1. At load, StockData読込 fills the arrays from a binary
' working file. When the combo selection changes, DataHyozi copies one group into the grid, and
' グループ毎データを配列に copies the grid back after edits, on combo clicks and at closing. StockData記録 then
' writes the arrays in the layout the reader expects, and the window's place, size and last group
' go to the registry.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.IO

Public Class DataFileStock

    ''' <summary>
    ''' Single record buffer: FileGet and FilePut move one entry at a time through it, and the
    ''' Alt+arrow row move keeps the row's five values here while the row is removed and
    ''' re-inserted.
    ''' </summary>
    Dim StockFileData As StockFileData0

    ''' <summary>
    ''' Row count of each group, indexed by group number from 1; the file reader and writer leave
    ''' element 0 unused. StockData記録 writes GroupgotoDatasu(i) records for group i, so this count
    ''' decides how many stored rows a save keeps.
    ''' </summary>
    Dim GroupgotoDatasu() As Integer
    ''' <summary>
    ''' Name of the stored data file: the file name of WP3DataPF up to its first dot, plus
    ''' FileDataStock, in the program folder. For Plan.wp3 this gives PlanFileDataStock, and for
    ''' a.b.c only a is kept.
    ''' </summary>
    Dim FileDataStockFile As String = Application.StartupPath & "\" & Strings.Left(My.Computer.FileSystem.GetName(WP3DataPF), InStr(My.Computer.FileSystem.GetName(WP3DataPF), ".") - 1) & "FileDataStock"
    ''' <summary>
    ''' Working copy that StockData読込 reads and StockData記録 writes; it is copied from
    ''' FileDataStockFile only when it does not exist yet.
    ''' </summary>
    Dim TmpStockFile As String = Application.StartupPath & "\" & "TmpStockFile"
    Dim firstload As Boolean
    Dim widthresio As Single
    ''' <summary>
    ''' Combo index restored from the registry at load and saved at closing; the old-data path
    ''' forces it to 0.
    ''' </summary>
    Dim LastCBindex As Integer
    ''' <summary>
    ''' 0 means no group is registered yet, and FormClosing then saves nothing.
    ''' </summary>
    Dim DataFileStockerGroupsu As Integer   'データストック用グループ数 
    ''' <summary>
    ''' -1 is stored when the grid had no current row; DataHyozi then skips restoring the position.
    ''' </summary>
    Dim GroupselectGyo() As Integer       'グループ毎の過去に選択された行配列
    Dim GroupselectTopgyo() As Integer    'グループ毎の過去の先頭表示行配列

    ''' <summary>
    ''' Upper bound of the group dimension. It is 5 only until a file is read; StockData読込 resets it
    ''' to the group count plus 5, and グループ枠の追加 adds 5 when a new group passes it.
    ''' </summary>
    Dim DefoltArrysu As Integer = 5 'グループの初期値の配列の添え字数  （Excelのシート数　Sheet1,2,3... = 1,2,3...)

    ''' <summary>
    ''' Widths of grid columns 0 to 3 per group, indexed (group number, column). The group dimension
    ''' is sized with DefoltArrysu, so グループ枠の追加 can enlarge it together with the data arrays.
    ''' </summary>
    Dim GroupColumnWidth(,) As Integer  'グループ毎のデータ表の各Columns幅
    ''' <summary>
    ''' Record layout in the order it is written to and read from the file; changing a field's type
    ''' or order changes what FileGet reads from an existing file.
    ''' </summary>
    Structure StockFileData0    'グループ毎のデータ数だけの配列記述が必要
        Dim FileTitle As String  '　タイトル名
        Dim FullPathData As String  ' URL ,Window＿Exe,ドキュメントファイル 等のパスデータ
        Dim LastUsedDay As String   ' 最終使用日時
        Dim EntryDay As Date        '　記録年月日
        Dim MarkOnOff As Boolean    '色塗りマーク 
    End Structure

    ''' <summary>
    ''' The DFS arrays hold the stored entries indexed (group number, row number), with rows counted
    ''' from 1, so grid row r is array row r + 1. Their first upper bound must stay equal to
    ''' DefoltArrysu, because ReDim Preserve can change only the last dimension and every grow call
    ''' passes DefoltArrysu as the first bound.
    ''' </summary>
    Dim DFSDataTitle(,) As String               'タイトル名
    Dim DFSDataFullPathData(,) As String        '実行ファイル名（フルパス名）
    Dim DFSDataLastUsedDay(,) As String         '最終起動使用日時
    Dim DFSDataEntryDay(,) As Date             '登録年月日
    Dim DFSDataMarkONoff(,) As Boolean          '表示カラーONOFF
    ''' <summary>
    ''' Upper bound of the row dimension of the DFS arrays. It only grows, when a group gets more
    ''' rows than any group before, and the arrays are resized to it.
    ''' </summary>
    Dim MaxGroupgotoDatasu As Integer           'グループ毎のデータ数の最大値

    ''' <summary>
    ''' Set by 旧データの読込; Load then shows group 1 through DataHyozi instead of restoring the
    ''' registry's combo index.
    ''' </summary>
    Dim DataOldVersion As Boolean = False    '旧データを読み込んだか否かの判定フラグ

    ''' <summary>
    ''' Span of selected rows that DataMoveToGroup moves, taken when the move menu opens and on each
    ''' mouse-up in the grid. Several methods declare locals with the same names, which hide these
    ''' fields.
    ''' </summary>
    Dim StartRowIndex As Integer
    Dim EndRowIndex As Integer

    ''' <summary>
    ''' Decides where the data comes from. A leftover WP3TmpStockFile is first moved into the stock
    ''' file. With neither the stock file nor the working copy present, the user must name a first
    ''' group, and the grid starts empty at the default size. Otherwise StockData読込 fills the
    ''' arrays, and the registry supplies the window's size and position, falling back to 861 × 425
    ''' at (50, 50).
    ''' </summary>
    Private Sub DataFileStock_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim LastStockX, LastStockY As Integer
        Dim reg As RegistryKey = Registry.CurrentUser
        If Not My.Computer.FileSystem.FileExists(FileDataStockFile) Then
            ' Copying and then deleting moves the leftover file into place; StockData読込 below then
            ' copies it to TmpStockFile if that file is missing.
            If My.Computer.FileSystem.FileExists(Application.StartupPath & "\WP3TmpStockFile") Then
                My.Computer.FileSystem.CopyFile(Application.StartupPath & "\WP3TmpStockFile", FileDataStockFile)
                My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\WP3TmpStockFile")
            ElseIf Not My.Computer.FileSystem.FileExists(TmpStockFile) Then
                ' No stock file and no working copy from this session: a group is asked for first.
                Me.Visible = True
                フルパスファイルデータ入力ToolStripMenuItem.Enabled = False
                起動ToolStripMenuItem.Enabled = False
                編修ToolStripMenuItem.Enabled = False
                ファイル操作ToolStripMenuItem.Enabled = False
                DataGridView1.Enabled = False
                Dim msgret As MsgBoxResult
                ' Cancel closes the form at once; an empty group name leaves the form open with
                ' the grid and menus disabled.
                msgret = MsgBox("記録されているデータが有りません！" & vbCrLf & "先ず，グループ名登録をしてください。", MsgBoxStyle.OkCancel, "グループ名登録")
                If msgret = MsgBoxResult.Cancel Then
                    Me.Close()
                    Exit Sub
                Else
                    Dim Ingrp As String = InputBox("新しいグループ名　？")
                    If Ingrp = "" Then
                        Exit Sub
                    Else
                        ' Sets up group 1 by hand with no rows. The DFS arrays stay unallocated
                        ' until グループ毎データを配列に first creates them with ReDim Preserve.
                        ToolStripComboBox1.Items.Add(Ingrp)
                        DataFileStockerGroupsu = 1
                        ReDim Preserve GroupgotoDatasu(1)
                        GroupgotoDatasu(1) = 0
                        ReDim GroupselectGyo(1)
                        ReDim GroupselectTopgyo(1)
                        ReDim GroupColumnWidth(DefoltArrysu, 3)     'グループ毎のdatagridviewの幅サイズを記録
                        ' Default split of the grid width over the four columns: 25, 50, 13 and 12
                        ' percent. With an 800-pixel grid that gives 200, 400, 104 and 96.
                        GroupColumnWidth(1, 0) = DataGridView1.Width * 0.25  '初期値　一応の設定
                        GroupColumnWidth(1, 1) = DataGridView1.Width * 0.5   '初期値　一応の設定
                        GroupColumnWidth(1, 2) = DataGridView1.Width * 0.13   '初期値　一応の設定
                        GroupColumnWidth(1, 3) = DataGridView1.Width * 0.12   '初期値　一応の設定
                        DataGridView1.Enabled = True
                    End If
                End If
                ' Skips the file and registry reads and applies the default size.
                GoTo L1
            End If
        End If
        StockData読込()
        ' From here any error, such as a missing registry key (OpenSubKey then returns Nothing),
        ' jumps to the defaults at L1.
        On Error GoTo L1
        reg = reg.OpenSubKey(RegistryKeyName())
        LastStockX = CInt(reg.GetValue("FStockX"))
        LastStockY = CInt(reg.GetValue("FStockY"))
        ' A zero X or Y counts as no saved position. Otherwise the width, height and combo index
        ' are read, and a saved size with either side nonzero skips the defaults.
        If LastStockX = 0 Or LastStockY = 0 Then
            reg.Close()
        Else
            Me.Width = CInt(reg.GetValue("FStockWidth"))
            Me.Height = CInt(reg.GetValue("FStockHeight"))
            LastCBindex = CInt(reg.GetValue("LastCBindex"))
            reg.Close()
            If Me.Width <> 0 Or Me.Height <> 0 Then
                GoTo L2
            End If
        End If
L1:
        Me.Width = 861
        Me.Height = 425
        LastStockX = 50
        LastStockY = 50
L2:
        ' Errors from here on are ignored, including a saved combo index that no longer exists.
        On Error Resume Next
        SetDesktopLocation(LastStockX, LastStockY)

        If DataOldVersion = True Then       '旧データからの読込の場合
            LastCBindex = 0
            DataHyozi()
        Else
            ' A changed SelectedIndex raises SelectedIndexChanged, which calls DataHyozi to fill
            ' the grid with that group.
            ToolStripComboBox1.SelectedIndex = LastCBindex
            起動ToolStripMenuItem.Enabled = True
            編修ToolStripMenuItem.Enabled = True
            ファイル操作ToolStripMenuItem.Enabled = True
            DataGridView1.Enabled = True
            Me.Cursor = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' Adds an empty row, puts the caret in its path cell and stamps the entry date; the row
    ''' reaches the arrays at the next グループ毎データを配列に call.
    ''' </summary>
    Private Sub 直接追加入力ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 直接追加入力ToolStripMenuItem1.Click
        DataGridView1.Rows.Add(1)
        DataGridView1.CurrentCell = DataGridView1("FullPathFileName", DataGridView1.Rows.Count - 1)
        DataGridView1.BeginEdit(True)
        DataGridView1("LastUsedDay", DataGridView1.Rows.Count - 1).Value = Nothing
        DataGridView1("EntryDay", DataGridView1.Rows.Count - 1).Value = Now
        フルパスファイルデータ入力ToolStripMenuItem.Enabled = False
    End Sub

    ''' <summary>
    ''' Opens Explorer so files can be dragged onto the grid; DataGridView1_DragDrop then adds the
    ''' rows.
    ''' </summary>
    Private Sub エクスプローラから追加入力ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles エクスプローラから追加入力ToolStripMenuItem.Click
        Me.Cursor = Cursors.AppStarting
        Process.Start("EXPLORER.EXE")
        フルパスファイルデータ入力ToolStripMenuItem.Enabled = False
    End Sub

    ''' <summary>
    ''' Opens the Recent folder, whose shortcuts can be dragged in; DragDrop resolves their .lnk
    ''' targets.
    ''' </summary>
    Private Sub 最近使ったファイルから追加入力ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 最近使ったファイルから追加入力ToolStripMenuItem.Click
        Me.Cursor = Cursors.AppStarting
        Process.Start(Environment.GetFolderPath(Environment.SpecialFolder.Recent))
        フルパスファイルデータ入力ToolStripMenuItem.Enabled = False
    End Sub

    ''' <summary>
    ''' Adds one row per dropped file, or one row for a dropped web address; DragEnter chose the
    ''' case through e.Effect.
    ''' </summary>
    Private Sub DataGridView1_DragDrop(sender As Object, e As DragEventArgs) Handles DataGridView1.DragDrop
        If e.Effect = DragDropEffects.Copy Then 'エクスプローラーからのDrag
            Dim sF() As String
            Dim I As Integer
            sF = DirectCast(e.Data.GetData(DataFormats.FileDrop, False), String())
            For I = 0 To UBound(sF)
                ' A shortcut is replaced by its target path through the Windows Script Host
                ' object. Dropped file paths are absolute, so Path.Combine returns the dropped
                ' path itself. Errors are ignored here, so a failing call leaves the dropped path
                ' unchanged.
                If sF(I).EndsWith(".lnk") Then
                    On Error Resume Next
                    Dim lnk As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Recent), sF(I))
                    Dim wsh As New IWshRuntimeLibrary.WshShell
                    Dim sc As IWshRuntimeLibrary.IWshShortcut
                    sc = wsh.CreateShortcut(lnk)
                    sF(I) = sc.TargetPath
                    lnk = Nothing
                    ' Both COM objects are released at once rather than left to the garbage
                    ' collector.
                    Marshal.FinalReleaseComObject(sc)
                    Marshal.FinalReleaseComObject(wsh)
                    On Error GoTo 0
                End If
                DataGridView1.Rows.Add(1)
                DataGridView1("FullPathFileName", DataGridView1.Rows.Count - 1).Value = sF(I)
                DataGridView1("LastUsedDay", DataGridView1.Rows.Count - 1).Value = Nothing
                DataGridView1("EntryDay", DataGridView1.Rows.Count - 1).Value = Now
                ' The title defaults to the file name with its extension; for example,
                ' C:\Docs\plan.xlsx gives plan.xlsx.
                DataGridView1("TitleName", DataGridView1.Rows.Count - 1).Value = My.Computer.FileSystem.GetFileInfo(sF(I)).Name
            Next
            DataGridView1.CurrentCell = DataGridView1("TitleName", DataGridView1.Rows.Count - 1)
        ElseIf e.Effect = DragDropEffects.Link Then
            ' A dragged address arrives as text, and the title is set to the placeholder WebUrl
            ' for the user to edit.
            Dim sF As String = e.Data.GetData(DataFormats.Text)
            DataGridView1.Rows.Add(1)
            DataGridView1("FullPathFileName", DataGridView1.RowCount - 1).Value = sF
            DataGridView1("LastUsedDay", DataGridView1.RowCount - 1).Value = Nothing
            DataGridView1("EntryDay", DataGridView1.RowCount - 1).Value = Now
            DataGridView1("TitleName", DataGridView1.RowCount - 1).Value = "WebUrl"
            DataGridView1.CurrentCell = DataGridView1("TitleName", DataGridView1.RowCount - 1)
        End If
        ' The count is updated and the data marked changed, as 行追加 does; the rows reach the arrays
        ' at the next グループ毎データを配列に call, which closing makes.
        GroupgotoDatasu(ToolStripComboBox1.SelectedIndex + 1) = DataGridView1.Rows.Count
        StockFileDataChange = True
    End Sub

    ''' <summary>
    ''' DragDrop tests the effect chosen here: Copy for files, Link for a dragged address, and None
    ''' otherwise, which also shows the no-drop cursor.
    ''' </summary>
    Private Sub DataGridView1_DragEnter(sender As Object, e As DragEventArgs) Handles DataGridView1.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then 'DragDataがファイルの場合
            e.Effect = DragDropEffects.Copy
        ElseIf e.Data.GetDataPresent("UniformResourceLocator") Then  'DragDataがURLの場合
            e.Effect = DragDropEffects.Link
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Errors are ignored, so the menu does nothing when there is no current cell.
    ''' </summary>
    Private Sub セル編修ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles セル編修ToolStripMenuItem1.Click
        On Error Resume Next
        If DataGridView1.CurrentCell.Selected Then
            DataGridView1.BeginEdit(True)
        End If

    End Sub

    ''' <summary>
    ''' Removes every row from the first selected one to the last, working upward so each index
    ''' still names the same row, then copies the grid back to the arrays. Both index lookups return
    ''' -1 when nothing is selected, which is why the count check follows them.
    ''' </summary>
    Private Sub 削除ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 削除ToolStripMenuItem.Click
        Dim StartRowIndex As Integer = DataGridView1.Rows.GetFirstRow(DataGridViewElementStates.Selected)
        Dim EndRowIndex As Integer = DataGridView1.Rows.GetLastRow(DataGridViewElementStates.Selected)
        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("削除行が指定されていません")
            Exit Sub
        End If
        For i = EndRowIndex To StartRowIndex Step -1  '  shift+右ｸﾘｯｸ対応の逆順選択削除 
            DataGridView1.Rows.RemoveAt(i)
        Next
        'データストック配列の準備
        グループ毎データを配列に()
    End Sub

    ''' <summary>
    ''' Inserts a blank row above the current one; with no current row the error is ignored.
    ''' </summary>
    Private Sub 挿入ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 挿入ToolStripMenuItem.Click
        On Error Resume Next
        DataGridView1.Rows.Insert(DataGridView1.CurrentRow.Index)
    End Sub

    ''' <summary>
    ''' Launches the current row's path through WorkCheck.関連プログラム起動, then stamps the row's
    ''' LastUsedDay with the current time; the stamp reaches the arrays at the next グループ毎データを配列に
    ''' call.
    ''' </summary>
    Private Sub 起動ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 起動ToolStripMenuItem.Click
        Dim Cprogrampathname As String
        Dim Cprogramname As String
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("DataFileが有りません！" & "  ")
            Exit Sub
        Else
            Me.Cursor = Cursors.AppStarting
        End If
        Cprogrampathname = DataGridView1("FullPathFileName", DataGridView1.CurrentCell.RowIndex).Value
        Cprogramname = "FileStocker"
        WorkCheck.関連プログラム起動(Cprogrampathname, Cprogramname)
        DataGridView1("LastUsedDay", DataGridView1.CurrentCell.RowIndex).Value = Now
    End Sub

    ''' <summary>
    ''' Same launch as the 起動 menu, triggered by a double-click; this handler makes no empty-grid
    ''' check.
    ''' </summary>
    Private Sub DataGridView1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseDoubleClick
        Dim Cprogrampathname As String
        Dim Cprogramname As String
        Me.Cursor = Cursors.AppStarting
        Cprogrampathname = DataGridView1("FullPathFileName", DataGridView1.CurrentCell.RowIndex).Value
        Cprogramname = "FileStocker"
        WorkCheck.関連プログラム起動(Cprogrampathname, Cprogramname)
        DataGridView1("LastUsedDay", DataGridView1.CurrentCell.RowIndex).Value = Now
    End Sub

    ''' <summary>
    ''' Handles the grid's shortcut keys. After every key press, including keys it does not handle,
    ''' it copies the whole grid back to the arrays, unless the grid is empty or an Alt move stops
    ''' at an edge.
    ''' </summary>
    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown
        If DataGridView1.Rows.Count = 0 Then Exit Sub
        Dim StartRowIndex As Integer = DataGridView1.Rows.GetFirstRow(DataGridViewElementStates.Selected)
        Dim EndRowIndex As Integer = DataGridView1.Rows.GetLastRow(DataGridViewElementStates.Selected)
        Dim CurRowindex As Integer = DataGridView1.CurrentRow.Index
        Dim MarkInverRowIndex As Integer
        ' Enter commits the edit; when the caret is in the path column, the title is reset to the
        ' file name of the typed path.
        If e.KeyCode = Keys.Enter Then
            DataGridView1.EndEdit()
            DataGridView1.DefaultCellStyle.BackColor = Color.PaleGreen
            If DataGridView1.CurrentCell.ColumnIndex = 1 Then
                DataGridView1("TitleName", CurRowindex).Value = My.Computer.FileSystem.GetFileInfo(DataGridView1("FullPathFileName", CurRowindex).Value).Name
            End If
        ElseIf e.KeyCode = Keys.Space And e.Control Then
            行追加()
        ElseIf e.KeyCode = Keys.Insert And e.Shift Then
            ' Shift+Insert and Shift+Delete act on the current row only, while the 削除 menu removes
            ' the selected span.
            DataGridView1.Rows.Insert(CurRowindex)
        ElseIf e.KeyCode = Keys.Delete And e.Shift Then
            DataGridView1.Rows.RemoveAt(CurRowindex)
        ElseIf e.KeyCode = Keys.M AndAlso e.Shift Then
            ' Shift+M flips the mark and recolours the row at once through RowBackColorChange.
            MarkInverRowIndex = CurRowindex
            If DataGridView1("MarkOnOff", CurRowindex).Value = False Then
                DataGridView1("MarkOnOff", CurRowindex).Value = True
            Else
                DataGridView1("MarkOnOff", CurRowindex).Value = False
            End If
            RowBackColorChange(MarkInverRowIndex)
        ElseIf e.Modifiers = Keys.Alt AndAlso (e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up) Then
            ' Alt+Up and Alt+Down swap the current row with its neighbour. The row's values are
            ' saved in StockFileData, the row is removed, and a blank row is inserted one place
            ' further and then filled. Moving down from the last row or up from the first jumps to
            ' L0 and changes nothing.
            StockFileData.FileTitle = CStr(DataGridView1(0, CurRowindex).Value)
            StockFileData.FullPathData = CStr(DataGridView1(1, CurRowindex).Value)
            StockFileData.LastUsedDay = CStr(DataGridView1(2, CurRowindex).Value)
            StockFileData.EntryDay = CDate(DataGridView1(3, CurRowindex).Value)
            StockFileData.MarkOnOff = CBool(DataGridView1(4, CurRowindex).Value)
            If e.KeyCode = Keys.Down Then
                If CurRowindex + 1 > DataGridView1.Rows.Count - 1 Then GoTo L0
                ' After RemoveAt, the row that was below has index CurRowindex, so inserting at
                ' CurRowindex + 1 puts the moved row after it. For example, moving row 2 of 5 down
                ' leaves the old row 3 at index 2 and the moved row at index 3.
                DataGridView1.Rows.RemoveAt(CurRowindex)
                DataGridView1.Rows.Insert(CurRowindex + 1)
                DataGridView1(0, CurRowindex + 1).Value = StockFileData.FileTitle
                DataGridView1(1, CurRowindex + 1).Value = StockFileData.FullPathData
                DataGridView1(2, CurRowindex + 1).Value = StockFileData.LastUsedDay
                DataGridView1(3, CurRowindex + 1).Value = StockFileData.EntryDay
                DataGridView1(4, CurRowindex + 1).Value = StockFileData.MarkOnOff
            ElseIf e.KeyCode = Keys.Up Then
                If CurRowindex - 1 < 0 Then GoTo L0
                DataGridView1.Rows.RemoveAt(CurRowindex)
                ' The structure passed to Insert lands in the first cell, and the next five lines
                ' overwrite it.
                DataGridView1.Rows.Insert(CurRowindex - 1, StockFileData)
                DataGridView1(0, CurRowindex - 1).Value = StockFileData.FileTitle
                DataGridView1(1, CurRowindex - 1).Value = StockFileData.FullPathData
                DataGridView1(2, CurRowindex - 1).Value = StockFileData.LastUsedDay
                DataGridView1(3, CurRowindex - 1).Value = StockFileData.EntryDay
                DataGridView1(4, CurRowindex - 1).Value = StockFileData.MarkOnOff
            ElseIf e.KeyCode = Keys.Delete And Control.ModifierKeys = Keys.Shift Then
                If DataGridView1.SelectedRows.Count = 0 Then
                    MsgBox("削除行が指定されていません")
                    Exit Sub
                End If
                For i = DataGridView1.Rows.Count - 1 To 0 Step -1   '  shift+右ｸﾘｯｸ対応の逆順選択削除 
                    If DataGridView1.Rows(i).Selected Then
                        DataGridView1.Rows.RemoveAt(i)
                    End If
                Next
            End If
            ' The current cell goes back to the original index, which now holds the neighbour that
            ' changed places, and the group's count is refreshed.
            DataGridView1.CurrentCell = DataGridView1(0, CurRowindex)
            GroupgotoDatasu(ToolStripComboBox1.SelectedIndex + 1) = DataGridView1.Rows.Count
        End If
        グループ毎データを配列に()
L0:
    End Sub

    ''' <summary>
    ''' Saves the shown group's count, current row and top row, and writes the file only when
    ''' StockFileDataChange is set. It then stores the window's place, size and combo index in the
    ''' registry. With no group registered, nothing is saved.
    ''' </summary>
    Private Sub DataFileStock_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dim reg As RegistryKey
        On Error GoTo L0
        If DataFileStockerGroupsu = 0 Then      'グループが確定していないならば
            Exit Sub
        End If
        GroupgotoDatasu(ToolStripComboBox1.SelectedIndex + 1) = DataGridView1.Rows.Count
        ' CurrentRow is Nothing when the grid is empty; the error then jumps to L0, which stores
        ' -1 for both positions.
        GroupselectGyo(ToolStripComboBox1.SelectedIndex + 1) = DataGridView1.CurrentRow.Index
        GroupselectTopgyo(ToolStripComboBox1.SelectedIndex + 1) = DataGridView1.FirstDisplayedScrollingRowIndex
        GoTo L1
L0:
        GroupselectGyo(ToolStripComboBox1.SelectedIndex + 1) = -1
        GroupselectTopgyo(ToolStripComboBox1.SelectedIndex + 1) = -1
L1:
        If StockFileDataChange = True Then
            ' An empty grid is not copied, but the count stored above is 0, so StockData記録 writes
            ' no records for that group.
            If DataGridView1.Rows.Count > 0 Then
                'データストック配列の準備
                グループ毎データを配列に()
                列幅記録()
            End If
            'データストックの書込
            StockData記録()
        End If

        ' CreateSubKey opens the key or creates it, so the first close also makes it.
        reg = Registry.CurrentUser.CreateSubKey(RegistryKeyName())
        reg.SetValue("FStockX", DesktopLocation.X)
        reg.SetValue("FStockY", DesktopLocation.Y)
        reg.SetValue("FStockWidth", Me.Width)
        reg.SetValue("FStockHeight", Me.Height)
        reg.SetValue("LastCBindex", ToolStripComboBox1.SelectedIndex)
        reg.Close()
        firstload = False
    End Sub

    ''' <summary>
    ''' Prints the title and path of each row in the selected span through 作業ファイル名出力.
    ''' </summary>
    Private Sub ファイル名範囲出力ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ファイル名範囲出力ToolStripMenuItem.Click
        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("出力範囲が選択されていません　！" & vbCrLf & "範囲を設定してください。")
        End If
        作業ファイル名出力()
    End Sub

    ''' <summary>
    ''' Selects every row first, so the printed span runs from the first row to the last.
    ''' </summary>
    Private Sub ファイル名全出力ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ファイル名全出力ToolStripMenuItem.Click
        DataGridView1.SelectAll()
        作業ファイル名出力()
    End Sub

    ''' <summary>
    ''' Marks the caller in FromWCheckStock and opens CopyToFolder modally, with a title naming a
    ''' range copy; the grid's selection is left as the user made it.
    ''' </summary>
    Private Sub データファイル範囲出力ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles データファイル範囲出力ToolStripMenuItem1.Click
        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("出力範囲が選択されていません　！" & vbCrLf & "範囲を設定してください。")
        End If
        FromWCheckStock = "FileStock"
        CopyToFolder.Text = "CopyToFolder(範囲出力)"
        CopyToFolder.ShowDialog()
    End Sub

    ''' <summary>
    ''' Same as the range copy, but every row is selected first.
    ''' </summary>
    Private Sub データファイル全出力ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles データファイル全出力ToolStripMenuItem1.Click
        DataGridView1.SelectAll()
        FromWCheckStock = "FileStock"
        CopyToFolder.Text = "CopyToFolder(全出力)"
        CopyToFolder.ShowDialog()

    End Sub

    ''' <summary>
    ''' Shows the print dialog and, on OK, prints with the chosen printer. Print raises BeginPrint,
    ''' which sets the first row, and then PrintPage once per page. A print error ends the method at
    ''' L0 without a message.
    ''' </summary>
    Private Sub 作業ファイル名出力()
        Dim result As DialogResult
        With PrintDialog1
            .AllowSelection = True
            .Document = PrintDocument1
            .ShowNetwork = True
            .AllowPrintToFile = False
        End With
        On Error Resume Next
        result = PrintDialog1.ShowDialog
        If result = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        ElseIf result = Windows.Forms.DialogResult.OK Then
            On Error GoTo L0
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            PrintDocument1.Print()
        End If
L0:
    End Sub
    ''' <summary>
    ''' Runs when Process1 exits: clears the reload flags, restores the cursor and returns focus to
    ''' the grid.
    ''' </summary>
    Private Sub Process1_Exited(sender As Object, e As EventArgs) Handles Process1.Exited
        firstload = False
        再表示必要 = False
        WP3DFChanged = False
        Me.Cursor = Cursors.Default
        Process1.Refresh()
        DataGridView1.Select()
    End Sub

    ''' <summary>
    ''' Focusing the grid on hover lets its shortcut keys work without a click, and Label1 lists
    ''' those keys.
    ''' </summary>
    Private Sub DataGridView1_MouseEnter(sender As Object, e As EventArgs) Handles DataGridView1.MouseEnter
        DataGridView1.Select()
        Label1.Text = "Ctrl+Space=>行追加  ダブルクリック=>データ読込起動　Shift+M=>MarkOnOff　Shift+Delete=>行(レコード)削除　Shift+Insert=>行挿入　Shift+右ｸﾘｯｸ=>セル編集" & vbCrLf &
                      "Alt+↑↓=>行表示移動　　ブラウザのブックマークからドロップダウン=>linkの貼付　　ブラウザのアドレスバーから範囲指定してドロップダウン=>URLをCopy貼付"
        Label1.Visible = True
    End Sub

    Private Sub DataGridView1_MouseLeave(sender As Object, e As EventArgs) Handles DataGridView1.MouseLeave
        Label1.Visible = False
    End Sub

    ''' <summary>
    ''' Row where the next printed page starts, shared by the BeginPrint and PrintPage handlers.
    ''' </summary>
    Private 印刷次行 As Integer
    Private Sub 印刷開始位置設定(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        印刷次行 = DataGridView1.Rows.GetFirstRow(DataGridViewElementStates.Selected)
    End Sub

    ''' <summary>
    ''' Prints the first two columns of the selected span, each page from the row where the last
    ''' one stopped. Lines are Voffset apart below TopMergin, so the 11th line sits at 110 + 20 × 10
    ''' = 310. The second column starts at 480 in landscape and at 280 in portrait.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim LeftMergin As Integer = 60   'PointPrinterによるが，自動的に左右のマージン(50/100inchずつ)がある様だ．
        Dim TopMergin As Integer = 110 'PointPrinterによるが，自動的に左右のマージン(50/100inchずつ)がある様だ．
        Const Voffset As Integer = 20
        Dim RowNo As Integer
        Dim findcount As Integer = 0
        Dim StartRowIndex, EndRowIndex As Integer
        Dim addhoriwidth As Integer

        ' headerline 印字
        e.Graphics.DrawString("DataFileStocker EntryFile         (" & Today.ToShortDateString() & ")", New Font("ＭＳ Ｐ明朝", 12), Brushes.Black, 200, 60)
        ' Each page resumes at 印刷次行 and runs to the last selected row, so unselected rows between
        ' the first and last selected rows also print.
        StartRowIndex = 印刷次行
        EndRowIndex = DataGridView1.Rows.GetLastRow(DataGridViewElementStates.Selected)
        '用紙方向をよみとる   横=400,Windows縦=200  
        If PrintDocument1.DefaultPageSettings.Landscape Then
            addhoriwidth = 400
        Else
            addhoriwidth = 200
        End If

        For RowNo = StartRowIndex To EndRowIndex ' １行分のデータ１列目は行numberを付加
            e.Graphics.DrawString(Str(RowNo + 1), New Font("ＭＳ Ｐ明朝", 10), Brushes.Black, LeftMergin, Voffset * findcount + TopMergin)

            For colNo As Integer = 0 To 1    'ひとまず，最初の２列のみ印刷
                e.Graphics.DrawString(DataGridView1(colNo, RowNo).Value, New Font("ＭＳ Ｐ明朝", 10), Brushes.Black, addhoriwidth * colNo + LeftMergin + 20, Voffset * findcount + TopMergin)
                ' Setting HasMorePages to False on the last row ends the print job after this
                ' page.
                If RowNo = EndRowIndex Then
                    e.HasMorePages = False
                End If
                ' A page ends when findcount reaches 50 in portrait or 35 in landscape, that is,
                ' at the line drawn at 110 + 20 × 50 = 1110 or 110 + 20 × 35 = 810. The check runs
                ' after the first column is drawn, and 印刷次行 keeps RowNo, so the next page begins
                ' again with this row.
                If PrintDocument1.DefaultPageSettings.Landscape = False And findcount = 50 Then
                    e.HasMorePages = True : 印刷次行 = RowNo
                    Exit Sub
                ElseIf PrintDocument1.DefaultPageSettings.Landscape = True And findcount = 35 Then
                    e.HasMorePages = True : 印刷次行 = RowNo
                    Exit Sub
                End If
            Next
            findcount += 1
        Next
    End Sub

    ''' <summary>
    ''' Colours row i by its MarkOnOff cell: marked rows get yellow with dark-blue selection, and
    ''' others get the grid's default background with blue selection. It has to be called again
    ''' whenever a mark changes.
    ''' </summary>
    Private Sub RowBackColorChange(i)
        If DataGridView1("MarkOnOff", i).Value = True Then
            DataGridView1.Rows(i).DefaultCellStyle.BackColor = Color.Yellow
            DataGridView1.Rows(i).DefaultCellStyle.ForeColor = Color.Black
            DataGridView1.Rows(i).DefaultCellStyle.SelectionBackColor = Color.DarkBlue
            DataGridView1.Rows(i).DefaultCellStyle.SelectionForeColor = Color.Aqua
        Else
            DataGridView1.Rows(i).DefaultCellStyle.BackColor = DataGridView1.RowsDefaultCellStyle.BackColor
            DataGridView1.Rows(i).DefaultCellStyle.ForeColor = Color.Black
            DataGridView1.Rows(i).DefaultCellStyle.SelectionBackColor = Color.Blue
            DataGridView1.Rows(i).DefaultCellStyle.SelectionForeColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Scales columns 0 to 3 by the ratio from GetWidethResio so they keep filling the grid. A grid
    ''' grown to 900 with columns summing to 600 gives 1.5, so a 200-pixel column becomes 300. The
    ''' fifth column is not scaled.
    ''' </summary>
    Private Sub DataFileStock_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        Dim widthresio As Single = CSng(GetWidethResio())
        Dim i As Integer
        For i = 0 To 3
            DataGridView1.Columns(i).Width *= widthresio
        Next
    End Sub
    ''' <summary>
    ''' Ratio of the grid's width to the sum of columns 0 to 3. In Visual Basic, / is floating-point
    ''' division, so 900 / 600 gives 1.5 rather than 1.
    ''' </summary>
    Private Function GetWidethResio()
        Dim DefaultWidth As Integer = 0
        For i As Integer = 0 To 3
            DefaultWidth += DataGridView1.Columns(i).Width
        Next
        Return DataGridView1.Width / DefaultWidth
    End Function


    Private Sub ToolStripComboBox1_MouseEnter(sender As Object, e As EventArgs) Handles ToolStripComboBox1.MouseEnter
        Label1.Text = "表示グループの選択"
        Label1.Visible = True
    End Sub

    ''' <summary>
    ''' Every selection change rebuilds the grid from the arrays, so the outgoing group must already
    ''' be stored; ToolStripComboBox1_Click does that.
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        DataHyozi()
    End Sub

    ''' <summary>
    ''' Reads the working file into the arrays and the combo. The layout, in order, is: the group
    ''' count; each group name as a length followed by its text; one row count per group; per group,
    ''' four column widths, the selected row and the top row; then every group's records as
    ''' StockFileData structures. Any error after the count is read jumps to L0.
    ''' </summary>
    Private Sub StockData読込()
        Dim iLen As Integer
        Dim sb As String
        Dim i As Integer
        If Not My.Computer.FileSystem.FileExists(TmpStockFile) Then
            My.Computer.FileSystem.CopyFile(FileDataStockFile, TmpStockFile, True)
        End If
        FileOpen(2, TmpStockFile, OpenMode.Binary)
        FileGet(2, DataFileStockerGroupsu) 'DataFileStocker用グループ数の最初の項目
        DefoltArrysu = DataFileStockerGroupsu + 7

        ' A count of zero means a file with no groups; the default size is set and nothing else is
        ' read.
        If DataFileStockerGroupsu = 0 Then      'DataFileが空の場合
            Me.Width = 861
            Me.Height = 425
            FileClose(2)
            Exit Sub
        Else
            ToolStripComboBox1.Items.Clear()
            On Error GoTo L0
            For i = 1 To DataFileStockerGroupsu
                FileGet(2, iLen)
                sb = Space(iLen)
                FileGet(2, sb, , False)
                ToolStripComboBox1.Items.Add(sb)    'グループ登録
            Next

            For i = 1 To DataFileStockerGroupsu
                FileGet(2, iLen)
                ReDim Preserve GroupgotoDatasu(i)
                GroupgotoDatasu(i) = iLen
                ' Tracks the largest group so one row bound fits all groups; counts of 3, 12 and 7
                ' give MaxGroupgotoDatasu 12.
                If MaxGroupgotoDatasu < iLen Then       ' DataGridView1.Rows.Countの最大値 
                    MaxGroupgotoDatasu = iLen
                End If
            Next

            ' Five spare group slots let new groups be added before グループ枠の追加 has to enlarge the
            ' arrays; with 3 groups the bound is 8.
            DefoltArrysu = DataFileStockerGroupsu + 5       'データ配列側の次処理のための移動　後日のグループ用の配列拡大として確保
            ReDim DFSDataTitle(DefoltArrysu, MaxGroupgotoDatasu)       'タイトル名
            ReDim DFSDataFullPathData(DefoltArrysu, MaxGroupgotoDatasu)    '実行ファイル名（フルパス名）
            ReDim DFSDataLastUsedDay(DefoltArrysu, MaxGroupgotoDatasu)     '最終起動使用日時
            ReDim DFSDataEntryDay(DefoltArrysu, MaxGroupgotoDatasu)        '登録年月日
            ReDim DFSDataMarkONoff(DefoltArrysu, MaxGroupgotoDatasu)       '表示カラーONOFF

            ' Sized to the group count; 新グループの登録 and NewGroupAdd extend these one-dimensional
            ' arrays with ReDim Preserve.
            ReDim GroupselectGyo(DataFileStockerGroupsu)     'グループ毎の選択行　の初期化 （終了時にレジストリ記録）
            ReDim GroupselectTopgyo(DataFileStockerGroupsu)  'グループ毎の先頭表示行　の初期化 （終了時にレジストリ記録）

            ReDim GroupColumnWidth(DefoltArrysu, 3)     'グループ毎のdatagridviewの幅サイズを記録  暫定サイズの設定
            For i = 1 To DataFileStockerGroupsu

                For j As Integer = 0 To 3
                    FileGet(2, iLen)
                    GroupColumnWidth(i, j) = iLen
                Next
                FileGet(2, iLen)
                GroupselectGyo(i) = iLen
                FileGet(2, iLen)
                GroupselectTopgyo(i) = iLen
            Next

            ' Records follow group by group, so a wrong count for one group shifts every later
            ' record.
            For i = 1 To DataFileStockerGroupsu
                If GroupgotoDatasu(i) > 0 Then
                    For j = 1 To GroupgotoDatasu(i)
                        FileGet(2, StockFileData)
                        DFSDataTitle(i, j) = StockFileData.FileTitle
                        DFSDataFullPathData(i, j) = StockFileData.FullPathData
                        DFSDataLastUsedDay(i, j) = StockFileData.LastUsedDay
                        DFSDataEntryDay(i, j) = StockFileData.EntryDay
                        DFSDataMarkONoff(i, j) = StockFileData.MarkOnOff
                    Next
                End If
            Next
            FileClose(2)
        End If

        Exit Sub
' The working file did not match this layout; 旧データの読込 reads the older file and sets
' DataOldVersion.
L0:
        FileClose(2)
        旧データの読込()
        MsgBox("旧DataFileを読込みました")
    End Sub

    ''' <summary>
    ''' Fills the grid with the selected group: widths from GroupColumnWidth, rows from the arrays,
    ''' row colours from the marks, then the saved top and current rows. Errors in the width and
    ''' position steps are ignored, while rows are copied with error handling switched off.
    ''' </summary>
    Private Sub DataHyozi()
        DataGridView1.Rows.Clear()
        Dim i As Integer
        On Error Resume Next
        For i = 0 To 3
            DataGridView1.Columns(i).Width = GroupColumnWidth(ToolStripComboBox1.SelectedIndex + 1, i)
        Next
        ' An empty group stops here, with the grid cleared and only the widths set.
        If GroupgotoDatasu(ToolStripComboBox1.SelectedIndex + 1) = 0 Then
            Exit Sub
        End If
        On Error GoTo 0
        Dim syorisu As Integer = GroupgotoDatasu(ToolStripComboBox1.SelectedIndex + 1)
        For i = 1 To syorisu
            DataGridView1.Rows.Add(1)
            DataGridView1("TitleName", i - 1).Value = DFSDataTitle(ToolStripComboBox1.SelectedIndex + 1, i)
            DataGridView1("FullPathFileName", i - 1).Value = DFSDataFullPathData(ToolStripComboBox1.SelectedIndex + 1, i)
            DataGridView1("LastUsedDay", i - 1).Value = DFSDataLastUsedDay(ToolStripComboBox1.SelectedIndex + 1, i)
            DataGridView1("EntryDay", i - 1).Value = DFSDataEntryDay(ToolStripComboBox1.SelectedIndex + 1, i)
            DataGridView1("MarkOnOff", i - 1).Value = DFSDataMarkONoff(ToolStripComboBox1.SelectedIndex + 1, i)
            RowBackColorChange(i - 1)
        Next
        On Error Resume Next
        ' A saved -1 or an out-of-range row raises an error that is skipped, leaving the grid's
        ' own default position.
        DataGridView1.FirstDisplayedScrollingRowIndex = GroupselectTopgyo(ToolStripComboBox1.SelectedIndex + 1)
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.CurrentCell = DataGridView1("TitleName", GroupselectGyo(ToolStripComboBox1.SelectedIndex + 1))
        ' Keeps the count equal to the rows just shown.
        GroupgotoDatasu(ToolStripComboBox1.SelectedIndex + 1) = DataGridView1.Rows.Count
    End Sub

    ''' <summary>
    ''' Renames the selected group in the combo only; group numbers and array contents stay the
    ''' same, and the new name reaches the file at the next StockData記録. Cancel or an empty answer
    ''' keeps the old name.
    ''' </summary>
    Private Sub グループ名編集ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles グループ名編集ToolStripMenuItem.Click
        Dim Chan As String = InputBox("グループ名  の編集", "", ToolStripComboBox1.Text)
        If ToolStripComboBox1.SelectedIndex = -1 Then
            ToolStripComboBox1.SelectedIndex = LastCBindex
        End If
        If Chan <> "" Then
            ToolStripComboBox1.Items(ToolStripComboBox1.SelectedIndex) = Chan
        End If

    End Sub

    ''' <summary>
    ''' The new group's number is the item count after Add; past DefoltArrysu the group slots are
    ''' enlarged first.
    ''' </summary>
    Private Sub 新グループの登録ToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles 新グループの登録ToolStripMenuItem.Click
        Dim Ingrp As String = InputBox("新しいグループ名　？")
        If Ingrp <> "" Then
            ToolStripComboBox1.Items.Add(Ingrp)
            If ToolStripComboBox1.Items.Count > DefoltArrysu Then グループ枠の追加()
            GroupColumnWidth(ToolStripComboBox1.Items.Count, 0) = DataGridView1.Width * 0.25  '初期値　一応の設定
            GroupColumnWidth(ToolStripComboBox1.Items.Count, 1) = DataGridView1.Width * 0.5   '初期値　一応の設定
            GroupColumnWidth(ToolStripComboBox1.Items.Count, 2) = DataGridView1.Width * 0.13   '初期値　一応の設定
            GroupColumnWidth(ToolStripComboBox1.Items.Count, 3) = DataGridView1.Width * 0.12   '初期値　一応の設定
            列幅記録()
            ' One-dimensional arrays can grow with ReDim Preserve; the new group's slot is the
            ' item count, so a fourth group gets index 4.
            ReDim Preserve GroupgotoDatasu(ToolStripComboBox1.Items.Count)
            ReDim Preserve GroupselectGyo(ToolStripComboBox1.Items.Count)
            ReDim Preserve GroupselectTopgyo(ToolStripComboBox1.Items.Count)
            ToolStripComboBox1.Text = Ingrp
            DataFileStockerGroupsu = ToolStripComboBox1.Items.Count
            GroupgotoDatasu(ToolStripComboBox1.SelectedIndex + 1) = 0
            ' The grid is cleared for the new group; the outgoing group's rows are in the arrays
            ' as of their last グループ毎データを配列に call.
            DataGridView1.Rows.Clear()
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, removes the selected group by moving every later group one number down,
    ''' record by record, and then dropping the combo item. With 4 groups and group 2 deleted, group
    ''' 3 moves to 2 and group 4 to 3; slot 4 keeps its old data, but only 3 groups are written.
    ''' </summary>
    Private Sub グループの削除()
        'データグループの削除処理
        'データストック配列の準備
        Dim DatasuX As Integer
        Dim Groupsuj As Integer
        Dim result As MsgBoxResult = MsgBox("本当にこのグループのデータを削除してよろしいですか　？" & vbCrLf & "(DataStockerのデータが削除されるだけで，元のデータには影響しません！）", MsgBoxStyle.OkCancel + MsgBoxStyle.Question)
        If result = MsgBoxResult.Cancel Then
            Exit Sub
        End If
        GroupgotoDatasu(ToolStripComboBox1.SelectedIndex + 1) = 0 ' グループMAX表示をなくする
        If ToolStripComboBox1.SelectedIndex + 1 = ToolStripComboBox1.Items.Count Then
            '　最終番号のグループの場合は配列内容を移動せず
        Else
            'データストック配列の準備
            ' 削除するグループ以降の表示番号移動処理
            For Groupsuj = ToolStripComboBox1.SelectedIndex + 1 To ToolStripComboBox1.Items.Count - 1
                GroupgotoDatasu(Groupsuj) = GroupgotoDatasu(Groupsuj + 1)
                For DatasuX = 1 To GroupgotoDatasu(Groupsuj)
                    DFSDataTitle(Groupsuj, DatasuX) = DFSDataTitle(Groupsuj + 1, DatasuX)
                    DFSDataFullPathData(Groupsuj, DatasuX) = DFSDataFullPathData(Groupsuj + 1, DatasuX)
                    DFSDataLastUsedDay(Groupsuj, DatasuX) = DFSDataLastUsedDay(Groupsuj + 1, DatasuX)
                    DFSDataEntryDay(Groupsuj, DatasuX) = DFSDataEntryDay(Groupsuj + 1, DatasuX)
                    DFSDataMarkONoff(Groupsuj, DatasuX) = DFSDataMarkONoff(Groupsuj + 1, DatasuX)
                Next
            Next
        End If
        ToolStripComboBox1.Items.RemoveAt(ToolStripComboBox1.SelectedIndex) 'コンボボックスの項目削除  （ToolStripComboBox1.SelectedIndexの更新はココが起点）
        DataFileStockerGroupsu = ToolStripComboBox1.Items.Count
        StockFileDataChange = True
    End Sub


    ''' <summary>
    ''' Toggles the reorder list. Each line is the group name, padding, a comma and the group's
    ''' current 1-based number, which ListBox1_KeyDown reads back on Enter. The combo stays disabled
    ''' until the list is confirmed or closed.
    ''' </summary>
    Private Sub グループ名表示順変更ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles グループ名表示順変更ToolStripMenuItem.Click
        If ListBox1.Visible Then
            ListBox1.Visible = False
        Else
            ListBox1.Items.Clear()
            Dim groupi As Integer
            For groupi = 1 To ToolStripComboBox1.Items.Count
                ListBox1.Items.Add(ToolStripComboBox1.Items(groupi - 1) & "                                 ," & CStr(groupi))
            Next
            ListBox1.Visible = True
            ListBox1.Select()
            ToolStripComboBox1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Copies every grid row into the arrays under the selected group's number, and grows the row
    ''' bound when this group is the largest so far; 12 rows with a bound of 10 widen every DFS
    ''' array to 12 rows. An empty grid only sets the count to 0 and leaves the change flag alone.
    ''' </summary>
    Private Sub グループ毎データを配列に()
        Dim groupj As Integer = ToolStripComboBox1.SelectedIndex + 1
        Dim giti As Integer = DataGridView1.Rows.Count
        If giti = 0 Then
            GroupgotoDatasu(groupj) = 0
            Exit Sub
        End If

        If MaxGroupgotoDatasu < giti Then
            MaxGroupgotoDatasu = giti
        End If

        GroupgotoDatasu(groupj) = giti
        ' ReDim Preserve keeps the group bound at DefoltArrysu and changes only the row bound; a
        ' first call on unallocated arrays creates them.
        ReDim Preserve DFSDataTitle(DefoltArrysu, MaxGroupgotoDatasu)       'タイトル名
        ReDim Preserve DFSDataFullPathData(DefoltArrysu, MaxGroupgotoDatasu)    '実行ファイル名（フルパス名）
        ReDim Preserve DFSDataLastUsedDay(DefoltArrysu, MaxGroupgotoDatasu)     '最終起動使用日時
        ReDim Preserve DFSDataEntryDay(DefoltArrysu, MaxGroupgotoDatasu)        '登録年月日
        ReDim Preserve DFSDataMarkONoff(DefoltArrysu, MaxGroupgotoDatasu)       '表示カラーONOFF
        For j As Integer = 1 To DataGridView1.Rows.Count
            DFSDataTitle(groupj, j) = DataGridView1("TitleName", j - 1).Value
            DFSDataFullPathData(groupj, j) = DataGridView1("FullPathFileName", j - 1).Value
            DFSDataLastUsedDay(groupj, j) = DataGridView1("LastUsedDay", j - 1).Value
            DFSDataEntryDay(groupj, j) = DataGridView1("EntryDay", j - 1).Value
            DFSDataMarkONoff(groupj, j) = DataGridView1("MarkOnOff", j - 1).Value
        Next
        StockFileDataChange = True      '記録されている内容に変更があることを示すフラグをON
    End Sub

    ''' <summary>
    ''' Writes the combo's groups and the arrays to TmpStockFile in the layout StockData読込 reads,
    ''' and writes nothing when there is no group. The group count is the combo's item count, so the
    ''' combo and GroupgotoDatasu must cover the same groups.
    ''' </summary>
    Private Sub StockData記録()
        Dim iLen As Integer
        Dim i As Integer
        Dim FCount As Integer = ToolStripComboBox1.Items.Count
        If FCount > 0 Then
            FileOpen(2, TmpStockFile, OpenMode.Binary)
            FilePut(2, FCount)
            For i = 0 To FCount - 1
                iLen = WorkCheck.LenB(ToolStripComboBox1.Items(i).ToString)
                FilePut(2, iLen)
                FilePut(2, ToolStripComboBox1.Items(i).ToString, , False)
            Next

            For i = 1 To FCount
                FilePut(2, GroupgotoDatasu(i))
            Next

            For i = 1 To FCount
                For j As Integer = 0 To 3
                    FilePut(2, GroupColumnWidth(i, j))
                Next
                FilePut(2, GroupselectGyo(i))
                FilePut(2, GroupselectTopgyo(i))
            Next

            For i = 1 To FCount
                For j = 1 To GroupgotoDatasu(i)
                    StockFileData.FileTitle = DFSDataTitle(i, j)
                    StockFileData.FullPathData = DFSDataFullPathData(i, j)
                    ' In Visual Basic a string compares equal to Nothing when it is empty, so both
                    ' an empty and a missing last-used date are stored as ********.
                    If DFSDataLastUsedDay(i, j) <> Nothing Then
                        StockFileData.LastUsedDay = DFSDataLastUsedDay(i, j)
                    Else
                        StockFileData.LastUsedDay = "********"
                    End If
                    StockFileData.EntryDay = DFSDataEntryDay(i, j)
                    StockFileData.MarkOnOff = DFSDataMarkONoff(i, j)
                    FilePut(2, StockFileData)
                Next
            Next
            FileClose(2)
        End If
    End Sub


    ''' <summary>
    ''' Closes the reorder list without applying it and enables the combo again.
    ''' </summary>
    Private Sub グループ名登録ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles グループ名登録ToolStripMenuItem.Click
        If ListBox1.Visible Then
            ListBox1.Visible = False
            ToolStripComboBox1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Copies the rows from the first selected to the last as tab-separated lines: the first four
    ''' fields trimmed, then the mark, then CrLf. 貼り付け作業 splits this format back into rows.
    ''' </summary>
    Private Sub レコード行データコピーToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles レコード行データコピーToolStripMenuItem.Click
        Dim StartRowIndex As Integer = DataGridView1.Rows.GetFirstRow(DataGridViewElementStates.Selected)
        Dim EndRowIndex As Integer = DataGridView1.Rows.GetLastRow(DataGridViewElementStates.Selected)
        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("削除行が指定されていません")
            Exit Sub
        End If
        Clipboard.Clear()
        Dim ClipboardText As String = Nothing
        For i = StartRowIndex To EndRowIndex '    shift+右ｸﾘｯｸ対応　順選択コピー 
            For j = 0 To 4
                If j < 4 Then
                    ClipboardText = ClipboardText & Trim(DataGridView1(j, i).Value) & vbTab
                Else
                    ClipboardText = ClipboardText & DataGridView1(j, i).Value & vbCrLf
                End If
            Next
        Next
        ' LTrim affects only the start of the whole text, that is, the first title.
        Clipboard.SetText(LTrim(ClipboardText))
    End Sub

    ''' <summary>
    ''' Pastes the clipboard rows above the current row, or appends them when the grid is empty.
    ''' </summary>
    Private Sub レコード行データ貼り付けToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles レコード行データ貼り付けToolStripMenuItem.Click
        Dim sagyobet As Integer = 1
        貼り付け作業(sagyobet)
    End Sub

    ''' <summary>
    ''' Appends the clipboard rows after the last row.
    ''' </summary>
    Private Sub レコード行データ追加貼り付けToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles レコード行データ追加貼り付けToolStripMenuItem.Click
        Dim sagyobet As Integer = 2
        貼り付け作業(sagyobet)
    End Sub

    ''' <summary>
    ''' Parses clipboard lines of five tab-separated fields and inserts (mode 1) or appends (mode 2)
    ''' one row for each, then copies the grid to the arrays. The entry date and mark are replaced
    ''' by Now and False unless they already hold a Date and a Boolean.
    ''' </summary>
    Private Sub 貼り付け作業(sagyobetu As Integer)
        'sagyobetu = 1（貼り付け），=2（記録がない場合は追加貼り付け）
        Dim ClipboardText As String = Clipboard.GetText
        If String.IsNullOrEmpty(ClipboardText) Then Exit Sub
        Dim sarray As Array
        Dim ClipSu As Integer = 1
        Dim Sclip As String = ClipboardText
        Dim DataRowAdd(4)
        ' Counts CrLf pairs, so ClipSu ends as the number of line breaks. Three copied rows, each
        ' ending in CrLf, raise ClipSu from 1 to 4, and the decrement below leaves 3.
        Do While InStr(Sclip, vbCrLf) > 0
            If InStr(Sclip, vbCrLf) > 0 Then
                ClipSu = ClipSu + 1
                Sclip = Mid(Sclip, InStr(Sclip, vbCrLf) + 1)
            End If
        Loop
        ClipSu = ClipSu - 1
        sarray = ClipboardText.Split(vbCr)
LL:
        ' Mode 1 falls back to mode 2 when the grid has no rows, since there is no current row to
        ' insert above.
        If sagyobetu = 1 Then
            If DataGridView1.Rows.Count = 0 Then
                sagyobetu = 2
                GoTo LL
            End If
        Else
            GoTo L0
        End If
        Dim mojiretu As Array
        ' Clipboard line i goes to row MStartRow + i, so the pasted rows keep their order above
        ' the row that was current.
        Dim MStartRow As Integer = DataGridView1.CurrentCell.RowIndex

        For i = 0 To ClipSu - 1
            DataGridView1.Rows.Insert(MStartRow + i)
            mojiretu = Split(sarray(i), vbTab)
            On Error Resume Next            ' 最後の列がない場合の処理
            For j = 0 To 4
                DataRowAdd(j) = mojiretu(j)
            Next
            On Error GoTo 0
            If Not TypeOf DataRowAdd(3) Is Date Then DataRowAdd(3) = Now
            If Not TypeOf DataRowAdd(4) Is Boolean Then DataRowAdd(4) = False
            For j = 0 To 4
                DataGridView1(j, MStartRow + i).Value = DataRowAdd(j)
                RowBackColorChange(MStartRow + i)
            Next
        Next
        GoTo L1
L0:
        If sagyobetu = 2 Then
            For i = 0 To ClipSu - 1
                DataGridView1.Rows.Add(1)
                mojiretu = Split(sarray(i), vbTab)
                On Error Resume Next    '最後の列がない場合の処理
                For j = 0 To 4
                    DataRowAdd(j) = mojiretu(j)
                Next
                On Error GoTo 0
                If Not TypeOf DataRowAdd(3) Is Date Then DataRowAdd(3) = Now
                If Not TypeOf DataRowAdd(4) Is Boolean Then DataRowAdd(4) = False
                For j = 0 To 4
                    DataGridView1(j, DataGridView1.Rows.Count - 1).Value = DataRowAdd(j)
                    RowBackColorChange(DataGridView1.Rows.Count - 1)
                Next
            Next
        End If
L1:
        'データストック配列の準備
        グループ毎データを配列に()
    End Sub

    ''' <summary>
    ''' Shows the search panel; ListBox2 refills its group list when it gets focus.
    ''' </summary>
    Private Sub データ検索ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles データ検索ToolStripMenuItem.Click
        Panel1.Visible = True
        ListBox2.Select()
    End Sub
    ''' <summary>
    ''' Stores the grid's four column widths under the selected group; callers run it before the
    ''' selection moves away.
    ''' </summary>
    Private Sub 列幅記録()
        For i As Integer = 0 To 3
            GroupColumnWidth(ToolStripComboBox1.SelectedIndex + 1, i) = DataGridView1.Columns(i).Width
        Next
    End Sub
    ''' <summary>
    ''' Searches titles (when RadioButton1 is checked) or paths in the arrays, not in the grid, so
    ''' it sees the shown group as of its last グループ毎データを配列に call. The Static variables keep the
    ''' group, row and search word between clicks, and a combo text containing 継続検索 continues from
    ''' the last hit.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'グループ指定  （ListBox２の中で,指定のものをクリック操作で対象行数を判断してDataGridView1からデータ検索）
        Dim iti As Integer
        Static i, j As Integer
        Static JNext As Integer
        Static sNext As String
        If ListBox2.SelectedItems.Count = 0 Then
            MsgBox("グループを指定してください　！")
            Exit Sub
        End If
        If InStr(ComboBox1.Text, "継続検索") = 0 Then
            sNext = ComboBox1.Text      '　"継続検索"が含まれていないならば 
            DataGridView1.CurrentCell = DataGridView1(0, 0)
        End If
        ' ListBox2's first line is All Group, so index 0 means every group and any other index
        ' equals the group number.
        If ListBox2.SelectedIndex = 0 Then  ' 全グループが選択されている場合
            If InStr(ComboBox1.Text, "継続検索") = 0 Then
                For i = 1 To DataFileStockerGroupsu
                    For j = 1 To GroupgotoDatasu(i)
                        If RadioButton1.Checked Then
                            iti = InStr(DFSDataTitle(i, j), ComboBox1.Text)
                            If iti > 0 Then
                                ' Selecting the group makes DataHyozi load it, so grid row j - 1
                                ' exists when it is made current.
                                ToolStripComboBox1.SelectedIndex = i - 1
                                DataGridView1.CurrentCell = DataGridView1(0, j - 1)
                                JNext = j + 1
                                GoTo L0
                            End If
                        Else
                            iti = InStr(DFSDataFullPathData(i, j), ComboBox1.Text)
                            If iti > 0 Then
                                ToolStripComboBox1.SelectedIndex = i - 1
                                DataGridView1.CurrentCell = DataGridView1(0, j - 1)
                                JNext = j + 1
                                GoTo L0
                            End If
                        End If
                    Next
                Next
            Else
                ' Continues from group i at row JNext, then from row 1 of each later group; after
                ' the last group the loop ends with iti at 0, and the search is reported as
                ' finished.
                Do
                    For j = JNext To GroupgotoDatasu(i)
                        If RadioButton1.Checked Then
                            iti = InStr(DFSDataTitle(i, j), sNext)
                            If iti > 0 Then
                                ToolStripComboBox1.SelectedIndex = i - 1
                                DataGridView1.CurrentCell = DataGridView1(0, j - 1)
                                JNext = j + 1
                                GoTo L0
                            End If
                        Else
                            iti = InStr(DFSDataFullPathData(i, j), sNext)
                            If iti > 0 Then
                                ToolStripComboBox1.SelectedIndex = i - 1
                                DataGridView1.CurrentCell = DataGridView1(0, j - 1)
                                JNext = j + 1
                                GoTo L0
                            End If
                        End If
                    Next
                    If i >= DataFileStockerGroupsu Then Exit Do
                    i += 1
                    JNext = 1
                Loop
            End If
        Else    '当該グループのみ検索の場合
            i = ListBox2.SelectedIndex
            If InStr(ComboBox1.Text, "継続検索") = 0 Then
                For j = 1 To GroupgotoDatasu(i)
                    If RadioButton1.Checked Then
                        iti = InStr(DFSDataTitle(i, j), ComboBox1.Text)
                        If iti > 0 Then
                            ToolStripComboBox1.SelectedIndex = i - 1
                            DataGridView1.CurrentCell = DataGridView1(0, j - 1)
                            Exit For
                        End If
                    Else
                        iti = InStr(DFSDataFullPathData(i, j), ComboBox1.Text)
                        If iti > 0 Then
                            ToolStripComboBox1.SelectedIndex = i - 1
                            DataGridView1.CurrentCell = DataGridView1(0, j - 1)
                            Exit For
                        End If
                    End If
                Next
            Else
                ' Starts one row after the grid's current row: grid row 3 is array row 4, so the
                ' search resumes at array row 5.
                For j = DataGridView1.CurrentCell.RowIndex + 1 + 1 To GroupgotoDatasu(i)
                    If RadioButton1.Checked Then
                        iti = InStr(DFSDataTitle(i, j), sNext)
                        If iti > 0 Then
                            ToolStripComboBox1.SelectedIndex = i - 1
                            DataGridView1.CurrentCell = DataGridView1(0, j - 1)
                            Exit For
                        End If
                    Else
                        iti = InStr(DFSDataFullPathData(i, j), sNext)
                        If iti > 0 Then
                            ToolStripComboBox1.SelectedIndex = i - 1
                            DataGridView1.CurrentCell = DataGridView1(0, j - 1)
                            Exit For
                        End If
                    End If
                Next
            End If
        End If
' A hit turns the combo text into 継続検索(word), so the next click continues; a miss clears the text
' and ends the search.
L0:
        If iti > 0 Then
            ComboBox1.Text = "継続検索(" & sNext & ")"
        Else
            ComboBox1.Text = ""
            MsgBox("検索が終わりました")
        End If
        ' Only a new search word is added to the combo's history.
        If InStr(ComboBox1.Text, "継続検索") = 0 Then
            ComboBox1.Items.Add(ComboBox1.Text)
        End If

        Panel1.Visible = False
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Panel1.Visible = False
    End Sub

    ''' <summary>
    ''' Before the selection can change, stores the shown group's rows, widths and positions under
    ''' the index that is still selected, so SelectedIndexChanged can clear the grid. With a single
    ''' group nothing is stored here.
    ''' </summary>
    Private Sub ToolStripComboBox1_Click(sender As Object, e As EventArgs) Handles ToolStripComboBox1.Click
        '現状まだグループの内容に変更が無ければしない処理
        If DataFileStockerGroupsu = 1 Then  'DataFileStockerGroup数が１の場合は制御不要
            Exit Sub
        End If
        'この時点て，現状のグループ内容をグループ毎データをデータストック配列に移す
        'データストック配列の準備
        グループ毎データを配列に()
        列幅記録()
        On Error GoTo L0
        GroupgotoDatasu(ToolStripComboBox1.SelectedIndex + 1) = DataGridView1.Rows.Count
        ' An empty grid has no CurrentRow, and the error stores -1 for both positions instead.
        GroupselectGyo(ToolStripComboBox1.SelectedIndex + 1) = DataGridView1.CurrentRow.Index
        GroupselectTopgyo(ToolStripComboBox1.SelectedIndex + 1) = DataGridView1.FirstDisplayedScrollingRowIndex
        Exit Sub
L0:
        GroupselectGyo(ToolStripComboBox1.SelectedIndex + 1) = -1
        GroupselectTopgyo(ToolStripComboBox1.SelectedIndex + 1) = -1
    End Sub


    ''' <summary>
    ''' Keeps the selected group's widths in step with every column resize, including the resizes
    ''' DataHyozi and SizeChanged make; errors are ignored.
    ''' </summary>
    Private Sub DataGridView1_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles DataGridView1.ColumnWidthChanged
        On Error GoTo L0
        For i As Integer = 0 To 3
            GroupColumnWidth(ToolStripComboBox1.SelectedIndex + 1, i) = DataGridView1.Columns(i).Width
        Next
L0:
    End Sub

    ''' <summary>
    ''' Enter applies the new order, Shift+Up and Shift+Down move the selected line, and Escape
    ''' closes the list without change.
    ''' </summary>
    Private Sub ListBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles ListBox1.KeyDown
        'ListBox1内容のグループ番号に従ってグループ名を入れ替える処理
        '  ComboBox1の入れ替えとグループデータセット配列の入れ替え

        If (e.KeyCode = Keys.Enter) And Not e.Shift Then
            Dim nGroupName As String
            Dim ngrp As Integer
            Dim tmparray(ListBox1.Items.Count)
            ToolStripComboBox1.Items.Clear()
            DataFileStockerGroupsu = ListBox1.Items.Count
            Dim groupSunoTemp(DataFileStockerGroupsu) As Integer

            Dim j As Integer
            For j = 0 To ListBox1.Items.Count - 1
                ' Each line is split at its first comma: the trimmed text before it is the name,
                ' and the number after it is the group's old number.
                nGroupName = Trim((Strings.Left(ListBox1.Items(j), (InStr(ListBox1.Items(j), ",") - 1))))
                ngrp = Val(Mid(ListBox1.Items(j), InStr(ListBox1.Items(j), ",") + 1))
                ' groupSunoTemp maps each new position to an old group number; lines B,2 then A,1
                ' give groupSunoTemp(1) = 2 and groupSunoTemp(2) = 1.
                groupSunoTemp(j + 1) = ngrp
                tmparray(j) = nGroupName
                ToolStripComboBox1.Items.Add(nGroupName)
            Next
            Dim DataTitleTemp(DataFileStockerGroupsu, MaxGroupgotoDatasu) As Object
            Dim datarashiTemp(DataFileStockerGroupsu, MaxGroupgotoDatasu) As Object       '実行ファイル名（フルパス名）
            Dim datefortemp(DataFileStockerGroupsu, MaxGroupgotoDatasu) As Object         '最終起動使用日時
            Dim entryDayTemp(DataFileStockerGroupsu, MaxGroupgotoDatasu) As Date        '登録年月日
            Dim nRambool(DataFileStockerGroupsu, MaxGroupgotoDatasu) As Boolean
            Dim Grtmp(DataFileStockerGroupsu) As Object
            Dim GroupSelectgyoTmp(DataFileStockerGroupsu) As Object
            Dim GroupSlectTopgyoTmp(DataFileStockerGroupsu) As Object
            ' Clone replaces the arrays declared above with copies, so the old slots can still be
            ' read while the originals are overwritten in place.
            DataTitleTemp = DFSDataTitle.Clone()
            datarashiTemp = DFSDataFullPathData.Clone()
            datefortemp = DFSDataLastUsedDay.Clone()
            entryDayTemp = DFSDataEntryDay.Clone()
            nRambool = DFSDataMarkONoff.Clone()
            GroupgotoDatasu.CopyTo(Grtmp, 0)
            GroupselectGyo.CopyTo(GroupSelectgyoTmp, 0)
            GroupselectTopgyo.CopyTo(GroupSlectTopgyoTmp, 0)
            ' New group i takes the rows, count and saved positions of old group groupSunoTemp(i).
            For i As Integer = 1 To ListBox1.Items.Count
                For j = 1 To Grtmp(groupSunoTemp(i))
                    DFSDataTitle(i, j) = DataTitleTemp(groupSunoTemp(i), j)
                    DFSDataFullPathData(i, j) = datarashiTemp(groupSunoTemp(i), j)
                    DFSDataLastUsedDay(i, j) = datefortemp(groupSunoTemp(i), j)
                    DFSDataEntryDay(i, j) = entryDayTemp(groupSunoTemp(i), j)
                    DFSDataMarkONoff(i, j) = nRambool(groupSunoTemp(i), j)
                Next
                GroupgotoDatasu(i) = Grtmp(groupSunoTemp(i))        'グループ毎のデータ数を入れ替えて記録
                GroupselectGyo(i) = GroupSelectgyoTmp(groupSunoTemp(i))
                GroupselectTopgyo(i) = GroupSlectTopgyoTmp(groupSunoTemp(i))
            Next
            ListBox1.Visible = False
            ToolStripComboBox1.Enabled = True
            ' Saves the size and the combo index right away rather than at closing.
            Dim reg As RegistryKey = Registry.CurrentUser.CreateSubKey(RegistryKeyName())
            reg.SetValue("FStockWidth", Me.Width)
            reg.SetValue("FStockHeight", Me.Height)
            reg.SetValue("LastCBindex", ToolStripComboBox1.SelectedIndex)
            reg.Close()
            Exit Sub
        ElseIf (e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up) And e.Shift Then
            Dim ndex As Integer = ListBox1.SelectedIndex
            Dim sword As String
            ' Shift+Down inserts a copy two places on and removes the original; Shift+Up inserts a
            ' copy one place back and removes the original, which has moved one place further. For
            ' A, B, C with B selected, Shift+Up gives B, A, C and Shift+Down gives A, C, B.
            sword = ListBox1.Items(ndex)
            If e.KeyCode = Keys.Down And e.Shift Then       'CTRLは無くても動く？
                If ndex <> ListBox1.Items.Count - 1 Then
                    ListBox1.Items.Insert(ndex + 2, sword)
                    ListBox1.Items.RemoveAt(ndex)
                    ListBox1.SelectedIndex = ndex
                End If
            ElseIf e.KeyCode = Keys.Up And e.Shift Then     'CTRLは無くても動く？
                If ndex <> 0 Then
                    ListBox1.Items.Insert(ndex - 1, sword)
                    ListBox1.Items.RemoveAt(ndex + 1)
                    ListBox1.SelectedIndex = ndex
                End If
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ListBox1.Visible = False
            ToolStripComboBox1.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Toggles the move panel. ListBox3 lists every group in combo order, with the shown group
    ''' marked as not a target, so a ListBox3 index plus 1 is the group number. The selected span is
    ''' captured at this point.
    ''' </summary>
    Private Sub 他グループへの移動ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 他グループへの移動ToolStripMenuItem.Click
        If GroupBox1.Visible Then
            GroupBox1.Visible = False
        Else
            ListBox3.Items.Clear()
            TextBox1.Text = ""
            For i = 1 To ToolStripComboBox1.Items.Count
                If ToolStripComboBox1.SelectedIndex = i - 1 Then
                    ListBox3.Items.Add(ToolStripComboBox1.Items(i - 1) & "… 移動不可")
                    Continue For
                End If
                ListBox3.Items.Add(ToolStripComboBox1.Items(i - 1))
            Next
            GroupBox1.Visible = True

            StartRowIndex = DataGridView1.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            EndRowIndex = DataGridView1.Rows.GetLastRow(DataGridViewElementStates.Selected)
        End If

    End Sub
    Private Sub ListBox1_MouseEnter(sender As Object, e As EventArgs) Handles ListBox1.MouseEnter
        Label1.Text = "表示位置を変えたいグループ名をクリックし，Shiftキーを押しながら↑↓で位置を変更し，Enterキーで確定してください"
        Label1.Visible = True
    End Sub
    ''' <summary>
    ''' Rebuilt on each focus so the list matches the current groups.
    ''' </summary>
    Private Sub ListBox2_Gotfocus(sender As Object, e As EventArgs) Handles ListBox2.GotFocus
        ListBox2.Items.Clear()
        ListBox2.Items.Add(" All Group")
        For i = 0 To ToolStripComboBox1.Items.Count - 1
            ListBox2.Items.Add(ToolStripComboBox1.Items(i))
        Next
    End Sub

    ''' <summary>
    ''' Reads the older single-list file WP3FileDataStockFile into one group named 移行データ: a record
    ''' count, six Integers that are skipped, then the records. The arrays get a group bound of 5
    ''' and a row bound equal to the count. DataOldVersion is set even when the read fails early.
    ''' </summary>
    Private Sub 旧データの読込()
        Dim i As Integer

        ' Errors up to the two skipped Integers jump to L0; after that, error handling is switched
        ' off here.
        On Error GoTo L0
        Dim reg As RegistryKey = Registry.CurrentUser
        ' データストック用配列の準備
        ' 旧データファイルの内容を新しいデータファイルに変換してロードするように記述する

        FileOpen(2, Application.StartupPath & "\WP3FileDataStockFile", OpenMode.Binary)

        DataFileStockerGroupsu = 1
        ToolStripComboBox1.Items.Clear()
        ToolStripComboBox1.Items.Add("移行データ")    'グループ登録
        ToolStripComboBox1.Text = "移行データ"        '先頭に表示

        FileGet(2, i)
        MaxGroupgotoDatasu = i

        If i = 0 Then
            Me.Width = 861
            Me.Height = 425
        End If
        ' Sizes the grid to the record count; DataHyozi later clears and refills it.
        DataGridView1.RowCount = i
        Dim j As Integer
        FileGet(2, j)
        FileGet(2, j)
        On Error GoTo 0
        For k As Integer = 0 To 3
            FileGet(2, j)
        Next
        ' The group dimension is 5 here, whatever StockData読込 had set from the first Integer.
        DefoltArrysu = 5
        ReDim DFSDataTitle(5, i)       'タイトル名
        ReDim DFSDataFullPathData(5, i)    '実行ファイル名（フルパス名）
        ReDim DFSDataLastUsedDay(5, i)     '最終起動使用日時
        ReDim DFSDataEntryDay(5, i)        '登録年月日
        ReDim DFSDataMarkONoff(5, i)       '表示カラーONOFF
        ReDim GroupgotoDatasu(5)
        GroupgotoDatasu(1) = i
        ReDim GroupselectGyo(DataFileStockerGroupsu)     'グループ毎 の初期化
        ReDim GroupselectTopgyo(DataFileStockerGroupsu)  'グループ毎 の初期化
        ReDim GroupColumnWidth(5, 3)

        For i = 1 To GroupgotoDatasu(1)
            FileGet(2, StockFileData)
            DFSDataTitle(1, i) = StockFileData.FileTitle
            DFSDataFullPathData(1, i) = StockFileData.FullPathData
            DFSDataLastUsedDay(1, i) = StockFileData.LastUsedDay
            DFSDataEntryDay(1, i) = StockFileData.EntryDay
            DFSDataMarkONoff(1, i) = StockFileData.MarkOnOff
        Next

        ReDim GroupColumnWidth(5, 3)     'グループ毎のdatagridviewの幅サイズを記録
        GroupColumnWidth(1, 0) = DataGridView1.Width * 0.25  '初期値　一応の設定
        GroupColumnWidth(1, 1) = DataGridView1.Width * 0.5   '初期値　一応の設定
        GroupColumnWidth(1, 2) = DataGridView1.Width * 0.13   '初期値　一応の設定
        GroupColumnWidth(1, 3) = DataGridView1.Width * 0.12   '初期値　一応の設定

        On Error Resume Next
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
L0:
        DataOldVersion = True
        FileClose(2)
    End Sub

    ''' <summary>
    ''' Disposes the form as soon as it has closed.
    ''' </summary>
    Private Sub DataFileStock_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Shift+Enter in the text box moves the selected rows to the group named there.
    ''' </summary>
    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Enter And Control.ModifierKeys = Keys.Shift Then
            MoveWithText1()
        End If
    End Sub

    ''' <summary>
    ''' Shift+Enter moves the selected rows to the highlighted group; ListBox3's index matches the
    ''' combo's, so an equal index means the shown group.
    ''' </summary>
    Private Sub ListBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles ListBox3.KeyDown
        If e.KeyCode = Keys.Enter And Control.ModifierKeys = Keys.Shift Then
            If ToolStripComboBox1.SelectedIndex = ListBox3.SelectedIndex Then
                MsgBox("移動元グループと移動先グループが同じです")
            Else
                DataMoveToGroup()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A right-click closes the panel, a plain click copies the group name into TextBox1, and a
    ''' Shift+click moves the rows to that group.
    ''' </summary>
    Private Sub ListBox3_MouseDown(sender As Object, e As MouseEventArgs) Handles ListBox3.MouseDown
        If e.Button = MouseButtons.Right Then
            GroupBox1.Visible = False
        ElseIf Control.ModifierKeys <> Keys.Shift Then
            TextBox1.Text = ListBox3.Items(ListBox3.SelectedIndex)
        Else
            If ToolStripComboBox1.SelectedIndex = ListBox3.SelectedIndex Then
                MsgBox("移動元グループと移動先グループが同じです")
            Else
                DataMoveToGroup()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends each row of the captured span to the end of the target group in the arrays and
    ''' removes it from the grid, growing the row bound whenever the target would pass it. Moved
    ''' rows lose their mark.
    ''' </summary>
    Private Sub DataMoveToGroup()
        'Shiftキーを押しながらListBox3の中の右クリック,またはEnterキーを押して該当のグループ名を選択したら実行
        Dim i As Integer
        For i = EndRowIndex To StartRowIndex Step -1    '順番は逆順でないと後ろ失われる（物理的に後ろを移動する　挿入される前のデータは消える結果）
            Dim movgoalGupsu As Integer
            ' Slot GroupgotoDatasu + 1 must exist before it is written; a target of 10 rows with a
            ' bound of 10 widens every DFS array to 11.
            If MaxGroupgotoDatasu < GroupgotoDatasu(ListBox3.SelectedIndex + 1) + 1 Then
                MaxGroupgotoDatasu = GroupgotoDatasu(ListBox3.SelectedIndex + 1) + 1
                ReDim Preserve DFSDataFullPathData(DefoltArrysu, MaxGroupgotoDatasu)       '実行ファイル名（フルパス名）
                ReDim Preserve DFSDataLastUsedDay(DefoltArrysu, MaxGroupgotoDatasu)    '最終起動使用日時
                ReDim Preserve DFSDataEntryDay(DefoltArrysu, MaxGroupgotoDatasu)     '登録年月日
                ReDim Preserve DFSDataTitle(DefoltArrysu, MaxGroupgotoDatasu)        'タイトル名
                ReDim Preserve DFSDataMarkONoff(DefoltArrysu, MaxGroupgotoDatasu)       '表示カラーONOFF
            End If
            movgoalGupsu = ListBox3.SelectedIndex
            ' Working bottom-up, rows 2 to 4 moved into a group holding 3 entries land as row 4 in
            ' slot 4, row 3 in slot 5 and row 2 in slot 6, so the moved rows arrive in reverse
            ' order.
            DFSDataFullPathData(movgoalGupsu + 1, GroupgotoDatasu(movgoalGupsu + 1) + 1) = DataGridView1("FullPathFileName", i).Value
            DFSDataLastUsedDay(movgoalGupsu + 1, GroupgotoDatasu(movgoalGupsu + 1) + 1) = DataGridView1("LastUsedDay", i).Value
            DFSDataEntryDay(movgoalGupsu + 1, GroupgotoDatasu(movgoalGupsu + 1) + 1) = DataGridView1("EntryDay", i).Value
            DFSDataTitle(movgoalGupsu + 1, GroupgotoDatasu(movgoalGupsu + 1) + 1) = DataGridView1("TitleName", i).Value
            DFSDataMarkONoff(movgoalGupsu + 1, GroupgotoDatasu(movgoalGupsu + 1) + 1) = False
            DataGridView1.Rows.RemoveAt(i)
            'データストック配列の準備
            GroupgotoDatasu(movgoalGupsu + 1) += 1
            GroupgotoDatasu(ToolStripComboBox1.SelectedIndex + 1) = DataGridView1.Rows.Count
        Next
        On Error Resume Next
        ' The target group's saved current row is set to the start of the span; errors are
        ' ignored.
        GroupselectGyo(ListBox3.SelectedIndex + 1) = StartRowIndex
        GroupBox1.Visible = False
        グループ毎データを配列に()
    End Sub


    Private Sub ListBox3_MouseEnter(sender As Object, e As EventArgs) Handles ListBox3.MouseEnter
        Label1.Text = "Shiftキーを押しながら移動先グループ名を(クリック or Enter）してください。　　右クリックでキャンセル"
        Label1.Visible = True
    End Sub

    ''' <summary>
    ''' Each mouse-up refreshes the span that DataMoveToGroup will move.
    ''' </summary>
    Private Sub DataGridView1_MouseUp(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseUp
        StartRowIndex = DataGridView1.Rows.GetFirstRow(DataGridViewElementStates.Selected)
        EndRowIndex = DataGridView1.Rows.GetLastRow(DataGridViewElementStates.Selected)
    End Sub
    Private Sub 他グループへの移動ToolStripMenuItem_MouseEnter(sender As Object, e As EventArgs) Handles 他グループへの移動ToolStripMenuItem.MouseEnter
        他グループへの移動ToolStripMenuItem.ForeColor = Color.MediumBlue
    End Sub

    Private Sub 他グループへの移動ToolStripMenuItem_MouseLeave(sender As Object, e As EventArgs) Handles 他グループへの移動ToolStripMenuItem.MouseLeave
        他グループへの移動ToolStripMenuItem.ForeColor = Color.White
    End Sub

    ''' <summary>
    ''' Keeps the shown group's count and positions current on every click; with no current row, the
    ''' error skips the rest.
    ''' </summary>
    Private Sub DataGridView1_Click(sender As Object, e As EventArgs) Handles DataGridView1.Click
        'Mouse Clickしたときの内容更新  
        On Error GoTo L0
        GroupgotoDatasu(ToolStripComboBox1.SelectedIndex + 1) = DataGridView1.Rows.Count
        GroupselectGyo(ToolStripComboBox1.SelectedIndex + 1) = DataGridView1.CurrentRow.Index
        GroupselectTopgyo(ToolStripComboBox1.SelectedIndex + 1) = DataGridView1.FirstDisplayedScrollingRowIndex
L0:
    End Sub

    Private Sub TextBox1_MouseEnter(sender As Object, e As EventArgs) Handles TextBox1.MouseEnter
        Label1.Text = "ここに新グループ名を入力" & vbCrLf & "移動先グループ名を入力後，Shiftキーを押しながら（Enterキー or 左クリック）　　　　右クリックでキャンセル"
        Label1.Visible = True
    End Sub

    Private Sub TextBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles TextBox1.MouseDown
        If e.Button = MouseButtons.Right Then
            GroupBox1.Visible = False
        ElseIf e.Button = MouseButtons.Left And Control.ModifierKeys = Keys.Shift Then
            MoveWithText1()
        End If
    End Sub
    ''' <summary>
    ''' Moves the rows to the group typed in TextBox1. An existing name is looked up in ListBox3,
    ''' and an unknown name can become a new last group, added to the combo and to ListBox3 at the
    ''' same position so the indices stay aligned.
    ''' </summary>
    Private Sub MoveWithText1()
        If TextBox1.Text = "" Then
            Exit Sub
        Else
            If ListBox3.Items.IndexOf(TextBox1.Text) < 0 Then
                Dim result As MsgBoxResult = MsgBox("移動先グループがありません。" & vbCrLf & "新しいグループを作って移動させますか。 ", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "新グループを作成して移動")
                If result = MsgBoxResult.Yes Then
                    ToolStripComboBox1.Items.Add(TextBox1.Text)
                    NewGroupAdd()
                    ListBox3.Items.Add(TextBox1.Text)
                    ListBox3.SelectedIndex = ListBox3.Items.IndexOf(TextBox1.Text)
                    DataMoveToGroup()
                    Exit Sub
                End If
            ElseIf ListBox3.Items.IndexOf(TextBox1.Text) >= 0 Then
                ListBox3.SelectedIndex = ListBox3.Items.IndexOf(TextBox1.Text)
                If ToolStripComboBox1.SelectedIndex = ListBox3.SelectedIndex Then
                    MsgBox("移動元グループと移動先グループが同じです")
                Else
                    DataMoveToGroup()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Prepares slots for the group just added as the last item; past DefoltArrysu the group slots
    ''' are enlarged first.
    ''' </summary>
    Private Sub NewGroupAdd()
        ' After this check GroupColumnWidth has a slot for the new group's number, so the default
        ' widths below can be written there.
        If ToolStripComboBox1.Items.Count > DefoltArrysu Then グループ枠の追加()
        GroupColumnWidth(ToolStripComboBox1.Items.Count, 0) = DataGridView1.Width * 0.25  '初期値　一応の設定
        GroupColumnWidth(ToolStripComboBox1.Items.Count, 1) = DataGridView1.Width * 0.5   '初期値　一応の設定
        GroupColumnWidth(ToolStripComboBox1.Items.Count, 2) = DataGridView1.Width * 0.13   '初期値　一応の設定
        GroupColumnWidth(ToolStripComboBox1.Items.Count, 3) = DataGridView1.Width * 0.12   '初期値　一応の設定
        列幅記録()
        ReDim Preserve GroupgotoDatasu(ToolStripComboBox1.Items.Count) 'データマックス数も最近追加されたグループのデータMAX数が入る配列として
        'データストック配列の準備
        ReDim Preserve GroupselectGyo(ToolStripComboBox1.Items.Count)  'データマックス数も最近追加されたグループのデータMAX数が入る配列として
        ReDim Preserve GroupselectTopgyo(ToolStripComboBox1.Items.Count)
        DataFileStockerGroupsu = ToolStripComboBox1.Items.Count
    End Sub

    ''' <summary>
    ''' Five more group slots. ReDim Preserve cannot grow the group dimension, so each array is
    ''' copied into a larger one. Array.Copy runs through a two-dimensional array row by row, and
    ''' the row dimension stays the same, so every (group, row) keeps its place. An array not made
    ''' yet stays so.
    ''' </summary>
    Private Sub グループ枠の追加()
        DefoltArrysu += 5
        GroupColumnWidth = グループ枠を広げる(GroupColumnWidth)
        DFSDataTitle = グループ枠を広げる(DFSDataTitle)
        DFSDataFullPathData = グループ枠を広げる(DFSDataFullPathData)
        DFSDataLastUsedDay = グループ枠を広げる(DFSDataLastUsedDay)
        DFSDataEntryDay = グループ枠を広げる(DFSDataEntryDay)
        DFSDataMarkONoff = グループ枠を広げる(DFSDataMarkONoff)
    End Sub

    Private Function グループ枠を広げる(Of T)(a As T(,)) As T(,)
        ' An array not yet allocated stays Nothing, and later ReDim Preserve calls create it.
        If a Is Nothing Then Return Nothing
        ' Keeps the row bound and takes the new group bound: a(5, 10) holds 6 × 11 = 66 elements,
        ' which fill groups 0 to 5 of b(10, 10), and groups 6 to 10 start empty.
        Dim b(DefoltArrysu, a.GetUpperBound(1)) As T
        Array.Copy(a, b, a.Length)
        Return b
    End Function

    Private Sub レコード行追加CtrlSpaceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles レコード行追加CtrlSpaceToolStripMenuItem.Click
        行追加()
    End Sub

    ''' <summary>
    ''' Shift+right-click edits the clicked cell in place and tints the grid's default cells yellow
    ''' until Enter sets them to PaleGreen.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseDown
        If e.Button = MouseButtons.Right And Control.ModifierKeys = Keys.Shift Then
            DataGridView1.BeginEdit(True)
            DataGridView1.DefaultCellStyle.BackColor = Color.Yellow
        End If
    End Sub

    ''' <summary>
    ''' The menu only forwards the call; confirmation happens in グループの削除.
    ''' </summary>
    Private Sub グループの削除ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles グループの削除ToolStripMenuItem.Click
        グループの削除()
    End Sub

    Private Sub 直接追加入力ToolStripMenuItem1_MouseEnter(sender As Object, e As EventArgs) Handles 直接追加入力ToolStripMenuItem1.MouseEnter
        Label1.Text = "エクスプローラ等からのドロップダウンが便利です"
        Label1.Visible = True
    End Sub

    Private Sub 直接追加入力ToolStripMenuItem1_MouseLeave(sender As Object, e As EventArgs) Handles 直接追加入力ToolStripMenuItem1.MouseLeave
        Label1.Visible = False
    End Sub

    Private Sub ToolStripComboBox1_MouseLeave(sender As Object, e As EventArgs) Handles ToolStripComboBox1.MouseLeave
        Label1.Visible = False
    End Sub

    Private Sub ListBox1_MouseLeave(sender As Object, e As EventArgs) Handles ListBox1.MouseLeave
        Label1.Visible = False
    End Sub
    Private Sub TextBox1_MouseLeave(sender As Object, e As EventArgs) Handles TextBox1.MouseLeave
        Label1.Visible = False
    End Sub

    ''' <summary>
    ''' Adds an empty row with the caret in its title cell, stamps the entry date and marks the data
    ''' as changed. The count and arrays follow at the next グループ毎データを配列に call, which KeyDown makes
    ''' after Ctrl+Space.
    ''' </summary>
    Private Sub 行追加()
        DataGridView1.Rows.Add(1)
        DataGridView1.CurrentCell = DataGridView1("TitleName", DataGridView1.Rows.Count - 1)
        DataGridView1.BeginEdit(True)
        DataGridView1("LastUsedDay", DataGridView1.Rows.Count - 1).Value = Nothing
        DataGridView1("EntryDay", DataGridView1.Rows.Count - 1).Value = Now
        StockFileDataChange = True
    End Sub

    ''' <summary>
    ''' The full-path entry menu is enabled only while the caret is on a path cell (column 1)
    ''' holding nothing or an empty string; an error, such as there being no current cell, leaves
    ''' the menu as it was.
    ''' </summary>
    Private Sub DataGridView1_CurrentCellChanged(sender As Object, e As EventArgs) Handles DataGridView1.CurrentCellChanged
        On Error GoTo L0
        If DataGridView1.CurrentCell.ColumnIndex = 1 And DataGridView1.CurrentCell.Value = Nothing Then
            フルパスファイルデータ入力ToolStripMenuItem.Enabled = True
        Else
            フルパスファイルデータ入力ToolStripMenuItem.Enabled = False
        End If
L0:
    End Sub

    ''' <summary>
    ''' After an edit that leaves the path cell empty, the full-path entry menu is enabled again.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        If DataGridView1.CurrentCell.ColumnIndex = 1 And DataGridView1.CurrentCell.Value = Nothing Then
            フルパスファイルデータ入力ToolStripMenuItem.Enabled = True
        End If

    End Sub

End Class

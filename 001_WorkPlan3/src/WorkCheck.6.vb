' Opens linked files and web pages, handles mouse actions on the project grid, enters dates,
' restores deleted records, saves data and copies the grid to the clipboard. Rows in DataGridView1
' are keyed by their dataserialnumber column; that serial, held in CDSN, indexes shared arrays
' such as wp3FileData, wp3Bikoran, wp3Syoribi and WP3DelKill, and RR holds the current row as a
' 1-based number. A row's linked files are stored as one comma-joined string, split into ListBox1
' for display and joined back by 作業ファイル更新 after an edit. Edits set wp3datachange, which the
' overwrite-save menu clears after writing everything. DateTimePicker1.Tag tells its CloseUp
' handler whether a picked date goes to TextBox4 or into the grid.
Option Explicit On

Imports System.Data
Imports System.Data.DataSet
Imports Microsoft.Win32
Imports System.Drawing.Font
Imports System.Text.Encoding
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window
Imports System.IO.File
Imports System.IO
Imports System.Runtime.CompilerServices

Partial Public Class WorkCheck

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens TargetFile, which is either a web address or a file path. When a file is missing, the
    ''' user can search for it, and FromControlDiscriminatFlag ("よく使う", "PJFile" or "FileStocker")
    ''' decides which stored list gets the file found. The cursor is not reset on the web-address
    ''' and launch paths, so callers such as ListBox1_DoubleClick set it back to Default.
    ''' </summary>
    Public Sub 関連プログラム起動(ByVal TargetFile, ByVal FromControlDiscriminatFlag)
        Cursor = Cursors.AppStarting
        If Not TargetFile = Nothing Then
            If TargetFile.IndexOf("http://") = 0 Or TargetFile.IndexOf("https://") = 0 Then
                If Not System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable() Then
                    Enabled = True
                    MsgBox("ネットワークに接続されていません。" + System.Environment.NewLine + "ネットワーク接続を確認してから行ってください。", vbExclamation)
                    Exit Sub
                Else
                    Try
                        ' The address is handed to the shell, which opens it with the default
                        ' handler; any failure is reported as a bad URL.
                        Process.Start(TargetFile)
                    Catch ex As Exception
                        MsgBox("正しいURLを入力してください。")
                    End Try
                End If
            Else
                Dim TF As String = System.IO.Path.GetFileName(TargetFile)
                Dim TargetPath As String = System.IO.Path.GetDirectoryName(TargetFile)
                ' The file must exist and its name must contain a dot, because a name with no
                ' extension has no associated program for the shell to run.
                If Not (FileSagasi(TargetPath, TF) = Nothing Or InStr(TF, ".") = 0) Then 'ファイル有り 
                    With Process1.StartInfo
                        .UseShellExecute = True
                        .FileName = TargetFile
                        ' UseShellExecute lets a document open in whatever program is associated
                        ' with its extension, not just executables.
                        .WindowStyle = ProcessWindowStyle.Normal '最小化にはしない
                    End With
                    ' プロセスが終了したときに、Exitedイベントを発生させる
                    Process1.EnableRaisingEvents = True
                    Process1.Start()
                    Exit Sub
                Else
                    MsgBox("ファイルは移動or削除された等により指定場所にはありません！" +
                          System.Environment.NewLine + "他の場所を指定してください。" +
                          System.Environment.NewLine +
                          System.Environment.NewLine + "ファイルは、接続されていない外部記憶装置にあるのかもしれません！！" +
                          System.Environment.NewLine +
                          System.Environment.NewLine + "または、実行可能ファイルに関連づけられていないか、" +
                          "拡張子が設定されていないことが考えられます。" +
                          System.Environment.NewLine + " ファイルが見つかりまへんのどす" + "　" + "(~.~;)", vbExclamation)
                    ' The search dialog is offered only after the not-found message, and only Yes
                    ' leads to repairing the stored entry.
                    If MsgBox("ファイル検索をしますか ?", vbQuestion + vbYesNo, "データファイル検索") = MsgBoxResult.Yes Then
                        If FromControlDiscriminatFlag = "よく使う" Then
                            修正ターゲット = "よく使う"
                            ' Each branch records the bare file name as the search key. PJFile and
                            ' FileStocker also save the row index to be corrected once the dialog
                            ' closes.
                            KensakuFile = My.Computer.FileSystem.GetName(TargetFile)
                        ElseIf FromControlDiscriminatFlag = "PJFile" Then
                            修正ターゲット = "PJFile"
                            KensakuFile = My.Computer.FileSystem.GetName(TargetFile)
                            KensakuFileIndex = ListBox1.Items.IndexOf(KensakuFile)
                        ElseIf FromControlDiscriminatFlag = "FileStocker" Then
                            修正ターゲット = "FileStocker"
                            KensakuFile = My.Computer.FileSystem.GetName(TargetFile)
                            ' KensakuFileIndex is taken from the stock grid's current row, so that
                            ' row must stay current while the search dialog is open.
                            KensakuFileIndex = DataFileStock.DataGridView1.CurrentRow.Index
                            StockFileDataChange = True
                        End If
                        ' The dialog is modal, so the write-back below runs only after it closes,
                        ' using whatever KensakuFile and 修正ターゲット then hold.
                        WpFileKensaku.ShowDialog()
                        If 修正ターゲット = "よく使う" Then
                            MsgBox("ファイル登録修正を行い終了します。", vbExclamation)
                            If AppFile = "App" Then
                                ' Splits the comma list, replaces the entry at ListBox4's selected
                                ' position and joins it again. For example "a,b,c" with index 1
                                ' and new file "x" becomes "a,x,c". The rejoin runs up to
                                ' ListBox4.Items.Count, so the list must have at least that many
                                ' entries.
                                Dim phV As Array = Split(UseAppPathandExeFileName, ",")
                                phV(ListBox4.SelectedIndex) = KensakuFile
                                UseAppPathandExeFileName = phV(0)
                                For I = 1 To ListBox4.Items.Count - 1
                                    UseAppPathandExeFileName = UseAppPathandExeFileName + "," & phV(I)
                                Next
                            ElseIf AppFile = "DataFile" Then
                                Dim phV As Array = Split(UseDataFilePathandName, ",")
                                phV(ListBox4.SelectedIndex) = KensakuFile
                                UseDataFilePathandName = phV(0)
                                For I = 1 To ListBox4.Items.Count - 1
                                    UseDataFilePathandName = UseDataFilePathandName + "," & phV(I)
                                Next
                            End If
                        ElseIf 修正ターゲット = "PJFile" Then
                            MsgBox("ファイル登録修正を行い終了します。", vbExclamation)
                            ' Replaces the selected linked file, then 作業ファイル更新 writes the whole
                            ' ListBox1 list back into wp3FileData for the current serial.
                            ListBox1.Items.Item(ListBox1.SelectedIndex) = KensakuFile
                            作業ファイル更新()
                        ElseIf 修正ターゲット = "FileStocker" Then
                            MsgBox("ファイル登録修正を行い終了します。", vbExclamation)
                            DataFileStock.DataGridView1.Item("FullPathFileName", KensakuFileIndex).Value = KensakuFile
                        End If
                        ' Clearing the search state keeps the next call from rewriting an old
                        ' target. wp3datachange marks the data as needing a save.
                        KensakuFile = Nothing
                        修正ターゲット = Nothing
                        KensakuFileIndex = 0
                        wp3datachange = True
                    End If
                    ' Clears any error left by the steps above, because callers run with On Error
                    ' Resume Next.
                    Err.Clear()
                    KensakuFile = Nothing
                    Cursor = Cursors.Default
                    Exit Sub
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Joins the folder and name with a backslash and returns that full path if the file exists,
    ''' otherwise Nothing. With no folder part the path starts with "\", so it resolves from the
    ''' drive root.
    ''' </summary>
    Private Function FileSagasi(ByVal TargetPath As String, ByVal TF As String) As String
        Dim p As String = TargetPath
        Dim FH As String
        Dim f As String = TF
        Dim FullPath As String = p + "\" + f
        If My.Computer.FileSystem.FileExists(FullPath) Then
            FH = FullPath
        Else
            FH = Nothing
        End If
        Return FH
    End Function
    ''' <summary>
    ''' Shows the remarks and linked files of the grid's current row. If there is no current row,
    ''' the read below fails silently, CDSN stays 0 and the panel is left empty.
    ''' </summary>
    Private Sub 備考欄とデータファイル表示()
        TextBox1.Text = Nothing
        TextBox2.Text = Nothing
        ListBox1.Items.Clear()
        Button19.Visible = False
        On Error Resume Next
        CDSN = 0
        CDSN = DataGridView1.Item("dataserialnumber", DataGridView1.CurrentRow.Index).Value
        If CDSN = 0 Then
            Exit Sub
        End If
        On Error Resume Next
        TextBox1.Text = wp3Bikoran(CDSN)
        ' A row with no linked files exits here, so ListBox1 stays empty and TextBox2 stays blank.
        If wp3FileData(CDSN) = "" Then
            Exit Sub
        End If

        ' The stored string is "file1,file2,..."; each part becomes one list item and the first
        ' one is previewed in TextBox2. This is the reverse of the join in 作業ファイル更新.
        Dim phV As Array = Split(wp3FileData(CDSN), ",")
        'ListBox1の表示
        ListBox1.Items.AddRange(phV)
        TextBox2.Text = ListBox1.Items(0)
    End Sub
    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        If ListBox1.Items.Count = 0 Then
            Exit Sub
        End If
        Button19.Visible = False
        ' The "PJFile" flag means that if the file is missing, a search result replaces this
        ' ListBox1 entry.
        Dim TargetF As String = ListBox1.Items.Item(ListBox1.SelectedIndex)
        Dim FCDF = "PJFile"
        関連プログラム起動(TargetF, FCDF)
        Cursor = Cursors.Default
        DataGridView1.Select()
    End Sub
    ''' <summary>
    ''' Rebuilds the comma-joined file string from ListBox1 and stores it under the current CDSN.
    ''' For example the items a, b, c give "a,b,c", and an empty list stores Nothing, which clears
    ''' the row's files.
    ''' </summary>
    Public Sub 作業ファイル更新()
        Dim phV As String
        phV = Nothing
        If ListBox1.Items.Count = 0 Then
            phV = Nothing
        ElseIf ListBox1.Items.Count = 1 Then
            phV = ListBox1.Items(0)
        ElseIf ListBox1.Items.Count > 1 Then
            For I = 0 To ListBox1.Items.Count - 2
                phV = phV & ListBox1.Items(I) & ","
            Next
            phV += ListBox1.Items(ListBox1.Items.Count - 1)
        End If
        wp3FileData(CDSN) = phV
        wp3datachange = True
    End Sub
    Private Sub DataGridView1_CellMouseDown(ByVal sender As Object,
          ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown
        ' Does nothing while no project data is loaded.
        If zenwpdatasu = 0 Or DataGridView1.Rows.Count = 0 Then
            Exit Sub
        End If
        On Error Resume Next '不定表示時対応用
        ' Clicks on a header give a row index of -1, and the resulting error is ignored.
        DataGridView1.CurrentCell = DataGridView1.Item(0, e.RowIndex)
        CurrentColumn = e.ColumnIndex
        On Error GoTo 0
        ' A click while the date panel is open only closes it and records the row, so a second
        ' click is needed to act on the row.
        If GroupBox1.Visible = True Then
            GroupBox1.Visible = False
            RR = e.RowIndex + 1
            Exit Sub
        End If
        ' Clicking a different row first saves the row being left (except in Hyozimode 5, the
        ' deleted-data view, or when no row was current) and then reloads the side panels for the
        ' new row.
        If (RR <> e.RowIndex + 1) And e.RowIndex > -1 Then
            DataGridView1.ImeMode = ImeMode.Off
            SelectedRowIndex = e.RowIndex
            ListBox1.Items.Clear()
            TextBox1.Text = Nothing
            TextBox2.Text = Nothing
            If Hyozimode <> 5 And RR > 0 Then
                CurrentRowEntry()
            End If
            ' Mono moves the current cell before this event (Windows after it), so the remarks and
            ' files that CurrentCellChanged showed for the new row were just cleared.
            備考欄とデータファイル表示()

        ElseIf RR = e.RowIndex + 1 Then
            ' A left click on the date column of the current row, which is column 4, or column 2
            ' in Hyozimode 2, opens the date panel beside that row.
            If e.Button = MouseButtons.Left And
       ((Hyozimode <> 2 And e.ColumnIndex = 4) Or (Hyozimode = 2 And e.ColumnIndex = 2)) Then
                DateTimePicker1.Tag = 5
                ' Places the panel using the row's on-screen position. For example RR=5, first
                ' displayed row 2, row height 22 and grid top 40 give (5-2)*22+40 = 106.
                GroupBox1.Top = (RR - DataGridView1.FirstDisplayedScrollingRowIndex) * DataGridView1.CurrentRow.Height + DataGridView1.Top
                GroupBox1.Left = DataGridView1.Left + DataGridView1.Width - 220
                GroupBox1.Visible = True
                GroupBox1.Select()
                SelectedRowIndex = RR - 1
                Exit Sub

            ElseIf e.Button = MouseButtons.Right AndAlso Control.ModifierKeys = Keys.None And
               ((Hyozimode <> 2 And e.ColumnIndex = 4) Or (Hyozimode = 2 And e.ColumnIndex = 2)) Then
                GroupBox1.Visible = False
                If Hyozimode <> 2 Then
                    CurrentColumn = 4
                Else
                    CurrentColumn = 2
                End If
                ' A plain right click on the date column opens the date picker itself. The picker
                ' starts from the first 10 characters of the cell, which is the date without the
                ' "済" suffix, or from today when the cell is empty.
                DataGridView1.CurrentCell = DataGridView1.Item(CurrentColumn, RR - 1)
                If DataGridView1.CurrentCell.Value <> Nothing Then
                    DateTimePicker1.Value = CDate(Mid(DataGridView1.Item(CurrentColumn, RR - 1).Value, 1, 10))
                Else
                    DateTimePicker1.Value = Today
                End If
                DateTimePicker1.Tag = 5
                DateTimePicker1.Select()
                Exit Sub

            ElseIf e.Button = MouseButtons.Right And
               Control.ModifierKeys = Keys.Shift Then
                ' Shift+right click switches to cell selection so that a single cell can be edited
                ' directly.
                DataGridView1.SelectionMode = DataGridViewSelectionMode.CellSelect
                Dim SelectedColumnindex As Integer = e.ColumnIndex
                DataGridView1.Item(e.ColumnIndex, e.RowIndex).Selected = True
                セル直接編集(SelectedColumnindex)
            ElseIf e.Button = MouseButtons.Right And
             Control.ModifierKeys = Keys.Control And Hyozimode <> 5 Then
                ' Ctrl+right click and Alt+right click both load the row's serial, row number and
                ' project index before opening the quick-input dialog. The dialog's title selects
                ' edit mode or copy-and-add mode.
                CDSN = DataGridView1.Item("dataserialnumber", e.RowIndex).Value
                RR = e.RowIndex + 1
                CurrentPJindex = DataGridView1.Item("PJIndex", e.RowIndex).Value
                Wp3QuickInput.Text = "Data 編集"
                Wp3QuickInput.ShowDialog()

            ElseIf e.Button = MouseButtons.Right And
             Control.ModifierKeys = Keys.Alt And Hyozimode <> 5 Then
                CDSN = DataGridView1.Item("dataserialnumber", e.RowIndex).Value
                RR = e.RowIndex + 1
                CurrentPJindex = DataGridView1.Item("PJIndex", e.RowIndex).Value
                Wp3QuickInput.Text = "RowDataをCopyして追加"
                Wp3QuickInput.ShowDialog()
            End If
        End If
        ' Reached only on paths that did not exit early. It remembers the clicked row and the
        ' scroll position for the next click.
        RR = e.RowIndex + 1
        HyoziTop = DataGridView1.FirstDisplayedScrollingRowIndex

    End Sub

    Private Sub DataGridView1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.MouseEnter
        ' With no data loaded, the label points the user to data entry instead of showing key
        ' help.
        If zenwpdatasu = 0 Then
            Label9.Text = "************ メニュー「画面選択」→「プロジェクトデータ入力」をクリックし,データ入力に進んでください。***************"
            Label9.Visible = True
            Exit Sub
        End If
        If zenwpdatasu > 0 Then
            ' Hyozimode 2 matches no branch, so the label keeps whatever it last showed.
            If Hyozimode < 4 And Hyozimode <> 2 Then
                Label9.Text =
            "RowData編集=>Ctrl+右Click　　RowDataをコピーして追加=>Alt+右クリック　　" +
            "セル編集=>Shift+右Click　　Mark設定/解除=>Shit+M" + vbCrLf +
            "Ctrl+Insert(or Enter)=>QuickDataInput　  ダブルクリック=>データ入力 　  " +
            "Shift+Delete=>削除　　Tab=>次Project　　Space=>Mark行移動"
                Label9.Visible = True
            ElseIf Hyozimode = 4 Then
                Label9.Text = "作業予定日ヘッダーのクリックでソートできます"
                Label9.Visible = True
            ElseIf Hyozimode = 5 Then
                ' In the deleted-data view, the restore hint appears only once rows are selected.
                If DataGridView1.SelectedRows.Count > 0 Then
                    Label9.Text = "範囲指定後，左上の「Data復活」をクリックしてデータを復活できます。"
                    Label9.Visible = True
                Else
                    Label9.Visible = False
                    Label9.Text = ""
                End If
            End If
        End If
    End Sub
    Private Sub 次のプロジェクトへTabキーToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 次のプロジェクトへTabキーToolStripMenuItem.Click
        NextPJ()
    End Sub
    Private Sub 表の最後にEndキーToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 表の最後にEndキーToolStripMenuItem.Click
        If DataGridView1.Rows.Count = 0 Then
            Exit Sub
        End If

        ' Jumps to the last row and updates the same shared state that a click would set: serial,
        ' 1-based row number and project index.
        CDSN = DataGridView1.Item("dataserialnumber", DataGridView1.Rows.Count - 1).Value
        RR = DataGridView1.Rows.Count
        CurrentPJindex = DataGridView1.Item("PJIndex", DataGridView1.Rows.Count - 1).Value
        DataGridView1.CurrentCell = DataGridView1.Item(0, DataGridView1.Rows.Count - 1)
        Label3.Text = "Row= " + DataGridView1.Rows.Count.ToString
    End Sub

    Private Sub マーク行へSpaceキーToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles マーク行へSpaceキーToolStripMenuItem.Click
        ToMarkRow()
    End Sub
    Private Sub 月別カレンダー表示ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 月別カレンダー表示ToolStripMenuItem.Click

        Cursor = Cursors.AppStarting
        ' Both calendar forms are detached from this form first, and the one matching 表示形式 is then
        ' shown, opening on today's date.
        RemoveOwnedForm(月別表示カレンダー)
        RemoveOwnedForm(一覧表形式Calendar)
        TargetYMDserial = Today
        If 表示形式 = "Calendar" Then
            月別表示カレンダー.Show()
        Else
            一覧表形式Calendar.Show()
        End If
        Cursor = Cursors.Default
    End Sub

    Private Sub 過去年ＰＪ参照ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 過去年ＰＪ参照ToolStripMenuItem.Click
        過去年参照.Show()
    End Sub

    ''' <summary>
    ''' Restores the selected rows in the deleted-data view. It clears their deleted marks, removes
    ''' them from the view, rebuilds the project list and the year's data, and falls back to
    ''' Hyozimode 1 if no deleted rows remain.
    ''' </summary>
    Private Sub 削除データ復活()
        If DataGridView1.Rows.Count = 0 Then
            Exit Sub
        End If
        Dim Result As MsgBoxResult
        Dim Idx As Integer = 0
        Result = MsgBox("このデータを復活させますか" + System.Environment.NewLine +
                        System.Environment.NewLine + "復活させた場合，このプロジェクトの月ごと表示" + System.Environment.NewLine +
                        "（カレンダー表示）のフォントは初期化されます。",
                        vbQuestion + vbYesNo, "データ復活の確認")
        If Result = MsgBoxResult.Yes Then
            ' StartRowIndex and EndRowIndex are shared fields, so they are also the row range that
            ' 各行表示後Clipboardへ copies later.
            StartRowIndex = DataGridView1.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            EndRowIndex = DataGridView1.Rows.GetLastRow(DataGridViewElementStates.Selected)
            Label15.Text = StartRowIndex.ToString + "～" + EndRowIndex.ToString
            ' Clearing WP3DelKill for each selected serial marks the data as restored; unselected
            ' rows in between (Ctrl+click) are skipped. Idx is left holding the last row's serial.
            For I = StartRowIndex To EndRowIndex
                If Not DataGridView1.Rows(I).Selected Then Continue For
                Idx = DataGridView1.Item("dataserialnumber", I).Value
                WP3DelKill(Idx) = ""
            Next

            DataGridView1.AllowUserToDeleteRows = True
            ' Each restored row is removed from the bottom up, so the lower indices stay valid.
            For I = EndRowIndex To StartRowIndex Step -1
                If WP3DelKill(DataGridView1.Item("dataserialnumber", I).Value) <> "" Then Continue For
                ' The last remaining row is removed with Rows.Clear instead of RemoveAt.
                If DataGridView1.Rows.Count = 1 Then
                    DataGridView1.Rows.Clear()
                Else
                    DataGridView1.Rows.RemoveAt(I)
                End If
            Next
            DataGridView1.AllowUserToDeleteRows = False
            プロジェクト種類()
            表示対象年データ抽出()
            If DataGridView1.Rows.Count = 0 Then
                Label2.Text = "Projects= 0"
                Label3.Text = "Row= 0"
                Label4.Text = "Total= 0"
                MsgBox("削除時保存データがありません")
                Hyozimode = 1
                各HyoziMode毎に表示()
                wp3datachange = True
            Else
                On Error Resume Next
                データ数等表示()
                wp3datachange = True
                ' MotoCdsn receives the serial of the last restored row. When nothing was selected
                ' it is 0.
                MotoCdsn = Idx
            End If
        End If
    End Sub

    Private Sub ファイル検索ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ファイル検索ToolStripMenuItem1.Click
        WpFileKensaku.ShowDialog()
    End Sub
    Private Sub マーク行設定解除ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles マーク行設定解除ToolStripMenuItem.Click
        マーク行設定解除()
    End Sub
    Private Sub DateTimePicker1_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.CloseUp

        ' Tag 1 or 3 sends the picked date to TextBox4. Tag 5, set by the grid click handler,
        ' writes it into the grid's date cell.
        If DateTimePicker1.Tag = 1 Or DateTimePicker1.Tag = 3 Then 'CallFrom
            TextBox4.Text = DateTimePicker1.Value.ToShortDateString
            TextBox4.Select()
        ElseIf DateTimePicker1.Tag() = 5 Then
            ' The old cell value is kept in the cell's Tag, and the new value is the short date
            ' followed by "済". The right-click path reads back 10 characters, so it assumes a
            ' 10-character short date format.
            DataGridView1.Item(CurrentColumn, DataGridView1.CurrentRow.Index).Tag = DataGridView1.Item(CurrentColumn, DataGridView1.CurrentRow.Index).Value
            DataGridView1.Item(CurrentColumn, DataGridView1.CurrentRow.Index).Value =
             DateTimePicker1.Value.ToShortDateString + "済"
            CDSN = DataGridView1.Item("dataserialnumber", DataGridView1.CurrentRow.Index).Value
            CurrentPJindex = DataGridView1.Item("PJIndex", DataGridView1.CurrentRow.Index).Value
            ' The marked date is stored under the row's serial, and the data is flagged as
            ' changed.
            wp3Syoribi(CDSN) = DataGridView1.Item(CurrentColumn, DataGridView1.CurrentRow.Index).Value
            wp3datachange = True
            DateEdit = False
            DataGridView1.Select()
        End If
    End Sub

    Private Sub DateTimePicker1_Gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.GotFocus
        On Error Resume Next
        ' Starts from the date in TextBox4 when it parses; otherwise the error is ignored and the
        ' current value is kept. F4 then drops the calendar down, so closing it fires CloseUp.
        DateTimePicker1.Value = CDate(TextBox4.Text)
        SendKeys.Send("{F4}")
    End Sub
    Private Sub データファイル上書保存ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles データファイル上書保存ToolStripMenuItem.Click
        ' Writes the registry, settings and project data. Image data is written only when an image
        ' folder is set, and its errors are ignored. The stock file comes next, and only after all
        ' of these are the change flags cleared.
        RegistrySet()
        各種設定及びＰＪデータ記録()
        On Error Resume Next
        If ImgFolder IsNot Nothing AndAlso ImgFolder.Length > 0 Then
            Wp3ImageDataPF書込()
        End If
        On Error GoTo 0
        StockDataFile書込()
        wp3datachange = False
        設定データ変更有り = False
        登録Imgデータの変更 = False
        StockFileDataChange = False
        MsgBox("データファイルの上書保存が終了しました。")
    End Sub
    Private Sub カレントデータファイルのバックアップToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles カレントデータファイルのバックアップToolStripMenuItem.Click
        ' Saves everything except image data before making the backup, and clears only
        ' wp3datachange.
        RegistrySet()
        各種設定及びＰＪデータ記録()
        StockDataFile書込()
        wp3datachange = False
        WP3backupfile()
    End Sub
    Private Sub 各行表示後Clipboardへ()
        StartCol = 0
        EndCol = DataGridView1.ColumnCount - 1
        ' "全行出力" copies the whole grid. Otherwise the grid is redisplayed one entry per row and
        ' columns StartCol to EndCol of rows StartRowIndex to EndRowIndex are selected.
        If 出力範囲 = "全行出力" Then
            DataGridView1.SelectAll()
        Else
            ' If per-row display is already on, the existing selection is copied as it is.
            If 各行表示 = False Then
                各行表示 = True
                各HyoziMode毎に表示()
                For Colindex = StartCol To EndCol
                    For RowIndex = StartRowIndex To EndRowIndex
                        DataGridView1.Item(Colindex, RowIndex).Selected = True
                    Next
                Next
            End If
        End If
        ' The selection is copied in the grid's clipboard formats. The display mode is then turned
        ' back off and redrawn.
        Clipboard.SetDataObject(DataGridView1.GetClipboardContent())
        '出力終了後，元に戻す
        各行表示 = False
        各HyoziMode毎に表示()
    End Sub

End Class

' Handles the WorkCheck form's output menus, grid editing events, drag-and-drop of data files,
' registry persistence and backups, all sharing form-level state such as Hyozimode, CDSN, RR,
' CurrentColumn and 出力範囲 with the rest of the class. The output menus set the row or column range
' and 出力範囲, then call the shared output routines, and two of them also start an external program
' through Process1. Grid events keep CDSN, RR and CurrentPJindex in step with the current row,
' while セル直接編集 lays TextBox4 over a cell for in-place editing. RegistrySet writes paths, window
' geometry and per-mode column widths under the current user key, and 定期バックアップ copies the data,
' memo and file-stock files into the backup folder.
Imports System.IO
Partial Public Class WorkCheck
    Inherits System.Windows.Forms.Form

#Region "Menuka"
    'メニュー表示関連
    Private Sub JustCalc選択範囲行出力ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JustCalk選択範囲行出力ToolStripMenuItem.Click
        ' Cancel returns before any state changes; on OK the paste data is built first and the
        ' external program is started afterwards, so the user can paste with Ctrl+V as the prompt
        ' says.
        If MsgBox("Ctrl+V　を押してデータを貼り付けてください。", MsgBoxStyle.Question + MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
            Return
        End If
        Cursor = Cursors.AppStarting
        出力範囲 = "選択範囲出力"
        ' The column range always covers every grid column, 0 to ColumnCount - 1; for example, a
        ' 5-column grid gives 0 to 4. 出力範囲 is already set when 各行表示後Clipboardへ runs.
        StartCol = 0
        EndCol = DataGridView1.ColumnCount - 1
        各行表示後Clipboardへ()

        ' StartInfo is changed in place on the designer's Process1, so these settings stay on that
        ' component, and the other launch handler sets the same fields on the same object.
        Dim psi As System.Diagnostics.ProcessStartInfo = Process1.StartInfo
        ' With shell execution, the bare file name given in FileName is resolved by the shell and
        ' no full path is needed.
        psi.UseShellExecute = True
        psi.FileName = "JustCalc.exe"
        'ウィンドウ表示状態を設定する
        psi.WindowStyle = ProcessWindowStyle.Normal
        '新しいウィンドウを作成しない
        psi.CreateNoWindow = True
        psi.LoadUserProfile = True
        ' The error handler is armed only here, just before Start, so a failing Start jumps to
        ' errorProcess, which shows the not-installed message and resets the cursor.
        On Error GoTo errorProcess
        Process1.EnableRaisingEvents = True
        Process1.Start()
        Exit Sub
errorProcess:
        MsgBox("JustCalcがInstallされていません！")
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Works like the selected-range launch handler, except that 出力範囲 is 全行出力 and
    ''' EnableRaisingEvents is set before the error handler is armed.
    ''' </summary>
    Private Sub JustCalc全行出力ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JustCalk全行出力ToolStripMenuItem1.Click
        If MsgBox("Ctrl+V　を押してデータを貼り付けてください。", MsgBoxStyle.Question + MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
            Return
        End If
        Cursor = Cursors.AppStarting
        出力範囲 = "全行出力"
        StartCol = 0
        EndCol = DataGridView1.ColumnCount - 1
        各行表示後Clipboardへ()

        Dim psi As System.Diagnostics.ProcessStartInfo = Process1.StartInfo
        psi.UseShellExecute = True
        psi.FileName = "JustCalc.exe"
        'ウィンドウ表示状態を設定する
        psi.WindowStyle = ProcessWindowStyle.Normal
        '新しいウィンドウを作成しない
        psi.CreateNoWindow = True
        psi.LoadUserProfile = True
        Process1.EnableRaisingEvents = True
        On Error GoTo errorProcess

        Process1.Start()
        Exit Sub
errorProcess:
        MsgBox("JustCalcがInstallされていません！")
        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Builds the same paste data but starts no program; the user pastes into whatever application
    ''' they have open.
    ''' </summary>
    Private Sub その他選択範囲行出力ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles その他選択範囲行出力ToolStripMenuItem1.Click
        If MsgBox("貼り付けたいアプリを起動後，Ctrl+V　を押してデータを貼り付けてください。", MsgBoxStyle.Question + MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
            Return
        End If
        出力範囲 = "選択範囲出力"
        StartCol = 0
        EndCol = DataGridView1.ColumnCount - 1
        各行表示後Clipboardへ()
    End Sub

    Private Sub その他全行出力ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles その他全行出力ToolStripMenuItem2.Click
        If MsgBox("貼り付けたいアプリを起動後，Ctrl+V　を押してデータを貼り付けてください。", MsgBoxStyle.Question + MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
            Return
        End If
        出力範囲 = "全行出力"
        StartCol = 0
        EndCol = DataGridView1.ColumnCount - 1
        各行表示後Clipboardへ()
    End Sub

    ''' <summary>
    ''' Uses StartRowIndex and EndRowIndex as the selection left them and shows them in Label15
    ''' before 表示そのまま出力 runs; 出力範囲 is only assigned after that call returns.
    ''' </summary>
    Private Sub 選択範囲行出力ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 選択範囲行出力ToolStripMenuItem.Click
        Label15.Text = StartRowIndex & "～" & EndRowIndex
        表示そのまま出力()
        出力範囲 = "選択範囲出力"
    End Sub

    Private Sub 全行出力ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 全行出力ToolStripMenuItem.Click
        ' Resets the row range to the whole grid; for example, 12 rows show as 0～11 in Label15,
        ' and an empty grid gives an EndRowIndex of -1.
        StartRowIndex = 0
        EndRowIndex = DataGridView1.Rows.Count - 1
        Label15.Text = StartRowIndex & "～" & EndRowIndex
        表示そのまま出力()
        出力範囲 = "全行出力"
    End Sub

    Private Sub 全行選択出力ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 全行選択出力ToolStripMenuItem.Click
        ' Same whole-grid range as the full-row handler above, but the output comes from
        ' 作業ファイル名出力.
        StartRowIndex = 0
        EndRowIndex = DataGridView1.Rows.Count - 1
        Label15.Text = StartRowIndex & "～" & EndRowIndex
        作業ファイル名出力()
        出力範囲 = "全行出力"
    End Sub
#End Region

#Region "DataGridView"
    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click
        ' Raises GroupBox3 above any overlapping controls and puts focus on NumericUpDown1, so a
        ' value can be typed at once.
        GroupBox3.Visible = True
        GroupBox3.BringToFront()
        NumericUpDown1.Select()
    End Sub

    Public Sub RegistrySet()
        Dim RegKey As Microsoft.Win32.RegistryKey
        Dim KeyData As Integer
        ' Only in display mode 1 is the top visible row read from the grid; in other modes the
        ' HyoziTop already held is written unchanged.
        If Hyozimode = 1 Then
            HyoziTop = DataGridView1.FirstDisplayedScrollingRowIndex
        End If
        RegKey = Microsoft.Win32.Registry.CurrentUser
        ' CreateSubKey opens the key under HKEY_CURRENT_USER, or creates it if missing, so the
        ' later SetValue calls always have a writable key.
        RegKey = RegKey.CreateSubKey(RegistryKeyName())
        ' SetValue does not accept Nothing, so empty paths are replaced first. In VB, a String
        ' compared with = Nothing is also true when it is empty, so an empty start image is stored
        ' as 指定なし.
        If WP3StartImageFile = Nothing Then WP3StartImageFile = "指定なし"
        If WP3dataBackUpFolder = Nothing Then WP3dataBackUpFolder = ""
        RegKey.SetValue("StartImage", WP3StartImageFile)
        RegKey.SetValue("WP3ProjectData", WP3DataPF)
        RegKey.SetValue("WP3MemotyoFile", WP3MemoDataFile)
        RegKey.SetValue("WP3BackupFolder", WP3dataBackUpFolder)
        RegKey.SetValue("HyoziTop", HyoziTop)
        RegKey.SetValue("CurrentgyoSerialNumber", CDSN)

        RegKey.SetValue("Check画面Width", Me.Width)
        RegKey.SetValue("Check画面Height", Me.Height)
        RegKey.SetValue("Check画面Top", DesktopLocation.Y)
        RegKey.SetValue("Check画面Left", DesktopLocation.X)

        ' Saves a 5 by 5 block (modes 1 to 5, columns 0 to 4) as 25 values whose names join both
        ' indexes; for example, mode 3, column 2 becomes HyozimodeColwidth32.
        For k1 = 1 To 5
            For k2 = 0 To 4
                KeyData = HyozimodeColwidth(k1, k2)
                RegKey.SetValue("HyozimodeColwidth" & k1 & k2, KeyData)
            Next
        Next
        RegKey.Close()
    End Sub

    Private Sub DataGridView1_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DataGridView1.ColumnWidthChanged
        ' Width changes during first load, during a display-mode switch, or after widths were
        ' already applied are ignored, so programmatic resizing is not stored as the user's
        ' choice.
        If firstload Then Exit Sub
        If hyozimodechange Then Exit Sub
        If HyozimodeColwidthhenkozumi = True Then Exit Sub
        ' In auto-adjust mode, widths are recalculated by ratio and only the vertical scrollbar is
        ' kept, since the columns are fitted to the grid.
        If ColWidthAutoAdjust = True Then
            ColWidthChangeByResio()
            DataGridView1.ScrollBars = ScrollBars.Vertical
        Else
            ' Stored per display mode for all five columns, which is what RegistrySet later writes
            ' out: the display code takes the saved widths as a whole once column 0 is set.
            For i = 0 To 4 : HyozimodeColwidth(Hyozimode, i) = DataGridView1.Columns(i).Width : Next
            DataGridView1.ScrollBars = ScrollBars.Both
        End If
        ' Both branches mark the data as changed.
        wp3datachange = True
    End Sub

    Private Sub DataGridView1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.CurrentCellChanged
        ' Resume Next lets any failing step, such as an RR of 0 or a missing current row, be
        ' skipped, and the rest of the handler still runs.
        On Error Resume Next
        ' In column 0, the first row whose first cell matches TextBox4 is flagged Edited.
        ' WP3TmpDataSelialNumber is indexed from 1 while grid rows start at 0, hence k - 1.
        If CurrentColumn = 0 Then
            For k = 1 To HyoziDataSu
                If TextBox4.Text = DataGridView1(0, k - 1).Value Then
                    WP3TmpDataSelialNumber(k) = "Edited"
                    Exit For
                End If
            Next
        Else
            Label3.Text = "Row= " & RR
            ' RR counts from 1, so RR - 1 is the grid row index.
            CDSN = CInt(DataGridView1("dataserialnumber", RR - 1).Value)
        End If
        ' Unlike CDSN above, which uses RR, the project index is read from the grid's actual
        ' current row.
        CurrentPJindex = CInt(DataGridView1("PJIndex", DataGridView1.CurrentRow.Index).Value)
        ' Clears the detail controls so that 備考欄とデータファイル表示 refills them for the new row only.
        TextBox1.Text = Nothing
        ListBox1.Items.Clear()
        TextBox2.Text = Nothing
        備考欄とデータファイル表示() 'ここで表示してみる
        表示表消()
    End Sub

    Private Sub TextBox4_Gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.GotFocus
        ' Puts the caret after the existing text instead of selecting it.
        TextBox4.SelectionStart = TextBox4.TextLength
        ' Columns 0, 2 and 4 get the calendar hint; when DateEdit is on, the Enter hint replaces
        ' it because it is assigned afterwards.
        If CurrentColumn = 0 Or CurrentColumn = 2 Or CurrentColumn = 4 Then
            Label9.Text = "カレンダーから入力するには，ダブルクリックしてください。"
        End If
        If DateEdit Then
            Label9.Text = "編修終了は，Enterキーで確定してください。"
        End If
        Label9.Visible = True
    End Sub
    Private Sub DataFileStockToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DataFileStockToolStripMenuItem.Click
        DataFileStock.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItem13_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem13.Click
        ' The doubled quotes in the argument pass C:\ in quotes as the root of the Explorer
        ' window.
        System.Diagnostics.Process.Start("EXPLORER.EXE", "/e,/root,""C:\""")
    End Sub

    Private Sub DateTimePicker1_MouseEnter(sender As Object, e As EventArgs) Handles DateTimePicker1.MouseEnter
        If TextBox4.Visible And DateEdit Then
            Label9.Text = "Enterキーで入力セルにフォーカス移動"
            Label9.Visible = True

        End If
    End Sub

    Private Sub TextBox4_MouseEnter(sender As Object, e As EventArgs) Handles TextBox4.MouseEnter
        If CurrentColumn = 0 Or CurrentColumn = 2 Or CurrentColumn = 4 Then
            Label9.Text = "カレンダーから入力するには，ダブルクリックしてください。"
            Label9.Visible = True

        Else
            Label9.Text = "編集後，Enterキーで確定"
            Label9.Visible = True
        End If
    End Sub

    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click
        ' The old value is kept in the cell's Tag before the cell is cleared.
        DataGridView1.CurrentCell.Tag = DataGridView1.CurrentCell.Value
        GroupBox1.Visible = False
        ' The date column to clear is column 2 in display mode 2 and column 4 in every other mode.
        If Hyozimode <> 2 Then
            CurrentColumn = 4
        Else
            CurrentColumn = 2
        End If
        ' CurrentRowEntry refreshes CDSN and RR from the current row, so the cleared cell and the
        ' cleared wp3Syoribi entry belong to the same record.
        CurrentRowEntry()
        DataGridView1.Item(CurrentColumn, RR - 1).Value = Nothing
        wp3Syoribi(CDSN) = Nothing
        wp3datachange = True
    End Sub

    Private Sub TextBox4_Lostfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.LostFocus
        ' While DateEdit is on, the overlay stays visible and the grid stays disabled, so the edit
        ' remains open when focus leaves TextBox4.
        If DateEdit = False Then
            DataGridView1.Enabled = True
            TextBox4.Visible = False
        End If
    End Sub

#End Region

#Region "Appl"
    'Application
    Private Sub ListBox4_MouseEnter(sender As Object, e As EventArgs) Handles ListBox4.MouseEnter
        Label9.Text = "左ダブルクリック = 起動　　 右クリック=>編集"
        Label9.Visible = True
    End Sub

    Private Sub ListBox5_MouseEnter(sender As Object, e As EventArgs) Handles ListBox5.MouseEnter
        Label9.Text = "Shift+↑↓で表示順を変更します。　Enterで確定します"
        Label9.Visible = True
    End Sub

#End Region

#Region "MenuBar"
    Private Sub ToolStripMenuItem18_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem18.Click
        Wp3QuickInput.Text = "RowDataをCopyして追加"
        再表示必要 = False
        Wp3QuickInput.ShowDialog()
    End Sub

    Private Sub 年間計画ToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles 年間計画ToolStripMenuItem.Click
        Nenkankeikaku.Show()
    End Sub
#End Region

    Private Sub Button7_MouseEnter(sender As Object, e As EventArgs) Handles Button7.MouseEnter
        Label9.Text = "右クリックするとコンテキストメニューが表示され，データファイルの登録が出来ます。"
        Label9.Visible = True
    End Sub

    Private Sub Button7_MouseLeave(sender As Object, e As EventArgs) Handles Button7.MouseLeave
        Label9.Text = Nothing
        Label9.Visible = False
    End Sub
#Region "DragDrop"

    Private Sub TextBox2_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBox2.DragDrop
        ' Hands the chosen effect, as an Integer, and the whole event args to the shared drop
        ' routine.
        Dim DEN As Integer = e.Effect
        Dim DEA As System.Windows.Forms.DragEventArgs = e
        DataFileDragDrop(DEN, DEA)
    End Sub

    Private Sub TextBox2_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBox2.DragEnter
        ' Only file drops are accepted and marked Copy, so a drop through TextBox2 reaches
        ' DataFileDragDrop's Copy branch; anything else gets None and is refused.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub DataFileDragDrop(ByVal efn As Object, ByVal DEA As Object)
        ' With Resume Next, a shortcut that cannot be resolved keeps its original path in fln and
        ' the loop goes on.
        On Error Resume Next
        Dim explorerProcesses() As System.Diagnostics.Process
        Dim fln() As String
        Dim r As String
        Dim k As Integer
        ' efn and DEA are untyped Objects, so the comparisons and the Data calls are resolved at
        ' run time.
        If efn = DragDropEffects.Copy Then
            'This is Copy from Exploler
            fln = DEA.Data.GetData(DataFormats.FileDrop, False)
            For k = 0 To UBound(fln)

                ' Shortcut files are replaced by their target through the WSH COM object. Dropped
                ' paths are absolute, so Path.Combine returns the dropped path unchanged.
                If fln(k).EndsWith(".lnk") Then
                    Dim filePath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Recent), fln(k))
                    Dim appexe As String = Application.ExecutablePath

                    Dim wsh As IWshRuntimeLibrary.WshShell = New IWshRuntimeLibrary.WshShell()
                    Dim shortcut As IWshRuntimeLibrary.IWshShortcut = CType(wsh.CreateShortcut(filePath), IWshRuntimeLibrary.IWshShortcut)

                    fln(k) = shortcut.TargetPath
                    filePath = Nothing
                    ' COMオブジェクトの解放
                    System.Runtime.InteropServices.Marshal.FinalReleaseComObject(shortcut)
                    System.Runtime.InteropServices.Marshal.FinalReleaseComObject(wsh)
                End If

                ' Each entry is added to ListBox1 and TextBox2 ends on the last one; for example,
                ' dropping a.txt and b.lnk that points to c.doc lists a.txt and c.doc and shows
                ' c.doc.
                ListBox1.Items.Add(fln(k))
                TextBox2.Text = fln(k)
            Next
        ElseIf efn = DragDropEffects.Link Then
            'This is Copy from Browse
            r = DEA.Data.GetData(DataFormats.Text)
            ListBox1.Items.Add(r)
            TextBox2.Text = r
        End If
        作業ファイル更新()

        explorerProcesses = Process.GetProcessesByName("EXPLORER.EXE")
        For Each p As System.Diagnostics.Process In explorerProcesses
            p.CloseMainWindow()
            p.Kill()
        Next
        ' The data is marked changed even when the effect matched neither branch.
        wp3datachange = True
    End Sub

    Private Sub CurrentRowEntry()
        ' Any failure jumps to the empty err_ label, so the remaining fields keep their earlier
        ' values.
        On Error GoTo err_
        CDSN = CInt(DataGridView1("dataserialnumber", DataGridView1.CurrentRow.Index).Value)
        ' RR is looked up from the serial number through RowFromCDSN; elsewhere in this class RR
        ' counts from 1, and RR - 1 indexes the grid.
        RR = RowFromCDSN(CDSN)
        CurrentPJindex = CInt(DataGridView1("PJIndex", DataGridView1.CurrentRow.Index).Value)
        DataGridView1.Select()
        Label3.Text = "Row= " & RR
err_:
    End Sub
#End Region
    Public Sub 定期バックアップ()
        ' An empty backup folder stops the whole backup with a message and nothing is copied.
        If WP3dataBackUpFolder = "" Then
            MsgBox("バックアップフォルダが指定されていません")
            Exit Sub
        End If
        ' This copy runs before any error handler, so a failure here reaches the caller. The file
        ' is overwritten each time; for example, plan.dat with folder bk gives bk\plan.dat.bak.
        Dim OutBackupFile As String = WP3dataBackUpFolder & "\" & FileIO.FileSystem.GetName(WP3DataPF) & ".bak"
        My.Computer.FileSystem.CopyFile(WP3DataPF, OutBackupFile, True)

        ' From here on, errors are skipped, so a missing memo or stock file does not stop the
        ' copies after it.
        On Error Resume Next
        Dim WP3MemoDataFileName As String
        WP3MemoDataFileName = My.Computer.FileSystem.GetName(WP3MemoDataFile)
        Dim OutBackupMemoFile As String
        OutBackupMemoFile = WP3dataBackUpFolder & "\" & WP3MemoDataFileName & ".bak"
        My.Computer.FileSystem.CopyFile(WP3MemoDataFile, OutBackupMemoFile, True)
        'Data File登録データのバックアップ
        Dim tmpWP3DataStockFile As String = Strings.Left(My.Computer.FileSystem.GetName(WP3DataPF), InStr(My.Computer.FileSystem.GetName(WP3DataPF), ".") - 1) & "FileDataStock"
        Dim OutBackupDataStockFile As String = WP3dataBackUpFolder & "\" & tmpWP3DataStockFile & ".bak"
        My.Computer.FileSystem.CopyFile(Application.StartupPath & "\" & tmpWP3DataStockFile, OutBackupDataStockFile, True)
    End Sub

    Private Sub セルデータ編集ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles セルデータ編集ToolStripMenuItem.Click
        ' CurrentColumn is set before セル直接編集 runs, because that routine reads the cell value
        ' through CurrentColumn but places the box using the index passed in.
        Dim Curcel As Integer = DataGridView1.CurrentCell.ColumnIndex
        CurrentColumn = Curcel
        セル直接編集(Curcel)
    End Sub

    Private Sub 簡易データ入力ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 簡易データ入力ToolStripMenuItem.Click
        Wp3QuickInput.Text = "Quick Data Input"
        Wp3QuickInput.ShowDialog()
    End Sub

    Private Sub ListBox1_Click(sender As Object, e As EventArgs) Handles ListBox1.Click
        If ListBox1.Items.Count > 0 And ListBox1.SelectedIndex >= 0 Then
            ' Places Button19 next to the selected item assuming 16-pixel rows; for example, index
            ' 3 puts it 48 pixels below the top of the list.
            Button19.Top = ListBox1.Top + ListBox1.SelectedIndex * 16
            Button19.Visible = True
        End If
    End Sub

    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        Cursor = Cursors.AppStarting
        ' The selected entry is opened through 関連プログラム起動 with the folder tag PJFile; then the
        ' button is hidden and focus goes back to the grid.
        Dim filepath As String = ListBox1.Items(ListBox1.SelectedIndex)
        Dim Folder As String = "PJFile"
        Call 関連プログラム起動(filepath, Folder)
        Cursor = Cursors.Default
        Button19.Visible = False
        DataGridView1.Select()
    End Sub

    Private Sub ListBox1_SizeChanged(sender As Object, e As EventArgs) Handles ListBox1.SizeChanged
        ' After a resize the button would no longer line up with an item, so it is hidden.
        Button19.Visible = False
    End Sub

    Private Sub セル直接編集(ci)
        ' Outside display mode 2, editing column 0 or 1 needs confirmation. Cancel sets RR from
        ' the row (counting from 1), reselects the whole row and leaves without editing.
        If Hyozimode <> 2 Then
            If ci = 0 Then
                DataGridView1.ImeMode = ImeMode.Alpha
                If MessageBox.Show("プロジェクトは，プロジェクト名と実施日によって識別されます。" & vbCrLf &
                                   "「実施日」を変更すると，プロジェクト名が同じでも異なったプロジェクトとして認識されます。" & vbCrLf &
                                   "それでも変更しますか  ", "実施日の変更", MessageBoxButtons.OKCancel) = DialogResult.Cancel Then
                    RR = DataGridView1.CurrentRow.Index + 1
                    DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    DataGridView1.Rows(DataGridView1.CurrentCell.RowIndex).Selected = True

                    Exit Sub
                Else
                    CurrentColumn = 0
                End If
            ElseIf ci = 1 Then
                If MessageBox.Show("プロジェクトは，プロジェクト名と実施日によって識別されます。" & vbCrLf &
                                   "「プロジェクト名」 を変更すると，実施日が同じでも異なったプロジェクトとして認識されます。" & vbCrLf &
                                    "それでも変更しますか  ", "プロジェクト名の変更", MessageBoxButtons.OKCancel) = DialogResult.Cancel Then
                    RR = DataGridView1.CurrentRow.Index + 1
                    DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    DataGridView1.Rows(DataGridView1.CurrentCell.RowIndex).Selected = True

                    Exit Sub
                End If
            End If
        End If
        ' Columns 0 and 2 get the IME turned off; all other columns use Hiragana input.
        If ci = 0 Or ci = 2 Then
            TextBox4.ImeMode = ImeMode.Off
        Else
            TextBox4.ImeMode = ImeMode.Hiragana
        End If

        ' TextBox4 takes the cell's text and the cell's visible rectangle, shifted by the grid's
        ' own position on the form, so it covers the cell exactly.
        TextBox4.Text = Convert.ToString(DataGridView1(CurrentColumn, DataGridView1.CurrentRow.Index).Value)
        TextBox4.Left = DataGridView1.GetCellDisplayRectangle(ci, DataGridView1.CurrentRow.Index, True).X + DataGridView1.Left
        TextBox4.Top = DataGridView1.GetCellDisplayRectangle(ci, DataGridView1.CurrentRow.Index, True).Y + DataGridView1.Top
        TextBox4.Size = DataGridView1.GetCellDisplayRectangle(ci, DataGridView1.CurrentRow.Index, True).Size
        TextBox4.Visible = True
        If CurrentColumn = 0 Or CurrentColumn = 2 Or CurrentColumn = 4 Then
            Label9.Text = "カレンダーから入力するには，ダブルクリックしてください。"
            Label9.Visible = True
        End If

        ' Giving TextBox4 focus runs TextBox4_Gotfocus, which moves the caret to the end and sets
        ' the hint text.
        TextBox4.Select()
    End Sub

    Private Sub 本年データを次年データにCopyして追加ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 本年データを次年データにCioyして追加ToolStripMenuItem.Click
        Dim tmpres As MsgBoxResult
        Dim RowFalseFlag As Boolean = False
        ' The copy works only in display mode 1; OK switches to that mode and redraws, any other
        ' answer aborts.
        If Hyozimode <> 1 Then
            tmpres = MsgBox("プロジェクト順表示で行ってください。", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question)
            If tmpres = MsgBoxResult.Ok Then
                Hyozimode = 1
                各HyoziMode毎に表示()
            Else
                Exit Sub
            End If
        End If
        tmpres = MsgBox("指定年を （ " & (Today.Year).ToString & "年）" & vbCrLf _
                                & "Copy作成年を（ " & (Today.Year + 1).ToString & "年）としてよろしいですか？", MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore)
        ' Yes copies this year into next year at once; No opens GroupBox4 with the same two years
        ' filled in for the user to change; Cancel hides GroupBox4 and leaves.
        If tmpres = MsgBoxResult.Yes Then
            指定年 = Today.Year
            作成年 = Today.Year + 1
            Call 次年度データ作成作業(RowFalseFlag)
        ElseIf tmpres = MsgBoxResult.No Then
            NumericUpDown2.Value = Today.Year
            NumericUpDown3.Value = Today.Year + 1
            GroupBox4.Visible = True
            GroupBox4.Select()
        ElseIf tmpres = MsgBoxResult.Cancel Then
            GroupBox4.Visible = False
            Exit Sub
        End If

    End Sub

End Class

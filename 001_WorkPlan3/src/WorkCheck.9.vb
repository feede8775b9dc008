' Backs the main work-list form with its menu commands, helper launches, backup and grid-edit
' bookkeeping, all sharing the module-level data arrays indexed by CDSN and the dirty flag
' wp3datachange. Edits flow from TextBox4 or the grid into the WP3 arrays through
' CellEditRecordKeep, which finds the grid row with RowFromCDSN and marks the record "Edited". One
' Process1 object starts the help file, the data-file editor and the notepad program, and
' Process1_Exited tells them apart by StartInfo.FileName to restore or reload the form. Before the
' editor starts, 変更データの保存確認 offers to save, so the editor reads the current data.
Imports System.Diagnostics
Imports System.IO.File
Imports System.IO
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.FileIO
Imports System.Media


Partial Public Class WorkCheck
    Inherits Form

    Private Sub TextBox1_Leave(sender As Object, e As EventArgs) Handles TextBox1.Leave
        ' The text is written back, and the record flagged as changed, only when it differs from
        ' the stored value, so leaving the box untouched marks nothing unsaved.
        If Me.TextBox1.Text <> WP3Bikoran(CDSN) Then
            WP3Bikoran(CDSN) = Me.TextBox1.Text
            WP3datachange = True
        End If
    End Sub

    Private Sub よく使うＡｐｐToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles よく使うＡｐｐToolStripMenuItem.Click

        ' The menu item acts as a toggle: a second click while the list is open just hides it.
        If ListBox4.Visible Then
            ListBox4.Visible = False
            Exit Sub

        End If

        ListBox4.Items.Clear()

        ' With an OK-only box, Show can only return OK, so an empty registration list always ends
        ' with the list hidden.
        If UseAppName = vbNullString Then
            If MessageBox.Show("登録されたアプリケーションは有りません", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) = DialogResult.OK Then
                ListBox4.Visible = False
                Exit Sub
            End If
        End If

        ' UseAppName is comma-separated, and position i in it must match position i in
        ' UseAppPathandExeFileName, since the double-click handler picks the path by the same
        ' index; for example "Editor,Calc" shows Editor at index 0 and launches the first path.
        Dim TempAppare As Array = Split(UseAppName, ",")

        For Jdx As Integer = 0 To UBound(TempAppare)
            ListBox4.Items.Add(TempAppare(Jdx))
        Next

        ' AppFile tells ListBox4_DoubleClick which comma list the items came from, "App" here or
        ' "DataFile" elsewhere.
        AppFile = "App"
        ListBox4.Visible = True
        ListBox4.Select()

    End Sub

    Private Sub ListBox4_DoubleClick(sender As Object, e As EventArgs) Handles ListBox4.DoubleClick

        Dim DataType As String = "よく使う"

        If AppFile = "App" Then
            ' The selected row index is the position in the comma-separated path list, so both
            ' lists must keep the same order and count.
            Dim Temps As String = Split(UseAppPathandExeFileName, ",").GetValue(ListBox4.SelectedIndex)
            関連プログラム起動(Temps, DataType)

        ElseIf AppFile = "DataFile" Then

            Dim Temps As String = Split(UseDataFilePathandName, ",").GetValue(ListBox4.SelectedIndex)
            関連プログラム起動(Temps, DataType)

        End If

        ListBox4.Visible = False

    End Sub


    Private Sub ページ設定ToolStripMenuItem_Click(sender As Object, e As EventArgs)

        With PageSetupDialog1
            .Document = PrintDocument1
            ' A new PageSettings object is assigned on each call, so the dialog starts from
            ' default settings and not from the last choice.
            .PageSettings = New Printing.PageSettings
            .AllowMargins = True ' マージンの有効化
            .AllowOrientation = True ' 用紙の向きの有効化
            .AllowPaper = True ' 用紙の選択の有効化
        End With

        PageSetupDialog1.ShowDialog()

    End Sub

    Private Sub InformationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformationToolStripMenuItem.Click
        Information.ShowDialog()
    End Sub

    Private Sub PassWord入力ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PassWord入力ToolStripMenuItem.Click
        PassWordInp.ShowDialog()
    End Sub

    Private Sub 使用法検索ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 使用法検索ToolStripMenuItem.Click
        WorkPlanHelpHyozi()
    End Sub
    Sub WorkPlanHelpHyozi()

        With Process1.StartInfo
            ' UseShellExecute lets the shell open the .chm file with its registered viewer.
            .UseShellExecute = True
            .FileName = Application.StartupPath & "\" & "WorkPlan3+ImgHelp.chm"
            .WindowStyle = ProcessWindowStyle.Normal
        End With

        ' Events are enabled so Process1_Exited runs, but its branches match only the notepad and
        ' editor file names, so closing help changes nothing.
        Process1.EnableRaisingEvents = True
        Process1.Start()

    End Sub

    Private Sub ListBox1_DragEnter(sender As Object, e As DragEventArgs) Handles ListBox1.DragEnter

        ' A file drop is accepted as a copy and a browser URL as a link; DataFileDragDrop gets the
        ' effect so it can treat the two kinds differently.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        ElseIf e.Data.GetDataPresent("UniformResourceLocator") = True Then
            e.Effect = DragDropEffects.Link
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    Private Sub ListBox1_DragDrop(sender As Object, e As DragEventArgs) Handles ListBox1.DragDrop
        DataFileDragDrop(e.Effect, e)
    End Sub

    Private Sub ListBox1_MouseEnter(sender As Object, e As EventArgs) Handles ListBox1.MouseEnter

        ListBox1.Select()
        ' The hint line is shown only while the mouse is over the list and is cleared in
        ' ListBox1_MouseLeave.
        Label9.Text = "Shift+Delete=>データ削除　　ALT=>fileCopyToFolder　　Shift+↑↓=>範囲設定　 Ctrl+↑↓=>順変更 " &
                                                vbCrLf & "BrowserからのURLlinkのDragDrop入力    右クリックからコンテキストメニュー"

        Label9.Visible = True

    End Sub

    Private Sub WP3backupfile()

        ' Nothing is copied until a backup folder is set; the folder is created on first use.
        If WP3dataBackUpFolder = "" Then
            MsgBox("バックアップフォルダが指定されていません")

            Exit Sub
        End If

        Dim bakfileName As String = WP3dataBackUpFolder & "\" & My.Computer.FileSystem.GetName(WP3DataPF) & ".bak"

        If My.Computer.FileSystem.DirectoryExists(WP3dataBackUpFolder) = False Then
            My.Computer.FileSystem.CreateDirectory(WP3dataBackUpFolder)
        End If

        ' Overwrite is True, so each backup replaces the earlier .bak of the same name and no
        ' older copies are kept.
        My.Computer.FileSystem.CopyFile(WP3DataPF, bakfileName, True)

        Dim BakFileName1 As String

        ' A missing or locked memo or stock file must not stop the backup, so errors in the next
        ' lines are skipped. BakFileName1 still holds the path that was tried, and the message
        ' below shows it either way.
        On Error Resume Next

        BakFileName1 = My.Computer.FileSystem.GetName(WP3MemoDataFile)
        BakFileName1 = WP3dataBackUpFolder & "\" & BakFileName1 & ".bak"
        My.Computer.FileSystem.CopyFile(WP3MemoDataFile, BakFileName1, True)

        ' The stock file name is the data file name up to its first dot plus "FileDataStock", read
        ' from the program folder; for "Plan.wp3" it copies StartupPath\PlanFileDataStock to
        ' PlanFileDataStock.bak.
        Dim bakFileName2 As String = Strings.Left(My.Computer.FileSystem.GetName(WP3DataPF), InStr(My.Computer.FileSystem.GetName(WP3DataPF), ".") - 1) & "FileDataStock"
        Dim BakFileName23 As String = WP3dataBackUpFolder & "\" & bakFileName2 & ".bak"

        My.Computer.FileSystem.CopyFile(Application.StartupPath & "\" & bakFileName2, BakFileName23, True)

        On Error GoTo 0

        If My.Computer.FileSystem.DirectoryExists(Wp3ImgFolder) Then

            ' For "Plan.wp3" the image copies go into a folder named PlanImgBackUpFolder inside
            ' the backup folder, created when missing.
            If My.Computer.FileSystem.DirectoryExists(WP3dataBackUpFolder & "\" & Strings.Left(My.Computer.FileSystem.GetName(WP3DataPF), InStr(My.Computer.FileSystem.GetName(WP3DataPF), ".") - 1) &
                                               "ImgBackUpFolder") = False Then
                My.Computer.FileSystem.CreateDirectory(WP3dataBackUpFolder & "\" & Strings.Left(My.Computer.FileSystem.GetName(WP3DataPF), InStr(My.Computer.FileSystem.GetName(WP3DataPF), ".") - 1) &
                                                "ImgBackUpFolder")
            End If

            Dim ImgBackupFolder As String = WP3dataBackUpFolder & "\" & Strings.Left(My.Computer.FileSystem.GetName(WP3DataPF), InStr(My.Computer.FileSystem.GetName(WP3DataPF), ".") - 1) &
                                            "ImgBackUpFolder"

            Dim Fn As String

            For Each Fn In Directory.GetFiles(Wp3ImgFolder)

                'ファイル名を取得する
                Dim Fn22 As String = My.Computer.FileSystem.GetName(Fn)
                ' Each image is copied under its own name with overwrite, so files removed from
                ' the image folder stay in the backup folder.
                My.Computer.FileSystem.CopyFile(Fn, ImgBackupFolder & "\" & Fn22, True)

            Next

            Dim bakFileNameImg2 As String = My.Computer.FileSystem.GetName(WP3ImageDataPF)
            Dim BakFileNameImg23 As String = WP3dataBackUpFolder & "\" & bakFileNameImg2 & ".bak"
            My.Computer.FileSystem.CopyFile(WP3ImageDataPF, BakFileNameImg23, True)
            On Error GoTo 0
            MsgBox(
             "カレントデータファイルのバックアップが" & vbCrLf & vbCrLf &
             "プロジェクトデータファイル  　： " & WP3dataBackUpFolder & "\" & My.Computer.FileSystem.GetName(WP3DataPF) & ".bak" & vbCrLf &
             "メモデータファイル　　　　  ：" & BakFileName1 & vbCrLf &
             "データファイルストックのパスデータ　：" & Application.StartupPath & My.Computer.FileSystem.GetName(WP3DataPF) & "FileDataStock" & vbCrLf &
             vbCrLf &
             "+Imageデータのバックアップフォルダ　 ：" & ImgBackupFolder & vbCrLf &
             "+Imageデータファイル          ：" & BakFileNameImg23 & vbCrLf &
             " として " & WP3dataBackUpFolder & " に保存されました。")
        Else
            ' Without an image folder the image lines are left out of the message.
            MsgBox(
             "カレントデータファイルのバックアップが" & vbCrLf & vbCrLf &
             "プロジェクトデータファイル  　： " & WP3dataBackUpFolder & "\" & My.Computer.FileSystem.GetName(WP3DataPF) & ".bak" & vbCrLf &
             "メモデータファイル　　　　  ：" & BakFileName1 & vbCrLf &
             "データファイルストックのパスデータ　：" & Application.StartupPath & My.Computer.FileSystem.GetName(WP3DataPF) & "FileDataStock" & vbCrLf &
             vbCrLf &
             " として " & WP3dataBackUpFolder & " に保存されました。")
        End If

    End Sub

    Private Sub CellEditRecordKeep()
        ' Any error, such as no current row, jumps to the end and leaves the arrays as they were.
        On Error GoTo 1

        ' The row's serial number, not its grid position, keys the WP3 arrays, so edits survive
        ' sorting or filtering of the grid.
        CDSN = DataGridView1("dataserialnumber", DataGridView1.CurrentRow.Index).Value
        CurrentPJindex = DataGridView1("PJIndex", DataGridView1.CurrentRow.Index).Value

        ' RowFromCDSN returns a 1-based row, hence the RR - 1 in every cell access below.
        RR = RowFromCDSN(CDSN)

        ' Column meaning depends on the display mode: outside mode 2 columns 0 to 4 are done date,
        ' project, planned date, work and processed date; in mode 2 they are planned date, work,
        ' processed date and project.
        If Hyozimode <> 2 Then
            Select Case CurrentColumn
                Case 0

                    '実施日
                    If WP3Zissibi(CDSN) <> DataGridView1(0, RR - 1).Value Then WP3Zissibi(CDSN) = TextBox4.Text : wp3datachange = True

                Case 1

                    'プロジェクト
                    If WP3Project(CDSN) <> DataGridView1(1, RR - 1).Value Then WP3Project(CDSN) = TextBox4.Text : wp3datachange = True

                Case 2

                    '作業予定日
                    If WP3Sagyoyoteibi(CDSN) <> DataGridView1(2, RR - 1).Value Then WP3Sagyoyoteibi(CDSN) = TextBox4.Text : wp3datachange = True

                Case 3

                    '作業内容
                    If WP3Sagyo(CDSN) <> DataGridView1(3, RR - 1).Value Then WP3Sagyo(CDSN) = TextBox4.Text : wp3datachange = True

                Case 4

                    '処理日
                    If WP3Syoribi(CDSN) <> DataGridView1(4, RR - 1).Value Then WP3Syoribi(CDSN) = DataGridView1(4, RR - 1).Value : wp3datachange = True


            End Select
        End If
        ' Mode 2 takes every value straight from the grid cell.
        If Hyozimode = 2 Then
            Select Case CurrentColumn

                Case 0

                    '作業予定日
                    If WP3Sagyoyoteibi(CDSN) <> DataGridView1(0, RR - 1).Value Then WP3Sagyoyoteibi(CDSN) = DataGridView1(0, RR - 1).Value : wp3datachange = True

                Case 1

                    '作業内容
                    If WP3Sagyo(CDSN) <> DataGridView1(1, RR - 1).Value Then WP3Sagyo(CDSN) = DataGridView1(1, RR - 1).Value : wp3datachange = True

                Case 2

                    '処理日
                    If WP3Syoribi(CDSN) <> DataGridView1(2, RR - 1).Value Then WP3Syoribi(CDSN) = DataGridView1(2, RR - 1).Value : wp3datachange = True

                Case 3

                    'プロジェクト
                    If WP3Project(CDSN) <> DataGridView1(3, RR - 1).Value Then WP3Project(CDSN) = DataGridView1(3, RR - 1).Value : wp3datachange = True

            End Select
        End If

        ' The record is marked "Edited" even when no value differed, as long as no error occurred
        ' before this line.
        WP3TmpDataSelialNumber(CDSN) = "Edited"
        ' The row is looked up again and its first cell selected, so the selection follows the
        ' edited record.
        RR = RowFromCDSN(CDSN)
        DataGridView1(0, RR - 1).Selected = True

1:
    End Sub
    Private Function PjsyuruiIndex(w As Integer) As Integer

        ' With no work data loaded there are no groups to search, so 0 is returned at once.
        If zenwpdatasu = 0 Then
            Return 0
        End If
        Dim i As Integer

        ' Returns the first group j (1 to PJsu) whose list PjSiwakeData(j, 1 to PjSiwakeDatasu(j))
        ' holds w; 0 means w is in no group, since groups start at 1.
        For j As Integer = 1 To PJsu

            For i = 1 To PjSiwakeDatasu(j)
                If w = PjSiwakeData(j, i) Then
                    Return j
                End If
            Next

        Next

        Return 0

    End Function

    Private Sub ListBox1_MouseLeave(sender As Object, e As EventArgs) Handles ListBox1.MouseLeave
        Label9.Text = Nothing
        Label9.Visible = False
    End Sub

    Private Sub 仕事データファイル編集ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 仕事データファイル編集ToolStripMenuItem.Click


        変更データの保存確認("プロジェクトデータファイル編集")

        With Process1.StartInfo
            .UseShellExecute = True
            ' The editor runs as a separate program; when it exits, Process1_Exited reloads the
            ' form if it saved the file open here.
            .FileName = IO.Path.Combine(Application.StartupPath, "WP3DataFileEdit.exe")
            .WindowStyle = ProcessWindowStyle.Normal
        End With

        Process1.EnableRaisingEvents = True
        Process1.Start()

    End Sub

    ''' <summary>
    ''' Before the data in memory is left (for the editor, or for another data file in the
    ''' settings), asks whether to save its changes to the current data file.
    ''' </summary>
    Friend Sub 変更データの保存確認(ByVal 移る先 As String)
        ' Either flag triggers the prompt; this method itself clears only wp3datachange, and
        ' answering No leaves both set, so later prompts ask again.
        If wp3datachange Or 設定データ変更有り Then
            If MsgBox("データの変更があります。" & vbCrLf &
                      移る先 & "に移る前に，変更されたデータを保存しますか。", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                各種設定及びＰＪデータ記録()
                wp3datachange = False
            End If
        End If
    End Sub

    Private Sub 最近使用したファイルToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 最近使用したファイルToolStripMenuItem.Click

        '最近使用したファイルの履歴ディレクトリを開く 
        System.Diagnostics.Process.Start(Environment.GetFolderPath(Environment.SpecialFolder.Recent))

    End Sub

    Private Sub Textbox4_DoubleClick(sender As Object, e As EventArgs) Handles TextBox4.DoubleClick

        ' Columns 0, 2 and 4 are the date columns; Tag holds the column number plus one so the
        ' picker's handler knows which date it edits.
        If CurrentColumn = 0 Or CurrentColumn = 2 Or CurrentColumn = 4 Then
            Select Case CurrentColumn

                Case 0

                    DateTimePicker1.Tag = 1

                Case 2

                    DateTimePicker1.Tag = 3

                Case 4

                    DateTimePicker1.Tag = 5

            End Select

            ' The first 10 characters are taken as the date, so the text must start with a full
            ' date such as 2024/01/05, or the conversion fails.
            DateTimePicker1.Value = Strings.Left(TextBox4.Text, 10)

            DateEdit = True
            ' The grid stays disabled while DateEdit is set, which keeps the current row from
            ' changing during the date edit.
            DataGridView1.Enabled = False
            DateTimePicker1.Select()
        End If

    End Sub

    Private Sub DateTimePicker1_MouseLeave(sender As Object, e As EventArgs) Handles DateTimePicker1.MouseLeave

        Label9.Text = Nothing
        Label9.Visible = False

    End Sub

    Private Function GetColumnIndex(Mousex As Integer) As Integer

        Dim ColIndex As Integer = 0

        ' Maps an x position to one of the first five columns by summing widths; with widths 100
        ' and 80, x = 150 gives 1. A point exactly on a boundary, at 0 or beyond column 4 matches
        ' no test and yields 0.
        If Mousex > 0 And (Mousex < DataGridView1.Columns(0).Width) Then
            ColIndex = 0
        ElseIf Mousex > DataGridView1.Columns(0).Width And (Mousex < DataGridView1.Columns(0).Width + DataGridView1.Columns(1).Width) Then
            ColIndex = 1
        ElseIf Mousex > DataGridView1.Columns(0).Width + DataGridView1.Columns(1).Width And
               (Mousex < DataGridView1.Columns(0).Width + DataGridView1.Columns(1).Width + DataGridView1.Columns(2).Width) Then
            ColIndex = 2
        ElseIf Mousex > DataGridView1.Columns(0).Width + DataGridView1.Columns(1).Width + DataGridView1.Columns(2).Width And
               (Mousex < DataGridView1.Columns(0).Width + DataGridView1.Columns(1).Width + DataGridView1.Columns(2).Width + DataGridView1.Columns(3).Width) Then
            ColIndex = 3
        ElseIf Mousex > DataGridView1.Columns(0).Width + DataGridView1.Columns(1).Width + DataGridView1.Columns(2).Width + DataGridView1.Columns(3).Width And
               (Mousex < DataGridView1.Columns(0).Width + DataGridView1.Columns(1).Width + DataGridView1.Columns(2).Width + DataGridView1.Columns(3).Width + DataGridView1.Columns(4).Width) Then
            ColIndex = 4
        End If

        Return ColIndex

    End Function

    Private Sub RegistryAppointFileCall()

        '起動時
        Dim KeyName = Registry.CurrentUser

        Dim WP3Key As RegistryKey

        Dim WP3DF As String
        Dim WP3MemoDF As String
        Dim Wp3BackupFolder As String
        Dim WP3StartImageFileName As String

        ' A missing key makes OpenSubKey return Nothing and GetValue fail; the jump skips the
        ' reads and leaves the locals Nothing.
        On Error GoTo 1

        WP3Key = KeyName.OpenSubKey(RegistryKeyName())

        WP3DF = WP3Key.GetValue("WP3ProjectData")
        WP3MemoDF = WP3Key.GetValue("WP3MemotyoFile")
        Wp3BackupFolder = WP3Key.GetValue("WP3BackupFolder")
        WP3StartImageFileName = WP3Key.GetValue("StartImage")

        WP3Key.Close()

1:
        ' Settings from the registry are taken only when the named data file exists.
        If My.Computer.FileSystem.FileExists(WP3DF) Then
            WP3DataPF = WP3DF
            WP3StartImageFile = WP3StartImageFileName
            WP3MemoDataFile = WP3MemoDF
            WP3dataBackUpFolder = Wp3BackupFolder

        ElseIf WP3DF = vbNullString And WP3DFChanged = False Then 'レジストリーも削除された時
            WP3DataPF = vbNullString
            WP3StartImageFile = vbNullString
            WP3MemoDataFile = vbNullString
            WP3dataBackUpFolder = vbNullString

            HyoziTop = 0

            CDSN = 0
        ElseIf WP3DFChanged And WP3DF <> vbNullString And My.Computer.FileSystem.FileExists(WP3DF) = False Then

            WP3DataPF = vbNullString

            HyoziTop = 0
            RR = 0

            MsgBox("データファイルが指定の場所に有りません。" & vbCrLf &
                    WP3DF & vbCrLf &
                    "「画面選択」→「各種設定」で" & vbCrLf &
                    "WorkPlan3+Imgのデータファイルの場所を指定してください。", MsgBoxStyle.Exclamation)

            WP3各種設定.ShowDialog()

        End If

    End Sub

    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click

        ' An empty search text would match every item, so the search is skipped.
        If TextBox5.Text = "" Then Exit Sub

        Dim jj As Integer

        ' The search resumes after the previous hit. Every non-matching item resets the start to
        ' 0, so a search that finds nothing more reports no match, and the next press begins from
        ' the top, as it does after a hit on the last item.
        If Lst3SerchStart >= ListBox3.Items.Count Then Lst3SerchStart = 0
        For jj = Lst3SerchStart To ListBox3.Items.Count - 1
            If InStr(ListBox3.Items.Item(jj), TextBox5.Text) > 0 Then

                ListBox3.SelectedIndex = jj

                Lst3SerchStart = jj + 1
                Exit For
            Else
                Lst3SerchStart = 0
            End If
        Next

        If Lst3SerchStart = 0 Then
            MsgBox(TextBox5.Text & "が含まれたプロジェクトは，ありません！")
            TextBox5.Text = ""
            TextBox5.Select()
        Else
            TextBox5.Select()
        End If

    End Sub

    Private Sub DataGridView1_MouseLeave(sender As Object, e As EventArgs) Handles DataGridView1.MouseLeave
        Label9.Visible = False
        Label9.Text = ""

    End Sub

    Private Sub DataGridView1_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        ' Handling this event keeps the grid from showing its default error dialog for a cell
        ' value it cannot convert.
        e.Cancel = False
    End Sub

    ''' <summary>
    ''' The parameter hides the CDSN field; the result is also stored in the shared RR field.
    ''' </summary>
    Public Function RowFromCDSN(CDSN As Object) As Integer

        Dim i As Integer

        ' Returns the 1-based position of the first row whose serial number matches; when none
        ' matches, RR keeps its earlier value and that is returned.
        For i = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1("dataserialnumber", i).Value = CDSN Then
                RR = i + 1
                Exit For
            End If
        Next

        Return RR

    End Function

    Private Sub ListBox5_Lostfocus(sender As Object, e As EventArgs) Handles ListBox5.LostFocus

        ListBox5.Visible = False
        Label7.Visible = False

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        TextBox2.Text = ListBox1.Text
    End Sub


    Private Sub メモ帳ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles メモ帳ToolStripMenuItem.Click

        Dim KeyName As RegistryKey

        Dim Waribiki As Boolean

        KeyName = Registry.CurrentUser
        Dim WP3Key As RegistryKey
        'キー作成
        Waribiki = True
        ' CreateSubKey opens the key or creates it, and the flag tells the notepad program that
        ' WorkPlan started it.
        WP3Key = KeyName.CreateSubKey(RegistryKeyName())
        WP3Key.SetValue("メモ帳起動fromWP3", Waribiki)
        WP3Key.Close()

        With Process1.StartInfo
            .UseShellExecute = True
            .FileName = Application.StartupPath & "\" & "WP3メモ帳.exe"
            .WindowStyle = ProcessWindowStyle.Normal
        End With

        Process1.EnableRaisingEvents = True
        Process1.Start()

        ' The form stays hidden until Process1_Exited sees the notepad program end and shows it
        ' again.
        Me.Hide()

    End Sub
    Private Sub Process1_Exited(sender As Object, e As EventArgs) Handles Process1.Exited

        ' Process1 is shared by several launches, so the handler decides by StartInfo.FileName
        ' which program ended.
        If Process1.StartInfo.FileName = Application.StartupPath & "\" & "WP3メモ帳.exe" Then
            Me.Enabled = True
            firstload = False
            再表示必要 = False
            WP3DFChanged = False
            Me.Visible = True
            DataGridView1.Select()
            ' Events are turned off again so a later exit of another launch does not run this
            ' branch on stale settings.
            Process1.EnableRaisingEvents = False

        ElseIf Process1.StartInfo.FileName = IO.Path.Combine(Application.StartupPath, "WP3DataFileEdit.exe") Then

            Dim WP3Key As RegistryKey = Registry.CurrentUser.OpenSubKey(RegistryKeyName())

            ' The form is reloaded only when the editor saved the same file that is currently
            ' open (its dialog joins the path with "/" on Linux, where this program's may hold "").
            Dim savedFile As String = WP3Key.GetValue("FEditSavedFile")

            If Strings.Replace(WP3DataPF, "\", "/") = Strings.Replace(savedFile, "\", "/") Then
                Me.Enabled = True
                firstload = False
                再表示必要 = True
                WP3DFChanged = True
                各種設定起動回数 = 0
                ' The file the editor wrote is read again and shown now (under Mono the window was
                ' activated already, before this handler ran).
                各種設定とデータの読み込み()
                WorkCheck_Activated(Me, EventArgs.Empty)
            End If
        End If
    End Sub

    Private Sub 画面選択ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 画面選択ToolStripMenuItem.Click

        ' Without a data file these screens have nothing to show, so their items are disabled
        ' before the menu opens.
        If WP3DataPF = vbNullString Then
            プロジェクト入力ToolStripMenuItem.Enabled = False
            進捗状況ToolStripMenuItem.Enabled = False
            年間計画ToolStripMenuItem.Enabled = False
            月別カレンダー表示ToolStripMenuItem.Enabled = False
            過去年ＰＪ参照ToolStripMenuItem.Enabled = False
            表示対象データ設定暫定ToolStripMenuItem.Enabled = False
        End If

    End Sub

    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click


        ' With BeforeNowYear 2 the shown data starts on January 1 of the year two years before
        ' today, and the picker cannot go earlier.
        BeforeNowYear = NumericUpDown1.Value
        DataStartYear = Today.Year - BeforeNowYear

        ' The date picker's floor must be set before the data is re-extracted, so date edits
        ' cannot reach years that are no longer loaded.
        DateTimePicker1.MinDate = DataStartYear & "/1/1"

        表示対象年データ抽出()

        各HyoziMode毎に表示()

        GroupBox3.Visible = False

        If BeforeNowYear = 0 Then
            Label11.Text = "本年以降のデータ表示"
        Else
            Label11.Text = "実施日 " & BeforeNowYear & " 年前データから表示"
        End If

        Button17.Visible = True
        ' The changed year range counts as unsaved data, so the save prompt covers it.
        wp3datachange = True
        表示範囲年変更 = True

    End Sub

    Private Sub Excel全行出力ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Excel全行出力ToolStripMenuItem.Click

        ' Full output sets the row range to every grid row and shows it in Label15, for example
        ' 0～41 for 42 rows.
        StartRowIndex = 0
        EndRowIndex = DataGridView1.Rows.Count - 1
        Label15.Text = StartRowIndex & "～" & EndRowIndex
        StartCol = 0
        EndCol = DataGridView1.ColumnCount - 1

        出力範囲 = "全行出力"
        エクセルへ出力(StartRowIndex, EndRowIndex)
    End Sub

    Private Sub Excel選択範囲出力ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Excel選択範囲出力ToolStripMenuItem.Click

        出力範囲 = "選択範囲出力"

        ' Every column is exported, but the rows come from the current StartRowIndex and
        ' EndRowIndex values.
        StartCol = 0
        EndCol = DataGridView1.ColumnCount - 1

        エクセルへ出力(StartRowIndex, EndRowIndex)

    End Sub

End Class

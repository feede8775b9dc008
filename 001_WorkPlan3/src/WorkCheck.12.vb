Imports System.IO
Imports System.ComponentModel
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Net

Partial Public Class WorkCheck
    Inherits System.Windows.Forms.Form

#Region "public変数定義"
#End Region

    Private Sub 最新のToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 最新のToolStripMenuItem.Click

        ' Checks the server's version text against this build and, if the user agrees, starts
        ' downloading the package. With no network it exits before any file work. Folder or
        ' download errors jump to errrtn, which only restores the cursor, so no message is shown
        ' in that case.
        Cursor = Cursors.AppStarting
        Dim r As MsgBoxResult

        If Not Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable() Then
            Enabled = True
            MsgBox("ネットワークに接続されていません。" & vbCrLf &
                   "ネットワーク接続を確認してから行ってください。", vbExclamation)
            Exit Sub
        End If

        ' Removes any VersionUnZip left by an earlier run, so the folder below is created fresh
        ' and the downloaded text is not mixed with old files.
        If My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\VersionUnZip") Then
            My.Computer.FileSystem.DeleteDirectory(Application.StartupPath & "\VersionUnZip",
                                                   FileIO.DeleteDirectoryOption.DeleteAllContents)
        End If

        Dim FileWebClient As System.Net.WebClient = Nothing
        Dim FileLocalFle As String = Nothing
        Dim FileServerFile As String = Nothing
        FileServerFile = "http://updates.example/DownloadFile/version.txt"
        Dim DownLoadFile As New Uri(FileServerFile)

        If FileWebClient Is Nothing Then
            FileWebClient = New Net.WebClient()
        End If

        ' Until On Error GoTo 0, a failure in creating the folder or downloading skips every
        ' comparison and prompt and lands at errrtn. Errors after that point are raised normally.
        On Error GoTo errrtn
        My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\VersionUnZip")
        FileLocalFle = Application.StartupPath & "\VersionUnZip\version.txt"
        ' Synchronous download with no credentials, no progress UI, a 60000 ms timeout and
        ' overwrite on. The method blocks until the text file is on disk or the timeout raises an
        ' error.
        My.Computer.Network.DownloadFile(DownLoadFile, FileLocalFle, "", "", False, 60000, True, FileIO.UICancelOption.DoNothing)
        FileWebClient.Dispose()
        On Error GoTo 0
        Dim ZipFilePath As String = Application.StartupPath & "\VersionUnZip\Version.txt"
        'zipファイルの中のファイルの一覧を表示する
        Dim AllStr As String = My.Computer.FileSystem.ReadAllText(ZipFilePath)

        DownLoadVersion = Mid(AllStr, 1, 7)
        Dim ShurusAry As String = Mid(AllStr, 8)
        ' Comparing a String with Nothing in VB treats Nothing as an empty string, so this is
        ' skipped when no notes follow the version. Each note becomes a tab-indented line, giving
        ' vbTab & "fixA" & vbCrLf & vbTab & "fixB" & vbCrLf for the example above.
        If ShurusAry <> Nothing Then
            Dim Shurus() = Split(ShurusAry, ",")
            Dim su As Integer = UBound(Shurus)
            ShurusAry = Nothing
            For i = 0 To su
                ShurusAry += vbTab & Shurus(i) & vbCrLf
            Next
        End If

        ' The scratch folder is removed once the text has been read. Only the values in
        ' DownLoadVersion and ShurusAry are kept.
        My.Computer.FileSystem.DeleteDirectory(Application.StartupPath & "\VersionUnZip",
                                                   FileIO.DeleteDirectoryOption.DeleteAllContents)
        Enabled = True
        Dim NowVer As String = Replace(Application.ProductVersion, ".", "", , 3)
        Dim DLVer As String = Replace(DownLoadVersion, ".", "", , 3)
        ' Equal versions still offer a re-download, with No as the default button. No leaves the
        ' method before any download; Yes falls through to WP3ImgDownLoad.
        If Val(NowVer) = Val(DLVer) Then
            If ShurusAry <> Nothing Then
                r = MsgBox("現在ご使用中のヴァージョンは、（v." & Application.ProductVersion & "）です！" & vbCrLf &
                           "主な修正内容は、" & vbCrLf &
                           ShurusAry & "です。" & vbCrLf &
                           "最新版（v." & DownLoadVersion & "）をダウンロードしますか　？", vbCritical + vbQuestion + vbYesNo + vbDefaultButton2)
            Else
                r = MsgBox("現在ご使用中のヴァージョンは、（v." & Application.ProductVersion & "）で，最新版と同じです！" & vbCrLf &
                           "主な修正内容は、" & vbCrLf &
                           ShurusAry & "です。" & vbCrLf &
                           vbCrLf &
                           "最新版（v." & DownLoadVersion & "）をダウンロードしますか　？", vbCritical + vbQuestion + vbYesNo + vbDefaultButton2)
            End If
            If r = vbNo Then
                Exit Sub
            End If
        ElseIf Val(NowVer) < Val(DLVer) Then
            If ShurusAry <> Nothing Then
                r = MsgBox("現在ご使用中のヴァージョン（v." & Application.ProductVersion & ")よりも" & vbCrLf &
                           "新しいヴァージョン（v." & DownLoadVersion & "）がアップロードされています！" & vbCrLf &
                           "主な修正内容は、" & vbCrLf &
                           ShurusAry & "です。" & vbCrLf &
                           "最新版(v." & DownLoadVersion & ")をダウンロードしますか　？", vbCritical + vbQuestion + vbYesNo)
            Else
                r = MsgBox("現在ご使用中のヴァージョンは、（v." & Application.ProductVersion & "）です！" & vbCrLf &
                           "主な修正内容は、" & vbCrLf &
                           ShurusAry & "です。" & vbCrLf &
                           vbCrLf &
                           "最新版（v." & DownLoadVersion & "）をダウンロードしますか　？", vbCritical + vbQuestion + vbYesNo + vbDefaultButton2)
            End If
            If r = vbNo Then
                Exit Sub
            End If
        ElseIf Val(NowVer) > Val(DLVer) Then
            r = MsgBox("アップロードされてるWorkPlan3+Imgは、現在ご使用中のヴァージョン（v." & Application.ProductVersion & ")よりも" & vbCrLf &
                       "古いヴァージョン（v." & DownLoadVersion & "）です！" & vbCrLf &
                       vbCrLf &
                       "ヴァージョンダウンになりますが、WorkPlan3+Img(v." & DownLoadVersion & ")をダウンロードしますか　？", vbCritical + vbQuestion + vbYesNo + vbDefaultButton2)
            If r = vbNo Then
                Exit Sub
            End If
        End If
        ' Reached only when one of the prompts was answered Yes.
        WP3ImgDownLoad()
' Both the error path and the normal path end here, restoring the cursor.
errrtn:

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Starts the package download in the background and returns without waiting. Enabled is set
    ''' back to True by DownloadClient_DownloadFileCompleted, not by this method.
    ''' </summary>
    Private Sub WP3ImgDownLoad()

        Cursor = Cursors.AppStarting
        Enabled = False

        Dim DownloadClient As System.Net.WebClient = Nothing
        Dim ClientLacalFile As String = Nothing
        Dim ClientServerFile As String = Nothing
        ' The zip is saved directly into the startup folder, replacing any earlier file of that
        ' name.
        ClientLacalFile = Application.StartupPath & "\WorkPlan3ImgNeed.zip"
        ClientServerFile = "http://updates.example/DownloadFile/WorkPlan3ImgNeed.zip"
        Dim DownLoadFile As New Uri(ClientServerFile)

        If DownloadClient Is Nothing Then
            ' The completion handler is attached before the download starts, so the finishing
            ' event reaches it.
            DownloadClient = New Net.WebClient()
            'ダウンロード完了時のイベントにハンドラを追加する
            AddHandler DownloadClient.DownloadFileCompleted, AddressOf DownloadClient_DownloadFileCompleted
        End If

        Cursor = Cursors.AppStarting
        Enabled = False

        'ダウンロードを始める
        DownloadClient.DownloadFileAsync(DownLoadFile, ClientLacalFile)
        DownloadClient.Dispose()

        ' WP3UnZip is recreated empty under the startup path each time a download begins.
        If My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\WP3UnZip") Then
            My.Computer.FileSystem.DeleteDirectory(Application.StartupPath & "\WP3UnZip",
                                                       FileIO.DeleteDirectoryOption.DeleteAllContents)
        End If
        My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\WP3UnZip")
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs when the background download finishes. Cancellation and errors only write to the
    ''' console. On success the user is told the downloaded version applies from the next start, and
    ''' DownloadWP3 is set. Enabled is restored in all three cases, so the form is not left locked.
    ''' </summary>
    Private Sub DownloadClient_DownloadFileCompleted(sender As Object, e As AsyncCompletedEventArgs)
        If e.Cancelled Then
            Console.WriteLine("キャンセルされました。")
        ElseIf e.Error IsNot Nothing Then
            Console.WriteLine("エラー:{0}", e.Error.Message)
        Else
            MsgBox("「WorkPlan3+Img」(" & DownLoadVersion & ") のダウンロードが完了しました。" & vbCrLf &
                    vbCrLf & "次回の起動からダウンロードしたバージョンに変わります。")
            DownloadWP3 = True
            Cursor = Cursors.Default
        End If
        Enabled = True
    End Sub

    Private Sub ToVectorWorkPlan3PageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToVectorWorkPlan3PageToolStripMenuItem.Click
        ' The web page is opened in the default browser only when a network is available.
        If Not Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable() Then
            MsgBox("ネットワークに接続されていません。" & vbCrLf &
                   "ネットワーク接続を確認してから行ってください。", vbExclamation)
            Exit Sub
        End If
        Process.Start("https://www.vector.co.jp/soft/winnt/business/se522291.html")
    End Sub

    Private Sub 本年データを次年データにCopyして追加ToolStripMenuItem_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 本年データを次年データにCioyして追加ToolStripMenuItem.MouseEnter
        ' These hover hints in Label9 describe the item under the mouse. The MouseLeave handlers
        ' further down hide Label9 again.
        Label9.Text = "選択範囲のデータをCopyして追加します。  範囲行を選択してください。"
    End Sub

    Private Sub プロジェクト関連画像表示ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles プロジェクト関連画像表示ToolStripMenuItem.Click
        ' With the colon, both MsgBox and Exit Sub belong to the single-line If, so the method
        ' goes on only when at least one project exists.
        If PJsu = 0 Then MsgBox("プロジェクトがありません", vbExclamation) : Exit Sub
        Me.Hide()
        ' The image view opens in project-order mode 1; any other mode is switched back and
        ' redrawn first. Imagehyozi is shown modelessly, so this form stays hidden after the call
        ' returns.
        If Hyozimode > 1 Then
            Hyozimode = 1 : 各HyoziMode毎に表示()
        End If
        Imagehyozi.Show()
    End Sub

    Private Sub 本年データを丸ごとコピーして次年度に追加_MouseEnter(sender As Object, e As EventArgs) Handles 本年データを丸ごとコピーして次年度に追加.MouseEnter
        Label9.Text = "実施日が今年のプロジェクトをコピーし、次年度に追加します。"
    End Sub

    ''' <summary>
    ''' Opens the image view for the project on the current row and waits for it to close before
    ''' showing this form again. fromform records this caller unless it already holds
    ''' PreProjectCheck, which is kept.
    ''' </summary>
    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click
        If PJsu = 0 Then MsgBox("プロジェクトがありません", vbExclamation) : Exit Sub
        CurrentHyoziPJIndex = DataGridView1("HyoziPJNum", DataGridView1.CurrentRow.Index).Value
        Me.Hide()
        Cursor = Cursors.AppStarting
        If fromform <> "PreProjectCheck" Then fromform = "Workcheck"
        Imagehyozi.ShowDialog()
        Me.Show()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' When the grid loses focus, the note in TextBox1 is saved for the current record CDSN, and a
    ''' change is flagged only if the text differs. Any error, for example CDSN outside wp3Bikoran,
    ''' is ignored.
    ''' </summary>
    Private Sub DataGridView1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.Leave
        On Error GoTo errrtn
        If TextBox1.Text <> wp3Bikoran(CDSN) Then
            wp3Bikoran(CDSN) = TextBox1.Text
            wp3datachange = True
        End If
errrtn:
    End Sub

    ''' <summary>
    ''' Runs the start screen only once. firstload is cleared first, so later calls go straight to
    ''' refreshing the group list. Values 1 to 3 open a screen modally, and this form is hidden
    ''' after it closes. Any other value shows nothing but still hides this form.
    ''' </summary>
    Private Sub FirstLoadScreenSerect()
        If firstload = True Then
            firstload = False
            Select Case FirstLoadScreen
                Case 1
                    If 表示形式 = "Calendar" Then
                        月別表示カレンダー.ShowDialog()
                    Else
                        一覧表形式Calendar.ShowDialog()
                    End If
                Case 2
                    Nenkankeikaku.ShowDialog()
                Case 3
                    過去年参照.ShowDialog()
            End Select
            Me.Hide()
        End If
        GListIndexSelectedをGroupSelectListに表示()
    End Sub

    Private Sub WorkCheck_Move(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Move
        ' Moves during start-up are ignored, and WorkCheck_Resize clears moved again.
        If firstload = False Then moved = True
    End Sub

    Private Sub 削除時保存データ表示ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 削除時保存データ表示ToolStripMenuItem.Click
        ' Mode 5 lists data kept at deletion time, and Button11 is relabelled to restore it.
        Hyozimode = 5
        表示モードにボタンの色を戻す()
        各HyoziMode毎に表示()
        Button11.Text = "Data復活"
    End Sub

    Private Sub PJごとWorkCheckToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PJごとWorkCheckToolStripMenuItem.Click
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        CurrentPJindex = DataGridView1("PJIndex", DataGridView1.CurrentRow.Index).Value
        CurrentHyoziPJIndex = DataGridView1("HyoziPJNum", DataGridView1.CurrentRow.Index).Value
        ' The colon makes both statements conditional, so the switch and the project-order redraw
        ' happen only when the mode is not already 1. PerProjectCheck then opens with the two
        ' indices read from the current row.
        If Hyozimode <> 1 Then Hyozimode = 1 : プロジェクト順表示()
        PerProjectCheck.Show()
    End Sub

    Private Sub Label17_Click(sender As Object, e As EventArgs) Handles Label17.Click
        ' Toggles automatic column fitting. The first visible row and the current record's serial
        ' number are saved first. Afterwards the grid is scrolled back and the cursor placed on
        ' that record's row, taking RowFromCDSN minus one as the index, so the position survives
        ' the redraw. Each failing step, such as having no current row, is skipped.
        On Error Resume Next
        HyoziTop = DataGridView1.FirstDisplayedScrollingRowIndex
        CDSN = DataGridView1("dataserialnumber", DataGridView1.CurrentRow.Index).Value
        RR = RowFromCDSN(CDSN)
        ' With fitting on, only a vertical scrollbar is shown because the columns are scaled to
        ' the width. With it off, both scrollbars return.
        If ColWidthAutoAdjust = True Then
            Label17.Text = "列幅自動調整OFF"
            ColWidthAutoAdjust = False
            DataGridView1.ScrollBars = ScrollBars.Both
        Else
            Label17.Text = "列幅自動調整ON"
            ColWidthAutoAdjust = True
            DataGridView1.ScrollBars = ScrollBars.Vertical
            ColWidthChangeByResio()
        End If
        DataGridView1.FirstDisplayedScrollingRowIndex = HyoziTop
        DataGridView1.CurrentCell = DataGridView1(0, RR - 1)
    End Sub

    ''' <summary>
    ''' Scales the leading columns so that together they fill the grid width: mode 2 uses columns 0
    ''' to 3, other modes 0 to 4. Example: columns summing 500 px in a 1014 px grid with more rows
    ''' than fit. 14 px is reserved, the ratio is 1000/500 = 2, and each stored HyozimodeColwidth is
    ''' doubled before the redraw.
    ''' </summary>
    Private Sub ColWidthChangeByResio()
        Dim colresiotrk As Double
        Dim totalwidth, su1 As Integer
        Dim Tatesu As Integer = 0
        Dim tmp As Integer
        If Hyozimode = 2 Then tmp = 3 Else tmp = 4
        For i = 0 To tmp
            Tatesu += DataGridView1.Columns(i).Width
        Next
        su1 = DataGridView1.DisplayedRowCount(False)
        totalwidth = DataGridView1.Width
        ' When not every row is displayed, a vertical scrollbar takes 14 px of the width.
        If DataGridView1.Rows.Count > su1 Then
            totalwidth -= 14 'Trackerの幅
        End If
        colresiotrk = totalwidth / Tatesu
        For i = 0 To tmp
            HyozimodeColwidth(Hyozimode, i) = DataGridView1.Columns(i).Width * colresiotrk
        Next
        各HyoziMode毎に表示()
        HyozimodeColwidthhenkozumi = False
    End Sub

    Private Sub Label17_MouseEnter(sender As Object, e As EventArgs) Handles Label17.MouseEnter
        Label9.Text = "列幅調整モードを表示　　クリックしてモード切り替えします。"
        Label9.Visible = True
    End Sub

    Private Sub 登録画像フォルダ内整理プロジェクトに関連しない画像の削除整理ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 登録画像フォルダ内整理プロジェクトに関連しない画像の削除整理ToolStripMenuItem.Click
        ' Cancel stops before anything is deleted.
        If MsgBox("プロジェクトが完全に削除された場合，そのプロジェクトに関連する画像を削除します。", vbOKCancel) = vbCancel Then Exit Sub
        ' PJCSN is passed ByRef and counts the files 画像整理 deletes, so zero means nothing was
        ' removed.
        Dim PJCSN As Integer = 0
        画像整理(PJCSN)
        If PJCSN = 0 Then
            MsgBox("削除された画像ファイルは，ありません")
        Else
            MsgBox(PJCSN & "個の画像ファイルが削除されました。")
        End If
    End Sub

    ''' <summary>
    ''' Deletes each file in Wp3ImgFolder whose name is not registered to any project 1 to PJsu,
    ''' adding one to sakuzyofilesu per deletion. Registration data is read first if not yet loaded.
    ''' Any error stops the scan at err0, and files deleted before it stay counted.
    ''' </summary>
    Private Sub 画像整理(ByRef sakuzyofilesu)
        If ImgPJgotoTorokusu Is Nothing Then PerProjectCheck.WP3ImageDataPF読込()
        Workinglist.Items.Clear()

        Workinglist.Sorted = True
        On Error GoTo err0

        For i = 1 To PJsu
            If ImgPJgotoTorokusu(i) > 0 Then
                For j = 1 To ImgPJgotoTorokusu(i)
                    ' Workinglist serves only as a lookup of registered names. A name registered
                    ' to several projects is added once per registration, which does not change
                    ' the lookup.
                    Workinglist.Items.Add(Img登録DataName(i, j))
                Next
            End If
        Next


        Dim filename As String = Nothing
        ' File names are stored from index 1 upward, and index 0 stays unused to match the 1-based
        ' loop below.
        Dim ImageFileList(0) As String
        Dim fileCount As Integer = 0

        For Each filename In System.IO.Directory.GetFiles(Wp3ImgFolder)
            fileCount = fileCount + 1
            ReDim Preserve ImageFileList(fileCount)
            ImageFileList(fileCount) = System.IO.Path.GetFileName(filename)
        Next

        For ii = 1 To fileCount
            ' Only the bare file name is compared, by string equality, against the registered
            ' names.
            If Workinglist.Items.IndexOf(ImageFileList(ii)) = -1 Then
                My.Computer.FileSystem.DeleteFile(Wp3ImgFolder & "\" & ImageFileList(ii))
                sakuzyofilesu += 1
            End If
        Next
err0:
    End Sub

    Private Sub Label17_MouseLeave(sender As Object, e As EventArgs) Handles Label17.MouseLeave
        Label9.Visible = False
    End Sub

    Private Sub Label11_MouseLeave(sender As Object, e As EventArgs) Handles Label11.MouseLeave
        Label9.Visible = False
    End Sub

    Private Sub Button11_MouseLeave(sender As Object, e As EventArgs) Handles Button11.MouseLeave
        Label9.Visible = False
    End Sub

    Private Sub Button12_MouseLeave(sender As Object, e As EventArgs) Handles Button12.MouseLeave
        Label9.Visible = False
    End Sub

    ''' <summary>
    ''' Writes the image registrations with fixed file number 3 in this order: PJsu, the folder
    ''' count and each ImgFolder entry from index 1. Then, for each project, its mark, its image
    ''' count, and for each image the name, shot date-time and memo. A reader must take the values
    ''' in this same order.
    ''' </summary>
    Public Sub Wp3ImageDataPF書込()
        On Error GoTo errtn
        ' The image folder is created if it is missing.
        If Not My.Computer.FileSystem.DirectoryExists(Wp3ImgFolder) Then
            My.Computer.FileSystem.CreateDirectory(Wp3ImgFolder)
        End If

        FileOpen(3, WP3ImageDataPF, OpenMode.Output)      'テキストファイルを開く

        'PJsuついては、WP3ImageDataPFがあるかどうかで判断する
        Write(3, PJsu)    '各PJ毎の登録データsu
        ' Index 0 of ImgFolder is not written, and UBound serves as the count of entries from 1.
        Write(3, UBound(ImgFolder))
        For i = 1 To UBound(ImgFolder)
            Write(3, ImgFolder(i))
        Next

        ' Projects added since the image data was read have no registrations yet.
        ReDim Preserve ImgMarkCheck(PJsu) : ReDim Preserve ImgPJgotoTorokusu(PJsu)
        For ii = 1 To PJsu
            Write(3, ImgMarkCheck(ii))
            Write(3, ImgPJgotoTorokusu(ii))
            For jj = 1 To ImgPJgotoTorokusu(ii)
                Write(3, Img登録DataName(ii, jj))
                Write(3, Img撮影日時(ii, jj))
                Write(3, ImgEntryMemo(ii, jj))
            Next
        Next

        FileClose(3)
        Exit Sub
' FileClose is called here too, so file number 3 is released even when writing stopped partway.
' The message shows the file path and the error text.
errtn:
        FileClose(3)
        MsgBox("画像登録データを記録できませんでした。" & vbCrLf & WP3ImageDataPF & vbCrLf & Err.Description)
    End Sub

    ''' <summary>
    ''' Moves TmpStockFile in the startup folder to a stock file named after WP3DataPF up to its
    ''' first dot, so that name must contain a dot. Example: "Plan.wp3" gives InStr 5 and Left of 4
    ''' characters, so the target is "PlanFileDataStock", overwritten if present. Nothing happens
    ''' when the temp file is absent.
    ''' </summary>
    Private Sub StockDataFile書込()
        If My.Computer.FileSystem.FileExists(Application.StartupPath & "\TmpStockFile") Then
            My.Computer.FileSystem.CopyFile(Application.StartupPath & "\TmpStockFile",
                                            Application.StartupPath & "\" _
                                                & Strings.Left(My.Computer.FileSystem.GetName(WP3DataPF),
                                                       InStr(My.Computer.FileSystem.GetName(WP3DataPF), ".") - 1) _
                                                & "FileDataStock", True)
            ' The temp file is deleted only after the copy has succeeded, so a failed copy leaves
            ' it for the next call.
            My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\TmpStockFile")
        End If
    End Sub

    Private Sub 最近使用したファイルからドロップToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 最近使用したファイルからドロップToolStripMenuItem.Click
        ' Opens Explorer at the user's Recent items folder.
        Process.Start("EXPLORER.EXE", Environment.GetFolderPath(Environment.SpecialFolder.Recent))
    End Sub

    Private Sub エクスプローラからドロップ_Click(sender As Object, e As EventArgs) Handles エクスプローラからドロップ.Click
        TextBox2.Text = ""
        Process.Start("EXPLORER.EXE")
    End Sub

    ''' <summary>
    ''' Applies the group choice from Panel2, redraws for the current mode and then calls NearToday.
    ''' </summary>
    Private Sub Button25_Click(sender As Object, e As EventArgs) Handles Button25.Click
        選択グループ名を表示し配列GListIndexSelectedを更新する()
        各HyoziMode毎に表示()
        NearToday()
    End Sub

    Private Sub OpenFileDialogから選択_Click(sender As Object, e As EventArgs) Handles OpenFileDialogから選択.Click
        TextBox2.Text = ""
        ' The chosen file is added to ListBox1 and made the selected entry before 作業ファイル更新 runs. A
        ' file already listed is added again, and IndexOf returns the first match, so the earlier
        ' entry becomes selected.
        With OpenFileDialog1
            .Title = "データファイルの追加登録"
            .FileName = ""
        End With

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            ListBox1.Items.Add(OpenFileDialog1.FileName)
            TextBox2.Text = OpenFileDialog1.FileName
            ListBox1.SelectedIndex = ListBox1.Items.IndexOf(TextBox2.Text)
            作業ファイル更新()
        End If
        ' Focus returns to ListBox1 whether or not a file was chosen.
        ListBox1.Select()
    End Sub

    ''' <summary>
    ''' Lays out the controls from the form size. Example: a 1000 px grid gives TextBox1 400 px and
    ''' ListBox1 600 px starting at Button7, with TextBox2 filling 600 px minus Button7's width. The
    ''' grid height leaves room for ListBox1, TextBox2 and a 77 px margin.
    ''' </summary>
    Private Sub WorkCheck_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        '他のフォームから表示を変更した場合のための対応
        DataGridView1.Width = Me.Width - DataGridView1.Left - 20
        TextBox1.Width = DataGridView1.Width * 0.4
        Button7.Left = DataGridView1.Left + TextBox1.Width
        TextBox2.Left = DataGridView1.Left + TextBox1.Width + Button7.Width
        TextBox2.Width = DataGridView1.Width * 0.6 - Button7.Width
        ListBox1.Left = Button7.Left
        ListBox1.Width = DataGridView1.Width - TextBox1.Width
        DataGridView1.Height = Me.Height - DataGridView1.Top - ListBox1.Height - TextBox2.Height - 77
        Label9.Width = DataGridView1.Width
        ' When fitting is on, the column widths are recomputed on each resize.
        If ColWidthAutoAdjust = True Then ColWidthChangeByResio()
        DataGridView1.Cursor = Cursors.Default
        moved = False
        ' After start-up, any resize flags wp3datachange.
        If firstload = False Then wp3datachange = True
        ' TextBox1 is set to the grid width minus ListBox1, which equals the 40% value above apart
        ' from rounding.
        TextBox1.Width = DataGridView1.Width - ListBox1.Width
    End Sub

    Private Sub GroupSelectList_MouseEnter(sender As Object, e As EventArgs) Handles GroupSelectList.MouseEnter
        Label9.Text = "表示グループを選択します。   複数グループも選択できます。"
        Label9.Visible = True
    End Sub

    ''' <summary>
    ''' Re-extracts the group names with グループ種類 and rebuilds the list with All Group at item 0 and
    ''' groupSyurui(i) at item i. Only All Group ends up selected, and GListIndexSelected is not
    ''' updated here.
    ''' </summary>
    Private Sub グループ名再抽出ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles グループ名再抽出ToolStripMenuItem.Click
        グループ種類()
        GroupSelectList.Items.Clear()
        GroupSelectList.Items.Add("All Group")
        For i = 1 To Groupsu
            ' A placeholder is added and then replaced, keeping list index i aligned with
            ' groupSyurui(i).
            GroupSelectList.Items.Add(1)
            GroupSelectList.Items(i) = groupSyurui(i)
            GroupSelectList.SetSelected(i, False)
        Next
        GroupSelectList.SetSelected(0, True)
    End Sub

    Private Sub GroupSelectList_MouseLeave(sender As Object, e As EventArgs) Handles GroupSelectList.MouseLeave
        Label9.Text = ""
    End Sub

    Private Sub 表示グループの指定ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 表示グループの指定ToolStripMenuItem.Click, ToolStripMenuItem1.Click
        ' Toggles Panel2. On opening, the list is sized at 15 px per row for UBound(groupSyurui) +
        ' 2 rows, so UBound 3 gives 75 px. The panel height follows only with at least two groups,
        ' and the list is then refilled from GListIndexSelected.
        If Panel2.Visible = False Then
            Panel2.Visible = True
            Panel2.BringToFront()
            GroupSelectList.Height = 15 * (UBound(groupSyurui) + 2)
            If Groupsu >= 2 Then
                Panel2.Height = GroupSelectList.Height + 15
            End If
            GListIndexSelectedをGroupSelectListに表示()
        Else
            Panel2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' GListIndexSelected has slots 0 to Groupsu + 1: 0 is All Group, 1 to Groupsu the single
    ''' groups, and Groupsu + 1 an extra flag that also forces All Group. If either of the two is
    ''' set, only All Group is selected and the single flags are cleared. Otherwise each group's
    ''' flag is mirrored into the list. The extra flag is reset either way.
    ''' </summary>
    Private Sub GListIndexSelectedをGroupSelectListに表示()
        GroupSelectList.Items.Clear()
        For i = 0 To Groupsu
            GroupSelectList.Items.Add(1)
            If i = 0 Then
                GroupSelectList.Items(0) = "All Group"
            Else
                GroupSelectList.Items(i) = groupSyurui(i)
            End If
        Next
        If GListIndexSelected(0) Or GListIndexSelected(Groupsu + 1) Then
            GroupSelectList.SetSelected(0, True)
            For i = 1 To Groupsu
                GroupSelectList.SetSelected(i, False)
                GListIndexSelected(i) = False
            Next
            GListIndexSelected(Groupsu + 1) = False
        Else
            GroupSelectList.SetSelected(0, False)
            GListIndexSelected(Groupsu + 1) = False
            For i = 1 To Groupsu
                If GListIndexSelected(i) = True Then
                    GroupSelectList.SetSelected(i, True)
                Else
                    GroupSelectList.SetSelected(i, False)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies the list's selection into GListIndexSelected, slot 0 included. Label18 shows the
    ''' selected names separated by single spaces, with the trailing space trimmed. The extra flag
    ''' at Groupsu + 1 is cleared, focus moves to the grid and Panel2 closes.
    ''' </summary>
    Private Sub 選択グループ名を表示し配列GListIndexSelectedを更新する()
        Label18.Text = ""
        GroupSelectList.Items(0) = "All Group"
        For i = 0 To Groupsu
            If GroupSelectList.GetSelected(i) = True Then
                GListIndexSelected(i) = True
                Label18.Text += GroupSelectList.Items(i) & " "
            Else
                GListIndexSelected(i) = False
            End If
        Next
        GListIndexSelected(Groupsu + 1) = False
        Label18.Text = Trim(Label18.Text)
        DataGridView1.Select()
        Panel2.Visible = False
    End Sub

    Private Sub SelectRowHyozi()
        ' When the output range was the selection, rows StartRowIndex to EndRowIndex, inclusive,
        ' are selected again through their first cell. 出力範囲 is cleared on every call, so this
        ' happens only once per output.
        If 出力範囲 = "選択範囲出力" Then
            For RI = StartRowIndex To EndRowIndex
                DataGridView1(0, RI).Selected = True
            Next
        End If
        出力範囲 = Nothing
    End Sub

    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        ' Unlike DataGridView1_Leave, this stores the note and sets wp3datachange even when the
        ' text did not change.
        wp3Bikoran(CDSN) = TextBox1.Text
        wp3datachange = True
    End Sub
End Class

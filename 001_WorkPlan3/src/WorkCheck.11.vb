' Part of the WorkCheck form that copies a year's work records into another year, removes
' duplicate records, rebuilds and regroups the shared record arrays, resets settings and shows
' hover hints in Label9. Records live in shared parallel arrays (wp3Zissibi, wp3Project, wp3Sagyo
' and others) indexed 1 to zenwpdatasu, with slot 0 unused. Copies are appended to the end of
' those arrays. Deletions and reordering go through Workinglist, which holds sortable keys ending
' in a four-digit record index. 追加削除データを処理し仕分けする then rebuilds the arrays in that list's order and
' groups records into PjSiwakeData by project and 実施日. After a change, the display routines run
' and wp3datachange is set; 次年度データ作成作業 checks that flag and calls 各種設定及びＰＪデータ記録 before it copies.
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

Partial Public Class WorkCheck
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends a copy of each grid row whose 実施日 falls in 指定年 to the end of the record arrays,
    ''' moving its dates by 作成年 − 指定年 years. With marugoto True, planned dates and notes are copied
    ''' with only the year shifted. With False, the user is first asked whether a recorded 処理日
    ''' should become the new planned date, and the notes are cleared. Callers set 指定年 and 作成年
    ''' first.
    ''' </summary>
    Private Sub 次年度データ作成作業(ByVal marugoto)
        Dim NendoKeiread As MsgBoxResult
        ' A whole-year copy skips the question and leaves NendoKeiread unset; the marugoto branch
        ' below is tested first, so that value is then never read.
        If marugoto = False Then
            NendoKeiread = MsgBox("指定年データをCopyする際，「処理日」を「作業予定日」に書き換えますか　？" + vbCrLf + _
                            "（作業予定日はプラン作成時に設定したものであり，処理日が記載されている場合,実際の処理日を新作業予定日に反映します。）" _
                            + vbCrLf + vbCrLf _
                            + "Yes=>指定年の処理日を元に新作業予定日としてコピーします。 " + vbCrLf _
                            + "No=>新作業予定日は、指定年の作業予定日を元にコピーします。", _
                            MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question)
            ' Cancel hides the year-selection panel and copies nothing.
            If NendoKeiread = MsgBoxResult.Cancel Then
                GroupBox4.Visible = False
                Exit Sub
            End If
        End If

        ' Pending changes are passed to 各種設定及びＰＪデータ記録 before any record is added.
        If wp3datachange = True Then
            各種設定及びＰＪデータ記録()
        End If

        Dim Irow As Integer

        Label15.Text = ""
        Dim Nensa As Integer
        ' For example, 指定年 2023 and 作成年 2024 give 1; a target year earlier than the source gives a
        ' negative shift.
        Nensa = 作成年 - 指定年
        ' Rows come from the grid, so only records currently displayed are copied. The grid is not
        ' refreshed until after the loop, so new records are never revisited.
        For r As Integer = 0 To DataGridView1.Rows.Count - 1
            ' The dataserialnumber column maps a grid row back to its array index.
            Irow = DataGridView1.Item("dataserialnumber", r).Value
            If CDate(wp3Zissibi(Irow)).Year = 指定年 Then
                ' Each copy takes the next free index, and every parallel array must grow to that
                ' index together or the assignments below would go out of range.
                zenwpdatasu = zenwpdatasu + 1
                ReDim Preserve wp3group(zenwpdatasu)
                ReDim Preserve wp3Zissibi(zenwpdatasu)
                ReDim Preserve wp3Project(zenwpdatasu)
                ReDim Preserve wp3Sagyo(zenwpdatasu)
                ReDim Preserve wp3Sagyoyoteibi(zenwpdatasu)
                ReDim Preserve wp3Bikoran(zenwpdatasu)
                ReDim Preserve WP3DelKill(zenwpdatasu)
                ReDim Preserve WP3TmpDataSelialNumber(zenwpdatasu)
                ReDim Preserve wp3FileData(zenwpdatasu)
                ReDim Preserve wp3Syoribi(zenwpdatasu)
                ReDim Preserve wp3MarkOnOff(zenwpdatasu)

                wp3group(zenwpdatasu) = wp3group(Irow)
                wp3Project(zenwpdatasu) = wp3Project(Irow)
                ' Date strings are taken to start with a four-digit year: "2023/04/10" with Nensa
                ' 1 becomes "2024" + "/04/10". The year is read through CDate and the rest is kept
                ' by position.
                wp3Zissibi(zenwpdatasu) = CStr(CDate(wp3Zissibi(Irow)).Year + Nensa) + Mid(wp3Zissibi(Irow), 5)
                wp3Sagyo(zenwpdatasu) = wp3Sagyo(Irow)
                If marugoto = True Then
                    wp3Sagyoyoteibi(zenwpdatasu) = CStr(CDate(wp3Sagyoyoteibi(Irow)).Year + Nensa) + Mid(wp3Sagyoyoteibi(Irow), 5)
                ElseIf NendoKeiread = MsgBoxResult.Yes Then
                    If wp3Syoribi(Irow) <> "" Then
                        ' The first four characters are the year and six characters are kept from
                        ' position 5, so "2023/05/02" with Nensa 1 gives "2024/05/02". Left
                        ' returns a string, so + Nensa relies on VB's implicit numeric conversion
                        ' before Val and CStr.
                        wp3Sagyoyoteibi(zenwpdatasu) = CStr(Val(Strings.Left(wp3Syoribi(Irow), 4) + Nensa)) + Mid(wp3Syoribi(Irow), 5, 6)
                    Else
                        ' With no 処理日, the planned date is shifted as in the No case.
                        wp3Sagyoyoteibi(zenwpdatasu) = CStr(CDate(wp3Sagyoyoteibi(Irow)).Year + Nensa) + Mid(wp3Sagyoyoteibi(Irow), 5)
                    End If
                ElseIf NendoKeiread = MsgBoxResult.No Then
                    wp3Sagyoyoteibi(zenwpdatasu) = CStr(CDate(wp3Sagyoyoteibi(Irow)).Year + Nensa) + Mid(wp3Sagyoyoteibi(Irow), 5)
                End If
                ' The copy starts as undone: no 処理日, not marked and not flagged for deletion.
                wp3Syoribi(zenwpdatasu) = ""
                If marugoto = False Then
                    wp3Bikoran(zenwpdatasu) = ""
                Else
                    wp3Bikoran(zenwpdatasu) = wp3Bikoran(Irow)
                End If

                WP3DelKill(zenwpdatasu) = ""
                ' The serial is the new index as text, so it equals the record's position.
                WP3TmpDataSelialNumber(zenwpdatasu) = CStr(zenwpdatasu)
                wp3FileData(zenwpdatasu) = wp3FileData(Irow)
                wp3MarkOnOff(zenwpdatasu) = False

            End If
        Next

        プロジェクト種類()
        表示対象年データ抽出()
        Hyozimode = 1
        各HyoziMode毎に表示()
        wp3datachange = True


    End Sub


    ''' <summary>
    ''' Removes records that match another in 実施日, project, planned date and work, keeping the first
    ''' of each run. Only neighbouring members of each PjSiwakeData group are compared, so equal
    ''' records are caught only when adjacent in the group's order. The groups must be current, as
    ''' built by 追加削除データを処理し仕分けする.
    ''' </summary>
    Private Sub 重複データの削除ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 重複データの削除ToolStripMenuItem.Click
        Dim Irow1, Irow2 As Integer
        Dim Kaunter As Integer
        ' Sized 0 to zenwpdatasu so it can be indexed by record number; entries default to False,
        ' meaning keep.
        Dim WP3delbool(zenwpdatasu) As Boolean

        For i = 1 To PJsu
            For j = 1 To PjSiwakeDatasu(i) - 1
                WP3delbool(PjSiwakeData(i, 1)) = False
                Irow1 = PjSiwakeData(i, j)
                Irow2 = PjSiwakeData(i, j + 1)
                ' If records A, B and C in a group are all equal, B is marked when compared with A
                ' and C when compared with B, leaving only A.
                If wp3Zissibi(Irow1) = wp3Zissibi(Irow2) _
                    AndAlso wp3Project(Irow1) = wp3Project(Irow2) _
                    AndAlso wp3Sagyoyoteibi(Irow1) = wp3Sagyoyoteibi(Irow2) _
                    AndAlso wp3Sagyo(Irow1) = wp3Sagyo(Irow2) Then
                    WP3delbool(Irow2) = True
                End If
            Next
        Next

        ' Workinglist serves as a sort buffer: each kept record becomes a key of its fields
        ' followed by its index, and the sorted order becomes the order of the rebuilt arrays.
        Workinglist.Items.Clear()
        Workinglist.Sorted = True
        For r As Integer = 1 To zenwpdatasu
            If WP3delbool(r) = False Then
                ' "000#" pads the index to four digits (7 becomes "0007"), so the rebuild can read
                ' it back with Right(…, 4).
                Workinglist.Items.Add(wp3Zissibi(r) + wp3Project(r) + wp3Sagyoyoteibi(r) + wp3Sagyo(r) + r.ToString("000#"))
            Else
                ' Dropped records are only counted here; leaving them out of Workinglist is what
                ' removes them in the rebuild.
                Kaunter = Kaunter + 1
            End If
        Next

        追加削除データを処理し仕分けする()
        表示対象年データ抽出()
        ' The grid is cleared because its dataserialnumber values still point at the old indices.
        DataGridView1.Rows.Clear()
        プロジェクト順表示()
        ＰＪ毎に表示行のバックカラーを変える()
        マーク行表示()

        MsgBox("  作業終了  削除数：" + CStr(Kaunter))
        wp3datachange = True

        ' The list is emptied again so no stale keys remain for the next user of Workinglist.
        Workinglist.Items.Clear()
        Workinglist.Sorted = True
    End Sub

    Private Sub Label11_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label11.MouseEnter
        Label9.Text = "クリックして表示期間の設定"
        Label9.Visible = True
    End Sub

    Private Sub Button12_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button12.MouseEnter
        Label9.Text = "クリックして進捗状況の表示"
        Label9.Visible = True
    End Sub
    ''' <summary>
    ''' Cancel on the year-selection panel resets both years to 0 and hides the panel.
    ''' </summary>
    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        指定年 = 0
        作成年 = 0
        GroupBox4.Visible = False
    End Sub

    ''' <summary>
    ''' Reads the source and target years from the panel and runs a selective copy, which asks about
    ''' 処理日.
    ''' </summary>
    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
        Dim marugoto As Boolean = False
        指定年 = NumericUpDown2.Value
        作成年 = NumericUpDown3.Value
        GroupBox4.Visible = False
        次年度データ作成作業(marugoto)
    End Sub

    Private Sub Button11_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button11.MouseEnter
        ' The hint text depends on the display mode: below 5 it describes a search for the date
        ' nearest today, otherwise restoring deleted data.
        If Hyozimode < 5 Then
            Label9.Text = "作業予定日順表示の場合，今日に近い予定日を探す。その他の表示の場合は，今日に近い実施日を探す。"
        Else
            Label9.Text = "指定した削除データを復活させます。"
        End If
        Label9.Visible = True
    End Sub

    Private Sub ListBox3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox3.MouseEnter
        Label9.Text = "ダブルクリックでプロジェクトにジャンプ" + "    " + _
                      "右クリックで一覧表示を消します"
        Label9.Visible = True
    End Sub

    Private Sub 設定を初期値に戻すToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 設定を初期値に戻すToolStripMenuItem.Click
        ' Errors such as a missing registry key are ignored, so the defaults are still applied.
        On Error Resume Next
        Dim Shianrem As RegistryKey = Registry.CurrentUser

        ' DeleteSubKey removes the application's key under HKEY_CURRENT_USER; it throws if the key
        ' is missing or has subkeys, and On Error Resume Next skips that too.
        Shianrem.DeleteSubKey(RegistryKeyName())
        設定を初期値に変更()
        プロジェクト順表示()
        wp3datachange = True
    End Sub

    ''' <summary>
    ''' Returns to the installed state: removes the registry key, clears password recognition,
    ''' points the data, memo and image files at the sample files, then ends the program.
    ''' </summary>
    Private Sub Install時に戻すToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Install時に戻すToolStripMenuItem.Click
        On Error Resume Next
        Dim Shianrem As RegistryKey = Registry.CurrentUser

        Shianrem.DeleteSubKey(RegistryKeyName())
        RecognizedUser = False
        DataFilePassWordOK = False
        RegistryPassWord = "123456789"
        ' Paths are built from Application.StartupPath, so the sample files are expected next to
        ' the executable.
        WP3DataPF = Application.StartupPath + "\" + "SampleWP3Data.wp3p"
        WP3MemoDataFile = Application.StartupPath + "\" + "SampleMemo.wp3m"
        WP3ImageDataPF = Application.StartupPath + "\" + "SampleWP3DataImage.dat"
        MsgBox("各種設定をリセットします。パスワードも再度入力する必要があります。" + vbCrLf + _
               "プログラムを終了しますので，再度WorkPlan3+Imgを起動してください。")
        ' Mono finalizes the live forms at End and a message box's owner then throws: dispose first.
        Dispose()
        End
    End Sub

    Private Sub TextBox5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.MouseEnter
        Label9.Text = "探したいプロジェクト名に含まれる文字を入れてください。"
        Label9.Visible = True

    End Sub
    Private Sub Button15_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button15.MouseEnter
        ' The hint appears only when there is a search text to continue with.
        If TextBox5.Text <> "" Then
            Label9.Text = "更に検索を続ける場合は，再度クリックしてください。"
            Label9.Visible = True
        End If
    End Sub


    ''' <summary>
    ''' Copies each displayed current-year record into next year, keeping planned dates (year
    ''' shifted) and notes without asking. It requires project-order view (Hyozimode 1), because the
    ''' copy reads its rows from the grid.
    ''' </summary>
    Private Sub 本年データを丸ごとコピーして次年度に追加_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 本年データを丸ごとコピーして次年度に追加.Click
        Dim Msgans As MsgBoxResult
        Dim marugoto As Boolean = True
        ' In another view, the user can switch to project order with OK or abandon with Cancel.
        If Hyozimode <> 1 Then
            Msgans = MsgBox("プロジェクト順表示で行ってください。", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkCancel Or MsgBoxStyle.Question)

            If Msgans = MsgBoxResult.Ok Then
                Hyozimode = 1
                各HyoziMode毎に表示()
            Else
                Exit Sub
            End If
        End If

        指定年 = Today.Year
        作成年 = Today.Year + 1
        次年度データ作成作業(marugoto)
        wp3datachange = True
    End Sub

    ''' <summary>
    ''' Rebuilds the record arrays and the project grouping. Unless firstload is set, the arrays are
    ''' compacted and reordered to follow Workinglist, dropping "Kill" records and any record not
    ''' listed. Records that share project and 実施日 are then grouped into PjSiwakeData, with each
    ''' group's size in PjSiwakeDatasu. Callers fill Workinglist first.
    ''' </summary>
    Private Sub 追加削除データを処理し仕分けする()

        ' Grouping is rebuilt from scratch; slot 0 of PjSyurui and PjZissibi stays empty as the
        ' "previous group" for the first comparison.
        PjSiwakeData = Nothing
        PjSiwakeDatasu = Nothing
        ReDim PjSyurui(0)
        ReDim PjZissibi(0)

        Dim Kaunter As Integer
        Dim Kauneter As Integer
        Dim kaunter1 As Integer
        ' During first load, records are only grouped and keep their order.
        If firstload = False Then
            Dim tmpZissibi(zenwpdatasu) As String
            Dim tmpgroup(zenwpdatasu) As String
            Dim tmpProject(zenwpdatasu) As String
            Dim tmpSagyo(zenwpdatasu) As String
            Dim tmpSagyoyoteibi(zenwpdatasu) As String
            Dim tmpBikoran(zenwpdatasu) As String
            Dim tmpWP3DelKill(zenwpdatasu) As String
            Dim tmpWP3TmpDataSelialNumber(zenwpdatasu) As String
            Dim tmpFileData(zenwpdatasu) As String
            Dim tmpSyoribi(zenwpdatasu) As String
            Dim tmpMarkOnOff(zenwpdatasu) As Boolean

            ' Snapshots are needed because the arrays are re-dimensioned, and so cleared, below
            ' and then refilled from these copies.
            wp3Zissibi.CopyTo(tmpZissibi, 0)
            wp3group.CopyTo(tmpgroup, 0)
            wp3Project.CopyTo(tmpProject, 0)
            wp3Sagyo.CopyTo(tmpSagyo, 0)
            wp3Sagyoyoteibi.CopyTo(tmpSagyoyoteibi, 0)
            wp3Bikoran.CopyTo(tmpBikoran, 0)
            WP3DelKill.CopyTo(tmpWP3DelKill, 0)
            WP3TmpDataSelialNumber.CopyTo(tmpWP3TmpDataSelialNumber, 0)
            wp3FileData.CopyTo(tmpFileData, 0)
            wp3Syoribi.CopyTo(tmpSyoribi, 0)
            wp3MarkOnOff.CopyTo(tmpMarkOnOff, 0)

            Kaunter = 0
            ' The first pass counts surviving records so the arrays can be sized exactly; a record
            ' survives when it is listed and not flagged "Kill".
            For r As Integer = 1 To Workinglist.Items.Count
                ' The last four characters of each key are the record's old index.
                If WP3DelKill(CInt(Strings.Right(Workinglist.Items(r - 1), 4))) <> "Kill" Then
                    Kaunter = Kaunter + 1
                End If
            Next
            ReDim wp3Zissibi(Kaunter)
            ReDim wp3group(Kaunter)
            ReDim wp3Project(Kaunter)
            ReDim wp3Sagyo(Kaunter)
            ReDim wp3Sagyoyoteibi(Kaunter)
            ReDim wp3Bikoran(Kaunter)
            ReDim WP3DelKill(Kaunter)
            ReDim WP3TmpDataSelialNumber(Kaunter)
            ReDim wp3FileData(Kaunter)
            ReDim wp3Syoribi(Kaunter)
            ReDim wp3MarkOnOff(Kaunter)

            ' The second pass copies in Workinglist order, so a record's new index is its position
            ' among the kept items: keys ending 0005 and 0002 become records 1 and 2.
            For r As Integer = 1 To Workinglist.Items.Count
                If tmpWP3DelKill(CInt(Strings.Right(Workinglist.Items(r - 1), 4))) <> "Kill" Then
                    Kauneter = Kauneter + 1
                    kaunter1 = Strings.Right(Workinglist.Items(r - 1), 4)
                    wp3Zissibi(Kauneter) = tmpZissibi(kaunter1)
                    wp3group(Kauneter) = tmpgroup(kaunter1)
                    wp3Project(Kauneter) = tmpProject(kaunter1)
                    wp3Sagyo(Kauneter) = tmpSagyo(kaunter1)
                    wp3Sagyoyoteibi(Kauneter) = tmpSagyoyoteibi(kaunter1)
                    wp3Bikoran(Kauneter) = tmpBikoran(kaunter1)
                    WP3DelKill(Kauneter) = tmpWP3DelKill(kaunter1)
                    WP3TmpDataSelialNumber(Kauneter) = tmpWP3TmpDataSelialNumber(kaunter1)
                    ' New or edited records receive their new position as their serial, and CDSN
                    ' ends up holding the position of the last such record.
                    If WP3TmpDataSelialNumber(Kauneter) = "newAdded" Or WP3TmpDataSelialNumber(Kauneter) = "Edited" Then
                        CDSN = Kauneter
                        WP3TmpDataSelialNumber(Kauneter) = CStr(Kauneter)
                    End If

                    wp3FileData(Kauneter) = tmpFileData(kaunter1)
                    wp3Syoribi(Kauneter) = tmpSyoribi(kaunter1)
                    wp3MarkOnOff(Kauneter) = tmpMarkOnOff(kaunter1)
                End If
            Next
            ' zenwpdatasu now equals the number of kept records.
            zenwpdatasu = Kauneter
            Erase tmpZissibi
            Erase tmpgroup
            Erase tmpProject
            Erase tmpSagyo
            Erase tmpSagyoyoteibi
            Erase tmpBikoran
            Erase tmpWP3DelKill
            Erase tmpWP3TmpDataSelialNumber
            Erase tmpFileData
            Erase tmpSyoribi
            Erase tmpMarkOnOff

        End If
        ' Records are walked in order, and a new group starts whenever project or 実施日 differs from
        ' the last group's. "Del" records are included and only "Kill" ones are skipped. Because
        ' keys begin with 実施日 and project, equal pairs normally sit together after the sort.
        PJsu = 0
        For r As Integer = 1 To zenwpdatasu
            If WP3DelKill(r) = "" Or WP3DelKill(r) = Nothing Or (WP3DelKill(r) = "Del") Then
                If (PjSyurui(PJsu) <> wp3Project(r)) Or (PjZissibi(PJsu) <> wp3Zissibi(r)) Then
                    PJsu = PJsu + 1
                    ReDim Preserve PjSyurui(PJsu)
                    ReDim Preserve PjZissibi(PJsu)
                    PjSyurui(PJsu) = wp3Project(r)
                    PjZissibi(PJsu) = wp3Zissibi(r)
                End If
            End If
        Next

        ' The font arrays are resized to one entry per group, keeping existing entries.
        ReDim Preserve PJFontArry1(PJsu)
        ReDim Preserve PJFontArry2(PJsu)
        ReDim Preserve PJFontArry3(PJsu)
        ReDim Preserve PJFontArry4(PJsu)
        Dim kawar, kawar1 As Integer
        kawar = 0
        kawar1 = 0
        ' Groups form the first dimension because ReDim Preserve can only grow the last one; the
        ' member dimension, kawar, grows to the largest group seen.
        ReDim PjSiwakeData(PJsu, kawar)
        ReDim PjSiwakeDatasu(PJsu)
        For i = 1 To PJsu
            kawar1 = 0
            For j = 1 To zenwpdatasu
                ' Every record is scanned for every group, so this pass costs groups times
                ' records. Matches are stored from slot 1 in record order.
                If ((PjSyurui(i) = wp3Project(j)) AndAlso (PjZissibi(i) = wp3Zissibi(j))) And _
                    (WP3DelKill(j) = Nothing Or WP3DelKill(j) = "" Or WP3DelKill(j) = "Del") Then
                    kawar1 = kawar1 + 1
                    If kawar1 > kawar Then
                        kawar = kawar1
                        ReDim Preserve PjSiwakeData(PJsu, kawar)
                    End If
                    PjSiwakeData(i, kawar1) = j
                End If
            Next
            ' For example, a group whose records are at indices 3, 4 and 9 gives PjSiwakeData(i, 1
            ' to 3) = 3, 4, 9 and PjSiwakeDatasu(i) = 3.
            PjSiwakeDatasu(i) = kawar1
        Next

    End Sub

    Private Sub TextBox2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.MouseEnter
        Label9.Text = "右クリックするとコンテキストメニューが表示され，データファイルの登録が出来ます。" + vbCrLf + _
                      "ExploreからのDragDrop入力　　BrowserからのURLlinkのDragDrop入力    データファイルをダブルクリックして読込起動"
        Label9.Visible = True
    End Sub

    Private Sub 詳しい解説たそがれ企画ホームページToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 詳しい解説たそがれ企画ホームページToolStripMenuItem.Click
        ' Only the presence of a network is checked; the page is opened through Process.Start with
        ' the system's default handler.
        If Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable = False Then
            MsgBox("ネットワークに接続されていません。" + vbCrLf + _
                   "ネットワーク接続を確認してから行ってください。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim html As String = "http://homepage.example"
        Dim UrlStr = System.Diagnostics.Process.Start(html)
    End Sub

    ''' <summary>
    ''' Restores display and behaviour defaults: fonts for the five display modes, colours, backup
    ''' and view options, and cleared monthly memo fonts. It also sets 設定データ変更有り.
    ''' </summary>
    Private Sub 設定を初期値に変更()
        For i As Integer = 1 To 5
            HyoziModeFontName(i) = "ＭＳ Ｐ明朝"
            HyoziModeFontSize(i) = 10
            HyoziModeFontColor(i) = Color.Black
            HyozimodeFontStyle(i) = FontStyle.Regular
        Next
        PJkogoBackcolor1 = Color.White
        PJkogoBackcolor2 = Color.White
        Tomenmae = 10
        Tomenato = 7
        Titlesitei = False
        CpAddPJ = True
        定期自動バックアップ = False
        TukibetuSintyokuHyozisutaio = True
        バックアップ頻度 = 3
        バックアップ指定曜日 = 1
        年間複数行表示 = False
        過去年複数行表示 = False
        定型データ表示 = True
        WorkCheckCellStyle = 1
        WorkCheckGridColor = Color.LightGreen
        ReDim GroupsiteiTitlemei(0)
        ZissiTitle = Nothing
        BeforeNowYear = 2
        ' From here on, an error in any assignment is skipped and the remaining defaults are still
        ' applied.
        On Error Resume Next
        表示形式 = "Calendar"
        KisuGusuTukibetuColor = False
        KisugetuColor = Color.White
        GusugetuColor = Color.White
        PJgotoColor = False
        設定データ変更有り = True
        ' Memo font entries are cleared (no name, size 0) rather than given default values.
        For p As Integer = 1 To Tukigotomemolabelsu
            TukigotoMemoTextFontName(p) = Nothing
            TukigotoMemoTextFontSize(p) = 0
            TukigotoMemoTextFontStyle(p) = FontStyle.Regular
            TukigotoMemoTextFontColor(p) = Nothing
        Next
    End Sub


End Class

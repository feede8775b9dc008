' Shows and edits the work-plan table in DataGridView1. It covers the deleted-entries view, a
' toggle that lifts marked entries into a frozen block at the top, dropping selected file entries
' from ListBox1 onto a row, and keyboard commands for deleting, moving and saving. Each grid row
' points back into the shared wp3 arrays through its hidden dataserialnumber column, and most rows
' also carry a PJIndex. Handlers keep the module-level CDSN, CurrentPJindex and RR in step with
' the row they act on. Hyozimode selects the view, and the mode buttons set it before redrawing.
' Deletion flags entries "Del" or "Kill" in WP3DelKill and then rebuilds the shown data.
Option Explicit On
Imports System.Xml.Serialization
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Win32
Imports WorkPlan3.WP3bas
Imports WorkPlan3.WorkCheck

Partial Public Class WorkCheck
    Inherits Form

    ''' <summary>
    ''' Lists each entry flagged "Del" in WP3DelKill that falls in the date window, as mode 5. It
    ''' uses font slot 5, giving an unset name a default and a zero size 10, with a purple
    ''' background and yellow rows for marked entries. CDSN is saved in MotoCdsn first, and the
    ''' selection range is reset to 0～0. Hyozimode is set to 5 before the widths are chosen because
    ''' the saved-width branch reads HyozimodeColwidth(Hyozimode, i). The PJIndex cells are not
    ''' filled here.
    ''' </summary>
    Private Sub 削除データ表示()
        MotoCdsn = CDSN

        StartRowIndex = 0
        EndRowIndex = 0

        Label15.Text = StartRowIndex & "～" & EndRowIndex

        TextBox1.Text = Nothing
        ListBox1.Items.Clear()

        If HyoziModeFontName(5) = Nothing Then HyoziModeFontName(5) = "ＭＳ Ｐ明朝"
        If HyoziModeFontSize(5) = 0 Then HyoziModeFontSize(5) = 10
        DataGridView1.Font = New Font(HyoziModeFontName(5), HyoziModeFontSize(5), HyozimodeFontStyle(5))
        DataGridView1.RowsDefaultCellStyle.Font = New Font(HyoziModeFontName(5), HyoziModeFontSize(5), HyozimodeFontStyle(5))
        TextBox4.Font = New Font(HyoziModeFontName(5), HyoziModeFontSize(5), HyozimodeFontStyle(5))

        If HyoziModeFontColor(5) <> Nothing Then
            DataGridView1.ForeColor = HyoziModeFontColor(5)
        Else
            DataGridView1.ForeColor = Color.Black
        End If

        Hyozimode = 5

        DataGridView1.DefaultCellStyle.BackColor = Color.MediumPurple

        ' ここで列幅を決定
        If HyozimodeColwidth(5, 0) = 0 Or 再表示必要 And zenwpdatasu = 0 Then
            With DataGridView1
                .Columns(0).Width = DataGridView1.Width * 0.1 '実施予定日幅」
                .Columns(1).Width = DataGridView1.Width * 0.27 'プロジェクト名幅
                .Columns(2).Width = DataGridView1.Width * 0.1 '作業予定日幅
                .Columns(3).Width = DataGridView1.Width * 0.41 '作業内容幅
                .Columns(4).Width = DataGridView1.Width * 0.12 '処理日幅
                .Columns(4).Visible = False
                .Columns(5).Visible = False
            End With
        Else
            ' Saved widths cover columns 0 to 4 only and are read from row Hyozimode, which is 5
            ' by this point.
            For i = 0 To 4
                DataGridView1.Columns(i).Width = HyozimodeColwidth(Hyozimode, i)
            Next
        End If

        With DataGridView1
            .Columns(0).HeaderText = "実施予定日" ' ヘッダ上書き（文字列表示）
            .Columns(1).HeaderText = "プロジェクト名"
            .Columns(2).HeaderText = "作業予定日"
            .Columns(3).HeaderText = "作業内容"
            .Columns(4).HeaderText = "処理日"
            .Columns(4).Visible = True
            .Columns(5).Visible = False
            .Columns(6).Visible = False
        End With


        DataGridView1.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridView1.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridView1.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        ' Header-click sorting is turned off on every column, so the row order built below is the
        ' order shown.
        For i As Integer = 0 To DataGridView1.ColumnCount - 1                    'ソートモードの変更
            DataGridView1.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        ' Marksu is recounted from zero. It ends as the number of marked entries that passed the
        ' filter, and the mark-to-top view later colors that many top rows.
        Marksu = 0

        ' Entries are numbered from 1, so slot 0 of the wp3 arrays is never listed. Each added row
        ' keeps its entry number in dataserialnumber, which the other handlers read to find the
        ' entry behind a row.
        For i As Integer = 1 To zenwpdatasu
            ' Only "Del" entries whose planned-work or executed date is at most BeforeNowYear*365
            ' days back are listed (2 gives 730); future dates always pass. Or evaluates both
            ' DateValue calls, so each date text of a "Del" entry must parse; other entries, such
            ' as copies whose date still carries the unfixed mark *, are not parsed.
            If WP3DelKill(i) = "Del" AndAlso (DateDiff("d", DateValue(wp3Sagyoyoteibi(i)), Today) <= BeforeNowYear * 365 Or
                  DateDiff("d", DateValue(wp3Zissibi(i)), Today) <= BeforeNowYear * 365) Then

                DataGridView1.Rows.Add(1)
                DataGridView1.Item(0, DataGridView1.Rows.Count - 1).Value = wp3Zissibi(i)                 '実施予定日
                DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = wp3Project(i)                 'プロジェクト名
                DataGridView1.Item(2, DataGridView1.Rows.Count - 1).Value = wp3Sagyoyoteibi(i)                '作業予定日
                DataGridView1.Item(3, DataGridView1.Rows.Count - 1).Value = wp3Sagyo(i)                  '作業内容
                DataGridView1.Item(4, DataGridView1.Rows.Count - 1).Value = wp3Syoribi(i)               '処理日
                DataGridView1.Item("dataserialnumber", DataGridView1.Rows.Count - 1).Value = i           'dataserialnumber(インデックス番号)

                If wp3MarkOnOff(i) = True Then
                    Marksu += 1
                    DataGridView1.Rows(DataGridView1.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Yellow   'Markバックカラー
                    DataGridView1.Rows(DataGridView1.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black     'Markフォントカラー
                    DataGridView1.Rows(DataGridView1.Rows.Count - 1).DefaultCellStyle.SelectionBackColor = Color.DarkBlue    '選択時バックカラー
                    DataGridView1.Rows(DataGridView1.Rows.Count - 1).DefaultCellStyle.SelectionForeColor = Color.Aqua        '選択時文字色
                End If
            End If
        Next

        ' The file list, text boxes and note label are cleared after the rows are built, so
        ' nothing from the entry selected before stays on screen.
        TextBox1.Text = Nothing
        ListBox1.Items.Clear()
        TextBox2.Text = Nothing
        Label2.Text = ""

        '１つの作業内容の中の複数行選択作業で一番上の行を取得する
        SelectRowHyozi()

    End Sub

    ''' <summary>
    ''' For rows whose PJ名各行表示OnOff flag is set, shows the implementation date and project name on
    ''' the current row. It blanks them again on the row that was current at the previous call. An
    ''' empty grid and modes 2 and 5 are left alone.
    ''' </summary>
    Private Sub 表示表消()

        '表示表消(PJから削除　Mode 2 ,5 以外で表示)

        If DataGridView1.Rows.Count = 0 Or Hyozimode = 2 Or Hyozimode = 5 Then Exit Sub

        ' Any runtime error, such as there being no current row, jumps to L0, where the remembered
        ' row is still updated.
        On Error GoTo L0

        ' 現在のセルのインデックス番号（行番号）を取得
        Dim i As Integer
        ' Static RR keeps its value between calls and shadows the module-level RR, so the row kept
        ' here is not the one the other handlers set. Row 0 is never blanked because the RR <> 0
        ' test cannot tell it from the starting value.
        Static RR As Integer
        Dim WorkRR As Integer

        WorkRR = DataGridView1.CurrentRow.Index
        i = DataGridView1.Item("dataserialnumber", WorkRR).Value

        If PJ名各行表示OnOff(WorkRR) = True Then
            DataGridView1.Item(0, WorkRR).Value = wp3Zissibi(i)
            DataGridView1.Item(1, WorkRR).Value = wp3Project(i)
        End If

        If PJ名各行表示OnOff(RR) = True And RR <> WorkRR And RR <> 0 Then
            DataGridView1.Item(0, RR).Value = ""
            DataGridView1.Item(1, RR).Value = ""
        End If

L0:
        ' When the error comes before WorkRR is set, WorkRR is still 0, so the next call blanks
        ' nothing.
        RR = WorkRR

    End Sub

    ''' <summary>
    ''' Toggles between the mode's normal view and a view with the marked entries sorted into a
    ''' frozen block at the top. In that view the unmarked rows follow in their earlier grid order.
    ''' The local CDSN shadows the module one, so the rebuild does not change the current entry.
    ''' Nothing happens when no entry is marked or no data is shown.
    ''' </summary>
    Private Sub マーク行を上に表示ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles マーク行を上に表示ToolStripMenuItem.Click
        If Marksu = 0 Then Exit Sub
        If zenwpdatasu = 0 Or DataHyozisu = 0 Then Exit Sub

        Dim i As Integer
        Dim CDSN As Integer
        Dim Retu As Integer
        Dim MarkRetu() As Integer
        Dim MarkDataSNo() As Integer

        'マーク行以外の表示行数(Fromに設定する),行のシリアルNo
        Dim MarkOther() As Integer

        ' Going back redraws the mode's normal view, unfreezes the top rows, resets Otherrows and
        ' shows Button12 again, which stays hidden while the marks are on top.
        If Markを上に表示 = True Then
            各HyoziMode毎に表示()
            Markを上に表示 = False
            マーク行を上に表示ToolStripMenuItem.Text = "マーク行を上に表示"
            For i = 0 To Workinglist.Items.Count - 1 - Otherrows
                DataGridView1.Rows(i).Frozen = False
            Next
            Otherrows = 0
            Button12.Visible = True
        Else
            Markを上に表示 = True
            Button12.Visible = False

            ' MarkRetu holds each shown row's project index by serial number; MarkDataSNo has one
            ' spare slot.
            ReDim MarkRetu(zenwpdatasu)
            ReDim MarkDataSNo(DataGridView1.Rows.Count)

            ' Workinglist is used as a sorter. Each marked row adds its planned-work date text
            ' with the entry number appended, for example a 10-character date followed by 37.
            Workinglist.Items.Clear()
            Workinglist.Sorted = True

            Otherrows = 0

            For i = 0 To DataGridView1.Rows.Count - 1
                CDSN = DataGridView1.Item("dataserialnumber", i).Value
                MarkRetu(CDSN) = DataGridView1.Item("PJIndex", i).Value

                If wp3MarkOnOff(CDSN) = True Then
                    MarkDataSNo(i) = CDSN

                    Workinglist.Items.Add(wp3Sagyoyoteibi(CDSN) & CDSN)
                Else
                    Otherrows += 1
                    ReDim Preserve MarkOther(Otherrows)
                    MarkOther(Otherrows) = CDSN
                End If
            Next

            DataGridView1.Rows.Clear()
            DataGridView1.Rows.Add(Workinglist.Items.Count)

            For i = 0 To Workinglist.Items.Count - 1

                ' Mid from position 11 takes the entry number back out, which only works if every
                ' date text is exactly 10 characters. The list sorts as text, so on the same date
                ' entry 12 comes before entry 3.
                CDSN = Mid(Workinglist.Items(i), 11)

                ' A marked row whose implementation date and project match the row above shows
                ' both cells blank, so a project's run of rows reads as one group.
                If i > 0 AndAlso wp3Zissibi(CDSN) = wp3Zissibi(Mid(Workinglist.Items(i - 1), 11)) AndAlso
                     wp3Project(Mid(Workinglist.Items(i - 1), 11)) = wp3Project(CDSN) Then
                    DataGridView1.Item(0, i).Value = ""
                    DataGridView1.Item(1, i).Value = ""
                Else
                    DataGridView1.Item(0, i).Value = wp3Zissibi(CDSN)
                    DataGridView1.Item(1, i).Value = wp3Project(CDSN)
                End If

                DataGridView1.Item(2, i).Value = wp3Sagyoyoteibi(CDSN)                '作業予定日
                DataGridView1.Item(3, i).Value = wp3Sagyo(CDSN)                  '作業内容
                DataGridView1.Item(4, i).Value = wp3Syoribi(CDSN)               '処理日
                DataGridView1.Item("PJIndex", i).Value = MarkRetu(CDSN)
                DataGridView1.Item("dataserialnumber", i).Value = CDSN
            Next

            'MarkRetu(i), MarkDataSNo(i) をクリアする必要無し。元のMarkの配列と同じ事しているだけ

            '同じ実施予定日、同じPJ名が続く場合の表示
            Dim Sagyoyoteibi_Bak As String = ""
            Dim project_Bak As String = ""

            ' Unmarked rows are added after the marked block. Retu is count - 1 + i with i from 1,
            ' so with 3 marked rows the first unmarked row lands at index 3.
            If Otherrows > 0 Then DataGridView1.Rows.Add(Otherrows)

            ' Sagyoyoteibi_Bak is compared with and set from wp3Zissibi, the implementation date.
            ' Both backups start empty, so the first unmarked row always shows its date and
            ' project, even when they match the last marked row.
            For i = 1 To Otherrows
                CDSN = MarkOther(i)
                Retu = Workinglist.Items.Count - 1 + i

                '同じ実施予定日、同じPJ名が続く場合の表示
                If Sagyoyoteibi_Bak = wp3Zissibi(CDSN) AndAlso
                project_Bak = wp3Project(CDSN) Then
                    DataGridView1.Item(0, Retu).Value = Nothing
                    DataGridView1.Item(1, Retu).Value = Nothing
                Else
                    DataGridView1.Item(0, Retu).Value = wp3Zissibi(CDSN)
                    DataGridView1.Item(1, Retu).Value = wp3Project(CDSN)
                End If

                DataGridView1.Item(2, Retu).Value = wp3Sagyoyoteibi(CDSN)                '作業予定日
                DataGridView1.Item(3, Retu).Value = wp3Sagyo(CDSN)                  '作業内容
                DataGridView1.Item(4, Retu).Value = wp3Syoribi(CDSN)               '処理日
                DataGridView1.Item("PJIndex", Retu).Value = MarkRetu(CDSN)             'PJindex
                DataGridView1.Item("dataserialnumber", Retu).Value = CDSN

                Sagyoyoteibi_Bak = wp3Zissibi(CDSN)
                project_Bak = wp3Project(CDSN)
            Next

            ＰＪ毎に表示行のバックカラーを変える()

            ' Yellow marking is applied after the per-project colors so that it wins. It assumes
            ' Marksu equals the number of marked rows placed at the top.
            For i = 0 To Marksu - 1
                DataGridView1.Rows(i).DefaultCellStyle.BackColor = Color.Yellow   'Markバックカラー
                DataGridView1.Rows(i).DefaultCellStyle.ForeColor = Color.Black     'Markフォントカラー
                DataGridView1.Rows(i).DefaultCellStyle.SelectionBackColor = Color.DarkBlue    '選択時バックカラー
                DataGridView1.Rows(i).DefaultCellStyle.SelectionForeColor = Color.Aqua        '選択時文字色
            Next

            ' The block from row 0 up to the row count minus Otherrows minus 1 is frozen, so it
            ' stays in view while the rest scrolls. With 3 marked rows among 10, that is rows 0 to
            ' 2.
            For i = 0 To DataGridView1.Rows.Count - 1 - Otherrows
                DataGridView1.Rows(i).Frozen = True
            Next

            マーク行を上に表示ToolStripMenuItem.Text = "マーク行を元に戻す"

            DataGridView1.CurrentCell = DataGridView1(0, 0)
            DataGridView1.Select()
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the clock label with the current time on each tick.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        Label6.Text = DateTime.Now.ToLongTimeString  '時計の時刻表示

    End Sub

    'ＰＪ名のデータをドロップする
    Private Sub DataGridView1_DragDrop(sender As Object, e As DragEventArgs) Handles DataGridView1.DragDrop

        ' Drops from any source other than ListBox1 are skipped, but DragTarget is still cleared
        ' at L100.
        If DragTarget <> "ListBox1" Then GoTo L100
        Dim aa As Integer
        Dim RR As Integer
        Dim SelectDrob As MsgBoxResult = MsgBoxResult.Cancel

        ' Turns the drop point's vertical screen coordinate into a row index. It subtracts the
        ' form, menu, grid and header offsets, divides by the row height, adds the first displayed
        ' row and subtracts 1. For example, 55 pixels left with 22-pixel rows gives 2.5, which
        ' CInt rounds to even, giving 2. With row 10 displayed first, the target is row 11.
        aa = CInt((e.Y - ActiveForm.Top - MenuStrip1.Top - MenuStrip1.Height - DataGridView1.Top - DataGridView1.ColumnHeadersHeight) / DataGridView1.RowTemplate.Height) +
                DataGridView1.FirstDisplayedScrollingRowIndex - 1

        ' RR is local here and shadows WP3bas.RR. It holds the 1-based source row, read before
        ' anything changes the current cell.
        RR = DataGridView1.CurrentCell.RowIndex + 1   'ＰＪファイルの取得前に Row を取得しておく

        CDSN = DataGridView1.Item("dataserialnumber", aa).Value

        Workinglist.Items.Clear()
        Workinglist.Sorted = True

        ' Workinglist collects only the selected items, kept sorted, and later becomes the drop
        ' row's new file list.
        For i = 0 To ListBox1.Items.Count - 1
            'レコードが選択されているかどうかを確認します
            If ListBox1.GetSelected(i) = True Then
                Workinglist.Items.Add(ListBox1.Items(i))
            End If
        Next

        ' When DFCopyMove is neither value, SelectDrob stays Cancel and the drop changes nothing.
        If DFCopyMove = "Copy" Then '作業ファイルのコピーする

            SelectDrob = MsgBox("ファイル情報をコピーしますか", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "コピー確認")

        ElseIf DFCopyMove = "Move" Then '＝＝なら、作業ファイルの移動する
            SelectDrob = MsgBox("ファイル情報を移動しますか", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "移動確認")

        End If

        If SelectDrob = MsgBoxResult.Ok Then
            If DFCopyMove = "Move" Then '＝＝なら、作業ファイルの移動する

                ' For a move, CDSN is pointed at the source row first. The selected items are
                ' removed from the end so the earlier indexes don't shift, and 作業ファイル更新 runs for
                ' the source before the drop row is handled.
                CDSN = DataGridView1.Item("dataserialnumber", RR - 1).Value
                For i = ListBox1.Items.Count - 1 To 0 Step -1
                    If ListBox1.GetSelected(i) = True Then
                        ListBox1.Items.RemoveAt(i)
                    End If
                Next
                ''コピー元のＰＪデータファイル更新
                作業ファイル更新()
            End If

            ' Mode 2 puts the cursor in column 1 of the drop row and the other modes in column 3.
            ' CDSN, CurrentPJindex and the 1-based WP3bas.RR are then taken from the drop row.
            If Hyozimode <> 2 Then
                DataGridView1.CurrentCell = DataGridView1(3, aa)
            Else
                DataGridView1.CurrentCell = DataGridView1(1, aa)
            End If

            CDSN = DataGridView1.Item("dataserialnumber", aa).Value
            CurrentPJindex = DataGridView1.Item("PJIndex", aa).Value
            WP3bas.RR = DataGridView1.CurrentRow.Index + 1
            Label3.Text = "Row= " & CStr(WP3bas.RR)

            ' ListBox1 is refilled with only the dropped items and the first one goes into
            ' TextBox2. 作業ファイル更新 then runs again with CDSN on the drop row.
            ListBox1.Items.Clear()
            For i As Integer = 0 To Workinglist.Items.Count - 1
                ListBox1.Items.Add(Workinglist.Items(i))
            Next

            TextBox2.Text = ListBox1.Items(0)

            作業ファイル更新()

        End If

        ' Workinglist is left empty and sorted for its next user.
        Workinglist.Items.Clear()
        Workinglist.Sorted = True
L100:

        DragTarget = Nothing

    End Sub

    ''' <summary>
    ''' Accepts only string data, as a copy; anything else gets the no-drop effect.
    ''' </summary>
    Private Sub DataGridView1_DragEnter(sender As Object, e As DragEventArgs) Handles DataGridView1.DragEnter

        If e.Data.GetDataPresent(GetType(String)) Then                      ' ドラッグ可能なデータは文字列のみとする
            e.Effect = DragDropEffects.Copy                                 ' 文字列の場合は Label1 と同じように他のアプリケーションからのコピーも受け入れることとする
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    'データ表表示しながらの追加
    'データを削除
    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown

        ' Every key clears TextBox2 first. The navigation branches keep CDSN, CurrentPJindex and
        ' the 1-based RR in step with the row they move to.
        TextBox2.Text = Nothing

        'Ctrl+Insert または 、Ctrl+Enter　クリップボードすべてを１ＰＪに追加
        If (e.KeyCode = Keys.Insert Or e.KeyCode = Keys.Return Or e.KeyCode = Keys.Return) And e.Control Then
            ' Ctrl with Insert or Enter opens the quick input dialog modally.
            Wp3QuickInput.Text = "Quick Data Input"
            Wp3QuickInput.ShowDialog()

        ElseIf e.KeyCode = Keys.Delete AndAlso e.Shift Then  '選択範囲のデータを削除

            ' The rows from the first to the last selected row are walked; unselected rows in
            ' between (Ctrl+click) are skipped.
            StartRowIndex = DataGridView1.Rows.GetFirstRow(DataGridViewElementStates.Selected)         '選択範囲の始まりのインデックス番号を取得
            EndRowIndex = DataGridView1.Rows.GetLastRow(DataGridViewElementStates.Selected)           '選択範囲の終わりのインデックス番号を取得

            Label15.Text = StartRowIndex & "～" & EndRowIndex

            Dim Row As Integer
            Dim SelectHantei As MsgBoxResult
            Dim SelectHantei2 As MsgBoxResult
            Dim DataSNo As Integer

            Row = DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected)
            ' The rows picked now: when a question closes, Activated may draw the table again.
            Dim 選択行 As New List(Of Integer)(From r As DataGridViewRow In DataGridView1.SelectedRows Select r.Index)

            ' Below mode 5, entries are removed from the shown data. Yes flags them "Del", so the
            ' deleted-data view still lists them, and No flags them "Kill".
            If Hyozimode < 5 Then

                SelectHantei = MsgBox(Row & " 個のデータを削除してもよろしいですか？" & vbCrLf &
                                   vbCrLf & "（…データファイル本体が削除される訳ではありません。" & vbCrLf &
                                   "WP3の表示データから削除されるだけです。）", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "表データの削除")
                If SelectHantei = MsgBoxResult.Cancel Then
                    GoTo L100
                End If

                ' OkCancel (1) plus AbortRetryIgnore (2) make button style 3, which is
                ' YesNoCancel. This box therefore answers Yes, No or Cancel and shows the
                ' Information icon.
                SelectHantei2 = MsgBox("削除するデータを保存しますか" & vbCrLf & vbCrLf &
                      "保存しておくと、後で使うことになった場合、便利ですよ。" & vbCrLf &
                      "…削除時保存データとして保存されます。" & vbCrLf &
                      "プロジェクト毎に設定したフォントは，保存されません。(^.^;)",
                      MsgBoxStyle.OkCancel + MsgBoxStyle.Information +
                      MsgBoxStyle.AbortRetryIgnore, "削除データ保存確認")

                ' Cancel at either question leaves the data and the grid as they were.
                If SelectHantei2 = MsgBoxResult.Cancel Then GoTo L100

                If SelectHantei2 = MsgBoxResult.No Then
                    For i = StartRowIndex To EndRowIndex
                        If Not 選択行.Contains(i) Then Continue For
                        DataSNo = DataGridView1.Item("dataserialnumber", i).Value
                        WP3DelKill(DataSNo) = "Kill"
                    Next
                ElseIf SelectHantei2 = MsgBoxResult.Yes Then
                    For i = StartRowIndex To EndRowIndex
                        If Not 選択行.Contains(i) Then Continue For
                        DataSNo = DataGridView1.Item("dataserialnumber", i).Value
                        WP3DelKill(DataSNo) = "Del"
                    Next
                End If

                ' Rows are removed from the bottom up so that the lower indexes in 選択行 still point
                ' at the same rows. User row deletion is switched on only around this removal.
                DataGridView1.AllowUserToDeleteRows = True
                For eRow = EndRowIndex To StartRowIndex Step -1
                    If Not 選択行.Contains(eRow) Then Continue For
                    DataGridView1.Rows.RemoveAt(eRow)
                Next
                DataGridView1.AllowUserToDeleteRows = False

                プロジェクト種類()

                表示対象年データ抽出()
                '削除後の再表示
                表示表消()
                各HyoziMode毎に表示()

                ' wp3datachange records an unsaved change; Ctrl+S below resets it.
                wp3datachange = True

                ' After the redraw, the current cell goes to the row above the first deleted one:
                ' deleting rows 4 to 6 sets RR to 4 and selects index 3. When row 0 was among
                ' them, CDSN and CurrentPJindex become 0.
                If StartRowIndex > 0 Then
                    'データを削除したらカレントセルは，削除前の位置に移動する
                    CDSN = DataGridView1.Item("dataserialnumber", StartRowIndex - 1).Value
                    RR = StartRowIndex
                    CurrentPJindex = DataGridView1.Item("PJIndex", StartRowIndex - 1).Value
                    DataGridView1.CurrentCell = DataGridView1(0, RR - 1)

                    備考欄とデータファイル表示()

                Else
                    CDSN = 0
                    CurrentPJindex = 0
                End If

                Label3.Text = "Row= " & CStr(DataGridView1.CurrentRow.Index + 1)

            ElseIf Hyozimode = 5 Then

                'Mode=5の場合は完全削除　Del.データファイルａ_nnは　Kill
                SelectHantei = MsgBox(Row & " 個のデータを削除してもよろしいですか？" & vbCrLf &
                                   vbCrLf & "（…データファイル本体が削除される訳ではありません。" & vbCrLf &
                                   "WP3のデータファイルから削除されるだけです。）" & vbCrLf &
                                   "ここでのデータの削除は，削除時保存はありません",
                                   MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "表データの削除")

                ' Mode 5 flags each chosen entry "Kill" and removes its row in one bottom-up pass,
                ' with no redraw.
                If SelectHantei = MsgBoxResult.Ok Then
                    For i = EndRowIndex To StartRowIndex Step -1
                        If Not 選択行.Contains(i) Then Continue For
                        DataSNo = DataGridView1.Item("dataserialnumber", i).Value
                        WP3DelKill(DataSNo) = "Kill"
                        DataGridView1.Rows.RemoveAt(i)
                    Next
                    wp3datachange = True
                ElseIf SelectHantei = MsgBoxResult.Cancel Then
                    GoTo L100
                End If

                Label2.Text = Nothing '備考欄

                ' CurrentCellAddress is (-1, -1) once no row is left, which shows "Row= 0".
                Label3.Text = "Row= " & CStr(DataGridView1.CurrentCellAddress.Y + 1)
                Label4.Text = "Total= " & CStr(DataGridView1.Rows.Count)

                Label5.Text = Nothing '備考欄

            End If

        ElseIf e.KeyCode = Keys.Escape Then   'エスケープキーでデータの取消
            ' Escape discards the edit in progress and leaves edit mode.
            DataGridView1.CancelEdit()
            DataGridView1.EndEdit()

        ElseIf e.KeyCode = Keys.Home Then   '先頭行へ移動
            ' RR is a 1-based row number: Home sets it to 1 and End to the row count.
            RR = 1
            DataGridView1.CurrentCell = DataGridView1(0, 0)
            CDSN = DataGridView1.Item("dataserialnumber", 0).Value
            CurrentPJindex = DataGridView1.Item("PJIndex", 0).Value

        ElseIf e.KeyCode = Keys.End Then   '最終行に移動
            RR = DataGridView1.Rows.Count
            DataGridView1.CurrentCell = DataGridView1(0, DataGridView1.Rows.Count - 1)
            CDSN = DataGridView1.Item("dataserialnumber", DataGridView1.Rows.Count - 1).Value
            CurrentPJindex = DataGridView1.Item("PJIndex", DataGridView1.Rows.Count - 1).Value
            ' Mono's grid then takes End itself to the last column, which is hidden, and so leaves no
            ' current cell; the last row is made current again once it is done.
            BeginInvoke(New MethodInvoker(Sub() DataGridView1.CurrentCell = DataGridView1(0, DataGridView1.Rows.Count - 1)))

        ElseIf e.KeyCode = Keys.S And e.Control Then                        '各種設定保存
            各種設定及びＰＪデータ記録()
            ' Ctrl+S writes the settings and project data, then clears the unsaved-change flag.
            wp3datachange = False

        ElseIf e.KeyCode = Keys.M AndAlso e.Shift Then  'Shift+Mで現在行のマークを設定/解除
            マーク行設定解除()

        ElseIf e.KeyCode = Keys.Tab Then
            ' Tab moves with NextPJ and then shows the new 1-based row.
            NextPJ()
            Label3.Text = "Row= " & CStr(DataGridView1.CurrentCell.RowIndex + 1)

        ElseIf e.KeyCode = Keys.Space Then
            ToMarkRow()

        ElseIf e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then

            ' Down on the last row and Up on the first wrap around by sending Home or End, which
            ' comes back into this handler as that key.
            If e.KeyCode = Keys.Down Then '↓キーの場合
                If DataGridView1.CurrentRow.Index = DataGridView1.Rows.Count - 1 Then '行数と一致
                    SendKeys.Send("{Home}") '先頭行へ
                Else
                    ' Otherwise the cell goes to column 0 of the current row, and RR is set ahead
                    ' for the grid's own one-row move. From index 4, Down gives RR 6, the 1-based
                    ' number of index 5.
                    DataGridView1.CurrentCell = DataGridView1.Item(0, DataGridView1.CurrentRow.Index)
                    'RRを加算する必要あり
                    RR = DataGridView1.CurrentRow.Index + 1  'ROW NumberをWP3bas Moduleにも設定
                    RR += 1 'からなんだけど、なぜか、  2つ下に移動する
                End If

            ElseIf e.KeyCode = Keys.Up Then
                If DataGridView1.CurrentRow.Index = 0 Then
                    SendKeys.Send("{End}") '最後の行へ
                Else
                    DataGridView1.CurrentCell = DataGridView1.Item(0, DataGridView1.CurrentRow.Index)
                    ' From index 4, Up gives RR 4, the 1-based number of index 3, where the grid
                    ' moves next.
                    RR = DataGridView1.CurrentRow.Index  'ROW NumberをWP3bas Moduleにも設定
                End If
            End If

            CDSN = DataGridView1.Item("dataserialnumber", DataGridView1.CurrentRow.Index).Value
            CurrentPJindex = DataGridView1.Item("PJIndex", DataGridView1.CurrentRow.Index).Value

            StartRowIndex = DataGridView1.Rows.GetFirstRow(DataGridViewElementStates.Selected)         '選択範囲の始まりのインデックス番号を取得
            EndRowIndex = DataGridView1.Rows.GetLastRow(DataGridViewElementStates.Selected)           '選択範囲の終わりのインデックス番号を取得

            Label15.Text = StartRowIndex & "～" & EndRowIndex
        End If
L100:

    End Sub

    Private Sub プロジェクト入力ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles プロジェクト入力ToolStripMenuItem.Click
        WP3Input.ShowDialog()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' Buttons 1 and 2 color themselves and gray the other four directly. Buttons 3 to 5 use
        ' 表示モードにボタンの色を戻す instead. Each one sets Hyozimode before calling the redraw.
        Hyozimode = 1
        Button1.BackColor = Color.GreenYellow
        Button2.BackColor = Color.LightGray
        Button3.BackColor = Color.LightGray
        Button4.BackColor = Color.LightGray
        Button5.BackColor = Color.LightGray
        各HyoziMode毎に表示()

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Hyozimode = 2
        Button2.BackColor = Color.GreenYellow
        Button1.BackColor = Color.LightGray
        Button3.BackColor = Color.LightGray
        Button4.BackColor = Color.LightGray
        Button5.BackColor = Color.LightGray
        各HyoziMode毎に表示()

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Hyozimode = 3
        表示モードにボタンの色を戻す()
        各HyoziMode毎に表示()

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Hyozimode = 4
        表示モードにボタンの色を戻す()
        各HyoziMode毎に表示()

    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Hyozimode = 5
        表示モードにボタンの色を戻す()
        各HyoziMode毎に表示()
        ' Button11's caption is set after the mode 5 redraw.
        Button11.Text = "Data復活"

    End Sub
End Class

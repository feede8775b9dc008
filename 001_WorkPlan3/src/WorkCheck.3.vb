' Fills DataGridView1 from the parallel arrays imported from WP3bas (wp3Zissibi, wp3Project,
' wp3Sagyoyoteibi, wp3Sagyo, wp3Syoribi, wp3group, used from index 1 to zenwpdatasu) in one of
' four display modes, and rebuilds the group list those modes filter on. Each mode sets Hyozimode,
' applies that mode's font, colour and column widths from the per-mode arrays, turns off header
' sorting, then walks EntryDataSerial in order and adds rows for entries whose group is selected,
' or all entries when the first group entry counts as selected. Where consecutive rows share the
' same Zissibi and project, the later rows leave those two cells blank, and PJ名各行表示OnOff, indexed
' by grid row, records which rows were blanked. Modes 2 and 3 use the Workinglist list box as a
' sort buffer whose keys are a ten-character date followed by the array index, which is read back
' from character 11. Modes 1 to 3 copy CDSN before rebuilding and finish by moving the current
' cell to the row RowFromCDSN gives for that copy.
Imports WorkPlan3.WP3bas
Partial Class WorkCheck
    Inherits System.Windows.Forms.Form

#Region "表示関連"

    ''' <summary>
    ''' Rebuilds GroupSelectList and the 1-based groupSyurui array from wp3group, keeping the first
    ''' appearance of each name; element 0 stays empty and Groupsu ends equal to the number of
    ''' names. Example: groups A, B, A and "" give list A, B with Groupsu = 2, groupSyurui(1) = A
    ''' and groupSyurui(2) = B.
    ''' </summary>
    Public Sub グループ種類()
        Dim i As Integer
        GroupSelectList.Items.Clear()

        Groupsu = 0
        ReDim groupSyurui(0)
        For i = 1 To zenwpdatasu
            ' Not binds more loosely than the comparisons, so this reads as "group is not empty
            ' and WP3DelKill is empty"; entries with no group or with a WP3DelKill value never
            ' reach the list.
            If Not wp3group(i) = "" = True And WP3DelKill(i) = "" = True Then
                ' Duplicates are found by a linear IndexOf on the list's own items, so the list
                ' and groupSyurui stay in step, one slot per distinct name.
                If GroupSelectList.Items.IndexOf(wp3group(i)) = -1 Then
                    GroupSelectList.Items.Add(wp3group(i))
                    Groupsu += 1
                    ReDim Preserve groupSyurui(Groupsu)
                    groupSyurui(Groupsu) = wp3group(i)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills Workinglist with one key per entry: Zissibi, project, scheduled date and task joined
    ''' with no separator, then the index formatted "000#" (7 becomes "0007", 12345 stays "12345").
    ''' Sorted is set before the adds, so the keys are held in plain string order of the whole
    ''' concatenation.
    ''' </summary>
    Public Sub プロジェクト種類()
        Dim i As Integer
        Workinglist.Items.Clear()
        Workinglist.Sorted = True
        For i = 1 To zenwpdatasu
            Workinglist.Items.Add(wp3Zissibi(i) + wp3Project(i) + wp3Sagyoyoteibi(i) + wp3Sagyo(i) + i.ToString("000#"))
        Next
        ' Runs only after Workinglist holds every key, so it sees the complete sorted list.
        Call 追加削除データを処理し仕分けする()
    End Sub

    ''' <summary>
    ''' Display mode 1 keeps EntryDataSerial order and groups rows by Zissibi and project. It also
    ''' numbers each group in the hidden HyoziPJNum column, and CurrentHyoziPJIndex is then read
    ''' from the row that becomes current.
    ''' </summary>
    Private Sub プロジェクト順表示()
        Dim 前行の予定日 As String
        Dim 前行の作業 As String
        Dim Lastrow As Integer
        Dim テンポラル As Integer
        Dim rowsu As Integer
        Dim i As Integer
        Dim 項目名 As Integer
        Dim 列番号 As Integer
        ' CDSN is copied before the grid is cleared and written back after the rows are rebuilt,
        ' so it ends as it began whatever changes it meanwhile.
        Lastrow = CDSN

        Button1.BackColor = Color.GreenYellow
        Button2.BackColor = Color.LightGray
        Button3.BackColor = Color.LightGray
        Button4.BackColor = Color.LightGray
        Button5.BackColor = Color.LightGray

        ' The grid is emptied before the font is set and before any row is added, so every new row
        ' takes the template height set by the FontChanged handler.
        DataGridView1.Rows.Clear()
        DataGridView1.ColumnCount = 8
        DataGridView1.Columns(6).Visible = False ''セレクトデータ（Boolean)
        DataGridView1.Columns(7).Visible = False ''ＰＪインデックス
        DataGridView1.BackgroundColor = Color.MintCream
        Button12.Enabled = True
        ' Blank font settings are written back into the mode-1 arrays, so later reads of them see
        ' the defaults too.
        If HyoziModeFontName(1) = vbNullString Then HyoziModeFontName(1) = "ＭＳ Ｐ明朝"
        If HyoziModeFontSize(1) = 0 Then HyoziModeFontSize(1) = 10
        DataGridView1.RowsDefaultCellStyle.Font = New Font(HyoziModeFontName(1), HyoziModeFontSize(1), HyozimodeFontStyle(1)) ''フォント色
        DataGridView1.ColumnHeadersDefaultCellStyle.Font = New Font("ＭＳ Ｐ明朝", 10, FontStyle.Bold)
        ''作業一覧グリッドフォント定義
        DataGridView1.Font = New Font(HyoziModeFontName(1), HyoziModeFontSize(1), HyozimodeFontStyle(1))
        TextBox4.Font = New Font(HyoziModeFontName(1), HyoziModeFontSize(1), HyozimodeFontStyle(1))

        ' An unset Color equals Nothing (Color.Empty), so a mode with no saved colour draws in
        ' black; this assignment also raises the ForeColorChanged handler, which copies the colour
        ' to the cell style.
        If HyoziModeFontColor(1) <> Nothing Then
            DataGridView1.ForeColor = HyoziModeFontColor(1)
        Else
            DataGridView1.ForeColor = Color.Black
        End If

        TextBox1.Text = vbNullString
        ListBox1.Items.Clear()
        Button11.Text = "NearToday"
        Hyozimode = 1
        ' Proportional widths are used when mode 1 has no saved width or when a redisplay is
        ' needed with no data. Example: a 1000 px grid gives 100, 270, 100, 410 and 120 px, which
        ' total the full width; otherwise the five saved widths are used.
        If HyozimodeColwidth(1, 0) = 0 Or (再表示必要 = True And zenwpdatasu = 0) Then
            With DataGridView1
                .Columns(0).Width = 0.1 * DataGridView1.Width
                .Columns(1).Width = 0.27 * DataGridView1.Width
                .Columns(2).Width = 0.1 * DataGridView1.Width
                .Columns(3).Width = 0.41 * DataGridView1.Width
                .Columns(4).Width = 0.12 * DataGridView1.Width
            End With
        Else
            For 列番号 = 0 To 4
                DataGridView1.Columns(列番号).Width = HyozimodeColwidth(Hyozimode, 列番号)
            Next
        End If

        With DataGridView1
            .Columns(0).HeaderText = "実施予定日"
            .Columns(1).HeaderText = "プロジェクト名"
            .Columns(2).HeaderText = "作業予定日"
            .Columns(3).HeaderText = "作業内容"
            .Columns(4).HeaderText = "処理日"
            .Columns(4).Visible = True ''追加
        End With

        ' Item 0 of GroupSelectList stands for all groups, so a group-specific title replaces the
        ' first header only when a real group is selected.
        If Titlesitei = True And GroupSelectList.SelectedIndex > 0 Then
            DataGridView1.Columns(0).HeaderText = GroupsiteiTitlemei(GroupSelectList.SelectedIndex)
        End If

        DataGridView1.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridView1.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridView1.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Dim head As Integer
        ' No column is sortable, because a header-click sort would reorder rows and separate
        ' grouped rows from the blanked project cells they depend on.
        For head = 0 To DataGridView1.ColumnCount - 1
            DataGridView1.Columns(head).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        前行の予定日 = ""
        前行の作業 = ""

        ' Exits before the loop and before any current cell is set; the columns and fonts above
        ' are already applied.
        If zenwpdatasu = 0 Or DataHyozisu = 0 Then Exit Sub

        ' From here, any failing statement is skipped and the next one runs, so a bad index leaves
        ' a partly filled row instead of stopping the rebuild.
        On Error Resume Next

        ' One flag per entry is enough because each shown row comes from a distinct entry, so the
        ' row index rowsu never exceeds the array's upper bound.
        ReDim PJ名各行表示OnOff(UBound(EntryDataSerial))
        For i = 1 To UBound(EntryDataSerial)
            ' In this mode the select-all test uses GListIndexSelected(0), not
            ' GroupSelectList.GetSelected(0) as the other modes do.
            If GroupSelectList.SelectedItems.IndexOf(wp3group(EntryDataSerial(i))) > -1 Or GListIndexSelected(0) = True Then

                ''選択プロジェクトを表示
                テンポラル = EntryDataSerial(i)
                ' rowsu starts at 0 and the grid was cleared, so each added row is at index rowsu.
                DataGridView1.Rows.Add(1)
                ' Rows continue a group only while both Zissibi and project match the previous
                ' shown row; 項目名 counts groups. Example: (day 1, A), (day 1, A), (day 2, A) give
                ' group numbers 1, 1 and 2, and only the second row has blank cells.
                If 前行の予定日 = wp3Zissibi(テンポラル) And 前行の作業 = wp3Project(テンポラル) Then
                    DataGridView1(0, rowsu).Value = vbNullString
                    DataGridView1(1, rowsu).Value = vbNullString
                    PJ名各行表示OnOff(rowsu) = True
                Else
                    DataGridView1(0, rowsu).Value = wp3Zissibi(テンポラル)
                    DataGridView1(1, rowsu).Value = wp3Project(テンポラル)
                    PJ名各行表示OnOff(rowsu) = False
                    項目名 += 1
                End If

                DataGridView1(2, rowsu).Value = wp3Sagyoyoteibi(テンポラル)
                DataGridView1(3, rowsu).Value = wp3Sagyo(テンポラル)
                DataGridView1(4, rowsu).Value = wp3Syoribi(テンポラル)
                ' The hidden columns keep the array index, project index and group number on the
                ' row, so the row can be mapped back to the data without reading cell text.
                DataGridView1.Item("dataserialnumber", rowsu).Value = テンポラル
                ' Mode 1 takes the project index from PJIndexOfEntryData by position in
                ' EntryDataSerial; the other modes take it from PjsyuruiIndex by array index.
                DataGridView1.Item("PJIndex", rowsu).Value = PJIndexOfEntryData(i)
                DataGridView1.Item("HyoziPJNum", rowsu).Value = 項目名

                rowsu += 1
                前行の予定日 = wp3Zissibi(テンポラル)
                前行の作業 = wp3Project(テンポラル)
            End If
        Next

        ' The value from RowFromCDSN is treated as one-based: one is subtracted from it at the
        ' next CurrentCell assignment.
        RR = RowFromCDSN(Lastrow)
        CDSN = Lastrow

        ' An empty grid (for example, no entry in the selected groups) leaves no current cell and
        ' no group number to read.
        If DataGridView1.Rows.Count = 0 Then Exit Sub
        DataGridView1.CurrentCell = DataGridView1.Item(0, RR - 1)
        ' The group number read here belongs to the row just made current, so it follows the
        ' restored selection.
        CurrentHyoziPJIndex = CInt(DataGridView1.Item("HyoziPJNum", DataGridView1.CurrentRow.Index).Value)

        On Error GoTo 0
    End Sub
    ''' <summary>
    ''' Mono keeps the rows 20 px high whatever the font and draws no cell text whose line does not
    ''' fit its row (Windows clips it), so a display mode's larger font showed empty rows. The rows
    ''' a mode adds after setting its font take a height that fits it (20 px for the 10 pt default).
    ''' </summary>
    Private Sub DataGridView1_FontChanged(sender As Object, e As EventArgs) Handles DataGridView1.FontChanged
        ' RowTemplate affects only rows added later, so rows already in the grid keep their height
        ' until the next rebuild.
        DataGridView1.RowTemplate.Height = DataGridView1.Font.Height + 6
    End Sub
    ''' <summary>
    ''' Mono does not pass the grid's ForeColor on to its cells as Windows does, so a display mode's
    ''' text colour is given to the default cell style too.
    ''' </summary>
    Private Sub DataGridView1_ForeColorChanged(sender As Object, e As EventArgs) Handles DataGridView1.ForeColorChanged
        DataGridView1.DefaultCellStyle.ForeColor = DataGridView1.ForeColor
    End Sub
    ''' <summary>
    ''' Display mode 2 lists entries by scheduled work date, one full row each with no blanking, and
    ''' uses Workinglist to sort. It sets no group title and leaves Button12 as it was, then calls
    ''' SelectRowHyozi and restores the current cell from the saved CDSN without an error trap.
    ''' </summary>
    Private Sub 作業予定順表示()
        Dim temporalR As Integer
        Dim テンポラル As Integer
        Dim Lastrow As Integer
        Dim rowfcount As Integer

        Lastrow = CDSN

        Button11.Text = "NearToday"
        TextBox1.Text = vbNullString
        ListBox1.Items.Clear()
        ' Each mode uses its own cell background colour (Lavender here, LavenderBlush in mode 3,
        ' LightGreen in mode 4), so the active mode can be told from the grid.
        DataGridView1.DefaultCellStyle.BackColor = Color.Lavender
        If HyoziModeFontName(2) = vbNullString Then HyoziModeFontName(2) = "ＭＳ Ｐ明朝"
        If HyoziModeFontSize(2) = 0 Then HyoziModeFontSize(2) = 10
        DataGridView1.Font = New Font(HyoziModeFontName(2), HyoziModeFontSize(2), HyozimodeFontStyle(2)) ''フォント色
        DataGridView1.RowsDefaultCellStyle.Font = New Font(HyoziModeFontName(2), HyoziModeFontSize(2), HyozimodeFontStyle(2)) ''フォント色
        TextBox4.Font = New Font(HyoziModeFontName(2), HyoziModeFontSize(2), HyozimodeFontStyle(2)) ''フォント色

        If HyoziModeFontColor(2) <> Nothing Then
            DataGridView1.ForeColor = HyoziModeFontColor(2)
        Else
            DataGridView1.ForeColor = Color.Black
        End If

        Hyozimode = 2
        Workinglist.Items.Clear()
        Workinglist.Sorted = True
        ' Only four columns are visible in this layout; column 4 is shrunk to its minimum and
        ' hidden along with column 5, and saved widths are applied to columns 0 to 3 only.
        If HyozimodeColwidth(2, 0) = 0 Or (再表示必要 = True And zenwpdatasu = 0) Then
            With DataGridView1
                .Columns(0).Width = 0.1 * DataGridView1.Width
                .Columns(1).Width = 0.49 * DataGridView1.Width
                .Columns(2).Width = 0.13 * DataGridView1.Width
                .Columns(3).Width = 0.28 * DataGridView1.Width
                .Columns(4).Width = .Columns(4).MinimumWidth
                .Columns(4).Visible = False
                .Columns(5).Visible = False
            End With
        Else
            For rowfcount = 0 To 3
                DataGridView1.Columns(rowfcount).Width = HyozimodeColwidth(Hyozimode, rowfcount)
            Next
        End If

        With DataGridView1
            .Columns(0).HeaderText = "作業予定日"
            .Columns(1).HeaderText = "作業内容"
            .Columns(2).HeaderText = "処理日"
            .Columns(3).HeaderText = "プロジェクト名"
            .Columns(4).Visible = False
        End With
        DataGridView1.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridView1.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        Dim head As Integer
        For head = 0 To DataGridView1.ColumnCount - 1
            DataGridView1.Columns(head).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        ''テンポラルファイルに展開してソート掛ける
        For テンポラル = 1 To UBound(EntryDataSerial)
            temporalR = EntryDataSerial(テンポラル)
            If GroupSelectList.SelectedItems.IndexOf(wp3group(temporalR)) > -1 Or GroupSelectList.GetSelected(0) = True Then
                ' The key is the scheduled date followed by CStr of the index with no padding, and
                ' it is read back from character 11, so the date must be exactly ten characters.
                ' Within one date, keys sort as strings, so index 125 comes before index 37.
                Workinglist.Items.Add(wp3Sagyoyoteibi(temporalR) + CStr(temporalR)) ''temporalRはソートする時に元のデータ配列位置が必要
            End If
        Next

        ''ここからデータグリッドに追記
        Dim rowscount As Integer
        ' The loop follows the sorted order of Workinglist, not EntryDataSerial.
        For rowscount = 0 To Workinglist.Items.Count - 1
            テンポラル = Mid(Workinglist.Items(rowscount), 11)
            ''dataGrid1に追加
            DataGridView1.Rows.Add(1)
            ' テンポラル receives the text after the ten-character date, converted to Integer when
            ' assigned, and it indexes every array below.
            DataGridView1(0, rowscount).Value = wp3Sagyoyoteibi(テンポラル)
            DataGridView1(1, rowscount).Value = wp3Sagyo(テンポラル)
            DataGridView1(2, rowscount).Value = wp3Syoribi(テンポラル)
            DataGridView1(3, rowscount).Value = wp3Project(テンポラル)
            DataGridView1.Item("dataserialnumber", rowscount).Value = テンポラル
            DataGridView1.Item("PJIndex", rowscount).Value = PjsyuruiIndex(テンポラル)
        Next
        ''選択行の表示
        SelectRowHyozi()
        'データグリッドビューにて現在選択しているCDSNに一致する行番号取得 
        RR = RowFromCDSN(Lastrow)
        ' 取得した行番号をデータグリッドビューの表示に反映
        DataGridView1.CurrentCell = DataGridView1.Item(0, RR - 1)
    End Sub
    ''' <summary>
    ''' Display mode 3 shows unprocessed entries (empty Syoribi) first in EntryDataSerial order,
    ''' then processed ones. The processed entries are held in Workinglist with sorting off, so they
    ''' also keep EntryDataSerial order. Blanking of repeated project cells applies only while 各行表示
    ''' is False, and the previous-row values are reset between the two sections, so the first
    ''' processed row always shows its project.
    ''' </summary>
    Private Sub 未処理を上に表示()
        Dim lastrow As Integer
        Dim rowsu As Integer
        Dim テンポラル As Integer
        Dim 配列 As Integer
        Dim 前行の予定日 As String
        Dim 前行の作業 As String

        lastrow = CDSN

        DataGridView1.DefaultCellStyle.BackColor = Color.LavenderBlush
        If HyoziModeFontName(3) = vbNullString Then HyoziModeFontName(3) = "ＭＳ Ｐ明朝"
        If HyoziModeFontSize(3) = 0 Then HyoziModeFontSize(3) = 10
        DataGridView1.Font = New Font(HyoziModeFontName(3), HyoziModeFontSize(3), HyozimodeFontStyle(3)) ''フォント色
        DataGridView1.RowsDefaultCellStyle.Font = New Font(HyoziModeFontName(3), HyoziModeFontSize(3), HyozimodeFontStyle(3)) ''フォント色
        TextBox4.Font = New Font(HyoziModeFontName(3), HyoziModeFontSize(3), HyozimodeFontStyle(3)) ''フォント色

        If HyoziModeFontColor(3) <> Nothing Then
            DataGridView1.ForeColor = HyoziModeFontColor(3)
        Else
            DataGridView1.ForeColor = Color.Black
        End If

        Button11.Text = "NearToday"
        Hyozimode = 3
        前行の予定日 = ""
        前行の作業 = ""
        TextBox1.Text = vbNullString
        Workinglist.Items.Clear()
        ' Sorting is off while processed entries are buffered, so they come back in the order they
        ' were added; it is turned back on at the end.
        Workinglist.Sorted = False
        ' The extra test chooses proportional widths when every record fits on screen. Example: a
        ' 400 px grid with 23 px headers gives CInt(17.39) - 1 = 16, so 16 or fewer records
        ' trigger the proportional layout.
        If HyozimodeColwidth(3, 0) = 0 Or (再表示必要 = True And zenwpdatasu = 0) Or _
            (CInt(DataGridView1.Height / DataGridView1.ColumnHeadersHeight) - 1) >= zenwpdatasu Then

            With DataGridView1
                .Columns(0).Width = 0.1 * DataGridView1.Width
                .Columns(1).Width = 0.27 * DataGridView1.Width
                .Columns(2).Width = 0.1 * DataGridView1.Width
                .Columns(3).Width = 0.41 * DataGridView1.Width
                .Columns(4).Width = 0.12 * DataGridView1.Width
                .Columns(4).Visible = True
                .Columns(5).Visible = False
                .Columns(6).Visible = False ''選択中データ
            End With
        Else
            For 配列 = 0 To 4
                DataGridView1.Columns(配列).Width = HyozimodeColwidth(Hyozimode, 配列)
            Next
        End If

        With DataGridView1
            .Columns(0).HeaderText = "実施予定日"
            .Columns(1).HeaderText = "プロジェクト名"
            .Columns(2).HeaderText = "作業予定日"
            .Columns(3).HeaderText = "作業内容"
            .Columns(4).Visible = True
            .Columns(4).HeaderText = "処理日"
        End With
        If Titlesitei = True And GroupSelectList.SelectedIndex > 0 Then
            DataGridView1.Columns(0).HeaderText = GroupsiteiTitlemei(GroupSelectList.SelectedIndex)
        End If

        DataGridView1.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridView1.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridView1.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dim head As Integer
        For head = 0 To DataGridView1.ColumnCount - 1
            DataGridView1.Columns(head).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        rowsu = 0 '空白行を詰めて表示

        ' Both sections write rows through the same rowsu counter, so the flags line up with grid
        ' rows across the unprocessed and processed parts.
        ReDim PJ名各行表示OnOff(UBound(EntryDataSerial))
        For テンポラル = 1 To UBound(EntryDataSerial)
            配列 = EntryDataSerial(テンポラル)
            If GroupSelectList.SelectedItems.IndexOf(wp3group(配列)) > -1 Or GroupSelectList.GetSelected(0) = True Then
                ' An empty Syoribi marks an entry as unprocessed; its row is written at once, with
                ' the processing-date cell set to "".
                If wp3Syoribi(配列) = vbNullString Then   ''未処理
                    ''選択プロジェクトを表示
                    DataGridView1.Rows.Add(1)
                    If 前行の予定日 = wp3Zissibi(配列) And 前行の作業 = wp3Project(配列) And 各行表示 = False Then
                        DataGridView1(0, rowsu).Value = vbNullString
                        DataGridView1(1, rowsu).Value = vbNullString
                        PJ名各行表示OnOff(rowsu) = True
                    Else
                        DataGridView1(0, rowsu).Value = wp3Zissibi(配列)
                        DataGridView1(1, rowsu).Value = wp3Project(配列)
                        PJ名各行表示OnOff(rowsu) = False
                    End If
                    DataGridView1(2, rowsu).Value = wp3Sagyoyoteibi(配列)
                    DataGridView1(3, rowsu).Value = wp3Sagyo(配列)
                    DataGridView1(4, rowsu).Value = ""
                    DataGridView1.Item("dataserialnumber", rowsu).Value = 配列
                    DataGridView1.Item("PJIndex", rowsu).Value = PjsyuruiIndex(配列)
                    rowsu += 1
                    前行の予定日 = wp3Zissibi(配列)
                    前行の作業 = wp3Project(配列)
                Else
                    ' The key is Zissibi followed by the index, so it needs a ten-character
                    ' Zissibi for the read at character 11 below.
                    Workinglist.Items.Add(wp3Zissibi(配列) & 配列)
                End If
            End If
        Next
        前行の予定日 = ""
        前行の作業 = ""
        ''処理済み
        If Workinglist.Items.Count > 0 Then
            For テンポラル = 0 To Workinglist.Items.Count - 1
                配列 = CInt(Mid(Workinglist.Items.Item(テンポラル), 11)) '元インデックスです
                DataGridView1.Rows.Add(1)
                If 前行の予定日 = wp3Zissibi(配列) And 前行の作業 = wp3Project(配列) And 各行表示 = False Then
                    DataGridView1(0, rowsu).Value = vbNullString
                    DataGridView1(1, rowsu).Value = vbNullString
                    PJ名各行表示OnOff(rowsu) = True
                Else
                    DataGridView1(0, rowsu).Value = wp3Zissibi(配列)
                    DataGridView1(1, rowsu).Value = wp3Project(配列)
                    PJ名各行表示OnOff(rowsu) = False
                End If

                DataGridView1(2, rowsu).Value = wp3Sagyoyoteibi(配列)
                DataGridView1(3, rowsu).Value = wp3Sagyo(配列)
                DataGridView1(4, rowsu).Value = wp3Syoribi(配列)
                DataGridView1.Item("dataserialnumber", rowsu).Value = 配列
                DataGridView1.Item("PJIndex", rowsu).Value = PjsyuruiIndex(配列)
                rowsu += 1
                前行の予定日 = wp3Zissibi(配列)
                前行の作業 = wp3Project(配列)
            Next
        End If

        ''選択行の表示
        SelectRowHyozi()
        'データグリッドビューにて現在選択しているCDSNに一致する行番号取得 
        RR = RowFromCDSN(lastrow)
        ' 取得した行番号をデータグリッドビューの表示に反映
        DataGridView1.CurrentCell = DataGridView1.Item(0, RR - 1)
        ' Setting Sorted back to True sorts the items now in the list and keeps later additions
        ' sorted, as the other modes expect.
        Workinglist.Sorted = True
    End Sub
    ''' <summary>
    ''' Display mode 4 shows only unprocessed entries whose scheduled date falls within the window
    ''' around today set by Tomenmae and Tomenato, grouped like mode 3. It allows sorting on the
    ''' scheduled-date column only. CDSN is also copied into MotoCdsn at the start.
    ''' </summary>
    Private Sub 当面の作業表示()
        Dim Lastrow As Integer
        Dim 前行の予定日 As String
        Dim 前行の作業 As String
        Dim rowsu As Integer
        Dim i As Integer
        Dim テンポラル As Integer
        Lastrow = CDSN
        MotoCdsn = CDSN
        Button11.Text = "NearToday"
        ' Button12 can be used only while the selected group item is "All Group".
        If GroupSelectList.SelectedItem <> "All Group" Then Button12.Enabled = False Else Button12.Enabled = True
        If HyoziModeFontName(4) = vbNullString Then HyoziModeFontName(4) = "ＭＳ Ｐ明朝"
        If HyoziModeFontSize(4) = 0 Then HyoziModeFontSize(4) = 10
        DataGridView1.Font = New Font(HyoziModeFontName(4), HyoziModeFontSize(4), HyozimodeFontStyle(4)) ''フォント色
        DataGridView1.RowsDefaultCellStyle.Font = New Font(HyoziModeFontName(4), HyoziModeFontSize(4), HyozimodeFontStyle(4)) ''フォント色
        TextBox4.Font = New Font(HyoziModeFontName(4), HyoziModeFontSize(4), HyozimodeFontStyle(4)) ''フォント色

        If HyoziModeFontColor(4) <> Nothing Then
            DataGridView1.ForeColor = HyoziModeFontColor(4)
        Else
            DataGridView1.ForeColor = Color.Black
        End If

        Hyozimode = 4
        DataGridView1.DefaultCellStyle.BackColor = Color.LightGreen
        If HyozimodeColwidth(4, 0) = 0 Or (再表示必要 = True And zenwpdatasu = 0) Then
            With DataGridView1
                .Columns(0).Width = 0.1 * DataGridView1.Width
                .Columns(1).Width = 0.27 * DataGridView1.Width
                .Columns(2).Width = 0.1 * DataGridView1.Width
                .Columns(3).Width = 0.41 * DataGridView1.Width
                .Columns(4).Width = 0.12 * DataGridView1.Width
                .Columns(4).Visible = True
                .Columns(5).Visible = False
            End With
        Else
            For i = 0 To 4
                DataGridView1.Columns(i).Width = HyozimodeColwidth(Hyozimode, i)
            Next
        End If

        With DataGridView1
            .Columns(0).HeaderText = "実施予定日"
            .Columns(1).HeaderText = "プロジェクト名"
            .Columns(2).HeaderText = "作業予定日"
            .Columns(3).HeaderText = "作業内容"
            .Columns(4).HeaderText = "処理日"
            .Columns(4).Visible = True
            .Columns(5).Visible = False
            .Columns(6).Visible = False
        End With
        If Titlesitei = True And GroupSelectList.SelectedIndex > 0 Then
            DataGridView1.Columns(0).HeaderText = GroupsiteiTitlemei(GroupSelectList.SelectedIndex)
        End If

        DataGridView1.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridView1.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridView1.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dim head As Integer
        For head = 0 To DataGridView1.ColumnCount - 1
            DataGridView1.Columns(head).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        ' Only the scheduled-date column is sortable, and it sorts by its cell text.
        DataGridView1.Columns(2).SortMode = DataGridViewColumnSortMode.Automatic
        前行の予定日 = ""
        前行の作業 = ""
        ' The flag array is re-created empty on every rebuild, so no row keeps a flag from a
        ' previous display.
        ReDim PJ名各行表示OnOff(UBound(EntryDataSerial))
        rowsu = 0
        For i = 1 To UBound(EntryDataSerial)
            テンポラル = EntryDataSerial(i)
            If GroupSelectList.SelectedItems.IndexOf(wp3group(テンポラル)) > -1 Or GroupSelectList.GetSelected(0) = True Then
                ' Both ends of the range are included. Example: Tomenmae = 3 and Tomenato = 7 keep
                ' dates from three days ago to seven days ahead. Each scheduled date tested here
                ' must parse with DateValue, because this loop runs before the On Error statement.
                If DateValue(wp3Sagyoyoteibi(テンポラル)) >= Today.AddDays(-Tomenmae) And _
                DateValue(wp3Sagyoyoteibi(テンポラル)) <= Today.AddDays(Tomenato) And _
                wp3Syoribi(テンポラル) = vbNullString Then ''未処理の時
                    DataGridView1.Rows.Add(1)
                    ' With 各行表示 True, every row shows its Zissibi and project even when they
                    ' repeat.
                    If 前行の予定日 = wp3Zissibi(テンポラル) And 前行の作業 = wp3Project(テンポラル) And 各行表示 = False Then
                        DataGridView1(0, rowsu).Value = vbNullString
                        DataGridView1(1, rowsu).Value = vbNullString
                        PJ名各行表示OnOff(rowsu) = True
                    Else
                        DataGridView1(0, rowsu).Value = wp3Zissibi(テンポラル)
                        DataGridView1(1, rowsu).Value = wp3Project(テンポラル)
                        PJ名各行表示OnOff(rowsu) = False
                    End If

                    DataGridView1(2, rowsu).Value = wp3Sagyoyoteibi(テンポラル)
                    DataGridView1(3, rowsu).Value = wp3Sagyo(テンポラル)
                    DataGridView1(4, rowsu).Value = wp3Syoribi(テンポラル)
                    DataGridView1.Item("dataserialnumber", rowsu).Value = テンポラル
                    DataGridView1.Item("PJIndex", rowsu).Value = PjsyuruiIndex(テンポラル)
                    rowsu += 1
                    前行の予定日 = wp3Zissibi(テンポラル)
                    前行の作業 = wp3Project(テンポラル)
                End If
            End If
        Next
        '選択行の表示
        SelectRowHyozi()
        On Error Resume Next
        If Hyozimode < 4 Then
            'データグリッドビューにて現在選択しているCDSNに一致する行番号取得 
            RR = RowFromCDSN(Lastrow)
            ' 取得した行番号をデータグリッドビューの表示に反映
            DataGridView1.CurrentCell = DataGridView1.Item(0, RR - 1)
        End If

        On Error GoTo 0
    End Sub

#End Region
End Class

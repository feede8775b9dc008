' Exports grid rows to Excel, rebuilds the grid for the current display mode with group and mark
' colouring, and prints either per-record file lists or the visible columns. The Excel export
' first copies the chosen rows into the shared EXLD array, then attaches to or starts Excel and
' lets SebdData2Excel write that array into a sheet cell by cell. 各HyoziMode毎に表示 fills the grid
' through the routine for Hyozimode, then applies the alternating group colours before the mark
' highlighting, so yellow mark rows win. Printing depends on BeginPrint resetting the resume
' counters, which each PrintPage call then advances, setting HasMorePages when a page fills.
Imports System.Drawing.Printing

Partial Public Class WorkCheck
    Inherits System.Windows.Forms.Form

    Private Sub エクセルへ出力(StartRowIndex, EndRowIndex)
        Dim i, xlsBook, xlsSheet
        Dim D(10) As String
        Me.Cursor = Cursors.AppStarting
        StartCol = 0
        EndCol = DataGridView1.ColumnCount - 1
        ' The second index of EXLD is 1-based within the chosen range; rows 4 to 6, for example,
        ' give EXLD(10, 3) and fill slots 1 to 3.
        ReDim EXLD(10, EndRowIndex - StartRowIndex + 1)
        For r As Integer = StartRowIndex To EndRowIndex
            CDSN = DataGridView1("dataserialnumber", r).Value
            ' Each mode puts the same record fields into different D slots, matching that mode's
            ' column order; modes 1 and 3 use one layout, and in modes 1 to 3 D(6) is blanked.
            Select Case Hyozimode
                Case 1
                    D(1) = wp3Zissibi(CDSN)
                    D(2) = wp3Project(CDSN)
                    D(4) = wp3Sagyo(CDSN)
                    D(3) = wp3Sagyoyoteibi(CDSN)
                    D(9) = wp3FileData(CDSN)
                    D(5) = wp3Syoribi(CDSN)
                    D(10) = wp3Bikoran(CDSN)
                    D(6) = ""
                Case 2
                    D(4) = wp3Zissibi(CDSN)
                    D(10) = wp3Project(CDSN)
                    D(2) = wp3Sagyo(CDSN)
                    D(1) = wp3Sagyoyoteibi(CDSN)
                    D(9) = wp3FileData(CDSN)
                    D(3) = wp3Syoribi(CDSN)
                    D(5) = wp3Bikoran(CDSN)
                    D(6) = ""
                Case 3
                    D(1) = wp3Zissibi(CDSN)
                    D(2) = wp3Project(CDSN)
                    D(4) = wp3Sagyo(CDSN)
                    D(3) = wp3Sagyoyoteibi(CDSN)
                    D(9) = wp3FileData(CDSN)
                    D(5) = wp3Syoribi(CDSN)
                    D(10) = wp3Bikoran(CDSN)
                    D(6) = ""
            End Select
            ' Grid column c takes D(c), so D has to hold a slot for every grid column from
            ' StartCol to EndCol.
            For c = StartCol To EndCol
                EXLD(c, r - StartRowIndex + 1) = D(c)
            Next c
        Next r
        ' GetObject attaches to an Excel instance that is already running; it raises an error when
        ' none is, and a new, visible instance is then created instead.
        On Error Resume Next        '起動していなければ起動する
        i = GetObject(, "Excel.Application")
        If Err.Number <> 0 Then
            ' A CreateObject failure jumps to L0, which shows the not-installed message and resets
            ' the cursor.
            On Error GoTo L0
            i = CreateObject("Excel.Application")
            On Error GoTo 0
            i.Application.Visible = True
        End If
        ' A sheet is added to the active workbook; when that fails, for example because no
        ' workbook is open, a new workbook is added and its first sheet is used.
        On Error Resume Next  '複数のファイル（ブック）が有ればNewBook を起動しない（ＮＧ！ｵｶﾙ対応）
        xlsBook = i.ActiveWorkbook
        xlsSheet = xlsBook.Sheets.add
        If Err.Number <> 0 Then
            xlsBook = i.Workbooks.Add
            xlsSheet = xlsBook.ActiveSheet
        End If
        SebdData2Excel(xlsBook, xlsSheet)
        ' Releasing the COM references leaves Excel open and visible for the user.
        xlsSheet = Nothing
        xlsBook = Nothing
        i = Nothing
        On Error GoTo 0
        Me.Cursor = Cursors.Default
        Exit Sub
L0:
        MsgBox("MS Excel がインストールされていないので，無効です。(^.^;)", vbExclamation, "エクセルが有りまへん！")
        Me.Cursor = Cursors.Default
        On Error GoTo 0
    End Sub
    ''' <summary>
    ''' Excel cells are 1-based, so sheet column c and row R take EXLD(c, R) directly; columns are
    ''' the outer loop.
    ''' </summary>
    Private Sub SebdData2Excel(xlsBook, xlsSheet)
        Dim c, R As Integer
        For c = 1 To EndCol - StartCol + 1
            For R = 1 To EndRowIndex - StartRowIndex + 1
                xlsSheet.Cells(R, c) = EXLD(c, R)
            Next R
        Next c
    End Sub

    Public Sub 各HyoziMode毎に表示()
        ' With no data at all, CDSN is cleared so no row counts as current, and the grid is left
        ' as it is.
        If zenwpdatasu = 0 Then CDSN = 0 : Exit Sub    '表示すべきデータが1つも無ければ

        Label10.Visible = False     '当面の作業 XX 日～ XX 日
        Button12.Enabled = True     '該当データ削除
        '各値はリセット
        TextBox1.Text = Nothing      '作業２ 
        TextBox2.Text = Nothing      '作業４
        ListBox1.Items.Clear()       '作業３
        DataGridView1.Rows.Clear()   '表対象データ

        ' Stays True for the whole rebuild and is cleared again at the end.
        hyozimodechange = True
        DataGridView1.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
        Select Case Hyozimode
            Case 1
                プロジェクト順表示()        '①作業予定日順
            Case 2
                作業予定順表示()            '②作業予定順
            Case 3
                未処理を上に表示()          '③処理済みを下に表示
            Case 4
                当面の作業表示()            '④当面の作業 本日の前後
                Label10.Text = "当面表示 " & Tomenmae & "日前～" & Tomenato & "日後"
                Label10.Visible = True
                ' Modes 4 and 5 set FromHM5 so that the next call in a lower mode restores CDSN
                ' from MotoCdsn.
                FromHM5 = True
            ' Mode 5 disables the first seven menu items and enables items 7 to 9; on a later
            ' call, any mode below 5 re-enables all ten.
            Case 5
                Button12.Enabled = False    '削除完了データは削除できない
                For i = 0 To 6
                    MenuStrip1.Items(i).Enabled = False
                Next i
                For i = 7 To 9
                    MenuStrip1.Items(i).Enabled = True
                Next i
                削除データ表示()        '削除完了データの表示
                FromHM5 = True
        End Select
        ' The delete button is visible only in mode 1.
        If Hyozimode > 1 Then
            Button12.Visible = False
        Else
            Button12.Visible = True
        End If

        If 起動時表示行NearToday And (firstload = True Or GroupSelectListChange) Then
            'GroupSelectListChange は確認が必要に成ったのか？ 20240201
            Call NearToday()
        Else
            ' RowFromCDSN is used as 1-based, so the grid row is RR - 1; Resume Next keeps a
            ' missing row from stopping the rest of the refresh.
            RR = RowFromCDSN(CDSN)
            On Error Resume Next
            DataGridView1.CurrentCell = DataGridView1(0, RR - 1)
            DataGridView1(0, RR - 1).Selected = True
            CurrentPJindex = DataGridView1("PJIndex", DataGridView1.CurrentRow.Index).Value
            Label3.Text = "Row= " & DataGridView1.CurrentCell.RowIndex + 1
        End If
        データ数等表示()
        ＰＪ毎に表示行のバックカラーを変える()
        マーク行表示()
        備考欄とデータファイル表示()
        表示表消()
        ' Group colours are applied before marks, so the yellow mark styling overrides them.
        DataGridView1.Select()
        If QuickInpEdt = "Quick Data Input" Then
            ' Moves the current cell to the row that RowFromCDSN gives for CDSN.
            DataGridView1.CurrentCell = DataGridView1(0, RowFromCDSN(CDSN) - 1)
        End If
        If Hyozimode < 5 Then
            For i = 0 To 9
                MenuStrip1.Items(i).Enabled = True
            Next i
            If FromHM5 = True Then CDSN = MotoCdsn : FromHM5 = False
        End If
        ' The rebuilt grid is never in marks-on-top order, so the menu state and caption are reset
        ' to match.
        Markを上に表示 = False
        マーク行を上に表示ToolStripMenuItem.Text = "マーク行を上に表示"
        hyozimodechange = False
        GroupSelectListChange = False   '一応リセットしておくのだ 20240126
    End Sub

    ''' <summary>
    ''' Counts bytes in code page 932, where, for example, "aあ" gives 1 + 2 = 3; a null string or a
    ''' missing encoding raises an error and returns 0.
    ''' </summary>
    Public Shared Function LenB(ByVal str As String) As Integer
        On Error GoTo L0
        Return System.Text.Encoding.GetEncoding(932).GetByteCount(str)
L0:
        Return 0
    End Function
    Private Function GetDataGridView1() As System.Windows.Forms.DataGridView
        Return DataGridView1
    End Function

    ''' <summary>
    ''' Row 0 takes colour 1, and each later row copies the colour of the row above when project and
    ''' Zissibi both match, or else switches colour; projects A, A, B, A give colours 1, 1, 2, 1.
    ''' </summary>
    Private Sub ＰＪ毎に表示行のバックカラーを変える()
        Dim CDSN2 As Integer
        If DataGridView1.Rows.Count = 0 Then Exit Sub
        DataGridView1.Rows(0).DefaultCellStyle.BackColor = PJkogoBackcolor1
        For R As Integer = 1 To DataGridView1.Rows.Count - 1
            CDSN2 = DataGridView1("dataserialnumber", R).Value
            If wp3Project(DataGridView1("dataserialnumber", R - 1).Value) = wp3Project(CDSN2) _
                    And wp3Zissibi(DataGridView1("dataserialnumber", R - 1).Value) = wp3Zissibi(CDSN2) Then
                DataGridView1.Rows(R).DefaultCellStyle.BackColor = DataGridView1.Rows(R - 1).DefaultCellStyle.BackColor
            Else
                If DataGridView1.Rows(R - 1).DefaultCellStyle.BackColor = PJkogoBackcolor1 Then
                    DataGridView1.Rows(R).DefaultCellStyle.BackColor = PJkogoBackcolor2
                Else
                    DataGridView1.Rows(R).DefaultCellStyle.BackColor = PJkogoBackcolor1
                End If
            End If
        Next R
    End Sub
    ''' <summary>
    ''' Works out row P's group colour from the data alone by toggling at each project or Zissibi
    ''' change from row 1 to P, since the row above may be yellow from a mark; changes at rows 2 and
    ''' 5 with P = 6 toggle twice and give colour 1.
    ''' </summary>
    Private Function 行の基本カラー(ByVal P As Integer) As Color
        Dim c As Color = PJkogoBackcolor1
        For R As Integer = 1 To P
            If Not (wp3Project(DataGridView1("dataserialnumber", R).Value) = wp3Project(DataGridView1("dataserialnumber", R - 1).Value) _
                    And wp3Zissibi(DataGridView1("dataserialnumber", R).Value) = wp3Zissibi(DataGridView1("dataserialnumber", R - 1).Value)) Then
                If c = PJkogoBackcolor1 Then c = PJkogoBackcolor2 Else c = PJkogoBackcolor1
            End If
        Next R
        Return c
    End Function
    ''' <summary>
    ''' Toggles the mark of the current row, keeps Marksu in step and sets wp3datachange so the
    ''' change counts as a data edit.
    ''' </summary>
    Private Sub マーク行設定解除()
        Dim P As Integer
        P = DataGridView1.CurrentRow.Index
        If wp3MarkOnOff(DataGridView1("dataserialnumber", DataGridView1.CurrentRow.Index).Value) = False Then
            wp3MarkOnOff(DataGridView1("dataserialnumber", DataGridView1.CurrentRow.Index).Value) = True
            ' In the normal view only this row is recoloured, so the grid is not rebuilt.
            If Markを上に表示 = False Then DataGridView1.Rows(P).DefaultCellStyle.BackColor = Color.Yellow : DataGridView1.Rows(P).DefaultCellStyle.ForeColor = Color.Black _
                        : DataGridView1.Rows(P).DefaultCellStyle.SelectionBackColor = Color.DarkBlue : DataGridView1.Rows(P).DefaultCellStyle.SelectionForeColor = Color.Aqua
            Marksu = Marksu + 1
        Else
            wp3MarkOnOff(DataGridView1("dataserialnumber", DataGridView1.CurrentRow.Index).Value) = False
            If Markを上に表示 = False Then
                ' An unmarked row takes its group's back colour; in the same project and Zissibi
                ' group as the row above it also takes that row's fore colour.
                DataGridView1.Rows(P).DefaultCellStyle.BackColor = 行の基本カラー(P)
                If P > 0 AndAlso (wp3Project(DataGridView1("dataserialnumber", P).Value) = wp3Project(DataGridView1("dataserialnumber", P - 1).Value) _
                    And wp3Zissibi(DataGridView1("dataserialnumber", P).Value) = wp3Zissibi(DataGridView1("dataserialnumber", P - 1).Value)) Then
                    DataGridView1.Rows(P).DefaultCellStyle.ForeColor = DataGridView1.Rows(P - 1).DefaultCellStyle.ForeColor
                End If
                DataGridView1.Rows(P).DefaultCellStyle.SelectionBackColor = Color.Blue : DataGridView1.Rows(P).DefaultCellStyle.SelectionForeColor = Color.White
            End If
            Marksu = Marksu - 1
        End If
        wp3datachange = True
        Label5.Text = "Marks= " & Marksu
        ' With marks shown on top, the whole grid is rebuilt, which clears Markを上に表示; the menu
        ' item is then clicked again.
        If Markを上に表示 = True Then Call 各HyoziMode毎に表示() : Call マーク行を上に表示ToolStripMenuItem.PerformClick()
    End Sub
    ''' <summary>
    ''' Recounts the marks from scratch over the displayed rows; HyoziMarkIndex is 1-based, so marks
    ''' on rows 2 and 7 give Marksu = 2 with their HyoziPJNum values in slots 1 and 2.
    ''' </summary>
    Private Sub マーク行表示()
        Dim CDSN2 As Integer
        Marksu = 0
        ReDim HyoziMarkIndex(Marksu)
        For c = 0 To DataGridView1.Rows.Count - 1
            CDSN2 = DataGridView1("dataserialnumber", c).Value
            If wp3MarkOnOff(CDSN2) = True Then
                Marksu = Marksu + 1
                ReDim Preserve HyoziMarkIndex(Marksu)
                HyoziMarkIndex(Marksu) = DataGridView1("HyoziPJNum", c).Value
                DataGridView1.Rows(c).DefaultCellStyle.BackColor = Color.Yellow : DataGridView1.Rows(c).DefaultCellStyle.ForeColor = Color.Black _
                        : DataGridView1.Rows(c).DefaultCellStyle.SelectionBackColor = Color.DarkBlue : DataGridView1.Rows(c).DefaultCellStyle.SelectionForeColor = Color.Aqua
            End If
        Next c
        Label5.Text = "Marks= " & Marksu
    End Sub

    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Cursor = Cursors.WaitCursor
        ' Show is modeless, so the wait cursor lasts only while the form opens.
        Nenkankeikaku.Show()
        Cursor = Cursors.Default
    End Sub
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Cursor = Cursors.WaitCursor
        過去年参照.Show()
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' All five buttons are reset first; a Hyozimode outside 1 to 5 leaves them all grey.
    ''' </summary>
    Public Sub 表示モードにボタンの色を戻す()     'Hyozimodeに対応するButtonの色を戻す
        Button1.BackColor = Color.LightGray
        Button2.BackColor = Color.LightGray
        Button3.BackColor = Color.LightGray
        Button4.BackColor = Color.LightGray
        Button5.BackColor = Color.LightGray
        Select Case Hyozimode
            Case 1
                Button1.BackColor = Color.GreenYellow
            Case 2
                Button2.BackColor = Color.GreenYellow
            Case 3
                Button3.BackColor = Color.GreenYellow
            Case 4
                Button4.BackColor = Color.GreenYellow
            Case 5
                Button5.BackColor = Color.GreenYellow
        End Select
    End Sub
    Private Sub 作業ファイル名出力()
        Dim dr As DialogResult
        With PrintDialog1
            .AllowSelection = True
            .Document = PrintDocument1
            .ShowNetwork = True
            .AllowPrintToFile = False
        End With
        ' Resume Next covers the dialog call; Cancel returns, and any error while printing jumps
        ' to L0 and ends quietly.
        On Error Resume Next
        dr = PrintDialog1.ShowDialog
        If dr = Windows.Forms.DialogResult.Cancel Then Exit Sub
        If dr = Windows.Forms.DialogResult.OK Then
            On Error GoTo L0
            PrintDocument1.PrinterSettings = Me.PrintDialog1.PrinterSettings
            PrintDocument1.Print()
        End If
L0:     '範囲出力はエクセルデータなので、プリントドキュメントは実行されない
    End Sub
    Private Sub 範囲出力ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 範囲出力ToolStripMenuItem1.Click
        ' Only selected rows are copied, so an empty selection is refused before the dialog opens.
        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("出力範囲が選択されていません　！" & vbCrLf & "範囲を設定してください。")
            Exit Sub
        End If
        ' Tells CopyToFolder which form opened it; its caption names the range mode.
        FromWCheckStock = "WorkCheck"             '複数台選択画面から作業ファイル出力があるため、呼び元確認用
        CopyToFolder.Text = "CopyToFolder(範囲出力)"
        CopyToFolder.ShowDialog()
    End Sub
    Private Sub 全出力ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 全出力ToolStripMenuItem1.Click
        ' Selecting every row lets the same selection-based copy in CopyToFolder export
        ' everything.
        DataGridView1.SelectAll()                 '全ての行をSelect状態にする
        FromWCheckStock = "WorkCheck"             '複数台選択画面から作業ファイル出力があるため、呼び元確認
        CopyToFolder.Text = "CopyToFolder(全出力)"
        CopyToFolder.ShowDialog()
    End Sub

    ''' <summary>
    ''' Resume positions carried from one PrintPage call to the next: the next grid row, the next
    ''' file entry inside that row, and the next row for the screen-layout print.
    ''' </summary>
    Private 印刷次行 As Integer
    Private 印刷次ファイル As Integer
    Private 表示印刷次行 As Integer
    ''' <summary>
    ''' Shared by both documents; pagecount is not reset here.
    ''' </summary>
    Private Sub 印刷開始位置設定(ByVal sender As Object, ByVal e As PrintEventArgs) Handles PrintDocument1.BeginPrint, PrintDocument2.BeginPrint
        印刷次行 = StartRowIndex
        印刷次ファイル = 0
        表示印刷次行 = StartRowIndex
    End Sub

    ''' <summary>
    ''' Prints the project name when it changes, then one 20-unit line per comma-separated file
    ''' entry, indented by 200.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim cds As Integer
        ' Local, so a record continued on a new page gets its project heading again.
        Dim OldWP3Project As String = Nothing
        Dim xL As Integer = 60, yP As Integer = 80
        Dim Y As Integer = 0
        Dim ZZ As Array
        e.Graphics.DrawString("Page: " & pagecount + 1, New Font("ＭＳ Ｐ明朝", 10), Brushes.Black, 700, 60)
        For R As Integer = 印刷次行 To EndRowIndex
            cds = DataGridView1("dataserialnumber", R).Value
            If OldWP3Project <> wp3Project(cds) Then
                e.Graphics.DrawString(wp3Project(cds), New Font("ＭＳ Ｐ明朝", 10), Brushes.Black, xL, 20 * Y + yP)
                OldWP3Project = wp3Project(cds)
            End If
            ZZ = Split(wp3FileData(cds), ",", -1, CompareMethod.Text)
            ' A UBound of -1 means the record has no file entries.
            If UBound(ZZ) <> -1 Then
                For f = 印刷次ファイル To UBound(ZZ)
                    e.Graphics.DrawString(ZZ(f), New Font("ＭＳ Ｐ明朝", 10), Brushes.Black, 200 + xL, 20 * Y + yP)
                    Y = Y + 1
                    If R = EndRowIndex Then e.HasMorePages = False
                    ' A page holds 50 lines in portrait and 35 in landscape; a record with 60
                    ' files in portrait fills page one and resumes at file index 50 on page two.
                    If PrintDocument1.DefaultPageSettings.Landscape = False And Y = 50 Then
                        e.HasMorePages = True
                        Y = 0
                        pagecount += 1
                        印刷次行 = R : 印刷次ファイル = f + 1
                        Exit Sub                                        '次の R のデータがある為 Next R はエラー
                    ElseIf PrintDocument1.DefaultPageSettings.Landscape = True And Y = 35 Then
                        e.HasMorePages = True
                        Y = 0
                        pagecount += 1
                        印刷次行 = R : 印刷次ファイル = f + 1
                        Exit Sub                                        '次の R のデータがある為 Next R はエラー
                    End If
                Next f
            End If
            ZZ = Nothing
            印刷次ファイル = 0
        Next R
        MsgBox("印刷が終了しました。")
    End Sub

    ''' <summary>
    ''' Picks A4 when the printer lists it and prints landscape when the grid is wider than 985
    ''' pixels.
    ''' </summary>
    Private Sub 表示そのまま出力()
        Dim ps As Printing.PaperSize
        Dim dr As DialogResult
        For Each ps In PrintDocument2.PrinterSettings.PaperSizes
            If ps.Kind = Printing.PaperKind.A4 Then
                PrintDocument2.DefaultPageSettings.PaperSize = ps
                Exit For
            End If
        Next
        If DataGridView1.Width > 985 Then
            PrintDocument2.DefaultPageSettings.Landscape = True
        Else
            PrintDocument2.DefaultPageSettings.Landscape = False
        End If
        If PrintDocument2.DefaultPageSettings.Landscape = False And DataGridView1.Width > 985 Then
            dr = MsgBox("印刷されない部分があります。" & vbCrLf & "用紙横向き印刷に直しますか。",
                MsgBoxStyle.Exclamation + MsgBoxStyle.YesNoCancel)
            If dr = Windows.Forms.DialogResult.Yes Then PrintDocument2.DefaultPageSettings.Landscape = True
            If dr = Windows.Forms.DialogResult.Cancel Then Exit Sub
        End If
        With PrintDialog1
            .AllowSelection = True
            .ShowNetwork = True
            .AllowPrintToFile = False
            .Document = PrintDocument2
        End With
        dr = PrintDialog1.ShowDialog
        ' Errors from Print end the method quietly at L1.
        On Error GoTo L1    '本来はOK以外の時必要
        If dr = Windows.Forms.DialogResult.OK Then
            PrintDocument2.PrinterSettings = Me.PrintDialog1.PrinterSettings
            PrintDocument2.Print()
        End If
L1:
    End Sub
    ''' <summary>
    ''' Reproduces the first five grid columns: header, rule, then rows 18 units apart, 35 rows per
    ''' page.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        Dim Y As Integer, Dat As String, L As Integer
        Dim xL As Integer = 80, yP As Integer = 100, w As Integer
        Dim font1 As New Font("ＭＳ Ｐ明朝", 10)
        Dim font2 As Font
        Dim SZmag As Single = 0.85                      '全体の印刷を弾にとる
        e.Graphics.DrawString("出力日:" & Today.ToLongDateString, font1, Brushes.Black, 900, 20)
        e.Graphics.DrawString("Page: " & pagecount + 1, New Font("ＭＳ Ｐ明朝", 10), Brushes.Black, 1000, 50)
        font2 = New Font("ＭＳ Ｐ明朝", 10, FontStyle.Bold)
        w = 0
        For Y = 0 To 4
            e.Graphics.DrawString(DataGridView1.Columns(Y).HeaderText, font2, Brushes.Black, w + xL - 10, yP - 20)
            ' Each column advances by its width times 0.85, minus 10; a 100-pixel column gives 75.
            w = w + (DataGridView1.Columns(Y).Width * SZmag - 10)
        Next Y
        e.Graphics.DrawLine(Pens.Black, xL - 10, yP - 2, w + xL - 10, yP - 2)
        For r As Integer = 表示印刷次行 To EndRowIndex
            L = L + 1
            w = 0
            For Y = 0 To 4
                Dat = DataGridView1(Y, r).Value
                e.Graphics.DrawString(Dat, font1, Brushes.Black, w + xL - 10, 18 * L + yP - 8)
                w = w + (DataGridView1.Columns(Y).Width * SZmag - 10)
            Next Y
            ' The last row in range ends the job without a further page.
            If r = EndRowIndex Then e.HasMorePages = False : Exit Sub
            ' After 35 rows the next page starts at the following row; L restarts at 0 because it
            ' is local.
            If L = 35 Then e.HasMorePages = True : pagecount += 1 : 表示印刷次行 = r + 1 : Exit Sub
        Next r
        MsgBox("印刷が終了しました。")
    End Sub

    ''' <summary>
    ''' After the settings dialog, the year range is re-extracted only when the year value changed,
    ''' and the grid is rebuilt only when the settings changed.
    ''' </summary>
    Private Sub 環境設定ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 環境設定ToolStripMenuItem.Click
        WP3各種設定.ShowDialog()
        If 設定データ変更有り Then
            If WP3各種設定.NumericUpDown3.Value <> BeforeNowYear Then
                BeforeNowYear = WP3各種設定.NumericUpDown3.Value
                Label11.Text = "実施日 " & BeforeNowYear & " 年前データから表示"
                表示対象年データ抽出()
            End If
            各HyoziMode毎に表示()
        End If
        ' Runs whether or not the settings changed.
        NearToday()
    End Sub

End Class

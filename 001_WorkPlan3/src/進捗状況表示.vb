' Draws a scrollable, zoomable day-by-day progress chart for the projects of the selected groups.
' PictureBox1 holds the year and month header, PictureBox2 the project titles, and PictureBox3 the
' span bars and per-record day cells. 表示年月の日数 fills the month lengths. Each 進捗状況表作成表示 pass
' rebuilds YMStartIti, the unscrolled x of each month start, and 日付からX座標 uses it to turn date
' strings into x positions; chart content is shifted left by HX, taken from HScrollBar1, and up by
' VScrollBar1.Value rows. Scrolling, zooming and resizing end in a full redraw into fresh bitmaps,
' while the current-row frame sits in a separate foreground Image so clicks can move it without a
' redraw. firstload holds back the chart and the horizontal jump during loading, and the window
' size, position and zoom are kept in the current user's registry.
Imports Microsoft.Win32

Public Class 進捗状況表示

    ''' <summary>
    ''' Days in each month of the beforenowyear years before this one, indexed (year
    ''' 1..beforenowyear, month 1..12) from the oldest year; slot 0 is unused.
    ''' </summary>
    Dim BF(beforenowyear, 12) As Integer
    ''' <summary>
    ''' Days in each month of the current year, indexed 1..12.
    ''' </summary>
    Dim HF(12) As Integer
    ''' <summary>
    ''' Days in each month of the next ten years, indexed (1..10, 1..12).
    ''' </summary>
    Dim AF(10, 12) As Integer

    ''' <summary>
    ''' Unscrolled x pixel where each month starts, rebuilt on each full chart pass. Row
    ''' beforenowyear+1 is the current year, lower rows are earlier years and the next ten rows are
    ''' later years, which is the same row that 日付からX座標 computes.
    ''' </summary>
    Dim YMStartIti(beforenowyear + 11, 12) As Integer
    ''' <summary>
    ''' Pixels per day, TrackBar1.Value × 4; month widths, cell widths and the today marker all
    ''' scale with it.
    ''' </summary>
    Dim itinitihaba As Integer
    ''' <summary>
    ''' Row height in pixels for both the title and chart pictures; the visible list is offset by
    ''' VScrollBar1.Value whole rows.
    ''' </summary>
    Dim yokosenkankaku As Integer = 20
    Dim Yy, HS0, VS0 As Integer
    ''' <summary>
    ''' Total unscrolled width reached after the last future month in the latest chart pass.
    ''' </summary>
    Dim Hyozisaisyutuki As Integer
    Dim ItiranGyosu As Integer
    Dim hyoziTitle() As String
    ''' <summary>
    ''' True while loading. While it is set, GetHS0Value leaves HS0 alone, HScrollBar1 changes do
    ''' not reveal Button3, and a chart pass that draws no rows stops after the header grid without
    ''' showing anything.
    ''' </summary>
    Dim firstload As Boolean = True

    ''' <summary>
    ''' Count of projects in the displayed list; HyoziPJIndex holds their indices from slot 1, and
    ''' slot 0 is unused.
    ''' </summary>
    Dim HyoziPJsu As Integer
    Dim HyoziPJIndex() As Integer

    Private Sub 進捗状況表示_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim Rk As RegistryKey = Registry.CurrentUser
        Dim stp As Integer = 0
        Dim stk As Integer = 0
        firstload = True
        Dim width0 As Boolean = False

        Visible = False
        ' Failures while reading the registry just skip the assignment concerned; the size checks
        ' then apply fallback sizes, and the position stays 0,0.
        On Error Resume Next

        ' OpenSubKey yields Nothing when the key is absent, so the GetValue calls below fail and
        ' are skipped, and the Close further down is guarded.
        Rk = Rk.OpenSubKey(RegistryKeyName())
        Me.Width = CInt(Rk.GetValue("進捗状況Width"))
        If Me.Width < 200 Then Me.Width = 985
        Me.Height = CInt(Rk.GetValue("進捗状況height"))
        If Me.Height < 100 Then Me.Height = 429
        ' A zero width takes the short path below: a fixed location, zoom 2, the view centered on
        ' this month, and no project list.
        If Me.Width = 0 Then
            width0 = True
        Else
            stp = CInt(Rk.GetValue("進捗X"))
            stk = CInt(Rk.GetValue("進捗Y"))
            ' Assigning the zoom fires TrackBar1_ValueChanged when the value changes, which
            ' recomputes itinitihaba and redraws; with no project rows built yet, that pass stops
            ' after the header.
            TrackBar1.Value = CInt(Rk.GetValue("tb1"))
        End If


        On Error GoTo 0
        If Rk IsNot Nothing Then Rk.Close()
        Me.SetDesktopLocation(stp, stk)

        Label2.Text = WorkCheck.Label18.Text
        Label2.Text = "<< 進捗状況表示 >>： " & Label2.Text   'グループ名表示


        表示年月の日数()

        ' This path never builds the project list, so HyoziPJsu stays 0 and later passes draw only
        ' the header and the grid.
        If width0 Then
            SetDesktopLocation(18F, 223F)

            TrackBar1.Value = 2
            VScrollBar1.Value = 0
            今月を中心に()
            表示範囲年変更 = False

            firstload = False
            Return
        End If

        ' Builds HyoziPJIndex from the group selection; this must come before the scrollbar
        ' ranges, which are sized from HyoziPJsu.
        PJNumAndIndexInSelectedGroup()

        ' Vertical range is in rows, with 5% slack beyond the project count.
        VScrollBar1.Maximum = 1.05 * HyoziPJsu
        ' Horizontal range is roughly in days, 365 per year across the past years, this year and
        ' ten more. HX maps it proportionally onto the pixel width, so a scroll value is close to
        ' a day offset.
        HScrollBar1.Maximum = 365 * (beforenowyear + 11)                        ' 11年分を表示予定(今年と前年および未来10年)
        EX = 日付からX座標(CStr(Today.Year + 10), "12", "31")                     ' ＴＶ時代10上のは当日入力がスルーされた時困る    


        ' Puts the current row near the top. With 100 projects and row 40: 105 / 100 × 39 × 0.92 ≈
        ' 38, so row 40 is the second row shown. Assumes at least one project row.
        VScrollBar1.Value = (VScrollBar1.Maximum / HyoziPJsu * (CurrentHyoziPJIndex - 1)) * 0.92
        ' If VScrollBar1 moved above, that redraw's title pass has already set firstload to False,
        ' so GetHS0Value computes the position of the project's 実施日; otherwise it returns the
        ' initial HS0 of 0.
        HScrollBar1.Value = GetHS0Value()             'カレント表示位置
        ' Both values stay 0 for a project on the first row, so no ValueChanged has drawn the chart.
        If VScrollBar1.Value = 0 Then 進捗状況表作成表示()
        Button3.Visible = True

        表示範囲年変更 = False

        ' The form was hidden at the start so that the restored size, position and first drawing
        ' appear together.
        Visible = True

        firstload = False

    End Sub

    Private Sub 進捗状況表示_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        ' Falls back to a default size when either dimension is zero.
        If Width = 0 Or Height = 0 Then
            Width = 1116
            Height = 453
        End If
        BringToFront()
    End Sub

    ''' <summary>
    ''' A right-click closes the chart when the button comes up (here and on the two pictures): closed on
    ''' the press, Mono never saw the button come up and its menus ignored the next clicks.
    ''' </summary>
    Private Sub 進捗状況表示_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp
        If e.Button = MouseButtons.Right Then
            Me.Close()
            WorkCheck.Button12.Visible = True   '進捗状況表示ボタンを表示　2015-11 8

        End If
    End Sub

    ''' <summary>
    ''' Fills BF, HF and AF from the calendar, so leap years give February 29 days. BF row ai is
    ''' year Now.Year - beforenowyear - 1 + ai, so ai = 1 is the oldest year and ai = beforenowyear
    ''' is last year.
    ''' </summary>
    Private Sub 表示年月の日数()
        Dim yr As Integer
        Dim mn As Integer
        Dim wyr As Integer
        For ai As Integer = 1 To beforenowyear
            yr = Now.Year - beforenowyear - 1 + ai
            For am As Integer = 1 To 12
                BF(ai, am) = Date.DaysInMonth(yr, am)
            Next
        Next

        yr = Now.Year
        For am As Integer = 1 To 12
            HF(am) = Date.DaysInMonth(yr, am)
        Next

        For ai As Integer = 1 To 10
            wyr = Now.Year + ai
            For am As Integer = 1 To 12
                AF(ai, am) = Date.DaysInMonth(wyr, am)
            Next
        Next

    End Sub


    ''' <summary>
    ''' Full redraw of the header, titles, grid, span bars, day cells, today marker and row lines
    ''' into new bitmaps that replace the three background images. It is also the only place
    ''' YMStartIti is filled, so date-to-x conversions use the grid of the latest pass.
    ''' </summary>
    Private Sub 進捗状況表作成表示()

        ' Old backgrounds are disposed before new ones are built, since each pass allocates three
        ' fresh bitmaps.
        If PictureBox1.BackgroundImage IsNot Nothing Then PictureBox1.BackgroundImage.Dispose()
        If PictureBox2.BackgroundImage IsNot Nothing Then PictureBox2.BackgroundImage.Dispose()
        If PictureBox3.BackgroundImage IsNot Nothing Then PictureBox3.BackgroundImage.Dispose()
        PictureBox1.BackgroundImage = Nothing
        PictureBox2.BackgroundImage = Nothing
        PictureBox3.BackgroundImage = Nothing

        Dim bm1 As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim bm2 As New Bitmap(PictureBox2.Width, PictureBox2.Height)
        Dim bm3 As New Bitmap(PictureBox3.Width, PictureBox3.Height)
        Dim gb1 As Graphics = Graphics.FromImage(bm1)
        Dim G2 As Graphics = Graphics.FromImage(bm2)
        Dim g3 As Graphics = Graphics.FromImage(bm3)
        ' Length of the vertical grid lines in the chart picture: one row height per project plus
        ' 100.
        Dim pb3yoko As Integer = yokosenkankaku * HyoziPJsu + 100  '説明行幅読込

        Dim tati As Integer
        Dim yokosen As Integer
        Dim xys As Integer = 0
        Dim x2 As Integer
        Dim font1 As New Font("ｺﾞｼｯｸ", 11)
        Dim fontY As New Font("ｺﾞｼｯｸ", 11, FontStyle.Italic Or FontStyle.Bold)
        Dim fnt3 As New Font("MS UI Gothic", 10)


        Me.Cursor = Cursors.AppStarting
        ' Errors stay suppressed for the rest of the pass; dates outside the grid throw inside
        ' 日付からX座標, and the cell code checks Err.Number to skip drawing them.
        On Error Resume Next

        tati = 20
        ' Scroll offset in pixels: the full grid width (last month start plus 31 days) times the
        ' scroll fraction, less a left margin of (6 - zoom) × 40. It uses YMStartIti from the
        ' previous pass, because this pass rebuilds it below. For example, a 10,000 px last-month
        ' start at 8 px/day gives 10,248; half scroll gives 5,124, and zoom 2 subtracts 160,
        ' giving 4,964.
        Dim HX As Integer = ((YMStartIti(beforenowyear + 11, 12) + itinitihaba * 31) * HScrollBar1.Value / HScrollBar1.Maximum - (6 - TrackBar1.Value) * 40)         '＊＊＊作成
        Dim VY As Integer = ((yokosenkankaku * HyoziPJsu) * VScrollBar1.Value / VScrollBar1.Maximum \ 2) * 2   '＊＊＊作成
        プロジェクトタイトル表示(G2, g3, fnt3)

        gb1.DrawLine(Pens.DarkGreen, YMStartIti(0, 1), tati, YMStartIti(0, 1), PictureBox1.Height)
        g3.DrawLine(Pens.DarkGreen, YMStartIti(0, 1), 0, YMStartIti(0, 1), pb3yoko)


        ' Past years: xys runs along the unscrolled pixel axis, and each month boundary is placed
        ' at xys plus that month's width, drawn shifted by HX.
        For i = 1 To beforenowyear
            YMStartIti(i, 1) = xys  '初期化
            gb1.DrawLine(Pens.BlueViolet, 0 - HX, 20, 0 - HX, PictureBox1.Height)   '  2015-10-25
            g3.DrawLine(Pens.BlueViolet, 0 - HX, 0, 0 - HX, pb3yoko)   '  2015-10-25

            gb1.DrawString(Now.Year - beforenowyear - 1 + i & "年", fontY, Brushes.RoyalBlue, YMStartIti(i, 1) + 15 - HX, tati)
            gb1.DrawString("1月", font1, Brushes.DarkSlateBlue, YMStartIti(i, 1) - HX + 10, tati + 20)
            For m = 2 To 13
                tati = 20
                ' Width of month m-1; the boundary drawn next sits at its end, and m = 13 closes
                ' December.
                yokosen = BF(i, m - 1) * itinitihaba
                gb1.DrawLine(Pens.BlueViolet, xys + yokosen - HX, 20, xys + yokosen - HX, PictureBox1.Height)

                ' Each label marks the start of month m, placed 10 px right of its boundary.
                If m < 13 Then gb1.DrawString(m & "月/" & Now.Year - beforenowyear - 1 + i, font1, Brushes.DarkSlateBlue, xys + yokosen - HX + 10, tati + 20)

                g3.DrawLine(Pens.BlueViolet, xys + yokosen - HX, 0, xys + yokosen - HX, pb3yoko)

                xys = xys + yokosen

                ' Running start of month m, equal to xys after the advance.
                YMStartIti(i, m) = YMStartIti(i, m - 1) + yokosen
            Next

        Next
        ' The current year begins where the past years ended.
        YMStartIti(beforenowyear + 1, 1) = xys
        gb1.DrawLine(Pens.Brown, xys, tati, xys, PictureBox1.Height)
        g3.DrawLine(Pens.Brown, xys, 0, xys, pb3yoko)

        gb1.DrawString(Now.Year & "年", fontY, Brushes.RoyalBlue, xys + 15 - HX, tati)
        gb1.DrawString("1月", font1, Brushes.DarkSlateBlue, xys - HX + 10, tati + 20)


        ' Same month loop for the current year using HF; YMStartIti gets months 2 to 12 here,
        ' because month 1 was set above.
        For m As Integer = 2 To 13
            yokosen = HF(m - 1) * itinitihaba
            gb1.DrawLine(Pens.BlueViolet, xys + yokosen - HX, tati, xys + yokosen - HX, PictureBox1.Height)
            If m < 13 Then
                gb1.DrawString(m & "月/" & Now.Year, font1, Brushes.Black, xys + yokosen - HX + 10, tati + 20)
                YMStartIti(beforenowyear + 1, m) = xys + yokosen          'hayasugi？
            End If

            g3.DrawLine(Pens.BlueViolet, xys + yokosen - HX, 0, xys + yokosen - HX, pb3yoko)
            xys = xys + yokosen
        Next


        ' Ten future years from AF, each year row starting at the running xys.
        For i = 1 To 10

            YMStartIti(beforenowyear + 1 + i, 1) = xys
            gb1.DrawLine(Pens.Brown, xys, tati, xys, PictureBox1.Height)
            g3.DrawLine(Pens.Brown, xys, 0, xys, pb3yoko)

            gb1.DrawString(Now.Year + i & "年", fontY, Brushes.RoyalBlue, xys + 15 - HX, tati)
            gb1.DrawString("1月", font1, Brushes.DarkSlateBlue, xys - HX + 10, tati + 20)
            For m As Integer = 2 To 13
                yokosen = (AF(i, m - 1)) * itinitihaba
                gb1.DrawLine(Pens.BlueViolet, xys + yokosen - HX, tati, xys + yokosen - HX, PictureBox1.Height)
                If m < 13 Then
                    gb1.DrawString(m & "月/" & Now.Year + i, font1, Brushes.DarkSlateBlue, xys + yokosen - HX + 10, tati + 20)
                    YMStartIti(beforenowyear + 1 + i, m) = xys + yokosen

                End If
                g3.DrawLine(Pens.BlueViolet, xys + yokosen - HX, 0, xys + yokosen - HX, pb3yoko)

                xys = xys + yokosen
            Next
        Next
        Hyozisaisyutuki = xys
        ' Still True here only when the title pass visited no rows; the bitmaps are then released
        ' without being shown.
        If firstload Then
            gb1.Dispose() : G2.Dispose() : g3.Dispose()
            bm1.Dispose() : bm2.Dispose() : bm3.Dispose()
            font1.Dispose() : fontY.Dispose() : fnt3.Dispose()
            Return
        End If


        Dim HS1, HS2, YY1, wi, ts As Integer
        Dim ir, tsuhas, wyr As Integer
        wi = 0 : ts = 0
        ' First pass: one CadetBlue span bar per project row, from the earliest to the latest day
        ' among its records.
        For hi As Integer = 1 To HyoziPJsu
            x2 = HyoziPJIndex(hi)
            ir = PjSiwakeData(x2, 1)
            tsuhas = PjSiwakeDatasu(x2)

            ' Same group filter that built the row list, so ts normally tracks hi.
            If WorkCheck.GroupSelectList.SelectedItems.IndexOf(wp3group(ir)) > -1 Or GListIndexSelected(0) Then
                ' ts is the drawn row number used for y, and the scroll value counts rows. Row ts
                ' sits at (ts - scroll - 1) × 20 + 3; for example, ts 5 at scroll 2 gives y 43,
                ' with cells 15 px tall.
                ts += 1
                wi = 0 : YY1 = 0
                ' When 実施日 are shown, the span is seeded from the 実施日 x of the first and last
                ' records, with wi as the maximum and YY1 as the minimum.
                If 実施日表示無し = False Then
                    Dim y1 As String
                    Dim m1 As String
                    Dim d1 As String
                    ' Dates are read by fixed positions: characters 1–4 for the year, 6–7 for the
                    ' month and 9–10 for the day.
                    y1 = Mid(wp3Zissibi(PjSiwakeData(x2, 1)), 1, 4)
                    m1 = Mid(wp3Zissibi(PjSiwakeData(x2, 1)), 6, 2)
                    d1 = Mid(wp3Zissibi(PjSiwakeData(x2, 1)), 9, 2)
                    wi = 日付からX座標(y1, m1, d1)

                    y1 = Mid(wp3Zissibi(PjSiwakeData(x2, tsuhas)), 1, 4)
                    m1 = Mid(wp3Zissibi(PjSiwakeData(x2, tsuhas)), 6, 2)
                    d1 = Mid(wp3Zissibi(PjSiwakeData(x2, tsuhas)), 9, 2)
                    YY1 = 日付からX座標(y1, m1, d1)
                End If

                ' Each record contributes its 処理日 if one is set, otherwise its 作業予定日.
                For a = 1 To tsuhas
                    ir = PjSiwakeData(x2, a)
                    If wp3Syoribi(ir) <> "" Then
                        Dim y0 As String = Mid(wp3Syoribi(ir), 1, 4)  '年月日のフォーマット確認 要　2015-7-17
                        Dim m0 As String = Mid(wp3Syoribi(ir), 6, 2)
                        Dim d0 As String = Mid(wp3Syoribi(ir), 9, 2)
                        wyr = 0

                        wyr = 日付からX座標(y0, m0, d0)
                    Else
                        Dim y0 As String = Mid(wp3Sagyoyoteibi(ir), 1, 4)  '年月日のフォーマット確認 要　2015-7-17
                        Dim m0 As String = Mid(wp3Sagyoyoteibi(ir), 6, 2)
                        Dim d0 As String = Mid(wp3Sagyoyoteibi(ir), 9, 2)

                        wyr = 日付からX座標(y0, m0, d0)
                    End If

                    ' A value of 0 means not yet set; after seeding, wi keeps the largest x and
                    ' YY1 the smallest.
                    If wi = 0 Then wi = wyr     'x2は暫定　本来はＨＳ1( 2015-7-19
                    If YY1 = 0 Then YY1 = wyr
                    If wi < wyr Then wi = wyr
                    If YY1 > wyr Then YY1 = wyr
                    ' Drawn only while the next row's project index is larger. The bar is redrawn
                    ' for each record with the span found so far, so the last draw covers the
                    ' whole project, and adding half a day puts both ends at day-cell centers.
                    If x2 < HyoziPJIndex(hi + 1) Then

                        HS1 = YY1 + itinitihaba * 0.5   '上記xx訂正でx->wi ,x<>wi　当り前2015-7-22
                        HS2 = wi + itinitihaba * 0.5

                        g3.FillRectangle(Brushes.CadetBlue, HS1 - HX, (ts - VScrollBar1.Value - 1) * yokosenkankaku + 3, HS2 - HS1, yokosenkankaku - 5)

                    End If
                Next
            End If
        Next

        ' Second pass: per-record day cells, one day wide, drawn over the span bars.
        ts = 0
        For hi = 1 To HyoziPJsu
            x2 = HyoziPJIndex(hi)

            tsuhas = PjSiwakeDatasu(x2)
            ir = PjSiwakeData(x2, 1)
            If WorkCheck.GroupSelectList.SelectedItems.IndexOf(wp3group(ir)) > -1 Or GListIndexSelected(0) Then
                ts += 1
                For a = 1 To tsuhas
                    ir = PjSiwakeData(x2, a)
                    ' Records whose 作業予定日 contains * get no cell.
                    If InStr(wp3Sagyoyoteibi(ir), "*") = 0 Then
                        ' Cleared for each record so that Err.Number below reflects only this
                        ' record's date lookup.
                        Err.Clear()
                        ' A set 処理日 gives a YellowGreen cell; otherwise the 作業予定日 gives a
                        ' Chartreuse cell. Both get a DarkOliveGreen frame one pixel larger.
                        If wp3Syoribi(ir) <> "" Then
                            Dim y0 As String = Mid(wp3Syoribi(ir), 1, 4)  '年月日のフォーマット確認 要　2015-7-17
                            Dim m0 As String = Mid(wp3Syoribi(ir), 6, 2)
                            Dim d0 As String = Mid(wp3Syoribi(ir), 9, 2)
                            wyr = 0

                            wyr = 日付からX座標(y0, m0, d0)
                            If Err.Number = 0 Then g3.FillRectangle(Brushes.YellowGreen, wyr - HX + 1, (ts - VScrollBar1.Value - 1) * yokosenkankaku + 3, itinitihaba - 1, yokosenkankaku - 5)   'yellowgreen
                        Else
                            Dim y1 As String = Mid(wp3Sagyoyoteibi(ir), 1, 4)  '年月日のフォーマット確認 要　2015-7-17
                            Dim m1 As String = Mid(wp3Sagyoyoteibi(ir), 6, 2)
                            Dim d1 As String = Mid(wp3Sagyoyoteibi(ir), 9, 2)
                            wyr = 0

                            wyr = 日付からX座標(y1, m1, d1)
                            If Err.Number = 0 Then g3.FillRectangle(Brushes.Chartreuse, wyr - HX + 1, (ts - VScrollBar1.Value - 1) * yokosenkankaku + 3, itinitihaba - 1, yokosenkankaku - 5)  'Chartreuse
                        End If
                        If Err.Number = 0 Then g3.DrawRectangle(Pens.DarkOliveGreen, wyr - HX, (ts - VScrollBar1.Value - 1) * yokosenkankaku + 2, itinitihaba, yokosenkankaku - 4) 'DarkOliveGreen
                    End If
                    ' 実施日 cell: DarkSalmon when earlier than today, OrangeRed otherwise, with a
                    ' DarkRed frame.
                    If 実施日表示無し = False Then
                        ' The last row has no next index, so hi = HyoziPJsu admits it.
                        If x2 < HyoziPJIndex(hi + 1) Or hi = HyoziPJsu Then   'あまだれ
                            Dim y1 As String = Mid(wp3Zissibi(ir), 1, 4)  '年月日のフォーマット確認 要　2015-7-17
                            Dim m1 As String = Mid(wp3Zissibi(ir), 6, 2)
                            Dim d1 As String = Mid(wp3Zissibi(ir), 9, 2)
                            wyr = 0
                            Err.Clear()

                            wyr = 日付からX座標(y1, m1, d1)

                            If wp3Zissibi(ir) < Today Then
                                If Err.Number = 0 Then g3.FillRectangle(Brushes.DarkSalmon, wyr - HX + 1, (ts - VScrollBar1.Value - 1) * yokosenkankaku + 3, itinitihaba - 1, yokosenkankaku - 5)  'DarkSalmon
                            Else
                                If Err.Number = 0 Then g3.FillRectangle(Brushes.OrangeRed, wyr - HX + 1, (ts - VScrollBar1.Value - 1) * yokosenkankaku + 3, itinitihaba - 1, yokosenkankaku - 5) 'OrangeRed

                            End If
                            If Err.Number = 0 Then g3.DrawRectangle(Pens.DarkRed, wyr - HX, (ts - VScrollBar1.Value - 1) * yokosenkankaku + 2, itinitihaba, yokosenkankaku - 4)     'DarkRed
                        End If
                    End If
                Next
            End If
        Next


        ' Days of this year before the current month, summed once per form instance; in January it
        ' is 0 and is re-summed to 0 on each pass.
        Static ByCurrentyear As Integer
        If ByCurrentyear = 0 Then
            For i = 1 To Today.Month - 1
                ByCurrentyear += HF(i)
            Next
        End If

        ' Center of today's cell: the current-year start plus (days before this month + day - 0.5)
        ' × px/day, shifted by HX. For example, 59 earlier days, day 5 and 8 px/day give 63.5 × 8
        ' = 508 px past the year start.
        Dim i3 As Integer = YMStartIti(beforenowyear + 1, 1) + (ByCurrentyear + Today.Day - 0.5) * itinitihaba - HX

        gb1.DrawString("Today(" & Today.ToShortDateString & ")", Font, Brushes.PaleVioletRed, i3 - 15, 8)
        gb1.DrawString("▼", Font, Brushes.Violet, i3 - 7, 22)
        gb1.DrawLine(Pens.Tomato, i3, 22 + 11, i3, PictureBox1.Height)

        g3.DrawLine(Pens.Tomato, i3, 0, i3, pb3yoko)


        ' Horizontal row separators at fixed multiples of 20 px; rows move by whole rows, so the
        ' separators stay aligned with the cells.
        For i = 0 To HyoziPJsu             '表示線
            G2.DrawLine(Pens.CadetBlue, 0, yokosenkankaku * i, PictureBox2.Width, yokosenkankaku * i)
            g3.DrawLine(Pens.CadetBlue, 0, yokosenkankaku * i, PictureBox3.Width, yokosenkankaku * i)
        Next

        カレント行表示()

        gb1.Dispose()
        G2.Dispose()
        g3.Dispose()
        font1.Dispose() : fontY.Dispose() : fnt3.Dispose()
        ' Assigned after all drawing and disposal; the current-row frame stays in the separate
        ' Image property.
        PictureBox1.BackgroundImage = bm1
        PictureBox2.BackgroundImage = bm2
        PictureBox3.BackgroundImage = bm3

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Draws each displayed project's title in its row; g2 and g3 are untyped, so the drawing calls
    ''' bind late. A title gets a leading * and a suffix when its first record's 作業予定日 holds * or
    ''' its WP3DelKill is set. A title is highlighted OrangeRed with a 1-px black shadow when one of
    ''' its records is marked on and not "Del".
    ''' </summary>
    Private Sub プロジェクトタイトル表示(g2, g3, fnt3)
        Dim ptitle As String = Nothing
        Dim x2, ir, tsuhas As Integer
        For hi = 1 To HyoziPJsu
            firstload = True ' ５段表示が漏れて行高さが乱れるのを防ぐ（ＶＳrollBar1.Valueは更新前かも？）
            x2 = HyoziPJIndex(hi)
            ir = PjSiwakeData(x2, 1)
            If InStr(wp3Sagyoyoteibi(ir), "*") > 0 Or WP3DelKill(ir) <> "" Then
                ptitle = "*" & PjSyurui(x2) & "←作業日等未修正"
            ElseIf InStr(wp3Sagyoyoteibi(ir), "*") = 0 And WP3DelKill(ir) = "" Then
                ptitle = PjSyurui(x2)
            End If

            If WorkCheck.GroupSelectList.SelectedItems.IndexOf(wp3group(ir)) > -1 Or GListIndexSelected(0) Then

                ' Walks consecutive records from the first one. Black text is drawn for each
                ' record until a marked record overwrites it with the highlight and ends the loop.
                For i = 1 To PjSiwakeDatasu(x2)
                    tsuhas = ir + i - 1
                    If wp3MarkOnOff(tsuhas) = True AndAlso WP3DelKill(tsuhas) <> "Del" Then
                        ' y = 20 × (hi - 1 - scroll) + 5, with the highlight offset one pixel
                        ' up-left of the shadow.
                        g2.DrawString(ptitle, fnt3, Brushes.Black, 3, yokosenkankaku * (hi - 1 - VScrollBar1.Value) + 5)
                        g2.DrawString(ptitle, fnt3, Brushes.OrangeRed, 2, yokosenkankaku * (hi - 1 - VScrollBar1.Value) + 4)
                        Exit For
                    Else
                        g2.DrawString(ptitle, fnt3, Brushes.Black, 2, yokosenkankaku * (hi - 1 - VScrollBar1.Value) + 4)
                    End If
                Next

            End If
            firstload = False ' ５段表示が漏れて行高さが乱れるのを防ぐ（ＶＳrollBar1.Valueは更新前かも？）
        Next
    End Sub

    ''' <summary>
    ''' Draws a 2-px Firebrick frame around the current row into a transparent bitmap and sets it as
    ''' the foreground Image of both pictures, so the frame moves without redrawing the chart; each
    ''' bitmap is 20 times the box height.
    ''' </summary>
    Private Sub カレント行表示()
        Dim rctbm2 As New Bitmap(PictureBox2.Width, PictureBox2.Height * 20)
        Dim rctbm3 As New Bitmap(PictureBox3.Width, PictureBox3.Height * 20)
        Dim g2 As Graphics = Graphics.FromImage(rctbm2)
        Dim g3 As Graphics = Graphics.FromImage(rctbm3)
        Dim rpn As New Pen(Color.Firebrick, 2)
        ' Visible row of the current project: current 7 at scroll 3 gives 3, so the lines fall at
        ' y 60 and 80.
        Dim gyo1 As Integer = CurrentHyoziPJIndex - VScrollBar1.Value - 1

        g2.DrawLine(rpn, 0, yokosenkankaku * (gyo1 + 1), PictureBox2.Width, yokosenkankaku * (gyo1 + 1))
        g2.DrawLine(rpn, 0, yokosenkankaku * (gyo1), PictureBox2.Width, yokosenkankaku * (gyo1))

        g3.DrawLine(rpn, 0, yokosenkankaku * (gyo1 + 1), PictureBox3.Width, yokosenkankaku * (gyo1 + 1))
        g3.DrawLine(rpn, 0, yokosenkankaku * (gyo1), PictureBox3.Width, yokosenkankaku * (gyo1))
        g2.Dispose()
        g3.Dispose()
        rpn.Dispose()
        ' The previous overlay is disposed before it is replaced.
        If PictureBox2.Image IsNot Nothing Then PictureBox2.Image.Dispose()
        PictureBox2.Image = rctbm2

        If PictureBox3.Image IsNot Nothing Then PictureBox3.Image.Dispose()
        PictureBox3.Image = rctbm3

    End Sub


    Private Sub PictureBox2_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox2.MouseDown

        ' Pixel y plus scrolled rows × 20 gives the unscrolled y. For example, e.Y 45 at scroll 3
        ' gives 105, which is row 6, drawn at 40–60.
        Yy = e.Y + 0 + VScrollBar1.Value * yokosenkankaku
        CurrentHyoziPJIndex = Fix(Yy / yokosenkankaku) + 1
        ' The right button does nothing on the press; closing waits for MouseUp.
        If e.Button = MouseButtons.Right Then
            ' closed by PictureBox_MouseUp
        ElseIf e.Button = MouseButtons.Left Then
            'ホーム行表示
            カレント行表示()

        End If
    End Sub

    Private Sub PictureBox3_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox3.MouseDown
        Yy = e.Y + 0 + VScrollBar1.Value * yokosenkankaku
        CurrentHyoziPJIndex = Fix(Yy / yokosenkankaku) + 1
        If e.Button = MouseButtons.Right Then
            ' closed by PictureBox_MouseUp

        ElseIf e.Button = MouseButtons.Left Then
            'ホーム行表示
            カレント行表示()

        End If
    End Sub

    ''' <summary>
    ''' Right-click closes the form from either picture on button release.
    ''' </summary>
    Private Sub PictureBox_MouseUp(sender As Object, e As MouseEventArgs) Handles PictureBox2.MouseUp, PictureBox3.MouseUp
        If e.Button = MouseButtons.Right Then Me.Close()
    End Sub

    Private Sub HScrollBar2_ValueChanged(sender As Object, e As EventArgs) Handles HScrollBar2.ValueChanged
        進捗状況表作成表示()
    End Sub

    ''' <summary>
    ''' Unscrolled x of the left edge of a day's cell. The year row is year - this year +
    ''' beforenowyear + 1, so this year maps to row beforenowyear + 1 as in YMStartIti. For example,
    ''' this year, month 3, day 5 at 8 px/day gives YMStartIti(beforenowyear + 1, 3) + 32. Years
    ''' outside the grid index past the array and throw.
    ''' </summary>
    Private Function 日付からX座標(年 As String, 月 As String, 日 As String) As Integer

        Dim YIdx As Integer = Val(年) - Today.Year + beforenowyear + 1
        Dim MM As Integer = Val(月)                                            '1～12
        Dim DD As Integer = Val(日)                                            '1～31

        Return YMStartIti(YIdx, MM) + itinitihaba * (DD - 1)
    End Function

    Private Sub TrackBar1_ValueChanged(sender As Object, e As EventArgs) Handles TrackBar1.ValueChanged

        ' Zoom 1 gives 4 px/day, and zoom 2 gives 8.
        itinitihaba = TrackBar1.Value * 4
        表示年月の日数()
        進捗状況表作成表示()

        ' Pixel widths scale with itinitihaba, so the month grid is rebuilt above before EX is
        ' recomputed for GetHS0Value.
        EX = 日付からX座標(CStr(Today.Year + 10), "12", "31")
        ' Scrolls to the current project's 実施日 at the new scale.
        HScrollBar1.Value = GetHS0Value()

    End Sub

    Private Sub VScrollBar1_ValueChanged(sender As Object, e As EventArgs) Handles VScrollBar1.ValueChanged
        進捗状況表作成表示()

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        今月を中心に()
    End Sub

    ''' <summary>
    ''' Scrolls so that the middle of the current month sits near the left margin. It sums the days
    ''' of the past years and of this year through the end of the current month, then subtracts 15.
    ''' For example, one past year of 365 days and 90 days so far gives 440, and on day 15 or
    ''' earlier, × 0.98 gives 431.
    ''' </summary>
    Private Sub 今月を中心に()
        Dim hmy, hmt, hmm As Integer
        For yr1 As Integer = 1 To beforenowyear
            For yr2 As Integer = 1 To 12
                hmy = hmy + BF(yr1, yr2)
            Next

        Next
        For yr2 As Integer = 1 To Today.Month
            hmt = hmt + HF(yr2)
        Next
        For yr3 As Integer = 1 To 10
            For yr4 As Integer = 1 To 12
                hmm = hmm + AF(yr3, yr4)
            Next
        Next
        Dim X1 As Integer = hmy + hmt - 15
        Dim X2 As Single
        If Today.Day > 15 Then
            X2 = 1.0F
        Else
            X2 = 0.98F
        End If

        ' Setting the value redraws through HScrollBar1_ValueChanged, which also shows Button3, so
        ' the next line hides it again.
        HScrollBar1.Value = X1 * X2

        Button3.Visible = False             '表示範囲を変更すると全表示に戻るよう

    End Sub

    ''' <summary>
    ''' Saves size, zoom and position under the key Load reads; CreateSubKey opens the key or
    ''' creates it.
    ''' </summary>
    Private Sub 進捗状況表示_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        '----2021-02-23
        Dim Rk As RegistryKey = Registry.CurrentUser.CreateSubKey(RegistryKeyName())

        Rk.SetValue("進捗状況Width", Me.Width)
        Rk.SetValue("進捗状況Height", Me.Height)
        Rk.SetValue("tb1", TrackBar1.Value)
        ' 最小化してWindow終了するとLocation /= 0になる？
        Rk.SetValue("進捗X", DesktopLocation.X)   '生成時こちらが先で修正できず
        'ものすなぜか2記録しないと0になる
        Rk.SetValue("進捗Y", DesktopLocation.Y)   '生成時こちらが先で修正できず

        Rk.Close()

        Return
    End Sub

    Private Sub PictureBox2_MouseEnter(sender As Object, e As EventArgs) Handles PictureBox2.MouseEnter
        Label4.Text = "プロジェクトが表示されている行をダブルクリック >= チェック画面へ" & "　　" & "右クリック=>表示を消す"
    End Sub

    Private Sub PictureBox2_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox2.MouseLeave
        Label4.Text = ""
    End Sub

    Private Sub PictureBox3_MouseEnter(sender As Object, e As EventArgs) Handles PictureBox3.MouseEnter
        Label4.Text = "プロジェクトが表示されている行をダブルクリック >= チェック画面へ" & "　　" & "右クリック=>表示を消す"
    End Sub

    Private Sub PictureBox3_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox3.MouseLeave
        Label4.Text = ""
    End Sub

    Private Sub PictureBox1_MouseEnter(sender As Object, e As EventArgs) Handles PictureBox1.MouseEnter
        Label4.Text = "右クリック=>表示を消す"
    End Sub

    Private Sub PictureBox1_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox1.MouseLeave
        Label4.Text = ""
    End Sub

    Private Sub 進捗状況表示_MouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter
        Label4.Text = "右クリック=>表示を消す"
    End Sub

    Private Sub Button1_MouseEnter(sender As Object, e As EventArgs)
        Label4.Text = "表示位置記録<=左クリック　" & "初回表示位置に戻る<=Shift+右クリック   " & "※進捗状況表示終了時に記録はクリアされます。"
    End Sub

    Private Sub 進捗状況表示_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave
        Label4.Text = ""
    End Sub

    ''' <summary>
    ''' Jumps horizontally to the 実施日 of the project in the current row; rows past the end of the
    ''' list are ignored.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        Dim gyo2 As Integer = CurrentHyoziPJIndex
        If gyo2 > HyoziPJsu Then Return
        ' GetHS0Value reads CurrentPJindex.
        CurrentPJindex = HyoziPJIndex(gyo2)
        HScrollBar1.Value = GetHS0Value()
    End Sub

    Private Sub PictureBox2_MouseWheel(sender As Object, e As MouseEventArgs) Handles PictureBox2.MouseWheel
        ' Scrolls e.Delta / 10 rows per event, which is 12 rows for a standard 120 notch; a step
        ' that would leave the range is dropped rather than clamped.
        Dim vsv As Integer = VScrollBar1.Value + e.Delta / 10
        If vsv >= 0 And vsv <= VScrollBar1.Maximum Then
            VScrollBar1.Value += e.Delta / 10
        End If
    End Sub

    Private Sub PictureBox3_MouseWheel(sender As Object, e As MouseEventArgs) Handles PictureBox3.MouseWheel
        Dim vsv As Integer = VScrollBar1.Value + e.Delta / 10
        If vsv >= VScrollBar1.Minimum And vsv <= VScrollBar1.Maximum Then
            VScrollBar1.Value += e.Delta / 10
        End If
    End Sub

    ''' <summary>
    ''' Disposes the form once it has closed.
    ''' </summary>
    Private Sub 進捗状況表示_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub Button5_MouseEnter(sender As Object, e As EventArgs) Handles Button5.MouseEnter
        Label4.Text = "選択したプロジェクトの実施日を進捗状況表示します。"
    End Sub

    Private Sub Button4_MouseEnter(sender As Object, e As EventArgs)
        Label4.Text = "クリックして，今月表示 or 全データ表示 を切り替えます。"
    End Sub

    Private Sub Button4_MouseLeave(sender As Object, e As EventArgs)
        Label4.Text = ""
    End Sub

    ''' <summary>
    ''' After loading, any horizontal scroll reveals Button3; every change redraws.
    ''' </summary>
    Private Sub HScrollBar1_ValueChanged(sender As Object, e As EventArgs) Handles HScrollBar1.ValueChanged
        If firstload = False Then Button3.Visible = True

        進捗状況表作成表示()
    End Sub


    ''' <summary>
    ''' Records the clicked row in CurrentHyoziPJIndex, then closes the form.
    ''' </summary>
    Private Sub PictureBox2_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles PictureBox2.MouseDoubleClick

        Yy = e.Y + 0 + VScrollBar1.Value * yokosenkankaku
        CurrentHyoziPJIndex = Fix(Yy / yokosenkankaku) + 1
        'ホーム行表示
        Me.Close()


    End Sub
    Private Sub PictureBox3_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles PictureBox3.MouseDoubleClick

        Yy = e.Y + 0 + VScrollBar1.Value * yokosenkankaku
        CurrentHyoziPJIndex = Fix(Yy / yokosenkankaku) + 1
        'ホーム行表示
        Me.Close()

    End Sub

    ''' <summary>
    ''' Converts the current project's first-record 実施日 into a scroll value and redraws. The x is
    ''' scaled by HScrollBar1.Maximum / EX, multiplied by 0.98, and 2 × (5 - zoom) is added. For
    ''' example, x 4,000 with Maximum 4,015 and EX 32,120 gives 500 × 0.98 = 490, plus 6 at zoom 2,
    ''' so 496. While firstload is True it returns the stored HS0 unchanged.
    ''' </summary>
    Private Function GetHS0Value() As Integer
        If firstload = False Then
            Dim i0 As Integer = PjSiwakeData(CurrentPJindex, 1)
            Dim Y0 As String = Mid(wp3Zissibi(i0), 1, 4)  '年月日のフォーマット確認 要　2015-7-17
            Dim M0 As String = Mid(wp3Zissibi(i0), 6, 2)
            Dim D0 As String = Mid(wp3Zissibi(i0), 9, 2)
            Dim hs As Integer = 日付からX座標(Y0, M0, D0)    '表示枠の左端（HS0）を移動後へ
            HS0 = hs * ((HScrollBar1.Maximum) / EX) * 0.98 + 2 * (5 - TrackBar1.Value)
            進捗状況表作成表示()

        End If
        Return HS0
    End Function

    ''' <summary>
    ''' x of the last day in the grid, set by Load and TrackBar1_ValueChanged; GetHS0Value divides
    ''' by it.
    ''' </summary>
    Dim EX As Integer

    ''' <summary>
    ''' Redraws at the new size.
    ''' </summary>
    Private Sub 進捗状況表示_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        進捗状況表作成表示()

    End Sub

    ''' <summary>
    ''' Fills HyoziPJIndex from EntryPJIndex. When GListIndexSelected(0) is set it copies all
    ''' entries; otherwise it copies only those whose first record's group is selected in WorkCheck.
    ''' Only Load calls it, so HyoziPJsu counts up from its initial 0.
    ''' </summary>
    Private Sub PJNumAndIndexInSelectedGroup()
        If GListIndexSelected(0) Then
            HyoziPJsu = EntryPJsu
            ReDim HyoziPJIndex(HyoziPJsu)    '1行目は使わない
            For X As Integer = 1 To EntryPJsu
                HyoziPJIndex(X) = EntryPJIndex(X)
            Next
        Else
            For X As Integer = 1 To EntryPJsu
                Dim I As Integer = EntryPJIndex(X)

                If WorkCheck.GroupSelectList.SelectedItems.IndexOf(wp3group(PjSiwakeData(I, 1))) > -1 Then

                    HyoziPJsu += 1
                    ReDim Preserve HyoziPJIndex(HyoziPJsu)    '1行目は使わない
                    HyoziPJIndex(HyoziPJsu) = EntryPJIndex(X)

                End If
            Next
        End If
    End Sub

End Class

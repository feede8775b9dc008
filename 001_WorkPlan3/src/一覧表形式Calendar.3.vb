' Draws a two-week list calendar into PictureBox1 as two layered bitmaps. The overlay holds only
' the blue frame around TargetYMDserial and is assigned to Image. The background holds the
' headings, grid, day shading and all entries and is assigned to BackgroundImage. The fourteen
' days from HyoziStartDay are laid out as two columns of seven weekday rows, with the first week
' on the left. Routine items, yearly items, project work rows and per-day memos are drawn in that
' order, and they share the per-day line counter PJkankeigyosu, so each later kind stacks below
' what the cell already holds. The flags firstload, Clickday and カレンダー描画省略 are cleared at the end,
' so each one affects a single call.
Option Explicit On
Partial Public Class 一覧表形式Calendar
    Inherits System.Windows.Forms.Form

    Private Sub DualWeek一覧表示()

        Dim XStart1 As Integer                             'Ｘスタート座標
        ' NumericUpDown1/2, Label1/2 and Button1 are hidden and Button2/Button3 are shown for this
        ' layout. Button4's caption reads as a switch back to the monthly display.
        NumericUpDown1.Visible = False
        NumericUpDown2.Visible = False
        Label1.Visible = False
        Label2.Visible = False
        Button1.Visible = False
        Button2.Visible = True
        Button3.Visible = True
        Button4.Text = "月毎表示へ"

        'ＷＯＲＫＰＬＡＮ３（画面位置左への移動*************************
        With PictureBox1
            .Left = 8
            ' The box spans the form width less 30 pixels. Its height is what remains under the
            ' menu strip and its own top, less one more 列タイトル高.
            .Width = Me.Width - 30
            .Top = 58
            .Height = Me.Height - MenuStrip1.Height - PictureBox1.Top - 列タイトル高
        End With  'ＷＯＲＫＰＬＡＮ３（画面位置左への移動*************************

        ' Two day columns share the width left after the two date/weekday areas. For example, a
        ' 1000-pixel box with a 日付部の幅 of 72 gives (1000 - 144) / 2 = 428 pixels per column.
        ' TextBox1 is sized to match.
        OneDayWidth = (PictureBox1.Width - (日付部の幅 * 2)) / 2
        TextBox1.Width = OneDayWidth

        ' The seven rows run Sunday through Saturday under the title band. oneday14part is how
        ' many 13-pixel text lines fit in one cell; for example, a 100-pixel row gives Int(7.69) =
        ' 7. It caps the entries drawn per day further down.
        OneDayheight = (PictureBox1.Height - 列タイトル高) / 7
        Dim oneday14part As Double = Int(OneDayheight / 13)

        Dim weekNo As Integer
        ' A new Bitmap starts fully transparent, so this overlay shows only what is drawn on it,
        ' with the background image visible through it.
        Dim img As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim g As Graphics = Graphics.FromImage(img)

        ' The window moves only when the target falls outside the current fourteen days, so
        ' choosing another day inside the window does not scroll it. On a reset the start becomes
        ' the Sunday of the target's week. For example, a Wednesday (Weekday 4) moves back 3 days.
        If HyoziStartDay > TargetYMDserial Or HyoziStartDay.AddDays(13) < TargetYMDserial Then
            HyoziStartDay = TargetYMDserial.AddDays(-1 * (Weekday(TargetYMDserial, vbSunday) - 1))
        End If

        If TargetYMDserial < HyoziStartDay.AddDays(7) Then
            XStart1 = 0
        Else
            XStart1 = 日付部の幅 + OneDayWidth
        End If
        ' The frame's row comes from the target's weekday. This matches its position in the window
        ' when HyoziStartDay is a Sunday, which the reset above guarantees.
        Dim YStart1 As Integer = 列タイトル高 + OneDayheight * (Weekday(TargetYMDserial, vbSunday) - 1)
        ''
        Dim hollow_height As Integer
        ' On Saturday, the last row, the frame is stretched down to 2 pixels above the box's
        ' bottom edge instead of using one row height.
        If Weekday(TargetYMDserial, vbSunday) = 7 Then
            hollow_height = PictureBox1.Height - YStart1 - 2
        Else
            hollow_height = OneDayheight
        End If

        Dim p_pen As New Pen(Color.Blue, 3)
        g.DrawRectangle(p_pen, XStart1, YStart1, 日付部の幅 + OneDayWidth, hollow_height)

        ' In this case the background is not rebuilt: only the overlay frame is redrawn and the
        ' previous BackgroundImage stays. The condition is Clickday set and MemoCopyMove an empty
        ' string.
        If Clickday And MemoCopyMove = "" Then GoTo CalendarEnd

        'タイトル描画
        Dim titile_fnt As New Font("ＭＳ Ｐ明朝", 10, FontStyle.Bold)
        Dim img2 As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim g2 As Graphics = Graphics.FromImage(img2)

        With g2
            ' The headings repeat for both columns. Each repeat is shifted by one column width,
            ' 日付部の幅 + OneDayWidth.
            .DrawLine(Pens.Black, 1, 列タイトル高, PictureBox1.Width - 2, 列タイトル高)
            Dim i As Integer
            For i = 1 To 2
                .DrawString("日", titile_fnt, Brushes.Black, (日付部の幅 + OneDayWidth) * (i - 1) + 9, 5)
                .DrawString("曜", titile_fnt, Brushes.Black, (日付部の幅 + OneDayWidth) * (i - 1) + 36 + 9, 5)
                .DrawString("　　作業内容　&　メモ等", titile_fnt, Brushes.Black, (日付部の幅 + OneDayWidth) * (i - 1) + 36 + 50, 5)
            Next
        End With

        'CALENDARDAY計算
        Dim cstr_fnt As New Font("ＭＳ Ｐ明朝", 10, FontStyle.Bold)
        Dim styl As FontStyle
        ' HyoziDateSerial(1..14) receives the fourteen displayed dates. Indices 1–7 fill the left
        ' column and 8–14 the right column.
        For i = 1 To 14

            weekNo = i
            HyoziDateSerial(weekNo) = HyoziStartDay.AddDays(i - 1)
            If weekNo < 8 Then
                XStart1 = 0
                YStart1 = 列タイトル高 + OneDayheight * (weekNo - 1)
            Else
                XStart1 = 日付部の幅 + OneDayWidth
                YStart1 = 列タイトル高 + OneDayheight * (weekNo - 7 - 1)
            End If

            ' Today's shading takes precedence over the Sunday and Saturday colours. Other
            ' weekdays get no fill.
            If HyoziDateSerial(weekNo) = Today Then
                g2.FillRectangle(Brushes.LightYellow, XStart1 + 1, YStart1 + 1, 日付部の幅 + OneDayWidth - 2, OneDayheight - 1)
            ElseIf Weekday(HyoziDateSerial(weekNo), vbSunday) = 1 Then
                g2.FillRectangle(Brushes.MistyRose, XStart1 + 1, YStart1 + 1, 日付部の幅 + OneDayWidth - 2, OneDayheight - 1)
            ElseIf Weekday(HyoziDateSerial(weekNo), vbSunday) = 7 Then
                g2.FillRectangle(Brushes.AntiqueWhite, XStart1 + 1, YStart1 + 1, 日付部の幅 + OneDayWidth - 2, OneDayheight - 1)
            End If
            Dim w As Integer = Weekday(HyoziDateSerial(weekNo), vbSunday)
            ' The date label is placed by weekday row and centred vertically: row top + half the
            ' row height - 5 pixels.
            g2.DrawString(Format(HyoziDateSerial(weekNo), "MM/dd"), New Font("ＭＳ Ｐ明朝", 10, styl), Brushes.Black, XStart1, 列タイトル高 + OneDayheight * (w - 1) + OneDayheight / 2 - 5)
            Dim CallenderBrushs As Brush
            If w = 1 Then
                CallenderBrushs = Brushes.Red
            ElseIf w = 7 Then
                CallenderBrushs = Brushes.Maroon
            Else
                CallenderBrushs = Brushes.Black
            End If
            ' Maps Weekday's 1..7 (Sunday first) to the kanji day names. Sunday is drawn in red
            ' and Saturday in maroon.
            Dim CallenderDay As String = IIf(w = 1, "日", IIf(w = 2, "月", IIf(w = 3, "火", IIf(w = 4, "水", IIf(w = 5, "木", IIf(w = 6, "金", IIf(w = 7, "土", 0)))))))
            g2.DrawString(CallenderDay, New Font("ＭＳ Ｐ明朝", 10, styl), CallenderBrushs, 47 + XStart1, 列タイトル高 + OneDayheight * (w - 1) + OneDayheight / 2 - 5)

        Next

        'PictureBox枠線描画
        g2.DrawRectangle(Pens.BlueViolet, 0, 0, PictureBox1.Width, PictureBox1.Height)
        ' Three nested rectangles give the box a thick border.
        g2.DrawRectangle(Pens.BlueViolet, 1, 1, PictureBox1.Width - 2, PictureBox1.Height - 2)
        g2.DrawRectangle(Pens.BlueViolet, 1, 1, PictureBox1.Width - 3, PictureBox1.Height - 3)

        Dim cl As Integer
        '罫線描画
        For cl = 1 To 6
            ' Six separators divide the seven rows under the title line.
            g2.DrawLine(Pens.Black, 1, 列タイトル高 + OneDayheight * cl, PictureBox1.Width - 2, 列タイトル高 + OneDayheight * cl)
        Next

        Dim PCXposision1 As Integer = 0
        Dim Xposision As Integer

        Dim Xi As Integer
        ' The vertical lines use fixed offsets: 36 and 72 bound the date and weekday cells. A
        ' double line at 72 + OneDayWidth (and 2 pixels left of it) separates the columns. The
        ' second pass is shifted by OneDayWidth + 72; with a 428-pixel column its lines fall at
        ' 536 and 572.
        For Xi = 1 To 2

            Xposision = 36 + PCXposision1
            g2.DrawLine(Pens.Black, Xposision, 0, Xposision, PictureBox1.Height)
            Xposision = 72 + PCXposision1
            g2.DrawLine(Pens.Black, Xposision, 0, Xposision, PictureBox1.Height)
            If Xi = 1 Then
                Xposision = 72 + OneDayWidth
                g2.DrawLine(Pens.Black, Xposision, 0, Xposision, PictureBox1.Height)
                Xposision = 72 + OneDayWidth - 2
                g2.DrawLine(Pens.Black, Xposision, 0, Xposision, PictureBox1.Height)
                PCXposision1 = PCXposision1 + (OneDayWidth + 72)

            End If

        Next

        ' These arrays are indexed by day 1..14. PJkankeigyosu counts the text lines used in each
        ' day cell. PJKankeiStartTate is the x offset for the next routine entry on that day's
        ' first line. PJKankeiDrawText is the last routine text drawn there.
        ReDim PJkankeigyosu(14)
        Dim PJKankeiStartTate(14) As Integer
        Dim PJKankeiDrawText(14) As String
        Dim DrawText As String = Nothing

        YMChange = False
        Dim ChkText As String
        Dim kuriage_line As Integer

        ' With "Only Memo" selected, routine, yearly and project entries are all skipped. The
        ' per-day memos below are still drawn.
        If GroupSelectList.SelectedItem = "Only Memo" Then

        Else

            '定型作業表示
            If 定型データ表示 Then
                If 定型データ数 <> 0 Then
                    Dim i As Integer
                    For i = 1 To 定型データ数
                        ' sp holds the comma-separated months from hyozituki. IndexOf needs
                        ' CStr(mtuki) to match one entry exactly, e.g. "4" in "4,10".
                        Dim sp As Array = Split(hyozituki(i), ",")
                        Dim t As Date
                        ' A missing start or end date leaves that side of the window open, using
                        ' 1900-01-01 or 2100-12-31.
                        If 表示開始日(i) = Nothing Then
                            t = DateSerial(1900, 1, 1)
                        Else
                            t = DateValue(表示開始日(i))
                        End If
                        Dim t2 As Date
                        If 表示終了日(i) = Nothing Then
                            t2 = DateSerial(2100, 12, 31)
                        Else
                            t2 = DateValue(表示終了日(i))
                        End If

                        ' AndAlso binds tighter than Or. So when hyozituki is Nothing or "毎月" the
                        ' item qualifies without any date check. Only the month-list case must
                        ' also pass the window test: the start must be later than t, and the start
                        ' + 14 days must not pass t2. For example, with t2 on 31 May, a start of
                        ' 17 May passes and a start of 18 May fails.
                        If hyozituki(i) = Nothing Or hyozituki(i) = "毎月" Or
                         ((hyozituki(i) <> Nothing Or hyozituki(i) <> "") _
                         AndAlso
                         (Array.IndexOf(sp, CStr(mtuki)) >= 0) _
                         AndAlso
                         HyoziStartDay > t _
                         AndAlso
                         Not (HyoziStartDay.AddDays(14) > t2)
                         ) Then

                            ' Label3 is used only as a measuring device. After its Text is set,
                            ' its Width is read as the width of that text, in Label3's current
                            ' font rather than GyomuFnt.
                            Label3.Width = 0
                            ' Missing font settings are filled with defaults and written back into
                            ' the 定型Fnt arrays, so later calls find them already set.
                            If 定型FntName(i) = Nothing Or 定型FntSize(i) = 0 Then
                                定型FntName(i) = "ＭＳ Ｐ明朝"
                                定型FntSize(i) = 10
                                定型FntStyle(i) = FontStyle.Regular
                                定型FntColor(i) = Color.DarkGreen
                            End If
                            Dim GyomuFnt As New Font(定型FntName(i), 定型FntSize(i), 定型FntStyle(i))

                            ' hyozibi lists day-of-month numbers separated by commas. Each listed
                            ' day found inside the window gets the entry.
                            If hyozibi(i) <> Nothing Then   'Ver3.8追加機能　15:Before
                                Dim syu As Array = Split(hyozibi(i), ",")
                                Dim cday As Date
                                Dim p As Integer
                                For p = 0 To UBound(syu)
                                    ' Day numbers are taken in the month of HyoziStartDay, or in
                                    ' the next month when that day falls before the two weeks.
                                    cday = DateSerial(HyoziStartDay.Year, HyoziStartDay.Month, syu(p))
                                    If cday < HyoziStartDay Then cday = DateSerial(HyoziStartDay.Year, HyoziStartDay.Month + 1, syu(p))
                                    ' weekNo is the day's 1-based position in the window. For
                                    ' example, a start of 28 March with day "2" resolves to 2
                                    ' April, giving 5 + 1 = 6, in the first column.
                                    weekNo = DateDiff(DateInterval.Day, HyoziStartDay, cday, vbSunday) + 1
                                    ' A listed day outside the 14 days is skipped.
                                    If weekNo > 14 Or weekNo <= 0 Then Continue For
                                    If weekNo < 8 Then
                                        ' Entries start at x = 72, right of the date and weekday
                                        ' cells. In the second column they start at 144 +
                                        ' OneDayWidth.
                                        XStart1 = 72
                                    Else
                                        XStart1 = 144 + OneDayWidth
                                    End If
                                    YStart1 = 列タイトル高 + (Weekday(cday, vbSunday) - 1) * OneDayheight

                                    ChkText = hyozitext(i)

                                    ' The fit test measures this entry appended to the previous
                                    ' routine text on the same day. Only when the total exceeds
                                    ' OneDayWidth is ChkText replaced by GetPrintString's result.
                                    Label3.Text = PJKankeiDrawText(weekNo) & "　" & ChkText


                                    If Label3.Width > OneDayWidth Then
                                        ChkText = GetPrintString(OneDayWidth)
                                    End If
                                    ' The entry is then measured alone. That width plus a 20-pixel
                                    ' gap moves PJKankeiStartTate, so several routine items on one
                                    ' day sit side by side on the first line.
                                    Label3.Text = hyozitext(i)
                                    Dim ChkGyomuTimeIchi As Integer = Label3.Width

                                    TextRenderer.DrawText(g2, ChkText, GyomuFnt, New Point(XStart1 + 2 + PJKankeiStartTate(weekNo), YStart1 + 3), 定型FntColor(i))

                                    ' The counter is set to 1 rather than incremented: however
                                    ' many routine items a day has, they take exactly one line.
                                    PJkankeigyosu(weekNo) = 1
                                    PJKankeiDrawText(weekNo) = ChkText
                                    PJKankeiStartTate(weekNo) = PJKankeiStartTate(weekNo) + ChkGyomuTimeIchi + 20

                                Next

                            ElseIf InStr(hyozisyu(i), "毎週") > 0 Then       '"第xx週" は　C#3.0で　”毎週"と　”"第xx週"”を置き換え
                                ' For the 毎週 kind, each character of hyoziyobi names a weekday.
                                ' All fourteen days are scanned, so each listed weekday is drawn
                                ' once in each of the two weeks.
                                Dim DayOfWeek As Integer
                                Dim sd As Date = DateSerial(HyoziStartDay.Year, HyoziStartDay.Month, 1)
                                DayOfWeek = Weekday(sd, vbSunday)
                                Dim UBchrDay As Integer = Len(hyoziyobi(i))
                                Dim j As Integer

                                For j = 1 To UBchrDay
                                    Dim WeekCout As Integer = 1
                                    Dim yobi As String
                                    Dim sdDayOfWeek As Integer
                                    Do
                                        yobi = Mid(hyoziyobi(i), j, 1)
                                        ' Any character other than 日 through 金 maps to 7,
                                        ' Saturday.
                                        sdDayOfWeek = IIf(yobi = "日", 1, IIf(yobi = "月", 2,
                                                                              IIf(yobi = "火", 3,
                                                                                  IIf(yobi = "水", 4,
                                                                                      IIf(yobi = "木", 5, IIf(yobi = "金", 6, 7))))))


                                        If Weekday(HyoziStartDay.AddDays(WeekCout - 1), vbSunday) = sdDayOfWeek Then
                                            If HyoziStartDay.AddDays(WeekCout - 1) < HyoziStartDay.AddDays(7) Then
                                                XStart1 = 72
                                            Else
                                                XStart1 = 144 + OneDayWidth
                                            End If
                                            YStart1 = 列タイトル高 + (sdDayOfWeek - 1) * OneDayheight
                                            weekNo = DateDiff(DateInterval.Day, HyoziStartDay, HyoziStartDay.AddDays(WeekCout - 1), vbSunday) + 1
                                            If weekNo > 14 Or weekNo <= 0 Then Exit Do


                                            ChkText = hyozitext(i)

                                            Label3.Text = PJKankeiDrawText(WeekCout) & ChkText

                                            If Label3.Width > OneDayWidth Then
                                                ChkText = GetPrintString(OneDayWidth)
                                            End If
                                            Label3.Text = hyozitext(i)
                                            Dim ChkGyomuTimeIchi As Integer = Label3.Width

                                            TextRenderer.DrawText(g2, ChkText, GyomuFnt, New Point(XStart1 + 2 + PJKankeiStartTate(weekNo), YStart1 + 3), 定型FntColor(i))

                                            PJkankeigyosu(weekNo) = 1
                                            PJKankeiDrawText(weekNo) = ChkText
                                            PJKankeiStartTate(weekNo) = PJKankeiStartTate(weekNo) + ChkGyomuTimeIchi + 20
                                        End If
                                        WeekCout = WeekCout + 1
                                    Loop Until WeekCout > 14
                                Next


                            Else
                                '作業種類が停止種類の時
                                If hyozisyu(i) = "" Then
                                Else
                                    Dim teisi As Integer
                                    Dim UBchrDay As Integer = Len(hyoziyobi(i))
                                    ' In this branch hyozisyu is a comma list of week numbers
                                    ' inside the window. 1 stands for days 1–7 and 2 for days
                                    ' 8–14.
                                    Dim spday As Array = Split(hyozisyu(i), ",")
                                    Dim k As Integer
                                    Dim calendarWeek As Integer

                                    For k = 1 To 14
                                        weekNo = DateDiff(DateInterval.Day, HyoziStartDay, HyoziStartDay.AddDays(k - 1), vbSunday) + 1
                                        Calendarday = HyoziStartDay.AddDays(k - 1)
                                        ' Day 7 satisfies the first test, so the overlap with the
                                        ' ElseIf at AddDays(6) never applies. calendarWeek is
                                        ' always 1 or 2 here.
                                        If Calendarday <= HyoziStartDay.AddDays(6) Then
                                            calendarWeek = 1
                                            XStart1 = 72
                                        ElseIf Calendarday >= HyoziStartDay.AddDays(6) And Calendarday <= HyoziStartDay.AddDays(13) Then
                                            calendarWeek = 2
                                            XStart1 = 144 + OneDayWidth
                                        End If
                                        YStart1 = 列タイトル高 + (Weekday(Calendarday, vbSunday) - 1) * OneDayheight

                                        Dim j As Integer
                                        For j = 1 To UBchrDay
                                            Dim yobi As String = Mid(hyoziyobi(i), j, 1)
                                            Dim TeisiDayOfWeek As Integer = IIf(yobi = "日", 1, IIf(yobi = "月", 2,
                                                                                                   IIf(yobi = "火", 3,
                                                                                                       IIf(yobi = "水", 4,
                                                                                                           IIf(yobi = "木", 5, IIf(yobi = "金", 6, 7))))))

                                            For teisi = 0 To UBound(spday)

                                                ' An entry is drawn only when the listed week number
                                                ' equals the day's calendarWeek and the listed
                                                ' weekday matches the day. For example, hyozisyu "2"
                                                ' with hyoziyobi "火" marks only the Tuesday of the
                                                ' second displayed week.
                                                If spday(teisi) = calendarWeek And TeisiDayOfWeek = Weekday(Calendarday, vbSunday) Then
                                                    If weekNo > 14 Or weekNo <= 0 Then Exit For
                                                    ChkText = hyozitext(i)

                                                    Label3.Text = PJKankeiDrawText(k) & "　" & ChkText

                                                    If Label3.Width > OneDayWidth Then
                                                        ChkText = GetPrintString(OneDayWidth)
                                                    End If
                                                    Label3.Text = hyozitext(i)
                                                    Dim ChkGyomuTimeIchi As Integer = Label3.Width

                                                    TextRenderer.DrawText(g2, ChkText, GyomuFnt, New Point(XStart1 + 2 + PJKankeiStartTate(weekNo), YStart1 + 3), 定型FntColor(i))

                                                    PJkankeigyosu(weekNo) = 1
                                                    PJKankeiDrawText(weekNo) = ChkText
                                                    PJKankeiStartTate(weekNo) = PJKankeiStartTate(weekNo) + ChkGyomuTimeIchi + 20

                                                End If
                                            Next
                                        Next
                                    Next
                                End If

                                If hyoziyobinumber(i) <> Nothing Then   'Ver3.9追加機能　　
                                    Dim UBchrDay As Integer = Len(hyoziyobi(i))
                                    Dim shucho_yobi As String
                                    Dim tn As Integer
                                    ' hyoziyobinumber holds the ordinals (e.g. "1,3") that pick
                                    ' occurrences of each weekday in hyoziyobi.
                                    Dim spday As Array = Split(hyoziyobinumber(i), ",")

                                    For tn = 0 To UBound(spday)
                                        Dim w As Integer
                                        Dim syo As Integer
                                        Dim tester As Integer
                                        For w = 1 To UBchrDay
                                            tester = 0
                                            shucho_yobi = Mid(hyoziyobi(i), w, 1)
                                            Dim TeisiDayOfWeek As Integer = IIf(shucho_yobi = "日", 1, IIf(shucho_yobi = "月", 2,
                                                                                                           IIf(shucho_yobi = "火", 3,
                                                                                                               IIf(shucho_yobi = "水", 4,
                                                                                                                   IIf(shucho_yobi = "木", 5, IIf(shucho_yobi = "金", 6, 7))))))

                                            ' Counts occurrences of the weekday through
                                            ' HyoziStartDay's month, and the date whose count
                                            ' equals the listed ordinal is used; e.g. ordinal 2
                                            ' with 火 gives the second Tuesday. The scan runs on
                                            ' into the next month, which the two weeks may reach,
                                            ' counting again from its 1st.
                                            For syo = 1 To DateTime.DaysInMonth(HyoziStartDay.Year, HyoziStartDay.Month) + 14
                                                ' Past the month's last day, DateSerial rolls into
                                                ' the next month. For a 30-day month, syo 31 is the
                                                ' next month's 1st, so the ordinal count restarts
                                                ' there.
                                                If syo = DateTime.DaysInMonth(HyoziStartDay.Year, HyoziStartDay.Month) + 1 Then tester = 0
                                                If TeisiDayOfWeek = Weekday(DateSerial(HyoziStartDay.Year, HyoziStartDay.Month, syo), vbSunday) Then
                                                    tester = tester + 1
                                                    If tester = spday(tn) Then
                                                        Calendarday = DateSerial(HyoziStartDay.Year, HyoziStartDay.Month, syo)
                                                        weekNo = DateDiff(DateInterval.Day, HyoziStartDay, Calendarday, vbSunday) + 1
                                                        ' Continue For skips only this syo, so the scan goes
                                                        ' on to later matches that may fall inside the
                                                        ' window.
                                                        If weekNo <= 0 Or weekNo > 14 Then Continue For
                                                        If Calendarday < HyoziStartDay.AddDays(7) Then
                                                            XStart1 = 72
                                                        Else
                                                            XStart1 = 144 + OneDayWidth
                                                        End If
                                                        YStart1 = 列タイトル高 + (TeisiDayOfWeek - 1) * OneDayheight

                                                        'WeekNoの項目をtestごとに共通項目へ
                                                        ChkText = hyozitext(i)

                                                        Label3.Text = PJKankeiDrawText(weekNo) & "　" & ChkText


                                                        If Label3.Width > OneDayWidth Then
                                                            ChkText = GetPrintString(OneDayWidth)
                                                        End If
                                                        Label3.Text = hyozitext(i)
                                                        Dim ChkGyomuTimeIchi As Integer = Label3.Width

                                                        TextRenderer.DrawText(g2, ChkText, GyomuFnt, New Point(XStart1 + 2 + PJKankeiStartTate(weekNo), YStart1 + 3), 定型FntColor(i))

                                                        PJkankeigyosu(weekNo) = 1
                                                        PJKankeiDrawText(weekNo) = ChkText
                                                        PJKankeiStartTate(weekNo) = PJKankeiStartTate(weekNo) + ChkGyomuTimeIchi + 20
                                                    End If

                                                End If
                                            Next
                                        Next
                                    Next

                                End If

                            End If
                        End If
                    Next
                End If

                '定型作業表示終了（年定型追加）Ver3.9
                Dim nenterm As Date
                Dim nenteikeihyouji As Integer
                Dim nk As Integer
                ' Yearly routine items are drawn only when the whole window lies between 年表示起点日
                ' and the end date; a missing end date means 2100-12-31.
                For nk = 1 To 年定型データ数
                    If 年定型表示終了日(nk) = Nothing Then
                        nenterm = DateSerial(2100, 12, 31)
                    Else
                        nenterm = DateValue(年定型表示終了日(nk))
                    End If

                    If HyoziStartDay < 年表示起点日(nk) OrElse HyoziStartDay.AddDays(13) > nenterm Then

                    Else
                        If 年定型FntName(nk) = Nothing Or 年定型FntSize(nk) = 0 Then
                            年定型FntName(nk) = "ＭＳ Ｐ明朝"
                            年定型FntSize(nk) = 10
                            年定型FntStyle(nk) = FontStyle.Regular
                            年定型FntColor(nk) = Color.DarkGreen
                        End If
                        Dim GyomuNenFnt As New Font(年定型FntName(nk), 年定型FntSize(nk), 年定型FntStyle(nk))

                        ' The entry falls on the origin's month and day in HyoziStartDay's year. A
                        ' window that starts in December takes a January anniversary from the next
                        ' year. For example, a start of 28 Dec 2020 with a 3 Jan origin gives 3
                        ' Jan 2021, weekNo 7.
                        Dim NenCalendarday As Date = DateSerial(HyoziStartDay.Year, 年表示起点日(nk).Month, 年表示起点日(nk).Day)
                        If HyoziStartDay.Month = 12 And 年表示起点日(nk).Month = 1 Then
                            NenCalendarday = DateSerial(HyoziStartDay.Year + 1, 年表示起点日(nk).Month, 年表示起点日(nk).Day)
                        End If

                        weekNo = DateDiff(DateInterval.Day, HyoziStartDay, NenCalendarday, vbSunday) + 1
                        If weekNo > 14 Or weekNo <= 0 Then Continue For
                        If NenCalendarday >= HyoziStartDay And NenCalendarday < HyoziStartDay.AddDays(7) Then
                            XStart1 = 72
                        ElseIf NenCalendarday > HyoziStartDay.AddDays(6) And NenCalendarday <= HyoziStartDay.AddDays(14) Then
                            XStart1 = 144 + OneDayWidth
                        End If
                        YStart1 = 列タイトル高 + (Weekday(NenCalendarday, vbSunday) - 1) * OneDayheight
                        ' A yearly entry takes a new line below anything already counted for that
                        ' day instead of sharing the routine line.
                        PJkankeigyosu(weekNo) += 1
                        ' This is the number of whole calendar years since the origin year. It is
                        ' passed to 月別表示カレンダー.Get年TargetString unless the data type is "その他",
                        ' which uses the fixed text.
                        nenteikeihyouji = NenCalendarday.Year - 年表示起点日(nk).Year
                        If 年表示DataType(nk) = "その他" Then
                            ChkText = 年表示テキスト(nk)
                        Else
                            ChkText = 月別表示カレンダー.Get年TargetString(nk, nenteikeihyouji)
                        End If

                        Label3.Text = ChkText
                        If Label3.Width > OneDayWidth Then
                            ChkText = GetPrintString(OneDayWidth)
                        End If
                        Label3.Text = ChkText
                        Dim ChkGyomuTimeIchi As Integer = Label3.Width
                        Dim y_pl As Integer
                        If PJkankeigyosu(weekNo) = 1 Then
                            y_pl = 2     'Ver3.8五行対応　修正
                        Else
                            y_pl = 1
                        End If
                        ' Each line is 13 pixels tall. With 2 lines already counted, the text sits
                        ' at YStart1 + 1 + 1 + 13.
                        TextRenderer.DrawText(g2, ChkText, GyomuNenFnt, New Point(XStart1, YStart1 + y_pl + 1 + ((PJkankeigyosu(weekNo) - 1) * 13)), 年定型FntColor(nk))
                    End If
                Next
            End If
            '''''*****Ｖｅｒ2.1.5ＢｕｇＦｉｘ

            kuriage_line = 0
            ' Projects are taken from EntryPJIndex starting at index 1. Each project's rows come
            ' from PjSiwakeData(PJNumber, 1..PjSiwakeDatasu(PJNumber)).
            For cnum As Integer = 1 To UBound(EntryPJIndex)
                Dim PJNumber As Integer = EntryPJIndex(cnum)
                Dim gyomnoC As Color
                ' When PJgotoColor is off, all project text is black, and PJFontArry4 is
                ' overwritten with Regular for that project.
                If PJgotoColor = False Then
                    gyomnoC = Color.Black
                    PJFontArry4(PJNumber) = FontStyle.Regular
                Else
                    gyomnoC = PJFontArry3(PJNumber)
                End If
                Dim GyomuFnt As New Font(PJFontArry1(PJNumber), PJFontArry2(PJNumber), PJFontArry4(PJNumber))
                ' Setting Label3's font here makes the width checks below measure in the font that
                ' is actually drawn.
                Label3.Font = GyomuFnt
                For i = 1 To PjSiwakeDatasu(PJNumber)
                    ' Rows whose scheduled date contains "*" or that are marked Del or Kill are
                    ' not shown.
                    If InStr(wp3Sagyoyoteibi(PjSiwakeData(PJNumber, i)), "*") > 0 _
                        Or WP3DelKill(PjSiwakeData(PJNumber, i)) = "Del" _
                        Or WP3DelKill(PjSiwakeData(PJNumber, i)) = "Kill" Then      '**************************'削除追加（是正対応） 2018/3/26
                        Continue For
                    End If

                    '工程作業表示（Ver3.8追加）
                    If 実施日表示無し = False Then
                        ' The project name with "◎" is placed on PjZissibi's date. This happens
                        ' only on the loop's first row, so it is not drawn when that row was
                        ' skipped above.
                        If i = 1 Then
                            Dim ZissiDay As Date = DateValue(PjZissibi(PJNumber))
                            If ZissiDay >= HyoziStartDay AndAlso ZissiDay < HyoziStartDay.AddDays(14) Then
                                If ZissiDay < HyoziStartDay.AddDays(7) Then
                                    XStart1 = 72
                                Else
                                    XStart1 = 144 + OneDayWidth
                                End If
                                YStart1 = 列タイトル高 + (Weekday(ZissiDay, vbSunday) - 1) * OneDayheight + 1
                                weekNo = DateDiff(DateInterval.Day, HyoziStartDay, ZissiDay, vbSunday) + 1
                                If weekNo > 14 Or weekNo <= 0 Then
                                    Exit For
                                Else
                                    PJkankeigyosu(weekNo) += 1
                                    ' The counter rises even when the cell is already full. The
                                    ' overflow marker at the end relies on that total.
                                    If PJkankeigyosu(weekNo) <= oneday14part _
                                        AndAlso PJkankeigyosu(weekNo) > 0 Then
                                        ChkText = wp3Project(PjSiwakeData(PJNumber, 1))
                                        Label3.Text = ChkText
                                        If Label3.Width > OneDayWidth Then
                                            ChkText = GetPrintString(OneDayWidth)
                                        End If
                                        If PJkankeigyosu(weekNo) = 1 Then
                                            kuriage_line = 2
                                        Else
                                            kuriage_line = 1
                                        End If
                                        kuriage_line = 2 ''仮置き
                                        TextRenderer.DrawText(g2, "◎" & ChkText, GyomuFnt, New Point(XStart1 + 2, YStart1 + kuriage_line + ((PJkankeigyosu(weekNo) - 1) * 13)), gyomnoC)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    Dim gyonum As Integer = PjSiwakeData(PJNumber, i)

                    Dim SagyoDay As Date
                    ' A non-blank wp3Syoribi takes precedence: its first ten characters are read
                    ' as the date. Otherwise the scheduled date wp3Sagyoyoteibi is used.
                    If Trim(wp3Syoribi(gyonum)) = "" Then
                        SagyoDay = DateValue(wp3Sagyoyoteibi(gyonum))
                    Else
                        SagyoDay = DateValue(Mid(wp3Syoribi(gyonum), 1, 10))
                    End If

                    If SagyoDay >= HyoziStartDay AndAlso SagyoDay < HyoziStartDay.AddDays(14) Then
                        If SagyoDay < HyoziStartDay.AddDays(7) Then
                            XStart1 = 72
                        Else
                            XStart1 = 144 + OneDayWidth
                        End If
                        YStart1 = 列タイトル高 + (Weekday(SagyoDay, vbSunday) - 1) * OneDayheight + 1
                        weekNo = DateDiff(DateInterval.Day, HyoziStartDay, SagyoDay, vbSunday) + 1
                        If weekNo > 14 Or weekNo <= 0 Then
                            Exit For
                        Else
                            PJkankeigyosu(weekNo) += 1
                            If PJkankeigyosu(weekNo) <= oneday14part _
                                AndAlso PJkankeigyosu(weekNo) > 0 Then
                                ChkText = "<<" & wp3Project(PjSiwakeData(PJNumber, i)) & ">> " & wp3Sagyo(PjSiwakeData(PJNumber, i))
                                '''''''********* *****Ｖｅｒ2.1.5ＢｕｇＦｉｘ

                                Label3.Text = ChkText
                                If Label3.Width > OneDayWidth Then
                                    ChkText = GetPrintString(OneDayWidth)
                                End If
                                ' The first line in a cell gets a 2-pixel top margin and later
                                ' lines get 1 pixel. With YStart1's own +1, the first line sits 3
                                ' pixels below the row top.
                                If PJkankeigyosu(weekNo) = 1 Then
                                    kuriage_line = 2
                                Else
                                    kuriage_line = 1
                                End If
                                ' A marked row gets a yellow band one line (13 pixels) tall across
                                ' the column, drawn under its text.
                                If wp3MarkOnOff(gyonum) Then
                                    g2.FillRectangle(Brushes.Yellow, XStart1 + 2, YStart1 + kuriage_line + ((PJkankeigyosu(weekNo) - 1) * 13), OneDayWidth - 5, 13)
                                End If
                                ' With 3 lines counted, the text sits at YStart1 + 1 + 26.
                                TextRenderer.DrawText(g2, ChkText, GyomuFnt, New Point(XStart1 + 2, YStart1 + kuriage_line + ((PJkankeigyosu(weekNo) - 1) * 13)), gyomnoC)
                            End If
                        End If
                    End If
                Next

            Next
        End If

        Dim CalenderDay2 As Integer = Weekday(DateSerial(HyoziStartDay.Year, HyoziStartDay.Month, 1), vbSunday)
        Dim topmonth As Date = Nothing
        ' monthmemoint counts memos per day 1..14. Its total is added to PJkankeigyosu when memos
        ' are stacked and when overflow is judged.
        Dim monthmemoint(14)
        Label3.Font = TukigotoMemoFont


        For i = 1 To Tukigotomemolabelsu

            topmonth = DateSerial(TukigotoMemoYear(i), TukigotoMemoMonth(i), TukigotoMemoDay(i))
            ' Memos outside the window or with blank text are skipped and not counted.
            If topmonth < HyoziStartDay Or topmonth > HyoziStartDay.AddDays(13) _
                Or Trim(TukigotoMemoText(i)) = "" Or Trim(TukigotoMemoText(i)) = Nothing Then
                Continue For
            End If

            weekNo = DateDiff(DateInterval.Day, HyoziStartDay, topmonth, vbSunday) + 1

            ' 日毎メモIndex(day, n) records which memo index i is the n-th memo on that day.
            monthmemoint(weekNo) += 1
            日毎メモIndex(weekNo, monthmemoint(weekNo)) = i
            If weekNo < 8 Then
                XStart1 = 72
            Else
                XStart1 = 144 + OneDayWidth
            End If

            ' The row here comes from the day index (weekNo - 1) Mod 7, not from the weekday as
            ' for the other entries. The two agree when the window starts on a Sunday.
            YStart1 = 列タイトル高 + (((weekNo - 1) Mod 7) * OneDayheight) + 1

            ' Memos stack below all routine, yearly and project lines, and are drawn only while
            ' the combined count fits in oneday14part.
            If (PJkankeigyosu(weekNo) + monthmemoint(weekNo)) <= oneday14part _
           AndAlso (PJkankeigyosu(weekNo) + monthmemoint(weekNo)) > 0 Then


                ChkText = TukigotoMemoText(i)
                Label3.Text = ChkText
                If Label3.Width > OneDayWidth Then
                    ChkText = GetPrintString(OneDayWidth)
                End If


                If (PJkankeigyosu(weekNo) + monthmemoint(weekNo)) = 1 Then
                    kuriage_line = 2
                Else
                    kuriage_line = 1
                End If

                Dim flg_font As Font
                ' A memo without its own font name falls back to the shared TukigotoMemoFont
                ' settings.
                If TukigotoMemoTextFontName(i) = Nothing Then
                    flg_font = New Font(TukigotoMemoFontName, TukigotoMemoFontSize, TukigotoMemoFontStyle)

                Else

                    flg_font = New Font(TukigotoMemoTextFontName(i), TukigotoMemoTextFontSize(i), TukigotoMemoTextFontStyle(i))
                End If

                Dim flg_color As Color

                ' An alpha of 0 means no colour of its own. The shared colour is used and also
                ' stored into TukigotoMemoTextFontColor(i).
                If TukigotoMemoTextFontColor(i).A = 0 Then
                    flg_color = Color.FromArgb(TukigotoMemoFontColor.A, TukigotoMemoFontColor.R, TukigotoMemoFontColor.G, TukigotoMemoFontColor.B)
                    TukigotoMemoTextFontColor(i) = flg_color

                Else
                    flg_color = TukigotoMemoTextFontColor(i)
                End If

                ' Memo lines step by 14 pixels, while other entries step by 13.
                TextRenderer.DrawText(g2, ChkText, flg_font, New Point(XStart1 + 2, YStart1 + kuriage_line + (((PJkankeigyosu(weekNo) + monthmemoint(weekNo) - 1) * 14))), flg_color)
            End If

        Next

        ' A second pass over all fourteen days adds markers after every count is final.
        For weekNo = 1 To 14
            If weekNo < 8 Then
                XStart1 = 72
            Else
                XStart1 = 144 + OneDayWidth
            End If
            YStart1 = 列タイトル高 + (((weekNo - 1) Mod 7) * OneDayheight) + 1
            Dim PjAndmemo As Integer = PJkankeigyosu(weekNo) + monthmemoint(weekNo)
            If monthmemoint(weekNo) > 0 Then
                ' The memo icon is drawn 55 pixels left of the content start, inside the date and
                ' weekday cells.
                g2.DrawIcon(MemoAriImg, XStart1 - 55, YStart1 + 2)
            End If
            If PjAndmemo > oneday14part Then
                ' The overflow image row uses weekNo Mod 7 instead of (weekNo - 1) Mod 7. It is
                ' drawn 20 pixels above that row's top, which for days 1–6 and 8–13 is the foot of
                ' the day's own cell.
                YStart1 = 列タイトル高 + (weekNo Mod 7) * OneDayheight + 1
                g2.DrawImage(MottoHyoziari, XStart1 - 55, YStart1 - 20)

            End If
        Next

        g2.Dispose()
        ' The finished background replaces the previous one. The overlay bitmap img is assigned
        ' separately below.
        PictureBox1.BackgroundImage = img2

CalendarEnd:
        ' Button5 appears only when today lies outside the fourteen days. It is positioned 100
        ' pixels left of Label2.
        If HyoziStartDay <= Today And HyoziStartDay.AddDays(13) >= Today Then
            Button5.Visible = False
        Else
            Button5.Left = Label2.Left - 100
            Button5.Visible = True
        End If

        Label18.Left = 400

        g.Dispose()
        ' With カレンダー描画省略 set, the new overlay is discarded and the existing Image stays.
        If Not カレンダー描画省略 Then
            PictureBox1.Image = img
        End If
        ' These flags are reset on every path, including the Clickday shortcut, so each one only
        ' affects the call it was set for.
        firstload = False
        Clickday = False
        カレンダー描画省略 = False

    End Sub
End Class

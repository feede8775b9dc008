' Prints a two-week calendar page with 14 day rows: days 1 to 7 run down the left half and days 8
' to 14 down the right half, and each row shows the date, the weekday and the entries for that
' day. PrintPage first draws the heading and the grid. It then fills the rows in a fixed order:
' monthly or weekly fixed items, yearly items, project and task entries, and finally per-day
' memos. The per-day arrays TWork, WorkLeng and Memo1 carry state from one pass to the next, so a
' later pass stacks its lines beneath what an earlier pass drew on the same day. Label3 acts as a
' text-width gauge throughout, and the window always begins at the shared HyoziStartDay.
Partial Public Class 一覧表形式Calendar
    Inherits System.Windows.Forms.Form

    Private Sub PrintDocument2_PrintPage(sender As System.Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        ' YY and MM feed only the heading and the month test for fixed items; the 14 rows
        ' themselves follow HyoziStartDay.
        Dim YY As Integer = NumericUpDown1.Value
        Dim MM As Integer = NumericUpDown2.Value
        Dim bb As Pen = New Pen(Color.Blue, 3)
        Dim sY As Integer = 50
        Dim sX As Integer = 50
        ' 印刷幅 is the vertical extent of the frame and 印刷長 the horizontal one, laid out from the
        ' 50,50 origin.
        Dim 印刷幅 As Integer = 720

        Dim 印刷長 As Integer = 1050
        ' Each half keeps 72 units for its date and weekday columns, so a day's text area is (1050
        ' - 144) / 2 = 453 units wide.
        OneDayWidth = (印刷長 - 144) / 2
        ' The seven rows of each half share the height left below the column titles.
        OneDayheight = (印刷幅 - 列タイトル高 - 3) / 7
        PrintDocument2.DefaultPageSettings.Landscape = True
        e.Graphics.DrawString(YY & "年" & "　" & MM & "月" & "　",
                                    New Font("ＭＳ Ｐ明朝", 16, FontStyle.Bold Or FontStyle.Italic),
                                    Brushes.Black, 150, 20)
        ' The print date sits 150 units in from the right end of the frame, on the title line.
        e.Graphics.DrawString("出力: " & Date.Today.Date.ToLongDateString, New Font("ＭＳ Ｐ明朝", 10, FontStyle.Regular), Brushes.Black, 印刷長 - 150, 30)
        '-----------------------------------------------------------------------------------
        'カレンダ枠の書込み
        Dim HDn As New Font("ＭＳ Ｐ明朝", 10, FontStyle.Bold)
        ' 月線ピッチ is how many 13-unit text lines fit in one row. Later passes draw an entry only
        ' while the day's line count TWork(zz) stays within it, so extra entries are counted but
        ' not printed.
        Dim 月線ピッチ As Double = Int(OneDayheight / 13)

        Dim X As Integer
        Dim Y As Integer
        Dim wkfont As Font
        Dim wkfillcolor As Brush
        Dim Weekfontstyle As FontStyle
        Dim FontHeight As Double
        Dim WKH As Integer
        Dim プリントY As Integer
        Dim プリントX As Integer
        Dim WeekdayStrings As String
        Dim zz As Integer
        Dim TWork() As Integer
        Dim WorkLeng() As Integer
        Dim Memo1() As String
        Dim MemoT As String
        Dim Bmoji As Integer
        Dim MMS As String
        Dim PRMM As String
        Dim Worktext As String
        Dim Seekday As Integer

        Dim EntryName As Boolean = False
        Dim 行計算() As String

        Dim FstWeekday As Integer
        Dim FstDate As Date = DateSerial(YY, MM, 1)    '月初
        Dim FstDayWeekday As Integer
        Dim UnderDate As Date
        Dim Valdate As Date
        Dim 表示開始Date As Date
        Dim 表示終了Date As Date

        FstWeekday = Weekday(FstDate, vbSunday)
        UnderDate = DateSerial(YY, MM, 1)
        UnderDate.AddDays(-FstWeekday)
        ' This line runs under the column titles across the whole frame. The titles of the second
        ' half are shifted by 72 + OneDayWidth.
        e.Graphics.DrawLine(Pens.Black, sX, sY + 列タイトル高, sX + 印刷長 - 2, sY + 列タイトル高)
        For i = 1 To 2
            e.Graphics.DrawString("日", HDn, Brushes.Black, sX + (72 + OneDayWidth) * (i - 1) + 10, sY + 5)
            e.Graphics.DrawString("曜", HDn, Brushes.Black, sX + (72 + OneDayWidth) * (i - 1) + 36 + 14, sY + 5)
            e.Graphics.DrawString("　　作業内容　&　メモ等", HDn, Brushes.Black, sX + (72 + OneDayWidth) * (i - 1) + 36 + 50, sY + 5)
        Next
        Dim FisrtFontDay As New Font("ＭＳ Ｐ明朝", 10, FontStyle.Bold)
        ' On first load the window start moves back to the Sunday of TargetYMDserial's week:
        ' Weekday gives 1 for Sunday, so a Wednesday (4) moves back 3 days. Entries below go in
        ' the row of their own weekday, so they line up with the date rows only when HyoziStartDay
        ' is a Sunday.
        If firstload = True Then
            HyoziStartDay = TargetYMDserial.AddDays(-Weekday(TargetYMDserial, vbSunday) + 1)
        End If
        ' Fills HyoziDateSerial(1..14) with the consecutive dates of the window. Indexes 1 to 7 go
        ' to left-half rows 1 to 7 and indexes 8 to 14 to the right half, so index 10 becomes row
        ' 3 on the right.
        For i = 1 To 14
            zz = i
            HyoziDateSerial(zz) = HyoziStartDay.AddDays(i - 1)
            If zz < 8 Then
                Y = zz
                プリントX = sX + 2 + 0
            Else
                Y = zz - 7
                プリントX = sX + 2 + 72 + OneDayWidth
            End If
            プリントY = sY + 列タイトル高 + OneDayheight * (Y - 1)
            Dim rowFont As New Font("ＭＳ Ｐ明朝", 10, Weekfontstyle)
            e.Graphics.DrawString(Format(HyoziDateSerial(zz), "MM/dd"), rowFont, Brushes.Black, プリントX + 1, プリントY + OneDayheight / 2 - 5)
            Dim HDweeknen As Integer
            HDweeknen = Weekday(HyoziDateSerial(zz), vbSunday)
            ' Sunday prints red, Saturday maroon and other days black; the weekday character is
            ' drawn 48 units right of the date.
            If HDweeknen = 1 Then
                wkfillcolor = Brushes.Red
            ElseIf HDweeknen = 7 Then
                wkfillcolor = Brushes.Maroon
            Else
                wkfillcolor = Brushes.Black
            End If
            WeekdayStrings = CStr(IIf(HDweeknen = 1, "日", IIf(HDweeknen = 2, "月", IIf(HDweeknen = 3, "火", IIf(HDweeknen = 4, "水", IIf(HDweeknen = 5, "木", IIf(HDweeknen = 6, "金", IIf(HDweeknen = 7, "土", 0))))))))
            e.Graphics.DrawString(WeekdayStrings, rowFont, wkfillcolor, 48 + プリントX, プリントY + OneDayheight / 2 - 5)
            rowFont.Dispose()
        Next
        ' Two rectangles one unit apart give the frame a double border.
        e.Graphics.DrawRectangle(Pens.BlueViolet, sX, sY, 印刷長 - 1, 印刷幅 - 1)
        e.Graphics.DrawRectangle(Pens.BlueViolet, sX + 1, sY + 1, 印刷長 - 3, 印刷幅 - 3)
        ' Six lines separate the seven day rows across both halves.
        For i = 1 To 6
            e.Graphics.DrawLine(Pens.Black, sX + 1, sY + 列タイトル高 + OneDayheight * i, sX + 印刷長 - 2, sY + 列タイトル高 + OneDayheight * i)
        Next
        Dim wx As Integer = 0
        For i = 1 To 2
            e.Graphics.DrawLine(Pens.Black, sX + 36 + wx + 6, sY, sX + 36 + wx + 6, sY + 印刷幅)
            e.Graphics.DrawLine(Pens.Black, sX + 72 + wx + 8, sY, sX + 72 + wx + 8, sY + 印刷幅)
            If i = 1 Then
                e.Graphics.DrawLine(Pens.Black, sX + 72 + OneDayWidth, sY, sX + 72 + OneDayWidth, sY + 印刷幅)
                e.Graphics.DrawLine(Pens.Black, sX + 72 + OneDayWidth - 2, sY, sX + 72 + OneDayWidth - 2, sY + 印刷幅)
                wx = wx + (OneDayWidth + 72)
            End If
        Next
        'ワーキングエリアの作成
        ReDim TWork(14)
        ReDim WorkLeng(14)
        ReDim Memo1(14)
        Worktext = Nothing
        YMChange = False
        '定型データの表示
        If GroupSelectList.SelectedItem = "Only Memo" Then
            GoTo PLSkip1
        End If
        If 定型データ表示 = False Then GoTo PLSkip2
        If 定型データ数 = 0 Then GoTo PLSkip3
        For ww As Integer = 1 To 定型データ数
            Dim 曜日 As Array
            曜日 = Split(hyozituki(ww), ",")
            ' An empty start or end date means no limit, through the 1900 and 2100 bounds.
            If 表示開始日(ww) = Nothing Then
                表示開始Date = DateSerial(1900, 1, 1)
            Else
                表示開始Date = DateValue(表示開始日(ww))
            End If
            If 表示終了日(ww) = Nothing Then
                表示終了Date = DateSerial(2100, 12, 31)
            Else
                表示終了Date = DateValue(表示終了日(ww))
            End If
            '日付定型データの時
            If hyozituki(ww) = Nothing Or hyozituki(ww) = "毎月" Or ((hyozituki(ww) <> Nothing Or hyozituki(ww) <> "") AndAlso Array.IndexOf(曜日, CStr(MM)) >= 0 AndAlso HyoziStartDay > 表示開始Date AndAlso Not HyoziStartDay.AddDays(14) > 表示終了Date) Then
                ' Label3 serves as the width gauge: its Width after Text is set is compared with
                ' OneDayWidth.
                Label3.Width = 0
                ' Missing font settings are filled with a 9-point regular default and written back
                ' into the item's arrays, so they stay set for later pages.
                If 定型FntName(ww) = Nothing Or 定型FntSize(ww) = 0 Then
                    定型FntName(ww) = "ＭＳ Ｐ明朝"
                    定型FntSize(ww) = 9
                    定型FntStyle(ww) = FontStyle.Regular
                    定型FntColor(ww) = Color.DarkGreen
                End If
                Dim myPRintFont As New Font(定型FntName(ww), 定型FntSize(ww), 定型FntStyle(ww))
                ' Days are chosen in one of three ways: a comma list of day numbers, a 毎週 rule
                ' over weekday characters, or week-number and nth-weekday rules.
                If hyozibi(ww) <> Nothing Then
                    Dim hb As Array
                    hb = Split(hyozibi(ww), ",")
                    For zi = 0 To UBound(hb)
                        ' Day numbers are taken in HyoziStartDay's month, or in the next month when
                        ' that day falls before HyoziStartDay. DateSerial rolls
                        ' a day past the month end into the following month.
                        Valdate = DateSerial(HyoziStartDay.Year, HyoziStartDay.Month, hb(zi))
                        If Valdate < HyoziStartDay Then Valdate = DateSerial(HyoziStartDay.Year, HyoziStartDay.Month + 1, hb(zi))
                        Calendarday = Valdate
                        '　どの列か決定する
                        If HyoziStartDay <= Calendarday And Calendarday < HyoziStartDay.AddDays(7) Then
                            プリントX = sX + 5 + 72
                        ElseIf Calendarday > HyoziStartDay.AddDays(6) And Calendarday < HyoziStartDay.AddDays(14) Then
                            プリントX = sX + 5 + 144 + OneDayWidth
                        End If
                        プリントY = sY + 列タイトル高 + 2 + (Weekday(Valdate, vbSunday) - 1) * OneDayheight
                        ' A day outside the 14-day window is skipped, and the rest of the day
                        ' list is still read.
                        zz = DateDiff(DateInterval.Day, HyoziStartDay, Valdate, vbSunday) + 1
                        If zz > 14 Or zz <= 0 Then Continue For
                        ' TWork is set to 1 here, not increased, so all fixed items share the
                        ' first line of the cell and are placed side by side.
                        TWork(zz) = 1
                        Worktext = hyozitext(ww)
                        ' The previous fixed text on this day is measured together with the new
                        ' text. When the pair is wider than OneDayWidth, Worktext is replaced by
                        ' GetPrintString(OneDayWidth).
                        Label3.Text = Memo1(zz) & "　" & Worktext
                        If Label3.Width > OneDayWidth Then
                            Worktext = GetPrintString(OneDayWidth)
                        End If
                        Label3.Text = hyozitext(ww)
                        ' The next item on the same day starts further right, by the measured
                        ' width of this item's full text plus 20 units.
                        Bmoji = Label3.Width
                        e.Graphics.DrawString(Worktext, myPRintFont, Brushes.Black, New Point(プリントX + 10 + WorkLeng(zz), プリントY))
                        Memo1(zz) = Worktext
                        WorkLeng(zz) = WorkLeng(zz) + Bmoji + 20
                    Next
                Else
                    Dim StDate As Integer
                    ' 毎週 draws the item on every window day whose weekday appears among the
                    ' characters of hyoziyobi. Any character other than 日 to 金 counts as Saturday.
                    If InStr(hyozisyu(ww), "毎週") > 0 Then
                        StDate = Weekday(DateSerial(HyoziStartDay.Year, HyoziStartDay.Month, 1), vbSunday)
                        Dim ln As Integer = Len(hyoziyobi(ww))
                        Dim Midyobi As String
                        For zx = 1 To ln
                            For i = 1 To 14
                                Midyobi = Mid(hyoziyobi(ww), zx, 1)
                                Seekday = CInt(IIf(Midyobi = "日", 1, IIf(Midyobi = "月", 2, IIf(Midyobi = "火", 3, IIf(Midyobi = "水", 4, IIf(Midyobi = "木", 5, IIf(Midyobi = "金", 6, 7)))))))
                                If Weekday(HyoziStartDay.AddDays(i - 1), vbSunday) = Seekday Then
                                    If HyoziStartDay.AddDays(i - 1) < HyoziStartDay.AddDays(7) Then
                                        プリントX = sX + 5 + 72
                                    Else
                                        プリントX = sX + 5 + 144 + OneDayWidth
                                    End If
                                    プリントY = sY + 列タイトル高 + 2 + (Seekday - 1) * OneDayheight
                                    ' Here zz always equals i, so the range test never ends the
                                    ' loop.
                                    zz = DateDiff(DateInterval.Day, HyoziStartDay, HyoziStartDay.AddDays(i - 1), vbSunday) + 1
                                    If zz > 14 Or zz <= 0 Then Exit For
                                    TWork(zz) = 1
                                    Worktext = hyozitext(ww)
                                    Label3.Text = Memo1(i) & Worktext
                                    If Label3.Width > OneDayWidth Then
                                        Worktext = GetPrintString(OneDayWidth)
                                    End If
                                    Label3.Text = hyozitext(ww)
                                    Bmoji = Label3.Width
                                    e.Graphics.DrawString(Worktext, myPRintFont, Brushes.Black, New Point(プリントX + 10 + WorkLeng(zz), プリントY))
                                    Memo1(zz) = Worktext
                                    WorkLeng(zz) = WorkLeng(zz) + Bmoji + 20
                                End If
                            Next
                        Next
                    Else
                        ' hyozisyu lists week numbers counted within the window, not within the
                        ' month: 1 covers days 1 to 7 and 2 covers days 8 to 14. An item with
                        ' "1,2" and 月 prints on both Mondays.
                        If hyozisyu(ww) <> "" Then
                            Dim tc As Integer
                            Dim torisumi As Integer
                            tc = Len(hyoziyobi(ww))
                            Dim ry As Array
                            Dim MidTorisumi As String
                            ry = Split(hyozisyu(ww), ",")
                            For ri = 1 To 14
                                zz = DateDiff(DateInterval.Day, HyoziStartDay, HyoziStartDay.AddDays(ri - 1), vbSunday) + 1
                                Calendarday = HyoziStartDay.AddDays(ri - 1)
                                '　どの列か決定する
                                If Calendarday <= HyoziStartDay.AddDays(6) Then
                                    torisumi = 1
                                    プリントX = sX + 5 + 72
                                ElseIf Calendarday >= HyoziStartDay.AddDays(6) And Calendarday <= HyoziStartDay.AddDays(13) Then
                                    torisumi = 2
                                    プリントX = sX + 5 + 144 + OneDayWidth
                                End If
                                プリントY = sY + 列タイトル高 + 2 + (Weekday(Calendarday, vbSunday) - 1) * OneDayheight
                                For s = 1 To tc
                                    MidTorisumi = Mid(hyoziyobi(ww), s, 1)                 '取り込み済文字
                                    Seekday = CInt(IIf(MidTorisumi = "日", 1, IIf(MidTorisumi = "月", 2, IIf(MidTorisumi = "火", 3, IIf(MidTorisumi = "水", 4, IIf(MidTorisumi = "木", 5, IIf(MidTorisumi = "金", 6, 7)))))))
                                    For s1 = 0 To UBound(ry)
                                        ' ry(s1) is text and torisumi is an integer, so VB
                                        ' converts them for the comparison.
                                        If ry(s1) = torisumi And Seekday = Weekday(Calendarday, vbSunday) Then
                                            If zz > 14 Or zz <= 0 Then Exit For
                                            TWork(zz) = 1
                                            Worktext = hyozitext(ww)
                                            Label3.Text = Memo1(ri) & Worktext
                                            If Label3.Width > OneDayWidth Then
                                                Worktext = GetPrintString(OneDayWidth)
                                            End If
                                            Label3.Text = hyozitext(ww)
                                            Bmoji = Label3.Width
                                            e.Graphics.DrawString(Worktext, myPRintFont, Brushes.Black, New Point(プリントX + 10 + WorkLeng(zz), プリントY))
                                            Memo1(zz) = Worktext
                                            WorkLeng(zz) = WorkLeng(zz) + Bmoji + 20
                                        End If
                                    Next
                                Next
                            Next
                        End If
                        ' hyoziyobinumber is a comma list of nth occurrences. For example, 2 with
                        ' 火 selects the second Tuesday of HyoziStartDay's month, found by counting
                        ' Tuesdays from day 1. The following month is never searched, even when
                        ' the window reaches into it. This block can apply together with the
                        ' week-number block above.
                        If hyoziyobinumber(ww) <> Nothing Then
                            Dim ln As Integer = Len(hyoziyobi(ww))
                            Dim Rydate As Array
                            Dim Midyobi As String
                            Dim Zcount As Integer
                            Rydate = Split(hyoziyobinumber(ww), ",")
                            For zx = 0 To UBound(Rydate)
                                For zw = 1 To ln
                                    Zcount = 0
                                    Midyobi = Mid(hyoziyobi(ww), zw, 1)
                                    Seekday = CInt(IIf(Midyobi = "日", 1, IIf(Midyobi = "月", 2, IIf(Midyobi = "火", 3, IIf(Midyobi = "水", 4, IIf(Midyobi = "木", 5, IIf(Midyobi = "金", 6, 7)))))))
                                    ' Zcount restarts for each number and weekday character, so
                                    ' every pair is counted from the month's first day.
                                    For i = 1 To System.DateTime.DaysInMonth(HyoziStartDay.Year, HyoziStartDay.Month)
                                        If Seekday = Weekday(DateSerial(HyoziStartDay.Year, HyoziStartDay.Month, i), vbSunday) Then
                                            Zcount = Zcount + 1
                                            If Zcount = Rydate(zx) Then
                                                Calendarday = DateSerial(HyoziStartDay.Year, HyoziStartDay.Month, i)
                                                zz = DateDiff(DateInterval.Day, HyoziStartDay, Calendarday, vbSunday) + 1
                                                ' An nth date outside the window ends the day scan
                                                ' for this number and weekday.
                                                If zz <= 0 Or zz > 14 Then Exit For
                                                If Calendarday < HyoziStartDay.AddDays(7) Then
                                                    プリントX = sX + 5 + 72
                                                Else
                                                    プリントX = sX + 5 + 144 + OneDayWidth
                                                End If
                                                プリントY = sY + 列タイトル高 + 2 + (Seekday - 1) * OneDayheight
                                                TWork(zz) = 1
                                                Worktext = hyozitext(ww)
                                                Label3.Text = Memo1(zz) & "　" & Worktext
                                                If Label3.Width > OneDayWidth Then
                                                    Worktext = GetPrintString(OneDayWidth)
                                                End If
                                                Label3.Text = hyozitext(ww)
                                                Bmoji = Label3.Width
                                                e.Graphics.DrawString(Worktext, myPRintFont, Brushes.Black, New Point(プリントX + 10 + WorkLeng(zz), プリントY))
                                                Memo1(zz) = Worktext
                                                WorkLeng(zz) = WorkLeng(zz) + Bmoji + 20
                                            End If
                                        End If
                                    Next
                                Next
                            Next
                        End If
                    End If
                End If
            End If
        Next
PLSkip3:

        ' Yearly items repeat on the same month and day every year from 年表示起点日 onward.
        For i As Integer = 1 To 年定型データ数
            If 年定型表示終了日(i) = Nothing Then
                表示終了Date = DateSerial(2100, 12, 31)
            Else
                表示終了Date = DateValue(年定型表示終了日(i))
            End If
            ' The whole 14-day window must lie between the start day and the end date.
            If HyoziStartDay >= 年表示起点日(i) Then
                If HyoziStartDay.AddDays(13) <= 表示終了Date Then
                    If 年定型FntName(i) = Nothing Or 年定型FntSize(i) = 0 Then
                        年定型FntName(i) = "ＭＳ Ｐ明朝"
                        年定型FntSize(i) = 9
                        年定型FntStyle(i) = FontStyle.Regular
                        年定型FntColor(i) = Color.DarkGreen
                    End If
                    Dim myPRintFont As New Font(年定型FntName(i), 年定型FntSize(i), 年定型FntStyle(i))
                    ' The anniversary is taken in HyoziStartDay's year. When the window starts in
                    ' December, a January anniversary moves to the next year so that it lands in
                    ' the window's right half.
                    Valdate = DateSerial(HyoziStartDay.Year, 年表示起点日(i).Month, 年表示起点日(i).Day)
                    If HyoziStartDay.Month = 12 And 年表示起点日(i).Month = 1 Then
                        Valdate = DateSerial(HyoziStartDay.Year + 1, 年表示起点日(i).Month, 年表示起点日(i).Day)
                    End If
                    zz = DateDiff(DateInterval.Day, HyoziStartDay, Valdate, vbSunday) + 1
                    If zz > 14 Or zz <= 0 Then Continue For
                    If Valdate >= HyoziStartDay And Valdate < HyoziStartDay.AddDays(7) Then
                        プリントX = sX + 10 + 72
                    ElseIf Valdate > HyoziStartDay.AddDays(6) And Valdate <= HyoziStartDay.AddDays(14) Then
                        プリントX = sX + 10 + 144 + OneDayWidth
                    End If
                    プリントY = sY + 列タイトル高 + 2 + (Weekday(Valdate, vbSunday) - 1) * OneDayheight
                    TWork(zz) += 1
                    ' Tsa is the year difference from the start year. It is passed to
                    ' Get年TargetString unless the item's type is その他.
                    Dim Tsa As Integer = Valdate.Year - 年表示起点日(i).Year
                    If 年表示DataType(i) = "その他" Then
                        Worktext = 年表示テキスト(i)
                    Else
                        Worktext = My.Forms.月別表示カレンダー.Get年TargetString(i, Tsa)
                    End If
                    Label3.Text = Memo1(zz) & "　" & Worktext
                    If Label3.Width > OneDayWidth Then
                        Worktext = GetPrintString(OneDayWidth)
                    End If
                    Label3.Text = Worktext
                    Bmoji = Label3.Width
                    e.Graphics.DrawString(Worktext, myPRintFont, Brushes.Black, New Point(プリントX + 5, プリントY + (TWork(zz) - 1) * 13))
                End If
            End If
        Next
PLSkip2:
        Dim SetStMonth As Integer
        Dim SetStDate As Integer
        Dim RYobi As Integer
        Dim OLFont As Font
        Dim PJColor As Color


        Bmoji = 0
        For ss = 1 To UBound(EntryPJIndex)
            Dim PJNumber As Integer = EntryPJIndex(ss)
            ' When PJgotoColor is False, the project's style in PJFontArry4 is reset to Regular,
            ' and that change stays in the array.
            If PJgotoColor = False Then                      'データの色を前回設定色に設定 True=設定色
                PJColor = Color.Black
                PJFontArry4(PJNumber) = FontStyle.Regular
            Else
                PJColor = PJFontArry3(PJNumber)
            End If
            OLFont = New Font(PJFontArry1(PJNumber), PJFontArry2(PJNumber), PJFontArry4(PJNumber))
            ' Label3 takes the print font so that widths are measured in it.
            Label3.Font = OLFont
            ' A project prints when the group of its first task is among GroupSelectList's items,
            ' when "All Group" is selected, or when GListIndexSelected(0) is true.
            If GroupSelectList.Items.IndexOf(wp3group(PjSiwakeData(PJNumber, 1))) >= 0 Or
                GroupSelectList.SelectedItem = "All Group" Or
                GListIndexSelected(0) Then
                For i = 1 To PjSiwakeDatasu(PJNumber)
                    ' A task whose planned date contains "*", or that is marked Del or Kill, is
                    ' skipped entirely.
                    If InStr(wp3Sagyoyoteibi(PjSiwakeData(PJNumber, i)), "*") > 0 Or
                        wp3DelKill(PjSiwakeData(PJNumber, i)) = "Del" Or wp3DelKill(PjSiwakeData(PJNumber, i)) = "Kill" Then
                        Continue For
                    End If
                    If 実施日表示無し = False Then
                        ' The project's own ◎ line is drawn only while its first task is handled,
                        ' so if that task is skipped the project line does not print either.
                        If i = 1 Then
                            Valdate = DateValue(PjZissibi(PJNumber))
                            If Valdate >= HyoziStartDay AndAlso Valdate < HyoziStartDay.AddDays(14) Then
                                Calendarday = Valdate
                                If Calendarday < HyoziStartDay.AddDays(7) Then
                                    プリントX = sX + 5 + 72
                                Else
                                    プリントX = sX + 5 + 144 + OneDayWidth
                                End If
                                プリントY = sY + 列タイトル高 + 2 + (Weekday(Valdate, vbSunday) - 1) * OneDayheight
                                zz = DateDiff(DateInterval.Day, HyoziStartDay, Valdate, vbSunday) + 1
                                If zz > 14 Or zz <= 0 Then Exit For
                                TWork(zz) += 1
                                ' Each entry takes the next line of its day cell. Lines beyond
                                ' 月線ピッチ still raise TWork but are not drawn.
                                If TWork(zz) <= 月線ピッチ AndAlso TWork(zz) > 0 Then
                                    Worktext = wp3Project(PjSiwakeData(PJNumber, 1))
                                    Label3.Text = Worktext
                                    If Label3.Width > OneDayWidth Then
                                        Worktext = GetPrintString(OneDayWidth)
                                    End If
                                    If TWork(zz) = 1 Then
                                        PRMM = "◎"
                                        Bmoji = 2
                                    Else
                                        PRMM = "◎"
                                        Bmoji = 1
                                    End If
                                    ' Bmoji ends up as 2 whatever the count, so the project line
                                    ' always drops 2 units.
                                    Bmoji = 2 '仮
                                    e.Graphics.DrawString("◎" & Worktext, OLFont, Brushes.Black, New Point(プリントX + 10, プリントY + Bmoji + (TWork(zz) - 1) * 13))
                                End If
                            End If
                        End If
                    End If
                    Dim MTv As Integer
                    Dim SyoriDate As Date
                    MTv = PjSiwakeData(PJNumber, i)
                    ' A task is placed on its done date, taken from the first 10 characters of
                    ' wp3Syoribi, when that is present; otherwise it goes on its planned date.
                    If Trim(wp3Syoribi(MTv)) = "" Then
                        SyoriDate = DateValue(wp3Sagyoyoteibi(MTv)) '作業予定日に
                    Else
                        SyoriDate = DateValue(Mid(wp3Syoribi(MTv), 1, 10))                 '作業実施日で検索する
                    End If
                    If SyoriDate >= HyoziStartDay AndAlso SyoriDate < HyoziStartDay.AddDays(14) Then
                        Calendarday = SyoriDate
                        If Calendarday < HyoziStartDay.AddDays(7) Then
                            プリントX = sX + 5 + 72
                        Else
                            プリントX = sX + 5 + 144 + OneDayWidth
                        End If
                        プリントY = sY + 列タイトル高 + 2 + (Weekday(SyoriDate, vbSunday) - 1) * OneDayheight
                        zz = DateDiff(DateInterval.Day, HyoziStartDay, SyoriDate, vbSunday) + 1
                        If zz > 14 Or zz <= 0 Then Exit For
                        TWork(zz) += 1
                        If TWork(zz) <= 月線ピッチ AndAlso TWork(zz) > 0 Then
                            Worktext = wp3Sagyo(PjSiwakeData(PJNumber, i))
                            Label3.Text = Worktext
                            If Label3.Width > OneDayWidth Then
                                Worktext = GetPrintString(OneDayWidth)
                            End If
                            If TWork(zz) = 1 Then
                                PRMM = ""
                                Bmoji = 2
                            Else
                                PRMM = ""
                                Bmoji = 1
                            End If
                            e.Graphics.DrawString(Worktext, OLFont, Brushes.Black, New Point(プリントX + 10, プリントY + Bmoji + (TWork(zz) - 1) * 13))
                        End If
                    End If
                Next
            End If
        Next
PLSkip1:

        Dim Tsyukan As Integer
        Dim MemoDate As Date
        Tsyukan = Weekday(DateSerial(HyoziStartDay.Year, HyoziStartDay.Month, 1), vbSunday)
        MemoDate = Nothing

        ' Memo widths are measured in the shared memo font, even when a memo has its own font.
        Label3.Font = TukigotoMemoFont

        ' Each memo is placed by its year, month and day, and memos outside the window are
        ' skipped. They stack under whatever the earlier passes put on that day.
        For i = 1 To Tukigotomemolabelsu
            MemoDate = DateSerial(TukigotoMemoYear(i), TukigotoMemoMonth(i), TukigotoMemoDay(i))
            If MemoDate < HyoziStartDay Or MemoDate > HyoziStartDay.AddDays(13) Then
                Continue For
            End If
            Calendarday = MemoDate
            zz = DateDiff(DateInterval.Day, HyoziStartDay, MemoDate, vbSunday) + 1
            TWork(zz) += 1
            If Calendarday < HyoziStartDay.AddDays(7) Then
                プリントX = sX + 5 + 72
            Else
                プリントX = sX + 5 + 144 + OneDayWidth
            End If

            プリントY = sY + 列タイトル高 + 2 + (Weekday(MemoDate, vbSunday) - 1) * OneDayheight
            If TWork(zz) <= 月線ピッチ AndAlso TWork(zz) > 0 Then
                Worktext = TukigotoMemoText(i)
                Label3.Text = Worktext
                If Label3.Width > OneDayWidth Then
                    Worktext = GetPrintString(OneDayWidth)
                End If
                If TWork(zz) = 1 Then
                    PRMM = ""
                    Bmoji = 2
                Else
                    PRMM = ""
                    Bmoji = 1
                End If
                ' From here until On Error GoTo 0, any failing statement, such as a font or brush
                ' creation, is passed over and execution continues with the next one.
                On Error Resume Next
                Dim TukiFont As Font
                ' A memo without its own font name uses the shared memo font settings.
                If TukigotoMemoTextFontName(i) = Nothing Then
                    TukiFont = New Font(TukigotoMemoFontName, TukigotoMemoFontSize, TukigotoMemoFontStyle)
                Else
                    TukiFont = New Font(TukigotoMemoTextFontName(i), TukigotoMemoTextFontSize(i), TukigotoMemoTextFontStyle(i))
                End If
                Dim Brh As Brush
                ' A per-memo color with an alpha of 0, as an unset Color has, falls back to the
                ' shared memo color.
                If TukigotoMemoTextFontColor(i).A = 0 Then
                    Brh = New SolidBrush(TukigotoMemoFontColor)
                Else
                    Brh = New SolidBrush(TukigotoMemoTextFontColor(i))
                End If
                e.Graphics.DrawString(Worktext, TukiFont, Brh, New Point(プリントX + 10, プリントY + Bmoji + (TWork(zz) - 1) * 13))
                ' The font and brush are created for each memo and disposed right after drawing.
                TukiFont.Dispose()
                Brh.Dispose()
            End If
        Next
        On Error GoTo 0
        e.Graphics.Dispose()
    End Sub

End Class

' Prints a one-page landscape calendar for the month in ynen/mtuki. The month is laid out as three
' blocks of day rows (days 1–10, 11–20 and 21 onward), each with a day-number column, a weekday
' column and a content area. The PrintPage handler first draws the frame, the headers and the day
' and weekday labels. Then, depending on form settings, it adds recurring fixed entries, yearly
' entries, project task dates and per-day memos, in that order. Every section shares the per-day
' CheckPlus line counter, so that order decides which line of a cell an entry lands on. Text width
' is measured by putting the text into Label3, so Label3's font is switched to match the font
' about to be drawn.
Partial Public Class 一覧表形式Calendar
    Inherits System.Windows.Forms.Form
#Region "<<< 一覧表　Print"
    ''' <summary>
    ''' Each call draws the whole month, and HasMorePages is never set, so printing ends after this
    ''' page. GoTo labels below reach or bypass whole sections depending on TeikeiDataPrint, the
    ''' selected group, 定型データ表示 and Memoprint.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim fnt As Font, fw As Integer, fh As Integer, pg As Integer
        Dim b As Brush, X As Integer, y As Integer, tgw As Integer, tgh As Integer
        Dim w As Integer, h As Integer, CanOrver As Integer, PrintSpase As Integer
        Dim ToPrint As String
        Dim HalabDate As Date, PJIndex As Integer, Sagyoyoteibi As Date
        Dim StringLen As Integer, maxplus As Integer, hyoziStr As String
        Dim FntName As String, FntSize As Integer, Fint As Font
        Dim FntStyle As FontStyle, FntColor As Color, Brushcolor As Brush
        Dim PrintPageIndentStart As Integer, PrintPageIndentWidth As Integer, m As Integer, n As Integer
        Dim PrintSagyoWidth As Integer, PrintSagyoHeight As Integer
        Dim youbi As Integer, ChrYoubi As String, youbiColor As Brush
        Dim TukiFistDate As Date, DateDisplaySW As Boolean, PrintDateSeet As Date
        Dim PrinttukiDays As Integer, MondaySagyou As Boolean, MondaySagyouDat() As String
        Dim j As Integer, TeikeiIndex As Integer
        Dim StartDate As Date, EndDate As Date, ws As Integer
        Dim teikeiPJKBN As Integer, PrintPageIndentHeight As Integer
        Dim TukibetuDataIndex As Integer, PjtukiDateSansyou As Integer
        Dim TukibumichigaSW As Boolean
        Dim CheckPlus() As Integer, MoziLength() As Integer, siwakeCount() As String, 年ymd() As Integer
        Dim PrintPen As New Pen(Color:=Color.Blue, width:=3)
        Dim X1 As Integer, Y1 As Integer, X2 As Integer, Y2 As Integer, I As Integer
        ''初期設定
        X = 25 : Y = 50 : h = 720 : w = 1110 : fw = 9
        X1 = X : Y1 = Y : X2 = w : Y2 = h

        PrintDocument1.DefaultPageSettings.Landscape = True

        ''タイトル表示
        e.Graphics.DrawString(ynen & "年　" & mtuki & "月　", New Font("ＭＳ Ｐ明朝", 16, FontStyle.Bold Or FontStyle.Italic), Brushes.Black, 150, 20)
        ''出力日付表示
        e.Graphics.DrawString("出力: " & Date.Today.Date.ToLongDateString, New Font("ＭＳ Ｐ明朝", 10, FontStyle.Regular), Brushes.Black, w - 150, 30)

        ' PrintDateSeet keeps the 1st of the month; later sections accept a date from
        ' PrintDateSeet up to PrintDateSeet plus the month length minus one day.
        HalabDate = DateSerial(ynen, mtuki, 1) ''その月の１日付を代入
        youbi = Weekday(HalabDate, vbSunday) ''その月１日の曜日番号代入
        PrintDateSeet = HalabDate

        ' fnt is the header font. With w=1110, the three 72-wide day/weekday column pairs take
        ' 216, leaving CInt(894/3)=298 for each content area, so each block is 298+72=370 wide and
        ' three blocks fill w exactly.
        fnt = New Font("ＭＳ Ｐ明朝", 10, FontStyle.Bold)
        '' 1段の幅を求める。
        OneDayWidth = CInt((w - 72 * 3) / 3) ' ''60+36*2cm　36(2cm）*3欄
        ''1段の縦の幅を求める。Initialize　Form_Load()で中央値を設定する
        If DateTime.DaysInMonth(ynen, mtuki) < 31 Then
            ' A month of 30 days or fewer needs 10 rows (day 30 is row 10 of the third block), so
            ' the area under the title band is split into 10; PrinttukiDays is the count of
            ' separators between rows.
            OneDayheight = CInt((h - 列タイトル高 - 3) / 10) '1:960　128 *10         '148
            PrinttukiDays = 9
        Else
            ' With 31 days, day 31 becomes row 11 of the third block (pg = 31-20), so an eleventh
            ' row is made and every row is shorter.
            OneDayheight = CInt((h - 列タイトル高 - 3) / 11) '1:960　128 *10         '148
            PrinttukiDays = 10
        End If
        PrintPageIndentWidth = 0
        ' maxplus is how many 13-unit text lines fit in a cell; a cell 65 high gives Int(65/13)=5.
        ' Entries numbered past it are still counted in CheckPlus but not drawn.
        maxplus = Int(OneDayheight / 13)                 ''１行にＰＪ名+作業の最大行数
        ' Two nested rectangles make a double outer border.
        e.Graphics.DrawRectangle(Pens.BlueViolet, X, Y, w - 1, h - 1)
        e.Graphics.DrawRectangle(Pens.BlueViolet, X + 1, Y + 1, w - 3, h - 3)
        ' Rule under the title band; the literal 50 equals Y, so the line is horizontal.
        e.Graphics.DrawLine(Pens.Black, X + 1, Y + 列タイトル高, X + w - 2, 50 + 列タイトル高)
        For I = 1 To PrinttukiDays
            e.Graphics.DrawLine(Pens.Black, X + 1, Y + 列タイトル高 + (OneDayheight * I), X + w - 2, Y + 列タイトル高 + (OneDayheight * I))
        Next
        PrintPageIndentStart = 0
        ' Each block gets rules 36 and 72 units into it, plus a double rule at its right edge
        ' except the third, which ends at the border. With OneDayWidth 298, PrintPageIndentStart
        ' is 0, 370 and 740 at the start of the three blocks.
        For I = 1 To 3
            e.Graphics.DrawLine(Pens.Black, X + 36 + PrintPageIndentStart, Y + 0, X + 36 + PrintPageIndentStart, Y + h)
            PrintPageIndentStart += 36
            e.Graphics.DrawLine(Pens.Black, X + 36 + PrintPageIndentStart, Y + 0, X + 36 + PrintPageIndentStart, Y + h)
            If I < 3 Then
                e.Graphics.DrawLine(Pens.Black, X + OneDayWidth + 36 + PrintPageIndentStart, Y + 0, X + OneDayWidth + 36 + PrintPageIndentStart, Y + h)
                e.Graphics.DrawLine(Pens.Black, X + OneDayWidth + 36 + PrintPageIndentStart - 2, Y + 0, X + OneDayWidth + 36 + PrintPageIndentStart - 2, Y + h)
                PrintPageIndentStart += OneDayWidth + 36
            End If
        Next
        For I = 1 To 3
            ' Headings are placed at each block's offset (OneDayWidth+72)*(I-1).
            e.Graphics.DrawString("日", fnt, Brushes.Black, X + (OneDayWidth + 72) * (I - 1) + 9, Y + 4)
            e.Graphics.DrawString("曜", fnt, Brushes.Black, X + (OneDayWidth + 72) * (I - 1) + 36 + 9, Y + 4)
            e.Graphics.DrawString("作業内容&メモ等", fnt, Brushes.Black, X + (OneDayWidth + 72) * (I - 1) + 36 + 50, Y + 4)
        Next


        ' Days 1–10, 11–20 and 21 on go to blocks 1, 2 and 3, and pg is the row inside the block;
        ' day 24 goes to block 3, row 4.
        For PrintDay As Integer = 1 To Date.DaysInMonth(ynen, mtuki)
            If PrintDay < 11 Then ''第一行目
                PrintPageIndentStart = X + 0
                youbiColor = Brushes.Black
                pg = PrintDay
            ElseIf PrintDay > 10 And PrintDay < 21 Then '2行目
                PrintPageIndentStart = X + OneDayWidth + 72
                youbiColor = Brushes.RoyalBlue
                pg = PrintDay - 10
            ElseIf PrintDay > 20 Then '11日以降
                PrintPageIndentStart = X + ((OneDayWidth + 72) * 2)
                youbiColor = Brushes.Green
                pg = PrintDay - 20
            End If
            ' Single-digit days get a leading space to line up with two-digit ones. For days 1–10
            ' pg equals PrintDay, so all three branches land on the same row.
            If PrintDay < 10 Then ''1-9日のセットは左の日にちを<10日
                e.Graphics.DrawString(" " & PrintDay, New Font("ＭＳ Ｐ明朝", 10, FontStyle.Regular), Brushes.Black, PrintPageIndentStart + 13, Y + (列タイトル高 + OneDayheight * (PrintDay - 1)) + (OneDayheight / 2) - 3) ''左の日にちを1-9日表記
            ElseIf PrintDay = 10 Then
                e.Graphics.DrawString(PrintDay, New Font("ＭＳ Ｐ明朝", 10, FontStyle.Regular), Brushes.Black, PrintPageIndentStart + 13, Y + (列タイトル高 + OneDayheight * (PrintDay - 1)) + (OneDayheight / 2) - 3) ''左の日にちを1-9日表記
            Else
                e.Graphics.DrawString(PrintDay, New Font("ＭＳ Ｐ明朝", 10, FontStyle.Regular), Brushes.Black, PrintPageIndentStart + 13, Y + (列タイトル高 + OneDayheight * (pg - 1)) + (OneDayheight / 2) - 3) ''左の日にちを1-9日表記
            End If

            ' The weekday label's colour is set from the weekday alone: Sunday red, Saturday navy,
            ' others black. This replaces the colour chosen for the block above.
            youbi = Weekday(DateSerial(ynen, mtuki, PrintDay), vbSunday)
            ChrYoubi = IIf(youbi = 1, "日", IIf(youbi = 2, "月", IIf(youbi = 3, "火", IIf(youbi = 4, "水", IIf(youbi = 5, "木", IIf(youbi = 6, "金", IIf(youbi = 7, "土", 0)))))))
            If youbi = 1 Then
                youbiColor = Brushes.Red
            ElseIf youbi = 7 Then
                youbiColor = Brushes.Navy
            Else
                youbiColor = Brushes.Black
            End If
            e.Graphics.DrawString(ChrYoubi, New Font("ＭＳ Ｐ明朝", 10, FontStyle.Regular), youbiColor, 49 + PrintPageIndentStart, Y + (列タイトル高 + OneDayheight * (pg - 1)) + (OneDayheight / 2) - 3)

        Next

        ' When either NumericUpDown is 0 only the empty grid prints; this exit also skips both
        ' Dispose calls at the end.
        If NumericUpDown1.Value = 0 Or NumericUpDown2.Value = 0 Then Exit Sub
        Call GetTukiPjsu() ''
        If GroupSelectList.GetSelected(GroupSelectList.Items.Count - 1) = False Then Call GetTukiPjsu()
        '' 各日付セルの一行目最後の位置を記録する配列
        ReDim CheckPlus(31) ''+印をつけるエリア
        '' Memo機能の使用容量が多いので定型データを使用しているか？
        If TeikeiDataPrint = False Then GoTo TukibetuDataChkSkip ''
        ' siwakeCount keeps the last fixed-entry text printed in each day and MoziLength the x
        ' offset for the next one, indexed by day 1..month length; only the fixed-entry section
        ' uses them. CheckPlus, sized for day 31, counts lines used in each cell by all sections.
        ReDim siwakeCount(Date.DaysInMonth(ynen, mtuki))
        ReDim MoziLength(Date.DaysInMonth(ynen, mtuki))
        hyoziStr = ""
        '' Memo機能の使用容量が多いので定型データを使用しているか？
        If GroupSelectList.SelectedItem = "Only Memo" Then GoTo MemoPrint ''定型データは対象外
        ' With 定型データ表示 off, fixed and yearly entries are skipped but project tasks and memos still
        ' print.
        If WP3bas.定型データ表示 = False Then GoTo TukibetuDataChkSkip
        ' No monthly fixed entries: go straight to the yearly ones.
        If WP3bas.定型データ数 = 0 Then GoTo NenTeikeiDataPrint
        ' Each fixed entry passes a month filter and gets its font. It is then placed by explicit
        ' days (hyozibi), by every listed weekday when hyozisyu contains 毎週, or else by week
        ' numbers and/or nth-weekday numbers combined with the letters in hyoziyobi.
        For TeikeiIndex = 1 To WP3bas.定型データ数
            ' Reset to the 1st's weekday for every entry, because the week-number rule needs it
            ' and the other rules overwrite youbi.
            youbi = Weekday(DateSerial(ynen, mtuki, 1), vbSunday) ''その月１日の曜日番号代入
            youbiColor = Brushes.Black
            ''''''''''''''''''''''''''
            ''毎月表示項目の印刷'''''
            ''''''''''''''''''''''''''
            Dim TukiSplit As Array = Split(hyozituki(TeikeiIndex), ",", -1, CompareMethod.Binary)
            ' A missing start or end becomes a far-past or far-future bound, so that side of the
            ' range test always passes.
            If 表示開始日(TeikeiIndex) = Nothing Then
                StartDate = DateSerial(1900, 1, 1)
            Else
                StartDate = DateValue(表示開始日(TeikeiIndex))
            End If
            If 表示終了日(TeikeiIndex) = Nothing Then
                EndDate = DateSerial(2100, 12, 31)
            Else
                EndDate = DateValue(表示終了日(TeikeiIndex))
            End If
            ' AndAlso binds tighter than Or, so an empty or 毎月 month field accepts the entry at
            ' once. A comma list such as "4,10" must contain the month, and the whole month must
            ' lie between StartDate and EndDate.
            If hyozituki(TeikeiIndex) = Nothing Or hyozituki(TeikeiIndex) = "毎月" Or (hyozituki(TeikeiIndex) <> Nothing Or hyozituki(TeikeiIndex) <> "") AndAlso Array.IndexOf(TukiSplit, CStr(mtuki)) >= 0 AndAlso
                    DateSerial(ynen, mtuki, 1) >= StartDate AndAlso DateSerial(ynen, mtuki, DateTime.DaysInMonth(ynen, mtuki)) <= EndDate Then ''表示月
            Else
                Continue For
            End If
            ' Missing font name or size gets defaults that are written back into the arrays, so
            ' later prints find them set.
            If 定型FntName(TeikeiIndex) = Nothing Or 定型FntSize(TeikeiIndex) = Nothing Then
                定型FntName(TeikeiIndex) = "ＭＳ Ｐ明朝" : 定型FntSize(TeikeiIndex) = 9
                定型FntStyle(TeikeiIndex) = FontStyle.Regular : 定型FntColor(TeikeiIndex) = Color.DarkGreen
            End If
            Fint = New Font(定型FntName(TeikeiIndex), 定型FntSize(TeikeiIndex), 定型FntStyle(TeikeiIndex))
            Brushcolor = New SolidBrush(定型FntColor(TeikeiIndex))
            ' Label3 takes the entry's font so that its Width, after its Text is set, measures the
            ' text as printed.
            Label3.Font = Fint
            ' Day-list rule: hyozibi "5,20" prints on the 5th and the 20th.
            If hyozibi(TeikeiIndex) <> Nothing Then ''日付を指定した定型データ
                Dim Days As Array = Split(hyozibi(TeikeiIndex), ",", -1, CompareMethod.Binary)
                For T1 As Integer = 0 To UBound(Days, 1)   '1から年間30日なら30回ループする
                    ' A day past the end of the printed month (31 in a 30-day month) is skipped, as
                    ' DateSerial would roll it into the cell for the 1st.
                    If CInt(Days(T1)) > Date.DaysInMonth(ynen, mtuki) Then Continue For
                    HalabDate = DateSerial(ynen, mtuki, Days(T1))
                    Calendarday = HalabDate ''月表示の設定
                    ' X is added to the value from GetPrintPageIndentWidth; the row comes from
                    ' GetPrintPageIndentHeight.
                    PrintPageIndentStart = GetPrintPageIndentWidth(Calendarday.Day, OneDayWidth, PrintPageIndentStart) + X
                    PrintPageIndentHeight = GetPrintPageIndentHeight(Calendarday.Day)
                    CheckPlus(Calendarday.Day) = 1
                    ToPrint = hyozitext(TeikeiIndex) ''表示文字列
                    ' The width test combines the previous fixed text in this cell with the new
                    ' one. If together they exceed OneDayWidth, ToPrint becomes GetPrintString's
                    ' result.
                    Label3.Text = siwakeCount(Calendarday.Day) & "　" & ToPrint ''Print幅を求める(枠サイズ-50%)
                    If Label3.Width > OneDayWidth Then ToPrint = GetPrintString(OneDayWidth)
                    Label3.Text = hyozitext(TeikeiIndex)
                    PrintSagyoWidth = Label3.Width
                    ' Fixed entries sit side by side on the first line. x advances by MoziLength,
                    ' which then grows by the untruncated text width plus a 20-unit gap.
                    e.Graphics.DrawString(ToPrint, Fint, Brushcolor, PrintPageIndentStart + 2 + MoziLength(Calendarday.Day), Y + OneDayheight * (PrintPageIndentHeight - 1) + 列タイトル高 + 2) ''1 Pj一行減らす
                    siwakeCount(Calendarday.Day) = ToPrint
                    MoziLength(Calendarday.Day) += PrintSagyoWidth + 20
                Next
            ElseIf InStr(hyozisyu(TeikeiIndex), "毎週") > 0 Then
                youbi = Weekday(DateSerial(ynen, mtuki, 1), vbSunday)
                stringLen = Len(hyoziyobi(TeikeiIndex))
                For T1 As Integer = 1 To stringLen
                    ChrYoubi = Mid(hyoziyobi(TeikeiIndex), T1, 1)
                    For T2 As Integer = 1 To Date.DaysInMonth(ynen, mtuki)
                        ' Letters other than 日 to 金 map to 7, Saturday.
                        youbi = IIf(ChrYoubi = "日", 1, IIf(ChrYoubi = "月", 2, IIf(ChrYoubi = "火", 3, IIf(ChrYoubi = "水", 4, IIf(ChrYoubi = "木", 5, IIf(ChrYoubi = "金", 6, 7))))))
                        If Weekday(DateSerial(ynen, mtuki, T2), vbSunday) = youbi Then ''表示月
                            HalabDate = DateSerial(ynen, mtuki, T2)
                            Calendarday = HalabDate ''月表示の設定
                            PrintPageIndentStart = GetPrintPageIndentWidth(T2, OneDayWidth, PrintPageIndentStart) + X
                            PrintPageIndentHeight = GetPrintPageIndentHeight(T2)
                            CheckPlus(T2) = 1
                            ToPrint = hyozitext(TeikeiIndex) ''表示文字列
                            Label3.Text = siwakeCount(T2) & "　" & ToPrint ''Print幅を求める(枠サイズ-50%)
                            If Label3.Width > OneDayWidth Then ToPrint = GetPrintString(OneDayWidth)
                            Label3.Text = hyozitext(TeikeiIndex)
                            PrintSagyoWidth = Label3.Width
                            e.Graphics.DrawString(ToPrint, Fint, Brushcolor, PrintPageIndentStart + 2 + MoziLength(T2), Y + OneDayheight * (PrintPageIndentHeight - 1) + 列タイトル高 + 2) ''1 Pj一行減らす
                            siwakeCount(T2) = ToPrint
                            MoziLength(T2) += PrintSagyoWidth + 20
                        End If
                    Next
                Next
            Else
                ' Week-number rule: hyozisyu lists weeks, e.g. "1,3", counted as
                ' Sunday-to-Saturday weeks with a partial first week.
                If hyozisyu(TeikeiIndex) <> "" Then
                    Dim Hzysyu As Array = Split(hyozisyu(TeikeiIndex), ",", -1, CompareMethod.Binary)
                    stringLen = Len(hyoziyobi(TeikeiIndex))
                    ' SeetDate is the last day of week 1, which is 8 minus the 1st's weekday. If
                    ' the 1st is a Wednesday (youbi 4), SeetDate is 4: days 1–4 are week 1, 5–11
                    ' week 2, 12–18 week 3, up to week 6.
                    Dim SeetDate As Integer = 7 - youbi + 1
                    For I = 1 To Date.DaysInMonth(ynen, mtuki)
                        If I <= SeetDate Then
                            j = 1
                        ElseIf I > SeetDate And I <= SeetDate + 7 Then
                            j = 2
                        ElseIf I > SeetDate + 7 And I <= SeetDate + 14 Then
                            j = 3
                        ElseIf I > SeetDate + 14 And I <= SeetDate + 21 Then
                            j = 4
                        ElseIf I > SeetDate + 21 And I <= SeetDate + 28 Then
                            j = 5
                        ElseIf I > SeetDate + 28 And I <= SeetDate + 35 Then
                            j = 6
                        End If
                        Calendarday = DateSerial(ynen, mtuki, I)
                        PrintPageIndentStart = GetPrintPageIndentWidth(I, OneDayWidth, PrintPageIndentStart) + X
                        PrintPageIndentHeight = GetPrintPageIndentHeight(I)
                        For T1 As Integer = 1 To stringLen
                            ChrYoubi = Mid(hyoziyobi(TeikeiIndex), T1, 1)
                            youbi = IIf(ChrYoubi = "日", 1, IIf(ChrYoubi = "月", 2, IIf(ChrYoubi = "火", 3, IIf(ChrYoubi = "水", 4, IIf(ChrYoubi = "木", 5, IIf(ChrYoubi = "金", 6, 7))))))
                            For T2 As Integer = 0 To UBound(Hzysyu, 1)   '1から6週なら6回ループする
                                ' Hzysyu items are strings compared with the integer j through VB
                                ' conversion. A day matches when its week is listed and its
                                ' weekday equals the current letter's.
                                If Hzysyu(T2) = j And youbi = Weekday(DateSerial(ynen, mtuki, Calendarday.Day), vbSunday) Then ''表示月
                                    CheckPlus(I) = 1
                                    ToPrint = hyozitext(TeikeiIndex) ''表示文字列
                                    Label3.Text = siwakeCount(Calendarday.Day) & "　" & ToPrint ''Print幅を求める(枠サイズ-50%)
                                    If Label3.Width > OneDayWidth Then ToPrint = GetPrintString(OneDayWidth)
                                    Label3.Text = hyozitext(TeikeiIndex)
                                    PrintSagyoWidth = Label3.Width
                                    e.Graphics.DrawString(ToPrint, Fint, Brushcolor, PrintPageIndentStart + 2 + MoziLength(Calendarday.Day), Y + OneDayheight * (PrintPageIndentHeight - 1) + 列タイトル高 + 2) ''1 Pj一行減らす
                                    siwakeCount(I) = ToPrint
                                    MoziLength(I) += PrintSagyoWidth + 20
                                End If
                            Next
                        Next
                    Next
                End If '
                ' Nth-weekday rule, applied alongside any week-number rule: hyoziyobinumber "2"
                ' with hyoziyobi "火" prints on the second Tuesday.
                If hyoziyobinumber(TeikeiIndex) <> Nothing Then ''第何曜日表示が設定されている場合
                    Dim DayNum As Array = Split(hyoziyobinumber(TeikeiIndex), ",", -1, CompareMethod.Binary)
                    stringLen = Len(hyoziyobi(TeikeiIndex))
                    For T2 As Integer = 0 To UBound(DayNum, 1)
                        For T0 As Integer = 1 To stringLen
                            I = 0
                            ChrYoubi = Mid(hyoziyobi(TeikeiIndex), T0, 1)
                            youbi = IIf(ChrYoubi = "日", 1, IIf(ChrYoubi = "月", 2, IIf(ChrYoubi = "火", 3, IIf(ChrYoubi = "水", 4, IIf(ChrYoubi = "木", 5, IIf(ChrYoubi = "金", 6, 7))))))
                            For T3 As Integer = 1 To Date.DaysInMonth(ynen, mtuki)
                                If youbi = Weekday(DateSerial(ynen, mtuki, T3), vbSunday) Then ''表示月
                                    I += 1
                                    ' A number beyond the occurrences in the month, such as 5 for
                                    ' a weekday that appears four times, matches no day.
                                    If I = DayNum(T2) Then
                                        Calendarday = DateSerial(ynen, mtuki, T3)
                                        PrintPageIndentStart = GetPrintPageIndentWidth(T3, OneDayWidth, PrintPageIndentStart) + X
                                        PrintPageIndentHeight = GetPrintPageIndentHeight(T3)
                                        CheckPlus(T3) = 1
                                        ToPrint = hyozitext(TeikeiIndex) ''表示文字列
                                        Label3.Text = siwakeCount(T3) & "　" & ToPrint ''Print幅を求める(枠サイズ-50%)
                                        If Label3.Width > OneDayWidth Then ToPrint = GetPrintString(OneDayWidth)
                                        Label3.Text = hyozitext(TeikeiIndex)
                                        PrintSagyoWidth = Label3.Width
                                        e.Graphics.DrawString(ToPrint, Fint, Brushcolor, PrintPageIndentStart + 2 + MoziLength(Calendarday.Day), Y + OneDayheight * (PrintPageIndentHeight - 1) + 列タイトル高 + 2) ''1 Pj一行減らす
                                        siwakeCount(T3) = ToPrint
                                        MoziLength(T3) += PrintSagyoWidth + 20
                                    End If
                                End If
                            Next
                        Next
                    Next
                End If
            End If '
        Next
' Yearly entries appear once a year, on the month and day of 年表示起点日, from that date on.
NenTeikeiDataPrint:
        ''''''''''''''''''''''''
        ''年間指定項目の印刷''''
        ''''''''''''''''''''''''
        ReDim 年ymd(Date.DaysInMonth(ynen, mtuki))
        ' 年ymd is freshly zeroed and only read as an x offset, so yearly entries start at the
        ' cell's left edge.
        For N = 1 To WP3bas.年定型データ数
            If 年定型FntName(N) = Nothing Or 年定型FntSize(N) = Nothing Then
                年定型FntName(N) = "ＭＳ Ｐ明朝" : 年定型FntSize(N) = 9 ''フォント設定関係の確認定義
                年定型FntStyle(N) = FontStyle.Regular : 年定型FntColor(N) = Color.DarkGreen
            End If
            Fint = New Font(年定型FntName(N), 年定型FntSize(N), 年定型FntStyle(N))
            Brushcolor = New SolidBrush(年定型FntColor(N))
            If 年定型表示終了日(N) = Nothing Then
                EndDate = DateSerial(2100, 12, 31)
            Else
                EndDate = DateValue(年定型表示終了日(N))
            End If
            ' The start date's day is put into the printed month. If that day exceeds the month
            ' length, DateSerial rolls over (31 in a 30-day month gives the next month's 1st) and
            ' the upper-bound test rejects it.
            HalabDate = DateSerial(ynen, mtuki, 年表示起点日(N).Day) ''当該月の年間指定日の一般作業
            ' Prints only in the start date's month, on or after the start date, and strictly
            ' before EndDate.
            If HalabDate >= 年表示起点日(N) AndAlso mtuki = 年表示起点日(N).Month AndAlso HalabDate <= PrintDateSeet.AddDays(Date.DaysInMonth(ynen, mtuki) - 1) AndAlso HalabDate < EndDate Then
                Calendarday = HalabDate ''月表示の設定
                PrintPageIndentStart = GetPrintPageIndentWidth(Calendarday.Day, OneDayWidth, PrintPageIndentStart) + X
                PrintPageIndentHeight = GetPrintPageIndentHeight(Calendarday.Day)
                CheckPlus(Calendarday.Day) += 1
                ' Whole years since the start year, e.g. 3 when printing three years later; passed
                ' to Get年TargetString with the entry number N.
                TukibetuDataIndex = ynen - 年表示起点日(N).Year
                ToPrint = 月別表示カレンダー.Get年TargetString(N, TukibetuDataIndex)
                Label3.Text = siwakeCount(Calendarday.Day) & "　" & ToPrint
                If Label3.Width > OneDayWidth Then ToPrint = GetPrintString(OneDayWidth)
                Label3.Text = ToPrint
                PrintSagyoWidth = Label3.Width
                e.Graphics.DrawString(ToPrint, Fint, Brushes.Black, PrintPageIndentStart + 2 + 年ymd(Calendarday.Day), Y + OneDayheight * (PrintPageIndentHeight - 1) + 列タイトル高 + (CheckPlus(Calendarday.Day) - 1) * 13 + 2)
            End If
        Next
' Project tasks: for each project in EntryPJIndex, its name may be printed on its implementation
' date, then each task on its own date.
TukibetuDataChkSkip:
        ''''''''''''''''''''''''
        ''月別データの印刷'''''
        ''''''''''''''''''''''''
        For TukibetuDataIndex = 1 To UBound(EntryPJIndex, 1)
            PJIndex = EntryPJIndex(TukibetuDataIndex)
            ' With PJgotoColor off, each project's colour and style are overwritten with black,
            ' regular in PJFontArry3/4, so the change outlasts this print.
            If PJgotoColor = False Then
                PJFontArry3(PJIndex) = Color.Black : PJFontArry4(PJIndex) = FontStyle.Regular
            End If
            Fint = New Font(PJFontArry1(PJIndex), PJFontArry2(PJIndex), PJFontArry4(PJIndex))
            Brushcolor = New SolidBrush(PJFontArry3(PJIndex))
            Label3.Font = Fint
            PrintSagyoHeight = 0
            ''１ＰＪ名のみの表示は廃止　'月間実施日印字(新規でも入力日でもなく、作業当日を表示)
            For T1 As Integer = 1 To WP3bas.PjSiwakeDatasu(PJIndex)
                ' Tasks with "*" in the scheduled date or a Del or Kill status are skipped. The
                ' name check runs only at T1 = 1, so if the first task is skipped the project name
                ' is not printed.
                If InStr(wp3Sagyoyoteibi(WP3bas.PjSiwakeData(PJIndex, T1)), "*") > 0 Or WP3bas.WP3DelKill(WP3bas.PjSiwakeData(PJIndex, T1)) = "Del" Or WP3bas.WP3DelKill(WP3bas.PjSiwakeData(PJIndex, T1)) = "Kill" Then Continue For
                If WP3bas.実施日表示無し = False Or WP3bas.実施日表示無し = Nothing Then
                    ' When 実施日表示無し is False, the first task's pass prints the project name, taken
                    ' from task 1 and marked ◎, in the cell of PjZissibi.
                    If T1 = 1 Then
                        ''１ＰＪ名のみの表示は廃止　'月間実施日印字(新規でも入力日でもなく、作業当日を表示)
                        HalabDate = DateValue(PjZissibi(PJIndex))
                        ' From the 1st inclusive to the next month's 1st exclusive.
                        If HalabDate >= PrintDateSeet AndAlso
                           HalabDate < PrintDateSeet.AddDays(Date.DaysInMonth(ynen, mtuki)) Then
                            Calendarday = DateValue(PjZissibi(PJIndex)) ''月表示の設定
                            PrintPageIndentStart = GetPrintPageIndentWidth(Calendarday.Day, OneDayWidth, PrintPageIndentStart) + X
                            PrintPageIndentHeight = GetPrintPageIndentHeight(Calendarday.Day)
                            CheckPlus(Calendarday.Day) += 1
                            ' Once CheckPlus passes maxplus, this and every later entry for the
                            ' day is counted but not drawn.
                            If CheckPlus(Calendarday.Day) <= maxplus AndAlso CheckPlus(Calendarday.Day) > 0 Then
                                ToPrint = WP3bas.wp3Project(WP3bas.PjSiwakeData(PJIndex, 1))
                                PrintSagyoHeight = 2 ''行パラメーター高
                                Label3.Text = ToPrint
                                If Label3.Width > OneDayWidth Then ToPrint = GetPrintString(OneDayWidth)
                                e.Graphics.DrawString("◎" & ToPrint, Fint, Brushcolor, PrintPageIndentStart + 2, Y + OneDayheight * (PrintPageIndentHeight - 1) + 列タイトル高 + (CheckPlus(Calendarday.Day) - 1) * 13 + PrintSagyoHeight)
                            End If
                        End If
                    End If
                End If
                PjtukiDateSansyou = WP3bas.PjSiwakeData(PJIndex, T1)
                ' With a processed date (wp3Syoribi), its first 10 characters are parsed as the
                ' task's date; otherwise the scheduled date is used.
                If wp3Syoribi(PjtukiDateSansyou) = "" Then
                    Sagyoyoteibi = DateValue(WP3bas.wp3Sagyoyoteibi(PjtukiDateSansyou))
                Else
                    Sagyoyoteibi = DateValue(Mid(WP3bas.wp3Syoribi(PjtukiDateSansyou), 1, 10))
                End If
                If Sagyoyoteibi >= PrintDateSeet AndAlso
                    Sagyoyoteibi <= PrintDateSeet.AddDays(Date.DaysInMonth(ynen, mtuki) - 1) Then
                    Calendarday = Sagyoyoteibi ''月表示の設定
                    PrintPageIndentStart = GetPrintPageIndentWidth(Calendarday.Day, OneDayWidth, PrintPageIndentStart) + X
                    PrintPageIndentHeight = GetPrintPageIndentHeight(Calendarday.Day)
                    CheckPlus(Calendarday.Day) += 1
                    If CheckPlus(Calendarday.Day) <= maxplus AndAlso CheckPlus(Calendarday.Day) > 0 Then
                        ToPrint = wp3Sagyo(PjSiwakeData(PJIndex, T1)) ''作業項目を表示　　　　
                        If CheckPlus(Calendarday.Day) = 1 Then ''１ＰＪ名のみの表示は廃止　'月間実施日印字(新規でも入力日でもなく、作業当日を表示)
                            PrintSagyoHeight = 2 ''行パラメーター高
                        Else
                            PrintSagyoHeight = 1 ''行パラメーター高
                        End If
                        Label3.Text = ToPrint
                        If Label3.Width > OneDayWidth Then ToPrint = GetPrintString(OneDayWidth)
                        e.Graphics.DrawString(ToPrint, Fint, Brushcolor, PrintPageIndentStart + 2, Y + OneDayheight * (PrintPageIndentHeight - 1) + 列タイトル高 + (CheckPlus(Calendarday.Day) - 1) * 13 + PrintSagyoHeight)
                    End If
                End If
            Next
        Next
MemoPrint: ''月別Memo項目の印刷
        ' With Memoprint off, control jumps past the memos and also past e.Graphics.Dispose.
        If Memoprint = False Then GoTo TeikeiDataPrintEnd
        Dim MoziRetuFit As Font, MemoFont As Font, MemoBrush As Brush
        MoziRetuFit = New Font(TukigotoMemoFontName, TukigotoMemoFontSize, TukigotoMemoFontStyle)
        youbi = Weekday(DateSerial(ynen, mtuki, 1), vbSunday) ''その月１日の曜日番号代入
        ' Label3 measures with the common memo font, even for memos that have their own font.
        Label3.Font = TukigotoMemoFont
        For I = 1 To Tukigotomemolabelsu
            Brushcolor = New SolidBrush(TukigotoMemoTextFontColor(I))
            If Trim(TukigotoMemoText(I)) = "" Or Trim(TukigotoMemoText(I)) = Nothing Then Continue For
            ' The memo's date is built from its stored year, month and day, and only memos in the
            ' printed month pass.
            HalabDate = DateSerial(TukigotoMemoYear(I), TukigotoMemoMonth(I), TukigotoMemoDay(I))  ''メモまたはカレンダー日付の比較
            If HalabDate >= PrintDateSeet AndAlso HalabDate <= DateAdd(DateInterval.Day, Date.DaysInMonth(ynen, mtuki) - 1, PrintDateSeet) Then
                Calendarday = DateSerial(ynen, mtuki, TukigotoMemoDay(I))
                PrintPageIndentStart = GetPrintPageIndentWidth(Calendarday.Day, OneDayWidth, PrintPageIndentStart) + X
                PrintPageIndentHeight = GetPrintPageIndentHeight(Calendarday.Day)
                CheckPlus(Calendarday.Day) += 1
                If CheckPlus(Calendarday.Day) <= maxplus AndAlso CheckPlus(Calendarday.Day) > 0 Then
                    ToPrint = TukigotoMemoText(I)
                    If CheckPlus(Calendarday.Day) = 1 Then ''１ＰＪ名のみの表示は廃止　'月間実施日印字(新規でも入力日でもなく、作業当日を表示)
                        PrintSagyoHeight = 2 ''行パラメーター高
                    Else
                        PrintSagyoHeight = 1 ''行パラメーター高
                    End If
                    Label3.Text = ToPrint
                    If Label3.Width > OneDayWidth Then ToPrint = GetPrintString(OneDayWidth)
                    ' From here to On Error GoTo 0, a failing statement, such as building a font
                    ' from stored name and size, is passed over and execution goes on with the
                    ' next one.
                    On Error Resume Next
                    If TukigotoMemoTextFontName(I) = Nothing Then
                        MemoFont = New Font(TukigotoMemoFontName, TukigotoMemoFontSize, TukigotoMemoFontStyle)
                    Else
                        MemoFont = New Font(TukigotoMemoTextFontName(I), TukigotoMemoTextFontSize(I), TukigotoMemoTextFontStyle(I))
                    End If
                    ' A colour with alpha 0, as an unset Color has, falls back to the common memo
                    ' colour.
                    If TukigotoMemoTextFontColor(I).A = 0 Then
                        MemoBrush = New SolidBrush(TukigotoMemoFontColor)
                    Else
                        MemoBrush = New SolidBrush(TukigotoMemoTextFontColor(I))
                    End If
                    e.Graphics.DrawString(ToPrint, MemoFont, MemoBrush, PrintPageIndentStart + 2, Y + OneDayheight * (PrintPageIndentHeight - 1) + 列タイトル高 + (CheckPlus(Calendarday.Day) - 1) * 13 + PrintSagyoHeight)
                End If
            End If
        Next
        On Error GoTo 0
        ' Runs only on the path that goes through the memo section.
        e.Graphics.Dispose()
TeikeiDataPrintEnd:
        ' Reached on every path except the early exit when a NumericUpDown is 0.
        PrintDocument1.Dispose()
    End Sub
#End Region
End Class

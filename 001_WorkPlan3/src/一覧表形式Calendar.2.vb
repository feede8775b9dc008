' Draws one month as a list-style calendar in PictureBox1: days run down three columns (1–10,
' 11–20, and 21 to the month's end), and each row holds a day number, a weekday and a content
' strip. The drawing goes onto two fresh bitmaps. The background bitmap gets the grid, weekend and
' today shading, routine items, yearly items, project tasks, monthly memos and marker icons. The
' overlay bitmap gets only a blue frame around WP3bas.TargetYMDserial. When WP3bas.Clickday is set
' and MemoCopyMove is empty, only the overlay is replaced, so the existing background stays. Each
' day's entries stack in 13-pixel lines counted in PJkankeigyosu, so the drawing stages must keep
' their order. Label3 serves as a measuring tool for text width throughout.
Partial Public Class 一覧表形式Calendar
    Inherits System.Windows.Forms.Form

    Private Sub 一覧表示()

        ynen = Convert.ToInt32(Me.NumericUpDown1.Value)
        mtuki = Convert.ToInt32(Me.NumericUpDown2.Value)

        NumericUpDown1.Visible = True
        NumericUpDown2.Visible = True


        ynen = Convert.ToInt32(NumericUpDown1.Value)
        mtuki = Convert.ToInt32(NumericUpDown2.Value)
        ' Button1 is hidden while the current year and month are shown. Any other month shows it
        ' and sets YMChange, which is cleared again once the content drawing starts.
        If (NumericUpDown1.Value = Date.Today.Year) And (NumericUpDown2.Value = Date.Today.Month) Then
            Button1.Visible = False
        Else
            Button1.Visible = True
            YMChange = True
        End If
        Me.Label1.Visible = True
        Me.Label2.Visible = True
        Me.Button5.Visible = False
        Me.Button2.Visible = False
        Me.Button3.Visible = False

        Me.Button4.Text = "２週間表示へ"

        With PictureBox1
            .Left = 8
            .Width = Me.Width - 30
            .Top = 53
            .Height = Me.Height - MenuStrip1.Height - PictureBox1.Top - 列タイトル高
        End With


        Dim FntDA10 As New Font("ＭＳ Ｐ明朝", 10, FontStyle.Bold)

        Dim bmp As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim g As Graphics = Graphics.FromImage(bmp)
        Dim bsum As Integer

        ' Used only for the overlay frame that marks the target day.
        Dim P2 As New Pen(Color.Blue, 3)


        ' Each of the three columns is a 72-pixel strip (36 for the day number, 36 for the
        ' weekday) plus OneDayWidth of content, and 30 + 186 = 216 = 3 × 72. Example: a
        ' 816-pixel-wide box gives (816 − 216) / 3 = 200, so the columns start at x = 0, 272 and
        ' 544.
        OneDayWidth = (PictureBox1.Width - 30 - 186) / 3
        列タイトル高 = 20
        TextBox1.Width = OneDayWidth
        ' Columns 1 and 2 always hold ten days. A 31-day month needs an eleventh row for day 31 in
        ' column 3, so the height is split into 11 rows and 10 separator lines instead of 10 rows
        ' and 9 lines.
        If Date.DaysInMonth(ynen, mtuki) < 31 Then
            OneDayheight = (PictureBox1.Height - 列タイトル高) / 10
            bsum = 9
        Else
            OneDayheight = (PictureBox1.Height - 列タイトル高) / 11
            bsum = 10
        End If

        Dim PFnt As Brush
        Dim Pstyle As FontStyle
        Dim SyukuOneLine As Double
        Dim thisweekday As Integer
        Dim LineString As String


        ' The number of 13-pixel text lines that fit in one day row. Example: OneDayheight 52
        ' gives 4. Entries beyond this count are counted but not drawn, and the day gets the
        ' "more" image at the end.
        SyukuOneLine = Int(OneDayheight / 13)
        ' The overlay bitmap is always built, even when the background is kept, so a click on
        ' another day only moves the frame.
        Dim bmp2 As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim g2 As Graphics = Graphics.FromImage(bmp2)

        Dim LNo, RNo, Mday As Integer
        Mday = WP3bas.TargetYMDserial.Day
        ' The frame is drawn only when the target date falls in the displayed year and month.
        ' Otherwise RNo stays 0, and the test before DrawRectangle skips it.
        If ynen = WP3bas.TargetYMDserial.Year And mtuki = WP3bas.TargetYMDserial.Month Then
            If Mday > 0 AndAlso Mday < 11 Then
                LNo = 0
                RNo = 列タイトル高 + OneDayheight * (Mday - 1)
                ' In the 30-day branches the explicit row 9 gives the same value as the general
                ' formula (Mday − 1 = 9 or Mday − 11 = 9). For day 31 the result is row 10, the
                ' eleventh row that exists only in 31-day months.
                If Date.DaysInMonth(ynen, mtuki) = 30 Then
                    If Mday = 10 Then
                        RNo = 列タイトル高 + OneDayheight * 9
                    End If
                ElseIf Date.DaysInMonth(ynen, mtuki) = 31 Then
                End If
            ElseIf Mday > 10 And Mday < 21 Then
                LNo = OneDayWidth + 72
                RNo = 列タイトル高 + OneDayheight * (Mday - 10 - 1)
                If Date.DaysInMonth(ynen, mtuki) = 30 Then
                    If Mday = 20 Then
                        RNo = 列タイトル高 + OneDayheight * 9
                    End If
                ElseIf Date.DaysInMonth(ynen, mtuki) = 31 Then
                End If
            ElseIf Mday > 20 Then
                LNo = OneDayWidth * 2 + 144
                RNo = 列タイトル高 + OneDayheight * (Mday - 20 - 1)
                If Date.DaysInMonth(ynen, mtuki) = 30 Then
                    If Mday = 30 Then
                        RNo = 列タイトル高 + OneDayheight * 9
                    End If
                ElseIf Date.DaysInMonth(ynen, mtuki) = 31 Then
                    If Mday = 31 Then
                        RNo = 列タイトル高 + OneDayheight * 10
                    End If
                End If
            End If
        End If
        ' A computed RNo is never below 列タイトル高, so a zero here means the target date is not in
        ' this month.
        If RNo <> 0 Then
            g2.DrawRectangle(P2, LNo, RNo, OneDayWidth + 72 - 2, OneDayheight)
        End If

        ' A plain day click with no memo copy or move in progress throws away the new background
        ' bitmap. PictureBox1 then keeps its current background and only the overlay below is
        ' swapped.
        If WP3bas.Clickday = True And MemoCopyMove = "" Then
            g.Dispose()
            bmp.Dispose()

        Else

            '-------Kaisen-1---------------------------------
            g.DrawLine(Pens.Black, 1, 列タイトル高, PictureBox1.Width - 2, 列タイトル高)
            ' Draws bsum lines under the header line, one at the bottom of each day row except the
            ' last.
            For i = 1 To bsum 'Horizon
                g.DrawLine(Pens.Black, 1, 列タイトル高 + OneDayheight * i, PictureBox1.Width - 2, 列タイトル高 + OneDayheight * i)
            Next
            '----------------------------------------------------------------------------------------------------------------
            For d = 1 To Date.DaysInMonth(ynen, mtuki)

                ' Here LNo and RNo are pixel origins of the day's cell. Example with OneDayWidth
                ' 200 and OneDayheight 50: day 14 is in column 2 at x = 272, and its top is at y =
                ' 20 + 50 × 3 = 170.
                If d < 11 Then
                    LNo = 0
                    RNo = 列タイトル高 + OneDayheight * (d - 1)

                ElseIf d > 10 And d < 21 Then
                    LNo = 72 + OneDayWidth
                    RNo = 列タイトル高 + OneDayheight * (d - 10 - 1)

                ElseIf d > 20 Then
                    LNo = OneDayWidth * 2 + 144
                    RNo = 列タイトル高 + OneDayheight * (d - 20 - 1)

                End If
                ' Today's shading takes priority over the Sunday (1) and Saturday (7) colours. The
                ' fill starts one pixel inside the cell so the grid lines stay visible.
                If DateSerial(ynen, mtuki, d) = Date.Today Then
                    g.FillRectangle(Brushes.LightYellow, LNo + 1, RNo + 1, 70 + OneDayWidth, OneDayheight - 1)
                ElseIf Weekday(DateSerial(ynen, mtuki, d), FirstDayOfWeek.Sunday) = 1 Then
                    g.FillRectangle(Brushes.MistyRose, LNo + 1, RNo + 1, 70 + OneDayWidth, OneDayheight - 1)
                ElseIf Weekday(DateSerial(ynen, mtuki, d), FirstDayOfWeek.Sunday) = 7 Then
                    g.FillRectangle(Brushes.AntiqueWhite, LNo + 1, RNo + 1, 70 + OneDayWidth, OneDayheight - 1)
                End If

                ' Two nested BlueViolet rectangles give the picture a double outer frame.
                g.DrawRectangle(Pens.BlueViolet, 0, 0, PictureBox1.Width - 1, PictureBox1.Height - 1)
                g.DrawRectangle(Pens.BlueViolet, 1, 1, PictureBox1.Width - 3, PictureBox1.Height - 3)

                ' From here LNo is the column's x offset and RNo is the 1-based row inside the
                ' column, not pixels. The text positions below use OneDayheight × (RNo − 1).
                If d < 11 Then
                    LNo = 0
                    RNo = d
                ElseIf d > 10 And d < 21 Then
                    LNo = 72 + OneDayWidth
                    RNo = d - 10
                ElseIf d > 20 Then
                    LNo = (72 + OneDayWidth) * 2
                    RNo = d - 20
                End If
                '日づけ印字---------------------------
                Using DayFnt As New Font("ＭＳ Ｐ明朝", 10, FontStyle.Regular)
                    ' Days 1–9 get a leading space so they line up under two-digit numbers. Days
                    ' 1–10 are always in column 1, so their x is fixed at 13.
                    If d < 10 Then
                        g.DrawString(" " & d, DayFnt, Brushes.Black, 13, 列タイトル高 + OneDayheight * (d - 1) + OneDayheight / 2 - 3)
                    ElseIf d = 10 Then
                        g.DrawString(d, DayFnt, Brushes.Black, 13, 列タイトル高 + OneDayheight * (d - 1) + OneDayheight / 2 - 3)
                    Else
                        g.DrawString(Format(d, "##"), DayFnt, Brushes.Black, 12 + LNo, 列タイトル高 + OneDayheight * (RNo - 1) + OneDayheight / 2 - 3)
                    End If
                End Using


                thisweekday = Weekday(DateSerial(ynen, mtuki, d), FirstDayOfWeek.Sunday)
                ' Weekday returns 1 (Sunday) to 7 (Saturday) here, so each day maps to one of the
                ' seven weekday characters.
                LineString = IIf(thisweekday = 1, "日", IIf(thisweekday = 2, "月", IIf(thisweekday = 3, "火", IIf(thisweekday = 4, "水", IIf(thisweekday = 5, "木", IIf(thisweekday = 6, "金", IIf(thisweekday = 7, "土", 0)))))))

                ' Sunday is red bold and Saturday navy bold. Every other weekday is black regular.
                If thisweekday = 1 Then
                    PFnt = Brushes.Red
                    Pstyle = FontStyle.Bold
                ElseIf thisweekday = 7 Then
                    PFnt = Brushes.Navy
                    Pstyle = FontStyle.Bold
                Else
                    PFnt = Brushes.Black
                    Pstyle = FontStyle.Regular
                End If
                Using WeekFnt As New Font("ＭＳ Ｐ明朝", 10, Pstyle)
                    g.DrawString(LineString, WeekFnt, PFnt, 49 + LNo, 列タイトル高 + OneDayheight * (RNo - 1) + OneDayheight / 2 - 3)
                End Using


            Next
            Dim KeisenNo As Integer
            KeisenNo = 0
            For k = 1 To 3
                g.DrawLine(Pens.Black, 36 + KeisenNo, 0, 36 + KeisenNo, PictureBox1.Height)
                KeisenNo = KeisenNo + 36
                g.DrawLine(Pens.Black, 36 + KeisenNo, 0, 36 + KeisenNo, PictureBox1.Height)
                If k < 3 Then       '２段目の罫線
                    g.DrawLine(Pens.Black, 36 + KeisenNo + OneDayWidth, 0, 36 + KeisenNo + OneDayWidth, PictureBox1.Height)
                    g.DrawLine(Pens.Black, 36 + KeisenNo + OneDayWidth - 2, 0, 36 + KeisenNo + OneDayWidth - 2, PictureBox1.Height)
                    KeisenNo = KeisenNo + OneDayWidth + 36
                End If
            Next

            ' Column headings repeat every OneDayWidth + 72 pixels, matching the column starts.
            For f = 1 To 3
                g.DrawString("日", FntDA10, Brushes.Black, (OneDayWidth + 72) * (f - 1) + 9, 5)
                g.DrawString("曜", FntDA10, Brushes.Black, (OneDayWidth + 72) * (f - 1) + 36 + 9, 5)
                g.DrawString("作業内容&メモ等", FntDA10, Brushes.Black, (OneDayWidth + 72) * (f - 1) + 36 + 50, 5)
            Next
            If NumericUpDown1.Value = 0 Or NumericUpDown2.Value = 0 Then Exit Sub

            ' GetTukiPjsu runs only when the list's last item is not selected. Further down, that
            ' same selection sends control straight to the memo stage, so the project stage is
            ' skipped too.
            If GroupSelectList.GetSelected(GroupSelectList.Items.Count - 1) = False Then
                GetTukiPjsu()   'その月のプロジェクト数を求める
            End If

            Dim TargetYMD As Date
            Dim ShuSTday As Date

            Dim IndexNo As Integer
            Dim SHoukou As Integer

            SHoukou = Weekday(DateSerial(ynen, mtuki, 1), FirstDayOfWeek.Sunday)
            ' ShuSTday stays the 1st of the month, because Date.AddDays returns a new value that
            ' is not stored. The later windows from ShuSTday to ShuSTday plus the days in the
            ' month therefore cover exactly the displayed month.
            ShuSTday = DateSerial(ynen, mtuki, 1)
            ShuSTday.AddDays(-SHoukou + 1)

            ' Per-day count of text lines already used (index 1–31). Routine, yearly, project and
            ' memo drawing all read and advance it so each stacks below the previous.
            ReDim PJkankeigyosu(31)

            ' Per-day arrays indexed by day number. PJnumbers is the running x offset for routine
            ' labels placed side by side on the first line, and Projectchks holds the last routine
            ' label drawn on that day.
            Dim PJnumbers(DateTime.DaysInMonth(ynen, mtuki)) As Integer
            Dim Projectchks(DateTime.DaysInMonth(ynen, mtuki)) As String
            Dim ProjectChk2 As String = Nothing
            Dim Modori3 As Integer

            YMChange = False
            Dim TVal As Integer
            Dim PJname As Integer
            Dim CFntDirection As Color
            ' "Only Memo" skips routine, yearly and project drawing and goes straight to the
            ' monthly memos.
            If GroupSelectList.SelectedItem = "Only Memo" Then GoTo MemoLavel

            If WP3bas.定型データ表示 Then

                If WP3bas.定型データ数 <> 0 Then
                    For T = 1 To WP3bas.定型データ数
                        Dim hyouzituki As Array
                        ' hyozituki lists months as text, for example "4,10". For mtuki 4,
                        ' Array.IndexOf finds "4" and the entry qualifies.
                        hyouzituki = Split(WP3bas.hyozituki(T), ",")
                        Dim yokigenyotei As Date
                        Dim yokigenyotei2 As Date
                        ' A missing start or end date becomes 1900-01-01 or 2100-12-31, so an open
                        ' end never excludes a month.
                        If WP3bas.表示開始日(T) = Nothing Then
                            yokigenyotei = DateSerial(1900, 1, 1)
                        Else
                            yokigenyotei = DateValue(WP3bas.表示開始日(T))
                        End If

                        If WP3bas.表示終了日(T) = Nothing Then
                            yokigenyotei2 = DateSerial(2100, 12, 31)
                        Else
                            yokigenyotei2 = DateValue(WP3bas.表示終了日(T))
                        End If

                        ' An entry with no month list or with "毎月" is shown in every month, and
                        ' its date range is not checked. An entry with a month list needs the
                        ' month listed and the whole month inside its start and end dates.
                        If WP3bas.hyozituki(T) = Nothing Or WP3bas.hyozituki(T) = "毎月" Or _
                        ((WP3bas.hyozituki(T) <> Nothing Or WP3bas.hyozituki(T) <> "") AndAlso Array.IndexOf(hyouzituki, CStr(mtuki)) >= 0 AndAlso _
                        DateSerial(ynen, mtuki, 1) >= yokigenyotei AndAlso DateSerial(ynen, mtuki, Date.DaysInMonth(ynen, mtuki)) <= yokigenyotei2 _
                        ) Then

                            ' Label3 measures text: after its Text is set, its Width is compared
                            ' with OneDayWidth to decide whether GetPrintString must replace the
                            ' label.
                            Label3.Width = 0
                            ' A missing font name or zero size resets all four font settings to MS
                            ' P Mincho 9 regular dark green. The defaults are written back into
                            ' the WP3bas arrays, so they persist.
                            If WP3bas.定型FntName(T) = Nothing Or WP3bas.定型FntSize(T) = 0 Then
                                WP3bas.定型FntName(T) = "ＭＳ Ｐ明朝"
                                WP3bas.定型FntSize(T) = 9
                                WP3bas.定型FntStyle(T) = FontStyle.Regular
                                WP3bas.定型FntColor(T) = Color.DarkGreen
                            End If
                            Dim teikeiFont As New Font(WP3bas.定型FntName(T), WP3bas.定型FntSize(T), WP3bas.定型FntStyle(T))

                            ' Three placement modes: explicit day numbers in hyozibi, weekly
                            ' weekdays when hyozisyu contains "毎週", or else week numbers in
                            ' hyozisyu and/or nth weekdays in hyoziyobinumber, which can both
                            ' apply.
                            If WP3bas.hyozibi(T) <> Nothing Then
                                Dim Syoribi As Array
                                Syoribi = Split(WP3bas.hyozibi(T), ",")
                                For ShoriSu = 0 To UBound(Syoribi, 1)
                                    ' Day numbers past the month's end are skipped. For example,
                                    ' "31" in a 30-day month draws nothing.
                                    If CInt(Syoribi(ShoriSu)) > Date.DaysInMonth(ynen, mtuki) Then Continue For
                                    TargetYMD = DateSerial(ynen, mtuki, Syoribi(ShoriSu))
                                    Calendarday = TargetYMD
                                    ' LNo and RNo come from GetIndentWidth and GetIndentheight for
                                    ' the date. The drawing below uses RNo as a 1-based row index.
                                    LNo = GetIndentWidth(Calendarday, OneDayWidth, LNo)  '索引処理
                                    RNo = GetIndentheight(Calendarday, RNo)   '索引処理
                                    PJkankeigyosu(Calendarday.Day) = 1
                                    Dim Projectlabel As String
                                    Projectlabel = WP3bas.hyozitext(T)

                                    ' The width check covers the previous label on this day plus
                                    ' the new one. The full-width Text is then restored so
                                    ' Label3.Width drives the x advance by the label alone.
                                    Label3.Text = Projectchks(Calendarday.Day) & "　" & Projectlabel
                                    If Label3.Width > OneDayWidth Then
                                        Projectlabel = GetPrintString(OneDayWidth)
                                    End If
                                    Label3.Text = WP3bas.hyozitext(T)

                                    TextRenderer.DrawText(g, Projectlabel, teikeiFont, New Point(LNo + 2 + PJnumbers(Calendarday.Day), OneDayheight * (RNo - 1) + 列タイトル高 + 2 + (PJkankeigyosu(Calendarday.Day) - 1) * 13), WP3bas.定型FntColor(T))
                                    Projectchks(Calendarday.Day) = Projectlabel

                                    ' The next routine label on this day starts 20 pixels after
                                    ' this one's measured width.
                                    PJnumbers(Calendarday.Day) = PJnumbers(Calendarday.Day) + Label3.Width + 20
                                Next

                            ElseIf InStr(WP3bas.hyozisyu(T), "毎週") > 0 Then
                                ' SHoukou is the weekday of the 1st again (1 = Sunday), the same
                                ' value as before. The week-number mode below relies on it.
                                SHoukou = Weekday(DateSerial(ynen, mtuki, 1), FirstDayOfWeek.Sunday)
                                For hr = 1 To Len(WP3bas.hyoziyobi(T))
                                    For NitiSu = 1 To (DateTime.DaysInMonth(ynen, mtuki))
                                        Dim YobiSyurui As String = Mid(WP3bas.hyoziyobi(T), hr, 1)
                                        ' Each character of hyoziyobi is one weekday, for example
                                        ' "月水" for Monday and Wednesday. Any character not in the
                                        ' list maps to 7 (Saturday).
                                        thisweekday = IIf(YobiSyurui = "日", 1, IIf(YobiSyurui = "月", 2, IIf(YobiSyurui = "火", 3, IIf(YobiSyurui = "水", 4, IIf(YobiSyurui = "木", 5, IIf(YobiSyurui = "金", 6, 7))))))
                                        If Weekday(DateSerial(ynen, mtuki, NitiSu), FirstDayOfWeek.Sunday) = thisweekday Then
                                            Calendarday = DateSerial(ynen, mtuki, NitiSu)
                                            LNo = GetIndentWidth(Calendarday, OneDayWidth, LNo)  '索引処理
                                            RNo = GetIndentheight(DateSerial(ynen, mtuki, NitiSu), RNo)   '索引処理
                                            PJkankeigyosu(Calendarday.Day) = 1
                                            Dim Projectlabel As String
                                            Projectlabel = WP3bas.hyozitext(T)

                                            Label3.Text = Projectchks(NitiSu) & "　" & Projectlabel
                                            If Label3.Width > OneDayWidth Then
                                                Projectlabel = GetPrintString(OneDayWidth)
                                            End If
                                            Label3.Text = WP3bas.hyozitext(T)

                                            TextRenderer.DrawText(g, Projectlabel, teikeiFont, New Point(LNo + 2 + PJnumbers(Calendarday.Day), OneDayheight * (RNo - 1) + 列タイトル高 + 2), WP3bas.定型FntColor(T))
                                            Projectchks(NitiSu) = Projectlabel
                                            PJnumbers(NitiSu) = PJnumbers(NitiSu) + Label3.Width + 20
                                        End If
                                    Next
                                Next
                            Else
                                If WP3bas.hyozisyu(T) <> "" Then
                                    Dim YobiLenHani As Integer = Len(WP3bas.hyoziyobi(T))
                                    Dim YobiSyurui As String
                                    Dim YobiSuu As Array = Split(WP3bas.hyozisyu(T), ",")
                                    ' SuuIchiNi is the number of days in the month's first
                                    ' Sunday-to-Saturday week, and Modori3 numbers the week rows.
                                    ' Example: a month starting on Wednesday (SHoukou 4) gives
                                    ' week 1 = days 1–4, week 2 = days 5–11, week 3 = days 12–18.
                                    Dim SuuIchiNi As Integer = 7 - SHoukou + 1
                                    For NitiSu = 1 To (Date.DaysInMonth(ynen, mtuki))
                                        If NitiSu <= SuuIchiNi Then
                                            'Modori3候補①
                                            Modori3 = 1
                                        ElseIf NitiSu > SuuIchiNi And NitiSu <= SuuIchiNi + 7 Then
                                            Modori3 = 2
                                        ElseIf NitiSu > SuuIchiNi + 7 And NitiSu <= SuuIchiNi + 14 Then
                                            Modori3 = 3
                                        ElseIf NitiSu > SuuIchiNi + 14 And NitiSu <= SuuIchiNi + 21 Then
                                            Modori3 = 4
                                        ElseIf NitiSu > SuuIchiNi + 21 And NitiSu <= SuuIchiNi + 28 Then
                                            Modori3 = 5
                                        ElseIf NitiSu > SuuIchiNi + 28 And NitiSu <= SuuIchiNi + 35 Then
                                            Modori3 = 6
                                        End If

                                        Calendarday = DateSerial(ynen, mtuki, NitiSu)
                                        LNo = GetIndentWidth(Calendarday, OneDayWidth, LNo)  '索引処理
                                        RNo = GetIndentheight(DateSerial(ynen, mtuki, NitiSu), RNo)   '索引処理


                                        For LenNo = 1 To YobiLenHani
                                            YobiSyurui = Mid(WP3bas.hyoziyobi(T), LenNo, 1)
                                            thisweekday = IIf(YobiSyurui = "日", 1, IIf(YobiSyurui = "月", 2, IIf(YobiSyurui = "火", 3, IIf(YobiSyurui = "水", 4, IIf(YobiSyurui = "木", 5, IIf(YobiSyurui = "金", 6, 7))))))
                                            For Herabsu = 0 To UBound(YobiSuu, 1)
                                                ' Draws when the day's week row is listed in
                                                ' hyozisyu and its weekday is listed in hyoziyobi.
                                                ' Example: "2" with "火" is the Tuesday in the second
                                                ' calendar row, which can be the month's first
                                                ' Tuesday.
                                                If YobiSuu(Herabsu) = Modori3 And thisweekday = Weekday(DateSerial(ynen, mtuki, NitiSu), FirstDayOfWeek.Sunday) Then
                                                    PJkankeigyosu(Calendarday.Day) = 1

                                                    Dim Projectlabel As String
                                                    Projectlabel = WP3bas.hyozitext(T)

                                                    Label3.Text = Projectchks(NitiSu) & "　" & Projectlabel
                                                    If Label3.Width > OneDayWidth Then
                                                        Projectlabel = GetPrintString(OneDayWidth)
                                                    End If
                                                    Label3.Text = WP3bas.hyozitext(T)

                                                    TextRenderer.DrawText(g, Projectlabel, teikeiFont, New Point(LNo + 2 + PJnumbers(NitiSu), OneDayheight * (RNo - 1) + 列タイトル高 + 2), WP3bas.定型FntColor(T))
                                                    Projectchks(NitiSu) = Projectlabel
                                                    PJnumbers(NitiSu) = PJnumbers(NitiSu) + Label3.Width + 20
                                                End If
                                            Next
                                        Next

                                    Next
                                End If

                                ' This mode counts occurrences of the weekday instead of week
                                ' rows. Example: in a month starting on Wednesday the Mondays are
                                ' 6, 13 and 20, so "3" with "月" lands on day 20, while week-row 3
                                ' would give day 13.
                                If WP3bas.hyoziyobinumber(T) <> Nothing Then '第３週
                                    Dim YobiLenHani As Integer = Len(WP3bas.hyoziyobi(T))
                                    Dim YobiSyurui As String
                                    Dim DaySu As Integer
                                    Dim YobiSuu As Array = Split(WP3bas.hyoziyobinumber(T), ",")
                                    For Herabsu = 0 To UBound(YobiSuu, 1)
                                        For LenNo = 1 To YobiLenHani
                                            DaySu = 0
                                            YobiSyurui = Mid(WP3bas.hyoziyobi(T), LenNo, 1)
                                            thisweekday = IIf(YobiSyurui = "日", 1, IIf(YobiSyurui = "月", 2, IIf(YobiSyurui = "火", 3, IIf(YobiSyurui = "水", 4, IIf(YobiSyurui = "木", 5, IIf(YobiSyurui = "金", 6, 7))))))

                                            ' DaySu restarts for every listed number and every
                                            ' weekday character, so each pair scans the whole
                                            ' month.
                                            For NitiSu = 1 To (DateTime.DaysInMonth(ynen, mtuki))
                                                If thisweekday = Weekday(DateSerial(ynen, mtuki, NitiSu), FirstDayOfWeek.Sunday) Then
                                                    DaySu = DaySu + 1
                                                    If DaySu = YobiSuu(Herabsu) Then

                                                        Calendarday = DateSerial(ynen, mtuki, NitiSu)
                                                        LNo = GetIndentWidth(Calendarday, OneDayWidth, LNo)  '索引処理
                                                        RNo = GetIndentheight(DateSerial(ynen, mtuki, NitiSu), RNo)   '索引処理
                                                        PJkankeigyosu(Calendarday.Day) = 1

                                                        Dim Projectlabel As String
                                                        Projectlabel = WP3bas.hyozitext(T)

                                                        Label3.Text = Projectchks(NitiSu) & "　" & Projectlabel
                                                        If Label3.Width > OneDayWidth Then
                                                            Projectlabel = GetPrintString(OneDayWidth)
                                                        End If
                                                        Label3.Text = WP3bas.hyozitext(T)

                                                        TextRenderer.DrawText(g, Projectlabel, teikeiFont, New Point(LNo + 2 + PJnumbers(Calendarday.Day), OneDayheight * (RNo - 1) + 列タイトル高 + 2), WP3bas.定型FntColor(T))
                                                        Projectchks(NitiSu) = Projectlabel
                                                        PJnumbers(NitiSu) = PJnumbers(NitiSu) + Label3.Width + 20
                                                    End If
                                                End If
                                            Next
                                        Next
                                    Next
                                End If
                            End If

                        End If

                    Next T
                End If
                '年定型

                For T = 1 To WP3bas.年定型データ数
                    ' The same default-font rule as for routine items, written back to the yearly
                    ' arrays.
                    If WP3bas.年定型FntName(T) = Nothing Or WP3bas.年定型FntSize(T) = 0 Then
                        WP3bas.年定型FntName(T) = "ＭＳ Ｐ明朝"
                        WP3bas.年定型FntSize(T) = 9
                        WP3bas.年定型FntStyle(T) = FontStyle.Regular
                        WP3bas.年定型FntColor(T) = Color.DarkGreen
                    End If

                    Dim YteikeiFont = New Font(WP3bas.年定型FntName(T), WP3bas.年定型FntSize(T), WP3bas.年定型FntStyle(T))
                    Dim ENDday As Date
                    If WP3bas.年定型表示終了日(T) = Nothing Then
                        ENDday = DateSerial(2100, 12, 31)
                    Else
                        ENDday = DateValue(WP3bas.年定型表示終了日(T))
                    End If

                    ' The anchor's day is projected into the displayed year. DateSerial rolls an
                    ' overflowing day forward, for example the 31st in a 30-day month becomes the
                    ' 1st of the next month, and the range test below then rejects it.
                    TargetYMD = DateSerial(ynen, mtuki, WP3bas.年表示起点日(T).Day)     'その日がその月にあればカレンダーに書出　年例では表示させる
                    If (TargetYMD >= WP3bas.年表示起点日(T)) AndAlso (mtuki = WP3bas.年表示起点日(T).Month) _
                        AndAlso (TargetYMD <= ShuSTday.AddDays(DateTime.DaysInMonth(ynen, mtuki) - 1)) AndAlso (TargetYMD < ENDday) Then

                        Calendarday = TargetYMD
                        LNo = GetIndentWidth(Calendarday, OneDayWidth, LNo)  '索引処理
                        RNo = GetIndentheight(Calendarday, RNo)   '索引処理
                        ' Yearly items add a line, so several on one day stack vertically rather
                        ' than side by side.
                        PJkankeigyosu(Calendarday.Day) += 1
                        ' The number of years since the anchor date, handed to Get年TargetString
                        ' along with the item number.
                        Dim Yoffset2 As Integer = ynen - WP3bas.年表示起点日(T).Year

                        Dim TargetPrjString = 月別表示カレンダー.Get年TargetString(T, Yoffset2)
                        Label3.Text = Projectchks(Calendarday.Day) & "　" & TargetPrjString
                        If Label3.Width > OneDayWidth Then
                            TargetPrjString = GetPrintString(OneDayWidth)
                        End If
                        Label3.Text = TargetPrjString

                        Dim YOffset As Integer = 1  '開始行
                        'プロジェクトを書く処理-----月計メモ貼りより上の段
                        TextRenderer.DrawText(g, TargetPrjString, YteikeiFont, New Point(LNo + 2, OneDayheight * (RNo - 1) + 列タイトル高 + YOffset + (PJkankeigyosu(Calendarday.Day) - 1) * 13), WP3bas.年定型FntColor(T))

                    End If
                Next T

                ' With the last list item selected, the project stage is skipped and only memos
                ' follow.
                If GroupSelectList.GetSelected(GroupSelectList.Items.Count - 1) = True Then GoTo MemoLavel
            End If

            Dim Sourcecnt As Integer = 0
            ProjectChk2 = Nothing

            ' Walks each entered project, then each task listed for it in PjSiwakeData.
            For PJname = 1 To UBound(WP3bas.EntryPJIndex, 1)
                TVal = WP3bas.EntryPJIndex(PJname)
                ' With PJgotoColor off, every project draws in black. Its style is forced to
                ' Regular in WP3bas.PJFontArry4, so the change persists.
                If WP3bas.PJgotoColor = False Then
                    CFntDirection = Color.Black
                    WP3bas.PJFontArry4(TVal) = FontStyle.Regular
                Else
                    CFntDirection = WP3bas.PJFontArry3(TVal)
                End If

                Dim PJFont As Font = New Font(WP3bas.PJFontArry1(TVal), WP3bas.PJFontArry2(TVal), WP3bas.PJFontArry4(TVal))
                Label3.Font = PJFont
                For IndexNo = 1 To WP3bas.PjSiwakeDatasu(TVal)
                    ' Tasks whose planned date contains "*" or that are marked "Del" or "Kill" are
                    ' left out.
                    If InStr(WP3bas.wp3Sagyoyoteibi(WP3bas.PjSiwakeData(TVal, IndexNo)), "*", CompareMethod.Binary) > 0 Or WP3bas.WP3DelKill(WP3bas.PjSiwakeData(TVal, IndexNo)) = "Del" Or WP3bas.WP3DelKill(WP3bas.PjSiwakeData(TVal, IndexNo)) = "Kill" Then
                        ' * はワイルドカード
                    Else
                        ' Before the first task of a project, the project name is drawn with "◎"
                        ' on its PjZissibi date, unless 実施日表示無し is set.
                        If WP3bas.実施日表示無し = False AndAlso IndexNo = 1 Then
                            TargetYMD = DateValue(WP3bas.PjZissibi(TVal))       'その日がその月にあればカレンダーに書出
                            If (TargetYMD >= ShuSTday) AndAlso (TargetYMD < ShuSTday.AddDays(DateTime.DaysInMonth(ynen, mtuki))) Then
                                Calendarday = DateValue(WP3bas.PjZissibi(TVal))
                                LNo = GetIndentWidth(Calendarday, OneDayWidth, LNo)  '索引処理
                                RNo = GetIndentheight(Calendarday, RNo)   '索引処理
                                PJkankeigyosu(Calendarday.Day) += 1
                                ' The line count always grows, but text is drawn only while it
                                ' fits within SyukuOneLine lines. The overflow later shows the
                                ' "more" image.
                                If PJkankeigyosu(Calendarday.Day) <= SyukuOneLine AndAlso PJkankeigyosu(Calendarday.Day) > 0 Then
                                    Dim TargetPrjString = WP3bas.wp3Project(WP3bas.PjSiwakeData(TVal, 1))
                                    Label3.Text = TargetPrjString
                                    If Label3.Width > OneDayWidth Then
                                        TargetPrjString = GetPrintString(OneDayWidth)
                                    End If
                                    Sourcecnt = 2
                                    TextRenderer.DrawText(g, "◎" & TargetPrjString, PJFont, New Point(LNo + 2, OneDayheight * (RNo - 1) + 列タイトル高 + (PJkankeigyosu(Calendarday.Day) - 1) * 13 + Sourcecnt), CFntDirection)
                                End If
                            End If
                        End If
                        Dim katasi = WP3bas.PjSiwakeData(TVal, IndexNo)
                        ' The processed date (its first 10 characters) wins when present, and
                        ' otherwise the planned work date is used.
                        If Trim(WP3bas.wp3Syoribi(katasi)) = "" Then
                            TargetYMD = DateValue(WP3bas.wp3Sagyoyoteibi(katasi))     '処理日無ければ作業予定日を使用
                        Else
                            TargetYMD = DateValue(Mid(WP3bas.wp3Syoribi(katasi), 1, 10))          '処理日そうでなければ処理日をそのまま転記
                        End If


                        ' Only tasks dated inside the displayed month are counted and drawn.
                        If (TargetYMD >= ShuSTday) AndAlso (TargetYMD < ShuSTday.AddDays(DateTime.DaysInMonth(ynen, mtuki))) Then
                            Calendarday = TargetYMD
                            LNo = GetIndentWidth(Calendarday, OneDayWidth, LNo)  '索引処理
                            RNo = GetIndentheight(Calendarday, RNo)   '索引処理
                            PJkankeigyosu(Calendarday.Day) += 1

                            PJkankeigyosu(Calendarday.Day) = PJkankeigyosu(Calendarday.Day)

                            If PJkankeigyosu(Calendarday.Day) <= SyukuOneLine AndAlso PJkankeigyosu(Calendarday.Day) > 0 Then
                                Dim TargetPrjString = WP3bas.wp3Sagyo(WP3bas.PjSiwakeData(TVal, IndexNo))
                                Label3.Text = TargetPrjString
                                If Label3.Width > OneDayWidth Then
                                    TargetPrjString = GetPrintString(OneDayWidth)
                                End If

                                If PJkankeigyosu(Calendarday.Day) = 1 Then
                                    Sourcecnt = 2
                                Else
                                    Sourcecnt = 1
                                End If
                                ' Marked tasks get a 13-pixel yellow band behind their text,
                                ' spanning the content strip less 4 pixels.
                                If WP3bas.wp3MarkOnOff(katasi) = True Then
                                    g.FillRectangle(Brushes.Yellow, LNo + 2, OneDayheight * (RNo - 1) + 列タイトル高 + (PJkankeigyosu(Calendarday.Day) - 1) * 13 + Sourcecnt, OneDayWidth - 4, 13)
                                End If
                                TextRenderer.DrawText(g, TargetPrjString, PJFont, New Point(LNo + 2, OneDayheight * (RNo - 1) + 列タイトル高 + (PJkankeigyosu(Calendarday.Day) - 1) * 13 + Sourcecnt), CFntDirection)
                            End If
                        End If
                    End If
                Next IndexNo
            Next PJname


MemoLavel:

            thisweekday = Weekday(DateSerial(ynen, mtuki, 1), FirstDayOfWeek.Sunday)

            ' Per-day memo counts (index 1–31). SitaMemoSuu is the total line number a memo lands
            ' on after that day's routine, yearly and project lines.
            Dim TukigotoMemokozu(31) As Integer

            Dim SitaMemoSuu(31) As Integer
            Label3.Font = WP3bas.TukigotoMemoFont
            For IndexNo = 1 To WP3bas.Tukigotomemolabelsu
                ' Blank memos are skipped entirely and neither counted nor iconed.
                If Trim(WP3bas.TukigotoMemoText(IndexNo)) = "" Or Trim(WP3bas.TukigotoMemoText(IndexNo)) = Nothing Then
                Else

                    TargetYMD = DateSerial(WP3bas.TukigotoMemoYear(IndexNo), WP3bas.TukigotoMemoMonth(IndexNo), WP3bas.TukigotoMemoDay(IndexNo))   'その日がその月にあればカレンダーに書出
                    If (TargetYMD >= ShuSTday) AndAlso (TargetYMD < ShuSTday.AddDays(DateTime.DaysInMonth(ynen, mtuki))) Then
                        ' The memo's date already passed the month check, so rebuilding it from
                        ' ynen and mtuki gives the same day.
                        Calendarday = DateSerial(ynen, mtuki, WP3bas.TukigotoMemoDay(IndexNo))
                        LNo = GetIndentWidth(Calendarday, OneDayWidth, LNo)  '索引処理
                        RNo = GetIndentheight(Calendarday, RNo)   '索引処理
                        TukigotoMemokozu(Calendarday.Day) += 1
                        日毎メモIndex(Calendarday.Day, TukigotoMemokozu(Calendarday.Day)) = IndexNo
                        SitaMemoSuu(Calendarday.Day) = PJkankeigyosu(Calendarday.Day) + TukigotoMemokozu(Calendarday.Day) '日明細数プロジェクト数+メモ数
                        If SitaMemoSuu(Calendarday.Day) <= SyukuOneLine AndAlso SitaMemoSuu(Calendarday.Day) > 0 Then
                            Dim TargetPrjString = WP3bas.TukigotoMemoText(IndexNo)
                            Label3.Text = TargetPrjString
                            If Label3.Width > OneDayWidth Then
                                TargetPrjString = GetPrintString(OneDayWidth)
                            End If
                            ' As with tasks, the nudge is 2 pixels only when the memo is on the
                            ' day's first line.
                            If SitaMemoSuu(Calendarday.Day) = 1 Then
                                Sourcecnt = 2       'プロジェクト+メモの場合のTextRendererへの引数vertical用
                            Else
                                Sourcecnt = 1
                            End If
                            Dim MemoFont As Font
                            ' A memo without its own font name uses the shared monthly-memo font.
                            If WP3bas.TukigotoMemoTextFontName(IndexNo) = Nothing Then  'フォント指定がなかったら
                                MemoFont = New Font(WP3bas.TukigotoMemoFontName, WP3bas.TukigotoMemoFontSize, WP3bas.TukigotoMemoFontStyle)
                            Else
                                MemoFont = New Font(WP3bas.TukigotoMemoTextFontName(IndexNo), WP3bas.TukigotoMemoTextFontSize(IndexNo), WP3bas.TukigotoMemoTextFontStyle(IndexNo))
                            End If
                            Dim MemoColor As Color
                            ' A colour with alpha 0 counts as unset. It is replaced by the shared
                            ' memo colour, which is stored back into the memo's entry.
                            If WP3bas.TukigotoMemoTextFontColor(IndexNo).A = 0 Then
                                MemoColor = Color.FromArgb(WP3bas.TukigotoMemoFontColor.A, WP3bas.TukigotoMemoFontColor.R, WP3bas.TukigotoMemoFontColor.G, WP3bas.TukigotoMemoFontColor.B)
                                WP3bas.TukigotoMemoTextFontColor(IndexNo) = MemoColor
                            Else
                                MemoColor = WP3bas.TukigotoMemoTextFontColor(IndexNo)
                            End If

                            TextRenderer.DrawText(g, TargetPrjString, MemoFont,
                                              New Point(LNo + 2, OneDayheight * (RNo - 1) + 列タイトル高 + (SitaMemoSuu(Calendarday.Day) - 1) * 13 + Sourcecnt), MemoColor)
                        End If
                    End If
                End If
            Next

            ' Second pass over every day to place marker images 55 pixels left of LNo, within the
            ' label strip.
            For m = 1 To Date.DaysInMonth(ynen, mtuki)
                Calendarday = DateSerial(ynen, mtuki, m)
                LNo = GetIndentWidth(Calendarday, OneDayWidth, LNo)  '索引処理
                RNo = GetIndentheight(Calendarday, RNo)   '索引処理
                SitaMemoSuu(m) = PJkankeigyosu(m) + TukigotoMemokozu(m)
                If TukigotoMemokozu(m) > 0 Then
                    ' The memo icon sits at the top of any day that has at least one memo.
                    g.DrawIcon(MemoAriImg, LNo - 55, OneDayheight * (RNo - 1) + 列タイトル高 + 2)
                End If
                If SitaMemoSuu(m) > SyukuOneLine Then
                    ' The "more" image sits 16 pixels above the row's bottom when the day's lines
                    ' exceed what fits.
                    g.DrawImage(MottoHyoziari, LNo - 55, OneDayheight * RNo + 列タイトル高 - 16)
                End If
            Next

            On Error GoTo 0

            ' The finished background replaces the old one, and the previous image is disposed
            ' only after PictureBox1 no longer holds it.
            g.Dispose()
            Dim oldBg As Image = PictureBox1.BackgroundImage
            PictureBox1.BackgroundImage = bmp
            If oldBg IsNot Nothing Then oldBg.Dispose()
        End If

        ' The overlay is swapped the same way in both branches, so the target-day frame is always
        ' current.
        g2.Dispose()
        Dim oldImg As Image = PictureBox1.Image
        PictureBox1.Image = bmp2
        If oldImg IsNot Nothing Then oldImg.Dispose()

        firstload = False
        WP3bas.Clickday = False       '月が変わったのでスイッチオフ　1月31日表示後２月を選択すると２月３０日３１日が表示されるため。

        ' Button1 visibility is set again after drawing, with the same rule as at the start.
        If (NumericUpDown1.Value = Date.Today.Year) And (NumericUpDown2.Value = Date.Today.Month) Then
            Button1.Visible = False
        Else
            Button1.Visible = True
        End If
        Me.Visible = True
    End Sub

End Class

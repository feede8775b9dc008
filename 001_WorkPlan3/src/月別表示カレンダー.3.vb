' Redraws the whole month view for the year in NumericUpDown1 and the month in NumericUpDown2. A
' six-by-seven day grid is painted into bitmap B, which becomes PictureBox4's background, and the
' outline of the selected day goes on a separate overlay bitmap, which becomes its foreground
' image. Each cell is then filled with 定型 entries, 年定型 entries, project rows and monthly memos.
' Scount counts the lines used in each cell, which caps what is drawn at Linesu and decides when
' an overflow arrow appears. Unless the last GroupSelectList item is selected, a day ruler, the
' project names and per-project period bars are then drawn into PictureBox1, PictureBox2 and
' PictureBox3. The labels IT, IZra and ITa skip stages, and the method ends by clearing Clickday
' and カレンダー描画省略 so the next call draws everything.
Partial Public Class 月別表示カレンダー
    Inherits Form

    ''' <summary>
    ''' Takes no arguments and reads and writes form-level state. Label6 is used throughout as a
    ''' measuring tool: it is given an entry's font and text, and its Width is then compared with
    ''' the cell width to decide whether the text must be shortened.
    ''' </summary>
    Private Sub カレンダー表示()
        ' bi, bj, bk and bl receive today's outline rectangle in the grid loop. They are only used
        ' when TargetYMDserial is today, and stay 0 if today is not one of the 42 cells.
        Dim bi As Integer
        Dim bj As Integer
        Dim bk As Integer
        Dim bl As Integer

        プロジェクト毎フォント指定ToolStripMenuItem.Enabled = True
        ' _jisekipein holds the project index taken from EntryPJIndex. _pjsuu is the project count
        ' that sizes PictureBox2.
        Dim _jisekipein As Integer
        Dim _pjsuu As Integer
        '   ****************************************
        '   ************** カレンダー描画 ************
        '   ****************************************
        If GroupSelectList.GetSelected(GroupSelectList.Items.Count - 1) = False Then
            ' The timeline panels are shown only while the last GroupSelectList item is not
            ' selected. With progress display on and fewer than 6 projects, PictureBox2 grows by
            ' 20 pixels per project plus one header row, so 3 projects give 80; otherwise it is
            ' fixed at 117.
            PictureBox1.Height = 26
            _pjsuu = GetTukiPjsu()
            If (TukibetuSintyokuHyozisutaio = True) AndAlso (_pjsuu < 6) Then
                PictureBox2.Height = 20 * (_pjsuu + 1)
            Else
                PictureBox2.Height = 117
            End If
        Else
            ' With the last item selected, the ruler and timeline panels collapse to height 0, and
            ' later jumps to IZra and ITa skip drawing them.
            _pjsuu = 0
            PictureBox1.Height = 0
            PictureBox2.Height = 0
        End If

        ' PictureBox3 and the scroll bar take PictureBox2's height so that project names and their
        ' bars stay on the same rows.
        PictureBox3.Height = PictureBox2.Height
        VScrollBar1.Height = PictureBox2.Height

        ' The grid sits 1 pixel below the timeline and takes the rest of the form height, less 40
        ' pixels.
        PictureBox4.Top = PictureBox2.Top + PictureBox2.Height + 1
        PictureBox4.Height = Me.Height - PictureBox2.Top - PictureBox2.Height - 40
        '   *************************************************************
        '   　　　　　ＰｉｃｔｕｒｅＢｏｘ４の背景を作る 
        '   *************************************************************
        Dim B As New Bitmap(PictureBox4.Width,
                            PictureBox4.Height)
        ' Everything drawn through GRPH lands in B, which is swapped in as
        ' PictureBox4.BackgroundImage near the end of the method.
        Dim GRPH As Graphics = Graphics.FromImage(B)

        Dim _nen As Integer = NumericUpDown1.Value　'年
        Dim _TukiMax As Integer = NumericUpDown2.Value　'月
        Dim _Calendar_W As Integer　'カレンダー幅　
        Dim _calendar_H As Integer　'カレンダー高さ　
        Dim sdate As Date
        Dim FirstD As Date
        Dim _firstYoubi As Integer
        Dim _daysuu As Integer
        Dim _Datekugiri As Integer
        Dim _dwork1 As Integer

        Dim Sday As Date
        Dim Eday As Date

        ' There are 7 columns and 6 rows, and 3 pixels are kept for the triple border drawn later.
        ' For example, a width of 703 gives (700)/7 = 100 pixels per column. The result is rounded
        ' to Integer on assignment.
        _Calendar_W = (PictureBox4.Width - 3) / 7
        _calendar_H = (PictureBox4.Height - 3) / 6

        ' Weekday with vbSunday returns 1 for Sunday through 7 for Saturday. FirstD is the 1st
        ' minus that number, so it is the day before the grid's first Sunday, and cell X is FirstD
        ' + X days. If the 1st is a Wednesday (4), FirstD is the previous Saturday, cell 1 is
        ' Sunday and cell 4 is the 1st.
        sdate = DateSerial(_nen, _TukiMax, 1)
        _firstYoubi = Weekday(sdate, vbSunday)
        FirstD = sdate.AddDays(-_firstYoubi)
        _daysuu = DateTime.DaysInMonth(_nen, _TukiMax)
        ' _Datekugiri is the 20-pixel row height used for each project line in PictureBox2 and
        ' PictureBox3, matching the 20 * (count + 1) sizing above.
        _Datekugiri = 20
        ' Linesu is later set to the number of 13-pixel text lines that fit under a cell's
        ' 20-pixel date header. A cell 100 pixels high gives Int(80/13) = 6 lines.
        Dim Linesu As Integer
        ' Mdd is the number of pixels per day on the timeline, with 42 day slots across
        ' PictureBox3. _tukiOffset shifts day d of the month to Mdd * d + _tukiOffset, which
        ' equals Mdd times its grid cell index. With Mdd 20 and the 1st on a Wednesday, the offset
        ' is 60 and day 10 sits at 260.
        Dim Mdd As Integer = (PictureBox3.Width / 42)
        Dim _tukiOffset As Integer = Mdd * (_firstYoubi - 1)
        Dim Mrec As Integer = Mdd
        Dim MDrec As Integer
        Dim drec As Integer

        ' MDrec is today's x position on the ruler. It is used only when the displayed month is
        ' the current month.
        MDrec = Mrec * Date.Today.Day + _tukiOffset

        '   ******************************************
        '   　　　　　　　　輪郭帯の設定

        Linesu = Int((_calendar_H - 20) / 13)
        ' wbmp is a second, transparent bitmap that holds only the blue outline of the target day.
        ' It becomes PictureBox4.Image, above the background.
        Dim wbmp As New Bitmap(PictureBox4.Width, PictureBox4.Height)
        Dim wGraph As Graphics = Graphics.FromImage(wbmp)

        Dim pw As New Pen(Color.Blue, 3)
        Dim _wbrush As Brush = Brushes.DeepSkyBlue
        Dim _wfont As New Font("ＭＳ Ｐ明朝", 10, FontStyle.Bold)

        Dim X As Integer = 1
        Dim Henkandate As Date

        Dim _w_youbi As Integer '曜日コード
        Dim _w_rec As Integer
        Dim _youbicode As Integer
        Dim flg As Integer


        ' Visits all 42 cells. _w_rec is the grid row from 1 to 6, so X = 8 gives row Int(7/7)+1 =
        ' 2, and _youbicode is the column.
        Do Until X > 42
            Henkandate = FirstD.AddDays(X)
            _w_rec = Int((X - 1) / 7) + 1
            _youbicode = Weekday(Henkandate, vbSunday)

            ' ************************************
            ' ********　★　「今日」に枠を表示　*******

            If Henkandate = Today Then
                ' The fill and outline sizes for today's cell differ by column. The Saturday
                ' outline width is whatever remains after six columns, so the rounding remainder
                ' of the column width is absorbed there. For a width of 705 with columns of 100,
                ' bk is 705 - 600 - 3 = 102.
                Select Case _youbicode
                    Case 1
                        '   左端セル
                        bi = (_Calendar_W * (_youbicode - 1)) + 1
                        bj = (_calendar_H * (_w_rec - 1)) + 1
                        bk = _Calendar_W - 2
                        bl = _calendar_H
                        GRPH.FillRectangle(Brushes.LightYellow,
                                           (_Calendar_W * (_youbicode - 1)) + 2, (_calendar_H * (_w_rec - 1)) + 2, _Calendar_W - 3, bl)
                    Case 7
                        '   右端セル
                        bi = (_Calendar_W * (_youbicode - 1)) + 1
                        bj = (_calendar_H * (_w_rec - 1)) + 1
                        bk = PictureBox4.Width - (_Calendar_W * 6) - 3
                        bl = _calendar_H
                        GRPH.FillRectangle(Brushes.LightYellow,
                                           (_Calendar_W * (_youbicode - 1)) + 1, (_calendar_H * (_w_rec - 1)) + 2, _Calendar_W, bl)
                    Case Else
                        '   左端でも右端のセルでも無い場合
                        bi = (_Calendar_W * (_youbicode - 1)) + 1
                        bj = (_calendar_H * (_w_rec - 1)) + 1
                        bk = _Calendar_W
                        bl = _calendar_H - 2
                        GRPH.FillRectangle(Brushes.LightYellow,
                                           (_Calendar_W * (_youbicode - 1)) + 1, (_calendar_H * (_w_rec - 1)) + 2, _Calendar_W - 2, bl)
                End Select
                ' In the top row, the outline is moved down one pixel and shortened by one so it
                ' stays inside the grid frame.
                If _w_rec = 1 Then
                    bj = bj + 1
                    bl = bl + (-1)
                End If
            End If

            '　ここまで

            ' *** 曜日によって文字色を変える  ****
            If _youbicode = 1 Then
                ' Sets the header colour: Sunday red, Saturday dark red, weekdays green.
                _wbrush = Brushes.Red
            ElseIf _youbicode = 7 Then
                _wbrush = Brushes.DarkRed
            Else
                _wbrush = Brushes.Green
            End If
            ' The header shows "MM/dd" and the weekday name, placed 20 pixels right and 5 pixels
            ' down from the cell's top-left corner, inside the 20-pixel band above the blue line
            ' drawn below.
            GRPH.DrawString(
           Format(Henkandate, "MM/dd") &
           "　 " & WeekdayName(_youbicode, False, FirstDayOfWeek.System),
           _wfont,
           _wbrush,
           20 + (_Calendar_W * (_youbicode - 1)),
           5 + (_calendar_H * (_w_rec - 1)))
            X = X + 1
        Loop

        '   水平線
        For X = 1 To 5
            ' Draws each of the five row boundaries as two parallel lines one pixel apart, which
            ' makes them two pixels thick.
            GRPH.DrawLine(Pens.DarkViolet, 0,
                          _calendar_H * X,
                          PictureBox4.Width - 3,
                          _calendar_H * X)
            GRPH.DrawLine(Pens.DarkViolet, 1,
                          _calendar_H * X + 1,
                          PictureBox4.Width - 4,
                          _calendar_H * X + 1)
        Next

        ' Marks the bottom of each row's 20-pixel header band. All entries are drawn below this
        ' line.
        For X = 0 To 5
            GRPH.DrawLine(Pens.MediumBlue, 0,
                          _calendar_H * X + 20,
                          PictureBox4.Width - 3,
                          _calendar_H * X + 20)
        Next

        '   垂直の背景ライン
        For X = 1 To 6
            ' Draws the six column boundaries over the full grid height.
            GRPH.DrawLine(Pens.DarkViolet, _Calendar_W * X, 0,
                          _Calendar_W * X, PictureBox4.Height)
        Next

        ' カレンダー描画省略（PJ登録文字数に関わらず、「カレンダー描画」変更は全リスト表示では指定無効
        '   *************************************
        '   ********  輪郭線の描画　　***********
        If カレンダー描画省略 = True Then
            '   カレンダー描画省略（PJ登録文字数に関わらず、「カレンダー描画」変更は全リスト表示では指定無効
        Else

            '   *************************************
            '   ★　今日の日付にカーソルをあわせて
            '   クリックした場合、
            '   リクエストにより描画一部省略　

            If TargetYMDserial = Today Then
                ' The target is today, so the outline reuses the rectangle computed in the grid
                ' loop. The new image is assigned before the old one is disposed, so the
                ' PictureBox never holds a disposed image.
                wGraph.DrawRectangle(pw, bi, bj, bk, bl)
                Dim _oldImg1 As Image = PictureBox4.Image
                PictureBox4.Image = wbmp
                If _oldImg1 IsNot Nothing Then _oldImg1.Dispose()
            Else
                ' Calendarday is the target's cell index, from 1 to 42. In this branch, _w_youbi
                ' and _youbicode are reused as the outline's x and y in pixels, not as weekday
                ' codes.
                Calendarday = DateDiff(DateInterval.Day, FirstD, TargetYMDserial, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
                _w_rec = Int((Calendarday - 1) / 7) + 1
                _w_youbi = ((Weekday(TargetYMDserial, vbSunday) - 1) * _Calendar_W)
                _youbicode = ((_w_rec - 1) * _calendar_H)
                Dim widsiz As Integer = _Calendar_W
                Dim hsizer As Integer = _calendar_H
                ' A Saturday outline takes the remaining width up to the right border. A Sunday
                ' outline starts at x = 1 and is 2 pixels narrower, so it does not cover the left
                ' frame.
                If Weekday(TargetYMDserial, vbSunday) = 7 Then
                    widsiz = PictureBox4.Width - (_Calendar_W * 6) - 2
                ElseIf Weekday(TargetYMDserial, vbSunday) = 1 Then
                    _w_youbi = 1
                    widsiz = _Calendar_W - 2
                End If
                ' A top-row outline starts at y = 1. A sixth-row outline stretches to 2 pixels
                ' above the bottom edge, because the last row also takes the height left over from
                ' rounding.
                If _w_rec = 1 Then
                    wGraph.DrawRectangle(pw, _w_youbi, 1, widsiz, hsizer - 1)
                ElseIf _w_rec = 6 Then
                    wGraph.DrawRectangle(pw, _w_youbi, _youbicode, widsiz, PictureBox4.Height - _youbicode - 2)
                Else
                    wGraph.DrawRectangle(pw, _w_youbi, _youbicode, widsiz, hsizer)
                End If

                Dim _oldImg2 As Image = PictureBox4.Image
                PictureBox4.Image = wbmp
                If _oldImg2 IsNot Nothing Then _oldImg2.Dispose()
                ' The overlay Graphics is finished here. ITa calls Dispose on it again, under On
                ' Error Resume Next.
                wGraph.Dispose()
                '   クリックにより色別表示データを設定した場合は
                '   クリック部の色別表示を消す。
                If Clickday = True And MemoCopyMove = "" Then
                    GRPH.Dispose()
                    B.Dispose()
                    GoTo ITa
                End If
            End If

            ' Three nested rectangles, inset by 0, 1 and 2 pixels, make the 3-pixel frame allowed
            ' for in the cell-size calculation.
            GRPH.DrawRectangle(Pens.DarkViolet, 0, 0,
                               PictureBox4.Width - 0, PictureBox4.Height - 0)

            GRPH.DrawRectangle(Pens.DarkViolet, 1, 1,
                               PictureBox4.Width - 2, PictureBox4.Height - 2)

            GRPH.DrawRectangle(Pens.DarkViolet, 2, 2,
                               PictureBox4.Width - 4, PictureBox4.Height - 4)
        End If

        ' *********************************************************
        '   ★　カレンダーに定型データおよび年定型データを表示
        ' *********************************************************
        ReDim PJkankeigyosu(42)
        ' The per-cell arrays run from 0 to 42 so that Calendarday values 1 to 42 can index them
        ' directly. 日毎メモIndex has memo slots 1 to 10 per cell, filled in the memo pass.
        ReDim 日毎メモIndex(42, 10)

        ' Scount is the number of lines used in each cell and sets the next entry's y: cell top +
        ' 20 + (Scount - 1) * 13 + 2. It is incremented before the Linesu check, so entries beyond
        ' the limit are still counted. vGyosu counts only memos per cell.
        Dim Scount(42) As Integer
        Dim vGyosu(42) As Integer　'表示件数カウンタ　
        Dim _motoLabel As String = Nothing
        Dim w_label As String = Nothing
        Dim SyumonLabel As String = Nothing
        Dim sArry As Array
        Dim sArry2 As Array
        Dim sign As String
        Dim t As Integer
        Dim pcolor As Color
        Dim call_gyoumu As Integer
        Dim _gyoumusu As Integer
        Dim _gyosu As Integer
        Dim _nensu As Integer
        Dim WTday2 As Date 'アレイデータの作業用日付データ
        Dim STday2 As Date

        ' STEP －１　定型データを表示する

        If GroupSelectList.GetSelected(GroupSelectList.Items.Count - 1) = True Then GoTo IZra
        ' With the last group item selected, everything up to the memos is skipped. With 定型データ表示
        ' off, only 定型 and 年定型 entries are skipped, and drawing resumes at the project entries.
        If 定型データ表示 = False Then GoTo IT

        If 定型データ数 > 0 AndAlso 定型データ表示 = True Then
            Dim sArry3 As Array

            For i1 As Integer = 1 To 定型データ数
                ' hyozituki is a comma-separated list of month numbers. sArry is searched for the
                ' current month as a string, so "3,9" matches when the month is 9.
                sArry = Split(hyozituki(i1), ",")
                ' An empty start or end date is replaced by 1900/1/1 or 2100/12/31, so a missing
                ' bound does not limit the range.
                If 表示開始日(i1) = Nothing Then
                    WTday2 = DateSerial(1900, 1, 1)
                Else
                    WTday2 = DateValue(表示開始日(i1))
                End If

                If 表示終了日(i1) = Nothing Then
                    STday2 = DateSerial(2100, 12, 31)
                Else
                    STday2 = DateValue(表示終了日(i1))
                End If

                Dim flg2 As Integer = 0

                ' An entry is shown when hyozituki is empty or "毎月", or when the month list
                ' contains this month and the whole 42-day grid lies inside the entry's range:
                ' FirstD after the start and FirstD + 42 on or before the end.
                If hyozituki(i1) = Nothing Or hyozituki(i1) = "毎月" Then flg2 = 1
                If hyozituki(i1) <> Nothing Or hyozituki(i1) <> "" Then
                    If Array.IndexOf(sArry, CStr(_TukiMax)) >= 0 Then
                        If FirstD > WTday2 Then
                            If FirstD.AddDays(42) <= STday2 Then
                                flg2 = 1
                            End If
                        End If
                    End If
                End If

                If flg2 = 1 Then
                    ' Missing font settings get defaults, and these are written back into the
                    ' arrays, so later redraws find them already set.
                    If 定型FntName(i1) = Nothing Or 定型FntSize(i1) = 0 Then
                        ' 設定されていない
                        定型FntName(i1) = "ＭＳ Ｐ明朝"
                        定型FntSize(i1) = 9
                        定型FntStyle(i1) = FontStyle.Regular
                        定型FntColor(i1) = Color.DarkGreen　'定型文カレンダー表示(F8)
                    End If

                    ' Label6 gets the same font as the drawn text, so its Width measures the text
                    ' as it will appear.
                    Dim winf As New Font(定型FntName(i1),
                                         定型FntSize(i1), 定型FntStyle(i1))
                    Label6.Font = winf

                    ' There are three placement modes. hyozibi lists days of the month; hyozisyu
                    ' containing 毎週 repeats the weekdays in hyoziyobi in every row; otherwise
                    ' hyozisyu and hyoziyobinumber pick particular weeks or the nth weekday.
                    If hyozibi(i1) <> Nothing Then

                        sArry2 = Split(hyozibi(i1), ",")
                        For j As Integer = 0 To UBound(sArry2)
                            ' Builds the date from year, month and the listed day. If the 1st is a
                            ' Wednesday, day 10 gives Calendarday 13, which is row Int(12/7)+1 =
                            ' 2, and the column comes from flg.
                            Sday = DateValue(_nen & "/" & _TukiMax & "/" & sArry2(j))

                            Calendarday = DateDiff(DateInterval.Day, FirstD, Sday,
                                                   FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
                            _w_rec = Int((Calendarday - 1) / 7) + 1

                            ' Both counters rise even when the entry will not be drawn, so an
                            ' overflowing cell still gets its overflow arrow in the memo pass.
                            Scount(Calendarday) += 1
                            PJkankeigyosu(Calendarday) += 1

                            flg = Weekday(DateSerial(_nen, _TukiMax, CInt(sArry2(j))), vbSunday)
                            w_label = hyozitext(i1)
                            Label6.Text = w_label
                            SyumonLabel = w_label
                            ' Text wider than a column is replaced by GetPrintString's result for
                            ' that width.
                            If Label6.Width > _Calendar_W Then
                                sign = "…"
                                t = w_label.Length
                                SyumonLabel = GetPrintString(_Calendar_W)
                            End If

                            ' Only the first Linesu entries of a cell are drawn. The third entry
                            ' in row 2 with cell height 100 is drawn at y = 100 + 20 + 26 + 2 =
                            ' 148.
                            If Scount(Calendarday) <= Linesu Then
                                If Scount(Calendarday) > 0 Then
                                    TextRenderer.DrawText(GRPH, SyumonLabel, winf,
                                                          New Point(_Calendar_W * (flg - 1) + 2,
                                                                    _calendar_H * (_w_rec - 1) + 20 +
                                                      (Scount(Calendarday) - 1) * 13 + 2),
                                                         定型FntColor(i1))
                                End If
                            End If

                        Next j

                    ElseIf InStr(hyozisyu(i1), "毎週") > 0 Then
                        Dim _cont As Integer
                        _cont = Len(hyoziyobi(i1))
                        For w_rec As Integer = 1 To 6
                            For k As Integer = 1 To _cont
                                w_label = Mid(hyoziyobi(i1), k, 1)
                                ' Maps a weekday character to its Sunday-based column, 1 to 7. Any
                                ' character not matched before 金 falls through to 7.
                                flg = IIf(w_label = "日", 1,
                                       IIf(w_label = "月", 2,
                                       IIf(w_label = "火", 3,
                                       IIf(w_label = "水", 4,
                                       IIf(w_label = "木", 5,
                                       IIf(w_label = "金", 6, 7))))))

                                ' The cell index is built directly from row and column, so every
                                ' row gets the entry, including days from the neighbouring months
                                ' that appear in the grid.
                                Calendarday = ((w_rec - 1) * 7) + flg
                                Scount(Calendarday) += 1
                                PJkankeigyosu(Calendarday) += 1

                                w_label = hyozitext(i1)

                                Label6.Text = w_label
                                SyumonLabel = w_label
                                If Label6.Width > _Calendar_W Then
                                    sign = "…"
                                    t = w_label.Length
                                    SyumonLabel = GetPrintString(_Calendar_W)
                                End If

                                If Scount(Calendarday) <= Linesu Then
                                    If Scount(Calendarday) > 0 Then
                                        TextRenderer.DrawText(GRPH, SyumonLabel, winf,
                                        New Point(_Calendar_W * (flg - 1) + 2,
                                        _calendar_H * (w_rec - 1) + 20 + (Scount(Calendarday) - 1) *
                                         13 + 2), 定型FntColor(i1))

                                    End If
                                End If
                            Next
                        Next
                    Else
                        ' From here on, runtime errors resume at the next statement until the On
                        ' Error GoTo 0 that follows the project font creation.
                        On Error Resume Next
                        If hyozisyu(i1) <> "" Then
                            Dim _cont As Integer
                            _cont = Len(hyoziyobi(i1))
                            sArry3 = Split(hyozisyu(i1), ",")
                            For j As Integer = 0 To UBound(sArry3)

                                _w_rec = Strings.Left(sArry3(j), InStr(sArry3(j), "月") + 1)

                                For k As Integer = 1 To _cont
                                    w_label = Mid(hyoziyobi(i1), k, 1)
                                    flg = IIf(w_label = "日", 1,
                                           IIf(w_label = "月", 2,
                                           IIf(w_label = "火", 3,
                                           IIf(w_label = "水", 4,
                                           IIf(w_label = "木", 5,
                                           IIf(w_label = "金", 6, 7))))))

                                    ' Uses the week row taken from this hyozisyu item together
                                    ' with each weekday column.
                                    Calendarday = ((_w_rec - 1) * 7) + flg
                                    Scount(Calendarday) += 1
                                    PJkankeigyosu(Calendarday) += 1

                                    w_label = hyozitext(i1)

                                    Label6.Text = w_label
                                    SyumonLabel = w_label
                                    If Label6.Width > _Calendar_W Then
                                        sign = "…"
                                        t = w_label.Length
                                        SyumonLabel = GetPrintString(_Calendar_W)
                                    End If

                                    If Scount(Calendarday) <= Linesu Then
                                        If Scount(Calendarday) > 0 Then
                                            TextRenderer.DrawText(GRPH, SyumonLabel, winf,
                                            New Point(_Calendar_W * (flg - 1) + 2,
                                            _calendar_H * (_w_rec - 1) + 20 + (Scount(Calendarday) - 1) *
                                            13 + 2), 定型FntColor(i1))

                                        End If
                                    End If
                                Next
                            Next
                        End If

                        ' 4 ****** 平月の第何曜か？

                        If hyoziyobinumber(i1) <> Nothing Then
                            Dim _cont As Integer
                            Dim _w_rec2 As Integer
                            _cont = Len(hyoziyobi(i1))

                            sArry3 = Split(hyoziyobinumber(i1), ",")
                            For j As Integer = 0 To UBound(sArry3)
                                For k As Integer = 1 To _cont
                                    ' _w_rec counts how many times the chosen weekday has appeared
                                    ' so far this month. When the count equals the requested n,
                                    ' that day is used. Tuesdays in a month starting on a
                                    ' Wednesday fall on the 7th and 14th, so n = 2 gives the 14th.
                                    _w_rec = 0 '曜日単位毎の第何週かを示す
                                    w_label = Mid(hyoziyobi(i1), k, 1)
                                    _w_youbi = IIf(w_label = "日", 1,
                                           IIf(w_label = "月", 2,
                                           IIf(w_label = "火", 3,
                                           IIf(w_label = "水", 4,
                                           IIf(w_label = "木", 5,
                                           IIf(w_label = "金", 6, 7))))))

                                    '当年当月の設定曜日の第何曜かを求める

                                    For _wy As Integer = 1 To DateTime.DaysInMonth(_nen, _TukiMax)
                                        _w_rec2 = Weekday(DateSerial(_nen, _TukiMax, _wy), vbSunday)
                                        If _w_youbi = _w_rec2 Then
                                            _w_rec = _w_rec + 1
                                            If _w_rec = sArry3(j) Then
                                                Sday = DateValue(_nen & "/" & _TukiMax & "/" & _wy)
                                                Calendarday = DateDiff(DateInterval.Day, FirstD, Sday,
                                             FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)

                                                ' _w_rec2 is reused here to hold the grid row of the
                                                ' matched day.
                                                _w_rec2 = Int((Calendarday - 1) / 7) + 1

                                                Scount(Calendarday) += 1
                                                PJkankeigyosu(Calendarday) += 1

                                                w_label = hyozitext(i1)

                                                Label6.Text = w_label
                                                SyumonLabel = w_label
                                                If Label6.Width > _Calendar_W Then
                                                    sign = "…"
                                                    t = w_label.Length
                                                    SyumonLabel = GetPrintString(_Calendar_W)
                                                End If

                                                If Scount(Calendarday) <= Linesu Then
                                                    If Scount(Calendarday) > 0 Then
                                                        ' The x position comes from the weekday column
                                                        ' _w_youbi, and the y position from the row just
                                                        ' computed.
                                                        TextRenderer.DrawText(GRPH, SyumonLabel, winf,
                                                New Point(_Calendar_W * (_w_youbi - 1) + 2,
                                                _calendar_H * (_w_rec2 - 1) + 20 +
                                                (Scount(Calendarday) - 1) * 13 + 2), 定型FntColor(i1))
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Next _wy
                                Next
                            Next
                        End If
                    End If

                End If

            Next i1
        End If

        ' 5　年定型表示

        For i As Integer = 1 To 年定型データ数
            ' 年定型の文字体
            If 年定型FntName(i) = Nothing Or 年定型FntSize(i) = 0 Then
                年定型FntName(i) = "ＭＳ Ｐ明朝"
                年定型FntSize(i) = 9
                年定型FntStyle(i) = FontStyle.Regular
                年定型FntColor(i) = Color.DarkGreen　'定型文カレンダー表示(F8)
            End If

            ' 年定型 entries recur once a year on the month and day of 年表示起点日.
            Dim winf As New Font(年定型FntName(i),
                年定型FntSize(i), 年定型FntStyle(i))
            Dim pbrush As Brush = New SolidBrush(年定型FntColor(i))
            Label6.Font = winf

            ' The grid of December can reach into January, and the grid of January can reach back
            ' into December. In those cases the year is moved forward or back. In a December view,
            ' an entry dated 1/3 is placed on 1/3 of the next year and shows if it falls within
            ' the trailing cells.
            If NumericUpDown2.Value = 12 Then
                If 年表示起点日(i).Month = 1 Then
                    WTday2 = DateSerial(NumericUpDown1.Value + 1, CInt(1),
                                        年表示起点日(i).Day)
                Else
                    WTday2 = DateSerial(NumericUpDown1.Value,
                                        年表示起点日(i).Month, 年表示起点日(i).Day)
                End If
            ElseIf NumericUpDown2.Value = 1 Then
                If 年表示起点日(i).Month = 12 Then
                    WTday2 = DateSerial(NumericUpDown1.Value - 1, 12, 年表示起点日(i).Day)
                Else
                    WTday2 = DateSerial(NumericUpDown1.Value,
                                        年表示起点日(i).Month, 年表示起点日(i).Day)
                End If

            Else
                WTday2 = DateSerial(NumericUpDown1.Value, 年表示起点日(i).Month, 年表示起点日(i).Day)
            End If

            ' The cell index is computed before the range checks and is used only after the date
            ' passes them.
            Calendarday = DateDiff(DateInterval.Day, FirstD, WTday2, FirstDayOfWeek.Sunday,
                                          FirstWeekOfYear.Jan1)

            If 年定型表示終了日(i) = Nothing Then
                STday2 = DateSerial(2100, 12, 31)
            Else
                STday2 = DateValue(年定型表示終了日(i))
            End If

            ' The entry is shown only if the date lies in the grid, is not before the origin date,
            ' and is strictly before the end date, which is 2100/12/31 when none is set.
            If WTday2 > FirstD Then
                If WTday2 <= FirstD.AddDays(42) Then
                    If WTday2 >= 年表示起点日(i) Then
                        If WTday2 < STday2 Then

                            flg = Weekday(WTday2, vbSunday)
                            Scount(Calendarday) += 1
                            _w_rec = Int((Calendarday - 1) / 7) + 1
                            ' _nensu is the number of whole calendar years since the origin.
                            ' Viewing May 2024 with an origin of 2020/5/1 gives 4, which is passed
                            ' to Get年TargetString.
                            _nensu = WTday2.Year - 年表示起点日(i).Year
                            Label6.Text = ""
                            w_label = Get年TargetString(i, _nensu)

                            Label6.Text = w_label
                            SyumonLabel = w_label
                            If Label6.Width > _Calendar_W Then
                                sign = "…"
                                t = w_label.Length
                                SyumonLabel = GetPrintString(_Calendar_W)
                            End If
                            PJkankeigyosu(Calendarday) += 1

                            If Scount(Calendarday) <= Linesu Then
                                If Scount(Calendarday) > 0 Then
                                    ' This y position has no +2, so these lines sit 2 pixels
                                    ' higher than other entries in the same slot.
                                    TextRenderer.DrawText(GRPH, SyumonLabel, winf,
                                    New Point(_Calendar_W * (flg - 1) + 2,
                                    _calendar_H * (_w_rec - 1) + 20 + (Scount(Calendarday) - 1) *
                                    13), 年定型FntColor(i))
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next i

        ' With "Only Memo" selected, project entries are skipped and only memos are drawn.
        If GroupSelectList.SelectedItem = "Only Memo" Then GoTo IZra
IT:

        '   PJ日報
        For j1 As Integer = 1 To UBound(EntryPJIndex)
            ' PjSiwakeData(project, n) gives the row index into the wp3 arrays for the project's
            ' n-th item. Item 1 supplies the group that is checked against the list selection.
            _jisekipein = EntryPJIndex(j1)
            call_gyoumu = PjSiwakeData(_jisekipein, 1)

            ' With per-project colouring off, text is black and the stored style is reset to
            ' Regular.
            If PJgotoColor = False Then
                pcolor = Color.Black
                PJFontArry4(_jisekipein) = FontStyle.Regular
            Else
                pcolor = PJFontArry3(_jisekipein)
            End If


            ' PJ文字体
            On Error Resume Next
            ' If the font cannot be built, f is left as Nothing under Resume Next. The later
            ' disposal checks for that.
            Dim f As New Font(PJFontArry1(_jisekipein),
                                 PJFontArry2(_jisekipein),
                                 PJFontArry4(_jisekipein))
            On Error GoTo 0
            Label6.Font = f

            ' The project is drawn only if its group is among the selected list items or "All
            ' Group" is selected.
            If GroupSelectList.SelectedItems.IndexOf(wp3group(call_gyoumu)) > -1 Or
               GroupSelectList.SelectedItem = "All Group"　Then


                _gyoumusu = PjSiwakeDatasu(_jisekipein)
                For gyoumuCount As Integer = 1 To _gyoumusu
                    ' Rows whose scheduled date contains "*", and rows marked Del or Kill, are
                    ' skipped entirely.
                    If InStr(wp3Sagyoyoteibi(PjSiwakeData(_jisekipein, gyoumuCount)), "*") > 0 Or
                        wp3DelKill(PjSiwakeData(_jisekipein, gyoumuCount)) = "Del" Or
                        wp3DelKill(PjSiwakeData(_jisekipein, gyoumuCount)) = "Kill" Then 'Riretu削除除き 2011/2/1

                        Continue For : End If

                    Calendarday = 0
                    Sday = Nothing
                    If 実施日表示無し = False Then
                        ' Only the first item puts the project's start-date entry in the grid,
                        ' prefixed with "◎". Later items show only their own dates.
                        If gyoumuCount = 1 Then

                            Sday = DateValue(PjZissibi(_jisekipein))
                            _w_youbi = Weekday(Sday, vbSunday)
                            '   本月内に同一PJが複数日で表示される場合、ひとつめの日付にのみマークがつく


                            If Sday > FirstD Then
                                ' The range check runs before Calendarday is computed, so the
                                ' counters are only indexed for dates inside the grid.
                                If Sday <= FirstD.AddDays(42) Then
                                    Calendarday = DateDiff(DateInterval.Day, FirstD, Sday,
                                            FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
                                    Scount(Calendarday) += 1

                                    If Scount(Calendarday) <= Linesu Then
                                        If Scount(Calendarday) > 0 Then

                                            _w_rec = Int((Calendarday - 1) / 7) + 1
                                            _motoLabel = wp3Project(PjSiwakeData(_jisekipein, 1))
                                            Label6.Text = _motoLabel
                                            If Label6.Width > _Calendar_W Then
                                                ' Shortens the project name one character per pass,
                                                ' adding an ellipsis, until Label6 reports it
                                                ' narrower than the cell. GetPrintString is then
                                                ' used if the result is still too wide.
                                                For Value As Integer = Len(_motoLabel) To 1 Step -1
                                                    Label6.Text = Mid(_motoLabel, 1, Value - 2) & "…"
                                                    If Label6.Width < _Calendar_W Then Exit For
                                                Next
                                            End If
                                            _motoLabel = Label6.Text

                                            w_label = _motoLabel
                                            Label6.Text = w_label
                                            SyumonLabel = w_label
                                            If Label6.Width > _Calendar_W Then
                                                sign = "…"
                                                t = w_label.Length
                                                SyumonLabel = GetPrintString(_Calendar_W)
                                            End If

                                            '   黄色マーキング
                                            If wp3MarkOnOff(call_gyoumu) = True Then GRPH.FillRectangle(Brushes.Yellow,
                            _Calendar_W * (_w_youbi - 1) + 2, _calendar_H * (_w_rec - 1) + 20 +
                                (Scount(Calendarday) - 1) *
                                13 + 2,
                                _Calendar_W - 2, 13)
                                            ' The yellow marker is drawn first, so the text
                                            ' appears on top of it in the same 13-pixel line.
                                            PJkankeigyosu(Calendarday) += 1
                                            If Scount(Calendarday) <= Linesu Then
                                                If Scount(Calendarday) > 0 Then
                                                    TextRenderer.DrawText(GRPH, "◎" & SyumonLabel, f,
                                                    New Point(
                                                    _Calendar_W * (_w_youbi - 1) + 2, _calendar_H * (_w_rec - 1) +
                                                    20 + (Scount(Calendarday) - 1) * 13 + 2), pcolor)
                                                End If
                                            End If
                                        End If
                                    End If　
                                End If
                            End If
                        End If
                    End If

                    ' An item's date is the first 10 characters of wp3Syoribi when that is set,
                    ' and wp3Sagyoyoteibi otherwise.
                    _gyosu = PjSiwakeData(_jisekipein, gyoumuCount)

                    If wp3Syoribi(_gyosu) = "" Then
                        Eday = DateValue(wp3Sagyoyoteibi(_gyosu))
                    Else
                        Eday = DateValue(Mid(wp3Syoribi(_gyosu), 1, 10))
                    End If

                    _w_youbi = Weekday(Eday, vbSunday)

                    ' Items dated outside the 42 visible days are not counted or drawn.
                    If Eday > FirstD Then
                        If Eday <= FirstD.AddDays(42) Then

                            Calendarday = DateDiff(DateInterval.Day, FirstD, Eday, FirstDayOfWeek.Sunday,
                                                    FirstWeekOfYear.Jan1)

                            Scount(Calendarday) += 1
                            If Scount(Calendarday) <= Linesu Then
                                If Scount(Calendarday) > 0 Then
                                    '   項目の一文字づつを検証する
                                    _w_rec = Int((Calendarday - 1) / 7) + 1
                                    _motoLabel = wp3Sagyo(PjSiwakeData(_jisekipein, gyoumuCount))
                                    Label6.Text = _motoLabel
                                    If Label6.Width > _Calendar_W Then
                                        For Value As Integer = Len(_motoLabel) To 1 Step -1
                                            Label6.Text = Mid(_motoLabel, 1, Value) & "…"
                                            If Label6.Width < _Calendar_W Then Exit For
                                        Next
                                        _motoLabel = Label6.Text
                                    End If
                                    w_label = _motoLabel
                                    Label6.Text = w_label
                                    SyumonLabel = w_label
                                    If Label6.Width > _Calendar_W Then
                                        sign = "…"
                                        t = w_label.Length
                                        SyumonLabel = GetPrintString(_Calendar_W)
                                    End If


                                    PJkankeigyosu(Calendarday) += 1
                                    ' The yellow highlight follows wp3MarkOnOff for this item's
                                    ' own row, whereas the start-date entry used the first item's
                                    ' row.
                                    If wp3MarkOnOff(_gyosu) = True Then GRPH.FillRectangle(Brushes.Yellow,
                                           _Calendar_W * (_w_youbi - 1) + 2, _calendar_H * (_w_rec - 1) +
                                           20 + (Scount(Calendarday) - 1) * 13 + 2,
                                           _Calendar_W - 2, 13)
                                    If Scount(Calendarday) <= Linesu Then
                                        If Scount(Calendarday) > 0 Then
                                            TextRenderer.DrawText(GRPH, SyumonLabel, f,
                                                New Point(
                                                _Calendar_W * (_w_youbi - 1) + 2, _calendar_H * (_w_rec - 1) +
                                                20 + (Scount(Calendarday) - 1) * 13 + 2), pcolor)

                                        End If
                                    End If
                                End If
                            End If
                        End If　
                    End If

                Next gyoumuCount

            End If

            ' Restores the memo font on Label6 before the next project and releases that project's
            ' font.
            Label6.Font = TukigotoMemoFont
            If f IsNot Nothing Then f.Dispose()
        Next j1

' The memo pass always runs, whichever stages were skipped above.
IZra:

        '   月の初めが何曜日から始まるか

        _dwork1 = Weekday(DateSerial(_nen, _TukiMax, 1), vbSunday)

        ' The note icon marks cells that have memos, and the down arrow marks cells with more
        ' entries than fit.
        Dim _memouIcon As Icon = My.Resources.NOTE16_001
        Dim _downImage As Image = My.Resources.DownArow1
        Dim _dowork As Date
        Dim _downrec As Integer
        Dim _downdate As Date

        Label6.Font = TukigotoMemoFont
        Dim X1 As Integer

        For X1 = 1 To Tukigotomemolabelsu
            ' Memos that are blank or only spaces are skipped.
            If Trim(TukigotoMemoText(X1)) = "" Or Trim(TukigotoMemoText(X1)) = Nothing Then Continue For

            ' 月毎メモについての処理（日毎には関わらない）

            Dim MemoTextＺb_Font As Font
            Dim Tdate As Date

            Tdate = DateSerial(TukigotoMemoYear(X1), TukigotoMemoMonth(X1),
                              TukigotoMemoDay(X1))
            ' -------------------------------
            ' 　データ日が表示月のものかどうか
            ' -------------------------------

            If Tdate > FirstD Then
                If Tdate <= DateAdd(DateInterval.Day, 42, FirstD) Then
                    flg = Weekday(Tdate, vbSunday)
                    ' The cell index uses the same FirstD origin as the grid, so memo dates map
                    ' onto the same cells.
                    Calendarday = DateDiff(DateInterval.Day, FirstD, Tdate, vbSunday, FirstWeekOfYear.Jan1)
                    ' Converts the cell index to a row. Calendarday 14 gives 14/7 = 2, and 15
                    ' gives Int(2.14)+1 = 3, the same as Int((n-1)/7)+1.
                    If (Calendarday Mod 7) = 0 Then
                        _downrec = (Calendarday / 7)
                    Else
                        _downrec = Int((Calendarday / 7)) + 1
                    End If

                    ' vGyosu numbers this cell's memos from 1, and 日毎メモIndex records which memo
                    ' sits in each slot.
                    Scount(Calendarday) += 1
                    Vgyosu(Calendarday) += 1
                    日毎メモIndex(Calendarday, Vgyosu(Calendarday)) = X1
                    If Scount(Calendarday) <= Linesu AndAlso Scount(Calendarday) > 0 Then
                        _motoLabel = TukigotoMemoText(X1)
                        Label6.Text = _motoLabel

                        If Label6.Width > _Calendar_W Then
                            sign = "…"
                            For Value As Integer = Len(_motoLabel) To 1 Step -1
                                Label6.Text = Mid(_motoLabel, 1, Value) & "…"
                                If Label6.Width < _Calendar_W Then
                                    Exit For
                                End If
                            Next
                        End If

                        _motoLabel = Label6.Text

                        w_label = _motoLabel
                        ' Line breaks are replaced with spaces so that the memo draws on a single
                        ' line.
                        If w_label.Contains(vbNewLine) Then w_label = w_label.Replace(vbNewLine, " ")
                        Label6.Text = w_label
                        SyumonLabel = w_label
                        If Label6.Width > _Calendar_W Then
                            sign = "…"
                            SyumonLabel = GetPrintString(_Calendar_W)
                        End If

                        ' 月毎メモ文字体だか何だか?
                        If TukigotoMemoTextFontName(X1) = Nothing Then
                            MemoTextＺb_Font = New Font(TukigotoMemoFontName,
                              TukigotoMemoFontSize, TukigotoMemoFontStyle)
                        Else
                            MemoTextＺb_Font = New Font(TukigotoMemoTextFontName(X1),
                                TukigotoMemoTextFontSize(X1),
                                TukigotoMemoTextFontStyle(X1))
                        End If

                        Dim _MemoColor As Color
                        ' Alpha 0 is treated as "no colour set". The global memo colour is used
                        ' and stored into the memo's entry.
                        If TukigotoMemoTextFontColor(X1).A = 0 Then
                            ' 色指定なしの場合　全体設定の内容を使用
                            _MemoColor = Color.FromArgb(TukigotoMemoFontColor.A,
                                                         TukigotoMemoFontColor.R, TukigotoMemoFontColor.G,
                                                         TukigotoMemoFontColor.B)
                            TukigotoMemoTextFontColor(X1) = _MemoColor
                        Else
                            ' 色を設定されている場合
                            _MemoColor = TukigotoMemoTextFontColor(X1)
                        End If

                        TextRenderer.DrawText(GRPH, SyumonLabel, MemoTextＺb_Font,
                          New Point(_Calendar_W * (flg - 1) + 2, _calendar_H * (_downrec - 1) + 20 +
                          (Scount(Calendarday) - 1) * 13 + 2), _MemoColor)
                    Else
                        ' In a cell that is already full, the count is raised again, keeping it
                        ' above Linesu for the icon pass.
                        Scount(Calendarday) += 1
                    End If
                End If
            End If
        Next X1

        ' _downdate is computed the same way as FirstD, so i22 runs over the same 42 cells as the
        ' grid loop.
        _downdate = DateAdd(DateInterval.Day, -_dwork1, sdate)
        Dim i22 As Integer
        i22 = 1

        Do Until i22 > 42
            _dowork = DateAdd(DateInterval.Day, i22, _downdate)
            _youbicode = Weekday(_dowork, vbSunday)
            _downrec = Int((i22 - 1) / 7) + 1
            ' Draws the note icon 20 pixels from the cell's right edge. When the cell overflows,
            ' the down arrow takes that position and the note icon moves to 40 pixels from the
            ' right edge.
            If Scount(i22) <= Linesu And Vgyosu(i22) > 0 Then
                GRPH.DrawIcon(_memouIcon, _Calendar_W * _youbicode - 20, _calendar_H * (_downrec - 1) + 2)
            ElseIf Scount(i22) > Linesu Then
                If Vgyosu(i22) > 0 Then GRPH.DrawIcon(_memouIcon, _Calendar_W * _youbicode - 40, _calendar_H * (_downrec - 1) + 2)
                GRPH.DrawImage(_downImage, _Calendar_W * _youbicode - 20, _calendar_H * (_downrec - 1) + 3)
            End If
            i22 = i22 + 1
        Loop
        On Error GoTo 0

        ' The finished background replaces the old one, and the old image is disposed only after
        ' the swap.
        GRPH.Dispose()
        Dim _oldBack As Image = PictureBox4.BackgroundImage
        PictureBox4.BackgroundImage = B
        If _oldBack IsNot Nothing Then _oldBack.Dispose()

        ' With the last group item selected, the timeline panels are not drawn.
        If GroupSelectList.GetSelected(GroupSelectList.Items.Count - 1) = True Then GoTo ITa

        ' C holds the day ruler, D the project names and E the period bars, for PictureBox1,
        ' PictureBox2 and PictureBox3.
        Dim C As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim GRP As Graphics = Graphics.FromImage(C)

        Dim D As New Bitmap(PictureBox2.Width, PictureBox2.Height)
        Dim GRP1 As Graphics = Graphics.FromImage(D)
        Dim E As New Bitmap(PictureBox3.Width, PictureBox3.Height)
        Dim GRP2 As Graphics = Graphics.FromImage(E)


        Dim drawFont As New Font("ＭＳ Ｐ明朝", 10, FontStyle.Bold)
        ' drec is the x position of the line marking day 1, 4 pixels left of day 1's slot.
        drec = _tukiOffset + Mdd - 4
        ' Labels day 1 and every fifth day, each at Mdd * day + _tukiOffset.
        GRP.DrawString("1", drawFont, Brushes.Coral, Mdd + _tukiOffset, 10)
        For k As Integer = 5 To _daysuu
            If k Mod 5 = 0 Then GRP.DrawString(k, drawFont, Brushes.Coral, Mdd * k + _tukiOffset, 10)
        Next
        ' The label text is fixed, and its position is the previous month's 25th, counted back
        ' from day 0, which is the previous month's last day.
        GRP.DrawString("25", drawFont, Brushes.Coral, Mdd * (25 - sdate.AddDays(-1).Day) + _tukiOffset, 10)
        ' Labels the next month's 1st and 5th, at slot positions after the current month's last
        ' day.
        GRP.DrawString("/1", drawFont, Brushes.Coral, Mdd * (_daysuu + 1) + _tukiOffset, 10)
        GRP.DrawString(" 5", drawFont, Brushes.Coral, Mdd * (_daysuu + 5) + _tukiOffset, 10)

        ' 今日の日付を表示
        If _nen = Today.Year AndAlso
        _TukiMax = Today.Month Then
            ' Draws today's day number, framed by two boxes whose position differs for one-digit
            ' and two-digit numbers.
            GRP.DrawString(Date.Today.Day, drawFont, Brushes.Coral, Mdd * Date.Today.Day + _tukiOffset, 10)　 '今日のマークダウン
            If Date.Today.Day < 10 Then
                GRP.DrawRectangle(Pens.DarkGreen, (MDrec) - 5, 8, 18, 16)
                GRP.DrawRectangle(Pens.Yellow, (MDrec) - 4, 9, 16, 13)
            Else
                GRP.DrawRectangle(Pens.DarkGreen, (MDrec) - 1, 8, 18, 16)
                GRP.DrawRectangle(Pens.Yellow, (MDrec) - 0, 9, 16, 13)
            End If

        End If

        ' Linesu is reused from here on to count the project rows listed in the timeline.
        PictureBox2.Image = Nothing
        Linesu = 0
        GRP1.DrawLine(Pens.Brown, 0, 1, PictureBox2.Width, 1)
        GRP1.DrawLine(Pens.Brown, 0, 0, PictureBox2.Width, 0)
        GRP2.DrawLine(Pens.Brown, 0, 0, PictureBox3.Width, 0)

        ' Errors from converting project dates are skipped, so a project with an invalid date does
        ' not stop the listing.
        On Error Resume Next
        For i1 As Integer = 1 To UBound(EntryPJIndex)
            _jisekipein = EntryPJIndex(i1)

            Dim TukiCalendarbi As Date
            TukiCalendarbi = CDate(PjZissibi(_jisekipein))
            Dim uwork As Date

            If PJgotoColor = False Then
                pcolor = Color.Black
                PJFontArry4(_jisekipein) = FontStyle.Regular
            Else
                pcolor = PJFontArry3(_jisekipein)
            End If

            Dim f As New Font(PJFontArry1(_jisekipein),
                                  PJFontArry2(_jisekipein),
                                  PJFontArry4(_jisekipein))

            For gyoumuCount As Integer = 1 To PjSiwakeDatasu(_jisekipein)
                TukiCalendarbi = CDate(PjZissibi(_jisekipein))
                call_gyoumu = PjSiwakeData(_jisekipein, gyoumuCount)

                If InStr(wp3Sagyoyoteibi(call_gyoumu), "*") = 0 Then
                    If wp3Syoribi(call_gyoumu) = "" Then
                        uwork = CDate(wp3Sagyoyoteibi(call_gyoumu))
                    Else
                        uwork = CDate(Mid(wp3Syoribi(call_gyoumu), 1, 10))
                    End If

                    ' A project gets a row if its start date or any item date falls in the grid.
                    ' Exit For then stops after the first qualifying item, so each project is
                    ' listed once.
                    If (DateValue(TukiCalendarbi) > FirstD AndAlso DateValue(TukiCalendarbi) <= FirstD.AddDays(42)) Or
                    (DateValue(uwork) > FirstD AndAlso DateValue(uwork) <= FirstD.AddDays(42)) Then

                        ' Each row is _Datekugiri pixels tall and is shifted up by VS1. The lines
                        ' are drawn in both panels so the names and bars line up.
                        GRP1.DrawLine(Pens.Brown, 0, _Datekugiri * Linesu - VS1, PictureBox2.Width, _Datekugiri * Linesu - VS1)
                        GRP2.DrawLine(Pens.Brown, 0, _Datekugiri * Linesu - VS1, PictureBox3.Width, _Datekugiri * Linesu - VS1)

                        TextRenderer.DrawText(GRP1, wp3Project(PjSiwakeData(_jisekipein, gyoumuCount)),
                                f, New Point(5, _Datekugiri * Linesu + 5 - VS1), pcolor)

                        GRP1.DrawLine(Pens.Brown, 0, _Datekugiri * (Linesu + 1) - VS1, PictureBox2.Width, _Datekugiri * (Linesu + 1) - VS1)
                        GRP2.DrawLine(Pens.Brown, 0, _Datekugiri * (Linesu + 1) - VS1, PictureBox3.Width, _Datekugiri * (Linesu + 1) - VS1)
                        Linesu = Linesu + 1
                        ' 本月関係ＰＪナンバー is a 1-based list of project indices in row order, used by
                        ' the bar pass.
                        ReDim Preserve 本月関係ＰＪナンバー(Linesu)
                        本月関係ＰＪナンバー(Linesu) = _jisekipein
                        Exit For　'同一PJの次の行を表示しない
                    End If
                End If
            Next
            If f IsNot Nothing Then f.Dispose()
        Next
        On Error GoTo 0

        Dim _xpos As Integer = 0
        ' For each listed row, finds the leftmost and rightmost item positions, skipping items
        ' whose scheduled date contains "*".
        For i1 As Integer = 1 To Linesu

            Dim seikaku As Integer = 0
            Dim seikaku2 As Integer = 0

            For gyoumuCount As Integer = 1 To PjSiwakeDatasu(本月関係ＰＪナンバー(i1))
                ' 　　　　　　　ここから　プロジェクト処理

                If InStr(wp3Sagyoyoteibi(PjSiwakeData(本月関係ＰＪナンバー(i1), gyoumuCount)), "*") = 0 Then
                    If wp3Syoribi(PjSiwakeData(本月関係ＰＪナンバー(i1), gyoumuCount)) = "" Then
                        Eday = DateValue(wp3Sagyoyoteibi(PjSiwakeData(本月関係ＰＪナンバー(i1), gyoumuCount)))
                    Else
                        Eday = DateValue(Mid(wp3Syoribi(PjSiwakeData(本月関係ＰＪナンバー(i1), gyoumuCount)), 1, 10))
                    End If
                    Calendarday = DateDiff(DateInterval.Day, FirstD, Eday, FirstDayOfWeek.Sunday,
                                                   FirstWeekOfYear.Jan1)

                    ' 視覚用レコード数に変換
                    _xpos = Calendarday * Mdd
                    ' Nothing assigned to an Integer is 0, so a bound still at 0 is replaced by
                    ' the current position.
                    If seikaku = Nothing Then
                        seikaku = _xpos
                    End If

                    If seikaku2 = Nothing Then
                        seikaku2 = _xpos
                    End If

                    If seikaku > _xpos Then
                        seikaku = _xpos
                    End If
                    If seikaku2 < _xpos Then
                        seikaku2 = _xpos
                    End If
                End If
            Next


            Dim _barX As Integer
            Dim _barX2 As Integer

            ' The bar runs from the centre of the earliest slot to the centre of the latest. With
            ' Mdd 20 and cells 5 and 12, it spans x = 110 to 250, a width of 140.
            _barX = seikaku + (Mdd * 0.5)
            _barX2 = seikaku2 + (Mdd * 0.5)

            ' 　期間バー表示

            GRP2.FillRectangle(Brushes.CadetBlue,
                         _barX, (i1 - 1) * _Datekugiri + 4 - VS1,
                         _barX2 - _barX, _Datekugiri - 6)

            ' The project's start date widens the bar range, the bar is redrawn, and a pink box
            ' marks that date.
            If 実施日表示無し = False Then
                '   ＰＪの実施予定日

                Sday = DateValue(wp3Zissibi(PjSiwakeData(本月関係ＰＪナンバー(i1), 1)))
                _xpos = DateDiff(DateInterval.Day, FirstD, Sday,
                                    FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) * Mdd

                If seikaku = Nothing Then
                    seikaku = _xpos
                End If

                If seikaku2 = Nothing Then
                    seikaku2 = _xpos
                End If

                If seikaku > _xpos Then
                    seikaku = _xpos
                End If
                If seikaku2 < _xpos Then
                    seikaku2 = _xpos
                End If
                _barX = seikaku + (Mdd * 0.5)
                _barX2 = seikaku2 + (Mdd * 0.5)

                GRP2.FillRectangle(Brushes.CadetBlue,
                            _barX, (i1 - 1) * _Datekugiri + 4 - VS1,
                            _barX2 - _barX, _Datekugiri - 6)

                ' 実施マーク（桃色）
                If _xpos >= seikaku Then
                    ' The pink box is drawn at the start-date slot, 2 pixels below the row line.
                    GRP2.FillRectangle(Brushes.HotPink,
                            _xpos + 1, (_Datekugiri * (i1 - 1)) + 3 - VS1 - 1, Mdd - 5, 16)
                    GRP2.DrawRectangle(Pens.Orchid, _xpos, (_Datekugiri * (i1 - 1)) + 3 - VS1, Mdd - 4, 15)
                End If

            End If

            ' Each valid item gets a green box at its date slot, drawn over the bar.
            For gyoumuCount As Integer = 1 To PjSiwakeDatasu(本月関係ＰＪナンバー(i1))
                If InStr(wp3Sagyoyoteibi(PjSiwakeData(本月関係ＰＪナンバー(i1), gyoumuCount)), "*") = 0 Then
                    _gyosu = PjSiwakeData(本月関係ＰＪナンバー(i1), gyoumuCount)
                    If wp3Syoribi(_gyosu) = "" Then
                        Eday = DateValue(wp3Sagyoyoteibi(_gyosu))
                    Else
                        Eday = DateValue(Mid(wp3Syoribi(_gyosu), 1, 10))
                    End If

                    Calendarday = DateDiff(DateInterval.Day, FirstD, Eday,
                                        FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)

                    _xpos = Calendarday * Mdd

                    ' 　作業進捗表示
                    GRP2.FillRectangle(Brushes.LightGreen,
                        _xpos + 1, (_Datekugiri * (i1 - 1)) + 3 - VS1 - 1, Mdd - 5, 16)
                    GRP2.DrawRectangle(Pens.DarkSeaGreen, _xpos, (_Datekugiri * (i1 - 1)) + 3 - VS1, Mdd - 4, 15)　

                End If
            Next
        Next i1

        GRP2.DrawLine(Pens.Brown, 0, 1, PictureBox3.Width, 1)

        ' Vertical lines mark day 1 and the next month's 1st, across both the ruler and the bar
        ' panel.
        GRP.DrawLine(Pens.DarkGreen, drec, 10, drec, PictureBox1.Height)
        GRP2.DrawLine(Pens.DarkGreen, drec, 0, drec,
                     PictureBox3.Height)

        GRP.DrawLine(Pens.DarkGreen, Mdd * (_daysuu + 1) + _tukiOffset - 4, 10, Mdd * (_daysuu + 1) + _tukiOffset - 4, PictureBox1.Height)
        GRP2.DrawLine(Pens.DarkGreen, Mdd * (_daysuu + 1) + _tukiOffset - 4, 0 - VS1, Mdd * (_daysuu + 1) + _tukiOffset - 4, _Datekugiri * PJsu * 2 - VS1)

        ' The scroll range is the row count plus a fixed 500.
        VScrollBar1.Maximum = Linesu + 500
        GRP.Dispose()
        ' The finished ruler, name and bar images are assigned to their PictureBoxes.
        PictureBox1.Image = C
        GRP1.Dispose()
        PictureBox2.Image = D
        GRP2.Dispose()
        PictureBox3.Image = E
' Both Graphics objects may already be disposed on some paths, so errors are ignored here.
ITa:
        On Error Resume Next
        GRPH.Dispose()
        wGraph.Dispose()
        On Error GoTo 0

        ' Button1 is hidden while the current month is shown and visible otherwise.
        If NumericUpDown1.Value = Today.Year And
           NumericUpDown2.Value = Today.Month Then
            Button1.Visible = False
        Else
            Button1.Visible = True
        End If
        ' Clearing both flags makes the next call a full redraw.
        Clickday = False
        カレンダー描画省略 = False　

    End Sub
End Class

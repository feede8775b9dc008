' Prints one month as a landscape calendar page of six week rows by seven weekday columns. It then
' fills each day cell with recurring fixed entries, yearly entries, project names and tasks, and
' memos, in that order. All four sections share the counter array pnikbi, indexed by cell number
' (days since dkara), so each new entry goes one 13-unit line below the previous one in its cell
' and is no longer drawn once the cell's line limit is reached. Label6 is used as a ruler: each
' text is put into it in the font in use, and text wider than a cell is replaced by
' GetPrintString's result. The group selection and the flags TeikeiDataPrint and Memoprint decide
' which sections run, and Memoprint is cleared after each page.
Partial Public Class 月別表示カレンダー
    Inherits System.Windows.Forms.Form

    Private Sub PrintDocument1_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim htext As String
        Dim idate As Date
        Dim dkara As Date
        Dim dyouby As Integer, mb As Integer
        Dim Fmyy As Integer
        Dim Fmmm As Integer
        Dim Fmxw As Integer
        Dim Fmyw As Integer
        Dim Fmv As String
        Dim Dys, dcver As Integer
        Dim a1str As String
        Dim dvb As Integer, dcb As Integer, ddb As Integer
        Dim ldate As Date
        Dim dateVar2 As Date

        Fmyy = NumericUpDown1.Value
        Fmmm = NumericUpDown2.Value

        mb = Weekday(DateSerial(Fmyy, Fmmm, 1), FirstDayOfWeek.Sunday)     '1日の曜日
        idate = DateSerial(Fmyy, Fmmm, 1)
        ' Weekday with Sunday first gives 1 (Sunday) to 7 (Saturday), so dkara is the day before
        ' the grid's first Sunday and cell numbers run 1 to 42. Example: if the 1st is a
        ' Wednesday, mb is 4 and dkara is the Saturday before. Cell 1 is then the Sunday three
        ' days before the 1st, and the 1st falls in cell 4.
        dkara = idate.AddDays(-mb)    '1日の曜日の日数を減算する（スタート日付）
        dyouby = DateTime.DaysInMonth(Fmyy, Fmmm)  'その月の末日（最終日付）

        Dim century2 As New System.Drawing.Font("ＭＳ Ｐ明朝", 10, FontStyle.Bold)

        ' The coordinates below lay out a 1060 by 730 grid starting 55 units from the top left
        ' corner, sized for a landscape sheet.
        Me.PrintDocument1.DefaultPageSettings.Landscape = True

        e.Graphics.DrawString(Fmyy & "年" & "　" & Fmmm & "月" & "　", New System.Drawing.Font("ＭＳ Ｐ明朝", 16, FontStyle.Bold Or FontStyle.Italic), Brushes.Black, 150.0F, 30.0F)
        e.Graphics.DrawString("出力: " & DateTime.Today.Date.ToLongDateString, century2, Brushes.Black, 950.0F, 30.0F)

        ' Per-cell entry counter shared by every section below. Each section increments a cell's
        ' count before drawing into it, and that count chooses the text line, so later sections
        ' stack below earlier ones in the same cell.
        Dim pnikbi(42) As Integer
        Dim PrtMgn_dkarax = 55
        Dim PrtMgn_dkaray = 55
        Dim WPaperx = 1060
        Dim WPapery = 730
        Dim nikchu As Integer, w As Integer, hr As Integer, wk As Integer, Pjhyodan As Integer, th As String
        Dim Zuki As Integer, Zwhi As Integer
        Dim k, k2 As Integer
        Dim h As Integer
        Dim zslmos As String, vstr As String
        Dim slmos As Integer
        Dim hin As Integer
        Dim sagyoIdx As Integer
        Dim f1 As String
        Dim h1 As Integer
        Dim zslmosh As Integer, kouhan As Integer
        Dim mhank As Integer
        Dim fusen As Integer
        Dim zslmos2 As String, zslend2 As String
        Dim kystr As String, kstr1 As String, datestr1 As Date, datestr2 As Date
        Dim hstr As String, kk As Integer, jj As Integer, ii As Integer, mstr As String
        Dim gg As Integer
        Dim PjFontName As String
        Dim PjFontSize As Integer, PjFontStyle As FontStyle, PjFontColor As Color
        Dim Yfontsize As Integer
        Dim Hosei As Integer
        Dim slmosh1 As Integer, slmosh2 As Integer, PjFont As Font, PjfontColors As SolidBrush
        Dim MstrSn() As String, TSprefix As String
        Dim strV As String, Forgcnt As Integer, MmbrBrush
        Dim nenhan As Integer, MMDDnengou As String, datestr11 As Date, datestr12 As Date, MemoStr2 As String, MMDDnameg As String

        Dim strFamily As String '文字列操作
        Dim kno As Integer, syuno As Integer

        ' Integer assignment rounds: 1060 / 7 gives a cell width of 151 and 730 / 6 a cell height
        ' of 122.
        Fmxw = WPaperx / 7
        Fmyw = WPapery / 6

        ' Number of 13-unit lines that fit under a cell's 20-unit date band: Int((122 - 20) / 13)
        ' = 7. Entries past the 7th are counted but not drawn.
        hr = Int((Fmyw - 20) / 13)       'print最大行

        e.Graphics.DrawRectangle(Pens.Purple, PrtMgn_dkarax, PrtMgn_dkaray, WPaperx, WPapery)
        ' 周囲枠
        ' 横線用紙サイズ"A3"  ["A4"]
        For h = 1 To 5
            e.Graphics.DrawLine(Pens.Purple, PrtMgn_dkarax, PrtMgn_dkaray + (Fmyw * h), PrtMgn_dkarax + WPaperx, PrtMgn_dkaray + (Fmyw * h))
        Next h

        For h = 0 To 5
            e.Graphics.DrawLine(Pens.LightSkyBlue, PrtMgn_dkarax, Fmyw * h + 20 + PrtMgn_dkaray, WPaperx + PrtMgn_dkarax, Fmyw * h + 20 + PrtMgn_dkaray)
        Next

        ' 縦線用紙サイズ"A3"
        For h = 1 To 6
            e.Graphics.DrawLine(Pens.Purple, Fmxw * h + PrtMgn_dkarax, PrtMgn_dkaray, Fmxw * h + PrtMgn_dkarax, WPapery + PrtMgn_dkaray)
        Next h

        Dim Yd As Date
        Dim wybi As Integer, yyweek As Integer, dowb As Integer
        Dim dayBrush As Brush
        ' Cell h holds dkara + h. Its row is (h - 1) \ 7 + 1 and its column comes from the
        ' weekday; the two agree because cell 1 is always a Sunday. Days of the neighbouring
        ' months in the first and last rows are labelled too.
        For h = 1 To 42
            Yd = dkara.AddDays(h)
            yyweek = Int((h - 1) / 7) + 1
            dowb = Weekday(Yd, FirstDayOfWeek.Sunday)
            If dowb = 1 Then
                dayBrush = Brushes.Red
            ElseIf dowb = 7 Then
                dayBrush = Brushes.Navy
            Else
                dayBrush = Brushes.Black
            End If
            e.Graphics.DrawString(Format(Yd, "MM/dd") & "　　 " & WeekdayName(dowb), century2, dayBrush, 20 + (Fmxw * (dowb - 1)) + PrtMgn_dkarax, 5 + (Fmyw * (yyweek - 1)) + PrtMgn_dkaray)
        Next h

        ' With the last group in the list selected, the fixed entries and projects are skipped and
        ' only memos are added to the grid.
        If GroupSelectList.SelectedIndex = GroupSelectList.Items.Count - 1 Then
            GoTo Memoonly
        End If

        If TeikeiDataPrint Then
            Dim Fontx As Font = Nothing
            Dim prevFontx As Font
            Dim Fontcolorx As SolidBrush
            If 定型データ数 > 0 AndAlso 定型データ表示 Then
                '   定型表示が１件以上ある場合
                Dim j, yosak As Integer, yosaksa As Integer
                Dim yoteibi, tmpdate1 As Date
                Dim tmpdate2, yosaki As Integer
                Dim Yteistr As String
                For h = 1 To 定型データ数
                    '表示種別毎に
                    Dim DateArray As Array = Split(hyozituki(h), ",")   '表示月の配列を得る
                    '表示開始・終了日の判定
                    If 表示開始日(h) = Nothing Then
                        ' A missing start date defaults to 1900-01-01 and a missing end date to
                        ' 2100-12-31.
                        yoteibi = DateSerial(1900, 1, 1)
                    Else
                        yoteibi = DateValue(表示開始日(h))
                    End If
                    If 表示終了日(h) = Nothing Then
                        dateVar2 = DateSerial(2100, 12, 31)
                    Else
                        dateVar2 = DateValue(表示終了日(h))
                    End If
                    ' AndAlso binds tighter than Or, so an entry with no month list, or with 毎月,
                    ' passes with no date check at all. An entry that lists months must include
                    ' the displayed month, start before dkara and end on or after dkara + 42. A
                    ' String compared with = Nothing is also true when it is empty.
                    If hyozituki(h) = Nothing Or hyozituki(h) = "毎月" Or ((hyozituki(h) <> Nothing Or hyozituki(h) <> "") AndAlso
                        (Array.IndexOf(DateArray, CStr(Fmmm)) >= 0) AndAlso
                        (dkara > yoteibi) AndAlso (Not (dkara.AddDays(42) > dateVar2))) Then
                        '以降表示対象の定型のみ処理する
                        If 定型FntName(h) = Nothing Or 定型FntSize(h) = 0 Or 定型FntStyle(h) = Nothing Then
                            '定型フォントが設定されていない場合
                            定型FntName(h) = "ＭＳ Ｐ明朝"
                            定型FntSize(h) = 9
                            定型FntStyle(h) = FontStyle.Regular
                            定型FntColor(h) = Color.DarkGreen
                        End If
                        ' Entries with no font name or size, or whose style is Regular (0, equal
                        ' to Nothing), were just given the default 9-point font and dark green
                        ' colour. The new font goes onto Label6 before the old one is disposed, so
                        ' the label never measures with a disposed font.
                        prevFontx = Fontx
                        Fontx = New Font(定型FntName(h), 定型FntSize(h), 定型FntStyle(h))    'フォントの指定
                        Fontcolorx = New SolidBrush(定型FntColor(h))    'フォント色の設定
                        Label6.Font = Fontx
                        If prevFontx IsNot Nothing Then prevFontx.Dispose()

                        If hyozibi(h) <> Nothing Then
                            '通常の表示種別が選択されている場合
                            Dim Str_Renamae As Array
                            '表示日付の配列を得る
                            Str_Renamae = Split(hyozibi(h), ",")
                            ' Each item is a day of the month, and a day past the month's end,
                            ' such as 31 in a 30-day month, is skipped. Example: with the 1st on a
                            ' Wednesday, day 8 gives Dys 11, row Int(10 / 7) + 1 = 2, and the
                            ' Wednesday column.
                            For mjj = 0 To UBound(Str_Renamae, 1)
                                '各表示日付について実行
                                If CInt(Str_Renamae(mjj)) > DateTime.DaysInMonth(Fmyy, Fmmm) Then Continue For
                                ldate = DateValue("" & Fmyy & "/" & Fmmm & "/" & Str_Renamae(mjj))
                                Dys = DateDiff(DateInterval.Day, dkara, ldate)
                                yyweek = Int((Dys - 1) / 7) + 1
                                pnikbi(Dys) += 1
                                wybi = Weekday(DateSerial(Fmyy, Fmmm, Str_Renamae(mjj)), FirstDayOfWeek.Sunday)
                                a1str = hyozitext(h)
                                Label6.Text = a1str
                                strV = a1str

                                ' Label6 measures the text in the entry's font, and text wider
                                ' than a cell is replaced by GetPrintString(Fmxw).
                                If Label6.Width > Fmxw Then
                                    dvb = a1str.Length
                                    strV = GetPrintString(Fmxw)
                                End If
                                ' Y position is the row top, plus the 20-unit date band, plus 13
                                ' units for each earlier entry in the cell, plus 2. An entry past
                                ' line hr still takes up a count.
                                If pnikbi(Dys) <= hr Then e.Graphics.DrawString(strV, Fontx, Fontcolorx, Fmxw * (wybi - 1) + 2 + PrtMgn_dkarax, Fmyw * (yyweek - 1) + 20 + (pnikbi(Dys) - 1) * 13 + 2 + PrtMgn_dkaray)
                            Next mjj
                        ElseIf InStr(hyozisyu(h), "毎週") > 0 Then
                            '毎週
                            For Mx = 1 To 6
                                ' Each of the six rows gets a cell for each weekday character. 日
                                ' maps to 1 through 金 to 6, and any other character to 7
                                ' (Saturday). The cell is taken straight from the row, so
                                ' neighbouring months' days are filled too; for example, row 2
                                ' with 水 gives Dys 7 + 4 = 11.
                                For Myo = 1 To Len(hyoziyobi(h))
                                    strFamily = Mid(hyoziyobi(h), Myo, 1)
                                    wybi = IIf(strFamily = "日", 1, IIf(strFamily = "月", 2, IIf(strFamily = "火", 3, IIf(strFamily = "水", 4, IIf(strFamily = "木", 5, IIf(strFamily = "金", 6, 7))))))
                                    Dys = (Mx - 1) * 7 + wybi
                                    pnikbi(Dys) += 1
                                    a1str = hyozitext(h)
                                    Label6.Text = a1str
                                    strV = a1str

                                    If Label6.Width > Fmxw Then
                                        dvb = a1str.Length
                                        strV = GetPrintString(Fmxw)
                                    End If
                                    If pnikbi(Dys) <= hr Then e.Graphics.DrawString(strV, Fontx, Fontcolorx, Fmxw * (wybi - 1) + 2 + PrtMgn_dkarax, Fmyw * (Mx - 1) + 20 + (pnikbi(Dys) - 1) * 13 + 2 + PrtMgn_dkaray)
                                Next
                            Next
                        Else '"毎月"
                            '通常の毎月ルーチンへ行く
                            If hyozisyu(h) <> Nothing Then
                                '表示週の内の文字列を取得する
                                Dim Slsu_1 As Integer
                                Dim hstr_1 As String
                                ' Each comma item of hyozisyu names a grid row, and each weekday
                                ' character of hyoziyobi a column in that row.
                                Slsu_1 = Len(hyoziyobi(h))
                                '文字列を","で分割して配列に格納する
                                Dim ArySlist1 As Array = Split(hyozisyu(h), ",")
                                '配列をインデックス順に処理する
                                For wn = 0 To UBound(ArySlist1, 1)
                                    ' The row is CInt of the item's leading characters, up to one
                                    ' past its first 月, or only its first character when there is
                                    ' none; "3" gives row 3. Rows are grid rows, which include the
                                    ' previous month's days.
                                    yyweek = CInt(Strings.Left(ArySlist1(wn), InStr(ArySlist1(wn), "月") + 1))
                                    For Mz = 1 To Slsu_1
                                        hstr_1 = Mid(hyoziyobi(h), Mz, 1)
                                        wybi = IIf(hstr_1 = "日", 1, IIf(hstr_1 = "月", 2, IIf(hstr_1 = "火", 3, IIf(hstr_1 = "水", 4, IIf(hstr_1 = "木", 5, IIf(hstr_1 = "金", 6, 7))))))
                                        Dys = (yyweek - 1) * 7 + wybi
                                        pnikbi(Dys) += 1
                                        a1str = hyozitext(h)
                                        Label6.Text = a1str
                                        strV = a1str

                                        If Label6.Width > Fmxw Then
                                            dvb = a1str.Length
                                            strV = GetPrintString(Fmxw)
                                        End If
                                        If pnikbi(Dys) <= hr Then e.Graphics.DrawString(strV, Fontx, Fontcolorx, Fmxw * (wybi - 1) + 2 + PrtMgn_dkarax, Fmyw * (yyweek - 1) + 20 + (pnikbi(Dys) - 1) * 13 + 2 + PrtMgn_dkaray)
                                    Next Mz
                                Next
                            End If

                            ' --毎月表示
                            If hyoziyobinumber(h) <> Nothing Then
                                ' For each number n and each weekday character, the month's days
                                ' are scanned and the entry lands on the nth day with that
                                ' weekday; n = 2 with 火 gives the second Tuesday. If the month has
                                ' fewer than n such days, nothing is drawn. This also runs when
                                ' the week-row list above was used.
                                slmosh1 = Len(hyoziyobi(h))
                                Dim dnumb As Integer
                                Dim Ary As Array = Split(hyoziyobinumber(h), ",")
                                For strnum = 0 To UBound(Ary)
                                    For youmoji = 1 To slmosh1
                                        dnumb = 0
                                        strFamily = Mid(hyoziyobi(h), youmoji, 1)
                                        wybi = IIf(strFamily = "日", 1, IIf(strFamily = "月", 2, IIf(strFamily = "火", 3, IIf(strFamily = "水", 4, IIf(strFamily = "木", 5, IIf(strFamily = "金", 6, 7))))))
                                        For wi1 = 1 To DateTime.DaysInMonth(Fmyy, Fmmm)
                                            dcver = Weekday(DateSerial(Fmyy, Fmmm, wi1), FirstDayOfWeek.Sunday)
                                            If wybi = dcver Then
                                                dnumb += 1
                                                If dnumb = Ary(strnum) Then
                                                    ldate = DateValue("" & Fmyy & "/" & Fmmm & "/" & wi1)
                                                    Dys = DateDiff(DateInterval.Day, dkara, ldate)
                                                    yyweek = Int((Dys - 1) / 7) + 1
                                                    pnikbi(Dys) += 1
                                                    a1str = hyozitext(h)
                                                    Label6.Text = a1str
                                                    strV = a1str

                                                    If Label6.Width > Fmxw Then
                                                        dvb = a1str.Length
                                                        strV = GetPrintString(Fmxw)
                                                    End If
                                                    If pnikbi(Dys) <= hr Then e.Graphics.DrawString(strV, Fontx, Fontcolorx, Fmxw * (wybi - 1) + 2 + PrtMgn_dkarax, Fmyw * (yyweek - 1) + 20 + (pnikbi(Dys) - 1) * 13 + 2 + PrtMgn_dkaray)
                                                End If
                                            End If
                                        Next wi1
                                    Next youmoji
                                Next strnum
                            End If    ' 毎月表示 End
                        End If
                        ' The brush is made and disposed per entry, while the font lives on in
                        ' Fontx until the next entry replaces it.
                        Fontcolorx.Dispose()
                    End If
                Next
            End If
            '年定型を表示する。
            For j = 1 To 年定型データ数
                ' For yearly entries the defaults apply only when the name or size is missing, and
                ' a set style is kept.
                If 年定型FntName(j) = Nothing Or 年定型FntSize(j) = 0 Then
                    '定型フォントが設定されていない場合
                    年定型FntName(j) = "ＭＳ Ｐ明朝"
                    年定型FntSize(j) = 9
                    年定型FntStyle(j) = FontStyle.Regular
                    年定型FntColor(j) = Color.DarkGreen
                End If
                prevFontx = Fontx
                Fontx = New Font(年定型FntName(j), 年定型FntSize(j), 年定型FntStyle(j))    'フォントの指定
                Fontcolorx = New SolidBrush(年定型FntColor(j))    'フォント色の設定
                ' Widths below are measured in the yearly item's font, as the scheduled entries
                ' above are measured in theirs.
                Label6.Font = Fontx
                If prevFontx IsNot Nothing Then prevFontx.Dispose()
                ' The date is placed in the displayed year, except at the year's ends. In a
                ' December view a January date goes into the next year, and in a January view a
                ' December date into the previous year, matching the days on the grid's edge rows.
                ' DateSerial rolls a day that does not exist forward, so 29 February in a common
                ' year becomes 1 March.
                If NumericUpDown2.Value = 12 Then
                    If 年表示起点日(j).Month = 1 Then
                        ldate = DateSerial(NumericUpDown1.Value + 1, 1, 年表示起点日(j).Day)
                    Else
                        ldate = DateSerial(NumericUpDown1.Value, 年表示起点日(j).Month, 年表示起点日(j).Day)
                    End If
                ElseIf NumericUpDown2.Value = 1 Then
                    If 年表示起点日(j).Month = 12 Then
                        ldate = DateSerial(NumericUpDown1.Value - 1, 12, 年表示起点日(j).Day)
                    Else
                        ldate = DateSerial(NumericUpDown1.Value, 年表示起点日(j).Month, 年表示起点日(j).Day)
                    End If
                Else
                    ldate = DateSerial(Fmyy, 年表示起点日(j).Month, 年表示起点日(j).Day)
                End If
                Dys = DateDiff(DateInterval.Day, dkara, ldate)
                Dim dateVar As Date
                If 年定型表示終了日(j) = Nothing Then
                    dateVar = DateSerial(2100, 12, 31)
                Else
                    dateVar = DateValue(年定型表示終了日(j))
                End If
                ' Drawn only when the date lies in the grid (after dkara, up to dkara + 42), is
                ' not before the base date, and is before the end date.
                If (ldate > dkara) AndAlso (ldate <= dkara.AddDays(42)) _
                    AndAlso (ldate >= 年表示起点日(j)) AndAlso (ldate < dateVar) Then
                    pnikbi(Dys) += 1
                    wybi = Weekday(ldate, FirstDayOfWeek.Sunday)
                    yyweek = Int((Dys - 1) / 7) + 1
                    ' Number of years from the base date's year; a base date five years before
                    ' ldate gives 5, which Get年TargetString receives together with the entry
                    ' index.
                    Hosei = ldate.Year - 年表示起点日(j).Year
                    Label6.Text = ""
                    a1str = Get年TargetString(j, Hosei)
                    Label6.Text = a1str
                    strV = a1str

                    If Label6.Width > Fmxw Then
                        dvb = a1str.Length
                        strV = GetPrintString(Fmxw)
                    End If
                    If pnikbi(Dys) <= hr Then e.Graphics.DrawString(strV, Fontx, Fontcolorx, Fmxw * (wybi - 1) + 2 + PrtMgn_dkarax, Fmyw * (yyweek - 1) + 20 + (pnikbi(Dys) - 1) * 13 + 2 + PrtMgn_dkaray)
                End If
                Fontcolorx.Dispose()
            Next j
            ' Selecting Only Memo by name skips the projects but keeps the fixed and yearly
            ' entries already drawn.
            If GroupSelectList.SelectedItem = "Only Memo" Then GoTo Memoonly
        End If

        'プロジェクト項目の書き込み
        For pjn = 1 To UBound(EntryPJIndex)
            hin = EntryPJIndex(pjn) 'プリントする計画行
            PjFont = New Font(PJFontArry1(hin), PJFontArry2(hin), PJFontArry4(hin))    'フォントの指定
            PjfontColors = New SolidBrush(PJFontArry3(hin))
            slmos = PjSiwakeData(hin, 1)

            For w = 1 To PjSiwakeDatasu(hin)
                '各作業に対して実行
                If InStr(WP3bas.wp3Sagyoyoteibi(PjSiwakeData(hin, w)), "*") > 0 Or WP3bas.WP3DelKill(PjSiwakeData(hin, w)) = "Del" Or WP3bas.WP3DelKill(PjSiwakeData(hin, w)) = "Kill" Then
                    '仮登録やDelやKillは印刷処理から外す
                Else
                    ' The first task row also carries the project name, printed with ◎ on the
                    ' project's 実施日. Because this sits inside the exclusion check, a project whose
                    ' first task is provisional (* in its date), Del or Kill prints no name.
                    If w = 1 Then 'プロジェクト名
                        'プロジェクト名の書き込み
                        datestr1 = Date.Parse(WP3bas.PjZissibi(hin)) 'プロジェクト実施日
                        If (datestr1 > dkara) And (datestr1 <= dkara.AddDays(42)) Then
                            Dys = DateDiff(DateInterval.Day, dkara, datestr1)
                            dowb = Weekday(datestr1, FirstDayOfWeek.Sunday)
                            pnikbi(Dys) += 1 '該当月日の登録件数インクリメント
                            ' A full cell skips only the project name, and the project's tasks
                            ' are still processed. Fmyw/15 is about 8.1, so this trips on a
                            ' cell's 9th entry; the hr test below already stops drawing after the
                            ' 7th.
                            If pnikbi(Dys) > (Fmyw / 15) Then
                                GoTo PjSagyo '表示可能件数を超えたらプロジェクト名は表示しない
                            End If
                            yyweek = Int((Dys - 1) / 7) + 1
                            kystr = "◎" & WP3bas.wp3Project(WP3bas.PjSiwakeData(hin, 1))
                            Label6.Text = kystr
                            dvb = kystr.Length
                            strV = kystr

                            If Label6.Width > Fmxw Then
                                strV = GetPrintString(Fmxw)
                            End If
                            If pnikbi(Dys) <= hr Then
                                e.Graphics.DrawString(strV, PjFont, PjfontColors, Fmxw * (dowb - 1) + 2 + PrtMgn_dkarax, Fmyw * (yyweek - 1) + (pnikbi(Dys) - 1) * 13 + 2 + PrtMgn_dkaray + 20)
                            End If
                        End If
                    End If
' Reached after the name, or directly when the name's cell is full; the task then goes through its
' own cell check.
PjSagyo:
                    sagyoIdx = PjSiwakeData(hin, w)  'プリントする作業行
                    If InStr(wp3Sagyoyoteibi(sagyoIdx), "*") = 0 Then
                        ' A task that has a processed date is placed by the first 10 characters of
                        ' 処理日, otherwise by its scheduled date. Date.Parse throws on text that is
                        ' not a date.
                        If wp3Syoribi(sagyoIdx) = "" Then
                            '作業予定日
                            datestr2 = Date.Parse(WP3bas.wp3Sagyoyoteibi(sagyoIdx))
                        Else
                            datestr2 = Date.Parse(Mid(WP3bas.wp3Syoribi(sagyoIdx), 1, 10)) '処理日の初めの語句を抜き出してdatestr2に格納
                        End If
                        If (datestr2 > dkara) And (datestr2 <= dkara.AddDays(42)) Then
                            Dys = DateDiff(DateInterval.Day, dkara, datestr2)
                            dowb = Weekday(datestr2, FirstDayOfWeek.Sunday)
                            ' The count rises before the cap check, so a skipped task still uses
                            ' up one slot of its cell.
                            pnikbi(Dys) += 1


                            ' Same rule as for the project name: only this task is skipped, and
                            ' later tasks still print.
                            If pnikbi(Dys) > (Fmyw / 15) Then
                                '表示可能件数を超えたらこの作業は表示しない
                                Continue For
                            End If
                            yyweek = Int((Dys - 1) / 7) + 1
                            mstr = WP3bas.wp3Sagyo(WP3bas.PjSiwakeData(hin, w))
                            Label6.Text = mstr
                            dvb = mstr.Length
                            strV = mstr

                            If Label6.Width > Fmxw Then
                                strV = GetPrintString(Fmxw)
                            End If
                            If pnikbi(Dys) <= hr Then
                                e.Graphics.DrawString(strV, PjFont, PjfontColors, Fmxw * (dowb - 1) + 2 + PrtMgn_dkarax, Fmyw * (yyweek - 1) + (pnikbi(Dys) - 1) * 13 + 2 + PrtMgn_dkaray + 20)
                            End If
                        End If
                    End If '仮登録の場合は外す
                End If
            Next w
            PjFont.Dispose()
            PjfontColors.Dispose()
        Next pjn
Memoonly:
        ' Memos run last and only when Memoprint is set. Label6 measures in the shared memo font
        ' even when a memo has its own font.
        If Memoprint Then
            '印刷処理の中に記入処理を入れる
            '2022.6 メモデータの期間表示について追加する
            Label6.Font = TukigotoMemoFont
            Dim dttmp3 As Date
            Dim dttmp0 As Date
            ' Computed the same way as dkara, so memo cell numbers match the grid.
            dttmp3 = DateAdd(DateInterval.Day, -mb, idate) 'カレンダーの起算日

            For j = 1 To Tukigotomemolabelsu
                '指定期間にそのメモマークがある場合に限って表示する
                dttmp0 = DateSerial(TukigotoMemoYear(j), TukigotoMemoMonth(j), TukigotoMemoDay(j))
                If dttmp0 > dttmp3 And dttmp0 <= DateAdd(DateInterval.Day, 42, dttmp3) Then
                    dowb = Weekday(dttmp0, FirstDayOfWeek.Sunday)
                    Dys = DateDiff(DateInterval.Day, dkara, dttmp0)

                    ' A multiple of 7 is a Saturday ending its row, so Dys 14 is row 2 and Dys 15
                    ' is row 3, the same result as Int((Dys - 1) / 7) + 1 used elsewhere.
                    If Dys Mod 7 = 0 Then
                        yyweek = Dys \ 7
                    Else
                        yyweek = Int(Dys / 7) + 1
                    End If
                    pnikbi(Dys) += 1 '該当月日のメモ件数インクリメント

                    If pnikbi(Dys) > (Fmyw / 15) Then
                        '表示可能件数を超える場合はこのメモを表示しない
                        Continue For
                    End If

                    a1str = TukigotoMemoText(j)
                    Label6.Text = a1str
                    strV = a1str

                    If Label6.Width > Fmxw Then
                        dvb = a1str.Length
                        strV = GetPrintString(Fmxw)
                    End If
                    If pnikbi(Dys) <= hr Then
                        'メモがフォントオブジェクトで指定されている場合
                        Dim DateFont As Font
                        ' A memo's own font and colour are used when set, and a colour with alpha
                        ' 0 means none was chosen. Both are created and disposed for each drawn
                        ' memo.
                        If TukigotoMemoTextFontName(j) = Nothing Then
                            DateFont = New Font(TukigotoMemoFontName, TukigotoMemoFontSize, TukigotoMemoFontStyle)
                        Else
                            DateFont = New Font(TukigotoMemoTextFontName(j), TukigotoMemoTextFontSize(j), TukigotoMemoTextFontStyle(j))
                        End If
                        Dim DateFontColors As SolidBrush

                        If TukigotoMemoTextFontColor(j).A = 0 Then '色オブジェクトがショットカットの場合（チェック外し）
                            DateFontColors = New SolidBrush(TukigotoMemoFontColor)
                        Else
                            DateFontColors = New SolidBrush(TukigotoMemoTextFontColor(j))
                        End If
                        e.Graphics.DrawString(strV, DateFont, DateFontColors, Fmxw * (dowb - 1) + 2 + PrtMgn_dkarax, Fmyw * (yyweek - 1) + (pnikbi(Dys) - 1) * 13 + 2 + PrtMgn_dkaray + 20)
                        DateFont.Dispose()
                        DateFontColors.Dispose()
                    End If
                End If
            Next j
        End If

        ' HasMorePages is never set, so one page is printed. Memoprint is cleared, so memos print
        ' again only if it is set before the next print.
        PrintDocument1.Dispose()
        Memoprint = False

    End Sub
End Class

' Builds a new binary project data file from the rows of DataGridView1, together with settings
' taken from source A or source B. PJファイル名設定 runs first, and the method stops without writing if
' FileCreateCansel is set or TmpCurrentDataPF is empty. Otherwise the AB fields are filled from
' the chosen source and file number 1 is written as one sequential stream. That stream holds
' length-prefixed strings, Integers, Booleans, colours split into components, and structures, in a
' fixed order that a reader must follow field by field. ListBox5 first supplies the group names
' and is then reused as a sort buffer. Success is shown by a message box and by setting
' NwpKirokuzumi.
Partial Public Class WP3PJFileEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes every field in one pass with no record numbers, so each FilePut lands right after the
    ''' previous one. Inserting, dropping or reordering a single write shifts everything that
    ''' follows it.
    ''' </summary>
    Private Sub 作成データ記録()

        Dim InI As Integer
        Dim Intb As Integer
        ' A, R, G and B are Integers, so each Color component (a Byte) widens to four bytes when
        ' written. Every colour in this file therefore takes 16 bytes.
        Dim A As Integer
        Dim R As Integer
        Dim G As Integer
        Dim B As Integer
        Dim Bl As Boolean
        Dim j As Integer

        Dim Tmpstr As String
        Dim K As Integer

        ' One structure is reused for every grid row. Each row overwrites the fields below before
        ' the structure is written.
        Dim TmpWP3data0 As WP3Data0
        Dim jj As Integer
        Dim k2 As Integer
        Dim k3 As Integer

        ' The flag is checked immediately after this call, and when it is True nothing is opened
        ' or written.
        PJファイル名設定()
        If FileCreateCansel = True Then
            Exit Sub
        End If

        ' In Visual Basic a String compared with Nothing is also equal when it is "", so an empty
        ' current path also exits here.
        If TmpCurrentDataPF = Nothing Then
            Exit Sub
        End If

        ' When both sources were loaded, the choice made on Panel3 stands. When neither was,
        ' 設定引継fromAB keeps whatever value it already held.
        If 読込fromA = True And 読込fromB = False Then
            設定引継fromAB = "A"
        Else
            If 読込fromB = True And 読込fromA = False Then
                設定引継fromAB = "B"
            End If
        End If

        ' If 設定引継fromAB ends up as neither "A" nor "B", the AB fields keep their earlier values.
        ' Later blocks that use a plain Else take B's values for any choice other than "A".
        If 設定引継fromAB = "A" Then
            ABWP3MemoDataFile = AWP3MemoDataFile
            ABWP3dataBackUpFolder = AWP3dataBackUpFolder
            ABWP3StartImageFile = AWP3StartImageFile
            ABWPCheckBackImage = AWPCheckBackImage
            ABWorkCheckCellStyle = AWorkCheckCellStyle
            ABWorkCheckGridColor = AWorkCheckGridColor
            AB表示形式 = A表示形式
        Else
            If 設定引継fromAB = "B" Then
                ABWP3MemoDataFile = BWP3MemoDataFile
                ABWP3dataBackUpFolder = BWP3dataBackUpFolder
                ABWP3StartImageFile = BWP3StartImageFile
                ABWPCheckBackImage = BWPCheckBackImage
                ABWorkCheckCellStyle = BWorkCheckCellStyle
                ABWorkCheckGridColor = BWorkCheckGridColor
                AB表示形式 = B表示形式
            End If
        End If

        最終PJ種類選別()

        ' Any runtime error from here on jumps to L0 and skips the remaining writes.
        On Error GoTo L0
        FileOpen(1, ABWP3DataPF, OpenMode.Binary)

        ' Strings are written in one pattern throughout: the LenB value as an Integer, then the
        ' text. The two writes must stay paired and in this order.
        InI = LenB(ABWP3DataPF)
        FilePut(1, InI)
        FilePut(1, ABWP3DataPF)
        InI = LenB(ABWPCheckBackImage)
        FilePut(1, InI)
        FilePut(1, ABWPCheckBackImage)

        InI = LenB(ABWP3MemoDataFile)
        FilePut(1, InI)
        FilePut(1, ABWP3MemoDataFile)
        InI = LenB(ABWP3dataBackUpFolder)
        FilePut(1, InI)
        FilePut(1, ABWP3dataBackUpFolder)
        InI = LenB(ABWP3StartImageFile)
        FilePut(1, InI)
        FilePut(1, ABWP3StartImageFile)

        'マーク色
        FilePut(1, 1)
        ' Five passes, one for each display mode. Each pass writes a font name with its prefix, a
        ' size, four colour Integers and a style, so the size of each entry depends only on the
        ' name's length.
        For InI = 1 To 5 'ZyoubunNo
            If 設定引継fromAB = "A" Then
                ' These copies feed only the writes in this loop; the colour is read directly from
                ' the A or B array.
                ABHyoziModeFontName(InI) = AHyoziModeFontName(InI)
                ABHyoziModeFontSize(InI) = AHyoziModeFontSize(InI)
                ABHyozimodeFontStyle(InI) = AHyozimodeFontStyle(InI)
            Else
                If 設定引継fromAB = "B" Then
                    ABHyoziModeFontName(InI) = BHyoziModeFontName(InI)
                    ABHyoziModeFontSize(InI) = BHyoziModeFontSize(InI)
                    ABHyozimodeFontStyle(InI) = BHyozimodeFontStyle(InI)
                End If
            End If
            Intb = LenB(ABHyoziModeFontName(InI))
            FilePut(1, Intb)
            FilePut(1, ABHyoziModeFontName(InI))

            FilePut(1, ABHyoziModeFontSize(InI))
            If 設定引継fromAB = "A" Then
                A = AHyoziModeFontColor(InI).A
                FilePut(1, A)
                R = AHyoziModeFontColor(InI).R
                FilePut(1, R)
                G = AHyoziModeFontColor(InI).G
                FilePut(1, G)
                B = AHyoziModeFontColor(InI).B
                FilePut(1, B)

            Else
                A = BHyoziModeFontColor(InI).A
                FilePut(1, A)
                R = BHyoziModeFontColor(InI).R
                FilePut(1, R)
                G = BHyoziModeFontColor(InI).G
                FilePut(1, G)
                B = BHyoziModeFontColor(InI).B
                FilePut(1, B)

            End If
            ' CInt fixes the style at four bytes in the stream.
            FilePut(1, CInt(ABHyozimodeFontStyle(InI)))
        Next
        If 設定引継fromAB = "A" Then
            Intb = Atomenmae
        Else
            Intb = Btomenmae
        End If
        FilePut(1, Intb)

        If 設定引継fromAB = "A" Then
            Intb = Atomenato
        Else
            Intb = Btomenato
        End If
        FilePut(1, Intb)

        Dim reS As New Random
        Dim reNumber As Integer
        ' Random.Next excludes its upper bound, so the value lies in 100000000 through 1999999999.
        ' Two files created in turn will normally differ here.
        reNumber = reS.Next(100000000, 2000000000)
        FilePut(1, reNumber)

        Bl = False
        FilePut(1, Bl)

        Tmpstr = Nothing
        Intb = LenB(Tmpstr)
        FilePut(1, Intb)
        FilePut(1, Tmpstr)

        If 設定引継fromAB = "A" Then
            A = APJkogoBackcolor1.A
            R = APJkogoBackcolor1.R
            G = APJkogoBackcolor1.G
            B = APJkogoBackcolor1.B
            FilePut(1, A)
            FilePut(1, R)
            FilePut(1, G)
            FilePut(1, B)

        Else
            If 設定引継fromAB = "B" Then
                A = BPJkogoBackcolor1.A
                R = BPJkogoBackcolor1.R
                G = BPJkogoBackcolor1.G
                B = BPJkogoBackcolor1.B
                FilePut(1, A)
                FilePut(1, R)
                FilePut(1, G)
                FilePut(1, B)

            End If
        End If

        If 設定引継fromAB = "A" Then
            A = APJkogoBackcolor2.A
            R = APJkogoBackcolor2.R
            G = APJkogoBackcolor2.G
            B = APJkogoBackcolor2.B
            FilePut(1, A)
            FilePut(1, R)
            FilePut(1, G)
            FilePut(1, B)

        Else
            If 設定引継fromAB = "B" Then
                A = BPJkogoBackcolor2.A
                R = BPJkogoBackcolor2.R
                G = BPJkogoBackcolor2.G
                B = BPJkogoBackcolor2.B
                FilePut(1, A)
                FilePut(1, R)
                FilePut(1, G)
                FilePut(1, B)

            End If
        End If

        '0=各月グラデーション
        '1=指定なし行ごと色帯
        '2=PJ進捗の種類ごとの色帯
        '3=月ごと相対月
        If 設定引継fromAB = "A" Then
            ' The mode value, whose meanings are listed above, is stored in
            ' ABKisuGusuTukibetuColor and then written unchanged.
            ABKisuGusuTukibetuColor = AKisuGusuTukibetuColor
        Else
            ABKisuGusuTukibetuColor = BKisuGusuTukibetuColor
        End If
        FilePut(1, ABKisuGusuTukibetuColor)

        If 設定引継fromAB = "A" Then
            A = AKisugetuColor.A
            R = AKisugetuColor.R
            G = AKisugetuColor.G
            B = AKisugetuColor.B
            FilePut(1, A)
            FilePut(1, R)
            FilePut(1, G)
            FilePut(1, B)

        Else
            A = BKisugetuColor.A
            R = BKisugetuColor.R
            G = BKisugetuColor.G
            B = BKisugetuColor.B
            FilePut(1, A)
            FilePut(1, R)
            FilePut(1, G)
            FilePut(1, B)

        End If

        If 設定引継fromAB = "A" Then
            A = AGusugetuColor.A
            R = AGusugetuColor.R
            G = AGusugetuColor.G
            B = AGusugetuColor.B
            FilePut(1, A)
            FilePut(1, R)
            FilePut(1, G)
            FilePut(1, B)

        Else
            A = BGusugetuColor.A
            R = BGusugetuColor.R
            G = BGusugetuColor.G
            B = BGusugetuColor.B
            FilePut(1, A)
            FilePut(1, R)
            FilePut(1, G)
            FilePut(1, B)

        End If


        If 設定引継fromAB = "A" Then
            Bl = APJgotoColor
            FilePut(1, Bl)
        Else
            Bl = BPJgotoColor
            FilePut(1, Bl)
        End If

        ' An empty grid forces the project count to 0, so the per-project loop below writes
        ' nothing.
        If DataGridView1.Rows.Count = 0 Then
            ABPjsu = 0
        End If

        ' Each project then gets a fixed entry. With ABPjsu = 3 there are three entries, each made
        ' of a length prefix, the name, 9, four colour Integers and 0.
        FilePut(1, ABPjsu) '/////ＰＪ数
        For InI = 1 To ABPjsu
            ' The font name and size 9 are constants. Only the colour comes from the source,
            ' through PJFontIro with the index InI.
            Intb = LenB("ＭＳ Ｐ明朝") '字体・
            FilePut(1, Intb)
            FilePut(1, "ＭＳ Ｐ明朝")
            FilePut(1, 9)
            If 設定引継fromAB = "A" Then '/////ＰＪ名フォント色
                A = PJFontIro(APJFontArry3, InI).A
                FilePut(1, A)
                R = PJFontIro(APJFontArry3, InI).R
                FilePut(1, R)
                G = PJFontIro(APJFontArry3, InI).G
                FilePut(1, G)
                B = PJFontIro(APJFontArry3, InI).B
                FilePut(1, B)
            Else
                A = PJFontIro(BPJFontArry3, InI).A
                FilePut(1, A)
                R = PJFontIro(BPJFontArry3, InI).R
                FilePut(1, R)
                G = PJFontIro(BPJFontArry3, InI).G
                FilePut(1, G)
                B = PJFontIro(BPJFontArry3, InI).B
                FilePut(1, B)

            End If
            FilePut(1, 0) '/////スタイル
        Next


        If 設定引継fromAB = "A" Then
            ABUseAppName = AUseAppName
        Else
            ABUseAppName = BUseAppName
        End If
        Intb = LenB(ABUseAppName)
        FilePut(1, Intb)
        FilePut(1, ABUseAppName)

        If 設定引継fromAB = "A" Then
            ABUseAppPathandExeFileName = AUseAppPathandExeFileName
        Else
            ABUseAppPathandExeFileName = BUseAppPathandExeFileName
        End If
        Intb = LenB(ABUseAppPathandExeFileName)

        FilePut(1, Intb)
        FilePut(1, ABUseAppPathandExeFileName)

        If 設定引継fromAB = "A" Then
            ABUseDataFileName = AUseDataFileName
        Else
            ABUseDataFileName = BUseDataFileName
        End If
        Intb = LenB(ABUseDataFileName)

        FilePut(1, Intb)
        FilePut(1, ABUseDataFileName)

        If 設定引継fromAB = "A" Then
            ABUseDataFilePathandName = AUseDataFilePathandName
        Else
            ABUseDataFilePathandName = BUseDataFilePathandName
        End If
        Intb = LenB(ABUseDataFilePathandName)

        '設定メニュー
        FilePut(1, Intb)
        FilePut(1, ABUseDataFilePathandName)


        ' 起動時表示画面: 0 starts WorkPlan3 on its main window (another value hides it).
        Intb = 0
        FilePut(1, Intb)

        ' These three Integers are written as constants and do not depend on the source.
        Intb = 600
        FilePut(1, Intb)
        Intb = 2
        FilePut(1, Intb)
        Intb = 0
        FilePut(1, Intb)

        Intb = 200

        ' 5 modes × 5 columns (j = 0 to 4) gives 25 Integers, written mode by mode.
        For InI = 1 To 5 'ZyoubunNo
            For j = 0 To 4
                If 設定引継fromAB = "A" Then
                    Intb = AHyozimodeColwidth(InI, j)
                    FilePut(1, Intb)
                Else
                    Intb = BHyozimodeColwidth(InI, j)
                    FilePut(1, Intb)
                End If
            Next

        Next

        If 設定引継fromAB = "A" Then
            ABKensakudirectry = AKensakudirectry
        Else
            ABKensakudirectry = BKensakudirectry
        End If
        Intb = LenB(ABKensakudirectry)

        FilePut(1, Intb)
        FilePut(1, ABKensakudirectry)

        ' The row count is written here, before the records themselves, which are written further
        ' down in the same number.
        FilePut(1, DataGridView1.Rows.Count)

        'これまでのＰＪグループ数
        TmpGroupsu = GetGroupsu()

        Intb = TmpGroupsu
        FilePut(1, Intb)
        ' With no groups, a 0 prefix and an empty string take the place of the name list.
        If TmpGroupsu = 0 Then
            FilePut(1, 0)
            FilePut(1, "")
        Else
            For InI = 1 To TmpGroupsu
                Tmpstr = ListBox5.Items.Item(InI - 1)
                Intb = LenB(Tmpstr)
                FilePut(1, Intb)
                FilePut(1, Tmpstr)
            Next
        End If

        ' Clearing must come after the group names are written, because the same list then becomes
        ' the sort buffer.
        ListBox5.Items.Clear()

        ' One 200 per group, or a single 0 when there are none. Eleven more 200s follow
        ' regardless.
        If TmpGroupsu = 0 Then
            FilePut(1, 0)

        Else
            For InI = 1 To TmpGroupsu
                '200以上で
                FilePut(1, 200)
            Next
        End If

        For ito20 As Integer = 1 To 11
            FilePut(1, 200)
        Next

        ' WorkPlan3 takes each project's records as one run when it opens a file (its own writer
        ' keeps them so), so they go out in the order it sorts them: 実施日, project, 作業予定日,
        ' 作業内容. ListBox5 is sorted; the row number rides in the last four characters.
        For K = 0 To DataGridView1.Rows.Count - 1
            ' Format "000#" pads the row index to four digits: row 7 gives "0007" and row 12 gives
            ' "0012". Because the list is sorted, items are ordered by the concatenated column
            ' text first.
            ListBox5.Items.Add(DataGridView1.Item("実施日", K).Value & DataGridView1.Item("プロジェクト名", K).Value & DataGridView1.Item("作業予定日", K).Value & DataGridView1.Item("作業内容", K).Value & K.ToString("000#"))
        Next

        For jj = 0 To ListBox5.Items.Count - 1
            ' The last four characters give back the grid row. An item ending in "0012" reads row
            ' 12, so the record is written in sorted order but with its own row's values.
            K = CInt(Strings.Right(ListBox5.Items(jj), 4))
            ' Each field comes from the named grid column of that row. Yobi2 is always cleared.
            TmpWP3data0.group = DataGridView1.Item("グループ名", K).Value
            TmpWP3data0.Zissibi = DataGridView1.Item("実施日", K).Value
            TmpWP3data0.Project = DataGridView1.Item("プロジェクト名", K).Value
            TmpWP3data0.Sagyo = DataGridView1.Item("作業内容", K).Value
            TmpWP3data0.Sagyoyoteibi = DataGridView1.Item("作業予定日", K).Value
            TmpWP3data0.Bikoran = DataGridView1.Item("備考欄", K).Value
            TmpWP3data0.Yobi1 = DataGridView1.Item("DelKill", K).Value
            TmpWP3data0.Yobi2 = Nothing
            TmpWP3data0.FileData = DataGridView1.Item("WP3DataFile", K).Value
            TmpWP3data0.Syoribi = DataGridView1.Item("処理日", K).Value

            ' A row added or pasted in the grid may hold Nothing or "" here (CBool("") throws):
            ' only "True" marks the record.
            TmpWP3data0.MarkOnOff = (LCase(DataGridView1.Item("MarkOnOff", K).Value) = "true")

            ' The whole structure goes out with a single FilePut, one record per grid row.
            FilePut(1, TmpWP3data0)

        Next

        ' Style and grid colour come from the AB fields set at the top, not from a per-branch
        ' choice.
        FilePut(1, ABWorkCheckCellStyle)
        A = ABWorkCheckGridColor.A
        R = ABWorkCheckGridColor.R
        G = ABWorkCheckGridColor.G
        B = ABWorkCheckGridColor.B
        FilePut(1, A)
        FilePut(1, R)
        FilePut(1, G)
        FilePut(1, B)

        Intb = LenB(AB表示形式)

        FilePut(1, Intb)
        FilePut(1, AB表示形式)

        ' When monthly memos are carried over, TukigotoMemoKiroku writes this block. Otherwise a
        ' default block takes its place: a count of 0, the fixed font at size 9, then five zeros
        ' (style and colour A,R,G,B).
        If TukigotoMemoHikitugi = True Then
            TukigotoMemoKiroku()

        Else
            '月毎メモの全体設定
            FilePut(1, 0)
            Intb = LenB("ＭＳ Ｐ明朝") '字体・
            FilePut(1, Intb)
            FilePut(1, "ＭＳ Ｐ明朝")
            FilePut(1, 9)
            FilePut(1, 0)
            FilePut(1, 0)
            FilePut(1, 0)
            FilePut(1, 0)
            FilePut(1, 0)
        End If


        ' Constant Integers: 1, 1, then 1100, 600, 20, 20, 800, 500, 3, six zeros, and the group
        ' 1100, 600, 20, 20 three more times. None of them depends on the source, but the count
        ' and order must match the layout.
        Intb = 1
        FilePut(1, Intb)
        Intb = 1
        FilePut(1, Intb)
        Intb = 1100

        FilePut(1, Intb)
        Intb = 600
        FilePut(1, Intb)
        Intb = 20
        FilePut(1, Intb)
        Intb = 20
        FilePut(1, Intb)
        Intb = 800
        FilePut(1, Intb)
        Intb = 500
        FilePut(1, Intb)
        Intb = 3
        FilePut(1, Intb)
        Intb = 0
        FilePut(1, Intb)
        Intb = 0
        FilePut(1, Intb)
        Intb = 0
        FilePut(1, Intb)
        Intb = 0
        FilePut(1, Intb)
        Intb = 0
        FilePut(1, Intb)
        Intb = 0
        FilePut(1, Intb)
        Intb = 1100
        FilePut(1, Intb)
        Intb = 600
        FilePut(1, Intb)
        Intb = 20
        FilePut(1, Intb)
        Intb = 20
        FilePut(1, Intb)



        Intb = 1100
        FilePut(1, Intb)
        Intb = 600
        FilePut(1, Intb)
        Intb = 20
        FilePut(1, Intb)
        Intb = 20
        FilePut(1, Intb)


        'フォームの初期装飾
        Intb = 1100
        FilePut(1, Intb)
        Intb = 600
        FilePut(1, Intb)
        Intb = 20
        FilePut(1, Intb)
        Intb = 20
        FilePut(1, Intb)

        '適用ボタンエンターした時の各追加、読込時のデフォールト書式指定
        Bl = False
        ' Three Booleans and two Integers follow, each taken from the chosen source in this order:
        ' CpAddPJ, automatic backup, backup frequency, backup weekday, monthly progress display.
        ' Two more Booleans for the multi-row year views come after them.
        If 設定引継fromAB = "A" Then
            Bl = ACpAddPJ
        Else
            Bl = BCpAddPJ
        End If
        FilePut(1, Bl)

        If 設定引継fromAB = "A" Then
            Bl = A定期自動バックアップ
        Else
            Bl = B定期自動バックアップ
        End If
        FilePut(1, Bl)

        If 設定引継fromAB = "A" Then
            Intb = Aバックアップ頻度
        Else
            Intb = Bバックアップ頻度
        End If
        FilePut(1, Intb)

        If 設定引継fromAB = "A" Then
            Intb = Aバックアップ指定曜日
        Else
            Intb = Bバックアップ指定曜日
        End If
        FilePut(1, Intb)

        If 設定引継fromAB = "A" Then
            Bl = ATukibetuSintyokuHyozisutaio
        Else
            Bl = BTukibetuSintyokuHyozisutaio
        End If
        FilePut(1, Bl)

        If 設定引継fromAB = "A" Then
            Bl = A年間複数行表示
        Else
            Bl = B年間複数行表示
        End If
        FilePut(1, Bl)

        If 設定引継fromAB = "A" Then
            Bl = A過去年複数行表示
        Else
            Bl = B過去年複数行表示
        End If
        FilePut(1, Bl)

        ' The template count is written first. The arrays are 1-based, so k2 = 0 writes no records
        ' and no template fonts.
        k2 = 0
        If 設定引継fromAB = "A" Then
            k2 = A定型データ数
        Else
            k2 = B定型データ数
        End If
        FilePut(1, k2)


        If 設定引継fromAB = "A" Then
            For jj = 1 To k2
                定型データ.hyozibi = Ahyozibi(jj)

                定型データ.hyozituki = Ahyozituki(jj)
                定型データ.hyozisyu = Ahyozisyu(jj)
                定型データ.hyozitext = Ahyozitext(jj)

                定型データ.hyoziyobi = Ahyoziyobi(jj)
                定型データ.hyoziyobinumber = Ahyoziyobinumber(jj)

                ' Each template entry is one 定型データ structure, filled afresh from the same index of
                ' the source arrays.
                FilePut(1, 定型データ)

            Next
        Else
            For jj = 1 To k2
                定型データ.hyozibi = Bhyozibi(jj)

                定型データ.hyozituki = Bhyozituki(jj)
                定型データ.hyozisyu = Bhyozisyu(jj)
                定型データ.hyozitext = Bhyozitext(jj)

                定型データ.hyoziyobi = Bhyoziyobi(jj)
                定型データ.hyoziyobinumber = Bhyoziyobinumber(jj)
                FilePut(1, 定型データ)

            Next
        End If

        ' Fixed block: 0, an empty string, 0, then five 1s.
        FilePut(1, 0)
        FilePut(1, "")
        FilePut(1, 0)
        For InI = 1 To 5
            FilePut(1, 1)
        Next

        ' Template fonts are written in a second pass, after all template records, not interleaved
        ' with them (the layout WorkPlan3 reads: no display flag here).
        For jj = 1 To k2
            If 設定引継fromAB = "A" Then
                定型Fnt.定型FntName = A定型FntName(jj)
                定型Fnt.定型FntSize = A定型FntSize(jj)
                定型Fnt.定型FntStyle = A定型FntStyle(jj)
                ' A template font is its 定型Fnt structure followed by four colour Integers, so each
                ' template adds one structure plus 16 bytes here.
                FilePut(1, 定型Fnt)
                A = A定型FntColor(jj).A
                FilePut(1, A)
                R = A定型FntColor(jj).R
                FilePut(1, R)
                G = A定型FntColor(jj).G
                FilePut(1, G)
                B = A定型FntColor(jj).B
                FilePut(1, B)
            Else
                定型Fnt.定型FntName = B定型FntName(jj)
                定型Fnt.定型FntSize = B定型FntSize(jj)
                定型Fnt.定型FntStyle = B定型FntStyle(jj)
                FilePut(1, 定型Fnt)
                A = B定型FntColor(jj).A
                FilePut(1, A)
                R = B定型FntColor(jj).R
                FilePut(1, R)
                G = B定型FntColor(jj).G
                FilePut(1, G)
                B = B定型FntColor(jj).B
                FilePut(1, B)
            End If
        Next

        ' The year-template count is the source's own 年定型データ数.
        k3 = 0
        If 設定引継fromAB = "A" Then
            k3 = A年定型データ数
        Else
            k3 = B年定型データ数
        End If

        ' Year templates are written entry by entry: record, font structure, then colour. Unlike
        ' the templates above, these three parts are interleaved.
        FilePut(1, k3)
        If 設定引継fromAB = "A" Then
            For jj = 1 To k3

                年定型データ.年表示DataType = A年表示DataType(jj)
                年定型データ.年表示テキスト = A年表示テキスト(jj)
                年定型データ.年表示起点日 = A年表示起点日(jj)
                年定型データ.付加表示文字列 = A付加表示文字列(jj)
                FilePut(1, 年定型データ)
                年定型Fnt.年定型FntName = A年定型FntName(jj)
                年定型Fnt.年定型FntSize = A年定型FntSize(jj)
                年定型Fnt.年定型FntStyle = A年定型FntStyle(jj)
                FilePut(1, 年定型Fnt)
                A = A年定型FntColor(jj).A
                R = A年定型FntColor(jj).R
                G = A年定型FntColor(jj).G
                B = A年定型FntColor(jj).B

                FilePut(1, A)
                FilePut(1, R)
                FilePut(1, G)
                FilePut(1, B)

            Next
        Else
            For jj = 1 To k3

                年定型データ.年表示DataType = B年表示DataType(jj)
                年定型データ.年表示テキスト = B年表示テキスト(jj)
                年定型データ.年表示起点日 = B年表示起点日(jj)
                年定型データ.付加表示文字列 = B付加表示文字列(jj)
                FilePut(1, 年定型データ)
                年定型Fnt.年定型FntName = B年定型FntName(jj)
                年定型Fnt.年定型FntSize = B年定型FntSize(jj)
                年定型Fnt.年定型FntStyle = B年定型FntStyle(jj)
                FilePut(1, 年定型Fnt)
                A = B年定型FntColor(jj).A
                R = B年定型FntColor(jj).R
                G = B年定型FntColor(jj).G
                B = B年定型FntColor(jj).B

                FilePut(1, A)
                FilePut(1, R)
                FilePut(1, G)
                FilePut(1, B)

            Next
        End If

        ' WorkPlan3 reads on to the fields its own writer puts here: column-width auto adjust, the
        ' list form, each memo's colour (A = 0: the default) and font (no name: the default), the
        ' calendar image, two start options, the template display periods and, last, the group
        ' selection. All Group selected is what shows the rows there.
        FilePut(1, False)
        Intb = LenB("月毎表示")
        FilePut(1, Intb)
        FilePut(1, "月毎表示")
        ' Memo entries count only when monthly memos are carried over. With Memosu = 3 this writes
        ' 12 Integer zeros, then three triples of a Short 0 (two bytes) and two Integer zeros.
        Dim Memosu As Integer = If(TukigotoMemoHikitugi, ABTukigotomemolabelsu, 0)
        For InI = 1 To 4 * Memosu
            FilePut(1, 0)
        Next
        For InI = 1 To Memosu
            FilePut(1, CShort(0))
            FilePut(1, 0)
            FilePut(1, 0)
        Next
        FilePut(1, 0)
        FilePut(1, False)
        FilePut(1, False)
        ' One zero per period, with two for each template and one for each year template. For
        ' example, k2 = 2 and k3 = 1 give 5 zeros.
        For InI = 1 To 2 * k2 + k3
            FilePut(1, 0)
        Next
        ' True, then one False for each group written earlier, so this count must equal
        ' TmpGroupsu.
        FilePut(1, True)
        For InI = 1 To TmpGroupsu
            FilePut(1, False)
        Next

' This point is reached both after normal completion and after any error since On Error, so the
' file is always closed; Err.Number is 0 only when everything above was written.
L0:
        ' Closing number 1 here frees it for the next FileOpen, whether the writes finished or
        ' not.
        FileClose(1)
        ' The message reports the new file name and asks for settings to be redone after loading.
        ' NwpKirokuzumi is set only on this success path.
        If Err.Number = 0 And TmpCurrentDataPF <> Nothing Then
            MsgBox("「" & ABWP3DataPF & "」 が新しく作られました。" & vbCrLf & "作成データには各種設定の一部が引き継がれません。" & vbCrLf & "読み込んだ後は各種設定を行ってください。")
            NwpKirokuzumi = True
        End If
    End Sub

End Class

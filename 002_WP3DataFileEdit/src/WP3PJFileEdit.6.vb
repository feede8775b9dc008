' Loads a binary data file, whose path is in AWP3DataPF, into the form's fields and arrays,
' reading it in sequence through file number 1. DataInputToA reads length-prefixed strings,
' integer counts, colours stored as four integers and whole structures in one fixed order, so the
' file's layout must follow exactly this order. Before each variable-length string or count is
' used, it is passed to EnsureWithinFile, which compares it with the bytes still left. Errors in
' the first part close the file and are rethrown, while errors in the trailing optional part stop
' loading and keep what was already read or defaulted.
Partial Public Class WP3PJFileEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every array filled here is 1-based: ReDim X(n) creates indices 0 to n, only 1 to n are
    ''' written, and index 0 keeps its default value.
    ''' </summary>
    Private Sub DataInputToA()
        Dim ACDSNX As Integer
        Dim R, BRR As Integer
        Dim A1, R1, G1, B1 As Integer
        Dim DMY As Integer
        Dim FNS As String

        ListBox1.Items.Clear()
        ListBox3.Items.Clear()
        Label5.Text = AWP3DataPF
        ' The file is opened before On Error is set, so a failure to open propagates directly.
        ' From the next line on, errors go to ErrOpen, which closes file 1 and rethrows. File
        ' number 1 must not already be open.
        FileOpen(1, AWP3DataPF, OpenMode.Binary, , , -1)
        On Error GoTo ErrOpen

        'WP3CnstFile 
        FileGet(1, R)
        EnsureWithinFile(1, R)
        ' Each string is stored as a 4-byte integer length followed by its characters. Space(R)
        ' sizes the variable because FileGet on a string in binary mode reads as many characters
        ' as the string already holds.
        BWP3DataPF = Space(R)
        FileGet(1, BWP3DataPF)

        FileGet(1, R)
        EnsureWithinFile(1, R)
        AWPCheckBackImage = Space(R)
        FileGet(1, AWPCheckBackImage)

        FileGet(1, R)
        EnsureWithinFile(1, R)
        AWP3MemoDataFile = Space(R)
        FileGet(1, AWP3MemoDataFile)

        FileGet(1, R)
        EnsureWithinFile(1, R)
        AWP3dataBackUpFolder = Space(R)
        FileGet(1, AWP3dataBackUpFolder)

        FileGet(1, R)
        EnsureWithinFile(1, R)
        AWP3StartImageFile = Space(R)
        FileGet(1, AWP3StartImageFile)

        ' This count is copied to ACDSN and RR, and RR is raised to 1 at the end if it is 0.
        FileGet(1, ACDSNX)
        ACDSN = ACDSNX
        RR = ACDSN

        ' Each of five display modes is stored as a font name, a size, four colour integers and a
        ' style value, in that order.
        For BRR = 1 To 5
            FileGet(1, R)
            EnsureWithinFile(1, R)
            AHyoziModeFontName(BRR) = Space(R)
            FileGet(1, AHyoziModeFontName(BRR))
            FileGet(1, R)
            AHyoziModeFontSize(BRR) = R

            FileGet(1, R1)
            FileGet(1, G1)
            FileGet(1, B1)
            FileGet(1, A1)

            ' Color.FromArgb takes alpha first, so the values read as R1, G1, B1, A1 become alpha,
            ' red, green and blue. Any value outside 0 to 255 raises an error, which at this point
            ' goes to ErrOpen.
            AHyoziModeFontColor(BRR) = Color.FromArgb(R1, G1, B1, A1)
            FileGet(1, R)
            AHyozimodeFontStyle(BRR) = CType(R, FontStyle)
        Next BRR

        FileGet(1, Atomenmae)
        FileGet(1, Atomenato)
        ' The value read into DMY is not kept; the read only moves the position past it.
        FileGet(1, DMY)
        FileGet(1, ATitlesitei)
        FileGet(1, R)

        Dim NNKS As String
        Dim NNK As String
        Dim ANNK() As String
        Dim ANNK1() As Object
        Dim mm As Integer
        EnsureWithinFile(1, R)
        NNKS = Space(R)
        FileGet(1, NNKS)
        NNK = NNKS

        ' Space(0) gives an empty string, which compares equal to vbNullString, so an empty list
        ' yields 20 titles all set to the literal. Otherwise "a,b,c" splits into indices 0 to 2
        ' and the titles land at 1 to 3.
        If NNK = vbNullString Then
            ReDim AGroupsiteiTitlemei(20)
            For BRR = 1 To 20
                AGroupsiteiTitlemei(BRR) = "実施予定日"
            Next BRR
        Else
            ANNK = Split(NNK, ",")
            ReDim ANNK1(UBound(ANNK) + 1)
            ReDim AGroupsiteiTitlemei(UBound(ANNK) + 1)
            For mm = 0 To UBound(ANNK)
                ANNK1(mm + 1) = ANNK(mm)
                AGroupsiteiTitlemei(mm + 1) = ANNK(mm)
            Next mm
        End If

        FileGet(1, R1)
        FileGet(1, G1)
        FileGet(1, B1)
        FileGet(1, A1)

        APJkogoBackcolor1 = Color.FromArgb(R1, G1, B1, A1)

        FileGet(1, R1)
        FileGet(1, G1)
        FileGet(1, B1)
        FileGet(1, A1)

        APJkogoBackcolor2 = Color.FromArgb(R1, G1, B1, A1)

        FileGet(1, AKisuGusuTukibetuColor)
        FileGet(1, R1)
        FileGet(1, G1)
        FileGet(1, B1)
        FileGet(1, A1)

        AKisugetuColor = Color.FromArgb(R1, G1, B1, A1)

        FileGet(1, R1)
        FileGet(1, G1)
        FileGet(1, B1)
        FileGet(1, A1)

        AGusugetuColor = Color.FromArgb(R1, G1, B1, A1)
        FileGet(1, APJgotoColor)
        FileGet(1, APjsu)
        ' APjsu sizes four parallel arrays, so it is checked against the remaining bytes before
        ' the ReDim.
        EnsureWithinFile(1, APjsu)

        ReDim APJFontArry1(APjsu)
        ReDim APJFontArry2(APjsu)
        ReDim APJFontArry3(APjsu)
        ReDim APJFontArry4(APjsu)

        For BRR = 1 To APjsu
            FileGet(1, R)
            EnsureWithinFile(1, R)
            FNS = Space(R)
            FileGet(1, FNS)
            APJFontArry1(BRR) = FNS
            ' A stored name containing a period is replaced with the fixed font name in the
            ' literal.
            If InStr(APJFontArry1(BRR), ".") > 0 Then
                APJFontArry1(BRR) = "ＭＳ Ｐ明朝"
            End If

            FileGet(1, R)
            APJFontArry2(BRR) = R
            ' Sizes above 12 become 9.
            If APJFontArry2(BRR) > 12 Then
                APJFontArry2(BRR) = 9
            End If

            FileGet(1, R1)
            FileGet(1, G1)
            FileGet(1, B1)
            FileGet(1, A1)

            ' Only components above 255 are replaced, and in that case the whole colour falls back
            ' to black.
            If R1 > 255 Or G1 > 255 Or B1 > 255 Or A1 > 255 Then
                APJFontArry3(BRR) = Color.Black
            Else
                APJFontArry3(BRR) = Color.FromArgb(R1, G1, B1, A1)
            End If

            FileGet(1, R)
            APJFontArry4(BRR) = CType(R, FontStyle)
            ' Style values above 5 become Regular. For example, 6 (Italic with Underline) is
            ' reset, while 5 (Bold with Underline) is kept.
            If APJFontArry4(BRR) > 5 Then
                APJFontArry4(BRR) = FontStyle.Regular
            End If
        Next BRR

        FileGet(1, R)
        EnsureWithinFile(1, R)
        AUseAppName = Space(R)
        FileGet(1, AUseAppName)
        ' The literal 指定なし in the file is turned into an empty value for this path and the next
        ' three. The fourth uses "", which compares equal to vbNullString.
        If AUseAppName = "指定なし" Then
            AUseAppName = vbNullString
        End If

        FileGet(1, R)
        EnsureWithinFile(1, R)
        AUseAppPathandExeFileName = Space(R)
        FileGet(1, AUseAppPathandExeFileName)
        If AUseAppPathandExeFileName = "指定なし" Then
            AUseAppPathandExeFileName = vbNullString
        End If

        FileGet(1, R)
        EnsureWithinFile(1, R)
        AUseDataFileName = Space(R)
        FileGet(1, AUseDataFileName)
        If AUseDataFileName = "指定なし" Then
            AUseDataFileName = vbNullString
        End If

        FileGet(1, R)
        EnsureWithinFile(1, R)
        AUseDataFilePathandName = Space(R)
        FileGet(1, AUseDataFilePathandName)
        If AUseDataFilePathandName = "指定なし" Then
            AUseDataFilePathandName = ""
        End If

        FileGet(1, AFirstLoadScreen)
        ' The integer read into R between these two fields is skipped.
        FileGet(1, R)
        FileGet(1, ABeforeNowYear)

        FileGet(1, 0)


        Dim BL As Integer
        ' Column widths for five modes with five columns each, read as 25 integers: mode 1 columns
        ' 0 to 4, then mode 2, and so on. AHyozimodeColwidth is not resized here, so it must
        ' already cover (5, 4).
        For BRR = 1 To 5
            For BL = 0 To 4
                FileGet(1, R)
                AHyozimodeColwidth(BRR, BL) = R
            Next BL
        Next BRR


        FileGet(1, R)
        EnsureWithinFile(1, R)
        AKensakudirectry = Space(R)
        FileGet(1, AKensakudirectry)
        ' An empty directory string falls back to "C:".
        If AKensakudirectry = "" Then
            AKensakudirectry = "C:"
        End If

        FileGet(1, R)
        EnsureWithinFile(1, R)
        ' The record count and the group count both size arrays below, so each is checked first.
        Azenwpdatasu = R
        FileGet(1, Agroupsu)
        EnsureWithinFile(1, Agroupsu)

        ReDim AgroupSyurui(Agroupsu)

        For BRR = 1 To Agroupsu
            FileGet(1, R)
            EnsureWithinFile(1, R)
            AgroupSyurui(BRR) = Space(R)
            FileGet(1, AgroupSyurui(BRR))
        Next BRR

        ReDim ANenkanColwidth(Agroupsu)
        For BRR = 1 To Agroupsu
            FileGet(1, ANenkanColwidth(BRR))
        Next BRR
        ' AkakonenColwidth is not resized here, so it must already have an index 11 before this
        ' method runs.
        For BRR = 1 To 11
            FileGet(1, AkakonenColwidth(BRR))
        Next BRR

        ReDim Awp3group(Azenwpdatasu)
        ReDim Awp3Zissibi(Azenwpdatasu)
        ReDim Awp3Project(Azenwpdatasu)
        ReDim Awp3Sagyo(Azenwpdatasu)
        ReDim Awp3Sagyoyoteibi(Azenwpdatasu)
        ReDim Awp3Bikoran(Azenwpdatasu)
        ReDim AWP3DelKill(Azenwpdatasu)
        ReDim AWP3TmpDataSelialNumber(Azenwpdatasu)
        ReDim Awp3FileData(Azenwpdatasu)
        ReDim Awp3Syoribi(Azenwpdatasu)
        ReDim Awp3MarkOnOff(Azenwpdatasu)

        For BRR = 1 To Azenwpdatasu
            ' Each record is read as a whole structure at the current position (record number -1)
            ' and split into the parallel arrays. AWP3TmpDataSelialNumber keeps the record's
            ' 1-based position in the file, so the third record gets 3.
            FileGet(1, WP3Data, -1)
            Awp3group(BRR) = WP3Data.group
            Awp3Zissibi(BRR) = WP3Data.Zissibi
            Awp3Project(BRR) = WP3Data.Project
            Awp3Sagyo(BRR) = WP3Data.Sagyo
            Awp3Sagyoyoteibi(BRR) = WP3Data.Sagyoyoteibi
            Awp3Bikoran(BRR) = WP3Data.Bikoran
            AWP3DelKill(BRR) = WP3Data.Yobi1
            AWP3TmpDataSelialNumber(BRR) = BRR
            Awp3FileData(BRR) = WP3Data.FileData
            Awp3Syoribi(BRR) = WP3Data.Syoribi
            Awp3MarkOnOff(BRR) = WP3Data.MarkOnOff
        Next BRR
        FileGet(1, AWorkCheckCellStyle)
        FileGet(1, R1)
        FileGet(1, G1)
        FileGet(1, B1)
        FileGet(1, A1)
        AWorkCheckGridColor = Color.FromArgb(R1, G1, B1, A1)
        FileGet(1, R)
        EnsureWithinFile(1, R)
        A表示形式 = Space(R)
        FileGet(1, A表示形式)

        FileGet(1, ATukigotomemolabelsu)
        EnsureWithinFile(1, ATukigotomemolabelsu)
        ' Defaults are assigned before the stored font fields are read. The Font object is rebuilt
        ' from the read values further down.
        ATukigotoMemoFont = New Font("ＭＳ　Ｐ明朝", 9, FontStyle.Regular)
        ATukigotoMemoFontName = "ＭＳ　Ｐ明朝"
        ATukigotoMemoFontSize = 9
        ATukigotoMemoFontColor = Color.Brown
        ATukigotoMemoFontStyle = FontStyle.Regular


        FileGet(1, R)

        EnsureWithinFile(1, R)
        ATukigotoMemoFontName = Space(R)
        FileGet(1, ATukigotoMemoFontName)
        ' An empty name falls back to the literal, and a size of 0 falls back to 9.
        If ATukigotoMemoFontName = vbNullString Then
            ATukigotoMemoFontName = "ＭＳ　Ｐ明朝"
        End If

        FileGet(1, ATukigotoMemoFontSize)
        If ATukigotoMemoFontSize = 0 Then
            ATukigotoMemoFontSize = 9
        End If
        FileGet(1, R)
        ATukigotoMemoFontStyle = CType(R, FontStyle)
        FileGet(1, R1)
        FileGet(1, G1)
        FileGet(1, B1)
        FileGet(1, A1)

        ATukigotoMemoFontColor = Color.FromArgb(R1, G1, B1, A1)

        ATukigotoMemoFont = New Font(ATukigotoMemoFontName, ATukigotoMemoFontSize, ATukigotoMemoFontStyle)

        ' The four memo arrays are sized by the checked label count, and each memo is read as one
        ' structure.
        ReDim ATukigotoMemoYear(ATukigotomemolabelsu)
        ReDim ATukigotoMemoMonth(ATukigotomemolabelsu)
        ReDim ATukigotoMemoDay(ATukigotomemolabelsu)
        ReDim ATukigotoMemoText(ATukigotomemolabelsu)


        For BRR = 1 To ATukigotomemolabelsu
            FileGet(1, tukigotomemoArry, -1)
            ATukigotoMemoYear(BRR) = tukigotomemoArry.TukigotoMemoYear0
            ATukigotoMemoMonth(BRR) = tukigotomemoArry.TukigotoMemoMonth0
            ATukigotoMemoDay(BRR) = tukigotomemoArry.TukigotoMemoDay0
            ATukigotoMemoText(BRR) = tukigotomemoArry.TukigotoMemoText0
        Next BRR

        FileGet(1, AHyozimodeTopgyo)

        ' These 26 integers are each read into R and overwritten, so they only move the position
        ' past them.
        FileGet(1, R)
        FileGet(1, R)
        FileGet(1, R)
        FileGet(1, R)
        FileGet(1, R)
        FileGet(1, R)
        FileGet(1, R)
        FileGet(1, R)
        FileGet(1, R)
        FileGet(1, R)
        FileGet(1, R)
        FileGet(1, R)
        FileGet(1, R)
        FileGet(1, R)
        FileGet(1, R)
        FileGet(1, R)
        FileGet(1, R)
        FileGet(1, R)
        FileGet(1, R)
        FileGet(1, R)
        FileGet(1, R)
        FileGet(1, R)
        FileGet(1, R)
        FileGet(1, R)
        FileGet(1, R)
        FileGet(1, R)

        ' From here on, any error jumps to Errline, which closes the file and returns normally.
        ' Each field below therefore keeps the default assigned next unless its value was read
        ' before the error.
        On Error GoTo Errline
        ACpAddPJ = True
        A定期自動バックアップ = True
        Aバックアップ頻度 = 3
        Aバックアップ指定曜日 = 1
        ATukibetuSintyokuHyozisutaio = True
        A年間複数行表示 = True
        A過去年複数行表示 = True

        FileGet(1, ACpAddPJ)
        FileGet(1, A定期自動バックアップ)

        FileGet(1, R)
        Aバックアップ頻度 = R
        FileGet(1, R)
        Aバックアップ指定曜日 = R
        FileGet(1, ATukibetuSintyokuHyozisutaio)
        FileGet(1, A年間複数行表示)
        FileGet(1, A過去年複数行表示)

        FileGet(1, R)
        A定型データ数 = R
        ' A count of 0 or above 100 is treated as no entries. In that case the text, top rows
        ' and per-entry fonts below are not read either.
        If A定型データ数 = 0 Or A定型データ数 > 100 Then
            A定型データ数 = 0
        Else
            ReDim Ahyozituki(A定型データ数)
            ReDim Ahyozibi(A定型データ数)
            ReDim Ahyozisyu(A定型データ数)
            ReDim Ahyozitext(A定型データ数)
            ReDim Ahyoziyobi(A定型データ数)
            ReDim Ahyoziyobinumber(A定型データ数)
            ReDim A定型FntName(A定型データ数)
            ReDim A定型FntSize(A定型データ数)
            ReDim A定型FntColor(A定型データ数)
            ReDim A定型FntStyle(A定型データ数)

            For BRR = 1 To A定型データ数
                FileGet(1, 定型データ, -1)
                Ahyozitext(BRR) = 定型データ.hyozitext
                Ahyozituki(BRR) = 定型データ.hyozituki
                Ahyozibi(BRR) = 定型データ.hyozibi
                Ahyozisyu(BRR) = 定型データ.hyozisyu
                Ahyoziyobinumber(BRR) = 定型データ.hyoziyobinumber
                Ahyoziyobi(BRR) = 定型データ.hyoziyobi
            Next BRR

            Dim Zhyoziyobi As String
            ' The string read into Zhyoziyobi and the integer after it are read only to move past
            ' them.
            FileGet(1, R)
            EnsureWithinFile(1, R)
            Zhyoziyobi = Space(R)
            FileGet(1, Zhyoziyobi)

            FileGet(1, R)

            ' Five top-row values follow, one per display mode.
            FileGet(1, AHyozimodegotoTopgyo(1))
            FileGet(1, AHyozimodegotoTopgyo(2))
            FileGet(1, AHyozimodegotoTopgyo(3))
            FileGet(1, AHyozimodegotoTopgyo(4))
            FileGet(1, AHyozimodegotoTopgyo(5))

            If A定型データ数 <> 0 Then
                For BRR = 1 To A定型データ数
                    FileGet(1, 定型Fnt, -1)
                    ' When the stored name is empty, fixed defaults are used and no colour
                    ' integers are read for that entry. With a name, four colour integers are read
                    ' after the structure.
                    If 定型Fnt.定型FntName = vbNullString Then
                        A定型FntName(BRR) = "MS P明朝"
                        A定型FntSize(BRR) = 9
                        A定型FntColor(BRR) = Color.DarkGreen
                        A定型FntStyle(BRR) = FontStyle.Regular
                    Else
                        A定型FntName(BRR) = 定型Fnt.定型FntName
                        A定型FntSize(BRR) = 定型Fnt.定型FntSize
                        A定型FntStyle(BRR) = 定型Fnt.定型FntStyle

                        FileGet(1, R1)
                        FileGet(1, G1)
                        FileGet(1, B1)
                        FileGet(1, A1)

                        A定型FntColor(BRR) = Color.FromArgb(R1, G1, B1, A1)
                    End If
                Next BRR
            End If
        End If

        FileGet(1, A年定型データ数)

        ' A negative count, like 0 or one above 100, is treated as no entries, and nothing more is
        ' read for them.
        If A年定型データ数 <= 0 Or A年定型データ数 > 100 Then
            A年定型データ数 = 0
        Else
            ReDim A年表示DataType(A年定型データ数)
            ReDim A年表示テキスト(A年定型データ数)
            ReDim A年表示起点日(A年定型データ数)
            ReDim A付加表示文字列(A年定型データ数)
            ReDim A年定型FntName(A年定型データ数)
            ReDim A年定型FntSize(A年定型データ数)
            ReDim A年定型FntColor(A年定型データ数)
            ReDim A年定型FntStyle(A年定型データ数)

            For BRR = 1 To A年定型データ数
                FileGet(1, 年定型データ, -1)
                A年表示DataType(BRR) = 年定型データ.年表示DataType
                A年表示テキスト(BRR) = 年定型データ.年表示テキスト
                A年表示起点日(BRR) = 年定型データ.年表示起点日
                A付加表示文字列(BRR) = 年定型データ.付加表示文字列
                FileGet(1, 年定型Fnt, -1)
                ' Unlike the entries above, four colour integers are read after the structure in
                ' both branches. Only the name, size and style fall back to defaults when the name
                ' is empty.
                If 年定型Fnt.年定型FntName = vbNullString Then
                    A年定型FntName(BRR) = "MS P明朝"
                    A年定型FntSize(BRR) = 9
                    A年定型FntStyle(BRR) = FontStyle.Regular

                    FileGet(1, R1)
                    FileGet(1, G1)
                    FileGet(1, B1)
                    FileGet(1, A1)

                    A年定型FntColor(BRR) = Color.FromArgb(R1, G1, B1, A1)
                Else
                    A年定型FntName(BRR) = 年定型Fnt.年定型FntName
                    A年定型FntSize(BRR) = 年定型Fnt.年定型FntSize
                    A年定型FntStyle(BRR) = 年定型Fnt.年定型FntStyle

                    FileGet(1, R1)
                    FileGet(1, G1)
                    FileGet(1, B1)
                    FileGet(1, A1)

                    A年定型FntColor(BRR) = Color.FromArgb(R1, G1, B1, A1)
                End If
            Next BRR
        End If

' This point is reached after a complete read and also after any error past the On Error GoTo
' Errline line.
Errline:
        FileClose(1)

        ' This runs on both the normal path and the Errline path, after the file is closed.
        If RR = 0 Then
            RR = 1
        End If
        Exit Sub
ErrOpen:
        FileClose(1)
        ' Closes file 1 and rethrows the exception that caused the jump, including the
        ' InvalidDataException from EnsureWithinFile.
        Throw Err.GetException()
    End Sub

    ''' <summary>
    ''' Seek gives the 1-based position of the next byte, so LOF minus Seek plus 1 is the number of
    ''' bytes left. With LOF 100 and Seek 91, 10 bytes remain, so a length of 10 passes and 11
    ''' throws. Element counts are checked the same way, which keeps array sizes within the file
    ''' size. The exception is handled by the caller's On Error handler.
    ''' </summary>
    Private Shared Sub EnsureWithinFile(ByVal fileNumber As Integer, ByVal length As Long)
        If length > LOF(fileNumber) - Seek(fileNumber) + 1 Then
            Throw New System.IO.InvalidDataException("The data file is shorter than the length or count it declares.")
        End If
    End Sub

End Class

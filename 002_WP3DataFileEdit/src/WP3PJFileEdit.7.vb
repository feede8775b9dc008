' Reads a binary data file named by BWP3DataPF into the form's B-prefixed fields and arrays in one
' fixed sequence: path and folder strings, five display-mode fonts, colours, project fonts,
' application and data file names, column widths, group names, all work records, monthly memos,
' and then optional fixed-data and yearly blocks. Strings are stored as an Integer length followed
' by that many characters, and colours as four Integers. Each read starts where the previous one
' stopped, so the order of the FileGet calls is itself the file layout. File number 1 is opened
' and closed inside the one method. The later settings are read under an error handler, so a file
' that ends early still loads, with defaults for the missing settings.
Imports Microsoft.VisualBasic.ApplicationServices

Partial Public Class WP3PJFileEdit
    Inherits Form

    'データファイルの内容変数への割り当て　Binary
    Private Sub DataInputToB()
        Dim Bint As Integer
        Dim BI As Integer
        Dim Bstr As String
        ' Colour parts are read into these four in file order, and whatever their names say, they
        ' are passed to FromArgb in that same order.
        Dim BRed% = 0, BGreen% = 0, BBlue% = 0, BTransparent% = 0
        Dim bb$ = ""
        Dim w As Integer
        ListBox2.Items.Clear()
        ListBox4.Items.Clear()
        ' The label shows the path that was opened; BWP3DataPF is then overwritten by the path
        ' stored inside the file, so the two can differ.
        Label6.Text = BWP3DataPF
        ' In Binary mode each FileGet reads as many bytes as its variable's type needs, starting
        ' where the last read ended.
        FileOpen(1, BWP3DataPF, OpenMode.Binary)
        FileGet(1, Bint)
        ' Space(Bint) sizes the buffer, because FileGet into a string in Binary mode reads as many
        ' characters as the string already holds; a stored length of 12 reads the next 12
        ' characters. This length-then-text pattern repeats for every string below.
        Bstr = Space(Bint)
        FileGet(1, Bstr)
        BWP3DataPF = Bstr
        FileGet(1, Bint)
        Bstr = Space(Bint)
        FileGet(1, Bstr)
        BWPCheckBackImage = Bstr
        FileGet(1, Bint)
        Bstr = Space(Bint)
        FileGet(1, Bstr)
        BWP3MemoDataFile = Bstr
        FileGet(1, Bint)
        Bstr = Space(Bint)
        FileGet(1, Bstr)
        BWP3dataBackUpFolder = Bstr
        FileGet(1, Bint)
        Bstr = Space(Bint)
        FileGet(1, Bstr)
        BWP3StartImageFile = Bstr
        FileGet(1, Bint)
        ' RR takes the value stored here; it is raised to at least 1 after the file is closed.
        Dim BRR% = Bint
        RR = BRR
        ' Five display modes at indices 1 to 5; these font arrays are not resized here, so they
        ' must already reach index 5.
        For BI = 1 To 5
            FileGet(1, Bint)
            Bstr = Space(Bint)
            FileGet(1, Bstr)
            BHyoziModeFontName(BI) = Bstr

            FileGet(1, Bint)
            BHyoziModeFontSize(BI) = Bint

            FileGet(1, BRed%)
            FileGet(1, BGreen%)
            FileGet(1, BBlue%)
            FileGet(1, BTransparent%)
            ' Every colour is stored alpha, red, green, blue, so the first value read (BRed) is the
            ' alpha, as in DataInputToA. FromArgb throws if any part is outside 0 to 255.
            BHyoziModeFontColor(BI) = Color.FromArgb(BRed, BGreen, BBlue, BTransparent)

            FileGet(1, Bint)
            BHyozimodeFontStyle(BI) = Bint
        Next
        FileGet(1, Btomenmae)
        FileGet(1, Btomenato)
        ' This Integer is read only to move past it; BI is reused as a loop counter afterwards.
        FileGet(1, BI)
        FileGet(1, BTitlesitei) '0 全て固定　1 読み込み時単月　2 先頭画面中央表示月
        FileGet(1, Bint)
        Bstr = Space(Bint)
        FileGet(1, Bstr)
        bb = Bstr
        ' An empty stored list compares equal to Nothing, and twenty default titles are used.
        ' Otherwise the comma list is shifted to start at index 1: "A,B" gives UBound 1, an array
        ' resized to 2, entry 1 = "A", entry 2 = "B", and index 0 left empty.
        If bb = Nothing Then
            ReDim BGroupsiteiTitlemei(20)
            For w = 1 To 20
                BGroupsiteiTitlemei(w) = "実施予定日"
            Next
        Else
            Dim SS As Array
            SS = Split(bb, ",")
            ReDim BGroupsiteiTitlemei(UBound(SS) + 1)
            For w = 0 To UBound(SS)
                BGroupsiteiTitlemei(w + 1) = SS(w)
            Next
        End If

        Dim R% = 1

        FileGet(1, BRed%)
        FileGet(1, BGreen%)
        FileGet(1, BBlue%)
        FileGet(1, BTransparent%)
        BPJkogoBackcolor1 = Color.FromArgb(BRed, BGreen, BBlue, BTransparent)

        FileGet(1, BRed%)
        FileGet(1, BGreen%)
        FileGet(1, BBlue%)
        FileGet(1, BTransparent%)
        BPJkogoBackcolor2 = Color.FromArgb(BRed, BGreen, BBlue, BTransparent)
        ' Read with the field's own declared type, so the number of bytes consumed follows that
        ' type.
        FileGet(1, BKisuGusuTukibetuColor)
        FileGet(1, BRed%)
        FileGet(1, BGreen%)
        FileGet(1, BBlue%)
        FileGet(1, BTransparent%)
        BKisugetuColor = Color.FromArgb(BRed, BGreen, BBlue, BTransparent)


        FileGet(1, BRed%)
        FileGet(1, BGreen%)
        FileGet(1, BBlue%)
        FileGet(1, BTransparent%)
        BGusugetuColor = Color.FromArgb(BRed, BGreen, BBlue, BTransparent)


        FileGet(1, BPJgotoColor)

        ' BPjsu sets how many project font entries follow, each with a name, a size, four colour
        ' parts and a style, stored at indices 1 to BPjsu.
        FileGet(1, BPjsu)

        ReDim BPJFontArry1(BPjsu)
        ReDim BPJFontArry2(BPjsu)
        ReDim BPJFontArry3(BPjsu)
        ReDim BPJFontArry4(BPjsu)
        For BI = 1 To BPjsu
            FileGet(1, Bint)
            Bstr = Space(Bint)
            FileGet(1, Bstr)
            BPJFontArry1(BI) = Bstr
            ' A font name containing a dot is replaced with a fixed font name.
            If InStr(BPJFontArry1(BI), ".") > 0 Then BPJFontArry1(BI) = "ＭＳ Ｐ明朝"

            FileGet(1, Bint)
            BPJFontArry2(BI) = Bint
            ' Sizes above 12 fall back to 9, as styles above 5 fall back to Regular further down.
            If BPJFontArry2(BI) > 12 Then BPJFontArry2(BI) = 9
            FileGet(1, BRed%)
            FileGet(1, BGreen%)
            FileGet(1, BBlue%)
            FileGet(1, BTransparent%)
            BPJFontArry3(BI) = Color.FromArgb(BRed, BGreen, BBlue, BTransparent)
            If BRed > 256 Or BGreen > 256 Or BBlue > 256 Or BTransparent > 256 Then
                APJFontArry3(BI) = Color.Black
            End If


            FileGet(1, Bint)
            BPJFontArry4(BI) = Bint
            If BPJFontArry4(BI) > 5 Then BPJFontArry4(BI) = FontStyle.Regular
        Next
        FileGet(1, Bint)
        Bstr = Space(Bint)
        FileGet(1, Bstr)
        ' Each of the next four strings uses 指定なし as a no-selection marker; the first three turn
        ' it into Nothing, the last into an empty string.
        BUseAppName = Bstr
        If BUseAppName = "指定なし" Then BUseAppName = Nothing

        FileGet(1, Bint)
        Bstr = Space(Bint)
        FileGet(1, Bstr)
        BUseAppPathandExeFileName = Bstr
        If BUseAppPathandExeFileName = "指定なし" Then BUseAppPathandExeFileName = Nothing

        FileGet(1, Bint)
        Bstr = Space(Bint)
        FileGet(1, Bstr)
        BUseDataFileName = Bstr

        If BUseDataFileName = "指定なし" Then BUseDataFileName = Nothing

        FileGet(1, Bint)
        Bstr = Space(Bint)
        FileGet(1, Bstr)
        BUseDataFilePathandName = Bstr
        If BUseDataFilePathandName = "指定なし" Then BUseDataFilePathandName = ""


        ' Four Integers read only to move past them.
        FileGet(1, Bint)
        FileGet(1, Bint)
        FileGet(1, Bint)
        FileGet(1, Bint)

        ' Column widths for five display modes with five columns each, filling
        ' BHyozimodeColwidth(1 to 5, 0 to 4).
        For R = 1 To 5
            For BI = 0 To 4
                FileGet(1, Bint)
                BHyozimodeColwidth(R, BI) = Bint
            Next
            '表示モード，年表示，月表示，実施予定日，項名，20桁テキスト
        Next
        FileGet(1, Bint)
        Bstr = Space(Bint)
        FileGet(1, Bstr)
        BKensakudirectry = Bstr
        ' An empty search directory falls back to C:.
        If BKensakudirectry = "" Then BKensakudirectry = "C:"
        FileGet(1, Bint)
        ' Total number of work records, which sizes every record array below.
        Bzenwpdatasu = Bint
        FileGet(1, Bgroupsu)
        ReDim BgroupSyurui(Bgroupsu)
        For BI = 1 To Bgroupsu
            FileGet(1, Bint)
            Bstr = Space(Bint)
            FileGet(1, Bstr)
            BgroupSyurui(BI) = Bstr
        Next
        ReDim BNenkanColwidth(Bgroupsu)
        For BI = 1 To Bgroupsu
            ' One width per group, read straight into the array element, so each read takes the
            ' width of that element's type.
            FileGet(1, BNenkanColwidth(BI))
        Next


        'BkakonenColWidth 10 １１年間を1-10でそのまま表示している場合の幅
        For BI = 1 To 11
            ' Eleven widths at indices 1 to 11; this array is not resized here, so it must already
            ' reach index 11.
            FileGet(1, BkakonenColwidth(BI))
        Next
        ReDim Bwp3group(Bzenwpdatasu)
        ReDim Bwp3Zissibi(Bzenwpdatasu)
        ReDim Bwp3Project(Bzenwpdatasu)
        ReDim Bwp3Sagyo(Bzenwpdatasu)
        ReDim Bwp3Sagyoyoteibi(Bzenwpdatasu)
        ReDim Bwp3Bikoran(Bzenwpdatasu)
        ReDim BWP3DelKill(Bzenwpdatasu)
        ReDim BWP3TmpDataSelialNumber(Bzenwpdatasu)
        ReDim Bwp3FileData(Bzenwpdatasu)
        ReDim Bwp3Syoribi(Bzenwpdatasu)
        ReDim Bwp3MarkOnOff(Bzenwpdatasu)
        For BI = 1 To Bzenwpdatasu
            ' Each record is one WP3Data structure read whole and spread over the parallel arrays
            ' at the same index BI. The serial number is the record's position in the file, so the
            ' first record gets 1.
            FileGet(1, WP3Data)

            Bwp3group(BI) = WP3Data.group
            Bwp3Zissibi(BI) = WP3Data.Zissibi
            Bwp3Project(BI) = WP3Data.Project
            Bwp3Sagyo(BI) = WP3Data.Sagyo
            Bwp3Sagyoyoteibi(BI) = WP3Data.Sagyoyoteibi
            Bwp3Bikoran(BI) = WP3Data.Bikoran
            ' The structure's Yobi1 field supplies the delete flag.
            BWP3DelKill(BI) = WP3Data.Yobi1
            BWP3TmpDataSelialNumber(BI) = BI
            Bwp3FileData(BI) = WP3Data.FileData
            Bwp3Syoribi(BI) = WP3Data.Syoribi
            Bwp3MarkOnOff(BI) = WP3Data.MarkOnOff
        Next


        FileGet(1, BWorkCheckCellStyle)

        FileGet(1, BRed%)
        FileGet(1, BGreen%)
        FileGet(1, BBlue%)
        FileGet(1, BTransparent%)
        BWorkCheckGridColor = Color.FromArgb(BRed, BGreen, BBlue, BTransparent)

        FileGet(1, Bint)
        Bstr = Space(Bint)
        FileGet(1, Bstr)
        B表示形式 = Bstr
        FileGet(1, BTukigotomemolabelsu)
        ' Memo font defaults are set first; the name and size read below replace them only when
        ' the file gives non-empty values.
        BTukigotoMemoFont = New Font("ＭＳ　Ｐ明朝", 9, FontStyle.Regular)
        BTukigotoMemoFontName = "ＭＳ　Ｐ明朝"
        BTukigotoMemoFontSize = 9
        BTukigotoMemoFontColor = Color.Brown
        BTukigotoMemoFontStyle = FontStyle.Regular

        FileGet(1, Bint)
        Bstr = Space(Bint)
        FileGet(1, Bstr)
        BTukigotoMemoFontName = Bstr
        If BTukigotoMemoFontName = Nothing Then
            BTukigotoMemoFontName = "ＭＳ　Ｐ明朝"
        End If
        FileGet(1, BTukigotoMemoFontSize)
        ' For a numeric field, comparing with Nothing tests for zero, so a stored size of 0
        ' becomes 9.
        If BTukigotoMemoFontSize = Nothing Then
            BTukigotoMemoFontSize = 9
        End If
        FileGet(1, Bint)
        BTukigotoMemoFontStyle = Bint

        ' This colour, like every other colour in the file, is stored alpha first.
        FileGet(1, BTransparent)
        FileGet(1, BRed)
        FileGet(1, BGreen)
        FileGet(1, BBlue)
        BTukigotoMemoFontColor = Color.FromArgb(BTransparent, BRed, BGreen, BBlue)
        ' The Font is built only after name, size and style are all read, so it reflects the
        ' file's values or their defaults.
        BTukigotoMemoFont = New Font(BTukigotoMemoFontName, BTukigotoMemoFontSize, BTukigotoMemoFontStyle)
        ReDim BTukigotoMemoYear(BTukigotomemolabelsu)
        ReDim BTukigotoMemoMonth(BTukigotomemolabelsu)
        ReDim BTukigotoMemoDay(BTukigotomemolabelsu)
        ReDim BTukigotoMemoText(BTukigotomemolabelsu)
        For BI = 1 To BTukigotomemolabelsu
            ' Each memo is one structure read whole, giving year, month, day and text for indices
            ' 1 to BTukigotomemolabelsu.
            FileGet(1, tukigotomemoArry)
            BTukigotoMemoYear(BI) = tukigotomemoArry.TukigotoMemoYear0
            BTukigotoMemoMonth(BI) = tukigotomemoArry.TukigotoMemoMonth0
            BTukigotoMemoDay(BI) = tukigotomemoArry.TukigotoMemoDay0
            BTukigotoMemoText(BI) = tukigotomemoArry.TukigotoMemoText0

        Next
        FileGet(1, BHyozimodeTopgyo)
        ' The value read here is kept only in the local BRR and is not copied to RR.
        FileGet(1, BRR)
        ' Every Integer in this run is read only to move past it.
        FileGet(1, Bint)
        FileGet(1, Bint)
        FileGet(1, Bint)
        FileGet(1, Bint)
        FileGet(1, Bint)
        FileGet(1, Bint)
        FileGet(1, Bint)
        FileGet(1, Bint)
        FileGet(1, Bint)
        FileGet(1, Bint)
        FileGet(1, Bint)
        FileGet(1, Bint)
        FileGet(1, Bint)
        FileGet(1, Bint)
        FileGet(1, Bint) '10

        FileGet(1, Bint) '11
        FileGet(1, Bint) '12
        FileGet(1, Bint) '13
        FileGet(1, Bint) '14
        FileGet(1, Bint) '15
        FileGet(1, Bint) '16

        FileGet(1, Bint) '17
        FileGet(1, Bint) '18
        FileGet(1, Bint) '19
        FileGet(1, Bint) '20

        ' From here on, a failed read, such as one past the end of a shorter file, jumps to abc,
        ' which falls through to closing the file. Errors before this point are not handled here
        ' and pass to the caller. The defaults set next come before their reads, so they remain
        ' when the file ends before those fields.
        On Error GoTo abc

        BCpAddPJ = True
        B定期自動バックアップ = True
        Bバックアップ頻度 = 3
        Bバックアップ指定曜日 = 1
        BTukibetuSintyokuHyozisutaio = True
        B年間複数行表示 = True
        B過去年複数行表示 = True
        FileGet(1, BCpAddPJ)
        FileGet(1, B定期自動バックアップ)

        FileGet(1, Bバックアップ頻度)
        FileGet(1, Bバックアップ指定曜日)

        FileGet(1, BTukibetuSintyokuHyozisutaio)
        FileGet(1, B年間複数行表示)

        FileGet(1, B過去年複数行表示)

        FileGet(1, B定型データ数)
        ' A count of 0 or over 100 is treated as none. The whole block is then skipped, including
        ' the title and top-row reads after the records.
        If B定型データ数 = 0 Or B定型データ数 > 100 Then

            B定型データ数 = 0
        Else

            ReDim Bhyozituki(B定型データ数)
            ReDim Bhyozibi(B定型データ数)
            ReDim Bhyozisyu(B定型データ数)
            ReDim Bhyozitext(B定型データ数)
            ReDim Bhyoziyobi(B定型データ数)
            ReDim Bhyoziyobinumber(B定型データ数)
            ReDim B定型FntName(B定型データ数)
            ReDim B定型FntSize(B定型データ数)
            ReDim B定型FntColor(B定型データ数)
            ReDim B定型FntStyle(B定型データ数)
            For R = 1 To B定型データ数
                ' Each record is one 定型データ structure. The font entries for these records come only
                ' after the records, a length-prefixed string, one Integer and five top-row
                ' values.
                FileGet(1, 定型データ)
                Bhyozibi(R) = 定型データ.hyozibi '定型データの配列へ格納
                Bhyozituki(R) = 定型データ.hyozituki
                Bhyozisyu(R) = 定型データ.hyozisyu
                Bhyozitext(R) = 定型データ.hyozitext
                Bhyoziyobi(R) = 定型データ.hyoziyobi
                Bhyoziyobinumber(R) = 定型データ.hyoziyobinumber
            Next
            ' This length-prefixed string and the following Integer are read only to move past
            ' them.
            FileGet(1, Bint)
            Bstr = Space(Bint)

            FileGet(1, Bstr)
            FileGet(1, Bint)

            ' The top row for each of the five display modes.
            FileGet(1, BHyozimodegotoTopgyo(1))
            FileGet(1, BHyozimodegotoTopgyo(2))
            FileGet(1, BHyozimodegotoTopgyo(3))
            FileGet(1, BHyozimodegotoTopgyo(4))
            FileGet(1, BHyozimodegotoTopgyo(5))
            If Not (B定型データ数 = 0) Then
                For R = 1 To B定型データ数
                    FileGet(1, 定型Fnt)

                    ' An empty font name means the record gets a fixed default font and has no
                    ' stored colour; the four colour parts follow only after a non-empty name.
                    If 定型Fnt.定型FntName = Nothing Then
                        B定型FntName(R) = "MS P明朝"
                        B定型FntSize(R) = 9
                        B定型FntColor(R) = Color.DarkGreen
                        B定型FntStyle(R) = FontStyle.Regular
                    Else
                        B定型FntName(R) = 定型Fnt.定型FntName
                        B定型FntSize(R) = 定型Fnt.定型FntSize
                        B定型FntStyle(R) = 定型Fnt.定型FntStyle
                        FileGet(1, BRed%)
                        FileGet(1, BGreen%)
                        FileGet(1, BBlue%)
                        FileGet(1, BTransparent%)
                        B定型FntColor(R) = Color.FromArgb(BRed, BGreen, BBlue, BTransparent)
                    End If
                Next R
            End If
        End If

        'Fntそれぞれの定型データＢInputAf

        FileGet(1, B年定型データ数)

        ' A count of 0 or less, or over 100, ends loading here and jumps straight to closing the
        ' file.
        If B年定型データ数 <= 0 Or B年定型データ数 > 100 Then

            B年定型データ数 = 0
            GoTo WP3abc
        Else

            ReDim B年表示DataType(B年定型データ数)
            ReDim B年表示テキスト(B年定型データ数)
            ReDim B年表示起点日(B年定型データ数)
            ReDim B付加表示文字列(B年定型データ数)
            ReDim B年定型FntName(B年定型データ数)
            ReDim B年定型FntSize(B年定型データ数)
            ReDim B年定型FntColor(B年定型データ数)
            ReDim B年定型FntStyle(B年定型データ数)
        End If
        ' Each yearly entry is a data structure followed by a font structure and then four colour
        ' parts, read whether or not the font name is empty; an empty name only swaps in the
        ' default name, size and style.
        For R = 1 To B年定型データ数
            FileGet(1, 年定型データ)
            B年表示DataType(R) = 年定型データ.年表示DataType
            B年表示テキスト(R) = 年定型データ.年表示テキスト
            B年表示起点日(R) = 年定型データ.年表示起点日
            B付加表示文字列(R) = 年定型データ.付加表示文字列

            FileGet(1, 年定型Fnt)

            If 年定型Fnt.年定型FntName = Nothing Then
                B年定型FntName(R) = "MS P明朝"
                B年定型FntSize(R) = 9
                B年定型FntStyle(R) = FontStyle.Regular
                FileGet(1, BRed%)
                FileGet(1, BGreen%)
                FileGet(1, BBlue%)
                FileGet(1, BTransparent%)
                B年定型FntColor(R) = Color.FromArgb(BRed, BGreen, BBlue, BTransparent)
            Else
                B年定型FntName(R) = 年定型Fnt.年定型FntName
                B年定型FntSize(R) = 年定型Fnt.年定型FntSize
                B年定型FntStyle(R) = 年定型Fnt.年定型FntStyle
                FileGet(1, BRed%)
                FileGet(1, BGreen%)
                FileGet(1, BBlue%)
                FileGet(1, BTransparent%)
                B年定型FntColor(R) = Color.FromArgb(BRed, BGreen, BBlue, BTransparent)
            End If


        Next


abc:

WP3abc:
        ' Reached by normal completion, by the early exit from the yearly block, or by an error
        ' after the handler was set; each of these paths closes file number 1.
        FileClose(1)
        ' RR is kept at least 1, so a stored 0 becomes 1.
        If RR = 0 Then RR = 1
    End Sub
End Class

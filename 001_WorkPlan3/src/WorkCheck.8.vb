' Loads the program's settings and all work records from the binary data file named by WP3DataPF
' into shared fields of the WorkCheck form. A single method reads the file strictly in the order
' it was written: length-prefixed strings, integers, colours as four integers, and fixed
' structures, so every field must be read, even when it is thrown away, to keep later reads
' aligned. Counts read from the file size the parallel arrays, and slot 0 of each is unused. The
' trailing sections run under looser error handling so a shorter file still loads, while a bad
' grid colour sets FileBroken, and some window and path values are also copied to the current
' user's registry.
Imports System.Math
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.FileIO


Partial Public Class WorkCheck
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Uses file number 1 itself, opening and closing it, so that number must not be in use by the
    ''' caller.
    ''' </summary>
    Public Sub 各種設定とデータの読み込み()

        '各種設定とデータの読み込み()
        Dim I, Ｒ, G, B, K As Integer
        Dim Ca As String


        ' Counts are reset first, so a load that stops early leaves zero counts rather than values
        ' from an earlier load.
        FileBroken = False
        zenwpdatasu = 0
        Groupsu = 0
        PJsu = 0
        Tukigotomemolabelsu = 0

        FileOpen(1, WP3DataPF, OpenMode.Binary)
        ' From here an error jumps to L2, which closes the file and ends the load with whatever
        ' was read so far.
        On Error GoTo L2

        ' Each string is stored as an Integer length followed by its characters; Space(I) builds a
        ' buffer of that length so FileGet reads exactly that many. This first string is read only
        ' to move past it.
        FileGet(1, I)
        Ca = Space(I)
        FileGet(1, Ca)

        FileGet(1, I)
        Ca = Space(I)
        FileGet(1, Ca)
        WPCheckBackImage = Ca


        FileGet(1, I)
        Ca = Space(I)
        FileGet(1, Ca)
        ' The memo data file path from the file is used only when no path is set already.
        If WP3MemoDataFile = Nothing Then
            WP3MemoDataFile = Ca
        End If

        FileGet(1, I)
        Ca = Space(I)
        FileGet(1, Ca)
        WP3dataBackUpFolder = Ca

        FileGet(1, I)
        Ca = Space(I)
        FileGet(1, Ca)
        WP3StartImageFile = Ca

        FileGet(1, I)
        CDSN = I

        ' RR keeps this first CDSN value, because CDSN is read again from a later part of the
        ' file.
        RR = CDSN

        ' Each of the five display modes stores a font name, size, colour and style, in that
        ' order.
        For dd = 1 To 5
            FileGet(1, I)
            Ca = Space(I)
            FileGet(1, Ca)
            HyoziModeFontName(dd) = Ca

            FileGet(1, I)
            HyoziModeFontSize(dd) = I

            FileGet(1, R)
            FileGet(1, G)
            FileGet(1, B)
            FileGet(1, K)
            ' Color.FromArgb takes alpha first, so the first of the four integers becomes alpha,
            ' then red, green and blue.
            HyoziModeFontColor(dd) = Color.FromArgb(R, G, B, K)

            FileGet(1, I)
            HyozimodeFontStyle(dd) = I
        Next

        FileGet(1, Tomenmae)
        FileGet(1, Tomenato)
        FileGet(1, I)

        ' The flag is True only when the stored integer equals this fixed value exactly.
        If I = 2039895417 Then
            DataFilePassWordOK = True
        Else
            DataFilePassWordOK = False
        End If


        FileGet(1, Titlesitei)

        FileGet(1, I)
        Ca = Space(I)
        FileGet(1, Ca)
        ZissiTitle = Ca

        ' With no stored title, 20 default column titles are used; otherwise the comma-separated
        ' parts are shifted up by one. Example: "A,B,C" splits with UBound 2, the array becomes 0
        ' To 3, and slots 1 to 3 hold A, B and C.
        If ZissiTitle = Nothing Then
            ReDim GroupsiteiTitlemei(20)
            For I = 1 To 20
                GroupsiteiTitlemei(I) = "実施予定日"
            Next I
        Else
            Dim iJikkouhizi() As String
            iJikkouhizi = Split(ZissiTitle, ",")
            ReDim GroupsiteiTitlemei(0 To UBound(iJikkouhizi) + 1)
            Dim kk As Integer
            For kk = 0 To UBound(iJikkouhizi)
                GroupsiteiTitlemei(kk + 1) = iJikkouhizi(kk)
            Next kk
        End If
        FileGet(1, R)
        FileGet(1, G)
        FileGet(1, B)
        FileGet(1, K)
        PJkogoBackcolor1 = Color.FromArgb(R, G, B, K)

        FileGet(1, R)
        FileGet(1, G)
        FileGet(1, B)
        FileGet(1, K)
        PJkogoBackcolor2 = Color.FromArgb(R, G, B, K)

        FileGet(1, KisuGusuTukibetuColor)

        FileGet(1, R)
        FileGet(1, G)
        FileGet(1, B)
        FileGet(1, K)
        KisugetuColor = Color.FromArgb(R, G, B, K)

        FileGet(1, R)
        FileGet(1, G)
        FileGet(1, B)
        FileGet(1, K)
        GusugetuColor = Color.FromArgb(R, G, B, K)

        FileGet(1, PJgotoColor)

        FileGet(1, PJsu)

        ' The four per-project arrays are sized by PJsu and filled at indices 1 to PJsu.
        ReDim PJFontArry1(0 To PJsu)
        ReDim PJFontArry2(0 To PJsu)
        ReDim PJFontArry3(0 To PJsu)
        ReDim PJFontArry4(0 To PJsu)
        For dd = 1 To PJsu
            FileGet(1, I)
            Ca = Space(I)
            FileGet(1, Ca)
            PJFontArry1(dd) = Ca
            ' Each project font is corrected as it is read: a name containing a dot becomes a
            ' fixed font, a size above 12 becomes 9 (14 gives 9), a colour with any part above 255
            ' becomes black instead of reaching FromArgb, and a style above 5 becomes Regular.
            If InStr(PJFontArry1(dd), ".") > 0 Then
                PJFontArry1(dd) = "ＭＳ Ｐ明朝"
            End If

            FileGet(1, I)
            PJFontArry2(dd) = I
            If PJFontArry2(dd) > 12 Then PJFontArry2(dd) = 9
            FileGet(1, R)
            FileGet(1, G)
            FileGet(1, B)
            FileGet(1, K)
            If R > 255 Or G > 255 Or B > 255 Or K > 255 Then
                PJFontArry3(dd) = Color.Black
            Else
                PJFontArry3(dd) = Color.FromArgb(R, G, B, K)
            End If

            FileGet(1, I)
            PJFontArry4(dd) = I
            If PJFontArry4(dd) > 5 Then PJFontArry4(dd) = FontStyle.Regular
        Next

        FileGet(1, I)
        Ca = Space(I)
        FileGet(1, Ca)
        UseAppName = Ca
        ' The stored text "指定なし" means none: the first three fields become Nothing, while the data
        ' file path becomes an empty string.
        If UseAppName = "指定なし" Then UseAppName = Nothing

        FileGet(1, I)
        Ca = Space(I)
        FileGet(1, Ca)
        UseAppPathandExeFileName = Ca

        If UseAppPathandExeFileName = "指定なし" Then UseAppPathandExeFileName = Nothing

        FileGet(1, I)
        Ca = Space(I)
        FileGet(1, Ca)
        UseDataFileName = Ca
        If UseDataFileName = "指定なし" Then UseDataFileName = Nothing

        FileGet(1, I)
        Ca = Space(I)
        FileGet(1, Ca)
        UseDataFilePathandName = Ca
        If UseDataFilePathandName = "指定なし" Then UseDataFilePathandName = ""

        FileGet(1, FirstLoadScreen)

        ' Me.Height is passed ByRef, so VB writes the read value back to the property and the form
        ' is resized.
        FileGet(1, Me.Height)

        FileGet(1, BeforeNowYear)


        FileGet(1, サムネイル表示段数)

        ' A stored 0 is replaced by 3 rows.
        If サムネイル表示段数 = 0 Then
            サムネイル表示段数 = 3
        End If

        ' 25 column widths follow, for modes 1 to 5 and columns 0 to 4.
        For dd = 1 To 5
            For dt = 0 To 4
                FileGet(1, I)
                HyozimodeColwidth(dd, dt) = I
            Next
        Next dd

        FileGet(1, I)
        Ca = Space(I)
        FileGet(1, Ca)
        Kensakudirectry = Ca
        If Kensakudirectry = "" Then
            Kensakudirectry = "C:"
        End If


        FileGet(1, zenwpdatasu)

        FileGet(1, Groupsu)

        ReDim groupSyurui(0 To Groupsu)
        ReDim GListIndexSelected(0 To Groupsu + 1)

        ' Item 0 of the list is "All Group", so list index dd lines up with groupSyurui(dd).
        GroupSelectList.Items.Clear()
        GroupSelectList.Items.Add("All Group")
        For dd = 1 To Groupsu
            FileGet(1, I)
            Ca = Space(I)
            FileGet(1, Ca)
            groupSyurui(dd) = Ca
            GroupSelectList.Items.Add(Ca)
        Next

        ReDim NenkanColwidth(0 To Groupsu)
        For dd = 1 To Groupsu
            FileGet(1, NenkanColwidth(dd))
        Next

        For dd = 1 To 11
            FileGet(1, KakonenColwidth(dd))
        Next dd

        ' One slot per work record, filled at indices 1 to zenwpdatasu.
        ReDim wp3group(0 To zenwpdatasu)
        ReDim wp3Zissibi(0 To zenwpdatasu)
        ReDim wp3Project(0 To zenwpdatasu)
        ReDim wp3Sagyo(0 To zenwpdatasu)
        ReDim wp3Sagyoyoteibi(0 To zenwpdatasu)
        ReDim wp3Bikoran(0 To zenwpdatasu)
        ReDim WP3DelKill(0 To zenwpdatasu)
        ReDim WP3TmpDataSelialNumber(0 To zenwpdatasu)
        ReDim wp3FileData(0 To zenwpdatasu)
        ReDim wp3Syoribi(0 To zenwpdatasu)
        ReDim wp3MarkOnOff(0 To zenwpdatasu)

        ' Each record is one WP3Data structure. WP3TmpDataSelialNumber keeps its position in the
        ' file, and Marksu is increased for each marked record, adding to the value it already
        ' holds.
        For dd = 1 To zenwpdatasu
            FileGet(1, WP3Data)
            wp3group(dd) = WP3Data.group
            wp3Zissibi(dd) = WP3Data.Zissibi
            wp3Project(dd) = WP3Data.Project
            wp3Sagyo(dd) = WP3Data.Sagyo
            wp3Sagyoyoteibi(dd) = WP3Data.Sagyoyoteibi
            wp3Bikoran(dd) = WP3Data.Bikoran
            WP3DelKill(dd) = WP3Data.Yobi1
            WP3TmpDataSelialNumber(dd) = dd
            wp3FileData(dd) = WP3Data.FileData
            wp3Syoribi(dd) = WP3Data.Syoribi
            wp3MarkOnOff(dd) = WP3Data.MarkOnOff
            If wp3MarkOnOff(dd) = True Then
                Marksu = Marksu + 1
            End If
        Next

        FileGet(1, WorkCheckCellStyle)
        ' A stored 0 becomes style 1.
        If WorkCheckCellStyle = 0 Then
            WorkCheckCellStyle = 1
        End If

        FileGet(1, R)
        FileGet(1, G)
        FileGet(1, B)
        FileGet(1, K)
        ' Only the grid colour is routed to L3: an out-of-range part makes FromArgb throw, which
        ' closes the file and sets FileBroken instead of taking the normal L2 exit. The L2 handler
        ' is restored right after.
        On Error GoTo L3
        WorkCheckGridColor = Color.FromArgb(R, G, B, K)
        On Error GoTo L2
        FileGet(1, I)
        Ca = Space(I)
        FileGet(1, Ca)
        表示形式 = Ca

        ' From here a failed read is skipped and the next one runs. Since the memo count was reset
        ' to zero, a failed count read leaves it at zero and the memo loops do nothing.
        On Error Resume Next
        FileGet(1, Tukigotomemolabelsu)
        FileGet(1, I)
        Ca = Space(I)
        FileGet(1, Ca)
        TukigotoMemoFontName = Ca
        FileGet(1, TukigotoMemoFontSize)
        FileGet(1, I)
        TukigotoMemoFontStyle = I
        FileGet(1, R)
        FileGet(1, G)
        FileGet(1, B)
        FileGet(1, K)
        TukigotoMemoFontColor = Color.FromArgb(R, G, B, K)
        ' The memo font is built from the name, size and style read just above.
        TukigotoMemoFont = New Font(TukigotoMemoFontName, TukigotoMemoFontSize, TukigotoMemoFontStyle)

        ' One slot per monthly memo, filled from tukigotomemoArry structures at indices 1 to
        ' Tukigotomemolabelsu.
        ReDim TukigotoMemoYear(0 To Tukigotomemolabelsu)
        ReDim TukigotoMemoMonth(0 To Tukigotomemolabelsu)
        ReDim TukigotoMemoDay(0 To Tukigotomemolabelsu)
        ReDim TukigotoMemoText(0 To Tukigotomemolabelsu)

        For dd = 1 To Tukigotomemolabelsu
            FileGet(1, tukigotomemoArry)
            TukigotoMemoYear(dd) = tukigotomemoArry.TukigotoMemoYear0
            TukigotoMemoMonth(dd) = tukigotomemoArry.TukigotoMemoMonth0
            TukigotoMemoDay(dd) = tukigotomemoArry.TukigotoMemoDay0
            TukigotoMemoText(dd) = tukigotomemoArry.TukigotoMemoText0
        Next

        ' The key lives under the current user's hive; CreateSubKey opens it, or creates it when
        ' absent.
        Dim KL As Microsoft.Win32.RegistryKey
        KL = Microsoft.Win32.Registry.CurrentUser
        KL = KL.CreateSubKey(RegistryKeyName())

        ' The three paths are written only when they differ from the values recorded in the
        ' Primary fields.
        If PrimaryWp3dataPF <> WP3DataPF Then
            KL.SetValue("WP3ProjectData", WP3DataPF)
        End If

        If PrimaryWP3dataBackUpFolder <> WP3dataBackUpFolder Then
            KL.SetValue("WP3BackupFolder", WP3dataBackUpFolder)
        End If

        If PrimaryWP3StartImageFile <> WP3StartImageFile Then
            KL.SetValue("StartImage", WP3StartImageFile)
        End If
        ' Each window value below is always read, to keep the file position, but is written to the
        ' registry only when WP3DFChanged is True.
        FileGet(1, HyoziTop)
        If WP3DFChanged = True Then
            KL.SetValue("HyoziTop", HyoziTop)
        End If

        FileGet(1, CDSN)
        If WP3DFChanged = True Then
            KL.SetValue("CurrentgyoSerialNumber", CDSN)
        End If

        FileGet(1, I)
        If WP3DFChanged = True Then
            KL.SetValue("Check画面Width", I)
        End If

        FileGet(1, I)
        If WP3DFChanged = True Then
            KL.SetValue("Check画面Height", I)
        End If

        FileGet(1, I)
        If WP3DFChanged = True Then
            KL.SetValue("Check画面Top", I)
        End If

        FileGet(1, I)
        If WP3DFChanged = True Then
            KL.SetValue("Check画面Left", I)
        End If

        FileGet(1, I)
        If WP3DFChanged = True Then
            KL.SetValue("進捗状況Width", I)
        End If

        FileGet(1, I)
        If WP3DFChanged = True Then
            KL.SetValue("進捗状況Height", I)
        End If

        FileGet(1, I)
        If WP3DFChanged = True Then
            KL.SetValue("tb1", I)
        End If


        ' The first two integers are discarded; only the third is stored as 進捗X.
        FileGet(1, I)
        FileGet(1, I)
        FileGet(1, I)
        If WP3DFChanged = True Then
            KL.SetValue("進捗X", I)
        End If

        FileGet(1, I)
        If WP3DFChanged = True Then
            KL.SetValue("進捗Y", I)
        End If

        FileGet(1, I)
        If WP3DFChanged = True Then
            KL.SetValue("表示位置記録Vs1v", I)
        End If

        FileGet(1, I)
        If WP3DFChanged = True Then
            KL.SetValue("表示位置記録Hs1v", I)
        End If


        FileGet(1, I)
        If WP3DFChanged = True Then
            KL.SetValue("CarenderWidth", I)
        End If

        FileGet(1, I)
        If WP3DFChanged = True Then
            KL.SetValue("CarenderHeight", I)
        End If


        FileGet(1, I)
        If WP3DFChanged = True Then
            KL.SetValue("月別表示画面Top", I)
        End If

        FileGet(1, I)
        If WP3DFChanged = True Then
            KL.SetValue("月別表示画面Left", I)
        End If

        FileGet(1, I)
        If WP3DFChanged = True Then
            KL.SetValue("過去年参照Width", I)
        End If

        FileGet(1, I)
        If WP3DFChanged = True Then
            KL.SetValue("過去年参照Height", I)
        End If

        FileGet(1, I)
        If WP3DFChanged = True Then
            KL.SetValue("過去年参照画面Top", I)
        End If

        FileGet(1, I)
        If WP3DFChanged = True Then
            KL.SetValue("過去年参照画面Left", I)
        End If

        FileGet(1, I)
        If WP3DFChanged = True Then
            KL.SetValue("年間計画Width", I)
        End If
        FileGet(1, I)
        If WP3DFChanged = True Then
            KL.SetValue("年間計画Height", I)
        End If
        FileGet(1, I)
        If WP3DFChanged = True Then
            KL.SetValue("年間計画Top", I)
        End If
        FileGet(1, I)
        If WP3DFChanged = True Then
            KL.SetValue("年間計画Left", I)
        End If

        ' The key is closed before the rest of the file is read.
        KL.Close()

        FileGet(1, CpAddPJ)

        FileGet(1, 定期自動バックアップ)
        FileGet(1, バックアップ頻度)
        FileGet(1, バックアップ指定曜日)

        FileGet(1, TukibetuSintyokuHyozisutaio)

        FileGet(1, 年間複数行表示)
        FileGet(1, 過去年複数行表示)

        定型データ数 = 0
        FileGet(1, 定型データ数)
        ' A count outside 1 to 100 becomes 0, so no entries are read; for example 150 or -3 both
        ' give 0.
        If 定型データ数 <= 0 Or 定型データ数 > 100 Then 定型データ数 = 0

        ReDim hyozibi(0 To 定型データ数)
        ReDim hyozisyu(0 To 定型データ数)
        ReDim hyozitext(0 To 定型データ数)
        ReDim hyozituki(0 To 定型データ数)
        ReDim hyoziyobi(0 To 定型データ数)
        ReDim hyoziyobinumber(0 To 定型データ数)
        ReDim 定型FntName(0 To 定型データ数)
        ReDim 定型FntSize(0 To 定型データ数)
        ReDim 定型FntColor(0 To 定型データ数)
        ReDim 定型FntStyle(0 To 定型データ数)

        ' The start and end date arrays are sized here but filled in a later pass near the end of
        ' the file.
        ReDim 表示開始日(0 To 定型データ数)
        ReDim 表示終了日(0 To 定型データ数)

        On Error Resume Next
        For dd = 1 To 定型データ数
            ' This pass reads only the data structure of each entry; its font and its dates come
            ' in later passes, in the same entry order.
            FileGet(1, 定型データ)
            hyozitext(dd) = 定型データ.hyozitext
            hyozituki(dd) = 定型データ.hyozituki
            hyozibi(dd) = 定型データ.hyozibi
            hyozisyu(dd) = 定型データ.hyozisyu
            hyoziyobinumber(dd) = 定型データ.hyoziyobinumber
            hyoziyobi(dd) = 定型データ.hyoziyobi

        Next


        ' One string and six integers are read and discarded to reach the font section.
        FileGet(1, I)
        Ca = Space(I)
        FileGet(1, Ca)

        FileGet(1, I)
        FileGet(1, I)
        FileGet(1, I)

        FileGet(1, I)
        FileGet(1, I)
        FileGet(1, I)
        For dd = 1 To 定型データ数
            FileGet(1, 定型Fnt)
            ' With no stored font name a default font is used, yet the four colour integers are
            ' still read to keep the position; the colour is then set to DarkGreen whatever was
            ' stored.
            If 定型Fnt.定型FntName = Nothing Then
                定型FntName(dd) = "MS P明朝"
                定型FntSize(dd) = 9
                定型FntStyle(dd) = FontStyle.Regular
                FileGet(1, R)
                FileGet(1, G)
                FileGet(1, B)
                FileGet(1, K)
                定型FntColor(dd) = Color.DarkGreen
            Else
                定型FntName(dd) = 定型Fnt.定型FntName
                定型FntSize(dd) = 定型Fnt.定型FntSize
                定型FntStyle(dd) = 定型Fnt.定型FntStyle
                FileGet(1, R)
                FileGet(1, G)
                FileGet(1, B)
                FileGet(1, K)
                定型FntColor(dd) = Color.FromArgb(R, G, B, K)
            End If
        Next

        FileGet(1, 年定型データ数)
        If 年定型データ数 <= 0 Or 年定型データ数 > 100 Then 年定型データ数 = 0

        ReDim 年表示DataType(0 To 年定型データ数)
        ReDim 年表示テキスト(0 To 年定型データ数)
        ReDim 年表示起点日(0 To 年定型データ数)
        ReDim 付加表示文字列(0 To 年定型データ数)
        ReDim 年定型表示終了日(0 To 年定型データ数)
        ReDim 年定型FntName(0 To 年定型データ数)
        ReDim 年定型FntSize(0 To 年定型データ数)
        ReDim 年定型FntColor(0 To 年定型データ数)
        ReDim 年定型FntStyle(0 To 年定型データ数)

        For dd = 1 To 年定型データ数
            ' Unlike the monthly entries, each yearly entry stores its data structure, font
            ' structure and four colour integers together.
            FileGet(1, 年定型データ)
            年表示DataType(dd) = 年定型データ.年表示DataType
            年表示テキスト(dd) = 年定型データ.年表示テキスト
            年表示起点日(dd) = 年定型データ.年表示起点日
            付加表示文字列(dd) = 年定型データ.付加表示文字列
            FileGet(1, 年定型Fnt)
            ' In this default branch the colour read from the file is still used.
            If 年定型Fnt.年定型FntName = Nothing Then
                年定型FntName(dd) = "MS P明朝"
                年定型FntSize(dd) = 9
                年定型FntStyle(dd) = FontStyle.Regular
                FileGet(1, R)
                FileGet(1, G)
                FileGet(1, B)
                FileGet(1, K)
                年定型FntColor(dd) = Color.FromArgb(R, G, B, K)
            Else
                年定型FntName(dd) = 年定型Fnt.年定型FntName
                年定型FntSize(dd) = 年定型Fnt.年定型FntSize
                年定型FntStyle(dd) = 年定型Fnt.年定型FntStyle

                FileGet(1, R)
                FileGet(1, G)
                FileGet(1, B)
                FileGet(1, K)
                年定型FntColor(dd) = Color.FromArgb(R, G, B, K)
            End If
        Next

        ' These two fields go back to the L2 handler, so a failure here ends the load.
        On Error GoTo 0

        On Error GoTo L2

        FileGet(1, ColWidthAutoAdjust)

        FileGet(1, I)
        Ca = Space(I)
        FileGet(1, Ca)
        一覧形式 = Ca

        ' A failure while reading these colours jumps to L0, so the font arrays below are
        ' allocated anyway.
        On Error GoTo L0
        ReDim TukigotoMemoTextFontColor(0 To Tukigotomemolabelsu)
        For dd = 1 To Tukigotomemolabelsu
            FileGet(1, R)
            FileGet(1, G)
            FileGet(1, B)
            FileGet(1, K)
            TukigotoMemoTextFontColor(dd) = Color.FromArgb(R, G, B, K)
        Next
' A failure in the memo fonts or the calendar background image jumps to L1.
L0:     On Error GoTo L1
        ReDim TukigotoMemoTextFontName(0 To Tukigotomemolabelsu)
        ReDim TukigotoMemoTextFontSize(0 To Tukigotomemolabelsu)
        ReDim TukigotoMemoTextFontStyle(0 To Tukigotomemolabelsu)
        For dd = 1 To Tukigotomemolabelsu
            FileGet(1, MemoTextFnt)
            TukigotoMemoTextFontName(dd) = MemoTextFnt.TukigotoMemoTextFontName
            TukigotoMemoTextFontSize(dd) = MemoTextFnt.TukigotoMemoTextFontSize
            TukigotoMemoTextFontStyle(dd) = MemoTextFnt.TukigotoMemoTextFontStyle
        Next

        FileGet(1, I)
        Ca = Space(I)
        FileGet(1, Ca)
        WPCalendarBackImage = Ca
' All remaining reads are optional and run under Resume Next.
L1:     On Error GoTo 0

        On Error Resume Next


        FileGet(1, 起動時表示行NearToday)
        FileGet(1, 実施日表示無し)

        Dim Czacyo, Czacz, Czacj As String
        Czacyo = Nothing
        Czacz = Nothing
        Czacj = Nothing
        ' Each fixed entry has a start and an end date string in entry order; an empty value, or
        ' one whose LenB exceeds 10, is stored as Nothing.
        For dd = 1 To 定型データ数
            FileGet(1, I)
            Ca = Space(I)
            FileGet(1, Ca)
            Czacyo = Ca
            If Czacyo = Nothing Or LenB(Czacyo) > 10 Then
                表示開始日(dd) = Nothing
            Else
                表示開始日(dd) = Czacyo
            End If

            FileGet(1, I)
            Ca = Space(I)
            FileGet(1, Ca)
            Czacz = Ca
            If Czacz = Nothing Or LenB(Czacz) > 10 Then
                表示終了日(dd) = Nothing
            Else
                表示終了日(dd) = Czacz
            End If

        Next

        ' Each yearly entry has one end date string; an empty value is stored as Nothing.
        For dd = 1 To 年定型データ数
            FileGet(1, I)
            Ca = Space(I)
            FileGet(1, Ca)
            Czacj = Ca
            If Czacj = Nothing Then
                年定型表示終了日(dd) = Nothing
            Else
                年定型表示終了日(dd) = Czacj
            End If
        Next

        ' Re-dimming drops the earlier contents, then Groupsu + 2 values are read for indices 0 to
        ' Groupsu + 1; with Groupsu = 3 that is five values.
        ReDim GListIndexSelected(0 To Groupsu + 1)
        For dd = 0 To Groupsu + 1
            FileGet(1, GListIndexSelected(dd))
        Next

' L2 is both the normal end and the landing point for errors handled by L2, so the file is closed
' either way.
L2:     FileClose(1)


        ' RR holds the first CDSN read; a zero is raised to 1. The L3 path skips this step.
        If RR = 0 Then RR = 1
        On Error GoTo 0

        Exit Sub

' Reached only from a bad grid colour: the file is closed, FileBroken is set, and the method
' returns with the later sections unread.
L3:     FileClose(1)
        FileBroken = True

    End Sub

End Class

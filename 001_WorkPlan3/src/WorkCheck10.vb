' Saves the application's settings and all project data from WP3bas into the binary file WP3DataPF
' as one sequential stream, with window sizes and positions copied in from the current user's
' registry key. There is no field tagging, so the order of the FilePut calls is the file format.
' Strings are preceded by their LenB value, colors are written as four Integers (A, R, G, B), and
' each list follows its count. While writing, the routine also changes shared state: it fills in
' default fonts, sizes and colors, compacts the monthly memos, and zeroes the project and group
' counts when there are no entries. A trial guard can stop it before anything is written, and a
' completed save clears wp3datachange.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32

Partial Public Class WorkCheck
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Writes through file number 1, so that number must not already be open elsewhere when this is
    ''' called.
    ''' </summary>
    Sub 各種設定及びＰＪデータ記録()
        Dim SC As Integer
        Dim sc1 As Integer
        Dim lname As String
        Dim yyyy As Integer
        Dim w, r, g, b As Integer

        Dim tmpkey0 As RegistryKey = Registry.CurrentUser
        Dim DateText As String

        ' All three conditions must hold to refuse the save. An unregistered user with more than
        ' 40 entries and pending changes gets the message, and the file is left untouched.
        If WP3bas.RecognizedUser = False And WP3bas.zenwpdatasu > 40 And WP3bas.wp3datachange = True Then
            MessageBox.Show("試用中の登録データ制限が４０を超えました。" & vbCrLf & "制限を超えると，設定変更やデータの新規登録がされません" & vbCrLf & " 気に入って頂ければ、正規使用の登録をお願いいたします。", "", MessageBoxButtons.OK)

            Exit Sub

        End If

        ' The key opened here stays open until after the window geometry block below is read, and
        ' is closed there.
        tmpkey0 = tmpkey0.OpenSubKey(RegistryKeyName())
        ' Before the first OK of the settings the registry holds no memo path yet; the one in use is kept.
        If CStr(tmpkey0.GetValue("WP3MemotyoFile")) <> Nothing Then WP3bas.WP3MemoDataFile = tmpkey0.GetValue("WP3MemotyoFile")
        ' The file is opened in Binary mode and written from its start, so each FilePut lands
        ' right after the previous one.
        FileOpen(1, WP3bas.WP3DataPF, OpenMode.Binary)

        ' The LenB value goes in ahead of each string so a reader knows how many bytes the text
        ' takes before the next field begins.
        SC = LenB(WP3bas.WP3DataPF)
        FilePut(1, SC)
        FilePut(1, WP3bas.WP3DataPF)

        SC = LenB(WP3bas.WPCheckBackImage)
        FilePut(1, SC)
        FilePut(1, WP3bas.WPCheckBackImage)

        SC = LenB(WP3bas.WP3MemoDataFile)
        FilePut(1, SC)
        FilePut(1, WP3bas.WP3MemoDataFile)

        SC = LenB(WP3bas.WP3dataBackUpFolder)
        FilePut(1, SC)
        FilePut(1, WP3bas.WP3dataBackUpFolder)

        SC = LenB(WP3bas.WP3StartImageFile)
        FilePut(1, SC)
        FilePut(1, WP3bas.WP3StartImageFile)

        FilePut(1, WP3bas.CDSN)

        ' Five display modes are written, each as font name, size, ARGB color and style. Unset
        ' values are given defaults in WP3bas itself, not only in the file.
        For sc1 = 1 To 5
            If WP3bas.HyoziModeFontName(sc1) = Nothing Then
                WP3bas.HyoziModeFontName(sc1) = "ＭＳ Ｐ明朝"
            End If
            SC = LenB(WP3bas.HyoziModeFontName(sc1))
            FilePut(1, SC)
            FilePut(1, WP3bas.HyoziModeFontName(sc1))

            ' For these value types, Nothing means the default value: a size of 0 becomes 10, and
            ' Color.Empty becomes Black.
            If WP3bas.HyoziModeFontSize(sc1) = Nothing Then
                WP3bas.HyoziModeFontSize(sc1) = 10
            End If
            FilePut(1, WP3bas.HyoziModeFontSize(sc1))
            If WP3bas.HyoziModeFontColor(sc1) = Nothing Then
                WP3bas.HyoziModeFontColor(sc1) = Color.Black
            End If
            ' w, r, g and b are Integers, so each color component takes a full Integer in the file
            ' rather than a byte.
            w = WP3bas.HyoziModeFontColor(sc1).A
            FilePut(1, w)
            r = WP3bas.HyoziModeFontColor(sc1).R
            FilePut(1, r)
            g = WP3bas.HyoziModeFontColor(sc1).G
            FilePut(1, g)
            b = WP3bas.HyoziModeFontColor(sc1).B
            FilePut(1, b)

            If WP3bas.HyozimodeFontStyle(sc1) = Nothing Then
                WP3bas.HyozimodeFontStyle(sc1) = Drawing.FontStyle.Regular
            End If
            FilePut(1, CInt(WP3bas.HyozimodeFontStyle(sc1)))

        Next

        FilePut(1, WP3bas.Tomenmae)
        FilePut(1, WP3bas.Tomenato)

        Dim r2 As Random
        Dim r1 As Integer


        ' When DataFilePassWordOK is set, a fixed value is written. Otherwise a new Random gives a
        ' value from 100000000 up to 1999999999, because Next excludes its upper bound.
        If WP3bas.DataFilePassWordOK = True Then
            r1 = 2039895417
        Else
            r2 = New Random
            r1 = r2.Next(100000000, 2000000000)

        End If
        FilePut(1, r1)

        FilePut(1, WP3bas.Titlesitei)

        ' ZissiTitle is rebuilt from the group titles each time. It stays empty unless the list
        ' holds more than one item.
        WP3bas.ZissiTitle = vbNullString
        Dim Gn As Integer
        ' The titles for groups 1 to Groupsu are joined with commas. With Groupsu = 3 this gives
        ' "t1,t2,t3", and with Groupsu = 1 the loop is skipped and only "t1" is written.
        If GroupSelectList.Items.Count > 1 Then
            For Gn = 1 To (WP3bas.Groupsu - 1)
                WP3bas.ZissiTitle = WP3bas.ZissiTitle & WP3bas.GroupsiteiTitlemei(Gn) & ","
            Next
            WP3bas.ZissiTitle = WP3bas.ZissiTitle & WP3bas.GroupsiteiTitlemei(WP3bas.Groupsu)

        End If

        SC = LenB(WP3bas.ZissiTitle)
        FilePut(1, SC)
        FilePut(1, WP3bas.ZissiTitle)

        w = WP3bas.PJkogoBackcolor1.A
        FilePut(1, w)

        r = WP3bas.PJkogoBackcolor1.R
        FilePut(1, r)

        g = WP3bas.PJkogoBackcolor1.G
        FilePut(1, g)

        b = WP3bas.PJkogoBackcolor1.B
        FilePut(1, b)

        w = WP3bas.PJkogoBackcolor2.A
        FilePut(1, w)

        r = WP3bas.PJkogoBackcolor2.R
        FilePut(1, r)

        g = WP3bas.PJkogoBackcolor2.G
        FilePut(1, g)

        b = WP3bas.PJkogoBackcolor2.B
        FilePut(1, b)

        FilePut(1, WP3bas.KisuGusuTukibetuColor)

        w = WP3bas.KisugetuColor.A
        FilePut(1, w)

        r = WP3bas.KisugetuColor.R
        FilePut(1, r)

        g = WP3bas.KisugetuColor.G
        FilePut(1, g)

        b = WP3bas.KisugetuColor.B
        FilePut(1, b)

        w = WP3bas.GusugetuColor.A
        FilePut(1, w)

        r = WP3bas.GusugetuColor.R
        FilePut(1, r)

        g = WP3bas.GusugetuColor.G
        FilePut(1, g)

        b = WP3bas.GusugetuColor.B
        FilePut(1, b)

        FilePut(1, WP3bas.PJgotoColor)

        ' With no entries at all, the project count is forced to 0, so the project loop below
        ' writes nothing.
        If WP3bas.zenwpdatasu = 0 Then
            WP3bas.PJsu = 0
        End If
        FilePut(1, WP3bas.PJsu)

        Dim sc2 As Integer
        ' Each project gets a font name (defaulting to ＭＳ Ｐ明朝), a size (0 becomes 9), an ARGB
        ' color and a style as an Integer.
        For sc2 = 1 To WP3bas.PJsu
            If WP3bas.PJFontArry1(sc2) = Nothing Or WP3bas.PJFontArry1(sc2) = "" Then
                WP3bas.PJFontArry1(sc2) = "ＭＳ Ｐ明朝"
            End If
            SC = LenB(WP3bas.PJFontArry1(sc2))
            FilePut(1, SC)
            FilePut(1, WP3bas.PJFontArry1(sc2))
            If WP3bas.PJFontArry2(sc2) = 0 Then
                WP3bas.PJFontArry2(sc2) = 9
            End If
            FilePut(1, WP3bas.PJFontArry2(sc2))
            ' When a project color is unset, Black's components are written, but the array entry
            ' itself is left unchanged.
            If WP3bas.PJFontArry3(sc2) = Nothing Then
                w = Color.Black.A
                FilePut(1, w)
                r = Color.Black.R
                FilePut(1, r)
                g = Color.Black.G
                FilePut(1, g)
                b = Color.Black.B
                FilePut(1, b)
            Else
                w = WP3bas.PJFontArry3(sc2).A
                FilePut(1, w)
                r = WP3bas.PJFontArry3(sc2).R
                FilePut(1, r)
                g = WP3bas.PJFontArry3(sc2).G
                FilePut(1, g)
                b = WP3bas.PJFontArry3(sc2).B
                FilePut(1, b)
            End If
            If WP3bas.PJFontArry4(sc2) = FontStyle.Regular Or WP3bas.PJFontArry4(sc2) = FontStyle.Bold Then
                WP3bas.PJFontArry4(sc2) = FontStyle.Regular
            End If
            FilePut(1, CInt(WP3bas.PJFontArry4(sc2)))
        Next

        SC = LenB(WP3bas.UseAppName)
        FilePut(1, SC)
        FilePut(1, WP3bas.UseAppName)

        SC = LenB(WP3bas.UseAppPathandExeFileName)
        FilePut(1, SC)
        FilePut(1, WP3bas.UseAppPathandExeFileName)

        SC = LenB(WP3bas.UseDataFileName)
        FilePut(1, SC)
        FilePut(1, WP3bas.UseDataFileName)

        SC = LenB(WP3bas.UseDataFilePathandName)
        FilePut(1, SC)
        FilePut(1, WP3bas.UseDataFilePathandName)

        FilePut(1, WP3bas.FirstLoadScreen)

        ' The form's current height is stored, not a value read from the registry.
        FilePut(1, Me.Height)

        FilePut(1, WP3bas.BeforeNowYear)

        FilePut(1, WP3bas.サムネイル表示段数)

        ' The column widths form a fixed grid of 5 modes by 5 columns, which is 25 Integers in row
        ' order.
        For sc1 = 1 To 5
            For sc2 = 0 To 4
                SC = WP3bas.HyozimodeColwidth(sc1, sc2)
                FilePut(1, SC)
            Next
        Next

        ' A new data file's first save resets the search directory to the startup folder.
        If WP3bas.NewWP3DataPF = True Then
            WP3bas.Kensakudirectry = Application.StartupPath
            WP3bas.NewWP3DataPF = False
        End If
        SC = LenB(WP3bas.Kensakudirectry)
        FilePut(1, SC)
        FilePut(1, WP3bas.Kensakudirectry)

        ' The entry count is written before Groupsu is possibly zeroed, so a file with no entries
        ' records a group count of 0.
        FilePut(1, WP3bas.zenwpdatasu)
        If WP3bas.zenwpdatasu = 0 Then
            WP3bas.Groupsu = 0
        End If

        FilePut(1, WP3bas.Groupsu)
        Dim G1 As String
        ' With no groups nothing is written here, as the reader then reads no name. Otherwise
        ' list items 1 to Groupsu are written, and item 0 is not.
        If WP3bas.Groupsu = 0 Then
        Else
            Dim Grp As Integer
            For Grp = 1 To WP3bas.Groupsu
                ' Option Strict Off lets the list item, an Object, be assigned directly to the
                ' String.
                G1 = GroupSelectList.Items(Grp)
                SC = LenB(G1)
                FilePut(1, SC)
                FilePut(1, G1)
            Next
        End If

        ' One width per group, none when there are no groups.
        If WP3bas.Groupsu = 0 Then
        Else
            Dim Grp As Integer
            For Grp = 1 To WP3bas.Groupsu
                FilePut(1, WP3bas.NenkanColwidth(Grp))
            Next
        End If

        ' Exactly 11 widths are written, whatever the number of groups.
        For SC = 1 To 11
            FilePut(1, WP3bas.KakonenColwidth(SC))
        Next

        ' For each entry, the parallel WP3bas arrays are copied into the single WP3Data structure,
        ' which is then written as one record. Yobi1 carries the deletion flag and Yobi2 the
        ' serial number.
        For sc1 = 1 To WP3bas.zenwpdatasu
            With WP3bas.WP3Data
                .group = WP3bas.wp3group(sc1)
                .Zissibi = WP3bas.wp3Zissibi(sc1)
                .Project = WP3bas.wp3Project(sc1)
                .Sagyo = WP3bas.wp3Sagyo(sc1)
                .Sagyoyoteibi = WP3bas.wp3Sagyoyoteibi(sc1)
                .Bikoran = WP3bas.wp3Bikoran(sc1)
                .Yobi1 = WP3bas.WP3DelKill(sc1)
                .Yobi2 = WP3bas.WP3TmpDataSelialNumber(sc1)
                .FileData = WP3bas.wp3FileData(sc1)
                .Syoribi = WP3bas.wp3Syoribi(sc1)
                .MarkOnOff = WP3bas.wp3MarkOnOff(sc1)
                FilePut(1, WP3bas.WP3Data)
            End With
        Next

        FilePut(1, WP3bas.WorkCheckCellStyle)

        w = WP3bas.WorkCheckGridColor.A
        r = WP3bas.WorkCheckGridColor.R
        g = WP3bas.WorkCheckGridColor.G
        b = WP3bas.WorkCheckGridColor.B
        FilePut(1, w)
        FilePut(1, r)
        FilePut(1, g)
        FilePut(1, b)

        SC = LenB(WP3bas.表示形式)
        FilePut(1, SC)
        FilePut(1, WP3bas.表示形式)

        Dim No As Integer
        No = 0
        ' Compacts the memos. Only entries whose trimmed text is non-empty are kept, moved to the
        ' front with their fonts, and counted. Trim of Nothing gives "", so the three tests agree. For example,
        ' texts "a", "", "b" leave 2 entries: "a", "b".
        For sc = 1 To WP3bas.Tukigotomemolabelsu
            ' SC and sc are the same variable, since Visual Basic ignores case, so this loop
            ' reuses the length variable as its counter.
            If Trim(WP3bas.TukigotoMemoText(sc)) <> "" Or Trim(WP3bas.TukigotoMemoText(sc)) <> Nothing Or Trim(WP3bas.TukigotoMemoText(sc)) <> vbNullString Then
                No = No + 1
                WP3bas.TukigotoMemoYear(No) = WP3bas.TukigotoMemoYear(sc)
                WP3bas.TukigotoMemoMonth(No) = WP3bas.TukigotoMemoMonth(sc)
                WP3bas.TukigotoMemoDay(No) = WP3bas.TukigotoMemoDay(sc)
                WP3bas.TukigotoMemoText(No) = WP3bas.TukigotoMemoText(sc)
                WP3bas.TukigotoMemoTextFontName(No) = WP3bas.TukigotoMemoTextFontName(sc)
                WP3bas.TukigotoMemoTextFontSize(No) = WP3bas.TukigotoMemoTextFontSize(sc)
                WP3bas.TukigotoMemoTextFontStyle(No) = WP3bas.TukigotoMemoTextFontStyle(sc)
                WP3bas.TukigotoMemoTextFontColor(No) = WP3bas.TukigotoMemoTextFontColor(sc)
            End If
        Next
        WP3bas.Tukigotomemolabelsu = No

        ' This count is the compacted one. It sets how many memo records are written here, and how
        ' many colors and fonts are written further down.
        FilePut(1, WP3bas.Tukigotomemolabelsu)

        SC = LenB(WP3bas.TukigotoMemoFontName)
        FilePut(1, SC)
        FilePut(1, WP3bas.TukigotoMemoFontName)
        FilePut(1, WP3bas.TukigotoMemoFontSize)
        FilePut(1, CInt(WP3bas.TukigotoMemoFontStyle))

        w = WP3bas.TukigotoMemoFontColor.A
        FilePut(1, w)
        r = WP3bas.TukigotoMemoFontColor.R
        FilePut(1, r)
        g = WP3bas.TukigotoMemoFontColor.G
        FilePut(1, g)
        b = WP3bas.TukigotoMemoFontColor.B
        FilePut(1, b)

        ' Each memo record holds only its date and text. The memo's color and font come later in
        ' the file, in the same memo order.
        Dim WPMe As WP3bas.TukigotoMemo
        For sc1 = 1 To WP3bas.Tukigotomemolabelsu
            WPMe.TukigotoMemoYear0 = WP3bas.TukigotoMemoYear(sc1)
            WPMe.TukigotoMemoMonth0 = WP3bas.TukigotoMemoMonth(sc1)
            WPMe.TukigotoMemoDay0 = WP3bas.TukigotoMemoDay(sc1)
            WPMe.TukigotoMemoText0 = WP3bas.TukigotoMemoText(sc1)
            FilePut(1, WPMe)
        Next

        ' CInt of a registry value that does not exist gives 0, so a missing entry is written as 0
        ' and the layout stays the same length.
        SC = CInt(tmpkey0.GetValue("HyoziTop"))
        FilePut(1, SC)
        SC = CInt(tmpkey0.GetValue("CurrentgyoSerialNumber"))
        FilePut(1, SC)
        yyyy = CInt(tmpkey0.GetValue("Check画面Width"))
        FilePut(1, yyyy)
        yyyy = CInt(tmpkey0.GetValue("Check画面Height"))
        FilePut(1, yyyy)
        yyyy = CInt(tmpkey0.GetValue("Check画面Top"))
        FilePut(1, yyyy)
        yyyy = CInt(tmpkey0.GetValue("Check画面Left"))
        FilePut(1, yyyy)

        yyyy = CInt(tmpkey0.GetValue("進捗状況Width"))
        FilePut(1, yyyy)
        yyyy = CInt(tmpkey0.GetValue("進捗状況Height"))
        FilePut(1, yyyy)
        yyyy = CInt(tmpkey0.GetValue("tb1"))
        FilePut(1, yyyy)
        ' Two zero Integers fill fixed positions between tb1 and the progress-window coordinates.
        FilePut(1, 0)
        FilePut(1, 0)
        yyyy = CInt(tmpkey0.GetValue("進捗X"))
        FilePut(1, yyyy)
        yyyy = CInt(tmpkey0.GetValue("進捗Y"))
        FilePut(1, yyyy)

        yyyy = CInt(tmpkey0.GetValue("表示位置記録Vs1v"))
        FilePut(1, yyyy)
        yyyy = CInt(tmpkey0.GetValue("表示位置記録Hs1v"))
        FilePut(1, yyyy)
        yyyy = CInt(tmpkey0.GetValue("CarenderWidth"))
        FilePut(1, yyyy)
        yyyy = CInt(tmpkey0.GetValue("CarenderHeight"))
        FilePut(1, yyyy)
        yyyy = CInt(tmpkey0.GetValue("月別表示画面Top"))
        FilePut(1, yyyy)
        yyyy = CInt(tmpkey0.GetValue("月別表示画面Left"))
        FilePut(1, yyyy)
        yyyy = CInt(tmpkey0.GetValue("過去年参照Width"))
        FilePut(1, yyyy)
        yyyy = CInt(tmpkey0.GetValue("過去年参照Height"))
        FilePut(1, yyyy)
        yyyy = CInt(tmpkey0.GetValue("過去年参照画面Top"))
        FilePut(1, yyyy)
        yyyy = CInt(tmpkey0.GetValue("過去年参照画面Left"))
        FilePut(1, yyyy)

        yyyy = CInt(tmpkey0.GetValue("年間計画Width"))
        FilePut(1, yyyy)
        yyyy = CInt(tmpkey0.GetValue("年間計画Height"))
        FilePut(1, yyyy)
        yyyy = CInt(tmpkey0.GetValue("年間計画Top", yyyy))
        FilePut(1, yyyy)
        yyyy = CInt(tmpkey0.GetValue("年間計画Left", yyyy))
        FilePut(1, yyyy)
        ' No registry values are read after this point, so closing the key here is enough for the
        ' rest of the routine.
        tmpkey0.Close()

        FilePut(1, WP3bas.CpAddPJ)
        FilePut(1, WP3bas.定期自動バックアップ)
        FilePut(1, WP3bas.バックアップ頻度)
        FilePut(1, WP3bas.バックアップ指定曜日)
        FilePut(1, WP3bas.TukibetuSintyokuHyozisutaio)
        FilePut(1, WP3bas.年間複数行表示)
        FilePut(1, WP3bas.過去年複数行表示)

        ' The count of these fixed items is written first. Their records, then their fonts and
        ' colors, then their start and end dates each follow in separate blocks in the same item
        ' order.
        FilePut(1, WP3bas.定型データ数)

        For I As Integer = 1 To WP3bas.定型データ数
            WP3bas.定型データ.hyozitext = WP3bas.hyozitext(I)
            WP3bas.定型データ.hyozituki = WP3bas.hyozituki(I)
            WP3bas.定型データ.hyozibi = WP3bas.hyozibi(I)
            WP3bas.定型データ.hyozisyu = WP3bas.hyozisyu(I)
            WP3bas.定型データ.hyoziyobinumber = WP3bas.hyoziyobinumber(I)
            WP3bas.定型データ.hyoziyobi = WP3bas.hyoziyobi(I)

            FilePut(1, WP3bas.定型データ)
        Next

        ' These values do not depend on any state. They occupy the same positions in every file,
        ' between the fixed-item records and their fonts.
        SC = 0
        FilePut(1, SC)
        FilePut(1, "")
        FilePut(1, 0)
        FilePut(1, SC)
        FilePut(1, SC)
        FilePut(1, SC)
        FilePut(1, SC)
        FilePut(1, SC)
        ' Each item's font structure is followed by that item's ARGB color.
        For I As Integer = 1 To WP3bas.定型データ数
            WP3bas.定型Fnt.定型FntName = WP3bas.定型FntName(I)
            WP3bas.定型Fnt.定型FntSize = WP3bas.定型FntSize(I)
            WP3bas.定型Fnt.定型FntStyle = WP3bas.定型FntStyle(I)

            FilePut(1, WP3bas.定型Fnt)

            w = WP3bas.定型FntColor(I).A
            r = WP3bas.定型FntColor(I).R
            g = WP3bas.定型FntColor(I).G
            b = WP3bas.定型FntColor(I).B
            FilePut(1, w)
            FilePut(1, r)
            FilePut(1, g)
            FilePut(1, b)
        Next

        ' For each yearly item, one record, its font and its color are written together. Its end
        ' dates come later, in their own block.
        FilePut(1, WP3bas.年定型データ数)

        For I As Integer = 1 To WP3bas.年定型データ数
            WP3bas.年定型データ.年表示DataType = WP3bas.年表示DataType(I)
            WP3bas.年定型データ.年表示テキスト = WP3bas.年表示テキスト(I)
            WP3bas.年定型データ.年表示起点日 = WP3bas.年表示起点日(I)
            WP3bas.年定型データ.付加表示文字列 = WP3bas.付加表示文字列(I)
            FilePut(1, WP3bas.年定型データ)
            WP3bas.年定型Fnt.年定型FntName = WP3bas.年定型FntName(I)
            WP3bas.年定型Fnt.年定型FntSize = WP3bas.年定型FntSize(I)
            WP3bas.年定型Fnt.年定型FntStyle = WP3bas.年定型FntStyle(I)
            FilePut(1, WP3bas.年定型Fnt)

            w = WP3bas.年定型FntColor(I).A
            r = WP3bas.年定型FntColor(I).R
            g = WP3bas.年定型FntColor(I).G
            b = WP3bas.年定型FntColor(I).B

            FilePut(1, w)
            FilePut(1, r)
            FilePut(1, g)
            FilePut(1, b)
        Next

        FilePut(1, WP3bas.ColWidthAutoAdjust)

        SC = LenB(WP3bas.一覧形式)
        FilePut(1, SC)
        FilePut(1, WP3bas.一覧形式)

        ' From here until On Error GoTo 0, a failing statement is skipped and writing carries on
        ' with the next one, so the file is still closed and the change flag is still cleared.
        On Error Resume Next

        ' These colors and fonts belong to the compacted memos and stay aligned with the memo
        ' records written earlier, because the compaction moved them together.
        For I As Integer = 1 To WP3bas.Tukigotomemolabelsu
            w = WP3bas.TukigotoMemoTextFontColor(I).A
            r = WP3bas.TukigotoMemoTextFontColor(I).R
            g = WP3bas.TukigotoMemoTextFontColor(I).G
            b = WP3bas.TukigotoMemoTextFontColor(I).B
            FilePut(1, w)
            FilePut(1, r)
            FilePut(1, g)
            FilePut(1, b)

        Next
        For I As Integer = 1 To WP3bas.Tukigotomemolabelsu
            WP3bas.MemoTextFnt.TukigotoMemoTextFontName = WP3bas.TukigotoMemoTextFontName(I)
            WP3bas.MemoTextFnt.TukigotoMemoTextFontSize = WP3bas.TukigotoMemoTextFontSize(I)
            WP3bas.MemoTextFnt.TukigotoMemoTextFontStyle = WP3bas.TukigotoMemoTextFontStyle(I)
            FilePut(1, WP3bas.MemoTextFnt)
        Next

        SC = LenB(WP3bas.WPCalendarBackImage)
        FilePut(1, SC)
        FilePut(1, WP3bas.WPCalendarBackImage)

        FilePut(1, WP3bas.起動時表示行NearToday)
        FilePut(1, WP3bas.実施日表示無し)

        ' Each fixed item gets a length-prefixed start date and end date. Yearly items have only
        ' an end date.
        For I As Integer = 1 To WP3bas.定型データ数
            SC = LenB(WP3bas.表示開始日(I))
            FilePut(1, SC)
            FilePut(1, WP3bas.表示開始日(I))
            SC = LenB(WP3bas.表示終了日(I))
            FilePut(1, SC)
            FilePut(1, WP3bas.表示終了日(I))
        Next
        For I As Integer = 1 To WP3bas.年定型データ数
            SC = LenB(WP3bas.年定型表示終了日(I))
            FilePut(1, SC)
            FilePut(1, WP3bas.年定型表示終了日(I))
        Next

        ' Unlike the group names, which start at index 1, this writes index 0 through Groupsu,
        ' which is Groupsu + 1 values.
        For I As Integer = 0 To WP3bas.Groupsu
            FilePut(1, WP3bas.GListIndexSelected(I))
        Next

        ' Error handling returns to normal before the file is closed.
        On Error GoTo 0
        FileClose(1)
        ' Clearing the flag marks the current state as saved, so the trial check at the top no
        ' longer fires until data changes again.
        WP3bas.wp3datachange = False
    End Sub

End Class

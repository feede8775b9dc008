' This is the settings form. It loads application-wide values from WP3bas into its controls and
' writes edited values back. The data, memo and backup paths and the startup choices are also
' saved under a current-user registry key. 各種設定表示 fills the controls. Button1 saves to the
' registry, enables the WorkCheck menus, and calls 設定変更 only when the settings chain has changed.
' Button2 discards the edits and returns to the primary data file. Both handlers close the form.
Imports Microsoft.Win32
Partial Public Class WP3各種設定
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Maps each data file path to its name, built from two parallel comma-separated lists in
    ''' 各種設定表示.
    ''' </summary>
    Private ReadOnly UseFileDic As New Generic.Dictionary(Of String, String)
    ''' <summary>
    ''' Holds the settings chain built on save, so it can be compared with the one recorded at
    ''' startup.
    ''' </summary>
    Private ST1 As String

    ''' <summary>
    ''' The order matters: the path fields are copied into WP3bas before anything is written to the
    ''' registry, the registry is written before the change check, and the image paths are worked
    ''' out from the saved data path last of all.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        WP3bas.WP3DataPF = TextBox1.Text
        WP3bas.WP3MemoDataFile = TextBox2.Text
        WP3bas.WP3dataBackUpFolder = TextBox4.Text
        WP3bas.WP3StartImageFile = Label8.Text

        Dim KeyReg, KeyReg2 As RegistryKey
        KeyReg = Registry.CurrentUser
        ' CreateSubKey opens the key under HKEY_CURRENT_USER for writing, or creates it if it does
        ' not exist yet.
        KeyReg2 = KeyReg.CreateSubKey(RegistryKeyName())
        '-------------
        '初めてのデータファイルの場合
        If WP3bas.NewWP3DataPF = True Then
            '書込み準備---------------------------------------
            WP3bas.DataFilePassWordOK = False
            WP3bas.RecognizedUser = False
            ' A failure to create the empty data file is skipped so the registry defaults below
            ' are still written. Close releases the handle so the file is not left locked.
            On Error Resume Next
            System.IO.File.Create(WP3bas.WP3DataPF).Close()
            On Error GoTo 0
            KeyReg2.SetValue("WP3ProjectData", WP3bas.WP3DataPF)
            KeyReg2.SetValue("WP3MemotyoFile", WP3bas.WP3MemoDataFile)
            KeyReg2.SetValue("WP3BackupFolder", WP3bas.WP3dataBackUpFolder)
            ' Window sizes are based on the primary screen's working area. For example, a
            ' 1920x1040 area gives a check screen of 1820x940 and a calendar of 1900x1020.
            KeyReg2.SetValue("Check画面Width", Screen.PrimaryScreen.WorkingArea.Width - 100)
            KeyReg2.SetValue("Check画面Height", Screen.PrimaryScreen.WorkingArea.Height - 100)
            KeyReg2.SetValue("Check画面Top", 0)
            KeyReg2.SetValue("Check画面Left", 0)
            KeyReg2.SetValue("進捗状況Width", 800)
            KeyReg2.SetValue("進捗状況Height", 300) 'とりあえず設定しておく
            KeyReg2.SetValue("tb1", 3)
            KeyReg2.SetValue("vh1", 0)
            KeyReg2.SetValue("HSB1", 0)
            KeyReg2.SetValue("進捗X", 0)
            KeyReg2.SetValue("進捗Y", 0)
            KeyReg2.SetValue("表示位置記録Vs1v", 0)
            KeyReg2.SetValue("表示位置記録Hs1v", 0)
            KeyReg2.SetValue("CarenderWidth", Screen.PrimaryScreen.WorkingArea.Width - 20)
            KeyReg2.SetValue("CarenderHeight", Screen.PrimaryScreen.WorkingArea.Height - 20)
            KeyReg2.SetValue("月別表示画面Top", 0)
            KeyReg2.SetValue("月別表示画面Left", 0)
            KeyReg2.SetValue("過去年参照Width", Screen.PrimaryScreen.WorkingArea.Width - 20)
            KeyReg2.SetValue("過去年参照Height", Screen.PrimaryScreen.WorkingArea.Height - 20)
            KeyReg2.SetValue("過去年参照画面Top", 0)
            KeyReg2.SetValue("過去年参照画面Left", 0)
            KeyReg2.SetValue("年間計画Width", Screen.PrimaryScreen.WorkingArea.Width - 20)
            KeyReg2.SetValue("年間計画Height", Screen.PrimaryScreen.WorkingArea.Height - 20)
            KeyReg2.SetValue("年間計画Top", 0)
            KeyReg2.SetValue("年間計画Left", 0)
        End If
        '------------------
        'レジストリーへ書き込み--------------------------------
        KeyReg2.SetValue("WP3ProjectData", WP3bas.WP3DataPF)
        KeyReg2.SetValue("WP3MemotyoFile", WP3bas.WP3MemoDataFile)
        KeyReg2.SetValue("WP3BackupFolder", WP3bas.WP3dataBackUpFolder)
        KeyReg2.SetValue("起動時表示画面", WP3bas.FirstLoadScreen)
        KeyReg2.SetValue("起動時Check画面", WP3bas.PerProjectFirstLoad)
        KeyReg2.Close()
        '-----------------------------------------------------
        WorkCheck.プロジェクト入力ToolStripMenuItem.Enabled = True
        WorkCheck.進捗状況ToolStripMenuItem.Enabled = True
        WorkCheck.年間計画ToolStripMenuItem.Enabled = True
        WorkCheck.月別カレンダー表示ToolStripMenuItem.Enabled = True
        WorkCheck.過去年ＰＪ参照ToolStripMenuItem.Enabled = True
        WorkCheck.表示対象データ設定暫定ToolStripMenuItem.Enabled = True

        ' Only when this chain differs from the one recorded at startup are the control values
        ' copied back into WP3bas; otherwise only the message is shown.
        ST1 = 設定データチェーン()
        If WP3bas.初期環境設定データチェーン <> ST1 Then
            WP3bas.設定データ変更有り = True
            Call 設定変更()
        Else
            WP3bas.設定データ変更有り = False
            MsgBox("設定の変更はありません!")
        End If
        ' The image folder sits next to the data file and is named after the file name up to its
        ' first dot, so the name must contain a dot. For example, C:\Data\Plan.wp3 gives
        ' C:\Data\PlanImgFolder.
        WP3bas.Wp3ImgFolder = My.Computer.FileSystem.GetParentPath(WP3bas.WP3DataPF) & "\" _
                                & Strings.Left(My.Computer.FileSystem.GetName(WP3bas.WP3DataPF), InStr(My.Computer.FileSystem.GetName(WP3bas.WP3DataPF), ".") - 1) _
                                & "ImgFolder"
        ' Following the same example, this gives C:\Data\PlanImage.dat.
        WP3bas.WP3ImageDataPF = Replace(WP3bas.Wp3ImgFolder, "ImgFolder", "Image.dat")
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel. In VB, comparing a string with Nothing is also true for an empty string, so with no
    ''' data path set the form simply closes.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If WP3bas.WP3DataPF = Nothing Then
            Me.Close()
            Exit Sub
        End If
        ' If the data file was changed in this session, a newly created file is deleted and the
        ' primary file becomes current again.
        If WP3bas.WP3DFChanged = True Then
            If WP3bas.NewWP3DataPF = True Then
                System.IO.File.Delete(TextBox1.Text)
            End If

            WP3bas.WP3DataPF = WP3bas.PrimaryWp3dataPF
            ' The settings-open count is reset before the primary file's settings and data are
            ' read back.
            WP3bas.各種設定起動回数 = 0
            ' On a first start there is no previous file to read back.
            If WP3bas.WP3DataPF <> Nothing Then WorkCheck.各種設定とデータの読み込み()
            WP3bas.NewWP3DataPF = False
        End If
        ' These flags are cleared whether or not anything was reverted.
        WP3bas.WP3DFChanged = False
        WP3bas.設定データ変更有り = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills every control from WP3bas. The rest of the routine runs under Resume Next. If the
    ''' registry key is missing, OpenSubKey gives Nothing and GetValue fails. That failure is
    ''' skipped, tmpMemofile stays Nothing, and the in-memory memo path is kept.
    ''' </summary>
    Private Sub 各種設定表示()
        On Error Resume Next
        TextBox1.Text = WP3bas.WP3DataPF
        Label25.Text = "Primary: " & WP3bas.PrimaryWp3dataPF
        Dim tmpMemofile As String

        Dim KeyReg As RegistryKey   'レジストリキーを設定
        KeyReg = Registry.CurrentUser
        KeyReg = KeyReg.OpenSubKey(RegistryKeyName())
        tmpMemofile = KeyReg.GetValue("WP3MemotyoFile")

        KeyReg.Close()
        ' The memo file path in the registry, once there is one, takes precedence over the value
        ' held in memory.
        If tmpMemofile <> Nothing And WP3bas.WP3MemoDataFile <> tmpMemofile Then WP3bas.WP3MemoDataFile = tmpMemofile

        TextBox2.Text = WP3bas.WP3MemoDataFile
        Label26.Text = "Primary: " & WP3bas.PrimaryWP3MemoDataFile
        TextBox3.Text = WP3bas.WPCheckBackImage

        TextBox4.Text = WP3bas.WP3dataBackUpFolder
        Label27.Text = "Primary: " & WP3bas.PrimaryWP3dataBackUpFolder
        Label8.Text = WP3bas.WP3StartImageFile
        ' An empty or unset start image falls back to the built-in resource picture.
        If WP3bas.WP3StartImageFile = Nothing Then
            PictureBox1.Image = My.Resources._01_08
        Else
            PictureBox1.Image = System.Drawing.Image.FromFile(WP3bas.WP3StartImageFile)
        End If
        motoImageFile = WP3bas.WP3StartImageFile
        Dim x As Integer = InStrRev(WP3bas.WP3StartImageFile, "\")
        Dim y As String = Mid(WP3bas.WP3StartImageFile, 1, x)

        Me.Text = "各種設定　　CurrentPjFile : " & TextBox1.Text
        ' Grid rows 0 to 4 hold display modes 1 to 5. An unset name or a size of 0 shows the
        ' resource defaults, an unset colour shows opaque black, and an unset style shows Regular.
        For I As Integer = 1 To 5
            If WP3bas.HyoziModeFontName(I) = Nothing _
        Then DataGridView2.Item(1, I - 1).Value = My.Resources.HyoziModeFontName Else DataGridView2.Item(1, I - 1).Value = WP3bas.HyoziModeFontName(I)
            If WP3bas.HyoziModeFontSize(I) = 0 _
        Then DataGridView2.Item(2, I - 1).Value = My.Resources.HyoziModeFontSize Else DataGridView2.Item(2, I - 1).Value = WP3bas.HyoziModeFontSize(I)

            If WP3bas.HyoziModeFontColor(I) = Nothing _
        Then DataGridView2.Item(3, I - 1).Style.BackColor = Global.System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)) _
        Else DataGridView2.Item(3, I - 1).Style.BackColor = WP3bas.HyoziModeFontColor(I)

            If WP3bas.HyozimodeFontStyle(I) = Nothing _
        Then DataGridView2.Item(4, I - 1).Value = System.Drawing.FontStyle.Regular Else DataGridView2.Item(4, I - 1).Value = WP3bas.HyozimodeFontStyle(I)
        Next
        ' This copies the five display-mode font settings before editing, name and size as the grid
        ' shows them (with the resource defaults). The Tmp arrays are indexed from 1, so each needs
        ' at least six elements.
        For I As Integer = 1 To 5
            TmpHyoziModeFontName(I) = DataGridView2.Item(1, I - 1).Value
            TmpHyoziModeFontSize(I) = DataGridView2.Item(2, I - 1).Value
            TmpHyoziModeFontColor(I) = WP3bas.HyoziModeFontColor(I)
            TmpHyozimodeFontStyle(I) = WP3bas.HyozimodeFontStyle(I)
        Next
        Call Dgv2fonthanei()

        Label2.BackColor = WP3bas.PJkogoBackcolor1
        Label3.BackColor = WP3bas.PJkogoBackcolor2
        NumericUpDown1.Value = WP3bas.Tomenmae
        NumericUpDown2.Value = WP3bas.Tomenato
        CheckBox1.Checked = WP3bas.Titlesitei

        CheckBox5.Checked = WP3bas.CpAddPJ
        CheckBox6.Checked = WP3bas.定期自動バックアップ
        CheckBox7.Checked = WP3bas.TukibetuSintyokuHyozisutaio
        CheckBox8.Checked = WP3bas.年間複数行表示
        CheckBox9.Checked = WP3bas.過去年複数行表示
        CheckBox10.Checked = WP3bas.定型データ表示
        CheckBox11.Checked = WP3bas.ColWidthAutoAdjust
        CheckBox13.Checked = WP3bas.実施日表示無し
        NumericUpDown5.Value = WP3bas.サムネイル表示段数
        ' FirstLoadScreen values 0 to 3 map to RadioButton11 to RadioButton14, with an unset value
        ' treated as 0. Any other value leaves all four as they are.
        If WP3bas.FirstLoadScreen = 0 Or WP3bas.FirstLoadScreen = Nothing Then
            RadioButton11.Checked = True
        ElseIf WP3bas.FirstLoadScreen = 1 Then
            RadioButton12.Checked = True
        ElseIf WP3bas.FirstLoadScreen = 2 Then
            RadioButton13.Checked = True
        ElseIf WP3bas.FirstLoadScreen = 3 Then
            RadioButton14.Checked = True
        End If
        ' Choosing the per-project check screen at startup disables GroupBox2, so the
        ' startup-screen choice only applies when this option is off.
        If WP3bas.PerProjectFirstLoad = False Or WP3bas.PerProjectFirstLoad = Nothing _
            Then
            RadioButton15.Checked = True
            GroupBox2.Enabled = True
        ElseIf WP3bas.PerProjectFirstLoad = True Then
            RadioButton16.Checked = True
            GroupBox2.Enabled = False
        End If

        ' Backup frequency 3, 7 or 8 selects the matching option. Only 7 also shows the weekday
        ' label and selector. Any other value leaves all three unchecked.
        Select Case WP3bas.バックアップ頻度
            Case 3
                RadioButton3.Checked = True
                RadioButton3.ForeColor = Color.DarkGreen
            Case 7
                RadioButton7.Checked = True
                RadioButton7.ForeColor = Color.DarkGreen
                Label4.Visible = True
                NumericUpDown4.Visible = True
            Case 8
                RadioButton8.Checked = True
                RadioButton8.ForeColor = Color.DarkGreen
        End Select
        NumericUpDown4.Value = WP3bas.バックアップ指定曜日
        ' WeekdayName accepts only 1 to 7, so the stored weekday must be in that range.
        Label4.Text = WeekdayName(WP3bas.バックアップ指定曜日)


        ' In Calendar mode the two list sub-formats are disabled. In list mode the sub-format
        ' radio matches 一覧形式.
        If WP3bas.表示形式 = "Calendar" Then
            RadioButton9.Checked = True
            RadioButton17.Enabled = False '  = "月毎表示"
            RadioButton18.Enabled = False '  = "２週間表示"
        ElseIf WP3bas.表示形式 = "一覧" Then
            RadioButton10.Checked = True
            If WP3bas.一覧形式 = "月毎表示" Then
                RadioButton17.Checked = True
            ElseIf WP3bas.一覧形式 = "２週間表示" Then
                RadioButton18.Checked = True
            End If
        End If
        DataGridView3.RowCount = WP3bas.Groupsu
        For I = 1 To WP3bas.Groupsu
            DataGridView3.Item(0, I - 1).Value = WP3bas.groupSyurui(I)
            If WP3bas.GroupsiteiTitlemei(I) = Nothing Then WP3bas.GroupsiteiTitlemei(I) = "実施日"
            DataGridView3.Item(1, I - 1).Value = WP3bas.GroupsiteiTitlemei(I)
        Next
        If WP3bas.KisuGusuTukibetuColor = True Then
            CheckBox2.Checked = True

        Else
            CheckBox2.Checked = False

        End If
        Label21.BackColor = WP3bas.KisugetuColor
        Label29.BackColor = WP3bas.GusugetuColor
        If WP3bas.PJgotoColor = True Then
            CheckBox3.Checked = True
        Else
            CheckBox3.Checked = False
        End If

        DataGridView1.RowCount = WP3bas.PJsu
        ' The starting project index is read from the first row of WorkCheck's grid. Rows below
        ' that index are sized but not filled.
        Dim IX As Integer = WorkCheck.DataGridView1.Item("PJIndex", 0).Value
        For I = IX To WP3bas.PJsu
            Dim TmpNewFont As New Font(WP3bas.PJFontArry1(I), WP3bas.PJFontArry2(I), WP3bas.PJFontArry4(I))
            DataGridView1(0, I - 1).Style.Font = TmpNewFont
            DataGridView1.Rows(I - 1).Height = TmpNewFont.Height + 6 ' Mono draws no text that does not fit its row
            DataGridView1(0, I - 1).Style.ForeColor = WP3bas.PJFontArry3(I)
            DataGridView1(0, I - 1).Style.SelectionForeColor = WP3bas.PJFontArry3(I)
            DataGridView1(0, I - 1).Value = WP3bas.PjSyurui(I)
            DataGridView1(1, I - 1).Value = WP3bas.PJFontArry1(I)
            DataGridView1(2, I - 1).Value = WP3bas.PJFontArry2(I)
            DataGridView1(3, I - 1).Style.BackColor = WP3bas.PJFontArry3(I)
            DataGridView1(4, I - 1).Value = WP3bas.PJFontArry4(I)

        Next

        With Label6
            .Text = WP3bas.TukigotoMemoFontName & "  Size:" _
        & WP3bas.TukigotoMemoFontSize & "　" & WP3bas.TukigotoMemoFontStyle.ToString
            .Font = New Font(WP3bas.TukigotoMemoFontName, WP3bas.TukigotoMemoFontSize, WP3bas.TukigotoMemoFontStyle)
            .ForeColor = WP3bas.TukigotoMemoFontColor
        End With

        NumericUpDown3.Value = WP3bas.BeforeNowYear

        '各アプリケーション設定
        UseAppDic.Clear()
        ' The application path and name lists are split in parallel, so the I-th path is the key
        ' for the I-th name. Both lists need the same number of entries. A repeated path makes Add
        ' fail, and that entry is then skipped.
        ListBox1.Items.Clear()
        If WP3bas.UseAppPathandExeFileName <> Nothing Then
            Dim UsethA() As String = Split(WP3bas.UseAppPathandExeFileName, ",")
            Dim UseTA() As String = Split(WP3bas.UseAppName, ",")
            For I As Integer = 0 To UBound(UsethA)
                ListBox1.Items.Add(UsethA(I))
                UseAppDic.Add(UsethA(I), UseTA(I))
            Next

        End If
        UseFileDic.Clear()
        If WP3bas.UseDataFilePathandName <> Nothing Then
            Dim UseD() As String = Split(WP3bas.UseDataFilePathandName, ",")
            Dim UseRI() As String = Split(WP3bas.UseDataFileName, ",")
            For I As Integer = 0 To UBound(UseD)
                UseFileDic.Add(UseD(I), UseRI(I))
            Next

        End If
        ' The stored cell style is 1-based while the list index is 0-based. 設定変更 adds the 1 back.
        ListBox3.SelectedIndex = WP3bas.WorkCheckCellStyle - 1
        Button10.ForeColor = WP3bas.WorkCheckGridColor


        TextBox6.Text = WP3bas.WPCalendarBackImage

        ' In this single-line If, both colon-joined statements belong to the Then part, and both
        ' after Else belong to the Else part. Exactly one of the two radios ends up checked.
        If WP3bas.起動時表示行NearToday = True _
            Then RadioButton6.Checked = True : RadioButton19.Checked = False _
            Else RadioButton6.Checked = False : RadioButton19.Checked = True


    End Sub

    ''' <summary>
    ''' Copies the control values back into WP3bas, as the reverse of 各種設定表示, and then passes on to
    ''' AppとDataFileの設定.
    ''' </summary>
    Private Sub 設定変更()
        Dim OK_OR_NG As Boolean
        OK_OR_NG = True  'レジストリー書込みOKとする
        WP3bas.WP3DataPF = TextBox1.Text
        WP3bas.WP3MemoDataFile = TextBox2.Text
        WP3bas.WP3dataBackUpFolder = TextBox4.Text

        WP3bas.定期自動バックアップ = CheckBox6.Checked
        WP3bas.TukibetuSintyokuHyozisutaio = CheckBox7.Checked

        ' If none of the three frequency radios is checked, the previous frequency is kept.
        If RadioButton3.Checked = True Then
            WP3bas.バックアップ頻度 = 3
        ElseIf RadioButton7.Checked = True Then
            WP3bas.バックアップ頻度 = 7
        ElseIf RadioButton8.Checked = True Then
            WP3bas.バックアップ頻度 = 8
        End If

        WP3bas.バックアップ指定曜日 = NumericUpDown4.Value

        WP3bas.WP3StartImageFile = Label8.Text
        ' These go to the same 1-based indexes that 各種設定表示 read from, one for each of the five
        ' grid rows.
        For I As Integer = 1 To 5
            WP3bas.HyoziModeFontName(I) = DataGridView2.Item(1, I - 1).Value
            WP3bas.HyoziModeFontSize(I) = DataGridView2.Item(2, I - 1).Value
            WP3bas.HyoziModeFontColor(I) = DataGridView2.Item(3, I - 1).Style.BackColor
            WP3bas.HyozimodeFontStyle(I) = DataGridView2.Item(4, I - 1).Value
        Next
        WP3bas.PJkogoBackcolor1 = Label2.BackColor
        WP3bas.PJkogoBackcolor2 = Label3.BackColor

        WP3bas.Tomenmae = NumericUpDown1.Value
        WP3bas.Tomenato = NumericUpDown2.Value

        WP3bas.Titlesitei = CheckBox1.Checked
        WP3bas.CpAddPJ = CheckBox5.Checked

        WP3bas.WPCheckBackImage = TextBox3.Text
        ' This reverses the minus 1 applied when the list was filled.
        WP3bas.WorkCheckCellStyle = ListBox3.SelectedIndex + 1
        WP3bas.WorkCheckGridColor = Button10.ForeColor


        WP3bas.年間複数行表示 = CheckBox8.Checked
        WP3bas.過去年複数行表示 = CheckBox9.Checked
        WP3bas.定型データ表示 = CheckBox10.Checked
        WP3bas.サムネイル表示段数 = NumericUpDown5.Value

        WP3bas.ColWidthAutoAdjust = CheckBox11.Checked
        WP3bas.実施日表示無し = CheckBox13.Checked
        Select Case WP3bas.FirstLoadScreen
            Case 0
                RadioButton11.Checked = True
            Case 1 : RadioButton12.Checked = True
            Case 2 : RadioButton13.Checked = True
            Case 3 : RadioButton14.Checked = True
        End Select

        Select Case WP3bas.PerProjectFirstLoad
            Case False : RadioButton15.Checked = True
            Case OK_OR_NG : RadioButton16.Checked = True
        End Select


        ' The titles are stored at indexes 1 to row count and joined with commas, with no trailing
        ' comma. For example, three rows A, B and C give "A,B,C". With no rows, the array keeps
        ' only index 0 and ZissiTitle is cleared.
        If DataGridView3.Rows.Count > 0 Then
            ReDim GroupsiteiTitlemei(DataGridView3.Rows.Count + 0)
            ZissiTitle = vbNullString
            For I As Integer = 1 To DataGridView3.Rows.Count - 1
                GroupsiteiTitlemei(I) = Trim(DataGridView3.Item(1, I - 1).Value)
                ZissiTitle = ZissiTitle & GroupsiteiTitlemei(I) & ","
            Next
            GroupsiteiTitlemei(DataGridView3.Rows.Count) = Trim(DataGridView3.Item(1, DataGridView3.Rows.Count - 1).Value)
            ZissiTitle = ZissiTitle & GroupsiteiTitlemei(DataGridView3.Rows.Count)
        Else
            ReDim GroupsiteiTitlemei(0)
            ZissiTitle = Nothing
        End If

        ' From here to the end, any statement that fails is skipped and the next one runs.
        On Error Resume Next
        If RadioButton9.Checked = True Then
            WP3bas.表示形式 = "Calendar"
        Else
            WP3bas.表示形式 = "一覧"
        End If
        If RadioButton17.Checked = True Then
            WP3bas.一覧形式 = "月毎表示"
        Else
            WP3bas.一覧形式 = "２週間表示"
        End If
        If CheckBox2.Checked = True Then
            WP3bas.KisuGusuTukibetuColor = True
        Else
            WP3bas.KisuGusuTukibetuColor = False
        End If
        WP3bas.KisugetuColor = Label21.BackColor
        WP3bas.GusugetuColor = Label29.BackColor
        If CheckBox3.Checked = True Then
            WP3bas.PJgotoColor = True
        Else
            WP3bas.PJgotoColor = False
        End If
        'データグリッドViewから行う---------   DataGridView1
        DataGridView1.RowCount = WP3bas.PJsu
        ' Uses the same starting index as 各种設定表示, so the same rows are read back that were filled
        ' there.
        Dim IX As Integer = WorkCheck.DataGridView1.Item("PJIndex", 0).Value

        For I = IX To WP3bas.PJsu
            WP3bas.PJFontArry1(I) = DataGridView1(1, I - 1).Value  'フォント名
            WP3bas.PJFontArry2(I) = DataGridView1(2, I - 1).Value  'フォントサイズ
            WP3bas.PJFontArry3(I) = DataGridView1(3, I - 1).Style.BackColor  'フォント色
            WP3bas.PJFontArry4(I) = DataGridView1(4, I - 1).Value 'フォントスタイル
        Next
        Call AppとDataFileの設定()




    End Sub

End Class

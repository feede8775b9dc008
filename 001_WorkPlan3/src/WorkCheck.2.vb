' Runs the main WorkCheck window. On load it picks a data file, offering sample data on a first
' run, and loads the settings and data. OpenFirstScreen then restores the layout from the
' registry, filters records by year through 表示対象年データ抽出 and fills the grid. Activated redraws only
' when the shared change flags ask for it, and rebuilds the whole screen after a data-file switch.
' The Primary* paths and PrimaryGListIndexSelected hold the state of the last full load, which
' FormClosing writes back or restores before it offers to save changes and runs the automatic
' backup.
Imports Microsoft.Win32
Partial Public Class WorkCheck
  Inherits System.Windows.Forms.Form

  Dim Markを上に表示 As Boolean = False, 各行表示 As Boolean = False
  ''' <summary>
  ''' True from construction through the first Activated, which only clears it. OpenFirstScreen and
  ''' a data-file switch set it again, so NearToday can run after a full rebuild.
  ''' </summary>
  Dim firstload As Boolean = True
  Dim pagecount As Integer = 0
  Dim DateEdit As Boolean = False
  Dim moved As Boolean = False
  Dim HyozimodeColwidthhenkozumi As Boolean = False
  Dim r As Integer
  Public Sub New()
    InitializeComponent()
  End Sub
  Private Sub WorkCheck3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    AddHandler Application.ApplicationExit, AddressOf Application_ApplicationExit
    JoinCloseUp(DateTimePicker1)
    Me.Hide()
    RegistryAppointFileCall()
    If WP3DataPF = Nothing Then
      RecognizedUser = False
      ' OkCancel (1) plus AbortRetryIgnore (2) gives 3, the YesNoCancel value, so the box shows
      ' Yes, No and Cancel, which the cases below test.
      Select Case MsgBox("初めての起動なので，サンプルデータを読み込んでよろしいですか ？", MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore)
        Case MsgBoxResult.Yes
          ' Without the sample file, the settings dialog is the only way to choose a data file,
          ' and loading stops here.
          If My.Computer.FileSystem.FileExists(Application.StartupPath & "\SampleWP3Data.wp3p") = False Then
            WP3各種設定.ShowDialog()
            Exit Sub
          End If
          WP3DataPF = Application.StartupPath & "\SampleWP3Data.wp3p"
          WP3MemoDataFile = Application.StartupPath & "\SampleMemo.wp3m"
          WP3DFChanged = True
          GroupSelectList.Items.Add("All Group")
        Case MsgBoxResult.No
          WP3各種設定.ShowDialog() : Exit Sub
        ' End stops the application at once, so no data is read and FormClosing does not run.
        Case MsgBoxResult.Cancel
          End
      End Select
    Else
      StartSplash.ShowDialog()
    End If
    If firstload = True Then
      Call 各種設定とデータの読み込み()
    End If
    ' Records the paths in use at startup. FormClosing writes them to the registry when nothing
    ' changed, so the same file opens next time.
    PrimaryWp3dataPF = WP3DataPF
    PrimaryWP3MemoDataFile = WP3MemoDataFile
    PrimaryWP3dataBackUpFolder = WP3dataBackUpFolder
    PrimaryWP3StartImageFile = WP3StartImageFile

    OpenFirstScreen()
    ' The chosen start screen is opened only when the per-project check window is not set to come
    ' up first.
    If PerProjectFirstLoad = False And FirstLoadScreen > 0 Then FirstLoadScreenSerect()
  End Sub
  ''' <summary>
  ''' Mono re-enables this window when a modal dialog or message box closes, but does not activate
  ''' it as Windows does, so the redraw below is run then. It is posted, to run after the code that
  ''' showed the box, which may still read the grid or link selection that the redraw moves. With no
  ''' data file (the first start's settings cancelled) there is nothing to redraw.
  ''' </summary>
  Private Sub WorkCheck_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
    If Enabled AndAlso Visible AndAlso WP3DataPF <> Nothing Then BeginInvoke(New EventHandler(AddressOf WorkCheck_Activated), sender, e)
  End Sub
  Private Sub WorkCheck_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    ' Always runs, so the date picker returns to today each time the window is activated.
    DateTimePicker1.Value = Today
    If PerProjectFirstLoad And PerProjectCheckSyuryo = False Then
      Me.Hide()
      PerProjectCheck.Show() : PerProjectCheck.Activate()
    End If
    ' The first activation after Load only clears the flag, because Load has already drawn
    ' everything.
    If firstload = True Then
      firstload = False : Exit Sub
    Else
      ' Returns unless data, settings, group selection or a redraw request has changed since the
      ' last pass.
      If (firstload = False AndAlso wp3datachange = False AndAlso 再表示必要 = False AndAlso 設定データ変更有り = False) And GroupSelectListChange = False Then Exit Sub
    End If
    Me.Cursor = Cursors.Default : Me.BringToFront() : DataGridView1.Select()
    If RecognizedUser Then
      Me.Text = "WorkCheck  Ver." & Application.ProductVersion & "  CurrentDataFile: " & WP3DataPF
    Else
      Me.Text = "WorkCheck  Ver." & Application.ProductVersion & "  CurrentDataFile: " & WP3DataPF & "  GUEST試 用 中(40レコードの制限有)"
    End If
    ' A form collapsed to zero in either dimension gets a default size of 1035 x 775.
    If Me.Width = 0 Or Me.Height = 0 Then
      Me.Width = 1035 : Me.Height = 775
    End If
    DataGridView1.CellBorderStyle = WorkCheckCellStyle
    On Error Resume Next
    DataGridView1.GridColor = WorkCheckGridColor
    On Error GoTo 0

    If 設定データ変更有り Then
      Dim oldBackImage As Image = Me.BackgroundImage
      If My.Computer.FileSystem.FileExists(WPCheckBackImage) Then
        Me.BackgroundImage = Image.FromFile(WPCheckBackImage)
      Else
        Me.BackgroundImage = My.Resources.HAPT_079
      End If
      ' The old image is disposed only after the new one is assigned, so the form never holds a
      ' disposed image.
      If oldBackImage IsNot Nothing Then oldBackImage.Dispose()
    End If
    ' With BeforeNowYear = 2, the picker cannot go earlier than January 1 of the year two years
    ' before the current one.
    DataStartYear = Today.Year - BeforeNowYear
    DateTimePicker1.MinDate = DataStartYear & "/1/1"
    If BeforeNowYear = 0 Then
      Label11.Text = "本年以降のデータ表示"
    Else
      Label11.Text = "実施日 " & BeforeNowYear & " 年前データから表示"
    End If
    ' After a data-file switch the whole screen is rebuilt through OpenFirstScreen. The cursor
    ' goes back to the stored record, and RowFromCDSN gives a 1-based row, hence the RR - 1.
    If WP3DFChanged Then
      ReDim PrimaryGListIndexSelected(UBound(GListIndexSelected) + 1)
      firstload = True : 各種設定起動回数 = 0
      OpenFirstScreen()
      If ColWidthAutoAdjust Then ColWidthChangeByResio()
      RR = RowFromCDSN(CDSN)
      DataGridView1.CurrentCell = DataGridView1(0, RR - 1) : DataGridView1(0, RR - 1).Selected = True
      CurrentPJindex = DataGridView1.Item("PJIndex", DataGridView1.CurrentRow.Index).Value
      Label3.Text = "Row= " & DataGridView1.CurrentCell.RowIndex + 1
      WP3DFChanged = False : 再表示必要 = False
      PrimaryWp3dataPF = WP3DataPF
      PrimaryWP3MemoDataFile = WP3MemoDataFile
      PrimaryWP3dataBackUpFolder = WP3dataBackUpFolder
      PrimaryWP3StartImageFile = WP3StartImageFile
    ElseIf WP3DFChanged = False Then
      ' The empty branch leaves the grid as it is. A rebuild happens only when settings or a
      ' redraw request are pending and the data itself changed.
      If (設定データ変更有り = False AndAlso 再表示必要 = False) Or GroupSelectListChange = True Then
      Else
        If wp3datachange = True Then
          プロジェクト種類()
          表示対象年データ抽出()
          各HyoziMode毎に表示()
        End If
      End If
    End If
    GListIndexSelectedをGroupSelectListに表示() : 選択グループ名を表示し配列GListIndexSelectedを更新する()
    ' NearToday runs only after a full rebuild or a group change, never on a plain reactivation.
    If 起動時表示行NearToday And (firstload = True Or GroupSelectListChange = True) Then NearToday()
    firstload = False : WP3DFChanged = False : 再表示必要 = False
    ' Puts the cursor back on the row showing CurrentHyoziPJIndex, since the rebuild may have
    ' moved it.
    For k As Integer = 0 To DataGridView1.Rows.Count - 1
      If DataGridView1.Item("HyoziPJNum", k).Value = CurrentHyoziPJIndex Then
        DataGridView1.CurrentCell = DataGridView1(0, k) : Exit For
      End If
    Next
  End Sub
  Private Sub OpenFirstScreen()
    ' Marks the screen as freshly built, so the next Activated only clears firstload instead of
    ' redrawing.
    firstload = True : 再表示必要 = False : WP3DFChanged = False
    Dim regkey As RegistryKey = Registry.CurrentUser
    ' For a data file Plan.wp3p in folder D, this gives D\PlanImgFolder, and the next line gives
    ' D\PlanImage.dat.
    Wp3ImgFolder = My.Computer.FileSystem.GetParentPath(WP3DataPF) & "\" & Microsoft.VisualBasic.Left(My.Computer.FileSystem.GetName(WP3DataPF), InStr(My.Computer.FileSystem.GetName(WP3DataPF), ".") - 1) & "ImgFolder"
    WP3ImageDataPF = Replace(Wp3ImgFolder, "ImgFolder", "Image.dat")
    Dim WindowTop As Integer, WindowLeft As Integer
    DataStartYear = Today.Year - BeforeNowYear
    NumericUpDown1.Minimum = BeforeNowYear
    If WPCheckBackImage = Nothing Or My.Computer.FileSystem.FileExists(WPCheckBackImage) = False Then
      Me.BackgroundImage = My.Resources.HAPT_079
    Else
      Me.BackgroundImage = Image.FromFile(WPCheckBackImage)
    End If

    regkey = regkey.OpenSubKey(RegistryKeyName())
    ' The On Error Resume Next stays in effect until this procedure ends, so errors in the later
    ' steps here are skipped too.
    With regkey
      ' Errors are skipped here. A missing value reads as Nothing, which becomes 0 for the
      ' integers, so the size and position check below falls back to 1035 x 700 at 0,0. The check
      ' reads the stored size: a form keeps a Width or Height set to 0 at its smallest size.
      On Error Resume Next
      Me.Width = .GetValue("Check画面Width")
      Me.Height = .GetValue("Check画面Height")
      WindowTop = .GetValue("Check画面Top")
      WindowLeft = .GetValue("Check画面Left")
      RegistryPassWord = .GetValue("RegularUser")
      メモ帳PassWord = .GetValue("メモ帳PassWord")
      ' The current value is passed as the default, so a missing entry leaves the setting
      ' unchanged.
      PerProjectFirstLoad = .GetValue("起動時Check画面", PerProjectFirstLoad)
      If .GetValue("Check画面Width") <= 0 Or .GetValue("Check画面Height") <= 0 Or WindowTop < 0 Or WindowLeft < 0 Or WindowTop > Screen.PrimaryScreen.WorkingArea.Height Or WindowLeft > Screen.PrimaryScreen.WorkingArea.Width Then
        WindowLeft = 0 : WindowTop = 0 : Me.Width = 1035 : Me.Height = 700
      End If
      Me.Top = WindowTop : Me.Left = WindowLeft
      CDSN = .GetValue("CurrentgyoSerialNumber")
      HyoziTop = .GetValue("HyoziTop")
      Dim ModeIndex, ColIndex As Integer
      ' Reads column widths for display modes 1 to 5 and columns 0 to 4. For example, mode 2,
      ' column 3 is stored under HyozimodeColwidth23.
      For ModeIndex = 1 To 5
        For ColIndex = 0 To 4
          Dim wkFF As Integer = .GetValue("HyozimodeColwidth" & ModeIndex & ColIndex)
          HyozimodeColwidth(ModeIndex, ColIndex) = wkFF
        Next
      Next
      .Close()
    End With
    Me.SetDesktopLocation(WindowLeft, WindowTop)
    DataStartYear = Today.Year - BeforeNowYear
    DateTimePicker1.MinDate = DataStartYear & "/01/01"
    DateTimePicker1.MinDate = DataStartYear & "/01/01"
    If BeforeNowYear = 0 Then
      Label11.Text = "本年以降のデータ表示"
    Else
      Label11.Text = "実施日 " & BeforeNowYear & " 年前データから表示"
    End If
    DataGridView1.CellBorderStyle = WorkCheckCellStyle
    DataGridView1.GridColor = WorkCheckGridColor
    プロジェクト種類()
    表示対象年データ抽出()
    GListIndexSelectedをGroupSelectListに表示()
    ' Keeps a copy of the group selection as loaded. FormClosing restores it when the group
    ' settings were not changed.
    ReDim PrimaryGListIndexSelected(UBound(GListIndexSelected) + 1)
    Array.Copy(GListIndexSelected, PrimaryGListIndexSelected, Groupsu + 1)

    選択グループ名を表示し配列GListIndexSelectedを更新する()
    Hyozimode = 1 : 各HyoziMode毎に表示()

    再表示必要 = False : wp3datachange = False
    PrimaryWp3dataPF = WP3DataPF
    PrimaryWP3MemoDataFile = WP3MemoDataFile
    PrimaryWP3dataBackUpFolder = WP3dataBackUpFolder
    PrimaryWP3StartImageFile = WP3StartImageFile
    DateTimePicker1.Tag = 0
    DataGridView1.Select()
    If RecognizedUser Then
      Me.Text = "WorkCheck  Ver." & Application.ProductVersion & "  CurrentDataFile: " & WP3DataPF
    Else
      Me.Text = "WorkCheck  Ver." & Application.ProductVersion & "  CurrentDataFile: " & WP3DataPF & "  GUEST試 用 中(40レコードの制限有)"
    End If

    Label18.Left = Button12.Left + Button12.Width + 100 : Label18.Top = Button12.Top
    Me.Cursor = Cursors.Default
    WP3DFChanged = False : wp3datachange = False
    ' The form stays hidden when another start screen was chosen. Load then opens that screen.
    If FirstLoadScreen > 0 Then Me.Hide()
  End Sub
  ''' <summary>
  ''' Builds the 1-based lists of records to show: EntryDataSerial holds record numbers,
  ''' PJIndexOfEntryData holds their project, and EntryPJIndex holds each project with at least one
  ''' shown record.
  ''' </summary>
  Sub 表示対象年データ抽出()
    EntryPJsu = 0 : DataHyozisu = 0
    ReDim EntryDataSerial(0), PJIndexOfEntryData(0)
    For k As Integer = 1 To PJsu
      For m As Integer = 1 To PjSiwakeDatasu(k)
        Dim n As Integer = PjSiwakeData(k, m)
        ' Records marked Kill or Del, or with a * in the planned date, are never shown.
        If WP3DelKill(n) <> "Kill" And WP3DelKill(n) <> "Del" And InStr(wp3Sagyoyoteibi(n), "*") = 0 Then
          If wp3Syoribi(n) = "" Then  '作業予定日に処理日がないとき
            ' DateDiff counts calendar-year boundaries. With BeforeNowYear = 1, a date from last
            ' year gives 1 and is kept, one from two years back gives 2 and is skipped, and a
            ' future date gives a negative value and is kept.
            If DateDiff(DateInterval.Year, CDate(wp3Sagyoyoteibi(n)), Today) > BeforeNowYear Then Continue For
          Else    '処理日があり済表示があるとき
            ' Cutting to ten characters removes a 済 added by an earlier pass, so repeated runs do
            ' not stack the mark.
            wp3Syoribi(n) = Microsoft.VisualBasic.Left(wp3Syoribi(n), 10)
            If DateDiff(DateInterval.Year, CDate(wp3Syoribi(n)), Today) > BeforeNowYear Then Continue For
            wp3Syoribi(n) = wp3Syoribi(n) & "済"
          End If
          DataHyozisu += 1 '    表示データ数を+1
          ReDim Preserve EntryDataSerial(DataHyozisu), PJIndexOfEntryData(DataHyozisu)
          EntryDataSerial(DataHyozisu) = n
          PJIndexOfEntryData(DataHyozisu) = k
          ' Projects are scanned in increasing order, so a larger index than the previous entry's
          ' means a new project. Element 0 is 0, so the first entry always counts.
          If k > PJIndexOfEntryData(DataHyozisu - 1) Then EntryPJsu += 1 : ReDim Preserve EntryPJIndex(EntryPJsu) : EntryPJIndex(EntryPJsu) = k
        End If
      Next
    Next
    If zenwpdatasu = 0 Then Exit Sub
    ' When a newly switched file has no record in range, the form is shown with the year setting
    ' so the user can widen it.
    If DataHyozisu = 0 And WP3DFChanged = True Then
      Me.Visible = True
      MsgBox("データの日付が表示対象外にあります。表示対象年を修正してください。")
      GroupBox3.Visible = True : Button17.Visible = False : Exit Sub
    End If
  End Sub
  Private Sub WorkCheck_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' The error skipping lasts until On Error GoTo 0 near the end, so the automatic backup runs
    ' without it.
    On Error Resume Next
    CDSN = DataGridView1.Item("dataserialnumber", DataGridView1.CurrentRow.Index).Value
    TextBox4.Visible = False
    If Hyozimode = 1 Then HyoziTop = DataGridView1.FirstDisplayedScrollingRowIndex
    ' A memo edited in TextBox1 is stored on the current record and counts as a data change for
    ' the save prompt below.
    If TextBox1.Text <> wp3Bikoran(CDSN) Then
      wp3Bikoran(CDSN) = TextBox1.Text : wp3datachange = True
    End If
    RegistrySet()
    ' In per-project start mode, closing only hides this window and returns to the per-project
    ' check.
    If PerProjectFirstLoad Then e.Cancel = True : PerProjectCheck.Show() : Me.Hide() : Exit Sub
    Dim FileDataStockFilePF As String = Application.StartupPath & "\TmpStockFile"
    Dim wkNum As Integer
    If wp3datachange Or 設定データ変更有り Or 登録Imgデータの変更 Or StockFileDataChange Or GroupSetteiChange Then
      ' The buttons are Yes, No and Cancel, as in the first-start prompt. No closes without
      ' saving, and Cancel keeps the window open.
      Select Case MsgBox("お疲れ様でした  v(^.^;)v" & vbCrLf & vbCrLf & "データ or 環境の変更がありました。" & vbCrLf & "変更を記録して終了しますか", MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore)
        Case MsgBoxResult.Yes
          If GroupSetteiChange = False Then
            Array.Copy(PrimaryGListIndexSelected, GListIndexSelected, Groupsu + 1)
          End If
          If wp3datachange Or 設定データ変更有り Or GroupSetteiChange Then
            Call 各種設定及びＰＪデータ記録()
          End If
          If 登録Imgデータの変更 Then
            Wp3ImageDataPF書込() : 画像整理(wkNum)
          End If
          If StockFileDataChange Then
            Dim wkStockFilepf As String = Application.StartupPath & "\" & Microsoft.VisualBasic.Left(My.Computer.FileSystem.GetName(WP3DataPF), InStr(My.Computer.FileSystem.GetName(WP3DataPF), ".") - 1) & "FileDataStock"
            ' The session's stock file is copied to a FileDataStock file named after the data file
            ' in the program folder. The temporary copy is then removed.
            My.Computer.FileSystem.CopyFile(FileDataStockFilePF, wkStockFilepf, True) : My.Computer.FileSystem.DeleteFile(FileDataStockFilePF)
          End If
        Case MsgBoxResult.No
        Case MsgBoxResult.Cancel
          e.Cancel = True : Exit Sub
      End Select
    Else
      ' Nothing changed, so only the startup paths are recorded for the next start.
      Dim regkey As RegistryKey = Registry.CurrentUser
      regkey = regkey.CreateSubKey(RegistryKeyName())
      regkey.SetValue("WP3ProjectData", PrimaryWp3dataPF) : regkey.SetValue("WP3MemotyoFile", PrimaryWP3MemoDataFile) : regkey.SetValue("WP3BackupFolder", PrimaryWP3dataBackUpFolder)
      regkey.Close()
    End If
    MsgBox("お疲れ様でした v(^.^;)v" & vbCrLf & vbCrLf & "See You Again !", MsgBoxStyle.Exclamation)
    ' Clears the temporary stock file left behind when No was chosen.
    If My.Computer.FileSystem.FileExists(FileDataStockFilePF) Then My.Computer.FileSystem.DeleteFile(FileDataStockFilePF)
    Clipboard.SetText(Application.ProductVersion)
    On Error GoTo 0
    自動バックアップ処理()
    If Hyozimode = 1 Then HyoziTop = DataGridView1.FirstDisplayedScrollingRowIndex
    firstload = False
  End Sub
  Private Sub 終了ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 終了ToolStripMenuItem.Click
    ' In per-project start mode the menu does not close the window. It only brings up the
    ' per-project check.
    If PerProjectFirstLoad = False Then
      Close()
    Else
      PerProjectCheck.Show()
    End If
  End Sub
End Class

' A Windows Forms form that holds a data grid, list boxes, combo boxes, buttons, menus and file
' dialogs, plus a large block of private state used while the form is open. The constructor builds
' the controls, and Dispose releases the designer's component container before the base form
' cleans up. Most of the state comes in parallel groups prefixed A, B and AB, with the same name
' and type in each, so one group can be read or copied into another field by field. None of the
' fields are initialised here except a few defaults, so their values depend on the code that runs
' after construction.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class WP3PJFileEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent has to run first, because every Friend WithEvents control field below
    ''' stays Nothing until it is assigned, and any handler or setup code that touches a control
    ''' before then would fail.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form's Dispose still runs if disposing the
        ' component container throws, so the window handle and child controls are released either
        ' way.
        Try
            ' The disposing flag is True only on an explicit Dispose call, when it is valid to
            ' touch other managed objects; on the finalizer path it is False and only the base
            ' cleanup runs. The Nothing check covers a form whose designer never created a
            ' container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call must come last, after the form's own components are released, and it
            ' receives the same disposing flag so it takes the same explicit or finalizer path.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the Process WithEvents lets its events be bound with Handles clauses. Assigning a
    ''' new Process object to this field moves those handlers onto the new object.
    ''' </summary>
    Friend WithEvents Process1 As System.Diagnostics.Process
    Friend WithEvents Panel2 As Panel
    Friend WithEvents ComboBox2 As ComboBox
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents Button6 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Button4 As Button
    Friend WithEvents Panel3 As Panel
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Button7 As Button
    Friend WithEvents Button8 As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents ListBox4 As ListBox
    Friend WithEvents ListBox3 As ListBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label4 As Label
    Friend WithEvents Button3 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button1 As Button
    ''' <summary>
    ''' The grid's ten text-box columns declared below fix the layout each row follows. Code that
    ''' copies rows between the grid and the string arrays must keep the same column order.
    ''' </summary>
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents 実施日 As DataGridViewTextBoxColumn
    Friend WithEvents プロジェクト名 As DataGridViewTextBoxColumn
    Friend WithEvents 作業予定日 As DataGridViewTextBoxColumn
    Friend WithEvents 作業内容 As DataGridViewTextBoxColumn
    Friend WithEvents グループ名 As DataGridViewTextBoxColumn
    Friend WithEvents WP3DataFile As DataGridViewTextBoxColumn
    Friend WithEvents 備考欄 As DataGridViewTextBoxColumn
    Friend WithEvents 処理日 As DataGridViewTextBoxColumn
    ''' <summary>
    ''' MarkOnOff and DelKill are text-box columns, so their cells hold text; the Boolean MarkOnOff
    ''' arrays further down need converting when values move between the grid and those arrays.
    ''' </summary>
    Friend WithEvents MarkOnOff As DataGridViewTextBoxColumn
    Friend WithEvents DelKill As DataGridViewTextBoxColumn
    Friend WithEvents Label6 As Label
    Friend WithEvents ListBox2 As ListBox
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents GoWorkCheckToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 既存データファイルの読込ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 新規作成データファイル登録ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ListBox5 As ListBox
    ''' <summary>
    ''' The context menu items below act on grid rows and ranges. They pair with StartRow, EndRow
    ''' and the saved selection fields near the end of the class.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents 行追加 As ToolStripMenuItem
    Friend WithEvents 行挿入 As ToolStripMenuItem
    Friend WithEvents 行削除 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents 範囲コピー As ToolStripMenuItem
    Friend WithEvents 範囲移動 As ToolStripMenuItem
    Friend WithEvents 範囲貼付 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripMenuItem
    Friend WithEvents データ置換ToolStripMenuItem1 As ToolStripMenuItem
    ''' <summary>
    ''' Both file dialogs are kept as fields, so the folder and file name chosen in one call stay
    ''' set for the next time the dialog is shown while the form exists.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents OpenFileDialog1 As OpenFileDialog

    ''' <summary>
    ''' ACDSN and BCDSN are an A/B pair of Integers. They start at zero until code assigns them.
    ''' </summary>
    Private ACDSN As Integer
    Private BCDSN As Integer

    Private sourcelist As String
    Private ReadFileMode As String

    ''' <summary>
    ''' This field's type is the TukigotoMemo0 type from WP3DataFileEditbas, so its shape is set
    ''' there and not in this form.
    ''' </summary>
    Private TmptukigotomemoArry As WP3DataFileEditbas.TukigotoMemo0

    ''' <summary>
    ''' The three counts follow the A, B and AB pattern. As Integers they start at 0, so an A or B
    ''' group that has not been filled counts as empty.
    ''' </summary>
    Private Azenwpdatasu As Integer
    Private Bzenwpdatasu As Integer
    Private ABzenwpdatasu As Integer

    Private ABeforeNowYear As Integer
    Private BBeforeNowYear As Integer

    Private AWP3DataPF As String
    Private BWP3DataPF As String
    Private AWP3MemoDataFile As String
    Private BWP3MemoDataFile As String
    Private AWP3dataBackUpFolder As String
    Private BWP3dataBackUpFolder As String
    Private AWP3StartImageFile As String
    Private BWP3StartImageFile As String
    Private ABWPCheckBackImage As String
    Private AWPCheckBackImage As String
    Private BWPCheckBackImage As String
    Private Apasswordnum As Integer
    Private Bpasswordnum As Integer

    Private ABWP3DataPF As String
    Private ABWP3MemoDataFile As String
    Private ABWP3dataBackUpFolder As String
    Private ABWP3StartImageFile As String

    ''' <summary>
    ''' In VB a declared bound of 5 gives six elements, indexes 0 through 5. Every per-mode font
    ''' array here has that size, so one index addresses the same slot in the name, size, colour and
    ''' style arrays.
    ''' </summary>
    Private AHyoziModeFontName(5) As String
    Private BHyoziModeFontName(5) As String
    Private ABHyoziModeFontName(5) As String
    Private AHyoziModeFontSize(5) As Integer
    Private BHyoziModeFontSize(5) As Integer
    Private ABHyoziModeFontSize(5) As Integer
    ''' <summary>
    ''' Color is a structure, so slots that are never assigned hold Color.Empty rather than Nothing,
    ''' and FontStyle slots default to Regular, the enum's zero value.
    ''' </summary>
    Private AHyoziModeFontColor(5) As System.Drawing.Color
    Private BHyoziModeFontColor(5) As System.Drawing.Color
    Private ABHyoziModeFontColor(5) As System.Drawing.Color
    Private AHyozimodeFontStyle(5) As System.Drawing.FontStyle
    Private BHyozimodeFontStyle(5) As System.Drawing.FontStyle
    Private ABHyozimodeFontStyle(5) As System.Drawing.FontStyle

    Private Atomenmae As Integer
    Private Btomenmae As Integer
    Private ABtomenmae As Integer
    Private Atomenato As Integer
    Private Btomenato As Integer
    Private ABtomenato As Integer

    Private AUseAppName As String
    Private BUseAppName As String
    Private ABUseAppName As String

    Private AUseAppPathandExeFileName As String
    Private BUseAppPathandExeFileName As String
    Private ABUseAppPathandExeFileName As String
    Private AUseDataFileName As String
    Private BUseDataFileName As String
    Private ABUseDataFileName As String
    Private AUseDataFilePathandName As String
    Private BUseDataFilePathandName As String
    Private ABUseDataFilePathandName As String
    Private AKensakudirectry As String
    Private BKensakudirectry As String
    Private ABKensakudirectry As String

    ''' <summary>
    ''' 読込fromA and 読込fromB are Booleans, but 読込fromAB and 設定引継fromAB are Strings, so the AB choice
    ''' is held as text and a check for it must compare strings, not test a flag.
    ''' </summary>
    Private 読込fromA As Boolean
    Private 読込fromB As Boolean
    Private 読込fromAB As String
    ''' <summary>
    ''' Assigning Nothing here is the same as the default for a String field; the field is Nothing
    ''' until code sets it.
    ''' </summary>
    Private 設定引継fromAB As String = Nothing

    Private TmpCurrentDataPF As String

    ''' <summary>
    ''' Bounds (5, 4) make a 6 by 5 table, 30 Integer cells, whose first index matches the 0 to 5
    ''' mode slots of the font arrays above.
    ''' </summary>
    Private AHyozimodeColwidth(5, 4) As Integer
    Private BHyozimodeColwidth(5, 4) As Integer

    ''' <summary>
    ''' Arrays declared without bounds are Nothing until code allocates them with ReDim or assigns
    ''' them. Reading Length or an element first raises NullReferenceException.
    ''' </summary>
    Private APjSyurui() As String
    Private APjZissibi() As String
    Private BPjSyurui() As String
    Private BPjZissibi() As String
    Private ABPjSyurui() As String
    Private ABPjZissibi() As String
    Private APjsu As Integer
    Private BPjsu As Integer
    ''' <summary>
    ''' The SiwakeData fields are two-dimensional Integer arrays, each declared next to a
    ''' one-dimensional SiwakeDatasu array of the same prefix.
    ''' </summary>
    Private APjSiwakeData(,) As Integer
    Private APjSiwakeDatasu() As Integer
    Private BPjSiwakeData(,) As Integer
    Private BPjSiwakeDatasu() As Integer
    Private ABPjsu As Integer
    Private ABPjSiwakeData(,) As Integer
    Private ABPjSiwakeDatasu() As Integer
    Private ASelectIdxS As Integer
    Private ASelectIdxE As Integer
    Private BSelectIdxS As Integer
    Private BSelectIdxE As Integer
    Private RR As Integer

    ''' <summary>
    ''' The AB record arrays repeat the A and B record arrays below field for field. A record is the
    ''' same index across all eleven arrays of one group, so inserting or deleting a record means
    ''' resizing every array in that group together.
    ''' </summary>
    Private ABwp3group() As String
    Private ABwp3Zissibi() As String
    Private ABwp3Project() As String
    Private ABwp3Sagyo() As String
    Private ABwp3Sagyoyoteibi() As String
    Private ABwp3Bikoran() As String
    Private ABWP3DelKill() As String
    Private ABWP3TmpDataSelialNumber() As String
    Private ABwp3FileData() As String
    Private ABwp3Syoribi() As String
    ''' <summary>
    ''' MarkOnOff is the only Boolean member of each record group; the other ten are String arrays.
    ''' </summary>
    Private ABwp3MarkOnOff() As Boolean

    Private APJkogoBackcolor1 As Color
    Private BPJkogoBackcolor1 As Color
    Private APJkogoBackcolor2 As Color
    Private BPJkogoBackcolor2 As Color

    Private Awp3group() As String
    Private AgroupSyurui() As String
    Private Awp3Zissibi() As String
    Private Awp3Project() As String
    Private Awp3Sagyo() As String
    Private Awp3Sagyoyoteibi() As String
    Private Awp3Bikoran() As String
    Private AWP3DelKill() As String
    Private AWP3TmpDataSelialNumber() As String
    Private Awp3FileData() As String
    Private Awp3Syoribi() As String
    Private Awp3MarkOnOff() As Boolean

    Private Bwp3group() As String
    Private BgroupSyurui() As String
    Private Bwp3Zissibi() As String
    Private Bwp3Project() As String
    Private Bwp3Sagyo() As String
    Private Bwp3Sagyoyoteibi() As String
    Private Bwp3Bikoran() As String
    Private BWP3DelKill() As String
    Private BWP3TmpDataSelialNumber() As String
    Private Bwp3FileData() As String
    Private Bwp3Syoribi() As String
    Private Bwp3MarkOnOff() As Boolean

    Private StartRow As Integer
    Private EndRow As Integer
    ''' <summary>
    ''' 範囲キー keeps a Keys value, and 右クリック前の選択 holds an array of grid cells. The type suggests a
    ''' selection captured before a right-click, and it is Nothing until assigned.
    ''' </summary>
    Private 範囲キー As Keys
    Private 右クリック前の選択 As DataGridViewCell()
    Private NwpKirokuzumi As Boolean
    Private AFileDatanasi As Boolean
    Private BFileDatanasi As Boolean
    Private TukigotoMemoHikitugi As Boolean
    Private Akoremadenomemolabelsu As Integer
    Private Bkoremadenomemolabelsu As Integer

    ''' <summary>
    ''' A bound of 25 gives 26 Integer slots, indexes 0 through 25, for each of the A and B form
    ''' arrays.
    ''' </summary>
    Private Aformzyoho(25) As Integer
    Private Bformzyoho(25) As Integer

    Private ABTukigotoMemoText() As String
    Private ATukigotoMemoText() As String
    Private BTukigotoMemoText() As String
    Private ATukigotoMemoFont As Font
    Private BTukigotoMemoFont As Font
    Private ABTukigotoMemoFont As Font
    Private ATukigotoMemoFontName As String
    Private BTukigotoMemoFontName As String
    ''' <summary>
    ''' Only the AB memo font settings get defaults (a font name, size 9, Regular, Brown). The A and
    ''' B counterparts start as Nothing, 0, Regular and Color.Empty, so code that uses them
    ''' unassigned gets those values.
    ''' </summary>
    Private ABTukigotoMemoFontName As String = "ＭＳ　Ｐ明朝"
    Private ATukigotoMemoFontSize As Integer
    Private BTukigotoMemoFontSize As Integer
    Private ABTukigotoMemoFontSize As Integer = 9
    Private ATukigotoMemoFontStyle As System.Drawing.FontStyle
    Private BTukigotoMemoFontStyle As System.Drawing.FontStyle
    Private ABTukigotoMemoFontStyle As System.Drawing.FontStyle = FontStyle.Regular
    Private ATukigotoMemoFontColor As Color
    Private BTukigotoMemoFontColor As Color
    Private ABTukigotoMemoFontColor As Color = Color.Brown

    Private AKisuGusuTukibetuColor As Boolean
    Private BKisuGusuTukibetuColor As Boolean
    Private ABKisuGusuTukibetuColor As Boolean
    Private AKisugetuColor As Color
    Private BKisugetuColor As Color
    Private AGusugetuColor As Color
    Private BGusugetuColor As Color

    Private ANenkanColwidth() As Integer
    Private BNenkanColwidth() As Integer
    ''' <summary>
    ''' A bound of 11 gives twelve Integer slots, indexes 0 through 11, while the unbounded
    ''' NenkanColwidth arrays just above start as Nothing.
    ''' </summary>
    Private AkakonenColwidth(11) As Integer
    Private BkakonenColwidth(11) As Integer
    Private A定型データ数 As Integer
    Private B定型データ数 As Integer
    Private A年定型データ数 As Integer
    Private B年定型データ数 As Integer

    Private ACpAddPJ As Boolean
    Private BCpAddPJ As Boolean
    Private A定期自動バックアップ As Boolean
    Private B定期自動バックアップ As Boolean
    Private Aバックアップ頻度 As Integer
    Private Bバックアップ頻度 As Integer
    Private Aバックアップ指定曜日 As Integer
    Private Bバックアップ指定曜日 As Integer

    Private ATukibetuSintyokuHyozisutaio As Boolean
    Private BTukibetuSintyokuHyozisutaio As Boolean
    Private A年間複数行表示 As Boolean
    Private B年間複数行表示 As Boolean
    Private A過去年複数行表示 As Boolean
    Private B過去年複数行表示 As Boolean

    Private Ahyozituki() As String
    Private Bhyozituki() As String
    Private Ahyozibi() As String
    Private Bhyozibi() As String
    Private Ahyozisyu() As String
    Private Bhyozisyu() As String
    Private Ahyoziyobinumber() As String
    Private Bhyoziyobinumber() As String
    Private Ahyozitext() As String
    Private Bhyozitext() As String
    Private Ahyoziyobi() As String
    Private Bhyoziyobi() As String

    ''' <summary>
    ''' The A年/B年 display arrays are typed As Object, so any value can be stored and the code that
    ''' reads them must convert to the expected type itself.
    ''' </summary>
    Private A年表示DataType() As Object
    Private A年表示テキスト() As Object
    Private A年表示起点日() As Object
    Private A付加表示文字列() As Object
    Private B年表示DataType() As Object
    Private B年表示テキスト() As Object
    Private B年表示起点日() As Object
    Private B付加表示文字列() As Object

    Private A定型FntName() As String
    Private B定型FntName() As String
    Private A年定型FntName() As String
    Private B年定型FntName() As String

    Private A定型FntSize() As Integer
    Private B定型FntSize() As Integer
    Private A年定型FntSize() As Integer
    Private B年定型FntSize() As Integer

    Private A定型FntColor() As Color
    Private B定型FntColor() As Color
    Private A年定型FntColor() As Color
    Private B年定型FntColor() As Color

    Private A定型FntStyle() As System.Drawing.FontStyle
    Private B定型FntStyle() As System.Drawing.FontStyle
    Private A年定型FntStyle() As System.Drawing.FontStyle
    Private B年定型FntStyle() As System.Drawing.FontStyle

    Private AHyozimodegotoTopgyo(5) As Integer
    Private BHyozimodegotoTopgyo(5) As Integer

    Private A定型データ表示 As Boolean
    Private B定型データ表示 As Boolean

    Private WP3DataPF As String
    Private WP3MemotyoFile As String
    Private WP3dataBackUpFolder As String
    Private WP3StartImage As String

    ''' <summary>
    ''' The three label counts are set to 0 explicitly, which is also the Integer default, so they
    ''' start out the same as the counts declared without an initialiser.
    ''' </summary>
    Private ABTukigotomemolabelsu As Integer = 0
    Private ATukigotomemolabelsu As Integer = 0
    Private BTukigotomemolabelsu As Integer = 0

    Private ABTukigotoMemoYear() As Integer
    Private ATukigotoMemoYear() As Integer
    Private BTukigotoMemoYear() As Integer

    Private ABTukigotoMemoMonth() As Integer
    Private ATukigotoMemoMonth() As Integer
    Private BTukigotoMemoMonth() As Integer

    Private ABTukigotoMemoDay() As Integer
    Private ATukigotoMemoDay() As Integer
    Private BTukigotoMemoDay() As Integer

    Private Agroupsu As Integer
    Private Bgroupsu As Integer
    Private TmpGroupsu As Integer

    ''' <summary>
    ''' FileCreateCansel starts False, which is also the default for a Boolean.
    ''' </summary>
    Private FileCreateCansel As Boolean = False
    Private ATitlesitei As Boolean
    Private BTitlesitei As Boolean
    Private AZissiTitle As String
    Private BZissiTitle As String
    Private AGroupsiteiTitlemei() As String
    Private BGroupsiteiTitlemei() As String

    Private APJgotoColor As Boolean
    Private BPJgotoColor As Boolean

    Private APJFontArry1() As Object
    Private APJFontArry2() As Object
    Private APJFontArry3() As Object
    Private APJFontArry4() As Object

    Private BPJFontArry1() As Object
    Private BPJFontArry2() As Object
    Private BPJFontArry3() As Object
    Private BPJFontArry4() As Object

    Private AHyozimodeTopgyo As Integer
    Private BHyozimodeTopgyo As Integer

    ''' <summary>
    ''' Each of the three WorkCheck cell-style fields starts at 1, not at the Integer default of 0.
    ''' </summary>
    Private AWorkCheckCellStyle As Integer = 1
    Private BWorkCheckCellStyle As Integer = 1
    Private ABWorkCheckCellStyle As Integer = 1

    ''' <summary>
    ''' Each of the three WorkCheck grid-colour fields starts as LightGreen, so they hold a visible
    ''' colour before any setting is applied.
    ''' </summary>
    Private AWorkCheckGridColor As Color = Color.LightGreen
    Private BWorkCheckGridColor As Color = Color.LightGreen
    Private ABWorkCheckGridColor As Color = Color.LightGreen

    ''' <summary>
    ''' The three 表示形式 strings follow the A, B and AB pattern and start as Nothing until assigned.
    ''' </summary>
    Private A表示形式 As String
    Private B表示形式 As String
    Private AB表示形式 As String

End Class

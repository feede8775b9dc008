' Declares the designer-side part of a Windows Forms window: buttons, text boxes, a list box, a
' date picker, a check box, labels, a menu strip with screen and tool items, a process component,
' and a set of grid text columns. Each control is declared WithEvents, so handlers with Handles
' clauses in the class's other partial part attach to them automatically. The class also keeps
' plain form-level fields for a selected cell range, per-row display flags, years and display
' counts. These fields start at their type defaults (0, False, Nothing) each time a form instance
' is created.
Imports System.ComponentModel
Imports System.IO.Compression
Imports System.Runtime.InteropServices
Imports WorkPlan3.WP3bas

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class WorkCheck
    Inherits System.Windows.Forms.Form

    'Windows フォーム Designer で必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    ''' <summary>
    ''' Declared WithEvents so events such as Exited can be handled with a Handles clause, like the
    ''' buttons and menu items.
    ''' </summary>
    Friend WithEvents Process1 As System.Diagnostics.Process
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents 画面選択ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Project検索JumpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents データ編集マーク行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents よく使うAPPFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ファイル検索ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents メモ帳ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ヘルプToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 終了ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents プロジェクト入力ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 進捗状況ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 月別カレンダー表示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 過去年ＰＪ参照ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 環境設定ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 仕事データファイル編集ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 終了ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents プロジェクト一覧ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Button22 As System.Windows.Forms.Button
    ''' <summary>
    ''' These columns are kept as named fields so code can address a grid column by variable rather
    ''' than by its position index.
    ''' </summary>
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 予備 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PJIndex As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dataserialnumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HyoziPJNum As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' These four range fields and SelectedRowIndex are Integers that start at 0, so before any
    ''' selection is recorded the range reads as the single cell at row 0, column 0.
    ''' </summary>
    Dim StartRowIndex As Integer    'カーソルで選択した行範囲の開始行インデックス
    Dim EndRowIndex As Integer      '同　終了行インデックス
    Dim StartCol As Integer         '同　開始列インデックス
    Dim EndCol As Integer           '同　終了列インデックス
    Dim CurrentColumn As Integer    '程よいカレントユーザー列数
    Dim SelectedRowIndex As Integer 'カーソルで選択した行インデックス
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until a ReDim sizes it. Indexing it earlier
    ''' throws a NullReferenceException.
    ''' </summary>
    Dim PJ名各行表示OnOff() As Boolean ' データ表示一行目のPJ名をその行だけ書き換える or かぶるかぶらないか
    ''' <summary>
    ''' Being ReadOnly, this field, TmpWP3File and TmpC/TmpR can be assigned only in a declaration
    ''' initializer or a constructor of this class.
    ''' </summary>
    Private ReadOnly MouseLR As String
    Dim 出力範囲 As String
    Dim Otherrows As Integer
    Dim AppFile As String
    Private ReadOnly TmpWP3File As String
    Dim DragTarget As String
    Dim DFCopyMove As String
    Private ReadOnly TmpC, TmpR As Integer
    Dim tukigotomemoArry As WP3bas.TukigotoMemo
    Dim Lst3SerchStart As Integer
    ''' <summary>
    ''' A two-dimensional string array that is Nothing until sized. For example, ReDim EXLD(2, 3)
    ''' gives 3 rows by 4 columns, because Visual Basic upper bounds are inclusive.
    ''' </summary>
    Dim EXLD(,) As String
    Dim widthresio As Double
    Dim MotoCdsn As Integer
    Dim FromHM5 As Boolean
    ''' <summary>
    ''' Both year fields are 0 until code sets them, so a comparison made before that sees 0 rather
    ''' than a real year.
    ''' </summary>
    Dim 指定年 As Integer
    Dim 作成年 As Integer
    Dim HyoziTop As Integer
    ''' <summary>
    ''' A Boolean that starts False on each new form instance.
    ''' </summary>
    Dim hyozimodechange As Boolean
    Dim DownLoadVersion As String
    Dim DataHyozisu As Integer
    Dim HyoziDataSu As Integer
End Class

' Windows Forms calendar form: the designer part declares its controls as WithEvents fields and
' disposes its component container. It also holds private state fields for print margins, cell
' sizes, displayed dates, memo indexes and resource images.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class 一覧表形式Calendar
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Form release its own resources even if disposing the
        ' container throws.
        Try
            ' The container is disposed only on an explicit Dispose call, and only when the
            ' designer created one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label8 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents メモフォントカラー修正ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents メモFont修正ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents FontDialog1 As FontDialog
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label9 As Label
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents Button6 As Button

    Dim firstload As Boolean = True
    Dim Memoprint As Boolean = False
    Dim TeikeiDataPrint As Boolean = False
    Private indentwidth As Integer                               '印刷左端マージン
    Private indentheight As Integer                              '印刷上端マージン
    Private Calendarday As Date
    Private XX As Integer
    Private YY As Integer
    Private ynen As Integer
    Private mtuki As Integer
    Private 列タイトル高 As Integer = 20
    Private 日付部の幅 As Integer = 72                            '日付と曜日の欄（罫線36と72）
    Private OneDayWidth As Integer
    Private OneDayheight As Integer
    Private YMChange As Boolean = False
    Private ChangeFromCmb As Boolean = False
    Private HyoziStartDay As Date
    ''' <summary>
    ''' VB upper bounds are inclusive, so this array holds 15 dates, indexes 0 to 14.
    ''' </summary>
    Private HyoziDateSerial(14) As Date
    ''' <summary>
    ''' This is a 32 by 11 table of integers.
    ''' </summary>
    Private 日毎メモIndex(31, 10) As Integer
    Private TukigotoMemoIndex As Integer
    Private PJkankeigyosu() As Integer
    Private MemoCopyMove As String = Nothing
    Private BasisYMDserial As Date
    ''' <summary>
    ''' Both resources are loaded when each form instance's fields initialize, before the
    ''' constructor body runs.
    ''' </summary>
    Private MemoAriImg As Icon = My.Resources.Resources.NOTE16_001
    Private MottoHyoziari As Image = My.Resources.Resources.DownArow1

    ''' <summary>
    ''' Until InitializeComponent runs, the control fields declared above are Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class

' Designer-side half of a monthly calendar form: it declares extra labels, memo font menu items,
' separators and a button, plus fields for layout offsets, print flags, a month-start base date
' and per-day memo indices, and disposes the component container.
Option Strict Off
Imports System.Drawing.Printing
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class 月別表示カレンダー
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label8 As Label
    Friend WithEvents メモフォントカラーToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents メモフォント名サイズToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents Label9 As Label
    Friend WithEvents Button2 As Button

    Private VS1 As Integer
    Dim 本月関係ＰＪナンバー() As Integer
    Dim firstload As Boolean = True
    ReadOnly Mxp As Integer         '日付表示開始位置
    ReadOnly Myp As Integer     '　同　　上
    ReadOnly m0x As Integer        'メモＢＯＸの横幅
    ReadOnly m0y As Integer
    Dim Memoprint As Boolean = False
    Dim TeikeiDataPrint As Boolean = False
    Dim 基準FormHeight As Integer   'カレンダー表示部の高さ
    Dim ChangeFromCmb As Boolean = False
    Dim wp3datachangehikae As Integer
    Dim Calendarday As Integer
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 43 rows (indices 0 to 42) by 11 columns
    ''' (indices 0 to 10).
    ''' </summary>
    Dim 日毎メモIndex(42, 10) As Integer
    Dim PJkankeigyosu() As Integer
    Dim BasisYMDserial As Date  '月別表示カレンダー基準日（月初）

    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base form's Dispose run even if disposing the component container
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class

' Declares one part of the partial form class 月別表示カレンダー, holding its controls, menu items, dialogs
' and print document as Friend WithEvents fields. Option Strict On turns implicit narrowing
' conversions and late binding into compile errors for this file. Each field is Nothing until it
' is assigned. WithEvents lets methods elsewhere in the class handle a field's events through
' Handles clauses.
Option Strict On

Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Partial Public Class 月別表示カレンダー
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When a WithEvents field is reassigned, handlers bound with Handles detach from the old
    ''' object and attach to the new one. If the field is set to Nothing, no events reach them.
    ''' </summary>
    Friend WithEvents MenuStrip1 As Windows.Forms.MenuStrip
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents NumericUpDown2 As NumericUpDown
    Friend WithEvents PictureBox4 As PictureBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents VScrollBar1 As Windows.Forms.VScrollBar
    Friend WithEvents カレンダー印刷ToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A PrintDialog acts on a PrintDocument only when its Document property is set to it.
    ''' </summary>
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents FontDialog1 As FontDialog
    Friend WithEvents プロジェクト毎フォント指定ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Label4 As Label
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Label6 As Label
    Friend WithEvents ヘルプToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents プロジェクトの追加と編修ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents ToolStripComboBox2 As ToolStripComboBox
    Friend WithEvents 定型データ表示設定ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents メモ追加編集検索ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 追加編集ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents 検索ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents 表示変更ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents Label3 As Label
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents クリップボードからの貼付けToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' Unlike the items around it, メモのコピーと移動 is a ContextMenuStrip. It shows only when a control's
    ''' ContextMenuStrip property refers to it or when it is shown explicitly.
    ''' </summary>
    Friend WithEvents メモのコピーと移動 As ContextMenuStrip
    Friend WithEvents メモをコピーして貼り付けToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents メモを他の日に移動ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents キャンセルToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents メモの削除ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents メモのテキスト編集ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label5 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents 表示グループの指定ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Button25 As Button
End Class

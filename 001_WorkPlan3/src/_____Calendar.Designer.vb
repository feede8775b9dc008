Partial Class 一覧表形式Calendar
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents ToolStripComboBox2 As ToolStripComboBox
    Friend WithEvents メモ追加編集検索ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 追加編集ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents 検索ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents カレンダー印刷ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents プロジェクトの追加と編修ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 定型データ表示設定ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 表示変更ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ヘルプToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label4 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents NumericUpDown2 As NumericUpDown
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents PrintDocument1 As Printing.PrintDocument
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents PrintDocument2 As Printing.PrintDocument
    Friend WithEvents Label6 As Label
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents メモのテキスト編集ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents メモをコピーして他の日に貼り付けToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents メモを他の日に移動ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents メモの削除ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents キャンセルToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label7 As Label
    Friend WithEvents クリップボードからメモの貼付けToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents 表示グループの指定ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Button25 As Button
    Friend WithEvents GroupSelectList As ListBox
End Class

Partial Class WorkCheck
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 次のプロジェクトへTabキーToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents マーク行へSpaceキーToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NearTodayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 表の最初にHomeキーToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 表の最後にEndキーToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents マーク行設定解除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents マーク行を上に表示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents データ編集ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents グループ名表示順編集ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents よく使うＡｐｐToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ファイル検索ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As ToolStripSeparator
    Friend WithEvents データファイル上書保存ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents カレントデータファイルのバックアップToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As ToolStripSeparator
    Friend WithEvents データのエクセル出力ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As ToolStripSeparator
    Friend WithEvents ファイル名の出力ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As ToolStripSeparator
    Friend WithEvents 使用法検索ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InformationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As ToolStripSeparator
    Friend WithEvents PassWord入力ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents データファイルをフォルダに出力ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 範囲出力ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents 全出力ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ListBox4 As System.Windows.Forms.ListBox
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents そのまま出力ToolStripMenuItem As ToolStripMenuItem
End Class

Partial Class WorkCheck
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 最近使用したファイルToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox5 As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents 表示対象データ設定暫定ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Excel選択範囲出力ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Excel全行出力ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToJustCalc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents JustCalk選択範囲行出力ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents JustCalk全行出力ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem17 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents その他選択範囲行出力ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents その他全行出力ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 選択範囲行出力ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 全行出力ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 選択範囲行出力ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 全行選択出力ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DataFileStockToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem18 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 年間計画ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button19 As System.Windows.Forms.Button

End Class

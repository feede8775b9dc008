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

    Friend WithEvents GoWorkCheckToolStripMenuItem As ToolStripMenuItem

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripComboBox2 = New System.Windows.Forms.ToolStripComboBox()
        Me.カレンダー印刷ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.プロジェクトの追加と編修ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.定型データ表示設定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.メモ追加編集検索ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.追加編集ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.検索ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.クリップボードからメモの貼付けToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.表示変更ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.表示グループの指定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoWorkCheckToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ヘルプToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.メモのテキスト編集ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.メモをコピーして他の日に貼り付けToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.メモを他の日に移動ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.メモの削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.メモフォントカラー修正ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.メモFont修正ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.キャンセルToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupSelectList = New System.Windows.Forms.ListBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.MenuStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripComboBox2, Me.カレンダー印刷ToolStripMenuItem, Me.プロジェクトの追加と編修ToolStripMenuItem, Me.定型データ表示設定ToolStripMenuItem, Me.メモ追加編集検索ToolStripMenuItem, Me.表示変更ToolStripMenuItem, Me.表示グループの指定ToolStripMenuItem, Me.GoWorkCheckToolStripMenuItem, Me.ヘルプToolStripMenuItem})
        Me.MenuStrip1.Font = New System.Drawing.Font("MS UI Gothic", 8.25!)
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(984, 27)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolStripComboBox2
        '
        Me.ToolStripComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox2.Items.AddRange(New Object() {"WorkCheck", "年間計画", "過去年参照"})
        Me.ToolStripComboBox2.Name = "ToolStripComboBox2"
        Me.ToolStripComboBox2.Size = New System.Drawing.Size(85, 23)
        '
        'カレンダー印刷ToolStripMenuItem
        '
        Me.カレンダー印刷ToolStripMenuItem.Name = "カレンダー印刷ToolStripMenuItem"
        Me.カレンダー印刷ToolStripMenuItem.Text = "カレンダー印刷"
        '
        'プロジェクトの追加と編修ToolStripMenuItem
        '
        Me.プロジェクトの追加と編修ToolStripMenuItem.Name = "プロジェクトの追加と編修ToolStripMenuItem"
        Me.プロジェクトの追加と編修ToolStripMenuItem.Text = "プロジェクトの追加と編修"
        '
        '定型データ表示設定ToolStripMenuItem
        '
        Me.定型データ表示設定ToolStripMenuItem.Name = "定型データ表示設定ToolStripMenuItem"
        Me.定型データ表示設定ToolStripMenuItem.Text = "定型データ表示設定"
        '
        'メモ追加編集検索ToolStripMenuItem
        '
        Me.メモ追加編集検索ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.追加編集ToolStripMenuItem1, Me.検索ToolStripMenuItem1, Me.クリップボードからメモの貼付けToolStripMenuItem})
        Me.メモ追加編集検索ToolStripMenuItem.Name = "メモ追加編集検索ToolStripMenuItem"
        Me.メモ追加編集検索ToolStripMenuItem.Text = "メモ追加編集検索"
        '
        '追加編集ToolStripMenuItem1
        '
        Me.追加編集ToolStripMenuItem1.Name = "追加編集ToolStripMenuItem1"
        Me.追加編集ToolStripMenuItem1.Text = "追加編集"
        '
        '検索ToolStripMenuItem1
        '
        Me.検索ToolStripMenuItem1.Name = "検索ToolStripMenuItem1"
        Me.検索ToolStripMenuItem1.Text = "検索"
        '
        'クリップボードからメモの貼付けToolStripMenuItem
        '
        Me.クリップボードからメモの貼付けToolStripMenuItem.Name = "クリップボードからメモの貼付けToolStripMenuItem"
        Me.クリップボードからメモの貼付けToolStripMenuItem.Text = "クリップボードからメモの貼付け"
        '
        '表示変更ToolStripMenuItem
        '
        Me.表示変更ToolStripMenuItem.Name = "表示変更ToolStripMenuItem"
        Me.表示変更ToolStripMenuItem.Text = "表示変更"
        '
        '表示グループの指定ToolStripMenuItem
        '
        Me.表示グループの指定ToolStripMenuItem.Name = "表示グループの指定ToolStripMenuItem"
        Me.表示グループの指定ToolStripMenuItem.Text = "表示グループの指定"
        '
        'GoWorkCheckToolStripMenuItem
        '
        Me.GoWorkCheckToolStripMenuItem.Name = "GoWorkCheckToolStripMenuItem"
        Me.GoWorkCheckToolStripMenuItem.Text = "GoWorkCheck"
        '
        'ヘルプToolStripMenuItem
        '
        Me.ヘルプToolStripMenuItem.Name = "ヘルプToolStripMenuItem"
        Me.ヘルプToolStripMenuItem.Text = "ヘルプ"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.メモのテキスト編集ToolStripMenuItem, Me.メモをコピーして他の日に貼り付けToolStripMenuItem, Me.メモを他の日に移動ToolStripMenuItem, Me.メモの削除ToolStripMenuItem, Me.ToolStripSeparator1, Me.メモフォントカラー修正ToolStripMenuItem, Me.メモFont修正ToolStripMenuItem, Me.ToolStripSeparator2, Me.キャンセルToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(250, 170)
        '
        'メモのテキスト編集ToolStripMenuItem
        '
        Me.メモのテキスト編集ToolStripMenuItem.Name = "メモのテキスト編集ToolStripMenuItem"
        Me.メモのテキスト編集ToolStripMenuItem.Text = "メモのテキスト編集"
        '
        'メモをコピーして他の日に貼り付けToolStripMenuItem
        '
        Me.メモをコピーして他の日に貼り付けToolStripMenuItem.Name = "メモをコピーして他の日に貼り付けToolStripMenuItem"
        Me.メモをコピーして他の日に貼り付けToolStripMenuItem.Text = "メモをコピーして他の日に貼り付け"
        '
        'メモを他の日に移動ToolStripMenuItem
        '
        Me.メモを他の日に移動ToolStripMenuItem.Name = "メモを他の日に移動ToolStripMenuItem"
        Me.メモを他の日に移動ToolStripMenuItem.Text = "メモを他の日に移動"
        '
        'メモの削除ToolStripMenuItem
        '
        Me.メモの削除ToolStripMenuItem.Name = "メモの削除ToolStripMenuItem"
        Me.メモの削除ToolStripMenuItem.Text = "メモの削除"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'メモフォントカラー修正ToolStripMenuItem
        '
        Me.メモフォントカラー修正ToolStripMenuItem.Name = "メモフォントカラー修正ToolStripMenuItem"
        Me.メモフォントカラー修正ToolStripMenuItem.Text = "メモフォントカラー修正"
        '
        'メモFont修正ToolStripMenuItem
        '
        Me.メモFont修正ToolStripMenuItem.Name = "メモFont修正ToolStripMenuItem"
        Me.メモFont修正ToolStripMenuItem.Text = "メモFont修正"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'キャンセルToolStripMenuItem
        '
        Me.キャンセルToolStripMenuItem.Name = "キャンセルToolStripMenuItem"
        Me.キャンセルToolStripMenuItem.Text = "キャンセル"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(8, 30)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1900, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(60, 19)
        Me.NumericUpDown1.TabIndex = 1
        Me.NumericUpDown1.Value = New Decimal(New Integer() {2000, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(70, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "年"
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.Location = New System.Drawing.Point(100, 30)
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {13, 0, 0, 0})
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(45, 19)
        Me.NumericUpDown2.TabIndex = 2
        Me.NumericUpDown2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(147, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "月"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(170, 28)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(65, 23)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "今月へ"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(47, 28)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(95, 23)
        Me.Button5.TabIndex = 4
        Me.Button5.Text = "今日の２週間へ"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(150, 28)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(80, 23)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "◀ 前の週"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(245, 28)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(100, 23)
        Me.Button4.TabIndex = 6
        Me.Button4.Text = "２週間表示へ"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(642, 28)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(80, 23)
        Me.Button3.TabIndex = 7
        Me.Button3.Text = "次の週 ▶"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(516, 34)
        Me.Label18.Name = "Label18"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.PictureBox1.Location = New System.Drawing.Point(8, 53)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(970, 500)
        Me.PictureBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox1, "Shift+クリック：メモ入力　ダブルクリック：メモ追加編集　右クリック：メモの編集")
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.LightYellow
        Me.TextBox1.Location = New System.Drawing.Point(8, 53)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(200, 19)
        Me.TextBox1.TabIndex = 8
        Me.TextBox1.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 560)
        Me.Label3.Name = "Label3"
        Me.Label3.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 560)
        Me.Label6.Name = "Label6"
        Me.Label6.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Yellow
        Me.Label7.Location = New System.Drawing.Point(8, 53)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "MemoCopy"
        Me.Label7.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.ComboBox1)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Location = New System.Drawing.Point(300, 27)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(460, 30)
        Me.Panel1.TabIndex = 9
        Me.Panel1.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(5, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "メモ検索"
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(65, 4)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(200, 20)
        Me.ComboBox1.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(272, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Enter：検索　右クリック：閉じる"
        '
        'ListBox1
        '
        Me.ListBox1.IntegralHeight = False
        Me.ListBox1.Location = New System.Drawing.Point(300, 59)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(560, 220)
        Me.ListBox1.TabIndex = 10
        Me.ListBox1.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.GroupSelectList)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.CheckBox1)
        Me.Panel2.Controls.Add(Me.Button25)
        Me.Panel2.Controls.Add(Me.Button6)
        Me.Panel2.Location = New System.Drawing.Point(400, 52)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(340, 120)
        Me.Panel2.TabIndex = 11
        Me.Panel2.Visible = False
        '
        'GroupSelectList
        '
        Me.GroupSelectList.IntegralHeight = False
        Me.GroupSelectList.Location = New System.Drawing.Point(5, 5)
        Me.GroupSelectList.Name = "GroupSelectList"
        Me.GroupSelectList.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.GroupSelectList.Size = New System.Drawing.Size(170, 105)
        Me.GroupSelectList.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(185, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "表示グループの指定"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(185, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "右クリック：閉じる"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(185, 38)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.TabIndex = 1
        Me.CheckBox1.Text = "選択を記録する"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(185, 62)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(65, 23)
        Me.Button25.TabIndex = 2
        Me.Button25.Text = "OK"
        Me.Button25.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(258, 62)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(65, 23)
        Me.Button6.TabIndex = 3
        Me.Button6.Text = "閉じる"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        '一覧表形式Calendar
        '
        Me.ClientSize = New System.Drawing.Size(984, 561)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.NumericUpDown2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.NumericUpDown1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "一覧表形式Calendar"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "一覧表形式Calendar"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

Partial Class WP3PJFileEdit
    Inherits System.Windows.Forms.Form

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container
        Dim DataGridViewCellStyle7 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(WP3PJFileEdit))
        Me.Process1 = New Process()
        Me.Panel2 = New Panel()
        Me.ComboBox2 = New ComboBox()
        Me.ComboBox1 = New ComboBox()
        Me.Button6 = New Button()
        Me.Button5 = New Button()
        Me.Label10 = New Label()
        Me.Label9 = New Label()
        Me.Button4 = New Button()
        Me.Panel3 = New Panel()
        Me.OK_Button = New Button()
        Me.Cancel_Button = New Button()
        Me.RadioButton2 = New RadioButton()
        Me.RadioButton1 = New RadioButton()
        Me.Label12 = New Label()
        Me.Label11 = New Label()
        Me.Label8 = New Label()
        Me.Label7 = New Label()
        Me.ToolTip1 = New ToolTip(Me.components)
        Me.ListBox4 = New ListBox()
        Me.ListBox3 = New ListBox()
        Me.DataGridView1 = New DataGridView()
        Me.実施日 = New DataGridViewTextBoxColumn()
        Me.プロジェクト名 = New DataGridViewTextBoxColumn()
        Me.作業予定日 = New DataGridViewTextBoxColumn()
        Me.作業内容 = New DataGridViewTextBoxColumn()
        Me.グループ名 = New DataGridViewTextBoxColumn()
        Me.WP3DataFile = New DataGridViewTextBoxColumn()
        Me.備考欄 = New DataGridViewTextBoxColumn()
        Me.処理日 = New DataGridViewTextBoxColumn()
        Me.MarkOnOff = New DataGridViewTextBoxColumn()
        Me.DelKill = New DataGridViewTextBoxColumn()
        Me.ListBox2 = New ListBox()
        Me.ListBox1 = New ListBox()
        Me.ContextMenuStrip1 = New ContextMenuStrip(Me.components)
        Me.行追加 = New ToolStripMenuItem()
        Me.行挿入 = New ToolStripMenuItem()
        Me.行削除 = New ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New ToolStripMenuItem()
        Me.範囲コピー = New ToolStripMenuItem()
        Me.範囲移動 = New ToolStripMenuItem()
        Me.範囲貼付 = New ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New ToolStripMenuItem()
        Me.データ置換ToolStripMenuItem1 = New ToolStripMenuItem()
        Me.Button7 = New Button()
        Me.Button8 = New Button()
        Me.SaveFileDialog1 = New SaveFileDialog()
        Me.Label5 = New Label()
        Me.既存データファイルの読込ToolStripMenuItem = New ToolStripMenuItem()
        Me.Label1 = New Label()
        Me.Label4 = New Label()
        Me.Button3 = New Button()
        Me.Button2 = New Button()
        Me.GoWorkCheckToolStripMenuItem = New ToolStripMenuItem()
        Me.Button1 = New Button()
        Me.新規作成データファイル登録ToolStripMenuItem = New ToolStripMenuItem()
        Me.Panel1 = New Panel()
        Me.Label6 = New Label()
        Me.Label3 = New Label()
        Me.Label2 = New Label()
        Me.OpenFileDialog1 = New OpenFileDialog()
        Me.MenuStrip1 = New MenuStrip()
        Me.ListBox5 = New ListBox()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.DataGridView1, ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Process1
        '
        Me.Process1.StartInfo.Domain = ""
        Me.Process1.StartInfo.LoadUserProfile = False
        Me.Process1.StartInfo.Password = Nothing
        Me.Process1.StartInfo.StandardErrorEncoding = Nothing
        Me.Process1.StartInfo.StandardOutputEncoding = Nothing
        Me.Process1.StartInfo.UserName = ""
        Me.Process1.SynchronizingObject = Me
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Left), AnchorStyles)
        Me.Panel2.BackColor = Color.GreenYellow
        Me.Panel2.BorderStyle = BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.ComboBox2)
        Me.Panel2.Controls.Add(Me.ComboBox1)
        Me.Panel2.Controls.Add(Me.Button6)
        Me.Panel2.Controls.Add(Me.Button5)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Location = New Point(337, 227)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New Size(259, 182)
        Me.Panel2.TabIndex = 51
        Me.ToolTip1.SetToolTip(Me.Panel2, "置換対象範囲を指定してから行ってください")
        Me.Panel2.Visible = False
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New Point(115, 75)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New Size(121, 20)
        Me.ComboBox2.TabIndex = 7
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New Point(114, 34)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New Size(121, 20)
        Me.ComboBox1.TabIndex = 6
        '
        'Button6
        '
        Me.Button6.BackColor = Color.LightPink
        Me.Button6.FlatStyle = FlatStyle.Popup
        Me.Button6.Location = New Point(133, 133)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New Size(75, 23)
        Me.Button6.TabIndex = 5
        Me.Button6.Text = "Cancel"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = Color.Violet
        Me.Button5.Location = New Point(29, 131)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New Size(81, 27)
        Me.Button5.TabIndex = 4
        Me.Button5.Text = "O  K"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New Point(17, 79)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New Size(77, 12)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "置換後文字列"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New Point(15, 38)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New Size(89, 12)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "置換対象文字列"
        '
        'Button4
        '
        Me.Button4.BackColor = Color.LightSeaGreen
        Me.Button4.ForeColor = Color.Yellow
        Me.Button4.Location = New Point(887, 17)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New Size(109, 41)
        Me.Button4.TabIndex = 49
        Me.Button4.Text = "データ一覧に追加"
        Me.ToolTip1.SetToolTip(Me.Button4, "赤枠で囲まれたリストから選択されたデータを一覧に移動します。")
        Me.Button4.UseVisualStyleBackColor = False
        Me.Button4.Visible = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = Color.Transparent
        Me.Panel3.BackgroundImageLayout = ImageLayout.None
        Me.Panel3.BorderStyle = BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.OK_Button)
        Me.Panel3.Controls.Add(Me.Cancel_Button)
        Me.Panel3.Controls.Add(Me.RadioButton2)
        Me.Panel3.Controls.Add(Me.RadioButton1)
        Me.Panel3.Controls.Add(Me.Label12)
        Me.Panel3.Font = New Font("MS UI Gothic", 12.0!, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
        Me.Panel3.ForeColor = Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel3.Location = New Point(218, 131)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New Size(413, 181)
        Me.Panel3.TabIndex = 53
        Me.Panel3.Visible = False
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = AnchorStyles.None
        Me.OK_Button.BackColor = Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.OK_Button.Location = New Point(138, 141)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New Size(92, 30)
        Me.OK_Button.TabIndex = 6
        Me.OK_Button.Text = "O K"
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = AnchorStyles.None
        Me.Cancel_Button.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Cancel_Button.DialogResult = DialogResult.Cancel
        Me.Cancel_Button.Location = New Point(236, 141)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New Size(89, 30)
        Me.Cancel_Button.TabIndex = 7
        Me.Cancel_Button.Text = "キャンセル"
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.BackColor = Color.OrangeRed
        Me.RadioButton2.Font = New Font("ＭＳ Ｐ明朝", 18.0!, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButton2.Location = New Point(219, 98)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New Size(176, 28)
        Me.RadioButton2.TabIndex = 5
        Me.RadioButton2.Text = "B　から引継ぎ"
        Me.RadioButton2.UseVisualStyleBackColor = False
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.BackColor = Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.RadioButton1.Font = New Font("ＭＳ Ｐ明朝", 18.0!, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButton1.Location = New Point(21, 98)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New Size(177, 28)
        Me.RadioButton1.TabIndex = 4
        Me.RadioButton1.Text = "A　から引継ぎ"
        Me.RadioButton1.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New Font("MS UI Gothic", 14.25!, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New Point(17, 23)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New Size(383, 57)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "A　or　B　のどちらの設定を引き継ぎますか　？" & ControlChars.CrLf & ControlChars.CrLf & "          一方をクリック" &
    "して指定してください。" & ControlChars.CrLf
        '
        'Label11
        '
        Me.Label11.Anchor = AnchorStyles.None
        Me.Label11.AutoSize = True
        Me.Label11.Location = New Point(766, 280)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New Size(0, 12)
        Me.Label11.TabIndex = 52
        '
        'Label8
        '
        Me.Label8.Anchor = AnchorStyles.None
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = Color.Yellow
        Me.Label8.Font = New Font("MS UI Gothic", 9.75!, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.ForeColor = Color.DarkGreen
        Me.Label8.Location = New Point(259, 252)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New Size(0, 13)
        Me.Label8.TabIndex = 50
        Me.ToolTip1.SetToolTip(Me.Label8, "クリックして選択モードの切替")
        '
        'Label7
        '
        Me.Label7.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Left), AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Font = New Font("ＭＳ Ｐ明朝", 9.0!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = Color.MediumBlue
        Me.Label7.Location = New Point(13, 449)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New Size(772, 24)
        Me.Label7.TabIndex = 48
        Me.Label7.Text = "リストＡ or  リストＢでデータを選択し，「データ一覧に追加」をクリックして新規作成データ一覧にデータを追加し" &
    "てください。" & ControlChars.CrLf & "新規作成データ一覧では，項目名（列名）をクリックすると昇順と降順でソート出来ます。　また，各セルで左クリックすることにより" &
    "，セル内容を編集できます。" & ControlChars.CrLf
        '
        'ListBox4
        '
        Me.ListBox4.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ListBox4.BorderStyle = BorderStyle.FixedSingle
        Me.ListBox4.Font = New Font("ＭＳ Ｐ明朝", 12.0!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox4.FormattingEnabled = True
        Me.ListBox4.ItemHeight = 16
        Me.ListBox4.Location = New Point(515, 247)
        Me.ListBox4.Name = "ListBox4"
        Me.ListBox4.SelectionMode = SelectionMode.MultiExtended
        Me.ListBox4.Size = New Size(487, 130)
        Me.ListBox4.TabIndex = 44
        Me.ToolTip1.SetToolTip(Me.ListBox4, "データ一覧に書き出すデータを指定してください。")
        '
        'ListBox3
        '
        Me.ListBox3.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ListBox3.BorderStyle = BorderStyle.FixedSingle
        Me.ListBox3.Font = New Font("ＭＳ Ｐ明朝", 12.0!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox3.FormattingEnabled = True
        Me.ListBox3.ItemHeight = 16
        Me.ListBox3.Location = New Point(6, 247)
        Me.ListBox3.Name = "ListBox3"
        Me.ListBox3.SelectionMode = SelectionMode.MultiExtended
        Me.ListBox3.Size = New Size(487, 130)
        Me.ListBox3.TabIndex = 43
        Me.ToolTip1.SetToolTip(Me.ListBox3, "データ一覧に書き出すデータを指定してください。")
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowDrop = True
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        DataGridViewCellStyle7.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle7.Font = New Font("MS UI Gothic", 9.0!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle7.ForeColor = SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridView1.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DataGridView1.Columns.AddRange(New DataGridViewColumn() {Me.実施日, Me.プロジェクト名, Me.作業予定日, Me.作業内容, Me.グループ名, Me.WP3DataFile, Me.備考欄, Me.処理日, Me.MarkOnOff, Me.DelKill})
        Me.DataGridView1.Location = New Point(6, 405)
        Me.DataGridView1.Name = "DataGridView1"
        DataGridViewCellStyle8.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = SystemColors.Control
        DataGridViewCellStyle8.Font = New Font("MS UI Gothic", 9.0!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle8.ForeColor = SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.SelectionMode = DataGridViewSelectionMode.CellSelect
        Me.DataGridView1.Size = New Size(996, 263)
        Me.DataGridView1.TabIndex = 47
        Me.ToolTip1.SetToolTip(Me.DataGridView1, "Insert => 行の追加" & ControlChars.CrLf & "Shiftを押しながらのマウス =>行選択" & ControlChars.CrLf & "Shift+Insert " &
        "=>  行の挿入" & ControlChars.CrLf & "Shift+Delete => 行の削除" & ControlChars.CrLf & "Ctrl+C =>範囲コピー" & ControlChars.CrLf & "Ctrl+V =" &
        "> 範囲の貼り付け")
        '
        '実施日
        '
        DataGridViewCellStyle9.Alignment = DataGridViewContentAlignment.MiddleLeft
        Me.実施日.DefaultCellStyle = DataGridViewCellStyle9
        Me.実施日.HeaderText = "実施日"
        Me.実施日.Name = "実施日"
        Me.実施日.Width = 80
        '
        'プロジェクト名
        '
        Me.プロジェクト名.HeaderText = "プロジェクト名"
        Me.プロジェクト名.Name = "プロジェクト名"
        Me.プロジェクト名.Width = 200
        '
        '作業予定日
        '
        Me.作業予定日.HeaderText = "作業予定日"
        Me.作業予定日.Name = "作業予定日"
        Me.作業予定日.Width = 90
        '
        '作業内容
        '
        Me.作業内容.HeaderText = "作業内容"
        Me.作業内容.Name = "作業内容"
        Me.作業内容.Width = 250
        '
        'グループ名
        '
        Me.グループ名.HeaderText = "グループ名"
        Me.グループ名.Name = "グループ名"
        '
        'WP3DataFile
        '
        Me.WP3DataFile.HeaderText = "WP3DataFile"
        Me.WP3DataFile.Name = "WP3DataFile"
        '
        '備考欄
        '
        Me.備考欄.HeaderText = "備考欄"
        Me.備考欄.Name = "備考欄"
        Me.備考欄.Width = 200
        '
        '処理日
        '
        Me.処理日.HeaderText = "処理日"
        Me.処理日.Name = "処理日"
        '
        'MarkOnOff
        '
        Me.MarkOnOff.HeaderText = "MarkOnOff"
        Me.MarkOnOff.Name = "MarkOnOff"
        '
        'DelKill
        '
        Me.DelKill.HeaderText = "DelKill"
        Me.DelKill.Name = "DelKill"
        '
        'ListBox2
        '
        Me.ListBox2.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ListBox2.BorderStyle = BorderStyle.FixedSingle
        Me.ListBox2.Font = New Font("ＭＳ Ｐ明朝", 12.0!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.ItemHeight = 16
        Me.ListBox2.Location = New Point(515, 64)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.SelectionMode = SelectionMode.MultiExtended
        Me.ListBox2.Size = New Size(488, 178)
        Me.ListBox2.TabIndex = 38
        Me.ToolTip1.SetToolTip(Me.ListBox2, "読み込むプロジェクトを選択してください。")
        '
        'ListBox1
        '
        Me.ListBox1.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ListBox1.BorderStyle = BorderStyle.FixedSingle
        Me.ListBox1.Font = New Font("ＭＳ Ｐ明朝", 12.0!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox1.ItemHeight = 16
        Me.ListBox1.Location = New Point(6, 64)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.SelectionMode = SelectionMode.MultiExtended
        Me.ListBox1.Size = New Size(488, 178)
        Me.ListBox1.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me.ListBox1, "読み込むプロジェクトを選択してください。")
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New ToolStripItem() {Me.行追加, Me.行挿入, Me.行削除, Me.ToolStripMenuItem1, Me.範囲コピー, Me.範囲移動, Me.範囲貼付, Me.ToolStripMenuItem3, Me.データ置換ToolStripMenuItem1})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.ShowImageMargin = False
        Me.ContextMenuStrip1.Size = New Size(185, 202)
        '
        '行追加
        '
        Me.行追加.Name = "行追加"
        Me.行追加.Size = New Size(184, 22)
        Me.行追加.Text = "行追加（Insert)"
        '
        '行挿入
        '
        Me.行挿入.Name = "行挿入"
        Me.行挿入.Size = New Size(184, 22)
        Me.行挿入.Text = "行挿入（Shift+Insert)"
        '
        '行削除
        '
        Me.行削除.Name = "行削除"
        Me.行削除.Size = New Size(184, 22)
        Me.行削除.Text = "行削除　(Shift+Delete)"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New Size(184, 22)
        Me.ToolStripMenuItem1.Text = "---------------------------"
        '
        '範囲コピー
        '
        Me.範囲コピー.Name = "範囲コピー"
        Me.範囲コピー.Size = New Size(184, 22)
        Me.範囲コピー.Text = "範囲コピー（Ctrl+C)"
        '
        '範囲移動
        '
        Me.範囲移動.Name = "範囲移動"
        Me.範囲移動.Size = New Size(184, 22)
        Me.範囲移動.Text = "範囲移動　(Ctrl+X)"
        '
        '範囲貼付
        '
        Me.範囲貼付.Name = "範囲貼付"
        Me.範囲貼付.Size = New Size(184, 22)
        Me.範囲貼付.Text = "範囲貼付　(Ctrl+V)"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New Size(184, 22)
        Me.ToolStripMenuItem3.Text = "---------------------------"
        '
        'データ置換ToolStripMenuItem1
        '
        Me.データ置換ToolStripMenuItem1.Name = "データ置換ToolStripMenuItem1"
        Me.データ置換ToolStripMenuItem1.Size = New Size(184, 22)
        Me.データ置換ToolStripMenuItem1.Text = "データ置換"
        '
        'Button7
        '
        Me.Button7.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Right), AnchorStyles)
        Me.Button7.Location = New Point(923, 0)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New Size(75, 23)
        Me.Button7.TabIndex = 54
        Me.Button7.Text = "ヘルプ"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.BackColor = Color.Yellow
        Me.Button8.Location = New Point(337, 384)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New Size(75, 19)
        Me.Button8.TabIndex = 55
        Me.Button8.Text = "置　換"
        Me.Button8.UseVisualStyleBackColor = False
        Me.Button8.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New Font("MS UI Gothic", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New Point(68, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New Size(0, 13)
        Me.Label5.TabIndex = 41
        '
        '既存データファイルの読込ToolStripMenuItem
        '
        Me.既存データファイルの読込ToolStripMenuItem.Name = "既存データファイルの読込ToolStripMenuItem"
        Me.既存データファイルの読込ToolStripMenuItem.Size = New Size(137, 20)
        Me.既存データファイルの読込ToolStripMenuItem.Text = "既存データファイルの読込"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.FlatStyle = FlatStyle.Flat
        Me.Label1.Font = New Font("MS UI Gothic", 12.0!, CType((FontStyle.Bold Or FontStyle.Italic), FontStyle), GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = Color.Red
        Me.Label1.Location = New Point(35, 381)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New Size(149, 16)
        Me.Label1.TabIndex = 45
        Me.Label1.Text = "新規作成データ一覧"
        '
        'Label4
        '
        Me.Label4.AutoEllipsis = True
        Me.Label4.BackColor = Color.Yellow
        Me.Label4.FlatStyle = FlatStyle.Popup
        Me.Label4.Font = New Font("ＭＳ Ｐ明朝", 11.25!, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New Point(2, -2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New Size(250, 37)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "元にするデータファイルを　Ａ、Ｂ　どちらのリストに読み込みますか"
        Me.Label4.TextAlign = ContentAlignment.MiddleLeft
        '
        'Button3
        '
        Me.Button3.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Button3.FlatStyle = FlatStyle.Popup
        Me.Button3.Font = New Font("MS UI Gothic", 9.75!, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
        Me.Button3.Location = New Point(182, 33)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New Size(74, 34)
        Me.Button3.TabIndex = 3
        Me.Button3.Text = "キャンセル"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Button2.FlatStyle = FlatStyle.Popup
        Me.Button2.Font = New Font("MS UI Gothic", 9.75!, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
        Me.Button2.Location = New Point(96, 33)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New Size(90, 34)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "Ｂリストへ"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'GoWorkCheckToolStripMenuItem
        '
        Me.GoWorkCheckToolStripMenuItem.Name = "GoWorkCheckToolStripMenuItem"
        Me.GoWorkCheckToolStripMenuItem.Size = New Size(97, 20)
        Me.GoWorkCheckToolStripMenuItem.Text = "Go WorkCheck"
        '
        'Button1
        '
        Me.Button1.BackColor = Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button1.FlatStyle = FlatStyle.Popup
        Me.Button1.Font = New Font("MS UI Gothic", 9.75!, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
        Me.Button1.Location = New Point(2, 33)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New Size(95, 34)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Ａリストへ"
        Me.Button1.UseVisualStyleBackColor = False
        '
        '新規作成データファイル登録ToolStripMenuItem
        '
        Me.新規作成データファイル登録ToolStripMenuItem.Enabled = False
        Me.新規作成データファイル登録ToolStripMenuItem.Name = "新規作成データファイル登録ToolStripMenuItem"
        Me.新規作成データファイル登録ToolStripMenuItem.Size = New Size(136, 20)
        Me.新規作成データファイル登録ToolStripMenuItem.Text = "作成データファイルを記録"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Button3)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Location = New Point(112, 30)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New Size(253, 71)
        Me.Panel1.TabIndex = 39
        Me.Panel1.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New Font("MS UI Gothic", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New Point(587, 37)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New Size(0, 13)
        Me.Label6.TabIndex = 42
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = Color.OrangeRed
        Me.Label3.Font = New Font("MS UI Gothic", 20.25!, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New Point(551, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New Size(30, 27)
        Me.Label3.TabIndex = 36
        Me.Label3.Text = "B"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = Color.MediumSlateBlue
        Me.Label2.Font = New Font("MS UI Gothic", 20.25!, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New Point(32, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New Size(30, 27)
        Me.Label2.TabIndex = 35
        Me.Label2.Text = "A"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New ToolStripItem() {Me.GoWorkCheckToolStripMenuItem, Me.既存データファイルの読込ToolStripMenuItem, Me.新規作成データファイル登録ToolStripMenuItem})
        Me.MenuStrip1.Location = New Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New Size(1009, 24)
        Me.MenuStrip1.TabIndex = 40
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ListBox5
        '
        Me.ListBox5.FormattingEnabled = True
        Me.ListBox5.ItemHeight = 12
        Me.ListBox5.Location = New Point(951, 405)
        Me.ListBox5.Name = "ListBox5"
        Me.ListBox5.Size = New Size(51, 40)
        Me.ListBox5.Sorted = True
        Me.ListBox5.TabIndex = 46
        Me.ListBox5.Visible = False
        '
        'WP3PJFileEdit
        '
        Me.AutoScaleDimensions = New SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(1009, 489)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ListBox4)
        Me.Controls.Add(Me.ListBox3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ListBox2)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.ListBox5)
        Me.Icon = CType(resources.GetObject("$this.Icon"), Icon)
        Me.MaximumSize = New Size(2000, 1000)
        Me.Name = "WP3PJFileEdit"
        Me.Text = "WP3PJFileEdit"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.DataGridView1, ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

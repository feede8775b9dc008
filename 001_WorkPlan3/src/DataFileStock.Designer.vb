<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataFileStock
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim dataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DataFileStock))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.グループ名登録ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.グループ名編集ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.新グループの登録ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.グループの削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.グループ名表示順変更ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.編修ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.セル編修ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.レコード行データコピーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.レコード行データ貼り付けToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.レコード行データ追加貼り付けToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.挿入ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.レコード行追加CtrlSpaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.他グループへの移動ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.フルパスファイルデータ入力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.直接追加入力ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.エクスプローラから追加入力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.最近使ったファイルから追加入力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.起動ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ファイル操作ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ファイル名出力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ファイル名範囲出力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ファイル名全出力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ファイルコピー出力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.データファイル範囲出力ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.データファイル全出力ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.データ検索ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.TitleName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FullPathFileName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LastUsedDay = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EntryDay = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MarkOnOff = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Process1 = New System.Diagnostics.Process()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ListBox3 = New System.Windows.Forms.ListBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripComboBox1, Me.グループ名登録ToolStripMenuItem, Me.編修ToolStripMenuItem, Me.フルパスファイルデータ入力ToolStripMenuItem, Me.起動ToolStripMenuItem, Me.ファイル操作ToolStripMenuItem, Me.データ検索ToolStripMenuItem})
        Me.MenuStrip1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(845, 27)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(12, 23)
        '
        'ToolStripComboBox1
        '
        Me.ToolStripComboBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ToolStripComboBox1.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ToolStripComboBox1.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        Me.ToolStripComboBox1.Size = New System.Drawing.Size(180, 23)
        '
        'グループ名登録ToolStripMenuItem
        '
        Me.グループ名登録ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.グループ名編集ToolStripMenuItem, Me.新グループの登録ToolStripMenuItem, Me.グループの削除ToolStripMenuItem, Me.グループ名表示順変更ToolStripMenuItem})
        Me.グループ名登録ToolStripMenuItem.Name = "グループ名登録ToolStripMenuItem"
        Me.グループ名登録ToolStripMenuItem.Size = New System.Drawing.Size(79, 23)
        Me.グループ名登録ToolStripMenuItem.Text = "グループ編集"
        '
        'グループ名編集ToolStripMenuItem
        '
        Me.グループ名編集ToolStripMenuItem.Name = "グループ名編集ToolStripMenuItem"
        Me.グループ名編集ToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.グループ名編集ToolStripMenuItem.Text = "グループ名の編集"
        '
        '新グループの登録ToolStripMenuItem
        '
        Me.新グループの登録ToolStripMenuItem.Name = "新グループの登録ToolStripMenuItem"
        Me.新グループの登録ToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.新グループの登録ToolStripMenuItem.Text = "新グループ名の登録"
        '
        'グループの削除ToolStripMenuItem
        '
        Me.グループの削除ToolStripMenuItem.Name = "グループの削除ToolStripMenuItem"
        Me.グループの削除ToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.グループの削除ToolStripMenuItem.Text = "グループの削除"
        '
        'グループ名表示順変更ToolStripMenuItem
        '
        Me.グループ名表示順変更ToolStripMenuItem.Name = "グループ名表示順変更ToolStripMenuItem"
        Me.グループ名表示順変更ToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.グループ名表示順変更ToolStripMenuItem.Text = "グループ名表示順変更"
        '
        '編修ToolStripMenuItem
        '
        Me.編修ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.セル編修ToolStripMenuItem1, Me.ToolStripMenuItem4, Me.レコード行データコピーToolStripMenuItem, Me.レコード行データ貼り付けToolStripMenuItem, Me.レコード行データ追加貼り付けToolStripMenuItem, Me.挿入ToolStripMenuItem, Me.削除ToolStripMenuItem, Me.レコード行追加CtrlSpaceToolStripMenuItem, Me.ToolStripMenuItem3, Me.他グループへの移動ToolStripMenuItem})
        Me.編修ToolStripMenuItem.Name = "編修ToolStripMenuItem"
        Me.編修ToolStripMenuItem.Size = New System.Drawing.Size(93, 23)
        Me.編修ToolStripMenuItem.Text = "　データ編修　"
        '
        'セル編修ToolStripMenuItem1
        '
        Me.セル編修ToolStripMenuItem1.BackColor = System.Drawing.Color.Khaki
        Me.セル編修ToolStripMenuItem1.Font = New System.Drawing.Font("Yu Gothic UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.セル編修ToolStripMenuItem1.Name = "セル編修ToolStripMenuItem1"
        Me.セル編修ToolStripMenuItem1.Size = New System.Drawing.Size(320, 22)
        Me.セル編修ToolStripMenuItem1.Text = "セルデータ編修  (Shift+右クリック)"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(317, 6)
        '
        'レコード行データコピーToolStripMenuItem
        '
        Me.レコード行データコピーToolStripMenuItem.Name = "レコード行データコピーToolStripMenuItem"
        Me.レコード行データコピーToolStripMenuItem.Size = New System.Drawing.Size(320, 22)
        Me.レコード行データコピーToolStripMenuItem.Text = "レコード（行データ）コピー"
        '
        'レコード行データ貼り付けToolStripMenuItem
        '
        Me.レコード行データ貼り付けToolStripMenuItem.Name = "レコード行データ貼り付けToolStripMenuItem"
        Me.レコード行データ貼り付けToolStripMenuItem.Size = New System.Drawing.Size(320, 22)
        Me.レコード行データ貼り付けToolStripMenuItem.Text = "レコード（行データ）挿入貼り付け"
        '
        'レコード行データ追加貼り付けToolStripMenuItem
        '
        Me.レコード行データ追加貼り付けToolStripMenuItem.Name = "レコード行データ追加貼り付けToolStripMenuItem"
        Me.レコード行データ追加貼り付けToolStripMenuItem.Size = New System.Drawing.Size(320, 22)
        Me.レコード行データ追加貼り付けToolStripMenuItem.Text = "レコード（行データ）追加貼り付け"
        '
        '挿入ToolStripMenuItem
        '
        Me.挿入ToolStripMenuItem.Name = "挿入ToolStripMenuItem"
        Me.挿入ToolStripMenuItem.Size = New System.Drawing.Size(320, 22)
        Me.挿入ToolStripMenuItem.Text = "レコード（行データ）挿入…Shift+Insert"
        Me.挿入ToolStripMenuItem.ToolTipText = "表の左端列をクリックして，挿入位置指定してください。"
        '
        '削除ToolStripMenuItem
        '
        Me.削除ToolStripMenuItem.Name = "削除ToolStripMenuItem"
        Me.削除ToolStripMenuItem.Size = New System.Drawing.Size(320, 22)
        Me.削除ToolStripMenuItem.Text = "レコード（行データ）削除…Shift+Delete"
        Me.削除ToolStripMenuItem.ToolTipText = "表の左端列をクリックして，削除する行を指定してください。"
        '
        'レコード行追加CtrlSpaceToolStripMenuItem
        '
        Me.レコード行追加CtrlSpaceToolStripMenuItem.Name = "レコード行追加CtrlSpaceToolStripMenuItem"
        Me.レコード行追加CtrlSpaceToolStripMenuItem.Size = New System.Drawing.Size(320, 22)
        Me.レコード行追加CtrlSpaceToolStripMenuItem.Text = "レコード行追加　　　     …Ctrl+Space"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(317, 6)
        '
        '他グループへの移動ToolStripMenuItem
        '
        Me.他グループへの移動ToolStripMenuItem.BackColor = System.Drawing.Color.LightSteelBlue
        Me.他グループへの移動ToolStripMenuItem.Font = New System.Drawing.Font("Yu Gothic UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.他グループへの移動ToolStripMenuItem.ForeColor = System.Drawing.Color.MediumBlue
        Me.他グループへの移動ToolStripMenuItem.Name = "他グループへの移動ToolStripMenuItem"
        Me.他グループへの移動ToolStripMenuItem.Size = New System.Drawing.Size(320, 22)
        Me.他グループへの移動ToolStripMenuItem.Text = "選択レコード（行データ）の他グループへの移動"
        '
        'フルパスファイルデータ入力ToolStripMenuItem
        '
        Me.フルパスファイルデータ入力ToolStripMenuItem.AutoSize = False
        Me.フルパスファイルデータ入力ToolStripMenuItem.BackColor = System.Drawing.Color.Yellow
        Me.フルパスファイルデータ入力ToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.フルパスファイルデータ入力ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.直接追加入力ToolStripMenuItem1, Me.エクスプローラから追加入力ToolStripMenuItem, Me.最近使ったファイルから追加入力ToolStripMenuItem})
        Me.フルパスファイルデータ入力ToolStripMenuItem.Enabled = False
        Me.フルパスファイルデータ入力ToolStripMenuItem.Font = New System.Drawing.Font("Yu Gothic UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.フルパスファイルデータ入力ToolStripMenuItem.ForeColor = System.Drawing.Color.Navy
        Me.フルパスファイルデータ入力ToolStripMenuItem.Name = "フルパスファイルデータ入力ToolStripMenuItem"
        Me.フルパスファイルデータ入力ToolStripMenuItem.Size = New System.Drawing.Size(137, 23)
        Me.フルパスファイルデータ入力ToolStripMenuItem.Text = "フルパスファイル名入力"
        '
        '直接追加入力ToolStripMenuItem1
        '
        Me.直接追加入力ToolStripMenuItem1.Name = "直接追加入力ToolStripMenuItem1"
        Me.直接追加入力ToolStripMenuItem1.Size = New System.Drawing.Size(374, 22)
        Me.直接追加入力ToolStripMenuItem1.Text = "直接追加入力（ファイラー等からのドロップダウンが便利）"
        '
        'エクスプローラから追加入力ToolStripMenuItem
        '
        Me.エクスプローラから追加入力ToolStripMenuItem.Name = "エクスプローラから追加入力ToolStripMenuItem"
        Me.エクスプローラから追加入力ToolStripMenuItem.Size = New System.Drawing.Size(374, 22)
        Me.エクスプローラから追加入力ToolStripMenuItem.Text = "「エクスプローラ」からドラッグドロップして追加入力"
        Me.エクスプローラから追加入力ToolStripMenuItem.ToolTipText = "選択したファイルを表内にDragDropして登録出来ます。"
        '
        '最近使ったファイルから追加入力ToolStripMenuItem
        '
        Me.最近使ったファイルから追加入力ToolStripMenuItem.Name = "最近使ったファイルから追加入力ToolStripMenuItem"
        Me.最近使ったファイルから追加入力ToolStripMenuItem.Size = New System.Drawing.Size(374, 22)
        Me.最近使ったファイルから追加入力ToolStripMenuItem.Text = "「最近使ったファイル」からドラッグドロップして追加入力"
        Me.最近使ったファイルから追加入力ToolStripMenuItem.ToolTipText = "選択したファイルを表内にDragDropして登録出来ます。"
        '
        '起動ToolStripMenuItem
        '
        Me.起動ToolStripMenuItem.BackColor = System.Drawing.Color.Aqua
        Me.起動ToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.起動ToolStripMenuItem.Font = New System.Drawing.Font("Yu Gothic UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.起動ToolStripMenuItem.Name = "起動ToolStripMenuItem"
        Me.起動ToolStripMenuItem.Size = New System.Drawing.Size(135, 23)
        Me.起動ToolStripMenuItem.Text = "　ファイル読込起動　"
        Me.起動ToolStripMenuItem.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        '
        'ファイル操作ToolStripMenuItem
        '
        Me.ファイル操作ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイル名出力ToolStripMenuItem, Me.ファイルコピー出力ToolStripMenuItem})
        Me.ファイル操作ToolStripMenuItem.Name = "ファイル操作ToolStripMenuItem"
        Me.ファイル操作ToolStripMenuItem.Size = New System.Drawing.Size(77, 23)
        Me.ファイル操作ToolStripMenuItem.Text = "ファイル出力"
        '
        'ファイル名出力ToolStripMenuItem
        '
        Me.ファイル名出力ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイル名範囲出力ToolStripMenuItem, Me.ファイル名全出力ToolStripMenuItem})
        Me.ファイル名出力ToolStripMenuItem.Name = "ファイル名出力ToolStripMenuItem"
        Me.ファイル名出力ToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.ファイル名出力ToolStripMenuItem.Text = "ファイル名出力"
        '
        'ファイル名範囲出力ToolStripMenuItem
        '
        Me.ファイル名範囲出力ToolStripMenuItem.Name = "ファイル名範囲出力ToolStripMenuItem"
        Me.ファイル名範囲出力ToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.ファイル名範囲出力ToolStripMenuItem.Text = "ファイル名範囲出力"
        '
        'ファイル名全出力ToolStripMenuItem
        '
        Me.ファイル名全出力ToolStripMenuItem.Name = "ファイル名全出力ToolStripMenuItem"
        Me.ファイル名全出力ToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.ファイル名全出力ToolStripMenuItem.Text = "ファイル名全出力"
        '
        'ファイルコピー出力ToolStripMenuItem
        '
        Me.ファイルコピー出力ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.データファイル範囲出力ToolStripMenuItem1, Me.データファイル全出力ToolStripMenuItem1})
        Me.ファイルコピー出力ToolStripMenuItem.Name = "ファイルコピー出力ToolStripMenuItem"
        Me.ファイルコピー出力ToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.ファイルコピー出力ToolStripMenuItem.Text = "データファイルコピー出力"
        '
        'データファイル範囲出力ToolStripMenuItem1
        '
        Me.データファイル範囲出力ToolStripMenuItem1.Name = "データファイル範囲出力ToolStripMenuItem1"
        Me.データファイル範囲出力ToolStripMenuItem1.Size = New System.Drawing.Size(182, 22)
        Me.データファイル範囲出力ToolStripMenuItem1.Text = "データファイル範囲出力"
        '
        'データファイル全出力ToolStripMenuItem1
        '
        Me.データファイル全出力ToolStripMenuItem1.Name = "データファイル全出力ToolStripMenuItem1"
        Me.データファイル全出力ToolStripMenuItem1.Size = New System.Drawing.Size(182, 22)
        Me.データファイル全出力ToolStripMenuItem1.Text = "データファイル全出力"
        '
        'データ検索ToolStripMenuItem
        '
        Me.データ検索ToolStripMenuItem.Name = "データ検索ToolStripMenuItem"
        Me.データ検索ToolStripMenuItem.Size = New System.Drawing.Size(93, 23)
        Me.データ検索ToolStripMenuItem.Text = "　データ検索　"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowDrop = True
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Control
        Me.DataGridView1.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(209, Byte), Integer))
        dataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle1
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TitleName, Me.FullPathFileName, Me.LastUsedDay, Me.EntryDay, Me.MarkOnOff})
        dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle2.BackColor = System.Drawing.Color.PaleGreen
        dataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        dataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        dataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = dataGridViewCellStyle2
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.EnableHeadersVisualStyles = False
        Me.DataGridView1.Location = New System.Drawing.Point(12, 30)
        Me.DataGridView1.Name = "DataGridView1"
        dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(209, Byte), Integer))
        dataGridViewCellStyle3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        dataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        dataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = dataGridViewCellStyle3
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidth = 20
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        dataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        dataGridViewCellStyle4.ForeColor = System.Drawing.Color.Black
        dataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.Blue
        dataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.White
        Me.DataGridView1.RowsDefaultCellStyle = dataGridViewCellStyle4
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(826, 326)
        Me.DataGridView1.TabIndex = 1
        '
        'TitleName
        '
        Me.TitleName.HeaderText = "TitleName(Remarks)"
        Me.TitleName.Name = "TitleName"
        Me.TitleName.Width = 200
        '
        'FullPathFileName
        '
        Me.FullPathFileName.HeaderText = "FullPathFileName(File,URL,*.Exe)"
        Me.FullPathFileName.Name = "FullPathFileName"
        Me.FullPathFileName.Width = 400
        '
        'LastUsedDay
        '
        dataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.LastUsedDay.DefaultCellStyle = dataGridViewCellStyle5
        Me.LastUsedDay.HeaderText = "LastUsedDay"
        Me.LastUsedDay.Name = "LastUsedDay"
        Me.LastUsedDay.ReadOnly = True
        Me.LastUsedDay.Width = 115
        '
        'EntryDay
        '
        dataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.EntryDay.DefaultCellStyle = dataGridViewCellStyle6
        Me.EntryDay.HeaderText = "EntryDay"
        Me.EntryDay.Name = "EntryDay"
        Me.EntryDay.ReadOnly = True
        Me.EntryDay.Width = 125
        '
        'MarkOnOff
        '
        Me.MarkOnOff.HeaderText = "MarkOnOff"
        Me.MarkOnOff.MinimumWidth = 2
        Me.MarkOnOff.Name = "MarkOnOff"
        Me.MarkOnOff.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.MarkOnOff.Width = 2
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
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(16, 361)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Visible = False
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("ＭＳ 明朝", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 16
        Me.ListBox1.Location = New System.Drawing.Point(162, 25)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(183, 164)
        Me.ListBox1.TabIndex = 3
        Me.ListBox1.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.ComboBox1)
        Me.Panel1.Controls.Add(Me.RadioButton2)
        Me.Panel1.Controls.Add(Me.RadioButton1)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.ListBox2)
        Me.Panel1.Location = New System.Drawing.Point(493, 72)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(325, 145)
        Me.Panel1.TabIndex = 4
        Me.Panel1.Visible = False
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(158, 80)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(156, 20)
        Me.ComboBox1.TabIndex = 7
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(158, 35)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(113, 16)
        Me.RadioButton2.TabIndex = 6
        Me.RadioButton2.Text = "FullPathFileName"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(158, 13)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(46, 16)
        Me.RadioButton1.TabIndex = 5
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Title"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(252, 109)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(62, 27)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Button1.Location = New System.Drawing.Point(156, 109)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(82, 27)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "検索スタート"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(156, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "検索文字列"
        '
        'ListBox2
        '
        Me.ListBox2.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.Location = New System.Drawing.Point(3, 3)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(147, 134)
        Me.ListBox2.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Brown
        Me.GroupBox1.Controls.Add(Me.ListBox3)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox1.Location = New System.Drawing.Point(288, 91)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(1)
        Me.GroupBox1.Size = New System.Drawing.Size(185, 182)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Visible = False
        '
        'ListBox3
        '
        Me.ListBox3.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox3.FormattingEnabled = True
        Me.ListBox3.ItemHeight = 15
        Me.ListBox3.Location = New System.Drawing.Point(4, 25)
        Me.ListBox3.Margin = New System.Windows.Forms.Padding(1)
        Me.ListBox3.Name = "ListBox3"
        Me.ListBox3.Size = New System.Drawing.Size(177, 154)
        Me.ListBox3.TabIndex = 1
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(4, 2)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(1)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(177, 22)
        Me.TextBox1.TabIndex = 0
        '
        'DataFileStock
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(845, 386)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimizeBox = False
        Me.Name = "DataFileStock"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DataFileStocker"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents フルパスファイルデータ入力ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 直接追加入力ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents エクスプローラから追加入力ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 最近使ったファイルから追加入力ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 起動ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 編修ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents セル編修ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 挿入ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ファイル操作ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ファイル名出力ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ファイルコピー出力ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ファイル名範囲出力ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ファイル名全出力ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents データファイル範囲出力ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents データファイル全出力ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Process1 As System.Diagnostics.Process
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents グループ名登録ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents グループ名編集ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 新グループの登録ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents グループ名表示順変更ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents レコード行データコピーToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents レコード行データ貼り付けToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents レコード行データ追加貼り付けToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents データ検索ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 他グループへの移動ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents レコード行追加CtrlSpaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TitleName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FullPathFileName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LastUsedDay As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EntryDay As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MarkOnOff As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents グループの削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class

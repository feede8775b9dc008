<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class PerProjectCheck
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Button24 As System.Windows.Forms.Button
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents メモ帳ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataFileStockerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 進捗状況表示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Process1 As System.Diagnostics.Process
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.メモ帳ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataFileStockerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.進捗状況表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.関連画像登録ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.環境設定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.PJNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.実施日 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Projects = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PJIndex = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Dim PJSerialNumber As New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.作業予定日 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.作業内容 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.処理日 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SerialNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MarkOnOff = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupSelectList = New System.Windows.Forms.ListBox()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Process1 = New System.Diagnostics.Process()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.メモ帳ToolStripMenuItem, Me.DataFileStockerToolStripMenuItem, Me.ToolStripMenuItem1, Me.進捗状況表示ToolStripMenuItem, Me.関連画像登録ToolStripMenuItem, Me.環境設定ToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(996, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.メモ帳ToolStripMenuItem.Name = "メモ帳ToolStripMenuItem"
        Me.メモ帳ToolStripMenuItem.Text = "メモ帳"
        Me.DataFileStockerToolStripMenuItem.Name = "DataFileStockerToolStripMenuItem"
        Me.DataFileStockerToolStripMenuItem.Text = "DataFileStocker"
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Text = "表示グループの指定"
        Me.進捗状況表示ToolStripMenuItem.Name = "進捗状況表示ToolStripMenuItem"
        Me.進捗状況表示ToolStripMenuItem.Text = "進捗状況表示"
        Me.関連画像登録ToolStripMenuItem.Name = "関連画像登録ToolStripMenuItem"
        Me.関連画像登録ToolStripMenuItem.Text = "関連画像登録"
        Me.環境設定ToolStripMenuItem.Name = "環境設定ToolStripMenuItem"
        Me.環境設定ToolStripMenuItem.Text = "環境設定"
        '
        'Label8 (プロジェクト名と実施日)
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(10, 30)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 14)
        Me.Label8.TabIndex = 1
        '
        'Label18 (表示グループ)
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(420, 32)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(56, 12)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = "All Group"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(560, 27)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(80, 23)
        Me.Button6.TabIndex = 3
        Me.Button6.Text = "カレンダー"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(644, 27)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(80, 23)
        Me.Button13.TabIndex = 4
        Me.Button13.Text = "年間計画"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(728, 27)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(80, 23)
        Me.Button14.TabIndex = 5
        Me.Button14.Text = "過去年参照"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button24
        '
        Me.Button24.Location = New System.Drawing.Point(812, 27)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(80, 23)
        Me.Button24.TabIndex = 6
        Me.Button24.Text = "関連画像"
        Me.Button24.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(896, 27)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(80, 23)
        Me.Button4.TabIndex = 7
        Me.Button4.Text = "終了"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label3 (操作説明)
        '
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(106, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(800, 26)
        Me.Label3.TabIndex = 8
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(103, 82)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(80, 23)
        Me.Button11.TabIndex = 9
        Me.Button11.Text = "NearToday"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DateTimePicker1.Location = New System.Drawing.Point(10, 82)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(88, 19)
        Me.DateTimePicker1.TabIndex = 10
        '
        'DataGridView1 (プロジェクト一覧)
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PJNo, Me.実施日, Me.Projects, Me.PJIndex, PJSerialNumber})
        Me.DataGridView1.EnableHeadersVisualStyles = False
        Me.DataGridView1.Location = New System.Drawing.Point(10, 108)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(330, 430)
        Me.DataGridView1.TabIndex = 11
        Me.PJNo.HeaderText = "No"
        Me.PJNo.Name = "PJNo"
        Me.PJNo.ReadOnly = True
        Me.PJNo.Width = 40
        Me.実施日.HeaderText = "実施日"
        Me.実施日.Name = "実施日"
        Me.実施日.ReadOnly = True
        Me.実施日.Width = 80
        Me.Projects.HeaderText = "プロジェクト名"
        Me.Projects.Name = "Projects"
        Me.Projects.ReadOnly = True
        Me.Projects.Width = 190
        Me.PJIndex.HeaderText = "PJIndex"
        Me.PJIndex.Name = "PJIndex"
        Me.PJIndex.ReadOnly = True
        Me.PJIndex.Visible = False
        PJSerialNumber.HeaderText = "SerialNumber"
        PJSerialNumber.Name = "SerialNumber"
        PJSerialNumber.ReadOnly = True
        PJSerialNumber.Visible = False
        '
        'DataGridView2 (プロジェクトの作業)
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.作業予定日, Me.作業内容, Me.処理日, Me.SerialNumber, Me.MarkOnOff})
        Me.DataGridView2.EnableHeadersVisualStyles = False
        Me.DataGridView2.Location = New System.Drawing.Point(350, 108)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.RowHeadersVisible = False
        Me.DataGridView2.RowTemplate.Height = 21
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView2.Size = New System.Drawing.Size(630, 190)
        Me.DataGridView2.TabIndex = 12
        Me.作業予定日.HeaderText = "作業予定日"
        Me.作業予定日.Name = "作業予定日"
        Me.作業予定日.ReadOnly = True
        Me.作業予定日.Width = 90
        Me.作業内容.HeaderText = "作業内容"
        Me.作業内容.Name = "作業内容"
        Me.作業内容.ReadOnly = True
        Me.作業内容.Width = 440
        Me.処理日.HeaderText = "処理日"
        Me.処理日.Name = "処理日"
        Me.処理日.ReadOnly = True
        Me.処理日.Width = 100
        Me.SerialNumber.HeaderText = "SerialNumber"
        Me.SerialNumber.Name = "SerialNumber"
        Me.SerialNumber.ReadOnly = True
        Me.SerialNumber.Visible = False
        Me.MarkOnOff.HeaderText = "MarkOnOff"
        Me.MarkOnOff.Name = "MarkOnOff"
        Me.MarkOnOff.ReadOnly = True
        Me.MarkOnOff.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(350, 302)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "備考"
        '
        'TextBox1 (備考)
        '
        Me.TextBox1.Location = New System.Drawing.Point(350, 317)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(630, 50)
        Me.TextBox1.TabIndex = 14
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(350, 372)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(200, 12)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "関連ファイル（ダブルクリックで起動）"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(600, 368)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(60, 20)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "起動"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'ListBox1 (関連ファイル)
        '
        Me.ListBox1.AllowDrop = True
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.HorizontalScrollbar = True
        Me.ListBox1.IntegralHeight = False
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(350, 390)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBox1.Size = New System.Drawing.Size(630, 46)
        Me.ListBox1.TabIndex = 17
        '
        'GroupBox2 (選択した登録画像)
        '
        Me.GroupBox2.Controls.Add(Me.PictureBox1)
        Me.GroupBox2.Controls.Add(Me.TextBox3)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Location = New System.Drawing.Point(350, 440)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(630, 118)
        Me.GroupBox2.TabIndex = 18
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "登録画像"
        Me.GroupBox2.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(2, 10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(197, 105)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'TextBox3 (画像のメモ)
        '
        Me.TextBox3.Location = New System.Drawing.Point(203, 14)
        Me.TextBox3.Multiline = True
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(425, 56)
        Me.TextBox3.TabIndex = 1
        '
        'Label4 (撮影日時)
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(203, 76)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(0, 12)
        Me.Label4.TabIndex = 2
        '
        'Label5 (登録ファイル名)
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(203, 96)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(0, 12)
        Me.Label5.TabIndex = 3
        '
        'Label6 (縮小モード)
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(440, 76)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(0, 12)
        Me.Label6.TabIndex = 4
        '
        'Label7 (FileSize)
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(440, 96)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(0, 12)
        Me.Label7.TabIndex = 5
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 543)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(170, 12)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "登録画像（クリックで画像情報表示）　登録数:"
        '
        'Label11 (登録画像数)
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(290, 543)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(11, 12)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "0"
        '
        'Button3 (前の画像)
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button3.Location = New System.Drawing.Point(6, 570)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(30, 40)
        Me.Button3.TabIndex = 21
        Me.Button3.Text = "<"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'Button2 (次の画像)
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(950, 570)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(30, 40)
        Me.Button2.TabIndex = 22
        Me.Button2.Text = ">"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'PictureBox2 (サムネイル欄)
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Location = New System.Drawing.Point(40, 559)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(900, 64)
        Me.PictureBox2.TabIndex = 23
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'PictureBox3 (拡大表示)
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Black
        Me.PictureBox3.Location = New System.Drawing.Point(75, 0)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(850, 600)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 24
        Me.PictureBox3.TabStop = False
        Me.PictureBox3.Visible = False
        '
        'TextBox2 (セル直接編集)
        '
        Me.TextBox2.Location = New System.Drawing.Point(350, 108)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(100, 19)
        Me.TextBox2.TabIndex = 25
        Me.TextBox2.Visible = False
        '
        'GroupBox1 (処理日の入力)
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Honeydew
        Me.GroupBox1.Controls.Add(Me.Button8)
        Me.GroupBox1.Controls.Add(Me.Button9)
        Me.GroupBox1.Controls.Add(Me.Button18)
        Me.GroupBox1.Controls.Add(Me.Button10)
        Me.GroupBox1.Location = New System.Drawing.Point(640, 130)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(130, 132)
        Me.GroupBox1.TabIndex = 26
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "処理日"
        Me.GroupBox1.Visible = False
        Me.Button8.Location = New System.Drawing.Point(8, 18)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(114, 23)
        Me.Button8.TabIndex = 0
        Me.Button8.Text = "本日処理済"
        Me.Button8.UseVisualStyleBackColor = True
        Me.Button9.Location = New System.Drawing.Point(8, 45)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(114, 23)
        Me.Button9.TabIndex = 1
        Me.Button9.Text = "カレンダーから指定"
        Me.Button9.UseVisualStyleBackColor = True
        Me.Button18.Location = New System.Drawing.Point(8, 72)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(114, 23)
        Me.Button18.TabIndex = 2
        Me.Button18.Text = "処理日クリア"
        Me.Button18.UseVisualStyleBackColor = True
        Me.Button10.Location = New System.Drawing.Point(8, 99)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(114, 23)
        Me.Button10.TabIndex = 3
        Me.Button10.Text = "キャンセル"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Panel2 (表示グループの指定)
        '
        Me.Panel2.BackColor = System.Drawing.Color.Honeydew
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.GroupSelectList)
        Me.Panel2.Controls.Add(Me.Button25)
        Me.Panel2.Controls.Add(Me.Button5)
        Me.Panel2.Controls.Add(Me.CheckBox1)
        Me.Panel2.Location = New System.Drawing.Point(10, 108)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(330, 90)
        Me.Panel2.TabIndex = 27
        Me.Panel2.Visible = False
        Me.GroupSelectList.IntegralHeight = False
        Me.GroupSelectList.ItemHeight = 12
        Me.GroupSelectList.Location = New System.Drawing.Point(0, 0)
        Me.GroupSelectList.Name = "GroupSelectList"
        Me.GroupSelectList.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.GroupSelectList.Size = New System.Drawing.Size(150, 88)
        Me.GroupSelectList.TabIndex = 0
        Me.Button25.Location = New System.Drawing.Point(158, 3)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(80, 23)
        Me.Button25.TabIndex = 1
        Me.Button25.Text = "表示"
        Me.Button25.UseVisualStyleBackColor = True
        Me.Button5.Location = New System.Drawing.Point(242, 3)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(80, 23)
        Me.Button5.TabIndex = 2
        Me.Button5.Text = "閉じる"
        Me.Button5.UseVisualStyleBackColor = True
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(158, 31)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(160, 16)
        Me.CheckBox1.TabIndex = 3
        Me.CheckBox1.Text = "この選択を記録する"
        Me.CheckBox1.UseVisualStyleBackColor = True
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
        'PerProjectCheck
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(996, 646)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DataGridView2)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button24)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = False
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "PerProjectCheck"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "PJごとWorkCheck"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class

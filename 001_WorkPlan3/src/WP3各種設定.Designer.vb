<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WP3各種設定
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Process1 = New System.Diagnostics.Process()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.NumericUpDown4 = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.RadioButton8 = New System.Windows.Forms.RadioButton()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TreeView2 = New System.Windows.Forms.TreeView()
        Me.ListView2 = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.文字色 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.ListBox3 = New System.Windows.Forms.ListBox()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.TreeView3 = New System.Windows.Forms.TreeView()
        Me.ListView3 = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.CheckBox12 = New System.Windows.Forms.CheckBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.RadioButton9 = New System.Windows.Forms.RadioButton()
        Me.RadioButton10 = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.RadioButton17 = New System.Windows.Forms.RadioButton()
        Me.RadioButton18 = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RadioButton15 = New System.Windows.Forms.RadioButton()
        Me.RadioButton16 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioButton11 = New System.Windows.Forms.RadioButton()
        Me.RadioButton12 = New System.Windows.Forms.RadioButton()
        Me.RadioButton13 = New System.Windows.Forms.RadioButton()
        Me.RadioButton14 = New System.Windows.Forms.RadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.RadioButton19 = New System.Windows.Forms.RadioButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.NumericUpDown3 = New System.Windows.Forms.NumericUpDown()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.NumericUpDown5 = New System.Windows.Forms.NumericUpDown()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.CheckBox9 = New System.Windows.Forms.CheckBox()
        Me.CheckBox10 = New System.Windows.Forms.CheckBox()
        Me.CheckBox13 = New System.Windows.Forms.CheckBox()
        Me.CheckBox11 = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        '
        'ColorDialog1
        '
        '
        'FontDialog1
        '
        '
        'OpenFileDialog1
        '
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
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
        'TabControl1
        '
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Size = New System.Drawing.Size(804, 536)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        '
        'TabPage1
        '
        Me.TabPage1.Text = "ファイル指定"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.UseVisualStyleBackColor = True
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Controls.Add(Me.RadioButton1)
        Me.TabPage1.Controls.Add(Me.TextBox1)
        Me.TabPage1.Controls.Add(Me.Label25)
        Me.TabPage1.Controls.Add(Me.RadioButton2)
        Me.TabPage1.Controls.Add(Me.TextBox2)
        Me.TabPage1.Controls.Add(Me.Label26)
        Me.TabPage1.Controls.Add(Me.RadioButton4)
        Me.TabPage1.Controls.Add(Me.TextBox4)
        Me.TabPage1.Controls.Add(Me.Label27)
        Me.TabPage1.Controls.Add(Me.Button12)
        Me.TabPage1.Controls.Add(Me.TreeView1)
        Me.TabPage1.Controls.Add(Me.ListView1)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        '
        'TabPage2
        '
        Me.TabPage2.Text = "起動画像"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.UseVisualStyleBackColor = True
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.TreeView2)
        Me.TabPage2.Controls.Add(Me.ListView2)
        Me.TabPage2.Controls.Add(Me.PictureBox1)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.Button6)
        '
        'TabPage3
        '
        Me.TabPage3.Text = "表示設定"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.UseVisualStyleBackColor = True
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Controls.Add(Me.Label1)
        Me.TabPage3.Controls.Add(Me.DataGridView2)
        Me.TabPage3.Controls.Add(Me.Label2)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Controls.Add(Me.Label18)
        Me.TabPage3.Controls.Add(Me.NumericUpDown1)
        Me.TabPage3.Controls.Add(Me.Label20)
        Me.TabPage3.Controls.Add(Me.NumericUpDown2)
        Me.TabPage3.Controls.Add(Me.Label23)
        Me.TabPage3.Controls.Add(Me.CheckBox1)
        Me.TabPage3.Controls.Add(Me.DataGridView3)
        Me.TabPage3.Controls.Add(Me.Label17)
        Me.TabPage3.Controls.Add(Me.ListBox3)
        Me.TabPage3.Controls.Add(Me.Button10)
        Me.TabPage3.Controls.Add(Me.Label6)
        Me.TabPage3.Controls.Add(Me.Button4)
        '
        'TabPage4
        '
        Me.TabPage4.Text = "プロジェクト毎設定"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.UseVisualStyleBackColor = True
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Controls.Add(Me.CheckBox3)
        Me.TabPage4.Controls.Add(Me.DataGridView1)
        Me.TabPage4.Controls.Add(Me.Button5)
        Me.TabPage4.Controls.Add(Me.CheckBox2)
        Me.TabPage4.Controls.Add(Me.Label19)
        Me.TabPage4.Controls.Add(Me.Label21)
        Me.TabPage4.Controls.Add(Me.Label28)
        Me.TabPage4.Controls.Add(Me.Label29)
        '
        'TabPage7
        '
        Me.TabPage7.Text = "よく使うApp"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.UseVisualStyleBackColor = True
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Controls.Add(Me.RadioButton5)
        Me.TabPage7.Controls.Add(Me.TreeView3)
        Me.TabPage7.Controls.Add(Me.ListView3)
        Me.TabPage7.Controls.Add(Me.Label24)
        Me.TabPage7.Controls.Add(Me.TextBox5)
        Me.TabPage7.Controls.Add(Me.ListBox1)
        Me.TabPage7.Controls.Add(Me.Label14)
        '
        'TabPage5
        '
        Me.TabPage5.Text = "その他"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.UseVisualStyleBackColor = True
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Controls.Add(Me.CheckBox4)
        Me.TabPage5.Controls.Add(Me.Label9)
        Me.TabPage5.Controls.Add(Me.TextBox3)
        Me.TabPage5.Controls.Add(Me.Button7)
        Me.TabPage5.Controls.Add(Me.Button8)
        Me.TabPage5.Controls.Add(Me.CheckBox12)
        Me.TabPage5.Controls.Add(Me.Label22)
        Me.TabPage5.Controls.Add(Me.TextBox6)
        Me.TabPage5.Controls.Add(Me.Button11)
        Me.TabPage5.Controls.Add(Me.Button9)
        Me.TabPage5.Controls.Add(Me.Panel1)
        Me.TabPage5.Controls.Add(Me.GroupBox3)
        Me.TabPage5.Controls.Add(Me.GroupBox2)
        Me.TabPage5.Controls.Add(Me.GroupBox5)
        Me.TabPage5.Controls.Add(Me.Label11)
        Me.TabPage5.Controls.Add(Me.NumericUpDown3)
        Me.TabPage5.Controls.Add(Me.Label12)
        Me.TabPage5.Controls.Add(Me.Label15)
        Me.TabPage5.Controls.Add(Me.NumericUpDown5)
        Me.TabPage5.Controls.Add(Me.Label16)
        Me.TabPage5.Controls.Add(Me.CheckBox5)
        Me.TabPage5.Controls.Add(Me.CheckBox7)
        Me.TabPage5.Controls.Add(Me.CheckBox8)
        Me.TabPage5.Controls.Add(Me.CheckBox9)
        Me.TabPage5.Controls.Add(Me.CheckBox10)
        Me.TabPage5.Controls.Add(Me.CheckBox13)
        Me.TabPage5.Controls.Add(Me.CheckBox11)
        '
        'RadioButton1
        '
        Me.RadioButton1.Text = "プロジェクトデータファイル"
        Me.RadioButton1.Location = New System.Drawing.Point(10, 10)
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Name = "RadioButton1"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(200, 8)
        Me.TextBox1.Size = New System.Drawing.Size(580, 19)
        Me.TextBox1.Name = "TextBox1"
        '
        'Label25
        '
        Me.Label25.Text = "Primary: "
        Me.Label25.Location = New System.Drawing.Point(200, 30)
        Me.Label25.AutoSize = True
        Me.Label25.ForeColor = System.Drawing.Color.DimGray
        Me.Label25.Name = "Label25"
        '
        'RadioButton2
        '
        Me.RadioButton2.Text = "メモファイル"
        Me.RadioButton2.Location = New System.Drawing.Point(10, 55)
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Name = "RadioButton2"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(200, 53)
        Me.TextBox2.Size = New System.Drawing.Size(580, 19)
        Me.TextBox2.Name = "TextBox2"
        '
        'Label26
        '
        Me.Label26.Text = "Primary: "
        Me.Label26.Location = New System.Drawing.Point(200, 75)
        Me.Label26.AutoSize = True
        Me.Label26.ForeColor = System.Drawing.Color.DimGray
        Me.Label26.Name = "Label26"
        '
        'RadioButton4
        '
        Me.RadioButton4.Text = "バックアップフォルダ"
        Me.RadioButton4.Location = New System.Drawing.Point(10, 100)
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Name = "RadioButton4"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(200, 98)
        Me.TextBox4.Size = New System.Drawing.Size(580, 19)
        Me.TextBox4.Name = "TextBox4"
        '
        'Label27
        '
        Me.Label27.Text = "Primary: "
        Me.Label27.Location = New System.Drawing.Point(200, 120)
        Me.Label27.AutoSize = True
        Me.Label27.ForeColor = System.Drawing.Color.DimGray
        Me.Label27.Name = "Label27"
        '
        'Button12
        '
        Me.Button12.Text = "Primaryに戻す"
        Me.Button12.Location = New System.Drawing.Point(10, 124)
        Me.Button12.Size = New System.Drawing.Size(120, 23)
        Me.Button12.UseVisualStyleBackColor = True
        Me.Button12.Name = "Button12"
        '
        'TreeView1
        '
        Me.TreeView1.Location = New System.Drawing.Point(10, 150)
        Me.TreeView1.Size = New System.Drawing.Size(380, 295)
        Me.TreeView1.ImageIndex = 0
        Me.TreeView1.SelectedImageIndex = 1
        Me.TreeView1.ImageList = Me.ImageList1
        Me.TreeView1.HideSelection = False
        Me.TreeView1.Name = "TreeView1"
        '
        'ListView1
        '
        Me.ListView1.Location = New System.Drawing.Point(400, 150)
        Me.ListView1.Size = New System.Drawing.Size(380, 295)
        Me.ListView1.View = System.Windows.Forms.View.List
        Me.ListView1.FullRowSelect = True
        Me.ListView1.MultiSelect = False
        Me.ListView1.HideSelection = False
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.ListView1.Name = "ListView1"
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "ファイル名"
        Me.ColumnHeader1.Width = 350
        '
        'GroupBox1
        '
        Me.GroupBox1.Text = "定期自動バックアップ（終了時）"
        Me.GroupBox1.Location = New System.Drawing.Point(10, 450)
        Me.GroupBox1.Size = New System.Drawing.Size(770, 52)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Controls.Add(Me.CheckBox6)
        Me.GroupBox1.Controls.Add(Me.RadioButton3)
        Me.GroupBox1.Controls.Add(Me.RadioButton7)
        Me.GroupBox1.Controls.Add(Me.NumericUpDown4)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.RadioButton8)
        '
        'CheckBox6
        '
        Me.CheckBox6.Text = "自動バックアップする"
        Me.CheckBox6.Location = New System.Drawing.Point(12, 22)
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Name = "CheckBox6"
        '
        'RadioButton3
        '
        Me.RadioButton3.Text = "終了時毎回"
        Me.RadioButton3.Location = New System.Drawing.Point(180, 22)
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Name = "RadioButton3"
        '
        'RadioButton7
        '
        Me.RadioButton7.Text = "指定曜日"
        Me.RadioButton7.Location = New System.Drawing.Point(290, 22)
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Name = "RadioButton7"
        '
        'NumericUpDown4
        '
        Me.NumericUpDown4.Location = New System.Drawing.Point(380, 20)
        Me.NumericUpDown4.Size = New System.Drawing.Size(40, 19)
        Me.NumericUpDown4.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown4.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.NumericUpDown4.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown4.Visible = False
        Me.NumericUpDown4.Name = "NumericUpDown4"
        '
        'Label4
        '
        Me.Label4.Text = "日"
        Me.Label4.Location = New System.Drawing.Point(425, 24)
        Me.Label4.AutoSize = True
        Me.Label4.Visible = False
        Me.Label4.Name = "Label4"
        '
        'RadioButton8
        '
        Me.RadioButton8.Text = "月末"
        Me.RadioButton8.Location = New System.Drawing.Point(470, 22)
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Name = "RadioButton8"
        '
        'Label10
        '
        Me.Label10.Text = "起動時に表示する画像（bmp, jpg）を選択してください。　画像のパスをダブルクリックすると「指定なし」になります。"
        Me.Label10.Location = New System.Drawing.Point(10, 8)
        Me.Label10.AutoSize = True
        Me.Label10.Name = "Label10"
        '
        'TreeView2
        '
        Me.TreeView2.Location = New System.Drawing.Point(10, 30)
        Me.TreeView2.Size = New System.Drawing.Size(250, 440)
        Me.TreeView2.ImageIndex = 0
        Me.TreeView2.SelectedImageIndex = 1
        Me.TreeView2.ImageList = Me.ImageList1
        Me.TreeView2.HideSelection = False
        Me.TreeView2.Name = "TreeView2"
        '
        'ListView2
        '
        Me.ListView2.Location = New System.Drawing.Point(270, 30)
        Me.ListView2.Size = New System.Drawing.Size(200, 440)
        Me.ListView2.View = System.Windows.Forms.View.List
        Me.ListView2.FullRowSelect = True
        Me.ListView2.MultiSelect = False
        Me.ListView2.HideSelection = False
        Me.ListView2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3})
        Me.ListView2.Name = "ListView2"
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "ファイル名"
        Me.ColumnHeader3.Width = 180
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(480, 30)
        Me.PictureBox1.Size = New System.Drawing.Size(300, 300)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Name = "PictureBox1"
        '
        'Label8
        '
        Me.Label8.Text = "指定なし"
        Me.Label8.Location = New System.Drawing.Point(480, 340)
        Me.Label8.Size = New System.Drawing.Size(300, 40)
        Me.Label8.Name = "Label8"
        '
        'Button6
        '
        Me.Button6.Text = "元の画像に戻す"
        Me.Button6.Location = New System.Drawing.Point(480, 390)
        Me.Button6.Size = New System.Drawing.Size(120, 23)
        Me.Button6.Visible = False
        Me.Button6.UseVisualStyleBackColor = True
        Me.Button6.Name = "Button6"
        '
        'Label1
        '
        Me.Label1.Text = "表示モード毎のフォントと文字色（セルをダブルクリック）"
        Me.Label1.Location = New System.Drawing.Point(10, 8)
        Me.Label1.AutoSize = True
        Me.Label1.Name = "Label1"
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.RowHeadersWidth = 24
        Me.DataGridView2.Location = New System.Drawing.Point(10, 26)
        Me.DataGridView2.Size = New System.Drawing.Size(560, 150)
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column9, Me.Column6, Me.Column7, Me.文字色, Me.Column5})
        Me.DataGridView2.Name = "DataGridView2"
        '
        'Column9
        '
        Me.Column9.HeaderText = "表示モード"
        Me.Column9.Width = 160
        Me.Column9.ReadOnly = True
        '
        'Column6
        '
        Me.Column6.HeaderText = "フォント名"
        Me.Column6.Width = 140
        Me.Column6.ReadOnly = True
        '
        'Column7
        '
        Me.Column7.HeaderText = "サイズ"
        Me.Column7.Width = 50
        Me.Column7.ReadOnly = True
        '
        '文字色
        '
        Me.文字色.HeaderText = "文字色"
        Me.文字色.Width = 60
        Me.文字色.ReadOnly = True
        '
        'Column5
        '
        Me.Column5.HeaderText = "スタイル"
        Me.Column5.Width = 80
        Me.Column5.ReadOnly = True
        '
        'Label2
        '
        Me.Label2.Text = "PJ行背景色１"
        Me.Label2.Location = New System.Drawing.Point(590, 30)
        Me.Label2.Size = New System.Drawing.Size(190, 22)
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        Me.Label3.Text = "PJ行背景色２"
        Me.Label3.Location = New System.Drawing.Point(590, 58)
        Me.Label3.Size = New System.Drawing.Size(190, 22)
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label3.Name = "Label3"
        '
        'Label5
        '
        Me.Label5.Text = "↑ダブルクリックで色指定"
        Me.Label5.Location = New System.Drawing.Point(590, 84)
        Me.Label5.AutoSize = True
        Me.Label5.Name = "Label5"
        '
        'Label18
        '
        Me.Label18.Text = "当面の仕事表示"
        Me.Label18.Location = New System.Drawing.Point(590, 115)
        Me.Label18.AutoSize = True
        Me.Label18.Name = "Label18"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(590, 135)
        Me.NumericUpDown1.Size = New System.Drawing.Size(50, 19)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {365, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        '
        'Label20
        '
        Me.Label20.Text = "日前～"
        Me.Label20.Location = New System.Drawing.Point(642, 138)
        Me.Label20.AutoSize = True
        Me.Label20.Name = "Label20"
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.Location = New System.Drawing.Point(690, 135)
        Me.NumericUpDown2.Size = New System.Drawing.Size(50, 19)
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {365, 0, 0, 0})
        Me.NumericUpDown2.Name = "NumericUpDown2"
        '
        'Label23
        '
        Me.Label23.Text = "日後"
        Me.Label23.Location = New System.Drawing.Point(742, 138)
        Me.Label23.AutoSize = True
        Me.Label23.Name = "Label23"
        '
        'CheckBox1
        '
        Me.CheckBox1.Text = "グループ毎に実施日欄のタイトルを指定する"
        Me.CheckBox1.Location = New System.Drawing.Point(10, 190)
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Name = "CheckBox1"
        '
        'DataGridView3
        '
        Me.DataGridView3.AllowUserToAddRows = False
        Me.DataGridView3.AllowUserToDeleteRows = False
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.RowHeadersWidth = 24
        Me.DataGridView3.Location = New System.Drawing.Point(10, 212)
        Me.DataGridView3.Size = New System.Drawing.Size(360, 290)
        Me.DataGridView3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column10, Me.Column11})
        Me.DataGridView3.Name = "DataGridView3"
        '
        'Column10
        '
        Me.Column10.HeaderText = "グループ"
        Me.Column10.Width = 150
        Me.Column10.ReadOnly = True
        '
        'Column11
        '
        Me.Column11.HeaderText = "実施日欄のタイトル"
        Me.Column11.Width = 150
        '
        'Label17
        '
        Me.Label17.Text = "WorkCheck表のセル罫線"
        Me.Label17.Location = New System.Drawing.Point(390, 190)
        Me.Label17.AutoSize = True
        Me.Label17.Name = "Label17"
        '
        'ListBox3
        '
        Me.ListBox3.Location = New System.Drawing.Point(390, 212)
        Me.ListBox3.Size = New System.Drawing.Size(180, 150)
        Me.ListBox3.Items.AddRange(New Object() {"Single", "Raised", "Sunken", "None", "SingleVertical", "RaisedVertical", "SunkenVertical", "SingleHorizontal", "RaisedHorizontal", "SunkenHorizontal"})
        Me.ListBox3.Name = "ListBox3"
        '
        'Button10
        '
        Me.Button10.Text = "罫線の色"
        Me.Button10.Location = New System.Drawing.Point(390, 370)
        Me.Button10.Size = New System.Drawing.Size(100, 23)
        Me.Button10.UseVisualStyleBackColor = True
        Me.Button10.Name = "Button10"
        '
        'Label6
        '
        Me.Label6.Text = "メモのフォント"
        Me.Label6.Location = New System.Drawing.Point(590, 190)
        Me.Label6.Size = New System.Drawing.Size(190, 60)
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6.Name = "Label6"
        '
        'Button4
        '
        Me.Button4.Text = "メモのフォント指定"
        Me.Button4.Location = New System.Drawing.Point(590, 256)
        Me.Button4.Size = New System.Drawing.Size(140, 23)
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Name = "Button4"
        '
        'CheckBox3
        '
        Me.CheckBox3.Text = "プロジェクト毎にフォントと色を指定する（セルをダブルクリック）"
        Me.CheckBox3.Location = New System.Drawing.Point(10, 10)
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Name = "CheckBox3"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.RowHeadersWidth = 24
        Me.DataGridView1.Location = New System.Drawing.Point(10, 34)
        Me.DataGridView1.Size = New System.Drawing.Size(600, 420)
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column12})
        Me.DataGridView1.Name = "DataGridView1"
        '
        'Column1
        '
        Me.Column1.HeaderText = "プロジェクト"
        Me.Column1.Width = 220
        Me.Column1.ReadOnly = True
        '
        'Column2
        '
        Me.Column2.HeaderText = "フォント名"
        Me.Column2.Width = 140
        Me.Column2.ReadOnly = True
        '
        'Column3
        '
        Me.Column3.HeaderText = "サイズ"
        Me.Column3.Width = 50
        Me.Column3.ReadOnly = True
        '
        'Column4
        '
        Me.Column4.HeaderText = "文字色"
        Me.Column4.Width = 60
        Me.Column4.ReadOnly = True
        '
        'Column12
        '
        Me.Column12.HeaderText = "スタイル"
        Me.Column12.Width = 80
        Me.Column12.ReadOnly = True
        '
        'Button5
        '
        Me.Button5.Text = "選択行のフォント一括指定"
        Me.Button5.Location = New System.Drawing.Point(10, 462)
        Me.Button5.Size = New System.Drawing.Size(180, 23)
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Name = "Button5"
        '
        'CheckBox2
        '
        Me.CheckBox2.Text = "奇数月・偶数月で色分けする"
        Me.CheckBox2.Location = New System.Drawing.Point(625, 34)
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Name = "CheckBox2"
        '
        'Label19
        '
        Me.Label19.Text = "奇数月"
        Me.Label19.Location = New System.Drawing.Point(625, 62)
        Me.Label19.AutoSize = True
        Me.Label19.Name = "Label19"
        '
        'Label21
        '
        Me.Label21.Text = "ﾀﾞﾌﾞﾙｸﾘｯｸ"
        Me.Label21.Location = New System.Drawing.Point(680, 58)
        Me.Label21.Size = New System.Drawing.Size(100, 22)
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label21.Name = "Label21"
        '
        'Label28
        '
        Me.Label28.Text = "偶数月"
        Me.Label28.Location = New System.Drawing.Point(625, 90)
        Me.Label28.AutoSize = True
        Me.Label28.Name = "Label28"
        '
        'Label29
        '
        Me.Label29.Text = "ﾀﾞﾌﾞﾙｸﾘｯｸ"
        Me.Label29.Location = New System.Drawing.Point(680, 86)
        Me.Label29.Size = New System.Drawing.Size(100, 22)
        Me.Label29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label29.Name = "Label29"
        '
        'RadioButton5
        '
        Me.RadioButton5.Text = "よく使うアプリケーションの指定"
        Me.RadioButton5.Location = New System.Drawing.Point(10, 8)
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Name = "RadioButton5"
        '
        'TreeView3
        '
        Me.TreeView3.Location = New System.Drawing.Point(10, 34)
        Me.TreeView3.Size = New System.Drawing.Size(250, 440)
        Me.TreeView3.ImageIndex = 0
        Me.TreeView3.SelectedImageIndex = 1
        Me.TreeView3.ImageList = Me.ImageList1
        Me.TreeView3.HideSelection = False
        Me.TreeView3.Name = "TreeView3"
        '
        'ListView3
        '
        Me.ListView3.Location = New System.Drawing.Point(270, 34)
        Me.ListView3.Size = New System.Drawing.Size(250, 440)
        Me.ListView3.View = System.Windows.Forms.View.List
        Me.ListView3.FullRowSelect = True
        Me.ListView3.MultiSelect = False
        Me.ListView3.HideSelection = False
        Me.ListView3.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2})
        Me.ListView3.Name = "ListView3"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "ファイル名"
        Me.ColumnHeader2.Width = 230
        '
        'Label24
        '
        Me.Label24.Text = "Entry実行ファイル"
        Me.Label24.Location = New System.Drawing.Point(530, 16)
        Me.Label24.AutoSize = True
        Me.Label24.Name = "Label24"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(530, 34)
        Me.TextBox5.Size = New System.Drawing.Size(250, 19)
        Me.TextBox5.Visible = False
        Me.TextBox5.Name = "TextBox5"
        '
        'ListBox1
        '
        Me.ListBox1.Location = New System.Drawing.Point(530, 34)
        Me.ListBox1.Size = New System.Drawing.Size(250, 440)
        Me.ListBox1.AllowDrop = True
        Me.ListBox1.HorizontalScrollbar = True
        Me.ListBox1.Name = "ListBox1"
        '
        'Label14
        '
        Me.Label14.Text = "削除: Shift+Delete or Shift+右クリック　名前変更: 右クリック"
        Me.Label14.Location = New System.Drawing.Point(270, 480)
        Me.Label14.AutoSize = True
        Me.Label14.Name = "Label14"
        '
        'CheckBox4
        '
        Me.CheckBox4.Text = "WorkCheck画面の背景画像を指定する"
        Me.CheckBox4.Location = New System.Drawing.Point(10, 10)
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Name = "CheckBox4"
        '
        'Label9
        '
        Me.Label9.Text = "背景画像"
        Me.Label9.Location = New System.Drawing.Point(30, 36)
        Me.Label9.AutoSize = True
        Me.Label9.Visible = False
        Me.Label9.Name = "Label9"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(90, 33)
        Me.TextBox3.Size = New System.Drawing.Size(300, 19)
        Me.TextBox3.Visible = False
        Me.TextBox3.Name = "TextBox3"
        '
        'Button7
        '
        Me.Button7.Text = "画像選択"
        Me.Button7.Location = New System.Drawing.Point(90, 56)
        Me.Button7.Size = New System.Drawing.Size(90, 23)
        Me.Button7.Visible = False
        Me.Button7.UseVisualStyleBackColor = True
        Me.Button7.Name = "Button7"
        '
        'Button8
        '
        Me.Button8.Text = "初期値に戻す"
        Me.Button8.Location = New System.Drawing.Point(190, 56)
        Me.Button8.Size = New System.Drawing.Size(100, 23)
        Me.Button8.Visible = False
        Me.Button8.UseVisualStyleBackColor = True
        Me.Button8.Name = "Button8"
        '
        'CheckBox12
        '
        Me.CheckBox12.Text = "月毎Calendar画面の背景画像を指定する"
        Me.CheckBox12.Location = New System.Drawing.Point(10, 90)
        Me.CheckBox12.AutoSize = True
        Me.CheckBox12.Name = "CheckBox12"
        '
        'Label22
        '
        Me.Label22.Text = "背景画像"
        Me.Label22.Location = New System.Drawing.Point(30, 116)
        Me.Label22.AutoSize = True
        Me.Label22.Visible = False
        Me.Label22.Name = "Label22"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(90, 113)
        Me.TextBox6.Size = New System.Drawing.Size(300, 19)
        Me.TextBox6.Visible = False
        Me.TextBox6.Name = "TextBox6"
        '
        'Button11
        '
        Me.Button11.Text = "画像選択"
        Me.Button11.Location = New System.Drawing.Point(90, 136)
        Me.Button11.Size = New System.Drawing.Size(90, 23)
        Me.Button11.Visible = False
        Me.Button11.UseVisualStyleBackColor = True
        Me.Button11.Name = "Button11"
        '
        'Button9
        '
        Me.Button9.Text = "初期値に戻す"
        Me.Button9.Location = New System.Drawing.Point(190, 136)
        Me.Button9.Size = New System.Drawing.Size(100, 23)
        Me.Button9.Visible = False
        Me.Button9.UseVisualStyleBackColor = True
        Me.Button9.Name = "Button9"
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(10, 170)
        Me.Panel1.Size = New System.Drawing.Size(380, 80)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.RadioButton9)
        Me.Panel1.Controls.Add(Me.RadioButton10)
        Me.Panel1.Controls.Add(Me.GroupBox4)
        '
        'Label13
        '
        Me.Label13.Text = "カレンダー表示形式"
        Me.Label13.Location = New System.Drawing.Point(6, 6)
        Me.Label13.AutoSize = True
        Me.Label13.Name = "Label13"
        '
        'RadioButton9
        '
        Me.RadioButton9.Text = "Calendar"
        Me.RadioButton9.Location = New System.Drawing.Point(10, 28)
        Me.RadioButton9.AutoSize = True
        Me.RadioButton9.Name = "RadioButton9"
        '
        'RadioButton10
        '
        Me.RadioButton10.Text = "一覧"
        Me.RadioButton10.Location = New System.Drawing.Point(10, 52)
        Me.RadioButton10.AutoSize = True
        Me.RadioButton10.Name = "RadioButton10"
        '
        'GroupBox4
        '
        Me.GroupBox4.Text = "一覧形式"
        Me.GroupBox4.Location = New System.Drawing.Point(150, 4)
        Me.GroupBox4.Size = New System.Drawing.Size(220, 68)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Controls.Add(Me.RadioButton17)
        Me.GroupBox4.Controls.Add(Me.RadioButton18)
        '
        'RadioButton17
        '
        Me.RadioButton17.Text = "月毎表示"
        Me.RadioButton17.Location = New System.Drawing.Point(12, 20)
        Me.RadioButton17.AutoSize = True
        Me.RadioButton17.Name = "RadioButton17"
        '
        'RadioButton18
        '
        Me.RadioButton18.Text = "２週間表示"
        Me.RadioButton18.Location = New System.Drawing.Point(12, 42)
        Me.RadioButton18.AutoSize = True
        Me.RadioButton18.Name = "RadioButton18"
        '
        'GroupBox3
        '
        Me.GroupBox3.Text = "起動時の画面"
        Me.GroupBox3.Location = New System.Drawing.Point(10, 260)
        Me.GroupBox3.Size = New System.Drawing.Size(380, 70)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Controls.Add(Me.RadioButton15)
        Me.GroupBox3.Controls.Add(Me.RadioButton16)
        '
        'RadioButton15
        '
        Me.RadioButton15.Text = "WorkCheck画面で起動"
        Me.RadioButton15.Location = New System.Drawing.Point(12, 20)
        Me.RadioButton15.AutoSize = True
        Me.RadioButton15.Name = "RadioButton15"
        '
        'RadioButton16
        '
        Me.RadioButton16.Text = "プロジェクト毎Check画面で起動"
        Me.RadioButton16.Location = New System.Drawing.Point(12, 42)
        Me.RadioButton16.AutoSize = True
        Me.RadioButton16.Name = "RadioButton16"
        '
        'GroupBox2
        '
        Me.GroupBox2.Text = "WorkCheck画面起動時に開く画面"
        Me.GroupBox2.Location = New System.Drawing.Point(10, 336)
        Me.GroupBox2.Size = New System.Drawing.Size(380, 70)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Controls.Add(Me.RadioButton11)
        Me.GroupBox2.Controls.Add(Me.RadioButton12)
        Me.GroupBox2.Controls.Add(Me.RadioButton13)
        Me.GroupBox2.Controls.Add(Me.RadioButton14)
        '
        'RadioButton11
        '
        Me.RadioButton11.Text = "WorkCheckのみ"
        Me.RadioButton11.Location = New System.Drawing.Point(12, 20)
        Me.RadioButton11.AutoSize = True
        Me.RadioButton11.Name = "RadioButton11"
        '
        'RadioButton12
        '
        Me.RadioButton12.Text = "カレンダー"
        Me.RadioButton12.Location = New System.Drawing.Point(190, 20)
        Me.RadioButton12.AutoSize = True
        Me.RadioButton12.Name = "RadioButton12"
        '
        'RadioButton13
        '
        Me.RadioButton13.Text = "年間計画"
        Me.RadioButton13.Location = New System.Drawing.Point(12, 42)
        Me.RadioButton13.AutoSize = True
        Me.RadioButton13.Name = "RadioButton13"
        '
        'RadioButton14
        '
        Me.RadioButton14.Text = "過去年参照"
        Me.RadioButton14.Location = New System.Drawing.Point(190, 42)
        Me.RadioButton14.AutoSize = True
        Me.RadioButton14.Name = "RadioButton14"
        '
        'GroupBox5
        '
        Me.GroupBox5.Text = "起動時の表示行"
        Me.GroupBox5.Location = New System.Drawing.Point(10, 412)
        Me.GroupBox5.Size = New System.Drawing.Size(380, 48)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Controls.Add(Me.RadioButton6)
        Me.GroupBox5.Controls.Add(Me.RadioButton19)
        '
        'RadioButton6
        '
        Me.RadioButton6.Text = "今日に近い行"
        Me.RadioButton6.Location = New System.Drawing.Point(12, 20)
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Name = "RadioButton6"
        '
        'RadioButton19
        '
        Me.RadioButton19.Text = "前回終了時の行"
        Me.RadioButton19.Location = New System.Drawing.Point(190, 20)
        Me.RadioButton19.AutoSize = True
        Me.RadioButton19.Name = "RadioButton19"
        '
        'Label11
        '
        Me.Label11.Text = "実施日"
        Me.Label11.Location = New System.Drawing.Point(410, 12)
        Me.Label11.AutoSize = True
        Me.Label11.Name = "Label11"
        '
        'NumericUpDown3
        '
        Me.NumericUpDown3.Location = New System.Drawing.Point(460, 10)
        Me.NumericUpDown3.Size = New System.Drawing.Size(45, 19)
        Me.NumericUpDown3.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.NumericUpDown3.Name = "NumericUpDown3"
        '
        'Label12
        '
        Me.Label12.Text = "年前のデータから表示"
        Me.Label12.Location = New System.Drawing.Point(510, 12)
        Me.Label12.AutoSize = True
        Me.Label12.Name = "Label12"
        '
        'Label15
        '
        Me.Label15.Text = "プロジェクト関連画像のサムネイル表示"
        Me.Label15.Location = New System.Drawing.Point(410, 40)
        Me.Label15.AutoSize = True
        Me.Label15.Name = "Label15"
        '
        'NumericUpDown5
        '
        Me.NumericUpDown5.Location = New System.Drawing.Point(410, 58)
        Me.NumericUpDown5.Size = New System.Drawing.Size(45, 19)
        Me.NumericUpDown5.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown5.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown5.Value = New Decimal(New Integer() {3, 0, 0, 0})
        Me.NumericUpDown5.Name = "NumericUpDown5"
        '
        'Label16
        '
        Me.Label16.Text = "段"
        Me.Label16.Location = New System.Drawing.Point(460, 60)
        Me.Label16.AutoSize = True
        Me.Label16.Name = "Label16"
        '
        'CheckBox5
        '
        Me.CheckBox5.Text = "コピー追加時、作業予定日に * を付ける"
        Me.CheckBox5.Location = New System.Drawing.Point(410, 95)
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Name = "CheckBox5"
        '
        'CheckBox7
        '
        Me.CheckBox7.Text = "進捗状況を月別に表示する"
        Me.CheckBox7.Location = New System.Drawing.Point(410, 120)
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Name = "CheckBox7"
        '
        'CheckBox8
        '
        Me.CheckBox8.Text = "年間計画で複数行表示する"
        Me.CheckBox8.Location = New System.Drawing.Point(410, 145)
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Name = "CheckBox8"
        '
        'CheckBox9
        '
        Me.CheckBox9.Text = "過去年参照で複数行表示する"
        Me.CheckBox9.Location = New System.Drawing.Point(410, 170)
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.Name = "CheckBox9"
        '
        'CheckBox10
        '
        Me.CheckBox10.Text = "カレンダーに定型データを表示する"
        Me.CheckBox10.Location = New System.Drawing.Point(410, 195)
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.Name = "CheckBox10"
        '
        'CheckBox13
        '
        Me.CheckBox13.Text = "カレンダーに実施日を表示しない"
        Me.CheckBox13.Location = New System.Drawing.Point(410, 220)
        Me.CheckBox13.AutoSize = True
        Me.CheckBox13.Name = "CheckBox13"
        '
        'CheckBox11
        '
        Me.CheckBox11.Text = "WorkCheck表の列幅を自動調整する"
        Me.CheckBox11.Location = New System.Drawing.Point(410, 245)
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.Name = "CheckBox11"
        '
        'Label7
        '
        Me.Label7.Text = ""
        Me.Label7.Location = New System.Drawing.Point(10, 550)
        Me.Label7.Size = New System.Drawing.Size(540, 30)
        Me.Label7.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label7.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.Label7.Name = "Label7"
        '
        'Button3
        '
        Me.Button3.Text = "ヘルプ"
        Me.Button3.Location = New System.Drawing.Point(560, 556)
        Me.Button3.Size = New System.Drawing.Size(75, 25)
        Me.Button3.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Name = "Button3"
        '
        'Button1
        '
        Me.Button1.Text = "OK"
        Me.Button1.Location = New System.Drawing.Point(645, 556)
        Me.Button1.Size = New System.Drawing.Size(75, 25)
        Me.Button1.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Name = "Button1"
        '
        'Button2
        '
        Me.Button2.Text = "キャンセル"
        Me.Button2.Location = New System.Drawing.Point(730, 556)
        Me.Button2.Size = New System.Drawing.Size(80, 25)
        Me.Button2.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Name = "Button2"
        '
        'WP3各種設定
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(820, 590)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WP3各種設定"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "各種設定"
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents FontDialog1 As FontDialog
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents CheckBox3 As CheckBox
    Friend WithEvents Label29 As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents CheckBox2 As CheckBox
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents NumericUpDown2 As NumericUpDown
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents Label23 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents RadioButton4 As RadioButton
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents DataGridView2 As DataGridView
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents DataGridView3 As DataGridView
    Friend WithEvents Column10 As DataGridViewTextBoxColumn
    Friend WithEvents Column11 As DataGridViewTextBoxColumn
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column12 As DataGridViewTextBoxColumn
    Friend WithEvents Label6 As Label
    Friend WithEvents Button4 As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents ListView1 As ListView
    Friend WithEvents TreeView1 As TreeView
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents ColumnHeader1 As ColumnHeader
End Class

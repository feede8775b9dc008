<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Imagehyozi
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

    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.SagyoLst = New System.Windows.Forms.ListBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Dim NoColumn As New System.Windows.Forms.DataGridViewTextBoxColumn()
        Dim 実施日Column As New System.Windows.Forms.DataGridViewTextBoxColumn()
        Dim プロジェクト名Column As New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.登録画数 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ProjectIndex = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(10, 6)
        Me.RadioButton1.Size = New System.Drawing.Size(170, 16)
        Me.RadioButton1.Text = "画像登録（フォルダ別表示）"
        Me.RadioButton1.Checked = True
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Name = "RadioButton1"
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(190, 6)
        Me.RadioButton2.Size = New System.Drawing.Size(130, 16)
        Me.RadioButton2.Text = "登録画像の表示・削除"
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Name = "RadioButton2"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(340, 8)
        Me.Label13.Size = New System.Drawing.Size(56, 12)
        Me.Label13.Text = "All Group"
        Me.Label13.AutoSize = True
        Me.Label13.Name = "Label13"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(625, 2)
        Me.Button2.Size = New System.Drawing.Size(90, 23)
        Me.Button2.Text = "記録フォルダ"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Name = "Button2"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(719, 2)
        Me.Button3.Size = New System.Drawing.Size(110, 23)
        Me.Button3.Text = "フォルダツリー表示"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Name = "Button3"
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(833, 2)
        Me.Button14.Size = New System.Drawing.Size(60, 23)
        Me.Button14.Text = "ヘルプ"
        Me.Button14.UseVisualStyleBackColor = True
        Me.Button14.Name = "Button14"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(10, 28)
        Me.Label8.Size = New System.Drawing.Size(980, 28)
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Visible = False
        Me.Label8.Name = "Label8"
        '
        'DataGridView1
        '
        Me.DataGridView1.Location = New System.Drawing.Point(10, 60)
        Me.DataGridView1.Size = New System.Drawing.Size(607, 342)
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {NoColumn, 実施日Column, プロジェクト名Column, Me.登録画数, Me.ProjectIndex})
        NoColumn.HeaderText = "No"
        NoColumn.Name = "No"
        NoColumn.ReadOnly = True
        NoColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        NoColumn.Width = 40
        実施日Column.HeaderText = "実施日"
        実施日Column.Name = "実施日"
        実施日Column.ReadOnly = True
        実施日Column.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        実施日Column.Width = 100
        プロジェクト名Column.HeaderText = "プロジェクト名"
        プロジェクト名Column.Name = "プロジェクト名"
        プロジェクト名Column.ReadOnly = True
        プロジェクト名Column.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        プロジェクト名Column.Width = 350
        Me.登録画数.HeaderText = "登録画数"
        Me.登録画数.Name = "登録画数"
        Me.登録画数.ReadOnly = True
        Me.登録画数.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.登録画数.Width = 100
        Me.ProjectIndex.HeaderText = "ProjectIndex"
        Me.ProjectIndex.Name = "ProjectIndex"
        Me.ProjectIndex.ReadOnly = True
        Me.ProjectIndex.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ProjectIndex.Width = 40
        Me.ProjectIndex.Visible = False
        Me.DataGridView1.Name = "DataGridView1"
        '
        'TreeView1
        '
        Me.TreeView1.Location = New System.Drawing.Point(625, 60)
        Me.TreeView1.Size = New System.Drawing.Size(364, 342)
        Me.TreeView1.HideSelection = False
        Me.TreeView1.Name = "TreeView1"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(625, 60)
        Me.PictureBox1.Size = New System.Drawing.Size(364, 342)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.Visible = False
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Name = "PictureBox1"
        '
        'ListBox2
        '
        Me.ListBox2.Location = New System.Drawing.Point(625, 28)
        Me.ListBox2.Size = New System.Drawing.Size(364, 120)
        Me.ListBox2.Visible = False
        Me.ListBox2.IntegralHeight = False
        Me.ListBox2.ItemHeight = 12
        Me.ListBox2.HorizontalScrollbar = True
        Me.ListBox2.Name = "ListBox2"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(303, 407)
        Me.Label7.Size = New System.Drawing.Size(150, 12)
        Me.Label7.AutoSize = True
        Me.Label7.Name = "Label7"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(10, 412)
        Me.CheckBox1.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox1.Text = "固定"
        Me.CheckBox1.Visible = False
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Name = "CheckBox1"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(62, 413)
        Me.Label4.Size = New System.Drawing.Size(400, 12)
        Me.Label4.AutoSize = True
        Me.Label4.Visible = False
        Me.Label4.Name = "Label4"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(5, 432)
        Me.Button6.Size = New System.Drawing.Size(30, 34)
        Me.Button6.Text = "<"
        Me.Button6.Visible = False
        Me.Button6.UseVisualStyleBackColor = True
        Me.Button6.Name = "Button6"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(587, 432)
        Me.Button5.Size = New System.Drawing.Size(30, 34)
        Me.Button5.Text = ">"
        Me.Button5.Visible = False
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Name = "Button5"
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(40, 430)
        Me.PictureBox2.Size = New System.Drawing.Size(540, 38)
        Me.PictureBox2.Visible = False
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Name = "PictureBox2"
        '
        'CheckBox2
        '
        Me.CheckBox2.Location = New System.Drawing.Point(10, 472)
        Me.CheckBox2.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox2.Text = "固定"
        Me.CheckBox2.Visible = False
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Name = "CheckBox2"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(62, 473)
        Me.Label5.Size = New System.Drawing.Size(400, 12)
        Me.Label5.AutoSize = True
        Me.Label5.Visible = False
        Me.Label5.Name = "Label5"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(5, 492)
        Me.Button8.Size = New System.Drawing.Size(30, 34)
        Me.Button8.Text = "<"
        Me.Button8.Visible = False
        Me.Button8.UseVisualStyleBackColor = True
        Me.Button8.Name = "Button8"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(587, 492)
        Me.Button10.Size = New System.Drawing.Size(30, 34)
        Me.Button10.Text = ">"
        Me.Button10.Visible = False
        Me.Button10.UseVisualStyleBackColor = True
        Me.Button10.Name = "Button10"
        '
        'PictureBox3
        '
        Me.PictureBox3.Location = New System.Drawing.Point(40, 490)
        Me.PictureBox3.Size = New System.Drawing.Size(540, 38)
        Me.PictureBox3.Visible = False
        Me.PictureBox3.TabStop = False
        Me.PictureBox3.Name = "PictureBox3"
        '
        'CheckBox3
        '
        Me.CheckBox3.Location = New System.Drawing.Point(10, 532)
        Me.CheckBox3.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox3.Text = "固定"
        Me.CheckBox3.Visible = False
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Name = "CheckBox3"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(62, 533)
        Me.Label6.Size = New System.Drawing.Size(400, 12)
        Me.Label6.AutoSize = True
        Me.Label6.Visible = False
        Me.Label6.Name = "Label6"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(5, 552)
        Me.Button9.Size = New System.Drawing.Size(30, 34)
        Me.Button9.Text = "<"
        Me.Button9.Visible = False
        Me.Button9.UseVisualStyleBackColor = True
        Me.Button9.Name = "Button9"
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(587, 552)
        Me.Button11.Size = New System.Drawing.Size(30, 34)
        Me.Button11.Text = ">"
        Me.Button11.Visible = False
        Me.Button11.UseVisualStyleBackColor = True
        Me.Button11.Name = "Button11"
        '
        'PictureBox4
        '
        Me.PictureBox4.Location = New System.Drawing.Point(40, 550)
        Me.PictureBox4.Size = New System.Drawing.Size(540, 38)
        Me.PictureBox4.Visible = False
        Me.PictureBox4.TabStop = False
        Me.PictureBox4.Name = "PictureBox4"
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(587, 429)
        Me.Button12.Size = New System.Drawing.Size(30, 34)
        Me.Button12.Text = "▲"
        Me.Button12.Visible = False
        Me.Button12.UseVisualStyleBackColor = True
        Me.Button12.Name = "Button12"
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(587, 549)
        Me.Button13.Size = New System.Drawing.Size(30, 34)
        Me.Button13.Text = "▼"
        Me.Button13.Visible = False
        Me.Button13.UseVisualStyleBackColor = True
        Me.Button13.Name = "Button13"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 620)
        Me.Label3.Size = New System.Drawing.Size(600, 12)
        Me.Label3.AutoSize = True
        Me.Label3.Text = "プロジェクトを選び，フォルダの画像サムネイルをクリックして，画像を登録します。"
        Me.Label3.Name = "Label3"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.TextBox1)
        Me.GroupBox2.Controls.Add(Me.Button4)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.Button15)
        Me.GroupBox2.Location = New System.Drawing.Point(627, 406)
        Me.GroupBox2.Size = New System.Drawing.Size(357, 130)
        Me.GroupBox2.Text = "画像情報"
        Me.GroupBox2.Visible = False
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Name = "GroupBox2"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Size = New System.Drawing.Size(170, 12)
        Me.Label1.AutoSize = True
        Me.Label1.Text = "撮影日時："
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 32)
        Me.Label2.Size = New System.Drawing.Size(170, 12)
        Me.Label2.AutoSize = True
        Me.Label2.Name = "Label2"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(190, 16)
        Me.Label10.Size = New System.Drawing.Size(100, 12)
        Me.Label10.AutoSize = True
        Me.Label10.Name = "Label10"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(190, 32)
        Me.Label9.Size = New System.Drawing.Size(100, 12)
        Me.Label9.AutoSize = True
        Me.Label9.Name = "Label9"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(0, 50)
        Me.TextBox1.Size = New System.Drawing.Size(357, 44)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Text = "備考　メモ"
        Me.TextBox1.ForeColor = System.Drawing.Color.Silver
        Me.TextBox1.Name = "TextBox1"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(6, 100)
        Me.Button4.Size = New System.Drawing.Size(90, 23)
        Me.Button4.Text = "縮小モード"
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Name = "Button4"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(102, 100)
        Me.Button1.Size = New System.Drawing.Size(90, 23)
        Me.Button1.Text = "画像登録"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Name = "Button1"
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(198, 100)
        Me.Button15.Size = New System.Drawing.Size(90, 23)
        Me.Button15.Text = "画像の保存"
        Me.Button15.UseVisualStyleBackColor = True
        Me.Button15.Name = "Button15"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton3)
        Me.GroupBox1.Controls.Add(Me.RadioButton4)
        Me.GroupBox1.Controls.Add(Me.RadioButton5)
        Me.GroupBox1.Controls.Add(Me.RadioButton6)
        Me.GroupBox1.Location = New System.Drawing.Point(627, 330)
        Me.GroupBox1.Size = New System.Drawing.Size(200, 70)
        Me.GroupBox1.Text = "縮小モード"
        Me.GroupBox1.Visible = False
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Name = "GroupBox1"
        '
        'RadioButton3
        '
        Me.RadioButton3.Location = New System.Drawing.Point(8, 18)
        Me.RadioButton3.Size = New System.Drawing.Size(80, 16)
        Me.RadioButton3.Text = "S (小)"
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Name = "RadioButton3"
        '
        'RadioButton4
        '
        Me.RadioButton4.Location = New System.Drawing.Point(100, 18)
        Me.RadioButton4.Size = New System.Drawing.Size(80, 16)
        Me.RadioButton4.Text = "M (中)"
        Me.RadioButton4.Checked = True
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Name = "RadioButton4"
        '
        'RadioButton5
        '
        Me.RadioButton5.Location = New System.Drawing.Point(8, 44)
        Me.RadioButton5.Size = New System.Drawing.Size(80, 16)
        Me.RadioButton5.Text = "L (大)"
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Name = "RadioButton5"
        '
        'RadioButton6
        '
        Me.RadioButton6.Location = New System.Drawing.Point(100, 44)
        Me.RadioButton6.Size = New System.Drawing.Size(80, 16)
        Me.RadioButton6.Text = "縮小無し"
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Name = "RadioButton6"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.SagyoLst)
        Me.GroupBox3.Location = New System.Drawing.Point(627, 538)
        Me.GroupBox3.Size = New System.Drawing.Size(357, 100)
        Me.GroupBox3.Text = "プロジェクトの登録画像"
        Me.GroupBox3.Visible = False
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Name = "GroupBox3"
        '
        'SagyoLst
        '
        Me.SagyoLst.Location = New System.Drawing.Point(6, 16)
        Me.SagyoLst.Size = New System.Drawing.Size(345, 78)
        Me.SagyoLst.IntegralHeight = False
        Me.SagyoLst.ItemHeight = 12
        Me.SagyoLst.Name = "SagyoLst"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Location = New System.Drawing.Point(627, 406)
        Me.GroupBox4.Size = New System.Drawing.Size(357, 80)
        Me.GroupBox4.Text = "使い方"
        Me.GroupBox4.Visible = False
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Name = "GroupBox4"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(6, 18)
        Me.Label11.Size = New System.Drawing.Size(340, 24)
        Me.Label11.Text = "フォルダの画像をクリックし，縮小モードを選んで「画像登録」をクリックします。"
        Me.Label11.Name = "Label11"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(6, 50)
        Me.Label12.Size = New System.Drawing.Size(340, 12)
        Me.Label12.Text = "右クリックで閉じます"
        Me.Label12.Name = "Label12"
        '
        'Panel2
        '
        Me.Panel2.Location = New System.Drawing.Point(10, 60)
        Me.Panel2.Size = New System.Drawing.Size(200, 60)
        Me.Panel2.Visible = False
        Me.Panel2.Name = "Panel2"
        '
        'ListBox1
        '
        Me.ListBox1.Location = New System.Drawing.Point(340, 60)
        Me.ListBox1.Size = New System.Drawing.Size(120, 60)
        Me.ListBox1.Visible = False
        Me.ListBox1.IntegralHeight = False
        Me.ListBox1.Sorted = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Name = "ListBox1"
        '
        'Imagehyozi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(996, 646)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ListBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Name = "Imagehyozi"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "プロジェクト関連画像表示"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class

Partial Class WorkCheck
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.画面選択ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.プロジェクト入力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.進捗状況ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.月別カレンダー表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.年間計画ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.過去年ＰＪ参照ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator()
        Me.表示対象データ設定暫定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripSeparator()
        Me.環境設定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.仕事データファイル編集ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.終了ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Project検索JumpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.プロジェクト一覧ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.次のプロジェクトへTabキーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.マーク行へSpaceキーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NearTodayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.表の最初にHomeキーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.表の最後にEndキーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.データ編集マーク行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.データ編集ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.セルデータ編集ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.簡易データ入力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.本年データを次年データにCioyして追加ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.本年データを丸ごとコピーして次年度に追加 = New System.Windows.Forms.ToolStripMenuItem()
        Me.重複データの削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.削除時保存データ表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.マーク行設定解除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.マーク行を上に表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripSeparator()
        Me.表示グループの指定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.グループ名表示順編集ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.グループ名再抽出ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.よく使うAPPFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.よく使うＡｐｐToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.最近使用したファイルToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.DataFileStockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ファイル検索ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ファイル検索ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.データファイル上書保存ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.カレントデータファイルのバックアップToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.データのエクセル出力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Excel選択範囲出力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Excel全行出力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToJustCalc = New System.Windows.Forms.ToolStripMenuItem()
        Me.JustCalk選択範囲行出力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.JustCalk全行出力ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripMenuItem()
        Me.その他選択範囲行出力ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.その他全行出力ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        Me.そのまま出力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.選択範囲行出力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.全行出力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ファイル名の出力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.選択範囲行出力ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.全行選択出力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.データファイルをフォルダに出力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.範囲出力ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.全出力ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PJごとWorkCheckToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PJごとWorkCheckToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.プロジェクト関連画像表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.登録画像フォルダ内整理プロジェクトに関連しない画像の削除整理ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.メモ帳ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.設定を初期値に戻すToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Install時に戻すToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ヘルプToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.使用法検索ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator()
        Me.詳しい解説たそがれ企画ホームページToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToVectorWorkPlan3PageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.最新のToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripSeparator()
        Me.InformationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.PassWord入力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.終了ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.最近使用したファイルからドロップToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.エクスプローラからドロップ = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialogから選択 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.予備 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PJIndex = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dataserialnumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HyoziPJNum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.ListBox3 = New System.Windows.Forms.ListBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.NumericUpDown3 = New System.Windows.Forms.NumericUpDown()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupSelectList = New System.Windows.Forms.ListBox()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.ListBox4 = New System.Windows.Forms.ListBox()
        Me.ListBox5 = New System.Windows.Forms.ListBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Workinglist = New System.Windows.Forms.ListBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument()
        Me.Process1 = New System.Diagnostics.Process()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.画面選択ToolStripMenuItem, Me.Project検索JumpToolStripMenuItem, Me.データ編集マーク行ToolStripMenuItem, Me.よく使うAPPFileToolStripMenuItem, Me.ファイル検索ToolStripMenuItem, Me.PJごとWorkCheckToolStripMenuItem2, Me.メモ帳ToolStripMenuItem, Me.ResetToolStripMenuItem, Me.ヘルプToolStripMenuItem, Me.終了ToolStripMenuItem})
        Me.MenuStrip1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1019, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '画面選択ToolStripMenuItem
        '
        Me.画面選択ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.プロジェクト入力ToolStripMenuItem, Me.ToolStripMenuItem2, Me.進捗状況ToolStripMenuItem, Me.月別カレンダー表示ToolStripMenuItem, Me.年間計画ToolStripMenuItem, Me.過去年ＰＪ参照ToolStripMenuItem, Me.ToolStripMenuItem12, Me.表示対象データ設定暫定ToolStripMenuItem, Me.ToolStripMenuItem14, Me.環境設定ToolStripMenuItem, Me.ToolStripMenuItem1, Me.仕事データファイル編集ToolStripMenuItem, Me.終了ToolStripMenuItem1})
        Me.画面選択ToolStripMenuItem.Name = "画面選択ToolStripMenuItem"
        Me.画面選択ToolStripMenuItem.Text = "画面選択"
        '
        'プロジェクト入力ToolStripMenuItem
        '
        Me.プロジェクト入力ToolStripMenuItem.Name = "プロジェクト入力ToolStripMenuItem"
        Me.プロジェクト入力ToolStripMenuItem.Text = "プロジェクトデータ入力"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        '
        '進捗状況ToolStripMenuItem
        '
        Me.進捗状況ToolStripMenuItem.Name = "進捗状況ToolStripMenuItem"
        Me.進捗状況ToolStripMenuItem.Text = "進捗状況"
        '
        '月別カレンダー表示ToolStripMenuItem
        '
        Me.月別カレンダー表示ToolStripMenuItem.Name = "月別カレンダー表示ToolStripMenuItem"
        Me.月別カレンダー表示ToolStripMenuItem.Text = "月別カレンダー表示"
        '
        '年間計画ToolStripMenuItem
        '
        Me.年間計画ToolStripMenuItem.Name = "年間計画ToolStripMenuItem"
        Me.年間計画ToolStripMenuItem.Text = "年間計画"
        '
        '過去年ＰＪ参照ToolStripMenuItem
        '
        Me.過去年ＰＪ参照ToolStripMenuItem.Name = "過去年ＰＪ参照ToolStripMenuItem"
        Me.過去年ＰＪ参照ToolStripMenuItem.Text = "過去年ＰＪ参照"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        '
        '表示対象データ設定暫定ToolStripMenuItem
        '
        Me.表示対象データ設定暫定ToolStripMenuItem.Name = "表示対象データ設定暫定ToolStripMenuItem"
        Me.表示対象データ設定暫定ToolStripMenuItem.Text = "表示対象データ設定（暫定）"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        '
        '環境設定ToolStripMenuItem
        '
        Me.環境設定ToolStripMenuItem.Name = "環境設定ToolStripMenuItem"
        Me.環境設定ToolStripMenuItem.Text = "環境設定"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        '
        '仕事データファイル編集ToolStripMenuItem
        '
        Me.仕事データファイル編集ToolStripMenuItem.Name = "仕事データファイル編集ToolStripMenuItem"
        Me.仕事データファイル編集ToolStripMenuItem.Text = "仕事データファイル編集"
        '
        '終了ToolStripMenuItem1
        '
        Me.終了ToolStripMenuItem1.Name = "終了ToolStripMenuItem1"
        Me.終了ToolStripMenuItem1.Text = "終了"
        Me.終了ToolStripMenuItem1.Visible = False
        '
        'Project検索JumpToolStripMenuItem
        '
        Me.Project検索JumpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.プロジェクト一覧ToolStripMenuItem, Me.ToolStripMenuItem5, Me.次のプロジェクトへTabキーToolStripMenuItem, Me.マーク行へSpaceキーToolStripMenuItem, Me.NearTodayToolStripMenuItem, Me.表の最初にHomeキーToolStripMenuItem, Me.表の最後にEndキーToolStripMenuItem})
        Me.Project検索JumpToolStripMenuItem.Name = "Project検索JumpToolStripMenuItem"
        Me.Project検索JumpToolStripMenuItem.Text = "Project検索・Jump"
        '
        'プロジェクト一覧ToolStripMenuItem
        '
        Me.プロジェクト一覧ToolStripMenuItem.Name = "プロジェクト一覧ToolStripMenuItem"
        Me.プロジェクト一覧ToolStripMenuItem.Text = "プロジェクト一覧"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        '
        '次のプロジェクトへTabキーToolStripMenuItem
        '
        Me.次のプロジェクトへTabキーToolStripMenuItem.Name = "次のプロジェクトへTabキーToolStripMenuItem"
        Me.次のプロジェクトへTabキーToolStripMenuItem.Text = "次のプロジェクトへ…Tabキー"
        '
        'マーク行へSpaceキーToolStripMenuItem
        '
        Me.マーク行へSpaceキーToolStripMenuItem.Name = "マーク行へSpaceキーToolStripMenuItem"
        Me.マーク行へSpaceキーToolStripMenuItem.Text = "マーク行へ…Spaceキー"
        '
        'NearTodayToolStripMenuItem
        '
        Me.NearTodayToolStripMenuItem.Name = "NearTodayToolStripMenuItem"
        Me.NearTodayToolStripMenuItem.Text = "NearToday"
        '
        '表の最初にHomeキーToolStripMenuItem
        '
        Me.表の最初にHomeキーToolStripMenuItem.Name = "表の最初にHomeキーToolStripMenuItem"
        Me.表の最初にHomeキーToolStripMenuItem.Text = "表の最初に…Homeキー"
        '
        '表の最後にEndキーToolStripMenuItem
        '
        Me.表の最後にEndキーToolStripMenuItem.Name = "表の最後にEndキーToolStripMenuItem"
        Me.表の最後にEndキーToolStripMenuItem.Text = "表の最後に…Endキー"
        '
        'データ編集マーク行ToolStripMenuItem
        '
        Me.データ編集マーク行ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.データ編集ToolStripMenuItem, Me.セルデータ編集ToolStripMenuItem, Me.簡易データ入力ToolStripMenuItem, Me.ToolStripMenuItem18, Me.ToolStripSeparator5, Me.本年データを次年データにCioyして追加ToolStripMenuItem, Me.本年データを丸ごとコピーして次年度に追加, Me.重複データの削除ToolStripMenuItem, Me.ToolStripSeparator6, Me.削除時保存データ表示ToolStripMenuItem, Me.ToolStripMenuItem3, Me.マーク行設定解除ToolStripMenuItem, Me.マーク行を上に表示ToolStripMenuItem, Me.ToolStripMenuItem20, Me.表示グループの指定ToolStripMenuItem, Me.グループ名表示順編集ToolStripMenuItem, Me.グループ名再抽出ToolStripMenuItem})
        Me.データ編集マーク行ToolStripMenuItem.Name = "データ編集マーク行ToolStripMenuItem"
        Me.データ編集マーク行ToolStripMenuItem.Text = "データ編集・マーク行"
        '
        'データ編集ToolStripMenuItem
        '
        Me.データ編集ToolStripMenuItem.Name = "データ編集ToolStripMenuItem"
        Me.データ編集ToolStripMenuItem.Text = "データ編集…Ctrl+右クリック"
        '
        'セルデータ編集ToolStripMenuItem
        '
        Me.セルデータ編集ToolStripMenuItem.Name = "セルデータ編集ToolStripMenuItem"
        Me.セルデータ編集ToolStripMenuItem.Text = "セルデータ編集…Shift+右クリック"
        '
        '簡易データ入力ToolStripMenuItem
        '
        Me.簡易データ入力ToolStripMenuItem.Name = "簡易データ入力ToolStripMenuItem"
        Me.簡易データ入力ToolStripMenuItem.Text = "簡易データ入力…Ctrl+Insert"
        '
        'ToolStripMenuItem18
        '
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        Me.ToolStripMenuItem18.Text = "RowDataをCopyして追加…Alt+右クリック"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        '
        '本年データを次年データにCioyして追加ToolStripMenuItem
        '
        Me.本年データを次年データにCioyして追加ToolStripMenuItem.Name = "本年データを次年データにCioyして追加ToolStripMenuItem"
        Me.本年データを次年データにCioyして追加ToolStripMenuItem.Text = "本年データを次年データにCopyして追加"
        '
        '本年データを丸ごとコピーして次年度に追加
        '
        Me.本年データを丸ごとコピーして次年度に追加.Name = "本年データを丸ごとコピーして次年度に追加"
        Me.本年データを丸ごとコピーして次年度に追加.Text = "本年データを丸ごとコピーして次年度に追加"
        '
        '重複データの削除ToolStripMenuItem
        '
        Me.重複データの削除ToolStripMenuItem.Name = "重複データの削除ToolStripMenuItem"
        Me.重複データの削除ToolStripMenuItem.Text = "重複データの削除"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        '
        '削除時保存データ表示ToolStripMenuItem
        '
        Me.削除時保存データ表示ToolStripMenuItem.Name = "削除時保存データ表示ToolStripMenuItem"
        Me.削除時保存データ表示ToolStripMenuItem.Text = "削除時保存データ表示"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        '
        'マーク行設定解除ToolStripMenuItem
        '
        Me.マーク行設定解除ToolStripMenuItem.Name = "マーク行設定解除ToolStripMenuItem"
        Me.マーク行設定解除ToolStripMenuItem.Text = "マーク行設定/解除…Shift+M"
        '
        'マーク行を上に表示ToolStripMenuItem
        '
        Me.マーク行を上に表示ToolStripMenuItem.Name = "マーク行を上に表示ToolStripMenuItem"
        Me.マーク行を上に表示ToolStripMenuItem.Text = "マーク行を上に表示"
        '
        'ToolStripMenuItem20
        '
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        '
        '表示グループの指定ToolStripMenuItem
        '
        Me.表示グループの指定ToolStripMenuItem.Name = "表示グループの指定ToolStripMenuItem"
        Me.表示グループの指定ToolStripMenuItem.Text = "表示グループの指定"
        '
        'グループ名表示順編集ToolStripMenuItem
        '
        Me.グループ名表示順編集ToolStripMenuItem.Name = "グループ名表示順編集ToolStripMenuItem"
        Me.グループ名表示順編集ToolStripMenuItem.Text = "グループ名表示順編集"
        '
        'グループ名再抽出ToolStripMenuItem
        '
        Me.グループ名再抽出ToolStripMenuItem.Name = "グループ名再抽出ToolStripMenuItem"
        Me.グループ名再抽出ToolStripMenuItem.Text = "グループ名再抽出"
        '
        'よく使うAPPFileToolStripMenuItem
        '
        Me.よく使うAPPFileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.よく使うＡｐｐToolStripMenuItem, Me.ToolStripSeparator2, Me.最近使用したファイルToolStripMenuItem, Me.ToolStripMenuItem13, Me.ToolStripSeparator4, Me.DataFileStockToolStripMenuItem})
        Me.よく使うAPPFileToolStripMenuItem.Name = "よく使うAPPFileToolStripMenuItem"
        Me.よく使うAPPFileToolStripMenuItem.Text = "よく使うAPP・File"
        '
        'よく使うＡｐｐToolStripMenuItem
        '
        Me.よく使うＡｐｐToolStripMenuItem.Name = "よく使うＡｐｐToolStripMenuItem"
        Me.よく使うＡｐｐToolStripMenuItem.Text = "よく使うＡｐｐ"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        '最近使用したファイルToolStripMenuItem
        '
        Me.最近使用したファイルToolStripMenuItem.Name = "最近使用したファイルToolStripMenuItem"
        Me.最近使用したファイルToolStripMenuItem.Text = "最近使用したファイル"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Text = "エクスプローラ"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        '
        'DataFileStockToolStripMenuItem
        '
        Me.DataFileStockToolStripMenuItem.Name = "DataFileStockToolStripMenuItem"
        Me.DataFileStockToolStripMenuItem.Text = "DataFileStock"
        '
        'ファイル検索ToolStripMenuItem
        '
        Me.ファイル検索ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイル検索ToolStripMenuItem1, Me.ToolStripMenuItem7, Me.データファイル上書保存ToolStripMenuItem, Me.カレントデータファイルのバックアップToolStripMenuItem, Me.ToolStripMenuItem8, Me.データのエクセル出力ToolStripMenuItem, Me.ToolStripMenuItem9, Me.そのまま出力ToolStripMenuItem, Me.ファイル名の出力ToolStripMenuItem, Me.ToolStripSeparator3, Me.データファイルをフォルダに出力ToolStripMenuItem})
        Me.ファイル検索ToolStripMenuItem.Name = "ファイル検索ToolStripMenuItem"
        Me.ファイル検索ToolStripMenuItem.Text = "ファイル・検索"
        '
        'ファイル検索ToolStripMenuItem1
        '
        Me.ファイル検索ToolStripMenuItem1.Name = "ファイル検索ToolStripMenuItem1"
        Me.ファイル検索ToolStripMenuItem1.Text = "ファイル検索"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        '
        'データファイル上書保存ToolStripMenuItem
        '
        Me.データファイル上書保存ToolStripMenuItem.Name = "データファイル上書保存ToolStripMenuItem"
        Me.データファイル上書保存ToolStripMenuItem.Text = "データファイル上書保存…Ctrl+S"
        '
        'カレントデータファイルのバックアップToolStripMenuItem
        '
        Me.カレントデータファイルのバックアップToolStripMenuItem.Name = "カレントデータファイルのバックアップToolStripMenuItem"
        Me.カレントデータファイルのバックアップToolStripMenuItem.Text = "カレントデータファイルのバックアップ"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        '
        'データのエクセル出力ToolStripMenuItem
        '
        Me.データのエクセル出力ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem11, Me.ToJustCalc, Me.ToolStripMenuItem17})
        Me.データのエクセル出力ToolStripMenuItem.Name = "データのエクセル出力ToolStripMenuItem"
        Me.データのエクセル出力ToolStripMenuItem.Text = "データのエクセル出力"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Excel選択範囲出力ToolStripMenuItem, Me.Excel全行出力ToolStripMenuItem})
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Text = "MS Excel"
        '
        'Excel選択範囲出力ToolStripMenuItem
        '
        Me.Excel選択範囲出力ToolStripMenuItem.Name = "Excel選択範囲出力ToolStripMenuItem"
        Me.Excel選択範囲出力ToolStripMenuItem.Text = "Excel選択範囲出力"
        '
        'Excel全行出力ToolStripMenuItem
        '
        Me.Excel全行出力ToolStripMenuItem.Name = "Excel全行出力ToolStripMenuItem"
        Me.Excel全行出力ToolStripMenuItem.Text = "Excel全行出力"
        '
        'ToJustCalc
        '
        Me.ToJustCalc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.JustCalk選択範囲行出力ToolStripMenuItem, Me.JustCalk全行出力ToolStripMenuItem1})
        Me.ToJustCalc.Name = "ToJustCalc"
        Me.ToJustCalc.Text = "JustCalc"
        '
        'JustCalk選択範囲行出力ToolStripMenuItem
        '
        Me.JustCalk選択範囲行出力ToolStripMenuItem.Name = "JustCalk選択範囲行出力ToolStripMenuItem"
        Me.JustCalk選択範囲行出力ToolStripMenuItem.Text = "JustCalk選択範囲行出力"
        '
        'JustCalk全行出力ToolStripMenuItem1
        '
        Me.JustCalk全行出力ToolStripMenuItem1.Name = "JustCalk全行出力ToolStripMenuItem1"
        Me.JustCalk全行出力ToolStripMenuItem1.Text = "JustCalk全行出力"
        '
        'ToolStripMenuItem17
        '
        Me.ToolStripMenuItem17.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.その他選択範囲行出力ToolStripMenuItem1, Me.その他全行出力ToolStripMenuItem2})
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.ToolStripMenuItem17.Text = "その他のアプリ"
        '
        'その他選択範囲行出力ToolStripMenuItem1
        '
        Me.その他選択範囲行出力ToolStripMenuItem1.Name = "その他選択範囲行出力ToolStripMenuItem1"
        Me.その他選択範囲行出力ToolStripMenuItem1.Text = "その他選択範囲行出力"
        '
        'その他全行出力ToolStripMenuItem2
        '
        Me.その他全行出力ToolStripMenuItem2.Name = "その他全行出力ToolStripMenuItem2"
        Me.その他全行出力ToolStripMenuItem2.Text = "その他全行出力"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        '
        'そのまま出力ToolStripMenuItem
        '
        Me.そのまま出力ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.選択範囲行出力ToolStripMenuItem, Me.全行出力ToolStripMenuItem})
        Me.そのまま出力ToolStripMenuItem.Name = "そのまま出力ToolStripMenuItem"
        Me.そのまま出力ToolStripMenuItem.Text = "そのまま出力（印刷）"
        '
        '選択範囲行出力ToolStripMenuItem
        '
        Me.選択範囲行出力ToolStripMenuItem.Name = "選択範囲行出力ToolStripMenuItem"
        Me.選択範囲行出力ToolStripMenuItem.Text = "選択範囲行出力"
        '
        '全行出力ToolStripMenuItem
        '
        Me.全行出力ToolStripMenuItem.Name = "全行出力ToolStripMenuItem"
        Me.全行出力ToolStripMenuItem.Text = "全行出力"
        '
        'ファイル名の出力ToolStripMenuItem
        '
        Me.ファイル名の出力ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.選択範囲行出力ToolStripMenuItem1, Me.全行選択出力ToolStripMenuItem})
        Me.ファイル名の出力ToolStripMenuItem.Name = "ファイル名の出力ToolStripMenuItem"
        Me.ファイル名の出力ToolStripMenuItem.Text = "ファイル名の出力（印刷）"
        '
        '選択範囲行出力ToolStripMenuItem1
        '
        Me.選択範囲行出力ToolStripMenuItem1.Name = "選択範囲行出力ToolStripMenuItem1"
        Me.選択範囲行出力ToolStripMenuItem1.Text = "選択範囲行出力"
        '
        '全行選択出力ToolStripMenuItem
        '
        Me.全行選択出力ToolStripMenuItem.Name = "全行選択出力ToolStripMenuItem"
        Me.全行選択出力ToolStripMenuItem.Text = "全行選択出力"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        '
        'データファイルをフォルダに出力ToolStripMenuItem
        '
        Me.データファイルをフォルダに出力ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.範囲出力ToolStripMenuItem1, Me.全出力ToolStripMenuItem1})
        Me.データファイルをフォルダに出力ToolStripMenuItem.Name = "データファイルをフォルダに出力ToolStripMenuItem"
        Me.データファイルをフォルダに出力ToolStripMenuItem.Text = "データファイルをフォルダに出力"
        '
        '範囲出力ToolStripMenuItem1
        '
        Me.範囲出力ToolStripMenuItem1.Name = "範囲出力ToolStripMenuItem1"
        Me.範囲出力ToolStripMenuItem1.Text = "範囲出力"
        '
        '全出力ToolStripMenuItem1
        '
        Me.全出力ToolStripMenuItem1.Name = "全出力ToolStripMenuItem1"
        Me.全出力ToolStripMenuItem1.Text = "全出力"
        '
        'PJごとWorkCheckToolStripMenuItem2
        '
        Me.PJごとWorkCheckToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PJごとWorkCheckToolStripMenuItem, Me.ToolStripSeparator8, Me.プロジェクト関連画像表示ToolStripMenuItem, Me.ToolStripSeparator9, Me.登録画像フォルダ内整理プロジェクトに関連しない画像の削除整理ToolStripMenuItem})
        Me.PJごとWorkCheckToolStripMenuItem2.Name = "PJごとWorkCheckToolStripMenuItem2"
        Me.PJごとWorkCheckToolStripMenuItem2.Text = "PJごとWorkCheck"
        '
        'PJごとWorkCheckToolStripMenuItem
        '
        Me.PJごとWorkCheckToolStripMenuItem.Name = "PJごとWorkCheckToolStripMenuItem"
        Me.PJごとWorkCheckToolStripMenuItem.Text = "PJごとWorkCheck"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        '
        'プロジェクト関連画像表示ToolStripMenuItem
        '
        Me.プロジェクト関連画像表示ToolStripMenuItem.Name = "プロジェクト関連画像表示ToolStripMenuItem"
        Me.プロジェクト関連画像表示ToolStripMenuItem.Text = "プロジェクト関連画像表示"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        '
        '登録画像フォルダ内整理プロジェクトに関連しない画像の削除整理ToolStripMenuItem
        '
        Me.登録画像フォルダ内整理プロジェクトに関連しない画像の削除整理ToolStripMenuItem.Name = "登録画像フォルダ内整理プロジェクトに関連しない画像の削除整理ToolStripMenuItem"
        Me.登録画像フォルダ内整理プロジェクトに関連しない画像の削除整理ToolStripMenuItem.Text = "登録画像フォルダ内整理（プロジェクトに関連しない画像の削除整理）"
        '
        'メモ帳ToolStripMenuItem
        '
        Me.メモ帳ToolStripMenuItem.Name = "メモ帳ToolStripMenuItem"
        Me.メモ帳ToolStripMenuItem.Text = "メモ帳"
        '
        'ResetToolStripMenuItem
        '
        Me.ResetToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.設定を初期値に戻すToolStripMenuItem, Me.Install時に戻すToolStripMenuItem})
        Me.ResetToolStripMenuItem.Name = "ResetToolStripMenuItem"
        Me.ResetToolStripMenuItem.Text = "Reset"
        '
        '設定を初期値に戻すToolStripMenuItem
        '
        Me.設定を初期値に戻すToolStripMenuItem.Name = "設定を初期値に戻すToolStripMenuItem"
        Me.設定を初期値に戻すToolStripMenuItem.Text = "設定を初期値に戻す"
        '
        'Install時に戻すToolStripMenuItem
        '
        Me.Install時に戻すToolStripMenuItem.Name = "Install時に戻すToolStripMenuItem"
        Me.Install時に戻すToolStripMenuItem.Text = "Install時に戻す"
        '
        'ヘルプToolStripMenuItem
        '
        Me.ヘルプToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.使用法検索ToolStripMenuItem, Me.ToolStripMenuItem10, Me.詳しい解説たそがれ企画ホームページToolStripMenuItem, Me.ToVectorWorkPlan3PageToolStripMenuItem, Me.ToolStripSeparator7, Me.最新のToolStripMenuItem, Me.ToolStripMenuItem15, Me.InformationToolStripMenuItem, Me.ToolStripSeparator1, Me.PassWord入力ToolStripMenuItem})
        Me.ヘルプToolStripMenuItem.Name = "ヘルプToolStripMenuItem"
        Me.ヘルプToolStripMenuItem.Text = "ヘルプ"
        '
        '使用法検索ToolStripMenuItem
        '
        Me.使用法検索ToolStripMenuItem.Name = "使用法検索ToolStripMenuItem"
        Me.使用法検索ToolStripMenuItem.Text = "使用法検索"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        '
        '詳しい解説たそがれ企画ホームページToolStripMenuItem
        '
        Me.詳しい解説たそがれ企画ホームページToolStripMenuItem.Name = "詳しい解説たそがれ企画ホームページToolStripMenuItem"
        Me.詳しい解説たそがれ企画ホームページToolStripMenuItem.Text = "詳しい解説（たそがれ企画ホームページ）"
        '
        'ToVectorWorkPlan3PageToolStripMenuItem
        '
        Me.ToVectorWorkPlan3PageToolStripMenuItem.Name = "ToVectorWorkPlan3PageToolStripMenuItem"
        Me.ToVectorWorkPlan3PageToolStripMenuItem.Text = "To Vector WorkPlan3 Page"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        '
        '最新のToolStripMenuItem
        '
        Me.最新のToolStripMenuItem.Name = "最新のToolStripMenuItem"
        Me.最新のToolStripMenuItem.Text = "最新の…"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        '
        'InformationToolStripMenuItem
        '
        Me.InformationToolStripMenuItem.Name = "InformationToolStripMenuItem"
        Me.InformationToolStripMenuItem.Text = "Information"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'PassWord入力ToolStripMenuItem
        '
        Me.PassWord入力ToolStripMenuItem.Name = "PassWord入力ToolStripMenuItem"
        Me.PassWord入力ToolStripMenuItem.Text = "PassWord入力"
        '
        '終了ToolStripMenuItem
        '
        Me.終了ToolStripMenuItem.Name = "終了ToolStripMenuItem"
        Me.終了ToolStripMenuItem.Text = "終了"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.最近使用したファイルからドロップToolStripMenuItem, Me.エクスプローラからドロップ, Me.OpenFileDialogから選択})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        '
        '最近使用したファイルからドロップToolStripMenuItem
        '
        Me.最近使用したファイルからドロップToolStripMenuItem.Name = "最近使用したファイルからドロップToolStripMenuItem"
        Me.最近使用したファイルからドロップToolStripMenuItem.Text = "「最近使用したファイル」からドロップ"
        '
        'エクスプローラからドロップ
        '
        Me.エクスプローラからドロップ.Name = "エクスプローラからドロップ"
        Me.エクスプローラからドロップ.Text = "「エクスプローラ」からドロップ"
        '
        'OpenFileDialogから選択
        '
        Me.OpenFileDialogから選択.Name = "OpenFileDialogから選択"
        Me.OpenFileDialogから選択.Text = "OpenFileDialogから選択"
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(6, 28)
        Me.Button11.Size = New System.Drawing.Size(80, 25)
        Me.Button11.Text = "NearToday"
        Me.Button11.Name = "Button11"
        Me.Button11.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.LightGray
        Me.Button1.Location = New System.Drawing.Point(92, 28)
        Me.Button1.Size = New System.Drawing.Size(108, 25)
        Me.Button1.Text = "プロジェクト順表示"
        Me.Button1.UseVisualStyleBackColor = False
        Me.Button1.Name = "Button1"
        Me.Button1.TabIndex = 2
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.LightGray
        Me.Button2.Location = New System.Drawing.Point(202, 28)
        Me.Button2.Size = New System.Drawing.Size(108, 25)
        Me.Button2.Text = "作業予定順表示"
        Me.Button2.UseVisualStyleBackColor = False
        Me.Button2.Name = "Button2"
        Me.Button2.TabIndex = 3
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.LightGray
        Me.Button3.Location = New System.Drawing.Point(312, 28)
        Me.Button3.Size = New System.Drawing.Size(108, 25)
        Me.Button3.Text = "未処理を上に表示"
        Me.Button3.UseVisualStyleBackColor = False
        Me.Button3.Name = "Button3"
        Me.Button3.TabIndex = 4
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.LightGray
        Me.Button4.Location = New System.Drawing.Point(422, 28)
        Me.Button4.Size = New System.Drawing.Size(108, 25)
        Me.Button4.Text = "当面の仕事表示"
        Me.Button4.UseVisualStyleBackColor = False
        Me.Button4.Name = "Button4"
        Me.Button4.TabIndex = 5
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.LightGray
        Me.Button5.Location = New System.Drawing.Point(532, 28)
        Me.Button5.Size = New System.Drawing.Size(108, 25)
        Me.Button5.Text = "削除時保存ﾃﾞｰﾀ表示"
        Me.Button5.UseVisualStyleBackColor = False
        Me.Button5.Name = "Button5"
        Me.Button5.TabIndex = 6
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(644, 28)
        Me.Button12.Size = New System.Drawing.Size(80, 25)
        Me.Button12.Text = "進捗状況"
        Me.Button12.Name = "Button12"
        Me.Button12.TabIndex = 7
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(824, 33)
        Me.Label18.Size = New System.Drawing.Size(56, 12)
        Me.Label18.Text = "All Group"
        Me.Label18.Name = "Label18"
        Me.Label18.TabIndex = 8
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(6, 57)
        Me.Button6.Size = New System.Drawing.Size(80, 25)
        Me.Button6.Text = "カレンダー"
        Me.Button6.Name = "Button6"
        Me.Button6.TabIndex = 9
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(92, 57)
        Me.Button13.Size = New System.Drawing.Size(80, 25)
        Me.Button13.Text = "年間計画"
        Me.Button13.Name = "Button13"
        Me.Button13.TabIndex = 10
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(178, 57)
        Me.Button14.Size = New System.Drawing.Size(80, 25)
        Me.Button14.Text = "過去年参照"
        Me.Button14.Name = "Button14"
        Me.Button14.TabIndex = 11
        '
        'Button24
        '
        Me.Button24.Location = New System.Drawing.Point(264, 57)
        Me.Button24.Size = New System.Drawing.Size(80, 25)
        Me.Button24.Text = "関連画像"
        Me.Button24.Name = "Button24"
        Me.Button24.TabIndex = 12
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(356, 63)
        Me.Label11.Size = New System.Drawing.Size(150, 12)
        Me.Label11.Text = "実施日 2 年前データから表示"
        Me.Label11.Name = "Label11"
        Me.Label11.TabIndex = 13
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.DarkGreen
        Me.Label10.Location = New System.Drawing.Point(530, 63)
        Me.Label10.Size = New System.Drawing.Size(130, 12)
        Me.Label10.Text = "当面表示"
        Me.Label10.Visible = False
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 14
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label17.Location = New System.Drawing.Point(680, 63)
        Me.Label17.Size = New System.Drawing.Size(95, 12)
        Me.Label17.Text = "列幅自動調整OFF"
        Me.Label17.Name = "Label17"
        Me.Label17.TabIndex = 15
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DateTimePicker1.Location = New System.Drawing.Point(800, 59)
        Me.DateTimePicker1.Size = New System.Drawing.Size(110, 19)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.TabIndex = 16
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(925, 63)
        Me.Label6.Size = New System.Drawing.Size(50, 12)
        Me.Label6.Text = "00:00:00"
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 17
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 87)
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.Text = "選択行範囲"
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 18
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(80, 87)
        Me.Label15.Size = New System.Drawing.Size(30, 12)
        Me.Label15.Text = "0～0"
        Me.Label15.Name = "Label15"
        Me.Label15.TabIndex = 19
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(700, 87)
        Me.Label2.Size = New System.Drawing.Size(70, 12)
        Me.Label2.Text = "Projects= 0"
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 20
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(790, 87)
        Me.Label3.Size = New System.Drawing.Size(50, 12)
        Me.Label3.Text = "Row= 0"
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 21
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(860, 87)
        Me.Label4.Size = New System.Drawing.Size(55, 12)
        Me.Label4.Text = "Total= 0"
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 22
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(935, 87)
        Me.Label5.Size = New System.Drawing.Size(55, 12)
        Me.Label5.Text = "Marks= 0"
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 23
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowDrop = True
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.予備, Me.PJIndex, Me.dataserialnumber, Me.HyoziPJNum})
        Me.DataGridView1.Location = New System.Drawing.Point(6, 104)
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(1009, 440)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.TabIndex = 24
        '
        'Column1
        '
        Me.Column1.HeaderText = "実施予定日"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Name = "Column1"
        '
        'Column2
        '
        Me.Column2.HeaderText = "プロジェクト名"
        Me.Column2.ReadOnly = True
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Name = "Column2"
        '
        'Column3
        '
        Me.Column3.HeaderText = "作業予定日"
        Me.Column3.ReadOnly = True
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Name = "Column3"
        '
        'Column4
        '
        Me.Column4.HeaderText = "作業内容"
        Me.Column4.ReadOnly = True
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column4.Name = "Column4"
        '
        '予備
        '
        Me.予備.HeaderText = "処理日"
        Me.予備.ReadOnly = True
        Me.予備.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.予備.Name = "予備"
        '
        'PJIndex
        '
        Me.PJIndex.HeaderText = "PJIndex"
        Me.PJIndex.ReadOnly = True
        Me.PJIndex.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.PJIndex.Visible = False
        Me.PJIndex.Name = "PJIndex"
        '
        'dataserialnumber
        '
        Me.dataserialnumber.HeaderText = "dataserialnumber"
        Me.dataserialnumber.ReadOnly = True
        Me.dataserialnumber.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dataserialnumber.Visible = False
        Me.dataserialnumber.Name = "dataserialnumber"
        '
        'HyoziPJNum
        '
        Me.HyoziPJNum.HeaderText = "HyoziPJNum"
        Me.HyoziPJNum.ReadOnly = True
        Me.HyoziPJNum.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.HyoziPJNum.Visible = False
        Me.HyoziPJNum.Name = "HyoziPJNum"
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(6, 546)
        Me.TextBox1.Multiline = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(404, 79)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.TabIndex = 25
        '
        'Button7
        '
        Me.Button7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button7.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Button7.Location = New System.Drawing.Point(410, 545)
        Me.Button7.Size = New System.Drawing.Size(90, 21)
        Me.Button7.Text = "データファイル"
        Me.Button7.Name = "Button7"
        Me.Button7.TabIndex = 26
        '
        'TextBox2
        '
        Me.TextBox2.AllowDrop = True
        Me.TextBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TextBox2.Location = New System.Drawing.Point(500, 546)
        Me.TextBox2.Size = New System.Drawing.Size(515, 19)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.TabIndex = 27
        '
        'ListBox1
        '
        Me.ListBox1.AllowDrop = True
        Me.ListBox1.BackColor = System.Drawing.SystemColors.Window
        Me.ListBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListBox1.IntegralHeight = False
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(410, 565)
        Me.ListBox1.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBox1.Size = New System.Drawing.Size(605, 60)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.TabIndex = 28
        '
        'Button19
        '
        Me.Button19.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button19.Location = New System.Drawing.Point(971, 565)
        Me.Button19.Size = New System.Drawing.Size(44, 18)
        Me.Button19.Text = "起動"
        Me.Button19.Visible = False
        Me.Button19.Name = "Button19"
        Me.Button19.TabIndex = 29
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label9.BackColor = System.Drawing.Color.LightYellow
        Me.Label9.Location = New System.Drawing.Point(6, 627)
        Me.Label9.Size = New System.Drawing.Size(1009, 33)
        Me.Label9.Visible = False
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 30
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(300, 200)
        Me.TextBox4.Size = New System.Drawing.Size(120, 19)
        Me.TextBox4.Visible = False
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.TabIndex = 31
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button8)
        Me.GroupBox1.Controls.Add(Me.Button9)
        Me.GroupBox1.Controls.Add(Me.Button18)
        Me.GroupBox1.Controls.Add(Me.Button10)
        Me.GroupBox1.Location = New System.Drawing.Point(795, 150)
        Me.GroupBox1.Size = New System.Drawing.Size(220, 78)
        Me.GroupBox1.Text = "処理日"
        Me.GroupBox1.Visible = False
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabIndex = 32
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(6, 18)
        Me.Button8.Size = New System.Drawing.Size(100, 24)
        Me.Button8.Text = "本日処理済"
        Me.Button8.Name = "Button8"
        Me.Button8.TabIndex = 1
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(112, 18)
        Me.Button9.Size = New System.Drawing.Size(100, 24)
        Me.Button9.Text = "日付指定"
        Me.Button9.Name = "Button9"
        Me.Button9.TabIndex = 2
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(6, 46)
        Me.Button18.Size = New System.Drawing.Size(100, 24)
        Me.Button18.Text = "処理日削除"
        Me.Button18.Name = "Button18"
        Me.Button18.TabIndex = 3
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(112, 46)
        Me.Button10.Size = New System.Drawing.Size(100, 24)
        Me.Button10.Text = "Cancel"
        Me.Button10.Name = "Button10"
        Me.Button10.TabIndex = 4
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TextBox5)
        Me.GroupBox2.Controls.Add(Me.Button15)
        Me.GroupBox2.Controls.Add(Me.ListBox3)
        Me.GroupBox2.Location = New System.Drawing.Point(300, 104)
        Me.GroupBox2.Size = New System.Drawing.Size(420, 330)
        Me.GroupBox2.Text = "プロジェクト一覧"
        Me.GroupBox2.Visible = False
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabIndex = 33
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(6, 18)
        Me.TextBox5.Size = New System.Drawing.Size(300, 19)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.TabIndex = 1
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(312, 16)
        Me.Button15.Size = New System.Drawing.Size(100, 23)
        Me.Button15.Text = "検索"
        Me.Button15.Name = "Button15"
        Me.Button15.TabIndex = 2
        '
        'ListBox3
        '
        Me.ListBox3.ItemHeight = 12
        Me.ListBox3.Location = New System.Drawing.Point(6, 44)
        Me.ListBox3.Size = New System.Drawing.Size(406, 280)
        Me.ListBox3.Name = "ListBox3"
        Me.ListBox3.TabIndex = 3
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox3.Controls.Add(Me.Button16)
        Me.GroupBox3.Controls.Add(Me.Button17)
        Me.GroupBox3.Location = New System.Drawing.Point(356, 80)
        Me.GroupBox3.Size = New System.Drawing.Size(280, 105)
        Me.GroupBox3.Text = "表示期間の設定"
        Me.GroupBox3.Visible = False
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabIndex = 34
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(6, 18)
        Me.Label8.Size = New System.Drawing.Size(268, 28)
        Me.Label8.Text = "実施日が何年前からのデータを表示するか指定してください。（右クリックで閉じます）"
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 1
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(8, 50)
        Me.NumericUpDown1.Size = New System.Drawing.Size(50, 19)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.TabIndex = 2
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(80, 74)
        Me.Button16.Size = New System.Drawing.Size(90, 24)
        Me.Button16.Text = "設定"
        Me.Button16.Name = "Button16"
        Me.Button16.TabIndex = 3
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(180, 74)
        Me.Button17.Size = New System.Drawing.Size(90, 24)
        Me.Button17.Text = "Cancel"
        Me.Button17.Name = "Button17"
        Me.Button17.TabIndex = 4
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.NumericUpDown2)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.NumericUpDown3)
        Me.GroupBox4.Controls.Add(Me.Button20)
        Me.GroupBox4.Controls.Add(Me.Button21)
        Me.GroupBox4.Location = New System.Drawing.Point(300, 120)
        Me.GroupBox4.Size = New System.Drawing.Size(300, 120)
        Me.GroupBox4.Text = "次年度データ作成"
        Me.GroupBox4.Visible = False
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabIndex = 35
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(6, 18)
        Me.Label14.Size = New System.Drawing.Size(288, 24)
        Me.Label14.Text = "指定年のプロジェクトをCopyして，作成年のデータとして追加します。"
        Me.Label14.Name = "Label14"
        Me.Label14.TabIndex = 1
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 52)
        Me.Label12.Size = New System.Drawing.Size(41, 12)
        Me.Label12.Text = "指定年"
        Me.Label12.Name = "Label12"
        Me.Label12.TabIndex = 2
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.Location = New System.Drawing.Point(60, 48)
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {2200, 0, 0, 0})
        Me.NumericUpDown2.Minimum = New Decimal(New Integer() {1900, 0, 0, 0})
        Me.NumericUpDown2.Size = New System.Drawing.Size(70, 19)
        Me.NumericUpDown2.Value = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.TabIndex = 3
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(150, 52)
        Me.Label13.Size = New System.Drawing.Size(65, 12)
        Me.Label13.Text = "Copy作成年"
        Me.Label13.Name = "Label13"
        Me.Label13.TabIndex = 4
        '
        'NumericUpDown3
        '
        Me.NumericUpDown3.Location = New System.Drawing.Point(222, 48)
        Me.NumericUpDown3.Maximum = New Decimal(New Integer() {2200, 0, 0, 0})
        Me.NumericUpDown3.Minimum = New Decimal(New Integer() {1900, 0, 0, 0})
        Me.NumericUpDown3.Size = New System.Drawing.Size(70, 19)
        Me.NumericUpDown3.Value = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.NumericUpDown3.Name = "NumericUpDown3"
        Me.NumericUpDown3.TabIndex = 5
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(100, 84)
        Me.Button20.Size = New System.Drawing.Size(90, 24)
        Me.Button20.Text = "OK"
        Me.Button20.Name = "Button20"
        Me.Button20.TabIndex = 6
        '
        'Button21
        '
        Me.Button21.Location = New System.Drawing.Point(200, 84)
        Me.Button21.Size = New System.Drawing.Size(90, 24)
        Me.Button21.Text = "Cancel"
        Me.Button21.Name = "Button21"
        Me.Button21.TabIndex = 7
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Honeydew
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.GroupSelectList)
        Me.Panel2.Controls.Add(Me.Button25)
        Me.Panel2.Controls.Add(Me.Button22)
        Me.Panel2.Controls.Add(Me.CheckBox1)
        Me.Panel2.Controls.Add(Me.Label19)
        Me.Panel2.Location = New System.Drawing.Point(6, 104)
        Me.Panel2.Size = New System.Drawing.Size(330, 90)
        Me.Panel2.Visible = False
        Me.Panel2.Name = "Panel2"
        Me.Panel2.TabIndex = 36
        '
        'GroupSelectList
        '
        Me.GroupSelectList.IntegralHeight = False
        Me.GroupSelectList.ItemHeight = 12
        Me.GroupSelectList.Location = New System.Drawing.Point(0, 0)
        Me.GroupSelectList.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.GroupSelectList.Size = New System.Drawing.Size(150, 88)
        Me.GroupSelectList.Name = "GroupSelectList"
        Me.GroupSelectList.TabIndex = 1
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(158, 3)
        Me.Button25.Size = New System.Drawing.Size(80, 23)
        Me.Button25.Text = "表示"
        Me.Button25.Name = "Button25"
        Me.Button25.TabIndex = 2
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(242, 3)
        Me.Button22.Size = New System.Drawing.Size(80, 23)
        Me.Button22.Text = "閉じる"
        Me.Button22.Name = "Button22"
        Me.Button22.TabIndex = 3
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(158, 31)
        Me.CheckBox1.Size = New System.Drawing.Size(160, 16)
        Me.CheckBox1.Text = "この選択を記録する"
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.TabIndex = 4
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(158, 54)
        Me.Label19.Size = New System.Drawing.Size(120, 12)
        Me.Label19.Text = "右クリックで閉じます"
        Me.Label19.Name = "Label19"
        Me.Label19.TabIndex = 5
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(420, 104)
        Me.TextBox3.Size = New System.Drawing.Size(200, 19)
        Me.TextBox3.Visible = False
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.TabIndex = 37
        '
        'ListBox4
        '
        Me.ListBox4.ItemHeight = 12
        Me.ListBox4.Location = New System.Drawing.Point(420, 104)
        Me.ListBox4.Size = New System.Drawing.Size(200, 100)
        Me.ListBox4.Visible = False
        Me.ListBox4.Name = "ListBox4"
        Me.ListBox4.TabIndex = 38
        '
        'ListBox5
        '
        Me.ListBox5.ItemHeight = 12
        Me.ListBox5.Location = New System.Drawing.Point(350, 50)
        Me.ListBox5.Size = New System.Drawing.Size(150, 148)
        Me.ListBox5.Visible = False
        Me.ListBox5.Name = "ListBox5"
        Me.ListBox5.TabIndex = 39
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.LightYellow
        Me.Label7.Location = New System.Drawing.Point(350, 202)
        Me.Label7.Size = New System.Drawing.Size(300, 12)
        Me.Label7.Text = "Shift+↑↓で表示順を変更　Enterで確定　右クリックで取消"
        Me.Label7.Visible = False
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 40
        '
        'Workinglist
        '
        Me.Workinglist.ItemHeight = 12
        Me.Workinglist.Location = New System.Drawing.Point(900, 200)
        Me.Workinglist.Size = New System.Drawing.Size(100, 40)
        Me.Workinglist.Sorted = True
        Me.Workinglist.Visible = False
        Me.Workinglist.Name = "Workinglist"
        Me.Workinglist.TabIndex = 41
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'PrintDocument1
        '
        '
        'PrintDocument2
        '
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
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'WorkCheck
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1019, 661)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.Button19)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.ListBox4)
        Me.Controls.Add(Me.ListBox5)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.Button24)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Workinglist)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "WorkCheck"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "WorkCheck"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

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

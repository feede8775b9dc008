' Runs the entry window for work records. The user picks an existing project in ListBox1 or types
' a new name in TextBox1, chooses or types a group in ComboBox1, sets the project date in TextBox4
' and the scheduled date in TextBox3 (often as an offset from TextBox4 through ListBox2), then
' types the work text in TextBox2. Button1 appends one record to the shared module-level wp3
' arrays. The flags NewPj and NewGroup hold the decisions made during entry until Button1 commits
' them, which also extends PjSyurui and groupSyurui. PjSiwakeData maps a 1-based project number
' and row number to an index in the wp3 arrays, and DataGridView1 shows and edits that project's
' rows in place. One DateTimePicker serves three targets, chosen through its Tag, and the window's
' size and position persist in the current user's registry.
Imports Microsoft.Win32

Public Class WP3Input
    ''' <summary>
    ''' True while the entry in progress will create a new project when Button1 commits. Button2 is
    ''' painted DeepPink while it is set and Thistle when it is cleared, so the colour and the flag
    ''' are changed together throughout.
    ''' </summary>
    Dim NewPj As Boolean = False    '新しいプロジェクト？　既存のプロジェクトに入る時は，False
    ''' <summary>
    ''' Set by ComboBox1 Enter or double-click when the typed group is not among the combo items.
    ''' Button1 then appends it to groupSyurui and the related arrays and clears it.
    ''' </summary>
    Dim NewGroup As Boolean = False
    ''' <summary>
    ''' Holds the TextBox4 date loaded for the selected existing project. TextBox4_KeyDown compares
    ''' the confirmed date against it and turns the entry into a new project when the two differ.
    ''' </summary>
    Dim karizissibi As String

    ''' <summary>
    ''' Restores the saved window geometry, sizes the grid columns, fills the group and project
    ''' lists from the shared arrays and preselects the current project.
    ''' </summary>
    Private Sub WP3Input_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim regKey As RegistryKey
        Dim IWidth As Integer
        Dim IHeight As Integer
        Dim IKeyLeft As Integer
        Dim IKeyTop As Integer
        JoinCloseUp(DateTimePicker1)
        ' A failure while reading the registry jumps to L0, which skips the geometry restore and
        ' keeps the designer size. On a first run OpenSubKey gives Nothing for a missing key, and
        ' the GetValue call that follows then fails.
        On Error GoTo L0
        regKey = Registry.CurrentUser.OpenSubKey(RegistryKeyName())
        IWidth = CInt(regKey.GetValue("入力画面Width"))
        IHeight = CInt(regKey.GetValue("入力画面Height"))
        IKeyLeft = CInt(regKey.GetValue("入力画面Left"))
        IKeyTop = CInt(regKey.GetValue("入力画面Top"))
        regKey.Close()
        SetDesktopLocation(IKeyLeft, IKeyTop)
        ' CInt of a missing value gives 0, so a zero width means no size was saved. Both
        ' dimensions then fall back to 965 by 593.
        If IWidth = 0 Then
            IWidth = 965
            IHeight = 593
        End If
        Me.Width = IWidth
        Me.Height = IHeight
L0:
        ' Column widths are fixed fractions of the grid width that add up to 100 percent. For
        ' example, a 900-pixel grid gives 135, 360, 225 and 180. ResizeEnd repeats the same split.
        DataGridView1.Columns(0).Width = (DataGridView1.Width * 0.15)
        DataGridView1.Columns(1).Width = (DataGridView1.Width * 0.4)
        DataGridView1.Columns(2).Width = (DataGridView1.Width * 0.25)
        DataGridView1.Columns(3).Width = (DataGridView1.Width * 0.2)
        ' Turns error trapping off, so a fault while the lists are filled is not sent to L0.
        On Error GoTo 0
        Me.WindowState = Windows.Forms.FormWindowState.Normal
        ComboBox1.Items.Clear()
        ' groupSyurui is read from element 1 upward, so element 0 never reaches the combo.
        If groupSyurui IsNot Nothing Then
            For i As Integer = 1 To UBound(groupSyurui, 1)
                ComboBox1.Items.Add(groupSyurui(i))
            Next
        End If
        ' With no stored records at all, focus goes to Button2 and a simulated Enter clicks it,
        ' which puts the form straight into new-project mode.
        If zenwpdatasu = 0 Then
            Button2.Select()
            SendKeys.Send("{Enter}")
        Else
            ListBox1.Items.Clear()
            ' PjSyurui is also read from element 1, so ListBox1 position i holds PjSyurui(i + 1).
            ' This is why the other handlers add 1 to SelectedIndex to get the project number.
            For i As Integer = 1 To UBound(PjSyurui, 1)
                ListBox1.Items.Add(PjSyurui(i))
            Next
            ' From here on, any error, such as a CurrentPJindex outside the list, ends the load
            ' silently at L1. CurrentPJindex is 1-based, so a value of 3 selects list position 2.
            On Error GoTo L1
            ListBox1.SelectedIndex = CurrentPJindex - 1
            ' With no projects listed, the form switches to new-project mode, shown by the
            ' DeepPink Button2, and waits for a name.
            If ListBox1.Items.Count > 0 Then
                TextBox1.Text = CStr(ListBox1.Items.Item(ListBox1.SelectedIndex))
                ListBox1.SetSelected(ListBox1.SelectedIndex, True)
            Else
                Me.Button2.BackColor = Color.DeepPink
                Button2.ForeColor = Color.White
                NewPj = True
                TextBox1.Select()
            End If
        End If

L1:
    End Sub

    ''' <summary>
    ''' Enter on the project list confirms the highlighted project, as a double-click does.
    ''' </summary>
    Private Sub ListBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            PJSelect()
        End If
    End Sub
    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        PJSelect()
    End Sub
    Private Sub TextBox1_Gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        TextBox1.BackColor = Color.Yellow
        ' Puts the caret at the end so that typing appends to the text rather than replacing it.
        ' TextBox2 to TextBox4 follow the same pattern.
        TextBox1.SelectionStart = TextBox1.TextLength
    End Sub
    ''' <summary>
    ''' Escape clears the entry. Enter with a name decides whether that name starts a new project or
    ''' resumes an existing one, then moves focus on. Both NewPj branches share the labels L0, L1
    ''' and L3.
    ''' </summary>
    Private Sub Textbox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Dim Index As Integer            '選択規定の取り消し短縮ファイルデータの対応index取得のため
        Dim wkselectindex As Integer    '作業中のSelectIndexを一時記憶する
        If e.KeyCode = Keys.Escape Then 'なんらかの取り消し動作
            TextBox1.Text = Nothing : TextBox2.Text = Nothing : TextBox3.Text = Nothing : TextBox4.Text = Nothing
            Me.ComboBox1.Text = Nothing : DataGridView1.Rows.Clear() '入力事後処理
        ElseIf e.KeyData = Keys.Enter And TextBox1.Text <> "" Then '入力事後処理
            Dim response As Microsoft.VisualBasic.MsgBoxResult
            ' 1-based project number of the current list selection. It is replaced at L3 when the
            ' typed name differs from the selected item.
            wkselectindex = ListBox1.SelectedIndex + 1
            ' PjSyurui is copied into an ArrayList only so names can be searched with IndexOf.
            ' Because PjSyurui is read from element 1, a found position equals the 1-based project
            ' number.
            Dim Wp3proj As New ArrayList
            Wp3proj.AddRange(PjSyurui)
            If NewPj Then
                Me.Button2.BackColor = Color.DeepPink
                Button2.ForeColor = Color.White
                ' In new-project mode, a name already on file asks for confirmation. An unknown
                ' name goes straight to L0.
                If Wp3proj.IndexOf(TextBox1.Text) > 0 Then
                    response = MsgBox("同名のプロジェクトが既に記録されていますが，" & vbCrLf & "新しいプロジェクトとして別に記録してよろしいですね", MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question, "新プロジェクトの確認")
                Else
                    NewPj = True
                    GoTo L0
                End If
                ' Yes falls through the empty case into L0 and keeps new-project mode. No turns
                ' the entry into a lookup of the existing project through L3. Cancel resets
                ' through L1, and any other answer leaves the handler with nothing changed.
                Select Case response
                    Case Microsoft.VisualBasic.MsgBoxResult.Yes '新プロジェクトとして処理

                    Case Microsoft.VisualBasic.MsgBoxResult.No
                        NewPj = False
                        Button2.BackColor = Color.Thistle
                        Button2.ForeColor = Color.Black
                        GoTo L3
                    Case Microsoft.VisualBasic.MsgBoxResult.Cancel
                        GoTo L1
                    Case Else
                        Exit Sub
                End Select
' L0 accepts the name as a new project. The name is appended to ListBox1 only; PjSyurui grows
' later, in Button1. The detail fields are emptied and focus moves to the group combo.
L0:             NewPj = True
                Me.Button2.BackColor = Color.DeepPink
                Button2.ForeColor = Color.White
                ListBox1.Items.Add(TextBox1.Text)
                TextBox1.BackColor = Color.DeepPink
                TextBox2.Text = Nothing : TextBox3.Text = Nothing : TextBox4.Text = Nothing
                Me.ComboBox1.Text = Nothing : DataGridView1.Rows.Clear() '入力事後処理
                ComboBox1.BackColor = Color.Yellow
                ComboBox1.Enabled = True
                ComboBox1.Select()
                Exit Sub

' L1 abandons the name, leaves new-project mode and returns focus to an empty TextBox1.
L1:             NewPj = False
                TextBox1.Text = ""
                TextBox2.Text = Nothing : TextBox3.Text = Nothing : TextBox4.Text = Nothing
                ComboBox1.Text = Nothing : DataGridView1.Rows.Clear() '入力事後処理
                Me.Button2.BackColor = Color.Thistle
                Button2.ForeColor = Color.Black
                TextBox1.Select()
                Exit Sub
            Else
                If Wp3proj.IndexOf(TextBox1.Text) = -1 Then
                    response = MsgBox("未登録の新プロジェクトです", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.Critical)
                    If response = Microsoft.VisualBasic.MsgBoxResult.Cancel Then
                        GoTo L1
                    Else
                        NewPj = True
                        GoTo L0
                    End If
                End If
            End If
' L3 loads the existing project. With an empty list there is nothing to look up, so focus simply
' moves to the group.
L3:         If ListBox1.Items.Count = 0 Then
                ComboBox1.Select()
                Exit Sub
            Else
                ' When the typed name differs from the selected item, the project number comes
                ' from the name search instead. With duplicate names, IndexOf returns the first
                ' match.
                If CStr(ListBox1.SelectedItem) <> TextBox1.Text Then wkselectindex = Wp3proj.IndexOf(TextBox1.Text)
                ' The group and the TextBox4 date are taken from the project's first record,
                ' PjSiwakeData(project, 1).
                ComboBox1.Text = wp3group(PjSiwakeData(CInt(wkselectindex), 1))
                Index = PjSiwakeData(CInt(wkselectindex), 1)
                ComboBox1.SelectedItem = ComboBox1.Text
                ' IndexOf gives -1 for a group that is not among the combo items.
                ComboBox1.SelectedIndex = ComboBox1.Items.IndexOf(ComboBox1.Text)
                TextBox4.Text = wp3Zissibi(Index)
                ' Kept so that TextBox4_KeyDown can tell whether the user later changes the date.
                karizissibi = wp3Zissibi(Index)
                Me.TextBox3.BackColor = Color.Yellow
                ' Shows the offset list. Selecting its first entry fires
                ' ListBox2_SelectedIndexChanged, which fills TextBox3. Focusing the list then
                ' makes ListBox2_Gotfocus select entry 6, so TextBox3 ends up equal to the
                ' TextBox4 date.
                ListBox2.Visible = True
                TextBox1.BackColor = Color.White
                ListBox2.SelectedIndex = 0
                ListBox2.Select()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the calendar for the scheduled date, starting from the current text when that parses
    ''' as a date. The Tag tells CloseUp where to write the result.
    ''' </summary>
    Private Sub TextBox3_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.DoubleClick
        '作業予定入力用カレンダー表示
        If IsDate(TextBox3.Text) Then
            DateTimePicker1.Value = TextBox3.Text
        End If
        DateTimePicker1.Visible = True
        DateTimePicker1.Tag = "tx3"
        DateTimePicker1.Select()
    End Sub

    ''' <summary>
    ''' Writes the picked date to whichever target the Tag names, then clears the Tag and hides both
    ''' the picker and the offset list. For the grid target, it also writes the row's dates back to
    ''' its record and marks the data as changed.
    ''' </summary>
    Private Sub DateTimePicker1_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.CloseUp
        Dim index As Integer
        If DateTimePicker1.Tag = "tx3" Then
            Me.TextBox3.Text = Me.DateTimePicker1.Value.ToShortDateString
            TextBox3.Select()
        ElseIf DateTimePicker1.Tag = "tx4" Then
            Me.TextBox4.Text = Me.DateTimePicker1.Value.ToShortDateString
            TextBox4.Select()
        ElseIf DateTimePicker1.Tag = "datagridview1" Then
            ' Grid row r of the selected project maps to record PjSiwakeData(project, r + 1),
            ' where project is the list position plus 1. For example, list position 0 and grid row
            ' 2 read PjSiwakeData(1, 3).
            index = PjSiwakeData(ListBox1.SelectedIndex + 1, DataGridView1.CurrentRow.Index + 1)
            DataGridView1.CurrentCell.Value = Me.DateTimePicker1.Value.ToShortDateString
            ' Both date columns, 0 and 3, are copied back whichever one was edited, so the arrays
            ' stay in step with the grid.
            wp3Sagyoyoteibi(index) = DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value
            wp3Syoribi(index) = CStr(DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value)
            wp3datachange = True : WP3DFChanged = False : 再表示必要 = True
            DataGridView1.Select()
        End If
        ' Clearing the Tag means a later CloseUp without a new target writes nothing.
        Me.DateTimePicker1.Tag = Nothing
        DateTimePicker1.Visible = False
        Me.ListBox2.Visible = False
    End Sub
    ''' <summary>
    ''' Commits one work record when all four text fields are filled, then commits any pending new
    ''' group and new project. It rebuilds ListBox1, reselects the project and asks whether to keep
    ''' entering. zenwpdatasu is incremented before the ReDim calls so that the new last element
    ''' exists when it is written.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TextBox1.Text <> "" And TextBox2.Text <> "" And TextBox3.Text <> "" And TextBox4.Text <> "" Then
            'データの追加登録処理
            zenwpdatasu = zenwpdatasu + 1
            'New項目を追加したため，関連する配列の上限数を１つ上げる
            ReDim Preserve wp3group(zenwpdatasu)
            ' Each record array here is kept at the same upper bound, zenwpdatasu, so they all
            ' grow together before the new index is filled in below.
            ReDim Preserve wp3Zissibi(zenwpdatasu)
            ReDim Preserve wp3Project(zenwpdatasu)
            ReDim Preserve wp3Sagyo(zenwpdatasu)
            ReDim Preserve wp3Sagyoyoteibi(zenwpdatasu)
            ReDim Preserve wp3Bikoran(zenwpdatasu)
            ReDim Preserve WP3DelKill(zenwpdatasu)
            ReDim Preserve WP3TmpDataSelialNumber(zenwpdatasu)
            ReDim Preserve tmpWP3TmpDataSelialNumber(zenwpdatasu)
            ReDim Preserve wp3FileData(zenwpdatasu)
            ReDim Preserve wp3Syoribi(zenwpdatasu)
            ReDim Preserve wp3MarkOnOff(zenwpdatasu)
            ' The placeholder group that PJSelect shows for an empty group is stored back as an
            ' empty string.
            If ComboBox1.Text = "なし" Then wp3group(zenwpdatasu) = "" Else wp3group(zenwpdatasu) = ComboBox1.Text
            wp3Zissibi(zenwpdatasu) = TextBox4.Text
            wp3Project(zenwpdatasu) = TextBox1.Text
            wp3Sagyo(zenwpdatasu) = TextBox2.Text
            wp3Sagyoyoteibi(zenwpdatasu) = TextBox3.Text
            wp3Bikoran(zenwpdatasu) = ""
            WP3DelKill(zenwpdatasu) = Nothing
            WP3TmpDataSelialNumber(zenwpdatasu) = "newAdded"
            wp3FileData(zenwpdatasu) = ""
            wp3Syoribi(zenwpdatasu) = Nothing
            wp3MarkOnOff(zenwpdatasu) = False
        Else
            TextBox1.Select()  '必須エリアは，原則入力必須であることを再度示す
            Exit Sub
        End If
        ' A new group is appended only after the record has been stored, so an incomplete entry
        ' that exits above never adds it. It goes into groupSyurui, into both combo lists and into
        ' WorkCheck's group list.
        If NewGroup Then
            Groupsu = Groupsu + 1
            ReDim Preserve groupSyurui(Groupsu)                 'グループsyuruiは，複数形　Group"s"
            ReDim Preserve GroupsiteiTitlemei(Groupsu)
            ReDim Preserve NenkanColwidth(Groupsu)          '2017/11/06表示枠の初期幅を表示する
            ReDim Preserve GListIndexSelected(Groupsu + 1)  'WorkCheckのグループ選択（0～Groupsu+1）
            NenkanColwidth(Groupsu) = 300
            groupSyurui(Groupsu) = ComboBox1.Text
            GroupsiteiTitlemei(Groupsu) = "実施日"     'グループ命名日を非表示にし，日付を自動表示する
            ComboBox1.Items.Add(ComboBox1.Text)           '入力上の選択colombo用
            WorkCheck.GroupSelectList.Items.Add(ComboBox1.Text)
            '一覧表示上の選択用
            NewGroup = False                                    'データ入力の中でのグループ追加データ処理は完了した
        End If
        ' The project arrays grow to PJsu. The name and the TextBox4 date are stored, and the four
        ' font arrays get a default face, size 10, black and regular style.
        If NewPj Then
            '新規プロジェクト追加データ処理                     2017/10/08 以下PjSyurui :PjListとする
            PJsu = PJsu + 1                              'rowPj 及び PjListArray(,) 1次元増加のため等
            ReDim Preserve PjSyurui(PJsu)                       '新規プロジェクトを追加したため
            ReDim Preserve PjZissibi(PJsu)                      '新規プロジェクトを追加したため
            ReDim Preserve PJFontArry1(PJsu)                        'フォント記録領域を追加
            ReDim Preserve PJFontArry2(PJsu)
            ReDim Preserve PJFontArry3(PJsu)
            ReDim Preserve PJFontArry4(PJsu)
            PjSyurui(PJsu) = TextBox1.Text                      '2017/10/08
            PjZissibi(PJsu) = TextBox4.Text
            PJFontArry1(PJsu) = "ＭＳ Ｐ明朝"
            PJFontArry2(PJsu) = CInt(10)
            PJFontArry3(PJsu) = Color.Black
            PJFontArry4(PJsu) = FontStyle.Regular
        End If
        'PJの補充
        WorkCheck.プロジェクト種類()                                         'Workcheck.vbの関連サブに飛ぶ
        ' ListBox1 is rebuilt from PjSyurui, which drops any provisional name that L0 added. The
        ' project is then found again by both name and date, because two projects may share a name
        ' with different dates. PjZissibi(i + 1) lines up with list position i.
        ListBox1.Items.Clear()
        For i As Integer = 1 To PJsu
            ListBox1.Items.Add(PjSyurui(i))
        Next
        For i As Integer = 0 To ListBox1.Items.Count - 1
            If ListBox1.Items.Item(i) = TextBox1.Text And PjZissibi(i + 1) = TextBox4.Text Then
                ' Setting SelectedIndex fires ListBox1_SelectedIndexChanged, which reloads the
                ' date, group and grid for that project.
                ListBox1.SelectedIndex = i
                Exit For
            End If
        Next
        NewPj = False
        Button2.BackColor = Color.Thistle
        Button2.ForeColor = Color.Black
        作業内容一覧()
        Dim retcode As DialogResult
        retcode = System.Windows.Forms.MessageBox.Show("登録完了しました V(^.^;)" & vbCrLf & "入力を続けますか？", "継続・終了の確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, 0)
        'wp3 data(Mem)に変更が出て、セーブしていないデータ有りに。そしてGroupSearchModeへの参照必要を全てTrueとして（toDoListも表示前）再表示。
        wp3datachange = True : WP3DFChanged = False : 再表示必要 = True
        ' No closes the window, and FormClosed then shows the overview window.
        If retcode = DialogResult.No Then
            Close()
            If WP3bas.PerProjectFirstLoad = False Then WorkCheck.Show()
        End If

        ' To continue, only the work text and the scheduled date are cleared and TextBox1 is
        ' locked, so the next record goes to the same project, group and date.
        TextBox2.Text = "" : TextBox3.Text = "" : TextBox3.BackColor = Color.Yellow
        Button1.BackColor = Color.DarkBlue : Button1.ForeColor = Color.White : TextBox1.Enabled = False
        TextBox3.Select()
    End Sub
    Private Sub TextBox2_Gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus
        TextBox2.BackColor = Color.Yellow
        TextBox2.SelectionStart = TextBox2.TextLength
    End Sub
    ''' <summary>
    ''' Enter with text moves focus to Button1, so a second Enter commits the record.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyData = Keys.Enter And TextBox2.Text <> "" Then
            TextBox2.BackColor = Color.White
            Button1.Select()                                  'データ入力のPrevent Window Leayout Vertically
        ElseIf e.KeyCode = Keys.Escape Then  'なんらかの取り消し動作
            TextBox2.Text = ""
        End If
    End Sub

    Private Sub TextBox3_Gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.GotFocus
        TextBox3.BackColor = Color.Yellow
        TextBox2.BackColor = Color.White
        TextBox3.SelectionStart = TextBox3.TextLength 'テキストがあった場合に勝手に最後に飛んでしまうのを防止
    End Sub
    ''' <summary>
    ''' Enter on an empty scheduled date opens the offset list. A valid date moves on to the work
    ''' text, and an entry that does not parse is wiped while focus stays.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyData = Keys.Enter Then
            If TextBox3.Text = "" Then
                ListBox2.Visible = True
                ListBox2.Select()
                ' The picker is shown with the tx3 tag but is not focused, so its calendar opens
                ' only if the user clicks it.
                DateTimePicker1.Visible = True : DateTimePicker1.Tag = "tx3"
            Else
                If IsDate(TextBox3.Text) Then
                    TextBox3.BackColor = Color.White
                    TextBox2.Select()
                Else
                    TextBox2.BackColor = Color.White  '後ろで Textbox3.Selectをテスト
                    TextBox3.Text = ""
                    TextBox3.BackColor = Color.Yellow
                    TextBox3.Select()
                End If
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            TextBox3.Text = ""
        End If
    End Sub

    Private Sub TextBox4_Gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.GotFocus
        TextBox4.BackColor = Color.Yellow
        TextBox4.SelectionStart = TextBox4.TextLength
    End Sub
    ''' <summary>
    ''' With an empty date, both blocks open the calendar with the tx4 tag. The Exit Sub keeps the
    ''' date check below from running.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        If TextBox4.Text = "" And e.KeyData = Keys.Enter Then
            DateTimePicker1.Visible = True : DateTimePicker1.Tag = "tx4"
            DateTimePicker1.Select()
        End If

        If e.KeyData = Keys.Enter Then
            If TextBox4.Text = "" Then
                DateTimePicker1.Visible = True
                DateTimePicker1.Tag = "tx4"
                DateTimePicker1.Select()
                Exit Sub
            End If
            If IsDate(TextBox4.Text) Then                               '新たに入力された実施日がカレンダー入力の
                ' For an existing project, confirming a date that differs from the loaded one
                ' turns the entry into a new project. The selection is cleared, which
                ' SelectedIndexChanged ignores for -1. The detail fields and the grid are emptied,
                ' and the name is appended provisionally to ListBox1.
                If Not NewPj And karizissibi <> TextBox4.Text Then      '既成プロジェクトの実施日と異なる場合，
                    NewPj = True : ListBox1.SelectedIndex = -1          '新プロジェクトに変更
                    TextBox2.Text = Nothing : TextBox3.Text = Nothing
                    DataGridView1.Rows.Clear() '入力事後処理
                    ListBox1.Items.Add(TextBox1.Text)                   'プロジェクト名を新規追加する
                    TextBox3.Select()
                End If
                TextBox4.BackColor = Color.White
                ' The offset list is then offered so that TextBox3 can be derived from this date.
                TextBox3.BackColor = Color.Yellow : ListBox2.Visible = True
                ListBox2.SelectedIndex = 0
                ListBox2.Select()
            End If                                                   '入力終了
        ElseIf e.KeyCode = Keys.Escape Then  'なんらかの取り消し動作
            TextBox4.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' An empty group combo opens its drop-down on focus to prompt a choice.
    ''' </summary>
    Private Sub ComboBox1_Gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.GotFocus
        If ComboBox1.Text = "" Then
            ComboBox1.DroppedDown = True
            ComboBox1.BackColor = Color.Yellow
        End If
    End Sub
    ''' <summary>
    ''' Enter with text records in NewGroup whether the group is new, meaning not among the items,
    ''' and moves on to the TextBox4 date. The double-click handler below does the same.
    ''' </summary>
    Private Sub ComboBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyDown
        If e.KeyData = Keys.Enter And ComboBox1.Text <> "" Then
            ComboBox1.BackColor = Color.White
            If ComboBox1.Items.IndexOf(ComboBox1.Text) = -1 Then
                NewGroup = True
            Else
                NewGroup = False
            End If
            TextBox4.Select()
        End If
    End Sub
    Private Sub ComboBox1_DoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox1.DoubleClick
        If ComboBox1.Text <> "" Then
            ComboBox1.BackColor = Color.White
            If ComboBox1.Items.IndexOf(ComboBox1.Text) = -1 Then
                NewGroup = True
            Else
                NewGroup = False
            End If
            TextBox4.Select()
        End If
    End Sub
    ''' <summary>
    ''' Arrow keys copy the highlighted project into the name box and leave new-project mode.
    ''' </summary>
    Private Sub ListBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox1.KeyUp
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then
            TextBox1.Text = ListBox1.SelectedItem
            NewPj = False : Button2.BackColor = Color.Thistle
            Button2.ForeColor = Color.Black
        End If
    End Sub
    ''' <summary>
    ''' Runs on every selection change, including changes made in code. A cleared selection (-1) is
    ''' ignored, so clearing it in TextBox4_KeyDown reloads nothing.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If ListBox1.SelectedIndex = -1 Then Exit Sub
        TextBox1.Text = ListBox1.SelectedItem
        NewPj = False : TextBox4.Text = "" : ComboBox1.Text = ""       '扱い進行中のプロジェクトが選択されたことなので、，NewProject = False。
        Dim index As Integer
        ' The project's first record supplies its date and group. The date is kept in karizissibi
        ' for later comparison.
        index = PjSiwakeData(ListBox1.SelectedIndex + 1, 1)
        TextBox4.Text = wp3Zissibi(index)
        karizissibi = TextBox4.Text
        ComboBox1.Text = wp3group(index)
        ListBox2.Visible = False
        作業内容一覧()
        ' Cleared after the grid is filled, so the next record starts empty.
        TextBox2.Text = "" : TextBox3.Text = ""
    End Sub
    ''' <summary>
    ''' Cancels the current entry. It clears every field and the grid, hides the pickers, returns to
    ''' existing-project mode and puts focus on the name.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        TextBox1.Text = Nothing : TextBox2.Text = Nothing : TextBox3.Text = Nothing : TextBox4.Text = Nothing
        Me.ComboBox1.Text = Nothing : DataGridView1.Rows.Clear() '入力事後処理、Datagridviewのデータクリア
        Me.ListBox2.Visible = False
        TextBox2.Text = "" : TextBox3.Text = ""
        Me.DateTimePicker1.Visible = False
        NewPj = False : Button2.BackColor = Color.Thistle
        Button2.ForeColor = Color.Black
        TextBox1.Select()
    End Sub
    ''' <summary>
    ''' Fills DataGridView1 with the selected project's records. PjSiwakeDatasu gives the row count
    ''' and PjSiwakeData gives each row's record index. The columns show wp3Sagyoyoteibi, wp3Sagyo,
    ''' wp3group and wp3Syoribi.
    ''' </summary>
    Private Sub 作業内容一覧()
        Dim A_number As Integer
        Dim Index As Integer
        DataGridView1.Rows.Clear() '入力事後処理
        ' With no records at all, the lookup tables are not read.
        If zenwpdatasu = 0 Then
            Exit Sub
        End If

        ' Count for project SelectedIndex + 1. For example, list position 1 reads
        ' PjSiwakeDatasu(2).
        A_number = PjSiwakeDatasu(ListBox1.SelectedIndex + 1)
        For rowcount = 1 To A_number
            DataGridView1.Rows.Add(1)
            ' The alternating row colours apply to the whole grid.
            Me.DataGridView1.RowsDefaultCellStyle.BackColor = Color.LavenderBlush
            Me.DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.LightCyan
            ' Grid row rowcount - 1 displays record PjSiwakeData(project, rowcount). CellEndEdit
            ' and CloseUp rely on the same mapping to write edits back.
            Index = PjSiwakeData(ListBox1.SelectedIndex + 1, rowcount)
            DataGridView1.Item(0, rowcount - 1).Value = wp3Sagyoyoteibi(Index)
            DataGridView1.Item(1, rowcount - 1).Value = wp3Sagyo(Index)
            DataGridView1.Item(2, rowcount - 1).Value = CStr(wp3group(Index))
            DataGridView1.Item(3, rowcount - 1).Value = wp3Syoribi(Index)

        Next
    End Sub
    ''' <summary>
    ''' When the calendar opens for TextBox3, it starts on the date already typed there.
    ''' </summary>
    Private Sub DateTimePicker1_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.DropDown
        If DateTimePicker1.Tag = "tx3" And IsDate(TextBox3.Text) Then
            DateTimePicker1.Value = CDate(TextBox3.Text)
        End If
    End Sub
    ''' <summary>
    ''' Focusing the picker sends F4, which opens its calendar, so every Select() on the picker
    ''' shows the drop-down straight away.
    ''' </summary>
    Private Sub DateTimePicker1_Gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.GotFocus
        SendKeys.Send("{F4}")
    End Sub

    ''' <summary>
    ''' Closes only when the scheduled date or the work text is empty. Otherwise it asks the user to
    ''' press Cancel first.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If TextBox3.Text = Nothing Or TextBox2.Text = Nothing Then
            Me.Close()
            If WP3bas.PerProjectFirstLoad = False Then WorkCheck.Show()
        Else
            MsgBox("Cancelをクリックしてから「GoCheck」or 「入力編集作業終了」をクリックしてください")
        End If
    End Sub

    ''' <summary>
    ''' Writes an edited cell back to the record array that matches its column, using the same
    ''' project and row mapping as the grid fill, and flags the data as changed.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        '追加入力された行の入力データは，PJSiwakeData上では，PJsiwakeIndex(行)に記録
        Dim PJSiwakeIndex As Integer
        ' Any failure, such as a row beyond the project's mapped records or a value that cannot be
        ' assigned, ends the handler at L0 without setting the changed flags.
        On Error GoTo L0
        PJSiwakeIndex = PjSiwakeData(ListBox1.SelectedIndex + 1, DataGridView1.CurrentRow.Index + 1)
        Select Case DataGridView1.CurrentCell.ColumnIndex
            Case 0
                wp3Sagyoyoteibi(PJSiwakeIndex) = DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value
            Case 1
                wp3Sagyo(PJSiwakeIndex) = DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value
            Case 2
                wp3group(PJSiwakeIndex) = DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value
            Case 3
                wp3Syoribi(PJSiwakeIndex) = DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value
        End Select
        'wp3 data(Mem)に変更が出て、セーブしていないデータ有りに。そしてGroupSearchModeへの参照必要をTrueとする。
        wp3datachange = True : WP3DFChanged = False : 再表示必要 = True
L0:
    End Sub
    ''' <summary>
    ''' A double-click on a date column (0 or 3) opens the calendar for the grid, starting from the
    ''' first ten characters of the cell. Resume Next keeps an empty or non-date cell from stopping
    ''' the handler.
    ''' </summary>
    Private Sub DataGridView1_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDoubleClick
        If DataGridView1.CurrentCell.ColumnIndex = 0 Or DataGridView1.CurrentCell.ColumnIndex = 3 Then
            DateTimePicker1.Tag = "datagridview1"
            On Error Resume Next
            DateTimePicker1.Visible = True
            DateTimePicker1.Value = Strings.Left(DataGridView1.CurrentCell.Value, 10)
            DateTimePicker1.Select()
        End If
    End Sub

    ''' <summary>
    ''' Goes to WorkCheck or PerProjectCheck, depending on PerProjectFirstLoad, but only while no
    ''' scheduled date is being entered.
    ''' </summary>
    Private Sub GoWorkCheckToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GoWorkCheckToolStripMenuItem.Click
        If TextBox3.Text = Nothing Then
            Me.Close()
            If PerProjectFirstLoad = False Then WorkCheck.Show() Else PerProjectCheck.Show()
        Else
            MsgBox("Cancelをクリックしてから「GoCheck」or 「入力編集作業終了」をクリックしてください")
        End If
    End Sub

    ''' <summary>
    ''' Focusing the offset list selects entry 6, which copies the TextBox4 date unchanged into
    ''' TextBox3.
    ''' </summary>
    Private Sub ListBox2_Gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox2.GotFocus
        ListBox2.SelectedIndex = 6
    End Sub
    ''' <summary>
    ''' Enter confirms the offset, hides the list and moves on to the work text.
    ''' </summary>
    Private Sub ListBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox2.KeyDown
        If e.KeyCode = Keys.Enter Then
            作業予定日入力()
            ListBox2.Visible = False
            TextBox3.BackColor = Color.White
            TextBox2.Select()
        End If
    End Sub
    ''' <summary>
    ''' Each selection change, whether by keyboard, mouse or code, recomputes TextBox3 at once.
    ''' </summary>
    Private Sub ListBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox2.SelectedIndexChanged
        作業予定日入力()
    End Sub
    Private Sub ListBox2_DoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox2.DoubleClick
        作業予定日入力()
        ListBox2.Visible = False
        TextBox3.Select()
    End Sub
    ''' <summary>
    ''' Derives the scheduled date in TextBox3 from the TextBox4 date, using the offset at the
    ''' selected ListBox2 position. Positions 0 to 5 are two months, one month, 14, 10, 7 and 3 days
    ''' before; 6 is the same day; 7 to 12 mirror these after; and 13 is today. For example,
    ''' position 4 gives the date seven days earlier. With no selection (-1), nothing changes.
    ''' </summary>
    Private Sub 作業予定日入力()

        Select Case ListBox2.SelectedIndex
            Case 0
                TextBox3.Text = DateAdd(DateInterval.Month, -2, CDate(TextBox4.Text))
            Case 1
                TextBox3.Text = DateAdd(DateInterval.Month, -1, CDate(TextBox4.Text))
            Case 2
                TextBox3.Text = DateAdd(DateInterval.Day, -14, CDate(TextBox4.Text))
            Case 3
                TextBox3.Text = DateAdd(DateInterval.Day, -10, CDate(TextBox4.Text))
            Case 4
                TextBox3.Text = DateAdd(DateInterval.Day, -7, CDate(TextBox4.Text))
            Case 5
                TextBox3.Text = DateAdd(DateInterval.Day, -3, CDate(TextBox4.Text))
            Case 6
                TextBox3.Text = TextBox4.Text
            Case 7
                TextBox3.Text = DateAdd(DateInterval.Day, 3, CDate(TextBox4.Text))
            Case 8
                TextBox3.Text = DateAdd(DateInterval.Day, 7, CDate(TextBox4.Text))
            Case 9
                TextBox3.Text = DateAdd(DateInterval.Day, 10, CDate(TextBox4.Text))
            Case 10
                TextBox3.Text = DateAdd(DateInterval.Day, 14, CDate(TextBox4.Text))
            Case 11
                ' A month step keeps the day number and, as DateAdd does, moves to the last day of
                ' the target month when that month is shorter.
                TextBox3.Text = DateAdd(DateInterval.Month, 1, CDate(TextBox4.Text))
            Case 12
                TextBox3.Text = DateAdd(DateInterval.Month, 2, CDate(TextBox4.Text))
            Case 13
                TextBox3.Text = FormatDateTime(Today.ToShortDateString, DateFormat.GeneralDate)
        End Select
    End Sub
    ''' <summary>
    ''' The right button shows the offset list. The left button shows the calendar for TextBox3,
    ''' starting from a valid typed date.
    ''' </summary>
    Private Sub TextBox3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox3.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            DateTimePicker1.Visible = False : ListBox2.Visible = True
            ListBox2.Select()
        ElseIf e.Button = System.Windows.Forms.MouseButtons.Left Then
            ListBox2.Visible = False : DateTimePicker1.Visible = True
            DateTimePicker1.Tag = "tx3"
            If IsDate(TextBox3.Text) Then
                DateTimePicker1.Value = TextBox3.Text
            End If
            DateTimePicker1.Select()
        End If
    End Sub

    ''' <summary>
    ''' A double-click opens the calendar for the project date.
    ''' </summary>
    Private Sub TextBox4_DoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox4.DoubleClick
        DateTimePicker1.Visible = True
        DateTimePicker1.Tag = "tx4"
        DateTimePicker1.Select()
    End Sub
    ''' <summary>
    ''' Clicking the date of an existing project warns that a different date makes a new project. OK
    ''' switches to new-project mode at once, clearing the scheduled date and the grid. Cancel keeps
    ''' existing-project mode.
    ''' </summary>
    Private Sub TextBox4_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox4.MouseClick
        If NewPj = False Then
            Dim retcode As DialogResult
            retcode = System.Windows.Forms.MessageBox.Show("同名のプロジェクトが有りますが、" & vbCrLf &
                                                           "実施日が異なると新しいプロジェクトとされます。", "", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, 0)
            If retcode = DialogResult.Cancel Then
                Button2.BackColor = System.Drawing.Color.Thistle
                Button2.ForeColor = Color.Black
                Exit Sub
            Else
                TextBox3.Text = Nothing                     '新しいプロジェクトを入力する際は，入力順を矻る
                TextBox3.BackColor = Color.White
                TextBox4.Select()
                ListBox2.Visible = False
                DataGridView1.Rows.Clear()
                NewPj = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hovering over an empty group combo opens its list, and leaving the combo closes it.
    ''' </summary>
    Private Sub ComboBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.MouseEnter
        If ComboBox1.Text = "" Then
            ComboBox1.DroppedDown = True
        End If
    End Sub

    Private Sub ComboBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.MouseLeave
        ComboBox1.DroppedDown = False

    End Sub
    Private Sub TextBox4_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.MouseEnter
        Me.Label6.Text = "ダブルクリックしてカレンダーからの入力"
    End Sub

    Private Sub TextBox3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.MouseEnter
        Me.Label6.Text = "クリックしてカレンダーからの入力"
    End Sub
    ''' <summary>
    ''' Button1 turns yellow with a red border while it has focus and returns to dark blue when it
    ''' loses focus. This shows when Enter will commit.
    ''' </summary>
    Private Sub Button1_Gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.GotFocus
        Me.Button1.BackColor = Color.Yellow
        Button1.ForeColor = Color.Black
        Button1.FlatAppearance.BorderColor = Color.Red
    End Sub

    Private Sub Button1_Lostfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.LostFocus
        Me.Button1.BackColor = Color.DarkBlue
        Button1.ForeColor = Color.White
        Button1.FlatAppearance.BorderColor = Color.Yellow
    End Sub
    ''' <summary>
    ''' A new project keeps its DeepPink name box after focus leaves, while an existing one turns
    ''' white.
    ''' </summary>
    Private Sub TextBox1_Lostfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        If NewPj = False Then
            TextBox1.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' A double-click acts as Enter and runs the confirm logic in Textbox1_KeyDown.
    ''' </summary>
    Private Sub TextBox1_DoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox1.DoubleClick
        SendKeys.Send("{Enter}")
    End Sub
    ''' <summary>
    ''' Saves the size and position under the same key and value names that Load reads. CreateSubKey
    ''' opens the key or creates it when it is absent.
    ''' </summary>
    Private Sub WP3Input_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim regKey As RegistryKey
        '最後の終了時のForm状態を記録
        regKey = Registry.CurrentUser.CreateSubKey(RegistryKeyName())
        regKey.SetValue("入力画面Width", Me.Width)
        regKey.SetValue("入力画面Height", Me.Height)
        regKey.SetValue("入力画面Left", Me.DesktopLocation.X)
        regKey.SetValue("入力画面Top", Me.DesktopLocation.Y)


        regKey.Close()
    End Sub

    ''' <summary>
    ''' Recomputes the same column split as Load after the user resizes the window.
    ''' </summary>
    Private Sub WP3Input_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        DataGridView1.Columns(0).Width = (DataGridView1.Width * 0.15)
        DataGridView1.Columns(1).Width = (DataGridView1.Width * 0.4)
        DataGridView1.Columns(2).Width = (DataGridView1.Width * 0.25)
        DataGridView1.Columns(3).Width = (DataGridView1.Width * 0.2)

    End Sub
    ''' <summary>
    ''' Having any handler for this event suppresses the grid's default error dialog for bad cell
    ''' values.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        e.Cancel = False
    End Sub
    ''' <summary>
    ''' Loads the highlighted project into the entry fields and hands focus to the offset list. If
    ''' the project's first record has an empty group, ComboBox1 shows the placeholder and the
    ''' PjZissibi date is kept. Otherwise the group and the date come from that first record, and
    ''' the offset list is shown with entry 6 selected.
    ''' </summary>
    Private Sub PJSelect()
        TextBox1.Text = CStr(ListBox1.SelectedItem)
        TextBox4.Text = PjZissibi(ListBox1.SelectedIndex + 1)
        If wp3group(PjSiwakeData(ListBox1.SelectedIndex + 1, 1)) = "" Then
            ComboBox1.Text = "なし"
        Else
            ComboBox1.Text = wp3group(PjSiwakeData(ListBox1.SelectedIndex + 1, 1))
            Dim item As Integer
            item = PjSiwakeData(ListBox1.SelectedIndex + 1, 1)
            TextBox4.Text = wp3Zissibi(item)
            TextBox3.BackColor = Color.Yellow
            ListBox2.Visible = True
            ListBox2.SelectedIndex = 6
        End If
        ' Stored so that a later change to TextBox4 can be detected as a new project.
        karizissibi = TextBox4.Text
        TextBox1.BackColor = Color.White

        NewPj = False : Button2.BackColor = Color.Thistle
        Button2.ForeColor = Color.Black 'プロジェクト名をResistしておく
        TextBox1.Enabled = True
        ListBox2.Select()
    End Sub

    Private Sub TextBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.MouseEnter
        Me.Label6.Text = "Enter Key => 入力確定　　Escape => 表示消去"
    End Sub

    Private Sub DateTimePicker1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.MouseEnter
        Me.Label6.Text = "クリックしてカレンダーから入力"
    End Sub

    ''' <summary>
    ''' Runs whenever the window closes. It shows the matching overview window and then disposes the
    ''' form.
    ''' </summary>
    Private Sub WP3Input_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If WP3bas.PerProjectFirstLoad = False Then
            WorkCheck.Show()
        Else
            PerProjectCheck.Show()
        End If
        Dispose()
    End Sub

    Private Sub TextBox4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.MouseLeave
        Me.Label6.Text = ""
    End Sub

    Private Sub TextBox3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.MouseLeave
        Me.Label6.Text = ""
    End Sub

    Private Sub ListBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.MouseEnter

        Me.Label6.Text = "選択確定は，Enter　or 　ダブルクリック"
    End Sub

    Private Sub ListBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.MouseLeave

        Me.Label6.Text = ""
    End Sub

    ''' <summary>
    ''' Starts a new project. It clears every field and the grid, enables the name, date and group
    ''' boxes (Button1 locks the name after a save) and sets NewPj, shown by the DeepPink button.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Me.Button2.BackColor = Color.DeepPink
        Button2.ForeColor = Color.White : TextBox1.Enabled = True : TextBox1.Text = "" : TextBox2.Text = "" : TextBox3.Text = "" : TextBox4.Text = "" : ComboBox1.Text = ""
        TextBox4.Enabled = True : ComboBox1.Enabled = True : Me.ListBox2.Visible = False : TextBox3.BackColor = Color.White
        Me.DataGridView1.Rows.Clear() '入力事後処理
        NewPj = True : TextBox1.Select()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
    End Sub
End Class

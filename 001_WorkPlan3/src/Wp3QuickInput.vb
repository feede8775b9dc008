''' <summary>
''' Adds, edits and copies work-plan records held in parallel 1-based arrays shared with the rest of
''' the program, in one of three modes chosen by the form caption the caller sets: "Data 編集" edits
''' record CDSN, "Quick Data Input" appends or overwrites a task, and "RowDataをCopyして追加" copies a
''' record or a whole project under a new date. Each project is a PjSyurui/PjZissibi pair, and
''' PjSiwakeData(project, n) gives the record number of its n-th task. The user moves between fields
''' mostly with Enter, and a single DateTimePicker fills whichever date box OderCtl names when it
''' closes. Button1_Click checks the fields and calls 簡易データ入力, CopyAndAddition or データ編集, each of
''' which then calls WorkCheck's プロジェクト種類 and 表示対象年データ抽出. Load must run first, because it sets
''' FromWorkCheck and clears firstload, and the TextChanged handlers read both.
''' </summary>
Public Class Wp3QuickInput
    ''' <summary>
    ''' Names the text box ("Txt1", "Txt3" or "Txt4") that receives the date when the picker closes.
    ''' Any other value, Nothing included, leaves all three boxes as they are.
    ''' </summary>
    Dim OderCtl As String = Nothing
    ''' <summary>
    ''' True in edit mode and after a list row is clicked. It stops Enter in TextBox2/TextBox3 from
    ''' moving focus on, and it sends Button1_Click to データ編集 rather than to the add or copy writers.
    ''' </summary>
    Dim FromWorkCheck As Boolean = False
    ''' <summary>
    ''' Position of record CDSN's group in ComboBox1, used only while loading.
    ''' </summary>
    Dim Groupidx As Integer
    ''' <summary>
    ''' True while the project name in ComboBox2 is not in its list. 簡易データ入力 then appends a record
    ''' and registers a new project number.
    ''' </summary>
    Dim NewPj As Boolean = False
    ''' <summary>
    ''' Set by Enter in ComboBox1 and cleared once 簡易データ入力 has registered the group.
    ''' </summary>
    Dim newgroup As Boolean = False
    ''' <summary>
    ''' Set True by RadioButton4 and False by RadioButton3. It chooses between the whole-project
    ''' path and the single-record path in CopyAndAddition and データ編集, and it chooses the
    ''' confirmation text in Button1_Click.
    ''' </summary>
    Dim PJmarugotoEdit As Boolean = False
    ''' <summary>
    ''' Stays True until the end of Load, so the TextChanged handlers ignore the text that Load
    ''' itself puts into the fields.
    ''' </summary>
    Dim firstload As Boolean = True

    ''' <summary>
    ''' Opens the picker for the date box without seeding it, so the picker keeps whatever value it
    ''' last had.
    ''' </summary>
    Private Sub Label3_DoubleClick(sender As Object, e As System.EventArgs) Handles Label3.DoubleClick
        OderCtl = "Txt1"
        DateTimePicker1.Visible = True
        DateTimePicker1.Select()
    End Sub

    Private Sub Label5_DoubleClick(sender As Object, e As System.EventArgs) Handles Label5.DoubleClick
        OderCtl = "Txt3"
        ' Only the first 10 characters are kept, which drops anything that follows the date.
        ' Unlike Textbox3_DoubleClick there is no error handler here, so the text must convert to
        ' a Date.
        DateTimePicker1.Value = Strings.Left(TextBox3.Text, 10)  'dateに変換可能なString(yyyy/mm/dd....)
        DateTimePicker1.Visible = True
        DateTimePicker1.Select()
    End Sub

    Private Sub QuickDataInput_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        JoinCloseUp(DateTimePicker1)
        コンボ１へのグループItemの追加()
        コンボ2へのプロジェクト名の追加()
        ' QuickInpEdt reports to the caller which mode finished. Button1_Click sets it after an
        ' add or copy, and Button2_Click sets it to "".
        QuickInpEdt = Nothing
        ' The mode depends on an exact match with the caption, so a caller must use one of these
        ' three strings exactly. Any other caption leaves every field at its designer state.
        If Me.Text = "Data 編集" Then
            FromWorkCheck = True
            Button1.Text = "編集OK"
            Button2.Text = "Cancel"
            ' The group is found by name among the combo items. A CDSN of 0 or less falls back to
            ' the first item.
            If CDSN > 0 Then
                Groupidx = ComboBox1.Items.IndexOf(wp3group(CDSN))
            Else
                Groupidx = 0
            End If
            ' With no groups at all, an empty item is added so that Items(0) exists for the next
            ' line.
            If Groupsu = 0 Then ComboBox1.Items.Add("") : Groupidx = 0
            ComboBox1.Text = CStr(ComboBox1.Items(Groupidx))
            ComboBox2.Text = wp3Project(CDSN)
            TextBox1.Text = wp3Zissibi(CDSN)
            TextBox2.Text = wp3Sagyo(CDSN)
            TextBox3.Text = wp3Sagyoyoteibi(CDSN)
            TextBox4.Text = wp3Syoribi(CDSN)
            TextBox2.Enabled = True
            TextBox3.Enabled = True
            TextBox4.Enabled = True
            Label4.Enabled = True
            Label5.Enabled = True
            Panel1.Visible = True
            Label8.Visible = True
        ElseIf Me.Text = "Quick Data Input" Then
            FromWorkCheck = False
            Button1.Text = "追加・編集OK"
            TextBox4.Text = Nothing
            TextBox4.Enabled = False
            ComboBox1.Enabled = True
            ComboBox2.Enabled = True
            ComboBox1.Text = ""
            ComboBox2.Text = ""
            TextBox2.Text = ""
            Panel1.Visible = False
            Label8.Visible = False
            ComboBox1.Select()
        ElseIf Me.Text = "RowDataをCopyして追加" Then
            FromWorkCheck = False
            Button1.Text = "CopyOK"
            Button2.Text = "Cancel"
            ComboBox1.Enabled = False
            ComboBox2.Enabled = False
            TextBox2.Text = wp3Sagyo(CDSN)
            TextBox3.Text = wp3Sagyoyoteibi(CDSN)
            TextBox2.Enabled = False
            TextBox3.Enabled = False
            TextBox4.Text = Nothing
            TextBox4.Enabled = False
            Panel1.Visible = True
            Label8.Visible = True
            CpAddPJ = True
            TextBox1.Select()
        End If
        ' From here on, the TextChanged handlers react to edits.
        firstload = False
        Dim s1 As Integer = WorkCheck.DataGridView1.Rows.Count
    End Sub

    ''' <summary>
    ''' Group g is stored as item g-1. Each slot is first added as a placeholder and then replaced
    ''' by its name. A Groupsu of 0 leaves the combo empty.
    ''' </summary>
    Private Sub コンボ１へのグループItemの追加()

        ComboBox1.Items.Clear()
        For i As Integer = 1 To Groupsu
            ComboBox1.Items.Add(1)
            ComboBox1.Items(i - 1) = groupSyurui(i)
        Next i

    End Sub

    Private Sub ComboBox1_Gotfocus(sender As Object, e As System.EventArgs) Handles ComboBox1.GotFocus
        ComboBox1.SelectionStart = ComboBox1.SelectionLength                        ' Set the Cursor to the end of the Text
        ' Hides a picker left open from a date box once focus moves to the group combo.
        DateTimePicker1.Visible = False
    End Sub

    Private Sub ComboBox1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyDown

        ' A non-empty name that is not yet in the list marks a new group. Escape clears the group,
        ' the project and the date together.
        If e.KeyCode = Keys.Enter And ComboBox1.Text <> "" Then
            ' A name not in the list is a new group, which 簡易データ入力 registers.
            newgroup = ComboBox1.Items.IndexOf(ComboBox1.Text) = -1
            ' Sends End in place of the Enter key, so the caret goes to the end of the text.
            SendKeys.Send("{End}")       'Enterキー= > Endキー
        ElseIf e.KeyCode = Keys.Escape Then
            ComboBox1.Text = Nothing
            ComboBox2.Text = Nothing
            TextBox1.Text = Nothing
        End If

    End Sub

    Private Sub ComboBox2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ComboBox2.KeyDown
        ' The flag is reset on every key, so a key other than Enter leaves NewPj False until the
        ' next Enter or text change.
        NewPj = False
        If e.KeyCode = Keys.Enter AndAlso ComboBox2.Text <> "" Then
            Dim i As Integer = ComboBox2.Items.IndexOf(ComboBox2.Text)     'comboList.text idxNumber 
            SendKeys.Send("{End}")       'Enterキー= > Endキー
            ' An unknown name shows Label9 and the add/list choice with RadioButton1 (add a task)
            ' preselected, then moves to the date.
            If i = -1 Then
                NewPj = True
                Label9.Visible = True
                RadioButton1.Visible = True
                RadioButton2.Visible = True
                RadioButton1.Checked = True
                TextBox1.Select()
            Else
                NewPj = False
                ' The record being edited or copied (CDSN) is marked "Edited" here, when the
                ' project is confirmed, not when OK is pressed; quick input adds its own record.
                If Me.Text <> "Quick Data Input" Then WP3TmpDataSelialNumber(CDSN) = "Edited"
                ' The project is looked up by its name, as in ListBox1_MouseClick.
                Dim pjIdx As Integer = コンボ2のプロジェクト()
                ' With RadioButton2, the project's tasks are listed one per row as planned date, a
                ' space, then task, in PjSiwakeData order.
                If RadioButton2.Checked = True Then
                    ListBox1.Items.Clear()
                    For j As Integer = 1 To PjSiwakeDatasu(pjIdx)
                        ListBox1.Items.Add(wp3Sagyoyoteibi(PjSiwakeData(pjIdx, j)) + " " + wp3Sagyo(PjSiwakeData(pjIdx, j)))
                    Next j
                    ListBox1.Visible = True
                    ListBox1.SelectedIndex = 0
                    ListBox1.Select()
                Else
                    ListBox1.Visible = False
                End If
            End If
            ' The radio buttons are shown whether or not the project name is new.
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf e.KeyCode = Keys.Escape Then
            ComboBox1.Text = ""
            ComboBox2.Text = ""
            TextBox1.Text = ""
            TextBox2.Text = ""
            TextBox3.Text = ""
            TextBox4.Text = ""
            Label9.Visible = False
        ElseIf e.KeyCode = Keys.Enter AndAlso ComboBox2.Text <> "" AndAlso TextBox1.Text = "" Then
            TextBox1.Select()
        End If

    End Sub

    ''' <summary>
    ''' Row n of the list (SelectedIndex + 1) maps to record PjSiwakeData(project, n). For example,
    ''' the third row gives SelectedIndex 2 and datasno 3, and that record's planned date and task
    ''' fill TextBox3 and TextBox2.
    ''' </summary>
    Private Sub ListBox1_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseClick
        Dim pjidxs As Integer = コンボ2のプロジェクト()
        Dim datasno As Integer = ListBox1.SelectedIndex + 1
        TextBox3.Text = wp3Sagyoyoteibi(PjSiwakeData(pjidxs, datasno))
        TextBox2.Text = wp3Sagyo(PjSiwakeData(pjidxs, datasno))

        ' From now on Enter in TextBox2/TextBox3 no longer moves focus, and Button1_Click takes
        ' the データ編集 branch.
        FromWorkCheck = True
        NewPj = False
    End Sub

    Private Sub TextBox1_DoubleClick(sender As Object, e As System.EventArgs) Handles TextBox1.DoubleClick
        ' A text that does not convert to a date jumps to L0, so the picker is not opened.
        On Error GoTo L0
        OderCtl = "Txt1"
        If TextBox1.Text <> Nothing Then DateTimePicker1.Value = TextBox1.Text   'dateに変換可能なString(yyyy/mm/dd....)
        DateTimePicker1.Visible = True
        DateTimePicker1.Select()
L0:

    End Sub

    Private Sub TextBox1_Gotfocus(sender As Object, e As System.EventArgs) Handles TextBox1.GotFocus
        TextBox1.SelectionStart = TextBox1.TextLength                        ' Set the Cursor to the end of the Text
    End Sub


    Private Sub TextBox1_MouseEnter(sender As Object, e As System.EventArgs) Handles TextBox1.MouseEnter
        ' A hint shown while the pointer is over the date box and cleared on MouseLeave.
        Label7.Text = "ダブルクリックでカレンダーから入力　　　　※プロジェクトは，「プロジェクト名と実施予定日」によって区別されます！"
    End Sub

    Private Sub TextBox1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Dim y As DateTime
        ' Enter on an empty box opens the picker. A valid date moves on to the planned-date box.
        If e.KeyCode = Keys.Enter Then
            If TextBox1.Text = Nothing Then
                OderCtl = "Txt1"
                DateTimePicker1.Visible = True
                DateTimePicker1.Select()
            ElseIf DateTime.TryParse(TextBox1.Text, y) Then
                ' A valid date on Enter also marks the record being edited or copied (CDSN) as
                ' "Edited"; an invalid one only clears the field.
                If Me.Text <> "Quick Data Input" Then WP3TmpDataSelialNumber(CDSN) = "Edited"
                TextBox3.Select()
            Else
                TextBox1.Text = ""
                Exit Sub
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape clears the date and hides the new-project label.
            TextBox1.Text = ""
            Label9.Visible = False
        End If
    End Sub

    Private Sub TextBox1_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox1.MouseClick
        ' Only an empty box opens the picker. With text, a click just places the caret so the text
        ' can be edited.
        If TextBox1.Text = Nothing Then
            OderCtl = "Txt1"
            DateTimePicker1.Visible = True
            DateTimePicker1.Select()
        End If
    End Sub

    Private Sub TextBox2_Gotfocus(sender As Object, e As System.EventArgs) Handles TextBox2.GotFocus
        TextBox2.SelectionStart = TextBox2.TextLength                        ' Set the Cursor to the end of the Text
        DateTimePicker1.Visible = False
    End Sub

    Private Sub TextBox2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        ' Focus jumps to Button1 only in add or copy modes, and only when both the task and the
        ' planned date are filled. `And` evaluates every operand.
        If e.KeyCode = Keys.Enter And TextBox2.Text <> Nothing And TextBox3.Text <> Nothing AndAlso Not FromWorkCheck Then
            Button1.Select()   'Button Focus
            Button1.Text = "追加・編集OK"
        End If
    End Sub


    Private Sub TextBox3_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Dim y As DateTime
        ' A parsable date moves on to the task box, except after a list pick or in edit mode.
        If e.KeyCode = Keys.Enter And DateTime.TryParse(TextBox3.Text, y) Then
            If Not FromWorkCheck Then TextBox2.Select()
        ElseIf e.KeyCode = Keys.Enter And TextBox3.Text = Nothing Then
            OderCtl = "Txt3"
            ' An empty planned date seeds the picker from record CDSN's planned date when editing,
            ' or from today otherwise.
            If FromWorkCheck Then
                DateTimePicker1.Value = Strings.Left(wp3Sagyoyoteibi(CDSN), 10)
            Else
                DateTimePicker1.Value = Today()
            End If
            DateTimePicker1.Visible = True
            DateTimePicker1.Select()
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape clears the planned date and hides the new-project label.
            TextBox3.Text = ""
            Label9.Visible = False
        End If
    End Sub

    Private Sub Textbox3_DoubleClick(sender As Object, e As System.EventArgs) Handles TextBox3.DoubleClick
        ' If the text does not convert, the picker keeps its previous value but still opens.
        On Error Resume Next
        OderCtl = "Txt3"
        DateTimePicker1.Value = Strings.Left(TextBox3.Text, 10)
        DateTimePicker1.Visible = True
        DateTimePicker1.Select()
    End Sub

    Private Sub TextBox3_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox3.MouseClick
        If TextBox3.Text = Nothing Then
            OderCtl = "Txt3"
            DateTimePicker1.Visible = True
            DateTimePicker1.Select()
        End If
    End Sub

    Private Sub TextBox4_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        On Error GoTo L0
        ' The conversion runs before the key is tested, so any key with non-date text jumps to L0
        ' and does nothing.
        Dim y As Date = Strings.Left(TextBox4.Text, 10)

        ' Key code 13 is Enter. Only Enter opens the picker, seeded with the done date.
        If e.KeyCode = 13 Then                   'DateTimePicker1.ValueChangedでも処理可
            OderCtl = "Txt4"
            DateTimePicker1.Value = y
            DateTimePicker1.Visible = True
            DateTimePicker1.Select()
        End If
L0:
    End Sub

    Private Sub TextBox4_DoubleClick(sender As Object, e As System.EventArgs) Handles TextBox4.DoubleClick
        OderCtl = "Txt4"
        ' When the box has text, the picker opens at its date. When it is empty, the picker's
        ' current value plus "済" is written straight in without showing the calendar.
        If TextBox4.Text <> Nothing Then
            DateTimePicker1.Value = Strings.Left(TextBox4.Text, 10)
            DateTimePicker1.Visible = True
            DateTimePicker1.Select()
        Else
            TextBox4.Text = CStr(DateTimePicker1.Value.ToShortDateString & "済")
        End If
    End Sub

    Private Sub DateTimePicker1_CloseUp(sender As Object, e As System.EventArgs) Handles DateTimePicker1.CloseUp
        ' ToShortDateString writes the date in the current culture's short format. The done date
        ' gets the same "済" suffix as in TextBox4_DoubleClick.
        If OderCtl = "Txt1" Then
            TextBox1.Text = CStr(DateTimePicker1.Value.ToShortDateString)
            TextBox1.Select()
        ElseIf OderCtl = "Txt3" Then
            TextBox3.Text = CStr(DateTimePicker1.Value.ToShortDateString)
            TextBox3.Select()
        ElseIf OderCtl = "Txt4" Then
            TextBox4.Text = CStr(DateTimePicker1.Value.ToShortDateString & "済")
            TextBox4.Select()
        End If
        ' The picker is hidden after every close-up, whichever box it filled.
        DateTimePicker1.Visible = False
    End Sub

    Private Sub DateTimePicker1_Gotfocus(sender As Object, e As System.EventArgs) Handles DateTimePicker1.GotFocus
        ' Focus on the picker sends F4, which drops its calendar down, so a single pick ends in
        ' DateTimePicker1_CloseUp.
        SendKeys.Send("{F4}")      ' = closeup
    End Sub

    Private Sub Button1_Click(sender As Object, e As System.EventArgs) Handles Button1.Click
        ' Starts as Ok, so paths that show no prompt go ahead.
        Dim rep As MsgBoxResult = MsgBoxResult.Ok         'MsgBox
        Dim Pjcomb2Idx As Integer = ComboBox2.Items.IndexOf(ComboBox2.Text)

        ' Fields are checked in this order; the first empty one gets focus and the form stays open.
        If TextBox1.Text = Nothing Then
            ' Only the missing date shows a message. The other empty fields just take focus.
            MsgBox("実施日を記入してください。")
            TextBox1.Select() : Exit Sub
        ElseIf ComboBox1.Text = "" Then
            ComboBox1.Select() : Exit Sub
        ElseIf ComboBox2.Text = "" Then
            ComboBox2.Select() : Exit Sub
        ElseIf TextBox3.Text = "" Then
            TextBox3.Select() : Exit Sub
        ElseIf TextBox2.Text = "" Then
            TextBox2.Select() : Exit Sub
        ElseIf Not FromWorkCheck Then         '新規登録（簡易データ入力）の場合は、
            If Me.Text = "Quick Data Input" Then
                簡易データ入力()
                QuickInpEdt = "Quick Data Input"
            ElseIf Me.Text = "RowDataをCopyして追加" Then
                ' Cancel at the prompt returns with nothing written and the form left open.
                If PJmarugotoEdit Then
                    rep = MsgBox("指定プロジェクトの全データを対象にしてコピーします。", MsgBoxStyle.OkCancel)
                ElseIf PJmarugotoEdit = False Then
                    rep = MsgBox("指定した行データだけをコピーします。", MsgBoxStyle.OkCancel)
                End If
                If rep = MsgBoxResult.Cancel Then Exit Sub
                CopyAndAddition()
                QuickInpEdt = "RowDataをCopyして追加"
            End If
        ElseIf FromWorkCheck Then
            ' Only the "Data 編集" caption asks for confirmation. Other captions reaching this
            ' branch after a list pick go straight to データ編集.
            If Me.Text = "Data 編集" Then
                If PJmarugotoEdit Then
                    rep = MsgBox("指定プロジェクトの全データを対象にした編修をします。", MsgBoxStyle.OkCancel)
                ElseIf PJmarugotoEdit = False Then
                    rep = MsgBox("指定した行データだけを編修します。", MsgBoxStyle.OkCancel)
                End If
                If rep = MsgBoxResult.Cancel Then Exit Sub
            End If
            データ編集()
        End If

        再表示必要 = True
        ' Both flags are set after every branch that gets this far. Button2_Click sets the
        ' redisplay flag to False instead.
        wp3datachange = True

        ListBox1.Visible = False
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As System.EventArgs) Handles Button2.Click
        ' Cancel writes nothing here, but "Edited" marks already set by Enter in ComboBox2 or
        ' TextBox1 stay on record CDSN.
        QuickInpEdt = ""
        再表示必要 = False
        ListBox1.Visible = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes one task record from the form and, when needed, registers a new group and a new
    ''' project. It then leaves the form ready for the next task of the same project and date.
    ''' </summary>
    Private Sub 簡易データ入力()

        Dim zenwpcnt As Integer
        ' `And` binds tighter than `Or`, so this reads as NewPj Or (Not NewPj And
        ' RadioButton1.Checked). A new project or the add-task choice appends a record, and
        ' otherwise the record of the selected list row is overwritten.
        If NewPj Or Not NewPj And RadioButton1.Checked Then         '新規もしくは作業の追加の場合 
            ' zenwpdatasu is both the record count and the last index. Every record array is grown
            ' together with ReDim Preserve so they all keep the same upper bound.
            zenwpdatasu += 1
            zenwpcnt = zenwpdatasu
            ReDim Preserve wp3group(zenwpdatasu)
            ReDim Preserve wp3Zissibi(zenwpdatasu)
            ReDim Preserve wp3Project(zenwpdatasu)
            ReDim Preserve wp3Sagyo(zenwpdatasu)
            ReDim Preserve wp3Sagyoyoteibi(zenwpdatasu)
            ReDim Preserve wp3Bikoran(zenwpdatasu)
            ReDim Preserve WP3DelKill(zenwpdatasu)
            ReDim Preserve wp3TmpDataSelialNumber(zenwpdatasu)
            ReDim Preserve wp3FileData(zenwpdatasu)
            ReDim Preserve wp3Syoribi(zenwpdatasu)
            ReDim Preserve wp3MarkOnOff(zenwpdatasu)
        Else            '新規プロジェクトでなく、既存プロジェクトの作業の編集を行う場合
            ' Editing an existing task: the record index comes from the project's record table,
            ' keyed by the project of the combo's name and the list row (list index + 1).
            zenwpcnt = PjSiwakeData(コンボ2のプロジェクト(), ListBox1.SelectedIndex + 1)
        End If

        ' The remark, delete mark, file data and done date are always blanked, even when an
        ' existing record is overwritten.
        wp3group(zenwpcnt) = ComboBox1.Text
        wp3Zissibi(zenwpcnt) = TextBox1.Text
        wp3Project(zenwpcnt) = ComboBox2.Text
        wp3Sagyo(zenwpcnt) = TextBox2.Text
        wp3Sagyoyoteibi(zenwpcnt) = TextBox3.Text
        wp3Bikoran(zenwpcnt) = ""
        WP3DelKill(zenwpcnt) = ""
        wp3TmpDataSelialNumber(zenwpcnt) = "Edited"
        wp3FileData(zenwpcnt) = ""
        wp3Syoribi(zenwpcnt) = ""
        wp3MarkOnOff(zenwpcnt) = False

        ' A new group gets the default title "実施日". It is added to this combo and to WorkCheck's
        ' group list so both show it at once.
        If newgroup Then
            Groupsu += 1
            ReDim Preserve groupSyurui(Groupsu)
            ReDim Preserve GroupsiteiTitlemei(Groupsu)
            ReDim Preserve NenkanColwidth(Groupsu)      '保存時にグループ数分書き出す
            ReDim Preserve GListIndexSelected(Groupsu + 1)  'WorkCheckのグループ選択（0～Groupsu+1）
            groupSyurui(Groupsu) = ComboBox1.Text
            GroupsiteiTitlemei(Groupsu) = "実施日"
            ComboBox1.Items.Add(ComboBox1.Text)
            WorkCheck.GroupSelectList.Items.Add(ComboBox1.Text)
            newgroup = False
        End If
        ' The new project takes the next number PJsu, with its name and date from the form and
        ' default font entries.
        If NewPj Then
            PJsu += 1
            ReDim Preserve PjSyurui(PJsu)
            ReDim Preserve PjZissibi(PJsu)
            ReDim Preserve PJFontArry1(PJsu)
            ReDim Preserve PJFontArry2(PJsu)
            ReDim Preserve PJFontArry3(PJsu)
            ReDim Preserve PJFontArry4(PJsu)
            PjSyurui(PJsu) = ComboBox2.Text
            PjZissibi(PJsu) = TextBox1.Text
            PJFontArry1(PJsu) = "ＭＳ Ｐ明朝"
            PJFontArry2(PJsu) = 9
            PJFontArry3(PJsu) = Color.Black
            PJFontArry4(PJsu) = FontStyle.Regular
            ComboBox2.Items.Add(ComboBox2.Text)
        End If

        ' Both WorkCheck routines run after the arrays change, as in データ編集 and CopyAndAddition.
        WorkCheck.プロジェクト種類()
        WorkCheck.表示対象年データ抽出()

        ' The date is locked and the task and planned date are cleared, so further tasks go to the
        ' same project and date. The highlight colours are set here, and Button1_GotFocus turns
        ' the button orange.
        NewPj = False
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox3.BackColor = Color.Yellow
        Button1.BackColor = Color.DarkBlue
        Button1.ForeColor = Color.White
        TextBox1.Enabled = False
        TextBox3.Select()
    End Sub

    ''' <summary>
    ''' Writes the form back to existing records, either only record CDSN or every live record of
    ''' CDSN's project. Unknown group names are registered first.
    ''' </summary>
    Private Sub データ編集()
        ' Unlike 簡易データ入力, this sets no group title and does not add the name to ComboBox1.
        If ComboBox1.Items.IndexOf(ComboBox1.Text) = -1 Then
            Groupsu += 1
            ReDim Preserve groupSyurui(Groupsu)
            ReDim Preserve GroupsiteiTitlemei(Groupsu)
            ReDim Preserve NenkanColwidth(Groupsu)      '保存時にグループ数分書き出す
            ReDim Preserve GListIndexSelected(Groupsu + 1)  'WorkCheckのグループ選択（0～Groupsu+1）
            groupSyurui(Groupsu) = ComboBox1.Text
            WorkCheck.GroupSelectList.Items.Add(ComboBox1.Text)
        End If
        Dim pjIdxNm As Integer
        If PJmarugotoEdit Then
            ' The project is the first entry of PJIndexOfEntryData whose name and date both equal
            ' record CDSN's. pjIdxNm stays 0 when none matches.
            For i As Integer = 1 To UBound(WP3bas.PJIndexOfEntryData)
                If wp3Project(CDSN) = WP3bas.PjSyurui(WP3bas.PJIndexOfEntryData(i)) And wp3Zissibi(CDSN) = WP3bas.PjZissibi(WP3bas.PJIndexOfEntryData(i)) Then
                    pjIdxNm = WP3bas.PJIndexOfEntryData(i)
                    Exit For
                End If
            Next i

            For j As Integer = 1 To WP3bas.PjSiwakeDatasu(pjIdxNm)
                Dim pjdtidx As Integer = WP3bas.PjSiwakeData(pjIdxNm, j)
                ' Records with a non-empty WP3DelKill are skipped. Only group, project and date
                ' are rewritten, so tasks and planned dates stay as they were.
                If WP3bas.WP3DelKill(pjdtidx) = "" Then

                    wp3group(pjdtidx) = ComboBox1.Text
                    wp3Project(pjdtidx) = ComboBox2.Text
                    wp3Zissibi(pjdtidx) = TextBox1.Text
                    WP3TmpDataSelialNumber(pjdtidx) = "Edited"
                End If
            Next j

        ElseIf Not PJmarugotoEdit Then                                  'PJ単位ではなく、選択行（レコード）だけの編集
            ' Single-record editing takes all six fields from the form.
            wp3group(CDSN) = ComboBox1.Text
            wp3Project(CDSN) = ComboBox2.Text
            wp3Zissibi(CDSN) = TextBox1.Text
            wp3Sagyo(CDSN) = TextBox2.Text
            wp3Sagyoyoteibi(CDSN) = TextBox3.Text
            wp3Syoribi(CDSN) = TextBox4.Text
            WP3TmpDataSelialNumber(CDSN) = "Edited"
        End If
        WorkCheck.プロジェクト種類()
        WorkCheck.表示対象年データ抽出()
    End Sub

    Private Sub Button1_Gotfocus(sender As Object, e As System.EventArgs) Handles Button1.GotFocus
        Button1.BackColor = Color.Orange
    End Sub

    Private Sub TextBox3_Gotfocus(sender As Object, e As System.EventArgs) Handles TextBox3.GotFocus
        TextBox3.SelectionStart = TextBox3.TextLength                        ' Set the Cursor to the end of the Text
    End Sub

    Private Sub TextBox1_MouseLeave(sender As Object, e As System.EventArgs) Handles TextBox1.MouseLeave
        Label7.Text = ""
    End Sub

    Private Sub TextBox3_MouseEnter(sender As Object, e As System.EventArgs) Handles TextBox3.MouseEnter
        Label7.Text = "ダブルクリックでカレンダーから入力"
    End Sub

    Private Sub TextBox3_MouseLeave(sender As Object, e As System.EventArgs) Handles TextBox3.MouseLeave
        Label7.Text = ""
    End Sub


    ''' <summary>
    ''' Appends copies under the project name and date now in the form, either of record CDSN alone
    ''' or of every task in CDSN's project. Each copy gets its own index as serial number.
    ''' </summary>
    Private Sub CopyAndAddition()   '項目　“copy”から
        Dim pjIdxNm As Integer

        If PJmarugotoEdit Then
            ' There is no Exit For, so the last project matching record CDSN's name and date is
            ' the one copied. pjIdxNm stays 0 if none matches.
            For i As Integer = 1 To WP3bas.PJsu
                If wp3Project(CDSN) = WP3bas.PjSyurui(i) And wp3Zissibi(CDSN) = WP3bas.PjZissibi(i) Then
                    pjIdxNm = i
                End If
            Next i

            For j As Integer = 1 To WP3bas.PjSiwakeDatasu(pjIdxNm)
                zenwpdatasu += 1
                ReDim Preserve wp3group(zenwpdatasu)
                ReDim Preserve wp3Zissibi(zenwpdatasu)
                ReDim Preserve wp3Project(zenwpdatasu)
                ReDim Preserve wp3Sagyo(zenwpdatasu)
                ReDim Preserve wp3Sagyoyoteibi(zenwpdatasu)
                ReDim Preserve wp3Bikoran(zenwpdatasu)
                ReDim Preserve WP3DelKill(zenwpdatasu)
                ReDim Preserve wp3TmpDataSelialNumber(zenwpdatasu)
                ReDim Preserve wp3FileData(zenwpdatasu)
                ReDim Preserve wp3Syoribi(zenwpdatasu)
                ReDim Preserve wp3MarkOnOff(zenwpdatasu)

                wp3group(zenwpdatasu) = ComboBox1.Text
                wp3Project(zenwpdatasu) = ComboBox2.Text
                wp3Zissibi(zenwpdatasu) = TextBox1.Text
                wp3Sagyo(zenwpdatasu) = wp3Sagyo(PjSiwakeData(pjIdxNm, j))
                ' With CpAddPJ set, the source planned date is kept and marked with "*". Otherwise
                ' its year is shifted by the same number of years as the project date.
                If CpAddPJ Then
                    wp3Sagyoyoteibi(zenwpdatasu) = wp3Sagyoyoteibi(PjSiwakeData(pjIdxNm, j)) & "*"
                Else
                    ' `+` binds tighter than `&`, so the shifted year is computed as a number
                    ' before the text is joined. Mid(..., 5) keeps the source text from its fifth
                    ' character, after the four-digit year. For example, a source project in year
                    ' Y with a planned date in year Y+1, copied to year Y+3, gives bf = 3 and a
                    ' planned year of Y+4.
                    Dim bf As Integer = DateAndTime.Year(wp3Zissibi(zenwpdatasu)) - DateAndTime.Year(wp3Zissibi(PjSiwakeData(pjIdxNm, j)))
                    wp3Sagyoyoteibi(zenwpdatasu) = Year(wp3Sagyoyoteibi(PjSiwakeData(pjIdxNm, j))) + bf & Mid(wp3Sagyoyoteibi(PjSiwakeData(pjIdxNm, j)), 5)
                End If
                wp3Syoribi(zenwpdatasu) = ""
                wp3Bikoran(zenwpdatasu) = wp3Bikoran(PjSiwakeData(pjIdxNm, j))
                WP3DelKill(zenwpdatasu) = ""
                ' The serial is the new index rather than "Edited", which is what the other
                ' writers use.
                wp3TmpDataSelialNumber(zenwpdatasu) = zenwpdatasu
                ' The file data and remark come from the source, and the done date starts empty.
                wp3FileData(zenwpdatasu) = wp3FileData(PjSiwakeData(pjIdxNm, j))
                wp3MarkOnOff(zenwpdatasu) = False
            Next j
        ElseIf Not PJmarugotoEdit Then
            zenwpdatasu += 1
            ReDim Preserve wp3group(zenwpdatasu)
            ReDim Preserve wp3Zissibi(zenwpdatasu)
            ReDim Preserve wp3Project(zenwpdatasu)
            ReDim Preserve wp3Sagyo(zenwpdatasu)
            ReDim Preserve wp3Sagyoyoteibi(zenwpdatasu)
            ReDim Preserve wp3Bikoran(zenwpdatasu)
            ReDim Preserve WP3DelKill(zenwpdatasu)
            ReDim Preserve wp3TmpDataSelialNumber(zenwpdatasu)
            ReDim Preserve wp3FileData(zenwpdatasu)
            ReDim Preserve wp3Syoribi(zenwpdatasu)
            ReDim Preserve wp3MarkOnOff(zenwpdatasu)

            wp3group(zenwpdatasu) = ComboBox1.Text
            wp3Project(zenwpdatasu) = ComboBox2.Text
            wp3Zissibi(zenwpdatasu) = TextBox1.Text
            ' TextBox2 and TextBox3 hold record CDSN's task and planned date, filled in by Load
            ' and locked in copy mode.
            wp3Sagyo(zenwpdatasu) = TextBox2.Text
            If CpAddPJ Then
                wp3Sagyoyoteibi(zenwpdatasu) = TextBox3.Text & "*"
            Else
                ' The same year shift as the whole-project branch, measured from record CDSN's
                ' date to the date typed in TextBox1.
                Dim bf As Integer = DateAndTime.Year(TextBox1.Text) - DateAndTime.Year(wp3Zissibi(CDSN))
                wp3Sagyoyoteibi(zenwpdatasu) = Year(wp3Sagyoyoteibi(CDSN)) + bf & Mid(wp3Sagyoyoteibi(CDSN), 5)
            End If
            wp3Syoribi(zenwpdatasu) = ""
            wp3Bikoran(zenwpdatasu) = wp3Bikoran(CDSN)
            WP3DelKill(zenwpdatasu) = ""
            wp3TmpDataSelialNumber(zenwpdatasu) = zenwpdatasu
            wp3FileData(zenwpdatasu) = wp3FileData(CDSN)
            wp3MarkOnOff(zenwpdatasu) = False
        End If
        WorkCheck.プロジェクト種類()
        WorkCheck.表示対象年データ抽出()
    End Sub

    Private Sub Wp3QuickInput_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Disposing on close means each use of the form needs a fresh instance.
        MyBase.Dispose()
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox1.TextChanged
        ' The check is skipped during load, with an empty project, and in edit mode. Otherwise
        ' NewPj follows whether the project name is listed.
        If firstload Or ComboBox2.Text = "" Or FromWorkCheck Then
            Label9.Visible = False
            Exit Sub
        End If
        If ComboBox2.Text <> "" Then  'プロジェクト名の新規（NewPj）
            If ComboBox2.Items.IndexOf(ComboBox2.Text) > -1 Then
                Label9.Visible = False
                NewPj = False
            Else
                Label9.Visible = True
                NewPj = True
            End If
        End If
    End Sub

    Private Sub ComboBox2_TextChanged(sender As Object, e As System.EventArgs) Handles ComboBox2.TextChanged
        ' Mirrors TextBox1_TextChanged, but reacts to the project name instead of the date.
        If firstload Or TextBox1.Text = "" Or FromWorkCheck Then
            Label9.Visible = False
            Exit Sub
        End If
        If ComboBox2.Text <> "" Then
            If ComboBox2.Items.IndexOf(ComboBox2.Text) > -1 Then
                Label9.Visible = False
                NewPj = False
            Else
                Label9.Visible = True
                NewPj = True
                ' Unlike TextBox1_TextChanged, an unknown name is also added to the combo's items
                ' straight away.
                ComboBox2.Items.Add(ComboBox2.Text)
            End If
        End If
    End Sub

    Private Sub コンボ2へのプロジェクト名の追加()
        ' Each name is added once, so projects that share a name and differ only by date appear as
        ' a single item.
        For i As Integer = 1 To PJsu
            If ComboBox2.Items.IndexOf(PjSyurui(i)) = -1 Then ComboBox2.Items.Add(PjSyurui(i))
        Next i
    End Sub

    ''' <summary>
    ''' The project of the name in ComboBox2, the first one of that name, as the combo lists it; 0,
    ''' which has no tasks, for a name not registered yet.
    ''' </summary>
    Private Function コンボ2のプロジェクト() As Integer
        ' Array.IndexOf returns -1 when the name is absent, and Math.Max turns that into 0.
        Return Math.Max(0, Array.IndexOf(PjSyurui, ComboBox2.Text))
    End Function

    Private Sub ComboBox2_MouseEnter(sender As Object, e As System.EventArgs) Handles ComboBox2.MouseEnter
        ' A hint shown while the pointer is over the project combo and cleared on MouseLeave.
        Label7.Text = "既存のプロジェクト内容を追加・修正す" & "るには，ドロップダウンして選択してください 。" & "        Enter=>確定"
    End Sub

    Private Sub ComboBox2_MouseLeave(sender As Object, e As System.EventArgs) Handles ComboBox2.MouseLeave
        Label7.Text = ""
    End Sub

    Private Sub ComboBox2_DoubleClick(sender As Object, e As System.EventArgs) Handles ComboBox2.DoubleClick
        ' Double-clicking an unknown name marks a new project and moves to the date.
        If ComboBox2.Text <> "" Then  'プロジェクト名の新規（NewPj）

            Dim i As Integer = ComboBox2.Items.IndexOf(ComboBox2.Text)
            If i = -1 Then
                NewPj = True
                Label9.Visible = True
                TextBox1.Select()
            Else
                NewPj = False
                ' The project is looked up by its name, as in ListBox1_MouseClick.
                Dim pj As Integer = コンボ2のプロジェクト()
                ' A known project fills the date and name from its project number, and the group
                ' from its first record, PjSiwakeData(pj, 1). Its tasks are then listed and focus
                ' moves to the planned date.
                TextBox1.Text = WP3bas.PjZissibi(pj)
                ComboBox2.Text = WP3bas.PjSyurui(pj)
                ComboBox1.Text = WP3bas.wp3group(WP3bas.PjSiwakeData(pj, 1))
                ListBox1.Items.Clear()
                For j As Integer = 1 To WP3bas.PjSiwakeDatasu(pj)
                    ListBox1.Items.Add(WP3bas.wp3Sagyoyoteibi(WP3bas.PjSiwakeData(pj, j)) + " " + WP3bas.wp3Sagyo(WP3bas.PjSiwakeData(pj, j)))
                Next j
                ListBox1.Visible = True
                TextBox3.Select()
            End If
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' The add-task choice hides the task list. RadioButton2 is unchecked here, so the two act
        ' as a pair.
        If RadioButton1.Checked Then
            RadioButton2.Checked = False
            ListBox1.Visible = False
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked Then
            ' Lists the tasks of the project named in ComboBox2, in the same format as
            ' ComboBox2_KeyDown.
            ListBox1.Items.Clear()
            Dim pj As Integer = コンボ2のプロジェクト()

            For j As Integer = 1 To WP3bas.PjSiwakeDatasu(pj)
                ListBox1.Items.Add(WP3bas.wp3Sagyoyoteibi(WP3bas.PjSiwakeData(pj, j)) + " " + WP3bas.wp3Sagyo(WP3bas.PjSiwakeData(pj, j)))
            Next j
            ListBox1.Visible = True
            ' A new project has no tasks to choose from.
            If ListBox1.Items.Count > 0 Then ListBox1.SelectedIndex = 0
            ListBox1.Select()
        End If

    End Sub

    Private Sub RadioButton3_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioButton3.CheckedChanged
        ' Single-record mode shows the task, planned-date and done-date fields again, and resets
        ' the group and project to record CDSN's.
        If RadioButton3.Checked Then
            ComboBox1.Text = wp3group(CDSN)
            ComboBox2.Text = wp3Project(CDSN)
            TextBox2.Visible = True
            TextBox3.Visible = True
            TextBox4.Visible = True
            Label4.Visible = True
            Label5.Visible = True
            Label6.Visible = True
            Label8.BackColor = Color.LawnGreen
            Label8.Text = "指定データだけを対象"
            PJmarugotoEdit = False
        End If
    End Sub

    Private Sub RadioButton4_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioButton4.CheckedChanged
        ' Whole-project mode hides the per-task fields, because only group, project and date are
        ' applied to every record.
        If RadioButton4.Checked Then       '指定プロジェクト単位の編集の場合
            TextBox2.Visible = False
            TextBox3.Visible = False
            TextBox4.Visible = False
            Label4.Visible = False
            Label5.Visible = False
            Label6.Visible = False
            PJmarugotoEdit = True

            ComboBox1.Text = wp3group(CDSN)
            ComboBox2.Text = wp3Project(CDSN)
            ' CpAddPJ is set here as well, so a whole-project copy marks the planned dates with
            ' "*".
            CpAddPJ = True
            Label8.BackColor = Color.Yellow
            Label8.Text = "指定プロジェクトの全データを対象"
            ' In edit mode the date starts as the record's own. In copy mode it is blanked so a
            ' new date must be entered.
            If Me.Text = "Data 編集" Then
                TextBox1.Text = wp3Zissibi(CDSN)
            ElseIf Me.Text = "RowDataをCopyして追加" Then
                TextBox1.Text = Nothing
                TextBox1.Select()
            End If
        End If
    End Sub



End Class

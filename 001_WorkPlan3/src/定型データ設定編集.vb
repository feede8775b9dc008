' Lets the user edit the recurring calendar entries in two grids. The monthly grid (DataGridView1)
' gives a display text with its own font and colour, and picks days by month, date, nth week, nth
' weekday and weekday; the yearly grid (DataGridView2) repeats a text from a start date. On load
' 定型データ表示 fills both grids from shared 1-based arrays (grid row i is slot i + 1, slot 0 unused)
' and adds suffixes such as 月, 日, 第…週 and 曜日; 定型データ整理 goes the other way, stripping those suffixes
' and rebuilding every array from the grids. Cells are not edited in place: a right click, or a
' double click on the monthly grid, places TextBox2 or TextBox1 over the current cell, and Enter
' writes the value back and sets the shared wp3datachange flag. Row adds, row deletes and monthly
' font choices rebuild the arrays at once; the OK button validates the rows first, rebuilds and
' sets カレンダー描画省略, while the cancel button closes without rebuilding.
Option Explicit On

Public Class 定型データ設定編集
    ''' <summary>
    ''' First and last row indexes of DataGridView1 found selected in column 0 by the latest delete
    ''' scan; the backward delete loop runs between them.
    ''' </summary>
    Dim StartRowIndex1 As Integer
    Dim EndRowIndex1 As Integer
    ''' <summary>
    ''' Same pair for DataGridView2, set by Button3 and by Shift+Delete on that grid.
    ''' </summary>
    Dim StartRowIndex2 As Integer
    Dim EndRowIndex2 As Integer

    ''' <summary>
    ''' The grids are filled only from the shared arrays here, so the arrays must already hold
    ''' 定型データ数 and 年定型データ数 entries from slot 1 onward when the form opens.
    ''' </summary>
    Private Sub 定型データ設定編集_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        JoinCloseUp(DateTimePicker1)
        定型データ表示()

    End Sub

    ''' <summary>
    ''' Picks font and colour for the current monthly row's 表示Text cell. The dialog starts on the
    ''' row's stored font when a name is stored; OK then chains into the colour dialog, and the
    ''' choice goes both into the font arrays and into the cell style. The rebuild and redraw at the
    ''' end run whether or not OK was pressed, and because 定型データ整理 reads fonts back from the cell
    ''' styles, the style set here is what survives.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim i As Integer

        Label7.Visible = False
        ' Selecting the text cell marks which cell the font applies to; the row comes from
        ' CurrentRow throughout, so this handler requires a current row.
        DataGridView1.Item("表示Text", DataGridView1.CurrentRow.Index).Selected = True

        With FontDialog1
            .ShowEffects = True '取り消し線，下線、色の指定を表示
            .AllowVerticalFonts = False
            .AllowVectorFonts = True   'GDIベクタフォント以外の選択を許可する。
            .AllowSimulations = True    'GDIシミュレーション以外の選択を許可する。
        End With

        ' Slots are 1-based, so grid row 0 reads slot 1; with no stored name the dialog keeps
        ' whatever font it last held.
        If 定型FntName(DataGridView1.CurrentRow.Index + 1) <> Nothing Then
            FontDialog1.Font = New Font(定型FntName(DataGridView1.CurrentRow.Index + 1),
                                    定型FntSize(DataGridView1.CurrentRow.Index + 1),
                                    定型FntStyle(DataGridView1.CurrentRow.Index + 1))
        End If
        Dim myResult As System.Windows.Forms.DialogResult = FontDialog1.ShowDialog()

        定型データ数 = DataGridView1.Rows.Count
        ' Growing the arrays with Preserve to the current row count makes slot i + 1 exist for the
        ' current row before it is written below, while keeping the fonts of the other rows.
        ReDim Preserve 定型FntName(定型データ数)
        ReDim Preserve 定型FntSize(定型データ数)
        ReDim Preserve 定型FntColor(定型データ数)
        ReDim Preserve 定型FntStyle(定型データ数)

        If myResult = DialogResult.OK Then   '上のFontDialogのボタンOK（ダイイアログ「OK」がサブなので）
            i = DataGridView1.CurrentRow.Index  'インデックスを更新
            定型FntName(i + 1) = FontDialog1.Font.Name
            定型FntSize(i + 1) = FontDialog1.Font.Size
            定型FntStyle(i + 1) = FontDialog1.Font.Style
            ' The colour dialog opens on the row's stored colour, and its result is not checked:
            ' whatever colour it holds on return is stored, so only the font dialog's OK gates
            ' this branch.
            ColorDialog1.Color = 定型FntColor(i + 1)
            ColorDialog1.ShowDialog()
            定型FntColor(i + 1) = ColorDialog1.Color
            ' A new Font is built from name, size and style, and the selection fore colour is
            ' matched so a selected cell still shows the chosen colour.
            DataGridView1.Item("表示Text", i).Style.Font = New Font(
                FontDialog1.Font.Name, FontDialog1.Font.Size, FontDialog1.Font.Style)
            DataGridView1.Item("表示Text", i).Style.ForeColor = ColorDialog1.Color
            DataGridView1.Item("表示Text", i).Style.SelectionForeColor = ColorDialog1.Color
            wp3datachange = True

        End If
        定型データ整理()
        定型データ表示()

    End Sub

    ''' <summary>
    ''' Validates both grids before closing; each failed check leaves the form open with the
    ''' message, focus or current cell on the offending place. Only after every check passes are the
    ''' grids folded into the arrays.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If DataGridView1.Rows.Count > 0 Then
            ' And binds tighter than Or, so this fires when the last row's 表示Text is empty, or
            ' when all five of its day-spec cells are empty.
            If DataGridView1.Item("表示Text", DataGridView1.Rows.Count - 1).Value = Nothing Or
                    DataGridView1.Item("指定月", DataGridView1.Rows.Count - 1).Value = Nothing And
                    DataGridView1.Item("指定日付", DataGridView1.Rows.Count - 1).Value = Nothing And
                    DataGridView1.Item("指定曜日", DataGridView1.Rows.Count - 1).Value = Nothing And
                    DataGridView1.Item("第週指定", DataGridView1.Rows.Count - 1).Value = Nothing And
                    DataGridView1.Item("第曜日指定", DataGridView1.Rows.Count - 1).Value = Nothing Then
                MsgBox("月間指定に未入力行あり")
                DataGridView1.Select()
                Exit Sub

            End If
        End If

        ' For the yearly grid only the type (column 0) and the start date (column 2) are required;
        ' the text columns may stay empty.
        If DataGridView2.Rows.Count > 0 Then
            If DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = Nothing Or
                    DataGridView2.Item(2, DataGridView2.Rows.Count - 1).Value = Nothing Then
                MsgBox("年間指定に未入力行あり")
                DataGridView2.Select()
                Exit Sub
            End If
        End If

        ' A row with no date but with a month, nth-week or nth-weekday value must name a weekday.
        ' Example: 指定月 毎月, 第週指定 第2週, 指定曜日 empty: the loop stops here, moves to the 指定曜日 cell and
        ' shows the editor box and hint. A row that keeps the 毎月 preset and has neither date nor
        ' weekday is caught the same way.
        For i = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Item("指定日付", i).Value = "" And
                   (DataGridView1.Item("指定月", i).Value <> "" Or DataGridView1.Item("第週指定", i).Value <> "" Or
                    DataGridView1.Item("第曜日指定", i).Value <> "") And DataGridView1.Item("指定曜日", i).Value = "" Then
                DataGridView1.CurrentCell = DataGridView1.Item("指定曜日", i)
                TextBox2.Visible = True
                Label7.Visible = True
                Exit Sub
            End If
        Next

        '年間指定
        For i = 0 To DataGridView2.Rows.Count - 1
            ' Earlier rows are checked here the same way as the last one was above; the current
            ' cell moves to the first empty required cell and the form stays open without a
            ' message.
            If DataGridView2.Item(0, i).Value = Nothing Then
                DataGridView2.CurrentCell = DataGridView2.Item(0, i)
                Exit Sub
            End If
            If DataGridView2.Item(2, i).Value = Nothing Then
                DataGridView2.CurrentCell = DataGridView2.Item(2, i)
                Exit Sub
            End If
        Next

        定型データ整理()
        カレンダー描画省略 = True  '再表示の強制
        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes without running 定型データ整理, so cell text committed since the last rebuild is not copied
    ''' into the arrays; rebuilds already run by adds, deletes or font choices stay in effect.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        TextBox2.Visible = False
        Label1.Visible = False
        カレンダー描画省略 = False
        Me.Close()

    End Sub

    ''' <summary>
    ''' Appends a monthly row with every cell writable and 指定月 preset to 毎月, then rebuilds so each
    ''' array has a slot for it. Setting 定型データ数 first means 定型データ整理 sees no change in count and does
    ''' not raise wp3datachange for the add itself.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        DataGridView1.Rows.Add(1)
        For i = 0 To DataGridView1.ColumnCount - 1
            DataGridView1.Item(i, DataGridView1.Rows.Count - 1).ReadOnly = False
        Next i
        DataGridView1.Item(1, DataGridView1.Rows.Count - 1).Value = "毎月"
        DataGridView1.CurrentCell = DataGridView1.Item("表示Text", DataGridView1.Rows.Count - 1)
        定型データ数 = DataGridView1.Rows.Count
        定型データ整理()   '最後に行追加したときに追加してなくてもwp3datachangeになるので
    End Sub

    ''' <summary>
    ''' Deletes every row whose column 0 cell is selected, from the first to the last of them; rows
    ''' in between that are not selected stay.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim j, h As Integer

        StartRowIndex1 = 0
        EndRowIndex1 = 0
        Dim eRowCount As Integer = 0
        Dim 選択行 As New List(Of Integer)   ' read before any row is removed: Mono then selects the row moved to
        ' The scan records the first and last selected rows and every selected index; in full-row
        ' mode a selected row has its column 0 cell selected too.
        For j = 0 To DataGridView1.RowCount - 1 '行カウントでループ
            If DataGridView1.Item(0, j).Selected = True Then '選択行だったら
                eRowCount += 1 : 選択行.Add(j)
                If eRowCount = 1 Then '選択行の最初の行だったら

                    StartRowIndex1 = j
                    EndRowIndex1 = j
                Else
                    EndRowIndex1 = j
                End If
            End If
        Next

        '対象行があったら
        If Not eRowCount = 0 Then
            ' Deleting from the highest index down keeps the lower indexes pointing at the same
            ' rows. Example: rows 1 and 3 selected out of five: h = 3 removes row 3, h = 2 is
            ' skipped, h = 1 removes row 1, and rows 0, 2 and 4 remain.
            For h = EndRowIndex1 To StartRowIndex1 Step -1
                If 選択行.Contains(h) Then DataGridView1.Rows.RemoveAt(h)
            Next
            定型データ数 = DataGridView1.Rows.Count
            定型データ整理()
            wp3datachange = True
            ' Returning to cell selection ends the full-row mode used to mark rows.
            DataGridView1.SelectionMode = DataGridViewSelectionMode.CellSelect
        End If
    End Sub

    ''' <summary>
    ''' A double click in the editor box writes the 毎月 or 毎週 keyword straight into the month or
    ''' nth-week cell and closes the box; other columns ignore it, and this path sets no
    ''' wp3datachange.
    ''' </summary>
    Private Sub TextBox2_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles TextBox2.MouseDoubleClick

        If DataGridView1.CurrentCell.ColumnIndex = 1 Then
            DataGridView1.CurrentCell.Value = "毎月"
            TextBox2.Visible = False
        ElseIf DataGridView1.CurrentCell.ColumnIndex = 3 Then
            DataGridView1.CurrentCell.Value = "毎週"
            TextBox2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Commits the overlay editor. The raw text goes into the current cell first, then each column
    ''' rewrites it into the suffixed form that 定型データ整理 later strips. Enter on an empty box does
    ''' nothing and leaves the box open; Esc hides it without writing.
    ''' </summary>
    Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Enter And Not TextBox2.Text = "" Then
            DataGridView1.SelectionMode = DataGridViewSelectionMode.CellSelect      'セルを選択状態
            DataGridView1.CurrentCell.Value = TextBox2.Text
            Dim i As Integer = DataGridView1.CurrentRow.Index

            ' The date column and the week-based columns exclude each other: a date clears nth
            ' week, nth weekday and weekday, and nth week or nth weekday clears the date and the
            ' other one.
            Select Case DataGridView1.CurrentCell.ColumnIndex
                Case 0
                    DataGridView1.Item("表示Text", i).Value = TextBox2.Text
                Case 1

                    DataGridView1.Item("指定月", i).Value.ToString.ToLower()  '小文字に変換
                    ' Asc 48 to 57 are the ASCII digits, so a value ending in a digit gets 月
                    ' appended: 5,6 becomes 5,6月. Anything else is kept only when it is exactly 毎月
                    ' and is otherwise emptied.
                    If Asc(Strings.Right(DataGridView1.Item("指定月", i).Value, 1)) > 47 And Asc(Strings.Right(DataGridView1.Item("指定月", i).Value, 1)) < 58 Then
                        DataGridView1.Item("指定月", i).Value = CStr(DataGridView1.Item("指定月", i).Value).ToLower() + "月"  '月が付いていないときは「月」を付け加える
                        '数字があれば「月」が付いていれば、そのまま、数字がない場合
                    Else
                        If TextBox2.Text = "毎月" Then
                            DataGridView1.Item("指定月", i).Value = "毎月"
                        Else
                            DataGridView1.Item("指定月", i).Value = ""
                        End If
                    End If
                Case 2
                    '数字があれば「日」が付いていれば、そのまま、数字がない場合
                    DataGridView1.Item("第週指定", i).Value = ""
                    DataGridView1.Item("第曜日指定", i).Value = ""
                    DataGridView1.Item("指定曜日", i).Value = ""
                    ' Example: 8,12 becomes 8,12日.
                    DataGridView1.Item("指定日付", i).Value = (TextBox2.Text).ToLower + "日"
                Case 3
                    DataGridView1.Item("指定日付", i).Value = ""
                    DataGridView1.Item("第曜日指定", i).Value = ""
                    ' Example: 2,4 becomes 第2,4週.
                    DataGridView1.Item("第週指定", i).Value = "第" + (TextBox2.Text).ToLower() + "週" '数字で入力されたとき
                Case 4
                    DataGridView1.Item("指定日付", i).Value = ""
                    DataGridView1.Item("第週指定", i).Value = ""
                    ' Example: 2,3 becomes 第2,3 with no suffix, the same form 定型データ表示 builds.
                    DataGridView1.Item("第曜日指定", i).Value = "第" + (TextBox2.Text).ToLower()  '数字で入力されたとき
                Case 5
                    DataGridView1.Item("指定日付", i).Value = ""
                    ' Example: 火金 becomes 火金曜日; surrounding spaces are trimmed first.
                    DataGridView1.Item("指定曜日", i).Value = Trim(TextBox2.Text) + "曜日"
            End Select
            wp3datachange = True
            ' Puts the committed cell's back colour back to the grid default.
            DataGridView1.CurrentCell.Style.BackColor = DataGridView1.DefaultCellStyle.BackColor

            TextBox2.Visible = False
            Label1.Visible = False
            Label7.Visible = False

        ElseIf e.KeyCode = Keys.Escape Then
            TextBox2.Visible = False
            Label7.Visible = False

        End If
    End Sub

    Private Sub DataGridView1_MouseEnter(sender As Object, e As EventArgs) Handles DataGridView1.MouseEnter
        Label1.Text = " データ編集=>マウス右クリック，行選択=>Shift+クリック"
        Label1.Visible = True
    End Sub

    ''' <summary>
    ''' Clears both grids and refills them from the shared arrays, reading slot i + 1 for grid row
    ''' i. Stored values are bare, such as 5,6 or 火金, and get their suffixes here: 月, 日, 第…週, the 第
    ''' prefix for nth weekdays, and 曜日. Both loops run up to the stored counts, so the arrays must
    ''' be at least that long.
    ''' </summary>
    Private Sub 定型データ表示()
        Dim i As Integer
        Dim fnt As Font

        DataGridView1.Rows.Clear()
        DataGridView2.Rows.Clear()

        If Not 定型データ数 = 0 Then
            For i = 0 To 定型データ数 - 1
                DataGridView1.Rows.Add(1)  '最後の行
                ' A row added without a font choice keeps no font; the calendars draw it in their default.
                fnt = If(定型FntName(i + 1) = Nothing Or 定型FntSize(i + 1) = 0, Nothing, New Font(定型FntName(i + 1), 定型FntSize(i + 1), 定型FntStyle(i + 1)))
                DataGridView1.Item("表示Text", i).Style.Font = fnt
                DataGridView1.Item("表示Text", i).Style.ForeColor = 定型FntColor(i + 1)
                DataGridView1.Item("表示Text", i).Style.SelectionForeColor = 定型FntColor(i + 1)
                DataGridView1.Item("表示Text", i).Value = hyozitext(i + 1)
                On Error Resume Next
                ' An empty stored month shows as 毎月; otherwise 5,6 shows as 5,6月. Errors in this
                ' step are ignored, and error handling is switched off again right after.
                If hyozituki(i + 1) <> Nothing Then '数字があれば「月」が付いていれば、そのまま、数字がない場合
                    DataGridView1.Item("指定月", i).Value = hyozituki(i + 1) & "月"
                Else
                    DataGridView1.Item("指定月", i).Value = "毎月" '「毎月」をセット
                End If
                On Error GoTo 0
                If hyozibi(i + 1) <> Nothing Then '数字があれば「日」が付いていれば、そのまま、数字がない場合
                    DataGridView1.Item("指定日付", i).Value = hyozibi(i + 1) & "日" '日にちが指定されていれば
                End If
                ' 毎週 is kept as the keyword; 2,4 shows as 第2,4週.
                If hyozisyu(i + 1) <> Nothing Then '数字があれば「第?週」
                    If hyozisyu(i + 1) = "毎週" Then
                        DataGridView1.Item("第週指定", i).Value = "毎週"
                    Else
                        DataGridView1.Item("第週指定", i).Value = "第" & hyozisyu(i + 1) & "週"
                    End If
                Else
                    DataGridView1.Item("第週指定", i).Value = ""
                End If
                If hyoziyobinumber(i + 1) <> Nothing Then '数字があれば「第○曜日指定」
                    DataGridView1.Item("第曜日指定", i).Value = "第" & hyoziyobinumber(i + 1)
                Else
                    DataGridView1.Item("第曜日指定", i).Value = ""
                End If
                If hyoziyobi(i + 1) <> Nothing Then '数字があれば「第?曜日」
                    DataGridView1.Item("指定曜日", i).Value = hyoziyobi(i + 1) & "曜日"
                Else
                    DataGridView1.Item("指定曜日", i).Value = ""
                End If

                ' Start and end dates go into the cells unchanged.
                DataGridView1.Item("D1表示開始日", i).Value = 表示開始日(i + 1)
                DataGridView1.Item("D1表示終了日", i).Value = 表示終了日(i + 1)
            Next
        End If

        ' With no yearly rows the yearly grid stays empty and the method ends.
        If 年定型データ数 = 0 Then Exit Sub

        For i = 0 To 年定型データ数 - 1
            DataGridView2.Rows.Add(1)  '最後の行
            ' The yearly row's font and colour style both the text column and the extra-string
            ' column.
            fnt = If(年定型FntName(i + 1) = Nothing Or 年定型FntSize(i + 1) = 0, Nothing, New Font(年定型FntName(i + 1), 年定型FntSize(i + 1), 年定型FntStyle(i + 1)))
            DataGridView2.Item(0, i).Value = 年表示DataType(i + 1)
            DataGridView2.Item(1, i).Style.Font = fnt
            DataGridView2.Item(1, i).Style.ForeColor = 年定型FntColor(i + 1)
            DataGridView2.Item(1, i).Style.SelectionForeColor = 年定型FntColor(i + 1)

            DataGridView2.Item(1, i).Value = 年表示テキスト(i + 1)
            ' The start date is shown as a short date string, the same form the date picker writes
            ' back into this column.
            DataGridView2.Item(2, i).Value = 年表示起点日(i + 1).ToShortDateString
            DataGridView2.Item(3, i).Style.Font = fnt
            DataGridView2.Item(3, i).Style.ForeColor = 年定型FntColor(i + 1)
            DataGridView2.Item(3, i).Style.SelectionForeColor = 年定型FntColor(i + 1)
            DataGridView2.Item(3, i).Value = 付加表示文字列(i + 1)
            DataGridView2.Item(4, i).Value = 年定型表示終了日(i + 1)
        Next i
    End Sub

    ''' <summary>
    ''' Rebuilds every shared array from the grids, the reverse of 定型データ表示: suffixes are stripped
    ''' and fonts are read from the cell styles. ReDim without Preserve empties each array first, so
    ''' a slot the loop does not fill keeps its default value. Everything runs under On Error Resume
    ''' Next; a cell holding Nothing or a cell without a font of its own makes its statement fail
    ''' silently and leaves that slot at its default.
    ''' </summary>
    Private Sub 定型データ整理()
        Dim i As Integer
        'ワーク配列の準備
        On Error Resume Next
        ' A row count that differs from the stored count counts as a change; callers that set the
        ' count before calling avoid this.
        If 定型データ数 <> DataGridView1.Rows.Count Then wp3datachange = True
        定型データ数 = DataGridView1.Rows.Count
        ReDim hyozituki(定型データ数)
        ReDim hyozibi(定型データ数)
        ReDim hyozisyu(定型データ数)
        ReDim hyozitext(定型データ数)
        ReDim hyoziyobi(定型データ数)
        ReDim hyoziyobinumber(定型データ数)   '第○曜日指定
        ReDim 表示開始日(定型データ数)
        ReDim 表示終了日(定型データ数)
        ReDim 定型FntName(定型データ数)
        ReDim 定型FntSize(定型データ数)
        ReDim 定型FntColor(定型データ数)
        ReDim 定型FntStyle(定型データ数)
        If Not 定型データ数 = 0 Then
            For i = 0 To DataGridView1.Rows.Count - 1
                hyozitext(i + 1) = DataGridView1.Item("表示Text", i).Value

                ' 5,6月 becomes 5,6 and 毎月 becomes empty; any other value leaves the slot at its
                ' default.
                If Not DataGridView1.Item("指定月", i).Value.ToString.Contains("毎月") And DataGridView1.Item("指定月", i).Value.ToString.Contains("月") Then
                    '数字があって「月」が付いていれば「月」を外す
                    hyozituki(i + 1) = Replace(DataGridView1.Item("指定月", i).Value, "月", "")
                ElseIf DataGridView1.Item("指定月", i).Value = "毎月" Then
                    '数字がないときは空をセット
                    hyozituki(i + 1) = ""
                End If

                ' 8,12日 becomes 8,12; a value without 日 stores no date.
                If DataGridView1.Item("指定日付", i).Value.Contains("日") = True Then '数字があって「日」が付いていれば「日」をけす
                    hyozibi(i + 1) = Replace(DataGridView1.Item("指定日付", i).Value, "日", "")
                Else              '数字がないときは空をセット
                    hyozibi(i + 1) = ""
                End If

                ' 毎週 is kept as the keyword; 第2,4週 loses both 第 and 週 and becomes 2,4.
                If DataGridView1.Item("第週指定", i).Value = "毎週" Then  '「毎週」や「第○週」も縮約する
                    hyozisyu(i + 1) = "毎週"

                ElseIf DataGridView1.Item("第週指定", i).Value <> "毎週" AndAlso DataGridView1.Item("第週指定", i).Value.Contains("週") = True Then
                    hyozisyu(i + 1) = Replace(DataGridView1.Item("第週指定", i).Value, "第", "")
                    hyozisyu(i + 1) = Replace(hyozisyu(i + 1), "週", "")
                Else
                    hyozisyu(i + 1) = ""
                End If

                ' 第2,3 becomes 2,3.
                If DataGridView1.Item("第曜日指定", i).Value.Contains("第") Then  '数字があれば「第」を外す
                    hyoziyobinumber(i + 1) = Replace(DataGridView1.Item("第曜日指定", i).Value, "第", "")
                Else
                    hyoziyobinumber(i + 1) = ""
                End If
                ' 火金曜日 becomes 火金.
                If DataGridView1.Item("指定曜日", i).Value.Contains("曜日") = True Then
                    hyoziyobi(i + 1) = Replace(DataGridView1.Item("指定曜日", i).Value, "曜日", "")
                Else
                    hyoziyobi(i + 1) = ""
                End If

                表示開始日(i + 1) = DataGridView1.Item(6, i).Value
                表示終了日(i + 1) = DataGridView1.Item(7, i).Value
                定型FntName(i + 1) = DataGridView1.Item("表示Text", i).Style.Font.Name
                定型FntSize(i + 1) = DataGridView1.Item("表示Text", i).Style.Font.Size
                定型FntColor(i + 1) = DataGridView1.Item("表示Text", i).Style.ForeColor
                定型FntStyle(i + 1) = DataGridView1.Item("表示Text", i).Style.Font.Style

            Next i
        End If

        ' Same count rule for the yearly grid.
        If 年定型データ数 <> DataGridView2.Rows.Count Then wp3datachange = True
        年定型データ数 = DataGridView2.Rows.Count
        ' When the yearly grid is empty the method returns here and the yearly arrays keep their
        ' old contents; only the count is set to zero.
        If 年定型データ数 = 0 Then Exit Sub
        ReDim 年表示DataType(年定型データ数)
        ReDim 年表示テキスト(年定型データ数)
        ReDim 年表示起点日(年定型データ数)  '定型データベース
        ReDim 付加表示文字列(年定型データ数)
        ReDim 年定型表示終了日(年定型データ数)
        ReDim 年定型FntName(年定型データ数)
        ReDim 年定型FntSize(年定型データ数)
        ReDim 年定型FntColor(年定型データ数)
        ReDim 年定型FntStyle(年定型データ数)

        ' Text, start date, extra string and end date are copied as they are; only column 1's font
        ' is read, and 定型データ表示 applies it to column 3 as well.
        For i = 0 To DataGridView2.Rows.Count - 1
            年表示DataType(i + 1) = DataGridView2.Item(0, i).Value
            年表示テキスト(i + 1) = DataGridView2.Item(1, i).Value
            年表示起点日(i + 1) = DataGridView2.Item(2, i).Value
            付加表示文字列(i + 1) = DataGridView2.Item(3, i).Value
            年定型表示終了日(i + 1) = DataGridView2.Item(4, i).Value

            年定型FntName(i + 1) = DataGridView2.Item(1, i).Style.Font.Name
            年定型FntSize(i + 1) = DataGridView2.Item(1, i).Style.Font.Size
            年定型FntColor(i + 1) = DataGridView2.Item(1, i).Style.ForeColor
            年定型FntStyle(i + 1) = DataGridView2.Item(1, i).Style.Font.Style

        Next i
        On Error GoTo 0

    End Sub

    ''' <summary>
    ''' Any mouse press on a cell first hides the open editor box and hints. Shift with the left
    ''' button switches to full-row selection and adds the current row; a plain left click returns
    ''' to cell selection and unselects the current row; a plain right click opens the editor on the
    ''' current cell.
    ''' </summary>
    Private Sub DataGridView1_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown
        TextBox2.Visible = False
        Label1.Visible = False
        Label7.Visible = False
        Label1.Visible = False
        'CellMouseDown + MouseButtons.Left データグリッドビューのクリック時処理()
        'データグリッド（チェックボックス行）選択、シフトキー，左クリック

        If Control.ModifierKeys = Keys.Shift And Control.MouseButtons = MouseButtons.Left Then
            'CellMouseDown + シフトキー + MouseButtons.Left データグリッドビュー全行選択
            DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect '全行
            DataGridView1.CurrentRow.Selected = True
            Label7.Visible = False
        ElseIf Control.ModifierKeys = Keys.None And Control.MouseButtons = MouseButtons.Left Then
            ' The handler set here catches the failure when there is no current row, as in an
            ' empty grid, and shows the add-a-row message instead.
            On Error GoTo L0
            DataGridView1.SelectionMode = DataGridViewSelectionMode.CellSelect
            DataGridView1.CurrentRow.Selected = False
            Label7.Visible = False
            Exit Sub
        ElseIf Control.ModifierKeys = Keys.None And Control.MouseButtons = MouseButtons.Right Then
            CellEdit()

        End If
        Exit Sub
L0:
        MsgBox("行を追加してからセルに入力してください。")
    End Sub

    Private Sub TextBox2_MouseEnter(sender As Object, e As EventArgs) Handles TextBox2.MouseEnter
        Label1.Visible = True
    End Sub

    ''' <summary>
    ''' Mirrors the monthly handler for the yearly grid, using TextBox1 and CellEdit2; Label4 is
    ''' made visible for the hint text CellEdit2 writes into it.
    ''' </summary>
    Private Sub DataGridView2_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView2.CellMouseDown
        TextBox1.Visible = False
        Label4.Visible = True
        Label3.Visible = False
        'CellMouseDown + MouseButtons.Left データグリッドビューのクリック時処理()
        'データグリッド（チェックボックス行）選択、シフトキー，左クリック

        If Control.ModifierKeys = Keys.Shift And Control.MouseButtons = MouseButtons.Left Then
            'CellMouseDown + シフトキー + MouseButtons.Left データグリッドビュー全行選択
            DataGridView2.SelectionMode = DataGridViewSelectionMode.FullRowSelect '全行
            DataGridView2.CurrentRow.Selected = True
            Label3.Visible = False
        ElseIf Control.ModifierKeys = Keys.None And Control.MouseButtons = MouseButtons.Left Then
            On Error GoTo L0
            DataGridView2.SelectionMode = DataGridViewSelectionMode.CellSelect
            DataGridView2.CurrentRow.Selected = False
            Label3.Visible = False
            Exit Sub
        ElseIf Control.ModifierKeys = Keys.None And Control.MouseButtons = MouseButtons.Right Then
            CellEdit2()

        End If
        Exit Sub
L0:
        MsgBox("行を追加してからセルに入力してください。")
    End Sub

    Private Sub DataGridView2_MouseEnter(sender As Object, e As EventArgs) Handles DataGridView2.MouseEnter
        Label1.Text = " データ編集=>マウス右クリック，行選択=>Shift+クリック"
        Label1.Visible = True

    End Sub

    ''' <summary>
    ''' Clicking the editor box while the start-date column is current opens the date picker in
    ''' place of typing.
    ''' </summary>
    Private Sub TextBox1_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox1.MouseClick
        If DataGridView2.CurrentCell.ColumnIndex = 2 Then
            DateTimePicker1.Visible = True
            DateTimePicker1.Select()
        End If

    End Sub

    ''' <summary>
    ''' Commits the yearly editor; unlike the monthly editor, the text goes into the cell unchanged.
    ''' Enter with an empty box on the start-date column opens the date picker rather than writing
    ''' an empty date.
    ''' </summary>
    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        DataGridView2.SelectionMode = DataGridViewSelectionMode.CellSelect      'セルを選択状態

        If e.KeyCode = Keys.Enter Then
            Dim i As Integer = DataGridView2.CurrentRow.Index
            If DataGridView2.CurrentCell.ColumnIndex = 2 And TextBox1.Text = "" Then
                DateTimePicker1.Visible = True
                DateTimePicker1.Select()
            Else
                DataGridView2.CurrentCell.Value = TextBox1.Text
                wp3datachange = True
                TextBox1.Visible = False
                Label1.Visible = False
                Label3.Visible = False
                TextBox1.Text = ""
            End If

        ElseIf e.KeyCode = Keys.Escape Then
            TextBox1.Visible = False
            Label3.Visible = False
            TextBox1.Text = ""

        End If
    End Sub

    ''' <summary>
    ''' A pick from the type list fills the editor box and closes the list.
    ''' </summary>
    Private Sub ListBox1_Click(sender As Object, e As EventArgs) Handles ListBox1.Click
        TextBox1.Text = ListBox1.SelectedItem
        ListBox1.Visible = False
        Label3.Visible = False
    End Sub

    ''' <summary>
    ''' Adds a yearly row, moves to its type cell and rebuilds; as in Button6, the count is set
    ''' first so the rebuild does not flag the add.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        DataGridView2.Rows.Add(1)
        DataGridView2.CurrentCell = DataGridView2(0, DataGridView2.Rows.Count - 1)
        年定型データ数 = DataGridView2.Rows.Count
        定型データ整理()

    End Sub

    ''' <summary>
    ''' Deletes the selected yearly rows from last to first, as Button7 does for the monthly grid,
    ''' then returns to cell selection and rebuilds.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim j, h As Integer
        StartRowIndex2 = 0
        EndRowIndex2 = 0
        Dim eRowCount As Integer = 0
        Dim 選択行 As New List(Of Integer)   ' read before any row is removed: Mono then selects the row moved to

        For j = 0 To DataGridView2.RowCount - 1 '行カウントでループ
            If DataGridView2.Item(0, j).Selected = True Then '選択行だったら
                eRowCount += 1 : 選択行.Add(j)
                If eRowCount = 1 Then '選択行の最初の行だったら

                    StartRowIndex2 = j
                    EndRowIndex2 = j
                Else
                    EndRowIndex2 = j
                End If
            End If
        Next

        If Not eRowCount = 0 Then
            For h = EndRowIndex2 To StartRowIndex2 Step -1
                If 選択行.Contains(h) Then DataGridView2.Rows.RemoveAt(h)
            Next
            年定型データ数 = DataGridView2.Rows.Count
            DataGridView2.SelectionMode = DataGridViewSelectionMode.CellSelect
            定型データ整理()
        End If

    End Sub

    ''' <summary>
    ''' Font and colour for the current yearly row, applied to both the text column and the
    ''' extra-string column. The arrays are grown with Preserve before the stored font is read, so a
    ''' row added since the last rebuild has a slot. No rebuild runs afterwards, so the chosen style
    ''' stays on the cells until 定型データ整理 reads column 1 back.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click

        年定型データ数 = DataGridView2.Rows.Count
        ReDim Preserve 年定型FntName(年定型データ数)
        ReDim Preserve 年定型FntSize(年定型データ数)
        ReDim Preserve 年定型FntColor(年定型データ数)
        ReDim Preserve 年定型FntStyle(年定型データ数)
        Label3.Visible = False

        DataGridView2.Item(0, DataGridView2.CurrentRow.Index).Selected = True
        With FontDialog1
            .ShowEffects = True '取り消し線，下線、色の指定を表示
            .AllowVerticalFonts = False
            .AllowVectorFonts = True   'GDIベクタフォント以外の選択を許可する。
            .AllowSimulations = True    'GDIシミュレーション以外の選択を許可する。
        End With
        ' When the row has a stored font name, the dialog opens on it.
        If 年定型FntName(DataGridView2.CurrentRow.Index + 1) <> Nothing Then
            FontDialog1.Font = New Font(年定型FntName(DataGridView2.CurrentRow.Index + 1),
                                    年定型FntSize(DataGridView2.CurrentRow.Index + 1),
                                    年定型FntStyle(DataGridView2.CurrentRow.Index + 1))
        End If

        Dim myResult As System.Windows.Forms.DialogResult = FontDialog1.ShowDialog()

        If myResult = DialogResult.OK Then   '上のFontDialogのボタンOK（ダイイアログ「OK」がサブなので）
            Dim i As Integer = DataGridView2.CurrentRow.Index  'インデックスを更新
            年定型FntName(i + 1) = FontDialog1.Font.Name
            年定型FntSize(i + 1) = FontDialog1.Font.Size
            年定型FntStyle(i + 1) = FontDialog1.Font.Style
            ' As in Button2, the colour dialog's result is not checked; the colour it holds
            ' afterwards is stored.
            ColorDialog1.Color = 年定型FntColor(i + 1)
            ColorDialog1.ShowDialog()
            年定型FntColor(i + 1) = ColorDialog1.Color
            DataGridView2.Item(1, i).Style.Font = New Font(
            FontDialog1.Font.Name, FontDialog1.Font.Size, FontDialog1.Font.Style)
            DataGridView2.Item(1, i).Style.ForeColor = ColorDialog1.Color
            DataGridView2.Item(1, i).Style.SelectionForeColor = ColorDialog1.Color
            DataGridView2.Item(3, i).Style.Font = New Font(
               FontDialog1.Font.Name, FontDialog1.Font.Size, FontDialog1.Font.Style)
            DataGridView2.Item(3, i).Style.ForeColor = ColorDialog1.Color
            DataGridView2.Item(3, i).Style.SelectionForeColor = ColorDialog1.Color

            wp3datachange = True

            ' 変更した  ColorDialog（） と　FontDialogの内容を年定型FontName() ... に格納する

        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' Sending F4 drops the calendar open as soon as the picker gets focus, so a single click
    ''' reaches the month view.
    ''' </summary>
    Private Sub DateTimePicker1_Gotfocus(sender As Object, e As EventArgs) Handles DateTimePicker1.GotFocus
        SendKeys.Send("{F4}")

    End Sub

    ''' <summary>
    ''' Closing the calendar writes the picked date as a short date string into the current yearly
    ''' cell and hides the picker and editor; this path does not set wp3datachange.
    ''' </summary>
    Private Sub DateTimePicker1_CloseUp(sender As Object, e As EventArgs) Handles DateTimePicker1.CloseUp
        TextBox1.Text = DateTimePicker1.Value.ToShortDateString
        DataGridView2.CurrentCell.Value = TextBox1.Text
        DateTimePicker1.Visible = False
        Label3.Visible = False
        TextBox1.Visible = False
    End Sub

    ''' <summary>
    ''' A mouse pick writes the type straight into the cell and closes the editor without Enter;
    ''' wp3datachange is not set here.
    ''' </summary>
    Private Sub ListBox1_MouseClick(sender As Object, e As MouseEventArgs) Handles ListBox1.MouseClick
        TextBox1.Text = ListBox1.SelectedItem
        DataGridView2.CurrentCell.Value = TextBox1.Text
        TextBox1.Text = ""
        ListBox1.Visible = False
        TextBox1.Visible = False

    End Sub

    ''' <summary>
    ''' Leaving the box with typed text that differs from the cell, while the edit hint Label3 is
    ''' still shown, counts as an unconfirmed edit: the user is warned and focus returns to the box.
    ''' </summary>
    Private Sub TextBox1_Lostfocus(sender As Object, e As EventArgs) Handles TextBox1.LostFocus
        If TextBox1.Text <> "" And DataGridView2.CurrentCell.Value <> TextBox1.Text And Label3.Visible Then
            MsgBox("入力するデータをEnterキーで確定してください")
            TextBox1.Visible = True
            TextBox1.Select()
        End If
    End Sub

    Private Sub ListBox1_MouseEnter(sender As Object, e As EventArgs) Handles ListBox1.MouseEnter
        Label1.Text = "「年忌法要」は、法要該当年で表示されます。「その他」は、経過年の表示がありません。"
    End Sub

    ''' <summary>
    ''' Moving off the type column hides the type list; Resume Next covers the moments when the grid
    ''' has no current cell.
    ''' </summary>
    Private Sub DataGridView2_CurrentCellChanged(sender As Object, e As EventArgs) Handles DataGridView2.CurrentCellChanged
        On Error Resume Next
        Label4.Text = ""
        Label5.Text = ""
        If DataGridView2.CurrentCell.ColumnIndex > 0 Then ListBox1.Visible = False
        On Error GoTo 0
    End Sub

    Private Sub ListBox1_Lostfocus(sender As Object, e As EventArgs) Handles ListBox1.LostFocus

        ListBox1.Visible = False
        Label3.Visible = False

    End Sub

    ''' <summary>
    ''' セルから出て起点年の表示を消す 
    ''' </summary>
    Private Sub DataGridView2_CellMouseLeave(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView2.CellMouseLeave
        Label4.Text = ""
        Label5.Text = ""

    End Sub

    ''' <summary>
    ''' Live preview of the yearly text while the pointer moves over a row whose type and start date
    ''' are filled. The row's type, text and extra string are copied into the shared arrays, grown
    ''' with Preserve so a new row has a slot. 月別表示カレンダー.Get年TargetString is then asked for the
    ''' row's string with a year count, and the result goes into Label4.
    ''' </summary>
    Private Sub DataGridView2_CellMouseMove(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView2.CellMouseMove
        Dim hyoujitext As String
        Dim kitenyear, kizyyear, rownumber2, nen As Integer

        'セルへの表示起点日入力と同時に表示
        If e.RowIndex >= 0 AndAlso Not (DataGridView2.Item(0, e.RowIndex).Value = "" Or
                             DataGridView2.Item(2, e.RowIndex).Value = "") Then
            ' The year of the 起点日, read as a date in whatever form it was typed or shown.
            kitenyear = Year(DataGridView2.Item(2, e.RowIndex).Value)
            ' The count is a difference of calendar years only; month and day are not compared.
            ' Example: a start date 10 years before this year gives 10.
            kizyyear = Today.Year - kitenyear
            rownumber2 = e.RowIndex + 1
            ReDim Preserve 年表示DataType(DataGridView2.Rows.Count)
            ReDim Preserve 年表示テキスト(DataGridView2.Rows.Count)
            ReDim Preserve 付加表示文字列(DataGridView2.Rows.Count)
            年表示DataType(rownumber2) = DataGridView2.Item(0, rownumber2 - 1).Value
            年表示テキスト(rownumber2) = DataGridView2.Item(1, rownumber2 - 1).Value
            付加表示文字列(rownumber2) = DataGridView2.Item(3, rownumber2 - 1).Value

            ' Over the text column the count is 0; over the extra-string column it is the elapsed
            ' years when positive, else 0.
            If e.ColumnIndex = 1 Then
                nen = 0
            ElseIf e.ColumnIndex = 3 AndAlso kizyyear > 0 Then
                nen = kizyyear
            Else
                nen = 0
            End If
            hyoujitext = 月別表示カレンダー.Get年TargetString(rownumber2, nen)

            ' When the extra-string column yields 0 (start year this year or later), Label5 adds a
            ' note; it is cleared only by the cell-leave and current-cell handlers.
            If nen = 0 And e.ColumnIndex = 3 Then Label5.Text = "…(今年が起点年です)"
            If e.ColumnIndex = 1 Then
                Label4.Text = "起点年表示テキスト：" & hyoujitext
            ElseIf e.ColumnIndex = 3 Then
                Label4.Text = "起点年後表示テキスト：" & hyoujitext
            Else
                Label4.Text = ""
            End If
            ' Label5 sits right after the end of Label4, on the same line.
            Label5.Left = Label4.Left + Label4.Width
            Label5.Top = Label4.Top

        End If

    End Sub

    ''' <summary>
    ''' Keyboard row commands: Shift+Delete deletes the selected rows as Button7 does, Shift+Up or
    ''' Shift+Down extends a full-row selection, and Shift+Insert appends a row.
    ''' </summary>
    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown
        Dim j, h As Integer
        '行の削除　シフトキー + Delete
        If e.KeyCode = Keys.Delete And Control.ModifierKeys = Keys.Shift Then
            StartRowIndex1 = 0
            EndRowIndex1 = 0
            Dim eRowCount As Integer = 0
            Dim 選択行 As New List(Of Integer)   ' read before any row is removed: Mono then selects the row moved to
            For j = 0 To DataGridView1.RowCount - 1 '行カウントでループ
                If DataGridView1.Item(0, j).Selected = True Then '選択行だったら
                    eRowCount += 1 : 選択行.Add(j)
                    If eRowCount = 1 Then '選択行の最初の行だったら

                        StartRowIndex1 = j
                        EndRowIndex1 = j
                    Else
                        EndRowIndex1 = j
                    End If
                End If
            Next

            '対象行があったら
            If Not eRowCount = 0 Then
                ' Same bottom-up deletion as Button7; the selection mode is left as it is.
                For h = EndRowIndex1 To StartRowIndex1 Step -1
                    If 選択行.Contains(h) Then DataGridView1.Rows.RemoveAt(h)
                Next
                定型データ数 = DataGridView1.Rows.Count
                定型データ整理()
                wp3datachange = True
                Exit Sub
            End If
        ElseIf (e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up) And Control.ModifierKeys = Keys.Shift Then
            DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect '全行
            DataGridView1.CurrentRow.Selected = True
            Exit Sub
        ElseIf e.KeyCode = Keys.Insert And Control.ModifierKeys = Keys.Shift Then
            ' Unlike Button6, the row added here gets no 毎月 preset and its cells are not
            ' explicitly unlocked; the flag is set explicitly because the rebuild sees no count
            ' change.
            DataGridView1.Rows.Add(1)
            DataGridView1.CurrentCell = DataGridView1.Item("表示Text", DataGridView1.Rows.Count - 1)
            定型データ数 = DataGridView1.Rows.Count
            定型データ整理()   '最後に行追加したときに追加してなくてもwp3datachangeになるので
            wp3datachange = True
        End If
    End Sub

    ''' <summary>
    ''' Same keyboard commands for the yearly grid; Shift+Delete exits even when no row was
    ''' selected.
    ''' </summary>
    Private Sub DataGridView2_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView2.KeyDown
        '行の削除　シフトキー + Delete
        Dim j, h As Integer
        If e.KeyCode = Keys.Delete And Control.ModifierKeys = Keys.Shift Then
            StartRowIndex2 = 0
            EndRowIndex2 = 0
            Dim eRowCount As Integer = 0
            Dim 選択行 As New List(Of Integer)   ' read before any row is removed: Mono then selects the row moved to
            For j = 0 To DataGridView2.RowCount - 1 '行カウントでループ
                If DataGridView2.Item(0, j).Selected = True Then '選択行だったら
                    eRowCount += 1 : 選択行.Add(j)
                    If eRowCount = 1 Then '選択行の最初の行だったら
                        StartRowIndex2 = j
                        EndRowIndex2 = j
                    Else
                        EndRowIndex2 = j
                    End If
                End If
            Next

            '対象行があったら
            If Not eRowCount = 0 Then
                For h = EndRowIndex2 To StartRowIndex2 Step -1
                    If 選択行.Contains(h) Then DataGridView2.Rows.RemoveAt(h)
                Next
                年定型データ数 = DataGridView2.Rows.Count
                定型データ整理()
                wp3datachange = True
            End If

            Exit Sub
        ElseIf (e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up) And Control.ModifierKeys = Keys.Shift Then
            '年間指定
            DataGridView2.SelectionMode = DataGridViewSelectionMode.FullRowSelect '全行
            DataGridView2.CurrentRow.Selected = True
            Exit Sub
        ElseIf e.KeyCode = Keys.Insert And Control.ModifierKeys = Keys.Shift Then
            DataGridView2.Rows.Add(1)
            DataGridView2.CurrentCell = DataGridView2(0, DataGridView2.Rows.Count - 1)
            年定型データ数 = DataGridView2.Rows.Count
            定型データ整理()
            wp3datachange = True
        End If
    End Sub

    ''' <summary>
    ''' Hovering the text column shows the row as a sentence, with the spec cells turned full-width
    ''' by StrConv. Example: 会議 with 毎月, 第2週 and 火曜日 reads 「会議」は,毎月第２週火曜日に表示されます。 Resume Next covers
    ''' the header row (index -1) and cells that cannot be read; the failing assignment is then
    ''' skipped and the label keeps its text.
    ''' </summary>
    Private Sub DataGridView1_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellMouseEnter
        On Error Resume Next
        If e.ColumnIndex = 0 Then
            Label6.Text = "「" & DataGridView1.Item("表示text", e.RowIndex).Value.ToString & "」は," &
                StrConv(DataGridView1.Item("指定月", e.RowIndex).Value, VbStrConv.Wide) &
                StrConv(DataGridView1.Item("指定日付", e.RowIndex).Value, VbStrConv.Wide) &
                StrConv(DataGridView1.Item("第週指定", e.RowIndex).Value, VbStrConv.Wide) &
                StrConv(DataGridView1.Item("第曜日指定", e.RowIndex).Value, VbStrConv.Wide) &
                DataGridView1.Item("指定曜日", e.RowIndex).Value & "に表示されます。"
        Else
            Label6.Text = ""
        End If
        On Error GoTo 0

    End Sub

    ''' <summary>
    ''' Hovering the yearly text column shows a sentence built from the text and the start date,
    ''' read through the column names 表示テキスト and 表示起点日.
    ''' </summary>
    Private Sub DataGridView2_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView2.CellMouseEnter
        On Error Resume Next
        If e.ColumnIndex = 1 Then
            Label8.Text = "「" & DataGridView2.Item("表示テキスト", e.RowIndex).Value.ToString & "」は，" &
                  DataGridView2.Item("表示起点日", e.RowIndex).Value & "から毎年，起点日と同日に表示されます。"
        Else
            Label8.Text = ""
        End If
        On Error GoTo 0

    End Sub

    Private Sub DataGridView1_MouseLeave(sender As Object, e As EventArgs) Handles DataGridView1.MouseLeave
        Label6.Text = ""

    End Sub

    Private Sub DataGridView2_MouseLeave(sender As Object, e As EventArgs) Handles DataGridView2.MouseLeave
        Label8.Text = ""

    End Sub

    ''' <summary>
    ''' Double click is the second way into the monthly editor, besides the right click handled in
    ''' CellMouseDown.
    ''' </summary>
    Private Sub DataGridView1_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDoubleClick
        CellEdit()

    End Sub

    ''' <summary>
    ''' Opens the overlay editor TextBox2 on the current monthly cell. The box is sized to the
    ''' cell's display rectangle and placed there, offset by the grid's Left and Top. It is loaded
    ''' with the cell value minus its suffix, so the user edits the bare form that TextBox2_KeyDown
    ''' suffixes again. The IME is on for the text and weekday columns and off for the numeric ones.
    ''' </summary>
    Private Sub CellEdit()
        DataGridView1.SelectionMode = DataGridViewSelectionMode.CellSelect  'セルを選択状態

        ' The End keystroke is queued and reaches the box after it is selected at the end, putting
        ' the caret after the text.
        If Not TextBox2.Text = "" Then SendKeys.Send("{End}")
        TextBox2.Left = DataGridView1.GetCellDisplayRectangle(DataGridView1.CurrentCell.ColumnIndex, DataGridView1.CurrentRow.Index, True).X + DataGridView1.Left  'セル位置に移動
        TextBox2.Top = DataGridView1.GetCellDisplayRectangle(DataGridView1.CurrentCell.ColumnIndex, DataGridView1.CurrentRow.Index, True).Y + DataGridView1.Top
        TextBox2.Width = DataGridView1.GetCellDisplayRectangle(DataGridView1.CurrentCell.ColumnIndex, DataGridView1.CurrentRow.Index, True).Width 'セルと同じサイズ
        TextBox2.Height = DataGridView1.GetCellDisplayRectangle(DataGridView1.CurrentCell.ColumnIndex, DataGridView1.CurrentRow.Index, True).Height
        TextBox2.Visible = True
        ' Mono keeps the box behind the grid, though it comes first in the layout.
        TextBox2.BringToFront()
        Label7.Visible = True
        ' Resume Next keeps the editor opening for new-row cells that still hold Nothing. The box
        ' starts empty, so a cell without a value does not take the previous cell's text.
        On Error Resume Next
        TextBox2.Text = ""
        Select Case DataGridView1.CurrentCell.ColumnIndex
            Case 0
                TextBox2.ImeMode = ImeMode.Hiragana
                TextBox2.Text = DataGridView1.CurrentCell.Value
                Label1.Text = "Escキー =>編集をキャンセル"
            Case 1
                TextBox2.ImeMode = ImeMode.Off
                ' Example: 5,6月 loads as 5,6.
                If DataGridView1.CurrentCell.Value.Contains("月") = True Then '数字があって「月」が付いていれば「月」をけす
                    TextBox2.Text = Replace(DataGridView1.CurrentCell.Value, "月", "")
                End If
                Label1.Text = "ダブルクリック => 「毎月」の入力    Escキー =>編集をキャンセル" & vbNewLine + "指定する月を半角入力　コンマ区切り　ex. 5,6"
            Case 2
                TextBox2.ImeMode = ImeMode.Off
                If DataGridView1.CurrentCell.Value.Contains("日") = True Then
                    '数字があって「日」が付いていれば「日」をけす
                    TextBox2.Text = Replace(DataGridView1.CurrentCell.Value, "日", "")
                End If
                Label1.Text = "指定する日付を半角入力　コンマ区切り　ex. 8,12　  Escキー =>編集をキャンセル"

            Case 3
                TextBox2.ImeMode = ImeMode.Off
                ' Example: 第2,4週 loads as 2,4, and 毎週 loads as an empty box.
                If DataGridView1.CurrentCell.Value.Contains("第") Then
                    '数字があれば「第」を外す
                    TextBox2.Text = Replace(DataGridView1.CurrentCell.Value, "第", "")
                End If
                If TextBox2.Text.Contains("週") Then TextBox2.Text = Replace(TextBox2.Text, "週", "")
                '数字があれば「週」を外す
                If DataGridView1.CurrentCell.Value = "毎週" Then TextBox2.Text = ""
                Label1.Text = "ダブルクリック => 「毎週」の入力    Escキー =>編集をキャンセル" & vbNewLine + "指定する第○週は、半角入力　コンマ区切り　ex. 2,4（…第２と第４週）"
            Case 4
                TextBox2.ImeMode = ImeMode.Off
                If DataGridView1.CurrentCell.Value.Contains("第") Then
                    '数字があれば「第」を外す
                    TextBox2.Text = Replace(DataGridView1.CurrentCell.Value, "第", "")
                End If
                Label1.Text = "指定する第○曜日は、　半角入力　コンマ区切り　ex.   2,3（…第２○曜日と第３○曜日）" & vbNewLine + "Escキー >=編集をキャンセル"
            Case 5
                TextBox2.ImeMode = ImeMode.Hiragana
                ' Example: 火金曜日 loads as 火金.
                If DataGridView1.CurrentCell.Value.Contains("曜日") Then
                    '数字があれば「曜日」を外す
                    TextBox2.Text = Replace(DataGridView1.CurrentCell.Value.ToString, "曜日", "")
                End If
                Label1.Text = "全角コンマ無し曜日入力　ex.   火金    Escキー =>編集をキャンセル"
        End Select
        Label1.Visible = True
        ' Mono's grid opens its own editor on the click despite EditProgrammatically, and that
        ' editor would keep the keys.
        DataGridView1.EndEdit()
        TextBox2.Select()
    End Sub

    ''' <summary>
    ''' Opens TextBox1 over the current yearly cell, loaded with the cell value unchanged; for the
    ''' type column it also shows the type list ListBox1. Any error, such as the grid having no
    ''' current cell, jumps to L0 and the editor does not finish opening.
    ''' </summary>
    Private Sub CellEdit2()
        DataGridView2.SelectionMode = DataGridViewSelectionMode.CellSelect  'セルを選択状態
        On Error GoTo L0
        TextBox1.Text = DataGridView2.CurrentCell.Value
        If Not TextBox1.Text = "" Then SendKeys.Send("{End}")
        TextBox1.Left = DataGridView2.GetCellDisplayRectangle(DataGridView2.CurrentCell.ColumnIndex, DataGridView2.CurrentRow.Index, True).X + DataGridView2.Left
        '' 編集時のテキストボックスの表示位置
        TextBox1.Top = DataGridView2.GetCellDisplayRectangle(DataGridView2.CurrentCell.ColumnIndex, DataGridView2.CurrentRow.Index, True).Y + DataGridView2.Top
        TextBox1.Width = DataGridView2.GetCellDisplayRectangle(DataGridView2.CurrentCell.ColumnIndex, DataGridView2.CurrentRow.Index, True).Width
        TextBox1.Height = DataGridView2.GetCellDisplayRectangle(DataGridView2.CurrentCell.ColumnIndex, DataGridView2.CurrentRow.Index, True).Height
        TextBox1.Visible = True
        ' Mono keeps the box behind the grid, though it comes first in the layout.
        TextBox1.BringToFront()
        Label3.Visible = True

        DataGridView2.EndEdit()   ' Mono: as in CellEdit
        TextBox1.Select()
        If DataGridView2.CurrentCell.ColumnIndex = 0 Then
            ' The list sits a quarter of column 0's width in from the grid's left edge and 30
            ' pixels below the grid's top.
            ListBox1.Left = DataGridView2.Left + DataGridView2.Columns(0).Width / 4
            ListBox1.Top = DataGridView2.Top + 30
            ListBox1.Visible = True
            ListBox1.BringToFront()
        End If

        Select Case DataGridView2.CurrentCell.ColumnIndex
            Case 0
                TextBox1.ImeMode = ImeMode.Off
                Label4.Text = "リストから選択　　Escキー =>編集をキャンセル"
            Case 1
                TextBox1.ImeMode = ImeMode.Hiragana
                Label4.Text = "起点年だけに表示するテキスト    Escキー =>編集をキャンセル"
            Case 2
                TextBox1.ImeMode = ImeMode.Off
                Label4.Text = "直接入力 or 左クリック=>カレンダーから入力　　Escキー =>編集をキャンセル"
            Case 3
                TextBox1.ImeMode = ImeMode.Hiragana
                ' For a 記念日 row the box is prefilled with 年経過, replacing the text loaded from the
                ' cell.
                If DataGridView2.Item(0, DataGridView2.CurrentCell.RowIndex).Value = "記念日" Then
                    TextBox1.Text = "年経過"
                    Label4.Text = "「○周年」「○年目」「○年経過」　　Escキー =>編集をキャンセル"
                ElseIf DataGridView2.Item(0, DataGridView2.CurrentCell.RowIndex).Value = "誕生日" Then
                    Label4.Text = "名前だけを入力…「○○（さん）」　　Escキー =>編集をキャンセル"
                ElseIf DataGridView2.Item(0, DataGridView2.CurrentCell.RowIndex).Value = "年忌法要" Then
                    Label4.Text = "名前だけを入力…ex.「祖父○○」「祖母○○」　　Escキー =>編集をキャンセル"
                Else
                    Label4.Text = "Escキー =>編集をキャンセル"
                End If
        End Select

L0:
    End Sub

    ''' <summary>
    ''' Font-size hint while the pointer is over the monthly font button; Button2_MouseLeave clears
    ''' and hides it.
    ''' </summary>
    Private Sub Button2_MouseEnter(sender As Object, e As EventArgs) Handles Button2.MouseEnter
        Label1.Text = "フォントサイズは，９ or １０ポイントで指定してください。多くの情報を表示するためです。"
        Label1.Visible = True

    End Sub

    Private Sub Button8_MouseEnter(sender As Object, e As EventArgs) Handles Button8.MouseEnter
        Label4.Text = "フォントサイズは，９ or １０ポイントで指定してください。多くの情報を表示するためです。"
        Label4.Visible = True
    End Sub

    Private Sub Button2_MouseLeave(sender As Object, e As EventArgs) Handles Button2.MouseLeave
        Label1.Text = ""
        Label1.Visible = False
    End Sub

    Private Sub Button8_MouseLeave(sender As Object, e As EventArgs) Handles Button8.MouseLeave
        Label4.Text = ""
        Label4.Visible = False
    End Sub

    Private Sub DataGridView2_ColumnHeaderMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView2.ColumnHeaderMouseDoubleClick

    End Sub

End Class

' A settings dialog whose handlers move choices between its controls and shared variables, and
' whose 設定データチェーン joins the state of nearly every setting into one unseparated string so that two
' snapshots can be compared. Font and colour picks go through FontDialog1 and ColorDialog1 into
' DataGridView1 (with the 1-based PJFontArry1–4), DataGridView2 (with the TmpHyoziMode arrays) and
' WorkCheckGridColor. Background images, the start screen and other options land in variables such
' as WPCheckBackImage, WPCalendarBackImage, FirstLoadScreen and ColWidthAutoAdjust. Choosing
' another data file goes through FileFolderSet, which asks WorkCheck to save, then switches
' WP3DataPF, reloads through WorkCheck and refreshes the form with 各種設定表示. NewWP3DataPF and
' WP3DFChanged carry that switch forward so that Button12 can go back to the primary file and
' delete a file that was created here.
Partial Public Class WP3各種設定
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Values follow declaration order from 0, so ClosedFolder is 0 and file is 3.
    ''' </summary>
    Private Enum ItemImage As Integer
        ClosedFolder
        OpenedFolder
        DriveItem
        file
    End Enum

    ''' <summary>
    ''' Applies one FontDialog choice to every selected row of DataGridView1 and does nothing when
    ''' no row is selected. Column 0 shows the sample text, 1 the font name, 2 the size, 3 a colour
    ''' swatch and 4 the style.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim i As Integer

        'Checkの時、チェックされた行だけを設定する?

        If DataGridView1.SelectedRows.Count = 0 Then
            '選択されている行がない場合
            Exit Sub
        End If

        With FontDialog1
            .AllowSimulations = True
            .AllowVectorFonts = True
            .AllowVerticalFonts = False
            .ShowColor = True
            .ShowEffects = True
            'とりあえず何かセットする、
            .Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 10, FontStyle.Regular)
            ' Reading CurrentRow needs a current row; the dialog opens with that row's text
            ' colour, but with a fixed face rather than the row's font.
            .Color = DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Style.ForeColor
        End With
        If FontDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Walks every row and tests Selected, so the selected rows are handled in index order
            ' whatever order they were selected in.
            For i = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(i).Selected = True Then
                    ' Each row gets its own new Font built from the dialog's name, size and style.
                    DataGridView1.Item(0, i).Style.Font = New System.Drawing.Font(FontDialog1.Font.Name,
                                                                                  FontDialog1.Font.Size, FontDialog1.Font.Style)
                    DataGridView1.Rows(i).Height = FontDialog1.Font.Height + 6 ' Mono draws no text that does not fit its row
                    DataGridView1.Item(0, i).Style.ForeColor = FontDialog1.Color
                    DataGridView1.Item(1, i).Value = FontDialog1.Font.Name
                    DataGridView1.Item(2, i).Value = FontDialog1.Font.Size
                    ' SelectionBackColor matches BackColor so the colour swatch still shows while
                    ' the cell is selected.
                    DataGridView1.Item(3, i).Style.BackColor = FontDialog1.Color
                    DataGridView1.Item(3, i).Style.SelectionBackColor = FontDialog1.Color
                    DataGridView1.Item(4, i).Value = FontDialog1.Font.Style
                    ' Each row is deselected once it has been styled, so a second pick does not
                    ' restyle rows from the first.
                    DataGridView1.Rows(i).Selected = False

                End If
            Next i
        End If
    End Sub
    ''' <summary>
    ''' Shows the Check-screen background controls (Button7 to pick, Button8 to reset, Label9,
    ''' TextBox3) only while CheckBox4 is ticked; Button8 unticks it and so runs this handler again.
    ''' </summary>
    Private Sub CheckBox4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        If CheckBox4.Checked = True Then
            Button7.Visible = True
            Button8.Visible = True
            Label9.Visible = True
            TextBox3.Visible = True
        Else
            Button7.Visible = False
            Button8.Visible = False
            Label9.Visible = False
            TextBox3.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Same pattern for the calendar background controls Button11, Button9, Label22 and TextBox6,
    ''' driven by CheckBox12.
    ''' </summary>
    Private Sub CheckBox12_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox12.CheckedChanged
        If CheckBox12.Checked = True Then
            Button11.Visible = True
            Button9.Visible = True
            Label22.Visible = True
            TextBox6.Visible = True
        Else
            Button11.Visible = False
            Button9.Visible = False
            Label22.Visible = False
            TextBox6.Visible = False
        End If
    End Sub
    '月毎Calender背景
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        ' A file picked here goes into both TextBox6 and WPCalendarBackImage; when the dialog is
        ' cancelled, both keep their old values.
        With OpenFileDialog1
            .Title = "月毎Calender画面背景指定"
            .FileName = ""
            .Filter = "イメージファイル |*.gif;*.jpg;*.bmp"
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                TextBox6.Text = OpenFileDialog1.FileName
                WPCalendarBackImage = OpenFileDialog1.FileName
            End If
        End With
    End Sub
    '月毎Calender背景戻し
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        ' Clears the path and hides the controls, then unticks CheckBox12; if it was ticked, its
        ' handler hides the same controls again.
        TextBox6.Text = Nothing
        Button11.Visible = False
        Button9.Visible = False
        Label22.Visible = False
        TextBox6.Visible = False
        WPCalendarBackImage = ""
        MsgBox("CalendarBackImageを初期値に戻しました")
        CheckBox12.Checked = False
    End Sub
    ''' <summary>
    ''' Same as Button11, but the picked path goes to TextBox3 and WPCheckBackImage.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button7.Click
        With OpenFileDialog1
            .Title = "Check画面背景指定"
            'あらかじめ選択しておくファイルを指定する
            .FileName = ""
            'データセットファイルフィルター
            .Filter = "イメージファイル |*.gif;*.jpg;*.bmp"
            'ダイアログを表示する
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                TextBox3.Text = OpenFileDialog1.FileName
                WPCheckBackImage = OpenFileDialog1.FileName
            End If
        End With
    End Sub

    ''' <summary>
    ''' Resets the box and the visibility, then unticks CheckBox4, which runs
    ''' CheckBox4_CheckedChanged.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button8.Click
        TextBox3.Text = Nothing
        Button7.Visible = False
        Button8.Visible = False
        Label9.Visible = False
        TextBox3.Visible = False
        MsgBox("BackImageを初期値に戻しました")
        CheckBox4.Checked = False
    End Sub

    ''' <summary>
    ''' Opens WorkPlan3Help.chm from the program's folder through the shell. EnableRaisingEvents
    ''' makes Process1 raise Exited, which puts the cursor back.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        With Process1.StartInfo
            .UseShellExecute = True
            .FileName = System.Windows.Forms.Application.StartupPath() & "\" & "WorkPlan3Help.chm"
            .WindowStyle = ProcessWindowStyle.Normal
        End With
        Process1.EnableRaisingEvents = True
        Process1.Start()
    End Sub

    ''' <summary>
    ''' TextBox5 acts as an editor for ListBox1's selected entry: Enter writes the text over that
    ''' entry and Esc just hides the box. Enter needs a selected entry in ListBox1.
    ''' </summary>
    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        If e.KeyCode = Keys.Enter Then
            ListBox1.Items(ListBox1.SelectedIndex) = TextBox5.Text
            TextBox5.Visible = False
        End If
        If e.KeyCode = Keys.Escape Then
            TextBox5.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Because DataError has a handler, the grid does not show its default error dialog for bad
    ''' cell values; the same holds for the other two grids.
    ''' </summary>
    Private Sub DataGridView1_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        e.Cancel = False
    End Sub

    Private Sub DataGridView2_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridView2.DataError
        e.Cancel = False
    End Sub

    Private Sub DataGridView3_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridView3.DataError
        e.Cancel = False
    End Sub

    '設定の保存
    Private Function 設定データチェーン() As String
        ' Builds the snapshot by appending text forms of control values and shared variables one
        ' after another with no separators, so any change in any piece changes the result. Boolean
        ' pieces appear as True or False and colours as their Color.ToString text.
        Dim i As Integer
        Dim p() As String

        設定データチェーン = TextBox1.Text & TextBox2.Text & TextBox4.Text
        設定データチェーン = 設定データチェーン & CheckBox6.Checked.ToString '再通知の有無
        ' Only p(0) is filled; p(1) to p(3) are Nothing and add nothing when joined. With
        ' RadioButton7 checked, for example, p(0) is "FalseTrueFalse".
        ReDim p(3)
        p(0) = RadioButton3.Checked.ToString & RadioButton7.Checked.ToString & RadioButton8.Checked.ToString '再通知の方法
        For i = 0 To 3
            設定データチェーン = 設定データチェーン & p(i)
        Next i
        設定データチェーン = 設定データチェーン & Label4.Text
        設定データチェーン = 設定データチェーン & NumericUpDown4.Value.ToString
        設定データチェーン = 設定データチェーン & Label8.Text

        ' Reads rows 0 to 4 of DataGridView2; columns 0, 1, 2 and 4 give their values and column 3
        ' its colour. Each of these cells needs a value, because ToString on a missing value
        ' throws.
        For i = 1 To 5 'PJ一覧のフォントとカラーの設定
            設定データチェーン = 設定データチェーン & DataGridView2.Item(0, i - 1).Value.ToString
            設定データチェーン = 設定データチェーン & DataGridView2.Item(1, i - 1).Value.ToString
            設定データチェーン = 設定データチェーン & DataGridView2.Item(2, i - 1).Value.ToString
            設定データチェーン = 設定データチェーン & DataGridView2.Item(3, i - 1).Style.BackColor.ToString
            'カラーの設定の保存
            設定データチェーン = 設定データチェーン & DataGridView2.Item(4, i - 1).Value.ToString
        Next i

        設定データチェーン = 設定データチェーン & CheckBox11.Checked.ToString
        設定データチェーン = 設定データチェーン & Label2.BackColor.ToString
        設定データチェーン = 設定データチェーン & Label3.BackColor.ToString

        設定データチェーン = 設定データチェーン & NumericUpDown1.Value.ToString
        設定データチェーン = 設定データチェーン & NumericUpDown2.Value.ToString
        設定データチェーン = 設定データチェーン + ListBox3.Items(ListBox3.SelectedIndex)

        '最初からチェックマーカーを入れる
        設定データチェーン = 設定データチェーン & CheckBox1.Checked.ToString
        ' Adds columns 0 and 1 of DataGridView3 rows 0 to Groupsu - 1. The ListBox3 piece just
        ' above needs a selected entry.
        For i = 1 To Groupsu
            設定データチェーン = 設定データチェーン & DataGridView3.Item(0, i - 1).Value.ToString
            '0は項目順List、これは固定、項目はリストマスター2-でオーナブルに
            設定データチェーン = 設定データチェーン & DataGridView3.Item(1, i - 1).Value.ToString
            '1は使うをチェック、
        Next
        設定データチェーン = 設定データチェーン & NumericUpDown3.Value.ToString '先行チェック期間　行区切り
        設定データチェーン = 設定データチェーン & CheckBox5.Checked.ToString
        '自動計算の保存、
        設定データチェーン = 設定データチェーン & CheckBox4.Checked.ToString
        '背景画像有無の保存、
        設定データチェーン = 設定データチェーン & TextBox3.Text
        '背景画像ファイル、パスと名前
        Dim p1(4) As String
        ReDim p1(4)
        ' Concatenating p1 gives the same text as appending the four radio states one by one to
        ' the string so far.
        p1(0) = 設定データチェーン
        p1(1) = RadioButton9.Checked.ToString '新規PJ描画をタブで
        p1(2) = RadioButton10.Checked.ToString '新規PJ描画をウインドウへ
        p1(3) = RadioButton17.Checked.ToString 'ボタンの幅が長い方を選択、
        p1(4) = RadioButton18.Checked.ToString 'ボタン幅の短い方を選択、
        設定データチェーン = String.Concat(p1(0), p1(1), p1(2), p1(3), p1(4))
        設定データチェーン = 設定データチェーン & CheckBox2.Checked.ToString
        設定データチェーン = 設定データチェーン & Label21.BackColor.ToString
        設定データチェーン = 設定データチェーン & Label29.BackColor.ToString
        設定データチェーン = 設定データチェーン & CheckBox3.Checked.ToString '設定を保存
        ' From here on any failing statement is skipped and the function goes on, so a row that
        ' cannot be read simply leaves some of its pieces out of the string.
        On Error Resume Next
        ' The range comes from the PJIndex cell in WorkCheck's first row up to PJsu, and i - 1 is
        ' the row index. For example, PJIndex 1 and PJsu 3 read rows 0, 1 and 2; a start above
        ' PJsu runs no rows.
        For i = CInt(WorkCheck.DataGridView1.Item("PJIndex", 0).Value) To PJsu
            設定データチェーン = 設定データチェーン & DataGridView1.Item(0, i - 1).Style.Font.ToString
            '文字と枠色のフォント
            設定データチェーン = 設定データチェーン & DataGridView1.Item(0, i - 1).Style.ForeColor.ToString
            設定データチェーン = 設定データチェーン & DataGridView1.Item(0, i - 1).Style.SelectionForeColor.ToString
            設定データチェーン = 設定データチェーン & DataGridView1.Item(0, i - 1).Value.ToString
            '項目タイトル
            '実はここのタイトルの保存は要らない？　どっちでもよいが念のため
            'フォント関連の項目、
            設定データチェーン = 設定データチェーン & DataGridView1.Item(1, i - 1).Value.ToString
            設定データチェーン = 設定データチェーン & DataGridView1.Item(2, i - 1).Value.ToString
            設定データチェーン = 設定データチェーン & DataGridView1.Item(3, i - 1).Style.BackColor.ToString
            設定データチェーン = 設定データチェーン & DataGridView1.Item(4, i - 1).Value.ToString
        Next i
        設定データチェーン = 設定データチェーン & CheckBox12.Checked.ToString & WPCalendarBackImage
        設定データチェーン = 設定データチェーン & TextBox6.Text
        'Label6.Text,font,fontcolorも保存しておくかな？
        設定データチェーン = 設定データチェーン & Label6.Text & Label6.Font.ToString & Label6.ForeColor.ToString
        設定データチェーン = 設定データチェーン & CheckBox7.Checked.ToString
        設定データチェーン = 設定データチェーン & CheckBox10.Checked.ToString
        設定データチェーン = 設定データチェーン & CheckBox2.Checked.ToString
        設定データチェーン = 設定データチェーン & Label21.BackColor.ToString
        設定データチェーン = 設定データチェーン & Label29.BackColor.ToString
        ' The applications as the list holds them now; UseAppPathandExeFileName is rebuilt from the
        ' list only after this comparison (AppとDataFileの設定).
        設定データチェーン = 設定データチェーン & Join(ListBox1.Items.Cast(Of String).ToArray(), ",")
        設定データチェーン = 設定データチェーン & CheckBox8.Checked.ToString & CheckBox9.Checked.ToString
        設定データチェーン = 設定データチェーン & NumericUpDown5.Value.ToString
        設定データチェーン = 設定データチェーン & RadioButton6.Created.ToString & RadioButton19.Created.ToString
        設定データチェーン = 設定データチェーン & CheckBox13.Checked.ToString
        設定データチェーン = 設定データチェーン & RadioButton15.Checked.ToString & RadioButton16.Checked.ToString
        ' ReDim without Preserve empties p again before it is reused for the four start-screen
        ' radio buttons.
        ReDim p(3)
        p(0) = RadioButton11.Checked.ToString
        p(1) = RadioButton12.Checked.ToString
        p(2) = RadioButton13.Checked.ToString
        p(3) = RadioButton14.Checked.ToString
        For i = 0 To 3
            設定データチェーン = 設定データチェーン & p(i)
        Next i
        設定データチェーン = 設定データチェーン & UseAppPathandExeFileName & UseAppName
        設定データチェーン = 設定データチェーン & UseDataFilePathandName & UseDataFileName
        設定データチェーン = 設定データチェーン & WorkCheckCellStyle.ToString
        設定データチェーン = 設定データチェーン & WorkCheckGridColor.A.ToString
        設定データチェーン = 設定データチェーン & WorkCheckGridColor.R.ToString
        設定データチェーン = 設定データチェーン & WorkCheckGridColor.R.ToString
        設定データチェーン = 設定データチェーン & WorkCheckGridColor.G.ToString
        設定データチェーン = 設定データチェーン & WorkCheckGridColor.B.ToString
    End Function
    ''' <summary>
    ''' Button10 (grid colour) shows only for ListBox3 entries 0, 4 and 7. Nothing changes while
    ''' firstload is set.
    ''' </summary>
    Private Sub ListBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox3.SelectedIndexChanged
        If firstload Then Exit Sub
        If ListBox3.SelectedIndex = 0 Or ListBox3.SelectedIndex = 4 Or ListBox3.SelectedIndex = 7 Then
            Button10.Visible = True
        Else
            Button10.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The colour dialog opens on the button's current text colour. The result becomes both
    ''' WorkCheckGridColor and the new text colour, so the button previews it.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button10.Click
        With ColorDialog1
            .FullOpen = True
            .Color = Button10.ForeColor
        End With
        ColorDialog1.ShowDialog()
        WorkCheckGridColor = ColorDialog1.Color
        Button10.ForeColor = ColorDialog1.Color
    End Sub

    ''' <summary>
    ''' RadioButton11 to 14 set FirstLoadScreen to 0 to 3; RadioButton15_CheckedChanged maps back
    ''' the other way.
    ''' </summary>
    Private Sub RadioButton11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton11.Click
        FirstLoadScreen = 0
    End Sub

    Private Sub RadioButton12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton12.Click
        FirstLoadScreen = 1
    End Sub

    Private Sub RadioButton13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton13.Click
        FirstLoadScreen = 2
    End Sub
    Private Sub RadioButton14_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton14.Click
        FirstLoadScreen = 3
    End Sub
    ''' <summary>
    ''' Puts the selected tree folder plus the clicked file into the data-file box or the memo box,
    ''' depending on the radio button. It needs a selected tree node and a selected list item.
    ''' FileFolderSet then acts only when the data-file box is the active one.
    ''' </summary>
    Private Sub ListView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseClick
        If ListView1.Items.Count = 0 Then Exit Sub
        If RadioButton1.Checked Then
            TextBox1.Text = TreeView1.SelectedNode.FullPath & "\" & ListView1.SelectedItems(0).Text
        ElseIf RadioButton2.Checked Then
            TextBox2.Text = TreeView1.SelectedNode.FullPath & "\" & ListView1.SelectedItems(0).Text
        End If
        FileFolderSet()
    End Sub
    'フォントカラーのdbl click設定
    Private Sub DataGridView2_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView2.CellMouseDoubleClick
        ' The grid row x maps to index x + 1 of the 1-based HyoziMode arrays. Column 3 opens the
        ' colour dialog and any other column opens the font dialog. The Tmp arrays take the dialog
        ' values either way, but the grid shows them only when the dialog returned OK.
        Dim x As Integer
        Dim rslt As DialogResult
        '項を選択するdbl click、項目選択色、別CellStyleにする？
        x = DataGridView2.CurrentCell.RowIndex
        If e.ColumnIndex = 3 Then
            'DataGridView column color
            With ColorDialog1
                .AnyColor = True
                .FullOpen = True
                .Color = TmpHyoziModeFontColor(x + 1)
                rslt = ColorDialog1.ShowDialog
            End With
            TmpHyoziModeFontColor(x + 1) = ColorDialog1.Color
        Else
            With FontDialog1
                .AllowSimulations = True
                .AllowVectorFonts = True
                .AllowVerticalFonts = False
                .ShowEffects = True
                ' The font dialog starts from the stored HyoziMode values rather than the Tmp
                ' ones, so it opens on the settings the row had before any pick made in this
                ' dialog.
                .Font = New System.Drawing.Font(HyoziModeFontName(x + 1), HyoziModeFontSize(x + 1), HyozimodeFontStyle(x + 1))
            End With
            ' If the current cell is in column 3 while the clicked column is not, no dialog is
            ' shown. In that case rslt keeps its default, DialogResult.None, and the grid is left
            ' as it is.
            If DataGridView2.CurrentCell.ColumnIndex = 3 Then
            Else
                rslt = FontDialog1.ShowDialog()
            End If
            TmpHyoziModeFontName(x + 1) = FontDialog1.Font.Name
            TmpHyoziModeFontSize(x + 1) = FontDialog1.Font.Size
            TmpHyozimodeFontStyle(x + 1) = FontDialog1.Font.Style
        End If

        If rslt = Windows.Forms.DialogResult.OK Then
            DataGridView2.Item(1, x).Value = TmpHyoziModeFontName(x + 1)
            DataGridView2.Item(2, x).Value = TmpHyoziModeFontSize(x + 1)
            DataGridView2.Item(3, x).Style.BackColor = TmpHyoziModeFontColor(x + 1)
            DataGridView2.Item(3, x).Style.SelectionBackColor = TmpHyoziModeFontColor(x + 1)
            DataGridView2.Item(4, x).Value = TmpHyozimodeFontStyle(x + 1)
            SendKeys.Send("{Enter}") '　日本語入力確定
            Dgv2fonthanei()
        End If
    End Sub
    'PJ行の折り返し時のフォントカラーのdbl click設定
    Private Sub DataGridView1_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDoubleClick
        ' Same scheme for DataGridView1 using PJFontArry1 (name), 2 (size), 3 (colour) and 4
        ' (style), all indexed x + 1. It only acts while CheckBox3 is ticked.
        Dim x As Integer
        Dim rslt As DialogResult
        If CheckBox3.Checked = False Then Exit Sub
        'PJ一覧のフォントカラーの設定
        '項を選択するdbl click、項目選択色、別CellStyleにする？
        x = DataGridView1.CurrentCell.RowIndex
        If e.ColumnIndex = 3 Then
            'DataGridView column color
            With ColorDialog1
                .AnyColor = True
                .FullOpen = True
                .Color = PJFontArry3(x + 1)
                rslt = ColorDialog1.ShowDialog
            End With
            PJFontArry3(x + 1) = ColorDialog1.Color
            ' After a colour pick, FontDialog1 takes this row's own font, because Dgv1fonthanei
            ' copies FontDialog1.Font onto the row.
            FontDialog1.Font = New System.Drawing.Font(PJFontArry1(x + 1), PJFontArry2(x + 1), PJFontArry4(x + 1))
        Else
            With FontDialog1
                .AllowSimulations = True
                .AllowVectorFonts = True
                .AllowVerticalFonts = False
                .ShowEffects = True
                .Font = New System.Drawing.Font(PJFontArry1(x + 1), PJFontArry2(x + 1), PJFontArry4(x + 1))
            End With
            ' As in the DataGridView2 handler, a current cell in column 3 skips the dialog and
            ' leaves rslt at None.
            If DataGridView1.CurrentCell.ColumnIndex = 3 Then
            Else
                rslt = FontDialog1.ShowDialog()
            End If
            PJFontArry1(x + 1) = FontDialog1.Font.Name
            PJFontArry2(x + 1) = FontDialog1.Font.Size
            PJFontArry4(x + 1) = FontDialog1.Font.Style
        End If
        If rslt = Windows.Forms.DialogResult.OK Then
            DataGridView1.Item(0, x).Style.Font = New System.Drawing.Font(PJFontArry1(x + 1), PJFontArry2(x + 1), PJFontArry4(x + 1))
            DataGridView1.Item(0, x).Style.ForeColor = PJFontArry3(x + 1)
            DataGridView1.Item(1, x).Value = PJFontArry1(x + 1)
            DataGridView1.Item(2, x).Value = PJFontArry2(x + 1)
            DataGridView1.Item(3, x).Style.BackColor = PJFontArry3(x + 1)
            DataGridView1.Item(3, x).Style.SelectionBackColor = PJFontArry3(x + 1)
            DataGridView1.Item(4, x).Value = PJFontArry4(x + 1)
            SendKeys.Send("{Enter}") '　日本語入力確定
            ' Dgv1fonthanei copies the font dialog's font, set to this row's, and the row's colour onto this row.
            Dgv1fonthanei(x)

        End If
    End Sub
    '折り返し時fFont & fore Color
    Private Sub Dgv1fonthanei(ByVal Index As Integer)

        ' Any failure jumps to L0 and ends the Sub, keeping whatever steps already ran. The row's
        ' colour comes from PJFontArry3 at Index + 1.
        On Error GoTo L0
        DataGridView1.Item(0, Index).Style.Font = FontDialog1.Font
        DataGridView1.Rows(Index).Height = FontDialog1.Font.Height + 6 ' Mono draws no text that does not fit its row
        DataGridView1.Item(0, Index).Style.ForeColor = PJFontArry3(Index + 1)
        DataGridView1.Item(0, Index).Style.SelectionForeColor = PJFontArry3(Index + 1)
        DataGridView1.Item(3, Index).Style.BackColor = PJFontArry3(Index + 1)
L0:
    End Sub

    ''' <summary>
    ''' Label7 serves as a hint line: entering a control writes a hint and leaving clears it.
    ''' </summary>
    Private Sub TextBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.MouseEnter
        Label7.Text = "新規にプロジェクトデータを作成する場合は、" & vbCrLf &
            "フォルダを指定してプロジェクト名を入力してください。"
    End Sub

    Private Sub TextBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.MouseLeave
        ToolTip1.ToolTipTitle = ""
        Label7.Text = ""
    End Sub

    ''' <summary>
    ''' The dropped data itself is not read. The added path is SelectNodeFullPath plus the item
    ''' currently selected in ListView3, so a selection there is needed.
    ''' </summary>
    Private Sub ListBox1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox1.DragDrop
        ListBox1.Items.Add(SelectNodeFullPath & "\" & ListView3.SelectedItems(0).Text)
    End Sub

    ''' <summary>
    ''' The drop is allowed only while RadioButton5 is checked; otherwise Effect stays None and no
    ''' DragDrop follows.
    ''' </summary>
    Private Sub ListBox1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox1.DragEnter
        If RadioButton5.Checked Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub
    Private Sub ListBox2_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        If RadioButton5.Checked Then
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub ListBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.MouseEnter
        Label7.Text = "右クリックして編集"
    End Sub
    Private Sub ListBox2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        Label7.Text = "右クリックして編集"
    End Sub

    Private Sub ListBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.MouseLeave
        Label7.Text = ""
    End Sub
    Private Sub ListBox2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Label7.Text = ""
    End Sub
    '共通データフォルダー、プロジェクトデータフォルダー　の文頭末尾のスペーストリムの為
    Private Sub TextBox2_Leave(sender As Object, e As EventArgs) Handles TextBox2.Leave
        ' Acts only while the memo box is the active one. Enter is sent to commit pending IME
        ' input. Leading and trailing spaces are then trimmed unless the box is empty or ends with
        ' a backslash; for example, " D:\memo.txt " becomes "D:\memo.txt", while "D:\data\" is
        ' left as it is.
        If RadioButton2.Checked = False Then Exit Sub
        SendKeys.Send("{ENTER}") '　日本語入力確定
        If TextBox2.Text = "" Or Strings.Right(TextBox2.Text, 1) = "\" Then Exit Sub
        TextBox2.Text = Trim(TextBox2.Text)
    End Sub

    ''' <summary>
    ''' PerProjectFirstLoad is the inverse of RadioButton15, and GroupBox2 (the start-screen choice)
    ''' is usable only while RadioButton15 is checked. Setting Checked from code raises no Click
    ''' event, so FirstLoadScreen is not rewritten here.
    ''' </summary>
    Private Sub RadioButton15_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton15.CheckedChanged
        If RadioButton15.Checked = False Then
            PerProjectFirstLoad = True
            GroupBox2.Enabled = False
        Else
            PerProjectFirstLoad = False
            GroupBox2.Enabled = True
            Select Case FirstLoadScreen

                Case 0
                    RadioButton11.Checked = True

                Case 1
                    RadioButton12.Checked = True

                Case 2
                    RadioButton13.Checked = True

                Case 3
                    RadioButton14.Checked = True
            End Select
        End If
    End Sub

    Private Sub TextBox4_Leave(sender As Object, e As EventArgs) Handles TextBox4.Leave
        If RadioButton4.Checked = False Then Exit Sub
        SendKeys.Send("{ENTER}") '　日本語入力確定
    End Sub

    ''' <summary>
    ''' The button-width choices RadioButton17 and 18 are usable only when RadioButton10 is checked
    ''' and are disabled when RadioButton9 is checked.
    ''' </summary>
    Private Sub RadioButton10_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton10.CheckedChanged
        If RadioButton10.Checked = True Then
            RadioButton17.Enabled = True
            RadioButton18.Enabled = True
        End If
    End Sub

    Private Sub RadioButton9_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton9.CheckedChanged
        If RadioButton9.Checked = True Then
            RadioButton17.Enabled = False
            RadioButton18.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' 起動時表示行NearToday simply mirrors RadioButton6.
    ''' </summary>
    Private Sub RadioButton6_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton6.CheckedChanged
        If RadioButton6.Checked = False Then
            起動時表示行NearToday = False

        Else
            起動時表示行NearToday = True

        End If

    End Sub

    ''' <summary>
    ''' Double-clicking puts Label8 back to "指定なし", and that text then goes into the settings
    ''' string.
    ''' </summary>
    Private Sub Label8_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles Label8.MouseDoubleClick
        Label8.Text = "指定なし"

    End Sub

    Private Sub CheckBox11_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox11.CheckedChanged
        ' ColWidthAutoAdjust follows CheckBox11, as 各種設定表示 and 設定変更 have it.
        If CheckBox11.Checked = True Then
            ColWidthAutoAdjust = True
        Else
            ColWidthAutoAdjust = False
        End If
    End Sub


    Private Sub NumericUpDown3_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown3.ValueChanged
        If firstload = True Then Exit Sub

    End Sub

    Private Sub Process1_Exited(sender As Object, e As EventArgs) Handles Process1.Exited
        Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' The re-notification method radios, the weekday picker and its label are enabled only while
    ''' CheckBox6 is ticked.
    ''' </summary>
    Private Sub CheckBox6_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox6.CheckedChanged
        If CheckBox6.Checked = True Then
            RadioButton3.Enabled = True
            RadioButton7.Enabled = True
            RadioButton8.Enabled = True
            NumericUpDown4.Enabled = True
            Label4.Enabled = True
        Else
            RadioButton3.Enabled = False
            RadioButton7.Enabled = False
            RadioButton8.Enabled = False
            NumericUpDown4.Enabled = False
            Label4.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Maps 1 to 7 onto the weekday names starting with Sunday; for example, 3 gives "火". Any other
    ''' value leaves the label unchanged.
    ''' </summary>
    Private Sub NumericUpDown4_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown4.ValueChanged
        '再通知曜日設定
        Select Case NumericUpDown4.Value
            Case 1
                Label4.Text = "日"
            Case 2
                Label4.Text = "月"
            Case 3
                Label4.Text = "火"
            Case 4
                Label4.Text = "水"
            Case 5
                Label4.Text = "木"
            Case 6
                Label4.Text = "金"
            Case 7
                Label4.Text = "土"
        End Select
    End Sub

    ''' <summary>
    ''' The clicked method turns DarkGreen and the other two DarkSeaGreen. Only this method shows
    ''' the weekday picker; the other two hide it.
    ''' </summary>
    Private Sub RadioButton7_Click(sender As Object, e As EventArgs) Handles RadioButton7.Click
        '再通知方法設定
        RadioButton7.ForeColor = Color.DarkGreen
        Label4.Visible = True
        NumericUpDown4.Visible = True
        RadioButton3.ForeColor = Color.DarkSeaGreen
        RadioButton8.ForeColor = Color.DarkSeaGreen
    End Sub

    Private Sub RadioButton3_Click(sender As Object, e As EventArgs) Handles RadioButton3.Click
        '再通知方法設定
        RadioButton3.ForeColor = Color.DarkGreen
        RadioButton7.ForeColor = Color.DarkSeaGreen
        RadioButton8.ForeColor = Color.DarkSeaGreen
        Label4.Visible = False
        NumericUpDown4.Visible = False
    End Sub

    Private Sub RadioButton8_Click(sender As Object, e As EventArgs) Handles RadioButton8.Click
        '再通知方法設定
        RadioButton8.ForeColor = Color.DarkGreen
        RadioButton3.ForeColor = Color.DarkSeaGreen
        RadioButton7.ForeColor = Color.DarkSeaGreen
        Label4.Visible = False
        NumericUpDown4.Visible = False
    End Sub

    ''' <summary>
    ''' Takes the path just put into the box of the checked radio button into use. A data file other
    ''' than the one in use is read at once and the form shows its settings; Cancel (Button2) reads the
    ''' previous file back. The memo file and the backup folder stay in their boxes until OK.
    ''' </summary>
    Private Sub FileFolderSet()
        ' Acts only for the data-file box, a path other than the one in use, and a file that
        ' exists. The save prompt runs before WP3DataPF changes, so unsaved data is offered for
        ' saving while the old file is still the one in use. NewWP3DataPF is cleared here, so a
        ' caller that has just created the file must set it afterwards.
        If RadioButton1.Checked AndAlso TextBox1.Text <> WP3DataPF AndAlso System.IO.File.Exists(TextBox1.Text) Then
            WorkCheck.変更データの保存確認("別のデータファイル")
            WP3DataPF = TextBox1.Text
            NewWP3DataPF = False
            WP3DFChanged = True
            WorkCheck.各種設定とデータの読み込み()
            各種設定表示()
        End If
    End Sub

    'Primaryに戻す
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        ' Does something only when a different data file has been taken into use in this dialog.
        ' In VB an empty path also equals Nothing, so an empty primary path skips the reload.
        ' Whatever the case, the three boxes end up showing the primary paths.
        If WP3DFChanged = True Then
            WorkCheck.変更データの保存確認("Primaryのデータファイル")
            ' A data file created in this dialog is deleted, as Cancel does.
            If NewWP3DataPF = True Then System.IO.File.Delete(WP3DataPF)
            WP3DataPF = PrimaryWp3dataPF
            NewWP3DataPF = False
            If WP3DataPF <> Nothing Then WorkCheck.各種設定とデータの読み込み()
            各種設定表示()
            WP3DFChanged = False
        End If
        TextBox1.Text = PrimaryWp3dataPF
        TextBox2.Text = PrimaryWP3MemoDataFile
        TextBox4.Text = PrimaryWP3dataBackUpFolder
    End Sub

    ' The box of the checked radio button is yellow; the Click handlers rebuild the tree.
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            TextBox1.BackColor = Color.Yellow
            ListView1.Enabled = True
        Else
            TextBox1.BackColor = Color.White
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked Then
            TextBox2.BackColor = Color.Yellow
            ListView1.Enabled = True
        Else
            TextBox2.BackColor = Color.White
        End If
    End Sub

    Private Sub RadioButton4_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton4.CheckedChanged
        If RadioButton4.Checked Then
            TextBox4.BackColor = Color.Yellow
            ' ListView1 is disabled while the backup-folder box is active and enabled again when
            ' it is not.
            ListView1.Enabled = False
        Else
            TextBox4.BackColor = Color.White
            ListView1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Clicking a box makes its radio button the active one. The Click handler is called directly
    ''' because setting Checked does not raise Click.
    ''' </summary>
    Private Sub TextBox1_Click(sender As Object, e As EventArgs) Handles TextBox1.Click
        If RadioButton1.Checked = False Then
            RadioButton1.Checked = True
            RadioButton1_Click(RadioButton1, EventArgs.Empty)
        End If
    End Sub

    Private Sub TextBox2_Click(sender As Object, e As EventArgs) Handles TextBox2.Click
        If RadioButton2.Checked = False Then
            RadioButton2.Checked = True
            RadioButton2_Click(RadioButton2, EventArgs.Empty)
        End If
    End Sub

    Private Sub TextBox4_Click(sender As Object, e As EventArgs) Handles TextBox4.Click
        If RadioButton4.Checked = False Then
            RadioButton4.Checked = True
            RadioButton4_Click(RadioButton4, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Enter takes the typed data file; a name that is not there yet is made, after asking, as an
    ''' empty .wp3p file (OK keeps it, Cancel deletes it). Esc puts the primary data file back.
    ''' </summary>
    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim fname As String = Trim(TextBox1.Text)
            ' A folder alone: the project name is still to be typed after the backslash.
            If fname = "" Or Strings.Right(fname, 1) = "\" Then Exit Sub
            ' Adds the extension when it is missing: "C:\wp\plan" becomes "C:\wp\plan.wp3p". The
            ' test is not case-sensitive, so "PLAN.WP3P" is kept as it is.
            If LCase(Strings.Right(fname, 5)) <> ".wp3p" Then fname = fname & ".wp3p"
            TextBox1.Text = fname
            RadioButton1.Checked = True
            If System.IO.File.Exists(fname) Then
                FileFolderSet()
            Else
                If MsgBox(fname & "　は，指定のフォルダに有りません" & vbCrLf &
                          "新しいデータファイルを作りますか ?", vbQuestion + vbYesNo) <> MsgBoxResult.Yes Then Exit Sub
                ' Creates the parent folders first. Slashes are turned into backslashes only to
                ' find the last separator: in "C:\wp\new\plan.wp3p" it sits at position 10, giving
                ' "C:\wp\new". A name with no separator past the first character creates no
                ' folder.
                If InStrRev(Replace(fname, "/", "\"), "\") > 1 Then System.IO.Directory.CreateDirectory(Strings.Left(fname, InStrRev(Replace(fname, "/", "\"), "\") - 1))
                ' File.Create returns an open stream; closing it at once leaves an empty file that
                ' is free for the loader.
                System.IO.File.Create(fname).Close()
                FileFolderSet()
                ' Set after FileFolderSet, because FileFolderSet clears this flag.
                NewWP3DataPF = True
            End If
            targetfile = fname
            ShowDriveNodes(targetfile)
        ElseIf e.KeyCode = Keys.Escape Then
            ' Esc puts the primary path back, and FileFolderSet switches to it only if it differs
            ' from the file in use and exists.
            TextBox1.Text = PrimaryWp3dataPF
            FileFolderSet()
        End If
    End Sub

    Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Any failing step in this Enter branch is skipped.
            On Error Resume Next
            ' Existence is checked before MemoFileHyozi, so a file created during that call is
            ' recognised and flagged in NewWP3MemoDataFile.
            Dim Memoexisted As Boolean = System.IO.File.Exists(TextBox2.Text)
            RadioButton2.Checked = True
            ' ShowDriveNodes asks to create a memo file that is not there.
            MemoFileHyozi()
            If Not Memoexisted And System.IO.File.Exists(TextBox2.Text) Then NewWP3MemoDataFile = True
        ElseIf e.KeyCode = Keys.Escape Then
            TextBox2.Text = PrimaryWP3MemoDataFile
        End If
    End Sub

    Private Sub TextBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox4.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Same before/after check for the backup folder, which sets NewWP3dataBackUpFolder
            ' when the folder appears during the Click handler.
            Dim Folderexisted As Boolean = System.IO.Directory.Exists(TextBox4.Text)
            RadioButton4.Checked = True
            ' ShowDriveNodesfolder asks to create a folder that is not there.
            RadioButton4_Click(RadioButton4, EventArgs.Empty)
            If Not Folderexisted And System.IO.Directory.Exists(TextBox4.Text) Then NewWP3dataBackUpFolder = True
        ElseIf e.KeyCode = Keys.Escape Then
            TextBox4.Text = PrimaryWP3dataBackUpFolder
        End If
    End Sub

    Private Sub TreeView1_MouseEnter(sender As Object, e As EventArgs) Handles TreeView1.MouseEnter
        Label7.Text = "ダブルクリック or Enterで確定します　Shift+Deleteで空のフォルダを削除します"
        Label7.Visible = True
    End Sub

    Private Sub TreeView1_MouseLeave(sender As Object, e As EventArgs) Handles TreeView1.MouseLeave
        Label7.Text = Nothing
    End Sub

End Class

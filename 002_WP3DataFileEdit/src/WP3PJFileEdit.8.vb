Imports Microsoft.Win32

Partial Public Class WP3PJFileEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The cp932 byte count that precedes every string in the data file; 0 for Nothing.
    ''' </summary>
    Public Shared Function LenB(ByVal str As String) As Integer
        On Error GoTo L0
        Return System.Text.Encoding.GetEncoding(932).GetByteCount(str)
L0:
        Return 0
    End Function

    ''' <summary>
    ''' The source's name colour of project i; black for a project beyond the source's own count
    ''' (the new list can hold more projects than either source).
    ''' </summary>
    Private Shared Function PJFontIro(PJFontArry3() As Object, i As Integer) As Color
        If i > UBound(PJFontArry3) Then
            Return Color.Black
        End If
        Return PJFontArry3(i)
    End Function

    Private Sub FromAtoDataGridview(c As Integer)
        'Aリストのデータ c を 追加した行へ
        Dim r As Integer = DataGridView1.Rows.Count - 1
        DataGridView1.Item("実施日", r).Value = Awp3Zissibi(c)
        DataGridView1.Item("プロジェクト名", r).Value = Awp3Project(c)
        DataGridView1.Item("作業予定日", r).Value = Awp3Sagyoyoteibi(c)
        DataGridView1.Item("作業内容", r).Value = Awp3Sagyo(c)
        DataGridView1.Item("グループ名", r).Value = Awp3group(c)
        DataGridView1.Item("WP3DataFile", r).Value = Awp3FileData(c)
        DataGridView1.Item("備考欄", r).Value = Awp3Bikoran(c)
        DataGridView1.Item("処理日", r).Value = Awp3Syoribi(c)
        DataGridView1.Item("MarkOnOff", r).Value = Awp3MarkOnOff(c)
        DataGridView1.Item("DelKill", r).Value = AWP3DelKill(c)
    End Sub

    Private Sub FromBtoDatagridview(c As Integer)
        'Bリストのデータ c を 追加した行へ
        Dim r As Integer = DataGridView1.Rows.Count - 1
        DataGridView1.Item("実施日", r).Value = Bwp3Zissibi(c)
        DataGridView1.Item("プロジェクト名", r).Value = Bwp3Project(c)
        DataGridView1.Item("作業予定日", r).Value = Bwp3Sagyoyoteibi(c)
        DataGridView1.Item("作業内容", r).Value = Bwp3Sagyo(c)
        DataGridView1.Item("グループ名", r).Value = Bwp3group(c)
        DataGridView1.Item("WP3DataFile", r).Value = Bwp3FileData(c)
        DataGridView1.Item("備考欄", r).Value = Bwp3Bikoran(c)
        DataGridView1.Item("処理日", r).Value = Bwp3Syoribi(c)
        DataGridView1.Item("MarkOnOff", r).Value = Bwp3MarkOnOff(c)
        DataGridView1.Item("DelKill", r).Value = BWP3DelKill(c)
    End Sub

    Private Sub PJファイル名設定()
        'A,B 両方読込時は Panel3 で引継ぎ元が指定されるまで待つ
        Do While Panel3.Visible
            Application.DoEvents()
            System.Threading.Thread.Sleep(20)
        Loop
        If FileCreateCansel = True Then
            Exit Sub
        End If

        'ダイアログボックスのタイトル
        SaveFileDialog1.Title = "新規作成データファイルの記録 　 作成するプロジェクトファイル名を指定してください。"
        SaveFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName(WP3DataPF)
        SaveFileDialog1.Filter = "WP3プロジェクトファイル|*.wp3p"
        SaveFileDialog1.FileName = ""

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            FileCreateCansel = True
            Exit Sub
        End If
        ABWP3DataPF = SaveFileDialog1.FileName
        TmpCurrentDataPF = ABWP3DataPF
    End Sub

    ''' <summary>
    ''' The month-memo block in WorkPlan3's layout: count, font name, size, style, colour A,R,G,B,
    ''' then the memos of list A followed by those of list B.
    ''' </summary>
    Private Sub TukigotoMemoKiroku()
        Dim i As Integer
        ABTukigotomemolabelsu = 0
        ReDim ABTukigotoMemoYear(ATukigotomemolabelsu + BTukigotomemolabelsu)
        ReDim ABTukigotoMemoMonth(ATukigotomemolabelsu + BTukigotomemolabelsu)
        ReDim ABTukigotoMemoDay(ATukigotomemolabelsu + BTukigotomemolabelsu)
        ReDim ABTukigotoMemoText(ATukigotomemolabelsu + BTukigotomemolabelsu)
        For i = 1 To ATukigotomemolabelsu
            ABTukigotomemolabelsu += 1
            ABTukigotoMemoYear(ABTukigotomemolabelsu) = ATukigotoMemoYear(i)
            ABTukigotoMemoMonth(ABTukigotomemolabelsu) = ATukigotoMemoMonth(i)
            ABTukigotoMemoDay(ABTukigotomemolabelsu) = ATukigotoMemoDay(i)
            ABTukigotoMemoText(ABTukigotomemolabelsu) = ATukigotoMemoText(i)
        Next
        Akoremadenomemolabelsu = ABTukigotomemolabelsu
        For i = 1 To BTukigotomemolabelsu
            ABTukigotomemolabelsu += 1
            ABTukigotoMemoYear(ABTukigotomemolabelsu) = BTukigotoMemoYear(i)
            ABTukigotoMemoMonth(ABTukigotomemolabelsu) = BTukigotoMemoMonth(i)
            ABTukigotoMemoDay(ABTukigotomemolabelsu) = BTukigotoMemoDay(i)
            ABTukigotoMemoText(ABTukigotomemolabelsu) = BTukigotoMemoText(i)
        Next
        Bkoremadenomemolabelsu = ABTukigotomemolabelsu - Akoremadenomemolabelsu

        '月毎メモの全体設定
        If 設定引継fromAB = "A" Then
            ABTukigotoMemoFontName = ATukigotoMemoFontName
            ABTukigotoMemoFontSize = ATukigotoMemoFontSize
            ABTukigotoMemoFontStyle = ATukigotoMemoFontStyle
            ABTukigotoMemoFontColor = ATukigotoMemoFontColor
        ElseIf 設定引継fromAB = "B" Then
            ABTukigotoMemoFontName = BTukigotoMemoFontName
            ABTukigotoMemoFontSize = BTukigotoMemoFontSize
            ABTukigotoMemoFontStyle = BTukigotoMemoFontStyle
            ABTukigotoMemoFontColor = BTukigotoMemoFontColor
        End If
        FilePut(1, ABTukigotomemolabelsu)
        Dim Intb As Integer = LenB(ABTukigotoMemoFontName)
        FilePut(1, Intb)
        FilePut(1, ABTukigotoMemoFontName)
        FilePut(1, ABTukigotoMemoFontSize)
        FilePut(1, CInt(ABTukigotoMemoFontStyle))
        FilePut(1, CInt(ABTukigotoMemoFontColor.A))
        FilePut(1, CInt(ABTukigotoMemoFontColor.R))
        FilePut(1, CInt(ABTukigotoMemoFontColor.G))
        FilePut(1, CInt(ABTukigotoMemoFontColor.B))

        For i = 1 To ABTukigotomemolabelsu
            ABtukigotomemoarry.ABTukigotoMemoYear0 = ABTukigotoMemoYear(i)
            ABtukigotomemoarry.ABTukigotoMemoMonth0 = ABTukigotoMemoMonth(i)
            ABtukigotomemoarry.ABTukigotoMemoDay0 = ABTukigotoMemoDay(i)
            ABtukigotomemoarry.ABTukigotoMemoText0 = ABTukigotoMemoText(i)
            FilePut(1, ABtukigotomemoarry)
        Next
    End Sub

    Private Sub データ置換設定()
        '置換対象文字列の候補は選択範囲のセルの内容
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        For Each cell As DataGridViewCell In DataGridView1.SelectedCells
            If cell.Value <> Nothing AndAlso ComboBox1.Items.IndexOf(cell.Value) = -1 Then
                ComboBox1.Items.Add(cell.Value)
                ComboBox2.Items.Add(cell.Value)
            End If
        Next
        Panel2.Visible = True
        ComboBox1.Focus()
    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged, DataGridView1.MouseUp
        '選択範囲の先頭行と最終行（行追加・行削除・範囲コピー・範囲移動で使用）
        ' (MouseUp too: Mono does not raise SelectionChanged for every cell added to a selection.)
        ' With nothing selected (after a delete, say) the range holds no row.
        StartRow = 0
        EndRow = -1
        If DataGridView1.SelectedCells.Count = 0 Then
            Exit Sub
        End If
        StartRow = DataGridView1.SelectedCells.Cast(Of DataGridViewCell).Min(Function(c) c.RowIndex)
        EndRow = DataGridView1.SelectedCells.Cast(Of DataGridViewCell).Max(Function(c) c.RowIndex)
    End Sub

    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown
        範囲キー = Keys.None
        If e.KeyCode = Keys.Insert And e.Shift Then
            行挿入_Click(sender, e)
        ElseIf e.KeyCode = Keys.Insert Then
            行追加_Click(sender, e)
        ElseIf e.KeyCode = Keys.Delete And e.Shift Then
            行削除_Click(sender, e)
            ' Mono's grid deletes the rows then selected even when the key is handled.
            DataGridView1.ClearSelection()
        ElseIf e.KeyCode = Keys.C And e.Control Then
            範囲コピー_Click(sender, e)
        ElseIf e.KeyCode = Keys.X And e.Control Then
            範囲移動_Click(sender, e)
        ElseIf e.KeyCode = Keys.V And e.Control Then
            範囲貼付_Click(sender, e)
        Else
            Exit Sub
        End If
        ' Kept until the key is released (KeyUp): see CellBeginEdit.
        範囲キー = e.KeyCode
        e.SuppressKeyPress = True
    End Sub

    Private Sub DataGridView1_KeyUp(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyUp
        If e.KeyCode = 範囲キー Then
            範囲キー = Keys.None
        End If
    End Sub

    Private Sub DataGridView1_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DataGridView1.CellBeginEdit
        ' Mono's grid opens the cell editor for Ctrl+C/X/V as for any letter: here they are the
        ' range commands. It does so at the key's release too, when Ctrl may be up already, and
        ' for a right-click on the current cell, which opens the context menu instead.
        If Control.ModifierKeys = Keys.Control Or 範囲キー <> Keys.None Or 右クリック前の選択 IsNot Nothing Then
            e.Cancel = True
        End If
    End Sub

    Private Sub DataGridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseDown
        ' Mono: a click does not give the keys back to the grid after Esc closed a cell editor, and
        ' a right-click selects the clicked cell alone; the context menu gets back the cells
        ' selected before (ContextMenuStrip1_Opening).
        DataGridView1.Focus()
        右クリック前の選択 = If(e.Button = MouseButtons.Right, DataGridView1.SelectedCells.Cast(Of DataGridViewCell).ToArray(), Nothing)
    End Sub

    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If 右クリック前の選択 Is Nothing Then
            Exit Sub
        End If
        DataGridView1.ClearSelection()
        For Each cell As DataGridViewCell In 右クリック前の選択
            cell.Selected = True
        Next
        右クリック前の選択 = Nothing
    End Sub

    Private Sub DataGridView1_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown
        'Shiftを押しながらのマウス =>行選択
        If Control.ModifierKeys = Keys.Shift And e.Button = MouseButtons.Left And DataGridView1.SelectionMode = DataGridViewSelectionMode.CellSelect Then
            Label8_Click(sender, e)
        End If
    End Sub

    Private Sub Label8_Click(sender As Object, e As EventArgs) Handles Label8.Click
        '選択モードの切替
        If DataGridView1.SelectionMode = DataGridViewSelectionMode.CellSelect Then
            DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Label8.Text = "行選択モード"
        Else
            DataGridView1.SelectionMode = DataGridViewSelectionMode.CellSelect
            Label8.Text = "セル選択モード"
        End If
        ' Items 0 to 2 work on whole rows, 4 to 6 on a cell range.
        Dim RowMode As Boolean = (DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect)
        For i As Integer = 0 To 2
            ContextMenuStrip1.Items(i).Enabled = RowMode
            ContextMenuStrip1.Items(i + 4).Enabled = Not RowMode
        Next
    End Sub

    Private Sub 行挿入_Click(sender As Object, e As EventArgs) Handles 行挿入.Click
        If DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect Then
            DataGridView1.Rows.Insert(DataGridView1.CurrentRow.Index)
        End If
    End Sub

    Private Sub 範囲コピー_Click(sender As Object, e As EventArgs) Handles 範囲コピー.Click
        If DataGridView1.SelectionMode = DataGridViewSelectionMode.CellSelect And StartRow <= EndRow Then
            'クリップボードをクリアする
            Clipboard.Clear()

            Dim tmpWritebuf As String = vbNullString
            Dim tmpWritebuf2 As String = vbNullString

            For CRow = StartRow To EndRow

                'フィールド数
                Dim j As Integer
                For j = 0 To DataGridView1.ColumnCount - 1

                    ' Fields are joined with tabs and get no tab after the last column. Rows are
                    ' joined with vbCrLf.
                    If j < DataGridView1.ColumnCount - 1 Then
                        tmpWritebuf2 = tmpWritebuf2 & DataGridView1.Item(j, CRow).Value & vbTab
                    Else
                        tmpWritebuf2 = tmpWritebuf2 & DataGridView1.Item(j, CRow).Value
                    End If
                Next

                If CRow < EndRow Then
                    tmpWritebuf2 = tmpWritebuf2 & vbCrLf
                Else
                    tmpWritebuf = tmpWritebuf2
                End If

            Next

            'クリップボードにコピーする
            Clipboard.SetText(tmpWritebuf)
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged
        If RadioButton1.Checked Then
            設定引継fromAB = "A"
        ElseIf RadioButton2.Checked Then
            設定引継fromAB = "B"
        End If
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        'A or B の一方が指定されたら Panel3 を閉じる
        If RadioButton1.Checked Or RadioButton2.Checked Then
            Panel3.Visible = False
        End If
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        FileCreateCansel = True
        Panel3.Visible = False
    End Sub

    Private Sub Panel1_VisibleChanged(sender As Object, e As EventArgs) Handles Panel1.VisibleChanged, Panel2.VisibleChanged, Panel3.VisibleChanged, Button4.VisibleChanged, Label8.SizeChanged, Label11.SizeChanged
        ' Under Mono a control that starts hidden or empty (zero size) stays behind the lists it
        ' overlaps; bring it to the front as in the designer's order.
        If sender.Visible Then
            sender.BringToFront()
        End If
    End Sub

    Private Sub WP3PJFileEdit_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim regkey As RegistryKey = Registry.CurrentUser.CreateSubKey(RegistryKeyName())
        regkey.SetValue("FEditX", DesktopLocation.X)
        regkey.SetValue("FEditY", DesktopLocation.Y)
        regkey.SetValue("FEditWidth", Me.Width)
        regkey.SetValue("FEditHeight", Me.Height)
        'WorkPlan3 は記録されたファイルが使用中のファイルなら読み直す
        If NwpKirokuzumi = True Then
            regkey.SetValue("FEditSavedFile", ABWP3DataPF)
        Else
            regkey.SetValue("FEditSavedFile", "")
        End If
        regkey.Close()
    End Sub

End Class

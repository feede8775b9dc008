' Builds the settings form: loading reads the メモ帳PassWord and WP3MemotyoFile values from the
' registry, fills the controls through 各種設定表示 and points the folder trees at the path in TextBox1.
' The handlers enable or disable controls, take colours and fonts from the shared ColorDialog1 and
' FontDialog1, and keep ListBox1 and UseAppDic in step as paths are removed or renamed.
' AppとDataFileの設定 turns the list into the comma-joined UseAppPathandExeFileName and UseAppName
' strings. Dgv2fonthanei styles the five display-mode rows of DataGridView2 from the Tmp arrays.
' The firstload flag is set only while Load runs, so handlers fired by that setup can tell it
' apart from user changes.
Imports Microsoft.Win32
Imports WorkPlan3.WP3bas

Partial Public Class WP3各種設定
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents CheckBox13 As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButton19 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton16 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton15 As System.Windows.Forms.RadioButton
    Friend WithEvents NumericUpDown5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton14 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton13 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton12 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton11 As System.Windows.Forms.RadioButton
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label

    ''' <summary>
    ''' True only while WP3各種設定_Load runs; CheckBox1_CheckedChanged returns at once while it is set,
    ''' so filling the controls does not set CheckGamenhyozihenko.
    ''' </summary>
    Private firstload As Boolean

    ''' <summary>
    ''' Maps each ListBox1 path to the name shown for it in UseAppName; entries are removed together
    ''' with their list items and added in AppとDataFileの設定.
    ''' </summary>
    Private ReadOnly UseAppDic As New Dictionary(Of String, String)

    ''' <summary>
    ''' Arrays run from 0 to 5, but Dgv2fonthanei reads only indexes 1 to 5, one for each
    ''' DataGridView2 row from 0 to 4.
    ''' </summary>
    Private TmpHyoziModeFontName(5) As String
    Private TmpHyoziModeFontSize(5) As Integer
    Private TmpHyoziModeFontColor(5) As Color
    Private TmpHyozimodeFontStyle(5) As FontStyle
    Private CtrlTreeViewName As TreeView
    Private CtrlListViewName As ListView
    ''' <summary>
    ''' Path handed to ShowDriveNodes; it comes from TextBox1 on load and from the ListBox1
    ''' selection afterwards.
    ''' </summary>
    Private targetfile As String

    Private Sub WP3各種設定_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' If the registry key cannot be opened, openreg is Nothing and each later call on it fails
        ' and is skipped; WP3memofile then stays Nothing.
        On Error Resume Next

        firstload = True

        WP3DFChanged = False

        ' One row for each display mode that Dgv2fonthanei writes.
        DataGridView2.RowCount = 5

        Dim openreg = Registry.CurrentUser

        openreg = openreg.OpenSubKey(RegistryKeyName())

        メモ帳PassWord = openreg.GetValue("メモ帳PassWord")

        Dim WP3memofile = CStr(openreg.GetValue("WP3MemotyoFile"))

        openreg.Close()

        ' In VB string comparison Nothing equals "", so an absent or empty registry value leaves
        ' WP3MemoDataFile as it was.
        If WP3memofile <> Nothing And WP3memofile <> WP3MemoDataFile Then
            WP3MemoDataFile = WP3memofile
        End If


        各種設定表示()

        各種設定起動回数 += 1

        ' 各種設定起動回数 is not reset here, so the chain from 設定データチェーン is stored only on the first
        ' opening, after 各種設定表示 has filled the controls; later openings leave it unchanged.
        If 各種設定起動回数 = 1 Then
            初期環境設定データチェーン = 設定データチェーン()
        End If

        TabControl1.SelectedIndex = 0

        RadioButton1.Checked = True

        TextBox1.BackColor = Color.Yellow

        TextBox2.BackColor = Color.White

        TextBox4.BackColor = Color.White


        CtrlTreeViewName = TreeView1
        CtrlListViewName = ListView1

        ' Mono: "/" joins the folders of a Unix path in the trees (see TreeView_DrawNode); the root
        ' without text is selected by a click anywhere on its row.
        If IO.Path.DirectorySeparatorChar = "/" Then
            For Each tv As TreeView In {TreeView1, TreeView2, TreeView3}
                tv.PathSeparator = "/" : tv.DrawMode = TreeViewDrawMode.OwnerDrawText : tv.FullRowSelect = True
            Next
        End If

        ' The trees open at whatever path 各種設定表示 put in TextBox1.
        targetfile = TextBox1.Text

        ShowDriveNodes(targetfile)

        ' Cleared last, so every CheckedChanged event raised by the setup above was ignored.
        firstload = False

    End Sub

    ''' <summary>
    ''' The Label21 and Label29 colour pickers can be used only while CheckBox2 is checked.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = False Then
            Label21.Enabled = False
            Label29.Enabled = False
        Else
            Label21.Enabled = True
            Label29.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the full colour dialog; on Cancel the label keeps its colour.
    ''' </summary>
    Private Sub Label21_DoubleClick(sender As Object, e As EventArgs) Handles Label21.DoubleClick
        ColorDialog1.FullOpen = True
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            Label21.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub Label29_DoubleClick(sender As Object, e As EventArgs) Handles Label29.DoubleClick
        ColorDialog1.FullOpen = True
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            Label29.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked = True Then
            DataGridView1.Enabled = True
        Else
            DataGridView1.Enabled = False
        End If
    End Sub

    Private Sub Label2_DoubleClick(sender As Object, e As EventArgs) Handles Label2.DoubleClick

        ColorDialog1.FullOpen = True
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            Label2.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub Label3_DoubleClick(sender As Object, e As EventArgs) Handles Label3.DoubleClick

        ColorDialog1.FullOpen = True
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            Label3.BackColor = ColorDialog1.Color
        End If
    End Sub

    ''' <summary>
    ''' The check comes first, so during load the grid state and CheckGamenhyozihenko are left
    ''' alone.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If firstload = True Then Exit Sub

        If CheckBox1.Checked = True Then
            DataGridView3.Enabled = True
        Else
            DataGridView3.Enabled = False
        End If

        CheckGamenhyozihenko = True

    End Sub

    ''' <summary>
    ''' Any click on a non-empty list checks RadioButton5. Right-click with Shift alone asks, then
    ''' removes the selected path from both UseAppDic and the list. A plain right-click lays
    ''' TextBox5 over the selected entry for editing.
    ''' </summary>
    Private Sub ListBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles ListBox1.MouseDown

        On Error GoTo L0

        Dim action As DialogResult

        If ListBox1.Items.Count = 0 Then GoTo L0

        RadioButton5.Checked = True

        If e.Button = Windows.Forms.MouseButtons.Right And ModifierKeys = Keys.Shift And ListBox1.SelectedItems.Count > 0 Then

            action = MessageBox.Show("よく使うアプリケーション指定から削除してよろしいですか　？", "", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

            If action = DialogResult.OK Then
                UseAppDic.Remove(CStr(ListBox1.SelectedItem))
                ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
            End If

        ElseIf e.Button = Windows.Forms.MouseButtons.Right AndAlso ModifierKeys = 0 AndAlso ListBox1.SelectedItems.Count > 0 Then

            TextBox5.Text = CStr(ListBox1.SelectedItem)
            TextBox5.Left = ListBox1.Left
            ' Offsets 8 pixels per index: index 3 puts the box at ListBox1.Top + 24.
            TextBox5.Top = ListBox1.Top + (8 * ListBox1.SelectedIndex)
            TextBox5.Visible = True
            TextBox5.Select()

        End If

L0:
    End Sub

    ''' <summary>
    ''' Each new selection reloads the trees at the selected path.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged

        On Error Resume Next

        targetfile = CStr(ListBox1.SelectedItem)

        ShowDriveNodes(targetfile)

    End Sub

    Private Sub ListBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles ListBox1.KeyDown

        On Error GoTo L0

        Dim action As DialogResult

        If ListBox1.Items.Count = 0 Then Exit Sub

        ' This check runs before the key is tested, so any key pressed with nothing selected shows
        ' the message.
        If ListBox1.SelectedIndex = -1 Then
            MsgBox("削除するアプリケーションを指定してください")
            Exit Sub
        End If

        ' Only Shift+Delete removes, and only after OK, removing from UseAppDic and ListBox1
        ' together.
        If e.KeyCode = Keys.Delete And e.Shift = True And ListBox1.SelectedItems.Count > 0 Then
            action = MessageBox.Show("よく使うアプリケーション指定から削除してよろしいですか　？", "", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            If action = DialogResult.OK Then
                UseAppDic.Remove(CStr(ListBox1.SelectedItem))
                ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
            End If
        End If

L0:
    End Sub

    ''' <summary>
    ''' Rebuilds the comma-joined path and name lists from ListBox1 and clears
    ''' UseDataFilePathandName. When UseAppName is empty, names come from the paths. Otherwise names
    ''' already in UseAppDic are kept, and only new paths get a derived name.
    ''' </summary>
    Private Sub AppとDataFileの設定()

        Dim i As Integer

        UseAppPathandExeFileName = Nothing

        If ListBox1.Items.Count > 0 Then
            ' With no names yet, each name is the text after the last backslash (or "/"), e.g.
            ' "C:\Tools\edit.exe" gives InStrRev 9 and Mid from 10, "edit.exe". With neither
            ' InStrRev is 0 and the whole string is kept.
            If UseAppName = Nothing Then
                ' Loops to the next-to-last item so that the last is appended without a trailing
                ' comma: "C:\a\x.exe" and "D:\y.exe" give "C:\a\x.exe,D:\y.exe" and "x.exe,y.exe".
                For k As Integer = 0 To ListBox1.Items.Count - 2
                    UseAppPathandExeFileName = UseAppPathandExeFileName & ListBox1.Items(k) & ","
                    i = InStrRev(Replace(ListBox1.Items(k), "/", "\"), "\")
                    UseAppName = UseAppName & Mid(ListBox1.Items(k), i + 1) & ","
                    ' Assigning through the indexer overwrites an existing key, so a repeated path
                    ' does not throw here.
                    UseAppDic(CStr(ListBox1.Items(k))) = ListBox1.Items(k)
                Next
                UseAppPathandExeFileName = UseAppPathandExeFileName & ListBox1.Items(ListBox1.Items.Count - 1)
                i = InStrRev(Replace(ListBox1.Items(ListBox1.Items.Count - 1), "/", "\"), "\")
                UseAppName = UseAppName & Mid(ListBox1.Items(ListBox1.Items.Count - 1), i + 1)
                UseAppDic(CStr(ListBox1.Items(ListBox1.Items.Count - 1))) = ListBox1.Items(ListBox1.Items.Count - 1)
            Else
                UseAppName = Nothing
                For k As Integer = 0 To ListBox1.Items.Count - 1
                    UseAppPathandExeFileName = UseAppPathandExeFileName & ListBox1.Items(k) & ","
                    ' Only a missing path gets a derived name; a name already stored (for example
                    ' an edited one) is reused as it is.
                    If UseAppDic.ContainsKey(ListBox1.Items(k)) = False Then
                        i = InStrRev(Replace(ListBox1.Items(k), "/", "\"), "\")
                        UseAppDic.Add(CStr(ListBox1.Items(k)), Mid(ListBox1.Items(k), i + 1))
                    End If
                    UseAppName = UseAppName & UseAppDic(CStr(ListBox1.Items(k))) & ","
                Next
                ' Removes the trailing comma; the outer Count > 0 test means at least one entry
                ' and comma were added, so Len is at least 1.
                UseAppName = Strings.Left(UseAppName, Len(UseAppName) - 1)
                UseAppPathandExeFileName = Strings.Left(UseAppPathandExeFileName, Len(UseAppPathandExeFileName) - 1)    'Add_Item_Close_Fileファイル作成のときに使用
            End If
        Else
            UseAppName = Nothing
            UseAppPathandExeFileName = Nothing
        End If

        UseDataFilePathandName = Nothing

    End Sub

    ''' <summary>
    ''' Opens the font dialog preset to the current memo font. A pick over 12 points shows a message
    ''' and reopens the dialog; Cancel jumps to L0. After an accepted pick, a colour is asked for
    ''' and Label6 shows a preview.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        With FontDialog1

            .AllowScriptChange = True
            .AllowSimulations = True
            .AllowVectorFonts = True
            .AllowVerticalFonts = False
            .ShowEffects = True
            .Font = New Font(TukigotoMemoFontName, TukigotoMemoFontSize, TukigotoMemoFontStyle)

        End With

        Do
            If FontDialog1.ShowDialog <> DialogResult.OK Then GoTo L0
            TukigotoMemoFont = FontDialog1.Font
            TukigotoMemoFontName = FontDialog1.Font.Name
            ' CInt rounds to even at .5, so 12.4 and 12.5 both become 12 and pass, while 12.6
            ' becomes 13 and is refused.
            TukigotoMemoFontSize = CInt(FontDialog1.Font.Size)
            TukigotoMemoFontStyle = FontDialog1.Font.Style

            If TukigotoMemoFontSize <= 12 Then Exit Do

            MsgBox("データ表示数の関係から、12ポイント以下で指定してください。")

        Loop While TukigotoMemoFontSize > 12

        ' The dialog result is not tested; on Cancel ColorDialog1.Color keeps the preset, so the
        ' current colour stays.
        ColorDialog1.Color = TukigotoMemoFontColor
        ColorDialog1.ShowDialog()
        TukigotoMemoFontColor = ColorDialog1.Color

        With Label6
            .Text = TukigotoMemoFontName & "  Size : " & TukigotoMemoFontSize & "　" & TukigotoMemoFontStyle.ToString
            .Font = FontDialog1.Font
            .ForeColor = TukigotoMemoFontColor
        End With

L0:
    End Sub

    ''' <summary>
    ''' Shows the double-click hint and moves focus to the grid while the pointer is over it.
    ''' </summary>
    Private Sub DataGridView1_MouseEnter(sender As Object, e As EventArgs) Handles DataGridView1.MouseEnter

        Label7.Text = "ダブルクリックして設定変更"
        Label7.Visible = True
        DataGridView1.Select()

    End Sub

    Private Sub DataGridView1_MouseLeave(sender As Object, e As EventArgs) Handles DataGridView1.MouseLeave

        Label7.Text = Nothing

    End Sub

    ''' <summary>
    ''' Writes each display mode's label, font and colour into column 0: row r uses index r + 1 of
    ''' the Tmp arrays. A Font that cannot be built, for example with size 0, jumps to L0 and leaves
    ''' the remaining rows unstyled.
    ''' </summary>
    Private Sub Dgv2fonthanei()

        On Error GoTo L0

        DataGridView2.Item(0, 0).Style.Font = New System.Drawing.Font(TmpHyoziModeFontName(1), TmpHyoziModeFontSize(1), TmpHyozimodeFontStyle(1))
        DataGridView2.Item(0, 0).Style.ForeColor = TmpHyoziModeFontColor(1)
        ' Selection colour matches the fore colour, so a selected row keeps its text colour.
        DataGridView2.Item(0, 0).Style.SelectionForeColor = TmpHyoziModeFontColor(1)
        DataGridView2.Item(0, 0).Value = "プロジェクト順表示"

        DataGridView2.Item(0, 1).Style.Font = New System.Drawing.Font(TmpHyoziModeFontName(2), TmpHyoziModeFontSize(2), TmpHyozimodeFontStyle(2))
        DataGridView2.Item(0, 1).Style.ForeColor = TmpHyoziModeFontColor(2)
        DataGridView2.Item(0, 1).Style.SelectionForeColor = TmpHyoziModeFontColor(2)
        DataGridView2.Item(0, 1).Value = "作業予定順表示"

        DataGridView2.Item(0, 2).Style.Font = New System.Drawing.Font(TmpHyoziModeFontName(3), TmpHyoziModeFontSize(3), TmpHyozimodeFontStyle(3))
        DataGridView2.Item(0, 2).Style.ForeColor = TmpHyoziModeFontColor(3)
        DataGridView2.Item(0, 2).Style.SelectionForeColor = TmpHyoziModeFontColor(3)
        DataGridView2.Item(0, 2).Value = "未処理を上に表示"

        DataGridView2.Item(0, 3).Style.Font = New System.Drawing.Font(TmpHyoziModeFontName(4), TmpHyoziModeFontSize(4), TmpHyozimodeFontStyle(4))
        DataGridView2.Item(0, 3).Style.ForeColor = TmpHyoziModeFontColor(4)
        DataGridView2.Item(0, 3).Style.SelectionForeColor = TmpHyoziModeFontColor(4)
        DataGridView2.Item(0, 3).Value = "当面の仕事表示"

        DataGridView2.Item(0, 4).Style.Font = New System.Drawing.Font(TmpHyoziModeFontName(5), TmpHyoziModeFontSize(5), TmpHyozimodeFontStyle(5))
        DataGridView2.Item(0, 4).Style.ForeColor = TmpHyoziModeFontColor(5)
        DataGridView2.Item(0, 4).Style.SelectionForeColor = TmpHyoziModeFontColor(5)
        DataGridView2.Item(0, 4).Value = "削除時保存ﾃﾞｰﾀ表示"
        ' Mono draws no cell text whose line does not fit its row, so each row takes its font's height.
        For I As Integer = 0 To 4 : DataGridView2.Rows(I).Height = DataGridView2.Item(0, I).Style.Font.Height + 6 : Next

L0:
    End Sub

End Class

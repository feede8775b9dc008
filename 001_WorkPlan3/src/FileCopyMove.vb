''' <summary>
''' FileCopyMove (Alt on the link list): copies or moves the selected linked files to another
''' folder. A move also changes the links to the new place. The list is WorkCheck's ListBox1
''' (links of the record CDSN), or PerProjectCheck's when that screen is the one shown.
''' </summary>
Public Class FileCopyMove

    ''' <summary>
    ''' Source list: its selected items are what gets copied or moved, and on a move its entries are
    ''' rewritten to the new paths.
    ''' </summary>
    Dim 元リスト As ListBox
    Dim 元データ As Integer   'リンクを持つレコード番号（wp3FileData のインデックス）

    Private Sub FileCopyMove_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        元リスト = WorkCheck.ListBox1 : 元データ = CDSN
        ' WorkCheck's list and CDSN are the default; any visible PerProjectCheck replaces them,
        ' the last one found winning if several are shown.
        For Each f As Form In Application.OpenForms
            If TypeOf f Is PerProjectCheck AndAlso f.Visible Then
                Dim pp As PerProjectCheck = f
                元リスト = pp.ListBox1
                元データ = pp.DataGridView2.Item("SerialNumber", pp.DataGridView2.CurrentRow.Index).Value
            End If
        Next
        ListBox1.Items.Clear()
        For Each s As String In 元リスト.SelectedItems
            If s.IndexOf("http://") = 0 Or s.IndexOf("https://") = 0 Then Continue For
            ListBox1.Items.Add(s)
        Next
        RadioButton1.Checked = True
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        FolderBrowserDialog1.SelectedPath = TextBox1.Text
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then TextBox1.Text = FolderBrowserDialog1.SelectedPath
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TextBox1.Text = "" Then
            MsgBox("コピー先・移動先フォルダを指定してください。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' A missing destination folder is created before any file is handled.
        If My.Computer.FileSystem.DirectoryExists(TextBox1.Text) = False Then My.Computer.FileSystem.CreateDirectory(TextBox1.Text)
        Dim 処理 As String = If(RadioButton2.Checked, "移動", "コピー")
        Dim su As Integer = 0
        Dim 無し As String = "", 既存 As String = ""
        For Each f As String In ListBox1.Items
            ' Two selected files with the same name collide: the first is handled, the second then
            ' finds dest present and is reported under 既存.
            Dim dest As String = TextBox1.Text & "\" & My.Computer.FileSystem.GetName(f)
            If My.Computer.FileSystem.FileExists(f) = False Then
                無し &= vbCrLf & "  " & f
            ElseIf My.Computer.FileSystem.FileExists(dest) Then
                既存 &= vbCrLf & "  " & f
            ElseIf RadioButton2.Checked Then
                My.Computer.FileSystem.MoveFile(f, dest)
                元リスト.Items(元リスト.Items.IndexOf(f)) = dest
                su += 1
            Else
                My.Computer.FileSystem.CopyFile(f, dest)
                su += 1
            End If
        Next
        If RadioButton2.Checked And su > 0 Then
            ' The record's links become the source list joined by commas, carrying the new paths,
            ' and wp3datachange marks the data as changed.
            wp3FileData(元データ) = String.Join(",", 元リスト.Items.Cast(Of String)())
            wp3datachange = True
        End If
        Dim msg As String = su & " 個のファイルを " & TextBox1.Text & " に" & 処理 & "しました。"
        If 無し <> "" Then msg &= vbCrLf & vbCrLf & "ファイルが有りません：" & 無し
        If 既存 <> "" Then msg &= vbCrLf & vbCrLf & "同名のファイルが有るので" & 処理 & "しませんでした：" & 既存
        MsgBox(msg, MsgBoxStyle.Information, Me.Text)
        Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Close()
    End Sub
End Class

''' <summary>
''' CopyToFolder: copies the files linked to the chosen rows into a folder the user picks and
''' reports what was copied. The caller sets FromWCheckStock: "WorkCheck" (the selected rows of
''' WorkCheck's grid, their links in wp3FileData) or "FileStock" (the selected rows of
''' DataFileStock, column FullPathFileName). URLs are not files and are left out.
''' </summary>
Public Class CopyToFolder

    Private Sub CopyToFolder_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ListBox1.Items.Clear()
        Dim grid As DataGridView
        If FromWCheckStock = "FileStock" Then grid = DataFileStock.DataGridView1 Else grid = WorkCheck.DataGridView1
        For r As Integer = 0 To grid.Rows.Count - 1
            If grid.Rows(r).Selected = False Then Continue For
            Dim files As String
            If FromWCheckStock = "FileStock" Then
                files = grid.Item("FullPathFileName", r).Value
            Else
                files = wp3FileData(grid.Item("dataserialnumber", r).Value)
            End If
            If files = "" Then Continue For
            For Each f As String In Split(files, ",")
                If f.IndexOf("http://") = 0 Or f.IndexOf("https://") = 0 Then Continue For
                If ListBox1.Items.IndexOf(f) = -1 Then ListBox1.Items.Add(f)
            Next
        Next
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        FolderBrowserDialog1.SelectedPath = TextBox1.Text
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then TextBox1.Text = FolderBrowserDialog1.SelectedPath
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TextBox1.Text = "" Then
            MsgBox("出力先フォルダを指定してください。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If My.Computer.FileSystem.DirectoryExists(TextBox1.Text) = False Then My.Computer.FileSystem.CreateDirectory(TextBox1.Text)
        Dim copied As Integer = 0
        Dim 無し As String = "", 既存 As String = ""
        For Each f As String In ListBox1.Items
            Dim dest As String = TextBox1.Text & "\" & My.Computer.FileSystem.GetName(f)
            If My.Computer.FileSystem.FileExists(f) = False Then
                無し &= vbCrLf & "  " & f
            ElseIf My.Computer.FileSystem.FileExists(dest) Then
                既存 &= vbCrLf & "  " & f
            Else
                My.Computer.FileSystem.CopyFile(f, dest)
                copied += 1
            End If
        Next
        Dim msg As String = copied & " 個のファイルを " & TextBox1.Text & " にコピーしました。"
        If 無し <> "" Then msg &= vbCrLf & vbCrLf & "ファイルが有りません：" & 無し
        If 既存 <> "" Then msg &= vbCrLf & vbCrLf & "同名のファイルが有るのでコピーしませんでした：" & 既存
        MsgBox(msg, MsgBoxStyle.Information, Me.Text)
        Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Close()
    End Sub
End Class

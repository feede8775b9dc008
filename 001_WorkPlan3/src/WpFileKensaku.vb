''' <summary>
''' WpFileKensaku (ファイル検索): finds files by name under a folder and its subfolders. From the
''' missing-file question the caller passes the name in KensakuFile and the kind of link in
''' 修正ターゲット; the chosen path comes back in KensakuFile. Cancel clears 修正ターゲット, so the
''' caller leaves the link as it was. From the menu the chosen file is opened. The folder is kept
''' in Kensakudirectry (data file), the name pattern in KensakuFilewild.
''' </summary>
Public Class WpFileKensaku

    Dim 決定 As Boolean

    Private Sub WpFileKensaku_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        決定 = False
        If KensakuFile <> "" Then TextBox1.Text = KensakuFile Else TextBox1.Text = KensakuFilewild
        If Kensakudirectry <> "" Then
            TextBox2.Text = Kensakudirectry
        Else
            TextBox2.Text = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        End If
        ListBox1.Items.Clear()
        Label3.Text = ""
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TextBox1.Text = "" Then TextBox1.Select() : Exit Sub
        If My.Computer.FileSystem.DirectoryExists(TextBox2.Text) = False Then
            MsgBox("検索フォルダが有りません。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor
        ListBox1.Items.Clear()
        フォルダ内検索(TextBox2.Text, TextBox1.Text)
        Cursor = Cursors.Default
        If ListBox1.Items.Count = 0 Then
            Label3.Text = TextBox1.Text & " は見つかりませんでした。"
        Else
            Label3.Text = ListBox1.Items.Count & " 個のファイルが見つかりました。"
            ListBox1.SelectedIndex = 0
        End If
        KensakuFilewild = TextBox1.Text
        If TextBox2.Text <> Kensakudirectry Then
            Kensakudirectry = TextBox2.Text
            検索ディレクトリ変更 = True
            wp3datachange = True
        End If
    End Sub

    Private Sub フォルダ内検索(folder As String, name As String)
        Try
            For Each f As String In System.IO.Directory.GetFiles(folder, name)
                ListBox1.Items.Add(f)
            Next
            For Each d As String In System.IO.Directory.GetDirectories(folder)
                フォルダ内検索(d, name)
            Next
        Catch ex As Exception
            '読めないフォルダは飛ばす
        End Try
    End Sub

    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown, TextBox2.KeyDown
        If e.KeyCode = Keys.Enter Then Button1.PerformClick()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        FolderBrowserDialog1.SelectedPath = TextBox2.Text
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then TextBox2.Text = FolderBrowserDialog1.SelectedPath
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click, ListBox1.DoubleClick
        If ListBox1.SelectedIndex < 0 Then
            MsgBox("見つかったファイルを選択してください。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        決定 = True
        KensakuFile = ListBox1.SelectedItem
        Close()
        If 修正ターゲット = Nothing Then WorkCheck.関連プログラム起動(KensakuFile, "ファイル検索") : KensakuFile = Nothing
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Close()
    End Sub

    Private Sub WpFileKensaku_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If 決定 = False Then 修正ターゲット = Nothing : KensakuFile = Nothing
    End Sub
End Class

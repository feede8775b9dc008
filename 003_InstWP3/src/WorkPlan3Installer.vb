' Installs the application in one pass when the form loads. It picks a destination folder, clears
' read-only flags there, and copies the installer folder's files and subfolders into it. It then
' creates a desktop shortcut through late-bound WScript.Shell calls and reports the result in the
' labels. The single answer variable first holds the folder choice and then the overwrite choice,
' which decides both which data files are copied and which message is shown. Button1 only closes
' the form.
Imports System.IO
Imports System.Reflection

Public Class WorkPlan3Installer

    ''' <summary>
    ''' Destination folder, set once in Load and used for every copy target, the shortcut target and
    ''' the result text.
    ''' </summary>
    Dim siteifolder As String = Nothing
    Private Sub WorkPlan3Installer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "WorkPlan3+Img Installer  Ver:" & Application.ProductVersion
        Dim answer As MsgBoxResult = MsgBoxResult.Yes

        'インストール先フォルダを指定
        answer = MsgBox("インストール先フォルダを「C:\WorkPlan3」（推奨）としてよろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo)

        If answer = MsgBoxResult.Yes Then
            'インストール先フォルダ c:\workplan3
            siteifolder = "c:\WorkPlan3"
            ' On a platform whose separator is "/", the fixed Windows path is replaced by a
            ' WorkPlan3 folder under the user profile.
            If Path.DirectorySeparatorChar = "/" Then siteifolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "WorkPlan3")
        Else
            FolderBrowserDialog1.Description = "インストール先フォルダを指定してください。" & vbCrLf &
                                            "特にこだわりが無ければ，フォルダ「C:\WorkPlan3」を作ってそこにインストールしてください。"
            ' Cancelling leaves SelectedPath empty, and VB treats an empty string as equal to
            ' Nothing, so End stops the application before anything is copied.
            FolderBrowserDialog1.ShowDialog()
            siteifolder = FolderBrowserDialog1.SelectedPath
            If siteifolder = Nothing Then End
        End If
        If System.IO.Directory.Exists(siteifolder) = False Then
            My.Computer.FileSystem.CreateDirectory(siteifolder)
            ' A folder that has just been created holds no earlier data, so it is treated as if
            ' overwriting had been allowed.
            answer = MsgBoxResult.Yes
        Else
            answer = MsgBox("インストール先フォルダにあるデータファイルを上書きしてよろしいですか。" & vbCrLf &
                              "(これまでのデータを使いたい場合には，「いいえ」をクリックしてください。上書きされません。", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        End If

        Dim di As IO.DirectoryInfo
        di = New IO.DirectoryInfo(siteifolder)
        ' From here on, a failing statement is skipped and the last error stays in Err, whose
        ' Description is read after the shortcut is saved to choose between the success and error
        ' messages.
        On Error Resume Next
        ' Read-only flags are cleared on the folder and its top-level files so that the
        ' overwriting copies below can replace them.
        di.Attributes = di.Attributes And Not IO.FileAttributes.ReadOnly
        For Each f As String In Directory.GetFiles(siteifolder)
            File.SetAttributes(f, File.GetAttributes(f) And Not FileAttributes.ReadOnly)
        Next
        Dim UsbDir As String = Application.StartupPath

        Dim filename As String
        Dim filecount As Integer
        filecount = 0
        ' Sources are the files beside the running installer, with autorun.inf excluded.
        For Each filename In Directory.GetFiles(UsbDir)
            Dim ya As String = Path.GetFileName(filename)
            If ya = "autorun.inf" Then Continue For

            ' These five program and help files are copied with overwrite whatever was answered,
            ' so binaries are always refreshed.
            If ya = "WorkPlan3+Img.exe" Or ya = "WP3メモ帳.exe" Or ya = "UnInstWP3.exe" _
           Or ya = "WorkPlan3Help.chm" Or ya = "WP3DataFileEdit.exe" Then
                My.Computer.FileSystem.CopyFile(filename, siteifolder & "\" & ya, True)
                ListBox1.Items.Add(ya)
                filecount += 1
            Else
                If answer = MsgBoxResult.Yes Then
                    My.Computer.FileSystem.CopyFile(filename, siteifolder & "\" & ya, True)
                    ListBox1.Items.Add(ya)
                    filecount += 1
                Else
                    ' When overwriting was refused, a file is copied only if the destination lacks
                    ' it, so an existing data file keeps its contents.
                    If answer = MsgBoxResult.No And File.Exists(siteifolder & "\" & ya) = False Then
                        My.Computer.FileSystem.CopyFile(filename, siteifolder & "\" & ya, False)
                        ListBox1.Items.Add(ya)
                        filecount += 1
                    End If
                End If
            End If
        Next

        Dim dircount As Integer = 0
        For Each dirname As String In System.IO.Directory.GetDirectories(UsbDir)
            Dim ya As String = Path.GetFileName(dirname)

            ' A subfolder is copied only when no folder of that name exists at the destination, so
            ' existing subfolders are left untouched even when overwriting was allowed.
            If System.IO.Directory.Exists(siteifolder & "\" & ya) = False Then
                My.Computer.FileSystem.CopyDirectory(dirname, siteifolder & "\" & ya, True)
                ListBox1.Items.Add(ya)
                dircount += 1
            End If
        Next
        ' Appends the counts of copied files and folders to the label's existing text.
        Label1.Text = Label1.Text & " = " & filecount & "Then  folders= " & dircount

        Label2.Visible = True

        ' Create a shortcut to the application executable on the desktop.
        ' Note: The path must already exist before calling CreateShortcut.
        Dim shortLocation As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), "WorkPlan3+Img.lnk")
        ' The shortcut target is WorkPlan3+Img.exe inside this folder.
        Dim exeLocation As String = siteifolder
        ' Create the Windows Script Host Shell object instance.
        Dim shellInstance = CreateObject("WScript.Shell")
        ' Get the Windows Script Host Shell object type.
        Dim shellType As Type = shellInstance.GetType()
        ' Call the CreateShortcut method of the shell object to create the shortcut object.
        Dim shortcutInstance = shellType.InvokeMember(
          "CreateShortcut", BindingFlags.InvokeMethod, Nothing, shellInstance, {shortLocation})
        ' Set the target path property of the shortcut to the location of the executable file.
        shortcutInstance.GetType().InvokeMember(
          "TargetPath", BindingFlags.SetProperty, Nothing, shortcutInstance, {exeLocation & "\WorkPlan3+Img.exe"})
        ' Set the icon property of the shortcut.
        shortcutInstance.GetType().InvokeMember(
          "IconLocation", BindingFlags.SetProperty, Nothing, shortcutInstance, {My.Resources.GonIcon})
        ' Save the shortcut object to disk.
        shortcutInstance.GetType().InvokeMember(
          "Save", BindingFlags.InvokeMethod, Nothing, shortcutInstance, Nothing)
        ' A copy or shortcut step that failed is reported below; releasing the automation objects
        ' is not part of the install.
        Dim InstallError As String = Err.Description
        ' Release the automation objects that were created.
        System.Runtime.InteropServices.Marshal.FinalReleaseComObject(shortcutInstance)
        System.Runtime.InteropServices.Marshal.FinalReleaseComObject(shellInstance)
        Dim msg As String

        ' The message depends on the overwrite answer, which is Yes for a newly created folder.
        If answer = MsgBoxResult.Yes Then
            msg = "サンプルデータファイルも総て上書きコピーされました。"
        Else
            msg = "既存のデータファイルがインストール先のフォルダに在る場合，それらはコピーされません。"
        End If

        Label2.Text = "インストールは正常に終了しました。" & vbCrLf &
                  siteifolder & "に，必要なファイルが送られました。" & vbCrLf &
                  msg & "実行ファイル(.exe)とヘルプファイルは，総て上書きされます。"
        Label3.Text = "「" & siteifolder & "」というフォルダの中に必要なファイルがコピーされ,ディスクトップにWorkPlan3+Imgのアイコンが作成されました。" & vbCrLf &
                      "アンインストールする場合は，このフォルダの中の「UnInstWP3.exe」をダブルクリックしてください。"
        ' Any recorded error replaces both success messages with the error text and a warning that
        ' the copy or the shortcut may be incomplete.
        If InstallError <> "" Then
            Label2.Text = "インストール中にエラーが発生しました。" & vbCrLf & InstallError
            Label3.Text = "「" & siteifolder & "」へのファイルのコピー，またはディスクトップのアイコンの作成が完了していない可能性があります。"
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

End Class

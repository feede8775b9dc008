Imports System.IO
Imports Xunit

''' <summary>
''' Runs the installer's own WorkPlan3Installer_Load. The media is the test output folder (Application.StartupPath);
''' the target is a temporary folder chosen through "いいえ" and the folder dialog; a timer answers each modal dialog in
''' turn while Load waits on it. The desktop (XDG_DESKTOP_DIR) is a temporary folder too.
''' </summary>
Public Class InstallTests
    Implements IDisposable

    Private ReadOnly media As String = Application.StartupPath
    Private ReadOnly target As String = Path.Combine(Path.GetTempPath(), "InstWP3Test" & Guid.NewGuid().ToString("N"))
    Private ReadOnly desk As String = target & "Desktop"

    Public Sub New()
        ' The fake media files below must not replace real programs (the tests need an output folder of their own).
        Assert.False(File.Exists(Path.Combine(media, "WorkPlan3+Img.exe")))
        File.WriteAllText(Path.Combine(media, "WorkPlan3+Img.exe"), "new exe")
        File.WriteAllText(Path.Combine(media, "SampleWP3Data.wp3p"), "new data")
        File.WriteAllText(Path.Combine(media, "autorun.inf"), "[autorun]")
        Directory.CreateDirectory(Path.Combine(media, "Images"))
        File.WriteAllText(Path.Combine(media, "Images", "new.png"), "new")
        Directory.CreateDirectory(desk)
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", desk)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As String In {"WorkPlan3+Img.exe", "SampleWP3Data.wp3p", "autorun.inf"}
            File.Delete(Path.Combine(media, f))
        Next
        Directory.Delete(Path.Combine(media, "Images"), True)
        If Directory.Exists(target) Then Directory.Delete(target, True)
        Directory.Delete(desk, True)
    End Sub

    ' A target that holds an older install: the program, a data file and the Images folder.
    Private Sub OldInstall()
        Directory.CreateDirectory(Path.Combine(target, "Images"))
        File.WriteAllText(Path.Combine(target, "WorkPlan3+Img.exe"), "old exe")
        File.WriteAllText(Path.Combine(target, "SampleWP3Data.wp3p"), "old data")
    End Sub

    ' Shows the installer; each modal dialog gets the next answer (a dialog beyond them is cancelled and fails the test).
    Private Function Install(ParamArray answers As DialogResult()) As WorkPlan3Installer
        Dim f As New WorkPlan3Installer
        f.FolderBrowserDialog1.SelectedPath = target
        Dim q As New Queue(Of DialogResult)(answers)
        Dim last As Form = Nothing, extra As Boolean = False
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each d As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If d.Modal AndAlso d IsNot last Then
                                       last = d
                                       If q.Count = 0 Then extra = True
                                       d.DialogResult = If(q.Count > 0, q.Dequeue(), DialogResult.Cancel)
                                   End If
                               Next
                           End Sub
        t.Start()
        f.Show()
        t.Stop()
        Assert.Empty(q)
        Assert.False(extra)
        Return f
    End Function

    Private Function Text(name As String) As String
        Return File.ReadAllText(Path.Combine(target, name))
    End Function

    <Fact>
    Public Sub Install_ChosenFolderKeepingData_CopiesProgramsAndWritesShortcut()
        OldInstall()
        Dim f = Install(DialogResult.No, DialogResult.OK, DialogResult.No)
        Assert.Equal("new exe", Text("WorkPlan3+Img.exe"))
        Assert.Equal("old data", Text("SampleWP3Data.wp3p"))
        Assert.True(File.Exists(Path.Combine(target, "InstWP3.exe")))
        Assert.False(File.Exists(Path.Combine(target, "autorun.inf")))
        Assert.False(File.Exists(Path.Combine(target, "Images", "new.png")))
        Assert.Contains("WorkPlan3+Img.exe", f.ListBox1.Items.Cast(Of String))
        Assert.DoesNotContain("SampleWP3Data.wp3p", f.ListBox1.Items.Cast(Of String))
        Assert.StartsWith("インストールは正常に終了しました。", f.Label2.Text)
        Dim lnk As String = File.ReadAllText(Path.Combine(desk, "WorkPlan3+Img.lnk"))
        Assert.Contains("mono """ & target & "/WorkPlan3+Img.exe""", lnk)
        f.Close()
    End Sub

    <Fact>
    Public Sub Install_OverwriteAnsweredYes_ReplacesDataFiles()
        OldInstall()
        Dim f = Install(DialogResult.No, DialogResult.OK, DialogResult.Yes)
        Assert.Equal("new data", Text("SampleWP3Data.wp3p"))
        Assert.Contains("サンプルデータファイルも総て上書きコピーされました。", f.Label2.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub Install_NewFolder_IsCreatedAndFilledWithoutAsking()
        Dim f = Install(DialogResult.No, DialogResult.OK)
        Assert.Equal("new data", Text("SampleWP3Data.wp3p"))
        Assert.True(File.Exists(Path.Combine(target, "Images", "new.png")))
        Assert.Contains("Images", f.ListBox1.Items.Cast(Of String))
        f.Close()
    End Sub
End Class

' Stand-in for the Windows Scripting Runtime file system object (COM "Scripting.FileSystemObject",
' scrrun.dll), which does not exist on this machine. The programs create it with
' CreateObject("Scripting.FileSystemObject") only to read a file's size, so it has only the members
' they call: FileSystemObject.GetFile(path) and, on the file it returns, Size (the real length in
' bytes). A "\" in the path is taken as the path separator.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Global.Scripting

    <ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject
        ''' <summary>The file at FilePath; a missing file throws FileNotFoundException as the COM object does.</summary>
        Public Function GetFile(FilePath As String) As File
            Dim info As New FileInfo(FilePath.Replace("\"c, Path.DirectorySeparatorChar))
            If Not info.Exists Then Throw New FileNotFoundException("File not found", FilePath)
            Return New File(info)
        End Function
    End Class

    Public Class File
        Private ReadOnly info As FileInfo

        Friend Sub New(info As FileInfo)
            Me.info = info
        End Sub

        ''' <summary>The size of the file in bytes.</summary>
        Public ReadOnly Property Size As Long
            Get
                info.Refresh()
                Return info.Length
            End Get
        End Property
    End Class

End Namespace

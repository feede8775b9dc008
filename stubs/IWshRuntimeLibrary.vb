' Stand-in for the Windows Script Host shell object (COM "WScript.Shell", type library IWshRuntimeLibrary),
' which does not exist on this machine. Only the members the programs call: WshShell.CreateShortcut, and on the
' shortcut TargetPath, IconLocation and Save.
' - Reading TargetPath of an existing shortcut takes the target out of the file: a Windows shell link (.lnk,
'   the LinkInfo local base path) or the freedesktop .desktop entry that Save writes.
' - Save writes the shortcut at the given path as a freedesktop .desktop entry (a shortcut on this machine):
'   Exec starts the target (a .exe through mono, as the README starts the programs), Icon is the file part of
'   IconLocation ("path,index"); a "\" in either is taken as the path separator.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

Namespace Global.IWshRuntimeLibrary

    <ProgId("WScript.Shell")>
    Public Class WshShell
        ''' <summary>Opens the shortcut at PathLink (it need not exist yet).</summary>
        Public Function CreateShortcut(PathLink As String) As IWshShortcut
            Return New IWshShortcut(PathLink)
        End Function
    End Class

    Public Class IWshShortcut
        Private ReadOnly fullName As String
        Private target As String
        Public Property IconLocation As String = ""

        Friend Sub New(pathLink As String)
            fullName = pathLink
        End Sub

        ''' <summary>The target: read from the shortcut file until it is set.</summary>
        Public Property TargetPath As String
            Get
                If target Is Nothing Then target = ReadTarget(fullName)
                Return target
            End Get
            Set(value As String)
                target = value
            End Set
        End Property

        ''' <summary>Writes the shortcut as a .desktop entry at the path given to CreateShortcut.</summary>
        Public Sub Save()
            Dim t As String = TargetPath.Replace("\", "/")
            Dim run As String = If(t.EndsWith(".exe", StringComparison.OrdinalIgnoreCase),
                                   "env LANG=ja_JP.UTF-8 MONO_IOMAP=all mono ", "xdg-open ")
            Dim icon As String = IconLocation.Split(","c)(0).Replace("\", "/")
            ' A desktop without a session may have no folder yet (on Windows it always exists).
            Directory.CreateDirectory(Path.GetDirectoryName(fullName))
            File.WriteAllText(fullName, "[Desktop Entry]" & vbLf & "Type=Application" & vbLf &
                              "Name=" & Path.GetFileNameWithoutExtension(fullName) & vbLf &
                              "Exec=" & run & Quote(t) & vbLf & "Icon=" & icon & vbLf, New UTF8Encoding(False))
        End Sub

        ' Exec argument quoting of the Desktop Entry Specification: inside double quotes ", `, $ and \ take a
        ' backslash, % is doubled; then the value's own escape doubles every backslash.
        Private Shared Function Quote(s As String) As String
            Return """" & s.Replace("\", "\\\\").Replace("""", "\\""").Replace("`", "\\`").Replace("$", "\\$").Replace("%", "%%") & """"
        End Function

        Private Shared Function ReadTarget(pathLink As String) As String
            If Not File.Exists(pathLink) Then Return ""
            Dim b As Byte() = File.ReadAllBytes(pathLink)
            If b.Length >= &H4C AndAlso BitConverter.ToInt32(b, 0) = &H4C Then
                ' Shell link: header (0x4C bytes), LinkTargetIDList if flag 1, then LinkInfo if flag 2.
                Dim flags As Integer = BitConverter.ToInt32(b, &H14)
                Dim p As Integer = &H4C
                If (flags And 1) <> 0 Then p += 2 + BitConverter.ToUInt16(b, p)
                If (flags And 2) = 0 OrElse (BitConverter.ToInt32(b, p + 8) And 1) = 0 Then Return ""
                If BitConverter.ToInt32(b, p + 4) >= &H24 Then
                    ' LocalBasePathOffsetUnicode and CommonPathSuffixOffsetUnicode
                    Return CString(b, p + BitConverter.ToInt32(b, p + &H1C), Encoding.Unicode) &
                           CString(b, p + BitConverter.ToInt32(b, p + &H20), Encoding.Unicode)
                End If
                ' LocalBasePath and CommonPathSuffix in the system code page
                Dim ansi As Encoding = Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage)
                Return CString(b, p + BitConverter.ToInt32(b, p + &H10), ansi) & CString(b, p + BitConverter.ToInt32(b, p + &H18), ansi)
            End If
            ' .desktop entry: the last quoted argument of Exec, unquoted.
            For Each line As String In File.ReadAllLines(pathLink, Encoding.UTF8)
                If line.StartsWith("Exec=") AndAlso line.EndsWith("""") Then
                    Dim q As String = line.Substring(5, line.Length - 6)
                    q = q.Substring(q.LastIndexOf(" """) + 2)
                    Return q.Replace("%%", "%").Replace("\\$", "$").Replace("\\`", "`").Replace("\\""", """").Replace("\\\\", "\")
                End If
            Next
            Return ""
        End Function

        ' A zero-terminated string at offset i (a 2-byte zero for UTF-16).
        Private Shared Function CString(b As Byte(), i As Integer, enc As Encoding) As String
            Dim w As Integer = If(enc Is Encoding.Unicode, 2, 1)
            Dim e As Integer = i
            Do While e + w <= b.Length AndAlso (b(e) <> 0 OrElse (w = 2 AndAlso b(e + 1) <> 0))
                e += w
            Loop
            Return enc.GetString(b, i, e - i)
        End Function
    End Class

End Namespace

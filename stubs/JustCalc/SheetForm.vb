' Stand-in for JustCalc, a spreadsheet program that is not on this machine. WorkPlan3 puts grid rows on the
' clipboard, asks the user to press Ctrl+V and starts "JustCalc.exe" by name. This plain sheet window takes the
' clipboard's text on Ctrl+V (lines of tab-separated cells, as a DataGridView copies them) and shows it in a
' grid from the current cell on.
Public Class SheetForm
    Inherits Form

    Private ReadOnly Sheet As New DataGridView()

    Public Sub New()
        Text = "JustCalc"
        Size = New Size(800, 500)
        KeyPreview = True
        Sheet.Dock = DockStyle.Fill
        Sheet.AllowUserToAddRows = False
        Sheet.ReadOnly = True
        Sheet.ColumnCount = 10
        Sheet.RowCount = 30
        NameColumns()
        Controls.Add(Sheet)
    End Sub

    ''' <summary>Columns are named A, B, C... as in a spreadsheet (up to Z).</summary>
    Private Sub NameColumns()
        For c = 0 To Sheet.ColumnCount - 1
            Sheet.Columns(c).HeaderText = ChrW(AscW("A") + c Mod 26)
        Next
    End Sub

    Private Sub SheetForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control AndAlso e.KeyCode = Keys.V Then
            Paste(Clipboard.GetText())
            e.Handled = True
        End If
    End Sub

    ''' <summary>Writes the lines and tab-separated cells of text into the sheet from the current cell on.</summary>
    Private Sub Paste(text As String)
        If text = "" Then Exit Sub
        Dim lines() As String = text.TrimEnd(vbCr, vbLf).Split({vbCrLf, vbLf}, StringSplitOptions.None)
        Dim top As Integer = If(Sheet.CurrentCell Is Nothing, 0, Sheet.CurrentCell.RowIndex)
        Dim left As Integer = If(Sheet.CurrentCell Is Nothing, 0, Sheet.CurrentCell.ColumnIndex)
        For r = 0 To lines.Length - 1
            Dim cells() As String = lines(r).Split(vbTab)
            If Sheet.RowCount < top + r + 1 Then Sheet.RowCount = top + r + 1
            If Sheet.ColumnCount < left + cells.Length Then Sheet.ColumnCount = left + cells.Length : NameColumns()
            For c = 0 To cells.Length - 1
                Sheet(left + c, top + r).Value = cells(c)
            Next
        Next
    End Sub
End Class

' Stand-in for Microsoft Excel's automation object (COM "Excel.Application"), a host program that is not on this
' machine. WorkCheck's エクセルへ出力 creates it with CreateObject("Excel.Application") and calls only
' Application.Visible, ActiveWorkbook, Workbooks.Add, Sheets.Add, ActiveSheet and Cells(r, c) = value, so it has
' only those members. It keeps the cells the program writes and makes them readable: each sheet is written as a
' tab-separated text file beside the exe, "Book<n>-Sheet<m>.tsv" (n counts the workbooks made since the program
' started, as Excel names its new books Book1, Book2...), rewritten whenever a cell is set.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

Namespace Global.Excel

    <ProgId("Excel.Application")>
    Public Class Application
        Private Shared bookCount As Integer = 0
        Public Property Visible As Boolean
        ''' <summary>The workbook made last; Nothing until Workbooks.Add, as in an Excel started by automation.</summary>
        Public Property ActiveWorkbook As Workbook
        Public ReadOnly Property Workbooks As Workbooks

        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Friend Function NextBookName() As String
            bookCount += 1
            Return "Book" & bookCount
        End Function
    End Class

    Public Class Workbooks
        Private ReadOnly app As Application

        Friend Sub New(app As Application)
            Me.app = app
        End Sub

        ''' <summary>A new workbook with one sheet; it becomes the active workbook.</summary>
        Public Function Add() As Workbook
            app.ActiveWorkbook = New Workbook(app.NextBookName())
            Return app.ActiveWorkbook
        End Function
    End Class

    Public Class Workbook
        Friend ReadOnly Name As String
        Public ReadOnly Property Sheets As Sheets
        Public Property ActiveSheet As Worksheet

        Friend Sub New(name As String)
            Me.Name = name
            Sheets = New Sheets(Me)
            Sheets.Add()
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly book As Workbook
        Private count As Integer = 0

        Friend Sub New(book As Workbook)
            Me.book = book
        End Sub

        ''' <summary>A new empty sheet; it becomes the active sheet.</summary>
        Public Function Add() As Worksheet
            count += 1
            book.ActiveSheet = New Worksheet(book.Name & "-Sheet" & count & ".tsv")
            Return book.ActiveSheet
        End Function
    End Class

    Public Class Worksheet
        Private ReadOnly fileName As String
        Private ReadOnly values As New Dictionary(Of Integer, Dictionary(Of Integer, Object))

        Friend Sub New(fileName As String)
            Me.fileName = Path.Combine(System.Windows.Forms.Application.StartupPath, fileName)
        End Sub

        ''' <summary>The cell at row r, column c (both from 1).</summary>
        Public Property Cells(r As Integer, c As Integer) As Object
            Get
                If values.ContainsKey(r) AndAlso values(r).ContainsKey(c) Then Return values(r)(c)
                Return Nothing
            End Get
            Set(value As Object)
                If Not values.ContainsKey(r) Then values(r) = New Dictionary(Of Integer, Object)
                values(r)(c) = value
                Write()
            End Set
        End Property

        ''' <summary>Writes rows 1..last and columns 1..last as lines of tab-separated cells.</summary>
        Private Sub Write()
            Dim lastCol As Integer = values.Values.Max(Function(row) row.Keys.Max())
            Dim text As New StringBuilder()
            For r = 1 To values.Keys.Max()
                For c = 1 To lastCol
                    If c > 1 Then text.Append(vbTab)
                    text.Append(Cells(r, c))
                Next
                text.Append(vbCrLf)
            Next
            File.WriteAllText(fileName, text.ToString(), New UTF8Encoding(False))
        End Sub
    End Class

End Namespace

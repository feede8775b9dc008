''' <summary>
''' Information (menu ヘルプ → Information): the program's name, version and maker, as the start
''' splash shows them.
''' </summary>
Public Class Information

    Private Sub Information_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Label3.Text = "ver." & Application.ProductVersion
    End Sub
End Class

' Registers the user as a regular user: when both entered passwords match fixed values, it sets
' the shared flags DataFilePassWordOK and RecognizedUser. It then writes a RegularUser value under
' the current user's registry key, saves settings through WorkCheck and retitles that window. On
' load it reads RecognizedUser; if that is already set, it hides the inputs and shows only Label3,
' and OK then just closes. Enter moves focus from the first box to the second and then to OK, and
' Label4 toggles masking of both boxes.
Imports Microsoft.Win32

Public Class PassWordInp

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Label3 is made visible only when the form opened for an already recognized user, so OK
        ' closes without checking any input.
        If Label3.Visible Then
            Dispose()
            Exit Sub
        End If

        If TextBox1.Text = "<REGISTRATION_PASSWORD_1>" And TextBox2.Text = "<REGISTRATION_PASSWORD_2>" Then
            '正規使用Ｏｋ
            DataFilePassWordOK = True
            RecognizedUser = True
            'レジストリに弊社正規登録を記録
            Dim rootKey6 As RegistryKey = Registry.CurrentUser.CreateSubKey(RegistryKeyName())
            rootKey6.SetValue("RegularUser", TextBox2.Text)
            rootKey6.Close()

            WorkCheck.各種設定及びＰＪデータ記録()

            MsgBox("正規使用を受け付けました")
            WorkCheck.Text = "WorkPlan3+Img" & "  Ver." & Application.ProductVersion & "  CurrentDataFile: " & WP3DataPF
            RecognizedUser = True
            Dispose()
            Exit Sub
        Else
            MessageBox.Show("パスワードが違います !", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            DataFilePassWordOK = False
            RecognizedUser = False
            ' Both boxes are cleared so that both values must be typed again; the dialog stays
            ' open for another try.
            TextBox1.Text = ""
            TextBox2.Text = ""
            Exit Sub
        End If

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Dispose()


    End Sub

    Private Sub PassWordInp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Masking is switched on at every load, so a toggle made through Label4 does not carry
        ' over to the next opening.
        TextBox1.UseSystemPasswordChar = True
        TextBox2.UseSystemPasswordChar = True
        TextBox1.Select()

        If RecognizedUser Then
            Cancel_Button.Visible = False
            TextBox1.Visible = False
            Label1.Visible = False
            TextBox2.Visible = False
            Label2.Visible = False
            Label4.Visible = False
            Label3.Visible = True
            OK_Button.Select()
            Exit Sub
        Else
            TextBox1.Visible = True
            TextBox2.Visible = True
            Label1.Visible = True
            Label2.Visible = True
            Label4.Visible = True

            TextBox1.Select()
        End If
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            TextBox2.Select()
        End If
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Enter Then
            OK_Button.Select()
        End If
    End Sub

    Private Sub PassWordInp_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed


        Dispose()

    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click
        ' Both boxes always share one masking state, so the first box's setting decides which way
        ' both are switched.
        If TextBox1.UseSystemPasswordChar Then
            TextBox1.UseSystemPasswordChar = False
            TextBox2.UseSystemPasswordChar = False
            TextBox1.Select()
            Exit Sub
        Else
            TextBox1.UseSystemPasswordChar = True
            TextBox2.UseSystemPasswordChar = True
            TextBox1.Select()
        End If

    End Sub

    ''' <summary>
    ''' Label5 is shown only while the pointer is over Label4.
    ''' </summary>
    Private Sub Label4_MouseEnter(sender As Object, e As EventArgs) Handles Label4.MouseEnter
        Label5.Visible = True
    End Sub

    Private Sub Label4_MouseLeave(sender As Object, e As EventArgs) Handles Label4.MouseLeave
        Label5.Visible = False
    End Sub
End Class

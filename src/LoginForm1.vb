''' <summary>
''' Checks a root password. OK closes only this form when the typed text equals Main.GetRootPass(),
''' and otherwise shows an error and stays open. Cancel closes this form and then Main.
''' </summary>
Public Class LoginForm1

    Private Sub LoginForm1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Main.ico
        Pass.PasswordChar = "*"
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        If Pass.Text = Main.GetRootPass() Then
            Me.Close()
        Else
            MessageBox.Show("Incorrect root pass.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
        Main.Close()
    End Sub
End Class

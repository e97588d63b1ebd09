''' <summary>
''' Player-name form: OK gives the typed name to Form1's TextBox_Nome; OK, Cancel or closing the
''' window shows Form1 again.
''' </summary>
Public Class LoginForm1
    Inherits Form

    Friend WithEvents UsernameTextBox As New TextBox With {.Location = New Point(12, 12), .Size = New Size(200, 20)}
    Friend WithEvents OK As New Button With {.Text = "OK", .Location = New Point(12, 44)}
    Friend WithEvents Cancel As New Button With {.Text = "Cancel", .Location = New Point(137, 44)}

    Sub New()
        Text = "Nome_Giocatore"
        ClientSize = New Size(224, 80)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        Controls.AddRange({UsernameTextBox, OK, Cancel})
        AcceptButton = OK
        CancelButton = Cancel
    End Sub

    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
        Form1.TextBox_Nome.Text = UsernameTextBox.Text
        Close()
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Close()
    End Sub

    Private Sub LoginForm1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Form1.Show()
    End Sub

End Class

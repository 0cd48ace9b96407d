''' <summary>
''' Asks for the server's address (with its scheme, e.g. https://rmm.example.com) and the user's
''' name and password for its web service. Cancel quits the installer.
''' </summary>
Public Class frmLogIn1
    Inherits Form

    Friend WithEvents txtServer As New TextBox
    Friend WithEvents txtUserName As New TextBox
    Friend WithEvents txtPassword As New TextBox With {.UseSystemPasswordChar = True}
    Friend WithEvents btnOK As New Button With {.Text = "Log In", .DialogResult = DialogResult.OK}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = "EvvaDor - Log In"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(400, 170)
        AcceptButton = btnOK
        CancelButton = btnCancel
        Dim y As Integer = 15
        For Each row In {Tuple.Create("Server:", txtServer), Tuple.Create("User name:", txtUserName), Tuple.Create("Password:", txtPassword)}
            Controls.Add(New Label With {.Text = row.Item1, .Location = New Point(15, y + 3), .AutoSize = True})
            row.Item2.SetBounds(110, y, 270, 22)
            Controls.Add(row.Item2)
            y += 35
        Next
        btnOK.SetBounds(200, 125, 85, 28)
        btnCancel.SetBounds(295, 125, 85, 28)
        Controls.AddRange({btnOK, btnCancel})
    End Sub
End Class

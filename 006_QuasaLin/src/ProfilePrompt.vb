''' <summary>
''' Asks where a profile is applied. iResponse is read after the dialog hides: 0 cancel (or the
''' window closed), 1 this location, 2 this client, 3 all agents.
''' </summary>
Public Class ProfilePrompt
    Inherits Form

    Public iResponse As Integer = 0
    Friend WithEvents RadioLocation As New RadioButton With {.Text = "This location", .Checked = True}
    Friend WithEvents RadioClient As New RadioButton With {.Text = "Every location of this client"}
    Friend WithEvents RadioAll As New RadioButton With {.Text = "All agents"}
    Friend WithEvents ButtonApply As New Button With {.Text = "Apply"}
    Friend WithEvents ButtonCancel As New Button With {.Text = "Cancel"}

    Public Sub New(profileName As String)
        Text = "BriteRen Profile Assignment"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(380, 200)
        Dim caption As New Label With {.Text = "Apply the profile '" & profileName & "' to:", .AutoSize = True, .Location = New Point(20, 15)}
        RadioLocation.SetBounds(30, 45, 300, 22)
        RadioClient.SetBounds(30, 75, 300, 22)
        RadioAll.SetBounds(30, 105, 300, 22)
        ButtonApply.SetBounds(180, 150, 80, 28)
        ButtonCancel.SetBounds(270, 150, 80, 28)
        Controls.AddRange({caption, RadioLocation, RadioClient, RadioAll, ButtonApply, ButtonCancel})
    End Sub

    Private Sub ButtonApply_Click(sender As Object, e As EventArgs) Handles ButtonApply.Click
        iResponse = If(RadioLocation.Checked, 1, If(RadioClient.Checked, 2, 3))
        Hide()
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        iResponse = 0
        Hide()
    End Sub
End Class

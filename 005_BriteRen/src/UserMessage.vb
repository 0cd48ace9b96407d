''' <summary>The message that TrayUserMessage shows the user (e.g. that the computer is isolated).</summary>
Public Class UserMessage
    Inherits Form

    Public Shared TitleMessage As String
    Public Shared BodyMessage As String
    Friend LabelBody As New Label With {.Location = New Point(20, 20), .Size = New Size(420, 120)}
    Friend WithEvents ButtonOk As New Button With {.Text = "OK"}

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        TopMost = True
        ClientSize = New Size(460, 200)
        ButtonOk.SetBounds(360, 155, 80, 28)
        Controls.AddRange({LabelBody, ButtonOk})
    End Sub

    Private Sub UserMessage_Load(sender As Object, e As EventArgs) Handles Me.Load
        Text = TitleMessage
        LabelBody.Text = BodyMessage
    End Sub

    Private Sub ButtonOk_Click(sender As Object, e As EventArgs) Handles ButtonOk.Click
        Close()
    End Sub
End Class

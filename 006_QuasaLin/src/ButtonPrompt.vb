''' <summary>
''' Confirms an emergency button of the computer screen. iResponse is read after the dialog
''' closes: 0 cancel, 1 confirmed; for Annihilate, whose wipe modes are shown, AnnihilateReConfirm
''' asks for the user's name and sets 2 quick, 3 secure or 4 encrypted.
''' </summary>
Public Class ButtonPrompt
    Inherits Form

    Public iResponse As Integer = 0
    Private ReadOnly strUser As String
    Friend WithEvents RadioQuick As New RadioButton With {.Text = "Quick wipe", .Checked = True}
    Friend WithEvents RadioSecure As New RadioButton With {.Text = "Secure wipe"}
    Friend WithEvents RadioEncrypted As New RadioButton With {.Text = "Encrypt the user's files"}
    Friend WithEvents ButtonContinue As New Button With {.Text = "Continue"}
    Friend WithEvents ButtonCancel As New Button With {.Text = "Cancel"}

    ''' <summary>With a user name the wipe modes show, and Continue asks AnnihilateReConfirm.</summary>
    Public Sub New(message As String, Optional userName As String = Nothing)
        strUser = userName
        Text = "BriteRen Button Confirmation"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(420, 210)
        Dim caption As New Label With {.Text = message, .Location = New Point(20, 15), .Size = New Size(380, 40)}
        RadioQuick.SetBounds(30, 60, 300, 22)
        RadioSecure.SetBounds(30, 88, 300, 22)
        RadioEncrypted.SetBounds(30, 116, 300, 22)
        For Each r In {RadioQuick, RadioSecure, RadioEncrypted}
            r.Visible = userName IsNot Nothing
        Next
        ButtonContinue.SetBounds(220, 165, 85, 28)
        ButtonCancel.SetBounds(315, 165, 85, 28)
        Controls.AddRange({caption, RadioQuick, RadioSecure, RadioEncrypted, ButtonContinue, ButtonCancel})
    End Sub

    Private Sub ButtonContinue_Click(sender As Object, e As EventArgs) Handles ButtonContinue.Click
        If strUser Is Nothing Then
            iResponse = 1
            Close()
        Else
            Dim reConfirm As New AnnihilateReConfirm(strUser, Me)
            reConfirm.ShowDialog(Me)
        End If
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        iResponse = 0
        Close()
    End Sub
End Class

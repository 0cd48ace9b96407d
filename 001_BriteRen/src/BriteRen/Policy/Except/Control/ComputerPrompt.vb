Imports System.Windows.Forms

Namespace BriteRen.Policy.Except.Control
''' <summary>
''' The perm or temp prompt that ComputerPolicyException shows when the policy has a date.
''' iResponse is read after the dialog hides: 0 cancel, 1 permanent exception, otherwise the
''' minutes of a temporary exception (5 to 60).
''' </summary>
Public Class ComputerPrompt
    Inherits Form

    Public iResponse As Integer = 0
    Public PolicyName As String
    Friend WithEvents RadioPermanent As New RadioButton
    Friend WithEvents RadioTemporary As New RadioButton
    Friend WithEvents TrackBar1 As New TrackBar
    Friend WithEvents TextDescription As New Label
    Friend WithEvents ButtonSave As New Button
    Friend WithEvents ButtonCancel As New Button

    Sub New(policyName As String)
        Me.PolicyName = policyName
        Text = "BriteRen Exception Prompt"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Drawing.Size(480, 230)
        RadioPermanent.SetBounds(30, 30, 200, 20)
        RadioPermanent.Text = "Create a permanent exception."
        RadioPermanent.Checked = True
        RadioTemporary.SetBounds(30, 70, 200, 20)
        RadioTemporary.Text = "Create a temporary exception."
        TrackBar1.SetBounds(30, 110, 190, 45)
        TrackBar1.Minimum = 5
        TrackBar1.Maximum = 60
        TrackBar1.TickFrequency = 5
        TrackBar1.Visible = False
        TextDescription.SetBounds(240, 30, 220, 120)
        ButtonSave.SetBounds(280, 180, 80, 28)
        ButtonSave.Text = "Save"
        ButtonCancel.SetBounds(370, 180, 80, 28)
        ButtonCancel.Text = "Cancel"
        Controls.AddRange({RadioPermanent, RadioTemporary, TrackBar1, TextDescription, ButtonSave, ButtonCancel})
        updateMessage(Nothing, EventArgs.Empty)
    End Sub

    Private Sub updateMessage(sender As Object, e As EventArgs) Handles RadioPermanent.CheckedChanged, TrackBar1.ValueChanged
        TrackBar1.Visible = RadioTemporary.Checked
        If RadioPermanent.Checked Then
            TextDescription.Text = "On save, this computer will be excepted from the '" & PolicyName & "' policy."
        Else
            TextDescription.Text = "On save, this computer will be excepted from the '" & PolicyName & "' policy for " & TrackBar1.Value & " minutes."
        End If
    End Sub

    Private Sub ButtonSave_Click(sender As Object, e As EventArgs) Handles ButtonSave.Click
        iResponse = If(RadioPermanent.Checked, 1, TrackBar1.Value)
        Me.Hide()
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        iResponse = 0
        Me.Hide()
    End Sub
End Class
End Namespace

''' <summary>
''' Confirmation dialog that makes the user retype their user name before handing a choice back to
''' the ButtonPrompt form through its iResponse field and closing both forms. Cancel sets 0. A
''' matching name sets 1 when the radio options are hidden, or 2, 3 or 4 from the checked radio. A
''' mismatch shows a warning and leaves both forms open.
''' </summary>
Public Class AnnihilateReConfirm
    Private _sourceForm As ButtonPrompt
    Private strUser As String

    Public Sub New(ByVal UserName As String, ByRef originForm As ButtonPrompt)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _sourceForm = originForm
        Me.Focus()
        Me.TopMost = True
        Me.StartPosition = FormStartPosition.CenterScreen
        strUser = UserName
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        _sourceForm.iResponse = 0
        _sourceForm.Close()
        Me.Close()
    End Sub

    Private Sub btnContinue_Click(sender As Object, e As EventArgs) Handles btnContinue.Click
        If strUser = txtUser.Text Then
            ' If no radio is checked, iResponse keeps whatever value it already had.
            If _sourceForm.RadioQuick.Visible = True Then
                If _sourceForm.RadioQuick.Checked = True Then
                    _sourceForm.iResponse = 2
                End If
                If _sourceForm.RadioSecure.Checked = True Then
                    _sourceForm.iResponse = 3
                End If
                If _sourceForm.RadioEncrypted.Checked = True Then
                    _sourceForm.iResponse = 4
                End If
            Else
                _sourceForm.iResponse = 1
            End If
            _sourceForm.Close()
            Me.Close()
        Else
            MessageBox.Show("Please enter your Automate User Name.", "Attention!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
End Class

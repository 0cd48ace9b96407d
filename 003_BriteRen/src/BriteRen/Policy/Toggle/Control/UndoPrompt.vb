' Shows a prompt where the user either removes or undoes a policy, or chooses a timed temporary
' exception, and reports that choice through iResponse. The constructor builds two message
' templates and swaps them when a temporary block is already active. The radio button and track
' bar handlers then show the matching message. Save encodes the choice as a number and hides the
' form, so the caller reads iResponse afterwards.
Option Explicit On
Option Strict On
Imports System.Windows.Forms

Namespace BriteRen.Policy.Toggle.Control
Public Class UndoPrompt
    ''' <summary>
    ''' Set by the buttons: 0 on cancel, 1 for a full undo, -1 for policy removal while a temporary
    ''' block is active, otherwise the track bar value.
    ''' </summary>
    Public iResponse As Integer = 0
    Public PolicyName As String
    Public msgExcept As String
    Public msgTempExcept As String
    Public TempBlockIsActive As Boolean = False

    Sub New(passedName As String, stateMisaligned As Boolean, UndoPromptDisplay As String, PolicyInTempBlock As Boolean)
        Try
            InitializeComponent()
            PolicyName = passedName
            TempBlockIsActive = PolicyInTempBlock
            ''' Initialize standard messages
            msgExcept = "On save, the '" & PolicyName & "' policy will be removed from the location and an UNDO command will immediately be issued to all computers within the location."
            ' The <TD> placeholder is replaced with the track bar value in update_Temp_Message.
            msgTempExcept = "On save, this location will be Undone and given a temporary exception from the '" & PolicyName & "' policy for <TD> minutes."
            ''' Update form if there is an active temp
            If PolicyInTempBlock = True Then
                msgExcept = "On save, the '" & PolicyName & "' policy will be removed from the location."
                msgTempExcept = "On save, the temporary exception from the '" & PolicyName & "' policy will be removed and the policy will be re-enabled."
                RadioButton1.Text = "Remove the policy."
                RadioButton2.Text = "Remove temporary suspension."
            End If
            ''' Update messages based on the state of the policy
            If stateMisaligned = True Then
                RadioButton1.Text = "Undo the policy"
            End If
            TextDescription.Text = UndoPromptDisplay
            TextDescription.Text = msgExcept
        Catch ex As Exception
        End Try
    End Sub
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        Try
            ' With a temporary block active, the second option only removes the suspension, so the
            ' duration controls keep their visibility.
            If TempBlockIsActive = False Then
                TrackBar1.Visible = RadioButton2.Checked
                TrackbarCaption.Visible = RadioButton2.Checked
            End If
            If RadioButton1.Checked = True Then
                TextDescription.Text = msgExcept
            Else
                update_Temp_Message(sender, e)
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub update_Temp_Message(sender As Object, e As EventArgs) Handles TrackBar1.ValueChanged
        Try
            ' With a track bar value of 30 the text reads "...for 30 minutes."; the
            ' temporary-block template has no placeholder and passes through unchanged.
            Dim timeDisplayMessage As String = msgTempExcept.Replace("<TD>", TrackBar1.Value.ToString)
            TextDescription.Text = timeDisplayMessage
        Catch ex As Exception
        End Try
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        'Save
        Try
            If RadioButton1.Checked = True Then
                ''' Set to Full Undo
                If TempBlockIsActive = False Then
                    iResponse = 1
                Else
                    iResponse = -1
                End If

            Else
                ' The chosen duration itself becomes the response, for example 30.
                iResponse = TrackBar1.Value
            End If
            Me.Hide()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            ' Cancel leaves 0 for the caller.
            iResponse = 0
            Me.Hide()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub UndoPrompt_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            PolicyName = Nothing
            iResponse = Nothing
            msgExcept = Nothing
            msgTempExcept = Nothing
            TempBlockIsActive = Nothing

            GC.SuppressFinalize(Me)


        Catch ex As Exception
        End Try
    End Sub
End Class
End Namespace

' Keeps several policy switch controls on a location settings screen in step with their
' checkboxes, text boxes and a file dialog. Each setting's state is held as a short string in the
' switch control's associatedText1. When a switch changes, its handler rebuilds the widgets from
' the stored PolicyExtraData1 if there is one, and otherwise from the current associatedText1.
' Editing a widget then fires a change handler that writes the string back and calls
' SetSaveButtonCondition1. Setting a checkbox or text box from code also fires those change
' handlers, so a restore pass and a re-encode pass often run back to back. Most handlers catch
' exceptions, log them with LogEvent and report them through SerialKeyHelpers.PhoneErrorHome.
Imports LabTech.Interfaces
Imports System.IO

Partial Public Class ucLocationScreen
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Reads PolicyControl30.associatedText1 as a positional flag string and copies it onto
    ''' CheckBox30a through CheckBox30s, one character per box in alphabetical order.
    ''' </summary>
    Public Sub updateSocialDisplay()
        Try
            Dim socialFilerConfig As String
            socialFilerConfig = PolicyControl30.associatedText1
            ' Only a string of exactly 19 characters is applied; any other length leaves every box
            ' as it was. For example, "1000000000000000001" checks 30a and 30s and clears the
            ' other seventeen.
            If socialFilerConfig.Length = 19 Then
                ' The one-character substring is compared with the number 1 through implicit
                ' conversion, so "1" checks the box and "0" clears it. A character that does not
                ' convert to a number raises an exception, which is handled in the Catch below.
                If socialFilerConfig.Substring(0, 1) = 1 Then
                    CheckBox30a.Checked = True
                Else
                    CheckBox30a.Checked = False
                End If

                If socialFilerConfig.Substring(1, 1) = 1 Then
                    CheckBox30b.Checked = True
                Else
                    CheckBox30b.Checked = False
                End If

                If socialFilerConfig.Substring(2, 1) = 1 Then
                    CheckBox30c.Checked = True
                Else
                    CheckBox30c.Checked = False
                End If

                If socialFilerConfig.Substring(3, 1) = 1 Then
                    CheckBox30d.Checked = True
                Else
                    CheckBox30d.Checked = False
                End If

                If socialFilerConfig.Substring(4, 1) = 1 Then
                    CheckBox30e.Checked = True
                Else
                    CheckBox30e.Checked = False
                End If

                If socialFilerConfig.Substring(5, 1) = 1 Then
                    CheckBox30f.Checked = True
                Else
                    CheckBox30f.Checked = False
                End If

                If socialFilerConfig.Substring(6, 1) = 1 Then
                    CheckBox30g.Checked = True
                Else
                    CheckBox30g.Checked = False
                End If

                If socialFilerConfig.Substring(7, 1) = 1 Then
                    CheckBox30h.Checked = True
                Else
                    CheckBox30h.Checked = False
                End If


                If socialFilerConfig.Substring(8, 1) = 1 Then
                    CheckBox30i.Checked = True
                Else
                    CheckBox30i.Checked = False
                End If

                If socialFilerConfig.Substring(9, 1) = 1 Then
                    CheckBox30j.Checked = True
                Else
                    CheckBox30j.Checked = False
                End If

                If socialFilerConfig.Substring(10, 1) = 1 Then
                    CheckBox30k.Checked = True
                Else
                    CheckBox30k.Checked = False
                End If

                If socialFilerConfig.Substring(11, 1) = 1 Then
                    CheckBox30l.Checked = True
                Else
                    CheckBox30l.Checked = False
                End If

                If socialFilerConfig.Substring(12, 1) = 1 Then
                    CheckBox30m.Checked = True
                Else
                    CheckBox30m.Checked = False
                End If

                If socialFilerConfig.Substring(13, 1) = 1 Then
                    CheckBox30n.Checked = True
                Else
                    CheckBox30n.Checked = False
                End If


                If socialFilerConfig.Substring(14, 1) = 1 Then
                    CheckBox30o.Checked = True
                Else
                    CheckBox30o.Checked = False
                End If


                If socialFilerConfig.Substring(15, 1) = 1 Then
                    CheckBox30p.Checked = True
                Else
                    CheckBox30p.Checked = False
                End If

                If socialFilerConfig.Substring(16, 1) = 1 Then
                    CheckBox30q.Checked = True
                Else
                    CheckBox30q.Checked = False
                End If


                If socialFilerConfig.Substring(17, 1) = 1 Then
                    CheckBox30r.Checked = True
                Else
                    CheckBox30r.Checked = False
                End If

                If socialFilerConfig.Substring(18, 1) = 1 Then
                    CheckBox30s.Checked = True
                Else
                    CheckBox30s.Checked = False
                End If
            End If
        Catch ex As Exception
            ' Logs the method signature, the base exception and its message. It then reports the
            ' error through PhoneErrorHome, using objHost and the method name prefixed with
            ' "ucLocationScreen.".
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim PEH As New SerialKeyHelpers()
            PEH.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets Enabled on all nineteen social checkboxes at once and leaves their checked state
    ''' unchanged.
    ''' </summary>
    Public Sub EnableSocialCheckboxes(ByVal desiredState As Boolean)
        Try
            CheckBox30a.Enabled = desiredState
            CheckBox30b.Enabled = desiredState
            CheckBox30c.Enabled = desiredState
            CheckBox30d.Enabled = desiredState
            CheckBox30e.Enabled = desiredState
            CheckBox30g.Enabled = desiredState
            CheckBox30f.Enabled = desiredState
            CheckBox30h.Enabled = desiredState
            CheckBox30i.Enabled = desiredState
            CheckBox30j.Enabled = desiredState
            CheckBox30k.Enabled = desiredState
            CheckBox30l.Enabled = desiredState
            CheckBox30m.Enabled = desiredState
            CheckBox30n.Enabled = desiredState
            CheckBox30o.Enabled = desiredState
            CheckBox30p.Enabled = desiredState
            CheckBox30q.Enabled = desiredState
            CheckBox30r.Enabled = desiredState
            CheckBox30s.Enabled = desiredState
        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim PEH As New SerialKeyHelpers()
            PEH.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets Checked on all nineteen social checkboxes at once. It does not write anything back to
    ''' PolicyControl30.associatedText1.
    ''' </summary>
    Public Sub CheckSocialCheckboxes(ByVal desiredState As Boolean)
        Try
            CheckBox30a.Checked = desiredState
            CheckBox30b.Checked = desiredState
            CheckBox30c.Checked = desiredState
            CheckBox30d.Checked = desiredState
            CheckBox30e.Checked = desiredState
            CheckBox30g.Checked = desiredState
            CheckBox30f.Checked = desiredState
            CheckBox30h.Checked = desiredState
            CheckBox30i.Checked = desiredState
            CheckBox30j.Checked = desiredState
            CheckBox30k.Checked = desiredState
            CheckBox30l.Checked = desiredState
            CheckBox30m.Checked = desiredState
            CheckBox30n.Checked = desiredState
            CheckBox30o.Checked = desiredState
            CheckBox30p.Checked = desiredState
            CheckBox30q.Checked = desiredState
            CheckBox30r.Checked = desiredState
            CheckBox30s.Checked = desiredState
        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim PEH As New SerialKeyHelpers()
            PEH.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the workstation firewall policy switch changes. It decides whether CheckBox31, the
    ''' "use a configuration file" option, should be checked, and normalises associatedText1 to
    ''' either "." or " using configuration: &lt;name&gt;".
    ''' </summary>
    Private Sub OnSwitch_PolicyEnableWksFirewall(ByVal sender As Object, ByVal e As System.EventArgs) Handles PolicyControl31.CurrentPolicyState
        Try
            ' sender is typed Object, so .checked is resolved by late binding on the switch
            ' control at run time.
            If sender.checked = True Then
                ' Uses Is Nothing as a reference test, so this branch only handles an unset value.
                ' An empty string falls through to the comparisons below.
                If PolicyControl31.associatedText1 Is Nothing Then
                    If PolicyControl31.PolicyExtraData1 Is Nothing Then
                        ' With neither a current nor a stored value, "." is used as the marker for
                        ' "switch on, no configuration file".
                        PolicyControl31.associatedText1 = "."
                        CheckBox31.Checked = False
                    ElseIf PolicyControl31.PolicyExtraData1 = "1" Or PolicyControl31.PolicyExtraData1 = "." Then
                        PolicyControl31.associatedText1 = "."
                        CheckBox31.Checked = False
                    Else
                        PolicyControl31.associatedText1 = " using configuration: " + PolicyControl31.PolicyExtraData1.ToString
                        ' If this changes the box from unchecked to checked, CheckBox31's
                        ' CheckedChanged handler runs and shows the file dialog.
                        CheckBox31.Checked = True
                    End If
                ElseIf PolicyControl31.associatedText1 = "1" Or PolicyControl31.associatedText1 = "." Then
                    ' A stored "1" is rewritten to "." so both fields use the same no-file marker.
                    If PolicyControl31.PolicyExtraData1 = "1" Then
                        PolicyControl31.PolicyExtraData1 = "."
                    End If
                    PolicyControl31.associatedText1 = "."
                    CheckBox31.Checked = False
                Else
                    ' The prefix check keeps the label from being prefixed twice when this handler
                    ' runs again on an already formatted value.
                    If Not PolicyControl31.associatedText1.StartsWith(" using configuration: ") Then
                        PolicyControl31.associatedText1 = " using configuration: " + PolicyControl31.associatedText1
                    End If
                    CheckBox31.Checked = True
                    PolicyControl31.PolicySaveClicked = True
                End If
            Else
                ' Turning the switch off clears the current value. PolicyExtraData1 is kept.
                PolicyControl31.associatedText1 = Nothing
            End If
            ' The configuration checkbox is only shown while the switch is on.
            CheckBox31.Visible = sender.checked
        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim PEH As New SerialKeyHelpers()
            PEH.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs whenever CheckBox31 changes, whether the user clicks it or code sets it. Checking it
    ''' asks for a configuration file; unchecking it resets the label to ".".
    ''' </summary>
    Public Sub OnChange_EnableWksFirewallConfig(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox31.CheckedChanged
        Try
            If CheckBox31.Checked = True Then
                ' Any dialog result other than Cancel is taken as a chosen file. Only the file
                ' name, without its folder, goes into the display text.
                If OpenFileDialog31.ShowDialog() <> DialogResult.Cancel Then
                    PolicyControl31.associatedText1 = " using configuration: " & Path.GetFileName(OpenFileDialog31.FileName)
                    ' CheckPathExists is the dialog's validation option, not a test of the chosen
                    ' file. The full path is stored in FirewallCfgFileWorkstation only when that
                    ' option is set.
                    If OpenFileDialog31.CheckPathExists = True Then
                        FirewallCfgFileWorkstation = OpenFileDialog31.FileName
                    End If
                Else
                    PolicyControl31.associatedText1 = "."
                    ' Unchecking the box here raises CheckedChanged again. That nested call takes
                    ' the Else branch, sets "." and calls SetSaveButtonCondition1 before this call
                    ' continues.
                    CheckBox31.Checked = False
                    FirewallCfgFileWorkstation = Nothing
                End If
            Else
                PolicyControl31.associatedText1 = "."
            End If

            ' Runs after every path through the handler so the save button reflects the new text.
            SetSaveButtonCondition1()
        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim PEH As New SerialKeyHelpers()
            PEH.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Runs when the logon message policy switch changes. Saved text has the form "title||body" and
    ''' is split into TextBox37a (title) and TextBox37b (body).
    ''' </summary>
    Public Sub OnSwitch_PolicyLogonMessage(ByVal sender As Object, ByVal e As System.EventArgs) Handles PolicyControl37.CurrentPolicyState
        Try
            If sender.checked = True Then
                If PolicyControl37.PolicyExtraData1 IsNot Nothing Then
                    ' In VB an empty string equals Nothing, so Case Nothing matches a stored "".
                    ' The switch is then turned back off and the handler returns before the text
                    ' boxes are enabled.
                    Select Case PolicyControl37.PolicyExtraData1
                        Case Nothing
                            sender.checked = False
                            Exit Sub
                        Case Else
                            Dim rawConfig As String = PolicyControl37.PolicyExtraData1
                            Dim strTitle As String = RawToLogonTitleAndMessage(rawConfig, "Title")
                            Dim strBody As String = RawToLogonTitleAndMessage(rawConfig, "Body")
                            ' Keeps the combined "title||body" form in associatedText1. Writing
                            ' the text boxes next raises TextChanged, which rebuilds the same
                            ' combined string.
                            PolicyControl37.associatedText1 = rawConfig
                            TextBox37a.Text = strTitle
                            TextBox37b.Text = strBody
                            PolicyControl37.PolicySaveClicked = True
                    End Select
                ElseIf PolicyControl37.associatedText1 <> Nothing Then
                    Dim rawConfig As String = PolicyControl37.associatedText1
                    Dim strTitle As String = RawToLogonTitleAndMessage(rawConfig, "Title")
                    Dim strBody As String = RawToLogonTitleAndMessage(rawConfig, "Body")
                    ' Holds the title and body apart for a moment. When the text box assignments
                    ' below change the text, OnChange_PolicyLogonMessage joins them back into
                    ' associatedText1 as "title||body".
                    PolicyControl37.associatedText1 = strTitle
                    PolicyControl37.associatedText2 = strBody
                    TextBox37a.Text = strTitle
                    TextBox37b.Text = strBody
                End If
            Else
                ' Turning the switch off clears both the current and the stored logon message.
                PolicyControl37.associatedText1 = Nothing
                PolicyControl37.PolicyExtraData1 = Nothing
            End If
            TextBox37a.Enabled = sender.checked
            TextBox37b.Enabled = sender.checked

        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim PEH As New SerialKeyHelpers()
            PEH.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Splits a "title||body" string at the first "||" and returns the part named by strTarget.
    ''' </summary>
    Public Function RawToLogonTitleAndMessage(ByVal strRaw As String, ByVal strTarget As String) As String
        Try
            ' With no "||", IndexOf returns -1 and Substring(0, -1) throws. The Catch then returns
            ' "".
            Dim rstrTitle As String = strRaw.Substring(0, strRaw.IndexOf("||"))  'overindexing occurs for this function
            ' Adds 2 to skip the separator. For "Hi||Welcome" the title is "Hi" and the body is
            ' "Welcome". A title that contains "||" is cut at its first occurrence.
            Dim rstrMessage As String = strRaw.Substring((strRaw.IndexOf("||")) + 2)

            If strTarget = "Title" Then
                Return rstrTitle
            ElseIf strTarget = "Body" Then
                Return rstrMessage
            Else
                ' Any target other than "Title" or "Body" returns an empty string.
                Return ""
            End If
        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim PEH As New SerialKeyHelpers()
            PEH.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod().ToString, ex.Message.ToString)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Shared by both logon text boxes. Any edit to either box rebuilds the combined value from
    ''' both.
    ''' </summary>
    Public Sub OnChange_PolicyLogonMessage(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox37a.TextChanged, TextBox37b.TextChanged
        Try
            If TextBox37a.Text IsNot Nothing And TextBox37b.Text IsNot Nothing Then
                ' For example, title "Notice" and body "Authorized use only" give
                ' "Notice||Authorized use only". That is the format RawToLogonTitleAndMessage
                ' splits.
                PolicyControl37.associatedText1 = TextBox37a.Text + "||" + TextBox37b.Text
            End If
            SetSaveButtonCondition1()
        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim PEH As New SerialKeyHelpers()
            PEH.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the event log clearing switch changes. Its value is "1" for the extra option off
    ''' and "2" for on, shown by CheckBox42a.
    ''' </summary>
    Public Sub OnChange_MonitorEventLogClearing(ByVal sender As Object, ByVal e As System.EventArgs) Handles PolicyControl42.CurrentPolicyState
        Try
            ' The option is only visible while the switch is on.
            CheckBox42a.Visible = sender.checked
            If sender.checked = True Then
                If PolicyControl42.PolicyExtraData1 IsNot Nothing Then
                    Dim EventLogConfig As String = PolicyControl42.PolicyExtraData1
                    ' Copies the stored value into the current one before setting the box. Setting
                    ' the box also fires CheckBox42a_CheckedChanged, which writes "1" or "2" back.
                    PolicyControl42.associatedText1 = EventLogConfig
                    If EventLogConfig = "1" Then CheckBox42a.Checked = False
                    If EventLogConfig = "2" Then CheckBox42a.Checked = True
                ElseIf PolicyControl42.associatedText1 <> Nothing Then
                    ' Only "2" changes the box. Any other non-empty value leaves CheckBox42a as it
                    ' was.
                    If PolicyControl42.associatedText1 = "2" Then CheckBox42a.Checked = True
                Else
                    ' Defaults to "1" (option off) when there is neither a stored nor a current
                    ' value.
                    PolicyControl42.associatedText1 = "1"
                End If
            Else
                PolicyControl42.associatedText1 = Nothing
            End If
        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim PEH As New SerialKeyHelpers()
            PEH.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Turns CheckBox42a's state into the policy code, unchecked to "1" and checked to "2". It runs
    ''' for user clicks and for code changes alike, and has no exception handling of its own.
    ''' </summary>
    Private Sub CheckBox42a_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox42a.CheckedChanged
        If CheckBox42a.Checked = False Then
            PolicyControl42.associatedText1 = "1"
        End If
        If CheckBox42a.Checked = True Then
            PolicyControl42.associatedText1 = "2"
        End If
        SetSaveButtonCondition1()
    End Sub

    ''' <summary>
    ''' Runs when the unencrypted disk alert switch changes. It turns a one-character code into the
    ''' states of CheckBox43a and CheckBox43b.
    ''' </summary>
    Public Sub OnChange_PolicyAlertOnUnencryptedDisk(ByVal sender As Object, ByVal e As System.EventArgs) Handles PolicyControl43.CurrentPolicyState
        Try
            If sender.checked = True Then
                If PolicyControl43.PolicyExtraData1 IsNot Nothing Then
                    Dim AlertOnUnencryptedDiskConfig As String = PolicyControl43.PolicyExtraData1
                    ' Code table: "1" means a off and b on, "2" both on, "3" both off, "4" a on
                    ' and b off. Any other value leaves both boxes unchanged.
                    If AlertOnUnencryptedDiskConfig = "1" Then
                        CheckBox43a.Checked = False
                        CheckBox43b.Checked = True
                    End If
                    If AlertOnUnencryptedDiskConfig = "2" Then
                        CheckBox43a.Checked = True
                        CheckBox43b.Checked = True
                    End If
                    If AlertOnUnencryptedDiskConfig = "3" Then
                        CheckBox43a.Checked = False
                        CheckBox43b.Checked = False
                    End If
                    If AlertOnUnencryptedDiskConfig = "4" Then
                        CheckBox43a.Checked = True
                        CheckBox43b.Checked = False
                    End If
                    ' Flags the policy control as saved after restoring from its stored
                    ' configuration.
                    PolicyControl43.PolicySaveClicked = True
                ElseIf PolicyControl43.associatedText1 <> Nothing Then
                    Dim AlertOnUnencryptedDiskConfig As String = PolicyControl43.associatedText1
                    ' Decodes the current value with the same table as the stored value above.
                    If PolicyControl43.associatedText1.ToString = "1" Then
                        CheckBox43a.Checked = False
                        CheckBox43b.Checked = True
                    End If
                    If PolicyControl43.associatedText1.ToString = "2" Then
                        CheckBox43a.Checked = True
                        CheckBox43b.Checked = True
                    End If
                    If PolicyControl43.associatedText1.ToString = "3" Then
                        CheckBox43a.Checked = False
                        CheckBox43b.Checked = False
                    End If
                    If PolicyControl43.associatedText1.ToString = "4" Then
                        CheckBox43a.Checked = True
                        CheckBox43b.Checked = False
                    End If
                Else
                    ' With neither value present, writes the default code "1" into
                    ' PolicyExtraData1. associatedText1 is left unset here.
                    PolicyControl43.PolicyExtraData1 = "1"
                End If
            Else
                ' Turning the switch off clears only the current value.
                PolicyControl43.associatedText1 = Nothing
            End If
            ' Both boxes are editable only while the switch is on.
            CheckBox43a.Enabled = sender.checked
            CheckBox43b.Enabled = sender.checked
        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim PEH As New SerialKeyHelpers()
            PEH.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by both boxes. It turns their two states into the code that the policy handler
    ''' decodes, so the two tables must stay the same.
    ''' </summary>
    Private Sub CheckBox43_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox43a.CheckedChanged, CheckBox43b.CheckedChanged
        Try
            ' Example: a checked and b unchecked gives "4". Both unchecked gives "3".
            If CheckBox43a.Checked = True Then
                If CheckBox43b.Checked = True Then
                    PolicyControl43.associatedText1 = "2"
                Else
                    PolicyControl43.associatedText1 = "4"
                End If
            Else
                If CheckBox43b.Checked = True Then
                    PolicyControl43.associatedText1 = "1"
                Else
                    PolicyControl43.associatedText1 = "3"
                End If
            End If
        Catch ex As Exception
            ' Only logs here, with no PhoneErrorHome report.
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
        ' Sits outside the Try, so the save button is updated even when encoding fails.
        SetSaveButtonCondition1()
    End Sub

End Class

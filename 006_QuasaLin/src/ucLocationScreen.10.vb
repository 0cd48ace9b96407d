' Drives the on-screen editor for one failed-logon policy: when its switch is turned on or off, it
' enables the dependent controls and restores their selections from stored data. As the user edits
' those controls, it rebuilds two descriptive strings on PolicyControl44. associatedText1 holds
' the threshold, such as "10 logon failures per hour", built from TrackBar44 and radios 44a, 44b
' and 44c. associatedText2 holds the response sentence, built either from radio 44d or 44e or from
' any mix of checkboxes 44a to 44c, and the handlers keep those two groups mutually exclusive.
' CheckBox44d is recorded only as a trailing space on associatedText2, so the restore code detects
' it by searching for ". ", and the edit handlers report exceptions through Logevent and
' SerialKeyHelpers.PhoneErrorHome instead of rethrowing.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Diagnostics
Imports BriteRen.Policy.Toggle.Control
Partial Public Class ucLocationScreen
    Inherits UserControl

    ''' <summary>
    ''' Runs when PolicyControl44 raises CurrentPolicyState. When the switch is on, the dependent
    ''' controls are filled from, in order of preference, PolicyExtraData1, then built-in defaults
    ''' when associatedText1 is Nothing, then associatedText1 itself; when it is off, everything is
    ''' cleared. Both stored forms are accepted: a compact code and the readable sentence.
    ''' </summary>
    Private Sub OnSwitch_PolicyDetectExcessiveLogons(sender As Object, e As EventArgs) Handles PolicyControl44.CurrentPolicyState
        Try
            ' The dependency check runs only when this policy is on while PolicyControl40 is off;
            ' the default description texts are set before the question is asked.
            If PolicyControl44.PolicyStateOnScreen = True And PolicyControl40.PolicyStateOnScreen = False And SupressDependencyAlerts = False Then
                PolicyControl44.associatedText1 = "10 logon failures per hour"
                PolicyControl44.associatedText2 = "generate an alert ticket."

                ' 6 is the value of DialogResult.Yes, so when the prompt is skipped (preview mode,
                ' or an undo in progress on PolicyControl40) the code proceeds as if the user
                ' agreed.
                Dim flag As Integer = 6
                If SupressDependencyAlerts = False And ProfilePreviewMode = False And PolicyControl40.IsInUndoProcess = False Then
                    ' MessageBox.Show returns a DialogResult, which is stored in the Integer flag
                    ' and compared with DialogResult.No below.
                    flag = MessageBox.Show("This policy has a dependency on 'Log All Logon and Logoff Events' which is not currently enabled.  Enabling this policy will also enable the prerequisite.  Would you like to continue?", "BriteRen Dependency Check", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                End If
                ' Declining sets this policy's ClickMe back to False and returns before any child
                ' control is enabled; the explanatory description is written only when
                ' PolicyMisaligned is False.
                If flag = DialogResult.No Then
                    PolicyControl44.ClickMe = False
                    If PolicyControl44.PolicyMisaligned = False Then
                        PolicyControl44.PolicyStateDescription = "This policy has a dependency on 'Log All Logon and Logoff Events' which is not currently enabled."
                    End If
                    Return
                Else
                    ' Agreeing sets the prerequisite's ClickMe to True and preselects the
                    ' alert-ticket response, matching the associatedText2 set above.
                    PolicyControl40.ClickMe = True
                    RadioButton44e.Checked = True
                End If
            End If
            ' sender is read late-bound, and its Checked value enables or disables every dependent
            ' control; this runs for both the on and the off case.
            RadioButton44a.Enabled = sender.checked
            RadioButton44b.Enabled = sender.checked
            RadioButton44c.Enabled = sender.checked
            RadioButton44d.Enabled = sender.checked
            RadioButton44e.Enabled = sender.checked
            GroupBox44a.Enabled = sender.checked
            GroupBox44b.Enabled = sender.checked
            CheckBox44a.Enabled = sender.checked
            CheckBox44b.Enabled = sender.checked
            CheckBox44c.Enabled = sender.checked
            CheckBox44d.Enabled = sender.checked
            TrackBar44.Enabled = sender.checked
            Label44.Enabled = sender.checked
            LinkLabel44a.Enabled = sender.checked
            If sender.checked = True Then
                ' Stored data takes priority over the in-memory text, and after restoring from it
                ' PolicySaveClicked is set to True.
                If PolicyControl44.PolicyExtraData1 IsNot Nothing Then
                    Dim selectedAction As String = PolicyControl44.PolicyExtraData1
                    ' Any value containing "per" is treated as the readable form; anything else is
                    ' treated as the compact code.
                    Dim ThisIsAnOldStyleEntry As Boolean = True
                    If selectedAction.Contains("per") = True Then
                        ThisIsAnOldStyleEntry = False
                    End If
                    If ThisIsAnOldStyleEntry = True Then
                        ' In the compact form the first character is the frequency code, the
                        ' second is the response code and the rest is the threshold count. For
                        ' example, "2512" selects per day (44b), the ticket radio (44e) and a
                        ' count of 12. Codes 4 to 6 repeat 1 to 3 and also tick CheckBox44d.
                        Dim frequencyCode As String = selectedAction.Substring(0, 1)
                        Dim actionCode As String = selectedAction.Substring(1, 1)
                        Dim countText As String = selectedAction.Substring(2, selectedAction.Length - 2)
                        If frequencyCode = "1" Then
                            RadioButton44a.Checked = True
                        End If
                        If frequencyCode = "2" Then
                            RadioButton44b.Checked = True
                        End If
                        If frequencyCode = "3" Then
                            RadioButton44c.Checked = True
                        End If
                        If frequencyCode = "4" Then
                            RadioButton44a.Checked = True
                            CheckBox44d.Checked = True
                        End If
                        If frequencyCode = "5" Then
                            RadioButton44b.Checked = True
                            CheckBox44d.Checked = True
                        End If
                        If frequencyCode = "6" Then
                            RadioButton44c.Checked = True
                            CheckBox44d.Checked = True
                        End If

                        ' Response codes map to the checkbox mixes written by
                        ' ExcessiveFailedLogonAction_ChangeB: 1 is the AV scan box, 2 the
                        ' isolation box, 3 both, 6 lockout, 7 lockout plus AV scan, 8 lockout plus
                        ' isolation and 9 all three; 4 and 5 pick the shutdown and ticket radios.
                        If actionCode = "1" Then
                            CheckBox44a.Checked = True
                        End If
                        If actionCode = "2" Then
                            CheckBox44b.Checked = True
                        End If
                        If actionCode = "3" Then
                            CheckBox44a.Checked = True
                            CheckBox44b.Checked = True
                        End If
                        If actionCode = "4" Then
                            RadioButton44d.Checked = True
                        End If
                        If actionCode = "5" Then
                            RadioButton44e.Checked = True
                        End If
                        If actionCode = "6" Then
                            CheckBox44c.Checked = True
                        End If
                        If actionCode = "7" Then
                            CheckBox44c.Checked = True
                            CheckBox44a.Checked = True
                        End If
                        If actionCode = "8" Then
                            CheckBox44c.Checked = True
                            CheckBox44b.Checked = True
                        End If
                        If actionCode = "9" Then
                            CheckBox44a.Checked = True
                            CheckBox44b.Checked = True
                            CheckBox44c.Checked = True
                        End If
                        ' countText is converted implicitly to the track bar's Integer Value;
                        ' non-numeric text or a count outside the bar's range throws and ends in
                        ' the Catch.
                        TrackBar44.Value = countText
                    Else
                        ' In the readable form, removing the fixed phrase leaves the count and
                        ' unit run together: "10 logon failures per hour" becomes "10hour".
                        ' Stripping the non-digits and parsing gives "10", and removing "10" from
                        ' "10hour" leaves "hour".
                        Dim strfound As String = selectedAction.Replace(" logon failures per ", "")
                        ' If no digit remains, Integer.Parse throws and the handler ends in the
                        ' Catch.
                        Dim FailureCount As String = CStr(Integer.Parse(System.Text.RegularExpressions.Regex.Replace(strfound, "[^\d]", "")))
                        Dim FailureFrequency As String = strfound.Replace(FailureCount, "")
                        ' A unit other than hour, day or week leaves all three frequency radios as
                        ' they were.
                        If FailureFrequency = "hour" Then
                            RadioButton44a.Checked = True
                        End If
                        If FailureFrequency = "day" Then
                            RadioButton44b.Checked = True
                        End If
                        If FailureFrequency = "week" Then
                            RadioButton44c.Checked = True
                        End If
                        ' Response flags are found by keyword, so several can be set at once. In
                        ' sentences built by the handlers below, ". " appears only when the
                        ' trailing-space marker for CheckBox44d was added.
                        If PolicyControl44.PolicyExtraData2 IsNot Nothing Then
                            If PolicyControl44.PolicyExtraData2.Contains("AV scan") = True Then
                                CheckBox44a.Checked = True
                            End If
                            If PolicyControl44.PolicyExtraData2.Contains("Isolation") = True OrElse PolicyControl44.PolicyExtraData2.Contains("Isolate") = True Then
                                CheckBox44b.Checked = True
                            End If
                            If PolicyControl44.PolicyExtraData2.Contains("Lockout") = True Then
                                CheckBox44c.Checked = True
                            End If
                            If PolicyControl44.PolicyExtraData2.Contains("shutdown") = True Then
                                RadioButton44d.Checked = True
                            End If
                            If PolicyControl44.PolicyExtraData2.Contains("ticket") = True Then
                                RadioButton44e.Checked = True
                            End If
                            If PolicyControl44.PolicyExtraData2.Contains(". ") = True Then
                                CheckBox44d.Checked = True
                            End If

                        Else
                            ' Without stored response text, the ticket response is the default,
                            ' and associatedText2 is set to match it.
                            RadioButton44e.Checked = True
                            PolicyControl44.associatedText2 = "generate an alert ticket."
                        End If
                        TrackBar44.Value = FailureCount
                    End If
                    PolicyControl44.PolicySaveClicked = True

                ElseIf PolicyControl44.associatedText1 = Nothing Then

                    ' Stepping through 3 makes TrackBar44 raise ValueChanged ending at 10 even if
                    ' it already held 10, so Change_ExcessiveFailedFrequency runs for the value
                    ' 10.
                    TrackBar44.Value = 3
                    TrackBar44.Value = 10
                    ' The defaults are 10 failures per hour with the alert-ticket response;
                    ' checking these radios fires the handlers below, which write associatedText1
                    ' and associatedText2.
                    RadioButton44a.Checked = True
                    RadioButton44b.Checked = False
                    RadioButton44c.Checked = False

                    CheckBox44a.Checked = False
                    CheckBox44b.Checked = False
                    CheckBox44c.Checked = False
                    RadioButton44d.Checked = False
                    RadioButton44e.Checked = True

                Else
                    ' With no stored data, the current associatedText1 is re-parsed using the same
                    ' two formats, and response keywords are read from associatedText2 instead of
                    ' PolicyExtraData2.
                    Dim selectedAction As String = PolicyControl44.associatedText1
                    Dim ThisIsAnOldStyleEntry As Boolean = True
                    If selectedAction.Contains("per") = True Then
                        ThisIsAnOldStyleEntry = False
                    End If
                    If ThisIsAnOldStyleEntry = True Then
                        Dim frequencyCode As String = selectedAction.Substring(0, 1)
                        Dim actionCode As String = selectedAction.Substring(1, 1)
                        Dim countText As String = selectedAction.Substring(2, selectedAction.Length - 2)
                        If frequencyCode = "1" Then
                            RadioButton44a.Checked = True
                        End If
                        If frequencyCode = "2" Then
                            RadioButton44b.Checked = True
                        End If
                        If frequencyCode = "3" Then
                            RadioButton44c.Checked = True
                        End If
                        If frequencyCode = "4" Then
                            RadioButton44a.Checked = True
                            CheckBox44d.Checked = True
                        End If
                        If frequencyCode = "5" Then
                            RadioButton44b.Checked = True
                            CheckBox44d.Checked = True
                        End If
                        If frequencyCode = "6" Then
                            RadioButton44c.Checked = True
                            CheckBox44d.Checked = True
                        End If

                        If actionCode = "1" Then
                            CheckBox44a.Checked = True
                        End If
                        If actionCode = "2" Then
                            CheckBox44b.Checked = True
                        End If
                        If actionCode = "3" Then
                            CheckBox44a.Checked = True
                            CheckBox44b.Checked = True
                        End If
                        If actionCode = "4" Then
                            RadioButton44d.Checked = True
                        End If
                        If actionCode = "5" Then
                            RadioButton44e.Checked = True
                        End If
                        If actionCode = "6" Then
                            CheckBox44c.Checked = True
                        End If
                        If actionCode = "7" Then
                            CheckBox44c.Checked = True
                            CheckBox44a.Checked = True
                        End If
                        If actionCode = "8" Then
                            CheckBox44c.Checked = True
                            CheckBox44b.Checked = True
                        End If
                        If actionCode = "9" Then
                            CheckBox44c.Checked = True
                            CheckBox44a.Checked = True
                            CheckBox44b.Checked = True
                        End If
                        ' This uses the same implicit conversion and range rule as the stored-data
                        ' branch.
                        TrackBar44.Value = countText
                    Else
                        Dim strfound As String = selectedAction.Replace(" logon failures per ", "")
                        Dim FailureCount As String = CStr(Integer.Parse(System.Text.RegularExpressions.Regex.Replace(strfound, "[^\d]", "")))
                        Dim FailureFrequency As String = strfound.Replace(FailureCount, "")
                        If FailureFrequency = "hour" Then
                            RadioButton44a.Checked = True
                        End If
                        If FailureFrequency = "day" Then
                            RadioButton44b.Checked = True
                        End If
                        If FailureFrequency = "week" Then
                            RadioButton44c.Checked = True
                        End If
                        ' Keyword matching works as above, but against the in-memory response
                        ' sentence.
                        If PolicyControl44.associatedText2 IsNot Nothing Then
                            If PolicyControl44.associatedText2.Contains("AV scan") = True Then
                                CheckBox44a.Checked = True
                            End If
                            If PolicyControl44.associatedText2.Contains("Isolation") = True OrElse PolicyControl44.associatedText2.Contains("Isolate") = True Then
                                CheckBox44b.Checked = True
                            End If
                            If PolicyControl44.associatedText2.Contains("Lockout") = True Then
                                CheckBox44c.Checked = True
                            End If
                            If PolicyControl44.associatedText2.Contains("shutdown") = True Then
                                RadioButton44d.Checked = True
                            End If
                            If PolicyControl44.associatedText2.Contains("ticket") = True Then
                                RadioButton44e.Checked = True
                            End If
                            If PolicyControl44.associatedText2.Contains(". ") = True Then
                                CheckBox44d.Checked = True
                            End If
                        Else
                            ' This keeps associatedText2 consistent with the ticket radio when no
                            ' response sentence exists yet.
                            RadioButton44e.Checked = True
                            PolicyControl44.associatedText2 = "generate an alert ticket."
                        End If
                        TrackBar44.Value = FailureCount
                    End If
                End If
            Else

                ' When the switch is off, clearing the controls fires their CheckedChanged
                ' handlers, which can rewrite the texts; for example,
                ' ExcessiveFailedLogonAction_ChangeB rechecks RadioButton44e when the last
                ' checkbox clears while no response radio is on.
                RadioButton44b.Checked = False
                RadioButton44c.Checked = False
                RadioButton44a.Checked = False

                CheckBox44a.Checked = False
                CheckBox44b.Checked = False
                CheckBox44c.Checked = False
                RadioButton44d.Checked = False
                RadioButton44e.Checked = False
                CheckBox44d.Checked = False

                ' These Nothing assignments come last so they replace whatever the handlers fired
                ' by the clears above have written.
                PolicyControl44.associatedText1 = Nothing
                PolicyControl44.associatedText2 = Nothing
            End If
        Catch ex As Exception

            ' The error is reported with the qualified method name and message, and the log line
            ' also carries PolicyExtraData1, the stored value that the restore code parses.
            Dim mySerialKeyHelpers As New SerialKeyHelpers
            mySerialKeyHelpers.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message + vbCrLf + "EDFSave: " + Convert.ToString(PolicyControl44.PolicyExtraData1))
        End Try
    End Sub

    ''' <summary>
    ''' Encodes CheckBox44d by appending or removing one trailing space on associatedText2, the
    ''' marker that the restore code finds as ". ". For example, "run Lockout." becomes "run
    ''' Lockout. " and back again.
    ''' </summary>
    Private Sub Change_LogonTypes(sender As Object, e As EventArgs) Handles CheckBox44d.CheckedChanged
        Try

            Dim storedresult As String = PolicyControl44.associatedText2
            If CheckBox44d.Checked = True Then
                PolicyControl44.associatedText2 = storedresult + " "
            Else
                ' Unchecking removes exactly the last character, so it depends on the space added
                ' when the box was checked; if associatedText2 is Nothing or empty, this throws
                ' into the Catch.
                PolicyControl44.associatedText2 = storedresult.Substring(0, storedresult.Length - 1)
            End If

            ' Each edit handler ends by calling SetSaveButtonCondition1 so the save button
            ' reflects the new text.
            SetSaveButtonCondition1()


        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim mySerialKeyHelpers As New SerialKeyHelpers
            mySerialKeyHelpers.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the threshold sentence from the track bar count and the checked frequency radio.
    ''' For example, 25 with 44b gives "25 logon failures per day", the form the restore code parses
    ''' back. If no frequency radio is checked, associatedText1 is left unchanged.
    ''' </summary>
    Private Sub Change_ExcessiveFailedFrequency(sender As Object, e As EventArgs) Handles RadioButton44a.CheckedChanged, RadioButton44b.CheckedChanged, RadioButton44c.CheckedChanged, TrackBar44.ValueChanged
        Try
            If RadioButton44a.Checked = True Then
                PolicyControl44.associatedText1 = TrackBar44.Value.ToString + " logon failures per hour"

            End If
            If RadioButton44b.Checked = True Then
                PolicyControl44.associatedText1 = TrackBar44.Value.ToString + " logon failures per day"

            End If
            If RadioButton44c.Checked = True Then
                PolicyControl44.associatedText1 = TrackBar44.Value.ToString + " logon failures per week"

            End If
            SetSaveButtonCondition1()

        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim mySerialKeyHelpers As New SerialKeyHelpers
            mySerialKeyHelpers.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles the two single-choice responses. Selecting shutdown or ticket clears every
    ''' combinable checkbox; those clears fire ExcessiveFailedLogonAction_ChangeB, which finds
    ''' nothing ticked and a radio on, so it does nothing.
    ''' </summary>
    Private Sub ExcessiveFailedLogonAction_ChangeA(sender As Object, e As EventArgs) Handles RadioButton44d.CheckedChanged, RadioButton44e.CheckedChanged
        Try

            ' CheckedChanged also fires on uncheck; when neither radio ends up checked,
            ' associatedText2 is left alone.
            If RadioButton44d.Checked = True Then

                CheckBox44a.Checked = False
                CheckBox44b.Checked = False
                CheckBox44c.Checked = False

                RadioButton44d.Checked = True
                ' The trailing space mirrors CheckBox44d so that the marker survives a change of
                ' response.
                If CheckBox44d.Checked = False Then
                    PolicyControl44.associatedText2 = "immediately shutdown."
                End If
                If CheckBox44d.Checked = True Then
                    PolicyControl44.associatedText2 = "immediately shutdown. "
                End If
                SetSaveButtonCondition1()
            ElseIf RadioButton44e.Checked = True Then

                CheckBox44a.Checked = False
                CheckBox44b.Checked = False
                CheckBox44c.Checked = False

                If CheckBox44d.Checked = False Then
                    PolicyControl44.associatedText2 = "generate an alert ticket."
                End If
                If CheckBox44d.Checked = True Then
                    PolicyControl44.associatedText2 = "generate an alert ticket. "
                End If
                SetSaveButtonCondition1()
            End If
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim mySerialKeyHelpers As New SerialKeyHelpers
            mySerialKeyHelpers.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles the combinable responses. Any ticked box turns both single-choice radios off, and
    ''' their handler then sees neither checked and writes nothing. The sentence is chosen from the
    ''' most specific match first: all three, then each pair, then each single box. For example, 44a
    ''' and 44c ticked give "run an AV scan and Lockout.".
    ''' </summary>
    Private Sub ExcessiveFailedLogonAction_ChangeB(sender As Object, e As EventArgs) Handles CheckBox44a.CheckedChanged, CheckBox44b.CheckedChanged, CheckBox44c.CheckedChanged
        Try

            If CheckBox44a.Checked = True Or CheckBox44b.Checked = True Or CheckBox44c.Checked = True Then
                RadioButton44d.Checked = False
                RadioButton44e.Checked = False

                ' Each branch returns after writing its sentence, so a broader match never falls
                ' through to a narrower one.
                If CheckBox44a.Checked = True And CheckBox44b.Checked = True And CheckBox44c.Checked = True Then


                    If CheckBox44d.Checked = False Then
                        PolicyControl44.associatedText2 = "run an AV scan, network Isolate and Lockout."
                    End If
                    If CheckBox44d.Checked = True Then
                        PolicyControl44.associatedText2 = "run an AV scan, network Isolate and Lockout. "
                    End If
                    SetSaveButtonCondition1()
                    Return
                End If

                If CheckBox44a.Checked = True And CheckBox44b.Checked = True Then


                    If CheckBox44d.Checked = False Then
                        PolicyControl44.associatedText2 = "run an AV scan and network Isolation."
                    End If
                    If CheckBox44d.Checked = True Then
                        PolicyControl44.associatedText2 = "run an AV scan and network Isolation. "
                    End If
                    SetSaveButtonCondition1()
                    Return
                End If

                If CheckBox44a.Checked = True And CheckBox44c.Checked = True Then

                    If CheckBox44d.Checked = False Then
                        PolicyControl44.associatedText2 = "run an AV scan and Lockout."
                    End If
                    If CheckBox44d.Checked = True Then
                        PolicyControl44.associatedText2 = "run an AV scan and Lockout. "
                    End If
                    SetSaveButtonCondition1()
                    Return
                End If

                If CheckBox44b.Checked = True And CheckBox44c.Checked = True Then

                    If CheckBox44d.Checked = False Then
                        PolicyControl44.associatedText2 = "run network Isolation and Lockout."
                    End If
                    If CheckBox44d.Checked = True Then
                        PolicyControl44.associatedText2 = "run network Isolation and Lockout. "
                    End If
                    SetSaveButtonCondition1()
                    Return
                End If

                If CheckBox44a.Checked = True Then

                    If CheckBox44d.Checked = False Then
                        PolicyControl44.associatedText2 = "run an AV scan."
                    End If
                    If CheckBox44d.Checked = True Then
                        PolicyControl44.associatedText2 = "run an AV scan. "
                    End If
                    SetSaveButtonCondition1()
                    Return
                End If

                If CheckBox44b.Checked = True Then

                    If CheckBox44d.Checked = False Then
                        PolicyControl44.associatedText2 = "run network Isolation."
                    End If
                    If CheckBox44d.Checked = True Then
                        PolicyControl44.associatedText2 = "run network Isolation. "
                    End If
                    SetSaveButtonCondition1()
                    Return
                End If

                If CheckBox44c.Checked = True Then

                    If CheckBox44d.Checked = False Then
                        PolicyControl44.associatedText2 = "run Lockout."
                    End If
                    If CheckBox44d.Checked = True Then
                        PolicyControl44.associatedText2 = "run Lockout. "
                    End If
                    SetSaveButtonCondition1()
                    Return
                End If
            Else
                ' When the last box is cleared and no radio is on, the ticket response is
                ' reselected, which through ExcessiveFailedLogonAction_ChangeA resets
                ' associatedText2 to the ticket sentence, so the policy is not left without a
                ' response.
                If RadioButton44d.Checked = False AndAlso RadioButton44e.Checked = False Then
                    RadioButton44e.Checked = True
                End If
            End If
        Catch ex As Exception
            ' Errors are logged and reported with the qualified method name, the same way as in
            ' the other edit handlers.
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim mySerialKeyHelpers As New SerialKeyHelpers
            mySerialKeyHelpers.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the policy's help page by passing its address to Process.Start.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel44a.LinkClicked
        Process.Start("http://www.help.example/helppolicy47")
    End Sub

End Class

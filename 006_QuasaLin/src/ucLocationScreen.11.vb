' Restores the ransomware-detection policy's option controls (CheckBox45a–f, RadioButton45a/b, the
' alert template combo) from the values PolicyControl45 holds when its switch turns on, and clears
' them when it turns off. The stored action in PolicyExtraData1 comes either as a two-character
' code (a flag letter plus an action digit) or as a description text that marks its flags with a
' trailing tab, a trailing no-break space and a missing final period, and either form may carry
' ":" and an alert template id. The handler decodes the value into the controls, then writes it
' back to PolicyExtraData1 in the description form, so the next call reads it through the text
' path with the same result. When PolicyExtraData1 is Nothing it reads associatedText1 the same
' way, and when both are Nothing it asks the user to confirm and defaults to an alert ticket. The
' enabled state of every option control then follows the switch.
Imports System.Threading
Imports System.Timers
Imports System.Security.Cryptography
Imports ThirdWall.Logging
Imports IWshRuntimeLibrary
Imports ThirdWall.Encryption.Rijndael
Imports System.Linq
Imports System.Windows.Forms

Partial Public Class ucLocationScreen
    Inherits UserControl


#Region "Policy Toggles"

    ''' <summary>
    ''' Runs on each CurrentPolicyState event of PolicyControl45, both when the policy is switched
    ''' on and when it is switched off.
    ''' </summary>
    Private Sub OnSwitch_PolicyDetectRansomWare(sender As Object, e As EventArgs) Handles PolicyControl45.CurrentPolicyState
        Try
            'This subroutine toggles on and off Third Wall Policy checkboxes
            Dim blnTabCharFound As Boolean = False
            Dim blnFirstTwoChars As Boolean = False
            Dim blnNBSPCharFound As Boolean = False
            Dim strFirstActionCharOld As String = Nothing
            Dim strFirstActionCharNew As String = Nothing
            ' The sender is read late bound, so it must expose a Checked member; the same value
            ' drives the enabling at the end.
            If sender.checked Then
                ' Stored policy data takes precedence; associatedText1 is only read when
                ' PolicyExtraData1 is Nothing.
                If Not PolicyControl45.PolicyExtraData1 Is Nothing Then
                    Dim strScanResult() As String
                    If PolicyControl45.PolicyExtraData1.Contains(":") Then
                        ' A count of 2 splits only at the first colon, so for "d7:12" the action
                        ' part is "d7" and the template id is "12", and a template id that holds
                        ' colons stays whole.
                        strScanResult = PolicyControl45.PolicyExtraData1.Split({":"c}, 2)
                        strFirstActionCharOld = strScanResult(0)
                        AssignedAlertTemplateID = strScanResult(1)
                        PolicyControl45.PolicyExtraData2 = AssignedAlertTemplateID
                    Else
                        strFirstActionCharOld = PolicyControl45.PolicyExtraData1
                        ' Comparing a String with Nothing in VB treats Nothing as "", so an empty
                        ' PolicyExtraData2 is skipped here as well.
                        If Not PolicyControl45.PolicyExtraData2 = Nothing Then
                            PolicyControl45.associatedText2 = PolicyControl45.PolicyExtraData2
                        End If
                    End If

                    ' From here on PolicyExtraData1 holds only the action part, without the
                    ' template id.
                    PolicyControl45.PolicyExtraData1 = strFirstActionCharOld
                    ' Values longer than two characters are description texts; their flags are
                    ' read from marker characters rather than from a code letter.
                    If PolicyControl45.PolicyExtraData1.Length > 2 Then
                        If PolicyControl45.PolicyExtraData1.Contains(Chr(160)) Then
                            'This is a policy with VSS isolation
                            blnNBSPCharFound = True
                        End If
                        If PolicyControl45.PolicyExtraData1.Contains(Chr(9)) Then
                            'This is a policy with network isolation
                            blnTabCharFound = True
                        End If
                        ' A description text without a period means the period-less option
                        ' (CheckBox45d) was chosen, since that option strips the period when the
                        ' value is saved below.
                        If Not PolicyControl45.PolicyExtraData1.Contains(".") Then
                            'This is a policy without end of period.
                            blnFirstTwoChars = True
                        End If
                    End If


                    ' A two-character value is a code: its first letter carries three flags and
                    ' its second character is the action digit.
                    If PolicyControl45.PolicyExtraData1.Length = 2 Then
                        'There are at least 2 chars so we need to determine the first char...
                        Select Case PolicyControl45.PolicyExtraData1.Substring(0, 1)
                            ' The letters "a" to "h" work as three bits: e–h set the period-less
                            ' flag, c, d, g and h the tab flag, and b, d, f and h the
                            ' no-break-space flag, so "a" sets none and "h" sets all three; any
                            ' other letter sets none.
                            Case "e", "f", "g", "h"
                                blnFirstTwoChars = True
                        End Select
                        Select Case PolicyControl45.PolicyExtraData1.Substring(0, 1)
                            Case "c", "d", "g", "h"
                                blnTabCharFound = True
                        End Select
                        Select Case PolicyControl45.PolicyExtraData1.Substring(0, 1)
                            Case "b", "d", "f", "h"
                                blnNBSPCharFound = True
                        End Select
                    End If

                    ' For a code, the second character becomes the action code. A value shorter than two
                    ' characters makes Substring throw, which sends control to the Catch, so the
                    ' enabling of controls at the end does not run.
                    If PolicyControl45.PolicyExtraData1.Length <= 2 Then
                        PolicyControl45.PolicyExtraData1 = PolicyControl45.PolicyExtraData1.Substring(1, 1)
                    End If
                    ' The markers are removed before the Select Case so that a text such as "AV
                    ' scan." plus a tab still matches its Case; they are added again below from
                    ' the flags.
                    PolicyControl45.PolicyExtraData1 = PolicyControl45.PolicyExtraData1.Replace(Chr(9), vbNullString)
                    PolicyControl45.PolicyExtraData1 = PolicyControl45.PolicyExtraData1.Replace(Chr(160), vbNullString)

                    ' Digits 1–7 combine three options as bits: 1 checks CheckBox45a, 2
                    ' CheckBox45b, 4 CheckBox45c, so "5" checks a and c. 8 and 9 pick one of the
                    ' two radio buttons, and each digit is replaced by the matching text with a
                    ' final period.
                    Select Case PolicyControl45.PolicyExtraData1
                        Case "disabled VSS, AV Scan & Isolation", "disabled VSS, AV Scan & Isolation."
                            CheckBox45a.Checked = True
                            CheckBox45b.Checked = True
                            CheckBox45c.Checked = True
                        Case "disabled VSS & network Isolation", "disabled VSS & network Isolation."
                            CheckBox45a.Checked = True
                            CheckBox45b.Checked = True
                            CheckBox45c.Checked = False
                        Case "disabled VSS & AV Scan", "disabled VSS & AV Scan."
                            CheckBox45a.Checked = True
                            CheckBox45b.Checked = False
                            CheckBox45c.Checked = True
                        Case "AV scan & network Isolation", "AV scan & network Isolation."
                            CheckBox45a.Checked = False
                            CheckBox45b.Checked = True
                            CheckBox45c.Checked = True
                        Case "disabled VSS", "disabled VSS."
                            CheckBox45a.Checked = True
                            CheckBox45b.Checked = False
                            CheckBox45c.Checked = False
                        Case "network Isolation", "network Isolation."
                            CheckBox45a.Checked = False
                            CheckBox45b.Checked = True
                            CheckBox45c.Checked = False
                        Case "AV scan", "AV scan."
                            CheckBox45a.Checked = False
                            CheckBox45b.Checked = False
                            CheckBox45c.Checked = True
                        Case "immediate shutdown", "immediate shutdown."
                            RadioButton45a.Checked = True
                        Case "an alert ticket", "an alert ticket."
                            RadioButton45b.Checked = True
                        ' Example: the code "d7" reaches here as "7", checks all three boxes and
                        ' becomes "disabled VSS, AV Scan & Isolation.", after the "d" has set the
                        ' tab and no-break-space flags.
                        Case "1"
                            CheckBox45a.Checked = True
                            CheckBox45b.Checked = False
                            CheckBox45c.Checked = False
                            PolicyControl45.PolicyExtraData1 = "disabled VSS."
                        Case "2"
                            CheckBox45a.Checked = False
                            CheckBox45b.Checked = True
                            CheckBox45c.Checked = False
                            PolicyControl45.PolicyExtraData1 = "network Isolation."
                        Case "3"
                            CheckBox45a.Checked = True
                            CheckBox45b.Checked = True
                            CheckBox45c.Checked = False
                            PolicyControl45.PolicyExtraData1 = "disabled VSS & network Isolation."
                        Case "4"
                            CheckBox45a.Checked = False
                            CheckBox45b.Checked = False
                            CheckBox45c.Checked = True
                            PolicyControl45.PolicyExtraData1 = "AV scan."
                        Case "5"
                            CheckBox45a.Checked = True
                            CheckBox45b.Checked = False
                            CheckBox45c.Checked = True
                            PolicyControl45.PolicyExtraData1 = "disabled VSS & AV Scan."
                        Case "6"
                            CheckBox45a.Checked = False
                            CheckBox45b.Checked = True
                            CheckBox45c.Checked = True
                            PolicyControl45.PolicyExtraData1 = "AV scan & network Isolation."
                        Case "7"
                            CheckBox45a.Checked = True
                            CheckBox45b.Checked = True
                            CheckBox45c.Checked = True
                            PolicyControl45.PolicyExtraData1 = "disabled VSS, AV Scan & Isolation."
                        Case "8"
                            RadioButton45a.Checked = True
                            PolicyControl45.PolicyExtraData1 = "immediate shutdown."
                        Case "9"
                            RadioButton45b.Checked = True
                            PolicyControl45.PolicyExtraData1 = "an alert ticket."
                    End Select

                    ' associatedText1 takes the text as it stands now, with its period and without
                    ' markers, before the flag handling below changes PolicyExtraData1.
                    PolicyControl45.associatedText1 = PolicyControl45.PolicyExtraData1

                    ' Removing the period is how the period-less option is stored, so the text
                    ' path above sets this flag again on the next call.
                    If blnFirstTwoChars Then
                        CheckBox45d.Checked = True
                        PolicyControl45.PolicyExtraData1 = PolicyControl45.PolicyExtraData1.Replace(".", vbNullString)
                    End If

                    If blnTabCharFound Then
                        'This is a policy with network isolation
                        CheckBox45e.Checked = True
                        ' Appends the tab only when it is not already the last character, so
                        ' repeated toggles do not stack markers; Last comes from LINQ and needs a
                        ' non-empty string.
                        If Not PolicyControl45.PolicyExtraData1.Last.ToString = Chr(9) Then
                            PolicyControl45.PolicyExtraData1 = PolicyControl45.PolicyExtraData1.ToString & Chr(9)
                        End If
                    End If

                    ' Finishing the "d7" example, PolicyExtraData1 ends as "disabled VSS, AV Scan
                    ' & Isolation." followed by a tab and a no-break space, which the length > 2
                    ' checks decode to the same flags.
                    If blnNBSPCharFound Then
                        'This is a policy with VSS isolation
                        CheckBox45f.Checked = True
                        If Not PolicyControl45.PolicyExtraData1.Contains(Chr(160)) Then
                            PolicyControl45.PolicyExtraData1 = PolicyControl45.PolicyExtraData1.ToString & Chr(160)
                        End If
                    End If

                    ' With no template id held, the combo's selection is cleared instead.
                    If Not PolicyControl45.PolicyExtraData2 = Nothing Then
                        PolicyControl45.associatedText2 = PolicyControl45.PolicyExtraData2
                    Else
                        ComboBoxRansomwareDetectionAlertTemplates.SelectedIndex = -1
                    End If
                Else
                    ' Fallback source: associatedText1 is decoded the same way, but here a code is
                    ' only recognised when its first character is "0".
                    If Not PolicyControl45.associatedText1 Is Nothing Then
                        Dim strScanResult() As String
                        If PolicyControl45.associatedText1.Contains(":") Then
                            strScanResult = PolicyControl45.associatedText1.Split({":"c}, 2)
                            strFirstActionCharNew = strScanResult(0)
                            AssignedAlertTemplateID = strScanResult(1)
                            PolicyControl45.associatedText2 = AssignedAlertTemplateID
                        Else
                            strFirstActionCharNew = PolicyControl45.associatedText1
                            If Not PolicyControl45.PolicyExtraData2 = Nothing Then
                                PolicyControl45.associatedText2 = PolicyControl45.PolicyExtraData2
                            End If
                        End If

                        PolicyControl45.associatedText1 = strFirstActionCharNew
                        ' For example "07" sets the period-less flag and leaves "7"; in this
                        ' branch the tab and no-break-space flags are not set from the value.
                        If PolicyControl45.associatedText1.Length = 2 Then
                            If PolicyControl45.associatedText1.Substring(0, 1) = "0" Then
                                blnFirstTwoChars = True
                                PolicyControl45.associatedText1 = PolicyControl45.associatedText1.Substring(1, 1)
                            End If
                        End If

                        ' A Case "x" To "y" range matches every string that sorts between its two
                        ' ends, so each range holds the text with and without its final period;
                        ' the first Case whose range holds the value wins.
                        Select Case PolicyControl45.associatedText1
                            Case "disabled VSS, AV Scan & Isolation" To "disabled VSS, AV Scan & Isolation."
                                CheckBox45a.Checked = True
                                CheckBox45b.Checked = True
                                CheckBox45c.Checked = True
                            Case "disabled VSS & network Isolation" To "disabled VSS & network Isolation."
                                CheckBox45a.Checked = True
                                CheckBox45b.Checked = True
                                CheckBox45c.Checked = False
                            Case "disabled VSS & AV Scan" To "disabled VSS & AV Scan."
                                CheckBox45a.Checked = True
                                CheckBox45b.Checked = False
                                CheckBox45c.Checked = True
                            Case "AV scan & network Isolation" To "AV scan & network Isolation."
                                CheckBox45a.Checked = False
                                CheckBox45b.Checked = True
                                CheckBox45c.Checked = True
                            Case "disabled VSS" To "disabled VSS."
                                CheckBox45a.Checked = True
                                CheckBox45b.Checked = False
                                CheckBox45c.Checked = False
                            Case "network Isolation" To "network Isolation."
                                CheckBox45a.Checked = False
                                CheckBox45b.Checked = True
                                CheckBox45c.Checked = False
                            Case "AV scan" To "AV scan."
                                CheckBox45a.Checked = False
                                CheckBox45b.Checked = False
                                CheckBox45c.Checked = True
                            Case "immediate shutdown" To "immediate shutdown."
                                RadioButton45a.Checked = True
                            Case "an alert ticket" To "an alert ticket."
                                RadioButton45b.Checked = True
                            ' The digit cases mirror those of the PolicyExtraData1 branch, writing
                            ' the canonical text back to associatedText1 instead.
                            Case "1"
                                CheckBox45a.Checked = True
                                CheckBox45b.Checked = False
                                CheckBox45c.Checked = False
                                PolicyControl45.associatedText1 = "disabled VSS."
                            Case "2"
                                CheckBox45a.Checked = False
                                CheckBox45b.Checked = True
                                CheckBox45c.Checked = False
                                PolicyControl45.associatedText1 = "network Isolation."
                            Case "3"
                                CheckBox45a.Checked = True
                                CheckBox45b.Checked = True
                                CheckBox45c.Checked = False
                                PolicyControl45.associatedText1 = "disabled VSS & network Isolation."
                            Case "4"
                                CheckBox45a.Checked = False
                                CheckBox45b.Checked = False
                                CheckBox45c.Checked = True
                                PolicyControl45.associatedText1 = "AV scan."
                            Case "5"
                                CheckBox45a.Checked = True
                                CheckBox45b.Checked = False
                                CheckBox45c.Checked = True
                                PolicyControl45.associatedText1 = "disabled VSS & AV Scan."
                            Case "6"
                                CheckBox45a.Checked = False
                                CheckBox45b.Checked = True
                                CheckBox45c.Checked = True
                                PolicyControl45.associatedText1 = "AV scan & network Isolation."
                            Case "7"
                                CheckBox45a.Checked = True
                                CheckBox45b.Checked = True
                                CheckBox45c.Checked = True
                                PolicyControl45.associatedText1 = "disabled VSS, AV Scan & Isolation."
                            Case "8"
                                RadioButton45a.Checked = True
                                PolicyControl45.associatedText1 = "immediate shutdown."
                            Case "9"
                                RadioButton45b.Checked = True
                                PolicyControl45.associatedText1 = "an alert ticket."
                        End Select

                        ' Removes the period from associatedText1 so the stored text records the
                        ' period-less option, as in the branch above.
                        If blnFirstTwoChars Then
                            CheckBox45d.Checked = True
                            PolicyControl45.associatedText1 = PolicyControl45.associatedText1.Replace(".", vbNullString)
                        End If

                        If blnTabCharFound Then
                            'This is a policy with network isolation
                            CheckBox45e.Checked = True
                            If Not PolicyControl45.associatedText1.Contains(Chr(9)) Then
                                PolicyControl45.associatedText1 = PolicyControl45.associatedText1.ToString & Chr(9)
                            End If
                        End If

                        If blnNBSPCharFound Then
                            'This is a policy with VSS isolation
                            CheckBox45f.Checked = True
                            If Not PolicyControl45.associatedText1.Contains(Chr(160)) Then
                                PolicyControl45.associatedText1 = PolicyControl45.associatedText1.ToString & Chr(160)
                            End If
                        End If

                    Else
                        ' With no stored or associated action, the policy starts with an alert
                        ' ticket as its action.
                        PolicyControl45.associatedText1 = "an alert ticket."
                        RadioButton45b.Checked = True

                        ' Only a Yes answer lets the handler go on and enable the option controls.
                        If MessageBox.Show("Enabling this policy will result in new files being copied to your users' \Documents folder.  Would you like to continue?", "Third Wall Notification", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                        Else
                            ' On No the switch's ClickMe is set to False and repainted, and the
                            ' handler returns before the enabling below; the alert ticket defaults
                            ' set above stay as they are.
                            PolicyControl45.ClickMe = False
                            PolicyControl45.Refresh()
                            Exit Sub
                        End If

                    End If
                    ' AssignedAlertTemplateID is set by the colon split in either branch, or
                    ' otherwise keeps the value it already held, and any non-empty value shows the
                    ' alert-action caption.
                    If Not AssignedAlertTemplateID = Nothing Then
                        TextBox45a.Text = "Upon detection, this monitor will" & vbCrLf & "run the following Alert Action:"
                    End If
                End If

                ' Refresh followed by Update repaints the combo and the switch at once, so the
                ' restored values show before the handler returns.
                ComboBoxRansomwareDetectionAlertTemplates.Refresh()
                ComboBoxRansomwareDetectionAlertTemplates.Update()
                PolicyControl45.Refresh()
                PolicyControl45.Update()

            Else
                ' Switching off clears every option control and the associated texts, but leaves
                ' PolicyExtraData1 and PolicyExtraData2 untouched.
                CheckBox45a.Checked = False
                CheckBox45b.Checked = False
                CheckBox45c.Checked = False
                CheckBox45d.Checked = False
                CheckBox45e.Checked = False
                CheckBox45f.Checked = False
                RadioButton45a.Checked = False
                RadioButton45b.Checked = False
                PolicyControl45.associatedText1 = Nothing
                PolicyControl45.associatedText2 = Nothing
            End If
            ' Every option control is enabled or disabled with the switch; this is skipped when
            ' the confirmation is declined or an exception is thrown.
            GroupBox45.Enabled = sender.checked
            GroupBox45b.Enabled = sender.checked
            GroupBox45c.Enabled = sender.checked
            ComboBoxRansomwareDetectionAlertTemplates.Enabled = sender.checked
            CheckBox45a.Enabled = sender.checked
            CheckBox45b.Enabled = sender.checked
            CheckBox45c.Enabled = sender.checked
            CheckBox45d.Enabled = sender.checked
            CheckBox45e.Enabled = sender.checked
            CheckBox45f.Enabled = sender.checked
            RadioButton45a.Enabled = sender.checked
            RadioButton45b.Enabled = sender.checked
        Catch ex As Exception
            ' Exceptions are logged with the method signature and base exception, so a failed
            ' decode leaves the controls as far as they got.
            Logevent(System.Reflection.MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim mySerialKeyHelper As New SerialKeyHelpers
            ' The same failure is also passed through SerialKeyHelpers.PhoneErrorHome with objHost
            ' and the method name.
            mySerialKeyHelper.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try

    End Sub
#End Region

End Class

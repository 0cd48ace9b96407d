' Event handlers for a policy-editing user control that copy each policy toggle and its companion
' inputs (checkboxes, trackbars, radio buttons, a textbox) into that PolicyControl's
' associatedText1 string. The CurrentPolicyState handlers run when a policy is switched. Switching
' one on fills its companion controls from PolicyExtraData1 or an existing associatedText1;
' switching it off sets associatedText1 to Nothing. The companion controls' change handlers write
' their value back and call SetSaveButtonCondition1. Policies also depend on each other: the admin
' password is stored with a two-character status prefix, which the minimum-length check strips
' with DecodeAdminNamePassword, and disabling the admin account locks policies 1, 2 and 55.
Imports clsConst
Imports System.Security.Principal
Imports System.Web.Script.Serialization


Partial Public Class ucLocationScreen
    Inherits UserControl

#Region "P1 Admin Password"

    ''' <summary>
    ''' Runs when either admin-password checkbox or the password text changes, so associatedText1 of
    ''' PolicyControl2 is rebuilt from all three controls every time.
    ''' </summary>
    Public Sub OnChange_AdminPassword(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox2b.CheckedChanged, CheckBox2a.CheckedChanged, TextBox2.TextChanged
        Try


            ' The prefix records the two checkbox states: "0:" neither, "1:" only CheckBox2a, "2:"
            ' only CheckBox2b, "3:" both.
            Dim SanitizeStatus As String = "0:"
            Dim isOn1 As Boolean = False
            Dim isOn2 As Boolean = False

            If CheckBox2a.Checked Then
                isOn1 = True
            End If
            If CheckBox2b.Checked Then
                isOn2 = True
            End If

            If isOn1 = True Then
                SanitizeStatus = "1:"
            End If

            If isOn2 = True Then
                SanitizeStatus = "2:"
            End If

            ' This must come after the two single checks, because with both boxes on the "2:" set
            ' just above has to be overwritten with "3:".
            If isOn1 = True Then
                If isOn2 = True Then
                    SanitizeStatus = "3:"
                End If
            End If

            ' if enabling - enable setting email on status
            If isOn1 = True Then
                ' CheckBox1a is only changed when it is visible, and only when its state actually
                ' differs, so a hidden CheckBox1a keeps whatever state it had.
                If CheckBox1a.Visible = True Then
                    If CheckBox1a.Checked = False Then
                        CheckBox1a.Checked = True
                    End If
                End If

                ' if disabling - force them to want to know - don't just do it
            ElseIf CheckBox1a.Visible = True Then

                If CheckBox1a.Checked = True Then
                    CheckBox1a.Checked = False
                End If

            End If

            ' For example, CheckBox2a checked, CheckBox2b unchecked and text "abc12345" stores
            ' "1:abc12345".
            PolicyControl2.associatedText1 = SanitizeStatus & TextBox2.Text
            SetSaveButtonCondition1()

        Catch ex As Exception

            ' Every handler in this class uses the same pattern: the exception is logged, reported
            ' through PhoneErrorHome, then swallowed so the UI event returns normally.
            Logevent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

            Dim PEC As New SerialKeyHelpers
            PEC.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)


        End Try
    End Sub


    ''' <summary>
    ''' Splits a value built by OnChange_AdminPassword. With ReturnAction True it returns only the
    ''' status prefix; with False it returns only the password text.
    ''' </summary>
    Public Function DecodeAdminNamePassword(ByVal strRaw As String, ByVal ReturnAction As Boolean) As String
        ' In VB, comparing a String to Nothing is also true for an empty string, and the length
        ' test rejects one-character input, so any input shorter than the prefix returns Nothing
        ' in both modes.
        If strRaw = Nothing OrElse strRaw.Length < 2 Then Return Nothing


        Dim result As String = Nothing

        Dim test As String = Nothing
        Try


            If ReturnAction = True Then
                ' Only the four known prefixes are returned. For example, "3:secret" gives "3:",
                ' while "ab" gives Nothing.
                result = strRaw.Substring(0, 2)
                Select Case result
                    Case "0:"
                    Case "1:"
                    Case "2:"
                    Case "3:"
                    Case Else
                        result = Nothing
                End Select

            Else

                test = strRaw.Substring(0, 2)
                Select Case test
                    Case "0:", "1:", "2:", "3:"
                        ' For example, "1:abc12345" gives "abc12345". A value that is exactly "1:"
                        ' gives an empty string.
                        result = strRaw.Substring(2)
                    Case Else
                        ' Text without a recognised prefix is returned whole, so a plain password
                        ' still decodes to itself.
                        result = strRaw
                End Select

            End If


        Catch ex As Exception

            Logevent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

            Dim PEC As New SerialKeyHelpers
            PEC.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)

        End Try

        Return result
    End Function

#End Region

#Region "P2 Disable Admin Account"

    ''' <summary>
    ''' The sender's checked property is read late-bound, so the sender must expose it at run time.
    ''' Switching this policy on locks policies 1, 2 and 55; switching it off unlocks them.
    ''' </summary>
    Public Sub OnSwitch_PolicyDisableAdminAccount(ByVal sender As Object, ByVal e As System.EventArgs) Handles PolicyControl3.CurrentPolicyState
        Try

            If sender.checked Then
                ' Only a control whose PolicyDateOnScreen is Nothing gets disabled. A control that
                ' already shows a date stays editable.
                If PolicyControl1.PolicyDateOnScreen = Nothing Then
                    PolicyControl1.Enabled = False
                    PolicyControl1.isDisabled = True
                End If
                If PolicyControl2.PolicyDateOnScreen = Nothing Then
                    PolicyControl2.Enabled = False
                    PolicyControl2.isDisabled = True
                End If
                If PolicyControl55.PolicyDateOnScreen = Nothing Then
                    PolicyControl55.Enabled = False
                    PolicyControl55.isDisabled = True
                End If
            Else
                ' Switching off re-enables all three controls without looking at their dates.
                PolicyControl1.Enabled = True
                PolicyControl1.isDisabled = False
                PolicyControl2.Enabled = True
                PolicyControl2.isDisabled = False
                PolicyControl55.Enabled = True
                PolicyControl55.isDisabled = False
            End If
        Catch ex As Exception

            Dim PEC As New SerialKeyHelpers
            PEC.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)

        End Try
    End Sub

#End Region

#Region "P4 Minimum Password Length"

    ''' <summary>
    ''' Switching on seeds TrackBar4 from saved or current data; switching off clears the value. In
    ''' preview mode it first checks the length against the admin password.
    ''' </summary>
    Public Sub OnSwitch_PolicySetMinPassLength(ByVal sender As Object, ByVal e As System.EventArgs) Handles PolicyControl4.CurrentPolicyState
        Try


            If sender.checked Then

                If ProfilePreviewMode Then

                    ' The conflict check only runs when the admin password policy is also on
                    ' screen. Example: a minimum of 10 against "1:abc12345" compares 10 with 8 and
                    ' refuses.
                    If PolicyControl2.PolicyStateOnScreen = True Then

                        ' PolicyControl2.associatedText1 includes the two-character status prefix,
                        ' which is stripped before the length is compared.
                        If CInt(PolicyControl4.associatedText1) > Len(DecodeAdminNamePassword(PolicyControl2.associatedText1, False)) Then

                            ' you are trying to enable policy but can't due to related data conflict...
                            MessageBox.Show("You may not enable this policy until the assigned Minimum Password Length is reduced to match the currently assigned Administrator Password.", "ThirdWall Dependency Check", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            ' On conflict this policy is switched off and
                            ' ProfileCantAssign is set. The trackbar below is not set.
                            PolicyControl4.ClickMe = False
                            ' Exit Sub skips the trackbar setup and also the Visible update at the
                            ' end of the method.
                            ProfileCantAssign = True
                            Exit Sub

                        End If

                    End If

                End If

                If PolicyControl4.PolicyExtraData1 IsNot Nothing Then
                    ' A TrackBar raises ValueChanged only when its value really changes. Stepping
                    ' through 10 and then 8 means OnChange_MinPassLength runs at least once, and
                    ' its last run always sees the final value, so associatedText1 matches the bar
                    ' even if the saved value equals the current one.
                    TrackBar4.Value = 10
                    TrackBar4.Value = 8 ' this is the lowest settable value here
                    TrackBar4.Value = CInt(PolicyControl4.PolicyExtraData1)
                ElseIf PolicyControl4.associatedText1 IsNot Nothing Then

                    ' If this equals the current value no event fires, but associatedText1 already
                    ' holds that value here.
                    TrackBar4.Value = CInt(PolicyControl4.associatedText1)
                Else

                    ' With no stored data, stepping 9 then 8 forces a ValueChanged that lands on
                    ' 8, which writes "8" into associatedText1.
                    TrackBar4.Value = 9
                    TrackBar4.Value = 8 ' this is the lowest settable value here
                End If

            Else
                ' Switching off stores Nothing rather than the last trackbar value.
                PolicyControl4.associatedText1 = Nothing

            End If
            ' The trackbar is shown only while the policy is on.
            TrackBar4.Visible = sender.checked

        Catch ex As Exception

            Logevent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

            Dim PEC As New SerialKeyHelpers
            PEC.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)

        End Try
    End Sub

    Public Sub OnChange_MinPassLength(ByVal sender As Object, ByVal e As EventArgs) Handles TrackBar4.ValueChanged
        Try

            ' Every value the trackbar takes, including the intermediate ones set while seeding,
            ' is written here as a decimal string.
            PolicyControl4.associatedText1 = TrackBar4.Value.ToString

            SetSaveButtonCondition1()
        Catch ex As Exception

            Logevent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

            Dim PEC As New SerialKeyHelpers
            PEC.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)

        End Try
    End Sub
#End Region

#Region "P5 Maximum Password Age"

    Public Sub OnSwitch_PolicySetMaxPassAge(ByVal sender As Object, ByVal e As System.EventArgs) Handles PolicyControl5.CurrentPolicyState
        Try


            If sender.checked Then
                If PolicyControl5.PolicyExtraData1 IsNot Nothing Then

                    ' This uses the same forced-change sequence as policy 4, with 30 as the floor,
                    ' so OnChange_MaxPassAge always records the final value.
                    TrackBar5.Value = 40
                    TrackBar5.Value = 30 ' this is the lowest settable value here

                    TrackBar5.Value = CInt(PolicyControl5.PolicyExtraData1)
                ElseIf PolicyControl5.associatedText1 IsNot Nothing Then

                    TrackBar5.Value = CInt(PolicyControl5.associatedText1)
                Else

                    TrackBar5.Value = 40
                    TrackBar5.Value = 30 ' this is the lowest settable value here
                End If

            Else
                PolicyControl5.associatedText1 = Nothing
            End If
            TrackBar5.Visible = sender.checked

        Catch ex As Exception

            Logevent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

            Dim PEC As New SerialKeyHelpers
            PEC.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Writes the current age as a string and refreshes the save-button state.
    ''' </summary>
    Private Sub OnChange_MaxPassAge(ByVal sender As Object, ByVal e As EventArgs) Handles TrackBar5.ValueChanged
        Try


            PolicyControl5.associatedText1 = TrackBar5.Value.ToString
            SetSaveButtonCondition1()
        Catch ex As Exception

            Logevent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

            Dim PEC As New SerialKeyHelpers
            PEC.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)

        End Try
    End Sub
#End Region

#Region "P6 Activate Screen saver"

    Public Sub OnSwitch_PolicyScreensaver(ByVal sender As Object, ByVal e As System.EventArgs) Handles PolicyControl6.CurrentPolicyState
        Try


            If sender.checked Then

                If PolicyControl6.PolicyExtraData1 IsNot Nothing Then
                    ' This uses the same forced-change sequence through 40 and 30, so
                    ' OnChange_ScreensaverTimeout records the final value in associatedText1.
                    TrackBar6.Value = 40
                    TrackBar6.Value = 30 ' this is the lowest settable value here
                    TrackBar6.Value = CInt(PolicyControl6.PolicyExtraData1)
                ElseIf PolicyControl6.associatedText1 IsNot Nothing Then

                    TrackBar6.Value = CInt(PolicyControl6.associatedText1)
                Else

                    TrackBar6.Value = 40
                    TrackBar6.Value = 30 ' this is the lowest settable value here
                End If

            Else

                PolicyControl6.associatedText1 = Nothing
            End If
            TrackBar6.Visible = sender.checked

        Catch ex As Exception

            Logevent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

            Dim PEC As New SerialKeyHelpers
            PEC.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)

        End Try
    End Sub

    Private Sub OnChange_ScreensaverTimeout(ByVal sender As Object, ByVal e As EventArgs) Handles TrackBar6.ValueChanged

        ' Unlike the other change handlers, this one has no Try block, so an exception here
        ' reaches the caller instead of being logged.
        PolicyControl6.associatedText1 = TrackBar6.Value.ToString
        SetSaveButtonCondition1()

    End Sub
#End Region

#Region "Policy 7 RLAT"
    '  sample value 11011010 - reg edit ENABLED, winRun ENABLED, cmd DISABLED. PS ENABLED, etc.
    Public Sub OnSwitch_PolicyRLAT(ByVal sender As Object, ByVal e As System.EventArgs) Handles PolicyControl7.CurrentPolicyState
        ' Switching on picks the source of the eight-digit value in this order: no value at all
        ' checks every box, saved extra data is displayed, a current eight-character value is
        ' displayed, and anything else is rebuilt.
        Try


            If sender.checked Then

                If PolicyControl7.associatedText1 Is Nothing Then ' needs cleared

                    If PolicyControl7.PolicyExtraData1 Is Nothing Then  ' never was set

                        ' associatedText1 gets filled through OnChange_PolicyRLAT, which only runs
                        ' for boxes whose state actually changes.
                        CheckRLATCheckboxes(True)

                    Else ' has parameters

                        ' The saved value is copied first, because updateRLATdisplay reads
                        ' associatedText1.
                        PolicyControl7.associatedText1 = PolicyControl7.PolicyExtraData1
                        ' display parameters
                        updateRLATdisplay()

                    End If

                Else ' has associated text

                    ' Only the length is checked, not the characters themselves.
                    If PolicyControl7.associatedText1.Length = 8 Then ' is real 8 bit value

                        ' roll it up to checkboxes
                        updateRLATdisplay()


                    Else ' is something else

                        ' The value is first replaced with the current checkbox state. Checking
                        ' all boxes then rewrites it through the CheckedChanged handler.
                        PolicyControl7.associatedText1 = getCurrentRLATvalue()
                        CheckRLATCheckboxes(True)

                    End If

                End If

            Else

                PolicyControl7.associatedText1 = Nothing
            End If

            ' This runs for both the on and the off case, after associatedText1 has been settled.
            ToggleRlatCheckboxes(sender.checked)


        Catch ex As Exception

            Logevent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

            Dim PEC As New SerialKeyHelpers
            PEC.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)

        End Try
    End Sub


    ''' <summary>
    ''' Any of the eight option boxes, or the except-admin box, rebuilds the whole string. Changing
    ''' only the except-admin box switches every digit between the 1 form and the 2 form.
    ''' </summary>
    Public Sub OnChange_PolicyRLAT(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBoxRegEdit.CheckedChanged, CheckBoxWinRun.CheckedChanged, CheckBoxCMD.CheckedChanged, CheckBoxPS.CheckedChanged, CheckBoxMMC.CheckedChanged, CheckBoxRunAs.CheckedChanged, CheckBoxTaskMgr.CheckedChanged, CheckBoxCtrlPanel.CheckedChanged, CheckBoxExceptAdminRlat.CheckedChanged

        Try

            PolicyControl7.associatedText1 = getCurrentRLATvalue()
            SetSaveButtonCondition1()

        Catch ex As Exception

            Logevent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

            Dim PEC As New SerialKeyHelpers
            PEC.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Builds one digit per box in a fixed order: RegEdit, WinRun, CMD, PS, MMC, RunAs, TaskMgr,
    ''' CtrlPanel. An unchecked box always gives 0.
    ''' </summary>
    Public Function getCurrentRLATvalue() As String
        Try


            If CheckBoxExceptAdminRlat.Checked Then

                ' Under late binding, "1" * 2 becomes the number 2, which is then concatenated as
                ' text. So a checked box gives 2 here. Example: only RegEdit and WinRun checked
                ' gives "22000000"; without the except-admin box it would be "11000000".
                Return (Convert.ToInt32(CheckBoxRegEdit.Checked).ToString * 2) & (Convert.ToInt32(CheckBoxWinRun.Checked).ToString * 2) & (Convert.ToInt32(CheckBoxCMD.Checked).ToString * 2) & (Convert.ToInt32(CheckBoxPS.Checked).ToString * 2) & (Convert.ToInt32(CheckBoxMMC.Checked).ToString * 2) & (Convert.ToInt32(CheckBoxRunAs.Checked).ToString * 2) & (Convert.ToInt32(CheckBoxTaskMgr.Checked).ToString * 2) & (Convert.ToInt32(CheckBoxCtrlPanel.Checked).ToString * 2)

            Else

                Return Convert.ToInt32(CheckBoxRegEdit.Checked).ToString & Convert.ToInt32(CheckBoxWinRun.Checked).ToString & Convert.ToInt32(CheckBoxCMD.Checked).ToString & Convert.ToInt32(CheckBoxPS.Checked).ToString & Convert.ToInt32(CheckBoxMMC.Checked).ToString & Convert.ToInt32(CheckBoxRunAs.Checked).ToString & Convert.ToInt32(CheckBoxTaskMgr.Checked).ToString & Convert.ToInt32(CheckBoxCtrlPanel.Checked).ToString

            End If
        Catch ex As Exception

            Logevent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

            Dim PEC As New SerialKeyHelpers
            PEC.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)

            ' On error the result is an empty string, which OnSwitch_PolicyRLAT treats as "not
            ' eight characters".
            Return ""
        End Try
    End Function


    ' this takes an associated rlat value and breaks it out into checked checkboxes for display - sets all of the checks to match.
    Public Sub updateRLATdisplay()
        Try


            ' The value is copied into a local first. Each checkbox change below fires
            ' OnChange_PolicyRLAT, which overwrites associatedText1, but the later digits are
            ' still read from this copy.
            Dim passedValue As String = PolicyControl7.associatedText1.ToString

            ' The one-character string is compared numerically, so "0" clears a box and "1" or "2"
            ' checks it. CheckBoxExceptAdminRlat is not set from the value.
            If Mid(passedValue, 1, 1) = 0 Then
                CheckBoxRegEdit.Checked = False
            Else
                CheckBoxRegEdit.Checked = True
            End If

            If Mid(passedValue, 2, 1) = 0 Then
                CheckBoxWinRun.Checked = False
            Else
                CheckBoxWinRun.Checked = True
            End If

            If Mid(passedValue, 3, 1) = 0 Then
                CheckBoxCMD.Checked = False
            Else
                CheckBoxCMD.Checked = True
            End If

            If Mid(passedValue, 4, 1) = 0 Then
                CheckBoxPS.Checked = False
            Else
                CheckBoxPS.Checked = True
            End If

            If Mid(passedValue, 5, 1) = 0 Then
                CheckBoxMMC.Checked = False
            Else
                CheckBoxMMC.Checked = True
            End If

            If Mid(passedValue, 6, 1) = 0 Then
                CheckBoxRunAs.Checked = False
            Else
                CheckBoxRunAs.Checked = True
            End If

            If Mid(passedValue, 7, 1) = 0 Then
                CheckBoxTaskMgr.Checked = False
            Else
                CheckBoxTaskMgr.Checked = True
            End If

            If Mid(passedValue, 8, 1) = 0 Then
                CheckBoxCtrlPanel.Checked = False
            Else
                CheckBoxCtrlPanel.Checked = True
            End If

        Catch ex As Exception

            Logevent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

            Dim PEC As New SerialKeyHelpers
            PEC.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Sets all eight option boxes to one state but leaves the except-admin box alone. Each box
    ''' that changes fires OnChange_PolicyRLAT.
    ''' </summary>
    Public Sub CheckRLATCheckboxes(ByVal desiredState As Boolean)
        Try


            CheckBoxRegEdit.Checked = desiredState
            CheckBoxWinRun.Checked = desiredState
            CheckBoxCMD.Checked = desiredState
            CheckBoxPS.Checked = desiredState
            CheckBoxMMC.Checked = desiredState
            CheckBoxRunAs.Checked = desiredState
            CheckBoxTaskMgr.Checked = desiredState
            CheckBoxCtrlPanel.Checked = desiredState

        Catch ex As Exception

            Logevent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

            Dim PEC As New SerialKeyHelpers
            PEC.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)

        End Try

    End Sub

#End Region

#Region "P8 UAC Password"

    ' takes the current value associated text converts to an int to set track bar value
    ' carryover from 136
    ' 2 - Notify me only ... do no dim
    ' 3 - Notify me only ... default
    ' 4 - Always notify
    Public Sub OnSwitch_PolicyUAC(ByVal sender As Object, ByVal e As System.EventArgs) Handles PolicyControl8.CurrentPolicyState
        ' The trackbar is enabled or disabled to match the switch before the stored value is
        ' resolved. A stored value is kept, saved extra data is used next, and "3" is the
        ' fallback.
        Try

            TrackBarUAC.Enabled = sender.checked
            If sender.checked Then
                If PolicyControl8.associatedText1 Is Nothing Then
                    If PolicyControl8.PolicyExtraData1 Is Nothing Then
                        PolicyControl8.associatedText1 = "3"
                    Else
                        PolicyControl8.associatedText1 = PolicyControl8.PolicyExtraData1
                    End If
                End If
                ' Setting the value only triggers OnChange_TrackBarUACl, and so the label update,
                ' when the value differs from the current one.
                TrackBarUAC.Value = CInt(PolicyControl8.associatedText1)

            Else
                ' Switching off clears the stored level, but the disabled trackbar keeps its last
                ' position.
                PolicyControl8.associatedText1 = Nothing

            End If

        Catch ex As Exception

            Logevent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

            Dim PEC As New SerialKeyHelpers
            PEC.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Maps trackbar positions 1 to 4 to label text and to the same digit in associatedText1.
    ''' </summary>
    Private Sub OnChange_TrackBarUACl(ByVal sender As Object, ByVal e As EventArgs) Handles TrackBarUAC.ValueChanged
        Try


            ' carryover from 136
            ' 2 - Notify me only ... do no dim
            ' 3 - Notify me only ... default
            ' 4 - Always notify
            If TrackBarUAC.Value = 4 Then
                LabelUACHeader.Text = "Always notify the user when:"
                LabelUACDetail.Text = "- Apps try to install software or make changes to the desktop" & vbNewLine & "- The user makes changes to Windows Settings"
                PolicyControl8.associatedText1 = "4"
            ElseIf TrackBarUAC.Value = 3 Then
                LabelUACHeader.Text = "Notify the user only when apps try to make changes to the desktop (default)"
                LabelUACDetail.Text = "- Don't notify when a user makes changes to Windows settings"
                PolicyControl8.associatedText1 = "3"
            ElseIf TrackBarUAC.Value = 2 Then
                LabelUACHeader.Text = "Notify the user only when apps try to make changes to the desktop (do not dim the desktop)"
                LabelUACDetail.Text = "- Don't notify when a user makes changes to Windows settings"
                PolicyControl8.associatedText1 = "2"
            ElseIf TrackBarUAC.Value = 1 Then
                LabelUACHeader.Text = "Never notify the user when:"
                LabelUACDetail.Text = "- Apps try to install software or make changes to the desktop" & vbNewLine & "- The user makes changes to Windows Settings"
                PolicyControl8.associatedText1 = "1"
            End If
            ' This runs even for a value outside 1 to 4, in which case the labels and the stored
            ' value stay as they were.
            SetSaveButtonCondition1()
        Catch ex As Exception

            Logevent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

            Dim PEC As New SerialKeyHelpers
            PEC.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)

        End Try
    End Sub
#End Region

#Region "Policy 10 Disable MSI"
    ''' <summary>
    ''' The stored value ends up as one of two words, "MSI" or "unmanaged MSI", with the matching
    ''' radio button checked. The codes "1" and "2" are also accepted as input.
    ''' </summary>
    Public Sub OnSwitch_PolicyDisableMSI(ByVal sender As Object, ByVal e As System.EventArgs) Handles PolicyControl10.CurrentPolicyState
        Try

            If sender.checked Then
                If PolicyControl10.associatedText1 Is Nothing Then
                    If PolicyControl10.PolicyExtraData1 Is Nothing Then
                        ' never was set
                        PolicyControl10.associatedText1 = "MSI"
                        RadioButton10a.Checked = True
                    Else
                        ' A saved extra value of "1" means MSI; any other saved value falls
                        ' through to "unmanaged MSI".
                        If PolicyControl10.PolicyExtraData1 = "1" Then
                            PolicyControl10.associatedText1 = "MSI"
                            RadioButton10a.Checked = True
                        Else
                            PolicyControl10.associatedText1 = "unmanaged MSI"
                            RadioButton10b.Checked = True
                        End If
                    End If
                Else
                    ' An existing value that is neither a known code nor a known word is left
                    ' unchanged, and no radio button is set.
                    If PolicyControl10.associatedText1 = "1" Or PolicyControl10.associatedText1 = "MSI" Then
                        PolicyControl10.associatedText1 = "MSI"
                        RadioButton10a.Checked = True
                    ElseIf PolicyControl10.associatedText1 = "2" Or PolicyControl10.associatedText1 = "unmanaged MSI" Then
                        PolicyControl10.associatedText1 = "unmanaged MSI"
                        RadioButton10b.Checked = True
                    End If
                    ' PolicySaveClicked is set only on this branch, where associatedText1 already
                    ' had a value when the switch turned on.
                    PolicyControl10.PolicySaveClicked = True
                End If
            Else
                PolicyControl10.associatedText1 = Nothing
            End If

            ' The radio buttons can only be changed while the policy is on; switching off keeps
            ' their last checked state.
            RadioButton10a.Enabled = sender.checked
            RadioButton10b.Enabled = sender.checked

        Catch ex As Exception

            Logevent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

            Dim PEC As New SerialKeyHelpers
            PEC.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)

        End Try
    End Sub
#End Region

End Class

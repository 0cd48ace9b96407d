' Part of a Windows Forms user control that turns policy switches into option controls and writes
' those controls back as text on the matching policy control. The scheduled free-space delete
' group parses a schedule string into three radio buttons, an exact-time checkbox and a time
' picker, and rebuilds that string whenever any of them changes. The webmail and social groups
' store their checkboxes as strings of 0 and 1 digits, with 15 and 19 positions. Each switch
' handler enables the group and restores it from associatedText1 (the working value) or
' PolicyExtraData1 (the saved value), and each change handler rewrites associatedText1 and calls
' SetSaveButtonCondition1. Every method logs its exceptions and reports them through
' PhoneErrorHome instead of letting them escape.
Imports System.Management
Imports BriteRen
Imports ServerLibrary
Imports BriteRen.ServerComm
Imports LabTechRemoteAccess.DownloadK2
Imports Microsoft.Win32

Partial Public Class ucLocationScreen
    Inherits System.Windows.Forms.UserControl

#Region "Free up Space via Delete"

    ''' <summary>
    ''' Runs when PolicyControl26 changes state. When switched on it restores the controls from
    ''' PolicyExtraData1 if present, otherwise from associatedText1, otherwise a daily default. When
    ''' switched off it clears the radios and the stored text. Two schedule formats are read: a
    ''' digit code followed by a time, or text such as "day at (or after) 9:00 AM".
    ''' </summary>
    Private Sub OnSwitch_PolicyScheduledFreeSpaceDelete(ByVal sender As Object, ByVal e As System.EventArgs) Handles PolicyControl26.CurrentPolicyState
        Try
            ' sender is typed Object, so checked is resolved late-bound at run time; a sender
            ' without that property throws into the Catch.
            If sender.checked Then
                If PolicyControl26.PolicyExtraData1 IsNot Nothing Then
                    Dim SelectedEvent As String = PolicyControl26.PolicyExtraData1
                    Dim boolCheckDateTime As Boolean = True
                    ' Any value that contains "at" is read as the text form; anything else is read
                    ' as a leading digit code followed by a time.
                    If SelectedEvent.Contains("at") Then boolCheckDateTime = False

                    ' Each radio or checkbox set while restoring fires
                    ' FreeSpaceDeleteControlsChanged, which rebuilds associatedText1 from whatever
                    ' is set so far. The picker is assigned last, so the final rebuild sees the
                    ' restored time.
                    If boolCheckDateTime = True Then
                        ' Codes 1, 2 and 3 pick daily, weekly and monthly; 4, 5 and 6 pick the
                        ' same radios and also tick the exact-time box. For example "514:30"
                        ' selects RadioButton26b, ticks CheckBox26a and leaves "14:30" as the
                        ' time. Other digits leave the radios unchanged.
                        Dim x = SelectedEvent.Substring(0, 1)
                        If x = "1" Then RadioButton26a.Checked = True
                        If x = "2" Then RadioButton26b.Checked = True
                        If x = "3" Then RadioButton26c.Checked = True
                        If x = "4" Then
                            RadioButton26a.Checked = True
                            CheckBox26a.Checked = True
                        End If
                        If x = "5" Then
                            RadioButton26b.Checked = True
                            CheckBox26a.Checked = True
                        End If
                        If x = "6" Then
                            RadioButton26c.Checked = True
                            CheckBox26a.Checked = True
                        End If

                        Dim TimeString As String = SelectedEvent.Substring(1)
                        ' The time is parsed and reduced to its short time text before it reaches
                        ' the picker. An unparseable remainder throws and is handled by the Catch.
                        Dim TimeAsDate As Date = Convert.ToDateTime(TimeString).ToShortTimeString
                        DateTimePicker26.Text = TimeAsDate
                    Else
                        ' A ticked CheckBox26a means the exact time. This is the reverse of
                        ' FreeSpaceDeleteControlsChanged, which writes "(or after)" only when the
                        ' box is unticked.
                        CheckBox26a.Checked = Not SelectedEvent.Contains("(or after)")
                        Dim InstanceName As String = Nothing
                        ' The three prefix tests run on every string. A value shorter than five
                        ' characters makes a Substring call throw before the later tests, and the
                        ' Catch handles it.
                        If SelectedEvent.Substring(0, 3) = "day" Then
                            RadioButton26a.Checked = True
                            InstanceName = "day"
                        End If
                        If SelectedEvent.Substring(0, 4) = "week" Then
                            RadioButton26b.Checked = True
                            InstanceName = "week"
                        End If
                        If SelectedEvent.Substring(0, 5) = "month" Then
                            RadioButton26c.Checked = True
                            InstanceName = "month"
                        End If
                        If InstanceName IsNot Nothing Then
                            ' The longer "(or after)" form is removed first; removing the plain "
                            ' at " first would leave "(or after) " in front of the time. Example:
                            ' "week at (or after) 9:15 AM" becomes "9:15 AM".
                            Dim TimeString As String = SelectedEvent.Replace(InstanceName + " at (or after) ", "").Replace(InstanceName + " at ", "")
                            Dim TimeAsDate As Date = Convert.ToDateTime(TimeString).ToShortTimeString
                            DateTimePicker26.Text = TimeAsDate
                        Else
                            ' No day, week or month prefix was found, so the picker falls back to
                            ' the current time.
                            DateTimePicker26.Text = System.DateTime.Now.ToShortTimeString
                        End If
                    End If
                    ' Set only in the branch that loaded the saved value from PolicyExtraData1.
                    PolicyControl26.PolicySaveClicked = True
                Else
                    ' Without saved data this falls back to associatedText1, the value
                    ' FreeSpaceDeleteControlsChanged writes during the session. If that is empty
                    ' too, the daily radio is selected.
                    If PolicyControl26.associatedText1 = Nothing Then
                        'NO DATA - SET DEFAULTS OF A. EVERY DAY AT
                        RadioButton26a.Checked = True
                    Else
                        Dim SelectedEvent As String = PolicyControl26.associatedText1
                        Dim boolCheckDateTime As Boolean = True
                        If SelectedEvent.Contains("at") Then boolCheckDateTime = False
                        If boolCheckDateTime = True Then
                            ' In this branch the digit form maps only 1, 2 and 3 to the three
                            ' radios before reading the time that follows.
                            Dim x = SelectedEvent.Substring(0, 1)
                            If x = "1" Then RadioButton26a.Checked = True
                            If x = "2" Then RadioButton26b.Checked = True
                            If x = "3" Then RadioButton26c.Checked = True
                            Dim TimeString As String = SelectedEvent.Substring(1)
                            Dim TimeAsDate As Date = Convert.ToDateTime(TimeString).ToShortTimeString
                            DateTimePicker26.Text = TimeAsDate
                        Else
                            Dim InstanceName As String = Nothing
                            If SelectedEvent.Substring(0, 3) = "day" Then
                                RadioButton26a.Checked = True
                                InstanceName = "day"
                            End If
                            If SelectedEvent.Substring(0, 4) = "week" Then
                                RadioButton26b.Checked = True
                                InstanceName = "week"
                            End If
                            If SelectedEvent.Substring(0, 5) = "month" Then
                                RadioButton26c.Checked = True
                                InstanceName = "month"
                            End If
                            If InstanceName IsNot Nothing Then
                                ' Same prefix stripping as above: "month at 6:00 PM" becomes "6:00
                                ' PM".
                                Dim TimeString As String = SelectedEvent.Replace(InstanceName + " at (or after) ", "").Replace(InstanceName + " at ", "")
                                Dim TimeAsDate As Date = Convert.ToDateTime(TimeString).ToShortTimeString
                                DateTimePicker26.Text = TimeAsDate
                            Else
                                DateTimePicker26.Text = System.DateTime.Now.ToShortTimeString
                            End If
                        End If
                    End If
                End If
            Else
                ' Each radio change re-runs FreeSpaceDeleteControlsChanged. With no radio checked,
                ' that handler leaves associatedText1 alone, so the Nothing assigned next stays in
                ' place.
                RadioButton26a.Checked = False
                RadioButton26b.Checked = False
                RadioButton26c.Checked = False
                PolicyControl26.associatedText1 = Nothing
            End If

            ' The controls are enabled or disabled after their values are set, so they always
            ' match the switch state whichever branch ran.
            RadioButton26a.Enabled = sender.checked
            RadioButton26b.Enabled = sender.checked
            RadioButton26c.Enabled = sender.checked
            DateTimePicker26.Enabled = sender.checked
            CheckBox26a.Enabled = sender.checked

        Catch ex As Exception
            ' Logs the method signature, the base exception and the message, then reports the
            ' failure through PhoneErrorHome with objHost. Every method below handles errors the
            ' same way.
            Logevent([Reflection].MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim objSerialKeyHelpers As New SerialKeyHelpers
            objSerialKeyHelpers.PhoneErrorHome(objHost, "ucLocationScreen." + [Reflection].MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the schedule text from the controls whenever any of them changes. The result is
    ''' "&lt;day|week|month&gt; at (or after) &lt;time&gt;", without "(or after)" when CheckBox26a
    ''' is ticked. Example: weekly radio, box ticked and picker "3:00 PM" give "week at 3:00 PM".
    ''' With no radio checked, associatedText1 keeps its previous value, but associatedText2 still
    ''' receives the raw picker text.
    ''' </summary>
    Private Sub FreeSpaceDeleteControlsChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker26.ValueChanged, RadioButton26a.CheckedChanged, RadioButton26b.CheckedChanged, RadioButton26c.CheckedChanged, CheckBox26a.CheckedChanged
        Try
            Dim TimeToUse As String = DateTimePicker26.Text

            If RadioButton26a.Checked Then
                ' The "(or after)" form is written first and then overwritten when the exact-time
                ' box is ticked.
                PolicyControl26.associatedText1 = "day at (or after) " + TimeToUse
                If CheckBox26a.Checked Then
                    PolicyControl26.associatedText1 = "day at " + TimeToUse
                End If
            ElseIf RadioButton26b.Checked Then
                PolicyControl26.associatedText1 = "week at (or after) " + TimeToUse
                If CheckBox26a.Checked Then
                    PolicyControl26.associatedText1 = "week at " + TimeToUse
                End If
            ElseIf RadioButton26c.Checked Then
                PolicyControl26.associatedText1 = "month at (or after) " + TimeToUse
                If CheckBox26a.Checked Then
                    PolicyControl26.associatedText1 = "month at " + TimeToUse
                End If
            End If
            PolicyControl26.associatedText2 = DateTimePicker26.Text
            SetSaveButtonCondition1()
        Catch ex As Exception
            Logevent([Reflection].MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim objSerialKeyHelpers As New SerialKeyHelpers
            objSerialKeyHelpers.PhoneErrorHome(objHost, "ucLocationScreen." + [Reflection].MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

#End Region

#Region "Scan Email Attachments"

    ''' <summary>
    ''' Runs when PolicyControl29 changes state. The branch is chosen by PolicyStateOnScreen, not by
    ''' sender. When the policy is on, a working value in associatedText1 wins; otherwise the saved
    ''' PolicyExtraData1 is used; with neither, every checkbox is ticked as the default.
    ''' </summary>
    Public Sub OnSwitch_PolicyDisableWebMail(ByVal sender As Object, ByVal e As System.EventArgs) Handles PolicyControl29.CurrentPolicyState
        Try
            ToggleWebMailCheckboxes(sender.checked)
            If PolicyControl29.PolicyStateOnScreen Then
                If Not PolicyControl29.associatedText1 = Nothing Then
                    ' Restores the checkboxes from the working value. This keeps edits made
                    ' earlier in the session when the switch is turned off and on again.
                    updateWebMailDisplay()
                ElseIf PolicyControl29.PolicyExtraData1 Is Nothing Then
                    'No Previous setting, set defaults
                    CheckWebMailCheckboxes(True)
                Else ' There is a previous setting saved
                    ' updateWebMailDisplay reads only associatedText1, so the saved value is
                    ' copied there before the call.
                    PolicyControl29.associatedText1 = PolicyControl29.PolicyExtraData1
                    updateWebMailDisplay()
                End If
            ElseIf Not PolicyControl29.PolicyStateOnScreen And PolicyControl29.associatedText1 Is Nothing Then
                sender.tostring
                ' Unticking each box fires OnChange_PolicyWebMail, which writes "000000000000000"
                ' into associatedText1. The next line runs afterwards and resets it to Nothing.
                CheckWebMailCheckboxes(False)
                PolicyControl29.associatedText1 = Nothing
            End If
        Catch ex As Exception
            Logevent([Reflection].MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim objSerialKeyHelpers As New SerialKeyHelpers
            objSerialKeyHelpers.PhoneErrorHome(objHost, "ucLocationScreen." + [Reflection].MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Any webmail checkbox change re-encodes all 15 boxes into associatedText1 and refreshes the
    ''' save button. A change to CheckBox29f is also mirrored into CheckBox25c when PolicyControl25
    ''' is on screen.
    ''' </summary>
    Public Sub OnChange_PolicyWebMail(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox29a.CheckedChanged, CheckBox29b.CheckedChanged, CheckBox29c.CheckedChanged, CheckBox29e.CheckedChanged, CheckBox29f.CheckedChanged, CheckBox29h.CheckedChanged, CheckBox29i.CheckedChanged, CheckBox29k.CheckedChanged, CheckBox29l.CheckedChanged, CheckBox29m.CheckedChanged, CheckBox29n.CheckedChanged, CheckBox29j.CheckedChanged, CheckBox29o.CheckedChanged
        Try
            PolicyControl29.associatedText1 = getCurrentWebMailValue()
            SetSaveButtonCondition1()
            ' The sender is identified by a case-insensitive comparison of control names.
            If sender.name.ToLower = CheckBox29f.Name.ToLower Then ' we clicked *.rtf checkbox 
                If PolicyControl25.PolicyStateOnScreen Then ' show as checked in powerful attachment blocker if blocker is enabled on screen
                    ' CheckBox25c is assigned only when the two boxes differ.
                    If Not CheckBox29f.Checked = CheckBox25c.Checked Then
                        CheckBox25c.Checked = CheckBox29f.Checked
                    End If
                End If
            End If
        Catch ex As Exception
            Logevent([Reflection].MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim objSerialKeyHelpers As New SerialKeyHelpers
            objSerialKeyHelpers.PhoneErrorHome(objHost, "ucLocationScreen." + [Reflection].MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps CheckBox29d and CheckBox29g in step. Setting the other box fires
    ''' OnChange_PolicyWebMailCheck29g, which finds both states equal and changes nothing, so the
    ''' mutual updates stop after one round.
    ''' </summary>
    Public Sub OnChange_PolicyWebMailCheck29d(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox29d.CheckedChanged
        Try
            If CheckBox29d.Checked = True AndAlso CheckBox29g.Checked = False Then
                CheckBox29g.Checked = True
            End If

            If CheckBox29d.Checked = False AndAlso CheckBox29g.Checked = True Then
                CheckBox29g.Checked = False
            End If
            ' Re-encoded after the linked box has been adjusted, so the stored string shows both
            ' boxes in the same state.
            PolicyControl29.associatedText1 = getCurrentWebMailValue()
            SetSaveButtonCondition1()
        Catch ex As Exception
            Logevent([Reflection].MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim objSerialKeyHelpers As New SerialKeyHelpers
            objSerialKeyHelpers.PhoneErrorHome(objHost, "ucLocationScreen." + [Reflection].MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The mirror of the CheckBox29d handler: a change here drags CheckBox29d to the same state,
    ''' and the other handler then sees them equal and stops.
    ''' </summary>
    Public Sub OnChange_PolicyWebMailCheck29g(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox29g.CheckedChanged
        Try
            If CheckBox29g.Checked = True AndAlso CheckBox29d.Checked = False Then
                CheckBox29d.Checked = True
            End If

            If CheckBox29g.Checked = False AndAlso CheckBox29d.Checked = True Then
                CheckBox29d.Checked = False
            End If
            PolicyControl29.associatedText1 = getCurrentWebMailValue()
            SetSaveButtonCondition1()
        Catch ex As Exception
            Logevent([Reflection].MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim objSerialKeyHelpers As New SerialKeyHelpers
            objSerialKeyHelpers.PhoneErrorHome(objHost, "ucLocationScreen." + [Reflection].MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Encodes the 15 boxes in order a to o, one character each: 1 if checked, 0 if not. Example:
    ''' only a and c checked gives "101000000000000". This order must match the indexes in
    ''' updateWebMailDisplay; CheckBox29j is at position 9. On error it returns an empty string.
    ''' </summary>
    Public Function getCurrentWebMailValue() As String
        Try
            Return Convert.ToInt32(CheckBox29a.Checked).ToString & Convert.ToInt32(CheckBox29b.Checked).ToString & _
            Convert.ToInt32(CheckBox29c.Checked).ToString & Convert.ToInt32(CheckBox29d.Checked).ToString & _
            Convert.ToInt32(CheckBox29e.Checked).ToString & Convert.ToInt32(CheckBox29f.Checked).ToString & _
            Convert.ToInt32(CheckBox29g.Checked).ToString & Convert.ToInt32(CheckBox29h.Checked).ToString & _
            Convert.ToInt32(CheckBox29i.Checked).ToString & Convert.ToInt32(CheckBox29j.Checked).ToString & _
            Convert.ToInt32(CheckBox29k.Checked).ToString & Convert.ToInt32(CheckBox29l.Checked).ToString & _
            Convert.ToInt32(CheckBox29m.Checked).ToString & Convert.ToInt32(CheckBox29n.Checked).ToString & _
            Convert.ToInt32(CheckBox29o.Checked).ToString
        Catch ex As Exception
            Logevent([Reflection].MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim objSerialKeyHelpers As New SerialKeyHelpers
            objSerialKeyHelpers.PhoneErrorHome(objHost, "ucLocationScreen." + [Reflection].MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Decodes associatedText1 back into the 15 checkboxes, in the same order as
    ''' getCurrentWebMailValue. Values of any other length leave the boxes untouched.
    ''' </summary>
    Public Sub updateWebMailDisplay() 'update content in form based on current config
        Try
            ' The value is copied to a local first. Each assignment below fires
            ' OnChange_PolicyWebMail, which rewrites associatedText1 partway through, and decoding
            ' must continue from the original string.
            Dim CurrentValue = PolicyControl29.associatedText1
            ' Each character is converted to a number. A non-digit throws, leaves the remaining
            ' boxes unchanged and goes to the Catch; any digit other than 1 unticks its box.
            If CurrentValue.Length = 15 Then
                If CType(CurrentValue.Substring(0, 1), Double) = 1 Then CheckBox29a.Checked = True Else CheckBox29a.Checked = False
                If CType(CurrentValue.Substring(1, 1), Double) = 1 Then CheckBox29b.Checked = True Else CheckBox29b.Checked = False
                If CType(CurrentValue.Substring(2, 1), Double) = 1 Then CheckBox29c.Checked = True Else CheckBox29c.Checked = False
                If CType(CurrentValue.Substring(3, 1), Double) = 1 Then CheckBox29d.Checked = True Else CheckBox29d.Checked = False
                If CType(CurrentValue.Substring(4, 1), Double) = 1 Then CheckBox29e.Checked = True Else CheckBox29e.Checked = False
                If CType(CurrentValue.Substring(5, 1), Double) = 1 Then CheckBox29f.Checked = True Else CheckBox29f.Checked = False
                ' Because CheckBox29d and CheckBox29g are linked, the digit at index 6 decides
                ' both. For example, index 3 = 1 and index 6 = 0 first ticks both boxes and then
                ' unticks both.
                If CType(CurrentValue.Substring(6, 1), Double) = 1 Then CheckBox29g.Checked = True Else CheckBox29g.Checked = False
                If CType(CurrentValue.Substring(7, 1), Double) = 1 Then CheckBox29h.Checked = True Else CheckBox29h.Checked = False
                If CType(CurrentValue.Substring(8, 1), Double) = 1 Then CheckBox29i.Checked = True Else CheckBox29i.Checked = False
                If CType(CurrentValue.Substring(9, 1), Double) = 1 Then CheckBox29j.Checked = True Else CheckBox29j.Checked = False
                If CType(CurrentValue.Substring(10, 1), Double) = 1 Then CheckBox29k.Checked = True Else CheckBox29k.Checked = False
                If CType(CurrentValue.Substring(11, 1), Double) = 1 Then CheckBox29l.Checked = True Else CheckBox29l.Checked = False
                If CType(CurrentValue.Substring(12, 1), Double) = 1 Then CheckBox29m.Checked = True Else CheckBox29m.Checked = False
                If CType(CurrentValue.Substring(13, 1), Double) = 1 Then CheckBox29n.Checked = True Else CheckBox29n.Checked = False
                If CType(CurrentValue.Substring(14, 1), Double) = 1 Then CheckBox29o.Checked = True Else CheckBox29o.Checked = False
            End If
        Catch ex As Exception
            Logevent([Reflection].MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim objSerialKeyHelpers As New SerialKeyHelpers
            objSerialKeyHelpers.PhoneErrorHome(objHost, "ucLocationScreen." + [Reflection].MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Enables or disables all 15 webmail checkboxes together; their values are left unchanged.
    ''' </summary>
    Public Sub ToggleWebMailCheckboxes(ByVal desiredState As Boolean)
        Try
            CheckBox29a.Enabled = desiredState
            CheckBox29b.Enabled = desiredState
            CheckBox29c.Enabled = desiredState
            CheckBox29d.Enabled = desiredState
            CheckBox29e.Enabled = desiredState
            CheckBox29g.Enabled = desiredState
            CheckBox29f.Enabled = desiredState
            CheckBox29h.Enabled = desiredState
            CheckBox29i.Enabled = desiredState
            CheckBox29j.Enabled = desiredState
            CheckBox29k.Enabled = desiredState
            CheckBox29l.Enabled = desiredState
            CheckBox29m.Enabled = desiredState
            CheckBox29n.Enabled = desiredState
            CheckBox29o.Enabled = desiredState

        Catch ex As Exception
            Logevent([Reflection].MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim objSerialKeyHelpers As New SerialKeyHelpers
            objSerialKeyHelpers.PhoneErrorHome(objHost, "ucLocationScreen." + [Reflection].MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets all 15 boxes to the same state. Each change fires the change handlers, so
    ''' associatedText1 ends as fifteen matching digits. CheckBox29d and CheckBox29g move together,
    ''' so their linking handlers do not fight.
    ''' </summary>
    Public Sub CheckWebMailCheckboxes(ByVal desiredState As Boolean)
        Try
            CheckBox29a.Checked = desiredState
            CheckBox29b.Checked = desiredState
            CheckBox29c.Checked = desiredState
            CheckBox29d.Checked = desiredState
            CheckBox29e.Checked = desiredState
            CheckBox29g.Checked = desiredState
            CheckBox29f.Checked = desiredState
            CheckBox29h.Checked = desiredState
            CheckBox29i.Checked = desiredState
            CheckBox29j.Checked = desiredState
            CheckBox29k.Checked = desiredState
            CheckBox29l.Checked = desiredState
            CheckBox29m.Checked = desiredState
            CheckBox29n.Checked = desiredState
            CheckBox29o.Checked = desiredState
        Catch ex As Exception
            Logevent([Reflection].MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim objSerialKeyHelpers As New SerialKeyHelpers
            objSerialKeyHelpers.PhoneErrorHome(objHost, "ucLocationScreen." + [Reflection].MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Runs when PolicyControl30 changes state and follows the same order of steps as the webmail
    ''' switch. When the policy is on, the working value in associatedText1 is used first, then the
    ''' saved PolicyExtraData1, then the all-ticked default.
    ''' </summary>
    Public Sub OnSwitch_PolicyDisableSocial(ByVal sender As Object, ByVal e As System.EventArgs) Handles PolicyControl30.CurrentPolicyState
        Try
            EnableSocialCheckboxes(sender.checked)

            If PolicyControl30.PolicyStateOnScreen Then
                If Not PolicyControl30.associatedText1 = Nothing Then
                    updateSocialDisplay()
                ElseIf PolicyControl30.PolicyExtraData1 Is Nothing Then
                    'No Previous setting, set defaults
                    CheckSocialCheckboxes(True)
                Else ' There is a previous setting saved
                    ' The saved value becomes the working value before the display is refreshed,
                    ' and later checkbox changes overwrite it.
                    PolicyControl30.associatedText1 = PolicyControl30.PolicyExtraData1
                    updateSocialDisplay()
                End If
            ElseIf Not PolicyControl30.PolicyStateOnScreen And PolicyControl30.associatedText1 Is Nothing Then
                sender.tostring
                ' Any working value produced while the boxes are cleared is discarded by the next
                ' line, which leaves associatedText1 as Nothing.
                CheckSocialCheckboxes(False)
                PolicyControl30.associatedText1 = Nothing
            End If
        Catch ex As Exception
            Logevent([Reflection].MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim objSerialKeyHelpers As New SerialKeyHelpers
            objSerialKeyHelpers.PhoneErrorHome(objHost, "ucLocationScreen." + [Reflection].MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Any of the 19 social checkboxes re-encodes the whole group into associatedText1 and
    ''' refreshes the save button.
    ''' </summary>
    Public Sub OnChange_PolicySocial(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox30a.CheckedChanged, CheckBox30b.CheckedChanged, CheckBox30c.CheckedChanged, CheckBox30d.CheckedChanged, CheckBox30e.CheckedChanged, CheckBox30f.CheckedChanged, CheckBox30g.CheckedChanged, CheckBox30h.CheckedChanged, CheckBox30i.CheckedChanged, CheckBox30j.CheckedChanged, CheckBox30k.CheckedChanged, CheckBox30l.CheckedChanged, CheckBox30m.CheckedChanged, CheckBox30n.CheckedChanged, CheckBox30o.CheckedChanged, CheckBox30p.CheckedChanged, CheckBox30q.CheckedChanged, CheckBox30r.CheckedChanged, CheckBox30s.CheckedChanged
        Try
            PolicyControl30.associatedText1 = getCurrentSocialValue()
            SetSaveButtonCondition1()
        Catch ex As Exception
            Logevent([Reflection].MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim objSerialKeyHelpers As New SerialKeyHelpers
            objSerialKeyHelpers.PhoneErrorHome(objHost, "ucLocationScreen." + [Reflection].MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Encodes the 19 boxes in order a to s as 1 or 0. Example: only CheckBox30s checked gives
    ''' eighteen 0s followed by a 1. On error it returns an empty string.
    ''' </summary>
    Public Function getCurrentSocialValue() As String
        Try
            Return Convert.ToInt32(CheckBox30a.Checked).ToString & Convert.ToInt32(CheckBox30b.Checked).ToString & _
        Convert.ToInt32(CheckBox30c.Checked).ToString & Convert.ToInt32(CheckBox30d.Checked).ToString & _
        Convert.ToInt32(CheckBox30e.Checked).ToString & Convert.ToInt32(CheckBox30f.Checked).ToString & _
        Convert.ToInt32(CheckBox30g.Checked).ToString & Convert.ToInt32(CheckBox30h.Checked).ToString & _
        Convert.ToInt32(CheckBox30i.Checked).ToString & Convert.ToInt32(CheckBox30j.Checked).ToString & _
        Convert.ToInt32(CheckBox30k.Checked).ToString & Convert.ToInt32(CheckBox30l.Checked).ToString & _
        Convert.ToInt32(CheckBox30m.Checked).ToString & Convert.ToInt32(CheckBox30n.Checked).ToString & _
        Convert.ToInt32(CheckBox30o.Checked).ToString & Convert.ToInt32(CheckBox30p.Checked).ToString & _
        Convert.ToInt32(CheckBox30q.Checked).ToString & Convert.ToInt32(CheckBox30r.Checked).ToString & _
        Convert.ToInt32(CheckBox30s.Checked).ToString
        Catch ex As Exception
            Logevent([Reflection].MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim objSerialKeyHelpers As New SerialKeyHelpers
            objSerialKeyHelpers.PhoneErrorHome(objHost, "ucLocationScreen." + [Reflection].MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
            Return ""
        End Try
    End Function


End Class

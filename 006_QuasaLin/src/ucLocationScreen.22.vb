' Handles a policy control's undo request on the location screen, choosing a path from the
' policy's temp-delay length: above one toggles a temporary block or exception, minus one ends a
' delayed undo, and one runs a standard undo. Each path records the change through ModEvent and,
' on success, updates the policy object's temp-block fields, writes location values through
' objHost, sends the change to endpoints with TransmitUndoCommandToTarget and writes an action-log
' entry. The policy argument is late-bound, so its members are resolved at run time. After the Try
' block, every path clears cached location XML, rebuilds the UI and reports, and lifts the
' dependency-alert suppression set on entry.
Partial Public Class ucLocationScreen
    Inherits UserControl

    ''' <summary>
    ''' policyObject has no declared type, so it is Object and every member access on it is
    ''' late-bound. A missing member therefore fails at run time and lands in the Catch block rather
    ''' than failing to compile.
    ''' </summary>
    Public Sub PromptLocationUndo(ByVal policyObject)
        ' Set before any work and cleared only at the very end, so dependency alerts stay
        ' suppressed through the control toggling and through the refresh calls after the Try
        ' block.
        SupressDependencyAlerts = True
        'This Function handles logic And mechanism of temporary undos
        Try
            Dim locPolicy As String = policyObject.PolicyDBTableName
            ' This value selects the branch below: greater than 1, exactly -1, or exactly 1. Zero
            ' and values below -1 match no branch, so the Try body does nothing and only the
            ' refresh at the end runs.
            Dim tempLengthNum As Integer = policyObject.PolicyTempBlockDelay
            Logevent("PromptLocationUndo: " & locPolicy.ToString & " - Delay Length: " & tempLengthNum.ToString)
            ' "0" survives only if TargetsallComputers is neither True nor False. Otherwise the
            ' next two checks always set "1" or "2", and the later name checks override that.
            Dim TargetID = "0"
            If policyObject.TargetsallComputers = True Then
                'Entire location
                TargetID = "1"
            End If
            If policyObject.TargetsallComputers = False Then
                'Clients
                TargetID = "2"
            End If
            ' Name-based overrides run after the all-computers test, so PolicyControl13 always
            ' ends up with "3" and PolicyControl11 with "4", whatever TargetsallComputers holds.
            If policyObject.Name = "PolicyControl13" Then
                'Eevntlog
                TargetID = "3"
            End If
            If policyObject.Name = "PolicyControl11" Then
                TargetID = "4"
            End If
            If policyObject.Name = "PolicyControl53" Then
                ' Reads the form's PolicyControl53 field directly rather than policyObject. Extra
                ' data "1", "2" and "3" map to targets "2", "4" and "1"; for example, extra data
                ' "3" gives "1". Any other value keeps the target chosen by TargetsallComputers.
                If PolicyControl53.PolicyExtraData1 = "1" Then
                    TargetID = "2"
                End If
                If PolicyControl53.PolicyExtraData1 = "2" Then
                    TargetID = "4"
                End If
                If PolicyControl53.PolicyExtraData1 = "3" Then
                    TargetID = "1"
                End If
            End If
            Logevent("Exception targeting: " & TargetID.ToString)

            ' Within this branch, PolicyInTempBlock decides the direction: when it is set, the
            ' existing temporary block is cleared, and otherwise a new one is applied.
            If tempLengthNum > 1 Then
                'Start temp block/delay processing
                If CBool(policyObject.PolicyInTempBlock) Then
                    'Clear the temp block
                    Dim ColumnTWID As String = policyObject.tag
                    Logevent("ColumnTWID: " & ColumnTWID.ToString)
                    ' The clear path passes empty time, length, code and target values, and True
                    ' as the sixth flag. True is also used on the delayed-undo removal in this
                    ' method, while both apply paths pass False.
                    If ModEvent(ColumnTWID.ToString, String.Empty, String.Empty, String.Empty, String.Empty, True, False) Then
                        ' The three temp-block fields are reset together so the next call on this
                        ' policy takes the apply path.
                        policyObject.PolicyTempBlockDelay = 0
                        policyObject.PolicyTempBlockStartTime = Nothing
                        policyObject.PolicyInTempBlock = False
                        ' This blocks the calling thread for three seconds before the controls are
                        ' restored, so the screen does not respond during that time.
                        Threading.Thread.Sleep(3000)
                        If locPolicy = "twnDisableMSI" Then
                            ' The radio button is unchecked and then checked so that
                            ' CheckedChanged fires even when it was already checked. Setting
                            ' Checked to its current value raises no event. The text assigned here
                            ' matches the strings the apply path maps back to "1" and "2".
                            If PolicyControl10.PolicyExtraData1 = "1" Then
                                PolicyControl10.associatedText1 = "MSI"
                                RadioButton10a.Checked = False
                                RadioButton10a.Checked = True
                            End If
                            If PolicyControl10.PolicyExtraData1 = "2" Then
                                PolicyControl10.associatedText1 = "unmanaged MSI"
                                RadioButton10b.Checked = False
                                RadioButton10b.Checked = True
                            End If
                        End If
                        If locPolicy = "twnEnableSmartScreen" Then
                            If PolicyControl14.PolicyExtraData1 = "1" Then
                                ' The same toggle trick is used here. "required To get admin
                                ' approval" is later matched by the apply path's
                                ' Contains("required") test.
                                PolicyControl14.associatedText1 = "warned"
                                RadioButton14a.Checked = False
                                RadioButton14a.Checked = True
                            End If
                            If PolicyControl14.PolicyExtraData1 = "2" Then
                                PolicyControl14.associatedText1 = "required To get admin approval"
                                RadioButton14b.Checked = False
                                RadioButton14b.Checked = True
                            End If
                        End If
                        If locPolicy = "twnDisableRdp" Then
                            ' RDP scope is shown with two checkboxes. Extra data "3" checks both,
                            ' and the text "workstations", "servers" or "computers" is what the
                            ' apply path maps back to 1, 2 or 3.
                            If PolicyControl53.PolicyExtraData1 = "1" Then
                                PolicyControl53.associatedText1 = "workstations"
                                CheckBox53a.Checked = True
                                CheckBox53b.Checked = False
                            End If
                            If PolicyControl53.PolicyExtraData1 = "2" Then
                                PolicyControl53.associatedText1 = "servers"
                                CheckBox53a.Checked = False
                                CheckBox53b.Checked = True
                            End If
                            If PolicyControl53.PolicyExtraData1 = "3" Then
                                PolicyControl53.associatedText1 = "computers"
                                CheckBox53a.Checked = True
                                CheckBox53b.Checked = True
                            End If
                        End If
                        ' Re-enables the policy control itself, and then the sub-controls
                        ' belonging to the policy named in locPolicy, reversing the lock applied
                        ' when the temporary block was set.
                        policyObject.enabled = True
                        If locPolicy = "twnRestrictLocalAdminTools" Then
                            ToggleRlatCheckboxes(True)
                        End If
                        If locPolicy = "twnEnableUAC" Then
                            TrackBarUAC.Enabled = True
                        End If
                        If locPolicy = "twnDisableMSI" Then
                            RadioButton10a.Enabled = True
                            RadioButton10b.Enabled = True
                        End If
                        If locPolicy = "twtEnableSvrFirewall" Then
                            CheckBox11.Enabled = True
                        End If
                        If locPolicy = "twnEnableSmartScreen" Then
                            RadioButton14a.Enabled = True
                            RadioButton14b.Enabled = True
                        End If
                        If locPolicy = "twnDisableCloudStorage" Then
                            ToggleCloudCheckboxes(True)
                        End If
                        If locPolicy = "twnBlockWebmail" Then
                            ToggleWebMailCheckboxes(True)
                        End If
                        If locPolicy = "twnBlockSocial" Then
                            EnableSocialCheckboxes(True)
                        End If
                        If locPolicy = "twtEnableWksFirewall" Then
                            CheckBox31.Enabled = True
                        End If
                        If locPolicy = "twnMonitorEventLogClear" Then
                            CheckBox42a.Enabled = True
                        End If
                        If locPolicy = "twnAlertUnencrypted" Then
                            CheckBox43a.Enabled = True
                            CheckBox43b.Enabled = True
                        End If
                        If locPolicy = "twnDisableAppDataExe" Then
                            CheckBox46a.Enabled = True
                            CheckBox46b.Enabled = True
                            CheckBox46c.Enabled = True
                        End If
                        If locPolicy = "twnDisableRdp" Then
                            GroupBox53.Enabled = True
                        End If
                        If locPolicy = "twnEnableTWAPS" Then
                            TrackBar55a.Enabled = True
                            TrackBar55b.Enabled = True
                            CheckBox55a.Enabled = True
                        End If
                        ' The action-log entry is written only when ModEvent reported success. On
                        ' failure the user sees a message and the policy's temp-block fields are
                        ' left unchanged.
                        WriteTwActionLog("Removed temporary block from policy \'" & policyObject.PolicyDisplayName & "\'.", False)
                    Else
                        MessageBox.Show("An error occurred when attempting to remove the temporary exception.  The exception has not been removed, please try again.", "Temporary Exception Failure", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                Else
                    'Apply the temp block By passing in parameters.
                    Dim ColumnTWID As String = policyObject.tag
                    ' The start time is stored as text in "h:mm tt" form, for example "3:05 PM",
                    ' and the same string is saved into PolicyTempBlockStartTime after ModEvent
                    ' succeeds.
                    Dim timeRightNow = DateTime.Now.ToString("h:mm tt")
                    Dim modifiedAsc1 = String.Empty
                    ' This first value is used only for the log lines that follow. When
                    ' associatedText1 is not Nothing, the mapping block below recomputes
                    ' modifiedAsc1, so the logged value can be display text while the code
                    ' actually sent is numeric.
                    If policyObject.associatedText1 = Nothing Then
                        'temporary block
                        modifiedAsc1 = "1"
                    Else
                        'temporary exception
                        modifiedAsc1 = policyObject.associatedText1.ToString
                    End If
                    Logevent("ColumnTWID: " & ColumnTWID.ToString)
                    Logevent("timeRightNow: " & timeRightNow.ToString)
                    Logevent("delayLength: " & tempLengthNum.ToString)
                    Logevent("modifiedAsc1: " & modifiedAsc1.ToString)
                    Logevent("TargetTypeID: " & TargetID.ToString)
                    ' The tests run in sequence on the running value. Once one converts the text
                    ' to a digit, later text tests no longer match, because "1" and "2" contain
                    ' none of the later patterns. For example, "MSI" becomes "1" and then stays
                    ' "1". Text matching none of the tests is sent unchanged.
                    If policyObject.associatedText1 IsNot Nothing Then
                        modifiedAsc1 = policyObject.associatedText1.ToString
                        If modifiedAsc1.ToUpper = "MSI" Then
                            modifiedAsc1 = "1"
                        End If
                        If modifiedAsc1.ToLower = "unmanaged msi" Then
                            modifiedAsc1 = "2"
                        End If
                        If modifiedAsc1.ToLower = "warned" Then
                            modifiedAsc1 = "1"
                        End If
                        If modifiedAsc1.ToLower.Contains("required") Then
                            modifiedAsc1 = "2"
                        End If
                        If modifiedAsc1 = "." Then
                            modifiedAsc1 = "1"
                        End If
                        ' Text containing "using" is replaced by the policy's PolicyExtraData1
                        ' rather than by a fixed digit.
                        If modifiedAsc1.ToLower.Contains("using") Then
                            modifiedAsc1 = policyObject.PolicyExtraData1
                        End If
                        ' These mappings apply only to PolicyControl53, so "servers" on any other
                        ' policy is passed through as-is.
                        If policyObject.Name.tolower = "policycontrol53" Then
                            If modifiedAsc1.ToLower = "workstations" Then
                                modifiedAsc1 = "1"
                            End If
                            If modifiedAsc1.ToLower = "servers" Then
                                modifiedAsc1 = "2"
                            End If
                            If modifiedAsc1.ToLower = "computers" Then
                                modifiedAsc1 = "3"
                            End If
                        End If
                        ' For PolicyControl44, the code is rebuilt entirely from PolicyControl44's
                        ' two texts, replacing whatever the earlier mappings produced.
                        If policyObject.Name.tolower = "policycontrol44" Then
                            'Complex stuff here
                            Dim thrown = PolicyControl44.associatedText1
                            Dim action1 As String = PolicyControl44.associatedText2
                            ' Removing " logon failures per " from text such as "5 logon failures
                            ' per day" leaves "5day". All digits are then extracted as the count
                            ' and removed to leave the period word.
                            Dim durstring = thrown.Replace(" logon failures per ", "")
                            ' Int32.Parse throws when the text has no digits, which sends control
                            ' to the Catch block with nothing recorded. Parsing and converting
                            ' back to String also drops leading zeros, so "05" becomes "5".
                            Dim num As String = int32.Parse(System.Text.RegularExpressions.Regex.Replace(durstring, "[^\d]", ""))
                            Dim durstring2 = durstring.Replace(num, "")
                            ' acttype is a String, so assigning an Integer stores its digit text.
                            ' An action text that matches none of the nine strings keeps "0". Each
                            ' string is accepted with or without a trailing space.
                            Dim acttype As String = 0
                            If action1 = "run an AV scan." Or action1 = "run an AV scan. " Then
                                acttype = 1
                            End If
                            If action1 = "run network Isolation." Or action1 = "run network Isolation. " Then
                                acttype = 2
                            End If
                            If action1 = "run an AV scan and network Isolation." Or action1 = "run an AV scan and network Isolation. " Then
                                acttype = 3
                            End If
                            If action1 = "immediately shutdown." Or action1 = "immediately shutdown. " Then
                                acttype = 4
                            End If
                            If action1 = "generate an alert ticket." Or action1 = "generate an alert ticket. " Then
                                acttype = 5
                            End If
                            If action1 = "run Lockout." Or action1 = "run Lockout. " Then
                                acttype = 6
                            End If
                            If action1 = "run an AV scan and Lockout." Or action1 = "run an AV scan and Lockout. " Then
                                acttype = 7
                            End If
                            If action1 = "run network Isolation and Lockout." Or action1 = "run network Isolation and Lockout. " Then
                                acttype = 8
                            End If
                            If action1 = "run an AV scan, network Isolate and Lockout." Or action1 = "run an AV scan, network Isolate and Lockout. " Then
                                acttype = 9
                            End If
                            ' The first digit combines the period with CheckBox44d: hour, day or
                            ' week give 1, 2 or 3 when it is unchecked, and 4, 5 or 6 when it is
                            ' checked. For example, "5 logon failures per day" with "run Lockout."
                            ' and the box unchecked gives "2" & "6" & "5" = "265". Any other
                            ' period word gives "0".
                            Select Case durstring2
                                Case "hour"
                                    If CheckBox44d.Checked = False Then
                                        thrown = "1" & acttype & num
                                    End If
                                    If CheckBox44d.Checked = True Then
                                        thrown = "4" & acttype & num
                                    End If
                                Case "day"
                                    If CheckBox44d.Checked = False Then
                                        thrown = "2" & acttype & num
                                    End If
                                    If CheckBox44d.Checked = True Then
                                        thrown = "5" & acttype & num
                                    End If
                                Case "week"
                                    If CheckBox44d.Checked = False Then
                                        thrown = "3" & acttype & num
                                    End If
                                    If CheckBox44d.Checked = True Then
                                        thrown = "6" & acttype & num
                                    End If
                                Case Else
                                    thrown = "0"
                            End Select

                            modifiedAsc1 = thrown
                        End If
                    Else
                        ' With no associated text, the code defaults to "1", the same value used
                        ' for a plain temporary block.
                        modifiedAsc1 = "1"
                    End If
                    ' ModEvent receives the policy's stored code, so a parse error above sends nothing.
                    If ModEvent(ColumnTWID.ToString, timeRightNow.ToString, tempLengthNum.ToString, modifiedAsc1.ToString, TargetID.ToString, False, False) Then
                        ' State is recorded only after ModEvent succeeds, so a failed call leaves
                        ' PolicyInTempBlock False and a later call will retry the apply path.
                        policyObject.PolicyTempBlockStartTime = timeRightNow
                        policyObject.PolicyTempBlockDelay = tempLengthNum
                        policyObject.PolicyInTempBlock = True
                        'Temporarily relax security On the endpoint(s)
                        TransmitUndoCommandToTarget(policyObject)
                        'Lock the controls so no more can be done this session
                        LockTempExceptControls()
                        WriteTwActionLog("Applied temporary block to policy \'" & policyObject.PolicyDisplayName & "\'.", False)
                    Else
                        MessageBox.Show("An error occurred when attempting to set the temporary exception.  The command has not been set, please use a full exception.", "Temporary Exception Failure", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            ElseIf tempLengthNum = -1 Then
                'This signals End of delay undo
                Dim ColumnTWID As String = policyObject.Tag.ToString
                ' "xUndoDel" in the time slot, with the sixth flag True, marks this as the end of
                ' a delayed undo rather than a new temporary block.
                If ModEvent(ColumnTWID.ToString, "xUndoDel", String.Empty, String.Empty, String.Empty, True, False) Then
                    Logevent("Event created!")
                    policyObject.PolicyTempBlockDelay = 0
                    policyObject.PolicyTempBlockStartTime = Nothing
                    policyObject.PolicyInTempBlock = False
                    ' Both strings are field lists passed to stored procedures. The first names
                    ' the policy as the EventTarget whose date values are deleted for this
                    ' location, and the second sets the policy's location value to *UNDO*.
                    Dim sSql1 As String = "<Table>" & vbCrLf & "    <field name=EventTarget>" & locPolicy & "</field>" & vbCrLf & "</Table>"
                    Dim sSql2 As String = "<Table>" & vbCrLf & "    <field name=" & locPolicy & ">*UNDO*</field>" & vbCrLf & "</Table>"
                    objHost.GetDataSet(String.Format("CALL TW_DeleteDateValues('" & sSql1 & "'," & mLocationID.ToString & ",0);"))
                    objHost.GetDataSet(String.Format("CALL TW_SetLocationValues(""" & sSql2 & """, " & mLocationID.ToString & ");"))
                    ' Removes this location's temporary-exemption row for the policy, matched on
                    ' the same Tag value that was passed to ModEvent.
                    objHost.GetDataSet(String.Format("DELETE FROM plugin_tw_tempexempts WHERE LocationId = '" & mLocationID.ToString & "' AND PolicyIndex = '" & ColumnTWID.ToString & "';"))
                    ' A follow-up undo event is recorded with the same 28800 length, code "1" and
                    ' seventh flag True used by the standard undo path. Its return value is not
                    ' checked.
                    ModEvent(ColumnTWID.ToString, Date.Now.ToString, "28800", "1", TargetID.ToString, False, True)
                    'Undo the undo each time
                    TransmitUndoCommandToTarget(policyObject)
                    ' Undoing twnLogLogonEvents also undoes PolicyControl51 and PolicyControl44
                    ' when either is stored as on. Each one runs ExecuteUnpromptedUndo with
                    ' locPolicy, then its own cleanup and a save, so both can trigger a save in
                    ' one call.
                    If locPolicy = "twnLogLogonEvents" Then
                        If PolicyControl51.PolicyStateOnDB = True Then
                            'Last Seen processing...
                            ExecuteUnpromptedUndo(locPolicy)
                            ManualUndoCleanUp(PolicyControl51)
                            btnSave_Click()
                        End If
                        If PolicyControl44.PolicyStateOnDB = True Then
                            'Consecutive logon faulures
                            ExecuteUnpromptedUndo(locPolicy)
                            ManualUndoCleanUp(PolicyControl44)
                            btnSave_Click()
                        End If
                    End If
                    ManualUndoCleanUp(policyObject)
                    WriteTwActionLog("Ran UNDO on policy \'" & policyObject.PolicyDisplayName & "\'.", False)
                Else
                    MessageBox.Show("An error occurred when attempting to remove the temporary exception.  The exception has not been removed, please try again.", "Temporary Exception Failure", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            ElseIf tempLengthNum = 1 Then
                'Normal undo processing
                Logevent("Starting Standard UNDO")
                ' The delay is zeroed before any database work, so it stays 0 even if ModEvent
                ' fails and Exit Try skips the rest.
                policyObject.PolicyTempBlockDelay = 0
                Dim sSql1 As String = "<Table>" & vbCrLf & "    <field name=EventTarget>" & locPolicy & "</field>" & vbCrLf & "</Table>"
                ' The ">0<" value remains for the seven policies excluded below; every other
                ' policy is switched to ">*UNDO*<" before being written.
                Dim sSql2 As String = "<Table>" & vbCrLf & "    <field name=" & locPolicy & ">0</field>" & vbCrLf & "</Table>"
                Logevent("Running undo for: " & locPolicy)
                ' These seven nested checks skip the *UNDO* marker and the ModEvent record for the
                ' named policies. Those policies go straight to the database writes with the value
                ' 0.
                If Not locPolicy = "twtLocalAdministratorNewName" Then
                    If Not locPolicy = "twnMonitorEventLogClear" Then
                        If Not locPolicy = "twnAlertExcessiveLogon" Then
                            If Not locPolicy = "twnAlertUnencrypted" Then
                                If Not locPolicy = "twnDisableGuestAcct" Then
                                    If Not locPolicy = "twtSecureDeleteTime" Then
                                        If Not locPolicy = "twnEnableTWAPS" Then
                                            'Standard processing
                                            sSql2 = sSql2.Replace(">0<", ">*UNDO*<")
                                            Dim modifiedAsc1 = String.Empty
                                            If policyObject.associatedText1 = Nothing Then
                                                'temporary block
                                                modifiedAsc1 = "1"
                                            Else
                                                'temporary exception
                                                modifiedAsc1 = policyObject.associatedText1.ToString
                                                ' Unlike the apply path, an empty associated text
                                                ' also falls back to "1", so this event is never
                                                ' recorded with an empty code.
                                                If String.IsNullOrEmpty(modifiedAsc1) Then
                                                    modifiedAsc1 = "1"
                                                End If
                                            End If
                                            ' In the "MM\/dd\/yyyy" format the escaped slashes are
                                            ' literal, so the date always uses "/" whatever the
                                            ' culture's date separator is.
                                            If ModEvent(policyObject.Tag.ToString, Date.Now.ToString("MM\/dd\/yyyy"), "28800", modifiedAsc1.ToString, TargetID.ToString, False, True) = False Then
                                                MessageBox.Show("An Error occurred When attempting To Set the undo.  The command has Not been undone, please wait a moment And try again.", "Undo Application Failure", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                                ' Exit Try skips the database writes, cleanup and
                                                ' transmission, but the refresh after the Try block
                                                ' still runs.
                                                Exit Try
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                ' The same pair of stored-procedure calls used by the delayed-undo path, here
                ' writing either *UNDO* or 0 depending on the policy.
                objHost.GetDataSet(String.Format("CALL TW_DeleteDateValues('" & sSql1 & "'," & mLocationID.ToString & ",0);"))
                objHost.GetDataSet(String.Format("CALL TW_SetLocationValues(""" & sSql2 & """, " & mLocationID.ToString & ");"))
                ManualUndoCleanUp(policyObject)
                ' For twnEnableTWAPS, the cached rows for every computer in this location are also
                ' deleted through SetSQL, which is used here instead of GetDataSet.
                If locPolicy = "twnEnableTWAPS" Then
                    'Cleanup TWAPS cache
                    Dim sSql As String = "DELETE FROM plugin_tw_twaps WHERE ComputerId IN(SELECT ComputerId FROM Computers WHERE LocationId = " & mLocationID.ToString & ");"
                    objHost.SetSQL(sSql.ToString)
                    Logevent("TWAPS cache cleared")
                End If
                If locPolicy = "twnLogLogonEvents" Then
                    If PolicyControl51.PolicyStateOnDB = True Then
                        'Last Seen processing...
                        ExecuteUnpromptedUndo(locPolicy)
                        ManualUndoCleanUp(PolicyControl51)
                        btnSave_Click()
                    End If
                    If PolicyControl44.PolicyStateOnDB = True Then
                        'Consecutive logon faulures
                        ExecuteUnpromptedUndo(locPolicy)
                        ManualUndoCleanUp(PolicyControl44)
                        btnSave_Click()
                    End If
                End If
                ' The command is sent to endpoints after the database is updated and any dependent
                ' logon policies are processed.
                TransmitUndoCommandToTarget(policyObject)

                WriteTwActionLog("Ran UNDO on policy \'" & policyObject.PolicyDisplayName & "\'.", False)
                ' Changes the save button image after the undo; no other path in this method does
                ' this.
                btnSave.Image = My.Resources.save_white
            End If
        Catch ex As Exception
            Dim spk As New SerialKeyHelpers
            ' Errors are reported through PhoneErrorHome with the method name and message, and
            ' also written to the local event log with the base exception.
            spk.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
            Logevent(System.Reflection.MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message & " Policy Object: " & policyObject.name)
        End Try
        ' These four cached values are cleared after every path, including exceptions and Exit
        ' Try, so the refresh calls that follow reload from the database.
        ConfigLastSeen = Nothing
        DatesLastSeen = Nothing
        PolicyConfigXML = Nothing
        PolicyDatesXML = Nothing
        ResetUI()
        RefreshAllLocationData()
        getExceptedPolicies()
        getTempExceptions()
        buildAdminReport()
        SupressDependencyAlerts = False
        ' IsInUndoProcess is cleared only here, after the UI and reports have been rebuilt.
        policyObject.IsInUndoProcess = False

    End Sub

End Class

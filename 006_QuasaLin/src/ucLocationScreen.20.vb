' Maps one stored policy record, made of a key and its raw value string, onto the matching
' PolicyControl and its companion inputs on this location screen. assignDbStateToPolicyObject
' treats any value other than "0" as enabled and then picks a branch by key. When enabled, the
' valued policies copy the raw string into associatedText1, and also into PolicyExtraData1 unless
' ProfilePreviewMode is set. Some of them also refresh track bars, text boxes or check boxes from
' that string. When disabled with no PolicyDateOnDB, the valued policies go through
' ManualUndoCleanUp. Every branch records the enabled flag in PolicyStateOnDB and calls
' disableSwitchForTempExcept when an enabled policy has temporary exceptions; three branches then
' refresh the dependency description, and any exception is logged and reported rather than
' rethrown.
Imports System.Web.Script.Serialization
Imports System.Security.Cryptography

Partial Public Class ucLocationScreen
    Inherits System.Windows.Forms.UserControl

#Region "Policy State Functions"

    ''' <summary>
    ''' Handles one policy per call: strPolicyAbvr chooses the Select Case branch and strData is the
    ''' raw stored value. Nothing is returned. The result is the set of properties written on the
    ''' matched PolicyControl and on the check boxes, text boxes or track bars tied to it.
    ''' </summary>
    Public Sub assignDbStateToPolicyObject(strPolicyAbvr As String, strData As String) 'configure the read data to the display
        Try
            ' Both flags start False and are only raised below, so a disabled policy can never be
            ' marked as having temporary exceptions.
            Dim boolEnabled = False
            Dim hasTempExcept = False

            ' Only the exact string "0" means off. Any other value, such as "1", "12" or a
            ' colon-separated record, counts as enabled and is then read by the branch for that
            ' key.
            If strData <> "0" Then boolEnabled = True
            ' VB's And does not short-circuit, so LocationHasTempExceptions is still called for a
            ' disabled policy and its result is discarded. hasTempExcept ends True only when the
            ' policy is on and the location reports temporary exceptions for this key.
            If boolEnabled And LocationHasTempExceptions(strPolicyAbvr) Then hasTempExcept = True

            ' A key that is not listed matches no branch, and no control is changed. Each listed
            ' key is tied to one fixed PolicyControl, and the control numbers do not follow the
            ' key order: twnDisableKeylogger uses PolicyControl13 and twnSetLogonMsg uses
            ' PolicyControl37. A new case must therefore name its own control.
            Select Case strPolicyAbvr

                ' The same raw string is decoded twice. With False, DecodeAdminNamePassword gives
                ' the text shown in TextBox1; with True, it gives the choice code compared below.
                Case "twtLocalAdministratorAccountName"

                    ' Both locals are filled only on the enabled path. On the disabled path they
                    ' stay Nothing and are never read.
                    Dim strAdminAccountName As String = Nothing
                    Dim strAdminChoice As String = Nothing
                    If boolEnabled Then
                        ' associatedText1 always receives the raw value, in preview mode too,
                        ' whereas PolicyExtraData1 is written only outside preview mode. The
                        ' text-box test at the end of this branch depends on that difference.
                        PolicyControl1.associatedText1 = strData
                        strAdminAccountName = DecodeAdminNamePassword(strData, False)
                        strAdminChoice = DecodeAdminNamePassword(strData, True)

                        ' Outside preview mode the raw value is stored and the check boxes are
                        ' left alone. In preview mode PolicyExtraData1 keeps its earlier value and
                        ' the check boxes are set from the decoded choice instead.
                        If Not ProfilePreviewMode Then
                            PolicyControl1.PolicyExtraData1 = strData
                        Else
                            ' The choice code includes its trailing colon. "0:" clears both boxes,
                            ' "1:" ticks only CheckBox1a, "2:" ticks only CheckBox1b and "3:"
                            ' ticks both. Any other code leaves both boxes as they were.
                            If strAdminChoice = "0:" Then
                                CheckBox1a.Checked = False
                                CheckBox1b.Checked = False
                            End If
                            If strAdminChoice = "1:" Then
                                CheckBox1a.Checked = True
                                CheckBox1b.Checked = False
                            End If
                            If strAdminChoice = "2:" Then
                                CheckBox1a.Checked = False
                                CheckBox1b.Checked = True
                            End If
                            If strAdminChoice = "3:" Then
                                CheckBox1a.Checked = True
                                CheckBox1b.Checked = True
                            End If
                        End If

                        ' Outside preview mode PolicyExtraData1 was just set to strData, so this
                        ' test is False and TextBox1 keeps its text. In preview mode it still
                        ' holds the earlier value, so a differing incoming value, for example "B"
                        ' against a stored "A", pushes the decoded name into TextBox1.
                        If PolicyControl1.PolicyExtraData1 <> strData Then
                            TextBox1.Text = strAdminAccountName
                        End If
                    Else
                        ' A disabled policy is cleaned up only when no PolicyDateOnDB is recorded.
                        ' When a date is present, its texts and extra data are not touched here
                        ' and only the state flag changes below.
                        If PolicyControl1.PolicyDateOnDB Is Nothing Then
                            ManualUndoCleanUp(PolicyControl1)
                        End If
                    End If
                    ' Assigned on both paths after any extra data has been written. It is skipped
                    ' only when an earlier step in this branch throws.
                    PolicyControl1.PolicyStateOnDB = boolEnabled
                    ' Reached only for an enabled policy, because hasTempExcept requires
                    ' boolEnabled. The control and the key are passed together so that the call
                    ' acts on this policy's switch.
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl1, strPolicyAbvr)

                ' A separate copy of the account-name branch using PolicyControl2, TextBox2 and
                ' CheckBox2a/2b with the same "0:" to "3:" codes. Edits made to one branch do not
                ' carry over to the other.
                Case "twtLocalAdministratorNewName"

                    Dim strAdminAccountName As String = Nothing
                    Dim strAdminChoice As String = Nothing
                    If boolEnabled Then
                        PolicyControl2.associatedText1 = strData
                        strAdminAccountName = DecodeAdminNamePassword(strData, False)
                        strAdminChoice = DecodeAdminNamePassword(strData, True)
                        If Not ProfilePreviewMode Then
                            PolicyControl2.PolicyExtraData1 = strData
                        Else
                            ' Same colon-suffixed mapping as for CheckBox1a/1b, and it applies
                            ' only in preview mode.
                            If strAdminChoice = "0:" Then
                                CheckBox2a.Checked = False
                                CheckBox2b.Checked = False
                            End If
                            If strAdminChoice = "1:" Then
                                CheckBox2a.Checked = True
                                CheckBox2b.Checked = False
                            End If
                            If strAdminChoice = "2:" Then
                                CheckBox2a.Checked = False
                                CheckBox2b.Checked = True
                            End If
                            If strAdminChoice = "3:" Then
                                CheckBox2a.Checked = True
                                CheckBox2b.Checked = True
                            End If
                        End If

                        ' As with TextBox1, the decoded name reaches TextBox2 only in preview
                        ' mode, and only when the incoming value differs from what PolicyControl2
                        ' already held.
                        If PolicyControl2.PolicyExtraData1 <> strData Then
                            TextBox2.Text = strAdminAccountName
                        End If
                    Else
                        If PolicyControl2.PolicyDateOnDB Is Nothing Then
                            ManualUndoCleanUp(PolicyControl2)
                        End If
                    End If
                    PolicyControl2.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl2, strPolicyAbvr)

                ' On/off-only policy. No value is read and no cleanup is done when it is disabled.
                ' The branch only records the state and applies the temporary-exception handling,
                ' like the other state-only branches that follow.
                Case "twcDisableLocalAdministratorAccount"

                    PolicyControl3.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl3, strPolicyAbvr)

                Case "twnEnableMinimumPasswordLength"

                    ' The raw value is a number here, kept as text in associatedText1 and
                    ' PolicyExtraData1 and shown on TrackBar4.
                    If boolEnabled Then
                        PolicyControl4.associatedText1 = strData
                        If Not ProfilePreviewMode Then PolicyControl4.PolicyExtraData1 = strData
                        ' The bar is compared as a Double and assigned through CInt. "8" moves a
                        ' bar at 6 to 8, while "8.5" compares unequal to 8 and CInt rounds half to
                        ' even, giving 8 again. A non-numeric value or one outside the bar's
                        ' Minimum..Maximum throws. The texts above are already set, but
                        ' PolicyStateOnDB is not.
                        If TrackBar4.Value <> CDbl(strData) Then TrackBar4.Value = CInt(strData)
                    Else
                        If PolicyControl4.PolicyDateOnDB Is Nothing Then
                            ManualUndoCleanUp(PolicyControl4)
                        End If
                    End If
                    PolicyControl4.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl4, strPolicyAbvr)

                Case "twnEnableMaximumPasswordAge"

                    If boolEnabled Then
                        PolicyControl5.associatedText1 = strData
                        If Not ProfilePreviewMode Then PolicyControl5.PolicyExtraData1 = strData
                        ' Same numeric conversion and range rules as the minimum-length branch,
                        ' applied to TrackBar5.
                        If TrackBar5.Value <> CDbl(strData) Then TrackBar5.Value = CInt(strData)
                    Else
                        If PolicyControl5.PolicyDateOnDB Is Nothing Then
                            ManualUndoCleanUp(PolicyControl5)
                        End If
                    End If
                    PolicyControl5.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl5, strPolicyAbvr)

                Case "twnEnableScreenSaver"

                    If boolEnabled Then
                        PolicyControl6.associatedText1 = strData
                        If Not ProfilePreviewMode Then PolicyControl6.PolicyExtraData1 = strData
                        ' Same numeric handling again, for TrackBar6; the stored number must fit
                        ' that bar's range.
                        If TrackBar6.Value <> CDbl(strData) Then TrackBar6.Value = CInt(strData)
                    Else
                        If PolicyControl6.PolicyDateOnDB Is Nothing Then
                            ManualUndoCleanUp(PolicyControl6)
                        End If
                    End If
                    PolicyControl6.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl6, strPolicyAbvr)

                Case "twnRestrictLocalAdminTools"

                    If boolEnabled Then
                        ' Any "2" anywhere in the value ticks CheckBoxExceptAdminRlat, for example
                        ' "2" or "12". The box is never cleared here, so a value without "2"
                        ' leaves it in its previous state.
                        If strData.Contains("2") Then CheckBoxExceptAdminRlat.Checked = True
                        PolicyControl7.associatedText1 = strData
                        If Not ProfilePreviewMode Then PolicyControl7.PolicyExtraData1 = strData
                    Else
                        If PolicyControl7.PolicyDateOnDB Is Nothing Then
                            ManualUndoCleanUp(PolicyControl7)
                        End If
                    End If
                    PolicyControl7.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl7, strPolicyAbvr)

                Case "twnEnableUAC"

                    If boolEnabled Then
                        PolicyControl8.associatedText1 = strData
                        If Not ProfilePreviewMode Then PolicyControl8.PolicyExtraData1 = strData
                        ' The UAC level comes from the same raw number and moves TrackBarUAC under
                        ' the same CDbl comparison and CInt assignment as the password bars.
                        If TrackBarUAC.Value <> CDbl(strData) Then TrackBarUAC.Value = CInt(strData)
                    Else
                        If PolicyControl8.PolicyDateOnDB Is Nothing Then
                            ManualUndoCleanUp(PolicyControl8)
                        End If
                    End If
                    PolicyControl8.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl8, strPolicyAbvr)

                Case "twcDisableSetupAndInstall"

                    PolicyControl9.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl9, strPolicyAbvr)

                Case "twnDisableMSI"

                    If boolEnabled Then
                        PolicyControl10.associatedText1 = strData
                        If Not ProfilePreviewMode Then PolicyControl10.PolicyExtraData1 = strData
                        ' In preview mode this branch always calls
                        ' UpdateProfileChangeOnEnabledPolicy, unlike the SmartScreen-style
                        ' branches below, which call it only when the value differs.
                        If ProfilePreviewMode Then UpdateProfileChangeOnEnabledPolicy(PolicyControl10)
                    Else
                        If PolicyControl10.PolicyDateOnDB Is Nothing Then
                            ManualUndoCleanUp(PolicyControl10)
                        End If
                    End If
                    PolicyControl10.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl10, strPolicyAbvr)

                Case "twnDisableKeylogger"

                    PolicyControl13.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl13, strPolicyAbvr)

                Case "twnSetLogonMsg"

                    If boolEnabled Then
                        PolicyControl37.associatedText1 = strData
                        If Not ProfilePreviewMode Then PolicyControl37.PolicyExtraData1 = strData
                        ' Title and body are both taken from the one raw value by
                        ' RawToLogonTitleAndMessage. When a box differs, its part is computed
                        ' twice: once to compare and once to assign.
                        If TextBox37a.Text <> RawToLogonTitleAndMessage(strData, "Title") Then TextBox37a.Text = RawToLogonTitleAndMessage(strData, "Title")
                        If TextBox37b.Text <> RawToLogonTitleAndMessage(strData, "Body") Then TextBox37b.Text = RawToLogonTitleAndMessage(strData, "Body")
                    Else
                        If PolicyControl37.PolicyDateOnDB Is Nothing Then
                            ManualUndoCleanUp(PolicyControl37)
                        End If
                    End If
                    PolicyControl37.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl37, strPolicyAbvr)

                Case "twnEnableSmartScreen"

                    If boolEnabled Then
                        PolicyControl14.associatedText1 = strData
                        If Not ProfilePreviewMode Then PolicyControl14.PolicyExtraData1 = strData
                        ' Because And does not short-circuit, the comparison runs outside preview
                        ' mode too. associatedText1 was just set to strData, so in preview mode
                        ' the change is reported only when the earlier PolicyExtraData1 differs
                        ' from the incoming value.
                        If ProfilePreviewMode And PolicyControl14.PolicyExtraData1 <> PolicyControl14.associatedText1 Then UpdateProfileChangeOnEnabledPolicy(PolicyControl14)
                    Else
                        If PolicyControl14.PolicyDateOnDB Is Nothing Then
                            ManualUndoCleanUp(PolicyControl14)
                        End If
                    End If
                    PolicyControl14.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl14, strPolicyAbvr)

                Case "twnDisableUPnP"

                    PolicyControl15.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl15, strPolicyAbvr)

                Case "twnDisableAutoPlay"

                    PolicyControl16.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl16, strPolicyAbvr)

                Case "twnDisableAppDataExe"

                    If boolEnabled Then
                        ' PolicyExtraData1 is written before associatedText1 here. Both take the
                        ' same strData, so the order does not change the result.
                        If Not ProfilePreviewMode Then PolicyControl46.PolicyExtraData1 = strData
                        PolicyControl46.associatedText1 = strData
                    Else
                        If PolicyControl46.PolicyDateOnDB Is Nothing Then
                            ManualUndoCleanUp(PolicyControl46)
                        End If
                    End If
                    PolicyControl46.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl46, strPolicyAbvr)

                Case "twnDisableRdp"

                    If boolEnabled Then
                        PolicyControl53.associatedText1 = strData
                        If Not ProfilePreviewMode Then PolicyControl53.PolicyExtraData1 = strData
                        ' As for twnDisableMSI, preview mode reports the profile change without
                        ' first comparing the value.
                        If ProfilePreviewMode Then UpdateProfileChangeOnEnabledPolicy(PolicyControl53)
                    Else
                        If PolicyControl53.PolicyDateOnDB Is Nothing Then
                            ManualUndoCleanUp(PolicyControl53)
                        End If
                    End If
                    PolicyControl53.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl53, strPolicyAbvr)

                Case "twcDisableOpticalWrite"

                    PolicyControl21.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl21, strPolicyAbvr)

                Case "twcDisableOpticalReadWrite"

                    PolicyControl22.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl22, strPolicyAbvr)

                Case "twcDisableUsbWrite"

                    PolicyControl23.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl23, strPolicyAbvr)

                Case "twcDisableUsbReadWrite"

                    PolicyControl24.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl24, strPolicyAbvr)

                Case "twnDisableCloudStorage"

                    ' The value is kept only as text. No input control is refreshed from it in
                    ' this branch, and the webmail and social branches below follow the same
                    ' pattern.
                    If boolEnabled Then
                        PolicyControl25.associatedText1 = strData
                        If Not ProfilePreviewMode Then PolicyControl25.PolicyExtraData1 = strData
                    Else
                        If PolicyControl25.PolicyDateOnDB Is Nothing Then
                            ManualUndoCleanUp(PolicyControl25)
                        End If
                    End If
                    PolicyControl25.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl25, strPolicyAbvr)

                Case "twnScheduleSecureDelete"

                    If boolEnabled Then
                        PolicyControl26.associatedText1 = strData
                        If Not ProfilePreviewMode Then PolicyControl26.PolicyExtraData1 = strData
                        ' Reports a preview change only when the incoming value differs from the
                        ' earlier PolicyExtraData1, as in the SmartScreen branch.
                        If ProfilePreviewMode And PolicyControl26.PolicyExtraData1 <> PolicyControl26.associatedText1 Then UpdateProfileChangeOnEnabledPolicy(PolicyControl26)
                    Else
                        If PolicyControl26.PolicyDateOnDB Is Nothing Then
                            ManualUndoCleanUp(PolicyControl26)
                        End If
                    End If
                    PolicyControl26.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl26, strPolicyAbvr)

                Case "twnUninstallBlacklist"

                    PolicyControl27.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl27, strPolicyAbvr)

                Case "twnEnforceComplexPw"

                    PolicyControl48.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl48, strPolicyAbvr)

                Case "twnBlockWebmail"

                    If boolEnabled Then
                        PolicyControl29.associatedText1 = strData
                        If Not ProfilePreviewMode Then PolicyControl29.PolicyExtraData1 = strData
                    Else
                        If PolicyControl29.PolicyDateOnDB Is Nothing Then
                            ManualUndoCleanUp(PolicyControl29)
                        End If
                    End If
                    PolicyControl29.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl29, strPolicyAbvr)

                Case "twnBlockSocial"

                    If boolEnabled Then
                        PolicyControl30.associatedText1 = strData
                        If Not ProfilePreviewMode Then PolicyControl30.PolicyExtraData1 = strData
                    Else
                        If PolicyControl30.PolicyDateOnDB Is Nothing Then
                            ManualUndoCleanUp(PolicyControl30)
                        End If
                    End If
                    PolicyControl30.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl30, strPolicyAbvr)

                Case "twnDisableWinStore"

                    PolicyControl17.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl17, strPolicyAbvr)

                Case "twnDisableGPlay"

                    PolicyControl18.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl18, strPolicyAbvr)

                Case "twnDisableAppStore"

                    PolicyControl19.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl19, strPolicyAbvr)

                Case "twnDisableOfficeMacro"

                    PolicyControl49.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl49, strPolicyAbvr)

                Case "twnDisableOleInDocs"

                    PolicyControl50.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl50, strPolicyAbvr)

                ' Workstation and server firewall values are handled separately, through
                ' PolicyControl31 here and PolicyControl11 in the next branch.
                Case "twtEnableWksFirewall"

                    If boolEnabled Then
                        PolicyControl31.associatedText1 = strData
                        If Not ProfilePreviewMode Then PolicyControl31.PolicyExtraData1 = strData
                    Else
                        If PolicyControl31.PolicyDateOnDB Is Nothing Then
                            ManualUndoCleanUp(PolicyControl31)
                        End If
                    End If
                    PolicyControl31.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl31, strPolicyAbvr)

                Case "twtEnableSvrFirewall"

                    If boolEnabled Then
                        PolicyControl11.associatedText1 = strData
                        If Not ProfilePreviewMode Then PolicyControl11.PolicyExtraData1 = strData
                    Else
                        If PolicyControl11.PolicyDateOnDB Is Nothing Then
                            ManualUndoCleanUp(PolicyControl11)
                        End If
                    End If
                    PolicyControl11.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl11, strPolicyAbvr)

                Case "twnDisableLmHash"

                    PolicyControl32.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl32, strPolicyAbvr)

                Case "twnAuditNTLM"

                    PolicyControl33.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl33, strPolicyAbvr)

                Case "twnDisableNTLMv1"

                    PolicyControl34.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl34, strPolicyAbvr)

                Case "twnDisableNetBios"

                    PolicyControl35.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl35, strPolicyAbvr)

                Case "twnDisableIPv6"

                    PolicyControl36.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl36, strPolicyAbvr)

                Case "twnDisableIGMP"

                    PolicyControl38.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl38, strPolicyAbvr)

                Case "twnDisableSMBv1"

                    PolicyControl39.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl39, strPolicyAbvr)

                Case "twnLogLogonEvents"

                    If boolEnabled Then
                        If Not ProfilePreviewMode Then PolicyControl40.PolicyExtraData1 = strData
                        PolicyControl40.associatedText1 = strData
                    Else
                        If PolicyControl40.PolicyDateOnDB Is Nothing Then
                            ManualUndoCleanUp(PolicyControl40)
                        End If
                    End If
                    PolicyControl40.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl40, strPolicyAbvr)

                    ' One of the three branches that call updateDependencyDescription. It runs
                    ' last, after this policy's state and temporary-exception handling are
                    ' applied.
                    updateDependencyDescription()

                Case "twnEnhanceLogging"

                    PolicyControl41.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl41, strPolicyAbvr)

                Case "twnMonitorEventLogClear"

                    If boolEnabled Then
                        If Not ProfilePreviewMode Then PolicyControl42.PolicyExtraData1 = strData
                        PolicyControl42.associatedText1 = strData
                    Else
                        If PolicyControl42.PolicyDateOnDB Is Nothing Then
                            ManualUndoCleanUp(PolicyControl42)
                        End If
                    End If
                    PolicyControl42.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl42, strPolicyAbvr)

                Case "twnAlertUnencrypted"

                    If boolEnabled Then
                        PolicyControl43.associatedText1 = strData
                        If Not ProfilePreviewMode Then PolicyControl43.PolicyExtraData1 = strData
                        ' Same compare-then-report rule in preview mode as for SmartScreen.
                        If ProfilePreviewMode And PolicyControl43.PolicyExtraData1 <> PolicyControl43.associatedText1 Then UpdateProfileChangeOnEnabledPolicy(PolicyControl43)
                    Else
                        If PolicyControl43.PolicyDateOnDB Is Nothing Then
                            ManualUndoCleanUp(PolicyControl43)
                        End If
                    End If
                    PolicyControl43.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl43, strPolicyAbvr)

                Case "twnAlertExcessiveLogon"

                    If boolEnabled Then
                        PolicyControl44.associatedText1 = strData
                        If Not ProfilePreviewMode Then PolicyControl44.PolicyExtraData1 = strData
                        ' Two pairs are compared. PolicyExtraData2 and associatedText2 are not
                        ' assigned anywhere in this method, so they keep whatever they held before
                        ' the call. In preview mode a difference in either pair reports the
                        ' change.
                        If Me.ProfilePreviewMode And (PolicyControl44.PolicyExtraData1 <> PolicyControl44.associatedText1 Or PolicyControl44.PolicyExtraData2 <> PolicyControl44.associatedText2) Then UpdateProfileChangeOnEnabledPolicy(PolicyControl44)
                    Else
                        If PolicyControl44.PolicyDateOnDB Is Nothing Then
                            ManualUndoCleanUp(PolicyControl44)
                        End If
                    End If
                    PolicyControl44.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl44, strPolicyAbvr)

                    ' The dependency description is refreshed here as well, after this policy's
                    ' stored state is set.
                    updateDependencyDescription()

                Case "twnRansomwareMonitor"

                    If boolEnabled Then
                        PolicyControl45.associatedText1 = strData
                        If Not ProfilePreviewMode Then PolicyControl45.PolicyExtraData1 = strData
                        If ProfilePreviewMode And PolicyControl45.PolicyExtraData1 <> PolicyControl45.associatedText1 Then UpdateProfileChangeOnEnabledPolicy(PolicyControl45)
                    Else
                        ' Written as a single-line If, but it behaves like the other disabled
                        ' paths: cleanup runs only when no date is stored.
                        If PolicyControl45.PolicyDateOnDB Is Nothing Then ManualUndoCleanUp(PolicyControl45)
                    End If
                    PolicyControl45.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl45, strPolicyAbvr)

                Case "twnEnableLogonReports"

                    If boolEnabled Then
                        If Not ProfilePreviewMode Then PolicyControl51.PolicyExtraData1 = strData
                        PolicyControl51.associatedText1 = strData
                    Else
                        If PolicyControl51.PolicyDateOnDB Is Nothing Then
                            ManualUndoCleanUp(PolicyControl51)
                        End If
                    End If
                    PolicyControl51.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl51, strPolicyAbvr)

                    ' The third and last branch that refreshes the dependency description after
                    ' storing its state.
                    updateDependencyDescription()

                Case "twnDisableGuestAcct"

                    PolicyControl47.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl47, strPolicyAbvr)

                Case "twnBlockMsAccounts"

                    PolicyControl20.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl20, strPolicyAbvr)

                Case "twnEnableUsbWall"

                    If boolEnabled Then
                        If Not ProfilePreviewMode Then PolicyControl52.PolicyExtraData1 = strData
                        PolicyControl52.associatedText1 = strData
                    Else
                        If PolicyControl52.PolicyDateOnDB Is Nothing Then
                            ManualUndoCleanUp(PolicyControl52)
                        End If
                    End If
                    PolicyControl52.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl52, strPolicyAbvr)



                ' On/off only, with no value or cleanup handling.
                Case "twnEnableUsbWatch"
                    PolicyControl54.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl54, strPolicyAbvr)

                Case "twnEnableTWAPS"

                    If boolEnabled Then

                        ' The value is a colon-separated record whose fields are reordered: field
                        ' 0 goes to the third slot, and fields 1 and 2 go to the first and second.
                        ' For "2:abc:def", text3 is "2", text1 "abc" and text2 "def". Extra fields
                        ' are ignored. Fewer than three fields makes the indexing throw before
                        ' PolicyControl55 is written at all.
                        Dim splitData() As String = strData.Split(":"c)
                        Dim text1 As String = splitData(1)
                        Dim text2 As String = splitData(2)
                        Dim text3 As String = splitData(0)

                        ' The three extra-data slots are overwritten only outside preview mode.
                        ' The associated texts below are set in both modes.
                        If Not ProfilePreviewMode Then
                            PolicyControl55.PolicyExtraData1 = text1.ToString
                            PolicyControl55.PolicyExtraData2 = text2.ToString
                            PolicyControl55.PolicyExtraData3 = text3.ToString
                        End If

                        PolicyControl55.associatedText1 = text1.ToString
                        PolicyControl55.associatedText2 = text2.ToString
                        PolicyControl55.associatedText3 = text3.ToString

                        ' Field 0 sets the check boxes with the same four codes as the admin
                        ' branches, but without a colon: "0" none, "1" CheckBox55a, "2"
                        ' CheckBox55b, "3" both. For "2:abc:def" only CheckBox55b ends ticked.
                        ' Unlike the admin branches, this runs in both modes.
                        If PolicyControl55.associatedText3 = "0" Then
                            CheckBox55a.Checked = False
                            CheckBox55b.Checked = False
                        End If
                        If PolicyControl55.associatedText3 = "1" Then
                            CheckBox55a.Checked = True
                            CheckBox55b.Checked = False
                        End If
                        If PolicyControl55.associatedText3 = "2" Then
                            CheckBox55a.Checked = False
                            CheckBox55b.Checked = True
                        End If
                        If PolicyControl55.associatedText3 = "3" Then
                            CheckBox55a.Checked = True
                            CheckBox55b.Checked = True
                        End If

                    Else
                        ' The disabled path matches the others: cleanup runs only when no
                        ' PolicyDateOnDB is stored.
                        If PolicyControl55.PolicyDateOnDB Is Nothing Then
                            ManualUndoCleanUp(PolicyControl55)
                        End If
                    End If

                    PolicyControl55.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl55, strPolicyAbvr)

                ' The page-file and registry-backup policies are the last two state-only cases.
                Case "twnClearPagefile"

                    PolicyControl12.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl12, strPolicyAbvr)

                Case "twnRegistryBackup"

                    PolicyControl28.PolicyStateOnDB = boolEnabled
                    If hasTempExcept Then disableSwitchForTempExcept(PolicyControl28, strPolicyAbvr)


            End Select

        Catch ex As Exception
            ' GetCurrentMethod().ToString gives the method signature, for example "Void
            ' assignDbStateToPolicyObject(System.String, System.String)". The log line adds the
            ' innermost exception's full text and the outer message.
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)

            ' A new SerialKeyHelpers is created for each failure. It receives objHost, a label
            ' prefixed with "ucLocationScreen." and the exception message.
            Dim objSerialKeyHelpers = New SerialKeyHelpers()
            ' The exception is not rethrown, so the caller returns normally. Writes made before
            ' the failing step stay in place. Later steps for this key, including PolicyStateOnDB
            ' and the temporary-exception call, are skipped.
            objSerialKeyHelpers.PhoneErrorHome(Me.objHost,
              "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString,
              ex.Message.ToString)

        End Try
    End Sub

#End Region

End Class

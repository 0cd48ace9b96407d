' Handles switch and option changes for several location policies, turning each policy's on-screen
' option controls into a text value in that policy control's associatedText1, and turning stored
' values back into control states when a policy is switched on. The ransomware-action handlers
' build a sentence and then add or strip marker characters for three extra options, while the
' app-data, logon and USB handlers use short numeric codes. Many handlers set Checked on other
' controls, which raises further CheckedChanged handlers, so one click can run several of these
' methods nested inside each other. Logon reporting and excessive-logon alerts depend on the
' logon-event policy, and the handlers keep them consistent using SupressDependencyAlerts,
' IsInUndoProcess and Yes/No prompts. Each method but one catches exceptions, logs them and
' reports them through SerialKeyHelpers rather than letting them escape.
Partial Public Class ucLocationScreen
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Runs when either action radio button changes, and only while the policy switch is enabled on
    ''' screen. It picks the base sentence for the selected radio and clears the three action check
    ''' boxes, since a radio action and check-box actions are mutually exclusive. Clearing a checked
    ''' box raises Change_RansomwareDetectionActionB, and unchecking the other radio raises this
    ''' handler again, but the outer call's assignments come last.
    ''' </summary>
    Private Sub Change_RansomwareDetectionActionA(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton45a.CheckedChanged, RadioButton45b.CheckedChanged
        Try
            If Not PolicyControl45.PolicyStateOnScreen Then Exit Sub

            ' The three option boxes are read before any box is cleared below; their state is kept
            ' as marker characters in the text rather than as words.
            Dim VSSDesired As Boolean = CheckBox45d.Checked
            Dim AVScanDesired As Boolean = CheckBox45e.Checked
            Dim isolationDesired As Boolean = CheckBox45f.Checked

            If RadioButton45a.Checked Then
                CheckBox45a.Checked = False
                CheckBox45b.Checked = False
                CheckBox45c.Checked = False
                RadioButton45a.Checked = True
                RadioButton45b.Checked = False
                PolicyControl45.associatedText1 = "immediate shutdown."
            End If
            If RadioButton45b.Checked Then
                CheckBox45a.Checked = False
                CheckBox45b.Checked = False
                CheckBox45c.Checked = False
                RadioButton45a.Checked = False
                RadioButton45b.Checked = True
                PolicyControl45.associatedText1 = "an alert ticket."
            End If

            ' Marker rules shared with Change_RansomwareDetectionActionB: a "." means CheckBox45d
            ' is unchecked, a tab means CheckBox45e is checked, and a Chr(160) character means
            ' CheckBox45f is checked. Markers that should be absent are stripped first; Replace
            ' removes every occurrence, so a checked 45d removes all periods. The <> Nothing test
            ' treats Nothing and "" alike before calling Replace.
            If VSSDesired AndAlso PolicyControl45.associatedText1 <> Nothing Then PolicyControl45.associatedText1 = PolicyControl45.associatedText1.Replace(".", Nothing)
            If Not AVScanDesired AndAlso PolicyControl45.associatedText1 <> Nothing Then PolicyControl45.associatedText1 = PolicyControl45.associatedText1.Replace(vbTab, Nothing)
            If Not isolationDesired AndAlso PolicyControl45.associatedText1 <> Nothing Then PolicyControl45.associatedText1 = PolicyControl45.associatedText1.Replace(Chr(160), Nothing)

            ' Markers that should be present are then appended. Example: radio 45b with 45d off,
            ' 45e on and 45f off gives "an alert ticket." plus a tab; with 45d on as well it gives
            ' "an alert ticket" plus a tab. These Contains calls assume the text is not Nothing,
            ' which holds once a radio branch above has set it.
            If Not PolicyControl45.associatedText1.Contains(".") AndAlso VSSDesired = False Then PolicyControl45.associatedText1 = PolicyControl45.associatedText1 & "."
            If Not PolicyControl45.associatedText1.Contains(vbTab) Then If AVScanDesired Then PolicyControl45.associatedText1 = PolicyControl45.associatedText1 & vbTab
            If Not PolicyControl45.associatedText1.Contains(Chr(160)) Then If isolationDesired Then PolicyControl45.associatedText1 = PolicyControl45.associatedText1 & Chr(160)

            SetSaveButtonCondition1()
        Catch ex As Exception
            ' The exception is logged with the method signature and reported through
            ' PhoneErrorHome with the host object; the handler then returns normally, so a partly
            ' updated text can remain.
            Globals.Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim SQLX As New SerialKeyHelpers
            SQLX.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Runs for any of the six ransomware check boxes, with no check of the policy switch state.
    ''' The first three select actions that replace the radio choice; the last three are the marker
    ''' options handled at the end.
    ''' </summary>
    Private Sub Change_RansomwareDetectionActionB(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox45a.CheckedChanged, CheckBox45b.CheckedChanged, CheckBox45c.CheckedChanged, CheckBox45d.CheckedChanged, CheckBox45e.CheckedChanged, CheckBox45f.CheckedChanged
        Try
            Dim VSSDesired As Boolean = CheckBox45d.Checked
            Dim AVScanDesired As Boolean = CheckBox45e.Checked
            Dim isolationDesired As Boolean = CheckBox45f.Checked

            ' Isolation needs a static path stored in plugin_tw_properties; an empty result or the
            ' value -9999 rejects it. Unchecking CheckBox45f here raises this handler again before
            ' the message appears, and isolationDesired is cleared locally so this outer call also
            ' drops the Chr(160) marker.
            If CheckBox45f.Checked Then
                Dim cmdText As String = "SELECT RmStaticPath FROM plugin_tw_properties;"
                Dim CurrentVal As String = objHost.GetSQL(cmdText.ToString).ToString
                If CurrentVal = Nothing OrElse CurrentVal = "-9999" Then
                    CheckBox45f.Checked = False
                    isolationDesired = False
                    MessageBox.Show("You may not enable this policy until a Static Path has been assigned.  Use the Integrations Screen in the Dashboard to assign one.", "ThirdWall Static Path Check", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If

            ' Any checked action box clears both radios; unchecking a radio raises
            ' Change_RansomwareDetectionActionA, which then finds neither radio checked and only
            ' reapplies markers to the current text. The seven blocks below cover the seven
            ' non-empty combinations of 45a, 45b and 45c, so exactly one sets the phrase, e.g. 45a
            ' and 45c checked with 45b clear gives "disabled VSS & AV Scan.".
            If CheckBox45a.Checked Or CheckBox45b.Checked Or CheckBox45c.Checked Then
                RadioButton45a.Checked = False
                RadioButton45b.Checked = False
                If CheckBox45a.Checked = True AndAlso CheckBox45b.Checked = True AndAlso CheckBox45c.Checked = True Then
                    PolicyControl45.associatedText1 = "disabled VSS, AV Scan & Isolation."
                End If
                If CheckBox45a.Checked = True AndAlso CheckBox45b.Checked = True AndAlso CheckBox45c.Checked = False Then
                    PolicyControl45.associatedText1 = "disabled VSS & network Isolation."
                End If
                If CheckBox45a.Checked = True AndAlso CheckBox45c.Checked = True AndAlso CheckBox45b.Checked = False Then
                    PolicyControl45.associatedText1 = "disabled VSS & AV Scan."
                End If
                If CheckBox45b.Checked = True AndAlso CheckBox45c.Checked = True AndAlso CheckBox45a.Checked = False Then
                    PolicyControl45.associatedText1 = "AV scan & network Isolation."
                End If
                If CheckBox45a.Checked = True AndAlso CheckBox45b.Checked = False AndAlso CheckBox45c.Checked = False Then
                    PolicyControl45.associatedText1 = "disabled VSS."
                End If
                If CheckBox45b.Checked = True AndAlso CheckBox45a.Checked = False AndAlso CheckBox45c.Checked = False Then
                    PolicyControl45.associatedText1 = "network Isolation."
                End If
                If CheckBox45c.Checked = True AndAlso CheckBox45a.Checked = False AndAlso CheckBox45b.Checked = False Then
                    PolicyControl45.associatedText1 = "AV scan."
                End If
            Else
                ' With no action box checked a radio choice must exist, so 45b becomes the
                ' default; setting it raises Change_RansomwareDetectionActionA, which, while the
                ' switch is on, rebuilds the text before this call sets it again.
                If RadioButton45a.Checked = False AndAlso RadioButton45b.Checked = False Then RadioButton45b.Checked = True
                If RadioButton45a.Checked Then PolicyControl45.associatedText1 = "immediate shutdown."
                If RadioButton45b.Checked Then PolicyControl45.associatedText1 = "an alert ticket."
            End If

            ' Same strip-then-append marker steps as in Change_RansomwareDetectionActionA, using
            ' the isolation flag as possibly cleared by the static-path check above.
            If VSSDesired AndAlso PolicyControl45.associatedText1 <> Nothing Then PolicyControl45.associatedText1 = PolicyControl45.associatedText1.Replace(".", Nothing)
            If Not AVScanDesired AndAlso PolicyControl45.associatedText1 <> Nothing Then PolicyControl45.associatedText1 = PolicyControl45.associatedText1.Replace(vbTab, Nothing)
            If Not isolationDesired AndAlso PolicyControl45.associatedText1 <> Nothing Then PolicyControl45.associatedText1 = PolicyControl45.associatedText1.Replace(Chr(160), Nothing)

            If Not PolicyControl45.associatedText1.Contains(".") AndAlso VSSDesired = False Then PolicyControl45.associatedText1 = PolicyControl45.associatedText1 & "."
            If Not PolicyControl45.associatedText1.Contains(vbTab) Then If AVScanDesired Then PolicyControl45.associatedText1 = PolicyControl45.associatedText1 & vbTab
            If Not PolicyControl45.associatedText1.Contains(Chr(160)) Then If isolationDesired Then PolicyControl45.associatedText1 = PolicyControl45.associatedText1 & Chr(160)

            SetSaveButtonCondition1()
        Catch ex As Exception
            Globals.Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim SQLX As New SerialKeyHelpers
            SQLX.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' sender.checked is a late-bound call on the switch. When turned on, the text comes from the
    ''' existing associatedText1, else from PolicyExtraData1, else "1" (no boxes).
    ''' UpdateAppdataChecks then sets the boxes, and each real box change raises
    ''' Change_AppDataExeBlockCheckbox, which rewrites the text from the boxes. Turning off clears
    ''' the text, and the three boxes are enabled only while the policy is on.
    ''' </summary>
    Public Sub OnSwitch_AppDataPolicy(ByVal sender As Object, ByVal e As EventArgs) Handles PolicyControl46.CurrentPolicyState
        Try
            If sender.checked Then
                Dim defaultText As String = PolicyControl46.associatedText1
                Dim extraDataText As String = PolicyControl46.PolicyExtraData1
                If defaultText Is Nothing Then
                    If extraDataText Is Nothing Then
                        PolicyControl46.associatedText1 = "1"
                        UpdateAppdataChecks("1")
                    Else
                        PolicyControl46.associatedText1 = extraDataText
                        UpdateAppdataChecks(extraDataText)
                    End If
                Else
                    UpdateAppdataChecks(defaultText)
                End If
            Else
                PolicyControl46.associatedText1 = Nothing
            End If
            CheckBox46a.Enabled = sender.checked
            CheckBox46b.Enabled = sender.checked
            CheckBox46c.Enabled = sender.checked
        Catch ex As Exception
            Globals.Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim SQLX As New SerialKeyHelpers
            SQLX.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Encodes the three boxes as a code: "1" none, "2" only a, "3" only b, "4" only c, "5" a and
    ''' b, "6" a and c, "7" b and c, "8" all three. The conditions are disjoint and cover all eight
    ''' states, so exactly one line assigns.
    ''' </summary>
    Private Sub Change_AppDataExeBlockCheckbox(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox46a.CheckedChanged, CheckBox46b.CheckedChanged, CheckBox46c.CheckedChanged
        Try
            If CheckBox46a.Checked = False AndAlso CheckBox46b.Checked = False AndAlso CheckBox46c.Checked = False Then PolicyControl46.associatedText1 = "1"
            If CheckBox46a.Checked = True AndAlso CheckBox46b.Checked = False AndAlso CheckBox46c.Checked = False Then PolicyControl46.associatedText1 = "2"
            If CheckBox46a.Checked = False AndAlso CheckBox46b.Checked = True AndAlso CheckBox46c.Checked = False Then PolicyControl46.associatedText1 = "3"
            If CheckBox46a.Checked = False AndAlso CheckBox46b.Checked = False AndAlso CheckBox46c.Checked = True Then PolicyControl46.associatedText1 = "4"
            If CheckBox46a.Checked = True AndAlso CheckBox46b.Checked = True AndAlso CheckBox46c.Checked = False Then PolicyControl46.associatedText1 = "5"
            If CheckBox46a.Checked = True AndAlso CheckBox46b.Checked = False AndAlso CheckBox46c.Checked = True Then PolicyControl46.associatedText1 = "6"
            If CheckBox46a.Checked = False AndAlso CheckBox46b.Checked = True AndAlso CheckBox46c.Checked = True Then PolicyControl46.associatedText1 = "7"
            If CheckBox46a.Checked = True AndAlso CheckBox46b.Checked = True AndAlso CheckBox46c.Checked = True Then PolicyControl46.associatedText1 = "8"
            SetSaveButtonCondition1()
        Catch ex As Exception
            Globals.Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim SQLX As New SerialKeyHelpers
            SQLX.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Inverse of Change_AppDataExeBlockCheckbox; any value other than "1" to "8", including
    ''' Nothing, leaves the boxes unchanged. Boxes are set one at a time and each actual change
    ''' raises the checkbox handler, so the text passes through intermediate codes: from none
    ''' checked, "6" sets a (text "2") and then c (text "6").
    ''' </summary>
    Private Sub UpdateAppdataChecks(ByVal SetValue As String)
        Try
            If SetValue = "1" Then
                CheckBox46a.Checked = False
                CheckBox46b.Checked = False
                CheckBox46c.Checked = False
            End If
            If SetValue = "2" Then
                CheckBox46a.Checked = True
                CheckBox46b.Checked = False
                CheckBox46c.Checked = False
            End If
            If SetValue = "3" Then
                CheckBox46a.Checked = False
                CheckBox46b.Checked = True
                CheckBox46c.Checked = False
            End If
            If SetValue = "4" Then
                CheckBox46a.Checked = False
                CheckBox46b.Checked = False
                CheckBox46c.Checked = True
            End If
            If SetValue = "5" Then
                CheckBox46a.Checked = True
                CheckBox46b.Checked = True
                CheckBox46c.Checked = False
            End If
            If SetValue = "6" Then
                CheckBox46a.Checked = True
                CheckBox46b.Checked = False
                CheckBox46c.Checked = True
            End If
            If SetValue = "7" Then
                CheckBox46a.Checked = False
                CheckBox46b.Checked = True
                CheckBox46c.Checked = True
            End If
            If SetValue = "8" Then
                CheckBox46a.Checked = True
                CheckBox46b.Checked = True
                CheckBox46c.Checked = True
            End If
        Catch ex As Exception
            Globals.Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim SQLX As New SerialKeyHelpers
            SQLX.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Has no Try block, so exceptions from ValidateComplexPassword or the message box reach the
    ''' caller. Only turning on is checked, and only when PolicyControl2 is enabled on screen and
    ''' TextBox2 fails ValidateComplexPassword; ClickMe = False undoes the enabling, and in profile
    ''' preview mode ProfileCantAssign records the refusal.
    ''' </summary>
    Private Sub OnSwitch_PolicyComplexPasswords(ByVal sender As Object, ByVal e As EventArgs) Handles PolicyControl48.CurrentPolicyState
        If sender.checked Then
            If PolicyControl2.PolicyStateOnScreen = True AndAlso ValidateComplexPassword(TextBox2.Text.ToString) = False Then
                MessageBox.Show("You may not enable this policy until the assigned Local Administrator Password is using a complex password.", "ThirdWall Dependency Check", MessageBoxButtons.OK, MessageBoxIcon.Error)
                PolicyControl48.ClickMe = False
                If ProfilePreviewMode Then ProfileCantAssign = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' CheckBox40a is shown only while the policy is on. Stored PolicyExtraData1 overrides the
    ''' current text; without it an empty text defaults to "1" (box clear) and "2" checks the box.
    ''' Setting CheckBox40a.Checked raises OnChange_LogLogonEventsRegistry, which writes "2" or "1"
    ''' back, so text and box stay paired.
    ''' </summary>
    Private Sub OnSwitch_PolicyLogLogonEvents(ByVal sender As Object, ByVal e As EventArgs) Handles PolicyControl40.CurrentPolicyState
        Try
            CheckBox40a.Visible = sender.checked
            If sender.checked Then
                If PolicyControl40.PolicyExtraData1 Is Nothing Then
                    If PolicyControl40.associatedText1 = Nothing Then
                        PolicyControl40.associatedText1 = "1"
                    Else
                        If PolicyControl40.associatedText1 = "2" Then CheckBox40a.Checked = True
                    End If
                Else
                    Dim extraDataText As String = PolicyControl40.PolicyExtraData1
                    PolicyControl40.associatedText1 = extraDataText
                    If extraDataText = "1" Then CheckBox40a.Checked = False
                    If extraDataText = "2" Then CheckBox40a.Checked = True
                End If
            Else
                PolicyControl40.associatedText1 = Nothing
            End If

            ' Turning this policy off while PolicyControl51 or PolicyControl44 is on would leave a
            ' dependent without its prerequisite; the prompt lists each enabled dependent on its
            ' own line.
            Dim isLogonReportEnabled As Boolean = PolicyControl51.PolicyStateOnScreen
            Dim alertExcessiveLogonEnabled As Boolean = PolicyControl44.PolicyStateOnScreen
            If PolicyControl40.PolicyStateOnScreen = False And (isLogonReportEnabled Or alertExcessiveLogonEnabled) = True And SupressDependencyAlerts = False Then
                Dim DependentTitle As String = ""
                If alertExcessiveLogonEnabled = True And isLogonReportEnabled = True Then
                    DependentTitle = "    Enable User Logon Reporting" & vbCrLf & "    Alert on Excessive Failed Logon Requests"
                ElseIf isLogonReportEnabled = True Then
                    DependentTitle = "    Enable User Logon Reporting"
                ElseIf alertExcessiveLogonEnabled = True Then
                    DependentTitle = "    Alert on Excessive Failed Logon Requests"
                End If
                Dim turnItOffNow As Boolean = False
                If DependentTitle IsNot String.Empty Then
                    ' During an undo the dependents are removed without asking; in profile preview
                    ' mode outside an undo nothing is asked or removed. Answering No turns this
                    ' policy back on through ClickMe.
                    If PolicyControl40.IsInUndoProcess Then
                        turnItOffNow = True
                    ElseIf Not ProfilePreviewMode Then
                        If MessageBox.Show("This policy is a prerequsite for:" & vbCrLf & DependentTitle & vbCrLf & "which is currently enabled at this location.  Disabling this policy will also disable the dependent(s).  Would you like to continue?", "Conflict check", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            turnItOffNow = True
                        Else
                            PolicyControl40.ClickMe = True
                        End If
                    End If

                    ' Each enabled dependent is undone, cleaned up and saved separately, with
                    ' SupressIncongruentAlerts held True across both.
                    If turnItOffNow Then
                        SupressIncongruentAlerts = True
                        If isLogonReportEnabled Then
                            ExecuteUnpromptedUndo("twnEnableLogonReports")
                            ManualUndoCleanUp(PolicyControl51)
                            btnSave_Click()
                        End If

                        If alertExcessiveLogonEnabled Then
                            ExecuteUnpromptedUndo("twnAlertExcessiveLogon")
                            ManualUndoCleanUp(PolicyControl44)
                            btnSave_Click()
                        End If
                        SupressIncongruentAlerts = False
                    End If
                End If
            End If
        Catch ex As Exception
            Globals.Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim SQLX As New SerialKeyHelpers
            SQLX.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Checked means "2" and clear means "1"; OnSwitch_PolicyLogLogonEvents relies on this pairing
    ''' when it sets the box from stored data.
    ''' </summary>
    Public Sub OnChange_LogLogonEventsRegistry(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox40a.CheckedChanged
        Try
            If CheckBox40a.Checked = True Then PolicyControl40.associatedText1 = "2"
            If CheckBox40a.Checked = False Then PolicyControl40.associatedText1 = "1"
            SetSaveButtonCondition1()
        Catch ex As Exception
            Globals.Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim SQLX As New SerialKeyHelpers
            SQLX.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Turning on restores CheckBox51a when PolicyExtraData1 is "2"; other values leave the box as
    ''' it is. If the prerequisite PolicyControl40 is off and no undo or suppression is active, the
    ''' user either turns the prerequisite on as well or this policy is switched back off.
    ''' </summary>
    Private Sub OnSwitch_PolicyEnableLogonReporting(ByVal sender As Object, ByVal e As EventArgs) Handles PolicyControl51.CurrentPolicyState
        Try
            If sender.checked Then
                If PolicyControl51.PolicyExtraData1 = "2" Then CheckBox51a.Checked = True

                If PolicyControl51.PolicyStateOnScreen = True And PolicyControl40.PolicyStateOnScreen = False And SupressDependencyAlerts = False And PolicyControl40.IsInUndoProcess = False Then
                    If MessageBox.Show("This policy has a dependency on 'Log All Logon and Logoff Events' which is not currently enabled.  Enabling this policy will also enable the prerequisite.  Would you like to continue?", "ThirdWall Dependency Check", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        PolicyControl40.ClickMe = True
                    Else
                        ' Returning here skips the CheckBox51a visibility update below. The
                        ' description is replaced only when the policy is not flagged misaligned,
                        ' so a misaligned policy keeps its existing description.
                        PolicyControl51.ClickMe = False
                        If PolicyControl51.PolicyMisaligned = False Then
                            PolicyControl51.PolicyStateDescription = "This policy has a dependency on 'Log All Logon and Logoff Events' which is not currently enabled."
                        End If
                        Exit Sub
                    End If
                End If
            End If
            CheckBox51a.Visible = sender.checked
        Catch ex As Exception
            Globals.Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim SQLX As New SerialKeyHelpers
            SQLX.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Same "2"/"1" encoding as CheckBox40a, stored on PolicyControl51.
    ''' </summary>
    Public Sub OnChange_LogonReportingTypeThree(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox51a.CheckedChanged
        Try
            If CheckBox51a.Checked = True Then PolicyControl51.associatedText1 = "2"
            If CheckBox51a.Checked = False Then PolicyControl51.associatedText1 = "1"
            SetSaveButtonCondition1()
        Catch ex As Exception
            Globals.Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim SQLX As New SerialKeyHelpers
            SQLX.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Turning on maps PolicyExtraData1 "1" or "2" to an unchecked CheckBox52a and "3" or "4" to a
    ''' checked one; other values leave the box unchanged.
    ''' </summary>
    Public Sub OnSwitch_PolicyEnableUsbWall(ByVal sender As Object, ByVal e As EventArgs) Handles PolicyControl52.CurrentPolicyState
        Try
            If sender.checked Then
                If PolicyControl52.PolicyExtraData1 = "1" OrElse PolicyControl52.PolicyExtraData1 = "2" Then CheckBox52a.Checked = False
                If PolicyControl52.PolicyExtraData1 = "3" OrElse PolicyControl52.PolicyExtraData1 = "4" Then CheckBox52a.Checked = True

                ' In a single-line If both statements after Then belong to the condition, so
                ' PolicyControl23, 24 and 54 are disabled only when they have no date on screen.
                If PolicyControl23.PolicyDateOnScreen = Nothing Then PolicyControl23.Enabled = False : PolicyControl23.isDisabled = True
                If PolicyControl24.PolicyDateOnScreen = Nothing Then PolicyControl24.Enabled = False : PolicyControl24.isDisabled = True
                If PolicyControl54.PolicyDateOnScreen = Nothing Then PolicyControl54.Enabled = False : PolicyControl54.isDisabled = True
            Else
                ' Turning off a policy that has a database date is refused unless it is undone.
                ' Cancel turns the switch back on; OK runs PromptLocationUndo with dependency
                ' alerts suppressed and a block delay of 1, then clears every stored and on-screen
                ' value so the control reads as unassigned.
                Dim isAssigned As String = PolicyControl52.PolicyDateOnDB
                If isAssigned IsNot Nothing AndAlso SupressDependencyAlerts = False Then
                    Dim dr As DialogResult = MessageBox.Show("This policy may not be turned off, it must be undone.  Would you like to UNDO this policy now?", "Disable USB Wall at location", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
                    If dr = DialogResult.Cancel Then PolicyControl52.ClickMe = True
                    If dr = DialogResult.OK Then
                        SupressDependencyAlerts = True
                        PolicyControl52.PolicyTempBlockDelay = 1
                        PromptLocationUndo(PolicyControl52)
                        SupressDependencyAlerts = False
                        PolicyControl52.PolicyInTempBlock = False
                        PolicyControl52.PolicyExtraData1 = Nothing
                        PolicyControl52.PolicyExtraData2 = Nothing
                        PolicyControl52.PolicyExtraData3 = Nothing
                        PolicyControl52.associatedText1 = Nothing
                        PolicyControl52.associatedText2 = Nothing
                        PolicyControl52.associatedText3 = Nothing
                        PolicyControl52.PolicyDateOnDB = Nothing
                        PolicyControl52.PolicyDateOnScreen = Nothing
                        PolicyControl52.PolicyStateOnDB = False
                    End If
                End If
                ' These three controls are re-enabled on every turn-off, including after Cancel.
                PolicyControl23.Enabled = True : PolicyControl23.isDisabled = False
                PolicyControl24.Enabled = True : PolicyControl24.isDisabled = False
                PolicyControl54.Enabled = True : PolicyControl54.isDisabled = False
            End If
            CheckBox52a.Visible = sender.checked
            ' A policy still in a temporary block stays disabled whichever way it was switched; an
            ' OK undo above has already cleared that flag.
            If PolicyControl52.PolicyInTempBlock = True Then PolicyControl52.isDisabled = True
        Catch ex As Exception
            Globals.Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim SQLX As New SerialKeyHelpers
            SQLX.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString())
        End Try
    End Sub
End Class

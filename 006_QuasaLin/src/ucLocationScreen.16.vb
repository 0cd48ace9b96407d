' Lets an authorized user preview a stored profile on the location screen, check it against the
' location's existing policies, and then either save it here, push it to a client or all agents,
' or discard it. Choosing a profile in ComboBox1 fetches its XML through a stored procedure into
' profileConfig, resets and reloads the screen, merges the two with MergeXMLDocs, runs
' CheckProfileForConflict, and on success stores the merged XML in ConfigLastSeen and switches the
' controls into preview state. btnApplyProfile then asks where to commit, while btnClearProfile
' throws the preview away. The steps share class fields such as profileConfig, ConfigLastSeen,
' ActiveProfileName, ProfilePreviewMode, SupressDependencyAlerts, ProfileCantAssign and
' ProfileLoadFailReason, so the order of calls matters. Each handler catches its own exceptions,
' logs them and reports them through SerialKeyHelpers.PhoneErrorHome instead of letting them reach
' the form.
Imports System.Xml
Imports LabTech.Interfaces

Partial Public Class ucLocationScreen
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Nullable flag. The only shown use sets it back to Nothing when a profile is cleared, so any
    ''' code reading it after a clear finds it unset rather than True or False.
    ''' </summary>
    Private OverwriteCurrentValues? As Boolean


    ''' <summary>
    ''' Wired to btnApplyProfile despite its name. It commits the previewed profile to the scope
    ''' picked in ProfilePrompt. A result of 0, which means cancel or a failed prompt, matches no
    ''' Case, so nothing is saved, logged or shown.
    ''' </summary>
    Private Sub btnLoadProfile_OnClick(sender As Object, e As System.EventArgs) Handles btnApplyProfile.Click
        Try
            ' The prompt receives ActiveProfileName, which the change handler sets once a profile
            ' has loaded and the clear handler resets to Nothing.
            Dim frmProfilePrompt As New ProfilePrompt(ActiveProfileName)
            Dim ResultVar As Integer = ConfirmPolicyImport(sender, e, frmProfilePrompt)
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' once its response has been read in ConfirmPolicyImport.
            frmProfilePrompt.Dispose()

            Select Case ResultVar
                ' Scope 1 reuses the Save button logic, so the previewed on-screen values are
                ' written to this location. Unlike scopes 2 and 3, the confirmation is shown
                ' whether or not that save worked.
                Case 1
                    'commit profile import locally
                    btnSave_Click()
                    WriteTwActionLog("Profile applied to the Location.", True)
                    MessageBox.Show("The Profile has been applied to the location.", "BriteRen Profile Assignment", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case 2
                    'commit import to client
                    Dim profileApplied As Boolean = ApplyProfileToOthers("Client")
                    ' The confirmation is shown, and the log entry written, only when
                    ' ApplyProfileToOthers returns True.
                    If profileApplied Then
                        ' ApplyProfileToOthers takes the scope as the literal "Client" or "All",
                        ' and these strings must match what it expects.
                        MessageBox.Show("The Profile has been applied to the Client.", "BriteRen Profile Assignment", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        WriteTwActionLog("Profile applied to Client.", False)
                    End If
                Case 3
                    'commit import to all
                    Dim profileApplied As Boolean = ApplyProfileToOthers("All")
                    If profileApplied Then
                        MessageBox.Show("The Profile has been applied to All Agents.", "BriteRen Profile Assignment", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        WriteTwActionLog("Profile applied Globally.", False)
                    End If
            End Select

        Catch ex As Exception
            ' Logs the method signature, the base exception and the message, then reports the same
            ' failure remotely. The button click ends quietly with no message to the user.
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim SerkeyObjErr As New SerialKeyHelpers
            SerkeyObjErr.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the prompt modally and returns its iResponse. sender and e are not used. Any exception
    ''' is turned into 0, which the caller treats like cancel. The caller creates the prompt and
    ''' disposes of it.
    ''' </summary>
    Private Function ConfirmPolicyImport(sender As Object, e As System.EventArgs, areYouSurePrompt As ProfilePrompt) As Integer
        Try
            areYouSurePrompt.ShowDialog()
            Return areYouSurePrompt.iResponse '0 = Clicked either cancel or X; 1 = This location; 2 = this client; 3 = All agents
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim SerkeyObjErr As New SerialKeyHelpers
            SerkeyObjErr.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Keeps every character for which Char.IsWhiteSpace is False, so " a b\tc " becomes "abc". A
    ''' Nothing argument makes Where throw ArgumentNullException, which is caught and logged, and
    ''' the function returns Nothing.
    ''' </summary>
    Function RemoveWhitespace(ByVal fullString As String) As String
        Try
            Return New String(fullString.Where(Function(x) Not Char.IsWhiteSpace(x)).ToArray())
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim SerkeyObjErr As New SerialKeyHelpers
            SerkeyObjErr.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs on a click on the profile list. A non-admin user is warned, and state 1 puts the
    ''' placeholder text back. The change handler below repeats the check, so a selection reached
    ''' without this click is still refused.
    ''' </summary>
    Private Sub ProfileSelector_OnClick(sender As Object, e As System.EventArgs) Handles ComboBox1.Click
        If Not IsRunningAsBriteRenAdmin Then
            MessageBox.Show("This user account is not authorized to apply profiles.  Please see your BriteRen Administrator.", "BriteRen Access Violation", MessageBoxButtons.OK, MessageBoxIcon.Error)
            UpdateProfileControls(1)
        End If
    End Sub

    ''' <summary>
    ''' Loads the chosen profile in preview mode. Nothing is saved here: the merged result only
    ''' replaces ConfigLastSeen and the screen, and later Save or Apply commits it.
    ''' </summary>
    Private Sub ProfileSelector_OnChange(sender As Object, e As System.EventArgs) Handles ComboBox1.SelectionChangeCommitted
        Try
            If Not IsRunningAsBriteRenAdmin Then
                ' Logs the name the user tried to load before refusing, then resets the list to
                ' its placeholder so no unauthorized selection stays shown.
                WriteTwActionLog("Attempted to load profile: \'" & ComboBox1.SelectedItem.ToString & "\' but lacked authorization and was denied.", False)
                MessageBox.Show("This user account is not authorized to apply profiles.  Please see your BriteRen Administrator.", "BriteRen Access Violation", MessageBoxButtons.OK, MessageBoxIcon.Error)
                UpdateProfileControls(1)
                Exit Sub
            End If

            ' These flags are set before the placeholder test, so they are already in force if the
            ' test below exits early. That exit turns preview mode and alert suppression off
            ' again.
            ProfileCantAssign = False
            ProfilePreviewMode = True
            SupressDependencyAlerts = True

            ' This text must match the placeholder that UpdateProfileControls(1) writes into
            ' ComboBox1. Choosing it means "no profile" and leaves the screen untouched.
            Dim doNothingText As String = "[-Select Profile to Load-]"
            Dim ChosenProfile As String = ComboBox1.SelectedItem.ToString

            If doNothingText.Equals(ChosenProfile) Then
                ProfilePreviewMode = False
                SupressDependencyAlerts = False
                Exit Sub
            End If

            'prepare for fresh profile load
            ResetUI()
            RefreshAllLocationData()
            ' The three flags are set again after the refresh so they hold for the merge and
            ' checks whatever the refresh left in them.
            ProfileCantAssign = False
            ProfilePreviewMode = True
            SupressDependencyAlerts = True

            'get matched profile config
            Dim CleanChosenProfileForQuery As String = ChosenProfile.Replace("\", "\\").Replace("'", "\'")
            ' Cleared first, so a Nothing dataset or one with no rows leaves it Nothing and sends
            ' the code into the failure branch below, instead of keeping the XML of an earlier
            ' profile.
            profileConfig = Nothing
            Using dsProfile As DataSet = objHost.GetDataSet(String.Format("CALL TW_GetProfileConfig('{0}');", CleanChosenProfileForQuery))
                If dsProfile IsNot Nothing Then
                    If dsProfile.Tables(0).Rows.Count > 0 Then
                        ' GetXml serializes the whole dataset as NewDataSet/Table XML. This is the
                        ' shape that the tag searches and the XPath queries in
                        ' CheckProfileForConflict rely on.
                        profileConfig = dsProfile.GetXml
                    End If
                End If
            End Using
            ' In VB, comparing a String to Nothing with = is also True for an empty string, so
            ' empty XML is treated as a load failure too.
            If profileConfig = Nothing Then
                Logevent("ProfileSelector_OnChange dumping on load error!")
                ProfilePreviewMode = False
                SupressDependencyAlerts = False
                BtnClearProfile_Click()
                Exit Sub
            End If

            ' Set before the merge and kept until a clear. The Apply prompt receives it as the
            ' profile name.
            ActiveProfileName = ChosenProfile

            ' The merge result is only held here. It is committed to ConfigLastSeen only after the
            ' conflict check, the cancel test and the ProfileCantAssign test have all passed.
            Dim MergeResponse As String = MergeXMLDocs(False)
            'validate potential conflicts in the profile vs. destination and then apply it. Assume settings as we are merging.

            If CheckProfileForConflict(True) Then 'If True, we're checking from the fron end
                MessageBox.Show("An error has been detected.  The selected profile attempts to enable the " & ProfileLoadFailReason & ControlChars.NewLine & ControlChars.NewLine & "This is in conflict with the destination and cannot be done.  Profile unloaded, no changes made.", "Load BriteRen Profile", MessageBoxButtons.OK, MessageBoxIcon.Error)
                BtnClearProfile_Click()
                Exit Sub
            End If
            If MergeResponse = "<cancel>" Then
                BtnClearProfile_Click()
                Exit Sub
            End If

            ' Reset to False above, before the merge, so only something set during the merge or
            ' the conflict check makes it True. It is cleared again after the clear so the next
            ' load starts clean.
            If ProfileCantAssign Then 'profile invalid.
                BtnClearProfile_Click()
                ProfileCantAssign = False
                Exit Sub
            End If

            ' The merged XML becomes the location's working config. Later checks with LocalCheck
            ' False compare against it, and the screen and admin report are rebuilt from it.
            ConfigLastSeen = MergeResponse
            updateLocationScreen()
            buildAdminReport()

            WriteTwActionLog("Loaded profile: \'" & ChosenProfile.ToString & "\'.", True)

            btnClearProfile.Visible = True
            ' State 2 shows the profile name, disables Save Profile and the chooser, and enables
            ' Delete and Apply, so the user must Apply, Save or Clear before choosing another
            ' profile.
            UpdateProfileControls(2, ChosenProfile)
            MessageBox.Show("The '" & ChosenProfile.ToString & "' profile has been loaded and Overview map updated.  You may now press 'Save' to commit these changes to this location, or click the 'Apply Profile' button to assign the Profile to additional Locations; or click 'Clear Profile' to exit the assignment of this Profile.  You may also click the 'Delete Profile' button if you wish to no longer save this Profile.", "Profile Load Preview", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Alerts come back only after every UI update is done. ProfilePreviewMode stays True
            ' so Save and Apply can see that a profile is being previewed.
            SupressDependencyAlerts = False
            ' The green Save image marks unsaved previewed changes. BtnClearProfile_Click sets it
            ' back to white.
            btnSave.Image = My.Resources.Resources.save_green


        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim SerkeyObjErr As New SerialKeyHelpers
            SerkeyObjErr.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the profile in profileConfig conflicts with the destination. With
    ''' LocalCheck True it looks at PolicyStateOnScreen on specific PolicyControls, and with False
    ''' it searches the ConfigLastSeen XML. Tags are matched as exact substrings such as
    ''' "&lt;tag&gt;1&lt;/tag&gt;". Every rule runs, so ProfileLoadFailReason holds the text of the
    ''' last rule that failed. For example, a profile turning on USB Write while the screen shows
    ''' both USB Wall and USB Watch gets the USB Watch message.
    ''' </summary>
    Function CheckProfileForConflict(LocalCheck As Boolean) As Boolean
        ' Starts as False and can only become True, so once one rule fails the result stays True
        ' while the remaining rules run.
        Dim ProfileIsInvalid As Boolean = False
        Try
            ' The profile disables the local admin account, so rename and new-password must be off
            ' on the destination. On screen these are PolicyControl1 and PolicyControl2.
            If profileConfig.Contains("<twcDisableLocalAdministratorAccount>1</twcDisableLocalAdministratorAccount>") Then
                'we're trying to disable admin account, there cant be a pw and/or name.
                If LocalCheck Then
                    If (PolicyControl1.PolicyStateOnScreen Or PolicyControl2.PolicyStateOnScreen) Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Disable Administrator Account' policy while the 'Rename Local Administrator Account' and/or 'Set Local Administrator Password' policy(ies) are enabled."
                    End If
                Else
                    ' When not checking locally, it is a conflict unless both
                    ' twtLocalAdministratorAccountName and twtLocalAdministratorNewName are
                    ' exactly 0 in ConfigLastSeen. Or evaluates both tests.
                    If Not ConfigLastSeen.Contains("<twtLocalAdministratorAccountName>0</twtLocalAdministratorAccountName>") Or Not ConfigLastSeen.Contains("<twtLocalAdministratorNewName>0</twtLocalAdministratorNewName>") Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Disable Administrator Account' policy while the 'Rename Local Administrator Account' and/or 'Set Local Administrator Password' policy(ies) are enabled."
                    End If
                End If

            End If

            ' This is the reverse of the rule above and runs on its own. A profile whose name or
            ' new-name tag is not exactly 0 conflicts with a destination that disables the admin
            ' account, which is PolicyControl3 on screen.
            If Not profileConfig.Contains("<twtLocalAdministratorAccountName>0</twtLocalAdministratorAccountName>") Or Not profileConfig.Contains("<twtLocalAdministratorNewName>0</twtLocalAdministratorNewName>") Then
                'we're trying to assign new admin name or pw. Assume we cant disable admin account.
                If LocalCheck Then
                    If (PolicyControl3.PolicyStateOnScreen) Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Rename Local Administrator Account' or 'Set Local Administrator Password' policy while 'Disable Administrator Account' is enabled."
                    End If
                Else
                    If ConfigLastSeen.Contains("<twcDisableLocalAdministratorAccount>1</twcDisableLocalAdministratorAccount>") Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Rename Local Administrator Account' or 'Set Local Administrator Password' policy while 'Disable Administrator Account' is enabled."
                    End If
                End If
            End If

            ' Write-only and read/write optical blocking cannot both be on. Each direction is
            ' checked separately, against PolicyControl22 or PolicyControl21, or the matching
            ' tags.
            If profileConfig.Contains("<twcDisableOpticalWrite>1</twcDisableOpticalWrite>") Then
                If LocalCheck Then
                    If (PolicyControl22.PolicyStateOnScreen) Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Disable Write to Optical Media' policy while 'Disable Read/Write to Optical Media' is enabled."
                    End If
                Else
                    If ConfigLastSeen.Contains("<twcDisableOpticalReadWrite>1</twcDisableOpticalReadWrite>") Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Disable Write to Optical Media' policy while 'Disable Read/Write to Optical Media' is enabled."
                    End If
                End If
            End If

            If profileConfig.Contains("<twcDisableOpticalReadWrite>1</twcDisableOpticalReadWrite>") Then
                If LocalCheck Then
                    If (PolicyControl21.PolicyStateOnScreen) Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Disable Read/Write to Optical Media' policy while 'Disable Write to Optical Media' is enabled."
                    End If
                Else
                    If ConfigLastSeen.Contains("<twcDisableOpticalWrite>1</twcDisableOpticalWrite>") Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Disable Read/Write to Optical Media' policy while 'Disable Write to Optical Media' is enabled."
                    End If
                End If
            End If

            ' Write, read/write, USB Wall and USB Watch are treated as pairwise exclusive. Each
            ' profile flag is tested against the other three, using PolicyControl23, 24, 52 and 54
            ' on screen or their tags in ConfigLastSeen.
            If profileConfig.Contains("<twcDisableUsbWrite>1</twcDisableUsbWrite>") Then
                If LocalCheck Then
                    If (PolicyControl24.PolicyStateOnScreen) Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Disable Write to USB Storage Devices' policy while 'Disable Read/Write to USB Storage Devices' is enabled."
                    End If
                    If (PolicyControl52.PolicyStateOnScreen) Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Disable Write to USB Storage Devices' policy while 'Enable USB Wall' is enabled."
                    End If
                    If (PolicyControl54.PolicyStateOnScreen) Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Disable Write to USB Storage Devices' policy while 'Enable USB Watch' is enabled."
                    End If
                Else
                    If ConfigLastSeen.Contains("<twcDisableUsbReadWrite>1</twcDisableUsbReadWrite>") Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Disable Write to USB Storage Devices' policy while 'Disable Read/Write to USB Storage Devices' is enabled."
                    End If
                    If ConfigLastSeen.Contains("<twnEnableUsbWall>1</twnEnableUsbWall>") Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Disable Write to USB Storage Devices' policy while 'Enable USB Wall' is enabled."
                    End If
                    If ConfigLastSeen.Contains("<twnEnableUsbWatch>1</twnEnableUsbWatch>") Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Disable Write to USB Storage Devices' policy while 'Enable USB Watch' is enabled."
                    End If
                End If

            End If

            If profileConfig.Contains("<twcDisableUsbReadWrite>1</twcDisableUsbReadWrite>") Then
                If LocalCheck Then
                    If (PolicyControl23.PolicyStateOnScreen) Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Disable Read/Write to USB Storage Devices' policy while 'Disable Write to USB Storage Devices' is enabled."
                    End If
                    If (PolicyControl52.PolicyStateOnScreen) Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Disable Read/Write to USB Storage Devices' policy while 'Enable USB Wall' is enabled."
                    End If
                    If (PolicyControl54.PolicyStateOnScreen) Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Disable Read/Write to USB Storage Devices' policy while 'Enable USB Watch' is enabled."
                    End If
                Else
                    If ConfigLastSeen.Contains("<twcDisableUsbWrite>1</twcDisableUsbWrite>") Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Disable Read/Write to USB Storage Devices' policy while 'Disable Write to USB Storage Devices' is enabled."
                    End If
                    If ConfigLastSeen.Contains("<twnEnableUsbWall>1</twnEnableUsbWall>") Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Disable Read/Write to USB Storage Devices' policy while 'Enable USB Wall' is enabled."
                    End If
                    If ConfigLastSeen.Contains("<twnEnableUsbWatch>1</twnEnableUsbWatch>") Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Disable Read/Write to USB Storage Devices' policy while 'Enable USB Watch' is enabled."
                    End If
                End If

            End If

            If profileConfig.Contains("<twnEnableUsbWall>1</twnEnableUsbWall>") Then
                If LocalCheck Then
                    If (PolicyControl23.PolicyStateOnScreen) Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Enable USB Wall' policy while 'Disable Write to USB Storage Devices' is enabled."
                    End If
                    If (PolicyControl24.PolicyStateOnScreen) Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Enable USB Wall' policy while 'Disable Read/Write to USB Storage Devices' is enabled."
                    End If
                    If (PolicyControl54.PolicyStateOnScreen) Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Enable USB Wall' policy while 'Enable USB Watch' is enabled."
                    End If
                Else
                    If ConfigLastSeen.Contains("<twcDisableUsbWrite>1</twcDisableUsbWrite>") Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Enable USB Wall' policy while 'Disable Write to USB Storage Devices' is enabled."
                    End If
                    If ConfigLastSeen.Contains("<twcDisableUsbReadWrite>1</twcDisableUsbReadWrite>") Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Enable USB Wall' policy while 'Disable Read/Write to USB Storage Devices' is enabled."
                    End If
                    If ConfigLastSeen.Contains("<twnEnableUsbWatch>1</twnEnableUsbWatch>") Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Enable USB Wall' policy while 'Enable USB Watch' is enabled."
                    End If
                End If
            End If

            If profileConfig.Contains("<twnEnableUsbWatch>1</twnEnableUsbWatch>") Then
                If LocalCheck Then
                    If (PolicyControl23.PolicyStateOnScreen) Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Enable USB Watch' policy while 'Disable Write to USB Storage Devices' is enabled."
                    End If
                    If (PolicyControl24.PolicyStateOnScreen) Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Enable USB Watch' policy while 'Disable Read/Write to USB Storage Devices' is enabled."
                    End If
                    If (PolicyControl52.PolicyStateOnScreen) Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Enable USB Watch' policy while 'Enable USB Wall' is enabled."
                    End If
                Else
                    If ConfigLastSeen.Contains("<twcDisableUsbWrite>1</twcDisableUsbWrite>") Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Enable USB Watch' policy while 'Disable Write to USB Storage Devices' is enabled."
                    End If
                    If ConfigLastSeen.Contains("<twcDisableUsbReadWrite>1</twcDisableUsbReadWrite>") Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Enable USB Watch' policy while 'Disable Read/Write to USB Storage Devices' is enabled."
                    End If
                    If ConfigLastSeen.Contains("<twnEnableUsbWall>1</twnEnableUsbWall>") Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Enable USB Watch' policy while 'Enable USB Wall' is enabled."
                    End If
                End If
            End If

            'load XML documents into XPath for User XML
            Dim xmlDocConfigLastSeen As XmlDocument = New XmlDocument
            ' StuffEmptyConfig is called when ConfigLastSeen is an empty table or an empty string,
            ' before ConfigLastSeen is parsed below.
            If ConfigLastSeen = "<NewDataSet><Table></Table></NewDataSet>" Or ConfigLastSeen = Nothing Then
                StuffEmptyConfig()
            End If
            xmlDocConfigLastSeen.LoadXml(ConfigLastSeen)

            ' The twtLocalAdministratorNewName value is treated as the admin password in the
            ' checks below. If a node is missing, SelectSingleNode returns Nothing and .InnerText
            ' throws, so the catch marks the profile invalid with "<error>".
            Dim ConfigLastSeenAdminAccountPW As String = xmlDocConfigLastSeen.SelectSingleNode(String.Format("//NewDataSet/Table/twtLocalAdministratorNewName")).InnerText
            Dim ConfigLastSeenMinimumPwLength As String = xmlDocConfigLastSeen.SelectSingleNode(String.Format("//NewDataSet/Table/twnEnableMinimumPasswordLength")).InnerText

            Dim xmlDocProfile As System.Xml.XmlDocument = New System.Xml.XmlDocument
            xmlDocProfile.LoadXml(profileConfig)
            Dim ProfileAdminAccountPW As String = xmlDocProfile.SelectSingleNode(String.Format("//NewDataSet/Table/twtLocalAdministratorNewName")).InnerText
            Dim ProfileMinimumPwLength As String = xmlDocProfile.SelectSingleNode(String.Format("//NewDataSet/Table/twnEnableMinimumPasswordLength")).InnerText


            ' Only the profile's value is passed through TW_Decrypt, and only when it is not "0".
            ' The location's value is used exactly as read from ConfigLastSeen.
            If ProfileAdminAccountPW <> "0" Then
                ProfileAdminAccountPW = TW_Decrypt(ProfileAdminAccountPW)
            End If


            ' The profile turns on complexity, so a password the location already has must pass
            ' ValidateComplexPassword. A value of "0" means no password and is skipped.
            If profileConfig.Contains("<twnEnforceComplexPw>1</twnEnforceComplexPw>") Then
                'profile has a pw need a pw that is complex. Alternatively when doing local check, make sure no already assigned pw fails complexity requirements.
                If LocalCheck Then
                    If ConfigLastSeenAdminAccountPW IsNot Nothing And ConfigLastSeenAdminAccountPW <> "0" Then
                        If Not ValidateComplexPassword(ConfigLastSeenAdminAccountPW) Then
                            ProfileIsInvalid = True
                            ProfileLoadFailReason = "'Enforce Complex Password' policy while non-complex password is already assigned to the local Administrator account."
                        End If
                    End If
                Else
                    If ConfigLastSeenAdminAccountPW <> "0" And Not ValidateComplexPassword(ConfigLastSeenAdminAccountPW) Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Enforce Complex Password' policy while non-complex password is already assigned to the local Administrator account"
                    End If
                End If
            End If

            ' Runs when the profile's minimum-length tag is not exactly 0. CInt converts the
            ' profile's length, so a location password "abc123" (6 characters) fails a profile
            ' minimum of 8. A value that is not numeric makes CInt throw, which ends in "<error>".
            If Not profileConfig.Contains("<twnEnableMinimumPasswordLength>0</twnEnableMinimumPasswordLength>") Then

                'we're trying to assign new minimum pw length. get the current pw and see if the current pw is shorter than X length.
                If LocalCheck Then
                    If ConfigLastSeenAdminAccountPW IsNot Nothing And ConfigLastSeenAdminAccountPW <> "0" Then
                        If Not ConfigLastSeenAdminAccountPW Is "0" And ConfigLastSeenAdminAccountPW.Length < CInt(ProfileMinimumPwLength) Then
                            ProfileIsInvalid = True
                            ProfileLoadFailReason = "'Set Minimum Password Length' policy with current Admin Password character count less than the assigned Minimum Password Length."
                        End If
                    End If
                Else
                    If ConfigLastSeenAdminAccountPW <> "0" And ConfigLastSeenAdminAccountPW.Length < CInt(ProfileMinimumPwLength) Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Set Minimum Password Length' policy with current Admin Password character count less than the assigned Minimum Password Length."
                    End If
                End If

            End If

            ' This is the reverse direction. A password set by the profile, after decryption, must
            ' be complex when the location already enforces complexity.
            If Not profileConfig.Contains("<twtLocalAdministratorNewName>0</twtLocalAdministratorNewName>") Then
                If ConfigLastSeen.Contains("<twnEnforceComplexPw>1</twnEnforceComplexPw>") Then
                    'we enable pw and need it to be restricted only if the complexity flag is set due tro agent.
                    If ProfileAdminAccountPW <> "0" And Not ValidateComplexPassword(ProfileAdminAccountPW) Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Set Local Administrator Password' policy with a non-complex password when Enforce Complex Passwords is enabled."
                    End If
                End If
            End If

            ' The profile's decrypted password must reach the location's minimum length. For
            ' example, a location minimum of 10 rejects an 8-character profile password.
            If Not profileConfig.Contains("<twtLocalAdministratorNewName>0</twtLocalAdministratorNewName>") Then
                If Not ConfigLastSeen.Contains("<twnEnableMinimumPasswordLength>0</twnEnableMinimumPasswordLength>") Then
                    If ProfileAdminAccountPW <> "0" And ProfileAdminAccountPW.Length < CInt(ConfigLastSeenMinimumPwLength) Then
                        ProfileIsInvalid = True
                        ProfileLoadFailReason = "'Set Local Administrator Password' with a password length shorter then the assigned Minimum Password Length."
                    End If
                End If
            End If

            ' The profile sets a password, given as neither a plain 0 nor a CDATA-wrapped 0, while
            ' the location's twnEnableTWAPS tag is not exactly 0. AndAlso stops at the first False
            ' test.
            If Not profileConfig.Contains("<twtLocalAdministratorNewName>0</twtLocalAdministratorNewName>") AndAlso
                Not profileConfig.Contains("<twtLocalAdministratorNewName><![CDATA[0]]></twtLocalAdministratorNewName>") AndAlso
                Not ConfigLastSeen.Contains("<twnEnableTWAPS>0</twnEnableTWAPS>") Then
                'we need to make sure if we're assigning a pw, twaps isnt on. Assume we checked on the other side and would have disabled the client if it was already on. Assume this.
                ProfileIsInvalid = True
                ProfileLoadFailReason = "'Enable TWAPS' policy where Set Local Administrator Password is already enabled."
            End If

            ' The profile's twnEnableTWAPS tag is not exactly 0 while the location already has a
            ' password, given as neither a plain 0 nor a CDATA-wrapped 0.
            If Not profileConfig.Contains("<twnEnableTWAPS>0</twnEnableTWAPS>") AndAlso
                Not ConfigLastSeen.Contains("<twtLocalAdministratorNewName>0</twtLocalAdministratorNewName>") AndAlso
                Not ConfigLastSeen.Contains("<twtLocalAdministratorNewName><![CDATA[0]]></twtLocalAdministratorNewName>") Then
                'we need to make sure if we're assigning a pw, twaps isnt on. Assume we checked on the other side and would have disabled the client if it was already on. Assume this.
                ProfileIsInvalid = True
                ProfileLoadFailReason = "'Set Local Administrator Password' policy while Enable TWAPS is already running."
            End If

            Return ProfileIsInvalid

        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim SerkeyObjErr As New SerialKeyHelpers
            SerkeyObjErr.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString)
            ' Any exception counts as a conflict, so callers abort the load instead of applying a
            ' profile that was only partly checked.
            ProfileIsInvalid = True
            ProfileLoadFailReason = "<error>"
            Return ProfileIsInvalid
        End Try
    End Function

    ''' <summary>
    ''' Also called directly with no arguments from the change handler's failure paths. Alerts are
    ''' suppressed before the reset and refresh and turned back on afterwards, so reloading the
    ''' location does not raise dependency warnings.
    ''' </summary>
    Private Sub BtnClearProfile_Click() Handles btnClearProfile.Click
        Try

            SupressDependencyAlerts = True

            ResetUI()

            ProfilePreviewMode = False
            OverwriteCurrentValues = Nothing
            ActiveProfileName = Nothing
            ' Cleared along with the profile name so a later load cannot pick up backup data from
            ' this preview.
            ConfigLastSeenBackup = Nothing 'we no longer need the stored consigBackup as we cleared the profile

            ' Reloads the location's own data into the controls that ResetUI just cleared, so the
            ' screen shows the location's data again without the previewed profile.
            RefreshAllLocationData()

            btnClearProfile.Visible = False
            ' State 1 restores the placeholder text, enables the chooser and Save Profile, and
            ' disables Delete and Apply.
            UpdateProfileControls(1)

            SupressDependencyAlerts = False

            WriteTwActionLog("Cleared the profile.  No change made.", False)

            ' Returns the Save image to white, the opposite of the green set when a preview loads.
            btnSave.Image = My.Resources.Resources.save_white

        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim SerkeyObjErr As New SerialKeyHelpers
            SerkeyObjErr.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Walks only Panels directly inside this control and their direct children. A PolicyControl
    ''' that sits deeper, or outside a Panel, is not reset. Database-side state, dates, extra data
    ''' and associated text are cleared, but PolicyStateOnScreen is not assigned here.
    ''' </summary>
    Sub ResetUI()
        Try
            For Each ChosenGroup As Control In Me.Controls
                If TypeOf ChosenGroup Is Panel Then
                    For Each ChosenPolicyPanel As Control In ChosenGroup.Controls
                        If TypeOf ChosenPolicyPanel Is BriteRen.Policy.Toggle.Control.PolicyControl Then
                            ' The TypeOf test above means this TryCast always yields a
                            ' PolicyControl here.
                            Dim chosenPolicyControl As BriteRen.Policy.Toggle.Control.PolicyControl = TryCast(ChosenPolicyPanel, BriteRen.Policy.Toggle.Control.PolicyControl)
                            chosenPolicyControl.PolicyStateOnDB = False
                            chosenPolicyControl.PolicyDateOnScreen = Nothing
                            chosenPolicyControl.PolicyDateOnDB = Nothing
                            chosenPolicyControl.PolicyExtraData1 = Nothing
                            chosenPolicyControl.PolicyExtraData2 = Nothing
                            chosenPolicyControl.PolicyExtraData3 = Nothing
                            chosenPolicyControl.associatedText1 = Nothing
                            chosenPolicyControl.associatedText2 = Nothing
                            chosenPolicyControl.associatedText3 = Nothing
                            chosenPolicyControl.IsInUndoProcess = False
                        End If
                    Next
                End If
            Next
            ' These four text boxes sit outside the policy-control loop, so they are cleared one
            ' by one.
            TextBox1.Text = Nothing
            TextBox2.Text = Nothing
            TextBox37a.Text = Nothing
            TextBox37b.Text = Nothing

        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim SerkeyObjErr As New SerialKeyHelpers
            SerkeyObjErr.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' numbState 1 is the no-profile state, and any other value, 2 from the change handler, is the
    ''' profile-loaded state. The two branches enable opposite sets of buttons.
    ''' </summary>
    Private Sub UpdateProfileControls(numbState As Integer, Optional ByVal strProfileName As String = Nothing)
        Try
            If numbState = 1 Then
                Label4.Text = "Select Profile"
                ComboBox1.Text = "[-Select Profile to Load-]"
                ProfileSaveEnableSwitch(True)
                ProfileDeleteEnableSwitch(False)
                ProfileLoadEnableSwitch(False)
                ProfileChooserEnableSwitch(True)
            Else
                ' When no name is passed, the label shows "Current Profile: " with nothing after
                ' it.
                Label4.Text = "Current Profile: "
                If strProfileName IsNot Nothing Then
                    Label4.Text = "Current Profile: " & strProfileName
                End If
                ProfileSaveEnableSwitch(False)
                ProfileDeleteEnableSwitch(True)
                ProfileLoadEnableSwitch(True)
                ProfileChooserEnableSwitch(False)
            End If

        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim SerkeyObjErr As New SerialKeyHelpers
            SerkeyObjErr.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString)
        End Try

    End Sub

    Private Sub ProfileSaveEnableSwitch(DesiredState As Boolean)
        Try
            ' A suspended license disables Save Profile whatever DesiredState is, so state 1
            ' cannot turn it back on.
            If LicenseSuspended Then
                Me.btnSaveProfile.Enabled = False
            Else
                Me.btnSaveProfile.Enabled = DesiredState
            End If


        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim SerkeyObjErr As New SerialKeyHelpers
            SerkeyObjErr.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString)
        End Try
    End Sub

    Private Sub ProfileLoadEnableSwitch(DesiredState As Boolean)
        Try
            ' No license check applies here. The Apply button follows DesiredState directly.
            Me.btnApplyProfile.Enabled = DesiredState

        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim SerkeyObjErr As New SerialKeyHelpers
            SerkeyObjErr.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString)
        End Try
    End Sub

End Class

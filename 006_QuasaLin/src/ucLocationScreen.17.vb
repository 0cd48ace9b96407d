' Runs the location screen's configuration profiles: it switches the profile chooser and the
' delete button on and off, saves the current policy settings under a cleaned-up name, deletes the
' active profile, and merges a stored profile's XML into the location's current configuration.
' Saving and deleting each send one CALL statement through objHost.SetSQL, then rebuild or clear
' the profile selection and call UpdateProfileControls and WriteTwActionLog. MergeXMLDocs reads
' the shared fields ConfigLastSeen and profileConfig, falling back to the all-"0" template from
' StuffEmptyConfig when there is no current configuration. Conflicts are settled by one
' Yes/No/Cancel prompt whose answer is held in OverwriteCurrentValues, and for multi-location runs
' also in OverwriteForEntireLocation so later calls reuse it. Every method catches its own
' exceptions, logs them with Logevent and reports them through SerialKeyHelpers.PhoneErrorHome.
Imports System.Data.SqlClient
Imports System.Security.AccessControl
Imports System.Security.Cryptography
Imports System.ServiceProcess
Imports System.Text.RegularExpressions
Imports System.Web.Script.Serialization
Imports System.Xml
Imports LabTech.Interfaces

Partial Public Class ucLocationScreen
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Sets the delete button's Enabled state exactly as asked; unlike the chooser switch below, it
    ''' does not consult LicenseSuspended.
    ''' </summary>
    Private Sub ProfileDeleteEnableSwitch(ByVal DesiredState As Boolean)
        Try
            btnDeleteProfile.Enabled = DesiredState
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim globalMethods As New SerialKeyHelpers
            globalMethods.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A suspended license forces the combo box off whatever DesiredState asks for. Enabling also
    ''' resets the text to the placeholder prompt, replacing any name shown before, while disabling
    ''' leaves the current text in place.
    ''' </summary>
    Private Sub ProfileChooserEnableSwitch(ByVal DesiredState As Boolean)
        Try
            If LicenseSuspended Then
                ComboBox1.Enabled = False
            Else
                If DesiredState = True Then
                    ComboBox1.Text = "[-Select Profile to Load-]"
                End If
                ComboBox1.Enabled = DesiredState
            End If
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim globalMethods As New SerialKeyHelpers
            globalMethods.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps only ASCII letters, digits, whitespace, ampersand, apostrophe, hyphen, parentheses and
    ''' square brackets; for example "Main/Office #2" becomes "MainOffice 2". Apostrophes survive
    ''' this step, so the save handler doubles them afterwards before building its SQL.
    ''' </summary>
    Private Function MakeAlphaNum(ByVal strInputText As String) As String
        Try
            Return Regex.Replace(strInputText, "[^a-zA-Z0-9\s&'\-()\[\]]", String.Empty)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim globalMethods As New SerialKeyHelpers
            globalMethods.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Each rejected name restarts the dialog by calling this handler again, so every retry nests
    ''' one more call, and the outer call exits as soon as the inner one returns.
    ''' </summary>
    Private Sub btnSaveProfile_Click(sender As Object, e As EventArgs) Handles btnSaveProfile.Click
        If writeErrorLogs = True Then
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " STARTING")
        End If
        Dim ProfileName As String
        Dim newProfileName As String

        Try
            ' Pressing Cancel gives an empty string, which the blank check below turns into a
            ' silent exit.
            ProfileName = InputBox("To save the current policy settings to a stored Profile, enter a unique name below and press 'OK'.", "Save ThirdWall Configuration Profile")
            newProfileName = Nothing
            newProfileName = MakeAlphaNum(ProfileName)

            ' A name that cleans down to nothing ends the save with no message; for example "###"
            ' becomes "" and stops here.
            If RemoveWhitespace(newProfileName) = Nothing Or newProfileName = "" Then
                'Do nothing because the user pressed 'Cancel'
                Exit Sub
            End If

            ' The comparison ignores case, so "Office" clashes with an existing "OFFICE".
            ' Answering No starts the whole prompt again, while Yes lets the loop go on and the
            ' save proceeds under that same name.
            For Each ExistingEntry In ComboBox1.Items
                If LCase(newProfileName).Equals(LCase(ExistingEntry)) Then
                    If MessageBox.Show("A profile named '" & newProfileName & "' already exists.  This saved profile will be overwritten with the current profile.  Are you sure you want to continue?", "Save ThirdWall Profile", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.Yes Then
                        'Restart the Save Profile process from the beginning
                        btnSaveProfile_Click(sender, e)
                        Exit Sub
                    End If
                End If
            Next

            ' Each reserved-word check upper-cases only as many leading characters as the word
            ' has, so "Insert Defaults" and "insertX" are refused, while the five-character
            ' "Inser" passes. The length guard keeps Substring from throwing on names shorter than
            ' the word.
            If newProfileName.Length > 5 AndAlso newProfileName.Substring(0, 6).ToUpper = "INSERT" Then
                MessageBox.Show("Profile name may not begin with 'INSERT'.", "Save ThirdWall Profile", MessageBoxButtons.OK, MessageBoxIcon.Error)
                'Restart the Save Profile process from the beginning
                btnSaveProfile_Click(sender, e)
                Exit Sub
            End If

            If newProfileName.Length > 5 AndAlso newProfileName.Substring(0, 6).ToUpper = "UPDATE" Then
                MessageBox.Show("Profile name may not begin with 'UPDATE'.", "Save ThirdWall Profile", MessageBoxButtons.OK, MessageBoxIcon.Error)
                'Restart the Save Profile process from the beginning
                btnSaveProfile_Click(sender, e)
                Exit Sub
            End If

            If newProfileName.Length > 5 AndAlso newProfileName.Substring(0, 6).ToUpper = "DELETE" Then
                MessageBox.Show("Profile name may not begin with 'DELETE'.", "Save ThirdWall Profile", MessageBoxButtons.OK, MessageBoxIcon.Error)
                'Restart the Save Profile process from the beginning
                btnSaveProfile_Click(sender, e)
                Exit Sub
            End If

            ' DROP has four letters, so the guard here is Length > 3 instead of > 5.
            If newProfileName.Length > 3 AndAlso newProfileName.Substring(0, 4).ToUpper = "DROP" Then
                MessageBox.Show("Profile name may not begin with 'DROP'.", "Save ThirdWall Profile", MessageBoxButtons.OK, MessageBoxIcon.Error)
                'Restart the Save Profile process from the beginning
                btnSaveProfile_Click(sender, e)
                Exit Sub
            End If

            ' EXECUTE has seven letters; a six-character name skips this check rather than
            ' throwing.
            If newProfileName.Length > 6 AndAlso newProfileName.Substring(0, 7).ToUpper = "EXECUTE" Then
                MessageBox.Show("Profile name may not begin with 'EXECUTE'.", "Save ThirdWall Profile", MessageBoxButtons.OK, MessageBoxIcon.Error)
                'Restart the Save Profile process from the beginning
                btnSaveProfile_Click(sender, e)
                Exit Sub
            End If

            ' The unescaped name is kept for the combo text and the confirmation message. The SQL
            ' call and the action log get the quote-doubled form, for example O'Brien becomes
            ' O''Brien.
            Dim originalProfileName As String = newProfileName
            newProfileName = newProfileName.Replace("'", "''")


            ' The location ID and the quote-doubled name are placed inside single-quoted arguments
            ' of the stored-procedure call.
            objHost.SetSQL(String.Format("CALL TW_setProfileConfig('" & mLocationID & "','" & newProfileName & "');"))

            ' The profile list is emptied and reloaded so that it contains the newly saved name
            ' before the combo text is set to it.
            clearProfiles()
            getProfileNames()
            ComboBox1.Text = originalProfileName
            UpdateProfileControls(1, Nothing)

            ' The action log receives the quote-doubled form wrapped in backslash-escaped quotes,
            ' so "O'Brien" is logged as "\'O''Brien\'".
            WriteTwActionLog("Created the \'" & newProfileName & "\' profile.", False)

            MessageBox.Show("The '" & originalProfileName & "' profile has been sucessfully saved.  You may now load this location's Third Wall configuration on any other Location, Client or Globally.", "ThirdWall Policy Profile", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim globalMethods As New SerialKeyHelpers
            globalMethods.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when no profile is active; otherwise it removes the active profile only after
    ''' the user confirms with OK.
    ''' </summary>
    Private Sub btnDeleteProfile_Click(sender As Object, e As EventArgs) Handles btnDeleteProfile.Click
        Try
            If ActiveProfileName Is Nothing Then Exit Sub

            ' The name is copied once, so the SQL, the log and both messages all use the name that
            ' was active when the click started, even though btnClearProfile_Click runs in
            ' between.
            Dim profileToDelete As String = ActiveProfileName

            If MessageBox.Show("Are you sure you want to delete the '" & profileToDelete & "' profile?", "Delete ThirdWall Profile Prompt", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
                ' Escaping here differs from saving: backslashes are doubled first, then each
                ' apostrophe gets a backslash, so O'Brien becomes O\'Brien and a\b becomes a\\b.
                ' Doing the backslashes first keeps the backslash added before an apostrophe from
                ' being doubled again.
                Dim safeProfileToDelete As String = profileToDelete.Replace("\", "\\").Replace("'", "\'")

                objHost.SetSQL(String.Format("CALL TW_deleteProfile('" & safeProfileToDelete & "');"))

                btnClearProfile_Click()

                ' The log gets the backslash-escaped name, not the name the user saw.
                WriteTwActionLog("Deleted the \'" & safeProfileToDelete & "\' profile.", False)

                MessageBox.Show("The '" & profileToDelete & "' profile has been deleted.", "Delete ThirdWall Profile Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Controls are refreshed only after a confirmed delete; a cancel leaves them and
                ' the stored profile unchanged.
                UpdateProfileControls(1, Nothing)
            Else
                MessageBox.Show("User has canceled the profile deletion.  No change has been done.", "Delete ThirdWall Profile Aborted", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim globalMethods As New SerialKeyHelpers
            globalMethods.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Builds the merged configuration as a flat string, one output element per child of each
    ''' non-empty profile row, in profile order. It returns "&lt;cancel&gt;" when the user cancels a
    ''' conflict prompt and Nothing on any exception, so callers must check for both before using
    ''' the result as XML.
    ''' </summary>
    Private Function MergeXMLDocs(ByVal multiLocation As Boolean) As String
        Try
            ' Both an empty table and a missing value are replaced by the all-"0" template, so
            ' every profile element has a current node to look up.
            If ConfigLastSeen = "<NewDataSet><Table></Table></NewDataSet>" Or ConfigLastSeen = Nothing Then
                StuffEmptyConfig()
            End If

            ' Keeps the pre-merge configuration in ConfigLastSeenBackup before anything else
            ' happens.
            ConfigLastSeenBackup = ConfigLastSeen

            'Create New XmlDocument  
            Dim currentValueXmlDoc As New System.Xml.XmlDocument()
            currentValueXmlDoc.LoadXml(ConfigLastSeen)

            'Create New XmlDocument  
            Dim profileConfigXmlDoc As New System.Xml.XmlDocument()
            ' profileConfig must be well-formed XML; a parse error lands in the catch and the
            ' method returns Nothing.
            profileConfigXmlDoc.LoadXml(profileConfig)

            Dim ns2 As New XmlNamespaceManager(profileConfigXmlDoc.NameTable)
            Dim Profilenodes As XmlNodeList = profileConfigXmlDoc.SelectNodes("/NewDataSet/Table", ns2)

            'Reset overwrite flag at the beginning of processing if this is the first iteration of a multi-environment tranfer
            OverwriteCurrentValues = Nothing
            ' After the reset, a single-location merge starts undecided and may prompt. A
            ' multi-location merge inherits the answer an earlier call stored in
            ' OverwriteForEntireLocation, and if that is still Nothing, its first conflict
            ' prompts.
            If multiLocation Then
                OverwriteCurrentValues = OverwriteForEntireLocation
            End If

            Dim mergedXmlDoc As String = "<NewDataSet>" & vbCrLf & "<Table>" & vbCrLf

            For Each Profilenode As XmlElement In Profilenodes
                If Profilenode.InnerText <> "" Then
                    For Each ProfileNodeChild In Profilenode.ChildNodes
                        Dim SearchCriteria As String = String.Format("//NewDataSet/Table/" & ProfileNodeChild.Name.ToString)
                        ' If the current configuration lacks an element named in the profile,
                        ' SelectSingleNode yields Nothing, reading InnerText throws, and the whole
                        ' merge returns Nothing.
                        Dim selectednode As String = currentValueXmlDoc.SelectSingleNode(SearchCriteria).InnerText

                        ' A profile value of "0" leaves the setting alone, so the current value is
                        ' written; for example profile twnDisableMSI=0 with current 1 gives 1.
                        If ProfileNodeChild.InnerText.ToString = "0" Then
                            mergedXmlDoc = mergedXmlDoc & "<" & ProfileNodeChild.Name.ToString & ">" & selectednode.Replace("&", "&amp;").ToString & "</" & ProfileNodeChild.Name.ToString & ">" & vbCrLf
                        Else
                            'We need to decrypt the Admin Name and Password strings
                            If multiLocation = False AndAlso ProfileNodeChild.name.ToString = "twtLocalAdministratorNewName" AndAlso ProfileNodeChild.innertext.ToString <> "0" Then
                                ' Only single-location merges decrypt the admin name. The
                                ' decrypted value, prefixed with the result of
                                ' DecodeAdminNamePassword, replaces the node's text in the
                                ' in-memory profile document, so both the comparison and the
                                ' output below use it.
                                Dim filler As String = DecodeAdminNamePassword(ProfileNodeChild.innertext.ToString, True)
                                ProfileNodeChild.innertext = filler & TW_Decrypt(ProfileNodeChild.innertext.ToString)
                            End If

                            Dim twInnerText As String = ProfileNodeChild.InnerText.ToString
                            ' For the logon message, only the comparison copy has "&amp;" turned
                            ' into "&". For example, profile text "A&amp;B" counts as equal to a
                            ' current "A&B", but the written value still comes from InnerText.
                            If ProfileNodeChild.name.ToString = "twnSetLogonMsg" Then twInnerText = twInnerText.Replace("&amp;", "&")

                            'We need to safe-guard against "*UNDO*" getting into the SQL tables
                            If selectednode = "*UNDO*" Then selectednode = "0"

                            ' A current value of "0", including one mapped from "*UNDO*" just
                            ' above, means nothing is set yet, so the profile value is taken
                            ' without a prompt.
                            If selectednode = "0" Then
                                If ProfileNodeChild.Name.ToString <> Nothing Then mergedXmlDoc = mergedXmlDoc & "<" & ProfileNodeChild.Name.ToString & ">" & ProfileNodeChild.InnerText.Replace("&", "&amp;").ToString & "</" & ProfileNodeChild.Name.ToString & ">" & vbCrLf
                            Else
                                ' Equal values are not a conflict and keep the current value; for
                                ' the logon message, "A&amp;B" in the profile counts as equal to a
                                ' current "A&B".
                                If selectednode.ToString = twInnerText Then
                                    mergedXmlDoc = mergedXmlDoc & "<" & ProfileNodeChild.Name.ToString & ">" & selectednode.Replace("&", "&amp;").ToString & "</" & ProfileNodeChild.Name.ToString & ">" & vbCrLf
                                Else
                                    'The Enable Firewall registry values are special
                                    If ProfileNodeChild.name.ToString = "twtEnableWksFirewall" And multiLocation = True Then
                                        ' In a multi-location merge a conflicting workstation
                                        ' firewall value is taken from the profile without a
                                        ' prompt and without touching the overwrite flags.
                                        mergedXmlDoc = mergedXmlDoc & "<" & ProfileNodeChild.Name.ToString & ">" & ProfileNodeChild.InnerText.Replace("&", "&amp;").ToString & "</" & ProfileNodeChild.Name.ToString & ">" & vbCrLf
                                    Else
                                        ' Only the first real conflict of a call prompts, and its
                                        ' answer covers all later conflicts in that call; for
                                        ' example, answering Yes at the first of two conflicts
                                        ' takes the profile value for both.
                                        If OverwriteCurrentValues Is Nothing Then
                                            'Ask the user what to do in a message box dialogue
                                            Dim msgBoxResolution As Integer = 0

                                            If multiLocation = False Then
                                                msgBoxResolution = MessageBox.Show("There are conflicting values between this Profile and at least one existing policy setting on this Location.  Would you like to overwrite the values currently assigned to this Location with the values defined by the Profile?" & vbCrLf & vbCrLf &
                                                "NOTE: If 'Yes' is selected, the Protected Since date will update to today's date.  If 'No' is selected then the Profile will still apply but will leave all currently set values within this Location's enabled policies as they are now and the Protected Since date will not change.", "Third Wall Policy Import Conflict Confirmation", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                                            Else
                                                msgBoxResolution = MessageBox.Show("There are conflicting values between this Profile and at least one existing policy setting on a destination Location, not including the currently selected Location.  Would you like to overwrite the values currently assigned to those Locations with the values defined by the Profile?" & vbCrLf & vbCrLf &
                                               "NOTE: If 'Yes' is selected, the Protected Since date will update to today's date.  If 'No' is selected then the Profile will still apply but will leave all currently set values within this Location's enabled policies as they are now and the Protected Since date will not change.", "Third Wall Policy Import Conflict Confirmation", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                                            End If


                                            ' Cancel abandons the whole merge at once, and the
                                            ' partly built string is discarded.
                                            If msgBoxResolution = Windows.Forms.DialogResult.Cancel Then
                                                Return "<cancel>"
                                            ElseIf msgBoxResolution = Windows.Forms.DialogResult.Yes Then
                                                OverwriteCurrentValues = True
                                                ' In a multi-location run the answer is also kept in
                                                ' OverwriteForEntireLocation, so later calls for
                                                ' other locations start with it instead of
                                                ' prompting.
                                                If multiLocation Then OverwriteForEntireLocation = True
                                                mergedXmlDoc = mergedXmlDoc & "<" & ProfileNodeChild.Name.ToString & ">" & ProfileNodeChild.InnerText.Replace("&", "&amp;").ToString & "</" & ProfileNodeChild.Name.ToString & ">" & vbCrLf
                                            ElseIf msgBoxResolution = Windows.Forms.DialogResult.No Then
                                                OverwriteCurrentValues = False
                                                If multiLocation Then OverwriteForEntireLocation = False
                                                mergedXmlDoc = mergedXmlDoc & "<" & ProfileNodeChild.Name.ToString & ">" & selectednode.Replace("&", "&amp;").ToString & "</" & ProfileNodeChild.Name.ToString & ">" & vbCrLf
                                            End If
                                        Else
                                            ' Once decided, True takes the profile value and False
                                            ' keeps the current value.
                                            If OverwriteCurrentValues = True Then
                                                mergedXmlDoc = mergedXmlDoc & "<" & ProfileNodeChild.Name.ToString & ">" & ProfileNodeChild.InnerText.Replace("&", "&amp;").ToString & "</" & ProfileNodeChild.Name.ToString & ">" & vbCrLf
                                            ElseIf OverwriteCurrentValues = False Then
                                                mergedXmlDoc = mergedXmlDoc & "<" & ProfileNodeChild.Name.ToString & ">" & selectednode.Replace("&", "&amp;").ToString & "</" & ProfileNodeChild.Name.ToString & ">" & vbCrLf
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            Next
            ' The closing tags are appended once, after every row, so the result is one Table
            ' element holding all merged settings.
            mergedXmlDoc = mergedXmlDoc & "</Table>" & vbCrLf & "</NewDataSet>"
            Return mergedXmlDoc
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim globalMethods As New SerialKeyHelpers
            globalMethods.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Replaces ConfigLastSeen with a one-row table in which every listed setting holds "0", the
    ''' value the merge treats as unset, so a location without stored settings takes every non-"0"
    ''' profile value without any conflict prompt.
    ''' </summary>
    Private Sub StuffEmptyConfig()
        Try
            ConfigLastSeen = "<NewDataSet><Table><twtLocalAdministratorAccountName>0</twtLocalAdministratorAccountName><twtLocalAdministratorNewName>0</twtLocalAdministratorNewName><twcDisableLocalAdministratorAccount>0</twcDisableLocalAdministratorAccount><twnEnableMinimumPasswordLength>0</twnEnableMinimumPasswordLength><twnEnableMaximumPasswordAge>0</twnEnableMaximumPasswordAge><twnEnableScreenSaver>0</twnEnableScreenSaver><twnRestrictLocalAdminTools>0</twnRestrictLocalAdminTools><twnEnableUAC>0</twnEnableUAC><twcDisableSetupAndInstall>0</twcDisableSetupAndInstall><twnDisableMSI>0</twnDisableMSI><twnDisableKeylogger>0</twnDisableKeylogger><twnSetLogonMsg>0</twnSetLogonMsg><twtLogonMsg>0</twtLogonMsg><twnEnableSmartScreen>0</twnEnableSmartScreen><twnDisableUPnP>0</twnDisableUPnP><twnDisableAutoPlay>0</twnDisableAutoPlay><twnDisableAppDataExe>0</twnDisableAppDataExe><twcDisableOpticalWrite>0</twcDisableOpticalWrite><twcDisableOpticalReadWrite>0</twcDisableOpticalReadWrite><twcDisableUsbWrite>0</twcDisableUsbWrite><twcDisableUsbReadWrite>0</twcDisableUsbReadWrite><twnDisableCloudStorage>0</twnDisableCloudStorage><twnScheduleSecureDelete>0</twnScheduleSecureDelete><twtSecureDeleteTime>0</twtSecureDeleteTime><twnUninstallBlacklist>0</twnUninstallBlacklist><twnEnforceComplexPw>0</twnEnforceComplexPw><twnBlockWebmail>0</twnBlockWebmail><twnBlockSocial>0</twnBlockSocial><twnDisableWinStore>0</twnDisableWinStore><twnDisableGPlay>0</twnDisableGPlay><twnDisableAppStore>0</twnDisableAppStore><twnDisableOfficeMacro>0</twnDisableOfficeMacro><twnDisableOleInDocs>0</twnDisableOleInDocs><twtEnableWksFirewall>0</twtEnableWksFirewall><twtEnableSvrFirewall>0</twtEnableSvrFirewall><twnDisableLmHash>0</twnDisableLmHash><twnAuditNTLM>0</twnAuditNTLM><twnDisableNTLMv1>0</twnDisableNTLMv1><twnDisableNetBios>0</twnDisableNetBios><twnDisableIPv6>0</twnDisableIPv6><twnDisableIGMP>0</twnDisableIGMP><twnDisableSMBv1>0</twnDisableSMBv1><twnLogLogonEvents>0</twnLogLogonEvents><twnEnhanceLogging>0</twnEnhanceLogging><twnMonitorEventLogClear>0</twnMonitorEventLogClear><twnAlertExcessiveLogon>0</twnAlertExcessiveLogon><twnRansomwareMonitor>0</twnRansomwareMonitor><twnAlertUnencrypted>0</twnAlertUnencrypted><twnEnableLogonReports>0</twnEnableLogonReports><twnDisableGuestAcct>0</twnDisableGuestAcct><twnBlockMsAccounts>0</twnBlockMsAccounts><twnEnableUsbWall>0</twnEnableUsbWall><twnDisableRdp>0</twnDisableRdp><twnEnableUsbWatch>0</twnEnableUsbWatch><twnEnableTWAPS>0</twnEnableTWAPS><twnClearPagefile>0</twnClearPagefile><twnRegistryBackup>0</twnRegistryBackup></Table></NewDataSet>"
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim globalMethods As New SerialKeyHelpers
            globalMethods.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
            Exit Sub
        End Try
    End Sub


End Class

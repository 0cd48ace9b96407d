' Handles the location screen's Save button. It first runs gate checks (license flags,
' client/server version alignment, whether the loaded configuration is still current) and reads
' the location's pending extended-undo events. It then walks every PolicyControl inside the
' screen's panels, encodes each on-screen state as a string, and appends one node per policy to
' PolicyConfigXML plus date nodes to PolicyDatesXML. Reverted policies are marked *UNDO* before
' saveConfig writes the result. Afterwards it clears matching undo events, stores changed firewall
' files as base64, pushes settings to profiles, computers and groups, and clears the cached XML
' before ResetUI and RefreshAllLocationData reload the screen.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Net.Mail
Imports System.ComponentModel
Imports System.Xml

Imports BriteRen.Policy.Toggle.Control

Partial Public Class ucLocationScreen
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The outer Try covers the whole save, so any exception is logged and reported through
    ''' PhoneErrorHome instead of reaching the form. Steps that already finished before the
    ''' exception, such as database writes, are not rolled back.
    ''' </summary>
    Private Sub btnSave_Click() Handles btnSave.Click 'Save button pressing
        Try
            ' The start marker is written only when writeErrorLogs is set. Later Logevent calls in
            ' this method are unconditional.
            If writeErrorLogs Then
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString + " STARTING")
            End If

            ' The license checks run before any query or UI change, so a suspended or revoked
            ' license leaves the screen exactly as it was.
            If LicenseSuspended Then
                MessageBox.Show("The save button has been disabled because your BriteRen license has been suspended.  Please contact sales@vendor.example for assistance.", "BriteRen Licensing", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            If LicenseRevoked Then
                MessageBox.Show("The save button has been disabled because your BriteRen license has been revoked.  Please contact sales@vendor.example for assistance.  NOTE: Your BriteRen plugin is subject to be remotely uninstalled!", "BriteRen Licensing", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            'Are our versions of client and server dll equal?
            If Not CheckTWVersionsAreAligned() Then
                ' The version check exits before any state is touched. This method shows no
                ' message of its own on this path.
                Exit Sub
            End If

            'Revert unsaved reversions that were activated on page
            Dim qryAsb As String = "CALL TW_CheckEvents(" & mLocationID.ToString & ");"
            ' xmlEventData stays empty when the query returns no DataSet or an empty first table,
            ' which leads to the "No location events" branch below.
            Dim xmlEventData As String = String.Empty

            ' The CALL text contains no braces, so String.Format returns it unchanged. The Using
            ' block disposes the DataSet once its XML has been captured.
            Using dsEvents As DataSet = objHost.GetDataSet(String.Format(qryAsb))
                ' Tables(0) is read without a count check, so a returned DataSet is expected to
                ' carry at least one table.
                If Not dsEvents Is Nothing AndAlso dsEvents.Tables(0).Rows.Count > 0 Then
                    xmlEventData = dsEvents.GetXml
                End If
            End Using

            ' ExtendedUndoLocationEvents holds event names with the location prefix removed; they
            ' are later matched against each control's Tag. undoTagsToClear collects the tags
            ' whose events are deleted after saveConfig succeeds.
            Dim ExtendedUndoLocationEvents As New List(Of String)
            Dim undoTagsToClear As New List(Of String)
            Dim xmlDoc As System.Xml.XmlDocument

            If Not String.IsNullOrEmpty(xmlEventData) OrElse xmlEventData = "-9999" Then
                xmlDoc = New System.Xml.XmlDocument()
                xmlDoc.LoadXml(xmlEventData.ToString)
                Dim xmlWorkStations As XmlNodeList = xmlDoc.GetElementsByTagName("Table")
                ' Example: for location 12 the prefix is "TW_EXTENDED_UNDO_OPERATION_12.", so an
                ' EVENT_NAME of "TW_EXTENDED_UNDO_OPERATION_12.31" is stored as "31", which
                ' matches a control whose Tag is "31".
                Dim eventNamePrefix As String = "TW_EXTENDED_UNDO_OPERATION_" & mLocationID.ToString & "."
                For Each xe As XmlElement In xmlWorkStations
                    ' Only the first EVENT_NAME child of each <Table> row is read. Replace removes
                    ' the prefix wherever it occurs in the name.
                    Dim reversionEventName As String = CType(xe.GetElementsByTagName("EVENT_NAME")(0), System.Xml.XmlElement).InnerText.Replace(eventNamePrefix, String.Empty)
                    ExtendedUndoLocationEvents.Add(reversionEventName.ToString)
                Next
                Logevent("Current eventlist pulled")
            Else
                Logevent("No location events")
            End If

            'ensure save pressed based on the latest information

            If isConfigCurrent(mLocationID) = False Then
                ' When the stored policy changed after load, nothing is written. The cached XML
                ' and last-seen values are cleared before ResetUI and RefreshAllLocationData, so
                ' the reload starts without the snapshot that failed the check.
                MessageBox.Show("This location's policy has been changed since load and can not be saved.  All changes will be lost and the location's current configuration will be reloaded.", "BriteRen Policy Save", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ConfigLastSeen = Nothing
                DatesLastSeen = Nothing
                PolicyConfigXML = Nothing
                PolicyDatesXML = Nothing
                ResetUI()
                RefreshAllLocationData()
                Exit Sub
            End If

            ' In profile preview mode the action log first records that a profile was applied; the
            ' preview flags themselves are cleared after the control walk.
            If ProfilePreviewMode Then
                WriteTwActionLog("Profile applied to the Location.", True)
            End If

            'Reset dependency flag
            SupressDependencyAlerts = True

            'prep firewall flags
            Dim changeServerFirewall As Boolean = False
            ' Both flags are filled during the walk from PolicyChanged on PolicyControl11 (server)
            ' and PolicyControl31 (agent). They decide whether the matching firewall file is
            ' stored after saveConfig.
            Dim changeAgentFirewall As Boolean = False

            'hide the profile clear button
            Dim clearProfileWasVisible As Boolean = btnClearProfile.Visible
            ' The previous visibility is kept so the validation-failure exit below can restore it.
            btnClearProfile.Visible = False

            ' For any product type other than "gold", a filled TextBox37b causes TextBox37a to be
            ' overwritten before PolicyControl37's value is built from the two boxes.
            If Not MyProductType = "gold" And Not TextBox37b.Text = Nothing Then
                TextBox37a.Text = "From your Managed Service Provider"
            End If

            'Check for valid entries before saving
            If ValidateAllTextFields() = False Then
                ' Exiting here switches dependency alerts back on and restores the profile clear
                ' button.
                SupressDependencyAlerts = False
                btnClearProfile.Visible = clearProfileWasVisible
                Exit Sub
            End If

            Dim dt2 As DateTime = DateTime.Now()
            ' The "/" in a custom format string is replaced by the current culture's date
            ' separator, so the text is month, day and four-digit year joined by that separator.
            ' This value becomes PolicyDateOnDB for policies that are newly on or changed.
            Dim tNow As String = dt2.ToString("MM/dd/yyyy")

            ' Both documents are opened here and closed after the walk. Each visited control
            ' appends exactly one config node through createPolicyNode.
            PolicyConfigXML = "<Table>" & vbNewLine
            PolicyDatesXML = "<Table>" & vbNewLine

            ' Only PolicyControls that are direct children of a top-level Panel are visited. A
            ' PolicyControl placed anywhere else contributes no node and is not saved.
            For Each ctl As Control In Me.Controls
                If TypeOf ctl Is Panel Then
                    For Each subctl As Control In ctl.Controls
                        If TypeOf subctl Is PolicyControl Then
                            Dim polctl As PolicyControl = CType(subctl, PolicyControl)
                            Dim polState As String = "0"

                            If Not polctl.PolicyStateOnScreen Then
                                polState = "0"
                            End If
                            ' String = Nothing is also True for an empty string, so a policy that
                            ' is on with an empty associated text becomes "1".
                            If polctl.PolicyStateOnScreen And polctl.associatedText1 = Nothing Then
                                polState = "1"
                            ElseIf Not polctl.associatedText1 Is Nothing Then
                                ' Otherwise a non-Nothing associated text replaces the on/off code,
                                ' even when the policy is switched off.
                                polState = polctl.associatedText1
                            End If

                            'Encrypt Passwords
                            If polctl.Name = PolicyControl2.Name Then
                                ' The password policy keeps "0" for empty or off. Any other value
                                ' is replaced by its TW_Encrypt output before it enters the XML.
                                If polState = Nothing Or polState = "0" Then
                                    polState = "0"
                                Else
                                    ' With FIPS in use and KeyI empty, encryption cannot proceed,
                                    ' so the save is abandoned after the warning and no XML is
                                    ' written.
                                    If UsingFips AndAlso String.IsNullOrEmpty(KeyI) Then
                                        MessageBox.Show("An error has been detected loading the site key used for password encryption.  Please close this Location Screen and retry.", "BriteRen Save Location Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        Exit Sub
                                    End If
                                    polState = TW_Encrypt(polState)
                                End If
                            End If

                            'Fix specific controls
                            If polctl.Name = PolicyControl10.Name Then
                                ' Maps the text to a code: "MSI" becomes "1" and "unmanaged MSI"
                                ' becomes "2". Anything else, including the generic on value "1",
                                ' becomes "0".
                                Select Case polState
                                    Case "MSI"
                                        polState = "1"
                                    Case "unmanaged MSI"
                                        polState = "2"
                                    Case Else
                                        polState = "0"
                                End Select
                            End If
                            ' Server firewall: "." means on without a configuration and becomes
                            ' "1". Otherwise the literal " using configuration: " is removed and
                            ' the text around it is joined, so "A using configuration: B" becomes
                            ' "AB".
                            If polctl.Name = PolicyControl11.Name Then
                                changeServerFirewall = PolicyControl11.PolicyChanged
                                If polState = Nothing Or polState = "0" Then
                                    polState = "0"
                                Else
                                    If polState = "." Then
                                        polState = "1"
                                    End If
                                    If polState.Contains("configuration") Then
                                        polState = polState.Replace(" using configuration: ", "")
                                    End If
                                End If
                            End If
                            ' The value comes only from the radio buttons while GroupBox14 is
                            ' enabled. If neither button is checked, the value computed above is
                            ' kept; a disabled group always gives "0".
                            If polctl.Name = PolicyControl14.Name Then
                                If GroupBox14.Enabled Then
                                    If RadioButton14a.Checked Then polState = "1"
                                    If RadioButton14b.Checked Then polState = "2"
                                Else
                                    polState = "0"
                                End If
                            End If
                            ' The first digit comes from the radio button (a=1, b=2, c=3, with 3
                            ' as the default) and is raised by 3 when CheckBox26a is checked. The
                            ' picker text follows it, e.g. RadioButton26b plus CheckBox26a with
                            ' picker text "14:30" gives "514:30".
                            If polctl.Name = PolicyControl26.Name Then
                                If polState = Nothing Or polState = "0" Then
                                    polState = "0"
                                Else
                                    Dim scheduledFix As String = "3"
                                    If RadioButton26a.Checked Then scheduledFix = "1"
                                    If RadioButton26b.Checked Then scheduledFix = "2"
                                    If RadioButton26c.Checked Then scheduledFix = "3"
                                    If RadioButton26a.Checked AndAlso CheckBox26a.Checked Then scheduledFix = "4"
                                    If RadioButton26b.Checked AndAlso CheckBox26a.Checked Then scheduledFix = "5"
                                    If RadioButton26c.Checked AndAlso CheckBox26a.Checked Then scheduledFix = "6"
                                    polState = scheduledFix & DateTimePicker26.Text
                                End If
                            End If
                            ' Agent firewall, encoded exactly like PolicyControl11 above: "."
                            ' becomes "1" and the configuration phrase is stripped.
                            If polctl.Name = PolicyControl31.Name Then
                                changeAgentFirewall = PolicyControl31.PolicyChanged
                                If polState = Nothing Or polState = "0" Then
                                    polState = "0"
                                Else
                                    If polState = "." Then
                                        polState = "1"
                                    End If
                                    If polState.Contains("configuration") Then
                                        polState = polState.Replace(" using configuration: ", "")
                                    End If
                                End If
                            End If
                            ' The two boxes are joined with "||". Single and double quotes are
                            ' then doubled, as quoted SQL and string literals require. A disabled
                            ' TextBox37a overrides everything with "0".
                            If polctl.Name = PolicyControl37.Name Then
                                If TextBox37a.Text IsNot Nothing And TextBox37b.Text IsNot Nothing Then
                                    polState = TextBox37a.Text & "||" & TextBox37b.Text
                                End If

                                polState = polState.Replace("'", "''")
                                polState = polState.Replace("""", """""")

                                If Not TextBox37a.Enabled Then
                                    polState = "0"
                                End If
                            End If
                            ' When CheckBox40a is checked on an active policy, the state becomes
                            ' "2" in place of the value computed above.
                            If polctl.Name = PolicyControl40.Name Then
                                If CheckBox40a.Checked = True And polctl.PolicyStateOnScreen = True Then polState = "2"
                            End If
                            If polctl.Name = PolicyControl42.Name Then
                                If CheckBox42a.Checked = True And polctl.PolicyStateOnScreen = True Then polState = "2"
                            End If
                            ' For an active policy the two checkboxes pick the code: b only gives
                            ' 1, a and b give 2, neither gives 3, a only gives 4. An inactive
                            ' policy keeps the value computed above.
                            If polctl.Name = PolicyControl43.Name Then
                                If polctl.PolicyStateOnScreen = True Then
                                    If CheckBox43a.Checked = False And CheckBox43b.Checked = True Then polState = "1"
                                    If CheckBox43a.Checked = True And CheckBox43b.Checked = True Then polState = "2"
                                    If CheckBox43a.Checked = False And CheckBox43b.Checked = False Then polState = "3"
                                    If CheckBox43a.Checked = True And CheckBox43b.Checked = False Then polState = "4"
                                End If
                            End If
                            ' Builds a three-part code: period digit, action digit, then the
                            ' failure count. Example: "5 logon failures per hour" with
                            ' associatedText2 "run an AV scan." gives numdata "5hour", numval "5",
                            ' numtext "hour" and intvaler 1. With CheckBox44d unchecked the result
                            ' is "115".
                            If polctl.Name = PolicyControl44.Name Then
                                If polState = Nothing Or polState = "0" Or polctl.PolicyStateOnScreen = False Then
                                    polState = "0"
                                Else
                                    Dim suffix As String = polctl.associatedText2
                                    Dim numdata As String = polState.Replace(" logon failures per ", "")
                                    ' Int32.Parse drops leading zeros ("05" becomes "5") and
                                    ' throws when the text has no digits. That exception ends the
                                    ' whole save in the outer Catch.
                                    Dim numval As String = CType(Int32.Parse(Regex.Replace(numdata, "[^\d]", "")), String)
                                    Dim numtext As String = numdata.Replace(numval, "")
                                    ' intvaler is a String holding "0"; the integer assignments
                                    ' below convert implicitly. Each suffix is accepted with or
                                    ' without a trailing space, and an unknown suffix leaves "0".
                                    Dim intvaler As String = 0

                                    'AV Scan follow up?
                                    If suffix = "run an AV scan." Or suffix = "run an AV scan. " Then intvaler = 1
                                    If suffix = "run network Isolation." Or suffix = "run network Isolation. " Then intvaler = 2
                                    If suffix = "run an AV scan and network Isolation." Or suffix = "run an AV scan and network Isolation. " Then intvaler = 3
                                    If suffix = "immediately shutdown." Or suffix = "immediately shutdown. " Then intvaler = 4
                                    If suffix = "generate an alert ticket." Or suffix = "generate an alert ticket. " Then intvaler = 5
                                    If suffix = "run Lockout." Or suffix = "run Lockout. " Then intvaler = 6
                                    If suffix = "run an AV scan and Lockout." Or suffix = "run an AV scan and Lockout. " Then intvaler = 7
                                    If suffix = "run network Isolation and Lockout." Or suffix = "run network Isolation and Lockout. " Then intvaler = 8
                                    If suffix = "run an AV scan, network Isolate and Lockout." Or suffix = "run an AV scan, network Isolate and Lockout. " Then intvaler = 9

                                    ' hour, day and week map to 1, 2 and 3, or to 4, 5 and 6 when
                                    ' CheckBox44d is checked. Any other unit, such as one left
                                    ' over after digit stripping, collapses the policy to "0".
                                    Select Case numtext
                                        Case "hour"
                                            If CheckBox44d.Checked = False Then
                                                polState = "1" & intvaler & numval
                                            End If
                                            If CheckBox44d.Checked = True Then
                                                polState = "4" & intvaler & numval
                                            End If
                                        Case "day"
                                            If CheckBox44d.Checked = False Then
                                                polState = "2" & intvaler & numval
                                            End If
                                            If CheckBox44d.Checked = True Then
                                                polState = "5" & intvaler & numval
                                            End If
                                        Case "week"
                                            If CheckBox44d.Checked = False Then
                                                polState = "3" & intvaler & numval
                                            End If
                                            If CheckBox44d.Checked = True Then
                                                polState = "6" & intvaler & numval
                                            End If
                                        Case Else
                                            polState = "0"
                                    End Select
                                End If
                            End If
                            ' CheckBox45a, b and c act as bits 1, 2 and 4, so their sum gives 1–7.
                            ' RadioButton45a or b overrides that with 8 or 9. If nothing is
                            ' checked, the associated text stays as the value.
                            If polctl.Name = PolicyControl45.Name Then
                                If polState = Nothing Or polState = "0" Or polctl.PolicyStateOnScreen = False Then
                                    polState = "0"
                                Else
                                    If CheckBox45a.Checked = True Then polState = "1"
                                    If CheckBox45b.Checked = True Then polState = "2"
                                    If CheckBox45c.Checked = True Then polState = "4"
                                    If CheckBox45a.Checked = True And CheckBox45b.Checked = True Then polState = "3"
                                    If CheckBox45a.Checked = True And CheckBox45c.Checked = True Then polState = "5"
                                    If CheckBox45b.Checked = True And CheckBox45c.Checked = True Then polState = "6"
                                    If CheckBox45a.Checked = True And CheckBox45b.Checked = True And CheckBox45c.Checked = True Then polState = "7"

                                    If RadioButton45a.Checked = True Then polState = "8"
                                    If RadioButton45b.Checked = True Then polState = "9"

                                    'New section for custom Actions.
                                    If CheckBox45d.Checked = False AndAlso CheckBox45e.Checked = False AndAlso CheckBox45f.Checked = False Then polState = "a" & polState
                                    If CheckBox45d.Checked = False AndAlso CheckBox45e.Checked = False AndAlso CheckBox45f.Checked = True Then polState = "b" & polState
                                    If CheckBox45d.Checked = False AndAlso CheckBox45e.Checked = True AndAlso CheckBox45f.Checked = False Then polState = "c" & polState
                                    If CheckBox45d.Checked = False AndAlso CheckBox45e.Checked = True AndAlso CheckBox45f.Checked = True Then polState = "d" & polState
                                    If CheckBox45d.Checked = True AndAlso CheckBox45e.Checked = False AndAlso CheckBox45f.Checked = False Then polState = "e" & polState
                                    If CheckBox45d.Checked = True AndAlso CheckBox45e.Checked = False AndAlso CheckBox45f.Checked = True Then polState = "f" & polState
                                    If CheckBox45d.Checked = True AndAlso CheckBox45e.Checked = True AndAlso CheckBox45f.Checked = False Then polState = "g" & polState
                                    If CheckBox45d.Checked = True AndAlso CheckBox45e.Checked = True AndAlso CheckBox45f.Checked = True Then polState = "h" & polState

                                    If Not PolicyControl45.associatedText2 = Nothing Then
                                        polState = polState & ":" & PolicyControl45.associatedText2
                                    End If
                                End If
                            End If
                            ' In preview mode the profile's associatedText1 is saved as is.
                            ' Otherwise the three checkboxes map to 1–8: none 1, a 2, b 3, c 4,
                            ' a+b 5, a+c 6, b+c 7, all 8.
                            If polctl.Name = PolicyControl46.Name Then
                                If polState = Nothing Or polState = "0" Or polctl.PolicyStateOnScreen = False Then
                                    polState = "0"
                                Else
                                    If ProfilePreviewMode Then
                                        polState = polctl.associatedText1
                                    Else
                                        If CheckBox46a.Checked = False AndAlso CheckBox46b.Checked = False AndAlso CheckBox46c.Checked = False Then polState = "1"
                                        If CheckBox46a.Checked = True AndAlso CheckBox46b.Checked = False AndAlso CheckBox46c.Checked = False Then polState = "2"
                                        If CheckBox46a.Checked = False AndAlso CheckBox46b.Checked = True AndAlso CheckBox46c.Checked = False Then polState = "3"
                                        If CheckBox46a.Checked = False AndAlso CheckBox46b.Checked = False AndAlso CheckBox46c.Checked = True Then polState = "4"
                                        If CheckBox46a.Checked = True AndAlso CheckBox46b.Checked = True AndAlso CheckBox46c.Checked = False Then polState = "5"
                                        If CheckBox46a.Checked = True AndAlso CheckBox46b.Checked = False AndAlso CheckBox46c.Checked = True Then polState = "6"
                                        If CheckBox46a.Checked = False AndAlso CheckBox46b.Checked = True AndAlso CheckBox46c.Checked = True Then polState = "7"
                                        If CheckBox46a.Checked = True AndAlso CheckBox46b.Checked = True AndAlso CheckBox46c.Checked = True Then polState = "8"
                                    End If
                                End If
                            End If
                            ' Any non-"0" state is re-encoded from UsingFips and CheckBox52a:
                            ' neither gives 1, FIPS only 2, checkbox only 3, both 4.
                            If polctl.Name = PolicyControl52.Name Then
                                If Not polState = "0" Then
                                    polState = "1"
                                    If UsingFips AndAlso Not CheckBox52a.Checked Then polState = "2"
                                    If Not UsingFips AndAlso CheckBox52a.Checked Then polState = "3"
                                    If UsingFips AndAlso CheckBox52a.Checked Then polState = "4"
                                End If
                            End If
                            ' The target text maps to 1, 2 or 3. Other values, including "0" and
                            ' "1", pass through unchanged.
                            If polctl.Name = PolicyControl53.Name Then
                                If polState = "workstations" Then polState = "1"
                                If polState = "servers" Then polState = "2"
                                If polState = "computers" Then polState = "3"
                            End If
                            ' The checkbox code is 0 for none, 1 for a, 2 for b and 3 for both,
                            ' joined with both associated texts by colons. Example: both checked
                            ' with texts "x" and "y" gives "3:x:y".
                            If polctl.Name = PolicyControl55.Name Then
                                If Not polState = "0" Then
                                    Dim Cloudbutton As String = "0"
                                    If CheckBox55a.Checked Then Cloudbutton = "1"
                                    If CheckBox55b.Checked Then Cloudbutton = "2"
                                    If CheckBox55a.Checked AndAlso CheckBox55b.Checked Then Cloudbutton = "3"
                                    polState = Cloudbutton & ":" & PolicyControl55.associatedText1.ToString & ":" & PolicyControl55.associatedText2.ToString
                                End If
                            End If
                            ' The node is appended only after every control-specific rule has run,
                            ' so the stored value is the final encoding.
                            PolicyConfigXML += createPolicyNode(polctl.PolicyDBTableName, polState)

                            'Prep policy date info.
                            If polctl.PolicyStateOnScreen = True Then
                                If polctl.PolicyChanged Then PolicyDatesXML += createDateNode(polctl.PolicyDBTableName)
                                If polctl.PolicyDateOnDB = Nothing Then
                                    polctl.PolicyDateOnDB = tNow
                                    polctl.PolicyStateOnDB = True
                                End If
                                If polctl.PolicyMisaligned Then polctl.PolicyDateOnDB = tNow
                                If polctl.associatedText1 <> polctl.PolicyExtraData1 Then polctl.PolicyDateOnDB = tNow
                                If polctl.associatedText2 <> polctl.PolicyExtraData2 Then polctl.PolicyDateOnDB = tNow
                                If polctl.associatedText3 <> polctl.PolicyExtraData3 Then polctl.PolicyDateOnDB = tNow
                            Else
                                ' A policy switched off that still has a stored date also gets a
                                ' date node, so its date entry is included in the save.
                                If polctl.PolicyDateOnDB <> Nothing Then
                                    PolicyDatesXML += createDateNode(polctl.PolicyDBTableName)
                                End If
                            End If

                            'Flag save clicked
                            polctl.PolicySaveClicked = True

                            ' Tags 3, 24, 46, 47, 49 and 51 are never queued. Other active
                            ' controls whose Tag matches a pending undo event are collected here,
                            ' and their events are deleted only after saveConfig has run.
                            If xmlEventData IsNot Nothing AndAlso polctl.Tag <> "3" AndAlso polctl.Tag <> "24" AndAlso polctl.Tag <> "46" AndAlso polctl.Tag <> "47" AndAlso polctl.Tag <> "49" AndAlso polctl.Tag <> "51" AndAlso polctl.PolicyStateOnScreen AndAlso ExtendedUndoLocationEvents.Contains(polctl.Tag) Then
                                Logevent("Check ExtendedUndo found: " & polctl.Tag.ToString)
                                undoTagsToClear.Add(polctl.Tag.ToString)
                            End If
                        End If

                    Next
                End If
            Next

            ' After a profile preview, only the four displays whose associated text differs from
            ' the stored extra data are redrawn, and the active profile name is dropped.
            If ProfilePreviewMode Then
                If PolicyControl7.associatedText1 <> PolicyControl7.PolicyExtraData1 Then
                    updateRLATdisplay()
                End If

                If PolicyControl25.associatedText1 <> PolicyControl25.PolicyExtraData1 Then
                    updateCloudDisplay()
                End If
                If PolicyControl29.associatedText1 <> PolicyControl29.PolicyExtraData1 Then
                    updateWebMailDisplay()
                End If
                If PolicyControl30.associatedText1 <> PolicyControl30.PolicyExtraData1 Then
                    updateSocialDisplay()
                End If

                ActiveProfileName = Nothing
            End If

            ' These preview-related values are cleared whether or not preview mode was on.
            OverwriteCurrentValues = Nothing
            ProfilePreviewMode = False
            ConfigLastSeenBackup = Nothing

            ' The closing tags complete both documents before the undo rewrite and saveConfig read
            ' them.
            PolicyConfigXML += "</Table>"
            PolicyDatesXML += "</Table>"

            'Remove interface states that exist for control combination but not in the database.  We do not want to maintain entries in policy date table for these conditions.
            If PolicyControl21.PolicyStateOnScreen Then UndoReversions.Remove(PolicyControl22.PolicyDBTableName)
            ' Like the line before it, these lines handle paired controls: when one side of a pair
            ' is on, its partner's table name is dropped from UndoReversions, so the partner is
            ' not written as *UNDO*.
            If PolicyControl22.PolicyStateOnScreen Then UndoReversions.Remove(PolicyControl21.PolicyDBTableName)
            If PolicyControl23.PolicyStateOnScreen Then UndoReversions.Remove(PolicyControl24.PolicyDBTableName)
            If PolicyControl24.PolicyStateOnScreen Then UndoReversions.Remove(PolicyControl23.PolicyDBTableName)
            If PolicyControl25.PolicyStateOnScreen Then UndoReversions.Remove(PolicyControl29.PolicyDBTableName)

            ' The colon puts both Remove calls under the single-line If, so PolicyControl23 and
            ' PolicyControl24 are both kept out of the undo list only while PolicyControl52 is on.
            If PolicyControl52.PolicyStateOnScreen Then UndoReversions.Remove(PolicyControl23.PolicyDBTableName) : UndoReversions.Remove(PolicyControl24.PolicyDBTableName)
            If PolicyControl29.PolicyStateOnScreen Then UndoReversions.Remove(PolicyControl25.PolicyDBTableName)

            'Update reverted policy on database
            If Not UndoReversions Is Nothing Then
                ' The pattern needs the table name followed directly by ">0<", so only nodes whose
                ' final encoded state is exactly "0" are rewritten to *UNDO*. A reverted policy
                ' with any other value is saved normally.
                For Each policy As String In UndoReversions
                    PolicyConfigXML = PolicyConfigXML.Replace(policy & ">0<", policy & ">*UNDO*<")
                Next
            End If

            ' The full configuration is logged on every save, independent of writeErrorLogs.
            Logevent("SAVE BUTTON POLICY CONFIG " & PolicyConfigXML.ToString())

            'Save new config and most recent date.
            saveConfig()

            ' Undo events are deleted only after saveConfig, and only for the tags queued during
            ' the walk. A failed deletion is logged and the save continues.
            For Each undoTag As String In undoTagsToClear
                If ModEvent(undoTag, "xUndoDel", String.Empty, String.Empty, String.Empty, True, False) Then
                    Logevent("Cleared event: " & undoTag)
                Else
                    Logevent("Failed to clear event: " & undoTag)
                End If
            Next

            ' The server firewall column is updated only when PolicyControl11 changed. The file is
            ' stored as base64; when no file is set, the column is set to NULL. Errors are
            ' reported through PhoneErrorHome without stopping the rest of the save, and the file
            ' path is cleared either way.
            If changeServerFirewall Then
                Try 'Delete and Set Server Firewall XML
                    If Not FirewallCfgFileServer Is Nothing Then
                        Dim coded As String = Nothing
                        ' FileMode.Open throws when the file is missing, and Convert.ToInt32
                        ' throws for files over Int32.MaxValue bytes. Both cases are caught by the
                        ' inner Catch.
                        Using fs As New FileStream(FirewallCfgFileServer, FileMode.Open)
                            Using br As New BinaryReader(fs)
                                coded = Convert.ToBase64String(br.ReadBytes(Convert.ToInt32(fs.Length)))
                            End Using
                        End Using
                        If Not coded Is Nothing Then
                            ' Whether a row exists is decided by comparing the returned LocationId
                            ' with mLocationID. A match updates only server_cfg; otherwise a new
                            ' row is inserted with just the server column.
                            If CDbl(objHost.GetSQL("Select LocationId FROM plugin_tw_firewallcfg WHERE LocationId = '" & mLocationID & "';")) = mLocationID Then
                                objHost.SetSQL(String.Format("UPDATE plugin_tw_firewallcfg SET server_cfg='" & coded & "' WHERE LocationId = '" & mLocationID & "';"))
                            Else
                                objHost.SetSQL(String.Format("INSERT INTO plugin_tw_firewallcfg (LocationId, server_cfg) VALUES('" & mLocationID & "', '" & coded & "');"))
                            End If
                        End If
                    Else
                        objHost.SetSQL(String.Format("UPDATE plugin_tw_firewallcfg SET server_cfg = NULL WHERE LocationId = '" & mLocationID & "';"))
                    End If
                Catch ex As Exception
                    Dim ed As New SerialKeyHelpers
                    ed.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
                End Try
                FirewallCfgFileServer = Nothing
            End If

            ' Same flow as the server block, for the wksta_cfg column and only when
            ' PolicyControl31 changed.
            If changeAgentFirewall Then
                Try 'Delete and Set Workstation Firewall XML
                    If Not FirewallCfgFileWorkstation Is Nothing Then
                        Dim coded As String = Nothing
                        Using fs As New FileStream(FirewallCfgFileWorkstation, FileMode.Open)
                            Using br As New BinaryReader(fs)
                                coded = Convert.ToBase64String(br.ReadBytes(Convert.ToInt32(fs.Length)))
                            End Using
                        End Using
                        If Not coded Is Nothing Then
                            ' The same existence check as the server block; an insert here fills
                            ' only wksta_cfg for the location.
                            If CDbl(objHost.GetSQL("Select LocationId FROM plugin_tw_firewallcfg WHERE LocationId = '" & mLocationID & "';")) = mLocationID Then
                                objHost.SetSQL(String.Format("UPDATE plugin_tw_firewallcfg SET wksta_cfg='" & coded & "' WHERE LocationId = '" & mLocationID & "';"))
                            Else
                                objHost.SetSQL(String.Format("INSERT INTO plugin_tw_firewallcfg (LocationId, wksta_cfg) VALUES('" & mLocationID & "', '" & coded & "');"))
                            End If
                        End If
                    Else
                        objHost.SetSQL(String.Format("UPDATE plugin_tw_firewallcfg SET wksta_cfg = NULL WHERE LocationId = '" & mLocationID & "';"))
                    End If
                Catch ex As Exception
                    Dim ed As New SerialKeyHelpers
                    ed.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
                End Try
                FirewallCfgFileWorkstation = Nothing
            End If

            ' These follow-up steps run in order after the location's own data is saved: AV
            ' override, profile controls, computer configs, group refresh, then the action log
            ' entry.
            ProcessAvOverride()

            'update all locations and computers with admin preference settings
            UpdateProfileControls(1, Nothing)

            'update all computers with location settings if this is a policy save
            UpdateComputerConfigs(CStr(mLocationID))

            'refresh group data if changed.
            ForceGroupSearchRefresh()

            'WRITE CHANGES TO ACTION LOG
            WriteTwActionLog("Location policy changed.", True)

            ' The save button image is set back to the white icon.
            btnSave.Image = My.Resources.save_white

            ' Same reset as the stale-config path, and dependency alerts are switched back on.
            ConfigLastSeen = Nothing
            DatesLastSeen = Nothing
            PolicyConfigXML = Nothing
            PolicyDatesXML = Nothing
            ResetUI()
            RefreshAllLocationData()
            SupressDependencyAlerts = False
        Catch ex As Exception
            ' The base exception text goes to the local log and the message is sent through
            ' PhoneErrorHome. Nothing is rethrown, and flags such as SupressDependencyAlerts keep
            ' the value they had when the exception occurred.
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim ed As New SerialKeyHelpers
            ed.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

End Class

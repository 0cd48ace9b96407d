' Turns short stored policy codes back into the states of the screen's radio buttons, checkboxes,
' time picker and trackbar, and copies the current location's profile onto other locations.
' UpdateProfileChangeOnEnabledPolicy works out which policy control raised the change and decodes
' that control's associatedText1. For several controls it also rewrites associatedText1 as
' readable text. ApplyProfileToOthers loads each target location's config through getConfig and
' stops at the first conflict. If there is none, it saves the current location, copies firewall
' rows, and writes each target's merged settings together with the list of changed settings that
' BuildRemoteLocationDates builds. These methods share ConfigLastSeen, mLocationID and objHost,
' and they log and report errors through PhoneErrorHome instead of rethrowing them.
Imports System.Deployment.Application
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Xml
Imports LabTech.Interfaces
Imports DotNetZip
Imports LabTech.ControlCenter

Partial Public Class ucLocationScreen
    Inherits System.Windows.Forms.UserControl

#Region "Global Variables"
#End Region

#Region "Apply Profile to Various Targets"
    ''' <summary>
    ''' Picks the control to decode by comparing sender by reference. A code that matches no case
    ''' leaves that control's widgets as they were.
    ''' </summary>
    Private Sub UpdateProfileChangeOnEnabledPolicy(ByVal sender As System.Object)
        Try
            If sender Is PolicyControl10 Then
                ' Accepts either the numeric code or the text it was already rewritten to, so a
                ' second call gives the same result. "1" becomes "MSI", and a later call that sees
                ' "MSI" still checks RadioButton10a.
                If PolicyControl10.associatedText1 = "1" Or PolicyControl10.associatedText1 = "MSI" Then
                    PolicyControl10.associatedText1 = "MSI"
                    RadioButton10a.Checked = True
                ElseIf PolicyControl10.associatedText1 = "2" Or PolicyControl10.associatedText1 = "unmanaged MSI" Then
                    PolicyControl10.associatedText1 = "unmanaged MSI"
                    RadioButton10b.Checked = True
                End If
            ElseIf sender Is PolicyControl14 Then
                ' Same two-form rule as PolicyControl10: "2" and "required to get admin approval"
                ' both end as that text with RadioButton14b checked.
                If PolicyControl14.associatedText1 = "1" Or PolicyControl14.associatedText1 = "warned" Then
                    PolicyControl14.associatedText1 = "warned"
                    RadioButton14a.Checked = True
                ElseIf PolicyControl14.associatedText1 = "2" Or PolicyControl14.associatedText1 = "required to get admin approval" Then
                    PolicyControl14.associatedText1 = "required to get admin approval"
                    RadioButton14b.Checked = True
                End If
            ElseIf sender Is PolicyControl26 Then
                ' PolicyControl26 holds one of two forms: a digit followed by a time, or a text
                ' form such as "week at " followed by a time. Only the substring "at" decides
                ' which form is parsed.
                Dim fileRestrictString As String = PolicyControl26.associatedText1
                Dim timeResult As Boolean = True
                If fileRestrictString.Contains("at") Then
                    timeResult = False
                End If
                If timeResult Then
                    ' Digits 1 to 3 pick the day, week or month radio button. Digits 4 to 6 pick
                    ' the same buttons and also check CheckBox26a, so "5" checks RadioButton26b
                    ' and CheckBox26a.
                    Dim firstLetter As String = fileRestrictString.Substring(0, 1)
                    If firstLetter = "1" Then
                        RadioButton26a.Checked = True
                    End If
                    If firstLetter = "2" Then
                        RadioButton26b.Checked = True
                    End If
                    If firstLetter = "3" Then
                        RadioButton26c.Checked = True
                    End If
                    If firstLetter = "4" Then
                        RadioButton26a.Checked = True
                        CheckBox26a.Checked = True
                    End If
                    If firstLetter = "5" Then
                        RadioButton26b.Checked = True
                        CheckBox26a.Checked = True
                    End If
                    If firstLetter = "6" Then
                        RadioButton26c.Checked = True
                        CheckBox26a.Checked = True
                    End If
                    ' Everything after the first character goes to the picker as text. For example
                    ' "210:30" checks RadioButton26b and sets the picker text to "10:30".
                    Dim time As String = fileRestrictString.Substring(1)
                    DateTimePicker26.Text = time
                Else
                    Dim datetimePosition As String = Nothing
                    ' All three prefix checks run, whichever one matches, so the text form must be
                    ' at least five characters long or a Substring call throws and the Catch below
                    ' handles it.
                    If fileRestrictString.Substring(0, 3) = "day" Then
                        RadioButton26a.Checked = True
                        datetimePosition = "day"
                    End If
                    If fileRestrictString.Substring(0, 4) = "week" Then
                        RadioButton26b.Checked = True
                        datetimePosition = "week"
                    End If
                    If fileRestrictString.Substring(0, 5) = "month" Then
                        RadioButton26c.Checked = True
                        datetimePosition = "month"
                    End If
                    If Not datetimePosition Is Nothing Then
                        ' Removes the matched word plus " at ". For "week at 09:15" that is 8
                        ' characters, which leaves "09:15".
                        Dim time As String = fileRestrictString.Remove(0, (datetimePosition & " at ").Length)
                        DateTimePicker26.Text = time
                    Else
                        ' Falls back to the current time when no day, week or month prefix
                        ' matched.
                        DateTimePicker26.Text = DateTime.Now.ToShortTimeString
                    End If
                End If
            ElseIf sender Is PolicyControl44 Then
                ' PolicyControl44 holds two single-character codes followed by the trackbar value.
                ' The text needs at least two characters, and the remainder must convert with
                ' CInt.
                Dim isolateString As String = PolicyControl44.associatedText1
                Dim firstLetter As String = isolateString.Substring(0, 1)
                Dim secondLetter As String = isolateString.Substring(1, 1)
                Dim leftovers As String = isolateString.Substring(2, isolateString.Length - 2)
                ' This branch clears the four checkboxes first, so boxes checked by an earlier
                ' value do not stay checked.
                CheckBox44a.Checked = False
                CheckBox44b.Checked = False
                CheckBox44c.Checked = False
                CheckBox44d.Checked = False
                ' The first digit uses the same scheme as PolicyControl26: 1 to 3 choose
                ' RadioButton44a to 44c, and 4 to 6 choose the same buttons plus CheckBox44d.
                If firstLetter = "1" Then
                    RadioButton44a.Checked = True
                End If
                If firstLetter = "2" Then
                    RadioButton44b.Checked = True
                End If
                If firstLetter = "3" Then
                    RadioButton44c.Checked = True
                End If
                If firstLetter = "4" Then
                    RadioButton44a.Checked = True
                    CheckBox44d.Checked = True
                End If
                If firstLetter = "5" Then
                    RadioButton44b.Checked = True
                    CheckBox44d.Checked = True
                End If
                If firstLetter = "6" Then
                    RadioButton44c.Checked = True
                    CheckBox44d.Checked = True
                End If
                ' In the second digit, 1, 2 and 3 form a bit set over CheckBox44a and 44b, and 6
                ' to 9 add CheckBox44c to that set. Digits 4 and 5 choose RadioButton44d or 44e
                ' instead. For example "3915" gives RadioButton44c, checkboxes a, b and c, and a
                ' trackbar value of 15.
                If secondLetter = "1" Then
                    CheckBox44a.Checked = True
                End If
                If secondLetter = "2" Then
                    CheckBox44b.Checked = True
                End If
                If secondLetter = "3" Then
                    CheckBox44a.Checked = True
                    CheckBox44b.Checked = True
                End If
                If secondLetter = "4" Then
                    RadioButton44d.Checked = True
                End If
                If secondLetter = "5" Then
                    RadioButton44e.Checked = True
                End If
                If secondLetter = "6" Then
                    CheckBox44c.Checked = True
                End If
                If secondLetter = "7" Then
                    CheckBox44a.Checked = True
                    CheckBox44c.Checked = True
                End If
                If secondLetter = "8" Then
                    CheckBox44b.Checked = True
                    CheckBox44c.Checked = True
                End If
                If secondLetter = "9" Then
                    CheckBox44a.Checked = True
                    CheckBox44b.Checked = True
                    CheckBox44c.Checked = True
                End If
                TrackBar44.Value = 7 'horrible hack so the value changed event can stay consistent
                TrackBar44.Value = 8 'if we want to use the native sync function of the trackbar
                ' TrackBar raises ValueChanged only when the value actually changes, so a stored
                ' value of 8 raises no event on this last line. The value must lie between the
                ' trackbar's Minimum and Maximum or the assignment throws.
                TrackBar44.Value = CInt(leftovers)
            ElseIf sender Is PolicyControl45 Then
                Dim firstLetter As String = String.Empty
                Dim secondLetter As String = String.Empty
                Dim firstSecondLetter As String = String.Empty

                ' The code may carry an alert template ID after the first colon, as code:ID. A
                ' split count of 2 keeps any later colons inside the ID.
                If PolicyControl45.associatedText1.Contains(":") Then
                    Dim spl As String() = New String() {":"}
                    Dim pieces As String() = PolicyControl45.associatedText1.Split(spl, 2, System.StringSplitOptions.None)
                    secondLetter = pieces(0)
                    ' Storing the ID in PolicyExtraData2 lets later calls, whose text no longer
                    ' has a colon, still find the template.
                    AssignedAlertTemplateID = pieces(1)
                    PolicyControl45.PolicyExtraData2 = AssignedAlertTemplateID
                Else
                    ' Without a colon the whole text is the code, and a template ID kept from an
                    ' earlier call is copied into associatedText2.
                    secondLetter = PolicyControl45.associatedText1
                    If PolicyControl45.PolicyExtraData2 <> Nothing Then
                        PolicyControl45.associatedText2 = PolicyControl45.PolicyExtraData2
                    End If
                End If

                ' A one-character code is just the action digit. In a two-character code the first
                ' character is a letter from a to h and the second is the action digit, so "d3"
                ' splits into "d" and "3".
                firstSecondLetter = secondLetter
                If secondLetter.Length > 1 Then
                    firstLetter = secondLetter.Substring(0, 1)
                    firstSecondLetter = secondLetter.Substring(1, 1)
                End If

                ' VB compares a String with Nothing as if Nothing were an empty string, so an
                ' empty PolicyExtraData2 also clears the template combo box selection.
                If PolicyControl45.PolicyExtraData2 <> Nothing Then
                    PolicyControl45.associatedText2 = PolicyControl45.PolicyExtraData2
                    ComboBoxRansomwareDetectionAlertTemplates.Text = GetAlertTemplateNamesFromID(PolicyControl45.PolicyExtraData2)
                Else
                    ComboBoxRansomwareDetectionAlertTemplates.SelectedIndex = -1
                End If

                ' Digits 1 to 7 form a three-bit set: 1 is CheckBox45a (VSS), 2 is 45b (isolation)
                ' and 4 is 45c (AV scan). So 5 checks a and c. Digits 8 and 9 only select a radio
                ' button. Each case replaces the code with readable text.
                Select Case firstSecondLetter
                    Case "1"
                        CheckBox45a.Checked = True
                        CheckBox45b.Checked = False
                        CheckBox45c.Checked = False
                        PolicyControl45.associatedText1 = "disabled VSS"
                    Case "2"
                        CheckBox45a.Checked = False
                        CheckBox45b.Checked = True
                        CheckBox45c.Checked = False
                        PolicyControl45.associatedText1 = "network Isolation"
                    Case "3"
                        CheckBox45a.Checked = True
                        CheckBox45b.Checked = True
                        CheckBox45c.Checked = False
                        PolicyControl45.associatedText1 = "disabled VSS & network Isolation"
                    Case "4"
                        CheckBox45a.Checked = False
                        CheckBox45b.Checked = False
                        CheckBox45c.Checked = True
                        PolicyControl45.associatedText1 = "AV scan"
                    Case "5"
                        CheckBox45a.Checked = True
                        CheckBox45b.Checked = False
                        CheckBox45c.Checked = True
                        PolicyControl45.associatedText1 = "disabled VSS & AV Scan"
                    Case "6"
                        CheckBox45a.Checked = False
                        CheckBox45b.Checked = True
                        CheckBox45c.Checked = True
                        PolicyControl45.associatedText1 = "AV scan & network Isolation"
                    Case "7"
                        CheckBox45a.Checked = True
                        CheckBox45b.Checked = True
                        CheckBox45c.Checked = True
                        PolicyControl45.associatedText1 = "disabled VSS, AV Scan & Isolation"
                    Case "8"
                        RadioButton45a.Checked = True
                        PolicyControl45.associatedText1 = "immediate shutdown"
                    Case "9"
                        RadioButton45b.Checked = True
                        PolicyControl45.associatedText1 = "an alert ticket"
                End Select

                ' Letters a to h count a three-bit set over CheckBox45d, 45e and 45f, with a as
                ' zero: b is f, c is e, d is e and f, e is d, and h is all three. An empty letter
                ' works like "a". Each case adds a period, so "d3" ends as "disabled VSS & network
                ' Isolation." with 45e and 45f checked.
                Select Case firstLetter
                    Case String.Empty
                        PolicyControl45.associatedText1 = PolicyControl45.associatedText1 & "."
                        CheckBox45d.Checked = False
                        CheckBox45e.Checked = False
                        CheckBox45f.Checked = False
                    Case "a"
                        PolicyControl45.associatedText1 = PolicyControl45.associatedText1 & "."
                        CheckBox45d.Checked = False
                        CheckBox45e.Checked = False
                        CheckBox45f.Checked = False
                    Case "b"
                        PolicyControl45.associatedText1 = PolicyControl45.associatedText1 & "."
                        CheckBox45d.Checked = False
                        CheckBox45e.Checked = False
                        CheckBox45f.Checked = True
                    Case "c"
                        PolicyControl45.associatedText1 = PolicyControl45.associatedText1 & "."
                        CheckBox45d.Checked = False
                        CheckBox45e.Checked = True
                        CheckBox45f.Checked = False
                    Case "d"
                        PolicyControl45.associatedText1 = PolicyControl45.associatedText1 & "."
                        CheckBox45d.Checked = False
                        CheckBox45e.Checked = True
                        CheckBox45f.Checked = True
                    Case "e"
                        PolicyControl45.associatedText1 = PolicyControl45.associatedText1 & "."
                        CheckBox45d.Checked = True
                        CheckBox45e.Checked = False
                        CheckBox45f.Checked = False
                    Case "f"
                        PolicyControl45.associatedText1 = PolicyControl45.associatedText1 & "."
                        CheckBox45d.Checked = True
                        CheckBox45e.Checked = False
                        CheckBox45f.Checked = True
                    Case "g"
                        PolicyControl45.associatedText1 = PolicyControl45.associatedText1 & "."
                        CheckBox45d.Checked = True
                        CheckBox45e.Checked = True
                        CheckBox45f.Checked = False
                    Case "h"
                        PolicyControl45.associatedText1 = PolicyControl45.associatedText1 & "."
                        CheckBox45d.Checked = True
                        CheckBox45e.Checked = True
                        CheckBox45f.Checked = True
                End Select
            ElseIf sender Is PolicyControl52 Then
                Dim warningString As String = PolicyControl52.associatedText1
                ' Codes 3 and 4 check CheckBox52a and codes 1 and 2 clear it. Any other text
                ' leaves the box unchanged.
                Select Case warningString
                    Case "1"
                        CheckBox52a.Checked = False
                    Case "2"
                        CheckBox52a.Checked = False
                    Case "3"
                        CheckBox52a.Checked = True
                    Case "4"
                        CheckBox52a.Checked = True
                End Select
            ElseIf sender Is PolicyControl53 Then
                ' The same two-form rule as PolicyControl10 applies here. Code 3, or "computers",
                ' checks both boxes.
                If PolicyControl53.associatedText1 = "1" Or PolicyControl53.associatedText1 = "workstations" Then
                    PolicyControl53.associatedText1 = "workstations"
                    CheckBox53a.Checked = True
                    CheckBox53b.Checked = False
                ElseIf PolicyControl53.associatedText1 = "2" Or PolicyControl53.associatedText1 = "servers" Then
                    PolicyControl53.associatedText1 = "servers"
                    CheckBox53b.Checked = True
                    CheckBox53a.Checked = False
                ElseIf PolicyControl53.associatedText1 = "3" Or PolicyControl53.associatedText1 = "computers" Then
                    PolicyControl53.associatedText1 = "computers"
                    CheckBox53a.Checked = True
                    CheckBox53b.Checked = True
                End If
            End If
        Catch ex As Exception
            ' An exception, for example from Substring or CInt, is reported and logged here, and
            ' any controls already set before it stay set.
            Dim c As New SerialKeyHelpers
            c.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString)
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception:  " & ex.GetBaseException().ToString() & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Expects strConfigTarget to be "Client" or "All". Returns True once the profile has been
    ''' written to the targets, and False on a conflict or an exception.
    ''' </summary>
    Private Function ApplyProfileToOthers(ByVal strConfigTarget As String) As Boolean
        Dim blnProfileApplySuccessful As Boolean = False
        Try
            ' getConfig overwrites ConfigLastSeen for each target in the loop below. The saved
            ' value is put back only on the conflict path.
            Dim originalLastSeen As String = Me.ConfigLastSeen
            'Get all locations
            Dim strConfiguration As String = Nothing

            'get target for profile
            Dim strSQL As String = Nothing
            If strConfigTarget = "Client" Then
                strSQL = "CALL TW_ClientMembersOf(" & mLocationID & ");"
            End If
            If strConfigTarget = "All" Then
                strSQL = "CALL TW_FullLocationList();"
            End If
            ' The rows are read as XML. If there are no rows, strConfiguration stays Nothing,
            ' LoadXml throws, and the Catch returns False.
            Using targets As DataSet = objHost.GetDataSet(String.Format(strSQL))
                If Not targets Is Nothing Then
                    If targets.Tables(0).Rows.Count > 0 Then
                        strConfiguration = targets.GetXml
                    End If
                End If
            End Using
            Dim xmlDoc As New XmlDocument
            xmlDoc.LoadXml(strConfiguration)
            Dim nsmgr As New XmlNamespaceManager(xmlDoc.NameTable)
            Dim nodelist As XmlNodeList
            ' Each Table element is one row, and each of its child elements is read as a location
            ' ID.
            nodelist = xmlDoc.SelectNodes("/NewDataSet/Table", nsmgr)
            Dim bolIgnoreConflict As Boolean = True
            Dim strAllMergedLocation As New Dictionary(Of Integer, String)
            Dim strAllRemoteLocationSettings As New Dictionary(Of Integer, String)
            Me.OverwriteForEntireLocation = Nothing
            Dim mergedProfileLastSeen As String = Nothing
            'find a location
            For Each oXe As XmlElement In nodelist
                If oXe.InnerText <> "" Then
                    Dim nl As XmlNodeList = oXe.ChildNodes
                    For Each n As Object In nl
                        ' Cleared first so that a location for which getConfig sets nothing can be
                        ' detected and filled by StuffEmptyConfig.
                        Me.ConfigLastSeen = Nothing

                        mergedProfileLastSeen = n.InnerText.ToString
                        getConfig(CInt(mergedProfileLastSeen), False)
                        If Me.ConfigLastSeen = Nothing Then
                            StuffEmptyConfig()
                        End If
                        ' The first conflict ends the inner loop, and bolIgnoreConflict then ends
                        ' the outer loop, so no later location is loaded.
                        If CheckProfileForConflict(False) Then
                            bolIgnoreConflict = False
                            Exit For
                        End If
                        ' The current location and ID "1" are skipped. A repeated ID would make
                        ' Dictionary.Add throw.
                        If mergedProfileLastSeen <> mLocationID And Not mergedProfileLastSeen = "1" Then
                            ' This dictionary keeps each target's config as loaded, and the one
                            ' below keeps its MergeXMLDocs(True) result. BuildRemoteLocationDates
                            ' later compares the two.
                            strAllMergedLocation.Add(CInt(mergedProfileLastSeen), Me.ConfigLastSeen) 'profile keep original, applied profile then applied to sub source
                        End If
                        If mergedProfileLastSeen <> mLocationID And Not mergedProfileLastSeen = "1" Then
                            strAllRemoteLocationSettings.Add(CInt(mergedProfileLastSeen), MergeXMLDocs(True))
                        End If
                    Next
                End If
                If bolIgnoreConflict = False Then
                    Exit For
                End If
            Next

            If strConfigTarget = "Client" Then Logevent("ConfigLastSeen: " & Me.ConfigLastSeen)
            If strConfigTarget = "All" Then Logevent("ConfigLastSeen: " & Me.ConfigLastSeen)

            ' On a conflict ConfigLastSeen is restored, the profile is cleared, and nothing is
            ' written to any target.
            If bolIgnoreConflict = False Then
                MessageBox.Show("You have at least one conflict between the selected profile and the destination location(s).  This profile may not be applied until this conflict(s) is corrected.  No change has been made to the target locations.", "BriteRen Profile Conflict Detected!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.ConfigLastSeen = originalLastSeen
                btnClearProfile_Click()
                Return blnProfileApplySuccessful
            Else
                Dim blnWksFireWall As Boolean = False
                Dim blnSvrFireWall As Boolean = False
                ' On this path ConfigLastSeen still holds the config of the last location loaded
                ' in the loop. The case-insensitive match looks for a firewall element whose value
                ' ends in ".wfw".
                If Me.ConfigLastSeen.ToLower.Contains(".wfw</twtenablewksfirewall>") Then
                    blnWksFireWall = True
                End If
                If Me.ConfigLastSeen.ToLower.Contains(".wfw</twtenablesvrfirewall>") Then
                    blnSvrFireWall = True
                End If

                If blnWksFireWall = True Then
                    Dim strSQL_WmFW As String
                    ' The source row is the one for mergedProfileLastSeen, which is the last ID
                    ' read in the loop, and it is copied into a new row for the current location.
                    strSQL_WmFW = "INSERT INTO plugin_tw_firewallcfg(locationid, wksta_cfg) VALUES('" & Me.mLocationID & "', (SELECT wksta_cfg FROM (SELECT wksta_cfg FROM plugin_tw_firewallcfg WHERE locationid = '" & CInt(mergedProfileLastSeen) & "') AS BriteRen))"
                    objHost.SetSQL(strSQL_WmFW)
                End If

                If blnSvrFireWall = True Then
                    Dim strSQL_SvrFW As String
                    strSQL_SvrFW = "INSERT INTO plugin_tw_firewallcfg(locationid, server_cfg) VALUES('" & Me.mLocationID & "', (SELECT server_cfg FROM (SELECT server_cfg FROM plugin_tw_firewallcfg WHERE locationid = '" & CInt(mergedProfileLastSeen) & "') AS BriteRen))"
                    objHost.SetSQL(strSQL_SvrFW)
                End If


                ' Saves the current location before any target is written.
                btnSave_Click()

                For Each ASD In strAllMergedLocation
                    Dim strMergedLocationConfig As String
                    Dim strMergedLocationDateConfig As String
                    ' Doubles single and double quotes so the merged config fits inside the
                    ' double-quoted argument of the TW_SetLocationValues call.
                    strMergedLocationConfig = ConvertConfigToUpdate(strAllRemoteLocationSettings(ASD.Key))
                    strMergedLocationConfig = strMergedLocationConfig.Replace("\'", "''")
                    strMergedLocationConfig = strMergedLocationConfig.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote)
                    objHost.GetDataSet("CALL TW_SetLocationValues(" & ControlChars.Quote & strMergedLocationConfig & ControlChars.Quote & ", " & ASD.Key & ");")
                    ' The date list marks each setting whose merged value differs from that
                    ' target's own loaded config.
                    strMergedLocationDateConfig = BuildRemoteLocationDates(ASD.Key, ASD.Value, strAllRemoteLocationSettings(ASD.Key).ToString)
                    objHost.GetDataSet(String.Format("CALL TW_SetDateValues('" & strMergedLocationDateConfig & "'," & ASD.Key & ", 0);"))
                    ' Each target's computer configs are refreshed after its settings and dates
                    ' are written.
                    UpdateComputerConfigs(ASD.Key.ToString)
                Next
            End If
            ' Also returned when no target remained after skipping, since an empty dictionary
            ' simply writes nothing.
            Return True
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
            Dim c As New SerialKeyHelpers
            c.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString)
            Return blnProfileApplySuccessful
        End Try
    End Function

    ''' <summary>
    ''' Builds a NewDataSet/Table XML fragment with one createDateNode entry for each merged setting
    ''' that is nonzero and differs from the current config. targetLocation is not read.
    ''' </summary>
    Private Function BuildRemoteLocationDates(ByVal targetLocation As Integer, ByVal currentConfig As String, ByVal mergedConfig As String) As String
        Dim strAllLocationDates As String = "<NewDataSet><Table>" & ControlChars.NewLine
        Try
            Dim xmlDoc As New XmlDocument
            Dim xmlDocNew As New XmlDocument
            xmlDoc.LoadXml(currentConfig)
            xmlDocNew.LoadXml(mergedConfig)
            Dim nsmgr As New XmlNamespaceManager(xmlDocNew.NameTable)
            Dim nodelist As XmlNodeList
            nodelist = xmlDocNew.SelectNodes("/NewDataSet/Table", nsmgr)
            'find a location
            For Each oXe As XmlElement In nodelist
                If oXe.InnerText <> "" Then
                    Dim nl As XmlNodeList = oXe.ChildNodes
                    For Each n As Object In nl
                        ' Settings whose merged value is "0" are skipped, so a setting changed to
                        ' 0 gets no date entry.
                        If n.innertext.ToString <> "0" Then
                            Dim parentValue As String = Nothing
                            ' A setting missing from the current config leaves parentValue Nothing,
                            ' so it counts as changed and the scan goes on.
                            Dim parentNode As XmlNode = xmlDoc.SelectSingleNode(String.Format("//NewDataSet/Table/" & n.name.ToString))
                            If Not parentNode Is Nothing Then
                                parentValue = parentNode.InnerText
                            End If
                            ' The comparison is an exact string match: a current "5" against a
                            ' merged "7" adds an entry, while "7" against "7" does not.
                            If n.innertext.ToString <> parentValue Then
                                strAllLocationDates &= createDateNode(n.name.ToString)
                            End If
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
            Dim c As New SerialKeyHelpers
            c.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString)
        End Try

        Dim finaldate As String = Nothing
        ' The closing tags are added after the Try block, so a parse failure partway through still
        ' returns the entries gathered up to that point inside a closed Table element.
        finaldate = strAllLocationDates & " </Table></NewDataSet>"

        Return finaldate
    End Function

#End Region
End Class

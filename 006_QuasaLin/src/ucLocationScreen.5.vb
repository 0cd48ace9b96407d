' Handles the saving side of a location screen: it writes the location's antivirus scan override,
' records action-log rows, recolours the save button as policy controls change, builds field text
' fragments, queues database work, and keeps the local admin name and password controls in step
' with their two policy controls. The override logic shares OverrideIdOnLoad, OverrideNameOnLoad
' and AvListXML. It compares against them, writes, and then resets them so that the next call
' measures from what was just saved. The admin handlers share associatedText1 strings of the form
' "N:" plus text, where N from 0 to 3 encodes two checkboxes. Handlers catch their own exceptions,
' log them and report them through PhoneErrorHome instead of rethrowing.
Imports QuasaLin.BriteRen.Policy.Toggle.Control
Imports System.Xml
Imports QuasaLin.Utils
Imports System.Reflection
Partial Public Class ucLocationScreen
    Inherits UserControl
#Region "AV List"

#End Region

    ''' <summary>
    ''' Turns the checked AvOverride radio into SQL for this location. Inheriting (AvOverride0) with
    ''' an override on load gives a DELETE. A changed explicit choice gives an upsert with the scan
    ''' ID whose displayName equals the radio text. No SQL runs when nothing differs from the
    ''' load-time values.
    ''' </summary>
    Private Sub ProcessAvOverride()
        Try
            ' Stays empty when AvOverride0 is checked, so no ID is matched below and the DELETE
            ' branch is chosen.
            Dim strUpdate As String = String.Empty
            Dim blnChangeMade As Boolean = False
            Dim strSelectedAvDefinitionID = String.Empty


            'Check to see if there's no change, so we can exit this function fast.
            If String.IsNullOrEmpty(OverrideIdOnLoad) Then
                ' No override on load and inherit still selected means there is nothing to write.
                If AvOverride0.Checked Then
                    Exit Sub
                End If
            End If

            'If they're inheriting and they currently have an override, Change made.
            If AvOverride0.Checked AndAlso (Not String.IsNullOrEmpty(OverrideIdOnLoad)) Then blnChangeMade = True
            ' This catches a move from inherit to an explicit option. A move between two explicit
            ' options is detected inside the XML loop, by comparing names for the loaded ID.
            If Not AvOverride0.Checked AndAlso String.IsNullOrEmpty(OverrideIdOnLoad) Then blnChangeMade = True

            'Get the checked item's text.
            If AvOverride1.Checked Then strUpdate = AvOverride1.Text
            ' Only the text is captured here; the ID is found later by matching this text against
            ' each row's displayName.
            If AvOverride2.Checked Then strUpdate = AvOverride2.Text
            If AvOverride3.Checked Then strUpdate = AvOverride3.Text
            If AvOverride4.Checked Then strUpdate = AvOverride4.Text


            'pull the ID of the slected option
            If AvListXML.HasChildNodes Then
                Dim AvListXMlNodes As XmlNodeList
                ' The absolute path expects DataSet-style rows under NewDataSet/Table. A row
                ' lacking controlValueId or displayName makes SelectSingleNode return Nothing, so
                ' InnerText throws, the Catch runs and no SQL is written.
                AvListXMlNodes = AvListXML.DocumentElement.SelectNodes("/NewDataSet/Table")


                ' One pass does two jobs: it flags a change when the loaded ID now carries a
                ' different name, and it captures the ID for the chosen name. If two rows share a
                ' display name, the later row's ID wins.
                For Each AvListXmlNode As XmlNode In AvListXMlNodes
                    'Build the XMl
                    Dim strAvScanId As String = AvListXmlNode.SelectSingleNode("controlValueId").InnerText
                    Dim strAvScanName As String = AvListXmlNode.SelectSingleNode("displayName").InnerText
                    Logevent("ScanID: " + strAvScanId.ToString)
                    Logevent("ScanName: " + strAvScanName.ToString)

                    'Identify if there's a change.
                    If strAvScanId = OverrideIdOnLoad Then If strAvScanName <> strUpdate Then blnChangeMade = True 'If the ID is the same but the text is different, a change has been made.

                    'If this is the one we're setting, grab the ID.
                    If strAvScanName = strUpdate Then strSelectedAvDefinitionID = strAvScanId.ToString


                Next

            End If
            Logevent("ChangeFromDefault: " + blnChangeMade.ToString)
            'This should only needs to execute if a change has been made.
            If blnChangeMade Then

                ' DELETE is the default. It stands when no ID matched, which means inherit is
                ' chosen or the chosen text is absent from the list.
                Dim strUpdateAvOverrideSQL As String = "DELETE FROM plugin_tw_avscanassignments WHERE LocationId = " + mLocationID.ToString + ";"

                If Not String.IsNullOrEmpty(strSelectedAvDefinitionID.ToString) Then  'change
                    ' Example: scan ID 7 at location 12 gives "INSERT ... VALUES(7, 12) ON
                    ' DUPLICATE KEY UPDATE avScanId=7, LocationId=12;". This is the MySQL upsert
                    ' form, where a row colliding on a unique key is updated instead of added.
                    strUpdateAvOverrideSQL = "INSERT INTO plugin_tw_avscanassignments (avScanId, LocationId) VALUES(" + strSelectedAvDefinitionID.ToString + ", " + mLocationID.ToString + ") ON DUPLICATE KEY UPDATE avScanId=" + strSelectedAvDefinitionID.ToString + ", LocationId=" + mLocationID.ToString + ";"
                End If

                Logevent("UpdateAvOverrideSQL: " + strUpdateAvOverrideSQL.ToString())
                objHost.SetSQL(strUpdateAvOverrideSQL.ToString)

                'delete the AvListXMl
                If AvListXML.HasChildNodes Then
                    ' RemoveAll empties the root element but keeps it. A later call still passes
                    ' HasChildNodes, but it finds no Table rows.
                    AvListXML.DocumentElement.RemoveAll()
                End If

                'Need to do a final bit of housekepping
                OverrideIdOnLoad = strSelectedAvDefinitionID.ToString
                OverrideNameOnLoad = strUpdate
                ' The inherit case stores empty values, so the fast exit at the top applies on the
                ' next call.
                If AvOverride0.Checked Then
                    OverrideIdOnLoad = String.Empty
                    OverrideNameOnLoad = String.Empty
                End If
            End If
        Catch ex As Exception
            ' The exception is not rethrown, so callers cannot tell that the override was not
            ' saved.
            Logevent(MethodBase.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim SHelp As New SerialKeyHelpers
            SHelp.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod.ToString(), ex.Message.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Inserts one row into plugin_tw_actionlogs holding the user, a timestamp, the action text,
    ''' the location ID, and the policy XML (or SQL NULL when IncludeCfg is False). Any admin name
    ''' element in that XML is masked first.
    ''' </summary>
    Public Sub WriteTwActionLog(strActionTaken As String, Optional IncludeCfg As Boolean = True)
        Try
            'This sub should only be called if the screen was actually changed.
            strActionTaken = EscapeSqlLiteral(strActionTaken) 'just in case there's a ' in the data
            ' Without a console user, only the exact close message is skipped. Other actions are
            ' still logged, with the user "Unknown". The check runs after escaping, which leaves
            ' this text unchanged because it has no quote or backslash.
            If consoleUser Is Nothing Then
                If strActionTaken = "Location screen closed." Then
                    Exit Sub
                End If
            End If
            ' The insert is positional: NULL goes to the first column and 0 to the sixth, so the
            ' table's column order must match. {4} is left unquoted because strPolicyXML carries
            ' its own quotes, or is the bare word NULL.
            Dim strInsertBase As String = "INSERT INTO plugin_tw_actionlogs VALUES (NULL, '{0}', '{1}', '{2}', '{3}', 0, {4});"
            Dim strCurrentUser As String = "Unknown"
            If Not consoleUser Is Nothing Then strCurrentUser = EscapeSqlLiteral(consoleUser)
            ' In a custom format string "/" is the culture's date separator, so the stored text
            ' follows the current culture. HH gives 24-hour time.
            Dim strTimeStamp As String = Date.Now.ToString("yyyy/MM/dd HH:mm:ss")
            Dim strLocID As String = mLocationID.ToString
            Dim strPolicyXML As String 'This should read from the ConfigLastSeen DB entry.
            strPolicyXML = "NULL"
            If IncludeCfg Then
                strPolicyXML = "'" + EscapeSqlLiteral(PolicyConfigXML) + "'" 'This should read from the ConfigLastSeen DB entry.
                ' In VB, comparing a String to Nothing is also true for "", so an empty
                ' PolicyConfigXML falls back to ConfigLastSeen as well.
                If PolicyConfigXML = Nothing Then strPolicyXML = "'" + EscapeSqlLiteral(ConfigLastSeen) + "'" 'This should read from the ConfigLastSeen DB entry.
            End If

            'Security concern with seeing the Admin Name.  Looking for "<twtLocalAdministratorNewName>" and "</twtLocalAdministratorNewName>"
            'replace the value of what's between the two with "XXXXXX".
            If strPolicyXML.Contains("CDATA") Then
                ' Masking runs only when the quoted XML contains "CDATA"; otherwise the text is
                ' stored as it is.
                Dim gtesting As String = strPolicyXML
                Dim AdminNameStartString = "<twtLocalAdministratorNewName>"
                Dim AdminNameEndString = "</twtLocalAdministratorNewName>"
                ' InStr finds only the first occurrence, so only the first admin-name element is
                ' masked. If the tags are absent, InStr returns 0 and the XML is logged as it is.
                Dim AdminNameStartStringIndex As Integer = InStr(gtesting, AdminNameStartString)
                Dim AdminNameEndStringIndex As Integer = InStr(gtesting, AdminNameEndString)
                ' Masking needs both tags, with the end tag after the start tag. Otherwise
                ' strPolicyXML stays as built.
                If AdminNameStartStringIndex > 0 AndAlso AdminNameEndStringIndex > AdminNameStartStringIndex Then
                    Dim strPartOne As String = gtesting.Substring(0, AdminNameStartStringIndex - 1)
                    ' InStr is 1-based, which is why both cuts subtract 1. Example: a start tag at
                    ' position 10 keeps Substring(0, 9). An end tag at position 40, whose length
                    ' is 31, resumes at zero-based index 70, the first character after it.
                    Dim strPartTwo As String = gtesting.Substring(AdminNameEndStringIndex + AdminNameEndString.Length - 1)
                    strPolicyXML = strPartOne + "<twtLocalAdministratorNewName>xxxxxx</twtLocalAdministratorNewName>" + strPartTwo
                End If
            End If


            ' strActionTaken and strPolicyXML were escaped earlier; the location ID is escaped
            ' here.
            Dim strInsert As String = String.Format(strInsertBase, strCurrentUser, strTimeStamp, strActionTaken, EscapeSqlLiteral(strLocID), strPolicyXML)

            objHost.SetSQL(strInsert)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim SHelp As New SerialKeyHelpers
            SHelp.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod.ToString(), ex.Message.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Doubles backslashes and single quotes for MySQL-style string literals. For example, it's a\b
    ''' becomes it''s a\\b. Nothing is returned as Nothing, which String.Format renders as an empty
    ''' string.
    ''' </summary>
    Private Shared Function EscapeSqlLiteral(value As String) As String
        If value Is Nothing Then Return Nothing
        Return value.Replace("\", "\\").Replace("'", "''")
    End Function
    ''' <summary>
    ''' Sets the save image to green if any PolicyControl directly inside a top-level Panel reports
    ''' PolicyChanged, and to white otherwise. Controls nested deeper than one panel are not
    ''' examined.
    ''' </summary>
    Public Sub SetSaveButtonCondition1() Handles PolicyControl14.CurrentPolicyState, PolicyControl15.CurrentPolicyState, PolicyControl16.CurrentPolicyState, PolicyControl21.CurrentPolicyState, PolicyControl22.CurrentPolicyState, PolicyControl23.CurrentPolicyState, PolicyControl24.CurrentPolicyState, PolicyControl25.CurrentPolicyState
        Try
            ' While alerts are suppressed, the subscription is suspended or the base is not
            ' loaded, the image keeps its current state.
            If SupressDependencyAlerts Then Exit Sub
            If MyProductSubscriptionStatus = "suspended" Then Exit Sub
            Dim blnChanged As Boolean = False
            If Not MyBaseLoaded Then Exit Sub
            If Controls Is Nothing Then Exit Sub
            For Each item As Control In Controls
                If TypeOf item Is Panel Then
                    ' This Exit For leaves the outer loop, so a panel with no Controls collection
                    ' ends the scan of all remaining panels.
                    If item.Controls Is Nothing Then Exit For
                    For Each subitem As Control In item.Controls
                        If TypeOf subitem Is PolicyControl Then
                            Dim tItem As PolicyControl = CType(subitem, PolicyControl)
                            If tItem.PolicyChanged Then
                                blnChanged = True
                            End If
                            ' A policy that is now on is dropped from UndoReversions, keyed by its
                            ' table name. And evaluates both sides, so Contains runs even when the
                            ' state is off.
                            If tItem.PolicyStateOnScreen And UndoReversions.Contains(tItem.PolicyDBTableName) Then UndoReversions.Remove(tItem.PolicyDBTableName)
                        End If
                    Next
                End If
            Next
            If blnChanged Then
                btnSave.Image = My.Resources.save_green
            Else
                btnSave.Image = My.Resources.save_white
            End If
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim SHelp As New SerialKeyHelpers
            SHelp.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod.ToString(), ex.Message.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same scan and image rule as SetSaveButtonCondition1, bound to a different set of policy
    ''' controls.
    ''' </summary>
    Public Sub SetSaveButtonCondition2() Handles PolicyControl26.CurrentPolicyState, PolicyControl27.CurrentPolicyState, PolicyControl29.CurrentPolicyState, PolicyControl30.CurrentPolicyState, PolicyControl41.CurrentPolicyState
        Try
            If SupressDependencyAlerts Then Exit Sub
            If MyProductSubscriptionStatus = "suspended" Then Exit Sub
            Dim blnChanged As Boolean = False
            If Not MyBaseLoaded Then Exit Sub
            If Controls Is Nothing Then Exit Sub
            For Each item As Control In Controls
                If TypeOf item Is Panel Then
                    If item.Controls Is Nothing Then Exit For
                    For Each subitem As Control In item.Controls
                        If TypeOf subitem Is PolicyControl Then
                            Dim tItem As PolicyControl = CType(subitem, PolicyControl)
                            If tItem.PolicyChanged Then
                                If tItem.PolicyChanged Then
                                    blnChanged = True
                                End If
                            End If
                            If tItem.PolicyStateOnScreen And UndoReversions.Contains(tItem.PolicyDBTableName) Then UndoReversions.Remove(tItem.PolicyDBTableName)
                        End If
                    Next
                End If
            Next
            If blnChanged Then
                btnSave.Image = My.Resources.save_green
            Else
                btnSave.Image = My.Resources.save_white
            End If
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim SHelp As New SerialKeyHelpers
            SHelp.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod.ToString(), ex.Message.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Shows white when the radio raising the event has the name loaded with the screen, or when
    ''' inherit is checked and no override was loaded. Any other case shows green. Example: with "X"
    ''' loaded, choosing "X" again shows white.
    ''' </summary>
    Public Sub SetSaveRadio(sender As Object, e As EventArgs) Handles AvOverride0.CheckedChanged, AvOverride1.CheckedChanged, AvOverride2.CheckedChanged, AvOverride3.CheckedChanged, AvOverride4.CheckedChanged
        Try
            ' sender.text is late-bound on Object, so a sender without a Text member would throw
            ' into the Catch.
            If sender.text = OverrideNameOnLoad.ToString OrElse (AvOverride0.Checked AndAlso String.IsNullOrEmpty(OverrideNameOnLoad)) Then 'If the checked item is the one we started with, don't change teh save button
                btnSave.Image = My.Resources.save_white
            Else
                btnSave.Image = My.Resources.save_green
            End If

        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim SHelp As New SerialKeyHelpers
            SHelp.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod.ToString(), ex.Message.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Builds one line of text: ("Enabled", "1") gives &lt;field name=Enabled&gt;1&lt;/field&gt;
    ''' plus CRLF. The name is not quoted and nothing is escaped, so the result is plain
    ''' concatenation.
    ''' </summary>
    Public Function createPolicyNode(strName As String, strValue As String) As String
        Try
            ' controlValueId and LocationId return "", so a caller concatenating a row's fields
            ' leaves them out.
            If strName = "controlValueId" OrElse strName = "LocationId" Then Return "" 'We don't need these extras.
            'this subroutine will create a node based on the values passed.
            If strValue = Nothing Then strValue = "0" 'if we pass a null, don't let it bork the process.
            Return "<field name=" + strName + ">" + strValue + "</field>" + vbCrLf
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim SHelp As New SerialKeyHelpers
            SHelp.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod.ToString(), ex.Message.ToString)
            Return ""
        End Try

    End Function

    Public Function createDateNode(strName As String) As String
        Try
            ' The field name is always EventTarget; the parameter becomes the element's content.
            Return "<field name=" + "EventTarget" + ">" + strName + "</field>" + vbCrLf
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim SHelp As New SerialKeyHelpers
            SHelp.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod.ToString(), ex.Message.ToString)
            Return ""
        End Try

    End Function

    Public Sub UpdateComputerConfigs(locID As String)
        Dim strSql As String

        ' locID is concatenated straight into the CALL, so it must already be a numeric ID string.
        ' This method has no Try, so a failure reaches the caller.
        strSql = "CALL TW_LocationConfigUpdate(1, " + locID + ");" 'This will update the ticket, computers and add change logs.  Overkill.

        objHost.GetSQL(String.Format(strSql))
    End Sub
    Public Sub ForceGroupSearchRefresh()
        Try
            ' Queues command 19 with empty parameters. Under MySQL INSERT IGNORE, a row that would
            ' violate a unique key is skipped without an error.
            objHost.GetSQL(String.Format("INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (19, '');"))
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim SHelp As New SerialKeyHelpers
            SHelp.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod.ToString(), ex.Message.ToString)
        End Try

    End Sub

#Region "Admin name and password"
    '<--------------------------------------  Set Local Admin Name ------------------------------------------------>
    Public Sub OnSwitch_PolicyAdminRename(sender As Object, e As EventArgs) Handles PolicyControl1.CurrentPolicyState
        Try
            ' Copies the password section's checkbox, or CheckBox55a if visible, into CheckBox1a
            ' before the switch state is read, so the name permissions start in step with the
            ' other sections.
            If CheckBox2a.Visible Then CheckBox1a.Checked = CheckBox2a.Checked
            If CheckBox55a.Visible Then CheckBox1a.Checked = CheckBox55a.Checked
            Dim ad2a = CheckBox1a.Checked
            Dim ad2b = CheckBox1b.Checked
            If CheckBox1a.Checked Then Dim ad2c = CheckBox1b.Checked


            ' When the policy is switched on, the stored value (PolicyExtraData1) takes priority
            ' over the in-session value (associatedText1) for filling TextBox1 and the checkboxes.
            If sender.checked Then
                ' The True call yields the prefix that is compared with "1:", "2:" and "3:"; the
                ' False call yields the text for the box.
                Dim AdminPerm As String = DecodeAdminNamePassword(PolicyControl1.PolicyExtraData1, True)
                ' PolicyControl3 is disabled while this policy is on, unless it already shows a
                ' date.
                If PolicyControl3.PolicyDateOnScreen = Nothing Then
                    PolicyControl3.Enabled = False
                    PolicyControl3.isDisabled = True
                End If

                If PolicyControl1.PolicyExtraData1 IsNot Nothing Then
                    PolicyControl1.associatedText1 = PolicyControl1.PolicyExtraData1
                    TextBox1.Text = DecodeAdminNamePassword(PolicyControl1.PolicyExtraData1, False)
                    ' "1:" checks CheckBox1a, "2:" checks CheckBox1b and "3:" checks both. No
                    ' prefix ever unchecks a box here, so earlier ticks remain.
                    If AdminPerm = "1:" Then CheckBox1a.Checked = True
                    If AdminPerm = "2:" Then CheckBox1b.Checked = True
                    If AdminPerm = "3:" Then
                        CheckBox1a.Checked = True
                        CheckBox1b.Checked = True
                    End If
                    ' Marks the stored value as already saved.
                    PolicyControl1.PolicySaveClicked = True
                ElseIf PolicyControl1.associatedText1 IsNot Nothing Then
                    ' In profile preview the in-session value is not loaded back into the
                    ' controls.
                    If ProfilePreviewMode Then
                        'do nada.
                    Else
                        TextBox1.Text = DecodeAdminNamePassword(PolicyControl1.associatedText1, False)
                        AdminPerm = DecodeAdminNamePassword(PolicyControl1.associatedText1, True)
                        If AdminPerm = "1:" Then CheckBox1a.Checked = True
                        If AdminPerm = "2:" Then CheckBox1b.Checked = True
                        If AdminPerm = "3:" Then
                            CheckBox1a.Checked = True
                            CheckBox1b.Checked = True
                        End If
                        If CheckBox2a.Checked Then
                            CheckBox1a.Checked = True
                        End If
                    End If
                End If

                ' Rebuilds associatedText1 only when there is no stored value. Example: both boxes
                ' checked and the name "x" give "3:x".
                If PolicyControl1.PolicyExtraData1 Is Nothing And TextBox1.Text IsNot Nothing Then
                    Dim MyString As String = "0:"
                    If CheckBox1a.Checked = True Then
                        MyString = "1:"
                    End If
                    If CheckBox1b.Checked Then
                        MyString = "2:"
                    End If
                    If CheckBox1a.Checked = True AndAlso CheckBox1b.Checked = True Then
                        MyString = "3:"
                    End If
                    PolicyControl1.associatedText1 = MyString + TextBox1.Text
                End If
            Else
                ' Either admin policy being on keeps PolicyControl3 disabled, so it is re-enabled
                ' only when the control handled by OnSwitch_PolicySetAdminPassword is off too.
                If Not PolicyControl2.PolicyStateOnScreen Then
                    PolicyControl3.Enabled = True
                    PolicyControl3.isDisabled = False
                End If
                ' Switching off clears the value to Nothing, whereas the password handler sets
                ' "0".
                PolicyControl1.associatedText1 = Nothing
            End If
            TextBox1.Visible = sender.checked
            CheckBox1a.Visible = sender.checked
            CheckBox1b.Visible = sender.checked

        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim SHelp As New SerialKeyHelpers
            SHelp.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod.ToString(), ex.Message.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Recomputes the prefix on every name edit or checkbox change, keeps CheckBox2a and
    ''' CheckBox55a matching CheckBox1a where visible, stores prefix plus name, and refreshes the
    ''' save image.
    ''' </summary>
    Public Sub OnChange_AdminName(sender As Object, e As EventArgs) Handles TextBox1.TextChanged, CheckBox1a.CheckedChanged, CheckBox1b.CheckedChanged
        Try
            Dim PermString As String = "0:"
            Dim CheckString As Boolean = False
            If CheckBox1a.Checked OrElse CheckBox1b.Checked Then CheckString = True
            If CheckString Then
                If CheckBox1a.Checked Then PermString = "1:"
                ' A later test overrides an earlier one: 1a gives "1:", 1b replaces it with "2:",
                ' and both give "3:". With neither checked the prefix stays "0:".
                If CheckBox1b.Checked Then PermString = "2:"
                If CheckBox1a.Checked AndAlso CheckBox1b.Checked Then
                    PermString = "3:"
                End If
                If CheckBox2a.Visible Then
                    ' CheckBox2a follows whether the prefix includes CheckBox1a, which means "1:"
                    ' or "3:".
                    If PermString = "1:" OrElse PermString = "3:" Then
                        If CheckBox2a.Checked = False Then
                            CheckBox2a.Checked = True
                        Else
                            'do nothing.
                        End If
                    Else
                        If (CheckBox2a.Checked = True) Then
                            CheckBox2a.Checked = False
                        Else
                            'do nothing
                        End If
                    End If
                End If
            Else
                If CheckBox2a.Visible Then
                    If CheckBox2a.Checked Then
                        CheckBox2a.Checked = False
                    Else
                        'do nothing
                    End If
                End If
            End If

            If CheckBox55a.Visible Then CheckBox55a.Checked = CheckBox1a.Checked


            ' Rewritten on every change, even when the stored value was the source at switch-on.
            PolicyControl1.associatedText1 = PermString + TextBox1.Text
            ' Called directly because a text or checkbox edit does not raise CurrentPolicyState.
            SetSaveButtonCondition1()
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim SHelp As New SerialKeyHelpers
            SHelp.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod.ToString(), ex.Message.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Mirrors the admin-name handler for TextBox2 and CheckBox2a/2b. It adds profile-preview
    ''' dependency checks and a FIPS notice, and manages PolicyControl55 in addition to
    ''' PolicyControl3.
    ''' </summary>
    Public Sub OnSwitch_PolicySetAdminPassword(sender As Object, e As EventArgs) Handles PolicyControl2.CurrentPolicyState
        Try
            ' A visible, checked CheckBox1a forces CheckBox2a on before anything else runs.
            If CheckBox1a.Visible And CheckBox1a.Checked Then CheckBox2a.Checked = True
            If sender.checked Then
                ' Each failed check clears ClickMe and sets ProfileCantAssign. Both checks run, so
                ' two message boxes can appear.
                If ProfilePreviewMode Then
                    If PolicyControl48.PolicyStateOnScreen Then
                        If Not ValidateComplexPassword(PolicyControl2.associatedText1) Then
                            MessageBox.Show("You may not enable this policy until the assigned Local Administrator Password is using a complex password.", "BriteRen Dependency Check", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            PolicyControl2.ClickMe = False
                            ProfileCantAssign = True
                        End If
                    End If

                    If PolicyControl4.PolicyStateOnScreen Then
                        ' Length is measured on the decoded password without its prefix. Example:
                        ' with TrackBar4 at 12, a 10-character password is rejected.
                        If Len(DecodeAdminNamePassword(PolicyControl2.associatedText1, False)) < TrackBar4.Value Then
                            MessageBox.Show("You may not enable this policy until the assigned Local Administrator Password length matches the location requirements.", "BriteRen Dependency Check", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            PolicyControl2.ClickMe = False
                            ProfileCantAssign = True
                        End If
                    End If
                End If

                ' Outside preview, the notice appears every time the policy is switched on while
                ' UsingFips is False.
                If Not UsingFips Then
                    If Not ProfilePreviewMode Then
                        MessageBox.Show("FIPS Encryption is not enabled.  BriteRen strongly recommends the use of FIPS Encryption.  Please open the Automate Dashboard.  Select Config -> Integrations -> BriteRen and select the 'Encryption' link." + vbCrLf + vbCrLf + "This message will repeat until FIPS Encryption is enabled.", "BriteRen Encryption", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If

                If PolicyControl3.PolicyDateOnScreen = Nothing Then
                    PolicyControl3.Enabled = False
                    PolicyControl3.isDisabled = True
                End If

                ' PolicyControl55 follows the same date rule as PolicyControl3.
                If PolicyControl55.PolicyDateOnScreen = Nothing Then
                    PolicyControl55.Enabled = False
                    PolicyControl55.isDisabled = True
                End If

                If PolicyControl2.PolicyExtraData1 IsNot Nothing Then
                    PolicyControl2.associatedText1 = PolicyControl2.PolicyExtraData1
                    TextBox2.Text = DecodeAdminNamePassword(PolicyControl2.PolicyExtraData1, False)
                    Dim AdminPerm As String = DecodeAdminNamePassword(PolicyControl2.PolicyExtraData1, True)
                    ' Here "2:" and "3:" also set CheckBox2b, as in the name handler.
                    If AdminPerm = "1:" Then CheckBox2a.Checked = True
                    If AdminPerm = "2:" Then CheckBox2b.Checked = True
                    If AdminPerm = "3:" Then
                        CheckBox2a.Checked = True
                        CheckBox2b.Checked = True
                    End If
                    PolicyControl2.PolicySaveClicked = True
                ElseIf PolicyControl2.associatedText1 IsNot Nothing Then
                    If ProfilePreviewMode Then
                        'Do Nada.
                    Else
                        TextBox2.Text = DecodeAdminNamePassword(PolicyControl2.associatedText1, False)
                        Dim AdminPerm As String
                        AdminPerm = DecodeAdminNamePassword(PolicyControl2.associatedText1, True)
                        ' The in-session path applies only "1:"; CheckBox2b is not set from this
                        ' value.
                        If AdminPerm = "1:" Then CheckBox2a.Checked = True
                        If CheckBox1a.Checked Then
                            CheckBox2a.Checked = True
                        End If
                    End If
                End If

                If PolicyControl2.PolicyExtraData1 Is Nothing And TextBox2.Text IsNot Nothing Then
                    ' The default here is "0: " with a trailing space, so an entry with no boxes
                    ' checked becomes "0: " followed by the text.
                    Dim MyString As String = "0: "
                    If CheckBox2a.Checked = True Then
                        MyString = "1:"
                    End If
                    If CheckBox2b.Checked = True Then
                        MyString = "2:"
                    End If
                    If CheckBox2a.Checked = True AndAlso CheckBox2b.Checked = True Then
                        MyString = "3:"
                    End If
                    PolicyControl2.associatedText1 = MyString + TextBox2.Text
                    If CheckBox1a.Checked Then
                        CheckBox2a.Checked = True
                    End If
                End If
            Else
                If Not PolicyControl1.PolicyStateOnScreen Then
                    PolicyControl3.Enabled = True
                    PolicyControl3.isDisabled = False
                End If
                ' PolicyControl55 is re-enabled as soon as this policy is off, while
                ' PolicyControl3 also waits for PolicyControl1 to be off.
                PolicyControl55.Enabled = True
                PolicyControl55.isDisabled = False
                ' Switching off stores "0" rather than Nothing.
                PolicyControl2.associatedText1 = "0"
            End If

            TextBox2.Visible = sender.checked
            CheckBox2a.Visible = sender.checked
            ' CheckBox2b's visibility changes only when AltAdminNameFound; otherwise it keeps its
            ' current visibility.
            If AltAdminNameFound Then CheckBox2b.Visible = sender.checked



        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim SHelp As New SerialKeyHelpers
            SHelp.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod.ToString(), ex.Message.ToString)
        End Try

    End Sub

    '<--------------------------------------  Set Local Admin Password ------------------------------------------------>

    Public Sub OnMouseOver_AdminPass(sender As Object, e As EventArgs) Handles TextBox2.MouseEnter
        Try
            ' The empty string converts to the null character, which turns masking off while the
            ' pointer is over the box.
            TextBox2.PasswordChar = ""
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim SHelp As New SerialKeyHelpers
            SHelp.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod.ToString(), ex.Message.ToString)
        End Try

    End Sub

    Public Sub OnMouseOut_AdminPass(sender As Object, e As EventArgs) Handles TextBox2.MouseLeave
        Try
            ' Restores masking when the pointer leaves.
            TextBox2.PasswordChar = "*"
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim SHelp As New SerialKeyHelpers
            SHelp.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod.ToString(), ex.Message.ToString)
        End Try

    End Sub
#End Region
End Class

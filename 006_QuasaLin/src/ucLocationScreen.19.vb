' Loads a location's stored policy configuration and per-policy dates, which arrive as XML
' strings, into the screen's policy controls. It also fills and selects the antivirus override
' radio buttons from plugin tables and keeps the dependency text of two policies in step with a
' third. updateLocationScreen first sends each date row to assignDbTimeToPolicyObject, then each
' config column to assignDbStateToPolicyObject, then refreshes the controls and, outside preview
' mode, calls updateDependencyDescription. ConvertConfigToUpdate flattens a NewDataSet/Table
' config into a Table of field elements. Every method here except disableSwitchForTempExcept
' catches its own exceptions, logs them and reports them through SerialKeyHelpers.PhoneErrorHome
' instead of rethrowing.
Partial Public Class ucLocationScreen
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Walks each non-empty /NewDataSet/Table element and writes one field line per child, named by
    ''' the child's element name and holding its inner text. For example,
    ''' &lt;NewDataSet&gt;&lt;Table&gt;&lt;a&gt;it's&lt;/a&gt;&lt;/Table&gt;&lt;/NewDataSet&gt;
    ''' yields "&lt;Table&gt;", "&lt;field name=a&gt;it\'s&lt;/field&gt;" and "&lt;/Table&gt;" on
    ''' separate lines.
    ''' </summary>
    Private Function ConvertConfigToUpdate(ByVal configXML As String) As String

        ' Started before the Try so that a failure part way through still returns the lines built
        ' so far.
        Dim sSQLCommand As String = "<Table>" & vbCrLf

        Try
            Dim xmldoc As New Xml.XmlDocument()
            Dim xmlnode As Xml.XmlNodeList
            Dim xmlElmnt As Xml.XmlElement
            xmldoc.LoadXml(configXML)
            Dim xmlnsManager As New Xml.XmlNamespaceManager(xmldoc.NameTable)
            xmlnode = xmldoc.SelectNodes("/NewDataSet/Table", xmlnsManager)

            For Each xmlElmnt In xmlnode
                ' A Table whose whole text is empty adds no field lines.
                If xmlElmnt.InnerText <> "" Then
                    Dim rowNode As Xml.XmlNodeList
                    ' Declared as Object, so Name and InnerText are resolved at run time for
                    ' whatever node type each child is.
                    Dim xmlRowElmt As Object
                    rowNode = xmlElmnt.ChildNodes
                    For Each xmlRowElmt In rowNode
                        Dim ConfigValueToUpdate As String = xmlRowElmt.innertext.ToString
                        ' Single quotes are the only characters changed, each becoming a backslash
                        ' followed by the quote.
                        ConfigValueToUpdate = ConfigValueToUpdate.Replace("'", "\'")
                        sSQLCommand &= "<field name=" & xmlRowElmt.name.ToString & ">" & ConfigValueToUpdate & "</field>" & vbCrLf
                    Next
                End If
            Next
        Catch ex As Exception
            Logevent(System.Reflection.MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim RepairBaseClass As New SerialKeyHelpers
            RepairBaseClass.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
            ' On an exception the partial text is still closed with </Table> before it is
            ' returned.
            Return sSQLCommand & "</Table>"
        End Try

        Return sSQLCommand & "</Table>"
    End Function

    ''' <summary>
    ''' Order matters here: dates are applied before states, and the control refresh runs only after
    ''' every column has been assigned. An exception at any step skips all the steps after it.
    ''' </summary>
    Private Sub updateLocationScreen()

        Try
            ' In VB, comparing a String to Nothing with = is also true for an empty string. Either
            ' case gets a document with one empty Table, so the loops below find nothing to apply.
            If DatesLastSeen = Nothing Then
                DatesLastSeen = "<Table></Table>"
            End If
            If ConfigLastSeen = Nothing Then
                ConfigLastSeen = "<NewDataSet><Table></Table></NewDataSet>"
            End If

            ' Wraps the text of twtLocalAdministratorNewName in CDATA so that characters like < or
            ' & inside it do not stop LoadXml from parsing. The field ConfigLastSeen itself is
            ' rewritten, not a copy.
            ConfigLastSeen = ConfigLastSeen.Replace("<twtLocalAdministratorNewName>", "<twtLocalAdministratorNewName><![CDATA[")
            ConfigLastSeen = ConfigLastSeen.Replace("</twtLocalAdministratorNewName>", "]]></twtLocalAdministratorNewName>")

            ' xml for last seen config from db
            Dim xmlC As New Xml.XmlDocument
            xmlC.LoadXml(ConfigLastSeen)

            ' xml for last seen dates from db
            Dim xmlD As New Xml.XmlDocument
            ' Each non-empty Table must have EventTarget and EventDate children. A missing child
            ' or non-numeric EventTarget text throws, and the outer Catch then skips the config
            ' states entirely.
            xmlD.LoadXml(DatesLastSeen)
            ' GetElementsByTagName matches Table elements at any depth, unlike the rooted XPath
            ' used for the config document.
            Dim xmlnodeDates As Xml.XmlNodeList = xmlD.GetElementsByTagName("Table")
            For Each xmlElmnt As Xml.XmlElement In xmlnodeDates
                If xmlElmnt.InnerText <> "" Then
                    assignDbTimeToPolicyObject(CInt(xmlElmnt("EventTarget").InnerText), xmlElmnt("EventDate").InnerText)
                End If
            Next

            Dim xmlnsManager As New Xml.XmlNamespaceManager(xmlC.NameTable)

            Dim xmlNode As Xml.XmlNodeList = xmlC.SelectNodes("/NewDataSet/Table", xmlnsManager)

            For Each xmlElmnt As Xml.XmlElement In xmlNode
                If xmlElmnt.InnerText <> "" Then
                    Dim rowNode As Xml.XmlNodeList
                    Dim xmlRowElmt As Object
                    rowNode = xmlElmnt.ChildNodes
                    For Each xmlRowElmt In rowNode

                        Dim rowName As String = xmlRowElmt.Name.ToString

                        ' These two columns are excluded, so only the remaining columns reach
                        ' assignDbStateToPolicyObject.
                        If rowName <> "controlValueId" And rowName <> "LocationId" Then
                            Dim rowValue As String = xmlRowElmt.InnerText.ToString

                            ' "*UNDO*" becomes "0" and its column name is recorded in
                            ' UndoReversions. "0:", "1:" and "2:" also become "0". Any other value
                            ' is passed on unchanged.
                            If rowValue = "*UNDO*" Then
                                rowValue = "0"
                                UndoReversions.Add(rowName)
                            ElseIf rowValue = "0:" OrElse rowValue = "1:" OrElse rowValue = "2:" Then
                                rowValue = "0"
                            End If

                            ' Tests the original text, not rowValue. A String compared to Nothing
                            ' is false when empty, so an empty column is skipped instead of being
                            ' assigned.
                            If xmlRowElmt.InnerText.ToString <> Nothing Then
                                assignDbStateToPolicyObject(xmlRowElmt.Name.ToString, rowValue)
                            End If
                        End If
                    Next
                End If
            Next

            ' Runs only after every date and state has been pushed into the controls.
            UpdateProfileControls(1, Nothing)
            LockTempExceptControls()

            ' In preview mode the dependency descriptions are left as they are.
            If Not ProfilePreviewMode Then
                updateDependencyDescription()
            End If


        Catch ex As Exception
            Logevent(System.Reflection.MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim RepairBaseClass As New SerialKeyHelpers
            RepairBaseClass.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' PolicyControl40's on-screen state controls the descriptions of PolicyControl51 and
    ''' PolicyControl44, and a misaligned control is never touched. When 40 is off, each gets the
    ''' dependency message. When 40 is on, the message is swapped for "not active" only if the
    ''' description is exactly the dependency message, so the two literals must be kept identical.
    ''' </summary>
    Public Sub updateDependencyDescription()
        Try
            If Not PolicyControl40.PolicyStateOnScreen Then
                If PolicyControl51.PolicyMisaligned = False Then
                    PolicyControl51.PolicyStateDescription = "This policy has a dependency on 'Log All Logon and Logoff Events' which is not currently enabled."
                End If
                If PolicyControl44.PolicyMisaligned = False Then
                    PolicyControl44.PolicyStateDescription = "This policy has a dependency on 'Log All Logon and Logoff Events' which is not currently enabled."
                End If
            Else
                If PolicyControl51.PolicyStateDescription = "This policy has a dependency on 'Log All Logon and Logoff Events' which is not currently enabled." And PolicyControl51.PolicyMisaligned = False Then
                    PolicyControl51.PolicyStateDescription = "This policy is not active at this location."
                End If
                If PolicyControl44.PolicyStateDescription = "This policy has a dependency on 'Log All Logon and Logoff Events' which is not currently enabled." And PolicyControl44.PolicyMisaligned = False Then
                    PolicyControl44.PolicyStateDescription = "This policy is not active at this location."
                End If
            End If

        Catch ex As Exception
            Logevent(System.Reflection.MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim RepairBaseClass As New SerialKeyHelpers
            RepairBaseClass.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads every row of plugin_tw_avscan into Globals.AvListXML and builds a map from
    ''' controlValueId to displayName. It puts each new name on a hidden radio button, then checks
    ''' the button matching this location's assignment, falling back to AvOverride0.
    ''' </summary>
    Private Sub updateAvOverride()

        Try

            Dim avList As New Dictionary(Of String, String)
            Dim configXmlStr As String = String.Empty
            Dim sSql As String = String.Format("SELECT * FROM plugin_tw_avscan;")
            Using ds As System.Data.DataSet = objHost.GetDataSet(sSql)
                If Not ds Is Nothing Then
                    If ds.Tables(0).Rows.Count > 0 Then
                        ' The XML is kept only when the first table has rows. An empty or missing
                        ' result leaves configXmlStr empty, and the method returns without
                        ' changing any radio button.
                        configXmlStr = ds.GetXml()
                    End If
                End If
            End Using


            If String.IsNullOrEmpty(configXmlStr) Then
                Logevent("updateAvOverride no data - exiting")
                Exit Sub
            End If

            If Globals.AvListXML.HasChildNodes Then Globals.AvListXML.DocumentElement.RemoveAll()
            Globals.AvListXML.LoadXml(configXmlStr)


            Dim Av As Xml.XmlNodeList = Globals.AvListXML.DocumentElement.SelectNodes("/NewDataSet/Table")

            For Each LocationValue As Xml.XmlNode In Av
                ' A row lacking controlValueId or displayName makes SelectSingleNode return
                ' Nothing. The property access then throws and ends the method in the Catch.
                Dim avId As String = LocationValue.SelectSingleNode("controlValueId").InnerText
                Dim avName As String = LocationValue.SelectSingleNode("displayName").InnerText
                ' When an id repeats, the first displayName seen is kept.
                If Not avList.ContainsKey(avId.ToString()) Then
                    avList.Add(avId.ToString(), avName.ToString())
                End If

                'Code to assign names to remaining available radio buttons.  Used later when names are loaded from db.
                If AvOverride1.Text <> avName AndAlso AvOverride2.Text <> avName AndAlso AvOverride3.Text <> avName AndAlso AvOverride4.Text <> avName Then
                    ' Takes the first hidden button in order 1 to 4. For example, with 1 and 2
                    ' visible and 3 hidden, button 3 gets the name. If all four are visible the
                    ' chain stops at AvOverride4 and overwrites its text. Names already on a
                    ' button are skipped, so reloading does not duplicate them.
                    Dim nextAvOverride As System.Windows.Forms.RadioButton = AvOverride1
                    If nextAvOverride.Visible Then
                        nextAvOverride = AvOverride2
                    End If
                    If nextAvOverride.Visible Then
                        nextAvOverride = AvOverride3
                    End If
                    If nextAvOverride.Visible Then
                        nextAvOverride = AvOverride4
                    End If
                    nextAvOverride.Text = avName
                    nextAvOverride.Visible = True
                End If
            Next


            ' GetSQL returns the result as a string. An empty string or "-9999" is treated as
            ' meaning no assignment for this location.
            Dim checkmeid As String = "SELECT avScanId FROM plugin_tw_avscanassignments WHERE LocationId = " + mLocationID.ToString + ";"
            Dim assignmentResult As String = objHost.GetSQL(checkmeid.ToString)
            Logevent("AssignmentCheckReturn: " + assignmentResult.ToString)
            If String.IsNullOrEmpty(assignmentResult) OrElse assignmentResult = "-9999" Then
                AvOverride0.Checked = True
            Else
                Dim assignmentName As String = String.Empty
                ' An id that is not in avList leaves assignmentName empty, while the raw id is
                ' still stored in OverrideIdOnLoad.
                If avList.ContainsKey(assignmentResult.ToString()) Then
                    assignmentName = avList(assignmentResult.ToString())
                End If
                OverrideNameOnLoad = assignmentName.ToString()
                OverrideIdOnLoad = assignmentResult.ToString()

                Dim antivirusOptionContext As Boolean = False

                ' Each button whose text equals the assigned name is checked. AvOverride0 is used
                ' only when none matched.
                If AvOverride1.Text = assignmentName Then
                    AvOverride1.Checked = True
                    antivirusOptionContext = True
                End If
                If AvOverride2.Text = assignmentName Then
                    AvOverride2.Checked = True
                    antivirusOptionContext = True
                End If
                If AvOverride3.Text = assignmentName Then
                    AvOverride3.Checked = True
                    antivirusOptionContext = True
                End If
                If AvOverride4.Text = assignmentName Then
                    AvOverride4.Checked = True
                    antivirusOptionContext = True
                End If

                If Not antivirusOptionContext Then
                    AvOverride0.Checked = True
                End If
            End If

        Catch ex As Exception
            Logevent(System.Reflection.MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim RepairBaseClass As New SerialKeyHelpers
            RepairBaseClass.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' sender is late bound and must expose both enabled and isDisabled, which are set to opposite
    ''' values. If isDisabled is missing, enabled has already changed before the Catch runs.
    ''' </summary>
    Public Sub SetControlActive(ByVal sender As Object, ByVal e As EventArgs, ByVal onState As Boolean)
        Try
            sender.enabled = onState
            sender.isDisabled = Not onState
        Catch ex As Exception
            Logevent(System.Reflection.MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim RepairBaseClass As New SerialKeyHelpers
            RepairBaseClass.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Maps a database policy id to its on-screen control, and the numbering does not follow the
    ''' control names. For example, 12 goes to PolicyControl13 and 13 to PolicyControl37. Ids 1, 14
    ''' and 25, and any id above 58, match no Case and change nothing.
    ''' </summary>
    Public Sub assignDbTimeToPolicyObject(strPolicyID As Integer, strDate As String)
        Try
            Select Case strPolicyID
                Case 2
                    PolicyControl1.PolicyDateOnDB = strDate
                Case 3
                    PolicyControl2.PolicyDateOnDB = strDate
                Case 4
                    PolicyControl3.PolicyDateOnDB = strDate
                Case 5
                    PolicyControl4.PolicyDateOnDB = strDate
                Case 6
                    PolicyControl5.PolicyDateOnDB = strDate
                Case 7
                    PolicyControl6.PolicyDateOnDB = strDate
                Case 8
                    PolicyControl7.PolicyDateOnDB = strDate
                Case 9
                    PolicyControl8.PolicyDateOnDB = strDate
                Case 10
                    PolicyControl9.PolicyDateOnDB = strDate
                Case 11
                    PolicyControl10.PolicyDateOnDB = strDate
                Case 12
                    PolicyControl13.PolicyDateOnDB = strDate
                Case 13
                    PolicyControl37.PolicyDateOnDB = strDate
                Case 15
                    PolicyControl14.PolicyDateOnDB = strDate
                Case 16
                    PolicyControl15.PolicyDateOnDB = strDate
                Case 17
                    PolicyControl16.PolicyDateOnDB = strDate
                Case 18
                    PolicyControl46.PolicyDateOnDB = strDate
                Case 19
                    PolicyControl21.PolicyDateOnDB = strDate
                Case 20
                    PolicyControl22.PolicyDateOnDB = strDate
                Case 21
                    PolicyControl23.PolicyDateOnDB = strDate
                Case 22
                    PolicyControl24.PolicyDateOnDB = strDate
                Case 23
                    PolicyControl25.PolicyDateOnDB = strDate
                Case 24
                    PolicyControl26.PolicyDateOnDB = strDate
                Case 26
                    PolicyControl27.PolicyDateOnDB = strDate
                Case 27
                    PolicyControl48.PolicyDateOnDB = strDate
                Case 28
                    PolicyControl29.PolicyDateOnDB = strDate
                Case 29
                    PolicyControl30.PolicyDateOnDB = strDate
                Case 30
                    PolicyControl17.PolicyDateOnDB = strDate
                Case 31
                    PolicyControl18.PolicyDateOnDB = strDate
                Case 32
                    PolicyControl19.PolicyDateOnDB = strDate
                Case 33
                    PolicyControl49.PolicyDateOnDB = strDate
                Case 34
                    PolicyControl50.PolicyDateOnDB = strDate
                Case 35
                    PolicyControl31.PolicyDateOnDB = strDate
                Case 36
                    PolicyControl11.PolicyDateOnDB = strDate
                Case 37
                    PolicyControl32.PolicyDateOnDB = strDate
                Case 38
                    PolicyControl33.PolicyDateOnDB = strDate
                Case 39
                    PolicyControl34.PolicyDateOnDB = strDate
                Case 40
                    PolicyControl35.PolicyDateOnDB = strDate
                Case 41
                    PolicyControl36.PolicyDateOnDB = strDate
                Case 42
                    PolicyControl38.PolicyDateOnDB = strDate
                Case 43
                    PolicyControl39.PolicyDateOnDB = strDate
                Case 44
                    PolicyControl40.PolicyDateOnDB = strDate
                Case 45
                    PolicyControl41.PolicyDateOnDB = strDate
                Case 46
                    PolicyControl42.PolicyDateOnDB = strDate
                Case 47
                    PolicyControl44.PolicyDateOnDB = strDate
                Case 48
                    PolicyControl45.PolicyDateOnDB = strDate
                Case 49
                    PolicyControl43.PolicyDateOnDB = strDate
                Case 50
                    PolicyControl51.PolicyDateOnDB = strDate
                Case 51
                    PolicyControl47.PolicyDateOnDB = strDate
                Case 52
                    PolicyControl20.PolicyDateOnDB = strDate
                Case 53
                    PolicyControl52.PolicyDateOnDB = strDate
                Case 54
                    PolicyControl53.PolicyDateOnDB = strDate
                Case 55
                    PolicyControl54.PolicyDateOnDB = strDate
                Case 56
                    PolicyControl55.PolicyDateOnDB = strDate
                Case 57
                    PolicyControl12.PolicyDateOnDB = strDate
                Case 58
                    PolicyControl28.PolicyDateOnDB = strDate
            End Select
        Catch ex As Exception
            Logevent(System.Reflection.MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim RepairBaseClass As New SerialKeyHelpers
            RepairBaseClass.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub
    Public Sub disableSwitchForTempExcept(sender As Object, strPolicyAbvr As String)
        ' Detail 1 is read as the block start time and detail 2 as the delay, both looked up by
        ' the policy's short name.
        Dim policyStartTime As String = getTempExceptDetail(1, strPolicyAbvr)
        Dim policyDelay As String = getTempExceptDetail(2, strPolicyAbvr)

        If policyStartTime IsNot Nothing And policyDelay IsNot Nothing Then
            ' The delay is set first, so a non-numeric delay makes Convert.ToInt32 throw before
            ' any property changes. With no Try here, that exception goes to the caller. The
            ' control is marked as in a temporary block only when both details are present.
            sender.PolicyTempBlockDelay = Convert.ToInt32(policyDelay.ToString)
            sender.PolicyTempBlockStartTime = policyStartTime
            sender.PolicyInTempBlock = True
        End If


    End Sub
End Class

' Loads one location's policy data and works out each policy's display state on the location
' screen. The get* loaders run stored procedures or SQL through objHost and store the DataSet XML
' text in shared fields: ConfigLastSeen, DatesLastSeen, ExceptedPolicies and TempExceptedPolicies.
' getPolicyState, isConfigCurrent and the temp-exception helpers read those strings back later, so
' a loader must run before its readers for results to be current. getConfig and isConfigCurrent
' both pass fetched XML through DecryptPasswordInXML so the two can be compared as plain strings.
' saveConfig writes edited XML back, and the profile methods fill ComboBox1. Most methods catch
' their own exceptions, log them, report them through SerialKeyHelpers.PhoneErrorHome and return a
' fallback instead of rethrowing.
Imports System.Xml
Imports System.IO

Partial Public Class ucLocationScreen
    Inherits System.Windows.Forms.UserControl

    '1 means database
    '2 means last loaded xml
    Public Function getPolicyState(requestType As Integer, policyTarget As BriteRen.Policy.Toggle.Control.PolicyControl) As String
        ' Starts as oYellow, which is what comes back for a requestType other than 1 or 2 and for
        ' any path that assigns nothing else.
        Dim result As String = oYellow
        Try
            If policyTarget Is Nothing Then Return oYellow
            ' In VB, comparing a string to Nothing is also true for an empty string, so an empty
            ' table name falls back to oYellow too.
            If policyTarget.PolicyDBTableName = Nothing Then Return oYellow
            If requestType = 1 Then
                Try
                    ' Temporary exceptions take priority over the stored state: the switch is
                    ' disabled and a fixed literal is returned in place of any o* value, skipping
                    ' every check below.
                    If LocationHasTempExceptions(policyTarget.PolicyDBTableName) = True Then
                        disableSwitchForTempExcept(policyTarget, policyTarget.PolicyDBTableName.ToString)
                        Return ("#F7BEF2")
                    Else
                        ' Database path: on with exceptions gives oLightGreen, on without gives
                        ' oGreen, off but with a stored date gives oOrange, otherwise oYellow. An
                        ' exception in here still returns whatever result held when it was thrown.
                        If policyTarget.PolicyStateOnDB = True Then
                            If LocationHasExceptions(policyTarget.PolicyDBTableName) = True Then
                                result = oLightGreen
                            Else
                                result = oGreen
                            End If
                        ElseIf policyTarget.PolicyDateOnDB IsNot Nothing Then
                            result = oOrange
                        Else
                            result = oYellow
                        End If
                    End If
                Catch ex As Exception
                    Dim sk As New SerialKeyHelpers
                    sk.PhoneErrorHome(objHost, "ucLocationScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
                    Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
                End Try
                Return result
            ElseIf requestType = 2 Then
                Try
                    ' Compares the saved backup snapshot with the latest one. An empty or missing
                    ' backup returns the initial oYellow without parsing either document.
                    If ConfigLastSeenBackup = Nothing Then Return result
                    Dim doc1 = New XmlDocument()
                    doc1.LoadXml(ConfigLastSeenBackup)
                    Dim doc2 = New XmlDocument()
                    doc2.LoadXml(ConfigLastSeen)
                    Dim PolicyheckApper As String = policyTarget.PolicyDBTableName
                    Dim backupValue As String = Nothing
                    ' The XPath is built from the policy's table name, so each policy reads its
                    ' own column element from the single Table row.
                    backupValue = doc1.SelectSingleNode(String.Format("//NewDataSet/Table/" & PolicyheckApper.ToString)).InnerText
                    Dim newValue As String = Nothing
                    newValue = doc2.SelectSingleNode(String.Format("//NewDataSet/Table/" & PolicyheckApper.ToString)).InnerText
                    If backupValue Is Nothing Then backupValue = "0"
                    If newValue Is Nothing Then newValue = "0"
                    If backupValue = "*UNDO*" And newValue = "*UNDO*" Then
                        result = oYellow
                    Else
                        If backupValue.ToString <> "0" Then
                            If newValue.ToString = backupValue.ToString And backupValue <> "*UNDO*" Or newValue.ToString = "0" Then
                                result = oGreen 'no state change between last seen and saved on the server
                            Else
                                If backupValue <> "*UNDO*" Then
                                    result = oBlue
                                End If
                            End If
                        Else
                            ' Backup "0" and new "0" give oYellow. Backup "0" and new "3" give
                            ' oBlue.
                            If newValue.ToString = "0" Then
                                result = oYellow
                            Else
                                result = oBlue
                            End If
                        End If
                    End If
                Catch ex As Exception
                    Dim sk As New SerialKeyHelpers
                    sk.PhoneErrorHome(objHost, "ucLocationScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
                    Logevent("GETPOLICYSTATE TRAPPED: " & policyTarget.PolicyDBTableName)
                    Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
                End Try
                Return result
            End If
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim sk As New SerialKeyHelpers
            sk.PhoneErrorHome(objHost, "ucLocationScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
            Return oYellow
        End Try
        ' Reached only when requestType is neither 1 nor 2.
        Return result
    End Function

    ''' <summary>
    ''' True only when UsbWallType reads exactly "2". In that case it also loads SiteKeyI into the
    ''' shared KeyI and sets BadKeyLoaded when that key comes back empty. Any exception leaves the
    ''' result False.
    ''' </summary>
    Public Function FipsEnabled() As Boolean
        Dim fips As Boolean = False
        Try
            Dim sSQL As String = ""
            sSQL = "SELECT UsbWallType FROM plugin_tw_properties;"
            Dim usbtype As String = objHost.GetSQL(sSQL)
            If usbtype = "2" Then fips = True
            If Not fips Then Logevent("Fips lookup: " & usbtype.ToString)
            If fips Then
                sSQL = "SELECT SiteKeyI FROM plugin_tw_properties;"
                KeyI = objHost.GetSQL(sSQL.ToString).ToString
                If String.IsNullOrEmpty(KeyI) Then BadKeyLoaded = True
            End If
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim sk As New SerialKeyHelpers
            sk.PhoneErrorHome(objHost, "ucLocationScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
        Return fips
    End Function
    ''' <summary>
    ''' Contains is a substring test on the raw DataSet XML text from getExceptedPolicies. A name
    ''' found anywhere in it counts, including inside a longer column name or a tag. If
    ''' ExceptedPolicies is Nothing the call throws and the catch returns False.
    ''' </summary>
    Public Function LocationHasExceptions(policyColName As String) As Boolean
        Try
            Return ExceptedPolicies.Contains(policyColName)
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim sk As New SerialKeyHelpers
            sk.PhoneErrorHome(objHost, "ucLocationScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
        Return False
    End Function
    Public Function LocationHasTempExceptions(policyColName As String) As Boolean
        Try
            ' An empty string also matches Nothing here. The "." placeholder keeps Contains from
            ' throwing before getTempExceptions has filled the field, and like
            ' LocationHasExceptions the test is a plain substring match.
            If TempExceptedPolicies = Nothing Then
                TempExceptedPolicies = "."
            End If
            Return TempExceptedPolicies.Contains(policyColName)
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim sk As New SerialKeyHelpers
            sk.PhoneErrorHome(objHost, "ucLocationScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
        Return ""
    End Function
    Public Function getTempExceptionDetails(policyColName As String) As String
        '<Table>
        '  <locationTableName>twtRegEdit</locationTableName>
        '</Table>
        Try
            Dim doc1 = New XmlDocument()
            Dim backupValue As String = Nothing
            ' If TempExceptedPolicies is empty or the "." placeholder, LoadXml throws and the
            ' catch returns "".
            doc1.LoadXml(TempExceptedPolicies)
            ' Enumerating the document yields its root, whose children are the Table rows;
            ' only a row whose locationTableName equals policyColName sets backupValue, and
            ' when several match the last one's combined text is returned.
            For Each xNode As Xml.XmlElement In doc1
                Dim xmlItems As XmlNodeList = xNode.ChildNodes
                For Each xmlItem In xmlItems
                    Dim rowName As XmlNode = CType(xmlItem, XmlNode).SelectSingleNode("locationTableName")
                    If rowName IsNot Nothing AndAlso rowName.InnerText = policyColName Then
                        ' A row's InnerText joins its child values with no separator: the table
                        ' name followed by the TimeSet, Duration and EventId texts from the query
                        ' in getTempExceptions.
                        backupValue = xmlItem.InnerText.ToString
                    End If
                Next
            Next
            ' Nothing when no row matches policyColName.
            Return backupValue
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim sk As New SerialKeyHelpers
            sk.PhoneErrorHome(objHost, "ucLocationScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
        Return ""
    End Function
    Public Function getTempExceptionTime(strNode As String, strIndex As String) As String
        Try
            ' Example: strNode "abc9:15 AM45" with strIndex "abc" becomes "9:15 AM45". Split on M
            ' gives "9:15 A" and "45", and appending "M" returns "9:15 AM". Replace removes every
            ' occurrence of strIndex, not only a leading one.
            Return strNode.Replace(strIndex, "").Split("M")(0) & "M"
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim sk As New SerialKeyHelpers
            sk.PhoneErrorHome(objHost, "ucLocationScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
        Return ""
    End Function
    Public Function getTempExceptionDelay(strNode As String, strIndex As String) As String
        Try
            ' With the same example this returns "45". With no M in the text, index 1 throws and
            ' "" comes back.
            Return strNode.Replace(strIndex, "").Split("M")(1)
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim sk As New SerialKeyHelpers
            sk.PhoneErrorHome(objHost, "ucLocationScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Enables or disables the whole group of checkboxes together, so they never end up in mixed
    ''' states from this call.
    ''' </summary>
    Private Sub ToggleRlatCheckboxes(desiredState As Boolean)
        Try
            CheckBoxExceptAdminRlat.Enabled = desiredState
            CheckBoxCMD.Enabled = desiredState
            CheckBoxCtrlPanel.Enabled = desiredState
            CheckBoxMMC.Enabled = desiredState
            CheckBoxPS.Enabled = desiredState
            CheckBoxRegEdit.Enabled = desiredState
            CheckBoxRunAs.Enabled = desiredState
            CheckBoxTaskMgr.Enabled = desiredState
            CheckBoxWinRun.Enabled = desiredState
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim sk As New SerialKeyHelpers
            sk.PhoneErrorHome(objHost, "ucLocationScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Fetches the location's values through TW_GetLocationValues and keeps the XML only when the
    ''' first table has rows. By default it decrypts the admin name so the snapshot matches what
    ''' isConfigCurrent rebuilds.
    ''' </summary>
    Private Sub getConfig(targetLocation As Integer, Optional DecryptNewName As Boolean = True)
        Try
            Dim CurrentXML As String = ""
            ' Cleared first, so a failed query leaves Nothing, which isConfigCurrent treats as
            ' current.
            ConfigLastSeen = Nothing
            Using conf As DataSet = objHost.GetDataSet(String.Format("CALL TW_GetLocationValues('" & targetLocation.ToString & "');"))
                If conf IsNot Nothing Then
                    If conf.Tables(0).Rows.Count > 0 Then
                        CurrentXML = conf.GetXml
                    End If
                End If
            End Using
            If DecryptNewName = True Then CurrentXML = DecryptPasswordInXML(CurrentXML)
            ' With no rows this stores "", since DecryptPasswordInXML returns input without the
            ' admin element unchanged.
            ConfigLastSeen = CurrentXML
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim sk As New SerialKeyHelpers
            sk.PhoneErrorHome(objHost, "ucLocationScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' True means the database still holds what ConfigLastSeen recorded, or that the check is
    ''' skipped.
    ''' </summary>
    Private Function isConfigCurrent(targetLocation As Integer) As Boolean
        Dim result As Boolean = False
        Try
            ' An empty table, a missing or empty snapshot, either suppression flag, an undo
            ' running on either policy control, or preview mode all count as current without
            ' querying.
            If ConfigLastSeen = "<NewDataSet><Table></Table></NewDataSet>" Then Return True
            If ConfigLastSeen = Nothing Then Return True
            If SupressDependencyAlerts Then Return True
            If SupressIncongruentAlerts Then Return True
            If PolicyControl31.IsInUndoProcess = True Then
                Return True
            End If
            If PolicyControl40.IsInUndoProcess = True Then
                Return True
            End If
            If ProfilePreviewMode = True Then Return True
            Dim CurrentXML As String = ""
            Using conf As DataSet = objHost.GetDataSet(String.Format("CALL TW_GetLocationValues('" & targetLocation.ToString & "');"))
                If conf IsNot Nothing Then
                    If conf.Tables(0).Rows.Count > 0 Then
                        CurrentXML = conf.GetXml
                    End If
                End If
            End Using
            ' Uses the same decryption as getConfig's default, so the comparison only lines up
            ' with a snapshot taken with DecryptNewName left True.
            CurrentXML = DecryptPasswordInXML(CurrentXML)
            'Next item takes care of error in design that adds added CDATA XML container
            ConfigLastSeen = ConfigLastSeen.Replace("<![CDATA[", "")
            ConfigLastSeen = ConfigLastSeen.Replace("]]>", "")
            ' Exact string equality: any difference, including whitespace, yields False, as does
            ' any exception above.
            If CurrentXML = ConfigLastSeen Then
                result = True
            End If
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim sk As New SerialKeyHelpers
            sk.PhoneErrorHome(objHost, "ucLocationScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
        Return result
    End Function
    Private Sub getPolicyDates()
        Try
            Dim CurrentXML As String = ""
            'Locations table has two different procs to get the two different sets of values. One value set is numbers(state) and the other are the dates
            DatesLastSeen = Nothing
            ' Uses the field mLocationID with NULL as the second argument. The field becomes ""
            ' when there are no rows and stays Nothing if the query throws.
            Using dates As DataSet = objHost.GetDataSet(String.Format("CALL TW_GetDateValues('" & mLocationID & "',NULL);"))
                If dates IsNot Nothing Then
                    If dates.Tables(0).Rows.Count > 0 Then
                        CurrentXML = dates.GetXml
                    End If
                End If
            End Using
            DatesLastSeen = CurrentXML
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim sk As New SerialKeyHelpers
            sk.PhoneErrorHome(objHost, "ucLocationScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the encoded twtLocalAdministratorNewName value in the config text with a decoded
    ''' form, leaving the rest of the XML as it was.
    ''' </summary>
    Public Function DecryptPasswordInXML(currentConfig As String) As String
        Dim UpdatedConfig As String = currentConfig
        Try
            ' Input comes back unchanged when the element is absent, self-closed empty, or holds
            ' "0".
            If currentConfig.Contains("twtLocalAdministratorNewName") = False Then Return currentConfig
            If currentConfig.Contains("<twtLocalAdministratorNewName />") Then Return currentConfig
            Dim doc1 = New XmlDocument()
            doc1.LoadXml(currentConfig)
            Dim currentAdminPassword As String = doc1.SelectSingleNode(String.Format("//NewDataSet/Table/twtLocalAdministratorNewName")).InnerText
            Dim cPass As String = currentAdminPassword
            If currentAdminPassword = "0" Then Return currentConfig
            Dim CommandPassword As String = DecodeAdminNamePassword(currentAdminPassword, True)
            ' A one-character value stays as it is in cPass. Longer values go through TW_Decrypt.
            If currentAdminPassword.Length > 1 Then
                If currentAdminPassword <> "0" Then
                    cPass = TW_Decrypt(currentAdminPassword)
                End If
            End If
            ' Replace runs over the whole XML text, so every occurrence of the encoded value is
            ' swapped for CommandPassword followed by cPass, not just the one inside the element.
            UpdatedConfig = currentConfig.Replace(currentAdminPassword, CommandPassword & cPass)
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim sk As New SerialKeyHelpers
            sk.PhoneErrorHome(objHost, "ucLocationScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
            ' On any failure the sentinel "-9999" is returned instead of the input, so
            ' isConfigCurrent will not match it against a snapshot holding real XML.
            UpdatedConfig = "-9999"
        End Try
        Return UpdatedConfig
    End Function
    ''' <summary>
    ''' Stores the whole TW_GetLocationExceptions result as XML text for LocationHasExceptions, or
    ''' "" when there are no rows.
    ''' </summary>
    Public Sub getExceptedPolicies()
        Try
            Dim CurrentXML As String = ""
            ExceptedPolicies = Nothing
            'Locations table has two different procs to get the two different sets of values. One value set is numbers(state) and the other are the dates
            Using excepts As DataSet = objHost.GetDataSet(String.Format("CALL TW_GetLocationExceptions('" & mLocationID & "');"))
                If excepts IsNot Nothing Then
                    If excepts.Tables(0).Rows.Count > 0 Then
                        CurrentXML = excepts.GetXml
                    End If
                End If
            End Using
            ExceptedPolicies = CurrentXML
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim sk As New SerialKeyHelpers
            sk.PhoneErrorHome(objHost, "ucLocationScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub
    Public Sub getTempExceptions()
        Try
            Dim CurrentXML As String = ""
            TempExceptedPolicies = Nothing
            'Locations table has two different procs to get the two different sets of values. One value set is numbers(state) and the other are the dates
            Dim sSQL As String = "SELECT locationTableName, TimeSet, Duration, EventId FROM plugin_tw_tempexempts
            INNER JOIN plugin_tw_policyIndex
            ON plugin_tw_tempexempts.PolicyIndex = plugin_tw_policyIndex.TWId
            WHERE LocationId = " & mLocationID & " AND ComputerId = 0;"
            ' Only rows with ComputerId 0 for this location are read. With no rows the field
            ' becomes "", which LocationHasTempExceptions later swaps for ".".
            Using excepts As DataSet = objHost.GetDataSet(String.Format(sSQL))
                If excepts IsNot Nothing Then
                    If excepts.Tables(0).Rows.Count > 0 Then
                        CurrentXML = excepts.GetXml
                    End If
                End If
            End Using
            TempExceptedPolicies = CurrentXML.ToString
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim sk As New SerialKeyHelpers
            sk.PhoneErrorHome(objHost, "ucLocationScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Streams TempExceptedPolicies and returns one column from the row whose name matches
    ''' tablename.
    ''' </summary>
    Private Function getTempExceptDetail(type As Integer, tablename As String) As String
        '1 = Time
        '2 = Duration
        '3 = Event
        Dim result As String = String.Empty
        Try
            Dim doc1 = New XmlDocument()
            Using reader = XmlReader.Create(New StringReader(TempExceptedPolicies.ToString))
                While reader.ReadToFollowing("locationTableName")
                    ' This is a substring match. ReadElementContentAsString moves the reader past
                    ' the name, so the next ReadToFollowing searches forward from there. Every
                    ' match overwrites result, so the last one wins, and a type outside 1 to 3
                    ' returns "".
                    If reader.ReadElementContentAsString.ToString.Contains(tablename) Then
                        If type = 1 Then
                            reader.ReadToFollowing("TimeSet")
                            result = reader.ReadElementContentAsString
                        End If
                        If type = 2 Then
                            reader.ReadToFollowing("Duration")
                            result = reader.ReadElementContentAsString
                        End If
                        If type = 3 Then
                            reader.ReadToFollowing("EventId")
                            result = reader.ReadElementContentAsString
                        End If
                    End If
                End While
            End Using
            Return result
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim sk As New SerialKeyHelpers
            sk.PhoneErrorHome(objHost, "ucLocationScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Returns "" for Nothing, and otherwise backslash-escapes backslashes and both quote kinds.
    ''' </summary>
    Private Function SqlEscape(value As String) As String
        If value Is Nothing Then Return ""
        ' Backslashes are escaped first so the ones added for quotes are not doubled. For example,
        ' a'b\c becomes a'b\\c and then a\'b\\c.
        Return value.Replace("\", "\\").Replace("'", "\'").Replace("""", "\""")
    End Function
    Private Sub saveConfig()
        Try
            ' The config goes inside double quotes and the dates inside single quotes; SqlEscape
            ' covers both quote kinds.
            objHost.GetDataSet("CALL TW_SetLocationValues(""" & SqlEscape(PolicyConfigXML) & """, " & mLocationID & ");")
            ' The date save is skipped when PolicyDatesXML is exactly an empty Table element split
            ' by a newline.
            If PolicyDatesXML <> "<Table>" & vbNewLine & "</Table>" Then
                objHost.GetDataSet("CALL TW_SetDateValues('" & SqlEscape(PolicyDatesXML) & "'," & mLocationID & ", 0);")
            End If
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim sk As New SerialKeyHelpers
            sk.PhoneErrorHome(objHost, "ucLocationScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub
    Private Sub clearProfiles()
        Try
            ' getProfileNames adds items without clearing, so this must run first or names repeat.
            ComboBox1.Items.Clear()
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim sk As New SerialKeyHelpers
            sk.PhoneErrorHome(objHost, "ucLocationScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub
    Private Sub getProfileNames()
        Try
            ' A suspended license disables the chooser and the save button and returns before
            ' querying, leaving any existing items in place.
            If LicenseSuspended Then
                ComboBox1.Enabled = False
                btnSaveProfile.Enabled = False
                Exit Sub
            End If
            Using profNames As DataSet = objHost.GetDataSet(String.Format("SELECT ProfileName FROM plugin_tw_profiles;"))
                If profNames IsNot Nothing Then
                    If profNames.Tables(0).Rows.Count > 0 Then
                        Dim CurrentProfileSet As String = profNames.GetXml.ToString
                        PostProfileNames(CurrentProfileSet)
                    End If
                End If
            End Using
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim sk As New SerialKeyHelpers
            sk.PhoneErrorHome(objHost, "ucLocationScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub
    Private Sub PostProfileNames(strProfileList As String)
        Try
            Dim doc1 = New XmlDocument()
            doc1.LoadXml(strProfileList)
            ' Enumerating the document yields its root, whose children are the Table rows. Each
            ' row's InnerText is its ProfileName.
            For Each xNode As System.Xml.XmlElement In doc1
                Dim xmlItems As XmlNodeList = xNode.ChildNodes
                For Each xmlItem In xmlItems
                    Dim strProfileName As String = xmlItem.InnerText.ToString
                    If MyProductType <> "gold" Then
                        ' Outside "gold", names starting with "TW -" are skipped, and so is any
                        ' name of four characters or fewer, because of the length test. For
                        ' example, "TW - Base" and "Lab" are skipped, while "Sales" is added.
                        If strProfileName.Length > 4 AndAlso strProfileName.Substring(0, 4) <> "TW -" Then
                            AddProfileNameToChooser(strProfileName)
                        End If
                    Else
                        AddProfileNameToChooser(strProfileName)
                    End If
                Next
            Next
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim sk As New SerialKeyHelpers
            sk.PhoneErrorHome(objHost, "ucLocationScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns False after a successful Add; the value does not signal success.
    ''' </summary>
    Private Function AddProfileNameToChooser(strProfileName As String) As Boolean
        Try
            Dim result As Boolean = False
            ComboBox1.Items.Add(strProfileName)
            Return result
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim sk As New SerialKeyHelpers
            sk.PhoneErrorHome(objHost, "ucLocationScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
        Return ""
    End Function
End Class

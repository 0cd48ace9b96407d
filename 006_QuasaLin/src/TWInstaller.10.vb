' Maintenance steps for the plugin's data in the control center database, all run through the
' host's GetSQL, SetSQL and GetDataSet calls. Query results come back either as a single string or
' as a DataSet serialized with GetXml, and are then read as XML under NewDataSet/Table.
' ModProfiles rewrites one "*|*"-delimited position of every stored profile. The other methods
' realign group agent rows, force the plugin's remote agent flag on, detect a table by name,
' remove location values left without a location, and build random alphanumeric words. Each method
' catches its own exceptions, so a failure in one step does not stop the caller.
Imports System.Management
Imports System.Reflection

Imports System.Xml
Imports LabTech.Extensions

Partial Public Class TWInstaller

#Region "Globals"

#Region "Static Values"

    ''' <summary>
    ''' Members take implicit values in declaration order, from ScriptFolder = 0 through PolicyType
    ''' = 17, so inserting a member shifts the value of every member after it.
    ''' </summary>
    Enum IdType
        ScriptFolder
        SearchFolder
        GroupFolder
        Search
        Script
        GroupScript
        Alert
        AlertTemplateLines
        GroupAgent
        Dataview
        DataviewFolder
        ReportFolder
        Report
        GroupName
        MonitorID
        PolicyIndex
        AutoJoinScript
        PolicyType

    End Enum
#End Region

#End Region

#Region "Install Globals"
    Public Shared Sub FixFiftyThreeFiftyFour(host As LabTech.Interfaces.IControlCenter)
        Try
            ' The check targets the USB Wall GUID holding DataOut 54; the updates below move 54 to
            ' the RDP row and set the USB row to 53.
            Dim sQuery As String = "SELECT * FROM groupagents WHERE dataout = '54' AND guid = 'af2812d8-3541-4d49-9c31-005efd500a0d';"
            Dim SQLFixRDP As String = "UPDATE groupagents SET DataOut = '54' WHERE GUID = 'af2812d9-3541-4d49-9c31-005efd500a0d' AND NAME = 'TW - Disable RDP Services';"
            Dim sqlFixUSB As String = "UPDATE groupagents SET DataOut = '53' WHERE GUID = 'af2812d8-3541-4d49-9c31-005efd500a0d' AND NAME = 'TW - Enable USB Wall';"

            Dim _Result As String = host.GetSQL(sQuery)
            ' A Nothing result or "-9999" is treated as no matching row, so the realignment and
            ' the delete run only when the USB row currently holds 54.
            If (_Result Is Nothing OrElse _Result = "-9999") Then
                Return
            End If

            Logevent("Running FixFiftyThreeFiftyFour")
            host.SetSQL(SQLFixRDP)
            host.SetSQL(sqlFixUSB)
            Dim delSql As String = "DELETE FROM groupagents WHERE GUID='af281300-3541-4d49-9c31-005efd500a0d';"
            ' The delete uses a third GUID, different from both rows updated above.
            host.SetSQL(delSql)

        Catch ex As Exception
            ' The exception is logged and swallowed rather than rethrown, so an installer calling
            ' these steps in sequence goes on to the next one.
            Logevent([MethodBase].GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException().ToString() + "- " + ex.Message)
        End Try
    End Sub

    Public Shared Sub EnsureRemoteAgent(host As LabTech.Interfaces.IControlCenter)
        Try
            Logevent("Ensuring Remote Agent option checked")
            Dim sQuery As String = "SELECT remoteagent FROM PLUGINS WHERE guid = '63e0cb3e-3dae-45da-818a-2dd4e501d2b7';"
            Dim sqlFixRA As String = "UPDATE PLUGINS SET remoteagent = 1 WHERE guid = '63e0cb3e-3dae-45da-818a-2dd4e501d2b7';"

            Dim _result As String = String.Empty
            _result = host.GetSQL(sQuery)

            ' An empty result means no plugin row was returned, and nothing is written; the update
            ' runs only when a row exists and its value is not already "1".
            If Not (String.IsNullOrEmpty(_result)) Then
                If (Not (_result = "1")) Then
                    host.SetSQL(sqlFixRA)
                End If
            End If
            Logevent("Complete")

        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException().ToString() + "- " + ex.Message)
        End Try
    End Sub

#End Region

#Region "Class Update"
    ''' <summary>
    ''' Expects the GetXml form of a SHOW TABLES style result, where each table name sits in a
    ''' Tables_in_labtech element, and compares names case-sensitively.
    ''' </summary>
    Private Shared Function TwTableExists(strXML As String, SearchTarget As String) As Boolean
        Dim TableExists As Boolean = False
        Try
            Dim xmlDoc As New System.Xml.XmlDocument()
            xmlDoc.LoadXml(strXML)
            Dim xDoc As XmlNodeList = xmlDoc.GetElementsByTagName("NewDataSet")
            For Each node As XmlElement In xDoc
                Dim myNodeList As XmlNodeList = node.GetElementsByTagName("Tables_in_labtech")
                For Each myNode In myNodeList
                    If myNode.InnerText = SearchTarget Then
                        TableExists = True
                        ' Exit For leaves only the inner loop, but the result is already True and
                        ' no later node can reset it.
                        Exit For
                    End If
                Next
            Next

        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException().ToString() + "- " + ex.Message)

        End Try
        ' Malformed XML is logged and reported as False, the same answer as a missing table.
        Return TableExists
    End Function


#End Region

#Region "Profile Updates"

    ''' <summary>
    ''' The type chooses which delimited position in each profile is rewritten: "Pass" uses index 1,
    ''' "RW" index 46, "USBWall" index 51, and any other type, including "Count", uses index 0.
    ''' </summary>
    Public Shared Sub ModProfiles(host As LabTech.Interfaces.IControlCenter, type As String)
        Logevent("==Starting ModProfiles==")
        Try
            Dim SplitCount As Integer = 0
            If type = "Pass" Then SplitCount = 1
            If type = "RW" Then SplitCount = 46
            If type = "USBWall" Then SplitCount = 51
            Dim sQuery As String = "SELECT controlValueId, ProfileConfig FROM plugin_tw_profiles;"
            Dim sResult As String = String.Empty
            ' When the table has no rows, sResult stays empty, LoadXml throws, and the exception
            ' handler ends the run with nothing written.
            Using dataset As DataSet = host.GetDataSet(String.Format(sQuery))
                If dataset IsNot Nothing AndAlso dataset.Tables(0).Rows.Count > 0 Then
                    sResult = dataset.GetXml()
                End If
            End Using

            Dim xmlDoc As New XmlDocument()
            xmlDoc.LoadXml(sResult)

            Dim manager = New XmlNamespaceManager(xmlDoc.NameTable)
            Dim nodes As XmlNodeList = xmlDoc.SelectNodes("/NewDataSet/Table", manager) 'root node

            For Each element As XmlElement In nodes
                If Not String.IsNullOrEmpty(element.ToString()) Then

                    Dim oChildNodes As XmlNodeList = element.ChildNodes
                    Dim ProfileName As String = String.Empty
                    Dim InnerText As String = String.Empty
                    Dim LastId As String = String.Empty

                    ' The query lists controlValueId before ProfileConfig, so in each row the id
                    ' is read and stored in LastId before the config that the update needs it for.
                    For Each item In oChildNodes
                        ProfileName = item.Name.ToString()
                        InnerText = item.innertext.ToString()
                        If ProfileName = "controlValueId" Then
                            LastId = InnerText.ToString()
                        End If
                        If ProfileName = "ProfileConfig" Then
                            Dim delim As String = "*|*"
                            If Not InnerText.Contains(delim) Then
                                ' Doesn't contain delimiter, have to get out
                                Logevent("No delimiter?")
                            Else
                                'Split apart the current profile
                                Dim ProfileArray() As String = InnerText.Split(New String() {"*|*"}, System.StringSplitOptions.None)
                                ' A profile with too few fields to hold the target index is logged
                                ' and left unchanged. For example, with "RW" it needs at least 47
                                ' fields.
                                If ProfileArray.Count <= SplitCount Then
                                    Logevent("SplitCount wrong")
                                Else
                                    'Get Old Value
                                    Dim PolicyValue As String = ProfileArray(SplitCount)
                                    ' A stored "0" is skipped for every type except "Count". For
                                    ' "Count", no case below matches, so the value written is the
                                    ' default "0".
                                    If Not type = "Count" AndAlso PolicyValue = "0" Then
                                        'If the old value is 0 - just skip it
                                        Logevent("Skipping value 0")
                                    Else
                                        'Process Policies
                                        Dim ChangedString As String = "0"
                                        Select Case type
                                            Case "Pass"
                                                Dim RV As New ucClientScreen(0, host)
                                                'See if we have the key
                                                Dim DeCryptstr As String = String.Empty
                                                ' A value shorter than two characters has no prefix
                                                ' and is passed to the decrypt as it is.
                                                Dim LookupChar As String = If(PolicyValue.Length >= 2, PolicyValue.Substring(0, 2), String.Empty)
                                                ' Only the prefixes "0:" through "3:" are kept. For
                                                ' "2:abc", LookupChar is "2:" and "abc" is
                                                ' decrypted. For "abc", LookupChar is empty and the
                                                ' whole value is decrypted.
                                                If LookupChar <> "0:" AndAlso LookupChar <> "1:" AndAlso LookupChar <> "2:" AndAlso LookupChar <> "3:" Then
                                                    'Should have LookupChar
                                                    LookupChar = String.Empty
                                                End If
                                                DeCryptstr = RV.TW_Decrypt(If(LookupChar = String.Empty, PolicyValue, PolicyValue.Replace(LookupChar, String.Empty)), True)
                                                If String.IsNullOrEmpty(DeCryptstr) Then
                                                    Logevent("Doesn't decrypt, skipping")
                                                    ' Continue For moves on to the next child node of
                                                    ' the same row, so a value that cannot be decrypted
                                                    ' leaves that profile untouched.
                                                    Continue For
                                                Else
                                                    ' The prefix found above is put back in front of the
                                                    ' re-encrypted text, so the stored format keeps its
                                                    ' prefix.
                                                    ChangedString = LookupChar & RV.TW_Encrypt(DeCryptstr.ToString(), "I")
                                                End If
                                                RV = Nothing
                                            Case "RW"
                                                ChangedString = ConvertRmCode(PolicyValue.ToString())
                                            Case "USBWall" ' Convert to cooler setting
                                                ChangedString = "2"
                                                ' Any value other than "3" becomes "2", and "3"
                                                ' becomes "4".
                                                If PolicyValue = "3" Then ChangedString = "4"
                                        End Select

                                        'Check we've got something to write
                                        If String.IsNullOrEmpty(ChangedString) OrElse String.IsNullOrEmpty(LastId) Then
                                            ' An empty LastId would produce an UPDATE with no id,
                                            ' so nothing is written for that row.
                                            Logevent("ChangedString or LastID is empty")
                                        Else
                                            'Magic happens
                                            Dim idx As Integer = 0
                                            Dim newProfileConfig As String = String.Empty
                                            For Each nstr As String In ProfileArray
                                                ' Every element is kept except an empty last one,
                                                ' which is the artifact of the trailing "*|*". For
                                                ' example, "a*|*b*|*" splits into "a", "b" and ""
                                                ' and is rebuilt as "a*|*b*|*". idx still counts the
                                                ' dropped element, so after the loop it equals
                                                ' ProfileArray.Length.
                                                If Not String.IsNullOrEmpty(nstr) OrElse idx < ProfileArray.Length - 1 OrElse idx = SplitCount Then
                                                    If idx = SplitCount Then
                                                        newProfileConfig = newProfileConfig.ToString() + ChangedString.ToString() + delim
                                                    Else
                                                        newProfileConfig = newProfileConfig.ToString() + nstr.ToString() + delim
                                                    End If
                                                End If
                                                idx = idx + 1
                                            Next

                                            If idx < NumberOfPolicyElements Then
                                                Dim missing = NumberOfPolicyElements - idx
                                                ' The loop runs from 0 to missing inclusive. For
                                                ' example, if idx is 40 and NumberOfPolicyElements
                                                ' is 45, missing is 5 and six "0*|*" fields are
                                                ' appended.
                                                For mI As Integer = 0 To missing
                                                    newProfileConfig = newProfileConfig & "0*|*"
                                                Next
                                            End If

                                            ' Backslashes are doubled and single quotes are
                                            ' doubled so the profile text survives as a SQL string
                                            ' literal. LastId is inserted unquoted as a number.
                                            Dim sUpdateSQL As String = "UPDATE plugin_tw_profiles SET ProfileConfig = '" + newProfileConfig.ToString().Replace("\", "\\").Replace("'", "''") + "' WHERE controlValueId = " + LastId.ToString() + ";"
                                            Logevent("UpdateProfileSQL: " + sUpdateSQL.ToString())
                                            host.SetSQL(sUpdateSQL.ToString())
                                            Logevent("Write done to: " + LastId.ToString())
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            Next
            Logevent("Mods complete")
        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException().ToString() + "- " + ex.Message)
        End Try
    End Sub

    Private Shared Sub CleanLocations(host As LabTech.Interfaces.IControlCenter)
        Try
            Dim sSQL As String = "SELECT plugin_tw_locationvalues.LocationId" & vbNewLine
            sSQL = sSQL & "FROM plugin_tw_locationvalues" & vbNewLine
            sSQL = sSQL & "LEFT OUTER JOIN locations" & vbNewLine
            sSQL = sSQL & "ON plugin_tw_locationvalues.LocationId = locations.LocationId" & vbNewLine
            sSQL = sSQL & "WHERE locations.LocationId IS NULL"
            ' The left outer join returns only location values whose LocationId has no matching
            ' row in locations. The date values for the same LocationId are removed alongside them
            ' in the loop below.
            Dim profileXML As String = host.GetDataSet(sSQL.ToString()).GetXml()

            Dim xmlDoc As New System.Xml.XmlDocument()
            xmlDoc.LoadXml(profileXML)

            Dim xDoc As XmlNodeList = xmlDoc.DocumentElement.SelectNodes("/NewDataSet/Table")
            For Each node As XmlNode In xDoc
                ' Each Table row holds one LocationId element, because only that column is
                ' selected.
                Dim locId As String = node.SelectSingleNode("LocationId").InnerText
                Dim delSQL As String = "DELETE FROM plugin_tw_locationvalues WHERE LocationId = " + locId.ToString() + ";"
                Dim delDateSQL As String = "DELETE FROM plugin_tw_datevalues WHERE LocationId = " + locId.ToString() + ";"
                Logevent("Removing orphaned location: " + locId.ToString())
                host.SetSQL(delSQL.ToString())
                host.SetSQL(delDateSQL.ToString())

            Next

        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException().ToString() + "- " + ex.Message)

        End Try
    End Sub

#End Region

#Region "Random Gen"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Generate a random word
    ''' </summary>
    ''' <param name="len">Interger - How long do we want this word?</param>
    ''' <returns>The string containing the word</returns>
    ''' -----------------------------------------------------------------------------
    Private Shared Function MakeWord(len As Integer) As String
        Dim Word As String = String.Empty
        Dim Letters As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789"
        ' Each character uses a new Random seeded with a value from GetRandomInt, rather than one
        ' generator for the whole word.
        Dim rand As New RandomInt32Value
        Try
            Dim letterArray As Char() = Letters.ToCharArray()
            Dim builder As New System.Text.StringBuilder()
            For i As Integer = 0 To len - 1
                Dim NewInt As Integer = rand.GetRandomInt()
                ' Next(62) returns 0 to 61, so every index falls inside the letters, digits and
                ' cases of the alphabet above.
                Dim nextRandom As Integer = New Random(NewInt).Next(letterArray.Length)
                Dim letter As Char = letterArray(nextRandom)
                builder.Append(letter)
            Next

            Word = builder.ToString()
        Catch ex As Exception
            ' Unlike the other methods, a failure here is shown in a message box instead of being
            ' logged. In that case the word returned is empty.
            MessageBox.Show([MethodBase].GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException().ToString() + "- " + ex.Message)

        End Try
        ' A len of zero or less skips the loop and returns an empty string.
        Return Word

    End Function

#End Region

#Region "Supporting Functions"



#End Region

#Region "Install"




#End Region

#Region "Created"


#End Region

#Region "Documentation Type Updates"

#End Region

#Region "Report Updates"

#End Region

#Region "DataView Updates"

#End Region


End Class

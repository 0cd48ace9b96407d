' Maintains the plugin's per-location policy data and its license reporting through the host's
' database and a licensing web service. ModLicenseUse and SetModStat both take a "mod"-prefixed,
' pipe-separated list of location ids and delete each location's rows from
' plugin_tw_locationvalues and plugin_tw_datevalues. ModLicenseUse first asks LocationHasPolicies
' whether any policy column is still set. dailyLicenseProc drives the reporting path: it counts
' licensed computers and available agent licenses, reports them, requests authorization, and
' passes a reply starting with "mod" on to SetModStat. The remaining routines reset a location's
' dated policies, rewrite stored values and alert messages in place, or log policy data. Each
' routine catches its own exceptions and writes them to Logevent.
Imports System.Security.Cryptography
Imports System.Net
Imports System.Xml
Imports System.Linq
Imports ComputerPolicyControl
Imports System.Collections.Concurrent
Imports System.ServiceProcess
Imports System.Web
Imports System.Data.SqlClient
Imports System.Web.Script.Serialization
Imports System.Security
Imports System.Security.Permissions
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Partial Public Class TWInstaller

    ''' <summary>
    ''' Stores a non-null host in the shared objHost before anything else, so later objHost calls
    ''' here and in GetPolicyStats use the latest host. With Nothing, the method logs and returns
    ''' without touching the database.
    ''' </summary>
    Public Shared Sub ModLicenseUse(strTarget As String, ByVal passedHost As LabTech.Interfaces.IControlCenter)
        Logevent("ModLicenseUse received: " & strTarget)
        If passedHost IsNot Nothing Then
            objHost = passedHost
        End If
        If passedHost Is Nothing Then
            Logevent("Attempt to ModLicenseUse without a host object - exiting.")
            Exit Sub
        End If
        Try
            ' A target without a pipe is one location: "mod12" becomes "12" once "mod" is removed.
            If strTarget.Contains("|") = False Then
                Dim strLocationId As String
                strLocationId = Replace(strTarget, "mod", String.Empty)
                Dim intLocationId As Integer
                ' The parsed integer only serves as a check. The original string is what goes into
                ' the SQL, and a non-numeric id is logged and left alone.
                If Not Integer.TryParse(strLocationId, intLocationId) Then
                    Logevent("MOD can not remove Location " & strTarget.ToString & " because it is not a valid location")
                ElseIf LocationHasPolicies(strLocationId, passedHost) = False Then
                    ' The id passed TryParse, so it contains no braces, and String.Format returns
                    ' the concatenated text unchanged.
                    objHost.SetSQL(String.Format("DELETE FROM plugin_tw_locationvalues WHERE LocationId = '" & strLocationId & "';"))
                    objHost.SetSQL(String.Format("DELETE FROM plugin_tw_datevalues WHERE LocationId = '" & strLocationId & "';"))
                    Logevent("Mod has removed locationID: " & strLocationId)
                Else
                    Logevent("MOD can not remove Location " & strTarget.ToString & " until it is no longer active")
                End If
            Else
                ' With pipes, "mod5|7|" becomes "5|7|", and RemoveEmptyEntries drops the trailing
                ' empty piece, leaving "5" and "7".
                Dim strLocationIds = Replace(strTarget, "mod", String.Empty)
                Dim LocationArray() = strLocationIds.Split(New String() {"|"}, StringSplitOptions.RemoveEmptyEntries)
                For Each strLocationID In LocationArray
                    ' Each id has its own Try, so a failure on one location is logged and the loop
                    ' continues with the next one.
                    Try
                        Logevent("Dumbfilterin'v2")
                        ' Replace already removed lowercase "mod", so this test catches leftover
                        ' tokens such as "MOD" or "Mod". Ids "-1" and "1" are skipped even though
                        ' they parse; the single-id branch above has no such exclusion.
                        If strLocationID.ToLower = "mod" Then Continue For
                        If strLocationID = "-1" Then Continue For
                        If strLocationID = "1" Then Continue For
                        Dim intLocationId As Integer
                        ' Non-numeric ids are skipped here without a log entry, unlike the
                        ' single-id branch.
                        If Not Integer.TryParse(strLocationID, intLocationId) Then Continue For
                        If LocationHasPolicies(strLocationID, passedHost) = False Then
                            objHost.SetSQL(String.Format("DELETE FROM plugin_tw_locationvalues WHERE LocationId = '" & strLocationID & "';"))
                            objHost.SetSQL(String.Format("DELETE FROM plugin_tw_datevalues WHERE LocationId = '" & strLocationID & "';"))
                            Logevent("Mod has removed locationID: " & strLocationID)
                        Else
                            Logevent("MOD can not remove Location " & strLocationID.ToString & " until it is no longer active")
                        End If

                    Catch ex As Exception
                        Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
                    End Try
                Next
            End If
            ' Logged after either branch finishes, including when no location was removed.
            Logevent("Mod SQL events complete")
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when the summed policy count for the location is anything other than the exact
    ''' string "0". An invalid id, an empty or Nothing result, or an exception leaves it False.
    ''' </summary>
    Friend Shared Function LocationHasPolicies(strLocationID As String, host As LabTech.Interfaces.IControlCenter) As Boolean
        Dim boolLocHasPolicies As Boolean = False
        Try
            Dim intLocationId As Integer
            If Not Integer.TryParse(strLocationID, intLocationId) Then
                Logevent("Location " + strLocationID + " is not a valid location id")
                Return boolLocHasPolicies
            End If

            ' Each SUM(IF(...)) adds 1 per row where that column is neither '*UNDO*' nor '0', and
            ' all the sums are added into PolicyCount. Example: one row with two columns set to
            ' '1' and the rest '0' gives 2. A NULL column makes the IF condition NULL, so it
            ' counts as 1. The numeric id is appended unquoted here, whereas the delete statements
            ' quote it.
            Dim strSql = "SELECT
(SUM(IF(twtLocalAdministratorAccountName = '*UNDO*' OR twtLocalAdministratorAccountName ='0',0,1))+ 
SUM(IF(twtLocalAdministratorNewName = '*UNDO*' OR twtLocalAdministratorNewName ='0',0,1))+ 
SUM(IF(twcDisableLocalAdministratorAccount = '*UNDO*' OR twcDisableLocalAdministratorAccount ='0',0,1))+ 
SUM(IF(twnEnableMinimumPasswordLength = '*UNDO*' OR twnEnableMinimumPasswordLength ='0',0,1))+ 
SUM(IF(twnEnableMaximumPasswordAge = '*UNDO*' OR twnEnableMaximumPasswordAge ='0',0,1))+ 
SUM(IF(twnEnableScreenSaver = '*UNDO*' OR twnEnableScreenSaver ='0',0,1))+ 
SUM(IF(twnRestrictLocalAdminTools = '*UNDO*' OR twnRestrictLocalAdminTools ='0',0,1))+ 
SUM(IF(twnEnableUAC = '*UNDO*' OR twnEnableUAC ='0',0,1))+ 
SUM(IF(twcDisableSetupAndInstall = '*UNDO*' OR twcDisableSetupAndInstall ='0',0,1))+ 
SUM(IF(twnDisableMSI = '*UNDO*' OR twnDisableMSI ='0',0,1))+ 
SUM(IF(twnDisableKeylogger = '*UNDO*' OR twnDisableKeylogger ='0',0,1))+ 
SUM(IF(twnSetLogonMsg = '*UNDO*' OR twnSetLogonMsg ='0',0,1))+ 
SUM(IF(twtLogonMsg = '*UNDO*' OR twtLogonMsg ='0',0,1))+ 
SUM(IF(twnEnableSmartScreen = '*UNDO*' OR twnEnableSmartScreen ='0',0,1))+ 
SUM(IF(twnDisableUPnP = '*UNDO*' OR twnDisableUPnP ='0',0,1))+ 
SUM(IF(twnDisableAutoPlay = '*UNDO*' OR twnDisableAutoPlay ='0',0,1))+ 
SUM(IF(twnDisableAppDataExe = '*UNDO*' OR twnDisableAppDataExe ='0',0,1))+ 
SUM(IF(twcDisableOpticalWrite = '*UNDO*' OR twcDisableOpticalWrite ='0',0,1))+ 
SUM(IF(twcDisableOpticalReadWrite = '*UNDO*' OR twcDisableOpticalReadWrite ='0',0,1))+ 
SUM(IF(twcDisableUsbWrite = '*UNDO*' OR twcDisableUsbWrite ='0',0,1))+ 
SUM(IF(twcDisableUsbReadWrite = '*UNDO*' OR twcDisableUsbReadWrite ='0',0,1))+ 
SUM(IF(twnDisableCloudStorage = '*UNDO*' OR twnDisableCloudStorage ='0',0,1))+ 
SUM(IF(twnScheduleSecureDelete = '*UNDO*' OR twnScheduleSecureDelete ='0',0,1))+ 
SUM(IF(twtSecureDeleteTime = '*UNDO*' OR twtSecureDeleteTime ='0',0,1))+ 
SUM(IF(twnUninstallBlacklist = '*UNDO*' OR twnUninstallBlacklist ='0',0,1))+ 
SUM(IF(twnEnforceComplexPw = '*UNDO*' OR twnEnforceComplexPw ='0',0,1))+ 
SUM(IF(twnBlockWebmail = '*UNDO*' OR twnBlockWebmail ='0',0,1))+ 
SUM(IF(twnBlockSocial = '*UNDO*' OR twnBlockSocial ='0',0,1))+ 
SUM(IF(twnDisableWinStore = '*UNDO*' OR twnDisableWinStore ='0',0,1))+ 
SUM(IF(twnDisableGPlay = '*UNDO*' OR twnDisableGPlay ='0',0,1))+ 
SUM(IF(twnDisableAppStore = '*UNDO*' OR twnDisableAppStore ='0',0,1))+ 
SUM(IF(twnDisableOfficeMacro = '*UNDO*' OR twnDisableOfficeMacro ='0',0,1))+ 
SUM(IF(twnDisableOleInDocs = '*UNDO*' OR twnDisableOleInDocs ='0',0,1))+ 
SUM(IF(twtEnableWksFirewall = '*UNDO*' OR twtEnableWksFirewall ='0',0,1))+ 
SUM(IF(twtEnableSvrFirewall = '*UNDO*' OR twtEnableSvrFirewall ='0',0,1))+ 
SUM(IF(twnDisableLmHash = '*UNDO*' OR twnDisableLmHash ='0',0,1))+ 
SUM(IF(twnAuditNTLM = '*UNDO*' OR twnAuditNTLM ='0',0,1))+ 
SUM(IF(twnDisableNTLMv1 = '*UNDO*' OR twnDisableNTLMv1 ='0',0,1))+ 
SUM(IF(twnDisableNetBios = '*UNDO*' OR twnDisableNetBios ='0',0,1))+ 
SUM(IF(twnDisableIPv6 = '*UNDO*' OR twnDisableIPv6 ='0',0,1))+ 
SUM(IF(twnDisableIGMP = '*UNDO*' OR twnDisableIGMP ='0',0,1))+ 
SUM(IF(twnDisableSMBv1 = '*UNDO*' OR twnDisableSMBv1 ='0',0,1))+ 
SUM(IF(twnLogLogonEvents = '*UNDO*' OR twnLogLogonEvents ='0',0,1))+ 
SUM(IF(twnEnhanceLogging = '*UNDO*' OR twnEnhanceLogging ='0',0,1))+ 
SUM(IF(twnMonitorEventLogClear = '*UNDO*' OR twnMonitorEventLogClear ='0',0,1))+ 
SUM(IF(twnAlertExcessiveLogon = '*UNDO*' OR twnAlertExcessiveLogon ='0',0,1))+ 
SUM(IF(twnRansomwareMonitor = '*UNDO*' OR twnRansomwareMonitor ='0',0,1))+ 
SUM(IF(twnAlertUnencrypted = '*UNDO*' OR twnAlertUnencrypted ='0',0,1))+ 
SUM(IF(twnEnableLogonReports = '*UNDO*' OR twnEnableLogonReports ='0',0,1))+ 
SUM(IF(twnDisableGuestAcct = '*UNDO*' OR twnDisableGuestAcct ='0',0,1))+ 
SUM(IF(twnBlockMsAccounts = '*UNDO*' OR twnBlockMsAccounts ='0',0,1))+ 
SUM(IF(twnEnableUsbWall = '*UNDO*' OR twnEnableUsbWall ='0',0,1))+ 
SUM(IF(twnDisableRdp = '*UNDO*' OR twnDisableRdp ='0',0,1))+ 
SUM(IF(twnEnableUsbWatch = '*UNDO*' OR twnEnableUsbWatch ='0',0,1))+ 
SUM(IF(twnEnableTWAPS = '*UNDO*' OR twnEnableTWAPS ='0',0,1))+ 
SUM(IF(twnClearPagefile = '*UNDO*' OR twnClearPagefile ='0',0,1))+ 
SUM(IF(twnRegistryBackup = '*UNDO*' OR twnRegistryBackup='0',0,1)))
AS PolicyCount
FROM plugin_tw_locationvalues
WHERE LocationId = " & strLocationID.ToString & ";"
            ' GetSQL returns the single PolicyCount value as text.
            Dim strResults = host.GetSQL(strSql.ToString)
            If Not String.IsNullOrEmpty(strResults) Then
                If strResults = "0" Then
                    'location has no polices
                Else
                    'Location has policies
                    boolLocHasPolicies = True
                End If
            End If
            Logevent("Location " + strLocationID.ToString + " has policies: " + boolLocHasPolicies.ToString)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
        Return boolLocHasPolicies
    End Function
    ''' <summary>
    ''' Returns the authorization reply, or Nothing if an exception is thrown before
    ''' RequestAuthorizationToInstall returns.
    ''' </summary>
    Public Shared Function dailyLicenseProc(host As LabTech.Interfaces.IControlCenter) As String
        Dim strAuthCheck As String = Nothing
        Try
            Logevent("Starting dailyLicenseProc")
            ' countLicenseUse and CountAvailableLtLicense return strings, which are converted
            ' implicitly to reportLicenseUse's Integer parameters. A non-numeric string throws
            ' here, and the Catch then skips everything after this line.
            reportLicenseUse(countLicenseUse(host), CountAvailableLtLicense(host), host)
            Dim twSerial = SerialKeyHelpers.GetTwLicenseKeyFromDb(host)
            strAuthCheck = SerialKeyHelpers.RequestAuthorizationToInstall(host, twSerial, False)
            Dim SerialKeyHelperUse As New SerialKeyHelpers
            ' The two counts are queried again rather than reused from the line above, so the post
            ' gets fresh database reads. The executing assembly's version is sent with them.
            SerialKeyHelpers.PostNumberOfLicensesUsed(host, twSerial.ToString, countLicenseUse(host), CountAvailableLtLicense(host), System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString, Nothing)

            Logevent("strAuthCheck: " & strAuthCheck)
            ' A reply shorter than three characters makes Substring throw, and a Nothing reply
            ' makes ToLower throw. Both are caught below, and the reply is still returned as it
            ' stands.
            If strAuthCheck.ToLower.Substring(0, 3) = "mod" Then
                SetModStat(host, strAuthCheck)
            End If
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
        Return strAuthCheck
    End Function
    ''' <summary>
    ''' Unlike ModLicenseUse, deletes each location's rows without consulting LocationHasPolicies.
    ''' It then sends command 1062 with "0,0" to every computer listed in that location. Example:
    ''' "mod5|7" becomes "5|7", then "5" and "7".
    ''' </summary>
    Public Shared Sub SetModStat(host As LabTech.Interfaces.IControlCenter, strAuthCheck As String)
        Try
            Logevent("SettingModStat")
            ' Split keeps empty pieces such as the one after a trailing pipe; they fail TryParse
            ' below and are skipped.
            Dim arrLocations = strAuthCheck.Replace("mod", "").Split("|"c)
            Dim intComputerId = 0
            ' A single outer Try covers the whole loop, so an exception on one location stops all
            ' later locations from being processed.
            For Each loc As String In arrLocations
                Logevent("Modding location: " & loc.ToString)
                Dim strLocationId = loc
                Dim intLocationId As Integer
                If Not Integer.TryParse(strLocationId, intLocationId) Then Continue For

                ' The id has been validated as an integer, so the {0} placeholder receives plain
                ' digits.
                Dim strSql = String.Format("DELETE FROM plugin_tw_locationvalues WHERE LocationId = '{0}';", strLocationId)
                Dim strSql1 = String.Format("DELETE FROM plugin_tw_datevalues WHERE LocationId = '{0}';", strLocationId)
                Dim strSql2 = String.Format("SELECT ComputerId FROM computers WHERE LocationID = '{0}';", strLocationId)

                host.SetSQL(strSql)
                host.SetSQL(strSql1)
                ' The DataSet is disposed after each location. A Nothing result or an empty first
                ' table sends no commands.
                Using ds As DataSet = host.GetDataSet(strSql2)
                    If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                        For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                            ' ComputerID is converted through ToString and CInt. A non-numeric
                            ' value throws and ends the run through the outer Catch.
                            intComputerId = CInt(ds.Tables(0).Rows(i).Item("ComputerID").ToString)
                            ' Queued for each computer only after its location's rows have been
                            ' deleted.
                            host.SendCommand(intComputerId, 1062, "0,0")
                        Next
                    End If
                End Using
            Next
            Logevent("Mods finished")
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the service's reply text, or "NoConnection" when the request throws. The return type
    ''' is Object, but both paths return a String.
    ''' </summary>
    Public Shared Function announceFreshInstall(ByVal host As LabTech.Interfaces.IControlCenter, ByVal TWSerial As String) As Object
        Try
            Using wc As New WebClient()
                ' The logged URL carries the literal "[serial]" rather than the key; the real
                ' request on the next line appends TWSerial directly.
                Logevent("TWLS Register Installation: " & My.Resources.TWLS_URL_Authentication & "[serial]" & "&registerInstallation=true")
                Return wc.DownloadString(My.Resources.TWLS_URL_Authentication & TWSerial & "&registerInstallation=true").ToString
            End Using
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Return "NoConnection"
        End Try
    End Function
    ''' <summary>
    ''' The value is a String despite the int prefix. It is whatever GetSQL returns for
    ''' config.DynamicClients, or "-9999" if the query throws.
    ''' </summary>
    Public Shared Function CountAvailableLtLicense(host As LabTech.Interfaces.IControlCenter) As String
        Dim intLTLicense = "-9999"
        Try
            Dim strSQL As String = "SELECT DynamicClients FROM config;"
            intLTLicense = host.GetSQL(strSQL)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Return intLTLicense
        End Try
        Return intLTLicense
    End Function
    Public Shared Function countLicenseUse(ByVal host As LabTech.Interfaces.IControlCenter) As String
        Dim intLoc As Integer = 0
        Try
            ' Counts computers in any location that has a row in plugin_tw_locationvalues. The os
            ' must start with 'Microsoft' and must not contain 'XP', 'vista' or 'embedded'.
            Dim strSql As String = "SELECT COUNT(*) FROM computers WHERE locationid IN (SELECT locationid FROM plugin_tw_locationvalues) AND os LIKE 'Microsoft%' AND os NOT LIKE '%XP%' AND os NOT LIKE '%vista%' AND os NOT LIKE '%embedded%';"
            ' CInt throws on empty or non-numeric text, so an unreadable result becomes -1 through
            ' the Catch.
            intLoc = CInt(host.GetSQL(strSql))
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            intLoc = -1
        End Try
        ' A count of -9999 is also mapped to -1, so callers see -1 as the single failure value.
        ' CDbl makes the literal a Double, and intLoc is widened for the comparison.
        If intLoc = CDbl("-9999") Then intLoc = -1
        Return CStr(intLoc)
    End Function
    ''' <summary>
    ''' Returns the service's reply. If anything throws before DownloadString completes, it returns
    ''' the empty string that webresponse started with.
    ''' </summary>
    Public Shared Function reportLicenseUse(intLicenseCount As Integer, intFullCount As Integer, host As LabTech.Interfaces.IControlCenter) As String
        Dim webresponse As String = String.Empty
        Try
            Dim twSerial = SerialKeyHelpers.GetTwLicenseKeyFromDb(host)
            Using client As New WebClient
                ' Builds the query string as serial, then &count= with the used count and &full=
                ' with the available count. For example, count 40 and full 100 end the URL with
                ' "&count=40&full=100".
                Dim RequestUri As String = My.Resources.TWLS_URL_License_Report & twSerial & "&count=" & intLicenseCount.ToString & "&full=" & intFullCount.ToString

                ' As in announceFreshInstall, the log gets "[serial]" in place of the key, while
                ' RequestUri carries the real serial.
                Logevent("TWLS Outbound: " & My.Resources.TWLS_URL_License_Report & "[serial]" & "&count=" & intLicenseCount.ToString & "&full=" & intFullCount.ToString)
                webresponse = client.DownloadString(RequestUri)
                Logevent("TWLS Inbound: " & webresponse.ToString)
            End Using
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Return webresponse.ToString
        End Try
        Return webresponse.ToString
    End Function
    ''' <summary>
    ''' Relies on the shared objHost stored earlier. If objHost is Nothing, the resulting exception
    ''' is caught and logged.
    ''' </summary>
    Public Shared Sub GetPolicyStats()
        Try
            Dim policystatsBulk As String = "SELECT * from plugin_tw_locationvalues"
            ' GetSQL returns a single string, so only that text from the SELECT * result is
            ' logged.
            Dim newconfig As String = objHost.GetSQL(String.Format(policystatsBulk))
            If newconfig IsNot Nothing Then
                Logevent("GetPolicyApplication: " & newconfig)
            End If
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' For each stored date value, resolves its policy column, deletes the date value, zeroes the
    ''' column and queues a config update to the location's computers.
    ''' </summary>
    Public Shared Sub UndoAll(host As LabTech.Interfaces.IControlCenter, mLocationId As Integer)
        Try
            Dim strTargetValues = ""
            Dim strDateValues = ""
            ' SupressDependencyAlerts is set to True and is not reset in this method, so it stays
            ' True after the method returns, including on failure.
            SupressDependencyAlerts = True
            Dim dtdatevalues As String = String.Format("CALL TW_GetDateValues('" & mLocationId & "',NULL);")
            Using dsLocationDV As DataSet = host.GetDataSet(dtdatevalues)
                If dsLocationDV IsNot Nothing Then
                    ' GetXml serializes each row as a <Table> element whose children are named
                    ' after the columns. With no rows, no XML text is produced; LoadXml below then
                    ' throws XmlException, the Catch logs it, and nothing is undone.
                    If dsLocationDV.Tables(0).Rows.Count > 0 Then strTargetValues = dsLocationDV.GetXml
                End If
            End Using
            strDateValues = strTargetValues

            Dim xmlDoc As New XmlDocument
            xmlDoc.LoadXml(strDateValues)
            Dim xmlNodeList = xmlDoc.GetElementsByTagName("Table")

            For Each xmlTable As XmlElement In xmlNodeList

                ' Empty <Table> elements are skipped. If a row has no EventTarget child, the
                ' indexer returns Nothing, InnerText throws, and the Catch ends the loop.
                If Not xmlTable.InnerText = "" Then
                    ' EventTarget holds a twid that plugin_tw_policyindex maps to a column name of
                    ' plugin_tw_locationvalues; that column name becomes backend_column.
                    Dim backend_column = host.GetSQL(String.Format("SELECT locationtablename FROM plugin_tw_policyindex WHERE twid = " & xmlTable("EventTarget").InnerText))
                    ' Builds two fragments for the stored procedures: one names the column as the
                    ' EventTarget to delete, the other sets that column to 0. For example,
                    ' twnDisableRdp gives <field name=twnDisableRdp>0</field>.
                    Dim sEventTarget = "<Table>" & vbNewLine & _
                       "    <field name=EventTarget>" & backend_column & "</field>" & vbNewLine & _
                       "</Table>"
                    Dim sDateTarget = "<Table>" & vbNewLine & _
                       "    <field name=" & backend_column & ">0</field>" & vbNewLine & _
                       "</Table>"

                    ' The delete fragment is wrapped in single quotes and the set fragment in
                    ' double quotes inside the CALL text.
                    Dim sDelete As String = String.Format("CALL TW_DeleteDateValues('" & sEventTarget & "'," & mLocationId & ",0);")
                    Dim sSet As String = String.Format("CALL TW_SetLocationValues(""" & sDateTarget & """, " & mLocationId & ");")
                    Dim SQL As String = "CALL TW_LocationConfigUpdate(1, " & mLocationId & ");"
                    ' Order per row: delete the date value, zero the column, then request
                    ' TW_LocationConfigUpdate. The config update is therefore issued once for each
                    ' date value, and the DataSet results are discarded.
                    host.GetDataSet(sDelete)
                    host.GetDataSet(sSet)
                    host.GetSQL(String.Format(SQL))
                End If
            Next
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub
    Public Shared Sub FixOneFiftySixBug(host As LabTech.Interfaces.IControlCenter)
        Try
            ' REPLACE substitutes every occurrence of the substring '156' with '1' across all
            ' rows. For example, '1561' becomes '11', while values without '156' and NULLs are
            ' unchanged.
            host.SetSQL("UPDATE plugin_tw_locationvalues SET twcDisableLocalAdministratorAccount = REPLACE(twcDisableLocalAdministratorAccount, '156', '1');")
            host.SetSQL("UPDATE plugin_tw_locationvalues SET twnBlockMsAccounts = REPLACE(twnBlockMsAccounts, '156', '1');")
            host.SetSQL("UPDATE plugin_tw_locationvalues SET twnDisableUPnP = REPLACE(twnDisableUPnP, '156', '1');")
            host.SetSQL("UPDATE plugin_tw_locationvalues SET twnDisableAutoPlay = REPLACE(twnDisableAutoPlay, '156', '1');")
            host.SetSQL("UPDATE plugin_tw_locationvalues SET twnDisableAppDataExe = REPLACE(twnDisableAppDataExe, '156', '1');")
            host.SetSQL("UPDATE plugin_tw_locationvalues SET twcDisableSetupAndInstall = REPLACE(twcDisableSetupAndInstall, '156', '1');")
            host.SetSQL("UPDATE plugin_tw_locationvalues SET twcDisableOpticalWrite = REPLACE(twcDisableOpticalWrite, '156', '1');")
            host.SetSQL("UPDATE plugin_tw_locationvalues SET twcDisableOpticalReadWrite = REPLACE(twcDisableOpticalReadWrite, '156', '1');")
            host.SetSQL("UPDATE plugin_tw_locationvalues SET twcDisableUsbWrite = REPLACE(twcDisableUsbWrite, '156', '1');")
            host.SetSQL("UPDATE plugin_tw_locationvalues SET twcDisableUsbReadWrite = REPLACE(twcDisableUsbReadWrite, '156', '1');")
            host.SetSQL("UPDATE plugin_tw_locationvalues SET twnDisableWinStore = REPLACE(twnDisableWinStore, '156', '1');")
            host.SetSQL("UPDATE plugin_tw_locationvalues SET twnDisableGPlay = REPLACE(twnDisableGPlay, '156', '1');")
            host.SetSQL("UPDATE plugin_tw_locationvalues SET twnDisableAppStore = REPLACE(twnDisableAppStore, '156', '1');")
            host.SetSQL("UPDATE plugin_tw_locationvalues SET twnDisableOfficeMacro = REPLACE(twnDisableOfficeMacro, '156', '1');")
            host.SetSQL("UPDATE plugin_tw_locationvalues SET twnDisableOleInDocs = REPLACE(twnDisableOleInDocs, '156', '1');")
            host.SetSQL("UPDATE plugin_tw_locationvalues SET twtEnableWksFirewall = REPLACE(twtEnableWksFirewall, '156', '1');")
            host.SetSQL("UPDATE plugin_tw_locationvalues SET twtEnableSvrFirewall = REPLACE(twtEnableSvrFirewall, '156', '1');")
            host.SetSQL("UPDATE plugin_tw_locationvalues SET twnDisableLmHash = REPLACE(twnDisableLmHash, '156', '1');")
            host.SetSQL("UPDATE plugin_tw_locationvalues SET twnDisableNTLMv1 = REPLACE(twnDisableNTLMv1, '156', '1');")
            host.SetSQL("UPDATE plugin_tw_locationvalues SET twnDisableNetBios = REPLACE(twnDisableNetBios, '156', '1');")
            host.SetSQL("UPDATE plugin_tw_locationvalues SET twnDisableIPv6 = REPLACE(twnDisableIPv6, '156', '1');")
            host.SetSQL("UPDATE plugin_tw_locationvalues SET twnDisableIGMP = REPLACE(twnDisableIGMP, '156', '1');")
            host.SetSQL("UPDATE plugin_tw_locationvalues SET twnDisableSMBv1 = REPLACE(twnDisableSMBv1, '156', '1');")
            ' Each UPDATE runs on its own. If one throws, the remaining columns are skipped and
            ' the error is logged instead of this message.
            Logevent("FixOneFiftySixBug is complete")
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' MaintCode 0 runs all five updates and 1 to 4 each rewrite one message. Any other value
    ''' matches no Case and changes nothing.
    ''' </summary>
    Public Shared Sub ImproveTicketMessages(host As LabTech.Interfaces.IControlCenter, Optional ByVal MaintCode As Integer = 0)
        Try
            ' REPLACE rewrites only the exact old message text, on every row whose GUID ends with
            ' the shared suffix; rows with different text are left as they are. The four
            ' statements below overwrite AlertMessage outright on one GUID each.
            Dim TicketPatchGroups = "UPDATE groupagents SET AlertMessage = REPLACE(AlertMessage, '%NAME% on %CLIENTNAME%\%COMPUTERNAME% at %LOCATIONNAME% reports %RESULT%.!!!%NAME% on %CLIENTNAME%\%COMPUTERNAME% at %LOCATIONNAME% reports %RESULT%.', '%NAME% FAILED for %CLIENTNAME%\%LOCATIONNAME%\%COMPUTERNAME%~~~%NAME% on %CLIENTNAME%\%COMPUTERNAME% at %LOCATIONNAME% reports %RESULT%.!!!%NAME% FAILED for %CLIENTNAME%\%LOCATIONNAME%\%COMPUTERNAME%~~~%NAME% on %CLIENTNAME%\%COMPUTERNAME% at %LOCATIONNAME% reports %RESULT%.') WHERE GUID LIKE '%3541-4d49-9c31-005efd500a0d';"
            Dim MELCmessage As String = "UPDATE groupagents SET AlertMessage = '%NAME% %STATUS% on %CLIENTNAME%\%LOCATIONNAME%\%COMPUTERNAME%~~~%RESULT%' WHERE Guid = 'af281404-3541-4d49-9c31-005efd500a0d';"
            Dim AELFmessage As String = "UPDATE groupagents SET AlertMessage = '%NAME% %STATUS% on %CLIENTNAME%\%LOCATIONNAME%\%COMPUTERNAME%~~~Computer %computerid% has exceeded the failed logon threshold with %RESULT%' WHERE Guid = 'af281405-3541-4d49-9c31-005efd500a0d';"
            Dim DERAmessage As String = "UPDATE groupagents SET AlertMessage = '%NAME% %STATUS% on %CLIENTNAME%\%LOCATIONNAME%\%COMPUTERNAME%~~~%RESULT%' WHERE Guid = 'af2813c6-3541-4d49-9c31-005efd500a0d';"
            Dim EURLmessage As String = "UPDATE groupagents SET AlertMessage = '%NAME% %STATUS% on %CLIENTNAME%\%LOCATIONNAME%\%COMPUTERNAME%~~~%RESULT%' WHERE Guid = 'af281402-3541-4d49-9c31-005efd500a0d';"

            ' None of these statements contain braces, so String.Format returns each one
            ' unchanged.
            Select Case MaintCode
                Case 0
                    host.SetSQL(String.Format(TicketPatchGroups))
                    host.SetSQL(String.Format(MELCmessage))
                    host.SetSQL(String.Format(AELFmessage))
                    host.SetSQL(String.Format(DERAmessage))
                    host.SetSQL(String.Format(EURLmessage))
                    Logevent("ImproveTicketMessages is complete")
                Case 1
                    host.SetSQL(String.Format(AELFmessage))
                    Logevent("Completed ticket maintainance on AELF")
                Case 2
                    host.SetSQL(String.Format(MELCmessage))
                    Logevent("Completed ticket maintainance on MELC")
                Case 3
                    host.SetSQL(String.Format(DERAmessage))
                    Logevent("Completed ticket maintainance on DERA")
                Case 4
                    host.SetSQL(String.Format(EURLmessage))
                    Logevent("Completed ticket maintainance on EURL")
            End Select

        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub
End Class

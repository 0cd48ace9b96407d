' Creates and removes the plugin's objects in the host's database by building SQL text and passing
' it to host.SetSQL. InitializeFolders runs the setup steps in a fixed order. The search and group
' steps only run when their folder is not found, while the report folder and report rows are
' inserted on every call. RemoveRecordFromTable maps an IdType to a table and key column and
' deletes one record by GUID or by Name. Values put into quoted SQL literals are escaped by
' doubling backslashes and single quotes; most steps log and swallow their own exceptions.
Imports LabTech.Interfaces
Imports ThirdWallLib.Logging
Imports ComputerPolicyControl
Imports System.Web.Script.Serialization
Imports System.Runtime.CompilerServices
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Reflection
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports ThirdWallLib
Imports System.ServiceProcess
Imports Keys = System.Web.UI.WebControls.Keys
Imports System.Security
Imports System.Web.UI.WebControls
Imports System.Web


Partial Public Class TWInstaller


    
    ''' <summary>
    ''' Removes a record from the specified table
    ''' </summary>
    ''' <param name="IdType">The type of lookup</param>
    ''' <param name="guid">The guid of the record</param>
    ''' <param name="host">The LabTech host</param>
    ''' <param name="strName">Optional name for records that represent objects instead of LT items.</param>
    Friend Shared Sub RemoveRecordFromTable(ByVal IdType As IdType, ByVal guid As String, ByVal host As IControlCenter, Optional strName As String = Nothing)
        Try

            ' The Select chooses both names. For example, IdType.Script gives lt_scripts keyed by
            ' ScriptGuid, and IdType.GroupScript gives groupscripts keyed by GroupScriptGuid. Any
            ' IdType not listed falls to Case Else, so the delete runs against mastergroups by
            ' GUID.
            Dim tablename As String
            Dim guidname As String
            Select Case IdType
                Case IdType.Alert
                    tablename = "alerttemplate"
                    guidname = "GUID"
                Case IdType.GroupFolder
                    tablename = "mastergroups"
                    guidname = "GUID"

                Case IdType.SearchFolder
                    tablename = "searchfolders"
                    guidname = "GUID"

                Case IdType.Search
                    tablename = "sensorchecks"
                    guidname = "GUID"

                Case IdType.GroupAgent
                    tablename = "groupagents"
                    guidname = "GUID"
                Case IdType.DataviewFolder
                    tablename = "dataviewfolders"
                    guidname = "GUID"
                Case IdType.Dataview
                    tablename = "dataviews"
                    guidname = "GUID"
                Case IdType.ReportFolder
                    tablename = "reportfolders"
                    guidname = "GUID"
                Case IdType.Report
                    tablename = "reports"
                    guidname = "GUID"
                Case IdType.Script
                    tablename = "lt_scripts"
                    guidname = "ScriptGuid"
                Case IdType.ScriptFolder
                    tablename = "scriptfolders"
                    guidname = "GUID"
                Case IdType.GroupScript
                    tablename = "groupscripts"
                    guidname = "GroupScriptGuid"

                Case Else : tablename = "mastergroups"

                    guidname = "GUID"
            End Select
            ' Doubling backslashes and single quotes keeps the value inside its quoted literal, so
            ' O'Brien\x is sent as O''Brien\\x. A Nothing guid is left alone, and String.Format
            ' writes it as an empty value.
            If guid IsNot Nothing Then
                guid = guid.Replace("\", "\\").Replace("'", "''")
            End If
            Try
                ' The logged statement is always the GUID form, even when the delete below goes by
                ' Name.
                Logevent("RemoveRecordFromTable SQL: " & String.Format("DELETE FROM {0} WHERE {1} = '{2}';",
                          tablename,
                         guidname, guid
                         ))
                ' VB compares a String with Nothing as the empty string, so an empty strName takes
                ' the GUID path. Any other strName deletes by that Name and ignores
                ' guid.
                If strName <> Nothing Then
                    ' The name is escaped the same way as guid. Every row in the table with that
                    ' Name is deleted, not just one.
                    host.SetSQL(String.Format("DELETE FROM {0} WHERE `Name` = '{1}';",
                            tablename, strName.Replace("\", "\\").Replace("'", "''")
                           ))

                Else
                    host.SetSQL(String.Format("DELETE FROM {0} WHERE {1} = '{2}';",
                           tablename,
                          guidname, guid
                          ))

                End If
            Catch ex As Exception
                ' Errors from SetSQL are logged here and not rethrown, so callers cannot tell
                ' whether the delete happened.
                Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            End Try
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub


#Region "Initialization routines"

    ''' <summary>
    ''' The steps run in this order: searches, groups, dataview, reports, then user classes. Only an
    ''' exception that a step does not catch itself reaches this handler. That stops the remaining
    ''' steps, and InitializeUserGroup has no handler of its own.
    ''' </summary>
    Public Shared Sub InitializeFolders(ByVal host As IControlCenter)
        Try
            Logevent("Starting InitializeSearches")
            InitializeSearches(host)
            Logevent("Starting InitializeGroups")
            InitializeGroups(host)
            Logevent("Starting BuildDataview")
            BuildDataview(host)

            Logevent("Starting InitializeReports")
            InitializeReports(host)
            Logevent("Starting InitializeUserGroup")
            InitializeUserGroup(host)
            
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try

    End Sub

    Public Shared Sub DeleteEvents(ByVal host As IControlCenter)
        ' In LIKE, an underscore matches any single character. So this pattern matches every event
        ' in the labtech schema whose name has TW, any character, TIMED and any character at its
        ' start, not only the literal TW_TIMED_ prefix.
        host.SetSQL("DELETE FROM mysql.event WHERE db = 'labtech' AND NAME LIKE 'TW_TIMED_%';")
        ' The UPDATE has no WHERE clause, so every groupagents row is changed. Each occurrence of
        ' _9 in What becomes 9; for example, abc_9x becomes abc9x.
        host.SetSQL("UPDATE groupagents Set `What` = REPLACE(what, '_9', '9');")
    End Sub

    Private Shared Sub InitializeUserGroup(ByVal host As IControlCenter)
        Logevent("InitializeUserGroup running")
        ' String.Format with no arguments returns its text unchanged only if the text has no
        ' braces. A {0}-style token inside these statements would throw FormatException.
        host.SetSQL(String.Format(DBObjectInstaller.CreateTWAdminUserClass.ToString))
        host.SetSQL(String.Format(DBObjectInstaller.CreateTWRestrictedUserClass.ToString))
        host.SetSQL(String.Format(DBObjectInstaller.CreateTWTwapsPwAccessUserClass.ToString))
        ' INSERT IGNORE turns a row that collides with an existing key into a skipped row instead
        ' of an error, so repeat runs do not fail on these fixed ids (1062 to 1064).
        host.SetSQL(String.Format("INSERT IGNORE INTO remotecommands VALUES(1062, 'Third Wall Command', 'Third Wall Policy Commands', 1);"))
        host.SetSQL(String.Format("INSERT IGNORE INTO remotecommands VALUES(1063, 'Third Wall TWAPS Backup', 'Third Wall Policy Commands', 1);"))
        host.SetSQL(String.Format("INSERT IGNORE INTO remotecommands VALUES(1064, 'Third Wall AppData Audit', 'Scans the remote for any exe files in appdata and localappdata', 1);"))

    End Sub

    ''' <summary>
    ''' Initializes the searches for both links and taskings
    ''' </summary>
    ''' <param name="host">The LabTech host</param>
    Friend Shared Sub InitializeSearches(ByVal host As IControlCenter)
        Try

            ' When the search folder already exists, nothing here runs. Searches are neither
            ' created nor updated on later runs.
            If Not FolderExists(IdType.SearchFolder, host) Then
                CreateSearchFolder(host)
                CreateSearches(host)
            End If

        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Initializes the Master groups, links, and taskings for the plugin.
    ''' </summary>
    ''' <param name="host">The LabTech host</param>
    Friend Shared Sub InitializeGroups(ByVal host As IControlCenter)
        'Handle management group, then subgroups, then software deployment groups
        Try
            If Not FolderExists(IdType.GroupFolder, host) Then
                CreateGroupFolder(host)
                ' The id is looked up by the plugin GUID that CreateGroupFolder stores. If the
                ' lookup yields Nothing (0 for a numeric id), the method exits before any
                ' subgroups are made, leaving the folder behind.
                ThirdWallTopGroupId = GetId(IdType.GroupFolder, My.Resources.ThirdWall_Plugin_GUID_, host)
                If ThirdWallTopGroupId = Nothing Then
                    Exit Sub
                End If

                ' Subgroups and delivery groups are created before GetThirdWallObjectVars and
                ' AssignMonitorsToGroups run, in that order.
                CreateSubGroups(host)
                CreateDeliveryGroups(host)
                GetThirdWallObjectVars(host)
                AssignMonitorsToGroups(host)
            End If
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Creates the reports and report folder for the plugin in the Control Center
    ''' </summary>
    ''' <param name="host">The LabTech host</param>
    ''' <remarks>Creates the two reports supported by the plugin in the reports section of the Control Center</remarks>
    Friend Shared Sub InitializeReports(ByVal host As IControlCenter)
        Try


            ' There is no existence check, so each call to InitializeReports issues this insert
            ' again. Whether duplicates arise depends on the table's keys.
            CreateReportFolder(host)

            ' The folder id is found through the same plugin GUID that CreateReportFolder writes.
            ' If the lookup gives Nothing, the method stops before any report rows are inserted.
            Dim TWMasterFolderID = GetId(IdType.ReportFolder, My.Resources.ThirdWall_Plugin_GUID_, host)
            If TWMasterFolderID = Nothing Then
                Logevent("Error in getting Third Wall report ID")
                Exit Sub
            End If
            ' Each report row is linked to the folder id found above and carries its own GUID
            ' resource.
            CreateReportLink(host, "ThirdWall_Client_Audit_Report", TWMasterFolderID, My.Resources.GUID_Report_Client_Audit)
            CreateReportLink(host, "ThirdWall_Logon_Report", TWMasterFolderID, My.Resources.GUID_Report_Logon_Audit)

        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Create the report folder for the Third Wall
    ''' </summary>
    ''' <param name="host">The LabTech host</param>
    Public Shared Sub CreateReportFolder(ByVal host As IControlCenter)
        Try
            ' The folder is named Third Wall and keyed by the plugin GUID resource.
            ' InitializeReports looks up this GUID to find the new folder's id.
            host.SetSQL(
                String.Format(
                    "INSERT INTO   labtech.reportfolders   (    `Name`   ,`GUID`   ) VALUES   (    'Third Wall'   ,'" & My.Resources.ThirdWall_Plugin_GUID_ & "'   );"
                    ))
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Generalized function to create report links
    ''' </summary>
    ''' <param name="host">The LabTech host to run the SQL commands on</param>
    ''' <param name="ReportName">The name of the report</param>
    ''' <param name="MasterReportFolderID">The folder id of the Third Wall report folder in LabTech</param>
    ''' <param name="TWGuid">The guid of the report</param>
    Public Shared Sub CreateReportLink(ByVal host As IControlCenter, ByVal ReportName As String, ByVal MasterReportFolderID As Integer, ByVal TWGuid As String)
        Try
            If ReportName IsNot Nothing Then
                ReportName = ReportName.Replace("\", "\\").Replace("'", "''")
            End If
            If TWGuid IsNot Nothing Then
                TWGuid = TWGuid.Replace("\", "\\").Replace("'", "''")
            End If
            ' The folder id is written as a quoted string, and SearchID is fixed at 0. For
            ' example, the name ThirdWall_Logon_Report with folder 12 becomes
            ' values('ThirdWall_Logon_Report', '12', '0', followed by the quoted GUID. A Nothing
            ' name or GUID is concatenated as an empty value.
            Dim reportQuery As String =
                    String.Format(
                        "INSERT INTO labtech.reports(`Name`,`FolderID`, `SearchID`,`GUID`) values('" & ReportName & "', '" & MasterReportFolderID.ToString & "', '0', '" & TWGuid & "');")
            host.SetSQL(reportQuery)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try

    End Sub


#End Region

End Class

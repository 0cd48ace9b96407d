' Checks for, looks up, backs up and cleans the plugin's records in the host database by building
' SQL text and sending it through IControlCenter's GetDataSet and SetSQL (or through objHost in
' the ById helpers). Existence checks read a Count(*) and treat exactly one row as a match. GetId
' maps an IdType to a table, id column and search column, and Validate_Group_SearchMonitor_Setup
' uses it to line up each GUID resource's search, group AutoJoinScript and groupagents monitor.
' RunBackup copies each table in a fixed list to a "_back" twin and RunRestore copies it back, so
' restore depends on a backup having been taken first. Almost every method catches its own
' exceptions, logs them through Globals.Logevent and returns a default instead of throwing.
Imports System.Xml
Imports LabTech.Interfaces
Imports Microsoft.Win32
Imports System.IO
Imports System.Reflection
Imports System.Globalization
Imports System.Collections

Partial Public Class TWInstaller

    ''' <summary>
    ''' Returns True only when exactly one plugin_tw_LocationValues row has this LocationId, and
    ''' False on any exception.
    ''' </summary>
    Public Shared Function LocationRecordExistsInTable(id As Integer) As Boolean
        Try
            ' The result is whatever RecordExistsInLabTechTableById returns, and that method runs
            ' on objHost, not on a host passed in.
            LocationRecordExistsInTable = RecordExistsInLabTechTableById(
                tableName:="plugin_tw_LocationValues",
                idColumnName:="LocationId",
                id:=id
            )
        Catch ex As Exception
            Globals.Logevent(MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            LocationRecordExistsInTable = False
        End Try
    End Function

    ''' <summary>
    ''' Checks whether the plugin's own folder GUID (the ThirdWall_Plugin_GUID_ resource) is present
    ''' in the folder table that matches folderType.
    ''' </summary>
    Public Shared Function FolderExists(folderType As IdType, host As IControlCenter) As Boolean
        Try
            Dim tableName As String
            ' Only the three folder kinds choose a table; any other IdType falls back to
            ' mastergroups, so a call with IdType.Script still checks group folders.
            Select Case folderType
                Case IdType.GroupFolder
                    tableName = "mastergroups"
                Case IdType.ScriptFolder
                    tableName = "scriptfolders"
                Case IdType.SearchFolder
                    tableName = "searchfolders"
                Case Else
                    tableName = "mastergroups"
            End Select
            FolderExists =
                RecordExistsInLabTechTableByGuid(
                    tableName:=tableName,
                    guid:=My.Resources.ThirdWall_Plugin_GUID_,
                    host:=host
                )
        Catch ex As Exception
            Globals.Logevent(MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            FolderExists = False
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the count of matching rows is exactly 1, so zero matches and two or
    ''' more duplicates both give False.
    ''' </summary>
    Public Shared Function RecordExistsInLabTechTableById(tableName As String, idColumnName As String, id As Integer) As Boolean
        ' recordExists stays False unless a count of 1 is read, and an exception leaves the
        ' function's return value at its default of False.
        Dim recordExists As Boolean = False
        Dim recordCount As Integer
        Try

            ' The query text is built from the arguments as given, so tableName and idColumnName
            ' must be real identifiers. For example, ("plugin_tw_LocationValues", "LocationId", 7)
            ' gives "select Count(*) as recordCount from plugin_tw_LocationValues where LocationId
            ' = 7;".
            Using ds As DataSet = objHost.GetDataSet(String.Format("select Count(*) as recordCount from {0} where {1} = {2};", tableName, idColumnName, id))
                If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                    ' Count(*) always returns one row. Its value is turned into its string form
                    ' and then into an Integer, so a count of 1 sets recordCount to 1.
                    recordCount = CType(CType(ds.Tables(0).Rows(0)("recordCount"), String), Integer)
                Else
                    'No records
                End If
            End Using
            If recordCount = 1 Then
                recordExists = True
            Else
                'No record matches id
            End If
            RecordExistsInLabTechTableById = recordExists
        Catch ex As Exception
            Globals.Logevent(MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Does the same exact-one-match count as the ById version, but matches on the GUID column and
    ''' runs on the host that is passed in.
    ''' </summary>
    Public Shared Function RecordExistsInLabTechTableByGuid(tableName As String, guid As String, host As IControlCenter) As Boolean
        Dim recordExists As Boolean = False
        Dim recordCount As Integer
        Try
            Using ds As DataSet = host.GetDataSet(
                    String.Format("SELECT Count(*) AS recordCount from {0} WHERE GUID = '{1}';", tableName, guid)
                )
                If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                    recordCount = CType(CType(ds.Tables(0).Rows(0)("recordCount"), String), Integer)
                Else
                    'No records
                End If
            End Using
            If recordCount = 1 Then
                recordExists = True
            Else
                'No record matches guid
            End If
        Catch ex As Exception
            Globals.Logevent(MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
        ' Returns False when the count is 0, when it is greater than 1, or when the query fails.
        Return recordExists
    End Function

    ''' <summary>
    ''' Inserts a row that sets only the id column, so every other column of the new row takes its
    ''' table default. It runs on objHost, and any database error is logged rather than raised.
    ''' </summary>
    Public Shared Sub CreateRecordInLabTechTableById(tableName As String, idColumnName As String, id As Integer)
        Try
            objHost.SetSQL(String.Format("INSERT INTO {0} ({1}) VALUES ({2});", tableName, idColumnName, id))
        Catch ex As Exception
            Globals.Logevent(MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the DataSet XML listing the live plugin_tw_ tables, or an empty string when none are
    ''' found or the query fails.
    ''' </summary>
    Public Shared Function BriteRenTablesExists(host As IControlCenter) As String

        BriteRenTablesExists = String.Empty
        ' The second LIKE leaves out the "_back" copies made by BackupTWData, so only the working
        ' tables are reported.
        Dim sql As String = "SHOW TABLES FROM labtech WHERE `Tables_in_labtech` LIKE 'plugin_tw_%' AND `Tables_in_labtech` NOT LIKE 'plugin_tw_%_back';"

        Try
            Using ds As DataSet = host.GetDataSet(sql)
                If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                    BriteRenTablesExists = ds.GetXml()
                Else
                    'No records
                End If
            End Using

        Catch ex As Exception
            Globals.Logevent(MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Pass an IdType and requested object's guid to this function and it'll come back with a record id or 0.
    ''' </summary>
    Public Shared Function GetId(idType As IdType, guid As String, host As IControlCenter) As Integer
        ' A result of 0 means "not found". Both an empty result and a failed query end here.
        GetId = 0
        Dim tableName, columnName, searchColumn As String

        ' Each case names the table, the column to return, and the column compared with the guid
        ' argument. For example, IdType.Script gives "SELECT scriptID FROM lt_scripts WHERE
        ' ScriptGuid = 'g';".
        Select Case idType
            Case IdType.GroupFolder
                tableName = "mastergroups"
                columnName = "GroupID"
                searchColumn = "GUID"
            Case IdType.ScriptFolder
                tableName = "scriptfolders"
                columnName = "FolderId"
                searchColumn = "GUID"
            Case IdType.SearchFolder
                tableName = "searchfolders"
                columnName = "FolderId"
                searchColumn = "GUID"
            Case IdType.Search
                tableName = "sensorchecks"
                columnName = "Sensid"
                searchColumn = "GUID"
            Case IdType.Script
                tableName = "lt_scripts"
                columnName = "scriptID"
                searchColumn = "ScriptGuid"
            Case IdType.Alert
                tableName = "alerttemplate"
                columnName = "AlertActionID"
                searchColumn = "GUID"
            Case IdType.Dataview
                tableName = "dataviews"
                columnName = "DataViewID"
                searchColumn = "GUID"
            Case IdType.DataviewFolder
                tableName = "dataviewfolders"
                columnName = "FolderID"
                searchColumn = "GUID"
            Case IdType.ReportFolder
                tableName = "reportfolders"
                columnName = "FolderID"
                searchColumn = "GUID"
            ' For GroupName the guid argument is compared with the Name column, so callers pass a
            ' group name here instead of a GUID.
            Case IdType.GroupName
                tableName = "mastergroups"
                columnName = "GroupID"
                searchColumn = "Name"
            ' For MonitorID the value returned is the GroupID stored on the groupagents row, which
            ' is the group the monitor is attached to. Validate_Group_SearchMonitor_Setup compares
            ' this value with the group's own id.
            Case IdType.MonitorID
                tableName = "groupagents"
                columnName = "GroupID"
                searchColumn = "GUID"
            Case IdType.PolicyIndex
                tableName = "plugin_tw_policyindex"
                columnName = "TWId"
                searchColumn = "GUID"
            ' For AutoJoinScript the value returned is the script id set on the group row, and 0
            ' is returned when no group has this GUID.
            Case IdType.AutoJoinScript
                tableName = "mastergroups"
                columnName = "AutoJoinScript"
                searchColumn = "GUID"
            Case IdType.PolicyType
                ' when using the policy type option this searches for the type of monitor and returns its type id number
                tableName = "plugin_tw_policyindex"
                columnName = "policyTypeID"
                searchColumn = "GUID"
            ' Any IdType not listed above looks up a group id by GUID.
            Case Else
                tableName = "mastergroups"
                columnName = "GroupID"
                searchColumn = "GUID"
        End Select

        Try
            Using ds As DataSet = host.GetDataSet(
                String.Format("SELECT {0} FROM {1} WHERE {2} = '{3}';", columnName, tableName, searchColumn, guid))
                If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                    ' Only the first matching row is used. A database NULL in that column makes
                    ' CType throw, and the catch below then returns 0.
                    GetId = CType(ds.Tables(0).Rows(0).Item(columnName), Integer)
                Else
                    'No records
                End If
            End Using

        Catch ex As Exception
            Globals.Logevent(MethodInfo.GetCurrentMethod().ToString & "When looking up " & guid & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            GetId = 0
        End Try

    End Function

    ''' <summary>
    ''' Reads one column of plugin_tw_properties and returns it escaped for use inside a quoted SQL
    ''' string. On failure it returns Nothing, not an empty string.
    ''' </summary>
    Private Shared Function GetTwProperty(strColumnName As String, host As IControlCenter, Optional GetZeroOne As Boolean = False) As String
        GetTwProperty = String.Empty
        Try
            Dim sql As String
            ' The column name is placed into the query as written, in three places.
            sql = "SELECT DISTINCT " + strColumnName.ToString() + " FROM plugin_tw_properties WHERE " + strColumnName.ToString() + " IS NOT NULL ORDER BY " + strColumnName.ToString() + " ASC;"
            If GetZeroOne = True Then
                ' With GetZeroOne the query keeps only non-zero values instead of only non-NULL
                ' ones, and the column is read as an Integer below.
                sql = "SELECT DISTINCT " + strColumnName.ToString() + " FROM plugin_tw_properties WHERE " + strColumnName.ToString() + " != 0 ORDER BY " + strColumnName.ToString() + " ASC;"
            End If

            Using ds As DataSet = host.GetDataSet(String.Format(sql.ToString()))
                If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then

                    ' Each row overwrites the result, so with several distinct values the last one
                    ' in ascending order is returned. For example, values 1 and 5 give "5".
                    For Each row As DataRow In ds.Tables(0).Rows

                        If GetZeroOne = False Then
                            GetTwProperty = row.Field(Of String)(strColumnName)

                        End If

                        If GetZeroOne = True Then
                            GetTwProperty = row.Field(Of Integer)(strColumnName).ToString()
                        End If

                        'parses backslashes for file paths
                        If GetTwProperty.Contains("\") Then
                            ' Each backslash is doubled, so C:\Temp becomes C:\\Temp. This lets
                            ' the value be embedded in later SQL string literals without losing
                            ' the backslashes.
                            GetTwProperty = GetTwProperty.Replace("\", "\\")
                        End If

                        ' parses single quotes
                        If GetTwProperty.Contains("'") Then
                            ' This step runs after backslash doubling, so the backslash added
                            ' before each quote is not doubled again. O'Brien becomes O\'Brien.
                            GetTwProperty = GetTwProperty.Replace("'", "\'")
                        End If

                        Globals.Logevent("GetTwProperty lookup of " & strColumnName.ToString() & " found: " & GetTwProperty.ToString())

                    Next
                Else
                    'No records
                End If
            End Using

        Catch ex As Exception
            Globals.Logevent(MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            GetTwProperty = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs a caller-built DDL statement. Because the text passes through String.Format with no
    ''' arguments, it must not contain unescaped braces.
    ''' </summary>
    Private Shared Sub CreateDatabaseObject(strObjectBuilder As String, host As IControlCenter)
        ' This runs an SQL to create the tables

        Try
            host.SetSQL(String.Format(strObjectBuilder))
        Catch ex As Exception
            Globals.Logevent(MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' DROP TABLE IF EXISTS makes this a no-op for a table that is already gone. Errors are logged,
    ''' not raised.
    ''' </summary>
    Private Shared Sub DropTable(tableName As String, host As IControlCenter)

        Try
            Globals.Logevent("DropTable SQL: " + String.Format("DROP TABLE IF EXISTS {0};", tableName))
            host.SetSQL(String.Format("DROP TABLE IF EXISTS {0};", tableName))
        Catch ex As Exception
            Globals.Logevent(MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' DROP PROCEDURE IF EXISTS likewise does nothing for a missing procedure. The SQL is logged
    ''' before it runs.
    ''' </summary>
    Private Shared Sub DropProcedure(procedureName As String, host As IControlCenter)

        Try
            Globals.Logevent("DropProcedure SQL: " + String.Format("DROP PROCEDURE IF EXISTS {0};", procedureName))
            host.SetSQL(String.Format("DROP PROCEDURE IF EXISTS {0};", procedureName))
        Catch ex As Exception
            Globals.Logevent(MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the DataSet XML of stored routine names beginning with TW_, or Nothing when there
    ''' are none or the query fails.
    ''' </summary>
    Public Shared Function BriteRenStoredProcedureExist(host As IControlCenter) As String
        'This function is designed to find the existing procedures on the server to compare versions

        Dim sqlStoredProcedureCheck As String
        BriteRenStoredProcedureExist = Nothing
        sqlStoredProcedureCheck = "SELECT " +
            "SPECIFIC_NAME " +
            "FROM INFORMATION_SCHEMA.ROUTINES " +
            "WHERE SPECIFIC_NAME LIKE 'TW_%'"

        ' The query text is a fixed non-empty string, so this log line is always written.
        If Not sqlStoredProcedureCheck = Nothing Then Globals.Logevent("sqlStoredProcedureCheck: " & sqlStoredProcedureCheck)

        Try
            'Looks up stored procedures
            Dim retrievedTWProceduresXml As String = Nothing
            Using ds As DataSet = host.GetDataSet(String.Format(sqlStoredProcedureCheck))
                If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                    retrievedTWProceduresXml = ds.GetXml()
                Else
                    'No records
                End If
            End Using

            BriteRenStoredProcedureExist = retrievedTWProceduresXml
        Catch ex As Exception
            Globals.Logevent(MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns the XML of TW_ routine names together with their comments, sorted by name, or
    ''' Nothing when none exist or the query fails.
    ''' </summary>
    Public Shared Function BriteRenProceduresAreCurrent(host As IControlCenter) As String
        'This function is to find the comments of the existing procedures to compare versions

        BriteRenProceduresAreCurrent = Nothing
        Try
            Dim sqlQueryString As String = "SELECT " +
                "routines.routine_name, " +
                "routines.routine_comment " +
                "FROM information_schema.routines " +
                "WHERE routines.routine_name LIKE 'TW_%' " +
                "ORDER BY routines.routine_name;"

            'Looks up stored procedures
            Using ds As DataSet = host.GetDataSet(String.Format(sqlQueryString))
                If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                    ' return the XMLData
                    BriteRenProceduresAreCurrent = ds.GetXml()
                Else
                    'No records
                End If
            End Using

        Catch ex As Exception
            Globals.Logevent("BriteRenProceduresAreCurrent threw exception: " & ex.GetBaseException.ToString & " - " & ex.Message)
        End Try

        Return BriteRenProceduresAreCurrent
    End Function

    ''' <summary>
    ''' Copies the same 13 tables that RunRestore restores, in the same order. Each BackupTWData
    ''' call catches its own errors, so one failing table does not stop the rest.
    ''' </summary>
    Friend Shared Sub RunBackup(host As IControlCenter)

        Try
            BackupTWData("plugin_tw_locationvalues", host)
            BackupTWData("plugin_tw_computervalues", host)
            BackupTWData("plugin_tw_datevalues", host)
            BackupTWData("plugin_tw_profiles", host)
            BackupTWData("plugin_tw_actionlogs", host)
            BackupTWData("plugin_tw_appdataclientexcepts", host)
            BackupTWData("plugin_tw_appdataexcepts", host)
            BackupTWData("plugin_tw_exeauditfinds", host)
            BackupTWData("plugin_tw_exeauditstats", host)
            BackupTWData("plugin_tw_firewallcfg", host)
            BackupTWData("plugin_tw_properties", host)
            BackupTWData("plugin_tw_usbpens", host)
            BackupTWData("plugin_tw_usbvalues", host)
        Catch ex As Exception
            Globals.Logevent(MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces TargetTable_back with a fresh copy: drop the old backup, create an empty table with
    ''' the same structure, then copy every row. Any earlier backup is lost once the first statement
    ''' runs.
    ''' </summary>
    Friend Shared Sub BackupTWData(TargetTable As String, host As IControlCenter)
        Try
            Dim sqlDeleteBackupTable As String = "DROP TABLE IF EXISTS " + TargetTable + "_back;"
            Dim sqlCreateBackupTable As String = "CREATE TABLE " + TargetTable + "_back LIKE " + TargetTable + ";"
            Dim sqlInsertBackupData As String = "INSERT " + TargetTable + "_back SELECT * FROM " + TargetTable + ";"
            Globals.Logevent("BackupTWData Running: " + sqlDeleteBackupTable)
            Globals.Logevent("BackupTWData Running: " + sqlCreateBackupTable)
            Globals.Logevent("BackupTWData Running: " + sqlInsertBackupData)
            Globals.Logevent("")
            ' The three statements must run in this order, because the insert needs the table
            ' created just before it, and the create would fail if an older _back table were still
            ' present.
            host.SetSQL(sqlDeleteBackupTable)
            host.SetSQL(sqlCreateBackupTable)
            host.SetSQL(sqlInsertBackupData)
        Catch ex As Exception
            Globals.Logevent(MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the same 13 tables that RunBackup copies. Each table's restore handles its own
    ''' errors.
    ''' </summary>
    Friend Shared Sub RunRestore(host As IControlCenter)
        Try
            RestoreTWData("plugin_tw_locationvalues", host)
            RestoreTWData("plugin_tw_computervalues", host)
            RestoreTWData("plugin_tw_datevalues", host)
            RestoreTWData("plugin_tw_profiles", host)
            RestoreTWData("plugin_tw_actionlogs", host)
            RestoreTWData("plugin_tw_appdataclientexcepts", host)
            RestoreTWData("plugin_tw_appdataexcepts", host)
            RestoreTWData("plugin_tw_exeauditfinds", host)
            RestoreTWData("plugin_tw_exeauditstats", host)
            RestoreTWData("plugin_tw_firewallcfg", host)
            RestoreTWData("plugin_tw_properties", host)
            RestoreTWData("plugin_tw_usbpens", host)
            RestoreTWData("plugin_tw_usbvalues", host)
        Catch ex As Exception
            Globals.Logevent(MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds TargetTable from TargetTable_back and then drops the backup, so a second restore
    ''' without a new backup has nothing to read.
    ''' </summary>
    Friend Shared Sub RestoreTWData(TargetTable As String, host As IControlCenter)
        Try
            Dim sqlDeleteTargetTable As String = "DROP TABLE IF EXISTS " + TargetTable + ";"
            Dim sqlCreateTargetTable As String = "CREATE TABLE " + TargetTable + " LIKE " + TargetTable + "_back;"
            Dim sqlInsertBackupData As String = "INSERT " + TargetTable + " SELECT * FROM " + TargetTable + "_back;"
            Dim sqlDeleteBackupTable As String = "DROP TABLE " + TargetTable + "_back;  "
            Globals.Logevent("RestoreTWData Running: " + sqlDeleteTargetTable)
            Globals.Logevent("RestoreTWData Running: " + sqlCreateTargetTable)
            Globals.Logevent("RestoreTWData Running: " + sqlInsertBackupData)
            Globals.Logevent("RestoreTWData Running: " + sqlDeleteBackupTable)
            Globals.Logevent("")
            ' The live table is dropped before the backup is read. This means a backup made by
            ' BackupTWData must exist, or the table is left missing.
            host.SetSQL(sqlDeleteTargetTable)
            host.SetSQL(sqlCreateTargetTable)
            host.SetSQL(sqlInsertBackupData)
            host.SetSQL(sqlDeleteBackupTable)
        Catch ex As Exception
            Globals.Logevent(MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' For each GUID resource, makes sure a search exists and is set as the group's AutoJoinScript
    ''' and that a groupagents monitor is attached to the group. Group-collection nodes are the
    ''' exception: their AutoJoinScript is cleared and their monitor is removed.
    ''' </summary>
    Public Shared Sub Validate_Group_SearchMonitor_Setup(host As IControlCenter)
        Dim monitorID As Integer = 0
        Dim searchID As Integer = 0
        Dim groupID As Integer = 0
        Dim searchFolderID As Integer = 0
        Dim policyIndexID As Integer = 0
        Dim autojoinScriptID As Integer = 0
        Dim sql As String = String.Empty
        Try
            ' GUIResourceDic is reloaded from the resources on every call, so it always reflects
            ' the current resource set.
            GUIResourceDic = GetGUIResourceList()
            If GUIResourceDic Is Nothing Or GUIResourceDic.Count = 0 Then
                Globals.Logevent("The GUIResourceList is set to Nothing or the listcount = 0. Validate_SearchMonitor_Structure method did not complete.")
                Exit Sub
            End If
            Globals.Logevent("****Start Search & Monitor Resource List Loop****")
            For Each item As KeyValuePair(Of String, String) In GUIResourceDic
                sql = String.Empty
                ' All six lookups use the resource's GUID value and return 0 when nothing is
                ' found. Here monitorID is the GroupID stored on the groupagents row.
                monitorID = GetId(IdType.MonitorID, item.Value, host)
                searchID = GetId(IdType.Search, item.Value, host)
                groupID = GetId(IdType.GroupFolder, item.Value, host)
                searchFolderID = GetId(IdType.SearchFolder, item.Value, host)
                policyIndexID = GetId(IdType.PolicyIndex, item.Value, host)
                autojoinScriptID = GetId(IdType.AutoJoinScript, item.Value, host)

                If IsGroupCollectionNode(item.Key) Then
                    'The group has been converted to a Group Collector
                    'MonitorID must be removed as well as an autojoin script must not be set.
                    If autojoinScriptID <> 0 Then
                        ' A collection node must not auto-join computers, so its AutoJoinScript is
                        ' set back to 0.
                        sql = String.Format("UPDATE mastergroups SET AutoJoinScript = 0 " &
                            " WHERE GUID = '{0}';", item.Value)
                        host.GetSQL(sql)
                    End If
                    If monitorID <> 0 Then
                        'Delete monitor as this policy has been converted to a Group Collector
                        sql = String.Format("DELETE FROM groupagents WHERE GUID = '{0}';", item.Value)
                        host.SetSQL(sql)
                    End If
                Else
                    'Search needs to be created
                    If searchID = 0 Then
                        ' When the search is missing, only the search is created on this pass, and
                        ' the group's AutoJoinScript is not set here. A later run, once GetId
                        ' finds the new search, sets it.
                        CreateSearch(item.Value, host)
                    Else
                        ' A group with no AutoJoinScript, or with one that differs from the search
                        ' id, gets the search id written into it. For example, search 812 with
                        ' AutoJoinScript 0 or 790 both become 812.
                        If autojoinScriptID = 0 Then
                            sql = String.Format("UPDATE mastergroups SET AutoJoinScript = {0} " &
                                " WHERE GUID = '{1}';", searchID, item.Value)
                            host.SetSQL(sql)
                        ElseIf searchID <> autojoinScriptID Then 'The incorrect AutoJoinScript is selected
                            sql = String.Format("UPDATE mastergroups SET AutoJoinScript = {0} " &
                                " WHERE GUID = '{1}';", searchID, item.Value)
                            host.SetSQL(sql)
                        End If
                    End If
                    'MonitorID created if needed
                    If monitorID = 0 Then
                        ' The monitor name is the resource key without its "GUID_" prefix and with
                        ' underscores turned into spaces, so GUID_OS_Security becomes "OS
                        ' Security". The policy index id is passed as text.
                        CreateGroupAgent(groupID, searchFolderID, item.Key.Substring(5).Replace("_", " "), 300, CStr(policyIndexID), item.Value, host)
                    ElseIf monitorID <> groupID Then
                        sql = String.Format("UPDATE groupagents SET GroupID = {0} " &
                            " WHERE GUID = '{1}';", groupID, item.Value)
                        host.SetSQL(sql)
                    End If
                End If
            Next item
            Globals.Logevent("****End Resource List Loop****")
        Catch ex As Exception
            Globals.Logevent($"{System.Reflection.MethodInfo.GetCurrentMethod()} threw exception: {ex.GetBaseException()} - {ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Collects the English resource set's GUID_ entries as key to GUID value, leaving out the
    ''' Dataview, Report and Heartbeat Monitor ones. On error it returns whatever entries were
    ''' gathered so far.
    ''' </summary>
    Private Shared Function GetGUIResourceList() As Dictionary(Of String, String)
        Dim resourceDic As New Dictionary(Of String, String)
        Try
            ' The two True arguments let ResourceManager load the set if it is not loaded yet and
            ' fall back to parent cultures.
            Dim resourceSet As IDictionaryEnumerator = My.Resources.ResourceManager.GetResourceSet(New CultureInfo("en"), True, True).GetEnumerator()

            While resourceSet.MoveNext()
                If resourceSet.Key.ToString().StartsWith("GUID_") And
                    Not (resourceSet.Key.ToString().StartsWith("GUID_Dataview") Or
                    resourceSet.Key.ToString().StartsWith("GUID_Report") Or
                    resourceSet.Key.ToString() = "GUID_Heartbeat_Monitor") Then
                    resourceDic.Add(resourceSet.Key.ToString(), resourceSet.Value.ToString())
                End If
            End While

        Catch ex As Exception
            Globals.Logevent($"{System.Reflection.MethodInfo.GetCurrentMethod()} threw exception: {ex.GetBaseException()} - {ex.Message}")
        End Try
        Return resourceDic
    End Function

    ''' <summary>
    ''' Returns True for the seven group resource names that Validate_Group_SearchMonitor_Setup
    ''' treats as collection nodes with no search or monitor.
    ''' </summary>
    Private Shared Function IsGroupCollectionNode(groupResourceName As String) As Boolean
        Try
            Return groupResourceName.IsIn({"GUID_Application_Security",
                               "GUID_IO_Security",
                               "GUID_Local_Built_In_Account_Management",
                               "GUID_Local_User_Account_Management",
                               "GUID_OS_Security",
                               "GUID_Protocol_Security",
                               "GUID_Security_Monitoring_Logging"})
        Catch ex As Exception
            Globals.Logevent($"{System.Reflection.MethodInfo.GetCurrentMethod()} threw exception: {ex.GetBaseException()} - {ex.Message}")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Turns on the event scheduler, empties plugin_tw_tempexempts, and then reschedules every
    ''' labtech event that has an "Execute at" time so that it fires two seconds from now.
    ''' </summary>
    Friend Shared Sub CleanOldEvents(host As IControlCenter)
        Try
            Globals.Logevent("Clean Events beginning event discovery")
            'Turns ON database event scheduler
            host.SetSQL("SET GLOBAL event_scheduler = ON;")
            Globals.Logevent("Event Scheduler set")

            Dim cleanTempExemptTableSQL As String
            cleanTempExemptTableSQL = "TRUNCATE TABLE plugin_tw_tempexempts;"
            host.SetSQL(cleanTempExemptTableSQL.ToString())
            Globals.Logevent("TABLE plugin_tw_tempexempts cleaned")

            ' First doing a show events lookup
            Dim sqlDeletableEventsLookup As String
            ' SHOW EVENTS returns a row for each event in the labtech schema. One-time events have
            ' an "Execute at" value, while recurring events leave it NULL.
            sqlDeletableEventsLookup = "SHOW EVENTS from labtech;"
            Using ds As DataSet = host.GetDataSet(String.Format(sqlDeletableEventsLookup))
                If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                    Dim returnedEventData As DataTable = ds.Tables(0)

                    For Each row As DataRow In returnedEventData.Rows
                        Dim executeAt As String = String.Empty
                        Dim executeAtDateTime As DateTime = Nothing
                        Dim eventName As String = String.Empty

                        'Proceeds to remove what we can
                        If Not row.IsNull("Execute at") Then executeAt = CStr(row("Execute at"))
                        eventName = CStr(row("Name"))

                        ' The time must match month/day/year with a 12-hour clock, such as
                        ' 3/7/2024 4:05:09 PM. A value in another format throws, and the outer
                        ' catch then ends the whole loop.
                        If Not String.IsNullOrEmpty(executeAt) Then executeAtDateTime = DateTime.ParseExact(executeAt, "M/d/yyyy h:mm:ss tt", DateTimeFormatInfo.InvariantInfo)

                        If String.IsNullOrEmpty(eventName) Then
                            Globals.Logevent("Name not found, skipping")
                            Continue For
                        End If

                        If String.IsNullOrEmpty(CStr(executeAtDateTime)) Then
                            Globals.Logevent("Date not found, skipping")
                            Continue For
                        End If

                        ' Rows with no "Execute at" value, such as recurring events, are skipped
                        ' here and left unchanged.
                        If String.IsNullOrEmpty(executeAt) Then
                            Globals.Logevent("Exe at not found, skipping")
                            Continue For
                        End If

                        Globals.Logevent("Removing event " & eventName.ToString())
                        Dim runEventSQL As String
                        ' The event name is quoted with backticks so that names containing special
                        ' characters still form a valid statement.
                        runEventSQL =
                        "ALTER EVENT `" + eventName.ToString() + "` " +
                        "ON SCHEDULE AT (NOW() + INTERVAL 2 SECOND);"

                        host.SetSQL(runEventSQL)
                        Globals.Logevent("Executed " & eventName.ToString())

                    Next
                Else
                    Globals.Logevent("Clean Events found no events")
                End If
            End Using

        Catch ex As Exception
            Globals.Logevent(MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' For each policy in plugin_tw_policyindex, looks at that policy's column in
    ''' plugin_tw_locationvalues and replaces the *UNDO* marker with 0.
    ''' </summary>
    Friend Shared Sub CleanBadUndos(host As IControlCenter)
        'go thru policy index counting off locations and settings that if they equal *UNDO* and if they do to set back to zero
        Try
            Dim sql As String
            sql = "SELECT TWId, locationTableName FROM plugin_tw_policyindex;"
            Dim columnIdAndNamesXML As String, columnIdAndNamesReturn As New DataSet
            ' The result is handled as XML, in which each row becomes a Table element with TWId
            ' and locationTableName children.
            columnIdAndNamesReturn = host.GetDataSet(sql.ToString())
            columnIdAndNamesXML = columnIdAndNamesReturn.GetXml().ToString()

            If String.IsNullOrEmpty(columnIdAndNamesReturn.ToString()) Then
                Globals.Logevent("Empty ColumnIdAndNamesReturn!")
                Exit Sub
            End If
            Dim xmlData As New XmlDocument
            xmlData.LoadXml(columnIdAndNamesXML)
            Dim xmlTwNodes As XmlNodeList = xmlData.GetElementsByTagName("Table")
            For Each xmlNode As XmlElement In xmlTwNodes
                Dim xmlTWID As XmlNodeList = xmlNode.GetElementsByTagName("TWId")
                Dim xmllocationTableName As XmlNodeList = xmlNode.GetElementsByTagName("locationTableName")
                ' Item(0) assumes each row has both columns. A row with a NULL value has no
                ' element, and the cast then throws and stops the whole run.
                Dim TwID As String = DirectCast(xmlTWID.Item(0), XmlElement).InnerText
                Dim locationTableName As String = DirectCast(xmllocationTableName.Item(0), XmlElement).InnerText

                ' locationTableName is used as a column name of plugin_tw_locationvalues, so each
                ' policy's location setting is stored in its own column.
                Dim getLocationIdsWithUndoSQL As String = "SELECT locationid FROM plugin_tw_locationvalues WHERE " + locationTableName.ToString() + " = '*UNDO*';"
                Dim getLocationIdsWithUndoReturn As New DataSet, getLocationIdsWithUndo As String
                getLocationIdsWithUndoReturn = host.GetDataSet(getLocationIdsWithUndoSQL.ToString())
                getLocationIdsWithUndo = getLocationIdsWithUndoReturn.GetXml().ToString()

                ' Comparing against the empty-DataSet XML skips policies that have no *UNDO*
                ' locations without parsing their XML.
                If getLocationIdsWithUndo <> "<NewDataSet/>" Then
                    Dim xmlDataUndoLocationIds As New XmlDocument
                    xmlDataUndoLocationIds.LoadXml(getLocationIdsWithUndo)
                    Dim xmlUndoLocationIdsNodes As XmlNodeList = xmlDataUndoLocationIds.GetElementsByTagName("Table")

                    For Each xmlNodeUndoLocationId As XmlElement In xmlUndoLocationIdsNodes
                        Dim locationId As String = DirectCast(xmlNodeUndoLocationId.GetElementsByTagName("locationid").Item(0), XmlElement).InnerText
                        Globals.Logevent("Found location: " & locationId.ToString() & " has undo for " & locationTableName.ToString())

                        ' The UPDATE has no WHERE clause, so one run clears *UNDO* from that
                        ' column for every location. The later iterations for the same column find
                        ' nothing left to change.
                        Dim clearLocationUndoValuesSQL As String = "UPDATE plugin_tw_locationvalues SET " + locationTableName.ToString() + " = REPLACE(" + locationTableName.ToString() + " , '*UNDO*', '0');"
                        host.SetSQL(clearLocationUndoValuesSQL.ToString())
                    Next

                End If

            Next

        Catch ex As Exception
            Globals.Logevent(MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try

    End Sub

End Class

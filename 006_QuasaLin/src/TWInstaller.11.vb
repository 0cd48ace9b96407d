Imports System.Reflection
Imports LabTech.Interfaces

Partial Public Class TWInstaller

    ''' <summary>
    ''' Installs or brings up to date the plug-in's database objects: its tables (the
    ''' TableBuilder_LocationValues script), its stored procedures (the TWProcedures script, one
    ''' procedure per part between "$$" lines) and its views. Every statement can run again on an
    ''' installed database. The first time (TableCheck finds no location table) it also creates the
    ''' searches, groups, dataviews, reports and user classes.
    ''' </summary>
    Public Shared Sub InitializeData(ByVal host As IControlCenter)
        Try
            Logevent("Starting InitializeData")
            Dim freshInstall As Boolean = Not TwTableExists(If(GetTableList(host), String.Empty), "plugin_tw_locationvalues")
            CreateDatabaseObject(My.Resources.TableBuilder_LocationValues, host)
            For Each procedure As String In My.Resources.TWProcedures.Split(New String() {vbLf & "$$"}, StringSplitOptions.RemoveEmptyEntries)
                If procedure.Trim() <> String.Empty Then CreateDatabaseObject(procedure, host)
            Next
            CreateNewReports(host, False)
            If freshInstall Then
                Logevent("Fresh install: creating folders")
                InitializeFolders(host)
            End If
            Logevent("InitializeData finished")
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    Private Shared Function GetTableList(ByVal host As IControlCenter) As String
        Using ds As DataSet = host.GetDataSet(My.Resources.TableCheck)
            If ds Is Nothing OrElse ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then Return Nothing
            Return ds.GetXml()
        End Using
    End Function

    ''' <summary>Creates the report views; with recreate they are dropped first.</summary>
    Public Shared Sub CreateNewReports(ByVal host As IControlCenter, ByVal recreate As Boolean)
        Try
            If recreate Then
                For Each view As String In {"v_tw_audit_report", "v_tw_getpolicyexceptions", "v_tw_clientcountview", "v_tw_getlogondata", "v_tw_createdailylogonreport"}
                    host.SetSQL("DROP VIEW IF EXISTS " & view & ";")
                Next
            End If
            CreateDatabaseObject(CreatePolicyReportViewSQL, host)
            CreateDatabaseObject(CreateLogonReportViewSQL, host)
            CreateDatabaseObject(CreateLogonReportMakerViewSQL, host)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>Creates the plug-in's dataview folder and its File Transfer Audit dataview, unless they exist.</summary>
    Public Shared Sub BuildDataview(ByVal host As IControlCenter)
        Try
            Dim db As IDatabaseAccess = CType(host, IDatabaseAccess)
            If GetId(IdType.DataviewFolder, My.Resources.ThirdWall_Plugin_GUID_, host) = 0 Then
                db.ParameterizedNonQuery(New ParameterizedQuery With {
                    .Query = "INSERT INTO dataviewfolders (Name, GUID) VALUES (@Name, @Guid);",
                    .Parameters = New List(Of IQueryParameter) From {New QueryParameter("@Name", "Third Wall"), New QueryParameter("@Guid", My.Resources.ThirdWall_Plugin_GUID_)}})
            End If
            If GetId(IdType.Dataview, My.Resources.GUID_Dataview_USB_Wall, host) = 0 Then
                db.ParameterizedNonQuery(New ParameterizedQuery With {
                    .Query = "INSERT INTO dataviews (Name, FieldList, ColumnList, SQLBody, IDColumn, FolderID, GUID) VALUES ('USBWall File Transfer Audit', " &
                        "'Computers.ComputerID as `Agent ID`, Computers.Name as `Computer Name`, lvs.`TransferTimeDate` as `Transfer Time`, lvs.`TransferUser` as `User`, lvs.`TransferTarget` as `File Transfered`', " &
                        "'Agent ID,Computer Name,Transfer Time,User,File Transfered', 'FROM `plugin_tw_usbvalues` lvs inner join computers using (ComputerID)', 'Computers.ComputerID', @Folder, @Guid);",
                    .Parameters = New List(Of IQueryParameter) From {
                        New QueryParameter("@Folder", GetId(IdType.DataviewFolder, My.Resources.ThirdWall_Plugin_GUID_, host).ToString()),
                        New QueryParameter("@Guid", My.Resources.GUID_Dataview_USB_Wall)}})
            End If
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>Gives each policy group its monitor, as Validate_Group_SearchMonitor_Setup repairs them.</summary>
    Shared Sub AssignMonitorsToGroups(ByVal host As IControlCenter)
        Validate_Group_SearchMonitor_Setup(host)
    End Sub

    ''' <summary>
    ''' Creates the monitor "TW - name" on a policy group: it runs the group's search every interval
    ''' seconds and reports the policy's TWId as DataOut.
    ''' </summary>
    Shared Sub CreateGroupAgent(ByVal groupId As Integer, ByVal searchId As Integer, ByVal name As String, ByVal interval As Integer, ByVal dataOut As String, ByVal guid As String, ByVal host As IControlCenter)
        Try
            Dim db As IDatabaseAccess = CType(host, IDatabaseAccess)
            db.ParameterizedNonQuery(New ParameterizedQuery With {
                .Query = "INSERT INTO groupagents (GroupID, SearchID, Name, `Interval`, DataOut, GUID) VALUES (@GroupId, @SearchId, @Name, @Interval, @DataOut, @Guid);",
                .Parameters = New List(Of IQueryParameter) From {
                    New QueryParameter("@GroupId", groupId.ToString()), New QueryParameter("@SearchId", searchId.ToString()),
                    New QueryParameter("@Name", "TW - " & name), New QueryParameter("@Interval", interval.ToString()),
                    New QueryParameter("@DataOut", dataOut), New QueryParameter("@Guid", guid)}})
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub
End Class

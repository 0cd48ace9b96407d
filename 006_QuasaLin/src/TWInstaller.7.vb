' Creates a plugin's records in the host database: a top-level group folder, a fixed set of
' category subgroups, delivery groups under each category, and saved searches built from policy
' index rows. The GUID overload of CreateSearch reads one policy row and hands its name, column
' names and type to the other overload, which fills a SQL template and inserts it into
' sensorchecks. CreateDeliveryGroups finds each category's folder ID by the GUIDs that
' CreateSubGroups assigns, so the subgroups have to exist first. Each method wraps its work in a
' Try that logs and swallows the exception, so a failing step does not stop the caller's later
' steps.
Option Strict Off

Imports System.Reflection
Imports LabTech.Interfaces

Partial Public Class TWInstaller

    Private Shared Sub CreateSearch(ByVal gUID As String, ByVal host As IControlCenter)
        Try
            ' The search folder is found through the plugin GUID resource, so it must already
            ' exist before any search is created.
            Dim folderID As Integer = GetId(IdType.SearchFolder, My.Resources.ThirdWall_Plugin_GUID_, host)
            ' Backslashes and single quotes in the GUID are doubled before it is placed in the
            ' literal, so a GUID of a'b is sent as a''b; a Nothing GUID becomes an empty string
            ' and matches rows whose GUID is empty.
            Dim sql As String = String.Format("SELECT TWID, locationTableName, computerTableName, policyDisplayName,policyExceptionName,GUID,policyTypeID FROM plugin_tw_policyindex WHERE GUID = '{0}'", If(gUID, String.Empty).Replace("\", "\\").Replace("'", "''"))
            Logevent(sql)
            Dim policyIDXTable As DataTable

            ' We  NeedTo pull the IDX From the table to Set the search 
            Using policyIDXSet = host.GetDataSet(sql)
                ' An empty result is turned into an exception on purpose. The outer Catch logs it
                ' and no search row is inserted, rather than the code failing later on Rows(0).
                If policyIDXSet IsNot Nothing AndAlso policyIDXSet.Tables(0).Rows.Count > 0 Then
                    policyIDXTable = policyIDXSet.Tables(0)
                Else
                    Throw New ApplicationException("policyIDXSet is nothing or the dataset return 0 rows.")
                End If
            End Using
            ' Only the first row is used. A policyTypeID of 2, 3 or 4, as tested by IsIn, marks
            ' the search as workstations-only, so a type of 3 gives True and a type of 1 gives
            ' False.
            Dim workstationsOnly As Boolean = Convert.ToInt32(policyIDXTable.Rows(0)("policyTypeID")).IsIn(2, 3, 4)
            ' locationTableName is passed as the target column and computerTableName as the
            ' exception column, and these fill the <1> and <2> placeholders in the template.
            CreateSearch(policyIDXTable.Rows(0)("policyDisplayName").ToString(), workstationsOnly, policyIDXTable.Rows(0)("locationTableName").ToString(), policyIDXTable.Rows(0)("computerTableName").ToString(), folderID, gUID, host)
        Catch ex As Exception
            ' Logs the method signature, the innermost exception and the outer message, then
            ' returns normally, so callers cannot tell that the search was not created.
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the search SQL from a fixed template instead of from stored search parameters, then
    ''' writes one sensorchecks row tagged with the policy GUID.
    ''' </summary>
    Private Shared Sub CreateSearch(ByVal searchName As String, workstationsOnly As Boolean, ByVal TargetColumnName As String, ByVal TargetColumnExceptionName As String, ByVal FolderId As Integer, ByVal guid As String, ByVal host As IControlCenter)
        Try
            ' I apologize for this but the legacy search isnt working with the parameters of LT anymore.

            Dim Listdata As String = "READONLYThirdWall|Security Search|=|1|=||=|"
            ' Later checks override earlier ones. With workstationsOnly False and the column
            ' twtEnableSvrFirewall, the template is first set to StandardSearch and then replaced
            ' by StandardSearchServers.
            Dim SafeSearch As String = DBObjectInstaller.StandardSearchNoServers
            If Not workstationsOnly Then
                SafeSearch = DBObjectInstaller.StandardSearch
            End If
            ' The column-name checks run after the workstationsOnly choice, so these two columns
            ' always get their own template, whatever the policy type is.
            If TargetColumnName = "twtEnableSvrFirewall" Then
                SafeSearch = DBObjectInstaller.StandardSearchServers
            End If
            If TargetColumnName = "twnDisableKeylogger" Then
                SafeSearch = DBObjectInstaller.StandardSearchWindows10
            End If
            ' End my apology 
            SafeSearch = SafeSearch.Replace("<1>", TargetColumnName)
            ' Replace substitutes every occurrence of each placeholder, so a template may use the
            ' same column more than once.
            SafeSearch = SafeSearch.Replace("<2>", TargetColumnExceptionName)
            ' For these six columns the exception filter is removed from the finished SQL, so
            ' computers flagged in the exception column are not filtered out.
            If TargetColumnName = "twnEnableScreenSaver" OrElse TargetColumnName = "twnRestrictLocalAdminTools" OrElse TargetColumnName = "twnDisableAppDataExe" OrElse TargetColumnName = "twnDisableOfficeMacro" OrElse TargetColumnName = "twnDisableOleInDocs" OrElse TargetColumnName = "twnRansomwareMonitor" Then
                Logevent("Userpolicy Search Trapped")
                ' The text must match the template exactly after the <2> substitution, including
                ' the spacing and the trailing space. With an exception column named X it is "AND
                ' (IFNULL(plugin_tw_computervalues.X, 0) <> 1) ", and if the template words it
                ' differently, Replace changes nothing.
                Dim ara = "AND (IFNULL(plugin_tw_computervalues." & TargetColumnExceptionName & ", 0) <> 1) "
                SafeSearch = SafeSearch.Replace(ara, "")
            End If
            ' searchName and guid get the same backslash and quote doubling as the lookup query.
            ' SafeSearch and Listdata are concatenated as they are, and the trailing String.Format
            ' arguments fill only placeholders that appear in the assembled text.
            host.SetSQL(String.Format("INSERT INTO labtech.sensorchecks( `Name`, `SQL`, QueryType, ListDATA, FolderId, GUID, SearchXML ) " &
                "VALUES ( '" & searchName.ToString().Replace("\", "\\").Replace("'", "''") & "', '" & SafeSearch & "', 4,'" & Listdata & "', " & FolderId & ", '" & If(guid, String.Empty).Replace("\", "\\").Replace("'", "''") & "', '' );", searchName.ToString(), SafeSearch, Listdata, FolderId, guid))
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
        End Try
    End Sub
    Private Shared Sub CreateGroupFolder(ByVal host As IControlCenter)
        Try
            ' Inserts a root-level group, with ParentID 0, depth 0 and Parents and Children both
            ' ",". Name and FullName both come from the group-folder resource, MaintWindowApplied
            ' from the date resource, and GUID from the plugin GUID resource, which is the same
            ' GUID GetId uses to find the search folder.
            host.SetSQL(
                String.Format("INSERT INTO   labtech.mastergroups   (    `ParentID`   ,`Parents`   ,`Children`   ,`depth`   ,`Name`   ,`FullName`   ,`Permissions`   ,`Template`   ,`AutoJoinScript`   ,`Master`   ,`LimitToParent`   ,`Control`   ,`ControlID`   ,`Notes`   ,`MaintenanceID`   ,`MaintWindowApplied`   ,`GroupType`   ,`Priority`   ,`GUID`   ,`assetID`   ,`NetworkPermissions`   ,`NetworkJoin`   ,`NetworkJoinOptions`   ,`ContactPermissions`   ,`ContactJoin`   ,`ContactJoinOptions`   ) VALUES   (    0   ,','   ,','   ,0   ,'{0}'   ,'{1}'   ,0   ,0   ,0   ,0   ,0   ,0   ,0   ,''   ,0   ,'{2}'   ,0   ,5   ,'{3}'   ,NULL   ,NULL   ,NULL   ,NULL   ,NULL   ,NULL   ,NULL   );", My.Resources.ThirdWall_GroupFolder_, My.Resources.ThirdWall_GroupFolder_, My.Resources.ThirdWall_Date_, My.Resources.ThirdWall_Plugin_GUID_))
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
        End Try
    End Sub

    Public Shared Sub CreateSubGroups(host As IControlCenter)
        Try
            ' All seven categories go directly under ThirdWallTopGroupId with False and no parent
            ' name. Their GUID resources are the keys that CreateDeliveryGroups later uses to find
            ' these folders.
            CreateGroup("Local Built-In Account Management", ThirdWallTopGroupId, My.Resources.GUID_Local_Built_In_Account_Management, False, host, Nothing)
            CreateGroup("Local User Account Management", ThirdWallTopGroupId, My.Resources.GUID_Local_User_Account_Management, False, host, Nothing)
            CreateGroup("OS Security", ThirdWallTopGroupId, My.Resources.GUID_OS_Security, False, host, Nothing)
            CreateGroup("Data IO Security", ThirdWallTopGroupId, My.Resources.GUID_IO_Security, False, host, Nothing)
            CreateGroup("Application Security", ThirdWallTopGroupId, My.Resources.GUID_Application_Security, False, host, Nothing)
            CreateGroup("Protocol Security", ThirdWallTopGroupId, My.Resources.GUID_Protocol_Security, False, host, Nothing)
            CreateGroup("Security Monitoring and Logging", ThirdWallTopGroupId, My.Resources.GUID_Security_Monitoring_Logging, False, host, Nothing)

        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
        End Try
    End Sub

    Public Shared Sub CreateDeliveryGroups(host As IControlCenter)
        ' These lookups run outside the Try, so a failure here reaches the caller instead of being
        ' logged. They rely on CreateSubGroups having already created groups with these GUIDs.
        Dim BuiltInFolderId As Integer = GetId(IdType.GroupFolder, My.Resources.GUID_Local_Built_In_Account_Management, host)
        Dim LocalFolderId As Integer = GetId(IdType.GroupFolder, My.Resources.GUID_Local_User_Account_Management, host)
        Dim OSSecurityFolderId As Integer = GetId(IdType.GroupFolder, My.Resources.GUID_OS_Security, host)
        Dim IoSecurityFolderId As Integer = GetId(IdType.GroupFolder, My.Resources.GUID_IO_Security, host)
        Dim AppSecurityFolderId As Integer = GetId(IdType.GroupFolder, My.Resources.GUID_Application_Security, host)
        Dim ProSecurityFolderId As Integer = GetId(IdType.GroupFolder, My.Resources.GUID_Protocol_Security, host)
        Dim SecMonitFolderId As Integer = GetId(IdType.GroupFolder, My.Resources.GUID_Security_Monitoring_Logging, host)
        Try

            ' Every delivery group passes its category folder ID as a string, True, and a category
            ' name spelled the same as the subgroup created in CreateSubGroups. If any CreateGroup
            ' call throws, the remaining calls in this block are skipped.
            CreateGroup("Rename Local Admin Account", BuiltInFolderId.ToString(), My.Resources.GUID_Rename_Local_Admin, True, host, "Local Built-In Account Management")
            CreateGroup("Set Local Admin Password", BuiltInFolderId.ToString(), My.Resources.GUID_Set_Local_Admin_Password, True, host, "Local Built-In Account Management")
            CreateGroup("Enable TWAPS", BuiltInFolderId.ToString(), My.Resources.GUID_Enable_TWAPS, True, host, "Local Built-In Account Management")
            CreateGroup("Disable Admin Account", BuiltInFolderId.ToString(), My.Resources.GUID_Disable_Admin_Account, True, host, "Local Built-In Account Management")
            CreateGroup("Disable Guest Account", BuiltInFolderId.ToString(), My.Resources.GUID_Disable_Guest_Account, True, host, "Local Built-In Account Management")
            CreateGroup("Disble Microsoft Accounts", BuiltInFolderId.ToString(), My.Resources.GUID_Disble_Microsoft_Accounts, True, host, "Local Built-In Account Management")

            ' Password, screensaver, UAC and install-restriction groups go under the local user
            ' account category folder.
            CreateGroup("Set Minimum Password Length", LocalFolderId.ToString(), My.Resources.GUID_Set_Minimum_Password_Length, True, host, "Local User Account Management")
            CreateGroup("Set Maximum Password Age", LocalFolderId.ToString(), My.Resources.GUID_Set_Maximum_Password_Age, True, host, "Local User Account Management")
            CreateGroup("Enforce Password Complexity", LocalFolderId.ToString(), My.Resources.GUID_Enforce_Password_Complexity, True, host, "Local User Account Management")
            CreateGroup("Enforce Screensaver", LocalFolderId.ToString(), My.Resources.GUID_Enforce_Screensaver, True, host, "Local User Account Management")
            CreateGroup("Restrict Local Admin Tools", LocalFolderId.ToString(), My.Resources.GUID_Disable_Local_Admin_Tools, True, host, "Local User Account Management")
            CreateGroup("Enforce UAC", LocalFolderId.ToString(), My.Resources.GUID_Enforce_UAC, True, host, "Local User Account Management")
            CreateGroup("Disallow Setup and Install", LocalFolderId.ToString(), My.Resources.GUID_Disallow_Setup_Install, True, host, "Local User Account Management")
            CreateGroup("Disable Windows Installer", LocalFolderId.ToString(), My.Resources.GUID_Disable_Windows_Installer, True, host, "Local User Account Management")

            ' Operating-system hardening groups, from the keylogger block to registry backup, go
            ' under the OS Security folder.
            CreateGroup("Block Windows10 Keylogger", OSSecurityFolderId.ToString(), My.Resources.GUID_Disable_Windows10_Keylogging, True, host, "OS Security")
            CreateGroup("Enable Logon Message", OSSecurityFolderId.ToString(), My.Resources.GUID_Enable_Logon_Message, True, host, "OS Security")
            CreateGroup("Enable SmartScreen", OSSecurityFolderId.ToString(), My.Resources.GUID_Enable_Smartscreen, True, host, "OS Security")
            CreateGroup("Disable UPnP", OSSecurityFolderId.ToString(), My.Resources.GUID_Disable_UPnP, True, host, "OS Security")
            CreateGroup("Disable Autorun", OSSecurityFolderId.ToString(), My.Resources.GUID_Disable_AutoRun, True, host, "OS Security")
            CreateGroup("Disable Appdata Exe", OSSecurityFolderId.ToString(), My.Resources.GUID_Disable_Appdata_Exe, True, host, "OS Security")
            CreateGroup("Disable Terminal Server", OSSecurityFolderId.ToString(), My.Resources.GUID_Disable_RDP, True, host, "OS Security")
            CreateGroup("Enable Clear Pagefile", OSSecurityFolderId.ToString(), My.Resources.GUID_Flush_Pagefile, True, host, "OS Security")
            CreateGroup("Enable Registry Backup", OSSecurityFolderId.ToString(), My.Resources.GUID_Enable_Reg_Backup, True, host, "OS Security")

            ' Optical, USB, cloud storage and free-space deletion groups go under the Data IO
            ' Security folder.
            CreateGroup("Disable Optical Write", IoSecurityFolderId.ToString(), My.Resources.GUID_Disable_Optical_Write, True, host, "Data IO Security")
            CreateGroup("Disable Optical ReadWrite", IoSecurityFolderId.ToString(), My.Resources.GUID_Disable_Optical_Read_Write, True, host, "Data IO Security")
            CreateGroup("Enable USB Watch", IoSecurityFolderId.ToString(), My.Resources.GUID_Enable_USB_Watch, True, host, "Data IO Security")
            CreateGroup("Enable USB Wall", IoSecurityFolderId.ToString(), My.Resources.GUID_Enable_USB_Wall, True, host, "Data IO Security")
            CreateGroup("Disable USB Write", IoSecurityFolderId.ToString(), My.Resources.GUID_Disable_USB_Write, True, host, "Data IO Security")
            CreateGroup("Disable USB ReadWrite", IoSecurityFolderId.ToString(), My.Resources.GUID_Disable_USB_Read_Write, True, host, "Data IO Security")
            CreateGroup("Disable Cloud Storage", IoSecurityFolderId.ToString(), My.Resources.GUID_Disable_Cloud_Storage, True, host, "Data IO Security")
            CreateGroup("Schedule Freespace Delete", IoSecurityFolderId.ToString(), My.Resources.GUID_Schedule_FreeSpace_Delete, True, host, "Data IO Security")

            ' Application and store restriction groups, plus the Office macro and OLE groups, go
            ' under the Application Security folder.
            CreateGroup("Uninstall Blacklisted", AppSecurityFolderId.ToString(), My.Resources.GUID_Uninstall_Blacklisted, True, host, "Application Security")
            CreateGroup("Prevent Webmail", AppSecurityFolderId.ToString(), My.Resources.GUID_Prevent_Webmail, True, host, "Application Security")
            CreateGroup("Prevent Social Media", AppSecurityFolderId.ToString(), My.Resources.GUID_Prevent_Social_Media, True, host, "Application Security")
            CreateGroup("Disable Windows Store", AppSecurityFolderId.ToString(), My.Resources.GUID_Disable_Windows_Store, True, host, "Application Security")
            CreateGroup("Disable Google Play", AppSecurityFolderId.ToString(), My.Resources.GUID_Disable_Google_Play, True, host, "Application Security")
            CreateGroup("Disable Apple Store", AppSecurityFolderId.ToString(), My.Resources.GUID_Disable_Apple_Store, True, host, "Application Security")
            CreateGroup("Disable Office Macros", AppSecurityFolderId.ToString(), My.Resources.GUID_Disable_Office_Macros, True, host, "Application Security")
            CreateGroup("Disable Office OLE", AppSecurityFolderId.ToString(), My.Resources.GUID_Disable_Office_OLE, True, host, "Application Security")

            ' Firewall, LM/NTLM, NetBIOS, IPv6, IGMP and SMBv1 groups go under the Protocol
            ' Security folder. The workstation and server firewall settings are separate groups.
            CreateGroup("Enable Firewall Workstations", ProSecurityFolderId.ToString(), My.Resources.GUID_Enable_Firewall_Workstation, True, host, "Protocol Security")
            CreateGroup("Enable Firewall Servers", ProSecurityFolderId.ToString(), My.Resources.GUID_Enable_Firewall_Server, True, host, "Protocol Security")
            CreateGroup("Disable Local LM Hash Storage", ProSecurityFolderId.ToString(), My.Resources.GUID_Disable_LM_Hash, True, host, "Protocol Security")
            CreateGroup("Audit NTLM Traffic", ProSecurityFolderId.ToString(), My.Resources.GUID_Audit_NTLM, True, host, "Protocol Security")
            CreateGroup("Disable LM NTLM v1", ProSecurityFolderId.ToString(), My.Resources.GUID_Disable_NTLM, True, host, "Protocol Security")
            CreateGroup("Disable NetBIOS", ProSecurityFolderId.ToString(), My.Resources.GUID_Disable_NetBIOS, True, host, "Protocol Security")
            CreateGroup("Disable IPv6", ProSecurityFolderId.ToString(), My.Resources.GUID_Disable_IPv6, True, host, "Protocol Security")
            CreateGroup("Disable IGMP", ProSecurityFolderId.ToString(), My.Resources.GUID_Disable_IGMP, True, host, "Protocol Security")
            CreateGroup("Disable SMBv1", ProSecurityFolderId.ToString(), My.Resources.GUID_Disable_SMBv1, True, host, "Protocol Security")

            ' Logging and alerting groups, including the ransomware and unencrypted disk monitors,
            ' go under the Security Monitoring and Logging folder.
            CreateGroup("Log Logon Events", SecMonitFolderId.ToString(), My.Resources.GUID_Log_Logon_Events, True, host, "Security Monitoring and Logging")
            CreateGroup("Enable Logon Reporting", SecMonitFolderId.ToString(), My.Resources.GUID_Enable_Logon_Reporting, True, host, "Security Monitoring and Logging")
            CreateGroup("Enhance Security Logging", SecMonitFolderId.ToString(), My.Resources.GUID_Enhance_Security_Logging, True, host, "Security Monitoring and Logging")
            CreateGroup("Monitor Eventlog Clearing", SecMonitFolderId.ToString(), My.Resources.GUID_Monitor_Eventlog_Clearing, True, host, "Security Monitoring and Logging")
            CreateGroup("Alert on Excessive Logon Failures", SecMonitFolderId.ToString(), My.Resources.GUID_Alert_Excessive_Logon_Failures, True, host, "Security Monitoring and Logging")
            CreateGroup("Ransomware Monitor", SecMonitFolderId.ToString(), My.Resources.GUID_Ransomware_Monitor, True, host, "Security Monitoring and Logging")
            CreateGroup("Unencrypted Disk Monitor", SecMonitFolderId.ToString(), My.Resources.GUID_Unencrypted_DIsk_Monitor, True, host, "Security Monitoring and Logging")


        Catch ex As Exception
            ' Only exceptions thrown out of the CreateGroup calls reach this handler. An exception
            ' from the folder-ID lookups above the Try is not caught here.
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
        End Try
    End Sub

End Class

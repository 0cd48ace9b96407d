' Looks up and caches the database IDs of the ThirdWall groups and searches, and adds new group
' rows to the labtech.mastergroups table. GetThirdWallObjectVars fills the class's shared
' ID_Group_* and ID_Search_* fields by passing each resource GUID to GetId, once as a group folder
' and once as a search folder, so code that reads those fields gets current values only after it
' has run. CreateGroup writes a single group row, either a plain group under the ThirdWall folder
' or a delivery group that is also placed under the top ThirdWall group and linked to the search
' with the same GUID. CreateGroup logs its failures instead of raising them.
Imports LabTech.Core.SystemTools
Imports LabTech.Core.DataManipulation
Imports LabTech.Controls
Imports LabTech.DataEngine
Imports LabTech.Interfaces
Imports System.Reflection
Imports QuasaLin.My.Resources
Imports System.Data.SqlClient
Imports System.Xml.Serialization
Imports LabTech.Core.EventVwr

Partial Public Class TWInstaller



    ''' <summary>
    ''' Refreshes every cached ID from the host, so call it again after groups or searches are
    ''' created or removed. Each assignment is independent of the others, so their order does not
    ''' matter. Whatever GetId returns for a GUID it cannot resolve is stored as is.
    ''' </summary>
    Public Shared Sub GetThirdWallObjectVars(host As IControlCenter)

        ' Each policy GUID is resolved twice: here as a group folder, and in the matching block
        ' below as a search folder. A policy added to the resources therefore needs a field in
        ' both blocks.
        ID_Group_RenameLocalAdministrator = GetId(IdType.GroupFolder, Resources.GUID_Rename_Local_Admin, host)
        ID_Group_SetAdminPassword = GetId(IdType.GroupFolder, Resources.GUID_Set_Local_Admin_Password, host)
        ID_Group_TWAPS = GetId(IdType.GroupFolder, Resources.GUID_Enable_TWAPS, host)
        ID_Group_DisableAdminAccount = GetId(IdType.GroupFolder, Resources.GUID_Disable_Admin_Account, host)
        ID_Group_DisableGuestAccount = GetId(IdType.GroupFolder, Resources.GUID_Disable_Guest_Account, host)
        ID_Group_DisableMicrosoftAccounts = GetId(IdType.GroupFolder, Resources.GUID_Disble_Microsoft_Accounts, host)

        ' Same GUIDs as the block above, resolved as search folders, so each ID_Search_X pairs
        ' with ID_Group_X by GUID.
        ID_Search_RenameLocalAdministrator = GetId(IdType.SearchFolder, Resources.GUID_Rename_Local_Admin, host)
        ID_Search_SetAdminPassword = GetId(IdType.SearchFolder, Resources.GUID_Set_Local_Admin_Password, host)
        ID_Search_TWAPS = GetId(IdType.SearchFolder, Resources.GUID_Enable_TWAPS, host)
        ID_Search_DisableAdminAccount = GetId(IdType.SearchFolder, Resources.GUID_Disable_Admin_Account, host)
        ID_Search_DisableGuestAccount = GetId(IdType.SearchFolder, Resources.GUID_Disable_Guest_Account, host)
        ID_Search_DisableMicrosoftAccounts = GetId(IdType.SearchFolder, Resources.GUID_Disble_Microsoft_Accounts, host)

        ID_Group_SetMinimumPasswordLength = GetId(IdType.GroupFolder, Resources.GUID_Set_Minimum_Password_Length, host)
        ID_Group_SetMaximumPasswordAge = GetId(IdType.GroupFolder, Resources.GUID_Set_Maximum_Password_Age, host)
        ID_Group_EnforceComplexPassword = GetId(IdType.GroupFolder, Resources.GUID_Enforce_Password_Complexity, host)
        ID_Group_EnforceScreensaver = GetId(IdType.GroupFolder, Resources.GUID_Enforce_Screensaver, host)
        ID_Group_DisableLocalAdminTools = GetId(IdType.GroupFolder, Resources.GUID_Disable_Local_Admin_Tools, host)
        ID_Group_EnforceUAC = GetId(IdType.GroupFolder, Resources.GUID_Enforce_UAC, host)
        ID_Group_DisableSetupAndInstall = GetId(IdType.GroupFolder, Resources.GUID_Disallow_Setup_Install, host)
        ID_Group_DisableMSI = GetId(IdType.GroupFolder, Resources.GUID_Disable_Windows_Installer, host)

        ID_Search_SetMinimumPasswordLength = GetId(IdType.SearchFolder, Resources.GUID_Set_Minimum_Password_Length, host)
        ID_Search_SetMaximumPasswordAge = GetId(IdType.SearchFolder, Resources.GUID_Set_Maximum_Password_Age, host)
        ID_Search_EnforceComplexPassword = GetId(IdType.SearchFolder, Resources.GUID_Enforce_Password_Complexity, host)
        ID_Search_EnforceScreensaver = GetId(IdType.SearchFolder, Resources.GUID_Enforce_Screensaver, host)
        ID_Search_DisableLocalAdminTools = GetId(IdType.SearchFolder, Resources.GUID_Disable_Local_Admin_Tools, host)
        ID_Search_EnforceUAC = GetId(IdType.SearchFolder, Resources.GUID_Enforce_UAC, host)
        ID_Search_DisableSetupAndInstall = GetId(IdType.SearchFolder, Resources.GUID_Disallow_Setup_Install, host)
        ID_Search_DisableMSI = GetId(IdType.SearchFolder, Resources.GUID_Disable_Windows_Installer, host)

        ID_Group_BlockWin10Keylog = GetId(IdType.GroupFolder, Resources.GUID_Disable_Windows10_Keylogging, host)
        ID_Group_EnableLogonMessage = GetId(IdType.GroupFolder, Resources.GUID_Enable_Logon_Message, host)
        ID_Group_EnableSmartScreen = GetId(IdType.GroupFolder, Resources.GUID_Enable_Smartscreen, host)
        ID_Group_DisableUPnP = GetId(IdType.GroupFolder, Resources.GUID_Disable_UPnP, host)
        ID_Group_DisableAutorun = GetId(IdType.GroupFolder, Resources.GUID_Disable_AutoRun, host)
        ID_Group_DisableAppDataExe = GetId(IdType.GroupFolder, Resources.GUID_Disable_Appdata_Exe, host)
        ID_Group_DisableRDP = GetId(IdType.GroupFolder, Resources.GUID_Disable_RDP, host)
        ' Clear Pagefile and Registry Backup get only group IDs here. The search block below
        ' resolves nothing for these two GUIDs.
        ID_Group_ClearPagefile = GetId(IdType.GroupFolder, Resources.GUID_Flush_Pagefile, host)
        ID_Group_BackupRegistry = GetId(IdType.GroupFolder, Resources.GUID_Enable_Reg_Backup, host)

        ID_Search_BlockWin10Keylog = GetId(IdType.SearchFolder, Resources.GUID_Disable_Windows10_Keylogging, host)
        ID_Search_EnableLogonMessage = GetId(IdType.SearchFolder, Resources.GUID_Enable_Logon_Message, host)
        ID_Search_EnableSmartScreen = GetId(IdType.SearchFolder, Resources.GUID_Enable_Smartscreen, host)
        ID_Search_DisableUPnP = GetId(IdType.SearchFolder, Resources.GUID_Disable_UPnP, host)
        ID_Search_DisableAutorun = GetId(IdType.SearchFolder, Resources.GUID_Disable_AutoRun, host)
        ID_Search_DisableAppDataExe = GetId(IdType.SearchFolder, Resources.GUID_Disable_Appdata_Exe, host)
        ID_Search_DisableRDP = GetId(IdType.SearchFolder, Resources.GUID_Disable_RDP, host)


        ID_Group_DisableOpticalWrite = GetId(IdType.GroupFolder, Resources.GUID_Disable_Optical_Write, host)
        ID_Group_DisableOpticalReadWrite = GetId(IdType.GroupFolder, Resources.GUID_Disable_Optical_Read_Write, host)
        ID_Group_EnableUSBWatch = GetId(IdType.GroupFolder, Resources.GUID_Enable_USB_Watch, host)
        ID_Group_EnableUSBWall = GetId(IdType.GroupFolder, Resources.GUID_Enable_USB_Wall, host)
        ID_Group_DisableUSBWrite = GetId(IdType.GroupFolder, Resources.GUID_Disable_USB_Write, host)
        ID_Group_DisableUSBReadWrite = GetId(IdType.GroupFolder, Resources.GUID_Disable_USB_Read_Write, host)
        ID_Group_DisableCloudStorage = GetId(IdType.GroupFolder, Resources.GUID_Disable_Cloud_Storage, host)
        ID_Group_ScheduleFreeSpaceDelete = GetId(IdType.GroupFolder, Resources.GUID_Schedule_FreeSpace_Delete, host)

        ID_Search_DisableOpticalWrite = GetId(IdType.SearchFolder, Resources.GUID_Disable_Optical_Write, host)
        ID_Search_DisableOpticalReadWrite = GetId(IdType.SearchFolder, Resources.GUID_Disable_Optical_Read_Write, host)
        ID_Search_EnableUSBWatch = GetId(IdType.SearchFolder, Resources.GUID_Enable_USB_Watch, host)
        ID_Search_EnableUSBWall = GetId(IdType.SearchFolder, Resources.GUID_Enable_USB_Wall, host)
        ID_Search_DisableUSBWrite = GetId(IdType.SearchFolder, Resources.GUID_Disable_USB_Write, host)
        ID_Search_DisableUSBReadWrite = GetId(IdType.SearchFolder, Resources.GUID_Disable_USB_Read_Write, host)
        ID_Search_DisableCloudStorage = GetId(IdType.SearchFolder, Resources.GUID_Disable_Cloud_Storage, host)
        ID_Search_ScheduleFreeSpaceDelete = GetId(IdType.SearchFolder, Resources.GUID_Schedule_FreeSpace_Delete, host)

        ID_Group_UninstallBlacklisted = GetId(IdType.GroupFolder, Resources.GUID_Uninstall_Blacklisted, host)
        ID_Group_PreventWebmail = GetId(IdType.GroupFolder, Resources.GUID_Prevent_Webmail, host)
        ID_Group_PreventSocialMedia = GetId(IdType.GroupFolder, Resources.GUID_Prevent_Social_Media, host)
        ID_Group_DisableWinStore = GetId(IdType.GroupFolder, Resources.GUID_Disable_Windows_Store, host)
        ID_Group_DisableGooglePlay = GetId(IdType.GroupFolder, Resources.GUID_Disable_Google_Play, host)
        ID_Group_DisableAppleStore = GetId(IdType.GroupFolder, Resources.GUID_Disable_Apple_Store, host)
        ID_Group_DisableOfficeMacros = GetId(IdType.GroupFolder, Resources.GUID_Disable_Office_Macros, host)
        ID_Group_DisableOfficeOLE = GetId(IdType.GroupFolder, Resources.GUID_Disable_Office_OLE, host)

        ID_Search_UninstallBlacklisted = GetId(IdType.SearchFolder, Resources.GUID_Uninstall_Blacklisted, host)
        ID_Search_PreventWebmail = GetId(IdType.SearchFolder, Resources.GUID_Prevent_Webmail, host)
        ID_Search_PreventSocialMedia = GetId(IdType.SearchFolder, Resources.GUID_Prevent_Social_Media, host)
        ID_Search_DisableWinStore = GetId(IdType.SearchFolder, Resources.GUID_Disable_Windows_Store, host)
        ID_Search_DisableGooglePlay = GetId(IdType.SearchFolder, Resources.GUID_Disable_Google_Play, host)
        ID_Search_DisableAppleStore = GetId(IdType.SearchFolder, Resources.GUID_Disable_Apple_Store, host)
        ID_Search_DisableOfficeMacros = GetId(IdType.SearchFolder, Resources.GUID_Disable_Office_Macros, host)
        ID_Search_DisableOfficeOLE = GetId(IdType.SearchFolder, Resources.GUID_Disable_Office_OLE, host)

        ID_Group_EnableFirewallWorkstation = GetId(IdType.GroupFolder, Resources.GUID_Enable_Firewall_Workstation, host)
        ID_Group_EnableFirewallServer = GetId(IdType.GroupFolder, Resources.GUID_Enable_Firewall_Server, host)
        ID_Group_DisableLMHash = GetId(IdType.GroupFolder, Resources.GUID_Disable_LM_Hash, host)
        ID_Group_AuditNTLMTraffic = GetId(IdType.GroupFolder, Resources.GUID_Audit_NTLM, host)
        ID_Group_DisableNTLMv1 = GetId(IdType.GroupFolder, Resources.GUID_Disable_NTLM, host)
        ID_Group_DisableNetBIOS = GetId(IdType.GroupFolder, Resources.GUID_Disable_NetBIOS, host)
        ID_Group_DisableIPv6 = GetId(IdType.GroupFolder, Resources.GUID_Disable_IPv6, host)
        ID_Group_DisableIGMP = GetId(IdType.GroupFolder, Resources.GUID_Disable_IGMP, host)
        ID_Group_DisableSMBv1 = GetId(IdType.GroupFolder, Resources.GUID_Disable_SMBv1, host)

        ID_Search_EnableFirewallWorkstation = GetId(IdType.SearchFolder, Resources.GUID_Enable_Firewall_Workstation, host)
        ID_Search_EnableFirewallServer = GetId(IdType.SearchFolder, Resources.GUID_Enable_Firewall_Server, host)
        ID_Search_DisableLMHash = GetId(IdType.SearchFolder, Resources.GUID_Disable_LM_Hash, host)
        ID_Search_AuditNTLMTraffic = GetId(IdType.SearchFolder, Resources.GUID_Audit_NTLM, host)
        ID_Search_DisableNTLMv1 = GetId(IdType.SearchFolder, Resources.GUID_Disable_NTLM, host)
        ID_Search_DisableNetBIOS = GetId(IdType.SearchFolder, Resources.GUID_Disable_NetBIOS, host)
        ID_Search_DisableIPv6 = GetId(IdType.SearchFolder, Resources.GUID_Disable_IPv6, host)
        ID_Search_DisableIGMP = GetId(IdType.SearchFolder, Resources.GUID_Disable_IGMP, host)
        ID_Search_DisableSMBv1 = GetId(IdType.SearchFolder, Resources.GUID_Disable_SMBv1, host)

        ID_Group_LogLogonEvents = GetId(IdType.GroupFolder, Resources.GUID_Log_Logon_Events, host)
        ID_Group_EnableLogonReporting = GetId(IdType.GroupFolder, Resources.GUID_Enable_Logon_Reporting, host)
        ID_Group_EnhanceSecurityEvents = GetId(IdType.GroupFolder, Resources.GUID_Enhance_Security_Logging, host)
        ID_Group_MonitorEventlogClearing = GetId(IdType.GroupFolder, Resources.GUID_Monitor_Eventlog_Clearing, host)
        ID_Group_AlertExcessiveLogonFailures = GetId(IdType.GroupFolder, Resources.GUID_Alert_Excessive_Logon_Failures, host)
        ID_Group_RansomwareMonitor = GetId(IdType.GroupFolder, Resources.GUID_Ransomware_Monitor, host)
        ID_Group_UnencryptedDiskAlert = GetId(IdType.GroupFolder, Resources.GUID_Unencrypted_DIsk_Monitor, host)

        ID_Search_LogLogonEvents = GetId(IdType.SearchFolder, Resources.GUID_Log_Logon_Events, host)
        ID_Search_EnableLogonReporting = GetId(IdType.SearchFolder, Resources.GUID_Enable_Logon_Reporting, host)
        ID_Search_EnhanceSecurityEvents = GetId(IdType.SearchFolder, Resources.GUID_Enhance_Security_Logging, host)
        ID_Search_MonitorEventlogClearing = GetId(IdType.SearchFolder, Resources.GUID_Monitor_Eventlog_Clearing, host)
        ID_Search_AlertExcessiveLogonFailures = GetId(IdType.SearchFolder, Resources.GUID_Alert_Excessive_Logon_Failures, host)
        ID_Search_RansomwareMonitor = GetId(IdType.SearchFolder, Resources.GUID_Ransomware_Monitor, host)
        ID_Search_UnencryptedDiskAlert = GetId(IdType.SearchFolder, Resources.GUID_Unencrypted_DIsk_Monitor, host)

    End Sub

    ''' <summary>
    ''' Builds one INSERT statement for labtech.mastergroups and runs it through host.SetSQL.
    ''' ParentId is the ID of the direct parent group. ParentName is read only for delivery groups,
    ''' where it becomes the last segment of the group path. guid is stored on the row and, for
    ''' delivery groups, also finds the search that the group is linked to.
    ''' </summary>
    Private Shared Sub CreateGroup(groupName As String, ParentId As String, guid As String, deliveryGroup As Boolean, host As IControlCenter, Optional ParentName As String = Nothing)
        Dim groupPath As String = Nothing
        ' Keeps the original single parent ID before the delivery branch appends to ParentId.
        ' Strings are immutable, so this copy stays unchanged, and it is the value written
        ' unquoted into the ParentID column.
        Dim ParentIdList As String = ParentId
        ' Defaults describe a plain group. The delivery branch overwrites all three values below.
        Dim grpType As String = "1"
        Dim grpMaster As String = "0"

        Dim grpLimitToParent As String = "0"

        ' A delivery group lists the top ThirdWall group as a second parent. For example, ParentId
        ' "12" with a top group ID of "3" becomes "12,3", and the Parents column then reads
        ' ",12,3,".
        If deliveryGroup Then
            ParentId += "," + ThirdWallTopGroupId
            ' When ParentName is omitted, VB string concatenation treats Nothing as an empty
            ' string, so the path simply ends in a dot.
            groupPath = Resources.ThirdWall_GroupFolder_ + "." + ParentName
            grpType = "2"
            grpLimitToParent = "2"
            ' The search whose GUID matches this group's GUID supplies the value stored in
            ' grpMaster. This is an IdType.Search lookup, not the IdType.SearchFolder lookup used
            ' in GetThirdWallObjectVars.
            grpMaster = CStr(GetId(IdType.Search, guid, host))
        Else
            groupPath = Resources.ThirdWall_GroupFolder_
        End If
        Try
            ' Doubles backslashes and single quotes so the name and path can sit inside
            ' single-quoted string literals in the statement. The escaped name is used both for
            ' Name and as the last part of FullName.
            Dim sqlName As String = groupName.ToString.Replace("\", "\\").Replace("'", "''")
            Dim sqlPath As String = groupPath.Replace("\", "\\").Replace("'", "''")
            ' Values bind to the column list by position, so adding or removing a column means
            ' changing the value at the same position. Format arguments: {0} single parent ID, {1}
            ' parent list, {3}.{4} path.name for FullName, {5} the resource date, {6} the GUID.
            ' {2} is never referenced. The name and the grp* values are concatenated into the
            ' format string itself, not passed as arguments, so a name containing { or } makes
            ' String.Format throw, and the Catch below logs it.
            Dim command = String.Format("INSERT INTO   " +
"labtech.mastergroups " +
"  (    " +
    "`ParentID`   " +
    ",`Parents`   " +
    ",`Children`   " +
    ",`depth`   " +
    ",`Name`   " +
    ",`FullName`   " +
",`Permissions`   " +
",`Template`   " +
",`AutoJoinScript`   " +
",`Master`   " +
",`LimitToParent`   " +
",`Control`   " +
",`ControlID`   " +
",`Notes`   " +
",`MaintenanceID`   " +
",`MaintWindowApplied`   " +
",`GroupType`   " +
",`Priority`   " +
",`GUID`   " +
",`assetID`   " +
",`NetworkPermissions`   " +
",`NetworkJoin`   " +
",`NetworkJoinOptions`   " +
",`ContactPermissions`   " +
",`ContactJoin`   " +
",`ContactJoinOptions`   " +
") " +
"VALUES   " +
"(     " +
"{0} " +
"   " +
",',{1},'   " +
",''   " +
    ",'" + grpType + "'   " +
    ",'" + sqlName + "'   " +
",'{3}.{4}'   " +
",0   " +
",0   " +
    ",'" + grpMaster + "'   " +
    ",'" + grpLimitToParent + "'   " +
",1   " +
",0   " +
",0   " +
",''   " +
",0   " +
    ",'{5}'   " +
",0   " +
",5   " +
    ",'{6}'   " +
",NULL   " +
",NULL   " +
",NULL   " +
",NULL   " +
",NULL   " +
",NULL   " +
",NULL   " +
");", ParentIdList, ParentId, sqlName, sqlPath, sqlName, Resources.ThirdWall_Date_, guid)
            ' Only these two group names produce an "Adding group" log entry. Every other name is
            ' inserted without one.
            If groupName = "Disable Terminal Server" OrElse groupName = "Enable Clear Pagefile" Then Globals.Logevent("Adding group: " + groupName.ToString())
            ' The row is written only if building the command succeeded. An error from SetSQL
            ' lands in the same Catch.
            host.SetSQL(command)
        Catch e As Exception
            ' The exception is logged and not rethrown, so the caller cannot tell whether the
            ' group was created. Code that needs the new row must look it up again, for example
            ' through GetThirdWallObjectVars.
            Globals.Logevent(MethodBase.GetCurrentMethod().ToString + " threw exception: " + e.GetBaseException.ToString + "- " + e.Message)
        End Try
    End Sub

End Class

' Clears version-1 records and files and upgrades the v2 database to v2.2. The v1 routines pass a
' fixed list of script GUIDs to RemoveRecordFromTable for several record types, and separately
' delete the v1 script folder on the transfer share. The upgrade works in order: it adds the new
' location and computer columns, registers policies 53 and 54, sets location defaults and pads
' existing profiles. It then builds a search, group and group agent for each new policy and
' inserts two dataviews. Later steps find earlier results through GetId lookups keyed by the same
' GUID. Every routine catches its own exceptions and logs them with host.LogMessage, so callers
' continue after a failure.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports LabTech.Interfaces
Imports LabTech.Extensions
Imports System.Web
Imports Microsoft.VisualBasic.FileIO
Imports System.Text.RegularExpressions
Imports System.Reflection
Imports System.ServiceProcess

Partial Public Class TWInstaller


#Region "V1 Updates"
        
    ''' <summary>
    ''' Removes group-script records for each v1 script GUID (28 forward scripts) and then for their
    ''' UNDO counterparts (25), passing only the record type and GUID. All calls share one Try, so
    ''' the first exception skips every later removal; it is logged, not rethrown.
    ''' </summary>
    Private Shared Sub RemoveV1ScriptsFromGroup(ByVal host As IControlCenter)
        Try
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Alert_On_Unencrypted_Disk_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Block_MS_Accounts_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Disable_Autorun_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Disable_Guest_Acct_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Disable_IGMP_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Disable_IPv6_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Disable_LM_NTLM_v1_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Disable_Local_Hash_Storage_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Disable_SMBv1_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Disable_UPnP_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Disable_Windows_Installer_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Disable_Windows_Store_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Disable_Write_USB_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Enable_Logon_Message_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Enable_Max_PW_Age_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Enable_Min_PW_Length_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Enable_Security_Event_Logging_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Enable_UAC_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Enforce_Protected_ScreenSaver_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Log_All_Logon_Events_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Monitor_Eventlog_Clearing_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Rename_Local_Admin_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Audit_NTLM_Traffic_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Restrict_Local_Admin_Tools_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Secure_FreeSpace_Delete_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Emergency_Lockout_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Isolate_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_Annihilate_GUID_, host, Nothing)

            ' The UNDO scripts are removed with the same IdType.GroupScript type as the forward
            ' scripts above. The two lists are not the same length, so a GUID added to one list
            ' must be added to the other by hand.
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_UNDO_Alert_On_Unencrypted_Disk_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_UNDO_Block_MS_Accounts_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_UNDO_Disable_Autorun_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_UNDO_Disable_Guest_Acct_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_UNDO_Disable_IGMP_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_UNDO_Disable_IPv6_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_UNDO_Disable_LM_NTLM_v1_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_UNDO_Disable_Local_Hash_Storage_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_UNDO_Disable_SMBv1_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_UNDO_Disable_UPnP_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_UNDO_Disable_Windows_Installer_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_UNDO_Disable_Windows_Store_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_UNDO_Disable_Write_USB_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_UNDO_Emergency_Lockout_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_UNDO_Enable_Logon_Message_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_UNDO_Enable_Max_PW_Age_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_UNDO_Enable_Min_PW_Length_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_UNDO_Enable_Security_Event_Logging_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_UNDO_Enable_UAC_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_UNDO_Enforce_Protected_ScreenSaver_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_UNDO_Isolate_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_UNDO_Log_All_Logon_Events_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_UNDO_Monitor_Eventlog_Clearing_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_UNDO_Rename_Local_Admin_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_UNDO_Audit_NTLM_Traffic_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupScript, TWv1_Script_UNDO_Restrict_Local_Admin_Tools_GUID_, host, Nothing)

        Catch ex As Exception
            ' The log line holds the current method's signature, the innermost exception's full
            ' text and the outer message, which tells this routine's failures apart from those of
            ' its siblings.
            host.LogMessage([MethodBase].GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs three passes over the same 24 v1 script GUIDs, each with a different record type:
    ''' alerts, alert template lines, then group agents. Emergency lockout, isolate, annihilate and
    ''' secure free-space delete are removed only in RemoveV1ScriptsFromGroup, not here.
    ''' </summary>
    Private Shared Sub RemoveV1AlertTemplates(ByVal host As IControlCenter)

        Try
            ' First pass: alert records keyed by the script GUIDs themselves.
            ' RemoveRecordFromTable gets no other key, so the GUID must identify the record within
            ' each IdType.
            RemoveRecordFromTable(IdType.Alert, TWv1_Script_Alert_On_Unencrypted_Disk_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Alert, TWv1_Script_Block_MS_Accounts_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Alert, TWv1_Script_Disable_Autorun_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Alert, TWv1_Script_Disable_Guest_Acct_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Alert, TWv1_Script_Disable_IGMP_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Alert, TWv1_Script_Disable_IPv6_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Alert, TWv1_Script_Disable_LM_NTLM_v1_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Alert, TWv1_Script_Disable_Local_Hash_Storage_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Alert, TWv1_Script_Disable_SMBv1_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Alert, TWv1_Script_Disable_UPnP_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Alert, TWv1_Script_Disable_Windows_Installer_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Alert, TWv1_Script_Disable_Windows_Store_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Alert, TWv1_Script_Disable_Write_USB_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Alert, TWv1_Script_Enable_Logon_Message_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Alert, TWv1_Script_Enable_Max_PW_Age_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Alert, TWv1_Script_Enable_Min_PW_Length_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Alert, TWv1_Script_Enable_Security_Event_Logging_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Alert, TWv1_Script_Enable_UAC_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Alert, TWv1_Script_Enforce_Protected_ScreenSaver_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Alert, TWv1_Script_Log_All_Logon_Events_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Alert, TWv1_Script_Monitor_Eventlog_Clearing_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Alert, TWv1_Script_Rename_Local_Admin_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Alert, TWv1_Script_Audit_NTLM_Traffic_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Alert, TWv1_Script_Restrict_Local_Admin_Tools_GUID_, host, Nothing)

            ' Second pass: template lines for the same 24 GUIDs, in the same order as above. A
            ' failure here leaves the group-agent pass below undone.
            RemoveRecordFromTable(IdType.AlertTemplateLines, TWv1_Script_Alert_On_Unencrypted_Disk_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.AlertTemplateLines, TWv1_Script_Block_MS_Accounts_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.AlertTemplateLines, TWv1_Script_Disable_Autorun_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.AlertTemplateLines, TWv1_Script_Disable_Guest_Acct_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.AlertTemplateLines, TWv1_Script_Disable_IGMP_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.AlertTemplateLines, TWv1_Script_Disable_IPv6_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.AlertTemplateLines, TWv1_Script_Disable_LM_NTLM_v1_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.AlertTemplateLines, TWv1_Script_Disable_Local_Hash_Storage_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.AlertTemplateLines, TWv1_Script_Disable_SMBv1_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.AlertTemplateLines, TWv1_Script_Disable_UPnP_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.AlertTemplateLines, TWv1_Script_Disable_Windows_Installer_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.AlertTemplateLines, TWv1_Script_Disable_Windows_Store_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.AlertTemplateLines, TWv1_Script_Disable_Write_USB_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.AlertTemplateLines, TWv1_Script_Enable_Logon_Message_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.AlertTemplateLines, TWv1_Script_Enable_Max_PW_Age_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.AlertTemplateLines, TWv1_Script_Enable_Min_PW_Length_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.AlertTemplateLines, TWv1_Script_Enable_Security_Event_Logging_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.AlertTemplateLines, TWv1_Script_Enable_UAC_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.AlertTemplateLines, TWv1_Script_Enforce_Protected_ScreenSaver_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.AlertTemplateLines, TWv1_Script_Log_All_Logon_Events_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.AlertTemplateLines, TWv1_Script_Monitor_Eventlog_Clearing_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.AlertTemplateLines, TWv1_Script_Rename_Local_Admin_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.AlertTemplateLines, TWv1_Script_Audit_NTLM_Traffic_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.AlertTemplateLines, TWv1_Script_Restrict_Local_Admin_Tools_GUID_, host, Nothing)

            ' Third pass: group-agent records for the same GUIDs. Any exception in the three
            ' passes ends the whole method, so later records stay in place until a rerun.
            RemoveRecordFromTable(IdType.GroupAgent, TWv1_Script_Alert_On_Unencrypted_Disk_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupAgent, TWv1_Script_Block_MS_Accounts_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupAgent, TWv1_Script_Disable_Autorun_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupAgent, TWv1_Script_Disable_Guest_Acct_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupAgent, TWv1_Script_Disable_IGMP_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupAgent, TWv1_Script_Disable_IPv6_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupAgent, TWv1_Script_Disable_LM_NTLM_v1_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupAgent, TWv1_Script_Disable_Local_Hash_Storage_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupAgent, TWv1_Script_Disable_SMBv1_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupAgent, TWv1_Script_Disable_UPnP_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupAgent, TWv1_Script_Disable_Windows_Installer_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupAgent, TWv1_Script_Disable_Windows_Store_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupAgent, TWv1_Script_Disable_Write_USB_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupAgent, TWv1_Script_Enable_Logon_Message_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupAgent, TWv1_Script_Enable_Max_PW_Age_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupAgent, TWv1_Script_Enable_Min_PW_Length_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupAgent, TWv1_Script_Enable_Security_Event_Logging_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupAgent, TWv1_Script_Enable_UAC_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupAgent, TWv1_Script_Enforce_Protected_ScreenSaver_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupAgent, TWv1_Script_Log_All_Logon_Events_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupAgent, TWv1_Script_Monitor_Eventlog_Clearing_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupAgent, TWv1_Script_Rename_Local_Admin_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupAgent, TWv1_Script_Audit_NTLM_Traffic_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupAgent, TWv1_Script_Restrict_Local_Admin_Tools_GUID_, host, Nothing)

        Catch ex As Exception
            host.LogMessage([MethodBase].GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Deletes the ThirdWall subfolder of the transfer share's scripts directory, with everything
    ''' inside it. If the folder does not exist, it returns without logging anything.
    ''' </summary>
    Public Shared Sub RemoveTWv1VbsScripts(ByVal  host As IControlCenter)
        ' The share root comes from the lltshare environment variable of the running process, with
        ' the fixed relative path appended.
        Dim transDir As String = Environment.GetEnvironmentVariable("lltshare") + "\Transfer\scripts\ThirdWall"

        Try
            ' A missing folder means there is nothing to remove, so this is a normal exit rather
            ' than an error.
            If Not Directory.Exists(transDir) Then
                Exit Sub
            End If

            'Delete the ThirdWall scripts folder in the transfer share with all its contents
            Try
                ' DeleteAllContents removes nested folders and files recursively. A locked file or
                ' a permission error throws, and the inner handler logs it, so the folder may be
                ' left partly deleted.
                My.Computer.FileSystem.DeleteDirectory(transDir.ToString(), DeleteDirectoryOption.DeleteAllContents)

            Catch ex As Exception
                host.LogMessage([MethodBase].GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            End Try
        Catch ex As Exception
            ' The outer handler catches anything raised outside the delete itself. Both handlers
            ' write the same message format.
            host.LogMessage([MethodBase].GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

#End Region

#Region "V2 to V2.2 Update"

    ''' <summary>
    ''' Upgrades v2 data to v2.2. First come schema changes, then policy rows, location defaults and
    ''' profile padding; then the RDP and USB search/group/agent chains; then two dataviews. Steps
    ''' run in sequence under one Try, so an exception stops the remaining steps and nothing already
    ''' run is rolled back.
    ''' </summary>
    Public Shared Sub UpdateTwoToTwoPointTwo(ByVal host As IControlCenter)
        Try
            ' Marks the start in the plugin's own log, so a missing completion entry shows the
            ' conversion stopped partway.
            Logevent("Starting ThirdWall v2 to v2.2 conversion")
            'Add USB wall and Disable RDP columns to location table
            Dim AddUsbWallSettings As String = "ALTER TABLE plugin_tw_locationvalues ADD twnEnableUsbWall TINYTEXT NOT NULL AFTER twnBlockMsAccounts;"
            ' Each AFTER clause names a column that must already exist: twnDisableRdp is placed
            ' after twnEnableUsbWall, so the statements must run in the order below.
            Dim AddDisableRDPSettings As String = "ALTER TABLE plugin_tw_locationvalues ADD twnDisableRdp TINYTEXT NOT NULL AFTER twnEnableUsbWall;"
            ' Computer-level columns are TINYINT(1) flags; the next statement sets their default
            ' to '0' in a separate ALTER.
            Dim AddUsbCompSetting As String = "ALTER TABLE plugin_tw_computervalues ADD twcDoNotEnableUsbWall TINYINT(1) NOT NULL AFTER twtDoNotBlockMsAccounts;"
            Dim SetUsbCompSetting As String = "ALTER TABLE plugin_tw_computervalues ALTER twcDoNotEnableUsbWall SET DEFAULT '0';"
            ' twcDoNotDisableRdp is placed after twcDoNotEnableUsbWall, so AddUsbCompSetting must
            ' run first.
            Dim AddDisableRDPComp As String = "ALTER TABLE plugin_tw_computervalues ADD twcDoNotDisableRdp TINYINT(1) NOT NULL AFTER twcDoNotEnableUsbWall;"
            Dim SetDisableRDPComp As String = "ALTER TABLE plugin_tw_computervalues ALTER twcDoNotDisableRdp SET DEFAULT '0';"

            'Add new policies to policy index
            Dim AddUsbWallPolicy As String = "INSERT INTO plugin_tw_policyindex VALUES(53, 'twnEnableUsbWall', 'twcDoNotEnableUsbWall', 'Enable USB Wall', 'Don\'t Enable USB Wall');"
            ' Policy IDs 53 and 54 are fixed here. The group agents created below pass "53" and
            ' "54" as strings, and these must match these rows.
            Dim AddDisableRDPPolicy As String = "INSERT INTO plugin_tw_policyindex VALUES(54, 'twnDisableRdp', 'twcDoNotDisableRdp', 'Disable Terminal Server Services', 'Don\'t Disable Terminal Server Services');"

            ' Runs all schema changes before the policy inserts, in the order the AFTER clauses
            ' require.
            host.GetSQL(AddUsbWallSettings)
            host.GetSQL(AddDisableRDPSettings)
            host.GetSQL(AddUsbCompSetting)
            host.GetSQL(SetUsbCompSetting)
            host.GetSQL(AddDisableRDPComp)
            host.GetSQL(SetDisableRDPComp)

            host.GetSQL(AddUsbWallPolicy)
            host.GetSQL(AddDisableRDPPolicy)

            'Set the default value for the location table
            Dim locSet As String = "UPDATE plugin_tw_locationvalues SET `twnEnableUsbWall` = 0, `twnDisableRdp` = 0;"
            ' Sets both new policy columns to 0 on every location row, so neither policy starts
            ' enabled anywhere.
            host.GetSQL(locSet)

            'Update any existing profiles with the newly added policies
            UpdateProfilesToTwoPointTwo(host)

            'Add disable RDP policy to the OS Security group
            Dim searchId = GetId(IdType.SearchFolder, My.Resources.ThirdWall_Plugin_GUID_, host)
            ' Creates the RDP search in the plugin's search folder, matching on the location
            ' column twnDisableRdp with twcDoNotDisableRdp as the computer-level exclusion.
            ' GUID_Disable_RDP is then reused as the key for the group and group agent.
            CreateSearch("Disable Terminal Server", False, "twnDisableRdp", "twcDoNotDisableRdp", searchId, My.Resources.GUID_Disable_RDP, host)
            Dim osSecId = GetId(IdType.GroupFolder, My.Resources.GUID_OS_Security, host)
            CreateGroup("Disable Terminal Server", osSecId.ToString, My.Resources.GUID_Disable_RDP, True, host, "OS Security")
            ' These lookups find the group and search just created by their shared GUID, so
            ' CreateSearch and CreateGroup must have run first.
            Dim groupId = GetId(IdType.GroupFolder, My.Resources.GUID_Disable_RDP, host)
            Dim gSearchId = GetId(IdType.SearchFolder, My.Resources.GUID_Disable_RDP, host)
            ' "54" ties this agent to the policy-index row inserted above for disabling Terminal
            ' Server services.
            CreateGroupAgent(groupId, gSearchId, "Disable RDP Services", 300, "54", My.Resources.GUID_Disable_RDP, host)

            'Add USB wall policy to Data IO group
            CreateSearch("Enable USB Wall", False, "twnEnableUsbWall", "twcDoNotEnableUsbWall", searchId, My.Resources.GUID_Enable_USB_Wall, host)
            Dim dioId = GetId(IdType.GroupFolder, My.Resources.GUID_IO_Security, host)
            CreateGroup("Enable USB Wall", dioId.ToString, My.Resources.GUID_Enable_USB_Wall, True, host, "Data IO Security")
            Dim thirdwallGroupId = GetId(IdType.GroupFolder, My.Resources.GUID_Enable_USB_Wall, host)
            Dim thirdwallGSearchId = GetId(IdType.SearchFolder, My.Resources.GUID_Enable_USB_Wall, host)
            ' "53" matches the USB wall row in the policy index.
            CreateGroupAgent(thirdwallGroupId, thirdwallGSearchId, "Enable USB Wall", 300, "53", My.Resources.GUID_Enable_USB_Wall, host)

            'Create the USB File Transfer dataview
            Dim parentDvId = GetId(IdType.DataviewFolder, My.Resources.ThirdWall_Plugin_GUID_, host)
            ' Builds the USB file-transfer dataview by inserting a row directly. FieldList columns
            ' come from plugin_tw_usbvalues joined to computers on ComputerID, and ColumnList
            ' gives their display order. INSERT IGNORE makes MySQL skip a row that conflicts with
            ' a unique key instead of failing. The parent folder ID and GUID are concatenated into
            ' the text.
            Dim dvSql = "INSERT IGNORE INTO `dataviews`(`Name`, `FieldList`, `ColumnList`, `HiddenList`, `SQLBody`, `IDColumn`, `SQLWhere`, `FolderID`, `ClientLink`, `ComputerLink`, `SortField`, `GroupField`, `SortOrder`, `FilterControl`, `FormatControl`, `LocationLink`, `IconControl`, `SystemPermission`, `SystemPermissionHigh`, `UserClassName`, `GUID`) " & _
                    "VALUES ('USBWall File Transfer Audit', " & _
                    "'Computers.ComputerID as `Agent ID`, " & _
                    "Computers.Name as `Computer Name`, " & _
                    " Computers.ClientID as `Client ID`, " & _
                    " lvs.`controlValueID` as `Index`, " & _
                    "  lvs.`TransferTimeDate` as `Transfer Time`, " & _
                    "  computers.`LocationID` as `Location ID`, " & _
                    "  lvs.`TransferUser` as `User`, " & _
                    "  lvs.`TransferTarget` as `File Transfered`'," & _
                    "'Client ID," & _
                    "Agent ID," & _
                    "Computer Name," & _
                    "Index," & _
                    "Transfer Time," & _
                    "Location ID," & _
                    "User," & _
                    "File Transfered'," & _
                    "''," & _
                    "'FROM `plugin_tw_usbvalues` lvs inner join computers  using (ComputerID)', " & _
                    "'Computers.ComputerID'," & _
                    "''," & _
                    "'" & parentDvId & "', " & _
                    "'Computers.ClientID', " & _
                    "'Computers.ComputerID', " & _
                    "'Computer', " & _
                    "' ', 0, ' ', " & _
                    "' ', " & _
                    "'Computers.LocationID', " & _
                    "'', " & _
                    "0, " & _
                    "0, " & _
                    "' ', " & _
                    "'" & My.Resources.GUID_Dataview_USB_Wall & "');"
            ' String.Format gets no arguments, so the text passes through unchanged as long as it
            ' has no braces; adding a brace to the SQL would make it throw.
            host.SetSQL(String.Format(dvSql))

            'Create the ThirdWall Enabled Policy dataview in the same folder
            dvSql = "INSERT IGNORE INTO `dataviews`(`Name`, `FieldList`, `ColumnList`, `HiddenList`, `SQLBody`, `IDColumn`, `SQLWhere`, `FolderID`, `ClientLink`, `ComputerLink`, `SortField`, `GroupField`, `SortOrder`, `FilterControl`, `FormatControl`, `LocationLink`, `IconControl`, `SystemPermission`, `SystemPermissionHigh`, `UserClassName`, `GUID`) " & _
                    "VALUES ('Thirdwall Enabled Policy'," & _
                    " 'cls.Name as `Client Name`, locations.Name as `Location`, locations.LocationID as `LocationID`, pol.`policyDisplayName` as `Thirdwall Policy`, dvs.`EventDate` as `Enabled Date`'," & _
                    "'Client Name,Location,Thirdwall Policy,Enabled Date'," & _
                    "''," & _
                    "'FROM locations INNER JOIN clients cls ON cls.ClientID = locations.ClientID INNER JOIN `plugin_tw_datevalues` dvs ON dvs.`LocationId` = locations.LocationId INNER JOIN `plugin_tw_policyindex` pol ON dvs.`EventTarget` = pol.`TWId`', " & _
                    "'locations.LocationID'," & _
                    "' '," & _
                    "'" & parentDvId & "', " & _
                    "'locations.ClientID', " & _
                    "' ', " & _
                    "'Client Name', " & _
                    "' ', 0, ' ', " & _
                    "'Thirdwall Policy,1,FFFFFF,FF1111,2,,0,,,1,,0,000000,11CC11,1', " & _
                    "'locations.LocationID', " & _
                    "'30|', " & _
                    "0, " & _
                    "0, " & _
                    "' ', " & _
                    "'" & My.Resources.GUID_Dataview_TW_Utilization & "');"
            ' Inserts the second dataview, built in the same folder. It joins locations, clients,
            ' plugin_tw_datevalues and plugin_tw_policyindex (EventTarget to TWId), so each row
            ' shows a policy enabled at a location with its date, sorted by client name. The
            ' FormatControl and IconControl strings are stored exactly as written.
            host.SetSQL(String.Format(dvSql))

            ' Logged only when every step above succeeded; on an exception only host.LogMessage
            ' records the failure.
            Logevent("ThirdWall v2 to v2.2 conversion complete.")
        Catch ex As Exception
            host.LogMessage([MethodBase].GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds two policy slots to each stored profile. A profile's config is a list of values, each
    ''' followed by "*|*". Profiles holding exactly 51 values get "0*|*0*|*" appended, making 53.
    ''' Other lengths are left alone, so a second run skips profiles already padded.
    ''' </summary>
    Private Shared Sub UpdateProfilesToTwoPointTwo(ByVal host As IControlCenter)
        Try
            Dim sql = "SELECT ProfileName, profileConfig FROM plugin_tw_profiles;"
            Dim str As String = Nothing
            Using ds As DataSet = host.GetDataSet(sql)
                ' With no dataset or no rows, str stays Nothing and the method does nothing.
                If (ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0) Then
                    str = ds.GetXml()
                End If
            End Using

            If str IsNot Nothing Then
                Dim xml As New Xml.XmlDocument()
                xml.LoadXml(str)
                ' Names and configs are paired by position, which requires both columns to be
                ' non-null in every row: DataSet.GetXml leaves out elements for null values, which
                ' would shift one list against the other.
                Dim NodeList As Xml.XmlNodeList = xml.SelectNodes("/NewDataSet/Table/ProfileName")
                Dim ConfigList As Xml.XmlNodeList = xml.SelectNodes("/NewDataSet/Table/profileConfig")

                For i As Integer = 0 To NodeList.Count - 1
                    Dim name As String = NodeList.Item(i).InnerText
                    Dim config As String = ConfigList.Item(i).InnerText
                    ' Counts delimiters by the length lost when removing them, divided by 3.
                    ' Example: "1*|*0*|*" is 8 characters and "10" is 2, so (8 - 2) / 3 = 2
                    ' values.
                    Dim policyWidth As Integer = CInt((Len(config) - Len(config.Replace("*|*", ""))) / 3)
                    Logevent("PolicyWidth: " & policyWidth.ToString)
                    If policyWidth = 51 Then
                        ' The two new values are 0, matching the location defaults set above, so
                        ' existing profiles do not turn the new policies on.
                        config = config & "0*|*0*|*"
                        ' Backslashes and single quotes are doubled so the config and name read
                        ' back as the same text inside MySQL single-quoted literals.
                        Dim safeConfig As String = config.Replace("\", "\\").Replace("'", "''")
                        Dim safeName As String = name.Replace("\", "\\").Replace("'", "''")
                        ' Each profile is updated by name, so two profiles sharing a name would
                        ' both receive the last matching config.
                        Dim updateSql = "UPDATE plugin_tw_profiles SET ProfileConfig = '" & safeConfig & "' WHERE ProfileName = '" & safeName & "';"
                        host.GetSQL(updateSql)
                    End If
                Next
            End If

        Catch ex As Exception
            ' An exception here is logged and swallowed. Profiles updated before it stay updated,
            ' and UpdateTwoToTwoPointTwo continues with the group creation.
            host.LogMessage([MethodBase].GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

#End Region


End Class

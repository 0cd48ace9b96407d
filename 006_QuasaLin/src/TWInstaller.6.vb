' Tears down everything the ThirdWall plugin installs in the host database, and also creates the
' plugin's search folder and its searches. RemoveAllThirdWallComponents works in stages. With the
' default SubSection of 0 it calls itself for parts 1, 2 and 3, and each part removes one group of
' records and returns early. It then goes on to drop the plugin's stored procedures, tables, user
' classes, remote commands and a property row. DestroyComponent removes the search, group agents
' and group folder behind one policy GUID. CreateSearchFolder must run before CreateSearches,
' which looks the folder up by the plugin GUID and files each search under it; those same GUIDs
' are what the uninstall removes.
Imports System.Reflection
Imports LabTech.Interfaces
Imports ComputerPolicyControl

Partial Public Class TWInstaller

    ''' <summary>
    ''' Each call writes its own start message, so a full run with SubSection 0 logs it four times.
    ''' Every nested call has its own Try, so an exception inside part 1 is logged there and parts 2
    ''' and 3 and the final drops still run. An exception in the drop section after End Select stops
    ''' the rest of that section.
    ''' </summary>
    Public Shared Sub RemoveAllThirdWallComponents(ByVal host As IControlCenter, Optional ByVal SubSection As Integer = 0)
        Logevent("Starting ThirdWall Uninstall")
        Try
            ' Worked cases: 0 runs parts 1 to 3 through recursion and then the drops. 1, 2 or 3
            ' run only their own part and return. Any other value, say 5, matches no case and goes
            ' straight to the drops without removing the components, dataviews or reports.
            Select Case SubSection
                ' Logs each part before running it, so the log shows which of the three stages was
                ' reached if a later one stops.
                Case 0
                    Logevent("Removing 1/3 components")
                    ' The recursive calls never pass 0, so the recursion goes only one level deep.
                    RemoveAllThirdWallComponents(host, 1)
                    Logevent("Removing 2/3 components")
                    RemoveAllThirdWallComponents(host, 2)
                    Logevent("Removing 3/3 components")
                    RemoveAllThirdWallComponents(host, 3)
                    Logevent("Removal complete")
                Case 1
                    ' Every policy GUID listed here has a matching CreateSearch call in
                    ' CreateSearches. A policy added there needs a DestroyComponent line here, or
                    ' its search, agents and folder stay behind after uninstall.
                    DestroyComponent(host, My.Resources.GUID_Alert_Excessive_Logon_Failures)
                    DestroyComponent(host, My.Resources.GUID_Audit_NTLM)
                    DestroyComponent(host, My.Resources.GUID_Disable_Admin_Account)
                    DestroyComponent(host, My.Resources.GUID_Disable_Appdata_Exe)
                    DestroyComponent(host, My.Resources.GUID_Disable_Apple_Store)
                    DestroyComponent(host, My.Resources.GUID_Disable_AutoRun)
                    DestroyComponent(host, My.Resources.GUID_Disable_Cloud_Storage)
                    DestroyComponent(host, My.Resources.GUID_Disable_Google_Play)
                    DestroyComponent(host, My.Resources.GUID_Disable_Guest_Account)
                    DestroyComponent(host, My.Resources.GUID_Disable_IGMP)
                    DestroyComponent(host, My.Resources.GUID_Disable_IPv6)
                    DestroyComponent(host, My.Resources.GUID_Disable_LM_Hash)
                    DestroyComponent(host, My.Resources.GUID_Disable_Local_Admin_Tools)
                    DestroyComponent(host, My.Resources.GUID_Disable_NetBIOS)
                    DestroyComponent(host, My.Resources.GUID_Disable_NTLM)
                    DestroyComponent(host, My.Resources.GUID_Disable_Office_Macros)
                    DestroyComponent(host, My.Resources.GUID_Disable_Office_OLE)
                    DestroyComponent(host, My.Resources.GUID_Disable_Optical_Read_Write)
                    DestroyComponent(host, My.Resources.GUID_Disable_Optical_Write)
                    DestroyComponent(host, My.Resources.GUID_Disable_RDP)
                    DestroyComponent(host, My.Resources.GUID_Disable_SMBv1)
                    DestroyComponent(host, My.Resources.GUID_Disable_UPnP)
                    DestroyComponent(host, My.Resources.GUID_Disable_USB_Read_Write)
                    DestroyComponent(host, My.Resources.GUID_Disable_USB_Write)
                    DestroyComponent(host, My.Resources.GUID_Disable_Windows_Installer)
                    DestroyComponent(host, My.Resources.GUID_Disable_Windows_Store)
                    DestroyComponent(host, My.Resources.GUID_Disable_Windows10_Keylogging)
                    DestroyComponent(host, My.Resources.GUID_Disallow_Setup_Install)
                    DestroyComponent(host, My.Resources.GUID_Disble_Microsoft_Accounts)
                    DestroyComponent(host, My.Resources.GUID_Enable_Firewall_Server)
                    DestroyComponent(host, My.Resources.GUID_Enable_Firewall_Workstation)
                    DestroyComponent(host, My.Resources.GUID_Enable_Logon_Message)
                    DestroyComponent(host, My.Resources.GUID_Enable_Logon_Reporting)
                    DestroyComponent(host, My.Resources.GUID_Enable_Reg_Backup)
                    DestroyComponent(host, My.Resources.GUID_Enable_Smartscreen)
                    DestroyComponent(host, My.Resources.GUID_Enable_TWAPS)
                    DestroyComponent(host, My.Resources.GUID_Enable_USB_Watch)
                    DestroyComponent(host, My.Resources.GUID_Enable_USB_Wall)
                    DestroyComponent(host, My.Resources.GUID_Enforce_Password_Complexity)
                    DestroyComponent(host, My.Resources.GUID_Enforce_Screensaver)
                    DestroyComponent(host, My.Resources.GUID_Enforce_UAC)
                    DestroyComponent(host, My.Resources.GUID_Enhance_Security_Logging)
                    DestroyComponent(host, My.Resources.GUID_Flush_Pagefile)
                    DestroyComponent(host, My.Resources.GUID_Log_Logon_Events)
                    DestroyComponent(host, My.Resources.GUID_Monitor_Eventlog_Clearing)
                    DestroyComponent(host, My.Resources.GUID_Prevent_Social_Media)
                    DestroyComponent(host, My.Resources.GUID_Prevent_Webmail)
                    DestroyComponent(host, My.Resources.GUID_Ransomware_Monitor)
                    DestroyComponent(host, My.Resources.GUID_Rename_Local_Admin)
                    DestroyComponent(host, My.Resources.GUID_Schedule_FreeSpace_Delete)
                    DestroyComponent(host, My.Resources.GUID_Set_Local_Admin_Password)
                    DestroyComponent(host, My.Resources.GUID_Set_Maximum_Password_Age)
                    DestroyComponent(host, My.Resources.GUID_Set_Minimum_Password_Length)
                    DestroyComponent(host, My.Resources.GUID_Unencrypted_DIsk_Monitor)
                    DestroyComponent(host, My.Resources.GUID_Uninstall_Blacklisted)

                    ' These category folders are removed after the per-policy components above.
                    ' The last two are passed as literal GUID strings rather than resource
                    ' entries.
                    RemoveRecordFromTable(IdType.GroupFolder, My.Resources.GUID_Application_Security, host)
                    RemoveRecordFromTable(IdType.GroupFolder, My.Resources.GUID_IO_Security, host)
                    RemoveRecordFromTable(IdType.GroupFolder, My.Resources.GUID_Local_Built_In_Account_Management, host)
                    RemoveRecordFromTable(IdType.GroupFolder, My.Resources.GUID_Local_User_Account_Management, host)
                    RemoveRecordFromTable(IdType.GroupFolder, My.Resources.GUID_OS_Security, host)
                    RemoveRecordFromTable(IdType.GroupFolder, My.Resources.GUID_Protocol_Security, host)
                    RemoveRecordFromTable(IdType.GroupFolder, My.Resources.GUID_Security_Monitoring_Logging, host)
                    RemoveRecordFromTable(IdType.GroupFolder, "af281300-3541-4d49-9c31-005efd500a0d", host)
                    RemoveRecordFromTable(IdType.GroupFolder, "36ada872-4558-11e7-9cf9-080027ffe40d", host)

                    ' Removes the folder that CreateSearchFolder inserts under the plugin GUID,
                    ' once DestroyComponent has removed the searches it held.
                    RemoveRecordFromTable(IdType.SearchFolder, My.Resources.ThirdWall_Plugin_GUID_, host)

                    ' Select Case never falls through in Visual Basic, so inside Case 1 this test
                    ' is always true and the method returns here. The same holds for the tests
                    ' closing Cases 2 and 3.
                    If SubSection = 1 Then Return
                Case 2
                    ' The plugin GUID also keys the dataview folder and a dataview, not only the
                    ' search folder. The IdType argument is what separates these records.
                    RemoveRecordFromTable(IdType.DataviewFolder, My.Resources.ThirdWall_Plugin_GUID_, host)
                    RemoveRecordFromTable(IdType.Dataview, My.Resources.ThirdWall_Plugin_GUID_, host)

                    ' The individual dataviews are removed by their own GUIDs after the ones keyed
                    ' by the plugin GUID.
                    RemoveRecordFromTable(IdType.Dataview, My.Resources.GUID_Dataview_USB_Wall, host)
                    RemoveRecordFromTable(IdType.Dataview, My.Resources.GUID_Dataview_TW_Utilization, host)
                    RemoveRecordFromTable(IdType.Dataview, My.Resources.GUID_Dataview_Computer_Audit, host)
                    RemoveRecordFromTable(IdType.Dataview, My.Resources.GUID_Dataview_Location_Audit, host)
                    RemoveRecordFromTable(IdType.Dataview, My.Resources.GUID_Dataview_LicenseCount, host)
                    RemoveRecordFromTable(IdType.Dataview, My.Resources.GUID_Dataview_Exceptions, host)
                    RemoveRecordFromTable(IdType.Dataview, My.Resources.GUID_Dataview_Show_Isolated_Computers, host)

                    If SubSection = 2 Then Return
                Case 3
                    'reporting
                    RemoveRecordFromTable(IdType.Report, My.Resources.GUID_Report_Logon_Audit, host)
                    RemoveRecordFromTable(IdType.Report, My.Resources.GUID_Report_Client_Audit, host)
                    ' The report folder keyed by the plugin GUID is removed after the two reports
                    ' removed just above.
                    RemoveRecordFromTable(IdType.ReportFolder, My.Resources.ThirdWall_Plugin_GUID_, host)
                    ' Uses MySQL IF EXISTS syntax with backticks. Running the uninstall again
                    ' after the views are already gone raises no error from these statements.
                    host.SetSQL("DROP VIEW IF EXISTS `v_tw_audit_report`;")
                    host.SetSQL("DROP VIEW IF EXISTS `v_tw_getlogondata`;")
                    host.SetSQL("DROP VIEW IF EXISTS `v_tw_createdailylogonreport`;")
                    host.SetSQL("DROP VIEW IF EXISTS `v_tw_clientcountview`;")
                    host.SetSQL("DROP VIEW IF EXISTS `v_tw_getpolicyexceptions`;")
                    ' These two report rows are deleted straight from ltreports by fixed GUID
                    ' instead of through RemoveRecordFromTable.
                    host.SetSQL("DELETE FROM ltreports WHERE GUID = '3ac1ea4d-acc1-40c8-a919-4b3c5feb2cc8';")
                    host.SetSQL("DELETE FROM ltreports WHERE GUID = '4893ae81-7c9e-4e8c-9b78-acec9c0ea92f';")

                    ' Only a call whose SubSection matched no case reaches the statements after
                    ' End Select. With the default 0, that happens after the nested calls have
                    ' done all three parts.
                    If SubSection = 3 Then Return
            End Select

            'procedures
            DropProcedure("TW_CheckEvents", host)
            DropProcedure("TW_ClientMembersOf", host)
            DropProcedure("TW_DeleteDateValues", host)
            DropProcedure("TW_DeletePressedButton", host)
            DropProcedure("TW_DeleteProfile", host)
            DropProcedure("TW_FullLocationList", host)
            DropProcedure("TW_GetASNList", host)
            DropProcedure("TW_GetComputerValues", host)
            DropProcedure("TW_GetConfig", host)
            DropProcedure("TW_GetDateValues", host)
            DropProcedure("TW_GetDateValuesComp", host)
            DropProcedure("TW_GetLocationExceptions", host)
            DropProcedure("TW_GetLocationValues", host)
            DropProcedure("TW_PopulateIpBlockList", host)
            DropProcedure("TW_GetPressedButtons", host)
            DropProcedure("TW_GetProfileConfig", host)
            DropProcedure("TW_GetReportLastAction", host)
            DropProcedure("TW_LocationConfigUpdate", host)
            DropProcedure("TW_LocationUndo", host)
            DropProcedure("TW_SelfExcept", host)
            DropProcedure("TW_LocationInsert", host)
            DropProcedure("TW_SetComputerValues", host)
            DropProcedure("TW_SetDateValues", host)
            DropProcedure("TW_SetExeAuditFinds", host)
            DropProcedure("TW_SetLocationValues", host)
            DropProcedure("TW_SetPressedButton", host)
            DropProcedure("TW_SetButtonStatus", host)
            DropProcedure("TW_setProfileConfig", host)
            DropProcedure("TW_SetTempExempts", host)
            DropProcedure("TW_ComputerInsert", host)
            DropProcedure("TW_GetIpList", host)
            DropProcedure("TW_UpdateOrphans", host)
            DropProcedure("TW_InsertTicket", host)
            DropProcedure("TW_SetUsbValues", host)
            DropProcedure("TW_SetUsbPens", host)
            DropProcedure("TW_SetLogonValues", host)
            'tables
            DropTable("plugin_tw_asnlist", host)

            DropTable("plugin_tw_buttonstatus", host)
            DropTable("plugin_tw_computervalues", host)
            DropTable("plugin_tw_datevalues", host)
            DropTable("plugin_tw_firewallcfg", host)
            DropTable("plugin_tw_ipblocklist", host)
            DropTable("plugin_tw_locationvalues", host)
            DropTable("plugin_tw_loginvalues", host)
            DropTable("plugin_tw_loginreport", host)
            DropTable("plugin_tw_policyindex", host)
            DropTable("plugin_tw_policytype", host)
            DropTable("plugin_tw_profiles", host)
            DropTable("plugin_tw_tempexempts", host)
            DropTable("plugin_tw_usbpens", host)
            DropTable("plugin_tw_usbvalues", host)
            DropTable("plugin_tw_actionlogs", host)
            DropTable("plugin_tw_appdataexcepts", host)
            DropTable("plugin_tw_appdataclientexcepts", host)
            DropTable("plugin_tw_avscan", host)
            DropTable("plugin_tw_avscanassignments", host)
            DropTable("plugin_tw_exeauditfinds", host)
            DropTable("plugin_tw_exeauditstats", host)
            DropTable("plugin_tw_properties", host)
            DropTable("plugin_tw_dailylogonreport", host)
            DropTable("plugin_tw_twaps", host)

            ' User classes are matched by exact display name. A name changed where the classes are
            ' created has to be changed here too, or the old row stays.
            host.SetSQL("DELETE FROM userclasses WHERE NAME = 'Third Wall Admin';")
            host.SetSQL("DELETE FROM userclasses WHERE NAME = 'Third Wall Denied';")
            host.SetSQL("DELETE FROM userclasses WHERE NAME = 'Third Wall Restricted';")
            host.SetSQL("DELETE FROM userclasses WHERE NAME = 'Third Wall TWAPS Passwords';")

            ' These rows are matched by numeric ID alone, so whatever row holds one of these IDs
            ' is deleted.
            host.SetSQL("DELETE FROM remotecommands WHERE ID=1062;")
            host.SetSQL("DELETE FROM remotecommands WHERE ID=1063;")
            host.SetSQL("DELETE FROM remotecommands WHERE ID=1064;")

            ' Removes the single plugin row from the shared properties table, matched on its Name
            ' column.
            host.SetSQL("DELETE FROM properties WHERE `Name`='ThirdWallUpdateReportRestart';")

        Catch ex As Exception
            ' The log line joins this method's signature, the innermost exception with its stack
            ' trace, and the outer message. The exception is swallowed, so callers get no sign
            ' that the uninstall stopped partway.
            Logevent(MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException.ToString() + "- " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the records behind one policy GUID: its search, its group agent and its group
    ''' folder, each through RemoveRecordFromTable with the matching IdType. The single Try means a
    ''' failure at one step skips the later steps for this GUID. The caller still moves on to the
    ''' next GUID, because the exception is logged and swallowed here.
    ''' </summary>
    Private Shared Sub DestroyComponent(ByVal host As IControlCenter, ByVal componentName As String)
        Try
            RemoveRecordFromTable(IdType.Search, componentName, host)
            RemoveRecordFromTable(IdType.GroupAgent, componentName, host)
            ' Doesn't use componentName. It passes Nothing for the id and the text TW - Version
            ' Check as a further argument, so the same removal repeats on every DestroyComponent
            ' call, once per policy in Case 1.
            RemoveRecordFromTable(IdType.GroupAgent, Nothing, host, "TW - Version Check")
            ' The group folder goes last, after the search and group agent that share its GUID.
            RemoveRecordFromTable(IdType.GroupFolder, componentName, host)
        Catch ex As Exception
            ' Logs in the same format as the other handlers in this class, naming this method so
            ' the log shows the failure came from one component rather than the whole uninstall.
            Logevent(MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException.ToString() + "- " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the search folder row, named from a resource string and keyed by the plugin GUID.
    ''' CreateSearches looks this row up, and Case 1 of the uninstall removes it.
    ''' </summary>
    Private Shared Sub CreateSearchFolder(ByVal host As IControlCenter)
        Try
            ' Any error is only logged and swallowed, so the caller can't tell from this method
            ' whether the row was inserted before it calls CreateSearches.
            host.SetSQL(String.Format("INSERT INTO searchfolders (Name, GUID) VALUES ('{0}', '{1}');", My.Resources.ThirdWall_SearchFolder_, My.Resources.ThirdWall_Plugin_GUID_))
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException.ToString() + "- " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Creates one search per policy under the plugin's search folder. CreateSearchFolder has to
    ''' run first so that the folder id lookup finds the row.
    ''' </summary>
    Private Shared Sub CreateSearches(ByVal host As IControlCenter)
        ' The lookup sits outside the Try, so if GetId throws, the exception goes to the caller
        ' unlogged and no search is created. Inside the Try, the first CreateSearch that throws
        ' skips every call after it.
        Dim searchFolderId As Integer = TWInstaller.GetId(IdType.SearchFolder, My.Resources.ThirdWall_Plugin_GUID_, host)
        Try
            ' Each call passes a display name, a flag, two strings, the folder id, the policy GUID
            ' and the host. Each of these 55 GUIDs also appears in the DestroyComponent list of
            ' Case 1, so the two lists have to be kept in step.
            CreateSearch("Rename Local Admin Account", True, "twtLocalAdministratorAccountName", "twcDoNotRenameLocalAdministratorAccount", searchFolderId, My.Resources.GUID_Rename_Local_Admin, host)
            CreateSearch("Set Local Admin Password", True, "twtLocalAdministratorNewName", "twcDoNotApplyNewLocalAdministratorName", searchFolderId, My.Resources.GUID_Set_Local_Admin_Password, host)
            CreateSearch("Enable TWAPS", True, "twnEnableTWAPS", "twcDoNotEnableTWAPS", searchFolderId, My.Resources.GUID_Enable_TWAPS, host)
            CreateSearch("Disable Admin Account", True, "twcDisableLocalAdministratorAccount", "twcDoNotDisableLocalAdministratorAccount", searchFolderId, My.Resources.GUID_Disable_Admin_Account, host)
            CreateSearch("Disable Guest Account", False, "twnDisableGuestAcct", "twtDoNotDisableGuestAcct", searchFolderId, My.Resources.GUID_Disable_Guest_Account, host)
            CreateSearch("Disble Microsoft Accounts", False, "twnBlockMsAccounts", "twtDoNotBlockMsAccounts", searchFolderId, My.Resources.GUID_Disble_Microsoft_Accounts, host)
            CreateSearch("Set Minimum Password Length", True, "twnEnableMinimumPasswordLength", "twcDoNotEnableMinimumPasswordLength", searchFolderId, My.Resources.GUID_Set_Minimum_Password_Length, host)
            CreateSearch("Set Maximum Password Age", True, "twnEnableMaximumPasswordAge", "twcDoNotEnableMaximumPasswordAge", searchFolderId, My.Resources.GUID_Set_Maximum_Password_Age, host)
            CreateSearch("Enforce Password Complexity", True, "twnEnforceComplexPw", "twtDoNotEnforceComplexPw", searchFolderId, My.Resources.GUID_Enforce_Password_Complexity, host)
            CreateSearch("Enforce Screensaver", False, "twnEnableScreenSaver", "twcDoNotEnableScreenSaver", searchFolderId, My.Resources.GUID_Enforce_Screensaver, host)
            CreateSearch("Restrict Local Admin Tools", True, "twnRestrictLocalAdminTools", "twcDoNotRestrictAdminTools", searchFolderId, My.Resources.GUID_Disable_Local_Admin_Tools, host)
            CreateSearch("Enforce UAC", True, "twnEnableUAC", "twcDoNotEnableUAC", searchFolderId, My.Resources.GUID_Enforce_UAC, host)
            CreateSearch("Disallow Setup and Install", True, "twcDisableSetupAndInstall", "twcDoNotDisableSetupAndInstall", searchFolderId, My.Resources.GUID_Disallow_Setup_Install, host)
            CreateSearch("Disable Windows Installer", True, "twnDisableMSI", "twcDoNotDisableMSI", searchFolderId, My.Resources.GUID_Disable_Windows_Installer, host)
            CreateSearch("Block Windows10 Keylogging", True, "twnDisableKeylogger", "twcDoNotDisableKeylogger", searchFolderId, My.Resources.GUID_Disable_Windows10_Keylogging, host)
            CreateSearch("Enable Logon Message", False, "twnSetLogonMsg", "twcDoNotSetLogonMsg", searchFolderId, My.Resources.GUID_Enable_Logon_Message, host)
            CreateSearch("Enable SmartScreen", True, "twnEnableSmartScreen", "twcDoNotEnableSmartScreen", searchFolderId, My.Resources.GUID_Enable_Smartscreen, host)
            CreateSearch("Disable UPnP", False, "twnDisableUPnP", "twcDoNotDisableUPnP", searchFolderId, My.Resources.GUID_Disable_UPnP, host)
            CreateSearch("Disable Autorun", False, "twnDisableAutoPlay", "twcDoNotDisableAutoPlay", searchFolderId, My.Resources.GUID_Disable_AutoRun, host)
            CreateSearch("Disable Appdata Exe", False, "twnDisableAppDataExe", "twcDoNotDisableAppDataExe", searchFolderId, My.Resources.GUID_Disable_Appdata_Exe, host)
            CreateSearch("Disable RDP", False, "twnDisableRdp", "twcDoNotDisableRdp", searchFolderId, My.Resources.GUID_Disable_RDP, host)
            CreateSearch("Enable Clear Pagefile", False, "twnClearPagefile", "twnDoNotClearPagefile", searchFolderId, My.Resources.GUID_Flush_Pagefile, host)
            CreateSearch("Enable Registry Backup", False, "twnRegistryBackup", "twnDoNotRegistryBackup", searchFolderId, My.Resources.GUID_Enable_Reg_Backup, host)
            CreateSearch("Disable Optical Write", True, "twcDisableOpticalWrite", "twcDoNotDisableOpticalWrite", searchFolderId, My.Resources.GUID_Disable_Optical_Write, host)
            CreateSearch("Disable Optical Read Write", True, "twcDisableOpticalReadWrite", "twcDoNotDisableOpticalReadWrite", searchFolderId, My.Resources.GUID_Disable_Optical_Read_Write, host)
            CreateSearch("Enable USB Watch", False, "twnEnableUsbWatch", "twcDoNotEnableUsbWatch", searchFolderId, My.Resources.GUID_Enable_USB_Watch, host)
            CreateSearch("Enable USB Wall", False, "twnEnableUsbWall", "twcDoNotEnableUsbWall", searchFolderId, My.Resources.GUID_Enable_USB_Wall, host)
            CreateSearch("Disable USB Write", True, "twcDisableUsbWrite", "twcDoNotDisableUsbWrite", searchFolderId, My.Resources.GUID_Disable_USB_Write, host)
            CreateSearch("Disable USB Read Write", True, "twcDisableUsbReadWrite", "twcDoNotDisableUsbReadWrite", searchFolderId, My.Resources.GUID_Disable_USB_Read_Write, host)
            CreateSearch("Disable Cloud Storage", True, "twnDisableCloudStorage", "twnDoNotDisableCloudStorage", searchFolderId, My.Resources.GUID_Disable_Cloud_Storage, host)
            CreateSearch("Schedule Freespace Delete", False, "twnScheduleSecureDelete", "twnDoNotScheduleSecureDelete", searchFolderId, My.Resources.GUID_Schedule_FreeSpace_Delete, host)
            CreateSearch("Uninstall Blacklisted", True, "twnUninstallBlacklist", "twtDoNotUninstallBlacklist", searchFolderId, My.Resources.GUID_Uninstall_Blacklisted, host)
            CreateSearch("Prevent Webmail", True, "twnBlockWebmail", "twtDoNotBlockWebmail", searchFolderId, My.Resources.GUID_Prevent_Webmail, host)
            CreateSearch("Prevent Social Media", True, "twnBlockSocial", "twtDoNotBlockSocial", searchFolderId, My.Resources.GUID_Prevent_Social_Media, host)
            CreateSearch("Disable Windows Store", True, "twnDisableWinStore", "twtDoNotDisableWinStore", searchFolderId, My.Resources.GUID_Disable_Windows_Store, host)
            CreateSearch("Disable Google Play", True, "twnDisableGPlay", "twtDoNotDisableGPlay", searchFolderId, My.Resources.GUID_Disable_Google_Play, host)
            CreateSearch("Disable Apple Store", True, "twnDisableAppStore", "twtDoNotDisableAppStore", searchFolderId, My.Resources.GUID_Disable_Apple_Store, host)
            CreateSearch("Disable Office Macros", True, "twnDisableOfficeMacro", "twtDoNotDisableOfficeMacro", searchFolderId, My.Resources.GUID_Disable_Office_Macros, host)
            CreateSearch("Disable Office OLE", True, "twnDisableOleInDocs", "twtDoNotDisableOleInDocs", searchFolderId, My.Resources.GUID_Disable_Office_OLE, host)
            CreateSearch("Enable Firewall Workatation", True, "twtEnableWksFirewall", "twtDoNotEnableWksFirewall", searchFolderId, My.Resources.GUID_Enable_Firewall_Workstation, host)
            CreateSearch("Enable Firewall Server", False, "twtEnableSvrFirewall", "twtDoNotEnableSvrFirewall", searchFolderId, My.Resources.GUID_Enable_Firewall_Server, host)
            CreateSearch("Disable LM Hash Storage", False, "twnDisableLmHash", "twtDoNotDisableLmHash", searchFolderId, My.Resources.GUID_Disable_LM_Hash, host)
            CreateSearch("Audit NTLM Traffic", False, "twnAuditNTLM", "twtDoNotAuditNTLM", searchFolderId, My.Resources.GUID_Audit_NTLM, host)
            CreateSearch("Disable LM NTLM v1", False, "twnDisableNTLMv1", "twtDoNotDisableNTLMv1", searchFolderId, My.Resources.GUID_Disable_NTLM, host)
            CreateSearch("Disable NetBIOS", False, "twnDisableNetBios", "twtDoNotDisableNetBios", searchFolderId, My.Resources.GUID_Disable_NetBIOS, host)
            CreateSearch("Disable IPv6", False, "twnDisableIPv6", "twtDoNotDisableIPv6", searchFolderId, My.Resources.GUID_Disable_IPv6, host)
            CreateSearch("Disable IGMP", False, "twnDisableIGMP", "twtDoNotDisableIGMP", searchFolderId, My.Resources.GUID_Disable_IGMP, host)
            CreateSearch("Disable SMB v1", False, "twnDisableSMBv1", "twtDoNotDisableSMBv1", searchFolderId, My.Resources.GUID_Disable_SMBv1, host)
            CreateSearch("Log Logon Events", False, "twnLogLogonEvents", "twtDoNotLogonEvents", searchFolderId, My.Resources.GUID_Log_Logon_Events, host)
            CreateSearch("Enable Logon Reporting", False, "twnEnableLogonReports", "twtDoNotEnableLogonReports", searchFolderId, My.Resources.GUID_Enable_Logon_Reporting, host)
            CreateSearch("Enhance Security Eventlogs", False, "twnEnhanceLogging", "twtDoNotEnhanceLogging", searchFolderId, My.Resources.GUID_Enhance_Security_Logging, host)
            CreateSearch("Monitor Eventlog Clearing", False, "twnMonitorEventLogClear", "twtDoNotMonitorEventLogClear", searchFolderId, My.Resources.GUID_Monitor_Eventlog_Clearing, host)
            CreateSearch("Excessive Logon Failures", False, "twnAlertExcessiveLogon", "twtDoNotAlertExcessiveLogon", searchFolderId, My.Resources.GUID_Alert_Excessive_Logon_Failures, host)
            CreateSearch("Ransomware Monitor", False, "twnRansomwareMonitor", "twtDoNotRansomwareMonitor", searchFolderId, My.Resources.GUID_Ransomware_Monitor, host)
            ' The GUID, not the display name, is what links a search to its removal at uninstall,
            ' so display names can change without touching the uninstall code.
            CreateSearch("Unencrypted Disk Monitor", False, "twnAlertUnencrypted", "twtDoNotAlertUnencrypted", searchFolderId, My.Resources.GUID_Unencrypted_DIsk_Monitor, host)

        Catch ex As Exception
            ' Logged with this method's signature. Searches created before the failure stay in
            ' place, since nothing here rolls them back.
            Logevent(MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException.ToString() + "- " + ex.Message)
        End Try
    End Sub

End Class

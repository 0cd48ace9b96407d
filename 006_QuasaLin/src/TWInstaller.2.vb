Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Web
Imports Interfaces
Imports System.Net.Http
Imports System.Text.RegularExpressions

Partial Public Class TWInstaller
    ''' <summary>
    ''' Public and Shared, so any code in the process can read or replace it. It holds Nothing until
    ''' something assigns it.
    ''' </summary>
    Public Shared ThirdWallTopGroupId As String = Nothing
    ''' <summary>
    ''' Starts as Nothing. Indexing it or calling members on it before a dictionary is assigned
    ''' throws NullReferenceException.
    ''' </summary>
    Public Shared GUIResourceDic As Dictionary(Of String, String) = Nothing

    ''' <summary>
    ''' In VB, assigning Nothing to an Integer stores 0, so every ID field below reads 0 until it is
    ''' set. These fields are Shared, so a value stored through one TWInstaller instance is seen by
    ''' every instance in the process. It stays until the process ends or the field is reassigned.
    ''' Each ID_Group_ field has an ID_Search_ field with the same suffix.
    ''' </summary>
    Private Shared ID_Group_RenameLocalAdministrator As Integer = Nothing
    ''' <summary>
    ''' Because an unset field reads 0, any check for "not yet set" has to test for 0, and a real ID
    ''' of 0 stored here would look the same as no ID at all.
    ''' </summary>
    Private Shared ID_Group_SetAdminPassword As Integer = Nothing
    ''' <summary>
    ''' TWAPS has its own Group and Search pair like every other suffix, and nothing here enumerates
    ''' the fields, so code that fills or reads them by suffix has to name it explicitly.
    ''' </summary>
    Private Shared ID_Group_TWAPS As Integer = Nothing
    Private Shared ID_Group_DisableAdminAccount As Integer = Nothing
    Private Shared ID_Group_DisableGuestAccount As Integer = Nothing
    Private Shared ID_Group_DisableMicrosoftAccounts As Integer = Nothing
    ''' <summary>
    ''' The Search fields of this first block follow the Group fields in the same suffix order, so
    ''' adding a suffix means adding one line to each run and keeping the two runs aligned.
    ''' </summary>
    Private Shared ID_Search_RenameLocalAdministrator As Integer = Nothing
    Private Shared ID_Search_SetAdminPassword As Integer = Nothing
    Private Shared ID_Search_TWAPS As Integer = Nothing
    Private Shared ID_Search_DisableAdminAccount As Integer = Nothing
    Private Shared ID_Search_DisableGuestAccount As Integer = Nothing
    ''' <summary>
    ''' Closes the first block of six pairs; the blank lines only group the declarations and have no
    ''' effect on how the fields are stored.
    ''' </summary>
    Private Shared ID_Search_DisableMicrosoftAccounts As Integer = Nothing

    ''' <summary>
    ''' This block puts its eight Group fields in one run and its eight Search fields in a separate
    ''' run after the blank line, unlike the first block, where both runs sit together.
    ''' </summary>
    Private Shared ID_Group_SetMinimumPasswordLength As Integer = Nothing
    Private Shared ID_Group_SetMaximumPasswordAge As Integer = Nothing
    Private Shared ID_Group_EnforceComplexPassword As Integer = Nothing
    Private Shared ID_Group_EnforceScreensaver As Integer = Nothing
    Private Shared ID_Group_DisableLocalAdminTools As Integer = Nothing
    Private Shared ID_Group_EnforceUAC As Integer = Nothing
    Private Shared ID_Group_DisableSetupAndInstall As Integer = Nothing
    Private Shared ID_Group_DisableMSI As Integer = Nothing

    ''' <summary>
    ''' Same eight suffixes as the run above, in the same order, from SetMinimumPasswordLength to
    ''' DisableMSI.
    ''' </summary>
    Private Shared ID_Search_SetMinimumPasswordLength As Integer = Nothing
    Private Shared ID_Search_SetMaximumPasswordAge As Integer = Nothing
    Private Shared ID_Search_EnforceComplexPassword As Integer = Nothing
    Private Shared ID_Search_EnforceScreensaver As Integer = Nothing
    Private Shared ID_Search_DisableLocalAdminTools As Integer = Nothing
    Private Shared ID_Search_EnforceUAC As Integer = Nothing
    Private Shared ID_Search_DisableSetupAndInstall As Integer = Nothing
    Private Shared ID_Search_DisableMSI As Integer = Nothing

    ''' <summary>
    ''' Nine pairs here, with the Group fields first and the Search fields straight after and no
    ''' blank line between them.
    ''' </summary>
    Private Shared ID_Group_BlockWin10Keylog As Integer = Nothing
    Private Shared ID_Group_EnableLogonMessage As Integer = Nothing
    Private Shared ID_Group_EnableSmartScreen As Integer = Nothing
    Private Shared ID_Group_DisableUPnP As Integer = Nothing
    Private Shared ID_Group_DisableAutorun As Integer = Nothing
    Private Shared ID_Group_DisableAppDataExe As Integer = Nothing
    Private Shared ID_Group_DisableRDP As Integer = Nothing
    Private Shared ID_Group_ClearPagefile As Integer = Nothing
    ''' <summary>
    ''' BackupRegistry ends the Group run of this block, and its Search partner ends the Search run
    ''' at the bottom of the block.
    ''' </summary>
    Private Shared ID_Group_BackupRegistry As Integer = Nothing
    Private Shared ID_Search_BlockWin10Keylog As Integer = Nothing
    Private Shared ID_Search_EnableLogonMessage As Integer = Nothing
    Private Shared ID_Search_EnableSmartScreen As Integer = Nothing
    Private Shared ID_Search_DisableUPnP As Integer = Nothing
    Private Shared ID_Search_DisableAutorun As Integer = Nothing
    Private Shared ID_Search_DisableAppDataExe As Integer = Nothing
    Private Shared ID_Search_DisableRDP As Integer = Nothing
    Private Shared ID_Search_ClearPagefile As Integer = Nothing
    Private Shared ID_Search_BackupRegistry As Integer = Nothing

    ''' <summary>
    ''' Eight pairs, again as a Group run followed by a Search run in matching order.
    ''' </summary>
    Private Shared ID_Group_DisableOpticalWrite As Integer = Nothing
    Private Shared ID_Group_DisableOpticalReadWrite As Integer = Nothing
    Private Shared ID_Group_EnableUSBWatch As Integer = Nothing
    Private Shared ID_Group_EnableUSBWall As Integer = Nothing
    Private Shared ID_Group_DisableUSBWrite As Integer = Nothing
    Private Shared ID_Group_DisableUSBReadWrite As Integer = Nothing
    Private Shared ID_Group_DisableCloudStorage As Integer = Nothing
    Private Shared ID_Group_ScheduleFreeSpaceDelete As Integer = Nothing
    Private Shared ID_Search_DisableOpticalWrite As Integer = Nothing
    Private Shared ID_Search_DisableOpticalReadWrite As Integer = Nothing
    Private Shared ID_Search_EnableUSBWatch As Integer = Nothing
    Private Shared ID_Search_EnableUSBWall As Integer = Nothing
    Private Shared ID_Search_DisableUSBWrite As Integer = Nothing
    Private Shared ID_Search_DisableUSBReadWrite As Integer = Nothing
    Private Shared ID_Search_DisableCloudStorage As Integer = Nothing
    Private Shared ID_Search_ScheduleFreeSpaceDelete As Integer = Nothing

    ''' <summary>
    ''' Eight pairs covering the suffixes from UninstallBlacklisted to DisableOfficeOLE, Group run
    ''' first.
    ''' </summary>
    Private Shared ID_Group_UninstallBlacklisted As Integer = Nothing
    Private Shared ID_Group_PreventWebmail As Integer = Nothing
    Private Shared ID_Group_PreventSocialMedia As Integer = Nothing
    Private Shared ID_Group_DisableWinStore As Integer = Nothing
    Private Shared ID_Group_DisableGooglePlay As Integer = Nothing
    Private Shared ID_Group_DisableAppleStore As Integer = Nothing
    Private Shared ID_Group_DisableOfficeMacros As Integer = Nothing
    Private Shared ID_Group_DisableOfficeOLE As Integer = Nothing
    Private Shared ID_Search_UninstallBlacklisted As Integer = Nothing
    Private Shared ID_Search_PreventWebmail As Integer = Nothing
    Private Shared ID_Search_PreventSocialMedia As Integer = Nothing
    Private Shared ID_Search_DisableWinStore As Integer = Nothing
    Private Shared ID_Search_DisableGooglePlay As Integer = Nothing
    Private Shared ID_Search_DisableAppleStore As Integer = Nothing
    Private Shared ID_Search_DisableOfficeMacros As Integer = Nothing
    Private Shared ID_Search_DisableOfficeOLE As Integer = Nothing

    ''' <summary>
    ''' Nine pairs; EnableFirewallWorkstation and EnableFirewallServer are separate suffixes, each
    ''' with its own Group and Search field.
    ''' </summary>
    Private Shared ID_Group_EnableFirewallWorkstation As Integer = Nothing
    Private Shared ID_Group_EnableFirewallServer As Integer = Nothing
    Private Shared ID_Group_DisableLMHash As Integer = Nothing
    Private Shared ID_Group_AuditNTLMTraffic As Integer = Nothing
    Private Shared ID_Group_DisableNTLMv1 As Integer = Nothing
    Private Shared ID_Group_DisableNetBIOS As Integer = Nothing
    Private Shared ID_Group_DisableIPv6 As Integer = Nothing
    Private Shared ID_Group_DisableIGMP As Integer = Nothing
    Private Shared ID_Group_DisableSMBv1 As Integer = Nothing
    Private Shared ID_Search_EnableFirewallWorkstation As Integer = Nothing
    Private Shared ID_Search_EnableFirewallServer As Integer = Nothing
    Private Shared ID_Search_DisableLMHash As Integer = Nothing
    Private Shared ID_Search_AuditNTLMTraffic As Integer = Nothing
    Private Shared ID_Search_DisableNTLMv1 As Integer = Nothing
    Private Shared ID_Search_DisableNetBIOS As Integer = Nothing
    Private Shared ID_Search_DisableIPv6 As Integer = Nothing
    Private Shared ID_Search_DisableIGMP As Integer = Nothing
    Private Shared ID_Search_DisableSMBv1 As Integer = Nothing

    ''' <summary>
    ''' Last block, with seven pairs; across all blocks there are 55 Group fields and 55 Search
    ''' fields.
    ''' </summary>
    Private Shared ID_Group_LogLogonEvents As Integer = Nothing
    Private Shared ID_Group_EnableLogonReporting As Integer = Nothing
    Private Shared ID_Group_EnhanceSecurityEvents As Integer = Nothing
    Private Shared ID_Group_MonitorEventlogClearing As Integer = Nothing
    Private Shared ID_Group_AlertExcessiveLogonFailures As Integer = Nothing
    Private Shared ID_Group_RansomwareMonitor As Integer = Nothing
    Private Shared ID_Group_UnencryptedDiskAlert As Integer = Nothing
    Private Shared ID_Search_LogLogonEvents As Integer = Nothing
    Private Shared ID_Search_EnableLogonReporting As Integer = Nothing
    Private Shared ID_Search_EnhanceSecurityEvents As Integer = Nothing
    Private Shared ID_Search_MonitorEventlogClearing As Integer = Nothing
    Private Shared ID_Search_AlertExcessiveLogonFailures As Integer = Nothing
    Private Shared ID_Search_RansomwareMonitor As Integer = Nothing
    ''' <summary>
    ''' The script GUIDs that follow are Strings, not these Integer IDs, and no declaration links
    ''' the two sets of fields.
    ''' </summary>
    Private Shared ID_Search_UnencryptedDiskAlert As Integer = Nothing

    'Group ID for version one installed basic policies:
    Private Shared ID_Version_One_Tag As String = "b891f70c-7b43-11e5-b701-080027dcd033"
    'v1.0 securityScripts:
    Private Shared TWv1_Plugin_GUID_ As String = "584f0666-7d40-4d50-a1d1-daf61b8374b0"
    ''' <summary>
    ''' These are held as String, not Guid, so nothing checks their format when the class loads and
    ''' a mistyped value surfaces only where it is used; they are not ReadOnly, so any code in the
    ''' class can overwrite them.
    ''' </summary>
    Private Shared TWv1_Script_Alert_On_Unencrypted_Disk_GUID_ As String = "47b604f9-c482-11e5-93ac-00155d000b00" 'also undoes
    ''' <summary>
    ''' The v1.0 script list holds 24 fields, from Alert_On_Unencrypted_Disk to
    ''' Monitor_Eventlog_Clearing, and the UNDO_ list below follows the same order.
    ''' </summary>
    Private Shared TWv1_Script_Block_MS_Accounts_GUID_ As String = "0c3f8024-9f5a-11e5-9fda-080027cd2832"
    Private Shared TWv1_Script_Disable_Autorun_GUID_ As String = "e69881a8-ae3c-11e5-bc35-22000a0b8db6"
    Private Shared TWv1_Script_Disable_Guest_Acct_GUID_ As String = "cc152ac2-7509-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_Disable_IGMP_GUID_ As String = "876c6159-74ee-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_Disable_IPv6_GUID_ As String = "887eab8e-74ee-11e5-a883-080027cd2832"
    ''' <summary>
    ''' One script field covers LM and NTLM v1 together, while the ID fields keep DisableLMHash and
    ''' DisableNTLMv1 as separate suffixes, so script names and ID suffixes do not map one to one.
    ''' </summary>
    Private Shared TWv1_Script_Disable_LM_NTLM_v1_GUID_ As String = "895f8a31-74ee-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_Disable_Local_Hash_Storage_GUID_ As String = "8cd2829c-74ee-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_Disable_SMBv1_GUID_ As String = "2f89e3ed-9f5a-11e5-9fda-080027cd2832"
    Private Shared TWv1_Script_Disable_UPnP_GUID_ As String = "271521dc-9f5a-11e5-9fda-080027cd2832"
    Private Shared TWv1_Script_Disable_Windows_Installer_GUID_ As String = "361641c1-9f5a-11e5-9fda-080027cd2832"
    Private Shared TWv1_Script_Disable_Windows_Store_GUID_ As String = "3e84e6c9-74ee-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_Disable_Write_USB_GUID_ As String = "d3e3f388-7277-11e5-a580-080027cd2832"
    Private Shared TWv1_Script_Enable_Logon_Message_GUID_ As String = "28fb56b5-7509-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_Enable_Max_PW_Age_GUID_ As String = "8d74faec-7507-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_Enable_Min_PW_Length_GUID_ As String = "28baadc5-b343-11e5-af62-080027cd2832"
    Private Shared TWv1_Script_Enable_Security_Event_Logging_GUID_ As String = "cc34bcae-74eb-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_Enable_UAC_GUID_ As String = "ecb8f0ac-8e01-11e5-acdf-080027cd2832"
    Private Shared TWv1_Script_Enforce_Protected_ScreenSaver_GUID_ As String = "a1706d92-750d-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_Log_All_Logon_Events_GUID_ As String = "e6e01d60-750a-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_Rename_Local_Admin_GUID_ As String = "d14a84d0-a413-11e5-849e-080027cd2832"
    Private Shared TWv1_Script_Audit_NTLM_Traffic_GUID_ As String = "8a580c23-74ee-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_Restrict_Local_Admin_Tools_GUID_ As String = "e2153814-74ef-11e5-a883-080027cd2832"
    ''' <summary>
    ''' Last of the v1.0 scripts; its UNDO_ partner is also the last field of the UNDO_ run.
    ''' </summary>
    Private Shared TWv1_Script_Monitor_Eventlog_Clearing_GUID_ As String = "2f714dcc-c6a7-11e5-93ac-00155d000b00"
    'new for version 2
    Private Shared TWv1_Script_UNDO_Alert_On_Unencrypted_Disk_GUID_ As String = "badd3477-c482-11e5-93ac-00155d000b00" 'UNDO exists separately
    ''' <summary>
    ''' Together with the field just above, this list has one UNDO_ field for each script field in
    ''' the v1.0 list. Each pair is matched by the part of the name after UNDO_.
    ''' </summary>
    Private Shared TWv1_Script_UNDO_Block_MS_Accounts_GUID_ As String = "429ffbb7-750c-11e5-a883-080027cd2832"
    ''' <summary>
    ''' The order of this run matches the v1.0 script list line for line, starting at
    ''' Block_MS_Accounts, because the Alert UNDO field is declared separately above.
    ''' </summary>
    Private Shared TWv1_Script_UNDO_Disable_Autorun_GUID_ As String = "705ebc01-750c-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_UNDO_Disable_Guest_Acct_GUID_ As String = "81565f84-750c-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_UNDO_Disable_IGMP_GUID_ As String = "8e6e8396-750c-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_UNDO_Disable_IPv6_GUID_ As String = "c5d08d10-750c-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_UNDO_Disable_LM_NTLM_v1_GUID_ As String = "d25264e8-750c-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_UNDO_Disable_Local_Hash_Storage_GUID_ As String = "de0c54be-750c-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_UNDO_Disable_SMBv1_GUID_ As String = "ea8c9b6d-750c-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_UNDO_Disable_UPnP_GUID_ As String = "f9e9cc31-750c-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_UNDO_Disable_Windows_Installer_GUID_ As String = "054f500c-750d-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_UNDO_Disable_Windows_Store_GUID_ As String = "11acb2aa-750d-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_UNDO_Disable_Write_USB_GUID_ As String = "25cb6412-750d-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_UNDO_Enable_Logon_Message_GUID_ As String = "3291b3dc-750d-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_UNDO_Enable_Max_PW_Age_GUID_ As String = "68429570-750d-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_UNDO_Enable_Min_PW_Length_GUID_ As String = "603e364e-751f-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_UNDO_Enable_Security_Event_Logging_GUID_ As String = "642cbde0-fb54-11e5-99f3-12f36aedd5b7"
    Private Shared TWv1_Script_UNDO_Enable_UAC_GUID_ As String = "90511790-750d-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_UNDO_Enforce_Protected_ScreenSaver_GUID_ As String = "ce29d26a-b343-11e5-af62-080027cd2832"
    Private Shared TWv1_Script_UNDO_Log_All_Logon_Events_GUID_ As String = "478e271d-b344-11e5-af62-080027cd2832"
    Private Shared TWv1_Script_UNDO_Rename_Local_Admin_GUID_ As String = "d54f0679-750e-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_UNDO_Audit_NTLM_Traffic_GUID_ As String = "efaf5693-750e-11e5-a883-080027cd2832"
    Private Shared TWv1_Script_UNDO_Restrict_Local_Admin_Tools_GUID_ As String = "196aa8a4-750f-11e5-a883-080027cd2832"
    ''' <summary>
    ''' Closes the UNDO_ run; with the Alert UNDO field declared earlier, that gives 24 UNDO_
    ''' fields, one per v1.0 script.
    ''' </summary>
    Private Shared TWv1_Script_UNDO_Monitor_Eventlog_Clearing_GUID_ As String = "60c5f9d9-c6a7-11e5-93ac-00155d000b00"
    'Hard-coded action scripts from v2, NOT undoable:
    Private Shared TWv1_Script_Secure_FreeSpace_Delete_GUID_ As String = "c959a5f2-7bf6-11e5-a5dd-080027dcd033"
    ''' <summary>
    ''' Of the four action scripts in this run, Emergency_Lockout and Isolate have UNDO fields just
    ''' below, while Secure_FreeSpace_Delete and Annihilate have none.
    ''' </summary>
    Private Shared TWv1_Script_Emergency_Lockout_GUID_ As String = "cbf2e1b5-7bf6-11e5-a5dd-080027dcd033"
    ''' <summary>
    ''' Holds exactly the same string as ID_Version_One_Tag. The two fields are independent, so
    ''' changing one leaves the other as it is.
    ''' </summary>
    Private Shared TWv1_Script_Isolate_GUID_ As String = "b891f70c-7b43-11e5-b701-080027dcd033"
    ''' <summary>
    ''' Annihilate has no UNDO_, CatchChange or folder counterpart among the fields of this class.
    ''' </summary>
    Private Shared TWv1_Script_Annihilate_GUID_ As String = "b804991c-fc26-11e5-99f3-12f36aedd5b7"
    'Hard-Coded, with v2, undoable:
    Private Shared TWv1_Script_UNDO_Emergency_Lockout_GUID_ = "e283a291-b342-11e5-af62-080027cd2832"
    ''' <summary>
    ''' Typed Object like the line above; it pairs with the Isolate field, whose value equals
    ''' ID_Version_One_Tag.
    ''' </summary>
    Private Shared TWv1_Script_UNDO_Isolate_GUID_ = "6d36f881-7c0a-11e5-a5dd-080027dcd033"
    'v2.0 hard-coded:
    Private Shared TWv1_Script_CatchChange_AdminName_GUID_ As String = "3f21d93e-b34c-11e5-af62-080027cd2832"
    ''' <summary>
    ''' Only six policies have a CatchChange script: admin name, admin tools, logon message, maximum
    ''' password age, minimum password length and screensaver.
    ''' </summary>
    Private Shared TWv1_Script_CatchChange_AdminTools_GUID_ As String = "2a4e2a10-b32e-11e5-af62-080027cd2832"
    ''' <summary>
    ''' CatchChange suffixes do not always repeat the script names, for example Logon_Msg against
    ''' Enable_Logon_Message and AdminTools against Restrict_Local_Admin_Tools, so pairing them by
    ''' text suffix would miss them.
    ''' </summary>
    Private Shared TWv1_Script_CatchChange_Logon_Msg_GUID_ As String = "0e779bfc-b34b-11e5-af62-080027cd2832"
    Private Shared TWv1_Script_CatchChange_Max_PW_Age_GUID_ As String = "ab94a8fc-b34d-11e5-af62-080027cd2832"
    Private Shared TWv1_Script_CatchChange_Min_PW_Length_GUID_ As String = "e2f1a2d6-b34c-11e5-af62-080027cd2832"
    ''' <summary>
    ''' ScreenSaver here corresponds by name to Enforce_Protected_ScreenSaver, and, like the other
    ''' five CatchChange fields, it has no UNDO_ field of its own.
    ''' </summary>
    Private Shared TWv1_Script_CatchChange_ScreenSaver_GUID_ As String = "151b03fc-b34e-11e5-af62-080027cd2832"
    'v1 folders:
    Private Shared TWv1_ScriptFolder_Undo_GUID_ As String = "32e151f5-7bcd-49b2-be6e-3b5983da676f"
    ''' <summary>
    ''' None of the three folder values equals any script or tag value in this class, so a string
    ''' comparison cannot mistake a folder GUID for a script GUID.
    ''' </summary>
    Private Shared TWv1_ScriptFolder_Buttons_GUID_ As String = "0775a955-1e61-438c-a41d-e8903a0c1420"
    ''' <summary>
    ''' The name of this folder field mirrors the six CatchChange script fields above, but no
    ''' declaration here ties them together.
    ''' </summary>
    Private Shared TWv1_ScriptFolder_CatchChange_GUID_ As String = "def1260e-b55d-44b3-9ade-2b69651568fb"
    'Reference dates for plugin support:
    Private Shared TWNewAuditReportDateStamp As DateTime = DateTime.ParseExact("2022/12/30 15:00:00", "yyyy/M/d HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
    ''' <summary>
    ''' Parsed with the same pattern and culture as the stamp above. The two stamps are separate
    ''' values; neither is derived from the other.
    ''' </summary>
    Private Shared TWNewLogonReportDateStamp As DateTime = DateTime.ParseExact("2022/08/26 15:00:00", "yyyy/M/d HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
    ''' <summary>
    ''' This is a literal and is not computed from the declarations in this class. It keeps its
    ''' value when ID fields are added or removed.
    ''' </summary>
    Private Shared NumberOfPolicyElements As Integer = 57

End Class

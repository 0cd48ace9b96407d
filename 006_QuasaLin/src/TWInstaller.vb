Option Explicit On
Option Strict On

Imports System.Security.Cryptography
Imports LabTech.Interfaces

Partial Public Class TWInstaller
    ''' <summary>
    ''' Held per instance, not Shared like objHost, so a value set on one TWInstaller is not seen by
    ''' any other instance, and it starts as Nothing until assigned.
    ''' </summary>
    Private PluginLicenseState As String
#Region "Local Constants"

    ''' <summary>
    ''' Shared, so every TWInstaller instance reads and writes the same host reference.
    ''' </summary>
    Private Shared objHost As LabTech.Interfaces.IControlCenter

    ''' <summary>
    ''' Unlike the shared objHost, this reference belongs to each instance, so every TWInstaller
    ''' must be given its own database access object. It holds Nothing until then, and any call made
    ''' through it before assignment raises a NullReferenceException.
    ''' </summary>
    Private DBAccess As LabTech.Interfaces.IDatabaseAccess
#End Region
#Region "Database Schema and Install"
    ''' <summary>
    ''' This constant holds three CREATE OR REPLACE VIEW statements separated by semicolons and
    ''' blank lines, so whatever runs it must accept several statements in one command. CREATE OR
    ''' REPLACE lets the install run again and overwrite the existing views instead of failing on
    ''' them.
    ''' </summary>
    Public Const CreatePolicyReportViewSQL As String = "CREATE OR REPLACE VIEW `labtech`.`v_tw_audit_report` " & vbCrLf &
        "AS " & vbCrLf &
        "SELECT DISTINCT `clients`.`ClientID` AS `ClientID`,`locations`.`LocationID` AS `LocationId`, `plugin_tw_datevalues`.`EventTarget` AS `EventTarget`," &
        "`plugin_tw_datevalues`.`EventType` AS `EventType`,`plugin_tw_policyindex`.`policyDisplayName` AS `policyDisplayName`,`plugin_tw_policyindex`.`TWId` AS `TWid`," &
        "`plugin_tw_datevalues`.`EventDate` AS `EventDate` " &
        "FROM ((((`locations` " &
        "JOIN `plugin_tw_datevalues` ON((`plugin_tw_datevalues`.`LocationId` = `locations`.`LocationID`))) " &
        "JOIN `plugin_tw_policyindex` ON((`plugin_tw_datevalues`.`EventTarget` = `plugin_tw_policyindex`.`TWId`))) " &
        "JOIN `computers` ON((`computers`.`LocationID` = `locations`.`LocationID`))) " &
        "JOIN `clients` ON((`computers`.`ClientID` = `clients`.`ClientID`))) " &
        "UNION ALL " &
        "SELECT DISTINCT `clients`.`ClientID` AS `ClientID`,`plugin_tw_datevalues`.`LocationId` AS `LocationId`, `plugin_tw_datevalues`.`EventTarget` AS `EventTarget`," &
        "`plugin_tw_datevalues`.`EventType` AS `EventType`,`plugin_tw_policyindex`.`policyDisplayName` AS `ExceptPolicyName`,`plugin_tw_policyindex`.`TWId` AS `TWid`," &
        "`plugin_tw_datevalues`.`EventDate` AS `EventDate` " &
        "FROM ((((`plugin_tw_computervalues` " &
        "JOIN `plugin_tw_datevalues` " &
        "ON((`plugin_tw_computervalues`.`ComputerId` = `plugin_tw_datevalues`.`ComputerId`))) " &
        "JOIN `plugin_tw_policyindex` ON((`plugin_tw_datevalues`.`EventTarget` = `plugin_tw_policyindex`.`TWId`))) " &
        "JOIN `computers` ON((`computers`.`ComputerID` = `plugin_tw_datevalues`.`ComputerId`))) " &
        "JOIN `clients` ON((`computers`.`ClientID` = `clients`.`ClientID`))) " &
        "WHERE ((`plugin_tw_datevalues`.`EventType` = '0') " &
        "AND (`plugin_tw_datevalues`.`LocationId` = 0) " &
        "AND (`plugin_tw_policyindex`.`policyDisplayName` IN " &
        "('Rename Local Administrator Account'," &
        "'Set Local Administrator Password'," &
        "'Disable Local Administrator Account'," &
        "'Enable Minimum Password Length'," &
        "'Enable Maximum Password Age'," &
        "'Enable Password Protected Screen Saver'," &
        "'Restrict Local Administrator Tools'," &
        "'Enable UAC'," &
        "'Disable Setup.exe and Install.exe'," &
        "'Disable Windows Installer'," &
        "'Disable Windows 10 Keylogger'," &
        "'Enable Logon Message'," &
        "'Enable Smart Screen'," &
        "'Enable UPnP'," &
        "'Disable AutoPlay (AutoRun)'," &
        "'Disable Running Exe from %APPDATA%'," &
        "'Disable Write to Optical Devices'," &
        "'Disable Read & Write to Optical Devices'," &
        "'Disable Write to USB Storage Devices'," &
        "'Disable Read & Write to USB Storage Devices'," &
        "'Disable Cloud Storage'," &
        "'Schedule Free Space Delete'," &
        "'Uninstall Blacklisted Software'," &
        "'Enforce Complex Passwords'," &
        "'Block Commmon Webmail'," &
        "'Block Social Media'," &
        "'Disable Windows Store'," &
        "'Disable Google Play'," &
        "'Disable Apple App Store'," &
        "'Disable Office Macros Downloaded from the Internet'," &
        "'Disable OLE in OFfice Documents'," &
        "'Enable Windows Firewall = Workstations'," &
        "'Enable Windows Firewall = Servers'," &
        "'Disable Local LM Hash Storage'," &
        "'Audit All NTLM Traffic'," &
        "'Disable LM NTLM v1'," &
        "'Disable NetBios'," &
        "'Disable IPv6'," &
        "'Disable IGMP'," &
        "'Disable SMB v1'," &
        "'Log All Logon Events'," &
        "'Enhance Security Logging'," &
        "'Monitor Event Log Clearing'," &
        "'Alert on Excessive Logon Failures'," &
        "'Monitor for Ransomware Attack'," &
        "'Alert on Unencrypted Disk'," &
        "'Enable User Logon Reporting'," &
        "'Disable Guest Account'," &
        "'Disable Microsoft Accounts'))) " &
        "GROUP BY `clients`.`ClientID`,`policyDisplayName`;" & vbCrLf & vbCrLf & vbCrLf &
        "CREATE OR REPLACE VIEW `labtech`.`v_tw_getpolicyexceptions` " & vbCrLf &
        "AS " & vbCrLf &
        "SELECT " & vbCrLf &
        "  `labtech`.`computers`.`ClientID`                      AS `ClientID`," & vbCrLf &
        "  `labtech`.`plugin_tw_datevalues`.`ComputerId`         AS `ComputerId`," & vbCrLf &
        "  `labtech`.`computers`.`LocationID`                    AS `LocationID`," & vbCrLf &
        "  `labtech`.`plugin_tw_datevalues`.`EventType`          AS `EventType`," & vbCrLf &
        "  `labtech`.`computers`.`Name`                          AS `Name`," & vbCrLf &
        "  `labtech`.`computers`.`Username`                      AS `Username`," & vbCrLf &
        "  `labtech`.`plugin_tw_policyindex`.`policyDisplayName` AS `ExceptPolicyName` " & vbCrLf &
        "FROM (((`labtech`.`plugin_tw_computervalues`" & vbCrLf &
        "   JOIN `labtech`.`plugin_tw_datevalues`" & vbCrLf &
        "       ON ((`labtech`.`plugin_tw_computervalues`.`ComputerId` = `labtech`.`plugin_tw_datevalues`.`ComputerId`)))" & vbCrLf &
        "   JOIN `labtech`.`plugin_tw_policyindex`" & vbCrLf &
        "       ON ((`labtech`.`plugin_tw_datevalues`.`EventTarget` = `labtech`.`plugin_tw_policyindex`.`TWId`)))" & vbCrLf &
        "   JOIN `labtech`.`computers`" & vbCrLf &
        "       ON ((`labtech`.`computers`.`ComputerID` = `labtech`.`plugin_tw_datevalues`.`ComputerId`))) " & vbCrLf &
        "WHERE (`labtech`.`plugin_tw_datevalues`.`EventType` = '1')" & vbCrLf &
        "ORDER BY `labtech`.`computers`.`ClientID`,`labtech`.`computers`.`LocationID`;" & vbCrLf & vbCrLf & vbCrLf &
        "CREATE OR REPLACE VIEW `labtech`.`v_tw_clientcountview` " & vbCrLf &
        "AS" & vbCrLf &
        "SELECT" & vbCrLf &
        "  `labtech`.`computers`.`ClientID`   AS `ClientID`," & vbCrLf &
        "  COUNT(`labtech`.`computers`.`ClientID`) AS `strCount`," & vbCrLf &
        "  `labtech`.`computers`.`ComputerID` AS `ComputerId`," & vbCrLf &
        "  `labtech`.`computers`.`LocationID` AS `LocationID`" & vbCrLf &
        "FROM (`labtech`.`computers`" & vbCrLf &
        "   JOIN `labtech`.`plugin_tw_locationvalues`" & vbCrLf &
        "       ON ((`labtech`.`computers`.`LocationID` = `labtech`.`plugin_tw_locationvalues`.`LocationId`)))" & vbCrLf &
        "WHERE ((SELECT" & vbCrLf &
        "          ((((((((((((((((((((((((((((((((((((((((((((((((((((IFNULL(`labtech`.`plugin_tw_locationvalues`.`twtLocalAdministratorAccountName`,0) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twtLocalAdministratorNewName`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twcDisableLocalAdministratorAccount`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnEnableMaximumPasswordAge`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnEnableScreenSaver`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnEnableUAC`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twcDisableSetupAndInstall`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnDisableMSI`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnDisableKeylogger`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnSetLogonMsg`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnEnableUsbWall`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnEnableSmartScreen`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnDisableUPnP`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnDisableAutoPlay`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnDisableAppDataExe`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twcDisableOpticalWrite`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twcDisableOpticalReadWrite`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twcDisableUsbWrite`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twcDisableUsbReadWrite`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnDisableCloudStorage`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnScheduleSecureDelete`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnDisableRdp`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnUninstallBlacklist`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnEnforceComplexPw`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnBlockWebmail`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnBlockSocial`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnDisableWinStore`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnDisableGPlay`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnDisableAppStore`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnDisableOfficeMacro`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnDisableOleInDocs`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twtEnableWksFirewall`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twtEnableSvrFirewall`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnDisableLmHash`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnAuditNTLM`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnDisableNTLMv1`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnDisableNetBios`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnDisableIPv6`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnDisableIGMP`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnDisableSMBv1`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnLogLogonEvents`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnEnhanceLogging`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnMonitorEventLogClear`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnAlertExcessiveLogon`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnRansomwareMonitor`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnAlertUnencrypted`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnEnableLogonReports`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnDisableGuestAcct`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnBlockMsAccounts`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnEnableUsbWatch`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnEnableTWAPS`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnClearPagefile`,0)) + IFNULL(`labtech`.`plugin_tw_locationvalues`.`twnRegistryBackup`,0)) AS `Total`) > 0)" & vbCrLf &
        "GROUP BY `labtech`.`computers`.`ClientID`;"
    ''' <summary>
    ''' This view copies plugin_tw_dailylogonreport column by column, including a column literally
    ''' named NULL, which works only because the name is backquoted. A column added to the table
    ''' stays out of the view until it is listed here.
    ''' </summary>
    Public Const CreateLogonReportViewSQL As String = "CREATE OR REPLACE VIEW `labtech`.`v_tw_getlogondata` " & vbCrLf &
        "AS " & vbCrLf &
        "SELECT " & vbCrLf &
        "  `plugin_tw_dailylogonreport`.`Domain`     AS `Domain`," & vbCrLf &
        "  `plugin_tw_dailylogonreport`.`UserName`   AS `UserName`," & vbCrLf &
        "  `plugin_tw_dailylogonreport`.`EventType`  AS `EventType`," & vbCrLf &
        "  `plugin_tw_dailylogonreport`.`LogonTime`  AS `LogonTime`," & vbCrLf &
        "  `plugin_tw_dailylogonreport`.`LogOffTime` AS `LogOffTime`," & vbCrLf &
        "  `plugin_tw_dailylogonreport`.`Duration`   AS `Duration`," & vbCrLf &
        "  `plugin_tw_dailylogonreport`.`IpAddress`  AS `IpAddress`," & vbCrLf &
        "  `plugin_tw_dailylogonreport`.`AddInfo`    AS `AddInfo`," & vbCrLf &
        "  `plugin_tw_dailylogonreport`.`Outcome`    AS `Outcome`," & vbCrLf &
        "  `plugin_tw_dailylogonreport`.`ComputerID` AS `ComputerID`," & vbCrLf &
        "  `plugin_tw_dailylogonreport`.`Name`       AS `Name`," & vbCrLf &
        "  `plugin_tw_dailylogonreport`.`ClientID`   AS `ClientID`," & vbCrLf &
        "  `plugin_tw_dailylogonreport`.`NULL`       AS `NULL` " & vbCrLf &
        "FROM `plugin_tw_dailylogonreport`;"

    ''' <summary>
    ''' This view has three SELECTs joined by UNION ALL, and the union matches columns by position.
    ''' All three must keep the same 14 columns in the same order, and the result carries the first
    ''' SELECT's column names.
    ''' </summary>
    Public Const CreateLogonReportMakerViewSQL As String = "CREATE OR REPLACE VIEW `labtech`.`v_tw_createdailylogonreport` AS " & vbCrLf &
"SELECT" & vbCrLf &
"  `logon`.`LockId`       AS `LockID`," & vbCrLf &
"  `logon`.`Domain`       AS `Domain`," & vbCrLf &
"  `logon`.`UserName`     AS `UserName`," & vbCrLf &
"  `logon`.`EventType`    AS `EventType`," & vbCrLf &
"  `logon`.`EventDate`    AS `LogonTime`," & vbCrLf &
"  `logoff`.`EventDate`   AS `LogOffTime`," & vbCrLf &
"   CONCAT(TIMESTAMPDIFF(DAY,`logon`.`EventDate`,`logoff`.`EventDate`),':',LPAD(MOD(TIMESTAMPDIFF(HOUR,`logon`.`EventDate`,`logoff`.`EventDate`),24),2,0),':',LPAD(MOD(TIMESTAMPDIFF(MINUTE,`logon`.`EventDate`,`logoff`.`EventDate`),60),2,0),':',LPAD(MOD(TIMESTAMPDIFF(SECOND,`logon`.`EventDate`,`logoff`.`EventDate`),60),2,0)) AS `Duration`," & vbCrLf &
"  `logon`.`IpAddress`    AS `IpAddress`," & vbCrLf &
"  `logon`.`AddInfo`      AS `AddInfo`," & vbCrLf &
"  `logon`.`Outcome`      AS `Outcome`," & vbCrLf &
"  `logon`.`ComputerID`   AS `ComputerID`," & vbCrLf &
"  `computers`.`Name`     AS `Name`," & vbCrLf &
"  `computers`.`ClientID` AS `ClientID`," & vbCrLf &
"  NULL                   AS `NULL`" & vbCrLf &
"FROM (((`plugin_tw_loginreport` `logon`" & vbCrLf &
"     JOIN `plugin_tw_loginreport` `logoff`" & vbCrLf &
"       ON (((`logoff`.`LockId` = `logon`.`LockId`)" & vbCrLf &
"            AND (`logoff`.`ComputerID` = `logon`.`ComputerID`)" & vbCrLf &
"            AND (`logoff`.`Domain` = `logon`.`Domain`)" & vbCrLf &
"            AND (`logoff`.`UserName` = `logon`.`UserName`))))" & vbCrLf &
"    JOIN `computers`" & vbCrLf &
"      ON ((`computers`.`ComputerID` = `logon`.`ComputerID`)))" & vbCrLf &
"   JOIN `clients`" & vbCrLf &
"     ON ((`clients`.`ClientID` = `computers`.`ClientID`)))" & vbCrLf &
"WHERE ((`logon`.`EventType` = 'logon')" & vbCrLf &
"       AND (`logoff`.`EventType` = 'logoff'))UNION ALL(SELECT DISTINCT" & vbCrLf &
"                                                         `locked`.`LockId`       AS `LockID`," & vbCrLf &
"                                                         `locked`.`Domain`       AS `Domain`," & vbCrLf &
"                                                         `locked`.`UserName`     AS `UserName`," & vbCrLf &
"                                                         `unlocked`.`EventType`  AS `EventType`," & vbCrLf &
"                                                         `unlocked`.`EventDate`  AS `LockedTime`," & vbCrLf &
"                                                         `locked`.`EventDate`    AS `UnlockedTime`," & vbCrLf &
"                                                         CONCAT(TIMESTAMPDIFF(DAY,`unlocked`.`EventDate`,`locked`.`EventDate`),':',LPAD(MOD(TIMESTAMPDIFF(HOUR,`unlocked`.`EventDate`,`locked`.`EventDate`),24),2,0),':',LPAD(MOD(TIMESTAMPDIFF(MINUTE,`unlocked`.`EventDate`,`locked`.`EventDate`),60),2,0),':',LPAD(MOD(TIMESTAMPDIFF(SECOND,`unlocked`.`EventDate`,`locked`.`EventDate`),60),2,0)) AS `Duration`," & vbCrLf &
"                                                         `locked`.`IpAddress`    AS `IpAddress`," & vbCrLf &
"                                                         `unlocked`.`AddInfo`    AS `AddInfo`," & vbCrLf &
"                                                         `locked`.`Outcome`      AS `Outcome`," & vbCrLf &
"                                                         `locked`.`ComputerID`   AS `ComputerID`," & vbCrLf &
"                                                         `computers`.`Name`      AS `Name`," & vbCrLf &
"                                                         `computers`.`ClientID`  AS `ClientID`," & vbCrLf &
"                                                         NULL                    AS `NULL`" & vbCrLf &
"                                                       FROM (((`plugin_tw_loginreport` `locked`" & vbCrLf &
"                                                            JOIN `plugin_tw_loginreport` `unlocked`" & vbCrLf &
"                                                              ON (((`unlocked`.`LockId` = `locked`.`LockId`)" & vbCrLf &
"                                                                   AND (`unlocked`.`ComputerID` = `locked`.`ComputerID`)" & vbCrLf &
"                                                                   AND (`unlocked`.`Domain` = `locked`.`Domain`)" & vbCrLf &
"                                                                   AND (`unlocked`.`UserName` = `locked`.`UserName`))))" & vbCrLf &
"                                                           JOIN `computers`" & vbCrLf &
"                                                             ON ((`computers`.`ComputerID` = `locked`.`ComputerID`)))" & vbCrLf &
"                                                          JOIN `clients`" & vbCrLf &
"                                                            ON ((`clients`.`ClientID` = `computers`.`ClientID`)))" & vbCrLf &
"                                                       WHERE ((`locked`.`EventType` = 'locked')" & vbCrLf &
"                                                              AND (`unlocked`.`EventType` = 'unlocked')))UNION ALL(SELECT" & vbCrLf &
"                                                                                                                     `logonorphan`.`LockId`     AS `LockID`," & vbCrLf &
"                                                                                                                     `logonorphan`.`Domain`     AS `Domain`," & vbCrLf &
"                                                                                                                     `logonorphan`.`UserName`   AS `UserName`," & vbCrLf &
"                                                                                                                     `logonorphan`.`EventType`  AS `EventType`," & vbCrLf &
"                                                                                                                     `logonorphan`.`EventDate`  AS `LogonTime`," & vbCrLf &
"                                                                                                                     NULL                       AS `NULL`," & vbCrLf &
"                                                                                                                     NULL                       AS `NULL`," & vbCrLf &
"                                                                                                                     `logonorphan`.`IpAddress`  AS `IpAddress`," & vbCrLf &
"                                                                                                                     `logonorphan`.`AddInfo`    AS `AddInfo`," & vbCrLf &
"                                                                                                                     `logonorphan`.`Outcome`    AS `Outcome`," & vbCrLf &
"                                                                                                                     `logonorphan`.`ComputerID` AS `ComputerID`," & vbCrLf &
"                                                                                                                     `computers`.`Name`         AS `Name`," & vbCrLf &
"                                                                                                                     `computers`.`ClientID`     AS `ClientID`," & vbCrLf &
"                                                                                                                     COUNT(0)                   AS `c`" & vbCrLf &
"                                                                                                                   FROM (`plugin_tw_loginreport` `logonorphan`" & vbCrLf &
"                                                                                                                      JOIN `computers`" & vbCrLf &
"                                                                                                                        ON ((`computers`.`ComputerID` = `logonorphan`.`ComputerID`)))" & vbCrLf &
"                                                                                                                   GROUP BY `logonorphan`.`ComputerID`,`logonorphan`.`LockId`" & vbCrLf &
"                                                                                                                   HAVING ((`c` = 1) AND (`EventType` = 'logon')))" & vbCrLf &
"ORDER BY `ComputerID`,`Domain`,`UserName`,`LogonTime`,`EventType`"

#End Region
End Class

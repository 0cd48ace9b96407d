-- The plug-in's tables (MySQL / MariaDB). Every statement may run again on an installed database.
CREATE TABLE IF NOT EXISTS plugin_tw_locationvalues (
  controlValueId INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  LocationId INT NOT NULL,
  `twtLocalAdministratorAccountName` TEXT NULL,
  `twtLocalAdministratorNewName` TEXT NULL,
  `twcDisableLocalAdministratorAccount` TEXT NULL,
  `twnEnableMinimumPasswordLength` TEXT NULL,
  `twnEnableMaximumPasswordAge` TEXT NULL,
  `twnEnableScreenSaver` TEXT NULL,
  `twnRestrictLocalAdminTools` TEXT NULL,
  `twnEnableUAC` TEXT NULL,
  `twcDisableSetupAndInstall` TEXT NULL,
  `twnDisableMSI` TEXT NULL,
  `twnDisableKeylogger` TEXT NULL,
  `twnSetLogonMsg` TEXT NULL,
  `twtLogonMsg` TEXT NULL,
  `twnEnableSmartScreen` TEXT NULL,
  `twnDisableUPnP` TEXT NULL,
  `twnDisableAutoPlay` TEXT NULL,
  `twnDisableAppDataExe` TEXT NULL,
  `twcDisableOpticalWrite` TEXT NULL,
  `twcDisableOpticalReadWrite` TEXT NULL,
  `twcDisableUsbWrite` TEXT NULL,
  `twcDisableUsbReadWrite` TEXT NULL,
  `twnDisableCloudStorage` TEXT NULL,
  `twnScheduleSecureDelete` TEXT NULL,
  `twtSecureDeleteTime` TEXT NULL,
  `twnUninstallBlacklist` TEXT NULL,
  `twnEnforceComplexPw` TEXT NULL,
  `twnBlockWebmail` TEXT NULL,
  `twnBlockSocial` TEXT NULL,
  `twnDisableWinStore` TEXT NULL,
  `twnDisableGPlay` TEXT NULL,
  `twnDisableAppStore` TEXT NULL,
  `twnDisableOfficeMacro` TEXT NULL,
  `twnDisableOleInDocs` TEXT NULL,
  `twtEnableWksFirewall` TEXT NULL,
  `twtEnableSvrFirewall` TEXT NULL,
  `twnDisableLmHash` TEXT NULL,
  `twnAuditNTLM` TEXT NULL,
  `twnDisableNTLMv1` TEXT NULL,
  `twnDisableNetBios` TEXT NULL,
  `twnDisableIPv6` TEXT NULL,
  `twnDisableIGMP` TEXT NULL,
  `twnDisableSMBv1` TEXT NULL,
  `twnLogLogonEvents` TEXT NULL,
  `twnEnhanceLogging` TEXT NULL,
  `twnMonitorEventLogClear` TEXT NULL,
  `twnAlertExcessiveLogon` TEXT NULL,
  `twnRansomwareMonitor` TEXT NULL,
  `twnAlertUnencrypted` TEXT NULL,
  `twnEnableLogonReports` TEXT NULL,
  `twnDisableGuestAcct` TEXT NULL,
  `twnBlockMsAccounts` TEXT NULL,
  `twnEnableUsbWall` TEXT NULL,
  `twnDisableRdp` TEXT NULL,
  `twnEnableUsbWatch` TEXT NULL,
  `twnEnableTWAPS` TEXT NULL,
  `twnClearPagefile` TEXT NULL,
  `twnRegistryBackup` TEXT NULL,
  UNIQUE KEY LocationId (LocationId)
);
CREATE TABLE IF NOT EXISTS plugin_tw_computervalues (
  controlValueId INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  ComputerId INT NOT NULL,
  `twcDoNotRenameLocalAdministratorAccount` TINYINT(1) NOT NULL DEFAULT 0,
  `twcDoNotApplyNewLocalAdministratorName` TINYINT(1) NOT NULL DEFAULT 0,
  `twcDoNotDisableLocalAdministratorAccount` TINYINT(1) NOT NULL DEFAULT 0,
  `twcDoNotEnableMinimumPasswordLength` TINYINT(1) NOT NULL DEFAULT 0,
  `twcDoNotEnableMaximumPasswordAge` TINYINT(1) NOT NULL DEFAULT 0,
  `twcDoNotEnableScreenSaver` TINYINT(1) NOT NULL DEFAULT 0,
  `twcDoNotRestrictAdminTools` TINYINT(1) NOT NULL DEFAULT 0,
  `twcDoNotEnableUAC` TINYINT(1) NOT NULL DEFAULT 0,
  `twcDoNotDisableSetupAndInstall` TINYINT(1) NOT NULL DEFAULT 0,
  `twcDoNotDisableMSI` TINYINT(1) NOT NULL DEFAULT 0,
  `twcDoNotDisableKeylogger` TINYINT(1) NOT NULL DEFAULT 0,
  `twcDoNotSetLogonMsg` TINYINT(1) NOT NULL DEFAULT 0,
  `twcDoNotEnableSmartScreen` TINYINT(1) NOT NULL DEFAULT 0,
  `twcDoNotDisableUPnP` TINYINT(1) NOT NULL DEFAULT 0,
  `twcDoNotDisableAutoPlay` TINYINT(1) NOT NULL DEFAULT 0,
  `twcDoNotDisableAppDataExe` TINYINT(1) NOT NULL DEFAULT 0,
  `twcDoNotDisableOpticalWrite` TINYINT(1) NOT NULL DEFAULT 0,
  `twcDoNotDisableOpticalReadWrite` TINYINT(1) NOT NULL DEFAULT 0,
  `twcDoNotDisableUsbWrite` TINYINT(1) NOT NULL DEFAULT 0,
  `twcDoNotDisableUsbReadWrite` TINYINT(1) NOT NULL DEFAULT 0,
  `twnDoNotDisableCloudStorage` TINYINT(1) NOT NULL DEFAULT 0,
  `twnDoNotScheduleSecureDelete` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotUninstallBlacklist` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotEnforceComplexPw` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotBlockWebmail` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotBlockSocial` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotDisableWinStore` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotDisableGPlay` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotDisableAppStore` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotDisableOfficeMacro` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotDisableOleInDocs` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotEnableWksFirewall` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotEnableSvrFirewall` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotDisableLmHash` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotAuditNTLM` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotDisableNTLMv1` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotDisableNetBios` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotDisableIPv6` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotDisableIGMP` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotDisableSMBv1` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotLogonEvents` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotEnhanceLogging` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotMonitorEventLogClear` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotAlertExcessiveLogon` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotRansomwareMonitor` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotAlertUnencrypted` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotEnableLogonReports` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotDisableGuestAcct` TINYINT(1) NOT NULL DEFAULT 0,
  `twtDoNotBlockMsAccounts` TINYINT(1) NOT NULL DEFAULT 0,
  `twcDoNotEnableUsbWall` TINYINT(1) NOT NULL DEFAULT 0,
  `twcDoNotDisableRdp` TINYINT(1) NOT NULL DEFAULT 0,
  `twcDoNotEnableUsbWatch` TINYINT(1) NOT NULL DEFAULT 0,
  `twcDoNotEnableTWAPS` TINYINT(1) NOT NULL DEFAULT 0,
  `twnDoNotClearPagefile` TINYINT(1) NOT NULL DEFAULT 0,
  `twnDoNotRegistryBackup` TINYINT(1) NOT NULL DEFAULT 0,
  UNIQUE KEY ComputerId (ComputerId)
);
CREATE TABLE IF NOT EXISTS plugin_tw_policyindex (
  TWId INT NOT NULL PRIMARY KEY,
  locationTableName VARCHAR(64) NOT NULL,
  computerTableName VARCHAR(64) NOT NULL,
  policyDisplayName VARCHAR(128) NOT NULL,
  policyExceptionName VARCHAR(128) NOT NULL,
  GUID VARCHAR(64) NULL,
  policyTypeID INT NOT NULL DEFAULT 1
);
INSERT IGNORE INTO plugin_tw_policyindex (TWId, locationTableName, computerTableName, policyDisplayName, policyExceptionName, GUID, policyTypeID) VALUES
(2, 'twtLocalAdministratorAccountName', 'twcDoNotRenameLocalAdministratorAccount', 'Rename Local Administrator Account', 'Don\'t Rename Local Administrator Account', 'af281405-3541-4d49-9c31-005efd500a0d', 2),
(3, 'twtLocalAdministratorNewName', 'twcDoNotApplyNewLocalAdministratorName', 'Set Local Administrator Password', 'Don\'t Set Local Administrator Password', 'af2813f4-3541-4d49-9c31-005efd500a0d', 2),
(4, 'twcDisableLocalAdministratorAccount', 'twcDoNotDisableLocalAdministratorAccount', 'Disable Local Administrator Account', 'Don\'t Disable Local Administrator Account', 'af2813d3-3541-4d49-9c31-005efd500a0d', 2),
(5, 'twnEnableMinimumPasswordLength', 'twcDoNotEnableMinimumPasswordLength', 'Enable Minimum Password Length', 'Don\'t Set Minimum Local Password Length', 'af2813c5-3541-4d49-9c31-005efd500a0d', 2),
(6, 'twnEnableMaximumPasswordAge', 'twcDoNotEnableMaximumPasswordAge', 'Enable Maximum Password Age', 'Don\'t Set Maximum Local Password Age', 'af2813d5-3541-4d49-9c31-005efd500a0d', 2),
(7, 'twnEnableScreenSaver', 'twcDoNotEnableScreenSaver', 'Enable Password Protected Screen Saver', 'Don\'t Enforce Password Protected ScreenSaver', 'af2813b5-3541-4d49-9c31-005efd500a0d', 1),
(8, 'twnRestrictLocalAdminTools', 'twcDoNotRestrictAdminTools', 'Restrict Local Administrator Tools', 'Don\'t Restrict Local Administrator Tools', 'af2813e7-3541-4d49-9c31-005efd500a0d', 2),
(9, 'twnEnableUAC', 'twcDoNotEnableUAC', 'Enable UAC', 'Don\'t Enforce User Access Control Settings', 'af2813a4-3541-4d49-9c31-005efd500a0d', 2),
(10, 'twcDisableSetupAndInstall', 'twcDoNotDisableSetupAndInstall', 'Disable Setup.exe and Install.exe', 'Don\'t Disable \'setup.exe\' and \'install.exe\'', 'af2813f8-3541-4d49-9c31-005efd500a0d', 2),
(11, 'twnDisableMSI', 'twcDoNotDisableMSI', 'Disable Windows Installer', 'Don\'t Disable Windows Installer', 'af2813f7-3541-4d49-9c31-005efd500a0d', 2),
(12, 'twnDisableKeylogger', 'twcDoNotDisableKeylogger', 'Disable Windows 10 Keylogger', 'Don\'t Disable Windows 10 Keylogger', 'af2813f3-3541-4d49-9c31-005efd500a0d', 2),
(13, 'twnSetLogonMsg', 'twcDoNotSetLogonMsg', 'Enable Logon Message', 'Don\'t Enable Logon Message', 'af2813a5-3541-4d49-9c31-005efd500a0d', 1),
(15, 'twnEnableSmartScreen', 'twcDoNotEnableSmartScreen', 'Enable Smart Screen', 'Don\'t Enable SmartScreen', 'af2813f6-3541-4d49-9c31-005efd500a0d', 2),
(16, 'twnDisableUPnP', 'twcDoNotDisableUPnP', 'Enable UPnP', 'Don\'t Disable UPnP', 'af2813f5-3541-4d49-9c31-005efd500a0d', 1),
(17, 'twnDisableAutoPlay', 'twcDoNotDisableAutoPlay', 'Disable AutoPlay (AutoRun)', 'Don\'t Disable AutoRun (AutoPlay)', 'af2813d4-3541-4d49-9c31-005efd500a0d', 1),
(18, 'twnDisableAppDataExe', 'twcDoNotDisableAppDataExe', 'Disable Running Exe from %APPDATA%', 'Don\'t Disable Exe Running from %AppData%', 'af2813e8-3541-4d49-9c31-005efd500a0d', 1),
(19, 'twcDisableOpticalWrite', 'twcDoNotDisableOpticalWrite', 'Disable Write to Optical Devices', 'Don\'t Disable Write to Optical Media', 'af2813d2-3541-4d49-9c31-005efd500a0d', 2),
(20, 'twcDisableOpticalReadWrite', 'twcDoNotDisableOpticalReadWrite', 'Disable Read & Write to Optical Devices', 'Don\'t Disable Read & Write to Optical Media', 'af2813d1-3541-4d49-9c31-005efd500a0d', 2),
(21, 'twcDisableUsbWrite', 'twcDoNotDisableUsbWrite', 'Disable Write to USB Storage Devices', 'Don\'t Disable Write to USB Devices', 'af2813e4-3541-4d49-9c31-005efd500a0d', 2),
(22, 'twcDisableUsbReadWrite', 'twcDoNotDisableUsbReadWrite', 'Disable Read & Write to USB Storage Devices', 'Don\'t Disable Read & Write to USB Devices', 'af2813f2-3541-4d49-9c31-005efd500a0d', 2),
(23, 'twnDisableCloudStorage', 'twnDoNotDisableCloudStorage', 'Disable Cloud Storage', 'Don\'t Disable Common Cloud Storage', 'af2813f1-3541-4d49-9c31-005efd500a0d', 2),
(24, 'twnScheduleSecureDelete', 'twnDoNotScheduleSecureDelete', 'Schedule Free Space Delete', 'Don\'t Schedule Secure Free-Space Delete', 'af2813c2-3541-4d49-9c31-005efd500a0d', 1),
(26, 'twnUninstallBlacklist', 'twtDoNotUninstallBlacklist', 'Uninstall Blacklisted Software', 'Don\'t Uninstall Blacklisted Applications', 'af2813c3-3541-4d49-9c31-005efd500a0d', 2),
(27, 'twnEnforceComplexPw', 'twtDoNotEnforceComplexPw', 'Enforce Complex Passwords', 'Don\'t Enforce Password Complexity', 'af2813e5-3541-4d49-9c31-005efd500a0d', 2),
(28, 'twnBlockWebmail', 'twtDoNotBlockWebmail', 'Block Commmon Webmail', 'Don\'t Prevent Public Webmail Access', 'af2813b3-3541-4d49-9c31-005efd500a0d', 2),
(29, 'twnBlockSocial', 'twtDoNotBlockSocial', 'Block Social Media', 'Don\'t Prevent Social Media Access', 'af2813b6-3541-4d49-9c31-005efd500a0d', 2),
(30, 'twnDisableWinStore', 'twtDoNotDisableWinStore', 'Disable Windows Store', 'Don\'t Disable Windows Store', 'af281403-3541-4d49-9c31-005efd500a0d', 2),
(31, 'twnDisableGPlay', 'twtDoNotDisableGPlay', 'Disable Google Play', 'Don\'t Disable Google Play', 'af281401-3541-4d49-9c31-005efd500a0d', 2),
(32, 'twnDisableAppStore', 'twtDoNotDisableAppStore', 'Disable Apple App Store', 'Don\'t Disable Apple App Store', 'af281402-3541-4d49-9c31-005efd500a0d', 2),
(33, 'twnDisableOfficeMacro', 'twtDoNotDisableOfficeMacro', 'Disable Office Macros Downloaded from the Internet', 'Don\'t Disable Office Macros from Internet', 'af2813b4-3541-4d49-9c31-005efd500a0d', 2),
(34, 'twnDisableOleInDocs', 'twtDoNotDisableOleInDocs', 'Disable OLE in OFfice Documents', 'Don\'t Disable OLE in Office Documents', 'af281406-3541-4d49-9c31-005efd500a0d', 2),
(35, 'twtEnableWksFirewall', 'twtDoNotEnableWksFirewall', 'Enable Windows Firewall = Workstations', 'Don\'t Enable Windows Firewall - Workstation', 'af281404-3541-4d49-9c31-005efd500a0d', 2),
(36, 'twtEnableSvrFirewall', 'twtDoNotEnableSvrFirewall', 'Enable Windows Firewall = Servers', 'Don\'t Enable Windows Firewall - Server', 'af2813e3-3541-4d49-9c31-005efd500a0d', 1),
(37, 'twnDisableLmHash', 'twtDoNotDisableLmHash', 'Disable Local LM Hash Storage', 'Don\'t Disable Local LM Hash Storage', 'af2813e2-3541-4d49-9c31-005efd500a0d', 1),
(38, 'twnAuditNTLM', 'twtDoNotAuditNTLM', 'Audit All NTLM Traffic', 'Don\'t Audit All NTLM Traffic', 'af2813a1-3541-4d49-9c31-005efd500a0d', 1),
(39, 'twnDisableNTLMv1', 'twtDoNotDisableNTLMv1', 'Disable LM NTLM v1', 'Don\'t Disable LM NTLM v1', 'af2813d6-3541-4d49-9c31-005efd500a0d', 1),
(40, 'twnDisableNetBios', 'twtDoNotDisableNetBios', 'Disable NetBios', 'Don\'t Disable NetBios', 'af2813a2-3541-4d49-9c31-005efd500a0d', 1),
(41, 'twnDisableIPv6', 'twtDoNotDisableIPv6', 'Disable IPv6', 'Don\'t Disable IPv6', 'af2813b2-3541-4d49-9c31-005efd500a0d', 1),
(42, 'twnDisableIGMP', 'twtDoNotDisableIGMP', 'Disable IGMP', 'Don\'t Disable IGMP', 'af2813b1-3541-4d49-9c31-005efd500a0d', 1),
(43, 'twnDisableSMBv1', 'twtDoNotDisableSMBv1', 'Disable SMB v1', 'Don\'t Disable SMB v1', 'af281407-3541-4d49-9c31-005efd500a0d', 1),
(44, 'twnLogLogonEvents', 'twtDoNotLogonEvents', 'Log All Logon Events', 'Don\'t Log All Logon and Logoff Events', 'af2813e1-3541-4d49-9c31-005efd500a0d', 1),
(45, 'twnEnhanceLogging', 'twtDoNotEnhanceLogging', 'Enhance Security Logging', 'Don\'t Enhance Security Event Logging', 'af281410-3541-4d49-9c31-005efd500a0d', 1),
(46, 'twnMonitorEventLogClear', 'twtDoNotMonitorEventLogClear', 'Monitor Event Log Clearing', 'Don\'t Monitor Event Log Clearing', 'af281411-3541-4d49-9c31-005efd500a0d', 1),
(47, 'twnAlertExcessiveLogon', 'twtDoNotAlertExcessiveLogon', 'Alert on Excessive Logon Failures', 'Don\'t Alert On Excessive Logon Failure Events', 'af281412-3541-4d49-9c31-005efd500a0d', 1),
(48, 'twnRansomwareMonitor', 'twtDoNotRansomwareMonitor', 'Monitor for Ransomware Attack', 'Don\'t Monitor for Ransomware Attacks', 'af2813c6-3541-4d49-9c31-005efd500a0d', 1),
(49, 'twnAlertUnencrypted', 'twtDoNotAlertUnencrypted', 'Alert on Unencrypted Disk', 'Don\'t Alert on Unencrypted Disk', 'af281413-3541-4d49-9c31-005efd500a0d', 1),
(50, 'twnEnableLogonReports', 'twtDoNotEnableLogonReports', 'Enable User Logon Reporting', 'Don\'t Enable Logon Reporting', 'af2813b7-3541-4d49-9c31-005efd500a0d', 1),
(51, 'twnDisableGuestAcct', 'twtDoNotDisableGuestAcct', 'Disable Guest Account', 'Don\'t Disable Guest Account', 'af2813a3-3541-4d49-9c31-005efd500a0d', 1),
(52, 'twnBlockMsAccounts', 'twtDoNotBlockMsAccounts', 'Disable Microsoft Accounts', 'Don\'t Disallow Microsoft Accounts', 'af2813e6-3541-4d49-9c31-005efd500a0d', 1),
(53, 'twnEnableUsbWall', 'twcDoNotEnableUsbWall', 'Enable USB Wall', 'Don\'t Enable USB Wall', 'af2812d8-3541-4d49-9c31-005efd500a0d', 1),
(54, 'twnDisableRdp', 'twcDoNotDisableRdp', 'Disable Terminal Server Services', 'Don\'t Disable Terminal Server Services', 'af2812d9-3541-4d49-9c31-005efd500a0d', 1),
(55, 'twnEnableUsbWatch', 'twcDoNotEnableUsbWatch', 'Enable USB Watch', 'Don\'t Enable USB Watch', 'af2813b8-3541-4d49-9c31-005efd500a0d', 1),
(56, 'twnEnableTWAPS', 'twcDoNotEnableTWAPS', 'BriteRen Administrator Password System', 'Don\'t Third Wall Admin Password System', 'af2813c1-3541-4d49-9c31-005efd500a0d', 2),
(57, 'twnClearPagefile', 'twnDoNotClearPagefile', 'Clear Windows Pagefile on Reboot', 'Don\'t Clear Pagefile on Reboot', 'af2813f9-3541-4d49-9c31-005efd500a0d', 1),
(58, 'twnRegistryBackup', 'twnDoNotRegistryBackup', 'Enable Windows Registry Backup', 'Don\'t Enable Windows Registry Backup', 'af2813c4-3541-4d49-9c31-005efd500a0d', 1);
CREATE TABLE IF NOT EXISTS plugin_tw_policytype (
  policyTypeID INT NOT NULL PRIMARY KEY,
  policyTypeName VARCHAR(64) NOT NULL
);
INSERT IGNORE INTO plugin_tw_policytype VALUES (1, 'All Computers'), (2, 'Workstations');
CREATE TABLE IF NOT EXISTS plugin_tw_datevalues (
  controlValueId INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  LocationId INT NOT NULL DEFAULT 0,
  ComputerId INT NOT NULL DEFAULT 0,
  EventTarget INT NOT NULL,
  EventType VARCHAR(2) NOT NULL DEFAULT '0',
  EventDate VARCHAR(32) NOT NULL,
  UNIQUE KEY Target (LocationId, ComputerId, EventTarget)
);
CREATE TABLE IF NOT EXISTS plugin_tw_properties (
  id INT NOT NULL DEFAULT 1 PRIMARY KEY,
  XferKey TEXT NULL, SiteKeyI TEXT NULL DEFAULT '', TempLog LONGTEXT NULL, UsbWallType VARCHAR(8) NULL, AltName VARCHAR(255) NULL,
  MaintAelfTix VARCHAR(2) NULL, MaintMelcTix VARCHAR(2) NULL, MaintDeraTix VARCHAR(2) NULL, MaintEulrTix VARCHAR(2) NULL,
  RmCustomPath TEXT NULL, RmCustomName TEXT NULL, RmStaticPath TEXT NULL, IsolateTimeout VARCHAR(16) NULL,
  IsolateMsgTitle TEXT NULL, IsolateMsgBody TEXT NULL, IsolateRestoreTitle TEXT NULL, IsolateRestoreBody TEXT NULL, TWAdminNotice VARCHAR(64) NULL,
  TWLicenseKey VARCHAR(255) NULL, TWProductType VARCHAR(64) NULL DEFAULT 'virgin', TWSubscriptionStatus VARCHAR(255) NULL, TWLicenseUpdated DATETIME NULL
);
INSERT IGNORE INTO plugin_tw_properties (id) VALUES (1);
CREATE TABLE IF NOT EXISTS plugin_tw_tempexempts (
  controlValueId INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  LocationId INT NOT NULL DEFAULT 0, ComputerId INT NOT NULL DEFAULT 0, PolicyIndex INT NOT NULL,
  TimeSet VARCHAR(32) NULL, Duration INT NULL, EventId VARCHAR(128) NULL
);
CREATE TABLE IF NOT EXISTS plugin_tw_buttonstatus (
  ComputerId INT NOT NULL, ButtonId INT NOT NULL, ButtonStat INT NOT NULL DEFAULT 0,
  PRIMARY KEY (ComputerId, ButtonId)
);
CREATE TABLE IF NOT EXISTS plugin_tw_twaps (
  ComputerId INT NOT NULL PRIMARY KEY, Assigned TEXT NULL, DateAssigned DATETIME NULL
);
CREATE TABLE IF NOT EXISTS plugin_tw_loginvalues (
  controlValueId INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  LoginID VARCHAR(64) NULL, LockId VARCHAR(64) NULL, LocationId INT NULL, ComputerID INT NULL, Domain VARCHAR(255) NULL, UserName VARCHAR(255) NULL,
  EventType VARCHAR(64) NULL, Outcome VARCHAR(32) NULL, EventDate DATETIME NULL, IpAddress VARCHAR(64) NULL, AddInfo TEXT NULL, Reported TINYINT(1) NOT NULL DEFAULT 1,
  KEY EventDate (EventDate)
);
CREATE TABLE IF NOT EXISTS plugin_tw_loginreport (
  LoginID VARCHAR(64) NOT NULL, LockId VARCHAR(64) NOT NULL, ComputerId INT NOT NULL, Domain VARCHAR(255) NULL, UserName VARCHAR(255) NULL,
  EventType VARCHAR(64) NOT NULL, Outcome VARCHAR(32) NULL, EventDate DATETIME NOT NULL, AddInfo TEXT NULL, IpAddress VARCHAR(64) NULL,
  UNIQUE KEY Entry (LoginID, LockId, ComputerId, EventType, EventDate)
);
CREATE TABLE IF NOT EXISTS plugin_tw_dailylogonreport (
  Domain VARCHAR(255) NULL, UserName VARCHAR(255) NULL, EventType VARCHAR(64) NULL, LogonTime DATETIME NULL, LogOffTime DATETIME NULL, Duration VARCHAR(32) NULL,
  IpAddress VARCHAR(64) NULL, AddInfo TEXT NULL, Outcome VARCHAR(32) NULL, ComputerID INT NULL, Name VARCHAR(255) NULL, ClientID INT NULL, `NULL` VARCHAR(8) NULL
);
CREATE TABLE IF NOT EXISTS plugin_tw_usbvalues (
  controlValueID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  ComputerID INT NOT NULL, ClientId INT NOT NULL, TransferTimeDate DATETIME NULL, TransferUser VARCHAR(255) NULL, TransferTarget TEXT NULL
);
CREATE TABLE IF NOT EXISTS plugin_tw_usbpens (
  controlValueId INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  ClientId INT NOT NULL, PenId VARCHAR(255) NOT NULL, AssignedTo VARCHAR(255) NULL, DateAdded DATETIME NULL,
  UNIQUE KEY Pen (ClientId, PenId)
);
CREATE TABLE IF NOT EXISTS plugin_tw_actionlogs (
  controlValueId INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  UserName VARCHAR(255) NULL, DateTime DATETIME NULL, Action TEXT NULL, LocationId INT NULL, ComputerId INT NULL, PolicyXML LONGTEXT NULL
);
CREATE TABLE IF NOT EXISTS plugin_tw_appdataexcepts (
  ControlValueId INT NOT NULL AUTO_INCREMENT PRIMARY KEY, Exceptionpath VARCHAR(255) NOT NULL
);
CREATE TABLE IF NOT EXISTS plugin_tw_appdataclientexcepts (
  ControlValueId INT NOT NULL AUTO_INCREMENT PRIMARY KEY, ClientId INT NOT NULL, Exceptionpath VARCHAR(255) NOT NULL,
  UNIQUE KEY ClientPath (ClientId, Exceptionpath)
);
CREATE TABLE IF NOT EXISTS plugin_tw_exeauditfinds (
  ControlValueId INT NOT NULL AUTO_INCREMENT PRIMARY KEY, ClientId INT NOT NULL, FileName VARCHAR(255) NOT NULL,
  UNIQUE KEY ClientFile (ClientId, FileName)
);
CREATE TABLE IF NOT EXISTS plugin_tw_exeauditstats (
  ClientId INT NOT NULL, ComputerId INT NOT NULL, DateTime DATETIME NULL, PRIMARY KEY (ClientId, ComputerId)
);
CREATE TABLE IF NOT EXISTS plugin_tw_avscan (
  controlValueId INT NOT NULL AUTO_INCREMENT PRIMARY KEY, displayName VARCHAR(128) NOT NULL, ProgLocation TEXT NULL, ScanTemplate TEXT NULL
);
CREATE TABLE IF NOT EXISTS plugin_tw_avscanassignments (
  LocationId INT NOT NULL PRIMARY KEY, avScanId INT NOT NULL
);
CREATE TABLE IF NOT EXISTS plugin_tw_firewallcfg (
  LocationId INT NOT NULL PRIMARY KEY, server_cfg LONGTEXT NULL, wksta_cfg LONGTEXT NULL
);
CREATE TABLE IF NOT EXISTS plugin_tw_profiles (
  controlValueId INT NOT NULL AUTO_INCREMENT PRIMARY KEY, ProfileName VARCHAR(128) NOT NULL, ProfileConfig LONGTEXT NULL,
  UNIQUE KEY ProfileName (ProfileName)
);

-- The plug-in's stored procedures, one part a procedure (parts are divided by the lines "$$").
DROP PROCEDURE IF EXISTS TW_GetLocationValues;
CREATE PROCEDURE TW_GetLocationValues(IN LocId INT)
COMMENT 'The policy values of a location.'
BEGIN
  SELECT * FROM plugin_tw_locationvalues WHERE LocationId = LocId;
END

$$
DROP PROCEDURE IF EXISTS TW_SetLocationValues;
CREATE PROCEDURE TW_SetLocationValues(IN FieldXml LONGTEXT, IN LocId INT)
COMMENT 'Writes policy values of a location. Each <field name=Column>Value</field> of FieldXml is written, the row added if it is missing.'
BEGIN
  DECLARE i INT DEFAULT 1;
  DECLARE n INT DEFAULT ExtractValue(FieldXml, 'count(//field)');
  SET @tw_key = LocId;
  INSERT IGNORE INTO plugin_tw_locationvalues (LocationId) VALUES (LocId);
  WHILE i <= n DO
    SET @tw_value = ExtractValue(FieldXml, CONCAT('//field[', i, ']'));
    SET @tw_sql = CONCAT('UPDATE plugin_tw_locationvalues SET `', REPLACE(ExtractValue(FieldXml, CONCAT('//field[', i, ']/@name')), '`', ''), '` = ? WHERE LocationId = ?');
    PREPARE tw_stmt FROM @tw_sql; EXECUTE tw_stmt USING @tw_value, @tw_key; DEALLOCATE PREPARE tw_stmt;
    SET i = i + 1;
  END WHILE;
END

$$
DROP PROCEDURE IF EXISTS TW_SetComputerValues;
CREATE PROCEDURE TW_SetComputerValues(IN FieldXml LONGTEXT, IN CompId INT)
COMMENT 'Writes policy exceptions of a computer. Each <field name=Column>Value</field> of FieldXml is written, the row added if it is missing.'
BEGIN
  DECLARE i INT DEFAULT 1;
  DECLARE n INT DEFAULT ExtractValue(FieldXml, 'count(//field)');
  SET @tw_key = CompId;
  INSERT IGNORE INTO plugin_tw_computervalues (ComputerId) VALUES (CompId);
  WHILE i <= n DO
    SET @tw_value = ExtractValue(FieldXml, CONCAT('//field[', i, ']'));
    SET @tw_sql = CONCAT('UPDATE plugin_tw_computervalues SET `', REPLACE(ExtractValue(FieldXml, CONCAT('//field[', i, ']/@name')), '`', ''), '` = ? WHERE ComputerId = ?');
    PREPARE tw_stmt FROM @tw_sql; EXECUTE tw_stmt USING @tw_value, @tw_key; DEALLOCATE PREPARE tw_stmt;
    SET i = i + 1;
  END WHILE;
END

$$
DROP PROCEDURE IF EXISTS TW_LocationInsert;
CREATE PROCEDURE TW_LocationInsert(IN LocId INT)
COMMENT 'Adds the policy row of a location if it is missing.'
BEGIN
  INSERT IGNORE INTO plugin_tw_locationvalues (LocationId) VALUES (LocId);
END

$$
DROP PROCEDURE IF EXISTS TW_SetDateValues;
CREATE PROCEDURE TW_SetDateValues(IN TargetXml LONGTEXT, IN LocId INT, IN CompId INT)
COMMENT 'Dates each policy (location column, or computer exception column when CompId is set) named in <field name=EventTarget>Column</field> with today, unless it is dated already.'
BEGIN
  DECLARE i INT DEFAULT 1;
  DECLARE n INT DEFAULT ExtractValue(TargetXml, 'count(//field)');
  DECLARE target VARCHAR(64);
  WHILE i <= n DO
    SET target = TRIM(ExtractValue(TargetXml, CONCAT('//field[', i, ']')));
    INSERT IGNORE INTO plugin_tw_datevalues (LocationId, ComputerId, EventTarget, EventType, EventDate)
      SELECT IFNULL(LocId, 0), IFNULL(CompId, 0), TWId, IF(IFNULL(CompId, 0) = 0, '0', '1'), DATE_FORMAT(NOW(), '%m/%d/%Y')
      FROM plugin_tw_policyindex WHERE (IFNULL(CompId, 0) = 0 AND locationTableName = target) OR (IFNULL(CompId, 0) <> 0 AND computerTableName = target);
    SET i = i + 1;
  END WHILE;
END

$$
DROP PROCEDURE IF EXISTS TW_DeleteDateValues;
CREATE PROCEDURE TW_DeleteDateValues(IN TargetXml LONGTEXT, IN LocId INT, IN CompId INT)
COMMENT 'Removes the dates of the policies named in <field name=EventTarget>Column</field>.'
BEGIN
  DECLARE i INT DEFAULT 1;
  DECLARE n INT DEFAULT ExtractValue(TargetXml, 'count(//field)');
  DECLARE target VARCHAR(64);
  WHILE i <= n DO
    SET target = TRIM(ExtractValue(TargetXml, CONCAT('//field[', i, ']')));
    DELETE d FROM plugin_tw_datevalues d JOIN plugin_tw_policyindex p ON p.TWId = d.EventTarget
      WHERE d.LocationId = IFNULL(LocId, 0) AND d.ComputerId = IFNULL(CompId, 0)
        AND ((IFNULL(CompId, 0) = 0 AND p.locationTableName = target) OR (IFNULL(CompId, 0) <> 0 AND p.computerTableName = target));
    SET i = i + 1;
  END WHILE;
END

$$
DROP PROCEDURE IF EXISTS TW_GetDateValues;
CREATE PROCEDURE TW_GetDateValues(IN LocId INT, IN CompId INT)
COMMENT 'The dates of a location''s policies, or of a computer''s exceptions.'
BEGIN
  IF LocId IS NOT NULL THEN
    SELECT EventTarget, EventDate FROM plugin_tw_datevalues WHERE LocationId = LocId AND ComputerId = 0;
  ELSE
    SELECT EventTarget, EventDate FROM plugin_tw_datevalues WHERE ComputerId = CompId AND LocationId = 0;
  END IF;
END

$$
DROP PROCEDURE IF EXISTS TW_GetDateValuesComp;
CREATE PROCEDURE TW_GetDateValuesComp(IN CompId INT)
COMMENT 'The dates of the policies of a computer''s location.'
BEGIN
  SELECT d.EventTarget, d.EventDate FROM plugin_tw_datevalues d JOIN computers c ON c.LocationID = d.LocationId
    WHERE c.ComputerID = CompId AND d.ComputerId = 0;
END

$$
DROP PROCEDURE IF EXISTS TW_GetLocationExceptions;
CREATE PROCEDURE TW_GetLocationExceptions(IN LocId INT)
COMMENT 'The location columns of the policies from which a computer of the location is excepted.'
BEGIN
  SELECT DISTINCT p.locationTableName FROM plugin_tw_datevalues d
    JOIN plugin_tw_policyindex p ON p.TWId = d.EventTarget JOIN computers c ON c.ComputerID = d.ComputerId
    WHERE c.LocationID = LocId AND d.ComputerId <> 0;
END

$$
DROP PROCEDURE IF EXISTS TW_SelfExcept;
CREATE PROCEDURE TW_SelfExcept(IN CompId INT, IN TodaysDate VARCHAR(32))
COMMENT 'An agent takes itself out of the Enable User Logon Reporting policy.'
BEGIN
  CALL TW_SetComputerValues('<Table><field name=twtDoNotEnableLogonReports>1</field></Table>', CompId);
  INSERT INTO plugin_tw_datevalues (LocationId, ComputerId, EventTarget, EventType, EventDate)
    SELECT 0, CompId, TWId, '1', TodaysDate FROM plugin_tw_policyindex WHERE locationTableName = 'twnEnableLogonReports'
    ON DUPLICATE KEY UPDATE EventDate = TodaysDate;
END

$$
DROP PROCEDURE IF EXISTS TW_SetTempExempts;
CREATE PROCEDURE TW_SetTempExempts(IN LocId INT, IN CompId INT, IN PolicyId INT, IN TimeSet VARCHAR(32), IN DelayLength INT, IN EventSuffix VARCHAR(128))
COMMENT 'Records a temporary exception, which the event named by EventSuffix ends.'
BEGIN
  DELETE FROM plugin_tw_tempexempts WHERE LocationId = LocId AND ComputerId = CompId AND PolicyIndex = PolicyId;
  INSERT INTO plugin_tw_tempexempts (LocationId, ComputerId, PolicyIndex, TimeSet, Duration, EventId) VALUES (LocId, CompId, PolicyId, TimeSet, DelayLength, EventSuffix);
END

$$
DROP PROCEDURE IF EXISTS TW_CheckEvents;
CREATE PROCEDURE TW_CheckEvents(IN LocId INT)
COMMENT 'The pending extended undo events of a location.'
BEGIN
  SELECT EVENT_NAME FROM information_schema.EVENTS WHERE EVENT_NAME LIKE CONCAT('TW_EXTENDED_UNDO_OPERATION_', LocId, '.%');
END

$$
DROP PROCEDURE IF EXISTS TW_LocationConfigUpdate;
CREATE PROCEDURE TW_LocationConfigUpdate(IN UpdateMask INT, IN LocId INT)
COMMENT 'Queues command 22 (send the configuration again) to each computer of the location.'
BEGIN
  INSERT INTO commands (ComputerID, Command, Parameters, Status, Output, DateUpdated)
    SELECT ComputerID, 22, '', 0, '', NOW() FROM computers WHERE LocationID = LocId;
END

$$
DROP PROCEDURE IF EXISTS TW_LocationUndo;
CREATE PROCEDURE TW_LocationUndo(IN LocId INT, IN UndoMask INT, IN PolicyId INT)
COMMENT 'Queues the undo of a policy (command 1062 "0,policy") to each computer of the location.'
BEGIN
  INSERT INTO commands (ComputerID, Command, Parameters, Status, Output, DateUpdated)
    SELECT ComputerID, 1062, CONCAT('0,', PolicyId), 0, '', NOW() FROM computers WHERE LocationID = LocId;
END

$$
DROP PROCEDURE IF EXISTS TW_ClientMembersOf;
CREATE PROCEDURE TW_ClientMembersOf(IN LocId INT)
COMMENT 'The locations of the client of a location.'
BEGIN
  SELECT l2.LocationID FROM locations l1 JOIN locations l2 ON l2.ClientID = l1.ClientID WHERE l1.LocationID = LocId;
END

$$
DROP PROCEDURE IF EXISTS TW_FullLocationList;
CREATE PROCEDURE TW_FullLocationList()
COMMENT 'Every location.'
BEGIN
  SELECT LocationID FROM locations;
END

$$
DROP PROCEDURE IF EXISTS TW_setProfileConfig;
CREATE PROCEDURE TW_setProfileConfig(IN LocId INT, IN NewProfileName VARCHAR(128))
COMMENT 'Saves the policy values of a location as a profile: the values in column order, each followed by *|*.'
BEGIN
  INSERT INTO plugin_tw_profiles (ProfileName, ProfileConfig)
    SELECT NewProfileName, CONCAT(IFNULL(`twtLocalAdministratorAccountName`, '0'), '*|*', IFNULL(`twtLocalAdministratorNewName`, '0'), '*|*', IFNULL(`twcDisableLocalAdministratorAccount`, '0'), '*|*', IFNULL(`twnEnableMinimumPasswordLength`, '0'), '*|*', IFNULL(`twnEnableMaximumPasswordAge`, '0'), '*|*', IFNULL(`twnEnableScreenSaver`, '0'), '*|*', IFNULL(`twnRestrictLocalAdminTools`, '0'), '*|*', IFNULL(`twnEnableUAC`, '0'), '*|*', IFNULL(`twcDisableSetupAndInstall`, '0'), '*|*', IFNULL(`twnDisableMSI`, '0'), '*|*', IFNULL(`twnDisableKeylogger`, '0'), '*|*', IFNULL(`twnSetLogonMsg`, '0'), '*|*', IFNULL(`twtLogonMsg`, '0'), '*|*', IFNULL(`twnEnableSmartScreen`, '0'), '*|*', IFNULL(`twnDisableUPnP`, '0'), '*|*', IFNULL(`twnDisableAutoPlay`, '0'), '*|*', IFNULL(`twnDisableAppDataExe`, '0'), '*|*', IFNULL(`twcDisableOpticalWrite`, '0'), '*|*', IFNULL(`twcDisableOpticalReadWrite`, '0'), '*|*', IFNULL(`twcDisableUsbWrite`, '0'), '*|*', IFNULL(`twcDisableUsbReadWrite`, '0'), '*|*', IFNULL(`twnDisableCloudStorage`, '0'), '*|*', IFNULL(`twnScheduleSecureDelete`, '0'), '*|*', IFNULL(`twtSecureDeleteTime`, '0'), '*|*', IFNULL(`twnUninstallBlacklist`, '0'), '*|*', IFNULL(`twnEnforceComplexPw`, '0'), '*|*', IFNULL(`twnBlockWebmail`, '0'), '*|*', IFNULL(`twnBlockSocial`, '0'), '*|*', IFNULL(`twnDisableWinStore`, '0'), '*|*', IFNULL(`twnDisableGPlay`, '0'), '*|*', IFNULL(`twnDisableAppStore`, '0'), '*|*', IFNULL(`twnDisableOfficeMacro`, '0'), '*|*', IFNULL(`twnDisableOleInDocs`, '0'), '*|*', IFNULL(`twtEnableWksFirewall`, '0'), '*|*', IFNULL(`twtEnableSvrFirewall`, '0'), '*|*', IFNULL(`twnDisableLmHash`, '0'), '*|*', IFNULL(`twnAuditNTLM`, '0'), '*|*', IFNULL(`twnDisableNTLMv1`, '0'), '*|*', IFNULL(`twnDisableNetBios`, '0'), '*|*', IFNULL(`twnDisableIPv6`, '0'), '*|*', IFNULL(`twnDisableIGMP`, '0'), '*|*', IFNULL(`twnDisableSMBv1`, '0'), '*|*', IFNULL(`twnLogLogonEvents`, '0'), '*|*', IFNULL(`twnEnhanceLogging`, '0'), '*|*', IFNULL(`twnMonitorEventLogClear`, '0'), '*|*', IFNULL(`twnAlertExcessiveLogon`, '0'), '*|*', IFNULL(`twnRansomwareMonitor`, '0'), '*|*', IFNULL(`twnAlertUnencrypted`, '0'), '*|*', IFNULL(`twnEnableLogonReports`, '0'), '*|*', IFNULL(`twnDisableGuestAcct`, '0'), '*|*', IFNULL(`twnBlockMsAccounts`, '0'), '*|*', IFNULL(`twnEnableUsbWall`, '0'), '*|*', IFNULL(`twnDisableRdp`, '0'), '*|*', IFNULL(`twnEnableUsbWatch`, '0'), '*|*', IFNULL(`twnEnableTWAPS`, '0'), '*|*', IFNULL(`twnClearPagefile`, '0'), '*|*', IFNULL(`twnRegistryBackup`, '0'), '*|*')
    FROM plugin_tw_locationvalues WHERE LocationId = LocId
    ON DUPLICATE KEY UPDATE ProfileConfig = VALUES(ProfileConfig);
END

$$
DROP PROCEDURE IF EXISTS TW_GetProfileConfig;
CREATE PROCEDURE TW_GetProfileConfig(IN ChosenProfile VARCHAR(128))
COMMENT 'A profile''s policy values, one column each.'
BEGIN
  SELECT SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 1), '*|*', -1) AS `twtLocalAdministratorAccountName`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 2), '*|*', -1) AS `twtLocalAdministratorNewName`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 3), '*|*', -1) AS `twcDisableLocalAdministratorAccount`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 4), '*|*', -1) AS `twnEnableMinimumPasswordLength`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 5), '*|*', -1) AS `twnEnableMaximumPasswordAge`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 6), '*|*', -1) AS `twnEnableScreenSaver`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 7), '*|*', -1) AS `twnRestrictLocalAdminTools`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 8), '*|*', -1) AS `twnEnableUAC`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 9), '*|*', -1) AS `twcDisableSetupAndInstall`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 10), '*|*', -1) AS `twnDisableMSI`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 11), '*|*', -1) AS `twnDisableKeylogger`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 12), '*|*', -1) AS `twnSetLogonMsg`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 13), '*|*', -1) AS `twtLogonMsg`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 14), '*|*', -1) AS `twnEnableSmartScreen`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 15), '*|*', -1) AS `twnDisableUPnP`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 16), '*|*', -1) AS `twnDisableAutoPlay`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 17), '*|*', -1) AS `twnDisableAppDataExe`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 18), '*|*', -1) AS `twcDisableOpticalWrite`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 19), '*|*', -1) AS `twcDisableOpticalReadWrite`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 20), '*|*', -1) AS `twcDisableUsbWrite`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 21), '*|*', -1) AS `twcDisableUsbReadWrite`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 22), '*|*', -1) AS `twnDisableCloudStorage`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 23), '*|*', -1) AS `twnScheduleSecureDelete`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 24), '*|*', -1) AS `twtSecureDeleteTime`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 25), '*|*', -1) AS `twnUninstallBlacklist`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 26), '*|*', -1) AS `twnEnforceComplexPw`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 27), '*|*', -1) AS `twnBlockWebmail`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 28), '*|*', -1) AS `twnBlockSocial`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 29), '*|*', -1) AS `twnDisableWinStore`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 30), '*|*', -1) AS `twnDisableGPlay`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 31), '*|*', -1) AS `twnDisableAppStore`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 32), '*|*', -1) AS `twnDisableOfficeMacro`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 33), '*|*', -1) AS `twnDisableOleInDocs`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 34), '*|*', -1) AS `twtEnableWksFirewall`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 35), '*|*', -1) AS `twtEnableSvrFirewall`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 36), '*|*', -1) AS `twnDisableLmHash`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 37), '*|*', -1) AS `twnAuditNTLM`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 38), '*|*', -1) AS `twnDisableNTLMv1`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 39), '*|*', -1) AS `twnDisableNetBios`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 40), '*|*', -1) AS `twnDisableIPv6`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 41), '*|*', -1) AS `twnDisableIGMP`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 42), '*|*', -1) AS `twnDisableSMBv1`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 43), '*|*', -1) AS `twnLogLogonEvents`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 44), '*|*', -1) AS `twnEnhanceLogging`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 45), '*|*', -1) AS `twnMonitorEventLogClear`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 46), '*|*', -1) AS `twnAlertExcessiveLogon`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 47), '*|*', -1) AS `twnRansomwareMonitor`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 48), '*|*', -1) AS `twnAlertUnencrypted`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 49), '*|*', -1) AS `twnEnableLogonReports`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 50), '*|*', -1) AS `twnDisableGuestAcct`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 51), '*|*', -1) AS `twnBlockMsAccounts`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 52), '*|*', -1) AS `twnEnableUsbWall`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 53), '*|*', -1) AS `twnDisableRdp`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 54), '*|*', -1) AS `twnEnableUsbWatch`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 55), '*|*', -1) AS `twnEnableTWAPS`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 56), '*|*', -1) AS `twnClearPagefile`,
    SUBSTRING_INDEX(SUBSTRING_INDEX(ProfileConfig, '*|*', 57), '*|*', -1) AS `twnRegistryBackup`
  FROM plugin_tw_profiles WHERE ProfileName = ChosenProfile;
END

$$
DROP PROCEDURE IF EXISTS TW_deleteProfile;
CREATE PROCEDURE TW_deleteProfile(IN ProfileToDelete VARCHAR(128))
COMMENT 'Deletes a profile.'
BEGIN
  DELETE FROM plugin_tw_profiles WHERE ProfileName = ProfileToDelete;
END

$$
DROP PROCEDURE IF EXISTS TW_GetConfig;
CREATE PROCEDURE TW_GetConfig(IN TWVer VARCHAR(32), IN CompId INT)
COMMENT 'An agent''s configuration: Table its policies (its location''s, less its exceptions), Table1 ScreenConnect, Table2 blacklisted apps, Table3 USB pens, Table4 the AV scan override (Nothing without one), Table5 and Table6 firewall files, Table7 firewall rules, Table8 ransomware and isolation settings.'
BEGIN
  DECLARE LocId INT;
  DECLARE CliId INT;
  SELECT LocationID, ClientID INTO LocId, CliId FROM computers WHERE ComputerID = CompId;
  SELECT TWVer AS twtThirdwallVersion, CompId AS ComputerId,
    IF(IFNULL(cv.`twcDoNotRenameLocalAdministratorAccount`, 0) = 1, '0', IFNULL(lv.`twtLocalAdministratorAccountName`, '0')) AS `twtLocalAdministratorAccountName`,
    IF(IFNULL(cv.`twcDoNotApplyNewLocalAdministratorName`, 0) = 1, '0', IFNULL(lv.`twtLocalAdministratorNewName`, '0')) AS `twtLocalAdministratorNewName`,
    IF(IFNULL(cv.`twcDoNotDisableLocalAdministratorAccount`, 0) = 1, '0', IFNULL(lv.`twcDisableLocalAdministratorAccount`, '0')) AS `twcDisableLocalAdministratorAccount`,
    IF(IFNULL(cv.`twcDoNotEnableMinimumPasswordLength`, 0) = 1, '0', IFNULL(lv.`twnEnableMinimumPasswordLength`, '0')) AS `twnEnableMinimumPasswordLength`,
    IF(IFNULL(cv.`twcDoNotEnableMaximumPasswordAge`, 0) = 1, '0', IFNULL(lv.`twnEnableMaximumPasswordAge`, '0')) AS `twnEnableMaximumPasswordAge`,
    IF(IFNULL(cv.`twcDoNotEnableScreenSaver`, 0) = 1, '0', IFNULL(lv.`twnEnableScreenSaver`, '0')) AS `twnEnableScreenSaver`,
    IF(IFNULL(cv.`twcDoNotRestrictAdminTools`, 0) = 1, '0', IFNULL(lv.`twnRestrictLocalAdminTools`, '0')) AS `twnRestrictLocalAdminTools`,
    IF(IFNULL(cv.`twcDoNotEnableUAC`, 0) = 1, '0', IFNULL(lv.`twnEnableUAC`, '0')) AS `twnEnableUAC`,
    IF(IFNULL(cv.`twcDoNotDisableSetupAndInstall`, 0) = 1, '0', IFNULL(lv.`twcDisableSetupAndInstall`, '0')) AS `twcDisableSetupAndInstall`,
    IF(IFNULL(cv.`twcDoNotDisableMSI`, 0) = 1, '0', IFNULL(lv.`twnDisableMSI`, '0')) AS `twnDisableMSI`,
    IF(IFNULL(cv.`twcDoNotDisableKeylogger`, 0) = 1, '0', IFNULL(lv.`twnDisableKeylogger`, '0')) AS `twnDisableKeylogger`,
    IF(IFNULL(cv.`twcDoNotSetLogonMsg`, 0) = 1, '0', IFNULL(lv.`twnSetLogonMsg`, '0')) AS `twnSetLogonMsg`,
    IFNULL(lv.`twtLogonMsg`, '0') AS `twtLogonMsg`,
    IF(IFNULL(cv.`twcDoNotEnableSmartScreen`, 0) = 1, '0', IFNULL(lv.`twnEnableSmartScreen`, '0')) AS `twnEnableSmartScreen`,
    IF(IFNULL(cv.`twcDoNotDisableUPnP`, 0) = 1, '0', IFNULL(lv.`twnDisableUPnP`, '0')) AS `twnDisableUPnP`,
    IF(IFNULL(cv.`twcDoNotDisableAutoPlay`, 0) = 1, '0', IFNULL(lv.`twnDisableAutoPlay`, '0')) AS `twnDisableAutoPlay`,
    IF(IFNULL(cv.`twcDoNotDisableAppDataExe`, 0) = 1, '0', IFNULL(lv.`twnDisableAppDataExe`, '0')) AS `twnDisableAppDataExe`,
    IF(IFNULL(cv.`twcDoNotDisableOpticalWrite`, 0) = 1, '0', IFNULL(lv.`twcDisableOpticalWrite`, '0')) AS `twcDisableOpticalWrite`,
    IF(IFNULL(cv.`twcDoNotDisableOpticalReadWrite`, 0) = 1, '0', IFNULL(lv.`twcDisableOpticalReadWrite`, '0')) AS `twcDisableOpticalReadWrite`,
    IF(IFNULL(cv.`twcDoNotDisableUsbWrite`, 0) = 1, '0', IFNULL(lv.`twcDisableUsbWrite`, '0')) AS `twcDisableUsbWrite`,
    IF(IFNULL(cv.`twcDoNotDisableUsbReadWrite`, 0) = 1, '0', IFNULL(lv.`twcDisableUsbReadWrite`, '0')) AS `twcDisableUsbReadWrite`,
    IF(IFNULL(cv.`twnDoNotDisableCloudStorage`, 0) = 1, '0', IFNULL(lv.`twnDisableCloudStorage`, '0')) AS `twnDisableCloudStorage`,
    IF(IFNULL(cv.`twnDoNotScheduleSecureDelete`, 0) = 1, '0', IFNULL(lv.`twnScheduleSecureDelete`, '0')) AS `twnScheduleSecureDelete`,
    IFNULL(lv.`twtSecureDeleteTime`, '0') AS `twtSecureDeleteTime`,
    IF(IFNULL(cv.`twtDoNotUninstallBlacklist`, 0) = 1, '0', IFNULL(lv.`twnUninstallBlacklist`, '0')) AS `twnUninstallBlacklist`,
    IF(IFNULL(cv.`twtDoNotEnforceComplexPw`, 0) = 1, '0', IFNULL(lv.`twnEnforceComplexPw`, '0')) AS `twnEnforceComplexPw`,
    IF(IFNULL(cv.`twtDoNotBlockWebmail`, 0) = 1, '0', IFNULL(lv.`twnBlockWebmail`, '0')) AS `twnBlockWebmail`,
    IF(IFNULL(cv.`twtDoNotBlockSocial`, 0) = 1, '0', IFNULL(lv.`twnBlockSocial`, '0')) AS `twnBlockSocial`,
    IF(IFNULL(cv.`twtDoNotDisableWinStore`, 0) = 1, '0', IFNULL(lv.`twnDisableWinStore`, '0')) AS `twnDisableWinStore`,
    IF(IFNULL(cv.`twtDoNotDisableGPlay`, 0) = 1, '0', IFNULL(lv.`twnDisableGPlay`, '0')) AS `twnDisableGPlay`,
    IF(IFNULL(cv.`twtDoNotDisableAppStore`, 0) = 1, '0', IFNULL(lv.`twnDisableAppStore`, '0')) AS `twnDisableAppStore`,
    IF(IFNULL(cv.`twtDoNotDisableOfficeMacro`, 0) = 1, '0', IFNULL(lv.`twnDisableOfficeMacro`, '0')) AS `twnDisableOfficeMacro`,
    IF(IFNULL(cv.`twtDoNotDisableOleInDocs`, 0) = 1, '0', IFNULL(lv.`twnDisableOleInDocs`, '0')) AS `twnDisableOleInDocs`,
    IF(IFNULL(cv.`twtDoNotEnableWksFirewall`, 0) = 1, '0', IFNULL(lv.`twtEnableWksFirewall`, '0')) AS `twtEnableWksFirewall`,
    IF(IFNULL(cv.`twtDoNotEnableSvrFirewall`, 0) = 1, '0', IFNULL(lv.`twtEnableSvrFirewall`, '0')) AS `twtEnableSvrFirewall`,
    IF(IFNULL(cv.`twtDoNotDisableLmHash`, 0) = 1, '0', IFNULL(lv.`twnDisableLmHash`, '0')) AS `twnDisableLmHash`,
    IF(IFNULL(cv.`twtDoNotAuditNTLM`, 0) = 1, '0', IFNULL(lv.`twnAuditNTLM`, '0')) AS `twnAuditNTLM`,
    IF(IFNULL(cv.`twtDoNotDisableNTLMv1`, 0) = 1, '0', IFNULL(lv.`twnDisableNTLMv1`, '0')) AS `twnDisableNTLMv1`,
    IF(IFNULL(cv.`twtDoNotDisableNetBios`, 0) = 1, '0', IFNULL(lv.`twnDisableNetBios`, '0')) AS `twnDisableNetBios`,
    IF(IFNULL(cv.`twtDoNotDisableIPv6`, 0) = 1, '0', IFNULL(lv.`twnDisableIPv6`, '0')) AS `twnDisableIPv6`,
    IF(IFNULL(cv.`twtDoNotDisableIGMP`, 0) = 1, '0', IFNULL(lv.`twnDisableIGMP`, '0')) AS `twnDisableIGMP`,
    IF(IFNULL(cv.`twtDoNotDisableSMBv1`, 0) = 1, '0', IFNULL(lv.`twnDisableSMBv1`, '0')) AS `twnDisableSMBv1`,
    IF(IFNULL(cv.`twtDoNotLogonEvents`, 0) = 1, '0', IFNULL(lv.`twnLogLogonEvents`, '0')) AS `twnLogLogonEvents`,
    IF(IFNULL(cv.`twtDoNotEnhanceLogging`, 0) = 1, '0', IFNULL(lv.`twnEnhanceLogging`, '0')) AS `twnEnhanceLogging`,
    IF(IFNULL(cv.`twtDoNotMonitorEventLogClear`, 0) = 1, '0', IFNULL(lv.`twnMonitorEventLogClear`, '0')) AS `twnMonitorEventLogClear`,
    IF(IFNULL(cv.`twtDoNotAlertExcessiveLogon`, 0) = 1, '0', IFNULL(lv.`twnAlertExcessiveLogon`, '0')) AS `twnAlertExcessiveLogon`,
    IF(IFNULL(cv.`twtDoNotRansomwareMonitor`, 0) = 1, '0', IFNULL(lv.`twnRansomwareMonitor`, '0')) AS `twnRansomwareMonitor`,
    IF(IFNULL(cv.`twtDoNotAlertUnencrypted`, 0) = 1, '0', IFNULL(lv.`twnAlertUnencrypted`, '0')) AS `twnAlertUnencrypted`,
    IF(IFNULL(cv.`twtDoNotEnableLogonReports`, 0) = 1, '0', IFNULL(lv.`twnEnableLogonReports`, '0')) AS `twnEnableLogonReports`,
    IF(IFNULL(cv.`twtDoNotDisableGuestAcct`, 0) = 1, '0', IFNULL(lv.`twnDisableGuestAcct`, '0')) AS `twnDisableGuestAcct`,
    IF(IFNULL(cv.`twtDoNotBlockMsAccounts`, 0) = 1, '0', IFNULL(lv.`twnBlockMsAccounts`, '0')) AS `twnBlockMsAccounts`,
    IF(IFNULL(cv.`twcDoNotEnableUsbWall`, 0) = 1, '0', IFNULL(lv.`twnEnableUsbWall`, '0')) AS `twnEnableUsbWall`,
    IF(IFNULL(cv.`twcDoNotDisableRdp`, 0) = 1, '0', IFNULL(lv.`twnDisableRdp`, '0')) AS `twnDisableRdp`,
    IF(IFNULL(cv.`twcDoNotEnableUsbWatch`, 0) = 1, '0', IFNULL(lv.`twnEnableUsbWatch`, '0')) AS `twnEnableUsbWatch`,
    IF(IFNULL(cv.`twcDoNotEnableTWAPS`, 0) = 1, '0', IFNULL(lv.`twnEnableTWAPS`, '0')) AS `twnEnableTWAPS`,
    IF(IFNULL(cv.`twnDoNotClearPagefile`, 0) = 1, '0', IFNULL(lv.`twnClearPagefile`, '0')) AS `twnClearPagefile`,
    IF(IFNULL(cv.`twnDoNotRegistryBackup`, 0) = 1, '0', IFNULL(lv.`twnRegistryBackup`, '0')) AS `twnRegistryBackup`
  FROM plugin_tw_locationvalues lv LEFT JOIN plugin_tw_computervalues cv ON cv.ComputerId = CompId
  WHERE lv.LocationId = LocId;
  SELECT 'Nothing' AS ScInfo;
  SELECT 'Nothing' AS Badware;
  SELECT IFNULL(GROUP_CONCAT(PenId ORDER BY controlValueId), 'Nothing') AS Pens FROM plugin_tw_usbpens WHERE ClientId = CliId;
  IF EXISTS (SELECT 1 FROM plugin_tw_avscanassignments s JOIN plugin_tw_avscan a ON a.controlValueId = s.avScanId WHERE s.LocationId = LocId) THEN
    SELECT a.ProgLocation, a.ScanTemplate
      FROM plugin_tw_avscanassignments s JOIN plugin_tw_avscan a ON a.controlValueId = s.avScanId WHERE s.LocationId = LocId;
  ELSE
    SELECT 'Nothing' AS AvScan;
  END IF;
  SELECT IFNULL(MAX(wksta_cfg), 'Nothing') AS WkstaCfg FROM plugin_tw_firewallcfg WHERE LocationId = LocId;
  SELECT IFNULL(MAX(server_cfg), 'Nothing') AS ServerCfg FROM plugin_tw_firewallcfg WHERE LocationId = LocId;
  SELECT 'Nothing' AS FwRules;
  SELECT IFNULL(NULLIF(RmCustomPath, ''), 'Nothing') AS RmCustomPath, IFNULL(NULLIF(RmCustomName, ''), 'Nothing') AS RmCustomName,
    IFNULL(NULLIF(RmStaticPath, ''), 'Nothing') AS RmStaticPath, IFNULL(NULLIF(IsolateTimeout, ''), 'Nothing') AS IsolateTimeout,
    IFNULL(NULLIF(IsolateMsgTitle, ''), 'Nothing') AS IsolateMsgTitle, IFNULL(NULLIF(IsolateMsgBody, ''), 'Nothing') AS IsolateMsgBody,
    IFNULL(NULLIF(IsolateRestoreTitle, ''), 'Nothing') AS IsolateRestoreTitle, IFNULL(NULLIF(IsolateRestoreBody, ''), 'Nothing') AS IsolateRestoreBody,
    IFNULL(NULLIF(TWAdminNotice, ''), 'Nothing') AS TWAdminNotice
  FROM plugin_tw_properties LIMIT 1;
END

$$
DROP PROCEDURE IF EXISTS TW_SetLogonValues;
CREATE PROCEDURE TW_SetLogonValues(IN AllValues LONGTEXT)
COMMENT 'Stores the logon events that agents send, given as the value rows of one INSERT.'
BEGIN
  SET @tw_sql = CONCAT('INSERT INTO plugin_tw_loginvalues (controlValueId, LoginID, LockId, LocationId, ComputerID, Domain, UserName, EventType, Outcome, EventDate, IpAddress, AddInfo, Reported) VALUES ', TRIM(TRAILING ';' FROM AllValues));
  PREPARE tw_stmt FROM @tw_sql; EXECUTE tw_stmt; DEALLOCATE PREPARE tw_stmt;
END

$$
DROP PROCEDURE IF EXISTS TW_SetUsbValues;
CREATE PROCEDURE TW_SetUsbValues(IN CompId INT, IN CliId INT, IN UsbAudits LONGTEXT)
COMMENT 'Stores USB file transfers: <Transfer><TransferTimeDate/><TransferUser/><TransferTarget/></Transfer> each.'
BEGIN
  DECLARE i INT DEFAULT 1;
  DECLARE n INT DEFAULT ExtractValue(UsbAudits, 'count(//Transfer)');
  WHILE i <= n DO
    INSERT INTO plugin_tw_usbvalues (ComputerID, ClientId, TransferTimeDate, TransferUser, TransferTarget) VALUES (CompId, CliId,
      ExtractValue(UsbAudits, CONCAT('//Transfer[', i, ']/TransferTimeDate')), ExtractValue(UsbAudits, CONCAT('//Transfer[', i, ']/TransferUser')),
      ExtractValue(UsbAudits, CONCAT('//Transfer[', i, ']/TransferTarget')));
    SET i = i + 1;
  END WHILE;
END

$$
DROP PROCEDURE IF EXISTS TW_SetExeAuditFinds;
CREATE PROCEDURE TW_SetExeAuditFinds(IN CliId INT, IN FileNamesXml LONGTEXT)
COMMENT 'Stores the programs an AppData scan found: <File>path</File> each.'
BEGIN
  DECLARE i INT DEFAULT 1;
  DECLARE n INT DEFAULT ExtractValue(FileNamesXml, 'count(//File)');
  WHILE i <= n DO
    INSERT IGNORE INTO plugin_tw_exeauditfinds (ClientId, FileName) VALUES (CliId, ExtractValue(FileNamesXml, CONCAT('//File[', i, ']')));
    SET i = i + 1;
  END WHILE;
END

$$
DROP PROCEDURE IF EXISTS TW_SetUsbPens;
CREATE PROCEDURE TW_SetUsbPens(IN CliId INT, IN NewPenId VARCHAR(255), IN NewAssignedTo VARCHAR(255))
COMMENT 'Authorises a USB pen (its encrypted stamp) for a client.'
BEGIN
  INSERT INTO plugin_tw_usbpens (ClientId, PenId, AssignedTo, DateAdded) VALUES (CliId, NewPenId, NewAssignedTo, NOW())
    ON DUPLICATE KEY UPDATE AssignedTo = NewAssignedTo;
END

$$
DROP PROCEDURE IF EXISTS TW_GetReportLastAction;
CREATE PROCEDURE TW_GetReportLastAction(IN ActionType INT)
COMMENT 'The logon report''s last state per user: 0 the last action, 1 the last logon or logoff with its date and session id, 2 the last lock.'
BEGIN
  IF ActionType = 0 THEN
    SELECT r.ComputerId, r.Domain, r.UserName, r.EventType FROM plugin_tw_loginreport r
      JOIN (SELECT ComputerId, Domain, UserName, MAX(EventDate) AS LastDate FROM plugin_tw_loginreport GROUP BY ComputerId, Domain, UserName) m
      ON m.ComputerId = r.ComputerId AND m.Domain <=> r.Domain AND m.UserName <=> r.UserName AND m.LastDate = r.EventDate;
  ELSEIF ActionType = 1 THEN
    SELECT r.ComputerId, r.Domain, r.UserName, r.EventType, r.EventDate, r.LockId FROM plugin_tw_loginreport r
      JOIN (SELECT ComputerId, Domain, UserName, MAX(EventDate) AS LastDate FROM plugin_tw_loginreport WHERE EventType IN ('Logon', 'Logoff') GROUP BY ComputerId, Domain, UserName) m
      ON m.ComputerId = r.ComputerId AND m.Domain <=> r.Domain AND m.UserName <=> r.UserName AND m.LastDate = r.EventDate
      WHERE r.EventType IN ('Logon', 'Logoff');
  ELSE
    SELECT r.ComputerId, r.Domain, r.UserName, r.EventType, r.LockId FROM plugin_tw_loginreport r
      JOIN (SELECT ComputerId, Domain, UserName, MAX(EventDate) AS LastDate FROM plugin_tw_loginreport WHERE EventType IN ('Locked', 'Unlocked') GROUP BY ComputerId, Domain, UserName) m
      ON m.ComputerId = r.ComputerId AND m.Domain <=> r.Domain AND m.UserName <=> r.UserName AND m.LastDate = r.EventDate
      WHERE r.EventType IN ('Locked', 'Unlocked');
  END IF;
END

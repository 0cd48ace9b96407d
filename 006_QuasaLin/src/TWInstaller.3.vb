' Rewrites stored monitoring codes into a new format, checks whether a named stored procedure
' reports a wanted version, and removes records left behind by plugin version one. UpdateRmCodes
' reads each location row whose code is neither '0' nor the undo marker, passes the code through
' ConvertRmCode, and writes the result back with one UPDATE per row. GetStoreProcVersionXML scans
' an XML dataset for a text entry that starts with the procedure name and compares the rest of
' that entry to the requested version. RemoveVersionOne calls the removal helpers in a fixed
' sequence, starting with the tables, then searches, groups and scripts, then the remaining
' helpers. Each method wraps its work in Try/Catch and logs failures instead of rethrowing, so
' callers learn of an error only from the log or from a False or empty result.
Option Explicit On

Imports ComputerPolicyControl
Imports System.Linq
Imports System.Xml
Imports System.Security.Cryptography
Imports LabTech.Interfaces
Imports System.Web

Partial Public Class TWInstaller
    'Searches
    'Undo searches


    Private Shared Sub UpdateRmCodes(host As IControlCenter)
        ' Codes are converted in place, one row at a time. An exception on any row, in the query
        ' or in an update, ends the whole pass, so earlier rows stay converted and later rows keep
        ' their old codes. The WHERE clause does not exclude codes that are already converted, so
        ' the pass is not idempotent: a second run turns "c5:10" into "a5:10".
        Try


            ' Rows whose code is '0' or the '*UNDO*' marker are left unchanged. A NULL code fails
            ' both comparisons in SQL, so those rows are skipped too.
            Dim sqlQuery = "SELECT controlValueId, twnRansomwareMonitor FROM plugin_tw_locationvalues WHERE (twnRansomwareMonitor !='0' AND twnRansomwareMonitor !='*UNDO*');"

            Dim ds As DataSet = host.GetDataSet(sqlQuery)

            ' Every table in the returned DataSet is walked, although this single SELECT produces
            ' one.
            For Each dt As DataTable In ds.Tables
                For Each dr As DataRow In dt.Rows
                    ' The column loop acts only when i is 0, so each row produces exactly one
                    ' UPDATE however many columns there are. Values are read by position, with 0
                    ' as the id and 1 as the code, which matches the order of the SELECT list.
                    For i = 0 To dt.Columns.Count - 1
                        If i = 0 Then
                            ' Convert.ToString returns an empty string for DBNull instead of
                            ' throwing.
                            Dim strLocationValueId As String = Convert.ToString(dr(0))
                            Dim strRmCode As String = Convert.ToString(dr(1))
                            Dim strNewRmCode As String = String.Empty
                            ' If ConvertRmCode fails it returns an empty string, and this loop
                            ' then writes that empty string back as the row's code.
                            strNewRmCode = ConvertRmCode(strRmCode.ToString)
                            ' Backslashes and single quotes in the new code are doubled so that it
                            ' stays a single SQL string literal. The id is concatenated unquoted,
                            ' exactly as read from column 0.
                            Dim strUpdateSql As String = "UPDATE plugin_tw_locationvalues SET twnRansomwareMonitor = '" & strNewRmCode.Replace("\", "\\").Replace("'", "''") & "' WHERE controlValueId = " & strLocationValueId & ";"
                            ' The full statement is logged before it runs, so if SetSQL throws,
                            ' the log shows which update was being attempted.
                            Logevent("UpdateRmCodes running: " & strUpdateSql.ToString)
                            host.SetSQL(strUpdateSql.ToString)
                        End If
                    Next
                Next
            Next
        Catch ex As Exception
            ' GetBaseException().ToString gives the innermost exception's type, message and stack
            ' trace, and the outer message is appended after it.
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception " & ex.GetBaseException().ToString & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the new code as first letter, second character, colon, suffix. For example, "x5:10"
    ''' splits into "x5" and "10"; 'x' maps to 'c' and the second character is '5', giving "c5:10".
    ''' "05" becomes "e5:00", because a missing suffix defaults to "00". A lone "y" is only one
    ''' character long, so no letter mapping happens and the result is "ay:00". Any other leading
    ''' character yields 'a'. On an exception, such as a null input failing at Contains, the empty
    ''' initial value is returned.
    ''' </summary>
    Private Shared Function ConvertRmCode(strOldRmCode As String) As String
        Dim strNewRmCode = String.Empty
        Try
            Dim newRmFirstChar As String = "a"
            Dim newRmSecondChar As String = String.Empty
            Dim newRmThirdCode As String = "00"

            ' Only the first two parts of the split are used. "x5:10:7" keeps "10" and drops ":7",
            ' while "x5:" gives an empty suffix and the result "c5:".
            If strOldRmCode.Contains(":") Then
                Dim strArray As String() = Split(strOldRmCode, ":")
                strOldRmCode = strArray(0)
                newRmThirdCode = strArray(1)
            End If

            ' A code of two or more characters contributes only its first two, so "x5z" becomes
            ' "c5:00". A one-character or empty code becomes the whole second part, so an empty
            ' input produces "a:00".
            If strOldRmCode.Length > 1 Then
                ' '0' is matched exactly, while 'x' and 'y' are lowered first, so "X5" also
                ' becomes "c5:00". A single character can satisfy at most one of the three tests.
                If Left(strOldRmCode, 1) = "0" Then newRmFirstChar = "e"
                If Left(strOldRmCode, 1).ToLower = "x" Then newRmFirstChar = "c"
                If Left(strOldRmCode, 1).ToLower = "y" Then newRmFirstChar = "g"

                ' Substring(1, 1) cannot go out of range here, because this branch requires a
                ' length of at least 2.
                newRmSecondChar = strOldRmCode.Substring(1, 1)
            Else
                newRmSecondChar = strOldRmCode
            End If

            strNewRmCode = newRmFirstChar.ToString & newRmSecondChar.ToString & ":" & newRmThirdCode.ToString
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception " & ex.GetBaseException().ToString & "- " & ex.Message)
        End Try
        Return strNewRmCode
    End Function

    ''' <summary>
    ''' Returns True only when some child of /NewDataSet has text consisting of the procedure name
    ''' followed by the desired version string. For example, with name "spA", child text "spA2.1"
    ''' and desired "2.1", the result is True; the text "spA2.10" gives False.
    ''' </summary>
    Private Shared Function GetStoreProcVersionXML(strSPName As String, strQueryXML As String, desiredVersion As String, host As IControlCenter) As Boolean
        Dim complianceStatus As Boolean = False
        Try
            Dim vDoc As New XmlDocument
            ' Malformed XML makes LoadXml throw, and the Catch then returns False.
            vDoc.LoadXml(strQueryXML)
            ' SelectSingleNode returns Nothing when the document root is not NewDataSet. The
            ' HasChildNodes call then throws and the method returns False.
            Dim RootNode As XmlNode = vDoc.SelectSingleNode("/NewDataSet") 'get the root node

            If RootNode.HasChildNodes Then
                Dim intNodeCount As Integer = RootNode.ChildNodes.Count - 1
                For iNode = 0 To intNodeCount
                    Dim strNodeContent As String = RootNode.ChildNodes(iNode).InnerText
                    ' The strict greater-than skips a node whose text is exactly the name with no
                    ' version after it, and it also keeps the Substring below within range.
                    If strNodeContent.Length > strSPName.Length Then
                        If strNodeContent.Substring(0, strSPName.Length) = strSPName Then 'found one
                            ' Replace removes every occurrence of the name, not only the leading
                            ' one, so text in which the name repeats loses those later copies too.
                            Dim activeVersion As String = strNodeContent.Replace(strSPName, "")
                            Logevent("ActiveVersion '" & activeVersion & "' --- DesiredVersion: '" & desiredVersion & "'")
                            If activeVersion = desiredVersion Then
                                complianceStatus = True
                                Logevent("Version found correct")
                            End If
                        End If
                    End If
                    ' Scanning stops at the first matching node. Nodes that match the prefix but
                    ' not the version never reset the flag, so one matching node is enough.
                    If complianceStatus Then Exit For
                Next
            End If
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            ' An error returns False, the same result as "not found"; only the log tells the two
            ' apart.
            Return False
        End Try
        Return complianceStatus
    End Function

#Region "Remove Plugin Version 1"

#Region "Remove Components"

    ''' <summary>
    ''' The helpers run in this order. Each helper shown here has its own Try, so a failure inside
    ''' one is logged and the sequence continues with the next. The outer Catch logs anything that
    ''' escapes a helper and ends the remaining steps.
    ''' </summary>
    Public Shared Sub RemoveVersionOne(host As IControlCenter)
        Logevent("Starting ThirdWall v1 Removal")
        Try


            DropV1Tables(host)
            RemoveV1Searches(host)
            RemoveV1Groups(host)
            RemoveV1Scripts(host)
            RemoveV1ScriptsFromGroup(host)
            RemoveV1AlertTemplates(host)
            RemoveTWv1VbsScripts(host)
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
        End Try
    End Sub

    Private Shared Sub DropV1Tables(host As IControlCenter)
        Try
            ' Both table names come from resource strings. If the first DropTable throws, the
            ' second is not attempted.
            DropTable(My.Resources.ThirdWall_TableName_plugin_tw_locationvalues_, host)
            DropTable(My.Resources.ThirdWall_TableName_plugin_tw_computervalues_, host)
        Catch ex As Exception
            ' These helpers log through host.LogMessage rather than Logevent.
            host.LogMessage(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
        End Try
    End Sub

    Private Shared Sub RemoveV1Searches(host As IControlCenter)
        Try
            ' The same GUID constants are also passed as group folders and as scripts in the
            ' helpers below, and the IdType argument sets which kind of record each call targets.
            ' Within this Try, the first call that throws skips all the calls after it.
            RemoveRecordFromTable(IdType.Search, TWv1_Script_Alert_On_Unencrypted_Disk_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Search, TWv1_Script_Block_MS_Accounts_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Search, TWv1_Script_Disable_Autorun_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Search, TWv1_Script_Disable_Guest_Acct_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Search, TWv1_Script_Disable_IGMP_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Search, TWv1_Script_Disable_IPv6_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Search, TWv1_Script_Disable_LM_NTLM_v1_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Search, TWv1_Script_Disable_Local_Hash_Storage_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Search, TWv1_Script_Disable_SMBv1_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Search, TWv1_Script_Disable_UPnP_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Search, TWv1_Script_Disable_Windows_Installer_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Search, TWv1_Script_Disable_Windows_Store_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Search, TWv1_Script_Disable_Write_USB_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Search, TWv1_Script_Enable_Logon_Message_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Search, TWv1_Script_Enable_Max_PW_Age_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Search, TWv1_Script_Enable_Min_PW_Length_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Search, TWv1_Script_Enable_Security_Event_Logging_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Search, TWv1_Script_Enable_UAC_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Search, TWv1_Script_Enforce_Protected_ScreenSaver_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Search, TWv1_Script_Log_All_Logon_Events_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Search, TWv1_Script_Rename_Local_Admin_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Search, TWv1_Script_Audit_NTLM_Traffic_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Search, TWv1_Script_Restrict_Local_Admin_Tools_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Search, TWv1_Script_Monitor_Eventlog_Clearing_GUID_, host, Nothing)
            ' The search folder keyed by the plugin GUID is removed after the searches listed
            ' above.
            RemoveRecordFromTable(IdType.SearchFolder, TWv1_Plugin_GUID_, host, Nothing)


        Catch ex As Exception
            host.LogMessage(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception:  " & ex.GetBaseException().ToString & "- " & ex.Message)
        End Try
    End Sub

    Private Shared Sub RemoveV1Groups(host As IControlCenter)
        Try
            ' This is the same set of per-item GUIDs used for searches, here treated as group
            ' folders. The plugin's group folder is removed last.
            RemoveRecordFromTable(IdType.GroupFolder, TWv1_Script_Alert_On_Unencrypted_Disk_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupFolder, TWv1_Script_Block_MS_Accounts_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupFolder, TWv1_Script_Disable_Autorun_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupFolder, TWv1_Script_Disable_Guest_Acct_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupFolder, TWv1_Script_Disable_IGMP_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupFolder, TWv1_Script_Disable_IPv6_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupFolder, TWv1_Script_Disable_LM_NTLM_v1_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupFolder, TWv1_Script_Disable_Local_Hash_Storage_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupFolder, TWv1_Script_Disable_SMBv1_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupFolder, TWv1_Script_Disable_UPnP_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupFolder, TWv1_Script_Disable_Windows_Installer_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupFolder, TWv1_Script_Disable_Windows_Store_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupFolder, TWv1_Script_Disable_Write_USB_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupFolder, TWv1_Script_Enable_Logon_Message_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupFolder, TWv1_Script_Enable_Max_PW_Age_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupFolder, TWv1_Script_Enable_Min_PW_Length_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupFolder, TWv1_Script_Enable_Security_Event_Logging_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupFolder, TWv1_Script_Enable_UAC_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupFolder, TWv1_Script_Enforce_Protected_ScreenSaver_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupFolder, TWv1_Script_Monitor_Eventlog_Clearing_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupFolder, TWv1_Script_Log_All_Logon_Events_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupFolder, TWv1_Script_Rename_Local_Admin_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupFolder, TWv1_Script_Audit_NTLM_Traffic_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupFolder, TWv1_Script_Restrict_Local_Admin_Tools_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.GroupFolder, TWv1_Plugin_GUID_, host, Nothing)
        Catch ex As Exception
            host.LogMessage(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
        End Try

    End Sub

    Private Shared Sub RemoveV1Scripts(host As IControlCenter)
        Try
            ' The first block repeats the per-item GUIDs used for searches and groups. It is
            ' followed by four scripts (free-space delete, lockout, isolate, annihilate) that have
            ' no matching search or group.
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Alert_On_Unencrypted_Disk_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Block_MS_Accounts_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Disable_Autorun_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Disable_Guest_Acct_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Disable_IGMP_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Disable_IPv6_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Disable_LM_NTLM_v1_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Disable_Local_Hash_Storage_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Disable_SMBv1_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Disable_UPnP_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Disable_Windows_Installer_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Disable_Windows_Store_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Disable_Write_USB_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Enable_Logon_Message_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Enable_Max_PW_Age_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Enable_Min_PW_Length_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Enable_Security_Event_Logging_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Enable_UAC_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Enforce_Protected_ScreenSaver_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Log_All_Logon_Events_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Monitor_Eventlog_Clearing_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Rename_Local_Admin_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Audit_NTLM_Traffic_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Restrict_Local_Admin_Tools_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Secure_FreeSpace_Delete_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Emergency_Lockout_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Isolate_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_Annihilate_GUID_, host, Nothing)
            'Removal of undo scripts
            RemoveRecordFromTable(IdType.Script, TWv1_Script_UNDO_Alert_On_Unencrypted_Disk_GUID_, host, Nothing)
            ' Undo scripts exist for lockout and isolate but not for the free-space delete or
            ' annihilate scripts.
            RemoveRecordFromTable(IdType.Script, TWv1_Script_UNDO_Block_MS_Accounts_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_UNDO_Disable_Autorun_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_UNDO_Disable_Guest_Acct_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_UNDO_Disable_IGMP_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_UNDO_Disable_IPv6_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_UNDO_Disable_LM_NTLM_v1_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_UNDO_Disable_Local_Hash_Storage_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_UNDO_Disable_SMBv1_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_UNDO_Disable_UPnP_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_UNDO_Disable_Windows_Installer_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_UNDO_Disable_Windows_Store_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_UNDO_Disable_Write_USB_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_UNDO_Emergency_Lockout_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_UNDO_Enable_Logon_Message_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_UNDO_Enable_Max_PW_Age_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_UNDO_Enable_Min_PW_Length_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_UNDO_Enable_Security_Event_Logging_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_UNDO_Enable_UAC_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_UNDO_Enforce_Protected_ScreenSaver_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_UNDO_Isolate_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_UNDO_Log_All_Logon_Events_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_UNDO_Monitor_Eventlog_Clearing_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_UNDO_Rename_Local_Admin_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_UNDO_Audit_NTLM_Traffic_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_UNDO_Restrict_Local_Admin_Tools_GUID_, host, Nothing)
            ' These catch-change scripts are removed before the folders that follow.
            RemoveRecordFromTable(IdType.Script, TWv1_Script_CatchChange_AdminName_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_CatchChange_AdminTools_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_CatchChange_Logon_Msg_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_CatchChange_Max_PW_Age_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_CatchChange_Min_PW_Length_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.Script, TWv1_Script_CatchChange_ScreenSaver_GUID_, host, Nothing)
            ' Script folders are removed only after all the scripts above. The undo, buttons and
            ' catch-change folders come first, and the folder keyed by the plugin GUID comes last.
            RemoveRecordFromTable(IdType.ScriptFolder, TWv1_ScriptFolder_Undo_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.ScriptFolder, TWv1_ScriptFolder_Buttons_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.ScriptFolder, TWv1_ScriptFolder_CatchChange_GUID_, host, Nothing)
            RemoveRecordFromTable(IdType.ScriptFolder, TWv1_Plugin_GUID_, host, Nothing)
        Catch ex As Exception
            host.LogMessage(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
        End Try

    End Sub

#End Region

#End Region

End Class

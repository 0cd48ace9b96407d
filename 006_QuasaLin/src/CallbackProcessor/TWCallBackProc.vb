Imports System.Web
Imports LabTech.Interfaces
Imports System.IO
Imports System.Environment
Imports System.Management
Imports VSIXProject1


Namespace CallbackProcessor
''' <summary>
''' Host-side entry point for encrypted callbacks: each one is decrypted, split on commas and
''' dispatched to ProcessCommand by its first field.
''' </summary>
Public Class TWCallBackProc
    Implements ICallbackProcessor2
    Dim DBAccess As IDatabaseAccess

    Public m_host As IASPHost

    ''' <summary>
    ''' ProcessCommand compares the incoming command id string against these numbers, so the values
    ''' must match the numeric ids the sender puts in field 1.
    ''' </summary>
    Public Enum ProcessCommands
        Remove_Temp_Location_Exception = 1
        Add_Temp_Location_Exception = 2
        Full_Install = 3
        Full_Uninstall = 4
        Rebuild_Reports = 5
        Rebuild_Groups = 6
        Rebuild_DataViews = 7
        Backup = 8
        Restore = 9
        Clean_Events = 10
        Add_Temp_Computer_Exception = 12
        Backup_TWAPS_Database = 13
        Pull_ServerLogs = 14
        Add_TW_Extended_Undo_Operation = 15
        Remove_TW_Extended_Undo_Operation = 16
    End Enum

    Public ReadOnly Property CallbackProcessorNumber As Integer Implements ICallbackProcessor.CallbackProcessorNumber
        Get
            Return 1062
        End Get

    End Property


    Public ReadOnly Property Name As String Implements ICallbackProcessor.Name
        Get
            Return "BriteRenV2 ICP"
        End Get
    End Property


    Public Sub Decommission() Implements ICallbackProcessor.Decommission
        m_host = Nothing
        DBAccess = Nothing
    End Sub

    ''' <summary>
    ''' The same host object doubles as the database accessor, so it must also implement
    ''' IDatabaseAccess or this assignment fails.
    ''' </summary>
    Public Sub Initialize(host As IASPHost) Implements ICallbackProcessor.Initialize
        m_host = host
        DBAccess = host
    End Sub

    Public Function ProcessCallbackData(callbackData As String, incomingRequest As HttpRequest, host As IASPHost) As String Implements ICallbackProcessor.ProcessCallbackData
    End Function


    ''' <summary>
    ''' The result is the text "True" or "False"; any exception, failed decryption or unknown
    ''' command yields "False".
    ''' </summary>
    Public Function ProcessCallbackData2(callbackData As String, incomingRequest As HttpRequest, response As HttpResponse, host As IASPHost) As String Implements ICallbackProcessor2.ProcessCallbackData2
        Dim returnData As Boolean = False
        Try
            Logevent("Callback received: " + callbackData.ToString())
            Dim strControlCenterCommand As String = TW_Decrypt(callbackData.ToString())
            ' TW_Decrypt returns an empty string instead of throwing, so an empty result triggers
            ' a second attempt on the URL-decoded text.
            If String.IsNullOrEmpty(strControlCenterCommand) Then
                'string was null, possibly due to url encoding
                callbackData = HttpUtility.UrlDecode(callbackData.ToString())
                strControlCenterCommand = TW_Decrypt(callbackData.ToString())
            End If
            ' see if we got a valid response
            If String.IsNullOrEmpty(strControlCenterCommand) Then
                ' Oops, decode failed, log error and skip further processing...
                Logevent("Error in transport, command can not be read - aborting.")
                Return False
            End If

            ' Fields are 1-based: field 1 is the command id and the rest depend on the command.
            Dim ComponentID As String = ParseParam(strControlCenterCommand.ToString(), 1)
            Logevent("Received command: " + ComponentID.ToString())
            Select Case ComponentID
                Case String.Empty
                    Logevent("Received remote command but could not process.  -Aborted-")

                Case "1" 'Remove TempLocException
                    Logevent("Running command 1")
                    Dim LocationId = ParseParam(strControlCenterCommand.ToString(), 2)
                    Dim TargetPolicy = ParseParam(strControlCenterCommand.ToString(), 3)
                    Dim TargetType = ParseParam(strControlCenterCommand.ToString(), 4)
                    returnData = ProcessCommand("1", LocationId.ToString(), TargetPolicy.ToString(), TargetType.ToString())

                Case "2" 'addlocation
                    Logevent("Running command 2")
                    Dim LocationId = ParseParam(strControlCenterCommand.ToString(), 2)
                    Dim EndYear = ParseParam(strControlCenterCommand.ToString(), 3)
                    Dim EndMonth = ParseParam(strControlCenterCommand.ToString(), 4)
                    Dim EndDay = ParseParam(strControlCenterCommand.ToString(), 5)
                    Dim EndHour = ParseParam(strControlCenterCommand.ToString(), 6)
                    Dim EndMinute = ParseParam(strControlCenterCommand.ToString(), 7)
                    ' Fields 3 to 7 are rejoined as year,month,day,hour,minute; missing fields
                    ' come back empty, so a command ending after the day field gives "Y,M,D,,".
                    Dim TargetType = EndYear + "," + EndMonth + "," + EndDay + "," + EndHour + "," + EndMinute
                    returnData = ProcessCommand("2", LocationId.ToString(), TargetType.ToString(), String.Empty)

                Case "12" ' Add Computer temp exception
                    Logevent("Running command 12")
                    Dim ComputerId = ParseParam(strControlCenterCommand.ToString(), 2)
                    Dim EndYear = ParseParam(strControlCenterCommand.ToString(), 3)
                    Dim EndMonth = ParseParam(strControlCenterCommand.ToString(), 4)
                    Dim EndDay = ParseParam(strControlCenterCommand.ToString(), 5)
                    ' Computer exceptions carry only year, month and day.
                    Dim TargetType = EndYear + "," + EndMonth + "," + EndDay
                    returnData = ProcessCommand("12", ComputerId.ToString(), TargetType.ToString(), String.Empty)

                Case "13" 'Backup TWAPS
                    Logevent("Running command 13")
                    ' Everything is split on commas, so a path containing a comma arrives cut off
                    ' at the first one.
                    Dim TargetPath = ParseParam(strControlCenterCommand.ToString(), 2)
                    ' The two "0" arguments only fill the id and policy slots; the path travels in
                    ' the fourth argument.
                    returnData = ProcessCommand("13", "0", "0", TargetPath.ToString())

                Case "14" 'Pull ServerLogs
                    Logevent("Running command 14")
                    returnData = ProcessCommand("14", "0", "0", String.Empty)

                Case "15" ' Add Extended Undo
                    Dim LocationId = ParseParam(strControlCenterCommand.ToString(), 2)
                    Dim EndYear = ParseParam(strControlCenterCommand.ToString(), 3)
                    Dim EndMonth = ParseParam(strControlCenterCommand.ToString(), 4)
                    Dim EndDay = ParseParam(strControlCenterCommand.ToString(), 5)
                    Dim EndHour = ParseParam(strControlCenterCommand.ToString(), 6)
                    Dim EndMinute = ParseParam(strControlCenterCommand.ToString(), 7)
                    Dim TargetType = EndYear + "," + EndMonth + "," + EndDay + "," + EndHour + "," + EndMinute
                    returnData = ProcessCommand("15", LocationId.ToString(), TargetType.ToString(), String.Empty)

                Case "16"
                    Dim LocationId = ParseParam(strControlCenterCommand.ToString(), 2)
                    Dim TargetPolicy = ParseParam(strControlCenterCommand.ToString(), 3)
                    returnData = ProcessCommand("16", LocationId.ToString(), TargetPolicy.ToString(), String.Empty)

                ' Commands 3 to 10 take no parameters and land here, as do unknown ids, which
                ' ProcessCommand logs as bad.
                Case Else
                    Logevent("Running command")
                    returnData = ProcessCommand(ComponentID.ToString(), String.Empty, String.Empty, String.Empty)
            End Select
        Catch ex As Exception
            ' Exceptions are only logged, so returnData keeps whatever value it had when the
            ' failure occurred.
            Globals.Logevent(Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException().ToString() + "- " + ex.Message)
        End Try
        ProcessCallbackData2 = returnData.ToString()
    End Function

    Private Function ProcessCommand(CommandID As String, LocationId As String, TargetPolicy As String, TargetType As String) As Boolean
        Dim bolReturn As Boolean = False
        Try
            ' This is attempted before every command; if it fails, the failure is logged and the
            ' command still runs.
            Dim SetupFlagSQL As String = "SET GLOBAL event_scheduler = ON;"

            m_host.SetSQL(SetupFlagSQL.ToString())
        Catch ex As Exception
            Globals.Logevent("EnableSchedulerSQL failed: " + ex.Message.ToString())
        End Try

        Try
            ' The Using block disposes the SvrOps instance even when the command throws.
            Using dataOps As New SvrOps(m_host)
                ' The string id is converted to a number for each comparison; a non-numeric id
                ' throws and is caught below, returning False.
                Select Case CommandID
                    Case ProcessCommands.Remove_Temp_Location_Exception
                        Logevent("==Starting Remove Location Temp Except==")
                        bolReturn = SvrOps.RemoveLocTempExcept(LocationId.ToString(), TargetPolicy.ToString())

                    Case ProcessCommands.Add_Temp_Location_Exception
                        Logevent("==Starting Add Location Temp Except==")
                        bolReturn = SvrOps.AddLocTempExcept(LocationId.ToString(), TargetPolicy.ToString(), False)

                    Case ProcessCommands.Full_Install
                        Logevent("==Starting Install==")
                        TWInstaller.InitializeData(m_host)
                        bolReturn = True

                    Case ProcessCommands.Full_Uninstall
                        Logevent("==Starting Full Uninstall==")
                        ' Second argument as used in this method: 0 for full uninstall, 3 before
                        ' reports, 1 before groups, 2 before dataviews.
                        TWInstaller.RemoveAllThirdWallComponents(m_host, 0)
                        bolReturn = True

                    Case ProcessCommands.Rebuild_Reports
                        Logevent("==Starting Rebuild Reports==")
                        ' Existing components are removed first so each rebuild starts from none.
                        TWInstaller.RemoveAllThirdWallComponents(m_host, 3)
                        TWInstaller.InitializeReports(m_host)
                        TWInstaller.CreateNewReports(m_host, True)
                        bolReturn = True

                    Case ProcessCommands.Rebuild_Groups
                        Logevent("==Starting Rebuild Groups==")
                        TWInstaller.RemoveAllThirdWallComponents(m_host, 1)
                        TWInstaller.InitializeSearches(m_host)
                        TWInstaller.InitializeGroups(m_host)
                        bolReturn = True

                    Case ProcessCommands.Rebuild_DataViews
                        Logevent("==Starting Rebuild Dataviews==")
                        TWInstaller.RemoveAllThirdWallComponents(m_host, 2)
                        TWInstaller.BuildDataview(m_host)
                        bolReturn = True

                    Case ProcessCommands.Backup
                        Logevent("==Running Backup==")
                        TWInstaller.RunBackup(m_host)
                        bolReturn = True

                    Case ProcessCommands.Restore
                        Logevent("==Running Restore==")
                        TWInstaller.RunRestore(m_host)
                        bolReturn = True

                    Case ProcessCommands.Clean_Events
                        Logevent("==Cleaning Events==")
                        TWInstaller.CleanOldEvents(m_host)
                        bolReturn = True

                    Case ProcessCommands.Add_Temp_Computer_Exception
                        Logevent("==Starting Add Location Temp Except==")
                        bolReturn = SvrOps.AddComputerTempExcept(LocationId.ToString(), TargetPolicy.ToString())

                    Case ProcessCommands.Backup_TWAPS_Database
                        Logevent("=Starting TWAPS Backup=")
                        bolReturn = SvrOps.BackupTWAPS(TargetType.ToString())

                    Case ProcessCommands.Pull_ServerLogs
                        Logevent("=Pulling Server Logs=")
                        Dim ServerLogs = String.Empty
                        Dim LogFilePath As String
                        LogFilePath = ExpandEnvironmentVariables("%windir%\temp\QuasaLin.txt")
                        If File.Exists(LogFilePath) Then
                            Logevent("TW Logs found")
                            Using LogReader = New StreamReader(LogFilePath.ToString())
                                ServerLogs = LogReader.ReadToEnd
                            End Using
                        Else
                            Logevent("BriteRen cannot find server logs")
                            ServerLogs = "BriteRen cannot find server logs"
                        End If
                        ' Both branches only log; the replacements below run either way and leave
                        ' an empty string unchanged.
                        If String.IsNullOrEmpty(ServerLogs) Then 'If we do not have any text then we do not need to compute these options
                            Logevent("No text in string")
                        Else
                            Logevent("string is populated, starting replacements")
                        End If
                        ServerLogs = ServerLogs.Replace("&", "+") ' needed to add this replacement for GSM412 report
                        ServerLogs = ServerLogs.Replace("<", "[")
                        ServerLogs = ServerLogs.Replace(">", "]")
                        ' Backslashes must be doubled before quotes are escaped, otherwise the
                        ' backslash added for a quote would be doubled too: "it's" becomes
                        ' "it\'s", not "it\\'s".
                        ServerLogs = ServerLogs.Replace("\", "\\")
                        ServerLogs = ServerLogs.Replace("'", "\'")
                        Logevent("TW Log strings replaced")
                        ' TempLog is cleared in every row before the new text is written, so a
                        ' failed write leaves it NULL.
                        Dim TruncateSql As String = "UPDATE plugin_tw_properties SET TempLog = NULL;"
                        m_host.SetSQL(TruncateSql.ToString())
                        Logevent("Table cleared and ReturnText fetched - updating table")
                        Try
                            Dim parameterizedQuery = New ParameterizedQuery()
                            parameterizedQuery.Parameters = New List(Of IQueryParameter)() From {
                            New QueryParameter("@LogText", ServerLogs.ToString())
                            }
                            ' Without a WHERE clause the log text goes into every row of the
                            ' table.
                            parameterizedQuery.Query = String.Format("UPDATE plugin_tw_properties SET TempLog = @LogText;")
                            DBAccess.ParameterizedNonQuery(parameterizedQuery)
                            Logevent("Proc complete")
                            ' Returns directly, skipping the final log line; on failure bolReturn
                            ' stays False.
                            Return True
                        Catch ex As Exception
                            Globals.Logevent(Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException().ToString() + "- " + ex.Message)
                        End Try

                    Case ProcessCommands.Add_TW_Extended_Undo_Operation
                        Logevent("==Starting Add Location Extended Undo==")
                        bolReturn = SvrOps.AddLocTempExcept(LocationId.ToString(), TargetPolicy.ToString(), True)

                    Case ProcessCommands.Remove_TW_Extended_Undo_Operation
                        Logevent("==Starting Remove Location Extended Undo==")
                        bolReturn = SvrOps.RemoveExtendedUndo(LocationId.ToString(), TargetPolicy.ToString())

                    Case Else
                        Logevent("ProcessCommand() got bad CommandID")

                End Select
            End Using

        Catch ex As Exception
            Globals.Logevent(Reflection.MethodBase.GetCurrentMethod().ToString + " threw exception: " + ex.GetBaseException().ToString + "- " + ex.Message)
        End Try

        Logevent("ProcessCommand returning: " + bolReturn.ToString())
        Return bolReturn

    End Function

    ''' <summary>
    ''' Returns an empty string on any failure, including an unreadable key, which callers treat as
    ''' undecodable input.
    ''' </summary>
    Function TW_Decrypt(ByVal strValue As Object) As String
        Dim retText As String = String.Empty
        Try
            Using manipulator = New TWMath.TextConvert()
                retText = manipulator.ReadString(strValue.ToString(), GetKey().ToString())
            End Using
        Catch ex As Exception
            Globals.Logevent(Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException().ToString() + "- " + ex.Message)
        End Try
        Return retText
    End Function

    ''' <summary>
    ''' Returns an empty string if the query fails.
    ''' </summary>
    Function GetKey() As String
        Dim retText As String = String.Empty
        Try
            Dim strSQL As String = "SELECT XferKey FROM plugin_tw_properties;"
            retText = m_host.GetSQL(strSQL)
        Catch ex As Exception
            Globals.Logevent(Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException().ToString() + "- " + ex.Message)
        End Try
        Return retText
    End Function

    ''' <summary>
    ''' Example: for "2,55,x", index 2 gives "55" and index 4 gives "". An index of 0 or below
    ''' throws inside the Try and also returns "". Values cannot contain commas.
    ''' </summary>
    Public Function ParseParam(strParam As String, selectedIndex As Integer) As String
        'This subroutine will extract/decode MC2 transfer string parameters
        'using a known format for the parameter passed.
        Dim tempValue As String = String.Empty
        Try
            Dim strArray As String() = strParam.Split(","c)
            If selectedIndex <= strArray.Length Then
                tempValue = strArray(selectedIndex - 1)
            End If
        Catch ex As Exception
            Globals.Logevent(Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException().ToString() + "- " + ex.Message)
        End Try
        Return tempValue
    End Function
End Class
End Namespace

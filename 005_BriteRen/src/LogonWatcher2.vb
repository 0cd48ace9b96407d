' Reads logon, logoff, failed-logon, lock and unlock events from the Windows Security log and
' unexpected-shutdown events from the System log, for the time since the last stored poll. It
' drops service and machine accounts, merges both lists in date order and sends them to the host
' as an XML table. InitializeLogonWatch reads the poll time from the registry; with no usable time
' it only stores the current time, and otherwise getLastLogonInfo scans, sends, and moves the
' stored time forward only when the host acknowledges. The scan sets the shared 4625 count, which
' CheckExcessiveLogons then compares with four per elapsed minute before calling SelfExcept.
Imports System.Collections.Specialized
Imports System.Collections.Generic
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data
Imports System.Management
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Win32
Imports System.Diagnostics
Imports System.Globalization
Imports System.Diagnostics.Eventing.Reader
Imports System.Xml
Imports System.Xml.Linq
Imports LabTech.Interfaces
Imports <xmlns:ev="http://schemas.microsoft.com/win/2004/08/events/event">

''' <summary>
''' InitializeLogonWatch sets the instance's host, computer id, locale flag and thread culture.
''' SendAuditToServer, SelfExcept and the date parsing below depend on those values, so
''' InitializeLogonWatch must run before any of them.
''' </summary>
Public Class LogonWatcher2
    Implements IDisposable

    'Logon Watcher object for Third Wall Labtech plugin
    Public IsDE As Boolean = False
    ''' <summary>
    ''' Returned by InitializeLogonWatch. Scan exceptions, a failed transmit or the excessive-logon
    ''' check overwrite it. Nothing in this class sets it back to "Success", so a message from one
    ''' run stays on the instance.
    ''' </summary>
    Public RunReturn As String = "Success"
    ''' <summary>
    ''' Assigned in InitializeLogonWatch and cleared by Dispose. Both sends go through it, so
    ''' calling SendAuditToServer or SelfExcept before initialization or after Dispose throws inside
    ''' their Try blocks.
    ''' </summary>
    Private lt4Host As IServiceHost4
    ''' <summary>
    ''' Counts the 4625 events read by the last scan, which CheckExcessiveLogons weighs.
    ''' </summary>
    Private LogonFailureCount As Integer = 0
    '=========================================
    Private ComputerId As String

    'Pass in ComputerID as String
    'Pass in GetTypeThree as boolean 
    '-GetTypeThree = true, LogonWatcher will capture all logons including Network logons (type 3)
    '-GetTypeThree = false, LogonWatcher will not capture Network logons (type 3)
    Public Function InitializeLogonWatch(compId As String, GetTypeThreeLogons As Boolean, svcHost As IServiceHost4) As String
        ' Any exception in the steps below turns into the fixed failure text, while problems
        ' inside the scan itself are reported through RunReturn.
        Try
            Logevent("===STARTING LOGON WATCHER 2")
            lt4Host = svcHost
            ComputerId = compId
            ' Sets the culture for the calling thread, not just this call. The later CDate,
            ' Convert.ToDateTime and implicit Date/String conversions then read and write US-style
            ' dates. This is what lets the stored "yyyy/MM/dd HH:mm:ss" text round-trip through
            ' them.
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")

            Dim strLocale As String = ThirdWallPolicy.strLocale

            ' On a String, Count is the LINQ character count. A length of at least three keeps
            ' Substring(0, 3) in range. A locale such as "de-DE" sets IsDE, which switches
            ' ConvertFailedLogonCode to its German texts.
            If strLocale.Count > 2 Then
                If strLocale.ToLower.Substring(0, 3) = "de-" Then IsDE = True
            End If

            Dim LastPollRuntime As String = GetLastPollRuntime()
            Logevent("LastPollRuntime: " & LastPollRuntime)

            ' "12:00:00 AM" is how VB prints an empty Date, and GetLastPollRuntime produces it
            ' when the key or value is missing or unreadable. Only a real stored time leads to a
            ' scan.
            If LastPollRuntime IsNot Nothing AndAlso LastPollRuntime <> "12:00:00 AM" Then
                getLastLogonInfo(LastPollRuntime, GetTypeThreeLogons)
            Else
                ' On the first run nothing is scanned or sent; the current time is stored, so the
                ' next run reports only events after this moment.
                SetLastPollRuntime(System.DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss").ToString)
                Return RunReturn
            End If
            Return RunReturn
        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Return "Failure in InitializeLogonWatch"
        End Try
    End Function

    Public Function GetLastPollRuntime() As String
        ' The registry text is assigned to a Date, so it is parsed on assignment. The Date goes
        ' back to a string on return, in VB's general format under the en-US culture, e.g. a
        ' stored "…14:07:09" comes back as "… 2:07:09 PM".
        Dim strLastPollRunTime As DateTime
        strLastPollRunTime = Nothing
        Dim strSQL As String
        Dim strIndex As String
        Try
            strSQL = "Software\LabTech\Plugins\ThirdWall\store"
            strIndex = "LogonMonitorLastInspect"

            Dim RegistryKey As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey(strSQL)
            If RegistryKey Is Nothing Then
                Return "12:00:00 AM"
            Else
                ' A missing value falls back to "12:00:00 AM", which VB parses as a time-only Date
                ' and prints the same way on return. An unparseable value throws and is caught
                ' below, which gives the same result.
                strLastPollRunTime = RegistryKey.GetValue(strIndex, "12:00:00 AM").ToString
                RegistryKey.Close()
                RegistryKey.Dispose()
            End If
        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            strLastPollRunTime = Nothing
        End Try
        Return strLastPollRunTime
    End Function

    Public Sub SetLastPollRuntime(ByVal strDateTimeNow As String)
        ' OpenSubKey is asked for write access but never creates the key. When the key is absent
        ' nothing is written, and the next run again finds no stored time and reseeds instead of
        ' scanning.
        Try
            Logevent("SetLastPollRuntime(" & strDateTimeNow & ")")
            Dim strIndex As String = "LogonMonitorLastInspect"
            Dim strSQL As String = "Software\LabTech\Plugins\ThirdWall\store"
            Dim regKey As RegistryKey = Registry.LocalMachine.OpenSubKey(strSQL, True)
            If regKey IsNot Nothing Then
                regKey.SetValue("LogonMonitorLastInspect", strDateTimeNow)

                ' The value is read back and written once more if it differs or is missing.
                ' "Default" is only the fallback for a missing value here.
                Dim strTestVal As String = ""
                strTestVal = regKey.GetValue(strIndex, "Default")
                Logevent("DateTime TestVal: " & strTestVal)
                If strTestVal <> strDateTimeNow Or strTestVal = "Default" Then
                    regKey.SetValue("LogonMonitorLastInspect", strDateTimeNow)
                    strTestVal = regKey.GetValue(strIndex, "Default")
                End If
                regKey.Close()
                regKey.Dispose()
            End If
        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    Public Sub getLastLogonInfo(LastKnownLogTime As String, GetTypeThreeLogons As Boolean)
        ' Steps run in a fixed order: convert the stored time to the UTC query form, scan both
        ' logs, merge and send, store the new poll time on success, then check the failure count
        ' that the logon scan just set.
        Try
            If LastKnownLogTime Is Nothing Then
                Logevent("Can not find LastKnownLogTime - aborting.")
                Exit Sub
            End If

            ' Taken before the scans start. Any event written while scanning is later than this
            ' time, so the next run's query picks it up rather than losing it.
            Dim RunStartTime As String = System.DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss").ToString
            ' Returns Nothing if the stored text cannot be converted; the query string is then
            ' built with an empty time.
            Dim StartQueryTime As String = ConvertStoredDtToXQueryGmtTime(LastKnownLogTime)
            Dim ListLogonData As New List(Of LogonDataXmit)

            ' This scan returns Nothing after an exception. Union then throws
            ' ArgumentNullException, which the Catch below records in RunReturn.
            ListLogonData = ScanEventLogForLogonEvents(StartQueryTime, GetTypeThreeLogons)

            Dim AllEvents As New List(Of LogonDataXmit)
            ' Union also removes entries that LogonDataXmit's equality treats as equal.
            AllEvents = ScanEventLogForUnexpectedShutdown(StartQueryTime).ToList.Union(ListLogonData).ToList
            ' EventDate is a string, so the sort is by text. The fixed-width year-first form sorts
            ' chronologically within one date layout.
            Dim FullListReturn = From s In AllEvents Order By s.EventDate Select s

            ' The Integer 1 becomes the string "1". When there is nothing to send, the poll time
            ' still advances, because no send is needed.
            Dim TransmitStatus As String = 1
            Dim XMitLogonEventsList As New List(Of LogonDataXmit)
            If FullListReturn.Count > 0 Then
                For Each obj In FullListReturn
                    XMitLogonEventsList.Add(New LogonDataXmit With {.LogId = obj.LogId.ToString, .ScreenLock = obj.ScreenLock.ToString, .Domain = obj.Domain.ToString, .User = obj.User.ToString, .EventName = obj.EventName.ToString, .Outcome = obj.Outcome.ToString, .EventDate = obj.EventDate.ToString, .IPAddress = obj.IPAddress.ToString, .Additional = obj.Additional.ToString})
                Next
                ' SendAuditToServer yields "1" only when the host's reply is read as an
                ' acknowledgement.
                TransmitStatus = SendAuditToServer(XMitLogonEventsList).ToString
            End If

            If String.IsNullOrEmpty(TransmitStatus) = False Then
                ' On any other reply the stored time stays put, so the same window is scanned and
                ' sent again next run.
                If TransmitStatus = "1" Then SetLastPollRuntime(RunStartTime)
            End If
            ' Runs whether or not the send worked. It uses the old poll time, so the interval
            ' covers exactly the window just scanned.
            CheckExcessiveLogons(LastKnownLogTime)
        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            RunReturn = ex.GetBaseException.ToString
        End Try
    End Sub


    Private Sub CheckExcessiveLogons(LastKnownLogTime As String)
        ' The threshold is four failures per elapsed minute. For example, a last run 15 minutes
        ' ago gives a limit of 60, so 61 or more 4625 events trigger SelfExcept. DateDiff counts
        ' minute boundaries crossed, so a run within the same minute gives a limit of 0 and any
        ' single failure triggers it.
        Try
            ' every time the logonwatcher runs, it creates an entry in the rgistry noting the runtime
            ' if more than FOUR failed logons a minute were found since that run
            ' something is wrong, and excessive logons 
            ' which may cause the LabTech client to hang or crash
            ' so, disable the logon watcher
            ' this generally happens when a computer basically brute force 
            ' attacks another computer for administrator or some password
            Dim LogonWatchInterval As Long = DateDiff(DateInterval.Minute, Convert.ToDateTime(LastKnownLogTime.ToString), Convert.ToDateTime(System.DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss").ToString), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
            Logevent("CheckExcessiveLogons found last monitor run " & LogonWatchInterval.ToString & " minutes ago")
            ' A Long product, compared against the count that ScanEventLogForLogonEvents
            ' collected.
            Dim LogonWatchExceeded As Long = LogonWatchInterval * 4
            Logevent("Found " + LogonFailureCount.ToString + " logon failures.")
            If LogonFailureCount > LogonWatchExceeded Then
                ' SelfExcept only sends the exception and ticket requests to the host. This class
                ' does not itself stop later runs.
                SelfExcept()
                RunReturn = "Excessive logon failures detected - removing computer from Logon Reporting policy."
            End If
        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub


    Private Function ScanEventLogForLogonEvents(ByVal StartQueryTime As String, IncludeTypeThree As Boolean) As List(Of LogonDataXmit)
        Dim listLogonEvents As New List(Of LogonDataXmit)
        ' Reset at the start of every scan, so CheckExcessiveLogons sees only this window's
        ' failures. It stays 0 if the scan fails early.
        LogonFailureCount = 0
        Try
            'define datatable for logon events
            Dim LogonData As New DataTable("LogonFinds")
            'add columns to data table
            LogonData.Columns.Add("LogonDataLogId", GetType(String))
            ' A DataTable is used instead of a list so that an unlock can find and delete an
            ' earlier logon row through Select. The column order here is the index order read back
            ' when the list is built at the end.
            LogonData.Columns.Add("LogonDataScreenLock", GetType(String))
            LogonData.Columns.Add("LogonDataDomain", GetType(String))
            LogonData.Columns.Add("LogonDataUser", GetType(String))
            LogonData.Columns.Add("LogonDataEventName", GetType(String))
            LogonData.Columns.Add("LogonDataOutcome", GetType(String))
            LogonData.Columns.Add("LogonDataDate", GetType(String))
            LogonData.Columns.Add("LogonDataIP", GetType(String))
            LogonData.Columns.Add("LogonDataAdditional", GetType(String))

            ' An XPath filter on the event ID and on TimeCreated strictly later than the UTC start
            ' time. StartQueryTime must be in the "…T…Z" form that ConvertStoredDtToXQueryGmtTime
            ' builds.
            Dim queryString As String = "*[System[(EventID=4647 or EventID=4624 or EventID=4625 or EventID=4800 or EventID=4801)]] and *[System[TimeCreated[@SystemTime>'" + StartQueryTime + "']]]"
            ' If the log cannot be opened or the query is rejected, the exception goes to the
            ' outer Catch, which returns Nothing.
            Dim LogonWatchQuery As EventLogQuery = New EventLogQuery("Security", PathType.LogName, queryString)

            Using logReader As EventLogReader = New EventLogReader(LogonWatchQuery)

            ' Allowed LogonType values for 4624 events. 3 is added only when IncludeTypeThree is
            ' True, so for example a 4624 with LogonType 3 is dropped when it is False.
            Dim eventIds As Integer() = {2, 5, 7, 10, 11}
            If IncludeTypeThree Then eventIds = {2, 3, 5, 7, 10, 11}

            ' The reader variable is never set to Nothing inside the loop, so only the Exit below
            ' ends it. If ReadEvent throws, eventRecord stays Nothing and the loop stops as if the
            ' log had ended.
            While logReader IsNot Nothing
                Dim eventRecord As EventRecord = Nothing
                Try
                    eventRecord = logReader.ReadEvent()
                Catch ex As Exception
                    Logevent("Failed " & ex.Message)
                End Try

                If eventRecord Is Nothing Then Exit While

                ' "-" is the placeholder for each field.
                Dim logevent_username As String = "-"
                Dim logevent_logonid As String = "-"
                Dim logevent_domain As String = "-"
                Dim logevent_outcome As String = "-"
                Dim logevent_recordid As String = "-"
                Dim logevent_datetime As String = "-"
                Dim logevent_logontype As String = "-"
                Dim logevent_ip As String = "-"
                Dim logevent_substatus As String = "-"

                ' Parse the XML into XElement in order to be able to use LINQ-to-XML
                Dim xDoc As XElement = XElement.Parse(ReplaceHexadecimalSymbols(eventRecord.ToXml()))
                If (xDoc.HasElements) Then

                    ' LogonWatcher SubEvent Id
                    Dim SubEventType = xDoc.<ev:System>.<ev:EventID>.First.Value.ToString
                    ' 4647 - A user initiated logoff (1 second before Event Id 4634 for the same logon Id)
                    ' 4624 - A user successfully logged on to a computer.
                    '        After 4624, event log generates 4672, ..., 5024, ..., 5033, ..., 4673, ..., (4646), ...4674, ..., 4769
                    ' 4625 - An account failed to log on.
                    ' 4800 - The workstation was locked. EventData will include TargetUserSid, TargetUsername, TargetDomainName, and TargetLogonId
                    ' 4801 - The workstation was unlocked. EventData will include TargetUserSid, TargetUsername, TargetDomainName, and TargetLogonId

                    If SubEventType = "4647" Then
                        logevent_outcome = "Logoff"
                    End If
                    If SubEventType = "4624" Then
                        logevent_outcome = "Logon"
                    End If
                    If SubEventType = "4625" Then
                        logevent_outcome = "Failed Logon"
                        ' Counted as soon as the ID is seen, before the logon-type, account or
                        ' PassesFilter tests. A failure that is never sent still counts toward the
                        ' threshold.
                        LogonFailureCount = LogonFailureCount + 1
                    End If
                    If SubEventType = "4800" Then
                        logevent_outcome = "Locked"
                    End If
                    If SubEventType = "4801" Then
                        logevent_outcome = "Unlocked"
                    End If

                    ' The query result itself is never Nothing. Value returns the first match's
                    ' text, or Nothing when the event has no LogonType, as with lock and unlock
                    ' events.
                    Dim attributeData = From el In xDoc.<ev:EventData>.<ev:Data> Where el.@Name = "LogonType" Select el
                    If attributeData IsNot Nothing Then logevent_logontype = attributeData.Value
                    ' Together with the next test, only 4624 events are filtered on LogonType;
                    ' every other event ID passes both conditions through the SubEventType <>
                    ' "4624" side.
                    If logevent_logontype <> "-" OrElse SubEventType <> "4624" Then
                        If eventIds.Contains(CInt(logevent_logontype)) OrElse SubEventType <> "4624" Then

                            Dim attributeData2 = From el In xDoc.<ev:EventData>.<ev:Data> Where el.@Name = "TargetUserSid" Select el
                            ' Each IsNullOrEmpty test checks the "-" placeholder, so it always
                            ' passes and the field takes the XML value, or Nothing if absent.
                            ' TargetUserSid goes into logevent_logonid, which is written to the
                            ' ScreenLock column. TargetLogonId goes into logevent_recordid, which
                            ' is written to LogId.
                            If Not String.IsNullOrEmpty(logevent_logonid) Then logevent_logonid = attributeData2.Value

                            Dim attributeData3 = From el In xDoc.<ev:EventData>.<ev:Data> Where el.@Name = "TargetUserName" Select el
                            If Not String.IsNullOrEmpty(logevent_username) Then logevent_username = attributeData3.Value

                            Dim attributeData4 = From el In xDoc.<ev:EventData>.<ev:Data> Where el.@Name = "TargetDomainName" Select el
                            If Not String.IsNullOrEmpty(logevent_domain) Then logevent_domain = attributeData4.Value

                            Dim attributeData5 = From el In xDoc.<ev:EventData>.<ev:Data> Where el.@Name = "TargetLogonId" Select el
                            If Not String.IsNullOrEmpty(logevent_recordid) Then logevent_recordid = attributeData5.Value

                            Dim attributeData6 = From el In xDoc.<ev:EventData>.<ev:Data> Where el.@Name = "IpAddress" Select el
                            If Not String.IsNullOrEmpty(logevent_ip) Then logevent_ip = attributeData6.Value

                            '   <Data Name="SubStatus">0xc000015b</Data>
                            Dim attributeData7 = From el In xDoc.<ev:EventData>.<ev:Data> Where el.@Name = "SubStatus" Select el
                            ' Unlike the fields above, SubStatus keeps "-" when missing or empty.
                            ' ConvertFailedLogonCode then returns its unknown-failure text.
                            If Not String.IsNullOrEmpty(attributeData7.Value) Then logevent_substatus = attributeData7.Value

                            Dim attributeData9 = From el In xDoc.<ev:System>.<ev:TimeCreated> Select el
                            ' SystemTime is UTC. The helper returns local time, or an empty Date
                            ' on failure.
                            Dim QueryDateTime As DateTime = ConvertXQueryGmtTimeToLocalTime(attributeData9.@SystemTime.ToString)
                            ' An empty Date leaves the date as "-", and then an unlock cannot
                            ' match any logon row by date.
                            If Not QueryDateTime = Nothing Then logevent_datetime = QueryDateTime.ToString("yyyy/MM/dd HH:mm:ss")

                            ' For logons and unlocks, an event is dropped if its ElevatedToken
                            ' equals "%%1842", unless the SID is an S-1-5- SID ending in -500. It
                            ' is also dropped if its LogonProcessName does not contain USER32,
                            ' unless it is a type 3 logon. If either field is absent, that test is
                            ' skipped. Continue While also
                            ' skips the unlock matching below.
                            If SubEventType = "4624" Or SubEventType = "4801" Then
                                Dim IsAdmin As Boolean = False
                                'IF LENGTH GREATER THAN SIX and LEFT/6 = S-1-5- and RIGHT/4 = -500
                                If logevent_logonid.Length > 6 AndAlso (Left(logevent_logonid, 6) = "S-1-5-" And Right(logevent_logonid, 4) = "-500") Then
                                    IsAdmin = True
                                End If
                                If IsAdmin = False Then
                                    Dim attributeData10 = From el In xDoc.<ev:EventData>.<ev:Data> Where el.@Name = "ElevatedToken" Select el
                                    If Not attributeData10.Value Is Nothing Then
                                        If attributeData10.Value.ToString = "%%1842" Then
                                            ' Only 4624 and 4801 reach this test, so skipping here
                                            ' never changes LogonFailureCount.
                                            Continue While
                                        End If
                                    End If
                                End If

                                Dim attributeData11 = From el In xDoc.<ev:EventData>.<ev:Data> Where el.@Name = "LogonProcessName" Select el
                                If Not attributeData11.Value Is Nothing AndAlso logevent_logontype <> "3" Then
                                    If Not attributeData11.Value.ToUpper.Contains("USER32") Then 'this is an auditfailure not involving User32.dll to shutdown process
                                        Continue While
                                    End If
                                End If
                            End If

                            ' Only accounts that pass the name and domain filter become rows.
                            ' Everything above still runs for the others, including the failure
                            ' count.
                            If PassesFilter(logevent_username, logevent_domain) Then
                                Dim findDataRow As DataRow = LogonData.NewRow()
                                findDataRow("LogonDataLogId") = logevent_recordid
                                findDataRow("LogonDataScreenLock") = logevent_logonid
                                findDataRow("LogonDataDomain") = logevent_domain
                                findDataRow("LogonDataUser") = logevent_username
                                findDataRow("LogonDataEventName") = logevent_outcome
                                findDataRow("LogonDataDate") = logevent_datetime
                                findDataRow("LogonDataIP") = logevent_ip
                                ' EventName holds the short outcome word set earlier, while
                                ' Outcome and Additional are set here per event ID. A 4625's
                                ' Additional text comes from its SubStatus code.
                                If SubEventType = "4624" Then
                                    findDataRow("LogonDataOutcome") = "Success"
                                    findDataRow("LogonDataAdditional") = "Successful Logon"
                                End If
                                If SubEventType = "4647" Then
                                    findDataRow("LogonDataOutcome") = "Success"
                                    findDataRow("LogonDataAdditional") = "Successful Logout"
                                End If
                                If SubEventType = "4625" Then
                                    findDataRow("LogonDataOutcome") = "Failed Logon"
                                    findDataRow("LogonDataAdditional") = ConvertFailedLogonCode(logevent_substatus)
                                End If
                                If SubEventType = "4800" Then
                                    findDataRow("LogonDataOutcome") = "Success"
                                    findDataRow("LogonDataAdditional") = "Computer Locked"
                                End If
                                If SubEventType = "4801" Then
                                    findDataRow("LogonDataOutcome") = "Success"
                                    findDataRow("LogonDataAdditional") = "Computer Unlocked"
                                End If
                                LogonData.Rows.Add(findDataRow)

                                ' When an unlock is stored, the first Logon row with the same
                                ' second-precision date text and the same SID is deleted. That row
                                ' is still in the Added state, so Delete removes it from Rows and
                                ' it is not sent.
                                If logevent_outcome = "Unlocked" Then 'removes the login record if screen lock was unlocked
                                    Dim GetFindings() As DataRow
                                    ' Single quotes are doubled because the values sit inside a
                                    ' DataTable filter expression.
                                    GetFindings = LogonData.Select("LogonDataEventName = 'Logon' and LogonDataDate = '" & logevent_datetime.Replace("'", "''") & "' and LogonDataScreenLock = '" & logevent_logonid.Replace("'", "''") & "'")
                                    If GetFindings.Count > 0 Then
                                        GetFindings(0).Delete()
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End While
            End Using

            If LogonData.Rows.Count > 0 Then
                For Each r As DataRow In LogonData.Rows
                    ' The indexes 0 to 8 follow the column order added at the top.
                    listLogonEvents.Add(New LogonDataXmit With {.LogId = r(0).ToString, .ScreenLock = r(1).ToString, .Domain = r(2).ToString, .User = r(3).ToString, .EventName = r(4).ToString, .Outcome = r(5).ToString, .EventDate = r(6).ToString, .IPAddress = r(7).ToString, .Additional = r(8).ToString})
                Next
            End If
            Return listLogonEvents
        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            RunReturn = ex.GetBaseException.ToString
            ' Nothing signals failure to getLastLogonInfo, whose Union then throws and is caught
            ' there.
            Return Nothing
        End Try
    End Function

    Private Function ScanEventLogForUnexpectedShutdown(ByVal StartQueryTime As String) As List(Of LogonDataXmit)
        Dim listShutdownEvents As New List(Of LogonDataXmit)
        ' Reads event 6008 from the System log for the same window and turns each into a fixed
        ' "Unexpected Shutdown" entry with placeholder account, IP and id values.
        Try
            Dim queryString As String = "*[System[(EventID=6008)]] and *[System[TimeCreated[@SystemTime>'" + StartQueryTime + "']]]"
            Dim unexpectedShutdownQuery As EventLogQuery = New EventLogQuery("System", PathType.LogName, queryString)
            Using unexpectedShutdownLogReader As EventLogReader = New EventLogReader(unexpectedShutdownQuery)
            While unexpectedShutdownLogReader IsNot Nothing
                Dim unexpectedShutdownEvent As EventRecord = unexpectedShutdownLogReader.ReadEvent()
                If unexpectedShutdownEvent Is Nothing Then Exit While

                Dim ShutDownEventData As String = String.Empty

                Dim xmldoc2 As New XmlDocument
                xmldoc2.LoadXml(ReplaceHexadecimalSymbols(unexpectedShutdownEvent.ToXml))
                ' The Data elements are taken by tag name in document order, so the code depends
                ' on the first two values being present.
                Dim xmlnode2 As XmlNodeList = xmldoc2.GetElementsByTagName("Data")

                ' The second Data value comes first because the parse format expects the date
                ' before the time. Non-ASCII characters are stripped so that only ASCII text
                ' reaches TryParseExact. If fewer than two Data elements exist, the index throws,
                ' and the outer Catch keeps the entries already collected.
                Dim startTime As String = ConvertToASCIIUsingRegex(xmlnode2(1).InnerText.ToString + " " + xmlnode2(0).InnerText.ToString)
                Dim startTimeDT As DateTime
                Dim formattedStartTime As String = String.Empty
                ' Only the exact invariant "M/d/yyyy h:mm:ss tt" layout is accepted. Any other
                ' layout leaves formattedStartTime empty, and the event is silently skipped.
                If DateTime.TryParseExact(startTime, "M/d/yyyy h:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, startTimeDT) Then
                    formattedStartTime = startTimeDT.ToString("yyyy-MM-dd HH:mm:ss")
                End If
                If Not String.IsNullOrEmpty(formattedStartTime) Then
                    listShutdownEvents.Add(New LogonDataXmit With {.LogId = "0x0", .ScreenLock = "0", .Domain = "NTAUTHORITY", .User = "SYSTEM", .EventName = "Unexpected Shutdown", .Outcome = "Fail", .EventDate = formattedStartTime, .IPAddress = "0.0.0.0", .Additional = "Unexpected Shutdown"})
                End If
            End While
            End Using
        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            RunReturn = ex.GetBaseException.ToString
        End Try
        ' Always a list, possibly partial or empty, never Nothing, even after an exception.
        Return listShutdownEvents
    End Function

    Private Function SendAuditToServer(ListLogonData As List(Of LogonDataXmit)) As String
        Dim returnString As String = String.Empty
        ' Builds one <field> per entry with the computer id and location id added, flattens it to
        ' text and sends it to the host. It returns "1" only when the first part of the reply is
        ' "<NewDataSet />" or "0".
        Try
            Dim LocationId As String = ThirdWallPolicy.GetLtId("Location")

            Dim FullListReturn = <Table>
                                     <%= From emp In ListLogonData
                                         Select
                                             <field LogonDataLogId=<%= emp.LogId %> LogonDataScreenLock=<%= emp.ScreenLock %> LogonDataLocationId=<%= LocationId.ToString %> LogonDataComputerId=<%= Me.ComputerId.ToString %> LogonDataDomain=<%= emp.Domain %> LogonDataUser=<%= emp.User %> LogonDataEventName=<%= emp.EventName %> LogonDataOutcome=<%= emp.Outcome %> LogonDataDate=<%= emp.EventDate %> LogonDataIP=<%= emp.IPAddress %> LogonDataAdditional=<%= emp.Additional %>>
                                             </field>
                                     %>
                                 </Table>

            Logevent("SendAuditToServer FullListReturn: " & FullListReturn.ToString)
            Dim newNvc = FullListReturn.ToString
            ' Every '<' becomes '|' while '>' is left alone, e.g. "<Table>" is sent as "|Table>".
            newNvc = newNvc.Replace("<", "|")

            Dim NVC As New NameValueCollection
            NVC.Add("logonwatcher", newNvc)

            returnString = lt4Host.IGatherProcessSendData(NVC, 1099)
            Logevent("LogonWatcher2 Return Response: " & returnString.ToString)

            ' RemoveEmptyEntries drops empty pieces around the "|||" separators. An empty or
            ' separator-only reply gives an empty array, so AppResponse(0) throws and the Catch
            ' leaves returnString as the raw reply.
            Dim AppResponse() = returnString.Split(New String() {"|||"}, StringSplitOptions.RemoveEmptyEntries)
            If AppResponse(0).ToString = "<NewDataSet />" OrElse AppResponse(0) = "0" Then
                returnString = "1"
            Else
                Logevent("Failed to transmit data")
                RunReturn = "Failed to transmit data"
            End If
        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
        Return returnString
    End Function

    Private Function PassesFilter(username As String, userdomain As String) As Boolean
        ' Returns False for empty names and domains, for names starting with UMFD-, DWM-,
        ' LOCALSERVICE, LOCAL SERVICE, NETWORKSERVICE or NETWORK SERVICE (case-insensitive), for
        ' names ending in '$', and for domains starting with NTVIRTUALMACHINE or NT VIRTUAL
        ' MACHINE. For example "DWM-3" and "PC01$" are rejected. Each length guard keeps its
        ' Substring inside the string.
        Try
            Dim ReturnResult As Boolean = True
            If username = Nothing Then Return False
            If username = String.Empty Then Return False
            ' An exact, case-insensitive match on SYSTEM only marks the result False. The domain
            ' checks still run, but they can only return False as well.
            If username.ToUpper = "SYSTEM" Then ReturnResult = False
            If username.Length > 4 Then If (username.Substring(0, 5).ToUpper = "UMFD-") Then Return False
            If username.Length > 3 Then If (username.Substring(0, 4).ToUpper = "DWM-") Then Return False
            If username.Length > 11 Then If (username.Substring(0, 12).ToUpper = "LOCALSERVICE") Then Return False
            If username.Length > 12 Then If (username.Substring(0, 13).ToUpper = "LOCAL SERVICE") Then Return False
            If username.Length > 13 Then If (username.Substring(0, 14).ToUpper = "NETWORKSERVICE") Then Return False
            If username.Length > 14 Then If (username.Substring(0, 15).ToUpper = "NETWORK SERVICE") Then Return False
            If username.Length > 0 Then If (username.Substring(username.Length - 1, 1) = "$") Then Return False

            If userdomain = Nothing Then Return False
            If userdomain = String.Empty Then Return False
            If userdomain.Length > 15 Then If (userdomain.Substring(0, 16).ToUpper = "NTVIRTUALMACHINE") Then Return False
            If userdomain.Length > 17 Then If (userdomain.Substring(0, 18).ToUpper = "NT VIRTUAL MACHINE") Then Return False

            Return ReturnResult
        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Return False
        End Try
    End Function

    Private Function ConvertStoredDtToXQueryGmtTime(strStoredDt As String) As String
        Dim RngReturnTime As String = Nothing
        ' The stored local time is parsed with CDate under the thread culture, converted to UTC
        ' and written as "yyyy-MM-ddTHH:mm:ss.000000000Z", the form the event-log XPath filter
        ' compares against. For example, local 14:07:09 at UTC+2 becomes "…T12:07:09.000000000Z".
        ' On failure it logs and returns Nothing.
        Try
            Dim DateConvert As DateTime = CDate(strStoredDt)
            Dim DateConvertUTC As DateTime = DateConvert.ToUniversalTime
            Dim rngYear As String = DateConvertUTC.Year.ToString("0000")
            Dim rngMonth As String = DateConvertUTC.Month.ToString("00")
            Dim rngDay As String = DateConvertUTC.Day.ToString("00")
            Dim rngHour As String = DateConvertUTC.Hour.ToString("00")
            Dim rngMinute As String = DateConvertUTC.Minute.ToString("00")
            Dim rngSecond As String = DateConvertUTC.Second.ToString("00")
            RngReturnTime = rngYear + "-" + rngMonth + "-" + rngDay + "T" + rngHour + ":" + rngMinute + ":" + rngSecond + ".000000000Z"
        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
        Return RngReturnTime
    End Function

    Private Function ConvertXQueryGmtTimeToLocalTime(strXQueryTime As String) As DateTime
        Dim rngReturnTime As DateTime = Nothing
        ' The SystemTime text is checked with TryParse, parsed again and converted with
        ' ToLocalTime. The result is then formatted with an invariant pattern and read back with
        ' CDate. If the first parse fails, the empty Date goes through the same formatting. Any
        ' exception returns an empty Date, which the caller treats as no date.
        Try
            Dim rngConversion As New DateTime
            rngConversion = Nothing

            Dim rngValue As String = strXQueryTime

            Dim resConverted As Date = DateTime.Now()
            If DateTime.TryParse(rngValue, resConverted) Then
                resConverted = DateTime.Parse(strXQueryTime)
                rngConversion = resConverted.ToLocalTime()
            End If
            rngReturnTime = CDate(rngConversion.ToString("yyyy/MM/dd HH:mm:ss.fffffff00K", CultureInfo.InvariantCulture))
        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
        Return rngReturnTime
    End Function

    Public Function ConvertFailedLogonCode(strFailCode As String) As String
        Dim strReturnExplanation As String = "Unknown Failure"
        ' The code is compared upper-cased, so "0xc000006a" and "0XC000006A" match alike. IsDE
        ' chooses the German or English table. A code not listed, such as the "-" placeholder,
        ' keeps the unknown-failure text, and a Nothing code throws and is caught, giving the same
        ' default.
        Try
            If IsDE = True Then
                strReturnExplanation = "Unbekannter fehler"
                If strFailCode.ToUpper = "0XC000005E" Then strReturnExplanation = "Derzeit sind keine anmeldeserver für die bearbeitung der anmeldeanforderung verfügbar"
                If strFailCode.ToUpper = "0XC0000064" Then strReturnExplanation = "Der benutzername existiert nicht"
                If strFailCode.ToUpper = "0XC000006A" Then strReturnExplanation = "Falsches passwort"
                If strFailCode.ToUpper = "0XC000006D" Then strReturnExplanation = "Unbekannter benutzername oder falsches passwort"
                If strFailCode.ToUpper = "0XC000006E" Then strReturnExplanation = "Unbekannter benutzername oder falsches passwort"
                If strFailCode.ToUpper = "0XC000006F" Then strReturnExplanation = "Nicht autorisierte anmeldestunde"
                If strFailCode.ToUpper = "0XC0000070" Then strReturnExplanation = "Workstation einschränkung"
                If strFailCode.ToUpper = "0XC0000071" Then strReturnExplanation = "Passwort abgelaufen"
                If strFailCode.ToUpper = "0XC0000072" Then strReturnExplanation = "Account deaktiviert"
                If strFailCode.ToUpper = "0XC00000DC" Then strReturnExplanation = "Der SAM server befand sich in einem falschen zustand, um die gewünschte operation auszuführen"
                If strFailCode.ToUpper = "0XC0000133" Then strReturnExplanation = "Uhren zwischen DC und anderem computer zu weit von der synchronisierung entfernt"
                If strFailCode.ToUpper = "0XC000015B" Then strReturnExplanation = "Dem benutzer wurde der angeforderte anmeldetyp auf diesem computer nicht erteilt"
                If strFailCode.ToUpper = "0XC000018B" Then strReturnExplanation = "Kein vertrauenswürdiges SAM konto"
                If strFailCode.ToUpper = "0XC000018C" Then strReturnExplanation = "Die vertrauensbeziehung zwischen der primären domäne und der vertrauenswürdigen domäne ist fehlgeschlagen"
                If strFailCode.ToUpper = "0XC000018D" Then strReturnExplanation = "Die vertrauensbeziehung zwischen der primären domäne und der vertrauenswürdigen domäne ist fehlgeschlagen"
                If strFailCode.ToUpper = "0XC0000192" Then strReturnExplanation = "Es wurde versucht, sich anzumelden, aber der netlogon-dienst wurde nicht gestartet"
                If strFailCode.ToUpper = "0XC0000193" Then strReturnExplanation = "Konto abgelaufen"
                If strFailCode.ToUpper = "0XC0000224" Then strReturnExplanation = "Der benutzer muss das kennwort bei der nächsten anmeldung ändern"
                If strFailCode.ToUpper = "0XC0000234" Then strReturnExplanation = "Benutzer ist derzeit gesperrt"
                If strFailCode.ToUpper = "0XC0000413" Then strReturnExplanation = "Das angegebene konto darf sich nicht beim computer authentifizieren"
            Else
                If strFailCode.ToUpper = "0XC000005E" Then strReturnExplanation = "There are currently no logon servers available to service the logon request"
                If strFailCode.ToUpper = "0XC0000064" Then strReturnExplanation = "User name does not exist"
                If strFailCode.ToUpper = "0XC000006A" Then strReturnExplanation = "Incorrect password"
                If strFailCode.ToUpper = "0XC000006D" Then strReturnExplanation = "Unknown user name or bad password"
                If strFailCode.ToUpper = "0XC000006E" Then strReturnExplanation = "Unknown user name or bad password"
                If strFailCode.ToUpper = "0XC000006F" Then strReturnExplanation = "Unauthorized logon hour"
                If strFailCode.ToUpper = "0XC0000070" Then strReturnExplanation = "Workstation restriction"
                If strFailCode.ToUpper = "0XC0000071" Then strReturnExplanation = "Password expired"
                If strFailCode.ToUpper = "0XC0000072" Then strReturnExplanation = "Account disabled"
                If strFailCode.ToUpper = "0XC00000DC" Then strReturnExplanation = "The SAM server was in the wrong state to perform the desired operation"
                If strFailCode.ToUpper = "0XC0000133" Then strReturnExplanation = "Clocks between DC and other computer too far out of sync"
                If strFailCode.ToUpper = "0XC000015B" Then strReturnExplanation = "The user has not been granted the requested logon type at this machine"
                If strFailCode.ToUpper = "0XC000018B" Then strReturnExplanation = "No trusted SAM account"
                If strFailCode.ToUpper = "0XC000018C" Then strReturnExplanation = "Trust relationship between the primary domain and the trusted domain failed"
                If strFailCode.ToUpper = "0XC000018D" Then strReturnExplanation = "Trust relationship between the primary domain and the trusted domain failed"
                If strFailCode.ToUpper = "0XC0000192" Then strReturnExplanation = "An attempt was made to logon but the netlogon service was not started"
                If strFailCode.ToUpper = "0XC0000193" Then strReturnExplanation = "Account expired"
                If strFailCode.ToUpper = "0XC0000224" Then strReturnExplanation = "User is required to change password at next logon"
                If strFailCode.ToUpper = "0XC0000234" Then strReturnExplanation = "User is currently locked out"
                If strFailCode.ToUpper = "0XC0000413" Then strReturnExplanation = "The specified account is not allowed to authenticate to the machine"
            End If
        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
        Return strReturnExplanation
    End Function

    Public Sub SelfExcept()
        ' Sends two separate requests through the host: a "selfexcept" entry with today's date as
        ' MM/dd/yyyy, then a "send_ticket" entry whose text has pipe-separated parts ending in
        ' "|2". This catch logs through Globals.LogMessage rather than Logevent.
        Try
            Dim SelfExceptDate As New NameValueCollection
            Dim ExceptDate As String = Date.Now.ToString("MM/dd/yyyy")
            SelfExceptDate.Add("selfexcept", ExceptDate)
            lt4Host.IGatherProcessSendData(SelfExceptDate, 1099)

            Dim ComputerName As String = Environment.MachineName.ToString
            Dim PrefixName As String = "\\"

            ' The machine name is joined to "\\" and upper-cased inside the ticket text. The
            ' Nothing check leaves only "\\" if no name is returned.
            If Not (ComputerName Is Nothing) Then PrefixName = ("\\" & ComputerName)
            Dim NVC As New NameValueCollection
            NVC.Add("send_ticket", "Logon Monitoring has been disabled.|An excessive amount of failed logon events has been detected on computer: " & PrefixName.ToUpper & " (ID:" & Me.ComputerId & ").  This computer has been removed from the Enable User Logon Reporting policy and will no longer report its logon information.  Use the computer screen to remove this exception. We recommend you investigate the cause of the excessive number of failed logon events and update or remove the source.|2")
            lt4Host.IGatherProcessSendData(NVC, 1099)
            NVC = Nothing
            SelfExceptDate = Nothing
        Catch ex As Exception
            Globals.LogMessage([MethodBase].GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    Private Function ConvertToASCIIUsingRegex(inputValue As String) As String
        ' Removes every character above U+007F; ASCII text passes through unchanged.
        Return Regex.Replace(inputValue, "[^\u0000-\u007F]", String.Empty)
    End Function

    Private Function ReplaceHexadecimalSymbols(txt As String) As String
        Dim ReturnString As String = Nothing
        ' The class covers C0 control characters except tab, LF and CR, plus '&'. The static
        ' Regex.Replace caches the compiled pattern. On failure Nothing is returned, and
        ' XElement.Parse or LoadXml then throws in the caller.
        Try
            Dim r As String = "[\x00-\x08\x0B\x0C\x0E-\x1F\x26]"
            ReturnString = Regex.Replace(txt, r, "", RegexOptions.Compiled).ToString()
        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
        Return ReturnString
    End Function

    Public Sub UndoLogonWatcher()
        ' Deleting the stored time makes the next InitializeLogonWatch see no usable time, so it
        ' reseeds and skips one scan. DeleteValue's False means a missing value is not an error. A
        ' missing key leaves UndoKey as Nothing, and the resulting exception is caught and logged.
        Try
            Dim strSQL As String = "Software\LabTech\Plugins\ThirdWall\store"
            Dim strIndex As String = "LogonMonitorLastInspect"
            Using UndoKey As RegistryKey = Registry.LocalMachine.OpenSubKey(strSQL, True)
                UndoKey.DeleteValue(strIndex, False)
            End Using
        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    Private disposedValue As Boolean
    'This code added to correctly implement the disposable pattern.
    Protected Overridable Overloads Sub Dispose(disposing As Boolean)
        ' Only the reference to the host is dropped; the host object itself is not disposed here.
        If Not Me.disposedValue Then
            If Me.lt4Host IsNot Nothing Then
                lt4Host = Nothing
            End If
        End If
        ' Set even on repeat calls, so later Dispose calls do nothing further.
        Me.disposedValue = True
    End Sub

    'This code added by Visual Basic to correctly implement the disposable pattern.
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code. Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        ' Dispose(True) has already released the host reference before this call.
        GC.SuppressFinalize(Me)
    End Sub

End Class

' Turns raw logon, logoff, lock and unlock events from plugin_tw_loginvalues into session rows in
' plugin_tw_loginreport, then rebuilds plugin_tw_dailylogonreport from a view.
' UpdateLoginReportTable is the entry point. It stores the host, seeds three per-user dictionaries
' (last action, current login id, lock counter) from TW_GetReportLastAction, and reads events in
' date order from the last row stamped '_done'. It then walks those events one by one, and each
' row's fate depends on the user's last accepted action. Rows are written through
' WriteToAuditTable with ids from LockIdAppend and dates normalised by Make24Hour, and at the end
' the last accepted row is stamped '_done' so the next run resumes there. BuildDailyAuditTable,
' WriteToAuditTable and the seeding step use the host that UpdateLoginReportTable sets, so that
' method must run first on an object.
Imports LabTech.Extensibility
Imports LabTech.Interfaces
Imports LabTech.IO
Imports System.Management
Imports LabTech.Diagnostic
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Drawing.Imaging
Imports System.Web.Script.Serialization
Imports System.ComponentModel

Namespace TWOvernightProcess
    ''' <summary>
    ''' One object holds all per-run state: the fetched events, the distinct users derived from them
    ''' and three dictionaries keyed by ComputerID, Domain and UserName joined with no separator, so
    ''' every read and write must build the key by that exact concatenation.
    ''' </summary>
    Public Class ReportProc
        Implements IDisposable

        ''' <summary>
        ''' Backs Instance; being an instance field, each ReportProc object keeps its own lazily
        ''' created ReportProc.
        ''' </summary>
        Private _instance As ReportProc
        Private ReadOnly _lock As New Object
        Protected Property IsSingleInstance As Boolean = True
        ''' <summary>
        ''' Creates the ReportProc on first read under _lock, so concurrent readers of the same
        ''' object receive one shared object.
        ''' </summary>
        Public ReadOnly Property Instance As ReportProc
            Get
                SyncLock _lock
                    If _instance Is Nothing Then _instance = New ReportProc
                    Return _instance
                End SyncLock
            End Get
        End Property
        ''' <summary>
        ''' Set at the start of UpdateLoginReportTable and cleared by Dispose; every SQL call in the
        ''' class goes through it.
        ''' </summary>
        Private objHost As IControlCenter
        Private DBAccess As IDatabaseAccess

        ''' <summary>
        ''' Its first table is both the loop source and the table the LINQ lookups search for
        ''' earlier Logon and Locked times.
        ''' </summary>
        Private RawDataDS As New DataSet
        Private ReportDataLastActionDS As New DataSet
        Private ReportDataLogonIdDS As New DataSet
        Private ReportDataLockIdDS As New DataSet
        Private dsView As New DataView
        ''' <summary>
        ''' Distinct ComputerID, Domain and UserName triples from the fetched events, used to close
        ''' every open session on a computer when an Unexpected event appears.
        ''' </summary>
        Private UniqueUserIdDT As DataTable

        ''' <summary>
        ''' Last accepted event type per user key; a user with no entry gets only a Logon accepted.
        ''' </summary>
        Private ListLastAction As New Dictionary(Of String, String)
        ''' <summary>
        ''' Current login id per user key, which is the LockId a later Logoff of that user is
        ''' written under.
        ''' </summary>
        Private ListLoginId As New Dictionary(Of String, String)
        ''' <summary>
        ''' Per-user lock counter used as LockId for Locked and Unlocked rows; inside the loop it is
        ''' only ever kept or raised by one.
        ''' </summary>
        Private ListLockId As New Dictionary(Of String, Integer)

        Private ListRemoveTable As New List(Of String())

        Private FinalInsertString As String = String.Empty

        ''' <summary>
        ''' The clock ticks are reduced modulo Int32.MaxValue so the seed fits an Integer; objects
        ''' created within the same tick produce the same id suffixes.
        ''' </summary>
        Private rand As New Random((System.DateTime.Now.Ticks Mod Int32.MaxValue))

        ''' <summary>
        ''' Turns on verbose logging of each step; it is reset to False after each accepted row and
        ''' after a discarded entry.
        ''' </summary>
        Private LogThisLine As Boolean = False

        ''' <summary>
        ''' Rows are handled strictly in EventDate order because each decision reads the state the
        ''' user's earlier rows left behind; changing the order changes which rows are written.
        ''' </summary>
        Public Sub UpdateLoginReportTable(ltHost As IControlCenter)
            Globals.Logevent("==Starting UpdateLoginReportTable==")

            Try
                Me.objHost = ltHost

                ' Finds the newest raw event already stamped '_done' by an earlier run; its date
                ' is where this run resumes.
                Dim GetLatestEventDate As String = "SELECT EventDate FROM plugin_tw_loginvalues WHERE LockId = '_done' ORDER BY EventDate DESC LIMIT 1;"
                Dim StrEventDate As String = objHost.GetSQL(GetLatestEventDate)

                Dim RawGetQuery As String = "SELECT ComputerID, UPPER(`Domain`) AS Domain, UPPER(UserName) AS UserName, EventType, EventDate, AddInfo, LoginID, LockId FROM plugin_tw_loginvalues WHERE EventType != 'Failed Logon'"
                ' An empty result or -9999 from GetSQL is treated as no stamp, so every event that
                ' is not a failed logon is read.
                If String.IsNullOrEmpty(StrEventDate) OrElse StrEventDate = "-9999" Then
                    RawGetQuery += " ORDER BY EventDate;"
                Else
                    ' The comparison is >=, so the stamped row itself, and any row sharing its
                    ' date, is read and processed again.
                    RawGetQuery += " AND EventDate >= '" & EscapeSql(Make24Hour(StrEventDate)) & "' ORDER BY EventDate;"
                End If

                ' Must run before the loop: it fills the three dictionaries from the report table
                ' so a user's first event here continues from where the last run left that user.
                GetStoreLastReportIdAndAction()

                Globals.Logevent("RawGetQuery: " & RawGetQuery)

                RawDataDS.EnforceConstraints = True
                ' The whole event range is loaded into memory at once; the loop and all
                ' earlier-event lookups read this one table.
                RawDataDS = objHost.GetDataSet(RawGetQuery)

                dsView = RawDataDS.Tables(0).DefaultView
                ' ToTable with distinct set to True keeps one row per ComputerID, Domain and
                ' UserName combination.
                UniqueUserIdDT = dsView.ToTable(True, "ComputerID", "Domain", "UserName")

                Dim ct As String = RawDataDS.Tables(0).Rows.Count.ToString
                Dim i As Integer = 0

                ' Holds the key fields of the last row that reached the end of the loop body; rows
                ' left early by Continue For never set it.
                Dim LastStampArr As String() = Nothing

                For Each RawRow As DataRow In RawDataDS.Tables(0).Rows
                    i += 1

                    ' Every 10000 rows the property BriteRenUpdateReportRestart is checked. An exact
                    ' value of "False" ends the run with no stamp and no daily rebuild, so the
                    ' next run starts again from the old stamp.
                    If i Mod 10000 = 0 Then
                        Globals.Logevent("Count: " & i.ToString)
                        ' Every 50000 rows an empty line is logged as a separator.
                        If i Mod 50000 = 0 Then
                            Globals.Logevent("")
                        End If

                        ' The property is read fresh from the properties table at each check, so
                        ' it can be changed while a run is in progress.
                        Dim SqlIfRunOnRestart As String = "SELECT VALUE AS RunUpdateOnRestart FROM properties WHERE NAME = 'BriteRenUpdateReportRestart';"
                        Dim StrIfRunOnRestart As String = objHost.GetSQL(SqlIfRunOnRestart)

                        If StrIfRunOnRestart = "False" Then
                            Globals.Logevent("==UpdateLoginReportTable terminated==")
                            Globals.Logevent("==Last Count==" & i.ToString)
                            Exit Sub
                        End If
                    End If

                    ' Columns are read by position in the SELECT order above; Convert.ToString
                    ' turns DBNull into an empty string.
                    Dim StrComputerId As String = Convert.ToString(RawRow(0))
                    Dim StrDomain As String = Convert.ToString(RawRow(1))
                    Dim StrUser As String = Convert.ToString(RawRow(2))
                    Dim StrType As String = Convert.ToString(RawRow(3))
                    Dim StrDate As String = Convert.ToString(RawRow(4))
                    Dim StrAdditional As String = Convert.ToString(RawRow(5))
                    Dim StrLoginId As String = Convert.ToString(RawRow(6))
                    Dim StrLockId As String = Convert.ToString(RawRow(7))

                    ' From here StrDate is in yyyy-MM-dd HH:mm:ss form, or empty if the raw text
                    ' did not parse, and an empty date makes every write for this row a no-op in
                    ' WriteToAuditTable.
                    StrDate = Make24Hour(StrDate)

                    If LogThisLine = True Then
                        Globals.Logevent("Current action: " + StrType.ToString() + " at " + StrDate.ToString())
                    End If

                    Dim LastActionVal As String = String.Empty
                    ' Missing keys leave the defaults: an empty last action, an empty login id and
                    ' a lock counter of 0.
                    If ListLastAction.ContainsKey(StrComputerId & StrDomain & StrUser) Then
                        LastActionVal = ListLastAction(StrComputerId & StrDomain & StrUser)
                    End If

                    Dim LastLoginIdVal As String = String.Empty
                    If ListLoginId.ContainsKey(StrComputerId & StrDomain & StrUser) Then
                        LastLoginIdVal = ListLoginId(StrComputerId & StrDomain & StrUser)
                    End If

                    Dim LastLockIdVal As Integer = 0
                    If ListLockId.ContainsKey(StrComputerId & StrDomain & StrUser) Then
                        LastLockIdVal = ListLockId(StrComputerId & StrDomain & StrUser)
                    End If

                    '==ADD LOGOFFS FOR LOGINS WITHOUT LOGOFFS==
                    If StrType.Length > 9 AndAlso StrType.Substring(0, 10) = "Unexpected" Then

                        ' An event type starting with Unexpected closes sessions: for each
                        ' distinct user seen on this computer, a Logoff is written at this event's
                        ' date under that user's current login id. The length test before
                        ' Substring keeps the ten-character prefix check from throwing on short
                        ' types.
                        For Each row_uniqueid As DataRow In UniqueUserIdDT.Rows
                            Dim UidComputerId As String = row_uniqueid("ComputerID").ToString

                            If UidComputerId = StrComputerId Then
                                Dim UidDomain As String = row_uniqueid("Domain").ToString
                                Dim UidUser As String = row_uniqueid("UserName").ToString
                                Dim StrQueryTypeCond As String = "Logon"

                                If Not String.IsNullOrEmpty(UidComputerId) Then

                                    Dim LastLogDateSql As String = String.Empty

                                    Try
                                        ' Searches all fetched events, across every computer, for
                                        ' an earlier Logon by this domain and user; when nothing
                                        ' matches or the comparison fails, the catch moves on to
                                        ' the next user without writing anything.
                                        LastLogDateSql = (From row In RawDataDS.Tables(0) Where row("Domain").ToString = UidDomain _
                                                          And row("UserName").ToString = UidUser And row("EventType").ToString = StrQueryTypeCond _
                                                          And row("EventDate") < StrDate Select row("EventDate")).Max().ToString()

                                    Catch ex As Exception
                                        Continue For
                                    End Try

                                    ' Each user starts from their own stored login id and lock counter, or none.
                                    LastLoginIdVal = String.Empty
                                    LastLockIdVal = 0
                                    If ListLoginId.ContainsKey(UidComputerId & UidDomain & UidUser) Then
                                        LastLoginIdVal = ListLoginId(UidComputerId & UidDomain & UidUser)
                                    End If

                                    If ListLockId.ContainsKey(UidComputerId & UidDomain & UidUser) Then
                                        LastLockIdVal = ListLockId(UidComputerId & UidDomain & UidUser)
                                    End If

                                    ' A user with no stored login id gets no Logoff, since there
                                    ' is no session to close.
                                    If Not String.IsNullOrEmpty(LastLoginIdVal) AndAlso Not String.IsNullOrEmpty(CStr(LastLockIdVal)) Then

                                        ' Both LoginID and LockId are the stored login id, which
                                        ' marks the close of that login session.
                                        WriteToAuditTable(LastLoginIdVal, LastLoginIdVal, UidComputerId, UidDomain, UidUser, "Logoff", StrDate, "Successful Logout")

                                        ' The counter moves on so the user's next Locked or
                                        ' Unlocked row starts a new LockId.
                                        LastLockIdVal += 1
                                        UpdateDictionary("ListLockId", UidComputerId & UidDomain & UidUser, LastLockIdVal)

                                        Dim LastAction As String = String.Empty
                                        If ListLastAction.ContainsKey(UidComputerId & UidDomain & UidUser) Then
                                            LastAction = (ListLastAction(UidComputerId & UidDomain & UidUser))
                                        End If

                                        ' Last action becomes Logoff only for users who already
                                        ' had one; a user without a last action stays that way and
                                        ' must log on again.
                                        If Not String.IsNullOrEmpty(LastAction) Then
                                            UpdateDictionary("ListLastAction", UidComputerId & UidDomain & UidUser, "Logoff")
                                        End If

                                    End If

                                End If

                            End If

                        Next

                        ' The Unexpected row itself is never written and sets neither the user's
                        ' last action nor the stamp.
                        Continue For

                    End If
                    '==END==

                    If Not StrUser.Length > 4 OrElse Not StrUser.Substring(0, 5).ToUpper() = "UMFD-" Then
                        ' Together with the UMFD- test just before it, these nested tests drop
                        ' service and system sessions: user names starting UMFD-, DWM-,
                        ' LOCALSERVICE, LOCAL SERVICE, NETWORKSERVICE or NETWORK SERVICE, and
                        ' domains starting NTAUTHORITY or NT AUTHORITY. Each length test runs
                        ' first so Substring never reads past the end, and a dropped row changes
                        ' no state.
                        If Not StrUser.Length > 3 OrElse Not StrUser.Substring(0, 4).ToUpper() = "DWM-" Then
                            If Not StrUser.Length > 11 OrElse Not StrUser.Substring(0, 12).ToUpper() = "LOCALSERVICE" Then
                                If Not StrUser.Length > 12 OrElse Not StrUser.Substring(0, 13).ToUpper() = "LOCAL SERVICE" Then
                                    If Not StrUser.Length > 13 OrElse Not StrUser.Substring(0, 14).ToUpper() = "NETWORKSERVICE" Then
                                        If Not StrUser.Length > 14 OrElse Not StrUser.Substring(0, 15).ToUpper() = "NETWORK SERVICE" Then
                                            If Not StrDomain.Length > 10 OrElse Not StrDomain.Substring(0, 11).ToUpper() = "NTAUTHORITY" Then
                                                If Not StrDomain.Length > 11 OrElse Not StrDomain.Substring(0, 12).ToUpper() = "NT AUTHORITY" Then
                                                    ' With a known last action, the pair of last action
                                                    ' and this row's type decides whether the row is
                                                    ' dropped, written plainly, or written through one
                                                    ' of the two repair modes further down.
                                                    If Not String.IsNullOrEmpty(LastActionVal) Then

                                                        If LogThisLine = True Then
                                                            Globals.Logevent(StrUser & " last " & LastActionVal.ToString())
                                                        End If

                                                        '==CHANGE THE LOCKID==
                                                        Dim LockIdRemoveIncrement As String = String.Empty

                                                        ' Worked cases: after Logon, a Logon or Unlocked is
                                                        ' dropped; after Logoff, only a Logon goes on; after
                                                        ' Locked, a Logon triggers RemoveLastLock; after
                                                        ' Unlocked, a Logon triggers AddNewLogoff. Any other
                                                        ' last action drops the row. A dropped row leaves
                                                        ' the last action unchanged, so the next row is
                                                        ' judged against the same state.
                                                        Select Case LastActionVal
                                                            Case "Logon"
                                                                If StrType = "Logon" Then 'Should be "Log-Off"
                                                                    Continue For
                                                                End If

                                                                If StrType = "Unlocked" Then 'Don't Increment
                                                                    Continue For
                                                                End If

                                                            Case "Logoff"
                                                                If StrType = "Logoff" Then
                                                                    Continue For
                                                                ElseIf StrType = "Locked" Then
                                                                    Continue For
                                                                ElseIf StrType = "Unlocked" Then
                                                                    Continue For
                                                                End If

                                                            Case "Locked"
                                                                If StrType = "Locked" Then
                                                                    Continue For
                                                                End If

                                                                ' A Logon straight after Locked means the session
                                                                ' ended while locked, so the stored Locked row is
                                                                ' replaced by a Logoff at the lock time.
                                                                If StrType = "Logon" Then
                                                                    'Do Increment
                                                                    LockIdRemoveIncrement = "RemoveLastLock"
                                                                End If

                                                            Case "Unlocked"
                                                                If StrType = "Unlocked" Then
                                                                    Continue For
                                                                End If

                                                                ' A Logon after Unlocked with no Logoff in between
                                                                ' gets a synthetic Logoff placed just after the
                                                                ' user's last lock.
                                                                If StrType = "Logon" Then
                                                                    LockIdRemoveIncrement = "AddNewLogoff"
                                                                End If

                                                            Case Else
                                                                Continue For
                                                        End Select
                                                        '==END==

                                                        '==ASSIGN NEW/OLD LOCKID==
                                                        Dim CurrentAppendId As String = String.Empty

                                                        ' Chooses the LockId written with this row.
                                                        Select Case StrType
                                                            Case "Logon"
                                                                ' A new login id is the raw LoginID plus four random
                                                                ' characters, so two logons sharing a raw LoginID
                                                                ' get different ids unless the random suffixes
                                                                ' happen to match.
                                                                CurrentAppendId = (StrLoginId & LockIdAppend(4))
                                                            Case "Logoff"
                                                                ' A Logoff with no open login id cannot be tied to a
                                                                ' session and is dropped.
                                                                If String.IsNullOrEmpty(LastLoginIdVal) Then
                                                                    Continue For
                                                                End If
                                                                CurrentAppendId = LastLoginIdVal.ToString()
                                                                ' LockIdRemoveIncrement is set only for Logon rows,
                                                                ' so a Logoff after Locked or Unlocked always
                                                                ' advances the counter, while a Logoff after Logon
                                                                ' leaves it alone. Example: counter 2, last action
                                                                ' Locked, then a Logoff arrives and the counter
                                                                ' becomes 3.
                                                                If Not LastActionVal = "Logon" Then
                                                                    If String.IsNullOrEmpty(LockIdRemoveIncrement) Then
                                                                        LastLockIdVal += 1
                                                                    End If
                                                                    UpdateDictionary("ListLockId", StrComputerId & StrDomain & StrUser, LastLockIdVal)
                                                                End If
                                                            Case "Locked"
                                                                ' A Locked row takes the current counter as its
                                                                ' LockId without advancing it.
                                                                CurrentAppendId = LastLockIdVal
                                                            Case "Unlocked"
                                                                ' Unlocked advances the counter first and uses the
                                                                ' new value. Example: with counter 3, a Locked row
                                                                ' is written with LockId 3, then Unlocked moves the
                                                                ' counter to 4 and is written with LockId 4.
                                                                If String.IsNullOrEmpty(LockIdRemoveIncrement) Then
                                                                    LastLockIdVal += 1
                                                                End If
                                                                UpdateDictionary("ListLockId", StrComputerId & StrDomain & StrUser, LastLockIdVal)
                                                                CurrentAppendId = LastLockIdVal
                                                            Case Else
                                                                Continue For
                                                        End Select
                                                        '==END==

                                                        If String.IsNullOrEmpty(LockIdRemoveIncrement) Then
                                                            ' In the repair modes this plain write is skipped
                                                            ' because those branches write their own rows.
                                                            WriteToAuditTable(StrLoginId, CurrentAppendId, StrComputerId, StrDomain, StrUser, StrType, StrDate, StrAdditional)
                                                        End If

                                                        If Not String.IsNullOrEmpty(LockIdRemoveIncrement) Then

                                                            If LockIdRemoveIncrement = "RemoveLastLock" Then

                                                                Dim LastLockDate As String = String.Empty

                                                                Try

                                                                    ' Finds the latest Locked event of this domain and
                                                                    ' user before this Logon, across all fetched events;
                                                                    ' if none is found, the throw lands in the catch
                                                                    ' below, which drops the row with no write and no
                                                                    ' state change.
                                                                    LastLockDate = (From row In RawDataDS.Tables(0) Where row("Domain").ToString = StrDomain _
                                                                                    And row("UserName").ToString = StrUser And row("EventType").ToString = "Locked" _
                                                                                    And row("EventDate") < StrDate Select row("EventDate")).Max().ToString()

                                                                    ' The lock time goes through Make24Hour so it
                                                                    ' matches the EventDate form in which
                                                                    ' WriteToAuditTable stored that Locked row.
                                                                    Dim DeleteLastInsertedLock As String = String.Format("DELETE FROM plugin_tw_loginreport WHERE ComputerID = '{0}' AND Domain = '{1}' AND UserName = '{2}' AND EventType = 'Locked' AND EventDate = '{3}';", EscapeSql(StrComputerId), EscapeSql(StrDomain), EscapeSql(StrUser), EscapeSql(Make24Hour(LastLockDate)))

                                                                    If LogThisLine = True Then
                                                                        Globals.Logevent(DeleteLastInsertedLock)
                                                                    End If

                                                                    objHost.SetSQL(DeleteLastInsertedLock)

                                                                    If StrType = "Logon" Then
                                                                        ' The old session is closed at the moment of the
                                                                        ' lock under the previous login id, then the new
                                                                        ' Logon is written with its fresh id.
                                                                        WriteToAuditTable(LastLoginIdVal, LastLoginIdVal, StrComputerId, StrDomain, StrUser, "Logoff", Make24Hour(LastLockDate).ToString(), "Successful Logout")
                                                                        WriteToAuditTable(StrLoginId, CurrentAppendId, StrComputerId, StrDomain, StrUser, StrType, StrDate, StrAdditional)
                                                                    ElseIf StrType = "Logoff" Then
                                                                        WriteToAuditTable(LastLoginIdVal, LastLoginIdVal, StrComputerId, StrDomain, StrUser, StrType, StrDate, StrAdditional)
                                                                    End If

                                                                Catch ex As Exception
                                                                    Continue For
                                                                End Try

                                                            ElseIf LockIdRemoveIncrement = "AddNewLogoff" Then
                                                                ' GotDate is set only when the lock lookup throws;
                                                                ' in that case the Logon itself is not written and
                                                                ' the row is dropped.
                                                                Dim LastLogoffDate As String = String.Empty
                                                                Dim GotDate As Boolean = False

                                                                Try

                                                                    LastLogoffDate = (From row In RawDataDS.Tables(0) Where row("Domain").ToString = StrDomain _
                                                                                      And row("UserName").ToString = StrUser And row("EventType").ToString = "Locked" _
                                                                                      And row("EventDate") < StrDate Select row("EventDate")).Max().ToString()

                                                                    ' The Logoff falls one second after the latest
                                                                    ' earlier Locked event under the previous login id;
                                                                    ' for example, a lock at 13:05:09 gives a Logoff at
                                                                    ' 13:05:10.
                                                                    WriteToAuditTable(LastLoginIdVal, LastLoginIdVal, StrComputerId, StrDomain, StrUser, "Logoff", Make24Hour(LastLogoffDate, True).ToString(), "Successful Logout")

                                                                Catch ex As Exception
                                                                    GotDate = True
                                                                End Try

                                                                If GotDate Then
                                                                    Continue For
                                                                End If

                                                                WriteToAuditTable(StrLoginId, CurrentAppendId, StrComputerId, StrDomain, StrUser, StrType, StrDate, StrAdditional)
                                                            End If

                                                            ' Both repair modes end the previous session, so the
                                                            ' counter advances once more, even if a write inside
                                                            ' them was skipped.
                                                            LastLockIdVal += 1
                                                            UpdateDictionary("ListLockId", StrComputerId & StrDomain & StrUser, LastLockIdVal)

                                                        End If

                                                        ' The new login id is kept once its Logon is written, so a dropped
                                                        ' Logon leaves the session before it open under its own id.
                                                        If StrType = "Logon" Then UpdateDictionary("ListLoginId", StrComputerId & StrDomain & StrUser, CurrentAppendId)

                                                    Else
                                                        If LogThisLine = True Then
                                                            Globals.Logevent("User " & StrUser & " had no last action")
                                                        End If

                                                        ' With no last action, only a Logon starts tracking;
                                                        ' it gets a new id, and that id becomes the user's
                                                        ' login id.
                                                        If StrType = "Logon" Then 'Should be "Log-Off"

                                                            If LogThisLine = True Then
                                                                Globals.Logevent("Assigning Logon as last action to User " & StrUser)
                                                            End If

                                                            Dim StrLogin As String = StrLoginId & LockIdAppend(4)

                                                            WriteToAuditTable(StrLoginId, StrLogin, StrComputerId, StrDomain, StrUser, StrType, StrDate, StrAdditional)

                                                            UpdateDictionary("ListLoginId", StrComputerId & StrDomain & StrUser, StrLogin)
                                                        Else
                                                            If LogThisLine = True Then
                                                                Globals.Logevent("Entry discarded for User " & StrUser)
                                                                LogThisLine = False
                                                            End If

                                                            ' Any other first event for the user is discarded
                                                            ' without setting a last action, so tracking waits
                                                            ' for a Logon.
                                                            Continue For
                                                        End If

                                                    End If

                                                    If Not String.IsNullOrEmpty(StrType) Then
                                                        ' Each row that reaches this point becomes the
                                                        ' user's last action, which drives the transition
                                                        ' checks for that user's next row.
                                                        UpdateDictionary("ListLastAction", StrComputerId & StrDomain & StrUser, StrType)
                                                    End If

                                                    If LogThisLine = True Then
                                                        Globals.Logevent("NEXT" & vbCrLf)
                                                    End If
                                                    LogThisLine = False
                                                    ' Only rows that got this far are recorded, and the
                                                    ' rows arrive in date order, so the stamp marks the
                                                    ' newest accepted event.
                                                    LastStampArr = {StrComputerId, StrDomain, StrUser, StrType, StrDate}
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                Next

                Globals.Logevent("==UpdateLoginReportTable processed " & ct & " records==")

                Dim StampSQL As String = String.Empty
                ' When no row was accepted, no stamp is written and the next run starts again from
                ' the older stamp.
                If Not LastStampArr Is Nothing Then
                    ' Marks the raw row that matches every key field of the last accepted event;
                    ' its EventDate becomes the start point of the next run's query.
                    StampSQL = "UPDATE plugin_tw_loginvalues SET LockId = '_done' WHERE ComputerId = '" & EscapeSql(LastStampArr(0).ToString) & "' AND Domain = '" & EscapeSql(LastStampArr(1)) & "' AND UserName = '" & EscapeSql(LastStampArr(2)) & "' AND EventType = '" & EscapeSql(LastStampArr(3)) & "' AND EventDate = '" & EscapeSql(LastStampArr(4)) & "';"
                    Globals.Logevent("StampSQL: " & StampSQL.ToString)

                    objHost.SetSQL(StampSQL)
                End If

                ' The daily table is rebuilt only when the loop finishes; a stop through the
                ' restart property or an exception skips it.
                BuildDailyAuditTable()
                Globals.Logevent("==UpdateLoginReportTable Completed==")

            Catch ex As Exception
                Globals.Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception! " + ex.GetBaseException().ToString() + "- " + ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Drops and recreates plugin_tw_dailylogonreport as a snapshot of the view
        ''' v_tw_createdailylogonreport at call time. It relies on objHost, which
        ''' UpdateLoginReportTable sets.
        ''' </summary>
        Public Sub BuildDailyAuditTable()
            Try
                Dim DropSql As String = "DROP TABLE IF EXISTS plugin_tw_dailylogonreport;"
                Dim CreateSql As String = "CREATE TABLE plugin_tw_dailylogonreport AS SELECT Domain, UserName, EventType, LogonTime, LogOffTime, Duration, IpAddress, AddInfo, Outcome, ComputerID, `Name`, ClientID, `NULL` FROM v_tw_createdailylogonreport;"

                Globals.Logevent("Building daily table.")

                objHost.SetSQL(DropSql)
                ' Between the drop and the create the table does not exist; if the create fails,
                ' the table stays missing until a later successful run and the error is only
                ' logged.
                objHost.SetSQL(CreateSql)

            Catch ex As Exception
                Globals.Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception! " + ex.GetBaseException().ToString() + "- " + ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Converts US-style 12-hour date text into the yyyy-MM-dd HH:mm:ss form used in SQL; for
        ''' example, a time of 1:05:09 PM becomes 13:05:09, with the date reordered year first.
        ''' Input in any other layout yields an empty string rather than the input.
        ''' </summary>
        Public Function Make24Hour(strDate As String, Optional AddOneSec As Boolean = False) As String
            Dim strResult As String = String.Empty

            Try
                ' Every character outside the ASCII range is deleted first, because TryParseExact
                ' has to match the pattern character for character.
                strDate = Regex.Replace(strDate, "[^\u0000-\u007F]", "")

                Dim result As Date
                ' The pattern accepts a one- or two-digit month, day and hour, a four-digit year
                ' and an AM/PM designator, all read with the invariant culture whatever the
                ' machine's settings.
                If Date.TryParseExact(strDate, "M/d/yyyy h:mm:ss tt",
                                   CultureInfo.InvariantCulture, DateTimeStyles.None, result) Then
                    strResult = result.ToString("yyyy-MM-dd HH:mm:ss")
                    ' AddOneSec gives the time one second later and rolls over the minute, hour or
                    ' day when needed.
                    If AddOneSec Then
                        strResult = result.AddSeconds(1).ToString("yyyy-MM-dd HH:mm:ss")
                    End If
                End If

            Catch ex As Exception
                Globals.Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException().ToString() + "- " + ex.Message)
                ' Only a thrown exception returns the cleaned input; an ordinary parse failure
                ' leaves the empty result.
                strResult = strDate
            End Try

            Return strResult
        End Function

        ''' <summary>
        ''' Prepares a value for a single-quoted MySQL string literal by doubling backslashes and
        ''' single quotes, so a'b becomes a''b and a\b becomes a\\b; Nothing is returned as Nothing.
        ''' </summary>
        Private Shared Function EscapeSql(value As String) As String
            If value Is Nothing Then Return value
            Return value.Replace("\", "\\").Replace("'", "''")
        End Function

        ''' <summary>
        ''' Inserts one row into plugin_tw_loginreport with Outcome fixed to Success. INSERT IGNORE
        ''' makes MySQL skip a row that conflicts with a unique key, if the table has one, instead
        ''' of failing, which matters because each run reads the stamped row again.
        ''' </summary>
        Private Sub WriteToAuditTable(strLoginId As String, strLockId As String, strComputerId As String, strDomain As String, strUser As String, strType As String, strDate As String, strAdditional As String)
            Try
                ' If any field but AddInfo is empty, no row is written and nothing is reported. The
                ' caller's dictionaries are still updated.
                If String.IsNullOrEmpty(strLoginId) OrElse String.IsNullOrEmpty(strLockId) OrElse String.IsNullOrEmpty(strComputerId) OrElse String.IsNullOrEmpty(strDomain) OrElse String.IsNullOrEmpty(strUser) OrElse String.IsNullOrEmpty(strType) OrElse String.IsNullOrEmpty(strDate) Then Exit Sub

                ' Each text value goes through EscapeSql before it is spliced into the statement,
                ' since the values are concatenated rather than bound as parameters.
                Dim sqlInsertString As String = "INSERT IGNORE INTO plugin_tw_loginreport(LoginID, LockId, ComputerId, Domain, UserName, EventType, Outcome, EventDate, AddInfo) VALUES('" & EscapeSql(strLoginId) & "', '" & EscapeSql(strLockId) & "', '" & EscapeSql(strComputerId) & "', '" & EscapeSql(strDomain) & "', '" & EscapeSql(strUser) & "', '" & EscapeSql(strType) & "', '" & "Success" & "', '" & EscapeSql(strDate) & "', '" & EscapeSql(strAdditional) & "');"

                If LogThisLine = True Then
                    Globals.Logevent("InsertLine: " + sqlInsertString)
                End If

                ' Any failure here is logged and swallowed, so the caller carries on and updates
                ' its dictionaries as if the row had been written.
                objHost.SetSQL(sqlInsertString)

            Catch ex As Exception
                Globals.Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception! " + ex.GetBaseException().ToString() + "- " + ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Builds a random suffix of Len characters drawn from the letters and digits in
        ''' sourceChars, using the object's shared rand; it returns an empty string on error.
        ''' </summary>
        Private Function LockIdAppend(Len As Integer) As String
            Dim StrResult As String = String.Empty

            Try
                Dim sourceChars() As Char = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLOMNOPQRSTUVWXYZ0123456789".ToCharArray
                Dim ExploreChars As String = String.Empty

                For i As Integer = 0 To Len - 1
                    ExploreChars += sourceChars(rand.Next(sourceChars.Length - 1))
                Next

                ' With a False condition, IIf returns the string as built, keeping its mixed case.
                StrResult = IIf(False, ExploreChars.ToUpper, ExploreChars)

            Catch ex As Exception
                Globals.LogMessage(System.Reflection.MethodBase.GetCurrentMethod().ToString + " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
            End Try

            Return StrResult
        End Function

        ''' <summary>
        ''' Seeds the per-user state from the stored procedure TW_GetReportLastAction, called with
        ''' 0, 1 and 2 for last action, login id and lock counter, and each result's first three
        ''' columns are joined into the user key. A failure in one call is logged and abandons the
        ''' remaining calls, so the later dictionaries stay unseeded.
        ''' </summary>
        Private Sub GetStoreLastReportIdAndAction()
            Try
                ' Mode 0: the fourth column is the last action, and empty values are skipped.
                ReportDataLastActionDS = objHost.GetDataSet("CALL TW_GetReportLastAction(0);")

                For Each row As DataRow In ReportDataLastActionDS.Tables(0).Rows
                    Dim uid1 As String = Convert.ToString(row(0))
                    Dim uid2 As String = Convert.ToString(row(1))
                    Dim uid3 As String = Convert.ToString(row(2))
                    Dim act As String = Convert.ToString(row(3))
                    If Not String.IsNullOrEmpty(act) Then
                        UpdateDictionary("ListLastAction", uid1 & uid2 & uid3, act)
                    End If
                Next

                ' Mode 1: when the fourth column is Logon, the login id is taken from the sixth
                ' column; when it is Logoff, the literal text Logoff is stored instead; other
                ' types store nothing.
                ReportDataLogonIdDS = objHost.GetDataSet("CALL TW_GetReportLastAction(1);")

                For Each row As DataRow In ReportDataLogonIdDS.Tables(0).Rows
                    Dim uid1 As String = Convert.ToString(row(0))
                    Dim uid2 As String = Convert.ToString(row(1))
                    Dim uid3 As String = Convert.ToString(row(2))
                    Dim type As String = Convert.ToString(row(3))
                    Dim indate As String = Convert.ToString(row(4))
                    Dim eventdate As String = Convert.ToString(row(5))
                    Dim res As String = String.Empty

                    If type = "Logon" Then
                        res = eventdate
                    ElseIf type = "Logoff" Then
                        res = type
                    End If

                    If Not String.IsNullOrEmpty(res) Then
                        UpdateDictionary("ListLoginId", uid1 & uid2 & uid3, res)
                    End If

                Next

                ' Mode 2: the fifth column becomes the lock counter, and a non-numeric value is
                ' stored as 0 when the key is new.
                ReportDataLockIdDS = objHost.GetDataSet("CALL TW_GetReportLastAction(2);")

                For Each row As DataRow In ReportDataLockIdDS.Tables(0).Rows
                    Dim uid1 As String = Convert.ToString(row(0))
                    Dim uid2 As String = Convert.ToString(row(1))
                    Dim uid3 As String = Convert.ToString(row(2))
                    Dim act As String = Convert.ToString(row(3))
                    Dim res As String = Convert.ToString(row(4))

                    If Not String.IsNullOrEmpty(res) Then
                        UpdateDictionary("ListLockId", uid1 & uid2 & uid3, res)
                    End If

                Next

            Catch ex As Exception
                Globals.Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException().ToString() + "- " + ex.Message)
            End Try

        End Sub

        ''' <summary>
        ''' Sets or overwrites one entry in the dictionary named by DictionaryName; an unknown name
        ''' does nothing and an empty Value is ignored, so no state is ever cleared through this
        ''' method. The dictionaries are also not emptied between calls of UpdateLoginReportTable on
        ''' the same object.
        ''' </summary>
        Private Sub UpdateDictionary(ByVal DictionaryName As String, ByVal TargetUid As String, ByVal Value As String)
            If Not String.IsNullOrEmpty(Value) Then
                If LogThisLine = True Then
                    Globals.Logevent("Updating " & DictionaryName & " that user " & TargetUid & " has " & Value)
                End If

                Try
                    If DictionaryName = "ListLoginId" Then
                        If ListLoginId.ContainsKey(TargetUid) Then
                            ListLoginId(TargetUid) = Value
                        Else
                            ListLoginId.Add(TargetUid, Value)
                        End If
                    ElseIf DictionaryName = "ListLockId" Then
                        If ListLockId.ContainsKey(TargetUid) Then
                            ListLockId(TargetUid) = Value
                        Else
                            ' ListLockId holds Integers: a non-numeric value for a new key is
                            ' replaced with 0 before Add converts it, while overwriting an
                            ' existing key converts the string directly, and a failed conversion
                            ' is caught and logged.
                            If Not IsNumeric(Value) Then
                                Value = "0"
                            End If
                            ListLockId.Add(TargetUid, Value)
                        End If
                    ElseIf DictionaryName = "ListLastAction" Then
                        If ListLastAction.ContainsKey(TargetUid) Then
                            ListLastAction(TargetUid) = Value
                        Else
                            ListLastAction.Add(TargetUid, Value)
                        End If
                    End If

                Catch ex As Exception
                    Globals.Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException().ToString() + "- " + ex.Message)
                End Try
            End If
        End Sub

#Region "IDisposable Support"
        Private disposedValue As Boolean

        ''' <summary>
        ''' Only releases the host reference; the datasets and dictionaries stay in place. After
        ''' this, methods that use objHost fail and log until UpdateLoginReportTable sets the host
        ''' again.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue AndAlso Me.objHost IsNot Nothing Then
                objHost = Nothing
            End If
            Me.disposedValue = True
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class

End Namespace

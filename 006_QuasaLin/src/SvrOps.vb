Imports LabTech.Interfaces
Imports System.Linq
Imports System.Xml
Imports QuasaLin.TWMath
Imports System.IO
Imports System.IO.Compression
Imports Ionic.Zip

''' <summary>
''' Server-side operations that schedule and cancel timed exemptions for a location or a single
''' computer. They do this by creating, rescheduling or dropping one-shot MySQL events. The class
''' also exports stored passwords to an encrypted zip and regenerates a transfer key. Every method
''' except Rekey is Shared, and the ones that query work through the Shared host fields, so an
''' instance must have been constructed before they are called.
''' </summary>
Public Class SvrOps
    Implements IDisposable

    ''' <summary>
    ''' Shared host reference used for SetSQL, GetSQL and GetDataSet calls. The constructor assigns
    ''' it and Dispose sets it to Nothing. It is only set again when another instance is
    ''' constructed.
    ''' </summary>
    Private Shared ltHost As IControlCenter
    ''' <summary>
    ''' The same host object cast to IDatabaseAccess. Every ParameterizedQuery in this class runs
    ''' through it.
    ''' </summary>
    Private Shared DBAccess As IDatabaseAccess

    ''' <summary>
    ''' Set to True by the constructor once the host fields have been stored.
    ''' </summary>
    Protected Property IsSingleInstance As Boolean

    ''' <summary>
    ''' Lazily builds the single instance, passing whatever host is already in the Shared ltHost
    ''' field. It therefore reuses the host stored by any instance that was constructed earlier.
    ''' </summary>
    Friend Shared ReadOnly Property Instance As SvrOps
        Get
            ' The lock keeps two threads from both seeing Nothing and each creating an instance.
            SyncLock _lock
                If _instance Is Nothing Then
                    _instance = New SvrOps(ltHost)
                End If
                Return _instance
            End SyncLock
        End Get
    End Property
    Private Shared _instance As SvrOps
    Private Shared ReadOnly _lock As New Object()

    ''' <summary>
    ''' Constructing any instance overwrites the Shared host fields for every Shared method. If Host
    ''' does not implement IDatabaseAccess, CType throws after ltHost is already assigned. The
    ''' exception is logged, DBAccess keeps its previous value and IsSingleInstance stays False.
    ''' </summary>
    Friend Sub New(Host As IControlCenter)
        Try
            ltHost = Host
            DBAccess = CType(Host, IDatabaseAccess)
            IsSingleInstance = True
        Catch ex As Exception
            Globals.Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Params is comma-separated: policy id, timestamp, delay in minutes, value to restore, target
    ''' type. The method marks the policy's location column as *UNDO* now. It then creates an event
    ''' that, after the delay, deletes the exemption row, writes the value back and queues command
    ''' 22 for each matching computer in the location. Finally it records the exemption through
    ''' TW_SetTempExempts. In extended mode the event instead zeroes the column after 20 days and
    ''' nothing is recorded. The result is True only if every step ran without an exception.
    ''' </summary>
    Friend Shared Function AddLocTempExcept(LocationID As String, Params As String, Optional DoExtendedLocUndo As Boolean = False) As Boolean
        Dim Result As Boolean = False

        Try
            ' ParseParam is 1-based and returns an empty string for a missing field. Such a field
            ' fails the TryParse checks below, except CampValue (field 4), which is not validated.
            Dim PolicyID As String = ParseParam(Params.ToString, 1)
            Dim TimeRightNow As String = ParseParam(Params.ToString, 2)
            Dim DelayLength As String = ParseParam(Params.ToString, 3)
            Dim CampValue As String = ParseParam(Params.ToString, 4)
            Dim TargetTypeID As String = ParseParam(Params.ToString, 5)

            Dim LocIdinput As Integer = 0
            Dim PolicyIDinput As Integer = 0
            Dim TimeRightNowinput As DateTime = Nothing
            Dim DelayLengthinput As Integer = 0
            Dim TargetTypeIDinput As Integer = 0

            ' The parsed integers serve only as checks, and the SQL below uses the original
            ' strings. TryParse accepts surrounding whitespace, so " 12" passes but keeps its
            ' space when concatenated.
            If Not Integer.TryParse(LocationID, LocIdinput) Then
                Logevent("AddLocTempExcept got Bad LocationID input: " & LocationID.ToString)
                Return False
            End If
            If Not Integer.TryParse(PolicyID, PolicyIDinput) Then
                Logevent("AddLocTempExcept got Bad PolicyID input: " & PolicyID.ToString)
                Return False
            End If
            If Not DateTime.TryParse(TimeRightNow, TimeRightNowinput) Then
                Logevent("AddLocTempExcept got Bad TimeRightNow input: " & TimeRightNow.ToString)
                Return False
            End If
            If Not Integer.TryParse(DelayLength, DelayLengthinput) Then
                Logevent("AddLocTempExcept got Bad delayLength input: " & DelayLength.ToString)
                Return False
            End If
            If Not Integer.TryParse(TargetTypeID, TargetTypeIDinput) Then
                Logevent("AddLocTempExcept got Bad TargetTypeID input: " & TargetTypeID.ToString)
                Return False
            End If

            ' Looks up which location column belongs to this policy. The result is used both
            ' inside the XML value and as a column name spliced into the event's UPDATE.
            Dim LocSQL As String = "SELECT locationTableName FROM plugin_tw_policyindex WHERE TWId = @PolicyId;"
            Dim LocQ As ParameterizedQuery = New ParameterizedQuery() With {
                .Parameters = New List(Of IQueryParameter) From {
                    New QueryParameter("@PolicyId", PolicyID.ToString)
                },
                .Query = LocSQL
            }
            ' Scalar result of the lookup. It is logged and then reused by the marker write, the
            ' restore UPDATE and the extended-mode UPDATE.
            Dim strColumnName As String = DBAccess.ParameterizedScalarQuery(LocQ)
            Logevent("strColumnName: " & strColumnName.ToString)

            Dim TempEx As String = """<Table>" & vbNewLine & "    <field name=" & strColumnName.ToString & ">*UNDO*</field>" & vbNewLine & "</Table>"

            ' The *UNDO* marker is written immediately, before the event exists, so the location
            ' shows the pending state for the whole delay.
            Dim cvSQL As String = "CALL TW_SetLocationValues(@LocationValues, @LocationId);"
            Dim cvQ As ParameterizedQuery = New ParameterizedQuery() With {
                .Parameters = New List(Of IQueryParameter) From {
                    New QueryParameter("@LocationValues", TempEx.ToString),
                    New QueryParameter("@LocationId", LocationID.ToString)
                },
                .Query = cvSQL
            }
            DBAccess.ParameterizedNonQuery(cvQ)

            'Get the computer filter for the target type
            Dim CampClause As String = String.Empty
            ' Type 1 matches OS names starting with Microsoft, excluding XP and Vista. Type 2 also
            ' excludes anything containing server. Type 3 requires the name to contain 10. Type 4
            ' keeps only names containing server. Any other value leaves CampClause empty.
            Select Case TargetTypeID
                Case "1"
                    CampClause = "WHERE Computers.OS Like 'Microsoft%'" & vbNewLine &
                               "AND Computers.OS NOT LIKE '%XP%'" & vbNewLine &
                               "And Computers.OS Not Like '%VISTA%'" & vbNewLine
                Case "2"
                    CampClause = "WHERE Computers.OS Like 'Microsoft%'" & vbNewLine &
                               "AND Computers.OS NOT LIKE '%XP%'" & vbNewLine &
                               "And Computers.OS Not Like '%VISTA%'" & vbNewLine &
                               "AND Computers.OS NOT LIKE '%server%'" & vbNewLine
                Case "3"
                    CampClause = "WHERE Computers.OS LIKE 'Microsoft%'" & vbNewLine &
                               "AND Computers.OS LIKE '%10%'" & vbNewLine
                Case "4"
                    CampClause = "WHERE Computers.OS Like 'Microsoft%'" & vbNewLine &
                                 "AND Computers.OS LIKE '%server%'" & vbNewLine
            End Select

            ' Doubles backslashes, then single quotes, so the value can sit inside a quoted SQL
            ' literal. For example, O'Neil\x becomes O''Neil\\x.
            Dim SafeCampValue As String = CampValue.ToString.Replace("\", "\\").Replace("'", "''")

            ' Event body. MySQL requires variable declarations first, then the cursor, then the
            ' handler, so this order cannot change. The NOT FOUND handler sets done when FETCH
            ' runs out, which ends the loop. The exemption row is deleted and the column restored
            ' before the loop, and each fetched computer gets one command 22 row.
            Dim CombinedOps As String = "DECLARE Comp_Id INT DEFAULT 0;" & vbNewLine &
                "DECLARE done INT DEFAULT 0;" & vbNewLine &
                "DECLARE CompList1 CURSOR FOR" & vbNewLine &
                "SELECT ComputerId FROM computers" & vbNewLine & CampClause.ToString & vbNewLine &
                "And LocationId = " & LocationID.ToString & ";" & vbNewLine &
                "DECLARE CONTINUE HANDLER FOR NOT FOUND SET done = 1;" & vbNewLine &
                "DELETE FROM plugin_tw_tempexempts WHERE (LocationId = " & LocationID.ToString & " And PolicyIndex = " & PolicyID & ");" & vbNewLine &
                "UPDATE plugin_tw_locationvalues SET " & strColumnName.ToString & " = '" & SafeCampValue & "' WHERE LocationID = '" & LocationID.ToString & "';" & vbNewLine &
                "OPEN CompList1;" & vbNewLine &
                "    order_Cursor_loop:" & vbNewLine &
                "    LOOP FETCH CompList1 INTO Comp_Id;" & vbNewLine &
                "        IF done = 1 THEN" & vbNewLine &
                "            LEAVE order_Cursor_loop;" & vbNewLine &
                "        END IF;" & vbNewLine &
                "" & vbNewLine &
                "        INSERT INTO commands (ComputerId, Command, Parameters, STATUS, Output) VALUES (Comp_Id,'22','','0','');" & vbNewLine &
                "" & vbNewLine &
                "    END LOOP order_Cursor_loop;" & vbNewLine &
                "" & vbNewLine &
                "CLOSE CompList1;"

            'LT tech notes says global is preferred option.
            ltHost.SetSQL("SET GLOBAL event_scheduler = ON;")

            ' The suffix joins the two IDs with a dot; for example, location 12 and policy 7 give
            ' 12.7. It is stored by TW_SetTempExempts and also forms the event name, so the remove
            ' methods can rebuild the name from the same two IDs.
            Dim AddComputerEventTriggerSuffix As String = LocationID.ToString & "." & PolicyID.ToString
            ' Backquoted because the dot inside the name would otherwise be read as a schema
            ' separator.
            Dim AddComputerEventTriggerName As String = "`labtech`.`TW_EXTENDED_UNDO_OPERATION_" & LocationID.ToString & "." & PolicyID.ToString & "`"
            ' In extended mode the delay is forced to 20, and the event below reads it as days
            ' rather than minutes.
            If DoExtendedLocUndo Then DelayLength = "20"

            ' ON COMPLETION NOT PRESERVE makes MySQL drop the event after it fires once. With IF
            ' NOT EXISTS, a repeat call for the same location and policy keeps the pending event's
            ' original schedule and body. For example, DelayLength 30 fires 30 minutes after
            ' creation.
            Dim AddComputerEventTrigger As String = "CREATE EVENT IF NOT EXISTS " & AddComputerEventTriggerName.ToString & vbNewLine &
                 " On SCHEDULE AT CURRENT_TIMESTAMP + INTERVAL " & DelayLength.ToString & " MINUTE On COMPLETION Not PRESERVE ENABLE" & vbNewLine &
                 "Do" & vbNewLine &
                 "BEGIN" & vbNewLine & CombinedOps.ToString & vbNewLine &
                  "End"

            ' Extended mode replaces the whole body. After 20 days only the location column is set
            ' to '0'; no cursor runs, no command is queued and no exemption row is deleted.
            If DoExtendedLocUndo Then
                AddComputerEventTrigger = "CREATE EVENT IF NOT EXISTS " & AddComputerEventTriggerName.ToString & vbNewLine &
                 " On SCHEDULE AT CURRENT_TIMESTAMP + INTERVAL " & DelayLength.ToString & " DAY On COMPLETION Not PRESERVE ENABLE" & vbNewLine &
                 "Do" & vbNewLine &
                 "BEGIN" & vbNewLine & "UPDATE plugin_tw_locationvalues SET " & strColumnName.ToString & " = '0' WHERE LocationID = '" & LocationID.ToString & "';" & vbNewLine &
                "End"
            End If

            ' The delay reaches the event as concatenated text. The parameter listed here does not
            ' appear in the statement.
            Dim etQ As ParameterizedQuery = New ParameterizedQuery() With {
                .Parameters = New List(Of IQueryParameter) From {
                    New QueryParameter("@TWdelayLength", DelayLength.ToString)
                },
                .Query = AddComputerEventTrigger
            }
            DBAccess.ParameterizedNonQuery(etQ)
            ' The leading argument is the location and the 0 fills the computer slot, matching
            ' AddComputerTempExcept's call, which has the two slots reversed. The suffix links the
            ' stored row to its event.
            Dim AddTempExceptSQL As String = "Call TW_SetTempExempts(@LocId, 0, @PolicyId, @Timestamp, @DelayLength, @EventSuffix);"
            Dim ateQ As ParameterizedQuery = New ParameterizedQuery() With {
                .Parameters = New List(Of IQueryParameter) From {
                    New QueryParameter("@LocId", LocationID.ToString),
                    New QueryParameter("@PolicyId", PolicyID.ToString),
                    New QueryParameter("@Timestamp", TimeRightNow.ToString),
                    New QueryParameter("@DelayLength", DelayLength.ToString),
                    New QueryParameter("@EventSuffix", AddComputerEventTriggerSuffix.ToString)
                },
                .Query = AddTempExceptSQL
            }
            'Skip adding tempexept if this is an Extended Location undo
            If DoExtendedLocUndo = False Then
                ' Only normal mode records the exemption. The UNDO marker and the event above are
                ' applied in both modes.
                DBAccess.ParameterizedNonQuery(ateQ)
            End If
            ' The statements are not wrapped in a transaction. If a later step fails, the earlier
            ' writes stay applied and False is returned.
            Result = True
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
        Return Result
    End Function
    ''' <summary>
    ''' Instead of dropping the event, this reschedules it to fire 2 seconds from now. The pending
    ''' restore and command queueing therefore still run early, and the event then removes itself.
    ''' If no event with that name exists, ALTER EVENT raises an error, which is logged, and the
    ''' method returns False.
    ''' </summary>
    Friend Shared Function RemoveLocTempExcept(LocationID As String, PolicyID As String) As Boolean
        Dim Result As Boolean = False

        Try
            Dim TempLocIDInput As Integer = 0
            Dim TempPNameInput As Integer = 0

            ' Same ID validation as the add path. The suffix built below uses the untrimmed
            ' strings, so it must match exactly what AddLocTempExcept received.
            If Not Integer.TryParse(LocationID, TempLocIDInput) Then
                Logevent("RemoveLocTempExcept got Bad LocationID input: " & LocationID.ToString)
                Return False
            End If
            If Not Integer.TryParse(PolicyID, TempPNameInput) Then
                Logevent("RemoveLocTempExcept got Bad PolicyID input: " & PolicyID.ToString)
                Return False
            End If

            Dim AddComputerEventTriggerSuffix As String = LocationID.ToString & "." & PolicyID.ToString
            Dim TempLocId As Integer = 0
            Dim TempPolicyId As Integer = 0

            If Not Integer.TryParse(LocationID, TempLocId) OrElse Not Integer.TryParse(PolicyID, TempPolicyId) Then
                Logevent("Bad data received")
                Logevent("LocationID: " & LocationID.ToString)
                Logevent("PolicyID: " & PolicyID.ToString)
                Return Result
            End If

            Dim TempComp_TriggerName As String = "TW_EXTENDED_UNDO_OPERATION_" & AddComputerEventTriggerSuffix.ToString
            ' Rescheduling keeps the body intact. Dropping the event would skip the value restore
            ' and the command 22 inserts.
            Dim DropTempComp_Trigger As String = "ALTER EVENT `" & TempComp_TriggerName.ToString & "` ON SCHEDULE AT (NOW() + INTERVAL 2 SECOND);"
            Dim dtcQ As ParameterizedQuery = New ParameterizedQuery() With {
                .Parameters = New List(Of IQueryParameter)(),
                .Query = DropTempComp_Trigger
            }
            DBAccess.ParameterizedNonQuery(dtcQ)
            Result = True
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
        Return Result
    End Function
    ''' <summary>
    ''' Drops the event outright, so its body never runs. IF EXISTS makes the call succeed when no
    ''' event is pending. It uses the same name prefix as AddLocTempExcept, so it removes either a
    ''' normal or an extended event for that location and policy.
    ''' </summary>
    Friend Shared Function RemoveExtendedUndo(LocationID As String, PolicyID As String) As Boolean
        Dim Result As Boolean = False

        Try
            ' Trims both IDs for the name, so " 12 " passes TryParse and yields
            ' TW_EXTENDED_UNDO_OPERATION_12.7 for policy 7. RemoveLocTempExcept does not trim.
            Dim AddComputerEventTriggerSuffix As String = LocationID.ToString.Trim & "." & PolicyID.ToString.Trim
            Dim TempLocIDInput As Integer = 0
            Dim TempPNameInput As Integer = 0

            If Not Integer.TryParse(LocationID, TempLocIDInput) Then
                Logevent("RemoveExtendedUndo got Bad LocationID input: " & LocationID.ToString)
                Return False
            End If
            If Not Integer.TryParse(PolicyID, TempPNameInput) Then
                Logevent("RemoveExtendedUndo got Bad PolicyID input: " & PolicyID.ToString)
                Return False
            End If

            Dim TempLocId As Integer = 0
            Dim TempPolicyId As Integer = 0

            If Not Integer.TryParse(LocationID, TempLocId) OrElse Not Integer.TryParse(PolicyID, TempPolicyId) Then
                Logevent("Bad data received")
                Logevent("LocationID: " & LocationID.ToString)
                Logevent("PolicyID: " & PolicyID.ToString)
                Return Result
            End If
            Dim ExtendedUndoTriggerName As String = "TW_EXTENDED_UNDO_OPERATION_" & AddComputerEventTriggerSuffix.ToString
            Dim DropExtendedUndoTrigger As String = "DROP EVENT IF EXISTS `" & ExtendedUndoTriggerName.ToString & "`;"
            Logevent("RemoveExtendedUndo running: " & DropExtendedUndoTrigger.ToString)
            Dim dtcQ As ParameterizedQuery = New ParameterizedQuery() With {
                .Parameters = New List(Of IQueryParameter)(),
                .Query = DropExtendedUndoTrigger
            }
            DBAccess.ParameterizedNonQuery(dtcQ)
            Result = True
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Drops the pending per-computer event if one exists. AddComputerTempExcept calls this first
    ''' because CREATE EVENT IF NOT EXISTS would otherwise keep the old schedule.
    ''' </summary>
    Friend Shared Function RemoveComputerEvent(ComputerID As String, PolicyID As String) As Boolean
        Dim Result As Boolean = False
        Try
            Dim TempCompIDInput As Integer = 0
            Dim TempPolicyIDInput As Integer = 0

            If Not Integer.TryParse(ComputerID, TempCompIDInput) Then
                Logevent("RemoveComputerEvent got Bad ComputerID input: " & ComputerID)
                Return False
            End If
            If Not Integer.TryParse(PolicyID, TempPolicyIDInput) Then
                Logevent("RemoveComputerEvent got Bad PolicyID input: " & PolicyID)
                Return False
            End If

            Dim TempCompTriggerName As String = "TW_TIMED_COMPUTER_EXCEPTION_" & ComputerID.ToString & "." & PolicyID.ToString
            ' IF EXISTS lets this return True even when no event was pending.
            Dim DropTempCompTrigger As String = "DROP EVENT IF EXISTS `" & TempCompTriggerName.ToString & "`;"
            Logevent("RemoveComputerEvent running: " & DropTempCompTrigger.ToString)
            Dim dtcQ As ParameterizedQuery = New ParameterizedQuery() With {
               .Parameters = New List(Of IQueryParameter)(),
               .Query = DropTempCompTrigger
           }
            DBAccess.ParameterizedNonQuery(dtcQ)
            Result = True
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
        Return Result
    End Function
    ''' <summary>
    ''' Params holds the policy id, timestamp and delay in minutes. The method clears any pending
    ''' event, sets the policy's computer column to 1, stores a date value, and creates an event.
    ''' After the delay, that event deletes the exemption row, sets the column to '0', deletes the
    ''' computer's date values for this policy and queues one command 22. The exemption is recorded
    ''' last.
    ''' </summary>
    Friend Shared Function AddComputerTempExcept(ComputerID As String, Params As String) As Boolean
        Dim Result As Boolean = False

        Try
            Dim PolicyID As String = ParseParam(Params.ToString, 1)
            Dim TimeRightNow As String = ParseParam(Params.ToString, 2)
            Dim DelayLength As String = ParseParam(Params.ToString, 3)

            Dim CompIDinput As Integer = 0
            Dim PolicyIDinput As Integer = 0
            Dim DelayLengthinput As Integer = 0

            ' The timestamp is logged but not validated here. A bad ID or delay jumps to
            ' CheckExit, skipping every database step and returning False.
            If Not Integer.TryParse(ComputerID, CompIDinput) OrElse
               Not Integer.TryParse(PolicyID, PolicyIDinput) OrElse
               Not Integer.TryParse(DelayLength, DelayLengthinput) Then
                Logevent("Bad data received")
                Logevent("ComputerID: " & ComputerID.ToString)
                Logevent("TimeRightNow: " & TimeRightNow.ToString)
                Logevent("PolicyID: " & PolicyID.ToString)
                GoTo CheckExit
            End If

            'Remove any existing events with this name
            RemoveComputerEvent(ComputerID, PolicyID)

            'Need to get the name of the: Computers, delegation section from the manifest table
            Dim gCnLb As String = "SELECT computerTableName FROM plugin_tw_policyindex WHERE TWId = @PolicyId;"
            Dim CnLb As ParameterizedQuery = New ParameterizedQuery() With {
                .Parameters = New List(Of IQueryParameter) From {
                    New QueryParameter("@PolicyId", PolicyID.ToString)
                },
                .Query = gCnLb
            }
            ' Column name for the policy's computer-level value. It is spliced into the XML values
            ' and into the event's UPDATE.
            Dim strColumnName As String = DBAccess.ParameterizedScalarQuery(CnLb)
            Logevent("strColumnName: " & strColumnName.ToString)

            ' XML for TW_SetComputerValues that sets the looked-up column to 1 for this computer
            ' during the exemption.
            Dim sCvL As String = "('<Table><field name=" & strColumnName & ">1</field></Table>', " & ComputerID.ToString & ")"
            Dim sCvLSQL As String = "CALL TW_SetComputerValues(@ComputerValues, @ComputerID);"
            Dim CvLB As ParameterizedQuery = New ParameterizedQuery() With {
                .Parameters = New List(Of IQueryParameter) From {
                    New QueryParameter("@ComputerValues", sCvL.ToString),
                    New QueryParameter("@ComputerID", ComputerID.ToString)
                },
                .Query = sCvLSQL
            }
            DBAccess.ParameterizedNonQuery(CvLB)

            ' Date row whose EventTarget field carries the column name, passed with 0 and the
            ' computer id.
            Dim sCdL As String = "('<Table><field name=EventTarget>" & strColumnName & "</field></Table>', 0, " & ComputerID.ToString & ")"
            Dim sCdLSQL As String = "CALL TW_SetDateValues(@ComputerDates, 0, @ComputerID);"
            Dim CdLB As ParameterizedQuery = New ParameterizedQuery() With {
                .Parameters = New List(Of IQueryParameter) From {
                    New QueryParameter("@ComputerDates", sCdL.ToString),
                    New QueryParameter("@ComputerID", ComputerID.ToString)
                },
                .Query = sCdLSQL
            }
            DBAccess.ParameterizedNonQuery(CdLB)

            ' Runs once inside the event. Unlike the location version, it targets a single
            ' computer, so no cursor is needed.
            Dim CombinedOps As String = "DELETE FROM plugin_tw_tempexempts WHERE (ComputerId = " & ComputerID.ToString & " AND PolicyIndex = " & PolicyID.ToString & ");" & vbNewLine &
            "UPDATE plugin_tw_computervalues SET " & strColumnName.ToString & " = '0' WHERE ComputerId = '" & ComputerID.ToString & "';" & vbNewLine &
            "DELETE FROM plugin_tw_datevalues WHERE ComputerId = " & ComputerID.ToString & " AND EventTarget = " & PolicyID.ToString & ";" & vbNewLine &
            "INSERT INTO commands (ComputerId, Command, Parameters, STATUS, Output) VALUES (" & ComputerID.ToString & ",'22','','0','');" & vbNewLine

            Dim AddComputerEventTriggerSuffix As String = ComputerID.ToString & "." & PolicyID.ToString
            ' A one-shot event named with computer and policy IDs, for example
            ' TW_TIMED_COMPUTER_EXCEPTION_45.7. RemoveComputerEvent rebuilds this name from the
            ' same IDs.
            Dim AddComputerEventTrigger As String = "CREATE EVENT IF NOT EXISTS `labtech`.`TW_TIMED_COMPUTER_EXCEPTION_" & AddComputerEventTriggerSuffix.ToString & "`" & vbNewLine &
                    " ON SCHEDULE AT CURRENT_TIMESTAMP + INTERVAL " & DelayLength.ToString & " MINUTE ON COMPLETION Not PRESERVE ENABLE" & vbNewLine &
                    "DO" & vbNewLine &
                     "BEGIN" & vbNewLine &
                      CombinedOps.ToString & vbNewLine &
                     "END"

            'LT tech notes says global is preferred option.
            ltHost.SetSQL("SET GLOBAL event_scheduler = ON;")

            Dim etQ As ParameterizedQuery = New ParameterizedQuery() With {
                .Parameters = New List(Of IQueryParameter) From {
                    New QueryParameter("@delayLength", DelayLength.ToString)
                },
                .Query = AddComputerEventTrigger
            }
            DBAccess.ParameterizedNonQuery(etQ)

            ' Here 0 fills the location slot and the computer id the second slot, the reverse of
            ' AddLocTempExcept.
            Dim AddTempExceptSQL As String = "Call TW_SetTempExempts(0, @CompId, @PolicyId, @Timestamp, @DelayLength, @EventSuffix);"
            Logevent("AddTempExceptSQL: " & AddTempExceptSQL.ToString)
            Logevent("ComputerID: " & ComputerID.ToString)
            Logevent("PolicyID: " & PolicyID.ToString)
            Logevent("DelayLength: " & DelayLength.ToString)
            Logevent("EventSuffix: " & AddComputerEventTriggerSuffix.ToString)

            Dim ateQ As ParameterizedQuery = New ParameterizedQuery() With {
            .Parameters = New List(Of IQueryParameter) From {
                New QueryParameter("@CompId", ComputerID.ToString),
                New QueryParameter("@PolicyId", PolicyID.ToString),
                New QueryParameter("@Timestamp", TimeRightNow.ToString),
                New QueryParameter("@DelayLength", DelayLength.ToString),
                New QueryParameter("@EventSuffix", AddComputerEventTriggerSuffix.ToString)
            },
                .Query = AddTempExceptSQL
            }
            DBAccess.ParameterizedNonQuery(ateQ)

            Result = True
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
' Target of the invalid-input jump. Result is still False there.
CheckExit:
        Return Result
    End Function

    ''' <summary>
    ''' Splits on commas and returns the 1-based field without trimming. For "7,x,30", index 3 gives
    ''' "30" and index 4 gives an empty string because 4 exceeds the three parts. Index 0 reads
    ''' p(-1), which throws; the exception is logged and an empty string returned. A Nothing input
    ''' throws on Split and also returns an empty string.
    ''' </summary>
    Private Shared Function ParseParam(strParam As String, selectedIndex As Integer) As String
        Dim Result As String = String.Empty
        Try
            Dim p() As String = strParam.Split(CChar(","))
            If (selectedIndex <= p.Length) Then
                Result = p(selectedIndex - 1)
            End If
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
        Return Result
    End Function
    ''' <summary>
    ''' Reads every stored password with its client, location and computer names. Each password is
    ''' decoded with the site key and written to a CSV, which is zipped under strPass with AES-256
    ''' before the CSV is deleted. The result is True only when the whole sequence finishes.
    ''' </summary>
    Friend Shared Function BackupTWAPS(ByVal strPass As String) As Boolean
        Dim Result As Boolean = False
        Try
            Logevent("TWAPS Backup Start")
            'define some variables
            Dim RawTWAPS As String = "SELECT t.ComputerId, c.`Name` AS `ClientName`, l.`Name` AS `LocationName`, x.`Name`, t.Assigned AS `Password`" & vbNewLine &
            "FROM plugin_tw_twaps t " & vbNewLine &
                "    INNER JOIN computers x ON t.`ComputerId` = x.`ComputerID`" & vbNewLine &
                "    INNER JOIN clients c ON x.`ClientId` = c.`ClientId`" & vbNewLine &
                "    INNER JOIN locations l ON x.`LocationId` = l.`LocationId`" & vbNewLine &
            "ORDER BY ComputerId, ClientName, LocationName;"

            'Get a dataset list of all relevant TWAPS data
            Dim docSQL As String = ltHost.GetDataSet(RawTWAPS.ToString).GetXml
            ' DataSet.GetXml uses the default NewDataSet root and Table row elements, which is why
            ' the XPath below targets /NewDataSet/Table.
            Dim TWAPSdoc As New XmlDocument()
            TWAPSdoc.LoadXml(docSQL)

            Dim TWAPSEntries As XmlNodeList = TWAPSdoc.DocumentElement.SelectNodes("/NewDataSet/Table")
            'Get the current site key
            Dim SiteKeyI As String = "SELECT SiteKeyI FROM plugin_tw_properties;"
            ' The site key is read once and used to decode every row.
            Dim PassKey As String = ltHost.GetSQL(SiteKeyI.ToString)

            ' ExpandEnvironmentVariables leaves an undefined variable as its literal %name% text.
            Dim folderName As String = Environment.ExpandEnvironmentVariables("%lltshare%\Transfer\Twaps")
            Dim pathString As String = (folderName.ToString & "\MyZipFile.csv")
            Dim ZippedpathString As String = (folderName.ToString & "\MyZipFile.zip")
            Logevent("Twaps backup using: " & ZippedpathString.ToString)

            'Check that the folders exist, and if not, try to create them.
            If Not System.IO.Directory.Exists(folderName) Then System.IO.Directory.CreateDirectory(folderName)
            ' Re-checks after the create attempt, so a path that still does not exist aborts with
            ' False.
            If Not System.IO.Directory.Exists(folderName) Then
                Logevent("Created folder: '" & folderName & "' but path does Not exist.  Aborting Twaps Backup.")
                Return Result
            End If

            ' Old files are removed first because the StreamWriter below opens in append mode.
            ' Without the delete, new rows would follow a previous CSV's contents.
            If System.IO.File.Exists(pathString.ToString) Then
                System.IO.File.Delete(Environment.ExpandEnvironmentVariables(pathString.ToString))
            End If
            If System.IO.File.Exists(Environment.ExpandEnvironmentVariables(ZippedpathString.ToString)) Then
                System.IO.File.Delete(Environment.ExpandEnvironmentVariables(ZippedpathString.ToString))

            End If

            Using TextWriter As New StreamWriter(Environment.ExpandEnvironmentVariables(pathString.ToString), True)
                TextWriter.WriteLine("Computer ID,Client Name, Location Name,Computer Name,Administrator Password")
                For Each entry As XmlNode In TWAPSEntries
                    ' A NULL column has no element in DataSet XML, so SelectSingleNode returns
                    ' Nothing there. InnerText then throws, and the Catch ends the whole backup.
                    Dim ComputerID As String = entry.SelectSingleNode("ComputerId").InnerText
                    Dim ClientName As String = entry.SelectSingleNode("ClientName").InnerText
                    Dim LocationName As String = entry.SelectSingleNode("LocationName").InnerText
                    Dim ComputerName As String = entry.SelectSingleNode("Name").InnerText
                    Dim Twaps As String = entry.SelectSingleNode("Password").InnerText
                    ' A new converter is created and disposed for each row. Each password is
                    ' decoded with the same PassKey.
                    Using ENDecrypt As New TWMath.TextConvert
                        Dim DecodedTwapsString As String = String.Empty
                        DecodedTwapsString = ENDecrypt.ReadString(Twaps.ToString, PassKey.ToString)
                        ' Fields are joined with bare commas in the same order as the header line.
                        TextWriter.WriteLine(ComputerID.ToString & "," & ClientName.ToString & "," & LocationName.ToString & "," & ComputerName.ToString & "," & DecodedTwapsString.ToString)
                    End Using 'Decrypt
                Next
            End Using 'textwriter

            ' The empty directory argument puts the CSV at the archive root. Password and
            ' Encryption are set before AddFile so the entry is written encrypted.
            Using Zip As New Ionic.Zip.ZipFile
                Zip.Password = strPass.ToString
                Zip.Encryption = Ionic.Zip.EncryptionAlgorithm.WinZipAes256
                Zip.AddFile(pathString.ToString, "")
                Zip.Save(ZippedpathString.ToString)
            End Using

            ' The CSV is deleted only after Save has finished writing the zip.
            If System.IO.File.Exists(Environment.ExpandEnvironmentVariables(pathString.ToString)) Then
                System.IO.File.Delete(Environment.ExpandEnvironmentVariables(pathString.ToString))
            End If
            Logevent("TWAPS Backup Complete")
            Result = True
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString() & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Generates a new string with TextConvert.CreateString and upserts it into
    ''' plugin_tw_properties.XferKey. It uses the host passed in, not the Shared one. An empty
    ''' string skips the write, but the method still returns True.
    ''' </summary>
    Friend Shared Function Rekey(objHost As LabTech.Interfaces.IControlCenter) As Boolean
        Dim Result As Boolean = False
        Try
            Logevent("Running Rekey()")
            Dim strPass As String = String.Empty
            Using Encrypter As New TWMath.TextConvert
                strPass = Encrypter.CreateString("REPLACE_WITH_TRANSFER_KEY_SEED", String.Empty)
            End Using
            ' The ON DUPLICATE KEY branch updates XferKey only when the insert collides on a key
            ' of the table.
            Dim setnewSiteKey As String = "INSERT INTO plugin_tw_properties (XferKey) VALUES ('" & strPass.ToString & "') ON DUPLICATE KEY UPDATE XferKey = '" & strPass.ToString & "';"
            If Not String.IsNullOrEmpty(strPass) Then
                objHost.SetSQL(setnewSiteKey.ToString)
            End If
            Result = True
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
        Return Result
    End Function

#Region "IDisposable Support"

    ''' <summary>
    ''' Guards the body of Dispose(Boolean) so repeated calls do nothing more.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Clearing ltHost affects every Shared method and the Instance getter, not just this
        ' object. DBAccess and _instance are left as they are.
        If Not disposedValue Then
            If disposing Then
                ltHost = Nothing
            End If
        End If
        disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' The class has no finalizer, so cleanup happens only through this explicit call.
        Dispose(True)
    End Sub
#End Region 'Disposable code added by VB


End Class

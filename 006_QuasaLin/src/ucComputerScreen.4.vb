' Stores database dates on the per-policy exception controls hosted by this computer screen, and
' handles the undo events those controls raise. The two assign methods map a database policy ID to
' one specific ComputerPolicyException control; the mapping is not the identity, so ID 27 goes to
' control 8 and ID 51 to control 3. Each OnSwitchConfirmN handler passes its own control and the
' event value to PromptComputerUndo. That method either writes the new state through stored
' procedures or sends an encoded command through a web call, then queues commands for the computer
' in mComputerID. All methods share objHost, mComputerID and the UsingTwaps flag, and every
' failure is logged and reported instead of being thrown to the caller.
Imports QuasaLin.TWMath
Imports System.Web

Partial Public Class ucComputerScreen
    Inherits System.Windows.Forms.UserControl

    'Function should accept a database value and PolicyID as an argument, then
    'assign the database value to the corresponding PolicyID object.
    Public Sub assignDbTimeToPolicyObject(strPolicyID As Integer, strDate As String)

        ' An empty or Nothing date returns at once, without touching any control and without
        ' changing UsingTwaps. assignDbTimeToExceptionObject has no such guard and stores whatever
        ' string it is given.
        If Not String.IsNullOrEmpty(strDate) Then
            Try
                ' The integer ID selects which control receives the date. IDs 14 and 25, and
                ' anything below 2 or above 58, match no case. With no Case Else here, those IDs
                ' are ignored silently and nothing is logged.
                Select Case strPolicyID
                    Case 2
                        ' The date string is stored as-is, and Refresh repaints the control so the
                        ' new date shows immediately. Every case below repeats this pair of steps.
                        ComputerPolicyException1.PolicyDateOnDb = strDate
                        ComputerPolicyException1.Refresh()
                    Case 3
                        ComputerPolicyException2.PolicyDateOnDb = strDate
                        ComputerPolicyException2.Refresh()
                    Case 4
                        ComputerPolicyException4.PolicyDateOnDb = strDate
                        ComputerPolicyException4.Refresh()
                    Case 5
                        ComputerPolicyException6.PolicyDateOnDb = strDate
                        ComputerPolicyException6.Refresh()
                    Case 6
                        ComputerPolicyException7.PolicyDateOnDb = strDate
                        ComputerPolicyException7.Refresh()
                    Case 7
                        ComputerPolicyException9.PolicyDateOnDb = strDate
                        ComputerPolicyException9.Refresh()
                    Case 8
                        ComputerPolicyException10.PolicyDateOnDb = strDate
                        ComputerPolicyException10.Refresh()
                    Case 9
                        ComputerPolicyException11.PolicyDateOnDb = strDate
                        ComputerPolicyException11.Refresh()
                    Case 10
                        ComputerPolicyException12.PolicyDateOnDb = strDate
                        ComputerPolicyException12.Refresh()
                    Case 11
                        ComputerPolicyException13.PolicyDateOnDb = strDate
                        ComputerPolicyException13.Refresh()
                    Case 12
                        ComputerPolicyException14.PolicyDateOnDb = strDate
                        ComputerPolicyException14.Refresh()
                    Case 13
                        ComputerPolicyException15.PolicyDateOnDb = strDate
                        ComputerPolicyException15.Refresh()
                    Case 15
                        ComputerPolicyException16.PolicyDateOnDb = strDate
                        ComputerPolicyException16.Refresh()
                    Case 16
                        ComputerPolicyException17.PolicyDateOnDb = strDate
                        ComputerPolicyException17.Refresh()
                    Case 17
                        ComputerPolicyException18.PolicyDateOnDb = strDate
                        ComputerPolicyException18.Refresh()
                    Case 18
                        ComputerPolicyException19.PolicyDateOnDb = strDate
                        ComputerPolicyException19.Refresh()
                    Case 19
                        ComputerPolicyException20.PolicyDateOnDb = strDate
                        ComputerPolicyException20.Refresh()
                    Case 20
                        ComputerPolicyException21.PolicyDateOnDb = strDate
                        ComputerPolicyException21.Refresh()
                    Case 21
                        ComputerPolicyException22.PolicyDateOnDb = strDate
                        ComputerPolicyException22.Refresh()
                    Case 22
                        ComputerPolicyException23.PolicyDateOnDb = strDate
                        ComputerPolicyException23.Refresh()
                    Case 23
                        ComputerPolicyException24.PolicyDateOnDb = strDate
                        ComputerPolicyException24.Refresh()
                    Case 24
                        ComputerPolicyException25.PolicyDateOnDb = strDate
                        ComputerPolicyException25.Refresh()
                    Case 26
                        ComputerPolicyException26.PolicyDateOnDb = strDate
                        ComputerPolicyException26.Refresh()
                    Case 27
                        ' This is one of the places where the ID and the control number diverge.
                        ' ID 27 updates control 8, which is also the control OnSwitchConfirm8
                        ' handles.
                        ComputerPolicyException8.PolicyDateOnDb = strDate
                        ComputerPolicyException8.Refresh()
                    Case 28
                        ComputerPolicyException27.PolicyDateOnDb = strDate
                        ComputerPolicyException27.Refresh()
                    Case 29
                        ComputerPolicyException28.PolicyDateOnDb = strDate
                        ComputerPolicyException28.Refresh()
                    Case 30
                        ComputerPolicyException29.PolicyDateOnDb = strDate
                        ComputerPolicyException29.Refresh()
                    Case 31
                        ComputerPolicyException30.PolicyDateOnDb = strDate
                        ComputerPolicyException30.Refresh()
                    Case 32
                        ComputerPolicyException31.PolicyDateOnDb = strDate
                        ComputerPolicyException31.Refresh()
                    Case 33
                        ComputerPolicyException32.PolicyDateOnDb = strDate
                        ComputerPolicyException32.Refresh()
                    Case 34
                        ComputerPolicyException33.PolicyDateOnDb = strDate
                        ComputerPolicyException33.Refresh()
                    Case 35
                        ComputerPolicyException34.PolicyDateOnDb = strDate
                        ComputerPolicyException34.Refresh()
                    Case 36
                        ComputerPolicyException35.PolicyDateOnDb = strDate
                        ComputerPolicyException35.Refresh()
                    Case 37
                        ComputerPolicyException36.PolicyDateOnDb = strDate
                        ComputerPolicyException36.Refresh()
                    Case 38
                        ComputerPolicyException37.PolicyDateOnDb = strDate
                        ComputerPolicyException37.Refresh()
                    Case 39
                        ComputerPolicyException38.PolicyDateOnDb = strDate
                        ComputerPolicyException38.Refresh()
                    Case 40
                        ComputerPolicyException39.PolicyDateOnDb = strDate
                        ComputerPolicyException39.Refresh()
                    Case 41
                        ComputerPolicyException40.PolicyDateOnDb = strDate
                        ComputerPolicyException40.Refresh()
                    Case 42
                        ComputerPolicyException41.PolicyDateOnDb = strDate
                        ComputerPolicyException41.Refresh()
                    Case 43
                        ComputerPolicyException42.PolicyDateOnDb = strDate
                        ComputerPolicyException42.Refresh()
                    Case 44
                        ComputerPolicyException43.PolicyDateOnDb = strDate
                        ComputerPolicyException43.Refresh()
                    Case 45
                        ComputerPolicyException44.PolicyDateOnDb = strDate
                        ComputerPolicyException44.Refresh()
                    Case 46
                        ComputerPolicyException45.PolicyDateOnDb = strDate
                        ComputerPolicyException45.Refresh()
                    Case 47
                        ComputerPolicyException46.PolicyDateOnDb = strDate
                        ComputerPolicyException46.Refresh()
                    Case 48
                        ComputerPolicyException47.PolicyDateOnDb = strDate
                        ComputerPolicyException47.Refresh()
                    Case 49
                        ComputerPolicyException48.PolicyDateOnDb = strDate
                        ComputerPolicyException48.Refresh()
                    Case 50
                        ComputerPolicyException49.PolicyDateOnDb = strDate
                        ComputerPolicyException49.Refresh()
                    Case 51
                        ' IDs 51 and 52 fill controls 3 and 5, which lie in the middle of the
                        ' otherwise ascending control sequence.
                        ComputerPolicyException3.PolicyDateOnDb = strDate
                        ComputerPolicyException3.Refresh()
                    Case 52
                        ComputerPolicyException5.PolicyDateOnDb = strDate
                        ComputerPolicyException5.Refresh()
                    Case 53
                        ComputerPolicyException52.PolicyDateOnDb = strDate
                        ComputerPolicyException52.Refresh()
                    Case 54
                        ComputerPolicyException53.PolicyDateOnDb = strDate
                        ComputerPolicyException53.Refresh()
                    Case 55
                        ComputerPolicyException54.PolicyDateOnDb = strDate
                        ComputerPolicyException54.Refresh()
                    Case 56
                        ComputerPolicyException55.PolicyDateOnDb = strDate
                        ComputerPolicyException55.Refresh()
                        ' Only policy ID 56 sets UsingTwaps, and only when a non-empty date
                        ' arrives. assignDbTimeToExceptionObject clears the flag for the same ID,
                        ' so whichever of the two methods runs last for ID 56 decides the flag.
                        UsingTwaps = True
                    Case 57
                        ComputerPolicyException50.PolicyDateOnDb = strDate
                        ComputerPolicyException50.Refresh()
                    Case 58
                        ComputerPolicyException51.PolicyDateOnDb = strDate
                        ComputerPolicyException51.Refresh()
                End Select
            Catch ex As Exception
                ' GetCurrentMethod().ToString gives the signature, for example "Void
                ' assignDbTimeToPolicyObject(Int32, System.String)". That signature prefixes the
                ' log entry and, after "ucComputerScreen.", becomes the location passed to
                ' PhoneErrorHome along with the message.
                Logevent(Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
                Dim WEH As New SerialKeyHelpers
                WEH.PhoneErrorHome(objHost, "ucComputerScreen." & Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Uses the same ID-to-control mapping as assignDbTimeToPolicyObject, but it sets
    ''' ExceptionDateOnDB and does not call Refresh. Any repaint therefore depends on something
    ''' else.
    ''' </summary>
    Public Sub assignDbTimeToExceptionObject(strPolicyID As Integer, strDate As String)
        Try
            ' Unlike the policy-date method, an unmatched ID such as 14, 25 or 0 reaches Case Else
            ' and writes a log line.
            Select Case strPolicyID
                Case 2
                    ComputerPolicyException1.ExceptionDateOnDB = strDate
                Case 3
                    ComputerPolicyException2.ExceptionDateOnDB = strDate
                Case 4
                    ComputerPolicyException4.ExceptionDateOnDB = strDate
                Case 5
                    ComputerPolicyException6.ExceptionDateOnDB = strDate
                Case 6
                    ComputerPolicyException7.ExceptionDateOnDB = strDate
                Case 7
                    ComputerPolicyException9.ExceptionDateOnDB = strDate
                Case 8
                    ComputerPolicyException10.ExceptionDateOnDB = strDate
                Case 9
                    ComputerPolicyException11.ExceptionDateOnDB = strDate
                Case 10
                    ComputerPolicyException12.ExceptionDateOnDB = strDate
                Case 11
                    ComputerPolicyException13.ExceptionDateOnDB = strDate
                Case 12
                    ComputerPolicyException14.ExceptionDateOnDB = strDate
                Case 13
                    ComputerPolicyException15.ExceptionDateOnDB = strDate
                Case 15
                    ComputerPolicyException16.ExceptionDateOnDB = strDate
                Case 16
                    ComputerPolicyException17.ExceptionDateOnDB = strDate
                Case 17
                    ComputerPolicyException18.ExceptionDateOnDB = strDate
                Case 18
                    ComputerPolicyException19.ExceptionDateOnDB = strDate
                Case 19
                    ComputerPolicyException20.ExceptionDateOnDB = strDate
                Case 20
                    ComputerPolicyException21.ExceptionDateOnDB = strDate
                Case 21
                    ComputerPolicyException22.ExceptionDateOnDB = strDate
                Case 22
                    ComputerPolicyException23.ExceptionDateOnDB = strDate
                Case 23
                    ComputerPolicyException24.ExceptionDateOnDB = strDate
                Case 24
                    ComputerPolicyException25.ExceptionDateOnDB = strDate
                Case 26
                    ComputerPolicyException26.ExceptionDateOnDB = strDate
                Case 27
                    ComputerPolicyException8.ExceptionDateOnDB = strDate
                Case 28
                    ComputerPolicyException27.ExceptionDateOnDB = strDate
                Case 29
                    ComputerPolicyException28.ExceptionDateOnDB = strDate
                Case 30
                    ComputerPolicyException29.ExceptionDateOnDB = strDate
                Case 31
                    ComputerPolicyException30.ExceptionDateOnDB = strDate
                Case 32
                    ComputerPolicyException31.ExceptionDateOnDB = strDate
                Case 33
                    ComputerPolicyException32.ExceptionDateOnDB = strDate
                Case 34
                    ComputerPolicyException33.ExceptionDateOnDB = strDate
                Case 35
                    ComputerPolicyException34.ExceptionDateOnDB = strDate
                Case 36
                    ComputerPolicyException35.ExceptionDateOnDB = strDate
                Case 37
                    ComputerPolicyException36.ExceptionDateOnDB = strDate
                Case 38
                    ComputerPolicyException37.ExceptionDateOnDB = strDate
                Case 39
                    ComputerPolicyException38.ExceptionDateOnDB = strDate
                Case 40
                    ComputerPolicyException39.ExceptionDateOnDB = strDate
                Case 41
                    ComputerPolicyException40.ExceptionDateOnDB = strDate
                Case 42
                    ComputerPolicyException41.ExceptionDateOnDB = strDate
                Case 43
                    ComputerPolicyException42.ExceptionDateOnDB = strDate
                Case 44
                    ComputerPolicyException43.ExceptionDateOnDB = strDate
                Case 45
                    ComputerPolicyException44.ExceptionDateOnDB = strDate
                Case 46
                    ComputerPolicyException45.ExceptionDateOnDB = strDate
                Case 47
                    ComputerPolicyException46.ExceptionDateOnDB = strDate
                Case 48
                    ComputerPolicyException47.ExceptionDateOnDB = strDate
                Case 49
                    ComputerPolicyException48.ExceptionDateOnDB = strDate
                Case 50
                    ComputerPolicyException49.ExceptionDateOnDB = strDate
                Case 51
                    ComputerPolicyException3.ExceptionDateOnDB = strDate
                Case 52
                    ComputerPolicyException5.ExceptionDateOnDB = strDate
                Case 53
                    ComputerPolicyException52.ExceptionDateOnDB = strDate
                Case 54
                    ComputerPolicyException53.ExceptionDateOnDB = strDate
                Case 55
                    ComputerPolicyException54.ExceptionDateOnDB = strDate
                Case 56
                    ComputerPolicyException55.ExceptionDateOnDB = strDate
                    ' Assigning an exception date for ID 56 clears UsingTwaps, even when strDate
                    ' is empty.
                    UsingTwaps = False
                Case 57
                    ComputerPolicyException50.ExceptionDateOnDB = strDate
                Case 58
                    ComputerPolicyException51.ExceptionDateOnDB = strDate
                Case Else
                    ' Logs only a fixed text and does not include the unmatched ID.
                    Logevent("assignDbTimeToExceptionObject saw else")
            End Select
        Catch ex As Exception
            ' Uses the same logging and PhoneErrorHome reporting as the other methods, so errors
            ' never propagate to the code that supplied the database values.
            Logevent(Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim WEH As New SerialKeyHelpers
            WEH.PhoneErrorHome(objHost, "ucComputerScreen." & Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    'Function is called from element control changed events.
    'It will prompt user to apply or remove exception based on Undo value.
    Private Sub PromptComputerUndo(objTwExceptionObject As Object, value As Integer)
        ' The parameter is typed Object, so PolicyTWID, ExceptionDBTableName, ExceptionStateOnDB
        ' and textboxpolicyName are resolved by late binding at run time. A control lacking one of
        ' them raises a run-time error that lands in the Catch below.
        Try
            ' Despite its name, intPolicyID holds the policy ID as a String. It is concatenated
            ' into the web command and into the SendCommand parameters.
            Dim intPolicyID As String = objTwExceptionObject.PolicyTWID
            Dim strExceptionTableName As String = objTwExceptionObject.ExceptionDBTableName
            ' This state is read once, before anything is written. Both the branch at the 0/1 path
            ' and the later SendCommand check use this pre-change value, not the state that
            ' results from this call.
            Dim strExceptionState As String = objTwExceptionObject.ExceptionStateOnDB

            Logevent("Running PromptComputerUndo(" & intPolicyID & ", " & strExceptionTableName & ", " & strExceptionState & ", " & value & ")")
            Dim commandOption As String = Nothing
            ' The payload uses a field named EventTarget holding the table name, then '0', then
            ' the quoted computer ID. It is passed to TW_SetDateValues or TW_DeleteDateValues at
            ' the end of the 0/1 path. For table T and computer 42 it reads ('<Table><field
            ' name=EventTarget>T</field></Table>', '0','42');
            Dim strCommand As String = "('<Table><field name=EventTarget>" & strExceptionTableName & "</field></Table>', '0','" & mComputerID & "');"
            ' Here the field is named after the exception table and carries 1 (Yes) or 0 (No),
            ' with the computer ID unquoted. For table T and computer 42 the Yes form is
            ' ('<Table><field name=T>1</field></Table>', 42);
            Dim strCommand_UNDO_Yes As String = "('<Table><field name=" & strExceptionTableName & ">1</field></Table>', " & mComputerID & ");"
            Dim strCommand_UNDO_No As String = "('<Table><field name=" & strExceptionTableName & ">0</field></Table>', " & mComputerID & ");"

            ' Values 0 and 1 take the stored-procedure path; any other value goes to the web path.
            ' Inside this path the stored state decides the action, not value. A stored state of 0
            ' writes 0 and deletes date values. Any nonzero state writes 1 and sets date values. A
            ' non-numeric state makes CDbl throw, which is caught below.
            If value = 0 Or value = 1 Then
                ' EDIT 7/23/13
                If CDbl(strExceptionState) = 0 Then
                    ' The computer value is written first, and the date-value procedure then runs
                    ' with the EventTarget payload. Both calls go through objHost.GetDataSet as
                    ' literal CALL statements.
                    objHost.GetDataSet(String.Format("CALL TW_SetComputerValues" & strCommand_UNDO_No))
                    commandOption = "TW_DeleteDateValues"
                    WriteTwActionLog("Removed computer exception from policy \'" & objTwExceptionObject.textboxpolicyName & "\'.")
                Else
                    objHost.GetDataSet(String.Format("CALL TW_SetComputerValues" & strCommand_UNDO_Yes))
                    commandOption = "TW_SetDateValues"
                    WriteTwActionLog("Applied computer exception to policy \'" & objTwExceptionObject.textboxpolicyName & "\'.")
                End If
                ' commandOption is always set by one of the two branches above, so this CALL
                ' targets either TW_DeleteDateValues or TW_SetDateValues.
                objHost.GetDataSet(String.Format("CALL " & commandOption & strCommand))
            Else
                '==============================
                '=Otherwise, we have to use web
                '=method to apply policy changes
                '==============================
                Logevent("Using web method")
                Dim commandString As String = String.Empty
                ' The command is a comma-separated list: 12, then the computer ID, policy ID,
                ' current 12-hour time and value. For computer 42, policy 7, 3:05 PM and value 60
                ' it is "12,42,7,03:05 PM,60". The "hh" format keeps the leading zero.
                commandString = "12," & mComputerID.ToString & "," & intPolicyID.ToString & "," & Date.Now.ToString("hh:mm tt") & "," & value.ToString
                Dim enCommand As String = String.Empty
                Dim xferKey As String = String.Empty

                Dim SQLCommand As String = "SELECT XferKey FROM plugin_tw_properties;"

                ' The key used to transform the command is read fresh from plugin_tw_properties on
                ' every call rather than cached.
                xferKey = objHost.GetSQL(SQLCommand)

                Using MyTextConvert As New TextConvert
                    ' TextConvert.CreateString combines the command with the key. The result is
                    ' then URL-encoded before wCall.IssueSvrCmd receives it. Both helper objects
                    ' are disposed by their Using blocks.
                    enCommand = MyTextConvert.CreateString(commandString.ToString, xferKey.ToString)
                End Using
                enCommand = HttpUtility.UrlEncode(enCommand.ToString)
                Dim strAnswer As String = String.Empty
                Using Mywcall As New wCall
                    strAnswer = Mywcall.IssueSvrCmd(enCommand)
                    Logevent("==WC12 Received: " & strAnswer.ToString)
                End Using

                ' An empty reply, or "false" in any letter case, is treated as failure. The user
                ' is shown a warning and Exit Sub skips the action log, the undo log, the 1062
                ' command and the commands-table insert.
                If String.IsNullOrEmpty(strAnswer) OrElse strAnswer.ToString.ToLower = "false" Then
                    Logevent("Failing attempt to apply temporary computer exception")
                    MessageBox.Show("An error occurred when attempting to apply the temporary exception.  The exception is not active.", "Temporary Exception Failure", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                ' The loop runs 151 times with a 10 ms sleep, so it waits about 1.5 seconds while
                ' DoEvents keeps the window painting. Because DoEvents processes pending messages,
                ' other control events, including another undo event, can run during this wait.
                For x = 0 To 150
                    Threading.Thread.Sleep(10)
                    Application.DoEvents()
                Next
                ' This action log line is written only when the web reply was neither empty nor
                ' "false".
                WriteTwActionLog("Applied temporary computer exception to policy \'" & objTwExceptionObject.textboxpolicyName & "\'.")

            End If
            ' Both the 0/1 path and a successful web path reach this point.
            Logevent("UNDO issued from computer screen, target: " & intPolicyID.ToString)

            ' send agent a command to action the changes immediately
            If CDbl(strExceptionState) <> 0 Then
                ' Command 1062 with parameters "0,<policy ID>" is sent only when the state read at
                ' the start was nonzero. For a stored state of 0, only the commands-table row
                ' below is queued.
                objHost.SendCommand(mComputerID, 1062, "0," & intPolicyID)

            End If
            ' Every completed path queues command 22 for this computer, with empty parameters and
            ' output and a status of '0'.
            objHost.GetSQL(String.Format("INSERT INTO commands (ComputerId, Command, Parameters, Status, Output) VALUES ('" & mComputerID & "','22','','0','');"))

        Catch ex As Exception
            ' Errors anywhere in the prompt, including late-binding failures, CDbl on a
            ' non-numeric state, database calls or the web call, are logged and reported here. The
            ' event handler that called this method never sees them.
            Logevent(Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim WEH As New SerialKeyHelpers
            WEH.PhoneErrorHome(objHost, "ucComputerScreen." & Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    'Pass hooks to Undo to objExceptionObject using value as UNDO state.
    Public Sub OnSwitchConfirm1(value As Integer) Handles ComputerPolicyException1.UndoActionEvent
        ' Wired by Handles to control 1's UndoActionEvent. Control 1 is the one the assign methods
        ' fill for policy ID 2.
        Try
            PromptComputerUndo(ComputerPolicyException1, value)
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim WEH As New SerialKeyHelpers
            WEH.PhoneErrorHome(objHost, "ucComputerScreen." & Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles control 2, which the assign methods map from policy ID 3. The value is forwarded
    ''' unchanged, so 0 or 1 takes the stored-procedure path and anything else takes the web path.
    ''' </summary>
    Public Sub OnSwitchConfirm2(value As Integer) Handles ComputerPolicyException2.UndoActionEvent
        Try
            PromptComputerUndo(ComputerPolicyException2, value)
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim WEH As New SerialKeyHelpers
            WEH.PhoneErrorHome(objHost, "ucComputerScreen." & Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles control 3, which the assign methods fill for policy ID 51 rather than 3. The handler
    ''' number follows the control, not the policy ID.
    ''' </summary>
    Public Sub OnSwitchConfirm3(value As Integer) Handles ComputerPolicyException3.UndoActionEvent
        Try
            PromptComputerUndo(ComputerPolicyException3, value)
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim WEH As New SerialKeyHelpers
            WEH.PhoneErrorHome(objHost, "ucComputerScreen." & Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles control 4, which is mapped from policy ID 4. This is one of the few controls whose
    ''' number equals its policy ID.
    ''' </summary>
    Public Sub OnSwitchConfirm4(value As Integer) Handles ComputerPolicyException4.UndoActionEvent
        Try
            PromptComputerUndo(ComputerPolicyException4, value)
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim WEH As New SerialKeyHelpers
            WEH.PhoneErrorHome(objHost, "ucComputerScreen." & Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles control 5, which the assign methods fill for policy ID 52.
    ''' </summary>
    Public Sub OnSwitchConfirm5(value As Integer) Handles ComputerPolicyException5.UndoActionEvent
        Try
            PromptComputerUndo(ComputerPolicyException5, value)
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim WEH As New SerialKeyHelpers
            WEH.PhoneErrorHome(objHost, "ucComputerScreen." & Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles control 6, which is mapped from policy ID 5. The Try here wraps a call that already
    ''' catches its own errors.
    ''' </summary>
    Public Sub OnSwitchConfirm6(value As Integer) Handles ComputerPolicyException6.UndoActionEvent
        Try
            PromptComputerUndo(ComputerPolicyException6, value)
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim WEH As New SerialKeyHelpers
            WEH.PhoneErrorHome(objHost, "ucComputerScreen." & Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles control 7, which the assign methods map from policy ID 6.
    ''' </summary>
    Public Sub OnSwitchConfirm7(value As Integer) Handles ComputerPolicyException7.UndoActionEvent

        Try
            PromptComputerUndo(ComputerPolicyException7, value)
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim WEH As New SerialKeyHelpers
            WEH.PhoneErrorHome(objHost, "ucComputerScreen." & Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles control 8, which receives dates for policy ID 27, so an undo here acts on that
    ''' control's PolicyTWID.
    ''' </summary>
    Public Sub OnSwitchConfirm8(value As Integer) Handles ComputerPolicyException8.UndoActionEvent
        Try
            PromptComputerUndo(ComputerPolicyException8, value)
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim WEH As New SerialKeyHelpers
            WEH.PhoneErrorHome(objHost, "ucComputerScreen." & Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles control 9, which the assign methods fill for policy ID 7.
    ''' </summary>
    Public Sub OnSwitchConfirm9(value As Integer) Handles ComputerPolicyException9.UndoActionEvent
        Try
            PromptComputerUndo(ComputerPolicyException9, value)
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim WEH As New SerialKeyHelpers
            WEH.PhoneErrorHome(objHost, "ucComputerScreen." & Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles control 10, which is mapped from policy ID 8.
    ''' </summary>
    Public Sub OnSwitchConfirm10(value As Integer) Handles ComputerPolicyException10.UndoActionEvent
        Try
            PromptComputerUndo(ComputerPolicyException10, value)
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim WEH As New SerialKeyHelpers
            WEH.PhoneErrorHome(objHost, "ucComputerScreen." & Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles control 11, which is mapped from policy ID 9.
    ''' </summary>
    Public Sub OnSwitchConfirm11(value As Integer) Handles ComputerPolicyException11.UndoActionEvent
        Try
            PromptComputerUndo(ComputerPolicyException11, value)
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim WEH As New SerialKeyHelpers
            WEH.PhoneErrorHome(objHost, "ucComputerScreen." & Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles control 12, which is mapped from policy ID 10. The error handling matches the other
    ''' handlers: log, then report through PhoneErrorHome.
    ''' </summary>
    Public Sub OnSwitchConfirm12(value As Integer) Handles ComputerPolicyException12.UndoActionEvent
        Try
            PromptComputerUndo(ComputerPolicyException12, value)
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim WEH As New SerialKeyHelpers
            WEH.PhoneErrorHome(objHost, "ucComputerScreen." & Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

End Class

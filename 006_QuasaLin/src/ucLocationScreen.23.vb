' Implements the undo side of a location screen. Each of the twenty-five policy controls'
' UndoButtonPressed events is routed to PromptLocationUndo, and the public helpers do the undo
' work itself. ModEvent builds a comma-separated command from a numeric code, mLocationID and the
' event fields, passes it with the XferKey value through TextConvert, URL-encodes it and sends it
' with wCall. TransmitUndoCommandToTarget and ExecuteUnpromptedUndo write the undo straight to the
' database through objHost and then refresh configuration for the location. ManualUndoCleanUp
' clears a control's in-memory policy fields, and getTempExceptCancelSQL cuts one statement out of
' a SQL batch. The methods wrap their work in Try blocks that log failures and report them with
' SerialKeyHelpers.PhoneErrorHome.
Imports System.Drawing.Drawing2D
Imports System.Reflection
Imports System.Web
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Interfaces.Common
Imports Interfaces.Cryptor
Imports Interfaces.Enumerators
Imports Interfaces.TimeManagement

Partial Public Class ucLocationScreen
    Inherits System.Windows.Forms.UserControl
#Region "Undo Command-specific "

    ''' <summary>
    ''' Returns True only when the server reply is non-empty and is not "false" in any letter case.
    ''' The early ModEvent = False stays the result for a missing XferKey value, for a thrown
    ''' exception and for a negative reply.
    ''' </summary>
    Public Function ModEvent(ColumnTWID As String, timeRightNow As String, delayLength As String, modifiedAsc1 As String, TargetTypeID As String, RemoveIt As Boolean, Optional ExtUndo As Boolean = False) As Boolean
        ModEvent = False
        Try
            Dim myResult As String = String.Empty

            ' The XferKey value read here is the second input to CreateString below. Without it no
            ' command can be built, so an empty reply ends the call with False before anything is
            ' sent.
            Dim sqlCmdXfer As String = "SELECT XferKey FROM plugin_tw_properties;"

            myResult = objHost.GetSQL(sqlCmdXfer.ToString)

            If String.IsNullOrEmpty(myResult.ToString) Then
                Logevent("ModEvent key request returned nothing")
                Exit Function
            End If

            ' The five event fields are joined in fixed order with commas and no escaping, so a
            ' comma inside any value cannot be told apart from a separator. For example,
            ' ColumnTWID "C5", timeRightNow "t", delayLength "30", modifiedAsc1 "a" and
            ' TargetTypeID "9" give "C5,t,30,a,9".
            Dim paramsToSend As String = ColumnTWID.ToString + "," + timeRightNow.ToString + "," + delayLength.ToString + "," + modifiedAsc1.ToString + "," + TargetTypeID.ToString

            Logevent("paramsToSend: " + paramsToSend.ToString())

            ' Later checks override earlier ones when the command code is picked. RemoveIt gives
            ' code 1 with only the column ID, otherwise code 2 carries all parameters; ExtUndo
            ' replaces either with 15, and a timeRightNow of "xUndoDel" replaces everything with
            ' 16. With mLocationID 12 and the values above, RemoveIt False gives
            ' "2,12,C5,t,30,a,9" and RemoveIt True gives "1,12,C5".
            Dim cmdToSend As String = String.Empty
            If RemoveIt <> False Then
                cmdToSend = "1," & mLocationID.ToString & "," & ColumnTWID.ToString
            Else
                cmdToSend = "2," & mLocationID.ToString & "," & paramsToSend.ToString
            End If

            If ExtUndo Then
                cmdToSend = "15," & mLocationID.ToString & "," & paramsToSend.ToString
            End If

            ' This check runs last, so it wins even when ExtUndo is set. Unlike codes 1, 2 and 15,
            ' its string puts a space after the first two commas, for example "16, 12,
            ' C5,xUndoDel,30,a,9".
            If timeRightNow = "xUndoDel" Then
                cmdToSend = "16, " & mLocationID.ToString & ", " & paramsToSend.ToString
            End If

            Dim outstring As String = String.Empty
            ' CreateString combines the command with the XferKey value, and the Using block
            ' disposes the converter as soon as the string is built.
            Using MyConverter As New QuasaLin.TWMath.TextConvert
                outstring = MyConverter.CreateString(cmdToSend.ToString, myResult.ToString)
            End Using


            ' The converted string is URL-encoded before sending, so characters such as +, / or =
            ' reach IssueSvrCmd as percent escapes and spaces become +.
            outstring = HttpUtility.UrlEncode(outstring.ToString)

            Dim myReturn As String = String.Empty
            ' The Using block disposes wCall once the reply is read. The reply is logged whatever
            ' it is, before it is judged below.
            Using wcCall As New wCall
                myReturn = wcCall.IssueSvrCmd(outstring)
                Logevent("==WC2 Received: " + myReturn.ToString)
            End Using
            ' A reply of "False", "FALSE" or an empty string counts as failure. Any other text,
            ' including an error message, counts as success.
            If String.IsNullOrEmpty(myReturn) = False AndAlso myReturn.ToString.ToLower <> "false" Then
                Return True
            End If
        Catch ex As Exception
            ' The failure is reported under the method's reflected signature and logged with the
            ' base exception, after which the function returns False.
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Writes an undo for one policy control directly through SQL. The mask derived from the
    ''' control, the location and the control's Tag go to TW_LocationUndo, and the same mask then
    ''' goes to TW_LocationConfigUpdate. policyObject is late-bound, so any object exposing
    ''' TargetsAllComputers, Name and Tag works, and a missing member throws at run time into the
    ''' Catch.
    ''' </summary>
    Public Sub TransmitUndoCommandToTarget(policyObject As Object)
        Logevent(MethodBase.GetCurrentMethod().ToString() + " STARTING")
        Dim undoMask As Integer
        Try
            Dim targetsAllComputers As Nullable(Of Boolean) = policyObject.TargetsAllComputers

            ' For a Nullable Boolean, both = True and = False yield Nothing when the value is
            ' unset, and If treats Nothing as false. An unset value therefore falls through to the
            ' Is Nothing branch and gets mask 4, while True gives 1 and False gives 2.
            If targetsAllComputers = True Then
                undoMask = 1
            ElseIf targetsAllComputers = False Then
                undoMask = 2
            ElseIf targetsAllComputers Is Nothing Then
                undoMask = 4
            End If
            ' The name check runs after the TargetsAllComputers mapping and overrides it, so a
            ' control named "PolicyControl13" sends 3 whatever its TargetsAllComputers value.
            If policyObject.Name = "PolicyControl13" Then
                undoMask = 3
            End If

            Dim strUndoSQL As String = Nothing

            Logevent("CALL TW_LocationUndo(" + mLocationID.ToString + ", " + CStr(undoMask) + ", " + CStr(CInt(policyObject.tag)) + ")")
            ' CInt needs a Tag convertible to an integer; a Tag such as "abc" throws here, before
            ' either SQL call runs. With mLocationID 12, mask 2 and Tag 5 the text is "CALL
            ' TW_LocationUndo(12, 2, 5)".
            strUndoSQL = "CALL TW_LocationUndo(" + mLocationID.ToString + ", " + CStr(undoMask) + ", " + CStr(CInt(policyObject.tag)) + ")"
            ' String.Format gets no arguments and the text holds no braces, so it returns the text
            ' unchanged.
            objHost.SetSQL(String.Format(strUndoSQL))

            '+ Write the config GHOST here, too
            '+ CONFIG GHOST:
            Logevent("UPDATE CONFIG HERE: CALL TW_LocationConfigUpdate(" + CStr(undoMask) + ", " + mLocationID.ToString() + ");")
            ' The config update runs only after the undo call has returned; if SetSQL throws for
            ' the undo, the Catch skips this step. Its argument order is mask first and then
            ' location, the reverse of TW_LocationUndo.
            Dim configUpdateSQL As String = "CALL TW_LocationConfigUpdate(" + CStr(undoMask) + ", " + mLocationID.ToString() + ");"
            objHost.SetSQL(String.Format(configUpdateSQL))

        Catch ex As Exception
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message & " Policy Object: " & policyObject.name)
        End Try
    End Sub

    ''' <summary>
    ''' Undoes a policy column without asking. It deletes the column's date values for the location,
    ''' sets the column's value to 0 and then runs UpdateComputerConfigs, in that order.
    ''' </summary>
    Public Sub ExecuteUnpromptedUndo(policyColumnName As String)
        If writeErrorLogs = True Then
            Logevent("Running ExecuteUnpromptedUndo(" & policyColumnName & ")")
        End If
        Try
            ' policyColumnName goes into a single-quoted SQL literal below, so its single quotes
            ' are doubled and Nothing becomes an empty field. For example, Col'A becomes Col''A
            ' inside the EventTarget field.
            Dim xParams As String = "<Table>" + Environment.NewLine + "    <field name=EventTarget>" + If(policyColumnName, String.Empty).Replace("'", "''") + "</field>" + Environment.NewLine + "</Table>"

            ' Here the column name becomes the field's name with value 0. This fragment sits in a
            ' double-quoted literal, so double quotes are doubled instead (Col"A becomes Col""A)
            ' and single quotes pass through unchanged.
            Dim xData As String = "<Table>" + Environment.NewLine + "    <field name=" + If(policyColumnName, String.Empty).Replace("""", """""") + ">0</field>" + Environment.NewLine + "</Table>"

            ' Deleting the date values runs before the 0 value is written, and neither GetDataSet
            ' result is used. Because the whole text is passed to String.Format as its format
            ' string, a column name containing { or } makes it throw FormatException into the
            ' Catch before any SQL is sent.
            objHost.GetDataSet(String.Format("CALL TW_DeleteDateValues('" + xParams + "'," & mLocationID & ",0);"))
            objHost.GetDataSet(String.Format("CALL TW_SetLocationValues(""" & xData & """, " & mLocationID & ");"))

            '+ runs policy thread
            UpdateComputerConfigs(mLocationID)

        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Resets a policy control's in-memory fields after the undo SQL has already run; it issues no
    ''' SQL itself. sender is late-bound, so each assignment is resolved at run time, and if one
    ''' throws, the fields already cleared stay cleared.
    ''' </summary>
    Public Sub ManualUndoCleanUp(sender As Object)
        If writeErrorLogs Then Logevent("Running ManualUndoCleanUp(" & sender.PolicyDisplayName & ")")
        Try
            '+ We've already done the undo SQL - let's reset this object to no policy at all and it'll snap back to NO DATA ENTRY.
            sender.PolicyExtraData1 = Nothing
            sender.PolicyExtraData2 = Nothing
            sender.PolicyExtraData3 = Nothing
            sender.associatedText1 = Nothing
            sender.associatedText2 = Nothing
            sender.associatedText3 = Nothing
            sender.PolicyDateOnDB = Nothing
            sender.PolicyDateOnScreen = Nothing
            ' These two flags are set last, after every data, text and date field is already
            ' Nothing, so any setter that reacts to them sees the cleared values.
            sender.PolicyStateOnDB = False
            sender.PolicySaveClicked = True
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Returns the part of strSQL from the first "DELETE FROM" up to, but not including, the first
    ''' "OPEN" after it; both searches are case-sensitive. For example, "SET x; DELETE FROM t WHERE
    ''' id=3; OPEN c" gives "DELETE FROM t WHERE id=3; ".
    ''' </summary>
    Public Function getTempExceptCancelSQL(strSQL As String) As String
        Dim exceptCancelStrip As String = String.Empty
        Logevent("Location getTempExceptCancel received: " & strSQL.ToString)
        Try
            '+ all except cancels start with "DELETE FROM"
            Dim eCBegin = strSQL.IndexOf("DELETE FROM")
            ' Searching from eCBegin ignores any "OPEN" that comes before the DELETE. If "DELETE
            ' FROM" is absent, eCBegin is -1 and IndexOf throws; if "OPEN" is absent, eCEnd is -1
            ' and Substring throws. In either case the Catch logs the error and the empty string
            ' is returned.
            Dim eCEnd = strSQL.IndexOf("OPEN", eCBegin)
            exceptCancelStrip = strSQL.Substring(eCBegin, eCEnd - eCBegin)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
        Return exceptCancelStrip
    End Function

    ''' <summary>
    ''' Each UndoButtonPressed handler from here to PolicyControl25 passes its own control field,
    ''' not sender, to PromptLocationUndo, so the prompt always works on the control the handler is
    ''' bound to. A failure is logged and reported and does not propagate back to the raising
    ''' control.
    ''' </summary>
    Public Sub Policy_UNDO_PolicyControl1(sender As Object) Handles PolicyControl1.UndoButtonPressed
        Try
            PromptLocationUndo(PolicyControl1)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
    Public Sub Policy_UNDO_PolicyControl2(sender As Object) Handles PolicyControl2.UndoButtonPressed
        Try
            PromptLocationUndo(PolicyControl2)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
    Public Sub Policy_UNDO_PolicyControl3(sender As Object) Handles PolicyControl3.UndoButtonPressed
        Try
            PromptLocationUndo(PolicyControl3)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
    Public Sub Policy_UNDO_PolicyControl4(sender As Object) Handles PolicyControl4.UndoButtonPressed
        Try
            PromptLocationUndo(PolicyControl4)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
    Public Sub Policy_UNDO_PolicyControl5(sender As Object) Handles PolicyControl5.UndoButtonPressed
        Try
            PromptLocationUndo(PolicyControl5)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
    Public Sub Policy_UNDO_PolicyControl6(sender As Object) Handles PolicyControl6.UndoButtonPressed
        Try
            PromptLocationUndo(PolicyControl6)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
    Public Sub Policy_UNDO_PolicyControl7(sender As Object) Handles PolicyControl7.UndoButtonPressed
        Try
            PromptLocationUndo(PolicyControl7)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
    Public Sub Policy_UNDO_PolicyControl8(sender As Object) Handles PolicyControl8.UndoButtonPressed
        Try
            PromptLocationUndo(PolicyControl8)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
    Public Sub Policy_UNDO_PolicyControl9(sender As Object) Handles PolicyControl9.UndoButtonPressed
        Try
            PromptLocationUndo(PolicyControl9)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
    Public Sub Policy_UNDO_PolicyControl10(sender As Object) Handles PolicyControl10.UndoButtonPressed
        Try
            PromptLocationUndo(PolicyControl10)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
    Public Sub Policy_UNDO_PolicyControl11(sender As Object) Handles PolicyControl11.UndoButtonPressed
        Try
            PromptLocationUndo(PolicyControl11)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
    Public Sub Policy_UNDO_PolicyControl12(sender As Object) Handles PolicyControl12.UndoButtonPressed
        Try
            PromptLocationUndo(PolicyControl12)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' This handler is wired like the others. The special treatment of the name "PolicyControl13"
    ''' happens only in TransmitUndoCommandToTarget's mask choice.
    ''' </summary>
    Public Sub Policy_UNDO_PolicyControl13(sender As Object) Handles PolicyControl13.UndoButtonPressed
        Try
            PromptLocationUndo(PolicyControl13)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
    Public Sub Policy_UNDO_PolicyControl14(sender As Object) Handles PolicyControl14.UndoButtonPressed
        Try
            PromptLocationUndo(PolicyControl14)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
    Public Sub Policy_UNDO_PolicyControl15(sender As Object) Handles PolicyControl15.UndoButtonPressed
        Try
            PromptLocationUndo(PolicyControl15)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
    Public Sub Policy_UNDO_PolicyControl16(sender As Object) Handles PolicyControl16.UndoButtonPressed
        Try
            PromptLocationUndo(PolicyControl16)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
    Public Sub Policy_UNDO_PolicyControl17(sender As Object) Handles PolicyControl17.UndoButtonPressed
        Try
            PromptLocationUndo(PolicyControl17)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
    Public Sub Policy_UNDO_PolicyControl18(sender As Object) Handles PolicyControl18.UndoButtonPressed
        Try
            PromptLocationUndo(PolicyControl18)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
    Public Sub Policy_UNDO_PolicyControl19(sender As Object) Handles PolicyControl19.UndoButtonPressed
        Try
            PromptLocationUndo(PolicyControl19)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
    Public Sub Policy_UNDO_PolicyControl20(sender As Object) Handles PolicyControl20.UndoButtonPressed
        Try
            PromptLocationUndo(PolicyControl20)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
    Public Sub Policy_UNDO_PolicyControl21(sender As Object) Handles PolicyControl21.UndoButtonPressed
        Try
            PromptLocationUndo(PolicyControl21)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
    Public Sub Policy_UNDO_PolicyControl22(sender As Object) Handles PolicyControl22.UndoButtonPressed
        Try
            PromptLocationUndo(PolicyControl22)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
    Public Sub Policy_UNDO_PolicyControl23(sender As Object) Handles PolicyControl23.UndoButtonPressed
        Try
            PromptLocationUndo(PolicyControl23)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
    Public Sub Policy_UNDO_PolicyControl24(sender As Object) Handles PolicyControl24.UndoButtonPressed
        Try
            PromptLocationUndo(PolicyControl24)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' This is the last handler. A twenty-sixth policy control would need its own handler of this
    ''' shape, because nothing else in this file connects controls to PromptLocationUndo.
    ''' </summary>
    Public Sub Policy_UNDO_PolicyControl25(sender As Object) Handles PolicyControl25.UndoButtonPressed
        Try
            PromptLocationUndo(PolicyControl25)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim phoneHome As New SerialKeyHelpers
            phoneHome.PhoneErrorHome(objHost, "ucLocationScreen." + MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
        End Try
    End Sub
#End Region
End Class

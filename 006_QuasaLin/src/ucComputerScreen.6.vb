' Gives a per-computer user control a set of action buttons that reflect the progress of remote
' commands by polling the database and swapping button images, and that apply or remove every
' policy exception for the computer. PollStatus reads the latest row in the commands table for
' command 1062 (or 1064 for button 5) until its Status reaches 3 or the cancel flag is set. It
' then either finishes the action for the button held in ButtId or rolls it back. Each outcome
' resets the matching "BeenClicked" flag, updates the plugin_tw_ButtonStatus row and re-enables
' buttons. The two exception buttons build tagged table strings with GetDynamicConfigs and pass
' them to stored procedures, with SupressDependencyAlerts held True while the database is being
' changed.
Partial Public Class ucComputerScreen
    Inherits System.Windows.Forms.UserControl

    'Have the client check the database on a timed interval for the status
    Private Sub PollStatus()

        ' Holds the Output column of the newest command row; the value "ERR" turns an otherwise
        ' completed status into the rollback path, and the Isolate button reads numeric codes from
        ' it.
        Dim cmdOutput As String = ""
        Dim DateUpdated As DateTime = DateTime.Now
        ' Starts at 0 so the loop runs at least once; it is overwritten on each pass by the Status
        ' column of the newest matching command row.
        Dim Validated As Integer = 0

        Try


            Logevent("ButtonID: " & ButtId.ToString)
            Dim btnImage As ImageList = Nothing
            Dim btnImageObj As Object = Nothing

            ' Maps the numeric button id to the button whose image is swapped and the ImageList
            ' supplying its stages; id 7 has no branch here.
            If ButtId = 1 Then
                btnImageObj = btnIsolate
                btnImage = btnIsolateImages

            End If
            If ButtId = 2 Then
                btnImageObj = btnLockout
                btnImage = btnLockoutImages

            End If
            If ButtId = 3 Then
                btnImageObj = btnScreensaver
                btnImage = btnScreensaveImages

            End If
            If ButtId = 4 Then
                btnImageObj = btnAnnihilate
                btnImage = btnAnnihilateImages

            End If
            If ButtId = 5 Then
                btnImageObj = btnAppDataScan
                btnImage = btnAppDataScanImages

            End If
            If ButtId = 6 Then
                btnImageObj = btnGetLogs
                btnImage = btnLogImages

            End If
            If ButtId = 8 Then
                btnImageObj = btnResetPass
                btnImage = btnResetImages

            End If
            'set the command id value.
            Dim cmdId As Integer = 1062
            ' Only the AppData scan button (5) is tracked through command 1064; every other button
            ' follows command 1062, and the rollback path at the end chooses the same way.
            If ButtId = 5 Then cmdId = 1064

            ' Both queries take only the most recently updated row for this computer and command,
            ' so an older finished command cannot stand in for the one just sent.
            Dim sSQL As String = "SELECT Status FROM commands WHERE ComputerId = '" & mComputerID & "' AND Command = '" & cmdId & "' ORDER BY DateUpdated DESC LIMIT 1;"
            Dim rSQL As String = "SELECT Output FROM commands WHERE ComputerId = '" & mComputerID & "' AND Command = '" & cmdId & "' ORDER BY DateUpdated DESC LIMIT 1;"

            Logevent("StatSQL: " & sSQL.ToString)

            ' Stops when the status reaches 3 or the cancel flag is set. Nothing in the loop sets
            ' buttonIsCanceled, so cancellation depends on other code changing it between polls.
            While Not Validated = 3 And Not buttonIsCanceled

                ' CInt needs a numeric status; a value it cannot convert throws, and the Catch at
                ' the end of the method handles it.
                Validated = CInt(objHost.GetSQL(sSQL))
                cmdOutput = objHost.GetSQL(rSQL)

                ' Pauses between polls so the database is queried once per wait interval rather
                ' than in a tight loop.
                wait(1)
                ' Status 0 and 1 both show image 1 and status 2 shows image 2; for example, a
                ' sequence 0, 1, 2, 3 shows image 1, image 1, image 2, and then leaves the loop.
                ' Any other value leaves the image as it was.
                If Validated = 0 Then
                    btnImageObj.Image = btnImage.Images(1)
                ElseIf Validated = 1 Then
                    btnImageObj.Image = btnImage.Images(1)
                ElseIf Validated = 2 Then
                    btnImageObj.Image = btnImage.Images(2)

                End If
            End While

            ' Completion means status 3 without "ERR" output. A cancel with a status below 3, or
            ' status 3 with "ERR", goes to the Else branch. If the cancel flag was set while
            ' status also reached 3, the code comes here, and the cancel-specific blocks below
            ' handle it.
            If Validated = 3 And Not cmdOutput = "ERR" Then
                Logevent("TW_Button Command Completed Successfully")

                ' For the Get Logs button, the log text is stored in the TempLog column and has to
                ' be copied out into a local file before it is shown.
                If ButtId = 6 Then

                    Dim logSql As String = "SELECT TempLog FROM plugin_tw_properties;"
                    Dim delTempSql As String = "UPDATE plugin_tw_properties SET TempLog = NULL;"
                    Dim twLogs As String = objHost.GetSQL(logSql.ToString)
                    ' Expands to the Windows temp folder, so every fetch uses the same fixed file
                    ' path.
                    Dim log As String = Environment.ExpandEnvironmentVariables("%windir%\temp\TWLogs.txt")
                    ' Deleting the old file first means the append-mode writer below starts from
                    ' an empty file, and each fetch shows only the newest logs.
                    If IO.File.Exists(log.ToString) Then
                        My.Computer.FileSystem.DeleteFile(log)
                    End If

                    Using sw As IO.StreamWriter = New IO.StreamWriter(log.ToString, True)
                        sw.WriteLine(twLogs)
                    End Using

                    ' Clears TempLog once it has been written to disk, so the next fetch does not
                    ' show the same text again.
                    objHost.SetSQL(delTempSql.ToString)

                    ' Opens the written file in Notepad so the user can read it; the rest of the
                    ' method goes on without waiting for Notepad.
                    Process.Start("notepad.exe", log.ToString)
                    Logevent("Logs displayed.")

                End If
                ' A completed Isolate that was not canceled first shows image 3, unlocks the other
                ' action buttons, and then switches on the output code reported by the remote.
                If ButtId = 1 And IsolateBeenClicked And Not buttonIsCanceled Then
                    objHost.GetSQL("SELECT ButtonStat FROM plugin_tw_ButtonStatus WHERE ButtonId = 1 AND ComputerId = " & mComputerID)
                    ' Image 3 stays as the final state for any output code not matched below, and
                    ' also for codes 4 and 9, which mean the machine is still isolated.
                    btnIsolate.Image = btnIsolateImages.Images(3)
                    btnIsolate.Refresh()
                    IsolateBeenClicked = False
                    btnAnnihilate.Enabled = True
                    btnScreensaver.Enabled = True
                    btnLockout.Enabled = True
                    btnGetLogs.Enabled = True

                    Logevent("CmdOutput: " & cmdOutput.ToString)

                    ' Codes that mean isolation did not happen (IsolateError, 5, 6, 7, 8, 10) put
                    ' back image 0, delete the button status row and show a message. Code 4
                    ' instead marks the row as state 3.
                    If cmdOutput = "IsolateError" Then
                        btnIsolate.Image = btnIsolateImages.Images(0)
                        btnIsolate.Refresh()
                        objHost.SetSQL("DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " And ButtonId = 1")
                        MsgBox("Something went wrong while trying to Isolate the remote computer. Please reference Command output for details", vbSystemModal, "Critical")

                    ElseIf cmdOutput = "4" Then

                        ' Output "4" means the remote is already isolated, so the status row is
                        ' updated to ButtonStat 3 rather than deleted, and it survives the cleanup
                        ' at the end of this branch.
                        btnIsolate.Image = btnIsolateImages.Images(3)
                        btnIsolate.Refresh()
                        objHost.SetSQL("UPDATE plugin_tw_ButtonStatus SET ButtonStat = 3 WHERE ButtonId = 1 AND ComputerId = " & mComputerID)
                        MsgBox("This machine is already Isolated. Aborting", vbInformation, "Third Wall Isolate")

                    ElseIf cmdOutput = "5" Then

                        btnIsolate.Image = btnIsolateImages.Images(0)
                        btnIsolate.Refresh()
                        objHost.SetSQL("DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " And ButtonId = 1")
                        MsgBox("Automate Server detected. Will not Isolate the Automate server. Aborting", vbInformation, "Third Wall Isolate")

                    ElseIf cmdOutput = "6" Then

                        btnIsolate.Image = Me.btnIsolateImages.Images(0)
                        btnIsolate.Refresh()
                        objHost.SetSQL("DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " And ButtonId = 1")
                        MsgBox("Could not determine Automate server. Aborting", vbInformation, "Third Wall Isolate")

                    ElseIf cmdOutput = "7" Then

                        btnIsolate.Image = Me.btnIsolateImages.Images(0)
                        btnIsolate.Refresh()
                        objHost.SetSQL("DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " And ButtonId = 1")
                        MsgBox("Could not determine Automate server IP Address. Aborting", vbInformation, "Third Wall Isolate")

                    ElseIf cmdOutput = "8" Then

                        btnIsolate.Image = btnIsolateImages.Images(0)
                        btnIsolate.Refresh()
                        objHost.SetSQL("DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " And ButtonId = 1")
                        MsgBox("Unable to resolve Automate hostname. Aborting", vbInformation, "Third Wall Isolate")

                    ElseIf cmdOutput = "9" Then

                        ' Output "9" keeps the isolated image but does not touch the status row,
                        ' leaving it to the ButtonStat = 0 cleanup below.
                        btnIsolate.Image = btnIsolateImages.Images(3)
                        btnIsolate.Refresh()
                        MsgBox("Could not remove isolation, Computer remains isolated.", vbInformation, "Thirdwall Isolate")

                    ElseIf cmdOutput = "10" Then

                        btnIsolate.Image = btnIsolateImages.Images(0)
                        btnIsolate.Refresh()
                        objHost.SetSQL("DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " And ButtonId = 1")
                        MsgBox("Remote has exception stamp.  Isolate command aborted.", vbInformation, "Thirdwall Isolate")

                    End If
                    ' Repeats the flag reset and button enabling after the code checks, so the
                    ' final state does not depend on which code branch ran.
                    IsolateBeenClicked = False
                    btnAnnihilate.Enabled = True
                    btnScreensaver.Enabled = True
                    btnLockout.Enabled = True
                    btnGetLogs.Enabled = True

                End If
                ' Runs only when Isolate completed and the cancel flag was set too. The button
                ' goes back to image 0, and the flag is cleared so the next poll does not begin as
                ' canceled.
                If ButtId = 1 And IsolateBeenClicked And buttonIsCanceled Then
                    btnIsolate.Image = btnIsolateImages.Images(0)
                    btnIsolate.Refresh()
                    objHost.SetSQL("UPDATE plugin_tw_ButtonStatus SET ButtonStat = 3 WHERE ButtonId = 1 AND ButtonStat = 0 AND ComputerId = " & mComputerID)
                    IsolateBeenClicked = False
                    buttonIsCanceled = False
                    btnAnnihilate.Enabled = True
                    btnScreensaver.Enabled = True
                    btnLockout.Enabled = True
                End If
                ' Lockout success promotes its status row from 0 to 3, and the image moves to
                ' stage 3. The other action buttons that were disabled during the command are
                ' enabled again.
                If ButtId = 2 And LockoutBeenClicked And Not buttonIsCanceled Then
                    Logevent("Button 2 was a success. Changing it to 3")
                    btnLockout.Image = btnLockoutImages.Images(3)
                    btnLockout.Refresh()
                    objHost.SetSQL("UPDATE plugin_tw_ButtonStatus SET ButtonStat = 3 WHERE ButtonId = 2 AND ButtonStat = 0 AND ComputerId = " & mComputerID)
                    LockoutBeenClicked = False
                    btnAnnihilate.Enabled = True
                    btnScreensaver.Enabled = True
                    btnIsolate.Enabled = True
                End If
                ' The canceled Lockout case shows image 0 but still promotes a ButtonStat 0 row to
                ' 3, the same database change as the success case.
                If ButtId = 2 And LockoutBeenClicked And buttonIsCanceled Then
                    Logevent("Button 2 was Canceled. Changing it to 0")
                    btnLockout.Image = btnLockoutImages.Images(0)
                    btnLockout.Refresh()
                    objHost.SetSQL("UPDATE plugin_tw_ButtonStatus SET ButtonStat = 3 WHERE ButtonId = 2 AND ButtonStat = 0 AND ComputerId = " & mComputerID)
                    LockoutBeenClicked = False
                    buttonIsCanceled = False
                    btnAnnihilate.Enabled = True
                    btnScreensaver.Enabled = True
                    btnIsolate.Enabled = True
                End If
                ' Screensaver completion, whether canceled or not, deletes its status row; only
                ' the image (3 for success, 0 for cancel) and the cancel flag reset differ.
                If ButtId = 3 And SSBeenClicked And Not buttonIsCanceled Then
                    btnScreensaver.Image = btnScreensaveImages.Images(3)
                    btnScreensaver.Refresh()
                    objHost.SetSQL("DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " And ButtonId = 3")
                    SSBeenClicked = False
                End If
                If ButtId = 3 And SSBeenClicked And buttonIsCanceled Then
                    btnScreensaver.Image = btnScreensaveImages.Images(0)
                    btnScreensaver.Refresh()
                    objHost.SetSQL("DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " And ButtonId = 3")
                    buttonIsCanceled = False
                    SSBeenClicked = False
                End If
                ' Annihilate success uses image 2 rather than 3 as its finished stage and keeps
                ' its status row by promoting it to 3. A cancel deletes the row instead.
                If ButtId = 4 And AnnihilateBeenClicked And Not buttonIsCanceled Then
                    btnAnnihilate.Image = btnAnnihilateImages.Images(2)
                    btnAnnihilate.Refresh()
                    objHost.SetSQL("UPDATE plugin_tw_ButtonStatus SET ButtonStat = 3 WHERE ButtonId = 4 AND ButtonStat = 0 AND ComputerId = " & mComputerID)
                    AnnihilateBeenClicked = False
                End If
                If ButtId = 4 And AnnihilateBeenClicked And buttonIsCanceled Then
                    btnAnnihilate.Image = btnAnnihilateImages.Images(0)
                    btnAnnihilate.Refresh()
                    objHost.SetSQL("DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " And ButtonId = 4")
                    buttonIsCanceled = False
                    AnnihilateBeenClicked = False
                End If
                ' The AppData scan, Get Logs and Reset Password buttons each follow the same
                ' pattern: stage 3 on success, stage 0 on cancel, and their status row deleted in
                ' both cases.
                If ButtId = 5 And AppDataScanBeenClicked And Not buttonIsCanceled Then
                    btnAppDataScan.Image = btnAppDataScanImages.Images(3)
                    btnAppDataScan.Refresh()
                    objHost.SetSQL("DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " And ButtonId = 5")
                    AppDataScanBeenClicked = False
                End If
                If ButtId = 5 And AppDataScanBeenClicked And buttonIsCanceled Then
                    btnAppDataScan.Image = btnAppDataScanImages.Images(0)
                    btnAppDataScan.Refresh()
                    objHost.SetSQL("DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " And ButtonId = 5")
                    buttonIsCanceled = False
                    AppDataScanBeenClicked = False
                End If
                If ButtId = 6 And GetLogsBeenClicked And Not buttonIsCanceled Then
                    btnGetLogs.Image = btnLogImages.Images(3)
                    btnGetLogs.Refresh()
                    objHost.SetSQL("DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " And ButtonId = 6")
                    GetLogsBeenClicked = False
                End If
                If ButtId = 6 And GetLogsBeenClicked And buttonIsCanceled Then
                    btnGetLogs.Image = btnLogImages.Images(0)
                    btnGetLogs.Refresh()
                    objHost.SetSQL("DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " And ButtonId = 6")
                    buttonIsCanceled = False
                    GetLogsBeenClicked = False
                End If
                ' Once a Reset Password completes, any password still on display is no longer
                ' current, so the field is cleared, the copy link is hidden and the show button
                ' returns to its first image.
                If ButtId = 8 And ResetAdminPassClicked And Not buttonIsCanceled Then
                    btnResetPass.Image = btnResetImages.Images(3)
                    btnResetPass.Refresh()
                    objHost.SetSQL("DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " And ButtonId = 8")
                    ResetAdminPassClicked = False

                    If Not String.IsNullOrEmpty(TwapsDisplay.Text) Then
                        TwapsDisplay.Text = String.Empty
                        CopyClipLink.Visible = False
                        btnGetTwaps.Image = btnShowPassImages.Images(0)
                    End If
                End If
                If ButtId = 8 And ResetAdminPassClicked And buttonIsCanceled Then
                    btnResetPass.Image = btnResetImages.Images(0)
                    btnResetPass.Refresh()
                    objHost.SetSQL("DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " And ButtonId = 8")
                    buttonIsCanceled = False
                    ResetAdminPassClicked = False
                End If
                ' Final cleanup for the active button removes a status row still at ButtonStat 0.
                ' Rows promoted to 3 above, such as Lockout, Annihilate or Isolate code 4, stay in
                ' place.
                objHost.SetSQL("DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " AND ButtonId = " & ButtId & " AND ButtonStat = 0")


            Else
                ' Reached when the user canceled, or when the command reached status 3 with "ERR"
                ' output.
                Logevent("TW_Button Command was Canceled")

                ' Removes the unfinished rows of the same command id that the polling used, so a
                ' later poll does not pick up the abandoned command.
                If Not ButtId = 5 Then
                    objHost.SetSQL("DELETE FROM commands WHERE ComputerId= " & mComputerID & " AND Command= " & "1062" & " AND Status <> 3")
                End If

                If ButtId = 5 Then
                    objHost.SetSQL("DELETE FROM commands WHERE ComputerId= " & mComputerID & " AND Command= " & "1064" & " AND Status <> 3")
                End If

                ' Deletes every status row for this button and computer whatever its ButtonStat,
                ' unlike the success path, which removes only rows at 0.
                objHost.SetSQL("DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " AND ButtonId = " & ButtId)

                ' Each button shows its error image when the output was "ERR" and its idle image 0
                ' otherwise. The error index is 6 for Isolate, Lockout and Annihilate and 4 for
                ' the other buttons, matching each ImageList's layout.
                If ButtId = 1 Then
                    If cmdOutput = "ERR" Then
                        btnIsolate.Image = btnIsolateImages.Images(6)

                    Else
                        btnIsolate.Image = btnIsolateImages.Images(0)

                    End If

                    btnIsolate.Refresh()

                End If

                If ButtId = 2 Then
                    If cmdOutput = "ERR" Then
                        btnLockout.Image = btnLockoutImages.Images(6)

                    Else
                        btnLockout.Image = btnLockoutImages.Images(0)

                    End If
                    btnLockout.Refresh()

                End If

                If ButtId = 3 Then
                    If cmdOutput = "ERR" Then
                        btnScreensaver.Image = btnScreensaveImages.Images(4)

                    Else
                        btnScreensaver.Image = btnScreensaveImages.Images(0)

                    End If
                    btnScreensaver.Refresh()

                End If

                If ButtId = 4 Then
                    If cmdOutput = "ERR" Then
                        btnAnnihilate.Image = btnAnnihilateImages.Images(6)

                    Else
                        btnAnnihilate.Image = btnAnnihilateImages.Images(0)

                    End If
                    btnAnnihilate.Refresh()

                End If

                If ButtId = 5 Then
                    If cmdOutput = "ERR" Then
                        btnAppDataScan.Image = btnAppDataScanImages.Images(4)

                    Else
                        btnAppDataScan.Image = btnAppDataScanImages.Images(0)

                    End If
                    btnAppDataScan.Refresh()

                End If

                If ButtId = 6 Then
                    If cmdOutput = "ERR" Then
                        btnGetLogs.Image = btnLogImages.Images(4)

                    Else
                        btnGetLogs.Image = btnLogImages.Images(0)

                    End If
                    btnGetLogs.Refresh()

                End If

                If ButtId = 8 Then
                    If cmdOutput = "ERR" Then
                        btnResetPass.Image = btnResetImages.Images(4)

                    Else
                        btnResetPass.Image = btnResetImages.Images(0)

                    End If
                    btnResetPass.Refresh()

                End If

                ' After a rollback the listed action buttons are enabled again whichever button
                ' was active, since the code cannot tell which ones the click disabled.
                btnAnnihilate.Enabled = True
                btnScreensaver.Enabled = True
                btnIsolate.Enabled = True
                btnLockout.Enabled = True
                btnGetLogs.Enabled = True
                btnResetPass.Enabled = True

                btnImageObj = Nothing

                ' Clears every clicked flag, not just the active one, so no pending state carries
                ' over into the next command.
                IsolateBeenClicked = False
                LockoutBeenClicked = False
                SSBeenClicked = False
                AnnihilateBeenClicked = False
                AppDataScanBeenClicked = False
                GetLogsBeenClicked = False
                ResetAdminPassClicked = False

            End If


        Catch ex As Exception
            ' Any failure inside the polling, including CInt conversion or image index errors, is
            ' reported with the method name and message through SerialKeyHelpers.PhoneErrorHome
            ' instead of reaching the caller.
            Dim Hp As New SerialKeyHelpers
            Hp.PhoneErrorHome(objHost, "ucComputerScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Sets one button's image to the stage index given by btnStage, using the same id-to-button
    ''' map as PollStatus. An unmapped id changes nothing, and an index outside the ImageList throws
    ''' into the Catch below.
    ''' </summary>
    Private Sub ShowButtonProgress(ByVal sender As Object, ByVal e As System.EventArgs, ByVal ButtonId As Integer, ByVal btnStage As Integer)
        Try
            If ButtonId = 1 Then
                btnIsolate.Image = btnIsolateImages.Images(btnStage)

            End If
            If ButtonId = 2 Then
                btnLockout.Image = btnLockoutImages.Images(btnStage)

            End If
            If ButtonId = 3 Then
                btnScreensaver.Image = btnScreensaveImages.Images(btnStage)

            End If
            If ButtonId = 4 Then
                btnAnnihilate.Image = btnAnnihilateImages.Images(btnStage)

            End If
            If ButtonId = 5 Then
                btnAppDataScan.Image = btnAppDataScanImages.Images(btnStage)

            End If
            If ButtonId = 6 Then
                btnGetLogs.Image = btnLogImages.Images(btnStage)

            End If
            If ButtonId = 8 Then
                btnResetPass.Image = btnResetImages.Images(btnStage)

            End If

        Catch ex As Exception
            ' Logs the base exception together with the message before reporting it, so a bad
            ' stage index can be traced.
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim Hp As New SerialKeyHelpers
            Hp.PhoneErrorHome(objHost, "ucComputerScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the control's window handle is destroyed and disposes every child control.
    ''' </summary>
    Public Sub ucComputerScreen_unLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        Try
            ' Walks backwards because disposing a child control removes it from the Controls
            ' collection. Going forward would shift the remaining indices and skip every other
            ' control.
            For i As Integer = Me.Controls.Count - 1 To 0 Step -1
                Dim graphicSelect As Control = Me.Controls(i)
                graphicSelect.Dispose()
            Next
        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim Hp As New SerialKeyHelpers
            Hp.PhoneErrorHome(objHost, "ucComputerScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Puts every policy exception for this computer into the excepted state and sends the commands
    ''' that make the remote undo the matching policies.
    ''' </summary>
    Public Sub btnExceptAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExceptAll.Click
        Try

            Dim res As DialogResult = _
                MessageBox.Show("Are you sure you want to Except all policies for this computer?  If you choose to continue, all currently enabled policies will immediately be UNDONE on the remote.", _
                                "Full UNDO Confirm", _
                                MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Question)

            ' Nothing is changed unless the user confirms with Yes.
            If res = Windows.Forms.DialogResult.Yes Then

                'disable dependency notification.
                SupressDependencyAlerts = True

                'Returns a list. The tablestring on index 0 for config updates. The tablestring on index 1 for for history DateValue updating tables.
                Dim ListOfTableStrings As List(Of String) = GetDynamicConfigs(True)

                'Set the values for all exceptions.
                objHost.SetSQL("CALL TW_SetComputerValues('" & ListOfTableStrings(0) & "', " & mComputerID & ");")

                'Set the values for the last exception date.
                objHost.SetSQL("CALL TW_SetDateValues('" & ListOfTableStrings(1) & "', 0, " & mComputerID & ");")

                'enable dependency notification.
                SupressDependencyAlerts = False

                'send the command/update command set.
                objHost.SendCommand(mComputerID, 1062, "0,0")
                ' Queues a command 22 row with status 0 directly in the commands table, next to
                ' the command 1062 sent through the host just above.
                objHost.GetSQL(String.Format("INSERT INTO commands (ComputerId, Command, Parameters, Status, Output) VALUES ('" & mComputerID & "','22','','0','');"))

                'revalidate and update the enabled dates for all policies for this computer screen.
                getPolicyAppliedDates()

                ' The applied and exception dates are reloaded before updateComputerScreen, so the
                ' screen redraws with the values the stored procedures just wrote.
                getPolicyExceptionDates()

                updateComputerScreen()

                ' The action log records the change only after all database calls have succeeded;
                ' an exception before this point skips it.
                WriteTwActionLog("Excepted this computer from all policies.")

            End If

        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim Hp As New SerialKeyHelpers
            Hp.PhoneErrorHome(objHost, "ucComputerScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets every policy exception for this computer back to not excepted and deletes their
    ''' recorded exception dates.
    ''' </summary>
    Private Sub btnReverseExcept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReverseExcept.Click
        Try

            Dim res As DialogResult = _
                MessageBox.Show("Are you sure you want to Remove all exceptions that are currenly set for this computer?", _
                                "ThirdWall Confirm", _
                                MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Question)

            ' Unlike Except All, this path sends no command 1062 and does not reload dates or
            ' redraw the screen. It only queues the command 22 row.
            If res = Windows.Forms.DialogResult.Yes Then

                'disable dependency notification.
                SupressDependencyAlerts = True

                'Returns a list. The tablestring on index 0 for config updates. The tablestring on index 1 for for history DateValue updating tables.
                Dim ListOfTableStrings As List(Of String) = GetDynamicConfigs(False)

                'Set the values for all exceptions.
                objHost.SetSQL("CALL TW_SetComputerValues('" & ListOfTableStrings(0) & "', " & mComputerID & ");")

                'Remove the last exception dates.
                objHost.SetSQL("CALL TW_DeleteDateValues('" & ListOfTableStrings(1) & "', 0, " & mComputerID & ");")

                'enable dependency notification.
                SupressDependencyAlerts = False

                'send the update command set.
                objHost.GetSQL(String.Format("INSERT INTO commands (ComputerId, Command, Parameters, Status, Output) VALUES ('" & mComputerID & "','22','','0','');"))

                ' Written only after the stored procedure calls and the command insert have all
                ' run without an exception.
                WriteTwActionLog("Removed all exceptions from this computer.")

            End If

        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim Hp As New SerialKeyHelpers
            Hp.PhoneErrorHome(objHost, "ucComputerScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds two tagged strings from the direct child ComputerPolicyException controls: index 0
    ''' lists each table whose exception state must change together with the new value, and index 1
    ''' lists the same tables as EventTarget entries. If an exception is raised, the returned list
    ''' may hold fewer than two entries.
    ''' </summary>
    Public Function GetDynamicConfigs(AllExceptionsEnabled As Boolean) As List(Of String)
        Dim ListOfConfigs As New List(Of String)
        Dim TableString As String = "<Table>"
        Dim DateString As String = "<Table>"
        Dim exceptionStateOnDB As String

        Try

            ' "1" is the excepted state and "0" the not-excepted state; controls already in the
            ' target state are skipped.
            exceptionStateOnDB = "1"
            If Not AllExceptionsEnabled Then exceptionStateOnDB = "0"

            'Grab the associated exception/configs.
            For Each ctrl As Control In Me.Controls
                ' Only direct children of this control are checked; exception controls placed
                ' inside nested containers are not visited.
                If TypeOf (ctrl) Is BriteRen.Policy.Except.Control.ComputerPolicyException Then

                    Dim policyExceptionCtrl As BriteRen.Policy.Except.Control.ComputerPolicyException = DirectCast(ctrl, BriteRen.Policy.Except.Control.ComputerPolicyException)

                    ' Removing "-" treats a stored "-1" as "1". For example, with a target of "1",
                    ' a control storing "-1" is skipped, while one storing "0" is added.
                    If Not policyExceptionCtrl.ExceptionStateOnDB.ToString.Replace("-", "") = exceptionStateOnDB Then
                        ' Adds a line such as "<field name=TableName>1</field>", where TableName
                        ' is the control's ExceptionDBTableName, so that with one change the final
                        ' string reads "<Table>", that field line and "</Table>" separated by
                        ' CRLF.
                        TableString = TableString & vbCrLf & "<field name=" & policyExceptionCtrl.ExceptionDBTableName & ">" & exceptionStateOnDB & "</field>"
                        DateString = DateString & vbCrLf & "<field name=EventTarget>" & policyExceptionCtrl.ExceptionDBTableName & "</field>"

                        ' When exceptions are being removed, the control's stored exception date
                        ' is cleared and the control redrawn, matching the dates the caller
                        ' deletes in the database.
                        If Not AllExceptionsEnabled Then
                            policyExceptionCtrl.ExceptionDateOnDB = Nothing
                            policyExceptionCtrl.Refresh()
                        End If

                    End If

                End If
            Next

            ' If no control needed a change, both strings come out as "<Table>" and "</Table>"
            ' with only a line break between them.
            TableString = TableString & vbCrLf & "</Table>"
            DateString = DateString & vbCrLf & "</Table>"
            ListOfConfigs.Add(TableString)
            ListOfConfigs.Add(DateString)

        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim Hp As New SerialKeyHelpers
            Hp.PhoneErrorHome(objHost, "ucComputerScreen." & System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try

        ' Returns the list even after an error, so callers that index it directly depend on both
        ' entries having been added.
        Return ListOfConfigs
    End Function

    ''' <summary>
    ''' Switches the whole user control's cursor to a hand when the pointer enters PbUpgrade, to
    ''' show that the picture can be clicked.
    ''' </summary>
    Public Sub MakeMouseCursorClickIcon(ByVal sender As Object, ByVal e As System.EventArgs) Handles PbUpgrade.MouseEnter
        Try
            ' The cursor is set on the user control rather than on PbUpgrade, and it stays a hand
            ' after the pointer leaves, since nothing here sets it back.
            Me.Cursor = System.Windows.Forms.Cursors.Hand
            Me.Refresh()
        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

End Class

Imports LabTech.ComputerControl
Imports LabTech.CommandControl
Imports LabTech.Interfaces
Imports System.Threading
Imports System.Data.SqlClient
Imports System.Security.Principal
Partial Public Class ucComputerScreen
    Inherits System.Windows.Forms.UserControl

    Public Sub OnSwitchConfirm54(value As Integer) Handles ComputerPolicyException54.UndoActionEvent
        Try

            PromptComputerUndo(ComputerPolicyException54, value)

        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)

            Dim ErrorHelper As New SerialKeyHelpers
            ErrorHelper.PhoneErrorHome(objHost, "ucComputerScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub OnSwitchConfirm55(value As Integer) Handles ComputerPolicyException55.UndoActionEvent
        Try

            PromptComputerUndo(ComputerPolicyException55, value)

        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)

            Dim ErrorHelper As New SerialKeyHelpers
            ErrorHelper.PhoneErrorHome(objHost, "ucComputerScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' The Isolate button works as a three-way toggle driven by the ButtonStat row for ButtonId 1.
    ''' With no row it asks for confirmation and sends. With status 3 it sends the undo and polls.
    ''' Any other status offers to cancel the queued command.
    ''' </summary>
    Private Sub btnIsolate_Click(sender As Object, e As EventArgs) Handles btnIsolate.Click
        Try
            ' Isolate accepts "gold" or any product type containing "malmon". The other gated
            ' buttons require exactly "gold".
            If MyProductType <> "gold" AndAlso MyProductType.Contains("malmon") = False Then
                ucLocationScreen.ShowUpdateAdvert()
                Return
            End If


            ' The other disruptive buttons stay disabled while Isolate is in play. The cancel
            ' branch below re-enables them, and so does UndoPollStatus once an undo reaches status
            ' 3.
            btnAnnihilate.Enabled = False
            btnScreensaver.Enabled = False
            btnLockout.Enabled = False
            buttonIsCanceled = False

            Dim st As Integer = 0

            ' The query result is converted to Integer. -9999 is treated as "no status row for
            ' this button".
            st = Me.objHost.GetSQL("SELECT ButtonStat FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " AND ButtonId = 1")

            ' For any status other than 3 or -9999 the flag keeps whatever an earlier click in
            ' this panel left. A second click on a pending command therefore reaches the cancel
            ' prompt, not a new confirmation.
            If st = 3 Then IsolateBeenClicked = True
            If st = -9999 Or st.ToString = Nothing Then IsolateBeenClicked = False

            If (IsolateBeenClicked = True) Then
                If st = 3 Then
                    ' The undo reuses command 1062 with parameter 5. The status row is deleted
                    ' first so the next click starts from "no row".
                    objHost.SendCommand(mComputerID, 1062, 5)
                    objHost.SetSQL("DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " AND ButtonId = 1")
                    ' UndoPollStatus reads ButtId to pick the button, image list and parameter, so
                    ' it must be set before the thread starts.
                    ButtId = 1
                    ' Polling runs on a background thread so the panel stays responsive.
                    ' IsBackground keeps the thread from holding the process open on exit.
                    trd = New System.Threading.Thread(AddressOf UndoPollStatus)
                    trd.IsBackground = True
                    trd.Start()
                    IsolateBeenClicked = False
                    WriteTwActionLog("Rescinded the Isolate command.")
                Else
                    If MessageBox.Show("Do you want to Cancel this button's operation?", "BriteRen Button Cancel Prompt", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        ' The status <> 3 filter removes only queued or running Isolate rows, so a
                        ' command that already finished stays in the command history.
                        objHost.SetSQL("DELETE FROM commands WHERE ComputerId= " & mComputerID & " AND Command= " & 1062 & " AND Parameters = 1 And status <> 3")
                        objHost.SetSQL("DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " AND ButtonId = 1")
                        Globals.Logevent("Deleted Command")
                        ' Image 0 is the idle image. UndoPollStatus uses 4 and 5 for in-progress
                        ' states.
                        btnIsolate.Image = btnIsolateImages.Images(0)
                        buttonIsCanceled = True

                        IsolateBeenClicked = False
                        btnAnnihilate.Enabled = True
                        btnScreensaver.Enabled = True
                        btnLockout.Enabled = True
                        btnIsolate.Enabled = True
                        WriteTwActionLog("Canceled Isolate command before execution.")
                        Exit Sub
                    End If
                End If
            Else

                IsolateBeenClicked = True
                PromptButtonConfirmation(sender, e, 1, True)
            End If
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)

            Dim ErrorHelper As New SerialKeyHelpers
            ErrorHelper.PhoneErrorHome(objHost, "ucComputerScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Polls the newest command 1062 row for this computer once per wait(1) until its status is 3.
    ''' Statuses 0, 1 and unknown values show image 4, and status 2 shows image 5. The loop has no
    ''' exit other than status 3 or an exception.
    ''' </summary>
    Private Sub UndoPollStatus()
        Dim now As DateTime = Date.Now

        Dim st As Integer
        Dim myImageList As System.Windows.Forms.ImageList = Nothing

        Dim thisbutton As Object = Nothing

        ' Only ButtId 1 (undo parameter 5) and ButtId 2 (undo parameter 7) are mapped.
        Dim param As String = "5"
        If ButtId = 1 Then thisbutton = btnIsolate : myImageList = btnIsolateImages
        If ButtId = 2 Then thisbutton = btnLockout : myImageList = btnLockoutImages : param = "7"
        st = 0
        Dim CurrStatus As Integer = 0
        Try
            Do While st <> 3
                wait(1)
                ' Ordering by DateUpdated makes the latest row with this parameter decide the
                ' state, not an older one.
                st = Me.objHost.GetSQL("SELECT STATUS FROM commands WHERE ComputerId = '" & mComputerID & "' AND Command = '" & 1062 & "' AND Parameters = " & param & " ORDER BY DateUpdated DESC LIMIT 1;")
                Select Case st
                    Case 0
                        ' thisbutton is declared As Object, so Image is set through late binding.
                        thisbutton.Image = myImageList.Images(4)
                        CurrStatus = 0

                    Case 1
                        thisbutton.Image = myImageList.Images(4)
                        CurrStatus = 1
                    Case 2
                        thisbutton.Image = myImageList.Images(5)
                        CurrStatus = 2
                    Case Else
                        thisbutton.Image = myImageList.Images(4)
                        CurrStatus = 0
                End Select
            Loop

            If st = 3 Then

                If CurrStatus <> 2 Then				 'Only need to see the status change if we're going to skip it.
                    thisbutton.image = myImageList.Images(5)
                    wait(1)
                End If

                ' Both the Isolate and Lockout flags are cleared and all four buttons re-enabled,
                ' whichever button was polled. ButtId returns to 0.
                thisbutton.Image = myImageList.Images(0)
                ButtId = 0
                thisbutton = Nothing
                IsolateBeenClicked = False
                LockoutBeenClicked = False
                btnAnnihilate.Enabled = True
                btnScreensaver.Enabled = True
                btnLockout.Enabled = True
                btnIsolate.Enabled = True

            End If
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim ErrorHelper As New SerialKeyHelpers
            ErrorHelper.PhoneErrorHome(objHost, "ucComputerScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
            thisbutton.Image = myImageList.Images(0)
        End Try

    End Sub


    ''' <summary>
    ''' Mirrors Isolate with ButtonId 2 and undo parameter 7, gated on "gold" only.
    ''' </summary>
    Private Sub btnLockout_Click(sender As Object, e As EventArgs) Handles btnLockout.Click
        Try
            If MyProductType <> "gold" Then
                ucLocationScreen.ShowUpdateAdvert()
                Return
            End If


            btnAnnihilate.Enabled = False
            btnScreensaver.Enabled = False
            btnIsolate.Enabled = False
            buttonIsCanceled = False

            Dim st As Integer = Me.objHost.GetSQL("SELECT ButtonStat FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " AND ButtonId = 2")

            ' The flag starts True here, so any existing status row other than -9999 leads to the
            ' undo or cancel branch rather than a new confirmation.
            LockoutBeenClicked = True
            If st = -9999 Then LockoutBeenClicked = False
            If st.ToString = Nothing Then LockoutBeenClicked = False

            If (LockoutBeenClicked = True) Then
                If st = 3 Then
                    objHost.SendCommand(mComputerID, 1062, 7)
                    objHost.SetSQL("DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " AND ButtonId = 2")
                    ButtId = 2
                    trd = New System.Threading.Thread(AddressOf UndoPollStatus)
                    trd.IsBackground = True
                    trd.Start()
                    LockoutBeenClicked = False
                    WriteTwActionLog("Rescinded the Lockout command.")
                Else
                    If MessageBox.Show("Do you want to Cancel this button's operation?", "BriteRen Button Cancel Prompt", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        objHost.SetSQL("DELETE FROM commands WHERE ComputerId= " & mComputerID & " AND Command= " & 1062 & " AND Parameters = 2 And status <> 3")
                        objHost.SetSQL("DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " AND ButtonId = 2")
                        btnLockout.Image = btnLockoutImages.Images(0)
                        LockoutBeenClicked = False
                        buttonIsCanceled = True
                        WriteTwActionLog("Canceled Lockout command before execution.")
                        Exit Sub
                    End If
                End If
            Else

                LockoutBeenClicked = True

                PromptButtonConfirmation(sender, e, 2, True)
            End If
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)

            Dim ErrorHelper As New SerialKeyHelpers
            ErrorHelper.PhoneErrorHome(objHost, "ucComputerScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Screen Lock reads no status row. It toggles on the in-memory flag only, so the second click
    ''' in this panel always offers cancel.
    ''' </summary>
    Private Sub btnScreensaver_Click(sender As Object, e As EventArgs) Handles btnScreensaver.Click
        Try
            If MyProductType <> "gold" Then
                ucLocationScreen.ShowUpdateAdvert()
                Return
            End If

            If SSBeenClicked = False Then
                SSBeenClicked = True
                buttonIsCanceled = False
                PromptButtonConfirmation(sender, e, 3, True)
            Else
                If SSBeenClicked = True Then
                    If MsgBoxResult.Yes = MsgBox("Do You Want to Cancel Operation?", vbYesNo, "Screen Lock") Then
                        ' This delete has no status filter, so every command 1062 row with
                        ' parameter 3 for this computer is removed.
                        objHost.SetSQL("DELETE FROM commands WHERE ComputerId= " & mComputerID & " AND Command= " & 1062 & " AND Parameters = 3")
                        objHost.SetSQL("DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " AND ButtonId = 3")
                        btnScreensaver.Image = btnScreensaveImages.Images(0)
                        btnScreensaver.Refresh()
                        SSBeenClicked = False
                        buttonIsCanceled = True
                        WriteTwActionLog("Canceled Screen Lock command before execution.")
                    Else
                    End If
                End If
            End If
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim ErrorHelper As New SerialKeyHelpers
            ErrorHelper.PhoneErrorHome(objHost, "ucComputerScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Annihilate needs both the "gold" product type and the administrator flag. A stored status of
    ''' 4 triggers the decrypt path instead of a new annihilate.
    ''' </summary>
    Private Sub btnAnnihilate_Click(sender As Object, e As EventArgs) Handles btnAnnihilate.Click
        Try
            If MyProductType <> "gold" Then
                ucLocationScreen.ShowUpdateAdvert()
                Return
            End If

            'Check for administrator rights first
            If IsRunningAsThirdWallAdmin = False Then
                MessageBox.Show("This user account is not authorized to run the Annhilate button.  Please see your BriteRen Administrator.", "BriteRen Access Violation", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Focus()
                Exit Sub
            End If

            buttonIsCanceled = False
            Dim st As Integer = Me.objHost.GetSQL("SELECT ButtonStat FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " AND ButtonId = 4")
            AnnihilateBeenClicked = True
            If st = -9999 Then AnnihilateBeenClicked = False
            If st.ToString = Nothing Then AnnihilateBeenClicked = False

            If st = 4 Then
                'Create Ticket to hold Annihilation responses from Client PC
                Dim TicketID As Integer
                Dim TicketDataID As Integer
                TicketID = CoreHost.CreateTicket(0, mComputerID, 0, "support@helpdesk.example", "", "TW - Annihilate/Decrypt", 14, 0, 0, 0, 0, 0)
                TicketDataID = CoreHost.CreateTicketDataItem(TicketID, 1, "Annihilate Decryption Has Started", "", 1, 0, 0, Nothing, "", "", 1, "NOW()", True)
                Logevent("TicketID = " & TicketID.ToString)
                Logevent("TicketDataID = " & TicketDataID.ToString)


                ' A non-zero return from SendCommand is taken as sent. Otherwise the button image
                ' is left unchanged.
                If objHost.SendCommand(mComputerID, 1062, "4,5," & TicketID & "," & mComputerID) <> 0 Then
                    Logevent("Decrypt command sent...")
                    btnAnnihilate.Image = btnAnnihilateImages.Images(4)
                End If
            End If

            If AnnihilateBeenClicked = True Then
                ' Status 3 only switches to image 2, and nothing is sent.
                If st = 3 Then
                    btnAnnihilate.Image = btnAnnihilateImages.Images(2)
                    AnnihilateBeenClicked = False

                Else
                    ' After a decrypt (status 4) the flag is still True. This check keeps that
                    ' click from also reaching the cancel prompt.
                    If st <> 4 And AnnihilateBeenClicked = True Then
                        If MsgBoxResult.Yes = MsgBox("Do You Want to Cancel Operation?", vbYesNo, "Annihilate") Then
                            objHost.SetSQL("DELETE FROM commands WHERE ComputerId= " & mComputerID & " AND Command= " & 1062 & " AND Parameters = 4")
                            objHost.SetSQL("DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " AND ButtonId = 4")
                            btnAnnihilate.Image = btnAnnihilateImages.Images(0)

                            btnScreensaver.Refresh()
                            AnnihilateBeenClicked = False
                            buttonIsCanceled = True
                            WriteTwActionLog("Canceled Annihilate command before execution.")
                        Else
                        End If
                    End If
                End If
            Else


                AnnihilateBeenClicked = True
                PromptButtonConfirmation(sender, e, 4, True)

            End If

        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)

            Dim ErrorHelper As New SerialKeyHelpers
            ErrorHelper.PhoneErrorHome(objHost, "ucComputerScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' AppData Scan uses command 1064 rather than 1062, with parameter and ButtonId 5. Like Screen
    ''' Lock it toggles on the in-memory flag alone.
    ''' </summary>
    Private Sub btnAppDataScan_Click(sender As Object, e As EventArgs) Handles btnAppDataScan.Click
        Try
            If MyProductType <> "gold" Then
                ucLocationScreen.ShowUpdateAdvert()
                Return
            End If

            If AppDataScanBeenClicked = False Then
                AppDataScanBeenClicked = True
                buttonIsCanceled = False
                PromptButtonConfirmation(sender, e, 5, True)
            Else
                If AppDataScanBeenClicked = True Then
                    If MsgBoxResult.Yes = MsgBox("Do You Want to Cancel Operation?", vbYesNo, "AppData Scan Command Termination") Then
                        ' There is no status filter, so a finished scan row is deleted too.
                        objHost.SetSQL("DELETE FROM commands WHERE ComputerId= " & mComputerID & " AND Command= " & 1064 & " AND Parameters = 5")
                        objHost.SetSQL("DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " AND ButtonId = 5")
                        btnAppDataScan.Image = btnAppDataScanImages.Images(0)
                        btnAppDataScan.Refresh()
                        AppDataScanBeenClicked = False
                        buttonIsCanceled = True
                        WriteTwActionLog("Canceled AppData Scan command before execution.")
                    Else
                    End If
                End If

            End If
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)

            Dim ErrorHelper As New SerialKeyHelpers
            ErrorHelper.PhoneErrorHome(objHost, "ucComputerScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Get Logs has no product-type check and is offered on every product. It passes button id 6 to
    ''' the confirmation.
    ''' </summary>
    Private Sub btnGetLogs_Click(sender As Object, e As EventArgs) Handles btnGetLogs.Click
        Try

            If GetLogsBeenClicked = False Then
                GetLogsBeenClicked = True
                buttonIsCanceled = False
                PromptButtonConfirmation(sender, e, 6, True)
            Else
                If GetLogsBeenClicked = True Then
                    If MsgBoxResult.Yes = MsgBox("Do You Want to Cancel Operation?", vbYesNo, "Get Logs") Then
                        objHost.SetSQL("DELETE FROM commands WHERE ComputerId= " & mComputerID & " AND Command= " & 1062 & " AND Parameters = 3")
                        objHost.SetSQL("DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " AND ButtonId = 3")
                        btnGetLogs.Image = btnLogImages.Images(0)
                        btnGetLogs.Refresh()
                        GetLogsBeenClicked = False
                        buttonIsCanceled = True
                        WriteTwActionLog("Canceled Get Logs command before execution.")
                    Else
                    End If
                End If

            End If
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)

            Dim ErrorHelper As New SerialKeyHelpers
            ErrorHelper.PhoneErrorHome(objHost, "ucComputerScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Reset Admin Password toggles on the in-memory flag and gates on "gold".
    ''' </summary>
    Private Sub btnResetPass_Click(sender As Object, e As EventArgs) Handles btnResetPass.Click
        Try
            If MyProductType <> "gold" Then
                ucLocationScreen.ShowUpdateAdvert()
                Return
            End If


            If ResetAdminPassClicked = False Then
                ResetAdminPassClicked = True
                buttonIsCanceled = False
                ' The location setting is appended to the action code. A value of "1" makes the
                ' code "81".
                Dim allSql As String = "SELECT twnEnableTWAPS FROM plugin_tw_locationvalues WHERE LocationId = " & mLocationID.ToString & ";"
                Dim enableTwaps As String = objHost.GetSQL(allSql.ToString)
                PromptButtonConfirmation(sender, e, 8 & enableTwaps.ToString, True)
                ' Return leaves the flag True, so the next click goes to the cancel prompt.
                Return
            Else
                If ResetAdminPassClicked = True Then
                    ' The cancel branch changes no image, because the code never sets one for this
                    ' button.
                    If MsgBoxResult.Yes = MsgBox("Do You Want to Cancel Operation?", vbYesNo, "Reset Admin Password") Then
                        objHost.SetSQL("DELETE FROM commands WHERE ComputerId= " & mComputerID & " AND Command= " & 1062 & " AND Parameters = 3")
                        objHost.SetSQL("DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId= " & mComputerID & " AND ButtonId = 3")
                        ResetAdminPassClicked = False
                        buttonIsCanceled = True
                        WriteTwActionLog("Canceled Admin Password Reset command before execution.")
                    Else
                    End If
                End If

            End If
        Catch ex As Exception
            Logevent(Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)

            Dim ErrorHelper As New SerialKeyHelpers
            ErrorHelper.PhoneErrorHome(objHost, "ucComputerScreen." & Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try

    End Sub


End Class

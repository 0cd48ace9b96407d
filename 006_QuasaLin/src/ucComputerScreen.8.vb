Imports System.Reflection
Imports LabTech.Interfaces

Partial Public Class ucComputerScreen
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' What each emergency button does, by button id: 1 isolate, 2 lockout, 3 screen lock,
    ''' 4 annihilate, 5 AppData scan (command 1064), 6 get logs, 8 reset admin password (the id is
    ''' followed by the location's TWAPS setting, e.g. "81").
    ''' </summary>
    Private Shared ReadOnly ButtonActions As New Dictionary(Of Integer, String) From {
        {1, "isolate this computer from the network"}, {2, "lock the user out of this computer"},
        {3, "lock this computer's screen"}, {4, "annihilate the user's data on this computer"},
        {5, "scan this computer's AppData folders for programs"}, {6, "get the BriteRen logs of this computer"},
        {8, "reset the local administrator password of this computer"}}

    ''' <summary>
    ''' Asks to confirm an emergency button (Annihilate also asks for the user's name and the wipe
    ''' mode, AppData scan for the file types); on confirmation sends the command, records the
    ''' button as pending in plugin_tw_ButtonStatus and starts PollStatus. A cancel clears the
    ''' button's clicked flag.
    ''' </summary>
    Private Sub PromptButtonConfirmation(sender As Object, e As EventArgs, buttonId As String, showPrompt As Boolean)
        Try
            Dim id As Integer = CInt(buttonId.ToString.Substring(0, 1))
            Dim parameters As String = buttonId.ToString
            Dim response As Integer = 1
            If showPrompt Then
                Using prompt As New ButtonPrompt("Are you sure you want to " & ButtonActions(id) & "?", If(id = 4, consoleUser, Nothing))
                    prompt.ShowDialog()
                    response = prompt.iResponse
                End Using
            End If
            If response <> 0 AndAlso id = 4 Then parameters = "4," & response
            If response <> 0 AndAlso id = 5 Then
                Using scanType As New AppDataScanType(AppDataExeScanList)
                    scanType.ShowDialog()
                    If scanType.iResponse = "0" Then response = 0 Else AppDataExeScanList = scanType.iResponse
                End Using
                parameters = AppDataExeScanList
            End If
            If response = 0 Then
                ResetButtonClicked(id)
                Return
            End If

            objHost.SendCommand(mComputerID, If(id = 5, 1064, 1062), parameters)
            Dim db As IDatabaseAccess = CType(objHost, IDatabaseAccess)
            db.ParameterizedNonQuery(New ParameterizedQuery With {
                .Query = "DELETE FROM plugin_tw_ButtonStatus WHERE ComputerId = @ComputerId AND ButtonId = @ButtonId; INSERT INTO plugin_tw_ButtonStatus (ComputerId, ButtonId, ButtonStat) VALUES (@ComputerId, @ButtonId, 0);",
                .Parameters = New List(Of IQueryParameter) From {New QueryParameter("@ComputerId", mComputerID.ToString), New QueryParameter("@ButtonId", id.ToString)}})
            WriteTwActionLog("Sent the command to " & ButtonActions(id) & ".")
            ButtId = id
            trd = New Threading.Thread(AddressOf PollStatus)
            trd.IsBackground = True
            trd.Start()
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim ErrorHelper As New SerialKeyHelpers
            ErrorHelper.PhoneErrorHome(objHost, "ucComputerScreen." & MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    Private Sub ResetButtonClicked(id As Integer)
        SetButtonClicked(id, False)
        If id = 1 Then
            btnAnnihilate.Enabled = True
            btnScreensaver.Enabled = True
            btnLockout.Enabled = True
        End If
    End Sub

    Private Sub SetButtonClicked(id As Integer, clicked As Boolean)
        Select Case id
            Case 1 : IsolateBeenClicked = clicked
            Case 2 : LockoutBeenClicked = clicked
            Case 3 : SSBeenClicked = clicked
            Case 4 : AnnihilateBeenClicked = clicked
            Case 5 : AppDataScanBeenClicked = clicked
            Case 6 : GetLogsBeenClicked = clicked
            Case 8 : ResetAdminPassClicked = clicked
        End Select
    End Sub

    ''' <summary>
    ''' Shows the emergency buttons as plugin_tw_ButtonStatus has them (0 all, else that button): no
    ''' row is idle (image 0); status 0 or 1 queued or running (image 1), 2 image 2, 3 done (image 3).
    ''' A button with a row counts as clicked, so its next click offers cancel or undo.
    ''' </summary>
    Private Sub GetButtonState(buttonId As Integer)
        Try
            Dim buttons As New Dictionary(Of Integer, Tuple(Of Button, ImageList)) From {
                {1, Tuple.Create(btnIsolate, btnIsolateImages)}, {2, Tuple.Create(btnLockout, btnLockoutImages)},
                {3, Tuple.Create(btnScreensaver, btnScreensaveImages)}, {4, Tuple.Create(btnAnnihilate, btnAnnihilateImages)},
                {5, Tuple.Create(btnAppDataScan, btnAppDataScanImages)}, {6, Tuple.Create(btnGetLogs, btnLogImages)}}
            For Each kv In buttons
                If buttonId <> 0 AndAlso buttonId <> kv.Key Then Continue For
                Dim st As String = Convert.ToString(CType(objHost, IDatabaseAccess).ParameterizedScalarQuery(New ParameterizedQuery With {
                    .Query = "SELECT ButtonStat FROM plugin_tw_ButtonStatus WHERE ComputerId = @ComputerId AND ButtonId = @ButtonId;",
                    .Parameters = New List(Of IQueryParameter) From {New QueryParameter("@ComputerId", mComputerID.ToString()), New QueryParameter("@ButtonId", kv.Key.ToString())}}))
                Dim stat As Integer
                Dim pending As Boolean = Integer.TryParse(st, stat) AndAlso stat <> -9999
                Dim imageIndex As Integer = If(Not pending, 0, If(stat <= 1, 1, Math.Min(stat, 3)))
                If kv.Value.Item2.Images.Count > imageIndex Then kv.Value.Item1.Image = kv.Value.Item2.Images(imageIndex)
                SetButtonClicked(kv.Key, pending)
            Next
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>Waits the given seconds while the screen keeps handling its events.</summary>
    Private Sub wait(ByVal seconds As Integer)
        For i As Integer = 0 To seconds * 100
            Threading.Thread.Sleep(10)
            Application.DoEvents()
        Next
    End Sub

    ' Each switch's UndoActionEvent carries no sender, so each handler names its own element.
    Public Sub OnSwitchConfirm13(value As Integer) Handles ComputerPolicyException13.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException13, value)
    End Sub
    Public Sub OnSwitchConfirm14(value As Integer) Handles ComputerPolicyException14.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException14, value)
    End Sub
    Public Sub OnSwitchConfirm15(value As Integer) Handles ComputerPolicyException15.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException15, value)
    End Sub
    Public Sub OnSwitchConfirm16(value As Integer) Handles ComputerPolicyException16.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException16, value)
    End Sub
    Public Sub OnSwitchConfirm17(value As Integer) Handles ComputerPolicyException17.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException17, value)
    End Sub
    Public Sub OnSwitchConfirm18(value As Integer) Handles ComputerPolicyException18.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException18, value)
    End Sub
    Public Sub OnSwitchConfirm19(value As Integer) Handles ComputerPolicyException19.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException19, value)
    End Sub
    Public Sub OnSwitchConfirm20(value As Integer) Handles ComputerPolicyException20.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException20, value)
    End Sub
    Public Sub OnSwitchConfirm21(value As Integer) Handles ComputerPolicyException21.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException21, value)
    End Sub
    Public Sub OnSwitchConfirm22(value As Integer) Handles ComputerPolicyException22.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException22, value)
    End Sub
    Public Sub OnSwitchConfirm23(value As Integer) Handles ComputerPolicyException23.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException23, value)
    End Sub
    Public Sub OnSwitchConfirm24(value As Integer) Handles ComputerPolicyException24.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException24, value)
    End Sub
    Public Sub OnSwitchConfirm25(value As Integer) Handles ComputerPolicyException25.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException25, value)
    End Sub
    Public Sub OnSwitchConfirm26(value As Integer) Handles ComputerPolicyException26.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException26, value)
    End Sub
    Public Sub OnSwitchConfirm27(value As Integer) Handles ComputerPolicyException27.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException27, value)
    End Sub
    Public Sub OnSwitchConfirm28(value As Integer) Handles ComputerPolicyException28.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException28, value)
    End Sub
    Public Sub OnSwitchConfirm29(value As Integer) Handles ComputerPolicyException29.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException29, value)
    End Sub
    Public Sub OnSwitchConfirm30(value As Integer) Handles ComputerPolicyException30.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException30, value)
    End Sub
    Public Sub OnSwitchConfirm31(value As Integer) Handles ComputerPolicyException31.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException31, value)
    End Sub
    Public Sub OnSwitchConfirm32(value As Integer) Handles ComputerPolicyException32.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException32, value)
    End Sub
    Public Sub OnSwitchConfirm33(value As Integer) Handles ComputerPolicyException33.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException33, value)
    End Sub
    Public Sub OnSwitchConfirm34(value As Integer) Handles ComputerPolicyException34.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException34, value)
    End Sub
    Public Sub OnSwitchConfirm35(value As Integer) Handles ComputerPolicyException35.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException35, value)
    End Sub
    Public Sub OnSwitchConfirm36(value As Integer) Handles ComputerPolicyException36.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException36, value)
    End Sub
    Public Sub OnSwitchConfirm37(value As Integer) Handles ComputerPolicyException37.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException37, value)
    End Sub
    Public Sub OnSwitchConfirm38(value As Integer) Handles ComputerPolicyException38.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException38, value)
    End Sub
    Public Sub OnSwitchConfirm39(value As Integer) Handles ComputerPolicyException39.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException39, value)
    End Sub
    Public Sub OnSwitchConfirm40(value As Integer) Handles ComputerPolicyException40.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException40, value)
    End Sub
    Public Sub OnSwitchConfirm41(value As Integer) Handles ComputerPolicyException41.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException41, value)
    End Sub
    Public Sub OnSwitchConfirm42(value As Integer) Handles ComputerPolicyException42.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException42, value)
    End Sub
    Public Sub OnSwitchConfirm43(value As Integer) Handles ComputerPolicyException43.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException43, value)
    End Sub
    Public Sub OnSwitchConfirm44(value As Integer) Handles ComputerPolicyException44.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException44, value)
    End Sub
    Public Sub OnSwitchConfirm45(value As Integer) Handles ComputerPolicyException45.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException45, value)
    End Sub
    Public Sub OnSwitchConfirm46(value As Integer) Handles ComputerPolicyException46.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException46, value)
    End Sub
    Public Sub OnSwitchConfirm47(value As Integer) Handles ComputerPolicyException47.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException47, value)
    End Sub
    Public Sub OnSwitchConfirm48(value As Integer) Handles ComputerPolicyException48.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException48, value)
    End Sub
    Public Sub OnSwitchConfirm49(value As Integer) Handles ComputerPolicyException49.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException49, value)
    End Sub
    Public Sub OnSwitchConfirm50(value As Integer) Handles ComputerPolicyException50.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException50, value)
    End Sub
    Public Sub OnSwitchConfirm51(value As Integer) Handles ComputerPolicyException51.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException51, value)
    End Sub
    Public Sub OnSwitchConfirm52(value As Integer) Handles ComputerPolicyException52.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException52, value)
    End Sub
    Public Sub OnSwitchConfirm53(value As Integer) Handles ComputerPolicyException53.UndoActionEvent
        PromptComputerUndo(ComputerPolicyException53, value)
    End Sub
End Class

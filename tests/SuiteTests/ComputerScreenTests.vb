Imports BriteRen.Policy.Except.Control
Imports QuasaLin

Public Class ComputerScreenTests
    Friend Shared Function OpenComputer(host As RmmHost.HostServices, computerId As Integer) As ucComputerScreen
        Dim tabs As New TabClass
        tabs.Initialize(host)
        Return tabs.ComputerInit(computerId).Controls.OfType(Of ucComputerScreen)().Single()
    End Function

    Private Shared Function ExceptionSwitch(screen As ucComputerScreen, column As String) As ComputerPolicyException
        Return LocationScreenTests.AllControls(screen).OfType(Of ComputerPolicyException)().Single(Function(c) c.ExceptionDBTableName = column)
    End Function

    <Fact>
    Public Sub ShowsTheComputersExceptionsFromTheDatabase()
        Dim host = HostDatabase.Lapsed()
        host.SetSQL("CALL TW_SetComputerValues('<Table><field name=twcDoNotDisableRdp>1</field></Table>', 2); CALL TW_SetDateValues('<Table><field name=EventTarget>twcDoNotDisableRdp</field></Table>', 0, 2);")
        Dim screen = OpenComputer(host, 2)
        Using f = ShowOnForm(screen)
            Assert.True(ExceptionSwitch(screen, "twcDoNotDisableRdp").ExceptionStateOnScreen)
            Assert.False(ExceptionSwitch(screen, "twcDoNotEnableUsbWall").ExceptionStateOnScreen)
        End Using
    End Sub

    <Fact>
    Public Sub SwitchingAnExceptionStoresItAndQueuesTheUndoOfThePolicy()
        Dim host = HostDatabase.Lapsed()
        Dim screen = OpenComputer(host, 2)
        Using f = ShowOnForm(screen)
            Dim msi = ExceptionSwitch(screen, "twcDoNotDisableMSI")
            Assert.Equal("ComputerPolicyException13", msi.Name)
            AnswerMessageBox("OK")
            UserClick(Find(Of CheckBox)(msi, "CheckBoxSwitch"))
        End Using
        Assert.Equal("1", host.GetSQL("SELECT twcDoNotDisableMSI FROM plugin_tw_computervalues WHERE ComputerId = 2;"))
        Assert.Equal("1", host.GetSQL("SELECT COUNT(*) FROM plugin_tw_datevalues WHERE ComputerId = 2 AND EventTarget = 11;"))
        Assert.Equal("1", host.GetSQL("SELECT COUNT(*) FROM commands WHERE ComputerID = 2 AND Command = 1062 AND Parameters = '0,11';"))
    End Sub

    <Fact>
    Public Sub ExceptAllAndRemoveAllExceptTheLocationsPoliciesAndTakeTheExceptionsBack()
        Dim host = HostDatabase.Lapsed()
        host.SetSQL("CALL TW_SetLocationValues('<Table><field name=twnDisableRdp>1</field></Table>', 2); CALL TW_SetDateValues('<Table><field name=EventTarget>twnDisableRdp</field></Table>', 2, 0);")
        Dim screen = OpenComputer(host, 2)
        Using f = ShowOnForm(screen)
            AnswerMessageBox("Yes")
            Find(Of Button)(screen, "btnExceptAll").PerformClick()
            Assert.Equal("1", host.GetSQL("SELECT twcDoNotDisableRdp FROM plugin_tw_computervalues WHERE ComputerId = 2;"))
            Assert.Equal("1", host.GetSQL("SELECT COUNT(*) FROM commands WHERE ComputerID = 2 AND Command = 1062 AND Parameters = '0,0';"))
            AnswerMessageBox("Yes")
            Find(Of Button)(screen, "btnReverseExcept").PerformClick()
            Assert.Equal("0", host.GetSQL("SELECT twcDoNotDisableRdp FROM plugin_tw_computervalues WHERE ComputerId = 2;"))
        End Using
    End Sub

    <Fact>
    Public Sub AConfirmedEmergencyButtonQueuesItsCommandAndRecordsTheButton()
        Dim host = HostDatabase.Lapsed()
        Dim screen = OpenComputer(host, 2)
        Using f = ShowOnForm(screen)
            Answer(Of ButtonPrompt)(Sub(p) p.ButtonContinue.PerformClick())
            Find(Of Button)(screen, "btnGetLogs").PerformClick()
            Assert.Equal("1", host.GetSQL("SELECT COUNT(*) FROM commands WHERE ComputerID = 2 AND Command = 1062 AND Parameters = '6';"))
            Assert.Equal("0", host.GetSQL("SELECT ButtonStat FROM plugin_tw_buttonstatus WHERE ComputerId = 2 AND ButtonId = 6;"))
            host.SetSQL("UPDATE commands SET Status = 3, Output = 'OK' WHERE Command = 1062;")
        End Using
    End Sub

    <Fact>
    Public Sub ShowsTheTwapsPasswordDecrypted()
        Dim host = HostDatabase.Lapsed()
        Dim key = Convert.ToBase64String(Security.Cryptography.Aes.Create().Key)
        Dim assigned As String
        Using convert_ As New TWMath.TextConvert
            assigned = convert_.CreateString("Tw@ps-123", key)
        End Using
        host.SetSQL("UPDATE plugin_tw_properties SET UsbWallType = '2', SiteKeyI = '" & key & "'; INSERT INTO plugin_tw_twaps (ComputerId, Assigned) VALUES (2, '" & assigned & "');
                     CALL TW_SetLocationValues('<Table><field name=twnEnableTWAPS>1</field></Table>', 2); CALL TW_SetDateValues('<Table><field name=EventTarget>twnEnableTWAPS</field></Table>', 2, 0);")
        Dim screen = OpenComputer(host, 2)
        Using f = ShowOnForm(screen)
            Find(Of Button)(screen, "btnGetTwaps").PerformClick()
            Assert.Equal("Tw@ps-123", Find(Of TextBox)(screen, "TwapsDisplay").Text)
        End Using
    End Sub
End Class

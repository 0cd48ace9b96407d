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
        Dim host = HostDatabase.Installed()
        host.SetSQL("CALL TW_SetComputerValues('<Table><field name=twcDoNotDisableRdp>1</field></Table>', 2); CALL TW_SetDateValues('<Table><field name=EventTarget>twcDoNotDisableRdp</field></Table>', 0, 2);")
        Dim screen = OpenComputer(host, 2)
        Using f = ShowOnForm(screen)
            Assert.True(ExceptionSwitch(screen, "twcDoNotDisableRdp").ExceptionStateOnScreen)
            Assert.False(ExceptionSwitch(screen, "twcDoNotEnableUsbWall").ExceptionStateOnScreen)
        End Using
    End Sub

    <Fact>
    Public Sub SwitchingAnExceptionStoresItAndQueuesTheUndoOfThePolicy()
        Dim host = HostDatabase.Installed()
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
End Class

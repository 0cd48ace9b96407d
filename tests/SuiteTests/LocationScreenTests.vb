Imports BriteRen.Policy.Toggle.Control
Imports QuasaLin

Public Class LocationScreenTests
    Private Shared Function OpenLocation(host As RmmHost.HostServices, locationId As Integer) As ucLocationScreen
        Dim tabs As New TabClass
        tabs.Initialize(host)
        Dim page = tabs.LocationInit(locationId)
        Return page.Controls.OfType(Of ucLocationScreen)().Single()
    End Function

    Friend Shared Iterator Function AllControls(parent As Control) As IEnumerable(Of Control)
        For Each c As Control In parent.Controls
            Yield c
            For Each child In AllControls(c)
                Yield child
            Next
        Next
    End Function

    <Fact>
    Public Sub LoadsTheLocationsValuesIntoTheSwitches()
        Dim host = HostDatabase.Installed()
        host.SetSQL("CALL TW_SetLocationValues('<Table><field name=twnDisableRdp>1</field></Table>', 2); CALL TW_SetDateValues('<Table><field name=EventTarget>twnDisableRdp</field></Table>', 2, 0);")
        Dim screen = OpenLocation(host, 2)
        Using f = ShowOnForm(screen)
            Dim rdp = AllControls(screen).OfType(Of PolicyControl)().Single(Function(p) p.PolicyDBTableName = "twnDisableRdp")
            Assert.True(rdp.PolicyStateOnDB)
            Assert.NotNull(rdp.PolicyDateOnDB)
            Dim usb = AllControls(screen).OfType(Of PolicyControl)().Single(Function(p) p.PolicyDBTableName = "twnEnableUsbWall")
            Assert.False(usb.PolicyStateOnDB)
        End Using
    End Sub

    <Fact>
    Public Sub SwitchingAPolicyAndClickingSaveStoresIt()
        Dim host = HostDatabase.Installed()
        Dim screen = OpenLocation(host, 2)
        Using f = ShowOnForm(screen)
            Dim upnp = AllControls(screen).OfType(Of PolicyControl)().Single(Function(p) p.PolicyDBTableName = "twnDisableUPnP")
            UserClick(Find(Of CheckBox)(upnp, "CheckBox1"))
            Find(Of Button)(screen, "btnSave").PerformClick()
            Application.DoEvents()
        End Using
        Console.WriteLine(String.Join(vbLf, host.Log))
        Assert.Equal("1", host.GetSQL("SELECT twnDisableUPnP FROM plugin_tw_locationvalues WHERE LocationId = 2;"))
        Assert.NotEqual("-9999", host.GetSQL("SELECT EventDate FROM plugin_tw_datevalues WHERE LocationId = 2 AND EventTarget = 16;"))
    End Sub
End Class

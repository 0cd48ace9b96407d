Imports BriteRen.Policy.Toggle.Control
Imports QuasaLin

Public Class LocationScreenTests
    Friend Shared Function OpenLocation(host As RmmHost.HostServices, locationId As Integer) As ucLocationScreen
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
        Dim host = HostDatabase.Lapsed()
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
        Dim host = HostDatabase.Lapsed()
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

    <Fact>
    Public Sub UndoingAPolicyClearsItAndQueuesTheUndoToTheLocationsComputers()
        Dim host = HostDatabase.Lapsed()
        host.SetSQL("CALL TW_SetLocationValues('<Table><field name=twnDisableGuestAcct>1</field></Table>', 2); CALL TW_SetDateValues('<Table><field name=EventTarget>twnDisableGuestAcct</field></Table>', 2, 0);")
        Dim screen = OpenLocation(host, 2)
        Using f = ShowOnForm(screen), answers = KeepAnswering("OK")
            Answer(Of UndoPrompt)(Sub(p) Find(Of Button)(p, "Button3").PerformClick())
            Dim guest = AllControls(screen).OfType(Of PolicyControl)().Single(Function(p) p.PolicyDBTableName = "twnDisableGuestAcct")
            Dim link = Find(Of LinkLabel)(guest, "UndoButton")
            ClickLink(link)
        End Using
        Assert.Equal("0", host.GetSQL("SELECT twnDisableGuestAcct FROM plugin_tw_locationvalues WHERE LocationId = 2;"))
        Assert.Equal("0", host.GetSQL("SELECT COUNT(*) FROM plugin_tw_datevalues WHERE LocationId = 2;"))
        Assert.Equal("2", host.GetSQL("SELECT COUNT(*) FROM commands WHERE Command = 1062 AND Parameters = '0,51';"))
    End Sub

    <Fact>
    Public Sub AProfileSavedFromOneLocationIsAppliedToAnother()
        Dim host = HostDatabase.Lapsed()
        host.SetSQL("CALL TW_SetLocationValues('<Table><field name=twnDisableRdp>1</field></Table>', 2); CALL TW_SetDateValues('<Table><field name=EventTarget>twnDisableRdp</field></Table>', 2, 0);
            UPDATE plugin_tw_locationvalues SET twtLocalAdministratorAccountName = '0:Admin&Co' WHERE LocationId = 2; CALL TW_SetDateValues('<Table><field name=EventTarget>twtLocalAdministratorAccountName</field></Table>', 2, 0);")
        Dim office = OpenLocation(host, 2)
        Using f = ShowOnForm(office), answers = KeepAnswering("OK")
            Answer(Of Form)(Sub(box)
                                box.Controls.OfType(Of TextBox)().First().Text = "Office"
                                box.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                            End Sub,
                            Function(box) box.Controls.OfType(Of Label)().Any(Function(l) l.Text.StartsWith("To save")))
            Find(Of Button)(office, "btnSaveProfile").PerformClick()
        End Using
        Assert.Equal("1", host.GetSQL("SELECT COUNT(*) FROM plugin_tw_profiles WHERE ProfileName = 'Office';"))

        Dim branch = OpenLocation(host, 3)
        Using f = ShowOnForm(branch), answers = KeepAnswering("OK")
            Dim profiles = Find(Of ComboBox)(branch, "ComboBox1")
            profiles.SelectedItem = "Office"
            Raise(profiles, "OnSelectionChangeCommitted", EventArgs.Empty)
            Answer(Of ProfilePrompt)(Sub(p) p.ButtonApply.PerformClick())
            Find(Of Button)(branch, "btnApplyProfile").PerformClick()
        End Using
        Assert.Equal("1", host.GetSQL("SELECT twnDisableRdp FROM plugin_tw_locationvalues WHERE LocationId = 3;"))
        Assert.Equal("0:Admin&Co", host.GetSQL("SELECT twtLocalAdministratorAccountName FROM plugin_tw_locationvalues WHERE LocationId = 3;"))
    End Sub

    <Fact>
    Public Sub ATemporaryExceptionLiftsThePolicyAndSetsItsOwnValueBackWhenItEnds()
        Dim host = HostDatabase.Lapsed()
        host.SetSQL("CALL TW_SetLocationValues('<Table><field name=twnDisableRdp>1</field></Table>', 2); CALL TW_SetDateValues('<Table><field name=EventTarget>twnDisableRdp</field></Table>', 2, 0);")
        HostDatabase.ServeCallbacks(host)
        Dim screen = OpenLocation(host, 2)
        Using server As New RmmHost.HostWebServer(host, "https://+:443/"), f = ShowOnForm(screen), answers = KeepAnswering("OK")
            server.Start()
            ' RDP is restricted on workstations; servers are ticked too, which is the code 3.
            UserClick(Find(Of CheckBox)(screen, "CheckBox53b"))
            Answer(Of UndoPrompt)(Sub(p)
                                      Find(Of RadioButton)(p, "RadioButton2").Checked = True
                                      Find(Of Button)(p, "Button3").PerformClick()
                                  End Sub)
            Dim rdp = AllControls(screen).OfType(Of PolicyControl)().Single(Function(p) p.PolicyDBTableName = "twnDisableRdp")
            ClickLink(Find(Of LinkLabel)(rdp, "UndoButton"))
        End Using
        Assert.Equal("*UNDO*", host.GetSQL("SELECT twnDisableRdp FROM plugin_tw_locationvalues WHERE LocationId = 2;"))
        Assert.Contains("twnDisableRdp = '3'", host.GetSQL("SELECT EVENT_DEFINITION FROM information_schema.EVENTS WHERE EVENT_NAME LIKE 'TW_EXTENDED_UNDO_OPERATION_2.%';"))
    End Sub
End Class

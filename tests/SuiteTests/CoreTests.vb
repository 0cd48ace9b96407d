Imports System.Collections.Specialized
Imports QuasaLin
Imports RmmHost

Public Class CoreTests
    <Fact>
    Public Sub ButtonIdPressedSetsTheIsolateButtonsStateAndOtherAnswersChangeNothing()
        Dim host = HostDatabase.Installed()
        host.SetSQL("INSERT INTO plugin_tw_buttonstatus (ComputerId, ButtonId, ButtonStat) VALUES (2, 1, 0), (3, 1, 0), (4, 1, 0);")
        Dim processor As New ProcessRemCmdOutput
        processor.Initialize(host)
        Dim nothing_ As Object = Nothing
        Assert.Equal("True", processor.ProcessGatheredData(2, New NameValueCollection From {{"ButtonIdPressed", "1"}}, nothing_))
        processor.ProcessGatheredData(3, New NameValueCollection From {{"ButtonIdPressed", "6"}}, nothing_)
        processor.ProcessGatheredData(4, New NameValueCollection From {{"ButtonIdPressed", "2"}}, nothing_)
        Assert.Equal("3", host.GetSQL("SELECT ButtonStat FROM plugin_tw_buttonstatus WHERE ComputerId = 2;"))
        Assert.Equal("6", host.GetSQL("SELECT ButtonStat FROM plugin_tw_buttonstatus WHERE ComputerId = 3;"))
        Assert.Equal("0", host.GetSQL("SELECT ButtonStat FROM plugin_tw_buttonstatus WHERE ComputerId = 4;"))
        processor.ProcessGatheredData(2, New NameValueCollection From {{"IsolateError", "1"}}, nothing_)
        Assert.Equal("0", host.GetSQL("SELECT ButtonStat FROM plugin_tw_buttonstatus WHERE ComputerId = 2;"))
    End Sub

    <Fact>
    Public Sub AKeylessInstallIsVirginAndAsksOnceForAKeyThatTheRefusingServerDoesNotTake()
        Dim host = HostDatabase.Installed()
        Dim prompts As Integer = 0, refusal As String = Nothing
        Using licence As New LicenceServer("http://localhost:8087/twls/"),
              prompt = KeepAnswering(Of LocationLicensingPopout)(Sub(p)
                                                                     prompts += 1
                                                                     p.TextLicenseKey.Text = "TW-KEY-1"
                                                                     p.ButtonActivate.PerformClick()
                                                                     refusal = p.LabelMessage.Text
                                                                     p.ButtonLater.PerformClick()
                                                                 End Sub)
            licence.Start()
            Dim tabs As New TabClass
            tabs.Initialize(host)
            Assert.Equal("virgin", Globals.MyProductType)
            Assert.Null(tabs.ClientInit(1))
            Dim screen = tabs.LocationInit(2).Controls.OfType(Of ucLocationScreen)().Single()
            Using f = ShowOnForm(screen)
                Assert.Equal(1, prompts)
                Assert.Equal("The licence server did not accept this key.", refusal)
                Assert.False(Find(Of Button)(screen, "btnSave").Enabled)
            End Using
        End Using
        Assert.Equal("virgin", host.GetSQL("SELECT TWProductType FROM plugin_tw_properties;"))
        Assert.Equal("", host.GetSQL("SELECT CONCAT(IFNULL(TWLicenseKey, ''), IFNULL(TWLicenseUpdated, '')) FROM plugin_tw_properties;"))
    End Sub

    <Fact>
    Public Sub ARefusalLeavesTheStoredLicenceAsItWasAndALapsedOneRunsFree()
        Dim host = HostDatabase.Installed()
        host.SetSQL("UPDATE plugin_tw_properties SET TWLicenseKey = 'TW-KEY-1', TWProductType = 'logon', TWLicenseUpdated = NOW() - INTERVAL 2 DAY;")
        Dim answered = host.GetSQL("SELECT TWLicenseUpdated FROM plugin_tw_properties;")
        Using licence As New LicenceServer("http://localhost:8087/twls/")
            licence.Start()
            Using f = ShowOnForm(LocationScreenTests.OpenLocation(host, 2))
            End Using
            Assert.Equal("logon", Globals.MyProductType)
            Assert.Equal(answered, host.GetSQL("SELECT TWLicenseUpdated FROM plugin_tw_properties;"))
            Assert.Equal("logon", host.GetSQL("SELECT TWProductType FROM plugin_tw_properties;"))

            host.SetSQL("UPDATE plugin_tw_properties SET TWLicenseUpdated = NOW() - INTERVAL 8 DAY;")
            SerialKeyHelpers.UpdateMyLicense(host)
            Assert.Equal("free", Globals.MyProductType)
        End Using
    End Sub

    <Theory>
    <InlineData("https://rmm.example.com:8443", True, "rmm.example.com")>
    <InlineData("https://rmm.example.com:8443", False, "rmm.example.com:8443")>
    <InlineData("rmm.example.com:8443", True, "rmm.example.com")>
    <InlineData("rmm.example.com:8443", False, "rmm.example.com:8443")>
    <InlineData("rmm.example.com", True, "rmm.example.com")>
    Public Sub CleanUpServerNameStripsTheSchemeAndOnRequestThePort(name As String, stripPort As Boolean, expected As String)
        Assert.Equal(expected, wCall.cleanUpServerName(name, stripPort))
    End Sub

    <Fact>
    Public Sub LogonEventsTheAgentGathersReachTheDatabase()
        Dim host = AgentTests.AgentHost()
        Dim watcher As New BriteRen.LogonWatcher2
        watcher.InitializeLogonWatch("2", False, host)
        Dim events As New List(Of BriteRen.LogonDataXmit) From {
            New BriteRen.LogonDataXmit With {.LogId = "0x1a2b", .ScreenLock = "0x1a2b", .Domain = "ACME", .User = "alice", .EventName = "Logon", .Outcome = "Success",
                                             .EventDate = "2026-12-14 08:00:00", .IPAddress = "10.1.1.5", .Additional = "Interactive"}}
        Dim send = GetType(BriteRen.LogonWatcher2).GetMethod("SendAuditToServer", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Assert.Equal("1", send.Invoke(watcher, {events}))
        Assert.Equal("alice", host.GetSQL("SELECT UserName FROM plugin_tw_loginvalues WHERE ComputerID = 2 AND EventType = 'Logon';"))
        Assert.Equal("2026-12-14 08:00:00", host.GetSQL("SELECT DATE_FORMAT(EventDate, '%Y-%m-%d %H:%i:%s') FROM plugin_tw_loginvalues;"))
    End Sub
End Class

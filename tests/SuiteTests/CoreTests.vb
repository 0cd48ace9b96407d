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
    End Sub

    <Fact>
    Public Sub ARefusingLicenceServerLeavesTheProductFreeOrVirginAndNoClientTab()
        Dim host = HostDatabase.Installed()
        Using licence As New LicenceServer("http://localhost:8087/twls/")
            licence.Start()
            Globals.MyProductType = String.Empty
            Globals.MyProductSubscriptionStatus = String.Empty
            Dim tabs As New TabClass
            tabs.Initialize(host)
            Assert.Equal("free", Globals.MyProductType)
            Assert.Null(tabs.ClientInit(1))

            ' A key that the licence server refuses is neither taken nor stored.
            SerialKeyHelpers.SaveTwLicenseKey(host, "TW-KEY-1")
            host.SetSQL("UPDATE plugin_tw_properties SET TWLicenseUpdated = NULL;")
            SerialKeyHelpers.UpdateMyLicense(host)
            Assert.Equal("free", Globals.MyProductType)
            Assert.Equal("", host.GetSQL("SELECT IFNULL(TWProductType, '') FROM plugin_tw_properties;"))

            host.SetSQL("UPDATE plugin_tw_properties SET TWLicenseKey = NULL;")
            SerialKeyHelpers.UpdateMyLicense(host)
            Assert.Equal("virgin", Globals.MyProductType)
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
        Dim host = HostDatabase.Installed()
        host.AgentComputerId = 2
        Dim processor As New BriteRen.ProcessLogonEvents
        processor.Initialize(host)
        host.Plugins.Instances.Add(processor)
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

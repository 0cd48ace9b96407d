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

        ' More than four failed logons a minute since the last run take the computer out of logon reporting.
        Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        GetType(BriteRen.LogonWatcher2).GetField("LogonFailureCount", flags).SetValue(watcher, 41)
        GetType(BriteRen.LogonWatcher2).GetMethod("CheckExcessiveLogons", flags).Invoke(watcher, {Date.Now.AddMinutes(-10).ToString("yyyy/MM/dd HH:mm:ss")})
        Assert.Equal("1", host.GetSQL("SELECT twtDoNotEnableLogonReports FROM plugin_tw_computervalues WHERE ComputerId = 2;"))
    End Sub

    ''' <summary>Runs the nightly job in the culture of the host it is written for, whose dates it reads back as text.</summary>
    Private Shared Sub RunNightlyJob(host As HostServices)
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Try
            Dim sync As New clsSync
            sync.Initialize(host)
            sync.Syncronize()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub TheNightlyJobPairsEachLogonWithTheLogoffThatEndsIt()
        Dim host = HostDatabase.Installed()
        Dim d = Date.Today.AddDays(-1).ToString("yyyy-MM-dd ")
        Dim insert = "INSERT INTO plugin_tw_loginvalues (LoginID, ComputerID, Domain, UserName, EventType, EventDate, AddInfo) VALUES "
        host.SetSQL(insert & "('0xA1', 2, 'ACME', 'alice', 'Logon', '" & d & "08:00', 'Successful Logon'), ('0xB1', 3, 'ACME', 'bob', 'Logon', '" & d & "08:05', 'Successful Logon'),
            ('0xB2', 2, 'ACME', 'bob', 'Logon', '" & d & "09:10', 'Successful Logon'), ('0xB2', 2, 'ACME', 'bob', 'Locked', '" & d & "09:20', 'Computer Locked'),
            ('0xC1', 3, 'ACME', 'carol', 'Logon', '" & d & "08:20', 'Successful Logon'),
            ('0xC1', 3, 'ACME', 'carol', 'Locked', '" & d & "08:30', 'Computer Locked'), ('0xC1', 3, 'ACME', 'carol', 'Unlocked', '" & d & "08:40', 'Computer Unlocked'),
            ('0xC2', 3, 'ACME', 'carol', 'Logon', '" & d & "08:50', 'Successful Logon'), ('0x0', 2, 'NTAUTHORITY', 'SYSTEM', 'Unexpected Shutdown', '" & d & "09:00', 'Unexpected Shutdown'),
            ('0xD1', 3, 'ACME', 'dave', 'Logon', '" & d & "09:30', 'Successful Logon'), ('0xD1', 3, 'ACME', 'dave', 'Logoff', '" & d & "10:00', 'Successful Logout'),
            ('0xE1', 2, 'ACME', 'erin', 'Logon', '" & d & "10:10', 'Successful Logon'), ('0xE1', 2, 'ACME', 'erin', 'Locked', '" & d & "10:20', 'Computer Locked'),
            ('0xF1', 3, 'ACME', 'gina', 'Logon', '" & d & "10:40', 'Successful Logon'), ('0xF1', 3, 'ACME', 'gina', 'Logoff', '" & d & "10:50', NULL);")
        RunNightlyJob(host)
        ' The next night reads on from the last row read; erin's lock was read the night before.
        host.SetSQL(insert & "('0xE2', 2, 'ACME', 'erin', 'Logon', '" & d & "11:00', 'Successful Logon'), ('0xE2', 2, 'ACME', 'erin', 'Logoff', '" & d & "12:00', 'Successful Logout');")
        RunNightlyJob(host)
        Dim loggedOff = Function(user As String) host.GetSQL("SELECT GROUP_CONCAT(DATE_FORMAT(LogOffTime, '%H:%i')) FROM plugin_tw_dailylogonreport WHERE UserName = '" & user & "' AND EventType = 'Logon';")
        Assert.Equal("10:00", loggedOff("DAVE"))
        ' An unexpected shutdown logs off each user of that computer who has a session there, and leaves the others' lock counts.
        Assert.Equal("09:00", loggedOff("ALICE"))
        Assert.Equal("0", host.GetSQL("SELECT LockId FROM plugin_tw_loginreport WHERE ComputerId = 2 AND UserName = 'BOB' AND EventType = 'Locked';"))
        ' A logon after an unlock closes the session before it at the lock, under that session's id.
        Assert.Equal("08:30", loggedOff("CAROL").Split(","c).Min())
        Assert.Equal("1", host.GetSQL("SELECT COUNT(*) FROM plugin_tw_loginreport WHERE UserName = 'CAROL' AND EventType = 'Logoff' AND LoginID = LockId;"))
        ' A logoff without further text is still a logoff.
        Assert.Equal("10:50", loggedOff("GINA"))
        ' A logon after a lock that is not read again is dropped and leaves the session open, which the logoff ends.
        Assert.Equal("12:00", loggedOff("ERIN"))
    End Sub
End Class

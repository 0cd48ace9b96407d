Imports QuasaLin
Imports RmmHost

Public Class IntegrationScreenTests
    Friend Shared Function OpenSystemTab(host As HostServices) As ucIntegrationScreen
        Dim tabs As New TabClass
        tabs.Initialize(host)
        Return tabs.ConfigInit().Controls.OfType(Of ucIntegrationScreen)().Single()
    End Function

    <Fact>
    Public Sub SetsTheMonitorFrequency()
        Dim host = HostDatabase.Installed()
        Dim screen = OpenSystemTab(host)
        Using f = ShowOnForm(screen), answers = KeepAnswering("OK")
            ClickLink(Find(Of LinkLabel)(screen, "LinkMonitorFrequency"))
            Find(Of TrackBar)(screen, "TBCompPolicyFreq").Value = 900
            Find(Of TrackBar)(screen, "TBUserPolicyFreq").Value = 1800
            Find(Of Button)(screen, "Button1").PerformClick()
        End Using
        Assert.Equal("900", host.GetSQL("SELECT `interval` FROM groupagents WHERE GUID = 'af2813a1-3541-4d49-9c31-005efd500a0d';"))
        Assert.Equal("1800", host.GetSQL("SELECT `interval` FROM groupagents WHERE GUID = 'af2813b5-3541-4d49-9c31-005efd500a0d';"))
    End Sub

    <Fact>
    Public Sub RansomwareSettingsAndIsolateMessagesReachTheAgentsConfiguration()
        Dim host = HostDatabase.Installed()
        host.SetSQL("CALL TW_LocationInsert(2);")
        Dim screen = OpenSystemTab(host)
        Using f = ShowOnForm(screen), answers = KeepAnswering("OK")
            ClickLink(Find(Of LinkLabel)(screen, "LinkRansomwareSettings"))
            Find(Of TextBox)(screen, "tbCustomName").Text = "Budget"
            Find(Of TextBox)(screen, "tbStaticPath").Text = "C:\Shares"
            Find(Of Button)(screen, "ButtonSetTWRM").PerformClick()
            ClickLink(Find(Of LinkLabel)(screen, "LinkIsolateSettings"))
            UserClick(Find(Of CheckBox)(screen, "cbIsolateMsgEnabled"))
            Find(Of TextBox)(screen, "tbIsolateTitle").Text = "Isolated"
            Find(Of TextBox)(screen, "tbIsolateBody").Text = "Call the help desk"
            Find(Of Button)(screen, "Button4").PerformClick()
        End Using
        Dim server As New clsConfigGet
        server.Initialize(host)
        Dim config = server.GetConfigData(2, Nothing)
        Assert.Contains("<RmCustomName>Budget</RmCustomName>", config)
        Assert.Contains("<RmStaticPath>C:\Shares</RmStaticPath>", config)
        Assert.Contains("<IsolateMsgBody>Call the help desk</IsolateMsgBody>", config)
    End Sub

    <Fact>
    Public Sub BackupThenRestoreRunOnTheServer()
        Dim host = HostDatabase.Installed()
        host.SetSQL("CALL TW_SetLocationValues('<Table><field name=twnDisableRdp>1</field></Table>', 2);")
        HostDatabase.ServeCallbacks(host)
        Dim screen = OpenSystemTab(host)
        Using server As New HostWebServer(host, "https://+:443/"), f = ShowOnForm(screen), answers = KeepAnswering("OK"), yes = KeepAnswering("Yes")
            ClickLink(Find(Of LinkLabel)(screen, "LinkUtilities"))
            server.Start()
            Raise(Find(Of PictureBox)(screen, "PictureBox6"), "OnClick", EventArgs.Empty)
            Assert.Equal("1", host.GetSQL("SELECT twnDisableRdp FROM plugin_tw_locationvalues_back WHERE LocationId = 2;"))
            host.SetSQL("UPDATE plugin_tw_locationvalues SET twnDisableRdp = '0';")
            Raise(Find(Of PictureBox)(screen, "PictureBox7"), "OnClick", EventArgs.Empty)
            Assert.False(Find(Of PictureBox)(screen, "PictureBox7").Enabled)
        End Using
        Assert.Equal("1", host.GetSQL("SELECT twnDisableRdp FROM plugin_tw_locationvalues WHERE LocationId = 2;"))
    End Sub

    <Fact>
    Public Sub UndoAllFromAllClearsTheLocationAndUpdatesItsComputers()
        Dim host = HostDatabase.Installed()
        host.SetSQL("CALL TW_SetLocationValues('<Table><field name=twnDisableRdp>1</field></Table>', 2);
            CALL TW_SetDateValues('<Table><field name=EventTarget>twnDisableRdp</field></Table>', 2, NULL);")
        Dim screen = OpenSystemTab(host)
        Using f = ShowOnForm(screen), yes = KeepAnswering("Yes")
            ClickLink(Find(Of LinkLabel)(screen, "LinkUtilities"))
            Find(Of Button)(screen, "Button2").PerformClick()
        End Using
        Assert.Equal("0", host.GetSQL("SELECT twnDisableRdp FROM plugin_tw_locationvalues WHERE LocationId = 2;"))
        Assert.Equal("1,2", host.GetSQL("SELECT GROUP_CONCAT(ComputerID ORDER BY ComputerID) FROM commands WHERE Command = 22;"))
    End Sub

    <Fact>
    Public Sub EnablingFipsConvertsTheStoredPasswords()
        Dim host = HostDatabase.Installed()
        Dim cipher As New ucClientScreen(0, host)
        Dim legacy = cipher.TW_Encrypt("Adm1n-Pass!", String.Empty)
        host.SetSQL("INSERT INTO plugin_tw_profiles (ProfileName, ProfileConfig) VALUES ('Short', '0*|*x*|*0*|*'), ('Office', '0*|*1:" & legacy & "*|**|*0*|*');")
        Dim screen = OpenSystemTab(host)
        Using f = ShowOnForm(screen), answers = KeepAnswering("OK")
            ClickLink(Find(Of LinkLabel)(screen, "LinkUsbWall"))
            UserClick(Find(Of CheckBox)(screen, "EnableUsbWallv2"))
            Find(Of TextBox)(screen, "TextBoxFipsPass").Text = "site-secret-1"
            Find(Of Button)(screen, "EnableFipsButton").PerformClick()
        End Using
        Assert.Equal("2", host.GetSQL("SELECT UsbWallType FROM plugin_tw_properties;"))
        Dim fields = host.GetSQL("SELECT ProfileConfig FROM plugin_tw_profiles WHERE ProfileName = 'Office';").Split({"*|*"}, StringSplitOptions.None)
        Assert.Equal("", fields(2))
        Dim stored = fields(1)
        Assert.StartsWith("1:", stored)
        Assert.NotEqual("1:" & legacy, stored)
        Using convert_ As New TWMath.TextConvert
            Assert.Equal("Adm1n-Pass!", convert_.ReadString(stored.Substring(2), host.GetSQL("SELECT SiteKeyI FROM plugin_tw_properties;")))
        End Using
    End Sub

    <Fact>
    Public Sub AddsEditsAndDeletesAnAvOverride()
        Dim host = HostDatabase.Installed()
        Dim screen = OpenSystemTab(host)
        Using f = ShowOnForm(screen), answers = KeepAnswering("OK")
            ClickLink(Find(Of LinkLabel)(screen, "LinkAvScan"))
            Dim add = Find(Of Label)(screen, "Label19")
            Raise(add, "OnClick", EventArgs.Empty)
            Find(Of TextBox)(screen, "TextBox23").Text = "Defender"
            Find(Of TextBox)(screen, "TextBox25").Text = "C:\Program Files\Defender\MpCmdRun.exe"
            Find(Of TextBox)(screen, "TextBox26").Text = "-Scan -ScanType 1"
            Find(Of Button)(screen, "Button9").PerformClick()
            Assert.Equal("Defender", Find(Of TextBox)(screen, "TextBox27").Text)

            Raise(Find(Of TextBox)(screen, "TextBox27"), "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
            Find(Of TextBox)(screen, "TextBox26").Text = "-Scan -ScanType 2"
            Find(Of Button)(screen, "Button9").PerformClick()
            Assert.Equal("1", host.GetSQL("SELECT COUNT(*) FROM plugin_tw_avscan;"))
            Assert.Equal("-Scan -ScanType 2", host.GetSQL("SELECT ScanTemplate FROM plugin_tw_avscan;"))

            Find(Of Button)(screen, "Button10").PerformClick()
        End Using
        Assert.Equal("0", host.GetSQL("SELECT COUNT(*) FROM plugin_tw_avscan;"))
    End Sub
End Class

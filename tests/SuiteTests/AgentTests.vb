Imports System.IO
Imports BriteRen
Imports BriteRen.TWRansomMonitorService
Imports Microsoft.Win32

Public Class AgentTests
    ''' <summary>The host on an installed database, as the agent of computer 2 (PC2, location 2) or another, with the server's processor 1099.</summary>
    Friend Shared Function AgentHost(Optional computerId As Integer = 2) As RmmHost.HostServices
        Dim host = HostDatabase.Installed()
        host.BecomeAgentOf(computerId)
        Registry.LocalMachine.DeleteSubKeyTree("Software\LabTech\Plugins\ThirdWall\store", False)
        Registry.LocalMachine.CreateSubKey("Software\LabTech\Plugins\ThirdWall\store").Dispose()
        Dim processor As New ProcessLogonEvents
        processor.Initialize(host)
        host.Plugins.Instances.Add(processor)
        Return host
    End Function

    ''' <summary>The agent of computer 2 takes its configuration from the server, as the agent service does.</summary>
    Private Shared Function TakeConfiguration(host As RmmHost.HostServices) As Boolean
        Dim server As New QuasaLin.clsConfigGet
        server.Initialize(host)
        Dim config As New clsConfig
        config.Initialize(host)
        Return config.ProcessConfigData(server.GetConfigData(2, Nothing))
    End Function

    Private Shared Function Store(name As String) As String
        Using key = Registry.LocalMachine.OpenSubKey("Software\LabTech\Plugins\ThirdWall\store")
            Return Convert.ToString(key.GetValue(name))
        End Using
    End Function

    <Fact>
    Public Sub TheServersConfigurationIsStoredAndStartsWhatItsFieldsAskFor()
        Dim host = AgentHost()
        host.SetSQL("CALL TW_SetLocationValues('<Table><field name=twnLogLogonEvents>1</field><field name=twnDisableRdp>1</field></Table>', 2);
                     UPDATE plugin_tw_properties SET IsolateMsgTitle = 'Isolated', IsolateMsgBody = 'Call the help desk';")
        Assert.True(TakeConfiguration(host))
        Assert.Contains("<twnDisableRdp>1</twnDisableRdp>", Store("XMLDataConfig"))
        Assert.Equal("Isolated", Store("IsolateMsgTitle"))
        ' twnLogLogonEvents started the logon watcher, whose first run records when it looked.
        Assert.NotEmpty(Store("LogonMonitorLastInspect"))
    End Sub

    <Fact>
    Public Sub AnAvOverrideReachesTheAgentWithoutFipsAndItsRemovalLeavesAnEmptyTable()
        Dim host = AgentHost()
        host.SetSQL("CALL TW_SetLocationValues('<Table><field name=twnDisableRdp>1</field></Table>', 2);
                     INSERT INTO plugin_tw_avscan (displayName, ProgLocation, ScanTemplate) VALUES ('Defender quick', 'C:\\Program Files\\Windows Defender\\MpCmdRun.exe', '/Scan /Type 1');
                     INSERT INTO plugin_tw_avscanassignments (avScanId, LocationId) VALUES (LAST_INSERT_ID(), 2);")
        Dim avCfg = Environment.ExpandEnvironmentVariables("%windir%\LTSvc\AVCfg.xml")
        TakeConfiguration(host)
        Assert.Contains("<twnDisableRdp>1</twnDisableRdp>", Store("XMLDataConfig"))
        Assert.Matches("<ProgLocation>[^<]+</ProgLocation><ScanTemplate>[^<]+</ScanTemplate>", File.ReadAllText(avCfg))

        Dim screen = IntegrationScreenTests.OpenSystemTab(host)
        Using f = ShowOnForm(screen), answers = KeepAnswering("OK")
            ClickLink(Find(Of LinkLabel)(screen, "LinkAvScan"))
            Raise(Find(Of TextBox)(screen, "TextBox27"), "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
            Find(Of Button)(screen, "Button10").PerformClick()
        End Using
        TakeConfiguration(host)
        Assert.Equal("<NewDataSet><Table></Table></NewDataSet>", File.ReadAllText(avCfg))
    End Sub

    <Fact>
    Public Sub AFileWrittenToAPenReachesTheServersUsbAuditWithTheNextConfiguration()
        Dim host = AgentHost()
        Dim pen = Path.Combine(Path.GetTempPath(), "pen" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(pen)
        Dim spy As New USBWallService.FileSpy
        spy.WatchDrive(pen)
        File.WriteAllText(Path.Combine(pen, "payroll.xlsx"), "figures")
        Dim deadline = Date.Now.AddSeconds(10)
        Do Until Store("UsbTransfers") <> "" OrElse Date.Now > deadline
            Threading.Thread.Sleep(100)
        Loop
        TakeConfiguration(host)
        Assert.EndsWith("payroll.xlsx", host.GetSQL("SELECT TransferTarget FROM plugin_tw_usbvalues WHERE ComputerID = 2;"))
        Assert.Equal("", Store("UsbTransfers"))
    End Sub

    <Fact>
    Public Sub TheTrayShowsTheServicesMessage()
        Dim tray As New TrayUserMessage
        tray.Initialize(AgentHost())
        tray.MessageFromService("Isolated:::Call the help desk")
        Dim shown = Application.OpenForms.OfType(Of UserMessage)().Single()
        Application.DoEvents()
        Assert.Equal("Isolated", shown.Text)
        Assert.Equal("Call the help desk", shown.LabelBody.Text)
        shown.Close()
    End Sub

    <Fact>
    Public Sub TheCanaryLaysBaitAndAChangedBaitReachesTheServerAsATicket()
        Dim host = AgentHost(3)
        Dim alerts As New TWAlertService
        alerts.Initialize(host)
        host.Plugins.Instances.Add(alerts)
        MonitorInit.RunCheck(ThirdWallPolicy.GetLtId("Computer"), "9", host)
        Dim docs = Path.Combine(Path.GetTempPath(), "docs" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(docs)
        Dim canary As LabTech.Interfaces.ITray = New TraySetCanary
        canary.Initialize(host)
        canary.MessageFromService(New List(Of Object) From {docs, "", "", False, False, "9", "-1", False})
        Dim bait = Directory.GetFiles(docs)
        Assert.Equal(4, bait.Length)
        Assert.Equal(MalWareWatchCanaryText.WordDocument, File.ReadAllText(bait(0)))

        File.WriteAllText(bait(0), "encrypted")
        Dim deadline = Date.Now.AddSeconds(15)
        Do Until host.GetSQL("SELECT COUNT(*) FROM tickets;") <> "0" OrElse Date.Now > deadline
            Threading.Thread.Sleep(200)
            Application.DoEvents()
        Loop
        Assert.Contains("Ransomware", host.GetSQL("SELECT Subject FROM tickets WHERE ComputerID = 3;"))
        Assert.Contains("(ComputerID: 3)", host.GetSQL("SELECT Data FROM ticketdata;"))
    End Sub

    <Fact>
    Public Sub TheAppDataScanCommandSendsTheProgramsFound()
        Dim host = AgentHost()
        Dim appData = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        Directory.CreateDirectory(Path.Combine(appData, "Evil"))
        File.WriteAllText(Path.Combine(appData, "Evil", "dropper.exe"), "MZ")
        Dim scan As LabTech.Interfaces.ISvcCommand = New TWRemoteExeScan
        scan.Initialize(host)
        Dim errorLevel As Integer = -1
        scan.ExecuteCommand("000000000000000000000000000000", errorLevel)
        Assert.Equal(0, errorLevel)
        Assert.Contains("dropper.exe", host.GetSQL("SELECT FileName FROM plugin_tw_exeauditfinds WHERE ClientId = 1 AND FileName LIKE '%dropper.exe';"))
        Assert.Equal("1", host.GetSQL("SELECT COUNT(*) FROM plugin_tw_exeauditstats WHERE ComputerId = 2;"))
    End Sub
End Class

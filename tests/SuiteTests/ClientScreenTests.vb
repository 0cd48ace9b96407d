Imports System.IO
Imports Microsoft.Win32
Imports QuasaLin
Imports RmmHost

Public Class ClientScreenTests
    <Fact>
    Public Sub AuthorisesAPenThatUsbWallOnTheAgentApprovesAndRemovesIt()
        Dim host = HostDatabase.Installed()
        host.SetSQL("CALL TW_LocationInsert(2);")
        Dim drive = Path.Combine(Path.GetTempPath(), "pen" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(drive)
        Dim screen As New ucClientScreen(1, host)
        Using f = ShowOnForm(screen)
            screen.btnAdd.PerformClick()
            screen.PenDetected("PEN-42", drive)
            screen.txtUser.Text = "Bob"
            screen.btnAdd.PerformClick()
            Assert.Equal("Bob", host.GetSQL("SELECT AssignedTo FROM plugin_tw_usbpens WHERE ClientId = 1;"))
            Assert.Equal("PEN-42", screen.DataGridView1.Rows(0).Cells("USB Pen").Value)

            Dim server As New clsConfigGet
            server.Initialize(host)
            Registry.LocalMachine.CreateSubKey("Software\LabTech\Plugins\ThirdWall\store").Dispose()
            Dim agentConfig As New BriteRen.clsConfig
            agentConfig.ProcessConfigData(server.GetConfigData(2, Nothing))
            Dim stamp = screen.TW_Decrypt(File.ReadAllLines(drive & "/TW")(0), True)
            Assert.StartsWith("PEN-42^", stamp)
            Assert.True(New USBWallService.USBWall().RunApproveProcess(stamp, drive))

            screen.DataGridView1.CurrentCell = screen.DataGridView1.Rows(0).Cells("USB Pen")
            screen.btnRemove.PerformClick()
        End Using
        Assert.Equal("0", host.GetSQL("SELECT COUNT(*) FROM plugin_tw_usbpens;"))
    End Sub

    <Fact>
    Public Sub ScanAllSendsTheScanToEachComputerOfTheClientAndCountsTheAnswers()
        Dim host = HostDatabase.Installed()
        Dim screen As New ucClientScreen(1, host)
        Using f = ShowOnForm(screen)
            ClickLink(screen.LinkLabel1)
            screen.Button1.PerformClick()
            Assert.Equal("3", host.GetSQL("SELECT COUNT(*) FROM commands WHERE Command = 1064 AND Parameters = '000000000000000000000000000000';"))
            Assert.Equal("3", screen.tbComputersAvail.Text)
            Assert.Equal("0", screen.tbComputersComplete.Text)
            host.SetSQL("INSERT INTO plugin_tw_exeauditstats (ClientId, ComputerId, DateTime) SELECT ClientID, ComputerID, NOW() FROM computers WHERE LocationID = 2;")
            Raise(screen.Timer1, "OnTick", EventArgs.Empty)
            Assert.Equal("2", screen.tbComputersComplete.Text)
            Assert.Equal("66%", screen.tbPercentComplete.Text)
            Assert.True(screen.Timer1.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SavesTickedScanResultsAndAManualPathAsTheClientsExceptions()
        Dim host = HostDatabase.Installed()
        host.SetSQL("CALL TW_SetExeAuditFinds(1, '<Table><File>%AppData%\\Zoom\\zoom.exe</File><File>%AppData%\\Bad\\miner.exe</File></Table>');
                     INSERT INTO plugin_tw_exeauditstats (ClientId, ComputerId, DateTime) VALUES (1, 2, NOW());")
        Dim screen As New ucClientScreen(1, host)
        Using f = ShowOnForm(screen)
            ClickLink(screen.LinkLabel1)
            screen.Button4.PerformClick()
            Dim grid = screen.dgExceptions
            Dim zoom = grid.Rows.Cast(Of DataGridViewRow)().Single(Function(r) r.Cells("Exceptionpath").Value.ToString().Contains("zoom")).Index
            Dim box = grid.GetCellDisplayRectangle(screen.PathEnabled.Index, zoom, False)
            Raise(grid, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, box.X + box.Width \ 2, box.Y + box.Height \ 2, 0))
            AnswerMessageBox("OK")
            screen.Button2.PerformClick()
            Answer(Of Form)(Sub(input)
                                Inside(Of TextBox)(input).First().Text = "%LocalAppData%\Tool\run.exe"
                                Inside(Of Button)(input).First(Function(b) b.Text = "OK").PerformClick()
                            End Sub, Function(x) x IsNot f AndAlso Inside(Of TextBox)(x).Any())
            screen.btnAddException.PerformClick()
        End Using
        Assert.Equal("%AppData%\Zoom\zoom.exe,%LocalAppData%\Tool\run.exe", host.GetSQL("SELECT GROUP_CONCAT(Exceptionpath ORDER BY Exceptionpath) FROM plugin_tw_appdataclientexcepts WHERE ClientId = 1;"))
        Assert.True(Globals.MadeChange)
    End Sub

    Private Shared Function Inside(Of T As Control)(c As Control) As IEnumerable(Of T)
        Return c.Controls.OfType(Of T)().Concat(c.Controls.Cast(Of Control)().SelectMany(Function(x) Inside(Of T)(x)))
    End Function

    <Fact>
    Public Sub ClosingTheClientAfterAChangeSendsItsComputersTheirConfiguration()
        Dim host = HostDatabase.Installed()
        Dim tabs As New TabClass
        tabs.Initialize(host)
        Globals.MadeChange = False
        tabs.ClientClose(1)
        Assert.Equal("0", host.GetSQL("SELECT COUNT(*) FROM commands WHERE Command = 22;"))
        Globals.MadeChange = True
        tabs.ClientClose(1)
        Assert.Equal("3", host.GetSQL("SELECT COUNT(*) FROM commands WHERE Command = 22;"))
        Assert.False(Globals.MadeChange)
    End Sub
End Class

Imports System.Reflection
Imports System.Web
Imports LabTech.Interfaces

Partial Public Class ucIntegrationScreen
    Inherits System.Windows.Forms.UserControl

#Region "Navigation"
    Private ReadOnly Property PanelLinks As Dictionary(Of LinkLabel, Panel)
        Get
            Return New Dictionary(Of LinkLabel, Panel) From {
                {LinkMonitorFrequency, PanelMonitorFrequency}, {LinkAlertComms, PanelAlertComms}, {LinkGlobalBlocks, PanelGlobalBlocks},
                {LinkRansomwareSettings, PanelRansomwareSettings}, {LinkIsolateSettings, PanelIsolateSettings}, {LinkUtilities, PanelUtilities},
                {LinkUsbWall, PanelUsbWall}, {LinkAvScan, PanelAvScan}}
        End Get
    End Property

    ''' <summary>Shows the panel of the link and hides the others (and the start page).</summary>
    Private Sub ShowPanel(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkMonitorFrequency.LinkClicked, LinkAlertComms.LinkClicked, LinkGlobalBlocks.LinkClicked, LinkRansomwareSettings.LinkClicked, LinkIsolateSettings.LinkClicked, LinkUtilities.LinkClicked, LinkUsbWall.LinkClicked, LinkAvScan.LinkClicked
        PanelStart.Visible = False
        PictureBoxStart.Visible = False
        For Each kv In PanelLinks
            kv.Value.Visible = kv.Key Is sender
            If kv.Key Is sender Then kv.Value.BringToFront()
        Next
    End Sub

    Private Sub LinkMouseEnter(sender As Object, e As EventArgs) Handles LinkMonitorFrequency.MouseEnter, LinkAlertComms.MouseEnter, LinkGlobalBlocks.MouseEnter, LinkRansomwareSettings.MouseEnter, LinkIsolateSettings.MouseEnter, LinkUtilities.MouseEnter, LinkUsbWall.MouseEnter, LinkAvScan.MouseEnter
        CType(sender, LinkLabel).BackColor = Color.FromArgb(200, 200, 200)
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub LinkMouseLeave(sender As Object, e As EventArgs) Handles LinkMonitorFrequency.MouseLeave, LinkAlertComms.MouseLeave, LinkGlobalBlocks.MouseLeave, LinkRansomwareSettings.MouseLeave, LinkIsolateSettings.MouseLeave, LinkUtilities.MouseLeave, LinkUsbWall.MouseLeave, LinkAvScan.MouseLeave
        CType(sender, LinkLabel).BackColor = Color.Transparent
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ShowHelp(sender As Object, e As EventArgs) Handles PicHelp.Click, PictureBox1.Click, PictureBox5.Click, Label19.Click
        If sender Is PicHelp Then
            MessageBox.Show("How often the Third Wall policy monitors run: computer policies and user policies each have their own interval (5 minutes to 2 hours).", "Monitor Frequency", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf sender Is PictureBox1 Then
            MessageBox.Show("Where the Ransomware Monitor lays its bait files: a SubFolder of each user's Documents folder, a Custom Filename for the bait files, and a Static Path on the computer that is watched too. Leave a box empty to use the default.", "Ransomware Monitor Settings", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf sender Is PictureBox5 Then
            MessageBox.Show("The message an isolated computer shows its user, and the message shown when its network is restored.", "Isolate Messaging", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' Label19, "Add Override": a new override in the edit boxes.
            AvScanTarget = 0
            Button10.Visible = False
            TextBox23.Text = String.Empty
            TextBox25.Text = String.Empty
            TextBox26.Text = String.Empty
        End If
    End Sub
#End Region

#Region "Saving"
    Private Sub SaveProperties(ParamArray columnsAndValues() As String)
        Dim sets As New List(Of String)
        Dim namesAndValues As New List(Of String)
        For i As Integer = 0 To columnsAndValues.Length - 1 Step 2
            sets.Add(columnsAndValues(i) & " = @p" & i)
            namesAndValues.AddRange({"@p" & i, columnsAndValues(i + 1)})
        Next
        RunSql(objHost, "UPDATE plugin_tw_properties SET " & String.Join(", ", sets) & ";", namesAndValues.ToArray())
    End Sub

    ''' <summary>Sets how often the computer and the user policy monitors run.</summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        RunSql(objHost, "UPDATE groupagents SET `interval` = @Interval" & ComputerGuids, "@Interval", CInt(TBCompPolicyFreq.Value).ToString())
        RunSql(objHost, "UPDATE groupagents SET `interval` = @Interval" & UserGuids, "@Interval", CInt(TBUserPolicyFreq.Value).ToString())
        CompIntervalOnLoad = CShort(TBCompPolicyFreq.Value)
        UserIntervalOnLoad = CShort(TBUserPolicyFreq.Value)
        MessageBox.Show("The policy monitors' frequency has been set.", "Monitor Frequency", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub ButtonSetTWRM_Click(sender As Object, e As EventArgs) Handles ButtonSetTWRM.Click
        SaveProperties("RmCustomPath", tbCustomPath.Text, "RmCustomName", tbCustomName.Text, "RmStaticPath", tbStaticPath.Text)
        PrepRansomwareCustomization()
        MessageBox.Show("The Ransomware Monitor settings are saved; agents take them with their next configuration.", "Ransomware Monitor Settings", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub ClearRansomwareBox(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles Clear1.LinkClicked, Clear2.LinkClicked, Clear3.LinkClicked
        If sender Is Clear1 Then tbCustomPath.Text = String.Empty
        If sender Is Clear2 Then tbCustomName.Text = String.Empty
        If sender Is Clear3 Then tbStaticPath.Text = String.Empty
    End Sub

    Private Sub RestoreRm_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles RestoreRm.LinkClicked
        tbCustomPath.Text = SavedRmCustomPath
        tbCustomName.Text = SavedRmCustomName
        tbStaticPath.Text = SavedRmStaticPath
    End Sub

    Private Sub cbIsolateMsgEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles cbIsolateMsgEnabled.CheckedChanged
        SetIsolateMessageEditable(cbIsolateMsgEnabled.Checked)
    End Sub

    ''' <summary>Saves the isolation messages; without messaging they are removed.</summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim enabled As Boolean = cbIsolateMsgEnabled.Checked
        SaveProperties("IsolateMsgTitle", If(enabled, tbIsolateTitle.Text, String.Empty), "IsolateMsgBody", If(enabled, tbIsolateBody.Text, String.Empty),
                       "IsolateRestoreTitle", If(enabled, tbRestoreNetTitle.Text, String.Empty), "IsolateRestoreBody", If(enabled, tbRestoreNetBody.Text, String.Empty))
        PrepIsolateMessage()
    End Sub

    Private Sub TestMessage(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles TestMsgOnLink.LinkClicked, TestMsgOffLink.LinkClicked
        If sender Is TestMsgOnLink Then
            MessageBox.Show(tbIsolateBody.Text, tbIsolateTitle.Text)
        Else
            MessageBox.Show(tbRestoreNetBody.Text, tbRestoreNetTitle.Text)
        End If
    End Sub

    Private Sub MaintenanceChanged(sender As Object, e As EventArgs) Handles AelfMaintCB.CheckedChanged, MelcMaintCB.CheckedChanged, DeraMaintCB.CheckedChanged, EulrMaintCB.CheckedChanged
        If ScreenLoad Then Return
        Dim boxes As CheckBox() = {AelfMaintCB, MelcMaintCB, DeraMaintCB, EulrMaintCB}
        Dim code As Integer = Array.IndexOf(boxes, sender) + 1
        Dim box As CheckBox = CType(sender, CheckBox)
        SaveProperties({"MaintAelfTix", "MaintMelcTix", "MaintDeraTix", "MaintEulrTix"}(code - 1), If(box.Checked, "1", "0"))
        If box.Checked Then TWInstaller.ImproveTicketMessages(objHost, code)
        PrepTickets()
    End Sub

    Private Sub btnSaveAdminNameOverride_Click(sender As Object, e As EventArgs) Handles btnSaveAdminNameOverride.Click
        AdminNameUpdating = True
        SaveProperties("AltName", tbAdminName.Text.Trim())
        PrepAdminNameOverride()
        AdminNameUpdating = False
    End Sub
#End Region

#Region "AV scan overrides"
    Private Sub EditAvOverride(sender As Object, e As MouseEventArgs) Handles TextBox27.MouseClick, TextBox30.MouseClick, TextBox32.MouseClick, TextBox34.MouseClick
        Dim id As Integer
        If Not Integer.TryParse(Convert.ToString(CType(sender, TextBox).Tag), id) Then Return
        Using ds As DataSet = RunSql(objHost, "SELECT displayName, ProgLocation, ScanTemplate FROM plugin_tw_avscan WHERE controlValueId = @Id;", "@Id", id.ToString())
            If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then Return
            AvScanTarget = id
            Button10.Visible = True
            TextBox23.Text = ds.Tables(0).Rows(0)("displayName").ToString()
            TextBox25.Text = ds.Tables(0).Rows(0)("ProgLocation").ToString()
            TextBox26.Text = ds.Tables(0).Rows(0)("ScanTemplate").ToString()
        End Using
    End Sub

    ''' <summary>Saves the override in the edit boxes: a new one (at most four) or the one clicked.</summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        If TextBox23.Text.Trim() = String.Empty OrElse TextBox25.Text.Trim() = String.Empty Then
            MessageBox.Show("An override needs a name and a program to run.", "AV Scan Override", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        If AvScanTarget = 0 AndAlso CInt(objHost.GetSQL("SELECT COUNT(*) FROM plugin_tw_avscan;")) >= 4 Then
            MessageBox.Show("There can be at most four overrides.", "AV Scan Override", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        RunSql(objHost, If(AvScanTarget = 0, "INSERT INTO plugin_tw_avscan (displayName, ProgLocation, ScanTemplate) VALUES (@Name, @Program, @Parameters);",
                  "UPDATE plugin_tw_avscan SET displayName = @Name, ProgLocation = @Program, ScanTemplate = @Parameters WHERE controlValueId = @Id;"),
               "@Name", TextBox23.Text.Trim(), "@Program", TextBox25.Text.Trim(), "@Parameters", TextBox26.Text.Trim(), "@Id", AvScanTarget.ToString())
        PrepAvScan()
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        If AvScanTarget = 0 Then Return
        RunSql(objHost, "DELETE FROM plugin_tw_avscanassignments WHERE avScanId = @Id; DELETE FROM plugin_tw_avscan WHERE controlValueId = @Id;", "@Id", AvScanTarget.ToString())
        AvScanTarget = 0
        Button10.Visible = False
        TextBox23.Text = String.Empty
        TextBox25.Text = String.Empty
        TextBox26.Text = String.Empty
        PrepAvScan()
    End Sub
#End Region

#Region "Encryption"
    Private Sub EnableUsbWallv2_CheckedChanged(sender As Object, e As EventArgs) Handles EnableUsbWallv2.CheckedChanged
        If ScreenLoad Then Return
        TextBoxFipsPassMsg.Visible = EnableUsbWallv2.Checked
        TextBoxFipsPass.Visible = EnableUsbWallv2.Checked
        EnableFipsButton.Visible = EnableUsbWallv2.Checked
    End Sub

    ''' <summary>
    ''' Turns on FIPS-compliant encryption: the site key (SiteKeyI) is made from the password, USB Wall
    ''' moves to v2, and the stored passwords and USB Wall settings of the profiles are converted.
    ''' </summary>
    Private Sub EnableFipsButton_Click(sender As Object, e As EventArgs) Handles EnableFipsButton.Click
        If TextBoxFipsPass.Text.Length < 8 Then
            MessageBox.Show("Enter a password of at least 8 characters.", "FIPS Encryption", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        Dim salt(15) As Byte
        Using random = System.Security.Cryptography.RandomNumberGenerator.Create()
            random.GetBytes(salt)
        End Using
        Using derive As New System.Security.Cryptography.Rfc2898DeriveBytes(TextBoxFipsPass.Text, salt, 10000)
            SaveProperties("UsbWallType", "2", "SiteKeyI", Convert.ToBase64String(derive.GetBytes(32)))
        End Using
        _SiteKeyI = String.Empty
        TWInstaller.ModProfiles(objHost, "Pass")
        TWInstaller.ModProfiles(objHost, "USBWall")
        TextBoxFipsPass.Text = String.Empty
        TextBoxFipsPassMsg.Visible = False
        TextBoxFipsPass.Visible = False
        EnableFipsButton.Visible = False
        EnableUsbWallv2.Enabled = False
        MessageBox.Show("FIPS-compliant encryption is on.", "FIPS Encryption", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
#End Region

#Region "Utilities"
    ''' <summary>Sends a command to the server's callback processor (TWCallBackProc), encrypted with the transfer key.</summary>
    Private Function SendServerCommand(command As String) As Boolean
        Dim key As String = objHost.GetSQL("SELECT XferKey FROM plugin_tw_properties;")
        If String.IsNullOrEmpty(key) OrElse key = "-9999" Then Return False
        Dim encrypted As String
        Using converter As New TWMath.TextConvert
            encrypted = converter.CreateString(command, key)
        End Using
        Using call_ As New wCall
            Dim answer As String = call_.IssueSvrCmd(HttpUtility.UrlEncode(encrypted))
            Logevent("Server command " & command & " answered: " & answer)
            Return Not String.IsNullOrEmpty(answer) AndAlso answer.ToLower() <> "false"
        End Using
    End Function

    Private Sub RunUtility(sender As Object, e As EventArgs) Handles PictureBox2.Click, PictureBox3.Click, PictureBox4.Click, PictureBox6.Click, PictureBox7.Click, Button3.Click, Button5.Click, Button6.Click
        Dim commands As New Dictionary(Of Object, Tuple(Of String, String)) From {
            {PictureBox2, Tuple.Create("3", "Install")}, {PictureBox3, Tuple.Create("4", "Uninstall")}, {PictureBox4, Tuple.Create("10", "Clean Events")},
            {PictureBox6, Tuple.Create("8", "Backup")}, {PictureBox7, Tuple.Create("9", "Restore")}, {Button3, Tuple.Create("5", "Rebuild Reports")},
            {Button5, Tuple.Create("6", "Rebuild Groups")}, {Button6, Tuple.Create("7", "Rebuild Dataviews")}}
        Dim utility = commands(sender)
        If MessageBox.Show("Run '" & utility.Item2 & "' on the server?", "Third Wall Utilities", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
        Dim done As Boolean = SendServerCommand(utility.Item1)
        If done AndAlso (utility.Item1 = "8" OrElse utility.Item1 = "9") Then PictureBox7.Enabled = (utility.Item1 = "8")
        MessageBox.Show("'" & utility.Item2 & "' " & If(done, "has run on the server.", "did not run; see the server's log."), "Third Wall Utilities", MessageBoxButtons.OK, If(done, MessageBoxIcon.Information, MessageBoxIcon.Exclamation))
    End Sub

    ''' <summary>Has the server copy its log into TempLog, and opens it.</summary>
    Private Sub LinkGetServerLogs_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkGetServerLogs.LinkClicked
        If Not SendServerCommand("14") Then Return
        Dim log As String = Environment.ExpandEnvironmentVariables("%windir%\temp\TWServerLogs.txt")
        IO.File.WriteAllText(log, objHost.GetSQL("SELECT TempLog FROM plugin_tw_properties;"))
        objHost.SetSQL("UPDATE plugin_tw_properties SET TempLog = NULL;")
        Try
            Process.Start("notepad.exe", log)
        Catch ex As Exception
            Logevent("Server logs are in " & log)
        End Try
    End Sub

    ''' <summary>Undoes every policy of every location that has one.</summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If MessageBox.Show("Undo all Third Wall policies on all agents?", "Undo All", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes Then Return
        Using ds As DataSet = objHost.GetDataSet("SELECT LocationId FROM plugin_tw_locationvalues;")
            For Each row As DataRow In ds.Tables(0).Rows
                TWInstaller.UndoAll(objHost, CInt(row("LocationId")))
            Next
        End Using
    End Sub

    Private Sub VersionTickets(sender As Object, e As EventArgs) Handles Button7.Click, Button8.Click
        If sender Is Button7 Then
            objHost.SetSQL("UPDATE tickets SET Status = 4 WHERE Subject LIKE 'TW - Version Check%';")
        Else
            objHost.SetSQL("DELETE FROM tickets WHERE Subject LIKE 'TW - Version Check%';")
        End If
    End Sub

    Private Sub GetCountLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles GetCountLink.LinkClicked
        MessageBox.Show("Logon entries: " & objHost.GetSQL("SELECT COUNT(*) FROM plugin_tw_loginvalues;") & vbCrLf &
                        "Failed logons: " & objHost.GetSQL("SELECT COUNT(*) FROM plugin_tw_loginvalues WHERE EventType = 'Failed Logon';"), "Logon Entries", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub ClearFailedLogonsLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ClearFailedLogonsLink.LinkClicked
        If MessageBox.Show("Delete all failed logon entries?", "Logon Entries", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            objHost.SetSQL("DELETE FROM plugin_tw_loginvalues WHERE EventType = 'Failed Logon';")
        End If
    End Sub
#End Region
End Class

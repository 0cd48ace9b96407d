Imports System.Management
Imports System.Reflection
Imports LabTech.Interfaces

''' <summary>
''' The client tab: the client's authorised USB pens for USB Wall (list, capture a pen, remove),
''' and AppData EXE discovery with the client's exceptions. Without a client (ID 0) it serves
''' TWInstaller as the password cipher.
''' </summary>
Partial Public Class ucClientScreen
    Private components As System.ComponentModel.IContainer
    Private objHost As IControlCenter
    Private mClientID As Integer
    Private cryptScreen As ucLocationScreen

    Public Sub New(ByVal ClientID As Integer, ByRef host As IControlCenter)
        objHost = host
        mClientID = ClientID
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If components IsNot Nothing Then components.Dispose()
                If cryptScreen IsNot Nothing Then cryptScreen.Dispose()
                If m_MediaConnectWatcher IsNot Nothing Then m_MediaConnectWatcher.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>The location screen's cipher (TW_Encrypt / TW_Decrypt), without showing it.</summary>
    Private Function Cipher(ByVal useFips As Boolean) As ucLocationScreen
        If cryptScreen Is Nothing Then cryptScreen = New ucLocationScreen(objHost, 0)
        cryptScreen.UsingFips = useFips
        If useFips AndAlso cryptScreen.KeyI = String.Empty Then cryptScreen.KeyI = objHost.GetSQL("SELECT SiteKeyI FROM plugin_tw_properties;")
        Return cryptScreen
    End Function

    ''' <summary>Decrypts a stored value: legacy is the older cipher, else the FIPS one with SiteKeyI.</summary>
    Public Function TW_Decrypt(ByVal input As String, ByVal legacy As Boolean) As String
        Return Cipher(Not legacy).TW_Decrypt(input)
    End Function

    ''' <summary>Encrypts a value: key "I" is the FIPS cipher with SiteKeyI, any other the legacy one.</summary>
    Public Function TW_Encrypt(ByVal input As String, ByVal key As String) As String
        Return Cipher(key = "I").TW_Encrypt(input)
    End Function

    ''' <summary>Sends every location of the client its configuration again (locations may have moved between clients).</summary>
    Public Sub UpdateLocationConfigs()
        Try
            Using ds As DataSet = RunSql("SELECT LocationID FROM locations WHERE ClientID = @ClientId;")
                If ds Is Nothing OrElse ds.Tables.Count = 0 Then Return
                For Each row As DataRow In ds.Tables(0).Rows
                    Cipher(False).UpdateComputerConfigs(row("LocationID").ToString())
                Next
            End Using
            MadeChange = False
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>Runs SQL with the client (@ClientId) and the given names and values as parameters.</summary>
    Private Function RunSql(ByVal query As String, ByVal ParamArray namesAndValues() As String) As DataSet
        Return Globals.RunSql(objHost, query, {"@ClientId", mClientID.ToString()}.Concat(namesAndValues).ToArray())
    End Function

    Private Function Count(ByVal query As String) As Integer
        Using ds As DataSet = RunSql(query)
            Return Convert.ToInt32(ds.Tables(0).Rows(0)(0))
        End Using
    End Function

    Private Sub ucClientScreen_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            dgExceptions.Columns.Add("Exceptionpath", "Path")
            dgExceptions.Columns("Exceptionpath").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            LoadPens()
            Button5.Visible = Count("SELECT COUNT(*) FROM plugin_tw_appdataclientexcepts WHERE ClientId = @ClientId;") > 0
            Using ds As DataSet = RunSql("SELECT MAX(DateTime) FROM plugin_tw_exeauditstats WHERE ClientId = @ClientId;")
                If Not IsDBNull(ds.Tables(0).Rows(0)(0)) Then
                    LblScanStatus.Text = "Scan Status: Last results " & ds.Tables(0).Rows(0)(0).ToString()
                    Button4.Visible = True
                End If
            End Using
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

#Region "USB pens"
    Private Capturing As Boolean = False
    Private PenSerial As String = String.Empty
    Private PenDrive As String = String.Empty

    ''' <summary>Lists the client's authorised pens: the serial from the stamp, who has it, and when it was added.</summary>
    Private Sub LoadPens()
        Dim pens As New DataTable
        pens.Columns.Add("Id", GetType(Integer))
        pens.Columns.Add("USB Pen")
        pens.Columns.Add("Assigned To")
        pens.Columns.Add("Date Added")
        Using ds As DataSet = RunSql("SELECT controlValueId, PenId, AssignedTo, DateAdded FROM plugin_tw_usbpens WHERE ClientId = @ClientId ORDER BY controlValueId;")
            For Each row As DataRow In ds.Tables(0).Rows
                pens.Rows.Add(row("controlValueId"), Convert.ToString(TW_Decrypt(row("PenId").ToString(), True)).Split("^"c)(0), row("AssignedTo").ToString(), row("DateAdded").ToString())
            Next
        End Using
        DataGridView1.DataSource = pens
        If DataGridView1.Columns.Contains("Id") Then DataGridView1.Columns("Id").Visible = False
    End Sub

    ''' <summary>Capture mode: the first click starts it, a click with a pen inserted authorises that pen, a click without one ends it.</summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        If Not Capturing Then
            Capturing = True
            Label4.Visible = True
            txtPentoAdd.Text = "Insert the pen to authorise."
            Try
                m_MediaConnectWatcher = New ManagementEventWatcher(New WqlEventQuery("SELECT * FROM __InstanceCreationEvent WITHIN 1 WHERE TargetInstance ISA 'Win32_DiskDrive'"))
                m_MediaConnectWatcher.Start()
            Catch ex As Exception
                Logevent("USB pen capture can't watch for pens: " & ex.Message)
            End Try
        ElseIf PenDrive <> String.Empty Then
            SavePen()
        Else
            Capturing = False
            Label4.Visible = False
            txtPentoAdd.Text = String.Empty
            Try
                m_MediaConnectWatcher.Stop()
            Catch ex As Exception
                Logevent("USB pen capture: " & ex.Message)
            End Try
        End If
        ShowAddImage(False)
    End Sub

    Private Sub ShowAddImage(ByVal hot As Boolean)
        If Not Capturing Then
            btnAdd.BackgroundImage = If(hot, My.Resources.capture_pen_hot, My.Resources.capture_pen)
        ElseIf PenDrive <> String.Empty Then
            btnAdd.BackgroundImage = My.Resources.save_green
        Else
            btnAdd.BackgroundImage = If(hot, My.Resources.end_capture_orange, My.Resources.end_capture)
        End If
    End Sub

    Private Sub btnAdd_MouseEnter(sender As Object, e As EventArgs) Handles btnAdd.MouseEnter
        ShowAddImage(True)
    End Sub

    Private Sub btnAdd_MouseLeave(sender As Object, e As EventArgs) Handles btnAdd.MouseLeave
        ShowAddImage(False)
    End Sub

    Private Sub btnRemove_MouseEnter(sender As Object, e As EventArgs) Handles btnRemove.MouseEnter
        btnRemove.BackgroundImage = My.Resources.remove_green
    End Sub

    Private Sub btnRemove_MouseLeave(sender As Object, e As EventArgs) Handles btnRemove.MouseLeave
        btnRemove.BackgroundImage = My.Resources.remove
    End Sub

    ''' <summary>A USB disk arrived while capturing: finds its drive letter, as USB Wall does on the agent.</summary>
    Private Sub m_MediaConnectWatcher_EventArrived(sender As Object, e As EventArrivedEventArgs) Handles m_MediaConnectWatcher.EventArrived
        Try
            Dim disk As ManagementBaseObject = CType(e.NewEvent("TargetInstance"), ManagementBaseObject)
            If Convert.ToString(disk("InterfaceType")) <> "USB" AndAlso Convert.ToString(disk("InterfaceType")) <> "SCSI" Then Return
            Dim drive As String = Nothing
            Using partitions As New ManagementObjectSearcher("ASSOCIATORS OF {Win32_DiskDrive.DeviceID=""" & disk("Name").ToString().Replace("\", "\\") & """} WHERE AssocClass = Win32_DiskDriveToDiskPartition")
                For Each partition As ManagementObject In partitions.Get()
                    Using logicalDisks As New ManagementObjectSearcher("ASSOCIATORS OF {Win32_DiskPartition.DeviceID=""" & partition("DeviceID").ToString() & """} WHERE AssocClass = Win32_LogicalDiskToPartition")
                        For Each logicalDisk As ManagementObject In logicalDisks.Get()
                            If drive Is Nothing Then drive = logicalDisk("Name").ToString()
                        Next
                    End Using
                Next
            End Using
            If drive IsNot Nothing Then Me.BeginInvoke(Sub() PenDetected(Convert.ToString(disk("SerialNumber")).Trim(), drive))
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    ''' <summary>The pen inserted while capturing: shown, and authorised by the next click on btnAdd.</summary>
    Friend Sub PenDetected(ByVal serial As String, ByVal drive As String)
        If Not Capturing Then Return
        PenSerial = serial
        PenDrive = drive
        txtPentoAdd.Text = serial & " (" & drive & ")"
        ShowAddImage(False)
    End Sub

    ''' <summary>
    ''' Stamps the pen and authorises it for the client: the file TW on the pen holds "serial^creation time"
    ''' (MM/dd HH:mm:ss) encrypted, which USB Wall on the agent checks, and the same text is the pen's PenId.
    ''' </summary>
    Private Sub SavePen()
        Try
            Dim stampFile As String = PenDrive & "\TW"
            Dim stamp As String
            Do ' the stamp holds the file's own creation time
                If IO.File.Exists(stampFile) Then
                    IO.File.SetAttributes(stampFile, IO.FileAttributes.Normal)
                    IO.File.Delete(stampFile)
                End If
                IO.File.WriteAllText(stampFile, String.Empty)
                stamp = PenSerial & "^" & IO.File.GetCreationTime(stampFile).ToString("MM/dd HH:mm:ss")
                IO.File.WriteAllText(stampFile, TW_Encrypt(stamp, String.Empty) & vbCrLf)
            Loop Until IO.File.GetCreationTime(stampFile).ToString("MM/dd HH:mm:ss") = stamp.Split("^"c)(1)
            RunSql("CALL TW_SetUsbPens(@ClientId, @PenId, @AssignedTo);", "@PenId", TW_Encrypt(stamp, String.Empty), "@AssignedTo", txtUser.Text.Trim())
            MadeChange = True
            PenSerial = String.Empty
            PenDrive = String.Empty
            txtPentoAdd.Text = "Insert the pen to authorise."
            txtUser.Text = String.Empty
            LoadPens()
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            MessageBox.Show("The pen could not be stamped: " & ex.Message, "USB Wall", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        If DataGridView1.CurrentRow Is Nothing Then
            MessageBox.Show("Select the pen to remove.", "USB Wall", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        RunSql("DELETE FROM plugin_tw_usbpens WHERE ClientId = @ClientId AND controlValueId = @Id;", "@Id", DataGridView1.CurrentRow.Cells("Id").Value.ToString())
        MadeChange = True
        LoadPens()
    End Sub
#End Region

#Region "AppData EXE discovery and exceptions"
    Private ScanTargets As String = "000000000000000000000000000000"

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        SurveyPanel.Visible = Not SurveyPanel.Visible
        SurveyPanel.BringToFront()
        LinkLabel1.BringToFront()
    End Sub

    Private Sub ScanTargetLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ScanTargetLink.LinkClicked
        Using scanType As New AppDataScanType(ScanTargets)
            scanType.ShowDialog()
            If scanType.iResponse <> "0" Then ScanTargets = scanType.iResponse
        End Using
    End Sub

    ''' <summary>Scan All: the AppData scan (command 1064, with the scan targets) for every computer of the client.</summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        RunSql("DELETE FROM plugin_tw_exeauditstats WHERE ClientId = @ClientId; DELETE FROM plugin_tw_exeauditfinds WHERE ClientId = @ClientId;")
        Using ds As DataSet = RunSql("SELECT ComputerID FROM computers WHERE ClientID = @ClientId;")
            For Each row As DataRow In ds.Tables(0).Rows
                objHost.SendCommand(Convert.ToInt32(row("ComputerID")), 1064, ScanTargets)
            Next
        End Using
        GroupBox1.Visible = True
        GroupBox2.Visible = True
        GroupBox3.Visible = True
        LblScanStatus.Text = "Scan Status: Scanning"
        CountScan()
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        CountScan()
    End Sub

    ''' <summary>The scan's counters: the client's computers, those that have sent their results, and the share.</summary>
    Private Sub CountScan()
        Dim available As Integer = Count("SELECT COUNT(*) FROM computers WHERE ClientID = @ClientId;")
        Dim surveyed As Integer = Count("SELECT COUNT(*) FROM plugin_tw_exeauditstats WHERE ClientId = @ClientId;")
        tbComputersAvail.Text = available.ToString()
        tbComputersComplete.Text = surveyed.ToString()
        tbPercentComplete.Text = If(available = 0, 0, surveyed * 100 \ available) & "%"
        If surveyed > 0 Then Button4.Visible = True
        If surveyed >= available Then
            Timer1.Stop()
            LblScanStatus.Text = "Scan Status: Complete"
        End If
    End Sub

    ''' <summary>Scan Results: what the scan found, ticked where it is already a client exception.</summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ListPaths("SELECT f.FileName AS Path, c.ControlValueId IS NOT NULL AS Ticked FROM plugin_tw_exeauditfinds f LEFT JOIN plugin_tw_appdataclientexcepts c ON c.ClientId = f.ClientId AND c.Exceptionpath = f.FileName WHERE f.ClientId = @ClientId ORDER BY f.FileName;")
        lblScannedTotal.Text = "Scanned Total Count: " & dgExceptions.Rows.Count
        lblScannedTotal.Visible = True
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ListPaths("SELECT Exceptionpath AS Path, 1 AS Ticked FROM plugin_tw_appdataclientexcepts WHERE ClientId = @ClientId ORDER BY Exceptionpath;")
        lblScannedTotal.Visible = False
    End Sub

    Private Sub ListPaths(ByVal query As String)
        dgExceptions.Rows.Clear()
        Using ds As DataSet = RunSql(query)
            For Each row As DataRow In ds.Tables(0).Rows
                dgExceptions.Rows.Add(Convert.ToInt32(row("Ticked")) = 1, row("Path").ToString())
            Next
        End Using
        Button3.Visible = dgExceptions.Rows.Count > 0
        tbAutoCheck.Visible = Button3.Visible
    End Sub

    ''' <summary>Saves the listed paths: the ticked ones become client exceptions, the unticked ones stop being.</summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        For Each row As DataGridViewRow In dgExceptions.Rows
            RunSql(If(Convert.ToBoolean(row.Cells("PathEnabled").Value),
                      "INSERT IGNORE INTO plugin_tw_appdataclientexcepts (ClientId, Exceptionpath) VALUES (@ClientId, @Path);",
                      "DELETE FROM plugin_tw_appdataclientexcepts WHERE ClientId = @ClientId AND Exceptionpath = @Path;"), "@Path", row.Cells("Exceptionpath").Value.ToString())
        Next
        MadeChange = True
        Button5.Visible = Count("SELECT COUNT(*) FROM plugin_tw_appdataclientexcepts WHERE ClientId = @ClientId;") > 0
        MessageBox.Show("The client's exceptions are saved; its computers get them when this client is closed.", "AppData Exceptions", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub btnAddException_Click(sender As Object, e As EventArgs) Handles btnAddException.Click
        Dim path As String = InputBox("Enter the full path to the exception." & vbCrLf & "Path must begin with '%AppData% or %LocalAppData%'.", "Modify Client Exe Exception List")
        If Not ucIntegrationScreen.AppDataExceptionPathIsValid(path, "Modify Client Exe Exception List") Then Return
        RunSql("INSERT IGNORE INTO plugin_tw_appdataclientexcepts (ClientId, Exceptionpath) VALUES (@ClientId, @Path);", "@Path", path)
        MadeChange = True
        Button5.Visible = True
        Button5_Click(Button5, EventArgs.Empty)
    End Sub

    ''' <summary>Search: ticks every listed path that holds the text.</summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If tbAutoCheck.Text.Trim() = String.Empty Then Return
        For Each row As DataGridViewRow In dgExceptions.Rows
            If row.Cells("Exceptionpath").Value.ToString().IndexOf(tbAutoCheck.Text.Trim(), StringComparison.OrdinalIgnoreCase) >= 0 Then row.Cells("PathEnabled").Value = True
        Next
    End Sub

    Private Sub chkAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkAll.CheckedChanged
        For Each row As DataGridViewRow In dgExceptions.Rows
            row.Cells("PathEnabled").Value = chkAll.Checked
        Next
    End Sub

    ''' <summary>The grid is edited by code only: a click on a path's Enabled box ticks or unticks it.</summary>
    Private Sub dgExceptions_MouseClick(sender As Object, e As MouseEventArgs) Handles dgExceptions.MouseClick
        HideHelp(sender, e)
        Dim hit As DataGridView.HitTestInfo = dgExceptions.HitTest(e.X, e.Y)
        If hit.Type = DataGridViewHitTestType.Cell AndAlso hit.ColumnIndex = PathEnabled.Index Then
            Dim cell As DataGridViewCell = dgExceptions.Rows(hit.RowIndex).Cells(hit.ColumnIndex)
            cell.Value = Not Convert.ToBoolean(cell.Value)
        End If
    End Sub

    Private ReadOnly Property HelpPanels As Panel()
        Get
            Return {HelpPanelTitle, HelpPanelStats, HelpPanelDGV, HelpPanelSearchSelect, HelpPanelButtons}
        End Get
    End Property

    Private Sub PicHelp_Click(sender As Object, e As EventArgs) Handles PicHelp.Click
        HelpPanelTitleText.Text = "Find the programs that run from the AppData folders of this client's computers, and allow the ones the client needs."
        HelpPanelStatsText.Text = "Scan All sends the AppData scan (with the Scan Targets) to every computer of the client; these boxes count the computers, those that have answered, and the share."
        HelpPanelDGVText.Text = "Scan Results lists what the scan found, Current Exceptions the client's exceptions. Click a path's Enabled box to tick or untick it."
        HelpPanelSearchSelectText.Text = "Search ticks every listed path that holds the text typed beside it."
        HelpPanelButtonsText.Text = "Save makes the ticked paths client exceptions and removes the unticked ones. Add Manual Exception adds a path that begins with %AppData% or %LocalAppData%. The computers get the changes when this client is closed."
        For Each panel As Panel In HelpPanels
            panel.Visible = True
            panel.BringToFront()
        Next
    End Sub

    ''' <summary>A click beside the help closes it.</summary>
    Private Sub HideHelp(sender As Object, e As EventArgs) Handles GroupBox1.MouseClick, GroupBox2.MouseClick, GroupBox3.MouseClick, tbComputersAvail.MouseClick, tbComputersComplete.MouseClick, tbPercentComplete.MouseClick, SurveyPanel.MouseClick, chkAll.Click
        For Each panel As Panel In HelpPanels
            panel.Visible = False
        Next
    End Sub
#End Region
End Class

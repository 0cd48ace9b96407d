Imports System.Reflection

Partial Public Class ucIntegrationScreen
    Inherits System.Windows.Forms.UserControl

    ''' <summary>The ransomware monitor's bait folder, file name and static path, as agents get them.</summary>
    Private Sub PrepRansomwareCustomization()
        SavedRmCustomPath = ReadProperty(objHost, "RmCustomPath")
        SavedRmCustomName = ReadProperty(objHost, "RmCustomName")
        SavedRmStaticPath = ReadProperty(objHost, "RmStaticPath")
        tbCustomPath.Text = SavedRmCustomPath
        tbCustomName.Text = SavedRmCustomName
        tbStaticPath.Text = SavedRmStaticPath
    End Sub

    ''' <summary>The messages an isolated computer shows; the boxes are editable only while enabled.</summary>
    Private Sub PrepIsolateMessage()
        tbIsolateTitle.Text = ReadProperty(objHost, "IsolateMsgTitle")
        tbIsolateBody.Text = ReadProperty(objHost, "IsolateMsgBody")
        tbRestoreNetTitle.Text = ReadProperty(objHost, "IsolateRestoreTitle")
        tbRestoreNetBody.Text = ReadProperty(objHost, "IsolateRestoreBody")
        Integer.TryParse(ReadProperty(objHost, "IsolateTimeout"), SavedIsolateTimeout)
        cbIsolateMsgEnabled.Checked = tbIsolateTitle.Text <> String.Empty OrElse tbIsolateBody.Text <> String.Empty
        SetIsolateMessageEditable(cbIsolateMsgEnabled.Checked)
    End Sub

    Private Sub SetIsolateMessageEditable(ByVal enabled As Boolean)
        For Each c As Control In {tbIsolateTitle, tbIsolateBody, tbRestoreNetTitle, tbRestoreNetBody, TestMsgOnLink, TestMsgOffLink}
            c.Enabled = enabled AndAlso IsRunningAsThirdWallAdmin
        Next
    End Sub

    ''' <summary>USB Wall v2 (FIPS-compliant encryption) is on when UsbWallType is "2".</summary>
    Private Sub PrepUsbWallType()
        EnableUsbWallv2.Checked = ReadProperty(objHost, "UsbWallType") = "2"
        EnableUsbWallv2.Enabled = IsRunningAsThirdWallAdmin AndAlso Not EnableUsbWallv2.Checked
    End Sub

    ''' <summary>Which kinds of ticket the nightly job tidies (the Maint*Tix columns clsSync reads).</summary>
    Private Sub PrepTickets()
        MaintainAelfTickets = ReadProperty(objHost, "MaintAelfTix") = "1"
        MaintainMelcTickets = ReadProperty(objHost, "MaintMelcTix") = "1"
        MaintainDeraTickets = ReadProperty(objHost, "MaintDeraTix") = "1"
        MaintainEulrTickets = ReadProperty(objHost, "MaintEulrTix") = "1"
        AelfMaintCB.Checked = MaintainAelfTickets
        MelcMaintCB.Checked = MaintainMelcTickets
        DeraMaintCB.Checked = MaintainDeraTickets
        EulrMaintCB.Checked = MaintainEulrTickets
    End Sub

    ''' <summary>The AV scan override boxes, in display order: name, then program and parameters.</summary>
    Private ReadOnly Property AvOverrideBoxes As TextBox()()
        Get
            Return {New TextBox() {TextBox27, TextBox28}, New TextBox() {TextBox30, TextBox29}, New TextBox() {TextBox32, TextBox31}, New TextBox() {TextBox34, TextBox33}}
        End Get
    End Property

    ''' <summary>Lists the (at most four) AV scan overrides; "Add Override" shows while there is room.</summary>
    Private Sub PrepAvScan()
        Dim rows As New List(Of DataRow)
        Using ds As DataSet = objHost.GetDataSet("SELECT controlValueId, displayName, ProgLocation, ScanTemplate FROM plugin_tw_avscan ORDER BY controlValueId LIMIT 4;")
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then rows.AddRange(ds.Tables(0).Rows.Cast(Of DataRow)())
        End Using
        For i As Integer = 0 To 3
            Dim boxes = AvOverrideBoxes(i)
            If i < rows.Count Then
                boxes(0).Text = rows(i)("displayName").ToString()
                boxes(0).Tag = rows(i)("controlValueId").ToString()
                boxes(1).Text = rows(i)("ProgLocation").ToString() & " " & rows(i)("ScanTemplate").ToString()
            Else
                boxes(0).Text = String.Empty
                boxes(0).Tag = Nothing
                boxes(1).Text = String.Empty
            End If
            boxes(0).Visible = i < rows.Count
            boxes(1).Visible = i < rows.Count
        Next
        Label19.Visible = rows.Count < 4 AndAlso IsRunningAsThirdWallAdmin
    End Sub

    ''' <summary>The name that replaces the local administrator's in the location screen's reports (AltName).</summary>
    Private Sub PrepAdminNameOverride()
        AdminNameOverride = ReadProperty(objHost, "AltName")
        tbAdminName.Text = AdminNameOverride
        AnoStatusDisplay.Text = If(AdminNameOverride = String.Empty, "- Inactive", "- Active")
        btnSaveAdminNameOverride.Enabled = IsRunningAsThirdWallAdmin
    End Sub
End Class

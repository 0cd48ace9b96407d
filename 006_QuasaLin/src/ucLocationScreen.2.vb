' Part of a location settings user control: it holds the screen's state flags, reloads all
' location data on demand, and lays out policy controls by product subtype. The constructor only
' stores the host and location ID before building the form, so data loading happens later through
' RefreshAllLocationData, which Ctrl+R also triggers. That refresh runs a fixed chain of loaders
' while a dependency-alert suppression flag is raised, and lowers the flag whether the chain
' finishes or throws. SetSubProductDisplay greys Button2 to Button8 and moves controls into the
' free and extra product panels, while ChangeLockdownState toggles Button1 to Button8 together.
' Errors in the constructor, the refresh and the layout are logged and passed to
' SerialKeyHelpers.PhoneErrorHome rather than rethrown.
Imports System.ServiceProcess

Partial Public Class ucLocationScreen
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' When True, the methods here log a STARTING entry on entry; it defaults to False, so only
    ''' exceptions are logged.
    ''' </summary>
    Private writeErrorLogs As Boolean = False
    Private LicenseSuspended As Boolean = False
    Private LicenseRevoked As Boolean = False
    ''' <summary>
    ''' Starts empty with each new instance; no code in this file adds to it or reads it.
    ''' </summary>
    Private UndoReversions As New List(Of String)
    Private OncePromptedForLicense As Boolean = False
    Private ShowUpgradeButton As Boolean = False
    Private AlertTemplateList As New List(Of String)
    ''' <summary>
    ''' Public so other code can read or set it; RefreshAllLocationData sets it back to False before
    ''' profiles are cleared and reloaded.
    ''' </summary>
    Public ProfilePreviewMode As Boolean = False
    Private ProfileCantAssign As Boolean = False
    ''' <summary>
    ''' Raised for the whole of RefreshAllLocationData and lowered both at its end and in its Catch,
    ''' so a failed reload does not leave it set.
    ''' </summary>
    Private SupressDependencyAlerts As Boolean = False
    Private SupressIncongruentAlerts As Boolean = False
    Private DontPromptForFile As Boolean = False
    Private MyBaseLoaded As Boolean = False
    Private IsRunningAsBriteRenAdmin As Boolean = False
    Private IsRunningAsSuperAdmin As Boolean = False
    Private BriteRenRestricted As Boolean = False
    ''' <summary>
    ''' Friend, with KeyI below, so other code in the same assembly can set or read these two values
    ''' directly.
    ''' </summary>
    Friend UsingFips As Boolean = False
    Friend KeyI As String = String.Empty
    Private BadKeyLoaded As Boolean = False
    Private myHTMLReport As String = String.Empty
    Private hotButton As Integer = 0

#Region "Obvious Dialogs"

#Region "Exclude (lame)"


#End Region
#End Region

#Region "Override NAME Stuff"
    Private OverrideIdOnLoad As String = String.Empty
    Private OverrideNameOnLoad As String = String.Empty
#End Region

#Region "Key Validation - Assure that the server hosting ControlCenter is properly licensed"
    ''' <summary>
    ''' Auto-implemented Friend property; it starts False and nothing in this file assigns it.
    ''' </summary>
    Friend Property ValidKeyProvided As Boolean

#End Region


    ''' <summary>
    ''' Catches Ctrl+R before focused child controls see it and runs a full reload. Returning True
    ''' marks the key as handled; every other key goes to the base handler so normal shortcuts still
    ''' work.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = (Keys.Control + Keys.R) Then
            Me.RefreshAllLocationData()
            Return True
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
    End Function
    ''' <summary>
    ''' Only stores the host reference and location ID before InitializeComponent; no data is loaded
    ''' here, so callers must run RefreshAllLocationData before the screen shows location values.
    ''' </summary>
    Public Sub New(ByRef host As LabTech.Interfaces.IControlCenter, ByVal LocationID As Integer)
        Try
            'required Constructor handles components on the form
            objHost = host
            mLocationID = LocationID
            InitializeComponent()
        Catch ex As Exception
            ' The exception is logged and reported, not rethrown, so a failed InitializeComponent
            ' still returns a control, possibly with some parts not created.
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim BriteRenError As New SerialKeyHelpers
            BriteRenError.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub
#Region "Buttons"
    Public Sub RefreshAllLocationData()
        If writeErrorLogs = True Then Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " STARTING")
        Try
            ' When the version check fails, the method returns before any flag or data is touched,
            ' so the screen keeps whatever it showed before.
            If Me.CheckTWVersionsAreAligned() = False Then
                Exit Sub
            End If
            SupressDependencyAlerts = True
            PrepAltAdminNameDisplay()
            ' Loaders run in a fixed order: config for mLocationID, then policy dates, excepted
            ' policies and temporary exceptions, then profiles, then the screen and reports built
            ' from them.
            getConfig(mLocationID, True)
            getPolicyDates()
            getExceptedPolicies()
            getTempExceptions()

            ' Preview mode is cleared before the profile list is emptied and refilled, so the
            ' rebuilt list is shown as saved data.
            ProfilePreviewMode = False
            clearProfiles()
            getProfileNames()
            updateLocationScreen()
            updateAvOverride()
            buildAdminReport()
            ' The selector is filled first so that the template names returned for the ID in
            ' PolicyControl45.PolicyExtraData2 can be shown in the combo box text.
            PopulateRansomwareAlertSelector()
            Me.ComboBoxRansomwareDetectionAlertTemplates.Text = GetAlertTemplateNamesFromID(PolicyControl45.PolicyExtraData2)
            SupressDependencyAlerts = False
            ' After a successful reload the save button gets the plain save_white image; in the
            ' Catch path the image is left as it was.
            btnSave.Image = My.Resources.save_white
        Catch ex As Exception
            ' Lowered here as well, because an exception skips the reset at the end of the Try
            ' block.
            SupressDependencyAlerts = False
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim BriteRenError As New SerialKeyHelpers
            BriteRenError.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub
#End Region

#Region "Permissions changes when lockdown is not licensed"
    ''' <summary>
    ''' One flag drives all eight buttons: True enables Button1 to Button8 and shows every Button
    ''' directly inside PanelSecurityOverview, False disables and hides them. Other control types in
    ''' that panel are left as they are.
    ''' </summary>
    Private Sub ChangeLockdownState(ByVal setEnabledToVal As Boolean)
        If writeErrorLogs = True Then Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " STARTING")
        'Lockdown
        Button1.Enabled = setEnabledToVal
        Button2.Enabled = setEnabledToVal
        Button3.Enabled = setEnabledToVal
        Button4.Enabled = setEnabledToVal
        Button5.Enabled = setEnabledToVal
        Button6.Enabled = setEnabledToVal
        Button7.Enabled = setEnabledToVal
        Button8.Enabled = setEnabledToVal
        For Each c As Control In PanelSecurityOverview.Controls
            If TypeOf c Is System.Windows.Forms.Button Then
                c.Visible = setEnabledToVal
            End If
        Next
    End Sub
#End Region

#Region "Ensure that customers running free software have the same experience as paying customers"
    ''' <summary>
    ''' Shared, so it can run without an instance; it only shows a fixed warning box with an OK
    ''' button, and any error is logged and dropped.
    ''' </summary>
    Public Shared Sub ShowUpdateAdvert()
        Try
            Dim UpgradeText As String = ""
            UpgradeText = "To enable this feature, upgrade your BriteRen license today!"
            System.Windows.Forms.MessageBox.Show(UpgradeText, "BriteRen Versioning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
        End Try
    End Sub
#End Region

#Region "Load Correct Panel, Hide and Grey out unlicensed modules (Logon Reporting, Ransom defense)"
    Public Sub SetSubProductDisplay()
        Try
            ' Each branch below sets a vertical offset for its own layout, but the value is
            ' replaced before the free panel is laid out.
            Dim offsetTop As Integer = 0
            ' Button2 to Button8 are always greyed in text color; Button1 is enabled further down,
            ' and nothing here changes the others' Enabled state.
            Button2.ForeColor = System.Drawing.Color.DarkGray
            Button3.ForeColor = System.Drawing.Color.DarkGray
            Button4.ForeColor = System.Drawing.Color.DarkGray
            Button5.ForeColor = System.Drawing.Color.DarkGray
            Button6.ForeColor = System.Drawing.Color.DarkGray
            Button7.ForeColor = System.Drawing.Color.DarkGray
            Button8.ForeColor = System.Drawing.Color.DarkGray
            ' In Visual Basic, comparing a String to Nothing with = also matches an empty string,
            ' so only a non-empty subtype is logged.
            If TWProductSubType = Nothing Then
            Else
                Logevent("SetSubProductDisplay sees ProductSubType: " & TWProductSubType.ToString)
            End If

            ' Each MoveObject call passes a control, a target panel and an X, Y pair. In this
            ' branch CheckBox51a is moved twice; the later call with 73, 183 decides where it ends
            ' up.
            If TWProductSubType = "TWLogging" Then 'display upgrade button
                Button9.Text = "BriteRen Free"
                Button10.Text = "BriteRen Logon Reporting"
                Button10.Visible = True
                MoveObject(PolicyControl40, PanelExtraProducts, 0, 10)
                MoveObject(CheckBox51a, PanelExtraProducts, 20, 30)
                MoveObject(PolicyControl51, PanelExtraProducts, 0, 105)
                MoveObject(CheckBox51a, PanelExtraProducts, 73, 183)
                offsetTop = 200
            ElseIf TWProductSubType = "TWRansom" Then 'display upgrade button
                Button9.Text = "BriteRen Free"
                Button10.Text = "BriteRen Anti-Ransomware"
                Button10.Visible = True
                MoveObject(PolicyControl45, PanelExtraProducts, 0, 10)
                MoveObject(GroupBox45c, PanelExtraProducts, 36, 95)
                MoveObject(GroupBox45b, PanelExtraProducts, 259, 95)
                MoveObject(GroupBox45, PanelExtraProducts, 577, 95)
                offsetTop = 190
            ElseIf TWProductSubType = "TWLogAndRansom" Then 'display upgrade button
                Button9.Text = "BriteRen Free"
                Button10.Text = "BriteRen Anti-Ransom && Logon Reports"
                Button10.Visible = True
                MoveObject(PolicyControl40, PanelExtraProducts, 0, 10)
                MoveObject(PolicyControl51, PanelExtraProducts, 0, 105)
                MoveObject(CheckBox51a, PanelExtraProducts, 73, 183)
                MoveObject(PolicyControl45, PanelExtraProducts, 0, 200)
                MoveObject(GroupBox45c, PanelExtraProducts, 36, 285)
                MoveObject(GroupBox45b, PanelExtraProducts, 259, 285)
                MoveObject(GroupBox45, PanelExtraProducts, 577, 285)
                offsetTop = 380
            ElseIf TWProductSubType = "TWFree" Then 'display upgrade button
                Button9.Text = "BriteRen Free"
            End If
            Button9.Visible = True
            Button1.Enabled = True

            ' From here every free-panel Y is its listed value plus 10, whatever the branch above
            ' chose; for example PolicyControl47 lands at 125 and PolicyControl14 at 1513.
            offsetTop = 10


            MoveObject(PolicyControl1, PanelFreeProducts, 0, 10)

            MoveObject(TextBox1, PanelFreeProducts, 87, 80)
            MoveObject(CheckBox1a, PanelFreeProducts, 69, 106)
            MoveObject(CheckBox1b, PanelFreeProducts, 335, 106)


            MoveObject(PolicyControl47, PanelFreeProducts, 0, offsetTop + 115) 'Disable My Network Places
            MoveObject(PolicyControl4, PanelFreeProducts, 0, offsetTop + 210) 'UACFails
            MoveObject(TrackBar4, PanelFreeProducts, 418, offsetTop + 280)



            MoveObject(PolicyControl8, PanelFreeProducts, 0, offsetTop + 305) 'UAC
            MoveObject(TrackBarUAC, PanelFreeProducts, 105, offsetTop + 391)
            MoveObject(LabelUACHeader, PanelFreeProducts, 177, offsetTop + 393)
            MoveObject(LabelUACDetail, PanelFreeProducts, 214, offsetTop + 436)
            MoveObject(LabelAlwaysNotify, PanelFreeProducts, 90, offsetTop + 370)
            MoveObject(LabelNeverNotify, PanelFreeProducts, 97, offsetTop + 508)


            MoveObject(PolicyControl37, PanelFreeProducts, 0, offsetTop + 535)  'Lockdown Delay
            MoveObject(TextBox37b, PanelFreeProducts, 87, offsetTop + 620)
            MoveObject(Label3, PanelFreeProducts, 54, offsetTop + 623)


            MoveObject(PolicyControl21, PanelFreeProducts, 0, offsetTop + 785)  'Disable Internal Lockdown
            MoveObject(PolicyControl18, PanelFreeProducts, 0, offsetTop + 880)  'Hide Credentials
            MoveObject(PolicyControl30, PanelFreeProducts, 0, offsetTop + 975)  'Data Collection

            ' The CheckBox30a to CheckBox30s grid uses five columns at X 55, 215, 375, 540 and
            ' 700, rows 40 apart, with each picture box placed 18 to the right of and 1 below its
            ' check box.
            MoveObject(CheckBox30a, PanelFreeProducts, 55, offsetTop + 1060)
            MoveObject(PictureBox47, PanelFreeProducts, 73, offsetTop + 1061)
            MoveObject(CheckBox30b, PanelFreeProducts, 215, offsetTop + 1060)
            MoveObject(PictureBox46, PanelFreeProducts, 233, offsetTop + 1061)
            MoveObject(CheckBox30c, PanelFreeProducts, 375, offsetTop + 1060)
            MoveObject(PictureBox45, PanelFreeProducts, 393, offsetTop + 1061)
            MoveObject(CheckBox30d, PanelFreeProducts, 540, offsetTop + 1060)
            MoveObject(PictureBox44, PanelFreeProducts, 558, offsetTop + 1061)
            MoveObject(CheckBox30e, PanelFreeProducts, 700, offsetTop + 1060)
            MoveObject(PictureBox43, PanelFreeProducts, 718, offsetTop + 1061)

            MoveObject(CheckBox30f, PanelFreeProducts, 55, offsetTop + 1100)
            MoveObject(PictureBox42, PanelFreeProducts, 73, offsetTop + 1101)
            MoveObject(CheckBox30g, PanelFreeProducts, 215, offsetTop + 1100)
            MoveObject(PictureBox41, PanelFreeProducts, 233, offsetTop + 1101)
            MoveObject(CheckBox30h, PanelFreeProducts, 375, offsetTop + 1100)
            MoveObject(PictureBox40, PanelFreeProducts, 393, offsetTop + 1101)
            MoveObject(CheckBox30i, PanelFreeProducts, 540, offsetTop + 1100)
            MoveObject(PictureBox39, PanelFreeProducts, 558, offsetTop + 1101)
            MoveObject(CheckBox30j, PanelFreeProducts, 700, offsetTop + 1100)
            MoveObject(PictureBox38, PanelFreeProducts, 718, offsetTop + 1101)

            MoveObject(CheckBox30k, PanelFreeProducts, 55, offsetTop + 1140)
            MoveObject(PictureBox37, PanelFreeProducts, 73, offsetTop + 1141)
            MoveObject(CheckBox30l, PanelFreeProducts, 215, offsetTop + 1140)
            MoveObject(PictureBox36, PanelFreeProducts, 233, offsetTop + 1141)
            MoveObject(CheckBox30m, PanelFreeProducts, 375, offsetTop + 1140)
            MoveObject(PictureBox35, PanelFreeProducts, 393, offsetTop + 1141)
            MoveObject(CheckBox30n, PanelFreeProducts, 540, offsetTop + 1140)
            MoveObject(PictureBox34, PanelFreeProducts, 558, offsetTop + 1141)
            MoveObject(CheckBox30o, PanelFreeProducts, 700, offsetTop + 1140)
            MoveObject(PictureBox33, PanelFreeProducts, 718, offsetTop + 1141)

            MoveObject(CheckBox30p, PanelFreeProducts, 55, offsetTop + 1180)
            MoveObject(PictureBox52, PanelFreeProducts, 73, offsetTop + 1181)
            MoveObject(CheckBox30q, PanelFreeProducts, 215, offsetTop + 1180)
            MoveObject(PictureBox51, PanelFreeProducts, 233, offsetTop + 1181)
            MoveObject(CheckBox30r, PanelFreeProducts, 375, offsetTop + 1180)
            MoveObject(PictureBox50, PanelFreeProducts, 393, offsetTop + 1181)
            MoveObject(CheckBox30s, PanelFreeProducts, 540, offsetTop + 1180)
            MoveObject(PictureBox49, PanelFreeProducts, 558, offsetTop + 1181)

            ' The last blocks follow at steps of about 95, matching the spacing between the
            ' earlier policy controls, so the panel's scroll height grows with this list.
            MoveObject(PolicyControl13, PanelFreeProducts, 0, offsetTop + 1243)  'Agent Tamper Protection

            MoveObject(PolicyControl53, PanelFreeProducts, 0, offsetTop + 1338)
            MoveObject(GroupBox53, PanelFreeProducts, 420, offsetTop + 1416)



            MoveObject(PolicyControl14, PanelFreeProducts, 0, offsetTop + 1503)
            MoveObject(GroupBox14, PanelFreeProducts, 368, offsetTop + 1574)
        Catch ex As Exception
            ' A layout failure stops the remaining moves, so controls after the failing call stay
            ' where they were, and the error is logged and reported like the other routines.
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
            Dim BriteRenError As New SerialKeyHelpers
            BriteRenError.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub
#End Region

End Class

' Holds the per-screen state flags, a constructor that binds the control to a host and a computer
' ID, a Ctrl+R refresh handler, and a helper that disables the control's children. The constructor
' must run first, because the refresh path queries the database through the host object and
' computer ID it stores. On Ctrl+R the control re-reads the location and reloads policy dates. It
' then redraws the screen and button state, hides the upgrade image in some subscription cases,
' and reapplies flat white styling to five action buttons.
Imports LabTech.Interfaces
Imports BriteRen
Imports System.Environment
Imports System.Security
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Partial Public Class ucComputerScreen
    Inherits System.Windows.Forms.UserControl

    Public consoleUser As String = String.Empty 'Active console username is pulled from here when server ticket generation requires it
    Private writeErrorLogs As Boolean = True
    Private activeButton As Integer = 0 'Tracks selected button for color swap
    Private IsolatePressed As Boolean = False 'Tracks isolation state
    Private LockoutPressed As Boolean = False 'Tracks lockout state
    Private ComputerIsOn As Boolean = False 'Assumes computer is off
    Private buttonIsolatePressed As Boolean = False 'Tracks whether a policy button is pressed to prevent user from clicking policy buttons repeatedly
    Private buttonIsCanceled As Boolean = False 'Tracks whether a pressed button has been cancelled/reversed
    Private Cancel As Boolean = False
    Public ButtId As Integer = 0

    Public LockoutBeenClicked As Boolean = False
    Public SSBeenClicked As Boolean = False
    Public IsolateBeenClicked As Boolean = False
    Public AnnihilateBeenClicked As Boolean = False
    Public AppDataScanBeenClicked As Boolean = False
    Public AppDataExeScanList As String = "000000000000000000000000000000"
    Public GetLogsBeenClicked As Boolean = False
    Public ResetAdminPassClicked As Boolean = False
    Public DecryptClick As Boolean = False
    Private IsRunningAsBriteRenAdmin As Boolean = False
    Private IsRunningAsBriteRenRestricted As Boolean = False
    Private IsRunningTwapsPwAccess As Boolean = False
    Private ButtonRestricted As Boolean = False
    Private OncePromptedForLicense As Boolean = False
    ''' <summary>
    ''' Set from UsingFipsEncryption in the constructor before designer initialisation; stays False
    ''' if that call or an earlier step throws.
    ''' </summary>
    Private UsingFips As Boolean = False
    Private UsingTwaps As Boolean = False
    Private PwKeyString As String = String.Empty

    Private IsServer As Boolean = False


    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        ' Equality against the combined value matches Ctrl+R only; Ctrl+Shift+R carries an extra
        ' Shift bit, so it fails this test and goes straight to the base handler.
        If keyData = (Keys.R Or Keys.Control) Then
            ' The location is re-read on every refresh rather than cached, so the policy date
            ' lookups that follow use the computer's current location; the computer ID is an
            ' Integer, so the query text holds only digits.
            mLocationID = CType(objHost.GetSQL("SELECT LocationID FROM computers WHERE ComputerID = " & mComputerID), Integer)
            getPolicyAppliedDates()
            getPolicyExceptionDates()

            ' The redraw comes only after the location and both sets of policy dates are loaded,
            ' so the screen shows the freshly read values.
            updateComputerScreen()
            GetButtonState(0)
            ' Hides the upgrade image for a non-gold product on trial; nothing in this handler
            ' makes it visible again.
            If MyProductType <> "gold" Then
                If MyProductSubscriptionStatus = "trial" Then
                    PbUpgrade.Visible = False
                End If
            End If
            ' A second hiding case: non-gold, running as admin, and status neither suspended nor
            ' revoked. For example, a non-gold suspended product under admin fails both checks, so
            ' the image keeps whatever visibility it already had.
            If MyProductType <> "gold" Then
                If IsRunningAsThirdWallAdmin Then
                    If MyProductSubscriptionStatus <> "suspended" Then
                        If MyProductSubscriptionStatus <> "revoked" Then
                            PbUpgrade.Visible = False
                        End If
                    End If
                End If
            End If
            ' Each block below gives one button a flat, borderless white look; MouseOverBackColor
            ' is assigned twice, and the later Transparent value is the one that takes effect.
            Me.btnIsolate.FlatStyle = FlatStyle.Flat
            Me.btnIsolate.FlatAppearance.BorderSize = 0
            Me.btnIsolate.FlatAppearance.BorderColor = System.Drawing.Color.White
            Me.btnIsolate.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
            Me.btnIsolate.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
            Me.btnIsolate.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
            Me.btnIsolate.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent

            Me.btnLockout.FlatStyle = FlatStyle.Flat
            Me.btnLockout.FlatAppearance.BorderSize = 0
            Me.btnLockout.FlatAppearance.BorderColor = System.Drawing.Color.White
            Me.btnLockout.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
            Me.btnLockout.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
            Me.btnLockout.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
            Me.btnLockout.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent

            Me.btnScreensaver.FlatStyle = FlatStyle.Flat
            Me.btnScreensaver.FlatAppearance.BorderSize = 0
            Me.btnScreensaver.FlatAppearance.BorderColor = System.Drawing.Color.White
            Me.btnScreensaver.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
            Me.btnScreensaver.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
            Me.btnScreensaver.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
            Me.btnScreensaver.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent

            Me.btnAnnihilate.FlatStyle = FlatStyle.Flat
            Me.btnAnnihilate.FlatAppearance.BorderSize = 0
            Me.btnAnnihilate.FlatAppearance.BorderColor = System.Drawing.Color.White
            Me.btnAnnihilate.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
            Me.btnAnnihilate.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
            Me.btnAnnihilate.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
            Me.btnAnnihilate.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent

            Me.btnAppDataScan.FlatStyle = FlatStyle.Flat
            Me.btnAppDataScan.FlatAppearance.BorderSize = 0
            Me.btnAppDataScan.FlatAppearance.BorderColor = System.Drawing.Color.White
            Me.btnAppDataScan.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
            Me.btnAppDataScan.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
            Me.btnAppDataScan.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
            Me.btnAppDataScan.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        End If
        ' The base handler runs even after a Ctrl+R refresh and its result is returned, so this
        ' override does not itself mark the keystroke as handled.
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Stores the same host in three fields and records the computer ID before InitializeComponent,
    ''' and evaluates the FIPS setting before any designer-created control exists.
    ''' </summary>
    Public Sub New(ByRef host As IControlCenter, ComputerID As Integer)
        Try
            objHost = host
            CoreHost = host
            objHost2 = host
            mComputerID = ComputerID
            UsingFips = UsingFipsEncryption()
            ' Required by the Windows Form Designer
            InitializeComponent()

        Catch ex1 As Exception
            ' Any failure, including one inside InitializeComponent, is logged and reported
            ' through PhoneErrorHome rather than rethrown, so the caller still receives a control
            ' object that may be only partly built.
            Logevent(MethodInfo.GetCurrentMethod().ToString & " threw exception: " & ex1.GetBaseException.ToString & "- " & ex1.Message)
            Dim Phone As New SerialKeyHelpers
            Phone.PhoneErrorHome(objHost, "ucComputerScreen." & MethodInfo.GetCurrentMethod().ToString, ex1.Message.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Disables only the direct children. In Windows Forms a disabled container also disables
    ''' everything inside it, so nested controls become unusable as well.
    ''' </summary>
    Private Sub LockAllComputerScreenControls()
        For Each Control As Control In Me.Controls
            Control.Enabled = False
        Next

    End Sub
End Class

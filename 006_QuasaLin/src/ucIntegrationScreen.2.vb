' Builds a preferences screen inside a host console and decides at construction whether the
' signed-in console user may edit it. The constructor stores the host, asks it for the user name
' and runs SQL through it to test membership in the 'Third Wall Admin' user class; only on a match
' does it enable the edit links, buttons and combo boxes and read stored settings. For every user
' it then loads the saved computer and user policy intervals into the two track bars. The Load
' handler fills the selectors, the exception list and the remaining sections, and then clears the
' ScreenLoad flag.
Imports System.Reflection
Imports System.ServiceProcess
Imports System.Diagnostics.Eventing
Imports LabTech.Interfaces

Partial Public Class ucIntegrationScreen
    Inherits System.Windows.Forms.UserControl

    Private CurrentComputerInterval As Short = 0
    Private CurrentUserInterval As Short = 0
    ''' <summary>
    ''' Interval values as read at construction. They stay 0 when the lookup returns -9999.
    ''' </summary>
    Private CompIntervalOnLoad As Short = 0
    Private UserIntervalOnLoad As Short = 0
    ''' <summary>
    ''' Set only by the constructor, and only when the admin query returns exactly the console
    ''' user's name.
    ''' </summary>
    Private IsRunningAsThirdWallAdmin As Boolean = False
    Private IsRunningAsSuperAdmin As Boolean = False
    Private HowToApplyChangesPopupShown As Boolean = False
    Private SavedRmCustomPath As String = String.Empty
    Private SavedRmCustomName As String = String.Empty
    Private SavedRmStaticPath As String = String.Empty
    Private SavedIsolateTimeout As Integer = 0
    ''' <summary>
    ''' Stays True until FormLoad has finished every Prep call. If any of those calls throws, the
    ''' flag is never cleared.
    ''' </summary>
    Private ScreenLoad As Boolean = True
    Private MaintainAelfTickets As Boolean = False
    Private MaintainMelcTickets As Boolean = False
    Private MaintainDeraTickets As Boolean = False
    Private MaintainEulrTickets As Boolean = False
    Private AvScanTarget As Integer = 0
    Private AdminNameOverride As String = String.Empty
    Private AdminNameUpdating As Boolean = False

    ''' <summary>
    ''' A WHERE fragment that matches the group agent GUIDs one by one, joined with OR on separate
    ''' lines. It ends with a semicolon, so it can only be appended as the last part of a statement.
    ''' </summary>
    Public Property ComputerGuids As String = " WHERE groupagents.guid = 'af281405-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
        "OR groupagents.guid = 'af2813f4-3541-4d49-9c31-005efd500a0d'  " & vbCrLf &
          "OR groupagents.guid = 'af2813c1-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af2813d3-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af2813a3-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af2813e6-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af2813c5-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af2813d5-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af2813e5-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af2813a4-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af2813f8-3541-4d49-9c31-005efd500a0d'  " & vbCrLf &
          "OR groupagents.guid = 'af2813f7-3541-4d49-9c31-005efd500a0d'  " & vbCrLf &
          "OR groupagents.guid = 'af2813f3-3541-4d49-9c31-005efd500a0d'  " & vbCrLf &
          "OR groupagents.guid = 'af2813a5-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af2813f6-3541-4d49-9c31-005efd500a0d'  " & vbCrLf &
          "OR groupagents.guid = 'af2813f5-3541-4d49-9c31-005efd500a0d'  " & vbCrLf &
          "OR groupagents.guid = 'af2813d4-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af2813f9-3541-4d49-9c31-005efd500a0d'  " & vbCrLf &
          "OR groupagents.guid = 'af2813c4-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af2813d2-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af2813d1-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af2813b8-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af2813e4-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af2813f2-3541-4d49-9c31-005efd500a0d'  " & vbCrLf &
          "OR groupagents.guid = 'af2813f1-3541-4d49-9c31-005efd500a0d'  " & vbCrLf &
          "OR groupagents.guid = 'af2813c2-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af2813c3-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af2813b3-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af2813b6-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af281403-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af281401-3541-4d49-9c31-005efd500a0d'" & vbCrLf &
          "OR groupagents.guid = 'af281402-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af281404-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af2813e3-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af2813e2-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af2813a1-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af2813d6-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af2813a2-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af2813b2-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af2813b1-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af281407-3541-4d49-9c31-005efd500a0d' " & vbCrLf &
          "OR groupagents.guid = 'af2813e1-3541-4d49-9c31-005efd500a0d'" & vbCrLf &
          "OR groupagents.guid = 'af2813b7-3541-4d49-9c31-005efd500a0d';"

    ''' <summary>
    ''' Same shape as ComputerGuids, but it matches a different set of group agent GUIDs. It also
    ''' ends with a semicolon.
    ''' </summary>
    Public Property UserGuids As String = " WHERE groupagents.guid =  'af2813b5-3541-4d49-9c31-005efd500a0d'" & vbCrLf &
          "OR groupagents.guid = 'af2813e7-3541-4d49-9c31-005efd500a0d'" & vbCrLf &
          "OR groupagents.guid = 'af2813e8-3541-4d49-9c31-005efd500a0d'" & vbCrLf &
          "OR groupagents.guid = 'af2813b4-3541-4d49-9c31-005efd500a0d'" & vbCrLf &
          "OR groupagents.guid = 'af281406-3541-4d49-9c31-005efd500a0d'" & vbCrLf &
          "OR groupagents.guid = 'af2813c6-3541-4d49-9c31-005efd500a0d';"

    Sub New(ByRef host As IControlCenter)

        ' Any exception in the constructor is only logged, so the control is still created. The
        ' completion message after the Try is logged even when construction failed partway.
        Try
            ' Store a copy of the passed reference for this instance
            objHost = host

            ' This call is required by the designer.
            InitializeComponent()

            ' Starting from Nothing means a failed GetUser call leaves the name unset, and the
            ' admin check below is then skipped.
            consoleUser = Nothing

            Try
                consoleUser = objHost.GetUser(0).Name.ToString
                Logevent("ConsoleUser: " & consoleUser.ToString)
            Catch ex As Exception
                Logevent("Skipping ConsoleUser get")
            End Try

            If consoleUser IsNot Nothing Then
                ' Backslashes and single quotes are doubled before the name goes inside a quoted
                ' SQL literal. For example, a\b's becomes a\\b''s.
                Dim escapedConsoleUser As String = consoleUser.Replace("\", "\\").Replace("'", "''")
                ' FIND_IN_SET returns the position of the admin class ID within the
                ' comma-separated clientid column of the user row. A result above zero means the
                ' user belongs to that class.
                Dim IsThirdWallAdminCommand As String = "SELECT NAME FROM users " &
            "WHERE NAME = '" & escapedConsoleUser & "' AND FIND_IN_SET((SELECT ClassID FROM userclasses WHERE NAME = 'Third Wall Admin'), clientid) > 0;"

                ' GetSQL returns the NAME column, so the comparison succeeds only when a row for
                ' this exact user is found.
                If objHost.GetSQL(IsThirdWallAdminCommand) = consoleUser Then
                    IsRunningAsThirdWallAdmin = True
                End If
            End If
            ' Edit controls are enabled only in this branch. For other users they keep the state
            ' that InitializeComponent gave them.
            If IsRunningAsThirdWallAdmin = True Then
                Dim welcomeString As String = "This is the Third Wall Preferences page." & vbCrLf & vbCrLf &
                        "Use this page to edit available preferences in Third" & vbCrLf &
                        "Wall.  The ? icon will display help on a preference" & vbCrLf &
                        "when clicked." & vbCrLf & vbCrLf &
                        "All edit controls are enabled."
                TextBoxStart.Text = welcomeString
                LinkAlertComms.Enabled = True
                LinkGlobalBlocks.Enabled = True
                LinkIsolateSettings.Enabled = True
                LinkMonitorFrequency.Enabled = True
                LinkRansomwareSettings.Enabled = True
                LinkUtilities.Enabled = True
                LinkUsbWall.Enabled = True
                LinkAvScan.Enabled = True
                Button1.Enabled = True
                ComboBoxAlertTemplates.Enabled = True
                ComboBoxAlertCategory.Enabled = True
                ComboBoxAdminTemplate.Enabled = True
                PictureBox2.Enabled = True
                PictureBox3.Enabled = True
                PictureBox4.Enabled = True
                PictureBox6.Enabled = True

                AelfMaintCB.Enabled = True
                MelcMaintCB.Enabled = True
                ' SHOW TABLES LIKE returns the table name only if the backup table exists.
                ' PictureBox7 is therefore enabled only when a backup is there.
                Dim CheckForBackupCommand As String = "SHOW TABLES LIKE 'plugin_tw_locationvalues_back';"
                If objHost.GetSQL(CheckForBackupCommand) = "plugin_tw_locationvalues_back" Then
                    PictureBox7.Enabled = True
                End If

                Button2.Enabled = True
                btnAddExceptionExe.Enabled = True
                btnRemoveExceptionExe.Enabled = True
                ButtonSetTWRM.Enabled = True
                cbIsolateMsgEnabled.Enabled = True
                Button4.Enabled = True

                Dim UsbWallEnabledCheckCommand As String = "SELECT UsbWallType FROM plugin_tw_properties;"
                Dim usbWallEnabled As String = objHost.GetSQL(UsbWallEnabledCheckCommand)
                ' Only the stored value "2" ticks the v2 box. Any other value, including an empty
                ' result, leaves it unchecked.
                If usbWallEnabled = "2" Then
                    EnableUsbWallv2.Checked = True
                End If
            End If

            ' This runs for every user, admin or not. A result of -9999 is skipped, so the track
            ' bar and the on-load baseline keep their defaults.
            Dim CompPolicy As Short = GetCurrentIntervalValues("Comp")
            If CompPolicy <> -9999 Then
                TBCompPolicyFreq.Value = CompPolicy
                CompIntervalOnLoad = CompPolicy
            End If
            Dim UserPolicy As Short = GetCurrentIntervalValues("User")
            If UserPolicy <> -9999 Then
                TBUserPolicyFreq.Value = UserPolicy
                UserIntervalOnLoad = UserPolicy
            End If

        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
        End Try
        Logevent("Integration screen load COMPLETE")
    End Sub

    ''' <summary>
    ''' Runs after the constructor. Each Prep call fills one section of the screen from stored
    ''' settings.
    ''' </summary>
    Private Sub FormLoad(sender As Object, e As EventArgs) Handles Me.Load
        Try
            PrepSelector("AlertTemplate")
            PrepSelector("AlertCategory")
            PrepSelector("AdminAlertTemplate")
            ' The list must be loaded into AppDataExceptionList before
            ' UpdateAppDataExceptionListView draws it.
            AppDataExceptionList = GetAppDataExceptionList()
            UpdateAppDataExceptionListView()
            PrepRansomwareCustomization()
            PrepIsolateMessage()
            PrepUsbWallType()
            PrepTickets()
            PrepAvScan()
            PrepAdminNameOverride()
            ' Cleared last, after every section has been filled.
            ScreenLoad = False
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
        End Try
    End Sub
End Class

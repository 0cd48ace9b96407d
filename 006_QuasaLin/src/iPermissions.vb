' Gives the LabTech host the plugin's database grants and runs first-time data setup when the host
' initializes the plugin. Initialize stores the host, calls InitEmbeddedDllHandler, logs, and then
' calls DoInitialSetup, which passes the host to TWInstaller.InitializeData. The host must be
' stored first because both that setup and GetPermissionSet use it. GetPermissionSet builds a map
' from table or view name to privilege list and also turns on the server's global event scheduler
' through the host. Errors in the setup and grant steps are logged, not thrown.
Imports LabTech.Interfaces

Public Class iPermissions
    Implements LabTech.Interfaces.IPermissions

    Private objHost As IControlCenter

    ''' <summary>
    ''' Any exception from the installer is caught and its message logged, so a setup failure does
    ''' not stop Initialize from completing.
    ''' </summary>
    Private Sub DoInitialSetup()
        Try
            TWInstaller.InitializeData(objHost)

        Catch ex As Exception
            Logevent("DoInitialSetup Error:" & ex.Message)
        End Try
    End Sub

    Public Function GetPermissionSet(UserID As Integer, IsSuperAdmin As Boolean, UserClasses As String) As System.Collections.Hashtable Implements LabTech.Interfaces.IPermissions.GetPermissionSet
        Dim ret As New Hashtable
        ' A UserID of -9999 is rewritten to -1, and all other values pass through unchanged.
        If UserID = -9999 Then UserID = -1

        ' Hashtable.Add throws on a duplicate key. A repeated name here would jump to the catch,
        ' skip the remaining grants and the scheduler call, and return a partial map.
        Try

            ' Grants for the tables and views that the plugin accesses
            ret.Add("plugin_tw_actionlogs", "SELECT,INSERT,UPDATE,DELETE,DROP")
            ret.Add("plugin_tw_appdataclientexcepts", "SELECT,INSERT,UPDATE,DELETE,DROP")
            ret.Add("plugin_tw_appdataexcepts", "SELECT,INSERT,UPDATE,DELETE,DROP")
            ret.Add("plugin_tw_avscan", "SELECT,INSERT,UPDATE,DELETE,DROP")
            ret.Add("plugin_tw_avscanassignments", "SELECT,INSERT,UPDATE,DELETE,DROP")
            ret.Add("plugin_tw_buttonstatus", "SELECT,INSERT,UPDATE,DELETE,DROP")
            ret.Add("plugin_tw_computervalues", "SELECT,INSERT,UPDATE,DELETE,DROP")
            ret.Add("plugin_tw_dailylogonreport", "SELECT,INSERT,UPDATE,DELETE,DROP")
            ret.Add("plugin_tw_datevalues", "SELECT,INSERT,UPDATE,DELETE,DROP")
            ret.Add("plugin_tw_exeauditfinds", "SELECT,INSERT,UPDATE,DELETE,DROP")
            ret.Add("plugin_tw_exeauditstats", "SELECT,INSERT,UPDATE,DELETE,DROP")
            ret.Add("plugin_tw_firewallcfg", "SELECT,INSERT,UPDATE,DELETE,DROP")
            ret.Add("plugin_tw_locationvalues", "SELECT,INSERT,UPDATE,DELETE,DROP")
            ret.Add("plugin_tw_loginreport", "SELECT,INSERT,UPDATE,DELETE,DROP")
            ret.Add("plugin_tw_loginvalues", "SELECT,INSERT,UPDATE,DELETE,DROP")
            ret.Add("plugin_tw_policyindex", "SELECT,INSERT,UPDATE,DELETE,DROP")
            ret.Add("plugin_tw_policytype", "SELECT,INSERT,UPDATE,DELETE,DROP")
            ret.Add("plugin_tw_profiles", "SELECT,INSERT,UPDATE,DELETE,DROP")
            ret.Add("plugin_tw_properties", "SELECT,INSERT,UPDATE,DELETE,DROP")
            ret.Add("plugin_tw_tempexempts", "SELECT,INSERT,UPDATE,DELETE,DROP")
            ret.Add("plugin_tw_twaps", "SELECT,INSERT,UPDATE,DELETE,DROP")
            ret.Add("plugin_tw_usbpens", "SELECT,INSERT,UPDATE,DELETE,DROP")
            ret.Add("plugin_tw_usbvalues", "SELECT,INSERT,UPDATE,DELETE,DROP")

            ' The views get the same five-privilege string as the tables.
            ret.Add("v_tw_audit_report", "SELECT,INSERT,UPDATE,DELETE,DROP")
            ret.Add("v_tw_clientcountview", "SELECT,INSERT,UPDATE,DELETE,DROP")
            ret.Add("v_tw_createdailylogonreport", "SELECT,INSERT,UPDATE,DELETE,DROP")
            ret.Add("v_tw_getlogondata", "SELECT,INSERT,UPDATE,DELETE,DROP")
            ret.Add("v_tw_getpolicyexceptions", "SELECT,INSERT,UPDATE,DELETE,DROP")

            ' This runs on every call after the map is filled. If it throws, the catch only logs,
            ' so the full map is still returned.
            objHost.SetSQL("SET GLOBAL event_scheduler = ON;")

        Catch ex As Exception
            Logevent("GetPermissionSet Error:" & ex.Message)
        End Try

        ' This is logged even when the catch above ran, so it does not show that every grant was
        ' added.
        Logevent("Permissions set")

        Return ret

    End Function

    Public ReadOnly Property Name As String Implements LabTech.Interfaces.IPermissions.Name
        Get
            ' The version suffix comes from the constant 2, so this always reads as v2.
            Return "BriteRen Permissions v" & (2).ToString
        End Get
    End Property

    Public Sub Decommision() Implements LabTech.Interfaces.IPermissions.Decommision

        objHost = Nothing

    End Sub

    Public Sub Initialize(Host As IControlCenter) Implements LabTech.Interfaces.IPermissions.Initialize

        objHost = Host
        ' This runs after objHost is set and before DoInitialSetup, so the setup step starts with
        ' both the host and this handler in place.
        InitEmbeddedDllHandler()
        Logevent("Initialize Perm:")

        DoInitialSetup()

    End Sub

End Class

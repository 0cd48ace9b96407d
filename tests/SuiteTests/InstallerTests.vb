Imports RmmHost

Public Class InstallerTests
    <Fact>
    Public Sub PermissionsInitializeInstallsTheDatabaseObjectsAndARerunChangesNothing()
        Dim host = HostDatabase.Installed()
        Assert.Equal("55", host.GetSQL("SELECT COUNT(*) FROM plugin_tw_policyindex;"))
        Assert.Equal("55", host.GetSQL("SELECT COUNT(*) FROM sensorchecks;"))
        Assert.NotEqual("0", host.GetSQL("SELECT COUNT(*) FROM information_schema.ROUTINES WHERE ROUTINE_SCHEMA = 'labtech' AND ROUTINE_NAME = 'TW_GetConfig';"))
        Assert.NotEqual("0", host.GetSQL("SELECT COUNT(*) FROM information_schema.VIEWS WHERE TABLE_NAME = 'v_tw_audit_report';"))
        Dim groups = host.GetSQL("SELECT COUNT(*) FROM mastergroups;")

        Dim permissions As New QuasaLin.iPermissions
        permissions.Initialize(host)
        Assert.Equal("55", host.GetSQL("SELECT COUNT(*) FROM sensorchecks;"))
        Assert.Equal(groups, host.GetSQL("SELECT COUNT(*) FROM mastergroups;"))
        Assert.Equal("1", host.GetSQL("SELECT COUNT(*) FROM plugin_tw_properties;"))
    End Sub

    <Fact>
    Public Sub UninstallRemovesWhatInstallMade()
        Dim host = HostDatabase.Installed()
        QuasaLin.TWInstaller.RemoveAllThirdWallComponents(host, 0)
        Assert.Equal("0", host.GetSQL("SELECT COUNT(*) FROM information_schema.TABLES WHERE TABLE_SCHEMA = 'labtech' AND TABLE_NAME LIKE 'plugin_tw_%';"))
        Assert.Equal("0", host.GetSQL("SELECT COUNT(*) FROM sensorchecks;"))
        Assert.Equal("0", host.GetSQL("SELECT COUNT(*) FROM information_schema.ROUTINES WHERE ROUTINE_SCHEMA = 'labtech' AND ROUTINE_NAME LIKE 'TW\_%';"))
    End Sub
End Class

Imports System.IO
Imports EvvaDor
Imports RmmHost

Public Class InstallerAppTests
    ''' <summary>Starts frmInstall as the program does, logging in to the host's web service as admin.</summary>
    Private Shared Function StartInstaller(Optional serverUrl As String = "https://localhost") As frmInstall
        Answer(Of frmLogIn1)(Sub(login)
                                 login.txtServer.Text = serverUrl
                                 login.txtUserName.Text = "admin"
                                 login.txtPassword.Text = "secret"
                                 login.btnOK.PerformClick()
                             End Sub)
        Dim form As New frmInstall
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Private Shared Function Plugin(name As String) As Byte()
        Return File.ReadAllBytes(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name))
    End Function

    Private Shared Sub Install(host As HostServices, expectedMessage As String)
        Using server As New HostWebServer(host, "https://+:443/")
            server.Start()
            Dim form = StartInstaller()
            Dim install = Find(Of Button)(form, "Button1")
            Assert.True(install.Enabled)
            AnswerMessageBox("OK")
            install.PerformClick()
            Assert.Equal("Installation Complete", form.Text)
            Assert.Contains(expectedMessage, Find(Of TextBox)(form, "txtMessage").Text & form.Text)
            form.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub InstallsBothPluginsIntoAnEmptyPluginsTable()
        Dim host = HostDatabase.Fresh()
        host.SetSQL("DELETE FROM plugins; UPDATE users SET Password = 'secret';")
        Install(host, "Installation Complete")
        Dim source = host.GetDataSet("SELECT Source FROM plugins WHERE GUID = '63e0cb3e-3dae-45da-818a-2dd4e501d2b8';").Tables(0).Rows(0)("Source")
        Assert.Equal(Plugin("QuasaLin.dll"), CType(source, Byte()))
        Assert.Equal("2.5.1.2", host.GetSQL("SELECT Version FROM plugins WHERE GUID = '63e0cb3e-3dae-45da-818a-2dd4e501d2b7';"))
        Assert.Equal("1", host.GetSQL("SELECT RemoteAgent FROM plugins WHERE FileName = 'ThirdWall.dll';"))
        Assert.Equal("2", host.GetSQL("SELECT COUNT(*) FROM dbaseagentcontrol;"))
    End Sub

    <Fact>
    Public Sub UpdatesExistingPluginRows()
        Dim host = HostDatabase.Fresh()
        host.SetSQL("DELETE FROM plugins; UPDATE users SET Password = 'secret';
            INSERT INTO plugins (GUID, Name, Version, FileName, Source, RemoteAgent) VALUES
            ('63e0cb3e-3dae-45da-818a-2dd4e501d2b7', 'Third Wall Remote Agent', '2.5.0.0', 'ThirdWall.dll', 'old', 1),
            ('63e0cb3e-3dae-45da-818a-2dd4e501d2b8', 'QuasaLin', '2.5.0.0', 'QuasaLin.dll', 'old', 0);")
        Install(host, "Installation Complete")
        Assert.Equal("2", host.GetSQL("SELECT COUNT(*) FROM plugins;"))
        Dim source = host.GetDataSet("SELECT Source FROM plugins WHERE GUID = '63e0cb3e-3dae-45da-818a-2dd4e501d2b7';").Tables(0).Rows(0)("Source")
        Assert.Equal(Plugin("ThirdWall.dll"), CType(source, Byte()))
        Assert.Equal("2.5.1.2", host.GetSQL("SELECT Version FROM plugins WHERE GUID = '63e0cb3e-3dae-45da-818a-2dd4e501d2b8';"))
    End Sub

    <Fact>
    Public Sub AServerAnsweringMinus9999LeavesInstallDisabled()
        Dim host = HostDatabase.Fresh()
        host.SetSQL("UPDATE users SET Password = 'secret'; DROP TABLE plugins;")
        Using server As New HostWebServer(host, "https://+:443/")
            server.Start()
            Dim form = StartInstaller()
            Dim install = Find(Of Button)(form, "Button1")
            Assert.False(install.Enabled)
            Assert.Equal("Run on Server", install.Text)
            form.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub DoesNotSignInToAServerWhoseCertificateNamesAnotherHost()
        Dim host = HostDatabase.Fresh()
        host.SetSQL("UPDATE users SET Password = 'secret';")
        Using server As New HostWebServer(host, "https://+:443/")
            server.Start()
            Dim form = StartInstaller("https://127.0.0.1")
            Assert.Equal("EvvaDor", form.Text)
            form.Hide()
        End Using
    End Sub
End Class

Imports QuasaLin
Imports RmmHost

Public Class HostRoleTests
    <Fact>
    Public Sub ACallbackCommandReachesTWCallBackProcAndChangesTheDatabase()
        Dim host = HostDatabase.Installed()
        HostDatabase.ServeCallbacks(host)
        Using server As New HostWebServer(host, "https://+:443/")
            server.Start()
            Globals.HostServerAddress = host.GetSQL("SELECT RedirHostName FROM config;")
            Dim command As String
            Using convert As New TWMath.TextConvert
                command = convert.CreateString("14", host.GetSQL("SELECT XferKey FROM plugin_tw_properties;"))
            End Using
            Using call_ As New wCall
                Assert.Equal("True", call_.IssueSvrCmd(Web.HttpUtility.UrlEncode(command)))
            End Using
        End Using
        Assert.Contains("Pulling Server Logs", host.GetSQL("SELECT TempLog FROM plugin_tw_properties;"))
    End Sub
End Class

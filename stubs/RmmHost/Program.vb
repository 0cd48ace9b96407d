' Stand-in for the RMM host program: starts its roles with the plug-ins given on the command line.
'   RmmHost controlcenter [--client N] [--location N] [--computer N]   the Control Center window
'   RmmHost server [--prefix https://+:443/]                           the web side (callbacks, web service) and the licence server
'   RmmHost sync                                                        the nightly job (ISync, ISync2)
'   RmmHost agent --computer N                                          an agent fetching its configuration
'   RmmHost agent --computer N --command N [--parameters P]             an agent running a service command
'   RmmHost agent --computer N --tray N [--message M]                   a message to a tray plug-in
' The agent role keeps its computer in the agent's registry key, checks in once a minute and keeps running until
' Ctrl+C. Every role takes --plugin PATH (repeatable); the database is the RMMHOST_DB setting.
Public Module Program
    Public Function Arg(args As String(), name As String, Optional fallback As String = Nothing) As String
        Dim i = Array.IndexOf(args, name)
        Return If(i >= 0 AndAlso i + 1 < args.Length, args(i + 1), fallback)
    End Function

    Public Function CreateHost(args As String()) As HostServices
        Dim host As New HostServices(HostServices.DefaultConnectionString())
        For i As Integer = 0 To args.Length - 2
            If args(i) = "--plugin" Then host.Plugins.Load(IO.Path.GetFullPath(args(i + 1)))
        Next
        host.UserName = Arg(args, "--user", host.UserName)
        Return host
    End Function

    <STAThread>
    Public Function Main(args As String()) As Integer
        Dim host = CreateHost(args)
        Select Case If(args.Length > 0, args(0), String.Empty)
            Case "controlcenter"
                Application.EnableVisualStyles()
                AddHandler Application.ThreadException, Sub(sender, e) host.LogMessage("Unhandled in the console: " & e.Exception.Message)
                Application.Run(New ControlCenterForm(host, CInt(Arg(args, "--client", "0")), CInt(Arg(args, "--location", "0")), CInt(Arg(args, "--computer", "0"))))
            Case "server"
                For Each p In host.Plugins.All(Of ICallbackProcessor)()
                    p.Initialize(host)
                Next
                Using web As New HostWebServer(host, Arg(args, "--prefix", "https://+:443/")),
                      licence As New LicenceServer(Arg(args, "--licence", "http://localhost:8087/twls/"))
                    web.Start()
                    licence.Start()
                    Console.WriteLine("serving; Ctrl+C stops")
                    Threading.Thread.Sleep(Threading.Timeout.Infinite)
                End Using
            Case "sync"
                For Each s In host.Plugins.All(Of ISync)()
                    s.Initialize(host)
                    s.Syncronize()
                Next
                For Each s In host.Plugins.All(Of ISync2)()
                    s.Initialize(host)
                    s.Syncronize()
                Next
            Case "agent"
                Return RunAgent(host, args)
            Case Else
                Console.Error.WriteLine("usage: RmmHost controlcenter|server|sync|agent [options] --plugin PATH ...")
                Return 2
        End Select
        Return 0
    End Function

    ''' <summary>Does what the options ask, then keeps running, as the agent and its tray do, until Ctrl+C.</summary>
    Private Function RunAgent(host As HostServices, args As String()) As Integer
        host.BecomeAgentOf(CInt(Arg(args, "--computer", "0")))
        ' The agent checks in every few minutes; once a minute is enough here.
        Dim checkIns As New Threading.Timer(Sub() host.CheckIn(), Nothing, 60000, 60000)
        ' The agent service and its tray start every plug-in they load.
        For Each g In host.Plugins.All(Of IGatherProcess)()
            g.Initialize(host)
        Next
        For Each svc In host.Plugins.All(Of ISvcCommand)()
            svc.Initialize(host)
        Next
        For Each tray In host.Plugins.All(Of ITray)()
            tray.Initialize(host)
        Next
        Dim errorLevel As Integer
        If Arg(args, "--command") IsNot Nothing Then
            Dim number = CInt(Arg(args, "--command"))
            Dim svc = host.Plugins.Find(Of ISvcCommand)(Function(s) s.CommandNumber = number)
            Console.WriteLine(svc.ExecuteCommand(Arg(args, "--parameters", String.Empty), errorLevel))
        ElseIf Arg(args, "--tray") IsNot Nothing Then
            Dim number = CInt(Arg(args, "--tray"))
            Dim tray = host.Plugins.Find(Of ITray)(Function(t) t.CommandNumber = number)
            Console.WriteLine(tray.MessageFromService(Arg(args, "--message", String.Empty)))
        Else
            For Each configProcess In host.Plugins.All(Of IConfigProcess)()
                configProcess.Initialize(host)
                host.CheckIn()
                Dim data = configProcess.GetConfigData(host.AgentComputerId, Nothing)
                For Each config In host.Plugins.All(Of IConfig)()
                    config.Initialize(host)
                    Console.WriteLine(config.Name & ": " & config.ProcessConfigData(data))
                Next
            Next
        End If
        Console.WriteLine("running as the agent; Ctrl+C stops")
        Application.Run()
        GC.KeepAlive(checkIns)
        Return errorLevel
    End Function
End Module

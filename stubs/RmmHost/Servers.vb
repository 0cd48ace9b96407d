' Stand-ins for the RMM host's web side and for the licence server, on this machine:
' CallbackServer serves /LabTech/callback.aspx to the loaded ICallbackProcessor2 with that PluginID;
' LicenceServer answers every licence request with a refusal.
Imports System.Net
Imports System.Web

Public MustInherit Class SmallServer
    Implements IDisposable
    Private ReadOnly listener As New HttpListener

    Protected Sub New(prefix As String)
        listener.Prefixes.Add(prefix)
    End Sub

    Public Sub Start()
        listener.Start()
        Dim loop_ As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
        loop_.Start()
    End Sub

    Private Sub Serve()
        While listener.IsListening
            Try
                Dim ctx = listener.GetContext()
                Dim status As Integer = 200
                Dim body As String = Answer(ctx.Request, status)
                Dim bytes = Text.Encoding.UTF8.GetBytes(If(body, String.Empty))
                ctx.Response.StatusCode = status
                ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
                ctx.Response.Close()
            Catch ex As Exception
                If listener.IsListening Then Console.Error.WriteLine("[server] " & ex.Message)
            End Try
        End While
    End Sub

    Protected MustOverride Function Answer(request As HttpListenerRequest, ByRef status As Integer) As String

    Public Sub Dispose() Implements IDisposable.Dispose
        If listener.IsListening Then listener.Stop()
        listener.Close()
    End Sub
End Class

Public Class CallbackServer
    Inherits SmallServer
    Private ReadOnly host As HostServices

    ''' <summary>prefix e.g. https://+:443/LabTech/ (the screens call https://config.RedirHostName/LabTech/callback.aspx).</summary>
    Public Sub New(host As HostServices, prefix As String)
        MyBase.New(prefix)
        Me.host = host
    End Sub

    Protected Overrides Function Answer(request As HttpListenerRequest, ByRef status As Integer) As String
        If Not request.Url.AbsolutePath.EndsWith("/callback.aspx", StringComparison.OrdinalIgnoreCase) Then
            status = 404
            Return String.Empty
        End If
        Dim pluginId As Integer
        Integer.TryParse(request.QueryString("PluginID"), pluginId)
        Dim processor = host.Plugins.Find(Of ICallbackProcessor2)(Function(p) p.CallbackProcessorNumber = pluginId)
        If processor Is Nothing Then
            status = 404
            Return String.Empty
        End If
        Dim httpRequest As New HttpRequest("callback.aspx", request.Url.GetLeftPart(UriPartial.Path), request.Url.Query.TrimStart("?"c))
        Using writer As New IO.StringWriter
            Return processor.ProcessCallbackData2(request.QueryString("PluginData"), httpRequest, New HttpResponse(writer), host)
        End Using
    End Function
End Class

Public Class LicenceServer
    Inherits SmallServer

    ''' <summary>prefix e.g. http://localhost:8087/twls/ (the plug-in's TWLS_URL_* resources).</summary>
    Public Sub New(prefix As String)
        MyBase.New(prefix)
    End Sub

    Protected Overrides Function Answer(request As HttpListenerRequest, ByRef status As Integer) As String
        status = 403
        Return "refused"
    End Function
End Class

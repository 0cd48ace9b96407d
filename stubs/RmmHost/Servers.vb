' Stand-ins for the RMM host's web side and for the licence server, on this machine:
' HostWebServer serves /LabTech/callback.aspx to the loaded ICallbackProcessor2 with that PluginID,
' and the web service /Labtech/ControlCenter.asmx (SOAP: GetValue, Execute, CommandExecute run their
' SQL on the host's database for a user of its users table); LicenceServer refuses every request.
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
                If body IsNot Nothing AndAlso body.StartsWith("<?xml") Then ctx.Response.ContentType = "text/xml; charset=utf-8"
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

Public Class HostWebServer
    Inherits SmallServer
    Private ReadOnly host As HostServices

    ''' <summary>prefix e.g. https://+:443/ (the screens call https://config.RedirHostName/LabTech/callback.aspx).</summary>
    Public Sub New(host As HostServices, prefix As String)
        MyBase.New(prefix)
        Me.host = host
    End Sub

    Protected Overrides Function Answer(request As HttpListenerRequest, ByRef status As Integer) As String
        If request.Url.AbsolutePath.EndsWith("/ControlCenter.asmx", StringComparison.OrdinalIgnoreCase) Then Return WebService(request, status)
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

Partial Public Class HostWebServer
    Private Const Tempuri As String = "http://tempuri.org/"

    Private Function WebService(request As HttpListenerRequest, ByRef status As Integer) As String
        Dim envelope As New Xml.XmlDocument
        envelope.Load(request.InputStream)
        Dim call_ = envelope.GetElementsByTagName("Body", "http://schemas.xmlsoap.org/soap/envelope/")(0).FirstChild
        Dim args = call_.ChildNodes.Cast(Of Xml.XmlNode)().ToDictionary(Function(n) n.LocalName, Function(n) n.InnerText)
        Dim result As String = Nothing
        Try
            Using conn As New MySqlConnector.MySqlConnection(host.ConnectionString)
                conn.Open()
                Using login As New MySqlConnector.MySqlCommand("SELECT COUNT(*) FROM users WHERE Name = @u AND Password = @p;", conn)
                    login.Parameters.AddWithValue("@u", args("userName"))
                    login.Parameters.AddWithValue("@p", args("password"))
                    If Convert.ToInt32(login.ExecuteScalar()) = 0 Then Throw New UnauthorizedAccessException("Unknown user or wrong password.")
                End Using
                Using cmd As New MySqlConnector.MySqlCommand(args("sql"), conn)
                    Select Case call_.LocalName
                        Case "GetValue"
                            Try
                                Dim value = cmd.ExecuteScalar()
                                result = If(value Is Nothing OrElse TypeOf value Is DBNull, args("defaultValue"), Convert.ToString(value, System.Globalization.CultureInfo.InvariantCulture))
                            Catch ex As MySqlConnector.MySqlException
                                result = args("defaultValue")
                            End Try
                        Case "Execute"
                            result = cmd.ExecuteNonQuery().ToString()
                        Case "CommandExecute"
                            cmd.Parameters.AddWithValue(args("parameterName"), Convert.FromBase64String(args("data")))
                            cmd.ExecuteNonQuery()
                        Case Else
                            Throw New NotSupportedException(call_.LocalName)
                    End Select
                End Using
            End Using
        Catch ex As Exception
            status = 500
            Return "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body><soap:Fault>" &
                "<faultcode>soap:Server</faultcode><faultstring>" & System.Security.SecurityElement.Escape(ex.Message) & "</faultstring></soap:Fault></soap:Body></soap:Envelope>"
        End Try
        Dim resultElement = If(result Is Nothing, String.Empty, "<" & call_.LocalName & "Result>" & System.Security.SecurityElement.Escape(result) & "</" & call_.LocalName & "Result>")
        Return "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>" &
            "<" & call_.LocalName & "Response xmlns=""" & Tempuri & """>" & resultElement & "</" & call_.LocalName & "Response></soap:Body></soap:Envelope>"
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

' Stand-in for the RMM host: the one object that the host hands to every plug-in class, doing the
' host's part (its database, commands, tickets, logging, and calls between the loaded plug-ins)
' against MariaDB. It is not the host program; it only lets the plug-ins' own code run.
Imports System.Collections.Specialized
Imports MySqlConnector

Public Class HostServices
    Implements IControlCenter2, ICoreFunctionality, IASPHost, IDatabaseAccess, IServiceHost5, ITrayHost

    Public Property ConnectionString As String
    ''' <summary>The console user's name, which GetUser answers.</summary>
    Public Property UserName As String = "admin"
    ''' <summary>On an agent, the computer the agent runs on.</summary>
    Public Property AgentComputerId As Integer
    Public ReadOnly Plugins As New PluginLoader
    Public ReadOnly Log As New List(Of String)

    Public Sub New(connectionString As String)
        Me.ConnectionString = connectionString
    End Sub

    ''' <summary>Makes this host the agent of the computer, keeping its ID and LocationID where the agent does, and checks in.</summary>
    Public Sub BecomeAgentOf(computerId As Integer)
        AgentComputerId = computerId
        Using key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\LabTech\Service")
            key.SetValue("ID", computerId.ToString)
            key.SetValue("LocationID", GetComputer(computerId).LocationID.ToString)
        End Using
        CheckIn()
    End Sub

    ''' <summary>Keeps the time of the agent's last successful check-in (LastSuccessStatus), as the agent does.</summary>
    Public Sub CheckIn()
        Using key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\LabTech\Service")
            key.SetValue("LastSuccessStatus", Date.Now.ToString("yyyy-MM-dd HH:mm:ss"))
        End Using
    End Sub

    ''' <summary>The database of the RMMHOST_DB setting, else the local one.</summary>
    Public Shared Function DefaultConnectionString() As String
        Dim setting = Environment.GetEnvironmentVariable("RMMHOST_DB")
        If String.IsNullOrEmpty(setting) Then setting = "Server=localhost;User ID=rmm;Password=rmm;Database=labtech"
        Return setting & ";AllowUserVariables=True;ConvertZeroDateTime=True;TreatTinyAsBoolean=False"
    End Function

    Private Function Open() As MySqlConnection
        Dim conn As New MySqlConnection(ConnectionString)
        conn.Open()
        Return conn
    End Function

    Private Function Command(conn As MySqlConnection, sql As String, Optional parameters As IEnumerable(Of IQueryParameter) = Nothing) As MySqlCommand
        Dim cmd As New MySqlCommand(sql, conn)
        If parameters IsNot Nothing Then
            For Each p As QueryParameter In parameters
                cmd.Parameters.AddWithValue(p.Name, p.Value)
            Next
        End If
        Return cmd
    End Function

    Private Function Fill(sql As String, Optional parameters As IEnumerable(Of IQueryParameter) = Nothing) As DataSet
        Using conn = Open(), cmd = Command(conn, sql, parameters)
            Dim ds As New DataSet
            Using adapter As New MySqlDataAdapter(cmd)
                adapter.Fill(ds)
            End Using
            If ds.Tables.Count = 0 Then ds.Tables.Add("Table")
            Return ds
        End Using
    End Function

    ''' <summary>The first value of the first row, as text in the current culture (a date as the nightly job reads it back); "-9999" when there is no row or the query fails.</summary>
    Public Function GetSQL(sql As String) As String Implements IControlCenter.GetSQL, IASPHost.GetSQL
        Try
            Using conn = Open(), cmd = Command(conn, sql)
                Dim value = cmd.ExecuteScalar()
                If value Is Nothing Then Return "-9999"
                Return If(TypeOf value Is DBNull, String.Empty, Convert.ToString(value))
            End Using
        Catch ex As Exception
            LogMessage("GetSQL failed: " & ex.Message & " [" & sql & "]")
            Return "-9999"
        End Try
    End Function

    Public Sub SetSQL(sql As String) Implements IControlCenter.SetSQL, IASPHost.SetSQL
        Try
            Using conn = Open(), cmd = Command(conn, sql)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            LogMessage("SetSQL failed: " & ex.Message & " [" & sql & "]")
        End Try
    End Sub

    Public Function GetDataSet(sql As String) As DataSet Implements IControlCenter.GetDataSet
        Try
            Return Fill(sql)
        Catch ex As Exception
            LogMessage("GetDataSet failed: " & ex.Message & " [" & sql & "]")
            Return Nothing
        End Try
    End Function

    Public Function ParameterizedQuery(query As ParameterizedQuery) As DataSet Implements IDatabaseAccess.ParameterizedQuery
        Return Fill(query.Query, query.Parameters)
    End Function

    Public Sub ParameterizedNonQuery(query As ParameterizedQuery) Implements IDatabaseAccess.ParameterizedNonQuery
        Using conn = Open(), cmd = Command(conn, query.Query, query.Parameters)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Function ParameterizedScalarQuery(query As ParameterizedQuery) As Object Implements IDatabaseAccess.ParameterizedScalarQuery
        Using conn = Open(), cmd = Command(conn, query.Query, query.Parameters)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Function Insert(sql As String, ParamArray values() As Object) As Integer
        Dim parameters As New List(Of IQueryParameter)
        For i As Integer = 0 To values.Length - 1
            parameters.Add(New QueryParameter("@p" & i, If(values(i) Is Nothing, Nothing, Convert.ToString(values(i)))))
        Next
        Using conn = Open(), cmd = Command(conn, sql & " SELECT LAST_INSERT_ID();", parameters)
            Return Convert.ToInt32(cmd.ExecuteScalar())
        End Using
    End Function

    Public Sub LogMessage(message As String) Implements IControlCenter.LogMessage, IASPHost.LogMessage
        SyncLock Log
            Log.Add(message)
        End SyncLock
        Console.Error.WriteLine("[host] " & message)
    End Sub

    Public Sub LogEvent(message As String) Implements IServiceHost4.LogEvent
        LogMessage(message)
    End Sub

    Public Function GetUser(userId As Integer) As UserInfo Implements IControlCenter.GetUser
        Return New UserInfo With {.Name = UserName}
    End Function

    ''' <summary>Queues a command for a computer's agent; returns the command's id.</summary>
    Public Function SendCommand(computerId As Integer, commandId As Integer, parameters As String) As Integer Implements IControlCenter.SendCommand
        Return Insert("INSERT INTO commands (ComputerID, Command, Parameters, Status, Output, DateUpdated) VALUES (@p0, @p1, @p2, 0, '', NOW());", computerId, commandId, parameters)
    End Function

    Public Sub EnqueueCommand(command As Integer, Optional parameters As String = Nothing) Implements IServiceHost4.EnqueueCommand
        SendCommand(AgentComputerId, command, parameters)
    End Sub

    Public Function GetComputer(computerId As Integer) As ComputerInfo Implements IASPHost.GetComputer
        Using ds = Fill("SELECT ClientID, LocationID FROM computers WHERE ComputerID = @p0;", {New QueryParameter("@p0", computerId.ToString)})
            If ds.Tables(0).Rows.Count = 0 Then Return New ComputerInfo
            Return New ComputerInfo With {.ClientID = CInt(ds.Tables(0).Rows(0)("ClientID")), .LocationID = CInt(ds.Tables(0).Rows(0)("LocationID"))}
        End Using
    End Function

    Public Function CreateTicket(source As Integer, computerId As Integer, priority As Integer, email As String, subject As String, body As String, category As Integer, status As Integer, userId As Integer, clientId As Integer, locationId As Integer, templateId As Integer) As Integer Implements ICoreFunctionality.CreateTicket
        Return Insert("INSERT INTO tickets (ComputerID, ClientID, LocationID, Email, Subject, Category) VALUES (@p0, @p1, @p2, @p3, @p4, @p5);", computerId, clientId, locationId, email, If(String.IsNullOrEmpty(subject), body, subject), category)
    End Function

    Public Function CreateTicketDataItem(ticketId As Integer, kind As Integer, message As String, from As String, userId As Integer, computerId As Integer, flags As Integer, attachment As Object, header As String, recipient As String, ticketStatus As Integer, dateEntered As String, isPublic As Boolean) As Integer Implements ICoreFunctionality.CreateTicketDataItem
        Return Insert("INSERT INTO ticketdata (TicketID, DataType, Data, Sender) VALUES (@p0, @p1, @p2, @p3);", ticketId, kind, message, from)
    End Function

    Public Sub RaiseAlertTemplate(templateId As Integer, alertLevel As Integer, computerId As Integer, subject As String, body As String, clientId As Integer, monitorId As Integer, locationId As Integer) Implements ICoreFunctionality.RaiseAlertTemplate
        Insert("INSERT INTO alerts (TemplateID, ComputerID, ClientID, LocationID, Subject) VALUES (@p0, @p1, @p2, @p3, @p4);", templateId, computerId, clientId, locationId, subject)
    End Sub

    ''' <summary>Hands a message to the loaded tray plug-in with that number.</summary>
    Public Function CallTrayPlugin(consoleNumber As Integer, commandNumber As Integer, parameters As Object) As Object Implements IServiceHost4.CallTrayPlugin
        Dim tray = Plugins.Find(Of ITray)(Function(t) t.CommandNumber = commandNumber)
        If tray Is Nothing Then Return Nothing
        Return tray.MessageFromService(parameters)
    End Function

    ''' <summary>Hands a message from the tray to the loaded service plug-in with that number.</summary>
    Public Function CallServicePlugin(consoleNumber As Integer, commandNumber As Integer, parameters As Object) As Object Implements ITrayHost.CallServicePlugin
        Dim service = Plugins.Find(Of ISvcCommand)(Function(s) s.CommandNumber = commandNumber)
        If service Is Nothing Then Return Nothing
        Return service.MessageFromTray(consoleNumber, parameters)
    End Function

    ''' <summary>Hands an agent's data to the loaded server processor with that number, as the agent's computer.</summary>
    Public Function IGatherProcessSendData(data As NameValueCollection, configurationNumber As Integer) As String Implements IServiceHost4.IGatherProcessSendData
        Dim processor = Plugins.Find(Of IGatherProcess)(Function(g) g.ConfigurationNumber = configurationNumber)
        If processor Is Nothing Then Return Nothing
        Return processor.ProcessGatheredData(AgentComputerId, data, Nothing)
    End Function

    Public ReadOnly Property Consoles As IEnumerable(Of IConsole) Implements IServiceHost5.Consoles
        Get
            Return {New HostConsole With {.ConsoleNumber = 1, .UserSid = Environment.UserName}}
        End Get
    End Property

    Private Class HostConsole
        Implements IConsole
        Public Property ConsoleNumber As Integer Implements IConsole.ConsoleNumber
        Public Property UserSid As String Implements IConsole.UserSid
    End Class
End Class

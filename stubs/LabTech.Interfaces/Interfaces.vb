' Stand-in for the RMM host's interface assembly LabTech.Interfaces: the interfaces, classes and
' enum that the plug-ins call or implement, with only the members they use. Written from the callers.
Imports System.Collections
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.Data
Imports System.Windows.Forms

Namespace LabTech.Interfaces

    Public Enum MenuLocations
        Client = 0
    End Enum

    Public Class UserInfo
        Public Property Name As String
    End Class

    ''' <summary>A computer as IASPHost.GetComputer returns it.</summary>
    Public Class ComputerInfo
        Public Property ClientID As Integer
        Public Property LocationID As Integer
    End Class

    Public Interface IQueryParameter
    End Interface

    Public Class QueryParameter
        Implements IQueryParameter
        Public Property Name As String
        Public Property Value As String
        Public Sub New(name As String, value As String)
            Me.Name = name
            Me.Value = value
        End Sub
    End Class

    Public Class ParameterizedQuery
        Public Property Query As String
        Public Property Parameters As List(Of IQueryParameter)
    End Class

    Public Interface IControlCenter
        Function GetSQL(sql As String) As String
        Sub SetSQL(sql As String)
        Function GetDataSet(sql As String) As DataSet
        Sub LogMessage(message As String)
        Function GetUser(userId As Integer) As UserInfo
        Function SendCommand(computerId As Integer, commandId As Integer, parameters As String) As Integer
    End Interface

    Public Interface IControlCenter2
        Inherits IControlCenter
    End Interface

    Public Interface ICoreFunctionality
        Function CreateTicket(source As Integer, computerId As Integer, priority As Integer, email As String, subject As String, body As String, category As Integer, status As Integer, userId As Integer, clientId As Integer, locationId As Integer, templateId As Integer) As Integer
        Function CreateTicketDataItem(ticketId As Integer, kind As Integer, message As String, from As String, userId As Integer, computerId As Integer, flags As Integer, attachment As Object, header As String, recipient As String, ticketStatus As Integer, dateEntered As String, isPublic As Boolean) As Integer
        Sub RaiseAlertTemplate(templateId As Integer, alertLevel As Integer, computerId As Integer, subject As String, body As String, clientId As Integer, monitorId As Integer, locationId As Integer)
    End Interface

    Public Interface IASPHost
        Sub LogMessage(message As String)
        Function GetSQL(sql As String) As String
        Sub SetSQL(sql As String)
        Function GetComputer(computerId As Integer) As ComputerInfo
    End Interface

    Public Interface IDatabaseAccess
        Function ParameterizedQuery(query As ParameterizedQuery) As DataSet
        Sub ParameterizedNonQuery(query As ParameterizedQuery)
        Function ParameterizedScalarQuery(query As ParameterizedQuery) As Object
    End Interface

    Public Interface IServiceHost2
    End Interface

    Public Interface IServiceHost3
        Inherits IServiceHost2
    End Interface

    Public Interface IServiceHost4
        Inherits IServiceHost3
        Function CallTrayPlugin(consoleNumber As Integer, commandNumber As Integer, parameters As Object) As Object
        Sub EnqueueCommand(command As Integer, Optional parameters As String = Nothing)
        Function IGatherProcessSendData(data As NameValueCollection, configurationNumber As Integer) As String
        Sub LogEvent(message As String)
    End Interface

    Public Interface IConsole
        ReadOnly Property ConsoleNumber As Integer
        ReadOnly Property UserSid As String
    End Interface

    Public Interface IServiceHost5
        Inherits IServiceHost4
        ReadOnly Property Consoles As IEnumerable(Of IConsole)
    End Interface

    Public Interface ITrayHost
        Function CallServicePlugin(consoleNumber As Integer, commandNumber As Integer, parameters As Object) As Object
    End Interface

    Public Interface IPlugin
        ReadOnly Property Name As String
        ReadOnly Property About As String
        ReadOnly Property Author As String
        ReadOnly Property Version As Integer
        Function IsCompatible(objHostCC As IControlCenter) As Boolean
        Function IsLicensed() As Boolean
        Function IsLicensed(objHostCC As IControlCenter) As Boolean
        Function Remove(objHostCC As IControlCenter) As Boolean
        Function Install(objHostCC As IControlCenter) As Boolean
        Property Filename As String
        Property hMD5 As String
    End Interface

    Public Interface ITabs
        Sub Initialize(Host As IControlCenter)
        Sub Decommision()
        ReadOnly Property Name As String
        Function ConfigInit() As TabPage
        Sub ConfigClose()
        Function ClientInit(ID As Integer) As TabPage
        Sub ClientClose(ID As Integer)
        Function LocationInit(ID As Integer) As TabPage
        Sub LocationClose(ID As Integer)
        Function ComputerInit(ID As Integer) As TabPage
        Sub ComputerClose(ID As Integer)
        Function DeviceInit(ID As Integer) As TabPage
        Sub DeviceClose(ID As Integer)
        Function GroupInit(ID As Integer) As TabPage
        Sub GroupClose(ID As Integer)
        Function TicketInit(ID As Integer) As TabPage
        Sub TicketClose(ID As Integer)
        Function SearchInit() As TabPage
        Sub SearchClose()
        Function AlertsInit() As TabPage
        Sub AlertsClose()
        Function MonitorsInit() As TabPage
        Sub MonitorsClose()
    End Interface

    Public Interface ICustomMenu
        Sub Initialize(Host As IControlCenter)
        ReadOnly Property Name As String
        Sub Decommision()
        ReadOnly Property MenuGUID As String
        ReadOnly Property MenuLocation As MenuLocations
        ReadOnly Property MenuText As String
        ReadOnly Property MenuAction As Integer
        Function ShowMenu(CommandLevel As Integer, Permissions As Long, UserClasses As String) As Boolean
        Function LoadParameters(SourceForm As Form) As Hashtable
        Function ShellCommandLine(ComputerID As Integer, ByRef Replacements As Hashtable) As String
        ReadOnly Property ShellFlags As Integer
        Function ControlCenterExecute(ComputerID As Integer, ByRef Replacements As Hashtable) As String
        Function ControlCenterParameters(ComputerID As Integer, ByRef Replacements As Hashtable) As String
        ReadOnly Property ControlCenterOnce As Boolean
        ReadOnly Property CommandID As Integer
        Function CommandParameters(ComputerID As Integer, ByRef Replacements As Hashtable) As String
        Sub Execute(ComputerID As Integer, SourceForm As Form, ByRef Replacements As Hashtable)
        ReadOnly Property ScriptGUID As String
        Function ScriptParameters(ComputerID As Integer, ByRef Replacements As Hashtable) As String
    End Interface

    Public Interface IControlMonitor
        Function ConfigureMonitor(Parameters As String) As String
        Sub Decommision()
        Sub Initialize(Host As IControlCenter)
        ReadOnly Property MonitorName As String
        ReadOnly Property MonitorNumber As Integer
        ReadOnly Property Name As String
    End Interface

    Public Interface IPermissions
        Function GetPermissionSet(UserID As Integer, IsSuperAdmin As Boolean, UserClasses As String) As Hashtable
        ReadOnly Property Name As String
        Sub Decommision()
        Sub Initialize(Host As IControlCenter)
    End Interface

    Public Interface ISync
        Sub Decommision()
        Sub Initialize(Host As IControlCenter)
        Sub Syncronize()
        ReadOnly Property Name As String
    End Interface

    Public Interface ISync2
        Sub Initialize(Host As IControlCenter)
        Sub Decommission()
        Sub Syncronize()
        ReadOnly Property Name As String
    End Interface

    Public Interface IControlCommand
        ReadOnly Property CommandNumber As Integer
        ReadOnly Property Name As String
        Sub Decommision()
        Sub Initialize(host As IControlCenter)
        Function ProcessCommand(output As String, commandId As Integer, computerId As Integer, parameters As String, localAddress As String, routerAddress As String, processCommandName As String, outputForm As Form) As String
    End Interface

    Public Interface IGatherProcess
        ReadOnly Property ConfigurationNumber As Integer
        ReadOnly Property Name As String
        Sub Decommision()
        Sub Initialize(host As IASPHost)
        Function ProcessGatheredData(computerId As Integer, data As NameValueCollection, ByRef internal As Object) As String
        Function ProcessGatheredData(computerId As Integer, data As NameValueCollection) As String
    End Interface

    Public Interface IConfigProcess
        Function GetConfigData(ComputerID As Integer) As String
        Function GetConfigData(ComputerID As Integer, ByRef sqlconn As Object) As String
        Sub Initialize(Host As IASPHost)
        ReadOnly Property Name As String
    End Interface

    Public Interface ICallbackProcessor
        ReadOnly Property CallbackProcessorNumber As Integer
        ReadOnly Property Name As String
        Sub Decommission()
        Sub Initialize(host As IASPHost)
        Function ProcessCallbackData(callbackData As String, incomingRequest As System.Web.HttpRequest, host As IASPHost) As String
    End Interface

    Public Interface ICallbackProcessor2
        Inherits ICallbackProcessor
        Function ProcessCallbackData2(callbackData As String, incomingRequest As System.Web.HttpRequest, response As System.Web.HttpResponse, host As IASPHost) As String
    End Interface

    Public Interface ITray
        ReadOnly Property CommandNumber As Integer
        ReadOnly Property Name As String
        Function CreateTrayMenu() As MenuItem()
        Sub Decommision()
        Sub Initialize(host As ITrayHost)
        Function MessageFromService(parameters As Object) As Object
    End Interface

    Public Interface ISvcCommand
        ReadOnly Property Name As String
        ReadOnly Property CommandNumber As Integer
        Sub Decommision()
        Sub Initialize(host As IServiceHost2)
        Function MessageFromTray(consoleNumber As Integer, parameters As Object) As Object
        Function ExecuteCommand(parameters As String, ByRef errorLevel As Integer) As String
    End Interface

    Public Interface IConfig
        ReadOnly Property ConfigurationNumber As Integer
        ReadOnly Property Name As String
        Sub Decommision()
        Sub Initialize(Host As IServiceHost2)
        Function ProcessConfigData(Data As String) As Boolean
    End Interface

End Namespace

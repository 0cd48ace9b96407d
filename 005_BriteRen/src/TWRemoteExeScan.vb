' A LabTech service command plugin, number 1064, that runs an appdata survey and reports the
' outcome. ExecuteCommand passes the raw parameters and the host stored by Initialize to
' ThirdWallPolicy.GetAndSendAppdataSurvey. It then sends a one-entry result collection to the host
' under configuration 6552. Decommision clears the stored host.
Imports System.Management
Imports LabTech.Interfaces

Public Class TWRemoteExeScan
    Implements ISvcCommand

    Dim serviceHost As IServiceHost4
    Dim aspHost As IASPHost

    ' Name of this plugin
    Public ReadOnly Property Name() As String Implements LabTech.Interfaces.ISvcCommand.Name
        Get
            Return "Briteren Scan Appdata"
        End Get
    End Property
    ' Process command number for this plugin
    Public ReadOnly Property CommandNumber() As Integer Implements LabTech.Interfaces.ISvcCommand.CommandNumber
        Get
            Return 1064
        End Get
    End Property
    ''' <summary>
    ''' Configuration number under which ExecuteCommand hands the result collection to the host.
    ''' </summary>
    Private Const processDataConfigNumber As Integer = 6552

    Public Sub Decommision() Implements LabTech.Interfaces.ISvcCommand.Decommision
        serviceHost = Nothing
        aspHost = Nothing
    End Sub

    Public Sub Initialize(host As IServiceHost2) Implements LabTech.Interfaces.ISvcCommand.Initialize
        serviceHost = host
    End Sub

    Public Function MessageFromTray(consoleNumber As Integer, parameters As Object) As Object Implements LabTech.Interfaces.ISvcCommand.MessageFromTray
        Return Nothing
    End Function

    ''' <summary>
    ''' errorLevel becomes 0 on success and 1 if sending throws; the returned text is either a
    ''' completion note or the exception message.
    ''' </summary>
    Public Function ExecuteCommand(parameters As String, ByRef errorLevel As Integer) As String Implements LabTech.Interfaces.ISvcCommand.ExecuteCommand

        Dim results As New Collections.Specialized.NameValueCollection
        Try

            ' Survey failures are caught inside AuditAppDataExeFiles and recorded as a collection
            ' entry, so they never reach the Catch here.
            AuditAppDataExeFiles(results, parameters)

            serviceHost.IGatherProcessSendData(results, processDataConfigNumber)

            errorLevel = 0
            serviceHost.LogEvent("BriteRen Remote command has completed...")
            Return "Command Completed."
        Catch ex As Exception
            errorLevel = 1
            Dim errorMessage As String = ex.Message.ToString
            serviceHost.LogEvent("A BriteRen remote command exception occurred:" & errorMessage)
            Return errorMessage

        End Try

    End Function
    ''' <summary>
    ''' Adds exactly one entry, "CompileSurveyResults"="Logged" on success or "Error"="False" on
    ''' failure; ExecuteCommand ignores the Boolean result.
    ''' </summary>
    Private Function AuditAppDataExeFiles(resultsNameValueCol As Collections.Specialized.NameValueCollection, parameters As String) As Boolean
        Dim integratedResults As Boolean = True
        Const strCompileSurveyResults As String = "CompileSurveyResults"
        Const strLogged As String = "Logged"


        Try
            ' A missing host is only logged; the survey call below still runs with Nothing.
            If (serviceHost Is Nothing) Then
                Logevent("ServiceHost is nothing - won't work")
            End If

            ThirdWallPolicy.GetAndSendAppdataSurvey(serviceHost, parameters)
            Logevent("---===I RAN COMPILE SURVEY RESULTS v3===---")

        Catch ex As Exception
            Logevent("---===I ERRORED WHILE RUNNING COMPILE SURVEY RESULTS v3===---")
            resultsNameValueCol.Add("Error", "False")
            Return False
        End Try
        resultsNameValueCol.Add(strCompileSurveyResults, strLogged)
        Return (True)
    End Function
End Class

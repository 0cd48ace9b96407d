Imports LabTech.Interfaces

''' <summary>Service plug-in 9090: takes a bait-file alert from the tray (TraySetCanary) and raises it (MonitorInit.RunAlert).</summary>
Public Class TWAlertService
    Implements ISvcCommand

    Private serviceHost As IServiceHost4

    Public ReadOnly Property Name As String Implements ISvcCommand.Name
        Get
            Return "Briteren Canary Alert"
        End Get
    End Property

    Public ReadOnly Property CommandNumber As Integer Implements ISvcCommand.CommandNumber
        Get
            Return 9090
        End Get
    End Property

    Public Sub Decommision() Implements ISvcCommand.Decommision
        serviceHost = Nothing
    End Sub

    Public Sub Initialize(host As IServiceHost2) Implements ISvcCommand.Initialize
        serviceHost = host
    End Sub

    ''' <summary>parameters: action, alert template, the bait's full path, the change ("changed" or "deleted").</summary>
    Public Function MessageFromTray(consoleNumber As Integer, parameters As Object) As Object Implements ISvcCommand.MessageFromTray
        TWRansomMonitorService.MonitorInit.RunAlert(parameters, serviceHost)
        Return True
    End Function

    Public Function ExecuteCommand(parameters As String, ByRef errorLevel As Integer) As String Implements ISvcCommand.ExecuteCommand
        errorLevel = 0
        Return String.Empty
    End Function
End Class

''' <summary>
''' Registers a monitor with the LabTech host under a fixed number and fixed names, and holds the
''' host reference from Initialize until Decommision. ConfigureMonitor ignores its Parameters
''' argument and always returns the same notice, which points users to a separate interface for
''' assigning policies.
''' </summary>
Public Class iMonitorCC
    Implements LabTech.Interfaces.IControlMonitor

    ''' <summary>
    ''' Stored by Initialize and cleared by Decommision; no other member here reads it.
    ''' </summary>
    Private objHost As LabTech.Interfaces.IControlCenter

    Public Function ConfigureMonitor(Parameters As String) As String Implements LabTech.Interfaces.IControlMonitor.ConfigureMonitor

        Return "There are no user-servicable parameters.  Use the BriteRen UI to assign policies."

    End Function

    Public Sub Decommision() Implements LabTech.Interfaces.IControlMonitor.Decommision
        objHost = Nothing

    End Sub

    Public Sub Initialize(Host As LabTech.Interfaces.IControlCenter) Implements LabTech.Interfaces.IControlMonitor.Initialize
        objHost = Host

    End Sub

    Public ReadOnly Property MonitorName As String Implements LabTech.Interfaces.IControlMonitor.MonitorName
        Get

            Return "BriteRen Policy"

        End Get
    End Property

    Public ReadOnly Property MonitorNumber As Integer Implements LabTech.Interfaces.IControlMonitor.MonitorNumber
        Get
            ' This identifier is a constant and is not derived from any state.
            Return 9
        End Get
    End Property

    Public ReadOnly Property Name As String Implements LabTech.Interfaces.IControlMonitor.Name
        Get
            Return "BriteRen Policy Monitor"
        End Get
    End Property
End Class

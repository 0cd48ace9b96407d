Imports LabTech.Interfaces

''' <summary>Tray plug-in 9093: answers the service with the signed-in user's Documents folder (MonitorInit lays bait there).</summary>
Public Class TrayGetPath
    Implements ITray

    Private ReadOnly paths As New TrayUserMessage

    Public ReadOnly Property CommandNumber As Integer Implements ITray.CommandNumber
        Get
            Return 9093
        End Get
    End Property

    Public ReadOnly Property Name As String Implements ITray.Name
        Get
            Return "Briteren GetTrayPath Plugin"
        End Get
    End Property

    Public Function CreateTrayMenu() As MenuItem() Implements ITray.CreateTrayMenu
        Return Nothing
    End Function

    Public Sub Decommision() Implements ITray.Decommision
    End Sub

    Public Sub Initialize(host As ITrayHost) Implements ITray.Initialize
    End Sub

    Public Function MessageFromService(parameters As Object) As Object Implements ITray.MessageFromService
        Dim documents As String = paths.MyDocuments()
        If String.IsNullOrEmpty(documents) Then documents = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        Return documents
    End Function
End Class

Imports LabTech.Interfaces

Public Class ISync2
    Implements LabTech.Interfaces.ISync2
    Private m_Host As IControlCenter

    Public Sub Initialize(ByVal Host As IControlCenter) Implements LabTech.Interfaces.ISync2.Initialize
        m_Host = Host
    End Sub
    Public Sub Decommision() Implements LabTech.Interfaces.ISync2.Decommission
        m_Host = Nothing
    End Sub
    ''' <summary>
    ''' On every sync, sets remoteagent=1 on the plugin row with this guid; a failure is only
    ''' logged.
    ''' </summary>
    Public Sub Syncronize() Implements LabTech.Interfaces.ISync2.Syncronize
        Try
            Dim strSQL As String = "UPDATE PLUGINS SET remoteagent=1 WHERE guid = '63e0cb3e-3dae-45da-818a-2dd4e501d2b7';"
            m_Host.SetSQL(strSQL)
        Catch ex As Exception
            Globals.Logevent(Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException().ToString() + "- " + ex.Message)
        End Try
    End Sub
    Public ReadOnly Property Name As String Implements LabTech.Interfaces.ISync2.Name
        Get
            Return "QuasaLin v2"
        End Get
    End Property
End Class

' Registers a control command with the host under the fixed number 1062 and keeps the host
' reference between Initialize and Decommision, but ProcessCommand ignores every argument and
' returns a constant message.
Imports System.Windows.Forms
Imports LabTech.Interfaces

Public Class TWControlCommand
    Implements IControlCommand
    ''' <summary>
    ''' Set by Initialize and cleared by Decommision; no member of this class reads it.
    ''' </summary>
    Dim _host As LabTech.Interfaces.IControlCenter

#Region "IControlCommand Members"

    Public ReadOnly Property CommandNumber As Integer Implements IControlCommand.CommandNumber
        Get
            Return 1062
        End Get
    End Property

    Public ReadOnly Property Name() As String Implements IControlCommand.Name
        Get
            Return "ThirdWall Configuration Command"
        End Get
    End Property

    Public Sub Decommision() Implements IControlCommand.Decommision
        _host = Nothing
    End Sub

    Public Sub Initialize(ByVal host As IControlCenter) Implements IControlCommand.Initialize
        _host = host
    End Sub

    ''' <summary>
    ''' Ignores all of its arguments, including the output form, and returns the same fixed text on
    ''' every call.
    ''' </summary>
    Public Function ProcessCommand(ByVal output As String, ByVal commandId As Integer, ByVal computerId As Integer, ByVal parameters As String, ByVal localAddress As String, ByVal routerAddress As String, ByVal processCommandName As String, ByVal outputForm As Form) As String Implements IControlCommand.ProcessCommand
        Return "There is no output"
    End Function

#End Region

End Class

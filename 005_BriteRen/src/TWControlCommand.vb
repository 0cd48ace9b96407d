Imports LabTech.Interfaces

''' <summary>
''' Console command registered under number 1062; it performs no action of its own.
''' </summary>
Public Class TWControlCommand
    Implements LabTech.Interfaces.IControlCommand

    ''' <summary>
    ''' Holds the host passed to Initialize; it stays Nothing before Initialize runs and after
    ''' Decommision.
    ''' </summary>
    Dim _host As IControlCenter

    ''' <summary>
    ''' Setting the field to Nothing drops this command's host reference, so Initialize must run
    ''' again before the host can be reached.
    ''' </summary>
    Public Sub Decommision() Implements LabTech.Interfaces.IControlCommand.Decommision
        _host = Nothing
    End Sub


    ''' <summary>
    ''' The host is stored as given, with no check for Nothing, and replaces any earlier host.
    ''' </summary>
    Public Sub Initialize(host As LabTech.Interfaces.IControlCenter) Implements LabTech.Interfaces.IControlCommand.Initialize
        _host = host
    End Sub

    Public Function ProcessCommand(output As String, commandId As Integer, computerId As Integer, parameters As String, localAddress As String, routerAddress As String, processCommandName As String, outputForm As System.Windows.Forms.Form) As String Implements LabTech.Interfaces.IControlCommand.ProcessCommand
        ' Always returns this text, whatever the arguments or output form.
        Return "There is no output"
    End Function
    ''' <summary>
    ''' A fixed constant, so every instance reports the same number.
    ''' </summary>
    Public ReadOnly Property CommandNumber() As Integer Implements LabTech.Interfaces.IControlCommand.CommandNumber
        Get
            Return 1062
        End Get
    End Property

    ''' <summary>
    ''' Fixed text, identical for every instance.
    ''' </summary>
    Public ReadOnly Property Name() As String Implements LabTech.Interfaces.IControlCommand.Name
        Get
            Return "BriteRen Configuration Command"
        End Get
    End Property


End Class

''' <summary>
''' Registers a client-level menu entry with the LabTech host through ICustomMenu, shown only to
''' users whose command level is 3 or higher. Initialize keeps the host reference and Decommision
''' clears it. The entry is routed through a fixed command number and the parameter string from
''' CommandParameters. The shell, control-center and script hooks all return empty strings, and
''' Execute has no body. The nested Policy and PolicyResult classes are plain property holders with
''' no logic of their own.
''' </summary>
Public Class iCustomMenu_PluginMenuName
    Implements LabTech.Interfaces.ICustomMenu

    ''' <summary>
    ''' Set by Initialize and set back to Nothing by Decommision; no other member of this class
    ''' reads it.
    ''' </summary>
    Private objHost As LabTech.Interfaces.IControlCenter

    Public Sub Initialize(Host As LabTech.Interfaces.IControlCenter) Implements LabTech.Interfaces.ICustomMenu.Initialize
        objHost = Host
    End Sub

    Public ReadOnly Property Name As String Implements LabTech.Interfaces.ICustomMenu.Name
        Get
            Return "Custom Menu BriteRen Policy"
        End Get
    End Property

    Public Sub Decommision() Implements LabTech.Interfaces.ICustomMenu.Decommision
        objHost = Nothing
    End Sub

    Public ReadOnly Property MenuGUID As String Implements LabTech.Interfaces.ICustomMenu.MenuGUID
        Get
            Return "2cc89756-4d3d-11e6-a0e4-0e4293fb3158"
        End Get
    End Property

    Public ReadOnly Property MenuLocation As LabTech.Interfaces.MenuLocations Implements LabTech.Interfaces.ICustomMenu.MenuLocation
        Get
            Return LabTech.Interfaces.MenuLocations.Client
        End Get
    End Property

    Public ReadOnly Property MenuText As String Implements LabTech.Interfaces.ICustomMenu.MenuText
        Get
            Return "Undo Policy"
        End Get
    End Property

    Public ReadOnly Property MenuAction As Integer Implements LabTech.Interfaces.ICustomMenu.MenuAction
        Get
            Dim undoPolicy As New Policy
            undoPolicy.Value = "*UNDO*"
            ' The action code is 4 on every read; the Policy built above is neither returned nor
            ' stored.
            Return 4

        End Get
    End Property

    Public Function ShowMenu(CommandLevel As Integer, Permissions As Long, UserClasses As String) As Boolean Implements LabTech.Interfaces.ICustomMenu.ShowMenu

        ' Only the command level decides visibility, and Permissions and UserClasses are ignored.
        ' For example, a level of 3 returns True and a level of 2 returns False.
        If CommandLevel >= 3 Then
            Return True
        Else
            Return False
        End If


    End Function

    Public Function LoadParameters(SourceForm As System.Windows.Forms.Form) As System.Collections.Hashtable Implements LabTech.Interfaces.ICustomMenu.LoadParameters
        ' A new empty table is returned on each call, so nothing is read from SourceForm.
        Return New Hashtable
    End Function

    Public Function ShellCommandLine(ComputerID As Integer, ByRef Replacements As System.Collections.Hashtable) As String Implements LabTech.Interfaces.ICustomMenu.ShellCommandLine

        Return ""

    End Function

    Public ReadOnly Property ShellFlags As Integer Implements LabTech.Interfaces.ICustomMenu.ShellFlags
        Get
            Return 0
        End Get
    End Property

    Public Function ControlCenterExecute(ComputerID As Integer, ByRef Replacements As System.Collections.Hashtable) As String Implements LabTech.Interfaces.ICustomMenu.ControlCenterExecute

        Return ""

    End Function

    Public Function ControlCenterParameters(ComputerID As Integer, ByRef Replacements As System.Collections.Hashtable) As String Implements LabTech.Interfaces.ICustomMenu.ControlCenterParameters
        Return ""
    End Function

    Public ReadOnly Property ControlCenterOnce As Boolean Implements LabTech.Interfaces.ICustomMenu.ControlCenterOnce
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property CommandID As Integer Implements LabTech.Interfaces.ICustomMenu.CommandID
        Get
            ' This fixed command number goes with the parameter string from CommandParameters.
            Return 1053
        End Get
    End Property

    ''' <summary>
    ''' Under the syntax note below, the result splits at the pipe into class value 1 and one
    ''' parameter, the literal text Nothing rather than a null. ComputerID and Replacements are not
    ''' used, so every computer gets the same string.
    ''' </summary>
    Public Function CommandParameters(ComputerID As Integer, ByRef Replacements As System.Collections.Hashtable) As String Implements LabTech.Interfaces.ICustomMenu.CommandParameters
        ' Syntax is "PluginClassValue|PluginParameter1Value,PluginParameter2Value,PluginParameter3Value,PluginParameterNValue"
        Return "1|Nothing"        ' *UNDO*
    End Function

    Public Sub Execute(ComputerID As Integer, SourceForm As System.Windows.Forms.Form, ByRef Replacements As System.Collections.Hashtable) Implements LabTech.Interfaces.ICustomMenu.Execute

    End Sub

    Public ReadOnly Property ScriptGUID As String Implements LabTech.Interfaces.ICustomMenu.ScriptGUID
        Get
            Return ""
        End Get
    End Property

    Public Function ScriptParameters(ComputerID As Integer, ByRef Replacements As System.Collections.Hashtable) As String Implements LabTech.Interfaces.ICustomMenu.ScriptParameters
        Return ""
    End Function

    ''' <summary>
    ''' Holds a policy record's ID, field name and value together with its configuration row.
    ''' </summary>
    Public Class Policy

        Property ID As Integer
        Property FieldName As String
        Property Value As String
        Property config As DataRow

    End Class

    ''' <summary>
    ''' Outcome of applying one policy: the policy, a message, failure and change flags, and the
    ''' value seen before the change.
    ''' </summary>
    Public Class PolicyResult

        Property Policy As Policy
        Property Message As String
        Property Failed As Boolean
        Property MadeaChange As Boolean
        Property PreviousValue As String

    End Class

End Class

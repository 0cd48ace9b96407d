Imports LabTech.Interfaces

''' <summary>
''' State that the Control Center plug-in's classes share: the licence state, the host's address,
''' and flags the screens pass on to each other.
''' </summary>
Partial Module Globals
    ''' <summary>The server's host name (config.RedirHostName), used by wCall.</summary>
    Public HostServerAddress As String = String.Empty
    ''' <summary>"gold", "free" or "virgin" (no key); set from the licence server or the database.</summary>
    Public MyProductType As String = String.Empty
    ''' <summary>"trial", "active", "suspended" or "revoked".</summary>
    Public MyProductSubscriptionStatus As String = String.Empty
    Public TWPromptForLicense As Boolean = False
    Public TWNeedsUpdate As Boolean = False
    ''' <summary>Set when the client screen saves a change, so ClientClose updates the client's locations.</summary>
    Public MadeChange As Boolean = False
    ''' <summary>Cached plugin_tw_properties.SiteKeyI.</summary>
    Public _SiteKeyI As String = String.Empty
    ''' <summary>The AV scan overrides as the location screen last loaded them.</summary>
    Public AvListXML As New Xml.XmlDocument
    Public SupressDependencyAlerts As Boolean = False

    ''' <summary>Runs SQL on the host with the given names and values (in pairs) as its parameters.</summary>
    Friend Function RunSql(ByVal host As IControlCenter, ByVal query As String, ByVal ParamArray namesAndValues() As String) As DataSet
        Dim parameters As New List(Of IQueryParameter)
        For i As Integer = 0 To namesAndValues.Length - 1 Step 2
            parameters.Add(New QueryParameter(namesAndValues(i), namesAndValues(i + 1)))
        Next
        Return CType(host, IDatabaseAccess).ParameterizedQuery(New ParameterizedQuery With {.Query = query, .Parameters = parameters})
    End Function

    ''' <summary>A plugin_tw_properties column, or "" when it is empty or there is no row.</summary>
    Friend Function ReadProperty(ByVal host As IControlCenter, ByVal column As String) As String
        Dim value As String = host.GetSQL("SELECT " & column & " FROM plugin_tw_properties LIMIT 1;")
        If value Is Nothing OrElse value = "-9999" Then Return String.Empty
        Return value
    End Function

    ''' <summary>Moves a control into a panel, at the given position.</summary>
    Public Sub MoveObject(ByVal target As Control, ByVal panel As Panel, ByVal x As Integer, ByVal y As Integer)
        panel.Controls.Add(target)
        target.Location = New Point(x, y)
    End Sub
End Module

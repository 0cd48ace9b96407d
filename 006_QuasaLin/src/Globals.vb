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

    ''' <summary>Moves a control into a panel, at the given position.</summary>
    Public Sub MoveObject(ByVal target As Control, ByVal panel As Panel, ByVal x As Integer, ByVal y As Integer)
        panel.Controls.Add(target)
        target.Location = New Point(x, y)
    End Sub
End Module

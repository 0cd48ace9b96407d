' Stand-in for the RMM host's Control Center window: it initialises the plug-in's classes as the
' console does (IPlugin, IPermissions, ITabs, ICustomMenu, IControlMonitor) and shows the tabs
' for the ids it is given.
Public Class ControlCenterForm
    Inherits Form

    Public ReadOnly Tabs As New TabControl With {.Dock = DockStyle.Fill}
    Private ReadOnly host As HostServices

    Public Sub New(host As HostServices, clientId As Integer, locationId As Integer, computerId As Integer)
        Me.host = host
        Text = "Control Center"
        Width = 1400
        Height = 950
        Dim menu As New MenuStrip
        Dim plugins As New ToolStripMenuItem("Plugins")
        menu.Items.Add(plugins)
        Controls.Add(Tabs)
        Controls.Add(menu)
        For Each p In host.Plugins.All(Of IPlugin)()
            plugins.DropDownItems.Add(p.Name & " v" & p.Version)
        Next
        For Each p In host.Plugins.All(Of IPermissions)()
            p.Initialize(host)
            p.GetPermissionSet(1, True, String.Empty)
        Next
        For Each m In host.Plugins.All(Of IControlMonitor)()
            m.Initialize(host)
            plugins.DropDownItems.Add("Monitor " & m.MonitorNumber & ": " & m.MonitorName)
        Next
        For Each m In host.Plugins.All(Of ICustomMenu)()
            m.Initialize(host)
            If m.ShowMenu(4, 0, String.Empty) Then
                Dim item = plugins.DropDownItems.Add(If(m.MenuText, m.Name))
                Dim current = m
                AddHandler item.Click, Sub() host.SendCommand(computerId, current.CommandID, current.CommandParameters(computerId, Nothing))
            End If
        Next
        For Each t In host.Plugins.All(Of ITabs)()
            t.Initialize(host)
            AddTab(t.ConfigInit())
            If clientId > 0 Then AddTab(t.ClientInit(clientId))
            If locationId > 0 Then AddTab(t.LocationInit(locationId))
            If computerId > 0 Then AddTab(t.ComputerInit(computerId))
        Next
    End Sub

    Private Sub AddTab(page As TabPage)
        If page IsNot Nothing Then Tabs.TabPages.Add(page)
    End Sub
End Class

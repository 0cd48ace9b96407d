' Supplies the host console with tab pages and resolves the licence state the tabs depend on.
' Initialize fills the shared product type and subscription status: from stored database values
' while the licence is within its grace period, or from forced free/trial defaults otherwise. If
' the status is still empty, it starts a background lookup that queries the licence service and
' saves the answers back to the database. It also caches the server redirect host name once. The
' Init methods build pages around user controls and tag each page with a logo, which OnTabLoad
' turns into a tab icon when the host parents the page.
Imports System.Threading
Imports LabTech.Interfaces

Public Class TabClass
    Implements ITabs

    Private objPluginInfo As PluginMain
    ''' <summary>
    ''' Set by Initialize and cleared by Decommision; every Init method and every error log goes
    ''' through it, so they are meant to run between those two calls.
    ''' </summary>
    Private objHost As IControlCenter
    ''' <summary>
    ''' Background thread for the licence lookup; IsBackground keeps it from holding the process
    ''' open on exit.
    ''' </summary>
    Private trd As Threading.Thread
    Private PluginName As String = "ThirdWall - v2.5"

    Public Sub Initialize(ByVal Host As IControlCenter) Implements ITabs.Initialize
        Try
            objHost = Host
            InitEmbeddedDllHandler()
            Try
                ' Within the grace period, only values that are still empty are loaded from the
                ' database, so a repeated Initialize keeps what an earlier call or the background
                ' lookup already set.
                If SerialKeyHelpers.WasLicenseUpdatedWithinGracePeriod(objHost) Then
                    ' We are either in grace period, or never activated, the product Type
                    ' and subscription data in Globals is to be derived from the DB.
                    If String.IsNullOrEmpty(MyProductType) Then
                        MyProductType = SerialKeyHelpers.GetTwProductTypeFromDb(objHost)
                    End If
                    If String.IsNullOrEmpty(MyProductSubscriptionStatus) Then
                        MyProductSubscriptionStatus = SerialKeyHelpers.GetTwSubscriptionStatusFromDb(objHost)

                    End If
                    LogEvent("Initialize GetTwProductTypeFromDB found: " & MyProductType.ToString)
                    LogEvent("Initialize GetTwSubscriptionStatusFromDb found: " & MyProductSubscriptionStatus.ToString)
                Else
                    ' These forced defaults also leave the status non-empty, so the background
                    ' lookup below is skipped outside the grace period.
                    MyProductType = "free"
                    MyProductSubscriptionStatus = "trial"
                End If
            Catch e As Exception
                ' This inner catch lets Initialize continue to the lookup and server-address steps
                ' after a licence read fails.
                LogEvent("Error in TabClass.Initialize1: " & e.Message.ToString)
            End Try
            ' Get our connection status variables.
            If String.IsNullOrEmpty(MyProductSubscriptionStatus) Then
                LogEvent("Subscription data is not local - reading TWLS")
                Try
                    ' The lookup runs on its own thread so Initialize returns without waiting for
                    ' the remote requests; code that reads the shared values right after
                    ' Initialize may still see them empty.
                    trd = New Threading.Thread(Sub()
                                                   GetAllSubscriptionDataFromTwls()
                                               End Sub)
                    trd.IsBackground = True
                    trd.Start()
                Catch e As Exception
                    LogEvent("Error in TabClass.Initialize2: " & e.Message.ToString)
                End Try
            End If

            ' Designed to get the server address from the properties file only once.
            If String.IsNullOrEmpty(HostServerAddress) Then
                Try
                    Dim sql = "SELECT RedirHostName FROM config;"
                    Dim gvStr = objHost.GetSQL(sql.ToString)
                    ' A result of "-9999" is not stored, which leaves the address empty so that a
                    ' later Initialize queries again.
                    If gvStr <> "-9999" Then
                        HostServerAddress = gvStr.ToString
                    End If
                Catch e As Exception
                    LogEvent("Error in TabClass.Initialize3: " & e.Message.ToString)
                End Try
            End If
        Catch ex As Exception
            objHost.LogMessage("Plugin" & PluginName & " v" & CStr(2) & " commited an error in " & ex.TargetSite.Name & " " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Its return value is never assigned and the thread lambda discards it; only the side effects
    ''' on the shared values and the database matter.
    ''' </summary>
    Private Function GetAllSubscriptionDataFromTwls() As String
        Try
            Dim tmpKey As String = SerialKeyHelpers.GetTwLicenseKeyFromDb(objHost)
            ' In Visual Basic, comparing a String with Nothing by <> treats Nothing as an empty
            ' string, so both a missing key and an empty key take the no-key branch.
            If tmpKey <> Nothing Then
                Dim res1 = SerialKeyHelpers.RequestProductType(objHost, tmpKey)
                If res1 IsNot String.Empty Then
                    MyProductType = res1
                    ' Persisting the type lets a later Initialize within the grace period read it
                    ' back from the database instead of asking the service again.
                    SerialKeyHelpers.SaveTwProductType(objHost, MyProductType)
                End If
                Dim res2 = SerialKeyHelpers.RequestAuthorizationToInstall(objHost, tmpKey, False)
                If res2 IsNot String.Empty Then
                    MyProductSubscriptionStatus = res2
                    SerialKeyHelpers.SaveTwLicenseState(objHost, MyProductSubscriptionStatus)
                End If
                ' An error occured while reading the TWLS
                ' Check to see if there is stored status data
                ' that will still keep TW active.

                If (MyProductSubscriptionStatus = String.Empty) OrElse
                    MyProductType = String.Empty Then

                    ' If either value is still empty after the requests, this falls back the same
                    ' way Initialize does: stored database values inside the grace period,
                    ' otherwise free/trial.
                    If SerialKeyHelpers.WasLicenseUpdatedWithinGracePeriod(objHost) Then
                        MyProductType = SerialKeyHelpers.GetTwProductTypeFromDb(objHost)
                        MyProductSubscriptionStatus = SerialKeyHelpers.GetTwSubscriptionStatusFromDb(objHost)
                    Else
                        MyProductType = "free"
                        MyProductSubscriptionStatus = "trial"
                    End If
                End If
            Else
                ' MyKEy is empty: There has never been a serial number
                ' registered, and we have nothing locally stored.
                TWPromptForLicense = True
                ' With no key, the type is set to "virgin" and the prompt flag is raised, while
                ' the subscription status is left as it was.
                MyProductType = "virgin"
            End If
            ' Evaluated on both the key and no-key paths, as long as nothing earlier threw.
            TWNeedsUpdate = SerialKeyHelpers.TWNeedsUpdate()
            LogEvent("TWNeedsUpdate: " & TWNeedsUpdate.ToString())
        Catch ex As Exception
            objHost.LogMessage("Plugin" & PluginName & " v" & CStr(2) & " commited an error in " & ex.TargetSite.Name & " " & ex.Message)
            ' On any exception both values are cleared rather than left partly updated.
            MyProductType = String.Empty
            MyProductSubscriptionStatus = String.Empty
        End Try
    End Function

    Public Sub Decommision() Implements ITabs.Decommision
        objHost = Nothing
    End Sub

    Public ReadOnly Property Name As String Implements ITabs.Name
        Get
            ' Combines the plugin label with the fixed config version 2, the same number the error
            ' messages print.
            Name = PluginName & " Config Version: " & CStr(2)
        End Get
    End Property

    ''' <summary>
    ''' On failure it logs through the host and returns Nothing, so the host shows no configuration
    ''' tab.
    ''' </summary>
    Public Function ConfigInit() As TabPage Implements ITabs.ConfigInit
        Try
            Dim newTab As New TabPage("Third Wall")
            Dim forControlScreen As New ucIntegrationScreen(objHost)
            newTab.Controls.Add(forControlScreen)
            forControlScreen.Dock = DockStyle.Fill
            forControlScreen.BringToFront()
            forControlScreen.Text = "Third Wall"
            newTab.Tag = My.Resources.TWlogo
            AddHandler newTab.ParentChanged, AddressOf OnTabLoad
            Return newTab
        Catch ex As Exception
            objHost.LogMessage("Plugin" & PluginName & " v" & CStr(2) & " commited an error in " & ex.TargetSite.Name & " " & ex.Message)
            Return Nothing
        End Try

    End Function
    Public Sub ConfigClose() Implements ITabs.ConfigClose

    End Sub

    Public Function ClientInit(ByVal ID As Integer) As TabPage Implements ITabs.ClientInit
        Try
            ' Changes ID to 0 for all but gold licenses
            If MyProductType <> "gold" Then ID = 0
            If ID > 0 Then
                Dim newTab As New TabPage("Third Wall")
                Dim forControlScreen As New ucClientScreen(ID, objHost)
                newTab.Controls.Add(forControlScreen)
                forControlScreen.Dock = DockStyle.Fill
                forControlScreen.BringToFront()
                forControlScreen.Text = "Third Wall"
                newTab.Tag = My.Resources.TWlogo
                AddHandler newTab.ParentChanged, AddressOf OnTabLoad
                Return newTab
            End If
        Catch ex As Exception
            objHost.LogMessage("Plugin" & PluginName & " v" & CStr(2) & " commited an error in " & ex.TargetSite.Name & " " & ex.Message)

        End Try
        Return Nothing
    End Function
    Public Sub ClientClose(ByVal ID As Integer) Implements ITabs.ClientClose
        ' Since locations can be moved to different clients, the location
        ' configurations are updated here so client changes are caught.

        If MadeChange Then
            Dim tmpClass As New ucClientScreen(ID, objHost)
            Try
                tmpClass.UpdateLocationConfigs()
            Catch ex As Exception
                objHost.LogMessage("Plugin" & PluginName & " v" & CStr(2) & " commited an error in " & ex.TargetSite.Name & " " & ex.Message)
            Finally
                tmpClass.Dispose()
            End Try
        End If
    End Sub
    Public Function LocationInit(ByVal ID As Integer) As TabPage Implements ITabs.LocationInit
        Try
            ' IDs 0 and 1 get no location tab; every other ID, negative ones included, gets one
            ' regardless of product type.
            If (ID = 0 Or ID = 1) Then Return Nothing

            Dim newTab As New TabPage("ThirdWall")
            Dim forControlScreen As New ucLocationScreen(objHost, ID)
            newTab.Controls.Add(forControlScreen)
            forControlScreen.Dock = DockStyle.Fill
            forControlScreen.BringToFront()
            forControlScreen.Text = "Third Wall"

            newTab.Tag = My.Resources.TWlogo
            AddHandler newTab.ParentChanged, AddressOf OnTabLoad
            Return newTab
        Catch ex As Exception
            objHost.LogMessage("Plugin" & PluginName & " v" & CStr(2) & " commited an Error In " & ex.TargetSite.Name & " " & ex.Message)
            Return Nothing
        End Try
    End Function
    Public Sub LocationClose(ByVal ID As Integer) Implements ITabs.LocationClose

    End Sub
    Public Function ComputerInit(ByVal ID As Integer) As TabPage Implements ITabs.ComputerInit
        Try
            ' Unlike client tabs, computer tabs are built for any ID and any product type.
            Dim newTab As New TabPage("Third Wall")
            Dim forControlScreen As New ucComputerScreen(objHost, ID)
            newTab.Controls.Add(forControlScreen)
            forControlScreen.Dock = DockStyle.Fill
            forControlScreen.BringToFront()
            forControlScreen.Text = "Third Wall"

            newTab.Tag = My.Resources.TWlogo
            AddHandler newTab.ParentChanged, AddressOf OnTabLoad
            Return newTab
        Catch ex As Exception
            objHost.LogMessage("Plugin" & PluginName & " v" & CStr(2) & " commited an Error In " & ex.TargetSite.Name & " " & ex.Message)
            Return Nothing
        End Try
    End Function
    Public Sub ComputerClose(ByVal ID As Integer) Implements ITabs.ComputerClose

    End Sub
    ''' <summary>
    ''' Device, group, ticket, search, alert and monitor views get no tab: each of these Init
    ''' methods returns Nothing and its matching Close does nothing.
    ''' </summary>
    Public Function DeviceInit(ByVal ID As Integer) As TabPage Implements ITabs.DeviceInit
        'Not implemented
        Return Nothing
    End Function
    Public Sub DeviceClose(ByVal ID As Integer) Implements ITabs.DeviceClose
        'Not to be Implemented

    End Sub
    Public Function GroupInit(ByVal ID As Integer) As TabPage Implements ITabs.GroupInit
        'Not implemented
        Return Nothing
    End Function
    Public Sub GroupClose(ByVal ID As Integer) Implements ITabs.GroupClose
        'Not to be Implemented

    End Sub
    Public Function TicketInit(ByVal ID As Integer) As TabPage Implements ITabs.TicketInit
        'Not implemented
        Return Nothing
    End Function
    Public Sub TicketClose(ByVal ID As Integer) Implements ITabs.TicketClose
        'Not to be Implemented
    End Sub

    Public Function SearchInit() As TabPage Implements ITabs.SearchInit
        'Not implemented
        Return Nothing
    End Function
    Public Sub SearchClose() Implements ITabs.SearchClose

    End Sub
    Public Function AlertsInit() As TabPage Implements ITabs.AlertsInit
        'Not Implemented
        Return Nothing
    End Function
    Public Sub AlertsClose() Implements ITabs.AlertsClose
        'Not to be Implemented
    End Sub

    Public Function MonitorsInit() As TabPage Implements ITabs.MonitorsInit
        Return Nothing
    End Function
    Public Sub MonitorsClose() Implements ITabs.MonitorsClose

    End Sub
    ''' <summary>
    ''' Handles ParentChanged for every page this class creates. It appends the page's Tag image to
    ''' the parent TabControl's ImageList, creating the list if needed, and points ImageIndex at the
    ''' new last entry. For example, a list holding 3 images grows to 4 and the index becomes 3.
    ''' </summary>
    Private Sub OnTabLoad(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim currentTab = CType(sender, TabPage)

            If currentTab.Tag Is Nothing Then Exit Sub
            ' When a page is removed, Parent is Nothing, and the resulting failure is swallowed by
            ' the empty Catch below.
            Dim parentTabControl = CType(currentTab.Parent, TabControl)

            If TypeOf currentTab.Tag Is Boolean Then
                Dim disabled = CBool(currentTab.Tag)
            ElseIf TypeOf currentTab.Tag Is Image OrElse TypeOf currentTab.Tag Is Bitmap Then
                'Cast the Tag to an image and add it to a new ImageList to be associated with the TabControl
                If parentTabControl.ImageList Is Nothing Then parentTabControl.ImageList = New ImageList
                parentTabControl.ImageList.Images.Add(CType(currentTab.Tag, Image))

                'Once an Image has been added to the ImageList, the index of the Image is assigned to the ImageIndex.
                currentTab.ImageIndex = parentTabControl.ImageList.Images.Count - 1
            End If
        Catch
            'It doesn't matter we couldn't set the image or disabled state.
        End Try
    End Sub
End Class

' Builds the location settings screen and drives its navigation. On load it reads the console
' user's role classes from the database and works out the product type and subscription status,
' refetching them when they are missing. It then locks or reduces controls to match, and selects
' the overview section. Ten left-hand buttons choose which of ten panels is visible, and the
' shared field hotButton records the selected button so hover and click shading stay consistent.
' Every handler catches its own exceptions, logs them and reports them through
' SerialKeyHelpers.PhoneErrorHome, so a failure never escapes to the host.
Imports A = LabTech.Tools.AdvancedFunctions
Imports C = LabTech.Tools.ComputerFunctions
Imports I = LabTech.Interfaces
Imports LabTech.Interfaces
Imports LabTech.Tools
Imports ComputerPolicyControl
Imports System.Net.Http
Imports System.Net.Http.Headers

Partial Public Class ucLocationScreen
    Inherits System.Windows.Forms.UserControl


    Public Sub Form1_OnLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            If writeErrorLogs Then Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " STARTING")
            ' With no site key, FIPS mode is detected on this machine; any non-empty site key
            ' forces FIPS mode on.
            If String.IsNullOrEmpty(_SiteKeyI) Then
                UsingFips = FipsEnabled()
            Else
                UsingFips = True
            End If
            Logevent("Begin Location Load")
            ProfileChooserEnableSwitch(False)

            Dim FixedProfitSize As Boolean = False

            PanelLocalUserAccount.AutoScroll = True
            ' The minimum scroll size is set to the panel's preferred size, so scroll bars appear
            ' whenever the panel is shown smaller than its content.
            PanelLocalUserAccount.AutoScrollMinSize = PanelLocalUserAccount.GetPreferredSize(New Size(1, 1))

            ' Location data is refreshed before MyBaseLoaded is set, so anything that checks that
            ' flag sees it only after the data is in place.
            RefreshAllLocationData()
            MyBaseLoaded = True
            consoleUser = objHost.GetUser(0).Name.ToString

            If consoleUser IsNot Nothing Then
                ' Backslashes and single quotes are doubled so the user name can sit inside the
                ' quoted SQL literals below; for example, DOMAIN\o'neil becomes DOMAIN\\o''neil.
                Dim safeUser As String = consoleUser.Replace("\", "\\").Replace("'", "''")
                ' FIND_IN_SET looks for the named class's ClassID in the user's comma-separated
                ' clientid list, so the query returns the name only when the user belongs to that
                ' class.
                Dim SQLCheckAdmin1 As String = "SELECT NAME FROM users WHERE NAME = '" & safeUser & "' AND FIND_IN_SET((SELECT ClassID FROM userclasses WHERE NAME = 'Third Wall Admin'), clientid) > 0;"
                Dim TWLoggedOn As String = objHost.GetSQL(String.Format(SQLCheckAdmin1))
                Dim SQLCheckAdmin2 As String = "SELECT NAME FROM users WHERE NAME = '" & safeUser & "' AND FIND_IN_SET((SELECT ClassID FROM userclasses WHERE NAME = 'Super Admin'), clientid) > 0;"
                Dim SALoggedOn As String = objHost.GetSQL(String.Format(SQLCheckAdmin2))
                Dim SQLCheckAdmin3 As String = "Select NAME FROM users WHERE NAME = '" & safeUser & "' AND FIND_IN_SET((SELECT ClassID FROM userclasses WHERE NAME = 'Third Wall Restricted'), clientid) > 0;"
                Dim TWRLoggedOn As String = objHost.GetSQL(String.Format(SQLCheckAdmin3))

                ' Each flag is set only when a query returned exactly the console user's name; the
                ' flags are never cleared here, so a repeated load cannot lower them.
                If TWLoggedOn = consoleUser Then
                    IsRunningAsBriteRenAdmin = True
                End If

                If SALoggedOn = consoleUser Then
                    IsRunningAsSuperAdmin = True
                End If

                If TWRLoggedOn = consoleUser Then
                    BriteRenRestricted = True
                End If
            End If

            Logevent("IsRunningAsBriteRenAdmin: " & IsRunningAsBriteRenAdmin.ToString)
            Logevent("IsRunningTWRestricted: " & BriteRenRestricted.ToString)
            ' Restricted users get a read-only screen, but only policy controls that are direct
            ' children of the form's top-level panels are disabled; controls nested deeper are not
            ' reached by this loop.
            If BriteRenRestricted = True Then
                For Each ctrl As Control In Me.Controls
                    If TypeOf ctrl Is Panel Then

                        For Each cntrl As Control In ctrl.Controls
                            If TypeOf cntrl Is BriteRen.Policy.Toggle.Control.PolicyControl Then
                                cntrl.Enabled = False
                            End If
                        Next
                    End If
                Next
                btnSave.Enabled = False
                Logevent("TW Controls disabled")
            End If

            Logevent("Checking For Update")
            ' License data is refetched only when either value is empty; if both are already
            ' known, the cached values are used unchanged.
            If MyProductSubscriptionStatus = String.Empty OrElse MyProductType = String.Empty Then
                If MyProductSubscriptionStatus = String.Empty Then Logevent("Location Screen load found empty MyProductSubscriptionStatus")
                If MyProductType = String.Empty Then Logevent("Location Screen load found empty MyProductType")
                ' Inside the grace period the stored type and status are reloaded from the
                ' database, and a stored key is re-checked against the licensing service.
                If SerialKeyHelpers.WasLicenseUpdatedWithinGracePeriod(objHost) Then
                    MyProductType = SerialKeyHelpers.GetTwProductTypeFromDb(objHost)
                    MyProductSubscriptionStatus = SerialKeyHelpers.GetTwSubscriptionStatusFromDb(objHost)
                    Dim KeyToCheck As String = SerialKeyHelpers.GetTwLicenseKeyFromDb(objHost)
                    If Not String.IsNullOrEmpty(KeyToCheck) Then
                        Dim tempMyProductType As String = SerialKeyHelpers.RequestProductType(objHost, KeyToCheck)
                        Logevent("tempMyProductType: " & tempMyProductType.ToString())
                        Dim isLicenseValid As String = SerialKeyHelpers.RequestAuthorizationToInstall(objHost, KeyToCheck, False)
                        ' The fresh type and license state are saved whatever they are, but the
                        ' in-memory type is replaced only when the service reports gold.
                        SerialKeyHelpers.SaveTwProductType(objHost, tempMyProductType)
                        SerialKeyHelpers.SaveTwLicenseState(objHost, isLicenseValid)
                        If tempMyProductType.ToLower() = "gold" Then MyProductType = tempMyProductType
                        SerialKeyHelpers.UpdateMyLicense(objHost)
                    End If
                Else
                    ' Outside the grace period, missing license data falls back to a free trial.
                    MyProductType = "free"
                    MyProductSubscriptionStatus = "trial"
                End If
            Else
                Logevent("Location Loader found type and status")
            End If

            Logevent("Process License Checks")
            ''''| TOP CONTROL SWITCH | NOT SUBSCRIPTION STATUS |''''
            Logevent("Product Type: " & MyProductType.ToString)
            ' The type is compared in lowercase, so "Gold" and "gold" take the same branch; any
            ' type not listed falls to the full-product default.
            Select Case LCase(MyProductType)
                Case "virgin"
                    ' A virgin install gets the licensing popout once per session; the load then
                    ' reruns so a newly entered key takes effect. If the type is still virgin on
                    ' that rerun, OncePromptedForLicense sends it to the lockdown branch instead.
                    If OncePromptedForLicense = False Then
                        OncePromptedForLicense = True
                        Dim NewPrompt = New LocationLicensingPopout(objHost, Me) With {.StartPosition = FormStartPosition.CenterParent}
                        NewPrompt.ShowDialog()
                        Form1_OnLoad(sender, e)
                    Else
                        btnSave.Enabled = False
                        ComboBox1.Enabled = False
                        btnSaveProfile.Enabled = False
                        TWProductSubType = "TWFree"
                        FixedProfitSize = True
                        btnBuyNow.Visible = True
                        Button9.Enabled = False
                        Button10.Enabled = False
                    End If
                Case "gold"
                    If MyProductType <> "gold" Then Form1_OnLoad(sender, e)
                    ' The type is stored in lowercase so later exact comparisons against "gold"
                    ' match.
                    MyProductType = "gold"
                Case "logon"
                    TWProductSubType = "TWLogging"
                    FixedProfitSize = True
                Case "malmon"
                    TWProductSubType = "TWRansom"
                    FixedProfitSize = True
                Case "logonmalmon"
                    TWProductSubType = "TWLogAndRansom"
                    FixedProfitSize = True
                Case "free"
                    TWProductSubType = "TWFree"
                    FixedProfitSize = True
                    ShowUpgradeButton = False
                Case Else
                    'License types not listed above are treated as full.
                    TWProductSubType = "full"
            End Select

            '''''| DISABLE EDITING / TRIAL EXPIRED |'''''
            Logevent("Subscription status: " & MyProductSubscriptionStatus)
            ' "full" and "remove" leave the controls as they are; the other statuses add buy,
            ' suspended or revoked states on top of what the product type set.
            Select Case LCase(MyProductSubscriptionStatus)
                Case "full"
                Case "trial"
                    ' During a trial the buy button is shown for every product except the free
                    ' one.
                    If MyProductType <> "free" Then btnBuyNow.Visible = True
                    ShowUpgradeButton = False
                Case "suspended"
                    LicenseSuspended = True
                    btnBuyNow.Visible = True
                    btnSave.Image = My.Resources.suspended
                    ComboBox1.Enabled = False
                    btnSaveProfile.Enabled = False
                ' A revoked license is pushed down to the free tier whatever the product type was,
                ' and its editing controls are disabled.
                Case "revoked"
                    LicenseRevoked = True
                    btnSave.Image = My.Resources.revoked
                    ComboBox1.Enabled = False
                    btnSaveProfile.Enabled = False
                    TWProductSubType = "TWFree"
                    FixedProfitSize = True
                    btnBuyNow.Visible = True
                    Button9.Enabled = False
                    Button10.Enabled = False
                Case "remove"

                Case Else
                    'This only triggers when we cant return a subscription status
                    Dim tempServiceKey As String = Nothing
                    If SerialKeyHelpers.WasLicenseUpdatedWithinGracePeriod(objHost) Then tempServiceKey = SerialKeyHelpers.GetTwLicenseKeyFromDb(objHost)
                    ' In Visual Basic, comparing a string to Nothing with = is also true for an
                    ' empty string, so a blank stored key counts as no key and drops the screen to
                    ' the free tier.
                    If tempServiceKey = Nothing Then
                        TWProductSubType = "TWFree"
                        FixedProfitSize = True
                    End If
            End Select

            ' The reduced-product display is applied only when a type or status branch set
            ' FixedProfitSize.
            If FixedProfitSize = True Then SetSubProductDisplay()

            If ShowUpgradeButton = True Then
                PbUpgrade.Visible = True
            End If
            ' The update button's visibility follows TWNeedsUpdate on every load, so it can be
            ' hidden again as well as shown.
            btnUpdate.Visible = TWNeedsUpdate

            Logevent("Setting Dialog Properties")
            ' These settings configure the file dialog used to import Windows Firewall rulesets
            ' with the .wfw extension.
            OpenFileDialog31.DefaultExt = "wfw"
            OpenFileDialog31.Filter = "Windows Firewall Ruleset (*.wfw)|*.wfw|All files (*.*)|*.*"
            OpenFileDialog31.ReadOnlyChecked = True
            OpenFileDialog31.Title = "Import Windows Firewall Configuration"

            Logevent("Setting Profile Button Properties")
            '|Location Profile System| Begin Code
            WriteTwActionLog($"Location screen loaded.", False) 'Start LOG ENTRY FOR VIEWLOG
            btnSave.FlatAppearance.MouseOverBackColor = Color.Transparent
            btnSaveProfile.FlatAppearance.MouseOverBackColor = Color.Transparent
            btnApplyProfile.FlatAppearance.MouseOverBackColor = Color.Transparent
            btnDeleteProfile.FlatAppearance.MouseOverBackColor = Color.Transparent
            btnClearProfile.FlatAppearance.MouseOverBackColor = Color.Transparent
            btnSave.FlatAppearance.MouseDownBackColor = Color.Transparent
            btnSaveProfile.FlatAppearance.MouseDownBackColor = Color.Transparent
            btnApplyProfile.FlatAppearance.MouseDownBackColor = Color.Transparent
            btnDeleteProfile.FlatAppearance.MouseDownBackColor = Color.Transparent
            btnClearProfile.FlatAppearance.MouseDownBackColor = Color.Transparent
            ' Simulating a click on Button1 selects the overview panel and stores its hash in
            ' hotButton, giving the hover and click handlers a starting selection.
            PanelMouseClick(Button1, Nothing)
            '|Location Profile System| End Code
            Logevent("End of Location Load")
        Catch ex As Exception
            ' The same log-and-report pattern appears in every handler here; the exception is
            ' swallowed after PhoneErrorHome is called, so the host keeps running.
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString() & "- " & ex.Message)
            Dim ThrowError As New SerialKeyHelpers()
            ThrowError.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the control is disposed: it writes the closing entry to the action log, then
    ''' disposes the web browser and each child control.
    ''' </summary>
    Public Sub On_Close(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            WriteTwActionLog($"Location screen closed.", False) 'End LOG ENTRY FOR VIEWLOG
            WebBrowser1.Dispose()
            For Each ctrl As Control In Me.Controls
                ctrl.Dispose()
            Next
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString() & "- " & ex.Message)
            Dim ThrowError As New SerialKeyHelpers()
            ThrowError.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try

    End Sub

    Public Sub PositionSaveButton_OnScroll(sender As Object, e As EventArgs) Handles PanelApplicationSecurity.Scroll, PanelApplicationSecurity.MouseWheel, _
        PanelOSSecurity.Scroll, PanelOSSecurity.MouseWheel, Me.Resize

        Try
            ' These controls are placed at fixed offsets from the control's edges; for example,
            ' with Left 0 and Width 1000, Right is 1000 and the save button's X becomes 537. The
            ' handler runs on resize and on scrolling of two panels, so the controls keep these
            ' positions.
            btnSave.Location = New Point(Me.Right - 463, Me.Bottom - 65)
            PicHelp.Location = New Point(Me.Left + 15, Me.Bottom - 45)
            picLicenseKey.Location = New Point(Me.Left + 55, Me.Bottom - 45)
            picLocationUndo.Location = New Point(Me.Left + 95, Me.Bottom - 41)
            PicTWText.Location = New Point(Me.Left + 125, Me.Bottom - 50)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString() & "- " & ex.Message)
            Dim ThrowError As New SerialKeyHelpers()
            ThrowError.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub LeftPanelMouseEnter(sender As Object, e As EventArgs) Handles Button8.MouseEnter, Button7.MouseEnter, Button6.MouseEnter, Button5.MouseEnter, Button4.MouseEnter, Button3.MouseEnter, Button2.MouseEnter, Button1.MouseEnter, Button9.MouseEnter, Button10.MouseEnter
        Try
            ' hotButton holds the hash code of the selected button. A hovered selected button
            ' turns a darker green. Buttons that open a panel turn light gray. Buttons that would
            ' show the upgrade advert turn dark gray.
            If sender.GetHashCode = hotButton Then
                CType(sender, Button).BackColor = Color.FromArgb(180, 222, 180)
            ElseIf TWProductSubType Is Nothing OrElse sender.name = "Button1" OrElse sender.name = "Button9" OrElse sender.name = "Button10" Then
                CType(sender, Button).BackColor = Color.FromArgb(200, 200, 200)
            Else
                CType(sender, Button).BackColor = Color.FromArgb(50, 50, 50)
            End If
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString() & "- " & ex.Message)
            Dim ThrowError As New SerialKeyHelpers()
            ThrowError.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub LeftPanelMouseLeave(sender As Object, e As EventArgs) Handles Button8.MouseLeave, Button7.MouseLeave, Button6.MouseLeave, Button5.MouseLeave, Button4.MouseLeave, Button3.MouseLeave, Button2.MouseLeave, Button1.MouseLeave, Button9.MouseLeave, Button10.MouseLeave
        Try
            ' On leaving, the selected button returns to its pale green, and every other button
            ' returns to the default 238 gray that PanelMouseClick also uses.
            If sender.GetHashCode = hotButton Then
                CType(sender, Button).BackColor = Color.FromArgb(200, 238, 200)
            Else
                CType(sender, Button).BackColor = Color.FromArgb(238, 238, 238)
            End If
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString() & "- " & ex.Message)
            Dim ThrowError As New SerialKeyHelpers()
            ThrowError.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub PanelMouseClick(sender As Object, e As EventArgs) Handles Button8.MouseClick, Button7.MouseClick, Button6.MouseClick, Button5.MouseClick, Button4.MouseClick, Button3.MouseClick, Button2.MouseClick, Button1.MouseClick, Button9.MouseClick, Button10.MouseClick
        Try
            ' hotButton is 0 only before the first click, so the reset to default gray is skipped
            ' until a selection exists.
            If hotButton <> 0 Then
                Button1.BackColor = Color.FromArgb(238, 238, 238)
                Button2.BackColor = Color.FromArgb(238, 238, 238)
                Button3.BackColor = Color.FromArgb(238, 238, 238)
                Button4.BackColor = Color.FromArgb(238, 238, 238)
                Button5.BackColor = Color.FromArgb(238, 238, 238)
                Button6.BackColor = Color.FromArgb(238, 238, 238)
                Button7.BackColor = Color.FromArgb(238, 238, 238)
                Button8.BackColor = Color.FromArgb(238, 238, 238)
                Button9.BackColor = Color.FromArgb(238, 238, 238)
                Button10.BackColor = Color.FromArgb(238, 238, 238)
            End If
            ' The clicked button is highlighted before access is checked, so a button that shows
            ' the upgrade advert is also briefly green until the mouse leaves it.
            CType(sender, Button).BackColor = Color.FromArgb(180, 222, 180)
            If TWProductSubType Is Nothing OrElse (sender.name = "Button1" OrElse sender.name = "Button9" OrElse sender.name = "Button10") Then
                ' Each button's Tag must hold its own name, for example "Button4", because
                ' showPanel matches on that text; the button becomes the new selection only when
                ' its panel is actually shown.
                showPanel(CType(sender, Button).Tag.ToString)
                hotButton = sender.GetHashCode
            Else
                ' For buttons that show the advert, the selection is left unchanged, and the green
                ' highlight is put back on the button whose panel is still visible; Button9 and
                ' Button10 are both lit when the free products panel is showing.
                ShowUpdateAdvert()
                If PanelSecurityOverview.Visible = True Then
                    Button1.BackColor = Color.FromArgb(180, 222, 180)
                End If
                If PanelFreeProducts.Visible = True Then
                    Button9.BackColor = Color.FromArgb(180, 222, 180)
                    Button10.BackColor = Color.FromArgb(180, 222, 180)
                End If
            End If
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString() & "- " & ex.Message)
            Dim ThrowError As New SerialKeyHelpers()
            ThrowError.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Shows the one panel whose button name matches currentPB and moves the shared save button
    ''' into that panel, so it appears on whichever page is visible. A value that matches no button
    ''' leaves the panels unchanged, but the save button is still brought to the front and shown.
    ''' </summary>
    Public Sub showPanel(currentPB As Object)
        Try
            If currentPB.ToString = "Button1" Then
                hideAllPanels()
                PanelSecurityOverview.Visible = True
                ' Adding btnSave to a panel's Controls removes it from its previous parent, so
                ' only one panel holds the save button at a time.
                PanelSecurityOverview.Controls.Add(btnSave)
            End If
            If currentPB.ToString = "Button2" Then
                hideAllPanels()
                PanelLocalAdminAcctMgmt.Visible = True
                PanelLocalAdminAcctMgmt.Controls.Add(btnSave)
            End If
            If currentPB.ToString = "Button3" Then
                hideAllPanels()
                PanelLocalUserAccount.Visible = True
                PanelLocalUserAccount.Controls.Add(btnSave)
            End If
            If currentPB.ToString = "Button4" Then
                hideAllPanels()
                PanelOSSecurity.Visible = True
                PanelOSSecurity.Controls.Add(btnSave)
            End If
            If currentPB.ToString = "Button5" Then
                hideAllPanels()
                PanelDataSecurity.Visible = True
                PanelDataSecurity.Controls.Add(btnSave)
            End If
            If currentPB.ToString = "Button6" Then
                hideAllPanels()
                PanelApplicationSecurity.Visible = True
                PanelApplicationSecurity.Controls.Add(btnSave)
            End If
            If currentPB.ToString = "Button7" Then
                hideAllPanels()
                PanelProtocolSecurity.Visible = True
                PanelProtocolSecurity.Controls.Add(btnSave)
            End If
            If currentPB.ToString = "Button8" Then
                hideAllPanels()
                PanelMonitoringAndLogging.Visible = True
                PanelMonitoringAndLogging.Controls.Add(btnSave)
            End If
            If currentPB.ToString = "Button9" Then
                hideAllPanels()
                PanelFreeProducts.Visible = True
                PanelFreeProducts.Controls.Add(btnSave)
            End If
            If currentPB.ToString = "Button10" Then
                hideAllPanels()
                PanelExtraProducts.Visible = True
                PanelExtraProducts.Controls.Add(btnSave)
            End If
            ' Bringing the save button to the front keeps it above the panel's own controls after
            ' it is moved.
            btnSave.BringToFront()
            btnSave.Visible = True
            btnSave.Show()
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString() & "- " & ex.Message)
            Dim ThrowError As New SerialKeyHelpers()
            ThrowError.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
            ' After an error every panel is hidden, so two panels cannot be left showing at once.
            hideAllPanels()
        End Try
    End Sub
    ''' <summary>
    ''' Hides all ten panels before showPanel makes one visible; the save button's parent is left
    ''' for showPanel to change.
    ''' </summary>
    Private Sub hideAllPanels()
        Try
            PanelLocalAdminAcctMgmt.Visible = False
            PanelSecurityOverview.Visible = False
            PanelLocalUserAccount.Visible = False
            PanelOSSecurity.Visible = False
            PanelDataSecurity.Visible = False
            PanelApplicationSecurity.Visible = False
            PanelProtocolSecurity.Visible = False
            PanelMonitoringAndLogging.Visible = False
            PanelFreeProducts.Visible = False
            PanelExtraProducts.Visible = False
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString() & "- " & ex.Message)
            Dim ThrowError As New SerialKeyHelpers()
            ThrowError.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString, ex.Message.ToString)
        End Try
    End Sub

End Class

' Handlers on the location screen link policy toggle controls to the option widgets that refine
' them, and keep each toggle's associatedText1 in step with those widgets. When a toggle's
' CurrentPolicyState event fires, its handler seeds associatedText1 from pending on-screen text or
' from the stored PolicyExtraData1, then sets radio buttons or checkboxes to match. The widgets'
' own change handlers then write associatedText1 back and call SetSaveButtonCondition1, so setting
' a widget's Checked from a toggle handler also triggers these write-backs. Some toggles ask for
' confirmation before turning on, and the optical and USB toggles lock out their counterparts.
' Every handler catches its own exceptions, logs them and reports them through
' SerialKeyHelpers.PhoneErrorHome, so the screen keeps running.
Imports System.IO
Imports BriteRen.Policy.Toggle.Control

Partial Public Class ucLocationScreen
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Maps the MSI radio pair to associatedText1 of PolicyControl10. Both buttons' CheckedChanged
    ''' events route here, so switching from one button to the other runs this twice. Each run
    ''' writes the text for whichever button is checked at that moment, and if neither is checked
    ''' the text is left as it was.
    ''' </summary>
    Sub OnChange_MSIRestrictionType(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton10a.CheckedChanged, RadioButton10b.CheckedChanged
        Try
            If RadioButton10a.Checked Then
                PolicyControl10.associatedText1 = "MSI"
            End If
            If RadioButton10b.Checked Then
                PolicyControl10.associatedText1 = "unmanaged MSI"
            End If
            ' Each widget handler in this class ends with this call once associatedText1 holds the
            ' new value.
            SetSaveButtonCondition1()

        Catch ex As Exception
            ' The log line holds the method signature, the base exception and its message, and the
            ' report is tagged "ucLocationScreen." plus the method. The exception is swallowed, so
            ' steps after the throw point are skipped and the handler returns normally; the same
            ' pattern closes every method below.
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim serialKeyHandler As New SerialKeyHelpers()
            serialKeyHandler.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Seeds the server-firewall text and CheckBox11 when PolicyControl11 is switched. "." marks
    ''' enabled with no configuration file, "1" is treated the same way, and any other value is a
    ''' file name shown as " using configuration: &lt;name&gt;". For example, PolicyExtraData1 =
    ''' "srv.cfg" with no pending text gives " using configuration: srv.cfg" and ticks CheckBox11.
    ''' </summary>
    Private Sub OnSwitch_PolicyEnableSvrFirewall(ByVal sender As Object, ByVal e As EventArgs) Handles PolicyControl11.CurrentPolicyState
        Try
            ' sender is late-bound, so .checked is looked up at run time on the toggle control
            ' that raised the event.
            If sender.checked Then         'This should be enabled.
                ' Nothing here means there is no pending on-screen value, so the stored
                ' PolicyExtraData1 decides the state.
                If PolicyControl11.associatedText1 Is Nothing Then         'Is there an override to the policy that was in place already?
                    If PolicyControl11.PolicyExtraData1 Is Nothing Then
                        PolicyControl11.associatedText1 = "." 'Ok so there isn't.
                        ' If the box was ticked, unticking it raises
                        ' OnChange_EnableSvrFirewallConfig, which writes "." again and calls
                        ' SetSaveButtonCondition1.
                        CheckBox11.Checked = False
                    Else
                        If PolicyControl11.PolicyExtraData1 = "1" Or PolicyControl11.PolicyExtraData1 = "." Then 'what if enabled, but "1" ie the default is still in the data base?  We need to remove that mess up otherwise everything afterwards is screwed up.
                            PolicyControl11.associatedText1 = "." 'Ok so there isn't.
                            CheckBox11.Checked = False
                        Else
                            PolicyControl11.associatedText1 = " using configuration: " + PolicyControl11.PolicyExtraData1.ToString()
                            ' If the box was unticked, ticking it here raises
                            ' OnChange_EnableSvrFirewallConfig, which opens the file dialog.
                            CheckBox11.Checked = True
                        End If
                    End If
                Else 'Overwrite the policy that was in place already
                    ' A pending "1" or "." both mean no file. Both end as ".", and so does the
                    ' stored value when it is "1".
                    If PolicyControl11.associatedText1 = "1" Or PolicyControl11.associatedText1 = "." Then
                        If PolicyControl11.PolicyExtraData1 = "1" Then 'don't save it with index 1 as that's the enabled one selected
                            PolicyControl11.PolicyExtraData1 = "."
                        End If
                        PolicyControl11.associatedText1 = "." 'Ok so there isn't.
                        CheckBox11.Checked = False

                    Else
                        ' Any other pending value is replaced by text built from the stored
                        ' PolicyExtraData1 rather than from the pending text, and
                        ' PolicySaveClicked is set.
                        PolicyControl11.associatedText1 = " using configuration: " + PolicyControl11.PolicyExtraData1.ToString()
                        CheckBox11.Checked = True
                        PolicyControl11.PolicySaveClicked = True
                    End If
                End If
            Else
                ' Switching off clears the pending text, so the next switch-on reseeds from
                ' PolicyExtraData1.
                PolicyControl11.associatedText1 = Nothing
            End If
            ' CheckBox11 is shown only while the toggle is on; its checked state is kept while it
            ' is hidden.
            CheckBox11.Visible = sender.checked
        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim serialKeyHandler As New SerialKeyHelpers()
            serialKeyHandler.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Runs when CheckBox11 changes, whether the user or the toggle handler above changes it.
    ''' Ticking opens OpenFileDialog31, and any result other than Cancel accepts the chosen file.
    ''' associatedText1 then shows only the file name, while FirewallCfgFileServer keeps the full
    ''' path. For example, choosing cfg\srv.xml gives " using configuration: srv.xml".
    ''' </summary>
    Public Sub OnChange_EnableSvrFirewallConfig(sender As System.Object, e As System.EventArgs) Handles CheckBox11.CheckedChanged
        Try
            If CheckBox11.Checked Then
                If OpenFileDialog31.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
                    PolicyControl11.associatedText1 = " using configuration: " + Path.GetFileName(OpenFileDialog31.FileName)
                    ' This tests the dialog's CheckPathExists option, not the chosen file, so the
                    ' full path is stored only when that option is set.
                    If OpenFileDialog31.CheckPathExists Then
                        FirewallCfgFileServer = OpenFileDialog31.FileName
                    End If
                Else
                    ' Cancel reverts to the no-file marker and unticks the box. The untick
                    ' re-enters this handler through its Else branch before FirewallCfgFileServer
                    ' is cleared.
                    PolicyControl11.associatedText1 = "."
                    CheckBox11.Checked = False
                    FirewallCfgFileServer = Nothing
                End If
            Else
                ' Unticking sets the no-file marker but leaves FirewallCfgFileServer as it was.
                PolicyControl11.associatedText1 = "."
            End If

            SetSaveButtonCondition1()

        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim serialKeyHandler As New SerialKeyHelpers()
            serialKeyHandler.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Confirmation gate for PolicyControl13. The prompt appears only when the toggle turns on
    ''' while its stored state is off, so a policy that is already saved as on is not asked about
    ''' again. Any answer other than Yes sets ClickMe to False and repaints the control.
    ''' </summary>
    Public Sub OnSwitch_PolicyDisableKeylogger(ByVal sender As Object, ByVal e As System.EventArgs) Handles PolicyControl13.CurrentPolicyState
        Try
            If sender.checked AndAlso PolicyControl13.PolicyStateOnDB = False Then
                If MessageBox.Show("This policy will not allow computers at this location to use Microsoft Cloud Services.  This includes InTune and Azure services.  Would you like to continue?", "BriteRen Notification", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then
                    PolicyControl13.ClickMe = False
                    PolicyControl13.Refresh()
                End If
            End If
        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim serialKeyHandler As New SerialKeyHelpers()
            serialKeyHandler.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' SmartScreen toggle with two texts: "warned" (RadioButton14a) and "required to get admin
    ''' approval" (RadioButton14b). A stored "1" or no stored value picks warned; any other stored
    ''' value picks admin approval. Setting a radio raises OnChange_SmartScreenSetting, which writes
    ''' the same text and calls SetSaveButtonCondition1.
    ''' </summary>
    Public Sub OnSwitch_PolicyEnableSmartScreen(ByVal sender As Object, ByVal e As System.EventArgs) Handles PolicyControl14.CurrentPolicyState
        Try
            If sender.checked Then
                If PolicyControl14.associatedText1 Is Nothing Then
                    If PolicyControl14.PolicyExtraData1 Is Nothing Then
                        PolicyControl14.associatedText1 = "warned"
                        RadioButton14a.Checked = True

                    Else
                        If PolicyControl14.PolicyExtraData1 = "1" Then
                            PolicyControl14.associatedText1 = "warned"
                            RadioButton14a.Checked = True
                        Else
                            PolicyControl14.associatedText1 = "required to get admin approval"
                            RadioButton14b.Checked = True
                        End If
                    End If
                Else
                    ' Pending codes are normalised to their text: "1" or "." becomes warned, and
                    ' "2" or the admin text becomes admin approval, with PolicyExtraData1
                    ' overwritten to match. A pending "warned", or any other value, matches
                    ' neither branch and is left as it is, radios included.
                    If PolicyControl14.associatedText1 = "1" Or PolicyControl14.associatedText1 = "." Then 'what if enabled, but "1" ie the default is still in the data base?  We need to remove that mess up otherwise everything afterwards is screwed up.
                        PolicyControl14.PolicyExtraData1 = "warned"
                        PolicyControl14.associatedText1 = "warned"
                        RadioButton14a.Checked = True
                    ElseIf PolicyControl14.associatedText1 = "2" Or PolicyControl14.associatedText1 = "required to get admin approval" Then
                        PolicyControl14.PolicyExtraData1 = "required to get admin approval"
                        PolicyControl14.associatedText1 = "required to get admin approval"
                        RadioButton14b.Checked = True
                    End If
                End If
            Else
                PolicyControl14.associatedText1 = Nothing
            End If
            ' The radios and their group box are usable only while the toggle is on; the selection
            ' is kept while they are disabled.
            RadioButton14a.Enabled = sender.checked
            RadioButton14b.Enabled = sender.checked
            GroupBox14.Enabled = sender.checked
        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim serialKeyHandler As New SerialKeyHelpers()
            serialKeyHandler.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same mapping as the MSI pair, applied to PolicyControl14's two SmartScreen texts.
    ''' </summary>
    Public Sub OnChange_SmartScreenSetting(sender As Object, e As System.EventArgs) Handles RadioButton14a.CheckedChanged, RadioButton14b.CheckedChanged
        Try
            If RadioButton14a.Checked Then
                PolicyControl14.associatedText1 = "warned"
            End If
            If RadioButton14b.Checked Then
                PolicyControl14.associatedText1 = "required to get admin approval"
            End If
            SetSaveButtonCondition1()

        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim serialKeyHandler As New SerialKeyHelpers()
            serialKeyHandler.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same confirmation gate as PolicyControl13, applied to PolicyControl20 with the
    ''' account-removal notice.
    ''' </summary>
    Public Sub OnSwitch_PolicyDisablWinAccounts(ByVal sender As Object, e As EventArgs) Handles PolicyControl20.CurrentPolicyState
        Try
            If sender.checked AndAlso PolicyControl20.PolicyStateOnDB = False Then
                If MessageBox.Show("NOTICE: Enabling this policy will remove all Microsoft Accounts profiles resident on all computers within this Location.  This will also block Azure AD logons.  Are you sure you want to continue?", "BriteRen Notification", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                    PolicyControl20.ClickMe = False
                    PolicyControl20.Refresh()
                End If
            End If
        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim serialKeyHandler As New SerialKeyHelpers()
            serialKeyHandler.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The write-only and read/write optical toggles exclude each other. Turning one on greys out
    ''' the other unless the other has a PolicyDateOnScreen value; turning it off re-enables the
    ''' other. OnSwitch_PolicyDisableReadWriteOptical is the mirror image.
    ''' </summary>
    Public Sub OnSwitch_PolicyDisableWriteOptical(ByVal sender As Object, ByVal e As System.EventArgs) Handles PolicyControl21.CurrentPolicyState
        Try
            If sender.checked Then
                If PolicyControl22.PolicyDateOnScreen = Nothing Then
                    PolicyControl22.Enabled = False
                    PolicyControl22.isDisabled = True
                End If
            Else
                PolicyControl22.Enabled = True
                PolicyControl22.isDisabled = False
            End If
            ' A temporary block overrides the re-enable above: isDisabled goes back to True, while
            ' Enabled stays as the branch set it.
            If PolicyControl22.PolicyInTempBlock = True Then
                PolicyControl22.isDisabled = True
            End If
        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim serialKeyHandler As New SerialKeyHelpers()
            serialKeyHandler.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of OnSwitch_PolicyDisableWriteOptical, with PolicyControl21 and PolicyControl22
    ''' swapped.
    ''' </summary>
    Public Sub OnSwitch_PolicyDisableReadWriteOptical(ByVal sender As Object, ByVal e As System.EventArgs) Handles PolicyControl22.CurrentPolicyState
        Try
            If sender.checked Then
                If PolicyControl21.PolicyDateOnScreen = Nothing Then
                    PolicyControl21.Enabled = False
                    PolicyControl21.isDisabled = True
                End If
            Else
                PolicyControl21.Enabled = True
                PolicyControl21.isDisabled = False
            End If
            If PolicyControl21.PolicyInTempBlock = True Then
                PolicyControl21.isDisabled = True
            End If
        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim serialKeyHandler As New SerialKeyHelpers()
            serialKeyHandler.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same exclusion for USB, except that turning this toggle on also locks PolicyControl52.
    ''' Switching it off re-enables both PolicyControl24 and PolicyControl52.
    ''' </summary>
    Public Sub OnSwitch_PolicyDisableWriteUSB(ByVal sender As Object, ByVal e As System.EventArgs) Handles PolicyControl23.CurrentPolicyState
        Try
            If sender.checked Then
                If PolicyControl24.PolicyDateOnScreen = Nothing Then
                    PolicyControl24.Enabled = False
                    PolicyControl24.isDisabled = True
                End If
                If PolicyControl52.PolicyDateOnScreen = Nothing Then
                    PolicyControl52.Enabled = False
                    PolicyControl52.isDisabled = True
                End If
            Else
                PolicyControl24.Enabled = True
                PolicyControl24.isDisabled = False
                PolicyControl52.Enabled = True
                PolicyControl52.isDisabled = False
            End If
            ' The temporary-block override here applies to PolicyControl24; PolicyControl52 keeps
            ' whatever the branch above set.
            If PolicyControl24.PolicyInTempBlock = True Then
                PolicyControl24.isDisabled = True
            End If
        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim serialKeyHandler As New SerialKeyHelpers()
            serialKeyHandler.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of OnSwitch_PolicyDisableWriteUSB, with PolicyControl23 in place of PolicyControl24.
    ''' </summary>
    Public Sub OnSwitch_PolicyDisableReadWriteUSB(ByVal sender As Object, ByVal e As System.EventArgs) Handles PolicyControl24.CurrentPolicyState
        Try
            If sender.checked Then
                If PolicyControl23.PolicyDateOnScreen = Nothing Then
                    PolicyControl23.Enabled = False
                    PolicyControl23.isDisabled = True
                End If
                If PolicyControl52.PolicyDateOnScreen = Nothing Then
                    PolicyControl52.Enabled = False
                    PolicyControl52.isDisabled = True
                End If
            Else
                PolicyControl23.Enabled = True
                PolicyControl23.isDisabled = False
                PolicyControl52.Enabled = True
                PolicyControl52.isDisabled = False
            End If
            If PolicyControl23.PolicyInTempBlock = True Then
                PolicyControl23.isDisabled = True
            End If
        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim serialKeyHandler As New SerialKeyHelpers()
            serialKeyHandler.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Cloud toggle with eight option checkboxes, whose state is coded as the nine-character string
    ''' from getCurrentCloudValue. Switching on enables the boxes and restores them from the pending
    ''' text if there is any, otherwise from the stored PolicyExtraData1, and otherwise ticks them
    ''' all. Switching off with no pending text unticks them all.
    ''' </summary>
    Public Sub OnSwitch_PolicyDisableCloud(ByVal sender As Object, ByVal e As System.EventArgs) Handles PolicyControl25.CurrentPolicyState
        Try
            ToggleCloudCheckboxes(sender.checked)
            If PolicyControl25.PolicyStateOnScreen Then
                ' For a String, <> Nothing also treats "" as nothing, so an empty pending value
                ' falls to the Else branch.
                If PolicyControl25.associatedText1 <> Nothing Then 'Something is on the screen already that hasn't been saved.  
                    updateCloudDisplay()
                Else
                    If PolicyControl25.PolicyExtraData1 Is Nothing Then
                        ' Ticking all eight raises OnChange_PolicyCloud for each box that changes,
                        ' which leaves associatedText1 at "111111110".
                        CheckCloudCheckboxes(True)
                    Else
                        ' The stored string is copied into the pending text first because
                        ' updateCloudDisplay reads associatedText1, not PolicyExtraData1.
                        PolicyControl25.associatedText1 = PolicyControl25.PolicyExtraData1
                        updateCloudDisplay()
                    End If
                End If
            Else
                If PolicyControl25.PolicyStateOnScreen = False And PolicyControl25.associatedText1 Is Nothing Then
                    sender.ToString()
                    CheckCloudCheckboxes(False)
                    ' Unticking the boxes runs OnChange_PolicyCloud, which fills associatedText1
                    ' with zeros. This line resets it to Nothing so the next switch-on reseeds
                    ' from the stored data.
                    PolicyControl25.associatedText1 = Nothing
                End If
            End If
        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim serialKeyHandler As New SerialKeyHelpers()
            serialKeyHandler.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Every cloud checkbox routes here, and associatedText1 is rebuilt from all eight boxes rather
    ''' than only the one that changed.
    ''' </summary>
    Public Sub OnChange_PolicyCloud(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox25a.CheckedChanged, CheckBox25b.CheckedChanged, CheckBox25c.CheckedChanged, CheckBox25d.CheckedChanged, CheckBox25e.CheckedChanged, CheckBox25f.CheckedChanged, CheckBox25g.CheckedChanged, CheckBox25h.CheckedChanged
        Try
            PolicyControl25.associatedText1 = getCurrentCloudValue()
            SetSaveButtonCondition1()
            ' Names are compared case-insensitively to find CheckBox25c. Its state is copied one
            ' way to CheckBox29f, and only while PolicyControl29 is on screen.
            If sender.name.ToLower = CheckBox25c.Name.ToLower Then
                If PolicyControl29.PolicyStateOnScreen Then
                    If CheckBox25c.Checked <> CheckBox29f.Checked Then
                        CheckBox29f.Checked = CheckBox25c.Checked
                    End If
                End If
            End If
        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim serialKeyHandler As New SerialKeyHelpers()
            serialKeyHandler.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Builds the code one character per box, in order from a to h: "1" for ticked and "0" for
    ''' unticked, plus a fixed trailing "0". With only a and c ticked it returns "101000000"; with
    ''' all ticked it returns "111111110".
    ''' </summary>
    Public Function getCurrentCloudValue() As String
        Dim ReturnValue As String
        Try
            ReturnValue = Convert.ToInt32(CheckBox25a.Checked).ToString + Convert.ToInt32(CheckBox25b.Checked).ToString + Convert.ToInt32(CheckBox25c.Checked).ToString + Convert.ToInt32(CheckBox25d.Checked).ToString + Convert.ToInt32(CheckBox25e.Checked).ToString + Convert.ToInt32(CheckBox25f.Checked).ToString + Convert.ToInt32(CheckBox25g.Checked).ToString + Convert.ToInt32(CheckBox25h.Checked).ToString + "0"
        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim serialKeyHandler As New SerialKeyHelpers()
            serialKeyHandler.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
            ' On failure the empty string is returned, which updateCloudDisplay ignores because
            ' its length is not 9.
            ReturnValue = ""
        End Try
        Return ReturnValue
    End Function
    ''' <summary>
    ''' Inverse of getCurrentCloudValue: each of the first eight characters of associatedText1 sets
    ''' the matching box, and the ninth is not read.
    ''' </summary>
    Sub updateCloudDisplay()
        Try
            Dim temp As String
            ' The text is copied to a local variable first because each Checked change below
            ' raises OnChange_PolicyCloud, which rewrites associatedText1 from the partly updated
            ' boxes. The copy keeps later positions reading the original string.
            temp = PolicyControl25.associatedText1

            ' Any length other than 9 leaves the boxes unchanged.
            If temp.Length <> 9 Then
                Exit Sub
            End If

            ' Each character is compared with the number 1 under late binding, so "1" ticks a box
            ' and "0" unticks it. A non-numeric character throws, is caught below, and leaves the
            ' remaining boxes as they were. For "101000000", boxes a and c end up ticked.
            If temp.Substring(0, 1) = 1 Then CheckBox25a.Checked = True Else CheckBox25a.Checked = False
            If temp.Substring(1, 1) = 1 Then CheckBox25b.Checked = True Else CheckBox25b.Checked = False
            If temp.Substring(2, 1) = 1 Then CheckBox25c.Checked = True Else CheckBox25c.Checked = False
            If temp.Substring(3, 1) = 1 Then CheckBox25d.Checked = True Else CheckBox25d.Checked = False
            If temp.Substring(4, 1) = 1 Then CheckBox25e.Checked = True Else CheckBox25e.Checked = False
            If temp.Substring(5, 1) = 1 Then CheckBox25f.Checked = True Else CheckBox25f.Checked = False
            If temp.Substring(6, 1) = 1 Then CheckBox25g.Checked = True Else CheckBox25g.Checked = False
            If temp.Substring(7, 1) = 1 Then CheckBox25h.Checked = True Else CheckBox25h.Checked = False

        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim serialKeyHandler As New SerialKeyHelpers()
            serialKeyHandler.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Enables or disables all eight boxes without touching their checked state, so no change
    ''' handlers run.
    ''' </summary>
    Sub ToggleCloudCheckboxes(ByVal desiredState As Boolean)
        Try
            CheckBox25a.Enabled = desiredState
            CheckBox25b.Enabled = desiredState
            CheckBox25c.Enabled = desiredState
            CheckBox25d.Enabled = desiredState
            CheckBox25e.Enabled = desiredState
            CheckBox25g.Enabled = desiredState
            CheckBox25f.Enabled = desiredState
            CheckBox25h.Enabled = desiredState
        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim serialKeyHandler As New SerialKeyHelpers()
            serialKeyHandler.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Sets all eight boxes. Each box whose value actually changes raises OnChange_PolicyCloud, so
    ''' associatedText1 is rewritten up to eight times.
    ''' </summary>
    Sub CheckCloudCheckboxes(ByVal desiredState As Boolean)
        Try
            CheckBox25a.Checked = desiredState
            CheckBox25b.Checked = desiredState
            CheckBox25c.Checked = desiredState
            CheckBox25d.Checked = desiredState
            CheckBox25e.Checked = desiredState
            CheckBox25g.Checked = desiredState
            CheckBox25f.Checked = desiredState
            CheckBox25h.Checked = desiredState
        Catch ex As Exception
            LogEvent(System.Reflection.MethodInfo.GetCurrentMethod.ToString + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Dim serialKeyHandler As New SerialKeyHelpers()
            serialKeyHandler.PhoneErrorHome(objHost, "ucLocationScreen." + System.Reflection.MethodInfo.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub
End Class

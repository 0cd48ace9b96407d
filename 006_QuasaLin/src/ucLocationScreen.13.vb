' Event handlers for one part of a location settings screen keep a set of policy toggles
' (PolicyControl52 through 55) in step with the check boxes and track bars that hold their
' options. Each handler turns what the user changed into string codes in the control's
' associatedText fields and then calls SetSaveButtonCondition1. Handlers also fire one another:
' setting a check box or track bar value in code raises that control's change handler, so the
' order of assignments matters. Switching off a policy that already has a PolicyDateOnDB asks the
' user to undo it, and SupressDependencyAlerts stops nested handlers from prompting again during
' that undo.
Imports LabTech.Interfaces

Partial Public Class ucLocationScreen
	Inherits System.Windows.Forms.UserControl

	Private Sub CheckBox52a_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox52a.CheckedChanged
		Try
			Dim strPolicyValue As String = String.Empty
			' sender is late bound, so this reads the Checked property of the check box that
			' raised the event.
			Select Case sender.checked
				Case True
					' Checked maps code "1" to "3" and "2" to "4". When associatedText1 is empty,
					' both conditions hold and the second one wins, so the result is "4". Any
					' other existing code leaves strPolicyValue empty.
					If String.IsNullOrEmpty(PolicyControl52.associatedText1) OrElse PolicyControl52.associatedText1 = "1" Then
						strPolicyValue = "3"
					End If
					If String.IsNullOrEmpty(PolicyControl52.associatedText1) OrElse PolicyControl52.associatedText1 = "2" Then
						strPolicyValue = "4"
					End If
					PolicyControl52.PolicyDescriptionOn = "Workstations at this location are running USB Wall policy.  Use the editor on the Client Screen to register authorized USB pens."
					PolicyControl52.PolicyDescriptionOnNotSaved = "When saved, the USB Wall policy will be active for all workstations at this location."
				Case False
					' Unchecked reverses the mapping, "3" to "1" and "4" to "2". An empty value
					' ends as "2" because the later assignment overwrites the earlier one.
					If String.IsNullOrEmpty(PolicyControl52.associatedText1) OrElse PolicyControl52.associatedText1 = "3" Then
						strPolicyValue = "1"
					End If
					If String.IsNullOrEmpty(PolicyControl52.associatedText1) OrElse PolicyControl52.associatedText1 = "4" Then
						strPolicyValue = "2"
					End If
					PolicyControl52.PolicyDescriptionOn = "All computers at this location are running USB Wall policy.  Use the editor on the Client Screen to register authorized USB pens."
					PolicyControl52.PolicyDescriptionOnNotSaved = "When saved, the USB Wall policy will be active for all computers at this location."
			End Select
			' associatedText1 is only overwritten when a mapping matched, so an unrecognised code
			' is kept as it is.
			If Not String.IsNullOrEmpty(strPolicyValue) Then
				PolicyControl52.associatedText1 = strPolicyValue
			End If
			SetSaveButtonCondition1()
		Catch ex As Exception
			logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
		End Try
	End Sub

	Private Sub OnSwitch_DisableRDP(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PolicyControl53.CurrentPolicyState
		Try
			' The stored target can be a digit code or a word ("1"/"workstations", "2"/"servers",
			' "3"/"computers"). Each form is normalised to the word, and the check boxes are set
			' to match.
			If sender.checked Then
				' With no pending screen value, the target comes from PolicyExtraData1. If that is
				' also Nothing, the default is workstations.
				If PolicyControl53.associatedText1 Is Nothing Then
					If PolicyControl53.PolicyExtraData1 Is Nothing Then
						PolicyControl53.associatedText1 = "workstations"
						Me.CheckBox53a.Checked = True
						Me.CheckBox53b.Checked = False
					Else
						' For each target, the box that becomes checked is set before the other is
						' cleared. Each assignment raises OnChange_RDPRestrictionTarget, which
						' clears associatedText1 and sets ClickMe False if both boxes are ever
						' unchecked at the same time.
						If PolicyControl53.PolicyExtraData1 = "1" Or PolicyControl53.PolicyExtraData1 = "workstations" Then
							PolicyControl53.associatedText1 = "workstations"
							Me.CheckBox53a.Checked = True
							Me.CheckBox53b.Checked = False
						ElseIf PolicyControl53.PolicyExtraData1 = "2" Or PolicyControl53.PolicyExtraData1 = "servers" Then
							PolicyControl53.associatedText1 = "servers"
							Me.CheckBox53b.Checked = True
							Me.CheckBox53a.Checked = False
						ElseIf PolicyControl53.PolicyExtraData1 = "3" Or PolicyControl53.PolicyExtraData1 = "computers" Then
							PolicyControl53.associatedText1 = "computers"
							Me.CheckBox53a.Checked = True
							Me.CheckBox53b.Checked = True
						End If
					End If
				Else
					If PolicyControl53.associatedText1 = "1" Or PolicyControl53.associatedText1 = "workstations" Then
						PolicyControl53.associatedText1 = "workstations"
						Me.CheckBox53a.Checked = True
						Me.CheckBox53b.Checked = False
					ElseIf PolicyControl53.associatedText1 = "2" Or PolicyControl53.associatedText1 = "servers" Then
						PolicyControl53.associatedText1 = "servers"
						Me.CheckBox53b.Checked = True
						Me.CheckBox53a.Checked = False
					ElseIf PolicyControl53.associatedText1 = "3" Or PolicyControl53.associatedText1 = "computers" Then
						PolicyControl53.associatedText1 = "computers"
						Me.CheckBox53a.Checked = True
						Me.CheckBox53b.Checked = True
					End If
					' PolicySaveClicked is set only on this path, where associatedText1 already
					' held a value.
					PolicyControl53.PolicySaveClicked = True
				End If

			Else
				' Switching the policy off drops the target. GroupBox53 below is then disabled, so
				' the boxes can't be changed.
				PolicyControl53.associatedText1 = Nothing
			End If
			Me.GroupBox53.Enabled = sender.Checked
		Catch ex As Exception
			logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
			Dim helpers = New SerialKeyHelpers
			helpers.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
		End Try
	End Sub

	Sub OnChange_RDPRestrictionTarget(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox53a.CheckedChanged, CheckBox53b.CheckedChanged
		Try
			' Unchecking both boxes leaves no target, so the target is cleared, ClickMe is set
			' False and the save check is skipped.
			If False = Me.CheckBox53a.Checked And False = Me.CheckBox53b.Checked Then
				PolicyControl53.associatedText1 = Nothing
				PolicyControl53.ClickMe = False
			Else
				' The three checks cover the remaining combinations. For example, only CheckBox53b
				' checked gives "servers", and both checked gives "computers".
				If True = Me.CheckBox53a.Checked AndAlso False = Me.CheckBox53b.Checked Then
					PolicyControl53.associatedText1 = "workstations"
				End If
				If False = Me.CheckBox53a.Checked AndAlso True = Me.CheckBox53b.Checked Then
					PolicyControl53.associatedText1 = "servers"
				End If
				If True = Me.CheckBox53a.Checked AndAlso True = Me.CheckBox53b.Checked Then
					PolicyControl53.associatedText1 = "computers"
				End If
				SetSaveButtonCondition1()
			End If
		Catch ex As Exception
			logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
			Dim helpers = New SerialKeyHelpers
			helpers.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
		End Try
	End Sub

	Sub OnSwitch_PolicyEnableUsbWatch(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PolicyControl54.CurrentPolicyState
		Try
			If sender.checked Then
				' Turning this policy on disables PolicyControl52, but only when PolicyControl52
				' has no PolicyDateOnScreen.
				If PolicyControl52.PolicyDateOnScreen = Nothing Then
					PolicyControl52.Enabled = False
					PolicyControl52.isDisabled = True
				End If
			Else
				' Only a policy with a PolicyDateOnDB triggers the undo prompt, and only when no
				' undo is already running.
				If PolicyControl54.PolicyDateOnDB IsNot Nothing AndAlso Not SupressDependencyAlerts Then
					Dim myVal As DialogResult = (MessageBox.Show("This policy may not be turned off, it must be undone.  Would you like to UNDO this policy now?", "Disable USB Watch at location", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning))
					If myVal = DialogResult.Cancel Then
						' Cancel puts the toggle back on through ClickMe.
						PolicyControl54.ClickMe = True
					End If
					If myVal = DialogResult.OK Then
						'Execute unpromted undo here
						SupressDependencyAlerts = True
						PolicyControl54.PolicyTempBlockDelay = 1
						PromptLocationUndo(PolicyControl54)
						SupressDependencyAlerts = False
						PolicyControl54.PolicyInTempBlock = False
						PolicyControl54.PolicyExtraData1 = Nothing
						PolicyControl54.PolicyExtraData2 = Nothing
						PolicyControl54.PolicyExtraData3 = Nothing
						PolicyControl54.associatedText1 = Nothing
						PolicyControl54.associatedText2 = Nothing
						PolicyControl54.associatedText3 = Nothing
						PolicyControl54.PolicyDateOnDB = Nothing
						PolicyControl54.PolicyDateOnScreen = Nothing
						PolicyControl54.PolicyStateOnDB = False
					End If
				End If
				' PolicyControl52 is re-enabled whenever this policy is switched off, whether the
				' prompt was answered OK, Cancel, or not shown.
				PolicyControl52.Enabled = True
				PolicyControl52.isDisabled = False
			End If
			' A policy in a temporary block stays disabled whatever state it was switched to.
			If PolicyControl54.PolicyInTempBlock Then
				PolicyControl54.isDisabled = True
			End If
		Catch ex As Exception
			logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
			Dim helpers = New SerialKeyHelpers
			helpers.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
		End Try
	End Sub

	Sub OnSwitch_PolicyEnableTWAPS(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PolicyControl55.CurrentPolicyState
		Try
			If sender.checked Then
				' Without UsingFips, the handler resets both track bars, shows an error and
				' switches the toggle back off. Exit Sub then skips the dependent control and
				' visibility updates at the end.
				If Not UsingFips Then
					' Each track bar is set to an intermediate value and then to its target.
					' ValueChanged fires even when the bar already held the target, so
					' associatedText1 and associatedText2 are rewritten through
					' OnChange_TWAPSLength and OnChange_TWAPSInterval.
					TrackBar55a.Value = 8
					TrackBar55a.Value = 9
					TrackBar55b.Value = 15
					TrackBar55b.Value = 16
					MessageBox.Show("You may not enable this policy until an encryption hash has been set.  Use the BriteRen Integrations Screen to set one.", "BriteRen Dependency Check", MessageBoxButtons.OK, MessageBoxIcon.Error)
					PolicyControl55.ClickMe = False
					Exit Sub
				End If
				' When CheckBox1a is shown, CheckBox55a mirrors it. OnChange_TWAPS copies changes
				' the other way.
				If Me.CheckBox1a.Visible Then
					Me.CheckBox55a.Checked = Me.CheckBox1a.Checked
				End If
				' PolicyExtraData3 uses the codes written by OnChange_TWAPS: "1" for box a, "2"
				' for box b, "3" for both. These lines only ever check boxes and never clear them.
				If PolicyControl55.PolicyExtraData3 = "1" Then
					Me.CheckBox55a.Checked = True
				End If
				If PolicyControl55.PolicyExtraData3 = "2" Then
					Me.CheckBox55b.Checked = True
				End If
				If PolicyControl55.PolicyExtraData3 = "3" Then
					Me.CheckBox55a.Checked = True
					Me.CheckBox55b.Checked = True
				End If

				'fix the trackbar settings
				'associatedText1 should be first trackbar value, 
				'associatedText2 should be second trackbar value

				If Not PolicyControl55.PolicyExtraData1 Is Nothing Then
					TrackBar55a.Value = 8
					TrackBar55a.Value = 9
					' CInt throws if the stored text is not numeric. That exception is caught and
					' logged below.
					TrackBar55a.Value = CInt(PolicyControl55.PolicyExtraData1)
					TrackBar55b.Value = 15
					TrackBar55b.Value = 16
					TrackBar55b.Value = CInt(PolicyControl55.PolicyExtraData2)
				Else
					If Not PolicyControl55.associatedText1 Is Nothing Then
						TrackBar55a.Value = CInt(PolicyControl55.associatedText1)
					Else
						TrackBar55a.Value = 17
						TrackBar55a.Value = 16
						TrackBar55b.Value = 31
						TrackBar55b.Value = 30
					End If
				End If
				' The saved selection is applied again after the track bar changes.
				If PolicyControl55.PolicyExtraData3 = "1" Then
					Me.CheckBox55a.Checked = True
				End If
				If PolicyControl55.PolicyExtraData3 = "2" Then
					Me.CheckBox55b.Checked = True
				End If
				If PolicyControl55.PolicyExtraData3 = "3" Then
					Me.CheckBox55a.Checked = True
					Me.CheckBox55b.Checked = True
				End If
			Else
				PolicyControl2.Enabled = True
				PolicyControl2.isDisabled = False
				If PolicyControl55.PolicyDateOnDB IsNot Nothing AndAlso Not SupressDependencyAlerts Then
					Dim myVal As DialogResult = (MessageBox.Show("This policy may not be turned off, it must be undone.  Would you like to UNDO this policy now?", "Disable TWAPS at location", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning))
					If myVal = DialogResult.Cancel Then
						' Cancel copies the saved extra data back into the pending fields and puts
						' the toggle back on.
						PolicyControl55.associatedText1 = PolicyControl55.PolicyExtraData1
						PolicyControl55.associatedText2 = PolicyControl55.PolicyExtraData2
						PolicyControl55.associatedText3 = PolicyControl55.PolicyExtraData3
						PolicyControl55.ClickMe = True
					End If
					If myVal = DialogResult.OK Then
						'Execute unpromted undo here
						SupressDependencyAlerts = True
						' The undo runs with alerts suppressed, then cleans up the control and
						' saves the screen immediately.
						ExecuteUnpromptedUndo("twnEnableTWAPS")
						ManualUndoCleanUp(PolicyControl55)
						btnSave_Click()
						SupressDependencyAlerts = False
					End If
				End If
			End If
			' PolicyControl2 and PolicyControl3 are locked while this policy is on, unless they
			' already have a PolicyDateOnScreen.
			If PolicyControl2.PolicyDateOnScreen = Nothing Then
				PolicyControl2.Enabled = Not sender.checked
				PolicyControl2.isDisabled = sender.checked
			End If
			If PolicyControl3.PolicyDateOnScreen = Nothing Then
				PolicyControl3.Enabled = Not sender.checked
				PolicyControl3.isDisabled = sender.checked
			End If
			If PolicyControl55.PolicyInTempBlock Then
				PolicyControl55.isDisabled = True
			End If
			Label55a.Visible = sender.checked
			Label55b.Visible = sender.checked
			TrackBar55a.Visible = sender.checked
			TrackBar55b.Visible = sender.checked
			CheckBox55a.Visible = sender.checked
			' CheckBox55b is only shown when an alternate admin name was found.
			If Me.AltAdminNameFound.GetValueOrDefault Then
				Me.CheckBox55b.Visible = sender.checked
			End If
		Catch ex As Exception
			logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
			Dim helpers = New SerialKeyHelpers
			helpers.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
		End Try
	End Sub

	Private Sub OnChange_TWAPSLength(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar55a.ValueChanged
		Try
			' The bar's integer value is stored as text in associatedText1, which is read back
			' with CInt above.
			PolicyControl55.associatedText1 = TrackBar55a.Value.ToString
			SetSaveButtonCondition1()
		Catch ex As Exception
			logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
		End Try
	End Sub

	Private Sub OnChange_TWAPSInterval(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar55b.ValueChanged
		' Unlike the other handlers, this one has no Try block, so an exception here reaches the
		' caller.
		PolicyControl55.associatedText2 = TrackBar55b.Value.ToString
		SetSaveButtonCondition1()
	End Sub

	Sub OnChange_TWAPS(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox55b.CheckedChanged, CheckBox55a.CheckedChanged
		Try
			' The checks run in order, and later ones overwrite earlier ones. For example, a
			' unchecked and b checked gives 0, then 2. Both checked gives 1, then 2, then 3. The
			' integers are stored in associatedText3.
			If Not CheckBox55a.Checked Then
				PolicyControl55.associatedText3 = 0
			End If
			If CheckBox55a.Checked Then
				PolicyControl55.associatedText3 = 1
			End If
			If CheckBox55b.Checked Then
				PolicyControl55.associatedText3 = 2
			End If
			If CheckBox55a.Checked AndAlso CheckBox55b.Checked Then
				PolicyControl55.associatedText3 = 3
			End If

			' Changing CheckBox1a raises its own handler, which may write back to CheckBox55a.
			If Me.CheckBox1a.Visible Then
				Me.CheckBox1a.Checked = Me.CheckBox55a.Checked
			End If
			SetSaveButtonCondition1()
		Catch ex As Exception
			logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
			Dim helpers = New SerialKeyHelpers
			helpers.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
		End Try
	End Sub

	Private Sub DisplayHtml(ByVal strHTML As String)
		Try
			If Not WebBrowser1 Is Nothing Then
				' The browser is reset to a blank page and emptied before the new HTML is assigned
				' through DocumentText.
				WebBrowser1.Navigate("about:blank")
				WebBrowser1.Document.Write(String.Empty)
				WebBrowser1.DocumentText = strHTML
			End If
		Catch ex As Exception
			logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
			Dim helpers = New SerialKeyHelpers
			helpers.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod().ToString(), ex.Message.ToString())
		End Try
	End Sub

End Class

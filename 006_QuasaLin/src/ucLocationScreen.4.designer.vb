Partial Class ucLocationScreen
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Me.PolicyControl43.PolicyExtraData2 = Nothing
        Me.PolicyControl43.PolicyExtraData3 = Nothing
        Me.PolicyControl43.PolicyGroupGuid = Nothing
        Me.PolicyControl43.PolicyInTempBlock = False
        Me.PolicyControl43.PolicyLTScriptGuid = Nothing
        Me.PolicyControl43.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl43.PolicySaveClicked = False
        Me.PolicyControl43.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl43.PolicyStateOnDB = False
        Me.PolicyControl43.PolicyStateOnScreen = False
        Me.PolicyControl43.PolicyTempBlockDelay = 0
        Me.PolicyControl43.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl43.PolicyUndoConfirmationDialogue = "Click OK to clear this policy."
        Me.PolicyControl43.PolicyUndoUnalignedConfirmation = "Click OK to clear this policy."
        Me.PolicyControl43.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl43.supportsTempUndo = False
        Me.PolicyControl43.TabIndex = 3
        Me.PolicyControl43.Tag = "49"
        Me.PolicyControl43.TargetsAllComputers = True
        '
        'PolicyControl42
        '
        Me.PolicyControl42.associatedText1 = Nothing
        Me.PolicyControl42.associatedText2 = Nothing
        Me.PolicyControl42.associatedText3 = Nothing
        Me.PolicyControl42.ClickMe = False
        Me.PolicyControl42.HasDependents = False
        Me.PolicyControl42.isDisabled = False
        Me.PolicyControl42.IsInUndoProcess = False
        Me.PolicyControl42.Location = New System.Drawing.Point(0, 295)
        Me.PolicyControl42.Name = "PolicyControl42"
        Me.PolicyControl42.NamedDependents = Nothing
        Me.PolicyControl42.PolicyDateOnDB = Nothing
        Me.PolicyControl42.PolicyDateOnScreen = Nothing
        Me.PolicyControl42.PolicyDBTableName = "twnMonitorEventLogClear"
        Me.PolicyControl42.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl42.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any " &
    "values and is not recommended - consider an UNDO instead."
        Me.PolicyControl42.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being u" &
    "ndone.  Inconsistent settings may result."
        Me.PolicyControl42.PolicyDescriptionOn = "Computers at this location are being monitored for event log clearing.  Log deleti" &
    "ons result in a ticket."
        Me.PolicyControl42.PolicyDescriptionOnNotSaved = "When saved, computers at this location will be monitored for event log clearing.  Lo" &
    "g deletions will result in a ticket."
        Me.PolicyControl42.PolicyDisplayName = "Monitor Event Log Clearing"
        Me.PolicyControl42.PolicyExtraData1 = Nothing
        Me.PolicyControl42.PolicyExtraData2 = Nothing
        Me.PolicyControl42.PolicyExtraData3 = Nothing
        Me.PolicyControl42.PolicyGroupGuid = Nothing
        Me.PolicyControl42.PolicyInTempBlock = False
        Me.PolicyControl42.PolicyLTScriptGuid = Nothing
        Me.PolicyControl42.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl42.PolicySaveClicked = False
        Me.PolicyControl42.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl42.PolicyStateOnDB = False
        Me.PolicyControl42.PolicyStateOnScreen = False
        Me.PolicyControl42.PolicyTempBlockDelay = 0
        Me.PolicyControl42.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl42.PolicyUndoConfirmationDialogue = "Click OK to clear this policy."
        Me.PolicyControl42.PolicyUndoUnalignedConfirmation = "Click OK to clear this policy."
        Me.PolicyControl42.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl42.supportsTempUndo = False
        Me.PolicyControl42.TabIndex = 2
        Me.PolicyControl42.Tag = "46"
        Me.PolicyControl42.TargetsAllComputers = True
        '
        'PolicyControl41
        '
        Me.PolicyControl41.associatedText1 = Nothing
        Me.PolicyControl41.associatedText2 = Nothing
        Me.PolicyControl41.associatedText3 = Nothing
        Me.PolicyControl41.ClickMe = False
        Me.PolicyControl41.HasDependents = False
        Me.PolicyControl41.isDisabled = False
        Me.PolicyControl41.IsInUndoProcess = False
        Me.PolicyControl41.Location = New System.Drawing.Point(0, 200)
        Me.PolicyControl41.Name = "PolicyControl41"
        Me.PolicyControl41.NamedDependents = Nothing
        Me.PolicyControl41.PolicyDateOnDB = Nothing
        Me.PolicyControl41.PolicyDateOnScreen = Nothing
        Me.PolicyControl41.PolicyDBTableName = "twnEnhanceLogging"
        Me.PolicyControl41.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl41.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any " &
    "values and is not recommended - consider an UNDO instead."
        Me.PolicyControl41.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being u" &
    "ndone.  Inconsistent settings may result."
        Me.PolicyControl41.PolicyDescriptionOn = "All computers at this location write enhanced security event logging to the local" &
    " event log."
        Me.PolicyControl41.PolicyDescriptionOnNotSaved = "When this policy is saved, all computers at this location will write enhanced securit" &
    "y event logging to the local event log."
        Me.PolicyControl41.PolicyDisplayName = "Enhance Security Event Logging"
        Me.PolicyControl41.PolicyExtraData1 = Nothing
        Me.PolicyControl41.PolicyExtraData2 = Nothing
        Me.PolicyControl41.PolicyExtraData3 = Nothing
        Me.PolicyControl41.PolicyGroupGuid = Nothing
        Me.PolicyControl41.PolicyInTempBlock = False
        Me.PolicyControl41.PolicyLTScriptGuid = Nothing
        Me.PolicyControl41.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl41.PolicySaveClicked = False
        Me.PolicyControl41.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl41.PolicyStateOnDB = False
        Me.PolicyControl41.PolicyStateOnScreen = False
        Me.PolicyControl41.PolicyTempBlockDelay = 0
        Me.PolicyControl41.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl41.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and revert the Security Event Logging settings on" &
    " all computers at this location."
        Me.PolicyControl41.PolicyUndoUnalignedConfirmation = "Select OK to revert the Security Event Logging settings on all computers at this l" &
    "ocation."
        Me.PolicyControl41.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl41.supportsTempUndo = False
        Me.PolicyControl41.TabIndex = 1
        Me.PolicyControl41.Tag = "45"
        Me.PolicyControl41.TargetsAllComputers = True
        '
        'PolicyControl40
        '
        Me.PolicyControl40.associatedText1 = Nothing
        Me.PolicyControl40.associatedText2 = Nothing
        Me.PolicyControl40.associatedText3 = Nothing
        Me.PolicyControl40.ClickMe = False
        Me.PolicyControl40.HasDependents = False
        Me.PolicyControl40.isDisabled = False
        Me.PolicyControl40.IsInUndoProcess = False
        Me.PolicyControl40.Location = New System.Drawing.Point(0, 10)
        Me.PolicyControl40.Name = "PolicyControl40"
        Me.PolicyControl40.NamedDependents = Nothing
        Me.PolicyControl40.PolicyDateOnDB = Nothing
        Me.PolicyControl40.PolicyDateOnScreen = Nothing
        Me.PolicyControl40.PolicyDBTableName = "twnLogLogonEvents"
        Me.PolicyControl40.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl40.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any " &
    "values and is not recommended - consider an UNDO instead."
        Me.PolicyControl40.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being u" &
    "ndone.  Inconsistent settings may result."
        Me.PolicyControl40.PolicyDescriptionOn = "All computers at this location are logging all logon and logoff events."
        Me.PolicyControl40.PolicyDescriptionOnNotSaved = "When this policy is saved, all computers at this location will log all logon events." &
    ""
        Me.PolicyControl40.PolicyDisplayName = "Log All Logon and Logoff Events"
        Me.PolicyControl40.PolicyExtraData1 = Nothing
        Me.PolicyControl40.PolicyExtraData2 = Nothing
        Me.PolicyControl40.PolicyExtraData3 = Nothing
        Me.PolicyControl40.PolicyGroupGuid = Nothing
        Me.PolicyControl40.PolicyInTempBlock = False
        Me.PolicyControl40.PolicyLTScriptGuid = Nothing
        Me.PolicyControl40.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl40.PolicySaveClicked = False
        Me.PolicyControl40.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl40.PolicyStateOnDB = False
        Me.PolicyControl40.PolicyStateOnScreen = False
        Me.PolicyControl40.PolicyTempBlockDelay = 0
        Me.PolicyControl40.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl40.PolicyUndoConfirmationDialogue = "Press OK to remove the policy and set all computers at this location to default log" &
    "on event logging settings."
        Me.PolicyControl40.PolicyUndoUnalignedConfirmation = "Press OK to set all computers at this location to default logon event  logging set" &
    "tings."
        Me.PolicyControl40.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl40.supportsTempUndo = False
        Me.PolicyControl40.TabIndex = 0
        Me.PolicyControl40.Tag = "44"
        Me.PolicyControl40.TargetsAllComputers = True
        '
        'PanelProtocolSecurity
        '
        Me.PanelProtocolSecurity.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelProtocolSecurity.AutoScroll = True
        Me.PanelProtocolSecurity.BackColor = System.Drawing.Color.White
        Me.PanelProtocolSecurity.Controls.Add(Me.CheckBox11)
        Me.PanelProtocolSecurity.Controls.Add(Me.PolicyControl11)
        Me.PanelProtocolSecurity.Controls.Add(Me.CheckBox31)
        Me.PanelProtocolSecurity.Controls.Add(Me.PolicyControl39)
        Me.PanelProtocolSecurity.Controls.Add(Me.PolicyControl38)
        Me.PanelProtocolSecurity.Controls.Add(Me.PolicyControl36)
        Me.PanelProtocolSecurity.Controls.Add(Me.PolicyControl35)
        Me.PanelProtocolSecurity.Controls.Add(Me.PolicyControl34)
        Me.PanelProtocolSecurity.Controls.Add(Me.PolicyControl33)
        Me.PanelProtocolSecurity.Controls.Add(Me.PolicyControl32)
        Me.PanelProtocolSecurity.Controls.Add(Me.PolicyControl31)
        Me.PanelProtocolSecurity.Location = New System.Drawing.Point(323, 0)
        Me.PanelProtocolSecurity.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelProtocolSecurity.Name = "PanelProtocolSecurity"
        Me.PanelProtocolSecurity.Size = New System.Drawing.Size(1472, 1200)
        Me.PanelProtocolSecurity.TabIndex = 24
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox11.Location = New System.Drawing.Point(30, 176)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(110, 18)
        Me.CheckBox11.TabIndex = 13
        Me.CheckBox11.Text = "Assign config file"
        Me.CheckBox11.UseVisualStyleBackColor = True
        Me.CheckBox11.Visible = False
        '
        'PolicyControl11
        '
        Me.PolicyControl11.associatedText1 = Nothing
        Me.PolicyControl11.associatedText2 = Nothing
        Me.PolicyControl11.associatedText3 = Nothing
        Me.PolicyControl11.ClickMe = False
        Me.PolicyControl11.HasDependents = False
        Me.PolicyControl11.isDisabled = False
        Me.PolicyControl11.IsInUndoProcess = False
        Me.PolicyControl11.Location = New System.Drawing.Point(0, 105)
        Me.PolicyControl11.Name = "PolicyControl11"
        Me.PolicyControl11.NamedDependents = Nothing
        Me.PolicyControl11.PolicyDateOnDB = Nothing
        Me.PolicyControl11.PolicyDateOnScreen = Nothing
        Me.PolicyControl11.PolicyDBTableName = "twtEnableSvrFirewall"
        Me.PolicyControl11.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl11.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any " &
    "values and is not recommended - consider an UNDO instead."
        Me.PolicyControl11.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being u" &
    "ndone.  Inconsistent settings may result."
        Me.PolicyControl11.PolicyDescriptionOn = "All servers at this location are running the Windows firewall<EDF1>"
        Me.PolicyControl11.PolicyDescriptionOnNotSaved = "When saved, all servers at this location will run the Windows firewall<EDF1>"
        Me.PolicyControl11.PolicyDisplayName = "Enable Windows Firewall - Server"
        Me.PolicyControl11.PolicyExtraData1 = Nothing
        Me.PolicyControl11.PolicyExtraData2 = Nothing
        Me.PolicyControl11.PolicyExtraData3 = Nothing
        Me.PolicyControl11.PolicyGroupGuid = Nothing
        Me.PolicyControl11.PolicyInTempBlock = False
        Me.PolicyControl11.PolicyLTScriptGuid = Nothing
        Me.PolicyControl11.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl11.PolicySaveClicked = False
        Me.PolicyControl11.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl11.PolicyStateOnDB = False
        Me.PolicyControl11.PolicyStateOnScreen = False
        Me.PolicyControl11.PolicyTempBlockDelay = 0
        Me.PolicyControl11.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl11.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and remove Windows Firewall Settings from all ser" &
    "vers at this location."
        Me.PolicyControl11.PolicyUndoUnalignedConfirmation = "Select OK to remove Windows Firewall Settings from all servers at this location."
        Me.PolicyControl11.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl11.supportsTempUndo = True
        Me.PolicyControl11.TabIndex = 14
        Me.PolicyControl11.Tag = "36"
        Me.PolicyControl11.TargetsAllComputers = Nothing
        '
        'CheckBox31
        '
        Me.CheckBox31.AutoSize = True
        Me.CheckBox31.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox31.Location = New System.Drawing.Point(30, 81)
        Me.CheckBox31.Name = "CheckBox31"
        Me.CheckBox31.Size = New System.Drawing.Size(110, 18)
        Me.CheckBox31.TabIndex = 11
        Me.CheckBox31.Text = "Assign config file"
        Me.CheckBox31.UseVisualStyleBackColor = True
        Me.CheckBox31.Visible = False
        '
        'PolicyControl39
        '
        Me.PolicyControl39.associatedText1 = Nothing
        Me.PolicyControl39.associatedText2 = Nothing
        Me.PolicyControl39.associatedText3 = Nothing
        Me.PolicyControl39.ClickMe = False
        Me.PolicyControl39.HasDependents = False
        Me.PolicyControl39.isDisabled = False
        Me.PolicyControl39.IsInUndoProcess = False
        Me.PolicyControl39.Location = New System.Drawing.Point(0, 770)
        Me.PolicyControl39.Name = "PolicyControl39"
        Me.PolicyControl39.NamedDependents = Nothing
        Me.PolicyControl39.PolicyDateOnDB = Nothing
        Me.PolicyControl39.PolicyDateOnScreen = Nothing
        Me.PolicyControl39.PolicyDBTableName = "twnDisableSMBv1"
        Me.PolicyControl39.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl39.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any " &
    "values and is not recommended - consider an UNDO instead."
        Me.PolicyControl39.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being u" &
    "ndone.  Inconsistent settings may result."
        Me.PolicyControl39.PolicyDescriptionOn = "All computers at this location have Server Message Block (SMB) version 1 disabled." &
    ""
        Me.PolicyControl39.PolicyDescriptionOnNotSaved = "When saved, all computers at this location will have Server Message Block (SMB) version" &
    " 1 disabled."
        Me.PolicyControl39.PolicyDisplayName = "Disable SMB v1"
        Me.PolicyControl39.PolicyExtraData1 = Nothing
        Me.PolicyControl39.PolicyExtraData2 = Nothing
        Me.PolicyControl39.PolicyExtraData3 = Nothing
        Me.PolicyControl39.PolicyGroupGuid = Nothing
        Me.PolicyControl39.PolicyInTempBlock = False
        Me.PolicyControl39.PolicyLTScriptGuid = Nothing
        Me.PolicyControl39.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl39.PolicySaveClicked = False
        Me.PolicyControl39.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl39.PolicyStateOnDB = False
        Me.PolicyControl39.PolicyStateOnScreen = False
        Me.PolicyControl39.PolicyTempBlockDelay = 0
        Me.PolicyControl39.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl39.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and Enable SMB v1 on all computers at this locatio" &
    "n."
        Me.PolicyControl39.PolicyUndoUnalignedConfirmation = "Select OK to Enable SMB v1 on all computers at this location."
        Me.PolicyControl39.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl39.supportsTempUndo = True
        Me.PolicyControl39.TabIndex = 8
        Me.PolicyControl39.Tag = "43"
        Me.PolicyControl39.TargetsAllComputers = True
        '
        'PolicyControl38
        '
        Me.PolicyControl38.associatedText1 = Nothing
        Me.PolicyControl38.associatedText2 = Nothing
        Me.PolicyControl38.associatedText3 = Nothing
        Me.PolicyControl38.ClickMe = False
        Me.PolicyControl38.HasDependents = False
        Me.PolicyControl38.isDisabled = False
        Me.PolicyControl38.IsInUndoProcess = False
        Me.PolicyControl38.Location = New System.Drawing.Point(0, 675)
        Me.PolicyControl38.Name = "PolicyControl38"
        Me.PolicyControl38.NamedDependents = Nothing
        Me.PolicyControl38.PolicyDateOnDB = Nothing
        Me.PolicyControl38.PolicyDateOnScreen = Nothing
        Me.PolicyControl38.PolicyDBTableName = "twnDisableIGMP"
        Me.PolicyControl38.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl38.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any " &
    "values and is not recommended - consider an UNDO instead."
        Me.PolicyControl38.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being u" &
    "ndone.  Inconsistent settings may result."
        Me.PolicyControl38.PolicyDescriptionOn = "All computers at this location have disabled IGMP multicast."
        Me.PolicyControl38.PolicyDescriptionOnNotSaved = "When saved, all computers at this location will disable IGMP multicast."
        Me.PolicyControl38.PolicyDisplayName = "Disable IGMP"
        Me.PolicyControl38.PolicyExtraData1 = Nothing
        Me.PolicyControl38.PolicyExtraData2 = Nothing
        Me.PolicyControl38.PolicyExtraData3 = Nothing
        Me.PolicyControl38.PolicyGroupGuid = Nothing
        Me.PolicyControl38.PolicyInTempBlock = False
        Me.PolicyControl38.PolicyLTScriptGuid = Nothing
        Me.PolicyControl38.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl38.PolicySaveClicked = False
        Me.PolicyControl38.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl38.PolicyStateOnDB = False
        Me.PolicyControl38.PolicyStateOnScreen = False
        Me.PolicyControl38.PolicyTempBlockDelay = 0
        Me.PolicyControl38.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl38.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and Enable IGMP on all computers at this location."
        Me.PolicyControl38.PolicyUndoUnalignedConfirmation = "Select OK to Enable IGMP on all computers at this location."
        Me.PolicyControl38.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl38.supportsTempUndo = True
        Me.PolicyControl38.TabIndex = 7
        Me.PolicyControl38.Tag = "42"
        Me.PolicyControl38.TargetsAllComputers = True
        '
        'PolicyControl36
        '
        Me.PolicyControl36.associatedText1 = Nothing
        Me.PolicyControl36.associatedText2 = Nothing
        Me.PolicyControl36.associatedText3 = Nothing
        Me.PolicyControl36.ClickMe = False
        Me.PolicyControl36.HasDependents = False
        Me.PolicyControl36.isDisabled = False
        Me.PolicyControl36.IsInUndoProcess = False
        Me.PolicyControl36.Location = New System.Drawing.Point(0, 580)
        Me.PolicyControl36.Name = "PolicyControl36"
        Me.PolicyControl36.NamedDependents = Nothing
        Me.PolicyControl36.PolicyDateOnDB = Nothing
        Me.PolicyControl36.PolicyDateOnScreen = Nothing
        Me.PolicyControl36.PolicyDBTableName = "twnDisableIPv6"
        Me.PolicyControl36.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl36.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any " &
    "values and is not recommended - consider an UNDO instead."
        Me.PolicyControl36.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being u" &
    "ndone.  Inconsistent settings may result."
        Me.PolicyControl36.PolicyDescriptionOn = "All computers at this location have disabled IPv6 communications."
        Me.PolicyControl36.PolicyDescriptionOnNotSaved = "When saved, all computers at this location will disable IPv6 communications."
        Me.PolicyControl36.PolicyDisplayName = "Disable IPv6"
        Me.PolicyControl36.PolicyExtraData1 = Nothing
        Me.PolicyControl36.PolicyExtraData2 = Nothing
        Me.PolicyControl36.PolicyExtraData3 = Nothing
        Me.PolicyControl36.PolicyGroupGuid = Nothing
        Me.PolicyControl36.PolicyInTempBlock = False
        Me.PolicyControl36.PolicyLTScriptGuid = Nothing
        Me.PolicyControl36.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl36.PolicySaveClicked = False
        Me.PolicyControl36.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl36.PolicyStateOnDB = False
        Me.PolicyControl36.PolicyStateOnScreen = False
        Me.PolicyControl36.PolicyTempBlockDelay = 0
        Me.PolicyControl36.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl36.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and Enable IPv6 on all computers at this location."
        Me.PolicyControl36.PolicyUndoUnalignedConfirmation = "Select OK to Enable IPv6 on all computers at this location."
        Me.PolicyControl36.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl36.supportsTempUndo = True
        Me.PolicyControl36.TabIndex = 5
        Me.PolicyControl36.Tag = "41"
        Me.PolicyControl36.TargetsAllComputers = True
        '
        'PolicyControl35
        '
        Me.PolicyControl35.associatedText1 = Nothing
        Me.PolicyControl35.associatedText2 = Nothing
        Me.PolicyControl35.associatedText3 = Nothing
        Me.PolicyControl35.ClickMe = False
        Me.PolicyControl35.HasDependents = False
        Me.PolicyControl35.isDisabled = False
        Me.PolicyControl35.IsInUndoProcess = False
        Me.PolicyControl35.Location = New System.Drawing.Point(0, 485)
        Me.PolicyControl35.Name = "PolicyControl35"
        Me.PolicyControl35.NamedDependents = Nothing
        Me.PolicyControl35.PolicyDateOnDB = Nothing
        Me.PolicyControl35.PolicyDateOnScreen = Nothing
        Me.PolicyControl35.PolicyDBTableName = "twnDisableNetBios"
        Me.PolicyControl35.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl35.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any " &
    "values and is not recommended - consider an UNDO instead."
        Me.PolicyControl35.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being u" &
    "ndone.  Inconsistent settings may result."
        Me.PolicyControl35.PolicyDescriptionOn = "All computers at this location have disabled NetBIOS communications."
        Me.PolicyControl35.PolicyDescriptionOnNotSaved = "When saved, all computers at this location will disable NetBIOS communications."
        Me.PolicyControl35.PolicyDisplayName = "Disable NetBIOS"
        Me.PolicyControl35.PolicyExtraData1 = Nothing
        Me.PolicyControl35.PolicyExtraData2 = Nothing
        Me.PolicyControl35.PolicyExtraData3 = Nothing
        Me.PolicyControl35.PolicyGroupGuid = Nothing
        Me.PolicyControl35.PolicyInTempBlock = False
        Me.PolicyControl35.PolicyLTScriptGuid = Nothing
        Me.PolicyControl35.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl35.PolicySaveClicked = False
        Me.PolicyControl35.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl35.PolicyStateOnDB = False
        Me.PolicyControl35.PolicyStateOnScreen = False
        Me.PolicyControl35.PolicyTempBlockDelay = 0
        Me.PolicyControl35.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl35.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and Enable NetBios on all computers at this locatio" &
    "n."
        Me.PolicyControl35.PolicyUndoUnalignedConfirmation = "Select OK to Enable NetBios on all computers at this location."
        Me.PolicyControl35.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl35.supportsTempUndo = True
        Me.PolicyControl35.TabIndex = 4
        Me.PolicyControl35.Tag = "40"
        Me.PolicyControl35.TargetsAllComputers = True
        '
        'PolicyControl34
        '
        Me.PolicyControl34.associatedText1 = Nothing
        Me.PolicyControl34.associatedText2 = Nothing
        Me.PolicyControl34.associatedText3 = Nothing
        Me.PolicyControl34.ClickMe = False
        Me.PolicyControl34.HasDependents = False
        Me.PolicyControl34.isDisabled = False
        Me.PolicyControl34.IsInUndoProcess = False
        Me.PolicyControl34.Location = New System.Drawing.Point(0, 390)
        Me.PolicyControl34.Name = "PolicyControl34"
        Me.PolicyControl34.NamedDependents = Nothing
        Me.PolicyControl34.PolicyDateOnDB = Nothing
        Me.PolicyControl34.PolicyDateOnScreen = Nothing
        Me.PolicyControl34.PolicyDBTableName = "twnDisableNTLMv1"
        Me.PolicyControl34.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl34.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any " &
    "values and is not recommended - consider an UNDO instead."
        Me.PolicyControl34.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being u" &
    "ndone.  Inconsistent settings may result."
        Me.PolicyControl34.PolicyDescriptionOn = "All computers at this location have disabled LM NTLM v1 authentication."
        Me.PolicyControl34.PolicyDescriptionOnNotSaved = "When saved, all computers at this location will disable LM NTLM v1 authentication."
        Me.PolicyControl34.PolicyDisplayName = "Disable LM NTLM v1"
        Me.PolicyControl34.PolicyExtraData1 = Nothing
        Me.PolicyControl34.PolicyExtraData2 = Nothing
        Me.PolicyControl34.PolicyExtraData3 = Nothing
        Me.PolicyControl34.PolicyGroupGuid = Nothing
        Me.PolicyControl34.PolicyInTempBlock = False
        Me.PolicyControl34.PolicyLTScriptGuid = Nothing
        Me.PolicyControl34.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl34.PolicySaveClicked = False
        Me.PolicyControl34.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl34.PolicyStateOnDB = False
        Me.PolicyControl34.PolicyStateOnScreen = False
        Me.PolicyControl34.PolicyTempBlockDelay = 0
        Me.PolicyControl34.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl34.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and Enable LM NTLM v1 on all computers at this loc" &
    "ation."
        Me.PolicyControl34.PolicyUndoUnalignedConfirmation = "Select OK to Enable LM NTLM v1 on all computers at this location."
        Me.PolicyControl34.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl34.supportsTempUndo = True
        Me.PolicyControl34.TabIndex = 3
        Me.PolicyControl34.Tag = "39"
        Me.PolicyControl34.TargetsAllComputers = True
        '
        'PolicyControl33
        '
        Me.PolicyControl33.associatedText1 = Nothing
        Me.PolicyControl33.associatedText2 = Nothing
        Me.PolicyControl33.associatedText3 = Nothing
        Me.PolicyControl33.ClickMe = False
        Me.PolicyControl33.HasDependents = False
        Me.PolicyControl33.isDisabled = False
        Me.PolicyControl33.IsInUndoProcess = False
        Me.PolicyControl33.Location = New System.Drawing.Point(0, 295)
        Me.PolicyControl33.Name = "PolicyControl33"
        Me.PolicyControl33.NamedDependents = Nothing
        Me.PolicyControl33.PolicyDateOnDB = Nothing
        Me.PolicyControl33.PolicyDateOnScreen = Nothing
        Me.PolicyControl33.PolicyDBTableName = "twnAuditNTLM"
        Me.PolicyControl33.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl33.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any " &
    "values and is not recommended - consider an UNDO instead."
        Me.PolicyControl33.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being u" &
    "ndone.  Inconsistent settings may result."
        Me.PolicyControl33.PolicyDescriptionOn = "All computers at this location are auditing all NTLM communications to the local " &
    "event log."
        Me.PolicyControl33.PolicyDescriptionOnNotSaved = "When saved, all computers at this location will audit all NTLM communications to the lo" &
    "cal event log."
        Me.PolicyControl33.PolicyDisplayName = "Audit All NTLM Traffic"
        Me.PolicyControl33.PolicyExtraData1 = Nothing
        Me.PolicyControl33.PolicyExtraData2 = Nothing
        Me.PolicyControl33.PolicyExtraData3 = Nothing
        Me.PolicyControl33.PolicyGroupGuid = Nothing
        Me.PolicyControl33.PolicyInTempBlock = False
        Me.PolicyControl33.PolicyLTScriptGuid = Nothing
        Me.PolicyControl33.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl33.PolicySaveClicked = False
        Me.PolicyControl33.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl33.PolicyStateOnDB = False
        Me.PolicyControl33.PolicyStateOnScreen = False
        Me.PolicyControl33.PolicyTempBlockDelay = 0
        Me.PolicyControl33.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl33.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and Stop Auditing of All NTLM Traffic on all compu" &
    "ters at this location."
        Me.PolicyControl33.PolicyUndoUnalignedConfirmation = "Select OK to Stop Auditing of All NTLM Traffic on all computers at this location."
        Me.PolicyControl33.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl33.supportsTempUndo = False
        Me.PolicyControl33.TabIndex = 2
        Me.PolicyControl33.Tag = "38"
        Me.PolicyControl33.TargetsAllComputers = True
        '
        'PolicyControl32
        '
        Me.PolicyControl32.associatedText1 = Nothing
        Me.PolicyControl32.associatedText2 = Nothing
        Me.PolicyControl32.associatedText3 = Nothing
        Me.PolicyControl32.ClickMe = False
        Me.PolicyControl32.HasDependents = False
        Me.PolicyControl32.isDisabled = False
        Me.PolicyControl32.IsInUndoProcess = False
        Me.PolicyControl32.Location = New System.Drawing.Point(0, 200)
        Me.PolicyControl32.Name = "PolicyControl32"
        Me.PolicyControl32.NamedDependents = Nothing
        Me.PolicyControl32.PolicyDateOnDB = Nothing
        Me.PolicyControl32.PolicyDateOnScreen = Nothing
        Me.PolicyControl32.PolicyDBTableName = "twnDisableLmHash"
        Me.PolicyControl32.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl32.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any " &
    "values and is not recommended - consider an UNDO instead."
        Me.PolicyControl32.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being u" &
    "ndone.  Inconsistent settings may result."
        Me.PolicyControl32.PolicyDescriptionOn = "All computers at this location have disabled the local LM hash storage."
        Me.PolicyControl32.PolicyDescriptionOnNotSaved = "When saved, all computers at this location will disable the local LM hash storage."
        Me.PolicyControl32.PolicyDisplayName = "Disable Local LM Hash Storage"
        Me.PolicyControl32.PolicyExtraData1 = Nothing
        Me.PolicyControl32.PolicyExtraData2 = Nothing
        Me.PolicyControl32.PolicyExtraData3 = Nothing
        Me.PolicyControl32.PolicyGroupGuid = Nothing
        Me.PolicyControl32.PolicyInTempBlock = False
        Me.PolicyControl32.PolicyLTScriptGuid = Nothing
        Me.PolicyControl32.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl32.PolicySaveClicked = False
        Me.PolicyControl32.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl32.PolicyStateOnDB = False
        Me.PolicyControl32.PolicyStateOnScreen = False
        Me.PolicyControl32.PolicyTempBlockDelay = 0
        Me.PolicyControl32.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl32.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and Enable LM Hash Storage all computers at this l" &
    "ocation."
        Me.PolicyControl32.PolicyUndoUnalignedConfirmation = "Select OK to Enable LM Hash Storage on all computers at this location."
        Me.PolicyControl32.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl32.supportsTempUndo = True
        Me.PolicyControl32.TabIndex = 1
        Me.PolicyControl32.Tag = "37"
        Me.PolicyControl32.TargetsAllComputers = True
        '
        'PolicyControl31
        '
        Me.PolicyControl31.associatedText1 = Nothing
        Me.PolicyControl31.associatedText2 = Nothing
        Me.PolicyControl31.associatedText3 = Nothing
        Me.PolicyControl31.ClickMe = False
        Me.PolicyControl31.HasDependents = False
        Me.PolicyControl31.isDisabled = False
        Me.PolicyControl31.IsInUndoProcess = False
        Me.PolicyControl31.Location = New System.Drawing.Point(0, 10)
        Me.PolicyControl31.Name = "PolicyControl31"
        Me.PolicyControl31.NamedDependents = Nothing
        Me.PolicyControl31.PolicyDateOnDB = Nothing
        Me.PolicyControl31.PolicyDateOnScreen = Nothing
        Me.PolicyControl31.PolicyDBTableName = "twtEnableWksFirewall"
        Me.PolicyControl31.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl31.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any " &
    "values and is not recommended - consider an UNDO instead."
        Me.PolicyControl31.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being u" &
    "ndone.  Inconsistent settings may result."
        Me.PolicyControl31.PolicyDescriptionOn = "All workstation computers at this location are running the Windows firewall<EDF1>"
        Me.PolicyControl31.PolicyDescriptionOnNotSaved = "When saved, all workstations at this location will run the Windows firewall<EDF1>"
        Me.PolicyControl31.PolicyDisplayName = "Enable Windows Firewall - Workstations*"
        Me.PolicyControl31.PolicyExtraData1 = Nothing
        Me.PolicyControl31.PolicyExtraData2 = Nothing
        Me.PolicyControl31.PolicyExtraData3 = Nothing
        Me.PolicyControl31.PolicyGroupGuid = Nothing
        Me.PolicyControl31.PolicyInTempBlock = False
        Me.PolicyControl31.PolicyLTScriptGuid = Nothing
        Me.PolicyControl31.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl31.PolicySaveClicked = False
        Me.PolicyControl31.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl31.PolicyStateOnDB = False
        Me.PolicyControl31.PolicyStateOnScreen = False
        Me.PolicyControl31.PolicyTempBlockDelay = 0
        Me.PolicyControl31.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl31.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and remove Windows Firewall Settings from all wo" &
    "rkstation computers at this location."
        Me.PolicyControl31.PolicyUndoUnalignedConfirmation = "Select OK to remove Windows Firewall Settings from all workstation computers at th" &
    "is location."
        Me.PolicyControl31.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl31.supportsTempUndo = True
        Me.PolicyControl31.TabIndex = 0
        Me.PolicyControl31.Tag = "35"
        Me.PolicyControl31.TargetsAllComputers = False
        '
        'LabelNeverNotify
        '
        Me.LabelNeverNotify.AutoSize = True
        Me.LabelNeverNotify.Location = New System.Drawing.Point(104, 874)
        Me.LabelNeverNotify.Name = "LabelNeverNotify"
        Me.LabelNeverNotify.Size = New System.Drawing.Size(64, 13)
        Me.LabelNeverNotify.TabIndex = 53
        Me.LabelNeverNotify.Text = "Never notify"
        '
        'LabelAlwaysNotify
        '
        Me.LabelAlwaysNotify.AutoSize = True
        Me.LabelAlwaysNotify.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAlwaysNotify.Location = New System.Drawing.Point(97, 740)
        Me.LabelAlwaysNotify.Name = "LabelAlwaysNotify"
        Me.LabelAlwaysNotify.Size = New System.Drawing.Size(75, 14)
        Me.LabelAlwaysNotify.TabIndex = 52
        Me.LabelAlwaysNotify.Text = "Always notify"
        '
        'btnSave
        '
        Me.btnSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSave.FlatAppearance.BorderSize = 0
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Image = My.Resources.Resources.save_white
        Me.btnSave.Location = New System.Drawing.Point(738, 358)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(125, 41)
        Me.btnSave.TabIndex = 19
        Me.btnSave.UseVisualStyleBackColor = True
        Me.btnSave.Visible = False
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(86, 210)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox2.Size = New System.Drawing.Size(220, 20)
        Me.TextBox2.TabIndex = 4
        Me.TextBox2.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(87, 80)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(220, 20)
        Me.TextBox1.TabIndex = 3
        Me.TextBox1.Visible = False
        '
        'PanelLocalAdminAcctMgmt
        '
        Me.PanelLocalAdminAcctMgmt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelLocalAdminAcctMgmt.AutoScroll = True
        Me.PanelLocalAdminAcctMgmt.BackColor = System.Drawing.Color.White
        Me.PanelLocalAdminAcctMgmt.Controls.Add(Me.CheckBox55b)
        Me.PanelLocalAdminAcctMgmt.Controls.Add(Me.CheckBox2b)
        Me.PanelLocalAdminAcctMgmt.Controls.Add(Me.PolicyControl3)
        Me.PanelLocalAdminAcctMgmt.Controls.Add(Me.CheckBox55a)
        Me.PanelLocalAdminAcctMgmt.Controls.Add(Me.Label55b)
        Me.PanelLocalAdminAcctMgmt.Controls.Add(Me.Label55a)
        Me.PanelLocalAdminAcctMgmt.Controls.Add(Me.TrackBar55b)
        Me.PanelLocalAdminAcctMgmt.Controls.Add(Me.TrackBar55a)
        Me.PanelLocalAdminAcctMgmt.Controls.Add(Me.PolicyControl55)
        Me.PanelLocalAdminAcctMgmt.Controls.Add(Me.CheckBox1b)
        Me.PanelLocalAdminAcctMgmt.Controls.Add(Me.CheckBox2a)
        Me.PanelLocalAdminAcctMgmt.Controls.Add(Me.CheckBox1a)
        Me.PanelLocalAdminAcctMgmt.Controls.Add(Me.PolicyControl47)
        Me.PanelLocalAdminAcctMgmt.Controls.Add(Me.PolicyControl20)
        Me.PanelLocalAdminAcctMgmt.Controls.Add(Me.TextBox2)
        Me.PanelLocalAdminAcctMgmt.Controls.Add(Me.TextBox1)
        Me.PanelLocalAdminAcctMgmt.Controls.Add(Me.PolicyControl2)
        Me.PanelLocalAdminAcctMgmt.Controls.Add(Me.PolicyControl1)
        Me.PanelLocalAdminAcctMgmt.Location = New System.Drawing.Point(323, 0)
        Me.PanelLocalAdminAcctMgmt.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelLocalAdminAcctMgmt.Name = "PanelLocalAdminAcctMgmt"
        Me.PanelLocalAdminAcctMgmt.Size = New System.Drawing.Size(1472, 1200)
        Me.PanelLocalAdminAcctMgmt.TabIndex = 18
        '
        'CheckBox55b
        '
        Me.CheckBox55b.AutoSize = True
        Me.CheckBox55b.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox55b.Location = New System.Drawing.Point(69, 366)
        Me.CheckBox55b.Name = "CheckBox55b"
        Me.CheckBox55b.Size = New System.Drawing.Size(205, 18)
        Me.CheckBox55b.TabIndex = 24
        Me.CheckBox55b.Text = "Use Admin Account Override Setting"
        Me.CheckBox55b.UseVisualStyleBackColor = True
        Me.CheckBox55b.Visible = False
        '
        'CheckBox2b
        '
        Me.CheckBox2b.AutoSize = True
        Me.CheckBox2b.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox2b.Location = New System.Drawing.Point(69, 253)
        Me.CheckBox2b.Name = "CheckBox2b"
        Me.CheckBox2b.Size = New System.Drawing.Size(205, 18)
        Me.CheckBox2b.TabIndex = 23
        Me.CheckBox2b.Text = "Use Admin Account Override Setting"
        Me.CheckBox2b.UseVisualStyleBackColor = True
        Me.CheckBox2b.Visible = False
        '
        'PolicyControl3
        '
        Me.PolicyControl3.associatedText1 = Nothing
        Me.PolicyControl3.associatedText2 = Nothing
        Me.PolicyControl3.associatedText3 = Nothing
        Me.PolicyControl3.ClickMe = False
        Me.PolicyControl3.HasDependents = False
        Me.PolicyControl3.isDisabled = False
        Me.PolicyControl3.IsInUndoProcess = False
        Me.PolicyControl3.Location = New System.Drawing.Point(0, 390)
        Me.PolicyControl3.Name = "PolicyControl3"
        Me.PolicyControl3.NamedDependents = Nothing
        Me.PolicyControl3.PolicyDateOnDB = Nothing
        Me.PolicyControl3.PolicyDateOnScreen = Nothing
        Me.PolicyControl3.PolicyDBTableName = "twcDisableLocalAdministratorAccount"
        Me.PolicyControl3.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl3.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any " &
    "values and is not recommended - consider an UNDO instead."
        Me.PolicyControl3.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being u" &
    "ndone.  Inconsistent settings may result."
        Me.PolicyControl3.PolicyDescriptionOn = "All workstation computers at this location have the Local Administrator account " &
    "disabled."
        Me.PolicyControl3.PolicyDescriptionOnNotSaved = "When saved, all workstation computers at this location will have the Local Administrator" &
    " account disabled."
        Me.PolicyControl3.PolicyDisplayName = "Disable Local Administrator Account*"
        Me.PolicyControl3.PolicyExtraData1 = Nothing
        Me.PolicyControl3.PolicyExtraData2 = Nothing
        Me.PolicyControl3.PolicyExtraData3 = Nothing
        Me.PolicyControl3.PolicyGroupGuid = Nothing
        Me.PolicyControl3.PolicyInTempBlock = False
        Me.PolicyControl3.PolicyLTScriptGuid = Nothing
        Me.PolicyControl3.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl3.PolicySaveClicked = False
        Me.PolicyControl3.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl3.PolicyStateOnDB = False
        Me.PolicyControl3.PolicyStateOnScreen = False
        Me.PolicyControl3.PolicyTempBlockDelay = 0
        Me.PolicyControl3.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl3.PolicyUndoConfirmationDialogue = "Press OK to enable the Administrator Account on all workstation computers at this l" &
    "ocation and remove the policy from the location."
        Me.PolicyControl3.PolicyUndoUnalignedConfirmation = "Press OK to enable the Administrator Account on all workstation computers at this " &
    "location."
        Me.PolicyControl3.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl3.supportsTempUndo = True
        Me.PolicyControl3.TabIndex = 2
        Me.PolicyControl3.Tag = "4"
        Me.PolicyControl3.TargetsAllComputers = False
        '
        'CheckBox55a
        '
        Me.CheckBox55a.AutoSize = True
        Me.CheckBox55a.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox55a.Location = New System.Drawing.Point(69, 346)
        Me.CheckBox55a.Name = "CheckBox55a"
        Me.CheckBox55a.Size = New System.Drawing.Size(256, 18)
        Me.CheckBox55a.TabIndex = 22
        Me.CheckBox55a.Text = "Auto-Enable Administrator account if disabled."
        Me.CheckBox55a.UseVisualStyleBackColor = True
        Me.CheckBox55a.Visible = False
        '
        'Label55b
        '
        Me.Label55b.AutoSize = True
        Me.Label55b.Location = New System.Drawing.Point(460, 343)
        Me.Label55b.Name = "Label55b"
        Me.Label55b.Size = New System.Drawing.Size(117, 13)
        Me.Label55b.TabIndex = 21
        Me.Label55b.Text = "Password Life (in Days)"
        Me.Label55b.Visible = False
        '
        'Label55a
        '
        Me.Label55a.AutoSize = True
        Me.Label55a.Location = New System.Drawing.Point(340, 343)
        Me.Label55a.Name = "Label55a"
        Me.Label55a.Size = New System.Drawing.Size(89, 13)
        Me.Label55a.TabIndex = 20
        Me.Label55a.Text = "Password Length"
        Me.Label55a.Visible = False
        '
        'TrackBar55b
        '
        Me.TrackBar55b.Location = New System.Drawing.Point(467, 359)
        Me.TrackBar55b.Maximum = 90
        Me.TrackBar55b.Minimum = 5
        Me.TrackBar55b.Name = "TrackBar55b"
        Me.TrackBar55b.Size = New System.Drawing.Size(104, 45)
        Me.TrackBar55b.TabIndex = 19
        Me.TrackBar55b.TickFrequency = 8
        Me.TrackBar55b.Value = 5
        Me.TrackBar55b.Visible = False
        '
        'TrackBar55a
        '
        Me.TrackBar55a.Location = New System.Drawing.Point(333, 359)
        Me.TrackBar55a.Maximum = 30
        Me.TrackBar55a.Minimum = 8
        Me.TrackBar55a.Name = "TrackBar55a"
        Me.TrackBar55a.Size = New System.Drawing.Size(104, 45)
        Me.TrackBar55a.TabIndex = 18
        Me.TrackBar55a.TickFrequency = 2
        Me.TrackBar55a.Value = 8
        Me.TrackBar55a.Visible = False
        '
        'PolicyControl55
        '
        Me.PolicyControl55.associatedText1 = Nothing
        Me.PolicyControl55.associatedText2 = Nothing
        Me.PolicyControl55.associatedText3 = Nothing
        Me.PolicyControl55.ClickMe = False
        Me.PolicyControl55.HasDependents = False
        Me.PolicyControl55.isDisabled = False
        Me.PolicyControl55.IsInUndoProcess = False
        Me.PolicyControl55.Location = New System.Drawing.Point(0, 271)
        Me.PolicyControl55.Name = "PolicyControl55"
        Me.PolicyControl55.NamedDependents = Nothing
        Me.PolicyControl55.PolicyDateOnDB = Nothing
        Me.PolicyControl55.PolicyDateOnScreen = Nothing
        Me.PolicyControl55.PolicyDBTableName = "twnEnableTWAPS"
        Me.PolicyControl55.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl55.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any " &
    "values and is not recommended - consider an UNDO instead."
        Me.PolicyControl55.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being u" &
    "ndone.  Inconsistent settings may result."
        Me.PolicyControl55.PolicyDescriptionOn = "All Built-In Local Administator passwords are set with a random password <EDF1> cha" &
    "racters in length which will change every <EDF2> days."
        Me.PolicyControl55.PolicyDescriptionOnNotSaved = "On save, all Built-In Local Administator passwords will be set with a random password " &
    "<EDF1> characters in length & changed every <EDF2> days."
        Me.PolicyControl55.PolicyDisplayName = "BriteRen Administrator Password System*"
        Me.PolicyControl55.PolicyExtraData1 = Nothing
        Me.PolicyControl55.PolicyExtraData2 = Nothing
        Me.PolicyControl55.PolicyExtraData3 = Nothing
        Me.PolicyControl55.PolicyGroupGuid = Nothing
        Me.PolicyControl55.PolicyInTempBlock = False
        Me.PolicyControl55.PolicyLTScriptGuid = Nothing
        Me.PolicyControl55.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl55.PolicySaveClicked = False
        Me.PolicyControl55.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl55.PolicyStateOnDB = False
        Me.PolicyControl55.PolicyStateOnScreen = False
        Me.PolicyControl55.PolicyTempBlockDelay = 0
        Me.PolicyControl55.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl55.PolicyUndoConfirmationDialogue = "Click OK to clear this policy."
        Me.PolicyControl55.PolicyUndoUnalignedConfirmation = "Click OK to clear this policy."
        Me.PolicyControl55.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl55.supportsTempUndo = False
        Me.PolicyControl55.TabIndex = 17
        Me.PolicyControl55.Tag = "56"
        Me.PolicyControl55.TargetsAllComputers = True
        '
        'CheckBox1b
        '
        Me.CheckBox1b.AutoSize = True
        Me.CheckBox1b.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1b.Location = New System.Drawing.Point(335, 106)
        Me.CheckBox1b.Name = "CheckBox1b"
        Me.CheckBox1b.Size = New System.Drawing.Size(257, 18)
        Me.CheckBox1b.TabIndex = 16
        Me.CheckBox1b.Text = "Hide Administrator Account from Logon Screen"
        Me.CheckBox1b.UseVisualStyleBackColor = True
        Me.CheckBox1b.Visible = False
        '
        'CheckBox2a
        '
        Me.CheckBox2a.AutoSize = True
        Me.CheckBox2a.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox2a.Location = New System.Drawing.Point(69, 236)
        Me.CheckBox2a.Name = "CheckBox2a"
        Me.CheckBox2a.Size = New System.Drawing.Size(256, 18)
        Me.CheckBox2a.TabIndex = 15
        Me.CheckBox2a.Text = "Auto-Enable Administrator account if disabled."
        Me.CheckBox2a.UseVisualStyleBackColor = True
        Me.CheckBox2a.Visible = False
        '
        'CheckBox1a
        '
        Me.CheckBox1a.AutoSize = True
        Me.CheckBox1a.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1a.Location = New System.Drawing.Point(69, 106)
        Me.CheckBox1a.Name = "CheckBox1a"
        Me.CheckBox1a.Size = New System.Drawing.Size(256, 18)
        Me.CheckBox1a.TabIndex = 14
        Me.CheckBox1a.Text = "Auto-Enable Administrator account if disabled."
        Me.CheckBox1a.UseVisualStyleBackColor = True
        Me.CheckBox1a.Visible = False
        '
        'PolicyControl47
        '
        Me.PolicyControl47.associatedText1 = Nothing
        Me.PolicyControl47.associatedText2 = Nothing
        Me.PolicyControl47.associatedText3 = Nothing
        Me.PolicyControl47.ClickMe = False
        Me.PolicyControl47.HasDependents = False
        Me.PolicyControl47.isDisabled = False
        Me.PolicyControl47.IsInUndoProcess = False
        Me.PolicyControl47.Location = New System.Drawing.Point(0, 485)
        Me.PolicyControl47.Name = "PolicyControl47"
        Me.PolicyControl47.NamedDependents = Nothing
        Me.PolicyControl47.PolicyDateOnDB = Nothing
        Me.PolicyControl47.PolicyDateOnScreen = Nothing
        Me.PolicyControl47.PolicyDBTableName = "twnDisableGuestAcct"
        Me.PolicyControl47.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl47.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any " &
    "values and is not recommended - consider an UNDO instead."
        Me.PolicyControl47.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being u" &
    "ndone.  Inconsistent settings may result."
        Me.PolicyControl47.PolicyDescriptionOn = "All computers at this location have the Local Guest account disabled."
        Me.PolicyControl47.PolicyDescriptionOnNotSaved = "When saved, all computers at this location will have the Local Guest account disabled" &
    "."
        Me.PolicyControl47.PolicyDisplayName = "Disable Guest Account"
        Me.PolicyControl47.PolicyExtraData1 = Nothing
        Me.PolicyControl47.PolicyExtraData2 = Nothing
        Me.PolicyControl47.PolicyExtraData3 = Nothing
        Me.PolicyControl47.PolicyGroupGuid = Nothing
        Me.PolicyControl47.PolicyInTempBlock = False
        Me.PolicyControl47.PolicyLTScriptGuid = Nothing
        Me.PolicyControl47.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl47.PolicySaveClicked = False
        Me.PolicyControl47.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl47.PolicyStateOnDB = False
        Me.PolicyControl47.PolicyStateOnScreen = False
        Me.PolicyControl47.PolicyTempBlockDelay = 0
        Me.PolicyControl47.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl47.PolicyUndoConfirmationDialogue = "Click OK to clear this policy."
        Me.PolicyControl47.PolicyUndoUnalignedConfirmation = "Click OK to clear this policy."
        Me.PolicyControl47.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl47.supportsTempUndo = False
        Me.PolicyControl47.TabIndex = 13
        Me.PolicyControl47.Tag = "51"
        Me.PolicyControl47.TargetsAllComputers = True
        '
        'PolicyControl20
        '
        Me.PolicyControl20.associatedText1 = Nothing
        Me.PolicyControl20.associatedText2 = Nothing
        Me.PolicyControl20.associatedText3 = Nothing
        Me.PolicyControl20.ClickMe = False
        Me.PolicyControl20.HasDependents = False
        Me.PolicyControl20.isDisabled = False
        Me.PolicyControl20.IsInUndoProcess = False
        Me.PolicyControl20.Location = New System.Drawing.Point(0, 580)
        Me.PolicyControl20.Name = "PolicyControl20"
        Me.PolicyControl20.NamedDependents = Nothing
        Me.PolicyControl20.PolicyDateOnDB = Nothing
        Me.PolicyControl20.PolicyDateOnScreen = Nothing
        Me.PolicyControl20.PolicyDBTableName = "twnBlockMsAccounts"
        Me.PolicyControl20.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl20.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any " &
    "values and is not recommended - consider an UNDO instead."
        Me.PolicyControl20.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being u" &
    "ndone.  Inconsistent settings may result."
        Me.PolicyControl20.PolicyDescriptionOn = "All computers at this location disallow logons from Microsoft accounts."
        Me.PolicyControl20.PolicyDescriptionOnNotSaved = "When saved, all computers at this location will not allow logons from Microsoft acco" &
    "unts."
        Me.PolicyControl20.PolicyDisplayName = "Disallow Microsoft Accounts"
        Me.PolicyControl20.PolicyExtraData1 = Nothing
        Me.PolicyControl20.PolicyExtraData2 = Nothing
        Me.PolicyControl20.PolicyExtraData3 = Nothing
        Me.PolicyControl20.PolicyGroupGuid = Nothing
        Me.PolicyControl20.PolicyInTempBlock = False
        Me.PolicyControl20.PolicyLTScriptGuid = Nothing
        Me.PolicyControl20.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl20.PolicySaveClicked = False
        Me.PolicyControl20.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl20.PolicyStateOnDB = False
        Me.PolicyControl20.PolicyStateOnScreen = False
        Me.PolicyControl20.PolicyTempBlockDelay = 0
        Me.PolicyControl20.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl20.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and Enable Microsoft Accounts on all computers at " &
    "this location."
        Me.PolicyControl20.PolicyUndoUnalignedConfirmation = "Select OK to Enable Microsoft Accounts on all computers at this location."
        Me.PolicyControl20.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl20.supportsTempUndo = True
        Me.PolicyControl20.TabIndex = 12
        Me.PolicyControl20.Tag = "52"
        Me.PolicyControl20.TargetsAllComputers = True
        '
        'PolicyControl2
        '
        Me.PolicyControl2.associatedText1 = Nothing
        Me.PolicyControl2.associatedText2 = Nothing
        Me.PolicyControl2.associatedText3 = Nothing
        Me.PolicyControl2.ClickMe = False
        Me.PolicyControl2.HasDependents = False
        Me.PolicyControl2.isDisabled = False
        Me.PolicyControl2.IsInUndoProcess = False
        Me.PolicyControl2.Location = New System.Drawing.Point(0, 135)
        Me.PolicyControl2.Name = "PolicyControl2"
        Me.PolicyControl2.NamedDependents = Nothing
        Me.PolicyControl2.PolicyDateOnDB = Nothing
        Me.PolicyControl2.PolicyDateOnScreen = Nothing
        Me.PolicyControl2.PolicyDBTableName = "twtLocalAdministratorNewName"
        Me.PolicyControl2.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl2.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any " &
    "values and is not recommended - consider an UNDO instead."
        Me.PolicyControl2.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being u" &
    "ndone.  Inconsistent settings may result."
        Me.PolicyControl2.PolicyDescriptionOn = "All workstation Local Administrator accounts at this location are using the pas" &
    "sword (mouseover to display):"
        Me.PolicyControl2.PolicyDescriptionOnNotSaved = "When saved, all workstation Local Administrator accounts at this location will use the p" &
    "assword (mouseover to display):"
        Me.PolicyControl2.PolicyDisplayName = "Set Local Administrator Password*"
        Me.PolicyControl2.PolicyExtraData1 = Nothing
        Me.PolicyControl2.PolicyExtraData2 = Nothing
        Me.PolicyControl2.PolicyExtraData3 = Nothing
        Me.PolicyControl2.PolicyGroupGuid = Nothing
        Me.PolicyControl2.PolicyInTempBlock = False
        Me.PolicyControl2.PolicyLTScriptGuid = Nothing
        Me.PolicyControl2.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl2.PolicySaveClicked = False
        Me.PolicyControl2.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl2.PolicyStateOnDB = False
        Me.PolicyControl2.PolicyStateOnScreen = False
        Me.PolicyControl2.PolicyTempBlockDelay = 0
        Me.PolicyControl2.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl2.PolicyUndoConfirmationDialogue = "Click OK to clear this policy."
        Me.PolicyControl2.PolicyUndoUnalignedConfirmation = "Click OK to clear this policy."
        Me.PolicyControl2.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl2.supportsTempUndo = False
        Me.PolicyControl2.TabIndex = 1
        Me.PolicyControl2.Tag = "3"
        Me.PolicyControl2.TargetsAllComputers = False
        '
        'PolicyControl1
        '
        Me.PolicyControl1.associatedText1 = Nothing
        Me.PolicyControl1.associatedText2 = Nothing
        Me.PolicyControl1.associatedText3 = Nothing
        Me.PolicyControl1.ClickMe = False
        Me.PolicyControl1.HasDependents = False
        Me.PolicyControl1.isDisabled = False
        Me.PolicyControl1.IsInUndoProcess = False
        Me.PolicyControl1.Location = New System.Drawing.Point(0, 10)
        Me.PolicyControl1.Name = "PolicyControl1"
        Me.PolicyControl1.NamedDependents = Nothing
        Me.PolicyControl1.PolicyDateOnDB = Nothing
        Me.PolicyControl1.PolicyDateOnScreen = Nothing
        Me.PolicyControl1.PolicyDBTableName = "twtLocalAdministratorAccountName"
        Me.PolicyControl1.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl1.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any " &
    "values and is not recommended - consider an UNDO instead."
        Me.PolicyControl1.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being u" &
    "ndone.  Inconsistent settings may result."
        Me.PolicyControl1.PolicyDescriptionOn = "All workstation computers at this location have the Local Administrator name of:"
        Me.PolicyControl1.PolicyDescriptionOnNotSaved = "When saved, all workstation computers at this location will have a Local Administrator" &
    " name of:"
        Me.PolicyControl1.PolicyDisplayName = "Rename Local Administrator Account*"
        Me.PolicyControl1.PolicyExtraData1 = Nothing
        Me.PolicyControl1.PolicyExtraData2 = Nothing
        Me.PolicyControl1.PolicyExtraData3 = Nothing
        Me.PolicyControl1.PolicyGroupGuid = Nothing
        Me.PolicyControl1.PolicyInTempBlock = False
        Me.PolicyControl1.PolicyLTScriptGuid = Nothing
        Me.PolicyControl1.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl1.PolicySaveClicked = False
        Me.PolicyControl1.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl1.PolicyStateOnDB = False
        Me.PolicyControl1.PolicyStateOnScreen = False
        Me.PolicyControl1.PolicyTempBlockDelay = 0
        Me.PolicyControl1.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl1.PolicyUndoConfirmationDialogue = "Press OK to reset the Administrator Account name back to default and remove the pol" &
    "icy from the location."
    End Sub
End Class

Partial Class ucLocationScreen
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        '
        'CheckBox29k
        '
        Me.CheckBox29k.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox29k.Location = New System.Drawing.Point(55, 270)
        Me.CheckBox29k.Name = "CheckBox29k"
        Me.CheckBox29k.Size = New System.Drawing.Size(112, 20)
        Me.CheckBox29k.TabIndex = 27
        Me.CheckBox29k.Text = "     Proton Mail"
        Me.CheckBox29k.UseVisualStyleBackColor = True
        '
        'CheckBox29h
        '
        Me.CheckBox29h.AutoSize = True
        Me.CheckBox29h.Enabled = False
        Me.CheckBox29h.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox29h.Location = New System.Drawing.Point(375, 230)
        Me.CheckBox29h.Name = "CheckBox29h"
        Me.CheckBox29h.Size = New System.Drawing.Size(122, 20)
        Me.CheckBox29h.TabIndex = 26
        Me.CheckBox29h.Text = "     Google Inbox"
        Me.CheckBox29h.UseVisualStyleBackColor = True
        '
        'CheckBox29g
        '
        Me.CheckBox29g.AutoSize = True
        Me.CheckBox29g.Enabled = False
        Me.CheckBox29g.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox29g.Location = New System.Drawing.Point(215, 230)
        Me.CheckBox29g.Name = "CheckBox29g"
        Me.CheckBox29g.Size = New System.Drawing.Size(125, 20)
        Me.CheckBox29g.TabIndex = 25
        Me.CheckBox29g.Text = "     Windows Live"
        Me.CheckBox29g.UseVisualStyleBackColor = True
        '
        'CheckBox29f
        '
        Me.CheckBox29f.AutoSize = True
        Me.CheckBox29f.Enabled = False
        Me.CheckBox29f.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox29f.Location = New System.Drawing.Point(55, 230)
        Me.CheckBox29f.Name = "CheckBox29f"
        Me.CheckBox29f.Size = New System.Drawing.Size(82, 20)
        Me.CheckBox29f.TabIndex = 24
        Me.CheckBox29f.Text = "     iCloud"
        Me.CheckBox29f.UseVisualStyleBackColor = True
        '
        'CheckBox29c
        '
        Me.CheckBox29c.AutoSize = True
        Me.CheckBox29c.Enabled = False
        Me.CheckBox29c.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox29c.Location = New System.Drawing.Point(375, 190)
        Me.CheckBox29c.Name = "CheckBox29c"
        Me.CheckBox29c.Size = New System.Drawing.Size(120, 20)
        Me.CheckBox29c.TabIndex = 23
        Me.CheckBox29c.Text = "     Outlook.com"
        Me.CheckBox29c.UseVisualStyleBackColor = True
        '
        'CheckBox29b
        '
        Me.CheckBox29b.AutoSize = True
        Me.CheckBox29b.Enabled = False
        Me.CheckBox29b.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox29b.Location = New System.Drawing.Point(215, 190)
        Me.CheckBox29b.Name = "CheckBox29b"
        Me.CheckBox29b.Size = New System.Drawing.Size(82, 20)
        Me.CheckBox29b.TabIndex = 22
        Me.CheckBox29b.Text = "     Yahoo"
        Me.CheckBox29b.UseVisualStyleBackColor = True
        '
        'CheckBox29a
        '
        Me.CheckBox29a.AutoSize = True
        Me.CheckBox29a.Enabled = False
        Me.CheckBox29a.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox29a.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.CheckBox29a.Location = New System.Drawing.Point(55, 190)
        Me.CheckBox29a.Name = "CheckBox29a"
        Me.CheckBox29a.Size = New System.Drawing.Size(80, 20)
        Me.CheckBox29a.TabIndex = 21
        Me.CheckBox29a.Text = "     Gmail"
        Me.CheckBox29a.UseVisualStyleBackColor = True
        '
        'PolicyControl50
        '
        Me.PolicyControl50.associatedText1 = Nothing
        Me.PolicyControl50.associatedText2 = Nothing
        Me.PolicyControl50.associatedText3 = Nothing
        Me.PolicyControl50.ClickMe = False
        Me.PolicyControl50.HasDependents = False
        Me.PolicyControl50.isDisabled = False
        Me.PolicyControl50.IsInUndoProcess = False
        Me.PolicyControl50.Location = New System.Drawing.Point(0, 957)
        Me.PolicyControl50.Name = "PolicyControl50"
        Me.PolicyControl50.NamedDependents = Nothing
        Me.PolicyControl50.PolicyDateOnDB = Nothing
        Me.PolicyControl50.PolicyDateOnScreen = Nothing
        Me.PolicyControl50.PolicyDBTableName = "twnDisableOleInDocs"
        Me.PolicyControl50.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl50.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl50.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being " &
    "undone.  Inconsistent settings may result."
        Me.PolicyControl50.PolicyDescriptionOn = "Workstation computers at this location have disabled untrusted OLE objects in Offi" &
    "ce."
        Me.PolicyControl50.PolicyDescriptionOnNotSaved = "When saved, workstation computers at this location will disable untrusted OLE objects" &
    " in Office."
        Me.PolicyControl50.PolicyDisplayName = "Disable OLE in Office Documents*"
        Me.PolicyControl50.PolicyExtraData1 = Nothing
        Me.PolicyControl50.PolicyExtraData2 = Nothing
        Me.PolicyControl50.PolicyExtraData3 = Nothing
        Me.PolicyControl50.PolicyGroupGuid = Nothing
        Me.PolicyControl50.PolicyInTempBlock = False
        Me.PolicyControl50.PolicyLTScriptGuid = Nothing
        Me.PolicyControl50.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl50.PolicySaveClicked = False
        Me.PolicyControl50.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl50.PolicyStateOnDB = False
        Me.PolicyControl50.PolicyStateOnScreen = False
        Me.PolicyControl50.PolicyTempBlockDelay = 0
        Me.PolicyControl50.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl50.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and stop Preventing Untrusted OLE Office Objects " &
    "on all workstation computers at this location."
        Me.PolicyControl50.PolicyUndoUnalignedConfirmation = "Select OK to stop Preventing Untrusted OLE Office Objects on all workstation comp" &
    "uters at this location."
        Me.PolicyControl50.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl50.supportsTempUndo = True
        Me.PolicyControl50.TabIndex = 14
        Me.PolicyControl50.Tag = "34"
        Me.PolicyControl50.TargetsAllComputers = New System.Nullable(Of Boolean)(False)
        '
        'PolicyControl49
        '
        Me.PolicyControl49.associatedText1 = Nothing
        Me.PolicyControl49.associatedText2 = Nothing
        Me.PolicyControl49.associatedText3 = Nothing
        Me.PolicyControl49.ClickMe = False
        Me.PolicyControl49.HasDependents = False
        Me.PolicyControl49.isDisabled = False
        Me.PolicyControl49.IsInUndoProcess = False
        Me.PolicyControl49.Location = New System.Drawing.Point(0, 862)
        Me.PolicyControl49.Name = "PolicyControl49"
        Me.PolicyControl49.NamedDependents = Nothing
        Me.PolicyControl49.PolicyDateOnDB = Nothing
        Me.PolicyControl49.PolicyDateOnScreen = Nothing
        Me.PolicyControl49.PolicyDBTableName = "twnDisableOfficeMacro"
        Me.PolicyControl49.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl49.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl49.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being " &
    "undone.  Inconsistent settings may result."
        Me.PolicyControl49.PolicyDescriptionOn = "Workstation computers at this location are prevented from running downloaded Offic" &
    "e macros."
        Me.PolicyControl49.PolicyDescriptionOnNotSaved = "When saved, all workstation computers at this location will be prevented from runnin" &
    "g downloaded Office macros."
        Me.PolicyControl49.PolicyDisplayName = "Disable Office Macros from Internet*"
        Me.PolicyControl49.PolicyExtraData1 = Nothing
        Me.PolicyControl49.PolicyExtraData2 = Nothing
        Me.PolicyControl49.PolicyExtraData3 = Nothing
        Me.PolicyControl49.PolicyGroupGuid = Nothing
        Me.PolicyControl49.PolicyInTempBlock = False
        Me.PolicyControl49.PolicyLTScriptGuid = Nothing
        Me.PolicyControl49.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl49.PolicySaveClicked = False
        Me.PolicyControl49.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl49.PolicyStateOnDB = False
        Me.PolicyControl49.PolicyStateOnScreen = False
        Me.PolicyControl49.PolicyTempBlockDelay = 0
        Me.PolicyControl49.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl49.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and stop Preventing Exceution of Downloaded Office" &
    " Macros on all workstation computers at this location."
        Me.PolicyControl49.PolicyUndoUnalignedConfirmation = "Select OK to stop Preventing Exceution of Downloaded Office Macros on all workstat" &
    "ion computers at this location."
        Me.PolicyControl49.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl49.supportsTempUndo = True
        Me.PolicyControl49.TabIndex = 13
        Me.PolicyControl49.Tag = "33"
        Me.PolicyControl49.TargetsAllComputers = New System.Nullable(Of Boolean)(False)
        '
        'PolicyControl19
        '
        Me.PolicyControl19.associatedText1 = Nothing
        Me.PolicyControl19.associatedText2 = Nothing
        Me.PolicyControl19.associatedText3 = Nothing
        Me.PolicyControl19.ClickMe = False
        Me.PolicyControl19.HasDependents = False
        Me.PolicyControl19.isDisabled = False
        Me.PolicyControl19.IsInUndoProcess = False
        Me.PolicyControl19.Location = New System.Drawing.Point(0, 767)
        Me.PolicyControl19.Name = "PolicyControl19"
        Me.PolicyControl19.NamedDependents = Nothing
        Me.PolicyControl19.PolicyDateOnDB = Nothing
        Me.PolicyControl19.PolicyDateOnScreen = Nothing
        Me.PolicyControl19.PolicyDBTableName = "twnDisableAppStore"
        Me.PolicyControl19.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl19.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl19.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being " &
    "undone.  Inconsistent settings may result."
        Me.PolicyControl19.PolicyDescriptionOn = "Workstation computers at this location are blocked from access to the Apple App St" &
    "ore."
        Me.PolicyControl19.PolicyDescriptionOnNotSaved = "When saved, workstation computers at this location will be unable to access the Appl" &
    "e App Store."
        Me.PolicyControl19.PolicyDisplayName = "Disable Apple App Store*"
        Me.PolicyControl19.PolicyExtraData1 = Nothing
        Me.PolicyControl19.PolicyExtraData2 = Nothing
        Me.PolicyControl19.PolicyExtraData3 = Nothing
        Me.PolicyControl19.PolicyGroupGuid = Nothing
        Me.PolicyControl19.PolicyInTempBlock = False
        Me.PolicyControl19.PolicyLTScriptGuid = Nothing
        Me.PolicyControl19.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl19.PolicySaveClicked = False
        Me.PolicyControl19.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl19.PolicyStateOnDB = False
        Me.PolicyControl19.PolicyStateOnScreen = False
        Me.PolicyControl19.PolicyTempBlockDelay = 0
        Me.PolicyControl19.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl19.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and stop Disabling Apple App Store on all workstat" &
    "ion computers at this location."
        Me.PolicyControl19.PolicyUndoUnalignedConfirmation = "Select OK to stop Disabling Apple App Store on all workstation computers at this lo" &
    "cation."
        Me.PolicyControl19.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl19.supportsTempUndo = True
        Me.PolicyControl19.TabIndex = 12
        Me.PolicyControl19.Tag = "32"
        Me.PolicyControl19.TargetsAllComputers = New System.Nullable(Of Boolean)(False)
        '
        'PolicyControl18
        '
        Me.PolicyControl18.associatedText1 = Nothing
        Me.PolicyControl18.associatedText2 = Nothing
        Me.PolicyControl18.associatedText3 = Nothing
        Me.PolicyControl18.ClickMe = False
        Me.PolicyControl18.HasDependents = False
        Me.PolicyControl18.isDisabled = False
        Me.PolicyControl18.IsInUndoProcess = False
        Me.PolicyControl18.Location = New System.Drawing.Point(0, 672)
        Me.PolicyControl18.Name = "PolicyControl18"
        Me.PolicyControl18.NamedDependents = Nothing
        Me.PolicyControl18.PolicyDateOnDB = Nothing
        Me.PolicyControl18.PolicyDateOnScreen = Nothing
        Me.PolicyControl18.PolicyDBTableName = "twnDisableGPlay"
        Me.PolicyControl18.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl18.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl18.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being " &
    "undone.  Inconsistent settings may result."
        Me.PolicyControl18.PolicyDescriptionOn = "Workstation computers at this location are blocked from access to Google Play."
        Me.PolicyControl18.PolicyDescriptionOnNotSaved = "When saved, workstation computers at this location will be unable to access Google Pl" &
    "ay."
        Me.PolicyControl18.PolicyDisplayName = "Disable Google Play*"
        Me.PolicyControl18.PolicyExtraData1 = Nothing
        Me.PolicyControl18.PolicyExtraData2 = Nothing
        Me.PolicyControl18.PolicyExtraData3 = Nothing
        Me.PolicyControl18.PolicyGroupGuid = Nothing
        Me.PolicyControl18.PolicyInTempBlock = False
        Me.PolicyControl18.PolicyLTScriptGuid = Nothing
        Me.PolicyControl18.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl18.PolicySaveClicked = False
        Me.PolicyControl18.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl18.PolicyStateOnDB = False
        Me.PolicyControl18.PolicyStateOnScreen = False
        Me.PolicyControl18.PolicyTempBlockDelay = 0
        Me.PolicyControl18.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl18.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and stop Disabling Google Play on all workstation" &
    " computers at this location."
        Me.PolicyControl18.PolicyUndoUnalignedConfirmation = "Select OK to stop Disabling Google Play on all workstation computers at this locat" &
    "ion."
        Me.PolicyControl18.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl18.supportsTempUndo = True
        Me.PolicyControl18.TabIndex = 11
        Me.PolicyControl18.Tag = "31"
        Me.PolicyControl18.TargetsAllComputers = New System.Nullable(Of Boolean)(False)
        '
        'PolicyControl17
        '
        Me.PolicyControl17.associatedText1 = Nothing
        Me.PolicyControl17.associatedText2 = Nothing
        Me.PolicyControl17.associatedText3 = Nothing
        Me.PolicyControl17.ClickMe = False
        Me.PolicyControl17.HasDependents = False
        Me.PolicyControl17.isDisabled = False
        Me.PolicyControl17.IsInUndoProcess = False
        Me.PolicyControl17.Location = New System.Drawing.Point(0, 577)
        Me.PolicyControl17.Name = "PolicyControl17"
        Me.PolicyControl17.NamedDependents = Nothing
        Me.PolicyControl17.PolicyDateOnDB = Nothing
        Me.PolicyControl17.PolicyDateOnScreen = Nothing
        Me.PolicyControl17.PolicyDBTableName = "twnDisableWinStore"
        Me.PolicyControl17.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl17.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl17.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being " &
    "undone.  Inconsistent settings may result."
        Me.PolicyControl17.PolicyDescriptionOn = "Workstation computers at this location are unable to use the Windows Store."
        Me.PolicyControl17.PolicyDescriptionOnNotSaved = "When saved, workstation computers at this location will be unable to use the Window" &
    "s Store."
        Me.PolicyControl17.PolicyDisplayName = "Disable Windows Store*"
        Me.PolicyControl17.PolicyExtraData1 = Nothing
        Me.PolicyControl17.PolicyExtraData2 = Nothing
        Me.PolicyControl17.PolicyExtraData3 = Nothing
        Me.PolicyControl17.PolicyGroupGuid = Nothing
        Me.PolicyControl17.PolicyInTempBlock = False
        Me.PolicyControl17.PolicyLTScriptGuid = Nothing
        Me.PolicyControl17.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl17.PolicySaveClicked = False
        Me.PolicyControl17.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl17.PolicyStateOnDB = False
        Me.PolicyControl17.PolicyStateOnScreen = False
        Me.PolicyControl17.PolicyTempBlockDelay = 0
        Me.PolicyControl17.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl17.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and enable Windows Store on all workstation comput" &
    "ers at this location."
        Me.PolicyControl17.PolicyUndoUnalignedConfirmation = "Select OK to enable Windows Store on all workstation computers at this location."
        Me.PolicyControl17.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl17.supportsTempUndo = True
        Me.PolicyControl17.TabIndex = 10
        Me.PolicyControl17.Tag = "30"
        Me.PolicyControl17.TargetsAllComputers = New System.Nullable(Of Boolean)(False)
        '
        'PolicyControl30
        '
        Me.PolicyControl30.associatedText1 = Nothing
        Me.PolicyControl30.associatedText2 = Nothing
        Me.PolicyControl30.associatedText3 = Nothing
        Me.PolicyControl30.ClickMe = False
        Me.PolicyControl30.HasDependents = False
        Me.PolicyControl30.isDisabled = False
        Me.PolicyControl30.IsInUndoProcess = False
        Me.PolicyControl30.Location = New System.Drawing.Point(0, 309)
        Me.PolicyControl30.Name = "PolicyControl30"
        Me.PolicyControl30.NamedDependents = Nothing
        Me.PolicyControl30.PolicyDateOnDB = Nothing
        Me.PolicyControl30.PolicyDateOnScreen = Nothing
        Me.PolicyControl30.PolicyDBTableName = "twnBlockSocial"
        Me.PolicyControl30.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl30.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl30.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being " &
    "undone.  Inconsistent settings may result."
        Me.PolicyControl30.PolicyDescriptionOn = "Workstation computers at this location are denied access to the following social m" &
    "edia providers:"
        Me.PolicyControl30.PolicyDescriptionOnNotSaved = "When saved, all workstation computers at this location will be denied access to the fol" &
    "lowing social media providers:"
        Me.PolicyControl30.PolicyDisplayName = "Prevent Social Media Access*"
        Me.PolicyControl30.PolicyExtraData1 = Nothing
        Me.PolicyControl30.PolicyExtraData2 = Nothing
        Me.PolicyControl30.PolicyExtraData3 = Nothing
        Me.PolicyControl30.PolicyGroupGuid = Nothing
        Me.PolicyControl30.PolicyInTempBlock = False
        Me.PolicyControl30.PolicyLTScriptGuid = Nothing
        Me.PolicyControl30.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl30.PolicySaveClicked = False
        Me.PolicyControl30.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl30.PolicyStateOnDB = False
        Me.PolicyControl30.PolicyStateOnScreen = False
        Me.PolicyControl30.PolicyTempBlockDelay = 0
        Me.PolicyControl30.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl30.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and stop Preventing Social Media Access on all wor" &
    "kstation computers at this location."
        Me.PolicyControl30.PolicyUndoUnalignedConfirmation = "Select OK to stop Preventing Social Media Access on all workstation computers at t" &
    "his location."
        Me.PolicyControl30.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl30.supportsTempUndo = True
        Me.PolicyControl30.TabIndex = 3
        Me.PolicyControl30.Tag = "29"
        Me.PolicyControl30.TargetsAllComputers = New System.Nullable(Of Boolean)(False)
        '
        'PolicyControl29
        '
        Me.PolicyControl29.associatedText1 = Nothing
        Me.PolicyControl29.associatedText2 = Nothing
        Me.PolicyControl29.associatedText3 = Nothing
        Me.PolicyControl29.ClickMe = False
        Me.PolicyControl29.HasDependents = False
        Me.PolicyControl29.isDisabled = False
        Me.PolicyControl29.IsInUndoProcess = False
        Me.PolicyControl29.Location = New System.Drawing.Point(0, 105)
        Me.PolicyControl29.Name = "PolicyControl29"
        Me.PolicyControl29.NamedDependents = Nothing
        Me.PolicyControl29.PolicyDateOnDB = Nothing
        Me.PolicyControl29.PolicyDateOnScreen = Nothing
        Me.PolicyControl29.PolicyDBTableName = "twnBlockWebmail"
        Me.PolicyControl29.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl29.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl29.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being " &
    "undone.  Inconsistent settings may result."
        Me.PolicyControl29.PolicyDescriptionOn = "Workstation computers at this location are denied access to the following webmail" &
    " providers:"
        Me.PolicyControl29.PolicyDescriptionOnNotSaved = "When saved, all workstation computers at this location will be denied access to the fo" &
    "llowing webmail providers:"
        Me.PolicyControl29.PolicyDisplayName = "Prevent Public Webmail Access*"
        Me.PolicyControl29.PolicyExtraData1 = Nothing
        Me.PolicyControl29.PolicyExtraData2 = Nothing
        Me.PolicyControl29.PolicyExtraData3 = Nothing
        Me.PolicyControl29.PolicyGroupGuid = Nothing
        Me.PolicyControl29.PolicyInTempBlock = False
        Me.PolicyControl29.PolicyLTScriptGuid = Nothing
        Me.PolicyControl29.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl29.PolicySaveClicked = False
        Me.PolicyControl29.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl29.PolicyStateOnDB = False
        Me.PolicyControl29.PolicyStateOnScreen = False
        Me.PolicyControl29.PolicyTempBlockDelay = 0
        Me.PolicyControl29.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl29.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and stop Preventing Public Webmail Access on all w" &
    "orkstation computers at this location."
        Me.PolicyControl29.PolicyUndoUnalignedConfirmation = "Select OK to stop Preventing Public Webmail Access on all  workstation computers a" &
    "t this location."
        Me.PolicyControl29.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl29.supportsTempUndo = True
        Me.PolicyControl29.TabIndex = 2
        Me.PolicyControl29.Tag = "28"
        Me.PolicyControl29.TargetsAllComputers = New System.Nullable(Of Boolean)(False)
        '
        'PolicyControl27
        '
        Me.PolicyControl27.associatedText1 = Nothing
        Me.PolicyControl27.associatedText2 = Nothing
        Me.PolicyControl27.associatedText3 = Nothing
        Me.PolicyControl27.ClickMe = False
        Me.PolicyControl27.HasDependents = False
        Me.PolicyControl27.isDisabled = False
        Me.PolicyControl27.IsInUndoProcess = False
        Me.PolicyControl27.Location = New System.Drawing.Point(0, 10)
        Me.PolicyControl27.Name = "PolicyControl27"
        Me.PolicyControl27.NamedDependents = Nothing
        Me.PolicyControl27.PolicyDateOnDB = Nothing
        Me.PolicyControl27.PolicyDateOnScreen = Nothing
        Me.PolicyControl27.PolicyDBTableName = "twnUninstallBlacklist"
        Me.PolicyControl27.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl27.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl27.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being " &
    "undone.  Inconsistent settings may result."
        Me.PolicyControl27.PolicyDescriptionOn = "Blacklisted software found on workstation computers at this location will be automa" &
    "tically removed."
        Me.PolicyControl27.PolicyDescriptionOnNotSaved = "When saved, all blacklisted software found on workstation computers at this location " &
    "will be automatically removed."
        Me.PolicyControl27.PolicyDisplayName = "Uninstall Blacklisted Applications*"
        Me.PolicyControl27.PolicyExtraData1 = Nothing
        Me.PolicyControl27.PolicyExtraData2 = Nothing
        Me.PolicyControl27.PolicyExtraData3 = Nothing
        Me.PolicyControl27.PolicyGroupGuid = Nothing
        Me.PolicyControl27.PolicyInTempBlock = False
        Me.PolicyControl27.PolicyLTScriptGuid = Nothing
        Me.PolicyControl27.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl27.PolicySaveClicked = False
        Me.PolicyControl27.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl27.PolicyStateOnDB = False
        Me.PolicyControl27.PolicyStateOnScreen = False
        Me.PolicyControl27.PolicyTempBlockDelay = 0
        Me.PolicyControl27.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl27.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and stop Automatic Blacklisted Software Uninsalla" &
    "tion from all workstation computers at this location."
        Me.PolicyControl27.PolicyUndoUnalignedConfirmation = "Select OK to reset this policy."
        Me.PolicyControl27.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl27.supportsTempUndo = False
        Me.PolicyControl27.TabIndex = 0
        Me.PolicyControl27.Tag = "26"
        Me.PolicyControl27.TargetsAllComputers = New System.Nullable(Of Boolean)(False)
        '
        'DateTimePicker26
        '
        Me.DateTimePicker26.CustomFormat = "hh:mm tt"
        Me.DateTimePicker26.Enabled = False
        Me.DateTimePicker26.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker26.Location = New System.Drawing.Point(539, 915)
        Me.DateTimePicker26.Name = "DateTimePicker26"
        Me.DateTimePicker26.ShowUpDown = True
        Me.DateTimePicker26.Size = New System.Drawing.Size(110, 20)
        Me.DateTimePicker26.TabIndex = 9
        Me.DateTimePicker26.Value = New Date(2016, 10, 5, 15, 0, 0, 0)
        '
        'RadioButton26c
        '
        Me.RadioButton26c.AutoSize = True
        Me.RadioButton26c.Checked = True
        Me.RadioButton26c.Enabled = False
        Me.RadioButton26c.Location = New System.Drawing.Point(539, 886)
        Me.RadioButton26c.Name = "RadioButton26c"
        Me.RadioButton26c.Size = New System.Drawing.Size(62, 17)
        Me.RadioButton26c.TabIndex = 8
        Me.RadioButton26c.TabStop = True
        Me.RadioButton26c.Text = "Monthly"
        Me.RadioButton26c.UseVisualStyleBackColor = True
        '
        'RadioButton26b
        '
        Me.RadioButton26b.AutoSize = True
        Me.RadioButton26b.Enabled = False
        Me.RadioButton26b.Location = New System.Drawing.Point(539, 863)
        Me.RadioButton26b.Name = "RadioButton26b"
        Me.RadioButton26b.Size = New System.Drawing.Size(61, 17)
        Me.RadioButton26b.TabIndex = 7
        Me.RadioButton26b.Text = "Weekly"
        Me.RadioButton26b.UseVisualStyleBackColor = True
        '
        'RadioButton26a
        '
        Me.RadioButton26a.AutoSize = True
        Me.RadioButton26a.Enabled = False
        Me.RadioButton26a.Location = New System.Drawing.Point(539, 840)
        Me.RadioButton26a.Name = "RadioButton26a"
        Me.RadioButton26a.Size = New System.Drawing.Size(48, 17)
        Me.RadioButton26a.TabIndex = 6
        Me.RadioButton26a.Text = "Daily"
        Me.RadioButton26a.UseVisualStyleBackColor = True
        '
        'PanelOSSecurity
        '
        Me.PanelOSSecurity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PanelOSSecurity.AutoScroll = True
        Me.PanelOSSecurity.BackColor = System.Drawing.Color.White
        Me.PanelOSSecurity.Controls.Add(Me.PolicyControl28)
        Me.PanelOSSecurity.Controls.Add(Me.PolicyControl12)
        Me.PanelOSSecurity.Controls.Add(Me.CheckBox46c)
        Me.PanelOSSecurity.Controls.Add(Me.CheckBox46b)
        Me.PanelOSSecurity.Controls.Add(Me.CheckBox46a)
        Me.PanelOSSecurity.Controls.Add(Me.GroupBox53)
        Me.PanelOSSecurity.Controls.Add(Me.PolicyControl53)
        Me.PanelOSSecurity.Controls.Add(Me.GroupBox14)
        Me.PanelOSSecurity.Controls.Add(Me.PolicyControl46)
        Me.PanelOSSecurity.Controls.Add(Me.Label3)
        Me.PanelOSSecurity.Controls.Add(Me.TextBox37b)
        Me.PanelOSSecurity.Controls.Add(Me.Label2)
        Me.PanelOSSecurity.Controls.Add(Me.TextBox37a)
        Me.PanelOSSecurity.Controls.Add(Me.PolicyControl37)
        Me.PanelOSSecurity.Controls.Add(Me.PolicyControl16)
        Me.PanelOSSecurity.Controls.Add(Me.PolicyControl15)
        Me.PanelOSSecurity.Controls.Add(Me.PolicyControl14)
        Me.PanelOSSecurity.Controls.Add(Me.PolicyControl13)
        Me.PanelOSSecurity.Location = New System.Drawing.Point(323, 0)
        Me.PanelOSSecurity.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelOSSecurity.Name = "PanelOSSecurity"
        Me.PanelOSSecurity.Size = New System.Drawing.Size(1472, 1222)
        Me.PanelOSSecurity.TabIndex = 21
        '
        'PolicyControl28
        '
        Me.PolicyControl28.associatedText1 = Nothing
        Me.PolicyControl28.associatedText2 = Nothing
        Me.PolicyControl28.associatedText3 = Nothing
        Me.PolicyControl28.ClickMe = False
        Me.PolicyControl28.HasDependents = False
        Me.PolicyControl28.isDisabled = False
        Me.PolicyControl28.IsInUndoProcess = False
        Me.PolicyControl28.Location = New System.Drawing.Point(0, 1055)
        Me.PolicyControl28.Name = "PolicyControl28"
        Me.PolicyControl28.NamedDependents = Nothing
        Me.PolicyControl28.PolicyDateOnDB = Nothing
        Me.PolicyControl28.PolicyDateOnScreen = Nothing
        Me.PolicyControl28.PolicyDBTableName = "twnRegistryBackup"
        Me.PolicyControl28.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl28.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl28.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being " &
    "undone.  Inconsistent settings may result."
        Me.PolicyControl28.PolicyDescriptionOn = "All computers in this location are backing up the Windows registry."
        Me.PolicyControl28.PolicyDescriptionOnNotSaved = "On Save, all computers in this location will automatically backup the Windows Registr" &
    "y."
        Me.PolicyControl28.PolicyDisplayName = "Enable Windows Registry Backup"
        Me.PolicyControl28.PolicyExtraData1 = Nothing
        Me.PolicyControl28.PolicyExtraData2 = Nothing
        Me.PolicyControl28.PolicyExtraData3 = Nothing
        Me.PolicyControl28.PolicyGroupGuid = Nothing
        Me.PolicyControl28.PolicyInTempBlock = False
        Me.PolicyControl28.PolicyLTScriptGuid = ""
        Me.PolicyControl28.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl28.PolicySaveClicked = False
        Me.PolicyControl28.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl28.PolicyStateOnDB = False
        Me.PolicyControl28.PolicyStateOnScreen = False
        Me.PolicyControl28.PolicyTempBlockDelay = 0
        Me.PolicyControl28.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl28.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and revert AutoRun settings on all computers at t" &
    "his location."
        Me.PolicyControl28.PolicyUndoUnalignedConfirmation = "Select OK to revert AutoRun settings on all computers at this location."
        Me.PolicyControl28.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl28.supportsTempUndo = False
        Me.PolicyControl28.TabIndex = 25
        Me.PolicyControl28.Tag = "58"
        Me.PolicyControl28.TargetsAllComputers = New System.Nullable(Of Boolean)(True)
        '
        'PolicyControl12
        '
        Me.PolicyControl12.associatedText1 = Nothing
        Me.PolicyControl12.associatedText2 = Nothing
        Me.PolicyControl12.associatedText3 = Nothing
        Me.PolicyControl12.ClickMe = False
        Me.PolicyControl12.HasDependents = False
        Me.PolicyControl12.isDisabled = False
        Me.PolicyControl12.IsInUndoProcess = False
        Me.PolicyControl12.Location = New System.Drawing.Point(0, 960)
        Me.PolicyControl12.Name = "PolicyControl12"
        Me.PolicyControl12.NamedDependents = Nothing
        Me.PolicyControl12.PolicyDateOnDB = Nothing
        Me.PolicyControl12.PolicyDateOnScreen = Nothing
        Me.PolicyControl12.PolicyDBTableName = "twnClearPagefile"
        Me.PolicyControl12.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl12.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl12.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being " &
    "undone.  Inconsistent settings may result."
        Me.PolicyControl12.PolicyDescriptionOn = "All computers in this location are automatically clearing the pagefile on reboot."
        Me.PolicyControl12.PolicyDescriptionOnNotSaved = "When saved, all computers within this location will automatically clear the pagefile" &
    " on reboot.  Extended reboot time may occur."
        Me.PolicyControl12.PolicyDisplayName = "Clear Windows Pagefile on Reboot"
        Me.PolicyControl12.PolicyExtraData1 = Nothing
        Me.PolicyControl12.PolicyExtraData2 = Nothing
        Me.PolicyControl12.PolicyExtraData3 = Nothing
        Me.PolicyControl12.PolicyGroupGuid = Nothing
        Me.PolicyControl12.PolicyInTempBlock = False
        Me.PolicyControl12.PolicyLTScriptGuid = ""
        Me.PolicyControl12.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl12.PolicySaveClicked = False
        Me.PolicyControl12.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl12.PolicyStateOnDB = False
        Me.PolicyControl12.PolicyStateOnScreen = False
        Me.PolicyControl12.PolicyTempBlockDelay = 0
        Me.PolicyControl12.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl12.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and revert AutoRun settings on all computers at t" &
    "his location."
        Me.PolicyControl12.PolicyUndoUnalignedConfirmation = "Select OK to revert AutoRun settings on all computers at this location."
        Me.PolicyControl12.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl12.supportsTempUndo = True
        Me.PolicyControl12.TabIndex = 24
        Me.PolicyControl12.Tag = "57"
        Me.PolicyControl12.TargetsAllComputers = New System.Nullable(Of Boolean)(True)
        '
        'CheckBox46c
        '
        Me.CheckBox46c.AutoSize = True
        Me.CheckBox46c.Enabled = False
        Me.CheckBox46c.Location = New System.Drawing.Point(400, 757)
        Me.CheckBox46c.Name = "CheckBox46c"
        Me.CheckBox46c.Size = New System.Drawing.Size(155, 17)
        Me.CheckBox46c.TabIndex = 23
        Me.CheckBox46c.Text = "Block All Executable Types"
        Me.CheckBox46c.UseVisualStyleBackColor = True
        '
        'CheckBox46b
        '
        Me.CheckBox46b.AutoSize = True
        Me.CheckBox46b.Enabled = False
        Me.CheckBox46b.Location = New System.Drawing.Point(246, 757)
        Me.CheckBox46b.Name = "CheckBox46b"
        Me.CheckBox46b.Size = New System.Drawing.Size(111, 17)
        Me.CheckBox46b.TabIndex = 22
        Me.CheckBox46b.Text = "Alert on File Block"
        Me.CheckBox46b.UseVisualStyleBackColor = True
        '
        'CheckBox46a
        '
        Me.CheckBox46a.AutoSize = True
        Me.CheckBox46a.Enabled = False
        Me.CheckBox46a.Location = New System.Drawing.Point(57, 757)
        Me.CheckBox46a.Name = "CheckBox46a"
        Me.CheckBox46a.Size = New System.Drawing.Size(148, 17)
        Me.CheckBox46a.TabIndex = 21
        Me.CheckBox46a.Text = "Include %LocalAppData%"
        Me.CheckBox46a.UseVisualStyleBackColor = True
        '
        'GroupBox53
        '
        Me.GroupBox53.Controls.Add(Me.CheckBox53a)
        Me.GroupBox53.Controls.Add(Me.CheckBox53b)
        Me.GroupBox53.Enabled = False
        Me.GroupBox53.Location = New System.Drawing.Point(419, 870)
        Me.GroupBox53.Name = "GroupBox53"
        Me.GroupBox53.Size = New System.Drawing.Size(157, 85)
        Me.GroupBox53.TabIndex = 20
        Me.GroupBox53.TabStop = False
        Me.GroupBox53.Text = "Apply this policy to"
        '
        'CheckBox53a
        '
        Me.CheckBox53a.AutoSize = True
        Me.CheckBox53a.Checked = True
        Me.CheckBox53a.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox53a.Location = New System.Drawing.Point(18, 27)
        Me.CheckBox53a.Name = "CheckBox53a"
        Me.CheckBox53a.Size = New System.Drawing.Size(88, 17)
        Me.CheckBox53a.TabIndex = 16
        Me.CheckBox53a.Text = "Workstations"
        Me.CheckBox53a.UseVisualStyleBackColor = True
        '
        'CheckBox53b
        '
        Me.CheckBox53b.AutoSize = True
        Me.CheckBox53b.Location = New System.Drawing.Point(18, 50)
        Me.CheckBox53b.Name = "CheckBox53b"
        Me.CheckBox53b.Size = New System.Drawing.Size(62, 17)
        Me.CheckBox53b.TabIndex = 17
        Me.CheckBox53b.Text = "Servers"
        Me.CheckBox53b.UseVisualStyleBackColor = True
        '
        'PolicyControl53
        '
        Me.PolicyControl53.associatedText1 = Nothing
        Me.PolicyControl53.associatedText2 = Nothing
        Me.PolicyControl53.associatedText3 = Nothing
        Me.PolicyControl53.ClickMe = False
        Me.PolicyControl53.HasDependents = False
        Me.PolicyControl53.isDisabled = False
        Me.PolicyControl53.IsInUndoProcess = False
        Me.PolicyControl53.Location = New System.Drawing.Point(0, 780)
        Me.PolicyControl53.Name = "PolicyControl53"
        Me.PolicyControl53.NamedDependents = Nothing
        Me.PolicyControl53.PolicyDateOnDB = Nothing
        Me.PolicyControl53.PolicyDateOnScreen = Nothing
        Me.PolicyControl53.PolicyDBTableName = "twnDisableRdp"
        Me.PolicyControl53.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl53.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl53.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being " &
    "undone.  Inconsistent settings may result."
        Me.PolicyControl53.PolicyDescriptionOn = "All <EDF1> at this location are prohibited from running Terminal Server Services." &
    ""
        Me.PolicyControl53.PolicyDescriptionOnNotSaved = "When saved, all <EDF1> at this location will be prohibited from running Terminal Server " &
    "Services."
        Me.PolicyControl53.PolicyDisplayName = "Disable Terminal Server Services"
        Me.PolicyControl53.PolicyExtraData1 = Nothing
        Me.PolicyControl53.PolicyExtraData2 = Nothing
        Me.PolicyControl53.PolicyExtraData3 = Nothing
        Me.PolicyControl53.PolicyGroupGuid = Nothing
        Me.PolicyControl53.PolicyInTempBlock = False
        Me.PolicyControl53.PolicyLTScriptGuid = ""
        Me.PolicyControl53.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl53.PolicySaveClicked = False
        Me.PolicyControl53.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl53.PolicyStateOnDB = False
        Me.PolicyControl53.PolicyStateOnScreen = False
        Me.PolicyControl53.PolicyTempBlockDelay = 0
        Me.PolicyControl53.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl53.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and stop Disabling Terminal Server Services on all" &
    " appropriate computers at this location."
        Me.PolicyControl53.PolicyUndoUnalignedConfirmation = "Select OK to stop Disabling Terminal Server Services on all appropriate computers " &
    "at this location."
        Me.PolicyControl53.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl53.supportsTempUndo = True
        Me.PolicyControl53.TabIndex = 19
        Me.PolicyControl53.Tag = "54"
        Me.PolicyControl53.TargetsAllComputers = New System.Nullable(Of Boolean)(True)
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.RadioButton14a)
        Me.GroupBox14.Controls.Add(Me.RadioButton14b)
        Me.GroupBox14.Enabled = False
        Me.GroupBox14.Location = New System.Drawing.Point(368, 430)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(215, 61)
        Me.GroupBox14.TabIndex = 14
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "When Running Downloaded Software"
        '
        'RadioButton14a
        '
        Me.RadioButton14a.AutoSize = True
        Me.RadioButton14a.Checked = True
        Me.RadioButton14a.Enabled = False
        Me.RadioButton14a.Location = New System.Drawing.Point(21, 19)
        Me.RadioButton14a.Name = "RadioButton14a"
        Me.RadioButton14a.Size = New System.Drawing.Size(92, 17)
        Me.RadioButton14a.TabIndex = 12
        Me.RadioButton14a.TabStop = True
        Me.RadioButton14a.Text = "Warn the user"
        Me.RadioButton14a.UseVisualStyleBackColor = True
        '
        'RadioButton14b
        '
        Me.RadioButton14b.AutoSize = True
        Me.RadioButton14b.Enabled = False
        Me.RadioButton14b.Location = New System.Drawing.Point(21, 37)
        Me.RadioButton14b.Name = "RadioButton14b"
        Me.RadioButton14b.Size = New System.Drawing.Size(139, 17)
        Me.RadioButton14b.TabIndex = 13
        Me.RadioButton14b.Text = "Require Admin Approval"
        Me.RadioButton14b.UseVisualStyleBackColor = True
        '
        'PolicyControl46
        '
        Me.PolicyControl46.associatedText1 = Nothing
        Me.PolicyControl46.associatedText2 = Nothing
        Me.PolicyControl46.associatedText3 = Nothing
        Me.PolicyControl46.ClickMe = False
        Me.PolicyControl46.HasDependents = False
        Me.PolicyControl46.isDisabled = False
        Me.PolicyControl46.IsInUndoProcess = False
        Me.PolicyControl46.Location = New System.Drawing.Point(0, 683)
        Me.PolicyControl46.Name = "PolicyControl46"
        Me.PolicyControl46.NamedDependents = Nothing
        Me.PolicyControl46.PolicyDateOnDB = Nothing
        Me.PolicyControl46.PolicyDateOnScreen = Nothing
        Me.PolicyControl46.PolicyDBTableName = "twnDisableAppDataExe"
        Me.PolicyControl46.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl46.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl46.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being " &
    "undone.  Inconsistent settings may result."
        Me.PolicyControl46.PolicyDescriptionOn = "All computers at this location are prohibited from running .exe files within the " &
    "%AppData% directory.  Apply exceptions to Client object."
        Me.PolicyControl46.PolicyDescriptionOnNotSaved = "When saved, all computers at this location will be prohibited from running .exe files" &
    " within the %AppData% directory."
        Me.PolicyControl46.PolicyDisplayName = "Disable Exe Running from %AppData%*"
        Me.PolicyControl46.PolicyExtraData1 = Nothing
        Me.PolicyControl46.PolicyExtraData2 = Nothing
        Me.PolicyControl46.PolicyExtraData3 = Nothing
        Me.PolicyControl46.PolicyGroupGuid = Nothing
        Me.PolicyControl46.PolicyInTempBlock = False
        Me.PolicyControl46.PolicyLTScriptGuid = ""
        Me.PolicyControl46.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl46.PolicySaveClicked = False
        Me.PolicyControl46.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl46.PolicyStateOnDB = False
        Me.PolicyControl46.PolicyStateOnScreen = False
        Me.PolicyControl46.PolicyTempBlockDelay = 0
        Me.PolicyControl46.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl46.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and stop Preventing Exceution from the %AppData% F" &
    "older on all computers at this location."
        Me.PolicyControl46.PolicyUndoUnalignedConfirmation = "Select OK to stop Preventing Exceution from the %AppData% Folder on all computers a" &
    "t this location."
        Me.PolicyControl46.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl46.supportsTempUndo = True
        Me.PolicyControl46.TabIndex = 11
        Me.PolicyControl46.Tag = "18"
        Me.PolicyControl46.TargetsAllComputers = New System.Nullable(Of Boolean)(False)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(54, 218)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 14)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Text"
        '
        'TextBox37b
        '
        Me.TextBox37b.Enabled = False
        Me.TextBox37b.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox37b.Location = New System.Drawing.Point(87, 215)
        Me.TextBox37b.Multiline = True
        Me.TextBox37b.Name = "TextBox37b"
        Me.TextBox37b.Size = New System.Drawing.Size(420, 120)
        Me.TextBox37b.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(55, 186)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(26, 14)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Title"
        '
        'TextBox37a
        '
        Me.TextBox37a.Enabled = False
        Me.TextBox37a.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox37a.Location = New System.Drawing.Point(87, 183)
        Me.TextBox37a.Name = "TextBox37a"
        Me.TextBox37a.Size = New System.Drawing.Size(421, 20)
        Me.TextBox37a.TabIndex = 7
        '
        'PolicyControl37
        '
        Me.PolicyControl37.associatedText1 = Nothing
        Me.PolicyControl37.associatedText2 = Nothing
        Me.PolicyControl37.associatedText3 = Nothing
        Me.PolicyControl37.ClickMe = False
        Me.PolicyControl37.HasDependents = False
        Me.PolicyControl37.isDisabled = False
        Me.PolicyControl37.IsInUndoProcess = False
        Me.PolicyControl37.Location = New System.Drawing.Point(0, 105)
        Me.PolicyControl37.Name = "PolicyControl37"
        Me.PolicyControl37.NamedDependents = Nothing
        Me.PolicyControl37.PolicyDateOnDB = Nothing
        Me.PolicyControl37.PolicyDateOnScreen = Nothing
        Me.PolicyControl37.PolicyDBTableName = "twnSetLogonMsg"
        Me.PolicyControl37.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl37.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl37.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being " &
    "undone.  Inconsistent settings may result."
        Me.PolicyControl37.PolicyDescriptionOn = "All computers at this location are displaying the following message at logon."
        Me.PolicyControl37.PolicyDescriptionOnNotSaved = "When saved, all computers at this location will display the following message at log" &
    "on."
        Me.PolicyControl37.PolicyDisplayName = "Enable Logon Message"
        Me.PolicyControl37.PolicyExtraData1 = Nothing
        Me.PolicyControl37.PolicyExtraData2 = Nothing
        Me.PolicyControl37.PolicyExtraData3 = Nothing
        Me.PolicyControl37.PolicyGroupGuid = Nothing
        Me.PolicyControl37.PolicyInTempBlock = False
        Me.PolicyControl37.PolicyLTScriptGuid = ""
        Me.PolicyControl37.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl37.PolicySaveClicked = False
        Me.PolicyControl37.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl37.PolicyStateOnDB = False
        Me.PolicyControl37.PolicyStateOnScreen = False
        Me.PolicyControl37.PolicyTempBlockDelay = 0
        Me.PolicyControl37.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl37.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and remove the Logon Message from all computers a" &
    "t this location."
        Me.PolicyControl37.PolicyUndoUnalignedConfirmation = "Select OK to remove the Logon Message from all computers at this location."
        Me.PolicyControl37.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl37.supportsTempUndo = False
        Me.PolicyControl37.TabIndex = 6
        Me.PolicyControl37.Tag = "13"
        Me.PolicyControl37.TargetsAllComputers = New System.Nullable(Of Boolean)(True)
        '
        'PolicyControl16
        '
        Me.PolicyControl16.associatedText1 = Nothing
        Me.PolicyControl16.associatedText2 = Nothing
        Me.PolicyControl16.associatedText3 = Nothing
        Me.PolicyControl16.ClickMe = False
        Me.PolicyControl16.HasDependents = False
        Me.PolicyControl16.isDisabled = False
        Me.PolicyControl16.IsInUndoProcess = False
        Me.PolicyControl16.Location = New System.Drawing.Point(0, 588)
        Me.PolicyControl16.Name = "PolicyControl16"
        Me.PolicyControl16.NamedDependents = Nothing
        Me.PolicyControl16.PolicyDateOnDB = Nothing
        Me.PolicyControl16.PolicyDateOnScreen = Nothing
        Me.PolicyControl16.PolicyDBTableName = "twnDisableAutoPlay"
        Me.PolicyControl16.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl16.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl16.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being " &
    "undone.  Inconsistent settings may result."
        Me.PolicyControl16.PolicyDescriptionOn = "All computers at this location have AutoRun disabled on all local drives."
        Me.PolicyControl16.PolicyDescriptionOnNotSaved = "When saved, all computers at this location will disable AutoRun on all local drives."
        Me.PolicyControl16.PolicyDisplayName = "Disable AutoRun (AutoPlay)"
        Me.PolicyControl16.PolicyExtraData1 = Nothing
        Me.PolicyControl16.PolicyExtraData2 = Nothing
        Me.PolicyControl16.PolicyExtraData3 = Nothing
        Me.PolicyControl16.PolicyGroupGuid = Nothing
        Me.PolicyControl16.PolicyInTempBlock = False
        Me.PolicyControl16.PolicyLTScriptGuid = ""
        Me.PolicyControl16.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl16.PolicySaveClicked = False
        Me.PolicyControl16.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl16.PolicyStateOnDB = False
        Me.PolicyControl16.PolicyStateOnScreen = False
        Me.PolicyControl16.PolicyTempBlockDelay = 0
        Me.PolicyControl16.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl16.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and revert AutoRun settings on all computers at t" &
    "his location."
        Me.PolicyControl16.PolicyUndoUnalignedConfirmation = "Select OK to revert AutoRun settings on all computers at this location."
        Me.PolicyControl16.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl16.supportsTempUndo = True
        Me.PolicyControl16.TabIndex = 5
        Me.PolicyControl16.Tag = "17"
        Me.PolicyControl16.TargetsAllComputers = New System.Nullable(Of Boolean)(True)
        '
        'PolicyControl15
        '
        Me.PolicyControl15.associatedText1 = Nothing
        Me.PolicyControl15.associatedText2 = Nothing
        Me.PolicyControl15.associatedText3 = Nothing
        Me.PolicyControl15.ClickMe = False
        Me.PolicyControl15.HasDependents = False
        Me.PolicyControl15.isDisabled = False
        Me.PolicyControl15.IsInUndoProcess = False
        Me.PolicyControl15.Location = New System.Drawing.Point(0, 493)
        Me.PolicyControl15.Name = "PolicyControl15"
        Me.PolicyControl15.NamedDependents = Nothing
        Me.PolicyControl15.PolicyDateOnDB = Nothing
        Me.PolicyControl15.PolicyDateOnScreen = Nothing
        Me.PolicyControl15.PolicyDBTableName = "twnDisableUPnP"
        Me.PolicyControl15.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl15.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl15.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being " &
    "undone.  Inconsistent settings may result."
        Me.PolicyControl15.PolicyDescriptionOn = "All computers at this location have Universal Plug and play (UPnP) disabled."
        Me.PolicyControl15.PolicyDescriptionOnNotSaved = "When saved, all computers at this location will have Universal Plug and play (UPnP) d" &
    "isabled."
        Me.PolicyControl15.PolicyDisplayName = "Disable UPnP"
        Me.PolicyControl15.PolicyExtraData1 = Nothing
        Me.PolicyControl15.PolicyExtraData2 = Nothing
        Me.PolicyControl15.PolicyExtraData3 = Nothing
        Me.PolicyControl15.PolicyGroupGuid = Nothing
        Me.PolicyControl15.PolicyInTempBlock = False
        Me.PolicyControl15.PolicyLTScriptGuid = ""
        Me.PolicyControl15.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl15.PolicySaveClicked = False
        Me.PolicyControl15.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl15.PolicyStateOnDB = False
        Me.PolicyControl15.PolicyStateOnScreen = False
        Me.PolicyControl15.PolicyTempBlockDelay = 0
        Me.PolicyControl15.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl15.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and enable UPnP services on all computers at this " &
    "location."
        Me.PolicyControl15.PolicyUndoUnalignedConfirmation = "Select OK to enable UPnP services on all computers at this location."
        Me.PolicyControl15.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl15.supportsTempUndo = True
        Me.PolicyControl15.TabIndex = 4
        Me.PolicyControl15.Tag = "16"
        Me.PolicyControl15.TargetsAllComputers = New System.Nullable(Of Boolean)(True)
        '
        'PolicyControl14
        '
        Me.PolicyControl14.associatedText1 = Nothing
        Me.PolicyControl14.associatedText2 = Nothing
        Me.PolicyControl14.associatedText3 = Nothing
        Me.PolicyControl14.ClickMe = False
        Me.PolicyControl14.HasDependents = False
        Me.PolicyControl14.isDisabled = False
        Me.PolicyControl14.IsInUndoProcess = False
        Me.PolicyControl14.Location = New System.Drawing.Point(0, 359)
        Me.PolicyControl14.Name = "PolicyControl14"
        Me.PolicyControl14.NamedDependents = Nothing
        Me.PolicyControl14.PolicyDateOnDB = Nothing
        Me.PolicyControl14.PolicyDateOnScreen = Nothing
        Me.PolicyControl14.PolicyDBTableName = "twnEnableSmartScreen"
        Me.PolicyControl14.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl14.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl14.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being " &
    "undone.  Inconsistent settings may result."
        Me.PolicyControl14.PolicyDescriptionOn = "All workstation users at this location are <EDF1> before they can install download" &
    " software.  (applies only to IE & Edge)"
        Me.PolicyControl14.PolicyDescriptionOnNotSaved = "When saved, workstation users will be <EDF1> before installing downloaded software.  (a" &
    "pplies only to IE & Edge)"
        Me.PolicyControl14.PolicyDisplayName = "Enable SmartScreen*"
        Me.PolicyControl14.PolicyExtraData1 = Nothing
        Me.PolicyControl14.PolicyExtraData2 = Nothing
        Me.PolicyControl14.PolicyExtraData3 = Nothing
        Me.PolicyControl14.PolicyGroupGuid = Nothing
        Me.PolicyControl14.PolicyInTempBlock = False
        Me.PolicyControl14.PolicyLTScriptGuid = ""
        Me.PolicyControl14.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl14.PolicySaveClicked = False
        Me.PolicyControl14.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl14.PolicyStateOnDB = False
        Me.PolicyControl14.PolicyStateOnScreen = False
        Me.PolicyControl14.PolicyTempBlockDelay = 0
        Me.PolicyControl14.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl14.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and remove SmartScreen settings from all workstat" &
    "ion computers at this location."
        Me.PolicyControl14.PolicyUndoUnalignedConfirmation = "Select OK to remove SmartScreen settings from all workstation computers at this lo" &
    "cation."
        Me.PolicyControl14.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl14.supportsTempUndo = True
        Me.PolicyControl14.TabIndex = 3
        Me.PolicyControl14.Tag = "15"
        Me.PolicyControl14.TargetsAllComputers = New System.Nullable(Of Boolean)(False)
        '
        'PolicyControl13
        '
        Me.PolicyControl13.associatedText1 = Nothing
        Me.PolicyControl13.associatedText2 = Nothing
        Me.PolicyControl13.associatedText3 = Nothing
        Me.PolicyControl13.ClickMe = False
        Me.PolicyControl13.HasDependents = False
        Me.PolicyControl13.isDisabled = False
        Me.PolicyControl13.IsInUndoProcess = False
        Me.PolicyControl13.Location = New System.Drawing.Point(0, 10)
        Me.PolicyControl13.Name = "PolicyControl13"
        Me.PolicyControl13.NamedDependents = Nothing
        Me.PolicyControl13.PolicyDateOnDB = Nothing
        Me.PolicyControl13.PolicyDateOnScreen = Nothing
        Me.PolicyControl13.PolicyDBTableName = "twnDisableKeylogger"
        Me.PolicyControl13.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl13.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl13.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being " &
    "undone.  Inconsistent settings may result."
        Me.PolicyControl13.PolicyDescriptionOn = "The built-in keylogger running on Windows 10 computers at this location is disable" &
    "d."
        Me.PolicyControl13.PolicyDescriptionOnNotSaved = "When saved, the built-in keylogger running on Windows 10 computers at this location w" &
    "ill be disabled."
        Me.PolicyControl13.PolicyDisplayName = "Disable Windows 10 Keylogger*"
        Me.PolicyControl13.PolicyExtraData1 = Nothing
        Me.PolicyControl13.PolicyExtraData2 = Nothing
        Me.PolicyControl13.PolicyExtraData3 = Nothing
        Me.PolicyControl13.PolicyGroupGuid = Nothing
        Me.PolicyControl13.PolicyInTempBlock = False
        Me.PolicyControl13.PolicyLTScriptGuid = ""
        Me.PolicyControl13.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl13.PolicySaveClicked = False
        Me.PolicyControl13.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl13.PolicyStateOnDB = False
        Me.PolicyControl13.PolicyStateOnScreen = False
        Me.PolicyControl13.PolicyTempBlockDelay = 0
        Me.PolicyControl13.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl13.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and enable Keylogger Settings from all Windows 10 " &
    "computers at this location."
        Me.PolicyControl13.PolicyUndoUnalignedConfirmation = "Select OK to enable Keylogger Settings from all Windows 10 computers at this locat" &
    "ion."
        Me.PolicyControl13.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl13.supportsTempUndo = False
        Me.PolicyControl13.TabIndex = 2
        Me.PolicyControl13.Tag = "12"
        Me.PolicyControl13.TargetsAllComputers = New System.Nullable(Of Boolean)(False)
        '
        'PanelDataSecurity
        '
        Me.PanelDataSecurity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PanelDataSecurity.AutoScroll = True
        Me.PanelDataSecurity.BackColor = System.Drawing.Color.White
        Me.PanelDataSecurity.Controls.Add(Me.PolicyControl54)
        Me.PanelDataSecurity.Controls.Add(Me.CheckBox52a)
        Me.PanelDataSecurity.Controls.Add(Me.CheckBox26a)
        Me.PanelDataSecurity.Controls.Add(Me.PolicyControl52)
        Me.PanelDataSecurity.Controls.Add(Me.Label1)
        Me.PanelDataSecurity.Controls.Add(Me.PictureBox17)
        Me.PanelDataSecurity.Controls.Add(Me.PictureBox16)
        Me.PanelDataSecurity.Controls.Add(Me.PictureBox15)
        Me.PanelDataSecurity.Controls.Add(Me.PictureBox14)
        Me.PanelDataSecurity.Controls.Add(Me.PictureBox13)
        Me.PanelDataSecurity.Controls.Add(Me.PictureBox12)
    End Sub

End Class

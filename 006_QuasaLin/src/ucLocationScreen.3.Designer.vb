Partial Class ucLocationScreen
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()

        'PanelDataSecurity
        '
        Me.PanelDataSecurity.Controls.Add(Me.PictureBox11)
        Me.PanelDataSecurity.Controls.Add(Me.PictureBox2)
        Me.PanelDataSecurity.Controls.Add(Me.PictureBox1)
        Me.PanelDataSecurity.Controls.Add(Me.CheckBox25i)
        Me.PanelDataSecurity.Controls.Add(Me.CheckBox25h)
        Me.PanelDataSecurity.Controls.Add(Me.CheckBox25g)
        Me.PanelDataSecurity.Controls.Add(Me.CheckBox25f)
        Me.PanelDataSecurity.Controls.Add(Me.CheckBox25e)
        Me.PanelDataSecurity.Controls.Add(Me.CheckBox25d)
        Me.PanelDataSecurity.Controls.Add(Me.CheckBox25c)
        Me.PanelDataSecurity.Controls.Add(Me.CheckBox25b)
        Me.PanelDataSecurity.Controls.Add(Me.CheckBox25a)
        Me.PanelDataSecurity.Controls.Add(Me.DateTimePicker26)
        Me.PanelDataSecurity.Controls.Add(Me.RadioButton26c)
        Me.PanelDataSecurity.Controls.Add(Me.RadioButton26b)
        Me.PanelDataSecurity.Controls.Add(Me.RadioButton26a)
        Me.PanelDataSecurity.Controls.Add(Me.PolicyControl26)
        Me.PanelDataSecurity.Controls.Add(Me.PolicyControl25)
        Me.PanelDataSecurity.Controls.Add(Me.PolicyControl24)
        Me.PanelDataSecurity.Controls.Add(Me.PolicyControl23)
        Me.PanelDataSecurity.Controls.Add(Me.PolicyControl22)
        Me.PanelDataSecurity.Controls.Add(Me.PolicyControl21)
        Me.PanelDataSecurity.Location = New System.Drawing.Point(323, 0)
        Me.PanelDataSecurity.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelDataSecurity.Name = "PanelDataSecurity"
        Me.PanelDataSecurity.Size = New System.Drawing.Size(1469, 1200)
        Me.PanelDataSecurity.TabIndex = 22
        '
        'PolicyControl54
        '
        Me.PolicyControl54.associatedText1 = Nothing
        Me.PolicyControl54.associatedText2 = Nothing
        Me.PolicyControl54.associatedText3 = Nothing
        Me.PolicyControl54.ClickMe = False
        Me.PolicyControl54.HasDependents = False
        Me.PolicyControl54.isDisabled = False
        Me.PolicyControl54.IsInUndoProcess = False
        Me.PolicyControl54.Location = New System.Drawing.Point(0, 200)
        Me.PolicyControl54.Name = "PolicyControl54"
        Me.PolicyControl54.NamedDependents = Nothing
        Me.PolicyControl54.PolicyDateOnDB = Nothing
        Me.PolicyControl54.PolicyDateOnScreen = Nothing
        Me.PolicyControl54.PolicyDBTableName = "twnEnableUsbWatch"
        Me.PolicyControl54.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl54.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl54.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being" &
    " undone.  Inconsistent settings may result."
        Me.PolicyControl54.PolicyDescriptionOn = "All computers in this location have enabled the USB Watch service and all file co" &
    "pies to USB pens are logged."
        Me.PolicyControl54.PolicyDescriptionOnNotSaved = "When saved, all computers in this location will apply the USB Watch service, logging " &
    "all file copies to USB pens."
        Me.PolicyControl54.PolicyDisplayName = "Enable USB Watch"
        Me.PolicyControl54.PolicyExtraData1 = Nothing
        Me.PolicyControl54.PolicyExtraData2 = Nothing
        Me.PolicyControl54.PolicyExtraData3 = Nothing
        Me.PolicyControl54.PolicyGroupGuid = Nothing
        Me.PolicyControl54.PolicyInTempBlock = False
        Me.PolicyControl54.PolicyLTScriptGuid = Nothing
        Me.PolicyControl54.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl54.PolicySaveClicked = False
        Me.PolicyControl54.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl54.PolicyStateOnDB = False
        Me.PolicyControl54.PolicyStateOnScreen = False
        Me.PolicyControl54.PolicyTempBlockDelay = CType(0, UShort)
        Me.PolicyControl54.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl54.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and stop Preventing Exceution of Downloaded Offic" &
    "e Macros on all workstation computers at this location."
        Me.PolicyControl54.PolicyUndoUnalignedConfirmation = "Select OK to stop Preventing Exceution of Downloaded Office Macros on all workstat" &
    "ion computers at this location."
        Me.PolicyControl54.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl54.supportsTempUndo = True
        Me.PolicyControl54.TabIndex = 36
        Me.PolicyControl54.Tag = "55"
        Me.PolicyControl54.TargetsAllComputers = False
        '
        'CheckBox52a
        '
        Me.CheckBox52a.AutoSize = True
        Me.CheckBox52a.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox52a.Location = New System.Drawing.Point(124, 368)
        Me.CheckBox52a.Name = "CheckBox52a"
        Me.CheckBox52a.Size = New System.Drawing.Size(112, 18)
        Me.CheckBox52a.TabIndex = 35
        Me.CheckBox52a.Text = "Workstations only"
        Me.CheckBox52a.UseVisualStyleBackColor = True
        Me.CheckBox52a.Visible = False
        '
        'CheckBox26a
        '
        Me.CheckBox26a.AutoSize = True
        Me.CheckBox26a.Enabled = False
        Me.CheckBox26a.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox26a.Location = New System.Drawing.Point(119, 905)
        Me.CheckBox26a.Name = "CheckBox26a"
        Me.CheckBox26a.Size = New System.Drawing.Size(123, 18)
        Me.CheckBox26a.TabIndex = 34
        Me.CheckBox26a.Text = "Suppress if delayed"
        Me.CheckBox26a.UseVisualStyleBackColor = True
        '
        'PolicyControl52
        '
        Me.PolicyControl52.associatedText1 = Nothing
        Me.PolicyControl52.associatedText2 = Nothing
        Me.PolicyControl52.associatedText3 = Nothing
        Me.PolicyControl52.ClickMe = False
        Me.PolicyControl52.HasDependents = False
        Me.PolicyControl52.isDisabled = False
        Me.PolicyControl52.IsInUndoProcess = False
        Me.PolicyControl52.Location = New System.Drawing.Point(0, 295)
        Me.PolicyControl52.Name = "PolicyControl52"
        Me.PolicyControl52.NamedDependents = Nothing
        Me.PolicyControl52.PolicyDateOnDB = Nothing
        Me.PolicyControl52.PolicyDateOnScreen = Nothing
        Me.PolicyControl52.PolicyDBTableName = "twnEnableUsbWall"
        Me.PolicyControl52.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl52.PolicyDescriptionOffNotSaved = "When saved, USB Wall will be inactive at this location."
        Me.PolicyControl52.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being" &
    " undone.  Inconsistent settings may result."
        Me.PolicyControl52.PolicyDescriptionOn = "All computers at this location are running USB Wall policy.  Use the editor on the" &
    " Client Screen to register authorized USB pens."
        Me.PolicyControl52.PolicyDescriptionOnNotSaved = "When saved, USB Wall policy will be active for all computers at this location."
        Me.PolicyControl52.PolicyDisplayName = "Enable USB Wall"
        Me.PolicyControl52.PolicyExtraData1 = Nothing
        Me.PolicyControl52.PolicyExtraData2 = Nothing
        Me.PolicyControl52.PolicyExtraData3 = Nothing
        Me.PolicyControl52.PolicyGroupGuid = Nothing
        Me.PolicyControl52.PolicyInTempBlock = False
        Me.PolicyControl52.PolicyLTScriptGuid = Nothing
        Me.PolicyControl52.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl52.PolicySaveClicked = False
        Me.PolicyControl52.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl52.PolicyStateOnDB = False
        Me.PolicyControl52.PolicyStateOnScreen = False
        Me.PolicyControl52.PolicyTempBlockDelay = CType(0, UShort)
        Me.PolicyControl52.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl52.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and remove the USB Wall Service from all computer" &
    "s at this location."
        Me.PolicyControl52.PolicyUndoUnalignedConfirmation = "Select OK to disable this policy and remove the USB Wall Service from all computer" &
    "s at this location."
        Me.PolicyControl52.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl52.supportsTempUndo = True
        Me.PolicyControl52.TabIndex = 33
        Me.PolicyControl52.Tag = "53"
        Me.PolicyControl52.TargetsAllComputers = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(536, 938)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 13)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "Time to run, on or after"
        '
        'PictureBox17
        '
        Me.PictureBox17.Image = My.Resources.Resources.amazon
        Me.PictureBox17.Location = New System.Drawing.Point(417, 749)
        Me.PictureBox17.Name = "PictureBox17"
        Me.PictureBox17.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox17.TabIndex = 29
        Me.PictureBox17.TabStop = False
        Me.PictureBox17.Visible = False
        '
        'PictureBox16
        '
        Me.PictureBox16.Image = My.Resources.Resources.box_icon
        Me.PictureBox16.Location = New System.Drawing.Point(278, 749)
        Me.PictureBox16.Name = "PictureBox16"
        Me.PictureBox16.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox16.TabIndex = 28
        Me.PictureBox16.TabStop = False
        '
        'PictureBox15
        '
        Me.PictureBox15.Image = My.Resources.Resources.sugarsync
        Me.PictureBox15.Location = New System.Drawing.Point(106, 749)
        Me.PictureBox15.Name = "PictureBox15"
        Me.PictureBox15.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox15.TabIndex = 27
        Me.PictureBox15.TabStop = False
        '
        'PictureBox14
        '
        Me.PictureBox14.Image = My.Resources.Resources.backblaze
        Me.PictureBox14.Location = New System.Drawing.Point(417, 708)
        Me.PictureBox14.Name = "PictureBox14"
        Me.PictureBox14.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox14.TabIndex = 26
        Me.PictureBox14.TabStop = False
        '
        'PictureBox13
        '
        Me.PictureBox13.Image = My.Resources.Resources.dropbox_icon
        Me.PictureBox13.Location = New System.Drawing.Point(278, 708)
        Me.PictureBox13.Name = "PictureBox13"
        Me.PictureBox13.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox13.TabIndex = 25
        Me.PictureBox13.TabStop = False
        '
        'PictureBox12
        '
        Me.PictureBox12.Image = My.Resources.Resources.iDrive_icon
        Me.PictureBox12.Location = New System.Drawing.Point(106, 708)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox12.TabIndex = 24
        Me.PictureBox12.TabStop = False
        '
        'PictureBox11
        '
        Me.PictureBox11.Image = My.Resources.Resources.icloud
        Me.PictureBox11.Location = New System.Drawing.Point(417, 669)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox11.TabIndex = 23
        Me.PictureBox11.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.ErrorImage = Nothing
        Me.PictureBox2.Image = My.Resources.Resources.onedrive
        Me.PictureBox2.Location = New System.Drawing.Point(278, 669)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.TabIndex = 22
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.google_drive_icon
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(106, 669)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.TabIndex = 21
        Me.PictureBox1.TabStop = False
        '
        'CheckBox25i
        '
        Me.CheckBox25i.AutoSize = True
        Me.CheckBox25i.Enabled = False
        Me.CheckBox25i.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox25i.Location = New System.Drawing.Point(399, 747)
        Me.CheckBox25i.Name = "CheckBox25i"
        Me.CheckBox25i.Size = New System.Drawing.Size(125, 20)
        Me.CheckBox25i.TabIndex = 20
        Me.CheckBox25i.Text = "     Amazon Drive"
        Me.CheckBox25i.UseVisualStyleBackColor = True
        Me.CheckBox25i.Visible = False
        '
        'CheckBox25h
        '
        Me.CheckBox25h.AutoSize = True
        Me.CheckBox25h.Enabled = False
        Me.CheckBox25h.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox25h.Location = New System.Drawing.Point(259, 747)
        Me.CheckBox25h.Name = "CheckBox25h"
        Me.CheckBox25h.Size = New System.Drawing.Size(69, 20)
        Me.CheckBox25h.TabIndex = 19
        Me.CheckBox25h.Text = "     Box"
        Me.CheckBox25h.UseVisualStyleBackColor = True
        '
        'CheckBox25g
        '
        Me.CheckBox25g.AutoSize = True
        Me.CheckBox25g.Enabled = False
        Me.CheckBox25g.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox25g.Location = New System.Drawing.Point(86, 747)
        Me.CheckBox25g.Name = "CheckBox25g"
        Me.CheckBox25g.Size = New System.Drawing.Size(110, 20)
        Me.CheckBox25g.TabIndex = 18
        Me.CheckBox25g.Text = "     SugarSync"
        Me.CheckBox25g.UseVisualStyleBackColor = True
        '
        'CheckBox25f
        '
        Me.CheckBox25f.AutoSize = True
        Me.CheckBox25f.Enabled = False
        Me.CheckBox25f.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox25f.Location = New System.Drawing.Point(399, 707)
        Me.CheckBox25f.Name = "CheckBox25f"
        Me.CheckBox25f.Size = New System.Drawing.Size(107, 20)
        Me.CheckBox25f.TabIndex = 16
        Me.CheckBox25f.Text = "     Backblaze"
        Me.CheckBox25f.UseVisualStyleBackColor = True
        '
        'CheckBox25e
        '
        Me.CheckBox25e.AutoSize = True
        Me.CheckBox25e.Enabled = False
        Me.CheckBox25e.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox25e.Location = New System.Drawing.Point(259, 707)
        Me.CheckBox25e.Name = "CheckBox25e"
        Me.CheckBox25e.Size = New System.Drawing.Size(94, 20)
        Me.CheckBox25e.TabIndex = 15
        Me.CheckBox25e.Text = "     Dropbox"
        Me.CheckBox25e.UseVisualStyleBackColor = True
        '
        'CheckBox25d
        '
        Me.CheckBox25d.AutoSize = True
        Me.CheckBox25d.Enabled = False
        Me.CheckBox25d.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox25d.Location = New System.Drawing.Point(86, 707)
        Me.CheckBox25d.Name = "CheckBox25d"
        Me.CheckBox25d.Size = New System.Drawing.Size(77, 20)
        Me.CheckBox25d.TabIndex = 14
        Me.CheckBox25d.Text = "     IDrive"
        Me.CheckBox25d.UseVisualStyleBackColor = True
        '
        'CheckBox25c
        '
        Me.CheckBox25c.AutoSize = True
        Me.CheckBox25c.Enabled = False
        Me.CheckBox25c.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox25c.Location = New System.Drawing.Point(399, 667)
        Me.CheckBox25c.Name = "CheckBox25c"
        Me.CheckBox25c.Size = New System.Drawing.Size(82, 20)
        Me.CheckBox25c.TabIndex = 12
        Me.CheckBox25c.Text = "     iCloud"
        Me.CheckBox25c.UseVisualStyleBackColor = True
        '
        'CheckBox25b
        '
        Me.CheckBox25b.AutoSize = True
        Me.CheckBox25b.Enabled = False
        Me.CheckBox25b.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox25b.Location = New System.Drawing.Point(259, 667)
        Me.CheckBox25b.Name = "CheckBox25b"
        Me.CheckBox25b.Size = New System.Drawing.Size(98, 20)
        Me.CheckBox25b.TabIndex = 11
        Me.CheckBox25b.Text = "     OneDrive"
        Me.CheckBox25b.UseVisualStyleBackColor = True
        '
        'CheckBox25a
        '
        Me.CheckBox25a.AutoSize = True
        Me.CheckBox25a.Enabled = False
        Me.CheckBox25a.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox25a.Location = New System.Drawing.Point(86, 667)
        Me.CheckBox25a.Name = "CheckBox25a"
        Me.CheckBox25a.Size = New System.Drawing.Size(119, 20)
        Me.CheckBox25a.TabIndex = 10
        Me.CheckBox25a.Text = "     Google Drive"
        Me.CheckBox25a.UseVisualStyleBackColor = True
        '
        'PolicyControl26
        '
        Me.PolicyControl26.associatedText1 = Nothing
        Me.PolicyControl26.associatedText2 = Nothing
        Me.PolicyControl26.associatedText3 = Nothing
        Me.PolicyControl26.ClickMe = False
        Me.PolicyControl26.HasDependents = False
        Me.PolicyControl26.isDisabled = False
        Me.PolicyControl26.IsInUndoProcess = False
        Me.PolicyControl26.Location = New System.Drawing.Point(0, 790)
        Me.PolicyControl26.Name = "PolicyControl26"
        Me.PolicyControl26.NamedDependents = Nothing
        Me.PolicyControl26.PolicyDateOnDB = Nothing
        Me.PolicyControl26.PolicyDateOnScreen = Nothing
        Me.PolicyControl26.PolicyDBTableName = "twnScheduleSecureDelete"
        Me.PolicyControl26.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl26.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl26.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being" &
    " undone.  Inconsistent settings may result."
        Me.PolicyControl26.PolicyDescriptionOn = "All computers at this location run Secure Free-Space delete every <EDF1> ."
        Me.PolicyControl26.PolicyDescriptionOnNotSaved = "When saved, all computers at this location will run Secure Free-Space delete every " &
    "<EDF1>."
        Me.PolicyControl26.PolicyDisplayName = "Schedule Secure Free-Space Delete"
        Me.PolicyControl26.PolicyExtraData1 = Nothing
        Me.PolicyControl26.PolicyExtraData2 = Nothing
        Me.PolicyControl26.PolicyExtraData3 = Nothing
        Me.PolicyControl26.PolicyGroupGuid = Nothing
        Me.PolicyControl26.PolicyInTempBlock = False
        Me.PolicyControl26.PolicyLTScriptGuid = Nothing
        Me.PolicyControl26.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl26.PolicySaveClicked = False
        Me.PolicyControl26.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl26.PolicyStateOnDB = False
        Me.PolicyControl26.PolicyStateOnScreen = False
        Me.PolicyControl26.PolicyTempBlockDelay = CType(0, UShort)
        Me.PolicyControl26.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl26.PolicyUndoConfirmationDialogue = "Click OK to clear this policy."
        Me.PolicyControl26.PolicyUndoUnalignedConfirmation = "Click OK to clear this policy."
        Me.PolicyControl26.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl26.supportsTempUndo = False
        Me.PolicyControl26.TabIndex = 5
        Me.PolicyControl26.Tag = "24"
        Me.PolicyControl26.TargetsAllComputers = True
        '
        'PolicyControl25
        '
        Me.PolicyControl25.associatedText1 = Nothing
        Me.PolicyControl25.associatedText2 = Nothing
        Me.PolicyControl25.associatedText3 = Nothing
        Me.PolicyControl25.ClickMe = False
        Me.PolicyControl25.HasDependents = False
        Me.PolicyControl25.isDisabled = False
        Me.PolicyControl25.IsInUndoProcess = False
        Me.PolicyControl25.Location = New System.Drawing.Point(0, 580)
        Me.PolicyControl25.Name = "PolicyControl25"
        Me.PolicyControl25.NamedDependents = Nothing
        Me.PolicyControl25.PolicyDateOnDB = Nothing
        Me.PolicyControl25.PolicyDateOnScreen = Nothing
        Me.PolicyControl25.PolicyDBTableName = "twnDisableCloudStorage"
        Me.PolicyControl25.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl25.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl25.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being" &
    " undone.  Inconsistent settings may result."
        Me.PolicyControl25.PolicyDescriptionOn = "All workstation computers at this location are prevented from accessing the follo" &
    "wing cloud storage providers:"
        Me.PolicyControl25.PolicyDescriptionOnNotSaved = "When saved, workstation computers at this location will be prevented from accessing th" &
    "e following cloud storage providers:"
        Me.PolicyControl25.PolicyDisplayName = "Disable Common Cloud Storage*"
        Me.PolicyControl25.PolicyExtraData1 = Nothing
        Me.PolicyControl25.PolicyExtraData2 = Nothing
        Me.PolicyControl25.PolicyExtraData3 = Nothing
        Me.PolicyControl25.PolicyGroupGuid = Nothing
        Me.PolicyControl25.PolicyInTempBlock = False
        Me.PolicyControl25.PolicyLTScriptGuid = Nothing
        Me.PolicyControl25.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl25.PolicySaveClicked = False
        Me.PolicyControl25.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl25.PolicyStateOnDB = False
        Me.PolicyControl25.PolicyStateOnScreen = False
        Me.PolicyControl25.PolicyTempBlockDelay = CType(0, UShort)
        Me.PolicyControl25.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl25.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and stop Preventing Exceution of Downloaded Offic" &
    "e Macros on all workstation computers at this location."
        Me.PolicyControl25.PolicyUndoUnalignedConfirmation = "Select OK to stop Preventing Exceution of Downloaded Office Macros on all workstat" &
    "ion computers at this location."
        Me.PolicyControl25.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl25.supportsTempUndo = True
        Me.PolicyControl25.TabIndex = 4
        Me.PolicyControl25.Tag = "23"
        Me.PolicyControl25.TargetsAllComputers = False
        '
        'PolicyControl24
        '
        Me.PolicyControl24.associatedText1 = Nothing
        Me.PolicyControl24.associatedText2 = Nothing
        Me.PolicyControl24.associatedText3 = Nothing
        Me.PolicyControl24.ClickMe = False
        Me.PolicyControl24.HasDependents = False
        Me.PolicyControl24.isDisabled = False
        Me.PolicyControl24.IsInUndoProcess = False
        Me.PolicyControl24.Location = New System.Drawing.Point(0, 485)
        Me.PolicyControl24.Name = "PolicyControl24"
        Me.PolicyControl24.NamedDependents = Nothing
        Me.PolicyControl24.PolicyDateOnDB = Nothing
        Me.PolicyControl24.PolicyDateOnScreen = Nothing
        Me.PolicyControl24.PolicyDBTableName = "twcDisableUsbReadWrite"
        Me.PolicyControl24.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl24.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl24.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being" &
    " undone.  Inconsistent settings may result."
        Me.PolicyControl24.PolicyDescriptionOn = "Workstation computers at this location are denied access to any connected USB sto" &
    "rage device."
        Me.PolicyControl24.PolicyDescriptionOnNotSaved = "When saved, workstation computers at this location will be denied access to any connec" &
    "ted USB storage device."
        Me.PolicyControl24.PolicyDisplayName = "Disable Read \ Write to USB Storage Devices*"
        Me.PolicyControl24.PolicyExtraData1 = Nothing
        Me.PolicyControl24.PolicyExtraData2 = Nothing
        Me.PolicyControl24.PolicyExtraData3 = Nothing
        Me.PolicyControl24.PolicyGroupGuid = Nothing
        Me.PolicyControl24.PolicyInTempBlock = False
        Me.PolicyControl24.PolicyLTScriptGuid = Nothing
        Me.PolicyControl24.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl24.PolicySaveClicked = False
        Me.PolicyControl24.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl24.PolicyStateOnDB = False
        Me.PolicyControl24.PolicyStateOnScreen = False
        Me.PolicyControl24.PolicyTempBlockDelay = CType(0, UShort)
        Me.PolicyControl24.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl24.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and stop Preventing Exceution of Downloaded Offic" &
    "e Macros on all workstation computers at this location."
        Me.PolicyControl24.PolicyUndoUnalignedConfirmation = "Select OK to stop Preventing Exceution of Downloaded Office Macros on all workstat" &
    "ion computers at this location."
        Me.PolicyControl24.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl24.supportsTempUndo = True
        Me.PolicyControl24.TabIndex = 3
        Me.PolicyControl24.Tag = "22"
        Me.PolicyControl24.TargetsAllComputers = False
        '
        'PolicyControl23
        '
        Me.PolicyControl23.associatedText1 = Nothing
        Me.PolicyControl23.associatedText2 = Nothing
        Me.PolicyControl23.associatedText3 = Nothing
        Me.PolicyControl23.ClickMe = False
        Me.PolicyControl23.HasDependents = False
        Me.PolicyControl23.isDisabled = False
        Me.PolicyControl23.IsInUndoProcess = False
        Me.PolicyControl23.Location = New System.Drawing.Point(0, 390)
        Me.PolicyControl23.Name = "PolicyControl23"
        Me.PolicyControl23.NamedDependents = Nothing
        Me.PolicyControl23.PolicyDateOnDB = Nothing
        Me.PolicyControl23.PolicyDateOnScreen = Nothing
        Me.PolicyControl23.PolicyDBTableName = "twcDisableUsbWrite"
        Me.PolicyControl23.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl23.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl23.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being" &
    " undone.  Inconsistent settings may result."
        Me.PolicyControl23.PolicyDescriptionOn = "Workstation computers at this location are prevented from writing to any connecte" &
    "d USB Storage device."
        Me.PolicyControl23.PolicyDescriptionOnNotSaved = "When saved, workstation computers at this location will be prevented from writing to " &
    "any connected USB Storage device."
        Me.PolicyControl23.PolicyDisplayName = "Disable Write to USB Storage Devices*"
        Me.PolicyControl23.PolicyExtraData1 = Nothing
        Me.PolicyControl23.PolicyExtraData2 = Nothing
        Me.PolicyControl23.PolicyExtraData3 = Nothing
        Me.PolicyControl23.PolicyGroupGuid = Nothing
        Me.PolicyControl23.PolicyInTempBlock = False
        Me.PolicyControl23.PolicyLTScriptGuid = Nothing
        Me.PolicyControl23.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl23.PolicySaveClicked = False
        Me.PolicyControl23.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl23.PolicyStateOnDB = False
        Me.PolicyControl23.PolicyStateOnScreen = False
        Me.PolicyControl23.PolicyTempBlockDelay = CType(0, UShort)
        Me.PolicyControl23.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl23.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and stop Preventing Exceution of Downloaded Offic" &
    "e Macros on all workstation computers at this location."
        Me.PolicyControl23.PolicyUndoUnalignedConfirmation = "Select OK to stop Preventing Exceution of Downloaded Office Macros on all workstat" &
    "ion computers at this location."
        Me.PolicyControl23.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl23.supportsTempUndo = True
        Me.PolicyControl23.TabIndex = 2
        Me.PolicyControl23.Tag = "21"
        Me.PolicyControl23.TargetsAllComputers = False
        '
        'PolicyControl22
        '
        Me.PolicyControl22.associatedText1 = Nothing
        Me.PolicyControl22.associatedText2 = Nothing
        Me.PolicyControl22.associatedText3 = Nothing
        Me.PolicyControl22.ClickMe = False
        Me.PolicyControl22.HasDependents = False
        Me.PolicyControl22.isDisabled = False
        Me.PolicyControl22.IsInUndoProcess = False
        Me.PolicyControl22.Location = New System.Drawing.Point(0, 105)
        Me.PolicyControl22.Name = "PolicyControl22"
        Me.PolicyControl22.NamedDependents = Nothing
        Me.PolicyControl22.PolicyDateOnDB = Nothing
        Me.PolicyControl22.PolicyDateOnScreen = Nothing
        Me.PolicyControl22.PolicyDBTableName = "twcDisableOpticalReadWrite"
        Me.PolicyControl22.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl22.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl22.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being" &
    " undone.  Inconsistent settings may result."
        Me.PolicyControl22.PolicyDescriptionOn = "Workstation computers at this location are denied access to any installed optical " &
    "media device."
        Me.PolicyControl22.PolicyDescriptionOnNotSaved = "When saved, workstation computers at this location will be denied access to any instal" &
    "led optical media device."
        Me.PolicyControl22.PolicyDisplayName = "Disable Read \ Write to Optical Media*"
        Me.PolicyControl22.PolicyExtraData1 = Nothing
        Me.PolicyControl22.PolicyExtraData2 = Nothing
        Me.PolicyControl22.PolicyExtraData3 = Nothing
        Me.PolicyControl22.PolicyGroupGuid = Nothing
        Me.PolicyControl22.PolicyInTempBlock = False
        Me.PolicyControl22.PolicyLTScriptGuid = Nothing
        Me.PolicyControl22.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl22.PolicySaveClicked = False
        Me.PolicyControl22.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl22.PolicyStateOnDB = False
        Me.PolicyControl22.PolicyStateOnScreen = False
        Me.PolicyControl22.PolicyTempBlockDelay = CType(0, UShort)
        Me.PolicyControl22.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl22.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and stop Preventing Exceution of Downloaded Offic" &
    "e Macros on all workstation computers at this location."
        Me.PolicyControl22.PolicyUndoUnalignedConfirmation = "Select OK to stop Preventing Exceution of Downloaded Office Macros on all workstat" &
    "ion computers at this location."
        Me.PolicyControl22.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl22.supportsTempUndo = True
        Me.PolicyControl22.TabIndex = 1
        Me.PolicyControl22.Tag = "20"
        Me.PolicyControl22.TargetsAllComputers = False
        '
        'PolicyControl21
        '
        Me.PolicyControl21.associatedText1 = Nothing
        Me.PolicyControl21.associatedText2 = Nothing
        Me.PolicyControl21.associatedText3 = Nothing
        Me.PolicyControl21.ClickMe = False
        Me.PolicyControl21.HasDependents = False
        Me.PolicyControl21.isDisabled = False
        Me.PolicyControl21.IsInUndoProcess = False
        Me.PolicyControl21.Location = New System.Drawing.Point(0, 10)
        Me.PolicyControl21.Name = "PolicyControl21"
        Me.PolicyControl21.NamedDependents = Nothing
        Me.PolicyControl21.PolicyDateOnDB = Nothing
        Me.PolicyControl21.PolicyDateOnScreen = Nothing
        Me.PolicyControl21.PolicyDBTableName = "twcDisableOpticalWrite"
        Me.PolicyControl21.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl21.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl21.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being" &
    " undone.  Inconsistent settings may result."
        Me.PolicyControl21.PolicyDescriptionOn = "Workstation computers at this location are prevented from writing to any installe" &
    "d optical media device."
        Me.PolicyControl21.PolicyDescriptionOnNotSaved = "When saved, workstation computers at this location will be prevented from writing to " &
    "any installed optical media device."
        Me.PolicyControl21.PolicyDisplayName = "Disable Write to Optical Media*"
        Me.PolicyControl21.PolicyExtraData1 = Nothing
        Me.PolicyControl21.PolicyExtraData2 = Nothing
        Me.PolicyControl21.PolicyExtraData3 = Nothing
        Me.PolicyControl21.PolicyGroupGuid = Nothing
        Me.PolicyControl21.PolicyInTempBlock = False
        Me.PolicyControl21.PolicyLTScriptGuid = Nothing
        Me.PolicyControl21.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl21.PolicySaveClicked = False
        Me.PolicyControl21.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl21.PolicyStateOnDB = False
        Me.PolicyControl21.PolicyStateOnScreen = False
        Me.PolicyControl21.PolicyTempBlockDelay = CType(0, UShort)
        Me.PolicyControl21.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl21.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and stop Preventing Exceution of Downloaded Offic" &
    "e Macros on all workstation computers at this location."
        Me.PolicyControl21.PolicyUndoUnalignedConfirmation = "Select OK to stop Preventing Exceution of Downloaded Office Macros on all workstat" &
    "ion computers at this location."
        Me.PolicyControl21.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl21.supportsTempUndo = True
        Me.PolicyControl21.TabIndex = 0
        Me.PolicyControl21.Tag = "19"
        Me.PolicyControl21.TargetsAllComputers = False
        '
        'PanelMonitoringAndLogging
        '
        Me.PanelMonitoringAndLogging.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelMonitoringAndLogging.AutoScroll = True
        Me.PanelMonitoringAndLogging.BackColor = System.Drawing.Color.White
        Me.PanelMonitoringAndLogging.Controls.Add(Me.CheckBox40a)
        Me.PanelMonitoringAndLogging.Controls.Add(Me.CheckBox43b)
        Me.PanelMonitoringAndLogging.Controls.Add(Me.CheckBox42a)
        Me.PanelMonitoringAndLogging.Controls.Add(Me.CheckBox51a)
        Me.PanelMonitoringAndLogging.Controls.Add(Me.GroupBox45c)
        Me.PanelMonitoringAndLogging.Controls.Add(Me.GroupBox45b)
        Me.PanelMonitoringAndLogging.Controls.Add(Me.LinkLabel44a)
        Me.PanelMonitoringAndLogging.Controls.Add(Me.CheckBox44d)
        Me.PanelMonitoringAndLogging.Controls.Add(Me.CheckBox43a)
        Me.PanelMonitoringAndLogging.Controls.Add(Me.PolicyControl51)
        Me.PanelMonitoringAndLogging.Controls.Add(Me.GroupBox45)
        Me.PanelMonitoringAndLogging.Controls.Add(Me.Label44)
        Me.PanelMonitoringAndLogging.Controls.Add(Me.TrackBar44)
        Me.PanelMonitoringAndLogging.Controls.Add(Me.GroupBox44a)
        Me.PanelMonitoringAndLogging.Controls.Add(Me.GroupBox44b)
        Me.PanelMonitoringAndLogging.Controls.Add(Me.PolicyControl45)
        Me.PanelMonitoringAndLogging.Controls.Add(Me.PolicyControl44)
        Me.PanelMonitoringAndLogging.Controls.Add(Me.PolicyControl43)
        Me.PanelMonitoringAndLogging.Controls.Add(Me.PolicyControl42)
        Me.PanelMonitoringAndLogging.Controls.Add(Me.PolicyControl41)
        Me.PanelMonitoringAndLogging.Controls.Add(Me.PolicyControl40)
        Me.PanelMonitoringAndLogging.Location = New System.Drawing.Point(323, 0)
        Me.PanelMonitoringAndLogging.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelMonitoringAndLogging.Name = "PanelMonitoringAndLogging"
        Me.PanelMonitoringAndLogging.Size = New System.Drawing.Size(1472, 1200)
        Me.PanelMonitoringAndLogging.TabIndex = 25
        '
        'CheckBox40a
        '
        Me.CheckBox40a.AutoSize = True
        Me.CheckBox40a.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox40a.Location = New System.Drawing.Point(73, 83)
        Me.CheckBox40a.Name = "CheckBox40a"
        Me.CheckBox40a.Size = New System.Drawing.Size(238, 18)
        Me.CheckBox40a.TabIndex = 53
        Me.CheckBox40a.Text = "Disable Winlogon Automatic Restart Sign-On"
        Me.CheckBox40a.UseVisualStyleBackColor = True
        Me.CheckBox40a.Visible = False
        '
        'CheckBox43b
        '
        Me.CheckBox43b.AutoSize = True
        Me.CheckBox43b.Checked = True
        Me.CheckBox43b.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox43b.Enabled = False
        Me.CheckBox43b.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox43b.Location = New System.Drawing.Point(154, 837)
        Me.CheckBox43b.Name = "CheckBox43b"
        Me.CheckBox43b.Size = New System.Drawing.Size(109, 19)
        Me.CheckBox43b.TabIndex = 52
        Me.CheckBox43b.Text = "Full Disk Encryption"
        Me.CheckBox43b.UseVisualStyleBackColor = True
        '
        'CheckBox42a
        '
        Me.CheckBox42a.AutoSize = True
        Me.CheckBox42a.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox42a.Location = New System.Drawing.Point(73, 368)
        Me.CheckBox42a.Name = "CheckBox42a"
        Me.CheckBox42a.Size = New System.Drawing.Size(263, 18)
        Me.CheckBox42a.TabIndex = 51
        Me.CheckBox42a.Text = "Only Monitor Application, System && Security Logs"
        Me.CheckBox42a.UseVisualStyleBackColor = True
        Me.CheckBox42a.Visible = False
        '
        'CheckBox51a
        '
        Me.CheckBox51a.AutoSize = True
        Me.CheckBox51a.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox51a.Location = New System.Drawing.Point(73, 178)
        Me.CheckBox51a.Name = "CheckBox51a"
        Me.CheckBox51a.Size = New System.Drawing.Size(169, 18)
        Me.CheckBox51a.TabIndex = 50
        Me.CheckBox51a.Text = "Include Type 3 Logon Failures"
        Me.CheckBox51a.UseVisualStyleBackColor = True
        Me.CheckBox51a.Visible = False
        '
        'GroupBox45c
        '
        Me.GroupBox45c.Controls.Add(Me.CheckBox45f)
        Me.GroupBox45c.Controls.Add(Me.CheckBox45d)
        Me.GroupBox45c.Controls.Add(Me.CheckBox45e)
        Me.GroupBox45c.Location = New System.Drawing.Point(36, 655)
        Me.GroupBox45c.Name = "GroupBox45c"
        Me.GroupBox45c.Size = New System.Drawing.Size(148, 100)
        Me.GroupBox45c.TabIndex = 49
        Me.GroupBox45c.TabStop = False
        Me.GroupBox45c.Text = "Modifiers"
        '
        'CheckBox45f
        '
        Me.CheckBox45f.AutoSize = True
        Me.CheckBox45f.Enabled = False
        Me.CheckBox45f.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox45f.Location = New System.Drawing.Point(17, 71)
        Me.CheckBox45f.Name = "CheckBox45f"
        Me.CheckBox45f.Size = New System.Drawing.Size(102, 18)
        Me.CheckBox45f.TabIndex = 18
        Me.CheckBox45f.Text = "Static Path Only"
        Me.CheckBox45f.UseVisualStyleBackColor = True
        '
        'CheckBox45d
        '
        Me.CheckBox45d.AutoSize = True
        Me.CheckBox45d.Enabled = False
        Me.CheckBox45d.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox45d.Location = New System.Drawing.Point(17, 23)
        Me.CheckBox45d.Name = "CheckBox45d"
        Me.CheckBox45d.Size = New System.Drawing.Size(96, 18)
        Me.CheckBox45d.TabIndex = 16
        Me.CheckBox45d.Text = "Alert on delete"
        Me.CheckBox45d.UseVisualStyleBackColor = True
        '
        'CheckBox45e
        '
        Me.CheckBox45e.AutoSize = True
        Me.CheckBox45e.Enabled = False
        Me.CheckBox45e.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox45e.Location = New System.Drawing.Point(17, 47)
        Me.CheckBox45e.Name = "CheckBox45e"
        Me.CheckBox45e.Size = New System.Drawing.Size(94, 18)
        Me.CheckBox45e.TabIndex = 17
        Me.CheckBox45e.Text = "Hide 'bait' files"
        Me.CheckBox45e.UseVisualStyleBackColor = True
        '
        'GroupBox45b
        '
        Me.GroupBox45b.Controls.Add(Me.TextBox45a)
        Me.GroupBox45b.Controls.Add(Me.ComboBoxRansomwareDetectionAlertTemplates)
        Me.GroupBox45b.Enabled = False
        Me.GroupBox45b.Location = New System.Drawing.Point(203, 655)
        Me.GroupBox45b.Name = "GroupBox45b"
        Me.GroupBox45b.Size = New System.Drawing.Size(292, 100)
        Me.GroupBox45b.TabIndex = 48
        Me.GroupBox45b.TabStop = False
        Me.GroupBox45b.Text = "Alert Action"
        '
        'TextBox45a
        '
        Me.TextBox45a.BackColor = System.Drawing.Color.White
        Me.TextBox45a.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox45a.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox45a.Location = New System.Drawing.Point(19, 19)
        Me.TextBox45a.Multiline = True
        Me.TextBox45a.Name = "TextBox45a"
        Me.TextBox45a.ReadOnly = True
        Me.TextBox45a.Size = New System.Drawing.Size(255, 33)
        Me.TextBox45a.TabIndex = 47
        Me.TextBox45a.Text = "An Alert Action has not yet been assigned" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to this monitor."
        Me.TextBox45a.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox45a.WordWrap = False
        '
        'ComboBoxRansomwareDetectionAlertTemplates
        '
        Me.ComboBoxRansomwareDetectionAlertTemplates.Enabled = False
        Me.ComboBoxRansomwareDetectionAlertTemplates.FormattingEnabled = True
        Me.ComboBoxRansomwareDetectionAlertTemplates.Location = New System.Drawing.Point(19, 54)
        Me.ComboBoxRansomwareDetectionAlertTemplates.Name = "ComboBoxRansomwareDetectionAlertTemplates"
        Me.ComboBoxRansomwareDetectionAlertTemplates.Size = New System.Drawing.Size(245, 21)
        Me.ComboBoxRansomwareDetectionAlertTemplates.TabIndex = 46
        '
        'LinkLabel44a
        '
        Me.LinkLabel44a.AutoSize = True
        Me.LinkLabel44a.Enabled = False
        Me.LinkLabel44a.Location = New System.Drawing.Point(216, 527)
        Me.LinkLabel44a.Name = "LinkLabel44a"
        Me.LinkLabel44a.Size = New System.Drawing.Size(29, 13)
        Me.LinkLabel44a.TabIndex = 15
        Me.LinkLabel44a.TabStop = True
        Me.LinkLabel44a.Text = "Help"
        '
        'CheckBox44d
        '
        Me.CheckBox44d.AutoSize = True
        Me.CheckBox44d.Enabled = False
        Me.CheckBox44d.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox44d.Location = New System.Drawing.Point(73, 527)
        Me.CheckBox44d.Name = "CheckBox44d"
        Me.CheckBox44d.Size = New System.Drawing.Size(128, 18)
        Me.CheckBox44d.TabIndex = 14
        Me.CheckBox44d.Text = "Include Logon Type 3"
        Me.CheckBox44d.UseVisualStyleBackColor = True
        '
        'CheckBox43a
        '
        Me.CheckBox43a.AutoSize = True
        Me.CheckBox43a.Enabled = False
        Me.CheckBox43a.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox43a.Location = New System.Drawing.Point(374, 837)
        Me.CheckBox43a.Name = "CheckBox43a"
        Me.CheckBox43a.Size = New System.Drawing.Size(164, 19)
        Me.CheckBox43a.TabIndex = 13
        Me.CheckBox43a.Text = "Apply ONLY to Laptop computers"
        Me.CheckBox43a.UseVisualStyleBackColor = True
        '
        'PolicyControl51
        '
        Me.PolicyControl51.associatedText1 = Nothing
        Me.PolicyControl51.associatedText2 = Nothing
        Me.PolicyControl51.associatedText3 = Nothing
        Me.PolicyControl51.ClickMe = False
        Me.PolicyControl51.HasDependents = False
        Me.PolicyControl51.isDisabled = False
        Me.PolicyControl51.IsInUndoProcess = False
        Me.PolicyControl51.Location = New System.Drawing.Point(0, 105)
        Me.PolicyControl51.Name = "PolicyControl51"
        Me.PolicyControl51.NamedDependents = Nothing
        Me.PolicyControl51.PolicyDateOnDB = Nothing
        Me.PolicyControl51.PolicyDateOnScreen = Nothing
        Me.PolicyControl51.PolicyDBTableName = "twnEnableLogonReports"
        Me.PolicyControl51.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl51.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl51.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being" &
    " undone.  Inconsistent settings may result."
        Me.PolicyControl51.PolicyDescriptionOn = "All logon and logoff events from this location are being stored in the reporting " &
    "database."
        Me.PolicyControl51.PolicyDescriptionOnNotSaved = "When saved, all logon and logoff events from this location will be stored in the report" &
    "ing database."
        Me.PolicyControl51.PolicyDisplayName = "Enable User Logon Reporting"
        Me.PolicyControl51.PolicyExtraData1 = Nothing
        Me.PolicyControl51.PolicyExtraData2 = Nothing
        Me.PolicyControl51.PolicyExtraData3 = Nothing
        Me.PolicyControl51.PolicyGroupGuid = Nothing
        Me.PolicyControl51.PolicyInTempBlock = False
        Me.PolicyControl51.PolicyLTScriptGuid = Nothing
        Me.PolicyControl51.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl51.PolicySaveClicked = False
        Me.PolicyControl51.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl51.PolicyStateOnDB = False
        Me.PolicyControl51.PolicyStateOnScreen = False
        Me.PolicyControl51.PolicyTempBlockDelay = CType(0, UShort)
        Me.PolicyControl51.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl51.PolicyUndoConfirmationDialogue = "Click OK to clear this policy."
        Me.PolicyControl51.PolicyUndoUnalignedConfirmation = "Click OK to clear this policy."
        Me.PolicyControl51.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl51.supportsTempUndo = False
        Me.PolicyControl51.TabIndex = 12
        Me.PolicyControl51.Tag = "50"
        Me.PolicyControl51.TargetsAllComputers = True
        '
        'GroupBox45
        '
        Me.GroupBox45.Controls.Add(Me.RadioButton45b)
        Me.GroupBox45.Controls.Add(Me.CheckBox45c)
        Me.GroupBox45.Controls.Add(Me.CheckBox45a)
        Me.GroupBox45.Controls.Add(Me.CheckBox45b)
        Me.GroupBox45.Controls.Add(Me.RadioButton45a)
        Me.GroupBox45.Enabled = False
        Me.GroupBox45.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox45.Location = New System.Drawing.Point(515, 655)
        Me.GroupBox45.Name = "GroupBox45"
        Me.GroupBox45.Size = New System.Drawing.Size(261, 100)
        Me.GroupBox45.TabIndex = 11
        Me.GroupBox45.TabStop = False
        Me.GroupBox45.Text = "Detection Action(s)"
        '
        'RadioButton45b
        '
        Me.RadioButton45b.AutoSize = True
        Me.RadioButton45b.Enabled = False
        Me.RadioButton45b.Location = New System.Drawing.Point(125, 49)
        Me.RadioButton45b.Name = "RadioButton45b"
        Me.RadioButton45b.Size = New System.Drawing.Size(78, 18)
        Me.RadioButton45b.TabIndex = 17
        Me.RadioButton45b.Text = "Ticket Only"
        Me.RadioButton45b.UseVisualStyleBackColor = True
        '
        'CheckBox45c
        '
        Me.CheckBox45c.AutoSize = True
        Me.CheckBox45c.Location = New System.Drawing.Point(17, 72)
        Me.CheckBox45c.Name = "CheckBox45c"
        Me.CheckBox45c.Size = New System.Drawing.Size(69, 18)
        Me.CheckBox45c.TabIndex = 15
        Me.CheckBox45c.Text = "AV Scan"
        Me.CheckBox45c.UseVisualStyleBackColor = True
        '
        'CheckBox45a
        '
        Me.CheckBox45a.AutoSize = True
        Me.CheckBox45a.Location = New System.Drawing.Point(18, 23)
        Me.CheckBox45a.Name = "CheckBox45a"
        Me.CheckBox45a.Size = New System.Drawing.Size(86, 18)
        Me.CheckBox45a.TabIndex = 16
        Me.CheckBox45a.Text = "Disable VSS"
        Me.CheckBox45a.UseVisualStyleBackColor = True
        '
        'CheckBox45b
        '
        Me.CheckBox45b.AutoSize = True
        Me.CheckBox45b.Location = New System.Drawing.Point(18, 48)
        Me.CheckBox45b.Name = "CheckBox45b"
        Me.CheckBox45b.Size = New System.Drawing.Size(57, 18)
        Me.CheckBox45b.TabIndex = 14
        Me.CheckBox45b.Text = "Isolate"
        Me.CheckBox45b.UseVisualStyleBackColor = True
        '
        'RadioButton45a
        '
        Me.RadioButton45a.AutoSize = True
        Me.RadioButton45a.Enabled = False
        Me.RadioButton45a.Location = New System.Drawing.Point(124, 22)
        Me.RadioButton45a.Name = "RadioButton45a"
        Me.RadioButton45a.Size = New System.Drawing.Size(123, 18)
        Me.RadioButton45a.TabIndex = 0
        Me.RadioButton45a.Text = "Isolate && Shutdown*"
        Me.RadioButton45a.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Enabled = False
        Me.Label44.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(82, 509)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(154, 14)
        Me.Label44.TabIndex = 10
        Me.Label44.Text = "Logon Failure Count Threshold"
        '
        'TrackBar44
        '
        Me.TrackBar44.AutoSize = False
        Me.TrackBar44.Enabled = False
        Me.TrackBar44.Location = New System.Drawing.Point(98, 476)
        Me.TrackBar44.Maximum = 25
        Me.TrackBar44.Minimum = 2
        Me.TrackBar44.Name = "TrackBar44"
        Me.TrackBar44.Size = New System.Drawing.Size(126, 44)
        Me.TrackBar44.TabIndex = 9
        Me.TrackBar44.TickFrequency = 3
        Me.TrackBar44.Value = 10
        '
        'GroupBox44a
        '
        Me.GroupBox44a.Controls.Add(Me.RadioButton44c)
        Me.GroupBox44a.Controls.Add(Me.RadioButton44b)
        Me.GroupBox44a.Controls.Add(Me.RadioButton44a)
        Me.GroupBox44a.Enabled = False
        Me.GroupBox44a.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox44a.Location = New System.Drawing.Point(309, 460)
        Me.GroupBox44a.Name = "GroupBox44a"
        Me.GroupBox44a.Size = New System.Drawing.Size(136, 101)
        Me.GroupBox44a.TabIndex = 8
        Me.GroupBox44a.TabStop = False
        Me.GroupBox44a.Text = "Frequency"
        '
        'RadioButton44c
        '
        Me.RadioButton44c.AutoSize = True
        Me.RadioButton44c.Enabled = False
        Me.RadioButton44c.Location = New System.Drawing.Point(21, 70)
        Me.RadioButton44c.Name = "RadioButton44c"
        Me.RadioButton44c.Size = New System.Drawing.Size(71, 18)
        Me.RadioButton44c.TabIndex = 2
        Me.RadioButton44c.Text = "per Week"
        Me.RadioButton44c.UseVisualStyleBackColor = True
        '
        'RadioButton44b
        '
        Me.RadioButton44b.AutoSize = True
        Me.RadioButton44b.Enabled = False
        Me.RadioButton44b.Location = New System.Drawing.Point(21, 47)
        Me.RadioButton44b.Name = "RadioButton44b"
        Me.RadioButton44b.Size = New System.Drawing.Size(63, 18)
        Me.RadioButton44b.TabIndex = 1
        Me.RadioButton44b.Text = "per Day"
        Me.RadioButton44b.UseVisualStyleBackColor = True
        '
        'RadioButton44a
        '
        Me.RadioButton44a.AutoSize = True
        Me.RadioButton44a.Enabled = False
        Me.RadioButton44a.Location = New System.Drawing.Point(21, 23)
        Me.RadioButton44a.Name = "RadioButton44a"
        Me.RadioButton44a.Size = New System.Drawing.Size(67, 18)
        Me.RadioButton44a.TabIndex = 0
        Me.RadioButton44a.Text = "per Hour"
        Me.RadioButton44a.UseVisualStyleBackColor = True
        '
        'GroupBox44b
        '
        Me.GroupBox44b.Controls.Add(Me.CheckBox44c)
        Me.GroupBox44b.Controls.Add(Me.RadioButton44e)
        Me.GroupBox44b.Controls.Add(Me.CheckBox44b)
        Me.GroupBox44b.Controls.Add(Me.CheckBox44a)
        Me.GroupBox44b.Controls.Add(Me.RadioButton44d)
        Me.GroupBox44b.Enabled = False
        Me.GroupBox44b.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox44b.Location = New System.Drawing.Point(464, 460)
        Me.GroupBox44b.Name = "GroupBox44b"
        Me.GroupBox44b.Size = New System.Drawing.Size(258, 100)
        Me.GroupBox44b.TabIndex = 7
        Me.GroupBox44b.TabStop = False
        Me.GroupBox44b.Text = "Detection Action(s)"
        '
        'CheckBox44c
        '
        Me.CheckBox44c.AutoSize = True
        Me.CheckBox44c.Location = New System.Drawing.Point(17, 74)
        Me.CheckBox44c.Name = "CheckBox44c"
        Me.CheckBox44c.Size = New System.Drawing.Size(64, 18)
        Me.CheckBox44c.TabIndex = 14
        Me.CheckBox44c.Text = "Lockout"
        Me.CheckBox44c.UseVisualStyleBackColor = True
        '
        'RadioButton44e
        '
        Me.RadioButton44e.AutoSize = True
        Me.RadioButton44e.Enabled = False
        Me.RadioButton44e.Location = New System.Drawing.Point(124, 47)
        Me.RadioButton44e.Name = "RadioButton44e"
        Me.RadioButton44e.Size = New System.Drawing.Size(78, 18)
        Me.RadioButton44e.TabIndex = 2
        Me.RadioButton44e.Text = "Ticket Only"
        Me.RadioButton44e.UseVisualStyleBackColor = True
        '
        'CheckBox44b
        '
        Me.CheckBox44b.AutoSize = True
        Me.CheckBox44b.Location = New System.Drawing.Point(17, 49)
        Me.CheckBox44b.Name = "CheckBox44b"
        Me.CheckBox44b.Size = New System.Drawing.Size(57, 18)
        Me.CheckBox44b.TabIndex = 1
        Me.CheckBox44b.Text = "Isolate"
        Me.CheckBox44b.UseVisualStyleBackColor = True
        '
        'CheckBox44a
        '
        Me.CheckBox44a.AutoSize = True
        Me.CheckBox44a.Location = New System.Drawing.Point(17, 24)
        Me.CheckBox44a.Name = "CheckBox44a"
        Me.CheckBox44a.Size = New System.Drawing.Size(69, 18)
        Me.CheckBox44a.TabIndex = 0
        Me.CheckBox44a.Text = "AV Scan"
        Me.CheckBox44a.UseVisualStyleBackColor = True
        '
        'RadioButton44d
        '
        Me.RadioButton44d.AutoSize = True
        Me.RadioButton44d.Enabled = False
        Me.RadioButton44d.Location = New System.Drawing.Point(124, 23)
        Me.RadioButton44d.Name = "RadioButton44d"
        Me.RadioButton44d.Size = New System.Drawing.Size(123, 18)
        Me.RadioButton44d.TabIndex = 0
        Me.RadioButton44d.Text = "Isolate && Shutdown*"
        Me.RadioButton44d.UseVisualStyleBackColor = True
        '
        'PolicyControl45
        '
        Me.PolicyControl45.associatedText1 = Nothing
        Me.PolicyControl45.associatedText2 = Nothing
        Me.PolicyControl45.associatedText3 = Nothing
        Me.PolicyControl45.ClickMe = False
        Me.PolicyControl45.HasDependents = False
        Me.PolicyControl45.isDisabled = False
        Me.PolicyControl45.IsInUndoProcess = False
        Me.PolicyControl45.Location = New System.Drawing.Point(0, 570)
        Me.PolicyControl45.Name = "PolicyControl45"
        Me.PolicyControl45.NamedDependents = Nothing
        Me.PolicyControl45.PolicyDateOnDB = Nothing
        Me.PolicyControl45.PolicyDateOnScreen = Nothing
        Me.PolicyControl45.PolicyDBTableName = "twnRansomwareMonitor"
        Me.PolicyControl45.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl45.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl45.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being" &
    " undone.  Inconsistent settings may result."
        Me.PolicyControl45.PolicyDescriptionOn = "All computers at this location are being monitored for ransomware activity.  Dete" &
    "ctions result in <EDF1>"
        Me.PolicyControl45.PolicyDescriptionOnNotSaved = "When saved, computers at this location will monitor ransomware activity.  Detections res" &
    "ult in <EDF1>"
        Me.PolicyControl45.PolicyDisplayName = "Monitor for Ransomware Attacks"
        Me.PolicyControl45.PolicyExtraData1 = Nothing
        Me.PolicyControl45.PolicyExtraData2 = Nothing
        Me.PolicyControl45.PolicyExtraData3 = Nothing
        Me.PolicyControl45.PolicyGroupGuid = Nothing
        Me.PolicyControl45.PolicyInTempBlock = False
        Me.PolicyControl45.PolicyLTScriptGuid = Nothing
        Me.PolicyControl45.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl45.PolicySaveClicked = False
        Me.PolicyControl45.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl45.PolicyStateOnDB = False
        Me.PolicyControl45.PolicyStateOnScreen = False
        Me.PolicyControl45.PolicyTempBlockDelay = CType(0, UShort)
        Me.PolicyControl45.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl45.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and remove Ransomware Attack Monitor Objects from" &
    " all computers at this location."
        Me.PolicyControl45.PolicyUndoUnalignedConfirmation = "Select OK to remove Ransomware Attack Monitor Objects from all workstation compute" &
    "rs at this location."
        Me.PolicyControl45.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl45.supportsTempUndo = False
        Me.PolicyControl45.TabIndex = 5
        Me.PolicyControl45.Tag = "48"
        Me.PolicyControl45.TargetsAllComputers = True
        '
        'PolicyControl44
        '
        Me.PolicyControl44.associatedText1 = Nothing
        Me.PolicyControl44.associatedText2 = Nothing
        Me.PolicyControl44.associatedText3 = Nothing
        Me.PolicyControl44.ClickMe = False
        Me.PolicyControl44.HasDependents = False
        Me.PolicyControl44.isDisabled = False
        Me.PolicyControl44.IsInUndoProcess = False
        Me.PolicyControl44.Location = New System.Drawing.Point(0, 390)
        Me.PolicyControl44.Name = "PolicyControl44"
        Me.PolicyControl44.NamedDependents = Nothing
        Me.PolicyControl44.PolicyDateOnDB = Nothing
        Me.PolicyControl44.PolicyDateOnScreen = Nothing
        Me.PolicyControl44.PolicyDBTableName = "twnAlertExcessiveLogon"
        Me.PolicyControl44.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl44.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl44.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being" &
    " undone.  Inconsistent settings may result."
        Me.PolicyControl44.PolicyDescriptionOn = "Any computers at this location exceeding <EDF1> will <EDF2>"
        Me.PolicyControl44.PolicyDescriptionOnNotSaved = "When saved, any computers at this location exceeding <EDF1> will <EDF2>"
        Me.PolicyControl44.PolicyDisplayName = "Alert on Excessive Failed Logon Events"
        Me.PolicyControl44.PolicyExtraData1 = Nothing
        Me.PolicyControl44.PolicyExtraData2 = Nothing
        Me.PolicyControl44.PolicyExtraData3 = Nothing
        Me.PolicyControl44.PolicyGroupGuid = Nothing
        Me.PolicyControl44.PolicyInTempBlock = False
        Me.PolicyControl44.PolicyLTScriptGuid = Nothing
        Me.PolicyControl44.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl44.PolicySaveClicked = False
        Me.PolicyControl44.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl44.PolicyStateOnDB = False
        Me.PolicyControl44.PolicyStateOnScreen = False
        Me.PolicyControl44.PolicyTempBlockDelay = CType(0, UShort)
        Me.PolicyControl44.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl44.PolicyUndoConfirmationDialogue = "Click OK to clear this policy."
        Me.PolicyControl44.PolicyUndoUnalignedConfirmation = "Click OK to clear this policy."
        Me.PolicyControl44.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl44.supportsTempUndo = True
        Me.PolicyControl44.TabIndex = 4
        Me.PolicyControl44.Tag = "47"
        Me.PolicyControl44.TargetsAllComputers = True
        '
        'PolicyControl43
        '
        Me.PolicyControl43.associatedText1 = Nothing
        Me.PolicyControl43.associatedText2 = Nothing
        Me.PolicyControl43.associatedText3 = Nothing
        Me.PolicyControl43.ClickMe = False
        Me.PolicyControl43.HasDependents = False
        Me.PolicyControl43.isDisabled = False
        Me.PolicyControl43.IsInUndoProcess = False
        Me.PolicyControl43.Location = New System.Drawing.Point(-1, 767)
        Me.PolicyControl43.Name = "PolicyControl43"
        Me.PolicyControl43.NamedDependents = Nothing
        Me.PolicyControl43.PolicyDateOnDB = Nothing
        Me.PolicyControl43.PolicyDateOnScreen = Nothing
        Me.PolicyControl43.PolicyDBTableName = "twnAlertUnencrypted"
        Me.PolicyControl43.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl43.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl43.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being" &
    " undone.  Inconsistent settings may result."
        Me.PolicyControl43.PolicyDescriptionOn = "This location is being monitored for unencrypted system disks."
        Me.PolicyControl43.PolicyDescriptionOnNotSaved = "When saved, this location will be monitored for unencrypted system disks using the " &
    "settings below."
        Me.PolicyControl43.PolicyDisplayName = "Alert on Unencrypted Disk"
        Me.PolicyControl43.PolicyExtraData1 = Nothing
    End Sub

End Class

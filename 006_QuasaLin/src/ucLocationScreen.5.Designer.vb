Partial Class ucLocationScreen
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucLocationScreen))
        Me.PolicyControl1.PolicyUndoUnalignedConfirmation = "Press OK to reset the Administrator Account name back to default."
        Me.PolicyControl1.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl1.supportsTempUndo = False
        Me.PolicyControl1.TabIndex = 0
        Me.PolicyControl1.Tag = "2"
        Me.PolicyControl1.TargetsAllComputers = New Boolean?(False)
        Me.WebBrowser1.Location = New System.Drawing.Point(30, 0)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScrollBarsEnabled = False
        Me.WebBrowser1.Size = New System.Drawing.Size(1066, 945)
        Me.WebBrowser1.TabIndex = 1
        Me.WebBrowser1.TabStop = False
        Me.WebBrowser1.WebBrowserShortcutsEnabled = False
        '
        'PanelSecurityOverview
        '
        Me.PanelSecurityOverview.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelSecurityOverview.AutoScroll = True
        Me.PanelSecurityOverview.BackColor = System.Drawing.Color.White
        Me.PanelSecurityOverview.Controls.Add(Me.AvOverride4)
        Me.PanelSecurityOverview.Controls.Add(Me.AvOverride3)
        Me.PanelSecurityOverview.Controls.Add(Me.AvOverride2)
        Me.PanelSecurityOverview.Controls.Add(Me.AvOverride1)
        Me.PanelSecurityOverview.Controls.Add(Me.AvOverride0)
        Me.PanelSecurityOverview.Controls.Add(Me.Label4)
        Me.PanelSecurityOverview.Controls.Add(Me.TableLayoutPanel1)
        Me.PanelSecurityOverview.Controls.Add(Me.btnSave)
        Me.PanelSecurityOverview.Controls.Add(Me.btnApplyProfile)
        Me.PanelSecurityOverview.Controls.Add(Me.btnDeleteProfile)
        Me.PanelSecurityOverview.Controls.Add(Me.btnSaveProfile)
        Me.PanelSecurityOverview.Controls.Add(Me.WebBrowser1)
        Me.PanelSecurityOverview.Location = New System.Drawing.Point(323, 0)
        Me.PanelSecurityOverview.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelSecurityOverview.Name = "PanelSecurityOverview"
        Me.PanelSecurityOverview.Size = New System.Drawing.Size(1472, 1200)
        Me.PanelSecurityOverview.TabIndex = 17
        '
        'AvOverride4
        '
        Me.AvOverride4.AutoSize = True
        Me.AvOverride4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AvOverride4.Location = New System.Drawing.Point(110, 910)
        Me.AvOverride4.Name = "AvOverride4"
        Me.AvOverride4.Size = New System.Drawing.Size(64, 19)
        Me.AvOverride4.TabIndex = 33
        Me.AvOverride4.Text = "Default"
        Me.AvOverride4.UseVisualStyleBackColor = True
        Me.AvOverride4.Visible = False
        '
        'AvOverride3
        '
        Me.AvOverride3.AutoSize = True
        Me.AvOverride3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AvOverride3.Location = New System.Drawing.Point(110, 880)
        Me.AvOverride3.Name = "AvOverride3"
        Me.AvOverride3.Size = New System.Drawing.Size(64, 19)
        Me.AvOverride3.TabIndex = 32
        Me.AvOverride3.Text = "Default"
        Me.AvOverride3.UseVisualStyleBackColor = True
        Me.AvOverride3.Visible = False
        '
        'AvOverride2
        '
        Me.AvOverride2.AutoSize = True
        Me.AvOverride2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AvOverride2.Location = New System.Drawing.Point(110, 850)
        Me.AvOverride2.Name = "AvOverride2"
        Me.AvOverride2.Size = New System.Drawing.Size(64, 19)
        Me.AvOverride2.TabIndex = 31
        Me.AvOverride2.Text = "Default"
        Me.AvOverride2.UseVisualStyleBackColor = True
        Me.AvOverride2.Visible = False
        '
        'AvOverride1
        '
        Me.AvOverride1.AutoSize = True
        Me.AvOverride1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AvOverride1.Location = New System.Drawing.Point(110, 820)
        Me.AvOverride1.Name = "AvOverride1"
        Me.AvOverride1.Size = New System.Drawing.Size(64, 19)
        Me.AvOverride1.TabIndex = 30
        Me.AvOverride1.Text = "Default"
        Me.AvOverride1.UseVisualStyleBackColor = True
        Me.AvOverride1.Visible = False
        '
        'AvOverride0
        '
        Me.AvOverride0.AutoSize = True
        Me.AvOverride0.Checked = True
        Me.AvOverride0.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AvOverride0.Location = New System.Drawing.Point(110, 790)
        Me.AvOverride0.Name = "AvOverride0"
        Me.AvOverride0.Size = New System.Drawing.Size(225, 19)
        Me.AvOverride0.TabIndex = 29
        Me.AvOverride0.TabStop = True
        Me.AvOverride0.Text = "No Override - Use Automate Settings"
        Me.AvOverride0.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(581, 812)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 18)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "Select Profile"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 69.04231!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.95768!))
        Me.TableLayoutPanel1.Controls.Add(Me.ComboBox1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnClearProfile, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(582, 832)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(453, 43)
        Me.TableLayoutPanel1.TabIndex = 27
        '
        'ComboBox1
        '
        Me.ComboBox1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(42, 11)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(267, 21)
        Me.ComboBox1.TabIndex = 23
        Me.ComboBox1.Text = "[-Select Profile to Load-]"
        '
        'btnClearProfile
        '
        Me.btnClearProfile.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnClearProfile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClearProfile.FlatAppearance.BorderSize = 0
        Me.btnClearProfile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClearProfile.Image = CType(resources.GetObject("btnClearProfile.Image"), System.Drawing.Image)
        Me.btnClearProfile.Location = New System.Drawing.Point(315, 3)
        Me.btnClearProfile.Name = "btnClearProfile"
        Me.btnClearProfile.Size = New System.Drawing.Size(132, 37)
        Me.btnClearProfile.TabIndex = 26
        Me.btnClearProfile.UseVisualStyleBackColor = True
        Me.btnClearProfile.Visible = False
        '
        'btnApplyProfile
        '
        Me.btnApplyProfile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnApplyProfile.Enabled = False
        Me.btnApplyProfile.FlatAppearance.BorderSize = 0
        Me.btnApplyProfile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnApplyProfile.Image = CType(resources.GetObject("btnApplyProfile.Image"), System.Drawing.Image)
        Me.btnApplyProfile.Location = New System.Drawing.Point(582, 879)
        Me.btnApplyProfile.Name = "btnApplyProfile"
        Me.btnApplyProfile.Size = New System.Drawing.Size(125, 41)
        Me.btnApplyProfile.TabIndex = 25
        Me.btnApplyProfile.UseVisualStyleBackColor = True
        '
        'btnDeleteProfile
        '
        Me.btnDeleteProfile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDeleteProfile.Enabled = False
        Me.btnDeleteProfile.FlatAppearance.BorderSize = 0
        Me.btnDeleteProfile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDeleteProfile.Image = CType(resources.GetObject("btnDeleteProfile.Image"), System.Drawing.Image)
        Me.btnDeleteProfile.Location = New System.Drawing.Point(862, 879)
        Me.btnDeleteProfile.Name = "btnDeleteProfile"
        Me.btnDeleteProfile.Size = New System.Drawing.Size(125, 41)
        Me.btnDeleteProfile.TabIndex = 24
        Me.btnDeleteProfile.UseVisualStyleBackColor = True
        '
        'btnSaveProfile
        '
        Me.btnSaveProfile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSaveProfile.FlatAppearance.BorderSize = 0
        Me.btnSaveProfile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveProfile.Image = CType(resources.GetObject("btnSaveProfile.Image"), System.Drawing.Image)
        Me.btnSaveProfile.Location = New System.Drawing.Point(722, 879)
        Me.btnSaveProfile.Name = "btnSaveProfile"
        Me.btnSaveProfile.Size = New System.Drawing.Size(125, 41)
        Me.btnSaveProfile.TabIndex = 22
        Me.btnSaveProfile.UseVisualStyleBackColor = True
        '
        'PanelLocalUserAccount
        '
        Me.PanelLocalUserAccount.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelLocalUserAccount.AutoScroll = True
        Me.PanelLocalUserAccount.BackColor = System.Drawing.Color.White
        Me.PanelLocalUserAccount.Controls.Add(Me.CheckBoxExceptAdminRlat)
        Me.PanelLocalUserAccount.Controls.Add(Me.TrackBar6)
        Me.PanelLocalUserAccount.Controls.Add(Me.LabelAlwaysNotify)
        Me.PanelLocalUserAccount.Controls.Add(Me.RadioButton10b)
        Me.PanelLocalUserAccount.Controls.Add(Me.RadioButton10a)
        Me.PanelLocalUserAccount.Controls.Add(Me.PictureBox10)
        Me.PanelLocalUserAccount.Controls.Add(Me.PictureBox9)
        Me.PanelLocalUserAccount.Controls.Add(Me.PictureBox8)
        Me.PanelLocalUserAccount.Controls.Add(Me.PictureBox7)
        Me.PanelLocalUserAccount.Controls.Add(Me.PictureBox6)
        Me.PanelLocalUserAccount.Controls.Add(Me.PictureBox5)
        Me.PanelLocalUserAccount.Controls.Add(Me.PictureBox4)
        Me.PanelLocalUserAccount.Controls.Add(Me.PictureBox3)
        Me.PanelLocalUserAccount.Controls.Add(Me.LabelUACHeader)
        Me.PanelLocalUserAccount.Controls.Add(Me.LabelUACDetail)
        Me.PanelLocalUserAccount.Controls.Add(Me.TrackBarUAC)
        Me.PanelLocalUserAccount.Controls.Add(Me.CheckBoxCtrlPanel)
        Me.PanelLocalUserAccount.Controls.Add(Me.CheckBoxTaskMgr)
        Me.PanelLocalUserAccount.Controls.Add(Me.CheckBoxRunAs)
        Me.PanelLocalUserAccount.Controls.Add(Me.CheckBoxMMC)
        Me.PanelLocalUserAccount.Controls.Add(Me.CheckBoxPS)
        Me.PanelLocalUserAccount.Controls.Add(Me.CheckBoxCMD)
        Me.PanelLocalUserAccount.Controls.Add(Me.CheckBoxWinRun)
        Me.PanelLocalUserAccount.Controls.Add(Me.CheckBoxRegEdit)
        Me.PanelLocalUserAccount.Controls.Add(Me.PolicyControl10)
        Me.PanelLocalUserAccount.Controls.Add(Me.PolicyControl9)
        Me.PanelLocalUserAccount.Controls.Add(Me.PolicyControl8)
        Me.PanelLocalUserAccount.Controls.Add(Me.PolicyControl7)
        Me.PanelLocalUserAccount.Controls.Add(Me.PolicyControl6)
        Me.PanelLocalUserAccount.Controls.Add(Me.PolicyControl48)
        Me.PanelLocalUserAccount.Controls.Add(Me.LabelNeverNotify)
        Me.PanelLocalUserAccount.Controls.Add(Me.TrackBar5)
        Me.PanelLocalUserAccount.Controls.Add(Me.TrackBar4)
        Me.PanelLocalUserAccount.Controls.Add(Me.PolicyControl5)
        Me.PanelLocalUserAccount.Controls.Add(Me.PolicyControl4)
        Me.PanelLocalUserAccount.Location = New System.Drawing.Point(323, 0)
        Me.PanelLocalUserAccount.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelLocalUserAccount.Name = "PanelLocalUserAccount"
        Me.PanelLocalUserAccount.Size = New System.Drawing.Size(1472, 1197)
        Me.PanelLocalUserAccount.TabIndex = 20
        '
        'CheckBoxExceptAdminRlat
        '
        Me.CheckBoxExceptAdminRlat.AutoSize = True
        Me.CheckBoxExceptAdminRlat.Enabled = False
        Me.CheckBoxExceptAdminRlat.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxExceptAdminRlat.Location = New System.Drawing.Point(51, 467)
        Me.CheckBoxExceptAdminRlat.Name = "CheckBoxExceptAdminRlat"
        Me.CheckBoxExceptAdminRlat.Size = New System.Drawing.Size(476, 20)
        Me.CheckBoxExceptAdminRlat.TabIndex = 88
        Me.CheckBoxExceptAdminRlat.Text = "Exempt the Local Administrator and the Domain Administrator from this policy"
        Me.CheckBoxExceptAdminRlat.UseVisualStyleBackColor = True
        '
        'TrackBar6
        '
        Me.TrackBar6.AutoSize = False
        Me.TrackBar6.Location = New System.Drawing.Point(418, 362)
        Me.TrackBar6.Maximum = 120
        Me.TrackBar6.Minimum = 5
        Me.TrackBar6.Name = "TrackBar6"
        Me.TrackBar6.Size = New System.Drawing.Size(104, 30)
        Me.TrackBar6.TabIndex = 66
        Me.TrackBar6.TickFrequency = 16
        Me.TrackBar6.Value = 15
        Me.TrackBar6.Visible = False
        '
        'RadioButton10b
        '
        Me.RadioButton10b.AutoSize = True
        Me.RadioButton10b.Checked = True
        Me.RadioButton10b.Enabled = False
        Me.RadioButton10b.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton10b.Location = New System.Drawing.Point(305, 1091)
        Me.RadioButton10b.Name = "RadioButton10b"
        Me.RadioButton10b.Size = New System.Drawing.Size(212, 18)
        Me.RadioButton10b.TabIndex = 87
        Me.RadioButton10b.TabStop = True
        Me.RadioButton10b.Text = "Disable Non-Elevated User Installations"
        Me.RadioButton10b.UseVisualStyleBackColor = True
        '
        'RadioButton10a
        '
        Me.RadioButton10a.AutoSize = True
        Me.RadioButton10a.Enabled = False
        Me.RadioButton10a.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton10a.Location = New System.Drawing.Point(182, 1091)
        Me.RadioButton10a.Name = "RadioButton10a"
        Me.RadioButton10a.Size = New System.Drawing.Size(117, 18)
        Me.RadioButton10a.TabIndex = 86
        Me.RadioButton10a.Text = "Disable All MSI files"
        Me.RadioButton10a.UseVisualStyleBackColor = True
        '
        'PictureBox10
        '
        Me.PictureBox10.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox10.Image = My.Resources.Resources.control
        Me.PictureBox10.Location = New System.Drawing.Point(278, 620)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox10.TabIndex = 85
        Me.PictureBox10.TabStop = False
        '
        'PictureBox9
        '
        Me.PictureBox9.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox9.Image = My.Resources.Resources.taskman
        Me.PictureBox9.Location = New System.Drawing.Point(278, 580)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox9.TabIndex = 84
        Me.PictureBox9.TabStop = False
        '
        'PictureBox8
        '
        Me.PictureBox8.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox8.Image = My.Resources.Resources.shield
        Me.PictureBox8.Location = New System.Drawing.Point(278, 540)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox8.TabIndex = 83
        Me.PictureBox8.TabStop = False
        '
        'PictureBox7
        '
        Me.PictureBox7.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox7.Image = My.Resources.Resources.mmc
        Me.PictureBox7.Location = New System.Drawing.Point(278, 500)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox7.TabIndex = 82
        Me.PictureBox7.TabStop = False
        '
        'PictureBox6
        '
        Me.PictureBox6.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox6.Image = My.Resources.Resources.pshell
        Me.PictureBox6.Location = New System.Drawing.Point(98, 620)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox6.TabIndex = 81
        Me.PictureBox6.TabStop = False
        '
        'PictureBox5
        '
        Me.PictureBox5.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox5.Image = My.Resources.Resources.cmd
        Me.PictureBox5.Location = New System.Drawing.Point(98, 580)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox5.TabIndex = 80
        Me.PictureBox5.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.Image = My.Resources.Resources.run
        Me.PictureBox4.Location = New System.Drawing.Point(98, 540)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox4.TabIndex = 79
        Me.PictureBox4.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = My.Resources.Resources.regedit
        Me.PictureBox3.Location = New System.Drawing.Point(98, 500)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox3.TabIndex = 78
        Me.PictureBox3.TabStop = False
        '
        'LabelUACHeader
        '
        Me.LabelUACHeader.AutoSize = True
        Me.LabelUACHeader.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelUACHeader.Location = New System.Drawing.Point(184, 760)
        Me.LabelUACHeader.Name = "LabelUACHeader"
        Me.LabelUACHeader.Size = New System.Drawing.Size(427, 16)
        Me.LabelUACHeader.TabIndex = 76
        Me.LabelUACHeader.Text = "Notify the user only when apps try to make changes to the desktop"
        '
        'LabelUACDetail
        '
        Me.LabelUACDetail.AutoSize = True
        Me.LabelUACDetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelUACDetail.Location = New System.Drawing.Point(221, 803)
        Me.LabelUACDetail.Name = "LabelUACDetail"
        Me.LabelUACDetail.Size = New System.Drawing.Size(345, 15)
        Me.LabelUACDetail.TabIndex = 77
        Me.LabelUACDetail.Text = "- Don't notify when a user makes changes to Windows settings"
        '
        'TrackBarUAC
        '
        Me.TrackBarUAC.AutoSize = False
        Me.TrackBarUAC.Enabled = False
        Me.TrackBarUAC.LargeChange = 1
        Me.TrackBarUAC.Location = New System.Drawing.Point(112, 758)
        Me.TrackBarUAC.Maximum = 4
        Me.TrackBarUAC.Minimum = 1
        Me.TrackBarUAC.Name = "TrackBarUAC"
        Me.TrackBarUAC.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBarUAC.Size = New System.Drawing.Size(45, 115)
        Me.TrackBarUAC.TabIndex = 75
        Me.TrackBarUAC.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.TrackBarUAC.Value = 3
        '
        'CheckBoxCtrlPanel
        '
        Me.CheckBoxCtrlPanel.AutoSize = True
        Me.CheckBoxCtrlPanel.Enabled = False
        Me.CheckBoxCtrlPanel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxCtrlPanel.Location = New System.Drawing.Point(260, 619)
        Me.CheckBoxCtrlPanel.Name = "CheckBoxCtrlPanel"
        Me.CheckBoxCtrlPanel.Size = New System.Drawing.Size(124, 20)
        Me.CheckBoxCtrlPanel.TabIndex = 74
        Me.CheckBoxCtrlPanel.Text = "     Control Panel"
        Me.CheckBoxCtrlPanel.UseVisualStyleBackColor = True
        '
        'CheckBoxTaskMgr
        '
        Me.CheckBoxTaskMgr.AutoSize = True
        Me.CheckBoxTaskMgr.Enabled = False
        Me.CheckBoxTaskMgr.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxTaskMgr.Location = New System.Drawing.Point(260, 579)
        Me.CheckBoxTaskMgr.Name = "CheckBoxTaskMgr"
        Me.CheckBoxTaskMgr.Size = New System.Drawing.Size(127, 20)
        Me.CheckBoxTaskMgr.TabIndex = 73
        Me.CheckBoxTaskMgr.Text = "     Task Manager"
        Me.CheckBoxTaskMgr.UseVisualStyleBackColor = True
        '
        'CheckBoxRunAs
        '
        Me.CheckBoxRunAs.AutoSize = True
        Me.CheckBoxRunAs.Enabled = False
        Me.CheckBoxRunAs.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxRunAs.Location = New System.Drawing.Point(260, 539)
        Me.CheckBoxRunAs.Name = "CheckBoxRunAs"
        Me.CheckBoxRunAs.Size = New System.Drawing.Size(128, 20)
        Me.CheckBoxRunAs.TabIndex = 72
        Me.CheckBoxRunAs.Text = "     Run As Admin"
        Me.CheckBoxRunAs.UseVisualStyleBackColor = True
        '
        'CheckBoxMMC
        '
        Me.CheckBoxMMC.AutoSize = True
        Me.CheckBoxMMC.Enabled = False
        Me.CheckBoxMMC.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxMMC.Location = New System.Drawing.Point(260, 499)
        Me.CheckBoxMMC.Name = "CheckBoxMMC"
        Me.CheckBoxMMC.Size = New System.Drawing.Size(172, 20)
        Me.CheckBoxMMC.TabIndex = 71
        Me.CheckBoxMMC.Text = "     Management Console"
        Me.CheckBoxMMC.UseVisualStyleBackColor = True
        '
        'CheckBoxPS
        '
        Me.CheckBoxPS.AutoSize = True
        Me.CheckBoxPS.Enabled = False
        Me.CheckBoxPS.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxPS.Location = New System.Drawing.Point(80, 619)
        Me.CheckBoxPS.Name = "CheckBoxPS"
        Me.CheckBoxPS.Size = New System.Drawing.Size(157, 20)
        Me.CheckBoxPS.TabIndex = 70
        Me.CheckBoxPS.Text = "     PowerShell Prompt"
        Me.CheckBoxPS.UseVisualStyleBackColor = True
        '
        'CheckBoxCMD
        '
        Me.CheckBoxCMD.AutoSize = True
        Me.CheckBoxCMD.Enabled = False
        Me.CheckBoxCMD.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxCMD.Location = New System.Drawing.Point(80, 579)
        Me.CheckBoxCMD.Name = "CheckBoxCMD"
        Me.CheckBoxCMD.Size = New System.Drawing.Size(151, 20)
        Me.CheckBoxCMD.TabIndex = 69
        Me.CheckBoxCMD.Text = "     Command Prompt"
        Me.CheckBoxCMD.UseVisualStyleBackColor = True
        '
        'CheckBoxWinRun
        '
        Me.CheckBoxWinRun.AutoSize = True
        Me.CheckBoxWinRun.Enabled = False
        Me.CheckBoxWinRun.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxWinRun.Location = New System.Drawing.Point(80, 539)
        Me.CheckBoxWinRun.Name = "CheckBoxWinRun"
        Me.CheckBoxWinRun.Size = New System.Drawing.Size(69, 20)
        Me.CheckBoxWinRun.TabIndex = 68
        Me.CheckBoxWinRun.Text = "     Run"
        Me.CheckBoxWinRun.UseVisualStyleBackColor = True
        '
        'CheckBoxRegEdit
        '
        Me.CheckBoxRegEdit.AutoSize = True
        Me.CheckBoxRegEdit.Enabled = False
        Me.CheckBoxRegEdit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxRegEdit.Location = New System.Drawing.Point(80, 499)
        Me.CheckBoxRegEdit.Name = "CheckBoxRegEdit"
        Me.CheckBoxRegEdit.Size = New System.Drawing.Size(132, 20)
        Me.CheckBoxRegEdit.TabIndex = 67
        Me.CheckBoxRegEdit.Text = "     Registry Editor"
        Me.CheckBoxRegEdit.UseVisualStyleBackColor = True
        '
        'PolicyControl10
        '
        Me.PolicyControl10.associatedText1 = Nothing
        Me.PolicyControl10.associatedText2 = Nothing
        Me.PolicyControl10.associatedText3 = Nothing
        Me.PolicyControl10.ClickMe = False
        Me.PolicyControl10.HasDependents = False
        Me.PolicyControl10.isDisabled = False
        Me.PolicyControl10.IsInUndoProcess = False
        Me.PolicyControl10.Location = New System.Drawing.Point(0, 1011)
        Me.PolicyControl10.Name = "PolicyControl10"
        Me.PolicyControl10.NamedDependents = Nothing
        Me.PolicyControl10.PolicyDateOnDB = Nothing
        Me.PolicyControl10.PolicyDateOnScreen = Nothing
        Me.PolicyControl10.PolicyDBTableName = "twnDisableMSI"
        Me.PolicyControl10.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl10.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl10.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being u" &
    "ndone.  Inconsistent settings may result."
        Me.PolicyControl10.PolicyDescriptionOn = "Workstation computers at this location can not run <EDF1> installations."
        Me.PolicyControl10.PolicyDescriptionOnNotSaved = "When this policy is saved, workstation computers at this location will not run <EDF1> i" &
    "nstallations."
        Me.PolicyControl10.PolicyDisplayName = "Disable Windows Installer*"
        Me.PolicyControl10.PolicyExtraData1 = Nothing
        Me.PolicyControl10.PolicyExtraData2 = Nothing
        Me.PolicyControl10.PolicyExtraData3 = Nothing
        Me.PolicyControl10.PolicyGroupGuid = Nothing
        Me.PolicyControl10.PolicyInTempBlock = False
        Me.PolicyControl10.PolicyLTScriptGuid = Nothing
        Me.PolicyControl10.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl10.PolicySaveClicked = False
        Me.PolicyControl10.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl10.PolicyStateOnDB = False
        Me.PolicyControl10.PolicyStateOnScreen = False
        Me.PolicyControl10.PolicyTempBlockDelay = 0
        Me.PolicyControl10.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl10.PolicyUndoConfirmationDialogue = "Press OK to remove this policy and restore .MSI installations to all workstation co" &
    "mputers at this location."
        Me.PolicyControl10.PolicyUndoUnalignedConfirmation = "Press OK to restore .MSI installations to all workstation computers at this locati" &
    "on."
        Me.PolicyControl10.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl10.supportsTempUndo = True
        Me.PolicyControl10.TabIndex = 65
        Me.PolicyControl10.Tag = "11"
        Me.PolicyControl10.TargetsAllComputers = New Boolean?(False)
        '
        'PolicyControl9
        '
        Me.PolicyControl9.associatedText1 = Nothing
        Me.PolicyControl9.associatedText2 = Nothing
        Me.PolicyControl9.associatedText3 = Nothing
        Me.PolicyControl9.ClickMe = False
        Me.PolicyControl9.HasDependents = False
        Me.PolicyControl9.isDisabled = False
        Me.PolicyControl9.IsInUndoProcess = False
        Me.PolicyControl9.Location = New System.Drawing.Point(0, 916)
        Me.PolicyControl9.Name = "PolicyControl9"
        Me.PolicyControl9.NamedDependents = Nothing
        Me.PolicyControl9.PolicyDateOnDB = Nothing
        Me.PolicyControl9.PolicyDateOnScreen = Nothing
        Me.PolicyControl9.PolicyDBTableName = "twcDisableSetupAndInstall"
        Me.PolicyControl9.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl9.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl9.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being u" &
    "ndone.  Inconsistent settings may result."
        Me.PolicyControl9.PolicyDescriptionOn = "Workstation computers at this location will not run '*setup*.exe' and '*install*.exe*" &
    "'."
        Me.PolicyControl9.PolicyDescriptionOnNotSaved = "When this policy is saved, all workstation computers at this location will not be allo" &
    "wed to run '*setup*.exe' and '*install*.exe*'."
        Me.PolicyControl9.PolicyDisplayName = "Disable *setup*.exe and *install*.exe*"
        Me.PolicyControl9.PolicyExtraData1 = Nothing
        Me.PolicyControl9.PolicyExtraData2 = Nothing
        Me.PolicyControl9.PolicyExtraData3 = Nothing
        Me.PolicyControl9.PolicyGroupGuid = Nothing
        Me.PolicyControl9.PolicyInTempBlock = False
        Me.PolicyControl9.PolicyLTScriptGuid = Nothing
        Me.PolicyControl9.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl9.PolicySaveClicked = False
        Me.PolicyControl9.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl9.PolicyStateOnDB = False
        Me.PolicyControl9.PolicyStateOnScreen = False
        Me.PolicyControl9.PolicyTempBlockDelay = 0
        Me.PolicyControl9.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl9.PolicyUndoConfirmationDialogue = "Press OK to remove the policy and restore the '*setup*.exe' and '*install*.exe*' co" &
    "mmands on all workstation computers at this location."
        Me.PolicyControl9.PolicyUndoUnalignedConfirmation = "Press OK to restore the '*setup*.exe' and '*install*.exe*' commands on all workstati" &
    "on computers at this location."
        Me.PolicyControl9.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl9.supportsTempUndo = True
        Me.PolicyControl9.TabIndex = 64
        Me.PolicyControl9.Tag = "10"
        Me.PolicyControl9.TargetsAllComputers = New Boolean?(False)
        '
        'PolicyControl8
        '
        Me.PolicyControl8.associatedText1 = Nothing
        Me.PolicyControl8.associatedText2 = Nothing
        Me.PolicyControl8.associatedText3 = Nothing
        Me.PolicyControl8.ClickMe = False
        Me.PolicyControl8.HasDependents = False
        Me.PolicyControl8.isDisabled = False
        Me.PolicyControl8.IsInUndoProcess = False
        Me.PolicyControl8.Location = New System.Drawing.Point(0, 666)
        Me.PolicyControl8.Name = "PolicyControl8"
        Me.PolicyControl8.NamedDependents = Nothing
        Me.PolicyControl8.PolicyDateOnDB = Nothing
        Me.PolicyControl8.PolicyDateOnScreen = Nothing
        Me.PolicyControl8.PolicyDBTableName = "twnEnableUAC"
        Me.PolicyControl8.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl8.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl8.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being u" &
    "ndone.  Inconsistent settings may result."
        Me.PolicyControl8.PolicyDescriptionOn = "The following UAC settings are set on all workstation computers at this location."
        Me.PolicyControl8.PolicyDescriptionOnNotSaved = "When this policy is saved, the following UAC settings will be set on all workstation " &
    "computers at this location."
        Me.PolicyControl8.PolicyDisplayName = "Enforce User Access Control Settings*"
        Me.PolicyControl8.PolicyExtraData1 = Nothing
        Me.PolicyControl8.PolicyExtraData2 = Nothing
        Me.PolicyControl8.PolicyExtraData3 = Nothing
        Me.PolicyControl8.PolicyGroupGuid = Nothing
        Me.PolicyControl8.PolicyInTempBlock = False
        Me.PolicyControl8.PolicyLTScriptGuid = Nothing
        Me.PolicyControl8.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl8.PolicySaveClicked = False
        Me.PolicyControl8.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl8.PolicyStateOnDB = False
        Me.PolicyControl8.PolicyStateOnScreen = False
        Me.PolicyControl8.PolicyTempBlockDelay = 0
        Me.PolicyControl8.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl8.PolicyUndoConfirmationDialogue = "Press OK to remove this policy and return all workstation computers to their prior U" &
    "AC settings."
        Me.PolicyControl8.PolicyUndoUnalignedConfirmation = "Press OK to return all workstation computers to their prior UAC settings."
        Me.PolicyControl8.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl8.supportsTempUndo = True
        Me.PolicyControl8.TabIndex = 63
        Me.PolicyControl8.Tag = "9"
        Me.PolicyControl8.TargetsAllComputers = New Boolean?(False)
        '
        'PolicyControl7
        '
        Me.PolicyControl7.associatedText1 = Nothing
        Me.PolicyControl7.associatedText2 = Nothing
        Me.PolicyControl7.associatedText3 = Nothing
        Me.PolicyControl7.ClickMe = False
        Me.PolicyControl7.HasDependents = False
        Me.PolicyControl7.isDisabled = False
        Me.PolicyControl7.IsInUndoProcess = False
        Me.PolicyControl7.Location = New System.Drawing.Point(0, 386)
        Me.PolicyControl7.Name = "PolicyControl7"
        Me.PolicyControl7.NamedDependents = Nothing
        Me.PolicyControl7.PolicyDateOnDB = Nothing
        Me.PolicyControl7.PolicyDateOnScreen = Nothing
        Me.PolicyControl7.PolicyDBTableName = "twnRestrictLocalAdminTools"
        Me.PolicyControl7.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl7.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl7.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being u" &
    "ndone.  Inconsistent settings may result."
        Me.PolicyControl7.PolicyDescriptionOn = "Workstation computers at this location are restricted from running the following app" &
    "lications:"
        Me.PolicyControl7.PolicyDescriptionOnNotSaved = "When saved, workstation computers at this location will be restricted from running the f" &
    "ollowing applications:"
        Me.PolicyControl7.PolicyDisplayName = "Restrict Local Administration Tools*"
        Me.PolicyControl7.PolicyExtraData1 = Nothing
        Me.PolicyControl7.PolicyExtraData2 = Nothing
        Me.PolicyControl7.PolicyExtraData3 = Nothing
        Me.PolicyControl7.PolicyGroupGuid = Nothing
        Me.PolicyControl7.PolicyInTempBlock = False
        Me.PolicyControl7.PolicyLTScriptGuid = Nothing
        Me.PolicyControl7.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl7.PolicySaveClicked = False
        Me.PolicyControl7.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl7.PolicyStateOnDB = False
        Me.PolicyControl7.PolicyStateOnScreen = False
        Me.PolicyControl7.PolicyTempBlockDelay = 0
        Me.PolicyControl7.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl7.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and remove all Local Administrator Tool restrictio" &
    "ns from all workstation computers at this location."
        Me.PolicyControl7.PolicyUndoUnalignedConfirmation = "Select OK to remove all Local Administrator Tool restrictions from all workstation " &
    "computers at this location."
        Me.PolicyControl7.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl7.supportsTempUndo = True
        Me.PolicyControl7.TabIndex = 62
        Me.PolicyControl7.Tag = "8"
        Me.PolicyControl7.TargetsAllComputers = New Boolean?(False)
        '
        'PolicyControl6
        '
        Me.PolicyControl6.associatedText1 = Nothing
        Me.PolicyControl6.associatedText2 = Nothing
        Me.PolicyControl6.associatedText3 = Nothing
        Me.PolicyControl6.ClickMe = False
        Me.PolicyControl6.HasDependents = False
        Me.PolicyControl6.isDisabled = False
        Me.PolicyControl6.IsInUndoProcess = False
        Me.PolicyControl6.Location = New System.Drawing.Point(0, 291)
        Me.PolicyControl6.Name = "PolicyControl6"
        Me.PolicyControl6.NamedDependents = Nothing
        Me.PolicyControl6.PolicyDateOnDB = Nothing
        Me.PolicyControl6.PolicyDateOnScreen = Nothing
        Me.PolicyControl6.PolicyDBTableName = "twnEnableScreenSaver"
        Me.PolicyControl6.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl6.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl6.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being u" &
    "ndone.  Inconsistent settings may result."
        Me.PolicyControl6.PolicyDescriptionOn = "All computers at this location will engage the screen saver after <EDF1> minutes o" &
    "f idle time.  A password will be required to resume."
        Me.PolicyControl6.PolicyDescriptionOnNotSaved = "When saved, all computers at this location will run the screen saver after <EDF1> minut" &
    "es of idle time.  A password will be required to resume."
        Me.PolicyControl6.PolicyDisplayName = "Enforce Password Protected ScreenSaver"
        Me.PolicyControl6.PolicyExtraData1 = Nothing
        Me.PolicyControl6.PolicyExtraData2 = Nothing
        Me.PolicyControl6.PolicyExtraData3 = Nothing
        Me.PolicyControl6.PolicyGroupGuid = Nothing
        Me.PolicyControl6.PolicyInTempBlock = False
        Me.PolicyControl6.PolicyLTScriptGuid = Nothing
        Me.PolicyControl6.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl6.PolicySaveClicked = False
        Me.PolicyControl6.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl6.PolicyStateOnDB = False
        Me.PolicyControl6.PolicyStateOnScreen = False
        Me.PolicyControl6.PolicyTempBlockDelay = 0
        Me.PolicyControl6.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl6.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and remove Screen Saver requirements from all compu" &
    "ters at this location."
        Me.PolicyControl6.PolicyUndoUnalignedConfirmation = "Select OK to remove Screen Saver requirements from all computers at this location."
        Me.PolicyControl6.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl6.supportsTempUndo = False
        Me.PolicyControl6.TabIndex = 61
        Me.PolicyControl6.Tag = "7"
        Me.PolicyControl6.TargetsAllComputers = New Boolean?(True)
        '
        'PolicyControl48
        '
        Me.PolicyControl48.associatedText1 = Nothing
        Me.PolicyControl48.associatedText2 = Nothing
        Me.PolicyControl48.associatedText3 = Nothing
        Me.PolicyControl48.ClickMe = False
        Me.PolicyControl48.HasDependents = False
        Me.PolicyControl48.isDisabled = False
        Me.PolicyControl48.IsInUndoProcess = False
        Me.PolicyControl48.Location = New System.Drawing.Point(0, 196)
        Me.PolicyControl48.Name = "PolicyControl48"
        Me.PolicyControl48.NamedDependents = Nothing
        Me.PolicyControl48.PolicyDateOnDB = Nothing
        Me.PolicyControl48.PolicyDateOnScreen = Nothing
        Me.PolicyControl48.PolicyDBTableName = "twnEnforceComplexPw"
        Me.PolicyControl48.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl48.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl48.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being u" &
    "ndone.  Inconsistent settings may result."
        Me.PolicyControl48.PolicyDescriptionOn = "All workstation computers passwords at this location are forced to meet complexity " &
    "requirements."
        Me.PolicyControl48.PolicyDescriptionOnNotSaved = "When saved, all workstation computer passwords at this location will be forced to meet" &
    " complexity requirements."
        Me.PolicyControl48.PolicyDisplayName = "Enforce Local Password Complexity*"
        Me.PolicyControl48.PolicyExtraData1 = Nothing
        Me.PolicyControl48.PolicyExtraData2 = Nothing
        Me.PolicyControl48.PolicyExtraData3 = Nothing
        Me.PolicyControl48.PolicyGroupGuid = Nothing
        Me.PolicyControl48.PolicyInTempBlock = False
        Me.PolicyControl48.PolicyLTScriptGuid = Nothing
        Me.PolicyControl48.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl48.PolicySaveClicked = False
        Me.PolicyControl48.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl48.PolicyStateOnDB = False
        Me.PolicyControl48.PolicyStateOnScreen = False
        Me.PolicyControl48.PolicyTempBlockDelay = 0
        Me.PolicyControl48.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl48.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and remove Password Complexity requirements from al" &
    "l workstation computers at this location."
        Me.PolicyControl48.PolicyUndoUnalignedConfirmation = "Select OK to remove Password Complexity requirements from all workstation computer" &
    "s at this location."
        Me.PolicyControl48.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl48.supportsTempUndo = False
        Me.PolicyControl48.TabIndex = 60
        Me.PolicyControl48.Tag = "27"
        Me.PolicyControl48.TargetsAllComputers = New Boolean?(False)
        '
        'TrackBar5
        '
        Me.TrackBar5.AutoSize = False
        Me.TrackBar5.Location = New System.Drawing.Point(418, 165)
        Me.TrackBar5.Maximum = 360
        Me.TrackBar5.Minimum = 14
        Me.TrackBar5.Name = "TrackBar5"
        Me.TrackBar5.Size = New System.Drawing.Size(104, 30)
        Me.TrackBar5.TabIndex = 8
        Me.TrackBar5.TickFrequency = 38
        Me.TrackBar5.Value = 14
        Me.TrackBar5.Visible = False
        '
        'TrackBar4
        '
        Me.TrackBar4.AutoSize = False
        Me.TrackBar4.Location = New System.Drawing.Point(418, 70)
        Me.TrackBar4.Maximum = 14
        Me.TrackBar4.Minimum = 5
        Me.TrackBar4.Name = "TrackBar4"
        Me.TrackBar4.Size = New System.Drawing.Size(104, 30)
        Me.TrackBar4.TabIndex = 7
        Me.TrackBar4.Value = 5
        Me.TrackBar4.Visible = False
        '
        'PolicyControl5
        '
        Me.PolicyControl5.associatedText1 = Nothing
        Me.PolicyControl5.associatedText2 = Nothing
        Me.PolicyControl5.associatedText3 = Nothing
        Me.PolicyControl5.ClickMe = False
        Me.PolicyControl5.HasDependents = False
        Me.PolicyControl5.isDisabled = False
        Me.PolicyControl5.IsInUndoProcess = False
        Me.PolicyControl5.Location = New System.Drawing.Point(0, 101)
        Me.PolicyControl5.Name = "PolicyControl5"
        Me.PolicyControl5.NamedDependents = Nothing
        Me.PolicyControl5.PolicyDateOnDB = Nothing
        Me.PolicyControl5.PolicyDateOnScreen = Nothing
        Me.PolicyControl5.PolicyDBTableName = "twnEnableMaximumPasswordAge"
        Me.PolicyControl5.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl5.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl5.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being u" &
    "ndone.  Inconsistent settings may result."
        Me.PolicyControl5.PolicyDescriptionOn = "All workstation computers at this location have a Maximum Local Password Age of <ED" &
    "F1> days."
        Me.PolicyControl5.PolicyDescriptionOnNotSaved = "When this policy is saved, all workstation computers at this location will have a Maxim" &
    "um Local Password Age of <EDF1> days."
        Me.PolicyControl5.PolicyDisplayName = "Set Maximum Local Password Age*"
        Me.PolicyControl5.PolicyExtraData1 = Nothing
        Me.PolicyControl5.PolicyExtraData2 = Nothing
        Me.PolicyControl5.PolicyExtraData3 = Nothing
        Me.PolicyControl5.PolicyGroupGuid = Nothing
        Me.PolicyControl5.PolicyInTempBlock = False
        Me.PolicyControl5.PolicyLTScriptGuid = Nothing
        Me.PolicyControl5.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl5.PolicySaveClicked = False
        Me.PolicyControl5.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl5.PolicyStateOnDB = False
        Me.PolicyControl5.PolicyStateOnScreen = False
        Me.PolicyControl5.PolicyTempBlockDelay = 0
        Me.PolicyControl5.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl5.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and remove Maximum Local Password Age restrictions f" &
    "rom all workstation computers at this location."
        Me.PolicyControl5.PolicyUndoUnalignedConfirmation = "Select OK to remove Maximum Local Password Age restrictions from all workstation co" &
    "mputers at this location."
        Me.PolicyControl5.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl5.supportsTempUndo = False
        Me.PolicyControl5.TabIndex = 1
        Me.PolicyControl5.Tag = "6"
        Me.PolicyControl5.TargetsAllComputers = New Boolean?(False)
        '
        'PolicyControl4
        '
        Me.PolicyControl4.associatedText1 = Nothing
        Me.PolicyControl4.associatedText2 = Nothing
        Me.PolicyControl4.associatedText3 = Nothing
        Me.PolicyControl4.ClickMe = False
        Me.PolicyControl4.HasDependents = False
        Me.PolicyControl4.isDisabled = False
        Me.PolicyControl4.IsInUndoProcess = False
        Me.PolicyControl4.Location = New System.Drawing.Point(0, 6)
        Me.PolicyControl4.Name = "PolicyControl4"
        Me.PolicyControl4.NamedDependents = Nothing
        Me.PolicyControl4.PolicyDateOnDB = Nothing
        Me.PolicyControl4.PolicyDateOnScreen = Nothing
        Me.PolicyControl4.PolicyDBTableName = "twnEnableMinimumPasswordLength"
        Me.PolicyControl4.PolicyDescriptionOff = "This policy is not active at this location."
        Me.PolicyControl4.PolicyDescriptionOffNotSaved = "When saved, this policy's monitor will be turned off.  This will not change any v" &
    "alues and is not recommended - consider an UNDO instead."
        Me.PolicyControl4.PolicyDescriptionOffNotUndone = "This policy is currently inactive at this location but was activated without being u" &
    "ndone.  Inconsistent settings may result."
        Me.PolicyControl4.PolicyDescriptionOn = "All workstation computers at this location have a Minimum Local Password Length of" &
    " <EDF1> characters."
        Me.PolicyControl4.PolicyDescriptionOnNotSaved = "When this policy is saved, all workstation computers at this location will have a Minim" &
    "um Local Password Length of <EDF1> characters."
        Me.PolicyControl4.PolicyDisplayName = "Set Minimum Local Password Length*"
        Me.PolicyControl4.PolicyExtraData1 = Nothing
        Me.PolicyControl4.PolicyExtraData2 = Nothing
        Me.PolicyControl4.PolicyExtraData3 = Nothing
    End Sub

End Class

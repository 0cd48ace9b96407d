Partial Class ucIntegrationScreen
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucIntegrationScreen))
        Me.TBCompPolicyFreq = New System.Windows.Forms.TrackBar()
        Me.LblTitleMonitorFreq = New System.Windows.Forms.Label()
        Me.LblTitleCompPolicy = New System.Windows.Forms.Label()
        Me.LblTitleUserPolicy = New System.Windows.Forms.Label()
        Me.TBUserPolicyFreq = New System.Windows.Forms.TrackBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.PicHelp = New System.Windows.Forms.PictureBox()
        Me.TBCompCurrentDesc = New System.Windows.Forms.TextBox()
        Me.TBUserCurrentDesc = New System.Windows.Forms.TextBox()
        Me.TextBoxDisclaimer = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.ComboBoxAlertCategory = New System.Windows.Forms.ComboBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.ComboBoxAlertTemplates = New System.Windows.Forms.ComboBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.lblInstall = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblUninstall = New System.Windows.Forms.Label()
        Me.lblDelEvents = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.btnRemoveExceptionExe = New System.Windows.Forms.Button()
        Me.btnAddExceptionExe = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Clear2 = New System.Windows.Forms.LinkLabel()
        Me.tbCustomName = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Clear1 = New System.Windows.Forms.LinkLabel()
        Me.tbCustomPath = New System.Windows.Forms.TextBox()
        Me.RestoreRm = New System.Windows.Forms.LinkLabel()
        Me.Clear3 = New System.Windows.Forms.LinkLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ButtonSetTWRM = New System.Windows.Forms.Button()
        Me.tbStaticPath = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.TestMsgOffLink = New System.Windows.Forms.LinkLabel()
        Me.TestMsgOnLink = New System.Windows.Forms.LinkLabel()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.cbIsolateMsgEnabled = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.tbRestoreNetBody = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.tbIsolateBody = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.tbRestoreNetTitle = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tbIsolateTitle = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.PanelMonitorFrequency = New System.Windows.Forms.Panel()
        Me.PanelAlertComms = New System.Windows.Forms.Panel()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.TextAdminAlertBottom = New System.Windows.Forms.TextBox()
        Me.TextAdminAlertMid = New System.Windows.Forms.TextBox()
        Me.TextAdminAlertTop = New System.Windows.Forms.TextBox()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.ComboBoxAdminTemplate = New System.Windows.Forms.ComboBox()
        Me.PanelRansomwareSettings = New System.Windows.Forms.Panel()
        Me.PanelGlobalBlocks = New System.Windows.Forms.Panel()
        Me.PanelIsolateSettings = New System.Windows.Forms.Panel()
        Me.LinkMonitorFrequency = New System.Windows.Forms.LinkLabel()
        Me.LinkAlertComms = New System.Windows.Forms.LinkLabel()
        Me.LinkGlobalBlocks = New System.Windows.Forms.LinkLabel()
        Me.LinkRansomwareSettings = New System.Windows.Forms.LinkLabel()
        Me.LinkIsolateSettings = New System.Windows.Forms.LinkLabel()
        Me.PictureBoxStart = New System.Windows.Forms.PictureBox()
        Me.LinkUtilities = New System.Windows.Forms.LinkLabel()
        Me.PanelUtilities = New System.Windows.Forms.Panel()
        Me.btnSaveAdminNameOverride = New System.Windows.Forms.Button()
        Me.tbAdminName = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.EulrMaintCB = New System.Windows.Forms.CheckBox()
        Me.DeraMaintCB = New System.Windows.Forms.CheckBox()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.LinkGetServerLogs = New System.Windows.Forms.LinkLabel()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.MelcMaintCB = New System.Windows.Forms.CheckBox()
        Me.AelfMaintCB = New System.Windows.Forms.CheckBox()
        Me.ClearFailedLogonsLink = New System.Windows.Forms.LinkLabel()
        Me.GetCountLink = New System.Windows.Forms.LinkLabel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.PanelStart = New System.Windows.Forms.Panel()
        Me.TextBoxStart = New System.Windows.Forms.TextBox()
        Me.PanelUsbWall = New System.Windows.Forms.Panel()
        Me.TextBoxFipsPass = New System.Windows.Forms.TextBox()
        Me.TextBoxFipsPassMsg = New System.Windows.Forms.TextBox()
        Me.EnableFipsButton = New System.Windows.Forms.Button()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.EnableUsbWallv2 = New System.Windows.Forms.CheckBox()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.LinkUsbWall = New System.Windows.Forms.LinkLabel()
        Me.LinkAvScan = New System.Windows.Forms.LinkLabel()
        Me.PanelAvScan = New System.Windows.Forms.Panel()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.TextBox33 = New System.Windows.Forms.TextBox()
        Me.TextBox34 = New System.Windows.Forms.TextBox()
        Me.TextBox31 = New System.Windows.Forms.TextBox()
        Me.TextBox32 = New System.Windows.Forms.TextBox()
        Me.TextBox29 = New System.Windows.Forms.TextBox()
        Me.TextBox30 = New System.Windows.Forms.TextBox()
        Me.TextBox28 = New System.Windows.Forms.TextBox()
        Me.TextBox27 = New System.Windows.Forms.TextBox()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.AnoStatusDisplay = New System.Windows.Forms.Label()
        CType(Me.TBCompPolicyFreq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TBUserPolicyFreq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMonitorFrequency.SuspendLayout()
        Me.PanelAlertComms.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.PanelRansomwareSettings.SuspendLayout()
        Me.PanelGlobalBlocks.SuspendLayout()
        Me.PanelIsolateSettings.SuspendLayout()
        CType(Me.PictureBoxStart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelUtilities.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelStart.SuspendLayout()
        Me.PanelUsbWall.SuspendLayout()
        Me.PanelAvScan.SuspendLayout()
        Me.SuspendLayout()
        '
        'TBCompPolicyFreq
        '
        Me.TBCompPolicyFreq.LargeChange = 300
        Me.TBCompPolicyFreq.Location = New System.Drawing.Point(90, 83)
        Me.TBCompPolicyFreq.Maximum = 7200
        Me.TBCompPolicyFreq.Minimum = 300
        Me.TBCompPolicyFreq.Name = "TBCompPolicyFreq"
        Me.TBCompPolicyFreq.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TBCompPolicyFreq.Size = New System.Drawing.Size(45, 195)
        Me.TBCompPolicyFreq.SmallChange = 60
        Me.TBCompPolicyFreq.TabIndex = 0
        Me.TBCompPolicyFreq.TickFrequency = 2200
        Me.TBCompPolicyFreq.Value = 300
        '
        'LblTitleMonitorFreq
        '
        Me.LblTitleMonitorFreq.AutoSize = True
        Me.LblTitleMonitorFreq.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTitleMonitorFreq.Location = New System.Drawing.Point(110, 33)
        Me.LblTitleMonitorFreq.Name = "LblTitleMonitorFreq"
        Me.LblTitleMonitorFreq.Size = New System.Drawing.Size(137, 18)
        Me.LblTitleMonitorFreq.TabIndex = 1
        Me.LblTitleMonitorFreq.Text = "Monitor Frequency"
        '
        'LblTitleCompPolicy
        '
        Me.LblTitleCompPolicy.AutoSize = True
        Me.LblTitleCompPolicy.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTitleCompPolicy.Location = New System.Drawing.Point(59, 64)
        Me.LblTitleCompPolicy.Name = "LblTitleCompPolicy"
        Me.LblTitleCompPolicy.Size = New System.Drawing.Size(113, 16)
        Me.LblTitleCompPolicy.TabIndex = 2
        Me.LblTitleCompPolicy.Text = "Computer Policies"
        '
        'LblTitleUserPolicy
        '
        Me.LblTitleUserPolicy.AutoSize = True
        Me.LblTitleUserPolicy.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTitleUserPolicy.Location = New System.Drawing.Point(216, 64)
        Me.LblTitleUserPolicy.Name = "LblTitleUserPolicy"
        Me.LblTitleUserPolicy.Size = New System.Drawing.Size(84, 16)
        Me.LblTitleUserPolicy.TabIndex = 4
        Me.LblTitleUserPolicy.Text = "User Policies"
        '
        'TBUserPolicyFreq
        '
        Me.TBUserPolicyFreq.LargeChange = 300
        Me.TBUserPolicyFreq.Location = New System.Drawing.Point(247, 83)
        Me.TBUserPolicyFreq.Maximum = 7200
        Me.TBUserPolicyFreq.Minimum = 300
        Me.TBUserPolicyFreq.Name = "TBUserPolicyFreq"
        Me.TBUserPolicyFreq.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TBUserPolicyFreq.Size = New System.Drawing.Size(45, 195)
        Me.TBUserPolicyFreq.SmallChange = 60
        Me.TBUserPolicyFreq.TabIndex = 3
        Me.TBUserPolicyFreq.TickFrequency = 2200
        Me.TBUserPolicyFreq.Value = 300
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(56, 257)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 14)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "5 Min"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(56, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 14)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "2 Hr"
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(101, 353)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(134, 23)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "Set Monitor Frequency"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'PicHelp
        '
        Me.PicHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicHelp.Image = CType(resources.GetObject("PicHelp.Image"), System.Drawing.Image)
        Me.PicHelp.Location = New System.Drawing.Point(329, 19)
        Me.PicHelp.Name = "PicHelp"
        Me.PicHelp.Size = New System.Drawing.Size(32, 32)
        Me.PicHelp.TabIndex = 27
        Me.PicHelp.TabStop = False
        '
        'TBCompCurrentDesc
        '
        Me.TBCompCurrentDesc.BackColor = System.Drawing.Color.White
        Me.TBCompCurrentDesc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TBCompCurrentDesc.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.TBCompCurrentDesc.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBCompCurrentDesc.Location = New System.Drawing.Point(26, 284)
        Me.TBCompCurrentDesc.Multiline = True
        Me.TBCompCurrentDesc.Name = "TBCompCurrentDesc"
        Me.TBCompCurrentDesc.ReadOnly = True
        Me.TBCompCurrentDesc.Size = New System.Drawing.Size(147, 63)
        Me.TBCompCurrentDesc.TabIndex = 28
        Me.TBCompCurrentDesc.Text = "All BriteRen Computer Policy monitors will be run every 5 minutes."
        Me.TBCompCurrentDesc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TBUserCurrentDesc
        '
        Me.TBUserCurrentDesc.BackColor = System.Drawing.Color.White
        Me.TBUserCurrentDesc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TBUserCurrentDesc.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.TBUserCurrentDesc.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBUserCurrentDesc.Location = New System.Drawing.Point(179, 284)
        Me.TBUserCurrentDesc.Multiline = True
        Me.TBUserCurrentDesc.Name = "TBUserCurrentDesc"
        Me.TBUserCurrentDesc.ReadOnly = True
        Me.TBUserCurrentDesc.Size = New System.Drawing.Size(147, 63)
        Me.TBUserCurrentDesc.TabIndex = 29
        Me.TBUserCurrentDesc.Text = "All BriteRen User Policy monitors will be run every 5 minutes."
        Me.TBUserCurrentDesc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxDisclaimer
        '
        Me.TextBoxDisclaimer.BackColor = System.Drawing.Color.White
        Me.TextBoxDisclaimer.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxDisclaimer.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxDisclaimer.Location = New System.Drawing.Point(26, 382)
        Me.TextBoxDisclaimer.Multiline = True
        Me.TextBoxDisclaimer.Name = "TextBoxDisclaimer"
        Me.TextBoxDisclaimer.Size = New System.Drawing.Size(300, 51)
        Me.TextBoxDisclaimer.TabIndex = 30
        Me.TextBoxDisclaimer.Text = "Do not change monitor frequency unless instructed by BriteRen Support."
        Me.TextBoxDisclaimer.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LblTitleMonitorFreq)
        Me.GroupBox1.Controls.Add(Me.TBCompPolicyFreq)
        Me.GroupBox1.Controls.Add(Me.TextBoxDisclaimer)
        Me.GroupBox1.Controls.Add(Me.LblTitleCompPolicy)
        Me.GroupBox1.Controls.Add(Me.TBUserCurrentDesc)
        Me.GroupBox1.Controls.Add(Me.TBUserPolicyFreq)
        Me.GroupBox1.Controls.Add(Me.TBCompCurrentDesc)
        Me.GroupBox1.Controls.Add(Me.LblTitleUserPolicy)
        Me.GroupBox1.Controls.Add(Me.PicHelp)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(367, 490)
        Me.GroupBox1.TabIndex = 32
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TextBox14)
        Me.GroupBox2.Controls.Add(Me.TextBox13)
        Me.GroupBox2.Controls.Add(Me.TextBox12)
        Me.GroupBox2.Controls.Add(Me.TextBox2)
        Me.GroupBox2.Controls.Add(Me.ComboBoxAlertCategory)
        Me.GroupBox2.Controls.Add(Me.TextBox8)
        Me.GroupBox2.Controls.Add(Me.TextBox5)
        Me.GroupBox2.Controls.Add(Me.TextBox4)
        Me.GroupBox2.Controls.Add(Me.TextBox3)
        Me.GroupBox2.Controls.Add(Me.TextBox1)
        Me.GroupBox2.Controls.Add(Me.ComboBoxAlertTemplates)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(367, 490)
        Me.GroupBox2.TabIndex = 33
        Me.GroupBox2.TabStop = False
        '
        'TextBox14
        '
        Me.TextBox14.BackColor = System.Drawing.Color.White
        Me.TextBox14.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox14.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox14.Location = New System.Drawing.Point(6, 245)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.ReadOnly = True
        Me.TextBox14.Size = New System.Drawing.Size(355, 14)
        Me.TextBox14.TabIndex = 44
        Me.TextBox14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox13
        '
        Me.TextBox13.BackColor = System.Drawing.Color.White
        Me.TextBox13.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox13.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox13.Location = New System.Drawing.Point(6, 231)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.ReadOnly = True
        Me.TextBox13.Size = New System.Drawing.Size(355, 14)
        Me.TextBox13.TabIndex = 43
        Me.TextBox13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox12
        '
        Me.TextBox12.BackColor = System.Drawing.Color.White
        Me.TextBox12.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox12.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox12.Location = New System.Drawing.Point(6, 216)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.ReadOnly = True
        Me.TextBox12.Size = New System.Drawing.Size(355, 14)
        Me.TextBox12.TabIndex = 42
        Me.TextBox12.Text = "Checking current assignment..."
        Me.TextBox12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.White
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox2.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.TextBox2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(6, 332)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(355, 53)
        Me.TextBox2.TabIndex = 32
        Me.TextBox2.Text = "To assign an Alert Template or Alert Category to all BriteRen monitors *except " &
    "Ransomware detection*, select it from the appropriate list above and click to con" &
    "firm the change."
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ComboBoxAlertCategory
        '
        Me.ComboBoxAlertCategory.Enabled = False
        Me.ComboBoxAlertCategory.FormattingEnabled = True
        Me.ComboBoxAlertCategory.Location = New System.Drawing.Point(57, 277)
        Me.ComboBoxAlertCategory.Name = "ComboBoxAlertCategory"
        Me.ComboBoxAlertCategory.Size = New System.Drawing.Size(245, 21)
        Me.ComboBoxAlertCategory.TabIndex = 41
        '
        'TextBox8
        '
        Me.TextBox8.BackColor = System.Drawing.Color.White
        Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox8.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.TextBox8.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox8.Location = New System.Drawing.Point(73, 181)
        Me.TextBox8.Multiline = True
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.ReadOnly = True
        Me.TextBox8.Size = New System.Drawing.Size(219, 20)
        Me.TextBox8.TabIndex = 39
        Me.TextBox8.Text = "Assigned Alert Category"
        Me.TextBox8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox5
        '
        Me.TextBox5.BackColor = System.Drawing.Color.White
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox5.Location = New System.Drawing.Point(6, 96)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.ReadOnly = True
        Me.TextBox5.Size = New System.Drawing.Size(355, 14)
        Me.TextBox5.TabIndex = 38
        Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.Color.White
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.Location = New System.Drawing.Point(6, 82)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ReadOnly = True
        Me.TextBox4.Size = New System.Drawing.Size(355, 14)
        Me.TextBox4.TabIndex = 37
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.Color.White
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(6, 67)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(355, 14)
        Me.TextBox3.TabIndex = 36
        Me.TextBox3.Text = "Checking current assignment..."
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.TextBox1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(73, 33)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(219, 20)
        Me.TextBox1.TabIndex = 30
        Me.TextBox1.Text = "Assigned Alert Template"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ComboBoxAlertTemplates
        '
        Me.ComboBoxAlertTemplates.Enabled = False
        Me.ComboBoxAlertTemplates.FormattingEnabled = True
        Me.ComboBoxAlertTemplates.Location = New System.Drawing.Point(57, 135)
        Me.ComboBoxAlertTemplates.Name = "ComboBoxAlertTemplates"
        Me.ComboBoxAlertTemplates.Size = New System.Drawing.Size(245, 21)
        Me.ComboBoxAlertTemplates.TabIndex = 29
        '
        'Button2
        '
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.Enabled = False
        Me.Button2.Location = New System.Drawing.Point(137, 128)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(134, 23)
        Me.Button2.TabIndex = 39
        Me.Button2.Text = "Undo All from All Agents"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'PictureBox4
        '
        Me.PictureBox4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox4.Enabled = False
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(177, 50)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(42, 42)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 35
        Me.PictureBox4.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox3.Enabled = False
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(107, 50)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(42, 42)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 34
        Me.PictureBox3.TabStop = False
        '
        'lblInstall
        '
        Me.lblInstall.AutoSize = True
        Me.lblInstall.Location = New System.Drawing.Point(40, 95)
        Me.lblInstall.Name = "lblInstall"
        Me.lblInstall.Size = New System.Drawing.Size(34, 13)
        Me.lblInstall.TabIndex = 17
        Me.lblInstall.Text = "Install"
        '
        'PictureBox2
        '
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox2.Enabled = False
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(37, 50)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(42, 42)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 33
        Me.PictureBox2.TabStop = False
        '
        'lblUninstall
        '
        Me.lblUninstall.AutoSize = True
        Me.lblUninstall.Location = New System.Drawing.Point(105, 95)
        Me.lblUninstall.Name = "lblUninstall"
        Me.lblUninstall.Size = New System.Drawing.Size(47, 13)
        Me.lblUninstall.TabIndex = 18
        Me.lblUninstall.Text = "Uninstall"
        '
        'lblDelEvents
        '
        Me.lblDelEvents.AutoSize = True
        Me.lblDelEvents.Location = New System.Drawing.Point(166, 95)
        Me.lblDelEvents.Name = "lblDelEvents"
        Me.lblDelEvents.Size = New System.Drawing.Size(70, 13)
        Me.lblDelEvents.TabIndex = 19
        Me.lblDelEvents.Text = "Clean Events"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TextBox9)
        Me.GroupBox3.Controls.Add(Me.TextBox7)
        Me.GroupBox3.Controls.Add(Me.TextBox6)
        Me.GroupBox3.Controls.Add(Me.btnRemoveExceptionExe)
        Me.GroupBox3.Controls.Add(Me.btnAddExceptionExe)
        Me.GroupBox3.Controls.Add(Me.ListBox1)
        Me.GroupBox3.Controls.Add(Me.TextBox10)
        Me.GroupBox3.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(367, 490)
        Me.GroupBox3.TabIndex = 35
        Me.GroupBox3.TabStop = False
        '
        'TextBox9
        '
        Me.TextBox9.BackColor = System.Drawing.Color.White
        Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox9.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox9.Location = New System.Drawing.Point(6, 410)
        Me.TextBox9.Multiline = True
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.ReadOnly = True
        Me.TextBox9.Size = New System.Drawing.Size(355, 38)
        Me.TextBox9.TabIndex = 41
        Me.TextBox9.Text = "It is recommended, where applicable, to use the Client Screen to assign exception" &
    "s for a single Client"
        Me.TextBox9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox7
        '
        Me.TextBox7.BackColor = System.Drawing.Color.White
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox7.Location = New System.Drawing.Point(6, 357)
        Me.TextBox7.Multiline = True
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.ReadOnly = True
        Me.TextBox7.Size = New System.Drawing.Size(349, 47)
        Me.TextBox7.TabIndex = 40
        Me.TextBox7.Text = "When adding paths for exclusion, ensure they all begin with '%AppData%' or '%Loca" &
    "lAppData%' and do not contain any other wildcards."
        Me.TextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox6
        '
        Me.TextBox6.BackColor = System.Drawing.Color.White
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox6.Location = New System.Drawing.Point(6, 65)
        Me.TextBox6.Multiline = True
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.ReadOnly = True
        Me.TextBox6.Size = New System.Drawing.Size(355, 44)
        Me.TextBox6.TabIndex = 39
        Me.TextBox6.Text = "All file paths listed here will be excluded from the 'Disable Exe Running from %Ap" &
    "pData%' policy and allowed to run."
        Me.TextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnRemoveExceptionExe
        '
        Me.btnRemoveExceptionExe.Enabled = False
        Me.btnRemoveExceptionExe.Location = New System.Drawing.Point(215, 456)
        Me.btnRemoveExceptionExe.Name = "btnRemoveExceptionExe"
        Me.btnRemoveExceptionExe.Size = New System.Drawing.Size(84, 22)
        Me.btnRemoveExceptionExe.TabIndex = 38
        Me.btnRemoveExceptionExe.Text = "Remove"
        Me.btnRemoveExceptionExe.UseVisualStyleBackColor = True
        '
        'btnAddExceptionExe
        '
        Me.btnAddExceptionExe.Enabled = False
        Me.btnAddExceptionExe.Location = New System.Drawing.Point(73, 456)
        Me.btnAddExceptionExe.Name = "btnAddExceptionExe"
        Me.btnAddExceptionExe.Size = New System.Drawing.Size(84, 22)
        Me.btnAddExceptionExe.TabIndex = 37
        Me.btnAddExceptionExe.Text = "Add"
        Me.btnAddExceptionExe.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.HorizontalScrollbar = True
        Me.ListBox1.Location = New System.Drawing.Point(27, 115)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(315, 225)
        Me.ListBox1.TabIndex = 36
        '
        'TextBox10
        '
        Me.TextBox10.BackColor = System.Drawing.Color.White
        Me.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox10.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.TextBox10.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox10.Location = New System.Drawing.Point(27, 33)
        Me.TextBox10.Multiline = True
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.ReadOnly = True
        Me.TextBox10.Size = New System.Drawing.Size(315, 20)
        Me.TextBox10.TabIndex = 30
        Me.TextBox10.Text = "AppData Exe Block Exceptions"
        Me.TextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Clear2)
        Me.GroupBox4.Controls.Add(Me.tbCustomName)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.Clear1)
        Me.GroupBox4.Controls.Add(Me.tbCustomPath)
        Me.GroupBox4.Controls.Add(Me.RestoreRm)
        Me.GroupBox4.Controls.Add(Me.Clear3)
        Me.GroupBox4.Controls.Add(Me.PictureBox1)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.ButtonSetTWRM)
        Me.GroupBox4.Controls.Add(Me.tbStaticPath)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(494, 192)
        Me.GroupBox4.TabIndex = 38
        Me.GroupBox4.TabStop = False
        '
        'Clear2
        '
        Me.Clear2.AutoSize = True
        Me.Clear2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Clear2.Location = New System.Drawing.Point(396, 94)
        Me.Clear2.Name = "Clear2"
        Me.Clear2.Size = New System.Drawing.Size(32, 14)
        Me.Clear2.TabIndex = 30
        Me.Clear2.TabStop = True
        Me.Clear2.Text = "Clear"
        '
        'tbCustomName
        '
        Me.tbCustomName.Location = New System.Drawing.Point(267, 71)
        Me.tbCustomName.Name = "tbCustomName"
        Me.tbCustomName.Size = New System.Drawing.Size(160, 20)
        Me.tbCustomName.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(264, 94)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 14)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Custom Filename"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(29, 94)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 14)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "SubFolder"
        '
        'Clear1
        '
        Me.Clear1.AutoSize = True
        Me.Clear1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Clear1.Location = New System.Drawing.Point(204, 94)
        Me.Clear1.Name = "Clear1"
        Me.Clear1.Size = New System.Drawing.Size(32, 14)
        Me.Clear1.TabIndex = 29
        Me.Clear1.TabStop = True
        Me.Clear1.Text = "Clear"
        '
        'tbCustomPath
        '
        Me.tbCustomPath.Location = New System.Drawing.Point(32, 71)
        Me.tbCustomPath.Name = "tbCustomPath"
        Me.tbCustomPath.Size = New System.Drawing.Size(203, 20)
        Me.tbCustomPath.TabIndex = 3
        '
        'RestoreRm
        '
        Me.RestoreRm.AutoSize = True
        Me.RestoreRm.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RestoreRm.Location = New System.Drawing.Point(444, 176)
        Me.RestoreRm.Name = "RestoreRm"
        Me.RestoreRm.Size = New System.Drawing.Size(45, 14)
        Me.RestoreRm.TabIndex = 32
        Me.RestoreRm.TabStop = True
        Me.RestoreRm.Text = "Restore"
        '
        'Clear3
        '
        Me.Clear3.AutoSize = True
        Me.Clear3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Clear3.Location = New System.Drawing.Point(280, 160)
        Me.Clear3.Name = "Clear3"
        Me.Clear3.Size = New System.Drawing.Size(32, 14)
        Me.Clear3.TabIndex = 31
        Me.Clear3.TabStop = True
        Me.Clear3.Text = "Clear"
        '
        'PictureBox1
        '
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(456, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabIndex = 28
        Me.PictureBox1.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(29, 160)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(58, 14)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Static Path"
        '
        'ButtonSetTWRM
        '
        Me.ButtonSetTWRM.Enabled = False
        Me.ButtonSetTWRM.Location = New System.Drawing.Point(355, 127)
        Me.ButtonSetTWRM.Name = "ButtonSetTWRM"
        Me.ButtonSetTWRM.Size = New System.Drawing.Size(100, 23)
        Me.ButtonSetTWRM.TabIndex = 6
        Me.ButtonSetTWRM.Text = "Apply Settings"
        Me.ButtonSetTWRM.UseVisualStyleBackColor = True
        '
        'tbStaticPath
        '
        Me.tbStaticPath.Location = New System.Drawing.Point(32, 137)
        Me.tbStaticPath.Name = "tbStaticPath"
        Me.tbStaticPath.Size = New System.Drawing.Size(279, 20)
        Me.tbStaticPath.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(150, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(217, 18)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Ransomware Monitor Settings"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.TestMsgOffLink)
        Me.GroupBox6.Controls.Add(Me.TestMsgOnLink)
        Me.GroupBox6.Controls.Add(Me.PictureBox5)
        Me.GroupBox6.Controls.Add(Me.Button4)
        Me.GroupBox6.Controls.Add(Me.cbIsolateMsgEnabled)
        Me.GroupBox6.Controls.Add(Me.Label14)
        Me.GroupBox6.Controls.Add(Me.tbRestoreNetBody)
        Me.GroupBox6.Controls.Add(Me.Label13)
        Me.GroupBox6.Controls.Add(Me.tbIsolateBody)
        Me.GroupBox6.Controls.Add(Me.Label12)
        Me.GroupBox6.Controls.Add(Me.tbRestoreNetTitle)
        Me.GroupBox6.Controls.Add(Me.Label11)
        Me.GroupBox6.Controls.Add(Me.tbIsolateTitle)
        Me.GroupBox6.Controls.Add(Me.Label10)
        Me.GroupBox6.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(614, 298)
        Me.GroupBox6.TabIndex = 40
        Me.GroupBox6.TabStop = False
        '
        'TestMsgOffLink
        '
        Me.TestMsgOffLink.AutoSize = True
        Me.TestMsgOffLink.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestMsgOffLink.Location = New System.Drawing.Point(569, 223)
        Me.TestMsgOffLink.Name = "TestMsgOffLink"
        Me.TestMsgOffLink.Size = New System.Drawing.Size(27, 14)
        Me.TestMsgOffLink.TabIndex = 51
        Me.TestMsgOffLink.TabStop = True
        Me.TestMsgOffLink.Text = "Test"
        '
        'TestMsgOnLink
        '
        Me.TestMsgOnLink.AutoSize = True
        Me.TestMsgOnLink.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestMsgOnLink.Location = New System.Drawing.Point(261, 225)
        Me.TestMsgOnLink.Name = "TestMsgOnLink"
        Me.TestMsgOnLink.Size = New System.Drawing.Size(27, 14)
        Me.TestMsgOnLink.TabIndex = 50
        Me.TestMsgOnLink.TabStop = True
        Me.TestMsgOnLink.Text = "Test"
        '
        'PictureBox5
        '
        Me.PictureBox5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(576, 12)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox5.TabIndex = 49
        Me.PictureBox5.TabStop = False
        '
        'Button4
        '
        Me.Button4.Enabled = False
        Me.Button4.Location = New System.Drawing.Point(544, 269)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(64, 23)
        Me.Button4.TabIndex = 48
        Me.Button4.Text = "Save"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'cbIsolateMsgEnabled
        '
        Me.cbIsolateMsgEnabled.AutoSize = True
        Me.cbIsolateMsgEnabled.Enabled = False
        Me.cbIsolateMsgEnabled.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbIsolateMsgEnabled.Location = New System.Drawing.Point(7, 273)
        Me.cbIsolateMsgEnabled.Name = "cbIsolateMsgEnabled"
        Me.cbIsolateMsgEnabled.Size = New System.Drawing.Size(64, 18)
        Me.cbIsolateMsgEnabled.TabIndex = 47
        Me.cbIsolateMsgEnabled.Text = "Enabled"
        Me.cbIsolateMsgEnabled.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(322, 223)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(164, 14)
        Me.Label14.TabIndex = 40
        Me.Label14.Text = "Restore Network Message Body"
        '
        'tbRestoreNetBody
        '
        Me.tbRestoreNetBody.Enabled = False
        Me.tbRestoreNetBody.Location = New System.Drawing.Point(324, 96)
        Me.tbRestoreNetBody.Multiline = True
        Me.tbRestoreNetBody.Name = "tbRestoreNetBody"
        Me.tbRestoreNetBody.Size = New System.Drawing.Size(272, 124)
        Me.tbRestoreNetBody.TabIndex = 39
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(13, 225)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(113, 14)
        Me.Label13.TabIndex = 37
        Me.Label13.Text = "Isolate Message Body"
        '
        'tbIsolateBody
        '
        Me.tbIsolateBody.Enabled = False
        Me.tbIsolateBody.Location = New System.Drawing.Point(16, 98)
        Me.tbIsolateBody.Multiline = True
        Me.tbIsolateBody.Name = "tbIsolateBody"
        Me.tbIsolateBody.Size = New System.Drawing.Size(272, 124)
        Me.tbIsolateBody.TabIndex = 36
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(321, 79)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(158, 14)
        Me.Label12.TabIndex = 34
        Me.Label12.Text = "Restore Network Message Title"
        '
        'tbRestoreNetTitle
        '
        Me.tbRestoreNetTitle.Enabled = False
        Me.tbRestoreNetTitle.Location = New System.Drawing.Point(324, 56)
        Me.tbRestoreNetTitle.Name = "tbRestoreNetTitle"
        Me.tbRestoreNetTitle.Size = New System.Drawing.Size(272, 20)
        Me.tbRestoreNetTitle.TabIndex = 33
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(12, 81)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(107, 14)
        Me.Label11.TabIndex = 31
        Me.Label11.Text = "Isolate Message Title"
        '
        'tbIsolateTitle
        '
        Me.tbIsolateTitle.Enabled = False
        Me.tbIsolateTitle.Location = New System.Drawing.Point(15, 58)
        Me.tbIsolateTitle.Name = "tbIsolateTitle"
        Me.tbIsolateTitle.Size = New System.Drawing.Size(272, 20)
        Me.tbIsolateTitle.TabIndex = 30
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(243, 19)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(134, 18)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Isolate Messaging"
        '
        'PanelMonitorFrequency
        '
        Me.PanelMonitorFrequency.Controls.Add(Me.GroupBox1)
        Me.PanelMonitorFrequency.Location = New System.Drawing.Point(230, 18)
        Me.PanelMonitorFrequency.Name = "PanelMonitorFrequency"
        Me.PanelMonitorFrequency.Size = New System.Drawing.Size(408, 519)
        Me.PanelMonitorFrequency.TabIndex = 42
        Me.PanelMonitorFrequency.Visible = False
        '
        'PanelAlertComms
        '
        Me.PanelAlertComms.Controls.Add(Me.GroupBox7)
        Me.PanelAlertComms.Controls.Add(Me.GroupBox2)
        Me.PanelAlertComms.Location = New System.Drawing.Point(230, 18)
        Me.PanelAlertComms.Name = "PanelAlertComms"
        Me.PanelAlertComms.Size = New System.Drawing.Size(795, 529)
        Me.PanelAlertComms.TabIndex = 42
        Me.PanelAlertComms.Visible = False
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.TextBox18)
        Me.GroupBox7.Controls.Add(Me.TextBox11)
        Me.GroupBox7.Controls.Add(Me.TextBox15)
        Me.GroupBox7.Controls.Add(Me.TextAdminAlertBottom)
        Me.GroupBox7.Controls.Add(Me.TextAdminAlertMid)
        Me.GroupBox7.Controls.Add(Me.TextAdminAlertTop)
        Me.GroupBox7.Controls.Add(Me.TextBox24)
        Me.GroupBox7.Controls.Add(Me.ComboBoxAdminTemplate)
        Me.GroupBox7.Location = New System.Drawing.Point(399, 10)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(367, 291)
        Me.GroupBox7.TabIndex = 34
        Me.GroupBox7.TabStop = False
        '
        'TextBox18
        '
        Me.TextBox18.BackColor = System.Drawing.Color.White
        Me.TextBox18.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox18.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.TextBox18.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox18.Location = New System.Drawing.Point(6, 197)
        Me.TextBox18.Multiline = True
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.ReadOnly = True
        Me.TextBox18.Size = New System.Drawing.Size(355, 53)
        Me.TextBox18.TabIndex = 45
        Me.TextBox18.Text = "Use to select the Alert Template used for all BriteRen administrative notificat" &
    "ions."
        Me.TextBox18.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox11
        '
        Me.TextBox11.BackColor = System.Drawing.Color.White
        Me.TextBox11.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox11.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox11.Location = New System.Drawing.Point(6, 245)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.ReadOnly = True
        Me.TextBox11.Size = New System.Drawing.Size(355, 14)
        Me.TextBox11.TabIndex = 44
        Me.TextBox11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox15
        '
        Me.TextBox15.BackColor = System.Drawing.Color.White
        Me.TextBox15.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox15.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox15.Location = New System.Drawing.Point(6, 231)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.ReadOnly = True
        Me.TextBox15.Size = New System.Drawing.Size(355, 14)
        Me.TextBox15.TabIndex = 43
        Me.TextBox15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextAdminAlertBottom
        '
        Me.TextAdminAlertBottom.BackColor = System.Drawing.Color.White
        Me.TextAdminAlertBottom.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextAdminAlertBottom.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextAdminAlertBottom.Location = New System.Drawing.Point(6, 96)
        Me.TextAdminAlertBottom.Name = "TextAdminAlertBottom"
        Me.TextAdminAlertBottom.ReadOnly = True
        Me.TextAdminAlertBottom.Size = New System.Drawing.Size(355, 14)
        Me.TextAdminAlertBottom.TabIndex = 38
        Me.TextAdminAlertBottom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextAdminAlertMid
        '
        Me.TextAdminAlertMid.BackColor = System.Drawing.Color.White
        Me.TextAdminAlertMid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextAdminAlertMid.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextAdminAlertMid.Location = New System.Drawing.Point(6, 82)
        Me.TextAdminAlertMid.Name = "TextAdminAlertMid"
        Me.TextAdminAlertMid.ReadOnly = True
        Me.TextAdminAlertMid.Size = New System.Drawing.Size(355, 14)
        Me.TextAdminAlertMid.TabIndex = 37
        Me.TextAdminAlertMid.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextAdminAlertTop
        '
        Me.TextAdminAlertTop.BackColor = System.Drawing.Color.White
        Me.TextAdminAlertTop.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextAdminAlertTop.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextAdminAlertTop.Location = New System.Drawing.Point(6, 67)
        Me.TextAdminAlertTop.Name = "TextAdminAlertTop"
        Me.TextAdminAlertTop.ReadOnly = True
        Me.TextAdminAlertTop.Size = New System.Drawing.Size(355, 14)
        Me.TextAdminAlertTop.TabIndex = 36
        Me.TextAdminAlertTop.Text = "Checking current assignment..."
        Me.TextAdminAlertTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox24
        '
        Me.TextBox24.BackColor = System.Drawing.Color.White
        Me.TextBox24.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox24.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.TextBox24.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox24.Location = New System.Drawing.Point(73, 33)
        Me.TextBox24.Multiline = True
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.ReadOnly = True
        Me.TextBox24.Size = New System.Drawing.Size(219, 20)
        Me.TextBox24.TabIndex = 30
        Me.TextBox24.Text = "Administrator Alert Template"
        Me.TextBox24.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ComboBoxAdminTemplate
        '
        Me.ComboBoxAdminTemplate.Enabled = False
        Me.ComboBoxAdminTemplate.FormattingEnabled = True
        Me.ComboBoxAdminTemplate.Location = New System.Drawing.Point(57, 135)
        Me.ComboBoxAdminTemplate.Name = "ComboBoxAdminTemplate"
        Me.ComboBoxAdminTemplate.Size = New System.Drawing.Size(245, 21)
        Me.ComboBoxAdminTemplate.TabIndex = 29
        '
        'PanelRansomwareSettings
        '
        Me.PanelRansomwareSettings.Controls.Add(Me.GroupBox4)
        Me.PanelRansomwareSettings.Location = New System.Drawing.Point(230, 18)
        Me.PanelRansomwareSettings.Name = "PanelRansomwareSettings"
        Me.PanelRansomwareSettings.Size = New System.Drawing.Size(536, 222)
        Me.PanelRansomwareSettings.TabIndex = 42
        Me.PanelRansomwareSettings.Visible = False
        '
        'PanelGlobalBlocks
        '
        Me.PanelGlobalBlocks.Controls.Add(Me.GroupBox3)
        Me.PanelGlobalBlocks.Location = New System.Drawing.Point(230, 18)
        Me.PanelGlobalBlocks.Name = "PanelGlobalBlocks"
        Me.PanelGlobalBlocks.Size = New System.Drawing.Size(405, 521)
        Me.PanelGlobalBlocks.TabIndex = 43
        Me.PanelGlobalBlocks.Visible = False
        '
        'PanelIsolateSettings
        '
        Me.PanelIsolateSettings.Controls.Add(Me.GroupBox6)
        Me.PanelIsolateSettings.Location = New System.Drawing.Point(230, 18)
        Me.PanelIsolateSettings.Name = "PanelIsolateSettings"
        Me.PanelIsolateSettings.Size = New System.Drawing.Size(647, 330)
        Me.PanelIsolateSettings.TabIndex = 42
        Me.PanelIsolateSettings.Visible = False
        '
        'LinkMonitorFrequency
        '
        Me.LinkMonitorFrequency.AutoSize = True
        Me.LinkMonitorFrequency.Enabled = False
        Me.LinkMonitorFrequency.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkMonitorFrequency.Location = New System.Drawing.Point(11, 140)
        Me.LinkMonitorFrequency.Name = "LinkMonitorFrequency"
        Me.LinkMonitorFrequency.Size = New System.Drawing.Size(115, 16)
        Me.LinkMonitorFrequency.TabIndex = 32
        Me.LinkMonitorFrequency.TabStop = True
        Me.LinkMonitorFrequency.Text = "Monitor Frequency"
        '
        'LinkAlertComms
        '
        Me.LinkAlertComms.AllowDrop = True
        Me.LinkAlertComms.AutoSize = True
        Me.LinkAlertComms.Enabled = False
        Me.LinkAlertComms.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkAlertComms.Location = New System.Drawing.Point(11, 170)
        Me.LinkAlertComms.Name = "LinkAlertComms"
        Me.LinkAlertComms.Size = New System.Drawing.Size(135, 16)
        Me.LinkAlertComms.TabIndex = 33
        Me.LinkAlertComms.TabStop = True
        Me.LinkAlertComms.Text = "Alert Communications"
        '
        'LinkGlobalBlocks
        '
        Me.LinkGlobalBlocks.AutoSize = True
        Me.LinkGlobalBlocks.Enabled = False
        Me.LinkGlobalBlocks.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkGlobalBlocks.Location = New System.Drawing.Point(11, 200)
        Me.LinkGlobalBlocks.Name = "LinkGlobalBlocks"
        Me.LinkGlobalBlocks.Size = New System.Drawing.Size(179, 16)
        Me.LinkGlobalBlocks.TabIndex = 34
        Me.LinkGlobalBlocks.TabStop = True
        Me.LinkGlobalBlocks.Text = "Global EXE Block Exceptions"
        '
        'LinkRansomwareSettings
        '
        Me.LinkRansomwareSettings.AutoSize = True
        Me.LinkRansomwareSettings.Enabled = False
        Me.LinkRansomwareSettings.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkRansomwareSettings.Location = New System.Drawing.Point(11, 230)
        Me.LinkRansomwareSettings.Name = "LinkRansomwareSettings"
        Me.LinkRansomwareSettings.Size = New System.Drawing.Size(181, 16)
        Me.LinkRansomwareSettings.TabIndex = 35
        Me.LinkRansomwareSettings.TabStop = True
        Me.LinkRansomwareSettings.Text = "Ransomware Monitor Settings"
        '
        'LinkIsolateSettings
        '
        Me.LinkIsolateSettings.AutoSize = True
        Me.LinkIsolateSettings.Enabled = False
        Me.LinkIsolateSettings.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkIsolateSettings.Location = New System.Drawing.Point(11, 260)
        Me.LinkIsolateSettings.Name = "LinkIsolateSettings"
        Me.LinkIsolateSettings.Size = New System.Drawing.Size(97, 16)
        Me.LinkIsolateSettings.TabIndex = 36
        Me.LinkIsolateSettings.TabStop = True
        Me.LinkIsolateSettings.Text = "Isolate Settings"
        '
        'PictureBoxStart
        '
        Me.PictureBoxStart.Image = CType(resources.GetObject("PictureBoxStart.Image"), System.Drawing.Image)
        Me.PictureBoxStart.Location = New System.Drawing.Point(10, 10)
        Me.PictureBoxStart.Name = "PictureBoxStart"
        Me.PictureBoxStart.Size = New System.Drawing.Size(137, 127)
        Me.PictureBoxStart.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxStart.TabIndex = 44
        Me.PictureBoxStart.TabStop = False
        '
        'LinkUtilities
        '
        Me.LinkUtilities.AutoSize = True
        Me.LinkUtilities.Enabled = False
        Me.LinkUtilities.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkUtilities.Location = New System.Drawing.Point(11, 290)
        Me.LinkUtilities.Name = "LinkUtilities"
        Me.LinkUtilities.Size = New System.Drawing.Size(50, 16)
        Me.LinkUtilities.TabIndex = 45
        Me.LinkUtilities.TabStop = True
        Me.LinkUtilities.Text = "Utilities"
        '
        'PanelUtilities
        '
        Me.PanelUtilities.Controls.Add(Me.AnoStatusDisplay)
        Me.PanelUtilities.Controls.Add(Me.btnSaveAdminNameOverride)
        Me.PanelUtilities.Controls.Add(Me.tbAdminName)
        Me.PanelUtilities.Controls.Add(Me.Label5)
        Me.PanelUtilities.Controls.Add(Me.EulrMaintCB)
        Me.PanelUtilities.Controls.Add(Me.DeraMaintCB)
        Me.PanelUtilities.Controls.Add(Me.TextBox19)
        Me.PanelUtilities.Controls.Add(Me.LinkGetServerLogs)
        Me.PanelUtilities.Controls.Add(Me.Button8)
        Me.PanelUtilities.Controls.Add(Me.Button7)
        Me.PanelUtilities.Controls.Add(Me.Button6)
        Me.PanelUtilities.Controls.Add(Me.Button5)
        Me.PanelUtilities.Controls.Add(Me.Button3)
        Me.PanelUtilities.Controls.Add(Me.MelcMaintCB)
        Me.PanelUtilities.Controls.Add(Me.AelfMaintCB)
        Me.PanelUtilities.Controls.Add(Me.ClearFailedLogonsLink)
        Me.PanelUtilities.Controls.Add(Me.GetCountLink)
        Me.PanelUtilities.Controls.Add(Me.Label15)
        Me.PanelUtilities.Controls.Add(Me.Label3)
        Me.PanelUtilities.Controls.Add(Me.PictureBox7)
        Me.PanelUtilities.Controls.Add(Me.PictureBox6)
        Me.PanelUtilities.Controls.Add(Me.PictureBox3)
        Me.PanelUtilities.Controls.Add(Me.lblDelEvents)
        Me.PanelUtilities.Controls.Add(Me.lblUninstall)
        Me.PanelUtilities.Controls.Add(Me.Button2)
        Me.PanelUtilities.Controls.Add(Me.PictureBox2)
        Me.PanelUtilities.Controls.Add(Me.lblInstall)
        Me.PanelUtilities.Controls.Add(Me.PictureBox4)
        Me.PanelUtilities.Location = New System.Drawing.Point(320, 15)
        Me.PanelUtilities.Name = "PanelUtilities"
        Me.PanelUtilities.Size = New System.Drawing.Size(414, 407)
        Me.PanelUtilities.TabIndex = 46
        Me.PanelUtilities.Visible = False
        '
        'btnSaveAdminNameOverride
        '
        Me.btnSaveAdminNameOverride.Enabled = False
        Me.btnSaveAdminNameOverride.Location = New System.Drawing.Point(290, 337)
        Me.btnSaveAdminNameOverride.Name = "btnSaveAdminNameOverride"
        Me.btnSaveAdminNameOverride.Size = New System.Drawing.Size(43, 22)
        Me.btnSaveAdminNameOverride.TabIndex = 61
        Me.btnSaveAdminNameOverride.Text = "Save"
        Me.btnSaveAdminNameOverride.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSaveAdminNameOverride.UseVisualStyleBackColor = True
        '
        'tbAdminName
        '
        Me.tbAdminName.Location = New System.Drawing.Point(83, 338)
        Me.tbAdminName.Name = "tbAdminName"
        Me.tbAdminName.Size = New System.Drawing.Size(201, 20)
        Me.tbAdminName.TabIndex = 60
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(82, 324)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 12)
        Me.Label5.TabIndex = 59
        Me.Label5.Text = "Admin Name Override"
        '
        'EulrMaintCB
        '
        Me.EulrMaintCB.AutoSize = True
        Me.EulrMaintCB.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EulrMaintCB.Location = New System.Drawing.Point(149, 196)
        Me.EulrMaintCB.Name = "EulrMaintCB"
        Me.EulrMaintCB.Size = New System.Drawing.Size(131, 18)
        Me.EulrMaintCB.TabIndex = 58
        Me.EulrMaintCB.Text = "Maintain EULR Tickets"
        Me.EulrMaintCB.UseVisualStyleBackColor = True
        '
        'DeraMaintCB
        '
        Me.DeraMaintCB.AutoSize = True
        Me.DeraMaintCB.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DeraMaintCB.Location = New System.Drawing.Point(149, 180)
        Me.DeraMaintCB.Name = "DeraMaintCB"
        Me.DeraMaintCB.Size = New System.Drawing.Size(132, 18)
        Me.DeraMaintCB.TabIndex = 57
        Me.DeraMaintCB.Text = "Maintain DERA Tickets"
        Me.DeraMaintCB.UseVisualStyleBackColor = True
        '
        'TextBox19
        '
        Me.TextBox19.BackColor = System.Drawing.Color.White
        Me.TextBox19.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox19.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.TextBox19.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox19.Location = New System.Drawing.Point(99, 15)
        Me.TextBox19.Multiline = True
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.ReadOnly = True
        Me.TextBox19.Size = New System.Drawing.Size(219, 20)
        Me.TextBox19.TabIndex = 44
        Me.TextBox19.Text = "Utilities"
        Me.TextBox19.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LinkGetServerLogs
        '
        Me.LinkGetServerLogs.AutoSize = True
        Me.LinkGetServerLogs.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkGetServerLogs.Location = New System.Drawing.Point(159, 384)
        Me.LinkGetServerLogs.Name = "LinkGetServerLogs"
        Me.LinkGetServerLogs.Size = New System.Drawing.Size(87, 14)
        Me.LinkGetServerLogs.TabIndex = 56
        Me.LinkGetServerLogs.TabStop = True
        Me.LinkGetServerLogs.Text = "Get Server Logs"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(205, 275)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(110, 34)
        Me.Button8.TabIndex = 55
        Me.Button8.Text = "Delete All" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "TW Version Tickets"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(89, 275)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(110, 34)
        Me.Button7.TabIndex = 54
        Me.Button7.Text = "Close All" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "TW Version Tickets"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(257, 243)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(105, 23)
        Me.Button6.TabIndex = 53
        Me.Button6.Text = "Rebuild Dataviews"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(152, 243)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(105, 23)
        Me.Button5.TabIndex = 52
        Me.Button5.Text = "Rebuild Groups"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(46, 243)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(105, 23)
        Me.Button3.TabIndex = 51
        Me.Button3.Text = "Rebuild Reports"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'MelcMaintCB
        '
        Me.MelcMaintCB.AutoSize = True
        Me.MelcMaintCB.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MelcMaintCB.Location = New System.Drawing.Point(17, 196)
        Me.MelcMaintCB.Name = "MelcMaintCB"
        Me.MelcMaintCB.Size = New System.Drawing.Size(132, 18)
        Me.MelcMaintCB.TabIndex = 50
        Me.MelcMaintCB.Text = "Maintain MELC Tickets"
        Me.MelcMaintCB.UseVisualStyleBackColor = True
        '
        'AelfMaintCB
        '
        Me.AelfMaintCB.AutoSize = True
        Me.AelfMaintCB.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AelfMaintCB.Location = New System.Drawing.Point(17, 180)
        Me.AelfMaintCB.Name = "AelfMaintCB"
        Me.AelfMaintCB.Size = New System.Drawing.Size(130, 18)
        Me.AelfMaintCB.TabIndex = 49
        Me.AelfMaintCB.Text = "Maintain AELF Tickets"
        Me.AelfMaintCB.UseVisualStyleBackColor = True
        '
        'ClearFailedLogonsLink
        '
        Me.ClearFailedLogonsLink.AutoSize = True
        Me.ClearFailedLogonsLink.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ClearFailedLogonsLink.Location = New System.Drawing.Point(292, 197)
        Me.ClearFailedLogonsLink.Name = "ClearFailedLogonsLink"
        Me.ClearFailedLogonsLink.Size = New System.Drawing.Size(102, 14)
        Me.ClearFailedLogonsLink.TabIndex = 46
        Me.ClearFailedLogonsLink.TabStop = True
        Me.ClearFailedLogonsLink.Text = "Clear Failed Logons"
        '
        'GetCountLink
        '
        Me.GetCountLink.AutoSize = True
        Me.GetCountLink.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetCountLink.Location = New System.Drawing.Point(292, 181)
        Me.GetCountLink.Name = "GetCountLink"
        Me.GetCountLink.Size = New System.Drawing.Size(104, 14)
        Me.GetCountLink.TabIndex = 45
        Me.GetCountLink.TabStop = True
        Me.GetCountLink.Text = "Logon Entries Count"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(320, 96)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(44, 13)
        Me.Label15.TabIndex = 43
        Me.Label15.Text = "Restore"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(247, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 13)
        Me.Label3.TabIndex = 42
        Me.Label3.Text = "Backup"
        '
        'PictureBox7
        '
        Me.PictureBox7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox7.Enabled = False
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(317, 50)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(48, 42)
        Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox7.TabIndex = 41
        Me.PictureBox7.TabStop = False
        '
        'PictureBox6
        '
        Me.PictureBox6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox6.Enabled = False
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(247, 50)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(42, 42)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox6.TabIndex = 40
        Me.PictureBox6.TabStop = False
        '
        'PanelStart
        '
        Me.PanelStart.Controls.Add(Me.TextBoxStart)
        Me.PanelStart.Location = New System.Drawing.Point(230, 18)
        Me.PanelStart.Name = "PanelStart"
        Me.PanelStart.Size = New System.Drawing.Size(450, 321)
        Me.PanelStart.TabIndex = 47
        '
        'TextBoxStart
        '
        Me.TextBoxStart.BackColor = System.Drawing.Color.White
        Me.TextBoxStart.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxStart.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.TextBoxStart.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxStart.Location = New System.Drawing.Point(37, 30)
        Me.TextBoxStart.Multiline = True
        Me.TextBoxStart.Name = "TextBoxStart"
        Me.TextBoxStart.ReadOnly = True
        Me.TextBoxStart.Size = New System.Drawing.Size(398, 250)
        Me.TextBoxStart.TabIndex = 0
        Me.TextBoxStart.Text = resources.GetString("TextBoxStart.Text")
        '
        'PanelUsbWall
        '
        Me.PanelUsbWall.Controls.Add(Me.TextBoxFipsPass)
        Me.PanelUsbWall.Controls.Add(Me.TextBoxFipsPassMsg)
        Me.PanelUsbWall.Controls.Add(Me.EnableFipsButton)
        Me.PanelUsbWall.Controls.Add(Me.TextBox21)
        Me.PanelUsbWall.Controls.Add(Me.EnableUsbWallv2)
        Me.PanelUsbWall.Controls.Add(Me.TextBox20)
        Me.PanelUsbWall.Location = New System.Drawing.Point(330, 18)
        Me.PanelUsbWall.Name = "PanelUsbWall"
        Me.PanelUsbWall.Size = New System.Drawing.Size(457, 273)
        Me.PanelUsbWall.TabIndex = 49
        Me.PanelUsbWall.Visible = False
        '
        'TextBoxFipsPass
        '
        Me.TextBoxFipsPass.Location = New System.Drawing.Point(108, 208)
        Me.TextBoxFipsPass.MaxLength = 15
        Me.TextBoxFipsPass.Name = "TextBoxFipsPass"
        Me.TextBoxFipsPass.Size = New System.Drawing.Size(219, 20)
        Me.TextBoxFipsPass.TabIndex = 48
        Me.TextBoxFipsPass.Visible = False
        '
        'TextBoxFipsPassMsg
        '
        Me.TextBoxFipsPassMsg.BackColor = System.Drawing.Color.White
        Me.TextBoxFipsPassMsg.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxFipsPassMsg.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.TextBoxFipsPassMsg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxFipsPassMsg.Location = New System.Drawing.Point(11, 186)
        Me.TextBoxFipsPassMsg.Multiline = True
        Me.TextBoxFipsPassMsg.Name = "TextBoxFipsPassMsg"
        Me.TextBoxFipsPassMsg.ReadOnly = True
        Me.TextBoxFipsPassMsg.Size = New System.Drawing.Size(425, 16)
        Me.TextBoxFipsPassMsg.TabIndex = 50
        Me.TextBoxFipsPassMsg.Text = "Enter a password below to generate site encryption keys"
        Me.TextBoxFipsPassMsg.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBoxFipsPassMsg.Visible = False
        '
        'EnableFipsButton
        '
        Me.EnableFipsButton.Location = New System.Drawing.Point(368, 243)
        Me.EnableFipsButton.Name = "EnableFipsButton"
        Me.EnableFipsButton.Size = New System.Drawing.Size(75, 23)
        Me.EnableFipsButton.TabIndex = 49
        Me.EnableFipsButton.Text = "Enable FIPS"
        Me.EnableFipsButton.UseVisualStyleBackColor = True
        Me.EnableFipsButton.Visible = False
        '
        'TextBox21
        '
        Me.TextBox21.BackColor = System.Drawing.Color.White
        Me.TextBox21.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox21.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.TextBox21.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox21.Location = New System.Drawing.Point(18, 91)
        Me.TextBox21.Multiline = True
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.ReadOnly = True
        Me.TextBox21.Size = New System.Drawing.Size(425, 87)
        Me.TextBox21.TabIndex = 47
        Me.TextBox21.Text = resources.GetString("TextBox21.Text")
        Me.TextBox21.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'EnableUsbWallv2
        '
        Me.EnableUsbWallv2.AutoSize = True
        Me.EnableUsbWallv2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EnableUsbWallv2.Location = New System.Drawing.Point(139, 50)
        Me.EnableUsbWallv2.Name = "EnableUsbWallv2"
        Me.EnableUsbWallv2.Size = New System.Drawing.Size(173, 18)
        Me.EnableUsbWallv2.TabIndex = 46
        Me.EnableUsbWallv2.Text = "Use FIPS-Compliant Encryption"
        Me.EnableUsbWallv2.UseVisualStyleBackColor = True
        '
        'TextBox20
        '
        Me.TextBox20.BackColor = System.Drawing.Color.White
        Me.TextBox20.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox20.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.TextBox20.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox20.Location = New System.Drawing.Point(115, 8)
        Me.TextBox20.Multiline = True
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.ReadOnly = True
        Me.TextBox20.Size = New System.Drawing.Size(219, 20)
        Me.TextBox20.TabIndex = 45
        Me.TextBox20.Text = "Encryption Settings"
        Me.TextBox20.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LinkUsbWall
        '
        Me.LinkUsbWall.AutoSize = True
        Me.LinkUsbWall.Enabled = False
        Me.LinkUsbWall.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkUsbWall.Location = New System.Drawing.Point(11, 320)
        Me.LinkUsbWall.Name = "LinkUsbWall"
        Me.LinkUsbWall.Size = New System.Drawing.Size(69, 16)
        Me.LinkUsbWall.TabIndex = 48
        Me.LinkUsbWall.TabStop = True
        Me.LinkUsbWall.Text = "Encryption"
        '
        'LinkAvScan
        '
        Me.LinkAvScan.AutoSize = True
        Me.LinkAvScan.Enabled = False
        Me.LinkAvScan.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkAvScan.Location = New System.Drawing.Point(11, 350)
        Me.LinkAvScan.Name = "LinkAvScan"
        Me.LinkAvScan.Size = New System.Drawing.Size(109, 16)
        Me.LinkAvScan.TabIndex = 50
        Me.LinkAvScan.TabStop = True
        Me.LinkAvScan.Text = "AV Scan Override"
        '
        'PanelAvScan
        '
        Me.PanelAvScan.Controls.Add(Me.Button10)
        Me.PanelAvScan.Controls.Add(Me.TextBox33)
        Me.PanelAvScan.Controls.Add(Me.TextBox34)
        Me.PanelAvScan.Controls.Add(Me.TextBox31)
        Me.PanelAvScan.Controls.Add(Me.TextBox32)
        Me.PanelAvScan.Controls.Add(Me.TextBox29)
        Me.PanelAvScan.Controls.Add(Me.TextBox30)
        Me.PanelAvScan.Controls.Add(Me.TextBox28)
        Me.PanelAvScan.Controls.Add(Me.TextBox27)
        Me.PanelAvScan.Controls.Add(Me.Button9)
        Me.PanelAvScan.Controls.Add(Me.Label20)
        Me.PanelAvScan.Controls.Add(Me.Label19)
        Me.PanelAvScan.Controls.Add(Me.Label18)
        Me.PanelAvScan.Controls.Add(Me.Label17)
        Me.PanelAvScan.Controls.Add(Me.TextBox26)
        Me.PanelAvScan.Controls.Add(Me.TextBox25)
        Me.PanelAvScan.Controls.Add(Me.TextBox23)
        Me.PanelAvScan.Controls.Add(Me.Label16)
        Me.PanelAvScan.Controls.Add(Me.TextBox22)
        Me.PanelAvScan.Location = New System.Drawing.Point(280, 18)
        Me.PanelAvScan.Name = "PanelAvScan"
        Me.PanelAvScan.Size = New System.Drawing.Size(745, 542)
        Me.PanelAvScan.TabIndex = 51
        Me.PanelAvScan.Visible = False
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(429, 234)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(64, 23)
        Me.Button10.TabIndex = 76
        Me.Button10.Text = "Delete"
        Me.Button10.UseVisualStyleBackColor = True
        Me.Button10.Visible = False
        '
        'TextBox33
        '
        Me.TextBox33.BackColor = System.Drawing.Color.White
        Me.TextBox33.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox33.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox33.Location = New System.Drawing.Point(27, 460)
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.ReadOnly = True
        Me.TextBox33.Size = New System.Drawing.Size(671, 14)
        Me.TextBox33.TabIndex = 75
        '
        'TextBox34
        '
        Me.TextBox34.BackColor = System.Drawing.Color.White
        Me.TextBox34.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox34.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TextBox34.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox34.Location = New System.Drawing.Point(30, 440)
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.ReadOnly = True
        Me.TextBox34.Size = New System.Drawing.Size(188, 14)
        Me.TextBox34.TabIndex = 74
        '
        'TextBox31
        '
        Me.TextBox31.BackColor = System.Drawing.Color.White
        Me.TextBox31.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox31.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox31.Location = New System.Drawing.Point(27, 410)
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.ReadOnly = True
        Me.TextBox31.Size = New System.Drawing.Size(671, 14)
        Me.TextBox31.TabIndex = 73
        '
        'TextBox32
        '
        Me.TextBox32.BackColor = System.Drawing.Color.White
        Me.TextBox32.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox32.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TextBox32.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox32.Location = New System.Drawing.Point(30, 390)
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.ReadOnly = True
        Me.TextBox32.Size = New System.Drawing.Size(188, 14)
        Me.TextBox32.TabIndex = 72
        '
        'TextBox29
        '
        Me.TextBox29.BackColor = System.Drawing.Color.White
        Me.TextBox29.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox29.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox29.Location = New System.Drawing.Point(27, 360)
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.ReadOnly = True
        Me.TextBox29.Size = New System.Drawing.Size(671, 14)
        Me.TextBox29.TabIndex = 71
        '
        'TextBox30
        '
        Me.TextBox30.BackColor = System.Drawing.Color.White
        Me.TextBox30.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox30.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TextBox30.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox30.Location = New System.Drawing.Point(30, 340)
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.ReadOnly = True
        Me.TextBox30.Size = New System.Drawing.Size(188, 14)
        Me.TextBox30.TabIndex = 70
        '
        'TextBox28
        '
        Me.TextBox28.BackColor = System.Drawing.Color.White
        Me.TextBox28.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox28.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox28.Location = New System.Drawing.Point(27, 310)
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.ReadOnly = True
        Me.TextBox28.Size = New System.Drawing.Size(671, 14)
        Me.TextBox28.TabIndex = 69
        '
        'TextBox27
        '
        Me.TextBox27.BackColor = System.Drawing.Color.White
        Me.TextBox27.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox27.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TextBox27.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox27.Location = New System.Drawing.Point(30, 290)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.ReadOnly = True
        Me.TextBox27.Size = New System.Drawing.Size(188, 14)
        Me.TextBox27.TabIndex = 66
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(348, 234)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(64, 23)
        Me.Button9.TabIndex = 65
        Me.Button9.Text = "Save"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(3, 263)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(117, 15)
        Me.Label20.TabIndex = 64
        Me.Label20.Text = "Available Overrides"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(3, 64)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(81, 15)
        Me.Label19.TabIndex = 63
        Me.Label19.Text = "Add Override"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(52, 183)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(110, 14)
        Me.Label18.TabIndex = 62
        Me.Label18.Text = "Parameters (optional)"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(52, 140)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(78, 14)
        Me.Label17.TabIndex = 61
        Me.Label17.Text = "Program to run"
        '
        'TextBox26
        '
        Me.TextBox26.Location = New System.Drawing.Point(75, 200)
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(312, 20)
        Me.TextBox26.TabIndex = 60
        '
        'TextBox25
        '
        Me.TextBox25.Location = New System.Drawing.Point(75, 157)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(313, 20)
        Me.TextBox25.TabIndex = 59
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(75, 113)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(312, 20)
        Me.TextBox23.TabIndex = 58
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(52, 96)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(79, 14)
        Me.Label16.TabIndex = 57
        Me.Label16.Text = "Override Name"
        '
        'TextBox22
        '
        Me.TextBox22.BackColor = System.Drawing.Color.White
        Me.TextBox22.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox22.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.TextBox22.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox22.Location = New System.Drawing.Point(99, 15)
        Me.TextBox22.Multiline = True
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.ReadOnly = True
        Me.TextBox22.Size = New System.Drawing.Size(311, 20)
        Me.TextBox22.TabIndex = 44
        Me.TextBox22.Text = "AV Scan Override"
        Me.TextBox22.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'AnoStatusDisplay
        '
        Me.AnoStatusDisplay.AutoSize = True
        Me.AnoStatusDisplay.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AnoStatusDisplay.ForeColor = System.Drawing.Color.Blue
        Me.AnoStatusDisplay.Location = New System.Drawing.Point(178, 324)
        Me.AnoStatusDisplay.Name = "AnoStatusDisplay"
        Me.AnoStatusDisplay.Size = New System.Drawing.Size(44, 12)
        Me.AnoStatusDisplay.TabIndex = 62
        Me.AnoStatusDisplay.Text = "- Inactive"
        '
        'ucIntegrationScreen
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.PanelUtilities)
        Me.Controls.Add(Me.PanelAvScan)
        Me.Controls.Add(Me.LinkAvScan)
        Me.Controls.Add(Me.PanelUsbWall)
        Me.Controls.Add(Me.LinkUsbWall)
        Me.Controls.Add(Me.PanelIsolateSettings)
        Me.Controls.Add(Me.PanelStart)
        Me.Controls.Add(Me.LinkUtilities)
        Me.Controls.Add(Me.PanelMonitorFrequency)
        Me.Controls.Add(Me.LinkIsolateSettings)
        Me.Controls.Add(Me.LinkRansomwareSettings)
        Me.Controls.Add(Me.LinkGlobalBlocks)
        Me.Controls.Add(Me.LinkAlertComms)
        Me.Controls.Add(Me.LinkMonitorFrequency)
        Me.Controls.Add(Me.PanelAlertComms)
        Me.Controls.Add(Me.PanelRansomwareSettings)
        Me.Controls.Add(Me.PanelGlobalBlocks)
        Me.Controls.Add(Me.PictureBoxStart)
        Me.Name = "ucIntegrationScreen"
        Me.Size = New System.Drawing.Size(1927, 1535)
        CType(Me.TBCompPolicyFreq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TBUserPolicyFreq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMonitorFrequency.ResumeLayout(False)
        Me.PanelAlertComms.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.PanelRansomwareSettings.ResumeLayout(False)
        Me.PanelGlobalBlocks.ResumeLayout(False)
        Me.PanelIsolateSettings.ResumeLayout(False)
        CType(Me.PictureBoxStart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelUtilities.ResumeLayout(False)
        Me.PanelUtilities.PerformLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelStart.ResumeLayout(False)
        Me.PanelStart.PerformLayout()
        Me.PanelUsbWall.ResumeLayout(False)
        Me.PanelUsbWall.PerformLayout()
        Me.PanelAvScan.ResumeLayout(False)
        Me.PanelAvScan.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

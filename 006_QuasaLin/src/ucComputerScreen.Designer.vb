Partial Class ucComputerScreen
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucComputerScreen))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnIsolate = New System.Windows.Forms.Button()
        Me.btnIsolateImages = New System.Windows.Forms.ImageList(Me.components)
        Me.btnLockout = New System.Windows.Forms.Button()
        Me.btnLockoutImages = New System.Windows.Forms.ImageList(Me.components)
        Me.btnScreensaver = New System.Windows.Forms.Button()
        Me.btnScreensaveImages = New System.Windows.Forms.ImageList(Me.components)
        Me.btnAnnihilate = New System.Windows.Forms.Button()
        Me.btnAnnihilateImages = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnExceptAll = New System.Windows.Forms.Button()
        Me.btnUtilityImages = New System.Windows.Forms.ImageList(Me.components)
        Me.btnReverseExcept = New System.Windows.Forms.Button()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.PbUpgrade = New System.Windows.Forms.PictureBox()
        Me.btnAppDataScanImages = New System.Windows.Forms.ImageList(Me.components)
        Me.btnAppDataScan = New System.Windows.Forms.Button()
        Me.btnLogImages = New System.Windows.Forms.ImageList(Me.components)
        Me.btnGetLogs = New System.Windows.Forms.Button()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnGetTwaps = New System.Windows.Forms.Button()
        Me.TwapsDisplay = New System.Windows.Forms.TextBox()
        Me.btnResetPass = New System.Windows.Forms.Button()
        Me.btnResetImages = New System.Windows.Forms.ImageList(Me.components)
        Me.CopyClipLink = New System.Windows.Forms.LinkLabel()
        Me.btnShowPassImages = New System.Windows.Forms.ImageList(Me.components)
        Me.ComputerPolicyException52 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException55 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException51 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException50 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException53 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException54 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException49 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException48 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException47 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException46 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException45 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException44 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException43 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException42 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException41 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException40 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException39 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException38 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException37 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException36 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException35 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException34 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException33 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException32 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException31 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException30 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException29 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException28 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException27 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException26 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException25 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException24 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException23 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException22 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException21 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException20 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException19 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException18 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException17 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException16 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException15 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException14 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException13 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException12 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException11 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException10 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException9 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException8 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException7 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException6 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException5 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException4 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException3 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException2 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.ComputerPolicyException1 = New BriteRen.Policy.Except.Control.ComputerPolicyException()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel13.SuspendLayout()
        CType(Me.PbUpgrade, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel14.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.ForeColor = System.Drawing.Color.Black
        Me.Panel1.Location = New System.Drawing.Point(56, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(626, 22)
        Me.Panel1.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(18, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(278, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Local Built-In Account Management"
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.BackColor = System.Drawing.Color.Black
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.ForeColor = System.Drawing.Color.Black
        Me.Panel2.Location = New System.Drawing.Point(56, 196)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(626, 22)
        Me.Panel2.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(18, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(260, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Local User Account Management"
        '
        'Panel3
        '
        Me.Panel3.AutoSize = True
        Me.Panel3.BackColor = System.Drawing.Color.Black
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.ForeColor = System.Drawing.Color.Black
        Me.Panel3.Location = New System.Drawing.Point(56, 439)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(626, 22)
        Me.Panel3.TabIndex = 16
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(18, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "OS Security"
        '
        'Panel4
        '
        Me.Panel4.AutoSize = True
        Me.Panel4.BackColor = System.Drawing.Color.Black
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.ForeColor = System.Drawing.Color.Black
        Me.Panel4.Location = New System.Drawing.Point(56, 655)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(626, 22)
        Me.Panel4.TabIndex = 23
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(18, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(135, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Data I/O Security"
        '
        'Panel5
        '
        Me.Panel5.AutoSize = True
        Me.Panel5.BackColor = System.Drawing.Color.Black
        Me.Panel5.Controls.Add(Me.Label5)
        Me.Panel5.ForeColor = System.Drawing.Color.Black
        Me.Panel5.Location = New System.Drawing.Point(698, 8)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(626, 22)
        Me.Panel5.TabIndex = 30
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(18, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(162, 19)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Application Security"
        '
        'Panel6
        '
        Me.Panel6.AutoSize = True
        Me.Panel6.BackColor = System.Drawing.Color.Black
        Me.Panel6.Controls.Add(Me.Label6)
        Me.Panel6.ForeColor = System.Drawing.Color.Black
        Me.Panel6.Location = New System.Drawing.Point(698, 250)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(626, 22)
        Me.Panel6.TabIndex = 39
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(18, 2)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(141, 19)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Protocol Security"
        '
        'Panel7
        '
        Me.Panel7.AutoSize = True
        Me.Panel7.BackColor = System.Drawing.Color.Black
        Me.Panel7.Controls.Add(Me.Label7)
        Me.Panel7.ForeColor = System.Drawing.Color.Black
        Me.Panel7.Location = New System.Drawing.Point(698, 520)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(626, 22)
        Me.Panel7.TabIndex = 48
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(18, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(242, 19)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Security Monitoring && Logging"
        '
        'btnIsolate
        '
        Me.btnIsolate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnIsolate.FlatAppearance.BorderSize = 0
        Me.btnIsolate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnIsolate.ImageIndex = 0
        Me.btnIsolate.ImageList = Me.btnIsolateImages
        Me.btnIsolate.Location = New System.Drawing.Point(705, 767)
        Me.btnIsolate.Name = "btnIsolate"
        Me.btnIsolate.Size = New System.Drawing.Size(131, 43)
        Me.btnIsolate.TabIndex = 57
        Me.btnIsolate.UseVisualStyleBackColor = True
        '
        'btnIsolateImages
        '
        Me.btnIsolateImages.ImageStream = CType(resources.GetObject("btnIsolateImages.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.btnIsolateImages.TransparentColor = System.Drawing.Color.Transparent
        Me.btnIsolateImages.Images.SetKeyName(0, "Isolate_off.png")
        Me.btnIsolateImages.Images.SetKeyName(1, "Isolate_one.png")
        Me.btnIsolateImages.Images.SetKeyName(2, "Isolate_two.png")
        Me.btnIsolateImages.Images.SetKeyName(3, "Isolate_end.png")
        Me.btnIsolateImages.Images.SetKeyName(4, "Isolate_return_one.png")
        Me.btnIsolateImages.Images.SetKeyName(5, "Isolate_return_two.png")
        Me.btnIsolateImages.Images.SetKeyName(6, "Error.png")
        '
        'btnLockout
        '
        Me.btnLockout.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnLockout.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLockout.FlatAppearance.BorderSize = 0
        Me.btnLockout.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLockout.ImageIndex = 0
        Me.btnLockout.ImageList = Me.btnLockoutImages
        Me.btnLockout.Location = New System.Drawing.Point(1032, 767)
        Me.btnLockout.Name = "btnLockout"
        Me.btnLockout.Size = New System.Drawing.Size(131, 43)
        Me.btnLockout.TabIndex = 65
        Me.btnLockout.UseVisualStyleBackColor = True
        '
        'btnLockoutImages
        '
        Me.btnLockoutImages.ImageStream = CType(resources.GetObject("btnLockoutImages.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.btnLockoutImages.TransparentColor = System.Drawing.Color.Transparent
        Me.btnLockoutImages.Images.SetKeyName(0, "Lockout_off.png")
        Me.btnLockoutImages.Images.SetKeyName(1, "Lockout_one.png")
        Me.btnLockoutImages.Images.SetKeyName(2, "Lockout_two.png")
        Me.btnLockoutImages.Images.SetKeyName(3, "Lockout_end.png")
        Me.btnLockoutImages.Images.SetKeyName(4, "Lockout_return_one.png")
        Me.btnLockoutImages.Images.SetKeyName(5, "Lockout_return_two.png")
        Me.btnLockoutImages.Images.SetKeyName(6, "Error.png")
        '
        'btnScreensaver
        '
        Me.btnScreensaver.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnScreensaver.FlatAppearance.BorderSize = 0
        Me.btnScreensaver.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnScreensaver.ImageIndex = 0
        Me.btnScreensaver.ImageList = Me.btnScreensaveImages
        Me.btnScreensaver.Location = New System.Drawing.Point(867, 767)
        Me.btnScreensaver.Name = "btnScreensaver"
        Me.btnScreensaver.Size = New System.Drawing.Size(131, 43)
        Me.btnScreensaver.TabIndex = 66
        Me.btnScreensaver.UseVisualStyleBackColor = True
        '
        'btnScreensaveImages
        '
        Me.btnScreensaveImages.ImageStream = CType(resources.GetObject("btnScreensaveImages.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.btnScreensaveImages.TransparentColor = System.Drawing.Color.Transparent
        Me.btnScreensaveImages.Images.SetKeyName(0, "ScreenLock_Off.png")
        Me.btnScreensaveImages.Images.SetKeyName(1, "ScreenLock_one.png")
        Me.btnScreensaveImages.Images.SetKeyName(2, "ScreenLock_two.png")
        Me.btnScreensaveImages.Images.SetKeyName(3, "ScreenLock_three.png")
        Me.btnScreensaveImages.Images.SetKeyName(4, "Error.png")
        '
        'btnAnnihilate
        '
        Me.btnAnnihilate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAnnihilate.FlatAppearance.BorderSize = 0
        Me.btnAnnihilate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAnnihilate.ImageIndex = 0
        Me.btnAnnihilate.ImageList = Me.btnAnnihilateImages
        Me.btnAnnihilate.Location = New System.Drawing.Point(1193, 767)
        Me.btnAnnihilate.Name = "btnAnnihilate"
        Me.btnAnnihilate.Size = New System.Drawing.Size(131, 43)
        Me.btnAnnihilate.TabIndex = 67
        Me.btnAnnihilate.UseVisualStyleBackColor = True
        '
        'btnAnnihilateImages
        '
        Me.btnAnnihilateImages.ImageStream = CType(resources.GetObject("btnAnnihilateImages.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.btnAnnihilateImages.TransparentColor = System.Drawing.Color.Transparent
        Me.btnAnnihilateImages.Images.SetKeyName(0, "Annihilate_off.png")
        Me.btnAnnihilateImages.Images.SetKeyName(1, "Annihilate_one.png")
        Me.btnAnnihilateImages.Images.SetKeyName(2, "Annihilate_two.png")
        Me.btnAnnihilateImages.Images.SetKeyName(3, "Annihilate_end.png")
        Me.btnAnnihilateImages.Images.SetKeyName(4, "Error.png")
        '
        'Panel9
        '
        Me.Panel9.AutoSize = True
        Me.Panel9.BackColor = System.Drawing.Color.Black
        Me.Panel9.Controls.Add(Me.Label9)
        Me.Panel9.ForeColor = System.Drawing.Color.Black
        Me.Panel9.Location = New System.Drawing.Point(698, 736)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(626, 22)
        Me.Panel9.TabIndex = 69
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(18, 2)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(213, 19)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Emergency Action Buttons"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Timer2
        '
        Me.Timer2.Interval = 4000
        '
        'Panel8
        '
        Me.Panel8.AutoSize = True
        Me.Panel8.BackColor = System.Drawing.Color.Black
        Me.Panel8.Controls.Add(Me.Label10)
        Me.Panel8.ForeColor = System.Drawing.Color.Black
        Me.Panel8.Location = New System.Drawing.Point(56, 964)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(626, 22)
        Me.Panel8.TabIndex = 71
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(18, 2)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(67, 19)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Legend"
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Panel10.Controls.Add(Me.Label11)
        Me.Panel10.ForeColor = System.Drawing.Color.Black
        Me.Panel10.Location = New System.Drawing.Point(56, 995)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(205, 22)
        Me.Panel10.TabIndex = 72
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(26, 2)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(148, 17)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Location Policy Active"
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.Panel11.Controls.Add(Me.Label12)
        Me.Panel11.ForeColor = System.Drawing.Color.Black
        Me.Panel11.Location = New System.Drawing.Point(263, 995)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(205, 22)
        Me.Panel11.TabIndex = 73
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(22, 2)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(159, 17)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Location Policy Inactive"
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.Panel12.Controls.Add(Me.Label13)
        Me.Panel12.ForeColor = System.Drawing.Color.Black
        Me.Panel12.Location = New System.Drawing.Point(470, 995)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(212, 22)
        Me.Panel12.TabIndex = 74
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(4, 2)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(198, 17)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Computer Exception Enabled"
        '
        'btnExceptAll
        '
        Me.btnExceptAll.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnExceptAll.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnExceptAll.FlatAppearance.BorderSize = 0
        Me.btnExceptAll.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.btnExceptAll.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.btnExceptAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExceptAll.ImageIndex = 0
        Me.btnExceptAll.ImageList = Me.btnUtilityImages
        Me.btnExceptAll.Location = New System.Drawing.Point(705, 853)
        Me.btnExceptAll.Name = "btnExceptAll"
        Me.btnExceptAll.Size = New System.Drawing.Size(131, 43)
        Me.btnExceptAll.TabIndex = 78
        Me.btnExceptAll.UseVisualStyleBackColor = True
        '
        'btnUtilityImages
        '
        Me.btnUtilityImages.ImageStream = CType(resources.GetObject("btnUtilityImages.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.btnUtilityImages.TransparentColor = System.Drawing.Color.Transparent
        Me.btnUtilityImages.Images.SetKeyName(0, "Except_All.png")
        Me.btnUtilityImages.Images.SetKeyName(1, "Except_All_on.png")
        Me.btnUtilityImages.Images.SetKeyName(2, "Reset.png")
        '
        'btnReverseExcept
        '
        Me.btnReverseExcept.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnReverseExcept.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnReverseExcept.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnReverseExcept.FlatAppearance.BorderSize = 0
        Me.btnReverseExcept.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.btnReverseExcept.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.btnReverseExcept.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReverseExcept.ImageIndex = 2
        Me.btnReverseExcept.ImageList = Me.btnUtilityImages
        Me.btnReverseExcept.Location = New System.Drawing.Point(867, 853)
        Me.btnReverseExcept.Name = "btnReverseExcept"
        Me.btnReverseExcept.Size = New System.Drawing.Size(131, 43)
        Me.btnReverseExcept.TabIndex = 79
        Me.btnReverseExcept.UseVisualStyleBackColor = True
        '
        'Panel13
        '
        Me.Panel13.AutoSize = True
        Me.Panel13.BackColor = System.Drawing.Color.Black
        Me.Panel13.Controls.Add(Me.Label8)
        Me.Panel13.ForeColor = System.Drawing.Color.Black
        Me.Panel13.Location = New System.Drawing.Point(698, 822)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(626, 22)
        Me.Panel13.TabIndex = 80
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(18, 2)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(52, 19)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Utility"
        '
        'PbUpgrade
        '
        Me.PbUpgrade.Image = CType(resources.GetObject("PbUpgrade.Image"),System.Drawing.Image)
        Me.PbUpgrade.Location = New System.Drawing.Point(0, 0)
        Me.PbUpgrade.Name = "PbUpgrade"
        Me.PbUpgrade.Size = New System.Drawing.Size(50, 438)
        Me.PbUpgrade.TabIndex = 81
        Me.PbUpgrade.TabStop = False
        Me.PbUpgrade.Visible = False
        '
        'btnAppDataScanImages
        '
        Me.btnAppDataScanImages.ImageStream = CType(resources.GetObject("btnAppDataScanImages.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.btnAppDataScanImages.TransparentColor = System.Drawing.Color.Transparent
        Me.btnAppDataScanImages.Images.SetKeyName(0, "AppdataScan_off.png")
        Me.btnAppDataScanImages.Images.SetKeyName(1, "AppdataScan_one.png")
        Me.btnAppDataScanImages.Images.SetKeyName(2, "AppdataScan_two.png")
        Me.btnAppDataScanImages.Images.SetKeyName(3, "AppdataScan_end.png")
        Me.btnAppDataScanImages.Images.SetKeyName(4, "Error.png")
        '
        'btnAppDataScan
        '
        Me.btnAppDataScan.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAppDataScan.FlatAppearance.BorderSize = 0
        Me.btnAppDataScan.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAppDataScan.ImageIndex = 0
        Me.btnAppDataScan.ImageList = Me.btnAppDataScanImages
        Me.btnAppDataScan.Location = New System.Drawing.Point(1193, 853)
        Me.btnAppDataScan.Name = "btnAppDataScan"
        Me.btnAppDataScan.Size = New System.Drawing.Size(131, 43)
        Me.btnAppDataScan.TabIndex = 82
        Me.btnAppDataScan.UseVisualStyleBackColor = True
        '
        'btnLogImages
        '
        Me.btnLogImages.ImageStream = CType(resources.GetObject("btnLogImages.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.btnLogImages.TransparentColor = System.Drawing.Color.Transparent
        Me.btnLogImages.Images.SetKeyName(0, "Logs_off.png")
        Me.btnLogImages.Images.SetKeyName(1, "Logs_one.png")
        Me.btnLogImages.Images.SetKeyName(2, "Logs_two.png")
        Me.btnLogImages.Images.SetKeyName(3, "Logs_three.png")
        Me.btnLogImages.Images.SetKeyName(4, "Error.png")
        '
        'btnGetLogs
        '
        Me.btnGetLogs.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnGetLogs.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnGetLogs.FlatAppearance.BorderSize = 0
        Me.btnGetLogs.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnGetLogs.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnGetLogs.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGetLogs.ImageIndex = 0
        Me.btnGetLogs.ImageList = Me.btnLogImages
        Me.btnGetLogs.Location = New System.Drawing.Point(1032, 853)
        Me.btnGetLogs.Name = "btnGetLogs"
        Me.btnGetLogs.Size = New System.Drawing.Size(131, 43)
        Me.btnGetLogs.TabIndex = 83
        Me.btnGetLogs.UseVisualStyleBackColor = True
        '
        'Panel14
        '
        Me.Panel14.AutoSize = True
        Me.Panel14.BackColor = System.Drawing.Color.Black
        Me.Panel14.Controls.Add(Me.Label14)
        Me.Panel14.ForeColor = System.Drawing.Color.Black
        Me.Panel14.Location = New System.Drawing.Point(698, 911)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(626, 22)
        Me.Panel14.TabIndex = 84
        Me.Panel14.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Location = New System.Drawing.Point(18, 3)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(66, 19)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "TWAPS"
        Me.Label14.Visible = False
        '
        'btnGetTwaps
        '
        Me.btnGetTwaps.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnGetTwaps.FlatAppearance.BorderSize = 0
        Me.btnGetTwaps.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.btnGetTwaps.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.btnGetTwaps.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGetTwaps.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGetTwaps.Image = CType(resources.GetObject("btnGetTwaps.Image"),System.Drawing.Image)
        Me.btnGetTwaps.Location = New System.Drawing.Point(705, 939)
        Me.btnGetTwaps.Name = "btnGetTwaps"
        Me.btnGetTwaps.Size = New System.Drawing.Size(131, 43)
        Me.btnGetTwaps.TabIndex = 85
        Me.btnGetTwaps.UseVisualStyleBackColor = True
        Me.btnGetTwaps.Visible = False
        '
        'TwapsDisplay
        '
        Me.TwapsDisplay.BackColor = System.Drawing.Color.White
        Me.TwapsDisplay.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TwapsDisplay.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TwapsDisplay.Location = New System.Drawing.Point(855, 955)
        Me.TwapsDisplay.Multiline = True
        Me.TwapsDisplay.Name = "TwapsDisplay"
        Me.TwapsDisplay.ReadOnly = True
        Me.TwapsDisplay.Size = New System.Drawing.Size(308, 24)
        Me.TwapsDisplay.TabIndex = 86
        Me.TwapsDisplay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TwapsDisplay.Visible = False
        Me.TwapsDisplay.WordWrap = False
        '
        'btnResetPass
        '
        Me.btnResetPass.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnResetPass.FlatAppearance.BorderSize = 0
        Me.btnResetPass.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnResetPass.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnResetPass.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnResetPass.ImageKey = "ResetPass_Off.png"
        Me.btnResetPass.ImageList = Me.btnResetImages
        Me.btnResetPass.Location = New System.Drawing.Point(1193, 939)
        Me.btnResetPass.Name = "btnResetPass"
        Me.btnResetPass.Size = New System.Drawing.Size(131, 43)
        Me.btnResetPass.TabIndex = 92
        Me.btnResetPass.UseVisualStyleBackColor = True
        Me.btnResetPass.Visible = False
        '
        'btnResetImages
        '
        Me.btnResetImages.ImageStream = CType(resources.GetObject("btnResetImages.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.btnResetImages.TransparentColor = System.Drawing.Color.Transparent
        Me.btnResetImages.Images.SetKeyName(0, "ResetPass_Off.png")
        Me.btnResetImages.Images.SetKeyName(1, "ResetPass_One.png")
        Me.btnResetImages.Images.SetKeyName(2, "ResetPass_Two.png")
        Me.btnResetImages.Images.SetKeyName(3, "ResetPass_Three.png")
        '
        'CopyClipLink
        '
        Me.CopyClipLink.AutoSize = True
        Me.CopyClipLink.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CopyClipLink.Location = New System.Drawing.Point(1095, 936)
        Me.CopyClipLink.Name = "CopyClipLink"
        Me.CopyClipLink.Size = New System.Drawing.Size(92, 14)
        Me.CopyClipLink.TabIndex = 93
        Me.CopyClipLink.TabStop = True
        Me.CopyClipLink.Text = "Copy to Clipboard"
        Me.CopyClipLink.Visible = False
        '
        'btnShowPassImages
        '
        Me.btnShowPassImages.ImageStream = CType(resources.GetObject("btnShowPassImages.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.btnShowPassImages.TransparentColor = System.Drawing.Color.Transparent
        Me.btnShowPassImages.Images.SetKeyName(0, "ShowPass_Off.png")
        Me.btnShowPassImages.Images.SetKeyName(1, "HidePass_Off.png")
        '
        'ComputerPolicyException52
        '
        Me.ComputerPolicyException52.AutoSize = True
        Me.ComputerPolicyException52.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException52.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException52.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException52.ExceptionDBTableName = "twcDoNotEnableUsbWall"
        Me.ComputerPolicyException52.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException52.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException52.Location = New System.Drawing.Point(56, 763)
        Me.ComputerPolicyException52.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException52.Name = "ComputerPolicyException52"
        Me.ComputerPolicyException52.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException52.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException52.PolicyTWID = "53"
        Me.ComputerPolicyException52.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException52.TabIndex = 91
        Me.ComputerPolicyException52.textboxpolicyName = "Enable USB Wall"
        '
        'ComputerPolicyException55
        '
        Me.ComputerPolicyException55.AutoSize = True
        Me.ComputerPolicyException55.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException55.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException55.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException55.ExceptionDBTableName = "twcDoNotEnableTWAPS"
        Me.ComputerPolicyException55.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException55.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException55.Location = New System.Drawing.Point(56, 88)
        Me.ComputerPolicyException55.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException55.Name = "ComputerPolicyException55"
        Me.ComputerPolicyException55.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException55.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException55.PolicyTWID = "56"
        Me.ComputerPolicyException55.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException55.TabIndex = 90
        Me.ComputerPolicyException55.textboxpolicyName = "Third Wall Admin Password System"
        '
        'ComputerPolicyException51
        '
        Me.ComputerPolicyException51.AutoSize = True
        Me.ComputerPolicyException51.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException51.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException51.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException51.ExceptionDBTableName = "twnDoNotRegistryBackup"
        Me.ComputerPolicyException51.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException51.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException51.Location = New System.Drawing.Point(56, 925)
        Me.ComputerPolicyException51.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException51.Name = "ComputerPolicyException51"
        Me.ComputerPolicyException51.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException51.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException51.PolicyTWID = "58"
        Me.ComputerPolicyException51.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException51.TabIndex = 88
        Me.ComputerPolicyException51.textboxpolicyName = "Enable Windows Registry Backup"
        '
        'ComputerPolicyException50
        '
        Me.ComputerPolicyException50.AutoSize = True
        Me.ComputerPolicyException50.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException50.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException50.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException50.ExceptionDBTableName = "twnDoNotClearPagefile"
        Me.ComputerPolicyException50.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException50.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException50.Location = New System.Drawing.Point(56, 898)
        Me.ComputerPolicyException50.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException50.Name = "ComputerPolicyException50"
        Me.ComputerPolicyException50.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException50.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException50.PolicyTWID = "57"
        Me.ComputerPolicyException50.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException50.TabIndex = 87
        Me.ComputerPolicyException50.textboxpolicyName = "Clear Pagefile on Reboot"
        '
        'ComputerPolicyException53
        '
        Me.ComputerPolicyException53.AutoSize = True
        Me.ComputerPolicyException53.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException53.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException53.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException53.ExceptionDBTableName = "twcDoNotDisableRdp"
        Me.ComputerPolicyException53.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException53.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException53.Location = New System.Drawing.Point(56, 628)
        Me.ComputerPolicyException53.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException53.Name = "ComputerPolicyException53"
        Me.ComputerPolicyException53.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException53.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException53.PolicyTWID = "54"
        Me.ComputerPolicyException53.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException53.TabIndex = 77
        Me.ComputerPolicyException53.textboxpolicyName = "Disable Terminal Server Services"
        '
        'ComputerPolicyException54
        '
        Me.ComputerPolicyException54.AutoSize = True
        Me.ComputerPolicyException54.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException54.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException54.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException54.ExceptionDBTableName = "twcDoNotEnableUsbWatch"
        Me.ComputerPolicyException54.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException54.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException54.Location = New System.Drawing.Point(56, 736)
        Me.ComputerPolicyException54.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException54.Name = "ComputerPolicyException54"
        Me.ComputerPolicyException54.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException54.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException54.PolicyTWID = "55"
        Me.ComputerPolicyException54.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException54.TabIndex = 76
        Me.ComputerPolicyException54.textboxpolicyName = "Enable USB Watch"
        '
        'ComputerPolicyException49
        '
        Me.ComputerPolicyException49.AutoSize = True
        Me.ComputerPolicyException49.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException49.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException49.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException49.ExceptionDBTableName = "twtDoNotEnableLogonReports"
        Me.ComputerPolicyException49.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException49.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException49.Location = New System.Drawing.Point(698, 574)
        Me.ComputerPolicyException49.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException49.Name = "ComputerPolicyException49"
        Me.ComputerPolicyException49.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException49.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException49.PolicyTWID = "50"
        Me.ComputerPolicyException49.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException49.TabIndex = 64
        Me.ComputerPolicyException49.textboxpolicyName = "Enable Logon Reporting"
        '
        'ComputerPolicyException48
        '
        Me.ComputerPolicyException48.AutoSize = True
        Me.ComputerPolicyException48.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException48.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException48.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException48.ExceptionDBTableName = "twtDoNotAlertUnencrypted"
        Me.ComputerPolicyException48.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException48.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException48.Location = New System.Drawing.Point(698, 709)
        Me.ComputerPolicyException48.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException48.Name = "ComputerPolicyException48"
        Me.ComputerPolicyException48.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException48.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException48.PolicyTWID = "49"
        Me.ComputerPolicyException48.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException48.TabIndex = 55
        Me.ComputerPolicyException48.textboxpolicyName = "Alert on Unencrypted Disk"
        '
        'ComputerPolicyException47
        '
        Me.ComputerPolicyException47.AutoSize = True
        Me.ComputerPolicyException47.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException47.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException47.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException47.ExceptionDBTableName = "twtDoNotRansomwareMonitor"
        Me.ComputerPolicyException47.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException47.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException47.Location = New System.Drawing.Point(698, 682)
        Me.ComputerPolicyException47.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException47.Name = "ComputerPolicyException47"
        Me.ComputerPolicyException47.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException47.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException47.PolicyTWID = "48"
        Me.ComputerPolicyException47.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException47.TabIndex = 54
        Me.ComputerPolicyException47.textboxpolicyName = "Monitor for Ransomware Attacks"
        '
        'ComputerPolicyException46
        '
        Me.ComputerPolicyException46.AutoSize = True
        Me.ComputerPolicyException46.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException46.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException46.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException46.ExceptionDBTableName = "twtDoNotAlertExcessiveLogon"
        Me.ComputerPolicyException46.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException46.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException46.Location = New System.Drawing.Point(698, 655)
        Me.ComputerPolicyException46.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException46.Name = "ComputerPolicyException46"
        Me.ComputerPolicyException46.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException46.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException46.PolicyTWID = "47"
        Me.ComputerPolicyException46.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException46.TabIndex = 53
        Me.ComputerPolicyException46.textboxpolicyName = "Alert On Excessive Logon Failure Events"
        '
        'ComputerPolicyException45
        '
        Me.ComputerPolicyException45.AutoSize = True
        Me.ComputerPolicyException45.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException45.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException45.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException45.ExceptionDBTableName = "twtDoNotMonitorEventLogClear"
        Me.ComputerPolicyException45.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException45.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException45.Location = New System.Drawing.Point(698, 628)
        Me.ComputerPolicyException45.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException45.Name = "ComputerPolicyException45"
        Me.ComputerPolicyException45.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException45.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException45.PolicyTWID = "46"
        Me.ComputerPolicyException45.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException45.TabIndex = 52
        Me.ComputerPolicyException45.textboxpolicyName = "Monitor Event Log Clearing"
        '
        'ComputerPolicyException44
        '
        Me.ComputerPolicyException44.AutoSize = True
        Me.ComputerPolicyException44.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException44.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException44.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException44.ExceptionDBTableName = "twtDoNotEnhanceLogging"
        Me.ComputerPolicyException44.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException44.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException44.Location = New System.Drawing.Point(698, 601)
        Me.ComputerPolicyException44.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException44.Name = "ComputerPolicyException44"
        Me.ComputerPolicyException44.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException44.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException44.PolicyTWID = "45"
        Me.ComputerPolicyException44.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException44.TabIndex = 51
        Me.ComputerPolicyException44.textboxpolicyName = "Enhance Security Event Logging"
        '
        'ComputerPolicyException43
        '
        Me.ComputerPolicyException43.AutoSize = True
        Me.ComputerPolicyException43.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException43.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException43.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException43.ExceptionDBTableName = "twtDoNotLogonEvents"
        Me.ComputerPolicyException43.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException43.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException43.Location = New System.Drawing.Point(698, 547)
        Me.ComputerPolicyException43.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException43.Name = "ComputerPolicyException43"
        Me.ComputerPolicyException43.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException43.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException43.PolicyTWID = "44"
        Me.ComputerPolicyException43.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException43.TabIndex = 50
        Me.ComputerPolicyException43.textboxpolicyName = "Log All Logon and Logoff Events"
        '
        'ComputerPolicyException42
        '
        Me.ComputerPolicyException42.AutoSize = True
        Me.ComputerPolicyException42.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException42.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException42.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException42.ExceptionDBTableName = "twtDoNotDisableSMBv1"
        Me.ComputerPolicyException42.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException42.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException42.Location = New System.Drawing.Point(698, 493)
        Me.ComputerPolicyException42.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException42.Name = "ComputerPolicyException42"
        Me.ComputerPolicyException42.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException42.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException42.PolicyTWID = "43"
        Me.ComputerPolicyException42.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException42.TabIndex = 49
        Me.ComputerPolicyException42.textboxpolicyName = "Disable SMB v1"
        '
        'ComputerPolicyException41
        '
        Me.ComputerPolicyException41.AutoSize = True
        Me.ComputerPolicyException41.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException41.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException41.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException41.ExceptionDBTableName = "twtDoNotDisableIGMP"
        Me.ComputerPolicyException41.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException41.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException41.Location = New System.Drawing.Point(698, 466)
        Me.ComputerPolicyException41.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException41.Name = "ComputerPolicyException41"
        Me.ComputerPolicyException41.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException41.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException41.PolicyTWID = "42"
        Me.ComputerPolicyException41.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException41.TabIndex = 47
        Me.ComputerPolicyException41.textboxpolicyName = "Disable IGMP"
        '
        'ComputerPolicyException40
        '
        Me.ComputerPolicyException40.AutoSize = True
        Me.ComputerPolicyException40.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException40.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException40.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException40.ExceptionDBTableName = "twtDoNotDisableIPv6"
        Me.ComputerPolicyException40.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException40.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException40.Location = New System.Drawing.Point(698, 439)
        Me.ComputerPolicyException40.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException40.Name = "ComputerPolicyException40"
        Me.ComputerPolicyException40.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException40.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException40.PolicyTWID = "41"
        Me.ComputerPolicyException40.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException40.TabIndex = 46
        Me.ComputerPolicyException40.textboxpolicyName = "Disable IPv6"
        '
        'ComputerPolicyException39
        '
        Me.ComputerPolicyException39.AutoSize = True
        Me.ComputerPolicyException39.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException39.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException39.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException39.ExceptionDBTableName = "twtDoNotDisableNetBios"
        Me.ComputerPolicyException39.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException39.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException39.Location = New System.Drawing.Point(698, 412)
        Me.ComputerPolicyException39.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException39.Name = "ComputerPolicyException39"
        Me.ComputerPolicyException39.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException39.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException39.PolicyTWID = "40"
        Me.ComputerPolicyException39.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException39.TabIndex = 45
        Me.ComputerPolicyException39.textboxpolicyName = "Disable NetBios"
        '
        'ComputerPolicyException38
        '
        Me.ComputerPolicyException38.AutoSize = True
        Me.ComputerPolicyException38.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException38.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException38.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException38.ExceptionDBTableName = "twtDoNotDisableNTLMv1"
        Me.ComputerPolicyException38.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException38.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException38.Location = New System.Drawing.Point(698, 385)
        Me.ComputerPolicyException38.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException38.Name = "ComputerPolicyException38"
        Me.ComputerPolicyException38.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException38.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException38.PolicyTWID = "39"
        Me.ComputerPolicyException38.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException38.TabIndex = 44
        Me.ComputerPolicyException38.textboxpolicyName = "Disable LM NTLM v1"
        '
        'ComputerPolicyException37
        '
        Me.ComputerPolicyException37.AutoSize = True
        Me.ComputerPolicyException37.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException37.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException37.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException37.ExceptionDBTableName = "twtDoNotAuditNTLM"
        Me.ComputerPolicyException37.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException37.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException37.Location = New System.Drawing.Point(698, 358)
        Me.ComputerPolicyException37.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException37.Name = "ComputerPolicyException37"
        Me.ComputerPolicyException37.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException37.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException37.PolicyTWID = "38"
        Me.ComputerPolicyException37.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException37.TabIndex = 43
        Me.ComputerPolicyException37.textboxpolicyName = "Audit All NTLM Traffic"
        '
        'ComputerPolicyException36
        '
        Me.ComputerPolicyException36.AutoSize = True
        Me.ComputerPolicyException36.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException36.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException36.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException36.ExceptionDBTableName = "twtDoNotDisableLmHash"
        Me.ComputerPolicyException36.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException36.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException36.Location = New System.Drawing.Point(698, 331)
        Me.ComputerPolicyException36.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException36.Name = "ComputerPolicyException36"
        Me.ComputerPolicyException36.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException36.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException36.PolicyTWID = "37"
        Me.ComputerPolicyException36.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException36.TabIndex = 42
        Me.ComputerPolicyException36.textboxpolicyName = "Disable Local LM Hash Storage"
        '
        'ComputerPolicyException35
        '
        Me.ComputerPolicyException35.AutoSize = True
        Me.ComputerPolicyException35.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException35.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException35.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException35.ExceptionDBTableName = "twtDoNotEnableSvrFirewall"
        Me.ComputerPolicyException35.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException35.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException35.ImeMode = System.Windows.Forms.ImeMode.Katakana
        Me.ComputerPolicyException35.Location = New System.Drawing.Point(698, 304)
        Me.ComputerPolicyException35.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException35.Name = "ComputerPolicyException35"
        Me.ComputerPolicyException35.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException35.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException35.PolicyTWID = "36"
        Me.ComputerPolicyException35.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException35.TabIndex = 41
        Me.ComputerPolicyException35.textboxpolicyName = "Enable Windows Firewall - Server "
        '
        'ComputerPolicyException34
        '
        Me.ComputerPolicyException34.AutoSize = True
        Me.ComputerPolicyException34.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException34.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException34.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException34.ExceptionDBTableName = "twtDoNotEnableWksFirewall"
        Me.ComputerPolicyException34.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException34.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException34.Location = New System.Drawing.Point(698, 277)
        Me.ComputerPolicyException34.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException34.Name = "ComputerPolicyException34"
        Me.ComputerPolicyException34.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException34.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException34.PolicyTWID = "35"
        Me.ComputerPolicyException34.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException34.TabIndex = 40
        Me.ComputerPolicyException34.textboxpolicyName = "Enable Windows Firewall - Workstation"
        '
        'ComputerPolicyException33
        '
        Me.ComputerPolicyException33.AutoSize = True
        Me.ComputerPolicyException33.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException33.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException33.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException33.ExceptionDBTableName = "twtDoNotDisableOleInDocs"
        Me.ComputerPolicyException33.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException33.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException33.Location = New System.Drawing.Point(698, 223)
        Me.ComputerPolicyException33.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException33.Name = "ComputerPolicyException33"
        Me.ComputerPolicyException33.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException33.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException33.PolicyTWID = "34"
        Me.ComputerPolicyException33.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException33.TabIndex = 38
        Me.ComputerPolicyException33.textboxpolicyName = "Disable OLE in Office Documents"
        '
        'ComputerPolicyException32
        '
        Me.ComputerPolicyException32.AutoSize = True
        Me.ComputerPolicyException32.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException32.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException32.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException32.ExceptionDBTableName = "twtDoNotDisableOfficeMacro"
        Me.ComputerPolicyException32.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException32.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException32.Location = New System.Drawing.Point(698, 196)
        Me.ComputerPolicyException32.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException32.Name = "ComputerPolicyException32"
        Me.ComputerPolicyException32.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException32.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException32.PolicyTWID = "33"
        Me.ComputerPolicyException32.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException32.TabIndex = 37
        Me.ComputerPolicyException32.textboxpolicyName = "Disable Office Macros from Internet"
        '
        'ComputerPolicyException31
        '
        Me.ComputerPolicyException31.AutoSize = True
        Me.ComputerPolicyException31.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException31.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException31.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException31.ExceptionDBTableName = "twtDoNotDisableAppStore"
        Me.ComputerPolicyException31.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException31.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException31.Location = New System.Drawing.Point(698, 169)
        Me.ComputerPolicyException31.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException31.Name = "ComputerPolicyException31"
        Me.ComputerPolicyException31.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException31.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException31.PolicyTWID = "32"
        Me.ComputerPolicyException31.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException31.TabIndex = 36
        Me.ComputerPolicyException31.textboxpolicyName = "Disable Apple App Store"
        '
        'ComputerPolicyException30
        '
        Me.ComputerPolicyException30.AutoSize = True
        Me.ComputerPolicyException30.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException30.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException30.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException30.ExceptionDBTableName = "twtDoNotDisableGPlay"
        Me.ComputerPolicyException30.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException30.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException30.Location = New System.Drawing.Point(698, 142)
        Me.ComputerPolicyException30.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException30.Name = "ComputerPolicyException30"
        Me.ComputerPolicyException30.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException30.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException30.PolicyTWID = "31"
        Me.ComputerPolicyException30.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException30.TabIndex = 35
        Me.ComputerPolicyException30.textboxpolicyName = "Disable Google Play"
        '
        'ComputerPolicyException29
        '
        Me.ComputerPolicyException29.AutoSize = True
        Me.ComputerPolicyException29.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException29.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException29.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException29.ExceptionDBTableName = "twtDoNotDisableWinStore"
        Me.ComputerPolicyException29.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException29.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException29.Location = New System.Drawing.Point(698, 115)
        Me.ComputerPolicyException29.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException29.Name = "ComputerPolicyException29"
        Me.ComputerPolicyException29.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException29.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException29.PolicyTWID = "30"
        Me.ComputerPolicyException29.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException29.TabIndex = 34
        Me.ComputerPolicyException29.textboxpolicyName = "Disable Windows Store"
        '
        'ComputerPolicyException28
        '
        Me.ComputerPolicyException28.AutoSize = True
        Me.ComputerPolicyException28.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException28.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException28.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException28.ExceptionDBTableName = "twtDoNotBlockSocial"
        Me.ComputerPolicyException28.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException28.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException28.Location = New System.Drawing.Point(698, 88)
        Me.ComputerPolicyException28.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException28.Name = "ComputerPolicyException28"
        Me.ComputerPolicyException28.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException28.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException28.PolicyTWID = "29"
        Me.ComputerPolicyException28.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException28.TabIndex = 33
        Me.ComputerPolicyException28.textboxpolicyName = "Prevent Social Media Access"
        '
        'ComputerPolicyException27
        '
        Me.ComputerPolicyException27.AutoSize = True
        Me.ComputerPolicyException27.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException27.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException27.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException27.ExceptionDBTableName = "twtDoNotBlockWebmail"
        Me.ComputerPolicyException27.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException27.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException27.Location = New System.Drawing.Point(698, 61)
        Me.ComputerPolicyException27.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException27.Name = "ComputerPolicyException27"
        Me.ComputerPolicyException27.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException27.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException27.PolicyTWID = "28"
        Me.ComputerPolicyException27.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException27.TabIndex = 32
        Me.ComputerPolicyException27.textboxpolicyName = "Prevent Public Webmail Access"
        '
        'ComputerPolicyException26
        '
        Me.ComputerPolicyException26.AutoSize = True
        Me.ComputerPolicyException26.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException26.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException26.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException26.ExceptionDBTableName = "twtDoNotUninstallBlacklist"
        Me.ComputerPolicyException26.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException26.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException26.Location = New System.Drawing.Point(698, 34)
        Me.ComputerPolicyException26.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException26.Name = "ComputerPolicyException26"
        Me.ComputerPolicyException26.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException26.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException26.PolicyTWID = "26"
        Me.ComputerPolicyException26.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException26.TabIndex = 31
        Me.ComputerPolicyException26.textboxpolicyName = "Uninstall Blacklisted Applications"
        '
        'ComputerPolicyException25
        '
        Me.ComputerPolicyException25.AutoSize = True
        Me.ComputerPolicyException25.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException25.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException25.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException25.ExceptionDBTableName = "twnDoNotScheduleSecureDelete"
        Me.ComputerPolicyException25.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException25.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException25.Location = New System.Drawing.Point(56, 871)
        Me.ComputerPolicyException25.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException25.Name = "ComputerPolicyException25"
        Me.ComputerPolicyException25.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException25.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException25.PolicyTWID = "24"
        Me.ComputerPolicyException25.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException25.TabIndex = 29
        Me.ComputerPolicyException25.textboxpolicyName = "Schedule Secure Free-Space Delete"
        '
        'ComputerPolicyException24
        '
        Me.ComputerPolicyException24.AutoSize = True
        Me.ComputerPolicyException24.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException24.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException24.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException24.ExceptionDBTableName = "twnDoNotDisableCloudStorage"
        Me.ComputerPolicyException24.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException24.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException24.Location = New System.Drawing.Point(56, 844)
        Me.ComputerPolicyException24.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException24.Name = "ComputerPolicyException24"
        Me.ComputerPolicyException24.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException24.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException24.PolicyTWID = "23"
        Me.ComputerPolicyException24.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException24.TabIndex = 28
        Me.ComputerPolicyException24.textboxpolicyName = "Disable Common Cloud Storage"
        '
        'ComputerPolicyException23
        '
        Me.ComputerPolicyException23.AutoSize = True
        Me.ComputerPolicyException23.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException23.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException23.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException23.ExceptionDBTableName = "twcDoNotDisableUsbReadWrite"
        Me.ComputerPolicyException23.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException23.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException23.Location = New System.Drawing.Point(56, 817)
        Me.ComputerPolicyException23.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException23.Name = "ComputerPolicyException23"
        Me.ComputerPolicyException23.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException23.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException23.PolicyTWID = "22"
        Me.ComputerPolicyException23.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException23.TabIndex = 27
        Me.ComputerPolicyException23.textboxpolicyName = "Disable Read & Write to USB Devices"
        '
        'ComputerPolicyException22
        '
        Me.ComputerPolicyException22.AutoSize = True
        Me.ComputerPolicyException22.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException22.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException22.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException22.ExceptionDBTableName = "twcDoNotDisableUsbWrite"
        Me.ComputerPolicyException22.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException22.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException22.Location = New System.Drawing.Point(56, 790)
        Me.ComputerPolicyException22.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException22.Name = "ComputerPolicyException22"
        Me.ComputerPolicyException22.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException22.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException22.PolicyTWID = "21"
        Me.ComputerPolicyException22.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException22.TabIndex = 26
        Me.ComputerPolicyException22.textboxpolicyName = "Disable Write to USB Devices"
        '
        'ComputerPolicyException21
        '
        Me.ComputerPolicyException21.AutoSize = True
        Me.ComputerPolicyException21.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException21.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException21.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException21.ExceptionDBTableName = "twcDoNotDisableOpticalReadWrite"
        Me.ComputerPolicyException21.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException21.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException21.Location = New System.Drawing.Point(56, 709)
        Me.ComputerPolicyException21.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException21.Name = "ComputerPolicyException21"
        Me.ComputerPolicyException21.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException21.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException21.PolicyTWID = "20"
        Me.ComputerPolicyException21.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException21.TabIndex = 25
        Me.ComputerPolicyException21.textboxpolicyName = "Disable Read & Write to Optical Media"
        '
        'ComputerPolicyException20
        '
        Me.ComputerPolicyException20.AutoSize = True
        Me.ComputerPolicyException20.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException20.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException20.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException20.ExceptionDBTableName = "twcDoNotDisableOpticalWrite"
        Me.ComputerPolicyException20.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException20.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException20.Location = New System.Drawing.Point(56, 682)
        Me.ComputerPolicyException20.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException20.Name = "ComputerPolicyException20"
        Me.ComputerPolicyException20.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException20.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException20.PolicyTWID = "19"
        Me.ComputerPolicyException20.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException20.TabIndex = 24
        Me.ComputerPolicyException20.textboxpolicyName = "Disable Write to Optical Media"
        '
        'ComputerPolicyException19
        '
        Me.ComputerPolicyException19.AutoSize = True
        Me.ComputerPolicyException19.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException19.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException19.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException19.ExceptionDBTableName = "twcDoNotDisableAppDataExe"
        Me.ComputerPolicyException19.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException19.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException19.Location = New System.Drawing.Point(56, 601)
        Me.ComputerPolicyException19.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException19.Name = "ComputerPolicyException19"
        Me.ComputerPolicyException19.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException19.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException19.PolicyTWID = "18"
        Me.ComputerPolicyException19.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException19.TabIndex = 22
        Me.ComputerPolicyException19.textboxpolicyName = "Disable Exe Running from %AppData%"
        '
        'ComputerPolicyException18
        '
        Me.ComputerPolicyException18.AutoSize = True
        Me.ComputerPolicyException18.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException18.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException18.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException18.ExceptionDBTableName = "twcDoNotDisableAutoPlay"
        Me.ComputerPolicyException18.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException18.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException18.Location = New System.Drawing.Point(56, 574)
        Me.ComputerPolicyException18.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException18.Name = "ComputerPolicyException18"
        Me.ComputerPolicyException18.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException18.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException18.PolicyTWID = "17"
        Me.ComputerPolicyException18.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException18.TabIndex = 21
        Me.ComputerPolicyException18.textboxpolicyName = "Disable AutoRun (AutoPlay)"
        '
        'ComputerPolicyException17
        '
        Me.ComputerPolicyException17.AutoSize = True
        Me.ComputerPolicyException17.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException17.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException17.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException17.ExceptionDBTableName = "twcDoNotDisableUPnP"
        Me.ComputerPolicyException17.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException17.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException17.Location = New System.Drawing.Point(56, 547)
        Me.ComputerPolicyException17.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException17.Name = "ComputerPolicyException17"
        Me.ComputerPolicyException17.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException17.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException17.PolicyTWID = "16"
        Me.ComputerPolicyException17.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException17.TabIndex = 20
        Me.ComputerPolicyException17.textboxpolicyName = "Disable UPnP"
        '
        'ComputerPolicyException16
        '
        Me.ComputerPolicyException16.AutoSize = True
        Me.ComputerPolicyException16.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException16.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException16.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException16.ExceptionDBTableName = "twcDoNotEnableSmartScreen"
        Me.ComputerPolicyException16.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException16.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException16.Location = New System.Drawing.Point(56, 520)
        Me.ComputerPolicyException16.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException16.Name = "ComputerPolicyException16"
        Me.ComputerPolicyException16.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException16.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException16.PolicyTWID = "15"
        Me.ComputerPolicyException16.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException16.TabIndex = 19
        Me.ComputerPolicyException16.textboxpolicyName = "Enable SmartScreen"
        '
        'ComputerPolicyException15
        '
        Me.ComputerPolicyException15.AutoSize = True
        Me.ComputerPolicyException15.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException15.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException15.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException15.ExceptionDBTableName = "twcDoNotSetLogonMsg"
        Me.ComputerPolicyException15.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException15.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException15.Location = New System.Drawing.Point(56, 493)
        Me.ComputerPolicyException15.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException15.Name = "ComputerPolicyException15"
        Me.ComputerPolicyException15.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException15.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException15.PolicyTWID = "13"
        Me.ComputerPolicyException15.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException15.TabIndex = 18
        Me.ComputerPolicyException15.textboxpolicyName = "Enable Logon Message"
        '
        'ComputerPolicyException14
        '
        Me.ComputerPolicyException14.AutoSize = True
        Me.ComputerPolicyException14.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException14.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException14.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException14.ExceptionDBTableName = "twcDoNotDisableKeylogger"
        Me.ComputerPolicyException14.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException14.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException14.Location = New System.Drawing.Point(56, 466)
        Me.ComputerPolicyException14.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException14.Name = "ComputerPolicyException14"
        Me.ComputerPolicyException14.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException14.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException14.PolicyTWID = "12"
        Me.ComputerPolicyException14.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException14.TabIndex = 17
        Me.ComputerPolicyException14.textboxpolicyName = "Disable Windows 10 Keylogger"
        '
        'ComputerPolicyException13
        '
        Me.ComputerPolicyException13.AutoSize = True
        Me.ComputerPolicyException13.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException13.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException13.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException13.ExceptionDBTableName = "twcDoNotDisableMSI"
        Me.ComputerPolicyException13.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException13.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException13.Location = New System.Drawing.Point(56, 412)
        Me.ComputerPolicyException13.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException13.Name = "ComputerPolicyException13"
        Me.ComputerPolicyException13.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException13.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException13.PolicyTWID = "11"
        Me.ComputerPolicyException13.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException13.TabIndex = 15
        Me.ComputerPolicyException13.textboxpolicyName = "Disable Windows Installer"
        '
        'ComputerPolicyException12
        '
        Me.ComputerPolicyException12.AutoSize = True
        Me.ComputerPolicyException12.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException12.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException12.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException12.ExceptionDBTableName = "twcDoNotDisableSetupAndInstall"
        Me.ComputerPolicyException12.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException12.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException12.Location = New System.Drawing.Point(56, 385)
        Me.ComputerPolicyException12.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException12.Name = "ComputerPolicyException12"
        Me.ComputerPolicyException12.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException12.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException12.PolicyTWID = "10"
        Me.ComputerPolicyException12.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException12.TabIndex = 14
        Me.ComputerPolicyException12.textboxpolicyName = "Disable 'setup.exe' and 'install.exe'"
        '
        'ComputerPolicyException11
        '
        Me.ComputerPolicyException11.AutoSize = True
        Me.ComputerPolicyException11.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException11.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException11.ExceptionDBTableName = "twcDoNotEnableUAC"
        Me.ComputerPolicyException11.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException11.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException11.Location = New System.Drawing.Point(56, 358)
        Me.ComputerPolicyException11.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException11.Name = "ComputerPolicyException11"
        Me.ComputerPolicyException11.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException11.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException11.PolicyTWID = "9"
        Me.ComputerPolicyException11.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException11.TabIndex = 13
        Me.ComputerPolicyException11.textboxpolicyName = "Enforce User Access Control Settings"
        '
        'ComputerPolicyException10
        '
        Me.ComputerPolicyException10.AutoSize = True
        Me.ComputerPolicyException10.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException10.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException10.ExceptionDBTableName = "twcDoNotRestrictAdminTools"
        Me.ComputerPolicyException10.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException10.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException10.Location = New System.Drawing.Point(56, 331)
        Me.ComputerPolicyException10.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException10.Name = "ComputerPolicyException10"
        Me.ComputerPolicyException10.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException10.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException10.PolicyTWID = "8"
        Me.ComputerPolicyException10.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException10.TabIndex = 12
        Me.ComputerPolicyException10.textboxpolicyName = "Restrict Local Administrator Tools"
        '
        'ComputerPolicyException9
        '
        Me.ComputerPolicyException9.AutoSize = True
        Me.ComputerPolicyException9.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException9.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException9.ExceptionDBTableName = "twcDoNotEnableScreenSaver"
        Me.ComputerPolicyException9.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException9.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException9.Location = New System.Drawing.Point(56, 304)
        Me.ComputerPolicyException9.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException9.Name = "ComputerPolicyException9"
        Me.ComputerPolicyException9.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException9.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException9.PolicyTWID = "7"
        Me.ComputerPolicyException9.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException9.TabIndex = 11
        Me.ComputerPolicyException9.textboxpolicyName = "Enforce Password Protected ScreenSaver"
        '
        'ComputerPolicyException8
        '
        Me.ComputerPolicyException8.AutoSize = True
        Me.ComputerPolicyException8.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException8.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException8.ExceptionDBTableName = "twtDoNotEnforceComplexPw"
        Me.ComputerPolicyException8.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException8.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException8.Location = New System.Drawing.Point(56, 277)
        Me.ComputerPolicyException8.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException8.Name = "ComputerPolicyException8"
        Me.ComputerPolicyException8.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException8.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException8.PolicyTWID = "27"
        Me.ComputerPolicyException8.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException8.TabIndex = 10
        Me.ComputerPolicyException8.textboxpolicyName = "Enforce Password Complexity"
        '
        'ComputerPolicyException7
        '
        Me.ComputerPolicyException7.AutoSize = True
        Me.ComputerPolicyException7.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException7.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException7.ExceptionDBTableName = "twcDoNotEnableMaximumPasswordAge"
        Me.ComputerPolicyException7.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException7.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException7.Location = New System.Drawing.Point(56, 250)
        Me.ComputerPolicyException7.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException7.Name = "ComputerPolicyException7"
        Me.ComputerPolicyException7.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException7.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException7.PolicyTWID = "6"
        Me.ComputerPolicyException7.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException7.TabIndex = 9
        Me.ComputerPolicyException7.textboxpolicyName = "Set Maximum Local Password Age"
        '
        'ComputerPolicyException6
        '
        Me.ComputerPolicyException6.AutoSize = True
        Me.ComputerPolicyException6.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException6.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException6.ExceptionDBTableName = "twcDoNotEnableMinimumPasswordLength"
        Me.ComputerPolicyException6.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException6.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException6.Location = New System.Drawing.Point(56, 223)
        Me.ComputerPolicyException6.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException6.Name = "ComputerPolicyException6"
        Me.ComputerPolicyException6.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException6.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException6.PolicyTWID = "5"
        Me.ComputerPolicyException6.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException6.TabIndex = 8
        Me.ComputerPolicyException6.textboxpolicyName = "Set Minimum Local Password Length"
        '
        'ComputerPolicyException5
        '
        Me.ComputerPolicyException5.AutoSize = True
        Me.ComputerPolicyException5.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException5.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException5.ExceptionDBTableName = "twtDoNotBlockMsAccounts"
        Me.ComputerPolicyException5.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException5.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException5.Location = New System.Drawing.Point(56, 169)
        Me.ComputerPolicyException5.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException5.Name = "ComputerPolicyException5"
        Me.ComputerPolicyException5.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException5.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException5.PolicyTWID = "52"
        Me.ComputerPolicyException5.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException5.TabIndex = 6
        Me.ComputerPolicyException5.textboxpolicyName = "Disallow Microsoft Accounts"
        '
        'ComputerPolicyException4
        '
        Me.ComputerPolicyException4.AutoSize = True
        Me.ComputerPolicyException4.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException4.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException4.ExceptionDBTableName = "twcDoNotDisableLocalAdministratorAccount"
        Me.ComputerPolicyException4.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException4.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException4.Location = New System.Drawing.Point(56, 115)
        Me.ComputerPolicyException4.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException4.Name = "ComputerPolicyException4"
        Me.ComputerPolicyException4.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException4.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException4.PolicyTWID = "4"
        Me.ComputerPolicyException4.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException4.TabIndex = 5
        Me.ComputerPolicyException4.textboxpolicyName = "Disable Local Administrator Account"
        '
        'ComputerPolicyException3
        '
        Me.ComputerPolicyException3.AutoSize = True
        Me.ComputerPolicyException3.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException3.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException3.ExceptionDBTableName = "twtDoNotDisableGuestAcct"
        Me.ComputerPolicyException3.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException3.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException3.Location = New System.Drawing.Point(56, 142)
        Me.ComputerPolicyException3.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException3.Name = "ComputerPolicyException3"
        Me.ComputerPolicyException3.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException3.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException3.PolicyTWID = "51"
        Me.ComputerPolicyException3.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException3.TabIndex = 4
        Me.ComputerPolicyException3.textboxpolicyName = "Disable Guest Account"
        '
        'ComputerPolicyException2
        '
        Me.ComputerPolicyException2.AutoSize = True
        Me.ComputerPolicyException2.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException2.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException2.ExceptionDBTableName = "twcDoNotApplyNewLocalAdministratorName"
        Me.ComputerPolicyException2.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException2.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException2.Location = New System.Drawing.Point(56, 61)
        Me.ComputerPolicyException2.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException2.Name = "ComputerPolicyException2"
        Me.ComputerPolicyException2.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException2.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException2.PolicyTWID = "3"
        Me.ComputerPolicyException2.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException2.TabIndex = 3
        Me.ComputerPolicyException2.textboxpolicyName = "Set Local Administrator Password"
        '
        'ComputerPolicyException1
        '
        Me.ComputerPolicyException1.AutoSize = True
        Me.ComputerPolicyException1.BackColor = System.Drawing.Color.White
        Me.ComputerPolicyException1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ComputerPolicyException1.ExceptionDateOnDB = Nothing
        Me.ComputerPolicyException1.ExceptionDBTableName = "twcDoNotRenameLocalAdministratorAccount"
        Me.ComputerPolicyException1.ExceptionStateOnDB = "0"
        Me.ComputerPolicyException1.ForeColor = System.Drawing.Color.Transparent
        Me.ComputerPolicyException1.Location = New System.Drawing.Point(56, 34)
        Me.ComputerPolicyException1.Margin = New System.Windows.Forms.Padding(0)
        Me.ComputerPolicyException1.Name = "ComputerPolicyException1"
        Me.ComputerPolicyException1.PolicyDateOnDb = Nothing
        Me.ComputerPolicyException1.PolicyGroupGuid = Nothing
        Me.ComputerPolicyException1.PolicyTWID = "2"
        Me.ComputerPolicyException1.Size = New System.Drawing.Size(628, 27)
        Me.ComputerPolicyException1.TabIndex = 2
        Me.ComputerPolicyException1.textboxpolicyName = "Rename Local Administrator Account"
        '
        'ucComputerScreen
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.CopyClipLink)
        Me.Controls.Add(Me.btnResetPass)
        Me.Controls.Add(Me.ComputerPolicyException52)
        Me.Controls.Add(Me.ComputerPolicyException55)
        Me.Controls.Add(Me.ComputerPolicyException51)
        Me.Controls.Add(Me.ComputerPolicyException50)
        Me.Controls.Add(Me.TwapsDisplay)
        Me.Controls.Add(Me.btnGetTwaps)
        Me.Controls.Add(Me.Panel14)
        Me.Controls.Add(Me.btnGetLogs)
        Me.Controls.Add(Me.btnAppDataScan)
        Me.Controls.Add(Me.PbUpgrade)
        Me.Controls.Add(Me.Panel13)
        Me.Controls.Add(Me.btnReverseExcept)
        Me.Controls.Add(Me.btnExceptAll)
        Me.Controls.Add(Me.ComputerPolicyException53)
        Me.Controls.Add(Me.ComputerPolicyException54)
        Me.Controls.Add(Me.Panel12)
        Me.Controls.Add(Me.Panel11)
        Me.Controls.Add(Me.Panel10)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.btnAnnihilate)
        Me.Controls.Add(Me.btnScreensaver)
        Me.Controls.Add(Me.btnLockout)
        Me.Controls.Add(Me.ComputerPolicyException49)
        Me.Controls.Add(Me.btnIsolate)
        Me.Controls.Add(Me.ComputerPolicyException48)
        Me.Controls.Add(Me.ComputerPolicyException47)
        Me.Controls.Add(Me.ComputerPolicyException46)
        Me.Controls.Add(Me.ComputerPolicyException45)
        Me.Controls.Add(Me.ComputerPolicyException44)
        Me.Controls.Add(Me.ComputerPolicyException43)
        Me.Controls.Add(Me.ComputerPolicyException42)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.ComputerPolicyException41)
        Me.Controls.Add(Me.ComputerPolicyException40)
        Me.Controls.Add(Me.ComputerPolicyException39)
        Me.Controls.Add(Me.ComputerPolicyException38)
        Me.Controls.Add(Me.ComputerPolicyException37)
        Me.Controls.Add(Me.ComputerPolicyException36)
        Me.Controls.Add(Me.ComputerPolicyException35)
        Me.Controls.Add(Me.ComputerPolicyException34)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.ComputerPolicyException33)
        Me.Controls.Add(Me.ComputerPolicyException32)
        Me.Controls.Add(Me.ComputerPolicyException31)
        Me.Controls.Add(Me.ComputerPolicyException30)
        Me.Controls.Add(Me.ComputerPolicyException29)
        Me.Controls.Add(Me.ComputerPolicyException28)
        Me.Controls.Add(Me.ComputerPolicyException27)
        Me.Controls.Add(Me.ComputerPolicyException26)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.ComputerPolicyException25)
        Me.Controls.Add(Me.ComputerPolicyException24)
        Me.Controls.Add(Me.ComputerPolicyException23)
        Me.Controls.Add(Me.ComputerPolicyException22)
        Me.Controls.Add(Me.ComputerPolicyException21)
        Me.Controls.Add(Me.ComputerPolicyException20)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.ComputerPolicyException19)
        Me.Controls.Add(Me.ComputerPolicyException18)
        Me.Controls.Add(Me.ComputerPolicyException17)
        Me.Controls.Add(Me.ComputerPolicyException16)
        Me.Controls.Add(Me.ComputerPolicyException15)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.ComputerPolicyException13)
        Me.Controls.Add(Me.ComputerPolicyException12)
        Me.Controls.Add(Me.ComputerPolicyException11)
        Me.Controls.Add(Me.ComputerPolicyException10)
        Me.Controls.Add(Me.ComputerPolicyException9)
        Me.Controls.Add(Me.ComputerPolicyException8)
        Me.Controls.Add(Me.ComputerPolicyException7)
        Me.Controls.Add(Me.ComputerPolicyException6)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.ComputerPolicyException5)
        Me.Controls.Add(Me.ComputerPolicyException4)
        Me.Controls.Add(Me.ComputerPolicyException3)
        Me.Controls.Add(Me.ComputerPolicyException2)
        Me.Controls.Add(Me.ComputerPolicyException1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ComputerPolicyException14)
        Me.Name = "ucComputerScreen"
        Me.Size = New System.Drawing.Size(1331, 1202)
        Me.Panel1.ResumeLayout(false)
        Me.Panel1.PerformLayout
        Me.Panel2.ResumeLayout(false)
        Me.Panel2.PerformLayout
        Me.Panel3.ResumeLayout(false)
        Me.Panel3.PerformLayout
        Me.Panel4.ResumeLayout(false)
        Me.Panel4.PerformLayout
        Me.Panel5.ResumeLayout(false)
        Me.Panel5.PerformLayout
        Me.Panel6.ResumeLayout(false)
        Me.Panel6.PerformLayout
        Me.Panel7.ResumeLayout(false)
        Me.Panel7.PerformLayout
        Me.Panel9.ResumeLayout(false)
        Me.Panel9.PerformLayout
        Me.Panel8.ResumeLayout(false)
        Me.Panel8.PerformLayout
        Me.Panel10.ResumeLayout(false)
        Me.Panel10.PerformLayout
        Me.Panel11.ResumeLayout(false)
        Me.Panel11.PerformLayout
        Me.Panel12.ResumeLayout(false)
        Me.Panel12.PerformLayout
        Me.Panel13.ResumeLayout(false)
        Me.Panel13.PerformLayout
        CType(Me.PbUpgrade,System.ComponentModel.ISupportInitialize).EndInit
        Me.Panel14.ResumeLayout(false)
        Me.Panel14.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

End Class

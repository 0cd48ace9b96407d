Partial Class ucLocationScreen
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Button8 = New Button()
        Button7 = New Button()
        Button6 = New Button()
        Button5 = New Button()
        Button4 = New Button()
        Button3 = New Button()
        Button2 = New Button()
        Button1 = New Button()
        PanelApplicationSecurity = New Panel()
        PictureBox49 = New PictureBox()
        PictureBox50 = New PictureBox()
        PictureBox51 = New PictureBox()
        PictureBox52 = New PictureBox()
        PictureBox33 = New PictureBox()
        PictureBox34 = New PictureBox()
        PictureBox35 = New PictureBox()
        PictureBox36 = New PictureBox()
        PictureBox37 = New PictureBox()
        PictureBox38 = New PictureBox()
        PictureBox39 = New PictureBox()
        PictureBox40 = New PictureBox()
        PictureBox41 = New PictureBox()
        PictureBox42 = New PictureBox()
        PictureBox43 = New PictureBox()
        PictureBox44 = New PictureBox()
        PictureBox45 = New PictureBox()
        PictureBox46 = New PictureBox()
        PictureBox47 = New PictureBox()
        PictureBox32 = New PictureBox()
        PictureBox31 = New PictureBox()
        PictureBox30 = New PictureBox()
        PictureBox29 = New PictureBox()
        PictureBox28 = New PictureBox()
        PictureBox27 = New PictureBox()
        PictureBox26 = New PictureBox()
        PictureBox25 = New PictureBox()
        PictureBox24 = New PictureBox()
        PictureBox23 = New PictureBox()
        PictureBox22 = New PictureBox()
        PictureBox21 = New PictureBox()
        PictureBox20 = New PictureBox()
        PictureBox19 = New PictureBox()
        PictureBox18 = New PictureBox()
        CheckBox30s = New CheckBox()
        CheckBox30r = New CheckBox()
        CheckBox30q = New CheckBox()
        CheckBox30p = New CheckBox()
        CheckBox30o = New CheckBox()
        CheckBox30j = New CheckBox()
        CheckBox30e = New CheckBox()
        CheckBox30n = New CheckBox()
        CheckBox30i = New CheckBox()
        CheckBox30d = New CheckBox()
        CheckBox30m = New CheckBox()
        CheckBox30l = New CheckBox()
        CheckBox30k = New CheckBox()
        CheckBox30h = New CheckBox()
        CheckBox30g = New CheckBox()
        CheckBox30f = New CheckBox()
        CheckBox30c = New CheckBox()
        CheckBox30b = New CheckBox()
        CheckBox30a = New CheckBox()
        CheckBox29o = New CheckBox()
        CheckBox29j = New CheckBox()
        CheckBox29e = New CheckBox()
        CheckBox29n = New CheckBox()
        CheckBox29i = New CheckBox()
        CheckBox29d = New CheckBox()
        CheckBox29m = New CheckBox()
        CheckBox29l = New CheckBox()
        CheckBox29k = New CheckBox()
        CheckBox29h = New CheckBox()
        CheckBox29g = New CheckBox()
        CheckBox29f = New CheckBox()
        CheckBox29c = New CheckBox()
        CheckBox29b = New CheckBox()
        CheckBox29a = New CheckBox()
        PolicyControl50 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl49 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl19 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl18 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl17 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl30 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl29 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl27 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        DateTimePicker26 = New DateTimePicker()
        RadioButton26c = New RadioButton()
        RadioButton26b = New RadioButton()
        RadioButton26a = New RadioButton()
        PanelOSSecurity = New Panel()
        PolicyControl28 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl12 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        CheckBox46c = New CheckBox()
        CheckBox46b = New CheckBox()
        CheckBox46a = New CheckBox()
        GroupBox53 = New GroupBox()
        CheckBox53a = New CheckBox()
        CheckBox53b = New CheckBox()
        PolicyControl53 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        GroupBox14 = New GroupBox()
        RadioButton14a = New RadioButton()
        RadioButton14b = New RadioButton()
        PolicyControl46 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        Label3 = New Label()
        TextBox37b = New TextBox()
        Label2 = New Label()
        TextBox37a = New TextBox()
        PolicyControl37 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl16 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl15 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl14 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl13 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PanelDataSecurity = New Panel()
        PolicyControl54 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        CheckBox52a = New CheckBox()
        CheckBox26a = New CheckBox()
        PolicyControl52 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        Label1 = New Label()
        PictureBox17 = New PictureBox()
        PictureBox16 = New PictureBox()
        PictureBox15 = New PictureBox()
        PictureBox14 = New PictureBox()
        PictureBox13 = New PictureBox()
        PictureBox12 = New PictureBox()
        PictureBox11 = New PictureBox()
        PictureBox2 = New PictureBox()
        PictureBox1 = New PictureBox()
        CheckBox25i = New CheckBox()
        CheckBox25h = New CheckBox()
        CheckBox25g = New CheckBox()
        CheckBox25f = New CheckBox()
        CheckBox25e = New CheckBox()
        CheckBox25d = New CheckBox()
        CheckBox25c = New CheckBox()
        CheckBox25b = New CheckBox()
        CheckBox25a = New CheckBox()
        PolicyControl26 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl25 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl24 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl23 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl22 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl21 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PanelMonitoringAndLogging = New Panel()
        CheckBox40a = New CheckBox()
        CheckBox43b = New CheckBox()
        CheckBox42a = New CheckBox()
        CheckBox51a = New CheckBox()
        GroupBox45c = New GroupBox()
        CheckBox45f = New CheckBox()
        CheckBox45d = New CheckBox()
        CheckBox45e = New CheckBox()
        GroupBox45b = New GroupBox()
        TextBox45a = New TextBox()
        ComboBoxRansomwareDetectionAlertTemplates = New ComboBox()
        LinkLabel44a = New LinkLabel()
        CheckBox44d = New CheckBox()
        CheckBox43a = New CheckBox()
        PolicyControl51 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        GroupBox45 = New GroupBox()
        RadioButton45b = New RadioButton()
        CheckBox45c = New CheckBox()
        CheckBox45a = New CheckBox()
        CheckBox45b = New CheckBox()
        RadioButton45a = New RadioButton()
        Label44 = New Label()
        TrackBar44 = New TrackBar()
        GroupBox44a = New GroupBox()
        RadioButton44c = New RadioButton()
        RadioButton44b = New RadioButton()
        RadioButton44a = New RadioButton()
        GroupBox44b = New GroupBox()
        CheckBox44c = New CheckBox()
        RadioButton44e = New RadioButton()
        CheckBox44b = New CheckBox()
        CheckBox44a = New CheckBox()
        RadioButton44d = New RadioButton()
        PolicyControl45 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl44 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl43 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl42 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl41 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl40 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PanelProtocolSecurity = New Panel()
        CheckBox11 = New CheckBox()
        PolicyControl11 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        CheckBox31 = New CheckBox()
        PolicyControl39 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl38 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl36 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl35 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl34 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl33 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl32 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl31 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        LabelNeverNotify = New Label()
        LabelAlwaysNotify = New Label()
        btnSave = New Button()
        TextBox2 = New TextBox()
        TextBox1 = New TextBox()
        PanelLocalAdminAcctMgmt = New Panel()
        CheckBox55b = New CheckBox()
        CheckBox2b = New CheckBox()
        PolicyControl3 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        CheckBox55a = New CheckBox()
        Label55b = New Label()
        Label55a = New Label()
        TrackBar55b = New TrackBar()
        TrackBar55a = New TrackBar()
        PolicyControl55 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        CheckBox1b = New CheckBox()
        CheckBox2a = New CheckBox()
        CheckBox1a = New CheckBox()
        PolicyControl47 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl20 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl2 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl1 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        WebBrowser1 = New WebBrowser()
        PanelSecurityOverview = New Panel()
        AvOverride4 = New RadioButton()
        AvOverride3 = New RadioButton()
        AvOverride2 = New RadioButton()
        AvOverride1 = New RadioButton()
        AvOverride0 = New RadioButton()
        Label4 = New Label()
        TableLayoutPanel1 = New TableLayoutPanel()
        ComboBox1 = New ComboBox()
        btnClearProfile = New Button()
        btnApplyProfile = New Button()
        btnDeleteProfile = New Button()
        btnSaveProfile = New Button()
        PanelLocalUserAccount = New Panel()
        CheckBoxExceptAdminRlat = New CheckBox()
        TrackBar6 = New TrackBar()
        RadioButton10b = New RadioButton()
        RadioButton10a = New RadioButton()
        PictureBox10 = New PictureBox()
        PictureBox9 = New PictureBox()
        PictureBox8 = New PictureBox()
        PictureBox7 = New PictureBox()
        PictureBox6 = New PictureBox()
        PictureBox5 = New PictureBox()
        PictureBox4 = New PictureBox()
        PictureBox3 = New PictureBox()
        LabelUACHeader = New Label()
        LabelUACDetail = New Label()
        TrackBarUAC = New TrackBar()
        CheckBoxCtrlPanel = New CheckBox()
        CheckBoxTaskMgr = New CheckBox()
        CheckBoxRunAs = New CheckBox()
        CheckBoxMMC = New CheckBox()
        CheckBoxPS = New CheckBox()
        CheckBoxCMD = New CheckBox()
        CheckBoxWinRun = New CheckBox()
        CheckBoxRegEdit = New CheckBox()
        PolicyControl10 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl9 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl8 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl7 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl6 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl48 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        TrackBar5 = New TrackBar()
        TrackBar4 = New TrackBar()
        PolicyControl5 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        PolicyControl4 = New BriteRen.Policy.Toggle.Control.PolicyControl()
        OpenFileDialog31 = New OpenFileDialog()
        PicHelp = New PictureBox()
        picLicenseKey = New PictureBox()
        ttNME = New ToolTip(components)
        PicTWText = New PictureBox()
        btnUpdate = New Button()
        btnBuyNow = New Button()
        picLocationUndo = New PictureBox()
        PanelFreeProducts = New Panel()
        Button9 = New Button()
        Button10 = New Button()
        PanelExtraProducts = New Panel()
        PbUpgrade = New PictureBox()
        PanelApplicationSecurity.SuspendLayout()
        CType(PictureBox49, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox50, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox51, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox52, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox33, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox34, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox35, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox36, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox37, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox38, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox39, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox40, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox41, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox42, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox43, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox44, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox45, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox46, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox47, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox32, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox31, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox30, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox29, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox28, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox27, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox26, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox25, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox24, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox23, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox22, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox21, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox20, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox19, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox18, ComponentModel.ISupportInitialize).BeginInit()
        PanelOSSecurity.SuspendLayout()
        GroupBox53.SuspendLayout()
        GroupBox14.SuspendLayout()
        PanelDataSecurity.SuspendLayout()
        CType(PictureBox17, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox16, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox15, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox14, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox13, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox12, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox11, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox2, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox1, ComponentModel.ISupportInitialize).BeginInit()
        PanelMonitoringAndLogging.SuspendLayout()
        GroupBox45c.SuspendLayout()
        GroupBox45b.SuspendLayout()
        GroupBox45.SuspendLayout()
        CType(TrackBar44, ComponentModel.ISupportInitialize).BeginInit()
        GroupBox44a.SuspendLayout()
        GroupBox44b.SuspendLayout()
        PanelProtocolSecurity.SuspendLayout()
        PanelLocalAdminAcctMgmt.SuspendLayout()
        CType(TrackBar55b, ComponentModel.ISupportInitialize).BeginInit()
        CType(TrackBar55a, ComponentModel.ISupportInitialize).BeginInit()
        PanelSecurityOverview.SuspendLayout()
        TableLayoutPanel1.SuspendLayout()
        PanelLocalUserAccount.SuspendLayout()
        CType(TrackBar6, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox10, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox9, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox8, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox7, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox6, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox5, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox4, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox3, ComponentModel.ISupportInitialize).BeginInit()
        CType(TrackBarUAC, ComponentModel.ISupportInitialize).BeginInit()
        CType(TrackBar5, ComponentModel.ISupportInitialize).BeginInit()
        CType(TrackBar4, ComponentModel.ISupportInitialize).BeginInit()
        CType(PicHelp, ComponentModel.ISupportInitialize).BeginInit()
        CType(picLicenseKey, ComponentModel.ISupportInitialize).BeginInit()
        CType(PicTWText, ComponentModel.ISupportInitialize).BeginInit()
        CType(picLocationUndo, ComponentModel.ISupportInitialize).BeginInit()
        CType(PbUpgrade, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' Button8
        ' 
        Button8.BackColor = SystemColors.Control
        Button8.Cursor = Cursors.Hand
        Button8.FlatAppearance.BorderSize = 0
        Button8.FlatStyle = FlatStyle.Flat
        Button8.Font = New Font("Arial", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Button8.Location = New Point(3, 297)
        Button8.Name = "Button8"
        Button8.Size = New Size(320, 42)
        Button8.TabIndex = 15
        Button8.Tag = "Button8"
        Button8.Text = "Security Logging and Monitoring"
        Button8.TextAlign = ContentAlignment.MiddleLeft
        Button8.UseVisualStyleBackColor = False
        ' 
        ' Button7
        ' 
        Button7.BackColor = SystemColors.Control
        Button7.Cursor = Cursors.Hand
        Button7.FlatAppearance.BorderSize = 0
        Button7.FlatStyle = FlatStyle.Flat
        Button7.Font = New Font("Arial", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Button7.Location = New Point(3, 255)
        Button7.Name = "Button7"
        Button7.Size = New Size(320, 42)
        Button7.TabIndex = 14
        Button7.Tag = "Button7"
        Button7.Text = "Protocol Security"
        Button7.TextAlign = ContentAlignment.MiddleLeft
        Button7.UseVisualStyleBackColor = False
        ' 
        ' Button6
        ' 
        Button6.BackColor = SystemColors.Control
        Button6.Cursor = Cursors.Hand
        Button6.FlatAppearance.BorderSize = 0
        Button6.FlatStyle = FlatStyle.Flat
        Button6.Font = New Font("Arial", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Button6.Location = New Point(3, 213)
        Button6.Name = "Button6"
        Button6.Size = New Size(320, 42)
        Button6.TabIndex = 13
        Button6.Tag = "Button6"
        Button6.Text = "Application Security"
        Button6.TextAlign = ContentAlignment.MiddleLeft
        Button6.UseVisualStyleBackColor = False
        ' 
        ' Button5
        ' 
        Button5.BackColor = SystemColors.Control
        Button5.Cursor = Cursors.Hand
        Button5.FlatAppearance.BorderSize = 0
        Button5.FlatStyle = FlatStyle.Flat
        Button5.Font = New Font("Arial", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Button5.Location = New Point(3, 171)
        Button5.Name = "Button5"
        Button5.Size = New Size(320, 42)
        Button5.TabIndex = 12
        Button5.Tag = "Button5"
        Button5.Text = "Data I/O Security"
        Button5.TextAlign = ContentAlignment.MiddleLeft
        Button5.UseVisualStyleBackColor = False
        ' 
        ' Button4
        ' 
        Button4.BackColor = SystemColors.Control
        Button4.Cursor = Cursors.Hand
        Button4.FlatAppearance.BorderSize = 0
        Button4.FlatStyle = FlatStyle.Flat
        Button4.Font = New Font("Arial", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Button4.Location = New Point(3, 129)
        Button4.Name = "Button4"
        Button4.Size = New Size(320, 42)
        Button4.TabIndex = 11
        Button4.Tag = "Button4"
        Button4.Text = "OS Security"
        Button4.TextAlign = ContentAlignment.MiddleLeft
        Button4.UseVisualStyleBackColor = False
        ' 
        ' Button3
        ' 
        Button3.BackColor = SystemColors.Control
        Button3.Cursor = Cursors.Hand
        Button3.FlatAppearance.BorderSize = 0
        Button3.FlatStyle = FlatStyle.Flat
        Button3.Font = New Font("Arial", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Button3.Location = New Point(3, 87)
        Button3.Name = "Button3"
        Button3.Size = New Size(320, 42)
        Button3.TabIndex = 10
        Button3.Tag = "Button3"
        Button3.Text = "Local User Account Management"
        Button3.TextAlign = ContentAlignment.MiddleLeft
        Button3.UseVisualStyleBackColor = False
        ' 
        ' Button2
        ' 
        Button2.BackColor = SystemColors.Control
        Button2.Cursor = Cursors.Hand
        Button2.FlatAppearance.BorderSize = 0
        Button2.FlatStyle = FlatStyle.Flat
        Button2.Font = New Font("Arial", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Button2.Location = New Point(3, 45)
        Button2.Name = "Button2"
        Button2.Size = New Size(320, 42)
        Button2.TabIndex = 9
        Button2.Tag = "Button2"
        Button2.Text = "Local Built-In Account Management"
        Button2.TextAlign = ContentAlignment.MiddleLeft
        Button2.UseVisualStyleBackColor = False
        ' 
        ' Button1
        ' 
        Button1.BackColor = SystemColors.Control
        Button1.Cursor = Cursors.Hand
        Button1.FlatAppearance.BorderSize = 0
        Button1.FlatStyle = FlatStyle.Flat
        Button1.Font = New Font("Arial", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Button1.Location = New Point(3, 3)
        Button1.Name = "Button1"
        Button1.Size = New Size(320, 42)
        Button1.TabIndex = 8
        Button1.Tag = "Button1"
        Button1.Text = "Security Overview"
        Button1.TextAlign = ContentAlignment.MiddleLeft
        Button1.UseVisualStyleBackColor = False
        ' 
        ' PanelApplicationSecurity
        ' 
        PanelApplicationSecurity.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        PanelApplicationSecurity.AutoScroll = True
        PanelApplicationSecurity.BackColor = Color.White
        PanelApplicationSecurity.Controls.Add(PictureBox49)
        PanelApplicationSecurity.Controls.Add(PictureBox50)
        PanelApplicationSecurity.Controls.Add(PictureBox51)
        PanelApplicationSecurity.Controls.Add(PictureBox52)
        PanelApplicationSecurity.Controls.Add(PictureBox33)
        PanelApplicationSecurity.Controls.Add(PictureBox34)
        PanelApplicationSecurity.Controls.Add(PictureBox35)
        PanelApplicationSecurity.Controls.Add(PictureBox36)
        PanelApplicationSecurity.Controls.Add(PictureBox37)
        PanelApplicationSecurity.Controls.Add(PictureBox38)
        PanelApplicationSecurity.Controls.Add(PictureBox39)
        PanelApplicationSecurity.Controls.Add(PictureBox40)
        PanelApplicationSecurity.Controls.Add(PictureBox41)
        PanelApplicationSecurity.Controls.Add(PictureBox42)
        PanelApplicationSecurity.Controls.Add(PictureBox43)
        PanelApplicationSecurity.Controls.Add(PictureBox44)
        PanelApplicationSecurity.Controls.Add(PictureBox45)
        PanelApplicationSecurity.Controls.Add(PictureBox46)
        PanelApplicationSecurity.Controls.Add(PictureBox47)
        PanelApplicationSecurity.Controls.Add(PictureBox32)
        PanelApplicationSecurity.Controls.Add(PictureBox31)
        PanelApplicationSecurity.Controls.Add(PictureBox30)
        PanelApplicationSecurity.Controls.Add(PictureBox29)
        PanelApplicationSecurity.Controls.Add(PictureBox28)
        PanelApplicationSecurity.Controls.Add(PictureBox27)
        PanelApplicationSecurity.Controls.Add(PictureBox26)
        PanelApplicationSecurity.Controls.Add(PictureBox25)
        PanelApplicationSecurity.Controls.Add(PictureBox24)
        PanelApplicationSecurity.Controls.Add(PictureBox23)
        PanelApplicationSecurity.Controls.Add(PictureBox22)
        PanelApplicationSecurity.Controls.Add(PictureBox21)
        PanelApplicationSecurity.Controls.Add(PictureBox20)
        PanelApplicationSecurity.Controls.Add(PictureBox19)
        PanelApplicationSecurity.Controls.Add(PictureBox18)
        PanelApplicationSecurity.Controls.Add(CheckBox30s)
        PanelApplicationSecurity.Controls.Add(CheckBox30r)
        PanelApplicationSecurity.Controls.Add(CheckBox30q)
        PanelApplicationSecurity.Controls.Add(CheckBox30p)
        PanelApplicationSecurity.Controls.Add(CheckBox30o)
        PanelApplicationSecurity.Controls.Add(CheckBox30j)
        PanelApplicationSecurity.Controls.Add(CheckBox30e)
        PanelApplicationSecurity.Controls.Add(CheckBox30n)
        PanelApplicationSecurity.Controls.Add(CheckBox30i)
        PanelApplicationSecurity.Controls.Add(CheckBox30d)
        PanelApplicationSecurity.Controls.Add(CheckBox30m)
        PanelApplicationSecurity.Controls.Add(CheckBox30l)
        PanelApplicationSecurity.Controls.Add(CheckBox30k)
        PanelApplicationSecurity.Controls.Add(CheckBox30h)
        PanelApplicationSecurity.Controls.Add(CheckBox30g)
        PanelApplicationSecurity.Controls.Add(CheckBox30f)
        PanelApplicationSecurity.Controls.Add(CheckBox30c)
        PanelApplicationSecurity.Controls.Add(CheckBox30b)
        PanelApplicationSecurity.Controls.Add(CheckBox30a)
        PanelApplicationSecurity.Controls.Add(CheckBox29o)
        PanelApplicationSecurity.Controls.Add(CheckBox29j)
        PanelApplicationSecurity.Controls.Add(CheckBox29e)
        PanelApplicationSecurity.Controls.Add(CheckBox29n)
        PanelApplicationSecurity.Controls.Add(CheckBox29i)
        PanelApplicationSecurity.Controls.Add(CheckBox29d)
        PanelApplicationSecurity.Controls.Add(CheckBox29m)
        PanelApplicationSecurity.Controls.Add(CheckBox29l)
        PanelApplicationSecurity.Controls.Add(CheckBox29k)
        PanelApplicationSecurity.Controls.Add(CheckBox29h)
        PanelApplicationSecurity.Controls.Add(CheckBox29g)
        PanelApplicationSecurity.Controls.Add(CheckBox29f)
        PanelApplicationSecurity.Controls.Add(CheckBox29c)
        PanelApplicationSecurity.Controls.Add(CheckBox29b)
        PanelApplicationSecurity.Controls.Add(CheckBox29a)
        PanelApplicationSecurity.Controls.Add(PolicyControl50)
        PanelApplicationSecurity.Controls.Add(PolicyControl49)
        PanelApplicationSecurity.Controls.Add(PolicyControl19)
        PanelApplicationSecurity.Controls.Add(PolicyControl18)
        PanelApplicationSecurity.Controls.Add(PolicyControl17)
        PanelApplicationSecurity.Controls.Add(PolicyControl30)
        PanelApplicationSecurity.Controls.Add(PolicyControl29)
        PanelApplicationSecurity.Controls.Add(PolicyControl27)
        PanelApplicationSecurity.Location = New Point(323, 0)
        PanelApplicationSecurity.Margin = New Padding(0)
        PanelApplicationSecurity.Name = "PanelApplicationSecurity"
        PanelApplicationSecurity.Size = New Size(1472, 1200)
        PanelApplicationSecurity.TabIndex = 23
        ' 
        ' PictureBox49
        ' 
        PictureBox49.Image = My.Resources.Resources.yelp
        PictureBox49.Location = New Point(558, 516)
        PictureBox49.Name = "PictureBox49"
        PictureBox49.Size = New Size(16, 16)
        PictureBox49.TabIndex = 89
        PictureBox49.TabStop = False
        ' 
        ' PictureBox50
        ' 
        PictureBox50.Image = My.Resources.Resources.Whatsapp
        PictureBox50.Location = New Point(393, 516)
        PictureBox50.Name = "PictureBox50"
        PictureBox50.Size = New Size(16, 16)
        PictureBox50.TabIndex = 88
        PictureBox50.TabStop = False
        ' 
        ' PictureBox51
        ' 
        PictureBox51.Image = My.Resources.Resources.tinder
        PictureBox51.Location = New Point(233, 516)
        PictureBox51.Name = "PictureBox51"
        PictureBox51.Size = New Size(16, 16)
        PictureBox51.TabIndex = 87
        PictureBox51.TabStop = False
        ' 
        ' PictureBox52
        ' 
        PictureBox52.Image = My.Resources.Resources.Periscope
        PictureBox52.Location = New Point(73, 516)
        PictureBox52.Name = "PictureBox52"
        PictureBox52.Size = New Size(16, 16)
        PictureBox52.TabIndex = 86
        PictureBox52.TabStop = False
        ' 
        ' PictureBox33
        ' 
        PictureBox33.Image = My.Resources.Resources.foursquare_icon
        PictureBox33.Location = New Point(718, 476)
        PictureBox33.Name = "PictureBox33"
        PictureBox33.Size = New Size(16, 16)
        PictureBox33.TabIndex = 85
        PictureBox33.TabStop = False
        ' 
        ' PictureBox34
        ' 
        PictureBox34.Image = My.Resources.Resources.Snapchat_icon
        PictureBox34.Location = New Point(558, 476)
        PictureBox34.Name = "PictureBox34"
        PictureBox34.Size = New Size(16, 16)
        PictureBox34.TabIndex = 84
        PictureBox34.TabStop = False
        ' 
        ' PictureBox35
        ' 
        PictureBox35.Image = My.Resources.Resources.meetup
        PictureBox35.Location = New Point(393, 476)
        PictureBox35.Name = "PictureBox35"
        PictureBox35.Size = New Size(16, 16)
        PictureBox35.TabIndex = 83
        PictureBox35.TabStop = False
        ' 
        ' PictureBox36
        ' 
        PictureBox36.Image = My.Resources.Resources.Vine_icon
        PictureBox36.Location = New Point(233, 476)
        PictureBox36.Name = "PictureBox36"
        PictureBox36.Size = New Size(16, 16)
        PictureBox36.TabIndex = 82
        PictureBox36.TabStop = False
        ' 
        ' PictureBox37
        ' 
        PictureBox37.Image = My.Resources.Resources.flickr
        PictureBox37.Location = New Point(73, 476)
        PictureBox37.Name = "PictureBox37"
        PictureBox37.Size = New Size(16, 16)
        PictureBox37.TabIndex = 81
        PictureBox37.TabStop = False
        ' 
        ' PictureBox38
        ' 
        PictureBox38.Image = My.Resources.Resources.VK
        PictureBox38.Location = New Point(718, 436)
        PictureBox38.Name = "PictureBox38"
        PictureBox38.Size = New Size(16, 16)
        PictureBox38.TabIndex = 80
        PictureBox38.TabStop = False
        ' 
        ' PictureBox39
        ' 
        PictureBox39.Image = My.Resources.Resources.reddit
        PictureBox39.Location = New Point(558, 436)
        PictureBox39.Name = "PictureBox39"
        PictureBox39.Size = New Size(16, 16)
        PictureBox39.TabIndex = 79
        PictureBox39.TabStop = False
        ' 
        ' PictureBox40
        ' 
        PictureBox40.Image = My.Resources.Resources.instagram
        PictureBox40.Location = New Point(393, 436)
        PictureBox40.Name = "PictureBox40"
        PictureBox40.Size = New Size(16, 16)
        PictureBox40.TabIndex = 78
        PictureBox40.TabStop = False
        ' 
        ' PictureBox41
        ' 
        PictureBox41.Image = My.Resources.Resources.tumblr
        PictureBox41.Location = New Point(233, 436)
        PictureBox41.Name = "PictureBox41"
        PictureBox41.Size = New Size(16, 16)
        PictureBox41.TabIndex = 77
        PictureBox41.TabStop = False
        ' 
        ' PictureBox42
        ' 
        PictureBox42.Image = My.Resources.Resources.google_plus
        PictureBox42.Location = New Point(73, 436)
        PictureBox42.Name = "PictureBox42"
        PictureBox42.Size = New Size(16, 16)
        PictureBox42.TabIndex = 76
        PictureBox42.TabStop = False
        ' 
        ' PictureBox43
        ' 
        PictureBox43.Image = My.Resources.Resources.pinterest
        PictureBox43.Location = New Point(718, 395)
        PictureBox43.Name = "PictureBox43"
        PictureBox43.Size = New Size(16, 16)
        PictureBox43.TabIndex = 75
        PictureBox43.TabStop = False
        ' 
        ' PictureBox44
        ' 
        PictureBox44.Image = My.Resources.Resources.linkedin
        PictureBox44.Location = New Point(558, 395)
        PictureBox44.Name = "PictureBox44"
        PictureBox44.Size = New Size(16, 16)
        PictureBox44.TabIndex = 74
        PictureBox44.TabStop = False
        ' 
        ' PictureBox45
        ' 
        PictureBox45.Image = My.Resources.Resources.twitter_2
        PictureBox45.Location = New Point(393, 395)
        PictureBox45.Name = "PictureBox45"
        PictureBox45.Size = New Size(16, 16)
        PictureBox45.TabIndex = 73
        PictureBox45.TabStop = False
        ' 
        ' PictureBox46
        ' 
        PictureBox46.Image = My.Resources.Resources.youtube
        PictureBox46.Location = New Point(233, 395)
        PictureBox46.Name = "PictureBox46"
        PictureBox46.Size = New Size(16, 16)
        PictureBox46.TabIndex = 72
        PictureBox46.TabStop = False
        ' 
        ' PictureBox47
        ' 
        PictureBox47.Image = My.Resources.Resources.facebook
        PictureBox47.Location = New Point(73, 395)
        PictureBox47.Name = "PictureBox47"
        PictureBox47.Size = New Size(16, 16)
        PictureBox47.TabIndex = 71
        PictureBox47.TabStop = False
        ' 
        ' PictureBox32
        ' 
        PictureBox32.Image = My.Resources.Resources.Yanex
        PictureBox32.Location = New Point(718, 271)
        PictureBox32.Name = "PictureBox32"
        PictureBox32.Size = New Size(16, 16)
        PictureBox32.TabIndex = 70
        PictureBox32.TabStop = False
        ' 
        ' PictureBox31
        ' 
        PictureBox31.Image = My.Resources.Resources.hushmail
        PictureBox31.Location = New Point(558, 271)
        PictureBox31.Name = "PictureBox31"
        PictureBox31.Size = New Size(16, 16)
        PictureBox31.TabIndex = 69
        PictureBox31.TabStop = False
        ' 
        ' PictureBox30
        ' 
        PictureBox30.Image = My.Resources.Resources.lycos
        PictureBox30.Location = New Point(393, 271)
        PictureBox30.Name = "PictureBox30"
        PictureBox30.Size = New Size(16, 16)
        PictureBox30.TabIndex = 68
        PictureBox30.TabStop = False
        ' 
        ' PictureBox29
        ' 
        PictureBox29.Image = My.Resources.Resources.zoho
        PictureBox29.Location = New Point(233, 271)
        PictureBox29.Name = "PictureBox29"
        PictureBox29.Size = New Size(16, 16)
        PictureBox29.TabIndex = 67
        PictureBox29.TabStop = False
        ' 
        ' PictureBox28
        ' 
        PictureBox28.Image = My.Resources.Resources.proton
        PictureBox28.Location = New Point(73, 271)
        PictureBox28.Name = "PictureBox28"
        PictureBox28.Size = New Size(16, 16)
        PictureBox28.TabIndex = 66
        PictureBox28.TabStop = False
        ' 
        ' PictureBox27
        ' 
        PictureBox27.Image = My.Resources.Resources.gmx
        PictureBox27.Location = New Point(718, 231)
        PictureBox27.Name = "PictureBox27"
        PictureBox27.Size = New Size(16, 16)
        PictureBox27.TabIndex = 65
        PictureBox27.TabStop = False
        ' 
        ' PictureBox26
        ' 
        PictureBox26.Image = My.Resources.Resources.sendinc
        PictureBox26.Location = New Point(558, 231)
        PictureBox26.Name = "PictureBox26"
        PictureBox26.Size = New Size(16, 16)
        PictureBox26.TabIndex = 64
        PictureBox26.TabStop = False
        ' 
        ' PictureBox25
        ' 
        PictureBox25.BackgroundImageLayout = ImageLayout.Center
        PictureBox25.Image = My.Resources.Resources.ic_product_inbox_16dp_r2_2x
        PictureBox25.Location = New Point(393, 231)
        PictureBox25.Name = "PictureBox25"
        PictureBox25.Size = New Size(16, 16)
        PictureBox25.SizeMode = PictureBoxSizeMode.CenterImage
        PictureBox25.TabIndex = 63
        PictureBox25.TabStop = False
        ' 
        ' PictureBox24
        ' 
        PictureBox24.Image = My.Resources.Resources.WinLive
        PictureBox24.Location = New Point(233, 231)
        PictureBox24.Name = "PictureBox24"
        PictureBox24.Size = New Size(16, 16)
        PictureBox24.TabIndex = 62
        PictureBox24.TabStop = False
        ' 
        ' PictureBox23
        ' 
        PictureBox23.Image = My.Resources.Resources.icloud
        PictureBox23.Location = New Point(73, 231)
        PictureBox23.Name = "PictureBox23"
        PictureBox23.Size = New Size(16, 16)
        PictureBox23.TabIndex = 61
        PictureBox23.TabStop = False
        ' 
        ' PictureBox22
        ' 
        PictureBox22.Image = My.Resources.Resources.aol
        PictureBox22.Location = New Point(718, 191)
        PictureBox22.Name = "PictureBox22"
        PictureBox22.Size = New Size(16, 16)
        PictureBox22.TabIndex = 60
        PictureBox22.TabStop = False
        ' 
        ' PictureBox21
        ' 
        PictureBox21.Image = My.Resources.Resources.hotmail
        PictureBox21.Location = New Point(558, 191)
        PictureBox21.Name = "PictureBox21"
        PictureBox21.Size = New Size(16, 16)
        PictureBox21.TabIndex = 59
        PictureBox21.TabStop = False
        ' 
        ' PictureBox20
        ' 
        PictureBox20.Image = My.Resources.Resources.Outlook_icon
        PictureBox20.Location = New Point(393, 191)
        PictureBox20.Name = "PictureBox20"
        PictureBox20.Size = New Size(16, 16)
        PictureBox20.TabIndex = 58
        PictureBox20.TabStop = False
        ' 
        ' PictureBox19
        ' 
        PictureBox19.Image = My.Resources.Resources.yahoo
        PictureBox19.Location = New Point(233, 191)
        PictureBox19.Name = "PictureBox19"
        PictureBox19.Size = New Size(16, 16)
        PictureBox19.TabIndex = 57
        PictureBox19.TabStop = False
        ' 
        ' PictureBox18
        ' 
        PictureBox18.Image = My.Resources.Resources.google
        PictureBox18.Location = New Point(73, 191)
        PictureBox18.Name = "PictureBox18"
        PictureBox18.Size = New Size(16, 16)
        PictureBox18.TabIndex = 56
        PictureBox18.TabStop = False
        ' 
        ' CheckBox30s
        ' 
        CheckBox30s.AutoSize = True
        CheckBox30s.Enabled = False
        CheckBox30s.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox30s.Location = New Point(540, 514)
        CheckBox30s.Name = "CheckBox30s"
        CheckBox30s.Size = New Size(71, 20)
        CheckBox30s.TabIndex = 54
        CheckBox30s.Text = "     Yelp"
        CheckBox30s.UseVisualStyleBackColor = True
        ' 
        ' CheckBox30r
        ' 
        CheckBox30r.AutoSize = True
        CheckBox30r.Enabled = False
        CheckBox30r.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox30r.Location = New Point(375, 514)
        CheckBox30r.Name = "CheckBox30r"
        CheckBox30r.Size = New Size(107, 20)
        CheckBox30r.TabIndex = 53
        CheckBox30r.Text = "     WhatsApp"
        CheckBox30r.UseVisualStyleBackColor = True
        ' 
        ' CheckBox30q
        ' 
        CheckBox30q.AutoSize = True
        CheckBox30q.Enabled = False
        CheckBox30q.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox30q.Location = New Point(215, 514)
        CheckBox30q.Name = "CheckBox30q"
        CheckBox30q.Size = New Size(81, 20)
        CheckBox30q.TabIndex = 52
        CheckBox30q.Text = "     Tinder"
        CheckBox30q.UseVisualStyleBackColor = True
        ' 
        ' CheckBox30p
        ' 
        CheckBox30p.AutoSize = True
        CheckBox30p.Enabled = False
        CheckBox30p.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox30p.Location = New Point(55, 514)
        CheckBox30p.Name = "CheckBox30p"
        CheckBox30p.Size = New Size(104, 20)
        CheckBox30p.TabIndex = 51
        CheckBox30p.Text = "     Periscope"
        CheckBox30p.UseVisualStyleBackColor = True
        ' 
        ' CheckBox30o
        ' 
        CheckBox30o.AutoSize = True
        CheckBox30o.Enabled = False
        CheckBox30o.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox30o.Location = New Point(700, 474)
        CheckBox30o.Name = "CheckBox30o"
        CheckBox30o.Size = New Size(111, 20)
        CheckBox30o.TabIndex = 50
        CheckBox30o.Text = "     Foursquare"
        CheckBox30o.UseVisualStyleBackColor = True
        ' 
        ' CheckBox30j
        ' 
        CheckBox30j.AutoSize = True
        CheckBox30j.Enabled = False
        CheckBox30j.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox30j.Location = New Point(700, 434)
        CheckBox30j.Name = "CheckBox30j"
        CheckBox30j.Size = New Size(64, 20)
        CheckBox30j.TabIndex = 49
        CheckBox30j.Text = "     VK"
        CheckBox30j.UseVisualStyleBackColor = True
        ' 
        ' CheckBox30e
        ' 
        CheckBox30e.AutoSize = True
        CheckBox30e.Enabled = False
        CheckBox30e.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox30e.Location = New Point(700, 394)
        CheckBox30e.Name = "CheckBox30e"
        CheckBox30e.Size = New Size(98, 20)
        CheckBox30e.TabIndex = 48
        CheckBox30e.Text = "     Pinterest"
        CheckBox30e.UseVisualStyleBackColor = True
        ' 
        ' CheckBox30n
        ' 
        CheckBox30n.AutoSize = True
        CheckBox30n.Enabled = False
        CheckBox30n.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox30n.Location = New Point(540, 474)
        CheckBox30n.Name = "CheckBox30n"
        CheckBox30n.Size = New Size(101, 20)
        CheckBox30n.TabIndex = 47
        CheckBox30n.Text = "     Snapchat"
        CheckBox30n.UseVisualStyleBackColor = True
        ' 
        ' CheckBox30i
        ' 
        CheckBox30i.AutoSize = True
        CheckBox30i.Enabled = False
        CheckBox30i.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox30i.Location = New Point(540, 434)
        CheckBox30i.Name = "CheckBox30i"
        CheckBox30i.Size = New Size(83, 20)
        CheckBox30i.TabIndex = 46
        CheckBox30i.Text = "     Reddit"
        CheckBox30i.UseVisualStyleBackColor = True
        ' 
        ' CheckBox30d
        ' 
        CheckBox30d.AutoSize = True
        CheckBox30d.Enabled = False
        CheckBox30d.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox30d.Location = New Point(540, 394)
        CheckBox30d.Name = "CheckBox30d"
        CheckBox30d.Size = New Size(94, 20)
        CheckBox30d.TabIndex = 45
        CheckBox30d.Text = "     LinkedIn"
        CheckBox30d.UseVisualStyleBackColor = True
        ' 
        ' CheckBox30m
        ' 
        CheckBox30m.AutoSize = True
        CheckBox30m.Enabled = False
        CheckBox30m.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox30m.Location = New Point(375, 474)
        CheckBox30m.Name = "CheckBox30m"
        CheckBox30m.Size = New Size(89, 20)
        CheckBox30m.TabIndex = 44
        CheckBox30m.Text = "     Meetup"
        CheckBox30m.UseVisualStyleBackColor = True
        ' 
        ' CheckBox30l
        ' 
        CheckBox30l.AutoSize = True
        CheckBox30l.Enabled = False
        CheckBox30l.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox30l.Location = New Point(215, 474)
        CheckBox30l.Name = "CheckBox30l"
        CheckBox30l.Size = New Size(72, 20)
        CheckBox30l.TabIndex = 43
        CheckBox30l.Text = "     Vine"
        CheckBox30l.UseVisualStyleBackColor = True
        ' 
        ' CheckBox30k
        ' 
        CheckBox30k.AutoSize = True
        CheckBox30k.Enabled = False
        CheckBox30k.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox30k.Location = New Point(55, 474)
        CheckBox30k.Name = "CheckBox30k"
        CheckBox30k.Size = New Size(78, 20)
        CheckBox30k.TabIndex = 42
        CheckBox30k.Text = "     Flickr"
        CheckBox30k.UseVisualStyleBackColor = True
        ' 
        ' CheckBox30h
        ' 
        CheckBox30h.AutoSize = True
        CheckBox30h.Enabled = False
        CheckBox30h.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox30h.Location = New Point(375, 434)
        CheckBox30h.Name = "CheckBox30h"
        CheckBox30h.Size = New Size(103, 20)
        CheckBox30h.TabIndex = 41
        CheckBox30h.Text = "     Instagram"
        CheckBox30h.UseVisualStyleBackColor = True
        ' 
        ' CheckBox30g
        ' 
        CheckBox30g.AutoSize = True
        CheckBox30g.Enabled = False
        CheckBox30g.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox30g.Location = New Point(215, 434)
        CheckBox30g.Name = "CheckBox30g"
        CheckBox30g.Size = New Size(85, 20)
        CheckBox30g.TabIndex = 40
        CheckBox30g.Text = "     Tumblr"
        CheckBox30g.UseVisualStyleBackColor = True
        ' 
        ' CheckBox30f
        ' 
        CheckBox30f.AutoSize = True
        CheckBox30f.Enabled = False
        CheckBox30f.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox30f.Location = New Point(55, 434)
        CheckBox30f.Name = "CheckBox30f"
        CheckBox30f.Size = New Size(99, 20)
        CheckBox30f.TabIndex = 39
        CheckBox30f.Text = "     Google +"
        CheckBox30f.UseVisualStyleBackColor = True
        ' 
        ' CheckBox30c
        ' 
        CheckBox30c.AutoSize = True
        CheckBox30c.Enabled = False
        CheckBox30c.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox30c.Location = New Point(375, 394)
        CheckBox30c.Name = "CheckBox30c"
        CheckBox30c.Size = New Size(83, 20)
        CheckBox30c.TabIndex = 38
        CheckBox30c.Text = "     Twitter"
        CheckBox30c.UseVisualStyleBackColor = True
        ' 
        ' CheckBox30b
        ' 
        CheckBox30b.AutoSize = True
        CheckBox30b.Enabled = False
        CheckBox30b.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox30b.Location = New Point(215, 394)
        CheckBox30b.Name = "CheckBox30b"
        CheckBox30b.Size = New Size(96, 20)
        CheckBox30b.TabIndex = 37
        CheckBox30b.Text = "     YouTube"
        CheckBox30b.UseVisualStyleBackColor = True
        ' 
        ' CheckBox30a
        ' 
        CheckBox30a.AutoSize = True
        CheckBox30a.Enabled = False
        CheckBox30a.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox30a.Location = New Point(55, 394)
        CheckBox30a.Name = "CheckBox30a"
        CheckBox30a.Size = New Size(103, 20)
        CheckBox30a.TabIndex = 36
        CheckBox30a.Text = "     Facebook"
        CheckBox30a.UseVisualStyleBackColor = True
        ' 
        ' CheckBox29o
        ' 
        CheckBox29o.AutoSize = True
        CheckBox29o.Enabled = False
        CheckBox29o.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox29o.Location = New Point(700, 270)
        CheckBox29o.Name = "CheckBox29o"
        CheckBox29o.Size = New Size(89, 20)
        CheckBox29o.TabIndex = 35
        CheckBox29o.Text = "     Yandex"
        CheckBox29o.UseVisualStyleBackColor = True
        ' 
        ' CheckBox29j
        ' 
        CheckBox29j.AutoSize = True
        CheckBox29j.Enabled = False
        CheckBox29j.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox29j.Location = New Point(700, 230)
        CheckBox29j.Name = "CheckBox29j"
        CheckBox29j.Size = New Size(102, 20)
        CheckBox29j.TabIndex = 34
        CheckBox29j.Text = "     GMX Mail"
        CheckBox29j.UseVisualStyleBackColor = True
        ' 
        ' CheckBox29e
        ' 
        CheckBox29e.AutoSize = True
        CheckBox29e.Enabled = False
        CheckBox29e.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox29e.Location = New Point(700, 190)
        CheckBox29e.Name = "CheckBox29e"
        CheckBox29e.Size = New Size(71, 20)
        CheckBox29e.TabIndex = 33
        CheckBox29e.Text = "     AOL"
        CheckBox29e.UseVisualStyleBackColor = True
        ' 
        ' CheckBox29n
        ' 
        CheckBox29n.AutoSize = True
        CheckBox29n.Enabled = False
        CheckBox29n.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox29n.Location = New Point(540, 270)
        CheckBox29n.Name = "CheckBox29n"
        CheckBox29n.Size = New Size(100, 20)
        CheckBox29n.TabIndex = 32
        CheckBox29n.Text = "     Hushmail"
        CheckBox29n.UseVisualStyleBackColor = True
        ' 
        ' CheckBox29i
        ' 
        CheckBox29i.AutoSize = True
        CheckBox29i.Enabled = False
        CheckBox29i.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox29i.Location = New Point(540, 230)
        CheckBox29i.Name = "CheckBox29i"
        CheckBox29i.Size = New Size(101, 20)
        CheckBox29i.TabIndex = 31
        CheckBox29i.Text = "     Send Inc."
        CheckBox29i.UseVisualStyleBackColor = True
        ' 
        ' CheckBox29d
        ' 
        CheckBox29d.AutoSize = True
        CheckBox29d.Enabled = False
        CheckBox29d.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox29d.Location = New Point(540, 190)
        CheckBox29d.Name = "CheckBox29d"
        CheckBox29d.Size = New Size(90, 20)
        CheckBox29d.TabIndex = 30
        CheckBox29d.Text = "     Hotmail"
        CheckBox29d.UseVisualStyleBackColor = True
        ' 
        ' CheckBox29m
        ' 
        CheckBox29m.AutoSize = True
        CheckBox29m.Enabled = False
        CheckBox29m.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox29m.Location = New Point(375, 270)
        CheckBox29m.Name = "CheckBox29m"
        CheckBox29m.Size = New Size(81, 20)
        CheckBox29m.TabIndex = 29
        CheckBox29m.Text = "     Lycos"
        CheckBox29m.UseVisualStyleBackColor = True
        ' 
        ' CheckBox29l
        ' 
        CheckBox29l.AutoSize = True
        CheckBox29l.Enabled = False
        CheckBox29l.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheckBox29l.Location = New Point(215, 270)
        CheckBox29l.Name = "CheckBox29l"
        CheckBox29l.Size = New Size(102, 20)
        CheckBox29l.TabIndex = 28
        CheckBox29l.Text = "     Zoho Mail"
        CheckBox29l.UseVisualStyleBackColor = True
        ' 
        ' CheckBox29k
        ' 
        CheckBox29k.AutoSize = True
        CheckBox29k.Enabled = False
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
    End Sub

End Class

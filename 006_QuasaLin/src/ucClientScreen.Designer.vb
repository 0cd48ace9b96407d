Imports System.ComponentModel

Partial Class ucClientScreen
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucClientScreen))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtUser = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblPentoAdd = New System.Windows.Forms.Label()
        Me.txtPentoAdd = New System.Windows.Forms.TextBox()
        Me.SurveyPanel = New System.Windows.Forms.Panel()
        Me.ScanTargetLink = New System.Windows.Forms.LinkLabel()
        Me.HelpPanelDGV = New System.Windows.Forms.Panel()
        Me.HelpPanelDGVText = New System.Windows.Forms.RichTextBox()
        Me.HelpPanelSearchSelect = New System.Windows.Forms.Panel()
        Me.HelpPanelSearchSelectText = New System.Windows.Forms.RichTextBox()
        Me.HelpPanelButtons = New System.Windows.Forms.Panel()
        Me.HelpPanelButtonsText = New System.Windows.Forms.RichTextBox()
        Me.HelpPanelStats = New System.Windows.Forms.Panel()
        Me.HelpPanelStatsText = New System.Windows.Forms.RichTextBox()
        Me.HelpPanelTitle = New System.Windows.Forms.Panel()
        Me.HelpPanelTitleText = New System.Windows.Forms.RichTextBox()
        Me.PicHelp = New System.Windows.Forms.PictureBox()
        Me.lblScannedTotal = New System.Windows.Forms.Label()
        Me.LblScanStatus = New System.Windows.Forms.Label()
        Me.chkAll = New System.Windows.Forms.CheckBox()
        Me.btnAddException = New System.Windows.Forms.Button()
        Me.dgExceptions = New System.Windows.Forms.DataGridView()
        Me.PathEnabled = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.tbAutoCheck = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.tbPercentComplete = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.tbComputersComplete = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.tbComputersAvail = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lblMessage2 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SurveyPanel.SuspendLayout()
        Me.HelpPanelDGV.SuspendLayout()
        Me.HelpPanelSearchSelect.SuspendLayout()
        Me.HelpPanelButtons.SuspendLayout()
        Me.HelpPanelStats.SuspendLayout()
        Me.HelpPanelTitle.SuspendLayout()
        CType(Me.PicHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgExceptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnAdd
        '
        Me.btnAdd.BackgroundImage = CType(resources.GetObject("btnAdd.BackgroundImage"), System.Drawing.Image)
        Me.btnAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnAdd.FlatAppearance.BorderSize = 0
        Me.btnAdd.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.btnAdd.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdd.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd.ForeColor = System.Drawing.Color.White
        Me.btnAdd.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAdd.ImageKey = "(none)"
        Me.btnAdd.Location = New System.Drawing.Point(19, 508)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(129, 39)
        Me.btnAdd.TabIndex = 1
        Me.btnAdd.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "TW16x16.png")
        Me.ImageList1.Images.SetKeyName(1, "USBCop.ico")
        Me.ImageList1.Images.SetKeyName(2, "icons8-Question Shield-40.png")
        Me.ImageList1.Images.SetKeyName(3, "banned.ico")
        Me.ImageList1.Images.SetKeyName(4, "green_shield.ico")
        Me.ImageList1.Images.SetKeyName(5, "capture_pen.png")
        Me.ImageList1.Images.SetKeyName(6, "insert_pen.png")
        Me.ImageList1.Images.SetKeyName(7, "save_green.png")
        Me.ImageList1.Images.SetKeyName(8, "end_capture.png")
        '
        'btnRemove
        '
        Me.btnRemove.BackColor = System.Drawing.Color.White
        Me.btnRemove.BackgroundImage = CType(resources.GetObject("btnRemove.BackgroundImage"), System.Drawing.Image)
        Me.btnRemove.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnRemove.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnRemove.FlatAppearance.BorderSize = 0
        Me.btnRemove.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.btnRemove.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.btnRemove.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRemove.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemove.Location = New System.Drawing.Point(154, 508)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(129, 39)
        Me.btnRemove.TabIndex = 2
        Me.btnRemove.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(390, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(119, 29)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "USB Wall"
        '
        'txtUser
        '
        Me.txtUser.Location = New System.Drawing.Point(776, 472)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(146, 20)
        Me.txtUser.TabIndex = 11
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(621, 473)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(149, 16)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Assigned To: (Optional)"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.EnableHeadersVisualStyles = False
        Me.DataGridView1.Location = New System.Drawing.Point(19, 97)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.ShowCellToolTips = False
        Me.DataGridView1.Size = New System.Drawing.Size(903, 365)
        Me.DataGridView1.TabIndex = 14
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.LimeGreen
        Me.Label4.Location = New System.Drawing.Point(315, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(275, 29)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Capture Mode Enabled"
        Me.Label4.Visible = False
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(300, 74)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(302, 18)
        Me.lblMessage.TabIndex = 16
        Me.lblMessage.Text = "List of all authorized USB Pens for this Client"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(98, 16)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(82, 58)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'lblPentoAdd
        '
        Me.lblPentoAdd.AutoSize = True
        Me.lblPentoAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPentoAdd.Location = New System.Drawing.Point(16, 470)
        Me.lblPentoAdd.Name = "lblPentoAdd"
        Me.lblPentoAdd.Size = New System.Drawing.Size(76, 16)
        Me.lblPentoAdd.TabIndex = 18
        Me.lblPentoAdd.Text = "Pen to add:"
        '
        'txtPentoAdd
        '
        Me.txtPentoAdd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPentoAdd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPentoAdd.Enabled = False
        Me.txtPentoAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPentoAdd.Location = New System.Drawing.Point(98, 472)
        Me.txtPentoAdd.Name = "txtPentoAdd"
        Me.txtPentoAdd.Size = New System.Drawing.Size(508, 15)
        Me.txtPentoAdd.TabIndex = 19
        '
        'SurveyPanel
        '
        Me.SurveyPanel.Controls.Add(Me.ScanTargetLink)
        Me.SurveyPanel.Controls.Add(Me.HelpPanelDGV)
        Me.SurveyPanel.Controls.Add(Me.HelpPanelSearchSelect)
        Me.SurveyPanel.Controls.Add(Me.HelpPanelButtons)
        Me.SurveyPanel.Controls.Add(Me.HelpPanelStats)
        Me.SurveyPanel.Controls.Add(Me.HelpPanelTitle)
        Me.SurveyPanel.Controls.Add(Me.PicHelp)
        Me.SurveyPanel.Controls.Add(Me.lblPentoAdd)
        Me.SurveyPanel.Controls.Add(Me.lblScannedTotal)
        Me.SurveyPanel.Controls.Add(Me.LblScanStatus)
        Me.SurveyPanel.Controls.Add(Me.chkAll)
        Me.SurveyPanel.Controls.Add(Me.btnAddException)
        Me.SurveyPanel.Controls.Add(Me.dgExceptions)
        Me.SurveyPanel.Controls.Add(Me.Button5)
        Me.SurveyPanel.Controls.Add(Me.Button4)
        Me.SurveyPanel.Controls.Add(Me.Button3)
        Me.SurveyPanel.Controls.Add(Me.tbAutoCheck)
        Me.SurveyPanel.Controls.Add(Me.Button2)
        Me.SurveyPanel.Controls.Add(Me.GroupBox3)
        Me.SurveyPanel.Controls.Add(Me.GroupBox2)
        Me.SurveyPanel.Controls.Add(Me.GroupBox1)
        Me.SurveyPanel.Controls.Add(Me.Button1)
        Me.SurveyPanel.Location = New System.Drawing.Point(3, 16)
        Me.SurveyPanel.Name = "SurveyPanel"
        Me.SurveyPanel.Size = New System.Drawing.Size(1597, 795)
        Me.SurveyPanel.TabIndex = 21
        Me.SurveyPanel.Visible = False
        '
        'ScanTargetLink
        '
        Me.ScanTargetLink.AutoSize = True
        Me.ScanTargetLink.Location = New System.Drawing.Point(1312, 451)
        Me.ScanTargetLink.Name = "ScanTargetLink"
        Me.ScanTargetLink.Size = New System.Drawing.Size(71, 13)
        Me.ScanTargetLink.TabIndex = 32
        Me.ScanTargetLink.TabStop = True
        Me.ScanTargetLink.Text = "Scan Targets"
        '
        'HelpPanelDGV
        '
        Me.HelpPanelDGV.BackColor = System.Drawing.SystemColors.Info
        Me.HelpPanelDGV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HelpPanelDGV.Controls.Add(Me.HelpPanelDGVText)
        Me.HelpPanelDGV.Location = New System.Drawing.Point(368, 168)
        Me.HelpPanelDGV.Name = "HelpPanelDGV"
        Me.HelpPanelDGV.Size = New System.Drawing.Size(399, 195)
        Me.HelpPanelDGV.TabIndex = 31
        Me.HelpPanelDGV.Visible = False
        '
        'HelpPanelDGVText
        '
        Me.HelpPanelDGVText.BackColor = System.Drawing.SystemColors.Info
        Me.HelpPanelDGVText.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.HelpPanelDGVText.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.HelpPanelDGVText.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpPanelDGVText.Location = New System.Drawing.Point(3, 8)
        Me.HelpPanelDGVText.Name = "HelpPanelDGVText"
        Me.HelpPanelDGVText.ReadOnly = True
        Me.HelpPanelDGVText.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.HelpPanelDGVText.Size = New System.Drawing.Size(393, 184)
        Me.HelpPanelDGVText.TabIndex = 0
        Me.HelpPanelDGVText.Text = ""
        '
        'HelpPanelSearchSelect
        '
        Me.HelpPanelSearchSelect.BackColor = System.Drawing.SystemColors.Info
        Me.HelpPanelSearchSelect.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HelpPanelSearchSelect.Controls.Add(Me.HelpPanelSearchSelectText)
        Me.HelpPanelSearchSelect.Location = New System.Drawing.Point(511, 537)
        Me.HelpPanelSearchSelect.Name = "HelpPanelSearchSelect"
        Me.HelpPanelSearchSelect.Size = New System.Drawing.Size(284, 102)
        Me.HelpPanelSearchSelect.TabIndex = 30
        Me.HelpPanelSearchSelect.Visible = False
        '
        'HelpPanelSearchSelectText
        '
        Me.HelpPanelSearchSelectText.BackColor = System.Drawing.SystemColors.Info
        Me.HelpPanelSearchSelectText.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.HelpPanelSearchSelectText.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.HelpPanelSearchSelectText.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpPanelSearchSelectText.Location = New System.Drawing.Point(3, 3)
        Me.HelpPanelSearchSelectText.Name = "HelpPanelSearchSelectText"
        Me.HelpPanelSearchSelectText.ReadOnly = True
        Me.HelpPanelSearchSelectText.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.HelpPanelSearchSelectText.Size = New System.Drawing.Size(278, 91)
        Me.HelpPanelSearchSelectText.TabIndex = 0
        Me.HelpPanelSearchSelectText.Text = ""
        '
        'HelpPanelButtons
        '
        Me.HelpPanelButtons.BackColor = System.Drawing.SystemColors.Info
        Me.HelpPanelButtons.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HelpPanelButtons.Controls.Add(Me.HelpPanelButtonsText)
        Me.HelpPanelButtons.Location = New System.Drawing.Point(1010, 506)
        Me.HelpPanelButtons.Name = "HelpPanelButtons"
        Me.HelpPanelButtons.Size = New System.Drawing.Size(487, 267)
        Me.HelpPanelButtons.TabIndex = 30
        Me.HelpPanelButtons.Visible = False
        '
        'HelpPanelButtonsText
        '
        Me.HelpPanelButtonsText.BackColor = System.Drawing.SystemColors.Info
        Me.HelpPanelButtonsText.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.HelpPanelButtonsText.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.HelpPanelButtonsText.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpPanelButtonsText.Location = New System.Drawing.Point(3, 2)
        Me.HelpPanelButtonsText.Name = "HelpPanelButtonsText"
        Me.HelpPanelButtonsText.ReadOnly = True
        Me.HelpPanelButtonsText.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.HelpPanelButtonsText.Size = New System.Drawing.Size(481, 260)
        Me.HelpPanelButtonsText.TabIndex = 0
        Me.HelpPanelButtonsText.Text = ""
        '
        'HelpPanelStats
        '
        Me.HelpPanelStats.BackColor = System.Drawing.SystemColors.Info
        Me.HelpPanelStats.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HelpPanelStats.Controls.Add(Me.HelpPanelStatsText)
        Me.HelpPanelStats.Location = New System.Drawing.Point(1357, 121)
        Me.HelpPanelStats.Name = "HelpPanelStats"
        Me.HelpPanelStats.Size = New System.Drawing.Size(229, 231)
        Me.HelpPanelStats.TabIndex = 29
        Me.HelpPanelStats.Visible = False
        '
        'HelpPanelStatsText
        '
        Me.HelpPanelStatsText.BackColor = System.Drawing.SystemColors.Info
        Me.HelpPanelStatsText.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.HelpPanelStatsText.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.HelpPanelStatsText.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpPanelStatsText.Location = New System.Drawing.Point(3, 8)
        Me.HelpPanelStatsText.Name = "HelpPanelStatsText"
        Me.HelpPanelStatsText.ReadOnly = True
        Me.HelpPanelStatsText.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.HelpPanelStatsText.Size = New System.Drawing.Size(223, 219)
        Me.HelpPanelStatsText.TabIndex = 0
        Me.HelpPanelStatsText.Text = ""
        '
        'HelpPanelTitle
        '
        Me.HelpPanelTitle.BackColor = System.Drawing.SystemColors.Info
        Me.HelpPanelTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HelpPanelTitle.Controls.Add(Me.HelpPanelTitleText)
        Me.HelpPanelTitle.Location = New System.Drawing.Point(728, 7)
        Me.HelpPanelTitle.Name = "HelpPanelTitle"
        Me.HelpPanelTitle.Size = New System.Drawing.Size(316, 109)
        Me.HelpPanelTitle.TabIndex = 28
        Me.HelpPanelTitle.Visible = False
        '
        'HelpPanelTitleText
        '
        Me.HelpPanelTitleText.BackColor = System.Drawing.SystemColors.Info
        Me.HelpPanelTitleText.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.HelpPanelTitleText.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.HelpPanelTitleText.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpPanelTitleText.Location = New System.Drawing.Point(3, 8)
        Me.HelpPanelTitleText.Name = "HelpPanelTitleText"
        Me.HelpPanelTitleText.ReadOnly = True
        Me.HelpPanelTitleText.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.HelpPanelTitleText.Size = New System.Drawing.Size(310, 93)
        Me.HelpPanelTitleText.TabIndex = 0
        Me.HelpPanelTitleText.Text = ""
        '
        'PicHelp
        '
        Me.PicHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicHelp.Image = CType(resources.GetObject("PicHelp.Image"), System.Drawing.Image)
        Me.PicHelp.Location = New System.Drawing.Point(1142, 470)
        Me.PicHelp.Name = "PicHelp"
        Me.PicHelp.Size = New System.Drawing.Size(32, 32)
        Me.PicHelp.TabIndex = 28
        Me.PicHelp.TabStop = False
        '
        'lblScannedTotal
        '
        Me.lblScannedTotal.AutoSize = True
        Me.lblScannedTotal.Location = New System.Drawing.Point(609, 471)
        Me.lblScannedTotal.Name = "lblScannedTotal"
        Me.lblScannedTotal.Size = New System.Drawing.Size(111, 13)
        Me.lblScannedTotal.TabIndex = 27
        Me.lblScannedTotal.Text = "Scanned Total Count:"
        Me.lblScannedTotal.Visible = False
        '
        'LblScanStatus
        '
        Me.LblScanStatus.AutoSize = True
        Me.LblScanStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblScanStatus.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.LblScanStatus.Location = New System.Drawing.Point(171, 471)
        Me.LblScanStatus.Name = "LblScanStatus"
        Me.LblScanStatus.Size = New System.Drawing.Size(146, 13)
        Me.LblScanStatus.TabIndex = 23
        Me.LblScanStatus.Text = "Scan Status: Never Scanned"
        Me.LblScanStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkAll
        '
        Me.chkAll.AutoSize = True
        Me.chkAll.Location = New System.Drawing.Point(19, 471)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(120, 17)
        Me.chkAll.TabIndex = 26
        Me.chkAll.Text = "&Check/Uncheck All"
        Me.chkAll.UseVisualStyleBackColor = True
        '
        'btnAddException
        '
        Me.btnAddException.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.btnAddException.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddException.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddException.Location = New System.Drawing.Point(864, 475)
        Me.btnAddException.Name = "btnAddException"
        Me.btnAddException.Size = New System.Drawing.Size(137, 23)
        Me.btnAddException.TabIndex = 25
        Me.btnAddException.Text = "Add Manual Exception"
        Me.btnAddException.UseVisualStyleBackColor = True
        '
        'dgExceptions
        '
        Me.dgExceptions.AllowUserToAddRows = False
        Me.dgExceptions.AllowUserToDeleteRows = False
        Me.dgExceptions.AllowUserToResizeColumns = False
        Me.dgExceptions.AllowUserToResizeRows = False
        Me.dgExceptions.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgExceptions.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgExceptions.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgExceptions.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PathEnabled})
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgExceptions.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgExceptions.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgExceptions.Location = New System.Drawing.Point(19, 61)
        Me.dgExceptions.Name = "dgExceptions"
        Me.dgExceptions.Size = New System.Drawing.Size(1105, 404)
        Me.dgExceptions.TabIndex = 24
        '
        'PathEnabled
        '
        Me.PathEnabled.HeaderText = "Enabled"
        Me.PathEnabled.MinimumWidth = 20
        Me.PathEnabled.Name = "PathEnabled"
        Me.PathEnabled.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PathEnabled.Width = 52
        '
        'Button5
        '
        Me.Button5.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.Button5.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Location = New System.Drawing.Point(1188, 416)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(119, 23)
        Me.Button5.TabIndex = 22
        Me.Button5.Text = "Current Exceptions"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'Button4
        '
        Me.Button4.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.Button4.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(1188, 474)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(119, 23)
        Me.Button4.TabIndex = 12
        Me.Button4.Text = "Scan Results"
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Visible = False
        '
        'Button3
        '
        Me.Button3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(864, 506)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(137, 23)
        Me.Button3.TabIndex = 11
        Me.Button3.Text = "&Search"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'tbAutoCheck
        '
        Me.tbAutoCheck.Location = New System.Drawing.Point(300, 508)
        Me.tbAutoCheck.Name = "tbAutoCheck"
        Me.tbAutoCheck.Size = New System.Drawing.Size(558, 20)
        Me.tbAutoCheck.TabIndex = 10
        Me.tbAutoCheck.Visible = False
        '
        'Button2
        '
        Me.Button2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(1021, 475)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(103, 23)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "Save"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.tbPercentComplete)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(1142, 301)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(208, 100)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Percent Complete"
        Me.GroupBox3.Visible = False
        '
        'tbPercentComplete
        '
        Me.tbPercentComplete.BackColor = System.Drawing.Color.White
        Me.tbPercentComplete.Font = New System.Drawing.Font("Arial", 38.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbPercentComplete.Location = New System.Drawing.Point(6, 25)
        Me.tbPercentComplete.Name = "tbPercentComplete"
        Me.tbPercentComplete.ReadOnly = True
        Me.tbPercentComplete.ShortcutsEnabled = False
        Me.tbPercentComplete.Size = New System.Drawing.Size(196, 66)
        Me.tbPercentComplete.TabIndex = 22
        Me.tbPercentComplete.Text = "0%"
        Me.tbPercentComplete.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.tbPercentComplete.WordWrap = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.tbComputersComplete)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(1142, 179)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(208, 100)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Computers Surveyed"
        Me.GroupBox2.Visible = False
        '
        'tbComputersComplete
        '
        Me.tbComputersComplete.BackColor = System.Drawing.Color.White
        Me.tbComputersComplete.Font = New System.Drawing.Font("Arial", 38.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbComputersComplete.Location = New System.Drawing.Point(6, 25)
        Me.tbComputersComplete.Name = "tbComputersComplete"
        Me.tbComputersComplete.ReadOnly = True
        Me.tbComputersComplete.ShortcutsEnabled = False
        Me.tbComputersComplete.Size = New System.Drawing.Size(196, 66)
        Me.tbComputersComplete.TabIndex = 22
        Me.tbComputersComplete.Text = "0"
        Me.tbComputersComplete.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.tbComputersComplete.WordWrap = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tbComputersAvail)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(1142, 61)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(208, 100)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Computers Available"
        Me.GroupBox1.Visible = False
        '
        'tbComputersAvail
        '
        Me.tbComputersAvail.BackColor = System.Drawing.Color.White
        Me.tbComputersAvail.Font = New System.Drawing.Font("Arial", 38.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbComputersAvail.Location = New System.Drawing.Point(6, 25)
        Me.tbComputersAvail.Name = "tbComputersAvail"
        Me.tbComputersAvail.ReadOnly = True
        Me.tbComputersAvail.ShortcutsEnabled = False
        Me.tbComputersAvail.Size = New System.Drawing.Size(196, 66)
        Me.tbComputersAvail.TabIndex = 21
        Me.tbComputersAvail.Text = "0"
        Me.tbComputersAvail.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.tbComputersAvail.WordWrap = False
        '
        'Button1
        '
        Me.Button1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.Button1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(1188, 445)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(119, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Scan All"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lblMessage2
        '
        Me.lblMessage2.AutoSize = True
        Me.lblMessage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage2.Location = New System.Drawing.Point(238, 74)
        Me.lblMessage2.Name = "lblMessage2"
        Me.lblMessage2.Size = New System.Drawing.Size(91, 18)
        Me.lblMessage2.TabIndex = 17
        Me.lblMessage2.Text = "lblMessage2"
        Me.lblMessage2.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(688, 12)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(217, 15)
        Me.LinkLabel1.TabIndex = 27
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "AppData EXE Exceptions && Discovery"
        '
        'ucClientScreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.SurveyPanel)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtUser)
        Me.Controls.Add(Me.lblMessage2)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtPentoAdd)
        Me.Name = "ucClientScreen"
        Me.Size = New System.Drawing.Size(1754, 901)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SurveyPanel.ResumeLayout(False)
        Me.SurveyPanel.PerformLayout()
        Me.HelpPanelDGV.ResumeLayout(False)
        Me.HelpPanelSearchSelect.ResumeLayout(False)
        Me.HelpPanelButtons.ResumeLayout(False)
        Me.HelpPanelStats.ResumeLayout(False)
        Me.HelpPanelTitle.ResumeLayout(False)
        CType(Me.PicHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgExceptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

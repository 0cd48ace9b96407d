Namespace VSIXProject1
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PolicyControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PanelDateDisplay = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PolicyDisplay = New System.Windows.Forms.TextBox()
        Me.UndoButton = New System.Windows.Forms.LinkLabel()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.m_clsImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.policyName = New System.Windows.Forms.Label()
        Me.PanelDateDisplay.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelDateDisplay
        '
        Me.PanelDateDisplay.BackColor = System.Drawing.Color.White
        Me.PanelDateDisplay.Controls.Add(Me.Label1)
        Me.PanelDateDisplay.Controls.Add(Me.PolicyDisplay)
        Me.PanelDateDisplay.Controls.Add(Me.UndoButton)
        Me.PanelDateDisplay.Controls.Add(Me.CheckBox1)
        Me.PanelDateDisplay.Controls.Add(Me.policyName)
        Me.PanelDateDisplay.Location = New System.Drawing.Point(0, 0)
        Me.PanelDateDisplay.Name = "PanelDateDisplay"
        Me.PanelDateDisplay.Size = New System.Drawing.Size(650, 95)
        Me.PanelDateDisplay.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(472, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(173, 15)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "date"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PolicyDisplay
        '
        Me.PolicyDisplay.BackColor = System.Drawing.Color.White
        Me.PolicyDisplay.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PolicyDisplay.Cursor = System.Windows.Forms.Cursors.Default
        Me.PolicyDisplay.Enabled = False
        Me.PolicyDisplay.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PolicyDisplay.ForeColor = System.Drawing.Color.Black
        Me.PolicyDisplay.Location = New System.Drawing.Point(81, 32)
        Me.PolicyDisplay.Multiline = True
        Me.PolicyDisplay.Name = "PolicyDisplay"
        Me.PolicyDisplay.ReadOnly = True
        Me.PolicyDisplay.Size = New System.Drawing.Size(471, 48)
        Me.PolicyDisplay.TabIndex = 5
        '
        'UndoButton
        '
        Me.UndoButton.AutoSize = True
        Me.UndoButton.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UndoButton.Location = New System.Drawing.Point(608, 20)
        Me.UndoButton.Name = "UndoButton"
        Me.UndoButton.Size = New System.Drawing.Size(37, 15)
        Me.UndoButton.TabIndex = 3
        Me.UndoButton.TabStop = True
        Me.UndoButton.Text = "Undo"
        '
        'CheckBox1
        '
        Me.CheckBox1.AllowDrop = True
        Me.CheckBox1.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.BackgroundImage = My.Resources.Resources.off
        Me.CheckBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.CheckBox1.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CheckBox1.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.CheckBox1.FlatAppearance.BorderSize = 0
        Me.CheckBox1.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.ForeColor = System.Drawing.Color.Transparent
        Me.CheckBox1.ImageList = Me.m_clsImageList
        Me.CheckBox1.Location = New System.Drawing.Point(20, 29)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(55, 30)
        Me.CheckBox1.TabIndex = 2
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'm_clsImageList
        '
        Me.m_clsImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth4Bit
        Me.m_clsImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.m_clsImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'policyName
        '
        Me.policyName.AutoSize = True
        Me.policyName.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.policyName.Location = New System.Drawing.Point(20, 5)
        Me.policyName.Name = "policyName"
        Me.policyName.Size = New System.Drawing.Size(363, 24)
        Me.policyName.TabIndex = 0
        Me.policyName.Text = "Disable Read \ Write to Optical Media"
        '
        'PolicyControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelDateDisplay)
        Me.Name = "PolicyControl"
        Me.Size = New System.Drawing.Size(650, 95)
        Me.PanelDateDisplay.ResumeLayout(False)
        Me.PanelDateDisplay.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelDateDisplay As Panel
    Friend WithEvents UndoButton As LinkLabel
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents policyName As Label
    Friend WithEvents m_clsImageList As ImageList
    Friend WithEvents PolicyDisplay As TextBox
    Friend WithEvents Label1 As Label
End Class
End Namespace

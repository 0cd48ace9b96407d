Partial Class ucLocationScreen
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucLocationScreen))
        Me.PolicyControl4.PolicyGroupGuid = Nothing
        Me.PolicyControl4.PolicyInTempBlock = False
        Me.PolicyControl4.PolicyLTScriptGuid = Nothing
        Me.PolicyControl4.PolicyLTUndoScriptGuid = Nothing
        Me.PolicyControl4.PolicySaveClicked = False
        Me.PolicyControl4.PolicyStateDescription = "This policy is not active at this location."
        Me.PolicyControl4.PolicyStateOnDB = False
        Me.PolicyControl4.PolicyStateOnScreen = False
        Me.PolicyControl4.PolicyTempBlockDelay = 0
        Me.PolicyControl4.PolicyTempBlockStartTime = Nothing
        Me.PolicyControl4.PolicyUndoConfirmationDialogue = "Select OK to disable this policy and remove Minimum Local Password Length restrict" &
    "ions from all workstation computers at this location."
        Me.PolicyControl4.PolicyUndoUnalignedConfirmation = "Select OK to remove the Minimum Local Password Length restrictions from all worksta" &
    "tion computers at this location."
        Me.PolicyControl4.Size = New System.Drawing.Size(650, 95)
        Me.PolicyControl4.supportsTempUndo = False
        Me.PolicyControl4.TabIndex = 0
        Me.PolicyControl4.Tag = "5"
        Me.PolicyControl4.TargetsAllComputers = New Boolean?(False)
        Me.OpenFileDialog31.ReadOnlyChecked = True
        Me.OpenFileDialog31.Title = "Import Windows Firewall Configuration"
        '
        'PicHelp
        '
        Me.PicHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicHelp.Image = CType(resources.GetObject("PicHelp.Image"), System.Drawing.Image)
        Me.PicHelp.Location = New System.Drawing.Point(3, 560)
        Me.PicHelp.Name = "PicHelp"
        Me.PicHelp.Size = New System.Drawing.Size(32, 32)
        Me.PicHelp.TabIndex = 26
        Me.PicHelp.TabStop = False
        '
        'picLicenseKey
        '
        Me.picLicenseKey.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picLicenseKey.Image = CType(resources.GetObject("picLicenseKey.Image"), System.Drawing.Image)
        Me.picLicenseKey.Location = New System.Drawing.Point(41, 561)
        Me.picLicenseKey.Name = "picLicenseKey"
        Me.picLicenseKey.Size = New System.Drawing.Size(32, 32)
        Me.picLicenseKey.TabIndex = 27
        Me.picLicenseKey.TabStop = False
        '
        'PicTWText
        '
        Me.PicTWText.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PicTWText.Image = CType(resources.GetObject("PicTWText.Image"), System.Drawing.Image)
        Me.PicTWText.Location = New System.Drawing.Point(117, 555)
        Me.PicTWText.Name = "PicTWText"
        Me.PicTWText.Size = New System.Drawing.Size(194, 44)
        Me.PicTWText.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicTWText.TabIndex = 28
        Me.PicTWText.TabStop = False
        '
        'btnUpdate
        '
        Me.btnUpdate.BackgroundImage = My.Resources.Resources.blankbut1
        Me.btnUpdate.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnUpdate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnUpdate.FlatAppearance.BorderSize = 0
        Me.btnUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUpdate.Location = New System.Drawing.Point(3, 430)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(181, 45)
        Me.btnUpdate.TabIndex = 31
        Me.btnUpdate.UseVisualStyleBackColor = True
        Me.btnUpdate.Visible = False
        '
        'btnBuyNow
        '
        Me.btnBuyNow.BackColor = System.Drawing.Color.Transparent
        Me.btnBuyNow.BackgroundImage = My.Resources.Resources.buyTW
        Me.btnBuyNow.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnBuyNow.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBuyNow.FlatAppearance.BorderSize = 0
        Me.btnBuyNow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBuyNow.Location = New System.Drawing.Point(3, 483)
        Me.btnBuyNow.Name = "btnBuyNow"
        Me.btnBuyNow.Size = New System.Drawing.Size(181, 45)
        Me.btnBuyNow.TabIndex = 32
        Me.btnBuyNow.UseVisualStyleBackColor = False
        Me.btnBuyNow.Visible = False
        '
        'picLocationUndo
        '
        Me.picLocationUndo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picLocationUndo.Image = My.Resources.Resources.undo32
        Me.picLocationUndo.Location = New System.Drawing.Point(79, 562)
        Me.picLocationUndo.Name = "picLocationUndo"
        Me.picLocationUndo.Size = New System.Drawing.Size(32, 32)
        Me.picLocationUndo.TabIndex = 33
        Me.picLocationUndo.TabStop = False
        '
        'PanelFreeProducts
        '
        Me.PanelFreeProducts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PanelFreeProducts.AutoScroll = True
        Me.PanelFreeProducts.BackColor = System.Drawing.Color.White
        Me.PanelFreeProducts.Location = New System.Drawing.Point(323, 0)
        Me.PanelFreeProducts.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelFreeProducts.Name = "PanelFreeProducts"
        Me.PanelFreeProducts.Size = New System.Drawing.Size(1472, 1200)
        Me.PanelFreeProducts.TabIndex = 17
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.SystemColors.Control
        Me.Button9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button9.FlatAppearance.BorderSize = 0
        Me.Button9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button9.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button9.Location = New System.Drawing.Point(3, 338)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(320, 42)
        Me.Button9.TabIndex = 35
        Me.Button9.Tag = "Button9"
        Me.Button9.Text = "TWProduct1"
        Me.Button9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button9.UseVisualStyleBackColor = False
        Me.Button9.Visible = False
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.SystemColors.Control
        Me.Button10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button10.FlatAppearance.BorderSize = 0
        Me.Button10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button10.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button10.Location = New System.Drawing.Point(3, 379)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(320, 42)
        Me.Button10.TabIndex = 36
        Me.Button10.Tag = "Button10"
        Me.Button10.Text = "TWProduct2"
        Me.Button10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button10.UseVisualStyleBackColor = False
        Me.Button10.Visible = False
        '
        'PanelExtraProducts
        '
        Me.PanelExtraProducts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PanelExtraProducts.AutoScroll = True
        Me.PanelExtraProducts.BackColor = System.Drawing.Color.White
        Me.PanelExtraProducts.Location = New System.Drawing.Point(323, 0)
        Me.PanelExtraProducts.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelExtraProducts.Name = "PanelExtraProducts"
        Me.PanelExtraProducts.Size = New System.Drawing.Size(1472, 1200)
        Me.PanelExtraProducts.TabIndex = 37
        '
        'PbUpgrade
        '
        Me.PbUpgrade.Image = CType(resources.GetObject("PbUpgrade.Image"), System.Drawing.Image)
        Me.PbUpgrade.Location = New System.Drawing.Point(288, 17)
        Me.PbUpgrade.Name = "PbUpgrade"
        Me.PbUpgrade.Size = New System.Drawing.Size(50, 438)
        Me.PbUpgrade.TabIndex = 38
        Me.PbUpgrade.TabStop = False
        Me.PbUpgrade.Visible = False
        '
        'ucLocationScreen
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.PbUpgrade)
        Me.Controls.Add(Me.btnBuyNow)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.PicTWText)
        Me.Controls.Add(Me.picLicenseKey)
        Me.Controls.Add(Me.PicHelp)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.picLocationUndo)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.PanelLocalAdminAcctMgmt)
        Me.Controls.Add(Me.PanelSecurityOverview)
        Me.Controls.Add(Me.PanelLocalUserAccount)
        Me.Controls.Add(Me.PanelApplicationSecurity)
        Me.Controls.Add(Me.PanelOSSecurity)
        Me.Controls.Add(Me.PanelDataSecurity)
        Me.Controls.Add(Me.PanelExtraProducts)
        Me.Controls.Add(Me.PanelFreeProducts)
        Me.Controls.Add(Me.PanelMonitoringAndLogging)
        Me.Controls.Add(Me.PanelProtocolSecurity)
        Me.Name = "ucLocationScreen"
        Me.Size = New System.Drawing.Size(1792, 1200)
        Me.PanelApplicationSecurity.ResumeLayout(False)
        Me.PanelApplicationSecurity.PerformLayout()
        CType(Me.PictureBox49, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox50, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox51, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox52, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox36, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox37, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox38, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox39, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox40, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox41, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox42, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox43, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox44, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox45, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox46, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox47, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox18, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOSSecurity.ResumeLayout(False)
        Me.PanelOSSecurity.PerformLayout()
        Me.GroupBox53.ResumeLayout(False)
        Me.GroupBox53.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.PanelDataSecurity.ResumeLayout(False)
        Me.PanelDataSecurity.PerformLayout()
        CType(Me.PictureBox17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMonitoringAndLogging.ResumeLayout(False)
        Me.PanelMonitoringAndLogging.PerformLayout()
        Me.GroupBox45c.ResumeLayout(False)
        Me.GroupBox45c.PerformLayout()
        Me.GroupBox45b.ResumeLayout(False)
        Me.GroupBox45b.PerformLayout()
        Me.GroupBox45.ResumeLayout(False)
        Me.GroupBox45.PerformLayout()
        CType(Me.TrackBar44, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox44a.ResumeLayout(False)
        Me.GroupBox44a.PerformLayout()
        Me.GroupBox44b.ResumeLayout(False)
        Me.GroupBox44b.PerformLayout()
        Me.PanelProtocolSecurity.ResumeLayout(False)
        Me.PanelProtocolSecurity.PerformLayout()
        Me.PanelLocalAdminAcctMgmt.ResumeLayout(False)
        Me.PanelLocalAdminAcctMgmt.PerformLayout()
        CType(Me.TrackBar55b, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar55a, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSecurityOverview.ResumeLayout(False)
        Me.PanelSecurityOverview.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.PanelLocalUserAccount.ResumeLayout(False)
        Me.PanelLocalUserAccount.PerformLayout()
        CType(Me.TrackBar6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarUAC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLicenseKey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicTWText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLocationUndo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PbUpgrade, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class

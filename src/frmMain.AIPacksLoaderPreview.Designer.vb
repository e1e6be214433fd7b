Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        '
        'flpAIPacks
        '
        Me.flpAIPacks.MaximumSize = New System.Drawing.Size(406, 402)
        Me.flpAIPacks.MinimumSize = New System.Drawing.Size(406, 0)
        Me.flpAIPacks.Name = "flpAIPacks"
        Me.flpAIPacks.Size = New System.Drawing.Size(406, 0)
        Me.flpAIPacks.TabIndex = 0
        Me.flpAIPacks.WrapContents = False
        '
        'pnlAIPackAdd
        '
        Me.pnlAIPackAdd.Controls.Add(Me.btnAIPackAdd)
        Me.pnlAIPackAdd.Controls.Add(Me.cboAIPackList)
        Me.pnlAIPackAdd.Location = New System.Drawing.Point(0, 36)
        Me.pnlAIPackAdd.Margin = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.pnlAIPackAdd.Name = "pnlAIPackAdd"
        Me.pnlAIPackAdd.Size = New System.Drawing.Size(380, 26)
        Me.pnlAIPackAdd.TabIndex = 3
        '
        'btnAIPackAdd
        '
        Me.btnAIPackAdd.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnAIPackAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAIPackAdd.Location = New System.Drawing.Point(300, 1)
        Me.btnAIPackAdd.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.btnAIPackAdd.Name = "btnAIPackAdd"
        Me.btnAIPackAdd.Size = New System.Drawing.Size(80, 21)
        Me.btnAIPackAdd.TabIndex = 2
        Me.btnAIPackAdd.Text = "Add"
        Me.btnAIPackAdd.UseVisualStyleBackColor = True
        '
        'cboAIPackList
        '
        Me.cboAIPackList.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboAIPackList.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboAIPackList.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboAIPackList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAIPackList.FormattingEnabled = True
        Me.cboAIPackList.Location = New System.Drawing.Point(0, 1)
        Me.cboAIPackList.Margin = New System.Windows.Forms.Padding(0)
        Me.cboAIPackList.Name = "cboAIPackList"
        Me.cboAIPackList.Size = New System.Drawing.Size(280, 21)
        Me.cboAIPackList.TabIndex = 1
        '
        'tlpESMSelect
        '
        Me.tlpESMSelect.ColumnCount = 2
        Me.tlpESMSelect.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpESMSelect.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tlpESMSelect.Controls.Add(Me.cboNPCs, 0, 0)
        Me.tlpESMSelect.Controls.Add(Me.btnSwitchNPCSource, 1, 0)
        Me.tlpESMSelect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpESMSelect.Location = New System.Drawing.Point(0, 20)
        Me.tlpESMSelect.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpESMSelect.Name = "tlpESMSelect"
        Me.tlpESMSelect.RowCount = 1
        Me.tlpESMSelect.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpESMSelect.Size = New System.Drawing.Size(468, 26)
        Me.tlpESMSelect.TabIndex = 8
        '
        'btnSwitchNPCSource
        '
        Me.btnSwitchNPCSource.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnSwitchNPCSource.Location = New System.Drawing.Point(348, 2)
        Me.btnSwitchNPCSource.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSwitchNPCSource.Name = "btnSwitchNPCSource"
        Me.btnSwitchNPCSource.Size = New System.Drawing.Size(100, 22)
        Me.btnSwitchNPCSource.TabIndex = 1
        Me.btnSwitchNPCSource.Text = "Load from File"
        Me.btnSwitchNPCSource.UseVisualStyleBackColor = True
        '
        'btnCreateMod
        '
        Me.btnCreateMod.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCreateMod.Location = New System.Drawing.Point(348, 626)
        Me.btnCreateMod.Margin = New System.Windows.Forms.Padding(0, 10, 20, 20)
        Me.btnCreateMod.Name = "btnCreateMod"
        Me.btnCreateMod.Size = New System.Drawing.Size(100, 26)
        Me.btnCreateMod.TabIndex = 3
        Me.btnCreateMod.Text = "Create Mod"
        Me.btnCreateMod.UseVisualStyleBackColor = True
        '
        'lblContactInfo
        '
        Me.lblContactInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblContactInfo.AutoSize = True
        Me.lblContactInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblContactInfo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContactInfo.Location = New System.Drawing.Point(20, 630)
        Me.lblContactInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.lblContactInfo.Name = "lblContactInfo"
        Me.lblContactInfo.Size = New System.Drawing.Size(128, 22)
        Me.lblContactInfo.TabIndex = 1
        Me.lblContactInfo.Text = "By ModAuthor" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Find me at SkyrimNexus.com"
        '
        'ttpEntryError
        '
        Me.ttpEntryError.AutomaticDelay = 0
        Me.ttpEntryError.IsBalloon = True
        Me.ttpEntryError.ShowAlways = True
        '
        'timDeleteTimer
        '
        Me.timDeleteTimer.Interval = 2000
        '
        'flpLoading
        '
        Me.flpLoading.Controls.Add(Me.tlpLoader)
        Me.flpLoading.Controls.Add(Me.lblLoadStatus)
        Me.flpLoading.Controls.Add(Me.tlpFileLoad)
        Me.flpLoading.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpLoading.Location = New System.Drawing.Point(0, 0)
        Me.flpLoading.Margin = New System.Windows.Forms.Padding(0)
        Me.flpLoading.Name = "flpLoading"
        Me.flpLoading.Size = New System.Drawing.Size(996, 672)
        Me.flpLoading.TabIndex = 0
        Me.flpLoading.WrapContents = False
        '
        'tlpLoader
        '
        Me.tlpLoader.ColumnCount = 3
        Me.tlpLoader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpLoader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tlpLoader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpLoader.Controls.Add(Me.picLoader, 1, 1)
        Me.tlpLoader.Location = New System.Drawing.Point(0, 0)
        Me.tlpLoader.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpLoader.Name = "tlpLoader"
        Me.tlpLoader.RowCount = 3
        Me.tlpLoader.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpLoader.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 51.0!))
        Me.tlpLoader.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.tlpLoader.Size = New System.Drawing.Size(996, 360)
        Me.tlpLoader.TabIndex = 3
        '
        'picLoader
        '
        Me.picLoader.Image = CType(resources.GetObject("picLoader.Image"), System.Drawing.Image)
        Me.picLoader.Location = New System.Drawing.Point(473, 299)
        Me.picLoader.Margin = New System.Windows.Forms.Padding(0)
        Me.picLoader.Name = "picLoader"
        Me.picLoader.Size = New System.Drawing.Size(50, 50)
        Me.picLoader.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picLoader.TabIndex = 2
        Me.picLoader.TabStop = False
        '
        'lblLoadStatus
        '
        Me.lblLoadStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoadStatus.Location = New System.Drawing.Point(0, 360)
        Me.lblLoadStatus.Margin = New System.Windows.Forms.Padding(0)
        Me.lblLoadStatus.Name = "lblLoadStatus"
        Me.lblLoadStatus.Size = New System.Drawing.Size(996, 51)
        Me.lblLoadStatus.TabIndex = 4
        Me.lblLoadStatus.Text = "Loading..."
        Me.lblLoadStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpFileLoad
        '
        Me.tlpFileLoad.ColumnCount = 5
        Me.tlpFileLoad.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFileLoad.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 220.0!))
        Me.tlpFileLoad.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpFileLoad.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpFileLoad.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFileLoad.Controls.Add(Me.btnSelectFile, 3, 0)
        Me.tlpFileLoad.Controls.Add(Me.lblLoadMessage, 1, 0)
        Me.tlpFileLoad.Location = New System.Drawing.Point(0, 411)
        Me.tlpFileLoad.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpFileLoad.Name = "tlpFileLoad"
        Me.tlpFileLoad.RowCount = 1
        Me.tlpFileLoad.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFileLoad.Size = New System.Drawing.Size(996, 60)
        Me.tlpFileLoad.TabIndex = 5
        Me.tlpFileLoad.Visible = False
        '
        'btnSelectFile
        '
        Me.btnSelectFile.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnSelectFile.Location = New System.Drawing.Point(568, 17)
        Me.btnSelectFile.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSelectFile.Name = "btnSelectFile"
        Me.btnSelectFile.Size = New System.Drawing.Size(100, 25)
        Me.btnSelectFile.TabIndex = 0
        Me.btnSelectFile.Text = "Browse"
        Me.btnSelectFile.UseVisualStyleBackColor = True
        '
        'lblLoadMessage
        '
        Me.lblLoadMessage.AutoSize = True
        Me.lblLoadMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLoadMessage.Location = New System.Drawing.Point(331, 0)
        Me.lblLoadMessage.Name = "lblLoadMessage"
        Me.lblLoadMessage.Size = New System.Drawing.Size(214, 60)
        Me.lblLoadMessage.TabIndex = 1
        Me.lblLoadMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bgwLoadStrings
        '
        Me.bgwLoadStrings.WorkerReportsProgress = True
        '
        'bgwLoadESM
        '
        Me.bgwLoadESM.WorkerReportsProgress = True
        '
        'bgwLoadMeshes
        '
        Me.bgwLoadMeshes.WorkerReportsProgress = True
        '
        'timPreviewDraw
        '
        Me.timPreviewDraw.Interval = 33
        '
        'bgwLoadTextures
        '
        Me.bgwLoadTextures.WorkerReportsProgress = True
        '
        'picNoPreview
        '
        Me.picNoPreview.BackColor = System.Drawing.Color.Transparent
        Me.picNoPreview.Image = My.Resources.Resources.SkyrimLogo
        Me.picNoPreview.Location = New System.Drawing.Point(0, 0)
        Me.picNoPreview.Margin = New System.Windows.Forms.Padding(0)
        Me.picNoPreview.Name = "picNoPreview"
        Me.picNoPreview.Size = New System.Drawing.Size(528, 672)
        Me.picNoPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picNoPreview.TabIndex = 9
        Me.picNoPreview.TabStop = False
        '
        'lblBalloonPlaceholder
        '
        Me.lblBalloonPlaceholder.Location = New System.Drawing.Point(239, 150)
        Me.lblBalloonPlaceholder.Name = "lblBalloonPlaceholder"
        Me.lblBalloonPlaceholder.Size = New System.Drawing.Size(50, 51)
        Me.lblBalloonPlaceholder.TabIndex = 10
        '
        'ttpHelp
        '
        Me.ttpHelp.AutomaticDelay = 0
        Me.ttpHelp.IsBalloon = True
        Me.ttpHelp.ShowAlways = True
        '
        'gdcPreviewPanel
        '
        Me.gdcPreviewPanel.Cursor = System.Windows.Forms.Cursors.NoMove2D
        Me.gdcPreviewPanel.Location = New System.Drawing.Point(0, 22)
        Me.gdcPreviewPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.gdcPreviewPanel.Name = "gdcPreviewPanel"
        Me.gdcPreviewPanel.Size = New System.Drawing.Size(528, 608)
        Me.gdcPreviewPanel.TabIndex = 6
        Me.gdcPreviewPanel.TabStop = False
        '
        'ClsPreviewPanel1
        '
        Me.ClsPreviewPanel1.Location = New System.Drawing.Point(106, 106)
        Me.ClsPreviewPanel1.Name = "ClsPreviewPanel1"
        Me.ClsPreviewPanel1.Size = New System.Drawing.Size(75, 23)
        Me.ClsPreviewPanel1.TabIndex = 0
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(994, 672)
        Me.Controls.Add(Me.flpLoading)
        Me.Controls.Add(Me.lblContactInfo)
        Me.Controls.Add(Me.picNoPreview)
        Me.Controls.Add(Me.gdcPreviewPanel)
        Me.Controls.Add(Me.lblBalloonPlaceholder)
        Me.Controls.Add(Me.tlpMainForm)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Skyrim NPC Editor 0.67"
        Me.tlpMainForm.ResumeLayout(False)
        Me.tlpMainForm.PerformLayout()
        Me.tbcNPCDetails.ResumeLayout(False)
        Me.tbpInfo.ResumeLayout(False)
        Me.tlpInfo.ResumeLayout(False)
        Me.tlpInfo.PerformLayout()
        CType(Me.nudInfoScale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudInfoEnergy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpStats.ResumeLayout(False)
        Me.tlpStats.ResumeLayout(False)
        Me.tlpStats.PerformLayout()
        CType(Me.nudHealth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMagicka, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStamina, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpSkills.ResumeLayout(False)
        Me.tlpSkills.PerformLayout()
        CType(Me.nudTwoHanded, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudArchery, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBlock, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSmithing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHeavyArmor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLightArmor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPickpocket, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLockpicking, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSneak, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAlchemy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSpeechcraft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAlteration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudConjuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDestruction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudIllusion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudEnchanting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudOneHanded, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRestoration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpFactions.ResumeLayout(False)
        Me.flpFactionMain.ResumeLayout(False)
        Me.flpFactionMain.PerformLayout()
        Me.pnlFactionHeader.ResumeLayout(False)
        Me.pnlFactionHeader.PerformLayout()
        Me.pnlFactionAdd.ResumeLayout(False)
        CType(Me.nudFactionRank, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpInventory.ResumeLayout(False)
        Me.flpInventoryMain.ResumeLayout(False)
        Me.flpInventoryMain.PerformLayout()
        Me.pnlInventoryHeader.ResumeLayout(False)
        Me.pnlInventoryHeader.PerformLayout()
        Me.pnlInventoryAdd.ResumeLayout(False)
        CType(Me.nudInventoryCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpSpells.ResumeLayout(False)
        Me.flpSpellMain.ResumeLayout(False)
        Me.flpSpellMain.PerformLayout()
        Me.pnlSpellHeader.ResumeLayout(False)
        Me.pnlSpellHeader.PerformLayout()
        Me.pnlSpellAdd.ResumeLayout(False)
        Me.tbpAppearance.ResumeLayout(False)
        Me.tbcAppearance.ResumeLayout(False)
        Me.tpgGeneral.ResumeLayout(False)
        Me.tlpGeneral.ResumeLayout(False)
        Me.tlpGeneral.PerformLayout()
        CType(Me.nudAWeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tkbAVampire, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpHairs.ResumeLayout(False)
        Me.tlpHairs.ResumeLayout(False)
        Me.tlpHairs.PerformLayout()
        Me.flpHairs.ResumeLayout(False)
        Me.flpHairs.PerformLayout()
        Me.tlpHairs1.ResumeLayout(False)
        CType(Me.tkbABlue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAHairColor.ResumeLayout(False)
        CType(Me.tkbARed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tkbAGreen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpHairsFix.ResumeLayout(False)
        Me.tlpHairsFix.PerformLayout()
        Me.pnlAHairFixScale.ResumeLayout(False)
        CType(Me.tkbAHairFixScale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAHairFixScale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAHairFixRotate.ResumeLayout(False)
        CType(Me.tkbAHairFixRotate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAHairFixRotate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAHairFixInOut.ResumeLayout(False)
        CType(Me.tkbAHairFixInOut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAHairFixInOut, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAHairFixLeftRight.ResumeLayout(False)
        CType(Me.tkbAHairFixLeftRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAHairFixLeftRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAHairFixUpDown.ResumeLayout(False)
        CType(Me.tkbAHairFixUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAHairFixUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpHairs2.ResumeLayout(False)
        Me.tlpHairs2.PerformLayout()
        CType(Me.tkbABrowsUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tkbABrowsInOut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tkbABrowsForwardBack, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpParts.ResumeLayout(False)
        Me.tlpParts.ResumeLayout(False)
        Me.tlpParts.PerformLayout()
        CType(Me.tkbANoseUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tkbANoseLongShort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tkbALipsInOut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tkbALipsUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tkbAEyesForwardBack, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tkbAEyesInOut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tkbAEyesUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpFeatures.ResumeLayout(False)
        Me.tlpFeatures.ResumeLayout(False)
        Me.tlpFeatures.PerformLayout()
        CType(Me.tkbACheeksInOut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tkbACheeksUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tkbAJawUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tkbAJawNarrowWide, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tkbAJawForwardBack, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tkbAOverbiteUnderbite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tkbAChinWideThin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tkbAChinUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpAIPacks.ResumeLayout(False)
        Me.flpAIPackMain.ResumeLayout(False)
        Me.flpAIPackMain.PerformLayout()
        Me.pnlAIPackHeader.ResumeLayout(False)
        Me.pnlAIPackHeader.PerformLayout()
        Me.pnlAIPackAdd.ResumeLayout(False)
        Me.tlpESMSelect.ResumeLayout(False)
        Me.flpLoading.ResumeLayout(False)
        Me.tlpLoader.ResumeLayout(False)
        Me.tlpLoader.PerformLayout()
        CType(Me.picLoader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpFileLoad.ResumeLayout(False)
        Me.tlpFileLoad.PerformLayout()
        CType(Me.picNoPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        '
        'lblAssistance
        '
        Me.lblAssistance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAssistance.Location = New System.Drawing.Point(252, 372)
        Me.lblAssistance.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAssistance.Name = "lblAssistance"
        Me.lblAssistance.Size = New System.Drawing.Size(70, 30)
        Me.lblAssistance.TabIndex = 33
        Me.lblAssistance.Text = "Assistance:"
        Me.lblAssistance.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInfoMood
        '
        Me.lblInfoMood.AutoSize = True
        Me.lblInfoMood.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblInfoMood.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoMood.Location = New System.Drawing.Point(252, 342)
        Me.lblInfoMood.Margin = New System.Windows.Forms.Padding(0)
        Me.lblInfoMood.Name = "lblInfoMood"
        Me.lblInfoMood.Size = New System.Drawing.Size(70, 30)
        Me.lblInfoMood.TabIndex = 31
        Me.lblInfoMood.Text = "Mood:"
        Me.lblInfoMood.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInfoMorality
        '
        Me.lblInfoMorality.AutoSize = True
        Me.lblInfoMorality.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblInfoMorality.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoMorality.Location = New System.Drawing.Point(252, 312)
        Me.lblInfoMorality.Margin = New System.Windows.Forms.Padding(0)
        Me.lblInfoMorality.Name = "lblInfoMorality"
        Me.lblInfoMorality.Size = New System.Drawing.Size(70, 30)
        Me.lblInfoMorality.TabIndex = 29
        Me.lblInfoMorality.Text = "Morality:"
        Me.lblInfoMorality.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInfoEnergy
        '
        Me.lblInfoEnergy.AutoSize = True
        Me.lblInfoEnergy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblInfoEnergy.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoEnergy.Location = New System.Drawing.Point(252, 282)
        Me.lblInfoEnergy.Margin = New System.Windows.Forms.Padding(0)
        Me.lblInfoEnergy.Name = "lblInfoEnergy"
        Me.lblInfoEnergy.Size = New System.Drawing.Size(70, 30)
        Me.lblInfoEnergy.TabIndex = 27
        Me.lblInfoEnergy.Text = "Energy:"
        Me.lblInfoEnergy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInfoConfidence
        '
        Me.lblInfoConfidence.AutoSize = True
        Me.lblInfoConfidence.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblInfoConfidence.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoConfidence.Location = New System.Drawing.Point(252, 252)
        Me.lblInfoConfidence.Margin = New System.Windows.Forms.Padding(0)
        Me.lblInfoConfidence.Name = "lblInfoConfidence"
        Me.lblInfoConfidence.Size = New System.Drawing.Size(70, 30)
        Me.lblInfoConfidence.TabIndex = 25
        Me.lblInfoConfidence.Text = "Confidence:"
        Me.lblInfoConfidence.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInfoAggression
        '
        Me.lblInfoAggression.AutoSize = True
        Me.lblInfoAggression.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblInfoAggression.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoAggression.Location = New System.Drawing.Point(252, 222)
        Me.lblInfoAggression.Margin = New System.Windows.Forms.Padding(0)
        Me.lblInfoAggression.Name = "lblInfoAggression"
        Me.lblInfoAggression.Size = New System.Drawing.Size(70, 30)
        Me.lblInfoAggression.TabIndex = 23
        Me.lblInfoAggression.Text = "Aggression:"
        Me.lblInfoAggression.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbpStats
        '
        Me.tbpStats.AutoScroll = True
        Me.tbpStats.Controls.Add(Me.tlpStats)
        Me.tbpStats.Controls.Add(Me.tlpSkills)
        Me.tbpStats.Location = New System.Drawing.Point(4, 22)
        Me.tbpStats.Margin = New System.Windows.Forms.Padding(0)
        Me.tbpStats.Name = "tbpStats"
        Me.tbpStats.Size = New System.Drawing.Size(440, 504)
        Me.tbpStats.TabIndex = 0
        Me.tbpStats.Text = "Stats"
        Me.tbpStats.UseVisualStyleBackColor = True
        '
        'tlpStats
        '
        Me.tlpStats.ColumnCount = 10
        Me.tlpStats.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.tlpStats.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tlpStats.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.tlpStats.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tlpStats.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tlpStats.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.tlpStats.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tlpStats.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tlpStats.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.tlpStats.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 55.0!))
        Me.tlpStats.Controls.Add(Me.lblHealth, 1, 1)
        Me.tlpStats.Controls.Add(Me.lblMagicka, 4, 1)
        Me.tlpStats.Controls.Add(Me.lblStamina, 7, 1)
        Me.tlpStats.Controls.Add(Me.nudHealth, 2, 1)
        Me.tlpStats.Controls.Add(Me.nudMagicka, 5, 1)
        Me.tlpStats.Controls.Add(Me.nudStamina, 8, 1)
        Me.tlpStats.Location = New System.Drawing.Point(0, 0)
        Me.tlpStats.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpStats.Name = "tlpStats"
        Me.tlpStats.RowCount = 2
        Me.tlpStats.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpStats.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpStats.Size = New System.Drawing.Size(440, 110)
        Me.tlpStats.TabIndex = 1
        '
        'lblHealth
        '
        Me.lblHealth.AutoSize = True
        Me.lblHealth.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHealth.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHealth.Location = New System.Drawing.Point(36, 75)
        Me.lblHealth.Margin = New System.Windows.Forms.Padding(0)
        Me.lblHealth.Name = "lblHealth"
        Me.lblHealth.Size = New System.Drawing.Size(50, 35)
        Me.lblHealth.TabIndex = 7
        Me.lblHealth.Text = "Health:"
        Me.lblHealth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMagicka
        '
        Me.lblMagicka.AutoSize = True
        Me.lblMagicka.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMagicka.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMagicka.Location = New System.Drawing.Point(161, 75)
        Me.lblMagicka.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMagicka.Name = "lblMagicka"
        Me.lblMagicka.Size = New System.Drawing.Size(50, 35)
        Me.lblMagicka.TabIndex = 8
        Me.lblMagicka.Text = "Magicka:"
        Me.lblMagicka.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStamina
        '
        Me.lblStamina.AutoSize = True
        Me.lblStamina.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStamina.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStamina.Location = New System.Drawing.Point(286, 75)
        Me.lblStamina.Margin = New System.Windows.Forms.Padding(0)
        Me.lblStamina.Name = "lblStamina"
        Me.lblStamina.Size = New System.Drawing.Size(50, 35)
        Me.lblStamina.TabIndex = 9
        Me.lblStamina.Text = "Stamina:"
        Me.lblStamina.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudHealth
        '
        Me.nudHealth.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudHealth.Location = New System.Drawing.Point(86, 82)
        Me.nudHealth.Margin = New System.Windows.Forms.Padding(0)
        Me.nudHealth.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.nudHealth.Name = "nudHealth"
        Me.nudHealth.Size = New System.Drawing.Size(60, 20)
        Me.nudHealth.TabIndex = 2
        '
        'nudMagicka
        '
        Me.nudMagicka.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudMagicka.Location = New System.Drawing.Point(211, 82)
        Me.nudMagicka.Margin = New System.Windows.Forms.Padding(0)
        Me.nudMagicka.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.nudMagicka.Name = "nudMagicka"
        Me.nudMagicka.Size = New System.Drawing.Size(60, 20)
        Me.nudMagicka.TabIndex = 3
        '
        'nudStamina
        '
        Me.nudStamina.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudStamina.Location = New System.Drawing.Point(336, 82)
        Me.nudStamina.Margin = New System.Windows.Forms.Padding(0)
        Me.nudStamina.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.nudStamina.Name = "nudStamina"
        Me.nudStamina.Size = New System.Drawing.Size(60, 20)
        Me.nudStamina.TabIndex = 4
        '
        'tlpSkills
        '
        Me.tlpSkills.ColumnCount = 7
        Me.tlpSkills.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.tlpSkills.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.tlpSkills.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.tlpSkills.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.tlpSkills.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.tlpSkills.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.tlpSkills.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 55.0!))
        Me.tlpSkills.Controls.Add(Me.lblRestoration, 1, 9)
        Me.tlpSkills.Controls.Add(Me.lblDestruction, 1, 8)
        Me.tlpSkills.Controls.Add(Me.lblAlteration, 1, 7)
        Me.tlpSkills.Controls.Add(Me.lblOneHanded, 1, 1)
        Me.tlpSkills.Controls.Add(Me.lblTwoHanded, 4, 1)
        Me.tlpSkills.Controls.Add(Me.lblArchery, 1, 2)
        Me.tlpSkills.Controls.Add(Me.lblBlock, 4, 2)
        Me.tlpSkills.Controls.Add(Me.lblSmithing, 1, 3)
        Me.tlpSkills.Controls.Add(Me.lblHeavyArmor, 4, 3)
        Me.tlpSkills.Controls.Add(Me.lblPickpocket, 4, 4)
        Me.tlpSkills.Controls.Add(Me.lblLightArmor, 1, 4)
        Me.tlpSkills.Controls.Add(Me.lblLockpicking, 1, 5)
        Me.tlpSkills.Controls.Add(Me.lblSneak, 4, 5)
        Me.tlpSkills.Controls.Add(Me.lblAlchemy, 1, 6)
        Me.tlpSkills.Controls.Add(Me.lblSpeechcraft, 4, 6)
        Me.tlpSkills.Controls.Add(Me.lblConjuration, 4, 7)
        Me.tlpSkills.Controls.Add(Me.lblIllusion, 4, 8)
        Me.tlpSkills.Controls.Add(Me.lblEnchanting, 4, 9)
        Me.tlpSkills.Controls.Add(Me.nudTwoHanded, 5, 1)
        Me.tlpSkills.Controls.Add(Me.nudArchery, 2, 2)
        Me.tlpSkills.Controls.Add(Me.nudBlock, 5, 2)
        Me.tlpSkills.Controls.Add(Me.nudSmithing, 2, 3)
        Me.tlpSkills.Controls.Add(Me.nudHeavyArmor, 5, 3)
        Me.tlpSkills.Controls.Add(Me.nudLightArmor, 2, 4)
        Me.tlpSkills.Controls.Add(Me.nudPickpocket, 5, 4)
        Me.tlpSkills.Controls.Add(Me.nudLockpicking, 2, 5)
        Me.tlpSkills.Controls.Add(Me.nudSneak, 5, 5)
        Me.tlpSkills.Controls.Add(Me.nudAlchemy, 2, 6)
        Me.tlpSkills.Controls.Add(Me.nudSpeechcraft, 5, 6)
        Me.tlpSkills.Controls.Add(Me.nudAlteration, 2, 7)
        Me.tlpSkills.Controls.Add(Me.nudConjuration, 5, 7)
        Me.tlpSkills.Controls.Add(Me.nudDestruction, 2, 8)
        Me.tlpSkills.Controls.Add(Me.nudIllusion, 5, 8)
        Me.tlpSkills.Controls.Add(Me.nudEnchanting, 5, 9)
        Me.tlpSkills.Controls.Add(Me.nudOneHanded, 2, 1)
        Me.tlpSkills.Controls.Add(Me.nudRestoration, 2, 9)
        Me.tlpSkills.Location = New System.Drawing.Point(0, 110)
        Me.tlpSkills.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpSkills.Name = "tlpSkills"
        Me.tlpSkills.RowCount = 11
        Me.tlpSkills.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpSkills.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpSkills.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpSkills.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpSkills.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpSkills.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpSkills.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpSkills.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpSkills.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpSkills.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpSkills.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSkills.Size = New System.Drawing.Size(440, 394)
        Me.tlpSkills.TabIndex = 2
        '
        'lblRestoration
        '
        Me.lblRestoration.AutoSize = True
        Me.lblRestoration.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblRestoration.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRestoration.Location = New System.Drawing.Point(36, 300)
        Me.lblRestoration.Margin = New System.Windows.Forms.Padding(0)
        Me.lblRestoration.Name = "lblRestoration"
        Me.lblRestoration.Size = New System.Drawing.Size(90, 35)
        Me.lblRestoration.TabIndex = 29
        Me.lblRestoration.Text = "Restoration:"
        Me.lblRestoration.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDestruction
        '
        Me.lblDestruction.AutoSize = True
        Me.lblDestruction.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDestruction.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDestruction.Location = New System.Drawing.Point(36, 265)
        Me.lblDestruction.Margin = New System.Windows.Forms.Padding(0)
        Me.lblDestruction.Name = "lblDestruction"
        Me.lblDestruction.Size = New System.Drawing.Size(90, 35)
        Me.lblDestruction.TabIndex = 25
        Me.lblDestruction.Text = "Destruction:"
        Me.lblDestruction.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAlteration
        '
        Me.lblAlteration.AutoSize = True
        Me.lblAlteration.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAlteration.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlteration.Location = New System.Drawing.Point(36, 230)
        Me.lblAlteration.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAlteration.Name = "lblAlteration"
        Me.lblAlteration.Size = New System.Drawing.Size(90, 35)
        Me.lblAlteration.TabIndex = 20
        Me.lblAlteration.Text = "Alteration:"
        Me.lblAlteration.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOneHanded
        '
        Me.lblOneHanded.AutoSize = True
        Me.lblOneHanded.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOneHanded.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOneHanded.Location = New System.Drawing.Point(36, 20)
        Me.lblOneHanded.Margin = New System.Windows.Forms.Padding(0)
        Me.lblOneHanded.Name = "lblOneHanded"
        Me.lblOneHanded.Size = New System.Drawing.Size(90, 35)
        Me.lblOneHanded.TabIndex = 6
        Me.lblOneHanded.Text = "One Handed:"
        Me.lblOneHanded.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTwoHanded
        '
        Me.lblTwoHanded.AutoSize = True
        Me.lblTwoHanded.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTwoHanded.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTwoHanded.Location = New System.Drawing.Point(246, 20)
        Me.lblTwoHanded.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTwoHanded.Name = "lblTwoHanded"
        Me.lblTwoHanded.Size = New System.Drawing.Size(90, 35)
        Me.lblTwoHanded.TabIndex = 9
        Me.lblTwoHanded.Text = "Two Handed:"
        Me.lblTwoHanded.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblArchery
        '
        Me.lblArchery.AutoSize = True
        Me.lblArchery.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblArchery.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArchery.Location = New System.Drawing.Point(36, 55)
        Me.lblArchery.Margin = New System.Windows.Forms.Padding(0)
        Me.lblArchery.Name = "lblArchery"
        Me.lblArchery.Size = New System.Drawing.Size(90, 35)
        Me.lblArchery.TabIndex = 8
        Me.lblArchery.Text = "Archery:"
        Me.lblArchery.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBlock
        '
        Me.lblBlock.AutoSize = True
        Me.lblBlock.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblBlock.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBlock.Location = New System.Drawing.Point(246, 55)
        Me.lblBlock.Margin = New System.Windows.Forms.Padding(0)
        Me.lblBlock.Name = "lblBlock"
        Me.lblBlock.Size = New System.Drawing.Size(90, 35)
        Me.lblBlock.TabIndex = 10
        Me.lblBlock.Text = "Block:"
        Me.lblBlock.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSmithing
        '
        Me.lblSmithing.AutoSize = True
        Me.lblSmithing.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSmithing.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSmithing.Location = New System.Drawing.Point(36, 90)
        Me.lblSmithing.Margin = New System.Windows.Forms.Padding(0)
        Me.lblSmithing.Name = "lblSmithing"
        Me.lblSmithing.Size = New System.Drawing.Size(90, 35)
        Me.lblSmithing.TabIndex = 11
        Me.lblSmithing.Text = "Smithing:"
        Me.lblSmithing.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHeavyArmor
        '
        Me.lblHeavyArmor.AutoSize = True
        Me.lblHeavyArmor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHeavyArmor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeavyArmor.Location = New System.Drawing.Point(246, 90)
        Me.lblHeavyArmor.Margin = New System.Windows.Forms.Padding(0)
        Me.lblHeavyArmor.Name = "lblHeavyArmor"
        Me.lblHeavyArmor.Size = New System.Drawing.Size(90, 35)
        Me.lblHeavyArmor.TabIndex = 15
        Me.lblHeavyArmor.Text = "Heavy Armor:"
        Me.lblHeavyArmor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPickpocket
        '
        Me.lblPickpocket.AutoSize = True
        Me.lblPickpocket.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPickpocket.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPickpocket.Location = New System.Drawing.Point(246, 125)
        Me.lblPickpocket.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPickpocket.Name = "lblPickpocket"
        Me.lblPickpocket.Size = New System.Drawing.Size(90, 35)
        Me.lblPickpocket.TabIndex = 16
        Me.lblPickpocket.Text = "Pickpocket:"
        Me.lblPickpocket.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLightArmor
        '
        Me.lblLightArmor.AutoSize = True
        Me.lblLightArmor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLightArmor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLightArmor.Location = New System.Drawing.Point(36, 125)
        Me.lblLightArmor.Margin = New System.Windows.Forms.Padding(0)
        Me.lblLightArmor.Name = "lblLightArmor"
        Me.lblLightArmor.Size = New System.Drawing.Size(90, 35)
        Me.lblLightArmor.TabIndex = 13
        Me.lblLightArmor.Text = "Light Armor:"
        Me.lblLightArmor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLockpicking
        '
        Me.lblLockpicking.AutoSize = True
        Me.lblLockpicking.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLockpicking.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLockpicking.Location = New System.Drawing.Point(36, 160)
        Me.lblLockpicking.Margin = New System.Windows.Forms.Padding(0)
        Me.lblLockpicking.Name = "lblLockpicking"
        Me.lblLockpicking.Size = New System.Drawing.Size(90, 35)
        Me.lblLockpicking.TabIndex = 14
        Me.lblLockpicking.Text = "Lockpicking:"
        Me.lblLockpicking.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSneak
        '
        Me.lblSneak.AutoSize = True
        Me.lblSneak.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSneak.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSneak.Location = New System.Drawing.Point(246, 160)
        Me.lblSneak.Margin = New System.Windows.Forms.Padding(0)
        Me.lblSneak.Name = "lblSneak"
        Me.lblSneak.Size = New System.Drawing.Size(90, 35)
        Me.lblSneak.TabIndex = 12
        Me.lblSneak.Text = "Sneak:"
        Me.lblSneak.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAlchemy
        '
        Me.lblAlchemy.AutoSize = True
        Me.lblAlchemy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAlchemy.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlchemy.Location = New System.Drawing.Point(36, 195)
        Me.lblAlchemy.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAlchemy.Name = "lblAlchemy"
        Me.lblAlchemy.Size = New System.Drawing.Size(90, 35)
        Me.lblAlchemy.TabIndex = 17
        Me.lblAlchemy.Text = "Alchemy:"
        Me.lblAlchemy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSpeechcraft
        '
        Me.lblSpeechcraft.AutoSize = True
        Me.lblSpeechcraft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSpeechcraft.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpeechcraft.Location = New System.Drawing.Point(246, 195)
        Me.lblSpeechcraft.Margin = New System.Windows.Forms.Padding(0)
        Me.lblSpeechcraft.Name = "lblSpeechcraft"
        Me.lblSpeechcraft.Size = New System.Drawing.Size(90, 35)
        Me.lblSpeechcraft.TabIndex = 21
        Me.lblSpeechcraft.Text = "Speechcraft:"
        Me.lblSpeechcraft.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblConjuration
        '
        Me.lblConjuration.AutoSize = True
        Me.lblConjuration.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblConjuration.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConjuration.Location = New System.Drawing.Point(246, 230)
        Me.lblConjuration.Margin = New System.Windows.Forms.Padding(0)
        Me.lblConjuration.Name = "lblConjuration"
        Me.lblConjuration.Size = New System.Drawing.Size(90, 35)
        Me.lblConjuration.TabIndex = 18
        Me.lblConjuration.Text = "Conjuration:"
        Me.lblConjuration.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblIllusion
        '
        Me.lblIllusion.AutoSize = True
        Me.lblIllusion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblIllusion.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIllusion.Location = New System.Drawing.Point(246, 265)
        Me.lblIllusion.Margin = New System.Windows.Forms.Padding(0)
        Me.lblIllusion.Name = "lblIllusion"
        Me.lblIllusion.Size = New System.Drawing.Size(90, 35)
        Me.lblIllusion.TabIndex = 23
        Me.lblIllusion.Text = "Illusion:"
        Me.lblIllusion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEnchanting
        '
        Me.lblEnchanting.AutoSize = True
        Me.lblEnchanting.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEnchanting.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEnchanting.Location = New System.Drawing.Point(246, 300)
        Me.lblEnchanting.Margin = New System.Windows.Forms.Padding(0)
        Me.lblEnchanting.Name = "lblEnchanting"
        Me.lblEnchanting.Size = New System.Drawing.Size(90, 35)
        Me.lblEnchanting.TabIndex = 27
        Me.lblEnchanting.Text = "Enchanting:"
        Me.lblEnchanting.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudTwoHanded
        '
        Me.nudTwoHanded.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudTwoHanded.Location = New System.Drawing.Point(336, 27)
        Me.nudTwoHanded.Margin = New System.Windows.Forms.Padding(0)
        Me.nudTwoHanded.Name = "nudTwoHanded"
        Me.nudTwoHanded.Size = New System.Drawing.Size(60, 20)
        Me.nudTwoHanded.TabIndex = 6
        '
        'nudArchery
        '
        Me.nudArchery.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudArchery.Location = New System.Drawing.Point(126, 62)
        Me.nudArchery.Margin = New System.Windows.Forms.Padding(0)
        Me.nudArchery.Name = "nudArchery"
        Me.nudArchery.Size = New System.Drawing.Size(60, 20)
        Me.nudArchery.TabIndex = 7
        '
        'nudBlock
        '
        Me.nudBlock.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudBlock.Location = New System.Drawing.Point(336, 62)
        Me.nudBlock.Margin = New System.Windows.Forms.Padding(0)
        Me.nudBlock.Name = "nudBlock"
        Me.nudBlock.Size = New System.Drawing.Size(60, 20)
        Me.nudBlock.TabIndex = 8
        '
        'nudSmithing
        '
        Me.nudSmithing.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudSmithing.Location = New System.Drawing.Point(126, 97)
        Me.nudSmithing.Margin = New System.Windows.Forms.Padding(0)
        Me.nudSmithing.Name = "nudSmithing"
        Me.nudSmithing.Size = New System.Drawing.Size(60, 20)
        Me.nudSmithing.TabIndex = 9
        '
        'nudHeavyArmor
        '
        Me.nudHeavyArmor.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudHeavyArmor.Location = New System.Drawing.Point(336, 97)
        Me.nudHeavyArmor.Margin = New System.Windows.Forms.Padding(0)
        Me.nudHeavyArmor.Name = "nudHeavyArmor"
        Me.nudHeavyArmor.Size = New System.Drawing.Size(60, 20)
        Me.nudHeavyArmor.TabIndex = 10
        '
        'nudLightArmor
        '
        Me.nudLightArmor.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudLightArmor.Location = New System.Drawing.Point(126, 132)
        Me.nudLightArmor.Margin = New System.Windows.Forms.Padding(0)
        Me.nudLightArmor.Name = "nudLightArmor"
        Me.nudLightArmor.Size = New System.Drawing.Size(60, 20)
        Me.nudLightArmor.TabIndex = 11
        '
        'nudPickpocket
        '
        Me.nudPickpocket.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudPickpocket.Location = New System.Drawing.Point(336, 132)
        Me.nudPickpocket.Margin = New System.Windows.Forms.Padding(0)
        Me.nudPickpocket.Name = "nudPickpocket"
        Me.nudPickpocket.Size = New System.Drawing.Size(60, 20)
        Me.nudPickpocket.TabIndex = 12
        '
        'nudLockpicking
        '
        Me.nudLockpicking.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudLockpicking.Location = New System.Drawing.Point(126, 167)
        Me.nudLockpicking.Margin = New System.Windows.Forms.Padding(0)
        Me.nudLockpicking.Name = "nudLockpicking"
        Me.nudLockpicking.Size = New System.Drawing.Size(60, 20)
        Me.nudLockpicking.TabIndex = 13
        '
        'nudSneak
        '
        Me.nudSneak.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudSneak.Location = New System.Drawing.Point(336, 167)
        Me.nudSneak.Margin = New System.Windows.Forms.Padding(0)
        Me.nudSneak.Name = "nudSneak"
        Me.nudSneak.Size = New System.Drawing.Size(60, 20)
        Me.nudSneak.TabIndex = 14
        '
        'nudAlchemy
        '
        Me.nudAlchemy.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudAlchemy.Location = New System.Drawing.Point(126, 202)
        Me.nudAlchemy.Margin = New System.Windows.Forms.Padding(0)
        Me.nudAlchemy.Name = "nudAlchemy"
        Me.nudAlchemy.Size = New System.Drawing.Size(60, 20)
        Me.nudAlchemy.TabIndex = 15
        '
        'nudSpeechcraft
        '
        Me.nudSpeechcraft.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudSpeechcraft.Location = New System.Drawing.Point(336, 202)
        Me.nudSpeechcraft.Margin = New System.Windows.Forms.Padding(0)
        Me.nudSpeechcraft.Name = "nudSpeechcraft"
        Me.nudSpeechcraft.Size = New System.Drawing.Size(60, 20)
        Me.nudSpeechcraft.TabIndex = 16
        '
        'nudAlteration
        '
        Me.nudAlteration.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudAlteration.Location = New System.Drawing.Point(126, 237)
        Me.nudAlteration.Margin = New System.Windows.Forms.Padding(0)
        Me.nudAlteration.Name = "nudAlteration"
        Me.nudAlteration.Size = New System.Drawing.Size(60, 20)
        Me.nudAlteration.TabIndex = 17
        '
        'nudConjuration
        '
        Me.nudConjuration.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudConjuration.Location = New System.Drawing.Point(336, 237)
        Me.nudConjuration.Margin = New System.Windows.Forms.Padding(0)
        Me.nudConjuration.Name = "nudConjuration"
        Me.nudConjuration.Size = New System.Drawing.Size(60, 20)
        Me.nudConjuration.TabIndex = 18
        '
        'nudDestruction
        '
        Me.nudDestruction.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudDestruction.Location = New System.Drawing.Point(126, 272)
        Me.nudDestruction.Margin = New System.Windows.Forms.Padding(0)
        Me.nudDestruction.Name = "nudDestruction"
        Me.nudDestruction.Size = New System.Drawing.Size(60, 20)
        Me.nudDestruction.TabIndex = 19
        '
        'nudIllusion
        '
        Me.nudIllusion.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudIllusion.Location = New System.Drawing.Point(336, 272)
        Me.nudIllusion.Margin = New System.Windows.Forms.Padding(0)
        Me.nudIllusion.Name = "nudIllusion"
        Me.nudIllusion.Size = New System.Drawing.Size(60, 20)
        Me.nudIllusion.TabIndex = 20
        '
        'nudEnchanting
        '
        Me.nudEnchanting.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudEnchanting.Location = New System.Drawing.Point(336, 307)
        Me.nudEnchanting.Margin = New System.Windows.Forms.Padding(0)
        Me.nudEnchanting.Name = "nudEnchanting"
        Me.nudEnchanting.Size = New System.Drawing.Size(60, 20)
        Me.nudEnchanting.TabIndex = 22
        '
        'nudOneHanded
        '
        Me.nudOneHanded.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudOneHanded.Location = New System.Drawing.Point(126, 27)
        Me.nudOneHanded.Margin = New System.Windows.Forms.Padding(0)
        Me.nudOneHanded.Name = "nudOneHanded"
        Me.nudOneHanded.Size = New System.Drawing.Size(60, 20)
        Me.nudOneHanded.TabIndex = 5
        '
        'nudRestoration
        '
        Me.nudRestoration.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudRestoration.Location = New System.Drawing.Point(126, 307)
        Me.nudRestoration.Margin = New System.Windows.Forms.Padding(0)
        Me.nudRestoration.Name = "nudRestoration"
        Me.nudRestoration.Size = New System.Drawing.Size(60, 20)
        Me.nudRestoration.TabIndex = 21
        '
        'tbpFactions
        '
        Me.tbpFactions.Controls.Add(Me.flpFactionMain)
        Me.tbpFactions.Location = New System.Drawing.Point(4, 22)
        Me.tbpFactions.Margin = New System.Windows.Forms.Padding(0)
        Me.tbpFactions.Name = "tbpFactions"
        Me.tbpFactions.Size = New System.Drawing.Size(440, 504)
        Me.tbpFactions.TabIndex = 1
        Me.tbpFactions.Text = "Factions"
        Me.tbpFactions.UseVisualStyleBackColor = True
        '
        'flpFactionMain
        '
        Me.flpFactionMain.Controls.Add(Me.pnlFactionHeader)
        Me.flpFactionMain.Controls.Add(Me.flpFactions)
        Me.flpFactionMain.Controls.Add(Me.pnlFactionAdd)
        Me.flpFactionMain.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpFactionMain.Location = New System.Drawing.Point(20, 20)
        Me.flpFactionMain.Margin = New System.Windows.Forms.Padding(0)
        Me.flpFactionMain.Name = "flpFactionMain"
        Me.flpFactionMain.Size = New System.Drawing.Size(406, 464)
        Me.flpFactionMain.TabIndex = 4
        Me.flpFactionMain.WrapContents = False
        '
        'pnlFactionHeader
        '
        Me.pnlFactionHeader.Controls.Add(Me.lblFactionRank)
        Me.pnlFactionHeader.Controls.Add(Me.lblFactionID)
        Me.pnlFactionHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlFactionHeader.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlFactionHeader.Name = "pnlFactionHeader"
        Me.pnlFactionHeader.Size = New System.Drawing.Size(380, 26)
        Me.pnlFactionHeader.TabIndex = 4
        '
        'lblFactionRank
        '
        Me.lblFactionRank.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblFactionRank.AutoSize = True
        Me.lblFactionRank.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFactionRank.Location = New System.Drawing.Point(220, 5)
        Me.lblFactionRank.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.lblFactionRank.Name = "lblFactionRank"
        Me.lblFactionRank.Size = New System.Drawing.Size(36, 13)
        Me.lblFactionRank.TabIndex = 1
        Me.lblFactionRank.Text = "Rank"
        '
        'lblFactionID
        '
        Me.lblFactionID.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblFactionID.AutoSize = True
        Me.lblFactionID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFactionID.Location = New System.Drawing.Point(0, 5)
        Me.lblFactionID.Margin = New System.Windows.Forms.Padding(0)
        Me.lblFactionID.Name = "lblFactionID"
        Me.lblFactionID.Size = New System.Drawing.Size(64, 13)
        Me.lblFactionID.TabIndex = 0
        Me.lblFactionID.Text = "Faction ID"
        '
        'flpFactions
        '
        Me.flpFactions.AutoScroll = True
        Me.flpFactions.AutoSize = True
        Me.flpFactions.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpFactions.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpFactions.Location = New System.Drawing.Point(0, 26)
        Me.flpFactions.Margin = New System.Windows.Forms.Padding(0)
        Me.flpFactions.MaximumSize = New System.Drawing.Size(406, 402)
        Me.flpFactions.MinimumSize = New System.Drawing.Size(406, 0)
        Me.flpFactions.Name = "flpFactions"
        Me.flpFactions.Size = New System.Drawing.Size(406, 0)
        Me.flpFactions.TabIndex = 0
        Me.flpFactions.WrapContents = False
        '
        'pnlFactionAdd
        '
        Me.pnlFactionAdd.Controls.Add(Me.btnFactionAdd)
        Me.pnlFactionAdd.Controls.Add(Me.cboFactionList)
        Me.pnlFactionAdd.Controls.Add(Me.nudFactionRank)
        Me.pnlFactionAdd.Location = New System.Drawing.Point(0, 36)
        Me.pnlFactionAdd.Margin = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.pnlFactionAdd.Name = "pnlFactionAdd"
        Me.pnlFactionAdd.Size = New System.Drawing.Size(380, 26)
        Me.pnlFactionAdd.TabIndex = 3
        '
        'btnFactionAdd
        '
        Me.btnFactionAdd.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnFactionAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFactionAdd.Location = New System.Drawing.Point(300, 1)
        Me.btnFactionAdd.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFactionAdd.Name = "btnFactionAdd"
        Me.btnFactionAdd.Size = New System.Drawing.Size(80, 21)
        Me.btnFactionAdd.TabIndex = 3
        Me.btnFactionAdd.Text = "Add"
        Me.btnFactionAdd.UseVisualStyleBackColor = True
        '
        'cboFactionList
        '
        Me.cboFactionList.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboFactionList.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboFactionList.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboFactionList.DropDownWidth = 320
        Me.cboFactionList.FormattingEnabled = True
        Me.cboFactionList.Location = New System.Drawing.Point(0, 1)
        Me.cboFactionList.Margin = New System.Windows.Forms.Padding(0)
        Me.cboFactionList.Name = "cboFactionList"
        Me.cboFactionList.Size = New System.Drawing.Size(200, 21)
        Me.cboFactionList.TabIndex = 1
        '
        'nudFactionRank
        '
        Me.nudFactionRank.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudFactionRank.Location = New System.Drawing.Point(220, 3)
        Me.nudFactionRank.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.nudFactionRank.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudFactionRank.Name = "nudFactionRank"
        Me.nudFactionRank.Size = New System.Drawing.Size(50, 20)
        Me.nudFactionRank.TabIndex = 2
        '
        'tbpInventory
        '
        Me.tbpInventory.Controls.Add(Me.flpInventoryMain)
        Me.tbpInventory.Location = New System.Drawing.Point(4, 22)
        Me.tbpInventory.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.tbpInventory.Name = "tbpInventory"
        Me.tbpInventory.Size = New System.Drawing.Size(440, 504)
        Me.tbpInventory.TabIndex = 4
        Me.tbpInventory.Text = "Inventory"
        Me.tbpInventory.UseVisualStyleBackColor = True
        '
        'flpInventoryMain
        '
        Me.flpInventoryMain.Controls.Add(Me.pnlInventoryHeader)
        Me.flpInventoryMain.Controls.Add(Me.flpInventory)
        Me.flpInventoryMain.Controls.Add(Me.pnlInventoryAdd)
        Me.flpInventoryMain.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpInventoryMain.Location = New System.Drawing.Point(20, 20)
        Me.flpInventoryMain.Margin = New System.Windows.Forms.Padding(0)
        Me.flpInventoryMain.Name = "flpInventoryMain"
        Me.flpInventoryMain.Size = New System.Drawing.Size(406, 464)
        Me.flpInventoryMain.TabIndex = 5
        Me.flpInventoryMain.WrapContents = False
        '
        'pnlInventoryHeader
        '
        Me.pnlInventoryHeader.Controls.Add(Me.lblInventoryCount)
        Me.pnlInventoryHeader.Controls.Add(Me.lblInventoryItemID)
        Me.pnlInventoryHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlInventoryHeader.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlInventoryHeader.Name = "pnlInventoryHeader"
        Me.pnlInventoryHeader.Size = New System.Drawing.Size(380, 26)
        Me.pnlInventoryHeader.TabIndex = 4
        '
        'lblInventoryCount
        '
        Me.lblInventoryCount.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblInventoryCount.AutoSize = True
        Me.lblInventoryCount.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInventoryCount.Location = New System.Drawing.Point(220, 5)
        Me.lblInventoryCount.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.lblInventoryCount.Name = "lblInventoryCount"
        Me.lblInventoryCount.Size = New System.Drawing.Size(40, 13)
        Me.lblInventoryCount.TabIndex = 1
        Me.lblInventoryCount.Text = "Count"
        '
        'lblInventoryItemID
        '
        Me.lblInventoryItemID.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblInventoryItemID.AutoSize = True
        Me.lblInventoryItemID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInventoryItemID.Location = New System.Drawing.Point(0, 5)
        Me.lblInventoryItemID.Margin = New System.Windows.Forms.Padding(0)
        Me.lblInventoryItemID.Name = "lblInventoryItemID"
        Me.lblInventoryItemID.Size = New System.Drawing.Size(51, 13)
        Me.lblInventoryItemID.TabIndex = 0
        Me.lblInventoryItemID.Text = "Item ID"
        Me.lblInventoryItemID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'flpInventory
        '
        Me.flpInventory.AutoScroll = True
        Me.flpInventory.AutoSize = True
        Me.flpInventory.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpInventory.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpInventory.Location = New System.Drawing.Point(0, 26)
        Me.flpInventory.Margin = New System.Windows.Forms.Padding(0)
        Me.flpInventory.MaximumSize = New System.Drawing.Size(406, 402)
        Me.flpInventory.MinimumSize = New System.Drawing.Size(406, 0)
        Me.flpInventory.Name = "flpInventory"
        Me.flpInventory.Size = New System.Drawing.Size(406, 0)
        Me.flpInventory.TabIndex = 0
        Me.flpInventory.WrapContents = False
        '
        'pnlInventoryAdd
        '
        Me.pnlInventoryAdd.Controls.Add(Me.cboInventoryList)
        Me.pnlInventoryAdd.Controls.Add(Me.btnInventoryAdd)
        Me.pnlInventoryAdd.Controls.Add(Me.nudInventoryCount)
        Me.pnlInventoryAdd.Location = New System.Drawing.Point(0, 36)
        Me.pnlInventoryAdd.Margin = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.pnlInventoryAdd.Name = "pnlInventoryAdd"
        Me.pnlInventoryAdd.Size = New System.Drawing.Size(380, 26)
        Me.pnlInventoryAdd.TabIndex = 3
        '
        'cboInventoryList
        '
        Me.cboInventoryList.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboInventoryList.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboInventoryList.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboInventoryList.DropDownWidth = 300
        Me.cboInventoryList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboInventoryList.FormattingEnabled = True
        Me.cboInventoryList.Location = New System.Drawing.Point(0, 1)
        Me.cboInventoryList.Margin = New System.Windows.Forms.Padding(0)
        Me.cboInventoryList.Name = "cboInventoryList"
    End Sub

End Class

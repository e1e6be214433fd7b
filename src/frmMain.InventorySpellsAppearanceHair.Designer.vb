Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        '
        'cboInventoryList
        '
        Me.cboInventoryList.Size = New System.Drawing.Size(200, 21)
        Me.cboInventoryList.TabIndex = 1
        '
        'btnInventoryAdd
        '
        Me.btnInventoryAdd.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnInventoryAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInventoryAdd.Location = New System.Drawing.Point(300, 1)
        Me.btnInventoryAdd.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.btnInventoryAdd.Name = "btnInventoryAdd"
        Me.btnInventoryAdd.Size = New System.Drawing.Size(80, 21)
        Me.btnInventoryAdd.TabIndex = 3
        Me.btnInventoryAdd.Text = "Add"
        Me.btnInventoryAdd.UseVisualStyleBackColor = True
        '
        'nudInventoryCount
        '
        Me.nudInventoryCount.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudInventoryCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudInventoryCount.Location = New System.Drawing.Point(220, 3)
        Me.nudInventoryCount.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.nudInventoryCount.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.nudInventoryCount.Name = "nudInventoryCount"
        Me.nudInventoryCount.Size = New System.Drawing.Size(50, 20)
        Me.nudInventoryCount.TabIndex = 2
        '
        'tbpSpells
        '
        Me.tbpSpells.Controls.Add(Me.flpSpellMain)
        Me.tbpSpells.Location = New System.Drawing.Point(4, 22)
        Me.tbpSpells.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.tbpSpells.Name = "tbpSpells"
        Me.tbpSpells.Size = New System.Drawing.Size(440, 504)
        Me.tbpSpells.TabIndex = 3
        Me.tbpSpells.Text = "Spells"
        Me.tbpSpells.UseVisualStyleBackColor = True
        '
        'flpSpellMain
        '
        Me.flpSpellMain.Controls.Add(Me.pnlSpellHeader)
        Me.flpSpellMain.Controls.Add(Me.flpSpells)
        Me.flpSpellMain.Controls.Add(Me.pnlSpellAdd)
        Me.flpSpellMain.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpSpellMain.Location = New System.Drawing.Point(20, 20)
        Me.flpSpellMain.Margin = New System.Windows.Forms.Padding(0)
        Me.flpSpellMain.Name = "flpSpellMain"
        Me.flpSpellMain.Size = New System.Drawing.Size(406, 464)
        Me.flpSpellMain.TabIndex = 6
        Me.flpSpellMain.WrapContents = False
        '
        'pnlSpellHeader
        '
        Me.pnlSpellHeader.Controls.Add(Me.lblSpellID)
        Me.pnlSpellHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlSpellHeader.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlSpellHeader.Name = "pnlSpellHeader"
        Me.pnlSpellHeader.Size = New System.Drawing.Size(380, 26)
        Me.pnlSpellHeader.TabIndex = 4
        '
        'lblSpellID
        '
        Me.lblSpellID.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblSpellID.AutoSize = True
        Me.lblSpellID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpellID.Location = New System.Drawing.Point(0, 5)
        Me.lblSpellID.Margin = New System.Windows.Forms.Padding(0)
        Me.lblSpellID.Name = "lblSpellID"
        Me.lblSpellID.Size = New System.Drawing.Size(50, 13)
        Me.lblSpellID.TabIndex = 0
        Me.lblSpellID.Text = "Spell ID"
        '
        'flpSpells
        '
        Me.flpSpells.AutoScroll = True
        Me.flpSpells.AutoSize = True
        Me.flpSpells.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpSpells.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpSpells.Location = New System.Drawing.Point(0, 26)
        Me.flpSpells.Margin = New System.Windows.Forms.Padding(0)
        Me.flpSpells.MaximumSize = New System.Drawing.Size(406, 402)
        Me.flpSpells.MinimumSize = New System.Drawing.Size(406, 0)
        Me.flpSpells.Name = "flpSpells"
        Me.flpSpells.Size = New System.Drawing.Size(406, 0)
        Me.flpSpells.TabIndex = 0
        Me.flpSpells.WrapContents = False
        '
        'pnlSpellAdd
        '
        Me.pnlSpellAdd.Controls.Add(Me.btnSpellAdd)
        Me.pnlSpellAdd.Controls.Add(Me.cboSpellList)
        Me.pnlSpellAdd.Location = New System.Drawing.Point(0, 36)
        Me.pnlSpellAdd.Margin = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.pnlSpellAdd.Name = "pnlSpellAdd"
        Me.pnlSpellAdd.Size = New System.Drawing.Size(380, 26)
        Me.pnlSpellAdd.TabIndex = 3
        '
        'btnSpellAdd
        '
        Me.btnSpellAdd.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnSpellAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSpellAdd.Location = New System.Drawing.Point(300, 1)
        Me.btnSpellAdd.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.btnSpellAdd.Name = "btnSpellAdd"
        Me.btnSpellAdd.Size = New System.Drawing.Size(80, 21)
        Me.btnSpellAdd.TabIndex = 2
        Me.btnSpellAdd.Text = "Add"
        Me.btnSpellAdd.UseVisualStyleBackColor = True
        '
        'cboSpellList
        '
        Me.cboSpellList.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboSpellList.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboSpellList.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboSpellList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSpellList.FormattingEnabled = True
        Me.cboSpellList.Location = New System.Drawing.Point(0, 1)
        Me.cboSpellList.Margin = New System.Windows.Forms.Padding(0)
        Me.cboSpellList.Name = "cboSpellList"
        Me.cboSpellList.Size = New System.Drawing.Size(280, 21)
        Me.cboSpellList.TabIndex = 1
        '
        'tbpAppearance
        '
        Me.tbpAppearance.Controls.Add(Me.tbcAppearance)
        Me.tbpAppearance.Location = New System.Drawing.Point(4, 22)
        Me.tbpAppearance.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.tbpAppearance.Name = "tbpAppearance"
        Me.tbpAppearance.Size = New System.Drawing.Size(440, 504)
        Me.tbpAppearance.TabIndex = 5
        Me.tbpAppearance.Text = "Appearance"
        Me.tbpAppearance.UseVisualStyleBackColor = True
        '
        'tbcAppearance
        '
        Me.tbcAppearance.Controls.Add(Me.tpgGeneral)
        Me.tbcAppearance.Controls.Add(Me.tbpHairs)
        Me.tbcAppearance.Controls.Add(Me.tbpParts)
        Me.tbcAppearance.Controls.Add(Me.tbpFeatures)
        Me.tbcAppearance.Location = New System.Drawing.Point(10, 10)
        Me.tbcAppearance.Margin = New System.Windows.Forms.Padding(0)
        Me.tbcAppearance.Name = "tbcAppearance"
        Me.tbcAppearance.SelectedIndex = 0
        Me.tbcAppearance.Size = New System.Drawing.Size(426, 484)
        Me.tbcAppearance.TabIndex = 11
        '
        'tpgGeneral
        '
        Me.tpgGeneral.Controls.Add(Me.tlpGeneral)
        Me.tpgGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tpgGeneral.Margin = New System.Windows.Forms.Padding(0)
        Me.tpgGeneral.Name = "tpgGeneral"
        Me.tpgGeneral.Size = New System.Drawing.Size(418, 458)
        Me.tpgGeneral.TabIndex = 0
        Me.tpgGeneral.Text = "General"
        Me.tpgGeneral.UseVisualStyleBackColor = True
        '
        'tlpGeneral
        '
        Me.tlpGeneral.ColumnCount = 4
        Me.tlpGeneral.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpGeneral.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 125.0!))
        Me.tlpGeneral.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.tlpGeneral.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpGeneral.Controls.Add(Me.lblARace, 1, 1)
        Me.tlpGeneral.Controls.Add(Me.cboARace, 2, 1)
        Me.tlpGeneral.Controls.Add(Me.lblAGender, 1, 2)
        Me.tlpGeneral.Controls.Add(Me.cboAGender, 2, 2)
        Me.tlpGeneral.Controls.Add(Me.lblAWeight, 1, 3)
        Me.tlpGeneral.Controls.Add(Me.nudAWeight, 2, 3)
        Me.tlpGeneral.Controls.Add(Me.lblAMarks, 1, 6)
        Me.tlpGeneral.Controls.Add(Me.lblAHead, 1, 4)
        Me.tlpGeneral.Controls.Add(Me.cboAComplexion, 2, 5)
        Me.tlpGeneral.Controls.Add(Me.cboAHead, 2, 4)
        Me.tlpGeneral.Controls.Add(Me.lblAComplexion, 1, 5)
        Me.tlpGeneral.Controls.Add(Me.lblAVampire, 1, 7)
        Me.tlpGeneral.Controls.Add(Me.tkbAVampire, 2, 7)
        Me.tlpGeneral.Controls.Add(Me.cboAMarks, 2, 6)
        Me.tlpGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpGeneral.Location = New System.Drawing.Point(0, 0)
        Me.tlpGeneral.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpGeneral.Name = "tlpGeneral"
        Me.tlpGeneral.RowCount = 9
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tlpGeneral.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpGeneral.Size = New System.Drawing.Size(421, 467)
        Me.tlpGeneral.TabIndex = 0
        '
        'lblARace
        '
        Me.lblARace.AutoSize = True
        Me.lblARace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblARace.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblARace.Location = New System.Drawing.Point(48, 93)
        Me.lblARace.Margin = New System.Windows.Forms.Padding(0)
        Me.lblARace.Name = "lblARace"
        Me.lblARace.Size = New System.Drawing.Size(125, 40)
        Me.lblARace.TabIndex = 7
        Me.lblARace.Text = "Race:"
        Me.lblARace.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboARace
        '
        Me.cboARace.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboARace.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboARace.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboARace.DropDownWidth = 250
        Me.cboARace.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboARace.FormattingEnabled = True
        Me.cboARace.Location = New System.Drawing.Point(173, 102)
        Me.cboARace.Margin = New System.Windows.Forms.Padding(0)
        Me.cboARace.Name = "cboARace"
        Me.cboARace.Size = New System.Drawing.Size(200, 21)
        Me.cboARace.TabIndex = 1
        '
        'lblAGender
        '
        Me.lblAGender.AutoSize = True
        Me.lblAGender.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAGender.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAGender.Location = New System.Drawing.Point(48, 133)
        Me.lblAGender.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAGender.Name = "lblAGender"
        Me.lblAGender.Size = New System.Drawing.Size(125, 40)
        Me.lblAGender.TabIndex = 8
        Me.lblAGender.Text = "Gender:"
        Me.lblAGender.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboAGender
        '
        Me.cboAGender.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboAGender.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboAGender.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboAGender.DropDownWidth = 250
        Me.cboAGender.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAGender.FormattingEnabled = True
        Me.cboAGender.Location = New System.Drawing.Point(173, 142)
        Me.cboAGender.Margin = New System.Windows.Forms.Padding(0)
        Me.cboAGender.Name = "cboAGender"
        Me.cboAGender.Size = New System.Drawing.Size(200, 21)
        Me.cboAGender.TabIndex = 9
        '
        'lblAWeight
        '
        Me.lblAWeight.AutoSize = True
        Me.lblAWeight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAWeight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAWeight.Location = New System.Drawing.Point(48, 173)
        Me.lblAWeight.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAWeight.Name = "lblAWeight"
        Me.lblAWeight.Size = New System.Drawing.Size(125, 40)
        Me.lblAWeight.TabIndex = 42
        Me.lblAWeight.Text = "Weight:"
        Me.lblAWeight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudAWeight
        '
        Me.nudAWeight.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudAWeight.DecimalPlaces = 2
        Me.nudAWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudAWeight.Location = New System.Drawing.Point(173, 183)
        Me.nudAWeight.Margin = New System.Windows.Forms.Padding(0)
        Me.nudAWeight.Name = "nudAWeight"
        Me.nudAWeight.Size = New System.Drawing.Size(200, 20)
        Me.nudAWeight.TabIndex = 9
        '
        'lblAMarks
        '
        Me.lblAMarks.AutoSize = True
        Me.lblAMarks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAMarks.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAMarks.Location = New System.Drawing.Point(48, 293)
        Me.lblAMarks.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAMarks.Name = "lblAMarks"
        Me.lblAMarks.Size = New System.Drawing.Size(125, 40)
        Me.lblAMarks.TabIndex = 19
        Me.lblAMarks.Text = "Marks:"
        Me.lblAMarks.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAHead
        '
        Me.lblAHead.AutoSize = True
        Me.lblAHead.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAHead.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAHead.Location = New System.Drawing.Point(48, 213)
        Me.lblAHead.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAHead.Name = "lblAHead"
        Me.lblAHead.Size = New System.Drawing.Size(125, 40)
        Me.lblAHead.TabIndex = 41
        Me.lblAHead.Text = "Head:"
        Me.lblAHead.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboAComplexion
        '
        Me.cboAComplexion.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboAComplexion.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboAComplexion.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboAComplexion.DropDownWidth = 300
        Me.cboAComplexion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAComplexion.FormattingEnabled = True
        Me.cboAComplexion.Location = New System.Drawing.Point(173, 262)
        Me.cboAComplexion.Margin = New System.Windows.Forms.Padding(0)
        Me.cboAComplexion.Name = "cboAComplexion"
        Me.cboAComplexion.Size = New System.Drawing.Size(200, 21)
        Me.cboAComplexion.TabIndex = 5
        '
        'cboAHead
        '
        Me.cboAHead.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboAHead.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboAHead.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboAHead.DropDownWidth = 250
        Me.cboAHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAHead.FormattingEnabled = True
        Me.cboAHead.Location = New System.Drawing.Point(173, 222)
        Me.cboAHead.Margin = New System.Windows.Forms.Padding(0)
        Me.cboAHead.Name = "cboAHead"
        Me.cboAHead.Size = New System.Drawing.Size(200, 21)
        Me.cboAHead.TabIndex = 1
        '
        'lblAComplexion
        '
        Me.lblAComplexion.AutoSize = True
        Me.lblAComplexion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAComplexion.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAComplexion.Location = New System.Drawing.Point(48, 253)
        Me.lblAComplexion.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAComplexion.Name = "lblAComplexion"
        Me.lblAComplexion.Size = New System.Drawing.Size(125, 40)
        Me.lblAComplexion.TabIndex = 17
        Me.lblAComplexion.Text = "Complexion:"
        Me.lblAComplexion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAVampire
        '
        Me.lblAVampire.AutoSize = True
        Me.lblAVampire.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAVampire.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAVampire.Location = New System.Drawing.Point(48, 333)
        Me.lblAVampire.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAVampire.Name = "lblAVampire"
        Me.lblAVampire.Size = New System.Drawing.Size(125, 40)
        Me.lblAVampire.TabIndex = 43
        Me.lblAVampire.Text = "Vampire Morph:"
        Me.lblAVampire.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tkbAVampire
        '
        Me.tkbAVampire.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbAVampire.AutoSize = False
        Me.tkbAVampire.BackColor = System.Drawing.SystemColors.Window
        Me.tkbAVampire.Location = New System.Drawing.Point(173, 343)
        Me.tkbAVampire.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbAVampire.Maximum = 100
        Me.tkbAVampire.Name = "tkbAVampire"
        Me.tkbAVampire.Size = New System.Drawing.Size(200, 20)
        Me.tkbAVampire.TabIndex = 44
        Me.tkbAVampire.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'cboAMarks
        '
        Me.cboAMarks.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboAMarks.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboAMarks.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboAMarks.DropDownWidth = 250
        Me.cboAMarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAMarks.FormattingEnabled = True
        Me.cboAMarks.Location = New System.Drawing.Point(173, 302)
        Me.cboAMarks.Margin = New System.Windows.Forms.Padding(0)
        Me.cboAMarks.Name = "cboAMarks"
        Me.cboAMarks.Size = New System.Drawing.Size(200, 21)
        Me.cboAMarks.TabIndex = 6
        '
        'tbpHairs
        '
        Me.tbpHairs.Controls.Add(Me.tlpHairs)
        Me.tbpHairs.Location = New System.Drawing.Point(4, 22)
        Me.tbpHairs.Margin = New System.Windows.Forms.Padding(0)
        Me.tbpHairs.Name = "tbpHairs"
        Me.tbpHairs.Size = New System.Drawing.Size(418, 458)
        Me.tbpHairs.TabIndex = 2
        Me.tbpHairs.Text = "Hairs"
        Me.tbpHairs.UseVisualStyleBackColor = True
        '
        'tlpHairs
        '
        Me.tlpHairs.ColumnCount = 3
        Me.tlpHairs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpHairs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHairs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpHairs.Controls.Add(Me.flpHairs, 1, 1)
        Me.tlpHairs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpHairs.Location = New System.Drawing.Point(0, 0)
        Me.tlpHairs.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpHairs.Name = "tlpHairs"
        Me.tlpHairs.RowCount = 3
        Me.tlpHairs.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpHairs.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpHairs.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpHairs.Size = New System.Drawing.Size(421, 467)
        Me.tlpHairs.TabIndex = 0
        '
        'flpHairs
        '
        Me.flpHairs.AutoSize = True
        Me.flpHairs.Controls.Add(Me.tlpHairs1)
        Me.flpHairs.Controls.Add(Me.tlpHairsFix)
        Me.flpHairs.Controls.Add(Me.tlpHairs2)
        Me.flpHairs.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpHairs.Location = New System.Drawing.Point(50, 32)
        Me.flpHairs.Margin = New System.Windows.Forms.Padding(0)
        Me.flpHairs.Name = "flpHairs"
        Me.flpHairs.Size = New System.Drawing.Size(320, 403)
        Me.flpHairs.TabIndex = 11
        Me.flpHairs.WrapContents = False
        '
        'tlpHairs1
        '
        Me.tlpHairs1.AutoSize = True
        Me.tlpHairs1.ColumnCount = 2
        Me.tlpHairs1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tlpHairs1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.tlpHairs1.Controls.Add(Me.chkAHairE, 0, 0)
        Me.tlpHairs1.Controls.Add(Me.cboAHair, 1, 0)
        Me.tlpHairs1.Controls.Add(Me.chkAHairColorE, 0, 1)
        Me.tlpHairs1.Controls.Add(Me.tkbABlue, 1, 3)
        Me.tlpHairs1.Controls.Add(Me.pnlAHairColor, 1, 1)
        Me.tlpHairs1.Controls.Add(Me.tkbAGreen, 1, 2)
        Me.tlpHairs1.Location = New System.Drawing.Point(0, 0)
        Me.tlpHairs1.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpHairs1.Name = "tlpHairs1"
        Me.tlpHairs1.RowCount = 4
        Me.tlpHairs1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpHairs1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpHairs1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpHairs1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpHairs1.Size = New System.Drawing.Size(320, 108)
        Me.tlpHairs1.TabIndex = 0
        '
        'chkAHairE
        '
        Me.chkAHairE.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkAHairE.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkAHairE.Location = New System.Drawing.Point(0, 3)
        Me.chkAHairE.Margin = New System.Windows.Forms.Padding(0)
        Me.chkAHairE.Name = "chkAHairE"
        Me.chkAHairE.Size = New System.Drawing.Size(115, 21)
        Me.chkAHairE.TabIndex = 2
        Me.chkAHairE.Text = "Hair: (Default)"
        Me.chkAHairE.UseVisualStyleBackColor = True
        '
        'cboAHair
        '
        Me.cboAHair.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboAHair.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboAHair.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboAHair.DropDownWidth = 250
        Me.cboAHair.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAHair.FormattingEnabled = True
        Me.cboAHair.Location = New System.Drawing.Point(120, 3)
        Me.cboAHair.Margin = New System.Windows.Forms.Padding(0)
        Me.cboAHair.Name = "cboAHair"
        Me.cboAHair.Size = New System.Drawing.Size(200, 21)
        Me.cboAHair.TabIndex = 3
        '
        'chkAHairColorE
        '
        Me.chkAHairColorE.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkAHairColorE.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkAHairColorE.Location = New System.Drawing.Point(0, 30)
        Me.chkAHairColorE.Margin = New System.Windows.Forms.Padding(0)
        Me.chkAHairColorE.Name = "chkAHairColorE"
        Me.chkAHairColorE.Size = New System.Drawing.Size(115, 21)
        Me.chkAHairColorE.TabIndex = 43
        Me.chkAHairColorE.Text = "Hair Color: (Default)"
        Me.chkAHairColorE.UseVisualStyleBackColor = True
        '
        'tkbABlue
        '
        Me.tkbABlue.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbABlue.AutoSize = False
        Me.tkbABlue.BackColor = System.Drawing.Color.AliceBlue
        Me.tkbABlue.Location = New System.Drawing.Point(120, 84)
        Me.tkbABlue.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbABlue.Maximum = 128
        Me.tkbABlue.Name = "tkbABlue"
        Me.tkbABlue.Size = New System.Drawing.Size(200, 20)
        Me.tkbABlue.TabIndex = 2
        Me.tkbABlue.TickStyle = System.Windows.Forms.TickStyle.None
        Me.tkbABlue.Visible = False
        '
        'pnlAHairColor
        '
        Me.pnlAHairColor.Controls.Add(Me.tkbARed)
        Me.pnlAHairColor.Controls.Add(Me.cboAHairColor)
        Me.pnlAHairColor.Location = New System.Drawing.Point(120, 27)
        Me.pnlAHairColor.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlAHairColor.Name = "pnlAHairColor"
        Me.pnlAHairColor.Size = New System.Drawing.Size(200, 27)
        Me.pnlAHairColor.TabIndex = 44
        '
        'tkbARed
        '
        Me.tkbARed.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbARed.AutoSize = False
        Me.tkbARed.BackColor = System.Drawing.Color.Snow
        Me.tkbARed.Location = New System.Drawing.Point(0, 3)
        Me.tkbARed.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbARed.Maximum = 128
        Me.tkbARed.Name = "tkbARed"
        Me.tkbARed.Size = New System.Drawing.Size(200, 20)
        Me.tkbARed.TabIndex = 0
        Me.tkbARed.TickStyle = System.Windows.Forms.TickStyle.None
        Me.tkbARed.Visible = False
        '
        'cboAHairColor
        '
        Me.cboAHairColor.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboAHairColor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboAHairColor.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboAHairColor.DropDownWidth = 200
        Me.cboAHairColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAHairColor.FormattingEnabled = True
        Me.cboAHairColor.Location = New System.Drawing.Point(0, 3)
        Me.cboAHairColor.Margin = New System.Windows.Forms.Padding(0)
        Me.cboAHairColor.Name = "cboAHairColor"
        Me.cboAHairColor.Size = New System.Drawing.Size(200, 21)
        Me.cboAHairColor.TabIndex = 4
        '
        'tkbAGreen
        '
        Me.tkbAGreen.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbAGreen.AutoSize = False
        Me.tkbAGreen.BackColor = System.Drawing.Color.Honeydew
        Me.tkbAGreen.Location = New System.Drawing.Point(120, 57)
        Me.tkbAGreen.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbAGreen.Maximum = 128
        Me.tkbAGreen.Name = "tkbAGreen"
        Me.tkbAGreen.Size = New System.Drawing.Size(200, 20)
        Me.tkbAGreen.TabIndex = 1
        Me.tkbAGreen.TickStyle = System.Windows.Forms.TickStyle.None
        Me.tkbAGreen.Visible = False
        '
        'tlpHairsFix
        '
        Me.tlpHairsFix.AutoSize = True
        Me.tlpHairsFix.ColumnCount = 2
        Me.tlpHairsFix.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tlpHairsFix.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.tlpHairsFix.Controls.Add(Me.lblAHairFixPart, 0, 0)
        Me.tlpHairsFix.Controls.Add(Me.cboAHairFixPart, 1, 0)
        Me.tlpHairsFix.Controls.Add(Me.pnlAHairFixScale, 1, 4)
        Me.tlpHairsFix.Controls.Add(Me.lblAHairFixScale, 0, 4)
        Me.tlpHairsFix.Controls.Add(Me.pnlAHairFixRotate, 1, 5)
        Me.tlpHairsFix.Controls.Add(Me.lblAHairFixUpDown, 0, 1)
        Me.tlpHairsFix.Controls.Add(Me.pnlAHairFixInOut, 1, 3)
        Me.tlpHairsFix.Controls.Add(Me.lblAHairFixLeftRight, 0, 2)
        Me.tlpHairsFix.Controls.Add(Me.pnlAHairFixLeftRight, 1, 2)
        Me.tlpHairsFix.Controls.Add(Me.lblAHairFixInOut, 0, 3)
        Me.tlpHairsFix.Controls.Add(Me.lblAHairFixRotate, 0, 5)
        Me.tlpHairsFix.Controls.Add(Me.pnlAHairFixUpDown, 1, 1)
        Me.tlpHairsFix.Location = New System.Drawing.Point(0, 108)
        Me.tlpHairsFix.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpHairsFix.Name = "tlpHairsFix"
        Me.tlpHairsFix.RowCount = 6
        Me.tlpHairsFix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tlpHairsFix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tlpHairsFix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tlpHairsFix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tlpHairsFix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tlpHairsFix.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tlpHairsFix.Size = New System.Drawing.Size(320, 132)
        Me.tlpHairsFix.TabIndex = 1
        Me.tlpHairsFix.Visible = False
        '
        'lblAHairFixPart
        '
        Me.lblAHairFixPart.AutoSize = True
        Me.lblAHairFixPart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAHairFixPart.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAHairFixPart.Location = New System.Drawing.Point(0, 0)
        Me.lblAHairFixPart.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAHairFixPart.Name = "lblAHairFixPart"
        Me.lblAHairFixPart.Size = New System.Drawing.Size(120, 22)
        Me.lblAHairFixPart.TabIndex = 55
        Me.lblAHairFixPart.Text = "Hair Fix Part:"
        Me.lblAHairFixPart.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboAHairFixPart
        '
        Me.cboAHairFixPart.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboAHairFixPart.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboAHairFixPart.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboAHairFixPart.DropDownWidth = 250
        Me.cboAHairFixPart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAHairFixPart.FormattingEnabled = True
        Me.cboAHairFixPart.Location = New System.Drawing.Point(120, 0)
        Me.cboAHairFixPart.Margin = New System.Windows.Forms.Padding(0)
        Me.cboAHairFixPart.Name = "cboAHairFixPart"
        Me.cboAHairFixPart.Size = New System.Drawing.Size(200, 21)
        Me.cboAHairFixPart.TabIndex = 45
        '
        'pnlAHairFixScale
        '
        Me.pnlAHairFixScale.Controls.Add(Me.tkbAHairFixScale)
        Me.pnlAHairFixScale.Controls.Add(Me.nudAHairFixScale)
        Me.pnlAHairFixScale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAHairFixScale.Location = New System.Drawing.Point(120, 88)
        Me.pnlAHairFixScale.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlAHairFixScale.Name = "pnlAHairFixScale"
        Me.pnlAHairFixScale.Size = New System.Drawing.Size(200, 22)
        Me.pnlAHairFixScale.TabIndex = 54
        '
        'tkbAHairFixScale
        '
        Me.tkbAHairFixScale.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbAHairFixScale.AutoSize = False
        Me.tkbAHairFixScale.BackColor = System.Drawing.SystemColors.Window
        Me.tkbAHairFixScale.LargeChange = 2
        Me.tkbAHairFixScale.Location = New System.Drawing.Point(47, 1)
        Me.tkbAHairFixScale.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbAHairFixScale.Maximum = 100
        Me.tkbAHairFixScale.Minimum = -100
        Me.tkbAHairFixScale.Name = "tkbAHairFixScale"
        Me.tkbAHairFixScale.Size = New System.Drawing.Size(153, 20)
        Me.tkbAHairFixScale.TabIndex = 53
        Me.tkbAHairFixScale.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'nudAHairFixScale
        '
        Me.nudAHairFixScale.DecimalPlaces = 2
        Me.nudAHairFixScale.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudAHairFixScale.Location = New System.Drawing.Point(0, 4)
        Me.nudAHairFixScale.Margin = New System.Windows.Forms.Padding(0)
        Me.nudAHairFixScale.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.nudAHairFixScale.Minimum = New Decimal(New Integer() {50, 0, 0, -2147483648})
        Me.nudAHairFixScale.Name = "nudAHairFixScale"
        Me.nudAHairFixScale.Size = New System.Drawing.Size(47, 20)
        Me.nudAHairFixScale.TabIndex = 53
        '
        'lblAHairFixScale
        '
        Me.lblAHairFixScale.AutoSize = True
        Me.lblAHairFixScale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAHairFixScale.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAHairFixScale.Location = New System.Drawing.Point(0, 88)
        Me.lblAHairFixScale.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAHairFixScale.Name = "lblAHairFixScale"
        Me.lblAHairFixScale.Size = New System.Drawing.Size(120, 22)
        Me.lblAHairFixScale.TabIndex = 51
        Me.lblAHairFixScale.Text = "Hair Fix Scale:"
        Me.lblAHairFixScale.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlAHairFixRotate
        '
        Me.pnlAHairFixRotate.Controls.Add(Me.tkbAHairFixRotate)
        Me.pnlAHairFixRotate.Controls.Add(Me.nudAHairFixRotate)
        Me.pnlAHairFixRotate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAHairFixRotate.Location = New System.Drawing.Point(120, 110)
        Me.pnlAHairFixRotate.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlAHairFixRotate.Name = "pnlAHairFixRotate"
        Me.pnlAHairFixRotate.Size = New System.Drawing.Size(200, 22)
        Me.pnlAHairFixRotate.TabIndex = 50
        '
        'tkbAHairFixRotate
        '
        Me.tkbAHairFixRotate.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbAHairFixRotate.AutoSize = False
        Me.tkbAHairFixRotate.BackColor = System.Drawing.SystemColors.Window
        Me.tkbAHairFixRotate.Location = New System.Drawing.Point(47, 1)
        Me.tkbAHairFixRotate.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbAHairFixRotate.Maximum = 100
        Me.tkbAHairFixRotate.Minimum = -100
        Me.tkbAHairFixRotate.Name = "tkbAHairFixRotate"
        Me.tkbAHairFixRotate.Size = New System.Drawing.Size(153, 20)
        Me.tkbAHairFixRotate.TabIndex = 54
        Me.tkbAHairFixRotate.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'nudAHairFixRotate
        '
        Me.nudAHairFixRotate.DecimalPlaces = 2
        Me.nudAHairFixRotate.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudAHairFixRotate.Location = New System.Drawing.Point(0, 4)
        Me.nudAHairFixRotate.Margin = New System.Windows.Forms.Padding(0)
        Me.nudAHairFixRotate.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.nudAHairFixRotate.Minimum = New Decimal(New Integer() {180, 0, 0, -2147483648})
        Me.nudAHairFixRotate.Name = "nudAHairFixRotate"
        Me.nudAHairFixRotate.Size = New System.Drawing.Size(47, 20)
        Me.nudAHairFixRotate.TabIndex = 54
        '
        'lblAHairFixUpDown
        '
        Me.lblAHairFixUpDown.AutoSize = True
        Me.lblAHairFixUpDown.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAHairFixUpDown.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAHairFixUpDown.Location = New System.Drawing.Point(0, 22)
        Me.lblAHairFixUpDown.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAHairFixUpDown.Name = "lblAHairFixUpDown"
        Me.lblAHairFixUpDown.Size = New System.Drawing.Size(120, 22)
        Me.lblAHairFixUpDown.TabIndex = 45
        Me.lblAHairFixUpDown.Text = "Hair Fix Up/Down:"
        Me.lblAHairFixUpDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlAHairFixInOut
        '
        Me.pnlAHairFixInOut.Controls.Add(Me.tkbAHairFixInOut)
        Me.pnlAHairFixInOut.Controls.Add(Me.nudAHairFixInOut)
        Me.pnlAHairFixInOut.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAHairFixInOut.Location = New System.Drawing.Point(120, 66)
        Me.pnlAHairFixInOut.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlAHairFixInOut.Name = "pnlAHairFixInOut"
        Me.pnlAHairFixInOut.Size = New System.Drawing.Size(200, 22)
        Me.pnlAHairFixInOut.TabIndex = 50
        '
        'tkbAHairFixInOut
        '
        Me.tkbAHairFixInOut.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbAHairFixInOut.AutoSize = False
        Me.tkbAHairFixInOut.BackColor = System.Drawing.SystemColors.Window
        Me.tkbAHairFixInOut.Location = New System.Drawing.Point(47, 1)
        Me.tkbAHairFixInOut.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbAHairFixInOut.Maximum = 100
        Me.tkbAHairFixInOut.Minimum = -100
        Me.tkbAHairFixInOut.Name = "tkbAHairFixInOut"
        Me.tkbAHairFixInOut.Size = New System.Drawing.Size(153, 20)
        Me.tkbAHairFixInOut.TabIndex = 53
        Me.tkbAHairFixInOut.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'nudAHairFixInOut
        '
        Me.nudAHairFixInOut.DecimalPlaces = 2
        Me.nudAHairFixInOut.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudAHairFixInOut.Location = New System.Drawing.Point(0, 4)
        Me.nudAHairFixInOut.Margin = New System.Windows.Forms.Padding(0)
        Me.nudAHairFixInOut.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudAHairFixInOut.Minimum = New Decimal(New Integer() {200, 0, 0, -2147483648})
        Me.nudAHairFixInOut.Name = "nudAHairFixInOut"
        Me.nudAHairFixInOut.Size = New System.Drawing.Size(47, 20)
        Me.nudAHairFixInOut.TabIndex = 53
        '
        'lblAHairFixLeftRight
        '
        Me.lblAHairFixLeftRight.AutoSize = True
        Me.lblAHairFixLeftRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAHairFixLeftRight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAHairFixLeftRight.Location = New System.Drawing.Point(0, 44)
        Me.lblAHairFixLeftRight.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAHairFixLeftRight.Name = "lblAHairFixLeftRight"
        Me.lblAHairFixLeftRight.Size = New System.Drawing.Size(120, 22)
        Me.lblAHairFixLeftRight.TabIndex = 46
        Me.lblAHairFixLeftRight.Text = "Hair Fix Left/Right:"
        Me.lblAHairFixLeftRight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlAHairFixLeftRight
        '
        Me.pnlAHairFixLeftRight.Controls.Add(Me.tkbAHairFixLeftRight)
        Me.pnlAHairFixLeftRight.Controls.Add(Me.nudAHairFixLeftRight)
        Me.pnlAHairFixLeftRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAHairFixLeftRight.Location = New System.Drawing.Point(120, 44)
        Me.pnlAHairFixLeftRight.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlAHairFixLeftRight.Name = "pnlAHairFixLeftRight"
        Me.pnlAHairFixLeftRight.Size = New System.Drawing.Size(200, 22)
        Me.pnlAHairFixLeftRight.TabIndex = 50
        '
        'tkbAHairFixLeftRight
        '
        Me.tkbAHairFixLeftRight.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbAHairFixLeftRight.AutoSize = False
        Me.tkbAHairFixLeftRight.BackColor = System.Drawing.SystemColors.Window
        Me.tkbAHairFixLeftRight.Location = New System.Drawing.Point(47, 1)
        Me.tkbAHairFixLeftRight.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbAHairFixLeftRight.Maximum = 100
        Me.tkbAHairFixLeftRight.Minimum = -100
        Me.tkbAHairFixLeftRight.Name = "tkbAHairFixLeftRight"
        Me.tkbAHairFixLeftRight.Size = New System.Drawing.Size(153, 20)
        Me.tkbAHairFixLeftRight.TabIndex = 52
        Me.tkbAHairFixLeftRight.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'nudAHairFixLeftRight
        '
        Me.nudAHairFixLeftRight.DecimalPlaces = 2
        Me.nudAHairFixLeftRight.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudAHairFixLeftRight.Location = New System.Drawing.Point(0, 4)
        Me.nudAHairFixLeftRight.Margin = New System.Windows.Forms.Padding(0)
        Me.nudAHairFixLeftRight.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudAHairFixLeftRight.Minimum = New Decimal(New Integer() {200, 0, 0, -2147483648})
        Me.nudAHairFixLeftRight.Name = "nudAHairFixLeftRight"
        Me.nudAHairFixLeftRight.Size = New System.Drawing.Size(47, 20)
        Me.nudAHairFixLeftRight.TabIndex = 52
        '
        'lblAHairFixInOut
        '
        Me.lblAHairFixInOut.AutoSize = True
        Me.lblAHairFixInOut.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAHairFixInOut.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAHairFixInOut.Location = New System.Drawing.Point(0, 66)
        Me.lblAHairFixInOut.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAHairFixInOut.Name = "lblAHairFixInOut"
        Me.lblAHairFixInOut.Size = New System.Drawing.Size(120, 22)
        Me.lblAHairFixInOut.TabIndex = 47
        Me.lblAHairFixInOut.Text = "Hair Fix In/Out:"
        Me.lblAHairFixInOut.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAHairFixRotate
        '
        Me.lblAHairFixRotate.AutoSize = True
        Me.lblAHairFixRotate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAHairFixRotate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAHairFixRotate.Location = New System.Drawing.Point(0, 110)
        Me.lblAHairFixRotate.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAHairFixRotate.Name = "lblAHairFixRotate"
        Me.lblAHairFixRotate.Size = New System.Drawing.Size(120, 22)
        Me.lblAHairFixRotate.TabIndex = 48
        Me.lblAHairFixRotate.Text = "Hair Fix Rotate:"
        Me.lblAHairFixRotate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlAHairFixUpDown
        '
        Me.pnlAHairFixUpDown.Controls.Add(Me.tkbAHairFixUpDown)
        Me.pnlAHairFixUpDown.Controls.Add(Me.nudAHairFixUpDown)
        Me.pnlAHairFixUpDown.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAHairFixUpDown.Location = New System.Drawing.Point(120, 22)
        Me.pnlAHairFixUpDown.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlAHairFixUpDown.Name = "pnlAHairFixUpDown"
        Me.pnlAHairFixUpDown.Size = New System.Drawing.Size(200, 22)
        Me.pnlAHairFixUpDown.TabIndex = 49
        '
        'tkbAHairFixUpDown
        '
        Me.tkbAHairFixUpDown.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbAHairFixUpDown.AutoSize = False
        Me.tkbAHairFixUpDown.BackColor = System.Drawing.SystemColors.Window
        Me.tkbAHairFixUpDown.Location = New System.Drawing.Point(47, 1)
        Me.tkbAHairFixUpDown.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbAHairFixUpDown.Maximum = 100
        Me.tkbAHairFixUpDown.Minimum = -100
        Me.tkbAHairFixUpDown.Name = "tkbAHairFixUpDown"
        Me.tkbAHairFixUpDown.Size = New System.Drawing.Size(153, 20)
    End Sub


End Class

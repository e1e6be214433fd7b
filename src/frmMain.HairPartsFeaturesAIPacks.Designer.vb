Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        '
        'tkbAHairFixUpDown
        '
        Me.tkbAHairFixUpDown.TabIndex = 51
        Me.tkbAHairFixUpDown.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'nudAHairFixUpDown
        '
        Me.nudAHairFixUpDown.DecimalPlaces = 2
        Me.nudAHairFixUpDown.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudAHairFixUpDown.Location = New System.Drawing.Point(0, 4)
        Me.nudAHairFixUpDown.Margin = New System.Windows.Forms.Padding(0)
        Me.nudAHairFixUpDown.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudAHairFixUpDown.Minimum = New Decimal(New Integer() {200, 0, 0, -2147483648})
        Me.nudAHairFixUpDown.Name = "nudAHairFixUpDown"
        Me.nudAHairFixUpDown.Size = New System.Drawing.Size(47, 20)
        Me.nudAHairFixUpDown.TabIndex = 0
        '
        'tlpHairs2
        '
        Me.tlpHairs2.AutoSize = True
        Me.tlpHairs2.ColumnCount = 2
        Me.tlpHairs2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tlpHairs2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.tlpHairs2.Controls.Add(Me.cboAFacialHair, 1, 6)
        Me.tlpHairs2.Controls.Add(Me.lblABrows, 0, 1)
        Me.tlpHairs2.Controls.Add(Me.chkAFacialHairE, 0, 6)
        Me.tlpHairs2.Controls.Add(Me.cboABrows, 1, 1)
        Me.tlpHairs2.Controls.Add(Me.lblABrowsUpDown, 0, 2)
        Me.tlpHairs2.Controls.Add(Me.tkbABrowsUpDown, 1, 2)
        Me.tlpHairs2.Controls.Add(Me.tkbABrowsInOut, 1, 3)
        Me.tlpHairs2.Controls.Add(Me.lblABrowsInOut, 0, 3)
        Me.tlpHairs2.Controls.Add(Me.lblABrowsForwardBack, 0, 4)
        Me.tlpHairs2.Controls.Add(Me.tkbABrowsForwardBack, 1, 4)
        Me.tlpHairs2.Location = New System.Drawing.Point(0, 240)
        Me.tlpHairs2.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpHairs2.Name = "tlpHairs2"
        Me.tlpHairs2.RowCount = 7
        Me.tlpHairs2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 14.0!))
        Me.tlpHairs2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpHairs2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpHairs2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpHairs2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpHairs2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 14.0!))
        Me.tlpHairs2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpHairs2.Size = New System.Drawing.Size(320, 163)
        Me.tlpHairs2.TabIndex = 2
        '
        'cboAFacialHair
        '
        Me.cboAFacialHair.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboAFacialHair.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboAFacialHair.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboAFacialHair.DropDownWidth = 250
        Me.cboAFacialHair.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAFacialHair.FormattingEnabled = True
        Me.cboAFacialHair.Location = New System.Drawing.Point(120, 139)
        Me.cboAFacialHair.Margin = New System.Windows.Forms.Padding(0)
        Me.cboAFacialHair.Name = "cboAFacialHair"
        Me.cboAFacialHair.Size = New System.Drawing.Size(200, 21)
        Me.cboAFacialHair.TabIndex = 9
        '
        'lblABrows
        '
        Me.lblABrows.AutoSize = True
        Me.lblABrows.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblABrows.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblABrows.Location = New System.Drawing.Point(0, 14)
        Me.lblABrows.Margin = New System.Windows.Forms.Padding(0)
        Me.lblABrows.Name = "lblABrows"
        Me.lblABrows.Size = New System.Drawing.Size(120, 27)
        Me.lblABrows.TabIndex = 21
        Me.lblABrows.Text = "Brows:"
        Me.lblABrows.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkAFacialHairE
        '
        Me.chkAFacialHairE.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkAFacialHairE.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkAFacialHairE.Location = New System.Drawing.Point(0, 139)
        Me.chkAFacialHairE.Margin = New System.Windows.Forms.Padding(0)
        Me.chkAFacialHairE.Name = "chkAFacialHairE"
        Me.chkAFacialHairE.Size = New System.Drawing.Size(115, 21)
        Me.chkAFacialHairE.TabIndex = 42
        Me.chkAFacialHairE.Text = "Facial Hair: (Default)"
        Me.chkAFacialHairE.UseVisualStyleBackColor = True
        '
        'cboABrows
        '
        Me.cboABrows.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboABrows.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboABrows.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboABrows.DropDownWidth = 250
        Me.cboABrows.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboABrows.FormattingEnabled = True
        Me.cboABrows.Location = New System.Drawing.Point(120, 17)
        Me.cboABrows.Margin = New System.Windows.Forms.Padding(0)
        Me.cboABrows.Name = "cboABrows"
        Me.cboABrows.Size = New System.Drawing.Size(200, 21)
        Me.cboABrows.TabIndex = 7
        '
        'lblABrowsUpDown
        '
        Me.lblABrowsUpDown.AutoSize = True
        Me.lblABrowsUpDown.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblABrowsUpDown.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblABrowsUpDown.Location = New System.Drawing.Point(0, 41)
        Me.lblABrowsUpDown.Margin = New System.Windows.Forms.Padding(0)
        Me.lblABrowsUpDown.Name = "lblABrowsUpDown"
        Me.lblABrowsUpDown.Size = New System.Drawing.Size(120, 27)
        Me.lblABrowsUpDown.TabIndex = 37
        Me.lblABrowsUpDown.Text = "Brows Up/Down:"
        Me.lblABrowsUpDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tkbABrowsUpDown
        '
        Me.tkbABrowsUpDown.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbABrowsUpDown.AutoSize = False
        Me.tkbABrowsUpDown.BackColor = System.Drawing.SystemColors.Window
        Me.tkbABrowsUpDown.Location = New System.Drawing.Point(120, 44)
        Me.tkbABrowsUpDown.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbABrowsUpDown.Maximum = 100
        Me.tkbABrowsUpDown.Minimum = -100
        Me.tkbABrowsUpDown.Name = "tkbABrowsUpDown"
        Me.tkbABrowsUpDown.Size = New System.Drawing.Size(200, 20)
        Me.tkbABrowsUpDown.TabIndex = 40
        Me.tkbABrowsUpDown.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'tkbABrowsInOut
        '
        Me.tkbABrowsInOut.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbABrowsInOut.AutoSize = False
        Me.tkbABrowsInOut.BackColor = System.Drawing.SystemColors.Window
        Me.tkbABrowsInOut.Location = New System.Drawing.Point(120, 71)
        Me.tkbABrowsInOut.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbABrowsInOut.Maximum = 100
        Me.tkbABrowsInOut.Minimum = -100
        Me.tkbABrowsInOut.Name = "tkbABrowsInOut"
        Me.tkbABrowsInOut.Size = New System.Drawing.Size(200, 20)
        Me.tkbABrowsInOut.TabIndex = 41
        Me.tkbABrowsInOut.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'lblABrowsInOut
        '
        Me.lblABrowsInOut.AutoSize = True
        Me.lblABrowsInOut.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblABrowsInOut.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblABrowsInOut.Location = New System.Drawing.Point(0, 68)
        Me.lblABrowsInOut.Margin = New System.Windows.Forms.Padding(0)
        Me.lblABrowsInOut.Name = "lblABrowsInOut"
        Me.lblABrowsInOut.Size = New System.Drawing.Size(120, 27)
        Me.lblABrowsInOut.TabIndex = 38
        Me.lblABrowsInOut.Text = "Brows In/Out:"
        Me.lblABrowsInOut.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblABrowsForwardBack
        '
        Me.lblABrowsForwardBack.AutoSize = True
        Me.lblABrowsForwardBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblABrowsForwardBack.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblABrowsForwardBack.Location = New System.Drawing.Point(0, 95)
        Me.lblABrowsForwardBack.Margin = New System.Windows.Forms.Padding(0)
        Me.lblABrowsForwardBack.Name = "lblABrowsForwardBack"
        Me.lblABrowsForwardBack.Size = New System.Drawing.Size(120, 27)
        Me.lblABrowsForwardBack.TabIndex = 39
        Me.lblABrowsForwardBack.Text = "Brows Forward/Back:"
        Me.lblABrowsForwardBack.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tkbABrowsForwardBack
        '
        Me.tkbABrowsForwardBack.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbABrowsForwardBack.AutoSize = False
        Me.tkbABrowsForwardBack.BackColor = System.Drawing.SystemColors.Window
        Me.tkbABrowsForwardBack.Location = New System.Drawing.Point(120, 98)
        Me.tkbABrowsForwardBack.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbABrowsForwardBack.Maximum = 100
        Me.tkbABrowsForwardBack.Minimum = -100
        Me.tkbABrowsForwardBack.Name = "tkbABrowsForwardBack"
        Me.tkbABrowsForwardBack.Size = New System.Drawing.Size(200, 20)
        Me.tkbABrowsForwardBack.TabIndex = 42
        Me.tkbABrowsForwardBack.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'tbpParts
        '
        Me.tbpParts.Controls.Add(Me.tlpParts)
        Me.tbpParts.Location = New System.Drawing.Point(4, 22)
        Me.tbpParts.Margin = New System.Windows.Forms.Padding(0)
        Me.tbpParts.Name = "tbpParts"
        Me.tbpParts.Size = New System.Drawing.Size(418, 458)
        Me.tbpParts.TabIndex = 1
        Me.tbpParts.Text = "Parts"
        Me.tbpParts.UseVisualStyleBackColor = True
        '
        'tlpParts
        '
        Me.tlpParts.ColumnCount = 4
        Me.tlpParts.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpParts.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 125.0!))
        Me.tlpParts.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.tlpParts.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpParts.Controls.Add(Me.cboANose, 2, 7)
        Me.tlpParts.Controls.Add(Me.lblANoseUpDown, 1, 8)
        Me.tlpParts.Controls.Add(Me.lblANose, 1, 7)
        Me.tlpParts.Controls.Add(Me.tkbANoseUpDown, 2, 8)
        Me.tlpParts.Controls.Add(Me.tkbANoseLongShort, 2, 9)
        Me.tlpParts.Controls.Add(Me.tkbALipsInOut, 2, 13)
        Me.tlpParts.Controls.Add(Me.tkbALipsUpDown, 2, 12)
        Me.tlpParts.Controls.Add(Me.cboALips, 2, 11)
        Me.tlpParts.Controls.Add(Me.lblALongShort, 1, 9)
        Me.tlpParts.Controls.Add(Me.lblAInOut, 1, 13)
        Me.tlpParts.Controls.Add(Me.lblAUpDown, 1, 12)
        Me.tlpParts.Controls.Add(Me.lblALips, 1, 11)
        Me.tlpParts.Controls.Add(Me.lblAEyesForwardBack, 1, 5)
        Me.tlpParts.Controls.Add(Me.tkbAEyesForwardBack, 2, 5)
        Me.tlpParts.Controls.Add(Me.tkbAEyesInOut, 2, 4)
        Me.tlpParts.Controls.Add(Me.tkbAEyesUpDown, 2, 3)
        Me.tlpParts.Controls.Add(Me.cboAEyesColor, 2, 2)
        Me.tlpParts.Controls.Add(Me.cboAEyes, 2, 1)
        Me.tlpParts.Controls.Add(Me.lblAEyesInOut, 1, 4)
        Me.tlpParts.Controls.Add(Me.lblAEyesUpDown, 1, 3)
        Me.tlpParts.Controls.Add(Me.lblAEyesColor, 1, 2)
        Me.tlpParts.Controls.Add(Me.lblAEyes, 1, 1)
        Me.tlpParts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpParts.Location = New System.Drawing.Point(0, 0)
        Me.tlpParts.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpParts.Name = "tlpParts"
        Me.tlpParts.RowCount = 15
        Me.tlpParts.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpParts.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpParts.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpParts.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpParts.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpParts.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpParts.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpParts.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpParts.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpParts.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpParts.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpParts.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpParts.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpParts.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpParts.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpParts.Size = New System.Drawing.Size(421, 467)
        Me.tlpParts.TabIndex = 1
        '
        'cboANose
        '
        Me.cboANose.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboANose.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboANose.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboANose.DropDownWidth = 250
        Me.cboANose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboANose.FormattingEnabled = True
        Me.cboANose.Location = New System.Drawing.Point(173, 222)
        Me.cboANose.Margin = New System.Windows.Forms.Padding(0)
        Me.cboANose.Name = "cboANose"
        Me.cboANose.Size = New System.Drawing.Size(200, 21)
        Me.cboANose.TabIndex = 8
        '
        'lblANoseUpDown
        '
        Me.lblANoseUpDown.AutoSize = True
        Me.lblANoseUpDown.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblANoseUpDown.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblANoseUpDown.Location = New System.Drawing.Point(48, 246)
        Me.lblANoseUpDown.Margin = New System.Windows.Forms.Padding(0)
        Me.lblANoseUpDown.Name = "lblANoseUpDown"
        Me.lblANoseUpDown.Size = New System.Drawing.Size(125, 26)
        Me.lblANoseUpDown.TabIndex = 43
        Me.lblANoseUpDown.Text = "Nose Up/Down:"
        Me.lblANoseUpDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblANose
        '
        Me.lblANose.AutoSize = True
        Me.lblANose.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblANose.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblANose.Location = New System.Drawing.Point(48, 220)
        Me.lblANose.Margin = New System.Windows.Forms.Padding(0)
        Me.lblANose.Name = "lblANose"
        Me.lblANose.Size = New System.Drawing.Size(125, 26)
        Me.lblANose.TabIndex = 36
        Me.lblANose.Text = "Nose:"
        Me.lblANose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tkbANoseUpDown
        '
        Me.tkbANoseUpDown.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbANoseUpDown.AutoSize = False
        Me.tkbANoseUpDown.BackColor = System.Drawing.SystemColors.Window
        Me.tkbANoseUpDown.Location = New System.Drawing.Point(173, 249)
        Me.tkbANoseUpDown.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbANoseUpDown.Maximum = 100
        Me.tkbANoseUpDown.Minimum = -100
        Me.tkbANoseUpDown.Name = "tkbANoseUpDown"
        Me.tkbANoseUpDown.Size = New System.Drawing.Size(200, 20)
        Me.tkbANoseUpDown.TabIndex = 44
        Me.tkbANoseUpDown.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'tkbANoseLongShort
        '
        Me.tkbANoseLongShort.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbANoseLongShort.AutoSize = False
        Me.tkbANoseLongShort.BackColor = System.Drawing.SystemColors.Window
        Me.tkbANoseLongShort.Location = New System.Drawing.Point(173, 275)
        Me.tkbANoseLongShort.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbANoseLongShort.Maximum = 100
        Me.tkbANoseLongShort.Minimum = -100
        Me.tkbANoseLongShort.Name = "tkbANoseLongShort"
        Me.tkbANoseLongShort.Size = New System.Drawing.Size(200, 20)
        Me.tkbANoseLongShort.TabIndex = 47
        Me.tkbANoseLongShort.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'tkbALipsInOut
        '
        Me.tkbALipsInOut.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbALipsInOut.AutoSize = False
        Me.tkbALipsInOut.BackColor = System.Drawing.SystemColors.Window
        Me.tkbALipsInOut.Location = New System.Drawing.Point(173, 373)
        Me.tkbALipsInOut.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbALipsInOut.Maximum = 100
        Me.tkbALipsInOut.Minimum = -100
        Me.tkbALipsInOut.Name = "tkbALipsInOut"
        Me.tkbALipsInOut.Size = New System.Drawing.Size(200, 20)
        Me.tkbALipsInOut.TabIndex = 52
        Me.tkbALipsInOut.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'tkbALipsUpDown
        '
        Me.tkbALipsUpDown.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbALipsUpDown.AutoSize = False
        Me.tkbALipsUpDown.BackColor = System.Drawing.SystemColors.Window
        Me.tkbALipsUpDown.Location = New System.Drawing.Point(173, 347)
        Me.tkbALipsUpDown.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbALipsUpDown.Maximum = 100
        Me.tkbALipsUpDown.Minimum = -100
        Me.tkbALipsUpDown.Name = "tkbALipsUpDown"
        Me.tkbALipsUpDown.Size = New System.Drawing.Size(200, 20)
        Me.tkbALipsUpDown.TabIndex = 41
        Me.tkbALipsUpDown.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'cboALips
        '
        Me.cboALips.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboALips.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboALips.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboALips.DropDownWidth = 250
        Me.cboALips.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboALips.FormattingEnabled = True
        Me.cboALips.Location = New System.Drawing.Point(173, 320)
        Me.cboALips.Margin = New System.Windows.Forms.Padding(0)
        Me.cboALips.Name = "cboALips"
        Me.cboALips.Size = New System.Drawing.Size(200, 21)
        Me.cboALips.TabIndex = 50
        '
        'lblALongShort
        '
        Me.lblALongShort.AutoSize = True
        Me.lblALongShort.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblALongShort.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblALongShort.Location = New System.Drawing.Point(48, 272)
        Me.lblALongShort.Margin = New System.Windows.Forms.Padding(0)
        Me.lblALongShort.Name = "lblALongShort"
        Me.lblALongShort.Size = New System.Drawing.Size(125, 26)
        Me.lblALongShort.TabIndex = 45
        Me.lblALongShort.Text = "Nose Long/Short:"
        Me.lblALongShort.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAInOut
        '
        Me.lblAInOut.AutoSize = True
        Me.lblAInOut.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAInOut.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAInOut.Location = New System.Drawing.Point(48, 370)
        Me.lblAInOut.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAInOut.Name = "lblAInOut"
        Me.lblAInOut.Size = New System.Drawing.Size(125, 26)
        Me.lblAInOut.TabIndex = 51
        Me.lblAInOut.Text = "Lips In/Out:"
        Me.lblAInOut.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAUpDown
        '
        Me.lblAUpDown.AutoSize = True
        Me.lblAUpDown.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAUpDown.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAUpDown.Location = New System.Drawing.Point(48, 344)
        Me.lblAUpDown.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAUpDown.Name = "lblAUpDown"
        Me.lblAUpDown.Size = New System.Drawing.Size(125, 26)
        Me.lblAUpDown.TabIndex = 38
        Me.lblAUpDown.Text = "Lips Up/Down:"
        Me.lblAUpDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblALips
        '
        Me.lblALips.AutoSize = True
        Me.lblALips.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblALips.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblALips.Location = New System.Drawing.Point(48, 318)
        Me.lblALips.Margin = New System.Windows.Forms.Padding(0)
        Me.lblALips.Name = "lblALips"
        Me.lblALips.Size = New System.Drawing.Size(125, 26)
        Me.lblALips.TabIndex = 37
        Me.lblALips.Text = "Lips:"
        Me.lblALips.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAEyesForwardBack
        '
        Me.lblAEyesForwardBack.AutoSize = True
        Me.lblAEyesForwardBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAEyesForwardBack.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAEyesForwardBack.Location = New System.Drawing.Point(48, 174)
        Me.lblAEyesForwardBack.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAEyesForwardBack.Name = "lblAEyesForwardBack"
        Me.lblAEyesForwardBack.Size = New System.Drawing.Size(125, 26)
        Me.lblAEyesForwardBack.TabIndex = 46
        Me.lblAEyesForwardBack.Text = "Eyes Forward/Back:"
        Me.lblAEyesForwardBack.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tkbAEyesForwardBack
        '
        Me.tkbAEyesForwardBack.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbAEyesForwardBack.AutoSize = False
        Me.tkbAEyesForwardBack.BackColor = System.Drawing.SystemColors.Window
        Me.tkbAEyesForwardBack.Location = New System.Drawing.Point(173, 177)
        Me.tkbAEyesForwardBack.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbAEyesForwardBack.Maximum = 100
        Me.tkbAEyesForwardBack.Minimum = -100
        Me.tkbAEyesForwardBack.Name = "tkbAEyesForwardBack"
        Me.tkbAEyesForwardBack.Size = New System.Drawing.Size(200, 20)
        Me.tkbAEyesForwardBack.TabIndex = 48
        Me.tkbAEyesForwardBack.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'tkbAEyesInOut
        '
        Me.tkbAEyesInOut.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbAEyesInOut.AutoSize = False
        Me.tkbAEyesInOut.BackColor = System.Drawing.SystemColors.Window
        Me.tkbAEyesInOut.Location = New System.Drawing.Point(173, 151)
        Me.tkbAEyesInOut.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbAEyesInOut.Maximum = 100
        Me.tkbAEyesInOut.Minimum = -100
        Me.tkbAEyesInOut.Name = "tkbAEyesInOut"
        Me.tkbAEyesInOut.Size = New System.Drawing.Size(200, 20)
        Me.tkbAEyesInOut.TabIndex = 47
        Me.tkbAEyesInOut.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'tkbAEyesUpDown
        '
        Me.tkbAEyesUpDown.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbAEyesUpDown.AutoSize = False
        Me.tkbAEyesUpDown.BackColor = System.Drawing.SystemColors.Window
        Me.tkbAEyesUpDown.Location = New System.Drawing.Point(173, 125)
        Me.tkbAEyesUpDown.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbAEyesUpDown.Maximum = 100
        Me.tkbAEyesUpDown.Minimum = -100
        Me.tkbAEyesUpDown.Name = "tkbAEyesUpDown"
        Me.tkbAEyesUpDown.Size = New System.Drawing.Size(200, 20)
        Me.tkbAEyesUpDown.TabIndex = 44
        Me.tkbAEyesUpDown.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'cboAEyesColor
        '
        Me.cboAEyesColor.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboAEyesColor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboAEyesColor.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboAEyesColor.DropDownWidth = 250
        Me.cboAEyesColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAEyesColor.FormattingEnabled = True
        Me.cboAEyesColor.Location = New System.Drawing.Point(173, 98)
        Me.cboAEyesColor.Margin = New System.Windows.Forms.Padding(0)
        Me.cboAEyesColor.Name = "cboAEyesColor"
        Me.cboAEyesColor.Size = New System.Drawing.Size(200, 21)
        Me.cboAEyesColor.TabIndex = 8
        '
        'cboAEyes
        '
        Me.cboAEyes.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboAEyes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboAEyes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboAEyes.DropDownWidth = 250
        Me.cboAEyes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAEyes.FormattingEnabled = True
        Me.cboAEyes.Location = New System.Drawing.Point(173, 72)
        Me.cboAEyes.Margin = New System.Windows.Forms.Padding(0)
        Me.cboAEyes.Name = "cboAEyes"
        Me.cboAEyes.Size = New System.Drawing.Size(200, 21)
        Me.cboAEyes.TabIndex = 50
        '
        'lblAEyesInOut
        '
        Me.lblAEyesInOut.AutoSize = True
        Me.lblAEyesInOut.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAEyesInOut.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAEyesInOut.Location = New System.Drawing.Point(48, 148)
        Me.lblAEyesInOut.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAEyesInOut.Name = "lblAEyesInOut"
        Me.lblAEyesInOut.Size = New System.Drawing.Size(125, 26)
        Me.lblAEyesInOut.TabIndex = 45
        Me.lblAEyesInOut.Text = "Eyes In/Out:"
        Me.lblAEyesInOut.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAEyesUpDown
        '
        Me.lblAEyesUpDown.AutoSize = True
        Me.lblAEyesUpDown.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAEyesUpDown.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAEyesUpDown.Location = New System.Drawing.Point(48, 122)
        Me.lblAEyesUpDown.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAEyesUpDown.Name = "lblAEyesUpDown"
        Me.lblAEyesUpDown.Size = New System.Drawing.Size(125, 26)
        Me.lblAEyesUpDown.TabIndex = 43
        Me.lblAEyesUpDown.Text = "Eyes Up/Down:"
        Me.lblAEyesUpDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAEyesColor
        '
        Me.lblAEyesColor.AutoSize = True
        Me.lblAEyesColor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAEyesColor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAEyesColor.Location = New System.Drawing.Point(48, 96)
        Me.lblAEyesColor.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAEyesColor.Name = "lblAEyesColor"
        Me.lblAEyesColor.Size = New System.Drawing.Size(125, 26)
        Me.lblAEyesColor.TabIndex = 49
        Me.lblAEyesColor.Text = "Eyes Color:"
        Me.lblAEyesColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAEyes
        '
        Me.lblAEyes.AutoSize = True
        Me.lblAEyes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAEyes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAEyes.Location = New System.Drawing.Point(48, 70)
        Me.lblAEyes.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAEyes.Name = "lblAEyes"
        Me.lblAEyes.Size = New System.Drawing.Size(125, 26)
        Me.lblAEyes.TabIndex = 36
        Me.lblAEyes.Text = "Eyes:"
        Me.lblAEyes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbpFeatures
        '
        Me.tbpFeatures.Controls.Add(Me.tlpFeatures)
        Me.tbpFeatures.Location = New System.Drawing.Point(4, 22)
        Me.tbpFeatures.Name = "tbpFeatures"
        Me.tbpFeatures.Size = New System.Drawing.Size(418, 458)
        Me.tbpFeatures.TabIndex = 4
        Me.tbpFeatures.Text = "Features"
        Me.tbpFeatures.UseVisualStyleBackColor = True
        '
        'tlpFeatures
        '
        Me.tlpFeatures.ColumnCount = 4
        Me.tlpFeatures.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFeatures.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 125.0!))
        Me.tlpFeatures.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.tlpFeatures.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFeatures.Controls.Add(Me.lblACheeksInOut, 1, 2)
        Me.tlpFeatures.Controls.Add(Me.lblACheeksUpDown, 1, 1)
        Me.tlpFeatures.Controls.Add(Me.tkbACheeksInOut, 2, 2)
        Me.tlpFeatures.Controls.Add(Me.tkbACheeksUpDown, 2, 1)
        Me.tlpFeatures.Controls.Add(Me.lblAJawUpDown, 1, 4)
        Me.tlpFeatures.Controls.Add(Me.lblANarrowWide, 1, 5)
        Me.tlpFeatures.Controls.Add(Me.lblAForwardBack, 1, 6)
        Me.tlpFeatures.Controls.Add(Me.tkbAJawUpDown, 2, 4)
        Me.tlpFeatures.Controls.Add(Me.tkbAJawNarrowWide, 2, 5)
        Me.tlpFeatures.Controls.Add(Me.tkbAJawForwardBack, 2, 6)
        Me.tlpFeatures.Controls.Add(Me.lblAOverbiteUnderbite, 1, 10)
        Me.tlpFeatures.Controls.Add(Me.tkbAOverbiteUnderbite, 2, 10)
        Me.tlpFeatures.Controls.Add(Me.tkbAChinWideThin, 2, 9)
        Me.tlpFeatures.Controls.Add(Me.tkbAChinUpDown, 2, 8)
        Me.tlpFeatures.Controls.Add(Me.lblAChinWideThin, 1, 9)
        Me.tlpFeatures.Controls.Add(Me.lblAChinUpDown, 1, 8)
        Me.tlpFeatures.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpFeatures.Location = New System.Drawing.Point(0, 0)
        Me.tlpFeatures.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpFeatures.Name = "tlpFeatures"
        Me.tlpFeatures.RowCount = 12
        Me.tlpFeatures.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFeatures.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpFeatures.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpFeatures.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpFeatures.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpFeatures.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpFeatures.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpFeatures.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpFeatures.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpFeatures.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpFeatures.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpFeatures.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFeatures.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpFeatures.Size = New System.Drawing.Size(421, 467)
        Me.tlpFeatures.TabIndex = 3
        '
        'lblACheeksInOut
        '
        Me.lblACheeksInOut.AutoSize = True
        Me.lblACheeksInOut.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblACheeksInOut.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblACheeksInOut.Location = New System.Drawing.Point(48, 125)
        Me.lblACheeksInOut.Margin = New System.Windows.Forms.Padding(0)
        Me.lblACheeksInOut.Name = "lblACheeksInOut"
        Me.lblACheeksInOut.Size = New System.Drawing.Size(125, 27)
        Me.lblACheeksInOut.TabIndex = 38
        Me.lblACheeksInOut.Text = "Cheeks In/Out:"
        Me.lblACheeksInOut.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblACheeksUpDown
        '
        Me.lblACheeksUpDown.AutoSize = True
        Me.lblACheeksUpDown.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblACheeksUpDown.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblACheeksUpDown.Location = New System.Drawing.Point(48, 98)
        Me.lblACheeksUpDown.Margin = New System.Windows.Forms.Padding(0)
        Me.lblACheeksUpDown.Name = "lblACheeksUpDown"
        Me.lblACheeksUpDown.Size = New System.Drawing.Size(125, 27)
        Me.lblACheeksUpDown.TabIndex = 37
        Me.lblACheeksUpDown.Text = "Cheeks Up/Down:"
        Me.lblACheeksUpDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tkbACheeksInOut
        '
        Me.tkbACheeksInOut.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbACheeksInOut.AutoSize = False
        Me.tkbACheeksInOut.BackColor = System.Drawing.SystemColors.Window
        Me.tkbACheeksInOut.Location = New System.Drawing.Point(173, 128)
        Me.tkbACheeksInOut.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbACheeksInOut.Maximum = 100
        Me.tkbACheeksInOut.Minimum = -100
        Me.tkbACheeksInOut.Name = "tkbACheeksInOut"
        Me.tkbACheeksInOut.Size = New System.Drawing.Size(200, 20)
        Me.tkbACheeksInOut.TabIndex = 41
        Me.tkbACheeksInOut.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'tkbACheeksUpDown
        '
        Me.tkbACheeksUpDown.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbACheeksUpDown.AutoSize = False
        Me.tkbACheeksUpDown.BackColor = System.Drawing.SystemColors.Window
        Me.tkbACheeksUpDown.Location = New System.Drawing.Point(173, 101)
        Me.tkbACheeksUpDown.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbACheeksUpDown.Maximum = 100
        Me.tkbACheeksUpDown.Minimum = -100
        Me.tkbACheeksUpDown.Name = "tkbACheeksUpDown"
        Me.tkbACheeksUpDown.Size = New System.Drawing.Size(200, 20)
        Me.tkbACheeksUpDown.TabIndex = 40
        Me.tkbACheeksUpDown.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'lblAJawUpDown
        '
        Me.lblAJawUpDown.AutoSize = True
        Me.lblAJawUpDown.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAJawUpDown.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAJawUpDown.Location = New System.Drawing.Point(48, 179)
        Me.lblAJawUpDown.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAJawUpDown.Name = "lblAJawUpDown"
        Me.lblAJawUpDown.Size = New System.Drawing.Size(125, 27)
        Me.lblAJawUpDown.TabIndex = 43
        Me.lblAJawUpDown.Text = "Jaw Up/Down:"
        Me.lblAJawUpDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblANarrowWide
        '
        Me.lblANarrowWide.AutoSize = True
        Me.lblANarrowWide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblANarrowWide.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblANarrowWide.Location = New System.Drawing.Point(48, 206)
        Me.lblANarrowWide.Margin = New System.Windows.Forms.Padding(0)
        Me.lblANarrowWide.Name = "lblANarrowWide"
        Me.lblANarrowWide.Size = New System.Drawing.Size(125, 27)
        Me.lblANarrowWide.TabIndex = 48
        Me.lblANarrowWide.Text = "Jaw Narrow/Wide:"
        Me.lblANarrowWide.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAForwardBack
        '
        Me.lblAForwardBack.AutoSize = True
        Me.lblAForwardBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAForwardBack.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAForwardBack.Location = New System.Drawing.Point(48, 233)
        Me.lblAForwardBack.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAForwardBack.Name = "lblAForwardBack"
        Me.lblAForwardBack.Size = New System.Drawing.Size(125, 27)
        Me.lblAForwardBack.TabIndex = 45
        Me.lblAForwardBack.Text = "Jaw Forward/Back:"
        Me.lblAForwardBack.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tkbAJawUpDown
        '
        Me.tkbAJawUpDown.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbAJawUpDown.AutoSize = False
        Me.tkbAJawUpDown.BackColor = System.Drawing.SystemColors.Window
        Me.tkbAJawUpDown.Location = New System.Drawing.Point(173, 182)
        Me.tkbAJawUpDown.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbAJawUpDown.Maximum = 100
        Me.tkbAJawUpDown.Minimum = -100
        Me.tkbAJawUpDown.Name = "tkbAJawUpDown"
        Me.tkbAJawUpDown.Size = New System.Drawing.Size(200, 20)
        Me.tkbAJawUpDown.TabIndex = 44
        Me.tkbAJawUpDown.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'tkbAJawNarrowWide
        '
        Me.tkbAJawNarrowWide.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbAJawNarrowWide.AutoSize = False
        Me.tkbAJawNarrowWide.BackColor = System.Drawing.SystemColors.Window
        Me.tkbAJawNarrowWide.Location = New System.Drawing.Point(173, 209)
        Me.tkbAJawNarrowWide.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbAJawNarrowWide.Maximum = 100
        Me.tkbAJawNarrowWide.Minimum = -100
        Me.tkbAJawNarrowWide.Name = "tkbAJawNarrowWide"
        Me.tkbAJawNarrowWide.Size = New System.Drawing.Size(200, 20)
        Me.tkbAJawNarrowWide.TabIndex = 49
        Me.tkbAJawNarrowWide.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'tkbAJawForwardBack
        '
        Me.tkbAJawForwardBack.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbAJawForwardBack.AutoSize = False
        Me.tkbAJawForwardBack.BackColor = System.Drawing.SystemColors.Window
        Me.tkbAJawForwardBack.Location = New System.Drawing.Point(173, 236)
        Me.tkbAJawForwardBack.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbAJawForwardBack.Maximum = 100
        Me.tkbAJawForwardBack.Minimum = -100
        Me.tkbAJawForwardBack.Name = "tkbAJawForwardBack"
        Me.tkbAJawForwardBack.Size = New System.Drawing.Size(200, 20)
        Me.tkbAJawForwardBack.TabIndex = 47
        Me.tkbAJawForwardBack.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'lblAOverbiteUnderbite
        '
        Me.lblAOverbiteUnderbite.AutoSize = True
        Me.lblAOverbiteUnderbite.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAOverbiteUnderbite.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAOverbiteUnderbite.Location = New System.Drawing.Point(48, 341)
        Me.lblAOverbiteUnderbite.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAOverbiteUnderbite.Name = "lblAOverbiteUnderbite"
        Me.lblAOverbiteUnderbite.Size = New System.Drawing.Size(125, 27)
        Me.lblAOverbiteUnderbite.TabIndex = 43
        Me.lblAOverbiteUnderbite.Text = "Overbite/Underbite:"
        Me.lblAOverbiteUnderbite.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tkbAOverbiteUnderbite
        '
        Me.tkbAOverbiteUnderbite.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbAOverbiteUnderbite.AutoSize = False
        Me.tkbAOverbiteUnderbite.BackColor = System.Drawing.SystemColors.Window
        Me.tkbAOverbiteUnderbite.Location = New System.Drawing.Point(173, 344)
        Me.tkbAOverbiteUnderbite.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbAOverbiteUnderbite.Maximum = 100
        Me.tkbAOverbiteUnderbite.Minimum = -100
        Me.tkbAOverbiteUnderbite.Name = "tkbAOverbiteUnderbite"
        Me.tkbAOverbiteUnderbite.Size = New System.Drawing.Size(200, 20)
        Me.tkbAOverbiteUnderbite.TabIndex = 44
        Me.tkbAOverbiteUnderbite.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'tkbAChinWideThin
        '
        Me.tkbAChinWideThin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbAChinWideThin.AutoSize = False
        Me.tkbAChinWideThin.BackColor = System.Drawing.SystemColors.Window
        Me.tkbAChinWideThin.Location = New System.Drawing.Point(173, 317)
        Me.tkbAChinWideThin.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbAChinWideThin.Maximum = 100
        Me.tkbAChinWideThin.Minimum = -100
        Me.tkbAChinWideThin.Name = "tkbAChinWideThin"
        Me.tkbAChinWideThin.Size = New System.Drawing.Size(200, 20)
        Me.tkbAChinWideThin.TabIndex = 41
        Me.tkbAChinWideThin.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'tkbAChinUpDown
        '
        Me.tkbAChinUpDown.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tkbAChinUpDown.AutoSize = False
        Me.tkbAChinUpDown.BackColor = System.Drawing.SystemColors.Window
        Me.tkbAChinUpDown.Location = New System.Drawing.Point(173, 290)
        Me.tkbAChinUpDown.Margin = New System.Windows.Forms.Padding(0)
        Me.tkbAChinUpDown.Maximum = 100
        Me.tkbAChinUpDown.Minimum = -100
        Me.tkbAChinUpDown.Name = "tkbAChinUpDown"
        Me.tkbAChinUpDown.Size = New System.Drawing.Size(200, 20)
        Me.tkbAChinUpDown.TabIndex = 40
        Me.tkbAChinUpDown.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'lblAChinWideThin
        '
        Me.lblAChinWideThin.AutoSize = True
        Me.lblAChinWideThin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAChinWideThin.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAChinWideThin.Location = New System.Drawing.Point(48, 314)
        Me.lblAChinWideThin.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAChinWideThin.Name = "lblAChinWideThin"
        Me.lblAChinWideThin.Size = New System.Drawing.Size(125, 27)
        Me.lblAChinWideThin.TabIndex = 38
        Me.lblAChinWideThin.Text = "Chin Wide/Thin:"
        Me.lblAChinWideThin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAChinUpDown
        '
        Me.lblAChinUpDown.AutoSize = True
        Me.lblAChinUpDown.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAChinUpDown.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAChinUpDown.Location = New System.Drawing.Point(48, 287)
        Me.lblAChinUpDown.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAChinUpDown.Name = "lblAChinUpDown"
        Me.lblAChinUpDown.Size = New System.Drawing.Size(125, 27)
        Me.lblAChinUpDown.TabIndex = 37
        Me.lblAChinUpDown.Text = "Chin Up/Down:"
        Me.lblAChinUpDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbpAIPacks
        '
        Me.tbpAIPacks.Controls.Add(Me.flpAIPackMain)
        Me.tbpAIPacks.Location = New System.Drawing.Point(4, 22)
        Me.tbpAIPacks.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.tbpAIPacks.Name = "tbpAIPacks"
        Me.tbpAIPacks.Size = New System.Drawing.Size(440, 504)
        Me.tbpAIPacks.TabIndex = 6
        Me.tbpAIPacks.Text = "AI Packs"
        Me.tbpAIPacks.UseVisualStyleBackColor = True
        '
        'flpAIPackMain
        '
        Me.flpAIPackMain.Controls.Add(Me.pnlAIPackHeader)
        Me.flpAIPackMain.Controls.Add(Me.flpAIPacks)
        Me.flpAIPackMain.Controls.Add(Me.pnlAIPackAdd)
        Me.flpAIPackMain.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpAIPackMain.Location = New System.Drawing.Point(20, 20)
        Me.flpAIPackMain.Margin = New System.Windows.Forms.Padding(0)
        Me.flpAIPackMain.Name = "flpAIPackMain"
        Me.flpAIPackMain.Size = New System.Drawing.Size(406, 464)
        Me.flpAIPackMain.TabIndex = 7
        Me.flpAIPackMain.WrapContents = False
        '
        'pnlAIPackHeader
        '
        Me.pnlAIPackHeader.Controls.Add(Me.lblAIPackID)
        Me.pnlAIPackHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlAIPackHeader.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlAIPackHeader.Name = "pnlAIPackHeader"
        Me.pnlAIPackHeader.Size = New System.Drawing.Size(380, 26)
        Me.pnlAIPackHeader.TabIndex = 4
        '
        'lblAIPackID
        '
        Me.lblAIPackID.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblAIPackID.AutoSize = True
        Me.lblAIPackID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAIPackID.Location = New System.Drawing.Point(0, 5)
        Me.lblAIPackID.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAIPackID.Name = "lblAIPackID"
        Me.lblAIPackID.Size = New System.Drawing.Size(87, 13)
        Me.lblAIPackID.TabIndex = 0
        Me.lblAIPackID.Text = "AI Package ID"
        '
        'flpAIPacks
        '
        Me.flpAIPacks.AutoScroll = True
        Me.flpAIPacks.AutoSize = True
        Me.flpAIPacks.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpAIPacks.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpAIPacks.Location = New System.Drawing.Point(0, 26)
        Me.flpAIPacks.Margin = New System.Windows.Forms.Padding(0)
    End Sub

End Class

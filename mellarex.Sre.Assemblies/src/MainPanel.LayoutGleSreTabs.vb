Partial Friend Class MainPanel
    Inherits System.Windows.Forms.Form

#Region " DESIGNER-GENERATED COMPONENT BODY "

    ''' <summary>
    ''' This method initializes the Sub panel
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        '
        'directMountHighVoltageLabelLabel
        '
        Me.directMountHighVoltageLabelLabel.Location = New System.Drawing.Point(11, 180)
        Me.directMountHighVoltageLabelLabel.Name = "directMountHighVoltageLabelLabel"
        Me.directMountHighVoltageLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.directMountHighVoltageLabelLabel.Size = New System.Drawing.Size(142, 16)
        Me.directMountHighVoltageLabelLabel.TabIndex = 17
        Me.directMountHighVoltageLabelLabel.Text = "VOLTAGE: "
        Me.directMountHighVoltageLabelLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        VisualStyleProvider1.SetVisualStyleSupport(Me.directMountHighVoltageLabelLabel, True)
        '
        'directMountHighPressureLabelLabel
        '
        Me.directMountHighPressureLabelLabel.BackColor = System.Drawing.SystemColors.Control
        Me.directMountHighPressureLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.directMountHighPressureLabelLabel.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.directMountHighPressureLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.directMountHighPressureLabelLabel.Location = New System.Drawing.Point(6, 147)
        Me.directMountHighPressureLabelLabel.Name = "directMountHighPressureLabelLabel"
        Me.directMountHighPressureLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.directMountHighPressureLabelLabel.Size = New System.Drawing.Size(147, 18)
        Me.directMountHighPressureLabelLabel.TabIndex = 0
        Me.directMountHighPressureLabelLabel.Text = "PRESSURE  [InH2O]: "
        Me.directMountHighPressureLabelLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        VisualStyleProvider1.SetVisualStyleSupport(Me.directMountHighPressureLabelLabel, True)
        '
        'directMountCurrentDPLabel
        '
        Me.directMountCurrentDPLabel.BackColor = System.Drawing.SystemColors.Control
        Me.directMountCurrentDPLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.directMountCurrentDPLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.directMountCurrentDPLabel.Font = New System.Drawing.Font("Arial", 30.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.directMountCurrentDPLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.directMountCurrentDPLabel.Location = New System.Drawing.Point(167, 56)
        Me.directMountCurrentDPLabel.Name = "directMountCurrentDPLabel"
        Me.directMountCurrentDPLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.directMountCurrentDPLabel.Size = New System.Drawing.Size(149, 48)
        Me.directMountCurrentDPLabel.TabIndex = 12
        Me.directMountCurrentDPLabel.Text = "+999.9"
        Me.directMountCurrentDPLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.tipsTooltip.SetToolTip(Me.directMountCurrentDPLabel, "Direct mount transmitter DP per current calibration")
        VisualStyleProvider1.SetVisualStyleSupport(Me.directMountCurrentDPLabel, True)
        '
        'directMountCurrentDPLabelLabel
        '
        Me.directMountCurrentDPLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.directMountCurrentDPLabelLabel.Location = New System.Drawing.Point(167, 32)
        Me.directMountCurrentDPLabelLabel.Name = "directMountCurrentDPLabelLabel"
        Me.directMountCurrentDPLabelLabel.Size = New System.Drawing.Size(149, 18)
        Me.directMountCurrentDPLabelLabel.TabIndex = 38
        Me.directMountCurrentDPLabelLabel.Text = "DP, InH2O"
        Me.directMountCurrentDPLabelLabel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        VisualStyleProvider1.SetVisualStyleSupport(Me.directMountCurrentDPLabelLabel, True)
        '
        'directMountSpanCalMeasuredLabel
        '
        Me.directMountSpanCalMeasuredLabel.BackColor = System.Drawing.SystemColors.Control
        Me.directMountSpanCalMeasuredLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.directMountSpanCalMeasuredLabel.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.directMountSpanCalMeasuredLabel.ForeColor = System.Drawing.Color.DimGray
        Me.directMountSpanCalMeasuredLabel.Location = New System.Drawing.Point(11, 211)
        Me.directMountSpanCalMeasuredLabel.Name = "directMountSpanCalMeasuredLabel"
        Me.directMountSpanCalMeasuredLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.directMountSpanCalMeasuredLabel.Size = New System.Drawing.Size(142, 16)
        Me.directMountSpanCalMeasuredLabel.TabIndex = 17
        Me.directMountSpanCalMeasuredLabel.Text = "NEW VALUE: "
        Me.directMountSpanCalMeasuredLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        VisualStyleProvider1.SetVisualStyleSupport(Me.directMountSpanCalMeasuredLabel, True)
        '
        'directMountHighPointMeasuredLabel
        '
        Me.directMountHighPointMeasuredLabel.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        Me.directMountHighPointMeasuredLabel.Location = New System.Drawing.Point(264, 208)
        Me.directMountHighPointMeasuredLabel.Name = "directMountHighPointMeasuredLabel"
        Me.directMountHighPointMeasuredLabel.Size = New System.Drawing.Size(32, 23)
        Me.directMountHighPointMeasuredLabel.TabIndex = 39
        Me.directMountHighPointMeasuredLabel.Text = "N"
        Me.directMountHighPointMeasuredLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.tipsTooltip.SetToolTip(Me.directMountHighPointMeasuredLabel, "Checked once span voltage is measured")
        VisualStyleProvider1.SetVisualStyleSupport(Me.directMountHighPointMeasuredLabel, True)
        '
        'calibrationTipLabel
        '
        Me.calibrationTipLabel.BackColor = System.Drawing.SystemColors.Info
        Me.calibrationTipLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.calibrationTipLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.calibrationTipLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.calibrationTipLabel.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.calibrationTipLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.calibrationTipLabel.Location = New System.Drawing.Point(0, 363)
        Me.calibrationTipLabel.Name = "calibrationTipLabel"
        Me.calibrationTipLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.calibrationTipLabel.Size = New System.Drawing.Size(784, 48)
        Me.calibrationTipLabel.TabIndex = 121
        Me.calibrationTipLabel.Text = "Calibrate transmitter(s) at the zero and full-span pressures set in the Test Sett" & _
        "ings tab by clicking the Zero and Full Span buttons.  These buttons are enabled " & _
        "when the transmitter(s) output is within the respected Zero (0.8) and Full Span " & _
        "(3.2) voltages.  Finally, click Accept Calibration.  Calibrate between tests to " & _
        "correct drift."
        Me.calibrationTipLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.calibrationTipLabel.UseMnemonic = False
        VisualStyleProvider1.SetVisualStyleSupport(Me.calibrationTipLabel, True)


        ' 
        '_gleTabPage
        ' 
        Me.gleTabPage.Controls.Add(Me.gleSignalPanel)
        Me.gleTabPage.Controls.Add(Me.emptyGleTabLabel)

        Me.gleTabPage.Location = New System.Drawing.Point(4, 25)
        Me.gleTabPage.Name = "gleTabPage"
        Me.gleTabPage.Size = New System.Drawing.Size(784, 411)
        Me.gleTabPage.TabIndex = 1
        Me.gleTabPage.Text = "GLE"
        Me.tipsTooltip.SetToolTip(Me.gleTabPage, "Select to view GLE data")
        VisualStyleProvider1.SetVisualStyleSupport(Me.gleTabPage, True)
        ' 
        '_gleSignalPanel
        ' 
        Me.gleSignalPanel.BackColor = System.Drawing.SystemColors.Control

        Me.gleSignalPanel.Controls.Add(Me.gleChartPanel)
        Me.gleSignalPanel.Controls.Add(Me.dpChartPanel)
        Me.gleSignalPanel.Controls.Add(Me.gleResultsPanel)

        Me.gleSignalPanel.Cursor = System.Windows.Forms.Cursors.Default
        Me.gleSignalPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gleSignalPanel.Font = New System.Drawing.Font("Arial", 8.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.gleSignalPanel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gleSignalPanel.Location = New System.Drawing.Point(0, 0)
        Me.gleSignalPanel.Name = "gleSignalPanel"
        Me.gleSignalPanel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gleSignalPanel.Size = New System.Drawing.Size(784, 411)
        Me.gleSignalPanel.TabIndex = 90
        VisualStyleProvider1.SetVisualStyleSupport(Me.gleSignalPanel, True)
        ' 
        '_gleChartPanel
        ' 
        Me.gleChartPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gleChartPanel.Location = New System.Drawing.Point(0, 210)
        Me.gleChartPanel.Name = "gleChartPanel"
        Me.gleChartPanel.Size = New System.Drawing.Size(577, 201)
        Me.gleChartPanel.TabIndex = 117
        VisualStyleProvider1.SetVisualStyleSupport(Me.gleChartPanel, True)
        ' 
        '_dpChartPanel
        ' 
        Me.dpChartPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.dpChartPanel.Location = New System.Drawing.Point(0, 0)
        Me.dpChartPanel.Name = "dpChartPanel"
        Me.dpChartPanel.Size = New System.Drawing.Size(577, 210)
        Me.dpChartPanel.TabIndex = 117
        VisualStyleProvider1.SetVisualStyleSupport(Me.dpChartPanel, True)


        ' 
        '_gleResultsPanel
        ' 
        Me.gleResultsPanel.Controls.Add(Me.gleResultsGroupBox)
        Me.gleResultsPanel.Controls.Add(Me.currentGleGroupBox)

        Me.gleResultsPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.gleResultsPanel.Location = New System.Drawing.Point(577, 0)
        Me.gleResultsPanel.Name = "gleResultsPanel"
        Me.gleResultsPanel.Size = New System.Drawing.Size(207, 411)
        Me.gleResultsPanel.TabIndex = 116
        VisualStyleProvider1.SetVisualStyleSupport(Me.gleResultsPanel, True)
        ' 
        '_gleResultsGroupBox
        ' 
        Me.gleResultsGroupBox.BackColor = System.Drawing.SystemColors.Control

        Me.gleResultsGroupBox.Controls.Add(Me.gleWhiteLineLabel)
        Me.gleResultsGroupBox.Controls.Add(Me.gleGrayLineLabel)
        Me.gleResultsGroupBox.Controls.Add(Me.directMountDPLabelLabel)
        Me.gleResultsGroupBox.Controls.Add(Me.directMountFlowLabelLabel)
        Me.gleResultsGroupBox.Controls.Add(Me.directMountDPLabel)
        Me.gleResultsGroupBox.Controls.Add(Me.directMountGleLabel)
        Me.gleResultsGroupBox.Controls.Add(Me.directMountFlowLabel)
        Me.gleResultsGroupBox.Controls.Add(Me.remoteMountDPLabel)
        Me.gleResultsGroupBox.Controls.Add(Me.remoteMountGleLabel)
        Me.gleResultsGroupBox.Controls.Add(Me.remoteMountFlowLabel)
        Me.gleResultsGroupBox.Controls.Add(Me.gleDPLabel)
        Me.gleResultsGroupBox.Controls.Add(Me.gleLabelLabel)
        Me.gleResultsGroupBox.Controls.Add(Me.gleFlowLabel)
        Me.gleResultsGroupBox.Controls.Add(Me.glePercentLabel)
        Me.gleResultsGroupBox.Controls.Add(Me.percentGleLabelLabel)
        Me.gleResultsGroupBox.Controls.Add(Me.annualGleFlowLabelLabel)
        Me.gleResultsGroupBox.Controls.Add(Me.annualGleFlowLabel)
        Me.gleResultsGroupBox.Controls.Add(Me.gleCostLabelLabel)
        Me.gleResultsGroupBox.Controls.Add(Me.gleCostLabel)
        Me.gleResultsGroupBox.Controls.Add(Me.annualGleLabel)

        Me.gleResultsGroupBox.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.gleResultsGroupBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gleResultsGroupBox.Location = New System.Drawing.Point(1, 136)
        Me.gleResultsGroupBox.Name = "gleResultsGroupBox"
        Me.gleResultsGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gleResultsGroupBox.Size = New System.Drawing.Size(205, 217)
        Me.gleResultsGroupBox.TabIndex = 96
        Me.gleResultsGroupBox.TabStop = False
        Me.gleResultsGroupBox.Text = "GLE RESULTS "
        Me.gleResultsGroupBox.Visible = False
        VisualStyleProvider1.SetVisualStyleSupport(Me.gleResultsGroupBox, True)
        ' 
        '_gleWhiteLineLabel
        ' 
        Me.gleWhiteLineLabel.BackColor = System.Drawing.SystemColors.ControlLight
        Me.gleWhiteLineLabel.Location = New System.Drawing.Point(1, 138)
        Me.gleWhiteLineLabel.Name = "gleWhiteLineLabel"
        Me.gleWhiteLineLabel.Size = New System.Drawing.Size(203, 1)
        Me.gleWhiteLineLabel.TabIndex = 0
        VisualStyleProvider1.SetVisualStyleSupport(Me.gleWhiteLineLabel, True)
        ' 
        '_gleGrayLineLabel
        ' 
        Me.gleGrayLineLabel.BackColor = System.Drawing.SystemColors.ControlDark
        Me.gleGrayLineLabel.Location = New System.Drawing.Point(1, 135)
        Me.gleGrayLineLabel.Name = "gleGrayLineLabel"
        Me.gleGrayLineLabel.Size = New System.Drawing.Size(203, 2)
        Me.gleGrayLineLabel.TabIndex = 1
        VisualStyleProvider1.SetVisualStyleSupport(Me.gleGrayLineLabel, True)
        ' 
        'directMountDPLabelLabel
        '
        Me.directMountDPLabelLabel.BackColor = System.Drawing.SystemColors.Control
        Me.directMountDPLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.directMountDPLabelLabel.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.directMountDPLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.directMountDPLabelLabel.Location = New System.Drawing.Point(53, 20)
        Me.directMountDPLabelLabel.Name = "directMountDPLabelLabel"
        Me.directMountDPLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.directMountDPLabelLabel.Size = New System.Drawing.Size(57, 17)
        Me.directMountDPLabelLabel.TabIndex = 113
        Me.directMountDPLabelLabel.Text = "[In H2O]"
        Me.directMountDPLabelLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        VisualStyleProvider1.SetVisualStyleSupport(Me.directMountDPLabelLabel, True)
        '
        'directMountFlowLabelLabel
        '
        Me.directMountFlowLabelLabel.BackColor = System.Drawing.SystemColors.Control
        Me.directMountFlowLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.directMountFlowLabelLabel.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.directMountFlowLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.directMountFlowLabelLabel.Location = New System.Drawing.Point(112, 20)
        Me.directMountFlowLabelLabel.Name = "directMountFlowLabelLabel"
        Me.directMountFlowLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.directMountFlowLabelLabel.Size = New System.Drawing.Size(81, 17)
        Me.directMountFlowLabelLabel.TabIndex = 112
        Me.directMountFlowLabelLabel.Text = "[MMCF/DAY]"
        VisualStyleProvider1.SetVisualStyleSupport(Me.directMountFlowLabelLabel, True)
        ' 
        '_directMountGleLabel
        ' 
        Me.directMountGleLabel.BackColor = System.Drawing.SystemColors.Control
        Me.directMountGleLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.directMountGleLabel.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.directMountGleLabel.ForeColor = System.Drawing.Color.DimGray
        Me.directMountGleLabel.Location = New System.Drawing.Point(11, 42)
        Me.directMountGleLabel.Name = "directMountGleLabel"
        Me.directMountGleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.directMountGleLabel.Size = New System.Drawing.Size(42, 17)
        Me.directMountGleLabel.TabIndex = 110
        Me.directMountGleLabel.Text = "DM: "
        Me.directMountGleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        VisualStyleProvider1.SetVisualStyleSupport(Me.directMountGleLabel, True)
        ' 
        '_remoteMountGleLabel
        ' 
        Me.remoteMountGleLabel.BackColor = System.Drawing.SystemColors.Control
        Me.remoteMountGleLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.remoteMountGleLabel.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.remoteMountGleLabel.ForeColor = System.Drawing.Color.DimGray
        Me.remoteMountGleLabel.Location = New System.Drawing.Point(11, 66)
        Me.remoteMountGleLabel.Name = "remoteMountGleLabel"
        Me.remoteMountGleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.remoteMountGleLabel.Size = New System.Drawing.Size(42, 17)
        Me.remoteMountGleLabel.TabIndex = 107
        Me.remoteMountGleLabel.Text = "RM: "
        Me.remoteMountGleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        VisualStyleProvider1.SetVisualStyleSupport(Me.remoteMountGleLabel, True)
        ' 
        '_gleLabelLabel
        ' 
        Me.gleLabelLabel.BackColor = System.Drawing.SystemColors.Control
        Me.gleLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.gleLabelLabel.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.gleLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.gleLabelLabel.Location = New System.Drawing.Point(11, 90)
        Me.gleLabelLabel.Name = "gleLabelLabel"
        Me.gleLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gleLabelLabel.Size = New System.Drawing.Size(42, 17)
        Me.gleLabelLabel.TabIndex = 104
        Me.gleLabelLabel.Text = "GLE: "
        Me.gleLabelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        VisualStyleProvider1.SetVisualStyleSupport(Me.gleLabelLabel, True)
        ' 
        '_percentGleLabelLabel
        ' 
        Me.percentGleLabelLabel.BackColor = System.Drawing.SystemColors.Control
        Me.percentGleLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.percentGleLabelLabel.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.percentGleLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.percentGleLabelLabel.Location = New System.Drawing.Point(46, 114)
        Me.percentGleLabelLabel.Name = "percentGleLabelLabel"
        Me.percentGleLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.percentGleLabelLabel.Size = New System.Drawing.Size(64, 17)
        Me.percentGleLabelLabel.TabIndex = 101
        Me.percentGleLabelLabel.Text = "% GLE: "
        Me.percentGleLabelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        VisualStyleProvider1.SetVisualStyleSupport(Me.percentGleLabelLabel, True)
        ' 
        '_annualGleFlowLabelLabel
        ' 
        Me.annualGleFlowLabelLabel.BackColor = System.Drawing.SystemColors.Control
        Me.annualGleFlowLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.annualGleFlowLabelLabel.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.annualGleFlowLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.annualGleFlowLabelLabel.Location = New System.Drawing.Point(14, 162)
        Me.annualGleFlowLabelLabel.Name = "annualGleFlowLabelLabel"
        Me.annualGleFlowLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.annualGleFlowLabelLabel.Size = New System.Drawing.Size(48, 17)
        Me.annualGleFlowLabelLabel.TabIndex = 100
        Me.annualGleFlowLabelLabel.Text = "MMCF: "
        Me.annualGleFlowLabelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        VisualStyleProvider1.SetVisualStyleSupport(Me.annualGleFlowLabelLabel, True)
        ' 
        '_gleCostLabelLabel
        ' 
        Me.gleCostLabelLabel.BackColor = System.Drawing.SystemColors.Control
        Me.gleCostLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.gleCostLabelLabel.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.gleCostLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.gleCostLabelLabel.Location = New System.Drawing.Point(14, 189)
        Me.gleCostLabelLabel.Name = "gleCostLabelLabel"
        Me.gleCostLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gleCostLabelLabel.Size = New System.Drawing.Size(48, 17)
        Me.gleCostLabelLabel.TabIndex = 98
        Me.gleCostLabelLabel.Text = "COST: "
        Me.gleCostLabelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        VisualStyleProvider1.SetVisualStyleSupport(Me.gleCostLabelLabel, True)
        ' 
        '_annualGleLabel
        ' 
        Me.annualGleLabel.BackColor = System.Drawing.SystemColors.Control
        Me.annualGleLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.annualGleLabel.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.annualGleLabel.ForeColor = System.Drawing.Color.DimGray
        Me.annualGleLabel.Location = New System.Drawing.Point(64, 141)
        Me.annualGleLabel.Name = "annualGleLabel"
        Me.annualGleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.annualGleLabel.Size = New System.Drawing.Size(128, 17)
        Me.annualGleLabel.TabIndex = 100
        Me.annualGleLabel.Text = "ANNUAL"
        Me.annualGleLabel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        VisualStyleProvider1.SetVisualStyleSupport(Me.annualGleLabel, True)

        ' 
        '_currentGleGroupBox
        ' 
        Me.currentGleGroupBox.BackColor = System.Drawing.SystemColors.Control

        Me.currentGleGroupBox.Controls.Add(Me.currentDPLabelLabel)
        Me.currentGleGroupBox.Controls.Add(Me.currentDPLabel)
        Me.currentGleGroupBox.Controls.Add(Me.currentGleLabelLabel)
        Me.currentGleGroupBox.Controls.Add(Me.currentGleLabel)

        Me.currentGleGroupBox.Font = New System.Drawing.Font("Arial", 8.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.currentGleGroupBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.currentGleGroupBox.Location = New System.Drawing.Point(1, 16)
        Me.currentGleGroupBox.Name = "currentGleGroupBox"
        Me.currentGleGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.currentGleGroupBox.Size = New System.Drawing.Size(205, 155)
        Me.currentGleGroupBox.TabIndex = 91
        Me.currentGleGroupBox.TabStop = False
        VisualStyleProvider1.SetVisualStyleSupport(Me.currentGleGroupBox, True)
        ' 
        '_currentDPLabelLabel
        ' 
        Me.currentDPLabelLabel.BackColor = System.Drawing.SystemColors.Control
        Me.currentDPLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.currentDPLabelLabel.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.currentDPLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.currentDPLabelLabel.Location = New System.Drawing.Point(50, 13)
        Me.currentDPLabelLabel.Name = "currentDPLabelLabel"
        Me.currentDPLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.currentDPLabelLabel.Size = New System.Drawing.Size(105, 16)
        Me.currentDPLabelLabel.TabIndex = 95
        Me.currentDPLabelLabel.Text = "DM [In H2O]"
        Me.currentDPLabelLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        VisualStyleProvider1.SetVisualStyleSupport(Me.currentDPLabelLabel, True)
        ' 
        '_currentGleLabelLabel
        ' 
        Me.currentGleLabelLabel.BackColor = System.Drawing.SystemColors.Control
        Me.currentGleLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.currentGleLabelLabel.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.currentGleLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.currentGleLabelLabel.Location = New System.Drawing.Point(50, 83)
        Me.currentGleLabelLabel.Name = "currentGleLabelLabel"
        Me.currentGleLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.currentGleLabelLabel.Size = New System.Drawing.Size(105, 16)
        Me.currentGleLabelLabel.TabIndex = 93
        Me.currentGleLabelLabel.Text = "GLE [In H2O]"
        Me.currentGleLabelLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        VisualStyleProvider1.SetVisualStyleSupport(Me.currentGleLabelLabel, True)

        ' 
        '_emptyGleTabLabel
        ' 
        Me.emptyGleTabLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        Me.emptyGleTabLabel.Location = New System.Drawing.Point(277, 118)
        Me.emptyGleTabLabel.Name = "emptyGleTabLabel"
        Me.emptyGleTabLabel.Size = New System.Drawing.Size(232, 176)
        Me.emptyGleTabLabel.TabIndex = 127
        Me.emptyGleTabLabel.Text = "GLE DATA IS HIDDEN IN PREPARATION FOR A NEW TEST"
        Me.emptyGleTabLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        VisualStyleProvider1.SetVisualStyleSupport(Me.emptyGleTabLabel, True)

        ' 
        '_sreTabPage
        ' 
        Me.sreTabPage.Controls.Add(Me.sreSignalPanel)
        Me.sreTabPage.Controls.Add(Me.emptySreTabLabel)

        Me.sreTabPage.Location = New System.Drawing.Point(4, 25)
        Me.sreTabPage.Name = "sreTabPage"
        Me.sreTabPage.Size = New System.Drawing.Size(784, 411)
        Me.sreTabPage.TabIndex = 0
        Me.sreTabPage.Text = "SRE"
        Me.tipsTooltip.SetToolTip(Me.sreTabPage, "Click to view SRE data")
        VisualStyleProvider1.SetVisualStyleSupport(Me.sreTabPage, True)
        ' 
        '_sreSignalPanel
        ' 
        Me.sreSignalPanel.BackColor = System.Drawing.SystemColors.Control

        Me.sreSignalPanel.Controls.Add(Me.SpectrumChartPanel)
        Me.sreSignalPanel.Controls.Add(Me.scopeChartPanel)
        Me.sreSignalPanel.Controls.Add(Me.sreResultsPanel)

        Me.sreSignalPanel.Cursor = System.Windows.Forms.Cursors.Default
        Me.sreSignalPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sreSignalPanel.Font = New System.Drawing.Font("Arial", 8.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.sreSignalPanel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.sreSignalPanel.Location = New System.Drawing.Point(0, 0)
        Me.sreSignalPanel.Name = "sreSignalPanel"
        Me.sreSignalPanel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sreSignalPanel.Size = New System.Drawing.Size(784, 411)
        Me.sreSignalPanel.TabIndex = 47
        VisualStyleProvider1.SetVisualStyleSupport(Me.sreSignalPanel, True)
        ' 
        '_SpectrumChartPanel
        ' 
        Me.SpectrumChartPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpectrumChartPanel.Location = New System.Drawing.Point(0, 176)
        Me.SpectrumChartPanel.Name = "SpectrumChartPanel"
        Me.SpectrumChartPanel.Size = New System.Drawing.Size(577, 235)
        Me.SpectrumChartPanel.TabIndex = 122
        VisualStyleProvider1.SetVisualStyleSupport(Me.SpectrumChartPanel, True)
        ' 
        '_scopeChartPanel
        ' 
        Me.scopeChartPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.scopeChartPanel.Location = New System.Drawing.Point(0, 0)
        Me.scopeChartPanel.Name = "scopeChartPanel"
        Me.scopeChartPanel.Size = New System.Drawing.Size(577, 176)
        Me.scopeChartPanel.TabIndex = 122
        VisualStyleProvider1.SetVisualStyleSupport(Me.scopeChartPanel, True)


        ' 
        '_sreResultsPanel
        ' 
        Me.sreResultsPanel.Controls.Add(Me.sreSegmentsGroupBox)
        Me.sreResultsPanel.Controls.Add(Me.currentSreGroupBox)
        Me.sreResultsPanel.Controls.Add(Me.sreResultsGroupBox)

        Me.sreResultsPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.sreResultsPanel.Location = New System.Drawing.Point(577, 0)
        Me.sreResultsPanel.Name = "sreResultsPanel"
        Me.sreResultsPanel.Size = New System.Drawing.Size(207, 411)
        Me.sreResultsPanel.TabIndex = 121
        VisualStyleProvider1.SetVisualStyleSupport(Me.sreResultsPanel, True)
        ' 
        '_sreSegmentsGroupBox
        ' 
        Me.sreSegmentsGroupBox.BackColor = System.Drawing.SystemColors.Control

        Me.sreSegmentsGroupBox.Controls.Add(Me.segmentSreLabel9Label)
        Me.sreSegmentsGroupBox.Controls.Add(Me.segmentSreLabel8Label)
        Me.sreSegmentsGroupBox.Controls.Add(Me.segmentSreLabel7Label)
        Me.sreSegmentsGroupBox.Controls.Add(Me.segmentSreLabel6Label)
        Me.sreSegmentsGroupBox.Controls.Add(Me.segmentSreLabel5Label)
        Me.sreSegmentsGroupBox.Controls.Add(Me.segmentSreLabel9)
        Me.sreSegmentsGroupBox.Controls.Add(Me.segmentSreLabel8)
        Me.sreSegmentsGroupBox.Controls.Add(Me.segmentSreLabel7)
        Me.sreSegmentsGroupBox.Controls.Add(Me.segmentSreLabel6)
        Me.sreSegmentsGroupBox.Controls.Add(Me.segmentSreLabel5)
        Me.sreSegmentsGroupBox.Controls.Add(Me.segmentSreLabel4Label)
        Me.sreSegmentsGroupBox.Controls.Add(Me.segmentSreLabel3Label)
        Me.sreSegmentsGroupBox.Controls.Add(Me.segmentSreLabel2Label)
        Me.sreSegmentsGroupBox.Controls.Add(Me.segmentSreLabel1Label)
        Me.sreSegmentsGroupBox.Controls.Add(Me.segmentSreLabel0Label)
        Me.sreSegmentsGroupBox.Controls.Add(Me.segmentSreLabel4)
        Me.sreSegmentsGroupBox.Controls.Add(Me.segmentSreLabel3)
        Me.sreSegmentsGroupBox.Controls.Add(Me.segmentSreLabel2)
        Me.sreSegmentsGroupBox.Controls.Add(Me.segmentSreLabel1)
        Me.sreSegmentsGroupBox.Controls.Add(Me.segmentSreLabel0)

        Me.sreSegmentsGroupBox.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.sreSegmentsGroupBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.sreSegmentsGroupBox.Location = New System.Drawing.Point(1, 0)
        Me.sreSegmentsGroupBox.Name = "sreSegmentsGroupBox"
        Me.sreSegmentsGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sreSegmentsGroupBox.Size = New System.Drawing.Size(205, 106)
        Me.sreSegmentsGroupBox.TabIndex = 48
        Me.sreSegmentsGroupBox.TabStop = False
        Me.sreSegmentsGroupBox.Text = "% SRE OVER TIME "
        VisualStyleProvider1.SetVisualStyleSupport(Me.sreSegmentsGroupBox, True)
        '
        'segmentSreLabel9Label
        '
        Me.segmentSreLabel9Label.BackColor = System.Drawing.SystemColors.Control
        Me.segmentSreLabel9Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.segmentSreLabel9Label.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.segmentSreLabel9Label.ForeColor = System.Drawing.Color.DimGray
        Me.segmentSreLabel9Label.Location = New System.Drawing.Point(156, 84)
        Me.segmentSreLabel9Label.Name = "segmentSreLabel9Label"
        Me.segmentSreLabel9Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.segmentSreLabel9Label.Size = New System.Drawing.Size(33, 17)
        Me.segmentSreLabel9Label.TabIndex = 68
        Me.segmentSreLabel9Label.Text = "10"
        Me.segmentSreLabel9Label.TextAlign = System.Drawing.ContentAlignment.TopCenter
        VisualStyleProvider1.SetVisualStyleSupport(Me.segmentSreLabel9Label, True)
        '
        'segmentSreLabel8Label
        '
        Me.segmentSreLabel8Label.BackColor = System.Drawing.SystemColors.Control
        Me.segmentSreLabel8Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.segmentSreLabel8Label.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.segmentSreLabel8Label.ForeColor = System.Drawing.Color.DimGray
        Me.segmentSreLabel8Label.Location = New System.Drawing.Point(121, 84)
        Me.segmentSreLabel8Label.Name = "segmentSreLabel8Label"
        Me.segmentSreLabel8Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.segmentSreLabel8Label.Size = New System.Drawing.Size(33, 17)
        Me.segmentSreLabel8Label.TabIndex = 67
        Me.segmentSreLabel8Label.Text = "9"
        Me.segmentSreLabel8Label.TextAlign = System.Drawing.ContentAlignment.TopCenter
        VisualStyleProvider1.SetVisualStyleSupport(Me.segmentSreLabel8Label, True)
        '
        'segmentSreLabel7Label
        '
        Me.segmentSreLabel7Label.BackColor = System.Drawing.SystemColors.Control
        Me.segmentSreLabel7Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.segmentSreLabel7Label.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.segmentSreLabel7Label.ForeColor = System.Drawing.Color.DimGray
        Me.segmentSreLabel7Label.Location = New System.Drawing.Point(86, 84)
        Me.segmentSreLabel7Label.Name = "segmentSreLabel7Label"
        Me.segmentSreLabel7Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.segmentSreLabel7Label.Size = New System.Drawing.Size(33, 17)
        Me.segmentSreLabel7Label.TabIndex = 66
        Me.segmentSreLabel7Label.Text = "8"
        Me.segmentSreLabel7Label.TextAlign = System.Drawing.ContentAlignment.TopCenter
        VisualStyleProvider1.SetVisualStyleSupport(Me.segmentSreLabel7Label, True)
        '
        'segmentSreLabel6Label
        '
        Me.segmentSreLabel6Label.BackColor = System.Drawing.SystemColors.Control
        Me.segmentSreLabel6Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.segmentSreLabel6Label.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.segmentSreLabel6Label.ForeColor = System.Drawing.Color.DimGray
        Me.segmentSreLabel6Label.Location = New System.Drawing.Point(51, 84)
        Me.segmentSreLabel6Label.Name = "segmentSreLabel6Label"
        Me.segmentSreLabel6Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.segmentSreLabel6Label.Size = New System.Drawing.Size(33, 17)
        Me.segmentSreLabel6Label.TabIndex = 65
        Me.segmentSreLabel6Label.Text = "7"
        Me.segmentSreLabel6Label.TextAlign = System.Drawing.ContentAlignment.TopCenter
        VisualStyleProvider1.SetVisualStyleSupport(Me.segmentSreLabel6Label, True)
        '
        'segmentSreLabel5Label
        '
        Me.segmentSreLabel5Label.BackColor = System.Drawing.SystemColors.Control
        Me.segmentSreLabel5Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.segmentSreLabel5Label.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.segmentSreLabel5Label.ForeColor = System.Drawing.Color.DimGray
        Me.segmentSreLabel5Label.Location = New System.Drawing.Point(16, 84)
        Me.segmentSreLabel5Label.Name = "segmentSreLabel5Label"
        Me.segmentSreLabel5Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.segmentSreLabel5Label.Size = New System.Drawing.Size(33, 17)
        Me.segmentSreLabel5Label.TabIndex = 64
        Me.segmentSreLabel5Label.Text = "6"
        Me.segmentSreLabel5Label.TextAlign = System.Drawing.ContentAlignment.TopCenter
        VisualStyleProvider1.SetVisualStyleSupport(Me.segmentSreLabel5Label, True)
        '
        'segmentSreLabel9
        '
        Me.segmentSreLabel9.BackColor = System.Drawing.SystemColors.Control
        Me.segmentSreLabel9.Cursor = System.Windows.Forms.Cursors.Default
        Me.segmentSreLabel9.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.segmentSreLabel9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.segmentSreLabel9.Location = New System.Drawing.Point(156, 63)
        Me.segmentSreLabel9.Name = "segmentSreLabel9"
        Me.segmentSreLabel9.ReadOnly = True
        Me.segmentSreLabel9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.segmentSreLabel9.Size = New System.Drawing.Size(33, 22)
        Me.segmentSreLabel9.TabIndex = 63
        Me.segmentSreLabel9.Text = "0.00"
        Me.segmentSreLabel9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        VisualStyleProvider1.SetVisualStyleSupport(Me.segmentSreLabel9, True)
        '
        'segmentSreLabel8
        '
        Me.segmentSreLabel8.BackColor = System.Drawing.SystemColors.Control
        Me.segmentSreLabel8.Cursor = System.Windows.Forms.Cursors.Default
        Me.segmentSreLabel8.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.segmentSreLabel8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.segmentSreLabel8.Location = New System.Drawing.Point(121, 63)
        Me.segmentSreLabel8.Name = "segmentSreLabel8"
        Me.segmentSreLabel8.ReadOnly = True
        Me.segmentSreLabel8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.segmentSreLabel8.Size = New System.Drawing.Size(33, 22)
        Me.segmentSreLabel8.TabIndex = 62
        Me.segmentSreLabel8.Text = "0.00"
        Me.segmentSreLabel8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        VisualStyleProvider1.SetVisualStyleSupport(Me.segmentSreLabel8, True)
        '
        'segmentSreLabel7
        '
        Me.segmentSreLabel7.BackColor = System.Drawing.SystemColors.Control
        Me.segmentSreLabel7.Cursor = System.Windows.Forms.Cursors.Default
        Me.segmentSreLabel7.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.segmentSreLabel7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.segmentSreLabel7.Location = New System.Drawing.Point(86, 63)
        Me.segmentSreLabel7.Name = "segmentSreLabel7"
        Me.segmentSreLabel7.ReadOnly = True
        Me.segmentSreLabel7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.segmentSreLabel7.Size = New System.Drawing.Size(33, 22)
        Me.segmentSreLabel7.TabIndex = 61
        Me.segmentSreLabel7.Text = "0.00"
        Me.segmentSreLabel7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        VisualStyleProvider1.SetVisualStyleSupport(Me.segmentSreLabel7, True)
        '
        'segmentSreLabel6
        '
        Me.segmentSreLabel6.BackColor = System.Drawing.SystemColors.Control
        Me.segmentSreLabel6.Cursor = System.Windows.Forms.Cursors.Default
        Me.segmentSreLabel6.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.segmentSreLabel6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.segmentSreLabel6.Location = New System.Drawing.Point(51, 63)
        Me.segmentSreLabel6.Name = "segmentSreLabel6"
        Me.segmentSreLabel6.ReadOnly = True
        Me.segmentSreLabel6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.segmentSreLabel6.Size = New System.Drawing.Size(33, 22)
        Me.segmentSreLabel6.TabIndex = 60
        Me.segmentSreLabel6.Text = "0.00"
        Me.segmentSreLabel6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        VisualStyleProvider1.SetVisualStyleSupport(Me.segmentSreLabel6, True)
        '
        'segmentSreLabel5
        '
        Me.segmentSreLabel5.BackColor = System.Drawing.SystemColors.Control
        Me.segmentSreLabel5.Cursor = System.Windows.Forms.Cursors.Default
        Me.segmentSreLabel5.Font = New System.Drawing.Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.segmentSreLabel5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.segmentSreLabel5.Location = New System.Drawing.Point(16, 63)
        Me.segmentSreLabel5.Name = "segmentSreLabel5"
        Me.segmentSreLabel5.ReadOnly = True
        Me.segmentSreLabel5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.segmentSreLabel5.Size = New System.Drawing.Size(33, 22)
        Me.segmentSreLabel5.TabIndex = 59
        Me.segmentSreLabel5.Text = "0.00"
        Me.segmentSreLabel5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        VisualStyleProvider1.SetVisualStyleSupport(Me.segmentSreLabel5, True)
    End Sub

#End Region

End Class

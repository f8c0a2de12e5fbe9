#Region " IMPORTS "

Imports System.ComponentModel
Imports mellarex.Sre.Engine

#End Region

Partial Friend Class MainPanel
    Inherits System.Windows.Forms.Form

  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
    Me.tipsTooltip.SetToolTip(Me.currentSreLabel, "SRE error")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.currentSreLabel, True)
    '
    'currentNegativeSreLabel
    '
    Me.currentNegativeSreLabel.BackColor = System.Drawing.SystemColors.Control
    Me.currentNegativeSreLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.currentNegativeSreLabel.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.currentNegativeSreLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.currentNegativeSreLabel.Location = New System.Drawing.Point(32, 102)
    Me.currentNegativeSreLabel.Name = "currentNegativeSreLabel"
    Me.currentNegativeSreLabel.ReadOnly = True
    Me.currentNegativeSreLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.currentNegativeSreLabel.Size = New System.Drawing.Size(140, 44)
    Me.currentNegativeSreLabel.TabIndex = 71
    Me.currentNegativeSreLabel.Text = ""
    Me.currentNegativeSreLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.tipsTooltip.SetToolTip(Me.currentNegativeSreLabel, "Duration of negative pressure differential")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.currentNegativeSreLabel, True)
    '
    'segmentSreLabel0
    '
    Me.segmentSreLabel0.BackColor = System.Drawing.SystemColors.Control
    Me.segmentSreLabel0.Cursor = System.Windows.Forms.Cursors.Default
    Me.segmentSreLabel0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.segmentSreLabel0.ForeColor = System.Drawing.SystemColors.ControlText
    Me.segmentSreLabel0.Location = New System.Drawing.Point(16, 40)
    Me.segmentSreLabel0.Name = "segmentSreLabel0"
    Me.segmentSreLabel0.ReadOnly = True
    Me.segmentSreLabel0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.segmentSreLabel0.Size = New System.Drawing.Size(33, 22)
    Me.segmentSreLabel0.TabIndex = 49
    Me.segmentSreLabel0.Text = "0.00"
    Me.segmentSreLabel0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.tipsTooltip.SetToolTip(Me.segmentSreLabel0, "SRE averaged over Int16 segments")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.segmentSreLabel0, True)
    '
    'directMountDPLabel
    '
    Me.directMountDPLabel.BackColor = System.Drawing.SystemColors.Control
    Me.directMountDPLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.directMountDPLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.directMountDPLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.directMountDPLabel.Location = New System.Drawing.Point(53, 40)
    Me.directMountDPLabel.Name = "directMountDPLabel"
    Me.directMountDPLabel.ReadOnly = True
    Me.directMountDPLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.directMountDPLabel.Size = New System.Drawing.Size(57, 22)
    Me.directMountDPLabel.TabIndex = 111
    Me.directMountDPLabel.Text = "28.4"
    Me.directMountDPLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.tipsTooltip.SetToolTip(Me.directMountDPLabel, "Average Direct Mount pressure differential")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.directMountDPLabel, True)
    '
    'directMountFlowLabel
    '
    Me.directMountFlowLabel.BackColor = System.Drawing.SystemColors.Control
    Me.directMountFlowLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.directMountFlowLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.directMountFlowLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.directMountFlowLabel.Location = New System.Drawing.Point(112, 40)
    Me.directMountFlowLabel.Name = "directMountFlowLabel"
    Me.directMountFlowLabel.ReadOnly = True
    Me.directMountFlowLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.directMountFlowLabel.Size = New System.Drawing.Size(81, 22)
    Me.directMountFlowLabel.TabIndex = 109
    Me.directMountFlowLabel.Text = "3.98"
    Me.directMountFlowLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.tipsTooltip.SetToolTip(Me.directMountFlowLabel, "Average Direct Mount Flow")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.directMountFlowLabel, True)
    '
    'remoteMountDPLabel
    '
    Me.remoteMountDPLabel.BackColor = System.Drawing.SystemColors.Control
    Me.remoteMountDPLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.remoteMountDPLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.remoteMountDPLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.remoteMountDPLabel.Location = New System.Drawing.Point(53, 64)
    Me.remoteMountDPLabel.Name = "remoteMountDPLabel"
    Me.remoteMountDPLabel.ReadOnly = True
    Me.remoteMountDPLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.remoteMountDPLabel.Size = New System.Drawing.Size(57, 22)
    Me.remoteMountDPLabel.TabIndex = 108
    Me.remoteMountDPLabel.Text = "33.5"
    Me.remoteMountDPLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.tipsTooltip.SetToolTip(Me.remoteMountDPLabel, "Average Remote Mount pressure differential")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.remoteMountDPLabel, True)
    '
    'remoteMountFlowLabel
    '
    Me.remoteMountFlowLabel.BackColor = System.Drawing.SystemColors.Control
    Me.remoteMountFlowLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.remoteMountFlowLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.remoteMountFlowLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.remoteMountFlowLabel.Location = New System.Drawing.Point(112, 64)
    Me.remoteMountFlowLabel.Name = "remoteMountFlowLabel"
    Me.remoteMountFlowLabel.ReadOnly = True
    Me.remoteMountFlowLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.remoteMountFlowLabel.Size = New System.Drawing.Size(81, 22)
    Me.remoteMountFlowLabel.TabIndex = 106
    Me.remoteMountFlowLabel.Text = "4.32"
    Me.remoteMountFlowLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.tipsTooltip.SetToolTip(Me.remoteMountFlowLabel, "Average Remote Mount Flow")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.remoteMountFlowLabel, True)
    '
    'gleDPLabel
    '
    Me.gleDPLabel.BackColor = System.Drawing.SystemColors.Control
    Me.gleDPLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.gleDPLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.gleDPLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.gleDPLabel.Location = New System.Drawing.Point(53, 88)
    Me.gleDPLabel.Name = "gleDPLabel"
    Me.gleDPLabel.ReadOnly = True
    Me.gleDPLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.gleDPLabel.Size = New System.Drawing.Size(57, 22)
    Me.gleDPLabel.TabIndex = 105
    Me.gleDPLabel.Text = "-5.106"
    Me.gleDPLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.tipsTooltip.SetToolTip(Me.gleDPLabel, "Average difference between the Direct and Remote Mount pressure differential")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.gleDPLabel, True)
    '
    'gleFlowLabel
    '
    Me.gleFlowLabel.BackColor = System.Drawing.SystemColors.Control
    Me.gleFlowLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.gleFlowLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.gleFlowLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.gleFlowLabel.Location = New System.Drawing.Point(112, 88)
    Me.gleFlowLabel.Name = "gleFlowLabel"
    Me.gleFlowLabel.ReadOnly = True
    Me.gleFlowLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.gleFlowLabel.Size = New System.Drawing.Size(81, 22)
    Me.gleFlowLabel.TabIndex = 103
    Me.gleFlowLabel.Text = "-0.344"
    Me.gleFlowLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.tipsTooltip.SetToolTip(Me.gleFlowLabel, "Average difference between Direct and Remote Mount flow")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.gleFlowLabel, True)
    '
    'glePercentLabel
    '
    Me.glePercentLabel.BackColor = System.Drawing.SystemColors.Control
    Me.glePercentLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.glePercentLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.glePercentLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.glePercentLabel.Location = New System.Drawing.Point(112, 112)
    Me.glePercentLabel.Name = "glePercentLabel"
    Me.glePercentLabel.ReadOnly = True
    Me.glePercentLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.glePercentLabel.Size = New System.Drawing.Size(81, 22)
    Me.glePercentLabel.TabIndex = 102
    Me.glePercentLabel.Text = "-7.947"
    Me.glePercentLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.tipsTooltip.SetToolTip(Me.glePercentLabel, "Average GLE error")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.glePercentLabel, True)
    '
    'annualGleFlowLabel
    '
    Me.annualGleFlowLabel.BackColor = System.Drawing.SystemColors.Control
    Me.annualGleFlowLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.annualGleFlowLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.annualGleFlowLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.annualGleFlowLabel.Location = New System.Drawing.Point(64, 159)
    Me.annualGleFlowLabel.Name = "annualGleFlowLabel"
    Me.annualGleFlowLabel.ReadOnly = True
    Me.annualGleFlowLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.annualGleFlowLabel.Size = New System.Drawing.Size(128, 26)
    Me.annualGleFlowLabel.TabIndex = 99
    Me.annualGleFlowLabel.Text = "-125.382"
    Me.annualGleFlowLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.tipsTooltip.SetToolTip(Me.annualGleFlowLabel, "Estimate annual flow due to the GLE error")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.annualGleFlowLabel, True)
    '
    'gleCostLabel
    '
    Me.gleCostLabel.BackColor = System.Drawing.SystemColors.Control
    Me.gleCostLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.gleCostLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.gleCostLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.gleCostLabel.Location = New System.Drawing.Point(64, 186)
    Me.gleCostLabel.Name = "gleCostLabel"
    Me.gleCostLabel.ReadOnly = True
    Me.gleCostLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.gleCostLabel.Size = New System.Drawing.Size(128, 26)
    Me.gleCostLabel.TabIndex = 97
    Me.gleCostLabel.Text = "<$188,073>"
    Me.gleCostLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.tipsTooltip.SetToolTip(Me.gleCostLabel, "Estimated annual cost due to GLE error")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.gleCostLabel, True)
    '
    'currentDPLabel
    '
    Me.currentDPLabel.BackColor = System.Drawing.SystemColors.Control
    Me.currentDPLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.currentDPLabel.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.currentDPLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.currentDPLabel.Location = New System.Drawing.Point(32, 33)
    Me.currentDPLabel.Name = "currentDPLabel"
    Me.currentDPLabel.ReadOnly = True
    Me.currentDPLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.currentDPLabel.Size = New System.Drawing.Size(140, 44)
    Me.currentDPLabel.TabIndex = 94
    Me.currentDPLabel.Text = ""
    Me.currentDPLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.tipsTooltip.SetToolTip(Me.currentDPLabel, "Direct Mount Pressure")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.currentDPLabel, True)
    '
    'currentGleLabel
    '
    Me.currentGleLabel.BackColor = System.Drawing.SystemColors.Control
    Me.currentGleLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.currentGleLabel.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.currentGleLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.currentGleLabel.Location = New System.Drawing.Point(32, 103)
    Me.currentGleLabel.Name = "currentGleLabel"
    Me.currentGleLabel.ReadOnly = True
    Me.currentGleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.currentGleLabel.Size = New System.Drawing.Size(140, 44)
    Me.currentGleLabel.TabIndex = 92
    Me.currentGleLabel.Text = ""
    Me.currentGleLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.tipsTooltip.SetToolTip(Me.currentGleLabel, "Remote Mount minus Direct Mount Pressure")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.currentGleLabel, True)
    '
    'calibrateCheckBox
    '
    Me.calibrateCheckBox.Appearance = System.Windows.Forms.Appearance.Button
    Me.calibrateCheckBox.BackColor = System.Drawing.SystemColors.Control
    Me.calibrateCheckBox.Cursor = System.Windows.Forms.Cursors.Default
    Me.calibrateCheckBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.calibrateCheckBox.ForeColor = System.Drawing.SystemColors.ControlText
    Me.calibrateCheckBox.Location = New System.Drawing.Point(151, 8)
    Me.calibrateCheckBox.Name = "calibrateCheckBox"
    Me.calibrateCheckBox.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.calibrateCheckBox.Size = New System.Drawing.Size(485, 33)
    Me.calibrateCheckBox.TabIndex = 0
    Me.calibrateCheckBox.Text = "MONITOR  DP  VOLTAGE(s)  FOR  CALIBRATION"
    Me.calibrateCheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.tipsTooltip.SetToolTip(Me.calibrateCheckBox, "Press to monitor the sensors for calibration. or release to exit calibration")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.calibrateCheckBox, True)
    '
    'highPressureCalibrationButton
    '
    Me.highPressureCalibrationButton.BackColor = System.Drawing.SystemColors.Control
    Me.highPressureCalibrationButton.Cursor = System.Windows.Forms.Cursors.Default
    Me.highPressureCalibrationButton.Enabled = False
    Me.highPressureCalibrationButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.highPressureCalibrationButton.ForeColor = System.Drawing.SystemColors.ControlText
    Me.highPressureCalibrationButton.Location = New System.Drawing.Point(522, 48)
    Me.highPressureCalibrationButton.Name = "highPressureCalibrationButton"
    Me.highPressureCalibrationButton.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.highPressureCalibrationButton.Size = New System.Drawing.Size(248, 33)
    Me.highPressureCalibrationButton.TabIndex = 3
    Me.highPressureCalibrationButton.Text = "MEASURE &FULL SPAN"
    Me.tipsTooltip.SetToolTip(Me.highPressureCalibrationButton, "Click to calibrate the full-span pressure level of all sensors.")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.highPressureCalibrationButton, True)
    '
    'remoteMountSensorHighVoltageLabel
    '
    Me.remoteMountSensorHighVoltageLabel.BackColor = System.Drawing.SystemColors.Control
    Me.remoteMountSensorHighVoltageLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.remoteMountSensorHighVoltageLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.remoteMountSensorHighVoltageLabel.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.remoteMountSensorHighVoltageLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.remoteMountSensorHighVoltageLabel.Location = New System.Drawing.Point(248, 176)
    Me.remoteMountSensorHighVoltageLabel.Name = "remoteMountSensorHighVoltageLabel"
    Me.remoteMountSensorHighVoltageLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.remoteMountSensorHighVoltageLabel.Size = New System.Drawing.Size(64, 25)
    Me.remoteMountSensorHighVoltageLabel.TabIndex = 31
    Me.remoteMountSensorHighVoltageLabel.Text = "+3.000"
    Me.remoteMountSensorHighVoltageLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.tipsTooltip.SetToolTip(Me.remoteMountSensorHighVoltageLabel, "Voltage measured at full span pressure")
    Me.remoteMountSensorHighVoltageLabel.UseMnemonic = False
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.remoteMountSensorHighVoltageLabel, True)
    '
    'remoteMountSensorLowVoltageLabel
    '
    Me.remoteMountSensorLowVoltageLabel.BackColor = System.Drawing.SystemColors.Control
    Me.remoteMountSensorLowVoltageLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.remoteMountSensorLowVoltageLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.remoteMountSensorLowVoltageLabel.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.remoteMountSensorLowVoltageLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.remoteMountSensorLowVoltageLabel.Location = New System.Drawing.Point(160, 176)
    Me.remoteMountSensorLowVoltageLabel.Name = "remoteMountSensorLowVoltageLabel"
    Me.remoteMountSensorLowVoltageLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.remoteMountSensorLowVoltageLabel.Size = New System.Drawing.Size(64, 25)
    Me.remoteMountSensorLowVoltageLabel.TabIndex = 27
    Me.remoteMountSensorLowVoltageLabel.Text = "+3.000"
    Me.remoteMountSensorLowVoltageLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.tipsTooltip.SetToolTip(Me.remoteMountSensorLowVoltageLabel, "Voltage measured at zero pressure")
    Me.remoteMountSensorLowVoltageLabel.UseMnemonic = False
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.remoteMountSensorLowVoltageLabel, True)
    '
    'remoteMountSensorLowPressureLabel
    '
    Me.remoteMountSensorLowPressureLabel.BackColor = System.Drawing.SystemColors.Control
    Me.remoteMountSensorLowPressureLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.remoteMountSensorLowPressureLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.remoteMountSensorLowPressureLabel.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.remoteMountSensorLowPressureLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.remoteMountSensorLowPressureLabel.Location = New System.Drawing.Point(160, 144)
    Me.remoteMountSensorLowPressureLabel.Name = "remoteMountSensorLowPressureLabel"
    Me.remoteMountSensorLowPressureLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.remoteMountSensorLowPressureLabel.Size = New System.Drawing.Size(64, 25)
    Me.remoteMountSensorLowPressureLabel.TabIndex = 25
    Me.remoteMountSensorLowPressureLabel.Text = "+999.9"
    Me.remoteMountSensorLowPressureLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.tipsTooltip.SetToolTip(Me.remoteMountSensorLowPressureLabel, "Pressure level to set for zero calibration")
    Me.remoteMountSensorLowPressureLabel.UseMnemonic = False
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.remoteMountSensorLowPressureLabel, True)
    '
    'remoteMountVoltageLabel
    '
    Me.remoteMountVoltageLabel.BackColor = System.Drawing.SystemColors.Control
    Me.remoteMountVoltageLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.remoteMountVoltageLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.remoteMountVoltageLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.remoteMountVoltageLabel.Font = New System.Drawing.Font("Arial", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.remoteMountVoltageLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.remoteMountVoltageLabel.Location = New System.Drawing.Point(12, 56)
    Me.remoteMountVoltageLabel.Name = "remoteMountVoltageLabel"
    Me.remoteMountVoltageLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.remoteMountVoltageLabel.Size = New System.Drawing.Size(149, 48)
    Me.remoteMountVoltageLabel.TabIndex = 34
    Me.remoteMountVoltageLabel.Text = "+99.99"
    Me.remoteMountVoltageLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
    Me.tipsTooltip.SetToolTip(Me.remoteMountVoltageLabel, "Remote mount transmitter voltage")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.remoteMountVoltageLabel, True)
    '
    'directMountSensorLowPressureLabel
    '
    Me.directMountSensorLowPressureLabel.BackColor = System.Drawing.SystemColors.Control
    Me.directMountSensorLowPressureLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.directMountSensorLowPressureLabel.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.directMountSensorLowPressureLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.directMountSensorLowPressureLabel.Location = New System.Drawing.Point(160, 144)
    Me.directMountSensorLowPressureLabel.Name = "directMountSensorLowPressureLabel"
    Me.directMountSensorLowPressureLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.directMountSensorLowPressureLabel.Size = New System.Drawing.Size(64, 25)
    Me.directMountSensorLowPressureLabel.TabIndex = 22
    Me.directMountSensorLowPressureLabel.Text = "+999.9"
    Me.directMountSensorLowPressureLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.tipsTooltip.SetToolTip(Me.directMountSensorLowPressureLabel, "Pressure level to set for zero calibration")
    Me.directMountSensorLowPressureLabel.UseMnemonic = False
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.directMountSensorLowPressureLabel, True)
    '
    'directMountSensorLowVoltageLabel
    '
    Me.directMountSensorLowVoltageLabel.BackColor = System.Drawing.SystemColors.Control
    Me.directMountSensorLowVoltageLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.directMountSensorLowVoltageLabel.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.directMountSensorLowVoltageLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.directMountSensorLowVoltageLabel.Location = New System.Drawing.Point(160, 176)
    Me.directMountSensorLowVoltageLabel.Name = "directMountSensorLowVoltageLabel"
    Me.directMountSensorLowVoltageLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.directMountSensorLowVoltageLabel.Size = New System.Drawing.Size(64, 25)
    Me.directMountSensorLowVoltageLabel.TabIndex = 20
    Me.directMountSensorLowVoltageLabel.Text = "+3.000"
    Me.directMountSensorLowVoltageLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.tipsTooltip.SetToolTip(Me.directMountSensorLowVoltageLabel, "Voltage measured at zero pressure")
    Me.directMountSensorLowVoltageLabel.UseMnemonic = False
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.directMountSensorLowVoltageLabel, True)
    '
    'directMountHighVoltageLabel
    '
    Me.directMountHighVoltageLabel.BackColor = System.Drawing.SystemColors.Control
    Me.directMountHighVoltageLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.directMountHighVoltageLabel.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.directMountHighVoltageLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.directMountHighVoltageLabel.Location = New System.Drawing.Point(248, 176)
    Me.directMountHighVoltageLabel.Name = "directMountHighVoltageLabel"
    Me.directMountHighVoltageLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.directMountHighVoltageLabel.Size = New System.Drawing.Size(64, 25)
    Me.directMountHighVoltageLabel.TabIndex = 16
    Me.directMountHighVoltageLabel.Text = "+3.000"
    Me.directMountHighVoltageLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.tipsTooltip.SetToolTip(Me.directMountHighVoltageLabel, "Voltage measured at full span pressure")
    Me.directMountHighVoltageLabel.UseMnemonic = False
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.directMountHighVoltageLabel, True)
    '
    'directMountVoltageLabel
    '
    Me.directMountVoltageLabel.BackColor = System.Drawing.SystemColors.Control
    Me.directMountVoltageLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.directMountVoltageLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.directMountVoltageLabel.Font = New System.Drawing.Font("Arial", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.directMountVoltageLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.directMountVoltageLabel.Location = New System.Drawing.Point(12, 56)
    Me.directMountVoltageLabel.Name = "directMountVoltageLabel"
    Me.directMountVoltageLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.directMountVoltageLabel.Size = New System.Drawing.Size(149, 48)
    Me.directMountVoltageLabel.TabIndex = 12
    Me.directMountVoltageLabel.Text = "+99.99"
    Me.directMountVoltageLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
    Me.tipsTooltip.SetToolTip(Me.directMountVoltageLabel, "Direct mount transmitter voltage")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.directMountVoltageLabel, True)
    '
    'acceptCalibrationButton
    '
    Me.acceptCalibrationButton.BackColor = System.Drawing.SystemColors.Control
    Me.acceptCalibrationButton.Cursor = System.Windows.Forms.Cursors.Default
    Me.acceptCalibrationButton.Enabled = False
    Me.acceptCalibrationButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.acceptCalibrationButton.ForeColor = System.Drawing.SystemColors.ControlText
    Me.acceptCalibrationButton.Location = New System.Drawing.Point(271, 48)
    Me.acceptCalibrationButton.Name = "acceptCalibrationButton"
    Me.acceptCalibrationButton.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.acceptCalibrationButton.Size = New System.Drawing.Size(248, 33)
    Me.acceptCalibrationButton.TabIndex = 2
    Me.acceptCalibrationButton.Text = "A&CCEPT CALIBRATION"
    Me.tipsTooltip.SetToolTip(Me.acceptCalibrationButton, "Click to accept and store calibration data.  Note that if you accept the new values, you can no longer restore previous values.")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.acceptCalibrationButton, True)
    '
    'lowPressureCalibrationButton
    '
    Me.lowPressureCalibrationButton.BackColor = System.Drawing.SystemColors.Control
    Me.lowPressureCalibrationButton.Cursor = System.Windows.Forms.Cursors.Default
    Me.lowPressureCalibrationButton.Enabled = False
    Me.lowPressureCalibrationButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lowPressureCalibrationButton.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lowPressureCalibrationButton.Location = New System.Drawing.Point(20, 48)
    Me.lowPressureCalibrationButton.Name = "lowPressureCalibrationButton"
    Me.lowPressureCalibrationButton.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lowPressureCalibrationButton.Size = New System.Drawing.Size(248, 33)
    Me.lowPressureCalibrationButton.TabIndex = 1
    Me.lowPressureCalibrationButton.Text = "MEASURE &ZERO"
    Me.tipsTooltip.SetToolTip(Me.lowPressureCalibrationButton, "Click to calibrate the zero-span pressure level  of all sensors.")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.lowPressureCalibrationButton, True)
    '
    'SettingTabPage
    '
    Me.SettingTabPage.Controls.Add(Me.setupPanelTipLabel)
    Me.SettingTabPage.Controls.Add(Me.settingsTabControl)
    Me.SettingTabPage.Location = New System.Drawing.Point(4, 25)
    Me.SettingTabPage.Name = "SettingTabPage"
    Me.SettingTabPage.Size = New System.Drawing.Size(784, 411)
    Me.SettingTabPage.TabIndex = 0
    Me.SettingTabPage.Text = "SETTINGS"
    Me.tipsTooltip.SetToolTip(Me.SettingTabPage, "Setup")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.SettingTabPage, True)
    '
    'setupPanelTipLabel
    '
    Me.setupPanelTipLabel.BackColor = System.Drawing.SystemColors.Info
    Me.setupPanelTipLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.setupPanelTipLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.setupPanelTipLabel.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.setupPanelTipLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.setupPanelTipLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.setupPanelTipLabel.Location = New System.Drawing.Point(0, 379)
    Me.setupPanelTipLabel.Name = "setupPanelTipLabel"
    Me.setupPanelTipLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.setupPanelTipLabel.Size = New System.Drawing.Size(784, 32)
    Me.setupPanelTipLabel.TabIndex = 125
    Me.setupPanelTipLabel.Text = "Settings include archival and test parameters.  Test settings affecting test results are highlighted in colored boxes to facilitate their identification."
    Me.setupPanelTipLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.setupPanelTipLabel.UseMnemonic = False
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.setupPanelTipLabel, True)
    '
    'settingsTabControl
    '
    Me.settingsTabControl.Controls.Add(Me.operatorTabPage)
    Me.settingsTabControl.Controls.Add(Me.organizationTabPage)
    Me.settingsTabControl.Controls.Add(Me.stationTabPage)
    Me.settingsTabControl.Controls.Add(Me.meterTabPage)
    Me.settingsTabControl.Controls.Add(Me.testSettingTabPage)
    Me.settingsTabControl.Controls.Add(Me.optionsSttingsTabPage)
    Me.settingsTabControl.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.settingsTabControl.Location = New System.Drawing.Point(57, 19)
    Me.settingsTabControl.Name = "settingsTabControl"
    Me.settingsTabControl.Padding = New System.Drawing.Point(15, 3)
    Me.settingsTabControl.SelectedIndex = 0
    Me.settingsTabControl.Size = New System.Drawing.Size(672, 351)
    Me.settingsTabControl.TabIndex = 0
    Me.tipsTooltip.SetToolTip(Me.settingsTabControl, "Test and program settings")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.settingsTabControl, True)
    '
    'operatorTabPage
    '
    Me.operatorTabPage.Controls.Add(Me.operatorSetupGroupBox)
    Me.operatorTabPage.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.operatorTabPage.Location = New System.Drawing.Point(4, 25)
    Me.operatorTabPage.Name = "operatorTabPage"
    Me.operatorTabPage.Size = New System.Drawing.Size(664, 322)
    Me.operatorTabPage.TabIndex = 0
    Me.operatorTabPage.Text = "OPERATOR"
    Me.tipsTooltip.SetToolTip(Me.operatorTabPage, "Operator settings")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.operatorTabPage, True)
    '
    'operatorSetupGroupBox
    '
    Me.operatorSetupGroupBox.BackColor = System.Drawing.SystemColors.Control
    Me.operatorSetupGroupBox.Controls.Add(Me.operatorIdTextBox)
    Me.operatorSetupGroupBox.Controls.Add(Me.operatorIdTextBoxLabel)
    Me.operatorSetupGroupBox.Controls.Add(Me.operatorNameTextBox)
    Me.operatorSetupGroupBox.Controls.Add(Me.operatorNameTextBoxLabel)
    Me.operatorSetupGroupBox.Controls.Add(Me.operatorTipLabel)
    Me.operatorSetupGroupBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.operatorSetupGroupBox.ForeColor = System.Drawing.SystemColors.ControlText
    Me.operatorSetupGroupBox.Location = New System.Drawing.Point(121, 90)
    Me.operatorSetupGroupBox.Name = "operatorSetupGroupBox"
    Me.operatorSetupGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.operatorSetupGroupBox.Size = New System.Drawing.Size(423, 142)
    Me.operatorSetupGroupBox.TabIndex = 145
    Me.operatorSetupGroupBox.TabStop = False
    Me.operatorSetupGroupBox.Text = "OPERATOR"
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.operatorSetupGroupBox, True)
    '
    'operatorIdTextBox
    '
    Me.operatorIdTextBox.AcceptsReturn = True
    Me.operatorIdTextBox.AutoSize = False
    Me.operatorIdTextBox.BackColor = System.Drawing.SystemColors.Window
    Me.operatorIdTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.operatorIdTextBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.operatorIdTextBox.ForeColor = System.Drawing.SystemColors.WindowText
    Me.operatorIdTextBox.Location = New System.Drawing.Point(68, 60)
    Me.operatorIdTextBox.MaxLength = 50
    Me.operatorIdTextBox.Name = "operatorIdTextBox"
    Me.operatorIdTextBox.Size = New System.Drawing.Size(333, 25)
    Me.operatorIdTextBox.TabIndex = 3
    Me.operatorIdTextBox.Text = ""
    Me.tipsTooltip.SetToolTip(Me.operatorIdTextBox, "Enter an id to identify the person who conducted this test")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.operatorIdTextBox, True)
    '
    'operatorIdTextBoxLabel
    '
    Me.operatorIdTextBoxLabel.BackColor = System.Drawing.SystemColors.Control
    Me.operatorIdTextBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.operatorIdTextBoxLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.operatorIdTextBoxLabel.ForeColor = System.Drawing.Color.DimGray
    Me.operatorIdTextBoxLabel.Location = New System.Drawing.Point(16, 64)
    Me.operatorIdTextBoxLabel.Name = "operatorIdTextBoxLabel"
    Me.operatorIdTextBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.operatorIdTextBoxLabel.Size = New System.Drawing.Size(51, 16)
    Me.operatorIdTextBoxLabel.TabIndex = 2
    Me.operatorIdTextBoxLabel.Text = "&ID: "
    Me.operatorIdTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.operatorIdTextBoxLabel, True)
    '
    'operatorNameTextBoxLabel
    '
    Me.operatorNameTextBoxLabel.BackColor = System.Drawing.SystemColors.Control
    Me.operatorNameTextBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.operatorNameTextBoxLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.operatorNameTextBoxLabel.ForeColor = System.Drawing.Color.DimGray
    Me.operatorNameTextBoxLabel.Location = New System.Drawing.Point(16, 32)
    Me.operatorNameTextBoxLabel.Name = "operatorNameTextBoxLabel"
    Me.operatorNameTextBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.operatorNameTextBoxLabel.Size = New System.Drawing.Size(51, 16)
    Me.operatorNameTextBoxLabel.TabIndex = 0
    Me.operatorNameTextBoxLabel.Text = "&NAME: "
    Me.operatorNameTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.operatorNameTextBoxLabel, True)
    '
    'operatorTipLabel
    '
    Me.operatorTipLabel.BackColor = System.Drawing.SystemColors.Info
    Me.operatorTipLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.operatorTipLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.operatorTipLabel.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.operatorTipLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.operatorTipLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.operatorTipLabel.Location = New System.Drawing.Point(3, 100)
    Me.operatorTipLabel.Name = "operatorTipLabel"
    Me.operatorTipLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.operatorTipLabel.Size = New System.Drawing.Size(417, 39)
    Me.operatorTipLabel.TabIndex = 147
    Me.operatorTipLabel.Text = "Operator is the person conducting the test. "
    Me.operatorTipLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.operatorTipLabel.UseMnemonic = False
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.operatorTipLabel, True)
    '
    'organizationTabPage
    '
    Me.organizationTabPage.Controls.Add(Me.organizationSetupGroupBox)
    Me.organizationTabPage.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.organizationTabPage.Location = New System.Drawing.Point(4, 25)
    Me.organizationTabPage.Name = "organizationTabPage"
    Me.organizationTabPage.Size = New System.Drawing.Size(664, 322)
    Me.organizationTabPage.TabIndex = 1
    Me.organizationTabPage.Text = "ORGANIZATION"
    Me.tipsTooltip.SetToolTip(Me.organizationTabPage, "Organization settings")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.organizationTabPage, True)
    '
    'organizationSetupGroupBox
    '
    Me.organizationSetupGroupBox.BackColor = System.Drawing.SystemColors.Control
    Me.organizationSetupGroupBox.Controls.Add(Me.organizationZipTextBox)
    Me.organizationSetupGroupBox.Controls.Add(Me.organizationStateTextBox)
    Me.organizationSetupGroupBox.Controls.Add(Me.organizationCityTextBox)
    Me.organizationSetupGroupBox.Controls.Add(Me.organizationAddressTextBox)
    Me.organizationSetupGroupBox.Controls.Add(Me.organizationNameTextBox)
    Me.organizationSetupGroupBox.Controls.Add(Me.organizationZipTextBoxLabel)
    Me.organizationSetupGroupBox.Controls.Add(Me.organizationStateTextBoxLabel)
    Me.organizationSetupGroupBox.Controls.Add(Me.organizationCityTextBoxLabel)
    Me.organizationSetupGroupBox.Controls.Add(Me.organizationAddressTextBoxLabel)
    Me.organizationSetupGroupBox.Controls.Add(Me.organizationNameTextBoxLabel)
    Me.organizationSetupGroupBox.Controls.Add(Me.organizationTipLabel)
    Me.organizationSetupGroupBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.organizationSetupGroupBox.ForeColor = System.Drawing.SystemColors.ControlText
    Me.organizationSetupGroupBox.Location = New System.Drawing.Point(62, 42)
    Me.organizationSetupGroupBox.Name = "organizationSetupGroupBox"
    Me.organizationSetupGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.organizationSetupGroupBox.Size = New System.Drawing.Size(540, 239)
    Me.organizationSetupGroupBox.TabIndex = 149
    Me.organizationSetupGroupBox.TabStop = False
    Me.organizationSetupGroupBox.Text = "ORGANIZATION"
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.organizationSetupGroupBox, True)
    '
    'organizationZipTextBoxLabel
    '
    Me.organizationZipTextBoxLabel.BackColor = System.Drawing.SystemColors.Control
    Me.organizationZipTextBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.organizationZipTextBoxLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.organizationZipTextBoxLabel.ForeColor = System.Drawing.Color.DimGray
    Me.organizationZipTextBoxLabel.Location = New System.Drawing.Point(16, 160)
    Me.organizationZipTextBoxLabel.Name = "organizationZipTextBoxLabel"
    Me.organizationZipTextBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.organizationZipTextBoxLabel.Size = New System.Drawing.Size(81, 16)
    Me.organizationZipTextBoxLabel.TabIndex = 8
    Me.organizationZipTextBoxLabel.Text = "&ZIP: "
    Me.organizationZipTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.organizationZipTextBoxLabel, True)
    '
    'organizationStateTextBoxLabel
    '
    Me.organizationStateTextBoxLabel.BackColor = System.Drawing.SystemColors.Control
    Me.organizationStateTextBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.organizationStateTextBoxLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.organizationStateTextBoxLabel.ForeColor = System.Drawing.Color.DimGray
  End Sub

End Class

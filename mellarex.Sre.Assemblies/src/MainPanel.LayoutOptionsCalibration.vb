Imports mellarex.Sre.Core.SectionLevelCalculator
Imports System.Windows.Forms
Imports mellarex.Core
Imports mellarex.Core.ApplianceBase
Imports mellarex.Core.EventLogger
Imports mellarex.Metrology

Partial Friend Class MainPanel
    Inherits System.Windows.Forms.Form

#Region " WINDOWS FORM DESIGNER GENERATED CODE "

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()

        Me.optionsTabControl.Padding = New System.Drawing.Point(15, 3)
        Me.optionsTabControl.SelectedIndex = 0
        Me.optionsTabControl.Size = New System.Drawing.Size(608, 280)
        Me.optionsTabControl.TabIndex = 196
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.optionsTabControl, True)
        Me.programOptionsTabPage.Controls.Add(Me.programOptionsGroupBox)
        Me.programOptionsTabPage.Location = New System.Drawing.Point(4, 25)
        Me.programOptionsTabPage.Name = "programOptionsTabPage"
        Me.programOptionsTabPage.Size = New System.Drawing.Size(600, 251)
        Me.programOptionsTabPage.TabIndex = 0
        Me.programOptionsTabPage.Text = "PROGRAM"
        Me.programOptionsTabPage.ToolTipText = "Program Options"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.programOptionsTabPage, True)
        Me.programOptionsGroupBox.BackColor = System.Drawing.SystemColors.Control
        Me.programOptionsGroupBox.Controls.Add(Me.usingDirectMountOnlyCheckBox)
        Me.programOptionsGroupBox.Controls.Add(Me.browseParentFolderButton)
        Me.programOptionsGroupBox.Controls.Add(Me.parentDataFolderLabel)
        Me.programOptionsGroupBox.Controls.Add(Me.parentDataFolderLabelLabel)
        Me.programOptionsGroupBox.Controls.Add(Me.flowUnitsGroupBox)
        Me.programOptionsGroupBox.Controls.Add(Me.programOptionsTipsLabel)
        Me.programOptionsGroupBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.programOptionsGroupBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.programOptionsGroupBox.Location = New System.Drawing.Point(12, 16)
        Me.programOptionsGroupBox.Name = "programOptionsGroupBox"
        Me.programOptionsGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.programOptionsGroupBox.Size = New System.Drawing.Size(576, 216)
        Me.programOptionsGroupBox.TabIndex = 196
        Me.programOptionsGroupBox.TabStop = False
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.programOptionsGroupBox, True)
        Me.usingDirectMountOnlyCheckBox.BackColor = System.Drawing.SystemColors.Control
        Me.usingDirectMountOnlyCheckBox.Checked = True
        Me.usingDirectMountOnlyCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.usingDirectMountOnlyCheckBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.usingDirectMountOnlyCheckBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.usingDirectMountOnlyCheckBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.usingDirectMountOnlyCheckBox.Location = New System.Drawing.Point(16, 32)
        Me.usingDirectMountOnlyCheckBox.Name = "usingDirectMountOnlyCheckBox"
        Me.usingDirectMountOnlyCheckBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.usingDirectMountOnlyCheckBox.Size = New System.Drawing.Size(312, 21)
        Me.usingDirectMountOnlyCheckBox.TabIndex = 0
        Me.usingDirectMountOnlyCheckBox.Text = "Use Direct Mount Only"
        Me.tipsTooltip.SetToolTip(Me.usingDirectMountOnlyCheckBox, "Check to have the program use only the direct mount sensor.")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.usingDirectMountOnlyCheckBox, True)
        Me.browseParentFolderButton.BackColor = System.Drawing.SystemColors.Control
        Me.browseParentFolderButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.browseParentFolderButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.browseParentFolderButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.browseParentFolderButton.Location = New System.Drawing.Point(416, 120)
        Me.browseParentFolderButton.Name = "browseParentFolderButton"
        Me.browseParentFolderButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.browseParentFolderButton.Size = New System.Drawing.Size(144, 24)
        Me.browseParentFolderButton.TabIndex = 2
        Me.browseParentFolderButton.Text = "BRO&WSE..."
        Me.tipsTooltip.SetToolTip(Me.browseParentFolderButton, "Click to select the parent folder under which test data would be saved.")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.browseParentFolderButton, True)
        Me.parentDataFolderLabel.BackColor = System.Drawing.SystemColors.Control
        Me.parentDataFolderLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.parentDataFolderLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.parentDataFolderLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.parentDataFolderLabel.Location = New System.Drawing.Point(16, 144)
        Me.parentDataFolderLabel.Name = "parentDataFolderLabel"
        Me.parentDataFolderLabel.ReadOnly = True
        Me.parentDataFolderLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.parentDataFolderLabel.Size = New System.Drawing.Size(544, 22)
        Me.parentDataFolderLabel.TabIndex = 5
        Me.parentDataFolderLabel.Text = "<data folder>"
        Me.tipsTooltip.SetToolTip(Me.parentDataFolderLabel, "Data files are stored in this folder in folders named after the meter number.  ")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.parentDataFolderLabel, True)
        Me.parentDataFolderLabelLabel.BackColor = System.Drawing.SystemColors.Control
        Me.parentDataFolderLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.parentDataFolderLabelLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.parentDataFolderLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.parentDataFolderLabelLabel.Location = New System.Drawing.Point(16, 128)
        Me.parentDataFolderLabelLabel.Name = "parentDataFolderLabelLabel"
        Me.parentDataFolderLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.parentDataFolderLabelLabel.Size = New System.Drawing.Size(176, 16)
        Me.parentDataFolderLabelLabel.TabIndex = 4
        Me.parentDataFolderLabelLabel.Text = "Data Storage Parent Folder: "
        Me.parentDataFolderLabelLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.parentDataFolderLabelLabel, True)
        Me.flowUnitsGroupBox.Controls.Add(Me.mmcfRadioButton)
        Me.flowUnitsGroupBox.Controls.Add(Me.mcfRadioButton)
        Me.flowUnitsGroupBox.Location = New System.Drawing.Point(416, 24)
        Me.flowUnitsGroupBox.Name = "flowUnitsGroupBox"
        Me.flowUnitsGroupBox.Size = New System.Drawing.Size(144, 88)
        Me.flowUnitsGroupBox.TabIndex = 1
        Me.flowUnitsGroupBox.TabStop = False
        Me.flowUnitsGroupBox.Text = "FLOW UNITS"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.flowUnitsGroupBox, True)
        Me.mmcfRadioButton.Checked = True
        Me.mmcfRadioButton.Location = New System.Drawing.Point(24, 56)
        Me.mmcfRadioButton.Name = "mmcfRadioButton"
        Me.mmcfRadioButton.TabIndex = 1
        Me.mmcfRadioButton.TabStop = True
        Me.mmcfRadioButton.Text = "MMCF/DAY"
        Me.tipsTooltip.SetToolTip(Me.mmcfRadioButton, "Check to have the program display flow and volume units in  millions of cubic feet")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.mmcfRadioButton, True)
        Me.mcfRadioButton.Location = New System.Drawing.Point(24, 24)
        Me.mcfRadioButton.Name = "mcfRadioButton"
        Me.mcfRadioButton.Size = New System.Drawing.Size(84, 24)
        Me.mcfRadioButton.TabIndex = 0
        Me.mcfRadioButton.Text = "MCF/DAY"
        Me.tipsTooltip.SetToolTip(Me.mcfRadioButton, "Check to have the program display flow and volume units in  thousands of cubic fee" &
        "t")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.mcfRadioButton, True)
        Me.programOptionsTipsLabel.BackColor = System.Drawing.SystemColors.Info
        Me.programOptionsTipsLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.programOptionsTipsLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.programOptionsTipsLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.programOptionsTipsLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.programOptionsTipsLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.programOptionsTipsLabel.Location = New System.Drawing.Point(3, 174)
        Me.programOptionsTipsLabel.Name = "programOptionsTipsLabel"
        Me.programOptionsTipsLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.programOptionsTipsLabel.Size = New System.Drawing.Size(570, 39)
        Me.programOptionsTipsLabel.TabIndex = 199
        Me.programOptionsTipsLabel.Text = "Use Flow Units to determine how flow and volumes are expressed."
        Me.programOptionsTipsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.programOptionsTipsLabel.UseMnemonic = False
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.programOptionsTipsLabel, True)
        Me.sreOptionsTabPage.Controls.Add(Me.sreOptionsGroupBox)
        Me.sreOptionsTabPage.Location = New System.Drawing.Point(4, 25)
        Me.sreOptionsTabPage.Name = "sreOptionsTabPage"
        Me.sreOptionsTabPage.Size = New System.Drawing.Size(600, 251)
        Me.sreOptionsTabPage.TabIndex = 1
        Me.sreOptionsTabPage.Text = "SRE OPTIONS"
        Me.sreOptionsTabPage.ToolTipText = "SRE charts and filtering options"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.sreOptionsTabPage, True)
        Me.sreOptionsGroupBox.Controls.Add(Me.openSpectrumPropertiesButton)
        Me.sreOptionsGroupBox.Controls.Add(Me.openSpectrumChartPropertiesButton)
        Me.sreOptionsGroupBox.Controls.Add(Me.openDpSignelChartPropertiesButton)
        Me.sreOptionsGroupBox.Controls.Add(Me.sreOptionsTipsLabel)
        Me.sreOptionsGroupBox.Location = New System.Drawing.Point(44, 29)
        Me.sreOptionsGroupBox.Name = "sreOptionsGroupBox"
        Me.sreOptionsGroupBox.Size = New System.Drawing.Size(512, 192)
        Me.sreOptionsGroupBox.TabIndex = 0
        Me.sreOptionsGroupBox.TabStop = False
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.sreOptionsGroupBox, True)
        Me.openSpectrumPropertiesButton.BackColor = System.Drawing.SystemColors.Control
        Me.openSpectrumPropertiesButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.openSpectrumPropertiesButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.openSpectrumPropertiesButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.openSpectrumPropertiesButton.Location = New System.Drawing.Point(272, 32)
        Me.openSpectrumPropertiesButton.Name = "openSpectrumPropertiesButton"
        Me.openSpectrumPropertiesButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.openSpectrumPropertiesButton.Size = New System.Drawing.Size(200, 24)
        Me.openSpectrumPropertiesButton.TabIndex = 201
        Me.openSpectrumPropertiesButton.Text = "S&pectrum Options..."
        Me.tipsTooltip.SetToolTip(Me.openSpectrumPropertiesButton, "Opens the Spectrum Properties")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.openSpectrumPropertiesButton, True)
        Me.openSpectrumChartPropertiesButton.BackColor = System.Drawing.SystemColors.Control
        Me.openSpectrumChartPropertiesButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.openSpectrumChartPropertiesButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.openSpectrumChartPropertiesButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.openSpectrumChartPropertiesButton.Location = New System.Drawing.Point(16, 72)
        Me.openSpectrumChartPropertiesButton.Name = "openSpectrumChartPropertiesButton"
        Me.openSpectrumChartPropertiesButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.openSpectrumChartPropertiesButton.Size = New System.Drawing.Size(200, 24)
        Me.openSpectrumChartPropertiesButton.TabIndex = 1
        Me.openSpectrumChartPropertiesButton.Text = "&Spectrum Chart Options..."
        Me.tipsTooltip.SetToolTip(Me.openSpectrumChartPropertiesButton, "Opens the Spectrum Chart Properties")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.openSpectrumChartPropertiesButton, True)
        Me.openDpSignelChartPropertiesButton.BackColor = System.Drawing.SystemColors.Control
        Me.openDpSignelChartPropertiesButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.openDpSignelChartPropertiesButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.openDpSignelChartPropertiesButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.openDpSignelChartPropertiesButton.Location = New System.Drawing.Point(16, 32)
        Me.openDpSignelChartPropertiesButton.Name = "openDpSignelChartPropertiesButton"
        Me.openDpSignelChartPropertiesButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.openDpSignelChartPropertiesButton.Size = New System.Drawing.Size(200, 24)
        Me.openDpSignelChartPropertiesButton.TabIndex = 0
        Me.openDpSignelChartPropertiesButton.Text = "&DP Signal Chart Options..."
        Me.tipsTooltip.SetToolTip(Me.openDpSignelChartPropertiesButton, "Opens the DP Signal Chart Properties")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.openDpSignelChartPropertiesButton, True)
        Me.sreOptionsTipsLabel.BackColor = System.Drawing.SystemColors.Info
        Me.sreOptionsTipsLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.sreOptionsTipsLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.sreOptionsTipsLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.sreOptionsTipsLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sreOptionsTipsLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.sreOptionsTipsLabel.Location = New System.Drawing.Point(3, 150)
        Me.sreOptionsTipsLabel.Name = "sreOptionsTipsLabel"
        Me.sreOptionsTipsLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sreOptionsTipsLabel.Size = New System.Drawing.Size(506, 39)
        Me.sreOptionsTipsLabel.TabIndex = 200
        Me.sreOptionsTipsLabel.Text = "Define how charts are displayed and data filtered from disk"
        Me.sreOptionsTipsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.sreOptionsTipsLabel.UseMnemonic = False
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.sreOptionsTipsLabel, True)
        Me.gleOptionsTabPage.Controls.Add(Me.GroupBox1)
        Me.gleOptionsTabPage.Location = New System.Drawing.Point(4, 25)
        Me.gleOptionsTabPage.Name = "gleOptionsTabPage"
        Me.gleOptionsTabPage.Size = New System.Drawing.Size(600, 251)
        Me.gleOptionsTabPage.TabIndex = 2
        Me.gleOptionsTabPage.Text = "GLE OPTIONS"
        Me.gleOptionsTabPage.ToolTipText = "GLE chart options"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.gleOptionsTabPage, True)
        Me.GroupBox1.Controls.Add(Me.openGleChartPropertiesButton)
        Me.GroupBox1.Controls.Add(Me.openDpChartPropertiesButton)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(44, 29)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(512, 192)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.GroupBox1, True)
        Me.openGleChartPropertiesButton.BackColor = System.Drawing.SystemColors.Control
        Me.openGleChartPropertiesButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.openGleChartPropertiesButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.openGleChartPropertiesButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.openGleChartPropertiesButton.Location = New System.Drawing.Point(16, 72)
        Me.openGleChartPropertiesButton.Name = "openGleChartPropertiesButton"
        Me.openGleChartPropertiesButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.openGleChartPropertiesButton.Size = New System.Drawing.Size(200, 24)
        Me.openGleChartPropertiesButton.TabIndex = 1
        Me.openGleChartPropertiesButton.Text = "&GLE Chart Options..."
        Me.tipsTooltip.SetToolTip(Me.openGleChartPropertiesButton, "Opens the GLE Chart Properties")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.openGleChartPropertiesButton, True)
        Me.openDpChartPropertiesButton.BackColor = System.Drawing.SystemColors.Control
        Me.openDpChartPropertiesButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.openDpChartPropertiesButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.openDpChartPropertiesButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.openDpChartPropertiesButton.Location = New System.Drawing.Point(16, 32)
        Me.openDpChartPropertiesButton.Name = "openDpChartPropertiesButton"
        Me.openDpChartPropertiesButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.openDpChartPropertiesButton.Size = New System.Drawing.Size(200, 24)
        Me.openDpChartPropertiesButton.TabIndex = 0
        Me.openDpChartPropertiesButton.Text = "&DP  Chart Options..."
        Me.tipsTooltip.SetToolTip(Me.openDpChartPropertiesButton, "Opens the DP Chart Properties")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.openDpChartPropertiesButton, True)
        Me.Label2.BackColor = System.Drawing.SystemColors.Info
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(3, 150)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(506, 39)
        Me.Label2.TabIndex = 200
        Me.Label2.Text = "Define how charts are displayed"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label2.UseMnemonic = False
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Label2, True)
        Me.calibrationTabPage.Controls.Add(Me.calibrationGroupBox)
        Me.calibrationTabPage.Location = New System.Drawing.Point(4, 25)
        Me.calibrationTabPage.Name = "calibrationTabPage"
        Me.calibrationTabPage.Size = New System.Drawing.Size(784, 411)
        Me.calibrationTabPage.TabIndex = 1
        Me.calibrationTabPage.Text = "CALIBRATION"
        Me.tipsTooltip.SetToolTip(Me.calibrationTabPage, "Calibration")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.calibrationTabPage, True)
        Me.calibrationGroupBox.BackColor = System.Drawing.SystemColors.Control
        Me.calibrationGroupBox.Controls.Add(Me.calibrationControlPanel)
        Me.calibrationGroupBox.Controls.Add(Me.remoteMountCalGroupBox)
        Me.calibrationGroupBox.Controls.Add(Me.directMountCalGroupBox)
        Me.calibrationGroupBox.Controls.Add(Me.calibrationTipLabel)
        Me.calibrationGroupBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.calibrationGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.calibrationGroupBox.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.calibrationGroupBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.calibrationGroupBox.Location = New System.Drawing.Point(0, 0)
        Me.calibrationGroupBox.Name = "calibrationGroupBox"
        Me.calibrationGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.calibrationGroupBox.Size = New System.Drawing.Size(784, 411)
        Me.calibrationGroupBox.TabIndex = 8
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.calibrationGroupBox, True)
        Me.calibrationControlPanel.Controls.Add(Me.calibrateCheckBox)
        Me.calibrationControlPanel.Controls.Add(Me.acceptCalibrationButton)
        Me.calibrationControlPanel.Controls.Add(Me.highPressureCalibrationButton)
        Me.calibrationControlPanel.Controls.Add(Me.lowPressureCalibrationButton)
        Me.calibrationControlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.calibrationControlPanel.Location = New System.Drawing.Point(0, 275)
        Me.calibrationControlPanel.Name = "calibrationControlPanel"
        Me.calibrationControlPanel.Size = New System.Drawing.Size(784, 88)
        Me.calibrationControlPanel.TabIndex = 132
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.calibrationControlPanel, True)
        Me.remoteMountCalGroupBox.BackColor = System.Drawing.SystemColors.Control
        Me.remoteMountCalGroupBox.Controls.Add(Me.remoteMountHighPressureTextBox)
        Me.remoteMountCalGroupBox.Controls.Add(Me.remoteMountLowPointMeasuredLabel)
        Me.remoteMountCalGroupBox.Controls.Add(Me.remoteMountHighPointMeasuredLabel)
        Me.remoteMountCalGroupBox.Controls.Add(Me.remoteMountMeasuredLabel)
        Me.remoteMountCalGroupBox.Controls.Add(Me.remoteMountVoltageLabelLabel)
        Me.remoteMountCalGroupBox.Controls.Add(Me.remoteMountCurrentDPLabelLabel)
        Me.remoteMountCalGroupBox.Controls.Add(Me.remoteMountLowPressureLabel)
        Me.remoteMountCalGroupBox.Controls.Add(Me.remoteMountVoltageLabel)
        Me.remoteMountCalGroupBox.Controls.Add(Me.remoteMountSensorHighVoltageLabel)
        Me.remoteMountCalGroupBox.Controls.Add(Me.remoteMountHighPressureLabelLabel)
        Me.remoteMountCalGroupBox.Controls.Add(Me.remoteMountHighVoltageLabelLabel)
        Me.remoteMountCalGroupBox.Controls.Add(Me.remoteMountSensorLowVoltageLabel)
        Me.remoteMountCalGroupBox.Controls.Add(Me.remoteMountSensorLowPressureLabel)
        Me.remoteMountCalGroupBox.Controls.Add(Me.remoteMountHighPressureLabel)
        Me.remoteMountCalGroupBox.Controls.Add(Me.remoteMountCurrentDPLabel)
        Me.remoteMountCalGroupBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.remoteMountCalGroupBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.remoteMountCalGroupBox.Location = New System.Drawing.Point(405, 16)
        Me.remoteMountCalGroupBox.Name = "remoteMountCalGroupBox"
        Me.remoteMountCalGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.remoteMountCalGroupBox.Size = New System.Drawing.Size(328, 240)
        Me.remoteMountCalGroupBox.TabIndex = 1
        Me.remoteMountCalGroupBox.TabStop = False
        Me.remoteMountCalGroupBox.Text = "REMOTE MOUNT"
        Me.tipsTooltip.SetToolTip(Me.remoteMountCalGroupBox, "Right click to calibrate the remote mount transmitter only.")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.remoteMountCalGroupBox, True)
        Me.remoteMountHighPressureTextBox.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.remoteMountHighPressureTextBox.Location = New System.Drawing.Point(248, 142)
        Me.remoteMountHighPressureTextBox.Name = "remoteMountHighPressureTextBox"
        Me.remoteMountHighPressureTextBox.Size = New System.Drawing.Size(64, 29)
        Me.remoteMountHighPressureTextBox.TabIndex = 1
        Me.remoteMountHighPressureTextBox.Text = "+999."
        Me.remoteMountHighPressureTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tipsTooltip.SetToolTip(Me.remoteMountHighPressureTextBox, "Pressure level to set for full span calibration. ")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.remoteMountHighPressureTextBox, True)
        Me.remoteMountLowPointMeasuredLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.remoteMountLowPointMeasuredLabel.Location = New System.Drawing.Point(176, 208)
        Me.remoteMountLowPointMeasuredLabel.Name = "remoteMountLowPointMeasuredLabel"
        Me.remoteMountLowPointMeasuredLabel.Size = New System.Drawing.Size(32, 23)
        Me.remoteMountLowPointMeasuredLabel.TabIndex = 44
        Me.remoteMountLowPointMeasuredLabel.Text = "N"
        Me.remoteMountLowPointMeasuredLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.tipsTooltip.SetToolTip(Me.remoteMountLowPointMeasuredLabel, "Checked once span voltage is measured")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.remoteMountLowPointMeasuredLabel, True)
        Me.remoteMountHighPointMeasuredLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.remoteMountHighPointMeasuredLabel.Location = New System.Drawing.Point(264, 208)
        Me.remoteMountHighPointMeasuredLabel.Name = "remoteMountHighPointMeasuredLabel"
        Me.remoteMountHighPointMeasuredLabel.Size = New System.Drawing.Size(32, 23)
        Me.remoteMountHighPointMeasuredLabel.TabIndex = 43
        Me.remoteMountHighPointMeasuredLabel.Text = "N"
        Me.remoteMountHighPointMeasuredLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.tipsTooltip.SetToolTip(Me.remoteMountHighPointMeasuredLabel, "Checked once span voltage is measured")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.remoteMountHighPointMeasuredLabel, True)
        Me.remoteMountMeasuredLabel.BackColor = System.Drawing.SystemColors.Control
        Me.remoteMountMeasuredLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.remoteMountMeasuredLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.remoteMountMeasuredLabel.ForeColor = System.Drawing.Color.DimGray
        Me.remoteMountMeasuredLabel.Location = New System.Drawing.Point(11, 211)
        Me.remoteMountMeasuredLabel.Name = "remoteMountMeasuredLabel"
        Me.remoteMountMeasuredLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.remoteMountMeasuredLabel.Size = New System.Drawing.Size(142, 16)
        Me.remoteMountMeasuredLabel.TabIndex = 41
        Me.remoteMountMeasuredLabel.Text = "NEW VALUE: "
        Me.remoteMountMeasuredLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.remoteMountMeasuredLabel, True)
        Me.remoteMountVoltageLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.remoteMountVoltageLabelLabel.Location = New System.Drawing.Point(12, 32)
        Me.remoteMountVoltageLabelLabel.Name = "remoteMountVoltageLabelLabel"
        Me.remoteMountVoltageLabelLabel.Size = New System.Drawing.Size(149, 18)
        Me.remoteMountVoltageLabelLabel.TabIndex = 40
        Me.remoteMountVoltageLabelLabel.Text = "VOLTAGE, V"
        Me.remoteMountVoltageLabelLabel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.remoteMountVoltageLabelLabel, True)
        Me.remoteMountCurrentDPLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.remoteMountCurrentDPLabelLabel.Location = New System.Drawing.Point(167, 32)
        Me.remoteMountCurrentDPLabelLabel.Name = "remoteMountCurrentDPLabelLabel"
        Me.remoteMountCurrentDPLabelLabel.Size = New System.Drawing.Size(149, 18)
        Me.remoteMountCurrentDPLabelLabel.TabIndex = 39
        Me.remoteMountCurrentDPLabelLabel.Text = "DP, InH2O"
        Me.remoteMountCurrentDPLabelLabel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.remoteMountCurrentDPLabelLabel, True)
        Me.remoteMountLowPressureLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.remoteMountLowPressureLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.remoteMountLowPressureLabel.ForeColor = System.Drawing.Color.DimGray
        Me.remoteMountLowPressureLabel.Location = New System.Drawing.Point(148, 112)
        Me.remoteMountLowPressureLabel.Name = "remoteMountLowPressureLabel"
        Me.remoteMountLowPressureLabel.Size = New System.Drawing.Size(88, 23)
        Me.remoteMountLowPressureLabel.TabIndex = 35
        Me.remoteMountLowPressureLabel.Text = "ZERO"
        Me.remoteMountLowPressureLabel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.remoteMountLowPressureLabel, True)
        Me.remoteMountHighPressureLabelLabel.BackColor = System.Drawing.SystemColors.Control
        Me.remoteMountHighPressureLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.remoteMountHighPressureLabelLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.remoteMountHighPressureLabelLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.remoteMountHighPressureLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.remoteMountHighPressureLabelLabel.Location = New System.Drawing.Point(8, 147)
        Me.remoteMountHighPressureLabelLabel.Name = "remoteMountHighPressureLabelLabel"
        Me.remoteMountHighPressureLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.remoteMountHighPressureLabelLabel.Size = New System.Drawing.Size(145, 18)
        Me.remoteMountHighPressureLabelLabel.TabIndex = 0
        Me.remoteMountHighPressureLabelLabel.Text = "PRESSURE  [InH2O]: "
        Me.remoteMountHighPressureLabelLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.remoteMountHighPressureLabelLabel, True)
        Me.remoteMountHighVoltageLabelLabel.BackColor = System.Drawing.SystemColors.Control
        Me.remoteMountHighVoltageLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.remoteMountHighVoltageLabelLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.remoteMountHighVoltageLabelLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.remoteMountHighVoltageLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.remoteMountHighVoltageLabelLabel.Location = New System.Drawing.Point(11, 180)
        Me.remoteMountHighVoltageLabelLabel.Name = "remoteMountHighVoltageLabelLabel"
        Me.remoteMountHighVoltageLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.remoteMountHighVoltageLabelLabel.Size = New System.Drawing.Size(142, 16)
        Me.remoteMountHighVoltageLabelLabel.TabIndex = 30
        Me.remoteMountHighVoltageLabelLabel.Text = "VOLTAGE: "
        Me.remoteMountHighVoltageLabelLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.remoteMountHighVoltageLabelLabel, True)
        Me.remoteMountHighPressureLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.remoteMountHighPressureLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.remoteMountHighPressureLabel.ForeColor = System.Drawing.Color.DimGray
        Me.remoteMountHighPressureLabel.Location = New System.Drawing.Point(236, 112)
        Me.remoteMountHighPressureLabel.Name = "remoteMountHighPressureLabel"
        Me.remoteMountHighPressureLabel.Size = New System.Drawing.Size(88, 23)
        Me.remoteMountHighPressureLabel.TabIndex = 35
        Me.remoteMountHighPressureLabel.Text = "FULL SPAN"
        Me.remoteMountHighPressureLabel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.remoteMountHighPressureLabel, True)
        Me.remoteMountCurrentDPLabel.BackColor = System.Drawing.SystemColors.Control
        Me.remoteMountCurrentDPLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.remoteMountCurrentDPLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.remoteMountCurrentDPLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.remoteMountCurrentDPLabel.Font = New System.Drawing.Font("Arial", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.remoteMountCurrentDPLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.remoteMountCurrentDPLabel.Location = New System.Drawing.Point(167, 56)
        Me.remoteMountCurrentDPLabel.Name = "remoteMountCurrentDPLabel"
        Me.remoteMountCurrentDPLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.remoteMountCurrentDPLabel.Size = New System.Drawing.Size(149, 48)
        Me.remoteMountCurrentDPLabel.TabIndex = 34
        Me.remoteMountCurrentDPLabel.Text = "+999.9"
        Me.remoteMountCurrentDPLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.tipsTooltip.SetToolTip(Me.remoteMountCurrentDPLabel, "Remote mount transmitter DP per current calibration")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.remoteMountCurrentDPLabel, True)
        Me.directMountCalGroupBox.BackColor = System.Drawing.SystemColors.Control
        Me.directMountCalGroupBox.Controls.Add(Me.directMountHighPressureTextBox)
        Me.directMountCalGroupBox.Controls.Add(Me.directMountLowPointMeasuredLabel)
        Me.directMountCalGroupBox.Controls.Add(Me.directMountVoltageLabelLabel)
        Me.directMountCalGroupBox.Controls.Add(Me.directMountLowPressureLabel)
        Me.directMountCalGroupBox.Controls.Add(Me.directMountHighPressureLabel)
        Me.directMountCalGroupBox.Controls.Add(Me.directMountVoltageLabel)
        Me.directMountCalGroupBox.Controls.Add(Me.directMountHighVoltageLabelLabel)
        Me.directMountCalGroupBox.Controls.Add(Me.directMountHighPressureLabelLabel)
        Me.directMountCalGroupBox.Controls.Add(Me.directMountHighVoltageLabel)
        Me.directMountCalGroupBox.Controls.Add(Me.directMountSensorLowPressureLabel)
        Me.directMountCalGroupBox.Controls.Add(Me.directMountSensorLowVoltageLabel)
        Me.directMountCalGroupBox.Controls.Add(Me.directMountCurrentDPLabel)
        Me.directMountCalGroupBox.Controls.Add(Me.directMountCurrentDPLabelLabel)
        Me.directMountCalGroupBox.Controls.Add(Me.directMountSpanCalMeasuredLabel)
        Me.directMountCalGroupBox.Controls.Add(Me.directMountHighPointMeasuredLabel)
        Me.directMountCalGroupBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.directMountCalGroupBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.directMountCalGroupBox.Location = New System.Drawing.Point(53, 16)
        Me.directMountCalGroupBox.Name = "directMountCalGroupBox"
        Me.directMountCalGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.directMountCalGroupBox.Size = New System.Drawing.Size(328, 240)
        Me.directMountCalGroupBox.TabIndex = 0
        Me.directMountCalGroupBox.TabStop = False
        Me.directMountCalGroupBox.Text = "DIRECT MOUNT (SRE)"
        Me.tipsTooltip.SetToolTip(Me.directMountCalGroupBox, "Right click to calibrate the direct mount transmitter only.")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.directMountCalGroupBox, True)
        Me.directMountHighPressureTextBox.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.directMountHighPressureTextBox.Location = New System.Drawing.Point(248, 142)
        Me.directMountHighPressureTextBox.Name = "directMountHighPressureTextBox"
        Me.directMountHighPressureTextBox.Size = New System.Drawing.Size(64, 29)
        Me.directMountHighPressureTextBox.TabIndex = 1
        Me.directMountHighPressureTextBox.Text = "+999."
        Me.directMountHighPressureTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tipsTooltip.SetToolTip(Me.directMountHighPressureTextBox, "Pressure level to set for full span calibration. ")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.directMountHighPressureTextBox, True)
        Me.directMountLowPointMeasuredLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.directMountLowPointMeasuredLabel.Location = New System.Drawing.Point(176, 208)
        Me.directMountLowPointMeasuredLabel.Name = "directMountLowPointMeasuredLabel"
        Me.directMountLowPointMeasuredLabel.Size = New System.Drawing.Size(32, 23)
        Me.directMountLowPointMeasuredLabel.TabIndex = 39
        Me.directMountLowPointMeasuredLabel.Text = "N"
        Me.directMountLowPointMeasuredLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.tipsTooltip.SetToolTip(Me.directMountLowPointMeasuredLabel, "Checked once span voltage is measured")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.directMountLowPointMeasuredLabel, True)
        Me.directMountVoltageLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.directMountVoltageLabelLabel.Location = New System.Drawing.Point(12, 32)
        Me.directMountVoltageLabelLabel.Name = "directMountVoltageLabelLabel"
        Me.directMountVoltageLabelLabel.Size = New System.Drawing.Size(149, 18)
        Me.directMountVoltageLabelLabel.TabIndex = 38
        Me.directMountVoltageLabelLabel.Text = "VOLTAGE, V"
        Me.directMountVoltageLabelLabel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.directMountVoltageLabelLabel, True)
        Me.directMountLowPressureLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.directMountLowPressureLabel.ForeColor = System.Drawing.Color.DimGray
        Me.directMountLowPressureLabel.Location = New System.Drawing.Point(148, 112)
        Me.directMountLowPressureLabel.Name = "directMountLowPressureLabel"
        Me.directMountLowPressureLabel.Size = New System.Drawing.Size(88, 23)
        Me.directMountLowPressureLabel.TabIndex = 37
        Me.directMountLowPressureLabel.Text = "ZERO"
        Me.directMountLowPressureLabel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.directMountLowPressureLabel, True)
        Me.directMountHighPressureLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.directMountHighPressureLabel.ForeColor = System.Drawing.Color.DimGray
        Me.directMountHighPressureLabel.Location = New System.Drawing.Point(236, 112)
        Me.directMountHighPressureLabel.Name = "directMountHighPressureLabel"
        Me.directMountHighPressureLabel.Size = New System.Drawing.Size(88, 23)
        Me.directMountHighPressureLabel.TabIndex = 36
        Me.directMountHighPressureLabel.Text = "FULL SPAN"
        Me.directMountHighPressureLabel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.directMountHighPressureLabel, True)
        Me.directMountHighVoltageLabelLabel.BackColor = System.Drawing.SystemColors.Control
        Me.directMountHighVoltageLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.directMountHighVoltageLabelLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.directMountHighVoltageLabelLabel.ForeColor = System.Drawing.Color.DimGray
    End Sub

#End Region

End Class

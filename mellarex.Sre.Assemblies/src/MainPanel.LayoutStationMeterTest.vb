#Region " IMPORTS "

Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.ControlChars

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data.OleDb

Imports Skybound.VisualStyles

Imports mellarex.Support
Imports mellarex.Sre
Imports mellarex.Core.WindowsForms
Imports mellarex.Calculators
Imports mellarex.Controls
Imports mellarex.Drivers
Imports mellarex.Drivers.OpenLayers.OLE
Imports mellarex.Sre.Support
Imports mellarex.Parsers.OLE.DB

#End Region ' IMPORTS

Partial Friend Class MainPanel
  Inherits System.Windows.Forms.Form

  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
    Me.organizationStateTextBoxLabel.Location = New System.Drawing.Point(16, 128)
    Me.organizationStateTextBoxLabel.Name = "organizationStateTextBoxLabel"
    Me.organizationStateTextBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.organizationStateTextBoxLabel.Size = New System.Drawing.Size(81, 16)
    Me.organizationStateTextBoxLabel.TabIndex = 6
    Me.organizationStateTextBoxLabel.Text = "STAT&E: "
    Me.organizationStateTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.organizationStateTextBoxLabel, True)
    Me.organizationCityTextBoxLabel.BackColor = System.Drawing.SystemColors.Control
    Me.organizationCityTextBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.organizationCityTextBoxLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.organizationCityTextBoxLabel.ForeColor = System.Drawing.Color.DimGray
    Me.organizationCityTextBoxLabel.Location = New System.Drawing.Point(16, 96)
    Me.organizationCityTextBoxLabel.Name = "organizationCityTextBoxLabel"
    Me.organizationCityTextBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.organizationCityTextBoxLabel.Size = New System.Drawing.Size(81, 16)
    Me.organizationCityTextBoxLabel.TabIndex = 4
    Me.organizationCityTextBoxLabel.Text = "C&ITY: "
    Me.organizationCityTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.organizationCityTextBoxLabel, True)
    Me.organizationAddressTextBoxLabel.BackColor = System.Drawing.SystemColors.Control
    Me.organizationAddressTextBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.organizationAddressTextBoxLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.organizationAddressTextBoxLabel.ForeColor = System.Drawing.Color.DimGray
    Me.organizationAddressTextBoxLabel.Location = New System.Drawing.Point(16, 64)
    Me.organizationAddressTextBoxLabel.Name = "organizationAddressTextBoxLabel"
    Me.organizationAddressTextBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.organizationAddressTextBoxLabel.Size = New System.Drawing.Size(81, 18)
    Me.organizationAddressTextBoxLabel.TabIndex = 2
    Me.organizationAddressTextBoxLabel.Text = "&ADDRESS: "
    Me.organizationAddressTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.organizationAddressTextBoxLabel, True)
    Me.organizationNameTextBoxLabel.BackColor = System.Drawing.SystemColors.Control
    Me.organizationNameTextBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.organizationNameTextBoxLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.organizationNameTextBoxLabel.ForeColor = System.Drawing.Color.DimGray
    Me.organizationNameTextBoxLabel.Location = New System.Drawing.Point(16, 32)
    Me.organizationNameTextBoxLabel.Name = "organizationNameTextBoxLabel"
    Me.organizationNameTextBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.organizationNameTextBoxLabel.Size = New System.Drawing.Size(81, 16)
    Me.organizationNameTextBoxLabel.TabIndex = 0
    Me.organizationNameTextBoxLabel.Text = "&NAME: "
    Me.organizationNameTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.organizationNameTextBoxLabel, True)
    Me.organizationTipLabel.BackColor = System.Drawing.SystemColors.Info
    Me.organizationTipLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.organizationTipLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.organizationTipLabel.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.organizationTipLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.organizationTipLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.organizationTipLabel.Location = New System.Drawing.Point(3, 197)
    Me.organizationTipLabel.Name = "organizationTipLabel"
    Me.organizationTipLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.organizationTipLabel.Size = New System.Drawing.Size(534, 39)
    Me.organizationTipLabel.TabIndex = 155
    Me.organizationTipLabel.Text = "Organization is the company or district conducting or requesting the test results" & ".  "
    Me.organizationTipLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.organizationTipLabel.UseMnemonic = False
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.organizationTipLabel, True)
    '
    'stationTabPage
    '
    Me.stationTabPage.Controls.Add(Me.stationSetupGroupBox)
    Me.stationTabPage.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.stationTabPage.Location = New System.Drawing.Point(4, 25)
    Me.stationTabPage.Name = "stationTabPage"
    Me.stationTabPage.Size = New System.Drawing.Size(664, 322)
    Me.stationTabPage.TabIndex = 2
    Me.stationTabPage.Text = "STATION"
    Me.tipsTooltip.SetToolTip(Me.stationTabPage, "Station settings")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.stationTabPage, True)
    '
    'stationSetupGroupBox
    '
    Me.stationSetupGroupBox.BackColor = System.Drawing.SystemColors.Control
    Me.stationSetupGroupBox.Controls.Add(Me.Label1)
    Me.stationSetupGroupBox.Controls.Add(Me.stationGasPriceTextBox)
    Me.stationSetupGroupBox.Controls.Add(Me.stationGasPriceTextBoxLabel)
    Me.stationSetupGroupBox.Controls.Add(Me.stationLocationTwoTextBox)
    Me.stationSetupGroupBox.Controls.Add(Me.stationLocationTwoTextBoxLabel)
    Me.stationSetupGroupBox.Controls.Add(Me.stationLocationOneTextBox)
    Me.stationSetupGroupBox.Controls.Add(Me.stationNameTextBox)
    Me.stationSetupGroupBox.Controls.Add(Me.stationNumberTextBox)
    Me.stationSetupGroupBox.Controls.Add(Me.stationLocationOneTextBoxLabel)
    Me.stationSetupGroupBox.Controls.Add(Me.stationNameTextBoxLabel)
    Me.stationSetupGroupBox.Controls.Add(Me.stationTipLabel)
    Me.stationSetupGroupBox.Controls.Add(Me.stationNumberTextBoxLabel)
    Me.stationSetupGroupBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.stationSetupGroupBox.ForeColor = System.Drawing.SystemColors.ControlText
    Me.stationSetupGroupBox.Location = New System.Drawing.Point(63, 45)
    Me.stationSetupGroupBox.Name = "stationSetupGroupBox"
    Me.stationSetupGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.stationSetupGroupBox.Size = New System.Drawing.Size(539, 232)
    Me.stationSetupGroupBox.TabIndex = 161
    Me.stationSetupGroupBox.TabStop = False
    Me.stationSetupGroupBox.Text = "STATION"
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.stationSetupGroupBox, True)
    '
    'Label1
    '
    Me.Label1.BackColor = System.Drawing.SystemColors.Control
    Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.ForeColor = System.Drawing.Color.DimGray
    Me.Label1.Location = New System.Drawing.Point(204, 160)
    Me.Label1.Name = "Label1"
    Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label1.Size = New System.Drawing.Size(156, 16)
    Me.Label1.TabIndex = 171
    Me.Label1.Text = "$ / MMBTU ($ / MCF)"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Label1, True)
    '
    'StationGasPriceTextBox
    '
    Me.stationGasPriceTextBox.AcceptsReturn = True
    Me.stationGasPriceTextBox.AutoSize = False
    Me.stationGasPriceTextBox.BackColor = System.Drawing.SystemColors.Window
    Me.stationGasPriceTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.stationGasPriceTextBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.stationGasPriceTextBox.ForeColor = System.Drawing.SystemColors.WindowText
    Me.stationGasPriceTextBox.Location = New System.Drawing.Point(130, 156)
    Me.stationGasPriceTextBox.MaxLength = 0
    Me.stationGasPriceTextBox.Name = "stationGasPriceTextBox"
    Me.stationGasPriceTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.stationGasPriceTextBox.Size = New System.Drawing.Size(72, 24)
    Me.stationGasPriceTextBox.TabIndex = 9
    Me.stationGasPriceTextBox.Text = "Text1"
    Me.tipsTooltip.SetToolTip(Me.stationGasPriceTextBox, "The price of gas is used in estimate the cost of measurement errors")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.stationGasPriceTextBox, True)
    '
    'StationGasPriceTextBoxLabel
    '
    Me.stationGasPriceTextBoxLabel.BackColor = System.Drawing.SystemColors.Control
    Me.stationGasPriceTextBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.stationGasPriceTextBoxLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.stationGasPriceTextBoxLabel.ForeColor = System.Drawing.Color.DimGray
    Me.stationGasPriceTextBoxLabel.Location = New System.Drawing.Point(16, 160)
    Me.stationGasPriceTextBoxLabel.Name = "stationGasPriceTextBoxLabel"
    Me.stationGasPriceTextBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.stationGasPriceTextBoxLabel.Size = New System.Drawing.Size(112, 16)
    Me.stationGasPriceTextBoxLabel.TabIndex = 8
    Me.stationGasPriceTextBoxLabel.Text = "&PRICE OF GAS: "
    Me.stationGasPriceTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.stationGasPriceTextBoxLabel, True)
    '
    'StationLocationTwoTextBox
    '
    Me.stationLocationTwoTextBox.AcceptsReturn = True
    Me.stationLocationTwoTextBox.AutoSize = False
    Me.stationLocationTwoTextBox.BackColor = System.Drawing.SystemColors.Window
    Me.stationLocationTwoTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.stationLocationTwoTextBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.stationLocationTwoTextBox.ForeColor = System.Drawing.SystemColors.WindowText
    Me.stationLocationTwoTextBox.Location = New System.Drawing.Point(130, 92)
    Me.stationLocationTwoTextBox.MaxLength = 50
    Me.stationLocationTwoTextBox.Name = "stationLocationTwoTextBox"
    Me.stationLocationTwoTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.stationLocationTwoTextBox.Size = New System.Drawing.Size(341, 24)
    Me.stationLocationTwoTextBox.TabIndex = 5
    Me.stationLocationTwoTextBox.Text = "Text1"
    Me.tipsTooltip.SetToolTip(Me.stationLocationTwoTextBox, "Enter additional location information such as coordinates")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.stationLocationTwoTextBox, True)
    '
    'StationLocationTwoTextBoxLabel
    '
    Me.stationLocationTwoTextBoxLabel.BackColor = System.Drawing.SystemColors.Control
    Me.stationLocationTwoTextBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.stationLocationTwoTextBoxLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.stationLocationTwoTextBoxLabel.ForeColor = System.Drawing.Color.DimGray
    Me.stationLocationTwoTextBoxLabel.Location = New System.Drawing.Point(16, 95)
    Me.stationLocationTwoTextBoxLabel.Name = "stationLocationTwoTextBoxLabel"
    Me.stationLocationTwoTextBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.stationLocationTwoTextBoxLabel.Size = New System.Drawing.Size(112, 18)
    Me.stationLocationTwoTextBoxLabel.TabIndex = 4
    Me.stationLocationTwoTextBoxLabel.Text = "L&OCATION 2: "
    Me.stationLocationTwoTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.stationLocationTwoTextBoxLabel, True)
    '
    'StationLocationOneTextBoxLabel
    '
    Me.stationLocationOneTextBoxLabel.BackColor = System.Drawing.SystemColors.Control
    Me.stationLocationOneTextBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.stationLocationOneTextBoxLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.stationLocationOneTextBoxLabel.ForeColor = System.Drawing.Color.DimGray
    Me.stationLocationOneTextBoxLabel.Location = New System.Drawing.Point(16, 63)
    Me.stationLocationOneTextBoxLabel.Name = "stationLocationOneTextBoxLabel"
    Me.stationLocationOneTextBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.stationLocationOneTextBoxLabel.Size = New System.Drawing.Size(112, 18)
    Me.stationLocationOneTextBoxLabel.TabIndex = 2
    Me.stationLocationOneTextBoxLabel.Text = "&LOCATION 1: "
    Me.stationLocationOneTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.stationLocationOneTextBoxLabel, True)
    '
    'StationNameTextBoxLabel
    '
    Me.stationNameTextBoxLabel.BackColor = System.Drawing.SystemColors.Control
    Me.stationNameTextBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.stationNameTextBoxLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.stationNameTextBoxLabel.ForeColor = System.Drawing.Color.DimGray
    Me.stationNameTextBoxLabel.Location = New System.Drawing.Point(16, 32)
    Me.stationNameTextBoxLabel.Name = "stationNameTextBoxLabel"
    Me.stationNameTextBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.stationNameTextBoxLabel.Size = New System.Drawing.Size(112, 17)
    Me.stationNameTextBoxLabel.TabIndex = 0
    Me.stationNameTextBoxLabel.Text = "&NAME: "
    Me.stationNameTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.stationNameTextBoxLabel, True)
    '
    'StationTipLabel
    '
    Me.stationTipLabel.BackColor = System.Drawing.SystemColors.Info
    Me.stationTipLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.stationTipLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.stationTipLabel.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.stationTipLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.stationTipLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.stationTipLabel.Location = New System.Drawing.Point(3, 190)
    Me.stationTipLabel.Name = "stationTipLabel"
    Me.stationTipLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.stationTipLabel.Size = New System.Drawing.Size(533, 39)
    Me.stationTipLabel.TabIndex = 166
    Me.stationTipLabel.Text = "Station identifies the location of the meter and the current price of gas.  One th" & _
    "ousand cubic feet or 1MCF equals the heating value of 1,000,000 Btu (1 MMBTU)."
    Me.stationTipLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.stationTipLabel.UseMnemonic = False
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.stationTipLabel, True)
    '
    'StationNumberTextBoxLabel
    '
    Me.stationNumberTextBoxLabel.BackColor = System.Drawing.SystemColors.Control
    Me.stationNumberTextBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.stationNumberTextBoxLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.stationNumberTextBoxLabel.ForeColor = System.Drawing.Color.DimGray
    Me.stationNumberTextBoxLabel.Location = New System.Drawing.Point(16, 127)
    Me.stationNumberTextBoxLabel.Name = "stationNumberTextBoxLabel"
    Me.stationNumberTextBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.stationNumberTextBoxLabel.Size = New System.Drawing.Size(112, 18)
    Me.stationNumberTextBoxLabel.TabIndex = 6
    Me.stationNumberTextBoxLabel.Text = "N&UMBER: "
    Me.stationNumberTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.stationNumberTextBoxLabel, True)
    '
    'MeterTabPage
    '
    Me.meterTabPage.Controls.Add(Me.meterSetupGroupBox)
    Me.meterTabPage.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.meterTabPage.Location = New System.Drawing.Point(4, 25)
    Me.meterTabPage.Name = "meterTabPage"
    Me.meterTabPage.Size = New System.Drawing.Size(664, 322)
    Me.meterTabPage.TabIndex = 3
    Me.meterTabPage.Text = "METER"
    Me.tipsTooltip.SetToolTip(Me.meterTabPage, "Meter settings")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.meterTabPage, True)
    '
    'meterSetupGroupBox
    '
    Me.meterSetupGroupBox.BackColor = System.Drawing.SystemColors.Control
    Me.meterSetupGroupBox.Controls.Add(Me.meterNumberTextBox)
    Me.meterSetupGroupBox.Controls.Add(Me.meterNumberTextBoxLabel)
    Me.meterSetupGroupBox.Controls.Add(Me.meterPulsationTextBox)
    Me.meterSetupGroupBox.Controls.Add(Me.meterSizeTextBox)
    Me.meterSetupGroupBox.Controls.Add(Me.meterPulsationTextBoxLabel)
    Me.meterSetupGroupBox.Controls.Add(Me.meterSizeTextBoxLabel)
    Me.meterSetupGroupBox.Controls.Add(Me.meterTipLabel)
    Me.meterSetupGroupBox.Controls.Add(Me.orificeCoefficientCalculateLabel)
    Me.meterSetupGroupBox.Controls.Add(Me.meterFlowRateTextBox)
    Me.meterSetupGroupBox.Controls.Add(Me.meterFlowingPressureTextBox)
    Me.meterSetupGroupBox.Controls.Add(Me.meterDPTextBox)
    Me.meterSetupGroupBox.Controls.Add(Me.meterOrificeCoefficientTextBox)
    Me.meterSetupGroupBox.Controls.Add(Me.meterFlowingPressureTextBoxLabel)
    Me.meterSetupGroupBox.Controls.Add(Me.meterFlowRateTextBoxLabel)
    Me.meterSetupGroupBox.Controls.Add(Me.meterDPTextBoxLabel)
    Me.meterSetupGroupBox.Controls.Add(Me.meterOrificeCoefficientTextBoxLabel)
    Me.meterSetupGroupBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.meterSetupGroupBox.ForeColor = System.Drawing.SystemColors.ControlText
    Me.meterSetupGroupBox.Location = New System.Drawing.Point(16, 7)
    Me.meterSetupGroupBox.Name = "meterSetupGroupBox"
    Me.meterSetupGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.meterSetupGroupBox.Size = New System.Drawing.Size(633, 308)
    Me.meterSetupGroupBox.TabIndex = 169
    Me.meterSetupGroupBox.TabStop = False
    Me.meterSetupGroupBox.Text = "METER"
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.meterSetupGroupBox, True)
    '
    'MeterNumberTextBox
    '
    Me.meterNumberTextBox.AcceptsReturn = True
    Me.meterNumberTextBox.AutoSize = False
    Me.meterNumberTextBox.BackColor = System.Drawing.SystemColors.Window
    Me.meterNumberTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.meterNumberTextBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.meterNumberTextBox.ForeColor = System.Drawing.SystemColors.WindowText
    Me.meterNumberTextBox.Location = New System.Drawing.Point(304, 24)
    Me.meterNumberTextBox.MaxLength = 50
    Me.meterNumberTextBox.Name = "meterNumberTextBox"
    Me.meterNumberTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.meterNumberTextBox.Size = New System.Drawing.Size(120, 24)
    Me.meterNumberTextBox.TabIndex = 1
    Me.meterNumberTextBox.Text = ""
    Me.tipsTooltip.SetToolTip(Me.meterNumberTextBox, "Meter number (alphanumeric)")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.meterNumberTextBox, True)
    '
    'MeterNumberTextBoxLabel
    '
    Me.meterNumberTextBoxLabel.BackColor = System.Drawing.SystemColors.Control
    Me.meterNumberTextBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.meterNumberTextBoxLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.meterNumberTextBoxLabel.ForeColor = System.Drawing.Color.DimGray
    Me.meterNumberTextBoxLabel.Location = New System.Drawing.Point(174, 27)
    Me.meterNumberTextBoxLabel.Name = "meterNumberTextBoxLabel"
    Me.meterNumberTextBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.meterNumberTextBoxLabel.Size = New System.Drawing.Size(124, 18)
    Me.meterNumberTextBoxLabel.TabIndex = 0
    Me.meterNumberTextBoxLabel.Text = "METER N&UMBER: "
    Me.meterNumberTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.meterNumberTextBoxLabel, True)
    '
    'MeterPulsationTextBoxLabel
    '
    Me.meterPulsationTextBoxLabel.BackColor = System.Drawing.SystemColors.Control
    Me.meterPulsationTextBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.meterPulsationTextBoxLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.meterPulsationTextBoxLabel.ForeColor = System.Drawing.Color.DimGray
    Me.meterPulsationTextBoxLabel.Location = New System.Drawing.Point(7, 184)
    Me.meterPulsationTextBoxLabel.Name = "meterPulsationTextBoxLabel"
    Me.meterPulsationTextBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.meterPulsationTextBoxLabel.Size = New System.Drawing.Size(291, 16)
    Me.meterPulsationTextBoxLabel.TabIndex = 12
    Me.meterPulsationTextBoxLabel.Text = "DESCRIPTION OF P&ULSATION SOURCE: "
    Me.meterPulsationTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.meterPulsationTextBoxLabel, True)
    '
    'MeterSizeTextBoxLabel
    '
    Me.meterSizeTextBoxLabel.BackColor = System.Drawing.SystemColors.Control
    Me.meterSizeTextBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.meterSizeTextBoxLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.meterSizeTextBoxLabel.ForeColor = System.Drawing.Color.DimGray
    Me.meterSizeTextBoxLabel.Location = New System.Drawing.Point(46, 130)
    Me.meterSizeTextBoxLabel.Name = "meterSizeTextBoxLabel"
    Me.meterSizeTextBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.meterSizeTextBoxLabel.Size = New System.Drawing.Size(252, 16)
    Me.meterSizeTextBoxLabel.TabIndex = 8
    Me.meterSizeTextBoxLabel.Text = "&METER TUBE DIAMETER [INCH]: "
    Me.meterSizeTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.meterSizeTextBoxLabel, True)
    '
    'MeterTipLabel
    '
    Me.meterTipLabel.BackColor = System.Drawing.SystemColors.Info
    Me.meterTipLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.meterTipLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.meterTipLabel.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.meterTipLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.meterTipLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.meterTipLabel.Location = New System.Drawing.Point(3, 266)
    Me.meterTipLabel.Name = "meterTipLabel"
    Me.meterTipLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.meterTipLabel.Size = New System.Drawing.Size(627, 39)
    Me.meterTipLabel.TabIndex = 183
    Me.meterTipLabel.Text = "Describes the meter being tested in this station.  It is important to obtain as ac" & _
    "curate as possible orifice coefficient either from orifice specifications or base" & _
    "d on the flow data for this meter. "
    Me.meterTipLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.meterTipLabel.UseMnemonic = False
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.meterTipLabel, True)
    '
    'OrificeCoefficientCalculateLabel
    '
    Me.orificeCoefficientCalculateLabel.BackColor = System.Drawing.SystemColors.Info
    Me.orificeCoefficientCalculateLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.orificeCoefficientCalculateLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.orificeCoefficientCalculateLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.orificeCoefficientCalculateLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.orificeCoefficientCalculateLabel.Location = New System.Drawing.Point(430, 56)
    Me.orificeCoefficientCalculateLabel.Name = "orificeCoefficientCalculateLabel"
    Me.orificeCoefficientCalculateLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.orificeCoefficientCalculateLabel.Size = New System.Drawing.Size(192, 104)
    Me.orificeCoefficientCalculateLabel.TabIndex = 180
    Me.orificeCoefficientCalculateLabel.Text = "Enter the orifice coefficient or fill in the flow and pressure data to the left al" & _
    "lowing the program to estimate the coefficient."
    Me.orificeCoefficientCalculateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.orificeCoefficientCalculateLabel.UseMnemonic = False
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.orificeCoefficientCalculateLabel, True)
    '
    'MeterFlowingPressureTextBoxLabel
    '
    Me.meterFlowingPressureTextBoxLabel.BackColor = System.Drawing.SystemColors.Control
    Me.meterFlowingPressureTextBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.meterFlowingPressureTextBoxLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.meterFlowingPressureTextBoxLabel.ForeColor = System.Drawing.Color.DimGray
    Me.meterFlowingPressureTextBoxLabel.Location = New System.Drawing.Point(16, 80)
    Me.meterFlowingPressureTextBoxLabel.Name = "meterFlowingPressureTextBoxLabel"
    Me.meterFlowingPressureTextBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.meterFlowingPressureTextBoxLabel.Size = New System.Drawing.Size(282, 17)
    Me.meterFlowingPressureTextBoxLabel.TabIndex = 4
    Me.meterFlowingPressureTextBoxLabel.Text = "AVERAGE FLOWING &PRESSURE [PSIG]: "
    Me.meterFlowingPressureTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.meterFlowingPressureTextBoxLabel, True)
    '
    'MeterFlowRateTextBoxLabel
    '
    Me.meterFlowRateTextBoxLabel.BackColor = System.Drawing.SystemColors.Control
    Me.meterFlowRateTextBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.meterFlowRateTextBoxLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.meterFlowRateTextBoxLabel.ForeColor = System.Drawing.Color.DimGray
    Me.meterFlowRateTextBoxLabel.Location = New System.Drawing.Point(16, 54)
    Me.meterFlowRateTextBoxLabel.Name = "meterFlowRateTextBoxLabel"
    Me.meterFlowRateTextBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.meterFlowRateTextBoxLabel.Size = New System.Drawing.Size(282, 17)
    Me.meterFlowRateTextBoxLabel.TabIndex = 2
    Me.meterFlowRateTextBoxLabel.Text = "ESTIMATED AVERAGE &FLOW [MMCF/DAY]: "
    Me.meterFlowRateTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.meterFlowRateTextBoxLabel, True)
    '
    'MeterDPTextBoxLabel
    '
    Me.meterDPTextBoxLabel.BackColor = System.Drawing.SystemColors.Control
    Me.meterDPTextBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.meterDPTextBoxLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.meterDPTextBoxLabel.ForeColor = System.Drawing.Color.DimGray
    Me.meterDPTextBoxLabel.Location = New System.Drawing.Point(16, 104)
    Me.meterDPTextBoxLabel.Name = "meterDPTextBoxLabel"
    Me.meterDPTextBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.meterDPTextBoxLabel.Size = New System.Drawing.Size(282, 17)
    Me.meterDPTextBoxLabel.TabIndex = 6
    Me.meterDPTextBoxLabel.Text = "&DIFFERENTIAL  PRESSURE [IN H2O]: "
    Me.meterDPTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.meterDPTextBoxLabel, True)
    '
    'MeterOrificeCoefficientTextBoxLabel
    '
    Me.meterOrificeCoefficientTextBoxLabel.BackColor = System.Drawing.SystemColors.Control
    Me.meterOrificeCoefficientTextBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.meterOrificeCoefficientTextBoxLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.meterOrificeCoefficientTextBoxLabel.ForeColor = System.Drawing.Color.DimGray
    Me.meterOrificeCoefficientTextBoxLabel.Location = New System.Drawing.Point(16, 156)
    Me.meterOrificeCoefficientTextBoxLabel.Name = "meterOrificeCoefficientTextBoxLabel"
    Me.meterOrificeCoefficientTextBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.meterOrificeCoefficientTextBoxLabel.Size = New System.Drawing.Size(282, 16)
    Me.meterOrificeCoefficientTextBoxLabel.TabIndex = 10
    Me.meterOrificeCoefficientTextBoxLabel.Text = "&HOURLY ORIFICE COEFFICIENT: "
    Me.meterOrificeCoefficientTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.meterOrificeCoefficientTextBoxLabel, True)
    '
    'TestSettingTabPage
    '
    Me.testSettingTabPage.Controls.Add(Me.testSetupGroupBox)
    Me.testSettingTabPage.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.testSettingTabPage.Location = New System.Drawing.Point(4, 25)
    Me.testSettingTabPage.Name = "testSettingTabPage"
    Me.testSettingTabPage.Size = New System.Drawing.Size(664, 322)
    Me.testSettingTabPage.TabIndex = 5
    Me.testSettingTabPage.Text = "TEST"
    Me.tipsTooltip.SetToolTip(Me.testSettingTabPage, "Test settings")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.testSettingTabPage, True)
    '
    'testSetupGroupBox
    '
    Me.testSetupGroupBox.BackColor = System.Drawing.SystemColors.Control
    Me.testSetupGroupBox.Controls.Add(Me.restoreDefaultDescriptionButton)
    Me.testSetupGroupBox.Controls.Add(Me.testDetailsTextBox)
    Me.testSetupGroupBox.Controls.Add(Me.testTitleTextBox)
    Me.testSetupGroupBox.Controls.Add(Me.testDetailsTextBoxLabel)
    Me.testSetupGroupBox.Controls.Add(Me.testTitleTextBoxLabel)
    Me.testSetupGroupBox.Controls.Add(Me.testSessionDurationTextBox)
    Me.testSetupGroupBox.Controls.Add(Me.testSessionDurationTextBoxLabel)
    Me.testSetupGroupBox.Controls.Add(Me.testTipLabel)
    Me.testSetupGroupBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.testSetupGroupBox.ForeColor = System.Drawing.SystemColors.ControlText
    Me.testSetupGroupBox.Location = New System.Drawing.Point(8, 8)
    Me.testSetupGroupBox.Name = "testSetupGroupBox"
    Me.testSetupGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.testSetupGroupBox.Size = New System.Drawing.Size(648, 312)
    Me.testSetupGroupBox.TabIndex = 0
    Me.testSetupGroupBox.TabStop = False
    Me.testSetupGroupBox.Text = "TEST"
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.testSetupGroupBox, True)
    '
    'restoreDefaultDescriptionButton
    '
    Me.restoreDefaultDescriptionButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.restoreDefaultDescriptionButton.Location = New System.Drawing.Point(384, 55)
    Me.restoreDefaultDescriptionButton.Name = "restoreDefaultDescriptionButton"
    Me.restoreDefaultDescriptionButton.Size = New System.Drawing.Size(248, 23)
    Me.restoreDefaultDescriptionButton.TabIndex = 9
    Me.restoreDefaultDescriptionButton.Text = "&RESTORE DEFAULT DESCRIPTION"
    Me.tipsTooltip.SetToolTip(Me.restoreDefaultDescriptionButton, "Click to restore the default short description for this test.")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.restoreDefaultDescriptionButton, True)
    '
    'TestDetailsTextBox
    '
    Me.testDetailsTextBox.AcceptsReturn = True
    Me.testDetailsTextBox.AutoSize = False
    Me.testDetailsTextBox.BackColor = System.Drawing.SystemColors.Window
    Me.testDetailsTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.testDetailsTextBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.testDetailsTextBox.ForeColor = System.Drawing.SystemColors.WindowText
    Me.testDetailsTextBox.Location = New System.Drawing.Point(176, 108)
    Me.testDetailsTextBox.MaxLength = 256
    Me.testDetailsTextBox.Multiline = True
    Me.testDetailsTextBox.Name = "testDetailsTextBox"
    Me.testDetailsTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.testDetailsTextBox.Size = New System.Drawing.Size(456, 120)
    Me.testDetailsTextBox.TabIndex = 8
    Me.testDetailsTextBox.Text = "<Test Details>"
    Me.tipsTooltip.SetToolTip(Me.testDetailsTextBox, "Describe special test conditions such as pulsation sources and sensor location and" & _
    " mounting.")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.testDetailsTextBox, True)
    '
    'TestTitleTextBox
    '
    Me.testTitleTextBox.AcceptsReturn = True
    Me.testTitleTextBox.AutoSize = False
    Me.testTitleTextBox.BackColor = System.Drawing.SystemColors.Window
    Me.testTitleTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.testTitleTextBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.testTitleTextBox.ForeColor = System.Drawing.SystemColors.WindowText
    Me.testTitleTextBox.Location = New System.Drawing.Point(176, 80)
    Me.testTitleTextBox.MaxLength = 64
    Me.testTitleTextBox.Name = "testTitleTextBox"
    Me.testTitleTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.testTitleTextBox.Size = New System.Drawing.Size(456, 24)
    Me.testTitleTextBox.TabIndex = 6
    Me.testTitleTextBox.Text = "<Test Title>"
    Me.tipsTooltip.SetToolTip(Me.testTitleTextBox, "Enter a Int16 title for the test.  ")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.testTitleTextBox, True)
    '
    'TestDetailsTextBoxLabel
    '
    Me.testDetailsTextBoxLabel.BackColor = System.Drawing.Color.Transparent
    Me.testDetailsTextBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.testDetailsTextBoxLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.testDetailsTextBoxLabel.ForeColor = System.Drawing.Color.DimGray
    Me.testDetailsTextBoxLabel.Location = New System.Drawing.Point(40, 112)
    Me.testDetailsTextBoxLabel.Name = "testDetailsTextBoxLabel"
    Me.testDetailsTextBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.testDetailsTextBoxLabel.Size = New System.Drawing.Size(130, 17)
    Me.testDetailsTextBoxLabel.TabIndex = 7
    Me.testDetailsTextBoxLabel.Text = "DE&TAILS: "
    Me.testDetailsTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.testDetailsTextBoxLabel, True)
    '
    'TestTitleTextBoxLabel
    '
    Me.testTitleTextBoxLabel.BackColor = System.Drawing.Color.Transparent
    Me.testTitleTextBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.testTitleTextBoxLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.testTitleTextBoxLabel.ForeColor = System.Drawing.Color.DimGray
    Me.testTitleTextBoxLabel.Location = New System.Drawing.Point(42, 87)
    Me.testTitleTextBoxLabel.Name = "testTitleTextBoxLabel"
    Me.testTitleTextBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.testTitleTextBoxLabel.Size = New System.Drawing.Size(128, 17)
    Me.testTitleTextBoxLabel.TabIndex = 5
    Me.testTitleTextBoxLabel.Text = "TITL&E:"
    Me.testTitleTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.testTitleTextBoxLabel, True)
    '
    'TestSessionDurationTextBoxLabel
    '
    Me.testSessionDurationTextBoxLabel.BackColor = System.Drawing.SystemColors.Control
    Me.testSessionDurationTextBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.testSessionDurationTextBoxLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.testSessionDurationTextBoxLabel.ForeColor = System.Drawing.Color.DimGray
    Me.testSessionDurationTextBoxLabel.Location = New System.Drawing.Point(24, 28)
    Me.testSessionDurationTextBoxLabel.Name = "testSessionDurationTextBoxLabel"
    Me.testSessionDurationTextBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.testSessionDurationTextBoxLabel.Size = New System.Drawing.Size(200, 16)
    Me.testSessionDurationTextBoxLabel.TabIndex = 1
    Me.testSessionDurationTextBoxLabel.Text = "TEST &DURATION [SECONDS]: "
    Me.testSessionDurationTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.testSessionDurationTextBoxLabel, True)
    '
    'TestTipLabel
    '
    Me.testTipLabel.BackColor = System.Drawing.SystemColors.Info
    Me.testTipLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.testTipLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.testTipLabel.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.testTipLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.testTipLabel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.testTipLabel.Location = New System.Drawing.Point(3, 236)
    Me.testTipLabel.Name = "testTipLabel"
    Me.testTipLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.testTipLabel.Size = New System.Drawing.Size(642, 73)
    Me.testTipLabel.TabIndex = 136
    Me.testTipLabel.Text = "The test duration determines the amount of data to collect.  Sufficient data must " & _
    "be collected to obtain an accurate assessment of the pulsation source.  Typically" & _
    ", it is advised to collect data for 100 seconds.   The transmitter span determine" & _
    "s the full span calibration pressure."
    Me.testTipLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.testTipLabel.UseMnemonic = False
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.testTipLabel, True)
    '
    'optionsSttingsTabPage
    '
    Me.optionsSttingsTabPage.Controls.Add(Me.optionsTabControl)
    Me.optionsSttingsTabPage.DockPadding.All = 5
    Me.optionsSttingsTabPage.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optionsSttingsTabPage.Location = New System.Drawing.Point(4, 25)
    Me.optionsSttingsTabPage.Name = "optionsSttingsTabPage"
    Me.optionsSttingsTabPage.Size = New System.Drawing.Size(664, 322)
    Me.optionsSttingsTabPage.TabIndex = 6
    Me.optionsSttingsTabPage.Text = "OPTIONS"
    Me.tipsTooltip.SetToolTip(Me.optionsSttingsTabPage, "Program options")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.optionsSttingsTabPage, True)
    '
    'optionsTabControl
    '
    Me.optionsTabControl.Controls.Add(Me.programOptionsTabPage)
    Me.optionsTabControl.Controls.Add(Me.sreOptionsTabPage)
    Me.optionsTabControl.Controls.Add(Me.gleOptionsTabPage)
    Me.optionsTabControl.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optionsTabControl.Location = New System.Drawing.Point(28, 21)
    Me.optionsTabControl.Name = "optionsTabControl"
  End Sub

End Class

#Region " IMPORTS "

Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Math
Imports System.Windows.Forms

Imports Skybound.VisualStyles

Imports mellarex.Support

#End Region

Partial Friend Class MainPanel
    Inherits System.Windows.Forms.Form

#Region " FORM DESIGNER - Layout "

    <DebuggerStepThrough()> Private Sub InitializeComponentPart6()

        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MainPanel))

        '
        'segmentSreLabel4Label
        '
        Me.segmentSreLabel4Label.BackColor = System.Drawing.SystemColors.Control
        Me.segmentSreLabel4Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.segmentSreLabel4Label.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.segmentSreLabel4Label.ForeColor = System.Drawing.Color.DimGray
        Me.segmentSreLabel4Label.Location = New System.Drawing.Point(156, 24)
        Me.segmentSreLabel4Label.Name = "segmentSreLabel4Label"
        Me.segmentSreLabel4Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.segmentSreLabel4Label.Size = New System.Drawing.Size(33, 16)
        Me.segmentSreLabel4Label.TabIndex = 58
        Me.segmentSreLabel4Label.Text = "5"
        Me.segmentSreLabel4Label.TextAlign = System.Drawing.ContentAlignment.TopCenter
        VisualStyleProvider1.SetVisualStyleSupport(Me.segmentSreLabel4Label, True)
        '
        'segmentSreLabel3Label
        '
        Me.segmentSreLabel3Label.BackColor = System.Drawing.SystemColors.Control
        Me.segmentSreLabel3Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.segmentSreLabel3Label.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.segmentSreLabel3Label.ForeColor = System.Drawing.Color.DimGray
        Me.segmentSreLabel3Label.Location = New System.Drawing.Point(121, 24)
        Me.segmentSreLabel3Label.Name = "segmentSreLabel3Label"
        Me.segmentSreLabel3Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.segmentSreLabel3Label.Size = New System.Drawing.Size(33, 16)
        Me.segmentSreLabel3Label.TabIndex = 57
        Me.segmentSreLabel3Label.Text = "4"
        Me.segmentSreLabel3Label.TextAlign = System.Drawing.ContentAlignment.TopCenter
        VisualStyleProvider1.SetVisualStyleSupport(Me.segmentSreLabel3Label, True)
        '
        'segmentSreLabel2Label
        '
        Me.segmentSreLabel2Label.BackColor = System.Drawing.SystemColors.Control
        Me.segmentSreLabel2Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.segmentSreLabel2Label.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.segmentSreLabel2Label.ForeColor = System.Drawing.Color.DimGray
        Me.segmentSreLabel2Label.Location = New System.Drawing.Point(86, 24)
        Me.segmentSreLabel2Label.Name = "segmentSreLabel2Label"
        Me.segmentSreLabel2Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.segmentSreLabel2Label.Size = New System.Drawing.Size(33, 16)
        Me.segmentSreLabel2Label.TabIndex = 56
        Me.segmentSreLabel2Label.Text = "3"
        Me.segmentSreLabel2Label.TextAlign = System.Drawing.ContentAlignment.TopCenter
        VisualStyleProvider1.SetVisualStyleSupport(Me.segmentSreLabel2Label, True)
        '
        'segmentSreLabel1Label
        '
        Me.segmentSreLabel1Label.BackColor = System.Drawing.SystemColors.Control
        Me.segmentSreLabel1Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.segmentSreLabel1Label.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.segmentSreLabel1Label.ForeColor = System.Drawing.Color.DimGray
        Me.segmentSreLabel1Label.Location = New System.Drawing.Point(51, 24)
        Me.segmentSreLabel1Label.Name = "segmentSreLabel1Label"
        Me.segmentSreLabel1Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.segmentSreLabel1Label.Size = New System.Drawing.Size(33, 16)
        Me.segmentSreLabel1Label.TabIndex = 55
        Me.segmentSreLabel1Label.Text = "2"
        Me.segmentSreLabel1Label.TextAlign = System.Drawing.ContentAlignment.TopCenter
        VisualStyleProvider1.SetVisualStyleSupport(Me.segmentSreLabel1Label, True)
        '
        'segmentSreLabel0Label
        '
        Me.segmentSreLabel0Label.BackColor = System.Drawing.SystemColors.Control
        Me.segmentSreLabel0Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.segmentSreLabel0Label.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.segmentSreLabel0Label.ForeColor = System.Drawing.Color.DimGray
        Me.segmentSreLabel0Label.Location = New System.Drawing.Point(16, 24)
        Me.segmentSreLabel0Label.Name = "segmentSreLabel0Label"
        Me.segmentSreLabel0Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.segmentSreLabel0Label.Size = New System.Drawing.Size(33, 16)
        Me.segmentSreLabel0Label.TabIndex = 54
        Me.segmentSreLabel0Label.Text = "1"
        Me.segmentSreLabel0Label.TextAlign = System.Drawing.ContentAlignment.TopCenter
        VisualStyleProvider1.SetVisualStyleSupport(Me.segmentSreLabel0Label, True)
        '
        'segmentSreLabel4
        '
        Me.segmentSreLabel4.BackColor = System.Drawing.SystemColors.Control
        Me.segmentSreLabel4.Cursor = System.Windows.Forms.Cursors.Default
        Me.segmentSreLabel4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.segmentSreLabel4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.segmentSreLabel4.Location = New System.Drawing.Point(156, 40)
        Me.segmentSreLabel4.Name = "segmentSreLabel4"
        Me.segmentSreLabel4.ReadOnly = True
        Me.segmentSreLabel4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.segmentSreLabel4.Size = New System.Drawing.Size(33, 22)
        Me.segmentSreLabel4.TabIndex = 53
        Me.segmentSreLabel4.Text = "0.00"
        Me.segmentSreLabel4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        VisualStyleProvider1.SetVisualStyleSupport(Me.segmentSreLabel4, True)
        '
        'segmentSreLabel3
        '
        Me.segmentSreLabel3.BackColor = System.Drawing.SystemColors.Control
        Me.segmentSreLabel3.Cursor = System.Windows.Forms.Cursors.Default
        Me.segmentSreLabel3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.segmentSreLabel3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.segmentSreLabel3.Location = New System.Drawing.Point(121, 40)
        Me.segmentSreLabel3.Name = "segmentSreLabel3"
        Me.segmentSreLabel3.ReadOnly = True
        Me.segmentSreLabel3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.segmentSreLabel3.Size = New System.Drawing.Size(33, 22)
        Me.segmentSreLabel3.TabIndex = 52
        Me.segmentSreLabel3.Text = "0.00"
        Me.segmentSreLabel3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        VisualStyleProvider1.SetVisualStyleSupport(Me.segmentSreLabel3, True)
        '
        'segmentSreLabel2
        '
        Me.segmentSreLabel2.BackColor = System.Drawing.SystemColors.Control
        Me.segmentSreLabel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.segmentSreLabel2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.segmentSreLabel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.segmentSreLabel2.Location = New System.Drawing.Point(86, 40)
        Me.segmentSreLabel2.Name = "segmentSreLabel2"
        Me.segmentSreLabel2.ReadOnly = True
        Me.segmentSreLabel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.segmentSreLabel2.Size = New System.Drawing.Size(33, 22)
        Me.segmentSreLabel2.TabIndex = 51
        Me.segmentSreLabel2.Text = "0.00"
        Me.segmentSreLabel2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        VisualStyleProvider1.SetVisualStyleSupport(Me.segmentSreLabel2, True)
        '
        'segmentSreLabel1
        '
        Me.segmentSreLabel1.BackColor = System.Drawing.SystemColors.Control
        Me.segmentSreLabel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.segmentSreLabel1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.segmentSreLabel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.segmentSreLabel1.Location = New System.Drawing.Point(51, 40)
        Me.segmentSreLabel1.Name = "segmentSreLabel1"
        Me.segmentSreLabel1.ReadOnly = True
        Me.segmentSreLabel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.segmentSreLabel1.Size = New System.Drawing.Size(33, 22)
        Me.segmentSreLabel1.TabIndex = 50
        Me.segmentSreLabel1.Text = "0.00"
        Me.segmentSreLabel1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        VisualStyleProvider1.SetVisualStyleSupport(Me.segmentSreLabel1, True)
        '
        'currentSreGroupBox
        '
        Me.currentSreGroupBox.BackColor = System.Drawing.SystemColors.Control
        Me.currentSreGroupBox.Controls.Add(Me.currentSreLabel)
        Me.currentSreGroupBox.Controls.Add(Me.currentNegativeSreLabelLabel)
        Me.currentSreGroupBox.Controls.Add(Me.currentNegativeSreLabel)
        Me.currentSreGroupBox.Controls.Add(Me.currentSreLabelLabel)
        Me.currentSreGroupBox.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.currentSreGroupBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.currentSreGroupBox.Location = New System.Drawing.Point(1, 112)
        Me.currentSreGroupBox.Name = "currentSreGroupBox"
        Me.currentSreGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.currentSreGroupBox.Size = New System.Drawing.Size(205, 159)
        Me.currentSreGroupBox.TabIndex = 69
        Me.currentSreGroupBox.TabStop = False
        VisualStyleProvider1.SetVisualStyleSupport(Me.currentSreGroupBox, True)
        '
        'currentNegativeSreLabelLabel
        '
        Me.currentNegativeSreLabelLabel.BackColor = System.Drawing.SystemColors.Control
        Me.currentNegativeSreLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.currentNegativeSreLabelLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.currentNegativeSreLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.currentNegativeSreLabelLabel.Location = New System.Drawing.Point(22, 86)
        Me.currentNegativeSreLabelLabel.Name = "currentNegativeSreLabelLabel"
        Me.currentNegativeSreLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.currentNegativeSreLabelLabel.Size = New System.Drawing.Size(160, 16)
        Me.currentNegativeSreLabelLabel.TabIndex = 72
        Me.currentNegativeSreLabelLabel.Text = "DURATION OF DP < 0"
        Me.currentNegativeSreLabelLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        VisualStyleProvider1.SetVisualStyleSupport(Me.currentNegativeSreLabelLabel, True)
        '
        'currentSreLabelLabel
        '
        Me.currentSreLabelLabel.BackColor = System.Drawing.SystemColors.Control
        Me.currentSreLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.currentSreLabelLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.currentSreLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.currentSreLabelLabel.Location = New System.Drawing.Point(48, 18)
        Me.currentSreLabelLabel.Name = "currentSreLabelLabel"
        Me.currentSreLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.currentSreLabelLabel.Size = New System.Drawing.Size(105, 16)
        Me.currentSreLabelLabel.TabIndex = 70
        Me.currentSreLabelLabel.Text = "SRE [%]"
        Me.currentSreLabelLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        VisualStyleProvider1.SetVisualStyleSupport(Me.currentSreLabelLabel, True)
        '
        'sreResultsGroupBox
        '
        Me.sreResultsGroupBox.BackColor = System.Drawing.SystemColors.Control
        Me.sreResultsGroupBox.Controls.Add(Me.sreWhiteLineLabel)
        Me.sreResultsGroupBox.Controls.Add(Me.sreGrayLineLabel)
        Me.sreResultsGroupBox.Controls.Add(Me.pulsationWhiteLineLabel)
        Me.sreResultsGroupBox.Controls.Add(Me.pulsationGrayLineLabel)
        Me.sreResultsGroupBox.Controls.Add(Me.annualSreCostLabel)
        Me.sreResultsGroupBox.Controls.Add(Me.annualSreCostLabelLabel)
        Me.sreResultsGroupBox.Controls.Add(Me.annualSreFlowLabel)
        Me.sreResultsGroupBox.Controls.Add(Me.annualSreFlowLabelLabel)
        Me.sreResultsGroupBox.Controls.Add(Me.peakFrequencyLabelLabel)
        Me.sreResultsGroupBox.Controls.Add(Me.peakAmplitudeLabelLabel)
        Me.sreResultsGroupBox.Controls.Add(Me.sreDPLabelLabel)
        Me.sreResultsGroupBox.Controls.Add(Me.sreFlowLabelLabel)
        Me.sreResultsGroupBox.Controls.Add(Me.sreDPLabel)
        Me.sreResultsGroupBox.Controls.Add(Me.sreFlowLabel)
        Me.sreResultsGroupBox.Controls.Add(Me.srePercentLabel)
        Me.sreResultsGroupBox.Controls.Add(Me.srePercentLabelLabel)
        Me.sreResultsGroupBox.Controls.Add(Me.peakFrequencyLabel)
        Me.sreResultsGroupBox.Controls.Add(Me.peakAmplitudeLabel)
        Me.sreResultsGroupBox.Controls.Add(Me.peakPulsationLabelLabel)
        Me.sreResultsGroupBox.Controls.Add(Me.annualSreCaptionLabel)
        Me.sreResultsGroupBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sreResultsGroupBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.sreResultsGroupBox.Location = New System.Drawing.Point(1, 160)
        Me.sreResultsGroupBox.Name = "sreResultsGroupBox"
        Me.sreResultsGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sreResultsGroupBox.Size = New System.Drawing.Size(205, 235)
        Me.sreResultsGroupBox.TabIndex = 74
        Me.sreResultsGroupBox.TabStop = False
        Me.sreResultsGroupBox.Text = "SRE DATA "
        Me.sreResultsGroupBox.Visible = False
        VisualStyleProvider1.SetVisualStyleSupport(Me.sreResultsGroupBox, True)
        '
        'sreWhiteLineLabel
        '
        Me.sreWhiteLineLabel.BackColor = System.Drawing.SystemColors.ControlLight
        Me.sreWhiteLineLabel.Location = New System.Drawing.Point(1, 87)
        Me.sreWhiteLineLabel.Name = "sreWhiteLineLabel"
        Me.sreWhiteLineLabel.Size = New System.Drawing.Size(203, 1)
        Me.sreWhiteLineLabel.TabIndex = 0
        VisualStyleProvider1.SetVisualStyleSupport(Me.sreWhiteLineLabel, True)
        '
        'sreGrayLineLabel
        '
        Me.sreGrayLineLabel.BackColor = System.Drawing.SystemColors.ControlDark
        Me.sreGrayLineLabel.Location = New System.Drawing.Point(1, 84)
        Me.sreGrayLineLabel.Name = "sreGrayLineLabel"
        Me.sreGrayLineLabel.Size = New System.Drawing.Size(203, 2)
        Me.sreGrayLineLabel.TabIndex = 1
        VisualStyleProvider1.SetVisualStyleSupport(Me.sreGrayLineLabel, True)
        '
        'pulsationWhiteLineLabel
        '
        Me.pulsationWhiteLineLabel.BackColor = System.Drawing.SystemColors.ControlLight
        Me.pulsationWhiteLineLabel.Location = New System.Drawing.Point(1, 156)
        Me.pulsationWhiteLineLabel.Name = "pulsationWhiteLineLabel"
        Me.pulsationWhiteLineLabel.Size = New System.Drawing.Size(203, 1)
        Me.pulsationWhiteLineLabel.TabIndex = 2
        VisualStyleProvider1.SetVisualStyleSupport(Me.pulsationWhiteLineLabel, True)
        '
        'pulsationGrayLineLabel
        '
        Me.pulsationGrayLineLabel.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pulsationGrayLineLabel.Location = New System.Drawing.Point(1, 153)
        Me.pulsationGrayLineLabel.Name = "pulsationGrayLineLabel"
        Me.pulsationGrayLineLabel.Size = New System.Drawing.Size(203, 2)
        Me.pulsationGrayLineLabel.TabIndex = 3
        VisualStyleProvider1.SetVisualStyleSupport(Me.pulsationGrayLineLabel, True)
        '
        'annualSreCostLabelLabel
        '
        Me.annualSreCostLabelLabel.BackColor = System.Drawing.SystemColors.Control
        Me.annualSreCostLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.annualSreCostLabelLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.annualSreCostLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.annualSreCostLabelLabel.Location = New System.Drawing.Point(14, 207)
        Me.annualSreCostLabelLabel.Name = "annualSreCostLabelLabel"
        Me.annualSreCostLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.annualSreCostLabelLabel.Size = New System.Drawing.Size(48, 17)
        Me.annualSreCostLabelLabel.TabIndex = 88
        Me.annualSreCostLabelLabel.Text = "COST: "
        Me.annualSreCostLabelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        VisualStyleProvider1.SetVisualStyleSupport(Me.annualSreCostLabelLabel, True)
        '
        'annualSreFlowLabelLabel
        '
        Me.annualSreFlowLabelLabel.BackColor = System.Drawing.SystemColors.Control
        Me.annualSreFlowLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.annualSreFlowLabelLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.annualSreFlowLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.annualSreFlowLabelLabel.Location = New System.Drawing.Point(14, 180)
        Me.annualSreFlowLabelLabel.Name = "annualSreFlowLabelLabel"
        Me.annualSreFlowLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.annualSreFlowLabelLabel.Size = New System.Drawing.Size(48, 17)
        Me.annualSreFlowLabelLabel.TabIndex = 86
        Me.annualSreFlowLabelLabel.Text = "MMCF: "
        Me.annualSreFlowLabelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        VisualStyleProvider1.SetVisualStyleSupport(Me.annualSreFlowLabelLabel, True)
        '
        'peakFrequencyLabelLabel
        '
        Me.peakFrequencyLabelLabel.BackColor = System.Drawing.SystemColors.Control
        Me.peakFrequencyLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.peakFrequencyLabelLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.peakFrequencyLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.peakFrequencyLabelLabel.Location = New System.Drawing.Point(8, 132)
        Me.peakFrequencyLabelLabel.Name = "peakFrequencyLabelLabel"
        Me.peakFrequencyLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.peakFrequencyLabelLabel.Size = New System.Drawing.Size(104, 17)
        Me.peakFrequencyLabelLabel.TabIndex = 85
        Me.peakFrequencyLabelLabel.Text = "Frequency [Hz]: "
        Me.peakFrequencyLabelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        VisualStyleProvider1.SetVisualStyleSupport(Me.peakFrequencyLabelLabel, True)
        '
        'peakAmplitudeLabelLabel
        '
        Me.peakAmplitudeLabelLabel.BackColor = System.Drawing.SystemColors.Control
        Me.peakAmplitudeLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.peakAmplitudeLabelLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.peakAmplitudeLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.peakAmplitudeLabelLabel.Location = New System.Drawing.Point(8, 109)
        Me.peakAmplitudeLabelLabel.Name = "peakAmplitudeLabelLabel"
        Me.peakAmplitudeLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.peakAmplitudeLabelLabel.Size = New System.Drawing.Size(104, 17)
        Me.peakAmplitudeLabelLabel.TabIndex = 84
        Me.peakAmplitudeLabelLabel.Text = "Peak [In H2O]:"
        Me.peakAmplitudeLabelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        VisualStyleProvider1.SetVisualStyleSupport(Me.peakAmplitudeLabelLabel, True)
        '
        'sreDPLabelLabel
        '
        Me.sreDPLabelLabel.BackColor = System.Drawing.SystemColors.Control
        Me.sreDPLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.sreDPLabelLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sreDPLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.sreDPLabelLabel.Location = New System.Drawing.Point(57, 20)
        Me.sreDPLabelLabel.Name = "sreDPLabelLabel"
        Me.sreDPLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sreDPLabelLabel.Size = New System.Drawing.Size(54, 16)
        Me.sreDPLabelLabel.TabIndex = 83
        Me.sreDPLabelLabel.Text = "[In H2O]"
        Me.sreDPLabelLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        VisualStyleProvider1.SetVisualStyleSupport(Me.sreDPLabelLabel, True)
        '
        'sreFlowLabelLabel
        '
        Me.sreFlowLabelLabel.BackColor = System.Drawing.SystemColors.Control
        Me.sreFlowLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.sreFlowLabelLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sreFlowLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.sreFlowLabelLabel.Location = New System.Drawing.Point(116, 20)
        Me.sreFlowLabelLabel.Name = "sreFlowLabelLabel"
        Me.sreFlowLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sreFlowLabelLabel.Size = New System.Drawing.Size(77, 16)
        Me.sreFlowLabelLabel.TabIndex = 82
        Me.sreFlowLabelLabel.Text = "[MMCF/DAY]"
        Me.sreFlowLabelLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        VisualStyleProvider1.SetVisualStyleSupport(Me.sreFlowLabelLabel, True)
        '
        'srePercentLabelLabel
        '
        Me.srePercentLabelLabel.BackColor = System.Drawing.SystemColors.Control
        Me.srePercentLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.srePercentLabelLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.srePercentLabelLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.srePercentLabelLabel.Location = New System.Drawing.Point(50, 62)
        Me.srePercentLabelLabel.Name = "srePercentLabelLabel"
        Me.srePercentLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.srePercentLabelLabel.Size = New System.Drawing.Size(67, 16)
        Me.srePercentLabelLabel.TabIndex = 78
        Me.srePercentLabelLabel.Text = "% SRE: "
        Me.srePercentLabelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        VisualStyleProvider1.SetVisualStyleSupport(Me.srePercentLabelLabel, True)
        '
        'peakPulsationLabelLabel
        '
        Me.peakPulsationLabelLabel.BackColor = System.Drawing.SystemColors.Control
        Me.peakPulsationLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.peakPulsationLabelLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.peakPulsationLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.peakPulsationLabelLabel.Location = New System.Drawing.Point(104, 89)
        Me.peakPulsationLabelLabel.Name = "peakPulsationLabelLabel"
        Me.peakPulsationLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.peakPulsationLabelLabel.Size = New System.Drawing.Size(96, 17)
        Me.peakPulsationLabelLabel.TabIndex = 75
        Me.peakPulsationLabelLabel.Text = "PULSATION"
        Me.peakPulsationLabelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        VisualStyleProvider1.SetVisualStyleSupport(Me.peakPulsationLabelLabel, True)
        '
        'annualSreCaptionLabel
        '
        Me.annualSreCaptionLabel.BackColor = System.Drawing.SystemColors.Control
        Me.annualSreCaptionLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.annualSreCaptionLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.annualSreCaptionLabel.ForeColor = System.Drawing.Color.DimGray
        Me.annualSreCaptionLabel.Location = New System.Drawing.Point(64, 158)
        Me.annualSreCaptionLabel.Name = "annualSreCaptionLabel"
        Me.annualSreCaptionLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.annualSreCaptionLabel.Size = New System.Drawing.Size(128, 17)
        Me.annualSreCaptionLabel.TabIndex = 86
        Me.annualSreCaptionLabel.Text = "ANNUAL"
        Me.annualSreCaptionLabel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        VisualStyleProvider1.SetVisualStyleSupport(Me.annualSreCaptionLabel, True)
        '
        'emptySreTabLabel
        '
        Me.emptySreTabLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.emptySreTabLabel.Location = New System.Drawing.Point(277, 118)
        Me.emptySreTabLabel.Name = "emptySreTabLabel"
        Me.emptySreTabLabel.Size = New System.Drawing.Size(232, 176)
        Me.emptySreTabLabel.TabIndex = 126
        Me.emptySreTabLabel.Text = "SRE DATA IS HIDDEN IN PREPARATION FOR A NEW TEST"
        Me.emptySreTabLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        VisualStyleProvider1.SetVisualStyleSupport(Me.emptySreTabLabel, True)
        '
        'testStatusBar
        '
        Me.testStatusBar.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.testStatusBar.Location = New System.Drawing.Point(1, 501)
        Me.testStatusBar.Name = "testStatusBar"
        Me.testStatusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.operatorStatusBarPanel, Me.organizationStatusBarPanel, Me.stationNameStatusBarPanel, Me.stationLocationStatusBarPanel, Me.gasPriceStatusBarPanel})
        Me.testStatusBar.ShowPanels = True
        Me.testStatusBar.Size = New System.Drawing.Size(792, 22)
        Me.testStatusBar.SizingGrip = False
        Me.testStatusBar.TabIndex = 125
        Me.testStatusBar.Text = "StatusBar1"
        Me.tipsTooltip.SetToolTip(Me.testStatusBar, "Shows test data")
        '
        'operatorStatusBarPanel
        '
        Me.operatorStatusBarPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.operatorStatusBarPanel.Text = "<operator>"
        Me.operatorStatusBarPanel.ToolTipText = "Operator name"
        Me.operatorStatusBarPanel.Width = 449
        '
        'organizationStatusBarPanel
        '
        Me.organizationStatusBarPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.organizationStatusBarPanel.Text = "<organization>"
        Me.organizationStatusBarPanel.ToolTipText = "Organization name"
        Me.organizationStatusBarPanel.Width = 96
        '
        'stationNameStatusBarPanel
        '
        Me.stationNameStatusBarPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.stationNameStatusBarPanel.Text = "<station name>"
        Me.stationNameStatusBarPanel.ToolTipText = "Station name"
        '
        'stationLocationStatusBarPanel
        '
        Me.stationLocationStatusBarPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.stationLocationStatusBarPanel.Text = "<station location>"
        Me.stationLocationStatusBarPanel.ToolTipText = "Station location"
        Me.stationLocationStatusBarPanel.Width = 111
        '
        'gasPriceStatusBarPanel
        '
        Me.gasPriceStatusBarPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.gasPriceStatusBarPanel.Text = "<$>"
        Me.gasPriceStatusBarPanel.ToolTipText = "Price of gas"
        Me.gasPriceStatusBarPanel.Width = 36
        '
        'notesMessageList
        '
        Me.notesMessageList.Bullet = "* "
        Me.notesMessageList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.notesMessageList.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.notesMessageList.UsingBullet = True
        Me.notesMessageList.UsingTimeBullet = True
        Me.notesMessageList.Location = New System.Drawing.Point(0, 0)
        Me.notesMessageList.Name = "notesMessageList"
        Me.notesMessageList.PresetCount = 50
        Me.notesMessageList.ResetCount = 100
        Me.notesMessageList.Size = New System.Drawing.Size(784, 411)
        Me.notesMessageList.TabIndex = 4
        Me.notesMessageList.TimeFormat = "HH:mm:ss. "
        Me.tipsTooltip.SetToolTip(Me.notesMessageList, "Displays messages recorded by the program for tracing program actions or errors.")
        VisualStyleProvider1.SetVisualStyleSupport(Me.notesMessageList, True)
        '
        'stripChartTabPage
        '
        Me.stripChartTabPage.Controls.Add(Me.voltageStripChart)
        Me.stripChartTabPage.Controls.Add(Me.stripChartTabPanelTipLabel)
        Me.stripChartTabPage.Location = New System.Drawing.Point(4, 25)
        Me.stripChartTabPage.Name = "stripChartTabPage"
        Me.stripChartTabPage.Size = New System.Drawing.Size(784, 411)
        Me.stripChartTabPage.TabIndex = 3
        Me.stripChartTabPage.Text = "STRIP CHART"
        Me.tipsTooltip.SetToolTip(Me.stripChartTabPage, "Strip charts the transmitter and supply monitoring voltages")
        VisualStyleProvider1.SetVisualStyleSupport(Me.stripChartTabPage, True)
        '
        'voltageStripChart
        '
        Me.voltageStripChart.DisplayAverage = True
        Me.voltageStripChart.DisplayVoltage = True
        Me.voltageStripChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.voltageStripChart.IsBipolarChart = True
        Me.voltageStripChart.Location = New System.Drawing.Point(0, 0)
        Me.voltageStripChart.Name = "voltageStripChart"
        Me.voltageStripChart.Size = New System.Drawing.Size(784, 379)
        Me.voltageStripChart.TabIndex = 127
        Me.voltageStripChart.UpdateCycleCount = 10
        VisualStyleProvider1.SetVisualStyleSupport(Me.voltageStripChart, True)
        '
        'stripChartTabPanelTipLabel
        '
        Me.stripChartTabPanelTipLabel.BackColor = System.Drawing.SystemColors.Info
        Me.stripChartTabPanelTipLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.stripChartTabPanelTipLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.stripChartTabPanelTipLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.stripChartTabPanelTipLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stripChartTabPanelTipLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.stripChartTabPanelTipLabel.Location = New System.Drawing.Point(0, 379)
        Me.stripChartTabPanelTipLabel.Name = "stripChartTabPanelTipLabel"
        Me.stripChartTabPanelTipLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.stripChartTabPanelTipLabel.Size = New System.Drawing.Size(784, 32)
        Me.stripChartTabPanelTipLabel.TabIndex = 126
        Me.stripChartTabPanelTipLabel.Text = "The strip chart displays the transmitter and supply monitoring voltages.  Note th" & _
        "at the program reads an attenuated value of the supply voltage and displays the " & _
        "scaled value on the status bar below."
        Me.stripChartTabPanelTipLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.stripChartTabPanelTipLabel.UseMnemonic = False
        VisualStyleProvider1.SetVisualStyleSupport(Me.stripChartTabPanelTipLabel, True)
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(24, 24)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'mainTabControl
        '
        Me.mainTabControl.Controls.Add(Me.SettingTabPage)

    End Sub

#End Region

End Class

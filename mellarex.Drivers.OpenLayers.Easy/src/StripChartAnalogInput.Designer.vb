Partial Class StripChartAnalogInput
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            onDisposeManagedResources()

            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            GC.SuppressFinalize(Me)
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents chartSubPanel As System.Windows.Forms.Panel
    Friend WithEvents mainStripChartSubPanel As System.Windows.Forms.Panel
    Friend WithEvents easyChart As AxDTPlot32Lib.AxDTPlot32
    Friend WithEvents timeFrameScrollBar As System.Windows.Forms.HScrollBar
    Friend WithEvents timeFrameStatusBar As System.Windows.Forms.StatusBar
    Friend WithEvents chartStatusStatusBarPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents timeFrameFromStatusBarPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents timeFrameToStatusBarPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents leftChartPanel As System.Windows.Forms.Panel
    Friend WithEvents channelListGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents channelComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents addButton As System.Windows.Forms.Button
    Friend WithEvents removeButton As System.Windows.Forms.Button
    Friend WithEvents channelComboBoxLabel As System.Windows.Forms.Label
    Friend WithEvents startStopPanel As System.Windows.Forms.Panel
    Friend WithEvents startStopCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents scaleGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents secondsPerDivisionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents boardGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents voltDivisionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents voltsPerDivisionLabel As System.Windows.Forms.Label
    Friend WithEvents findBoardsButton As System.Windows.Forms.Button
    Friend WithEvents boardsComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents channelListView As System.Windows.Forms.ListView
    Friend WithEvents channelColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents rangeColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents tipsToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents minimumVoltageStatusBarPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents maximumVoltageStatusBarPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents voltageStatusBarPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents openCloseCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents channelListPanel As System.Windows.Forms.Panel
    Friend WithEvents secondsPerDividionComboLabel As System.Windows.Forms.Label
    Friend WithEvents averageStatusBarPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents uniPolarRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents bipolarRadioButton As System.Windows.Forms.RadioButton

    Friend WithEvents VisualStyleProvider1 As Skybound.VisualStyles.VisualStyleProvider
    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(StripChartAnalogInput))
        Me.chartSubPanel = New System.Windows.Forms.Panel
        Me.mainStripChartSubPanel = New System.Windows.Forms.Panel
        Me.easyChart = New AxDTPlot32Lib.AxDTPlot32
        Me.timeFrameScrollBar = New System.Windows.Forms.HScrollBar
        Me.timeFrameStatusBar = New System.Windows.Forms.StatusBar
        Me.chartStatusStatusBarPanel = New System.Windows.Forms.StatusBarPanel
        Me.minimumVoltageStatusBarPanel = New System.Windows.Forms.StatusBarPanel
        Me.maximumVoltageStatusBarPanel = New System.Windows.Forms.StatusBarPanel
        Me.voltageStatusBarPanel = New System.Windows.Forms.StatusBarPanel
        Me.averageStatusBarPanel = New System.Windows.Forms.StatusBarPanel
        Me.timeFrameFromStatusBarPanel = New System.Windows.Forms.StatusBarPanel
        Me.timeFrameToStatusBarPanel = New System.Windows.Forms.StatusBarPanel
        Me.leftChartPanel = New System.Windows.Forms.Panel
        Me.channelListGroupBox = New System.Windows.Forms.GroupBox
        Me.channelListPanel = New System.Windows.Forms.Panel
        Me.addButton = New System.Windows.Forms.Button
        Me.removeButton = New System.Windows.Forms.Button
        Me.channelListView = New System.Windows.Forms.ListView
        Me.channelColumnHeader = New System.Windows.Forms.ColumnHeader
        Me.rangeColumnHeader = New System.Windows.Forms.ColumnHeader
        Me.channelComboBox = New System.Windows.Forms.ComboBox
        Me.channelComboBoxLabel = New System.Windows.Forms.Label
        Me.startStopPanel = New System.Windows.Forms.Panel
        Me.startStopCheckBox = New System.Windows.Forms.CheckBox
        Me.scaleGroupBox = New System.Windows.Forms.GroupBox
        Me.bipolarRadioButton = New System.Windows.Forms.RadioButton
        Me.uniPolarRadioButton = New System.Windows.Forms.RadioButton
        Me.secondsPerDivisionComboBox = New System.Windows.Forms.ComboBox
        Me.voltDivisionComboBox = New System.Windows.Forms.ComboBox
        Me.secondsPerDividionComboLabel = New System.Windows.Forms.Label
        Me.voltsPerDivisionLabel = New System.Windows.Forms.Label
        Me.boardGroupBox = New System.Windows.Forms.GroupBox
        Me.openCloseCheckBox = New System.Windows.Forms.CheckBox
        Me.findBoardsButton = New System.Windows.Forms.Button
        Me.boardsComboBox = New System.Windows.Forms.ComboBox
        Me.tipsToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.VisualStyleProvider1 = New Skybound.VisualStyles.VisualStyleProvider
        Me.chartSubPanel.SuspendLayout()
        Me.mainStripChartSubPanel.SuspendLayout()
        CType(Me.easyChart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chartStatusStatusBarPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.minimumVoltageStatusBarPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.maximumVoltageStatusBarPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.voltageStatusBarPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.averageStatusBarPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeFrameFromStatusBarPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeFrameToStatusBarPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.leftChartPanel.SuspendLayout()
        Me.channelListGroupBox.SuspendLayout()
        Me.channelListPanel.SuspendLayout()
        Me.startStopPanel.SuspendLayout()
        Me.scaleGroupBox.SuspendLayout()
        Me.boardGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'chartSubPanel
        '
        Me.chartSubPanel.Controls.Add(Me.mainStripChartSubPanel)
        Me.chartSubPanel.Controls.Add(Me.timeFrameStatusBar)
        Me.chartSubPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chartSubPanel.Location = New System.Drawing.Point(168, 0)
        Me.chartSubPanel.Name = "chartSubPanel"
        Me.chartSubPanel.Size = New System.Drawing.Size(472, 440)
        Me.chartSubPanel.TabIndex = 43
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.chartSubPanel, True)
        '
        'mainStripChartSubPanel
        '
        Me.mainStripChartSubPanel.Controls.Add(Me.easyChart)
        Me.mainStripChartSubPanel.Controls.Add(Me.timeFrameScrollBar)
        Me.mainStripChartSubPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mainStripChartSubPanel.Location = New System.Drawing.Point(0, 0)
        Me.mainStripChartSubPanel.Name = "mainStripChartSubPanel"
        Me.mainStripChartSubPanel.Size = New System.Drawing.Size(472, 418)
        Me.mainStripChartSubPanel.TabIndex = 26
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.mainStripChartSubPanel, True)
        '
        'easyChart
        '
        Me.easyChart.ContainingControl = Me
        Me.easyChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.easyChart.Enabled = True
        Me.easyChart.Location = New System.Drawing.Point(0, 0)
        Me.easyChart.Name = "easyChart"
        Me.easyChart.OcxState = CType(resources.GetObject("easyChart.OcxState"), System.Windows.Forms.AxHost.State)
        Me.easyChart.Size = New System.Drawing.Size(472, 401)
        Me.easyChart.TabIndex = 3
        '
        'timeFrameScrollBar
        '
        Me.timeFrameScrollBar.Cursor = System.Windows.Forms.Cursors.Default
        Me.timeFrameScrollBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.timeFrameScrollBar.Enabled = False
        Me.timeFrameScrollBar.LargeChange = 1
        Me.timeFrameScrollBar.Location = New System.Drawing.Point(0, 401)
        Me.timeFrameScrollBar.Maximum = 32767
        Me.timeFrameScrollBar.Name = "timeFrameScrollBar"
        Me.timeFrameScrollBar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.timeFrameScrollBar.Size = New System.Drawing.Size(472, 17)
        Me.timeFrameScrollBar.TabIndex = 19
        Me.timeFrameScrollBar.TabStop = True
        Me.tipsToolTip.SetToolTip(Me.timeFrameScrollBar, "Scroll the chart")
        '
        'timeFrameStatusBar
        '
        Me.timeFrameStatusBar.Location = New System.Drawing.Point(0, 418)
        Me.timeFrameStatusBar.Name = "timeFrameStatusBar"
        Me.timeFrameStatusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.chartStatusStatusBarPanel, Me.minimumVoltageStatusBarPanel, Me.maximumVoltageStatusBarPanel, Me.voltageStatusBarPanel, Me.averageStatusBarPanel, Me.timeFrameFromStatusBarPanel, Me.timeFrameToStatusBarPanel})
        Me.timeFrameStatusBar.ShowPanels = True
        Me.timeFrameStatusBar.Size = New System.Drawing.Size(472, 22)
        Me.timeFrameStatusBar.SizingGrip = False
        Me.timeFrameStatusBar.TabIndex = 25
        Me.timeFrameStatusBar.Text = "StatusBar1"
        '
        'chartStatusStatusBarPanel
        '
        Me.chartStatusStatusBarPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.chartStatusStatusBarPanel.Text = "<status>"
        Me.chartStatusStatusBarPanel.ToolTipText = "Status"
        Me.chartStatusStatusBarPanel.Width = 216
        '
        'minimumVoltageStatusBarPanel
        '
        Me.minimumVoltageStatusBarPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.minimumVoltageStatusBarPanel.Text = "<min>"
        Me.minimumVoltageStatusBarPanel.ToolTipText = "Minimum voltage"
        Me.minimumVoltageStatusBarPanel.Width = 46
        '
        'maximumVoltageStatusBarPanel
        '
        Me.maximumVoltageStatusBarPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.maximumVoltageStatusBarPanel.Text = "<max>"
        Me.maximumVoltageStatusBarPanel.ToolTipText = "Maximum Voltage"
        Me.maximumVoltageStatusBarPanel.Width = 49
        '
        'voltageStatusBarPanel
        '
        Me.voltageStatusBarPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.voltageStatusBarPanel.Text = "<v>"
        Me.voltageStatusBarPanel.ToolTipText = "Current Voltage of Selected channel"
        Me.voltageStatusBarPanel.Width = 33
        '
        'averageStatusBarPanel
        '
        Me.averageStatusBarPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.averageStatusBarPanel.Text = "<m>"
        Me.averageStatusBarPanel.ToolTipText = "Current Average of Selected channel"
        Me.averageStatusBarPanel.Width = 37
        '
        'timeFrameFromStatusBarPanel
        '
        Me.timeFrameFromStatusBarPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.timeFrameFromStatusBarPanel.Text = "<From>"
        Me.timeFrameFromStatusBarPanel.ToolTipText = "Start of time frame"
        Me.timeFrameFromStatusBarPanel.Width = 54
        '
        'timeFrameToStatusBarPanel
        '
        Me.timeFrameToStatusBarPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.timeFrameToStatusBarPanel.Text = "<to>"
        Me.timeFrameToStatusBarPanel.ToolTipText = "End of time frame"
        Me.timeFrameToStatusBarPanel.Width = 37
        '
        'leftChartPanel
        '
        Me.leftChartPanel.Controls.Add(Me.channelListGroupBox)
        Me.leftChartPanel.Controls.Add(Me.startStopPanel)
        Me.leftChartPanel.Controls.Add(Me.scaleGroupBox)
        Me.leftChartPanel.Controls.Add(Me.boardGroupBox)
        Me.leftChartPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.leftChartPanel.Location = New System.Drawing.Point(0, 0)
        Me.leftChartPanel.Name = "leftChartPanel"
        Me.leftChartPanel.Size = New System.Drawing.Size(168, 440)
        Me.leftChartPanel.TabIndex = 44
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.leftChartPanel, True)
        '
        'channelListGroupBox
        '
        Me.channelListGroupBox.BackColor = System.Drawing.SystemColors.Control
        Me.channelListGroupBox.Controls.Add(Me.channelListPanel)
        Me.channelListGroupBox.Controls.Add(Me.channelComboBox)
        Me.channelListGroupBox.Controls.Add(Me.channelComboBoxLabel)
        Me.channelListGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.channelListGroupBox.Enabled = False
        Me.channelListGroupBox.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.channelListGroupBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.channelListGroupBox.Location = New System.Drawing.Point(0, 160)
        Me.channelListGroupBox.Name = "channelListGroupBox"
        Me.channelListGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.channelListGroupBox.Size = New System.Drawing.Size(168, 240)
        Me.channelListGroupBox.TabIndex = 2
        Me.channelListGroupBox.TabStop = False
        Me.channelListGroupBox.Text = "Channels"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.channelListGroupBox, True)
        '
        'channelListPanel
        '
        Me.channelListPanel.Controls.Add(Me.addButton)
        Me.channelListPanel.Controls.Add(Me.removeButton)
        Me.channelListPanel.Controls.Add(Me.channelListView)
        Me.channelListPanel.Location = New System.Drawing.Point(2, 48)
        Me.channelListPanel.Name = "channelListPanel"
        Me.channelListPanel.Size = New System.Drawing.Size(164, 153)
        Me.channelListPanel.TabIndex = 20
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.channelListPanel, True)
        '
        'addButton
        '
        Me.addButton.BackColor = System.Drawing.SystemColors.Control
        Me.addButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.addButton.Enabled = False
        Me.addButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.addButton.Location = New System.Drawing.Point(14, 2)
        Me.addButton.Name = "addButton"
        Me.addButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.addButton.Size = New System.Drawing.Size(57, 23)
        Me.addButton.TabIndex = 0
        Me.addButton.Text = "Add"
        Me.tipsToolTip.SetToolTip(Me.addButton, "Adds a channel to the channel list")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.addButton, True)
        '
        'removeButton
        '
        Me.removeButton.BackColor = System.Drawing.SystemColors.Control
        Me.removeButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.removeButton.Enabled = False
        Me.removeButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.removeButton.Location = New System.Drawing.Point(94, 2)
        Me.removeButton.Name = "removeButton"
        Me.removeButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.removeButton.Size = New System.Drawing.Size(57, 23)
        Me.removeButton.TabIndex = 1
        Me.removeButton.Text = "Remove"
        Me.tipsToolTip.SetToolTip(Me.removeButton, "Removes a channel from the channel list")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.removeButton, True)
        '
        'channelListView
        '
        Me.channelListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.channelColumnHeader, Me.rangeColumnHeader})
        Me.channelListView.GridLines = True
        Me.channelListView.Location = New System.Drawing.Point(14, 26)
        Me.channelListView.MultiSelect = False
        Me.channelListView.Name = "channelListView"
        Me.channelListView.Size = New System.Drawing.Size(136, 120)
        Me.channelListView.TabIndex = 2
        Me.tipsToolTip.SetToolTip(Me.channelListView, "List of channel to display")
        '
        'channelColumnHeader
        '
        Me.channelColumnHeader.Text = "Channel"
        '
        'rangeColumnHeader
        '
        Me.rangeColumnHeader.Text = "Range"
        '
        'channelComboBox
        '
        Me.channelComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.channelComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.channelComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.channelComboBox.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.channelComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.channelComboBox.Location = New System.Drawing.Point(84, 16)
        Me.channelComboBox.Name = "channelComboBox"
        Me.channelComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.channelComboBox.Size = New System.Drawing.Size(65, 22)
        Me.channelComboBox.TabIndex = 1
        Me.tipsToolTip.SetToolTip(Me.channelComboBox, "Channel number")
        '
        'channelComboBoxLabel
        '
        Me.channelComboBoxLabel.BackColor = System.Drawing.SystemColors.Control
        Me.channelComboBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.channelComboBoxLabel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.channelComboBoxLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.channelComboBoxLabel.Location = New System.Drawing.Point(24, 19)
        Me.channelComboBoxLabel.Name = "channelComboBoxLabel"
        Me.channelComboBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.channelComboBoxLabel.Size = New System.Drawing.Size(56, 16)
        Me.channelComboBoxLabel.TabIndex = 0
        Me.channelComboBoxLabel.Text = "Channel: "
        Me.channelComboBoxLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.channelComboBoxLabel, True)
        '
        'startStopPanel
        '
        Me.startStopPanel.Controls.Add(Me.startStopCheckBox)
        Me.startStopPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.startStopPanel.Location = New System.Drawing.Point(0, 400)
        Me.startStopPanel.Name = "startStopPanel"
        Me.startStopPanel.Size = New System.Drawing.Size(168, 40)
        Me.startStopPanel.TabIndex = 26
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.startStopPanel, True)
        '
        'startStopCheckBox
        '
        Me.startStopCheckBox.Appearance = System.Windows.Forms.Appearance.Button
        Me.startStopCheckBox.Location = New System.Drawing.Point(32, 8)
        Me.startStopCheckBox.Name = "startStopCheckBox"
        Me.startStopCheckBox.TabIndex = 0
        Me.startStopCheckBox.Text = "&Start"
        Me.startStopCheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.tipsToolTip.SetToolTip(Me.startStopCheckBox, "Starts or stops the strip chart.")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.startStopCheckBox, True)
        '
        'scaleGroupBox
        '
        Me.scaleGroupBox.BackColor = System.Drawing.SystemColors.Control
        Me.scaleGroupBox.Controls.Add(Me.bipolarRadioButton)
        Me.scaleGroupBox.Controls.Add(Me.uniPolarRadioButton)
        Me.scaleGroupBox.Controls.Add(Me.secondsPerDivisionComboBox)
        Me.scaleGroupBox.Controls.Add(Me.voltDivisionComboBox)
        Me.scaleGroupBox.Controls.Add(Me.secondsPerDividionComboLabel)
        Me.scaleGroupBox.Controls.Add(Me.voltsPerDivisionLabel)
        Me.scaleGroupBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.scaleGroupBox.Enabled = False
        Me.scaleGroupBox.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.scaleGroupBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.scaleGroupBox.Location = New System.Drawing.Point(0, 74)
        Me.scaleGroupBox.Name = "scaleGroupBox"
        Me.scaleGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.scaleGroupBox.Size = New System.Drawing.Size(168, 86)
        Me.scaleGroupBox.TabIndex = 1
        Me.scaleGroupBox.TabStop = False
        Me.scaleGroupBox.Text = "Chart Scales (per Division)"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.scaleGroupBox, True)
        '
        'bipolarRadioButton
        '
        Me.bipolarRadioButton.Checked = True
        Me.bipolarRadioButton.Location = New System.Drawing.Point(92, 56)
        Me.bipolarRadioButton.Name = "bipolarRadioButton"
        Me.bipolarRadioButton.Size = New System.Drawing.Size(64, 24)
        Me.bipolarRadioButton.TabIndex = 5
        Me.bipolarRadioButton.TabStop = True
        Me.bipolarRadioButton.Text = "&Bipolar"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.bipolarRadioButton, True)
        '
        'uniPolarRadioButton
        '
        Me.uniPolarRadioButton.Location = New System.Drawing.Point(12, 56)
        Me.uniPolarRadioButton.Name = "uniPolarRadioButton"
        Me.uniPolarRadioButton.Size = New System.Drawing.Size(76, 24)
        Me.uniPolarRadioButton.TabIndex = 4
        Me.uniPolarRadioButton.Text = "&Unipolar"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.uniPolarRadioButton, True)
        '
        'secondsPerDivisionComboBox
        '
        Me.secondsPerDivisionComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.secondsPerDivisionComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.secondsPerDivisionComboBox.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.secondsPerDivisionComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.secondsPerDivisionComboBox.Location = New System.Drawing.Point(92, 29)
        Me.secondsPerDivisionComboBox.Name = "secondsPerDivisionComboBox"
        Me.secondsPerDivisionComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.secondsPerDivisionComboBox.Size = New System.Drawing.Size(65, 22)
        Me.secondsPerDivisionComboBox.TabIndex = 3
        Me.tipsToolTip.SetToolTip(Me.secondsPerDivisionComboBox, "Seconds per horizontal chart division")
        '
        'voltDivisionComboBox
        '
        Me.voltDivisionComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.voltDivisionComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.voltDivisionComboBox.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.voltDivisionComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.voltDivisionComboBox.Location = New System.Drawing.Point(12, 29)
        Me.voltDivisionComboBox.Name = "voltDivisionComboBox"
        Me.voltDivisionComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.voltDivisionComboBox.Size = New System.Drawing.Size(65, 22)
        Me.voltDivisionComboBox.TabIndex = 1
        Me.tipsToolTip.SetToolTip(Me.voltDivisionComboBox, "Volts per vertical chart division")
        '
        'secondsPerDividionComboLabel
        '
        Me.secondsPerDividionComboLabel.BackColor = System.Drawing.SystemColors.Control
        Me.secondsPerDividionComboLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.secondsPerDividionComboLabel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.secondsPerDividionComboLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.secondsPerDividionComboLabel.Location = New System.Drawing.Point(92, 15)
        Me.secondsPerDividionComboLabel.Name = "secondsPerDividionComboLabel"
        Me.secondsPerDividionComboLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.secondsPerDividionComboLabel.Size = New System.Drawing.Size(64, 14)
        Me.secondsPerDividionComboLabel.TabIndex = 2
        Me.secondsPerDividionComboLabel.Text = "Seconds: "
        Me.secondsPerDividionComboLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.secondsPerDividionComboLabel, True)
        '
        'voltsPerDivisionLabel
        '
        Me.voltsPerDivisionLabel.BackColor = System.Drawing.SystemColors.Control
        Me.voltsPerDivisionLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.voltsPerDivisionLabel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.voltsPerDivisionLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.voltsPerDivisionLabel.Location = New System.Drawing.Point(12, 15)
        Me.voltsPerDivisionLabel.Name = "voltsPerDivisionLabel"
        Me.voltsPerDivisionLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.voltsPerDivisionLabel.Size = New System.Drawing.Size(49, 14)
        Me.voltsPerDivisionLabel.TabIndex = 0
        Me.voltsPerDivisionLabel.Text = "Volts:"
        Me.voltsPerDivisionLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.voltsPerDivisionLabel, True)
        '
        'boardGroupBox
        '
        Me.boardGroupBox.BackColor = System.Drawing.SystemColors.Control
        Me.boardGroupBox.Controls.Add(Me.openCloseCheckBox)
        Me.boardGroupBox.Controls.Add(Me.findBoardsButton)
        Me.boardGroupBox.Controls.Add(Me.boardsComboBox)
        Me.boardGroupBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.boardGroupBox.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.boardGroupBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.boardGroupBox.Location = New System.Drawing.Point(0, 0)
        Me.boardGroupBox.Name = "boardGroupBox"
        Me.boardGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.boardGroupBox.Size = New System.Drawing.Size(168, 74)
        Me.boardGroupBox.TabIndex = 0
        Me.boardGroupBox.TabStop = False
        Me.boardGroupBox.Text = "Board"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.boardGroupBox, True)
        '
        'openCloseCheckBox
        '
        Me.openCloseCheckBox.Appearance = System.Windows.Forms.Appearance.Button
        Me.openCloseCheckBox.Enabled = False
        Me.openCloseCheckBox.Location = New System.Drawing.Point(92, 44)
        Me.openCloseCheckBox.Name = "openCloseCheckBox"
        Me.openCloseCheckBox.Size = New System.Drawing.Size(64, 23)
        Me.openCloseCheckBox.TabIndex = 2
        Me.openCloseCheckBox.Text = "&Open"
        Me.openCloseCheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.tipsToolTip.SetToolTip(Me.openCloseCheckBox, "Opens selected board.")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.openCloseCheckBox, True)
        '
        'findBoardsButton
        '
        Me.findBoardsButton.Location = New System.Drawing.Point(12, 44)
        Me.findBoardsButton.Name = "findBoardsButton"
        Me.findBoardsButton.Size = New System.Drawing.Size(64, 23)
        Me.findBoardsButton.TabIndex = 1
        Me.findBoardsButton.Text = "&Find"
        Me.tipsToolTip.SetToolTip(Me.findBoardsButton, "Click to find new boards.")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.findBoardsButton, True)
        '
        'boardsComboBox
        '
        Me.boardsComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.boardsComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.boardsComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.boardsComboBox.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.boardsComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.boardsComboBox.Location = New System.Drawing.Point(12, 16)
        Me.boardsComboBox.Name = "boardsComboBox"
        Me.boardsComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.boardsComboBox.Size = New System.Drawing.Size(144, 22)
        Me.boardsComboBox.TabIndex = 0
        Me.tipsToolTip.SetToolTip(Me.boardsComboBox, "Board Name")
        '
        'StripChartAnalogInput
        '
        Me.Controls.Add(Me.chartSubPanel)
        Me.Controls.Add(Me.leftChartPanel)
        Me.Name = "StripChartAnalogInput"
        Me.Size = New System.Drawing.Size(640, 440)
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me, True)
        Me.chartSubPanel.ResumeLayout(False)
        Me.mainStripChartSubPanel.ResumeLayout(False)
        CType(Me.easyChart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chartStatusStatusBarPanel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.minimumVoltageStatusBarPanel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.maximumVoltageStatusBarPanel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.voltageStatusBarPanel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.averageStatusBarPanel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeFrameFromStatusBarPanel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeFrameToStatusBarPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.leftChartPanel.ResumeLayout(False)
        Me.channelListGroupBox.ResumeLayout(False)
        Me.channelListPanel.ResumeLayout(False)
        Me.startStopPanel.ResumeLayout(False)
        Me.scaleGroupBox.ResumeLayout(False)
        Me.boardGroupBox.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

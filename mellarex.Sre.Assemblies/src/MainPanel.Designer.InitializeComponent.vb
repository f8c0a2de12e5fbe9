' Builds the main form's controls: the fields below hold them, and InitializeComponent first
' constructs the controls, then calls SuspendLayout on the containers and BeginInit on the status
' bar panels so property changes are batched, and then sets fonts, positions, tab order, length
' limits and text for the entry and result boxes. Each box configured here is registered with the
' shared tipsTooltip and VisualStyleProvider1, so both objects must be constructed before those
' lines run, which the construction block ensures. Setup then continues in
' InitializeComponentPart2 through InitializeComponentPart7, called in that order at the end of
' the method.
#Region "Imports"


Imports mellarex.Drivers.OpenLayers.Easy.IOL
Imports mellarex.Sre.Assemblies.MainPanel
Imports mellarex.Support

#End Region

Partial Class MainPanel
    Inherits System.Windows.Forms.Form

#Region "Windows Controls Code"

    ''' <summary>
    ''' Constructed with the form's components container, so it is owned by that container rather
    ''' than by any single control; each text box set up in InitializeComponent registers its hint
    ''' text here through SetToolTip.
    ''' </summary>
    Friend WithEvents tipsTooltip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Declared WithEvents, so any method with a Handles clause on one of these fields is attached
    ''' when the field is assigned, and assigning another control to the field moves those handlers
    ''' to the new instance. These GLE result fields are TextBox instances despite the Label suffix,
    ''' so they expose TextBox members such as ReadOnly and TextAlign.
    ''' </summary>
    Friend WithEvents annualGleFlowLabel As System.Windows.Forms.TextBox
    Friend WithEvents gleCostLabel As System.Windows.Forms.TextBox
    Friend WithEvents currentDPLabel As System.Windows.Forms.TextBox
    Friend WithEvents currentGleLabel As System.Windows.Forms.TextBox
    Friend WithEvents calibrateCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents highPressureCalibrationButton As System.Windows.Forms.Button
    Friend WithEvents remoteMountSensorHighVoltageLabel As System.Windows.Forms.Label
    Friend WithEvents remoteMountSensorLowVoltageLabel As System.Windows.Forms.Label
    Friend WithEvents remoteMountSensorLowPressureLabel As System.Windows.Forms.Label
    Friend WithEvents remoteMountVoltageLabel As System.Windows.Forms.Label
    Friend WithEvents directMountSensorLowPressureLabel As System.Windows.Forms.Label
    Friend WithEvents directMountSensorLowVoltageLabel As System.Windows.Forms.Label
    Friend WithEvents directMountHighVoltageLabel As System.Windows.Forms.Label
    Friend WithEvents directMountVoltageLabel As System.Windows.Forms.Label
    Friend WithEvents acceptCalibrationButton As System.Windows.Forms.Button
    Friend WithEvents lowPressureCalibrationButton As System.Windows.Forms.Button
    Friend WithEvents SettingTabPage As System.Windows.Forms.TabPage
    ''' <summary>
    ''' SuspendLayout is called on this tab control and on its pages before their properties are
    ''' set, so layout isn't recomputed for each Location or Size change during setup.
    ''' </summary>
    Friend WithEvents settingsTabControl As System.Windows.Forms.TabControl
    Friend WithEvents operatorTabPage As System.Windows.Forms.TabPage
    Friend WithEvents operatorNameTextBoxLabel As System.Windows.Forms.Label
    Friend WithEvents operatorTipLabel As System.Windows.Forms.Label
    Friend WithEvents organizationZipTextBoxLabel As System.Windows.Forms.Label
    Friend WithEvents organizationStateTextBoxLabel As System.Windows.Forms.Label
    Friend WithEvents organizationCityTextBoxLabel As System.Windows.Forms.Label
    Friend WithEvents organizationAddressTextBoxLabel As System.Windows.Forms.Label
    Friend WithEvents organizationNameTextBoxLabel As System.Windows.Forms.Label
    Friend WithEvents organizationTipLabel As System.Windows.Forms.Label
    Friend WithEvents stationTabPage As System.Windows.Forms.TabPage
    Friend WithEvents stationNameTextBoxLabel As System.Windows.Forms.Label
    Friend WithEvents stationTipLabel As System.Windows.Forms.Label
    Friend WithEvents stationNumberTextBoxLabel As System.Windows.Forms.Label
    Friend WithEvents meterTabPage As System.Windows.Forms.TabPage
    Friend WithEvents orificeCoefficientCalculateLabel As System.Windows.Forms.Label
    Friend WithEvents meterFlowingPressureTextBoxLabel As System.Windows.Forms.Label
    Friend WithEvents meterFlowRateTextBoxLabel As System.Windows.Forms.Label
    Friend WithEvents meterDPTextBoxLabel As System.Windows.Forms.Label
    Friend WithEvents meterOrificeCoefficientTextBoxLabel As System.Windows.Forms.Label
    Friend WithEvents testSettingTabPage As System.Windows.Forms.TabPage
    Friend WithEvents testDetailsTextBoxLabel As System.Windows.Forms.Label
    Friend WithEvents testTitleTextBoxLabel As System.Windows.Forms.Label
    Friend WithEvents optionsSttingsTabPage As System.Windows.Forms.TabPage
    ''' <summary>
    ''' A second tab control nested inside optionsSttingsTabPage; it and its pages are also
    ''' suspended before setup, like the outer tab controls.
    ''' </summary>
    Friend WithEvents optionsTabControl As System.Windows.Forms.TabControl
    Friend WithEvents programOptionsTabPage As System.Windows.Forms.TabPage
    Friend WithEvents programOptionsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents usingDirectMountOnlyCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents browseParentFolderButton As System.Windows.Forms.Button
    ''' <summary>
    ''' A TextBox despite its Label suffix, paired with parentDataFolderLabelLabel as its caption
    ''' and with browseParentFolderButton beside it.
    ''' </summary>
    Friend WithEvents parentDataFolderLabel As System.Windows.Forms.TextBox
    Friend WithEvents parentDataFolderLabelLabel As System.Windows.Forms.Label
    Friend WithEvents flowUnitsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents mmcfRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents mcfRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents programOptionsTipsLabel As System.Windows.Forms.Label
    Friend WithEvents sreOptionsTabPage As System.Windows.Forms.TabPage
    Friend WithEvents sreOptionsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents openSpectrumPropertiesButton As System.Windows.Forms.Button
    Friend WithEvents openSpectrumChartPropertiesButton As System.Windows.Forms.Button
    Friend WithEvents openDpSignelChartPropertiesButton As System.Windows.Forms.Button
    Friend WithEvents sreOptionsTipsLabel As System.Windows.Forms.Label
    Friend WithEvents gleOptionsTabPage As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents openGleChartPropertiesButton As System.Windows.Forms.Button
    Friend WithEvents openDpChartPropertiesButton As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents calibrationTabPage As System.Windows.Forms.TabPage
    Friend WithEvents remoteMountCalGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents remoteMountHighPressureTextBox As System.Windows.Forms.TextBox
    Friend WithEvents directMountCalGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents directMountHighPressureTextBox As System.Windows.Forms.TextBox
    Friend WithEvents gleTabPage As System.Windows.Forms.TabPage
    Friend WithEvents gleSignalPanel As System.Windows.Forms.Panel
    Friend WithEvents gleResultsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents currentGleGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents sreTabPage As System.Windows.Forms.TabPage
    ''' <summary>
    ''' BeginInit is called through ISupportInitialize on each panel of this bar in
    ''' InitializeComponent, so panel settings are applied together at the matching EndInit rather
    ''' than one by one.
    ''' </summary>
    Friend WithEvents testStatusBar As System.Windows.Forms.StatusBar
    Friend WithEvents operatorStatusBarPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents organizationStatusBarPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents stationNameStatusBarPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents stationLocationStatusBarPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents gasPriceStatusBarPanel As System.Windows.Forms.StatusBarPanel
    ''' <summary>
    ''' Top-level tab control of the form; its layout is suspended along with the form's own before
    ''' any child properties are assigned.
    ''' </summary>
    Friend WithEvents mainTabControl As System.Windows.Forms.TabControl
    ''' <summary>
    ''' Its panels get the same BeginInit treatment as those of testStatusBar.
    ''' </summary>
    Friend WithEvents mainStatusBar As System.Windows.Forms.StatusBar
    Friend WithEvents statusStatusBarPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents dataFilePathNameStatusBarPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents terminationStatusBarPanel As System.Windows.Forms.StatusBarPanel
    ''' <summary>
    ''' A ToolBarButton raises no Click event of its own, so WithEvents here binds only component
    ''' events such as Disposed; presses reach the form through the owning ToolBar's ButtonClick
    ''' event.
    ''' </summary>
    Friend WithEvents modeToolBarButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents fileOpenToolBarButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents computeToolBarButton As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' One of three ErrorProvider instances built in InitializeComponent, next to errorEnunciator
    ''' and infoEnunciator; each keeps its own message and icon per control, so one control can show
    ''' marks from several of them at once.
    ''' </summary>
    Friend WithEvents warningEnunciator As System.Windows.Forms.ErrorProvider

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.tipsTooltip = New System.Windows.Forms.ToolTip(Me.components)
        Me.operatorNameTextBox = New System.Windows.Forms.TextBox
        Me.testSessionDurationTextBox = New System.Windows.Forms.TextBox
        Me.meterPulsationTextBox = New System.Windows.Forms.TextBox
        Me.meterSizeTextBox = New System.Windows.Forms.TextBox
        Me.meterFlowRateTextBox = New System.Windows.Forms.TextBox
        Me.meterFlowingPressureTextBox = New System.Windows.Forms.TextBox
        Me.meterDPTextBox = New System.Windows.Forms.TextBox
        Me.meterOrificeCoefficientTextBox = New System.Windows.Forms.TextBox
        Me.stationLocationOneTextBox = New System.Windows.Forms.TextBox
        Me.stationNameTextBox = New System.Windows.Forms.TextBox
        Me.stationNumberTextBox = New System.Windows.Forms.TextBox
        Me.organizationZipTextBox = New System.Windows.Forms.TextBox
        Me.organizationStateTextBox = New System.Windows.Forms.TextBox
        Me.organizationCityTextBox = New System.Windows.Forms.TextBox
        Me.organizationAddressTextBox = New System.Windows.Forms.TextBox
        Me.organizationNameTextBox = New System.Windows.Forms.TextBox
        Me.annualSreCostLabel = New System.Windows.Forms.TextBox
        Me.annualSreFlowLabel = New System.Windows.Forms.TextBox
        Me.sreDPLabel = New System.Windows.Forms.TextBox
        Me.sreFlowLabel = New System.Windows.Forms.TextBox
        Me.srePercentLabel = New System.Windows.Forms.TextBox
        Me.peakFrequencyLabel = New System.Windows.Forms.TextBox
        Me.peakAmplitudeLabel = New System.Windows.Forms.TextBox
        Me.currentSreLabel = New System.Windows.Forms.TextBox
        Me.currentNegativeSreLabel = New System.Windows.Forms.TextBox
        Me.segmentSreLabel0 = New System.Windows.Forms.TextBox
        Me.directMountDPLabel = New System.Windows.Forms.TextBox
        Me.directMountFlowLabel = New System.Windows.Forms.TextBox
        Me.remoteMountDPLabel = New System.Windows.Forms.TextBox
        Me.remoteMountFlowLabel = New System.Windows.Forms.TextBox
        Me.gleDPLabel = New System.Windows.Forms.TextBox
        Me.gleFlowLabel = New System.Windows.Forms.TextBox
        Me.glePercentLabel = New System.Windows.Forms.TextBox
        Me.annualGleFlowLabel = New System.Windows.Forms.TextBox
        Me.gleCostLabel = New System.Windows.Forms.TextBox
        Me.currentDPLabel = New System.Windows.Forms.TextBox
        Me.currentGleLabel = New System.Windows.Forms.TextBox
        Me.calibrateCheckBox = New System.Windows.Forms.CheckBox
        Me.highPressureCalibrationButton = New System.Windows.Forms.Button
        Me.remoteMountSensorHighVoltageLabel = New System.Windows.Forms.Label
        Me.remoteMountSensorLowVoltageLabel = New System.Windows.Forms.Label
        Me.remoteMountSensorLowPressureLabel = New System.Windows.Forms.Label
        Me.remoteMountVoltageLabel = New System.Windows.Forms.Label
        Me.directMountSensorLowPressureLabel = New System.Windows.Forms.Label
        Me.directMountSensorLowVoltageLabel = New System.Windows.Forms.Label
        Me.directMountHighVoltageLabel = New System.Windows.Forms.Label
        Me.directMountVoltageLabel = New System.Windows.Forms.Label
        Me.acceptCalibrationButton = New System.Windows.Forms.Button
        Me.lowPressureCalibrationButton = New System.Windows.Forms.Button
        Me.SettingTabPage = New System.Windows.Forms.TabPage
        Me.setupPanelTipLabel = New System.Windows.Forms.Label
        Me.settingsTabControl = New System.Windows.Forms.TabControl
        Me.operatorTabPage = New System.Windows.Forms.TabPage
        Me.operatorSetupGroupBox = New System.Windows.Forms.GroupBox
        Me.operatorIdTextBox = New System.Windows.Forms.TextBox
        Me.operatorIdTextBoxLabel = New System.Windows.Forms.Label
        Me.operatorNameTextBoxLabel = New System.Windows.Forms.Label
        Me.operatorTipLabel = New System.Windows.Forms.Label
        Me.organizationTabPage = New System.Windows.Forms.TabPage
        Me.organizationSetupGroupBox = New System.Windows.Forms.GroupBox
        Me.organizationZipTextBoxLabel = New System.Windows.Forms.Label
        Me.organizationStateTextBoxLabel = New System.Windows.Forms.Label
        Me.organizationCityTextBoxLabel = New System.Windows.Forms.Label
        Me.organizationAddressTextBoxLabel = New System.Windows.Forms.Label
        Me.organizationNameTextBoxLabel = New System.Windows.Forms.Label
        Me.organizationTipLabel = New System.Windows.Forms.Label
        Me.stationTabPage = New System.Windows.Forms.TabPage
        Me.stationSetupGroupBox = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.stationGasPriceTextBox = New System.Windows.Forms.TextBox
        Me.stationGasPriceTextBoxLabel = New System.Windows.Forms.Label
        Me.stationLocationTwoTextBox = New System.Windows.Forms.TextBox
        Me.stationLocationTwoTextBoxLabel = New System.Windows.Forms.Label
        Me.stationLocationOneTextBoxLabel = New System.Windows.Forms.Label
        Me.stationNameTextBoxLabel = New System.Windows.Forms.Label
        Me.stationTipLabel = New System.Windows.Forms.Label
        Me.stationNumberTextBoxLabel = New System.Windows.Forms.Label
        Me.meterTabPage = New System.Windows.Forms.TabPage
        Me.meterSetupGroupBox = New System.Windows.Forms.GroupBox
        Me.meterNumberTextBox = New System.Windows.Forms.TextBox
        Me.meterNumberTextBoxLabel = New System.Windows.Forms.Label
        Me.meterPulsationTextBoxLabel = New System.Windows.Forms.Label
        Me.meterSizeTextBoxLabel = New System.Windows.Forms.Label
        Me.meterTipLabel = New System.Windows.Forms.Label
        Me.orificeCoefficientCalculateLabel = New System.Windows.Forms.Label
        Me.meterFlowingPressureTextBoxLabel = New System.Windows.Forms.Label
        Me.meterFlowRateTextBoxLabel = New System.Windows.Forms.Label
        Me.meterDPTextBoxLabel = New System.Windows.Forms.Label
        Me.meterOrificeCoefficientTextBoxLabel = New System.Windows.Forms.Label
        Me.testSettingTabPage = New System.Windows.Forms.TabPage
        Me.testSetupGroupBox = New System.Windows.Forms.GroupBox
        Me.restoreDefaultDescriptionButton = New System.Windows.Forms.Button
        Me.testDetailsTextBox = New System.Windows.Forms.TextBox
        Me.testTitleTextBox = New System.Windows.Forms.TextBox
        Me.testDetailsTextBoxLabel = New System.Windows.Forms.Label
        Me.testTitleTextBoxLabel = New System.Windows.Forms.Label
        Me.testSessionDurationTextBoxLabel = New System.Windows.Forms.Label
        Me.testTipLabel = New System.Windows.Forms.Label
        Me.optionsSttingsTabPage = New System.Windows.Forms.TabPage
        Me.optionsTabControl = New System.Windows.Forms.TabControl
        Me.programOptionsTabPage = New System.Windows.Forms.TabPage
        Me.programOptionsGroupBox = New System.Windows.Forms.GroupBox
        Me.usingDirectMountOnlyCheckBox = New System.Windows.Forms.CheckBox
        Me.browseParentFolderButton = New System.Windows.Forms.Button
        Me.parentDataFolderLabel = New System.Windows.Forms.TextBox
        Me.parentDataFolderLabelLabel = New System.Windows.Forms.Label
        Me.flowUnitsGroupBox = New System.Windows.Forms.GroupBox
        Me.mmcfRadioButton = New System.Windows.Forms.RadioButton
        Me.mcfRadioButton = New System.Windows.Forms.RadioButton
        Me.programOptionsTipsLabel = New System.Windows.Forms.Label
        Me.sreOptionsTabPage = New System.Windows.Forms.TabPage
        Me.sreOptionsGroupBox = New System.Windows.Forms.GroupBox
        Me.openSpectrumPropertiesButton = New System.Windows.Forms.Button
        Me.openSpectrumChartPropertiesButton = New System.Windows.Forms.Button
        Me.openDpSignelChartPropertiesButton = New System.Windows.Forms.Button
        Me.sreOptionsTipsLabel = New System.Windows.Forms.Label
        Me.gleOptionsTabPage = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.openGleChartPropertiesButton = New System.Windows.Forms.Button
        Me.openDpChartPropertiesButton = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.calibrationTabPage = New System.Windows.Forms.TabPage
        Me.calibrationGroupBox = New System.Windows.Forms.Panel
        Me.calibrationControlPanel = New System.Windows.Forms.Panel
        Me.remoteMountCalGroupBox = New System.Windows.Forms.GroupBox
        Me.remoteMountHighPressureTextBox = New System.Windows.Forms.TextBox
        Me.remoteMountLowPointMeasuredLabel = New System.Windows.Forms.Label
        Me.remoteMountHighPointMeasuredLabel = New System.Windows.Forms.Label
        Me.remoteMountMeasuredLabel = New System.Windows.Forms.Label
        Me.remoteMountVoltageLabelLabel = New System.Windows.Forms.Label
        Me.remoteMountCurrentDPLabelLabel = New System.Windows.Forms.Label
        Me.remoteMountLowPressureLabel = New System.Windows.Forms.Label
        Me.remoteMountHighPressureLabelLabel = New System.Windows.Forms.Label
        Me.remoteMountHighVoltageLabelLabel = New System.Windows.Forms.Label
        Me.remoteMountHighPressureLabel = New System.Windows.Forms.Label
        Me.remoteMountCurrentDPLabel = New System.Windows.Forms.Label
        Me.directMountCalGroupBox = New System.Windows.Forms.GroupBox
        Me.directMountHighPressureTextBox = New System.Windows.Forms.TextBox
        Me.directMountLowPointMeasuredLabel = New System.Windows.Forms.Label
        Me.directMountVoltageLabelLabel = New System.Windows.Forms.Label
        Me.directMountLowPressureLabel = New System.Windows.Forms.Label
        Me.directMountHighPressureLabel = New System.Windows.Forms.Label
        Me.directMountHighVoltageLabelLabel = New System.Windows.Forms.Label
        Me.directMountHighPressureLabelLabel = New System.Windows.Forms.Label
        Me.directMountCurrentDPLabel = New System.Windows.Forms.Label
        Me.directMountCurrentDPLabelLabel = New System.Windows.Forms.Label
        Me.directMountSpanCalMeasuredLabel = New System.Windows.Forms.Label
        Me.directMountHighPointMeasuredLabel = New System.Windows.Forms.Label
        Me.calibrationTipLabel = New System.Windows.Forms.Label
        Me.gleTabPage = New System.Windows.Forms.TabPage
        Me.gleSignalPanel = New System.Windows.Forms.Panel
        Me.gleChartPanel = New mellarex.Drawing.ChartControl
        Me.dpChartPanel = New mellarex.Drawing.ChartControl
        Me.gleResultsPanel = New System.Windows.Forms.Panel
        Me.gleResultsGroupBox = New System.Windows.Forms.GroupBox
        Me.gleWhiteLineLabel = New System.Windows.Forms.Label
        Me.gleGrayLineLabel = New System.Windows.Forms.Label
        Me.directMountDPLabelLabel = New System.Windows.Forms.Label
        Me.directMountFlowLabelLabel = New System.Windows.Forms.Label
        Me.directMountGleLabel = New System.Windows.Forms.Label
        Me.remoteMountGleLabel = New System.Windows.Forms.Label
        Me.gleLabelLabel = New System.Windows.Forms.Label
        Me.percentGleLabelLabel = New System.Windows.Forms.Label
        Me.annualGleFlowLabelLabel = New System.Windows.Forms.Label
        Me.gleCostLabelLabel = New System.Windows.Forms.Label
        Me.annualGleLabel = New System.Windows.Forms.Label
        Me.currentGleGroupBox = New System.Windows.Forms.GroupBox
        Me.currentDPLabelLabel = New System.Windows.Forms.Label
        Me.currentGleLabelLabel = New System.Windows.Forms.Label
        Me.emptyGleTabLabel = New System.Windows.Forms.Label
        Me.sreTabPage = New System.Windows.Forms.TabPage
        Me.sreSignalPanel = New System.Windows.Forms.Panel
        Me.SpectrumChartPanel = New mellarex.Drawing.ChartControl
        Me.scopeChartPanel = New mellarex.Drawing.ChartControl
        Me.sreResultsPanel = New System.Windows.Forms.Panel
        Me.sreSegmentsGroupBox = New System.Windows.Forms.GroupBox
        Me.segmentSreLabel9Label = New System.Windows.Forms.Label
        Me.segmentSreLabel8Label = New System.Windows.Forms.Label
        Me.segmentSreLabel7Label = New System.Windows.Forms.Label
        Me.segmentSreLabel6Label = New System.Windows.Forms.Label
        Me.segmentSreLabel5Label = New System.Windows.Forms.Label
        Me.segmentSreLabel9 = New System.Windows.Forms.TextBox
        Me.segmentSreLabel8 = New System.Windows.Forms.TextBox
        Me.segmentSreLabel7 = New System.Windows.Forms.TextBox
        Me.segmentSreLabel6 = New System.Windows.Forms.TextBox
        Me.segmentSreLabel5 = New System.Windows.Forms.TextBox
        Me.segmentSreLabel4Label = New System.Windows.Forms.Label
        Me.segmentSreLabel3Label = New System.Windows.Forms.Label
        Me.segmentSreLabel2Label = New System.Windows.Forms.Label
        Me.segmentSreLabel1Label = New System.Windows.Forms.Label
        Me.segmentSreLabel0Label = New System.Windows.Forms.Label
        Me.segmentSreLabel4 = New System.Windows.Forms.TextBox
        Me.segmentSreLabel3 = New System.Windows.Forms.TextBox
        Me.segmentSreLabel2 = New System.Windows.Forms.TextBox
        Me.segmentSreLabel1 = New System.Windows.Forms.TextBox
        Me.currentSreGroupBox = New System.Windows.Forms.GroupBox
        Me.currentNegativeSreLabelLabel = New System.Windows.Forms.Label
        Me.currentSreLabelLabel = New System.Windows.Forms.Label
        Me.sreResultsGroupBox = New System.Windows.Forms.GroupBox
        Me.sreWhiteLineLabel = New System.Windows.Forms.Label
        Me.sreGrayLineLabel = New System.Windows.Forms.Label
        Me.pulsationWhiteLineLabel = New System.Windows.Forms.Label
        Me.pulsationGrayLineLabel = New System.Windows.Forms.Label
        Me.annualSreCostLabelLabel = New System.Windows.Forms.Label
        Me.annualSreFlowLabelLabel = New System.Windows.Forms.Label
        Me.peakFrequencyLabelLabel = New System.Windows.Forms.Label
        Me.peakAmplitudeLabelLabel = New System.Windows.Forms.Label
        Me.sreDPLabelLabel = New System.Windows.Forms.Label
        Me.sreFlowLabelLabel = New System.Windows.Forms.Label
        Me.srePercentLabelLabel = New System.Windows.Forms.Label
        Me.peakPulsationLabelLabel = New System.Windows.Forms.Label
        Me.annualSreCaptionLabel = New System.Windows.Forms.Label
        Me.emptySreTabLabel = New System.Windows.Forms.Label
        Me.testStatusBar = New System.Windows.Forms.StatusBar
        Me.operatorStatusBarPanel = New System.Windows.Forms.StatusBarPanel
        Me.organizationStatusBarPanel = New System.Windows.Forms.StatusBarPanel
        Me.stationNameStatusBarPanel = New System.Windows.Forms.StatusBarPanel
        Me.stationLocationStatusBarPanel = New System.Windows.Forms.StatusBarPanel
        Me.gasPriceStatusBarPanel = New System.Windows.Forms.StatusBarPanel
        Me.notesMessageList = New mellarex.Support.WinForms.MessageListBox
        Me.stripChartTabPage = New System.Windows.Forms.TabPage
        Me.voltageStripChart = New mellarex.Drivers.OpenLayers.Easy.StripChartAnalogInput
        Me.stripChartTabPanelTipLabel = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.mainTabControl = New System.Windows.Forms.TabControl
        Me.messagesTabPage = New System.Windows.Forms.TabPage
        Me.mainStatusBar = New System.Windows.Forms.StatusBar
        Me.statusStatusBarPanel = New System.Windows.Forms.StatusBarPanel
        Me.dataFilePathNameStatusBarPanel = New System.Windows.Forms.StatusBarPanel
        Me.supplyVoltageStatusBarPanel = New System.Windows.Forms.StatusBarPanel
        Me.terminationStatusBarPanel = New System.Windows.Forms.StatusBarPanel
        Me.errorEnunciator = New System.Windows.Forms.ErrorProvider
        Me.VisualStyleProvider1 = New Skybound.VisualStyles.VisualStyleProvider
        Me.toolBarPanel = New System.Windows.Forms.Panel
        Me.mainToolBar = New System.Windows.Forms.ToolBar
        Me.modeToolBarButton = New System.Windows.Forms.ToolBarButton
        Me.fileOpenToolBarButton = New System.Windows.Forms.ToolBarButton
        Me.separatorOneToolBarButton = New System.Windows.Forms.ToolBarButton
        Me.computeToolBarButton = New System.Windows.Forms.ToolBarButton
        Me.printToolBarButton = New System.Windows.Forms.ToolBarButton
        Me.captionToolBarButton = New System.Windows.Forms.ToolBarButton
        Me.separatorTwoToolBarButton = New System.Windows.Forms.ToolBarButton
        Me.sreToolBarButton = New System.Windows.Forms.ToolBarButton
        Me.gleToolBarButton = New System.Windows.Forms.ToolBarButton
        Me.biasToolBarButton = New System.Windows.Forms.ToolBarButton
        Me.noiseToolBarButton = New System.Windows.Forms.ToolBarButton
        Me.separatorThreeToolBarButton = New System.Windows.Forms.ToolBarButton
        Me.startStopToolBarButton = New System.Windows.Forms.ToolBarButton
        Me.infoEnunciator = New System.Windows.Forms.ErrorProvider
        Me.warningEnunciator = New System.Windows.Forms.ErrorProvider
        Me.SettingTabPage.SuspendLayout()
        Me.settingsTabControl.SuspendLayout()
        Me.operatorTabPage.SuspendLayout()
        Me.operatorSetupGroupBox.SuspendLayout()
        Me.organizationTabPage.SuspendLayout()
        Me.organizationSetupGroupBox.SuspendLayout()
        Me.stationTabPage.SuspendLayout()
        Me.stationSetupGroupBox.SuspendLayout()
        Me.meterTabPage.SuspendLayout()
        Me.meterSetupGroupBox.SuspendLayout()
        Me.testSettingTabPage.SuspendLayout()
        Me.testSetupGroupBox.SuspendLayout()
        Me.optionsSttingsTabPage.SuspendLayout()
        Me.optionsTabControl.SuspendLayout()
        Me.programOptionsTabPage.SuspendLayout()
        Me.programOptionsGroupBox.SuspendLayout()
        Me.flowUnitsGroupBox.SuspendLayout()
        Me.sreOptionsTabPage.SuspendLayout()
        Me.sreOptionsGroupBox.SuspendLayout()
        Me.gleOptionsTabPage.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.calibrationTabPage.SuspendLayout()
        Me.calibrationGroupBox.SuspendLayout()
        Me.calibrationControlPanel.SuspendLayout()
        Me.remoteMountCalGroupBox.SuspendLayout()
        Me.directMountCalGroupBox.SuspendLayout()
        Me.gleTabPage.SuspendLayout()
        Me.gleSignalPanel.SuspendLayout()
        Me.gleResultsPanel.SuspendLayout()
        Me.gleResultsGroupBox.SuspendLayout()
        Me.currentGleGroupBox.SuspendLayout()
        Me.sreTabPage.SuspendLayout()
        Me.sreSignalPanel.SuspendLayout()
        Me.sreResultsPanel.SuspendLayout()
        Me.sreSegmentsGroupBox.SuspendLayout()
        Me.currentSreGroupBox.SuspendLayout()
        Me.sreResultsGroupBox.SuspendLayout()
        CType(Me.operatorStatusBarPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.organizationStatusBarPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.stationNameStatusBarPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.stationLocationStatusBarPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gasPriceStatusBarPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.stripChartTabPage.SuspendLayout()
        Me.mainTabControl.SuspendLayout()
        Me.messagesTabPage.SuspendLayout()
        CType(Me.statusStatusBarPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dataFilePathNameStatusBarPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.supplyVoltageStatusBarPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.terminationStatusBarPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.toolBarPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'operatorNameTextBox
        '
        Me.operatorNameTextBox.AcceptsReturn = True
        Me.operatorNameTextBox.AutoSize = False
        Me.operatorNameTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.operatorNameTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.operatorNameTextBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.operatorNameTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.operatorNameTextBox.Location = New System.Drawing.Point(68, 28)
        Me.operatorNameTextBox.MaxLength = 50
        Me.operatorNameTextBox.Name = "operatorNameTextBox"
        Me.operatorNameTextBox.Size = New System.Drawing.Size(333, 25)
        Me.operatorNameTextBox.TabIndex = 1
        Me.operatorNameTextBox.Text = ""
        Me.tipsTooltip.SetToolTip(Me.operatorNameTextBox, "Enter a name to identify the person who conducted this test")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.operatorNameTextBox, True)
        '
        'testSessionDurationTextBox
        '
        Me.testSessionDurationTextBox.AcceptsReturn = True
        Me.testSessionDurationTextBox.AutoSize = False
        Me.testSessionDurationTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.testSessionDurationTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.testSessionDurationTextBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.testSessionDurationTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.testSessionDurationTextBox.Location = New System.Drawing.Point(224, 24)
        Me.testSessionDurationTextBox.MaxLength = 0
        Me.testSessionDurationTextBox.Name = "testSessionDurationTextBox"
        Me.testSessionDurationTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.testSessionDurationTextBox.Size = New System.Drawing.Size(64, 24)
        Me.testSessionDurationTextBox.TabIndex = 2
        Me.testSessionDurationTextBox.Text = "Text1"
        Me.tipsTooltip.SetToolTip(Me.testSessionDurationTextBox, "Data collection time in seconds")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.testSessionDurationTextBox, True)
        '
        'meterPulsationTextBox
        '
        Me.meterPulsationTextBox.AcceptsReturn = True
        Me.meterPulsationTextBox.AutoSize = False
        Me.meterPulsationTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.meterPulsationTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.meterPulsationTextBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.meterPulsationTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.meterPulsationTextBox.Location = New System.Drawing.Point(304, 174)
        Me.meterPulsationTextBox.MaxLength = 1000
        Me.meterPulsationTextBox.Multiline = True
        Me.meterPulsationTextBox.Name = "meterPulsationTextBox"
        Me.meterPulsationTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.meterPulsationTextBox.Size = New System.Drawing.Size(312, 86)
        Me.meterPulsationTextBox.TabIndex = 13
        Me.meterPulsationTextBox.Text = "Text1"
        Me.tipsTooltip.SetToolTip(Me.meterPulsationTextBox, "Describe the pulsation source")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.meterPulsationTextBox, True)
        '
        'meterSizeTextBox
        '
        Me.meterSizeTextBox.AcceptsReturn = True
        Me.meterSizeTextBox.AutoSize = False
        Me.meterSizeTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.meterSizeTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.meterSizeTextBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.meterSizeTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.meterSizeTextBox.Location = New System.Drawing.Point(304, 124)
        Me.meterSizeTextBox.MaxLength = 12
        Me.meterSizeTextBox.Name = "meterSizeTextBox"
        Me.meterSizeTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.meterSizeTextBox.Size = New System.Drawing.Size(120, 24)
        Me.meterSizeTextBox.TabIndex = 9
        Me.meterSizeTextBox.Text = "Text1"
        Me.tipsTooltip.SetToolTip(Me.meterSizeTextBox, "Diameter of meter tube")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.meterSizeTextBox, True)
        '
        'meterFlowRateTextBox
        '
        Me.meterFlowRateTextBox.AcceptsReturn = True
        Me.meterFlowRateTextBox.AutoSize = False
        Me.meterFlowRateTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.meterFlowRateTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.meterFlowRateTextBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.meterFlowRateTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.meterFlowRateTextBox.Location = New System.Drawing.Point(304, 49)
        Me.meterFlowRateTextBox.MaxLength = 12
        Me.meterFlowRateTextBox.Name = "meterFlowRateTextBox"
        Me.meterFlowRateTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.meterFlowRateTextBox.Size = New System.Drawing.Size(120, 24)
        Me.meterFlowRateTextBox.TabIndex = 3
        Me.meterFlowRateTextBox.Text = "Text1"
        Me.tipsTooltip.SetToolTip(Me.meterFlowRateTextBox, "Observed flow in this station")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.meterFlowRateTextBox, True)
        '
        'meterFlowingPressureTextBox
        '
        Me.meterFlowingPressureTextBox.AcceptsReturn = True
        Me.meterFlowingPressureTextBox.AutoSize = False
        Me.meterFlowingPressureTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.meterFlowingPressureTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.meterFlowingPressureTextBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.meterFlowingPressureTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.meterFlowingPressureTextBox.Location = New System.Drawing.Point(304, 74)
        Me.meterFlowingPressureTextBox.MaxLength = 12
        Me.meterFlowingPressureTextBox.Name = "meterFlowingPressureTextBox"
        Me.meterFlowingPressureTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.meterFlowingPressureTextBox.Size = New System.Drawing.Size(120, 24)
        Me.meterFlowingPressureTextBox.TabIndex = 5
        Me.meterFlowingPressureTextBox.Text = "Text1"
        Me.tipsTooltip.SetToolTip(Me.meterFlowingPressureTextBox, "Observed flowing pressure in this station")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.meterFlowingPressureTextBox, True)
        '
        'meterDPTextBox
        '
        Me.meterDPTextBox.AcceptsReturn = True
        Me.meterDPTextBox.AutoSize = False
        Me.meterDPTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.meterDPTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.meterDPTextBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.meterDPTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.meterDPTextBox.Location = New System.Drawing.Point(304, 99)
        Me.meterDPTextBox.MaxLength = 12
        Me.meterDPTextBox.Name = "meterDPTextBox"
        Me.meterDPTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.meterDPTextBox.Size = New System.Drawing.Size(120, 24)
        Me.meterDPTextBox.TabIndex = 7
        Me.meterDPTextBox.Text = "Text1"
        Me.tipsTooltip.SetToolTip(Me.meterDPTextBox, "Observed differential pressure in this station")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.meterDPTextBox, True)
        '
        'meterOrificeCoefficientTextBox
        '
        Me.meterOrificeCoefficientTextBox.AcceptsReturn = True
        Me.meterOrificeCoefficientTextBox.AutoSize = False
        Me.meterOrificeCoefficientTextBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.meterOrificeCoefficientTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.meterOrificeCoefficientTextBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.meterOrificeCoefficientTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.meterOrificeCoefficientTextBox.Location = New System.Drawing.Point(304, 149)
        Me.meterOrificeCoefficientTextBox.MaxLength = 12
        Me.meterOrificeCoefficientTextBox.Name = "meterOrificeCoefficientTextBox"
        Me.meterOrificeCoefficientTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.meterOrificeCoefficientTextBox.Size = New System.Drawing.Size(120, 24)
        Me.meterOrificeCoefficientTextBox.TabIndex = 11
        Me.meterOrificeCoefficientTextBox.Text = "Text1"
        Me.tipsTooltip.SetToolTip(Me.meterOrificeCoefficientTextBox, "The hourly orifice coefficient is the conversion coefficient from measured pressu" & _
                "re differential to flow rate.")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.meterOrificeCoefficientTextBox, True)
        '
        'stationLocationOneTextBox
        '
        Me.stationLocationOneTextBox.AcceptsReturn = True
        Me.stationLocationOneTextBox.AutoSize = False
        Me.stationLocationOneTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.stationLocationOneTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.stationLocationOneTextBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stationLocationOneTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.stationLocationOneTextBox.Location = New System.Drawing.Point(130, 60)
        Me.stationLocationOneTextBox.MaxLength = 50
        Me.stationLocationOneTextBox.Name = "stationLocationOneTextBox"
        Me.stationLocationOneTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.stationLocationOneTextBox.Size = New System.Drawing.Size(341, 24)
        Me.stationLocationOneTextBox.TabIndex = 3
        Me.stationLocationOneTextBox.Text = "Text1"
        Me.tipsTooltip.SetToolTip(Me.stationLocationOneTextBox, "Enter location information for the station")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.stationLocationOneTextBox, True)
        '
        'stationNameTextBox
        '
        Me.stationNameTextBox.AcceptsReturn = True
        Me.stationNameTextBox.AutoSize = False
        Me.stationNameTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.stationNameTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.stationNameTextBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stationNameTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.stationNameTextBox.Location = New System.Drawing.Point(130, 28)
        Me.stationNameTextBox.MaxLength = 50
        Me.stationNameTextBox.Name = "stationNameTextBox"
        Me.stationNameTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.stationNameTextBox.Size = New System.Drawing.Size(341, 24)
        Me.stationNameTextBox.TabIndex = 1
        Me.stationNameTextBox.Text = "Text1"
        Me.tipsTooltip.SetToolTip(Me.stationNameTextBox, "Station name")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.stationNameTextBox, True)
        '
        'stationNumberTextBox
        '
        Me.stationNumberTextBox.AcceptsReturn = True
        Me.stationNumberTextBox.AutoSize = False
        Me.stationNumberTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.stationNumberTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.stationNumberTextBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stationNumberTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.stationNumberTextBox.Location = New System.Drawing.Point(130, 124)
        Me.stationNumberTextBox.MaxLength = 50
        Me.stationNumberTextBox.Name = "stationNumberTextBox"
        Me.stationNumberTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.stationNumberTextBox.Size = New System.Drawing.Size(121, 24)
        Me.stationNumberTextBox.TabIndex = 7
        Me.stationNumberTextBox.Text = ""
        Me.tipsTooltip.SetToolTip(Me.stationNumberTextBox, "Station number (alphanumeric)")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.stationNumberTextBox, True)
        '
        'organizationZipTextBox
        '
        Me.organizationZipTextBox.AcceptsReturn = True
        Me.organizationZipTextBox.AutoSize = False
        Me.organizationZipTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.organizationZipTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.organizationZipTextBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.organizationZipTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.organizationZipTextBox.Location = New System.Drawing.Point(98, 156)
        Me.organizationZipTextBox.MaxLength = 50
        Me.organizationZipTextBox.Name = "organizationZipTextBox"
        Me.organizationZipTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.organizationZipTextBox.Size = New System.Drawing.Size(136, 24)
        Me.organizationZipTextBox.TabIndex = 9
        Me.organizationZipTextBox.Text = "Text1"
        Me.tipsTooltip.SetToolTip(Me.organizationZipTextBox, "Postal code of the organization")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.organizationZipTextBox, True)
        '
        'organizationStateTextBox
        '
        Me.organizationStateTextBox.AcceptsReturn = True
        Me.organizationStateTextBox.AutoSize = False
        Me.organizationStateTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.organizationStateTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.organizationStateTextBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.organizationStateTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.organizationStateTextBox.Location = New System.Drawing.Point(98, 124)
        Me.organizationStateTextBox.MaxLength = 50
        Me.organizationStateTextBox.Name = "organizationStateTextBox"
        Me.organizationStateTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.organizationStateTextBox.Size = New System.Drawing.Size(252, 24)
        Me.organizationStateTextBox.TabIndex = 7
        Me.organizationStateTextBox.Text = "Text1"
        Me.tipsTooltip.SetToolTip(Me.organizationStateTextBox, "State where the organization is located")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.organizationStateTextBox, True)
        '
        'organizationCityTextBox
        '
        Me.organizationCityTextBox.AcceptsReturn = True
        Me.organizationCityTextBox.AutoSize = False
        Me.organizationCityTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.organizationCityTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.organizationCityTextBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.organizationCityTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.organizationCityTextBox.Location = New System.Drawing.Point(98, 92)
        Me.organizationCityTextBox.MaxLength = 50
        Me.organizationCityTextBox.Name = "organizationCityTextBox"
        Me.organizationCityTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.organizationCityTextBox.Size = New System.Drawing.Size(252, 24)
        Me.organizationCityTextBox.TabIndex = 5
        Me.organizationCityTextBox.Text = "Text1"
        Me.tipsTooltip.SetToolTip(Me.organizationCityTextBox, "City where the organization is located")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.organizationCityTextBox, True)
        '
        'organizationAddressTextBox
        '
        Me.organizationAddressTextBox.AcceptsReturn = True
        Me.organizationAddressTextBox.AutoSize = False
        Me.organizationAddressTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.organizationAddressTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.organizationAddressTextBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.organizationAddressTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.organizationAddressTextBox.Location = New System.Drawing.Point(98, 60)
        Me.organizationAddressTextBox.MaxLength = 50
        Me.organizationAddressTextBox.Name = "organizationAddressTextBox"
        Me.organizationAddressTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.organizationAddressTextBox.Size = New System.Drawing.Size(432, 24)
        Me.organizationAddressTextBox.TabIndex = 3
        Me.organizationAddressTextBox.Text = "Text1"
        Me.tipsTooltip.SetToolTip(Me.organizationAddressTextBox, "Street address")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.organizationAddressTextBox, True)
        '
        'organizationNameTextBox
        '
        Me.organizationNameTextBox.AcceptsReturn = True
        Me.organizationNameTextBox.AutoSize = False
        Me.organizationNameTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.organizationNameTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.organizationNameTextBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.organizationNameTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.organizationNameTextBox.Location = New System.Drawing.Point(98, 28)
        Me.organizationNameTextBox.MaxLength = 50
        Me.organizationNameTextBox.Name = "organizationNameTextBox"
        Me.organizationNameTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.organizationNameTextBox.Size = New System.Drawing.Size(432, 24)
        Me.organizationNameTextBox.TabIndex = 1
        Me.organizationNameTextBox.Text = ""
        Me.tipsTooltip.SetToolTip(Me.organizationNameTextBox, "Name of the organization")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.organizationNameTextBox, True)
        '
        'annualSreCostLabel
        '
        Me.annualSreCostLabel.BackColor = System.Drawing.SystemColors.Control
        Me.annualSreCostLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.annualSreCostLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.annualSreCostLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.annualSreCostLabel.Location = New System.Drawing.Point(64, 203)
        Me.annualSreCostLabel.Name = "annualSreCostLabel"
        Me.annualSreCostLabel.ReadOnly = True
        Me.annualSreCostLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.annualSreCostLabel.Size = New System.Drawing.Size(128, 26)
        Me.annualSreCostLabel.TabIndex = 89
        Me.annualSreCostLabel.Text = "$5,072"
        Me.annualSreCostLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.tipsTooltip.SetToolTip(Me.annualSreCostLabel, "Estimated annual cost of SRE errors")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.annualSreCostLabel, True)
        '
        'annualSreFlowLabel
        '
        Me.annualSreFlowLabel.BackColor = System.Drawing.SystemColors.Control
        Me.annualSreFlowLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.annualSreFlowLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.annualSreFlowLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.annualSreFlowLabel.Location = New System.Drawing.Point(64, 176)
        Me.annualSreFlowLabel.Name = "annualSreFlowLabel"
        Me.annualSreFlowLabel.ReadOnly = True
        Me.annualSreFlowLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.annualSreFlowLabel.Size = New System.Drawing.Size(128, 26)
        Me.annualSreFlowLabel.TabIndex = 87
        Me.annualSreFlowLabel.Text = "3.623"
        Me.annualSreFlowLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.tipsTooltip.SetToolTip(Me.annualSreFlowLabel, "Estimated annual flow due to SRE error")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.annualSreFlowLabel, True)
        '
        'sreDPLabel
        '
        Me.sreDPLabel.BackColor = System.Drawing.SystemColors.Control
        Me.sreDPLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.sreDPLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sreDPLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.sreDPLabel.Location = New System.Drawing.Point(57, 37)
        Me.sreDPLabel.Name = "sreDPLabel"
        Me.sreDPLabel.ReadOnly = True
        Me.sreDPLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sreDPLabel.Size = New System.Drawing.Size(54, 22)
        Me.sreDPLabel.TabIndex = 81
        Me.sreDPLabel.Text = "31.5"
        Me.sreDPLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.tipsTooltip.SetToolTip(Me.sreDPLabel, "Average pressure differential")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.sreDPLabel, True)
        '
        'sreFlowLabel
        '
        Me.sreFlowLabel.BackColor = System.Drawing.SystemColors.Control
        Me.sreFlowLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.sreFlowLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sreFlowLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.sreFlowLabel.Location = New System.Drawing.Point(116, 37)
        Me.sreFlowLabel.Name = "sreFlowLabel"
        Me.sreFlowLabel.ReadOnly = True
        Me.sreFlowLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sreFlowLabel.Size = New System.Drawing.Size(76, 22)
        Me.sreFlowLabel.TabIndex = 80
        Me.sreFlowLabel.Text = "144.36"
        Me.sreFlowLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.tipsTooltip.SetToolTip(Me.sreFlowLabel, "Average flow")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.sreFlowLabel, True)
        '
        'srePercentLabel
        '
        Me.srePercentLabel.BackColor = System.Drawing.SystemColors.Control
        Me.srePercentLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.srePercentLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.srePercentLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.srePercentLabel.Location = New System.Drawing.Point(116, 60)
        Me.srePercentLabel.Name = "srePercentLabel"
        Me.srePercentLabel.ReadOnly = True
        Me.srePercentLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.srePercentLabel.Size = New System.Drawing.Size(76, 22)
        Me.srePercentLabel.TabIndex = 79
        Me.srePercentLabel.Text = "0.007"
        Me.srePercentLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.tipsTooltip.SetToolTip(Me.srePercentLabel, "Average SRE error during the test")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.srePercentLabel, True)
        '
        'peakFrequencyLabel
        '
        Me.peakFrequencyLabel.BackColor = System.Drawing.SystemColors.Control
        Me.peakFrequencyLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.peakFrequencyLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.peakFrequencyLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.peakFrequencyLabel.Location = New System.Drawing.Point(112, 130)
        Me.peakFrequencyLabel.Name = "peakFrequencyLabel"
        Me.peakFrequencyLabel.ReadOnly = True
        Me.peakFrequencyLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.peakFrequencyLabel.Size = New System.Drawing.Size(80, 22)
        Me.peakFrequencyLabel.TabIndex = 77
        Me.peakFrequencyLabel.Text = "120.5"
        Me.peakFrequencyLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.tipsTooltip.SetToolTip(Me.peakFrequencyLabel, "Frequency of the highest pulsation peak")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.peakFrequencyLabel, True)
        '
        'peakAmplitudeLabel
        '
        Me.peakAmplitudeLabel.BackColor = System.Drawing.SystemColors.Control
        Me.peakAmplitudeLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.peakAmplitudeLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.peakAmplitudeLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.peakAmplitudeLabel.Location = New System.Drawing.Point(112, 107)
        Me.peakAmplitudeLabel.Name = "peakAmplitudeLabel"
        Me.peakAmplitudeLabel.ReadOnly = True
        Me.peakAmplitudeLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.peakAmplitudeLabel.Size = New System.Drawing.Size(80, 22)
        Me.peakAmplitudeLabel.TabIndex = 76
        Me.peakAmplitudeLabel.Text = "1.32"
        Me.peakAmplitudeLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.tipsTooltip.SetToolTip(Me.peakAmplitudeLabel, "Amplitude of the highest pulsation peak")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.peakAmplitudeLabel, True)
        '
        'currentSreLabel
        '
        Me.currentSreLabel.BackColor = System.Drawing.SystemColors.Control
        Me.currentSreLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.currentSreLabel.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.currentSreLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.currentSreLabel.Location = New System.Drawing.Point(32, 34)
        Me.currentSreLabel.Name = "currentSreLabel"
        Me.currentSreLabel.ReadOnly = True
        Me.currentSreLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.currentSreLabel.Size = New System.Drawing.Size(140, 44)
        Me.currentSreLabel.TabIndex = 73
        Me.currentSreLabel.Text = ""
        Me.currentSreLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
        InitializeComponentPart7()
    End Sub

#End Region

End Class

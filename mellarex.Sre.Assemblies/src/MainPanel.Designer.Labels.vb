' Declares the Windows Forms controls that belong to the MainPanel form: caption and tip labels,
' setup group boxes, result and calibration panels, four chart controls and an image list. Every
' field is Friend, so any code in the same assembly can reach it. Every field is also WithEvents,
' so methods elsewhere in the class can attach to its events with a Handles clause. A field holds
' Nothing until a control instance is assigned to it, and any Handles-bound wiring follows
' whichever instance the field currently holds.
#Region " imports "

Imports mellarex.Drawing

#End Region

Partial Class MainPanel
    Inherits System.Windows.Forms.Form

#Region " Form Overrides "

    ''' <summary>
    ''' Assigning a new control to any of these WithEvents fields detaches Handles-bound handlers
    ''' from the old control and attaches them to the new one, so a label replaced at run time keeps
    ''' its handlers.
    ''' </summary>
    Friend WithEvents meterPulsationTextBoxLabel As System.Windows.Forms.Label
    Friend WithEvents meterSizeTextBoxLabel As System.Windows.Forms.Label
    Friend WithEvents meterTipLabel As System.Windows.Forms.Label
    Friend WithEvents testSessionDurationTextBoxLabel As System.Windows.Forms.Label
    Friend WithEvents testTipLabel As System.Windows.Forms.Label
    Friend WithEvents remoteMountHighPressureLabelLabel As System.Windows.Forms.Label
    Friend WithEvents remoteMountHighVoltageLabelLabel As System.Windows.Forms.Label
    Friend WithEvents directMountHighVoltageLabelLabel As System.Windows.Forms.Label
    Friend WithEvents directMountHighPressureLabelLabel As System.Windows.Forms.Label
    Friend WithEvents calibrationTipLabel As System.Windows.Forms.Label
    Friend WithEvents directMountDPLabelLabel As System.Windows.Forms.Label
    Friend WithEvents directMountFlowLabelLabel As System.Windows.Forms.Label
    Friend WithEvents directMountGleLabel As System.Windows.Forms.Label
    Friend WithEvents remoteMountGleLabel As System.Windows.Forms.Label
    Friend WithEvents gleLabelLabel As System.Windows.Forms.Label
    Friend WithEvents percentGleLabelLabel As System.Windows.Forms.Label
    Friend WithEvents annualGleFlowLabelLabel As System.Windows.Forms.Label
    Friend WithEvents gleCostLabelLabel As System.Windows.Forms.Label
    Friend WithEvents annualSreCostLabelLabel As System.Windows.Forms.Label
    Friend WithEvents annualSreFlowLabelLabel As System.Windows.Forms.Label
    Friend WithEvents peakFrequencyLabelLabel As System.Windows.Forms.Label
    Friend WithEvents peakAmplitudeLabelLabel As System.Windows.Forms.Label
    Friend WithEvents sreDPLabelLabel As System.Windows.Forms.Label
    Friend WithEvents sreFlowLabelLabel As System.Windows.Forms.Label
    Friend WithEvents srePercentLabelLabel As System.Windows.Forms.Label
    Friend WithEvents peakPulsationLabelLabel As System.Windows.Forms.Label
    Friend WithEvents currentNegativeSreLabelLabel As System.Windows.Forms.Label
    Friend WithEvents currentSreLabelLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' The ten segment labels, numbered 9 down to 0, are separate fields rather than an array, so
    ''' code that needs them by index has to list each field itself.
    ''' </summary>
    Friend WithEvents segmentSreLabel9Label As System.Windows.Forms.Label
    Friend WithEvents segmentSreLabel8Label As System.Windows.Forms.Label
    Friend WithEvents segmentSreLabel7Label As System.Windows.Forms.Label
    Friend WithEvents segmentSreLabel6Label As System.Windows.Forms.Label
    Friend WithEvents segmentSreLabel5Label As System.Windows.Forms.Label
    Friend WithEvents segmentSreLabel4Label As System.Windows.Forms.Label
    Friend WithEvents segmentSreLabel3Label As System.Windows.Forms.Label
    Friend WithEvents segmentSreLabel2Label As System.Windows.Forms.Label
    Friend WithEvents segmentSreLabel1Label As System.Windows.Forms.Label
    Friend WithEvents segmentSreLabel0Label As System.Windows.Forms.Label
    ''' <summary>
    ''' The five setup containers are GroupBox controls, so each draws a framed caption around the
    ''' controls placed inside it.
    ''' </summary>
    Friend WithEvents operatorSetupGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents organizationSetupGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents stationSetupGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents meterSetupGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents testSetupGroupBox As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Despite its name, this field is declared as a Panel, not a GroupBox, so only Panel members
    ''' are reachable through it and it draws no caption frame.
    ''' </summary>
    Friend WithEvents calibrationGroupBox As System.Windows.Forms.Panel
    Friend WithEvents gleWhiteLineLabel As System.Windows.Forms.Label
    Friend WithEvents gleGrayLineLabel As System.Windows.Forms.Label
    Friend WithEvents sreWhiteLineLabel As System.Windows.Forms.Label
    Friend WithEvents sreGrayLineLabel As System.Windows.Forms.Label
    Friend WithEvents pulsationWhiteLineLabel As System.Windows.Forms.Label
    Friend WithEvents pulsationGrayLineLabel As System.Windows.Forms.Label
    Friend WithEvents currentDPLabelLabel As System.Windows.Forms.Label
    Friend WithEvents currentGleLabelLabel As System.Windows.Forms.Label
    Friend WithEvents gleResultsPanel As System.Windows.Forms.Panel
    ''' <summary>
    ''' The four chart fields are typed as mellarex.Drawing.ChartControl, so handlers can attach
    ''' only to events that this type exposes.
    ''' </summary>
    Friend WithEvents gleChartPanel As mellarex.Drawing.ChartControl
    Friend WithEvents dpChartPanel As mellarex.Drawing.ChartControl
    Friend WithEvents sreResultsPanel As System.Windows.Forms.Panel
    Friend WithEvents scopeChartPanel As mellarex.Drawing.ChartControl
    ''' <summary>
    ''' Visual Basic names are case-insensitive, so code may refer to this field with a lowercase
    ''' first letter like its neighbours.
    ''' </summary>
    Friend WithEvents SpectrumChartPanel As mellarex.Drawing.ChartControl
    ''' <summary>
    ''' The ImageList is a component rather than a control, but WithEvents still lets handlers bind
    ''' to its events in the same way.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents setupPanelTipLabel As System.Windows.Forms.Label
    Friend WithEvents calibrationControlPanel As System.Windows.Forms.Panel
    Friend WithEvents remoteMountLowPressureLabel As System.Windows.Forms.Label
    Friend WithEvents remoteMountHighPressureLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' These pressure labels are plain Label controls; Friend access lets other code in the
    ''' assembly set their text directly.
    ''' </summary>
    Friend WithEvents directMountLowPressureLabel As System.Windows.Forms.Label
#End Region

End Class

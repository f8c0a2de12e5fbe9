' Declares the MainPanel form's control fields: readings labels for the direct-mount and
' remote-mount cases, tab pages, a toolbar with its buttons, status-bar and error-provider
' components, a strip chart, and text boxes for operator, station, meter and test details. Every
' field is declared Friend WithEvents, so any method in the class that names one in a Handles
' clause is attached to whatever object the field currently holds. Reassigning a field detaches
' those handlers from the old object and attaches them to the new one. Because the class is
' Partial and inherits Form, these declarations join any other Partial MainPanel declarations in
' one form type.
Partial Class MainPanel
  Inherits System.Windows.Forms.Form

  Friend WithEvents directMountHighPressureLabel As System.Windows.Forms.Label
  Friend WithEvents messagesTabPage As System.Windows.Forms.TabPage
  Friend WithEvents notesMessageList As mellarex.Support.WinForms.MessageListBox
  Friend WithEvents stripChartTabPage As System.Windows.Forms.TabPage
  Friend WithEvents stripChartTabPanelTipLabel As System.Windows.Forms.Label
  ''' <summary>
  ''' This field and infoEnunciator are distinct ErrorProvider instances. Each keeps its own message
  ''' and icon per control, so setting or clearing a message on one never affects the other.
  ''' </summary>
  Friend WithEvents errorEnunciator As System.Windows.Forms.ErrorProvider
  Friend WithEvents supplyVoltageStatusBarPanel As System.Windows.Forms.StatusBarPanel
  Friend WithEvents VisualStyleProvider1 As Skybound.VisualStyles.VisualStyleProvider
  Friend WithEvents voltageStripChart As mellarex.Drivers.OpenLayers.Easy.StripChartAnalogInput
  Friend WithEvents directMountCurrentDPLabel As System.Windows.Forms.Label
  Friend WithEvents directMountVoltageLabelLabel As System.Windows.Forms.Label
  Friend WithEvents directMountCurrentDPLabelLabel As System.Windows.Forms.Label
  Friend WithEvents directMountSpanCalMeasuredLabel As System.Windows.Forms.Label
  Friend WithEvents remoteMountCurrentDPLabel As System.Windows.Forms.Label
  Friend WithEvents remoteMountVoltageLabelLabel As System.Windows.Forms.Label
  Friend WithEvents remoteMountCurrentDPLabelLabel As System.Windows.Forms.Label
  Friend WithEvents directMountLowPointMeasuredLabel As System.Windows.Forms.Label
  Friend WithEvents directMountHighPointMeasuredLabel As System.Windows.Forms.Label
  Friend WithEvents remoteMountLowPointMeasuredLabel As System.Windows.Forms.Label
  Friend WithEvents remoteMountHighPointMeasuredLabel As System.Windows.Forms.Label
  Friend WithEvents annualGleLabel As System.Windows.Forms.Label
  ''' <summary>
  ''' A ToolBar reports clicks on its buttons through its own ButtonClick event, passing the clicked
  ''' ToolBarButton in the event arguments. The ToolBarButton fields below therefore need no click
  ''' handlers of their own, and code can tell the buttons apart by comparing that argument with
  ''' these fields.
  ''' </summary>
  Friend WithEvents mainToolBar As System.Windows.Forms.ToolBar
  Friend WithEvents separatorOneToolBarButton As System.Windows.Forms.ToolBarButton
  Friend WithEvents printToolBarButton As System.Windows.Forms.ToolBarButton
  Friend WithEvents separatorTwoToolBarButton As System.Windows.Forms.ToolBarButton
  Friend WithEvents sreToolBarButton As System.Windows.Forms.ToolBarButton
  Friend WithEvents gleToolBarButton As System.Windows.Forms.ToolBarButton
  Friend WithEvents biasToolBarButton As System.Windows.Forms.ToolBarButton
  Friend WithEvents noiseToolBarButton As System.Windows.Forms.ToolBarButton
  Friend WithEvents captionToolBarButton As System.Windows.Forms.ToolBarButton
  Friend WithEvents separatorThreeToolBarButton As System.Windows.Forms.ToolBarButton
  Friend WithEvents startStopToolBarButton As System.Windows.Forms.ToolBarButton
  Friend WithEvents toolBarPanel As System.Windows.Forms.Panel
  Friend WithEvents infoEnunciator As System.Windows.Forms.ErrorProvider
  Friend WithEvents operatorIdTextBox As System.Windows.Forms.TextBox
  Friend WithEvents operatorIdTextBoxLabel As System.Windows.Forms.Label
  Friend WithEvents stationLocationOneTextBox As System.Windows.Forms.TextBox
  Friend WithEvents stationLocationOneTextBoxLabel As System.Windows.Forms.Label
  Friend WithEvents stationLocationTwoTextBox As System.Windows.Forms.TextBox
  Friend WithEvents stationLocationTwoTextBoxLabel As System.Windows.Forms.Label
  Friend WithEvents emptySreTabLabel As System.Windows.Forms.Label
  Friend WithEvents emptyGleTabLabel As System.Windows.Forms.Label
  Friend WithEvents remoteMountMeasuredLabel As System.Windows.Forms.Label
  Friend WithEvents annualSreCaptionLabel As System.Windows.Forms.Label
  Friend WithEvents organizationTabPage As System.Windows.Forms.TabPage
  Friend WithEvents stationGasPriceTextBox As System.Windows.Forms.TextBox
  Friend WithEvents stationGasPriceTextBoxLabel As System.Windows.Forms.Label
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents meterNumberTextBox As System.Windows.Forms.TextBox
  Friend WithEvents meterNumberTextBoxLabel As System.Windows.Forms.Label
  Friend WithEvents restoreDefaultDescriptionButton As System.Windows.Forms.Button
  Friend WithEvents testDetailsTextBox As System.Windows.Forms.TextBox
  Friend WithEvents testTitleTextBox As System.Windows.Forms.TextBox

End Class

Partial Friend Class MainPanel
  Inherits System.Windows.Forms.Form

  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart7()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MainPanel))
    '
    'mainTabControl
    '
    Me.mainTabControl.Controls.Add(calibrationTabPage)
    Me.mainTabControl.Controls.Add(Me.sreTabPage)
    Me.mainTabControl.Controls.Add(Me.gleTabPage)
    Me.mainTabControl.Controls.Add(Me.stripChartTabPage)
    Me.mainTabControl.Controls.Add(Me.messagesTabPage)
    Me.mainTabControl.Dock = System.Windows.Forms.DockStyle.Fill
    Me.mainTabControl.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mainTabControl.Location = New System.Drawing.Point(1, 61)
    Me.mainTabControl.Name = "mainTabControl"
    Me.mainTabControl.Padding = New System.Drawing.Point(15, 3)
    Me.mainTabControl.SelectedIndex = 0
    Me.mainTabControl.Size = New System.Drawing.Size(792, 440)
    Me.mainTabControl.TabIndex = 0
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.mainTabControl, True)
    '
    'messagesTabPage
    '
    Me.messagesTabPage.Controls.Add(Me.notesMessageList)
    Me.messagesTabPage.Location = New System.Drawing.Point(4, 25)
    Me.messagesTabPage.Name = "messagesTabPage"
    Me.messagesTabPage.Size = New System.Drawing.Size(784, 411)
    Me.messagesTabPage.TabIndex = 2
    Me.messagesTabPage.Text = "MESSAGES"
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.messagesTabPage, True)
    '
    'mainStatusBar
    '
    Me.mainStatusBar.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mainStatusBar.Location = New System.Drawing.Point(1, 523)
    Me.mainStatusBar.Name = "mainStatusBar"
    Me.mainStatusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.statusStatusBarPanel, Me.dataFilePathNameStatusBarPanel, Me.supplyVoltageStatusBarPanel, Me.terminationStatusBarPanel})
    Me.mainStatusBar.ShowPanels = True
    Me.mainStatusBar.Size = New System.Drawing.Size(792, 22)
    Me.mainStatusBar.TabIndex = 12
    Me.mainStatusBar.Text = "StatusBar1"
    '
    'statusStatusBarPanel
    '
    Me.statusStatusBarPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
    Me.statusStatusBarPanel.Text = "Ready"
    Me.statusStatusBarPanel.ToolTipText = "Status or prompt"
    Me.statusStatusBarPanel.Width = 624
    '
    'dataFilePathNameStatusBarPanel
    '
    Me.dataFilePathNameStatusBarPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
    Me.dataFilePathNameStatusBarPanel.Text = "<data file name>"
    Me.dataFilePathNameStatusBarPanel.ToolTipText = "Data file name"
    Me.dataFilePathNameStatusBarPanel.Width = 107
    '
    'supplyVoltageStatusBarPanel
    '
    Me.supplyVoltageStatusBarPanel.Alignment = System.Windows.Forms.HorizontalAlignment.Center
    Me.supplyVoltageStatusBarPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
    Me.supplyVoltageStatusBarPanel.MinWidth = 35
    Me.supplyVoltageStatusBarPanel.Text = "<v>"
    Me.supplyVoltageStatusBarPanel.ToolTipText = "+12V Supply voltage"
    Me.supplyVoltageStatusBarPanel.Width = 35
    '
    'terminationStatusBarPanel
    '
    Me.terminationStatusBarPanel.Alignment = System.Windows.Forms.HorizontalAlignment.Center
    Me.terminationStatusBarPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
    Me.terminationStatusBarPanel.Width = 10
    '
    'errorEnunciator
    '
    Me.errorEnunciator.ContainerControl = Me
    '
    'toolBarPanel
    '
    Me.toolBarPanel.Controls.Add(Me.mainToolBar)
    Me.toolBarPanel.Dock = System.Windows.Forms.DockStyle.Top
    Me.toolBarPanel.Location = New System.Drawing.Point(1, 1)
    Me.toolBarPanel.Name = "toolBarPanel"
    Me.toolBarPanel.Size = New System.Drawing.Size(792, 60)
    Me.toolBarPanel.TabIndex = 148
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.toolBarPanel, True)
    '
    'mainToolBar
    '
    Me.mainToolBar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.mainToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.modeToolBarButton, Me.fileOpenToolBarButton, Me.separatorOneToolBarButton, Me.computeToolBarButton, Me.printToolBarButton, Me.captionToolBarButton, Me.separatorTwoToolBarButton, Me.sreToolBarButton, Me.gleToolBarButton, Me.biasToolBarButton, Me.noiseToolBarButton, Me.separatorThreeToolBarButton, Me.startStopToolBarButton})
    Me.mainToolBar.DropDownArrows = True
    Me.mainToolBar.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mainToolBar.ImageList = ImageList1
    Me.mainToolBar.Location = New System.Drawing.Point(0, 0)
    Me.mainToolBar.Name = "mainToolBar"
    Me.mainToolBar.ShowToolTips = True
    Me.mainToolBar.Size = New System.Drawing.Size(792, 54)
    Me.mainToolBar.TabIndex = 0
    '
    'modeToolBarButton
    '
    Me.modeToolBarButton.ImageIndex = 25
    Me.modeToolBarButton.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
    Me.modeToolBarButton.Text = "MEASURE MODE"
    Me.modeToolBarButton.ToolTipText = "Select Measure or Retiieve Modes"
    '
    'fileOpenToolBarButton
    '
    Me.fileOpenToolBarButton.ImageIndex = 22
    Me.fileOpenToolBarButton.Text = "Open..."
    Me.fileOpenToolBarButton.ToolTipText = "Select file to open or report "
    '
    'separatorOneToolBarButton
    '
    Me.separatorOneToolBarButton.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
    '
    'computeToolBarButton
    '
    Me.computeToolBarButton.ImageIndex = 27
    Me.computeToolBarButton.Text = "Compute"
    Me.computeToolBarButton.ToolTipText = "Re-calculate using changed values or parameters"
    '
    'printToolBarButton
    '
    Me.printToolBarButton.ImageIndex = 11
    Me.printToolBarButton.Text = "Print"
    Me.printToolBarButton.ToolTipText = "Click to print a report"
    '
    'captionToolBarButton
    '
    Me.captionToolBarButton.Pushed = True
    Me.captionToolBarButton.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
    Me.captionToolBarButton.Text = "Gauge Line and Square Root Error Test"
    Me.captionToolBarButton.ToolTipText = "Displays the test caption"
    '
    'separatorTwoToolBarButton
    '
    Me.separatorTwoToolBarButton.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
    '
    'sreToolBarButton
    '
    Me.sreToolBarButton.ImageIndex = 13
    Me.sreToolBarButton.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
    Me.sreToolBarButton.Text = "SRE"
    Me.sreToolBarButton.ToolTipText = "Press to run a new SRE test"
    '
    'gleToolBarButton
    '
    Me.gleToolBarButton.ImageIndex = 6
    Me.gleToolBarButton.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
    Me.gleToolBarButton.Text = "GLE"
    Me.gleToolBarButton.ToolTipText = "Press to start a new GLE test"
    '
    'biasToolBarButton
    '
    Me.biasToolBarButton.ImageIndex = 0
    Me.biasToolBarButton.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
    Me.biasToolBarButton.Text = "Bias"
    Me.biasToolBarButton.ToolTipText = "Press to start a new bias test."
    '
    'noiseToolBarButton
    '
    Me.noiseToolBarButton.ImageIndex = 2
    Me.noiseToolBarButton.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
    Me.noiseToolBarButton.Text = "Noise"
    Me.noiseToolBarButton.ToolTipText = "Press to start a new noise test"
    '
    'separatorThreeToolBarButton
    '
    Me.separatorThreeToolBarButton.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
    '
    'startStopToolBarButton
    '
    Me.startStopToolBarButton.ImageIndex = 9
    Me.startStopToolBarButton.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
    Me.startStopToolBarButton.Text = "Start"
    Me.startStopToolBarButton.ToolTipText = "Press to start a new test or release to stop"
    '
    'infoEnunciator
    '
    Me.infoEnunciator.ContainerControl = Me
    Me.infoEnunciator.Icon = CType(resources.GetObject("infoEnunciator.Icon"), System.Drawing.Icon)
    '
    'warningEnunciator
    '
    Me.warningEnunciator.ContainerControl = Me
    Me.warningEnunciator.Icon = CType(resources.GetObject("warningEnunciator.Icon"), System.Drawing.Icon)
    '
    'MainPanel
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.BackColor = System.Drawing.SystemColors.Control
    Me.ClientSize = New System.Drawing.Size(794, 546)
    Me.Controls.Add(Me.mainTabControl)
    Me.Controls.Add(Me.testStatusBar)
    Me.Controls.Add(Me.mainStatusBar)
    Me.Controls.Add(Me.toolBarPanel)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.DockPadding.All = 1
    Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "MainPanel"
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.SettingTabPage.ResumeLayout(False)
    Me.settingsTabControl.ResumeLayout(False)
    Me.operatorTabPage.ResumeLayout(False)
    Me.operatorSetupGroupBox.ResumeLayout(False)
    Me.organizationTabPage.ResumeLayout(False)
    Me.organizationSetupGroupBox.ResumeLayout(False)
    Me.stationTabPage.ResumeLayout(False)
    Me.stationSetupGroupBox.ResumeLayout(False)
    Me.meterTabPage.ResumeLayout(False)
    Me.meterSetupGroupBox.ResumeLayout(False)
    Me.testSettingTabPage.ResumeLayout(False)
    Me.testSetupGroupBox.ResumeLayout(False)
    Me.optionsSttingsTabPage.ResumeLayout(False)
    Me.optionsTabControl.ResumeLayout(False)
    Me.programOptionsTabPage.ResumeLayout(False)
    Me.programOptionsGroupBox.ResumeLayout(False)
    Me.flowUnitsGroupBox.ResumeLayout(False)
    Me.sreOptionsTabPage.ResumeLayout(False)
    Me.sreOptionsGroupBox.ResumeLayout(False)
    Me.gleOptionsTabPage.ResumeLayout(False)
    Me.GroupBox1.ResumeLayout(False)
    Me.calibrationTabPage.ResumeLayout(False)
    Me.calibrationGroupBox.ResumeLayout(False)
    Me.calibrationControlPanel.ResumeLayout(False)
    Me.remoteMountCalGroupBox.ResumeLayout(False)
    Me.directMountCalGroupBox.ResumeLayout(False)
    Me.gleTabPage.ResumeLayout(False)
    Me.gleSignalPanel.ResumeLayout(False)
    Me.gleResultsPanel.ResumeLayout(False)
    Me.gleResultsGroupBox.ResumeLayout(False)
    Me.currentGleGroupBox.ResumeLayout(False)
    Me.sreTabPage.ResumeLayout(False)
    Me.sreSignalPanel.ResumeLayout(False)
    Me.sreResultsPanel.ResumeLayout(False)
    Me.sreSegmentsGroupBox.ResumeLayout(False)
    Me.currentSreGroupBox.ResumeLayout(False)
    Me.sreResultsGroupBox.ResumeLayout(False)
    CType(Me.operatorStatusBarPanel, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.organizationStatusBarPanel, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.stationNameStatusBarPanel, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.stationLocationStatusBarPanel, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.gasPriceStatusBarPanel, System.ComponentModel.ISupportInitialize).EndInit()
    Me.stripChartTabPage.ResumeLayout(False)
    Me.mainTabControl.ResumeLayout(False)
    Me.messagesTabPage.ResumeLayout(False)
    CType(Me.statusStatusBarPanel, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.dataFilePathNameStatusBarPanel, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.supplyVoltageStatusBarPanel, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.terminationStatusBarPanel, System.ComponentModel.ISupportInitialize).EndInit()
    Me.toolBarPanel.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

End Class

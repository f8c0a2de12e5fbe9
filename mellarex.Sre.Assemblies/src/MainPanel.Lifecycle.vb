#Region " IMPORTS "

Imports System.ComponentModel
Imports System.Threading

Imports mellarex.Drivers.OpenLayers.Easy
Imports mellarex.Support
Imports mellarex.Support.Processes
Imports mellarex.Support.WinForms
Imports mellarex.Sre.Gopher

#End Region

Partial Friend Class MainPanel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Releases the acquisition device first, then detaches every handler that onInitialize and
    ''' onInstantiate attached, so the shared Test states, SreFileManager, sensors and charts stop
    ''' calling into this form once it is gone.
    ''' </summary>
    Private Sub onDisposeManagedResources()

        ' If the device is still open, closeAnalogInput detaches its buffer and error handlers
        ' before closing it; then it is disposed and the field is cleared, so a repeated call
        ' skips this block.
        If _analogInput IsNot Nothing Then
            If _analogInput.IsOpen Then closeAnalogInput()
            _analogInput.Dispose()
            _analogInput = Nothing
        End If

        ' Each Activated and Deactivated removal here matches an AddHandler in onInitialize;
        ' NoneState has only an Activated handler, so there is no Deactivated removal for it.
        RemoveHandler Test.CalibratingState.Activated, AddressOf test_Calibrating_Activated
        RemoveHandler Test.CalibratingState.Deactivated, AddressOf test_Calibrating_Deactivated
        RemoveHandler Test.MeasureState.Activated, AddressOf test_Measure_Activated
        RemoveHandler Test.MeasureState.Deactivated, AddressOf test_Measure_Deactivated
        RemoveHandler Test.MeasuringState.Activated, AddressOf test_Measuring_Activated
        RemoveHandler Test.MeasuringState.Deactivated, AddressOf test_Measuring_Deactivated
        RemoveHandler Test.NoneState.Activated, AddressOf test_None_Activated
        RemoveHandler Test.ReadyState.Activated, AddressOf test_Ready_Activated
        RemoveHandler Test.ReadyState.Deactivated, AddressOf test_Ready_Deactivated
        RemoveHandler Test.RetrieveState.Activated, AddressOf test_Retrieve_Activated
        RemoveHandler Test.RetrieveState.Deactivated, AddressOf test_Retrieve_Deactivated

        RemoveHandler Test.IdlingSubstate.Activated, AddressOf test_Idling_Activated
        RemoveHandler Test.CollectingSubstate.Activated, AddressOf test_Collecting_Activated
        RemoveHandler Test.ComputingSubstate.Activated, AddressOf test_Computing_Activated
        RemoveHandler Test.PreparingSubstate.Activated, AddressOf test_Preparing_Activated
        RemoveHandler Test.ReviewingSubstate.Activated, AddressOf test_Reviewing_Activated
        RemoveHandler Test.ReviewingSubstate.Deactivated, AddressOf test_Reviewing_Deactivated

        ' The Nothing checks let this run even when onInstantiate never created the menu items,
        ' and clearing the fields makes a second call skip them.
        If Me.measureModeMenuItem IsNot Nothing Then
            RemoveHandler measureModeMenuItem.Click, AddressOf measureModeMenuItem_Click
            measureModeMenuItem.Dispose()
            measureModeMenuItem = Nothing
        End If

        If Me.retrieveModeModeMenuItem IsNot Nothing Then
            RemoveHandler retrieveModeModeMenuItem.Click, AddressOf retrieveModeModeMenuItem_Click
            retrieveModeModeMenuItem.Dispose()
            retrieveModeModeMenuItem = Nothing
        End If

        RemoveHandler SreFileManager.DoneReadingSettings, AddressOf fileManager_DoneReadingSettings
        RemoveHandler SreFileManager.DoneReading, AddressOf fileManager_DoneReading
        RemoveHandler SreFileManager.FailedReading, AddressOf fileManager_FailedReading
        RemoveHandler SreFileManager.StartedReading, AddressOf fileManager_StartedReading

        ' The direct-mount sensor handler was attached unconditionally, but the remote sensor and
        ' chart handlers were attached only under the same Gopher.UsingRemoteSensor test used
        ' below.
        RemoveHandler Test.DirectMountSensor.DPSensorEpochDone, AddressOf dpSensor_EpochDone

        If Gopher.UsingRemoteSensor Then

            RemoveHandler Test.RemoteMountSensor.DPSensorEpochDone, AddressOf dpSensor_EpochDone
            RemoveHandler DPChart.PropertiesUpdated, AddressOf dpChartPropertiesUpdated
            RemoveHandler GleChart.PropertiesUpdated, AddressOf gleChartPropertiesUpdated
        End If

        RemoveHandler Test.EpochDone, AddressOf test_EpochDone
        RemoveHandler Test.TestDone, AddressOf test_TestDone

        RemoveHandler SpectrumChart.PropertiesUpdated, AddressOf spectrumChartPropertiesUpdated
        RemoveHandler ScopeChart.PropertiesUpdated, AddressOf scopeChartPropertiesUpdated

    End Sub

    ''' <summary>
    ''' The test is reset to NoneState and NoneSubstate, and AcquisitionSignal is cleared, before
    ''' any subscription is made, so this form is not called back for the reset itself.
    ''' </summary>
    Private Sub onInitialize()

        Test.CurrentState = Test.NoneState
        Test.CurrentSubState = Test.NoneSubstate
        AcquisitionSignal = 0

        ' These events report that reading saved settings or data has started, finished or failed.
        AddHandler SreFileManager.DoneReadingSettings, AddressOf fileManager_DoneReadingSettings
        AddHandler SreFileManager.DoneReading, AddressOf fileManager_DoneReading
        AddHandler SreFileManager.FailedReading, AddressOf fileManager_FailedReading
        AddHandler SreFileManager.StartedReading, AddressOf fileManager_StartedReading

        ' The substate handlers follow the current step inside a state. Only Reviewing has a
        ' Deactivated handler.
        AddHandler Test.IdlingSubstate.Activated, AddressOf test_Idling_Activated
        AddHandler Test.CollectingSubstate.Activated, AddressOf test_Collecting_Activated
        AddHandler Test.ComputingSubstate.Activated, AddressOf test_Computing_Activated
        AddHandler Test.PreparingSubstate.Activated, AddressOf test_Preparing_Activated
        AddHandler Test.ReviewingSubstate.Activated, AddressOf test_Reviewing_Activated
        AddHandler Test.ReviewingSubstate.Deactivated, AddressOf test_Reviewing_Deactivated

        ' Every AddHandler from here down has a matching RemoveHandler in
        ' onDisposeManagedResources; a state added to one list must be added to the other.
        AddHandler Test.CalibratingState.Activated, AddressOf test_Calibrating_Activated
        AddHandler Test.CalibratingState.Deactivated, AddressOf test_Calibrating_Deactivated

        AddHandler Test.MeasureState.Activated, AddressOf test_Measure_Activated
        AddHandler Test.MeasureState.Deactivated, AddressOf test_Measure_Deactivated

        AddHandler Test.MeasuringState.Activated, AddressOf test_Measuring_Activated
        AddHandler Test.MeasuringState.Deactivated, AddressOf test_Measuring_Deactivated

        AddHandler Test.NoneState.Activated, AddressOf test_None_Activated

        AddHandler Test.ReadyState.Activated, AddressOf test_Ready_Activated
        AddHandler Test.ReadyState.Deactivated, AddressOf test_Ready_Deactivated

        AddHandler Test.RetrieveState.Activated, AddressOf test_Retrieve_Activated
        AddHandler Test.RetrieveState.Deactivated, AddressOf test_Retrieve_Deactivated

    End Sub

    ''' <summary>
    ''' Wires the control-level parts: visual styles on both status bars, sensor and test epoch
    ''' events, chart context menus, and the Mode drop-down.
    ''' </summary>
    Private Sub onInstantiate()

        VisualStyleProvider1.SetVisualStyleSupport(Me.mainStatusBar, True)
        VisualStyleProvider1.SetVisualStyleSupport(Me.testStatusBar, True)

        ' Both sensors report through the same dpSensor_EpochDone handler.
        AddHandler Test.DirectMountSensor.DPSensorEpochDone, AddressOf dpSensor_EpochDone

        ' The remote-mount sensor, the DP chart and the Gle chart are wired only when
        ' Gopher.UsingRemoteSensor is set, and disposal checks the same flag.
        If Gopher.UsingRemoteSensor Then
            AddHandler Test.RemoteMountSensor.DPSensorEpochDone, AddressOf dpSensor_EpochDone

            ' Each chart builds its own context menu and raises PropertiesUpdated, which the
            ' matching handler on this form receives.
            Me.dpChartPanel.ContextMenu = DPChart.CreateChartContextMenu()
            AddHandler DPChart.PropertiesUpdated, AddressOf dpChartPropertiesUpdated

            Me.gleChartPanel.ContextMenu = GleChart.CreateChartContextMenu()
            AddHandler GleChart.PropertiesUpdated, AddressOf gleChartPropertiesUpdated
        End If

        AddHandler Test.EpochDone, AddressOf test_EpochDone
        AddHandler Test.TestDone, AddressOf test_TestDone

        Me.SpectrumChartPanel.ContextMenu = SpectrumChart.CreateChartContextMenu()
        AddHandler SpectrumChart.PropertiesUpdated, AddressOf spectrumChartPropertiesUpdated

        Me.scopeChartPanel.ContextMenu = ScopeChart.CreateChartContextMenu()
        AddHandler ScopeChart.PropertiesUpdated, AddressOf scopeChartPropertiesUpdated

        ' The Mode toolbar button gets a drop-down with two items. Their Click handlers switch
        ' between measuring and retrieving saved data.
        Dim contextMenu As ContextMenu
        measureModeMenuItem = New MenuItem("Measure Mode")
        retrieveModeModeMenuItem = New MenuItem("Retrieve Mode")
        contextMenu = New ContextMenu
        Me.modeToolBarButton.DropDownMenu = contextMenu
        Me.modeToolBarButton.DropDownMenu.MenuItems.Add(measureModeMenuItem)
        Me.modeToolBarButton.DropDownMenu.MenuItems.Add(retrieveModeModeMenuItem)

        AddHandler measureModeMenuItem.Click, AddressOf measureModeMenuItem_Click
        AddHandler retrieveModeModeMenuItem.Click, AddressOf retrieveModeModeMenuItem_Click

    End Sub

#Region " FORM EVENT HANDLERS "

    Private Sub form_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed
    End Sub

    ''' <summary>Processes closing event.</summary>
    Private Sub form_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing

        ' Yields the rest of the time slice to other threads before the shutdown loop starts.
        Thread.Sleep(0)

        ' Mono cancels the close when any control on any tab fails validation, where Windows
        ' validates only the focused control; this handler validates the controls itself below.
        e.Cancel = False

        Cursor.Current = Cursors.WaitCursor
        Try

            ' Sends Exit again and again, sleeping 10 ms each pass, until the test reaches None or
            ' the countdown started with 10 runs out. This lets the state machine wind down
            ' without blocking the close forever.
            Dim countdownTimeSpanner As New TimeSpanner
            countdownTimeSpanner.StartCountdown(10)
            Do Until Test.InNoneState Or countdownTimeSpanner.CountedDown
                processStateTransition(TestSignal.Exit)
                Threading.Thread.Sleep(10)
            Loop

            statusStatusBarPanel.Text = "Program is closing.  Please wait..."

            ' DialogResult is None when the form's controls fail validation and OK when they pass.
            If Not WinForms.Manager.ValidatedControls(Me) Then
                Me.DialogResult = DialogResult.None
            Else
                Me.DialogResult = DialogResult.OK
            End If

        Catch
            Throw
        Finally
            ' The cursor is restored even when the exception is rethrown.
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Sets the caption, builds and centres the UI, and sets loaded before sending Start, so
    ''' the state handlers that Start triggers find a fully built form.
    ''' </summary>
    Private Sub form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Cursor = Cursors.WaitCursor

            Text = MainCaption

            initializeUserInterface()

            CenterToScreen()

            loaded = True

            processStateTransition(TestSignal.Start)

        Catch
            Throw
        Finally
            Cursor = Cursors.Default
        End Try


    End Sub

#End Region

    ''' <summary>
    ''' Centres the settings tab and calibration controls across their parents. For example, a
    ''' 200-wide control in a 600-wide parent gets Left = 200. The tab's Top never goes below 4.
    ''' </summary>
    Private Sub repositionControls()

        With Me.settingsTabControl
            .Left = (.Parent.Width - .Width) \ 2
            .Top = Math.Max(4, (.Parent.Height - setupPanelTipLabel.Height - .Height) \ 2)
        End With

        With calibrateCheckBox
            .Left = (.Parent.Width - .Width) \ 2
        End With

        With acceptCalibrationButton
            .Left = (.Parent.Width - .Width) \ 2
        End With

        ' The low and high calibration buttons sit on either side of the centred accept button,
        ' each with a 3-pixel gap.
        With Me.lowPressureCalibrationButton
            .Left = acceptCalibrationButton.Left - .Width - 3
        End With

        With Me.highPressureCalibrationButton
            .Left = acceptCalibrationButton.Left + acceptCalibrationButton.Width + 3
        End With

        If Gopher.UsingRemoteSensor Then
            ' With a 600-wide parent and 200-wide group boxes, spacing = (600 - 400) \ 6 = 33. The
            ' direct box then starts at 300 - 200 - 33 = 67 and the remote box at 333, with 66
            ' pixels between them around the centre. BoundsSpecified.X changes only the X
            ' position.
            Dim spacing As Int32 = (directMountCalGroupBox.Parent.Width - 2 * directMountCalGroupBox.Width) \ 6
            Me.remoteMountCalGroupBox.Visible = True
            With Me.directMountCalGroupBox
                .SetBounds(.Parent.Width \ 2 - .Width - spacing, 0, 0, 0, BoundsSpecified.X)
            End With
            With Me.remoteMountCalGroupBox
                .SetBounds(.Parent.Width \ 2 + spacing, 0, 0, 0, BoundsSpecified.X)
            End With
        Else
            Me.remoteMountCalGroupBox.Visible = False
            With Me.directMountCalGroupBox
                .Left = (.Parent.Width - .Width) \ 2
            End With
        End If

        ' The leftover height is split into three parts, and two of them are used: one above the
        ' segments box and one between the boxes. For example, with a 400 panel and boxes of 150
        ' and 100, spacing = 150 \ 3 = 50, so the segments box is at 50 and the results box at
        ' 250.
        If Test.Protocol.MeasuresSre Then
            Dim panelHeight As Int32 = Me.sreResultsPanel.Height
            Dim spacing As Int32
            Dim heightFraction As Int32 = 2
            spacing = (panelHeight - Me.sreSegmentsGroupBox.Height - Me.sreResultsGroupBox.Height) \ (heightFraction + 1)
            Me.sreSegmentsGroupBox.Left = 1
            Me.sreSegmentsGroupBox.Top = spacing
            Me.sreResultsGroupBox.Left = 1
            Me.sreResultsGroupBox.Top = Me.sreSegmentsGroupBox.Top + Me.sreSegmentsGroupBox.Height + spacing
            With Me.currentSreGroupBox
                .Left = 1
                .Top = (.Parent.Height - .Height) \ 2
            End With
            ' The scope chart takes half of its parent's height.
            With Me.scopeChartPanel
                .Height = .Parent.Height \ 2
            End With
        End If

        ' Dividing by 2 centres the single results box vertically. For example, a 300 panel and a
        ' 100 box give Top = 100.
        If Test.Protocol.MeasuresGle Then
            Dim panelHeight As Int32 = Me.gleResultsPanel.Height
            Dim spacing As Int32
            Dim heightFraction As Int32 = 1
            spacing = (panelHeight - Me.gleResultsGroupBox.Height) \ (heightFraction + 1)
            Me.gleResultsGroupBox.Left = 1
            Me.gleResultsGroupBox.Top = spacing
            With Me.currentGleGroupBox
                .Left = 1
                .Top = (.Parent.Height - .Height) \ 2
            End With
            With Me.dpChartPanel
                .Height = .Parent.Height \ 2
            End With
        End If

    End Sub

    ''' <summary>
    ''' The layout is recomputed on every resize because all positions are derived from the parents'
    ''' current sizes.
    ''' </summary>
    Private Sub form_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        repositionControls()
    End Sub

    ''' <summary>
    ''' The same message goes to the status bar and the verbose log. On success, the new folder path
    ''' is shown and the main status panel is refreshed; on cancel, only the message changes.
    ''' </summary>
    Private Sub browseParentFolderButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles browseParentFolderButton.Click

        _statusMessage = "Browsing for data folder."
        statusStatusBarPanel.Text = _statusMessage
        Gopher.LogVerboseUserMessage(_statusMessage)

        If SreFileManager.BrowseParentFolder(Me) Then

            parentDataFolderLabel.Text = SreFileManager.ParentDataFolderPathName

            _statusMessage = "New data folder."
            updateMainStatusPanel()

        Else
            _statusMessage = "Browsing for data folder cancelled."
        End If

        statusStatusBarPanel.Text = _statusMessage
        Gopher.LogVerboseUserMessage(_statusMessage)

    End Sub

#Region " MODE TO COLLECT "

    ''' <summary>
    ''' Both mode items leave the settings and main tabs first, then send a signal only when not
    ''' already in the target mode.
    ''' </summary>
    Private Sub measureModeMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        leaveSettingsTab()
        leaveMainTab()

        ' Stop is sent only from Retrieve state, so picking Measure Mode while already measuring
        ' does nothing.
        If Test.InRetrieveState Then processStateTransition(TestSignal.Stop)

    End Sub

    Private Sub retrieveModeModeMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        leaveSettingsTab()
        leaveMainTab()

        ' Retrieve is sent from any state except Retrieve.
        If Not Test.InRetrieveState Then processStateTransition(TestSignal.Retrieve)

    End Sub

#End Region

    Private Sub mainToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles mainToolBar.ButtonClick

        ' Toolbar clicks are ignored while the test is in None state.
        If Test.InNoneState Then Return

        leaveSettingsTab()

        Select Case True
            ' The substate is set to Reviewing in Finally, so it changes even when
            ' processDataFromDisk throws.
            Case e.Button Is computeToolBarButton
                Try
                    processDataFromDisk()
                Catch ex As Exception
                    Throw
                Finally
                    Test.CurrentSubState = Test.ReviewingSubstate
                End Try

            Case e.Button Is fileOpenToolBarButton
                retrieveData(False)

            Case e.Button Is printToolBarButton
                printReport()

            ' The four measurement buttons share one handler, which is given the button that was
            ' clicked.
            Case e.Button Is sreToolBarButton, e.Button Is gleToolBarButton, e.Button Is biasToolBarButton, e.Button Is noiseToolBarButton
                processMeasureRequest(e.Button)

            ' When the button reads as pushed, Start is sent; otherwise Stop is sent. A
            ' hidden button sends nothing, but its caption and image are still refreshed.
            Case e.Button Is startStopToolBarButton
                If e.Button.Visible Then
                    If e.Button.Pushed Then
                        processStateTransition(TestSignal.Start)
                    Else
                        processStateTransition(TestSignal.Stop)
                    End If
                End If
                Me.onStartStopPushChanged()

        End Select

    End Sub

    ''' <summary>
    ''' The caption and image follow Pushed: a pushed button offers Stop and a released one offers
    ''' Start.
    ''' </summary>
    Private Sub onStartStopPushChanged()

        If Me.startStopToolBarButton.Pushed Then
            Me.startStopToolBarButton.Text = "Stop"
            Me.startStopToolBarButton.ImageIndex = 24
        Else
            Me.startStopToolBarButton.Text = "Start"
            Me.startStopToolBarButton.ImageIndex = 9
        End If

    End Sub

    ''' <summary>
    ''' Restores the protocol's configured title and details and copies them into Test, so the test
    ''' and the text boxes agree.
    ''' </summary>
    Private Sub restoreDefaultDescriptionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles restoreDefaultDescriptionButton.Click

        Me.testTitleTextBox.Text = Test.Protocol.ConfigTestTitle
        Me.testDetailsTextBox.Text = Test.Protocol.ConfigTestDetails
        Test.Title = Me.testTitleTextBox.Text
        Test.Details = Me.testDetailsTextBox.Text

    End Sub

    Private Sub voltageStripChart_Disconnected(ByVal sender As Object, ByVal e As System.EventArgs) Handles voltageStripChart.Disconnected

        _statusMessage = "Hardware disconnected."
        statusStatusBarPanel.Text = _statusMessage
        Gopher.LogWarningWarningMessage(_statusMessage)

    End Sub

    ''' <summary>
    ''' When the devices are usable and the test is idle (None or Ready), the strip chart is closed,
    ''' the state is forced to None, and noneReadyTransition(False) is rerun for the boards just
    ''' found.
    ''' </summary>
    Private Sub voltageStripChart_BoardsLocated(ByVal sensor As Object, ByVal e As System.EventArgs) Handles voltageStripChart.BoardsLocated

        If CanUseDevices(True) Then

            If Test.InNoneState OrElse Test.InReadyState Then
                Me.voltageStripChart.Close()

                Test.CurrentState = Test.NoneState

                Me.noneReadyTransition(False)

            End If

            Me.Text = MainCaption

            _statusMessage = "Located boards: Ready."
            Gopher.LogInfoUserMessage(_statusMessage)

        Else

            ' If the devices are not usable, the program falls back to retrieving saved data.
            processStateTransition(TestSignal.Retrieve)

            _statusMessage = "Not Ready."
            Gopher.LogWarningWarningMessage(_statusMessage)

        End If

    End Sub

    ''' <summary>
    ''' The cycle count is read once, so every channel in this pass averages the same update cycle.
    ''' Nothing happens unless the strip chart is charting.
    ''' </summary>
    Private Sub voltageStripChart_UpdateCycleDone(ByVal sender As Object, ByVal e As System.EventArgs) Handles voltageStripChart.UpdateCycleDone
        Dim channelIndex As Int32
        Dim updateSerialNumber As Int32 = Me.voltageStripChart.UpdateCycleCount

        If Not Me.voltageStripChart.Charting Then Return

        For channelIndex = 0 To Me.voltageStripChart.AnalogInput.ChannelCount - 1
            ' Each hardware channel number is matched to the sensor configured on it. Select Case
            ' stops at the first match, so if two sensors share a channel, only the first in the
            ' order direct, supply, remote gets the average. Unmatched channels are skipped.
            Select Case Convert.ToInt32(Me.voltageStripChart.AnalogInput.ChannelNumber(channelIndex))
                Case Test.DirectMountSensor.ConfigurationAnalogInputChannel
                    Test.DirectMountSensor.CurrentOutput = Me.voltageStripChart.Average(channelIndex, updateSerialNumber)
                    Me.directMountVoltageLabel.Text = Test.DirectMountSensor.CurrentOutputCaption
                    Me.directMountCurrentDPLabel.Text = Test.DirectMountSensor.CurrentMeasurandCaption
                Case Test.SupplySensor.ConfigurationAnalogInputChannel
                    Test.SupplySensor.CurrentOutput = Me.voltageStripChart.Average(channelIndex, updateSerialNumber)
                    Me.supplyVoltageStatusBarPanel.Text = Test.SupplySensor.CurrentMeasurandCaption
                Case Test.RemoteMountSensor.ConfigurationAnalogInputChannel
                    Test.RemoteMountSensor.CurrentOutput = Me.voltageStripChart.Average(channelIndex, updateSerialNumber)
                    Me.remoteMountVoltageLabel.Text = Test.RemoteMountSensor.CurrentOutputCaption
                    Me.remoteMountCurrentDPLabel.Text = Test.RemoteMountSensor.CurrentMeasurandCaption
            End Select
        Next

        ' During calibration, the low button is enabled only near the origin and the high button
        ' only near insertion, and both are re-evaluated every cycle.
        If Test.InCalibratingState Then

            Me.lowPressureCalibrationButton.Enabled = Test.NearOrigin
            Me.highPressureCalibrationButton.Enabled = Test.NearInsertion

        End If


    End Sub

#Region " ACQUISITION "

    ''' <summary>
    ''' Ignored in None state. Any earlier toolbar error is cleared, and the sensor choice is
    ''' refused while calibrating or measuring, with the reason shown on the check box.
    ''' </summary>
    Private Sub usingDirectMountOnlyCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usingDirectMountOnlyCheckBox.CheckedChanged

        If Test.InNoneState Then
            Return
        End If

        infoEnunciator.SetError(Me.mainToolBar, String.Empty)

        If Test.InCalibratingState OrElse Test.InMeasureState OrElse Test.InMeasuringState Then

            _statusMessage = "Measurement buttons must be released before changing sensors."

            infoEnunciator.SetError(usingDirectMountOnlyCheckBox, _statusMessage)
            Gopher.LogInfoUserMessage(_statusMessage)

        Else

            ' The setting is applied only when it actually changes. In Ready state the ready
            ' transition is rerun; in Retrieve state UsingGle is reset from
            ' Gopher.UsingRemoteSensor.
            If SreFileManager.UsingDirectMountOnly <> Me.usingDirectMountOnlyCheckBox.Checked Then

                SreFileManager.UsingDirectMountOnly = Me.usingDirectMountOnlyCheckBox.Checked

                If Test.InReadyState Then

                    Me.noneReadyTransition(False)

                ElseIf Test.InRetrieveState Then

                    Me.UsingGle = Gopher.UsingRemoteSensor

                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' On each timer tick, calibration produces a calibration voltage and measuring generates
    ''' simulated data and processes it as the next epoch. processAcquisitionSignal runs after every
    ''' tick, whatever the state.
    ''' </summary>
    Private Sub simulationTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles simulationTimer.Tick


        If Test.InCalibratingState Then

            ' The span last asked for (a click on a ZERO or FULL SPAN voltage) gives the voltage,
            ' shown and gating the measure buttons as the strip chart's cycle does with devices.
            If Test.CalibrationSpan = Span.Zero Then Test.MakeLowCalibrationVoltage() Else Test.MakeHighCalibrationVoltage()
            Me.directMountVoltageLabel.Text = Test.DirectMountSensor.CurrentOutputCaption
            Me.directMountCurrentDPLabel.Text = Test.DirectMountSensor.CurrentMeasurandCaption
            Me.lowPressureCalibrationButton.Enabled = Test.NearOrigin
            Me.highPressureCalibrationButton.Enabled = Test.NearInsertion

        ElseIf Test.InMeasuringState Then

            SimulatedInput.MakeAcquisitionData()

            Try

                ' If processing an epoch fails, the message and exception are logged and Stop is
                ' sent.
                Test.ProcessEpoch(Test.CurrentEpochNumber + 1, False)

            Catch ex As Exception

                _statusMessage = "Simulation stopped."
                statusStatusBarPanel.Text = _statusMessage
                Gopher.logMessage(_statusMessage, ex)

                processStateTransition(TestSignal.Stop)

            End Try

        End If

        processAcquisitionSignal()

    End Sub

    ''' <summary>
    ''' Only new data is consumed, and only while epochs remain. With EpochCount 10, buffers are
    ''' processed as epochs 1 to 10 and any later buffers are ignored. processAcquisitionSignal
    ''' still runs after every buffer.
    ''' </summary>
    Private Sub analogInputBufferDone(ByVal sender As Object, ByVal e As System.EventArgs)

        If _analogInput.HasNewData Then

            Try

                If Test.CurrentEpochNumber < Test.EpochCount Then

                    ' get data from input buffers into memory 
                    ' for direct mount sensor
                    Test.DirectMountSensor.ApplyOutputs(_analogInput.Voltages()(0))

                    ' for remote mount sensor
                    If Test.Protocol.MeasuresGle Then
                        ' The remote-mount sensor takes the second voltage set, and only when the
                        ' protocol measures Gle.
                        Test.RemoteMountSensor.ApplyOutputs(_analogInput.Voltages()(1))
                    End If

                    ' process the data for the current epoch
                    Test.ProcessEpoch(Test.CurrentEpochNumber + 1, False)

                End If

            Catch ex As Exception

                _statusMessage = "Acquisition stopped."
                statusStatusBarPanel.Text = _statusMessage
                Gopher.logMessage(_statusMessage, ex)

                ' After a failure, Stop is sent only if the test is still in Measuring state.
                If Test.InMeasuringState Then processStateTransition(TestSignal.Stop)

            End Try

        End If

        processAcquisitionSignal()

    End Sub

    ''' <summary>
    ''' Handles the overrun error event
    ''' </summary>
    Private Sub analogInputOverrunError(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The status bar shows the short message and the log gets the longer one; Stop is then
        ' sent.
        _statusMessage = "Acquisition stopped due to data overrun error."
        statusStatusBarPanel.Text = _statusMessage
        _statusMessage = _
         _statusMessage + " The program failed to release buffers for data acquisition fast enough to keep up."
        Gopher.LogWarningWarningMessage(_statusMessage)
        processStateTransition(TestSignal.Stop)
    End Sub

    ''' <summary>
    ''' Handles the buffer queue error event
    ''' </summary>
    Private Sub analogInputQueueDone(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Same pattern as the overrun handler: short text on the status bar, longer text in the
        ' log, then Stop.
        _statusMessage = "Acquisition stopped prematurely."
        statusStatusBarPanel.Text = _statusMessage
        _statusMessage = _
         _statusMessage + " The program failed to release memory needed for data collection."
        Gopher.LogWarningWarningMessage(_statusMessage)
        processStateTransition(TestSignal.Stop)
    End Sub

    ''' <summary>
    ''' Handles the trigger error event
    ''' </summary>
    Private Sub analogInputTriggerError(ByVal sender As Object, ByVal e As System.EventArgs)

        ' A trigger error is logged as a warning and Stop is sent.
        _statusMessage = "Stopped due to analog input trigger error."
        statusStatusBarPanel.Text = _statusMessage
        Gopher.LogWarningWarningMessage(_statusMessage)

        processStateTransition(TestSignal.Stop)

    End Sub

    ''' <summary>
    ''' Closes the analog input devices.
    ''' </summary>
    Private Sub closeAnalogInput()
        ' The handlers are detached before Close, so no buffer or error callback reaches the form
        ' during or after closing. When the device is Nothing or already closed, only the status
        ' text changes.
        Me.statusStatusBarPanel.Text = "Closing..."
        If (Not _analogInput Is Nothing) AndAlso _analogInput.IsOpen Then

            RemoveHandler _analogInput.BufferDone, AddressOf analogInputBufferDone
            RemoveHandler _analogInput.OverrunError, AddressOf analogInputOverrunError
            RemoveHandler _analogInput.QueueDone, AddressOf analogInputQueueDone
            RemoveHandler _analogInput.TriggerError, AddressOf analogInputTriggerError

            _analogInput.Close()

        End If
        Me.statusStatusBarPanel.Text = "Closed."
    End Sub

#End Region

End Class

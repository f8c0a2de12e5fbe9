Imports System.ComponentModel
Imports System.Drawing.Printing

Imports mellarex

Partial Friend Class MainPanel
    Inherits System.Windows.Forms.Form

#Region " OSCILLOSCOPE FUNCTIONS "

    ''' <summary> Sets the voltage strip chart to enter charting the voltage, presumably to diagnose
    ''' problems in the pressure measurements.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub enterStripCharting()

        ' Strip charting needs the acquisition board, so nothing happens in simulation or
        ' retrieve-only operation.
        If Not Gopher.UsingDevices Then
            Exit Sub
        End If

        Try
            ' Open takes the licensed board name; when it returns False, no channel is configured
            ' and the else branch only reports the failure.
            If voltageStripChart.Open(Gopher.Licenser.BoardName) Then
                ' Channels and timing are set only when the chart is not already running; a chart
                ' that is already charting keeps its settings and only gets StartCharting again.
                If Not voltageStripChart.Charting Then

                    ' Clearing first keeps channels from piling up when this method runs more than
                    ' once on the same chart.
                    voltageStripChart.ClearChannelList()

                    ' not needed for multiple channels
                    voltageStripChart.AnalogInput.ChannelGain = Sensor.ConfigurationAnalogInputGain

                    ' set the Direct channel
                    voltageStripChart.AddChannel(Gopher.Test.DirectMountSensor.ConfigurationAnalogInputChannel, "Direct")

                    ' get remote channel if configured to use the remote sensor
                    If Gopher.UsingRemoteSensor Then
                        ' The gain is set again before each AddChannel, so every channel is added
                        ' with the configured gain, the remote channel included.
                        voltageStripChart.AnalogInput.ChannelGain = Sensor.ConfigurationAnalogInputGain
                        voltageStripChart.AddChannel(Gopher.Test.RemoteMountSensor.ConfigurationAnalogInputChannel, "Remote")
                    End If

                    ' set the voltage channel
                    voltageStripChart.AnalogInput.ChannelGain = Sensor.ConfigurationAnalogInputGain
                    ' Channels are added in a fixed order: Direct, then Remote when the remote
                    ' sensor is used, then Supply.
                    voltageStripChart.AddChannel(Gopher.Test.SupplySensor.ConfigurationAnalogInputChannel, "Supply")

                    ' Unipolar scale, since the transmitter and supply voltages charted here are
                    ' set up as positive signals.
                    voltageStripChart.IsBipolarChart = False
                    voltageStripChart.DisplayAverage = False

                    ' Timing example: at 60 per second, SamplingPeriod is 3/60 = 0.05 s, so one
                    ' sample is taken every three ticks of the nominal rate.
                    Dim samplingRate As Single = 60
                    voltageStripChart.SamplingPeriod = 3 / samplingRate
                    ' The 0.5 s cycle becomes 0.5 * 60 = 30 whole samples, which gives back 30 /
                    ' 60 = 0.5 s. A value such as 0.51 would give 30.6, which rounds to 31 and so
                    ' 0.5167 s.
                    Dim cyclePeriod As Single = 0.5
                    ' round off the cycle period to an integer number of samples
                    cyclePeriod = CType(CType(cyclePeriod * samplingRate, Integer), Single) / samplingRate
                    ' The display update count is the cycle divided by the sampling period: 0.5 /
                    ' 0.05 = 10 samples per update. The conversion to Integer rounds, so a Single
                    ' result such as 9.9999 still gives 10.
                    voltageStripChart.UpdateCycleCount = CType(cyclePeriod / voltageStripChart.SamplingPeriod, Integer)

                    ' Half a volt per division on the chart's vertical axis.
                    voltageStripChart.VoltsPerDivision = 0.5
                End If

                ' Runs on both paths, after a fresh setup or with the existing setup.
                voltageStripChart.StartCharting()

                ' Charting is the only check that starting worked, because StartCharting reports
                ' nothing back here.
                If Not voltageStripChart.Charting Then
                    _statusMessage = "Failed starting voltage strip chart."
                    Me.statusStatusBarPanel.Text = _statusMessage
                    ' try again after resetting the driver
                    Gopher.LogWarningWarningMessage(_statusMessage)
                    ' Starts once more after logging the failure, then closes the chart whatever
                    ' the outcome, so a failed start leaves the board released.
                    voltageStripChart.StartCharting()

                    ' After Close the chart is no longer open, and the next entry has to Open it
                    ' again.
                    voltageStripChart.Close()

                End If
            Else
                ' The failed Open case gets the same user message and log entry as a failed start.
                _statusMessage = "Failed starting voltage strip chart."
                Me.statusStatusBarPanel.Text = _statusMessage
                Gopher.LogWarningWarningMessage(_statusMessage)
            End If
        Catch

            ' try again after resetting the driver
            Try
                ' The second start and the close are each wrapped so that errors here cannot hide
                ' the original exception.
                Me.voltageStripChart.StartCharting()
                Me.voltageStripChart.Close()
            Catch
            End Try

            ' wrong board name
            _statusMessage = "Failed going into strip charting mode."
            ' The status bar and the log show a general failure before the original exception is
            ' passed on.
            Me.statusStatusBarPanel.Text = _statusMessage
            Gopher.LogWarningWarningMessage(_statusMessage)
            ' Throw with no argument passes on the original exception with its stack, so callers
            ' see the first error and not the cleanup error.
            Throw

        Finally
        End Try

    End Sub

    ''' <summary> Stops the voltage strip chart and terminates the driver. </summary>
    ''' <remarks></remarks>
    Private Sub exitStripCharting()

        ' This is the counterpart of enterStripCharting: it stops, clears and closes only a chart
        ' that is running.
        Try

            ' When the chart is not charting, nothing is stopped or closed here, and only the
            ' Finally step runs.
            If Me.voltageStripChart.Charting Then
                Me.voltageStripChart.StopCharting()
                Me.voltageStripChart.ClearChannelList()
                ' Channels are cleared before Close, so the next entry starts from an empty list
                ' even when it skips setup.
                Me.voltageStripChart.Close()
            End If

        Catch ex As BaseException

            Try
                ' Only BaseException is caught here; any other exception passes on to the caller
                ' after the Finally block has run.
                Me.voltageStripChart.Close()
            Catch
            End Try
            _statusMessage = "Failed exiting strip charting mode."
            Me.statusStatusBarPanel.Text = _statusMessage
            ' The exception is logged together with the message, unlike the warnings in
            ' enterStripCharting.
            Gopher.logMessage(_statusMessage, ex)

        Finally
            ' The Finally block runs on every path, so the chart control is enabled again after
            ' success, after a caught failure, and before another exception passes on.
            Me.voltageStripChart.Enabled = True
        End Try

    End Sub

#End Region

#Region " GLE, DP, and SPECTRUM CHARTING "

    ''' <summary> Creates the DP, Gle, Spectrum and Time arrival charts.  </summary>
    ''' <remarks> </remarks>
    Private Sub createCharts()


        'reset the charts.
        If Gopher.DPChart.ChartPane Is Nothing Then
            ' A Nothing ChartPane means the chart was never built, so each chart is created once
            ' and later calls leave it alone. DP and Gle get their scales computed before creation
            ' so the first drawing uses current settings.
            Gopher.UpdateDPChartScale()
            Gopher.DPChart.CreateChart(Me.dpChartPanel)
        End If

        ' Same create-once check for the Gle chart.
        If Gopher.GleChart.ChartPane Is Nothing Then
            Gopher.UpdateGleChartScale()
            Gopher.GleChart.CreateChart(Me.gleChartPanel)
        End If

        ' The spectrum and scope charts get no scale update before creation; they only rescale
        ' later through rescaleCharts.
        If Gopher.SpectrumChart.ChartPane Is Nothing Then
            Gopher.SpectrumChart.CreateChart(Me.SpectrumChartPanel)
        End If

        ' The scope chart is attached to the scope chart panel the same way.
        If Gopher.ScopeChart.ChartPane Is Nothing Then
            Gopher.ScopeChart.CreateChart(Me.scopeChartPanel)
        End If

    End Sub

    ''' <summary>  Rescales the DP and Gle chart.  </summary>
    ''' <remarks> </remarks>
    Private Shared Sub RescaleGleCharts()

        ' rescale the charts but leave the buttons active.
        Gopher.UpdateDPChartScale()
        ' The scale is recalculated on Gopher before Rescale, so the chart redraws with the new
        ' limits; in the other order it would redraw with the old limits.
        Gopher.DPChart.Rescale()

        Gopher.UpdateGleChartScale()
        ' Same order for the Gle chart: update the scale, then rescale.
        Gopher.GleChart.Rescale()

    End Sub

    ''' <summary>  Rescales all charts.  </summary>
    ''' <remarks> </remarks>
    Private Shared Sub rescaleCharts()

        ' Each chart group is rescaled only when the current protocol measures it, so charts for
        ' quantities the test does not produce are left alone.
        If Gopher.Test.Protocol.MeasuresGle Then
            RescaleGleCharts()
        End If

        If Gopher.Test.Protocol.MeasuresSre Then
            ' The spectrum and scope charts belong to SRE measurement.
            Gopher.SpectrumChart.Rescale()
            Gopher.ScopeChart.Rescale()
        End If

    End Sub

    ''' <summary>  Rescales the DP and Gle chart.  </summary>
    ''' <remarks> </remarks>
    Private Shared Sub rescaleGleChartsIfChanged()

        ' rescale the charts but leave the buttons active.
        Gopher.UpdateDPChartScale()
        ' Same as RescaleGleCharts, except that the chart redraws only when RescaleIfChanged finds
        ' a changed scale.
        Gopher.DPChart.RescaleIfChanged()

        Gopher.UpdateGleChartScale()
        ' The Gle chart is handled the same way, after its scale is recalculated.
        Gopher.GleChart.RescaleIfChanged()

    End Sub

    ''' <summary>  Rescales all charts.  </summary>
    ''' <remarks> </remarks>
    Private Shared Sub rescaleChartsIfChanged()

        If Gopher.Test.Protocol.MeasuresGle Then
            ' This is the conditional version of rescaleCharts, with the same protocol dispatch.
            rescaleGleChartsIfChanged()
        End If

        If Gopher.Test.Protocol.MeasuresSre Then
            ' SRE charts redraw only if their scale changed.
            Gopher.SpectrumChart.RescaleIfChanged()
            Gopher.ScopeChart.RescaleIfChanged()
        End If

    End Sub

#End Region

#Region " CHARTS "

    ''' <summary> Updates the chart data and redraws the chart panel. </summary>
    ''' <remarks> </remarks>
    Private Sub dpChartPropertiesUpdated(ByVal sender As Object, ByVal e As System.EventArgs)
        ' An empty chart is skipped, so a property change before any data arrives causes no work
        ' or repaint.
        If Gopher.DPChart.ElementCount > 0 Then
            Gopher.DPChart.UpdateData()
            ' Invalidate only marks the panel for repainting; the chart is redrawn on the next
            ' paint cycle.
            Me.dpChartPanel.Invalidate()
        End If
    End Sub

    ''' <summary> Updates the chart data and redraws the chart panel. </summary>
    ''' <remarks> </remarks>
    Private Sub gleChartPropertiesUpdated(ByVal sender As Object, ByVal e As System.EventArgs)
        If Gopher.GleChart.ElementCount > 0 Then
            ' Same guard and refresh for the Gle chart.
            Gopher.GleChart.UpdateData()
            Me.gleChartPanel.Invalidate()
        End If
    End Sub

    ''' <summary> Updates the chart data and redraws the chart panel. </summary>
    ''' <remarks> </remarks>
    Private Sub spectrumChartPropertiesUpdated(ByVal sender As Object, ByVal e As System.EventArgs)
        If Gopher.SpectrumChart.ElementCount > 0 Then
            ' Same guard and refresh for the spectrum chart.
            Gopher.SpectrumChart.UpdateData()
            Me.SpectrumChartPanel.Invalidate()
        End If
    End Sub

    ''' <summary> Updates the chart data and redraws the chart panel. </summary>
    ''' <remarks> </remarks>
    Private Sub scopeChartPropertiesUpdated(ByVal sender As Object, ByVal e As System.EventArgs)
        If Gopher.ScopeChart.ElementCount > 0 Then
            ' Same guard and refresh for the scope chart.
            Gopher.ScopeChart.UpdateData()
            Me.scopeChartPanel.Invalidate()
        End If
    End Sub

#End Region

#Region " UNITS METHODS "

    ''' <summary> Changes units to the user units. </summary>
    ''' <remarks></remarks>
    Private Sub applyFlowUnits()

        ' The labels are rewritten only when the user's volume or time unit differs from what was
        ' last applied, so repeated calls with the same units cost nothing.
        If Gopher.Units.UserVolumeUnits <> _currentVolumeUnits OrElse Gopher.Units.UserTimeUnits <> _currentTimeUnits Then

            ' When both stored units still hold their zero value, the change is applied without
            ' being logged as a user message.
            If _currentVolumeUnits <> CType(0, VolumeUnit) OrElse _currentTimeUnits <> CType(0, TimeUnit) Then
                _statusMessage = "Changing flow units."
                Gopher.LogInfoUserMessage(_statusMessage)
            End If

            ' The applied units are remembered so that the comparison above works on the next
            ' call.
            Me._currentVolumeUnits = Gopher.Units.UserVolumeUnits
            Me._currentTimeUnits = Gopher.Units.UserTimeUnits

            ' The flow labels get the combined flow caption in brackets, and the annual labels get
            ' only the volume caption.
            Me.sreFlowLabelLabel.Text = String.Format(Gopher.CultureInfo, "[{0}]", Gopher.Units.UserFlowCaption)
            Me.annualSreFlowLabelLabel.Text = String.Format(Gopher.CultureInfo, "{0}: ", Gopher.Units.UserVolumeCaption)
            Me.annualGleFlowLabelLabel.Text = String.Format(Gopher.CultureInfo, "{0}: ", Gopher.Units.UserVolumeCaption)
            Me.directMountFlowLabelLabel.Text = String.Format(Gopher.CultureInfo, "[{0}]", Gopher.Units.UserFlowCaption)
            ' The ampersand marks F as the label's access key.
            Me.meterFlowRateTextBoxLabel.Text = String.Format(Gopher.CultureInfo, "ESTIMATED AVERAGE &FLOW [{0}]: ", Gopher.Units.UserFlowCaption)

        End If

    End Sub

#End Region

#Region " USER INTERFACE CONTROL "

    Private Property calibrateButtonEnabled() As Boolean
        Get
            Return Me.calibrateCheckBox.Enabled
        End Get
        Set(ByVal Value As Boolean)
            ' AndAlso binds more tightly than OrElse, so this reads (Value AndAlso UsingDevices)
            ' OrElse UsingSimulation. In simulation the check box is enabled whatever Value is.
            Me.calibrateCheckBox.Enabled = Value AndAlso Gopher.UsingDevices OrElse Gopher.UsingSimulation
        End Set
    End Property

    Private Property calibrationTabPageVisible() As Boolean
        Get
            Return Me.calibrationTabPage.Visible
        End Get
        Set(ByVal Value As Boolean)
            ' Same precedence as calibrateButtonEnabled: simulation alone makes the calibration
            ' page visible.
            Me.calibrationTabPage.Visible = Value AndAlso Gopher.UsingDevices OrElse Gopher.UsingSimulation
        End Set
    End Property

    ''' <summary>
    ''' This enables measure mode once authentication works. Otherwise it reports the first reason
    ''' devices are unusable and falls back to simulation or retrieve-only mode. It returns
    ''' Gopher.UsingDevices.
    ''' </summary>
    Friend Function CanUseDevices(ByVal authenticate As Boolean) As Boolean

        ' Both the caller's authenticate flag and Gopher.CanUseDevices must be True for the ready
        ' message.
        If authenticate AndAlso Gopher.CanUseDevices Then
            measureModeMenuItem.Enabled = True
            _statusMessage = "Application is ready."
            Me.statusStatusBarPanel.Text = _statusMessage
            Gopher.LogVerboseUserMessage(_statusMessage)
        End If

        ' The checks below run in order, and only the first failing condition is reported:
        ' configuration, then hardware, then connection, then authentication.
        If Not Gopher.UsingDevices Then
            Me.supplyVoltageStatusBarPanel.Text = String.Empty
            ' The status bar shows the short reason, while the log gets the action the user should
            ' take.
            If Not Gopher.UseDevices Then
                _statusMessage = "Configured for no devices."
                Me.statusStatusBarPanel.Text = _statusMessage
                _statusMessage = "Change program configuration for using actual devices."
                Gopher.LogInfoUserMessage(_statusMessage)
            ElseIf Not LicenseManager.HardwareExists Then
                _statusMessage = "Hardware not found."
                Me.statusStatusBarPanel.Text = _statusMessage
                _statusMessage = "Reconnect the transmitter interface and restart the program."
                Gopher.LogInfoUserMessage(_statusMessage)
            ElseIf Not Gopher.Licenser.IsConnected Then
                ' The not-connected case only logs a warning; the status bar text comes from the
                ' mode message set below.
                _statusMessage = "Reconnect the transmitter interface and click Find from the strip chart."
                Gopher.LogWarningWarningMessage(_statusMessage)
            ElseIf Not Gopher.Licenser.Authenticated Then
                _statusMessage = "Failed authenticating."
                Me.statusStatusBarPanel.Text = _statusMessage
                Gopher.LogWarningWarningMessage(_statusMessage)
            End If
            ' Whatever the reason, simulation keeps measure mode available; without simulation
            ' only stored files can be reviewed.
            If Gopher.UsingSimulation Then
                measureModeMenuItem.Enabled = True
                _statusMessage = "Operating in simulation mode."
                Me.statusStatusBarPanel.Text = _statusMessage
            Else
                measureModeMenuItem.Enabled = False
                _statusMessage = "Operating in retrieve only mode."
                Me.statusStatusBarPanel.Text = _statusMessage
            End If

        End If

        ' The result reflects Gopher's state after these checks. It can be False even when the
        ' ready message was shown above.
        Return Gopher.UsingDevices

    End Function

    Private Sub clearGleScreenData()

        ' Clears every live and final GLE text field so that values from an earlier test are not
        ' shown with a new one.
        Me.currentDPLabel.Text = String.Empty
        Me.currentGleLabel.Text = String.Empty

        Me.directMountDPLabel.Text = String.Empty
        Me.directMountFlowLabel.Text = String.Empty
        Me.remoteMountDPLabel.Text = String.Empty
        Me.remoteMountFlowLabel.Text = String.Empty

        Me.gleDPLabel.Text = String.Empty
        Me.glePercentLabel.Text = String.Empty
        Me.gleCostLabel.Text = String.Empty
        Me.gleFlowLabel.Text = String.Empty
        Me.annualGleFlowLabel.Text = String.Empty

    End Sub

    Private Property computeButtonVisible() As Boolean
        Get
            Return Me.computeToolBarButton.Visible
        End Get
        Set(ByVal Value As Boolean)
            ' The compute button is shown only while reviewing a stored file whose header marks it
            ' as file version 5 or 6; at any other time Value is overridden to False.
            Me.computeToolBarButton.Visible = Value AndAlso
                Gopher.Test.InReviewingSubstate AndAlso
                (Gopher.Header.SreFileVersion5 OrElse
                Gopher.Header.SreFileVersion6)
        End Set
    End Property

    Private Sub enunciate(ByVal activeControl As Control, ByVal message As String)

        ' The icon is placed at the control's top right with no padding.
        Me.errorEnunciator.SetIconAlignment(activeControl, ErrorIconAlignment.TopRight)
        Me.errorEnunciator.SetIconPadding(activeControl, 0)
        ' The error is always cleared first, so a Nothing or empty message removes the icon and a
        ' non-empty one replaces it.
        Me.errorEnunciator.SetError(activeControl, String.Empty)
        If message IsNot Nothing AndAlso message.Length > 0 Then
            Me.errorEnunciator.SetError(activeControl, message)
        End If
    End Sub

    Private Sub initializeUserInterface()

        ' These MaxLength values limit what can be typed into the header and settings fields.
        Me.meterNumberTextBox.MaxLength = 32
        Me.meterPulsationTextBox.MaxLength = 512
        Me.operatorIdTextBox.MaxLength = 32
        Me.operatorNameTextBox.MaxLength = 64
        Me.organizationAddressTextBox.MaxLength = 64
        Me.organizationCityTextBox.MaxLength = 64
        Me.organizationNameTextBox.MaxLength = 64
        Me.organizationStateTextBox.MaxLength = 64
        Me.organizationZipTextBox.MaxLength = 32
        Me.stationLocationOneTextBox.MaxLength = 64
        Me.stationLocationTwoTextBox.MaxLength = 64
        Me.stationNameTextBox.MaxLength = 64
        Me.stationNumberTextBox.MaxLength = 32
        Me.testDetailsTextBox.MaxLength = 256
        Me.testTitleTextBox.MaxLength = 64

    End Sub

    Private Shared Sub issueEndOfTestWarnings()

        Dim message As String

        ' warns about inverted pressures.
        message = Gopher.Test.DirectMountSensor.NegativeDPWarning
        ' The remote sensor's warning is checked only when the direct sensor has none and the
        ' protocol measures GLE, so at most one inverted-pressure box is shown.
        If message.Length > 0 Then
            MessageBox.Show(message)
        ElseIf Gopher.Test.Protocol.MeasuresGle Then
            message = Gopher.Test.RemoteMountSensor.NegativeDPWarning
            If message.Length > 0 Then
                MessageBox.Show(message)
            End If
        End If
        ' message holds whichever of the direct or remote warnings was checked last, so the one
        ' shown is the one logged.
        If message.Length > 0 Then
            Gopher.LogWarningWarningMessage(message)
        End If

        ' warns about clipping.
        message = Gopher.Test.DirectMountSensor.ClippingWarning
        ' Clipping uses the same rule: the direct warning first, then the remote one for GLE
        ' protocols.
        If message.Length > 0 Then
            MessageBox.Show(message)
        ElseIf Gopher.Test.Protocol.MeasuresGle Then
            message = Gopher.Test.RemoteMountSensor.ClippingWarning
            If message.Length > 0 Then
                MessageBox.Show(message)
            End If
        End If
        If message.Length > 0 Then
            Gopher.LogWarningWarningMessage(message)
        End If

        If Gopher.Test.Protocol.MeasuresSre Then

            ' warns about high SRE.
            message = Gopher.Test.DirectMountSensor.HighSreWarning
            ' The high-SRE warning is shown here, and message is then replaced by the resonance
            ' warning below.
            If message.Length > 0 Then
                MessageBox.Show(message)
            End If

            ' warns about resonance.
            message = Gopher.Test.DirectMountSensor.Spectrum.ResonanceWarning
            If message.Length > 0 Then
                MessageBox.Show(message)
            End If
        End If

        ' Logs whatever message holds at this point, which is the resonance warning in SRE
        ' protocols.
        If message.Length > 0 Then
            Gopher.LogWarningWarningMessage(message)
        End If

    End Sub

    Private WriteOnly Property fileOpenButtonVisible() As Boolean
        Set(ByVal Value As Boolean)
            ' The retrieve mode menu item is checked for Nothing before Checked is read; the open
            ' button appears only in retrieve mode.
            Me.fileOpenToolBarButton.Visible = Value AndAlso
                Me.retrieveModeModeMenuItem IsNot Nothing AndAlso
                Me.retrieveModeModeMenuItem.Checked
        End Set
    End Property

    Private WriteOnly Property measureModeButtonsVisible() As Boolean
        Set(ByVal Value As Boolean)

            ' the buttons are visible if in retrieve mode
            If Value AndAlso Not Me.retrieveModeModeMenuItem.Checked Then
                ' but not if in measure mode.
                If (Gopher.Test.InReadyState OrElse
                    Gopher.Test.InMeasureState) AndAlso
                            (Gopher.Test.Calibrated AndAlso
                            Gopher.UsingDevices OrElse
                            Gopher.UsingSimulation) Then
                    ' This is reached only outside retrieve mode, in the ready or measure state,
                    ' and when calibrated with devices or running a simulation. By operator
                    ' precedence, simulation alone satisfies the last group.
                    Value = True
                Else
                    Value = False
                End If
            Else
                ' Retrieve mode, or a False Value, hides all measurement buttons.
                Value = False
            End If

            Me.sreToolBarButton.Visible = Value
            ' The bias and GLE buttons also need the remote sensor.
            Me.biasToolBarButton.Visible = Value AndAlso Gopher.UsingRemoteSensor
            Me.noiseToolBarButton.Visible = Value
            Me.gleToolBarButton.Visible = Value AndAlso Gopher.UsingRemoteSensor

        End Set
    End Property

    Private WriteOnly Property modeButtonVisible() As Boolean
        Set(ByVal Value As Boolean)
            ' The mode button is hidden during collecting, preparing or computing, so mode cannot
            ' change in the middle of a run.
            Me.modeToolBarButton.Visible = Value AndAlso
                Not (Gopher.Test.InCollectingSubstate OrElse
                    Gopher.Test.InPreparingSubstate OrElse
                    Gopher.Test.InComputingSubstate)
        End Set
    End Property

    Private Sub prepareResultFramesForTest(ByVal newProtocol As Protocol)

        ' Final result frames are hidden when a test starts. Live frames are only shown here, so a
        ' frame the protocol does not need keeps its earlier visibility.
        Me.gleResultsGroupBox.Visible = False
        Me.sreResultsGroupBox.Visible = False

        If newProtocol.MeasuresSre Then
            Me.sreSegmentsGroupBox.Visible = True
            Me.currentSreGroupBox.Visible = True
        End If
        If newProtocol.MeasuresGle Then
            Me.currentGleGroupBox.Visible = True
        End If

    End Sub

    Private Sub prepareFinalResultFrames(ByVal newProtocol As Protocol,
                                         ByVal hasAnnualData As Boolean)

        ' The two automatic-compressor protocols keep their live frames and show no annual
        ' results. Any other protocol hides the live frames and shows the annual result frames
        ' only when hasAnnualData is True.
        If newProtocol.Number = TestProtocol.GleSreNoiseTest Then

            Me.currentSreGroupBox.Visible = True
            Me.currentGleGroupBox.Visible = True

            Me.gleResultsGroupBox.Visible = False
            Me.sreResultsGroupBox.Visible = False

        ElseIf newProtocol.Number = TestProtocol.SreNoiseTest Then

            Me.gleResultsGroupBox.Visible = False
            Me.sreResultsGroupBox.Visible = False

            Me.currentSreGroupBox.Visible = True
            Me.currentGleGroupBox.Visible = False

        Else

            Me.currentSreGroupBox.Visible = False
            Me.currentGleGroupBox.Visible = False

            Me.gleResultsGroupBox.Visible = hasAnnualData
            Me.sreResultsGroupBox.Visible = hasAnnualData

        End If

    End Sub

    Private Property printButtonVisible() As Boolean
        Get
            Return Me.printToolBarButton.Visible
        End Get
        Set(ByVal Value As Boolean)
            ' Printing needs the Value flag, at least one installed printer, and the reviewing
            ' substate; PrinterSettings.InstalledPrinters lists the printers installed on this
            ' machine.
            Me.printToolBarButton.Visible = Value AndAlso
                 PrinterSettings.InstalledPrinters.Count > 0 AndAlso
                 Gopher.Test.InReviewingSubstate
        End Set
    End Property

    ''' <summary>
    ''' The default indexed property maps segment index 0 to 9 onto the ten segment text boxes. Any
    ''' other index returns Nothing, so callers must check it.
    ''' </summary>
    Default Friend ReadOnly Property segmentSreLabel(ByVal sreSegmentIndex As Integer) As System.Windows.Forms.TextBox
        Get
            Select Case sreSegmentIndex
                Case 0
                    Return Me.segmentSreLabel0
                Case 1
                    Return Me.segmentSreLabel1
                Case 2
                    Return Me.segmentSreLabel2
                Case 3
                    Return Me.segmentSreLabel3
                Case 4
                    Return Me.segmentSreLabel4
                Case 5
                    Return Me.segmentSreLabel5
                Case 6
                    Return Me.segmentSreLabel6
                Case 7
                    Return Me.segmentSreLabel7
                Case 8
                    Return Me.segmentSreLabel8
                Case 9
                    Return Me.segmentSreLabel9
            End Select
            Return Nothing
        End Get
    End Property

    Private Property startStopButtonVisible() As Boolean
        Get
            Return Me.startStopToolBarButton.Visible
        End Get
        Set(ByVal Value As Boolean)
            Me.startStopToolBarButton.Visible = (Value AndAlso
                (Gopher.Test.InMeasureState OrElse
                Gopher.Test.InMeasuringState) AndAlso
                (Gopher.Test.Calibrated AndAlso
                Gopher.UsingDevices OrElse
                Gopher.UsingSimulation))
        End Set
    End Property

#End Region

#Region " UPDATE USER INTERFACE  "

    ''' <summary> Updates the main status panel. </summary>
    ''' <remarks></remarks>
    Private Sub updateMainStatusPanel()

        ' A null or empty active path both count as no file yet.
        If Gopher.SreFileManager.ActiveFilePathName Is Nothing OrElse
            Gopher.SreFileManager.ActiveFilePathName.Length = 0 Then
            ' during measure mode, the active file path name is not set until after the file name was defined when storing the run.
            Me.dataFilePathNameStatusBarPanel.Text = FileManager.DataFileDateTitle(Date.Now)
            ' Until the run is stored, the panel shows the date-based title and path for the
            ' current time.
            Me.dataFilePathNameStatusBarPanel.ToolTipText = Gopher.SreFileManager.DataFilePathName(Date.Now)
        Else
            ' Once a file is active, its title is shown and the full path goes in the tooltip.
            Me.dataFilePathNameStatusBarPanel.Text = Gopher.SreFileManager.ActiveFileTitle
            Me.dataFilePathNameStatusBarPanel.ToolTipText = Gopher.SreFileManager.ActiveFilePathName
        End If

    End Sub

    ''' <summary> Updates the status bar. </summary>
    ''' <remarks></remarks>
    Private Sub updateSettingsStatusBar()
        ' Operator, organization, station and gas price come straight from Gopher's current
        ' settings.
        Me.operatorStatusBarPanel.Text = Gopher.User.Name
        Me.organizationStatusBarPanel.Text = Gopher.Organization.Name
        Dim builder As New System.Text.StringBuilder
        builder.Append(Gopher.Station.Name)
        ' The station number is appended only when it has non-blank characters.
        If Gopher.Station.Number.Trim.Length > 0 Then
            builder.Append("")
            builder.Append(Gopher.Station.Number)
        End If
        Me.stationNameStatusBarPanel.Text = builder.ToString()
        Me.stationLocationStatusBarPanel.Text = Gopher.Station.LocationOne
        Me.gasPriceStatusBarPanel.Text = Gopher.Station.GasPriceCaption
    End Sub

    Private Property UsingGle() As Boolean
        Get
            ' Whether GLE is in use is read from the tab's presence, not from a separate flag.
            Return Me.mainTabControl.Contains(Me.gleTabPage)
        End Get
        Set(ByVal Value As Boolean)

            ' add or remove the GLE tabs.
            If CType(Value Xor Me.mainTabControl.Contains(Me.gleTabPage), Boolean) Then

                ' save the selected tab.
                Dim mainPage As TabPage = Me.mainTabControl.SelectedTab
                ' The current selections are saved before the collections change, so they can be
                ' restored afterwards.
                Dim optionsPage As TabPage = Me.optionsTabControl.SelectedTab

                ' This point is reached only when Value differs from the tab's present state,
                ' through the Xor above, so setting the same value twice does not add a page
                ' twice.
                If Value Then

                    ' add the Gle tabs and make them visible
                    Me.mainTabControl.TabPages.Remove(Me.stripChartTabPage)
                    ' Add only appends, so the strip chart and messages pages are taken out and
                    ' added back to place the GLE tab before them.
                    Me.mainTabControl.TabPages.Remove(Me.messagesTabPage)
                    Me.mainTabControl.TabPages.Add(Me.gleTabPage)
                    Me.mainTabControl.TabPages.Add(Me.stripChartTabPage)
                    Me.mainTabControl.TabPages.Add(Me.messagesTabPage)
                    Me.remoteMountCalGroupBox.Visible = True
                    ' The calibration group for the remote mount is shown and the GLE options page
                    ' is appended.
                    Me.optionsTabControl.TabPages.Add(Me.gleOptionsTabPage)

                    ' restore the selected tab.
                    Me.mainTabControl.SelectedTab = mainPage
                    Me.optionsTabControl.SelectedTab = optionsPage

                Else

                    ' remove the Gle tabs and hide them.
                    Me.mainTabControl.TabPages.Remove(Me.gleTabPage)
                    Me.optionsTabControl.TabPages.Remove(Me.gleOptionsTabPage)


                    ' reset the selected tab to the nearest preceding main tab.
                    If mainPage Is Me.gleTabPage Then
                        ' When the removed GLE tab was selected, the selection falls back to the
                        ' settings page.
                        Me.mainTabControl.SelectedTab = Me.SettingTabPage
                    Else
                        Me.mainTabControl.SelectedTab = mainPage
                    End If

                    ' reset the selected tab to the nearest preceding options tab.
                    If optionsPage Is Me.gleOptionsTabPage Then
                        ' The options control falls back to the program options page in the same
                        ' way.
                        Me.optionsTabControl.SelectedTab = Me.programOptionsTabPage
                    Else
                        Me.optionsTabControl.SelectedTab = optionsPage
                    End If

                End If
            End If

        End Set
    End Property

#End Region

#Region " REPORT METHODS "

    ''' <summary>
    ''' WithEvents connects the ReportPageStated and ReportEnd handlers below; each print replaces
    ''' this object with a new report.
    ''' </summary>
    Private WithEvents report As SreReport

    ''' <summary>
    ''' A protocol that measures both quantities adds two reports per file: GLE with False first,
    ''' then SRE with True.
    ''' </summary>
    Private Shared Sub addTestReports(ByVal report As SreReport, ByVal fileName As String)
        If Gopher.Test.Protocol.MeasuresGle Then
            report.AddTestReport(fileName, Gopher.Test.Protocol, False)
        End If
        If Gopher.Test.Protocol.MeasuresSre Then
            report.AddTestReport(fileName, Gopher.Test.Protocol, True)
        End If
    End Sub

    Private Shared Sub addReportsFiles(ByVal report As SreReport)

        ' With zero or one listed file, the active file is reported without being read again.
        If Gopher.SreFileManager.ReportFileCount <= 1 Then
            addTestReports(report, Gopher.SreFileManager.ActiveFilePathName)
        Else

            Dim fileName As String
            For Each fileName In Gopher.SreFileManager.ReportFiles
                ' Each listed file is read before it is added. A file whose Read returns False is
                ' skipped without a message, and the protocol check in addTestReports runs after
                ' each Read.
                If Gopher.SreFileManager.Read(fileName, False) Then
                    addTestReports(report, fileName)
                End If
            Next
        End If

    End Sub

    Private Sub printReport()

        If Gopher.SreFileManager.ReportFileCount = 1 Then
            ' Either branch sets the printing substate; ReportEnd sets the test back to reviewing.
            Gopher.Test.CurrentSubState = Gopher.Test.PrintingSubstate
        Else
            Gopher.Test.CurrentSubState = Gopher.Test.PrintingSubstate
        End If

        _statusMessage = "Printing report..."
        Me.statusStatusBarPanel.Text = _statusMessage
        Gopher.LogVerboseUserMessage(_statusMessage)

        ' allow printing to a file only if more than one report is printing
        Dim printToFile As Boolean = Gopher.SreFileManager.ReportFileCount > 1

        ' print as a book of several files if several files are listed
        Dim printAsBook As Boolean = Gopher.SreFileManager.ReportFileCount > 1

        ' The report is built from the active file, with print-to-file and book mode both on only
        ' when more than one file is listed.
        Me.report = New SreReport(Gopher.SreFileManager.ActiveFilePathName, printToFile, printAsBook)
        addReportsFiles(Me.report)
        ' The files are added before Print, so every file read above is in the printed report.
        Me.report.Print(Me, True)

    End Sub

    Private Sub report_ReportPageStated(ByVal sender As Object, ByVal e As mellarex.Drawing.Reporting.ReportPageEventArgs) Handles report.ReportPageStated
        ' The page number and page count come from the report's page event.
        _statusMessage = String.Format(Gopher.CultureInfo, "Printing page {0} of {1}...", e.PageNumber, e.PageCount)
        Me.statusStatusBarPanel.Text = _statusMessage
        Gopher.LogVerboseUserMessage(_statusMessage)
    End Sub

    Private Sub report_ReportEnd(ByVal sender As Object, ByVal e As mellarex.Drawing.Reporting.ReportPageEventArgs) Handles report.ReportEnd
        _statusMessage = "Printing completed."
        Me.statusStatusBarPanel.Text = _statusMessage
        Gopher.LogVerboseUserMessage(_statusMessage)
        ' Returning to reviewing is what printButtonVisible and computeButtonVisible require, so
        ' these buttons can show again.
        Gopher.Test.CurrentSubState = Gopher.Test.ReviewingSubstate
    End Sub

#End Region

End Class

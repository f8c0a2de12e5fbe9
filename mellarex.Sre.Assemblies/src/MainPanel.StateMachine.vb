#Region " Imports "

Imports mellarex.Drivers.OpenLayers.Easy
Imports mellarex.Sre
Imports mellarex.Support

#End Region

Partial Friend Class MainPanel
    Inherits System.Windows.Forms.Form


#Region " FORM METHODS "

    ''' <summary> Transmogrify the form to show the current state of affairs. </summary>

    Private Sub updateCalibrationDisplay()

        'update the state of calibration.
        Me.directMountCalGroupBox.Text = If(Gopher.Test.DirectMountSensor.CalibrationLine.Calibrated,
                                            String.Format(Gopher.CultureInfo, "{0} (Calibrated)", Gopher.Test.DirectMountSensor.InstanceName),
                                            String.Format(Gopher.CultureInfo, "{0} (Must Calibrate)", Gopher.Test.DirectMountSensor.InstanceName))

        ' The direct-mount high-point row takes its voltage from the conversion line's insertion
        ' output and its pressure from the user caption. The Y/N flag comes from the calibration
        ' line's HighpointSet, so the operator can see whether this point has been measured.
        Me.directMountHighVoltageLabel.Text = Gopher.Test.DirectMountSensor.ConversionLineOutputInsertion
        Me.directMountHighPressureTextBox.Text = Gopher.Test.DirectMountSensor.UserHighPressureCaption
        Me.directMountHighPointMeasuredLabel.Text = If(Gopher.Test.DirectMountSensor.CalibrationLine.HighpointSet, "Y", "N")

        ' The low-point row takes its voltage from the conversion line's origin output and its
        ' flag from LowPointSet. The group box caption reads "(Calibrated)" only when the sensor's
        ' CalibrationLine reports Calibrated.
        Me.directMountSensorLowVoltageLabel.Text = Gopher.Test.DirectMountSensor.ConversionLineOutputOrigin
        Me.directMountSensorLowPressureLabel.Text = Gopher.Test.DirectMountSensor.UserLowPressureCaption
        Me.directMountLowPointMeasuredLabel.Text = If(Gopher.Test.DirectMountSensor.CalibrationLine.LowPointSet, "Y", "N")

        ' if we have a GLE and we want remote calibration.
        If Gopher.UsingRemoteSensor Then

            ' The remote rows are refreshed only when Gopher.UsingRemoteSensor is set; otherwise
            ' they keep their previous text. In that case noneReadyTransition hides the remote
            ' group box.
            Me.remoteMountCalGroupBox.Text = If(Gopher.Test.RemoteMountSensor.CalibrationLine.Calibrated,
                                                String.Format(Gopher.CultureInfo, "{0} (Calibrated)", Gopher.Test.RemoteMountSensor.InstanceName),
                                                String.Format(Gopher.CultureInfo, "{0} (Must Calibrate)", Gopher.Test.RemoteMountSensor.InstanceName))

            Me.remoteMountSensorHighVoltageLabel.Text = Gopher.Test.RemoteMountSensor.ConversionLineOutputInsertion
            Me.remoteMountHighPressureTextBox.Text = Gopher.Test.RemoteMountSensor.UserHighPressureCaption
            Me.remoteMountHighPointMeasuredLabel.Text = If(Gopher.Test.RemoteMountSensor.CalibrationLine.HighpointSet, "Y", "N")

            Me.remoteMountSensorLowVoltageLabel.Text = Gopher.Test.RemoteMountSensor.ConversionLineOutputOrigin
            Me.remoteMountSensorLowPressureLabel.Text = Gopher.Test.RemoteMountSensor.UserLowPressureCaption
            Me.remoteMountLowPointMeasuredLabel.Text = If(Gopher.Test.RemoteMountSensor.CalibrationLine.LowPointSet, "Y", "N")

        End If

        ' Accept is enabled only while calibrating and only once the calibration lines were set.
        ' Every state change that leaves calibrating must call this method again, or the button
        ' stays live.
        Me.acceptCalibrationButton.Enabled = Gopher.Test.InCalibratingState AndAlso Gopher.Test.WereCalibrationLinesSet

    End Sub

    ''' <summary> Accept the lines. </summary>
    Private Sub acceptCalibrationButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles acceptCalibrationButton.Click

        'Calculate the new calibration lines
        Gopher.Test.AcceptCalibrationLine()

        ' AcceptCalibrationLine always runs first, and Gopher.Test.Calibrated is read afterwards
        ' as its outcome. On success, two Yes answers are needed before settings are written and
        ' the display is refreshed. Either No skips both and only records the cancel in the status
        ' bar and verbose log.
        If Gopher.Test.Calibrated Then

            ' _statusMessage serves first as the dialog prompt and is then overwritten with the
            ' outcome text in each branch below.
            _statusMessage = "This will replace the previous calibration data with new data. Do you accept the new calibration data?"
            If MessageBox.Show(_statusMessage,
                               "Replace Previous Calibration Data?", MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question) = DialogResult.Yes Then

                ' Second confirmation: the settings write below runs only after two consecutive
                ' Yes answers.
                If MessageBox.Show("Are you sure?", "Are you sure?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                    _statusMessage = "Accepted new calibration lines."
                    Me.statusStatusBarPanel.Text = _statusMessage : Gopher.LogVerboseUserMessage(_statusMessage)

                    'Save the new calibration data
                    Me.statusStatusBarPanel.Text = "Saving settings..."
                    ' Settings are saved before the calibration display is refreshed, so the
                    ' captions shown afterwards match what was written.
                    Gopher.SreFileManager.WriteSettings()

                    Me.updateCalibrationDisplay()

                    Me.statusStatusBarPanel.Text = "Settings saved."
                    ' Measure-mode buttons appear only after an accepted and saved calibration;
                    ' the failure branch below hides them.
                    Me.measureModeButtonsVisible = True

                Else

                    _statusMessage = "Canceled replacing calibration lines with new ones."

                    Me.statusStatusBarPanel.Text = _statusMessage : Gopher.LogVerboseUserMessage(_statusMessage)

                End If

            Else

                _statusMessage = "Canceled new calibration lines."
                Me.statusStatusBarPanel.Text = _statusMessage : Gopher.LogVerboseUserMessage(_statusMessage)

            End If

        Else

            ' On failure the measure buttons are hidden and the message comes from the first
            ' uncalibrated line: direct before remote, with remote checked only when
            ' UsingRemoteSensor is set. The generic text is used only when both sensors report
            ' calibrated but the test does not.
            Me.measureModeButtonsVisible = False
            If Not Gopher.Test.DirectMountSensor.CalibrationLine.Calibrated Then
                _statusMessage = Gopher.Test.DirectMountSensor.CalibrationLine.StatusMessage
            ElseIf Gopher.UsingRemoteSensor AndAlso Not Gopher.Test.RemoteMountSensor.CalibrationLine.Calibrated Then
                _statusMessage = Gopher.Test.RemoteMountSensor.CalibrationLine.StatusMessage
            Else
                _statusMessage = "Failed calculating calibration line."
            End If
            MessageBox.Show(_statusMessage, "Failed calculation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' The status bar shows at most the first 64 characters (a 100-character message shows
            ' characters 0 to 63). The message box and the warning log get the full text.
            Me.statusStatusBarPanel.Text = mellarex.Support.Text.Manager.SafeSubstring(_statusMessage, 0, 64)
            Gopher.LogWarningWarningMessage(_statusMessage)

        End If

    End Sub

#End Region

#Region " FORM CONTROL EVENT HANDLERS "

    ''' <summary>
    ''' Checking the box sends Calibrate and unchecking it sends Stop. The InCalibratingState tests
    ''' stop a check change that already matches the state from sending the signal again. No signal
    ''' is sent in the None state or while the box is disabled, but the caption below is still
    ''' updated.
    ''' </summary>
    Private Sub calibrateCheckBox_CheckStateChanged(ByVal sender As Object, ByVal eventArgs As EventArgs) _
    Handles calibrateCheckBox.CheckStateChanged

        If Not Gopher.Test.InNoneState AndAlso Me.calibrateCheckBox.Enabled Then

            If Me.calibrateCheckBox.Checked AndAlso Not Gopher.Test.InCalibratingState Then

                Me.processStateTransition(TestSignal.Calibrate)

            ElseIf Not Me.calibrateCheckBox.Checked AndAlso Gopher.Test.InCalibratingState Then

                Me.processStateTransition(TestSignal.Stop)

            End If

        End If

        ' The caption follows the checked state on every call, whether or not a signal was sent
        ' above.
        If Me.calibrateCheckBox.Checked Then
            Me.calibrateCheckBox.Text = "RELEASE TO END CALIBRATION"
        Else
            Me.calibrateCheckBox.Text = "MONITOR SENSORS FOR CALIBRATION"
        End If

    End Sub

    ''' <summary> Requests full span calibration. </summary>
    Private Sub fullSpan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles remoteMountSensorHighVoltageLabel.Click, directMountHighVoltageLabel.Click

        ' Either high-voltage label, direct or remote, sets the single test-wide CalibrationSpan;
        ' the click itself applies no voltage.
        Gopher.Test.CalibrationSpan = Span.Full

    End Sub
#End Region

#Region " BPR MOUNT GRAPHICS CALIBRATION CONTROL EVENT HANDLERS "

    ''' <summary> Updates the Calibration groupbox according to the calibration counter. </summary>
    Private Sub CalibrationUpdated(ByVal sender As Object, ByVal e As System.EventArgs)

        ' With no Handles clause, this method runs only when it has been subscribed through
        ' AddHandler. It simply redraws the whole calibration group from the test's sensors.
        Me.updateCalibrationDisplay()

    End Sub

    ''' <summary>
    ''' Sets the system to calibrate to full span. Zero is now set for the calibration line.
    ''' </summary>
    Private Sub highPressureCalibrationButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles highPressureCalibrationButton.Click

        ' Applies the high calibration voltage through the test object; the status text and
        ' verbose log then report it as full span.
        Gopher.Test.ApplyHighCalibrationVoltage()

        _statusMessage = "Applied full span calibration."
        Me.statusStatusBarPanel.Text = _statusMessage : Gopher.LogVerboseUserMessage(_statusMessage)

    End Sub

    ''' <summary>
    ''' Requests zero calibration.
    ''' </summary>
    Private Sub lowPointCalibrationLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles remoteMountSensorLowVoltageLabel.Click, directMountSensorLowVoltageLabel.Click

        ' The low-point counterpart of fullSpan_Click: either low-voltage label sets the shared
        ' CalibrationSpan to Span.Zero.
        Gopher.Test.CalibrationSpan = Span.Zero

    End Sub

    ''' <summary>
    ''' Sets the system to calibrate to zero.  Full span is now set for the calibration line.
    ''' </summary>
    Private Sub lowPressureCalibrationButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles lowPressureCalibrationButton.Click

        ' Applies the low calibration voltage through the test object; the status text and verbose
        ' log report it as zero calibration.
        Gopher.Test.ApplyLowCalibrationVoltage()

        _statusMessage = "Applied zero calibration."
        Me.statusStatusBarPanel.Text = _statusMessage : Gopher.LogVerboseUserMessage(_statusMessage)

    End Sub

    ''' <summary> Event handler. Called by the direct mount high pressure text box for validating events. </summary>
    Private Sub directMountHighPressureTextBox_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles directMountHighPressureTextBox.Validating

        ' Edits are accepted only while calibrating; every other state cancels the edit, which
        ' keeps focus in the box. Empty or non-numeric text also cancels. Numeric text is trimmed
        ' and parsed with Gopher.CultureInfo into a Single: " 250 " becomes "250" and is stored as
        ' 250.0 in UserHighPressure.
        Dim tb As System.Windows.Forms.TextBox = CType(sender, System.Windows.Forms.TextBox)
        If Gopher.Test.InCalibratingState Then

            Dim valueAsString As String = tb.Text.Trim
            If valueAsString.Length = 0 Then
                _statusMessage = "Full Span Pressuem must not be empty."
                e.Cancel = True
            Else
                If mellarex.Support.Text.Manager.IsNumber(valueAsString) Then
                    ' On success the message is emptied, so enunciate receives an empty string
                    ' rather than an earlier error.
                    _statusMessage = String.Empty
                    Gopher.Test.DirectMountSensor.UserHighPressure = Single.Parse(valueAsString, Gopher.CultureInfo)
                Else
                    _statusMessage = "Enter a numeric value"
                    e.Cancel = True
                End If
            End If

        Else

            _statusMessage = "Start monitoring sensors before changing the calibration pressure span."
            e.Cancel = True

        End If

        ' enunciate runs on every path with whichever message the branches above left.
        Me.enunciate(tb, _statusMessage)

    End Sub

    ''' <summary> Event handler. Called by the remote mount high pressure text box for validating events. </summary>
    Private Sub remoteMountHighPressureTextBox_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles remoteMountHighPressureTextBox.Validating

        ' Same rules as the direct-mount validator, but the value goes to
        ' RemoteMountSensor.UserHighPressure. This handler does not check UsingRemoteSensor
        ' itself.
        Dim tb As System.Windows.Forms.TextBox = CType(sender, System.Windows.Forms.TextBox)
        If Gopher.Test.InCalibratingState Then

            Dim valueAsString As String = tb.Text.Trim
            If valueAsString.Length = 0 Then
                _statusMessage = "Full Span Pressuem must not be empty."
                e.Cancel = True
            Else
                If mellarex.Support.Text.Manager.IsNumber(valueAsString) Then
                    _statusMessage = String.Empty
                    Gopher.Test.RemoteMountSensor.UserHighPressure = Single.Parse(valueAsString, Gopher.CultureInfo)
                Else
                    _statusMessage = "Enter a numeric value"
                    e.Cancel = True
                End If
            End If

        Else

            _statusMessage = "Start monitoring sensors before changing the calibration pressure span."
            e.Cancel = True

        End If

        Me.enunciate(tb, _statusMessage)

    End Sub

#End Region

#Region " BPR STATE MACHINE "

    ''' <summary>
    ''' Select Case True runs the first state predicate that is True, so the order of the cases
    ''' decides which handler wins; a signal is dropped if no state matches. Handlers often set a
    ''' new state and call this method again. For example, Exit in Retrieve sets Ready and dispatches
    ''' again; Ready runs readyNoneTransition, which sets None; the final Exit in None does nothing,
    ''' which ends the chain.
    ''' </summary>
    Private Sub processStateTransition(ByVal signal As TestSignal)

        Select Case True

            Case Gopher.Test.InNoneState

                Me.processNoneStateTransitions(signal)

            Case Gopher.Test.InReadyState

                Me.processReadyStateTransitions(signal)

            Case Gopher.Test.InCalibratingState

                Me.processCalibratingStateTransitions(signal)

            Case Gopher.Test.InMeasureState

                Me.processMeasureStateTransitions(signal)

            Case Gopher.Test.InMeasuringState

                Me.processMeasuringStateTransitions(signal)

            Case Gopher.Test.InRetrieveState

                Me.processRetrieveStateTransitions(signal)

        End Select

    End Sub

    ''' <summary>
    ''' In the calibrating state only Exit and Stop are accepted; every other signal is logged as a
    ''' developer warning and leaves the state unchanged.
    ''' </summary>
    Private Sub processCalibratingStateTransitions(ByVal signal As TestSignal)

        ' Both legal signals leave calibrating, where the simulation timer made the voltages.
        If signal = TestSignal.Exit OrElse signal = TestSignal.Stop Then Me.simulationTimer.Stop()

        Select Case signal

            Case TestSignal.None, TestSignal.Calibrate, TestSignal.Measure, TestSignal.Retrieve, TestSignal.Start

                _statusMessage = "Illegal signal in Calibrating State: " & signal.ToString
                Me.statusStatusBarPanel.Text = _statusMessage : Gopher.LogWarningDeveloperMessage(_statusMessage)

            ' Exit steps to Ready and is dispatched again, so Ready's Exit case runs
            ' readyNoneTransition and the test ends in None.
            Case TestSignal.Exit

                Gopher.Test.CurrentState = Gopher.Test.ReadyState
                Me.processStateTransition(TestSignal.Exit)

            ' Stop only returns to Ready, with no further dispatch and no save.
            Case TestSignal.Stop

                Gopher.Test.CurrentState = Gopher.Test.ReadyState

        End Select

    End Sub

    ''' <summary>
    ''' Measure re-runs refreshProtocol and stays in the Measure state. Calibrate, Exit and Retrieve
    ''' first step to Ready and dispatch again, so Ready's handling runs for them. Start enters
    ''' measuring only when promptStarting returns True.
    ''' </summary>
    Private Sub processMeasureStateTransitions(ByVal signal As TestSignal)

        Select Case signal

            ' None is the only illegal signal here; all others have a case below.
            Case TestSignal.None

                _statusMessage = "Illegal signal in Measure State: " & signal.ToString
                Me.statusStatusBarPanel.Text = _statusMessage : Gopher.LogWarningDeveloperMessage(_statusMessage)

            Case TestSignal.Calibrate

                ' Stepping to Ready first makes the dispatch below reach
                ' processReadyStateTransitions, which enters the calibrating state.
                Gopher.Test.CurrentState = Gopher.Test.ReadyState

                Me.processStateTransition(TestSignal.Calibrate)

            Case TestSignal.Exit

                Gopher.Test.CurrentState = Gopher.Test.ReadyState
                Me.processStateTransition(TestSignal.Exit)

            Case TestSignal.Measure

                ' refresh protocol
                Me.refreshProtocol()

            Case TestSignal.Retrieve

                ' Going through Ready lets Ready's Retrieve case exit strip charting before the
                ' state becomes Retrieve.
                Gopher.Test.CurrentState = Gopher.Test.ReadyState
                Me.processStateTransition(TestSignal.Retrieve)

            Case TestSignal.Start

                ' Starts a timer to start a timer.
                ' just start the overall timer,
                ' leave the reading taking timer stopped
                ' and start a timer to check when to reset 
                ' the overall timer as well as start a new rest timer.
                If Me.promptStarting Then Me.enterMeasuringState()

            ' Stop drops to Ready without another dispatch.
            Case TestSignal.Stop

                Gopher.Test.CurrentState = Gopher.Test.ReadyState

        End Select

    End Sub

    ''' <summary>
    ''' In the measuring state only Exit and Stop are accepted; every other signal is logged as
    ''' illegal.
    ''' </summary>
    Private Sub processMeasuringStateTransitions(ByVal signal As TestSignal)

        Select Case signal

            Case TestSignal.None, TestSignal.Calibrate, TestSignal.Measure, TestSignal.Retrieve, TestSignal.Start

                _statusMessage = "Illegal signal in Measuring State: " & signal.ToString
                Me.statusStatusBarPanel.Text = _statusMessage : Gopher.LogWarningDeveloperMessage(_statusMessage)

            Case TestSignal.Exit 'done: when the measure timer has expired

                ' The acquisition signal Exit is processed before Exit is dispatched again, so the acquisition
                ' handling runs while the state is still Measuring. The second dispatch is handled
                ' by whatever state that processing leaves.
                Me.processAcquisitionSignal(AcquisitionSignal.Exit)
                Me.processStateTransition(TestSignal.Exit)

            Case TestSignal.Stop

                ' Stop has three paths. With no analog input, the data are saved at once, the
                ' state returns to Measure and settings are written. With input running, only
                ' Gopher.AcquisitionSignal is set to AcquisitionSignal.Stop, and the state is not changed
                ' here. With input present but stopped, AcquisitionSignal.Stop is processed straight
                ' away.
                If Me._analogInput Is Nothing Then
                    ' this is done sequentially...

                    ' If no digital input signal then we can just take the data
                    ' The rest of the comments assume that we have a digital input
                    ' get the data when the rest timer expires.

                    Me.displayAndSaveCollectedData()

                    ' go to the measure state
                    Gopher.Test.CurrentState = Gopher.Test.MeasureState

                    ' This can just for safe keeping.
                    _statusMessage = "Saving settings..."
                    ' The state was set to Measure above, so the settings write below runs after
                    ' leaving measuring.
                    Me.statusStatusBarPanel.Text = _statusMessage : Gopher.LogVerboseUserMessage(_statusMessage)

                    Gopher.SreFileManager.WriteSettings()

                    _statusMessage = "Settings saved."
                    Me.statusStatusBarPanel.Text = _statusMessage : Gopher.LogVerboseUserMessage(_statusMessage)

                ElseIf Me._analogInput.Running Then

                    ' This only sets the shared flag; the stop is not processed in this call, and
                    ' the state stays Measuring.
                    Gopher.AcquisitionSignal = AcquisitionSignal.Stop

                Else

                    Me.processAcquisitionSignal(AcquisitionSignal.Stop)

                End If

        End Select

    End Sub

    ''' <summary>
    ''' In the None state only Start does work, running the full transition and reading settings
    ''' from disk. Exit is a deliberate no-op that ends the Exit chains started in the other states.
    ''' </summary>
    Private Sub processNoneStateTransitions(ByVal signal As TestSignal)

        Select Case signal

            Case TestSignal.None, TestSignal.Calibrate, TestSignal.Measure, TestSignal.Retrieve, TestSignal.Stop

                _statusMessage = "Illegal signal in None State: " & signal.ToString
                Me.statusStatusBarPanel.Text = _statusMessage : Gopher.LogWarningDeveloperMessage(_statusMessage)

            Case TestSignal.Exit

                ' already in the none state

            Case TestSignal.Start

                ' True makes the transition read settings from disk instead of only allocating
                ' sensors.
                Me.noneReadyTransition(True)

        End Select

    End Sub

    ''' <summary>
    ''' Transit from the none state to the ready state.
    ''' </summary>
    ''' <param name="readSettings">Setting to <c>True</c> if reading settings from disk. Use 
    ''' <c>False</c> for testing controls without reading the settings from the disk.</param>
    Private Sub noneReadyTransition(ByVal readSettings As Boolean)

        ' The state is forced to None first, so this transition can run from any state and always
        ' starts from None.
        If Not Gopher.Test.InNoneState Then Gopher.Test.CurrentState = Gopher.Test.NoneState

        ' On first time
        Me.fileOpenButtonVisible = False
        ' The action buttons are hidden before the license check, so a license mismatch leaves
        ' them hidden.
        Me.computeButtonVisible = False
        Me.startStopButtonVisible = False
        Me.printButtonVisible = False
        Me.measureModeButtonsVisible = False
        Me.startStopButtonVisible = False

        ' On a license mismatch only the caption changes and the state stays None, so later
        ' signals other than Start and Exit are reported as illegal.
        If Not LicenseManager.LicensedToCurrentVersion(False) Then

            Me.captionToolBarButton.Text = "License mismatch with current version"

        Else

            ' can use devices, so allocate them.
            Me.CanUseDevices(True)

            ' True reads the settings document from disk; False only allocates the DP sensors and
            ' then all sensors, without reading anything.
            If readSettings Then

                ' first parse the document and read the settings.
                Gopher.SreFileManager.ReadSettings()
                ' the flow captions follow the units just read
                Me.applyFlowUnits()

            Else

                ' Allocate DP Sensors
                Gopher.Test.AllocateDPSensors()

                ' allocate static and dp sensors
                Gopher.Test.AllocateAllSensors()

            End If

            ' Tweak the panels according to whether we are using the gle.
            UsingGle = Gopher.UsingRemoteSensor

            ' Hide the signal controls if using the GLE.
            If Me.UsingGle Then
                ' The GLE signal panel is hidden only when the remote sensor is in use; the SRE
                ' signal panel below is always hidden.
                Me.gleSignalPanel.Hide()
            End If

            'Set the visibilty of the remote mount group box
            Me.remoteMountCalGroupBox.Visible = Gopher.UsingRemoteSensor

            ' and hide all the static and dp controls
            Me.sreSignalPanel.Hide()

            ' graph all sensors
            Me.createCharts()

            ' set the buttons for the current tab
            Me.prepareCalibrationTabPage()

            ' Charts are created before strip charting starts, and exit always runs before enter,
            ' so charting restarts against the charts just built.
            Me.exitStripCharting()
            Me.enterStripCharting()

            ' Advance to the top state
            Gopher.Test.CurrentState = Gopher.Test.ReadyState
            ' Ready and Idling are set before the device check. The Retrieve signal below
            ' therefore reaches processReadyStateTransitions, which moves the test to Retrieve.
            Gopher.Test.CurrentSubState = Gopher.Test.IdlingSubstate

            ' When CanUseDevices(False) is False, the test goes straight from Ready to Retrieve.
            If Me.CanUseDevices(False) Then
                _statusMessage = "Ready to measure or retrieve"
                Me.statusStatusBarPanel.Text = StatusMessage
            Else
                ' The transition's own messages (the settings save) would replace the mode that
                ' CanUseDevices put on the status bar, so it is put back.
                Dim modeMessage As String = Me.statusStatusBarPanel.Text
                Me.processStateTransition(TestSignal.Retrieve)
                Me.statusStatusBarPanel.Text = modeMessage
            End If

            ' reading the arguments is not in the run 
            ' because it is done once, regardless of the 
            ' number of times that the transition is done.

            If Not Gopher.ProcessedCommandArguments Then
                ' The flag is set before the command line is processed, so this happens once per
                ' run even if the transition repeats. A True result skips the calibration checks
                ' below.
                Gopher.ProcessedCommandArguments = True
                If Me.processCommandLine Then Return
            End If

            ' The method returns when calibrated with devices, or when simulating. The alert below
            ' is therefore reached only with devices in use, not calibrated and not simulating.
            If Gopher.Test.Calibrated AndAlso Gopher.UsingDevices Then

                ' Nothing to do.
                Return

            Else

                ' If using a simulation mode, proceed with nothing.
                If Gopher.UsingSimulation Then Return

            End If

            If Gopher.UsingDevices AndAlso Not Gopher.Test.Calibrated Then

                Me.issueCalibrationAlert()

                _statusMessage = "Not Calibrated."
                ' The missing calibration is logged at warning level in the operational category,
                ' in addition to the alert.
                Me.LogMessage(Gopher.TraceLevelSwitch.TraceWarning, Support.IO.Category.Warning, _statusMessage)

                Me.captionToolBarButton.Text = "CALIBRATE " & Date.Now.ToString(Gopher.CultureInfo)

            End If

        End If

    End Sub
    ''' <summary>
    ''' From Ready, Calibrate enters calibrating, Measure only sets the Measure state, and Retrieve
    ''' stops strip charting before setting Retrieve. Exit saves and drops to None; Start and Stop
    ''' are illegal here.
    ''' </summary>
    Private Sub processReadyStateTransitions(ByVal signal As TestSignal)

        Select Case signal

            Case TestSignal.None, TestSignal.Start, TestSignal.Stop

                _statusMessage = "Illegal signal in Ready State: " & signal.ToString
                Me.statusStatusBarPanel.Text = _statusMessage : Gopher.LogWarningDeveloperMessage(_statusMessage)

            Case TestSignal.Calibrate

                Me.enterCalibratingState()

            Case TestSignal.Exit

                ' Exiting the system goes back to none on both exit and the push pin.
                Me.readyNoneTransition()
                ' readyNoneTransition has left the state at None, so this dispatch reaches None's
                ' no-op Exit and the chain stops.
                Me.processStateTransition(TestSignal.Exit)

            Case TestSignal.Measure

                Gopher.Test.CurrentState = Gopher.Test.MeasureState

            Case TestSignal.Retrieve

                ' Retrieve: go to the retrieve state
                Me.exitStripCharting()
                Gopher.Test.CurrentState = Gopher.Test.RetrieveState

        End Select

    End Sub

    ''' <summary>
    ''' Each step has its own Try, so a charting failure does not block the save. The Finally block
    ''' sets None, NoneSubstate and the caption even when the save throws. Exceptions are logged and
    ''' not rethrown.
    ''' </summary>
    Private Sub readyNoneTransition()

        'yield strip charting so that it doesn't even attempt
        'to provide any readings.
        Try
            Me.exitStripCharting()
        Catch ex As Exception
            _statusMessage = "Failed exiting strip charting."
            Me.statusStatusBarPanel.Text = _statusMessage
            Gopher.logMessage(_statusMessage, ex)
        End Try

        Try
            ' write the settings before resetting the controls. This updates the test timestamp and serves as the current test pointer.
            If Not Gopher.SreFileManager.Header.DataFromDisk Then
                ' Settings are written only when the header's DataFromDisk is False.
                Me.statusStatusBarPanel.Text = "Saving settings..."
                Gopher.SreFileManager.WriteSettings()
                Me.statusStatusBarPanel.Text = "Settings saved."
            End If
        Catch ex As Exception
            _statusMessage = "Failed transiting to the NONE state."
            Me.statusStatusBarPanel.Text = _statusMessage
            Gopher.logMessage(_statusMessage, ex)
        Finally

            ' go back to the none state
            Gopher.Test.CurrentState = Gopher.Test.NoneState
            Gopher.Test.CurrentSubState = Gopher.Test.NoneSubstate
            Me.captionToolBarButton.Text = "NONE"

        End Try

    End Sub

    ''' <summary>
    ''' From Retrieve, Calibrate and Exit both go through Ready and dispatch again. Stop returns to
    ''' Ready and restarts the strip charting that Ready's Retrieve case had stopped. Illegal
    ''' signals are logged as user warnings here, not developer warnings.
    ''' </summary>
    Private Sub processRetrieveStateTransitions(ByVal signal As TestSignal)

        Select Case signal

            Case TestSignal.None, TestSignal.Measure, TestSignal.Retrieve, TestSignal.Start

                _statusMessage = "Illegal signal in Retrieve State: " & signal.ToString
                Me.statusStatusBarPanel.Text = _statusMessage : Gopher.LogWarningWarningMessage(_statusMessage)

            Case TestSignal.Calibrate

                ' go to the top state
                Gopher.Test.CurrentState = Gopher.Test.ReadyState
                Me.processStateTransition(TestSignal.Calibrate)

            Case TestSignal.Exit

                ' Exiting goes through the ready state.
                Gopher.Test.CurrentState = Gopher.Test.ReadyState
                Me.processStateTransition(TestSignal.Exit)

            Case TestSignal.Stop

                ' Aborting retrieval goes back to ready.
                Gopher.Test.CurrentState = Gopher.Test.ReadyState
                Me.exitStripCharting()
                Me.enterStripCharting()

        End Select

    End Sub

    ''' <summary>
    ''' Enter the main forms tab 
    ''' </summary>
    Private Sub enterMainTab()

        ' The branch is chosen by the selected tab's Name. Settings refreshes its sub-tab,
        ' Calibration redraws the calibration group, and Messages clears the error and warning
        ' marks on the tab control. The chart tabs need nothing.
        Select Case CType(Me.mainTabControl.SelectedTab, Windows.Forms.TabPage).Name

            Case SettingTabPage.Name

                ' Refresh the setting tab content
                Me.enterSettingsTab()

            Case Me.calibrationTabPage.Name

                ' make sure we have the latest data
                Me.updateCalibrationDisplay()

            Case sreTabPage.Name, gleTabPage.Name, Me.stripChartTabPage.Name

            Case Me.messagesTabPage.Name

                Me.errorEnunciator.SetError(Me.mainTabControl, String.Empty)
                Me.warningEnunciator.SetError(Me.mainTabControl, String.Empty)

            Case Else

                _statusMessage = "Unhandled case number selecting a Main Tab."
                Me.statusStatusBarPanel.Text = _statusMessage : Gopher.LogWarningWarningMessage(_statusMessage)

        End Select

        ' The previous tab is recorded after every entry, including the unhandled case.
        Me.previousMainTabPage = Me.mainTabControl.SelectedTab

    End Sub

    ''' <summary>
    ''' Enter the Options tab 
    ''' </summary>
    Private Sub enterOptionsTab()

        ' The program options page reloads the volume unit, the direct-mount-only option and the
        ' data folder from the current settings.
        Select Case CType(Me.optionsTabControl.SelectedTab, Windows.Forms.TabPage).Name

            Case Me.programOptionsTabPage.Name

                ' refresh the controls

                Me.mcfRadioButton.Checked = (Gopher.Units.UserVolumeUnits = VolumeUnit.MCF)

                ' refresh the user options
                Me.usingDirectMountOnlyCheckBox.Checked = Gopher.SreFileManager.UsingDirectMountOnly
                ' The direct-mount-only option is shown only with a GLE license.
                Me.usingDirectMountOnlyCheckBox.Visible = Gopher.Licenser.LicensedToGle
                ' The option is editable only in the Ready or Retrieve state, never while
                ' calibrating or measuring.
                Me.usingDirectMountOnlyCheckBox.Enabled = Gopher.Test.InReadyState OrElse Gopher.Test.InRetrieveState

                ' refresh data folder text
                Me.parentDataFolderLabel.Text = Gopher.SreFileManager.VerifyParentDataFolder

            Case Me.sreOptionsTabPage.Name, Me.gleOptionsTabPage.Name
                'nop

            Case Else

                _statusMessage = "Unhandled case number entering the Options tab."
                Me.statusStatusBarPanel.Text = _statusMessage : Gopher.LogWarningWarningMessage(_statusMessage)

        End Select

        Me.previousOptionsTabPage = Me.optionsTabControl.SelectedTab

    End Sub

    ''' <summary>
    ''' Enter the Settings tab 
    ''' </summary>
    Private Sub enterSettingsTab()

        ' Each page copies the current values into its boxes, formatting numbers with
        ' Gopher.CultureInfo. The station and meter numbers are locked in Retrieve, and the test
        ' duration is editable only in Ready.
        Select Case CType(Me.settingsTabControl.SelectedTab, Windows.Forms.TabPage).Name

            Case Me.operatorTabPage.Name

                ' refresh the operator ID
                Me.operatorIdTextBox.Text = Gopher.User.Id

                ' refresh the operator name
                Me.operatorNameTextBox.Text = Gopher.User.Name

            Case Me.organizationTabPage.Name

                ' refresh the organization name
                Me.organizationNameTextBox.Text = Gopher.Organization.Name

                ' refresh the organization address
                Me.organizationAddressTextBox.Text = Gopher.Organization.Address

                ' refresh the organization city
                Me.organizationCityTextBox.Text = Gopher.Organization.City

                ' refresh the organization state
                Me.organizationStateTextBox.Text = Gopher.Organization.State

                ' refresh the organization zip code
                Me.organizationZipTextBox.Text = Gopher.Organization.ZipCode

            Case Me.stationTabPage.Name

                ' refresh the station name
                Me.stationNameTextBox.Text = Gopher.Station.Name

                'refresh the station location factor 1.
                Me.stationLocationOneTextBox.Text = Gopher.Station.LocationOne

                ' refresh the station location factor 2.
                Me.stationLocationTwoTextBox.Text = Gopher.Station.LocationTwo

                ' refresh the station number.
                Me.stationNumberTextBox.Text = Gopher.Station.Number

                ' The station number cannot be changed while retrieving data.
                Me.stationNumberTextBox.Enabled = Not Gopher.Test.InRetrieveState

                ' update the gas price
                Me.stationGasPriceTextBox.Text = Gopher.Station.GasPriceText

            Case Me.meterTabPage.Name

                ' update the test meter size
                Me.meterSizeTextBox.Text = Gopher.Meter.Size.ToString(Gopher.CultureInfo)

                ' update the test meter flow
                Me.meterFlowRateTextBox.Text = Gopher.Meter.FlowCaption

                ' update the test meter pressure
                Me.meterFlowingPressureTextBox.Text = Gopher.Meter.Pressure.ToString(Gopher.CultureInfo)

                ' update the test meter DP
                Me.meterDPTextBox.Text = Gopher.Meter.DP.ToString(Gopher.CultureInfo)

                ' update the test meter orifice coefficient
                Me.meterOrificeCoefficientTextBox.Text = Gopher.Meter.OrificeCoefficientText

                ' update the test meter pulsation
                Me.meterPulsationTextBox.Text = Gopher.Meter.PulsationDescription

                ' update the test meter ID
                Me.meterNumberTextBox.Text = Gopher.Meter.Number

                ' enable setting the test meter ID
                Me.meterNumberTextBox.Enabled = Not Gopher.Test.InRetrieveState

            ' Title and details are reloaded only when a protocol is set. With no protocol the
            ' boxes keep their earlier text and the restore button is disabled.
            Case Me.testSettingTabPage.Name

                ' update the test duration
                Me.testSessionDurationTextBox.Text = Gopher.Test.Duration.ToString(Gopher.CultureInfo)

                ' enable setting the test duration.
                Me.testSessionDurationTextBox.Enabled = Gopher.Test.InReadyState

                ' update the test description
                If Gopher.Test.Protocol.Number <> TestProtocol.None Then

                    Me.testTitleTextBox.Text = Gopher.Test.Title
                    Me.testDetailsTextBox.Text = Gopher.Test.Details
                    Me.restoreDefaultDescriptionButton.Enabled = Not Gopher.Test.InRetrieveState

                Else

                    Me.restoreDefaultDescriptionButton.Enabled = False

                End If

            ' The nested options tab is refreshed through enterOptionsTab, which also records its
            ' previous page.
            Case Me.optionsSttingsTabPage.Name

                'update the options.
                Me.enterOptionsTab()

            Case Else

                _statusMessage = "Unhandled case number entering the Settings tab."
                Me.statusStatusBarPanel.Text = _statusMessage : Gopher.LogWarningWarningMessage(_statusMessage)

        End Select
        ' The previous settings tab is recorded on every entry, including the unhandled case.
        Me.previousSettingTabPage = Me.settingsTabControl.SelectedTab

    End Sub

#End Region

End Class

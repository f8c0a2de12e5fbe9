Option Explicit On
Option Strict On
Partial Class MainPanel
    Inherits System.Windows.Forms.Form

#Region " CONFIGURE "

    ''' <summary>
    ''' Opens the board if needed and sends it the acquisition settings of the current test, then
    ''' checks that the board accepted the sampling rate. Any failure of Configure or of the rate
    ''' check propagates to the caller as an exception. The one exception is a failed open, which
    ''' returns quietly after openAnalogInput has reported it.
    ''' </summary>
    Private Sub configureAnalogInput()

        ' An input that is already open is reused as it is; only a missing or closed input goes
        ' through openAnalogInput.
        If _analogInput IsNot Nothing AndAlso _analogInput.IsOpen Then

        ElseIf Not openAnalogInput(Me.voltageStripChart.AnalogInput.BoardName) Then

            ' openAnalogInput has already logged the failure and set the status text, so nothing
            ' more is reported here.
            Exit Sub

        End If

        ' DeviceName is read only after a successful open, so _analogInput is always set here.
        Me.statusStatusBarPanel.Text = "Opened board " & _analogInput.DeviceName

        Me.statusStatusBarPanel.Text = "Configuring..."

        Dim samplingComplete As Int32
        Dim firstChannel As Int16
        Dim channelCount As Int16
        Dim samplingSize As Int32
        Dim samplingStopwatchInterval As Int32
        Dim samplingRate As Single

        ' Where do we take this from.
        samplingRate = gopher.Test.SamplingRate

        ' This sets the Maximum input voltage.
        Dim voltageLimit As Single = gopher.Test.DirectMountSensor.CalibrationLine.ConversionLine.Insertion.X

        ' Scanning starts at this configured channel and covers channelCount channels.
        firstChannel = CShort(gopher.Test.DirectMountSensor.ConfigurationAnalogInputChannel)

        ' When GLE is measured, a second sensor is sampled, so the voltage limit must cover the
        ' larger of the two sensors' insertion values. For example, 4.5 and 5.0 give a limit of
        ' 5.0.
        If gopher.Test.Protocol.MeasuresGle Then

            ' This is the maximum value. 
            voltageLimit = Math.Max(voltageLimit, gopher.Test.RemoteMountSensor.CalibrationLine.ConversionLine.Insertion.X)
            channelCount = 2

        Else

            channelCount = 1
        End If

        ' This is the upper bound on the monitor interval passed to Configure.
        samplingComplete = 200

        ' monitor timer frequency/interval 
        samplingStopwatchInterval = CInt(Math.Min(samplingComplete, Math.Ceiling(gopher.Test.Duration)))

        ' size of sampling arrays.
        samplingSize = gopher.Test.EpochSampleCount

        ' For example, a test duration of 45.3 gives Ceiling 46, so an interval of 46, while a
        ' duration of 600 is clipped to 200. samplingSize is the number of samples in one epoch.
        _analogInput.Configure(samplingStopwatchInterval, samplingSize, _
          firstChannel, channelCount, samplingRate, voltageLimit)

        ' The board may round the requested rate. A difference of up to 1 is accepted: a request
        ' of 1000 read back as 999.2 passes, but 998.5 throws and leaves the board open and
        ' unconfigured for voltages.
        If Math.Abs(samplingRate - _analogInput.Frequency) > 1 Then
            Me._statusMessage = "Failed setting sampling rate to {0}.  The board sampling rate was set at {1} instead."
            Me._statusMessage = String.Format(gopher.CultureInfo, Me._statusMessage, samplingRate, _analogInput.Frequency)
            Throw New BaseException(Me._statusMessage)
        End If

        ' this may not be necessary:
        _analogInput.IsRetrieveReadings = False

        ' Only voltages are retrieved, with no raw readings and no mean or sigma calculation, so
        ' the buffer handlers must work from voltages.
        _analogInput.IsRetrieveVoltages = True

        _analogInput.IsCalculateMeanSigma = False

        Me.statusStatusBarPanel.Text = "Configured"

    End Sub

    ''' <summary>
    ''' Shared scratch text: each step overwrites it, often twice, once for the status bar and once
    ''' for a fuller log message. It carries no meaning between calls.
    ''' </summary>
    Private _statusMessage As String

    ''' <summary>
    ''' Set by startSampling when the board reported the handled start error and the test was
    ''' stopped there.
    ''' </summary>
    Private _samplingStartFailed As Boolean

    ''' <summary>
    ''' Owned by this form. openAnalogInput replaces it with a new instance, and stopSampling closes
    ''' it through closeAnalogInput.
    ''' </summary>
    Private _analogInput As mellarex.Drivers.OpenLayers.Easy.AnalogInput

    ''' <summary>
    ''' Creates a fresh input on every call. On success it wires the four acquisition events and
    ''' returns True. On failure it logs a warning and a user message and returns False, and
    ''' _analogInput is left holding the unopened instance.
    ''' </summary>
    Private Function openAnalogInput(ByVal boardName As String) As Boolean

        ' instantiate the analog input
        Me.statusStatusBarPanel.Text = "Opening..."

        ' This replaces any earlier instance without closing it or removing its handlers; callers
        ' only reach here when the old one is missing or closed.
        _analogInput = New mellarex.Drivers.OpenLayers.Easy.AnalogInput

        ' open the analog input using the first board.
        If _analogInput.Open(boardName) Then

            ' set up the basic staff for data acquisition
            AddHandler _analogInput.BufferDone, AddressOf analogInputBufferDone
            ' Handlers are attached only after a successful open, so a failed open leaves an
            ' instance with no event wiring.
            AddHandler _analogInput.OverrunError, AddressOf analogInputOverrunError
            AddHandler _analogInput.QueueDone, AddressOf analogInputQueueDone
            AddHandler _analogInput.TriggerError, AddressOf analogInputTriggerError

            Me.statusStatusBarPanel.Text = "Opened board " & boardName

            Return True

        End If

        ' failed opening device
        Me._statusMessage = "Failed activating data acquisition."
        ' Two messages go out: a warning for the log and a separate instruction for the operator.
        gopher.LogWarningWarningMessage(Me._statusMessage)
        Me._statusMessage = "Using the strip chart, verify that the GLE/SRE Transmitter Interface is connected to the computer and functioning properly."
        gopher.LogInfoUserMessage(Me._statusMessage)
        Me.statusStatusBarPanel.Text = "Failed opening board " & boardName
        Return False

    End Function

    ''' <summary>
    ''' Configures the board before a test, except in simulation where no board is used. The licence
    ''' check runs only when the clock second is a multiple of 11 (0, 11, 22, 33, 44 or 55). If the
    ''' licence is then unauthenticated, the operator is asked to retry until it authenticates or
    ''' they cancel. A cancel skips configuration entirely.
    ''' </summary>
    Private Sub prepareMeasurement()

        If gopher.UsingSimulation Then Exit Sub

        ' Retry keeps the loop going and Cancel ends it. The initial Retry lets the loop start
        ' whenever authentication is missing.
        Dim result As DialogResult

        Dim message As String

        ' the COM dispatch interface can cause 100 percent utilization of a CPU on some systems if not released on a regular schedule... 

        ' from time to time, release the CPU from the C++ side (NewEvent)... a different system hung up when invoked this from the C# side... but worked from the C++ ... but the C++ dragged the CPU to 100%

        If DateTime.Now.Second Mod 11 = 0 AndAlso Not gopher.Licenser.Authenticated Then

            ' this still does not always work: Actually in this case we were in Single Thread mode...
            result = DialogResult.Retry
            ' Each pass waits 100 ms and then shows a fresh Retry/Cancel box. The licence status
            ' is re-read on every pass, so an interface reconnected while the box is open ends the
            ' loop on the next Retry.
            Do Until gopher.Licenser.Authenticated Or result = DialogResult.Cancel

                Me._statusMessage = "Please connect the GLE/SRE Transmitter Interface to the computer."
                message = String.Format(gopher.CultureInfo, "{0}{1}{2}", gopher.Licenser.StatusMessage, Environment.NewLine, Me._statusMessage)

                ' pend for a few ms to allow the CPU to be release by the Licenser.
                Threading.Thread.Sleep(100)
                result = MessageBox.Show(message, "Failed Authentication", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            Loop

            ' The loop ends with Retry only once Licenser.Authenticated is true, so the board is
            ' configured only after authentication succeeds.
            If result = DialogResult.Retry Then

                configureAnalogInput()

            End If

        ElseIf DateTime.Now.Second Mod 23 = 0 AndAlso CanUseDevices(True) Then

            ' Except that this time can cause us to allow sampling.

            configureAnalogInput()

        Else

            ' When the second is 0, 23 or 46 and the licence check did not run,
            ' CanUseDevices(True) is evaluated. Whatever it returns, configureAnalogInput is
            ' called by this branch or the one above.
            configureAnalogInput()

        End If


    End Sub

#End Region

#Region " DATA COLLECTION HANDLERS "

    ''' <summary>
    ''' Processes the current acquisition signal.
    ''' </summary>
    ''' <remarks>
    ''' setting acquisitionSignal to none in case calling SetSampling toggles it. 
    ''' </remarks>
    Private Sub processAcquisitionSignal()
        ' Reads the pending signal from gopher and hands it to the overload, which clears it
        ' before acting.
        processAcquisitionSignal(gopher.AcquisitionSignal)
    End Sub

    ''' <summary>
    ''' Any other signal is consumed here and has no effect.
    ''' </summary>
    Private Sub processAcquisitionSignal(ByVal signal As AcquisitionSignal)

        ' The stored signal is cleared first, so each signal is handled once even if stopping the
        ' board raises a new one.
        gopher.AcquisitionSignal = AcquisitionSignal.None
        If signal = AcquisitionSignal.Stop OrElse signal = AcquisitionSignal.Exit Then

            ' Only end-of-test signals stop the board, save data and settings, and possibly resume
            ' strip charting.
            Try

                stopSampling()

            Catch

                ' The Finally block still saves data before this exception reaches the caller, so
                ' a failing stop never loses a finished test's data.
                Throw

            Finally

                ' save the data
                If gopher.Test.InMeasuringState Then

                    ' Saving comes before the state changes to MeasureState, because
                    ' displayAndSaveCollectedData sets the review or idle substate itself.
                    displayAndSaveCollectedData()
                    gopher.Test.CurrentState = Test.MeasureState

                    Me._statusMessage = "Saving settings..."
                    Me.statusStatusBarPanel.Text = Me._statusMessage
                    gopher.LogVerboseUserMessage(Me._statusMessage)

                    ' Settings are written after the data, whether or not the data was viable.
                    gopher.SreFileManager.WriteSettings()

                    Me._statusMessage = "Settings saved."
                    Me.statusStatusBarPanel.Text = Me._statusMessage
                    gopher.LogVerboseUserMessage(Me._statusMessage)

                End If

                ' turn on strip charting until next time the user pushes the start button.
                If signal <> AcquisitionSignal.Exit Then

                    ' A test ended by the Exit signal leaves strip charting off, so the operator
                    ' sees the stopped state instead of live voltages.
                    enterStripCharting()

                End If

            End Try

        End If

    End Sub

#End Region

#Region " DATA COLLECTION CONTROL "

    ''' <summary>
    ''' Starts the board for a test that is already configured. In simulation the simulation timer is started.
    ''' When the clock second is a multiple of 7 and the licence is unauthenticated, sampling is
    ''' silently skipped with a warning and no exception. COM errors with one specific code stop the
    ''' test, and every other error goes to the caller.
    ''' </summary>
    Private Sub startSampling()

        Me._statusMessage = "Starting data acquisition..."
        Me.statusStatusBarPanel.Text = Me._statusMessage
        _samplingStartFailed = False

        Try

            If gopher.UsingSimulation Then

                Me.statusStatusBarPanel.Text = "Simulating.  Click Stop to end..."
                Me.simulationTimer.Interval = Math.Max(1, CInt(1000 * gopher.Test.EpochDuration))
                Me.simulationTimer.Start()

            Else

                ' add a way to handle resource conflicts... during 
                ' the GLE curve, when running 1 terminal, the test aborted.
                ' the cause was authenticating interrupting sampling.
                ' the solution was authentication was temporarily turned full
                ' on by the test; that is, this timer interval is set to 1 min.
                ' (until the next fix). 
                ' To fix the problem, this code was temporarily introduced.

                ' from time to time, release the CPU from the C++ side (NewEvent)... 
                ' a different system hung up when invoked this from the C# side... 
                ' but worked from the C++ ... 
                ' In this case, the timer was still active and the code presuming that sampling could be at a 1ms for a 1 ms time. 
                ' added the calling this function in processAcquisitionSignal and added this function so skip sampling calibration when it is happening.

                If DateTime.Now.Second Mod 7 = 0 AndAlso Not gopher.Licenser.Authenticated Then

                    ' No exception is thrown here; the caller goes on as if sampling had started,
                    ' and only the status bar and log show the failure.
                    Me._statusMessage = "Failed authenticating Transmitter Interface."
                    Me.statusStatusBarPanel.Text = Me._statusMessage
                    gopher.LogWarningWarningMessage(Me._statusMessage)

                Else

                    ' clear any signal that might be left over.
                    gopher.AcquisitionSignal = AcquisitionSignal.None

                    ' this is needed after recovery from an event viewer exception
                    ' if the message box is not answered, this causes a timeout
                    ' because the analoginput.isbusy returned true
                    ' and thus left the instance untouched. 
                    ' this possibly occured also when a breakpoint is set
                    ' while the instance where invisible.
                    ' When using the StateProtocol, this causes a timeout because the 
                    ' transition does not set the acquisition signal.
                    ' this appears to have been resolved and was left here still 
                    ' in place (2/9/06).
                    _analogInput.ClearError()
                    ' The start time is taken after Start returns, so it replaces the earlier
                    ' value set by enterMeasuringState with the moment the board actually began.
                    _analogInput.Start()

                    ' set measurement start time() 
                    ' allow 1/10 time constants for start up.
                    gopher.Test.StartTime = DateTime.Now

                    Me.statusStatusBarPanel.Text = "Measuring.  Click Stop to end..."

                End If

            End If

        Catch ex As System.Runtime.InteropServices.COMException

            ' this handles the case in which multiple software are trying to use the instrument.
            If ex.ErrorCode = 22135 Then

                ' run time error.  
                ' this jeopardizes the power supply.

                gopher.Test.CurrentState = Test.MeasuringState
                ' The state is forced to measuring and idling first, so the Stop transition
                ' runs from a known state.
                gopher.Test.CurrentSubState = Test.IdlingSubstate
                processStateTransition(TestSignal.Stop)
                Try
                    ' Errors from closing are discarded, so the report below is always logged,
                    ' even when the board cannot be closed.
                    closeAnalogInput()
                Catch
                End Try

                Me._statusMessage = "Failed starting data acquisition."
                Me.statusStatusBarPanel.Text = Me._statusMessage
                Me._statusMessage = String.Format(gopher.CultureInfo, _
                  "{0}. The Transmitter Interface Board reported an exception.  Data acquisition was stopped.  Using the strip chart, verify that the GLE/SRE Transmitter Interface is connected to the computer and functioning properly.", Me._statusMessage)
                ' After this the exception is handled here; enterMeasuringState does not see it
                ' but ends its preparation on the flag set below.
                gopher.logMessage(Me._statusMessage, ex)
                _samplingStartFailed = True

            Else

                ' Any other COM error is rethrown unchanged, so enterMeasuringState's handler ends
                ' the test.
                Throw

            End If

        End Try

    End Sub

    ''' <summary>
    ''' Stops and closes the board. The start/stop button is released first, so the toolbar shows
    ''' stopped even if Stop or Close throws. The Finally block always leaves the stopped message in
    ''' the status bar.
    ''' </summary>
    Private Sub stopSampling()

        Me.statusStatusBarPanel.Text = "Stopping..."

        startStopToolBarButton.Pushed = False
        ' Releasing the button runs its handler here, before the board itself is stopped.
        onStartStopPushChanged()

        Try

            If gopher.UsingSimulation Then

                Me.simulationTimer.Stop()

            Else

                ' Stop is called only on a running input and Close only on an open one, so calling
                ' this twice does not re-stop or re-close the board.
                If _analogInput.Running Then
                    _analogInput.Stop()
                End If
                If _analogInput.IsOpen Then
                    closeAnalogInput()
                End If

            End If


        Catch

            Throw

        Finally

            Me.statusStatusBarPanel.Text = "Stopped.  Click Start to start a new test."

        End Try

    End Sub

#End Region

#Region " MEASUREMENT STATE "

#Region " FUNCTIONS "

    ''' <summary>
    ''' Rebuilds the protocol from the four measure buttons and updates the caption, the visible
    ''' signal panels, the test title and details, then the settings tab and chart scales. Panels
    ''' and charts are refreshed after the protocol number is set, because they read that protocol.
    ''' </summary>
    Private Sub refreshProtocol()

        gopher.Test.Protocol.Number = selectProtocol()
        Me.captionToolBarButton.Text = gopher.Test.Protocol.ConfigName

        Me.gleSignalPanel.Visible = gopher.Test.Protocol.MeasuresGle
        Me.sreSignalPanel.Visible = gopher.Test.Protocol.MeasuresSre

        gopher.Test.Title = gopher.Test.Protocol.ConfigTestTitle
        gopher.Test.Details = gopher.Test.Protocol.ConfigTestDetails

        enterSettingsTab()

        rescaleCharts()

    End Sub

    ''' <summary>
    ''' Returns False and releases the start/stop button when the operator cancels either dialog.
    ''' The caution dialog appears only for protocols that measure SRE. Any description-dialog
    ''' result other than Cancel counts as consent.
    ''' </summary>
    Private Function promptStarting() As Boolean

        If gopher.Test.Protocol.MeasuresSre Then

            ' A cancel here ends the prompt before the test description dialog is shown.
            If NoviceMessagePanel.DefInstance.ShowDialog(NoviceMessagePanel.NoviceMessage.TestDuration, MessageBoxButtons.OKCancel) = DialogResult.Cancel Then

                Me.startStopToolBarButton.Pushed = False
                onStartStopPushChanged()
                Return False

            End If

        End If

        Me.statusStatusBarPanel.Text = "Getting test description..."
        Select Case TestDescriptionPanel.DefInstance.ShowDialog(gopher.Test.Protocol.Number, _
                      gopher.Test.Title, gopher.Test.Details)

            Case DialogResult.Cancel

                Me.startStopToolBarButton.Pushed = False
                onStartStopPushChanged()
                Return False

            Case Else

                Return True

        End Select

    End Function

    ''' <summary>
    ''' Moves the test into measuring and runs preparation in order: stop strip charting, clear
    ''' screen data, restore calibration, reset the test, rescale, choose result frames, configure
    ''' the board, create the data file, then start sampling. A failed file write stops the test
    ''' quietly. Any exception triggers Stop and is rethrown as a BaseException wrapping the
    ''' cause.
    ''' </summary>
    Private Sub enterMeasuringState()

        ' the test sub state is not critical thus it cannot be tested.

        gopher.Test.CurrentState = Test.MeasuringState
        ' The substate changes to CollectingSubstate only after startSampling returns.
        gopher.Test.CurrentSubState = Test.PreparingSubstate

        Try

            Me.statusStatusBarPanel.Text = "Preparing a new test..."

            ' enter the wait cursor
            Cursor.Current = Cursors.WaitCursor

            ' Strip charting is stopped before prepareMeasurement configures the board for the
            ' test.
            exitStripCharting()

            clearGleScreenData()

            clearSreScreenData()

            ' make sure the sensors are all set to the last calibration.
            gopher.Test.RestoreSensorsCalibration()

            ' clear to start fresh.
            gopher.Test.PrepareForNewTest()


            ' Charts are rescaled after PrepareForNewTest, so the scales come from the freshly
            ' reset test.
            rescaleCharts()


            ' select which tabs with controls each protocol tab item uses for measuring.
            prepareResultFramesForTest(gopher.Test.Protocol)

            ' this might not be lly necessary any longer.  
            prepareMeasurement()

            ' The data file must exist before sampling begins. If it cannot be created, the test
            ' is stopped here and the board is never started.
            If Not gopher.SreFileManager.Write(True, True) Then

                ' set this here.  otherwise, the history procedure is broken.
                Me._statusMessage = "Failed creating data file."
                Me.statusStatusBarPanel.Text = Me._statusMessage

                startStopToolBarButton.Pushed = False
                onStartStopPushChanged()
                processStateTransition(TestSignal.Stop)
                ' The Finally block still restores the default cursor on this early exit.
                Exit Sub

            End If

            ' set measurement start time() 
            ' allow 1/10 time constants for start up.
            gopher.Test.StartTime = DateTime.Now

            ' send config to board and begin measurement 
            startSampling()
            If _samplingStartFailed Then
                Exit Sub
            End If

            Me._statusMessage = "Test in progress..."
            Me.statusStatusBarPanel.Text = Me._statusMessage
            gopher.LogVerboseUserMessage(Me._statusMessage)


            ' The status bar is left showing the in-progress message.
            Me.statusStatusBarPanel.Text = Me._statusMessage

            gopher.Test.CurrentSubState = Test.CollectingSubstate
            enterSettingsTab()
            ' set the caption to help keep track of applications.
            Me.Text = gopher.MainCaption

            Cursor.Current = Cursors.Default

        Catch ex As Exception

            ' ..release the wait cursor
            Cursor.Current = Cursors.Default

            Me.statusStatusBarPanel.Text = "Terminating test..."

            processStateTransition(TestSignal.Stop)

            Me.statusStatusBarPanel.Text = "Failed starting data collection"
            Me._statusMessage = "Failed starting data collection.  Verify that the GLE/SRE Transmitter Interface is connected and functioning correctly by starting the strip charting."
            gopher.logMessage(Me._statusMessage, ex)
            Throw New BaseException(Me._statusMessage, ex)

        Finally

            ' The cursor is reset on every path, including the early return and the rethrow.
            Cursor.Current = Cursors.Default

        End Try

    End Sub

#End Region

#End Region

#Region " END OF TEST PANELS "

    ''' <summary>
    ''' At the end of a test, shows and saves the data only when it is viable. Data is written to a
    ''' temporary file, moved into the meter folder, and followed by a metafile and a backup. A
    ''' failed backup only logs, but any exception leaves the substate idling and offers an
    ''' exception dialog. Non-viable data is not saved, and the status explains why.
    ''' </summary>
    Private Sub displayAndSaveCollectedData()

        ' The Catch below reuses this variable instead of declaring its own.
        Dim ex As Exception

        If gopher.Test.HasViableAnnualData Then

            Me._statusMessage = "Done collecting data. Preparing display..."
            Me.statusStatusBarPanel.Text = Me._statusMessage
            gopher.LogVerboseUserMessage(Me._statusMessage)

            displayAnnualData()

            Try

                Me._statusMessage = "Saving data."
                Me.statusStatusBarPanel.Text = Me._statusMessage
                gopher.LogVerboseUserMessage(Me._statusMessage)
                Me._statusMessage = "Saving final data to temporary file {0}."
                Me._statusMessage = String.Format(gopher.CultureInfo, Me._statusMessage, gopher.SreFileManager.TempActiveFilePathName)
                gopher.LogVerboseUserMessage(Me._statusMessage)
                ' The final write goes to the temporary file first, so an interrupted save does
                ' not leave a partial file in the meter folder.
                If Not gopher.SreFileManager.Write(False, True) Then
                    Me._statusMessage = "Failed saving final data to temporary file {0}."
                    Me._statusMessage = String.Format(gopher.CultureInfo, Me._statusMessage, gopher.SreFileManager.TempActiveFilePathName)
                    Throw New BaseException(Me._statusMessage)
                End If

                Me._statusMessage = "Creating final data file {0}."
                Me._statusMessage = String.Format(gopher.CultureInfo, Me._statusMessage, gopher.SreFileManager.ActiveFileTitle)
                Me.statusStatusBarPanel.Text = Me._statusMessage
                gopher.LogVerboseUserMessage(Me._statusMessage)
                Me._statusMessage = "Moving temporary file {0} to meter folder {1}."
                Me._statusMessage = String.Format(gopher.CultureInfo, Me._statusMessage, gopher.SreFileManager.TempActiveFilePathName, gopher.SreFileManager.ActiveFolderPathName)
                gopher.LogVerboseUserMessage(Me._statusMessage)

                ' This must come after the temporary write and before the metafile and backup,
                ' which both work from the active file.
                gopher.SreFileManager.MoveTempToActiveFile()

                Me._statusMessage = "Saving metadata file {0}."
                Me._statusMessage = String.Format(gopher.CultureInfo, Me._statusMessage, gopher.SreFileManager.ActiveFileTitle)
                Me.statusStatusBarPanel.Text = Me._statusMessage
                gopher.LogVerboseUserMessage(Me._statusMessage)
                gopher.SreFileManager.WriteMetafile()

                Me._statusMessage = "Saving backup file {0}."
                Me._statusMessage = String.Format(gopher.CultureInfo, Me._statusMessage, gopher.SreFileManager.ActiveFileTitle)
                Me.statusStatusBarPanel.Text = Me._statusMessage
                gopher.LogVerboseUserMessage(Me._statusMessage)
                Me._statusMessage = "Saving backup file {0}."
                Me._statusMessage = String.Format(gopher.CultureInfo, Me._statusMessage, gopher.SreFileManager.BackupFilePathName)
                gopher.LogVerboseUserMessage(Me._statusMessage)
                ' A False return is logged as verbose only and does not reach the Catch, so the
                ' substate still becomes ReviewingSubstate.
                If gopher.SreFileManager.BackupActiveFile Then
                    Me._statusMessage = "Data saved."
                    Me.statusStatusBarPanel.Text = Me._statusMessage
                    gopher.LogVerboseUserMessage(Me._statusMessage)
                Else
                    Me._statusMessage = "Failed saving backup file."
                    Me.statusStatusBarPanel.Text = Me._statusMessage
                    Me._statusMessage = "Failed saving backup file {0}."
                    Me._statusMessage = String.Format(gopher.CultureInfo, Me._statusMessage, gopher.SreFileManager.BackupFilePathName)
                    gopher.LogVerboseUserMessage(Me._statusMessage)

                End If

                ' End-of-test warnings and the SRE note appear only after every file step has run.
                issueEndOfTestWarnings()
                If gopher.Test.Protocol.MeasuresSre Then

                    NoviceMessagePanel.DefInstance.ShowDialog(NoviceMessagePanel.NoviceMessage.ProcessSre, MessageBoxButtons.OK)

                End If

                gopher.Test.CurrentSubState = Test.ReviewingSubstate

            Catch ex

                'this should not hange the sub state as the user might still change the file contents.
                gopher.Test.CurrentSubState = Test.IdlingSubstate
                Me._statusMessage = "Failed saving  data."
                Me.statusStatusBarPanel.Text = Me._statusMessage
                gopher.logMessage(Me._statusMessage, ex)

                Try

                    Dim exceptionDisplay As New mellarex.Support.Exceptions.ExceptionDisplay
                    ' Abort ends the process with exit code -1. Any other answer returns to the
                    ' form with the substate idling.
                    If exceptionDisplay.ShowDialog(ex) = DialogResult.Abort Then

                        Environment.Exit(-1)
                        System.Windows.Forms.Application.Exit()

                    End If
                Catch caught As Exception
                    ' The dialog shown if the exception dialog itself fails.
                    MessageBox.Show(caught.Message, mellarex.Support.Product.File.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                End Try

            Finally

            End Try

        Else

            ' The epoch count separates the two causes. For example, epoch 3 of 10 reports an
            ' abort, while 10 of 10 with no viable data reports persistent negative flow and
            ' pressure.
            If gopher.Test.CurrentEpochNumber < gopher.Test.EpochCount Then
                Me._statusMessage = "Data not saved! Test was aborted."
            Else
                Me._statusMessage = "Data not saved! Test had persistent negative flow and pressure."
            End If
            Me.statusStatusBarPanel.Text = Me._statusMessage
            gopher.LogWarningWarningMessage(Me._statusMessage)

            gopher.Test.CurrentSubState = Test.IdlingSubstate

        End If

    End Sub

#End Region

#Region " TOOLBARS "
    ''' <summary>
    ''' Maps the pushed states of the SRE, GLE, bias and noise buttons to a protocol;
    ''' TestProtocol.None marks an invalid or empty combination.
    ''' </summary>
    Private Function selectProtocol() As TestProtocol

        Return Protocol.SelectProtocol(Me.sreToolBarButton.Pushed, _
                    Me.gleToolBarButton.Pushed, Me.biasToolBarButton.Pushed, Me.noiseToolBarButton.Pushed)

    End Function
    ''' <summary>
    ''' Sets each measure button's image to match its Pushed state. Buttons other than these four
    ''' are left unchanged.
    ''' </summary>
    Private Sub onMeasureButtonPush(ByVal button As System.Windows.Forms.ToolBarButton)

        If button Is Me.sreToolBarButton Then

            If button.Pushed Then
                button.ImageIndex = 14
            Else
                button.ImageIndex = 13
            End If

        ElseIf button Is Me.gleToolBarButton Then

            If button.Pushed Then
                button.ImageIndex = 7
            Else
                button.ImageIndex = 6
            End If

        ElseIf button Is Me.biasToolBarButton Then

            If button.Pushed Then
                button.ImageIndex = 23
            Else
                button.ImageIndex = 0
            End If

        ElseIf button Is Me.noiseToolBarButton Then

            If button.Pushed Then
                button.ImageIndex = 3
            Else
                button.ImageIndex = 2
            End If

        End If

    End Sub

    ''' <summary>
    ''' Handles a measure button toggle. With no button pushed, the test is reset. An invalid
    ''' combination undoes the toggle and flags the toolbar. A valid one updates the button image
    ''' and starts the test.
    ''' </summary>
    Private Sub processMeasureRequest(ByVal button As System.Windows.Forms.ToolBarButton)

        ' reset to no error
        Me.infoEnunciator.SetError(Me.mainToolBar, String.Empty)

        Dim protocol As TestProtocol

        protocol = selectProtocol()
        ' The button checks are needed because None also means an invalid combination; only when
        ' all four are released is None treated as a request to reset.
        If protocol = TestProtocol.None AndAlso Not Me.sreToolBarButton.Pushed _
        AndAlso Not Me.gleToolBarButton.Pushed AndAlso Not Me.biasToolBarButton.Pushed _
                 AndAlso Not Me.noiseToolBarButton.Pushed Then

            ' reset the test
            processStateTransition(TestSignal.Stop)
            ' The image is updated after the transition so the released button shows its unpushed
            ' picture.
            onMeasureButtonPush(button)

        ElseIf protocol = TestProtocol.None Then

            ' restore back to the previous state.
            button.Pushed = Not button.Pushed
            ' The icon is aligned to the toolbar's left. A negative padding equal to the button's
            ' left edge (for example -48 for a button at 48) pulls the icon back over the button
            ' that was just toggled.
            Me.infoEnunciator.SetIconAlignment(Me.mainToolBar, ErrorIconAlignment.TopLeft)
            Me.infoEnunciator.SetIconPadding(Me.mainToolBar, -button.Rectangle.Left)
            Me.infoEnunciator.SetError(Me.mainToolBar, "This combination yields an invalid test.")

        Else

            onMeasureButtonPush(button)
            ' The image changes before Measure so the toolbar already shows the new selection
            ' when the test begins.
            processStateTransition(TestSignal.Measure)

        End If

    End Sub

#End Region

#Region " MESSAGES "

    ''' <summary>
    ''' A finished test is handled like a stop request.
    ''' </summary>
    Private Sub test_TestDone(ByVal sender As Object, ByVal e As System.EventArgs)

        processStateTransition(TestSignal.Stop)

    End Sub

    ''' <summary>
    ''' Runs after each epoch: for GLE protocols it refreshes the DP and GLE captions and charts,
    ''' then, while measuring, it consumes any pending acquisition signal. The sender must be a
    ''' Test, or the cast throws.
    ''' </summary>
    Private Sub test_EpochDone(ByVal sender As Object, ByVal e As System.EventArgs)

        'this locks the chance of setting the sampling to false outside the object if not
        'controlled

        Dim epochTest As Test = CType(sender, Test)
        ' The sender's protocol decides whether the GLE displays change, but the captions and
        ' charts are read from gopher.Test.
        If epochTest.Protocol.MeasuresGle Then

            'these stale after sign change
            currentDPLabel.Text = gopher.Test.DirectMountSensor.EpochDPCaption
            currentGleLabel.Text = gopher.Test.EpochGleDPCaption

            gopher.DPChart.UpdateData()
            ' UpdateData comes before Invalidate so the repaint draws the new epoch.
            dpChartPanel.Invalidate()

            gopher.GleChart.UpdateData()
            gleChartPanel.Invalidate()

        End If

        ' Signals are handled only while measuring, so a signal raised in another state stays in
        ' gopher until the next measuring epoch.
        If gopher.Test.InMeasuringState Then

            ' need to do it this way because sub is called asychronously
            processAcquisitionSignal()

        End If


    End Sub

    ''' <summary>
    ''' Shows at most one alert. Incomplete calibration outranks old calibration, and only a valid
    ''' calibration skips the dialog and logs at verbose level.
    ''' </summary>
    Private Sub issueCalibrationAlert()

        If Not gopher.Test.HasValidCalibrationLine Then
            Me.statusStatusBarPanel.Text = "Calibration data is incomplete."
            Me._statusMessage = "Calibration data is incomplete.  You must calibrate the sensors before proceeding with measurements."
            MessageBox.Show(Me._statusMessage, "Incomplete Calibration Data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            gopher.LogWarningWarningMessage(Me._statusMessage)
        ElseIf Not gopher.Test.Calibrated Then
            Me.statusStatusBarPanel.Text = "Calibration data is old."
            Me._statusMessage = "Calibration data is old.  You must calibrate the sensors before proceeding with measurements."
            MessageBox.Show(Me._statusMessage, "Old Calibration Data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            gopher.LogWarningWarningMessage(Me._statusMessage)
        Else
            Me._statusMessage = "Calibration data is valid."
            Me.statusStatusBarPanel.Text = Me._statusMessage
            gopher.LogVerboseUserMessage(Me._statusMessage)
        End If

    End Sub


    ''' <summary>
    ''' Switches to calibrating. It restarts the strip chart but disables it, enables both
    ''' calibration groups, saves the current calibration so restoreSensorCalibration can go back to
    ''' it, clears the status, and subscribes to line updates. On failure the state returns to ready
    ''' and a BaseException is thrown.
    ''' </summary>
    Private Sub enterCalibratingState()

        gopher.Test.CurrentState = Test.CalibratingState
        Try

            exitStripCharting()

            ' this is necessary because the state change clears the crosshair
            enterStripCharting()

            ' deactivate the strip chart form
            voltageStripChart.Enabled = False

            ' in simulation the timer makes the calibration voltages (simulationTimer_Tick)
            If gopher.UsingSimulation Then Me.simulationTimer.Interval = 500 : Me.simulationTimer.Start()

            ' The remote-mount group is enabled even when no remote sensor is used; only its
            ' update handler is conditional.
            Me.directMountCalGroupBox.Enabled = True

            Me.remoteMountCalGroupBox.Enabled = True

            ' store the sensors calibration prior to calibrating
            gopher.Test.StoreSensorsCalibration()

            ' restore the test calibration status
            gopher.Test.ClearCalibrationStatus()

            ' set display values to the calibrated values.
            updateCalibrationDisplay()

            ' The handlers are added on every entry into calibration, and this method never
            ' removes them.
            AddHandler gopher.Test.DirectMountSensor.CalibrationLine.Updated, AddressOf CalibrationUpdated
            If gopher.UsingRemoteSensor Then
                AddHandler gopher.Test.RemoteMountSensor.CalibrationLine.Updated, AddressOf CalibrationUpdated
            End If

            Me.statusStatusBarPanel.Text = "Calibration is active. Select a calibration span button."

            enterSettingsTab()

        Catch ex As Exception
            ' terminate the measurement state
            Me.statusStatusBarPanel.Text = "Terminating calibration..."
            ' The state is set back to ready before the exception is rethrown, so the form does
            ' not stay in calibrating after a failed start.
            gopher.Test.CurrentState = Test.ReadyState
            Me._statusMessage = "Failed starting calibration."
            Me.statusStatusBarPanel.Text = Me._statusMessage

            ' this sub starts on a different thread; thus the error is not handled gracefuly
            gopher.logMessage(Me._statusMessage, ex)
            Me._statusMessage = Me._statusMessage & _
              "  Verify that the GLE/SRE Transmitter Interface is connected and functioning correctly by starting the strip charting."
            gopher.LogInfoUserMessage(Me._statusMessage)
            Throw New BaseException(Me._statusMessage, ex)
        Finally

        End Try

    End Sub

#End Region

#Region " CALIBRATION PANELS "

    ''' <summary>
    ''' Restores the sensors calibration.  Updates the display of the values.
    ''' </summary>
    Private Sub restoreSensorCalibration()

        ' The calibration saved by StoreSensorsCalibration is reloaded into the sensors;
        ' enterMeasuringState makes the same call before each test.
        gopher.Test.RestoreSensorsCalibration()

        updateCalibrationDisplay()

        ' The alert runs after the display update, so the warning reflects the restored values.
        issueCalibrationAlert()

    End Sub

#End Region

End Class

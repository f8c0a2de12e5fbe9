#Region " IMPORTS "


Imports mellarex.Drawing.EnumExtensions
Imports mellarex.Drawing.ObjectExtensions
Imports mellarex.Sre.Gopher.Extensions

#End Region

Partial Friend Class MainPanel
    Inherits System.Windows.Forms.Form

#Region " MESSAGES "

    ''' <summary>
    ''' Displays a message on the status bar.
    ''' </summary>
    Friend Sub ShowStatusMessage(ByVal message As String)
        ' Only the status bar text changes here; the _statusMessage field behind StatusMessage is
        ' left as it was.
        Me.statusStatusBarPanel.Text = message
    End Sub

    ''' <summary>
    ''' Returns the padding of the enunciator icon relative to the messages tab.
    ''' </summary>
    Private Function messageTabEnunciatorOffset(ByVal isError As Boolean) As Integer
        ' The messages tab's right edge is negated into the padding, so the icon is pulled in from
        ' the control's left side toward that tab's header. For example, a right edge of 240 gives
        ' -240 for errors and -230 for warnings.
        Dim offset As Integer = 0 - Me.mainTabControl.GetTabRect(Me.mainTabControl.TabPages.IndexOf(Me.messagesTabPage)).Right
        ' Warnings get 10 added so their icon sits 10 pixels from where the error icon is drawn,
        ' and both markers can show at once.
        If Not isError Then
            offset += 10
        End If
        Return offset
    End Function

    ''' <summary>
    ''' Adds a message to the message list and flags errors and warnings on the tab control.
    ''' </summary>
    Friend Sub LogMessage(ByVal condition As Boolean, ByVal category As mellarex.Support.IO.Category, ByVal message As String)

        ' When condition is False, nothing is logged and neither marker changes, so callers can
        ' pass a test inline instead of wrapping the call in an If.
        If condition Then

            ' Only Error and Warning set a tab marker; any other category is logged with the
            ' information prefix.
            If category = mellarex.Support.IO.Category.Error Then

                Dim padding As Integer = Me.messageTabEnunciatorOffset(True)
                ' The alignment and padding are set again on every call, so the icon follows the
                ' messages tab if the tab strip has changed size since the last message.
                Me.errorEnunciator.SetIconAlignment(Me.mainTabControl, ErrorIconAlignment.TopLeft)
                Me.errorEnunciator.SetIconPadding(Me.mainTabControl, padding)
                ' Clearing the error text before setting it makes even an identical repeated
                ' message count as a changed error for the provider.
                Me.errorEnunciator.SetError(Me.mainTabControl, String.Empty)
                Me.errorEnunciator.SetError(Me.mainTabControl, message)
                ' The one-letter prefix is added after the marker is set, so the tooltip shows the
                ' bare message while the list shows the marked one.
                message = "e. " & message

            ElseIf category = mellarex.Support.IO.Category.Warning Then

                Dim padding As Integer = Me.messageTabEnunciatorOffset(False)
                Me.warningEnunciator.SetIconAlignment(Me.mainTabControl, ErrorIconAlignment.TopLeft)
                Me.warningEnunciator.SetIconPadding(Me.mainTabControl, padding)
                Me.warningEnunciator.SetError(Me.mainTabControl, String.Empty)
                Me.warningEnunciator.SetError(Me.mainTabControl, message)
                message = "w. " & message

            Else

                ' Every category other than Error or Warning gets the information prefix.
                message = "i. " & message

            End If

            ' The line goes to the list on the shared default instance rather than Me. Reading
            ' DefInstance here creates a new form if none exists or the last one was disposed.
            DefInstance.notesMessageList.PushMessage(message)

        End If

    End Sub

#End Region

#Region " SHARED MEMBERS "

    ''' <summary>
    ''' Lazily creates the single shared form and creates a fresh one after the previous form has
    ''' been disposed. Callers therefore always get a live form, though possibly not the one they
    ''' held before.
    ''' </summary>
    Friend Shared ReadOnly Property DefInstance() As MainPanel
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                ' The flag is True only while the constructor runs from this property and is reset
                ' as soon as the constructor returns.
                _initializingDefInstance = True
                _instance = New MainPanel
                _initializingDefInstance = False
            End If
            Return _instance
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The main status property.
    ''' </summary>
    Friend ReadOnly Property StatusMessage() As String
        Get
            ' Returns the last text stored in _statusMessage, which several handlers set to a log
            ' line that differs from what the status bar shows.
            Return _statusMessage
        End Get
    End Property

    ''' <summary>Returns True if an instance of the form exists.</summary>
    Friend Shared ReadOnly Property Instantiated() As Boolean
        Get
            ' Unlike DefInstance, this never creates a form, so it can be checked without side
            ' effects.
            Return (_instance IsNot Nothing) AndAlso (Not _instance.IsDisposed)
        End Get
    End Property

    ''' <summary>
    ''' Processes data from disk.
    ''' </summary>
    Private Sub processDataFromDisk()

        ' set sub state to prepare graphing
        Test.CurrentSubState = Test.PreparingSubstate

        ' Panel visibility follows the loaded protocol, so a file measuring only one kind of
        ' signal hides the other panel.
        Me.gleSignalPanel.Visible = Test.Protocol.MeasuresGle
        Me.sreSignalPanel.Visible = Test.Protocol.MeasuresSre

        ' now renew all the graphics with the new configuration
        If Test.Protocol.MeasuresGle Then
            ' Screen data is cleared and charts rescaled before any computation, so values from a
            ' previously loaded file are not drawn against the new configuration.
            Me.clearGleScreenData()
            DPChart.Rescale()
            GleChart.Rescale()

        End If
        If Test.Protocol.MeasuresSre Then
            Me.clearSreScreenData()
            SpectrumChart.Rescale()
            ScopeChart.Rescale()

        End If

        ' renew results as appropriate to the configuration or loaded data
        Me.prepareResultFramesForTest(Test.Protocol)
        ' The segments group is shown for every retrieved file, whatever its protocol.
        Me.sreSegmentsGroupBox.Visible = True

        Test.CurrentSubState = Test.ComputingSubstate

        ' Disk data is processed only for version 5 or 6 headers. For other versions the loaded
        ' values are used as read.
        If SreFileManager.Header.SreFileVersion5 OrElse SreFileManager.Header.SreFileVersion6 Then
            ' we currently use the gamma
            ' when we have 2x data files. Otherwise, we assume that the gamma data 
            ' was recently computed and saved. 
            Test.ProcessDataFromDisk(True)
        End If

        ' save the variants, if the user so requested
        If Test.HasViableAnnualData AndAlso SreFileManager.Header.SreFileVersion6 AndAlso SreFileManager.VariantsChanged Then
            ' save the variants.
            SreFileManager.Write(False, True)
        End If

        ' update the active toolbar caption
        Me.captionToolBarButton.Text = "RETRIEVED: " & Test.Protocol.ConfigName

        ' Each chart is given new data before its panel is invalidated, so the repaint draws the
        ' freshly computed values.
        If Test.Protocol.MeasuresGle Then
            DPChart.UpdateData()
            Me.dpChartPanel.Invalidate()
            GleChart.UpdateData()
            Me.gleChartPanel.Invalidate()
        End If
        If Test.Protocol.MeasuresSre Then
            ScopeChart.UpdateData()
            Me.scopeChartPanel.Invalidate()
            SpectrumChart.UpdateData()
            Me.SpectrumChartPanel.Invalidate()
        End If

        ' update graphics data
        Me.displayAnnualData()
        ' Printing is offered only after every step above has finished without an exception.
        Me.printButtonVisible = True

    End Sub

    ''' <summary>
    ''' Returns True only when there are arguments and the file manager accepts them. Retrieval then
    ''' uses the file they selected without opening the browse dialog, and exceptions from
    ''' retrieveData propagate to the caller.
    ''' </summary>
    Private Function processCommandLine() As Boolean

        ' A missing or empty argument array means normal startup with nothing to retrieve.
        If Gopher.CommandArguments Is Nothing OrElse Gopher.CommandArguments.Length = 0 Then

            Return False

        ElseIf SreFileManager.ProcessCommandLine(Gopher.CommandArguments) Then

            Me.retrieveData(True)
            Return True

        Else

            Return False

        End If

    End Function

    ''' <summary>
    ''' Retrieves data for the specified grain size
    ''' </summary>
    Private Sub retrieveData(ByVal useCurrentActiveFile As Boolean)


        ' Get file data. Bail out if the user cancels. This assumes that
        '  some data had been plotted based on the enabling requirements
        ' Select files to process
        Me._statusMessage = "Selecting files..."
        ' The same text goes to the status bar and to the verbose log, and is kept in
        ' _statusMessage for StatusMessage.
        Me.statusStatusBarPanel.Text = Me._statusMessage
        Gopher.LogVerboseUserMessage(Me._statusMessage)

        ' With useCurrentActiveFile True, the file already chosen (for example from the command
        ' line) is read directly and the browse step is skipped.
        If Not useCurrentActiveFile Then
            Test.CurrentSubState = Test.RetrievingSubstate
            ' When the user cancels browsing, the substate goes back to Retrieving if the test was
            ' already retrieving, or to Idling otherwise, and nothing is read.
            If Not SreFileManager.BrowseActiveFile Then
                If Test.InRetrieveState Then
                    Test.CurrentSubState = Test.RetrievingSubstate
                Else
                    Test.CurrentSubState = Test.IdlingSubstate
                End If
                Exit Sub
            End If
        End If

        ' The Retrieve signal is sent only when not already in the retrieve state, so repeated
        ' retrievals do not re-enter it.
        If Not Test.InRetrieveState Then
            ' set test state
            Me.processStateTransition(TestSignal.Retrieve)
        End If


        ' More than one report file sends the work to printing; exactly one or none takes the
        ' single-file read path.
        Try

            ' if more than a single file is opened for report, enter report mode
            If SreFileManager.ReportFileCount > 1 Then
                ' if more than a single file is active,
                ' Get the printer ready - prepare the folder for printing
                Me.printReport()
            Else
                ' The metafile is read before the data file itself.
                SreFileManager.ReadMetafile()
                ' The substate moves to Reviewing only when Read(True) reports success. Failures
                ' are left to the file manager's failure handling.
                If SreFileManager.Read(True) Then
                    Test.CurrentSubState = Test.ReviewingSubstate
                End If
            End If

        Catch ex As Exception

            Me._statusMessage = "Failed retrieving data."
            Me.statusStatusBarPanel.Text = Me._statusMessage
            Gopher.logMessage(Me._statusMessage, ex)
            ' The failure is logged and shown, then rethrown unchanged so the caller still sees
            ' it.
            Throw
        Finally

            ' Restores the cursor that StartedReading switched to the wait cursor, whether the
            ' read succeeded, failed or threw.
            Cursor.Current = Cursors.Default

        End Try

    End Sub

#Region " FILE MANAGER EVENT HANDLERS "

    ''' <summary>
    ''' Refreshes the settings tab once the file manager has finished reading a file's settings.
    ''' </summary>
    Private Sub fileManager_DoneReadingSettings(ByVal sender As System.Object, ByVal e As ReadingEventArgs)
        enterSettingsTab()
    End Sub

    Private Sub fileManager_DoneReading(ByVal sender As System.Object, ByVal e As ReadingEventArgs)

        ' A file whose protocol measures GLE is refused with a warning when GLE is not licensed.
        ' The method returns before any state, settings or chart changes.
        If Test.Protocol.MeasuresGle And Not Licenser.LicensedToGle Then
            Me._statusMessage = "This program is capable of retrieving SRE files only.  Please contact Fabrikam Instruments should you need a version of the program capable of displaying GLE files."
            Gopher.LogWarningWarningMessage(Me._statusMessage)
            Exit Sub
        End If

        ' UsingGle is taken from the loaded protocol before the settings tab is refreshed and the
        ' state changes.
        Try

            ' show new configuration if Gle or Sre
            UsingGle = Test.Protocol.MeasuresGle

            ' renew the settings
            enterSettingsTab()

            ' The same guard as in retrieveData; reading can be started by the file manager
            ' without going through retrieveData.
            If Not Test.InRetrieveState Then
                ' set test state
                Me.processStateTransition(TestSignal.Retrieve)
            End If

            ' When the event says buffers were not read, only settings and state are updated and
            ' no data is processed or drawn.
            If Not e.ReadBuffers Then Exit Sub

            ' The chart and result work is done only here, after the license, settings and state
            ' steps above.
            processDataFromDisk()

        Catch ex As Exception

            Me._statusMessage = "Failed displaying disk data."
            Me.statusStatusBarPanel.Text = Me._statusMessage
            Gopher.logMessage(Me._statusMessage, ex)
            Throw

        Finally

            Cursor.Current = Cursors.Default

        End Try

    End Sub

    Private Sub fileManager_FailedReading(ByVal sender As System.Object, ByVal e As ReadingEventArgs)

        ' Unlike the other read handlers, exceptions here are logged but not rethrown, so a
        ' failure while reporting a failed read does not escape.
        Try

            ' Stop is signalled only from the retrieve state; in other states only the messages
            ' below are produced.
            If Test.InRetrieveState Then
                Me.processStateTransition(TestSignal.Stop)
            End If

            ' Header.SreFile separates a recognised file that could not be read from a file that
            ' is not an SRE file at all.
            If SreFileManager.Header.SreFile Then
                Me._statusMessage = "Failed reading file."
            Else
                Me._statusMessage = "File is not a valid SRE file."
            End If
            Me.statusStatusBarPanel.Text = Me._statusMessage

            ' The status bar gets the short text above, while the log gets this form with the
            ' path; for example "data.sre" gives "Failed reading file data.sre."
            If SreFileManager.Header.SreFile Then
                Me._statusMessage = "Failed reading file {0}."
            Else
                Me._statusMessage = "{0} is not a valid SRE file."
            End If
            Me._statusMessage = String.Format(Gopher.CultureInfo, Me._statusMessage, e.FilePathName)
            Gopher.LogWarningWarningMessage(Me._statusMessage)

        Catch ex As Exception

            ' Culture-specific formatting uses Gopher.CultureInfo here as in every other formatted
            ' message.
            Me._statusMessage = String.Format(Gopher.CultureInfo, "Failed reading {0}.", e.FilePathName)
            Me.statusStatusBarPanel.Text = Me._statusMessage
            Gopher.logMessage(Me._statusMessage, ex)

        Finally
            ' The wait cursor is reset on this path too, whether or not the handler threw.
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Runs when the file manager starts reading. It switches to the wait cursor, which the Finally
    ''' blocks of DoneReading, FailedReading or retrieveData later reset.
    ''' </summary>
    Private Sub fileManager_StartedReading(ByVal sender As System.Object, ByVal e As ReadingEventArgs)

        If Not Test.InRetrieveState Then
            ' set test state
            Me.processStateTransition(TestSignal.Retrieve)
        End If

        Cursor.Current = Cursors.WaitCursor
        Me.captionToolBarButton.Text = "RETRIEVED: " & Test.Protocol.ConfigName
        Me._statusMessage = String.Format(Gopher.CultureInfo, "Reading {0}...", e.FilePathName)
        Me.statusStatusBarPanel.Text = Me._statusMessage
        Gopher.LogVerboseUserMessage(Me._statusMessage)

        ' Both status areas are refreshed after the state change above, so they reflect the
        ' retrieve state.
        Me.updateMainStatusPanel()
        Me.updateSettingsStatusBar()

    End Sub

#End Region

#Region " STATE CHANGE EVENT HANDLERS "

    ''' <summary>
    ''' The log line is kept in _statusMessage, while the status bar gets a separate fixed text.
    ''' </summary>
    Private Sub test_Calibrating_Activated(ByVal sender As System.Object, ByVal e As StateEventArgs)

        Me._statusMessage = String.Format(Gopher.CultureInfo, "{0} Activated.", Test.CurrentState.Name)
        Gopher.LogVerboseUserMessage(Me._statusMessage)

        Me.captionToolBarButton.Text = Test.CurrentState.Name

        ' set status ready message
        Me.statusStatusBarPanel.Text = "Preparing calibration..."

        ' Every toolbar group is hidden during calibration, so no measuring, file, compute or
        ' print command can start while sensors are being calibrated.
        Me.fileOpenButtonVisible = False
        Me.measureModeButtonsVisible = False
        Me.modeButtonVisible = False

        Me.printButtonVisible = False
        Me.modeButtonVisible = False
        Me.measureModeButtonsVisible = False
        Me.computeButtonVisible = False
        Me.fileOpenButtonVisible = False
        Me.printButtonVisible = False

    End Sub

    Private Sub test_Calibrating_Deactivated(ByVal sender As System.Object, ByVal e As StateEventArgs)

        Me._statusMessage = String.Format(Gopher.CultureInfo, "{0} Deactivated.", Test.CurrentState.Name)
        Gopher.LogVerboseUserMessage(Me._statusMessage)

        ' set status ready message
        Me.statusStatusBarPanel.Text = "Ending calibration..."

        ' Calibration buttons and mount groups are disabled on leaving calibration.
        Me.highPressureCalibrationButton.Enabled = False
        Me.lowPressureCalibrationButton.Enabled = False

        Me.directMountCalGroupBox.Enabled = False
        Me.remoteMountCalGroupBox.Enabled = False
        ' The direct-mount handler is always removed, and the remote one only when
        ' UsingRemoteSensor is True now. Removing a handler that was never added does nothing in
        ' Visual Basic.
        RemoveHandler Test.DirectMountSensor.CalibrationLine.Updated, AddressOf Me.CalibrationUpdated
        If UsingRemoteSensor Then
            RemoveHandler Test.RemoteMountSensor.CalibrationLine.Updated, AddressOf Me.CalibrationUpdated
        End If

        ' This flag is consumed once by the Ready activation handler, which restores the sensor
        ' calibration lines and clears it.
        Me.restoreCalibrationOnRead = True


    End Sub

    Private Sub test_Measure_Activated(ByVal sender As System.Object, ByVal e As StateEventArgs)

        Me._statusMessage = String.Format(Gopher.CultureInfo, "{0} Activated.", Test.CurrentState.Name)
        Gopher.LogVerboseUserMessage(Me._statusMessage)

        ' The protocol is refreshed before the status panel is updated and the start/stop button
        ' is reset.
        Me.refreshProtocol()
        Me.updateMainStatusPanel()

        Me.startStopButtonVisible = True
        ' Pushed is cleared and the push handler is called directly, so everything tied to the
        ' button matches its unpushed state when measuring starts.
        Me.startStopToolBarButton.Pushed = False
        Me.onStartStopPushChanged()

        Me.modeButtonVisible = True
        Me.measureModeButtonsVisible = True
        Me.computeButtonVisible = True
        Me.fileOpenButtonVisible = True
        Me.printButtonVisible = True

    End Sub

    Private Sub test_Measure_Deactivated(ByVal sender As System.Object, ByVal e As StateEventArgs)

        Me._statusMessage = String.Format(Gopher.CultureInfo, "{0} Deactivated.", Test.CurrentState.Name)
        Gopher.LogVerboseUserMessage(Me._statusMessage)

        Me.modeButtonVisible = True
        Me.measureModeButtonsVisible = True
        Me.computeButtonVisible = True
        Me.fileOpenButtonVisible = True
        Me.printButtonVisible = True

        ' On leaving Measure, panel visibility is reset from the protocol, just as after reading a
        ' file.
        Me.gleSignalPanel.Visible = Test.Protocol.MeasuresGle
        Me.sreSignalPanel.Visible = Test.Protocol.MeasuresSre

        ' turn off the commands - save the settings
        If SreFileManager.SettingsChanged Then
            ' Settings are written only when changed. The status bar shows the save in progress
            ' and then its completion.
            Me.statusStatusBarPanel.Text = "Saving settings..."
            SreFileManager.WriteSettings()
            Me.statusStatusBarPanel.Text = "Settings saved."
        End If

    End Sub

    Private Sub test_Measuring_Activated(ByVal sender As System.Object, ByVal e As StateEventArgs)

        Me._statusMessage = String.Format(Gopher.CultureInfo, "{0} Activated.", Test.CurrentState.Name)
        Gopher.LogVerboseUserMessage(Me._statusMessage)

        ' The strip chart and calibrate button are disabled while measuring; the matching
        ' deactivation handler enables both again.
        Me.voltageStripChart.Enabled = False
        Me.calibrateButtonEnabled = False

        Me.modeButtonVisible = False
        Me.measureModeButtonsVisible = False
        Me.computeButtonVisible = False
        Me.fileOpenButtonVisible = False
        Me.printButtonVisible = False

    End Sub

    Private Sub test_Measuring_Deactivated(ByVal sender As System.Object, ByVal e As StateEventArgs)

        Me._statusMessage = String.Format(Gopher.CultureInfo, "{0} Deactivated.", Test.CurrentState.Name)
        Gopher.LogVerboseUserMessage(Me._statusMessage)

        ' Re-enables exactly the two controls turned off when measuring started.
        Me.voltageStripChart.Enabled = True
        Me.calibrateButtonEnabled = True

    End Sub

    Private Sub test_None_Activated(ByVal sender As System.Object, ByVal e As StateEventArgs)

        Me._statusMessage = String.Format(Gopher.CultureInfo, "{0} Activated.", Test.CurrentState.Name)
        Gopher.LogVerboseUserMessage(Me._statusMessage)

        ' Besides the state handler, this sets the substate to None itself and resets the caption
        ' and window title.
        Test.CurrentSubState = Test.NoneSubstate
        Me.captionToolBarButton.Text = "NONE"
        Me.Text = Gopher.MainCaption

        Me.enterSettingsTab()

        Me.modeButtonVisible = False

        Me.measureModeButtonsVisible = False
        Me.computeButtonVisible = False
        Me.fileOpenButtonVisible = False
        Me.printButtonVisible = False

    End Sub

    Private Sub test_Ready_Activated(ByVal sender As System.Object, ByVal e As StateEventArgs)

        Me._statusMessage = String.Format(Gopher.CultureInfo, "{0} Activated.", Test.CurrentState.Name)
        Gopher.LogVerboseUserMessage(Me._statusMessage)

        Me.retrieveModeModeMenuItem.Checked = False

        Me.modeToolBarButton.Text = "MEASURE MODE"
        Me.modeToolBarButton.ImageIndex = 25  ' green light

        ' The signal panels are hidden only when there is no viable epoch data. Otherwise they
        ' keep their current visibility, so earlier results stay on screen.
        If Not Test.HasViableEpochData Then
            Me.gleSignalPanel.Hide()
            Me.sreSignalPanel.Hide()
        End If

        Me.captionToolBarButton.Text = Test.CurrentState.Name
        Me.Text = Gopher.MainCaption

        Me.startStopButtonVisible = False
        Me.modeButtonVisible = True
        Me.measureModeButtonsVisible = True
        Me.fileOpenButtonVisible = False
        Me.printButtonVisible = True
        ' the settings and sre modes are disabled because retrieving the command clears 
        ' all these buttons
        Me.computeButtonVisible = True
        Me.fileOpenButtonVisible = True
        Me.enterSettingsTab()

        Me.updateMainStatusPanel()
        Me.updateSettingsStatusBar()

        ' Restores the calibration lines only on the first Ready activation after calibration
        ' ends, clearing the flag first so this runs once.
        If Me.restoreCalibrationOnRead Then
            Me.restoreCalibrationOnRead = False
            Me.restoreSensorCalibration()
            Me._statusMessage = "Calibration lines restored."
            Gopher.LogVerboseUserMessage(Me._statusMessage)
        End If

    End Sub

    Private Sub test_Ready_Deactivated(ByVal sender As System.Object, ByVal e As StateEventArgs)

        Me._statusMessage = String.Format(Gopher.CultureInfo, "{0} Deactivated.", Test.CurrentState.Name)
        Gopher.LogVerboseUserMessage(Me._statusMessage)

        ' Same settings save as on leaving Measure, so changes are written whichever of these
        ' states is exited.
        If SreFileManager.SettingsChanged Then
            ' turn off the commands - save the settings
            Me.statusStatusBarPanel.Text = "Saving settings..."
            SreFileManager.WriteSettings()
            Me.statusStatusBarPanel.Text = "Settings saved."
        End If

    End Sub

    Private Sub test_Retrieve_Activated(ByVal sender As System.Object, ByVal e As StateEventArgs)

        Me._statusMessage = String.Format(Gopher.CultureInfo, "{0} Activated.", Test.CurrentState.Name)
        Gopher.LogVerboseUserMessage(Me._statusMessage)

        Me.retrieveModeModeMenuItem.Checked = True

        Me.modeToolBarButton.Text = "RETRIEVE MODE"
        Me.modeToolBarButton.ImageIndex = 26 ' Clamshell

        Me.captionToolBarButton.Text = Test.CurrentState.Name
        ' The data file path is cleared on entering Retrieve until a file is read.
        Me.dataFilePathNameStatusBarPanel.Text = String.Empty

        Me.startStopButtonVisible = False

        ' Each measurement button is unpushed and its push handler called directly, so every
        ' measurement it controls is switched off before data is retrieved.
        Me.sreToolBarButton.Pushed = False
        Me.onMeasureButtonPush(Me.sreToolBarButton)

        Me.gleToolBarButton.Pushed = False
        Me.onMeasureButtonPush(Me.gleToolBarButton)

        Me.biasToolBarButton.Pushed = False
        Me.onMeasureButtonPush(Me.biasToolBarButton)

        Me.noiseToolBarButton.Pushed = False
        Me.onMeasureButtonPush(Me.noiseToolBarButton)

        ' Measurement mode buttons stay hidden while retrieving; mode, compute, file and print
        ' remain available.
        Me.measureModeButtonsVisible = False
        Me.enterSettingsTab()
        Me.modeButtonVisible = True
        Me.computeButtonVisible = True
        Me.fileOpenButtonVisible = True
        Me.printButtonVisible = True

    End Sub

    Private Sub test_Retrieve_Deactivated(ByVal sender As System.Object, ByVal e As StateEventArgs)

        Me._statusMessage = String.Format(Gopher.CultureInfo, "{0} Done.", Test.CurrentState.Name)
        Gopher.LogVerboseUserMessage(Me._statusMessage)

        ' The done message is logged only when there is a non-empty active file title.
        If SreFileManager.ActiveFileTitle IsNot Nothing AndAlso SreFileManager.ActiveFileTitle.Length > 0 Then
            Me._statusMessage = String.Format(Gopher.CultureInfo, "Done retrieving  {0}.", SreFileManager.ActiveFileTitle)
            Gopher.LogVerboseUserMessage(Me._statusMessage)
        End If
        ' The active file is released first, then settings are read again.
        SreFileManager.DetachActiveFile()
        SreFileManager.ReadSettings()

    End Sub

    Private Sub test_Idling_Activated(ByVal sender As System.Object, ByVal e As StateEventArgs)

        Me._statusMessage = String.Format(Gopher.CultureInfo, "{0}.", Test.CurrentState.Name)
        Gopher.LogVerboseUserMessage(Me._statusMessage)

        ' The log line above uses the test's current state, while the status bar shows the state
        ' carried in the event arguments, and these can differ.
        Me._statusMessage = String.Format(Gopher.CultureInfo, "{0}", e.State.Name)
        Me.statusStatusBarPanel.Text = Me._statusMessage
        Gopher.LogVerboseUserMessage(Me._statusMessage)

        Me.modeButtonVisible = True
        Me.measureModeButtonsVisible = True

        Me.fileOpenButtonVisible = False
        Me.computeButtonVisible = False
        Me.printButtonVisible = False

    End Sub

    ''' <summary>
    ''' Collecting, Computing and Preparing each hide the mode, measure, compute, file and print
    ''' buttons while work is in progress.
    ''' </summary>
    Private Sub test_Collecting_Activated(ByVal sender As System.Object, ByVal e As StateEventArgs)

        Me._statusMessage = String.Format(Gopher.CultureInfo, "{0}.", Test.CurrentState.Name)
        Gopher.LogVerboseUserMessage(Me._statusMessage)

        Me._statusMessage = String.Format(Gopher.CultureInfo, "Collecting {0}...", SreFileManager.ActiveFileTitle)
        Me.statusStatusBarPanel.Text = Me._statusMessage
        Gopher.LogVerboseUserMessage(Me._statusMessage)

        Me.modeButtonVisible = False
        Me.measureModeButtonsVisible = False
        Me.computeButtonVisible = False
        Me.fileOpenButtonVisible = False
        Me.printButtonVisible = False


    End Sub

    Private Sub test_Computing_Activated(ByVal sender As System.Object, ByVal e As StateEventArgs)

        Me._statusMessage = String.Format(Gopher.CultureInfo, "{0}.", Test.CurrentState.Name)
        Gopher.LogVerboseUserMessage(Me._statusMessage)

        ' ActiveFileTitle is formatted as given; an empty title leaves a blank in the message.
        Me._statusMessage = String.Format(Gopher.CultureInfo, "Computing {0} data...", SreFileManager.ActiveFileTitle)
        Me.statusStatusBarPanel.Text = Me._statusMessage
        Gopher.LogVerboseUserMessage(Me._statusMessage)

        Me.modeButtonVisible = False
        Me.measureModeButtonsVisible = False
        Me.computeButtonVisible = False
        Me.fileOpenButtonVisible = False
        Me.printButtonVisible = False
        ' Computing also hides the start/stop button, which Collecting and Preparing leave as they
        ' are.
        Me.startStopButtonVisible = False

    End Sub

    Private Sub test_Preparing_Activated(ByVal sender As System.Object, ByVal e As StateEventArgs)

        Me._statusMessage = String.Format(Gopher.CultureInfo, "{0}.", Test.CurrentState.Name)
        Gopher.LogVerboseUserMessage(Me._statusMessage)

        Me._statusMessage = String.Format(Gopher.CultureInfo, "Preparing {0}...", SreFileManager.ActiveFileTitle)
        Me.statusStatusBarPanel.Text = Me._statusMessage
        Gopher.LogVerboseUserMessage(Me._statusMessage)

        Me.modeButtonVisible = False
        Me.measureModeButtonsVisible = False
        Me.computeButtonVisible = False
        Me.fileOpenButtonVisible = False
        Me.printButtonVisible = False

    End Sub

    Private Sub test_Reviewing_Activated(ByVal sender As System.Object, ByVal e As StateEventArgs)

        Me._statusMessage = String.Format(Gopher.CultureInfo, "{0}.", Test.CurrentState.Name)
        Gopher.LogVerboseUserMessage(Me._statusMessage)

        Me._statusMessage = String.Format(Gopher.CultureInfo, "Reviewing {0}...", SreFileManager.ActiveFileTitle)
        Me.statusStatusBarPanel.Text = Me._statusMessage
        Gopher.LogVerboseUserMessage(Me._statusMessage)

        ' Reviewing brings every toolbar group back, including start/stop, which the progress
        ' substates hid.
        Me.modeButtonVisible = True
        Me.measureModeButtonsVisible = True
        Me.startStopButtonVisible = True
        Me.computeButtonVisible = True
        Me.fileOpenButtonVisible = True
        Me.printButtonVisible = True

    End Sub

    Private Sub test_Reviewing_Deactivated(ByVal sender As System.Object, ByVal e As StateEventArgs)

        Me._statusMessage = "{0} Done."
        Me._statusMessage = String.Format(Gopher.CultureInfo, Me._statusMessage, Test.CurrentState.Name)
        Gopher.LogVerboseUserMessage(Me._statusMessage)

        Me._statusMessage = "Done reviewing {0}."
        Me._statusMessage = String.Format(Gopher.CultureInfo, Me._statusMessage, SreFileManager.ActiveFileTitle)
        Me.statusStatusBarPanel.Text = Me._statusMessage
        Gopher.LogVerboseUserMessage(Me._statusMessage)

        ' The settings tab is left before any pending metadata or variant changes are written,
        ' unless focus is still in it, as in a refused entry while the window closes.
        If Not Me.settingsTabControl.Contains(Me.ActiveControl) Then Me.leaveSettingsTab()

        ' write the metadata if changed
        If SreFileManager.MetadataChanged Then SreFileManager.WriteMetafile()

        ' save the variants if changed
        If Test.HasViableAnnualData AndAlso SreFileManager.Header.SreFileVersion6 AndAlso SreFileManager.VariantsChanged Then
            ' save the variants.
            SreFileManager.Write(False, False)
        End If

    End Sub

#End Region

#Region " CALIBRATION "

    ''' <summary>
    ''' Returns True if values can be plotted to the strip chart during calibration.
    ''' </summary>
    Private Function AllowStripChartingForCalibration() As Boolean

        ' Nothing is plotted during calibration unless the strip chart is already charting.
        If Not Me.voltageStripChart.Charting Then

            Return False

        ElseIf Me.allowStripChartingWhenCalibratingToolStripMenuItem.Enabled AndAlso _
            Me.allowStripChartingWhenCalibratingToolStripMenuItem.Checked Then

            ' allow strip charting because this is requested by the user.
            Return True

        Else

            ' if direct sensor is mounted, the strip chart must be setup to read 
            ' the direct mount Sensor first.
            Dim channelNumber As Integer = Test.DirectMountSensor.ConfigurationAnalogInputChannel
            ' The direct-mount channel comes from that sensor instance, while the expected gain is
            ' read from Sensor itself.
            Dim channelGain As Double = Sensor.ConfigurationAnalogInputGain
            ' The channel count is checked before indexing, so a chart with no channels returns
            ' False rather than failing on ChannelNumber(0).
            If Me.voltageStripChart.AnalogInput.ChannelCount < 1 Then
                Return False
            ElseIf Me.voltageStripChart.AnalogInput.ChannelNumber(0) <> channelNumber Then
                Return False
            ElseIf Math.Abs(Me.voltageStripChart.AnalogInput.ChannelGain(0) - channelGain) > Single.Epsilon Then
                Return False
            End If

            ' With a remote sensor, channel 1 must be that sensor's channel at the same gain; for
            ' example, chart channels 0 and 3 with the remote sensor on 3 and equal gains pass.
            If UsingRemoteSensor Then
                ' if remote mount sensor is mounted on the unit , the strip chart must 
                ' be setup to read this Sensor as the second channel.
                channelGain = Sensor.ConfigurationAnalogInputGain
                channelNumber = Test.RemoteMountSensor.ConfigurationAnalogInputChannel
                ' A one-channel chart cannot also read the remote sensor, so it is rejected before
                ' ChannelNumber(1) is read.
                If Me.voltageStripChart.AnalogInput.ChannelCount < 2 Then
                    Return False
                ElseIf Me.voltageStripChart.AnalogInput.ChannelNumber(1) <> channelNumber Then
                    Return False
                ElseIf Math.Abs(Me.voltageStripChart.AnalogInput.ChannelGain(1) - channelGain) > Single.Epsilon Then
                    Return False
                End If
            End If
            ' Reached only when every required channel and gain matches, or no remote sensor is in
            ' use and channel 0 matches.
            Return True

        End If

    End Function

#End Region


End Class

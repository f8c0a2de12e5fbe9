' Drives the main window through calibration and the chart and spectrum property dialogs, as an
' operator would, and checks what is saved and read back after a restart. Private handlers and
' fields are reached by reflection. Modal dialogs are answered by whenShown, whose timer ticks
' inside the dialog's own message loop. It must therefore be armed before the call that opens the
' dialog, because that call does not return until the dialog closes. restart disposes the Gopher
' instance and opens a fresh window, so values seen afterwards come from what was persisted. The
' "Main window" collection keeps these tests from running at the same time as other window tests.
Imports System.Reflection
Imports mellarex.Sre
Imports mellarex.Sre.Assemblies

''' <summary> The CALIBRATION tab in simulation, the chart and spectrum properties. </summary>
<Collection("Main window")>
Public Class JobCalibrationTests

    ''' <summary> Runs the body on the window thread; closing after a test that failed while calibrating says so. </summary>
    Private Shared Sub onWindowThread(ByVal body As Action)
        ' The second action arms answers to both calibration boxes with OK. That way closing the
        ' window in mid-calibration cannot leave it waiting on a modal box.
        MainWindow.onWindowThread(body, Sub()
                                            whenShown("Old Calibration Data", Sub(box) box.DialogResult = DialogResult.OK)
                                            whenShown("Incomplete Calibration Data", Sub(box) box.DialogResult = DialogResult.OK)
                                        End Sub)
    End Sub

    Private Shared Sub restart(ByRef panel As MainPanel)
        ' The window is closed first, then the Gopher instance is disposed, so startWindow builds
        ' its state anew from saved settings rather than from memory. The read-back assertions
        ' depend on this order. The panel is passed ByRef so the caller goes on with the new
        ' window.
        panel.Close()
        mellarex.Sre.Gopher.GetInstance.Dispose()
        panel = startWindow()
    End Sub

    ''' <summary> Runs a handler of the window with no event arguments of its own, as a click on a label does. </summary>
    Private Shared Sub handle(ByVal panel As MainPanel, ByVal handler As String)
        ' The handler must be a non-public instance method taking a sender and EventArgs. If the
        ' name does not match, GetMethod returns Nothing and the call throws.
        GetType(MainPanel).GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(panel, New Object() {panel, EventArgs.Empty})
    End Sub

    ''' <summary> Acts on the form of this type name or caption once its modal loop shows it, as the user would. </summary>
    Private Shared Sub whenShown(ByVal name As String, ByVal act As Action(Of Form))
        ' A Windows Forms timer ticks on the thread's message loop, including a modal dialog's
        ' loop. This lets it act while ShowDialog blocks the test. Every 50 ms it scans the open
        ' forms. It stops itself before acting, so act runs once, on the first visible form whose
        ' type name or caption matches.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each shown As Form In Application.OpenForms
                                       If shown.Visible AndAlso (shown.GetType.Name = name OrElse shown.Text = name) Then
                                           timer.Stop()
                                           act(shown)
                                           Return
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    Private Shared Function find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        ' Find searches nested controls too. Indexing the first result throws if no control has
        ' that name.
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Function axisMax(ByVal chart As Chart, ByVal axis As String) As Double
        ' Reads the chart's private Axis field of that name and returns the Value of its Max.
        Return CType(GetType(Chart).GetField(axis, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(chart), mellarex.Drawing.Axis).Max.Value
    End Function

    <Fact>
    Public Sub SimulatedZeroAndFullSpanAreMeasuredAcceptedSavedAndReadBack()
        onWindowThread(Sub()
                           Dim panel As MainPanel = startWindow()
                           panel.modeToolBarButton.DropDownMenu.MenuItems(0).PerformClick()
                           panel.mainTabControl.SelectedTab = panel.calibrationTabPage
                           panel.calibrateCheckBox.CheckState = CheckState.Checked
                           Assert.True(mellarex.Sre.Gopher.Test.InCalibratingState)
                           ' While calibrating, the full span of 200 is not refused; the next test
                           ' shows the same entry refused outside calibration.
                           Assert.False(refused(panel, "directMountHighPressureTextBox_Validating", panel.directMountHighPressureTextBox, "200"))
                           ' the simulated transmitter follows the span asked for; each measure button waits for it
                           handle(panel, "fullSpan_Click")
                           pump(1)
                           ' After the full span request only the high point can be measured. The
                           ' low point button waits for the low point request below.
                           Assert.True(panel.highPressureCalibrationButton.Enabled)
                           Assert.False(panel.lowPressureCalibrationButton.Enabled)
                           panel.highPressureCalibrationButton.PerformClick()
                           handle(panel, "lowPointCalibrationLabel_Click")
                           pump(1)
                           Assert.True(panel.lowPressureCalibrationButton.Enabled)
                           panel.lowPressureCalibrationButton.PerformClick()
                           ' Accepting the points leaves the full span in the box, shown with one
                           ' decimal.
                           Assert.Equal("200.0", panel.directMountHighPressureTextBox.Text)
                           ' Two confirmations follow the accept in turn. Each gets its own timer,
                           ' armed before the click that blocks in their modal loops.
                           whenShown("Replace Previous Calibration Data?", Sub(box) box.DialogResult = DialogResult.Yes)
                           whenShown("Are you sure?", Sub(box) box.DialogResult = DialogResult.Yes)
                           panel.acceptCalibrationButton.PerformClick()
                           Dim line As LineF = mellarex.Sre.Gopher.Test.DirectMountSensor.CalibrationLine.ConversionLine
                           Assert.True(mellarex.Sre.Gopher.Test.Calibrated)
                           Assert.Equal("Settings saved.", panel.statusStatusBarPanel.Text)
                           ' The measured conversion line must fall in these narrow windows before
                           ' it is compared after the restart.
                           Assert.InRange(line.Origin.X, 0.8F, 0.81F)
                           Assert.InRange(line.Insertion.X, 3.2F, 3.21F)
                           panel.calibrateCheckBox.CheckState = CheckState.Unchecked
                           ' The measured values are kept so they can be compared, to 4 decimals,
                           ' with the line reloaded after the restart.
                           Dim origin As Single = line.Origin.X, insertion As Single = line.Insertion.X

                           restart(panel)
                           line = mellarex.Sre.Gopher.Test.DirectMountSensor.CalibrationLine.ConversionLine
                           Assert.Equal(origin, line.Origin.X, 4)
                           Assert.Equal(insertion, line.Insertion.X, 4)
                           ' The line's upper point carries the full span entered, 200, as its
                           ' pressure.
                           Assert.Equal(200.0F, line.Insertion.Y)
                           Assert.Equal("200.0", panel.directMountHighPressureTextBox.Text)
                           Assert.True(mellarex.Sre.Gopher.Test.Calibrated)
                       End Sub)
    End Sub

    <Fact>
    Public Sub FullSpanPressureIsRefusedOutsideCalibrationAndWhenNotANumber()
        onWindowThread(Sub()
                           Dim panel As MainPanel = startWindow()
                           panel.modeToolBarButton.DropDownMenu.MenuItems(0).PerformClick()
                           ' With the mode chosen but calibration not checked, even a valid number
                           ' is refused.
                           Assert.True(refused(panel, "directMountHighPressureTextBox_Validating", panel.directMountHighPressureTextBox, "200"))
                           panel.calibrateCheckBox.CheckState = CheckState.Checked
                           ' A word and a blank entry are refused, and neither changes the
                           ' sensor's stored high pressure.
                           Dim before As Single = mellarex.Sre.Gopher.Test.DirectMountSensor.UserHighPressure
                           Assert.True(refused(panel, "directMountHighPressureTextBox_Validating", panel.directMountHighPressureTextBox, "lots"))
                           Assert.True(refused(panel, "directMountHighPressureTextBox_Validating", panel.directMountHighPressureTextBox, " "))
                           Assert.Equal(before, mellarex.Sre.Gopher.Test.DirectMountSensor.UserHighPressure)
                           ' leaving calibration stops the simulated transmitter; the line kept is not of this session
                           whenShown("Old Calibration Data", Sub(box) box.DialogResult = DialogResult.OK)
                           whenShown("Incomplete Calibration Data", Sub(box) box.DialogResult = DialogResult.OK)
                           panel.calibrateCheckBox.CheckState = CheckState.Unchecked
                           ' The window's private simulation timer must be stopped once
                           ' calibration is left.
                           Assert.False(CType(GetType(MainPanel).GetField("_simulationTimer", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(panel), Timer).Enabled)
                       End Sub)
    End Sub

    <Fact>
    Public Sub ChartAndSpectrumPropertiesChangeTheChartsAndFilterAndAreSaved()
        onWindowThread(Sub()
                           Dim panel As MainPanel = startWindow()
                           Dim test As Test = mellarex.Sre.Gopher.Test
                           ' a simulated test puts a spectrum in the chart
                           panel.modeToolBarButton.DropDownMenu.MenuItems(0).PerformClick()
                           ' The state transition and enterMeasuringState are invoked directly
                           ' with the SRE protocol set. This puts a spectrum in the chart without
                           ' a full Start sequence.
                           GetType(MainPanel).GetMethod("processStateTransition", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(panel, New Object() {TestSignal.Measure})
                           test.Protocol.Number = TestProtocol.SreTest
                           GetType(MainPanel).GetMethod("enterMeasuringState", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(panel, Nothing)
                           panel.mainTabControl.SelectedTab = panel.sreTabPage
                           pump(3)
                           Dim chart As Chart = mellarex.Sre.Gopher.SpectrumChart
                           Assert.True(chart.ElementCount > 0)

                           whenShown("ChartProperties", Sub(dialog)
                                                            find(Of TextBox)(dialog, "maximumOrdinateTextBox").Text = "50"
                                                            find(Of TextBox)(dialog, "maximumAbscissaTextBox").Text = "80"
                                                            find(Of Button)(dialog, "okButton").PerformClick()
                                                        End Sub)
                           ' The third item of the chart's context menu is what opens the
                           ' ChartProperties dialog answered above.
                           panel.SpectrumChartPanel.ContextMenu.MenuItems(2).PerformClick()
                           ' The private axes take the maximums typed in the dialog: 50 for the
                           ' ordinate, 80 for the abscissa.
                           Assert.Equal(50.0, axisMax(chart, "_ordinateAxis"))
                           Assert.Equal(80.0, axisMax(chart, "_abscissaAxis"))

                           ' Selects the tab path down to the SRE options page that holds the
                           ' spectrum properties button.
                           panel.mainTabControl.SelectedTab = panel.SettingTabPage
                           panel.settingsTabControl.SelectedTab = panel.optionsSttingsTabPage
                           panel.optionsTabControl.SelectedTab = panel.sreOptionsTabPage
                           whenShown("SpectrumProperties", Sub(dialog)
                                                               ' The combo box index is set from the enum value, so
                                                               ' the combo lists filter types in enum order.
                                                               find(Of ComboBox)(dialog, "FilterTypeComboBox").SelectedIndex = mellarex.Dsp.TaperFilterType.BandReject
                                                               find(Of TextBox)(dialog, "lowFrequencyTextBox").Text = "50"
                                                               find(Of TextBox)(dialog, "highFrequencyTextBox").Text = "70"
                                                               find(Of TextBox)(dialog, "transitionBandTextBox").Text = "5"
                                                               find(Of Button)(dialog, "okButton").PerformClick()
                                                           End Sub)
                           panel.openSpectrumPropertiesButton.PerformClick()
                           Assert.Equal(mellarex.Dsp.TaperFilterType.BandReject, test.DirectMountSensor.Spectrum.ResonanceFilterType)

                           restart(panel)
                           Dim spectrum As Spectrum = mellarex.Sre.Gopher.Test.DirectMountSensor.Spectrum
                           ' After the restart the chart maximums and all three filter values come
                           ' from saved settings.
                           Assert.Equal(80.0, mellarex.Sre.Gopher.SpectrumChart.AbscissaMax.Value)
                           Assert.Equal(50.0, mellarex.Sre.Gopher.SpectrumChart.OrdinateMax.Value)
                           Assert.Equal(mellarex.Dsp.TaperFilterType.BandReject, spectrum.ResonanceFilterType)
                           Assert.Equal(New Single() {50, 70, 5}, New Single() {spectrum.ResonanceFilterLowFrequency, spectrum.ResonanceFilterHighFrequency, spectrum.ResonanceFilterTransitionBand})
                       End Sub)
    End Sub

    <Fact>
    Public Sub AFrequencyBeyondTheSpectrumOrAnInvertedBandIsNotAccepted()
        onWindowThread(Sub()
                           Dim panel As MainPanel = startWindow()
                           Dim chart As Chart = mellarex.Sre.Gopher.SpectrumChart
                           Dim spectrum As Spectrum = mellarex.Sre.Gopher.Test.DirectMountSensor.Spectrum
                           Dim maximum As Double = chart.AbscissaMax.Value
                           Dim heldOpen As Boolean
                           whenShown("ChartProperties", Sub(dialog)
                                                            ' One above the spectrum's frequency range is
                                                            ' written with invariant formatting, so the decimal
                                                            ' separator does not depend on the machine.
                                                            find(Of TextBox)(dialog, "maximumAbscissaTextBox").Text = (spectrum.FrequencyRange + 1).ToString(Globalization.CultureInfo.InvariantCulture)
                                                            find(Of Button)(dialog, "okButton").PerformClick()
                                                            ' The dialog is still visible after OK because the
                                                            ' out-of-range maximum was rejected. Call Off then
                                                            ' closes it so ShowProperties can return.
                                                            heldOpen = dialog.Visible
                                                            find(Of Button)(dialog, "callOffButton").PerformClick()
                                                        End Sub)
                           chart.ShowProperties()
                           Assert.True(heldOpen)
                           ' The rejected maximum leaves the chart's abscissa unchanged.
                           Assert.Equal(maximum, chart.AbscissaMax.Value)

                           ' Starting at True makes the assertion fail if the dialog handler never
                           ' ran.
                           Dim okEnabled As Boolean = True
                           whenShown("SpectrumProperties", Sub(dialog)
                                                               find(Of ComboBox)(dialog, "FilterTypeComboBox").SelectedIndex = mellarex.Dsp.TaperFilterType.BandReject
                                                               find(Of TextBox)(dialog, "lowFrequencyTextBox").Text = "50"
                                                               find(Of TextBox)(dialog, "highFrequencyTextBox").Text = "40"
                                                               ' Validation is forced so the inverted band (low 50
                                                               ' above high 40) is checked before the OK button is
                                                               ' read.
                                                               dialog.ValidateChildren()
                                                               okEnabled = find(Of Button)(dialog, "okButton").Enabled
                                                               find(Of Button)(dialog, "callOffButton").PerformClick()
                                                           End Sub)
                           spectrum.ShowProperties()
                           Assert.False(okEnabled)
                       End Sub)
    End Sub

End Class

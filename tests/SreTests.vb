' Tests the measuring core against the shared gopher: calibration lines, state activation, line
' arithmetic, the power spectrum, data and settings files, number checks, printing and the
' licence. measureSimulatedEpochs puts the shared test through five epochs of simulated input. It
' is the starting point of the data file, results and printing tests here, and of the report test
' in the other class of this collection, which calls it by reflection. Tests that write files use
' tempFile names and delete them in Finally blocks.
Imports mellarex.Sre
Imports IniScriber = mellarex.Configuration.IniSettings.Scriber

<Collection("Simulated board")>
Public Class SreTests

    Private Shared Function tempFile(ByVal extension As String) As String
        ' A new GUID in N form gives 32 hex digits and no hyphens, so tests running at once do not
        ' share a path.
        Return IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & extension)
    End Function

    ''' <summary>Processes five one-second SRE epochs of simulated 45 inH2O with a 60 Hz, 10 inH2O pulsation.</summary>
    Private Shared Sub measureSimulatedEpochs()
        Dim test As mellarex.Sre.Test = Gopher.Test
        ' The file type is set here because the round trip test checks that it comes back as Sre6.
        Gopher.Header.FileType = FileType.Sre6
        Dim path As String = tempFile(".ini")
        Using ini As New IniScriber(path)
            ' Settings come from an ini file at a fresh path, so nothing saved by the program
            ' reaches the test; the file is deleted once read.
            test.ReadSettings(ini)
        End Using
        IO.File.Delete(path)
        test.Protocol.Number = TestProtocol.SreTest
        test.SamplingRate = 1000
        test.EpochDuration = 1
        ' At 1000 samples a second, 5 s of 1 s epochs give the five epochs whose averages are
        ' counted in the results test.
        test.Duration = 5
        test.DirectMountSensor.Spectrum.FrequencyRange = 250
        Gopher.Meter.OrificeCoefficient = 100
        ' Coefficient 100 and pressure 2000 are the numbers the expected flow is built from.
        Gopher.Meter.Pressure = 2000
        test.PrepareForNewTest()
        ' Allocated after PrepareForNewTest, sized to the epoch's sample count.
        test.RemoteMountSensor.AllocateOutputs(test.EpochSampleCount)
        SimulatedInput.MeanDifferentialPressure = 45
        SimulatedInput.MeanPulsationFrequency = 60
        SimulatedInput.PulsationFrequencyRange = 0.01
        ' Mean DP 45 with a 60 Hz pulsation of amplitude 10; the ranges of 0.01 keep each epoch
        ' close to these means.
        SimulatedInput.MeanPulsationAmplitude = 10
        SimulatedInput.PulsationAmplitudeRange = 0.01
        SimulatedInput.MeanResonanceAmplitude = 0.5
        SimulatedInput.ResonanceAmplitudeRange = 0.01
        For epoch As Integer = 1 To test.EpochCount
            ' New data are made before each epoch is processed, and the final averages are
            ' computed only after the last.
            SimulatedInput.MakeAcquisitionData()
            test.ProcessEpoch(epoch, False)
        Next
        test.ComputeFinalAverages()
    End Sub

    <Fact>
    Public Sub CalibratingTheDPSensorAcceptsACloseLineAndSavesIt()
        Dim sensor As New DPSensor("Direct Mount")
        ' Store keeps the present line, which a refused calibration goes back to.
        sensor.CalibrationLine.Store()
        sensor.CurrentOutput = 0.83F
        sensor.CalibrationLine.ApplyLowCalibrationOutput()
        sensor.CurrentOutput = 3.17F
        ' Outputs of 0.83 and 3.17 sit close enough to the stored line to be accepted.
        sensor.CalibrationLine.ApplyHighCalibrationOutput()
        Assert.True(sensor.AcceptCalibrationLine())
        sensor.CalibrationLine.Duration = 2
        sensor.CurrentOutput = 2.0F
        ' Worked: the new line runs through 0.83 to 0 and 3.17 to 250, so 2.0 is (2.0 - 0.83) /
        ' (3.17 - 0.83) = 1.17 / 2.34, half way, giving 125, checked to two decimals.
        Assert.Equal(250 * (2.0 - 0.83) / (3.17 - 0.83), sensor.CurrentMeasurand, 2)
        Dim path As String = tempFile(".ini")
        Try
            Using ini As New IniScriber(path)
                ini.SectionName = "Direct Mount"
                sensor.CalibrationLine.WriteSettings(ini)
                Dim restored As New DPSensor("Direct Mount")
                ' settings read again, as on leaving Retrieve Mode, replace those read before
                ini.SectionName = "Unsaved"
                restored.CalibrationLine.ReadSettings(ini)
                ini.SectionName = "Direct Mount"
                restored.CalibrationLine.ReadSettings(ini)
                Assert.True(restored.CalibrationLine.HasValidCalibrationLine)
                ' The lines are compared with a tolerance of 0.0001.
                Assert.True(restored.CalibrationLine.ConversionLine.Equals(sensor.CalibrationLine.ConversionLine, 0.0001))
                Assert.True(restored.CalibrationLine.Calibrated)
                Assert.Equal(2.0F, restored.CalibrationLine.Duration)
            End Using
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

    <Fact>
    Public Sub CalibrationOutOfToleranceIsRefusedAndTheLineRestored()
        Dim sensor As New DPSensor("Direct Mount")
        sensor.CalibrationLine.Store()
        sensor.CurrentOutput = 3.5F
        sensor.CalibrationLine.ApplyHighCalibrationOutput()
        Assert.False(sensor.AcceptCalibrationLine())
        ' 3.5 is too far off, so AcceptCalibrationLine refuses and the stored line with insertion
        ' X 3.2 comes back, not calibrated.
        Assert.Equal(3.2F, sensor.CalibrationLine.ConversionLine.Insertion.X)
        Assert.False(sensor.CalibrationLine.Calibrated)
        ' a line kept as slope and offset goes back to the one its settings gave
        Dim voltage As New VoltageSensor("Voltage")
        Dim path As String = tempFile(".ini")
        Using ini As New IniScriber(path)
            voltage.CalibrationLine.ReadSettings(ini)
        End Using
        voltage.CurrentOutput = 3.5F
        voltage.CalibrationLine.ApplyHighCalibrationOutput()
        Assert.False(voltage.AcceptCalibrationLine())
        ' The voltage line comes back to the one its settings gave, checked to three decimals.
        Assert.Equal(3.323F, voltage.CalibrationLine.ConversionLine.Insertion.X, 3)
    End Sub

    <Fact>
    Public Sub AStateWhoseActivationIsCanceledIsNotActivated()
        Dim state As New State("Measuring")
        Dim activated As Boolean
        AddHandler state.Activating, Sub(sender, e) e.Cancel = True
        AddHandler state.Activated, Sub(sender, e) activated = True
        state.DoEnter()
        ' Canceling Activating keeps DoEnter from raising Activated.
        Assert.False(activated)
    End Sub

    <Fact>
    Public Sub LineThroughTwoPointsConvertsAndInverts()
        Dim line As New LineF(0.8F, 0.0F, 3.2F, 240.0F)
        Assert.Equal(100.0, line.Slope, 4)
        Assert.Equal(-80.0, line.Offset, 4)
        ' Worked: slope (240 - 0) / (3.2 - 0.8) = 100 and offset 0 - 100 times 0.8 = -80, so Y(2)
        ' = 200 - 80 = 120; the transposed line maps 120 back to 2.
        Assert.Equal(120.0F, line.Y(2.0F), 3)
        Assert.Equal(2.0F, LineF.Transpose(line).Y(120.0F), 4)
        line.SetLine(50.0, 0.0, 0.0F, 100.0F)
        ' With slope 50 and offset 0 the line reaches 100 at 50 times 2, so the insertion X is 2.
        Assert.Equal(2.0F, line.Insertion.X, 4)
        line.Changed = False
        line.SetLine(0.8F, 0.0F, 3.3F, 100.0F)
        ' Changed is cleared by hand and set again by a new pair of points.
        Assert.True(line.Changed)
    End Sub

    <Fact>
    Public Sub EpochsOfKnownVoltagesGiveDPSreFlowAndThePulsationPeak()
        measureSimulatedEpochs()
        Dim sensor As DPSensor = Gopher.Test.DirectMountSensor
        ' p = 45 (1 + a sin), a = 10/45: SRE = sqrt(mean p)/mean sqrt(p) - 1 ~ a^2/16.
        Dim a As Double = 10 / 45
        ' Precision 0 compares the DP rounded to a whole number.
        Assert.Equal(45.0, sensor.AveragedDP, 0)
        Assert.InRange(sensor.AverageSre, a * a / 16 * 0.8, a * a / 16 * 1.2)
        Dim flow As Double = 100 * Math.Sqrt(2000) * Math.Sqrt(45) * (1 - a * a / 16)
        Assert.InRange(sensor.AverageFlow, flow * 0.99, flow * 1.01)
        Assert.InRange(sensor.Spectrum.PeakFrequency, 59.5F, 60.5F)
        Assert.Equal(5, sensor.EpochDPAverages.Length)
    End Sub

    <Fact>
    Public Sub PowerSpectrumAveragesEpochsAndFindsThePeak()
        Using spectrum As New mellarex.Dsp.PowerSpectrum(New mellarex.Dsp.MixedRadixFft)
            spectrum.Clear(100)
            For epoch As Integer = 1 To 2
                Dim wave() As Double = mellarex.Dsp.Signal.Sine(12.0, 0.0, 1000)
                spectrum.TransformAppend(wave, 1004)
            Next
            spectrum.Scale()
            ' Two transforms were appended, so two are averaged.
            Assert.Equal(2, spectrum.AverageCount)
            ' The peak between indexes 1 and 99 is index 12, the number given to Sine.
            Assert.Equal(12, spectrum.PeakIndex(1, 99))
            Assert.Equal(spectrum.TotalPower(0), spectrum.TotalPower(0, 99), 10)
            Assert.InRange(spectrum.Magnitude(True, 12), 0.45, 0.55)
            ' The two magnitude forms differ by a factor of root 2 at the peak, to six decimals.
            Assert.Equal(spectrum.Magnitude(True, 12) * Math.Sqrt(2), spectrum.Magnitude(False, 12), 6)
        End Using
    End Sub

    <Fact>
    Public Sub DataFileWrittenByFileManagerReadsBackTheSameResults()
        measureSimulatedEpochs()
        Dim path As String = tempFile(FileManager.SreFileExtension)
        Try
            Gopher.Station.Number = "ST-7"
            Gopher.Test.Title = "Run seven"
            Gopher.SreFileManager.ActiveFilePathName = path
            ' Station number and title are set before writing so the header fields are checked
            ' too.
            Gopher.SreFileManager.Write(path, True, True)
            Dim written As DPSensor = Gopher.Test.DirectMountSensor
            ' A separate FileManager reads into its own test, so written and read values come from
            ' different objects.
            Using manager As New FileManager()
                Assert.True(manager.Read(path, True))
                Dim read As DPSensor = manager.Test.DirectMountSensor
                Assert.Equal(written.AveragedDP, read.AveragedDP)
                Assert.Equal(written.AverageSre, read.AverageSre)
                Assert.Equal(written.AverageFlow, read.AverageFlow)
                Assert.Equal(written.Spectrum.PeakFrequency, read.Spectrum.PeakFrequency)
                Assert.Equal(written.EpochDPAverages, read.EpochDPAverages)
                Assert.Equal(written.EpochSreAverages, read.EpochSreAverages)
                Assert.Equal(written.CalibrationLine.ConversionLine.Insertion.X, read.CalibrationLine.ConversionLine.Insertion.X)
                Assert.Equal(TestProtocol.SreTest, manager.Test.Protocol.Number)
                Assert.Equal("Run seven", manager.Test.Title)
                Assert.Equal("ST-7", manager.Station.Number)
                Assert.Equal(FileType.Sre6, manager.Header.FileType)
                ' The densities are stored in single precision.
                Dim magnitudes() As Double = read.Spectrum.Magnitudes
                Assert.Equal(written.Spectrum.Magnitudes.Length, magnitudes.Length)
                For i As Integer = 0 To magnitudes.Length - 1
                    ' The tolerance of 1e-6 is absolute for magnitudes up to 1 and relative above:
                    ' for a magnitude of 250 it is 0.00025.
                    Assert.Equal(written.Spectrum.Magnitudes(i), magnitudes(i), 0.000001 * Math.Max(1, Math.Abs(magnitudes(i))))
                Next
            End Using
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

    <Fact>
    Public Sub AFileOfAnotherKindIsRefused()
        Dim path As String = tempFile(FileManager.SreFileExtension)
        Try
            IO.File.WriteAllText(path, "not a data file of this program")
            Using manager As New FileManager()
                ' Text of another kind gives False, while a missing path throws
                ' FileNotFoundException instead.
                Assert.False(manager.Read(path, True))
            End Using
            Assert.Throws(Of IO.FileNotFoundException)(Function() New FileManager().Read(path & ".missing", True))
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

    <Fact>
    Public Sub StationOrganizationOperatorAndMeterSettingsAreSavedAndReadBack()
        Dim path As String = tempFile(".ini")
        Try
            Using ini As New IniScriber(path)
                Dim station As New Station()
                station.Number = "12-A"
                station.Name = "North Gate"
                station.GasPrice = 4.25D
                ' All four objects write into one ini file and new objects read them back from it,
                ' so each must keep to its own keys; station and meter both have a Number.
                station.WriteSettings(ini)
                Dim organization As New Organization()
                organization.Name = "Gas Co"
                organization.City = "Springfield"
                organization.WriteSettings(ini)
                Dim user As New User()
                user.Name = "Ann Operator"
                user.Id = "A7"
                user.WriteSettings(ini)
                Dim meter As New Meter()
                meter.Number = "M-3"
                meter.OrificeCoefficient = 321.5
                meter.WriteSettings(ini)

                Dim station2 As New Station()
                station2.ReadSettings(ini)
                Assert.Equal("12-A", station2.Number)
                Assert.Equal("North Gate", station2.Name)
                Assert.Equal(4.25D, station2.GasPrice)
                Dim organization2 As New Organization()
                organization2.ReadSettings(ini)
                Assert.Equal("Gas Co", organization2.Name)
                Assert.Equal("Springfield", organization2.City)
                Dim user2 As New User()
                user2.ReadSettings(ini)
                Assert.Equal("Ann Operator", user2.Name)
                Assert.Equal("A7", user2.Id)
                Dim meter2 As New Meter()
                meter2.ReadSettings(ini)
                Assert.Equal("M-3", meter2.Number)
                Assert.Equal(321.5, meter2.OrificeCoefficient)
            End Using
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

    <Fact>
    Public Sub NumbersWithCharactersAFileNameCannotHoldAreRefused()
        Dim station As New Station()
        station.Number = "12"
        station.Number = "12/B"
        ' A number with a slash is refused and the earlier value stays.
        Assert.Equal("12", station.Number)
        Dim meter As New Meter()
        meter.Number = "M:1"
        ' A colon is refused too; the test only checks that M:1 is not what is kept.
        Assert.NotEqual("M:1", meter.Number)
    End Sub

    <Fact>
    Public Sub ReportOfATestIsPrintedOnThePrinter()
        ' Fails at once with a message when no printer is installed.
        Assert.True(Printing.PrinterSettings.InstalledPrinters.Count > 0, "no printer; run .ci/printer")
        measureSimulatedEpochs()
        ' Tests begin behind the licence check: the report reads the licensed options (here none).
        Gopher.Licenser.LicensedOptions = ProductOptions.None.ToString()
        ' The main window puts the charts on its panels; the report prints them.
        For Each chart As Chart In New Chart() {Gopher.ScopeChart, Gopher.SpectrumChart, Gopher.DPChart, Gopher.GleChart}
            If chart.ChartPane Is Nothing Then chart.CreateChart(New mellarex.Drawing.ChartControl())
        Next
        Dim path As String = tempFile(FileManager.SreFileExtension)
        Dim folder As String = IO.Path.Combine("/var/spool/cups-pdf", Environment.UserName)
        ' Counts this user's spool folder files first, so a newly printed file can be told apart.
        Dim before As Integer = If(IO.Directory.Exists(folder), IO.Directory.GetFiles(folder).Length, 0)
        ' the jobs done by Reports, the printer that .ci/printer adds beside the default one
        Dim reportsJobs As Func(Of Integer) = Function()
                                                  Using lpstat As Process = Process.Start(New ProcessStartInfo("lpstat", "-W completed -o Reports") With {.RedirectStandardOutput = True, .UseShellExecute = False})
                                                      ' lpstat -W completed -o Reports lists completed
                                                      ' jobs of the Reports queue, one per line starting
                                                      ' with the queue name and a hyphen, so counting
                                                      ' those lines counts its finished jobs.
                                                      Return lpstat.StandardOutput.ReadToEnd().Split(ChrW(10)).Count(Function(line) line.StartsWith("Reports-"))
                                                  End Using
                                              End Function
        Dim jobsBefore As Integer = reportsJobs()
        Try
            Gopher.SreFileManager.ActiveFilePathName = path
            Gopher.SreFileManager.Write(path, True, True)
            Dim report As New SreReport(path, True, False)
            report.AddTestReport(path, Gopher.Test.Protocol, True)
            ' Printed on the printer named Reports rather than the default.
            report.Print(False, "Reports")
            Dim waited As Integer = 0
            ' Polls every 500 ms for up to 60 s, 120 turns, until a new file is in the folder and
            ' Reports has finished one more job.
            Do While waited < 60000 AndAlso (Not IO.Directory.Exists(folder) OrElse IO.Directory.GetFiles(folder).Length <= before OrElse reportsJobs() <= jobsBefore)
                Threading.Thread.Sleep(500)
                waited += 500
            Loop
            Assert.True(IO.Directory.GetFiles(folder).Length > before, "no printed page")
            Assert.True(reportsJobs() > jobsBefore, "not printed on the printer named")
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

    <Fact>
    Public Sub LicenseIsRefusedWithoutAFileOrWithAnotherBoard()
        Dim licenser As New LicenseManager()
        ' A fresh temp path has no file, which gives the not-found message.
        Assert.False(licenser.Read(tempFile(".license")))
        Assert.Equal("License file was not found.", licenser.StatusMessage)
        licenser.LicensedBoardId = "9.9.9.9"
        ' A board id other than the licensed one stops authentication and leaves a message.
        Assert.False(licenser.Authenticated)
        Assert.NotEqual(String.Empty, licenser.StatusMessage)
    End Sub

End Class

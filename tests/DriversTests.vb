' Runs the driver library's Manager and its input, output and chart classes against the simulated
' board, whose board count and channel signals come from the SRE_SIMULATED_BOARD variable. Each
' test sets that variable through UseBoard before opening anything, and Dispose puts back the
' value found when the test's instance was made. Tests that wait on acquisition poll with WaitFor,
' which pumps messages so handlers can run while the test thread waits.
Imports System.Threading
Imports mellarex.Drivers.OpenLayers.Easy

''' <summary>mellarex.Drivers.OpenLayers.Easy on the simulated board (setting: SRE_SIMULATED_BOARD).</summary>
<Collection("Simulated board")>
Public Class DriversTests
    Implements IDisposable

    ' The setting each test found, restored after it so later tests see one board again.
    Private ReadOnly _setting As String = Environment.GetEnvironmentVariable("SRE_SIMULATED_BOARD")

    ''' <summary>
    ''' xUnit makes a new instance for each test and disposes it afterwards, so _setting is read
    ''' before and restored after every test in this class.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        UseBoard(_setting)
    End Sub

    Private Shared Sub UseBoard(ByVal setting As String)
        Environment.SetEnvironmentVariable("SRE_SIMULATED_BOARD", setting)
    End Sub

    ''' <summary>
    ''' Polls every 10 ms for up to 10 seconds and returns False on timeout instead of throwing, so
    ''' the caller's Assert.True reports the failure.
    ''' </summary>
    Private Shared Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        Dim limit As DateTime = DateTime.Now.AddSeconds(10)
        Do Until condition()
            If DateTime.Now > limit Then Return False
            ' DoEvents pumps the Windows message queue, so handlers that depend on it can run
            ' while this thread waits.
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Return True
    End Function

    <Fact>
    Public Sub BoardDiscoveryListsTheBoardsOfTheSetting()
        UseBoard("boards=2")
        Assert.True(Manager.HardwareExists())
        ' Boards are named SimBoard with a zero-based index, one for each board the setting
        ' counts.
        Assert.Equal(New Object() {"SimBoard0", "SimBoard1"}, Manager.BoardNames().ToArray())
        Assert.Equal("SimBoard1", Manager.SelectBoard("SimBoard1"))
    End Sub

    <Fact>
    Public Sub BoardChooserReturnsTheBoardTheUserPicks()
        UseBoard("boards=2")
        ' SelectBoard with no name shows the chooser and blocks; this Windows Forms timer ticks on
        ' the dialog's message loop, finds the visible form named BoardChooser, picks the second
        ' board and clicks OK.
        Using picker As New System.Windows.Forms.Timer With {.Interval = 100}
            AddHandler picker.Tick,
                Sub()
                    For Each dialog As Form In Application.OpenForms
                        If dialog.Name = "BoardChooser" AndAlso dialog.Visible Then
                            ' Stopping first keeps a later tick from acting on the form again
                            ' while the click closes it.
                            picker.Stop()
                            CType(dialog.Controls("availableBoardsComboBox"), ComboBox).SelectedIndex = 1
                            CType(dialog.Controls("okButton"), Button).PerformClick()
                            Exit For
                        End If
                    Next
                End Sub
            picker.Start()
            Assert.Equal("SimBoard1", Manager.SelectBoard())
        End Using
    End Sub

    <Fact>
    Public Sub SelectBoardFallsBackToTheOnlyBoardOrToNone()
        UseBoard("boards=1")
        ' With a single board an unknown name falls back to that board; with no boards any name
        ' gives an empty string.
        Assert.Equal("SimBoard0", Manager.SelectBoard("NoSuchBoard"))
        UseBoard("boards=0")
        Assert.False(Manager.HardwareExists())
        Assert.Empty(Manager.BoardNames())
        Assert.Equal(String.Empty, Manager.SelectBoard("SimBoard0"))
    End Sub

    <Fact>
    Public Sub DeviceInformationIdentifiesTheBoard()
        UseBoard("boards=2")
        Assert.Equal("6.0 simulated", Manager.SoftwareVersion)
        Assert.Equal("1.0 sim", Manager.DeviceDriverVersion("SimBoard1"))
        Assert.Equal(New Long() {&H5A51, 1, &H100, 710002, 0}, Manager.DeviceHardwareInfo("SimBoard1"))
        Assert.Equal(710002L, Manager.DeviceUniqueId("SimBoard1"))
        Assert.True(Manager.IsConnected("SimBoard1"))
        Assert.Equal(New String() {"OLSIM", "Simulated DT board", "1"}, Manager.FetchBoardInfo("SimBoard1"))
    End Sub

    <Fact>
    Public Sub DriverErrorsNameTheFunctionCodeAndText()
        ' This test sets no board; handle 0 makes the driver call fail, and the message must carry
        ' the function, code and text.
        Dim ex As DataAcquisitionException = Assert.Throws(Of DataAcquisitionException)(Function() Manager.FetchDeviceName(0))
        Assert.Contains("'<olDaGetDeviceName>' which returned error code '125' saying: 'Invalid device handle", ex.Message)
    End Sub

    <Fact>
    Public Sub OpeningRejectsMissingAndUnknownBoards()
        UseBoard("boards=1")
        Using input As New AnalogInput
            ' An empty name and an unknown board fail with different exceptions, and only the
            ' driver failure carries a COMException inside.
            Assert.Throws(Of InvalidOperationException)(Function() input.Open(String.Empty))
            Dim ex As OperationOpenException = Assert.Throws(Of OperationOpenException)(Function() input.Open("SimBoard7"))
            Assert.IsType(Of Runtime.InteropServices.COMException)(ex.InnerException)
            Assert.False(input.IsOpen)
        End Using
    End Sub

    <Fact>
    Public Sub ContinuousAnalogInputGivesTheVoltagesOfTheSetting()
        UseBoard("boards=1;ch0=2.5,0,0,0;ch1=-1.25,0,0,0")
        Using input As New AnalogInput
            Assert.True(input.Open("SimBoard0"))
            input.Configure(3, 100, 0, 2, 1000, 10)
            ' With voltages requested, Voltages() holds one array per channel, and every sample
            ' must match the setting's constant for ch0 and ch1.
            input.IsRetrieveVoltages = True
            Dim buffers As Integer
            AddHandler input.BufferDone, Sub() buffers += 1
            input.Start()
            Assert.True(WaitFor(Function() buffers >= 1))
            input.Stop()
            Assert.True(input.HasNewData)
            Assert.All(input.Voltages()(0), Sub(v) Assert.Equal(2.5, v, 3))
            Assert.All(input.Voltages()(1), Sub(v) Assert.Equal(-1.25, v, 3))
            ' readings alone arrive as new data too
            input.IsRetrieveVoltages = False
            input.IsRetrieveReadings = True
            ' Reset so the wait below counts only buffers of the second run.
            buffers = 0
            input.Start()
            Assert.True(WaitFor(Function() buffers >= 1))
            input.Stop()
            Assert.True(input.HasNewData)
            input.Close()
            Assert.False(input.IsOpen)
        End Using
    End Sub

    <Fact>
    Public Sub MeanAndSigmaFollowTheSignalOverSeveralBuffers()
        UseBoard("boards=1;ch0=2,1,50,0")
        Using input As New AnalogInput
            input.Open("SimBoard0")
            input.Configure(4, 200, 0, 1, 1000, 10)
            input.IsCalculateMeanSigma = True
            Dim buffers As Integer
            AddHandler input.BufferDone, Sub() buffers += 1
            input.Start()
            ' Waiting for three buffers makes the mean and sigma span several buffers.
            Assert.True(WaitFor(Function() buffers >= 3))
            input.Stop()
            Assert.Equal(2.0, input.Mean(0), 2)
            ' 1/√2, about 0.707, is the standard deviation of a sine of amplitude 1, checked to
            ' two decimals like the mean.
            Assert.Equal(1 / Math.Sqrt(2), input.StandardDeviation(0), 2)
        End Using
    End Sub

    <Fact>
    Public Sub AcquisitionStartsAgainAfterStop()
        UseBoard("boards=1;ch0=0.5,0,0,0")
        Using input As New AnalogInput
            input.Open("SimBoard0")
            input.Configure(3, 50, 0, 1, 1000, 10)
            input.IsRetrieveVoltages = True
            Dim buffers As Integer
            AddHandler input.BufferDone, Sub() buffers += 1
            input.Start()
            ' Stopping straight after Start, with no wait, then starting again checks that the
            ' input can be restarted and still delivers data.
            input.Stop()
            input.Start()
            Assert.True(WaitFor(Function() buffers >= 1))
            input.Stop()
            Assert.Equal(0.5, input.Voltages()(0)(49), 3)
        End Using
    End Sub

    <Fact>
    Public Sub ConfigurationClampsTheClockAndFitsTheGainToTheRange()
        UseBoard("boards=1")
        Using input As New AnalogInput
            input.Open("SimBoard0")
            input.Frequency = 250000
            ' The requested 250000 is beyond what the board allows, so Frequency settles at
            ' MaxThroughput instead.
            Assert.Equal(input.MaxThroughput, input.Frequency)
            input.ApplyMaximumGain(0, 3)
            ' For a 3 V signal the gain becomes 2 and the full scale 5 V, which still covers 3 V.
            Assert.Equal(2.0, input.ChannelGain(0))
            Assert.Equal(5.0, input.MaxVoltage)
        End Using
    End Sub

    <Fact>
    Public Sub SingleValuesReadAndWriteVolts()
        UseBoard("boards=1;ch3=-4.5,0,0,0")
        Using input As New AnalogInput, output As New AnalogOutput
            Assert.True(input.Open("SimBoard0"))
            input.Configure(3, 1.0)
            ' The single reading gives back the -4.5 V that the setting gives ch3.
            Assert.Equal(-4.5, input.SingleVoltage, 3)
            Assert.True(output.Open("SimBoard0"))
            output.SingleVoltage = 2.0F
            ' LastSingleReading is the raw code written for 2.0 V, and converting it back gives
            ' 2.0 within three decimals.
            Assert.Equal(39322, output.LastSingleReading)
            Assert.Equal(2.0, output.ToVoltage(output.LastSingleReading), 3)
        End Using
    End Sub

    <Fact>
    Public Sub ConversionsSaturateAndKeepTheTopCodeInside()
        ' 7.2 V is above the 5 V top, so the 12-bit offset-binary code saturates at 4095; -9 V
        ' likewise saturates at 0.
        Assert.Equal(4095, Manager.ToReading(7.2F, Encoding.OffsetBinary, -5, 5, 12))
        Assert.Equal(0, Manager.ToReading(-9.0F, Encoding.OffsetBinary, -5, 5, 12))
        ' In 12-bit two's complement +5 V would be 2048, which does not fit, so the top code stays
        ' at 2047. Read the other way, 2048 is the bit pattern of -2048, and -2048 × 10 / 4096 =
        ' -5 V.
        Assert.Equal(2047, Manager.ToReading(5.0F, Encoding.TwoComplement, -5, 5, 12))
        Assert.Equal(-5.0, Manager.ToVoltage(2048, Encoding.TwoComplement, -5, 5, 12))
        ' As a 16-bit two's complement code, -1 is one step below zero, -20/65536 V; as offset
        ' binary its low 16 bits are 65535, and -10 + 65535 × 20/65536 = 10 - 20/65536 V.
        Assert.Equal(-20.0 / 65536, Manager.ToVoltage(-1, Encoding.TwoComplement, -10, 10, 16))
        Assert.Equal(10.0 - 20.0 / 65536, Manager.ToVoltage(-1, Encoding.OffsetBinary, -10, 10, 16))
    End Sub

    <Fact>
    Public Sub DigitalOutputIsReadBackByDigitalInput()
        UseBoard("boards=2")
        Using output As New DigitalOutput, input As New DigitalInput
            Assert.True(output.Open("SimBoard1"))
            output.Configure()
            Assert.True(input.Open("SimBoard1"))
            input.Configure()
            ' &H5A written through one board's digital output is read back through the digital
            ' input of the same board.
            output.SingleReading = &H5A
            Assert.Equal(&H5A, input.SingleReading)
        End Using
    End Sub

    <Fact>
    Public Sub StripChartChartsTheChannelsAndAveragesThem()
        UseBoard("boards=1;ch0=1.5,0,0,0;ch2=-3,0,0,0")
        Using form As New Form, chart As New StripChartAnalogInput
            form.Controls.Add(chart)
            form.Show()
            Assert.True(chart.Open("SimBoard0"))
            chart.AddChannel(0, "a")
            chart.AddChannel(2, "b")
            ' Adding channel 2 a second time adds no channel, as the count of 2 below shows.
            chart.AddChannel(2, "b")
            Dim cycles As Integer
            AddHandler chart.UpdateCycleDone, Sub() cycles += 1
            chart.UpdateCycleCount = 5
            chart.StartCharting()
            Assert.True(chart.Charting)
            Assert.True(WaitFor(Function() cycles >= 1))
            chart.StopCharting()
            Assert.Equal(2, chart.AnalogInput.ChannelCount)
            Assert.Equal(1.5, chart.Average(0, 5), 3)
            Assert.Equal(-3.0, chart.Average(1, 5), 3)
            Assert.Equal(-3.0, chart.CurrentVoltage(1), 3)
            ' The expected 2.0 is the distance of the constant -3 V from the -1.0 passed in.
            Assert.Equal(2.0, chart.StandardDeviation(1, 1, -1.0), 3)
            chart.RemoveChannel(0)
            Assert.Equal(1, chart.AnalogInput.ChannelCount)
            ' Removing channel 0 shifts the list, so index 0 now holds channel 2.
            Assert.Equal(2, chart.AnalogInput.ChannelNumber(0))
            Assert.True(chart.Close())
        End Using
    End Sub

    <Fact>
    Public Sub StripChartReportsAMissingBoardAsDisconnected()
        UseBoard("boards=1")
        Using chart As New StripChartAnalogInput
            Assert.True(chart.Open("SimBoard0"))
            chart.AddChannel(0, "a")
            Dim disconnected As Boolean
            AddHandler chart.Disconnected, Sub() disconnected = True
            ' The board vanishes from the setting after Open, so StartCharting finds it missing,
            ' raises Disconnected and leaves Charting False.
            UseBoard("boards=0")
            chart.StartCharting()
            Assert.True(disconnected)
            Assert.False(chart.Charting)
        End Using
    End Sub

    <Fact>
    Public Sub LineChartFitsItsGridToTheDisplay()
        Using chart As New LineChart
            ' 505 gives a grid spacing of 50 and a length of 200 later gives 20, so both split the
            ' length into about ten divisions.
            chart.PrepareStripChart(505)
            Assert.True(chart.Chart.StripChartMode)
            Assert.Equal(50.0F, chart.GridXSpacing)
            chart.StartChartContinuousDisplay(200, 3, Encoding.TwoComplement)
            Assert.Equal(3S, chart.Chart.NumChannels)
            ' TwoComplement encoding shows up as signed data in the plot control.
            Assert.Equal(DTPlot32Lib.enumDataType.Signed, chart.Chart.DataType)
            Assert.Equal(200.0F, chart.XLength)
            Assert.Equal(20.0F, chart.GridXSpacing)
            Assert.Equal(2.5F, chart.Chart.GridYSpacing)
        End Using
    End Sub

End Class

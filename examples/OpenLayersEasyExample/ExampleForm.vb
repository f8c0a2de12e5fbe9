''' <summary>
''' Puts the controls of Drivers.OpenLayers.Easy on one form: the board chooser, a strip chart of
''' the analog input channels named on the command line (default 0 1), a line chart of their
''' continuous acquisition, an analog output value, and a digital output read back by the digital
''' input.
''' </summary>
Public Class ExampleForm
    Inherits Form

    ''' <summary>
    ''' Must hold at least one channel, because OpenBoard reads channels(0) as the first channel of
    ''' the continuous input.
    ''' </summary>
    Private ReadOnly channels() As Integer
    Private ReadOnly stripChart As New StripChartAnalogInput With {.Dock = DockStyle.Fill}
    Private ReadOnly lineChart As New LineChart With {.Dock = DockStyle.Bottom, .Height = 230}
    Private ReadOnly continuousInput As New AnalogInput
    Private ReadOnly analogOutput As New AnalogOutput
    Private ReadOnly digitalInput As New DigitalInput
    Private ReadOnly digitalOutput As New DigitalOutput
    Private ReadOnly boardButton As New Button With {.Text = "&Board...", .Width = 80}
    Private ReadOnly analogOutputVolts As New NumericUpDown With {.Minimum = -10, .Maximum = 10, .DecimalPlaces = 2, .Increment = 0.5D, .Width = 70}
    Private ReadOnly digitalOutputValue As New NumericUpDown With {.Maximum = 255, .Width = 60}
    Private ReadOnly digitalInputLabel As New Label With {.AutoSize = True}
    ''' <summary>
    ''' Polls the digital input every 250 ms; OpenBoard starts it only after the input is
    ''' configured, and CloseBoard stops it first.
    ''' </summary>
    Private ReadOnly digitalTimer As New Timer With {.Interval = 250}

    Public Sub New(ByVal channels() As Integer)
        Me.channels = channels
        Me.Text = "Open Layers Easy example"
        Me.ClientSize = New Size(900, 720)
        Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 32}
        bar.Controls.AddRange(New Control() {Me.boardButton, New Label With {.Text = "Analog output (V):", .AutoSize = True, .Padding = New Padding(0, 6, 0, 0)}, Me.analogOutputVolts,
            New Label With {.Text = "Digital output:", .AutoSize = True, .Padding = New Padding(0, 6, 0, 0)}, Me.digitalOutputValue, Me.digitalInputLabel})
        ' The fill control is added first and the bar last, because docking lays out the
        ' last-added controls first: the bar takes the top, the line chart the bottom, and the
        ' strip chart fills the rest.
        Me.Controls.Add(Me.stripChart)
        Me.Controls.Add(Me.lineChart)
        Me.Controls.Add(bar)
        Me.lineChart.TitleLabel.Text = "Continuous analog input"
        Me.lineChart.XAxisLabel.Text = "Sample"
        Me.lineChart.YAxisLabel.Text = "V"
        AddHandler Me.boardButton.Click, Sub() Me.OpenBoard(Manager.SelectBoard())
        AddHandler Me.analogOutputVolts.ValueChanged, Sub() Me.analogOutput.SingleVoltage = Convert.ToSingle(Me.analogOutputVolts.Value)
        AddHandler Me.digitalOutputValue.ValueChanged, Sub() Me.digitalOutput.SingleReading = Convert.ToInt32(Me.digitalOutputValue.Value)
        AddHandler Me.digitalTimer.Tick, Sub() Me.digitalInputLabel.Text = "Digital input: " & Me.digitalInput.SingleReading.ToString()
        AddHandler Me.continuousInput.BufferDone, AddressOf Me.ContinuousInputBufferDone
    End Sub

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        ' With several boards Manager.SelectBoard shows the board chooser.
        Me.OpenBoard(Manager.SelectBoard())
    End Sub

    Private Sub OpenBoard(ByVal board As String)
        ' An empty board name returns before CloseBoard, so the board already open stays in use.
        If board.Length = 0 Then Return
        ' Everything is closed before reopening, so switching boards never opens a subsystem
        ' twice.
        Me.CloseBoard()
        Me.Text = "Open Layers Easy example - " & board

        Me.stripChart.Open(board)
        For Each channel As Integer In Me.channels
            Me.stripChart.AddChannel(channel, "Ch. " & channel)
        Next
        Me.stripChart.StartCharting()

        Me.continuousInput.Open(board)
        Me.continuousInput.Configure(4, 200, Convert.ToInt16(Me.channels(0)), Convert.ToInt16(Me.channels.Length), 200, 10)
        ' Each entry of the channel list is set before Config, which applies the whole
        ' configuration at once.
        For i As Integer = 0 To Me.channels.Length - 1
            Me.continuousInput.ChannelNumber(i) = Convert.ToInt16(Me.channels(i))
        Next
        Me.continuousInput.Config()
        ' Set before Start so every completed buffer holds volts for the line chart.
        Me.continuousInput.IsRetrieveVoltages = True
        ' The chart is prepared before acquisition starts, so the first BufferDone finds it ready,
        ' with one trace per channel.
        Me.lineChart.PrepareContinuousDisplay()
        Me.lineChart.StartChartContinuousDisplay(200, Me.channels.Length, Encoding.None)
        Me.continuousInput.Start()

        Me.analogOutput.Open(board)
        ' ValueChanged fires only on a change, so the current control values are written once here
        ' on opening.
        Me.analogOutput.SingleVoltage = Convert.ToSingle(Me.analogOutputVolts.Value)
        Me.digitalOutput.Open(board)
        Me.digitalOutput.Configure()
        Me.digitalOutput.SingleReading = Convert.ToInt32(Me.digitalOutputValue.Value)
        Me.digitalInput.Open(board)
        Me.digitalInput.Configure()
        Me.digitalTimer.Start()
    End Sub

    Private Sub CloseBoard()
        Me.digitalTimer.Stop()
        If Me.stripChart.IsOpen Then Me.stripChart.Close()
        ' Acquisition is stopped before the subsystem is closed.
        If Me.continuousInput.IsOpen Then Me.continuousInput.Stop() : Me.continuousInput.Close()
        ' The three remaining subsystems share the Subsystem base, so one IsOpen check and Close
        ' covers each.
        For Each subsystem As Subsystem In New Subsystem() {Me.analogOutput, Me.digitalOutput, Me.digitalInput}
            If subsystem.IsOpen Then subsystem.Close()
        Next
    End Sub

    ''' <summary>Plots the buffer's volts; the board raises the event on its own thread.</summary>
    Private Sub ContinuousInputBufferDone(ByVal sender As Object, ByVal e As EventArgs)
        ' BeginInvoke needs a window handle, so buffers that finish before the handle exists or
        ' after it is gone are not plotted.
        If Me.IsHandleCreated Then Me.BeginInvoke(New MethodInvoker(Sub() Me.lineChart.Buffer = Me.continuousInput.DataBufferHandle))
    End Sub

    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        ' Closing the board first stops the timer and acquisition while the form and its charts
        ' still exist.
        Me.CloseBoard()
        MyBase.OnFormClosing(e)
    End Sub

End Class

Imports System.Runtime.InteropServices
Imports DTAcq32Lib

''' <summary>
''' <para>
''' User control for plotting an anaolg input on a Data Translation strip chart.
''' </para><para>
''' This class is designed to connect and plot analog input data from one
''' data acquisition board.</para><para>
''' Strip charting involves taking a certain number of samples,
''' plotting them on a canvas, and then scrolling the canvas by one data point,
''' deleting the left-most data point and adding the right-most data point.</para>
''' </summary>
<System.ComponentModel.DescriptionAttribute("Open Layers Easy Strip Chart Analog Input - Windows Forms Custom Control")> Public Class StripChartAnalogInput
    Inherits System.Windows.Forms.UserControl

#Region " WINDOWS EVENTS "

    ''' <summary>
    ''' Occurs when the boards are located.
    ''' </summary>
    Public Event BoardsLocated(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Occurs when the update cycle is done -- the analog input is configured and data is obtained.  
    ''' The class can be inhibited using the StopCharting method.
    ''' </summary>
    Public Event UpdateCycleDone(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Occurs when hardware is disconnected from the system.
    ''' </summary>
    Public Event Disconnected(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

#Region " FIELD DEFINITIONS AND DECLARATIONS "

    ''' <summary>
    ''' Chart status
    ''' </summary>
    Private _charting As Boolean

    ''' <summary>
    ''' This class encapsulates access to the Analog Input Device.
    ''' </summary>
    Private _analogInput As AnalogInput


    ''' <summary>
    ''' Holds the polarity of the chart.
    ''' </summary>
    ''' <remarks>
    ''' Bipolar = True and Unipolar = False
    ''' </remarks>
    Private _bipolarChart As Boolean = True

    ''' <summary>
    ''' Holds the number of points to use when calculating the moving average.
    ''' </summary>
    Private _movingAverageLength As Integer = 10

    ''' <summary>
    ''' Caries the total number of samples.
    ''' </summary>
    Private _sampleCount As Integer

    ''' <summary>
    ''' Holds the strip chart length.
    ''' </summary>
    Private _stripChartLength As Integer = 100


    ''' <summary>
    ''' Holds the voltage status display visibility flag.
    ''' </summary>
    Private _displayVoltage As Boolean = True

    ''' <summary>
    ''' Holds the average voltage status display visibility flag.
    ''' </summary>
    Private _displayAverage As Boolean = True

    ''' <summary>
    ''' Holds the strip chart buffer size.
    ''' </summary>
    Private _stripChartSize As Integer = 10000

    ''' <summary>
    ''' Buffers the voltages.
    ''' </summary>
    Private _voltages As Double()()

    ''' <summary>
    ''' Holds a status message.
    ''' </summary>
    Private _statusMessage As String = String.Empty

    ''' <summary>
    ''' Holds the update cycle count.  Every time the cycle is reached the UpdateCycleDone event is fired.
    ''' </summary>
    Private _updateCycleCount As Integer = 10

    ''' <summary>
    ''' Holds the list of allowed seconds per division.
    ''' </summary>
    Private _secondsPerDivision() As Single = New Single() {0.1F, 0.2F, 0.5F, 1, 2, 5}

    ''' <summary>
    ''' Holds the list of allowed volts per division.
    ''' </summary>
    Private _voltagesPerDivision() As Single = New Single() {0.1F, 0.2F, 0.5F, 1, 2}

    ''' <summary>
    ''' Holds the list of colors to used when plotting the channels.
    ''' </summary>
    Private colorList() As System.Drawing.Color = {Drawing.Color.Red, Drawing.Color.Blue, Drawing.Color.Magenta, Drawing.Color.Lime, Drawing.Color.Green, Drawing.Color.Orange}

    ''' <summary>
    ''' Holds the chart timer.
    ''' </summary>
    Private chartTimer As System.Windows.Forms.Timer

    ''' <summary>
    ''' Holds the number of horizontal divisions.
    ''' </summary>
    Private _horizontalDivisions As Integer = 10

    ''' <summary>
    ''' Holds the number of vertical divisions.
    ''' </summary>
    Private _verticalDivisions As Integer = 10

    ''' <summary>
    ''' Holds the strip chart voltages loop pointer.
    ''' </summary>
    Private _loopPointer As Integer

#End Region

#Region " CONSTRUCTION AND CLEAN-UP "

    ''' <summary>
    ''' Default constructor
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call
        onInstantiate()

    End Sub

#End Region

#Region " PUBLIC METHODS "

    ''' <summary>Adds a channel to the channel list.</summary> 
    ''' <param name="channelNumber">Specifies the channel number to add.</param> 
    ''' <param name="channelName">Specifies the channel name.</param> 
    Public Sub AddChannel(ByVal channelNumber As Integer, ByVal channelName As String)

        ' Channel edits are refused while the timer is plotting, because the tick handler walks
        ' ChannelCount entries of the per-channel voltage buffers that were sized when charting
        ' started.
        If _charting Then Return

        ' The item's text is the channel number, followed by the given name and the range caption
        ' for the current polarity. The caption is fixed when the item is created and is not
        ' refreshed when the polarity changes later.
        Dim listItem As ListViewItem = createChannelListViewItem(channelNumber, channelName)

        Dim itemColor As Color = Drawing.Color.Black
        ' With the six-entry color list this test passes for counts 0 through 4, so the first five
        ' list items get Red, Blue, Magenta, Lime and Green and later items stay black.
        If channelListView.Items.Count < (colorList.Length - 1) Then
            itemColor = ListViewColor(channelListView.Items.Count)
        End If
        listItem.ForeColor = itemColor

        If channelListView.Items.Count > 0 Then
            If channelListView.Items.ContainsKey(listItem.Name) Then Return
            channelListView.Items.Add(listItem)
        Else
            channelListView.Items.Add(listItem)
        End If
        channelListView.Invalidate()

        ' The analog input's channel count follows the list length, and the new channel number is
        ' written into the last slot, so slot order matches list order. For example, adding
        ' channel 3 as the second item sets ChannelCount to 2 and slot 1 to 3.
        _analogInput.ChannelCount = channelListView.Items.Count
        _analogInput.ChannelNumber(_analogInput.ChannelCount - 1) = Convert.ToInt16(channelNumber)

        ' allow buttons to update
        Me.removeButtonEnabled = True
        ' The enabling properties apply their own conditions. Add stays enabled only while fewer
        ' channels are set than the board offers, and start/stop needs an open board with at least
        ' one channel.
        Me.addButtonEnabled = True
        Me.startStopCheckBoxEnabled = True

    End Sub

    ''' <summary>Clears the channel list.</summary> 
    Public Sub ClearChannelList()

        ' Same charting guard as AddChannel, so the list and the buffers it sizes stay in step
        ' during a run.
        If _charting Then Return

        ' With a board open, the channel count is reset to one rather than zero, so after clearing
        ' the device still holds one channel slot while the list is empty.
        If _analogInput IsNot Nothing AndAlso _analogInput.IsOpen Then
            _analogInput.ChannelCount = 1
        End If
        channelListView.Items.Clear()
        channelListView.Invalidate()

        ' allow buttons to update
        Me.startStopCheckBoxEnabled = False
        Me.removeButtonEnabled = False
        ' Add is still subject to the board checks inside addButtonEnabled, so it stays off when
        ' no hardware is present.
        Me.addButtonEnabled = True

    End Sub

    ''' <summary>Opens a new acquisition board.</summary> 
    ''' <param name="boardName">Specifies the board handle name.</param> 
    Public Function Open(ByVal boardName As String) As Boolean

        Try

            ' While charting, Open keeps the current device and only reports whether it is open,
            ' because the running timer reads _analogInput on every tick.
            If _charting Then Return IsOpen

            _statusMessage = "Opening..."
            Me.chartStatusStatusBarPanel.Text = _statusMessage

            ' instantiate the new device
            _analogInput = New AnalogInput

            ' The Disconnected handler is attached only after a successful open, and Close
            ' detaches it again after closing the device.
            If _analogInput.Open(boardName) Then

                AddHandler _analogInput.Disconnected, AddressOf analogInput_Disconnected

                ' The subsystem setup configures the device and binds the scale lists. It runs
                ' after the handler is attached and before the "Opened" status is shown.
                initializeAnalogInputSubsystem()

                _statusMessage = "Opened board " & boardName
                Me.chartStatusStatusBarPanel.Text = _statusMessage

                Return True

            Else

                _statusMessage = "Failed opening board " & boardName
                Me.chartStatusStatusBarPanel.Text = _statusMessage

                Return False

            End If

        Catch

            ' The half-opened board is closed first, and the bare Throw then rethrows the
            ' exception caught from the opening steps.
            Try

                Me.Close()

            Finally

            End Try

            ' rethrow the exception 
            Throw

        Finally

            ' Update user interface.
            Me.openCloseCheckBox.Enabled = False
            ' The checkbox is disabled before Checked is set, so its CheckedChanged handler skips
            ' Open and Close and only relabels the box. This keeps the write from re-entering
            ' Open.
            Me.openCloseCheckBox.Checked = Me.IsOpen
            ' With no device or no hardware, the board list is unbound so no stale name can be
            ' opened; otherwise the open/close button is re-enabled.
            If _analogInput Is Nothing OrElse Not _analogInput.HardwareExists Then
                Me.boardsComboBox.DataSource = Nothing
            Else
                Me.openCloseCheckBox.Enabled = True
            End If
            Me.openCloseCheckBox.Invalidate()

        End Try

    End Function

    ''' <summary>Closes the analog input.</summary> 
    Public Function Close() As Boolean

        Try

            _statusMessage = "Closing..."
            Me.chartStatusStatusBarPanel.Text = _statusMessage

            ' The timer is stopped first because StopChartTimer clears _charting. ClearChannelList
            ' returns early while _charting is true, so reversing these two calls would leave the
            ' list populated.
            Me.StopChartTimer()
            Me.ClearChannelList()

            ' Only an open device whose hardware is still present is closed. After a disconnect,
            ' the device object is left as is and only the user interface is reset below.
            If _analogInput IsNot Nothing Then
                If _analogInput.IsOpen Then
                    If _analogInput.HardwareExists Then
                        ' removing handlers allows the subsystem object to close
                        ' w/o this, the subsystem held hand and left a used counter.

                        _analogInput.Close()

                        RemoveHandler _analogInput.Disconnected, AddressOf analogInput_Disconnected

                    End If

                End If
            End If

            ' Success is judged from IsOpen after the close attempt, so closing a control that is
            ' already closed, or was never opened, also returns True.
            Return Not Me.IsOpen

        Catch

            ' rethrow the exception after updating the user interface
            Throw

        Finally

            ' This Finally block runs even when closing throws, so the UI always returns to the
            ' closed state. The board buttons are re-evaluated, the channel and scale groups are
            ' disabled, start/stop is unchecked and the status reads "Closed".
            Me.openCloseCheckBox.Enabled = False
            Me.openCloseCheckBox.Checked = False
            If _analogInput Is Nothing OrElse Not _analogInput.HardwareExists Then
                Me.boardsComboBox.DataSource = Nothing
            Else
                Me.openCloseCheckBox.Enabled = True
            End If
            Me.openCloseCheckBox.Invalidate()
            Me.channelListGroupBox.Enabled = False
            Me.scaleGroupBox.Enabled = False
            Me.startStopCheckBoxEnabled = False
            ' startStopCheckBoxEnabled was set false just above, so unchecking here fires
            ' CheckedChanged while the box is disabled. StopCharting is therefore not called
            ' again; only the caption switches back to Start.
            Me.startStopCheckBox.Checked = False

            _statusMessage = "Closed"
            Me.chartStatusStatusBarPanel.Text = _statusMessage

        End Try

    End Function

    ''' <summary>Returns true if charting.</summary> 
    <System.ComponentModel.BrowsableAttribute(False)> Public ReadOnly Property Charting() As Boolean
        Get
            Return _charting
        End Get
    End Property

    ''' <summary>Removes a channel from the channel list.</summary> 
    ''' <param name="channelNumber">Specifies the channel number to remove.</param> 
    Public Sub RemoveChannel(ByVal channelNumber As Integer)

        ' Same charting guard as AddChannel and ClearChannelList.
        If _charting Then Return

        'make a list view item
        Dim lvItem As ListViewItem = createChannelListViewItem(channelNumber)
        ' Items are found by their key, the channel number; the analog input's channel slots then
        ' follow the list, as after the Remove button.
        If channelListView.Items.Count > 0 Then
            If channelListView.Items.ContainsKey(lvItem.Name) Then
                channelListView.Items.RemoveByKey(lvItem.Name)
                Me.RebuildChannelList()
            End If
        End If

    End Sub

    ''' <summary>Rebuilds the analog input's channel slots from the channel list.</summary>
    ''' <remarks>Slot order follows list order as in AddChannel; an emptied list keeps one slot,
    ''' as ClearChannelList does.</remarks>
    Private Sub RebuildChannelList()
        _analogInput.ChannelCount = Math.Max(1, channelListView.Items.Count)
        For i As Integer = 0 To channelListView.Items.Count - 1
            _analogInput.ChannelNumber(i) = Convert.ToInt16(channelListView.Items(i).Text, Gopher.CultureInfo)
        Next
        Me.removeButtonEnabled = True
        Me.startStopCheckBoxEnabled = channelListView.Items.Count > 0
    End Sub

    ''' <summary>
    ''' Starts charting.
    ''' </summary>
    ''' <remarks>
    ''' Allocates resources for charting and connects to the analog input device.
    ''' </remarks>
    Public Sub StartCharting()

        ' Repeated starts are ignored, so the timer and buffers are never allocated twice.
        If Charting Then
            Return
        End If

        ' A missing board is handled like a disconnect: the control closes itself, raises
        ' Disconnected and charts nothing.
        If Not _analogInput.HardwareExists Then
            ' handle disconnection event
            onHardwareDisconnected(New System.EventArgs)
            Return
        End If

        ' initialize the easy chart
        easyChart.xStart = 0
        ' xLength is the visible window in points and StripChartSize is the total number of points
        ' the chart keeps. With the defaults of 100 and 10000, the window shows 100 samples and up
        ' to 10000 are kept for scrolling back.
        easyChart.xLength = _stripChartLength
        easyChart.DataType = DTPlot32Lib.enumDataType.Float9
        easyChart.NumChannels = Convert.ToInt16(_analogInput.ChannelCount)
        easyChart.StripChartSize = _stripChartSize
        easyChart.StripChartMode = True

        ' THIS SETTINGS FIX THE ISSUE WITH PLOTTING IN BOTH STRIP AND OSCILLATING MODE
        ' SINGLE POINT STARTS FROM THE ZERO AND RESETS TO ZERO.  SEVERAL SINGLE POINT
        ' CALLS CREATE CONTINEOUS TRACE. OTHERWISE, THE XSTART MAKES ONE CONTINUOUS TRACE
        ' AND CLIPS THE OSCILLATING PLOT.
        easyChart.GridXStart = 10
        ' With the default xLength of 100, a grid spacing of 10 points draws ten vertical
        ' divisions, which matches _horizontalDivisions as used by SamplingPeriod.
        easyChart.GridXSpacing = 10

        easyChart.ForceRepaint = False

        ' clear the sample counter
        _sampleCount = 0

        ' clear the loop pointer
        _loopPointer = -1

        ' disable scaling
        scaleGroupBox.Enabled = False

        ' enable changing channels during charting
        channelListGroupBox.Enabled = True
        ' The group stays enabled so the channel combo box can still choose which channel feeds
        ' the voltage and average panels. The inner panel holding Add, Remove and the list is
        ' locked.
        channelListPanel.Enabled = False

        ' disable boards
        boardGroupBox.Enabled = False

        ' enable starting and stopping
        startStopCheckBoxEnabled = True

        ' disable the time frame scroll bar
        timeFrameScrollBar.Enabled = False

        ' config the analog input
        _analogInput.Config()

        ' redim the voltage buffers.
        ReDim _voltages(_analogInput.ChannelCount - 1)
        ' Each channel gets a ring buffer of StripChartLength voltages indexed by _loopPointer.
        ' The buffers are recreated on every start, so values from the previous run are discarded.
        Dim channelNumber As Integer
        For channelNumber = 0 To _analogInput.ChannelCount - 1
            ReDim _voltages(channelNumber)(_stripChartLength - 1)
        Next

        Me.averageStatusBarPanel.Text = String.Empty
        Me.voltageStatusBarPanel.Text = String.Empty

        'Set up timer.
        chartTimer = New System.Windows.Forms.Timer
        AddHandler chartTimer.Tick, AddressOf onTimerEvent
        ' The interval is the sampling period in milliseconds. At 0.5 s per division, 10 divisions
        ' over 100 points give 0.05 s per sample, so the interval is 50 ms.
        chartTimer.Interval = Convert.ToInt32(Me.SamplingPeriod * 1000)
        chartTimer.Enabled = True

        ' set charting mode.
        _charting = True

        ' update start/stop if needed
        If Not Me.startStopCheckBox.Checked Then
            ' Disabling the box while it is checked makes its CheckedChanged handler only relabel
            ' it to Stop instead of calling StartCharting again. This path runs when charting is
            ' started from code rather than from the button.
            Me.startStopCheckBox.Enabled = False
            Me.startStopCheckBox.Checked = True
            Me.startStopCheckBox.Enabled = True
        End If

        ' Give the user the thumbs up...
        _statusMessage = "Charting..."
        Me.chartStatusStatusBarPanel.Text = _statusMessage

    End Sub

    ''' <summary>
    ''' Stops charting.
    ''' </summary>
    ''' <remarks>
    ''' Releases resources associated to charting.
    ''' </remarks>
    Public Sub StopCharting()

        ' StopChartTimer also clears _charting, which unlocks the channel and board methods
        ' guarded by it.
        StopChartTimer()

        ' re-enable scaling
        scaleGroupBox.Enabled = _analogInput.IsOpen

        ' enable changing channels if open.
        channelListGroupBox.Enabled = _analogInput.IsOpen
        ' The channel controls are enabled only if the board is still open; if it was closed in
        ' the meantime, they stay disabled.
        channelListPanel.Enabled = _analogInput.IsOpen

        ' re-enable boards
        boardGroupBox.Enabled = True

        addButtonEnabled = True
        removeButtonEnabled = True

        ' enable the time frame scroll bar
        timeFrameScrollBar.Minimum = 0
        ' Value is zeroed before Maximum changes so it always lies inside the new range. The bar
        ' is still disabled from StartCharting, so these writes do not move the chart.
        timeFrameScrollBar.Value = 0
        ' Maximum is the chart's final xStart, and at least 1. For example, after 150 samples with
        ' a 100-point window xStart is 50, so the bar spans 0 to 50 and starts at its right end,
        ' which is the latest window.
        timeFrameScrollBar.Maximum = Convert.ToInt32(Math.Max(1, Me.easyChart.xStart))
        timeFrameScrollBar.Value = timeFrameScrollBar.Maximum
        ' Scrolling is offered only when the chart actually scrolled, that is, when more samples
        ' were taken than the window holds.
        timeFrameScrollBar.Enabled = (easyChart.xStart > 0)

        ' erase the voltage display
        Me.voltageStatusBarPanel.Text = String.Empty
        Me.averageStatusBarPanel.Text = String.Empty

        ' set start stop in the stop state.
        If Me.startStopCheckBox.Checked Then
            ' As in StartCharting, the box is disabled before it is unchecked, so its handler does
            ' not call StopCharting a second time.
            Me.startStopCheckBox.Enabled = False
            Me.startStopCheckBox.Checked = False
        End If
        ' The button is re-enabled through the property, so it stays disabled if the board is
        ' closed or has no channels.
        Me.startStopCheckBoxEnabled = True

        _statusMessage = "Stopped."
        Me.chartStatusStatusBarPanel.Text = _statusMessage

    End Sub

#End Region

#Region " PUBLIC PROPERTIES "

    ''' <summary>
    ''' Returns the reference to the Analog Input object.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(False)> Public ReadOnly Property AnalogInput() As AnalogInput
        Get
            Return _analogInput
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the bipolar plotting mode.
    ''' </summary>
    ''' <remarks>
    ''' Use this property to set real time how the signal is plotted.
    ''' </remarks>
    ''' <value>
    ''' <c>True</c> to plot signal in the bipolar mode; <c>False</c> otherwise.
    ''' </value>
    <System.ComponentModel.BrowsableAttribute(False)> Public Property IsBipolarChart() As Boolean
        Get
            Return _bipolarChart
        End Get
        Set(ByVal value As Boolean)
            _bipolarChart = value
            ' configure runs before the radio button is synchronized. It returns early unless both
            ' scale combo boxes are enabled and hold text, so setting this before a board is open
            ' only stores the flag.
            Me.configure()
            ' set 
            If Me.bipolarRadioButton.Checked Xor value Then
                ' Xor is true only when the button and the new value disagree. Disabling the
                ' button around the change makes bipolarRadioButton_CheckedChanged ignore it,
                ' which prevents a second trip through this setter.
                Me.bipolarRadioButton.Enabled = False
                Me.bipolarRadioButton.Checked = value
                Me.bipolarRadioButton.Enabled = True
            End If
        End Set
    End Property


    ''' <summary>
    ''' Returns true if the analog input signal is open.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(False)> Public ReadOnly Property IsOpen() As Boolean
        Get
            ' This is False until Open has created a device, because _analogInput stays Nothing
            ' before then.
            Return _analogInput IsNot Nothing AndAlso _analogInput.IsOpen
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the number of points to use in the moving average.
    ''' </summary>
    ''' <remarks>
    ''' Use this property to set the number of points to average.
    ''' </remarks>
    <System.ComponentModel.CategoryAttribute("Appearance"), _
    System.ComponentModel.DescriptionAttribute("The number of point to use when calculating the moving average for the status bar."), _
    System.ComponentModel.DefaultValueAttribute(10)> Public Property MovingAverageLength() As Integer
        Get
            Return _movingAverageLength
        End Get
        Set(ByVal value As Integer)
            ' No range check is applied here; Average limits the count to the number of samples
            ' taken so far.
            _movingAverageLength = value
        End Set
    End Property

    ''' <summary>
    ''' Gets the sample counter.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(False)> Public ReadOnly Property SampleCount() As Integer
        Get
            Return _sampleCount
        End Get
    End Property

    ''' <summary>
    ''' Gets the number of samples in the display.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("Appearance"), _
    System.ComponentModel.DescriptionAttribute("The display length fo the strip chart."), _
    System.ComponentModel.DefaultValueAttribute(100)> Public Property StripChartLength() As Integer
        Get
            Return _stripChartLength
        End Get
        Set(ByVal Value As Integer)
            ' The new length is used by SamplingPeriod and the time frame display right away. The
            ' buffers, chart window and timer interval pick it up at the next StartCharting.
            _stripChartLength = Value
        End Set
    End Property

    ''' <summary>
    ''' Toggles the display of the voltage.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("Appearance"), _
    System.ComponentModel.DefaultValueAttribute(False), _
    System.ComponentModel.DescriptionAttribute("Toggles the voltage status display.")> Public Property DisplayVoltage() As Boolean
        Get
            Return _displayVoltage
        End Get
        Set(ByVal Value As Boolean)
            _displayVoltage = Value
        End Set
    End Property

    ''' <summary>
    ''' Toggles the display of the average voltage.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("Appearance"), _
    System.ComponentModel.DescriptionAttribute("Toggles the average voltage status display."), _
    System.ComponentModel.DefaultValueAttribute(False)> Public Property DisplayAverage() As Boolean
        Get
            Return _displayAverage
        End Get
        Set(ByVal Value As Boolean)
            _displayAverage = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets the number of samples in the buffered display.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("Appearance"), _
    System.ComponentModel.DescriptionAttribute("The buffered length fo the strip chart."), _
    System.ComponentModel.DefaultValueAttribute(10000)> Public Property StripChartSize() As Integer
        Get
            Return _stripChartSize
        End Get
        Set(ByVal Value As Integer)
            ' The value is copied into the chart at StartCharting, and the tick handler stops
            ' advancing xStart once the sample count reaches the chart's copy.
            _stripChartSize = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the current voltage.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(False)> Public Function CurrentVoltage(ByVal channelIndex As Integer) As Double
        ' Before the first tick of a run, _loopPointer is -1, so zero is returned instead of
        ' reading the buffer.
        If _loopPointer >= 0 Then
            Return _voltages(channelIndex)(_loopPointer)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns the average value of the last samples.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(False)> Public Function Average(ByVal channelIndex As Integer, ByVal pointCount As Integer) As Double
        If _loopPointer < 0 Then Return 0
        Dim voltagePointer As Integer = _loopPointer
        ' Only samples actually taken are averaged; for example, after 3 samples a request for 10
        ' points averages 3.
        Dim dataCount As Integer = Convert.ToInt32(Math.Min(pointCount, _sampleCount))
        Average = _voltages(channelIndex)(voltagePointer)
        Dim I As Integer
        For I = 1 To dataCount - 1
            voltagePointer -= 1
            ' The walk goes backward from the newest sample and wraps at the buffer start. With
            ' _loopPointer at 1 and 4 points in a 100-point buffer, indexes 1, 0, 99 and 98 are
            ' summed.
            If voltagePointer < 0 Then voltagePointer = _stripChartLength - 1
            Average += _voltages(channelIndex)(voltagePointer)
        Next I
        Average /= dataCount
    End Function

    ''' <summary>
    ''' Returns the standard deviation the last samples.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(False)> Public Function StandardDeviation(ByVal channelIndex As Integer, ByVal pointCount As Integer, ByVal mean As Double) As Double
        If _loopPointer < 0 Then Return 0
        Dim voltagePointer As Integer = _loopPointer
        ' This uses the same capped count and backward walk as Average, with the mean supplied by
        ' the caller.
        Dim dataCount As Integer = Convert.ToInt32(Math.Min(pointCount, _sampleCount))
        Dim relative As Double = _voltages(channelIndex)(voltagePointer) - mean
        StandardDeviation = relative * relative
        Dim I As Integer
        For I = 1 To dataCount - 1
            voltagePointer -= 1
            If voltagePointer < 0 Then voltagePointer = _stripChartLength - 1
            relative = _voltages(channelIndex)(voltagePointer) - mean
            StandardDeviation += relative * relative
        Next I
        ' The sum of squared deviations is divided by dataCount minus one, or taken undivided for
        ' a single point, and its square root gives the deviation in volts.
        If dataCount = 1 Then
            Return Math.Sqrt(StandardDeviation)
        Else
            Return Math.Sqrt(StandardDeviation / (dataCount - 1))
        End If
    End Function

    ''' <summary>
    ''' Returns the status message.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(False)> Public ReadOnly Property StatusMessage() As String
        Get
            Return _statusMessage
        End Get
    End Property


    ''' <summary>
    ''' Gets or sets the seconds per division.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(False)> Public Property SecondsPerDivision() As Single
        Get
            ' The getter parses the combo box text, so it reflects what the box shows. Both scale
            ' combos are bound to _secondsPerDivision and _voltagesPerDivision when a board opens.
            Return Single.Parse(Me.secondsPerDivisionComboBox.Text, Gopher.CultureInfo)
        End Get
        Set(ByVal Value As Single)
            ' The combo text is written and the chart reconfigured only when the new value differs
            ' from the current one. The value need not be one of the list entries, because this
            ' combo accepts typed text.
            If Math.Abs(Value - Me.SecondsPerDivision) > 1.4E-44F Then
                Me.secondsPerDivisionComboBox.Text = Value.ToString(Gopher.CultureInfo)
                Me.configure()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the sampling period.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(False)> Public Property SamplingPeriod() As Single
        Get
            ' The sampling period is the visible time span divided by the window points: 0.5 s per
            ' division × 10 divisions ÷ 100 points = 0.05 s per sample.
            Return Me.SecondsPerDivision * Me._horizontalDivisions / _stripChartLength
        End Get
        Set(ByVal Value As Single)
            If Math.Abs(Value - Me.SamplingPeriod) > 1.4E-44F Then
                ' This is the inverse conversion: 0.05 s × 100 ÷ 10 = 0.5 s per division. It is
                ' written through SecondsPerDivision so the chart is reconfigured.
                Me.SecondsPerDivision = Value * _stripChartLength / _horizontalDivisions
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the update cycle count.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(False)> Public Property UpdateCycleCount() As Integer
        Get
            Return _updateCycleCount
        End Get
        Set(ByVal Value As Integer)
            ' The tick handler tests the sample count against this value with Mod, so
            ' UpdateCycleDone fires on every multiple of it.
            _updateCycleCount = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the volts per division.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(False)> Public Property VoltsPerDivision() As Single
        Get
            Return Single.Parse(Me.voltDivisionComboBox.Text, Gopher.CultureInfo)
        End Get
        Set(ByVal Value As Single)
            ' Same rule as SecondsPerDivision: only a changed value rewrites the combo text and
            ' reruns configure, which rescales the y axis.
            If Math.Abs(Value - Me.VoltsPerDivision) > 1.4E-44F Then
                Me.voltDivisionComboBox.Text = Value.ToString(Gopher.CultureInfo)
                Me.configure()
            End If
        End Set
    End Property

#End Region

#Region " PRIVATE METHODS "

    ''' <summary>
    ''' Scrolls the chart to the time frame and updates the time frame display.
    ''' </summary>
    Private Sub scrollTimeFrame(ByVal newScrollValue As Integer)

        ' first lets set the component scroll value:
        easyChart.xStart = newScrollValue

        ' now create the time frame from and two
        ' this depends on the current number of samples
        ' taken on the strip chart:
        Dim startTime As Single = newScrollValue * Me.SamplingPeriod
        ' For example, a scroll value of 50 at 0.05 s per sample gives a frame from 2.50 s to 7.50
        ' s for a 100-point window.
        Dim endTime As Single = startTime + Me.SamplingPeriod * _stripChartLength

        ' set the label:
        Dim timeFrameMessage As String = "{0:0.00} s"
        timeFrameFromStatusBarPanel.Text = String.Format(Gopher.CultureInfo, timeFrameMessage, startTime)
        timeFrameToStatusBarPanel.Text = String.Format(Gopher.CultureInfo, timeFrameMessage, endTime)

        ' request a repaint of the label    
        Me.Invalidate()

    End Sub

    ''' <summary>
    ''' Handles configuration
    ''' </summary>
    ''' <remarks>Creates a procedure that can be called any time 
    ''' an analog I/O property changes state.</remarks>
    Private Sub configure()

        'see if the scales are available
        If Not (Me.secondsPerDivisionComboBox.Enabled AndAlso Me.voltDivisionComboBox.Enabled) Then
            ' The guard also covers the time before a board is opened. The combos sit inside
            ' scaleGroupBox, which is disabled then, so selection events fired by binding the
            ' lists exit here instead of touching _analogInput before it exists.
            Exit Sub
        ElseIf Me.voltDivisionComboBox.Text.Length <= 0 Then
            Exit Sub
        ElseIf Me.secondsPerDivisionComboBox.Text.Length <= 0 Then
            Exit Sub
        End If

        ' first set the single-ended or differential input type:
        If _analogInput.ChannelType = ChannelType.SingleEnded Then

            ' The current input type is kept when the board reports the capability; otherwise the
            ' other type is used. A capability value of zero is treated as unsupported.
            If _analogInput.Capability(SubsystemCapability.SingleEnded) <> 0 Then
                Me.AnalogInput.ChannelType = ChannelType.SingleEnded
            Else
                Me.AnalogInput.ChannelType = ChannelType.Differential
            End If
        Else
            If _analogInput.Capability(SubsystemCapability.Differential) <> 0 Then
                Me.AnalogInput.ChannelType = ChannelType.Differential
            Else
                Me.AnalogInput.ChannelType = ChannelType.SingleEnded
            End If
        End If

        ' set the time frame display to null string
        ' this marks that the conversion clock is changed
        timeFrameFromStatusBarPanel.Text = String.Empty
        timeFrameToStatusBarPanel.Text = String.Empty

        ' next set the range to be either first or last entry
        ' in the input gain array:
        If _analogInput.IsBipolarRange Then
            ' Bipolar boards, and unipolar boards with at most one range, get the MinMax entry;
            ' other unipolar boards get the OneToOne entry.
            _analogInput.AcquisitionControl.Range = AioSingleAOut.eGain.MinMax
        ElseIf Not _analogInput.IsBipolarRange AndAlso _analogInput.AcquisitionControl.numRanges <= 1 Then
            _analogInput.AcquisitionControl.Range = AioSingleAOut.eGain.MinMax
        Else
            _analogInput.AcquisitionControl.Range = AioSingleAOut.eGain.OneToOne
        End If

        ' now get the minimum and maximum ranges out of status
        ' set them into their status bar panels:
        Dim rangeMessage As String = "{0} v"
        ' For example, at 1 V per division with 10 vertical divisions, a bipolar chart spans −5 to
        ' 5 V and a unipolar one spans 0 to 10 V.
        minimumVoltageStatusBarPanel.Text = String.Format(Gopher.CultureInfo, rangeMessage, Me.minChartRange)
        maximumVoltageStatusBarPanel.Text = String.Format(Gopher.CultureInfo, rangeMessage, Me.maxChartRange)
        easyChart.yMax = Me.maxChartRange
        easyChart.yMin = Me.minChartRange
        ' The grid spacing is one division, e.g. (5 − (−5)) ÷ 10 = 1 V, and the first grid line is
        ' placed at one spacing value.
        easyChart.GridYSpacing = (easyChart.yMax - easyChart.yMin) / _verticalDivisions
        easyChart.GridYStart = easyChart.GridYSpacing

        ' add each value to the channel in the list
        Dim I As Integer
        ' The channel combo is refilled with indexes from 0 to the board's channel count minus one
        ' on every configure. Each scale or polarity change therefore resets the displayed channel
        ' to 0.
        Me.channelComboBox.Items.Clear()
        For I = 0 To Manager.ChannelCount(_analogInput) - 1
            Me.channelComboBox.Items.Add(I)
        Next
        Me.channelComboBox.SelectedIndex = 0
        'attempt to configure the subsystem
        _analogInput.Config()

        _statusMessage = "Configured"
        Me.chartStatusStatusBarPanel.Text = "Configured"

    End Sub

    ''' <summary>
    ''' Creates a list view item from the channel number and default name.
    ''' </summary>
    ''' <param name="channelNumber">Holds the channel number.</param>
    ''' <returns>A populated list view item instance.</returns>
    Private Function createChannelListViewItem(ByVal channelNumber As Integer) As System.Windows.Forms.ListViewItem
        ' The default name is the same text that addButton_Click passes to AddChannel.
        Return createChannelListViewItem(channelNumber, StripChartAnalogInput.defaultChannelName(channelNumber))
    End Function

    ''' <summary>
    ''' Creates a list view item from the channel number and name.
    ''' </summary>
    ''' <param name="channelNumber">Holds the channel number.</param>
    ''' <param name="channelName">Holds the channel name.</param>
    ''' <returns>A populated list view item instance.</returns>
    Private Function createChannelListViewItem( _
      ByVal channelNumber As Integer, _
      ByVal channelName As String) As System.Windows.Forms.ListViewItem

        ' The item's text and subitems follow the column order set by initializeChannelListView:
        ' number, name, range.
        createChannelListViewItem = New System.Windows.Forms.ListViewItem(channelNumber.ToString(Gopher.CultureInfo))
        createChannelListViewItem.Name = createChannelListViewItem.Text
        createChannelListViewItem.SubItems.Add(channelName)
        createChannelListViewItem.SubItems.Add(inputRangeCaption)

    End Function

    ''' <summary>
    ''' Returns the default channel name.
    ''' </summary>
    ''' <param name="channelNumber">Holds the channel number.</param>
    ''' <returns>A channel name based on the channel number..</returns>
    Private Shared Function defaultChannelName(ByVal channelNumber As Integer) As String
        ' For example, channel 3 gives "Ch. 3".
        Return String.Format(Gopher.CultureInfo, "Ch. {0}", channelNumber)
    End Function

    ''' <summary>Gets or sets the enabled state of the <see cref="addButton">add button</see>.</summary> 
    ''' <remarks>
    ''' An item is added only if not all channels are added and if the 
    ''' hardware exists.
    ''' </remarks>
    Private Property addButtonEnabled() As Boolean
        Get
            Return Me.addButton.Enabled
        End Get
        Set(ByVal Value As Boolean)
            ' Short-circuiting skips the device checks when Value is false or no device exists.
            ' For example, on an 8-channel board Add turns off once eight channels are set on the
            ' analog input.
            Me.addButton.Enabled = Value AndAlso (_analogInput IsNot Nothing) _
              AndAlso _analogInput.HardwareExists _
              AndAlso (_analogInput.ChannelCount < Manager.ChannelCount(_analogInput))
        End Set
    End Property

    ''' <summary>Gets or sets the enabled state of the <see cref="removeButton">remove button</see>.</summary> 
    ''' <remarks>
    ''' An item is removed only if it exists.
    ''' </remarks>
    Private Property removeButtonEnabled() As Boolean
        Get
            Return Me.removeButton.Enabled
        End Get
        Set(ByVal Value As Boolean)
            Me.removeButton.Enabled = Value AndAlso (Me.channelListView.Items.Count > 0)
        End Set
    End Property

    ''' <summary>Gets or sets the enabled state of the <see cref="startStopCheckBox">start/stop checkbox</see>.</summary> 
    ''' <remarks>
    ''' Use this property to enable leave disabled when there are no channels.
    ''' </remarks>
    Private Property startStopCheckBoxEnabled() As Boolean
        Get
            Return Me.startStopCheckBox.Enabled
        End Get
        Set(ByVal Value As Boolean)
            ' A false request short-circuits without reading _analogInput. A true request reads
            ' it, so it needs a device created by Open.
            Me.startStopCheckBox.Enabled = Value AndAlso _analogInput.IsOpen AndAlso (_analogInput.ChannelCount > 0)
        End Set
    End Property

    ''' <summary>
    ''' Initializes the channel list view.
    ''' </summary>
    Private Sub initializeChannelListView()

        ' Set up the channelsListView.
        channelListView.View = View.Details

        ' Can the user edit the item's text?
        channelListView.LabelEdit = False

        ' Allow the user to rearrange columns.
        channelListView.AllowColumnReorder = False

        ' Display check boxes.
        channelListView.CheckBoxes = False

        ' Display entire row when selected
        channelListView.FullRowSelect = True

        ' Gridlines
        channelListView.GridLines = True

        ' Disable Sorting
        channelListView.Sorting = System.Windows.Forms.SortOrder.None

        ' Clear any columns set in the form.
        channelListView.Columns.Clear()

        ' set the channels list view headers
        channelListView.Columns.Add("#", -2, HorizontalAlignment.Left)
        ' Three columns replace the designer's two so that they line up with the item text and its
        ' two subitems; a width of −2 sizes each column to its header.
        channelListView.Columns.Add("Name", -2, HorizontalAlignment.Left)
        channelListView.Columns.Add("Range", -2, HorizontalAlignment.Left)
        channelListView.Invalidate()

    End Sub

    ''' <summary>
    ''' Populates the boards list as needed and enables controls.
    ''' </summary>
    Private Sub initializeUserInterface()

        ' enable finding boards
        Me.findBoardsButton.Enabled = True
        ' This is passed false, so the call works before any device exists.
        Me.startStopCheckBoxEnabled = False

        If Manager.HardwareExists Then

            ' Binding the board names fires boardsComboBox's SelectedIndexChanged, which enables
            ' Open when a board is selected.
            Me.boardsComboBox.DataSource = Manager.BoardNames
            _statusMessage = "Data Acquisition board(s) located."
            Me.chartStatusStatusBarPanel.Text = _statusMessage

            'enable everything else
            Me.boardsComboBox.Enabled = True
            ' BoardsLocated fires on every successful search, including repeat searches from the
            ' Find button.
            RaiseEvent BoardsLocated(Me, New System.EventArgs)

        Else

            ' request closing the board
            Me.Close()
            ' Close sets its own "Closed" status, so the not-found message is written after it to
            ' remain visible.
            _statusMessage = "Data Acquisition board(s) not found!"
            Me.chartStatusStatusBarPanel.Text = _statusMessage
            Me.chartStatusStatusBarPanel.ToolTipText = "Check USB connection and click 'Find Board(s)'"

            ' to allow finding hardware
            Me.boardsComboBox.Enabled = True

        End If

    End Sub

    ''' <summary>Initializes the analog input operations.</summary> 
    Private Sub initializeAnalogInputSubsystem()

        ' disable adding channels until configured.
        Me.addButtonEnabled = False

        ' disable changing channels until configured.
        Me.channelListGroupBox.Enabled = False

        ' disable scaling and other items until configured.
        Me.scaleGroupBox.Enabled = False

        'Set it to the single sample mode
        _analogInput.Dataflow = Dataflow.SingleValue

        'And no wrap for the buffer
        _analogInput.WrapMode = WrapMode.None

        ' no trigger
        _analogInput.AcquisitionControl.Trigger = Trigger.Soft

        'attempt to configure the subsystem
        _analogInput.Config()

        'set up scaling information
        Me.secondsPerDivisionComboBox.DataSource = _secondsPerDivision
        ' The defaults are chosen by index: entry 2 of the seconds list is 0.5 s and entry 3 of
        ' the volts list is 1 V. The group is still disabled, so configure's guard skips the
        ' selection events.
        secondsPerDivisionComboBox.SelectedIndex = 2
        Me.voltDivisionComboBox.DataSource = _voltagesPerDivision
        ' Once the group is enabled below, the IsBipolarChart assignment runs configure once, and
        ' the explicit call at the end runs it again.
        voltDivisionComboBox.SelectedIndex = 3

        ' enable changing channels if open.
        Me.channelListGroupBox.Enabled = _analogInput.IsOpen
        ' enable changing channels get the board going.
        Me.channelListPanel.Enabled = _analogInput.IsOpen
        ' enable scaling if open.
        Me.scaleGroupBox.Enabled = _analogInput.IsOpen

        ' we can add now.
        Me.addButtonEnabled = True
        'and find the add button so that we can easily add items
        addButton.Select()

        ' set bipolar chart and configure
        Me.IsBipolarChart = _analogInput.IsBipolarRange

        ' configure the charting system.
        configure()

    End Sub

    ''' <summary>
    ''' Stops the chart timer
    ''' </summary>
    ''' <remarks>Use this method to release the timer.</remarks>
    Private Sub StopChartTimer()
        ' _charting is cleared only when a timer exists. The handler is detached before the timer
        ' is disabled and disposed, so no later tick reaches onTimerEvent.
        If chartTimer IsNot Nothing Then
            _charting = False
            RemoveHandler chartTimer.Tick, AddressOf onTimerEvent
            chartTimer.Enabled = False
            chartTimer.Dispose()
            chartTimer = Nothing
            ' confirm that the events were removed.
            _statusMessage = "Timer stopped."
            Me.chartStatusStatusBarPanel.Text = _statusMessage
        End If
    End Sub


#End Region

#Region " PRIVATE PROPERTIES "

    ''' <summary>
    ''' Creates the pallet Color Array values from the 
    ''' pallet colors. It is a colors array accessor
    ''' </summary>
    ''' <param name="channelIndex">
    ''' Holds the zero-based channel index.
    ''' </param>
    Private ReadOnly Property PaletteColor(ByVal channelIndex As Integer) As UInteger
        Get
            ' ToOle yields a Windows COLORREF with red in the low byte, e.g. Red gives 255, which
            ' is then widened to UInteger for the chart palette.
            Return Convert.ToUInt32(Drawing.ColorTranslator.ToOle(colorList(channelIndex)))
        End Get
    End Property

    ''' <summary>
    ''' Creates list view color array from the 
    ''' pallet colors. It is a colors array accessor
    ''' </summary>
    ''' <param name="channelIndex">
    ''' Holds the zero-based channel index.
    ''' </param>
    Private ReadOnly Property ListViewColor(ByVal channelIndex As Integer) As Color
        Get
            Return colorList(channelIndex)
        End Get
    End Property

    ''' <summary>
    ''' Returns the maximum range for the current I/O setting.
    ''' </summary>
    ''' <remarks>Use this property for charting applications.</remarks>
    Private ReadOnly Property maxChartRange() As Single
        Get
            ' Bipolar mode halves the full span around zero: 0.5 V per division × 10 = 5 V, giving
            ' ±2.5 V. Unipolar mode uses the whole 5 V above zero.
            Return If(_bipolarChart, VoltsPerDivision * _verticalDivisions / 2, VoltsPerDivision * _verticalDivisions)
        End Get
    End Property

    ''' <summary>
    ''' Returns the minimum range for the current I/O setting.
    ''' </summary>
    ''' <remarks>Use this property for charting applications.</remarks>
    Private ReadOnly Property minChartRange() As Single
        Get
            Return If(_bipolarChart, -maxChartRange, 0)
        End Get
    End Property

    ''' <summary>
    ''' Returns the range caption or title.
    ''' </summary>
    Private ReadOnly Property inputRangeCaption() As String
        Get
            If _bipolarChart Then
                ' The caption uses the board's MaxVoltage, not the chart scale; for example,
                ' MaxVoltage 10 gives "-10 to 10" in bipolar mode or "0 to 10" in unipolar mode.
                Return String.Format(Gopher.CultureInfo, "-{0} to {0}", _analogInput.MaxVoltage)
            Else
                Return String.Format(Gopher.CultureInfo, "0 to {0}", _analogInput.MaxVoltage)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the selected channel.
    ''' </summary>
    Private ReadOnly Property selectedChannel() As Integer
        Get
            ' The combo holds the integer indexes added by configure; with no selection the text
            ' is empty and Integer.Parse throws a FormatException.
            Return Integer.Parse(Me.channelComboBox.Text, Gopher.CultureInfo)
        End Get
    End Property

#End Region

#Region " EVENT HANDLERS "

    ''' <summary>
    ''' Handles hardware disconnected event shifted from the device event.
    ''' </summary>
    ''' <param name="e">Passes event argument.</param>
    Private Sub onHardwareDisconnected(ByVal e As System.EventArgs)
        Try
            ' Close runs first, and the status is set afterward so that "Hardware disconnected"
            ' replaces "Closed".
            Me.Close()
            _statusMessage = "Hardware disconnected"
            Me.chartStatusStatusBarPanel.Text = _statusMessage
        Catch
            Throw
        Finally
            ' Disconnected is raised from Finally, so listeners are told even when closing throws.
            RaiseEvent Disconnected(Me, e)
        End Try
    End Sub

    ''' <summary>
    ''' Handles hardware disconnected event.
    ''' </summary>
    ''' <param name="sender">Passes the instance of the class initiating this event.</param>
    ''' <param name="e">Passes event argument.</param>
    Private Sub analogInput_Disconnected(ByVal sender As Object, ByVal e As System.EventArgs)
        ' handle hardware event
        onHardwareDisconnected(e)
    End Sub

    ''' <summary>
    ''' Dispose of this resources.
    ''' </summary>
    Private Sub onDisposeManagedResources()
        ' close the chart
        If IsOpen Then Me.Close()
        ' dispose of the analog input
        If _analogInput IsNot Nothing Then _analogInput.Dispose()
    End Sub

    ''' <summary>
    ''' Initializes the new instance
    ''' </summary>
    Private Function onInstantiate() As Boolean

        ' this turns on double-buffering which is supposedly better done
        ' at the container level, but it doesn't suffer here.
        Me.SetStyle(System.Windows.Forms.ControlStyles.AllPaintingInWmPaint Or _
            System.Windows.Forms.ControlStyles.DoubleBuffer Or _
            System.Windows.Forms.ControlStyles.ResizeRedraw Or _
            System.Windows.Forms.ControlStyles.UserPaint, True)

        ' initializeUserInterface runs first and may call Close; Close tests _analogInput for
        ' Nothing before using the device, so it works before any board is opened.
        initializeUserInterface()
        initializeChannelListView()

        ' The constructor ignores this return value.
        Return False

    End Function

    ''' <summary>
    ''' Plots data points on time intervals determined by the timer.
    ''' </summary>
    ''' <param name="sender">
    ''' Specifies the object that handles the timer event.
    ''' </param>
    ''' <param name="e">
    ''' Passes the event arguments.
    ''' </param>
    ''' <remarks>
    ''' Stops charting if the device configuration or I/O fails.
    ''' </remarks>
    Private Sub onTimerEvent(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim pointer As Integer
        Dim selectedChannelPointer As Integer
        Dim voltage As Single

        Try

            ' locate the data pointer.
            pointer = _loopPointer + 1
            ' The ring pointer advances here: in a 100-point buffer, 99 wraps to 0, and the first
            ' tick after a start moves from -1 to slot 0.
            If pointer >= _stripChartLength Then pointer = 0

            ' get the input
            ' grab the values from the A/D converter
            For selectedChannelPointer = 0 To _analogInput.ChannelCount - 1

                ' Each tick selects every listed channel in turn, with its own gain, and reads one
                ' value from it, so each tick costs one conversion per channel.
                _analogInput.ChannelNumber = _analogInput.ChannelNumber(selectedChannelPointer)
                _analogInput.ChannelGain = _analogInput.ChannelGain(selectedChannelPointer)

                ' Operation:
                ' this reads the value from the analog input and gets the voltage
                ' since the voltage is always in terms of +/- the allowed range
                ' you need not rescale to account for gain on the analog input.
                ' with the analog input, you can just use SingleVoltage directly
                ' there is no need to rescale to take into account gain.
                ' reason: singleVoltage is always in terms of the analog input maximum range
                voltage = _analogInput.SingleVoltage

                ' assign Palette color first. 
                easyChart.set_Palette(Convert.ToInt16(selectedChannelPointer), Me.PaletteColor(selectedChannelPointer))
                ' Operation:
                ' since we start the chart with an X start of 0, we are plotting in 
                ' the oscillating sense so we do not need array indexes to plot the bit.
                easyChart.SinglePoint = voltage

                ' The voltage goes into this tick's slot; _loopPointer is not moved to that slot
                ' until all channels have been read.
                _voltages(selectedChannelPointer)(pointer) = voltage

                ' The status panels follow only the channel chosen in the combo box, matched by
                ' channel number rather than by list position.
                If _analogInput.ChannelNumber = Me.selectedChannel Then

                    ' The average is taken before _loopPointer and _sampleCount advance, so it
                    ' covers samples up to the previous tick and excludes the voltage just read.
                    ' On the first tick it shows zero.
                    If _displayAverage Then

                        ' update the Average display
                        Me.averageStatusBarPanel.Text = String.Format(Gopher.CultureInfo, "{0:0.000} v", Me.Average(selectedChannelPointer, _movingAverageLength))

                    End If

                    If _displayVoltage Then

                        ' update display
                        Me.voltageStatusBarPanel.Text = String.Format(Gopher.CultureInfo, "{0:0.000} v", voltage)

                    End If

                End If

            Next selectedChannelPointer


            ' Operation:
            ' Pointer and count up points up to and puts them in buffer
            _loopPointer = pointer
            ' since the chart is not really a strip chart, do this up
            ' to the strip chart length.
            _sampleCount += 1
            ' Once more samples exist than the window holds, the chart scrolls one point per tick
            ' until StripChartSize is reached. With 100 and 10000, the 101st sample sets xStart to
            ' 1.
            If (_sampleCount > _stripChartLength) And (_sampleCount < easyChart.StripChartSize) Then

                ' advance the XStart point to cause it to scroll in time.
                ' note that XStart is a single
                easyChart.xStart += 1

            End If

            ' fire the update done cycle when the appropriate count is reached.
            If (_sampleCount Mod _updateCycleCount) = 0 Then
                ' With the default cycle of 10, this fires on samples 10, 20, 30 and so on.
                RaiseEvent UpdateCycleDone(Me, New System.EventArgs)
            End If

        Catch ex As System.Runtime.InteropServices.COMException

            ' Only COM errors stop the chart; any failure inside StopCharting is swallowed so the
            ' tick returns. Other exception types propagate out of the handler.
            Try
                ' on failure, stop charting:
                StopCharting()

            Catch
                ' do nothing because this can't recover from an additional error
            End Try

        End Try

    End Sub

    Private Sub addButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles addButton.Click

        ' add the channel to the list if the add button is enabled.
        If Me.addButton.Enabled Then
            ' This adds the channel chosen in the combo box under its default name; AddChannel
            ' still refuses it while charting.
            Me.AddChannel(Me.selectedChannel, defaultChannelName(Me.selectedChannel))
        End If

    End Sub

    Private Sub bipolarRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bipolarRadioButton.CheckedChanged

        ' Programmatic changes from IsBipolarChart arrive with the button disabled and are
        ' ignored. Checking Unipolar unchecks Bipolar and lands here too, so this one handler
        ' covers both buttons.
        If Me.bipolarRadioButton.Enabled Then Me.IsBipolarChart = Me.bipolarRadioButton.Checked

    End Sub

    ''' <summary>
    ''' SelectedIndex is −1 when the list is empty or unbound, which keeps Open disabled.
    ''' </summary>
    Private Sub boardsComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles boardsComboBox.SelectedIndexChanged

        ' only enable the button if we have a device.
        Me.openCloseCheckBox.Enabled = Me.boardsComboBox.SelectedIndex >= 0

    End Sub

    ''' <summary>
    ''' Find reruns the whole board search: it rebinds the list, or closes the control when no board
    ''' is found.
    ''' </summary>
    Private Sub findBoardsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles findBoardsButton.Click

        ' initialize the user interface.
        initializeUserInterface()

    End Sub

    Private Sub openCloseCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles openCloseCheckBox.CheckedChanged
        ' Open and Close run only for user clicks; code that changes Checked disables the box
        ' first, so only the caption below is updated.
        If Me.openCloseCheckBox.Enabled Then
            If Me.openCloseCheckBox.Checked Then
                ' The board is opened by the name shown in the combo box.
                Me.Open(Me.boardsComboBox.Text)
            Else
                Me.Close()
            End If
        End If

        If Me.openCloseCheckBox.Checked Then
            Me.openCloseCheckBox.Text = "Cl&ose"
        Else
            Me.openCloseCheckBox.Text = "&Open"
        End If

    End Sub

    ''' <summary>
    ''' Every selection reconfigures the chart, but configure's guard skips the call while the scale
    ''' group is disabled.
    ''' </summary>
    Private Sub voltDivisionComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles voltDivisionComboBox.SelectedIndexChanged
        Me.configure()
    End Sub

    ''' <summary>Removes the selected channel if the selected channel index is valid.</summary> 
    Private Sub removeButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles removeButton.Click

        ' Only the first selected item is removed; the designer turns MultiSelect off.
        If channelListView.SelectedItems.Count > 0 Then
            If _analogInput.ChannelCount > 0 Then
                channelListView.Items.Remove(channelListView.SelectedItems(0))
                Me.RebuildChannelList()
            End If
            ' Add is re-evaluated against the analog input's current channel count.
            Me.addButtonEnabled = True
        End If

    End Sub

    Private Sub secondsPerDivisionComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles secondsPerDivisionComboBox.SelectedIndexChanged
        Me.configure()
    End Sub

    Private Sub startStopCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles startStopCheckBox.CheckedChanged
        ' As with open/close, start and stop run only while the box is enabled, so programmatic
        ' checks made by StartCharting and StopCharting do not loop back.
        If Me.startStopCheckBox.Enabled Then
            If Me.startStopCheckBox.Checked Then
                Me.StartCharting()
            Else
                Me.StopCharting()
            End If
        End If

        ' The caption follows the Checked state whether or not this handler started or stopped
        ' charting.
        If Me.startStopCheckBox.Checked Then
            Me.startStopCheckBox.Text = "&Stop"
        Else
            Me.startStopCheckBox.Text = "&Start"
        End If

    End Sub

    Private Sub timeFrameScrollBar_valuechanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles timeFrameScrollBar.ValueChanged
        ' The bar is enabled only by StopCharting, so scrolling moves the chart only while it is
        ' stopped; the value is used as the chart's xStart point index.
        If Me.timeFrameScrollBar.Enabled Then
            ' scroll to the time frame
            scrollTimeFrame(Me.timeFrameScrollBar.Value)
        End If
    End Sub

#End Region

End Class

''' <summary>
''' Control for displaying line chart strip chart or signals.
''' </summary>
<System.ComponentModel.Description("Easy Line Chart - Windows Forms Custom Control")> _
Public Class LineChart

#Region " Construction and Cleanup "
    ''' <summary>
    ''' InitializeComponent must run first because it creates the ActiveX chart, panels and labels
    ''' that onInstantiate's paint styles and every later method rely on.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' InitializeComponent() is required by the Visual Studio Windows Form Designer
        InitializeComponent()
        ' place any initialization after InitializeComponent call
        ' Perform instantiation functions.
        onInstantiate()
    End Sub

#End Region

#Region " SIGNAL CHART COMMAND METHODS AND PROPERTIES "
    ''' <summary>
    ''' Returns the OpenLayers chart object.
    ''' </summary>
    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property Chart() As AxDTPlot32Lib.AxDTPlot32
        Get
            ' Hands out the hosted ActiveX control itself, so callers can change any setting
            ' directly, including ones the Prepare and Start methods set.
            Return Me._chart
        End Get
    End Property

#Region " CONTINUOUS SIGNAL DISPLAY "
#Region " DISCRETE SIGNAL DISPLAY (WAV chart) "

    ''' <summary>
    ''' Prepares the chart for discrete signal (WAV chart) display.
    ''' </summary>
    Public Sub PrepareContinuousDisplay()

        ' Empty the internal buffer initially so that the control does
        ' not try to access  memory that you "unlocked" using the 
        ' OLDAGetDataPtr method and changed in your application.
        Me._chart.Buffer = 0

        ' Aqua background with a crimson trace; PrepareContinuousFft uses the same pair, while
        ' PrepareStripChart switches to black and light cyan.
        Me._chart.CtlBackColor = System.Drawing.Color.Aqua
        Me._chart.CtlForeColor = System.Drawing.Color.Crimson
        ' Voltage is the starting data type; StartChartContinuousDisplay replaces it when a
        ' non-None encoding is passed.
        Me._chart.DataType = DTPlot32Lib.enumDataType.Float9
        Me._chart.ForceRepaint = False
        ' Grid autoscaling is off, so the GridX and GridY values computed below are what the
        ' control draws.
        Me._chart.GridAutoScale = False
        Me._chart.GridColor = System.Drawing.Color.DarkBlue
        Me._chart.GridStyle = DTPlot32Lib.enumLineStyle.Dot

        Me._chart.LineStyle = DTPlot32Lib.enumLineStyle.Solid
        Me._chart.LineWidth = 1
        ' One channel until StartChartContinuousDisplay sets the real count.
        Me._chart.NumChannels = 1 ' channel count
        ' Chart mode rather than strip mode; StartChartContinuousDisplay leaves this as set here.
        Me._chart.StripChartMode = False
        Me._chart.UpdateMode = True
        ' Fixed x range of 0 to 1000 at scale 1 with autoscaling off; StartChartContinuousDisplay
        ' later replaces the length with the sample count.
        Me._chart.xAutoScale = False
        Me._chart.xLength = 1000
        Me._chart.xScale = 1
        Me._chart.xStart = 0
        Me._chart.GridXOn = True
        ' Ten vertical grid cells across the page: 1000 / 10 = 100, and the first line is drawn at
        ' x = 100 rather than at 0.
        Me._chart.GridXSpacing = Me._chart.xLength / 10
        Me._chart.GridXStart = Me._chart.GridXSpacing

        ' Fixed range of plus or minus 10 with y autoscale off; the Start methods keep these
        ' limits and derive their grid from them.
        Me._chart.yMax = 10
        Me._chart.yMin = -10
        Me._chart.yAutoScale = False
        Me._chart.GridYOn = True
        ' Eight horizontal cells: (10 - (-10)) / 8 = 2.5 per cell, and GridYStart becomes 2.5 + 1
        ' = 3.5.
        Me._chart.GridYSpacing = (Me._chart.yMax - Me._chart.yMin) / 8
        Me._chart.GridYStart = Me._chart.GridYSpacing + 1

    End Sub

    ''' <summary>
    ''' Starts the discrete signal display (WAV chart).
    ''' </summary>
    ''' <param name="sampleCount">The sample count.</param>
    Public Sub StartChartContinuousDisplay(ByVal sampleCount As Integer, ByVal channelCount As Integer, ByVal dataEncoding As Encoding)

        ' ######## sets the horizontal ranges
        ' Empty the internal buffer so that the control does not try to access
        ' memory that you locked using the OLDAGetDataPtr method and changed
        ' in your program.
        Me._chart.Buffer = 0
        ' Set the horizontal start value to the ACTUAL starting value
        Me._chart.xStart = 0
        ' Set the horizontal length value to the ACTUAL length value
        Me._chart.xLength = CType(sampleCount, Single)
        ' The grid spacing follows the new length by floating division, e.g. 500 samples give
        ' lines every 50 starting at 50, and 5 samples give 0.5.
        Me._chart.GridXSpacing = Me._chart.xLength / 10
        Me._chart.GridXStart = Me._chart.GridXSpacing

        ' ######## sets the vertical ranges
        ' Set the number of channels displayed to ACTUAL channels
        Me._chart.NumChannels = Convert.ToInt16(channelCount)
        ' The y grid is switched off here and switched back on only at the end, after the channel
        ' count and data type have changed and the spacing has been recomputed; the
        ' Convert.ToInt16 above throws OverflowException for counts beyond 32767.
        Me._chart.GridYOn = False

        ' Set the data type to the current option
        ' The data type is used to determine how to scale the y axis
        If dataEncoding = Encoding.None Then
            ' Encoding.None falls back to voltage values, matching what PrepareContinuousDisplay
            ' set.
            Me._chart.DataType = DTPlot32Lib.enumDataType.Float9
        Else
            ' Any other Encoding member is assigned through its underlying number, so that number
            ' must coincide with the matching DTPlot32 data type.
            Me._chart.DataType = dataEncoding
        End If
        ' Uses whatever yMax and yMin currently hold, because this method never sets the y range;
        ' after PrepareContinuousDisplay that is 20 / 8 = 2.5 per cell, starting at 3.5.
        Me._chart.GridYSpacing = (Me._chart.yMax - Me._chart.yMin) / 8
        Me._chart.GridYStart = Me._chart.GridYSpacing + 1
        Me._chart.GridYOn = True

    End Sub

#End Region

#Region " STRIP CHART "

    ''' <summary>
    ''' Prepares the chart to act as a strip-chart by setting the appropriate parameters.
    ''' </summary>
    ''' <param name="bufferSize">The strip chart buffer size.</param>
    Public Sub PrepareStripChart(ByVal bufferSize As Short)

        ' Empty the Plot control's internal buffer so that the control does
        ' not try to access memory that you "unlocked" using the OLDAGetDataPtr
        ' method and changed in your application.
        Me._chart.Buffer = 0

        ' Strip mode starts in voltage units; StartStripChart may replace this with the caller's
        ' encoding.
        Me._chart.DataType = DTPlot32Lib.enumDataType.Float9

        ' This property prevents the control from repainting itself when 
        ' needed.
        Me._chart.ForceRepaint = False

        ' Specifies the style of the lines within the page
        Me._chart.LineStyle = DTPlot32Lib.enumLineStyle.Solid

        ' Specifies the width of the lines within the page
        Me._chart.LineWidth = 1

        ' Specifies the number of channels displayed
        Me._chart.NumChannels = 1

        ' Specifies whether the control should operate in chart mode or strip chart mode
        Me._chart.StripChartMode = True

        ' This property tells the Plot control to update itself once any settings have changed
        Me._chart.UpdateMode = True

        ' Automatic scaling is disabled
        Me._chart.xAutoScale = False

        ' Specifies the scale factor between control value and input value for the x axis
        Me._chart.xScale = 1

        ' Show grid lines along X
        Me._chart.GridXOn = True

        ' Set the y-axis values to the current minimum and maximum values
        Me._chart.yMax = 10
        ' Fixed range of plus or minus 10 with y autoscale off, whatever the control last had.
        Me._chart.yMin = -10
        Me._chart.yAutoScale = False

        ' ######## sets the ranges
        ' Set the strip chart mode to True
        ' This property determines whether the control displays in chart or strip-chart mode
        Me._chart.StripChartMode = True

        ' If strip chart mode is true, the data pointer is circulating through the buffer 
        ' so the control doesn't need to reset the buffer for every startup.
        Me._chart.StripChartSize = bufferSize

        ' Set the horizontal start value to the ACTUAL starting value
        Me._chart.xStart = 0

        ' Set the horizontal length value to the ACTUAL length value
        Me._chart.xLength = bufferSize

        ' ######## Determines the graph appearance 
        '
        ' BackColor specifies the graph background color
        Me._chart.CtlBackColor = System.Drawing.Color.Black

        ' ForeColor specifies the color of the plotted data.  In this case, we use the same 
        ' color to plot both channels
        Me._chart.CtlForeColor = System.Drawing.Color.LightCyan

        ' This property allows automatic scaling of the grid lines to fit the data
        Me._chart.GridAutoScale = False

        ' Set the grid color to LightGreen
        Me._chart.GridColor = System.Drawing.Color.LightGreen

        ' Set the grid style to Round Dot
        Me._chart.GridStyle = DTPlot32Lib.enumLineStyle.Dot

        ' Derive the horizontal grid from the buffer size
        ' Set the horizontal grid start point to the grid spacing
        ' Set the horizontal grid spacing, setting number of visible cells to 10
        Me._chart.GridXStart = bufferSize \ 10
        ' Short integer division truncates the spacing: bufferSize 1005 gives 100, and any
        ' bufferSize below 10 gives 0; GridXStart above gets the same value.
        Me._chart.GridXSpacing = bufferSize \ 10
        Me._chart.GridXOn = True

        ' Set the vertical grid spacing, setting number of visible cells to 8
        ' Set the vertical grid start point
        Me._chart.GridYSpacing = (Me._chart.yMax - Me._chart.yMin) / 8
        ' Same eight-cell y grid as the other charts: 2.5 per cell from the plus or minus 10
        ' range, with the first line at 3.5.
        Me._chart.GridYStart = Me._chart.GridYSpacing + 1
        Me._chart.GridYOn = True

    End Sub

    ''' <summary>
    ''' Starts the strip-chart.
    ''' </summary>
    ''' <param name="bufferSize">Specifies the strip-chart buffer size.</param>
    ''' <param name="channelCount">Specifies the number of channels.</param>
    ''' <param name="dataEncoding"></param>
    Public Sub StartStripChart(ByVal bufferSize As Integer, ByVal channelCount As Integer, ByVal dataEncoding As Encoding)
        ' It is very important for the ActiveX control that the strip chart
        ' size be set before any other buffer size settings since the data
        ' pointer starts to wrap around the buffer at whatever value the strip 
        ' chart size is.
        ' This property determines whether the control displays in chart or strip-chart mode
        Me._chart.StripChartMode = True
        ' PrepareStripChart takes a Short, so a size above 32767 can reach this method but not
        ' that one.
        Me._chart.StripChartSize = bufferSize

        ' Set the horizontal start value to the ACTUAL starting value
        Me._chart.xStart = 0

        ' Set the horizontal length value to the ACTUAL length value
        Me._chart.xLength = bufferSize
        ' Floating division here, unlike the integer division in PrepareStripChart: a buffer of
        ' 1005 gives a spacing of 100.5 instead of 100.
        Me._chart.GridXSpacing = Me._chart.xLength / 10
        Me._chart.GridXStart = Me._chart.GridXSpacing

        ' Set the number of channels displayed to ACTUAL channels
        Me._chart.NumChannels = Convert.ToInt16(channelCount)
        ' As in StartChartContinuousDisplay, the y grid stays off while the channel count and data
        ' type change, and it is recomputed from the current limits before being switched back on
        ' below.
        Me._chart.GridYOn = False

        ' Set the data type to voltage unless an encoding is specified.
        ' The data type is used to determine how to scale the y axis
        If dataEncoding = Encoding.None Then
            ' None falls back to voltage; other members pass through as their underlying number.
            Me._chart.DataType = DTPlot32Lib.enumDataType.Float9
        Else
            Me._chart.DataType = dataEncoding
        End If

        ' Relies on the range PrepareStripChart set, e.g. plus or minus 10 gives 2.5 per cell with
        ' the first line at 3.5.
        Me._chart.GridYSpacing = (Me._chart.yMax - Me._chart.yMin) / 8
        Me._chart.GridYStart = Me._chart.GridYSpacing + 1
        Me._chart.GridYOn = True

    End Sub


#End Region
#End Region
#End Region

#Region " FFT CHART COMMAND METHODS AND PROPERTIES "
#Region " CONTINUOUS FFT "
    ''' <summary>
    ''' Prepares the chart for continuous (FFT) display.
    ''' </summary>
    Public Sub PrepareContinuousFft()

        ' Empty the Plot control's internal buffer so that the control does
        ' not try to access memory that you "unlocked" using the OLDAGetDataPtr
        ' method and changed in your application.
        Me._chart.Buffer = 0

        ' BackColor specifies the graph background color
        Me._chart.CtlBackColor = System.Drawing.Color.Aqua

        ' ForeColor specifies the color of the plotted data.  In this case, we use the same 
        ' color to plot both channels
        Me._chart.CtlForeColor = System.Drawing.Color.Crimson

        ' The initial data type is voltage; this method offers no encoding parameter.
        Me._chart.DataType = DTPlot32Lib.enumDataType.Float9
        Me._chart.ForceRepaint = False
        Me._chart.GridAutoScale = False
        ' Set the grid color to DarkBlue
        Me._chart.GridColor = System.Drawing.Color.DarkBlue
        ' Set the grid style to Round Dot
        Me._chart.GridStyle = DTPlot32Lib.enumLineStyle.Dot
        Me._chart.GridXOn = True
        ' A fixed grid rather than a derived one: lines every 100 across the 1000-wide page give
        ' ten cells, with the first line at 100.
        Me._chart.GridXSpacing = 100
        Me._chart.GridXStart = Me._chart.GridXSpacing
        Me._chart.GridYOn = True
        ' Y grid every 10 units; with the 0 to -120 range set below that makes twelve cells, and
        ' GridYStart is 10.
        Me._chart.GridYSpacing = 10
        Me._chart.GridYStart = Me._chart.GridYSpacing
        ' Specifies the style of the lines within the page
        Me._chart.LineStyle = DTPlot32Lib.enumLineStyle.Solid
        ' Specifies the width of the lines within the page
        Me._chart.LineWidth = 1
        ' This property specifies the number of channels to be display.
        Me._chart.NumChannels = 1
        ' Specifies whether the control should operate in chart mode or strip chart mode 
        Me._chart.StripChartMode = False
        ' This property tells the Plot control to update itself once any settings have changed
        Me._chart.UpdateMode = True
        ' Same 0 to 1000 x range at scale 1 as the signal display, with x autoscale off.
        Me._chart.xAutoScale = False
        Me._chart.xLength = 1000
        Me._chart.xScale = 1
        Me._chart.xStart = 0
        ' The y range runs from 0 down to -120, and y autoscaling is then switched on, unlike the
        ' signal and strip setups.
        Me._chart.yMax = 0
        Me._chart.yMin = -120
        ' yAutoScale stays True afterwards; PrepareContinuousDisplay and PrepareStripChart set it
        ' back to False, but StartStripChart does not.
        Me._chart.yAutoScale = True

    End Sub

#End Region

#End Region

#Region "Plot Control Properties"

#Region " Plot Properties "

    ''' <summary>
    ''' Specifies the number of records in the internal buffer. When the Plot object has internally
    ''' buffered data, it tries to access memory that may either be locked and changed by your 
    ''' application or contain invalid data. The internal buffer has to be reset to 0 before you
    ''' "unlock" memory and change it in your application.
    ''' </summary>
    ''' <value>Record count.</value>
    ''' <remarks>This control is invalid when you set it to 0 (the maximum buffer size).
    ''' Therefore, its value should be set to its current value to update the screen.</remarks>
    <ComponentModel.Browsable(False)> _
    Public Property Buffer() As Integer
        Get
            ' No caching: both accessors go straight to the ActiveX control, so the value reflects
            ' changes made through Chart, the Prepare methods and StartChartContinuousDisplay, all
            ' of which write 0 here.
            Return Me._chart.Buffer
        End Get
        Set(ByVal Value As Integer)
            Me._chart.Buffer = Value
        End Set
    End Property

    ''' <summary>Sets the horizontal grid spacing to a value 
    ''' equal to the visible range of the x axis divided by the number 
    ''' of screen divisions that you want to display. 
    ''' </summary>
    ''' <remarks>
    ''' When automatic scaling is enabled,
    ''' the control will set this property on its own, no matter
    ''' what you do. 
    ''' Do not scale the horizontal grid spacing if you have chosen 
    ''' to autoscale.
    ''' This property is also not available 
    ''' if you are using the control in strip chart mode.
    ''' </remarks>
    Public Property GridXSpacing() As Single
        Get
            ' Pass-through to the control; StartChartContinuousDisplay and StartStripChart
            ' overwrite this with the length divided by 10.
            Return Me._chart.GridXSpacing
        End Get
        Set(ByVal Value As Single)
            Me._chart.GridXSpacing = Value
        End Set
    End Property

    ''' <summary>
    ''' Specifies the first horizontal grid line to be displayed on the 
    ''' left vertical axis, in horizontal units.
    ''' </summary>
    ''' <remarks>
    ''' This property is only applicable when 
    ''' automatic scaling is disabled.
    ''' </remarks>
    <ComponentModel.Browsable(False)> _
    Public Property GridXStart() As Single
        Get
            ' Pass-through; the Start methods set it equal to the spacing, so the first line sits
            ' one spacing in.
            Return Me._chart.GridXStart
        End Get
        Set(ByVal Value As Single)
            Me._chart.GridXStart = Value
        End Set
    End Property

    ''' <summary>
    ''' Specifies the maximum horizontal value to be displayed on the x axis.
    ''' </summary>
    ''' <remarks>
    ''' The value of this property is only applicable 
    ''' when automatic scaling is disabled. 
    ''' This property is also not available when working in strip chart
    ''' mode (does not apply to the FFT control).
    ''' </remarks>
    Public Property XLength() As Single
        Get
            ' Pass-through; the Start methods replace it with the sample count or the buffer size.
            Return Me._chart.xLength
        End Get
        Set(ByVal Value As Single)
            ' Changing the length does not update GridXSpacing, so set that as well, or call a
            ' Start method, to keep ten cells.
            Me._chart.xLength = Value
        End Set
    End Property

    ''' <summary>
    ''' Specifies the minimum vertical value to be displayed on the 
    ''' y axis.
    ''' </summary>
    ''' <remarks>
    ''' The value of this property is only applicable 
    ''' when automatic scaling is disabled.
    ''' </remarks>
    Public Property YMin() As Single
        Get
            ' Pass-through; the Start methods derive their y grid spacing from this and YMax, so
            ' set both before calling them.
            Return Me._chart.yMin
        End Get
        Set(ByVal Value As Single)
            Me._chart.yMin = Value
        End Set
    End Property

    ''' <summary>
    ''' Specifies the maximum vertical value to be displayed on the y axis.
    ''' </summary>
    ''' <remarks>
    ''' The value of this property is only applicable when 
    ''' automatic scaling is disabled.
    ''' </remarks>
    Public Property YMax() As Single
        Get
            ' Pass-through; together with YMin it sets the span divided by 8 used for the y grid,
            ' e.g. 5 and -5 give 1.25 per cell.
            Return Me._chart.yMax
        End Get
        Set(ByVal Value As Single)
            Me._chart.yMax = Value
        End Set
    End Property

#End Region

#End Region

#Region " Control Context Event Handlers "
    ''' <summary>
    ''' Handles instantiation. Enables double buffered painting of the control
    ''' by itself.
    ''' </summary>
    Private Function onInstantiate() As Boolean

        ' AllPaintingInWmPaint folds background erasing into WM_PAINT, and ResizeRedraw
        ' invalidates on every resize; with the empty OnPaint override, the control draws nothing
        ' but its background, leaving the docked chart, panels and labels to show the content.
        SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or _
            ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        ' Always returns True, and the constructor discards the result.
        Return True

    End Function

    ''' <summary>
    ''' Releases unmanaged resources and performs other cleanup operations 
    ''' before the <see cref="LineChart" /> is 
    ''' reclaimed by garbage collection.
    ''' </summary>
    Private Sub onDisposeUnmanagedResources()

        ' Drops the reference to the ActiveX chart; after disposal, Chart returns Nothing and
        ' every method here that touches the chart raises NullReferenceException.
        Me._chart = Nothing

    End Sub

    Private Sub Control_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

    End Sub

    ''' <summary>
    ''' Skips painting of the control itself.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
    End Sub

    ''' <summary>
    ''' Center to the vertical labels.
    ''' </summary>
    Private Sub EasyLineChart_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Integer division centres the label in the control's height, which equals Panel1's
        ' because Panel1 docks left: at the designer size of 256 with a 16-high label, Top is (256
        ' - 16) \ 2 = 120.
        With YAxisLabel
            ' center
            .Top = (Me.Height - .Height) \ 2
        End With
    End Sub

#End Region

End Class

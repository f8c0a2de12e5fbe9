#Region " IMPORTS "

Imports System.Drawing

#End Region

''' <summary>
''' Holds and draws a set of paired values using a <see cref="Cord"/>.
''' </summary>
Public Class Curve
    Implements IDisposable
    Implements ICloneable

#Region " TYPES "

    ''' <summary>
    ''' Specifies the type of curve.
    ''' </summary>
    Public Enum CurveType

        ''' <summary> x versus y type curve. </summary>
        XY

        ''' <summary> Strip chart; the time series is plotted against an x-axis </summary>
        StripChart

    End Enum

#End Region

#Region " CONSTRUCTOR and DISPOSE "

    ''' <summary>
    ''' Constructs this class.
    ''' </summary>
    Public Sub New(ByVal label As String, ByVal x() As Double, ByVal y() As Double, _
                   ByVal xAxis As Axis, ByVal yAxis As Axis, ByVal drawingPane As Pane)
        ' Validates the required arguments, then hands off to the onInstantiate overload that
        ' builds an XY curve and attaches the arrays. The x and y arrays are kept by reference
        ' rather than copied, so later changes the caller makes to them show up on the next
        ' Draw. Null arrays are accepted here, and CreateDefaultData can fill them in later.
        MyBase.New()
        If label Is Nothing Then Throw New System.ArgumentNullException("label")
        If xAxis Is Nothing Then Throw New System.ArgumentNullException("xAxis")
        If yAxis Is Nothing Then Throw New System.ArgumentNullException("yAxis")
        If drawingPane Is Nothing Then Throw New System.ArgumentNullException("drawingPane")
        Me.onInstantiate(label, x, y, xAxis, yAxis, drawingPane)
    End Sub

    ''' <summary>
    ''' Constructs this class.
    ''' </summary>
    Public Sub New(ByVal type As CurveType, ByVal label As String, ByVal xAxis As Axis, _
                   ByVal yAxis As Axis, ByVal drawingPane As Pane)
        ' Builds a curve with no data yet. When type is StripChart, onInstantiate also creates
        ' the stylus and the bookmark collection, and allocates the ring buffer through
        ' ClearTimeSeries. An XY curve gets none of these and waits for UpdateData or
        ' CreateDefaultData.
        MyBase.New()
        If label Is Nothing Then Throw New System.ArgumentNullException("label")
        If xAxis Is Nothing Then Throw New System.ArgumentNullException("xAxis")
        If yAxis Is Nothing Then Throw New System.ArgumentNullException("yAxis")
        If drawingPane Is Nothing Then Throw New System.ArgumentNullException("drawingPane")
        Me.onInstantiate(type, label, xAxis, yAxis, drawingPane)
    End Sub

    ''' <summary>
    ''' Constructs this class.
    ''' </summary>
    Public Sub New(ByVal model As Curve)
        ' Copy constructor used by Copy and Clone. Symbol, cord and stylus are duplicated
        ' through their own Copy methods and the x and y arrays are cloned, so changing the
        ' copy's values leaves the model's arrays alone. The axes, pane and current bookmark
        ' are shared references. The ring buffer, its pointers, the bookmark collection, the
        ' data range, the point count and the serial number are not assigned here, so the copy
        ' starts with the field initializers for those.
        MyBase.New()
        If model Is Nothing Then
            Throw New ArgumentNullException("model")
        End If
        ' Symbol and cord are always created by onInstantiate, so they are copied without a
        ' check. The stylus below is tested because only strip-chart curves get one.
        Me._symbol = model._symbol.Copy
        Me._cord = model._cord.Copy
        Me._ignoreMissing = model._ignoreMissing
        Me._label = model._label
        Me._xAxis = model._xAxis
        Me._yAxis = model._yAxis
        Me._type = model._type
        Me._useTimeSeriesTag = model._useTimeSeriesTag
        Me._useBookmark = model._useBookmark
        Me._timeSeriesBookmark = model._timeSeriesBookmark
        If model._stylus IsNot Nothing Then
            Me._stylus = model._stylus.Copy
        End If
        ' Array.Clone on a Double array duplicates the element values, since Double is a value
        ' type. A null array stays null in the copy.
        If model._x IsNot Nothing Then
            Me._x = CType(model._x.Clone(), Double())
        End If
        If model._y IsNot Nothing Then
            Me._y = CType(model._y.Clone(), Double())
        End If
        Me._pane = model._pane
    End Sub

    ''' <summary> Object has been disposed or is being disposed. </summary>
    Private disposed As Boolean

    ''' <summary>
    ''' This destructor overrides the base class destructor to ensure that all 
    ''' managed and unmanaged resources are freed by calling the custom dispose 
    ''' method.
    ''' </summary>
    Protected Overloads Overrides Sub Finalize()
        ' Do not re-create Dispose clean-up code here.
        ' Calling Dispose(false) is optimal for readability and maintainability.
        Me.Dispose(False)
        ' The finalizer path passes False, so Dispose only sets the disposed flag and releases
        ' no references.
        MyBase.Finalize()
    End Sub

    ''' <summary>
    ''' Disposes of all resources.  This is needed because the finalize method takes too long.
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Passing True drops the array, axis and bookmark references and suppresses
        ' finalization.
        Me.Dispose(True)
    End Sub

    ''' <summary>
    ''' Disposes of all resources.  This is needed because the finalize method takes too long.
    ''' </summary>
    ''' <param name="disposing"></param>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' The flag makes repeated calls do nothing. References are dropped only when disposing
        ' is True, which happens only through the public Dispose. The flag itself is set on
        ' both paths.
        If Not Me.disposed Then

            'Executes only if being disposed.
            If disposing Then

                ' explicit disposal of objects should be done here.
                Me._x = Nothing
                Me._y = Nothing
                Me._xAxis = Nothing
                Me._yAxis = Nothing
                Me._timeSeriesBookmarks = Nothing
                Me._timeSeriesBookmark = Nothing

                ' let the garbage collector dispose this object
                GC.SuppressFinalize(Me)
            End If
        End If
        Me.disposed = True
    End Sub

#End Region

#Region " COPY "

    ''' <summary>
    ''' Clones this object to create a new, identical instance of the class.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        ' Returns the same deep copy as Copy, typed as Object for ICloneable.
        Return Me.Copy
    End Function

    ''' <summary>
    ''' Returns a deep copy of this instance.
    ''' </summary>
    Public Function Copy() As Curve
        ' Delegates to the copy constructor, so its rules for what is duplicated and what is
        ' shared apply here too.
        Return New Curve(Me)
    End Function

#End Region

#Region " CURVE LOCATION and DIMENSIONS "

    ''' <summary>
    ''' Gets the real world x, y ranges of the curve.
    ''' </summary>
    Friend Function getRange(ByVal ignoreInitial As Boolean) As PlanarRangeR
        ' _dataRange is reset to Empty on every call and then rebuilt, so the DataRange
        ' property reflects the most recent call. For a strip chart the x part comes from the
        ' empty range, and only the amplitude range of the visible window is taken from the
        ' data. For an XY curve both ranges come from the arrays, with ignoreInitial passed
        ' through.
        Me._dataRange = PlanarRangeR.Empty
        If Me._type = CurveType.StripChart Then
            Me._dataRange.ExtendRange(New PlanarRangeR(Me._dataRange.X, Me.getTimeSeriesAmplitudeRange))
        Else
            Me._dataRange.ExtendRange(PlanarRangeR.GetRange(Me._x, Me._y, ignoreInitial))
        End If
        ' When nothing extended the range, callers receive Unity rather than an empty range,
        ' while _dataRange itself stays Empty.
        If Me._dataRange.Equals(PlanarRangeR.Empty) Then
            Return PlanarRangeR.Unity
        Else
            Return Me._dataRange
        End If
    End Function

    ''' <summary>
    ''' Gets or sets the axis area setting based on the stylus position and width.
    ''' </summary>
    ''' <param name="scaleFactor">The scale factor for converting nominal units to pixels</param>
    ''' <param name="axisArea">The original axis area</param>
    ''' <returns>The modified rectangle or original rectangle if the stylus is turned off.</returns>
    ''' <remarks>Use when the stylus is used to draw the axis area</remarks>
    Friend Function getAxisArea(ByVal scaleFactor As Double, _
            ByVal axisArea As System.Drawing.RectangleF) As System.Drawing.RectangleF

        ' Only strip-chart curves own a stylus. An XY curve therefore returns the axis area
        ' unchanged, and a strip chart lets the stylus adjust it using the scale factor.
        If Me._stylus IsNot Nothing Then
            Return Me._stylus.GetAxisArea(scaleFactor, axisArea)
        Else
            Return axisArea
        End If

    End Function

    ''' <summary>
    ''' Returns the device-independent data space rectangle for the specified limits.
    ''' </summary>
    ''' <param name="xMin">Specifies the minimum x value.</param>
    ''' <param name="xMax">Specifies the maximum x value.</param>
    ''' <param name="yMin">Specifies the minimum y value.</param>
    ''' <param name="yMax">Specifies the maximum y value.</param>
    Public Shared Function GetDataSpace(ByVal xMin As Single, ByVal xMax As Single, _
            ByVal yMin As Single, ByVal yMax As Single) As RectangleF
        ' The rectangle's origin is the top-left corner in data terms, (xMin, yMax), and its
        ' height yMin - yMax is negative. This flips y, so larger data values end up higher on
        ' screen. For example, xMin 0, xMax 10, yMin -1 and yMax 1 give a rectangle at (0, 1)
        ' with width 10 and height -2.
        Dim dataSpace As RectangleF = New RectangleF(xMin, yMax, xMax - xMin, yMin - yMax)
        Return dataSpace
    End Function

    ''' <summary>
    ''' Returns the scale between data and screen space.
    ''' </summary>
    ''' <param name="dataSpace">Specifies the device-independent graph data space rectangle.</param>
    ''' <param name="screenSpace">Specifies the device-dependent screen space rectangle.</param>
    Public Shared Function GetGraphScale(ByVal dataSpace As RectangleF, ByVal screenSpace As Rectangle) As PointF
        ' Gives pixels per data unit on each axis. A zero-width or zero-height data space
        ' leaves that component at zero instead of dividing by zero. Continuing the
        ' GetDataSpace example with a 200 by 100 screen rectangle, the x scale is 200 / 10 =
        ' 20 and the y scale is 100 / -2 = -50. The negative value carries the y flip into
        ' DrawSegment and the other helpers.
        Dim graphScale As PointF = New PointF(0, 0)
        If dataSpace.Width <> 0 Then
            graphScale.X = screenSpace.Width / dataSpace.Width
        End If
        If dataSpace.Height <> 0 Then
            graphScale.Y = screenSpace.Height / dataSpace.Height
        End If
        Return graphScale
    End Function

    ''' <summary>
    ''' Returns the graph space rectangle within the screen space after removing the margins.
    ''' </summary>
    ''' <param name="screenSpace">Specifies the device-dependent screen space rectangle.</param>
    ''' <param name="graphMargins">Specifies the location and size of the graph margins.</param>
    Public Shared Function GetGraphSpace(ByVal screenSpace As Rectangle, ByVal graphMargins As Rectangle) As Rectangle
        ' Inflate with a negative size moves each edge inward by the margin width and height,
        ' and then the location is replaced with the margin rectangle's location. For a screen
        ' space of (0, 0, 400, 300) and margins (40, 20, 40, 20), the result is (40, 20, 320,
        ' 260). The margin rectangle's Width and Height are per-side amounts, and its Location
        ' becomes the graph's top-left corner.
        Dim graphSpace As Rectangle = screenSpace
        graphSpace.Inflate(New Size(-graphMargins.Width, -graphMargins.Height))
        graphSpace.Location = graphMargins.Location
        Return graphSpace
    End Function

#End Region

#Region " BOOKMARK "

    ''' <summary>
    ''' Adds new bookmark
    ''' </summary>
    ''' <param name="bookmark">The bookmark to add.</param>
    Public Function AddBookmark(ByVal bookmark As TimeSeriesBookmark) As TimeSeriesBookmark
        ' The serial number is the collection count before the add, so bookmarks added in
        ' sequence get 0, 1, 2 and so on. onInstantiate creates the collection only for curves
        ' built as strip charts. ClearTimeSeries empties it, which restarts the numbering at
        ' zero.
        bookmark.SerialNumber = Me._timeSeriesBookmarks.Count
        Me._timeSeriesBookmarks.Add(bookmark)
        Return bookmark
    End Function

#End Region

#Region " DRAW CURVE "

    ''' <summary>
    ''' Draws the curve
    ''' </summary>
    Public Sub Draw(ByVal graphicsDevice As System.Drawing.Graphics)
        ' Dispatches on the curve type. Both paths draw the cord first and the symbols over
        ' it.
        If graphicsDevice Is Nothing Then Throw New System.ArgumentNullException("graphicsDevice")
        If Me._type = CurveType.StripChart Then
            Me.drawStripChart(graphicsDevice)
        Else : Me.drawLineChart(graphicsDevice)
        End If
    End Sub

    ''' <summary>
    ''' Draws a line chart
    ''' </summary>
    Private Sub drawLineChart(ByVal graphicsDevice As System.Drawing.Graphics)

        If graphicsDevice Is Nothing Then Throw New System.ArgumentNullException("graphicsDevice")

        ' exit if no data to draw
        Dim count As Integer = Me.PointCount()
        ' PointCount honours an explicit count from UpdateData, so a count of zero or less
        ' stops drawing before any clip is set or any arrays are allocated.
        If count <= 0 Then Exit Sub

        ' setting cliping rectangle
        Dim axisArea As RectangleF = Me._pane.AxisArea
        ' The clip limits the cord and symbols to the pane's axis area. It is left in place on
        ' the device when this method returns.
        graphicsDevice.SetClip(axisArea)

        ' converting from real world to screen coordinates
        ' make temporary array to hold screen coordinates of the array values
        Dim xScreen(0 To (count - 1)) As Single
        ' Holds one screen coordinate per data point, indexed the same way as _x and _y so
        ' that Cord.Draw and Symbol.Draw can pair them.
        Dim yScreen(0 To (count - 1)) As Single

        ' translate from real world to screen coordinates
        Dim i As Integer
        ' When _ignoreMissing is True, the OrElse short-circuits and every point is
        ' transformed without any check, including Double.MaxValue entries and non-positive
        ' values on log axes. Only when the flag is False are those points replaced by the
        ' Single.MaxValue marker below. The same flag is passed on to Cord.Draw and
        ' Symbol.Draw.
        For i = 0 To count - 1
            If (Me._ignoreMissing) OrElse ((Me._x(i) <> Double.MaxValue) AndAlso (Me._y(i) <> Double.MaxValue) AndAlso _
                    Not (((Me._xAxis.CoordinateScale.IsLog) AndAlso (Me._x(i) <= 0.0)) OrElse _
                         ((Me._yAxis.CoordinateScale.IsLog) AndAlso (Me._y(i) <= 0.0)))) Then
                'IT CHECKS THAT X AND Y VALUES OF ARGUMENT Real coordinate are not double.MaxValue, Because Double.MaxValue represents missing value!. Non-positive values on a log scale are treated as missing too.
                xScreen(i) = Me._xAxis.Transform(Me._x(i))
                yScreen(i) = Me._yAxis.Transform(Me._y(i))
            Else
                ' Both coordinates get the marker, so the pair is treated as one missing point
                ' no matter which of the two values triggered it.
                xScreen(i) = Single.MaxValue
                yScreen(i) = Single.MaxValue
            End If
        Next i

        ' draw the cord
        Me._cord.Draw(graphicsDevice, xScreen, yScreen, Me._ignoreMissing)

        ' draw the symbols
        Me._symbol.Draw(graphicsDevice, xScreen, yScreen, Me._pane.ScaleFactor, Me._ignoreMissing)

    End Sub

    ''' <summary>
    ''' Draws a strip chart.
    ''' </summary>
    Private Sub drawStripChart(ByVal graphicsDevice As System.Drawing.Graphics)

        If graphicsDevice Is Nothing Then Throw New System.ArgumentNullException("graphicsDevice")

        ' setting cliping rectangle
        Dim axisArea As RectangleF = Me._pane.AxisArea
        ' Read before the empty-data branch because the stylus needs it in both cases.
        Dim scaleFactor As Double = Me._pane.ScaleFactor

        ' exit if no data to draw
        Dim count As Integer = Me.PointCount
        ' With no stored points only the stylus is drawn, at the vertical middle of the axis
        ' area. For an axis area from Top 20 to Bottom 220, that is 0.5 × 240 = 120.
        If count = 0 Then
            If Me._stylus IsNot Nothing Then
                ' draw the stylus
                Dim stylusY As Single = 0.5! * (axisArea.Top + axisArea.Bottom)
                Me._stylus.Draw(graphicsDevice, stylusY, axisArea, scaleFactor)
            End If
            Return
        End If

        ' The stylus marks the newest amplitude, clamped to the y-axis limits. It is drawn
        ' before this method sets the axis-area clip.
        If Me._stylus IsNot Nothing Then
            ' get the amplitude
            Dim amplitude As Double = Me.getClippedTimeSeriesAmplitude

            ' translate from real world to screen coordinates
            Dim yReal As Single = Me.YAxis.Transform(amplitude)

            ' draw the stylus
            Me._stylus.Draw(graphicsDevice, yReal, axisArea, scaleFactor)
        End If

        ' setting cliping rectangle to prevent writing outside the axis area
        graphicsDevice.SetClip(axisArea)

        ' converting from real world to screen coordinates
        ' make temporary array to hold screen coordinates of the array values
        Dim xScreen(0 To (count - 1)) As Single
        ' Holds PointCount screen coordinates, which for a strip chart is the smaller of the x
        ' screen range and the number of stored points.
        Dim yScreen(0 To (count - 1)) As Single

        ' set the first and last right edges of the graph
        Dim toPoint As Integer
        Dim i As Integer
        ' Picks the ring-buffer slot of the oldest point to show. With a bookmark in use, it
        ' is the bookmark's starting slot. Otherwise it is count slots behind the write
        ' pointer, wrapped by adding the stored count. Once the buffer is full, the stored
        ' count equals its length: with length 1200, pointer 5 and count 100, the start is -95
        ' + 1200 = 1105.
        If Me._useBookmark Then
            toPoint = Me._timeSeriesBookmark.FromPoint.Index
        Else
            toPoint = Me._timeSeriesPointer - count
            If toPoint < 0 Then
                toPoint += Me._timeSeriesCount
            End If
        End If

        ' get the time for the stripChart
        Dim xValue As Single = Me._xAxis.ScreenScaleRange.Max - count + 1
        For i = 0 To count - 1
            ' The modulus wraps the read position, so the example start of 1105 reads slots
            ' 1105 to 1199 and then slots 0 to 4.
            toPoint = toPoint Mod Me._timeSeriesLength
            xScreen(i) = xValue
            ' Only the amplitude of each stored point is transformed to screen space.
            yScreen(i) = Me._yAxis.Transform(Me._timeSeries(toPoint).Y)
            toPoint += 1
            xValue += 1
        Next i

        ' draw the cord
        Me._cord.Draw(graphicsDevice, xScreen, yScreen, Me._ignoreMissing)

        ' draw the symbols
        Me._symbol.Draw(graphicsDevice, xScreen, yScreen, Me._pane.ScaleFactor, Me._ignoreMissing)
    End Sub

    ''' <summary>
    ''' Draws a line segment. Especial purpose routine for fast figure update.
    ''' </summary>
    ''' <param name="graphicsDevice">Specifies the graphic device having system resources.</param>
    ''' <param name="graphPen">Draws the lines.</param>
    ''' <param name="dataSpace">Specifies the device-independent graph data space rectangle for the data passed.</param>
    ''' <param name="screenSpace">Specifies the device-dependent space rectangle for the data passed.</param>
    ''' <param name="graphScale">The scale between data and screen space.</param>
    ''' <param name="segmentOrigin">Specifies the device-independent point to start the segment.</param>
    ''' <param name="segmentTermination">Specifies the device-independent point to end the segment.</param>
    Public Shared Sub DrawSegment(ByVal graphicsDevice As Graphics, ByVal graphPen As System.Drawing.Pen, _
            ByVal dataSpace As RectangleF, ByVal screenSpace As Rectangle, ByVal graphScale As PointF, _
            ByVal segmentOrigin As PointF, ByVal segmentTermination As PointF)

        ' Maps each end point with screen = (data - dataSpace origin) × scale + screenSpace
        ' origin. With the GetDataSpace and GetGraphScale examples and a screen origin of (0,
        ' 0), data point (5, 0) maps to x = 5 × 20 = 100 and y = (0 - 1) × -50 = 50. That is
        ' the centre of a 200 by 100 area. No clipping is applied, so points outside the data
        ' space fall outside the screen space.
        If graphicsDevice Is Nothing Then Throw New System.ArgumentNullException("graphicsDevice")
        Dim screenOrigin As PointF = New PointF(0, 0)
        Dim screenTermination As PointF = New PointF(0, 0)

        ' map to screen coordinates.
        screenOrigin.X = (segmentOrigin.X - dataSpace.X) * graphScale.X + screenSpace.X
        screenOrigin.Y = (segmentOrigin.Y - dataSpace.Y) * graphScale.Y + screenSpace.Y
        screenTermination.X = (segmentTermination.X - dataSpace.X) * graphScale.X + screenSpace.X
        screenTermination.Y = (segmentTermination.Y - dataSpace.Y) * graphScale.Y + screenSpace.Y

        ' draw.
        graphicsDevice.DrawLine(graphPen, screenOrigin, screenTermination)
    End Sub

    ''' <summary>
    ''' Draws several line segments. Especial purpose routine for fast figure update.
    ''' </summary>
    ''' <param name="graphicsDevice">Specifies the graphic device having system resources.</param>
    ''' <param name="graphPen">Draws the lines.</param>
    ''' <param name="dataSpace">The device-independent graph data space rectangle for the data passed.</param>
    ''' <param name="screenSpace">The device-dependent space rectangle for the data passed.</param>
    ''' <param name="graphScale">The scale between data and screen space.</param>
    ''' <param name="dataPoints">Array of values to draw the lines, two adjacent values constitute a line.</param>
    Public Shared Sub DrawSegments(ByVal graphicsDevice As Graphics, ByVal graphPen As System.Drawing.Pen, _
            ByVal dataSpace As RectangleF, ByVal screenSpace As Rectangle, ByVal graphScale As PointF, _
            ByVal dataPoints() As PointF)
        If graphicsDevice Is Nothing Then Throw New System.ArgumentNullException("graphicsDevice")
        If dataPoints Is Nothing Then Throw New System.ArgumentNullException("dataPoints")
        ' Every point is mapped with the same formula as DrawSegment. DrawLines then joins
        ' consecutive points into one connected polyline, and GDI+ requires at least two
        ' points for that.
        Dim upperBound As Integer = dataPoints.GetUpperBound(0)
        Dim screenPoints(0 To upperBound) As PointF
        For i As Integer = 0 To upperBound
            screenPoints(i).X = (dataPoints(i).X - dataSpace.X) * graphScale.X _
                  + screenSpace.X
            screenPoints(i).Y = (dataPoints(i).Y - dataSpace.Y) * graphScale.Y _
                + screenSpace.Y
        Next 'i
        graphicsDevice.DrawLines(graphPen, screenPoints)
    End Sub

    ''' <summary>
    ''' Draws equally spaced rectangles. 
    ''' Useful when an array is to be represented easily. Especial purpose routine for fast figure update.
    ''' </summary>
    ''' <param name="graphicsDevice">Specifies the graphic device having system resources.</param>
    ''' <param name="graphBrush">Fills the rectangles interior.</param>
    ''' <param name="graphPen">Draws the rectangles interior.</param>
    ''' <param name="dataSpace">Specifies the device-independent graph data space rectangle for the data passed.</param>
    ''' <param name="screenSpace">Specifies the device-dependent screen space rectangle for the data passed.</param>
    ''' <param name="graphScale">The scale between data and screen space.</param>
    ''' <param name="dataPoints">An array of PointF structures that represent the height of the rectangles.</param>
    Public Shared Sub DrawRectangles(ByVal graphicsDevice As Graphics, ByVal graphBrush As Brush, ByVal graphPen As System.Drawing.Pen, _
            ByVal dataSpace As RectangleF, ByVal screenSpace As Rectangle, ByVal graphScale As PointF, _
            ByVal dataPoints() As PointF)
        If graphicsDevice Is Nothing Then Throw New System.ArgumentNullException("graphicsDevice")
        If dataPoints Is Nothing Then Throw New System.ArgumentNullException("dataPoints")
        If graphBrush Is Nothing Then Throw New System.ArgumentNullException("graphBrush")
        ' One bar is made for each pair of neighbouring points, so n points give n - 1 bars.
        ' The y value of the last point is not used.
        Dim upperBound As Integer = dataPoints.GetUpperBound(0) - 1
        Dim screenPoints(0 To upperBound) As System.Drawing.RectangleF
        Dim i As Integer
        For i = 0 To upperBound
            Dim index As Integer = i
            screenPoints(index).X = (dataPoints(i).X - dataSpace.X) * graphScale.X _
                + screenSpace.X
            ' This is the screen position of data y = 0, the baseline that every bar grows
            ' from: (0 - dataSpace.Y) × scale.Y + screenSpace.Y.
            screenPoints(index).Y = screenSpace.Y - (dataSpace.Y * graphScale.Y)
            screenPoints(index).Width = (dataPoints(i + 1).X - dataPoints(i).X) * graphScale.X
            ' With a negative y scale, a positive data value gives a negative height, which
            ' the block below turns into a bar rising from the baseline. For example,
            ' dataSpace.Y 1, scale.Y -50 and screen origin 0 put the baseline at 50. A value
            ' of 0.6 then gives height -30, so the bar becomes Y 20 with height 30, covering
            ' 20 to 50.
            screenPoints(index).Height = dataPoints(i).Y * graphScale.Y
            ' deal with negative dimensions
            If screenPoints(index).Width < 0 Then
                screenPoints(index).X += screenPoints(index).Width
                screenPoints(index).Width = -screenPoints(index).Width
            End If
            If screenPoints(index).Height < 0 Then
                screenPoints(index).Y += screenPoints(index).Height
                screenPoints(index).Height = -screenPoints(index).Height
            End If
        Next 'i
        ' Filling first and outlining second keeps the outline visible over the fill.
        graphicsDevice.FillRectangles(graphBrush, screenPoints)
        graphicsDevice.DrawRectangles(graphPen, screenPoints)
    End Sub

    ''' <summary>
    ''' Draws pseudo points using a rectangle. 
    ''' Especial purpose routine for fast figure update.
    ''' </summary>
    ''' <param name="graphicsDevice">Specifies the graphic device having system resources.</param>
    ''' <param name="graphBrush">Fills the rectangles interior.</param>
    ''' <param name="graphPen">Draws the rectangles interior.</param>
    ''' <param name="dataSpace">Specifies the device-independent graph data space rectangle for the data passed.</param>
    ''' <param name="screenSpace">Specifies the device-dependent screen space rectangle for the data passed.</param>
    ''' <param name="graphScale">The scale between data and screen space.</param>
    ''' <param name="dataPoints">An array of PointF structures for the points to draw.</param>
    ''' <param name="pointSize">The size of the rectangle.</param>
    Public Shared Sub DrawPoints(ByVal graphicsDevice As Graphics, ByVal graphBrush As Brush, ByVal graphPen As System.Drawing.Pen, _
            ByVal dataSpace As RectangleF, ByVal screenSpace As Rectangle, ByVal graphScale As PointF, _
            ByVal dataPoints() As PointF, ByVal pointSize As Size)
        If graphicsDevice Is Nothing Then Throw New System.ArgumentNullException("graphicsDevice")
        If dataPoints Is Nothing Then Throw New System.ArgumentNullException("dataPoints")
        If graphBrush Is Nothing Then Throw New System.ArgumentNullException("graphBrush")
        ' The offsets fold in half the point size, so each rectangle is centred on its mapped
        ' point. With a screen origin of (0, 0), a 4 by 4 point size and a mapped position of
        ' (100, 50), the rectangle starts at (98, 48).
        Dim xOffset As Single
        Dim yOffset As Single
        Dim screenPoint As Rectangle = New Rectangle(0, 0, 0, 0)
        screenPoint.Size = pointSize
        xOffset = screenSpace.X - Convert.ToSingle(pointSize.Width) / 2.0!
        yOffset = screenSpace.Y - Convert.ToSingle(pointSize.Height) / 2.0!
        Dim i As Integer
        For i = 0 To dataPoints.GetUpperBound(0)
            ' Rectangle needs integer coordinates. Convert.ToInt32 rounds the Single to the
            ' nearest integer, with ties going to the even value.
            screenPoint.X = Convert.ToInt32((dataPoints(i).X - dataSpace.X) * graphScale.X + xOffset)
            screenPoint.Y = Convert.ToInt32((dataPoints(i).Y - dataSpace.Y) * graphScale.Y + yOffset)
            graphicsDevice.FillRectangle(graphBrush, screenPoint)
            graphicsDevice.DrawRectangle(graphPen, screenPoint)
        Next 'i
    End Sub

#End Region

#Region " TIME SERIES "

    ''' <summary>
    ''' Gets the index into the series array after decrementing the time series count by one.
    ''' </summary>
    Private _timeSeriesCount As Integer

    ''' <summary>
    ''' Gets the index into the series array.
    ''' </summary>
    Private _timeSeriesPointer As Integer

    ''' <summary>
    ''' Used to restore the pointer
    ''' </summary>
    Private _timeSeriesPointerKeeper As Integer

    ''' <summary>
    ''' Specifies the current time series point.
    ''' </summary>
    Private _timeSeriesPoint As TimeSeriesPointR

    ''' <summary>
    ''' Saves the time points to be charted.
    ''' </summary>
    Private _timeSeries() As TimeSeriesPointR

    ''' <summary>
    ''' Defines the maximum number of time points saved.
    ''' </summary>
    Private _timeSeriesLength As Integer = 1200

    ''' <summary>
    ''' Adds a data point to the <see cref="PlanarPoint">data array</see>;
    ''' Shifts the <paramref name="dataSeries">data array</paramref>  by one
    ''' position and adds the <paramref name="dataPoint">data point</paramref>
    ''' to the start of the array.
    ''' </summary>
    ''' <param name="newPoint">Specifies the time series point to add
    ''' to the start of the <see cref="dataSeries Data Array">data array</see>.</param>
    ''' <returns>Reference to the first or zero index of the
    ''' <paramref name="dataSeries">data array</paramref>.</returns>
    Private Function AddDataPoint(ByVal newPoint As TimeSeriesPointR) As TimeSeriesPointR

        ' Stamps the point with the slot it is about to occupy, so its Index can later anchor
        ' bookmarks and panning. This also makes it the current point that the stylus reads.
        Me.UpdateDataPoint(newPoint)

        ' Writes into the ring buffer allocated by ClearTimeSeries. That buffer exists only
        ' for curves built as strip charts.
        Me._timeSeries(Me._timeSeriesPointer) = Me._timeSeriesPoint

        ' Advances the write position and wraps it. With a length of 1200, a pointer of 1199
        ' becomes 0, and the next point overwrites the oldest.
        Me._timeSeriesPointer = (Me._timeSeriesPointer + 1) Mod Me._timeSeriesLength

        ' Remembers the position after the newest point so that RestoreTimeSeries can undo a
        ' pan.
        Me._timeSeriesPointerKeeper = Me._timeSeriesPointer

        ' The stored count grows by one per point until the buffer is full, then stays at the
        ' buffer length. drawStripChart and the range functions rely on this count when they
        ' wrap indexes.
        Me._timeSeriesCount = Math.Min(Me._timeSeriesCount + 1, Me._timeSeriesLength)

        ' increment the x-axis tick origin
        Me._xAxis.IncrementTickOrigin()

        ' Returns the same point the caller passed, now carrying its slot index.
        Return Me._timeSeriesPoint

    End Function

    ''' <summary>
    ''' Adds a data point to the <see cref="PlanarPoint">data array</see>;
    ''' Shifts the <paramref name="dataSeries">data array</paramref>  by one
    ''' position and adds the <paramref name="dataPoint">data point</paramref>
    ''' to the start of the array.
    ''' </summary>
    ''' <param name="time">Specifies the time for this point.</param>
    ''' <param name="amplitude">Specifies the amplitude for this point.</param>
    ''' <param name="tag">Specifies the tag to add to the time series point.</param>
    ''' <returns>Reference to the first or zero index of the
    ''' <paramref name="dataSeries">data array</paramref>.</returns>
    Public Function AddDataPoint(ByVal time As Date, ByVal amplitude As Double, _
                                   ByVal tag As TimeSeriesPointTags) As TimeSeriesPointR

        ' Stores the point with its tag. If either end of the y-axis autoscales, it then
        ' recomputes the amplitude range of the visible window, keeps it in _dataRange with an
        ' empty x range, and rescales the y-axis to it. Only ApplicationException is wrapped
        ' in a BaseException; other exceptions pass through unchanged.
        Try

            Me.AddDataPoint(New TimeSeriesPointR(time, amplitude, tag))

            ' update the amplitude range as the time series is cleared
            If Me._yAxis.Max.AutoScale OrElse Me._yAxis.Min.AutoScale Then
                ' With UseTimeSeriesTag set, this range covers only points tagged as range
                ' points, so those points decide the autoscaled limits.
                Me._dataRange = New PlanarRangeR(RangeR.Empty, Me.getTimeSeriesAmplitudeRange())
                ' rescale the chart to show the new range
                Me._yAxis.Rescale(Me._dataRange.Y.Min, Me._dataRange.Y.Max)
            End If

            ' get reference to the first or zero index of the data array.
            Return Me._timeSeriesPoint

        Catch ex As ApplicationException

            ' The message is kept in StatusMessage and is also used for the wrapping
            ' exception.
            Me._statusMessage = String.Format(System.Globalization.CultureInfo.CurrentCulture, _
                "{0} failed adding time series point", Me.GetType())
            Throw New BaseException(Me.StatusMessage, ex)

        End Try

    End Function

    ''' <summary>
    ''' Adds a data point to the <see cref="PlanarPoint">data array</see>;
    ''' Shifts the <paramref name="dataSeries">data array</paramref>  by one
    ''' position and adds the <paramref name="dataPoint">data point</paramref>
    ''' to the start of the array.
    ''' </summary>
    ''' <param name="time">Specifies the time for this point.</param>
    ''' <param name="amplitude">Specifies the amplitude for this point.</param>
    ''' <returns>Reference to the first or zero index of the
    ''' <paramref name="dataSeries">data array</paramref>.</returns>
    Public Function AddDataPoint(ByVal time As Date, ByVal amplitude As Double) As TimeSeriesPointR

        Try

            ' Follows the same flow as the tagged overload, using the None tag. The difference
            ' is that the range is only passed to the y-axis and _dataRange is left unchanged.
            ' Any exception is wrapped.
            Me.AddDataPoint(New TimeSeriesPointR(time, amplitude, TimeSeriesPointTags.None))

            ' update the amplitude range as the time series is cleared
            If Me._yAxis.Max.AutoScale OrElse Me._yAxis.Min.AutoScale Then
                Dim amplitudeRange As RangeR = Me.getTimeSeriesAmplitudeRange()
                ' rescale the chart to show the new range
                Me._yAxis.Rescale(amplitudeRange.Min, amplitudeRange.Max)
            End If

            ' get reference to the first or zero index of the data array.
            Return Me._timeSeriesPoint

        Catch ex As Exception

            Me._statusMessage = String.Format(System.Globalization.CultureInfo.CurrentCulture, _
                "{0} failed adding time series point", Me.GetType())
            Throw New BaseException(Me.StatusMessage, ex)

        End Try

    End Function

    ''' <summary>
    ''' Adds a data point to the <see cref="PlanarPoint">data array</see>;
    ''' Shifts the <paramref name="dataSeries">data array</paramref>  by one
    ''' position and adds the <paramref name="dataPoint">data point</paramref>
    ''' to the start of the array.
    ''' </summary>
    ''' <param name="time">Specifies the time for this point.</param>
    ''' <param name="amplitude">Specifies the amplitude for this point.</param>
    ''' <param name="amplitudeRange">Specifies the mean min and max amplitudes to be used for scaling.
    ''' This could be the running average and standard deviation,
    ''' the highest high and lowest low etc.</param>
    ''' <returns>Reference to the first or zero index of the
    ''' <paramref name="dataSeries">data array</paramref>.</returns>
    ''' <exception cref="BaseException">     </exception>
    Public Function AddDataPoint(ByVal time As Date, ByVal amplitude As Double, _
                ByVal amplitudeRange As RangeR) As TimeSeriesPointR

        ' The caller supplies the scaling range, such as a running mean plus or minus a
        ' deviation, instead of having it computed from stored points. The null check sits
        ' outside the Try, so an ArgumentNullException reaches the caller unwrapped.
        If amplitudeRange Is Nothing Then Throw New ArgumentNullException("amplitudeRange")
        Try

            ' Built from time and amplitude only, so the stored point carries whatever tag the
            ' two-argument TimeSeriesPointR constructor gives it.
            Me.AddDataPoint(New TimeSeriesPointR(time, amplitude))

            ' update the amplitude range as the time series is cleared
            If Me._yAxis.Max.AutoScale OrElse Me._yAxis.Min.AutoScale Then
                ' rescale the chart to show the new range
                Me._yAxis.Rescale(amplitudeRange.Min, amplitudeRange.Max)
            Else : Me._yAxis.SetRange(amplitudeRange.Min, amplitudeRange.Max)
                ' Without autoscaling, the axis range is first set to the supplied limits and
                ' then rescaled over the same span. Both modes therefore pass the supplied
                ' limits to the axis.
                Me._yAxis.Rescale(amplitudeRange.Min, amplitudeRange.Max)
            End If

            ' get reference to the first or zero index of the data array.
            Return Me._timeSeriesPoint

        Catch ex As Exception

            Me._statusMessage = String.Format(System.Globalization.CultureInfo.CurrentCulture, _
                "{0} failed adding time series point", Me.GetType())
            Throw New BaseException(Me.StatusMessage, ex)

        End Try

    End Function

    ''' <summary>
    ''' Clears the time series and original data arrays.
    ''' </summary>
    Public Sub ClearTimeSeries()

        ' clear the bookmarks
        Me._timeSeriesBookmarks.Clear()

        ' reset the pointers
        Me._timeSeriesCount = 0
        ' Bookmarks hold slot indexes into the old contents, which is why they are cleared
        ' before the pointers reset. After this the chart draws nothing until points are
        ' added. The bookmark collection must already exist, which is the case only for
        ' strip-chart curves.
        Me._timeSeriesPointer = 0
        ' Keeping the saved pointer equal to the new one means that RestoreTimeSeries after a
        ' clear returns to slot 0 rather than a stale position.
        Me._timeSeriesPointerKeeper = Me._timeSeriesPointer

        ' increase the size of the data array if necessary
        ' so that is can hold enough data.
        Me._timeSeriesLength = Math.Max(System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width, Me._timeSeriesLength)

        ' clear the time series data
        Dim index As Integer
        ' The buffer is rebuilt at _timeSeriesLength, which the statement above raised to at
        ' least the primary screen's working-area width in pixels. On a working area 1920
        ' pixels wide, the default of 1200 becomes 1920. The length does not shrink here.
        Dim emptyPoint As New TimeSeriesPointR(Date.Now, 0.0R)
        ' Allocating a new array rather than reusing the old one lets a changed
        ' TimeSeriesLength take effect.
        Me._timeSeries = New TimeSeriesPointR(0 To Me._timeSeriesLength - 1) {}
        For index = 0 To Me._timeSeriesLength - 1
            ' Every slot holds the same zero-amplitude point, stamped with the time of the
            ' clear. Reads of slots that were never written return that point.
            Me._timeSeries(index) = emptyPoint
        Next index
    End Sub

#End Region

#Region " UPDATE "

    ''' <summary>
    ''' Encapsulates time series and original data point to the chart.
    ''' </summary>
    ''' <param name="timeSeriesPoint">The Y value to add to the chart.</param>
    ''' <remarks>Updates the original data and time series arrays and updates the 
    '''         tic origin increment.  Use to keep the point pointer in synch with 
    '''         the encapsulated original data and time series.</remarks>
    Public Function UpdateDataPoint(ByVal timeSeriesPoint As TimeSeriesPointR) As TimeSeriesPointR

        ' save a copy of the newest point
        Me._timeSeriesPoint = timeSeriesPoint

        ' add the index at which this time series point is saved.
        Me._timeSeriesPoint.Index = Me._timeSeriesPointer

        ' The stamp is the slot at the current write pointer, which AddDataPoint then fills.
        ' Called on its own, this replaces the current point, and with it the amplitude the
        ' stylus shows. It does not store the point, advance the pointer or move the tick
        ' origin.
        Return Me._timeSeriesPoint

    End Function

#End Region

#Region " UPDATE DATA "

    ''' <summary>
    ''' Updates the x and y values of the curve data.
    ''' </summary>
    ''' <param name="x">Specifies the values to update</param>
    ''' <param name="y">Specifies the values to update</param>
    ''' <remarks>
    ''' The number of data points is inferred as the input arrays length.
    ''' </remarks>
    Public Sub UpdateData(ByVal x() As Double, ByVal y() As Double)

        ' makes a copy of the array reference.
        Me._x = x
        ' The arrays are kept by reference, so the caller's later changes appear on the next
        ' draw without another call. Resetting the count to ignorePointCount makes PointCount
        ' use the shorter array's length.
        Me._y = y

        ' set the point number to minus one to specify
        ' that all the points will be used.
        Me._pointCount = -1
    End Sub

    ''' <summary>
    ''' Updates the x and y values of the curve data.
    ''' </summary>
    ''' <param name="x">Specifies the values to update</param>
    ''' <param name="y">Specifies the values to update</param>
    ''' <param name="pointCount">Specifies the number of points to fetch.</param>
    Public Sub UpdateData(ByVal x() As Double, ByVal y() As Double, ByVal pointCount As Integer)

        ' makes a copy of the array reference.
        Me._x = x
        ' PointCount returns this count as given, and drawLineChart indexes both arrays up to
        ' it. A count larger than either array's length therefore raises
        ' IndexOutOfRangeException, while zero or a negative value draws nothing.
        Me._y = y

        ' set the number of points to use.
        Me._pointCount = pointCount
    End Sub

#End Region

#Region " PROPERTIES "

    ''' <summary>
    ''' Gets reference the cord.
    ''' </summary>
    Public ReadOnly Property Cord() As Cord
        Get
            Return Me._cord
        End Get
    End Property

    ''' <summary> The cord. </summary>
    Private _cord As Cord

    ''' <summary>
    ''' Gets or sets the <see cref="Curve"/> ignore missing data option.
    ''' If True, the ignore data points missing values (Double.MaxValue).
    ''' </summary>
    Public Property IgnoreMissing() As Boolean
        Get
            Return Me._ignoreMissing
        End Get
        Set(ByVal Value As Boolean)
            Me._ignoreMissing = Value
        End Set
    End Property

    ''' <summary> True to ignore missing. </summary>
    Private _ignoreMissing As Boolean = True

    ''' <summary>
    ''' Gets of sets the using the time series tag when determining the amplitude scale
    ''' range.
    ''' </summary>
    Public Property UseTimeSeriesTag() As Boolean
        Get
            Return Me._useTimeSeriesTag
        End Get
        Set(ByVal Value As Boolean)
            Me._useTimeSeriesTag = Value
        End Set
    End Property

    ''' <summary> True to use time series tag. </summary>
    Private _useTimeSeriesTag As Boolean

    ''' <summary>
    ''' Gets of sets the using the time series bookmark when determining the amplitude scale
    ''' range.
    ''' </summary>
    Public Property UseBookmark() As Boolean
        Get
            Return Me._useBookmark
        End Get
        Set(ByVal value As Boolean)
            Me._useBookmark = value
        End Set
    End Property

    ''' <summary> True to use bookmark. </summary>
    Private _useBookmark As Boolean

    ''' <summary>
    ''' Returns true if the curve is scaled to Y2 axis.
    ''' </summary>
    Public ReadOnly Property IsY2Axis() As Boolean
        Get
            ' True only when the y-axis type is Y2. The answer follows whichever axis is
            ' currently assigned through YAxis.
            Return Me._yAxis.Type = Axis.AxisType.Y2
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the <see cref="Curve"/> label.
    ''' </summary>
    Public Property Label() As String
        Get
            Return Me._label
        End Get
        Set(ByVal Value As String)
            Me._label = Value
        End Set
    End Property

    ''' <summary> Specifies the CORD label. </summary>
    Private _label As String

    ''' <summary>
    ''' Returns the number of points that need to be drawn.
    ''' </summary>
    Public ReadOnly Property PointCount() As Integer
        Get
            ' A strip chart shows at most one point per x screen unit, so its count is the
            ' smaller of the screen range and the stored count. A 600-unit range with 250
            ' stored points gives 250, and a full buffer of 1200 gives 600. Convert.ToInt32
            ' rounds a fractional range to the nearest integer.
            If Me._type = CurveType.StripChart Then
                Return Convert.ToInt32(Math.Min(Me._xAxis.ScreenScaleRange.Range, Me._timeSeriesCount))
            Else
                ' An explicit count from UpdateData takes precedence over the array lengths.
                If Me._pointCount <> ignorePointCount Then
                    Return Me._pointCount
                Else
                    If (Me._x Is Nothing) OrElse (Me._y Is Nothing) Then
                        Return 0
                    Else
                        ' When the lengths differ, the shorter one decides, so extra values in
                        ' the longer array are not drawn.
                        Return Convert.ToInt32(Math.Min(Me._x.Length, Me._y.Length))
                    End If
                End If
            End If
        End Get
    End Property

    ''' <summary> The out-of-range number of points. </summary>
    Private Const ignorePointCount As Integer = -1

    ''' <summary> Number of points. </summary>
    Private _pointCount As Integer = ignorePointCount

    ''' <summary> Gets or sets reference to the pane that holds this <see cref="Curve"/> </summary>
    Private _pane As Pane

    ''' <summary>
    ''' Gets the range of x and y values for this <see cref="Curve"/>.
    ''' </summary>
    Public ReadOnly Property DataRange() As PlanarRangeR
        Get
            ' Holds the value from the last getRange call or tagged AddDataPoint call. It
            ' stays Empty when getRange found no data, even though getRange then returned
            ' Unity.
            Return Me._dataRange
        End Get
    End Property

    ''' <summary> Gets or sets the range of x and y values for this <see cref="Curve"/> </summary>
    Private _dataRange As PlanarRangeR = PlanarRangeR.Empty

    ''' <summary>
    ''' Gets or sets the sequential number of this <see cref="Curve"/>.
    ''' The series numbers are used to setup the colors displayed to signify
    ''' different series.
    ''' </summary>
    Public Property SerialNumber() As Integer
        Get
            Return Me._serialNumber
        End Get
        Set(ByVal Value As Integer)
            Me._serialNumber = Value
        End Set
    End Property

    ''' <summary> The serial number of the series. </summary>
    Private _serialNumber As Integer

    ''' <summary>
    ''' Gets or sets the <see cref="Curve"/> stylus.
    ''' </summary>
    Public ReadOnly Property Stylus() As Stylus
        Get
            Return Me._stylus
        End Get
    End Property

    ''' <summary> The stylus. </summary>
    Private _stylus As Stylus

    ''' <summary> Specifies the annunciation hold message. </summary>
    Private _statusMessage As String = String.Empty

    ''' <summary>
    ''' Gets or sets the status message.
    ''' </summary>
    Public Property StatusMessage() As String
        Get
            Return Me._statusMessage
        End Get
        Set(ByVal Value As String)
            Me._statusMessage = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets reference to the <see cref="Symbol"></see> class defining a symbol set to draw the data points.
    ''' Symbols are marks at each data point, making the data points more visible.
    ''' They can be useful if there are several curves, some of which have no line,
    ''' but only symbols.
    ''' </summary>
    Public ReadOnly Property Symbol() As Symbol
        Get
            Return Me._symbol
        End Get
    End Property

    ''' <summary> The symbol. </summary>
    Private _symbol As Symbol

    ''' <summary>
    ''' Gets or sets the <see cref="Curve"/> bookmark.
    ''' </summary>
    Public Property TimeSeriesBookmark() As TimeSeriesBookmark
        Get
            Return Me._timeSeriesBookmark
        End Get
        Set(ByVal Value As TimeSeriesBookmark)
            Me._timeSeriesBookmark = Value
        End Set
    End Property

    ''' <summary> The time series bookmark. </summary>
    Private _timeSeriesBookmark As TimeSeriesBookmark

    ''' <summary>
    ''' Gets reference to the time series bookmark collection.
    ''' </summary>
    Public ReadOnly Property TimeSeriesBookmarks() As TimeSeriesBookmarkCollection
        Get
            Return Me._timeSeriesBookmarks
        End Get
    End Property

    ''' <summary> The time series bookmarks. </summary>
    Private _timeSeriesBookmarks As TimeSeriesBookmarkCollection

    ''' <summary>
    ''' Gets or sets the internal time series length.  This is the maximum
    ''' number of time series points are stored.  This does not have to be
    ''' the same as the length of the data series.
    ''' Strip charts and curves are saved data dependent on the data series
    ''' length.
    ''' </summary>
    Public Property TimeSeriesLength() As Integer
        Get
            Return Me._timeSeriesLength
        End Get
        Set(ByVal Value As Integer)
            ' The requested length is raised to at least the primary screen's working-area
            ' width. Only ClearTimeSeries reallocates the buffer with this length.
            ' AddDataPoint and drawStripChart take their modulus against this value while
            ' reading and writing the existing array.
            _timeSeriesLength = Math.Max(System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width, Value)
        End Set
    End Property

    ''' <summary>
    ''' Returns a reference to the current time series point.
    ''' </summary>
    Public ReadOnly Property TimeSeriesPoint() As TimeSeriesPointR
        Get
            Return Me._timeSeriesPoint
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the <see cref="Curve"/> type, Cartesian or strip chart.
    ''' </summary>
    Public Property Type() As CurveType
        Get
            Return Me._type
        End Get
        Set(ByVal Value As CurveType)
            ' Changing the type here does not create the stylus, bookmark collection or ring
            ' buffer. onInstantiate creates those only for curves constructed as strip charts.
            Me._type = Value
        End Set
    End Property

    ''' <summary> The type. </summary>
    Private _type As CurveType

    ''' <summary>
    '''Gets the reference to the x array.
    ''' </summary>
    Public Function X() As Double()
        ' Returns the stored array itself, not a copy. It is Nothing after construction
        ' through the type-only constructor until data is assigned.
        Return Me._x
    End Function

    ''' <summary>
    ''' Gets the reference to the y array.
    ''' </summary>
    Public Function Y() As Double()
        Return Me._y
    End Function

    ''' <summary> Values for x-axis. </summary>
    Private _x() As Double = New Double() {}

    ''' <summary> Values for y-axis. </summary>
    Private _y() As Double = New Double() {}

#Region " AXIS PROPERTIES "

    ''' <summary>
    ''' Gets or sets the <see cref="Axis">x-Axis</see>.
    ''' </summary>
    Public Property XAxis() As Axis
        Get
            Return Me._xAxis
        End Get
        Set(ByVal Value As Axis)
            Me._xAxis = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the <see cref="Axis">y-Axis</see>.
    ''' </summary>
    Public Property YAxis() As Axis
        Get
            Return Me._yAxis
        End Get
        Set(ByVal Value As Axis)
            Me._yAxis = Value
        End Set
    End Property

    ''' <summary> The x axis. </summary>
    Private _xAxis As Axis

    ''' <summary> The y axis. </summary>
    Private _yAxis As Axis

#End Region

#End Region

#Region " INSTANTIATE "

    ''' <summary>
    ''' Instantiates a curve.
    ''' </summary>
    ''' <param name="curveType">Specifies the curve type.</param>
    ''' <param name="curveLabel">Specifies the CORD label.</param>
    ''' <param name="xAxisReference">Specifies reference to the x-Axis.</param>
    ''' <param name="yAxisReference">Specifies reference to the y-Axis.</param>
    ''' <param name="drawingPane">Specifies reference to a this drawing pane.</param>
    Private Sub onInstantiate(ByVal curveType As CurveType, ByVal curveLabel As String, ByVal xAxisReference As Axis, ByVal yAxisReference As Axis, ByVal drawingPane As Pane)

        ' activity names the step in progress so that the failure message can report it.
        Dim activity As String = String.Empty

        ' Only BaseException is caught and wrapped. The ArgumentNullException from validation,
        ' and any other exception, reach the caller unwrapped.
        Try

            ' validate
            If curveLabel Is Nothing Then Throw New System.ArgumentNullException("label")
            If xAxisReference Is Nothing Then Throw New System.ArgumentNullException("xAxis")
            If yAxisReference Is Nothing Then Throw New System.ArgumentNullException("yAxis")
            If drawingPane Is Nothing Then Throw New System.ArgumentNullException("drawingPane")

            activity = "instantiating"

            ' save the pane as the pane can change from the initial.
            Me._pane = drawingPane

            ' create a new Cord
            Me._cord = New Cord

            ' set the ignore missing option from the defaults
            Me._ignoreMissing = CurveDefaults.IgnoreMissing

            ' set the symbol.
            Me._symbol = New Symbol(Me._pane)

            ' set this new curves label
            Me._label = curveLabel

            ' save references to the x- and y-axes
            Me._xAxis = xAxisReference
            ' The axes are shared references, so several curves can draw against the same axis
            ' objects.
            Me._yAxis = yAxisReference

            ' set nothing at times of construction
            Me._x = Nothing
            ' The arrays start as Nothing, overriding the empty-array initializers. The XY
            ' overload assigns them right after this call, and CreateDefaultData fills any
            ' that stay Nothing.
            Me._y = Nothing

            ' set the curve type.
            Me._type = curveType

            ' Strip-chart setup must follow cord creation because the stylus takes the cord's
            ' line colour. ClearTimeSeries also needs the bookmark collection to exist,
            ' because it clears that collection first.
            If Me._type = CurveType.StripChart Then
                Me._stylus = New Stylus(Me._pane)
                Me._stylus.LineColor = Me._cord.LineColor
                Me._timeSeriesBookmarks = New TimeSeriesBookmarkCollection(Me)
                ' Allocates and fills the ring buffer, so points can be added as soon as
                ' construction ends.
                Me.ClearTimeSeries()
            End If

        Catch ex As BaseException
            ' The inner exception keeps the original failure, and the message names the
            ' runtime type and the step.
            Me._statusMessage = String.Format(System.Globalization.CultureInfo.CurrentCulture, _
                "{0} failed {1}", Me.GetType(), activity)
            Throw New BaseException(Me._statusMessage, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Instantiates a curve.
    ''' </summary>
    ''' <param name="curveLabel">Specifies the CORD label.</param>
    ''' <param name="xValues">Specifies the x values.</param>
    ''' <param name="yValues">Specifies the y values.</param>
    ''' <param name="xAxisReference">Specifies reference to the x-Axis.</param>
    ''' <param name="yAxisReference">Specifies reference to the y-Axis.</param>
    ''' <param name="drawingPane">Specifies reference to a this drawing pane.</param>
    Private Sub onInstantiate(ByVal curveLabel As String, ByVal xValues() As Double, ByVal yValues() As Double, ByVal xAxisReference As Axis, ByVal yAxisReference As Axis, ByVal drawingPane As Pane)

        Dim activity As String = String.Empty

        Try

            ' validate
            If curveLabel Is Nothing Then Throw New System.ArgumentNullException("label")
            If xAxisReference Is Nothing Then Throw New System.ArgumentNullException("xAxis")
            If yAxisReference Is Nothing Then Throw New System.ArgumentNullException("yAxis")
            If drawingPane Is Nothing Then Throw New System.ArgumentNullException("drawingPane")

            activity = "instantiating"

            ' The shared setup runs first because it sets _x and _y to Nothing, so assigning
            ' the arrays afterwards is what keeps them. Because it is called with XY, this
            ' path never creates strip-chart state.
            Call Me.onInstantiate(Curve.CurveType.XY, curveLabel, xAxisReference, yAxisReference, drawingPane)

            ' assigns the x data
            Me._x = xValues

            ' assigns the y data
            Me._y = yValues

        Catch ex As BaseException
            ' When the nested call has already wrapped a BaseException, this wraps it again,
            ' so the outermost message comes from this overload.
            Me._statusMessage = String.Format(System.Globalization.CultureInfo.CurrentCulture, _
                "{0} failed {1}", Me.GetType(), activity)
            Throw New BaseException(Me._statusMessage, ex)
        End Try

    End Sub

#End Region

#Region " UTILITIES"

    ''' <summary>
    ''' Returns an array of doubles.
    ''' </summary>
    ''' <param name="length">Specifies the length.</param>
    Private Shared Function makeDefaultArray(ByVal length As Integer) As Double()

        ' instantiate the x array
        Dim values(0 To length) As Double

        ' set the default values.
        Dim index As Integer
        ' The array declared above has length + 1 elements. This loop fills the first length
        ' of them with 1, 2, …, length, and the last stays 0. For length 3 the result is {1,
        ' 2, 3, 0}. Because PointCount takes the shorter array, pairing it with a 3-element
        ' array draws three points.
        For index = 0 To length - 1
            values(index) = index + 1
        Next

        Return values
    End Function

#End Region

#Region " TIME SERIES "

    ''' <summary>
    ''' Creates default data.
    ''' </summary>
    Friend Sub CreateDefaultData()

        ' Only XY curves use the x and y arrays. Strip charts draw from the ring buffer, so
        ' their arrays are left alone.
        If Me._type <> CurveType.StripChart Then

            ' check if X needs default data
            If Me._x Is Nothing Then
                ' check if we have y data already
                If Me._y Is Nothing Then
                    ' When both arrays are absent, x comes from the axis. y is then built
                    ' below from x's length, because by that check x is no longer Nothing.
                    Me._x = Me._xAxis.MakeDefaultArray()
                Else
                    ' y already exists, so x becomes the index sequence 1 to n matching y's
                    ' length.
                    Me._x = [Curve].makeDefaultArray(Me._y.Length)
                End If
            End If

            ' check if Y needs default data
            If Me._y Is Nothing Then
                ' check if we have x data already
                If Me._x Is Nothing Then
                    Me._y = Me._yAxis.MakeDefaultArray()
                Else
                    ' The mirror case: y becomes the sequence 1 to n matching x's length.
                    Me._y = [Curve].makeDefaultArray(Me._x.Length)
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Pans the time series chart and the scaling bar.
    ''' </summary>
    ''' <param name="bookmark">Specifies the bookmark that marks the start of the time series
    ''' to show.</param>
    ''' <param name="indexLeftShift">Specifies the number of indices to shift the
    ''' time series to the left - the export data direction.</param>
    ''' <remarks>
    ''' This function is useful in showing time series data of a pervious discrete period of time.
    ''' Saving this bookmark first and then running the chart after clearing it insures that
    ''' the pointer to the bookmark point will always be valid.
    ''' Typically, this is used to park the chart once it stops and pans to data
    ''' from some time ago.
    ''' </remarks>
    Public Sub PanTimeSeries(ByVal bookmark As TimeSeriesBookmark, ByVal indexLeftShift As Integer)

        ' Moves the read window, since drawStripChart starts count slots behind the pointer,
        ' so the chart shows data around the bookmark shifted left by indexLeftShift. With
        ' bookmark index 100, PointCount 600 and no shift, the pointer becomes 699 and the
        ' window covers slots 99 to 698. Each unit of shift moves the window one slot earlier.
        ' AddDataPoint writes at this pointer, and RestoreTimeSeries returns it to the slot
        ' after the newest point.
        Me._timeSeriesPointer = bookmark.FromPoint.Index + Me.PointCount - 1 - indexLeftShift
        ' A single subtraction wraps positions past the end. With length 1200, bookmark index
        ' 1000 and PointCount 600, the raw 1599 becomes 399.
        If Me._timeSeriesPointer >= Me._timeSeriesLength Then Me._timeSeriesPointer -= Me._timeSeriesLength

    End Sub

    ''' <summary>
    ''' Restores the time series pointer that was saved when this chart updated the time series pointer
    ''' since last updating with new data.
    ''' </summary>
    Public Sub RestoreTimeSeries()
        ' The keeper is updated only by AddDataPoint and ClearTimeSeries, so this undoes any
        ' PanTimeSeries since the last point or clear.
        Me._timeSeriesPointer = Me._timeSeriesPointerKeeper
    End Sub

    ''' <summary>
    ''' Scales the time series plots for a strip chart.
    ''' </summary>
    ''' <remarks>
    ''' Ensures that the timing slide-bar tracks the x-axis.
    ''' No action is taken if a Cartesian graph.
    ''' </remarks>
    Public Sub ScaleTimeSeriesAxis()

        ' The test is on the x-axis coordinate scale type, not on the curve type. Tick
        ' locations are set before tick values. SetValues receives the current pointer, which
        ' PanTimeSeries may have moved, together with the buffer.
        If Me._xAxis.CoordinateScale.Type = CoordinateScaleType.StripChart Then

            ' update tick locations
            Me._xAxis.MajorTick.SetLocations(Me._xAxis)
            ' update tick values
            Me._xAxis.MajorTick.SetValues(Me._xAxis, Me._timeSeriesPointer, Me._timeSeries)
        End If

    End Sub

    ''' <summary>
    ''' Sets the Cartesian plot data from the time series data.
    ''' </summary>
    ''' <param name="fromIndex">Specifies the first index to save.</param>
    ''' <param name="toIndex">Specifies the last index to save.</param>
    Public Sub SetCartesianTimeSeries(ByVal fromIndex As Integer, ByVal toIndex As Integer)

        ' Negative indexes count back from the end of the buffer, so with length 1200, -1
        ' becomes 1199.
        If fromIndex < 0 Then fromIndex += Me._timeSeriesLength
        If toIndex < 0 Then toIndex += Me._timeSeriesLength

        ' Both ends are inclusive. A non-positive length means the span wraps past the end:
        ' from 1150 to 49 gives 49 - 1150 + 1 = -1100, plus 1200 = 100 points, read as 1150 to
        ' 1199 and then 0 to 49. Equal indexes give one point, and a toIndex one below
        ' fromIndex gives the whole buffer.
        Dim length As Integer = toIndex - fromIndex + 1
        If length <= 0 Then
            length += Me._timeSeriesLength
        End If
        ' The new arrays replace the curve data. _pointCount is not reset, so a count set
        ' earlier through UpdateData still limits drawing.
        Me._x = New Double(0 To length - 1) {}
        Me._y = New Double(0 To length - 1) {}
        Dim index As Integer
        For index = 0 To length - 1
            ' x becomes the point's time in seconds and y its amplitude, which turns the
            ' stored strip-chart history into XY data.
            Me._x(index) = Me._timeSeries(fromIndex).Seconds
            Me._y(index) = Me._timeSeries(fromIndex).Y
            fromIndex += 1
            ' Reading wraps to slot 0 after the last slot, as it does in the strip-chart
            ' drawing loop.
            If fromIndex >= Me._timeSeriesLength Then
                fromIndex = 0
            End If
        Next index
    End Sub

#End Region

#Region " STRIP CHART "

    ''' <summary>
    ''' Returns the amplitude to charts.  For charts with stylus, the amplitude
    ''' is clipped by the axis limits so it will never be out of range.
    ''' </summary>
    Private Function getClippedTimeSeriesAmplitude() As Double
        ' Clamps the newest amplitude into the y-axis limits. With limits -1 and 1, an
        ' amplitude of 3 gives 1 and an amplitude of -5 gives -1.
        Dim amplitude As Double = Me._timeSeriesPoint.Y
        ' clip the amplitude first using the axis limits
        amplitude = Math.Max(amplitude, Me._yAxis.Min.Value)
        amplitude = Math.Min(amplitude, Me._yAxis.Max.Value)
        Return amplitude
    End Function

    ''' <summary>
    ''' Calculates the range of values of the time series using 
    ''' the time series.
    ''' 
    ''' </summary>
    ''' <remarks>calculates the min and max amplitude values to conform 
    ''' with the range of the data encompassed by the width of the 
    ''' chart time range.</remarks>
    Private Function getTimeSeriesAmplitudeRange() As RangeR

        ' get range of values using time series
        If Me._timeSeries Is Nothing Then Return RangeR.Unity

        Dim valueCount As Integer
        ' Without a screen range, every stored point counts. Otherwise the window is the same
        ' one that drawStripChart shows.
        If Me._xAxis.ScreenScaleRange Is Nothing Then
            valueCount = Me._timeSeriesCount
        Else
            valueCount = Convert.ToInt32(Math.Min(Me._xAxis.ScreenScaleRange.Range, Me._timeSeriesCount))
        End If

        ' exit if no value are to be included
        If valueCount = 0 Then Return RangeR.Unity

        ' set start point to evaluate min and max.
        Dim verifyPoint As Integer = Me._timeSeriesPointer - valueCount
        ' The first point of the window sits valueCount slots behind the write pointer,
        ' wrapped by adding the stored count as in drawStripChart. The loop below applies the
        ' modulus as it walks forward.
        If verifyPoint < 0 Then verifyPoint += Me._timeSeriesCount

        ' get the initial min and max
        Dim index As Integer
        Dim value As Double
        Dim initiated As Boolean
        Dim minAmplitude As Double
        Dim maxAmplitude As Double
        Dim point As TimeSeriesPointR

        ' handle the range point tags case separately
        If Me._useTimeSeriesTag Then

            ' get initial y values
            point = Me._timeSeries(verifyPoint)
            ' The first slot of the window seeds min and max. If no point carries the range
            ' tag, the result collapses to that single value.
            initiated = False
            value = point.Y
            minAmplitude = value
            maxAmplitude = value

            ' get min and max values
            For index = 0 To valueCount - 1

                ' handle the clamped verify point case
                verifyPoint = verifyPoint Mod Me._timeSeriesLength

                ' get the min and max values
                point = Me._timeSeries(verifyPoint)
                ' Non-range points are skipped until the first range-tagged point is found.
                ' That first point resets min and max to its own value, and later range points
                ' only extend them.
                If initiated Then
                    ' once the first range point is found, 
                    ' extend the range over all range points
                    If point.IsRangePoint Then
                        value = point.Y
                        ' Since min never exceeds max, a single value cannot both lower the
                        ' minimum and raise the maximum, so ElseIf is enough.
                        If value < minAmplitude Then
                            minAmplitude = value
                        ElseIf value > maxAmplitude Then
                            maxAmplitude = value
                        End If
                    End If
                ElseIf point.IsRangePoint Then
                    ' with first range point, initiate and reset 
                    ' the range limits
                    initiated = True
                    value = point.Y
                    minAmplitude = value
                    maxAmplitude = value
                End If
                ' Advances to the next slot; the modulus at the top of the loop wraps it.
                verifyPoint += 1

            Next index

        Else

            ' proceed without accounting for range point tags

            value = Me._timeSeries(verifyPoint).Y
            ' Every point in the window counts here, so values 3, 7 and 2 give the range 2 to
            ' 7.
            minAmplitude = value
            maxAmplitude = value
            ' get min and max values
            For index = 0 To valueCount - 1

                ' handle the clamped verify point case
                verifyPoint = verifyPoint Mod Me._timeSeriesLength

                ' get the min and max values
                value = Me._timeSeries(verifyPoint).Y
                If value < minAmplitude Then
                    minAmplitude = value
                ElseIf value > maxAmplitude Then
                    maxAmplitude = value
                End If
                verifyPoint += 1
            Next index
        End If

        ' return the min and max values.
        Return New RangeR(minAmplitude, maxAmplitude)

    End Function

    ''' <summary>
    ''' Calculates the range of values of the time series
    ''' using the time series.
    ''' 
    ''' </summary>
    ''' <remarks>
    ''' Calculates the min and max time values to conform with
    ''' the range of  data encompassed by the width of the chart
    ''' time range.
    ''' </remarks>
    Private Function getTimeSeriesTimeRange() As RangeR

        If Me._timeSeries Is Nothing Then Return RangeR.Unity

        Dim valueCount As Integer
        ' Uses the same window width as drawStripChart. At least two points are needed to span
        ' a time interval.
        valueCount = Convert.ToInt32(Math.Min(Me._xAxis.ScreenScaleRange.Range, Me._timeSeriesCount))

        ' exit if not enough values
        If valueCount < 2 Then Return RangeR.Unity

        ' get the start and end index of the end values
        '   verifyPointEnd --pointing to the last time
        '                    series point added.  This 
        '                    point is set to the origin.
        '   verifyPointStart --pointing to the first
        '                    series point added in the
        '                    time window valueCount.
        Dim verifyPointEnd As Integer = Me._timeSeriesPointer - 1
        ' The end slot is the newest point, one behind the write pointer. Wrapping by the
        ' stored count sends pointer 0 of a full 1200-slot buffer to slot 1199.
        If verifyPointEnd < 0 Then verifyPointEnd += Me._timeSeriesCount
        Dim verifyPointStart As Integer = Me._timeSeriesPointer - valueCount
        If verifyPointStart < 0 Then verifyPointStart += Me._timeSeriesCount

        ' get the initial min and max
        Dim startTime As Double = Me._timeSeries(verifyPointStart).Seconds
        ' Times are taken in seconds from the points at the two ends of the window.
        Dim endTime As Double = Me._timeSeries(verifyPointEnd).Seconds

        ' expand the range to cover the entire chart
        Dim extension As Double = endTime - startTime

        ' this is a branch point
        If Me._xAxis.ScreenScaleRange.Range > Me._timeSeriesCount Then

            ' the entire time series array is shown
            extension *= Me._xAxis.ScreenScaleRange.Range / Me._timeSeriesCount
            ' When the screen range is wider than the number of stored points, the span is
            ' scaled up by their ratio and the start is moved back, so the time axis fills the
            ' whole width at the observed spacing. With a 600-unit range, 200 points, a start
            ' of 10 s and an end of 30 s, the extension becomes 20 × 3 = 60 and the start
            ' becomes -30 s.
            startTime = endTime - extension

        End If

        ' Returns the start then the end time. With no buffer or fewer than two points, Unity
        ' was returned earlier instead.
        Return New RangeR(startTime, endTime)
    End Function

#End Region

End Class

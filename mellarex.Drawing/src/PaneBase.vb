Option Explicit On
Option Strict On

''' <summary>
''' Pane is the basic object of a chart.  It is essentially a rectangular
''' area on the screen that contains a <see cref="Title" />,
''' an X and Y <see cref="Axis" />, and any number of
''' <see cref="Curve" /> objects, as well as optional
''' <see cref="TextBox" /> objects.
''' </summary>
''' <remarks></remarks>
Public MustInherit Class Pane

    Implements IDisposable

#Region " FIELDS "

    ''' <summary>
    ''' Arrows added through AddArrow. Dispose only drops this reference; it never disposes the
    ''' individual arrows.
    ''' </summary>
    Private _arrows As ArrowCollection
    ''' <summary>
    ''' Every axis added through AddAxis lives here, including one whose X, Y or Y2 shortcut was
    ''' later replaced by a newer axis of the same type. Rescale, ResetAutoScale and SetAxisArea all
    ''' work over this whole collection.
    ''' </summary>
    Private _axes As AxisCollection
    ''' <summary>
    ''' Painted over _axisArea by DrawFrames after the pane frame, so its fill covers the pane frame
    ''' inside the axis area.
    ''' </summary>
    Private _axisFrame As Frame
    ''' <summary>
    ''' Computed only by SetAxisArea. Until that runs it is the default empty rectangle, and both
    ''' DrawFrames and the AxisFraction transform read it as it stands.
    ''' </summary>
    Private _axisArea As RectangleF
    ''' <summary>
    ''' Divisor in GetScaleFactor. A larger base dimension gives a smaller scale factor for the same
    ''' pane size.
    ''' </summary>
    Private _baseDimension As Double
    Private _curves As CurveCollection
    ''' <summary>
    ''' Set only by SetDrawArea from _paneArea, the margins and _scaleFactor. SetAxisArea starts
    ''' from it and hands it to the legend for placement.
    ''' </summary>
    Private _drawArea As RectangleF
    ''' <summary>
    ''' Replaced with four equal sides whenever InnerGap is set, so a custom value given through
    ''' DrawAreaMargins lasts only until the next InnerGap assignment.
    ''' </summary>
    Private _drawAreaMargins As MarginsF
    Private _innerGap As Single
    ''' <summary>
    ''' Handed to the axis collection on every Rescale; see PlanarRangeR.GetRange for how a flag of
    ''' this name skips leading points.
    ''' </summary>
    Private _ignoreInitial As Boolean
    Private _visible As Boolean = True
    Private _legend As Legend
    ''' <summary>
    ''' Used only by SetSize, where it is subtracted unscaled from every side of the client
    ''' rectangle, in that rectangle's own units.
    ''' </summary>
    Private _OuterGap As Single
    Private _paneFrame As Frame
    Private _paneArea As RectangleF
    ''' <summary>
    ''' Nothing in this class computes it. It stays zero until a derived class assigns ScaleFactor,
    ''' typically from GetScaleFactor, and SetDrawArea and SetAxisArea both read it.
    ''' </summary>
    Private _scaleFactor As Double
    ''' <summary>
    ''' Written by onInstantiate when construction fails, and otherwise only through the
    ''' StatusMessage property.
    ''' </summary>
    Private _statusMessage As String = String.Empty
    Private _textBoxes As TextBoxCollection
    Private _title As Title
    ''' <summary>
    ''' Shortcut to the most recent X axis added through AddAxis. It stays Nothing until one is
    ''' added, and generalTransform dereferences it for both scale frames.
    ''' </summary>
    Private _xAxis As Axis
    ''' <summary>
    ''' Shortcut to the most recent Y axis from AddAxis, used by the AxisXYScale transform.
    ''' </summary>
    Private _yAxis As Axis
    ''' <summary>
    ''' Shortcut to the most recent Y2 axis from AddAxis, used by the AxisXY2Scale transform.
    ''' </summary>
    Private _y2Axis As Axis

#End Region

#Region " ENUM CLASSES "

    ''' <summary>
    ''' Structure used to indicate the frames of reference
    ''' </summary>
    ''' <remarks>
    ''' Coordinates can be expressed relative to different references.  For
    ''' example, the Pane.Draw method requires a flag to indicates if there
    ''' coordinates are in screen pixels or in fractions of the
    ''' Pane.PaneRectangle.  Most of the Draw methods of the associated
    ''' Primitive objects use a flag to tell if the x-y data is
    ''' to be interpreted as screen coordinates, or in user scale coordinates
    ''' (which are resolved to screen coordinates with a call to the
    ''' Scale.Transform method).
    ''' </remarks>
    Public Enum CoordinateFrameType

        ''' <summary>
        ''' values can be interpreted as values
        ''' that span 0 to 1 across the axis rectangle
        ''' </summary>
        AxisFraction

        ''' <summary>
        ''' values represent fractional coordinates within
        ''' <see cref="Pane.PaneArea"></see>
        ''' </summary>
        PaneFraction

        ''' <summary>
        ''' values represent user-scale coordinates relative to the
        ''' <see cref="Axis">X and Y Axis</see> scales
        ''' </summary>
        AxisXYScale

        ''' <summary>
        ''' values represent user-scale coordinates
        ''' relative to the <see cref="Axis">X and Y2 Axis</see> scales
        ''' </summary>
        AxisXY2Scale

    End Enum

#End Region

#Region " ABSTRACT MEMBERS "

    ''' <summary>
    ''' Draws the pane.
    ''' </summary>
    ''' <param name="graphicsDevice">
    ''' A graphic device object to be drawn into.  This is normally e.Graphics
    ''' from the PaintEventArgs argument to the Paint() method.
    ''' </param>
    Public MustOverride Sub Draw(ByVal graphicsDevice As System.Drawing.Graphics)

    ''' <summary>
    ''' Prints the pane into the specified area.
    ''' </summary>
    ''' <param name="graphicsDevice">A graphic device object to be drawn into.</param>
    ''' <param name="printArea">The area to print into.</param>
    Public MustOverride Sub Print(ByVal graphicsDevice As System.Drawing.Graphics, ByVal printArea As RectangleF)

#End Region

#Region " CONSTRUCTION AND DESTRUCTION "

    ''' <summary>
    ''' construct with a unit drawing area
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub New()
        ' A unit rectangle at the origin, so PaneFraction coordinates map onto themselves until
        ' PaneArea or SetSize supplies a real area.
        Me.onInstantiate(New RectangleF(0.0F, 0.0F, 1.0F, 1.0F))
    End Sub

    ''' <summary>
    ''' construct from a drawing area
    ''' </summary>
    ''' <param name="chartArea">rectangle that contains the chart.  This can be in
    ''' screen coordinates (pixels), page coordinates (inches), or any other
    ''' consistent coordinate system</param>
    ''' <remarks></remarks>
    Protected Sub New(ByVal chartArea As RectangleF)
        ' No validation is done on the rectangle; a zero or negative size is stored as given.
        Me.onInstantiate(chartArea)
    End Sub

    ''' <summary>
    ''' construct from another design
    ''' </summary>
    ''' <param name="model"></param>
    ''' <remarks></remarks>
    Protected Sub New(ByVal model As Pane)
        ' The null check comes before any field of the model is read, so a missing model raises
        ' ArgumentNullException rather than a NullReferenceException.
        If Not (model Is Nothing) Then
            Me._visible = model._visible
            Me._paneArea = model._paneArea

            ' Every part is taken through the model's own Copy method. A model whose parts were
            ' cleared by Dispose would therefore fail here on a Nothing reference, so the model
            ' must not have been disposed.
            Me._axes = model._axes.Copy
            Me._legend = model._legend.Copy
            Me._curves = model._curves.Copy
            Me._textBoxes = model._textBoxes.Copy
            Me._arrows = model._arrows.Copy
            Me._title = model._title.Copy
            Me._paneFrame = model._paneFrame.Copy
            Me._axisFrame = model._axisFrame.Copy

            ' The axis collection copy is shallow, so the X, Y and Y2 shortcuts are the model's
            ' own axes, which the copied collection holds.
            Me._xAxis = model._xAxis
            Me._yAxis = model._yAxis
            Me._y2Axis = model._y2Axis

            ' Only the fields assigned in this block come from the model. The scale factor,
            ' the status message and the computed draw and axis areas keep their defaults.
            ' onInstantiate is not called on this path.
            Me._drawAreaMargins = model._drawAreaMargins
            Me._ignoreInitial = model._ignoreInitial
            Me._baseDimension = model._baseDimension
            Me._innerGap = model._innerGap
            Me._OuterGap = model._OuterGap
        Else
            Throw New ArgumentNullException("model")
        End If
    End Sub

#Region " I Disposable Support "

    ''' <summary>
    ''' Set once by the first Dispose call; after that, further calls do nothing.
    ''' </summary>
    Private disposed As Boolean
    ''' <summary>
    ''' Releases the Unmanaged resources used by the Control and optionally releases
    ''' the Managed resources.
    ''' </summary>
    ''' <param name="disposing">true to release both managed and unmanaged resources; 
    ''' false to release only unmanaged resources.</param>
    ''' <remarks></remarks>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' The guard makes Dispose idempotent, so calling Dispose twice, or the finalizer running
        ' after Dispose, does not dispose the frames, legend or title a second time.
        If Not Me.disposed Then
            ' Only the explicit Dispose path touches managed objects. The finalizer path passes
            ' False and just marks the instance as disposed.
            If disposing Then
                ' Release the managed resources.
                Me._arrows = Nothing
                ' Collections are dropped, not disposed; their items are released only when
                ' nothing else references them.
                Me._axes = Nothing
                Me._curves = Nothing
                Me._textBoxes = Nothing
                'dispose of things.
                If Not Me._axisFrame Is Nothing Then
                    ' Each disposable part is tested for Nothing first, so a pane whose Title or
                    ' PaneFrame was set to Nothing through its property can still be disposed.
                    Me._axisFrame.Dispose()
                    Me._axisFrame = Nothing
                End If
                If Not Me._legend Is Nothing Then
                    Me._legend.Dispose()
                    Me._legend = Nothing
                End If
                If Not Me._paneFrame Is Nothing Then
                    Me._paneFrame.Dispose()
                    Me._paneFrame = Nothing
                End If
                If Not Me._title Is Nothing Then
                    Me._title.Dispose()
                    Me._title = Nothing
                End If

                ' Suppressing finalization here, inside the disposing branch, means only an
                ' explicit Dispose removes the instance from the finalization queue.
                System.GC.SuppressFinalize(Me)
            End If
            ' Marked on both paths, so a later Dispose(True) after finalization would skip all
            ' cleanup.
            Me.disposed = True
        End If
    End Sub

    ''' <summary>
    ''' Must be Overridable for the Finalize method to call Dispose(ByVal disposing As Boolean).
    ''' </summary>
    ''' <remarks>Finalize added. Do not change or move this method or its comment.</remarks>
    Protected Overrides Sub Finalize()
        ' Passes False so that managed parts, which may already have been collected, are not
        ' touched during finalization.
        Me.Dispose(False)
        MyBase.Finalize()
    End Sub

    ''' <summary>
    ''' Releases all resources used by the <see cref="Pane"></see> 
    ''' </summary>
    ''' <remarks>
    ''' This method calls the Protected Overridable Overloads 
    ''' Sub Dispose(ByVal disposing As Boolean) method.
    ''' </remarks>
    Public Overloads Sub Dispose() Implements System.IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in 
        ' Dispose(ByVal disposing As Boolean) above.
        Me.Dispose(True)
        ' This object will be cleaned up by the Dispose method.
        ' Therefore, you should call GC.SupressFinalize to
        ' take this object off the finalization Queue 
        ' and prevent finalization code for this object
        ' from executing a second time.
        '
    End Sub

#End Region

    ''' <summary>
    ''' do actual construction here
    ''' </summary>
    ''' <param name="chartArea"></param>
    ''' <remarks></remarks>
    Private Sub onInstantiate(ByVal chartArea As RectangleF)

        ' Names the step in progress, so that a failure message can say which step failed.
        Dim activity As String
        Try

            ' Set before any work, so the Catch block always has a value to report.
            activity = "instantiating"

            ' just setup default stuff

            ' save the area
            Me._paneArea = chartArea

            ' Make a new axis group
            Me._axes = New AxisCollection(Me)

            ' Make a new legend
            Me._legend = New Legend(Me)

            ' Make a new curve group
            Me._curves = New CurveCollection(Me)

            ' Make a new textBox group
            Me._textBoxes = New TextBoxCollection(Me)

            ' Make a new arrow group
            Me._arrows = New ArrowCollection

            ' The title starts with empty text and is bound to this pane, like the collections and
            ' legend created above.
            Me._title = New Title(String.Empty, Me)

            ' The default is read once, here. Changing ScaleDefaults later does not affect panes
            ' that already exist.
            Me._ignoreInitial = ScaleDefaults.IgnoreInitial

            ' create the pane Frame
            Me._paneFrame = New Drawing.Frame
            ' Both frames copy the PaneDefaults values at construction time, so later edits to
            ' PaneDefaults reach only panes built afterwards.
            Me._paneFrame.IsOutline = PaneDefaults.Framed
            Me._paneFrame.Filled = PaneDefaults.Filled
            ' A frame is shown when it is either filled or outlined. With both defaults set to
            ' false it is hidden, for example.
            Me._paneFrame.Visible = PaneDefaults.Filled Or PaneDefaults.Framed

            Me._paneFrame.LineColor = PaneDefaults.FrameLineColor
            Me._paneFrame.LineWidth = PaneDefaults.FrameLineWidth
            Me._paneFrame.FillColor = PaneDefaults.FrameFillColor

            ' create the axis Frame
            Me._axisFrame = New Drawing.Frame
            Me._axisFrame.IsOutline = PaneDefaults.Framed
            Me._axisFrame.Filled = PaneDefaults.Filled
            Me._axisFrame.Visible = PaneDefaults.Filled Or PaneDefaults.Framed

            Me._axisFrame.LineColor = PaneDefaults.FrameLineColor
            Me._axisFrame.LineWidth = PaneDefaults.FrameLineWidth
            ' The axis frame is given the same default settings as the pane frame; the two can be
            ' changed independently through AxisFrame and PaneFrame.
            Me._axisFrame.FillColor = PaneDefaults.FrameFillColor


            ' default base dimension to 8 inches
            Me._baseDimension = PaneDefaults.BaseDimension

            ' default chart inner gap
            Me._innerGap = PaneDefaults.InnerGap

            ' default chart outer gap
            Me._OuterGap = PaneDefaults.OuterGap
            ' All four draw-area margins equal the inner gap, which is the same rule the InnerGap
            ' setter applies. With the default of 4, each side is 4 before scaling.
            Me._drawAreaMargins = New MarginsF(Me._innerGap, _
                                               Me._innerGap, _
                                               Me._innerGap, _
                                               Me._innerGap)

        Catch ex As BaseException
            ' Produces a message such as "<type name> failed instantiating", keeps it in
            ' StatusMessage, and rethrows it with the original error as the inner exception. Only
            ' BaseException is caught; other exceptions pass through unwrapped.
            Me._statusMessage = String.Format(System.Globalization.CultureInfo.CurrentCulture, "{0} failed {1}", Me.GetType, activity)
            Throw New BaseException(_statusMessage, ex)
        End Try

    End Sub

#End Region

#Region " MEMBERS "

    ''' <summary>
    ''' Add a new arrow to the Chart at the specified location.
    ''' </summary>
    ''' <param name="lineColor">Color of the arrow shaft</param>
    ''' <param name="arrowheadSize">total width of the arrowhead, in screen
    ''' Points (pixels)</param>
    ''' <param name="x1">X-coordinate for the tail</param>
    ''' <param name="y1">Y-coordinate for the tail</param>
    ''' <param name="x2">X-coordinate for the head</param>
    ''' <param name="y2">Y-coordinate for the head</param>
    ''' <returns>A <see cref="Arrow"></see> object for the the added arrow</returns>
    ''' <remarks></remarks>
    Public Function AddArrow(ByVal lineColor As Color, _
                             ByVal arrowheadSize As Single, _
                             ByVal x1 As Single, _
                             ByVal y1 As Single, _
                             ByVal x2 As Single, _
                             ByVal y2 As Single) As Drawing.Arrow

        ' The arrow is built with this pane as its owner, and the coordinates are passed on
        ' unchanged; how they are read is up to Arrow.
        Dim arrow As Arrow = New Drawing.Arrow( _
                lineColor, arrowheadSize, x1, y1, x2, y2, Me)

        Me._arrows.Add(arrow)
        ' The same instance that was stored is returned, so changes the caller makes to it show up
        ' on the chart.
        Return arrow

    End Function

    ''' <summary>
    ''' Add a new axis to the Chart.
    ''' </summary>
    ''' <param name="caption">The Label for the axis, displayed in the center
    ''' of the axis in the non-typical orientation</param>
    ''' <param name="axisType">Specifies the axis type: X, Y, or Y2</param>
    ''' <returns>A <see cref="Axis"></see> object for the the added axis</returns>
    ''' <remarks></remarks>
    Public Function AddAxis(ByVal caption As String, _
                            ByVal axisType As Axis.AxisType) _
                            As Drawing.Axis

        ' A Nothing caption raises ArgumentNullException before any axis is created, so the
        ' collection and the shortcuts stay unchanged.
        If Not (caption Is Nothing) Then
            Dim theAxis As Axis = New Axis(caption, axisType, Me)
            Me._axes.Add(theAxis)
            ' Adding a second axis of a type replaces the shortcut, so transforms then use the
            ' newer axis while both remain in _axes. A type not matched by these cases is added to
            ' the collection but gets no shortcut.
            Select Case axisType
                Case Axis.AxisType.X
                    Me._xAxis = theAxis
                Case Axis.AxisType.Y
                    Me._yAxis = theAxis
                Case Axis.AxisType.Y2
                    Me._y2Axis = theAxis
            End Select
            Return theAxis
        Else
            Throw New ArgumentNullException("caption")
        End If

    End Function

    ''' <summary>
    ''' Add a new curve to the Chart, empty of data.
    ''' </summary>
    ''' <param name="type">type of curve.</param>
    ''' <param name="label">label of the Curve (for Legend display)</param>
    ''' <param name="xAxis">Reference to the <see cref="Axis"></see>
    ''' to be used as the ordinal (X) scale</param>
    ''' <param name="yAxis">Reference to the <see cref="Axis"></see>
    ''' to be used as the abscissa (Y or Y2) scale</param>
    ''' <returns>A <see cref="Curve"></see> object for the the added curve</returns>
    ''' <remarks>A Curve consists of a <see cref="Line"></see> and a <see cref="Symbol"></see>.
    ''' The definition of X and Y are somewhat arbitrary, and can be interchanged in most cases.</remarks>
    Public Function AddCurve(ByVal type As Curve.CurveType, _
                             ByVal label As String, _
                             ByVal xAxis As Axis, _
                             ByVal yAxis As Axis) As Drawing.Curve

        ' The label is checked first, then each axis. Every check runs before the curve is built,
        ' so a failure leaves the curve collection unchanged.
        If Not (label Is Nothing) Then
            If xAxis Is Nothing Then
                Throw New ArgumentNullException("xAxis")
            End If
            If yAxis Is Nothing Then
                Throw New ArgumentNullException("yAxis")
            End If
            ' The curve is created with this pane as owner and added in the order of calls; the
            ' collection order is the order in which curves were added.
            Dim curve As Curve = New Curve(type, label, xAxis, yAxis, Me)
            Me._curves.Add(curve)
            Return curve
        Else
            Throw New ArgumentNullException("label")
        End If

    End Function

    ''' <summary>
    ''' Add a new curve to the Chart, filled <paramref name="type"></paramref>
    ''' of curve defined by the specified arrays of data.
    ''' </summary>
    ''' <param name="type">type of curve.</param>
    ''' <param name="label">label of the Curve (for Legend display)</param>
    ''' <param name="lineColor">color to use for the data points and line</param>
    ''' <param name="symbolShape">type of symbol to use</param>
    ''' <param name="xAxis">Reference to the <see cref="Axis"></see>
    ''' to be used as the ordinal (X) scale</param>
    ''' <param name="yAxis">Reference to the <see cref="Axis"></see>
    ''' to be used as the abscissa (Y or Y2) scale</param>
    ''' <returns>A <see cref="Curve"></see> object for the the added curve</returns>
    ''' <remarks>A Curve consists of a <see cref="Line"></see> and a <see cref="Symbol"></see>.
    ''' The definition of X and Y are somewhat arbitrary, and can be interchanged
    ''' in most cases.</remarks>
    Public Function AddCurve(ByVal type As Curve.CurveType, _
                             ByVal label As String, _
                             ByVal lineColor As Color, _
                             ByVal symbolShape As Symbol.ShapeType, _
                             ByVal xAxis As Axis, _
                             ByVal yAxis As Axis) As Drawing.Curve

        ' Same argument checks, in the same order, as the overload without colour and shape.
        If Not (label Is Nothing) Then
            If xAxis Is Nothing Then
                Throw New ArgumentNullException("xAxis")
            End If
            If yAxis Is Nothing Then
                Throw New ArgumentNullException("yAxis")
            End If

            ' The caller's colour overrides the line and symbol colours the curve chose by itself,
            ' and the shape overrides its default symbol shape. This is done before the curve is
            ' added to the collection.
            Dim curve As Curve = New Curve(type, label, xAxis, yAxis, Me)

            ' and set the default colors
            curve.Cord.LineColor = lineColor
            curve.Symbol.LineColor = lineColor
            curve.Symbol.Shape = symbolShape

            Me._curves.Add(curve)
            Return curve
        Else
            Throw New ArgumentNullException("label")
        End If

    End Function

    ''' <summary>
    ''' Add a new curve to the Chart, filled with a <b>Line</b> curve type
    ''' defined by the specified arrays of data.
    ''' </summary>
    ''' <param name="label">label of the Curve (for Legend display)</param>
    ''' <param name="x">A array of double precision floating point numbers that define
    ''' the ordinal (X) axis values</param>
    ''' <param name="y">y A array of double precision floating point numbers that define
    ''' the abscissa (Y) axis values</param>
    ''' <param name="lineColor">Color to use for the data points and line</param>
    ''' <param name="symbolShape">The <see cref="Symbol"></see> shape</param>
    ''' <param name="xAxis">Reference to the <see cref="Axis"></see>
    ''' to be used as the ordinal (X) scale</param>
    ''' <param name="yAxis">Reference to the <see cref="Axis"></see>
    ''' to be used as the abscissa (Y) scale</param>
    ''' <returns>A <see cref="Curve"></see> object for the the added curve</returns>
    ''' <remarks>
    ''' A Curve consists of a <see cref="Line"></see> and a <see cref="Symbol"></see>.
    ''' </remarks>
    Public Function AddCurve(ByVal label As String, _
                             ByVal x As Double(), _
                             ByVal y As Double(), _
                             ByVal lineColor As Color, _
                             ByVal symbolShape As Symbol.ShapeType, _
                             ByVal xAxis As Axis, _
                             ByVal yAxis As Axis) As Drawing.Curve

        ' The data arrays are checked before the label and the axes here, so with several Nothing
        ' arguments the exception names x first.
        If x Is Nothing Then
            Throw New ArgumentNullException("x")
        End If
        If y Is Nothing Then
            Throw New ArgumentNullException("y")
        End If
        If label Is Nothing Then
            Throw New ArgumentNullException("label")
        End If
        If xAxis Is Nothing Then
            Throw New ArgumentNullException("xAxis")
        End If
        If yAxis Is Nothing Then
            Throw New ArgumentNullException("yAxis")
        End If

        ' This overload always builds the curve from the data arrays, with no CurveType argument;
        ' the arrays are passed to Curve as given.
        Dim curve As Curve = New Curve(label, x, y, xAxis, yAxis, Me)

        ' and set the default colors
        curve.Cord.LineColor = lineColor
        ' Symbol and line share one colour, so a point and its connecting line always match when
        ' added this way.
        curve.Symbol.LineColor = lineColor
        curve.Symbol.Shape = symbolShape
        Me._curves.Add(curve)

        Return curve

    End Function

    ''' <summary>
    ''' Add a text box to the Chart at the specified location.
    ''' </summary>
    ''' <param name="text">The <see cref="TextBox.Text"></see> for the TextBox</param>
    ''' <param name="x">The X location to place the TextBox</param>
    ''' <param name="y">The Y location to place the TextBox</param>
    ''' <returns>A <see cref="TextBox"></see> object for the the added text box</returns>
    ''' <remarks></remarks>
    Friend Function AddTextBox(ByVal text As String, _
                               ByVal x As Single, _
                               ByVal y As Single) As Drawing.TextBox

        ' A Nothing text raises ArgumentNullException. An empty string is accepted and stored.
        If Not (text Is Nothing) Then
            Dim textBox As TextBox
            textBox = New TextBox(text, x, y, Me)
            Me._textBoxes.Add(textBox)
            Return textBox
        Else
            Throw New ArgumentNullException("text")
        End If

    End Function

    ''' <summary>
    ''' Draw the Frames that represent the Pane.
    ''' </summary>
    ''' <param name="graphicsDevice">
    ''' A graphic device object to be drawn into.  This is normally e.Graphics
    ''' from the PaintEventArgs argument to the Paint() method.
    ''' </param>
    ''' <remarks>
    ''' Draws two filled rectangles that represent
    ''' The Pane area and the area enclosed by the Axis.
    ''' </remarks>
    Protected Sub DrawFrames(ByVal graphicsDevice As System.Drawing.Graphics)

        ' Drawing requires a device; a missing one raises ArgumentNullException before the clip is
        ' changed.
        If Not (graphicsDevice Is Nothing) Then

            ' clip to the pane area
            graphicsDevice.SetClip(Me._paneArea)

            ' The clip set above stays on the device after this method returns, so anything drawn
            ' afterwards on the same device is clipped to the pane area as well.
            Me._paneFrame.Draw(graphicsDevice, Me._paneArea)

            ' then the axis area
            Me._axisFrame.Draw(graphicsDevice, Me._axisArea)
        Else
            Throw New ArgumentNullException("graphicsDevice")
        End If

    End Sub

    '''<summary>
    '''This is a generalized coordinate transform, for several frames.
    '''</summary>
    '''<param name="userPoint">The client to be transformed</param>
    '''<param name="coordinateFrame">A transform code denoting the source and
    '''target coordinate systems.</param>
    '''<return> 
    ''' Returns a <see cref="PointF"></see> representing the position in the target coordinate system.
    ''' </return>
    ''' 
    Friend Function generalTransform(ByVal userPoint As PointF, ByVal coordinateFrame As CoordinateFrameType) As PointF

        ' Starts at (0,0); every branch below assigns both coordinates.
        Dim point As New PointF()

        ' Branches by frame type. The X and Y results are always in the device units of the pane
        ' and axis rectangles.
        If (coordinateFrame = CoordinateFrameType.AxisFraction) Then

            ' This is the TRUE relative axis data, going from 0.0 to 1.0 across the axis rect
            ' IMPORTANT: y data is bottom to top, so that data.y = 0.0 is the bottom and 1.0
            ' is the top!

            point.X = _axisArea.Left + userPoint.X * _axisArea.Width
            ' Both coordinates are offset from the axis area's left and top edges. With the axis
            ' area at (100,50), size 400 by 200, the point (0.5,0.25) becomes (300,100).
            point.Y = _axisArea.Top + userPoint.Y * _axisArea.Height

        ElseIf (coordinateFrame = CoordinateFrameType.AxisXYScale) Then

            ' only x and y are used as X and Y coordinates respectively
            ' Therefore scale the x-y data based on the x and y scales

            point.X = _xAxis.Transform(userPoint.X)
            ' Requires AddAxis to have created an X and a Y axis beforehand; otherwise the
            ' shortcut is Nothing and the call fails with a NullReferenceException.
            point.Y = _yAxis.Transform(userPoint.Y)

        ElseIf (coordinateFrame = CoordinateFrameType.AxisXY2Scale) Then
            '
            ' x1 and y2 are used as X and Y2 scales
            '
            point.X = _xAxis.Transform(userPoint.X)
            ' X still comes from the X axis and only the vertical value uses the Y2 axis, which
            ' must also have been added through AddAxis.
            point.Y = _y2Axis.Transform(userPoint.Y)

        ElseIf (coordinateFrame = CoordinateFrameType.PaneFraction) Then
            '
            ' This is the relative data within the pane Rectangle
            '
            point.X = _paneArea.Left + userPoint.X * _paneArea.Width
            ' Same arithmetic as AxisFraction but over the whole pane area. With the pane at
            ' (0,0), size 800 by 600, the point (0.5,0.5) becomes (400,300).
            point.Y = _paneArea.Top + userPoint.Y * _paneArea.Height
        Else
            '
            ' This is the default screen point based data
            '
            point.X = userPoint.X
            ' Only a value outside the four named frame types reaches this branch; the point is
            ' returned unchanged.
            point.Y = userPoint.Y
        End If

        Return point

    End Function

    ''' <summary>
    ''' Get the scaling factor for graphic rendering.
    ''' </summary>
    ''' <param name="graphicsDevice">
    ''' A graphic device object to be drawn into.  This is normally e.Graphics
    ''' from the PaintEventArgs argument to the Paint() method.
    ''' </param>
    ''' <returns>The scaling factor to use for this rendering</returns>
    ''' <remarks>This method is typically called at the beginning of the
    ''' Draw method.</remarks>
    Protected Function GetScaleFactor(ByVal graphicsDevice As System.Drawing.Graphics) As Double

        ' A missing device raises ArgumentNullException; nothing on the pane is changed by this
        ' method.
        If Not (graphicsDevice Is Nothing) Then
            Dim scale1 As Double
            Dim scale2 As Double

            ' get the scale factor based on the screen resolution
            ' and the relative size of this chart
            If (graphicsDevice.DpiX > 150.0) Then

                ' assume that screen resolution is very high (>150 dots per inch)
                ' therefore, render graphics without needing to scale up
                scale1 = 0.01 * Me._paneArea.Width
                ' Devices above 150 dpi use fixed fractions of the pane size instead of dividing
                ' by resolution. An 800 by 600 pane gives scale1 = 8 and scale2 = 6.
                scale2 = 0.01 * Me._paneArea.Height

            Else

                ' low screen resolution, so scale graphics to make them visible
                scale1 = Me._paneArea.Width / graphicsDevice.DpiX
                ' These divisions give the pane size in inches. For an 800 by 600 pane at 96 dpi,
                ' scale1 = 8.333 and scale2 = 6.25.
                scale2 = Me._paneArea.Height / graphicsDevice.DpiY

            End If

            ' Caps the width term at MaxAspectRatio times the height term. With the 96 dpi
            ' numbers, min(8.333, 6.25 × 2 = 12.5) keeps 8.333; a very wide, short pane would be
            ' held to twice its height term.
            scale1 = Math.Min(scale1, scale2 * PaneDefaults.MaxAspectRatio)

            ' Divides by the base dimension and never returns less than MinScaleFactor. Continuing
            ' the example, 8.333 / 8 = 1.0417, which is above the 0.1 floor. The caller is
            ' expected to store the result in ScaleFactor.
            Return Math.Max(scale1 / Me._baseDimension, PaneDefaults.MinScaleFactor)

        Else
            Throw New ArgumentNullException("graphicsDevice")
        End If

    End Function

    ''' <summary>
    ''' Rescale all the axes for this pane
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Rescale()

        ' update all scales (unless they are manually set)
        Me._axes.Rescale(Me._curves, Me._ignoreInitial)

    End Sub

    ''' <summary>
    ''' Reset the Auto Scaling ranges and Rescale the Pane.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub ResetAutoScale()

        ' Reset the scales back to Auto mode
        For Each theAxis As Axis In Me._axes
            ' Every axis is switched back to automatic scaling before Rescale runs, so the new
            ' ranges are recalculated from the curve data for all axes.
            theAxis.AutoScale = True
        Next theAxis

        ' re-calculate the scale ranges
        Me.Rescale()

    End Sub

    ''' <summary>
    ''' Set the locations of the axes and curves within the pane.
    ''' </summary>
    ''' <param name="graphicsDevice">
    ''' A graphic device object to be drawn into.  This is normally e.Graphics
    ''' from the PaintEventArgs argument to the Paint() method.
    ''' </param>
    ''' <remarks>
    ''' This method is primarily used by the Draw method to set the axis
    ''' and curve locations.  This method adjusts <see cref="Pane.AxisArea"></see>,
    ''' and the <see cref="Axis.Scale"></see> screen area to reflect the current
    ''' size of this pane.
    ''' </remarks>
    Protected Sub SetAxisArea(ByVal graphicsDevice As System.Drawing.Graphics)
        ' A missing device raises ArgumentNullException before any area is touched, leaving the
        ' previous axis area in place.
        If Not (graphicsDevice Is Nothing) Then

            ' Reset the Chart Rectangle to the original area
            ' (just inside the OuterGap)
            Me._axisArea = Me._drawArea

            ' Shrink the chart rectangle for the Axis Titles and Tic Labels
            ' for this Chart object and all embedded Chart objects
            Me._axisArea = Me._axes.GetAxisArea(graphicsDevice, Me._scaleFactor, Me._axisArea)

            ' Shrink the chart rectangle for the Chart Title
            Me._axisArea = Me._title.getAxisArea(graphicsDevice, Me._scaleFactor, Me._axisArea)

            ' Shrink the chart rectangle for the Curve lines and Symbols
            ' for this Chart object and all embedded Chart objects
            Me._axisArea = Me._curves.GetAxisArea(Me._scaleFactor, Me._axisArea)

            ' Shrink the chart rectangle for the Legend
            ' This also calls the "SetLocation" method, which actually places
            ' the Legend in the correct location in screen coords
            Me._axisArea = Me.Legend.getAxisArea(graphicsDevice, Me._curves, Me._scaleFactor, Me._drawArea, Me._axisArea)

            ' This can now be used in the Axis.ResetScale Method, since we know the Chart Rectangle exactly
            Me._axes.SetScreenRange(Me._axisArea)
        Else
            Throw New ArgumentNullException("graphicsDevice")
        End If

    End Sub

    ''' <summary>
    ''' Set the area used to draw the various components within the panes.
    ''' </summary>
    ''' <remarks>
    ''' This method uses the PaneRectangle, the OuterGap, and the InnerGap values to
    ''' calculate the DrawRect based on the size of this
    ''' <see cref="Pane"></see> and the <see cref="Pane.ScaleFactor"></see>.
    ''' </remarks>
    ''' 
    Protected Sub SetDrawArea()

        ' Depends on _scaleFactor and _paneArea at the moment of the call, so it must follow any
        ' change to ScaleFactor or PaneArea and come before SetAxisArea.
        Me._drawArea = Me._drawAreaMargins.GetAdjustedArea(Me._paneArea, Me._scaleFactor)

    End Sub

    ''' <summary>
    ''' Set the size of the pane, in screen pixels.  If <see cref="Pane.OuterGap"></see>
    ''' is defined, then the size is adjusted inward by that amount.
    ''' </summary>
    ''' <param name="clientRectangle"></param>
    ''' <remarks></remarks>
    Public Sub SetSize(ByVal clientRectangle As Rectangle)

        ' The integer rectangle widens implicitly to a RectangleF.
        Dim rectf As RectangleF = clientRectangle
        ' A negative inflate moves each edge inward by the outer gap. An 800 by 600 client at
        ' (0,0) with a gap of 4 becomes (4,4) with size 792 by 592.
        rectf.Inflate(-Me._OuterGap, -Me._OuterGap)
        ' Only the pane area is stored; the draw and axis areas are recalculated on the next
        ' SetDrawArea and SetAxisArea calls.
        Me.PaneArea = rectf

    End Sub

#End Region

#Region " PROPERTIES "

    ''' <summary>
    ''' Public Collection that contains the various <see cref="ArrowCollection">Arrow</see> 
    ''' objects on this <see cref="Pane"></see>
    ''' </summary>
    Protected ReadOnly Property Arrows() As ArrowCollection
        Get
            ' Returns the live collection, not a copy.
            Return Me._arrows
        End Get
    End Property

    ''' <summary>
    ''' The public Collection class that contains the <see cref="AxisCollection">
    ''' Axis</see> object(s) that define the coordinate scales for this
    ''' <see cref="Pane"></see>.
    ''' </summary>
    ''' <returns></returns>
    Protected ReadOnly Property Axes() As AxisCollection
        Get
            Return Me._axes
        End Get
    End Property

    Public ReadOnly Property AxisFrame() As Frame
        Get
            Return Me._axisFrame
        End Get
    End Property

    ''' <summary>
    ''' The area enclosed by the <see cref="Axis">X and Y Axis</see>.
    ''' </summary>
    ''' <remarks>
    ''' The size of the
    ''' <see cref="Axis.Scale"></see> 's represents the actual screen area
    ''' used by the chart data after <see cref="Pane.Draw">Draw</see>
    ''' has been called. The size property changes from default values to reflect
    ''' the actual axis area as needed (to leave room for the Legend and Title, for
    ''' example).
    ''' </remarks>
    Friend ReadOnly Property AxisArea() As RectangleF
        Get
            ' Valid only after SetAxisArea; before that it is the default empty rectangle.
            Return Me._axisArea
        End Get
    End Property

    ''' <summary>
    ''' This is the basis for calculating the <see cref="Pane.ScaleFactor"></see>
    ''' based on the <see cref="Pane.PaneArea"></see> dimensions.
    ''' </summary>
    ''' <value>A double value representing the Base PaneRectangle dimension, in inches</value>
    ''' <remarks>The default value is
    ''' <see cref="mellarex.Drawing.PaneDefaults.BaseDimension"><c>PaneDefaults.BaseDimension</c></see>,
    ''' or 8 inches.
    ''' </remarks>
    ''' 
    Protected Property BaseDimension() As Double
        Get
            Return Me._baseDimension
        End Get
        Set(ByVal value As Double)
            ' No range check is applied. A value of zero would make GetScaleFactor divide by zero,
            ' producing infinity, and the MinScaleFactor floor does not limit infinity.
            Me._baseDimension = value
        End Set
    End Property

    ''' <summary>
    ''' The public Collection class that contains the <see cref="CurveCollection">
    ''' Curve</see> objects that represent the data in a <see cref="Pane"></see>.
    ''' </summary>
    ''' <returns></returns>
    ''' 
    Friend ReadOnly Property Curves() As CurveCollection
        Get
            Return Me._curves
        End Get
    End Property

    ''' <summary>
    ''' The area inside the <see cref="Pane.PaneArea"></see> after shrinking
    ''' by the
    ''' <see cref="Pane.OuterGap"></see> +
    ''' <see cref="Pane.InnerGap"></see>;
    ''' in other words, the area available after adjusting for the gaps between the
    ''' ChartRect and whatever else goes into the GraphPane border.
    ''' </summary>
    ''' <remarks>
    ''' Once <see cref="Pane.Draw"></see> has been called, this property represents the actual
    ''' area enclosed by the Pane, adjusted for the <see cref="Pane.InnerGap"></see>.
    ''' </remarks>
    ''' 
    Friend ReadOnly Property DrawArea() As RectangleF
        Get
            ' Reflects the last SetDrawArea call only; changing PaneArea does not update it.
            Return Me._drawArea
        End Get
    End Property

    ''' <summary>
    ''' An adjustable margin used to allow extra room between the Axis Scale ranges and the edges
    ''' of the <see cref="Pane.PaneArea"></see>, particularly the bottom and left edges.
    ''' </summary>
    ''' <value>The margin, in fraction of <see cref="Pane.ScaleFactor"></see>
    ''' times PaneRectangle dimension</value>
    ''' <remarks>This can be useful if you have <see cref="Pane.Draw"></see> enabled scaling,
    ''' and you have axis labels which may run off the edges.</remarks>
    Protected Property DrawAreaMargins() As MarginsF
        Get
            Return Me._drawAreaMargins
        End Get
        Set(ByVal value As MarginsF)
            ' Replaced again on the next InnerGap assignment.
            Me._drawAreaMargins = value
        End Set
    End Property

    ''' <summary>
    ''' Size of the inner (whitespace) area around the outer edges of the
    ''' <see cref="Pane.AxisArea"></see>.
    ''' </summary>
    ''' <value>The size is specified as a fraction of the ScaleFactor
    ''' (BaseDimension * PaneArea dimension / document resolution)</value>
    ''' <remarks>
    ''' The default is
    ''' <see cref="mellarex.Drawing.PaneDefaults.InnerGap"><c>PaneDefaults.InnerGap</c></see>
    ''' </remarks>
    Protected Property InnerGap() As Single
        Get
            Return Me._innerGap
        End Get
        Set(ByVal value As Single)
            ' Keeps the margins in step with the gap; GetScaledGap reads the stored gap directly.
            Me._innerGap = value
            Me._drawAreaMargins = New MarginsF(value, value, value, value)
        End Set
    End Property

    ''' <summary>
    ''' Indicates if the <see cref="Axis.Min"></see> and <see cref="Axis.Max"></see>
    ''' values of the axes should ignore the <see cref="Curve.Points"></see> data that has
    ''' y = 0, or has X, Y, or Z = <see cref="double.MaxValue"></see>.
    ''' </summary>
    ''' <value>true to ignore initial values, false to include them in the scale calculations</value>
    ''' <remarks>
    ''' <para>This property can be used to prevent
    ''' the auto-scaling algorithm from selecting inappropriate intervals for points that really
    ''' don't belong.  For example, in GC data, initialization points often are set to 0, which
    ''' can make your graph look strange. To enable, set the
    ''' <see cref="Axis.ScaleMagAuto"></see> to True, and set
    ''' <see cref="Axis.Min"></see> to zero.  When you dispose of the <see cref="Pane"></see>
    ''' and re-draw it, it will rescale with initial values at zero ignored.</para>
    ''' <para>In multiple-curve situations, this has the effect of checking all of
    ''' the <see cref="Curves">Curve Collection</see> data.</para>
    ''' </remarks>
    Protected Property IgnoreInitial() As Boolean
        Get
            Return Me._ignoreInitial
        End Get
        Set(ByVal value As Boolean)
            ' Takes effect at the next Rescale, which passes it to the axis collection.
            Me._ignoreInitial = value
        End Set
    End Property

    Public Property Visible() As Boolean
        Get
            Return Me._visible
        End Get
        Set(ByVal value As Boolean)
            Me._visible = value
        End Set
    End Property

    ''' <summary>
    ''' The public <see cref="Legend"></see> class that contains the
    ''' legend parameters.
    ''' </summary>
    Public ReadOnly Property Legend() As Legend
        Get
            Return Me._legend
        End Get
    End Property

    ''' <summary>
    ''' Size of the outer (whitespace) area
    ''' surrounding the <see cref="Pane.PaneArea"></see>, but outside the
    ''' <see cref="InnerGap"></see>
    ''' used to draw <see cref="Pane.DrawArea"></see>.
    ''' </summary>
    ''' <value>The margin size, in fraction of the ScaleFactor
    ''' (BaseDimension * PaneArea dimension / document resolution)</value>
    ''' <remarks>
    ''' The default is set by 
    ''' <see cref="mellarex.Drawing.PaneDefaults.OuterGap"><c>PaneDefaults.OuterGap</c></see>
    ''' </remarks>
    Protected Property OuterGap() As Single
        Get
            Return Me._OuterGap
        End Get
        Set(ByVal value As Single)
            ' Affects only later SetSize calls; the current pane area is not adjusted.
            Me._OuterGap = value
        End Set
    End Property

    ''' <summary> 
    ''' Reference <see cref="Frame">Pane Frame</see> to be used
    ''' to render the area of this <see cref="Pane"></see> .
    ''' </summary>
    Public Property PaneFrame() As Frame
        Get
            Return Me._paneFrame
        End Get
        Set(ByVal value As Frame)
            ' Replacing the frame does not dispose the previous one, and Dispose releases only the
            ' frame held at that time.
            Me._paneFrame = value
        End Set
    End Property

    ''' <summary>
    ''' The area enclosing the <see cref="Title"></see>,
    ''' <see cref="Axis"></see>, scale label, <see cref="Legend"></see>, and
    ''' <see cref="TextBox"></see>
    ''' in screen pixels.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property PaneArea() As RectangleF
        Get
            Return Me._paneArea
        End Get
        Set(ByVal value As RectangleF)
            ' The draw and axis areas are not recalculated here; the draw sequence must run again
            ' to reflect the new size.
            Me._paneArea = value
        End Set
    End Property

    ''' <summary>
    ''' The <see cref="ScaleFactor"></see> is a global scaling factor used to
    ''' adjust the relative font sizes, point sizes, etc. when a
    ''' <see cref="Pane"></see> dimension is altered from its design size.
    ''' </summary>
    ''' <remarks>
    ''' This allows various components of the <see cref="Pane"></see> to maintain a
    ''' consistnt relative appearance, regardless of the sizes and other adjustment
    ''' that may be made.
    ''' </remarks>
    Friend Property ScaleFactor() As Double
        Get
            Return Me._scaleFactor
        End Get
        Set(ByVal value As Double)
            ' Read by SetDrawArea, SetAxisArea and GetScaledGap, so it must be set before them in
            ' a draw pass.
            Me._scaleFactor = value
        End Set
    End Property

    ''' <summary>
    ''' The Status message could be used to show issues with the settings or input data;
    ''' e.g., duplicate dates, such that they can be fixed in the design 
    ''' of a next iteration.
    ''' </summary>
    ''' <remarks>
    ''' The status messages are built by the data control.
    ''' </remarks>
    ''' 
    Protected Property StatusMessage() As String
        Get
            Return Me._statusMessage
        End Get
        Set(ByVal value As String)
            Me._statusMessage = value
        End Set
    End Property

    ''' <summary>
    ''' The public <see cref="TextBoxCollection"></see> class that contains
    ''' the various <see cref="TextBox"></see> objects
    ''' on this <see cref="Pane"></see>.
    ''' </summary>
    Protected ReadOnly Property TextBoxes() As TextBoxCollection
        Get
            Return Me._textBoxes
        End Get
    End Property

    ''' <summary>
    ''' The public <see cref="Title"></see> class that contains the
    ''' title dialog box appearance and text.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Title() As Title
        Get
            Return Me._title
        End Get
        Set(ByVal value As Title)
            ' The replaced title is not disposed; setting Nothing is allowed, and Dispose tests
            ' for it.
            Me._title = value
        End Set
    End Property

#End Region

#Region " SCALE FACTORS AND SIZING METHODS "

    ''' <summary>
    ''' Gets the rectangle that encloses the area inside the <see cref="Pane.AxisArea"></see>.
    ''' </summary>
    ''' <param name="scaleFactor">Scaling factor, often
    ''' <see cref="Pane.ScaleFactor"></see></param>
    ''' <remarks>This is the area remaining after removing the
    ''' scaled drawing area margins from the
    ''' <see cref="Pane.PaneArea"></see>.
    ''' </remarks>
    Protected Function GetDrawingArea(ByVal scaleFactor As Double) As RectangleF

        ' start with the pane area
        Dim rect As RectangleF = Me._paneArea

        'get the margin spacing margin
        Dim margins As MarginsF = Me._drawAreaMargins.GetScaledMargins(scaleFactor)

        ' reduce the size by the margins
        rect.Width -= margins.Horizontal
        ' The size is reduced by the horizontal and vertical margin totals before the corner is
        ' moved, so the rectangle keeps its right and bottom margins as well.
        rect.Height -= margins.Vertical

        ' and move by the top left margin
        rect.Offset(margins.TopLeft)

        ' The pane area itself is not changed; the caller receives the reduced copy.
        Return rect

    End Function

    ''' <summary>
    ''' Gets the current gap value of <see cref="InnerGap"></see> times
    ''' times <paramref name="scaleFactor"></paramref>. 
    ''' </summary>
    ''' <param name="scaleFactor">Scaling factor, often
    ''' <see cref="Pane.ScaleFactor"></see></param>
    ''' <remarks>
    ''' The actual <see cref="InnerGap"></see> value is
    ''' in fraction of the <see cref="Pane.ScaleFactor"></see> (based on BaseDimension).
    ''' </remarks>
    Protected Function GetScaledGap(ByVal scaleFactor As Double) As Single

        ' The product is taken in Double and then narrowed. With the default gap of 4 and a scale
        ' factor of 1.0417 the result is 4.1667.
        Return Convert.ToSingle(Me._innerGap * scaleFactor)

    End Function

#End Region

End Class

''' <summary>
''' Define constants for default properties
''' </summary>
''' <remarks></remarks>
''' 
Public NotInheritable Class PaneDefaults

    ''' <summary>
    ''' A private constructor with only shared members means the defaults are reached through the
    ''' class name only.
    ''' </summary>
    Private Sub New()
        'this class is a standalone and cannot be instantiate
    End Sub

    ''' <summary>
    ''' The default value for the <see cref="Pane.BaseDimension"></see>,
    ''' 8.0 inches
    ''' </summary>
    Public Shared Property BaseDimension() As Double
        Get
            ' Read by each Pane when it is constructed, so a change here affects only panes
            ' created later.
            Return _baseDimension
        End Get
        Set(ByVal value As Double)
            _baseDimension = value
        End Set
    End Property
    ''' <summary>
    ''' Also the divisor used in GetScaleFactor through each pane's own copy.
    ''' </summary>
    Private Shared _baseDimension As Double = 8.0

    ''' <summary>
    ''' Gets or set the default fill color for the pane frame.
    ''' </summary>
    Public Shared Property FrameFillColor() As System.Drawing.Color
        Get
            Return _FrameFillColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            _FrameFillColor = value
        End Set
    End Property
    ''' <summary>
    ''' White fill used by both the pane and the axis frames when they are created.
    ''' </summary>
    Private Shared _FrameFillColor As System.Drawing.Color = System.Drawing.Color.White

    ''' <summary>
    ''' The default color of the Border for a <see cref="Pane"></see>
    ''' </summary>
    Public Shared Property FrameLineColor() As System.Drawing.Color
        Get
            Return _frameLineColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            _frameLineColor = value
        End Set
    End Property
    Private Shared _frameLineColor As System.Drawing.Color = System.Drawing.Color.Black

    ''' <summary>
    ''' Gets or set the default frame line width.
    ''' </summary>
    Public Shared Property FrameLineWidth() As Single
        Get
            Return _frameLineWidth
        End Get
        Set(ByVal value As Single)
            _frameLineWidth = value
        End Set
    End Property
    ''' <summary>
    ''' Frame outline width, copied into both frames at construction.
    ''' </summary>
    Private Shared _frameLineWidth As Single = 1.0

    ''' <summary>
    ''' The default size of the <see cref="Pane.InnerGap"></see> relative to
    ''' the <see cref="Pane.BaseDimension"></see>, 4%
    ''' </summary>
    Public Shared Property InnerGap() As Single
        Get
            Return _innerGap
        End Get
        Set(ByVal value As Single)
            _innerGap = value
        End Set
    End Property
    ''' <summary>
    ''' Copied into the pane's InnerGap and into all four draw-area margins at construction.
    ''' </summary>
    Private Shared _innerGap As Single = 4.0

    ''' <summary>
    ''' The default filled property of the frames, true
    ''' </summary>
    Public Shared Property Filled() As Boolean
        Get
            Return _filled
        End Get
        Set(ByVal value As Boolean)
            _filled = value
        End Set
    End Property
    ''' <summary>
    ''' Together with Framed it decides whether new frames are visible: a frame is visible if either
    ''' is true.
    ''' </summary>
    Private Shared _filled As Boolean = True

    ''' <summary>
    ''' The default framed property of the frames, true
    ''' </summary>
    Public Shared Property Framed() As Boolean
        Get
            Return _framed
        End Get
        Set(ByVal value As Boolean)
            _framed = value
        End Set
    End Property
    Private Shared _framed As Boolean = True

    ''' <summary>
    ''' The default size of the <see cref="Pane.OuterGap"></see> relative to
    ''' the <see cref="Pane.BaseDimension"></see>, 4%
    ''' </summary>
    Public Shared Property OuterGap() As Single
        Get
            Return _outerGap
        End Get
        Set(ByVal value As Single)
            _outerGap = value
        End Set
    End Property
    ''' <summary>
    ''' Copied at construction and used by SetSize to shrink the client rectangle on every side.
    ''' </summary>
    Private Shared _outerGap As Single = 4.0

    ''' <summary>
    ''' Indicates the maximum ratio of <see cref="Pane.PaneArea"></see>
    ''' width to height to which the font sizes are scaled.  For charts with aspect
    ''' ratios greater than this (wide short charts), the font scaling will be based
    ''' on a constant width, and vice versa.  Use a high value to allow for further
    ''' increases in width to effect an increase in the font scaling.
    ''' </summary>
    Public Shared Property MaxAspectRatio() As Double
        Get
            Return _maxAspectRatio
        End Get
        Set(ByVal value As Double)
            _maxAspectRatio = value
        End Set
    End Property
    ''' <summary>
    ''' Read by every GetScaleFactor call, unlike the defaults above, so changing it affects
    ''' existing panes from their next scale calculation.
    ''' </summary>
    Private Shared _maxAspectRatio As Double = 2.0

    ''' <summary>
    ''' The smallest value that the <see cref="Pane.ScaleFactor"></see> can have.
    ''' Smaller values tend to affect some aspects of font rendering
    ''' </summary>
    Public Shared Property MinScaleFactor() As Double
        Get
            Return _minScaleFactor
        End Get
        Set(ByVal value As Double)
            _minScaleFactor = value
        End Set
    End Property
    ''' <summary>
    ''' Also read on every GetScaleFactor call; it is the lowest value that method can return.
    ''' </summary>
    Private Shared _minScaleFactor As Double = 0.1

End Class

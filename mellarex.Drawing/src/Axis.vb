Imports System.Drawing
''' <summary>
''' An abstract class representing one <see cref="Axis" /> of a
''' <see cref="Pane" />.
''' </summary>
''' <remarks>
''' The X and Y property of class <see cref="Arrow" />, or a
''' <see cref="PointPair" /> object within a <see cref="CurveItem" /> can
''' have one of several different meanings depending on the settings in the
''' <see cref="Axis" /> class. 
''' <list type="bullet">
''' <item>
''' <see cref="CoordinateScale.Type" /> = <see cref="CoordinateScaleType.Linear" />:  Values
''' represent an equally spaced numerical scaling in the specified
''' <see cref="CoordinateScale.Units" />.  Theses are equally spaced
''' <see cref="Tick" /> marks among a continuous set of numerical
''' values.  The default scale is Linear.
''' </item><item>
''' <see cref="CoordinateScale.Type" /> = <see cref="CoordinateScaleType.TextLabels" />: Axis values
''' range from 1 to the number of elements in the array, inclusive.
''' Theses are equally spaced <see cref="Tick" /> marks among an ordinal set
''' of labeled values.  This <see cref="Axis" /> type supports multiple
''' <see cref="CurveItem" /> objects in the <see cref="Pane.CurveList" />.
''' </item><item>
''' <see cref="CoordinateScale.Type" /> = <see cref="CoordinateScaleType.Log" />: Values
''' represent an exponential based numerical scaling.  <see cref="Tick" />
''' marks are logarithmically spaced.  The <see cref="Scale.Min" /> value
''' must be greater than zero.
''' </item><item>
''' <see cref="CoordinateScale.Type" /> = <see cref="CoordinateScaleType.Date" />: As values for all
''' <see cref="Point" />s in the <see cref="CurveItem" /> are represented as
''' <see cref="Double" /> values, this method provides the ...
''' </item>
''' <item>
''' <see cref="CoordinateScale.Type" /> = <see cref="CoordinateScaleType.StripChart" />: Similarly
''' to the <see cref="CoordinateScaleType.Linear" /> coordinate axis, the
''' axis moves so the maximum and minimum values are keep the same.
''' </item>
''' </list>
''' <para>
''' The <see cref="AutoScale" /> property will set the
''' <see cref="Scale.Min" />, <see cref="Scale.Max" />, and
''' <see cref="Tick.Spacing" /> values automatically after every graph update.
''' Setting these values to something other than AutoScale will cause the
''' program to honor the user-specified <see cref="Scale.Min" />,
''' <see cref="Scale.Max" />, and <see cref="Tick.Spacing" /> values.  Note that
''' if the values are set to be out of range of the actual data values, then
''' the resultant graph will not be visible.  <b>NOTE:  be sure to set the scale to autoscale
''' if you want it to change automatically when the data changes!</b>
''' </para>
''' <para>
''' The <see cref="AutoScale" /> property also controls the use of round
''' numbers for the data range.  That is, if the <see cref="AutoScale" /> property
''' is true, then is is possible that the actual <see cref="Scale.Min" /> and
''' <see cref="Scale.Max" /> values used on the <see cref="Axis" /> will be slightly
''' more or less than the actual data values.  This is done to present the
''' graph using "nice" round numbers for the scale.
''' </para>
''' <example>
''' This example illustrates setting the Min, Max, StepSize, and AutoScale
''' properties directly on the <see cref="Scale" /> object of the Y axis.
''' <code>
''' myGraph.YAxis.Scale.Min = -15
''' myGraph.YAxis.Scale.Max = 100
''' myGraph.YAxis.Scale.StepSize = 12.5
''' myGraph.YAxis.AutoScale = False
''' 'continue on to Draw your graph
''' </code>
''' </example>
''' <seealso cref="Pane.ScaleFactor" />
Public Class Axis
    Implements IDisposable


#Region " Nested "

    ''' <summary>
    ''' Enumerates axis type.
    ''' </summary>
    Public Enum AxisType

        ''' <summary> An enum constant representing a X axis. </summary>
        X = 0

        ''' <summary> An enum constant representing a Y axis. </summary>
        Y = 1

        ''' <summary> An enum constant representing a Y 2 axis. </summary>
        Y2 = 2
    End Enum

#End Region

#Region " Constructor "

    ''' <summary>
    ''' A full constructor for the <see cref="Axis" /> class.  This
    ''' constructor is protected, since we don't want anyone creating an
    ''' instanct of the abstract base class.  You can create an instance of
    ''' the derived classes <see cref="XAxis" /> or <see cref="YAxis" />.
    ''' </summary>
    ''' <param name="title">A string representing the axis title.</param>
    ''' <param name="type">A type of axis.<see cref="AxisType"></see></param>
    ''' <param name="drawingPane">The <see cref="Pane" />  to which
    ''' this axis belongs.</param>
    Public Sub New(ByVal title As String, ByVal type As AxisType, ByVal drawingPane As Pane)
        MyBase.New()

        ' These checks run before onInstantiate, so a missing title or pane surfaces as
        ' ArgumentNullException and never reaches the BaseException wrapper there.
        If title Is Nothing Then Throw New ArgumentNullException("title")
        If drawingPane Is Nothing Then Throw New ArgumentNullException("drawingPane")

        onInstantiate(title, type, drawingPane)
    End Sub

    ''' <summary>
    ''' The Copy Constructor 
    ''' </summary>
    ''' <param name="model">The <see cref="Axis" /> object to be copied.</param>
    Protected Sub New(ByVal model As Axis)
        MyBase.New()

        ' The copy is built field by field from the model. Fields not listed here, such as the
        ' screen range, user range and transformed area, start at their defaults.
        If model Is Nothing Then Throw New ArgumentNullException("model")

        ' Settings are copied by assignment; _min, _max and _scaleExponent are class instances,
        ' so the copy gets its own AutoValueR and AutoValue objects, and changing Min.Value on one
        ' axis leaves the other alone.
        _type = model._type
        _visible = model._visible
        _reversed = model._reversed
        _min = New AutoValueR(model._min.Value, model._min.AutoScale)
        _max = New AutoValueR(model._max.Value, model._max.AutoScale)
        _coordinateScale = model._coordinateScale
        _scaleExponent = New AutoValue(model._scaleExponent.Value, model._scaleExponent.AutoScale)

        ' Grid, ticks, labels and title are duplicated through their own Copy methods, so
        ' these parts of the two axes can be styled separately.
        _grid = model._grid.Copy
        _majorTick = model._majorTick.Copy
        _minorTick = model._minorTick.Copy
        _tickLabels = model._tickLabels.Copy
        _title = model._title.Copy

        ' Points to the same graph
        _visible = model._visible
        ' Sharing the pane means the copy draws into the same pane's AxisArea and reads the
        ' same ScaleFactor. The copy still needs a Rescale and a screen range before its
        ' Transform results mean anything.
        _lineColor = model._lineColor
        _pane = model._pane

    End Sub

#End Region

#Region " IDisposable Support "

    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).

    ''' <summary>
    ''' Disposes of the <see cref="Axis" /> object by calling the internal
    ''' <see cref="Dispose(Boolean)" /> method.
    ''' </summary>
    ''' <remarks>
    ''' This method can be called multiple times without an error being thrown
    ''' </remarks>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Passes True so that the owned sub-objects are released as well. Calls after the
        ' first do nothing because of the disposed flag.
        Dispose(True) ' Dispose of the GraphItem and suppress finalization
    End Sub

    ''' <summary>
    ''' Releases the resources used by the <see cref="Axis" /> object.
    ''' </summary>
    ''' <param name="disposing">True for disposing and false for finalizing.</param>
    ''' <remarks>
    ''' This method is called by both the public <see cref="Dispose()" /> and
    ''' destructor (finalize) methods.  It cleans up the unmanaged resources
    ''' </remarks>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' The flag makes disposal run once. The owned grid, ticks, labels and title are
        ' disposed and released only on the explicit path, where disposing is True.
        If Not Me.disposed Then
            If disposing Then
                ' Dispose managed resources when explicitly disposed.
                Me._lineColor = New Color()
                If Not Me._grid Is Nothing Then
                    Me._grid.Dispose()
                    Me._grid = Nothing
                End If
                If Not Me._majorTick Is Nothing Then
                    Me._majorTick.Dispose()
                    Me._majorTick = Nothing
                End If
                If Not Me._minorTick Is Nothing Then
                    Me._minorTick.Dispose()
                    Me._minorTick = Nothing
                End If
                If Not Me._tickLabels Is Nothing Then
                    Me._tickLabels.Dispose()
                    Me._tickLabels = Nothing
                End If
                If Not Me._title Is Nothing Then
                    Me._title.Dispose()
                    Me._title = Nothing
                End If
                ' Once the limit objects are dropped, the axis cannot be drawn, rescaled or
                ' transformed, because every one of those paths reads _min and _max.
                Me._max = Nothing
                Me._min = Nothing
                Me._scaleExponent = Nothing
                System.GC.SuppressFinalize(Me)
            End If

            ' Release unmanaged resources. 

            Me.disposed = True
        End If
    End Sub

    ''' <summary>Dispose flag.</summary>
    Private disposed As Boolean

#End Region

#Region " Properties "

    ''' <summary>
    ''' Gets the number of decimal places to be displayed in auto-generated axis <see cref="Scale.Label" />
    ''' values.
    ''' </summary>
    ''' <remarks>
    ''' This property is auto-calculated based on the
    ''' <see cref="Axis.Range" /> of the scale.  A larger range will
    ''' result in fewer decimal places, and vice versa.  This feature is
    ''' intended to minimize the number of redundant decimal digits on multiple
    ''' <see cref="Scale.Label" />s over the axis range.
    ''' </remarks>
    ''' <value>
    ''' The automatically generated scale
    ''' <see cref="Scale.Label" /> number of decimal places.
    ''' </value>
    Public ReadOnly Property DecimalPlaces() As Integer
        Get
            ' Starts from the absolute range, then replaces it with the magnitude of max or
            ' min when that magnitude is smaller and above ScaleDefaults.MinRange. The
            ' smallest survivor goes to Scale.DecimalPlaces. For min 999 and max 1001, the
            ' range of 2 is kept. For min 2 and max 1000, the limit 2 replaces the range of
            ' 998.
            Dim rangeTemp As Double = Math.Abs(Me.Range)

            Dim valueTemp As Double = Math.Abs(_max.Value)
            If valueTemp > ScaleDefaults.MinRange AndAlso valueTemp < rangeTemp Then rangeTemp = valueTemp

            valueTemp = Math.Abs(_min.Value)
            If valueTemp > ScaleDefaults.MinRange AndAlso valueTemp < rangeTemp Then rangeTemp = valueTemp

            Return Scale.DecimalPlaces(rangeTemp)
        End Get
    End Property
    ''' <summary>
    ''' Gets or sets the <see cref="Grid" /> for the <see cref="Axis" />.
    ''' </summary>
    ''' <remarks>
    ''' This class is subordimate to <see cref="Axis" />.
    ''' </remarks>
    ''' <value>
    ''' A reference to a <see cref="Grid" /> object.
    ''' </value>
    Public Property Grid() As Grid
        Get
            Return Me._grid
        End Get
        Set(ByVal value As Grid)
            Me._grid = value
        End Set
    End Property
    Private _grid As Grid

    ''' <summary>
    ''' Gets or sets a boolean value to determine if the <see cref="Axis" /> 
    ''' <see cref="Scale.Min" />, <see cref="Scale.Max" />, and
    ''' <see cref="Tick.Spacing" /> values are automatically calculated.
    ''' </summary>
    ''' <remarks>
    ''' <see cref="True" /> value will set the
    ''' <see cref="Scale.Min" />, <see cref="Axis.Max" />, and
    ''' <see cref="Tick.Spacing" /> values automatically after every graph update.
    ''' <see cref="False" /> value will cause the
    ''' program to honor the user-specified <see cref="Scale.Min" />,
    ''' <see cref="Axis.Max" />, and <see cref="Tick.Spacing" /> values.  Note that
    ''' if the values are set to be out of range of the actual data values, then
    ''' the resultant graph will not be visible.
    ''' </remarks>
    Public Property AutoScale() As Boolean
        Get
            ' The getter reports only the min flag. The setter writes all four flags so they
            ' normally agree, but setting Min.AutoScale or Max.AutoScale directly can make
            ' them differ.
            Return _min.AutoScale
        End Get
        Set(ByVal Value As Boolean)
            _min.AutoScale = Value
            _max.AutoScale = Value
            _majorTick.AutoSpacing = Value
            _minorTick.AutoSpacing = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns a boolean value that indicates if this axis is horizontal.
    ''' </summary>
    ''' <value>
    ''' Returns true if this is an X axis.
    ''' </value>
    Public ReadOnly Property Horizontal() As Boolean
        Get
            ' Only the X type counts as horizontal, so both Y and Y2 take the vertical
            ' branches of Transform, InverseTransform, SetScreenRange and GetSpace.
            Return Me._type = AxisType.X
        End Get
    End Property

    ''' <summary>Tests if this axis is valid for plotting.</summary>
    Public ReadOnly Property Valid() As Boolean
        Get

            ' The axis is drawable only with a positive range, a positive spacing for each
            ' visible tick set, and at most 1000 major and 5000 minor ticks. Otherwise Draw
            ' skips the line, ticks, grid and labels but still draws the title.
            If Me.Range <= 0 OrElse (_majorTick.Visible AndAlso _majorTick.Spacing <= 0) OrElse _
              (_minorTick.Visible AndAlso _minorTick.Spacing <= 0) OrElse _
              _majorTick.TickCount > 1000 OrElse _minorTick.TickCount > 5000 Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns a boolean value that indicates if this axis is vertical.
    ''' </summary>
    ''' <value>
    ''' Returns true if this is a Y or a Y2  axis.
    ''' </value>
    Friend ReadOnly Property IsVertical() As Boolean
        Get
            Return Me._type = AxisType.Y OrElse Me._type = AxisType.Y2
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets a value that determines if the
    ''' axis is displayed on the <see cref="Pane" />.
    ''' </summary>
    ''' <value>True to display the axis, false to omit it.</value>
    Public Property Visible() As Boolean
        Get
            Return Me._visible
        End Get
        Set(ByVal Value As Boolean)
            Me._visible = Value
        End Set
    End Property
    Private _visible As Boolean

    ''' <summary>
    ''' Gets or sets the color used to draw the <see cref="Axis" />,
    ''' <see cref="Tick.LineColor" />s, and <see cref="Labels" />.
    ''' </summary>
    Protected Property LineColor() As Color
        Get
            Return _lineColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            _lineColor = Value
        End Set
    End Property
    Private _lineColor As System.Drawing.Color

    ''' <summary>
    ''' Returns a reference to the <see cref="Tick" /> object contained by the current axis that represents the <see cref="Axis" /> major tick.
    ''' </summary>
    Public ReadOnly Property MajorTick() As Tick
        Get
            Return Me._majorTick
        End Get
    End Property
    Private _majorTick As Tick

    ''' <summary>
    ''' Returns a reference to the <see cref="Tick" /> object contained by the current axis that represents the <see cref="Axis" /> minor tick.
    ''' </summary>
    Public ReadOnly Property MinorTick() As Tick
        Get
            Return Me._minorTick
        End Get
    End Property
    Private _minorTick As Tick

    ''' <summary>
    ''' The <see cref="Pane" /> to which this axis belongs.
    ''' </summary>
    Private _pane As Pane

    ''' <summary>
    ''' Returns the Screen units location of the axis scale.
    ''' </summary>
    Public ReadOnly Property ScreenScaleRange() As RangeF
        Get
            ' SetScreenRange fills this from the left and right edges of the axis area, or
            ' from the top and bottom edges. Transform and InverseTransform read it, so it
            ' must be set before either is used.
            Return _screenScaleRange
        End Get
    End Property
    Private _screenScaleRange As RangeF

    ''' <summary>
    ''' Gets or sets the <see cref="String" /> used for the error status window
    ''' capability.
    ''' </summary>
    Protected Property StatusMessage() As String
        Get
            Return Me._statusMessage
        End Get
        Set(ByVal Value As String)
            Me._statusMessage = Value
        End Set
    End Property
    Private _statusMessage As String = String.Empty

    ''' <summary>
    ''' Gets or sets the <see cref="Labels" /> object that represents the
    ''' <see cref="Axis" /> <see cref="Scale.Label" />s.
    ''' </summary>
    ''' <remarks>
    ''' This class is subordinate to <see cref="Axis" />.
    ''' </remarks>
    ''' <value>A reference to a <see cref="Labels" /> object.</value>
    Public Property TickLabels() As Labels
        Get
            Return Me._tickLabels
        End Get
        Set(ByVal Value As Labels)
            Me._tickLabels = Value
        End Set
    End Property
    Private _tickLabels As Labels

    ''' <summary>
    ''' Gets a reference to the <see cref="Axis" /> <see cref="AxisTitle" /> object.
    ''' </summary>
    Public ReadOnly Property Title() As AxisTitle
        Get
            Return Me._title
        End Get
    End Property
    Private _title As AxisTitle

    ''' <summary>
    ''' Gets or sets the <see cref="Axis" /> location and orientation by transforming
    ''' match the <see cref="Pane.AxisArea" />.
    ''' </summary>
    Friend ReadOnly Property TransformedArea() As RectangleF
        Get
            ' setTransformMatrix recomputes this on every Draw. It is expressed in the
            ' translated and rotated coordinates of that draw, not in pane coordinates.
            Return Me._transformedArea
        End Get
    End Property
    Private _transformedArea As RectangleF

    ''' <summary>
    ''' Gets the <see cref="Axis" /> type.
    ''' </summary>
    ''' <value>Returns an <see cref="AxisType" />Default is AxisType.X</value>
    Public Property Type() As AxisType
        Get
            Return Me._type
        End Get
        Set(ByVal Value As AxisType)
            Me._type = Value
        End Set
    End Property
    Private _type As AxisType

    ''' <summary>
    ''' Gets or sets the <see cref="Axis" /> <see cref="CoordinateScale" /> properties.
    ''' </summary>
    ''' <remarks>
    ''' A reference to a <see cref="CoordinateScale" /> object.
    ''' </remarks>
    Public Property CoordinateScale() As CoordinateScale
        Get
            Return Me._coordinateScale
        End Get
        Set(ByVal Value As CoordinateScale)
            Me._coordinateScale = Value
        End Set
    End Property
    Private _coordinateScale As CoordinateScale

    ''' <summary>
    ''' Get or sets the <see cref="Axis" /> reversal property.
    ''' </summary>
    ''' <value>
    ''' A boolean value which determines whether or not the max and min are reversed.
    ''' </value>
    Protected Property Reversed() As Boolean
        Get
            Return Me._reversed
        End Get
        Set(ByVal Value As Boolean)
            Me._reversed = Value
        End Set
    End Property
    Private _reversed As Boolean

    ''' <summary>
    ''' Maximum axis value</summary>
    Public Property Max() As AutoValueR
        Get
            Return Me._max
        End Get
        Set(ByVal Value As AutoValueR)
            Me._max = Value
        End Set
    End Property
    Private _max As AutoValueR

    ''' <summary>
    ''' Minimum axis value</summary>
    Public Property Min() As AutoValueR
        Get
            Return Me._min
        End Get
        Set(ByVal Value As AutoValueR)
            Me._min = Value
        End Set
    End Property
    Private _min As AutoValueR

    ''' <summary>
    ''' Gets the total data range displayed on this <see cref="Axis" />.
    ''' </summary>
    Public ReadOnly Property Range() As Double
        Get
            ' The range is max minus min in data units, even on a log axis. For a log axis
            ' running from 10 to 1000, Range is 990, while UserScaleRange spans 1 to 3.
            Return _max.Value - _min.Value
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets a boolean value that indicates whether or not exponential
    ''' Values will be factored out of the scale <see cref="Scale.Label" />s and
    ''' displayed in multiples of 1000.
    ''' </summary>
    ''' <remarks>
    ''' For example, if the <see cref="Scale.Label" /> values are: 0.0001 , 0.0002 , 0.0003,
    ''' etc., then with ScaleExponentEnabled set to true, the Values are factored by
    ''' 1e-3, and displayed as "0.1 , "0.2", "0.3", etc.
    ''' </remarks>
    Public Property ScaleExponent() As AutoValue
        Get
            Return _scaleExponent
        End Get
        Set(ByVal Value As AutoValue)
            _scaleExponent = Value
        End Set
    End Property
    Private _scaleExponent As AutoValue

    ''' <summary>
    ''' Gets the actual range of the scale after autoscaling, <see cref="RangeL.Min" />
    ''' and <see cref="RangeL.Max" /> adjustments, and <see cref="Type" />-specific range
    ''' adjustments (such as the <see cref="Log" /> <see cref="Type" />
    ''' which modifies the scale values to be the actual log of the
    ''' scale value).
    ''' </summary>
    Public ReadOnly Property UserScaleRange() As RangeR
        Get
            ' setFinalUserScaleRange sets this. For linear, strip-chart, date and text axes it
            ' holds min and max as they are; for log axes it holds their base-10 logs, so 10
            ' to 1000 becomes 1 to 3.
            Return _userScaleRange
        End Get
    End Property
    Private _userScaleRange As RangeR

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Draw this axis to the specified
    ''' <see cref="Graphics" /> device.
    ''' </summary>
    ''' <remarks>
    ''' Note that the Y axis draws its <see cref="Tick" />s and
    ''' <see cref="Labels" /> to the left of the <see cref="Axis.Scale" /> property,
    ''' so the minimum required space is
    ''' <see cref="Pane.ScaleMargins" />.Left.  The Y2 axis
    ''' draws its Ticks and Labels to the right of the Scale itself, so the
    ''' minimum required space is <see cref="Pane.ScaleMargins" />.Right.  Also, the
    ''' X axis draws its Ticks and Labels beneath the Scale
    ''' property, so the required space is <see cref="Pane.ScaleMargins" />.Bottom.
    ''' Because this implementation varies for each axis, the
    ''' GetSpace method is defined in the derived class, not the base class.
    ''' </remarks>
    ''' <param name="graphicsDevice">
    ''' A graphic device upon which to draw the pane.
    ''' </param>
    ''' <exception cref="ArgumentNullException">
    ''' Thrown if the <paramref name="graphicsDevice"/> element is null.
    ''' </exception>
    Public Sub Draw(ByVal graphicsDevice As Graphics)

        ' When min is not below max, Draw returns before it touches the transform, so nothing
        ' needs restoring on that path. On every other path the saved matrix is put back at
        ' the end, so later drawing on the same device is unaffected.
        If graphicsDevice Is Nothing Then Throw New ArgumentNullException("graphicsDevice")

        ' Get the area used by everything but the graph
        Dim axisArea As RectangleF = _pane.AxisArea

        ' Get the Scale Factor from the pane
        Dim scaleFactor As Double = _pane.ScaleFactor

        ' Look for an error in the user input min and max
        ' Don't draw unless min < max
        If Not (_min.Value < _max.Value) Then Exit Sub

        ' save the current transform matrix
        Dim matrix As Drawing2D.Matrix = graphicsDevice.Transform

        ' set the transform matrix so that the origin (0,0) is at the left, bottom
        ' of _axisRect; x increases to the right and y increases upward
        setTransformMatrix(graphicsDevice, axisArea)

        ' In the frame set up by setTransformMatrix, _transformedArea.Bottom is 0 for every
        ' axis type. The axis line therefore runs through the new origin across the axis
        ' length, drawn with the major tick's color and width.
        If Valid Then

            ' Draw the axis line
            If _visible Then
                Using axisPen As New Pen(_majorTick.LineColor, _majorTick.LineWidth)
                    graphicsDevice.DrawLine( _
                        axisPen, _
                        _transformedArea.Left, _
                        _transformedArea.Bottom, _
                        _transformedArea.Right, _
                        _transformedArea.Bottom)
                End Using
            End If

            ' Tick locations are recomputed from the current scale unless the axis is a strip
            ' chart, which keeps whatever locations were last set. Ticks, grid and labels are
            ' then drawn in that order, so later items paint over earlier ones.
            If _majorTick.Visible OrElse _minorTick.Visible _
                OrElse _tickLabels.Visible OrElse _grid.Visible Then

                ' Strip charts are tricky--the axis moves.
                ' so the ticks are recalculated for every graph update
                If _coordinateScale.Type <> CoordinateScaleType.StripChart Then
                    ' set the actual location of the tick mark locations
                    _majorTick.SetLocations(Me)
                    ' set the actual location of the tick mark locations
                    _minorTick.SetLocations(Me)
                End If

                ' Draw the Major Ticks
                _majorTick.Draw(graphicsDevice, Me, scaleFactor)
                ' Draw the Minor Ticks
                _minorTick.Draw(graphicsDevice, Me, scaleFactor)
                ' draw the grid
                _grid.Draw(graphicsDevice, _majorTick, _transformedArea.Top)
                ' draw the labels at the major ticks
                _tickLabels.Draw(graphicsDevice, Me, _majorTick, scaleFactor)

            End If

        End If

        ' draw the title
        drawTitle(graphicsDevice, scaleFactor)

        ' Reset the transform matrix to its original state
        graphicsDevice.Transform = matrix

    End Sub

    ''' <summary>
    ''' Create a new <see cref="RangeDateTime"/> object based on the current axis range.
    ''' </summary>
    Public Function GetDateRange() As RangeDateTime
        ' Date axes hold their limits as Julian numbers, and JulianDate converts both limits
        ' back to DateTime values for the range.
        Return New RangeDateTime(JulianDate.ToDateTime(_min.Value), JulianDate.ToDateTime(_max.Value))
    End Function

    ''' <summary>
    ''' Returns the estimated size required for this axis based on the settings
    ''' in the <see cref="Axis" /> class and the derived classes. 
    ''' </summary>
    Friend Function GetSpace(ByVal graphicsDevice As Graphics, ByVal scaleFactor As Double) As SizeF

        ' GetSpace adds up the room the axis needs across its length: tick length, then label
        ' size, then title height.
        Dim width As Single = 0
        Dim height As Single = 0
        Dim xHeight As Single ' local version of the _screenScaleRange.Height
        Dim yWidth As Single ' local version of the _screenScaleRange.Width
        Dim labelBounds As SizeF

        ' A hidden axis returns an empty size before the device check, so a null device is
        ' tolerated for a hidden axis.
        If Not _visible Then Return New SizeF(width, height)

        If graphicsDevice Is Nothing Then Throw New ArgumentNullException("graphicsDevice")

        ' Get the tick length (major if visible, otherwise minor)
        Dim tickLength As Single
        ' Only one tick length counts: the major length when major ticks are visible,
        ' otherwise the minor length.
        If _majorTick.Visible Then
            tickLength = _majorTick.getScaledLength(scaleFactor)
        ElseIf _minorTick.Visible Then
            tickLength = _minorTick.getScaledLength(scaleFactor)
        Else
            tickLength = 0
        End If

        ' Space required for the X axis scale (a vertical space)
        If Horizontal Then
            ' For the X axis the needed space is vertical, and for Y and Y2 it is horizontal.
            ' The result is returned as SizeF(width, height) in screen terms.
            yWidth = 0
            xHeight = tickLength
        Else
            xHeight = 0
            yWidth = tickLength
        End If

        ' Space required for the axis label (single largest Label width)
        If Me.TickLabels.Visible AndAlso Not Me._coordinateScale.IsStripChart Then

            ' This measurement also stores the bounding box that drawTitle later uses to
            ' offset the title. Strip charts get no label space at all.
            Me._tickLabels.SetBoundingBox(graphicsDevice, Me, scaleFactor)
            labelBounds = Me._tickLabels.BoundingBox

            If Horizontal Then ' X axis
                xHeight += labelBounds.Height
                ' In the X axis, the label height is the height of the font
                ' The width is assumed to be half of the strings size, since
                ' They are centered at the Tick mark, and half of the string
                ' will always hang off to the side
                yWidth += labelBounds.Width / 2.0F
            Else
                ' Y or Y2 Axis
                ' The height is assumed to be half of the string height, 
                ' because the labels will extend above
                ' and below the tick mark position, and typically the tick mark
                ' If positioned relative to the Chart Rect, is near one of the
                ' top or bottom of the chart.
                ' The width is the largest Label Width
                xHeight += labelBounds.Width / 2.0F
                ' Vertical axes use the label height across the axis because their labels are
                ' rotated. A Y axis with tick length 5, labels measuring 40 by 12 and a title
                ' 15 high needs SizeF(32, 20).
                yWidth += labelBounds.Height
            End If
        End If

        If Me.Title.Visible Then

            ' Only the title's height is added, in the direction across the axis.
            labelBounds = Me.Title.MeasureString(graphicsDevice, scaleFactor)
            If Horizontal Then ' X axis
                xHeight += labelBounds.Height
            Else
                yWidth += labelBounds.Height
            End If

        End If

        ' return the total axis space required for this axis
        Return New SizeF(yWidth, xHeight)

    End Function

    ''' <summary>
    ''' Alters the position of the start of the <see cref="Tick" /> pattern
    ''' by one <see cref="Tick.Spacing" /> value.
    ''' </summary>
    ''' <remarks>
    ''' This method is used to avoid
    ''' a pattern of having a major and minor <see cref="Tick" /> in the same
    ''' location.
    ''' </remarks>
    Friend Sub IncrementTickOrigin()
        ' Both tick sets are shifted together, so the pattern between major and minor ticks is
        ' kept.
        _minorTick.IncrementOrigin()
        _majorTick.IncrementOrigin()
    End Sub

    ''' <summary>
    ''' Transforms a screen pixel location back to an axis value.
    ''' </summary>
    ''' <param name="screenValue">
    ''' A value in standard Cartesian coordinate screen units to
    ''' be transformed.
    ''' </param>
    ''' <returns>The axis value.</returns>
    Public Function InverseTransform(ByVal screenValue As Single) As Double
        ' get the fraction of the screen space for this value
        Dim x As Double = _userScaleRange.Range / _screenScaleRange.Range

        ' if the scale is reversed, do the reverse scaling
        If _reversed = Horizontal Then
            ' This scales the screen offset into user units. The test _reversed = Horizontal
            ' measures from the far end for reversed horizontal axes and for unreversed
            ' vertical ones, because screen y grows downward. For a horizontal axis with
            ' screen range 100 to 500 and user range 0 to 10, a screen value of 300 gives
            ' 10/400 × 200 = 5.
            x *= (_screenScaleRange.Max - screenValue)
        Else
            x *= (screenValue - _screenScaleRange.Min)
        End If

        ' get the Double value
        x += _userScaleRange.Min

        ' If this is a log axis, do the log transform
        If _coordinateScale.IsLog Then x = 10 ^ x

        ' On a log axis the interpolated value is an exponent and has already been raised to a
        ' power of 10 here, so the midpoint of a 1-to-3 user range returns 100.
        Return x
    End Function

    ''' <summary>
    ''' Transforms an axis value into a location on the screen.
    ''' </summary>
    ''' <param name="x">The axis value.</param>
    ''' <returns>
    ''' A value measured in standard Cartesian coordinate screen units to be
    ''' tranformed.
    ''' </returns>
    Friend Function LocalTransform(ByVal x As Double) As Single
        ' Returns a distance from the start of the axis in the rotated frame of
        ' setTransformMatrix, not an absolute screen position. The Y frame runs down the
        ' screen and needs flipping, while the Y2 frame runs up and does not.
        Dim tVal As Double

        If _coordinateScale.IsLog Then
            tVal = (Scale.SafeLogBase10(x) - _userScaleRange.Min) / _userScaleRange.Range
        Else
            tVal = (x - _userScaleRange.Min) / _userScaleRange.Range
        End If

        If (_reversed AndAlso Me._type <> AxisType.Y) OrElse _
            (Not _reversed AndAlso Me._type = AxisType.Y) Then

            ' For an unreversed Y axis with a screen range of 400, a value a quarter of the
            ' way up the scale (tVal 0.25) lands 300 units along the downward-running frame.
            Return Convert.ToSingle(_screenScaleRange.Range * (1.0 - tVal))

        Else

            ' For X, reversed Y2 and unreversed Y2, the distance grows directly with the
            ' value; tVal 0.25 on a 400-unit axis gives 100.
            Return Convert.ToSingle(_screenScaleRange.Range * tVal)
        End If
    End Function

    ''' <summary>
    ''' Establish an array of equally spaced values for the
    ''' <see cref="Labels.TextSpecified()" /> property to distribute them over
    ''' the <see cref="Axis" /> range.
    ''' </summary>
    ''' <remarks>
    ''' This must be an array of Double values to reference the actual
    ''' axis location (for the call). 
    ''' </remarks>
    ''' <returns>
    ''' An array of double precision values that ranges from 0 to
    ''' the number of items in the text labels (usually equally spaced). 
    ''' </returns>
    Friend Function MakeDefaultArray() As Double()
        ' Provides ten slots by default. A text axis with labels gets one slot per label
        ' instead.
        Dim nTxt As Integer = 10
        If _coordinateScale.IsText AndAlso Not _tickLabels.TextLabels() Is Nothing Then
            nTxt = _tickLabels.TextLabels.Length
        End If
        Dim coords(nTxt - 1) As Double
        Dim i As Integer
        ' Fills the slots with 0, 1, 2 and so on, so each slot's position equals its index.
        For i = 0 To nTxt - 1
            coords(i) = i
        Next i
        Return coords
    End Function

    ''' <summary>
    ''' Redistributes the data to be accessible within the current scale size
    ''' boundaries.
    ''' </summary>
    ''' <remarks>
    ''' Call this method when user defined
    ''' <see cref="Axis" /> settings are changed.
    ''' </remarks>
    Public Sub Rescale()
        ' set the min and max based on state of the autoscale and limit settings
        ' drop rounding information in this call
        Rescale(_min.Value, _max.Value)
    End Sub

    ''' <summary>
    ''' Forces a rescale based on the supplied min and max values for this
    ''' <see cref="Axis" />.
    ''' </summary>
    ''' <remarks>
    ''' Call this method when user defined <see cref="Axis" /> <paramref name="minValue" />
    ''' or <paramref name="maxValue" /> are changed.
    ''' This allows the actual <see cref="Axis" /> range to be "fit" even
    ''' with the user supplied scale changes.
    ''' </remarks>
    ''' <param name="minValue">The minimum available data in the dataset. </param>
    ''' <param name="maxValue">The maximum available dataset available in the dataset.
    ''' Both values will be changed based on the type of data and other
    ''' range settings.. </param>
    Public Sub Rescale(ByVal minValue As Double, ByVal maxValue As Double)
        ' The initial pass fixes the limits and widens bad ranges. The final pass then sets
        ' tick spacing and snaps the limits to it, so the order cannot be swapped.
        setInitialUserScaleRange(minValue, maxValue)
        setFinalUserScaleRange()
        ' Label decimal places are worked out only for visible labels, using the spacing and
        ' exponent that the final pass has just set.
        If _tickLabels.Visible Then
            _tickLabels.ScaleFormat = _majorTick.ScaleFormat
            _tickLabels.SetDecimalPlaces(Me, _majorTick.Spacing, _scaleExponent.Value, _coordinateScale)
        End If
    End Sub

    ''' <summary>
    ''' Sets the date range for the axis.
    ''' </summary>
    ''' <param name="fromDate">The date from which to start the range.</param>
    ''' <param name="toDate">The date at which to end the range.</param>
    Public Sub SetDateRange(ByVal fromDate As Date, ByVal toDate As Date)
        ' The AutoValueR Value setter leaves AutoScale alone, so while autoscaling is on, the
        ' next Rescale replaces these dates with data limits.
        _min.Value = JulianDate.FromDateTime(fromDate)
        _max.Value = JulianDate.FromDateTime(toDate)
    End Sub

    ''' <summary>
    ''' Sets <see cref="Axis" /> range per specified lower and upper range.
    ''' </summary>
    Public Sub SetRange(ByVal minValue As Double, ByVal maxValue As Double)
        ' The limits take effect only after Rescale and only where AutoScale is off.
        ' Autoscaled ends are overwritten by the values passed to Rescale.
        _min.Value = minValue
        _max.Value = maxValue
    End Sub

    ''' <summary>
    ''' Calculate the actual screen range for the specified <see cref="Axis" />,
    ''' given an <paramref name="axisArea" />.
    ''' </summary>
    ''' <param name="axisArea">
    ''' A rectangular space available.
    ''' </param>
    Friend Sub SetScreenRange(ByVal axisArea As RectangleF)
        ' For vertical axes, Min holds the top edge and Max the bottom edge, which is why the
        ' vertical transforms subtract from Max.
        If Horizontal Then
            _screenScaleRange = New RangeF(axisArea.Left, axisArea.Right)
        Else
            _screenScaleRange = New RangeF(axisArea.Top, axisArea.Bottom)
        End If
    End Sub

    ''' <summary>
    ''' Transforms an axis value into a location on the screen.
    ''' </summary>
    ''' <param name="x">The axis value.</param>
    ''' <returns>
    ''' A value measured in standard Cartesian coordinate screen units to be
    ''' tranformed.
    ''' </returns>
    Public Function Transform(ByVal x As Double) As Single
        ' Converts the value to a fraction along the user range, then scales it by the screen
        ' range. The log of the value is used on log axes.
        Dim tVal As Double
        Dim pixVal As Double
        If _coordinateScale.IsLog Then
            tVal = (Scale.SafeLogBase10(x) - _userScaleRange.Min) / _userScaleRange.Range
        Else
            tVal = (x - _userScaleRange.Min) / _userScaleRange.Range
        End If

        ' For a screen range of 100 to 500 and a user range of 0 to 10, the value 5 gives tVal
        ' 0.5 and pixVal 200.
        pixVal = _screenScaleRange.Range * tVal

        ' A reversed horizontal axis counts back from the right edge, so the example value
        ' lands at 300 either way, and the value 10 lands at 100.
        If _reversed AndAlso Horizontal Then

            Return Convert.ToSingle(_screenScaleRange.Max - pixVal)

        ElseIf Horizontal Then

            Return Convert.ToSingle(_screenScaleRange.Min + pixVal)

        ElseIf _reversed Then

            ' A reversed vertical axis counts down from the top edge, so larger values appear
            ' lower on the screen.
            Return Convert.ToSingle(_screenScaleRange.Min + pixVal)

        Else

            ' An unreversed vertical axis counts up from the bottom edge. For a screen range
            ' of 50 to 450 and user range 0 to 100, the value 75 lands at 450 − 300 = 150.
            Return Convert.ToSingle(_screenScaleRange.Max - pixVal)

        End If
    End Function

#End Region


#Region " Handle Drawing Title "

    ''' <summary>
    ''' Draw the <see cref="Axis" /> Title to the
    ''' specified  <see cref="Graphics" /> device.
    ''' </summary>
    ''' <param name="graphicsDevice">
    ''' A graphic device upon which to draw the pane.
    ''' </param>
    ''' <param name="scaleFactor">
    ''' The scale factor of the pane.
    ''' </param>
    ''' <exception cref="ArgumentNullException">
    ''' Thrown if the <paramref name="graphicsDevice"/> element is null.
    ''' </exception>
    Private Sub drawTitle(ByVal graphicsDevice As Graphics, ByVal scaleFactor As Double)

        ' A hidden axis skips its title before the device check.
        If Not _visible Then Return

        If graphicsDevice Is Nothing Then Throw New ArgumentNullException("graphicsDevice")

        ' The displayed title is built with the scale exponent value, so it changes whenever a
        ' rescale changes the exponent. An empty result draws nothing.
        Dim displayTitle As String = _title.ToString(_scaleExponent.Value)

        ' See if there is a title
        If displayTitle.Length > 0 Then

            ' Get the location for the text
            Dim pixLoc As Single

            ' Put the text in the middle of the axis
            pixLoc = _screenScaleRange.Range / 2.0F

            ' The offset clears the major tick length plus the label box height. The label box
            ' is the one stored by the last SetBoundingBox call in GetSpace.
            Dim delta As Single = _majorTick.getScaledLength(scaleFactor) + _
                _tickLabels.BoundingBox.Height

            _title.Draw(graphicsDevice, Me, displayTitle, pixLoc, delta, scaleFactor)

        End If

    End Sub

#End Region

#Region " Handles Scale Methods "

    ''' <summary>
    ''' Set the final range for this axis based on the data and scale information.
    ''' </summary>
    ''' <remarks>
    ''' This method is called during the Draw method prior to performing any layout
    ''' calculations.  It is responsible for setting the _min, _max, _stepSize, and
    ''' _scaleExponent values, assuming they are not specifically specified by the
    ''' user (IsMinScaled/IsMaxScaled are false).  The internal range variable, _userScaleRange is
    ''' initialized, as well as the _max,_stepSize, and _scaleExponent values.
    ''' </remarks>
    Private Sub setFinalUserScaleRange()


        ' Spacing must be set first, because the linear case below rounds the limits to it.
        _majorTick.SetSpacing(Me)
        _minorTick.SetSpacing(Me)

        ' Assume data type = Double

        ' set the user scale range based on the current internal range settings
        Select Case _coordinateScale.Type

            ' Date limits are used unrounded, and the exponent is forced to 0 even when
            ' ScaleExponent.AutoScale is off.
            Case CoordinateScaleType.Date ' Date
                _userScaleRange = New RangeR(_min.Value, _max.Value)
                _scaleExponent.Value = 0

            Case CoordinateScaleType.Linear, CoordinateScaleType.StripChart ' Linear
                ' Make sure _min and _max are even multiples of the _stepSize
                ' unless _min, _max, or _stepSize is specified
                ' Recalculate this each time, in case the step size has been
                ' modified since the last time it was calculated
                If _min.AutoScale Then
                    ' An automatic, nonzero min is lowered by Scale.Mod of itself against the
                    ' major spacing, so that it falls on the tick grid. A zero min is left as
                    ' it is.
                    If _min.Value <> 0 Then _min.Value -= Scale.Mod(_min.Value, _majorTick.Spacing)
                    If _min.Value <> 0 Then
                        ' The digit count is clamped to 0 through 15, because
                        ' Math.Round(Double, Integer) throws ArgumentOutOfRangeException
                        ' outside that range. Rounding removes floating-point residue left by
                        ' the subtraction.
                        Dim nDec As Integer = _majorTick(Me) + 2
                        nDec = Math.Max(nDec, 0)
                        nDec = Math.Min(nDec, 15)
                        _min.Value = Math.Round(_min.Value, nDec)
                    End If

                End If
                ' The span from min to an automatic max is padded up by the spacing minus its
                ' Scale.Mod remainder. Max is then rebuilt as min plus that span, keeping both
                ' limits on the same tick grid.
                If _max.AutoScale Then
                    Dim tempMax As Double = _max.Value - _min.Value
                    Dim mod1 As Double = Scale.Mod(tempMax, _majorTick.Spacing)
                    If mod1 <> 0 Then tempMax += _majorTick.Spacing - Scale.Mod(tempMax, _majorTick.Spacing)
                    Dim nDec As Integer = _majorTick(Me) + 2
                    nDec = Math.Max(nDec, 0)
                    nDec = Math.Min(nDec, 15)
                    tempMax = Math.Round(tempMax, nDec)

                    _max.Value = _min.Value + tempMax

                End If

                ' The limits are stored in data units, so Transform interpolates on them
                ' directly for linear and strip-chart axes.
                _userScaleRange = New RangeR(_min.Value, _max.Value)

                ' The exponent is recomputed from the new range only while its AutoScale flag
                ' is on. A value set by hand survives the rescale.
                If _scaleExponent.AutoScale Then _
                    _scaleExponent.Value = _userScaleRange.GetExponent(_isEngineeringScale)

            ' The logs of the limits are stored, so Transform must apply SafeLogBase10 to each
            ' value. The initial pass has already moved automatic limits to whole decades.
            Case CoordinateScaleType.Log  ' Log
                ' Make sure _min and _max are even multiples of the _stepSize
                ' NOTE:  No StepSize for Log.
                _userScaleRange = New RangeR( _
                   Scale.SafeLogBase10(_min.Value), _
                   Scale.SafeLogBase10(_max.Value))
                If _scaleExponent.AutoScale Then _scaleExponent.Value = 0

            ' Text limits are used as they are, and the exponent is forced to 0.
            Case CoordinateScaleType.Text  ' Text
                _userScaleRange = New RangeR(_min.Value, _max.Value)
                _scaleExponent.Value = 0

        End Select

        ' Set xAdjust
        _majorTick.SetValues(Me)

    End Sub

    ''' <summary>
    ''' Sets the initial scale range for the <see cref="Axis" /> based on
    ''' minimum Value or maximum Value available.
    ''' </summary>
    ''' <remarks>
    ''' This method is responsible for verifying that at least some
    ''' nominal range is defined for the <see cref="Axis" /> on the graph.
    ''' It should be called during the <see cref="Axis.Draw" /> method,
    ''' prior to any calls to setFinalUserScaleRange, or layout calculations.
    ''' </remarks>
    ''' <param name="minValue">The minimum available data in teh dataset.</param>
    ''' <param name="maxValue">The maximum available dataset available in teh dataset.
    ''' Both values will be changed based on the type of data and other
    ''' range settings.</param>
    Private Sub setInitialUserScaleRange(ByVal minValue As Double, ByVal maxValue As Double)

        ' Automatic ends take the supplied data limits, and fixed ends keep their values.
        ' Every later step here changes only ends that are still automatic, except where a
        ' range has to be widened.
        If _min.AutoScale Then _min.Value = minValue
        If _max.AutoScale Then _max.Value = maxValue

        Select Case _coordinateScale.Type

            Case CoordinateScaleType.Date      ' Date
                ' A date range narrower than ScaleDefaults.MinRange is widened by 1.0, raising
                ' max when it is automatic and otherwise lowering min.
                If Range < ScaleDefaults.MinRange Then
                    If _max.AutoScale Then
                        _max.Value = 1.0 + _min.Value
                    Else
                        _min.Value = _max.Value - 1.0
                    End If
                End If

                ' Automatic ends are pushed outward by the major tick's date spacing:
                ' direction -1 for min and 1 for max. The spacing is first picked for this
                ' range, so the ends round to its interval type rather than to the last one.
                _majorTick.SetSpacing(Me)
                If _min.AutoScale Then _min.Value = _majorTick.getEvenDateSpacing(_min.Value, -1)
                If _max.AutoScale Then _max.Value = _majorTick.getEvenDateSpacing(_max.Value, 1)

            Case CoordinateScaleType.Linear, CoordinateScaleType.StripChart ' Linear
                ' A linear range narrower than ScaleDefaults.MinRange is widened by 1.0; for
                ' example, min and max both 5 with automatic max become 5 and 6.
                If Range < ScaleDefaults.MinRange Then
                    If _max.AutoScale Then
                        _max.Value = 1.0 + _min.Value
                    Else
                        _min.Value = _max.Value - 1.0
                    End If
                End If
                ' check for data all greater than or less than zero
                If _min.AutoScale AndAlso _min.Value > 0.0 AndAlso _min.Value / Range < ScaleDefaults.ZeroLever Then _
                     _min.Value = 0.0
                ' When all data are positive and min/Range is below ScaleDefaults.ZeroLever,
                ' min drops to 0 so the axis includes zero (2 to 100 gives 2/98, about 0.02).
                ' This line does the same for a negative automatic max.
                If _max.AutoScale AndAlso _max.Value < 0.0 AndAlso _
                     Math.Abs(_max.Value / Range) < ScaleDefaults.ZeroLever Then _
                     _max.Value = 0.0

            ' Log axes cannot take nonpositive limits. If both are nonpositive the axis
            ' becomes 1 to 10; otherwise the bad end is set a decade from the good one, so min
            ' -5 and max 500 become 50 and 500.
            Case CoordinateScaleType.Log      ' Log scale
                ' Default to a temp range of 1 to 10
                If _min.Value <= 0.0 AndAlso _max.Value <= 0.0 Then
                    _min.Value = 1.0
                    _max.Value = 10.0
                    ' Only min is less than zero
                ElseIf _min.Value <= 0.0 Then
                    ' This adjusts min even when min is fixed by the user, because a
                    ' nonpositive value has no logarithm.
                    _min.Value = _max.Value / 10
                    ' Only max is less than zero
                ElseIf _max.Value <= 0.0 Then
                    _max.Value = _min.Value * 10
                    ' min and max are both valid
                End If

                ' A log range that is still too narrow is widened by a factor of 10 on the
                ' automatic side, or on the min side when max is fixed.
                If Range < ScaleDefaults.MinRange Then
                    If _max.AutoScale Then
                        _max.Value = _min.Value * 10
                    Else
                        _min.Value = _max.Value / 10
                    End If
                End If

                ' Automatic ends snap outward to whole decades, so 50 becomes 10 and 500
                ' becomes 1000.
                If _min.AutoScale Then _min.Value = 10 ^ Math.Floor( _
                     Math.Log10(_min.Value))

                If _max.AutoScale Then _max.Value = 10 ^ Math.Ceiling( _
                     Math.Log10(_max.Value))

            ' With labels present, automatic limits become 0 and the label count plus 1, so
            ' five labels give 0 to 6.
            Case CoordinateScaleType.Text     ' Text scale
                If _tickLabels.TextLabels() IsNot Nothing Then
                    ' min it zero, unless specified
                    If _min.AutoScale Then _min.Value = 0
                    ' max it the number of entries
                    If _max.AutoScale Then _max.Value = _tickLabels.TextLabels.Length + 1
                End If

                ' Text axes use 0.1 as the narrowness test and widen by 10, not by
                ' ScaleDefaults.MinRange and 1.0.
                If Range < 0.1 Then
                    If _max.AutoScale Then
                        _max.Value = _min.Value + 10
                    Else
                        _min.Value = _max.Value - 10
                    End If
                End If

        End Select

    End Sub

#End Region


    ''' <summary>
    ''' Determines whether the scale exponent is calculated in engineering (multiples of 3) form.
    ''' </summary>
    Private _isEngineeringScale As Boolean = True

#Region " Matrix Methods "

    ''' <summary>
    ''' Configure the <see cref="Graphics" /> transform matrix for drawing this
    ''' <see cref="Axis">Axis</see>.
    ''' </summary>
    ''' <remarks>
    ''' The coordinate system
    ''' used by .Net is defined by the x axis being the horizontal axis
    ''' (horizontal orientation) and the y axis being the vertical axis.  It
    ''' defines a two-dimensional screen space from the gdi system with (0,0)
    ''' at the left and increasing downward (for y) and to the right 
    ''' (for x).  To draw a graph or or XY scatter plot, the Y axis must be inverted
    ''' with respect to the screen because the axis is increasing in an upward
    ''' direction rather than a downward direction.  the X axis is normal.  The draw
    ''' code assumes the screen space is to be inverted.  Thus, with a
    ''' rectangle of "axisArea," set the transform matrix differently for
    ''' each <see cref="Axis">axis</see>:
    ''' <list type="bullet">
    ''' <item>
    ''' XAxis:  Move the origin to the lower left (i.e., +x moves right, +y moves
    ''' up).  Note that the gdi system defines a <see cref="Pane" /> <see cref="Location" />
    ''' at the top left, so for the x axis you simply need to move the origin down
    ''' by the _rect.Height.  This means that drawing an X to (5,50) would move the
    ''' origin to (5, _rect.Height) then draw to the location (5, _rect.Height - 50).
    ''' This effectively defines the y value in units "up" the X axis, but draws it
    ''' as though it had been "down" the screen.
    ''' </item>
    ''' <item>
    ''' YAxis:  Swap the x and y axes.  In effect, rotate 90 degrees clockwise.
    ''' </item>
    ''' <item>
    ''' Y2Axis:  Swap the x and y axes and invert the x axis.  In effect,
    ''' rotate 90 degrees counter-clockwise.
    ''' </item>
    ''' </list>
    ''' </remarks>
    ''' <param name="graphicsDevice">A reference to the <see cref="Graphics" /> device</param>
    ''' <param name="axisArea">
    ''' The <see cref="RectangleF" /> circumscribing this area.</param>
    Private Sub setTransformMatrix(ByVal graphicsDevice As Graphics, _
                                   ByVal axisArea As RectangleF)


        ' Each case translates and rotates the device so that drawing code can treat every
        ' axis as a horizontal line along the new origin.
        If graphicsDevice Is Nothing Then Throw New ArgumentNullException("graphicsDevice")

        Select Case _type

            ' The X axis has no rotation. Its area spans y from −Height to 0, so Bottom is 0
            ' and Top is the far edge, where the grid ends.
            Case AxisType.X

                ' Move the origin (0,0) to the bottom-left corner of _axisRect
                graphicsDevice.TranslateTransform(axisArea.Left, axisArea.Bottom)
                ' Define the drawing rectangle
                _transformedArea = New RectangleF(0, -axisArea.Height, axisArea.Width, axisArea.Height)

            ' A 90° clockwise rotation makes local x run down the left edge of the area. Local
            ' y from −Width to 0 maps across the area, so Bottom is again 0.
            Case AxisType.Y

                ' Translate the origin (0,0) to the top-left corner of _axisRect
                graphicsDevice.TranslateTransform(axisArea.Left, axisArea.Top)
                ' Rotate the axis clockwise 90 degrees to make it vertical
                graphicsDevice.RotateTransform(90)
                ' Define the drawing rectangle for the vertical axis
                _transformedArea = New RectangleF(0, -axisArea.Width, axisArea.Height, axisArea.Width)

            ' A 90° counter-clockwise rotation about the bottom-right corner makes local x run
            ' up the right edge. The negative height still gives a Bottom of 0.
            Case AxisType.Y2

                ' Translate the origin (0,0) to the bottom-right corner of _axisRect
                graphicsDevice.TranslateTransform(axisArea.Right, axisArea.Bottom)
                ' Rotate the axis clockwise -90 (counter-clockwise) degrees to make it vertical
                graphicsDevice.RotateTransform(-90)
                ' Define the drawing rectangle for the vertical axis
                _transformedArea = New RectangleF(0, axisArea.Width, axisArea.Height, -axisArea.Width)

        End Select

    End Sub

#End Region

#Region " Initialization Methods "

    ''' <summary>
    ''' Default Axis initializer.  If the constructor asks for a specific
    ''' Axis type, it passes it along in the <paramref name="type" /> property.
    ''' </summary>
    ''' <param name="title">
    ''' A string representing the axis title.
    ''' </param>
    ''' <param name="type">
    ''' A member of the <see cref="AxisType" /> enumeration.
    ''' </param>
    ''' <param name="drawingPane">
    ''' Pane reference to which this <see cref="Axis" /> object belongs.
    ''' </param>
    ''' <exception cref="BaseException">
    ''' Thrown if initialization failed
    ''' </exception>
    ''' <exception cref="ArgumentNullException">
    ''' Thrown if the <paramref name="title"/> or
    ''' <paramref name="drawingPane"/> parameter is null.
    ''' </exception>
    Private Sub onInstantiate(ByVal title As String, ByVal type As AxisType, ByVal drawingPane As Pane)

        ' The activity text is copied into the status message if initialization fails below.
        Dim activity As String = String.Empty
        Try

            If title Is Nothing Then Throw New ArgumentNullException("title")
            If drawingPane Is Nothing Then Throw New ArgumentNullException("drawingPane")

            activity = "instantiating"
            _pane = drawingPane
            ' The Boolean argument is the only difference between the major and minor tick
            ' objects.
            _majorTick = New Tick(True)
            _minorTick = New Tick(False)
            _grid = New Grid()
            _tickLabels = New Labels(_pane)
            _title = New AxisTitle(title, _pane)
            _reversed = False
            _visible = ScaleDefaults.Visible
            _max = ScaleDefaults.Max
            _min = ScaleDefaults.Min
            _scaleExponent = ScaleDefaults.ScaleExponent
            _coordinateScale = New CoordinateScale(ScaleDefaults.CoordinateScale)
            _reversed = ScaleDefaults.Reversed
            ' The axis always starts visible, whatever ScaleDefaults.Visible holds, because
            ' this later assignment is the one that remains.
            _visible = True
            _lineColor = AxisDefaults.LineColor
            _type = type

            ' Title and label angles are chosen per axis type to suit the rotation that
            ' setTransformMatrix later applies for that type.
            Select Case _type
                Case AxisType.X
                    _title.Appearance.Angle = 0
                    _tickLabels.Appearance.Angle = 0
                Case AxisType.Y
                    _title.Appearance.Angle = -180
                    _tickLabels.Appearance.Angle = 90
                Case AxisType.Y2
                    _title.Appearance.Angle = 0
                    _tickLabels.Appearance.Angle = -90
            End Select

        Catch ex As BaseException
            ' Only BaseException is caught and rethrown with the activity in its message.
            ' Other exceptions, such as ArgumentNullException, pass through unchanged.
            Me._statusMessage = String.Format(Globalization.CultureInfo.CurrentCulture, "{0} failed {1}", Me.GetType, activity)
            Throw New BaseException(Me._statusMessage, ex)
        End Try
    End Sub

#End Region

End Class

Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.ComponentModel

#Region " LEGEND "

''' <summary>
''' Draws the legend of the curves of a drawing pane.
''' </summary>
Public Class Legend
  Implements ICloneable, IDisposable

#Region " CONSTRUCTION AND CLONING "

  ''' <summary>
  ''' Set once by Dispose(Boolean), so that a second Dispose call neither disposes the appearance
  ''' and frame again nor repeats the finalization step.
  ''' </summary>
  Private disposed As Boolean

  ''' <summary>
  ''' Requires a non-null pane and reads every setting from LegendDefaults once, through
  ''' onInstantiate. The area, column count and column width stay at their zero values until
  ''' getAxisArea runs, so Draw relies on that call coming first.
  ''' </summary>
  Public Sub New(ByVal drawingPane As Pane)
    MyBase.New()
    If drawingPane Is Nothing Then
      Throw New ArgumentNullException("drawingPane")
    End If
    onInstantiate()
    _pane = drawingPane
  End Sub

  ''' <summary>
  ''' Placement, area, flags and pane are taken straight from the model, while frame and
  ''' appearance come from their own Copy calls. Columns and column width are not carried over, so
  ''' a copy needs its own getAxisArea pass before it is drawn.
  ''' </summary>
  Public Sub New(ByVal model As Legend)
    MyBase.New()
    If model Is Nothing Then
      Throw New ArgumentNullException("model")
    End If
    _area = model._area
    _placement = model._placement
    _frame = model._frame.Copy()
    _horizontalStack = model._horizontalStack
    _visible = model._visible
    _appearance = model._appearance.Copy()
    _pane = model._pane
  End Sub

  ''' <summary>
  ''' Public entry point that goes through the protected overload with disposing set to True.
  ''' </summary>
  Public Sub Dispose() Implements IDisposable.Dispose
    Dispose(True)
  End Sub

  ''' <summary>
  ''' Derived classes extend this to release their own resources. The owned appearance and frame
  ''' are released and cleared only when disposing is True, but the flag is set in either case.
  ''' </summary>
  Protected Overridable Sub Dispose(ByVal disposing As Boolean)
    If Not disposed Then
      If disposing Then
        If _appearance IsNot Nothing Then
          _appearance.Dispose()
          _appearance = Nothing
        End If
        If _frame IsNot Nothing Then
          _frame.Dispose()
          _frame = Nothing
        End If
        ' Finalization is suppressed only on the explicit disposal path.
        GC.SuppressFinalize(Me)
      End If
      disposed = True
    End If
  End Sub

  ''' <summary>
  ''' Returns the same object as Copy, typed as Object to satisfy ICloneable.
  ''' </summary>
  Public Function Clone() As Object Implements ICloneable.Clone
    Return Copy()
  End Function

  Public Function Copy() As Legend
    Return New Legend(Me)
  End Function

#End Region

#Region " LAYOUT PARAMETERS "

  ''' <summary>
  ''' All horizontal layout values are multiples of the measured width of "x": margin before the
  ''' line sample, gap between sample and label, sample length, margin after the label, and gap
  ''' between legend and axis area. For example, with "x" 7 units wide, the fixed part of every
  ''' column is 7 * (0.5 + 0.5 + 2 + 0.5) = 24.5.
  ''' </summary>
  Private _lineLeftMarginCharacterWidth As Single = 0.5F
  Private _lineRightMarginCharacterWidth As Single = 0.5F
  Private _lineLengthCharacterWidth As Single = 2.0F
  Private _rightMarginCharacterWidth As Single = 0.5F
  Private _legendHorizontalgapCharacterWidth As Single = 0.5F
  ''' <summary>
  ''' Vertical gap is a multiple of the scaled font height rather than of the character width.
  ''' </summary>
  Private _legendVerticalgapCharacterHeight As Single = 0.5F

#End Region

#Region " METHODS "

  ''' <summary>
  ''' Draws the legend entries for all curves of the pane.
  ''' </summary>
  Public Sub Draw(ByVal graphicsDevice As Graphics)

    ' A hidden legend draws nothing, not even its frame, and returns before the argument check.
    If Not _visible Then
      Return
    End If
    If graphicsDevice Is Nothing Then
      Throw New ArgumentNullException("graphicsDevice")
    End If

    ' Clips to the pane's draw area, so an entry that runs past it is cut at the pane edge.
    graphicsDevice.SetClip(_pane.DrawArea)

    ' With no curves, getAxisArea leaves the area empty, so the frame is skipped as well.
    If _pane.Curves.Count > 0 Then
      _frame.Draw(graphicsDevice, _area)
    End If

    Dim charHeight As Single
    ' Character width and height are measured the same way as in getAxisArea, but with the
    ' pane's scale factor. The two must agree, or the entries would not fit the rectangle
    ' computed there.
    Dim charWidth As Single = _appearance.MeasureString(graphicsDevice, "x", _pane.ScaleFactor).Width
    charHeight = _appearance.ScaledFont.Height
    Dim halfCharHeight As Single = charHeight / 2.0F
    Dim x As Single
    Dim y As Single

    ' Each entry's cell comes from its SerialNumber, counted from 1, filling rows left to right.
    ' With 3 columns, serial 5 gives column (4 Mod 3) = 1 and row Floor(4 / 3) = 1. Its x is the
    ' area's left plus a half-character margin plus one column width, and its y is one character
    ' height below the top.
    For Each curveItem As Curve In _pane.Curves
      x = _area.Left + charWidth * _lineLeftMarginCharacterWidth + ((curveItem.SerialNumber - 1) Mod _columns) * _columnWidth
      y = _area.Top + CSng(Math.Floor((curveItem.SerialNumber - 1) / _columns)) * charHeight
      ' The label starts after the line sample and its right gap, (0.5 + 2) character widths
      ' past x, and is aligned by its top-left corner.
      _appearance.Draw(graphicsDevice, curveItem.Label, x + (_lineRightMarginCharacterWidth + _lineLengthCharacterWidth) * charWidth, y, _
                       Alignment.HorizontalType.Left, Alignment.VerticalType.Top, _pane.ScaleFactor)
      ' The line sample runs the line length across, at half a character height down, so it sits
      ' level with the middle of the label's row.
      curveItem.Cord.Draw(graphicsDevice, x, y + halfCharHeight, x + _lineLengthCharacterWidth * charWidth, y + halfCharHeight)
      ' The symbol is centred on the line sample, one character width past x with the default
      ' length of two.
      curveItem.Symbol.Draw(graphicsDevice, x + charWidth * _lineLengthCharacterWidth / 2.0F, y + halfCharHeight, _pane.ScaleFactor)
    Next

  End Sub

  ''' <summary>
  ''' Calculates the legend area and returns the axis area left over.
  ''' </summary>
  Friend Function getAxisArea(ByVal graphicsDevice As Graphics, ByVal curves As CurveCollection, ByVal scaleFactor As Double, _
                              ByVal drawArea As RectangleF, ByVal axisArea As RectangleF) As RectangleF

    ' When hidden, the axis area is returned unchanged, and the area, columns and column width
    ' keep the values from any earlier pass.
    If Not _visible Then
      Return axisArea
    End If
    If graphicsDevice Is Nothing Then
      Throw New ArgumentNullException("graphicsDevice")
    End If

    ' Resets the layout on every pass. With no curves, the area stays empty and the legend
    ' occupies no space.
    _area = RectangleF.Empty
    _columns = 1
    _columnWidth = 1.0F

    If graphicsDevice Is Nothing Then
      Throw New ArgumentNullException("graphicsDevice")
    End If

    Dim charHeight As Single
    ' Measured with the scaleFactor argument rather than the pane's, so the caller controls the
    ' scale used for layout.
    Dim charWidth As Single = _appearance.MeasureString(graphicsDevice, "x", scaleFactor).Width
    charHeight = _appearance.ScaledFont.Height

    Dim horizontalGap As Single
    Dim legendHeight As Single
    Dim legendWidth As Single
    Dim maxLabelWidth As Single
    ' Gaps that separate an outside legend from the axis area, a half character in each
    ' direction by default.
    Dim verticalGap As Single = charHeight * _legendVerticalgapCharacterHeight
    horizontalGap = charWidth * _legendHorizontalgapCharacterWidth
    maxLabelWidth = 0.0F

    Dim availableWidth As Single
    ' Only the widest label is kept, so every column gets the same width.
    For Each curveItem As Curve In curves
      maxLabelWidth = Math.Max(maxLabelWidth, _appearance.MeasureString(graphicsDevice, curveItem.Label, scaleFactor).Width)
    Next

    ' Stacked mode fits several entries per row. Left and Right get no width, so they always end
    ' up with one column. Top and bottom bands may use the full axis width. Inside placements
    ' use half of it, leaving room for the plot.
    If _horizontalStack Then
      Select Case _placement
        Case PlacementType.Left, PlacementType.Right
          availableWidth = 0.0F
        Case PlacementType.TopLeft, PlacementType.TopRight, PlacementType.BottomLeft, PlacementType.BottomRight
          availableWidth = axisArea.Width
        Case PlacementType.InsideTopLeft, PlacementType.InsideTopRight, PlacementType.InsideBottomLeft, PlacementType.InsideBottomRight
          availableWidth = axisArea.Width / 2.0F
        Case Else
          availableWidth = 0.0F
      End Select
      ' Column width is the fixed margins plus the widest label. For example, 24.5 + 50 = 74.5
      ' for a 50-unit label.
      _columnWidth = charWidth * (_lineLeftMarginCharacterWidth + _lineRightMarginCharacterWidth + _lineLengthCharacterWidth + _rightMarginCharacterWidth) + maxLabelWidth
      If maxLabelWidth > 0.0F Then
        ' Only the number of whole columns counts: an axis width of 400 gives Floor(400 / 74.5)
        ' = 5. With all labels empty, the count stays at the 1 set by the reset.
        _columns = CInt(Math.Floor(availableWidth / _columnWidth))
      End If
      ' There are never more columns than curves; five that fit with three curves become three.
      If _columns > curves.Count Then
        _columns = curves.Count
      End If
      ' Zero occurs when not even one column fits, or when there are no curves. Forcing it to 1
      ' keeps the division below and the Mod in Draw away from zero.
      If _columns = 0 Then
        _columns = 1
      End If
    Else
      ' Without stacking, the column count stays at 1, so the entries form a single vertical
      ' list.
      _columnWidth = charWidth * (_lineLeftMarginCharacterWidth + _lineRightMarginCharacterWidth + _lineLengthCharacterWidth + _rightMarginCharacterWidth) + maxLabelWidth
    End If

    ' The "/" operator here yields a Double, so Ceiling rounds up partial rows. For example, 7
    ' curves in 3 columns give 3 rows, each one character high.
    legendWidth = _columns * _columnWidth
    legendHeight = CSng(Math.Ceiling(curves.Count / _columns)) * charHeight

    ' The placement sets both where the legend sits and how much the axis area shrinks. Outside
    ' placements give up the legend size plus a gap, while inside placements overlay the plot
    ' and leave the axis area unchanged.
    If curves.Count > 0 Then
      Select Case _placement
        Case PlacementType.Right
          ' Sits flush with the draw area's right edge, level with the axis top. The axis area
          ' keeps its left edge and loses the legend width plus the horizontal gap.
          _area.X = drawArea.Right - legendWidth
          _area.Y = axisArea.Top
          axisArea.Width -= legendWidth + horizontalGap
        ' Above the plot at the left. The axis area moves down and loses the same amount of
        ' height, so its bottom edge stays put.
        Case PlacementType.TopLeft
          _area.X = axisArea.Left
          _area.Y = axisArea.Top
          axisArea.Y += legendHeight + verticalGap
          axisArea.Height -= legendHeight + verticalGap
        ' Same vertical change as TopLeft, with the legend right-aligned to the axis area.
        Case PlacementType.TopRight
          _area.X = axisArea.Right - legendWidth
          _area.Y = axisArea.Top
          axisArea.Y += legendHeight + verticalGap
          axisArea.Height -= legendHeight + verticalGap
        ' Sits on the draw area's bottom edge. The axis area keeps its top and loses height
        ' only.
        Case PlacementType.BottomLeft
          _area.X = axisArea.Left
          _area.Y = drawArea.Bottom - legendHeight
          axisArea.Height -= legendHeight + verticalGap
        Case PlacementType.BottomRight
          _area.X = axisArea.Right - legendWidth
          _area.Y = drawArea.Bottom - legendHeight
          axisArea.Height -= legendHeight + verticalGap
        ' The axis area moves right and narrows by the same amount, so its right edge stays
        ' fixed.
        Case PlacementType.Left
          _area.X = drawArea.Left
          _area.Y = axisArea.Top
          axisArea.X += legendWidth + horizontalGap
          axisArea.Width -= legendWidth + horizontalGap
        ' Inside placements anchor to a corner of the current axis area without reducing it.
        Case PlacementType.InsideTopRight
          _area.X = axisArea.Right - legendWidth
          _area.Y = axisArea.Top
        Case PlacementType.InsideTopLeft
          _area.X = axisArea.Left
          _area.Y = axisArea.Top
        Case PlacementType.InsideBottomRight
          _area.X = axisArea.Right - legendWidth
          _area.Y = axisArea.Bottom - legendHeight
        Case PlacementType.InsideBottomLeft
          _area.X = axisArea.Left
          _area.Y = axisArea.Bottom - legendHeight
      End Select
      ' Size is applied after the position for every placement.
      _area.Width = legendWidth
      _area.Height = legendHeight
    End If

    ' RectangleF is a structure passed ByVal, so the caller sees the reduced axis area only
    ' through this return value.
    Return axisArea

  End Function

#End Region

#Region " PROPERTIES "

  ''' <summary>
  ''' Owned by the legend and released in Dispose.
  ''' </summary>
  Private _appearance As TextAppearance
  Public ReadOnly Property Appearance() As TextAppearance
    Get
      Return _appearance
    End Get
  End Property

  ''' <summary>
  ''' An output of getAxisArea, which overwrites any value set here on its next pass.
  ''' </summary>
  Private _columns As Integer
  Public Property Columns() As Integer
    Get
      Return _columns
    End Get
    Set(ByVal Value As Integer)
      _columns = Value
    End Set
  End Property

  ''' <summary>
  ''' Also recalculated by getAxisArea; Draw uses it to step from one column to the next.
  ''' </summary>
  Private _columnWidth As Single
  Public Property ColumnWidth() As Single
    Get
      Return _columnWidth
    End Get
    Set(ByVal Value As Single)
      _columnWidth = Value
    End Set
  End Property

  ''' <summary>
  ''' Dispose releases whichever frame is assigned at that time.
  ''' </summary>
  Private _frame As Frame
  Public Property Frame() As Frame
    Get
      Return _frame
    End Get
    Set(ByVal Value As Frame)
      _frame = Value
    End Set
  End Property

  Private _visible As Boolean
  Public Property Visible() As Boolean
    Get
      Return _visible
    End Get
    Set(ByVal Value As Boolean)
      _visible = Value
    End Set
  End Property

  ''' <summary>
  ''' When False, the legend always has a single column regardless of the available width.
  ''' </summary>
  Private _horizontalStack As Boolean
  Public Property HorizontalStack() As Boolean
    Get
      Return _horizontalStack
    End Get
    Set(ByVal Value As Boolean)
      _horizontalStack = Value
    End Set
  End Property

  ''' <summary>
  ''' Supplies the curves, draw area and scale factor to Draw. getAxisArea takes these as
  ''' arguments instead.
  ''' </summary>
  Private _pane As Pane

  Private _placement As PlacementType
  Public Property Placement() As PlacementType
    Get
      Return _placement
    End Get
    Set(ByVal Value As PlacementType)
      _placement = Value
    End Set
  End Property

  ''' <summary>
  ''' Set by getAxisArea, and empty when there are no curves; Draw positions both the frame and
  ''' the entries from it.
  ''' </summary>
  Private _area As RectangleF
  Public ReadOnly Property Area() As RectangleF
    Get
      Return _area
    End Get
  End Property

  ''' <summary>
  ''' Filled with the type name and the failed action when onInstantiate catches an error.
  ''' </summary>
  Private _statusMessage As String = String.Empty
  Public Property StatusMessage() As String
    Get
      Return _statusMessage
    End Get
    Set(ByVal Value As String)
      _statusMessage = Value
    End Set
  End Property

#End Region

#Region " PRIVATE METHODS "

  ''' <summary>
  ''' Builds a new frame and text appearance from LegendDefaults and copies the placement,
  ''' stacking and visibility defaults.
  ''' </summary>
  Private Sub onInstantiate()

    ' Note the state each action.
    ' This string is accessed in case execption processing is required.
    Dim action As String
    ' Only BaseException is caught and wrapped with the type and action; other exception types
    ' pass through unchanged.
    Try

      ' Note the action
      action = "instantiating"
      _placement = LegendDefaults.Placement
      _frame = New Frame()
      _frame.IsOutline = LegendDefaults.Framed
      _frame.Filled = LegendDefaults.Filled
      ' The frame is shown if it is either filled or outlined.
      _frame.Visible = LegendDefaults.Filled Or LegendDefaults.Framed
      _frame.LineColor = LegendDefaults.FrameColor
      _frame.LineWidth = LegendDefaults.FrameWidth
      _frame.FillColor = LegendDefaults.FillColor
      _horizontalStack = LegendDefaults.HorizontalStack
      _visible = LegendDefaults.Visible
      _appearance = New TextAppearance(LegendDefaults.Font, LegendDefaults.FontColor)
      ' Hides the label text's own frame, so only the legend-wide frame is drawn around the
      ' entries.
      _appearance.Frame.Visible = False

    Catch ex As BaseException
      ' Add additional information to the exception contents
      Me._statusMessage = String.Format(System.Globalization.CultureInfo.CurrentCulture, "{0} failed {1}", Me.GetType(), action)
      ' All exceptions are rethrown as BaseExceptions.
      Throw New BaseException(_statusMessage, ex)
    End Try
  End Sub

#End Region

#Region " TYPES "

  ''' <summary>
  ''' Left and Right sit beside the plot and get one column when stacked. The Top and Bottom
  ''' values form bands above or below the plot. The Inside values overlay a corner of the axis
  ''' area without shrinking it.
  ''' </summary>
  Public Enum PlacementType As Integer
    Left = 0
    Right = 1
    TopLeft = 2
    TopRight = 3
    BottomLeft = 4
    BottomRight = 5
    InsideTopLeft = 6
    InsideTopRight = 7
    InsideBottomLeft = 8
    InsideBottomRight = 9
  End Enum

#End Region

End Class

#End Region

#Region " LEGEND DEFAULTS "

''' <summary>
''' Provides the Legend defaults
''' </summary>
Public NotInheritable Class LegendDefaults

#Region " PROPERTIES "

  Private Shared _fontBold As Boolean
  Public Shared Property FontBold() As Boolean
    Get
      Return _fontBold
    End Get
    Set(ByVal Value As Boolean)
      _fontBold = value
    End Set
  End Property

  Private Shared _fontItalic As Boolean
  Public Shared Property FontItalic() As Boolean
    Get
      Return _fontItalic
    End Get
    Set(ByVal Value As Boolean)
      _fontItalic = value
    End Set
  End Property

  Private Shared _fontUnderline As Boolean
  Public Shared Property FontUnderline() As Boolean
    Get
      Return _fontUnderline
    End Get
    Set(ByVal Value As Boolean)
      _fontUnderline = value
    End Set
  End Property

#End Region

#Region " CONSTRUCTION AND CLONING "

  ''' <summary>
  ''' No instances can be created, and every member is shared. Changing a default therefore
  ''' affects only legends constructed afterwards, because Legend reads the defaults once in
  ''' onInstantiate.
  ''' </summary>
  Private Sub New()
    MyBase.New()
  End Sub

#End Region

#Region " FRAME "

  Private Shared _frameWidth As Single = 1.0F
  Public Shared Property FrameWidth() As Single
    Get
      Return _frameWidth
    End Get
    Set(ByVal Value As Single)
      _frameWidth = value
    End Set
  End Property

  Private Shared _frameColor As System.Drawing.Color = Color.Black
  Public Shared Property FrameColor() As System.Drawing.Color
    Get
      Return _frameColor
    End Get
    Set(ByVal Value As System.Drawing.Color)
      _frameColor = value
    End Set
  End Property

  Private Shared _fillColor As System.Drawing.Color = Color.White
  Public Shared Property FillColor() As System.Drawing.Color
    Get
      Return _fillColor
    End Get
    Set(ByVal Value As System.Drawing.Color)
      _fillColor = value
    End Set
  End Property

#End Region

#Region " CONFIGURATION "

  ''' <summary>
  ''' By default the legend sits above the plot, starting at its left edge.
  ''' </summary>
  Private Shared _placement As Legend.PlacementType = Legend.PlacementType.TopLeft
  Public Shared Property Placement() As Legend.PlacementType
    Get
      Return _placement
    End Get
    Set(ByVal Value As Legend.PlacementType)
      _placement = value
    End Set
  End Property

  ''' <summary>
  ''' Together with Filled, this decides whether a new legend's frame is visible at all.
  ''' </summary>
  Private Shared _framed As Boolean = True
  Public Shared Property Framed() As Boolean
    Get
      Return _framed
    End Get
    Set(ByVal Value As Boolean)
      _framed = value
    End Set
  End Property

  Private Shared _visible As Boolean = True
  Public Shared Property Visible() As Boolean
    Get
      Return _visible
    End Get
    Set(ByVal Value As Boolean)
      _visible = value
    End Set
  End Property

  Private Shared _filled As Boolean = True
  Public Shared Property Filled() As Boolean
    Get
      Return _filled
    End Get
    Set(ByVal Value As Boolean)
      _filled = value
    End Set
  End Property

  ''' <summary>
  ''' By default the legend packs as many entries per row as the available width allows.
  ''' </summary>
  Private Shared _horizontalStack As Boolean = True
  Public Shared Property HorizontalStack() As Boolean
    Get
      Return _horizontalStack
    End Get
    Set(ByVal Value As Boolean)
      _horizontalStack = value
    End Set
  End Property

#End Region

#Region " FONT PARAMETERS "

  ''' <summary>
  ''' This one shared Font instance is handed to each new legend's text appearance.
  ''' </summary>
  Private Shared _font As Font = New Font("Arial", 12, FontStyle.Regular)
  Public Shared Property Font() As Font
    Get
      Return _font
    End Get
    Set(ByVal Value As Font)
      _font = value
    End Set
  End Property

  Private Shared _fontColor As Color = Color.Black
  Public Shared Property FontColor() As System.Drawing.Color
    Get
      Return _fontColor
    End Get
    Set(ByVal Value As System.Drawing.Color)
      _fontColor = value
    End Set
  End Property

#End Region

End Class

#End Region

#Region " MARGINS "

''' <summary>
''' Holds the margins on the sides of a rectangular area.
''' </summary>
Public Structure Margins

  ''' <summary>
  ''' Stores the four sizes exactly as given, with no range check.
  ''' </summary>
  Public Sub New(ByVal left As Integer, ByVal right As Integer, ByVal top As Integer, ByVal bottom As Integer)
    Me.New()
    onInstantiate(left, right, top, bottom)
  End Sub

  ''' <summary>
  ''' CInt rounds half to even, so 2.5 becomes 2 and 3.5 becomes 4. Values outside the Integer
  ''' range raise an OverflowException.
  ''' </summary>
  Public Sub New(ByVal left As Double, ByVal right As Double, ByVal top As Double, ByVal bottom As Double)
    Me.New()
    onInstantiate(CInt(left), CInt(right), CInt(top), CInt(bottom))
  End Sub

  ''' <summary>
  ''' Get/Set the size, in points, for the bottom margin
  ''' </summary>
  Public Property Bottom() As Integer
    Get
      Return _bottom
    End Get
    Set(ByVal Value As Integer)
      _bottom = value
    End Set
  End Property
  Private _bottom As Integer

  ''' <summary>
  ''' Gets the sum of left and right margins.
  ''' </summary>
  Public ReadOnly Property Horizontal() As Integer
    Get
      ' Total width taken by the margins; for example, left 10 and right 5 give 15.
      Return Left + Right
    End Get
  End Property

  ''' <summary>
  ''' Get/Set the size, in points, for the left margin
  ''' </summary>
  Public Property Left() As Integer
    Get
      Return _left
    End Get
    Set(ByVal Value As Integer)
      _left = value
    End Set
  End Property
  Private _left As Integer

  ''' <summary>
  ''' A Point location made from the left and top margins
  ''' </summary>
  Public ReadOnly Property TopLeft() As System.Drawing.Point
    Get
      ' Offset of an inner area's origin from the outer area's origin.
      Return New Point(_left, _top)
    End Get
  End Property

  ''' <summary>
  ''' Get/Set the size, in points, for the right margin
  ''' </summary>
  Public Property Right() As Integer
    Get
      Return _right
    End Get
    Set(ByVal Value As Integer)
      _right = value
    End Set
  End Property
  Private _right As Integer

  ''' <summary>
  ''' Get/Set the size, in points, for the top margin
  ''' </summary>
  Public Property Top() As Integer
    Get
      Return _top
    End Get
    Set(ByVal Value As Integer)
      _top = value
    End Set
  End Property
  Private _top As Integer

  ''' <summary>
  ''' Gets the sum of top and bottom margins.
  ''' </summary>
  Public ReadOnly Property Vertical() As Integer
    Get
      Return Top + Bottom
    End Get
  End Property

  ''' <summary>
  ''' Compares this Margins struct to another object
  ''' </summary>
  ''' <param name="obj">The System.Object to make the comparison with</param>
  ''' <returns>True if the two contain the same values for all four margin
  ''' sizes, false otherwise</returns>
  Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean
    ' only compare this object with other Margins objects
    If obj Is Nothing OrElse Not TypeOf obj Is Margins Then
      Return False
    End If
    Dim mThat As Margins = CType(obj, Margins)
    ' All four sides must match exactly for the result to be True.
    Return mThat.Left = _left And mThat.Right = _right And mThat.Top = _top And mThat.Bottom = _bottom
  End Function

  ''' <summary>
  ''' Get the hash code associated with this Margins struct
  ''' </summary>
  ''' <returns>An integer hash code</returns>
  Public Overrides Function GetHashCode() As Integer
    ' Integer hash codes are the values themselves, so this is the XOR of the four sizes. Equal
    ' margins always hash the same. Swapped values also collide, such as (1, 2, 3, 4) and (2, 1,
    ' 4, 3).
    Return _left.GetHashCode() Xor _top.GetHashCode() Xor _right.GetHashCode() Xor _bottom.GetHashCode()
  End Function

  ''' <summary>
  ''' Creates a scaled version of this Margins struct.
  ''' </summary>
  ''' <param name="scaleFactor">Scaling factor</param>
  ''' <returns>A new Margins struct with calculated values based on the scale
  ''' </returns>
  Public Function GetScaledMargins(ByVal scaleFactor As Double) As Margins
    ' The products are Doubles and go through the Double constructor's rounding. For example,
    ' left 5 at a factor of 1.5 gives 7.5, which rounds to 8.
    Dim scaledMargins As New Margins( _
        _left * scaleFactor, _
        _right * scaleFactor, _
        _top * scaleFactor, _
        _bottom * scaleFactor)
    Return scaledMargins
  End Function

#Region " Construction and Cloning "

  ''' <summary>
  ''' Assigns the four sides in the same left, right, top, bottom order as the constructors.
  ''' </summary>
  Private Sub onInstantiate(ByVal left As Integer, ByVal right As Integer, ByVal top As Integer, ByVal bottom As Integer)

    ' Note the state each action.
    ' This string is accessed in case execption processing is required.
    Dim action As String = String.Empty
    Try

      ' Note the action
      action = "instantiating"
      _left = left
      _right = right
      _top = top
      _bottom = bottom

    Catch ex As BaseException
      ' Add additional information to the exception contents
      Dim msg As String = String.Format(System.Globalization.CultureInfo.CurrentCulture, "{0} failed {1}", Me.GetType(), action)
      ' All exceptions are rethrown as BaseExceptions.
      Throw New BaseException(msg, ex)
    End Try
  End Sub

#End Region

End Structure

''' <summary>
''' Holds the margins on the sides of a rectangular float area.
''' </summary>
Public Structure MarginsF

  ''' <summary>
  ''' Stores the four sizes exactly as given, with no range check.
  ''' </summary>
  Public Sub New(ByVal left As Single, ByVal right As Single, ByVal top As Single, ByVal bottom As Single)
    Me.New()
    onInstantiate(left, right, top, bottom)
  End Sub

  ''' <summary>
  ''' CSng narrows to single precision, so small differences between close Double values can be
  ''' lost.
  ''' </summary>
  Public Sub New(ByVal left As Double, ByVal right As Double, ByVal top As Double, ByVal bottom As Double)
    Me.New()
    onInstantiate(CSng(left), CSng(right), CSng(top), CSng(bottom))
  End Sub

  ''' <summary>
  ''' Shrinks the area by the margin totals and then moves it by the left and top margins. For
  ''' example, (0, 0, 200, 100) with left 10, right 5, top 8 and bottom 2 becomes (10, 8, 185,
  ''' 90). There is no clamping, so oversized margins yield a negative width or height.
  ''' </summary>
  Public Function GetAdjustedArea(ByVal area As System.Drawing.RectangleF) As System.Drawing.RectangleF
    area.Width -= Horizontal
    area.Height -= Vertical
    area.Offset(TopLeft)
    Return area
  End Function

  ''' <summary>
  ''' Scales the margins first, so a factor of 2 doubles every side before the area is adjusted.
  ''' </summary>
  Public Function GetAdjustedArea(ByVal area As System.Drawing.RectangleF, ByVal scaleFactor As Double) As System.Drawing.RectangleF
    Return Me.GetScaledMargins(scaleFactor).GetAdjustedArea(area)
  End Function

  ''' <summary>
  ''' Get/Set the size, in points, for the bottom margin
  ''' </summary>
  Public Property Bottom() As Single
    Get
      Return _bottom
    End Get
    Set(ByVal Value As Single)
      _bottom = value
    End Set
  End Property
  Private _bottom As Single

  ''' <summary>
  ''' Gets the sum of left and right margins.
  ''' </summary>
  Public ReadOnly Property Horizontal() As Single
    Get
      Return Left + Right
    End Get
  End Property

  ''' <summary>
  ''' Get/Set the size, in points, for the left margin
  ''' </summary>
  Public Property Left() As Single
    Get
      Return _left
    End Get
    Set(ByVal Value As Single)
      _left = value
    End Set
  End Property
  Private _left As Single

  ''' <summary>
  ''' A PointF location made from the left and top margins
  ''' </summary>
  Public ReadOnly Property TopLeft() As System.Drawing.PointF
    Get
      ' The same offset that GetAdjustedArea applies to the area's location.
      Return New PointF(_left, _top)
    End Get
  End Property

  ''' <summary>
  ''' Get/Set the size, in points, for the right margin
  ''' </summary>
  Public Property Right() As Single
    Get
      Return _right
    End Get
    Set(ByVal Value As Single)
      _right = value
    End Set
  End Property
  Private _right As Single

  ''' <summary>
  ''' Get/Set the size, in points, for the top margin
  ''' </summary>
  Public Property Top() As Single
    Get
      Return _top
    End Get
    Set(ByVal Value As Single)
      _top = value
    End Set
  End Property
  Private _top As Single

  ''' <summary>
  ''' Gets the sum of top and bottom margins.
  ''' </summary>
  Public ReadOnly Property Vertical() As Single
    Get
      Return Top + Bottom
    End Get
  End Property

  ''' <summary>
  ''' Compares this Margins struct to another object
  ''' </summary>
  ''' <param name="obj">The System.Object to make the comparison with</param>
  ''' <returns>True if the two contain the same values for all four margin
  ''' sizes, false otherwise</returns>
  Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean
    ' only compare this object with other Margins objects
    If obj Is Nothing OrElse Not TypeOf obj Is MarginsF Then
      Return False
    End If
    Dim mThat As MarginsF = CType(obj, MarginsF)
    ' Compares Single values exactly, so sides that differ only by rounding count as different.
    Return mThat.Left = _left And mThat.Right = _right And mThat.Top = _top And mThat.Bottom = _bottom
  End Function

  ''' <summary>
  ''' Get the hash code associated with this Margins struct
  ''' </summary>
  ''' <returns>An integer hash code</returns>
  Public Overrides Function GetHashCode() As Integer
    ' Combines the Single hash codes with XOR, so equal margins always produce equal hashes.
    Return _left.GetHashCode() Xor _top.GetHashCode() Xor _right.GetHashCode() Xor _bottom.GetHashCode()
  End Function

  ''' <summary>
  ''' Creates a scaled version of this Margins struct.
  ''' </summary>
  ''' <param name="scaleFactor">Scaling factor</param>
  ''' <returns>A new Margins struct with calculated values based on the scale
  ''' </returns>
  Public Function GetScaledMargins(ByVal scaleFactor As Double) As MarginsF
    ' Single times Double yields Double, and the Double constructor narrows each result back to
    ' Single.
    Dim scaledMargins As New MarginsF(
        _left * scaleFactor, _
        _right * scaleFactor, _
        _top * scaleFactor, _
        _bottom * scaleFactor)
    Return scaledMargins
  End Function

#Region " Construction and Cloning "

  ''' <summary>
  ''' Assigns the four sides in the same order as the constructors.
  ''' </summary>
  Private Sub onInstantiate(ByVal left As Single, ByVal right As Single, ByVal top As Single, ByVal bottom As Single)

    ' Note the state each action.
    ' This string is accessed in case execption processing is required.
    Dim action As String = String.Empty
    Try

      ' Note the action
      action = "instantiating"
      _left = left
      _right = right
      _top = top
      _bottom = bottom

    Catch ex As BaseException
      ' Add additional information to the exception contents
      Dim msg As String = String.Format(System.Globalization.CultureInfo.CurrentCulture, "{0} failed {1}", Me.GetType(), action)
      ' All exceptions are rethrown as BaseExceptions.
      Throw New BaseException(msg, ex)
    End Try
  End Sub

#End Region

End Structure

#End Region

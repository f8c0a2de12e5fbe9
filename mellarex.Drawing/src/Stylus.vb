#Region " REFERENCES "

Imports System.Drawing
Imports System.Windows.Forms
Imports System.Math

#End Region

''' <summary>Defines various stylus properties.</summary>
Public Class Stylus : Implements ICloneable

#Region " CONSTRUCTION "

  ''' <summary> Default Constructor.
  ''' </summary>
  ''' <remarks> </remarks>
  Public Sub New(ByVal drawingPane As Pane)
    MyBase.New()
    ' A pane is required. The defaults are loaded before the pane is stored.
    If drawingPane Is Nothing Then Throw New ArgumentNullException("drawingPane")
    Me.onInstantiate()
    Me._pane = drawingPane
  End Sub

  ''' <summary> Copy Constructor.
  ''' </summary>
  ''' <remarks> </remarks>
  Public Sub New(ByVal model As Stylus)
    MyBase.New()
    If model Is Nothing Then Throw New ArgumentNullException("model")
    ' Copies each drawing setting and the pane field; the status message is not copied and starts
    ' empty.
    Me._size = model._size
    Me._lineWidth = model._lineWidth
    Me._lineColor = model._lineColor
    Me._visible = model._visible
    Me._filled = model._filled
    Me._pane = model._pane
  End Sub

#End Region

#Region " METHODS "

  ''' <summary> Clone this object.
  ''' </summary>
  ''' <returns> </returns>
  ''' <remarks> </remarks>
  Public Function Clone() As Object Implements System.ICloneable.Clone
    Return Copy()
  End Function

  ''' <summary> Copy this object.
  ''' </summary>
  ''' <remarks> </remarks>
  Public Function Copy() As Stylus
    Return New Stylus(Me)
  End Function

  ''' <summary>Draws the arrow on the same side as the axis for the specified y value.  This method is generic to all Axis
  '''     sub-classes since it only deals with Y values.
  ''' </summary>
  ''' <param name="graphicsDevice"></param>
  ''' <param name="y"></param>
  ''' <param name="axisArea"> </param>
  ''' <param name="scaleFactor">The scaling factor to assume when drawing the arrow.</param>
  ''' <remarks>
  '''</remarks>
  Public Sub Draw(ByVal graphicsDevice As Graphics, ByVal y As Single, ByVal axisArea As RectangleF, ByVal scaleFactor As Double)

    ' A hidden stylus returns before the argument check, so a Nothing graphics object is accepted
    ' while Visible is False.
    If Not Me._visible Then Exit Sub

    If graphicsDevice Is Nothing Then Throw New ArgumentNullException("graphicsDevice")

    ' s is the scaled stylus size: Size 8 with scaleFactor 1.5 gives 12. The marker occupies the
    ' strip of width s that starts at x, the right edge of axisArea.
    Dim s As Single = Convert.ToSingle(Me.Size * scaleFactor)
    ' The cleared band reaches s/2 above the top and below the bottom of the axis area, which is
    ' half the marker height, so a marker whose tip sits at either end still lands on cleared
    ' ground.
    Dim x As Single = axisArea.X + axisArea.Width
    ' Clear the area of the stylus.  In case this is higher resolution, could use a backing store to remember what is under the stylus.  In general, thought, the values from
    ' the chart data will overwrite this anyway.
    graphicsDevice.FillRectangle(Brushes.Black, x, axisArea.Y - s / 2, s, axisArea.Height + s)
    Using brush As New SolidBrush(Me._lineColor), pen As New Pen(Me._lineColor, Me._lineWidth)
      ' Filled chooses between FillPolygon with the brush and DrawPolygon with the pen. Both use
      ' LineColor, and the pen is LineWidth wide.
      If Me._filled Then
        Me.fill(graphicsDevice, x, y, scaleFactor, brush)
      Else
        Me.outline(graphicsDevice, x, y, scaleFactor, pen)
      End If
    End Using

  End Sub

  ''' <summary> Draws an outline stylus.
  ''' </summary>
  ''' <remarks> </remarks>
  Private Sub outline(ByVal graphicsDevice As Graphics, ByVal x As Single, ByVal y As Single, ByVal scaleFactor As Double, ByVal pen As Pen)
    If graphicsDevice Is Nothing Then Throw New ArgumentNullException("graphicsDevice")
    graphicsDevice.DrawPolygon(pen, getStylusPolygon(x, y, scaleFactor))
  End Sub

  ''' <summary> Draws full stylus.
  ''' </summary>
  ''' <remarks> </remarks>
  Private Sub fill(ByVal graphicsDevice As Graphics, ByVal x As Single, ByVal y As Single, ByVal scaleFactor As Double, ByVal brush As Brush)
    If graphicsDevice Is Nothing Then Throw New ArgumentNullException("graphicsDevice")
    graphicsDevice.FillPolygon(brush, getStylusPolygon(x, y, scaleFactor))
  End Sub

  ''' <summary> Gets the stylus polygon points.
  ''' </summary>
  ''' <remarks> </remarks>
  Private Function getStylusPolygon(ByVal x As Single, ByVal y As Single, ByVal scaleFactor As Double) As PointF()
    ' The triangle has its tip at (x, y), pointing left toward the axis, and its upright base side
    ' units to the right, spanning y - side/2 to y + side/2. With side 12 the points are (x, y),
    ' (x + 12, y + 6) and (x + 12, y - 6).
    Dim side As Single = Convert.ToSingle(Me._size * scaleFactor)
    Dim height As Single = side / 2
    Dim p(3) As PointF
    p(0).X = x
    p(0).Y = y
    p(1).X = x + side
    p(1).Y = y + height
    p(2).X = p(1).X
    p(2).Y = y - height
    ' The fourth point repeats the first, so the outline closes back at the tip.
    p(3) = p(0)
    Return p
  End Function

  ''' <summary> Gets the axis area taking in account the stylus.
  ''' </summary>
  ''' <remarks> </remarks>
  Public Function GetAxisArea(ByVal scaleFactor As Double, ByVal axisArea As RectangleF) As RectangleF
    ' When visible, the width shrinks by the same scaled size that Draw uses. The right edge of
    ' the returned area is then where Draw puts the marker tip, and passing this result to Draw
    ' keeps the marker inside the original area. RectangleF is a structure passed ByVal, so the
    ' caller's rectangle is not changed.
    If Me._visible Then axisArea.Width -= Convert.ToSingle(Me.Size * scaleFactor)
    Return axisArea
  End Function

#End Region

#Region " PROPERTIES "

  ''' <summary>Determines whether or not to draw a filled arrow.  True draws filled arrows, false draws outlined arrows.</summary>
  Public Property Filled() As Boolean
    Get
      Return Me._filled
    End Get
    Set(ByVal Value As Boolean)
      Me._filled = Value
    End Set
  End Property
  Private _filled As Boolean

  ''' <summary>Sets whether the arrow is visible.  Default is true.</summary>
  ''' <remarks> </remarks>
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
  ''' Width of the line in points (1/72inch).
  ''' </summary>
  Public Property LineWidth() As Single
    Get
      Return Me._lineWidth
    End Get
    Set(ByVal value As Single)
      Me._lineWidth = value
    End Set
  End Property
  Private _lineWidth As Single

  ''' <summary>Color for the window line</summary>
  Public Property LineColor() As Color
    Get
      Return Me._lineColor
    End Get
    Set(ByVal value As Color)
      Me._lineColor = value
    End Set
  End Property
  Private _lineColor As Color

  Private _pane As Pane

  ''' <summary> Gets the stylus size in points.
  ''' </summary>
  ''' <value></value>
  ''' <remarks> </remarks>
  Public Property Size() As Single
    Get
      Return Me._size
    End Get
    Set(ByVal Value As Single)
      Me._size = Value
    End Set
  End Property
  Private _size As Single

  Private _statusMessage As String = String.Empty
  ''' <summary> Holds the initialization status message.
  ''' </summary>
  ''' <value></value>
  ''' <remarks> </remarks>
  Public Property StatusMessage() As String
    Get
      Return Me._statusMessage
    End Get
    Set(ByVal Value As String)
      Me._statusMessage = Value
    End Set
  End Property

#End Region

#Region " PRIVATE "

  ''' <summary> Instantiate the stylus.
  ''' </summary>
  ''' <remarks> </remarks>
  Private Sub onInstantiate()

    Dim activity As String = String.Empty
    Try

      ' Only BaseException is caught; it is wrapped with a message naming the type and this step,
      ' and the message is kept in StatusMessage. Other exceptions pass through unchanged.
      activity = "instantiating"

      ' set stylus sizes
      Me._size = StylusDefaults.Size

      ' set pen thickness
      Me._lineWidth = StylusDefaults.LineWidth

      ' set pen color
      Me._lineColor = StylusDefaults.LineColor

      ' set stylus visibility
      Me._visible = StylusDefaults.Visible

      ' set filled
      Me._filled = StylusDefaults.Filled

    Catch ex As BaseException

      Me._statusMessage = String.Format(Globalization.CultureInfo.CurrentCulture, "{0} failed {1}", Me.GetType, activity)
      Throw New BaseException(Me._statusMessage, ex)

    End Try

  End Sub

#End Region

End Class

''' <summary>Defines the default values used in creating instances of <see cref="Stylus"></see></summary>
Public NotInheritable Class StylusDefaults

  ''' <summary>
  ''' The private constructor keeps the class from being instantiated; every member is shared.
  ''' </summary>
  Private Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' The defaults are read once, when a Stylus is constructed, so changing one affects only
  ''' styluses built later, across the whole process.
  ''' </summary>
  Private Shared _filled As Boolean = True
  ''' <summary>Determines whether or not to draw a filled arrow.  True draws filled arrows, false draws outlined arrows.</summary>
  Public Shared Property Filled() As Boolean
    Get
      Return StylusDefaults._filled
    End Get
    Set(ByVal Value As Boolean)
      StylusDefaults._filled = Value
    End Set
  End Property

  Private Shared _visible As Boolean = True
  ''' <summary>Sets whether the arrow is visible.  Default is true.</summary>
  Public Shared Property Visible() As Boolean
    Get
      Return StylusDefaults._visible
    End Get
    Set(ByVal Value As Boolean)
      StylusDefaults._visible = Value
    End Set
  End Property

  Private Shared _lineColor As Color = Color.Red
  ''' <summary>Color for the window line</summary>
  Public Shared Property LineColor() As Color
    Get
      Return StylusDefaults._lineColor
    End Get
    Set(ByVal Value As Color)
      StylusDefaults._lineColor = Value
    End Set
  End Property

  Private Shared _lineWidth As Single = 1.0F
  ''' <summary>Width of the line in points (1/72inch).</summary>
  Public Shared Property LineWidth() As Single
    Get
      Return StylusDefaults._lineWidth
    End Get
    Set(ByVal Value As Single)
      StylusDefaults._lineWidth = Value
    End Set
  End Property

  ''' <summary>
  ''' With size 8 and scaleFactor 1, GetAxisArea trims 8 units from the axis width, and the marker
  ''' drawn there is 8 units wide and 8 tall.
  ''' </summary>
  Private Shared _size As Single = 8.0F
  ''' <summary> Gets the stylus size in points.
  ''' </summary>
  ''' <value></value>
  ''' <remarks> </remarks>
  Public Shared Property Size() As Single
    Get
      Return StylusDefaults._size
    End Get
    Set(ByVal Value As Single)
      StylusDefaults._size = Value
    End Set
  End Property

End Class

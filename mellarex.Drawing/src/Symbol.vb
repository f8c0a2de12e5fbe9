Imports System.Drawing.Drawing2D

''' <summary>
''' The mark drawn at each data point of a <see cref="Curve"/> and beside its legend entry.
''' </summary>
Public Class Symbol
    Implements ICloneable

#Region " TYPES "

    ''' <summary>Specifies the shape of the mark.</summary>
    Public Enum ShapeType
        ''' <summary>A square.</summary>
        Square
        ''' <summary>A diamond.</summary>
        Diamond
        ''' <summary>A triangle pointing up.</summary>
        Triangle
        ''' <summary>A circle.</summary>
        Circle
        ''' <summary>An x-shaped cross.</summary>
        XCross
        ''' <summary>A plus-shaped cross.</summary>
        Plus
        ''' <summary>A star of crossed lines.</summary>
        Star
        ''' <summary>A triangle pointing down.</summary>
        TriangleDown
        ''' <summary>No mark.</summary>
        None
    End Enum

#End Region

#Region " CONSTRUCTION "

    ''' <summary>Constructs a visible, unfilled, 7 point square mark.</summary>
    Public Sub New(ByVal drawingPane As Pane)
        MyBase.New()
        If drawingPane Is Nothing Then Throw New ArgumentNullException("drawingPane")
        Me._pane = drawingPane
        Me._shape = ShapeType.Square
        Me._size = 7
        Me._lineWidth = 1
        Me._lineColor = Color.Red
        Me._visible = True
    End Sub

    ''' <summary>Constructs a copy of the model symbol.</summary>
    Public Sub New(ByVal model As Symbol)
        MyBase.New()
        If model Is Nothing Then Throw New ArgumentNullException("model")
        Me._pane = model._pane
        Me._shape = model._shape
        Me._size = model._size
        Me._lineWidth = model._lineWidth
        Me._lineColor = model._lineColor
        Me._filled = model._filled
        Me._visible = model._visible
    End Sub

    Public Function Clone() As Object Implements ICloneable.Clone
        Return Me.Copy
    End Function

    ''' <summary>Makes a copy of this symbol.</summary>
    Public Function Copy() As Symbol
        Return New Symbol(Me)
    End Function

#End Region

#Region " DRAW "

    ''' <summary>Draws one mark centred on (x, y), its size scaled by the scale factor.</summary>
    Public Sub Draw(ByVal graphicsDevice As Graphics, ByVal x As Single, ByVal y As Single, ByVal scaleFactor As Double)
        If Not Me._visible OrElse Me._shape = ShapeType.None Then Return
        If graphicsDevice Is Nothing Then Throw New ArgumentNullException("graphicsDevice")
        Using pen As New Pen(Me._lineColor, Me._lineWidth), brush As New SolidBrush(Me._lineColor)
            Me.drawShape(graphicsDevice, pen, brush, x, y, Me.getScaledSize(scaleFactor))
        End Using
    End Sub

    ''' <summary>
    ''' Draws a mark at each screen point. A point marked missing by <see cref="Single.MaxValue"/>
    ''' is skipped unless <paramref name="ignoreMissing"/> is set, as the cord skips its segments.
    ''' </summary>
    Public Sub Draw(ByVal graphicsDevice As Graphics, ByVal x() As Single, ByVal y() As Single, _
                    ByVal scaleFactor As Double, ByVal ignoreMissing As Boolean)
        If Not Me._visible OrElse Me._shape = ShapeType.None Then Return
        If graphicsDevice Is Nothing Then Throw New ArgumentNullException("graphicsDevice")
        If x Is Nothing Then Throw New ArgumentNullException("x")
        If y Is Nothing Then Throw New ArgumentNullException("y")
        Dim size As Single = Me.getScaledSize(scaleFactor)
        Using pen As New Pen(Me._lineColor, Me._lineWidth), brush As New SolidBrush(Me._lineColor)
            For i As Integer = 0 To Math.Min(x.Length, y.Length) - 1
                If ignoreMissing OrElse (x(i) <> Single.MaxValue AndAlso y(i) <> Single.MaxValue) Then
                    Me.drawShape(graphicsDevice, pen, brush, x(i), y(i), size)
                End If
            Next
        End Using
    End Sub

    ''' <summary>Draws the shape of the given size centred on (x, y).</summary>
    Private Sub drawShape(ByVal graphicsDevice As Graphics, ByVal pen As Pen, ByVal brush As Brush, _
                          ByVal x As Single, ByVal y As Single, ByVal size As Single)
        Dim h As Single = size / 2.0F
        Select Case Me._shape
            Case ShapeType.Square
                Me.drawOutline(graphicsDevice, pen, brush, New PointF() { _
                    New PointF(x - h, y - h), New PointF(x + h, y - h), New PointF(x + h, y + h), New PointF(x - h, y + h)})
            Case ShapeType.Diamond
                Me.drawOutline(graphicsDevice, pen, brush, New PointF() { _
                    New PointF(x, y - h), New PointF(x + h, y), New PointF(x, y + h), New PointF(x - h, y)})
            Case ShapeType.Triangle
                Me.drawOutline(graphicsDevice, pen, brush, New PointF() { _
                    New PointF(x, y - h), New PointF(x + h, y + h), New PointF(x - h, y + h)})
            Case ShapeType.TriangleDown
                Me.drawOutline(graphicsDevice, pen, brush, New PointF() { _
                    New PointF(x, y + h), New PointF(x + h, y - h), New PointF(x - h, y - h)})
            Case ShapeType.Circle
                If Me._filled Then graphicsDevice.FillEllipse(brush, x - h, y - h, size, size)
                graphicsDevice.DrawEllipse(pen, x - h, y - h, size, size)
            Case ShapeType.Plus
                graphicsDevice.DrawLine(pen, x - h, y, x + h, y)
                graphicsDevice.DrawLine(pen, x, y - h, x, y + h)
            Case ShapeType.XCross
                graphicsDevice.DrawLine(pen, x - h, y - h, x + h, y + h)
                graphicsDevice.DrawLine(pen, x + h, y - h, x - h, y + h)
            Case ShapeType.Star
                graphicsDevice.DrawLine(pen, x - h, y, x + h, y)
                graphicsDevice.DrawLine(pen, x, y - h, x, y + h)
                graphicsDevice.DrawLine(pen, x - h, y - h, x + h, y + h)
                graphicsDevice.DrawLine(pen, x + h, y - h, x - h, y + h)
        End Select
    End Sub

    ''' <summary>Fills the polygon when the symbol is filled, then outlines it.</summary>
    Private Sub drawOutline(ByVal graphicsDevice As Graphics, ByVal pen As Pen, ByVal brush As Brush, ByVal points() As PointF)
        If Me._filled Then graphicsDevice.FillPolygon(brush, points)
        graphicsDevice.DrawPolygon(pen, points)
    End Sub

    ''' <summary>The size on the device, never less than one unit.</summary>
    Private Function getScaledSize(ByVal scaleFactor As Double) As Single
        Return Math.Max(1.0F, Convert.ToSingle(Me._size * scaleFactor))
    End Function

#End Region

#Region " PROPERTIES "

    Private _filled As Boolean
    ''' <summary>Gets or sets whether closed shapes are filled with the line colour.</summary>
    Public Property Filled() As Boolean
        Get
            Return Me._filled
        End Get
        Set(ByVal value As Boolean)
            Me._filled = value
        End Set
    End Property

    Private _lineColor As Color
    ''' <summary>Gets or sets the colour of the mark.</summary>
    Public Property LineColor() As Color
        Get
            Return Me._lineColor
        End Get
        Set(ByVal value As Color)
            Me._lineColor = value
        End Set
    End Property

    Private _lineWidth As Single

    Private _pane As Pane

    Private _shape As ShapeType
    ''' <summary>Gets or sets the shape of the mark.</summary>
    Public Property Shape() As ShapeType
        Get
            Return Me._shape
        End Get
        Set(ByVal value As ShapeType)
            Me._shape = value
        End Set
    End Property

    Private _size As Single
    ''' <summary>Gets or sets the size of the mark at a scale factor of 1.</summary>
    Public Property Size() As Single
        Get
            Return Me._size
        End Get
        Set(ByVal value As Single)
            Me._size = value
        End Set
    End Property

    Private _visible As Boolean
    ''' <summary>Gets or sets whether marks are drawn.</summary>
    Public Property Visible() As Boolean
        Get
            Return Me._visible
        End Get
        Set(ByVal value As Boolean)
            Me._visible = value
        End Set
    End Property

#End Region

End Class

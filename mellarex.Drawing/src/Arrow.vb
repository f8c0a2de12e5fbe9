''' <summary>
''' A line with an optional arrowhead drawn over a chart between two points, which are read in
''' the <see cref="ArrowDefaults.CoordinateFrame">default coordinate frame</see>.
''' </summary>
Public Class Arrow

#Region " CONSTRUCTION "

    ''' <summary>Constructs an arrow from the tail (x1, y1) to the head (x2, y2).</summary>
    ''' <param name="arrowheadSize">Width of the arrowhead at a scale factor of 1.</param>
    Public Sub New(ByVal lineColor As Color, ByVal arrowheadSize As Single, _
                   ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, _
                   ByVal drawingPane As Pane)
        MyBase.New()
        If drawingPane Is Nothing Then Throw New ArgumentNullException("drawingPane")
        Me._lineColor = lineColor
        Me._arrowheadSize = arrowheadSize
        Me._tail = New PointF(x1, y1)
        Me._head = New PointF(x2, y2)
        Me._pane = drawingPane
        Me._arrowhead = ArrowDefaults.Arrowhead
        Me._coordinateFrame = ArrowDefaults.CoordinateFrame
        Me._lineWidth = ArrowDefaults.LineWidth
    End Sub

    ''' <summary>Constructs a copy of the model arrow on the same pane.</summary>
    Public Sub New(ByVal model As Arrow)
        MyBase.New()
        If model Is Nothing Then Throw New ArgumentNullException("model")
        Me._lineColor = model._lineColor
        Me._arrowheadSize = model._arrowheadSize
        Me._tail = model._tail
        Me._head = model._head
        Me._pane = model._pane
        Me._arrowhead = model._arrowhead
        Me._coordinateFrame = model._coordinateFrame
        Me._lineWidth = model._lineWidth
    End Sub

#End Region

#Region " DRAW "

    ''' <summary>Draws the shaft and, if set, a filled arrowhead at the head point.</summary>
    Public Sub Draw(ByVal graphicsDevice As Graphics)

        If graphicsDevice Is Nothing Then Throw New ArgumentNullException("graphicsDevice")

        Dim tail As PointF = Me._pane.generalTransform(Me._tail, Me._coordinateFrame)
        Dim head As PointF = Me._pane.generalTransform(Me._head, Me._coordinateFrame)

        Using pen As New Pen(Me._lineColor, Me._lineWidth)
            graphicsDevice.DrawLine(pen, tail, head)
        End Using

        Dim dx As Double = head.X - tail.X
        Dim dy As Double = head.Y - tail.Y
        Dim length As Double = Math.Sqrt(dx * dx + dy * dy)
        If Me._arrowhead AndAlso length > 0 Then
            ' a triangle as long as it is wide, its point at the head
            Dim size As Double = Me._arrowheadSize * Me._pane.ScaleFactor
            Dim ux As Double = dx / length, uy As Double = dy / length
            Dim baseX As Double = head.X - ux * size, baseY As Double = head.Y - uy * size
            Dim points() As PointF = { _
                head, _
                New PointF(Convert.ToSingle(baseX - uy * size / 2), Convert.ToSingle(baseY + ux * size / 2)), _
                New PointF(Convert.ToSingle(baseX + uy * size / 2), Convert.ToSingle(baseY - ux * size / 2))}
            Using brush As New SolidBrush(Me._lineColor)
                graphicsDevice.FillPolygon(brush, points)
            End Using
        End If

    End Sub

#End Region

#Region " PRIVATE "

    Private _arrowhead As Boolean
    Private _arrowheadSize As Single
    Private _coordinateFrame As Pane.CoordinateFrameType
    Private _head As PointF
    Private _lineColor As Color
    Private _lineWidth As Single
    Private _pane As Pane
    Private _tail As PointF

#End Region

End Class

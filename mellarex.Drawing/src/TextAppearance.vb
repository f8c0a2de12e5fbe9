''' <summary>
''' The font, colour, angle and frame with which a chart draws a text: titles, axis titles, tick
''' labels and legend entries.
''' </summary>
''' <remarks>
''' Sizes scale with the pane: the font is drawn at its size times the scale factor handed to
''' <see cref="Draw"/> or <see cref="MeasureString"/>, and <see cref="ScaledFont"/> holds the
''' font of the last such call.
''' </remarks>
Public Class TextAppearance
    Implements ICloneable, IDisposable

#Region " CONSTRUCTION "

    ''' <summary>Constructs an appearance with an unframed, horizontal text.</summary>
    ''' <param name="font">The font at a scale factor of 1.</param>
    ''' <param name="fontColor">The text colour.</param>
    Public Sub New(ByVal font As Font, ByVal fontColor As Color)
        MyBase.New()
        If font Is Nothing Then Throw New ArgumentNullException("font")
        Me._font = CType(font.Clone, Font)
        Me._fontColor = fontColor
        Me._frame = New Frame
        Me._frame.Visible = False
    End Sub

    ''' <summary>Constructs a copy of a model appearance with its own font and frame.</summary>
    Public Sub New(ByVal model As TextAppearance)
        MyBase.New()
        If model Is Nothing Then Throw New ArgumentNullException("model")
        Me._font = CType(model._font.Clone, Font)
        Me._fontColor = model._fontColor
        Me._angle = model._angle
        Me._frame = model._frame.Copy
    End Sub

    Public Function Clone() As Object Implements ICloneable.Clone
        Return Me.Copy()
    End Function

    ''' <summary>Makes a deep copy of this appearance.</summary>
    Public Function Copy() As TextAppearance
        Return New TextAppearance(Me)
    End Function

    Private disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Me.disposed Then
            If Me._scaledFont IsNot Nothing Then
                Me._scaledFont.Dispose()
                Me._scaledFont = Nothing
            End If
            If Me._font IsNot Nothing Then
                Me._font.Dispose()
                Me._font = Nothing
            End If
            If Me._frame IsNot Nothing Then
                Me._frame.Dispose()
                Me._frame = Nothing
            End If
            Me.disposed = True
        End If
    End Sub

#End Region

#Region " METHODS "

    ''' <summary>
    ''' Draws the text at (x, y), turned by <see cref="Angle"/> degrees counter-clockwise about
    ''' that point. The alignment is taken in the turned frame of the text: with Center and Top,
    ''' the text hangs from (x, y) in its own reading direction.
    ''' </summary>
    Public Sub Draw(ByVal graphicsDevice As Graphics, ByVal text As String, _
                    ByVal x As Single, ByVal y As Single, _
                    ByVal alignH As Alignment.HorizontalType, ByVal alignV As Alignment.VerticalType, _
                    ByVal scaleFactor As Double)

        If graphicsDevice Is Nothing Then Throw New ArgumentNullException("graphicsDevice")
        If text Is Nothing Then Throw New ArgumentNullException("text")

        Dim size As SizeF = Me.MeasureString(graphicsDevice, text, scaleFactor)

        ' top left corner of the text relative to the anchor, in the frame of the text
        Dim left As Single
        Select Case alignH
            Case Alignment.HorizontalType.Left
                left = 0
            Case Alignment.HorizontalType.Right
                left = -size.Width
            Case Else
                left = -size.Width / 2.0F
        End Select
        Dim top As Single
        Select Case alignV
            Case Alignment.VerticalType.Top
                top = 0
            Case Alignment.VerticalType.Bottom
                top = -size.Height
            Case Else
                top = -size.Height / 2.0F
        End Select

        Dim saveMatrix As Drawing2D.Matrix = graphicsDevice.Transform
        graphicsDevice.TranslateTransform(x, y)
        If Me._angle <> 0 Then graphicsDevice.RotateTransform(-Me._angle)

        Dim area As New RectangleF(left, top, size.Width, size.Height)
        Me._frame.Draw(graphicsDevice, area)
        Using brush As New SolidBrush(Me._fontColor)
            graphicsDevice.DrawString(text, Me._scaledFont, brush, area.Left, area.Top)
        End Using

        graphicsDevice.Transform = saveMatrix

    End Sub

    ''' <summary>
    ''' Measures the text, unturned, in the font scaled by <paramref name="scaleFactor"/>, and
    ''' keeps that font as <see cref="ScaledFont"/>.
    ''' </summary>
    Public Function MeasureString(ByVal graphicsDevice As Graphics, ByVal text As String, ByVal scaleFactor As Double) As SizeF
        If graphicsDevice Is Nothing Then Throw New ArgumentNullException("graphicsDevice")
        If text Is Nothing Then Throw New ArgumentNullException("text")
        Me.setScaledFont(scaleFactor)
        Return graphicsDevice.MeasureString(text, Me._scaledFont)
    End Function

    ''' <summary>Remakes the scaled font when the scale factor changes.</summary>
    Private Sub setScaledFont(ByVal scaleFactor As Double)
        If scaleFactor <= 0 Then scaleFactor = 1
        Dim size As Single = Math.Max(1.0F, Convert.ToSingle(Me._font.Size * scaleFactor))
        If Me._scaledFont Is Nothing OrElse Me._scaledFont.Size <> size Then
            If Me._scaledFont IsNot Nothing Then Me._scaledFont.Dispose()
            Me._scaledFont = New Font(Me._font.FontFamily, size, Me._font.Style, Me._font.Unit)
        End If
    End Sub

#End Region

#Region " PROPERTIES "

    Private _angle As Single
    ''' <summary>Gets or sets the angle of the text in degrees, counter-clockwise.</summary>
    Public Property Angle() As Single
        Get
            Return Me._angle
        End Get
        Set(ByVal value As Single)
            Me._angle = value
        End Set
    End Property

    Private _font As Font

    Private _fontColor As Color
    ''' <summary>Gets or sets the colour of the text.</summary>
    Public Property FontColor() As Color
        Get
            Return Me._fontColor
        End Get
        Set(ByVal value As Color)
            Me._fontColor = value
        End Set
    End Property

    Private _frame As Frame
    ''' <summary>Gets the frame drawn behind the text; hidden by default.</summary>
    Public ReadOnly Property Frame() As Frame
        Get
            Return Me._frame
        End Get
    End Property

    Private _scaledFont As Font
    ''' <summary>Gets the font as scaled by the last draw or measure; the unscaled font before.</summary>
    Public ReadOnly Property ScaledFont() As Font
        Get
            If Me._scaledFont Is Nothing Then Me.setScaledFont(1)
            Return Me._scaledFont
        End Get
    End Property

#End Region

End Class

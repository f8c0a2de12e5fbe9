''' <summary>
''' Holds fill and outline settings for a rectangular frame and draws it with Draw. Copy and Clone
''' produce independent instances through the copy constructor.
''' </summary>
Public Class Frame
    Implements ICloneable
    Implements IDisposable

#Region " CONSTRUCTION AND CLEANUP "

    ''' <summary>
    ''' Constructs this class using the default settings.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
        ' Settings are read from FrameDefaults at construction time, so later changes to the
        ' defaults reach only frames created afterward.
        Me._fillColor = FrameDefaults.FillColor
        Me._filled = FrameDefaults.Filled
        Me.IsOutline = FrameDefaults.IsOutline
        Me._visible = FrameDefaults.Visible
        Me._lineColor = FrameDefaults.LineColor
        Me._lineWidth = FrameDefaults.LineWidth
        ' Runs after the fields are set; any BaseException raised in it is rethrown wrapped, with
        ' a status message.
        Me.onInstantiate()
    End Sub

    ''' <summary>
    ''' Clones this class to create a new instance.
    ''' </summary>
    ''' <remarks>
    ''' use this method to clone an existing instance of this class
    ''' </remarks>
    Public Sub New(ByVal model As Frame)
        MyBase.New()
        ' The copy constructor skips onInstantiate and the defaults. It copies every setting,
        ' StatusMessage included, straight from the model.
        If model Is Nothing Then
            Throw New ArgumentNullException("model")
        End If
        Me._statusMessage = model.StatusMessage
        Me._fillColor = model._fillColor
        Me._filled = model._filled
        Me.IsOutline = model._isOutline
        Me._visible = model._visible
        Me._lineColor = model._lineColor
        Me._lineWidth = model._lineWidth
    End Sub

    ''' <summary>
    ''' Completes the instantiation of this class.
    ''' </summary>
    Private Sub onInstantiate()
        Dim activity As String = String.Empty
        Try
            ' If a BaseException escapes this block, StatusMessage becomes the type name followed
            ' by "failed instantiating", and the exception is rethrown wrapped with the original
            ' as InnerException.
            activity = "instantiating"
        Catch ex As BaseException
            Me._statusMessage = String.Format(System.Globalization.CultureInfo.CurrentCulture, _
                                              "{0} failed {1}", Me.GetType(), activity)
            Throw New BaseException(Me._statusMessage, ex)
        End Try
    End Sub

#Region "IDisposable Support"
    ' IDisposable
    Private disposed As Boolean
    ''' <summary>
    ''' The flag makes repeated Dispose calls do nothing. No resources are held here, so disposing
    ''' only suppresses finalization.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
                GC.SuppressFinalize(Me)
            End If
            Me.disposed = True
        End If
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
    End Sub

#End Region

#End Region

#Region " PUBLIC PROPERTIES "

    Private _fillColor As Color
    Public Property FillColor() As Color
        Get
            Return Me._fillColor
        End Get
        Set(ByVal Value As Color)
            Me._fillColor = Value
        End Set
    End Property

    Private _filled As Boolean
    Public Property Filled() As Boolean
        Get
            Return Me._filled
        End Get
        Set(ByVal Value As Boolean)
            Me._filled = Value
        End Set
    End Property

    Private _isOutline As Boolean
    Public Property IsOutline() As Boolean
        Get
            Return Me._isOutline
        End Get
        Set(ByVal Value As Boolean)
            Me._isOutline = Value
        End Set
    End Property

    Private _visible As Boolean
    Public Property Visible() As Boolean
        Get
            Return Me._visible
        End Get
        Set(ByVal Value As Boolean)
            Me._visible = Value
        End Set
    End Property

    Private _lineWidth As Single
    Public Property LineWidth() As Single
        Get
            Return Me._lineWidth
        End Get
        Set(ByVal Value As Single)
            Me._lineWidth = Value
        End Set
    End Property

    Private _lineColor As Color
    Public Property LineColor() As Color
        Get
            Return Me._lineColor
        End Get
        Set(ByVal Value As Color)
            Me._lineColor = Value
        End Set
    End Property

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

#Region " CLONABLE "

  ''' <summary>
  ''' returns a copy of this instance of the <see cref="Frame">frame</see>
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
    Public Function Copy() As Frame
        ' Goes through the copy constructor; every field is a value or a string, so the copy
        ' shares no mutable state with this frame.
        Return New Frame(Me)
    End Function

    ''' <summary> Returns a copy of this instance of the Frame.
    ''' </summary>
    ''' <remarks>
    ''' Calls <see cref="Copy()">copy</see>
    ''' </remarks>
    Public Function Clone() As Object Implements ICloneable.Clone
        ' Returns Object to satisfy ICloneable; callers that want a typed Frame use Copy.
        Return Me.Copy()
    End Function

#End Region

#Region " PLOT FRAME "

  ''' <summary>
  ''' Draws the frame using the passed rectangle.
  ''' </summary>
  ''' <param name="graphicsDevice">
  ''' Reference to an instance of a <see cref="System.Drawing.Graphics">
  ''' graphics device</see>.
  ''' </param>
  ''' <param name="frameArea">The <see cref="RectangleF">area</see>. </param>
    Public Sub Draw(ByVal graphicsDevice As System.Drawing.Graphics, _
                ByVal frameArea As RectangleF)

        ' An invisible frame returns before the null check, so a Nothing device is accepted while
        ' Visible is False.
        If Not Me._visible Then Return
        If graphicsDevice Is Nothing Then
            Throw New ArgumentNullException("graphicsDevice")
        End If

        ' The fill is painted before the outline so the border stays on top of the filled area.
        If Me._filled Then
            Using solidBrush As New SolidBrush(Me._fillColor)
                ' Rectangle.Round rounds each coordinate and size separately, so (10.4, 20.6, 100.6,
                ' 50.2) becomes (10, 21, 101, 50).
                graphicsDevice.FillRectangle(solidBrush, Rectangle.Round(frameArea))
            End Using
        End If

        ' Fill and outline are switched independently, so with both off a visible frame draws
        ' nothing.
        If Me._isOutline Then
            Using pen As New System.Drawing.Pen(Me._lineColor, Me._lineWidth)
                graphicsDevice.DrawRectangle(pen, System.Drawing.Rectangle.Round(frameArea))
            End Using
        End If

    End Sub

#End Region

End Class

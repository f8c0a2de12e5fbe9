#Region " Imports "
Imports System
Imports System.Drawing

#End Region

''' <summary> Creates buffers and draws graphic device to the graphics device. </summary>
Public Class BufferedGraphics
  Implements IDisposable

#Region " CONSTRUCTION and DESTRUCTION "

  Public Sub New(ByVal canvasWidth As Integer, ByVal canvasHeight As Integer)
    MyBase.New()
    ' With a zero width or height no bitmap is made, so CanDoubleBuffer returns False,
    ' GraphicsDevice is Nothing and Render does nothing until a later CreateDoubleBuffer call
    ' succeeds.
    Me.CreateDoubleBuffer(canvasWidth, canvasHeight)
  End Sub

  '''<summary>  Releases the resources of this instance. </summary>
  '''<remarks>  Do not make this function overridable. <p>
  '''           A derived class should not be allowed to override this method.</p></remarks>
  Public Overloads Sub Dispose() Implements IDisposable.Dispose
    ' Calls the overload with True so the bitmap and its Graphics are released and finalization is
    ' suppressed.
    Me.Dispose(True)
  End Sub

  ''' <summary>Should be overridden in any child Class that overrides Disposable.</summary>
  ''' <remarks>
  ''' 1. "disposing" should be called only by Dispose and finalize.
  ''' 2. "Disposing" = True releases both managed and unmanaged memory.
  ''' 3. "Disposing" = False releases only unmanaged resources. it is called by Finalize.
  ''' </remarks>
  <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
  Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
    ' The disposed flag makes repeated calls harmless: only the first one releases anything.
    If Not Me.disposed Then
      If disposing Then
        If _canvas IsNot Nothing Then
          _canvas.Dispose()
          _canvas = Nothing
        End If
        If _graphics IsNot Nothing Then
          _graphics.Dispose()
          _graphics = Nothing
        End If
        GC.SuppressFinalize(Me)
      End If
      Me.disposed = True
    End If
  End Sub

  Private disposed As Boolean
#End Region

#Region " METHODS AND PROPERTIES "

  Public Function CreateDoubleBuffer(ByVal width As Integer, ByVal height As Integer) As Boolean
    ' A zero size returns False and leaves any existing canvas as it was; negative sizes pass this
    ' check and reach the Bitmap constructor, which rejects them with ArgumentException.
    If width = 0 OrElse height = 0 Then
      Return False
    End If
    ' _width and _height start at zero, so the first valid call always allocates; a call with the
    ' current size keeps the existing bitmap and what is drawn on it.
    If width <> _width OrElse height <> _height Then
      If _canvas IsNot Nothing Then
        _canvas.Dispose()
        _canvas = Nothing
      End If
      If _graphics IsNot Nothing Then
        _graphics.Dispose()
        _graphics = Nothing
      End If

      _width = width
      _height = height

      _canvas = New Bitmap(width, height)
      ' The Graphics draws into the bitmap, so everything drawn through GraphicsDevice lands on
      ' the canvas that Render copies out.
      _graphics = Graphics.FromImage(_canvas)
    End If
    Return True
  End Function
  ''' <summary>  Draws the buffer to the designated graphics
  '''         device. </summary>
  ''' <param name="graphicsDevice">The Graphics device.</param>
  Public Sub Render(ByVal graphicsDevice As Graphics)
    If graphicsDevice Is Nothing OrElse _canvas Is Nothing Then
      Exit Sub
    End If

    ' Source and destination are the same size, so the canvas is copied pixel for pixel at the
    ' target's origin without scaling.
    Dim rect As Rectangle = New Rectangle(0, 0, Me._width, Me._height)
    graphicsDevice.DrawImage(Me._canvas, rect, 0, 0, Me._width, Me._height, System.Drawing.GraphicsUnit.Pixel)
  End Sub

#Region "Buffer"
  ''' <summary>Checks that the buffer was created.</summary>
  Public Function CanDoubleBuffer() As Boolean
    Return Not (Me._graphics Is Nothing)
  End Function
#End Region

#Region "Properties "

  ''' <summary> Gets or sets a message describing the 
  ''' component processing status. </summary>
  Public Property StatusMessage() As String
    Get
      Return _statusMessage
    End Get
    Set(ByVal Value As String)
      _statusMessage = Value
    End Set
  End Property

  Private _statusMessage As String = String.Empty

#Region "Double-Buffering"

  ''' <summary>Holds a bitmap on which everything is drawn.</summary>
  Private _canvas As Bitmap

  ''' <summary>Holds the current width for resizing.</summary>
  Private _width As Integer

  ''' <summary>Holds the current height for resizing.</summary>
  Private _height As Integer

  ''' <summary> Holds the graphic device on which all is drawn in the 
  ''' context of the Bit of the new layer. </summary>
  Private _graphics As Graphics

  ''' <summary>Holds the Graphics device </summary>
  Public ReadOnly Property GraphicsDevice() As Graphics
    Get
      ' A new Graphics replaces this one whenever the size changes, so fetch it again after a
      ' resize instead of keeping an old reference.
      Return Me._graphics
    End Get
  End Property

#End Region

#End Region

#End Region

End Class

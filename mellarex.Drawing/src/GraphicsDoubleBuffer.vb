Imports System.Drawing.Drawing2D

''' <summary>
''' An off-screen bitmap with its own graphics object. Callers draw into GraphicsDevice, then Render
''' copies the finished bitmap onto the target device in one step.
''' </summary>
Public Class GraphicsDoubleBuffer
    Implements IDisposable

#Region " CONSTRUCTION "

  ''' <summary>
  ''' Default constructor.
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
    Public Sub New(ByVal canvasWidth As Integer, ByVal canvasHeight As Integer)
        ' The bitmap takes the given canvas size, so both dimensions must be positive or Bitmap
        ' throws.
        MyBase.New()
        ' The canvas is a bitmap that is mapped to the control/form bitmap; the Canvas setter
        ' creates the graphics on it.
        Me.Canvas = New Bitmap(canvasWidth, canvasHeight)
    End Sub

#Region "IDisposable Support"
    ' IDisposable
    Private disposed As Boolean
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
                ' Both objects are released and cleared, after which Render does nothing because
                ' the canvas is Nothing.
                If Not Me._canvas Is Nothing Then
                    Me._canvas.Dispose() : Me._canvas = Nothing
                End If
                If Not Me._graphics Is Nothing Then
                    Me._graphics.Dispose() : Me._graphics = Nothing
                End If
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


#Region " GENERAL DISPLAY VARIABLES "

    Private _canvas As Bitmap
  ''' <summary>
  ''' Gets or sets the
  ''' <see cref="System.Drawing.Bitmap">buffer bitmap</see>
  ''' </summary>
    Public Property Canvas() As Bitmap
        Get
            Return Me._canvas
        End Get
        Set(ByVal Value As Bitmap)
            ' Replacing the bitmap releases the previous bitmap and re-targets GraphicsDevice
            ' onto the new one.
            If Value Is Me._canvas Then Return
            If Not Me._graphics Is Nothing Then
                Me._graphics.Dispose() : Me._graphics = Nothing
            End If
            If Not Me._canvas Is Nothing Then
                Me._canvas.Dispose()
            End If
            Me._canvas = Value
            If Not Value Is Nothing Then
                Me._graphics = Graphics.FromImage(Value)
                ' Smoothing is off here and in Render, so lines are drawn without antialiasing.
                Me._graphics.SmoothingMode = SmoothingMode.None
            End If
        End Set
    End Property

    Private _graphics As Graphics
  ''' <summary>
  ''' Gets the <see cref="System.Drawing.Graphics">graphics
  ''' device</see> associated with the canvas.
  ''' </summary>
    Public ReadOnly Property GraphicsDevice() As Graphics
        Get
            Return Me._graphics
        End Get
    End Property

#End Region

#End Region

#Region " PUBLIC METHODS "

  ''' <summary>
  ''' Renders the buffer onto the graphics device.
  ''' </summary>
  ''' <param name="graphicsDevice"></param>
  ''' <remarks>
  ''' </remarks>
    Public Sub Render(ByVal graphicsDevice As Graphics)

        ' Does nothing when either the target device or the canvas is missing.
        If Not graphicsDevice Is Nothing AndAlso _
          Not Me._canvas Is Nothing Then

            ' sets the smoothing mode
            graphicsDevice.SmoothingMode = SmoothingMode.None

            ' draw the canvas--a bitmap--into the chart display.
            graphicsDevice.DrawImage(Me._canvas, 0, 0)

        End If

    End Sub

  ''' <summary>
  ''' Tests if double buffering is available.
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
    Public Function CanDoubleBuffer() As Boolean

        Dim graphicsDevice As Graphics

        ' Opens a second graphics object on the canvas and returns True when one is obtained;
        ' otherwise the function ends with its default of False.
        graphicsDevice = Graphics.FromImage(Me._canvas)
        If Not graphicsDevice Is Nothing Then
            graphicsDevice.Dispose()
            Return True
        End If

    End Function

#End Region

End Class

''' <summary>
''' Draws dashed grid lines at tick positions, keeping its own colour, width, dash pattern and
''' visibility. Copy and Clone give independent instances.
''' </summary>
Public Class Grid
    Implements ICloneable
    Implements IDisposable

#Region " CONSTRUCTION AND CLEANUP "

    Public Sub New()
        MyBase.New()
        ' Loads GridDefaults at construction, so changes to those defaults reach only grids
        ' created afterward.
        Me.onInstantiate()
    End Sub

    ''' <summary>
    ''' Clones this class to create an independent copy.
    ''' </summary>
    ''' <remarks>
    ''' use this method to clone an existing instance of this class
    ''' </remarks>
    Public Sub New(ByVal model As Grid)
        ' Me.New first applies the defaults, and then each setting is overwritten from the model.
        ' StatusMessage is not copied and stays empty.
        Me.New()
        If model Is Nothing Then
            Throw New ArgumentNullException("model")
        End If
        Me.DashOff = model._dashOff
        Me.DashOn = model._dashOn
        Me.Visible = model._visible
        Me.LineColor = model._lineColor
        Me.LineWidth = model._lineWidth
    End Sub

    ''' <summary>
    ''' Applies the default settings to this instance.
    ''' </summary>
    Private Sub onInstantiate()
        Dim activity As String = String.Empty
        Try
            activity = "instantiating"
            ' Assigns through the properties. A BaseException raised here is rethrown wrapped,
            ' with StatusMessage naming the type and the activity that failed.
            Me.DashOff = GridDefaults.DashOff
            Me.DashOn = GridDefaults.DashOn
            Me.Visible = GridDefaults.Visible
            Me.LineColor = GridDefaults.LineColor
            Me.LineWidth = GridDefaults.LineWidth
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
    ''' The flag makes the body run only once. Nothing is held here, so disposing only suppresses
    ''' finalization.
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

#Region " CLONABLE "

  ''' <summary>
  ''' Returns a copy of this <see cref="Grid">grid</see>
  ''' </summary>
    Public Function Copy() As Grid
        ' All settings are values, so the copy is fully independent of this grid.
        Return New Grid(Me)
    End Function

  ''' <summary>
  ''' Returns a copy of this <see cref="Grid">grid</see>
  ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Return Me.Copy()
    End Function

#End Region

#Region " PROPERTIES "


    ''' <summary>
    ''' The gap length between dashes, in multiples of the pen width, as GDI+ applies dash patterns.
    ''' </summary>
    Private _dashOff As Single
    Public Property DashOff() As Single
        Get
            Return Me._dashOff
        End Get
        Set(ByVal Value As Single)
            Me._dashOff = Value
        End Set
    End Property

    ''' <summary>
    ''' The dash length, scaled by pen width in the same way as DashOff.
    ''' </summary>
    Private _dashOn As Single
    Public Property DashOn() As Single
        Get
            Return Me._dashOn
        End Get
        Set(ByVal Value As Single)
            Me._dashOn = Value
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

    Private _lineColor As Color
    Public Property LineColor() As Color
        Get
            Return Me._lineColor
        End Get
        Set(ByVal Value As Color)
            Me._lineColor = Value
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

    Private _statusMessage As String = String.Empty
    ''' <summary>
    ''' Returns or sets the last message stating possible failures.
    ''' </summary>
    Public Property StatusMessage() As String
        Get
            Return Me._statusMessage
        End Get
        Set(ByVal Value As String)
            Me._statusMessage = Value
        End Set
    End Property

#End Region

#Region " PLOT "

  ''' <summary>
  ''' Plots the <see cref="Grid">template</see>
  ''' </summary>
  ''' <param name="graphicsDevice">The <see cref="System.Drawing.Graphics.Graphics">graphics</see>
  ''' device.</param>
  ''' <param name="tick">The <see cref="tick">tick</see> to use for the grid</param>
  ''' <param name="topPix"> the <see cref="GraphPane">graph pane</see> Area top.</param>
    Public Sub Draw(ByVal graphicsDevice As System.Drawing.Graphics, _
                 ByVal tick As Tick, ByVal topPix As Single)

        ' Both arguments are checked even when the grid is hidden.
        If graphicsDevice Is Nothing Then
            Throw New ArgumentNullException("graphicsDevice")
        End If
        If tick Is Nothing Then
            Throw New ArgumentNullException("tick")
        End If

        ' dashed pen for the grid lines
        Dim pen As New System.Drawing.Pen(Me._lineColor, Me._lineWidth)
        pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Custom
        ' GDI+ reads the pattern as alternating dash and gap lengths scaled by pen width. For
        ' example, DashOn 1, DashOff 5 and width 2 give 2-pixel dashes with 10-pixel gaps.
        Dim pattern(0 To 1) As Single
        pattern(0) = Me._dashOn
        pattern(1) = Me._dashOff
        pen.DashPattern = pattern
        ' x holds the x coordinate of the current tick, and each line runs vertically from y =
        ' 0 to y = topPix.
        Dim x As Single, tickIndex As Integer
        ' Starts at tick 1, so tick 0 is skipped, and a ValidTickCount of 0 or 1 draws no lines.
        For tickIndex = 1 To tick.ValidTickCount - 1
            ' Visibility is tested on every pass, so when the grid is hidden the loop still runs
            ' but draws nothing.
            If Me._visible Then
                ' calculates the location of the tick 
                ' along the X (or Y2) axis.
                ' must re-calculate each time scaling is changed.
                x = tick.getLocation(tickIndex)
                ' Draw the grid
                graphicsDevice.DrawLine(pen, x, 0, x, topPix)
            End If
        Next
        pen.Dispose()

    End Sub

#End Region

End Class

Imports System.Drawing.Drawing2D

''' <summary>
''' Presents a title with <see cref="Drawing.TextAppearance"/>.
''' </summary>
Public Class Title
    Implements ICloneable, IDisposable

#Region " CLASS CONSTRUCTION "

  ''' <summary>
  ''' Instantiates the <see cref="Title"/>.
  ''' </summary>
  ''' <remarks>Must be followed-up with setting the title caption</remarks>
  ''' <param name="drawingPane">Reference to the <see cref="Pane"/>.</param>
  Public Sub New(ByVal drawingPane As Pane)

    ' The order matters: the pane is checked before onInstantiate builds the appearance, and the
    ' pane reference is stored last. The caption stays Nothing until it is set.
    MyBase.new()

    ' initialize the status message
    _statusMessage = String.Empty

    ' model the pane object
    If drawingPane Is Nothing Then
      ' Thrown before onInstantiate runs, so no appearance is created for a rejected pane.
      Throw New ArgumentNullException("drawingPane")
    End If

    ' instantiate defaults
    Me.onInstantiate()

    ' save the reference to the pane
    Me._Pane = drawingPane

  End Sub

    ''' <summary>
    ''' A constructor that sets the text and the hosting <see cref="Pane"/> for this Title.
    ''' </summary>
    ''' <param name="title">A string to be used as the text for this Title.</param>
    ''' <param name="drawingPane">Reference to the <see cref="Pane"/>.</param>
    Public Sub New(ByVal title As String, ByVal drawingPane As Pane)

        ' Runs the pane constructor first, so a Nothing pane is reported before a Nothing title.
        Me.New(drawingPane)

        If title Is Nothing Then
            Throw New ArgumentNullException("title")
        End If

        'Set the Text string
        Me._caption = title
    End Sub

  ''' <summary>
  ''' The copy constructor for a title.
  ''' </summary>
  ''' <param name="model">A Title object from which to copy.</param>
  Public Sub New(ByVal model As Title)
    ' Does not call onInstantiate: every field comes from the model, not from TitleDefaults.
    MyBase.New()

    ' initialize the status message
    _statusMessage = String.Empty

    ' Checked before any field of the model is read. The appearance is copied through
    ' TextAppearance.Copy, while the pane reference is shared with the model.
    If model Is Nothing Then
      Throw New ArgumentNullException("model")
    End If

      ' Deep copy the TextObj paramters
      Me._appearance = model._appearance.Copy

      ' model the Is Visible flag
      Me._visible = model._visible

      ' model the Y axis value
      Me._caption = model._caption

      ' sore the Pane ref
      Me._pane = model._pane

  End Sub

#End Region

#Region " IDisposable "

  ''' <summary>
  ''' Releases resources.
  ''' </summary>
  Public Overloads Sub Dispose() Implements IDisposable.Dispose

    ' Dispose(True) releases the appearance and suppresses finalization; later calls stop at the
    ' disposed guard.
    Dispose(True)

  End Sub

  ''' <summary>
  ''' Tracks whether this <see cref="Title">title</see> was disposed.
  ''' </summary>
  Private disposed As Boolean

  ''' <summary>
  ''' Releases the unmanaged resources used by the
  ''' <see cref="Drawing.TextAppearance" /> and optionally releases the
  ''' managed resources.
  ''' </summary>
  ''' <param name="disposing">True to release both managed and unmanaged
  ''' resources; false to release only unmanaged resources.</param>
  Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)

    ' Guards against a second disposal, so the appearance is released at most once.
    If Me.disposed Then
      Return
    End If
    If disposing Then

      If _appearance IsNot Nothing Then
        ' The field is then Nothing, so Draw, getAxisArea and MeasureString must not be called
        ' after disposal; they use the appearance without checking it.
        _appearance.Dispose()
        _appearance = Nothing
      End If

      ' Finalization is suppressed only on the disposing path; Dispose(False) only marks the title
      ' as disposed.
      System.GC.SuppressFinalize(Me)
    End If
    Me.disposed = True

  End Sub

#End Region

#Region " ICloneable "

  ''' <summary>
  ''' Creates a deep copy of this object.
  ''' </summary>
  ''' <returns>A new copy of this object</returns>
  Public Function Clone() As Object Implements System.ICloneable.Clone
    Return Me.Copy()
  End Function

  ''' <summary>
  ''' Creates a deep copy of this object.
  ''' </summary>
  ''' <returns>A new copy of this object</returns>
  Public Function Copy() As Title
    ' The copy constructor gives the clone its own appearance copy, visibility and caption, but
    ' the same pane. StatusMessage is not carried over.
    Return New Title(Me)
  End Function


#End Region

#Region " RENDER "

  ''' <summary>
  ''' Draws Title.
  ''' </summary>
  ''' <remarks>
  ''' <seealso cref="Draw(System.Drawing.Graphics)"/> draws the default title 
  ''' aligned with the axis area with the top aligned.
  ''' </remarks>
  ''' <param name="graphicsDevice">Gets a Graphics object instance associated 
  ''' to the picture box where the graph is to be drawn.</param>
  ''' <param name="text">A string to be used as the text for this object. </param>
  ''' <param name="x">The Title's X position in <b>User</b> units.  The X's definition
  ''' is altered by the <paramref name="alignH"/> value.</param>
  ''' <param name="y">The Title's Y position in <b>User</b> units.  The Y's definition
  ''' is altered by the <paramref name="alignV"/> value.</param>
  ''' <param name="alignH">A value of <see cref="Alignment.HorizontalType"/>  that
  ''' specifies the horizontal relationship between the location and the text.</param>
  ''' <param name="alignV">A value of <see cref="Alignment.VerticalType"/>  that
  ''' specifies the vertical relationship between the location and the text.</param>
  ''' <param name="scaleFactor">Specifies the scaling factor for text and other objects</param>
  Public Overridable Sub Draw(ByVal graphicsDevice As System.Drawing.Graphics, ByVal text As String, _
  ByVal x As Single, ByVal y As Single, _
  ByVal alignH As Alignment.HorizontalType, _
  ByVal alignV As Alignment.VerticalType, _
  ByVal scaleFactor As Double)

    ' Visibility is tested before the arguments, so a hidden title returns quietly even when it is
    ' passed Nothing.
    If Not _visible Then
      Return
    End If

    If graphicsDevice Is Nothing Then
      Throw New ArgumentNullException("graphicsDevice")
    End If
    If text Is Nothing Then
      Throw New ArgumentNullException("text")
    End If

    ' All measuring, scaling and placing is left to the appearance. x and y form the anchor that
    ' alignH and alignV describe.
    Me._appearance.Draw(graphicsDevice, text, x, y, alignH, alignV, scaleFactor)

  End Sub

    ''' <summary>
    ''' Draws Title.
    ''' </summary>
    ''' <param name="graphicsDevice">Gets a Graphics object instance associated 
    ''' to the picture box where the graph is to be drawn.</param>
    Public Overridable Sub Draw(ByVal graphicsDevice As System.Drawing.Graphics)

        If Not _visible Then
            Return
        End If

        If graphicsDevice Is Nothing Then
            Throw New ArgumentNullException("graphicsDevice")
        End If

        ' The clip set on the device is still in place after this method returns, so later drawing
        ' on the same Graphics is also limited to the pane area.
        graphicsDevice.SetClip(_pane.PaneArea)
        ' Anchors the caption at the horizontal centre of the draw area, on its top edge. With
        ' Left 10 and Right 110, x is 60.
        Draw(graphicsDevice, _caption, _
                (_pane.DrawArea.Left + _pane.DrawArea.Right) / 2, _pane.DrawArea.Top, _
                Alignment.HorizontalType.Center, Alignment.VerticalType.Top, _
                _pane.ScaleFactor)
    End Sub

  ''' <summary>
  ''' Gets the CanvasArea of the <see cref="Drawing.Pane">pane</see>
  ''' </summary>
  ''' <param name="graphicsDevice">Graphics device used to measure the title.</param>
  ''' <param name="scaleFactor">Specifies the scaling factor for text and other objects</param>
  ''' <param name="axisArea">The axis area in device coordinates.  This area contains the
  ''' DrawArea of the pane after leaving room all but the 
  ''' <see cref="Legend.Legend.CanvasArea"/> for the legend scales
  ''' and <see cref="TickLabels"/> for the tic labels.
  ''' </param>
  ''' <returns>Returns the canvas area in device coordinates.</returns>
  ''' <remarks> The title and X and Y axis titles take the remaining area in 
  ''' <seealso cref="Drawing.Pane.PaneArea">pane area</seealso>, getting the draw,
  ''' canvas, legend CanvasArea and axis areas.</remarks>
  Friend Function getAxisArea(ByVal graphicsDevice As System.Drawing.Graphics, _
                              ByVal scaleFactor As Double, _
                              ByVal axisArea As RectangleF) As RectangleF

    ' A hidden title takes no room, so the area comes back unchanged.
    If Not _visible Then
      Return axisArea
    End If

    If graphicsDevice Is Nothing Then
      Throw New ArgumentNullException("graphicsDevice")
    End If

    ' get the rectangle in device coordinates
    Dim size As System.Drawing.SizeF

    ' measure the text
    size = Me._appearance.MeasureString(graphicsDevice, _caption, scaleFactor)

    ' height of the title
    axisArea.Y += size.Height
    ' RectangleF is a structure passed ByVal, so the caller's rectangle is untouched. The returned
    ' copy gives up a top strip as tall as the caption: Y 0 and Height 400, with a caption 20
    ' high, become Y 20 and Height 380.
    axisArea.Height -= size.Height

    Return axisArea

  End Function

  ''' <summary>
  ''' Gets the <see cref="System.Drawing.SizeF">size</see> of the <see cref="Drawing.Pane">pane</see>
  ''' giving its width and height as singles.
  ''' </summary>
  ''' <param name="graphicsDevice">Gets a Graphics object instance associated 
  ''' to the picture box where the graph is to be drawn.</param>
  ''' <param name="scaleFactor">Specifies the scaling factor for text and other objects</param>
  Friend Function MeasureString(ByVal graphicsDevice As System.Drawing.Graphics, _
  ByVal scaleFactor As Double) As System.Drawing.SizeF

    ' Unlike getAxisArea, this does not test Visible, so a hidden title still reports the size of
    ' its caption.
    If graphicsDevice Is Nothing Then
      Throw New ArgumentNullException("graphicsDevice")
    End If

    ' get the rectangle in device coordinates
    Return Me._appearance.MeasureString(graphicsDevice, _caption, scaleFactor)

  End Function

    ''' <summary>
    ''' Provides text for the tooltip.
    ''' </summary>
    Public Shadows Function ToString() As String

        ' Returns the caption alone, which is Nothing when only the pane constructor was used.
        Return _caption

    End Function


#End Region

#Region " PROPERTIES "

    ''' <summary>
    ''' Defines the text font appearance of the <see cref="Title">title</see> caption.
    ''' </summary>
    Private _appearance As TextAppearance
    Public Property Appearance() As TextAppearance
    Get
        Return Me._appearance
    End Get
    Set(ByVal Value As TextAppearance)
            ' The setter does not dispose the previous appearance; whatever was assigned last is
            ' what Dispose releases.
            Me._appearance = Value
    End Set
  End Property


    ''' <summary>
    ''' Title caption.
    ''' </summary>
    Private _caption As String
    Public Property Caption() As String
    Get
        Return Me._caption
    End Get
    Set(ByVal Value As String)
            Me._caption = Value
    End Set
  End Property

    ''' <summary>
    ''' Determines if the title is visible.
    ''' </summary>
  Private _visible As Boolean
  Public Property Visible() As Boolean
    Get
      Return Me._visible
    End Get
    Set(ByVal value As Boolean)
      Me._visible = value
    End Set
  End Property

    ''' <summary>
    ''' Gets or sets the <see cref="Drawing.Pane">pane</see>.  The presence of
    ''' this drawing pane is need for scaling the scaleFactor is not scaled.
    ''' </summary>
    Private _pane As Pane
    ''' <summary>
    ''' Protected, so only Title and its subclasses, such as AxisTitle, can read or replace the pane
    ''' that Draw uses.
    ''' </summary>
    Protected Property Pane() As Pane
    Get
        Return Me._pane
    End Get
    Set(ByVal Value As Pane)
            Me._Pane = Value
    End Set
  End Property

    ''' <summary>
    ''' Gets or sets the status message.
    ''' </summary>
    Private _statusMessage As String = String.Empty
    ''' <summary>
    ''' onInstantiate writes its failure text here just before it wraps and rethrows the exception.
    ''' </summary>
    Public Property StatusMessage() As String
        Get
            Return _statusMessage
        End Get
        Set(ByVal Value As String)
            _statusMessage = Value
        End Set
    End Property

#End Region

#Region " METHODS "

    ''' <summary> Instantiates the object defaults. </summary>
    ''' <exception cref="BaseException">Base Exception</exception>
    ''' <history> 
    ''' 3/4/2007 J563 1.00.2478.1 Modified
    ''' </history>
    Private Sub onInstantiate()

        ' initialize the status message
        Dim activity As String = Nothing
        ' Only BaseException is caught; any other exception from building the appearance passes
        ' out unwrapped.
        Try
            activity = "instantiating"

            ' assign the defaults
            Me._visible = TitleDefaults.Visible

            ' create the text object for the title
            Me._appearance = New TextAppearance(TitleDefaults.Font, TitleDefaults.FontColor)
            Me._appearance.Frame.Filled = TitleDefaults.Filled
            Me._appearance.Frame.IsOutline = TitleDefaults.Framed
            ' The frame is shown when either an outline or a fill is wanted. With both defaults
            ' False, it stays hidden.
            Me._appearance.Frame.Visible = TitleDefaults.Framed Or TitleDefaults.Filled

        Catch ex As BaseException

            ' Me.GetType() gives the runtime type, so a failure while an AxisTitle is being built
            ' names AxisTitle, followed by "failed instantiating".
            Me._statusMessage = String.Format(Globalization.CultureInfo.CurrentCulture, "{0} failed {1}", Me.GetType(), activity)
            Throw New BaseException(Me._statusMessage, ex)
        End Try
    End Sub

#End Region

End Class

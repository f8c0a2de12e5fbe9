Imports System.Drawing.Drawing2D
''' <summary>
''' A Title that can be used to show the magnitude of 
''' the two-byte scale value to be used to multiply shown axis values such that 
''' they will fit within the bounds R of various values for use in 
''' <see cref="TickLabels">tic labels</see>.
''' </summary>
Public Class AxisTitle
  Inherits Title
''' <summary>
''' Instantiates the <see cref="AxisTitle"/>
''' </summary>
''' <remarks>Must be followed-up with setting the Magnitude and Series Label caption</remarks>
''' <param name="drawingPane">Reference to the <see cref="Pane"/>.</param>
Public Sub New(ByVal drawingPane As Pane)

  ' Title's constructor has already applied TitleDefaults; the onInstantiate call that follows
  ' overwrites visibility and appearance with AxisTitleDefaults.
  MyBase.new(drawingPane)

  ' instantiate defaults
  Me.onInstantiate()

End Sub

  ''' <summary>
  ''' A constructor that sets the text and the hosting <see cref="Pane"/> for this Title.
  ''' </summary>
  ''' <param name="title">A string to be used as the text for this Title.</param>
  ''' <param name="drawingPane">Reference to the <see cref="Pane"/>.</param>
  Public Sub New(ByVal title As String, ByVal drawingPane As Pane)

      ' Goes through the pane constructor first, so both sets of defaults are applied before the
      ' caption is checked and set.
      Me.New(drawingPane)

      If title Is Nothing Then
          Throw New ArgumentNullException("title")
      End If

      'Set the Text string
      MyBase.Caption = title
  End Sub

''' <summary>
''' The copy constructor for a title.
''' </summary>
''' <param name="model">A AxisTitle object from which to copy.</param>
Public Sub New(ByVal model As AxisTitle)
  ' Title's copy constructor throws for a Nothing model, so in that case the field read on the
  ' next line is never reached.
  MyBase.New(model)
  Me._isShowMagnitudeScaler = model._isShowMagnitudeScaler
End Sub

#Region " IDisposable "

''' <summary>
''' Separate from Title's private flag; each level guards only its own work.
''' </summary>
Private disposed As Boolean

''' <summary>
''' Releases resources allocated to this <see cref="AxisTitle">title</see>.
''' </summary>
''' <param name="disposing">True to release both managed and unmanaged
''' resources; false to release only unmanaged resources.</param>
Protected Overrides Sub Dispose(ByVal disposing As Boolean)
  ' The Finally block makes sure the base Dispose always runs. The base has its own guard, so
  ' repeated calls do nothing further.
  Try
    If Me.disposed Then
      Return
    End If
    If disposing Then
      System.GC.SuppressFinalize(Me)
    End If
    Me.disposed = True
  Finally
    MyBase.Dispose(disposing)
  End Try
End Sub

#End Region

#Region " ICloneable "

''' <summary>
''' Creates a deep copy of this object.
''' </summary>
''' <returns>A new copy of this object</returns>
Public Shadows Function Clone() As Object
  ' Shadows hides Title.Clone without implementing ICloneable again. A call through a Title or
  ' ICloneable reference runs Title.Clone and yields a plain Title; only a call on an AxisTitle
  ' reference yields an AxisTitle.
  Return Me.Copy()
End Function

''' <summary>
''' Creates a deep copy of this object.
''' </summary>
''' <returns>A new copy of this object</returns>
Public Shadows Function Copy() As AxisTitle
  ' Goes through the AxisTitle copy constructor, so the magnitude flag is copied along with the
  ' base fields.
  Return New AxisTitle(Me)
End Function

#End Region

#Region " RENDER "

  ''' <summary>
  ''' Draws <see cref="AxisTitle">axis title</see> object.
  ''' </summary>
  ''' <param name="graphicsDevice">Gets a Graphics object instance associated 
  ''' to the picture box where the graph is to be drawn.</param>
  ''' <param name="axis">An <see cref="Axis">axis</see>.</param>
  ''' <param name="text">A string to be used as the text for this object. </param>
  ''' <param name="x">The <see cref="Title">Title's</see> X position in 
  ''' <b>User</b> units.  The X's definition
  ''' is altered by the <paramref name="axis"/> value.</param>
  ''' <param name="y">The <see cref="Title">Title's</see> Y position in
  ''' <b>User</b> units.  The Y's definition
  ''' is altered by the <paramref name="axis"/> value.</param>
  ''' <param name="scaleFactor">Specifies the scaling factor for text and other objects</param>
Public Overloads Sub Draw(ByVal graphicsDevice As System.Drawing.Graphics, ByVal axis As Drawing.Axis, ByVal text As String, _
ByVal x As Single, ByVal y As Single, ByVal scaleFactor As Double)

      ' Hidden titles return before the argument checks, as in Title.Draw.
      If Not Visible Then
          Return
      End If

      If graphicsDevice Is Nothing Then
          Throw New ArgumentNullException("graphicsDevice")
      End If
      If text Is Nothing Then
          Throw New ArgumentNullException("text")
      End If
      If axis Is Nothing Then
          Throw New ArgumentNullException("axis")
      End If

      ' Y axis text is drawn vertically
      Dim alignV As Alignment.VerticalType = Alignment.VerticalType.Top
      ' Only the Y axis type switches to bottom alignment; every other axis type keeps Top, and
      ' horizontal alignment is always centred.
      If axis.Type = Axis.AxisType.Y Then
          alignV = Alignment.VerticalType.Bottom
      End If

      ' Passes through to Title.Draw, which repeats the visibility and argument checks before
      ' handing off to the appearance.
      MyBase.Draw(graphicsDevice, text, x, y, Alignment.HorizontalType.Center, alignV, scaleFactor)
  End Sub

  ''' <summary>
  ''' Provides text for the tooltip.
  ''' </summary>
  Public Shadows Function ToString() As String

      ' Like Title.ToString, this returns the bare caption.
      Return MyBase.Caption

  End Function

  ''' <summary>
  ''' Provides text for the tooltip.
  ''' </summary>
  ''' <param name="scaleExponent">Exponent for the scale</param>
  Public Shadows Function ToString(ByVal scaleExponent As Integer) As String
      ' Appends the exponent only when it is non-zero and the flag is set. A caption of "Volts"
      ' with exponent 3 gives "Volts (10^3)"; exponent 0 or a cleared flag gives "Volts".
      If scaleExponent <> 0 AndAlso _isShowMagnitudeScaler Then
          Return MyBase.Caption + String.Format(Globalization.CultureInfo.CurrentCulture, " (10^{0})", scaleExponent)
      Else
          ' MyBase.ToString resolves to Title's shadowing ToString, so this returns the caption.
          Return MyBase.ToString
      End If
  End Function

#End Region

#Region " PROPERTIES "

  ''' <summary>
  ''' To show the magnitude indicator (e.g., 10^10) for this axis.
  ''' </summary>
  Private _isShowMagnitudeScaler As Boolean

  ''' <summary>Whether to show the magnitude indicator (e.g. 10^10)
  ''' for this axis.</summary>
  Public Property IsShowMagnitude() As Boolean
      Get
          ' In this class the flag is read only by ToString(scaleExponent); Draw does not
          ' consult it.
          Return _isShowMagnitudeScaler
      End Get
      Set(ByVal value As Boolean)
          _isShowMagnitudeScaler = value
      End Set
  End Property
#End Region

#Region " Methods "

  ''' <summary> Instantiates the object defaults. </summary>
  ''' <exception cref="BaseException">Base Exception</exception>
  ''' <history> 
  ''' 3/4/2007 J563 1.00.2478.1 Modified
  ''' </history>
  Private Sub onInstantiate()

      ' initialize the status message
      Dim activity As String = Nothing
      ' Runs after Title.onInstantiate, so these AxisTitleDefaults values replace the
      ' TitleDefaults ones set a moment earlier.
      Try
          activity = "instantiating"

          ' assign the defaults
          Visible = AxisTitleDefaults.Visible

          ' create the text object for the title
          Appearance = New TextAppearance(AxisTitleDefaults.Font, AxisTitleDefaults.FontColor)
          Me.Appearance.Frame.Filled = AxisTitleDefaults.Filled
          Me.Appearance.Frame.IsOutline = AxisTitleDefaults.Framed
          ' The frame is shown when either an outline or a fill is requested.
          Me.Appearance.Frame.Visible = AxisTitleDefaults.Framed Or AxisTitleDefaults.Filled

          ' Set last, after the appearance, so a failure while building the appearance leaves
          ' the flag at False.
          _isShowMagnitudeScaler = AxisTitleDefaults.IsShowMagnitude

      Catch ex As BaseException

          ' Me.GetType() names the runtime type; the same text goes into StatusMessage and into
          ' the exception that wraps the original.
          StatusMessage = String.Format(Globalization.CultureInfo.CurrentCulture, "{0} failed {1}", Me.GetType(), activity)
          Throw New BaseException(StatusMessage, ex)
      End Try
  End Sub

#End Region

End Class

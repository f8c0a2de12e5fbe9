#Region " Imports "

Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Globalization

#End Region

''' <summary> Defines a connecting line for any two coordinates in a 2D space.</summary>
Public Class Cord
  Implements ICloneable

#Region " CONSTRUCTION and DESTRUCTION "

  ''' <summary> Specifies the way in which two coordinate lines are
  '''         connected to show the graphed line on the Graphic. </summary>
  Public Enum CordType
    ''' <summary>Moves in the X axis first</summary>
    StepHold
    ''' <summary>Move in the Y axis first</summary>
    HoldStep
    ''' <summary>Connect two points with a straignt line</summary>
    Linear
  End Enum

  ''' <summary>
  ''' All styling is read from the shared CordDefaults at construction; later changes to those
  ''' defaults do not reach this cord.
  ''' </summary>
  Public Sub New()
    MyBase.New()
    Me.onInstantiate()
  End Sub

  ''' <summary>
  ''' Initializes a new instance of the <see cref="Cord"/> class 
  ''' from an existing cord.
  ''' </summary>
  ''' <param name="model">
  ''' The model cord.
  ''' </param>
  Public Sub New(ByVal model As Cord)
    ' Every style setting is copied but StatusMessage is not, so the copy starts with an empty
    ' status.
    MyBase.New()
    If model Is Nothing Then
      Throw New ArgumentNullException("model")
    End If
    Me._lineWidth = model._lineWidth
    Me._dashStyle = model._dashStyle
    Me._visible = model._visible
    Me._lineColor = model._lineColor
    Me._type = model._type
  End Sub

  ''' <summary>
  ''' Clones this instance.
  ''' </summary>
  ''' <returns>
  ''' Returns a copy of this instance.
  ''' </returns>
  Public Function Clone() As Object Implements System.ICloneable.Clone
    Return Me.Copy
  End Function

  ''' <summary>
  ''' All copied fields are value types, so later changes to the copy never affect the model.
  ''' </summary>
  Public Function Copy() As Cord
    Return New Cord(Me)
  End Function

#End Region

#Region " METHODS AND PROPERTIES "

  ''' <summary> Draws the <see cref="Cord" /> object given the coordinates
  '''         of two points. </summary>
  Public Sub Draw(ByVal graphicsDevice As Graphics, ByVal x1 As Single, ByVal y1 As Single, _
                      ByVal x2 As Single, ByVal y2 As Single)
    ' An invisible cord returns before the argument check, so a Nothing device is accepted
    ' silently while Visible is False.
    If Not Me.Visible Then Exit Sub
    If graphicsDevice Is Nothing Then
      Throw New ArgumentNullException("graphicsDevice")
    End If

    ' A new pen is built on each call from the current color, width and dash style, so property
    ' changes show on the next draw.
    Using myPen As New Pen(Me._LineColor, Me._LineWidth)
    myPen.DashStyle = Me._DashStyle
    graphicsDevice.DrawLine(myPen, x1, y1, x2, y2)
    End Using
  End Sub

  Public Sub Draw(ByVal graphicsDevice As System.Drawing.Graphics, ByVal x() As Single, ByVal y() As Single)
    If Not Me.Visible Then Exit Sub
    If graphicsDevice Is Nothing Then
      Throw New ArgumentNullException("graphicsDevice")
    End If
    If x Is Nothing Then
      Throw New ArgumentNullException("x")
    End If
    If y Is Nothing Then
      Throw New ArgumentNullException("y")
    End If

    Dim maxIndex As Integer
    Dim i1 As Integer
    Dim i2 As Integer

    Using myPen As New Pen(_LineColor, _LineWidth)

    myPen.DashStyle = Me._DashStyle

    ' Each point is joined to the next, so n points give n - 1 segments and zero or one point
    ' draws nothing; y must have at least as many elements as x, because its indices follow x's
    ' length.
    maxIndex = x.Length - 1
    i2 = 0

    For i1 = 0 To maxIndex - 1
      i2 += 1

      ' A segment is skipped when any of its four coordinates equals Single.MaxValue, so one such
      ' point removes both segments touching it and leaves a gap.
      If Not x(i1) = Single.MaxValue AndAlso Not x(i2) = Single.MaxValue AndAlso Not y(i1) = Single.MaxValue AndAlso Not y(i2) = Single.MaxValue Then
        Select Case _Type
          ' HoldStep moves vertically first: from (0,0) to (10,5) it draws (0,0)-(0,5), then
          ' (0,5)-(10,5).
          Case CordType.HoldStep
            graphicsDevice.DrawLine(myPen, x(i1), y(i1), x(i1), y(i2))
            graphicsDevice.DrawLine(myPen, x(i1), y(i2), x(i2), y(i2))
          Case CordType.Linear
            graphicsDevice.DrawLine(myPen, x(i1), y(i1), x(i2), y(i2))
          ' StepHold moves horizontally first: from (0,0) to (10,5) it draws (0,0)-(10,0), then
          ' (10,0)-(10,5).
          Case CordType.StepHold
            graphicsDevice.DrawLine(myPen, x(i1), y(i1), x(i2), y(i1))
            graphicsDevice.DrawLine(myPen, x(i2), y(i1), x(i2), y(i2))
        End Select

      End If
    Next
    End Using
  End Sub

  ''' <summary>
  ''' Identical to the overload above except that the Single.MaxValue test can be switched off.
  ''' </summary>
  Public Sub Draw(ByVal graphicsDevice As Graphics, ByVal x() As Single, ByVal y() As Single, ByVal ignoreMissing As Boolean)
    If Not Me.Visible Then Exit Sub
    If graphicsDevice Is Nothing Then
      Throw New ArgumentNullException("graphicsDevice")
    End If
    If x Is Nothing Then
      Throw New ArgumentNullException("x")
    End If
    If y Is Nothing Then
      Throw New ArgumentNullException("y")
    End If

    Dim maxIndex As Integer
    Dim i1 As Integer
    Dim i2 As Integer

    Using myPen As New Pen(_LineColor, _LineWidth)

    myPen.DashStyle = Me._DashStyle

    maxIndex = x.Length - 1
    i2 = 0

    For i1 = 0 To maxIndex - 1
      i2 += 1

      ' With ignoreMissing True the Single.MaxValue test is bypassed and every segment is drawn,
      ' including those ending at Single.MaxValue; with False this behaves like the overload
      ' without the flag.
      If ignoreMissing OrElse _
             (Not x(i1) = Single.MaxValue AndAlso Not x(i2) = Single.MaxValue _
             AndAlso Not y(i1) = Single.MaxValue AndAlso Not y(i2) = Single.MaxValue) Then
        Select Case _Type
          Case CordType.HoldStep
            graphicsDevice.DrawLine(myPen, x(i1), y(i1), x(i1), y(i2))
            graphicsDevice.DrawLine(myPen, x(i1), y(i2), x(i2), y(i2))
          Case CordType.Linear
            graphicsDevice.DrawLine(myPen, x(i1), y(i1), x(i2), y(i2))
          Case CordType.StepHold
            graphicsDevice.DrawLine(myPen, x(i1), y(i1), x(i2), y(i1))
            graphicsDevice.DrawLine(myPen, x(i2), y(i1), x(i2), y(i2))
        End Select

      End If
    Next
    End Using
  End Sub

  ''' <summary> Gets or sets a value specifying the style in which the
  '''         outline is drawn. </summary>
  Public Property DashStyle() As DashStyle

  ''' <summary> Gets or sets a value indicating either to draw the Polyline.
  '''         </summary>
  Public Property Visible() As Boolean

  ''' <summary> Gets or sets the color in which the outline is
  '''         drawn. </summary>
  Public Property LineColor() As Color

  ''' <summary> Gets or sets the width of the line to be drawn.</summary>
  Public Property LineWidth() As Single

  ''' <summary> Gets or sets a message describing the 
  ''' component processing status. </summary>
  Public Property StatusMessage() As String = String.Empty

  ''' <summary>Gets or sets a value specifying the way in which two coordinate lines are
  '''         connected to show the graphed line on the Graphic.</summary>
  Public Property Type() As CordType

#Region "Initialize"
  ''' <summary> 
  ''' Instantiate the class.
  ''' </summary>
  Private Sub onInstantiate()
    ' activity records the step in progress so that a failure message can name it.
    Dim activity As String = String.Empty
    Try
      activity = "instantiating"

      Me._LineWidth = CordDefaults.LineWidth

      Me._DashStyle = CordDefaults.DashStyle

      Me._Visible = CordDefaults.Visible
      Me._LineColor = CordDefaults.LineColor
      Me._Type = CordDefaults.CordType

    Catch ex As BaseException
      ' Only BaseException is caught; the new message names the runtime type and the step, and the
      ' original exception is kept as the inner exception of the one rethrown.
      Me._statusMessage = String.Format(CultureInfo.CurrentCulture, "{0} failed {1}", _
                                        Me.GetType(), activity)
      Throw New BaseException(Me._statusMessage, ex)
    End Try
  End Sub
#End Region

#End Region

End Class

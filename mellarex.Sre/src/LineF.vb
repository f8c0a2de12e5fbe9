''' <summary>
''' A straight line through two points, the origin and the insertion, such as a calibration line
''' from output voltage (X) to measurand (Y).
''' </summary>
Public Class LineF

  Private _origin As PointF
  ''' <summary>Gets or sets the first point of the line.</summary>
  Public Property Origin() As PointF
    Get
      Return Me._origin
    End Get
    Set(ByVal value As PointF)
      Me._origin = value
    End Set
  End Property

  Private _insertion As PointF
  ''' <summary>Gets or sets the second point of the line.</summary>
  Public Property Insertion() As PointF
    Get
      Return Me._insertion
    End Get
    Set(ByVal value As PointF)
      Me._insertion = value
    End Set
  End Property

  Public Sub New(ByVal origin As PointF, ByVal insertion As PointF)
    MyBase.New()
    Me._origin = New PointF(origin)
    Me._insertion = New PointF(insertion)
  End Sub

  Public Sub New(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single)
    Me.New(New PointF(x1, y1), New PointF(x2, y2))
  End Sub

  ''' <summary>Makes a copy of the line, including its changed flag.</summary>
  Public Sub New(ByVal model As LineF)
    Me.New(model.Origin, model.Insertion)
    Me._changed = model.Changed
  End Sub

  Private _changed As Boolean
  ''' <summary>Gets or sets the flag telling that the line or one of its points was altered
  ''' since last saved.</summary>
  Public Property Changed() As Boolean
    Get
      Return Me._changed OrElse Me._origin.Changed OrElse Me._insertion.Changed
    End Get
    Set(ByVal value As Boolean)
      Me._changed = value
      Me._origin.Changed = value
      Me._insertion.Changed = value
    End Set
  End Property

  ''' <summary>Returns the slope of the line.</summary>
  Public ReadOnly Property Slope() As Double
    Get
      Return (CDbl(Me.Insertion.Y) - Me.Origin.Y) / (CDbl(Me.Insertion.X) - Me.Origin.X)
    End Get
  End Property

  ''' <summary>Returns the ordinate where the line crosses the Y axis.</summary>
  Public ReadOnly Property Offset() As Double
    Get
      Return Me.Origin.Y - Me.Slope * Me.Origin.X
    End Get
  End Property

  ''' <summary>Returns the ordinate of the line at the abscissa.</summary>
  Public Function Y(ByVal x As Single) As Single
    Return CSng(Me.Slope * x + Me.Offset)
  End Function

  ''' <summary>Returns the line with abscissa and ordinate swapped, which is the inverse line.</summary>
  Public Shared Function Transpose(ByVal line As LineF) As LineF
    If line Is Nothing Then Throw New ArgumentNullException("line")
    Return New LineF(line.Origin.Y, line.Origin.X, line.Insertion.Y, line.Insertion.X)
  End Function

  ''' <summary>Returns True if each coordinate of both points is within the tolerance of the other line's.</summary>
  Public Overloads Function Equals(ByVal line As LineF, ByVal tolerance As Double) As Boolean
    If line Is Nothing Then Return False
    Return Math.Abs(Me.Origin.X - line.Origin.X) <= tolerance AndAlso _
           Math.Abs(Me.Origin.Y - line.Origin.Y) <= tolerance AndAlso _
           Math.Abs(Me.Insertion.X - line.Insertion.X) <= tolerance AndAlso _
           Math.Abs(Me.Insertion.Y - line.Insertion.Y) <= tolerance
  End Function

  ''' <summary>
  ''' Sets the line from its slope and offset, keeping the ordinates of its two points: the
  ''' abscissas are found on the new line at those ordinates.
  ''' </summary>
  Public Sub SetLine(ByVal slope As Double, ByVal offset As Double, ByVal y1 As Single, ByVal y2 As Single)
    Me._origin.SetPoint(CSng((y1 - offset) / slope), y1)
    Me._insertion.SetPoint(CSng((y2 - offset) / slope), y2)
  End Sub

  ''' <summary>Sets the line through two points; the line reports Changed if either point moved.</summary>
  Public Sub SetLine(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single)
    Me._origin.SetPoint(x1, y1)
    Me._insertion.SetPoint(x2, y2)
  End Sub

End Class

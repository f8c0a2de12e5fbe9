''' <summary> Specifies the coordinate scale. </summary>
Public Structure CoordinateScale

  ''' <summary>
  ''' Only this constructor and the Type setter set the type; a default-initialized structure holds
  ''' the enumeration's zero value.
  ''' </summary>
  Public Sub New(ByVal type As CoordinateScaleType)
    Me._type = type
  End Sub

  ''' <summary> Value specifying whether this is instance is equal to the compared object instance. </summary>
  ''' <param name="obj"></param>
  Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean
    ' A boxed CoordinateScale with the same Type compares equal; Nothing or an object of any other
    ' type gives False.
    If obj Is Nothing OrElse Not TypeOf obj Is CoordinateScale Then
      Return False
    End If

    ' Test whether the value is equal.
    Return DirectCast(obj, CoordinateScale).Type = Me._type

  End Function

  ''' <summary> Returns the hash code for this structure. </summary>
  ''' <remarks>
  ''' Includes all items evaluated by equality.
  ''' </remarks>
  Public Overloads Overrides Function GetHashCode() As Integer
    ' Hashing only the type matches Equals, so two equal scales always share a hash code.
    Return Me._type.GetHashCode
  End Function

  Private _type As CoordinateScaleType
  ''' <summary> Gets or sets the coordinate scale type. </summary>
  Public Property Type() As CoordinateScaleType
    Get
      Return Me._type
    End Get
    Set(ByVal Value As CoordinateScaleType)
      Me._type = Value
    End Set
  End Property

  ''' <summary> Gets the flag indicating if the date scale is used. </summary>
  Public ReadOnly Property IsDate() As Boolean
    Get
      ' Each Is property compares against a single enumeration member, so at most one of them is
      ' True for a given value.
      Return _type = CoordinateScaleType.Date
    End Get
  End Property

  ''' <summary> Gets the flag indicating if the linear scale is used. </summary>
  Public ReadOnly Property IsLinear() As Boolean
    Get
      Return _type = CoordinateScaleType.Linear
    End Get
  End Property

  ''' <summary> Gets the flag indicating if the log scale is used. </summary>
  Public ReadOnly Property IsLog() As Boolean
    Get
      Return _type = CoordinateScaleType.Log
    End Get
  End Property

  ''' <summary> Gets the flag indicating if the stripchart time scale is used. </summary>
  Public ReadOnly Property IsStripChart() As Boolean
    Get
      Return _type = CoordinateScaleType.StripChart
    End Get
  End Property

  ''' <summary> Gets the flag indicating if the text scale is used. </summary>
  Public ReadOnly Property IsText() As Boolean
    Get
      Return _type = CoordinateScaleType.Text
    End Get
  End Property


End Structure

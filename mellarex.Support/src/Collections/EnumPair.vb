Imports System.ComponentModel

Namespace Collections
''' <summary> Enum pair. </summary>
Public Class EnumPair

  ''' <summary> Space character for naming enumerated values. </summary>
  ''' <remarks> Use this character instead of underscore in naming enumerated values.  When read
  ''' to a caption, this character is replaced with the <see cref="EnumCaptionSpace">caption
  ''' space</see>. </remarks>
  Private Shared _enumSpace As Char = "_"c

  ''' <summary> Space character for captioning enumerated values. </summary>
  Private Shared _enumCaptionSpace As Char = " "c

  ''' <summary> Converts an ENum Name to a Caption. </summary>
  ''' <remarks> Replaces the replaces the <see cref="EnumSpace">enum '_' space</see> with the <see cref="EnumCaptionSpace">caption ' ' space</see> </remarks>
  ''' <param name="enumName"> Name of the enumeration. </param>
  ''' <returns> The given data converted to an enum name </returns>
  Public Shared Function ToCaption(ByVal enumName As String) As String
    ' A null name gives an empty caption rather than an exception, so a pair built from a missing
    ' name still displays as blank text.
    If enumName Is Nothing Then
      Return String.Empty
    End If
    ' Every underscore becomes a space, for example "Not_Ready" becomes "Not Ready", so a caption
    ' never contains an underscore.
    Return enumName.Replace(_enumSpace, _enumCaptionSpace)
  End Function

  ''' <summary> Converts an Enum Caption to a Name. </summary>
  ''' <remarks> Replaces the replaces the <see cref="EnumCaptionSpace">caption ' ' space</see> with the <see cref="EnumSpace">enum '_' space</see> </remarks>
  ''' <param name="enumCaption"> Name of the enumeration. </param>
  ''' <returns> The given data converted to an enum name </returns>
  Public Shared Function ToName(ByVal enumCaption As String) As String
    ' A null caption maps to an empty name, the same rule ToCaption uses.
    If enumCaption Is Nothing Then
      Return String.Empty
    End If
    ' This reverses ToCaption: "Not Ready" becomes "Not_Ready", so a caption made from a name maps
    ' back to that same name.
    Return enumCaption.Replace(_enumCaptionSpace, _enumSpace)
  End Function

  ''' <summary> Initializes a new instance of the EnumPair class. </summary>
  ''' <param name="name">  Specifies the name during construction. </param>
  ''' <param name="value"> Specifies the value during construction. </param>
  Public Sub New(ByVal name As String, ByVal value As Object)
    MyBase.New()
    Me._name = name
    Me._value = value
    ' The caption is worked out once here from the name; a later change to Name does not update
    ' Caption or ToString.
    Me._caption = ToCaption(Me._name)
  End Sub

  ''' <summary>
  ''' Returns the caption for the enumeration value.
  ''' </summary>
  Private _caption As String = String.Empty
  Public ReadOnly Property Caption() As String
    Get
      Return Me._caption
    End Get
  End Property

  ''' <summary>
  ''' Holds the enumeration type name.
  ''' </summary>
  Private _name As String = String.Empty
  Public Property Name() As String
    Get
      Return Me._name
    End Get
    Set(ByVal value As String)
      Me._name = value
    End Set
  End Property

  Private _value As Object
  Public Property Value() As Object
    Get
      Return Me._value
    End Get
    Set(ByVal value As Object)
      Me._value = value
    End Set
  End Property

  Public Overrides Function ToString() As String
    ' List and combo controls that show items through ToString display this caption rather than
    ' the raw name.
    Return Me._caption
  End Function

End Class

''' <summary> Defines a base class for enumerating enum types. </summary>
Public Class EnumItemEnumerator : Implements System.Collections.IEnumerator

  ''' <summary>
  ''' Fields are read with GetValue(Nothing), so every entry must be a static field, as the members
  ''' of an enumeration are.
  ''' </summary>
  Private fieldInfo() As System.Reflection.FieldInfo
  ''' <summary>
  ''' Starts before the first element and goes back there on Reset.
  ''' </summary>
  Private index As Integer = -1

  ''' <summary> Constructor. </summary>
  Public Sub New(ByVal fieldInfo() As Reflection.FieldInfo)
    Me.fieldInfo = fieldInfo
  End Sub

  ''' <summary>
  ''' Resets the enumerator to the base of the collection.
  ''' </summary>
  Public Sub Reset() Implements System.Collections.IEnumerator.Reset
    Me.index = -1
  End Sub

  ''' <summary>
  ''' Gets the current string.
  ''' </summary>
  Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
    Get
      ' A new pair is built on every read. CInt throws an OverflowException for a value outside
      ' the Integer range.
      Dim result As New EnumPair(fieldInfo(index).Name, CInt(fieldInfo(index).GetValue(Nothing)))
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Moves the enumerator to the next object.
  ''' </summary>
  Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
    ' The index never passes the last element. With three fields it moves to 0, then 1, then 2,
    ' then returns False. With an empty array GetLength(0) - 1 is -1, so the first call returns False.
    If Not ((Me.index >= ((Me.fieldInfo.GetLength(0) - 1)))) Then
      Me.index = (Me.index + 1)
      Return True
    Else
      Return False
    End If
  End Function

End Class


End Namespace

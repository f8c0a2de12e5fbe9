''' <summary>
''' Defines the class for a strongly-typed collection of TimeSeriesBookmark.
''' </summary>
Public Class TimeSeriesBookmarkCollection
    Inherits CollectionBase
  Implements ICloneable
#Region " Construction "

    ''' <summary>
    ''' Initializes a new instance of the TimeSeriesBookmarkCollection class.
    ''' </summary>
    Public Sub New(ByVal curve As Curve)
        ' Only stores the curve reference, which may be Nothing; the new collection starts empty.
        MyBase.New()
        _curve = curve
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the TimeSeriesBookmarkCollection class from another instance.
    ''' </summary>
    ''' <param name="model" >a member to assign to the new instance.</param>
    Public Sub New(ByVal model As TimeSeriesBookmarkCollection)
        MyBase.New()
        ' The check runs after the base constructor, so a Nothing model throws
        ' ArgumentNullException before any item is copied.
        If model Is Nothing Then
            Throw New ArgumentNullException("model")
        Else

            ' add the items
            Dim member As TimeSeriesBookmark
            For Each item As TimeSeriesBookmark In model
                member = CType(item, TimeSeriesBookmark)
                ' Each bookmark passes through the TimeSeriesBookmark copy constructor, so the new
                ' collection holds its own boxed values rather than the model's boxes. The curve
                ' reference assigned after the loop is shared with the model, not copied.
                Add(New TimeSeriesBookmark(member))
            Next

            ' set the reference
            _curve = model._curve
        End If
    End Sub

#End Region

#Region " ICloneable "

    ''' <summary>
    ''' Returns a deep copy of the class.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Return Me.Copy()
    End Function

  ''' <summary>
  ''' Returns a deep copy of the class.
  ''' </summary>
  Public Function Copy() As TimeSeriesBookmarkCollection
    ' Copy, and Clone through it, both go through the copy constructor, so a clone holds separate
    ' bookmark values but the same owning curve.
    Return New TimeSeriesBookmarkCollection(Me)
  End Function

#End Region

#Region " Public Members "

  Private _curve As Curve
    ''' <summary>
    ''' Gets the <see cref="Curve">curve</see> that owns the bookmarks.
    ''' </summary>
    Public ReadOnly Property Curve() As Curve
        Get
            Return _curve
        End Get
    End Property

  ''' <summary>
  ''' Checks if the collection contains the <paramref name="value">Bookmark</paramref>.
  ''' </summary>
  Public Function Contains(ByVal value As TimeSeriesBookmark) As Boolean
    ' List.Contains compares entries with Equals. TimeSeriesBookmark.Equals checks all three
    ' points, the caption, the tag and the serial number, so a separately built bookmark with
    ' identical values counts as contained.
    Return MyBase.List.Contains(value)
  End Function

  Public Sub CopyTo(ByVal array() As TimeSeriesBookmark, ByVal index As Integer)
    MyBase.List.CopyTo(array, index)
  End Sub

  ''' <summary>
  ''' Returns the index of the <paramref name="value">Bookmark</paramref> in the collection.
  ''' </summary>
  Public Function IndexOf(ByVal value As TimeSeriesBookmark) As Integer
    ' Uses the same value comparison as Contains. It returns the first matching position, or -1
    ' when nothing matches.
    Return MyBase.List.IndexOf(value)
  End Function

  Public Sub Insert(ByVal index As Integer, ByVal value As TimeSeriesBookmark)
    MyBase.List.Insert(index, value)
  End Sub

  ''' <summary>
  ''' Gets or sets an item in the collection.
  ''' </summary>
  ''' <param name="index">ordinal number of the <see cref="TimeSeriesBookmark">Bookmark</see> object in the list, 
  ''' starting from 0.</param>
  Default Public Property Item(ByVal index As Integer) As TimeSeriesBookmark
    Get
      Return CType(MyBase.List(index), TimeSeriesBookmark)
    End Get
    Set(ByVal value As TimeSeriesBookmark)
      ' Replaces the entry at index. An index outside 0 to Count - 1 makes the underlying list
      ' throw ArgumentOutOfRangeException.
      MyBase.List(index) = value
    End Set
  End Property

  ''' <summary>
  ''' Adds a <see cref="TimeSeriesBookmark"/> object to the collection.
  ''' </summary>
  ''' <param name="item">The <see cref="TimeSeriesBookmark"/> object to be added to the collection.</param>
  Public Sub Add(ByVal item As TimeSeriesBookmark)
    MyBase.list.Add(item)
  End Sub

  Public Sub Remove(ByVal index As Integer)
    ' Removes by position, not by value; later entries each move down one place.
    MyBase.list.RemoveAt(index)
  End Sub

  Public Function ToArray() As TimeSeriesBookmark()

    ' A VB array declaration takes its upper bound, not its length. A collection of 3 therefore
    ' gives items(2), which has three slots. An empty collection gives items(-1), a zero-length
    ' array, and CopyTo then copies nothing.
    Dim count = Me.Count - 1
    Dim items(count) As TimeSeriesBookmark
    Me.CopyTo(items, 0)
    Return items

  End Function

#End Region

End Class

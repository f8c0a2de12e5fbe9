''' <summary> Defines a collection of arrows. </summary>
Public Class ArrowCollection
    Inherits System.Collections.CollectionBase
    Implements ICloneable

#Region " Constructors "

    ''' <summary>
    ''' Default constructor
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Copy Constructor
    ''' </summary>
    ''' <param name="model">
    ''' The <see cref="ArrowCollection" /> object from which to copy
    ''' </param>
    Public Sub New(ByVal model As ArrowCollection)
        MyBase.New()

        ' The null check runs before any copying, so a missing model fails with
        ' ArgumentNullException instead of failing partway through the loop.
        If model Is Nothing Then Throw New ArgumentNullException("model")

        Dim arrow As Arrow
        ' Each entry is rebuilt through the Arrow copy constructor, so the new collection owns
        ' separate Arrow objects in the same order, and editing an arrow in one collection
        ' leaves the other collection's arrow unchanged.
        For Each arrow In model
            Add(New Arrow(arrow))
        Next

        ' The pane is not duplicated: the copy and its model refer to the same Pane object.
        _pane = model._pane
    End Sub

#End Region

#Region " Public methods "

    ''' <summary>
    ''' Adds a new Arrow to the collection.
    ''' </summary>
    ''' <param name="item">The arrow to be added</param> 
    Public Sub Add(ByVal item As Arrow)

        ' CollectionBase validates every item it stores, so adding Nothing throws
        ' ArgumentNullException. The same arrow may be added more than once, and it is then
        ' drawn once for each entry.
        List.Add(item)

    End Sub

    ''' <summary>
    ''' Implements the <see cref="Clone" /> interface (see <see cref="Copy" />).
    ''' </summary>
    ''' <returns>A deep copy of this object</returns>
    Public Function Clone() As Object Implements ICloneable.Clone
        ' Returns the same deep copy as Copy, typed as Object for callers that go through
        ' ICloneable.
        Return Copy()
    End Function

    ''' <summary>
    ''' Determines if the specified Arrow is in the collection or not.
    ''' </summary>
    ''' <param name="value">The Arrow Object to be checked.</param>
    ''' <returns><c>true</c> if the collection contains the object.</returns>
    Public Function Contains(ByVal value As Arrow) As Boolean
        ' Matching goes through Arrow.Equals, so unless Arrow overrides Equals, this tests
        ' whether this exact object is present.
        Return List.Contains(value)
    End Function

    ''' <summary>
    ''' Typesafe, explicit version of the <see cref="Clone" /> interface method.
    ''' </summary>
    ''' <returns>A deep copy of this object as a <see cref="ArrowCollection" />.</returns>
    Public Function Copy() As ArrowCollection
        ' Delegates to the copy constructor, which rebuilds every arrow but shares the pane.
        Return New ArrowCollection(Me)
    End Function

    ''' <summary>
    ''' Copies the entire collection to a compatible one-dimensional array, starting at the specified index of the target array.
    ''' </summary>
    ''' <param name="array">The one-dimensional array that is the destination of the elements copied from this collection.</param>
    ''' <param name="index">The zero-based index in <param ref="array" /> at which copying begins.</param>
    Public Sub CopyTo(ByVal array() As Arrow, ByVal index As Integer)
        ' ICollection.CopyTo checks its arguments, so a Nothing array, a negative index, or
        ' too little room after index throws an exception.
        DirectCast(List, ICollection).CopyTo(array, index)
    End Sub

    ''' <summary>
    ''' Determines the index of a specified Arrow object.
    ''' </summary>
    ''' <param name="value">The Arrow object to be located.</param>
    ''' <returns>The index of the Arrow object if found in the list; otherwise, -1.</returns>
    Public Function IndexOf(ByVal value As Arrow) As Integer
        ' Returns the first matching position, so an arrow added several times reports its
        ' earliest index.
        Return List.IndexOf(value)
    End Function

    ''' <summary>
    ''' Inserts a Arrow object into the collection at the specified index.
    ''' </summary>
    ''' <param name="index">The zero-based index at which <paramref name="value" /> should be inserted.</param>
    ''' <param name="value">The Arrow object to insert.</param>
    Public Sub Insert(ByVal index As Integer, ByVal value As Arrow)
        ' An index equal to Count appends to the end, and an index outside 0 through Count
        ' throws ArgumentOutOfRangeException. Inserting Nothing is rejected by CollectionBase
        ' validation.
        List.Insert(index, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the Arrow object at the specified index.
    ''' </summary>
    ''' <param name="index">The zero-based index of the Arrow object to get or set.</param>
    ''' <value>A Arrow at the specified index.</value>
    ''' <returns>The Arrow object at the specified index.</returns>
    Default Public Property Item(ByVal index As Integer) As Arrow
        Get
            ' The cast succeeds for every item stored through this class's typed members,
            ' because they accept only Arrow objects.
            Return CType(List.Item(index), Arrow)
        End Get
        Set(ByVal value As Arrow)
            ' Replacing an entry also passes through CollectionBase validation, so assigning
            ' Nothing throws ArgumentNullException.
            List(index) = value
        End Set
    End Property

    ''' <summary>
    ''' Removes a Arrow object, at the specified index from the collection.
    ''' </summary>
    ''' <param name="index">Index of the Arrow object to be removed.</param>
    Public Sub Remove(ByVal index As Integer)
        ' Removal is by position only, and every later arrow shifts down by one index.
        List.RemoveAt(index)
    End Sub

#End Region

#Region " DRAW "

    ''' <summary>
    ''' Draw all the arrows in the collection to the specified <paramref name="graphicsDevice"/>.
    ''' </summary>
    ''' <param name="graphicsDevice">
    ''' A graphic device upon which to draw the arrows.
    ''' </param>
    Public Sub Draw(ByVal graphicsDevice As Graphics)

        ' The device is checked before the loop, so a call on an empty collection still
        ' reports a missing device.
        If graphicsDevice Is Nothing Then Throw New ArgumentNullException("graphicsDevice")

        ' Draw each arrow in the collection to the specified graphic device.
        Dim arrow As Arrow
        ' Arrows are drawn in list order, so a later arrow paints over earlier ones where they
        ' overlap.
        For Each arrow In Me
            arrow.Draw(graphicsDevice)
        Next

    End Sub

#End Region

#Region " PRIVATE "

    ''' <summary>
    ''' The copy constructor sets this from its model. The default constructor leaves it
    ''' Nothing.
    ''' </summary>
    Private _pane As Pane

#End Region

End Class

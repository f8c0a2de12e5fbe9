Imports System.Collections

Namespace Reporting

''' <summary> Defines a strongly typed collection of headings. </summary>
Public Class HeadingCollection
    Inherits CollectionBase
    Implements ICloneable

#Region " CONSTRUCTION and CLEANUP "

    ''' <summary>
    ''' Initializes a new instance of the <see cref="HeadingCollection" /> class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="HeadingCollection" /> class.
    ''' </summary>
    ''' <param name="model">The model.</param>
    Public Sub New(ByVal model As HeadingCollection)
        ' Builds a deep copy: each heading goes through the Heading copy constructor, so headings
        ' in the new collection can be changed or disposed without touching those in model.
        MyBase.new()
        If model Is Nothing Then Throw New ArgumentNullException("model")
        Dim header As Heading
        ' Order is kept, so headings of one type are written in the same sequence as in model.
        For Each header In model
            Me.Add(New Heading(header))
        Next
    End Sub

#End Region

#Region " CLONEABLE "

    ''' <summary> Clones the header. </summary>
    ''' <returns> The copy of this object. </returns>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' Returns the deep copy made by Copy, typed as Object to satisfy ICloneable.
        Return Me.Copy()
    End Function

#End Region

#Region " COPIABLE "

    ''' <summary> Makes a deep copy of this object. </summary>
    ''' <remarks> </remarks>
    Public Function Copy() As HeadingCollection
        Return New HeadingCollection(Me)
    End Function

#End Region

#Region " LIST TYPE OPERATORS "

    ''' <summary>
    ''' Determines whether the <see cref="T:System.Collections.IList" /> contains a specific
    ''' value.
    ''' </summary>
    ''' <param name="value">The object to locate in the <see cref="T:System.Collections.IList" />.</param>
    ''' <returns>
    ''' true if the <see cref="T:System.Object" /> is found in the <see cref="T:System.Collections.IList" />; otherwise, false.
    ''' </returns>
    Public Function Contains(ByVal value As Heading) As Boolean
        ' Heading does not override Equals, so only the same instance matches, never a copy with
        ' equal values; IndexOf behaves the same way.
        Return List.Contains(value)
    End Function

    ''' <summary>
    ''' Copies the elements of the <see cref="T:System.Collections.ICollection" /> to an
    ''' <see cref="T:System.Array" />, starting at a particular
    ''' <see cref="T:System.Array" /> index.
    ''' </summary>
    ''' <param name="array">
    ''' The one-dimensional <see cref="T:System.Array" /> that is the
    ''' destination of the elements copied from <see cref="T:System.Collections.ICollection" />.
    ''' The <see cref="T:System.Array" /> must have zero-based indexing.
    ''' </param>
    ''' <param name="index">The zero-based index in array at which copying begins.</param>
    Public Overloads Sub CopyTo(ByVal array() As Heading, ByVal index As Integer)
        ' array must be one-dimensional with room for every heading from index on; the non-generic
        ' ICollection.CopyTo checks the bounds and throws when the array is too small.
        CType(List, ICollection).CopyTo(array, index)
    End Sub

    ''' <summary>
    ''' Determines the index of a specific item in the <see cref="T:System.Collections.IList" />.
    ''' </summary>
    ''' <param name="value">The object to locate in the <see cref="T:System.Collections.IList" />.</param>
    ''' <returns>The index of value if found in the list; otherwise, -1.</returns>
    Public Function IndexOf(ByVal value As Heading) As Integer
        Return List.IndexOf(value)
    End Function

    ''' <summary>
    ''' Inserts an item to the <see cref="T:System.Collections.IList" /> at the specified
    ''' index.
    ''' </summary>
    ''' <param name="index">The zero-based index at which value should be inserted.</param>
    ''' <param name="value">The object to insert into the <see cref="T:System.Collections.IList" />.</param>
    Public Sub Insert(ByVal index As Integer, ByVal value As Heading)
        List.Insert(index, value)
    End Sub

    ''' <summary> Retrieves or sets the specified header. </summary>
    ''' <value> The heading at the specified index. </value>
    Default Public Property Item(ByVal index As Integer) As Heading
        Get
            ' An index outside 0 to Count - 1 throws ArgumentOutOfRangeException from the base
            ' list.
            Return CType(List(index), Heading)
        End Get
        Set(ByVal value As Heading)
            List(index) = value
        End Set
    End Property

    ''' <summary> Adds a header to the end of the collection. </summary>
    Public Sub Add(ByVal item As Heading)
        List.Add(item)
    End Sub

    ''' <summary>
    ''' Removes the based <see cref="T:System.Collections.IList" /> item at the specified
    ''' index.
    ''' </summary>
    ''' <param name="index">The zero-based index of the item to remove.</param>
    Public Sub Remove(ByVal index As Integer)
        ' Removes by position, unlike ReportColumnCollection.Remove, which removes by reference;
        ' later headings move down by one.
        List.RemoveAt(index)
    End Sub

#End Region

#Region " METHODS "

    ''' <summary>
    ''' Formats and draws the headers with the specified heading type in the graphics device.
    ''' </summary>
    ''' <param name="e">Report page event arguments that include the PageNumber and the PageCount; that is,
    ''' the total number of pages being printed.  The coordinates provided by the
    ''' <see cref="P:ReportPageEventArgs.Location">location</see> are reset to skip each
    ''' printed line.</param>
    ''' <returns>Returns the total height of the header.</returns>
    Public Function Write(ByVal e As ReportPageEventArgs, ByVal headingType As HeadingType) As Integer

        If e Is Nothing Then Throw New ArgumentNullException("e")

        ' Starts at 0, which is also the result when the collection is empty or no visible heading
        ' has the requested type.
        Dim writeResult As Integer = 0
        For Each header As Heading In Me
            ' Visibility is checked here rather than in Heading.Write, so a hidden heading draws
            ' nothing and adds nothing to the result.
            If header.Visible AndAlso header.HeadingType = headingType Then
                ' Every matching heading receives the same e, so where each one lands depends on
                ' its own appearance and on whatever TextAppearance.Write does with e.
                Dim rc As Integer = header.Write(e)
                ' Keeps the largest value rather than the sum: headings returning 20 and 14 give
                ' 20, not 34.
                If rc > writeResult Then writeResult = rc
            End If
        Next
        Return writeResult

    End Function

#End Region

End Class

End Namespace

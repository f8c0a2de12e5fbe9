Namespace Reporting

''' <summary>
''' Defines a strongly typed collection of report columns.
''' </summary>
''' <remarks></remarks>
Public Class ReportColumnCollection
    Inherits CollectionBase

#Region " CONSTRUCTION and CLEANUP "

    ''' <summary>
    ''' Initializes a new instance of the <see cref="ReportColumnCollection"/> class.
    ''' </summary>
    Public Sub New()
        MyBase.new()
    End Sub

#End Region

#Region " METHODS "

    ''' <summary>
    ''' Gets the report column at the specified index in the collection.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Default Public ReadOnly Property Item(ByVal index As Integer) As ReportColumn
        Get
            ' Read-only: columns can be added, inserted and removed, but not replaced by index.
            Return CType(List(index), ReportColumn)
        End Get
    End Property

    ''' <summary>
    ''' Adds a column to the collection.
    ''' </summary>
    ''' <param name="column">The column to add.</param>
    ''' <remarks></remarks>
    Public Overloads Sub Add(ByVal column As ReportColumn)
        ' Every Add overload ends here, so the typed members never put Nothing into the list.
        If column Is Nothing Then Throw New ArgumentNullException("column")
        List.Add(column)
    End Sub

    ''' <summary>
    ''' Convenience overload for adding a column with a specified field name.
    ''' </summary>
    ''' <param name="field">The underlying data field name.</param>
    ''' <remarks></remarks>
    Public Overloads Sub Add(ByVal field As String)
        If field Is Nothing Then Throw New ArgumentNullException("field")
        ' Name and Field both take the field text; Left and Width stay 0 until they are set or
        ' SetEvenSpacing runs.
        Dim column As ReportColumn = New ReportColumn
        column.Name = field
        column.Field = field
        Me.Add(column)
    End Sub

    ''' <summary>
    ''' Convenience overload for adding a column with a specified field name and left position.
    ''' </summary>
    ''' <param name="field">The underlying data field name.</param>
    ''' <param name="left">The left position.</param>
    ''' <remarks></remarks>
    Public Overloads Sub Add(ByVal field As String, ByVal left As Integer)
        If field Is Nothing Then Throw New ArgumentNullException("field")
        Dim column As ReportColumn = New ReportColumn
        column.Name = field
        column.Field = field
        ' Width stays 0; SetEvenSpacing later overwrites both Left and Width.
        column.Left = left
        Me.Add(column)
    End Sub


    ''' <summary>
    ''' Convenience overload for adding a column with a specified name and field and left position.
    ''' </summary>
    ''' <param name="name">The underlying data column name.</param>
    ''' <param name="field">The underlying data field name.</param>
    ''' <param name="left">The left position.</param>
    ''' <remarks></remarks>
    Public Overloads Sub Add(ByVal name As String, ByVal field As String, ByVal left As Integer)
        ' Both strings are checked for Nothing, but an empty string is accepted.
        If name Is Nothing Then Throw New ArgumentNullException("name")
        If field Is Nothing Then Throw New ArgumentNullException("field")
        Dim column As ReportColumn = New ReportColumn
        column.Name = name
        column.Field = field
        column.Left = left
        Me.Add(column)
    End Sub

    ''' <summary>
    ''' Returns true if the specified value if contained in the collection.
    ''' </summary>
    ''' <param name="value">The value to look for.</param>
    ''' <returns>True if the value is found.</returns>
    ''' <remarks></remarks>
    Public Function Contains(ByVal value As ReportColumn) As Boolean
        ' ReportColumn does not override Equals, so only the same instance matches, as in IndexOf
        ' and Remove.
        Return List.Contains(value)
    End Function

    ''' <summary>
    ''' Copies the collection to the specified array starting from the requested index.
    ''' </summary>
    ''' <param name="columns">The array to copies to.</param>
    ''' <param name="index">The index at which to start copy.</param>
    ''' <remarks></remarks>
    Public Sub CopyTo(ByVal columns() As ReportColumn, ByVal index As Integer)
        If columns Is Nothing Then Throw New ArgumentNullException("columns")
        ' columns must be one-dimensional with room from index on; ICollection.CopyTo throws when
        ' the array is too small.
        CType(List, ICollection).CopyTo(columns, index)
    End Sub

    ''' <summary>
    ''' Returns the index of an item in the collection.
    ''' </summary>
    ''' <returns>The index.</returns>
    ''' <remarks></remarks>
    Public Function IndexOf(ByVal value As ReportColumn) As Integer
        Return List.IndexOf(value)
    End Function

    ''' <summary>
    ''' Inserts a column at the specified index.
    ''' </summary>
    ''' <param name="index">The index at which to add the column.</param>
    ''' <param name="column">The column to add.</param>
    ''' <remarks></remarks>
    Public Sub Insert(ByVal index As Integer, ByVal column As ReportColumn)
        If column Is Nothing Then Throw New ArgumentNullException("column")
        ' index may equal Count, which appends; beyond that the base list throws
        ' ArgumentOutOfRangeException.
        List.Insert(index, column)
    End Sub

    ''' <summary>
    ''' Removes the specified item from the collection.
    ''' </summary>
    ''' <param name="column">The column to remove.</param>
    ''' <remarks></remarks>
    Public Sub Remove(ByVal column As ReportColumn)
        If column Is Nothing Then Throw New ArgumentNullException("column")
        ' Removes by reference, not by name or field.
        List.Remove(column)
    End Sub

    ''' <summary>
    ''' Sets the columns to even spacing given a total width to span.
    ''' </summary>
    ''' <param name="width">The width to spacing evenly.</param>
    ''' <remarks></remarks>
    Friend Sub SetEvenSpacing(ByVal width As Integer)

        ' determine the column width.
        Dim ColumnWidth As Integer = Convert.ToInt32(width / List.Count)

        ' assign the width and left location for each column.
        For i As Integer = 0 To List.Count - 1
            ' The width divided by the count is a Double, and Convert.ToInt32 rounds it to nearest
            ' with ties to even: 1000 over 3 gives 333, so the lefts are 0, 333 and 666 and the
            ' last column ends at 999; 10 over 4 gives 2.5, rounded to 2. With no columns the
            ' division gives Infinity or NaN and Convert.ToInt32 throws OverflowException.
            With CType(List(i), ReportColumn)
                ' Columns are laid end to end from 0 in list order, so any Left set earlier, for
                ' example through Add, is overwritten.
                .Left = ColumnWidth * i
                .Width = ColumnWidth
            End With
        Next

    End Sub

#End Region

End Class

End Namespace

''' <summary>
''' A typed list of Curve objects tied to one Pane. Its operations fan out to every curve: drawing,
''' time-series scaling, axis-area adjustment and a combined range per axis.
''' </summary>
Public Class CurveCollection
    Inherits System.Collections.CollectionBase
    Implements ICloneable


#Region " DEFAULT CONSTRUCTOR: CREATES THIS LIST "

    Public Sub New(ByVal drawingPane As Pane)
        MyBase.new()
        ' The pane is kept for the whole collection and is carried over to copies.
        Me._pane = drawingPane
    End Sub

    ''' <summary>
    ''' Clones this class to create a new instance of this
    ''' <see cref="CurveCollection">collection</see>
    ''' </summary>
    ''' <remarks>
    ''' use this method to clone an existing instance of this class
    ''' </remarks>
    Public Sub New(ByVal model As CurveCollection)

        MyBase.new()

        If model Is Nothing Then
            Throw New ArgumentNullException("model")
        End If

        ' Each model curve is copied through Curve's copy constructor and appended with Add. The
        ' copies therefore get serial numbers 1 to n in the model's order, whatever serials the
        ' originals carried.
        Dim curve As Curve
        For Each curve In model
            Me.Add(New Curve(curve))
        Next

        ' The copy is attached to the model's pane.
        Me._pane = model._pane

    End Sub

#End Region

#Region " PUBLIC PROPERTIES AND MEMBERS "

    ''' <summary>
    ''' The pane the curves belong to; it is set only by the constructors.
    ''' </summary>
    Private _pane As Pane

  ''' <summary>
  '''  Adds an <see cref="Curve">Curve</see> instance to the collection.
  ''' </summary>
  ''' <param name="curve">
  '''  The <see cref="Curve">curve</see> to add to the collection.
  ''' </param>
    Public Sub Add(ByVal curve As Curve)
        If curve Is Nothing Then
            Throw New ArgumentNullException("curve")
        End If
        MyBase.list.Add(curve)
        ' SerialNumber is the 1-based position at the time of adding: the first curve gets 1 and
        ' the third gets 3. Only Add assigns it, so Insert, the Item setter and Remove leave
        ' existing serials as they are, and the serials may end up out of order.
        curve.SerialNumber = MyBase.list.Count
    End Sub

  ''' <summary>
  '''  Returns a copy of this <see cref="CurveCollection"/> list.
  ''' </summary>
  ''' <remarks>
  '''  Calls <see cref="Copy()">copy</see>
  ''' </remarks>
    Public Function Clone() As Object Implements ICloneable.Clone
        ' Returns Object to satisfy ICloneable; Copy gives the typed copy.
        Return Me.Copy()
    End Function

  ''' <summary>
  '''  Creates a copy of this <see cref="CurveCollection"/> list
  ''' </summary>
  ''' <returns>
  '''  A <see cref="CurveCollection"/> containing copies of all
  '''  the <see cref="Curve"/> instances in the list.
  ''' </returns>
  ''' <remarks>
  '''  The expanded Overloads ensures that you have a fully functional
  '''  copy of each <see cref="Curve">curve</see> (not just the reference).
  ''' </remarks>
    Public Function Copy() As CurveCollection
        ' Copies each curve, not just its reference, through the copy constructor.
        Return New CurveCollection(Me)
    End Function

  ''' <summary>
  '''  Determines if this <see cref="CurveCollection"/> list contains a
  '''  specific <see cref="Curve"/> instance.
  ''' </summary>
  ''' <param name="value">
  '''  The <see cref="Curve"/> instance for which to search.
  ''' </param>
  ''' <returns>
  '''  <c>true</c> if the <see cref="CurveCollection"/> instance contains
  '''  the specified <see cref="Curve"/>, or <c>false</c> if not found.
  ''' </returns>
  ''' <seealso cref="IndexOf">CurveCollection.IndexOf</seealso>
    Public Function Contains(ByVal value As Curve) As Boolean
        ' Nothing is refused with ArgumentNullException instead of being searched for.
        If value Is Nothing Then
            Throw New ArgumentNullException("value")
        End If
        Contains = MyBase.list.Contains(value)
    End Function

  ''' <summary>
  '''  Copies the contents of this <see cref="CurveCollection"/> list to the specified <see cref="Curve"/>
  '''  array, starting at the specified Array index.
  ''' </summary>
  ''' <param name="array">
  '''  The one-dimensional <see cref="Array"/> that is the destination of the
  '''  elements copied from <see cref="CurveCollection"/>.  Array must have
  '''  zero-based indexing.
  ''' </param>
  ''' <param name="index">
  '''  The zero-based index in <see cref="Array"/> at which copying begins.
  ''' </param>
    Public Sub CopyTo(ByVal array As Curve(), ByVal index As Integer)
        If array Is Nothing Then
            Throw New ArgumentNullException("array")
        End If
        ' The underlying list throws if the array lacks room for Count items starting at index.
        MyBase.list.CopyTo(array, index)
    End Sub

  ''' <summary>
  '''  Determines the index of a specific <see cref="Curve"/> instance
  '''  in this <see cref="CurveCollection"/> list
  ''' </summary>
  ''' <param name="value">
  '''  The <see cref="Curve"/> instance for which to search.
  ''' </param>
  ''' <returns>
  '''  The zero-based index of the specified <see cref="Curve"/>
  '''  instance, or -1 if not found.
  ''' </returns>
  ''' <seealso cref="Contains">CurveCollection.Contains</seealso>
    Public Function IndexOf(ByVal value As Curve) As Integer
        If value Is Nothing Then
            Throw New ArgumentNullException("value")
        End If
        ' The position is zero-based, so it is one less than the SerialNumber that Add gave, as
        ' long as nothing was inserted or removed since.
        IndexOf = MyBase.list.IndexOf(value)
    End Function

  ''' <summary>
  '''  Inserts the specified <see cref="Curve"/> instance into
  '''  this <see cref="CurveCollection"/> list at the specified index.
  ''' </summary>
  ''' <param name="index">
  '''  The zero-based index of the insertion position.
  ''' </param>
  ''' <param name="value">
  '''  The <see cref="Curve"/> instance to add to the list.
  ''' </param>
    Public Sub Insert(ByVal index As Integer, ByVal value As Curve)
        If value Is Nothing Then
            Throw New ArgumentNullException("value")
        End If
        ' Items at and after index shift up by one, and the new curve keeps whatever SerialNumber
        ' it already had.
        MyBase.list.Insert(index, value)
    End Sub

  ''' <summary>
  '''  Gets or sets the <see cref="Curve"/> instance at the specified index.
  ''' </summary>
  ''' <value>
  '''  The <see cref="Curve"/> instance to access.
  ''' </value>
  ''' <param name="index">The zero-based index of the point to access.</param>
  ''' <exception cref="ArgumentOutOfRangeException">
  '''  Thrown if zero-based index of the point to access is out of range.
  ''' </exception>
    Default Public Property Item(ByVal index As Integer) As Curve
        Get
            ' An index outside 0 to Count-1 throws ArgumentOutOfRangeException from the underlying
            ' list.
            Return CType(MyBase.list(index), Curve)
        End Get
        Set(ByVal Value As Curve)
            ' Replaces the reference without the null check or the serial numbering that Add
            ' performs.
            MyBase.list(index) = Value
        End Set
    End Property

  ''' <summary>
  '''  Removes the specified item from this <see cref="CurveCollection"/> list
  ''' </summary>
  ''' <param name="index">
  '''  Item to remove
  ''' </param>
  ''' <seealso cref="CollectionBase.RemoveAt">CollectionBase.Clear</seealso>
  ''' <seealso>Remove</seealso>
    Public Sub Remove(ByVal index As Integer)
        ' Later items shift down one place and their serial numbers are not renumbered. For
        ' example, after removing index 0 from three added curves, the remaining ones still carry
        ' serials 2 and 3.
        MyBase.list.RemoveAt(index)
    End Sub

#End Region

#Region " PUBLIC METHODS "

  ''' <summary>
  ''' Draws all the <see cref="Curve">curves</see> in this
  ''' <see cref="CurveCollection">collection</see>.
  ''' </summary>
  ''' <param name="graphicsDevice">The <see cref="Graphics">device canvas</see>
  ''' for plotting the labels of this <see cref="Legend">box</see>
  ''' </param>
    Public Sub Draw(ByVal graphicsDevice As System.Drawing.Graphics)

        If graphicsDevice Is Nothing Then
            Throw New ArgumentNullException("graphicsDevice")
        End If

        ' Curves are drawn in list order, so later curves paint over earlier ones where they
        ' overlap.
        For Each curve As Curve In Me
            curve.Draw(graphicsDevice)
        Next

    End Sub

  ''' <summary>
  ''' Notifies all the <see cref="Curve">curves</see> that the axes scale must
  ''' be adjusted
  ''' </summary>
  ''' <remarks>
  ''' Called for adjustment of the time-series scale to the higher tick, which
  ''' must be at least 14 hours.
  ''' </remarks>
    Public Sub ScaleTimeSeriesAxis()
        ' Each curve adjusts its own time-series axis; this method only forwards the call in list
        ' order.
        For Each curve As Curve In Me
            curve.ScaleTimeSeriesAxis()
        Next
    End Sub

  ''' <summary>
  ''' Returns the axis area list of all <see cref="Curve">curves</see>
  ''' in this <see cref="CurveCollection">collection</see>.
  ''' </summary>
  ''' <remarks>
  ''' The axis may scale up or down with zooming. The relative scaling allows
  ''' keeping track of this zooming In And out. Each time the user zooms, this
  ''' method is called and the current relative scale compared to the 
  ''' reference scale factor.  
  ''' </remarks>
    Public Function GetAxisArea(ByVal scaleFactor As Double, _
                              ByVal axisArea As RectangleF) As RectangleF
        For Each curve As Curve In Me
            ' The area is threaded through the curves, each one receiving the previous curve's
            ' result. With two curves the result is curve2.getAxisArea(f, curve1.getAxisArea(f,
            ' area)), and an empty collection returns the input unchanged.
            axisArea = curve.getAxisArea(scaleFactor, axisArea)
        Next
        Return axisArea
    End Function

  ''' <summary>
  ''' Returns the range of all <see cref="Curve">curves</see>
  ''' in this <see cref="CurveCollection">collection</see>.
  ''' </summary>
    Public Function GetRange(ByVal ignoreInitial As Boolean, _
                             ByVal isY2Axis As Boolean) As PlanarRangeR

        ' Starts from the empty range and widens it by the range of each matching curve.
        GetRange = PlanarRangeR.Empty

        Dim curve As Curve
        For Each curve In Me

            ' Selects the curves whose IsY2Axis matches the requested axis, so primary-axis and
            ' Y2-axis curves are ranged separately. For example, with isY2Axis False, only curves
            ' whose IsY2Axis is False contribute.
            If (isY2Axis AndAlso curve.IsY2Axis) OrElse _
              (Not isY2Axis AndAlso Not curve.IsY2Axis) Then

                GetRange.ExtendRange(curve.getRange(ignoreInitial))

            End If

        Next

        ' When nothing widened the range, as with an empty collection or no curves on the
        ' requested axis, the unit range is returned, so callers never receive the empty range.
        If GetRange.Equals(PlanarRangeR.Empty) Then
            Return PlanarRangeR.Unity
        End If

    End Function

  ''' <summary>
  ''' Returns <c>True</c> if any one of the <see cref="Curve">curves</see>
  ''' in this <see cref="CurveCollection">collection</see> holds data.
  ''' </summary>
    Public Function HasData() As Boolean
        ' Stops at the first curve with points. An empty collection, or one whose curves all have
        ' no points, ends with the function's default of False.
        For Each curve As Curve In Me
            If curve.PointCount > 0 Then
                Return True
            End If
        Next
    End Function

#End Region

End Class

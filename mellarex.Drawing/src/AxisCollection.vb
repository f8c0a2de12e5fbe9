Imports System.Drawing

''' <summary> A collection of <see cref="Axis">objects</see>. </summary>
Public Class AxisCollection
  Inherits System.Collections.CollectionBase
  Implements ICloneable

#Region " CONSTRUCTION and DESTRUCTION "

  ''' <summary>  Internal variable to store the ZedGraphControl's <see cref="Pane"/>
  '''         </summary>
  Private _pane As Pane

  ''' <overloads>  Initializes a new instance of the <see cref="AxisCollection" />
  '''         class. </overloads>
  ''' <summary>  Initializes a new instance of the <see cref="AxisCollection" />
  '''         class. </summary>
  ''' <param name="drawingPane">    Is the <see cref="Pane">ZedGraph drawing pane</see>
  '''         </param>
  Public Sub New(ByVal drawingPane As Pane)
    ' Every collection keeps a pane because Draw clips to that pane's PaneArea; refusing Nothing
    ' here means Draw can rely on the pane being set.
    If drawingPane Is Nothing Then
      Throw New ArgumentNullException("drawingPane")
    End If
    _pane = drawingPane
  End Sub

  ''' <summary>  Initializes a new instance of the <see cref="AxisCollection" />
  '''         class from an existing object of this class. </summary>
  ''' <param name="model">A model <see cref="AxisCollection">axis collection</see> from which
  '''         to derive this instance.</param>
  Public Sub New(ByVal model As AxisCollection)
    If model Is Nothing Then
      Throw New ArgumentNullException("model")
    End If
    ' The copy is shallow: the same Axis objects are added to the new list, so changing an axis
    ' through one collection changes it in the other, while adding or removing axes affects only
    ' one.
    For Each axis As Axis In model
      Me.Add(axis)
    Next axis
    ' The pane reference is shared as well, so both collections clip to the same pane area.
    _pane = model._pane
  End Sub

#End Region

#Region " METHODS AND PROPERTIES "

  ''' <summary>  Add a <see cref="Axis" /> to this collection. </summary>
  ''' <param name="value">Is a reference to a <see cref="Axis" />
  '''         to be added to this collection.</param>
  Public Sub Add(ByVal value As Axis)
    ' Add and Insert refuse Nothing, so elements put in through them can be used directly by the
    ' loops in Draw, GetAxisArea, Rescale and SetScreenRange.
    If value Is Nothing Then
      Throw New ArgumentNullException("value")
    End If
    Me.List.Add(value)
  End Sub

  ''' <summary>  Creates a shallow copy of this collection. </summary>
  Public Function Clone() As Object Implements ICloneable.Clone
    ' Returns the result of Copy typed as Object for ICloneable, so callers cast it back to
    ' AxisCollection.
    Return Me.Copy()
  End Function

  ''' <summary>  Determine if this collection contains a specific
  '''         <see cref="Axis" /> reference. </summary>
  ''' <param name="value">Is the <see cref="Axis" /> object of interest.
  '''         </param>
  ''' <returns>True if the collection contains the <see cref="Axis" />
  '''         , false if not.</returns>
  Public Function Contains(ByVal value As Axis) As Boolean
    If value Is Nothing Then
      Throw New ArgumentNullException("value")
    End If
    Return Me.List.Contains(value)
  End Function

  ''' <summary>  Creates a shallow copy of this collection. </summary>
  Public Function Copy() As AxisCollection
    Return New AxisCollection(Me)
  End Function

  ''' <summary>  Copy all of the <see cref="Axis" /> references from this
  '''         collection into a receiving array. </summary>
  ''' <param name="array">
  '''         Is a reference to the receiving <see cref="Axis" /> array.
  '''         </param>
  ''' <param name="index">
  '''         Is an integer index into the receiving array at which point
  '''         the first collection element will be copied.</param>
  Public Sub CopyTo(ByVal array() As Axis, ByVal index As Integer)
    If array Is Nothing Then
      Throw New ArgumentNullException("array")
    End If
    ' The receiving array must have room from index onward for every axis; the underlying list
    ' throws if it does not.
    Me.List.CopyTo(array, index)
  End Sub

  ''' <summary>  Determine the index into this collection of a <see cref="Axis" />
  '''         . </summary>
  ''' <param name="value">Is a reference to the <see cref="Axis" />
  '''         object of interest.</param>
  ''' <returns>The integer index of the <see cref="Axis" />
  '''         object of interest.</returns>
  Public Function IndexOf(ByVal value As Axis) As Integer
    If value Is Nothing Then
      Throw New ArgumentNullException("value")
    End If
    ' Returns -1 when the axis is not in the collection, as IList.IndexOf does.
    Return Me.List.IndexOf(value)
  End Function

  ''' <summary>  Insert a <see cref="Axis" /> object reference into this
  '''         collection. </summary>
  ''' <param name="index">Is the ordinal position at which the
  '''         <see cref="Axis" /> object will be inserted.</param>
  ''' <param name="value">Is a reference to the <see cref="Axis" />
  '''         object the will be inserted.</param>
  Public Sub Insert(ByVal index As Integer, ByVal value As Axis)
    If value Is Nothing Then
      Throw New ArgumentNullException("value")
    End If
    ' index may equal Count to append at the end; values outside 0 to Count throw from the
    ' underlying list.
    Me.List.Insert(index, value)
  End Sub

  ''' <summary> Gets or sets a <see cref="Axis" />
  '''         within this collection. </summary>
  '''
  ''' <param name="index">Is the ordinal position of the <see cref="Axis" />
  '''         object of interest.</param>
  ''' <value>Is the <see cref="Axis" />
  '''         object of interest.</value>
  ''' <returns>Returns the <see cref="Axis" />
  '''         object of interest.</returns>
  Default Public Property Item(ByVal index As Integer) As Axis
    Get
      ' An index outside 0 to Count - 1 raises ArgumentOutOfRangeException from the underlying
      ' list.
      Return CType(Me.List.Item(index), Axis)
    End Get
    Set(ByVal Value As Axis)
      Me.List.Item(index) = Value
    End Set
  End Property

  ''' <summary>  Removes the <see cref="Axis" /> from this collection
  '''         at a specified index. </summary>
  ''' <param name="index">Is the specified index of the <see cref="Axis" />
  '''         object to be removed.</param>
  Public Sub Remove(ByVal index As Integer)
    ' Removes by position, not by reference; use IndexOf first to remove a known axis.
    Me.List.RemoveAt(index)
  End Sub

  ''' <summary>  Draw the axes in the collection. </summary>
  ''' <param name="graphicsDevice">The Graphics device.</param>
  Public Sub Draw(ByVal graphicsDevice As Graphics)
    If graphicsDevice Is Nothing Then
      Throw New ArgumentNullException("graphicsDevice")
    End If
    ' SetClip replaces any earlier clip rather than intersecting with it, and the clip is left in
    ' place after the loop, so later drawing on the same device stays confined to PaneArea until
    ' the caller resets it.
    graphicsDevice.SetClip(Me._pane.PaneArea)
    ' Axes are drawn in collection order, so a later axis paints over an earlier one where they
    ' overlap.
    For Each axis As Axis In Me
      axis.Draw(graphicsDevice)
    Next axis
  End Sub

  ''' <summary>  Sets the axis area. </summary>
  ''' <param name="graphicsDevice">The Graphics device.</param>
  ''' <param name="scaleFactor">The pane scale factor.</param>
  ''' <param name="axisArea">The area of each axis.</param>
  ''' <returns>The <see cref="Rectangle">rectangle</see> for the axes.
  '''         </returns>
  Public Function GetAxisArea(ByVal graphicsDevice As Graphics, _
                              ByVal scaleFactor As Double, _
                              ByVal axisArea As RectangleF) As RectangleF
    If graphicsDevice Is Nothing Then
      Throw New ArgumentNullException("graphicsDevice")
    End If

    ' Size allocated for the axes on each side
    Dim space As SizeF
    ' Calculate the sizes of all the axes
    Dim axisMargin As New MarginsF(0, 0, 0, 0)
    ' Margins start at zero and each side keeps the largest space any axis asks for rather than
    ' the sum, so several axes of the same kind share one margin and a side that no axis uses
    ' stays at zero.
    For Each currentAxis As Axis In Me
      space = currentAxis.GetSpace(graphicsDevice, scaleFactor)
      ' Worked example: an X axis asking for 20 wide by 30 high and a Y axis asking for 40 by 15
      ' give Bottom 30, Left 40, Right 20 and Top 15.
      Select Case currentAxis.Type
        Case Axis.AxisType.X
          ' An X axis reserves its width on both the left and the right, leaving room at both ends
          ' of the horizontal axis.
          axisMargin.Bottom = Math.Max(axisMargin.Bottom, space.Height)
          axisMargin.Left = Math.Max(axisMargin.Left, space.Width)
          axisMargin.Right = Math.Max(axisMargin.Right, space.Width)
        Case Axis.AxisType.Y
          ' Y and Y2 mirror each other: both reserve their height above and below, Y its width on
          ' the left and Y2 on the right; axes of any other type reserve nothing.
          axisMargin.Left = Math.Max(axisMargin.Left, space.Width)
          axisMargin.Bottom = Math.Max(axisMargin.Bottom, space.Height)
          axisMargin.Top = Math.Max(axisMargin.Top, space.Height)
        Case Axis.AxisType.Y2
          axisMargin.Right = Math.Max(axisMargin.Right, space.Width)
          axisMargin.Bottom = Math.Max(axisMargin.Bottom, space.Height)
          axisMargin.Top = Math.Max(axisMargin.Top, space.Height)
      End Select
    Next currentAxis

    ' The combined margins and axisArea go to MarginsF.GetAdjustedArea, whose result is returned.
    Return axisMargin.GetAdjustedArea(axisArea)

  End Function

  ''' <summary> Rescales or 'Auto-Scales' the X and Y Axes. </summary>
  ''' <param name="curves"></param>
  ''' <param name="ignoreInitial">True to ignore the initial size of the axis
  '''         </param>
  Public Sub Rescale(ByVal curves As CurveCollection, ByVal ignoreInitial As Boolean)
    If curves Is Nothing Then
      Throw New ArgumentNullException("curves")
    End If

    ' Two ranges are taken from the curves, differing only in the second argument; the first
    ' supplies the Y axes and the second the Y2 axes.
    Dim pr As PlanarRangeR = curves.GetRange(ignoreInitial, False)
    Dim pr2 As PlanarRangeR = curves.GetRange(ignoreInitial, True)
    ' X axes serve both groups of curves, so their range combines the X range of the first with
    ' that of the second. A group without curves adds nothing: its range is only the unit
    ' fallback, which would pull every X axis out to 0 and 1.
    Dim hasYCurves As Boolean = False, hasY2Curves As Boolean = False
    For Each curve As Curve In curves
      If curve.IsY2Axis Then hasY2Curves = True Else hasYCurves = True
    Next curve
    Dim rangeR As RangeR = pr.X.Copy
    If hasY2Curves Then rangeR = If(hasYCurves, pr.X.ExtendRange(pr2.X).Copy, pr2.X.Copy)

    ' Axes of a type other than X, Y or Y2 keep their current scale.
    For Each currentAxis As Axis In Me
      Select Case currentAxis.Type
        Case Axis.AxisType.X
          currentAxis.Rescale(rangeR.Min, rangeR.Max)
        Case Axis.AxisType.Y
          currentAxis.Rescale(pr.Y.Min, pr.Y.Max)
        Case Axis.AxisType.Y2
          currentAxis.Rescale(pr2.Y.Min, pr2.Y.Max)
      End Select
    Next currentAxis
  End Sub

  ''' <summary>  Sets the screen ranges. </summary>
  ''' <param name="axisArea">The area of each axis.</param>
  Public Sub SetScreenRange(ByVal axisArea As RectangleF)
    For Each axis As Axis In Me
      ' Every axis receives the same rectangle, whatever its type.
      axis.SetScreenRange(axisArea)
    Next axis
  End Sub

#End Region

End Class

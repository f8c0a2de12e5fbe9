Imports System.Drawing

Namespace Reporting

#Region " LAYOUT AREA "

'''<summary>
''' Defines a layout area that can be filled and outlined.
'''</summary>
'''<remarks>10/1/2005, 1.0.2129.   </remarks>
Public Class LayoutArea
    Implements System.ICloneable, IDisposable

#Region " CONSTRUCTION and CLEANUP "


    '''<summary>
    '''  Constructs a <see cref="LayoutArea">Footer or Header area</see> with the
    '''  default layout settings.
    '''</summary>
    '''<param name="area">The rectangle encompassing the layout area.</param>
    Public Sub New(ByVal area As System.Drawing.RectangleF)
        MyBase.New()
        ' The rectangle is kept in Area, but Draw paints the rectangle passed to it instead.
        Me._area = area
        ' Every style value is read from LayoutDefaults here; later changes to the defaults do not
        ' reach this area.
        Me._fillColor = LayoutDefaults.FillColor
        Me._filled = LayoutDefaults.Filled
        ' Goes through the IsOutline property rather than the field; the property only assigns the
        ' field, so the effect is the same.
        Me.IsOutline = LayoutDefaults.IsOutline
        Me._visible = LayoutDefaults.Visible
        Me._lineColor = LayoutDefaults.LineColor
        Me._lineWidth = LayoutDefaults.LineWidth
        ' Runs after all the fields are set; StatusMessage stays Nothing on success.
        Me.onInstantiate()
    End Sub

    '''<summary>
    '''  Constructs a <see cref="LayoutArea">layout area</see> as a copy of an existing
    '''  area.
    '''</summary>
    '''<param name="model">The model to copy.</param>
    Public Sub New(ByVal model As LayoutArea)
        MyBase.New()
        If model Is Nothing Then Throw New ArgumentNullException("model")
        ' RectangleF and Color are structures, so the copy holds its own values and shares no
        ' state with model; onInstantiate is not called for a copy.
        Me._statusMessage = model.StatusMessage
        Me._area = model._area
        Me._fillColor = model._fillColor
        Me._filled = model._filled
        Me.IsOutline = model._isOutline
        Me._visible = model._visible
        Me._lineColor = model._lineColor
        Me._lineWidth = model._lineWidth
    End Sub

    ''' <summary> Diposes of the internal resources. </summary>
    ''' <remarks> </remarks>
    Public Sub Dispose() Implements IDisposable.Dispose

        ' Do not change this code. Put cleanup code in Dispose(disposing As Boolean).
        Dispose(True)

    End Sub

    ''' <summary>
    ''' The class holds no disposable fields, so this only sets the disposed flag, and Draw and the
    ''' properties keep working after Dispose.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)

        If Not Me.disposed Then
            If disposing Then

                ' make sure there are no circular references.
                GC.SuppressFinalize(Me)

            End If
        End If
        ' Set even when disposing is False, so later calls do nothing.
        Me.disposed = True

    End Sub

    ''' <summary> True if disposed. </summary>
    Private disposed As Boolean

#End Region

#Region " CLONEABLE and COPYABLE "

    '''<summary>
    '''  Clones the <see cref="LayoutArea">layout area</see>.
    '''</summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' Returns the same result as Copy, typed as Object to satisfy ICloneable.
        Return Me.Copy()
    End Function

    ''' <summary>
    ''' Copies the <see cref="LayoutArea">layout area</see>.
    ''' </summary>
    ''' <returns>Deep copy.</returns>
    Public Function Copy() As LayoutArea
        ' Delegates to the copy constructor, so any new field must also be copied there.
        Return New LayoutArea(Me)
    End Function

#End Region

#Region " METHODS "

    '''<summary>
    '''  Draws the specified area.
    '''</summary>
    '''<param name="graphicsDevice"> A reference to the <see cref="Graphics">graphics device</see> associated with the
    ''' <see cref="Report">Report.</see>
    '''</param>
    Public Sub Draw(ByVal graphicsDevice As Graphics, ByVal layoutArea As RectangleF)

        ' Visibility is checked before the argument, so a hidden area returns without error even
        ' when graphicsDevice is Nothing.
        If Not Me._visible Then Exit Sub

        If graphicsDevice Is Nothing Then Throw New ArgumentNullException("graphicsDevice")

        ' Fill and outline are independent flags: with both set, as the defaults are, the fill is
        ' painted first and the outline over it; with neither set nothing is drawn.
        If Me._filled Then
            Using solidBrush As SolidBrush = New SolidBrush(Me._fillColor)
            ' Rectangle.Round rounds X, Y, Width and Height separately, so (10.4, 0, 20.6, 5) is
            ' painted as (10, 0, 21, 5).
            graphicsDevice.FillRectangle(solidBrush, Rectangle.Round(layoutArea))
            End Using
        End If

        If Me._isOutline Then
            ' Uses the current LineColor and LineWidth; with the defaults this is a black border
            ' of width 1.
            Using linePen As Pen = New Pen(Me._lineColor, Me._lineWidth)
                graphicsDevice.DrawRectangle(linePen, Rectangle.Round(layoutArea))
            End Using
        End If

    End Sub

#End Region

#Region " PROPERTIES "

    ''' <summary> Holds the boundary Area for this layout area. </summary>
    Private _area As System.Drawing.RectangleF

    ''' <summary>
    '''  Gets or sets the <see cref="RectangleF">Area</see> of the
    '''  <see cref="LayoutArea">layout Area</see>.
    ''' </summary>
    '''<value></value>
    '''<returns></returns>
    ''' <remarks></remarks>
    Public Property Area() As RectangleF
        Get
            ' Kept for callers; Draw does not read it.
            Return Me._area
        End Get
        Set(ByVal value As System.Drawing.RectangleF)
            Me._area = value
        End Set
    End Property

    ''' <summary> Holds the fill color for the area. </summary>
    Private _fillColor As System.Drawing.Color

    '''<summary>
    '''  Gets or sets the <see cref="Drawing.Color">fill color</see> of the
    '''  <see cref="LayoutArea">Layout Area</see>.
    ''' </summary>
    '''<value></value>
    '''<returns></returns>
    ''' <remarks></remarks>
    Public Property FillColor() As System.Drawing.Color
        Get
            Return Me._fillColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            Me._fillColor = value
        End Set
    End Property

    ''' <summary> Holds true if the layout area is filled. </summary>
    Private _filled As Boolean

    '''<summary>
    '''  Gets or sets a value indicating whether the 
    '''  <see cref="LayoutArea">Layout Area</see> is filled with
    '''  the <see cref="FillColor">fill color</see>.
    '''</summary>
    '''<value></value>
    '''<returns></returns>
    Public Property Filled() As Boolean
        Get
            Return Me._filled
        End Get
        Set(ByVal value As Boolean)
            ' Setting Filled does not change IsOutline, and the reverse also holds.
            Me._filled = value
        End Set
    End Property

    ''' <summary> Holds true if only an outline is displayed. </summary>
    Private _isOutline As Boolean

    '''<summary>
    '''  Gets or sets a value indicating whether the 
    '''  <see cref="LayoutArea">Layout Area</see> is displayed
    '''  by its outlines rather than filled area.
    '''</summary>
    '''<value></value>
    '''<returns></returns>
    Public Property IsOutline() As Boolean
        Get
            Return Me._isOutline
        End Get
        Set(ByVal value As Boolean)
            Me._isOutline = value
        End Set
    End Property

    ''' <summary> true if visible. </summary>
    Private _visible As Boolean

    '''<summary>
    '''  Gets or sets a value indicating whether the 
    '''  <see cref="LayoutArea">Layout Area</see> is visible.
    '''</summary>
    '''<value></value>
    '''<returns></returns>
    Public Property Visible() As Boolean
        Get
            Return Me._visible
        End Get
        Set(ByVal value As Boolean)
            Me._visible = value
        End Set
    End Property

    ''' <summary> Width of the line. </summary>
    Private _lineWidth As Single

    '''<summary>
    '''  Gets or sets the line width of the outline
    '''  of the <see cref="LayoutArea">Layout Area</see>.
    '''</summary>
    '''<value></value>
    '''<returns></returns>
    Public Property LineWidth() As Single
        Get
            Return _lineWidth
        End Get
        Set(ByVal value As Single)
            ' No range check; the value goes straight to the Pen created in Draw.
            _lineWidth = value
        End Set
    End Property

    ''' <summary> Color of the line. </summary>
    Private _lineColor As System.Drawing.Color

    '''<summary>
    '''  Gets or sets the line Color of the outline
    '''  of the <see cref="LayoutArea">Layout Area</see>.
    '''</summary>
    '''<value></value>
    '''<returns></returns>
    Public Property LineColor() As System.Drawing.Color
        Get
            Return Me._lineColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            Me._lineColor = value
        End Set
    End Property

#End Region

#Region " PRIVATE SHARED "


    ''' <summary>Holds the instantiation status information.</summary>
    Private _statusMessage As String

    '''<summary>
    '''  Gets or sets the status message.
    '''</summary>
    '''<value>
    ''' Activity message which could
    ''' include the exception message if an error occurred.
    ''' </value>
    Public Property StatusMessage() As String
        Get
            ' Nothing after the area constructor, since it is set only when instantiation fails;
            ' the copy constructor carries over the model's value.
            Return Me._statusMessage
        End Get
        Set(ByVal Value As String)
            Me._statusMessage = Value
        End Set
    End Property

    '''<summary>
    ''' Instantiates the class.
    '''</summary>
    Private Sub onInstantiate()
        Dim activity As String = String.Empty
        Try
            ' Only the activity is recorded here; nothing else runs inside the Try.
            activity = "instantiating"
        Catch ex As BaseException
            ' Wraps a BaseException with a message naming the runtime type and the activity; any
            ' other exception passes through unchanged.
            Me._statusMessage = String.Format(Globalization.CultureInfo.CurrentCulture, "{0} failed {1}", Me.GetType(), activity)
            Throw New BaseException(Me._statusMessage, ex)
        End Try
    End Sub

#End Region

End Class

#End Region
End Namespace

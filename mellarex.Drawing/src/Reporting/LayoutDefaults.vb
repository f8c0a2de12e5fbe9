Imports System.Drawing

Namespace Reporting

#Region " LAYOUT DEFAULTS "

'''<summary>
''' Defines the defaults for the reporting area.
'''</summary>
'''<remarks>10/11/2005.  1.0.2143</remarks>
Public NotInheritable Class LayoutDefaults

    ''' <summary>
    ''' The private constructor prevents instances; the class only holds shared settings.
    ''' </summary>
    Private Sub New()

    End Sub

    ''' <summary>
    ''' Color is a structure, so each LayoutArea copies the value at construction and a change here
    ''' reaches only areas created afterwards.
    ''' </summary>
    Private Shared _fillColor As Color = Color.White
    ''' <summary>
    ''' Gets or sets the default fill color for the Layout.
    ''' </summary>
    ''' <value>The default fill color for the Layout.</value>
    ''' <remarks></remarks>
    Public Shared Property FillColor() As System.Drawing.Color
        Get
            Return LayoutDefaults._fillColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            LayoutDefaults._fillColor = value
        End Set
    End Property

    ''' <summary>
    ''' Read by the LayoutArea constructor; Draw returns at once for an area whose Visible is False.
    ''' </summary>
    Private Shared _visible As Boolean = True
    ''' <summary>
    ''' Gets or sets the default visibility for the Layout.
    ''' </summary>
    ''' <value>The default value for the Layout visibility.</value>
    ''' <remarks></remarks>
    Public Shared Property Visible() As Boolean
        Get
            Return LayoutDefaults._visible
        End Get
        Set(ByVal value As Boolean)
            LayoutDefaults._visible = value
        End Set
    End Property

    ''' <summary>
    ''' Passed on to the Pen in LayoutArea.Draw; there is no range check here.
    ''' </summary>
    Private Shared _lineWidth As Single = 1
    ''' <summary>
    ''' Gets or sets the line width of the outline of the Layout.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Property LineWidth() As Single
        Get
            Return LayoutDefaults._lineWidth
        End Get
        Set(ByVal value As Single)
            LayoutDefaults._lineWidth = value
        End Set
    End Property

    ''' <summary>
    ''' True together with Filled, so an area built from the defaults is drawn filled and then
    ''' outlined over the fill.
    ''' </summary>
    Private Shared _isOutline As Boolean = True
    ''' <summary>
    ''' Gets or sets a value indicating whether the Layout is displayed 
    ''' by its outlines rather than filled area.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Property IsOutline() As Boolean
        Get
            Return LayoutDefaults._isOutline
        End Get
        Set(ByVal value As Boolean)
            LayoutDefaults._isOutline = value
        End Set
    End Property

    Private Shared _filled As Boolean = True
    ''' <summary>
    ''' Gets or sets a value indicating whether the Layout is filled with the fill color.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Property Filled() As Boolean
        Get
            Return LayoutDefaults._filled
        End Get
        Set(ByVal value As Boolean)
            LayoutDefaults._filled = value
        End Set
    End Property

    ''' <summary>
    ''' Used for the outline only; the fill uses FillColor, white by default.
    ''' </summary>
    Private Shared _lineColor As Color = Color.Black
    ''' <summary>
    ''' Gets or sets the default line Color of the outline of the Layout area.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Property LineColor() As System.Drawing.Color
        Get
            Return LayoutDefaults._lineColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            LayoutDefaults._lineColor = value
        End Set
    End Property
End Class

#End Region
End Namespace

Imports System.Drawing

Namespace Reporting

#Region " FOOTER DEFAULTS "

'''<summary>
''' Defines the defaults for the reporting footers.
'''</summary>
'''<remarks>10/11/2005.  1.0.2143</remarks>
Public NotInheritable Class FooterDefaults

    ''' <summary>
    ''' The private constructor prevents instances; the class only holds shared settings.
    ''' </summary>
    Private Sub New()

    End Sub

    ''' <summary>
    ''' The stock DarkGray brush, the same as the header default. Heading clones it at construction,
    ''' so a new brush reaches only footers created afterwards.
    ''' </summary>
    Private Shared _brush As System.Drawing.Brush = System.Drawing.Brushes.DarkGray
    ''' <summary>
    ''' Gets or sets the default brush for the footer.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Property Brush() As System.Drawing.Brush
        Get
            Return FooterDefaults._brush
        End Get
        Set(ByVal value As System.Drawing.Brush)
            FooterDefaults._brush = value
        End Set
    End Property

    ''' <summary>
    ''' Read once when a Footer, SubFooter or SupFooter heading is constructed.
    ''' </summary>
    Private Shared _visible As Boolean = True
    ''' <summary>
    ''' Gets or sets the default visibility for the footer.
    ''' </summary>
    ''' <value>The default value for the footer visibility.</value>
    ''' <remarks></remarks>
    Public Shared Property Visible() As Boolean
        Get
            Return FooterDefaults._visible
        End Get
        Set(ByVal value As Boolean)
            FooterDefaults._visible = value
        End Set
    End Property

    ''' <summary>
    ''' Created once for the type and cloned into each new footer. Setting Nothing makes the next
    ''' footer construction throw when it clones the font.
    ''' </summary>
    Private Shared _font As Font = New Font("Arial", 10, FontStyle.Regular)
    ''' <summary>
    ''' Gets or sets the default font.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Property Font() As System.Drawing.Font
        Get
            Return FooterDefaults._font
        End Get
        Set(ByVal value As System.Drawing.Font)
            FooterDefaults._font = value
        End Set
    End Property

    ''' <summary>
    ''' Left justification, matching the header default.
    ''' </summary>
    Private Shared _justification As LineJustification = LineJustification.Left
    ''' <summary>
    ''' Gets or sets the default footer justification.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Property Justification() As LineJustification
        Get
            Return FooterDefaults._justification
        End Get
        Set(ByVal value As LineJustification)
            FooterDefaults._justification = value
        End Set
    End Property

End Class

#End Region
End Namespace

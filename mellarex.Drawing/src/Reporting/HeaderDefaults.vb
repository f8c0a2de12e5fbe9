Imports System.Drawing

Namespace Reporting
#Region " HEADER DEFAULTS "

''' <summary>
''' Defines the defaults for the reporting headers.
''' </summary>
''' <remarks> 10/11/2005.  1.0.2143 </remarks>
Public NotInheritable Class HeaderDefaults

    ''' <summary>
    ''' The private constructor prevents instances; the class only holds shared settings.
    ''' </summary>
    Private Sub New()

    End Sub

    ''' <summary>
    ''' The stock DarkGray brush. Heading clones it when a header is constructed, so replacing it
    ''' here affects only headers created afterwards.
    ''' </summary>
    Private Shared _brush As System.Drawing.Brush = System.Drawing.Brushes.DarkGray
    ''' <summary>
    ''' Gets or sets the default brush for the header.
    ''' </summary>
    ''' <value>The default brush for the header.</value>
    ''' <remarks></remarks>
    Public Shared Property Brush() As System.Drawing.Brush
        Get
            Return HeaderDefaults._brush
        End Get
        Set(ByVal value As System.Drawing.Brush)
            HeaderDefaults._brush = value
        End Set
    End Property

    ''' <summary>
    ''' Read once when a Header, SubHeader or SupHeader heading is constructed.
    ''' </summary>
    Private Shared _visible As Boolean = True
    ''' <summary>
    ''' Gets or sets the default visibility for the header.
    ''' </summary>
    ''' <value>The default value for the header visibility.</value>
    ''' <remarks></remarks>
    Public Shared Property Visible() As Boolean
        Get
            Return HeaderDefaults._visible
        End Get
        Set(ByVal value As Boolean)
            HeaderDefaults._visible = value
        End Set
    End Property

    ''' <summary>
    ''' Created once for the type and cloned by Heading, so no header receives this object itself.
    ''' Setting Nothing makes the next header construction throw when it clones the font.
    ''' </summary>
    Private Shared _font As Font = New Font("Arial", 10, FontStyle.Regular)
    ''' <summary>
    ''' Gets or sets the default font.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Property Font() As System.Drawing.Font
        Get
            Return HeaderDefaults._font
        End Get
        Set(ByVal value As System.Drawing.Font)
            HeaderDefaults._font = value
        End Set
    End Property

    ''' <summary>
    ''' Left, the same as the footer default, while titles and subtitles default to centered.
    ''' </summary>
    Private Shared _justification As LineJustification = LineJustification.Left
    ''' <summary>
    ''' Gets or sets the default header justification.
    ''' </summary>
    ''' <value>The default justification.</value>
    ''' <remarks></remarks>
    Public Shared Property Justification() As LineJustification
        Get
            Return HeaderDefaults._justification
        End Get
        Set(ByVal value As LineJustification)
            HeaderDefaults._justification = value
        End Set
    End Property
End Class

#End Region
End Namespace

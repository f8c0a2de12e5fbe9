Imports System.Drawing

Namespace Reporting
#Region " SUBTITLE DEFAULTS "

''' <summary>
''' Defines the defaults for the reporting Subtitles.
''' </summary>
''' <remarks> 10/11/2005.  1.0.2143 </remarks>
Public NotInheritable Class SubtitleDefaults

    ''' <summary>
    ''' The private constructor prevents instances; the class only holds shared settings.
    ''' </summary>
    Private Sub New()

    End Sub

    ''' <summary>
    ''' The stock Black brush. Heading clones it, so replacing it here affects only subtitles
    ''' created afterwards.
    ''' </summary>
    Private Shared _brush As System.Drawing.Brush = System.Drawing.Brushes.Black
    ''' <summary>
    ''' Gets or sets the default brush for the Subtitle.
    ''' </summary>
    ''' <value>The default brush for the Subtitle.</value>
    ''' <remarks></remarks>
    Public Shared Property Brush() As System.Drawing.Brush
        Get
            Return SubtitleDefaults._brush
        End Get
        Set(ByVal value As System.Drawing.Brush)
            SubtitleDefaults._brush = value
        End Set
    End Property

    ''' <summary>
    ''' Read once when a Subtitle heading is constructed; later changes leave existing subtitles as
    ''' they are.
    ''' </summary>
    Private Shared _visible As Boolean = True
    ''' <summary>
    ''' Gets or sets the default visibility for the Subtitle.
    ''' </summary>
    ''' <value>The default value for the Subtitle visibility.</value>
    ''' <remarks></remarks>
    Public Shared Property Visible() As Boolean
        Get
            Return SubtitleDefaults._visible
        End Get
        Set(ByVal value As Boolean)
            SubtitleDefaults._visible = value
        End Set
    End Property

    ''' <summary>
    ''' Bold 12 point, between the 16 point title and the 10 point header and footer defaults.
    ''' Heading clones it, so the shared object is never handed to a heading itself.
    ''' </summary>
    Private Shared _font As Font = New Font("Arial", 12, FontStyle.Bold)
    ''' <summary>
    ''' Gets or sets the default font.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Property Font() As System.Drawing.Font
        Get
            Return SubtitleDefaults._font
        End Get
        Set(ByVal value As System.Drawing.Font)
            SubtitleDefaults._font = value
        End Set
    End Property

    ''' <summary>
    ''' Centered like the title, while headers and footers default to left.
    ''' </summary>
    Private Shared _justification As LineJustification = LineJustification.Centered
    ''' <summary>
    ''' Gets or sets the default Subtitle justification.
    ''' </summary>
    ''' <value>The default justification.</value>
    ''' <remarks></remarks>
    Public Shared Property Justification() As LineJustification
        Get
            Return SubtitleDefaults._justification
        End Get
        Set(ByVal value As LineJustification)
            SubtitleDefaults._justification = value
        End Set
    End Property
End Class

#End Region
End Namespace

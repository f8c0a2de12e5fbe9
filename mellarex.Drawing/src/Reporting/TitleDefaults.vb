Imports System.Drawing

Namespace Reporting
#Region " TITLE DEFAULTS "

''' <summary>
''' Defines the defaults for the reporting Titles.
''' </summary>
Public NotInheritable Class TitleDefaults

    ''' <summary>
    ''' The private constructor prevents instances; the class only holds shared settings.
    ''' </summary>
    Private Sub New()

    End Sub

    ''' <summary>
    ''' Every new heading, whatever its type, first clones this brush in onInstantiate() before its
    ''' type's own defaults replace it, so setting Nothing here makes construction of every heading
    ''' throw.
    ''' </summary>
    Private Shared _brush As System.Drawing.Brush = System.Drawing.Brushes.Black
    ''' <summary>
    ''' Gets or sets the default brush for the Title.
    ''' </summary>
    ''' <value>The default brush for the Title.</value>
    ''' <remarks></remarks>
    Public Shared Property Brush() As System.Drawing.Brush
        Get
            Return TitleDefaults._brush
        End Get
        Set(ByVal value As System.Drawing.Brush)
            TitleDefaults._brush = value
        End Set
    End Property

    ''' <summary>
    ''' Read for every heading during the first construction step and again for Title headings.
    ''' </summary>
    Private Shared _visible As Boolean = True
    ''' <summary>
    ''' Gets or sets the default visibility for the Title.
    ''' </summary>
    ''' <value>The default value for the Title visibility.</value>
    ''' <remarks></remarks>
    Public Shared Property Visible() As Boolean
        Get
            Return TitleDefaults._visible
        End Get
        Set(ByVal value As Boolean)
            TitleDefaults._visible = value
        End Set
    End Property

    ''' <summary>
    ''' Like the brush, this font is cloned for every new heading and not only for titles, so it
    ''' must stay non-Nothing.
    ''' </summary>
    Private Shared _font As Font = New Font("Arial", 16, FontStyle.Bold)
    ''' <summary>
    ''' Gets or sets the default font.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Property Font() As System.Drawing.Font
        Get
            Return TitleDefaults._font
        End Get
        Set(ByVal value As System.Drawing.Font)
            TitleDefaults._font = value
        End Set
    End Property

    ''' <summary>
    ''' Centered, matching SubtitleDefaults.
    ''' </summary>
    Private Shared _justification As LineJustification = LineJustification.Centered
    ''' <summary>
    ''' Gets or sets the default Title justification.
    ''' </summary>
    ''' <value>The default justification.</value>
    ''' <remarks></remarks>
    Public Shared Property Justification() As LineJustification
        Get
            Return TitleDefaults._justification
        End Get
        Set(ByVal value As LineJustification)
            TitleDefaults._justification = value
        End Set
    End Property
End Class

#End Region
End Namespace

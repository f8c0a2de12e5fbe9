''' <summary>
''' Provides the default values for the Title properties
''' </summary>
Public NotInheritable Class TitleDefaults

#Region " Construction "

    ''' <summary>
    ''' The private constructor keeps this class a holder of shared defaults only.
    ''' </summary>
    Private Sub New()
        'eliminate default constructor
    End Sub

#End Region

#Region " Defaults "

    ''' <summary>
    ''' Has no initializer, so Filled starts False, as Framed does; Title then hides its frame
    ''' unless one of them is set.
    ''' </summary>
    Private Shared _filled As Boolean
    Public Shared Property Filled() As Boolean
        Get
            Return _filled
        End Get
        Set(ByVal Value As Boolean)
            _filled = value
        End Set
    End Property

    ''' <summary>
    ''' A single Font is created when the type is initialized and is returned to every caller. Font
    ''' is IDisposable, so disposing the returned object breaks every later use of this default.
    ''' </summary>
    Private Shared _font As System.Drawing.Font = New Font("Arial", 16.0!, FontStyle.Bold)
    ''' <summary>
    ''' Gets or sets the default font (name, size, bold, etc.) 
    ''' for use in the drawing the <see cref="Title">title</see>.
    ''' </summary>
    Public Shared Property Font() As System.Drawing.Font
        Get
            Return _font
        End Get
        Set(ByVal Value As System.Drawing.Font)
            _font = value
        End Set
    End Property

    ''' <summary>
    ''' Color is a value type, so callers get a copy and cannot change the default through it.
    ''' </summary>
    Private Shared _fontColor As System.Drawing.Color = Color.Black
    ''' <summary>
    ''' Gets or sets the default color for drawing the 
    ''' <see cref="Title">title</see>.
    ''' </summary>
  Public Shared Property FontColor() As System.Drawing.Color
    Get
      Return _fontColor
    End Get
        Set(ByVal Value As System.Drawing.Color)
            _fontColor = value
        End Set
    End Property

    Private Shared _framed As Boolean
    Public Shared Property Framed() As Boolean
        Get
            Return _framed
        End Get
        Set(ByVal Value As Boolean)
            _framed = value
        End Set
    End Property

    ''' <summary>
    ''' Changes reach only titles constructed afterwards, because Title reads this value once, in
    ''' onInstantiate.
    ''' </summary>
    Private Shared _visible As Boolean = True
    ''' <summary>
    ''' Gets or sets the value that determines if the 
    ''' <see cref="Title">title</see> is displayed by default
    ''' </summary>
    Public Shared Property Visible() As Boolean
        Get
            Return _visible
        End Get
        Set(ByVal Value As Boolean)
            _visible = value
        End Set
    End Property

#End Region

End Class

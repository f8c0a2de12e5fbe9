Imports System.Drawing
Imports System.Globalization

Namespace Reporting
#Region " HEADING "
''' <summary> Defines a heading for a page layout. </summary>
''' <remarks> 10/1/2005, 1.0.2128. </remarks>
<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1063:ImplementIDisposableCorrectly")> _
Public Class Heading
    Implements ICloneable, IDisposable

#Region " CONSTRUCTION and CLEANUP "

    ''' <summary>
    ''' Initializes a new instance of the <see cref="Heading" /> class.
    ''' </summary>
    ''' <param name="type">The type.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal type As HeadingType)
        MyBase.New()
        ' Builds the appearance from TitleDefaults, then replaces its brush, font, justification
        ' and visibility with the defaults for type. The defaults are read only here, so later
        ' changes to the shared defaults classes do not reach a heading that already exists.
        Me.onInstantiate(type)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="Heading" /> class.
    ''' </summary>
    ''' <param name="caption">The caption.</param>
    ''' <param name="type">The type.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal caption As String, ByVal type As HeadingType)

        ' VB requires the chained constructor to run first, so the type defaults are applied and a
        ' new appearance exists before caption is checked; a Nothing caption still ends in
        ' ArgumentNullException.
        Me.New(type)
        If caption Is Nothing Then Throw New ArgumentNullException("caption")
        ' The caption is the template text. When IsDate or IsPage is set, Write passes it to
        ' String.Format as a composite format string, so braces in it take part in formatting.
        Me._appearance.Text = caption

    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="Heading" /> class.
    ''' </summary>
    ''' <param name="model">The model.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal model As Heading)
        MyBase.New()
        If model Is Nothing Then Throw New ArgumentNullException("model")

        ' Takes model's appearance through its Copy method instead of assigning the reference.
        ' model must have a non-Nothing Appearance, or this line throws NullReferenceException.
        Me._appearance = model._appearance.Copy
        ' The remaining state, including StatusMessage and the three text flags, is copied field
        ' by field, so the copy writes the same text as the model on every page.
        Me._headingType = model._headingType
        Me._visible = model._visible
        Me._statusMessage = model._statusMessage
        Me._isDate = model._isDate
        Me._isPage = model._isPage
        Me._isPageCount = model._isPageCount

    End Sub

    ''' <summary> Disposes of the internal resources. </summary>
    ''' <remarks> </remarks>
    Public Sub Dispose() Implements IDisposable.Dispose

        ' Do not change this code. Put cleanup code in Dispose(disposing As Boolean).
        Dispose(True)

    End Sub

    ''' <summary> Disposes of the internal resources. </summary>
    ''' <param name="disposing"> true to release both managed and unmanaged resources;
    ''' false to release only unmanaged resources. </param>
    ''' <remarks>When overriding in a derived class, be sure to call the overridden Dispose
    ''' method last. </remarks>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)

        ' The disposed flag stops a second call from disposing the appearance again.
        If Not (Me.disposed) Then

            ' Disposing also disposes whatever TextAppearance the Appearance property holds at
            ' that moment, including one assigned through the setter.
            If disposing Then

                ' make sure there are no circular references.
                If Me._appearance IsNot Nothing Then Me._appearance.Dispose()
                GC.SuppressFinalize(Me)

            End If

        End If
        ' Set outside the disposing branch, so a call with False also marks the object disposed
        ' and any later call does nothing.
        Me.disposed = True


    End Sub

    ''' <summary> true if disposed. </summary>
    Private disposed As Boolean

#End Region

#Region " CLONEABLE "

    ''' <summary> Clones this object as a new instance with the same values. </summary>
    ''' <returns> The clone of this object. </returns>
    ''' <remarks> </remarks>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' Returns the same result as Copy, typed as Object to satisfy ICloneable.
        Return Me.Copy()
    End Function

    ''' <summary> Makes a deep copy of this object. </summary>
    ''' <remarks> </remarks>
    Public Function Copy() As Heading
        ' Delegates to the copy constructor, so any new field must also be copied there to survive
        ' Clone and HeadingCollection.Copy.
        Return New Heading(Me)
    End Function

#End Region

#Region " METHODS "

    ''' <summary>
    ''' Calculates the size of the string based on the appearance.
    ''' </summary>
    ''' <param name="graphicsDevice">The graphics device.</param>
    ''' <returns>
    ''' System.Drawing.Size
    ''' </returns>
    ''' <remarks></remarks>
    Public Function MeasureString(ByVal graphicsDevice As Graphics) As System.Drawing.SizeF
        ' Measures the stored template text, not the text Write draws after date or page
        ' substitution, so for a template such as "Page {0}" the measured width can differ from
        ' the drawn width.
        If graphicsDevice Is Nothing Then Throw New ArgumentNullException("graphicsDevice")
        Return graphicsDevice.MeasureString(Me._appearance.Text, Me._appearance.Font)
    End Function

    ''' <summary> Returns a <see cref="System.String">String</see> that represents this object. </summary>
    ''' <returns> A <see cref="System.String">String</see> that represents this object. </returns>
    Public Shadows Function ToString() As String

        ' Declared Shadows rather than Overrides, so the caption is returned only through a
        ' Heading-typed reference; a call through an Object reference uses the base ToString.
        Return Me._appearance.Text

    End Function

    ''' <summary> Formats and draws the heading in the provided graphics device. </summary>
    ''' <param name="e"> Report page event arguments that include the PageNumber and the PageCount; that is,
    ''' the total number of pages being printed. </param>
    ''' <remarks> The heading is written in the coordinates provided by the Location. </remarks>
    Public Function Write(ByVal e As ReportPageEventArgs) As Integer

        If e Is Nothing Then Throw New ArgumentNullException("e")

        ' Works on a copy so the substituted text never replaces the stored template, and the next
        ' page starts again from the same template. The value returned by TextAppearance.Write on
        ' this copy is what Write returns, and HeadingCollection.Write keeps the largest of these
        ' values.
        Dim appearance As TextAppearance = Me._appearance.Copy
        ' IsDate takes precedence over IsPage, and IsPageCount is read only when IsPage is set and
        ' IsDate is not. With neither flag set the template text is drawn unchanged.
        If Me._isDate Then
            ' if date, update text
            If Me._appearance.Text.Length > 0 Then
                ' The template's {0} receives the current short date in the current culture; a
                ' template with no placeholder is drawn as it stands, and unmatched braces make
                ' String.Format throw FormatException.
                appearance.Text = String.Format(System.Globalization.CultureInfo.CurrentCulture, Me._appearance.Text, DateTime.Now.ToShortDateString)
            Else
                appearance.Text = DateTime.Now.ToShortDateString
            End If
        ElseIf Me._isPage Then
            ' if page number, update text
            If Me._isPageCount Then
                ' {0} receives PageNumber and {1} receives PageCount, so on page 3 of 10 the
                ' template "Page {0} of {1}" gives "Page 3 of 10".
                If Me._appearance.Text.Length > 0 Then
                    appearance.Text = String.Format(System.Globalization.CultureInfo.CurrentCulture, Me._appearance.Text, e.PageNumber, e.PageCount)
                Else
                    ' An empty template falls back to built-in wording, which gives "Page 3 of 10"
                    ' for page 3 of 10.
                    appearance.Text = String.Format(System.Globalization.CultureInfo.CurrentCulture, "Page {0} of {1}", e.PageNumber, e.PageCount)
                End If
            Else
                If Me._appearance.Text.Length > 0 Then
                    ' Only PageNumber is passed here, so a template that uses {1} throws
                    ' FormatException; the template "- {0} -" on page 3 gives "- 3 -".
                    appearance.Text = String.Format(System.Globalization.CultureInfo.CurrentCulture, Me._appearance.Text, e.PageNumber)
                Else
                    appearance.Text = String.Format(System.Globalization.CultureInfo.CurrentCulture, "Page {0}", e.PageNumber)
                End If
            End If
        End If

        ' draw the text
        Return appearance.Write(e)

    End Function

#End Region

#Region " PROPERTIES "


    ''' <summary> Defines this heading appearance. </summary>
    ''' <value> The appearance property getter. </value>
    ''' <remarks> </remarks>
    Public Property Appearance() As TextAppearance
        Get
            Return Me._appearance
        End Get
        Set(ByVal value As TextAppearance)
            ' Stores the reference as given, without copying it. Nothing is accepted here, but
            ' Write, MeasureString, LineHeight, ToString and Copy all dereference the appearance.
            Me._appearance = value
        End Set
    End Property

    ''' <summary> Holds the appearance of the heading. </summary>
    Private _appearance As TextAppearance

    ''' <summary> Returns the line height of the heading. </summary>
    ''' <param name="graphicsDevice"> The graphics device to perform the calculation on. </param>
    ''' <returns> The line height of the header. </returns>
    ''' <remarks> </remarks>
    Public Function LineHeight(ByVal graphicsDevice As Graphics) As Integer
        ' Font.GetHeight gives the font's line spacing on this device, independent of the text.
        ' Convert.ToInt32 rounds to nearest with ties to even, so 14.5 gives 14 and 15.5 gives 16.
        If graphicsDevice Is Nothing Then Throw New ArgumentNullException("graphicsDevice")
        ' use a constant font height.
        Return Convert.ToInt32(Me._appearance.Font.GetHeight(graphicsDevice))
    End Function


    ''' <summary> Gets or sets the Is Date flag. </summary>
    ''' <value> A <see cref="System.Boolean" /> property value. </value>
    ''' <remarks> </remarks>
    Public Property IsDate() As Boolean
        Get
            Return _isDate
        End Get
        Set(ByVal value As Boolean)
            _isDate = value
        End Set
    End Property

    ''' <summary> True if the header is the date. </summary>
    Private _isDate As Boolean

    ''' <summary> Gets or sets [Is Page] flag. </summary>
    ''' <value> A <see cref="System.Boolean" /> property value. </value>
    ''' <remarks> </remarks>
    Public Property IsPage() As Boolean
        Get
            Return _isPage
        End Get
        Set(ByVal value As Boolean)
            _isPage = value
        End Set
    End Property

    ''' <summary> True if the header is the page. </summary>
    Private _isPage As Boolean

    ''' <summary> True if this object is page count. </summary>
    Private _isPageCount As Boolean

    ''' <summary> True if the header is the page count. </summary>
    Public Property IsPageCount() As Boolean
        Get
            Return Me._isPageCount
        End Get
        Set(ByVal value As Boolean)
            Me._isPageCount = value
        End Set
    End Property

    ''' <summary> Gets or sets (True) the visibility of the heading. </summary>
    ''' <value> A <see cref="System.Boolean" /> property value. </value>
    ''' <remarks> </remarks>
    Public Property Visible() As Boolean
        Get
            ' Heading.Write does not check this flag; HeadingCollection.Write skips headings whose
            ' Visible is False.
            Return Me._visible
        End Get
        Set(ByVal value As Boolean)
            Me._visible = value
        End Set
    End Property

    ''' <summary> True if visible. </summary>
    Private _visible As Boolean

    ''' <summary> Holds the heading type. </summary>
    Private _headingType As HeadingType = HeadingType.Title

    ''' <summary> Defines the heading type. </summary>
    ''' <value> The heading type property getter. </value>
    ''' <remarks> </remarks>
    Public Property HeadingType() As HeadingType
        Get
            ' Selects which call of HeadingCollection.Write draws this heading. Changing it after
            ' construction does not reapply the defaults for the new type.
            Return Me._headingType
        End Get
        Set(ByVal value As HeadingType)
            Me._headingType = value
        End Set
    End Property

#End Region

#Region " PRIVATE/PROTECTED DEFINITIONS "


    ''' <summary>
    ''' Holds the instantiation status message.
    ''' </summary>
    Private _statusMessage As String

    ''' <summary>
    ''' Gets the Status Message.
    ''' </summary>
    Public Property StatusMessage() As String
        Get
            ' Empty after a successful construction. Holds "<type name> failed instantiating" if a
            ' BaseException stopped initialization, and is carried over by the copy constructor.
            Return Me._statusMessage
        End Get
        Set(ByVal value As String)
            Me._statusMessage = value
        End Set
    End Property

    ''' <summary>
    ''' Instantiates the class.
    ''' </summary>
    Private Sub onInstantiate()
        ' Sets the title defaults that every heading type starts from; onInstantiate(type)
        ' overrides them afterwards, so this must run first.
        Dim activity As String = String.Empty
        Try
            activity = "instantiating"
            ' Font and brush are cloned, so this heading's appearance holds its own instances and
            ' changes made through it never alter the shared TitleDefaults objects.
            Me._appearance = New TextAppearance(String.Empty, TitleDefaults.Font.Clone, TitleDefaults.Brush.Clone, TitleDefaults.Justification)
            Me._headingType = HeadingType.Title
            Me._visible = TitleDefaults.Visible
            Me._statusMessage = String.Empty
        Catch ex As BaseException
            ' Only a BaseException is caught. It is wrapped with a message naming the runtime type
            ' and the activity, and any other exception passes through unchanged with
            ' StatusMessage left as it was.
            Me._statusMessage = String.Format(Globalization.CultureInfo.CurrentCulture, "{0} failed {1}", Me.GetType(), activity)
            Throw New BaseException(Me._statusMessage, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Instantiates the class for the specific heading type.
    ''' </summary>
    Private Sub onInstantiate(ByVal type As HeadingType)
        Dim activity As String = String.Empty
        Try
            activity = "instantiating"
            ' Applies the title defaults first, so a HeadingType value that none of the cases
            ' below names keeps the title look.
            Me.onInstantiate()
            Me._headingType = type
            ' Each branch replaces the brush and font set by onInstantiate() with fresh clones of
            ' its own defaults, so no two headings share a brush or font object.
            Select Case Me._headingType
                ' The Sub and Sup variants read the same footer defaults as Footer, and the
                ' matching header variants below read the header defaults; there are no separate
                ' defaults for them.
                Case HeadingType.Footer, HeadingType.SubFooter, HeadingType.SupFooter, HeadingType.Copyright
                    Me._visible = FooterDefaults.Visible
                    Me._appearance.Brush = FooterDefaults.Brush.Clone
                    Me._appearance.Font = FooterDefaults.Font.Clone
                    Me._appearance.Justification = FooterDefaults.Justification
                Case HeadingType.Header, HeadingType.SubHeader, HeadingType.SupHeader, HeadingType.Date
                    Me._visible = HeaderDefaults.Visible
                    Me._appearance.Brush = HeaderDefaults.Brush.Clone
                    Me._appearance.Font = HeaderDefaults.Font.Clone
                    Me._appearance.Justification = HeaderDefaults.Justification
                Case HeadingType.Title
                    Me._visible = TitleDefaults.Visible
                    Me._appearance.Brush = TitleDefaults.Brush.Clone
                    Me._appearance.Font = TitleDefaults.Font.Clone
                    Me._appearance.Justification = TitleDefaults.Justification
                ' Subtitle differs from Title only by reading SubtitleDefaults instead of
                ' TitleDefaults.
                Case HeadingType.Subtitle
                    Me._visible = SubtitleDefaults.Visible
                    Me._appearance.Brush = SubtitleDefaults.Brush.Clone
                    Me._appearance.Font = SubtitleDefaults.Font.Clone
                    Me._appearance.Justification = SubtitleDefaults.Justification
            End Select
        Catch ex As BaseException
            ' A BaseException from the inner onInstantiate() has already been wrapped once there,
            ' so it is wrapped again here and StatusMessage ends up holding this outer message.
            Me._statusMessage = String.Format(Globalization.CultureInfo.CurrentCulture, "{0} failed {1}", Me.GetType(), activity)
            Throw New BaseException(Me._statusMessage, ex)
        End Try
    End Sub

#End Region

End Class
#End Region

End Namespace

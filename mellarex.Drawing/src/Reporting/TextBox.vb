Imports mellarex.Drawing.Reporting

Namespace Reporting

    ''' <summary>Text appearance specifications.</summary>
    Public Class TextAppearance

        Implements ICloneable, IDisposable

#Region " CONSTRUCTION AND DESTRUCTION "

        ''' <summary>
        ''' Public instantiation of the class.
        ''' </summary>
        ''' <param name="text">The text to display.</param>
        ''' <param name="font">The font used in printing.</param>
        ''' <param name="brush">The brush used in printing.</param>
        ''' <param name="justification">The text justification.</param>
        Public Sub New(ByVal text As String, ByVal font As Font, ByVal brush As Brush, ByVal justification As LineJustification)

            ' instantiate the base class
            MyBase.New()

            ' The constructor rejects a null text, font or brush before any state is set, so a
            ' TextAppearance never starts with a missing text, font or brush. An empty text string
            ' is allowed; it writes nothing and reports zero size.
            If text Is Nothing Then Throw New ArgumentNullException("text")
            If font Is Nothing Then Throw New ArgumentNullException("font")
            If brush Is Nothing Then Throw New ArgumentNullException("brush")

            ' instantiate the class
            Me.onInstantiate(text, font, brush, justification)

        End Sub

        ''' <summary>
        ''' Public instantiation of the class.
        ''' </summary>
        ''' <param name="model">The object to clone</param>
        Public Sub New(ByVal model As TextAppearance)

            ' instantiate the base class
            MyBase.New()

            ' Copying requires a source instance; there is no empty default to fall back on.
            If model Is Nothing Then
                Throw New ArgumentNullException("model")
            End If

            ' assign the values
            _text = model._text
            ' The font and brush are cloned so that each copy owns its own drawing objects.
            ' Disposing the copy or the source then leaves the other's font and brush usable.
            _font.Dispose()
            _font = CType(model._font.Clone, Font)
            _brush = CType(model._brush.Clone, Brush)
            ' The justification and text are plain values and are shared by assignment.
            _justification = model._justification
            ' The status message is carried over, so a copy also reports the source's last
            ' failure.
            _statusMessage = model._statusMessage

        End Sub

#Region " IDisposable Support "

        ' Do not change or add Overridable to these methods.
        ' Put cleanup code in Dispose(ByVal disposing As Boolean).
        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            ' Explicit disposal runs the managed cleanup path, which releases the owned font and
            ' brush.
            Dispose(True)
        End Sub

        'IDisposable
        Private disposed As Boolean = False
        ''' <summary>
        ''' The disposed flag makes repeated calls harmless: only the first call with disposing set
        ''' releases anything. After that the font and brush are disposed but still referenced, so
        ''' the instance should not be written or measured again.
        ''' </summary>
        Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposed Then
                If disposing Then

                    ' Release the managed resources you added in this derived class here.
                    If _brush IsNot Nothing Then _brush.Dispose()
                    ' The brush and font are those passed in or cloned by the copy constructor, so
                    ' this instance is taken to own them.
                    If _font IsNot Nothing Then _font.Dispose()

                    ' prevent the garbage collector from calling this instance destructor on the way out.
                    GC.SuppressFinalize(Me)

                End If
            End If
            ' The flag is set even when disposing is False, so a later explicit Dispose does
            ' nothing.
            Me.disposed = True
        End Sub

#End Region

#End Region

#Region " METHODS "

        ''' <summary>
        ''' Returns a copy of this instance.
        ''' </summary>
        ''' <remarks>Required to support the cloneable interface</remarks>
        Public Overloads Function Clone() As Object Implements System.ICloneable.Clone
            ' Clone returns a deep copy through Copy, with its own font and brush, not a shallow
            ' member-wise clone.
            Return Copy()
        End Function

        ''' <summary>
        ''' Returns a copy of this instance.
        ''' </summary>
        Public Overloads Function Copy() As TextAppearance
            ' Copy goes through the copy constructor, so the same cloning rules apply.
            Return New TextAppearance(Me)
        End Function

        ''' <summary>
        ''' determines the size of the string based on the current font size
        ''' </summary>
        ''' <param name="graphicsDevice">The graphic device used to
        ''' compute the string measure based on the current font.</param>
        Public Function MeasureString(ByVal graphicsDevice As Graphics) As SizeF
            ' A graphics device is needed because font metrics depend on the device's resolution
            ' and units.
            If graphicsDevice Is Nothing Then Throw New ArgumentNullException("graphicsDevice")
            ' With no layout size the text is measured on one unbounded line, with no wrapping.
            ' TextBox uses this overload to measure its run of spaces against the caption width.
            Return graphicsDevice.MeasureString(Me._text, Me._font)
        End Function

        ''' <summary>
        ''' determines the size of the string based on the current font size
        ''' </summary>
        ''' <param name="graphicsDevice">The graphic device used to
        ''' compute the string measure based on the current font.</param>
        ''' <param name="layoutArea">A Size structure that specifies the
        ''' maximum layout area for the caption.</param>
        Public Function MeasureString(ByVal graphicsDevice As Graphics, ByVal layoutArea As SizeF) As SizeF
            ' The layout size bounds the width, so long text wraps and the returned height grows
            ' with the number of lines.
            If graphicsDevice Is Nothing Then Throw New ArgumentNullException("graphicsDevice")
            ' The result is what GDI+ reports for this font and text, in the graphics device's
            ' units.
            Return graphicsDevice.MeasureString(Me._text, Me._font, layoutArea)
        End Function

        ''' <summary>
        ''' Returns the text value.
        ''' </summary>
        Public Overloads Function ToString() As String
            ' This returns the raw text, which may be empty, or Nothing if the Text property was
            ' set so.
            Return Me._text
        End Function

        ''' <summary>
        ''' writes the text to the page event argument.
        ''' </summary>
        ''' <param name="e">page event argument.</param>
        ''' <returns>Returns the text height.</returns>
        Public Function Write(ByVal e As ReportPageEventArgs) As Integer
            ' Text must not be Nothing here, because its length is read. An empty string writes
            ' nothing and returns zero.
            If e Is Nothing Then Throw New ArgumentNullException("e")
            If Me._text.Length > 0 Then
                ' The page writes the text with the page's own placement and this instance's
                ' justification.
                e.Write(Me._text, Me._font, Me._brush, Me._justification)
                ' The result is the height of one line of the font on this device, rounded to an
                ' Integer by Convert.ToInt32. It is not the height of any wrapped block.
                Return Convert.ToInt32(Me._font.GetHeight(e.Graphics))
            Else
                ' Empty text takes no vertical space, so callers can add the result to a running
                ' position without a special case.
                Return 0
            End If
        End Function

        ''' <summary>
        ''' writes the text to the page event argument.
        ''' </summary>
        ''' <param name="e">page event argument.</param>
        ''' <returns>Returns the text height.</returns>
        Public Function Write(ByVal e As ReportPageEventArgs, ByVal layout As LayoutArea) As SizeF
            ' Both the page and the layout are required. The layout's area bounds where the text
            ' is written and how it is measured.
            If e Is Nothing Then Throw New ArgumentNullException("e")
            If layout Is Nothing Then Throw New ArgumentNullException("layout")
            ' Size stays at zero when the text is empty, so nothing is drawn and callers see no
            ' space used.
            Dim Size As New SizeF(0, 0)
            If Me._text.Length > 0 Then
                ' The text is written inside the layout rectangle, so it wraps at the rectangle's
                ' width.
                e.Write(Me._text, Me._font, Me._brush, Me._justification, layout.Area)
                ' The size is measured with the same text, font and width bound as the write. The
                ' returned height therefore covers every wrapped line, for example three lines for
                ' a long paragraph in a narrow area.
                Size = e.Graphics.MeasureString(_text, _font, layout.Area.Size)
            End If
            ' Callers such as TextBox.Write compare this size with the caption's size to find the
            ' box's overall extent.
            Return Size
        End Function

        ''' <summary>
        ''' Returns the line height of the font based on the graphic device
        ''' on which it will be printed.
        ''' </summary>
        ''' <param name="graphicsDevice">The graphic device on which the text is printed.</param>
        ''' <value>font height</value>
        Public Function LineHeight(ByVal graphicsDevice As Graphics) As Integer
            ' A graphics device is required because the font height depends on its resolution.
            If graphicsDevice Is Nothing Then Throw New ArgumentNullException("graphicsDevice")
            ' The height is the font's line spacing on this device, rounded to an Integer in the
            ' same way as in the single-line Write.
            Return Convert.ToInt32(Me._font.GetHeight(graphicsDevice))
        End Function

#End Region

#Region " PROPERTIES "

        ''' <summary>
        ''' The initial values of these fields are replaced in every constructor, so they only
        ''' matter before construction completes.
        ''' </summary>
        Private _brush As Brush = Brushes.Black

        ''' <summary>
        ''' Gets or setsthe brush used in printing.
        ''' </summary>
        Public Property Brush() As Brush
            Get
                Return Me._brush
            End Get
            Set(ByVal Value As Brush)
                ' The setter takes the reference as given, so the assigned brush becomes owned and
                ' is disposed by this instance.
                Me._brush = Value
            End Set
        End Property

        Private _text As String

        ''' <summary>
        ''' Gets or sets the text to display.
        ''' </summary>
        Public Property Text() As String
            Get
                Return Me._text
            End Get
            Set(ByVal Value As String)
                ' Setting Nothing here makes the later Write and ToString calls see Nothing; the
                ' Write methods read the text length.
                Me._text = Value
            End Set
        End Property

        ''' <summary>
        ''' This font is replaced by the constructor's argument or by a clone of the model's font.
        ''' </summary>
        Private _font As Font = New Font("Arial", 10, FontStyle.Regular)

        ''' <summary>
        ''' Gets or sets the font used in printing.
        ''' </summary>
        Public Property Font() As Font
            Get
                Return Me._font
            End Get
            Set(ByVal Value As Font)
                ' An assigned font is disposed with this instance, so the caller should not
                ' dispose it separately while this instance is in use.
                Me._font = Value
            End Set
        End Property

        ''' <summary>
        ''' The justification is passed to the page when writing. TextBox overrides it to Left for
        ''' the indented body text.
        ''' </summary>
        Private _justification As LineJustification = LineJustification.Centered

        ''' <summary>
        ''' Gets or sets the text justification.
        ''' </summary>
        Public Property Justification() As LineJustification
            Get
                Return Me._justification
            End Get
            Set(ByVal Value As LineJustification)
                Me._justification = Value
            End Set
        End Property

        ''' <summary>
        ''' This holds the message built when instantiation fails, or an empty string after a
        ''' successful start.
        ''' </summary>
        Private _statusMessage As String
        ''' <summary>
        ''' Gets or sets the last status message.
        ''' </summary>
        Public Property StatusMessage() As String
            Get
                Return Me._statusMessage
            End Get
            Set(ByVal Value As String)
                ' Callers may overwrite the status; the copy constructor passes it on to copies.
                Me._statusMessage = Value
            End Set
        End Property

#End Region

#Region " FRIENDS "

        ''' <summary>
        ''' Initializes the class.
        ''' </summary>
        Private Sub onInstantiate()

            ' The activity name feeds the failure message, so a failure reports what step was
            ' under way.
            Dim activity As String = String.Empty
            Try
                activity = "instantiating"

                ' clear the status message.
                Me._statusMessage = String.Empty

            Catch ex As BaseException

                ' The message combines the runtime type with the activity. For example, it reads
                ' as the type name followed by "failed instantiating".
                Me._statusMessage = String.Format(Globalization.CultureInfo.CurrentCulture, _
                  "{0} failed {1}", Me.GetType(), activity)
                ' The original exception is kept as the inner exception of the new BaseException,
                ' and the status message is left set for inspection.
                Throw New BaseException(Me._statusMessage, ex)

            End Try

        End Sub

        ''' <summary>
        ''' Initializes the class with the property values.
        ''' </summary>
        Private Sub onInstantiate(ByVal text As String, ByVal font As Font, ByVal brush As Brush, ByVal justification As LineJustification)
            ' Only BaseException failures are caught and rewrapped. The argument checks throw
            ' ArgumentNullException, which passes straight to the caller.
            Dim activity As String
            Try
                ' validate the arguments.
                If text Is Nothing Then Throw New ArgumentNullException("text")
                If font Is Nothing Then Throw New ArgumentNullException("font")
                If brush Is Nothing Then Throw New ArgumentNullException("brush")

                ' The status is cleared before any property is assigned, so a successful
                ' construction always ends with an empty status message.
                activity = "instantiating"
                ' The fields are assigned only after the status is cleared, so a failure during
                ' clearing leaves the previous field values in place.
                Me.onInstantiate()
                Me._text = text
                ' The font and brush are stored as given, not cloned; this instance then owns and
                ' disposes them.
                If Me._font IsNot Nothing Then Me._font.Dispose()
                Me._font = font
                Me._brush = brush
                Me._justification = justification

            Catch ex As BaseException

                ' The wrapping here mirrors the parameterless initializer, so both paths report
                ' failures in the same form.
                Me._statusMessage = String.Format(Globalization.CultureInfo.CurrentCulture, _
                  "{0} failed {1}", Me.GetType(), activity)
                Throw New BaseException(Me._statusMessage, ex)

            End Try

        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Holds the caption text.
    ''' </summary>
    Public Class TextBox

        Implements ICloneable, IDisposable

#Region " CONSTRUCTION AND DESTRUCTION "

        ''' <summary>
        ''' Public instantiation of the class.
        ''' </summary>
        ''' <param name="area">Specifies the box layout.</param>
        Public Sub New(ByVal area As RectangleF)

            ' instantiate the base class
            MyBase.New()

            ' instantiate the class
            Me.onInstantiate(area)

        End Sub

        ''' <summary>
        ''' Public instantiation of the class.
        ''' </summary>
        ''' <param name="model">The object to clone</param>
        Public Sub New(ByVal model As TextBox)

            ' instantiate the base class
            MyBase.New()

            ' A source box is required; its caption, body text and layout are each copied, not
            ' shared.
            If model Is Nothing Then
                Throw New ArgumentNullException("model")
            End If

            ' assign the values
            Me._bodyText = model._bodyText.Copy
            ' Copy clones each font and brush, so the new box can be disposed independently of the
            ' model.
            Me._caption = model._caption.Copy
            ' The layout is duplicated through LayoutArea's own Copy.
            Me._layout = model._layout.Copy
            ' The page number is copied, so the copy prints on the same page unless it is changed.
            Me._pageNumber = model._pageNumber
            Me._statusMessage = model._statusMessage

        End Sub

#Region " IDisposable Support "

        ' Do not change or add Overridable to these methods.
        ' Put cleanup code in Dispose(ByVal disposing As Boolean).
        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            ' Disposal releases the caption, body text and layout, which each box owns.
            Dispose(True)
        End Sub

        'IDisposable
        Private disposed As Boolean = False
        ''' <summary>
        ''' After disposal the fields are Nothing, so Write on a disposed box fails when it reaches
        ''' the layout. The flag makes repeated calls harmless.
        ''' </summary>
        Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposed Then
                If disposing Then

                    ' Release the managed resources you added in this derived class here.
                    If Me._bodyText IsNot Nothing Then
                        Me._bodyText.Dispose()
                        ' Clearing the reference after disposing keeps a second path from
                        ' disposing the same object again.
                        Me._bodyText = Nothing
                    End If
                    If Me._caption IsNot Nothing Then
                        Me._caption.Dispose()
                        Me._caption = Nothing
                    End If
                    If Me._layout IsNot Nothing Then
                        Me._layout.Dispose()
                        Me._layout = Nothing
                    End If

                    ' prevent the garbage collector from calling this instance destructor on the way out.
                    GC.SuppressFinalize(Me)

                End If
            End If
            ' The flag is set whether or not disposing was requested.
            Me.disposed = True
        End Sub

#End Region

#End Region

#Region " METHODS "

        ''' <summary>
        ''' Returns a copy of this instance.
        ''' </summary>
        Public Overloads Function Clone() As Object Implements System.ICloneable.Clone
            ' Clone gives a deep copy through Copy and the copy constructor.
            Return Copy()
        End Function

        ''' <summary>
        ''' Returns a copy of this instance.
        ''' </summary>
        Public Overloads Function Copy() As TextBox
            ' The copy has its own caption, body and layout objects.
            Return New TextBox(Me)
        End Function

        ''' <summary>
        ''' Writes the body and caption text to the page event arguments.
        ''' </summary>
        ''' <param name="e">page event argument.</param>
        Public Function Write(ByVal e As ReportPageEventArgs) As SizeF
            ' The page event argument is required even when the box belongs to another page.
            If e Is Nothing Then Throw New ArgumentNullException("e")

            Dim captionDimensions As SizeF
            Dim textDimensions As SizeF
            Dim captionHeight As Single = 0
            Dim textHeight As Single = 0
            Dim textWidth As Single = 0
            ' PadRight(1) on an empty string gives one space, the unit used to build the
            ' indentation.
            Dim paragraphIndentation As String = String.Empty.PadRight(1)
            Dim indentedTextBoxText As System.Text.StringBuilder

            ' Boxes for other pages draw nothing and report a zero size. This lets a whole
            ' collection be handed every page.
            If Me._pageNumber <> e.PageNumber Then Return New SizeF(textWidth, captionHeight)

            ' The page position is moved to the top-left corner of the box's layout area, rounded
            ' to whole units.
            e.CurrentX = Convert.ToInt32(Me._layout.Area.X)
            e.CurrentY = Convert.ToInt32(Me._layout.Area.Y)

            ' write the title
            captionDimensions = Me._caption.Write(e, Me._layout)

            ' adjust the indentation based on the caption length
            Dim text As TextAppearance = Me._bodyText.Copy
            ' Left justification keeps the leading spaces at the left edge, where they line up
            ' under the caption. Otherwise centering or other justification would move them.
            text.Justification = LineJustification.Left
            text.Text = String.Empty
            indentedTextBoxText = New System.Text.StringBuilder
            ' The loop adds one space at a time until the measured run is wider than the caption.
            ' The period follows the spaces so they are not trailing whitespace, which
            ' Graphics.MeasureString leaves out by default. For example, with a caption 30 units
            ' wide and each space plus period adding about 3 units, the loop stops after roughly
            ' ten spaces. An empty caption measures zero, and the loop still adds at least one
            ' space.
            Do Until text.MeasureString(e.Graphics).Width > captionDimensions.Width
                indentedTextBoxText.Append(paragraphIndentation)
                text.Text = indentedTextBoxText.ToString & "."
            Loop
            ' Two extra spaces leave a gap between the end of the caption and the start of the
            ' body text.
            indentedTextBoxText.Append(paragraphIndentation)
            indentedTextBoxText.Append(paragraphIndentation)
            ' Only the first line of the body is indented. Wrapped lines restart at the left edge
            ' of the layout, below the caption.
            indentedTextBoxText.Append(Me._bodyText.Text)
            text.Text = indentedTextBoxText.ToString

            ' write the text
            textDimensions = text.Write(e, Me._layout)
            text.Dispose()

            ' return the printed dimensions
            captionHeight = textDimensions.Height
            ' The reported height is the larger of the two blocks. A one-line caption beside a
            ' three-line body reports the body's height.
            If captionDimensions.Height > captionHeight Then
                captionHeight = captionDimensions.Height
            End If
            textWidth = textDimensions.Width
            ' The width is likewise the larger of the two, so the result bounds both the caption
            ' and the body.
            If captionDimensions.Width > textWidth Then
                textWidth = captionDimensions.Width
            End If

            ' The size is measured against the layout width, not the box's position, so callers
            ' add the layout origin themselves if they need page coordinates.
            Return New SizeF(textWidth, captionHeight)

        End Function

#End Region

#Region " PROPERTIES "

        ''' <summary>
        ''' The body text holds the font, brush and text of the paragraph. Its justification is
        ''' ignored by Write, which always uses Left.
        ''' </summary>
        Private _bodyText As TextAppearance
        ''' <summary>
        ''' Gets or sets the body text properties.
        ''' </summary>
        Public Property BodyText() As TextAppearance
            Get
                Return Me._bodyText
            End Get
            Set(ByVal Value As TextAppearance)
                ' A replaced body or caption object is not disposed here, and the new one becomes
                ' owned by the box.
                Me._bodyText = Value
            End Set
        End Property

        Private _caption As TextAppearance
        ''' <summary>
        ''' Gets or sets the caption properties.
        ''' </summary>
        Public Property Caption() As TextAppearance
            Get
                Return Me._caption
            End Get
            Set(ByVal Value As TextAppearance)
                Me._caption = Value
            End Set
        End Property

        ''' <summary>
        ''' The layout gives both the starting point and the wrapping width for the caption and
        ''' body.
        ''' </summary>
        Private _layout As LayoutArea

        ''' <summary>
        ''' Gets or sets the form layout.
        ''' </summary>
        Public Property Layout() As LayoutArea
            Get
                Return Me._layout
            End Get
            Set(ByVal Value As LayoutArea)
                Me._layout = Value
            End Set
        End Property

        ''' <summary>
        ''' Boxes print on page 1 unless this value is changed; Write compares it with the page
        ''' being printed.
        ''' </summary>
        Private _pageNumber As Integer = 1
        ''' <summary>
        ''' Gets or sets the number of the page on which this text box shows up.
        ''' </summary>
        Public Property PageNumber() As Integer
            Get
                Return Me._pageNumber
            End Get
            Set(ByVal Value As Integer)
                Me._pageNumber = Value
            End Set
        End Property

        ''' <summary>
        ''' This is set when instantiation fails and is carried into copies.
        ''' </summary>
        Private _statusMessage As String

        ''' <summary>
        ''' Gets or sets the last status message.
        ''' </summary>
        Public Property StatusMessage() As String
            Get
                Return Me._statusMessage
            End Get
            Set(ByVal Value As String)
                Me._statusMessage = Value
            End Set
        End Property

#End Region

#Region " FRIENDS "

        ''' <summary>
        ''' Initializes the class.
        ''' </summary>
        Private Sub onInstantiate(ByVal area As RectangleF)

            ' The activity name is used in the failure message if instantiation fails.
            Dim activity As String = String.Empty
            Try

                activity = "instantiating"

                ' instantiate the caption and text body elements.
                Me._caption = New TextAppearance(String.Empty, _
                    New Font(CaptionDefaults.Font, CaptionDefaults.Font.Style), _
                    CType(CaptionDefaults.Brush.Clone(), Brush), _
                    CaptionDefaults.Justification)
                ' The body text starts empty with the current body defaults. Later changes to the
                ' defaults affect only boxes created afterwards.
                Me._bodyText = New TextAppearance(String.Empty, _
                    New Font(BodyTextDefaults.Font, BodyTextDefaults.Font.Style), _
                    CType(BodyTextDefaults.Brush.Clone(), Brush), _
                    BodyTextDefaults.Justification)

                ' Instantiate the layout.
                Me._layout = New LayoutArea(area)

            Catch ex As BaseException

                ' Only BaseException failures are wrapped; other exceptions reach the caller
                ' unchanged.
                Me._statusMessage = String.Format(Globalization.CultureInfo.CurrentCulture, _
                  "{0} failed {1}", Me.GetType(), activity)
                Throw New BaseException(Me._statusMessage, ex)

            End Try

        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Caption text defaults values.
    ''' </summary>
    Public NotInheritable Class CaptionDefaults

#Region " CONSTRUCTION AND DESTRUCTION "

        ' Constrains creation of an instance of this class to this class.
        Private Sub New()
            ' The private constructor prevents instances; the class only holds shared settings.
            MyBase.New()
        End Sub

#End Region

#Region " PROPERTIES "

        ''' <summary>
        ''' These shared values are read each time a TextBox is constructed, so they act as
        ''' process-wide defaults.
        ''' </summary>
        Private Shared _brush As Brush = Brushes.Black
        ''' <summary>
        ''' Gets or sets the default brush used for printing the caption.
        ''' </summary>
        ''' <value>The brush used for printing the caption.</value>
        ''' <returns>The brush used for printing the caption.</returns>
        Public Shared Property Brush() As Brush
            Get
                Return _brush
            End Get
            Set(ByVal Value As Brush)
                _brush = Value
            End Set
        End Property

        ''' <summary>
        ''' The caption font is bold by default, which sets it apart from the regular body font of
        ''' the same size.
        ''' </summary>
        Private Shared _font As Font = New Font("Arial", 10, FontStyle.Bold)
        ''' <summary>
        ''' Gets or sets the default font used for printing the caption.
        ''' </summary>
        Public Shared Property Font() As Font
            Get
                Return _font
            End Get
            Set(ByVal Value As Font)
                ' An assigned font is copied by each new box, not owned by it, so it stays valid
                ' after those boxes are disposed.
                _font = Value
            End Set
        End Property

        ''' <summary>
        ''' Left is the default for captions, which matches the left-aligned indentation built by
        ''' TextBox.Write.
        ''' </summary>
        Private Shared _justification As LineJustification = LineJustification.Left
        ''' <summary>
        ''' Gets or sets the default caption justification
        ''' </summary>
        Public Shared Property Justification() As LineJustification
            Get
                Return _justification
            End Get
            Set(ByVal Value As LineJustification)
                _justification = Value
            End Set
        End Property

#End Region

    End Class

    ''' <summary>
    ''' Body Text Defaults
    ''' </summary>
    Public NotInheritable Class BodyTextDefaults

#Region " CONSTRUCTION AND DESTRUCTION "

        ' Constrains creation of an instance of this class to this class.
        Private Sub New()
            ' The private constructor prevents instances of this holder of shared body settings.
            MyBase.New()
        End Sub

#End Region

#Region " PROPERTIES "

        ''' <summary>
        ''' The body brush is cloned by each new box, so boxes never dispose this shared brush.
        ''' </summary>
        Private Shared _brush As Brush = Brushes.Black
        ''' <summary>
        ''' Gets or sets the default brush used for printing the body text.
        ''' </summary>
        ''' <value>The brush used for printing the body text.</value>
        ''' <returns>The brush used for printing the body text.</returns>
        Public Shared Property Brush() As Brush
            Get
                Return _brush
            End Get
            Set(ByVal Value As Brush)
                _brush = Value
            End Set
        End Property

        ''' <summary>
        ''' The regular body font is copied into each new box at construction.
        ''' </summary>
        Private Shared _font As Font = New Font("Arial", 10, FontStyle.Regular)
        ''' <summary>
        ''' Gets or sets the default font used for printing the body text.
        ''' </summary>
        Public Shared Property Font() As Font
            Get
                Return _font
            End Get
            Set(ByVal Value As Font)
                _font = Value
            End Set
        End Property

        ''' <summary>
        ''' The body justification is stored on each box, but TextBox.Write replaces it with Left
        ''' when printing.
        ''' </summary>
        Private Shared _justification As LineJustification = LineJustification.None
        ''' <summary>
        ''' Gets or sets the default body text justification
        ''' </summary>
        Public Shared Property Justification() As LineJustification
            Get
                Return _justification
            End Get
            Set(ByVal Value As LineJustification)
                _justification = Value
            End Set
        End Property

#End Region

    End Class

    ''' <summary>
    ''' A collection of text boxes.
    ''' </summary>
    Public Class TextBoxCollection
        Inherits CollectionBase
        Implements ICloneable

#Region " CONSTRUCTION AND DESTRUCTION "

        ''' <summary>
        ''' Public instantiation of the class.
        ''' </summary>
        Public Sub New()
            ' The collection starts empty; boxes are added through the typed members.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Public instantiation of the class.
        ''' </summary>
        ''' <param name="model">The object to clone</param>
        Public Sub New(ByVal model As TextBoxCollection)
            ' The copy constructor requires a source collection and builds a new, independent
            ' list.
            MyBase.New()
            If model Is Nothing Then Throw New ArgumentNullException("model")
            ' Each box is copied through the TextBox copy constructor, so the new collection
            ' shares no box, font or brush with the source.
            For Each item As TextBox In model
                Me.Add(New TextBox(item))
            Next
        End Sub

#End Region

#Region " METHODS "

        ''' <summary>
        ''' Returns a copy of this instance.
        ''' </summary>
        Public Overloads Function Clone() As Object Implements System.ICloneable.Clone
            ' Clone returns a deep copy of every box, through Copy.
            Return Me.Copy()
        End Function

        ''' <summary>
        ''' Determines whether this collection contains the specific value
        ''' </summary>
        Public Function Contains(ByVal value As TextBox) As Boolean
            ' Membership is tested by the list's equality, which for TextBox is reference identity
            ' unless overridden, so a copied box is not found.
            Return List.Contains(value)
        End Function

        ''' <summary>
        ''' Creates a copy of this instance with copies of its text boxes.
        ''' </summary>
        Public Overloads Function Copy() As TextBoxCollection
            Return New TextBoxCollection(Me)
        End Function

        ''' <summary>
        ''' Copies to an Array type at the desired index
        ''' </summary>
        Public Sub CopyTo(ByVal array() As TextBox, ByVal index As Integer)
            ' The copy goes through the underlying list as an ICollection, so the target array
            ' must have room from the given index onward.
            CType(List, ICollection).CopyTo(array, index)
        End Sub

        ''' <summary>
        ''' Finds the index of the first occurance of value.  Returns -1 if
        ''' not found.
        ''' </summary>
        Public Function IndexOf(ByVal value As TextBox) As Integer
            ' The search uses the same equality as Contains and returns -1 when the box is absent.
            Return List.IndexOf(value)
        End Function

        ''' <summary>
        ''' Inserts at the given index
        ''' </summary>
        Public Sub Insert(ByVal index As Integer, ByVal value As TextBox)
            ' The index may equal Count, which appends at the end.
            List.Insert(index, value)
        End Sub

        ''' <summary>
        ''' Accesses the value at the given index.
        ''' </summary>
        Public Default Property Item(ByVal index As Integer) As TextBox
            Get
                ' The stored item is cast back to TextBox; an out-of-range index throws from the
                ' underlying list.
                Return CType(List(index), TextBox)
            End Get
            Set(ByVal Value As TextBox)
                List(index) = Value
            End Set
        End Property

        ''' <summary>
        ''' Adds an item to the collection
        ''' </summary>
        Public Sub Add(ByVal item As TextBox)
            ' The box is stored by reference, so later changes to it show in the collection.
            List.Add(item)
        End Sub

        ''' <summary>
        ''' Removes from the given index
        ''' </summary>
        Public Sub Remove(ByVal index As Integer)
            ' Removal is by position, not by value; the removed box is not disposed.
            List.RemoveAt(index)
        End Sub

        ''' <summary>
        ''' Write text boxes to the print document
        ''' </summary>
        ''' <param name="e">Page event arguments</param>
        Public Overloads Sub Write(ByVal e As ReportPageEventArgs)
            ' The page is required even when no box in the collection matches it.
            If e Is Nothing Then Throw New ArgumentNullException("e")
            ' Every box receives every page and draws only on its own page number. The returned
            ' sizes are discarded, so boxes do not push each other down.
            For Each Box As TextBox In Me
                Box.Write(e)
            Next
        End Sub

#End Region

    End Class

End Namespace

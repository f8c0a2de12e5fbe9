Imports System.Drawing.Printing
Imports System.Windows.Forms

Namespace Reporting

    ''' <summary>
    ''' A printed report: a print document that hands each page to its owner through the report
    ''' events and writes the report's headings around the page body.
    ''' </summary>
    ''' <remarks>
    ''' On each page the body comes first, through <see cref="PrintPageBodyStart"/>, so that its
    ''' handler can change the headings of that page. The headings are then written in the top
    ''' margin, ending at the margin: the date line, the super header, header and sub header, the
    ''' title and the subtitle, one line for each type. The footers follow below the bottom
    ''' margin: super footer, footer, sub footer and the copyright line. Headings of one type
    ''' share their line, each placed by its own justification.
    ''' </remarks>
    Public Class ReportDocument
        Inherits PrintDocument

#Region " CONSTRUCTION and CLEANUP "

        ''' <summary>Constructs a one-page report with no headings.</summary>
        Public Sub New()
            MyBase.New()
            Me._headings = New HeadingCollection
            Me._textBoxes = New TextBoxCollection
            Me._pageCount = 1
        End Sub

        ''' <summary>Releases the headings and text boxes with the document.</summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                If disposing Then
                    If Me._headings IsNot Nothing Then
                        For Each heading As Heading In Me._headings
                            heading.Dispose()
                        Next
                        Me._headings = Nothing
                    End If
                    Me._textBoxes = Nothing
                End If
            Finally
                MyBase.Dispose(disposing)
            End Try
        End Sub

#End Region

#Region " EVENTS "

        ''' <summary>Occurs on the first page, before its body.</summary>
        Public Event ReportBegin(ByVal sender As Object, ByVal e As ReportPageEventArgs)

        ''' <summary>
        ''' Occurs on each page to print its body. HasMorePages comes set for a page before the
        ''' last by <see cref="PageCount"/>; a handler may change it.
        ''' </summary>
        Public Event PrintPageBodyStart(ByVal sender As Object, ByVal e As ReportPageEventArgs)

        ''' <summary>Occurs when the report has printed, with the arguments of its last page.</summary>
        Public Event ReportEnd(ByVal sender As Object, ByVal e As ReportPageEventArgs)

#End Region

#Region " METHODS "

        ''' <summary>Adds a heading of the given type and returns it.</summary>
        ''' <param name="caption">The text, or for a date or page heading its format.</param>
        Public Function AddHeading(ByVal caption As String, ByVal type As HeadingType) As Heading
            Dim heading As New Heading(caption, type)
            Me._headings.Add(heading)
            Return heading
        End Function

        ''' <summary>Prints the report, or shows it in a preview window.</summary>
        ''' <param name="preview">True to show the report in a preview window.</param>
        Public Overloads Sub Print(ByVal preview As Boolean)
            If preview Then
                Using dialog As New PrintPreviewDialog
                    dialog.Document = Me
                    ' Mono's preview dialog (a ToolBar, not a ToolStrip) leaves its print button undone
                    For Each bar As ToolBar In dialog.Controls.OfType(Of ToolBar)()
                        AddHandler bar.ButtonClick, Sub(sender, e) If e.Button Is bar.Buttons(0) Then Me.printOnPrinter()
                    Next
                    dialog.ShowDialog()
                End Using
            Else
                MyBase.Print()
            End If
        End Sub

        ''' <summary>Prints the previewed report on the printer (the preview left its own controller on it).</summary>
        Private Sub printOnPrinter()
            Me.PrintController = New StandardPrintController()
            MyBase.Print()
        End Sub

        Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
            MyBase.OnBeginPrint(e)
            ' a preview prints the report again from its first page
            Me._pageNumber = 0
            Me._lastPage = Nothing
        End Sub

        Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            Me._pageNumber += 1
            Dim page As New ReportPageEventArgs(e.Graphics, e.MarginBounds, e.PageBounds, e.PageSettings, Me._pageNumber, Me._pageCount)
            page.HasMorePages = Me._pageNumber < Me._pageCount
            If Me._pageNumber = 1 Then RaiseEvent ReportBegin(Me, page)
            RaiseEvent PrintPageBodyStart(Me, page)
            If Not Me._suppressDefaultTextBoxes Then Me._textBoxes.Write(page)
            Me.writeHeadings(page)
            e.HasMorePages = page.HasMorePages
            e.Cancel = page.Cancel
            Me._lastPage = page
        End Sub

        Protected Overrides Sub OnEndPrint(ByVal e As PrintEventArgs)
            MyBase.OnEndPrint(e)
            If Me._lastPage Is Nothing Then
                ' nothing printed; the end still reports the page settings and the count
                Dim settings As PageSettings = Me.DefaultPageSettings
                Dim bounds As Rectangle = settings.Bounds
                Dim margins As Rectangle = Rectangle.FromLTRB(bounds.Left + settings.Margins.Left, bounds.Top + settings.Margins.Top, _
                                                              bounds.Right - settings.Margins.Right, bounds.Bottom - settings.Margins.Bottom)
                Me._lastPage = New ReportPageEventArgs(Nothing, margins, bounds, settings, Me._pageNumber, Me._pageCount)
            End If
            RaiseEvent ReportEnd(Me, Me._lastPage)
        End Sub

        ''' <summary>Writes the header lines in the top margin and the footer lines below the bottom margin.</summary>
        Private Sub writeHeadings(ByVal e As ReportPageEventArgs)

            Dim headerTypes() As HeadingType = {HeadingType.Date, HeadingType.SupHeader, HeadingType.Header, _
                                                HeadingType.SubHeader, HeadingType.Title, HeadingType.Subtitle}
            Dim footerTypes() As HeadingType = {HeadingType.SupFooter, HeadingType.Footer, HeadingType.SubFooter, HeadingType.Copyright}

            ' the header block ends at the top margin
            Dim height As Single = 0
            For Each type As HeadingType In headerTypes
                height += Me.lineHeight(e, type)
            Next
            Dim y As Single = Math.Max(e.PageBounds.Top, e.MarginBounds.Top - height)
            For Each type As HeadingType In headerTypes
                e.CurrentY = y
                y += Me._headings.Write(e, type)
            Next

            y = e.MarginBounds.Bottom
            For Each type As HeadingType In footerTypes
                e.CurrentY = y
                y += Me._headings.Write(e, type)
            Next

        End Sub

        ''' <summary>The height of the line of a heading type: that of its tallest heading that writes text.</summary>
        Private Function lineHeight(ByVal e As ReportPageEventArgs, ByVal type As HeadingType) As Integer
            Dim height As Integer = 0
            For Each heading As Heading In Me._headings
                If heading.Visible AndAlso heading.HeadingType = type AndAlso _
                   (heading.Appearance.Text.Length > 0 OrElse heading.IsDate OrElse heading.IsPage) Then
                    height = Math.Max(height, heading.LineHeight(e.Graphics))
                End If
            Next
            Return height
        End Function

#End Region

#Region " PROPERTIES "

        Private _headings As HeadingCollection

        Private _lastPage As ReportPageEventArgs

        Private _pageCount As Integer
        ''' <summary>Gets or sets the number of pages; set it before printing.</summary>
        Public Property PageCount() As Integer
            Get
                Return Me._pageCount
            End Get
            Set(ByVal value As Integer)
                Me._pageCount = value
            End Set
        End Property

        Private _pageNumber As Integer

        Private _suppressDefaultTextBoxes As Boolean
        ''' <summary>Gets or sets whether the document's own <see cref="TextBoxes"/> are left off the pages.</summary>
        Public Property SuppressDefaultTextBoxes() As Boolean
            Get
                Return Me._suppressDefaultTextBoxes
            End Get
            Set(ByVal value As Boolean)
                Me._suppressDefaultTextBoxes = value
            End Set
        End Property

        Private _textBoxes As TextBoxCollection
        ''' <summary>Gets the document's own text boxes, each written on its page.</summary>
        Public ReadOnly Property TextBoxes() As TextBoxCollection
            Get
                Return Me._textBoxes
            End Get
        End Property

#End Region

    End Class

End Namespace

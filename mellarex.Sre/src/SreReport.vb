#Region " IMPORTS "

Imports mellarex.Drawing
Imports mellarex.Drawing.Reporting

#End Region

''' <summary> Prints the SRE test reports to a preview window or printer.</summary>
''' <remarks></remarks>
Public Class SreReport
    Inherits BaseClass

#Region " CONSTRUCTION and CLEANUP "

    ''' <summary> Constructor for this class.</summary>
    Public Sub New(ByVal filePathName As String, ByVal retrieveDiskData As Boolean, ByVal usingMetadata As Boolean)
        ' The base class keeps the file path as its instance name, which the FilePathName property
        ' reads back and Print uses to load the SRE file.
        MyBase.New(filePathName)
        Me._isRetrieveDiskData = retrieveDiskData
        ' The flags passed in decide whether Print reads the metafile and the data file, and which
        ' data mode each added test report is built with.
        Me.UsingMetadata = usingMetadata
    End Sub
    ''' <summary> Releases unmanaged and - optionally - managed resources</summary>
    ''' <param name="disposing"> True to release both managed and unmanaged resources; 
    '''                          False to release only unmanaged resources.</param>
    ''' <remarks> Do not make this method Overridable (virtual) because a derived 
    '''           class should not be allowed to override this method.</remarks>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The disposed flag makes repeated calls do nothing here while still calling the base
            ' Dispose in the Finally block.
            If Not Me.disposed Then
                If disposing Then
                    ' Only the list reference is dropped; the test reports it held are not
                    ' disposed here.
                    Me._testReports = Nothing
                    If Not Me.titleHeading Is Nothing Then
                        Me.titleHeading.Dispose()
                        Me.titleHeading = Nothing
                    End If
                    If Not Me.fileNameHeading Is Nothing Then
                        Me.fileNameHeading.Dispose()
                        Me.fileNameHeading = Nothing
                    End If
                    If Not Me.sreReportDocument Is Nothing Then
                        Me.sreReportDocument.Dispose()
                        Me.sreReportDocument = Nothing
                    End If
                    ' Finalization is suppressed only on the explicit disposing path, after the
                    ' headings and the report document have been released.
                    System.GC.SuppressFinalize(Me)
                End If
                Me.disposed = True
            End If
        Finally
            ' Invoke the base class dispose method
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region

#Region " METHODS AND PROPERTIES "

    ''' <summary> Clears the reports collection.</summary>
    Public Sub ClearReports()
        ' Clearing leaves an empty list rather than Nothing, so a later Print still sets the page
        ' count to 1 plus zero reports.
        If Not Me._testReports Is Nothing Then
            Me._testReports.Clear()
        End If
    End Sub

    ''' <summary> Adds a test report to the collection.</summary>
    Public Function AddTestReport(ByVal filePathName As String, ByVal protocol As Protocol, ByVal sre As Boolean) As TestReport
        ' A protocol that measures both SRE and GLE passes both checks below, so either report
        ' type can be added for it.
        If protocol Is Nothing Then Throw New ArgumentNullException("protocol")
        If sre And Not protocol.MeasuresSre Then
            Throw New ArgumentOutOfRangeException("isSre", sre, "SRE test report cannot be printed because this is not an SRE test.")
        End If
        If Not sre And Not protocol.MeasuresGle Then
            Throw New ArgumentOutOfRangeException("isSre", sre, "GLE test report cannot be printed because this is not a GLE test.")
        End If
        If Me._testReports Is Nothing Then Me._testReports = New System.Collections.ArrayList
        ' The count is checked before the new report is added, so this throws only when two or
        ' more reports are already held and disk data is not being retrieved.
        If Me._testReports.Count > 1 AndAlso Not Me._isRetrieveDiskData Then
            Throw New BaseException("Must use disk data for reports on more than one test.")
        End If
        Dim report As TestReport
        ' The sre flag picks the report type, and both types get the same file path, disk data
        ' mode, protocol and metadata flag.
        If sre Then
            report = New SreTestReport(filePathName, _isRetrieveDiskData, protocol, UsingMetadata)
        Else
            report = New GleTestReport(filePathName, _isRetrieveDiskData, protocol, UsingMetadata)
        End If
        Me._testReports.Add(report)
        ' Page 1 is the cover page, so each report's page number is one more than its position:
        ' the first report added makes Count 1 and gets page 2.
        report.PageNumber = Me._testReports.Count + 1
        Return report
    End Function
    ''' <summary> Type for the file path name.</summary>
    Public ReadOnly Property FilePathName() As String
        Get
            ' This is the path given to the constructor, which is why Print can point the SRE file
            ' manager at it.
            Return MyBase.InstanceName
        End Get
    End Property

    ''' <summary> True to close the file after retrieving its data.</summary>
    Public Property IsRetrieveDiskData() As Boolean
        Get
            Return Me._isRetrieveDiskData
        End Get
        Set(ByVal Value As Boolean)
            ' Changing this after reports have been added does not change the mode those reports
            ' were built with; it only affects later additions and the reads in Print.
            Me._isRetrieveDiskData = Value
        End Set
    End Property

    ''' <summary> Print the report.</summary>
    ''' <param name="preview">If true, the report is displayed in a preview window.</param>
    Public Sub Print(ByVal preview As Boolean)
        ' With no installed printers the warning is logged and shown, and Print returns before any
        ' report document is created.
        If Printing.PrinterSettings.InstalledPrinters.Count <= 0 Then
            Me.StatusMessage = "Windows reports no installed printers on this machine."
            Gopher.LogShowWarning(Me.StatusMessage)
            Return
        End If
        ' A new report document is built on every call, and the heading fields are set on it again
        ' by prepareHeadings.
        Me.sreReportDocument = New mellarex.Drawing.Reporting.ReportDocument
        If Me._printerName IsNot Nothing Then Me.sreReportDocument.PrinterSettings.PrinterName = Me._printerName
        Me.sreReportDocument.DefaultPageSettings.Margins = Gopher.Printer.Margins
        If Me.UsingMetadata Then
            ' The metafile is read before the data file when both flags are set, and both reads
            ' use this report's own path.
            Gopher.SreFileManager.ActiveFilePathName = Me.FilePathName
            Gopher.SreFileManager.ReadMetafile()
        End If
        If Me._isRetrieveDiskData Then
            Gopher.SreFileManager.ActiveFilePathName = Me.FilePathName
            Gopher.SreFileManager.Read(True)
        End If
        ' The headings must exist before Print runs, because the page event handlers change the
        ' title, subtitle and file name headings through these fields.
        Me.prepareHeadings(Me.sreReportDocument)

        ' must set page count before calling print.
        If Me._testReports Is Nothing Then
            ' With no reports only the cover page prints; otherwise there is one page per report
            ' after the cover, so three reports give a page count of 4.
            Me.sreReportDocument.PageCount = 1
        Else
            Me.sreReportDocument.PageCount = 1 + Me._testReports.Count
        End If
        Me.sreReportDocument.Print(preview)
    End Sub

    ''' <summary> Print the report.</summary>
    ''' <param name="preview">If true, the report is displayed in a preview window.</param>
    ''' <param name="printerName"></param>
    Public Sub Print(ByVal preview As Boolean, ByVal printerName As String)
        If Printing.PrinterSettings.InstalledPrinters.Count <= 0 Then
            Me.StatusMessage = "Windows reports no installed printers on this machine."
            Gopher.LogShowWarning(Me.StatusMessage)
            Return
        End If
        ' The name is kept for the report document that Print(preview) builds.
        Me._printerName = printerName
        Me.Print(preview)
    End Sub

    ''' <summary> Print the report.</summary>
    ''' <param name="preview">If true, the report is displayed in a preview window.</param>
    ''' <param name="ownerForm">The form that will own the dialog boxes.</param>
    Public Sub Print(ByVal ownerForm As Form, ByVal preview As Boolean)
        If Printing.PrinterSettings.InstalledPrinters.Count <= 0 Then
            Me.StatusMessage = "Windows reports no installed printers on this machine."
            Gopher.LogShowWarning(Me.StatusMessage)
            Return
        End If
        ' The printer check runs first, so a null owner form does not throw when no printers are
        ' installed.
        If ownerForm Is Nothing Then Throw New ArgumentNullException("ownerForm")
        ' Storing the owner form is what makes the begin and end handlers switch the wait cursor
        ' on and off.
        Me._ownerForm = ownerForm
        Me.Print(preview)
    End Sub

    ''' <summary> Print the report.</summary>
    ''' <param name="preview">If true, the report is displayed in a preview window.</param>
    ''' <param name="printerName"></param>
    ''' <param name="ownerForm">The form that will own the dialog boxes.</param>
    Public Sub Print(ByVal ownerForm As Form, ByVal preview As Boolean, ByVal printerName As String)
        If Printing.PrinterSettings.InstalledPrinters.Count <= 0 Then
            Me.StatusMessage = "Windows reports no installed printers on this machine."
            Gopher.LogShowWarning(Me.StatusMessage)
            Return
        End If
        If ownerForm Is Nothing Then Throw New ArgumentNullException("ownerForm")
        Me._ownerForm = ownerForm
        ' This overload passes on to the printer name overload, which ends in Print(preview), so
        ' the same printer check runs at each level.
        Me.Print(preview, printerName)
    End Sub

#End Region

#Region " PROPERTIES "

    ''' <summary> Report at the specified [index].</summary>
    Default Friend ReadOnly Property ReportAt(ByVal index As Integer) As TestReport
        Get
            ' Index range is not checked here, so an index outside the list fails in the ArrayList
            ' itself.
            If Me._testReports Is Nothing Then
                Throw New System.ArgumentException("Test Reports not specified.")
            End If
            Return CType(Me._testReports(index), TestReport)
        End Get
    End Property

    ''' <summary> Returns true if using meta data.</summary>
    Public Property UsingMetadata() As Boolean
        Get
            Return Me._usingMetadata
        End Get
        Set(ByVal Value As Boolean)
            Me._usingMetadata = Value
        End Set
    End Property

#End Region

#Region " PRIVATE "

    ''' <summary> Occurs when the report ends.</summary>
    Public Event ReportEnd( _
        ByVal sender As Object, _
        ByVal e As Drawing.Reporting.ReportPageEventArgs)

    ''' <summary> Occurs when report produces a new page.</summary>
    ''' <remarks> Handles the event when starting the new page.</remarks>
    Public Event ReportPageStated( _
        ByVal sender As Object, _
        ByVal e As Drawing.Reporting.ReportPageEventArgs)

    ''' <summary> The report document.</summary>
    Private WithEvents sreReportDocument As Drawing.Reporting.ReportDocument
    ''' <summary>
    ''' Set once Dispose has run, so a second call skips the release steps.
    ''' </summary>
    Private disposed As Boolean

    ''' <summary> Close the file after it is read.</summary>
    Private _isRetrieveDiskData As Boolean

    ''' <summary> True if using meta data.</summary>
    Private _usingMetadata As Boolean
    ''' <summary>
    ''' Set only by the overloads that take an owner form and never cleared, so later calls keep the
    ''' cursor behaviour.
    ''' </summary>
    Private _ownerForm As Form

    ''' <summary> The printer named by the printer name overloads; Nothing prints to the default printer.</summary>
    Private _printerName As String

    'create a list of the test array
    Private _testReports As ArrayList

    'all pages prepared in advanced will have these headings.
    Private facilityHeading As Heading, fileNameHeading As Heading, titleHeading As Heading, subTitleHeading As Heading

    'create all headings
    Private Sub prepareHeadings(ByVal sreReportDocument As Drawing.Reporting.ReportDocument)

        ' Headings that are not changed later stay in this local variable; the ones that change
        ' per page are kept in fields.
        Dim newHeading As Heading
        Dim headingText As String = String.Empty

        'add heading.  
        '  IsDate causes it to print the date
        '  JustifyText will cause justified text to contain heading RightMargin and LftMargin well.
        '  Font is modified to build a font which we are sure is available for all systems

        ' Prepaire the date.
        headingText = Gopher.SrePlusGleTitle + " {0}"
        ' The {0} placeholder is where the date goes, because the heading is marked IsDate.
        newHeading = sreReportDocument.AddHeading(headingText, HeadingType.Date)
        newHeading.IsDate = True
        newHeading.Appearance.Justification = LineJustification.Right

        ' add Facility Heading
        headingText = Gopher.Organization.Name
        Me.facilityHeading = sreReportDocument.AddHeading(headingText, HeadingType.Date)
        Me.facilityHeading.Appearance.Justification = Drawing.Reporting.LineJustification.Left
        Me.facilityHeading.Visible = True

        ' add title heading
        If Gopher.Licenser.LicensedToGle Then
            headingText = "GLE/SRE Test Report"
        Else
            headingText = "SRE Test Report"
        End If
        Me.titleHeading = sreReportDocument.AddHeading(headingText, HeadingType.Title)
        Me.titleHeading.Appearance.Justification = Drawing.Reporting.LineJustification.Centered
        ' The title keeps its default font family but is set to 14 point, bold and underlined.
        Me.titleHeading.Appearance.Font = New Font(Me.titleHeading.Appearance.Font.FontFamily, 14, FontStyle.Bold Or FontStyle.Underline)
        Me.titleHeading.Appearance.Brush = Brushes.DarkBlue

        ' add sub title heading
        Me.subTitleHeading = sreReportDocument.AddHeading(String.Empty, HeadingType.Subtitle)
        Me.subTitleHeading.Appearance.Justification = Drawing.Reporting.LineJustification.Centered
        ' The subtitle takes the title's font family at 12 point bold, so both lines share one
        ' family.
        Me.subTitleHeading.Appearance.Font = New Font(Me.titleHeading.Appearance.Font.FontFamily, 12, FontStyle.Bold)
        Me.subTitleHeading.Appearance.Brush = Brushes.DarkBlue

        ' add copyright heading
        headingText = "Copyright © 1997-2006 by Example Metering Company"
        newHeading = sreReportDocument.AddHeading(headingText, HeadingType.Copyright)
        newHeading.Appearance.Justification = LineJustification.Left

        'add footing.  
        '  IsPage causes it to print the page number
        '  JustifyText will cause justified text to contain heading RightMargin and LftMargin well.
        '  Font is modified to build a font which we are sure is available for all systems
        headingText = "Page {0} of {1}"
        ' Marking the footer as page and page count fills {0} with the current page and {1} with
        ' the total, so the cover of a two-report job reads Page 1 of 3.
        newHeading = sreReportDocument.AddHeading(headingText, HeadingType.Footer)
        newHeading.IsPage = True
        newHeading.IsPageCount = True
        newHeading.Appearance.Justification = LineJustification.Right
        newHeading.Visible = True

        ' add File Name Heading
        headingText = String.Empty
        ' The file name footer starts empty and is set to each report's file path as its page is
        ' printed.
        Me.fileNameHeading = sreReportDocument.AddHeading(headingText, HeadingType.Footer)
        Me.fileNameHeading.Appearance.Justification = Drawing.Reporting.LineJustification.Left
        ' The footer keeps its font family but drops to 8 point so long file paths fit.
        Me.fileNameHeading.Appearance.Font = New Font(Me.fileNameHeading.Appearance.Font.FontFamily, 8)
        Me.fileNameHeading.Visible = True

    End Sub

    ''' <summary> Prints the main body.</summary>
    Private Shared Sub printBody(ByVal e As Drawing.Reporting.ReportPageEventArgs)

        ' A null event argument draws nothing rather than throwing.
        If e Is Nothing Then Return

        Dim lineHeight As Single = 2 * TestReport.RowHeight
        ' The value is half the margin width, measured from the left margin.
        Dim tabWidth As Single = e.MarginBounds.Width / 2
        Dim leftTab As Single = e.MarginBounds.Left + tabWidth
        Dim pageTop As Single = e.PageSettings.Margins.Top
        Dim leftMargin As Single = e.MarginBounds.Left
        ' Organization lines are indented 100 units from the left margin so they line up after the
        ' Organization caption.
        Dim leftTextMargin As Single = e.MarginBounds.Left + 100
        lineHeight = 1 * TestReport.RowHeight
        Dim tb As TextBox
        ' The caption box spans the full width with an empty body, and the organization name is
        ' then drawn on the same row in an indented box.
        tb = New TextBox(New RectangleF(leftMargin, pageTop, e.MarginBounds.Width, lineHeight))
        tb.Caption.Text = "Organization: "
        tb.BodyText.Text = String.Empty
        tb.PageNumber = 1 : tb.Write(e)
        tb = New TextBox(New RectangleF(leftTextMargin, pageTop, e.MarginBounds.Width, lineHeight))
        tb.Caption.Text = String.Empty
        tb.BodyText.Text = Gopher.Organization.Name
        tb.PageNumber = 1 : tb.Write(e)
        ' Each row moves down by one line height plus one row space.
        pageTop += lineHeight + TestReport.RowSpace
        tb = New TextBox(New RectangleF(leftTextMargin, pageTop, e.MarginBounds.Width, lineHeight))
        tb.Caption.Text = String.Empty
        tb.BodyText.Text = Gopher.Organization.Address
        tb.PageNumber = 1 : tb.Write(e)
        pageTop += lineHeight + TestReport.RowSpace
        tb = New TextBox(New RectangleF(leftTextMargin, pageTop, e.MarginBounds.Width, lineHeight))
        tb.Caption.Text = String.Empty
        tb.BodyText.Text = String.Format(Gopher.CultureInfo, "{0}, {1} {2}", _
            Gopher.Organization.City, Gopher.Organization.State, Gopher.Organization.ZipCode)
        tb.PageNumber = 1 : tb.Write(e)
        ' An extra row space is added here to separate the organization block from the next group.
        pageTop += lineHeight + TestReport.RowSpace + TestReport.RowSpace
        tb = New TextBox(New RectangleF(e.MarginBounds.Left, pageTop, e.MarginBounds.Width, lineHeight))
        tb.Caption.Text = "Run By: "
        tb.BodyText.Text = Gopher.User.Name & "; " & Gopher.User.Id
        tb.PageNumber = 1 : tb.Write(e)
        pageTop += lineHeight + TestReport.RowSpace + TestReport.RowSpace
        tb = New TextBox(New RectangleF(e.MarginBounds.Left, pageTop, e.MarginBounds.Width, lineHeight))
        tb.Caption.Text = "Date: "
        tb.BodyText.Text = Gopher.Test.StartTime.ToLongDateString
        tb.PageNumber = 1 : tb.Write(e)
        pageTop += lineHeight + TestReport.RowSpace + TestReport.RowSpace
        tb = New TextBox(New RectangleF(e.MarginBounds.Left, pageTop, e.MarginBounds.Width, lineHeight))
        tb.Caption.Text = "Station: "
        tb.BodyText.Text = Gopher.Station.Name
        tb.PageNumber = 1 : tb.Write(e)
        pageTop += lineHeight + TestReport.RowSpace
        ' Station details are indented 25 units and made 25 units narrower so the box still ends
        ' at the right margin.
        tb = New TextBox(New RectangleF(e.MarginBounds.Left + 25, pageTop, e.MarginBounds.Width - 25, lineHeight))
        tb.Caption.Text = "Number: "
        tb.BodyText.Text = Gopher.Station.Number
        tb.PageNumber = 1 : tb.Write(e)
        ' Location lines print only when they have text: with both present they are labelled
        ' Location 1 and Location 2, and with only the second present it is labelled just
        ' Location.
        If Gopher.Station.LocationOne.Length > 0 Then
            pageTop += lineHeight + TestReport.RowSpace
            tb = New TextBox(New RectangleF(e.MarginBounds.Left + 25, pageTop, e.MarginBounds.Width - 25, lineHeight))
            tb.Caption.Text = "Location 1: "
            tb.BodyText.Text = Gopher.Station.LocationOne
            tb.PageNumber = 1 : tb.Write(e)
            If Gopher.Station.LocationTwo.Length > 0 Then
                pageTop += lineHeight + TestReport.RowSpace
                tb = New TextBox(New RectangleF(e.MarginBounds.Left + 25, pageTop, e.MarginBounds.Width - 25, lineHeight))
                tb.Caption.Text = "Location 2: "
                tb.BodyText.Text = Gopher.Station.LocationTwo
                tb.PageNumber = 1 : tb.Write(e)
            End If
        ElseIf Gopher.Station.LocationTwo.Length > 0 Then
            pageTop += lineHeight + TestReport.RowSpace
            tb = New TextBox(New RectangleF(e.MarginBounds.Left + 25, pageTop, e.MarginBounds.Width - 25, lineHeight))
            tb.Caption.Text = "Location: "
            tb.BodyText.Text = Gopher.Station.LocationTwo
            tb.PageNumber = 1 : tb.Write(e)
        End If
        pageTop += lineHeight + TestReport.RowSpace + TestReport.RowSpace
        tb = New TextBox(New RectangleF(e.MarginBounds.Left, pageTop, e.MarginBounds.Width, lineHeight))
        tb.Caption.Text = "Meter Number: "
        tb.BodyText.Text = Gopher.Meter.Number
        tb.PageNumber = 1 : tb.Write(e)
        pageTop += lineHeight + TestReport.RowSpace
        tb = New TextBox(New RectangleF(e.MarginBounds.Left, pageTop, e.MarginBounds.Width, lineHeight))
        tb.Caption.Text = "Piping System: "
        ' The doubled quote puts an inch mark after the size, so a size of 2 reads Single 2" meter
        ' tube.
        tb.BodyText.Text = String.Format(Gopher.CultureInfo, "Single {0}"" meter tube", Gopher.Meter.Size)
        tb.PageNumber = 1 : tb.Write(e)
        pageTop += lineHeight + TestReport.RowSpace
        tb = New TextBox(New RectangleF(e.MarginBounds.Left, pageTop, e.MarginBounds.Width, lineHeight))
        tb.Caption.Text = "Average Flow: "
        tb.BodyText.Text = String.Format(Gopher.CultureInfo, "{0} {1} Natural Gas", _
            Gopher.Meter.FlowCaption, Gopher.Units.UserFlowCaption)
        tb.PageNumber = 1 : tb.Write(e)
        pageTop += lineHeight + TestReport.RowSpace
        tb = New TextBox(New RectangleF(e.MarginBounds.Left, pageTop, e.MarginBounds.Width, lineHeight))
        tb.Caption.Text = "Average DP: "
        tb.BodyText.Text = String.Format(Gopher.CultureInfo, "{0} PSIG", Gopher.Meter.DP)
        tb.PageNumber = 1 : tb.Write(e)
        pageTop += lineHeight + TestReport.RowSpace
        ' The pulsation box grows by one row for every full 50 characters, so a 120 character
        ' description gets 1 + 120 \ 50 = 3 rows.
        lineHeight = TestReport.RowHeight * (1 + Gopher.Meter.PulsationDescription.Length \ 50)
        tb = New TextBox(New RectangleF(e.MarginBounds.Left, pageTop, e.MarginBounds.Width, lineHeight))
        tb.Caption.Text = "Pulsation: "
        tb.BodyText.Text = Gopher.Meter.PulsationDescription
        tb.PageNumber = 1 : tb.Write(e)

        ' back to normal
        lineHeight = 1 * TestReport.RowHeight
    End Sub

    Private Sub sreReportDocument_ReportBegin(ByVal sender As Object, ByVal e As Drawing.Reporting.ReportPageEventArgs) Handles sreReportDocument.ReportBegin
        If Not Me._ownerForm Is Nothing Then
            ' The wait cursor is set only when an owner form was given, and the ReportEnd handler
            ' restores it under the same condition.
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        End If
        Dim report As Drawing.Reporting.ReportDocument = CType(sender, Drawing.Reporting.ReportDocument)
        ' The default text boxes are turned back on at the start of every run.
        report.SuppressDefaultTextBoxes = False
        If Gopher.Licenser.LicensedToGle Then
            ' The title and subtitle are reset here because the page handler overwrites them with
            ' per-report text during the previous run.
            Me.titleHeading.Appearance.Text = "GLE/SRE Test Report"
        Else
            Me.titleHeading.Appearance.Text = "SRE Test Report"
        End If

        Me.subTitleHeading.Appearance.Text = String.Empty
    End Sub

    Private Sub sreReportDocument_PrintPageBodyStart(ByVal sender As Object, ByVal e As Drawing.Reporting.ReportPageEventArgs) Handles sreReportDocument.PrintPageBodyStart

        ' handle report page stated event.
        RaiseEvent ReportPageStated(Me, e)

        Dim pageNumber As Integer = e.PageNumber
        Dim report As TestReport

        ' Page 1 is always the cover page drawn by printBody, whatever reports are held.
        If e.PageNumber = 1 Then
            ' print the main report.
            printBody(e)
            ' More pages follow while the current page is below the count set in Print, so page 1
            ' of 3 sets it to True.
            e.HasMorePages = e.PageCount > e.PageNumber
            ' allow the header to be visible.
            Me.titleHeading.Visible = True

        ElseIf e.PageNumber >= 2 Then

            ' Report pages are offset by the cover page, so page 2 draws the report at index 0 and
            ' page 3 the report at index 1.
            e.HasMorePages = e.PageCount > e.PageNumber
            pageNumber = e.PageNumber - 1
            If Not Me._testReports Is Nothing AndAlso Me._testReports.Count >= pageNumber Then
                report = Me.ReportAt(pageNumber - 1)

                ' The footer shows the path of the report drawn on this page, and it is set before
                ' the report draws its own body.
                Me.fileNameHeading.Appearance.Text = report.FilePathName

                ' handle reading files etc.
                report.OnPrintPageBodyStart(e)
            End If
        End If

        ' The title and subtitle come from the report drawn on this page (the first on the cover),
        ' set after its body has read its file, since the reports share the test's protocol.
        ' Checking PageNumber above zero keeps the index from going below zero.
        If Not Me._testReports Is Nothing AndAlso Me._testReports.Count >= pageNumber AndAlso e.PageNumber > 0 Then
            report = Me.ReportAt(pageNumber - 1)
            Me.titleHeading.Appearance.Text = report.Protocol.ConfigName
            Me.subTitleHeading.Appearance.Text = String.Format(Gopher.CultureInfo, "Station #{0}, Meter #{1}", _
                Gopher.Station.Number, Gopher.Meter.Number)
        End If
    End Sub

    ''' <summary> Indicates the end of the report.</summary>
    Private Sub sreReportDocument_ReportEnd(ByVal sender As Object, ByVal e As Drawing.Reporting.ReportPageEventArgs) Handles sreReportDocument.ReportEnd
        ' The cursor goes back to default only when an owner form was given, matching the wait
        ' cursor set in ReportBegin.
        If Not Me._ownerForm Is Nothing Then
            Cursor.Current = Windows.Forms.Cursors.Default
        End If
        ' Listeners get this report as the sender, not the underlying report document.
        RaiseEvent ReportEnd(Me, e)
    End Sub

#End Region

End Class

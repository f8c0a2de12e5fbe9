Imports mellarex.Configuration.IniSettings.Extensions
Imports mellarex.Drawing.Reporting
Imports mellarex.Support
Imports System.Drawing.Printing

''' <summary>
''' Provides the base functionality for implementing test reports.
''' </summary>
Public MustInherit Class TestReport
    Inherits BaseClass

    ''' <summary>
    ''' Provides the base functionality for implementing test reports.
    ''' </summary>
    Protected Sub New(ByVal filePathName As String, ByVal retrieveDiskData As Boolean, ByVal protocol As Protocol, ByVal usingMetadata As Boolean)

        ' The file path is passed to the base as the instance name and is read back through
        ' FilePathName.
        MyBase.New(filePathName)
        Me._isRetrieveDiskData = retrieveDiskData
        Me._protocol = protocol
        Me._usingMetadata = usingMetadata

    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If Not Me.disposed Then
                If disposing Then
                    GC.SuppressFinalize(Me)
                End If
                ' Indicate that the instance has been disposed.
                Me.disposed = True
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private disposed As Boolean

#Region " TEXT BOX "

    ''' <summary>
    ''' This is shared, so a new value applies to every report instance.
    ''' </summary>
    Private Shared _rowHeight As Single = 15
    Public Shared Property RowHeight() As Single
        Get
            Return TestReport._rowHeight
        End Get
        Set(ByVal Value As Single)
            TestReport._rowHeight = Value
        End Set
    End Property

    ''' <summary>
    ''' Vertical gap added after the one-row title box; it is shared like RowHeight.
    ''' </summary>
    Private Shared _rowSpace As Single = 5
    Public Shared Property RowSpace() As Single
        Get
            Return TestReport._rowSpace
        End Get
        Set(ByVal Value As Single)
            TestReport._rowSpace = Value
        End Set
    End Property

#End Region

#Region " MEMBERS "

    ''' <summary>
    ''' Gets the name of the file for creating this report text.
    ''' </summary>
    Public ReadOnly Property FilePathName() As String
        Get
            Return MyBase.InstanceName
        End Get
    End Property

    Private _isRetrieveDiskData As Boolean
    ''' <summary>
    ''' Gets or sets the by default retrieve measurement data from the file.
    ''' </summary>
    Public Property IsRetrieveDiskData() As Boolean
        Get
            Return _isRetrieveDiskData
        End Get
        Set(ByVal Value As Boolean)
            _isRetrieveDiskData = Value
        End Set
    End Property

    Private _usingMetadata As Boolean
    ''' <summary>
    ''' Gets or sets the by default retrieve meta data from the file.
    ''' </summary>
    Public Property UsingMetadata() As Boolean
        Get
            Return _usingMetadata
        End Get
        Set(ByVal Value As Boolean)
            _usingMetadata = Value
        End Set
    End Property

    ''' <summary>
    ''' PrintBody copies this onto every text box it writes.
    ''' </summary>
    Private _pageNumber As Integer
    ''' <summary>
    ''' Gets or sets the by default page number for printing this report.
    ''' </summary>
    Public Property PageNumber() As Integer
        Get
            Return _pageNumber
        End Get
        Set(ByVal Value As Integer)
            _pageNumber = Value
        End Set
    End Property

    Private _protocol As Sre.Protocol
    ''' <summary>
    ''' Gets or sets theby default settings for successfully.
    ''' testing the CUT.
    ''' </summary>
    Public Property Protocol() As Sre.Protocol
        Get
            Return _protocol
        End Get
        Set(ByVal Value As Sre.Protocol)
            _protocol = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the vertical position of the next row on the page; PrintBody resets it and then
    ''' advances it.
    ''' </summary>
    Private _rowTop As Single
    Protected Property RowTop() As Single
        Get
            Return _rowTop
        End Get
        Set(ByVal Value As Single)
            _rowTop = Value
        End Set
    End Property

#End Region

#Region " GENERAL REPORT MEMBERS "

    ''' <summary>
    ''' Prints the report body.
    ''' </summary>
    Protected Overridable Sub PrintBody(ByVal e As ReportPageEventArgs)
        ' Returns without printing when no page arguments are given.
        If e Is Nothing Then Return
        Dim rowSpacing As Single = 2 * RowHeight
        Dim leftColumnStartX As Single = e.MarginBounds.Width / 2
        ' This is computed before the metadata step below changes the active file, so the
        ' measurement data are still read when a different file was active beforehand.
        Dim doRead As Boolean = Me.IsRetrieveDiskData AndAlso Not mellarex.Support.Text.Manager.AreEqual(Gopher.SreFileManager.ActiveFilePathName, Me.FilePathName, Gopher.CultureInfo)

        If Me.UsingMetadata Then
            ' Makes this report's file active before its shared metadata are read.
            Gopher.SreFileManager.ActiveFilePathName = Me.FilePathName
            Gopher.SreFileManager.ReadMetafile()
        End If

        If doRead Then
            Gopher.SreFileManager.ActiveFilePathName = Me.FilePathName
            ' Reads the measurement data of this report's file, and is skipped when that file
            ' was already active.
            Gopher.SreFileManager.Read(True)
        End If

        ' The first row starts one row height below the top margin, so with the default 15 and
        ' a top margin of 100 it sits at 115.
        Me.RowTop = e.PageSettings.Margins.Top + TestReport.RowHeight

        rowSpacing = 1 * RowHeight
        ' The title box spans the full margin width and is one row high.
        Dim textBox As New TextBox(New RectangleF(e.MarginBounds.Left, Me.RowTop, e.MarginBounds.Width, rowSpacing))
        textBox.Caption.Text = "Test: "
        textBox.BodyText.Text = Gopher.Test.Title
        textBox.PageNumber = Me.PageNumber
        textBox.Write(e)

        ' Advances by the row height plus RowSpace, which is 20 units with the defaults.
        Me.RowTop = Me.RowTop + (rowSpacing + TestReport.RowSpace)

        ' Reserves one row plus one more for each full 50 characters of details, using integer
        ' division: 120 characters give 1 + 2 = 3 rows, which is 45 units at the default
        ' height.
        rowSpacing = RowHeight * (1 + Gopher.Test.Details.Length \ 50)
        textBox = New TextBox(New RectangleF(e.MarginBounds.Left, Me.RowTop, e.MarginBounds.Width, rowSpacing))
        textBox.Caption.Text = "Details: "
        textBox.BodyText.Text = Gopher.Test.Details
        textBox.PageNumber = Me.PageNumber
        ' Advances by the height that Write returns, so the next row follows the box as it was
        ' actually drawn and not the reserved estimate.
        Me.RowTop = Me.RowTop + textBox.Write(e).Height

    End Sub

    ''' <summary>
    ''' Prints the start of a report.
    ''' </summary>
    Public Overridable Sub OnReportBegin(ByVal e As ReportPageEventArgs)

    End Sub

    ''' <summary>
    ''' Handles the printing of a page body start event.
    ''' </summary>
    Public Overridable Sub OnPrintPageBodyStart(ByVal e As ReportPageEventArgs)
        If e Is Nothing Then Return
        ' Derived reports change the body by overriding PrintBody, which this handler calls at
        ' the start of every page body.
        Me.PrintBody(e)

    End Sub

    ''' <summary>
    ''' Empty hook that derived reports can override to finish a report.
    ''' </summary>
    Public Overridable Sub OnReportEnd(ByVal e As ReportPageEventArgs)

    End Sub

#End Region

End Class

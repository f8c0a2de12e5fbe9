''' <summary>
''' Gauge line error report.
''' </summary>
Public Class GleTestReport
    Inherits TestReport

    ''' <summary>
    ''' Class contructor..
    ''' </summary>
    ''' <param name="filePathName">Specifies the file nam</param>
    ''' <param name="retrieveDiskData">Specifies retrieving data from disk</param>
    ''' <remarks>
    ''' </remarks>
    Public Sub New(ByVal filePathName As String, ByVal retrieveDiskData As Boolean, _
                       ByVal protocol As Protocol, ByVal usingMetadata As Boolean)
        ' Passes every argument straight to the base TestReport constructor; this class adds no
        ' state of its own beyond the dispose flag and the chart layout fields.
        MyBase.New(filePathName, retrieveDiskData, protocol, usingMetadata)
    End Sub

#Region " I Disposable Support "

    ' To detect redundant calls
    Private disposed As Boolean

    ''' <summary>
    '''    Releases the unmanaged resources used by the
    '''    Release and optionally releases the managed resources
    ''' </summary>
    ''' <param name = "disposing">
    '''    True to release both managed and unmanaged
    '''    resources; False to release only unmanaged
    '''    resources.
    ''' </param>
    ''' <remarks>
    '''   Executes in two distinct scenarios.
    '''   <para>If disposing equals true, the method has
    '''     been called directly or indirectly by a user's
    '''     code and managed and unmanaged resources can  
    '''     be disposed.</para>
    '''   <para>if disposing equals false, the method has 
    '''     been called by the runtime from inside the
    '''     finalizer and you should not reference other
    '''     objects Only unmanaged resources can be disposed.</para>
    ''' </remarks>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        ' The Finally block makes the base Dispose run on every call, including repeated ones,
        ' even though the local work below is guarded to run once.
        Try
            If Not disposed Then

                ' SuppressFinalize is only called on the explicit dispose path (disposing True),
                ' not when called from a finalizer.
                If disposing Then System.GC.SuppressFinalize(Me)
                ' Set after the work so that a second Dispose call skips this block and goes
                ' straight to the base class.
                disposed = True
            End If

        Finally
            ' Call the base class implementation.
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region

#Region " REPORT "

    ''' <summary>
    ''' Chart rectangles are written by arrangeCharts and read by PrintBody when it draws the
    ''' charts; a box keeps its last value if its chart is hidden, but PrintBody only uses a box
    ''' whose chart is visible.
    ''' </summary>
    Dim _dpChartBox As RectangleF
    Dim _gleChartBox As RectangleF
    ''' <summary>
    ''' Top of the chart area, set in PrintBody two row heights below the top of the last text row.
    ''' </summary>
    Dim _topChartArea As Single

    ''' <summary>
    ''' Splits the page below the text rows between the DP chart and the GLE chart, based on which
    ''' of the two panes are visible. It moves the shared RowTop down as it places each box.
    ''' </summary>
    Private Sub arrangeCharts(ByVal top As Single, ByVal e As mellarex.Drawing.Reporting.ReportPageEventArgs)

        ' sub divides the body at mid way if two charts are pointers.
        ' first calculate the chart width:
        Dim width As Single = e.MarginBounds.Width

        ' set the top of the chart area.
        RowTop = top

        ' calculate the chart height.  Note that this is affected by the number of charts.
        Dim height As Single
        ' get the height
        If Gopher.DPChart.ChartPane.Visible AndAlso Gopher.GleChart.ChartPane.Visible Then
            ' Both charts visible: the space from RowTop to the bottom margin, less one row
            ' height, is halved. For example, margin top 100, height 900, RowTop 600 and RowHeight
            ' 20 give (1000 - 600 - 20) / 2 = 190 per chart.
            height = (e.MarginBounds.Top + e.MarginBounds.Height - RowTop - TestReport.RowHeight) / 2
        ElseIf Gopher.DPChart.ChartPane.Visible OrElse Gopher.GleChart.ChartPane.Visible Then
            ' Only one chart is visible, so it gets all the space from RowTop to the bottom
            ' margin; with the numbers above that is 400.
            height = (e.MarginBounds.Top + e.MarginBounds.Height) - RowTop
        Else
            ' Neither chart is visible, so no box is set; PrintBody checks the same visibility
            ' flags and prints no chart.
            Exit Sub
        End If

        ' The DP chart always takes the upper slot, so the GLE chart moves up to RowTop when it is
        ' the only one shown.
        If Gopher.DPChart.ChartPane.Visible Then

            ' adjust the area for the chart.
            Me._dpChartBox = New RectangleF(e.MarginBounds.Left, RowTop, width, height)

            ' allow room for each chart
            RowTop += height + TestReport.RowSpace
        End If

        ' The GLE chart is placed last, so RowTop is not advanced past it.
        If Gopher.GleChart.ChartPane.Visible Then

            ' adjust the area for the chart.
            Me._gleChartBox = New RectangleF(e.MarginBounds.Left, RowTop, width, height)

        End If

    End Sub

    ' prints the test body
    Protected Overrides Sub PrintBody(ByVal e As mellarex.Drawing.Reporting.ReportPageEventArgs)

        Dim rowColumnHeight As Single = 2 * TestReport.RowHeight
        Dim textWidth As Single = e.MarginBounds.Width / 2
        Dim right As Single = e.MarginBounds.Left + textWidth
        ' The base class prints the common body first and leaves RowTop below its output; the rows
        ' here continue from that point.
        MyBase.PrintBody(e)
        MyBase.RowTop += TestReport.RowSpace

        ' print leader data

        rowColumnHeight = 1 * TestReport.RowHeight
        ' Each row is a pair of caption/value boxes: the left column starts at the left margin and
        ' the right column starts half the margin width further right. Each box also gets the
        ' report's page number.
        Dim rectangle As RectangleF = New RectangleF(e.MarginBounds.Left, MyBase.RowTop, textWidth, rowColumnHeight)
        Dim box As New mellarex.Drawing.Reporting.TextBox(rectangle)
        box.Caption.Text = "Direct Mount DP [In H2O]: "
        box.BodyText.Text = Gopher.Test.DirectMountSensor.AveragedDPCaption
        box.PageNumber = MyBase.PageNumber
        box.Write(e)
        rectangle = New RectangleF(right, MyBase.RowTop, textWidth, rowColumnHeight)
        box = New mellarex.Drawing.Reporting.TextBox(rectangle)
        box.Caption.Text = "Average Gauge Line Error: "
        box.BodyText.Text = Gopher.Test.PercentGleCaption
        box.PageNumber = MyBase.PageNumber
        box.Write(e)

        ' RowTop moves down one row height plus RowSpace before each new pair of boxes.
        MyBase.RowTop += rowColumnHeight + TestReport.RowSpace
        rectangle = New RectangleF(e.MarginBounds.Left, MyBase.RowTop, textWidth, rowColumnHeight)
        box = New mellarex.Drawing.Reporting.TextBox(rectangle)
        box.Caption.Text = "Remote Mount DP [In H2O]: "
        box.BodyText.Text = Gopher.Test.RemoteMountSensor.AveragedDPCaption
        box.PageNumber = MyBase.PageNumber
        box.Write(e)
        rectangle = New RectangleF(right, MyBase.RowTop, textWidth, rowColumnHeight)
        box = New mellarex.Drawing.Reporting.TextBox(rectangle)
        ' The flow captions show the user's selected flow unit, while the DP captions on these
        ' rows name In H2O directly.
        box.Caption.Text = String.Format(Gopher.CultureInfo, "Annual GLE Flow [{0}]: ", Gopher.Units.UserFlowCaption())
        box.BodyText.Text = Gopher.Test.AnnualGleFlowCaption
        box.PageNumber = MyBase.PageNumber
        box.Write(e)

        MyBase.RowTop += rowColumnHeight + TestReport.RowSpace
        rectangle = New RectangleF(e.MarginBounds.Left, MyBase.RowTop, textWidth, rowColumnHeight)
        box = New mellarex.Drawing.Reporting.TextBox(rectangle)
        box.Caption.Text = String.Format(Gopher.CultureInfo, "Average GLE DP [{0}]: ", "In H2O")
        box.BodyText.Text = Gopher.Test.AverageGleDPCaption
        box.PageNumber = MyBase.PageNumber
        box.Write(e)
        rectangle = New RectangleF(right, MyBase.RowTop, textWidth, rowColumnHeight)
        box = New mellarex.Drawing.Reporting.TextBox(rectangle)
        box.Caption.Text = "Annual GLE Cost: "
        box.BodyText.Text = Gopher.Test.AnnualGleCostCaption
        box.PageNumber = MyBase.PageNumber
        box.Write(e)

        MyBase.RowTop += rowColumnHeight + TestReport.RowSpace
        rectangle = New RectangleF(e.MarginBounds.Left, MyBase.RowTop, textWidth, rowColumnHeight)
        box = New mellarex.Drawing.Reporting.TextBox(rectangle)
        box.Caption.Text = String.Format(Gopher.CultureInfo, "Direct Mount Flow [{0}]: ", Gopher.Units.UserFlowCaption())
        box.BodyText.Text = Gopher.Test.DirectMountSensor.AverageFlowCaption
        box.PageNumber = MyBase.PageNumber
        box.Write(e)
        rectangle = New RectangleF(right, MyBase.RowTop, textWidth, rowColumnHeight)
        box = New mellarex.Drawing.Reporting.TextBox(rectangle)
        ' The gas price is always shown per MCF, whatever flow unit the user has selected.
        box.Caption.Text = String.Format(Gopher.CultureInfo, "Base Price Per {0}: ", VolumeUnit.MCF)
        box.BodyText.Text = Gopher.Station.GasPriceCaption
        box.PageNumber = MyBase.PageNumber
        box.Write(e)

        MyBase.RowTop += rowColumnHeight + TestReport.RowSpace
        rectangle = New RectangleF(e.MarginBounds.Left, MyBase.RowTop, textWidth, rowColumnHeight)
        box = New mellarex.Drawing.Reporting.TextBox(rectangle)
        box.Caption.Text = String.Format(Gopher.CultureInfo, "Remote Mount Flow [{0}]: ", Gopher.Units.UserFlowCaption())
        box.BodyText.Text = Gopher.Test.RemoteMountSensor.AverageFlowCaption
        box.PageNumber = MyBase.PageNumber
        box.Write(e)
        rectangle = New RectangleF(right, MyBase.RowTop, textWidth, rowColumnHeight)
        box = New mellarex.Drawing.Reporting.TextBox(rectangle)
        box.Caption.Text = String.Format(Gopher.CultureInfo, "GLE Flow {0}: ", Gopher.Units.UserFlowCaption())
        box.BodyText.Text = Gopher.Test.AverageGleFlowCaption
        box.PageNumber = MyBase.PageNumber
        box.Write(e)

        ' arrange the chart boxes
        Me._topChartArea = MyBase.RowTop + TestReport.RowHeight + TestReport.RowHeight
        ' RowTop was not advanced past the last text row, so adding two row heights clears that
        ' row and leaves one blank row above the charts.
        Me.arrangeCharts(Me._topChartArea, e)

        ' print the gauge line error charts.
        If Gopher.DPChart.ChartPane.Visible Then
            ' Each visible chart calls UpdateData before Print draws it into the rectangle
            ' arrangeCharts set for it.
            Gopher.DPChart.UpdateData()
            Gopher.DPChart.ChartPane.Print(e.Graphics, Me._dpChartBox)
        End If

        If Gopher.GleChart.ChartPane.Visible Then
            Gopher.GleChart.UpdateData()
            Gopher.GleChart.ChartPane.Print(e.Graphics, Me._gleChartBox)
        End If

    End Sub

    Public Overrides Sub OnReportBegin(ByVal e As mellarex.Drawing.Reporting.ReportPageEventArgs)
        ' With a null page argument the call returns without reaching the base class.
        If e Is Nothing Then Return
        MyBase.OnReportBegin(e)
    End Sub

    ''' <summary>
    ''' prints the body caption
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks>Use this method to modify the body start or start printing the body.</remarks>
    Public Overrides Sub OnPrintPageBodyStart(ByVal e As mellarex.Drawing.Reporting.ReportPageEventArgs)
        If e Is Nothing Then Return
        ' Only the page whose number matches this report's PageNumber gets the body start; other
        ' pages return here.
        If e.PageNumber <> MyBase.PageNumber Then Return
        MyBase.OnPrintPageBodyStart(e)
    End Sub

    Public Overrides Sub OnReportEnd(ByVal e As mellarex.Drawing.Reporting.ReportPageEventArgs)
        ' As in OnReportBegin, a null argument skips the base call.
        If e Is Nothing Then Return
        MyBase.OnReportEnd(e)
    End Sub

#End Region

End Class

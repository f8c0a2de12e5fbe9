Imports System.ComponentModel

Imports mellarex.Drawing
Imports mellarex.Drawing.Reporting
Imports TextBox = mellarex.Drawing.Reporting.TextBox


''' <summary>
''' Prints the square root error test report body after the base report's own body: four rows of
''' paired values in two half-width columns, optional rows describing the resonance filter, a
''' narrow table of per-segment errors along the right margin, and the scope and spectrum charts
''' below the values. The values come as ready-made captions from Gopher.Test.DirectMountSensor,
''' its Spectrum, Gopher.Units and Gopher.Station. RowTop is the shared vertical cursor. PrintBody
''' advances it row by row and records where the table and the charts start, and arrangeCharts
''' then sizes the chart boxes from that point down to the bottom margin.
''' </summary>
Public Class SreTestReport
  Inherits TestReport

#Region " CONSTRUCTION and CLEANUP "

  ''' <summary>
  ''' Passes all arguments unchanged to the TestReport constructor.
  ''' </summary>
  Public Sub New(ByVal filePathName As String, ByVal retrieveDiskData As Boolean, ByVal protocol As Protocol, ByVal usingMetadata As Boolean)
    MyBase.New(filePathName, retrieveDiskData, protocol, usingMetadata)
  End Sub

  ''' <summary> True to dispose the class for which this is a base class. </summary>
  Private disposed As Boolean

  ''' <summary>Disposes of the resources (other than memory) used by the class.</summary>
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' The disposed flag turns repeated calls into no-ops here, while the Finally block always
    ' hands the call on to the base class.
    Try
      If Not Me.disposed Then
        If disposing Then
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

  ''' <summary>
  ''' Arrange the chart printing.
  ''' </summary>
  ''' <param name="top">The top of the rectangle to print on.</param>
  ''' <remarks>Use this method to prevent re-arranging the charts during prints</remarks>
  Private Sub arrangeCharts(ByVal top As Single, ByVal e As mellarex.Drawing.Reporting.ReportPageEventArgs)

    ' Chart boxes take the left 550 units of the margin, stacked one above the other, from the
    ' given top down to the bottom margin.
    Dim chartsHeight As Single
    Dim barWidth As Single = 550

    Me.RowTop = top

    ' With both charts visible, the space below top, less one row height, is halved: with a
    ' margin from 100 to 1000, top 400 and RowHeight 20, each chart gets (1000 - 400 - 20) / 2 =
    ' 290, the scope at 400 and the spectrum at 690 plus RowSpace.
    If Gopher.ScopeChart.ChartPane.Visible AndAlso Gopher.SpectrumChart.ChartPane.Visible Then
      chartsHeight = (e.MarginBounds.Top + e.MarginBounds.Height - Me.RowTop - TestReport.RowHeight) / 2
    ElseIf Gopher.ScopeChart.ChartPane.Visible OrElse Gopher.SpectrumChart.ChartPane.Visible Then
      ' A single visible chart takes all the remaining height, 600 in the example above.
      chartsHeight = e.MarginBounds.Top + e.MarginBounds.Height - Me.RowTop
    Else
      ' With no chart visible, the boxes keep their previous values and PrintBody prints no
      ' chart.
      Return
    End If

    If Gopher.ScopeChart.ChartPane.Visible Then
      Me._scopeChartBox = New RectangleF(e.MarginBounds.Left, Me.RowTop, barWidth, chartsHeight)
      ' Moves the cursor below the scope box so that the spectrum box follows it.
      Me.RowTop = Me.RowTop + chartsHeight + TestReport.RowSpace
    End If

    If Gopher.SpectrumChart.ChartPane.Visible Then
      Me._spectrumChartBox = New RectangleF(e.MarginBounds.Left, Me.RowTop, barWidth, chartsHeight)
    End If

  End Sub

  ''' <summary>
  ''' Chart rectangles kept in fields so that arrangeCharts can set them and the Print calls in
  ''' PrintBody can use them.
  ''' </summary>
  Private _scopeChartBox As RectangleF

  Private _spectrumChartBox As RectangleF

  ''' <summary>
  ''' Prints the report body.
  ''' </summary>
  ''' <param name="e">Specifies the event arguments.</param>
  ''' <remarks>R8C0015.xlr
  ''' CELL LOCATION CONTENT DESCRIPTION
  ''' I61   =R10C2 SRE Value.
  ''' I62   =R11C2 Average Flow Value.
  ''' I63   =$B$56 SRE Flow Value.
  ''' I53   =R4C2 Maximum Amplitude.
  ''' M53   =r4c4 Maximum Amplitude Percent.
  ''' I54   =R5C2 Maximum Amplitude Volume.
  ''' M54   =R5C4 Maximum Amplitude Volume Percent.
  ''' I55   =R6C2 Maximum Amplitude DP.
  ''' M55   =R6C4 Maximum Amplitude DP Percent.
  ''' D100  =R100C2 Calculated SRE.
  ''' </remarks>
  Protected Overrides Sub PrintBody(ByVal e As mellarex.Drawing.Reporting.ReportPageEventArgs)

    ' This two-row height is replaced by a single row height before any box is printed.
    Dim boxHeight As Single = 2 * TestReport.RowHeight
    ' Values sit in two columns, each half the margin width; x2 is the left edge of the right
    ' column and x3 the left edge of the 100-wide segment table at the right margin.
    Dim barWidth As Single = e.MarginBounds.Width / 2
    Dim x2 As Single = e.MarginBounds.Left + barWidth
    Dim temp As TextBox
    Dim rect As RectangleF
    Dim labelWidth As Single = 100
    Dim x3 As Single = e.MarginBounds.Left + e.MarginBounds.Width - labelWidth

    ' The base body prints first and leaves RowTop below itself, where these rows start.
    MyBase.PrintBody(e)

    Me.RowTop += TestReport.RowSpace
    boxHeight = 1 * TestReport.RowHeight

    rect = New RectangleF(e.MarginBounds.Left, Me.RowTop, barWidth, boxHeight)
    temp = New TextBox(rect)
    temp.Caption.Text = "Average DP [In H2O]: "
    temp.BodyText.Text = Gopher.Test.DirectMountSensor.AveragedDPCaption()
    temp.PageNumber = Me.PageNumber
    temp.Write(e)

    rect = New RectangleF(x2, Me.RowTop, barWidth, boxHeight)
    temp = New TextBox(rect)
    temp.Caption.Text = "Average Square Root Error: "
    temp.BodyText.Text = Gopher.Test.DirectMountSensor.PercentSreCaption()
    temp.PageNumber = Me.PageNumber
    temp.Write(e)

    ' Each pair shares one row; the cursor moves down by a row height plus RowSpace after both
    ' halves are written.
    Me.RowTop += boxHeight + TestReport.RowSpace

    rect = New RectangleF(e.MarginBounds.Left, Me.RowTop, barWidth, boxHeight)
    temp = New TextBox(rect)
    temp.Caption.Text = String.Format(Gopher.CultureInfo, "Average Flow [{0}]: ", Gopher.Units.UserFlowCaption())
    temp.BodyText.Text = Gopher.Test.DirectMountSensor.AverageFlowCaption()
    temp.PageNumber = Me.PageNumber
    temp.Write(e)

    rect = New RectangleF(x2, Me.RowTop, barWidth, boxHeight)
    temp = New TextBox(rect)
    temp.Caption.Text = String.Format(Gopher.CultureInfo, "Annual SRE Flow [{0}]: ", Gopher.Units.UserFlowCaption())
    temp.BodyText.Text = Gopher.Test.DirectMountSensor.AnnualSreFlowCaption()
    temp.PageNumber = Me.PageNumber
    temp.Write(e)

    Me.RowTop += boxHeight + TestReport.RowSpace

    rect = New RectangleF(e.MarginBounds.Left, Me.RowTop, barWidth, boxHeight)
    temp = New TextBox(rect)
    temp.Caption.Text = "Pulsation Frequency [Hz]:"
    temp.BodyText.Text = Gopher.Test.DirectMountSensor.Spectrum.PeakFrequencyCaption()
    temp.PageNumber = Me.PageNumber
    temp.Write(e)

    rect = New RectangleF(x2, Me.RowTop, barWidth, boxHeight)
    temp = New TextBox(rect)
    temp.Caption.Text = "Annual SRE Cost: "
    temp.BodyText.Text = Gopher.Test.DirectMountSensor.AnnualSreCostCaption()
    temp.PageNumber = Me.PageNumber
    temp.Write(e)

    Me.RowTop += boxHeight + TestReport.RowSpace

    rect = New RectangleF(e.MarginBounds.Left, Me.RowTop, barWidth, boxHeight)
    temp = New TextBox(rect)
    temp.Caption.Text = "Pulsation Amplitude [In H2O]:"
    temp.BodyText.Text = Gopher.Test.DirectMountSensor.Spectrum.PeakAmplitudeCaption()
    temp.PageNumber = Me.PageNumber
    temp.Write(e)

    rect = New RectangleF(x2, Me.RowTop, barWidth, boxHeight)
    temp = New TextBox(rect)
    ' The base price is labelled per MCF whatever user flow units the rows above use.
    temp.Caption.Text = String.Format(Gopher.CultureInfo, "Base Price Per {0}: ", VolumeUnit.MCF)
    temp.BodyText.Text = Gopher.Station.GasPriceCaption()
    temp.PageNumber = Me.PageNumber
    temp.Write(e)
    ' The segment table starts two RowSpaces below the fourth row of values, beside any filter
    ' rows that follow.
    Dim tableTop As Single = Me.RowTop + boxHeight + TestReport.RowSpace + TestReport.RowSpace

    ' Filter rows are printed only when a resonance filter is set and the file header is version
    ' 5 or 6; each one goes in the left column, one row below the last.
    If Gopher.Test.DirectMountSensor.Spectrum.ResonanceFilterType <> Dsp.TaperFilterType.None Then

      If Gopher.SreFileManager.Header.SreFileVersion6 OrElse Gopher.SreFileManager.Header.SreFileVersion5 Then

        Select Case Gopher.Test.DirectMountSensor.Spectrum.ResonanceFilterType

          Case Dsp.TaperFilterType.None

          ' Pass-band and stop-band filters show both edges, each on its own row.
          Case Dsp.TaperFilterType.Bandpass

            Me.RowTop += boxHeight + TestReport.RowSpace

            rect = New RectangleF(e.MarginBounds.Left, Me.RowTop, barWidth, boxHeight)
            temp = New TextBox(rect)
            temp.Caption.Text = "Low Pass-Band Frequency [Hz]: "
            temp.BodyText.Text = Gopher.Test.DirectMountSensor.Spectrum.ResonanceFilterLowFrequencyCaption()
            temp.PageNumber = Me.PageNumber
            temp.Write(e)

            Me.RowTop += boxHeight + TestReport.RowSpace

            rect = New RectangleF(e.MarginBounds.Left, Me.RowTop, barWidth, boxHeight)
            temp = New TextBox(rect)
            temp.Caption.Text = "High Pass-Band Frequency [Hz]: "
            temp.BodyText.Text = Gopher.Test.DirectMountSensor.Spectrum.ResonanceFilterHighFrequencyCaption()
            temp.PageNumber = Me.PageNumber
            temp.Write(e)


          Case Dsp.TaperFilterType.BandReject

            Me.RowTop += boxHeight + TestReport.RowSpace

            rect = New RectangleF(e.MarginBounds.Left, Me.RowTop, barWidth, boxHeight)
            temp = New TextBox(rect)
            temp.Caption.Text = "Low Stop-Band Frequency [Hz]: "
            temp.BodyText.Text = Gopher.Test.DirectMountSensor.Spectrum.ResonanceFilterLowFrequencyCaption()
            temp.PageNumber = Me.PageNumber
            temp.Write(e)

            Me.RowTop += boxHeight + TestReport.RowSpace

            rect = New RectangleF(e.MarginBounds.Left, Me.RowTop, barWidth, boxHeight)
            temp = New TextBox(rect)
            temp.Caption.Text = "High Stop-Band Frequency [Hz]: "
            temp.BodyText.Text = Gopher.Test.DirectMountSensor.Spectrum.ResonanceFilterHighFrequencyCaption()
            temp.PageNumber = Me.PageNumber
            temp.Write(e)

          ' A high-pass filter shows only its high frequency, and a low-pass filter only its low
          ' one.
          Case Dsp.TaperFilterType.Highpass

            Me.RowTop += boxHeight + TestReport.RowSpace

            rect = New RectangleF(e.MarginBounds.Left, Me.RowTop, barWidth, boxHeight)
            temp = New TextBox(rect)
            temp.Caption.Text = "High-Pass Filter Frequency [Hz]: "
            temp.BodyText.Text = Gopher.Test.DirectMountSensor.Spectrum.ResonanceFilterHighFrequencyCaption()
            temp.PageNumber = Me.PageNumber
            temp.Write(e)

          Case Dsp.TaperFilterType.Lowpass

            Me.RowTop += boxHeight + TestReport.RowSpace

            rect = New RectangleF(e.MarginBounds.Left, Me.RowTop, barWidth, boxHeight)
            temp = New TextBox(rect)
            temp.Caption.Text = "Low-Pass Filter Frequency [Hz]: "
            temp.BodyText.Text = Gopher.Test.DirectMountSensor.Spectrum.ResonanceFilterLowFrequencyCaption()
            temp.PageNumber = Me.PageNumber
            temp.Write(e)
        End Select

      End If
    End If

    ' RowTop still marks the top of the last printed row, so the charts begin one blank row
    ' below it.
    Me._topChartArea = Me.RowTop + TestReport.RowHeight + TestReport.RowHeight
    Me.RowTop = tableTop
    boxHeight = 1 * TestReport.RowHeight

    rect = New RectangleF(x3, Me.RowTop, labelWidth, boxHeight)
    temp = New TextBox(rect)
    temp.Caption.Text = "#    SRE"
    temp.BodyText.Text = String.Empty
    temp.PageNumber = Me.PageNumber
    temp.Write(e)

    Dim i As Integer
    ' One row per segment, numbered from 01; with zero segments only the header is printed.
    For i = 0 To Gopher.Test.DirectMountSensor.SreSegmentCount - 1
      Me.RowTop += boxHeight + TestReport.RowSpace
      rect = New RectangleF(x3, Me.RowTop, labelWidth, boxHeight)
      temp = New TextBox(rect)
      temp.Caption.Text = (i + 1).ToString("00", Gopher.CultureInfo)
      temp.BodyText.Text = Gopher.Test.DirectMountSensor.SegmentSreCaption(i)
      temp.PageNumber = Me.PageNumber
      temp.Write(e)
    Next

    ' Runs after the table, and arrangeCharts moves RowTop again, so the cursor ends at the
    ' chart boxes rather than below the table.
    Me.arrangeCharts(Me._topChartArea, e)

    If Gopher.ScopeChart.ChartPane.Visible Then
      ' Chart data is refreshed just before it is drawn into its box.
      Gopher.ScopeChart.UpdateData()
      Gopher.ScopeChart.ChartPane.Print(e.Graphics, Me._scopeChartBox)
    End If

    If Gopher.SpectrumChart.ChartPane.Visible Then
      Gopher.SpectrumChart.UpdateData()
      Gopher.SpectrumChart.ChartPane.Print(e.Graphics, Me._spectrumChartBox)
    End If

  End Sub

  ''' <summary>
  ''' Top of the chart area, set in PrintBody before arrangeCharts runs.
  ''' </summary>
  Private _topChartArea As Single

  Public Overrides Sub OnReportBegin(ByVal e As mellarex.Drawing.Reporting.ReportPageEventArgs)
    ' A missing event argument makes the call do nothing.
    If e Is Nothing Then Exit Sub
    MyBase.OnReportBegin(e)
  End Sub

  Public Overrides Sub OnPrintPageBodyStart(ByVal e As mellarex.Drawing.Reporting.ReportPageEventArgs)
    If e Is Nothing Then Exit Sub
    ' A page body starts here only for the page that this report's PageNumber names; other pages
    ' are ignored.
    If e.PageNumber <> Me.PageNumber Then Exit Sub

    MyBase.OnPrintPageBodyStart(e)

  End Sub

  '''<summary>
  ''' Call when ending the report.
  '''   </summary>
  '''  <remarks>
  ''' The summary information should be printed on the last page of the report
  ''' </remarks>
  Public Overrides Sub OnReportEnd(ByVal e As mellarex.Drawing.Reporting.ReportPageEventArgs)
    If e Is Nothing Then Exit Sub
    MyBase.OnReportEnd(e)
  End Sub

End Class

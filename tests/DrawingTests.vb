' Draws charts, a strip chart, a line recorder and a printed report into bitmaps, then checks them
' by counting pixels of a colour class inside regions. The regions come from Axis.Transform, which
' maps data values to pixel positions, so the checks follow the axes' autoscaled ranges rather
' than fixed coordinates. makeChart builds the shared y = x² pane and hands its axes back by
' reference, and printReport prints to a preview controller and returns the page images while
' logging the order of the report's events.
Imports System.Drawing.Printing
Imports mellarex.Drawing
Imports mellarex.Drawing.Reporting

Public Class DrawingTests

    ''' <summary>Counts the pixels of a colour within a rectangle of the bitmap.</summary>
    Private Shared Function countPixels(ByVal image As Bitmap, ByVal area As Rectangle, ByVal test As Func(Of Color, Boolean)) As Integer
        ' Clipping to the bitmap first keeps GetPixel in bounds; a region wholly outside becomes
        ' empty and counts zero. Right and Bottom are exclusive, so a 5 by 5 rectangle visits 25
        ' pixels.
        area.Intersect(New Rectangle(0, 0, image.Width, image.Height))
        Dim count As Integer = 0
        For x As Integer = area.Left To area.Right - 1
            For y As Integer = area.Top To area.Bottom - 1
                If test(image.GetPixel(x, y)) Then count += 1
            Next
        Next
        Return count
    End Function

    Private Shared Function isRed(ByVal c As Color) As Boolean
        Return c.R > 180 AndAlso c.G < 90 AndAlso c.B < 90
    End Function

    Private Shared Function isDark(ByVal c As Color) As Boolean
        Return c.R < 100 AndAlso c.G < 100 AndAlso c.B < 100
    End Function

    Private Shared Function isInked(ByVal c As Color) As Boolean
        ' Looser than isDark: greys up to 199 count, so light or antialiased text still registers
        ' as ink.
        Return c.R < 200 AndAlso c.G < 200 AndAlso c.B < 200
    End Function

    ''' <summary>A 600 by 400 chart of y = x² over 0 to 10, as the program builds its DP chart.</summary>
    Private Shared Function makeChart(ByRef xAxis As Axis, ByRef yAxis As Axis) As ChartPane
        Dim pane As New ChartPane(New RectangleF(0, 0, 600, 400))
        pane.Title.Caption = "DP averages"
        pane.AxisFrame.FillColor = Color.WhiteSmoke
        yAxis = pane.AddAxis("DP", Axis.AxisType.Y)
        ' The first test asserts that after Rescale these ends come out as 0 to 10 across and 0 to
        ' 100 up.
        yAxis.Min = New AutoValueR(0, True)
        yAxis.Max = New AutoValueR(0, True)
        xAxis = pane.AddAxis("Time", Axis.AxisType.X)
        xAxis.Min = New AutoValueR(0, True)
        xAxis.Max = New AutoValueR(0, True)
        Dim x(10) As Double, y(10) As Double
        For i As Integer = 0 To 10
            x(i) = i : y(i) = i * i
        Next
        Dim curve As Curve = pane.AddCurve(Curve.CurveType.XY, "DP", xAxis, yAxis)
        curve.UpdateData(x, y)
        curve.Cord.LineColor = Color.Red
        curve.Symbol.LineColor = Color.Red
        curve.Symbol.Shape = Symbol.ShapeType.Circle
        curve.Symbol.Filled = True
        curve.Symbol.Size = 10
        ' Rescale runs after UpdateData, so the autoscaled ends are taken from the points just
        ' set.
        pane.Rescale()
        Return pane
    End Function

    <Fact>
    Public Sub ChartPaneDrawsAxesTickLabelsCurveSymbolsAndLegend()
        Dim xAxis As Axis = Nothing, yAxis As Axis = Nothing
        Using pane As ChartPane = makeChart(xAxis, yAxis), image As New Bitmap(600, 400)
            ' autoscaled to the data: 0 to 10 in steps of 1 across, 0 to 100 in steps of 10 up
            Assert.Equal(0.0, xAxis.Min.Value) : Assert.Equal(10.0, xAxis.Max.Value)
            Assert.Equal(100.0, yAxis.Max.Value) : Assert.Equal(10.0, yAxis.MajorTick.Spacing)
            Using g As Graphics = Graphics.FromImage(image)
                g.Clear(Color.White)
                pane.Draw(g)
            End Using
            ' Transforming the range ends gives the pixel edges of the axis area, which place the
            ' label regions below.
            Dim left As Single = xAxis.Transform(0), right As Single = xAxis.Transform(10)
            Dim top As Single = yAxis.Transform(100), bottom As Single = yAxis.Transform(0)
            Assert.True(left > 20 AndAlso right < 600 AndAlso top > 20 AndAlso bottom < 380, "axis area inside the pane")
            ' a filled circle on every data point
            For i As Integer = 1 To 9
                ' Points 0 and 10 are left out; they fall on the corners of the axis area, (0, 0)
                ' at bottom left and (10, 100) at top right.
                Assert.True(isRed(image.GetPixel(CInt(xAxis.Transform(i)), CInt(yAxis.Transform(i * i)))), "symbol " & i)
            Next
            ' the cord between the points: half way from (9, 81) to (10, 100)
            Assert.True(countPixels(image, New Rectangle(CInt((xAxis.Transform(9.5))) - 2, CInt(yAxis.Transform(90.5)) - 2, 5, 5), AddressOf isRed) > 0)
            ' tick labels and titles below the X axis and left of the Y axis
            Assert.True(countPixels(image, Rectangle.FromLTRB(CInt(left), CInt(bottom) + 6, CInt(right), 400), AddressOf isDark) > 100)
            ' Like the row under the X axis, this column stops 6 pixels short of the axis line so
            ' the line itself is not counted; more than 100 dark pixels needs drawn text.
            Assert.True(countPixels(image, Rectangle.FromLTRB(0, CInt(top), CInt(left) - 6, CInt(bottom)), AddressOf isDark) > 100)
            ' the legend's line sample and symbol sit above the axis area
            Assert.True(countPixels(image, Rectangle.FromLTRB(0, 0, 600, CInt(top) - 1), AddressOf isRed) > 10)
        End Using
    End Sub

    <Fact>
    Public Sub MissingPointGetsNeitherSymbolNorCord()
        Dim xAxis As Axis = Nothing, yAxis As Axis = Nothing
        Using pane As ChartPane = makeChart(xAxis, yAxis), image As New Bitmap(600, 400)
            ' Double.MaxValue marks the point at x = 5 as missing
            Dim x(10) As Double, y(10) As Double
            For i As Integer = 0 To 10
                ' The other ten points follow y = x², so the neighbours of the gap are (4, 16) and
                ' (6, 36).
                x(i) = i : y(i) = If(i = 5, Double.MaxValue, i * i)
            Next
            ' Rescale is not called again, so the axes keep makeChart's 0 to 10 and 0 to 100 and
            ' the huge value does not stretch them.
            Dim curve As Curve = pane.AddCurve(Curve.CurveType.XY, "gap", xAxis, yAxis)
            curve.UpdateData(x, y)
            curve.IgnoreMissing = False
            curve.Cord.LineColor = Color.Blue
            curve.Symbol.LineColor = Color.Blue
            curve.Symbol.Filled = True
            Using g As Graphics = Graphics.FromImage(image)
                ' The bitmap is not cleared, so unpainted pixels stay transparent black, which
                ' isBlue rejects; makeChart's red curve is drawn as well but fails isBlue too.
                pane.Draw(g)
            End Using
            Dim isBlue As Func(Of Color, Boolean) = Function(c) c.B > 180 AndAlso c.R < 90 AndAlso c.G < 90
            Dim around As Func(Of Double, Double, Rectangle) = _
                Function(xValue, yValue) New Rectangle(CInt(xAxis.Transform(xValue)) - 3, CInt(yAxis.Transform(yValue)) - 3, 7, 7)
            ' The symbol at (6, 36) and the cord midway between (3, 9) and (4, 16), at (3.5,
            ' 12.5), show the curve is drawn away from the gap.
            Assert.True(countPixels(image, around(6, 36), isBlue) > 0)
            Assert.True(countPixels(image, around(3.5, 12.5), isBlue) > 0)
            ' nothing at the point nor half way to its neighbours
            Assert.Equal(0, countPixels(image, around(5, 25), isBlue))
            ' (4.5, 20.5) and (5.5, 30.5) are the midpoints of the segments from (4, 16) and to
            ' (6, 36), so any cord through the missing point would cross them.
            Assert.Equal(0, countPixels(image, around(4.5, 20.5), isBlue))
            Assert.Equal(0, countPixels(image, around(5.5, 30.5), isBlue))
        End Using
    End Sub

    <Fact>
    Public Sub DateAxisSpansWholeDaysOfTheDataAndPlotsByJulianDay()
        ' month 13 and minute 60 carry into the next year and hour
        Assert.Equal(New DateTime(2021, 1, 1, 11, 0, 0), JulianDate.ToDateTime(JulianDate.FromArbitraryCalendarDate(2020, 13, 1, 10, 60, 0, 0)))
        ' Julian days begin at noon, so the noon tested here maps to a whole day number.
        Assert.Equal(2451545.0, JulianDate.FromDateTime(New DateTime(2000, 1, 1, 12, 0, 0)))

        Using pane As New ChartPane(New RectangleF(0, 0, 600, 400)), image As New Bitmap(600, 400)
            Dim yAxis As Axis = pane.AddAxis("DP", Axis.AxisType.Y)
            yAxis.Min = New AutoValueR(0, True) : yAxis.Max = New AutoValueR(0, True)
            Dim xAxis As Axis = pane.AddAxis("Date", Axis.AxisType.X)
            xAxis.Min = New AutoValueR(0, True) : xAxis.Max = New AutoValueR(0, True)
            ' With the Date scale the X values below are Julian days, and GetDateRange turns the
            ' axis ends back into DateTime values.
            xAxis.CoordinateScale = New CoordinateScale(CoordinateScaleType.Date)
            Dim start As New DateTime(2024, 3, 4, 6, 30, 0)
            Dim x(4) As Double, y(4) As Double
            For i As Integer = 0 To 4
                ' Five points 2.5 days apart span 10 days starting at 6:30, so the data neither
                ' start nor end on a midnight.
                x(i) = JulianDate.FromDateTime(start.AddDays(i * 2.5)) : y(i) = i
            Next
            pane.AddCurve(Curve.CurveType.XY, "DP", xAxis, yAxis).UpdateData(x, y)
            pane.Rescale()

            Dim range As RangeDateTime = xAxis.GetDateRange
            ' The range must cover every point, from the first at 6:30 to the last ten days later.
            Assert.True(range.Min <= start AndAlso range.Max >= start.AddDays(10))
            ' The axis minimum lands on a midnight rather than at the first point's 6:30.
            Assert.Equal(TimeSpan.Zero, range.Min.TimeOfDay)
            Assert.True((range.Max - range.Min).TotalDays < 20, "the axis spans days, not a year")
            Assert.Equal(JulianDate.IntervalType.Day, xAxis.MajorTick.TimeIntervalType)
            Using g As Graphics = Graphics.FromImage(image)
                pane.Draw(g)
            End Using
            ' The midnight after the first point comes 17.5 hours after it, before the second
            ' point at 2.5 days, so its position must fall between theirs; this ties Transform to
            ' Julian days.
            Dim midnight As Single = xAxis.Transform(JulianDate.FromDateTime(start.Date.AddDays(1)))
            Assert.True(midnight > xAxis.Transform(x(0)) AndAlso midnight < xAxis.Transform(x(1)))
        End Using
    End Sub

    <Fact>
    Public Sub StripChartControlChartsPointsAsTheyArrive()
        Using control As New StripChartControl, image As New Bitmap(300, 200)
            control.Size = New Size(300, 200)
            ' The pane is laid out over the control's client area before any points arrive.
            control.StripChartPane.CreateSampleOne(control.ClientRectangle)
            Dim start As DateTime = DateTime.Now
            For i As Integer = 0 To 49
                ' Fifty points one second apart, swinging 40 about 50, so every value stays within
                ' 10 to 90.
                control.StripChartPane.AddDataPoint(start.AddSeconds(i), 50 + 40 * Math.Sin(i / 5.0))
            Next
            control.StripChartPane.Rescale()
            control.DrawToBitmap(image, New Rectangle(0, 0, 300, 200))
            ' the newest points run up to the right edge of the axis area
            Dim xRight As Integer = 300
            ' xRight + 1 lies past the 300-pixel bitmap and countPixels clips it; the last 50
            ' columns must hold red while everything left of column 240 holds none.
            Assert.True(countPixels(image, Rectangle.FromLTRB(xRight - 50, 0, xRight + 1, 200), AddressOf isRed) > 20)
            Assert.Equal(0, countPixels(image, Rectangle.FromLTRB(0, 0, xRight - 60, 200), AddressOf isRed))
        End Using
    End Sub

    <Fact>
    Public Sub LineRecorderPlotsTheAmplitudeWhilePlaying()
        Using recorder As New LineRecorder, image As New Bitmap(200, 100)
            ' The 300 ms sleep lets several refreshes draw; Pause comes before the capture and
            ' Stop only after it.
            recorder.RefreshInterval = 1
            recorder.Amplitude = 80
            recorder.Play()
            System.Threading.Thread.Sleep(300)
            recorder.Pause()
            recorder.DrawToBitmap(image, New Rectangle(0, 0, 200, 100))
            recorder.Stop()
            ' amplitude 80 of 0 to 100 is a line 20 pixels below the top, drawn from the right edge
            Dim yellow As Func(Of Color, Boolean) = Function(c) c.R > 200 AndAlso c.G > 200 AndAlso c.B < 80
            ' The band of rows 17 to 23 around y = 20 allows for line width; only the right 50
            ' columns are checked.
            Assert.True(countPixels(image, New Rectangle(150, 17, 50, 7), yellow) > 10)
            ' Rows 40 and below must hold no yellow, so the trace stays near its amplitude level.
            Assert.Equal(0, countPixels(image, New Rectangle(0, 40, 200, 60), yellow))
        End Using
    End Sub

    ''' <summary>Prints a report of three pages and returns its page images.</summary>
    Private Shared Function printReport(ByVal events As List(Of String)) As PreviewPageInfo()
        Using report As New ReportDocument
            ' PreviewPrintController renders each page to an image, which GetPreviewPageInfo hands
            ' back at the end.
            report.PrintController = New PreviewPrintController
            ' Margins are in hundredths of an inch, so each margin is one inch.
            report.DefaultPageSettings.Margins = New Printing.Margins(100, 100, 100, 100)
            report.PageCount = 3
            Dim dated As Heading = report.AddHeading("Station report {0}", HeadingType.Date)
            dated.IsDate = True
            dated.Appearance.Justification = LineJustification.Right
            report.AddHeading("SRE Test Report", HeadingType.Title).Appearance.Justification = LineJustification.Centered
            Dim footer As Heading = report.AddHeading("Page {0} of {1}", HeadingType.Footer)
            footer.IsPage = True
            footer.IsPageCount = True
            footer.Appearance.Justification = LineJustification.Right
            ' Each handler logs the page number it sees, so the test can check that the report
            ' begins once, visits each page in order and ends on the last.
            AddHandler report.ReportBegin, Sub(sender, e) events.Add("begin " & e.PageNumber)
            AddHandler report.PrintPageBodyStart, _
                Sub(sender, e)
                    events.Add(e.PageNumber & " of " & e.PageCount & If(e.HasMorePages, " more", ""))
                    ' The box fills the top 40 units of the margin area; the last assertion of the
                    ' test looks for blank space below it.
                    Dim box As New Reporting.TextBox(New RectangleF(e.MarginBounds.Left, e.MarginBounds.Top, e.MarginBounds.Width, 40))
                    box.Caption.Text = "Meter Number: "
                    box.BodyText.Text = "M-" & e.PageNumber
                    box.PageNumber = e.PageNumber
                    box.Write(e)
                End Sub
            AddHandler report.ReportEnd, Sub(sender, e) events.Add("end " & e.PageNumber)
            report.Print(False)
            ' The preview pages are taken while the report is still open, before Using disposes
            ' it.
            Return CType(report.PrintController, PreviewPrintController).GetPreviewPageInfo
        End Using
    End Function

    <Fact>
    Public Sub ReportDocumentPrintsItsPagesWithHeadingsPageNumbersAndCount()
        Dim events As New List(Of String)
        Dim pages() As PreviewPageInfo = printReport(events)
        ' HasMorePages is set on the first two pages only, and begin and end are each logged once.
        Assert.Equal(New String() {"begin 1", "1 of 3 more", "2 of 3 more", "3 of 3", "end 3"}, events.ToArray)
        Assert.Equal(3, pages.Length)
        Using image As New Bitmap(850, 1100)
            Using g As Graphics = Graphics.FromImage(image)
                g.Clear(Color.White)
                ' Page 2, a middle page, is drawn scaled into 850 by 1100 pixels; the rectangles
                ' below are in these pixels.
                g.DrawImage(pages(1).Image, 0, 0, 850, 1100)
            End Using
            ' the date line and title in the top margin, the body text, the footer below the bottom margin
            Assert.True(countPixels(image, New Rectangle(450, 0, 300, 70), AddressOf isInked) > 30, "date heading")
            Assert.True(countPixels(image, New Rectangle(250, 0, 350, 100), AddressOf isDark) > 30, "title")
            Assert.True(countPixels(image, New Rectangle(100, 100, 300, 30), AddressOf isDark) > 30, "body")
            Assert.True(countPixels(image, New Rectangle(550, 1000, 200, 40), AddressOf isInked) > 30, "page footer")
            ' From 140 down, just under the 40-unit text box, to 990, above the footer, nothing
            ' may be drawn within the margins.
            Assert.Equal(0, countPixels(image, New Rectangle(100, 140, 650, 850), AddressOf isInked))
        End Using
    End Sub

End Class

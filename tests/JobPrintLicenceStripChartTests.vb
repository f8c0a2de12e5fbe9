' Checks that a report built from several data files prints a cover and one page per file under
' that file's test title, that the licence reader refuses a file not in its format, and that with
' the devices configured but no licence the strip chart stays idle. The report test fills the
' shared test with results through SreTests' measureSimulatedEpochs, writes one file per protocol,
' reads each back before adding it, and records page titles from the report's page events. Its
' Finally block puts the shared protocol and header back for the other tests of its collection.
Imports System.Reflection
Imports mellarex.Sre
Imports MainPanel = mellarex.Sre.Assemblies.MainPanel

''' <summary> Printing and the licence. </summary>
<Collection("Simulated board")>
Public Class JobPrintLicenceTests

    <Fact>
    Public Sub ReportOfTwoFilesPrintsACoverAndOnePageTitledByEachTest()
        Gopher.Licenser.LicensedOptions = ProductOptions.None.ToString()
        ' measureSimulatedEpochs is Private Shared, so it is found with Static and NonPublic and
        ' invoked with no target and no arguments; it leaves five processed epochs in Gopher.Test
        ' for the files written below.
        GetType(SreTests).GetMethod("measureSimulatedEpochs", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, Nothing)
        For Each chart As Chart In New Chart() {Gopher.ScopeChart, Gopher.SpectrumChart, Gopher.DPChart, Gopher.GleChart}
            ' Only charts without a pane get one, so charts made by an earlier test are kept.
            If chart.ChartPane Is Nothing Then chart.CreateChart(New mellarex.Drawing.ChartControl())
        Next
        Dim files As New List(Of String)
        Try
            ' as the program's report of several files: each file read, then added with the test's protocol
            For Each protocol As TestProtocol In New TestProtocol() {TestProtocol.SreTest, TestProtocol.SreNoiseTest}
                Gopher.Test.Protocol.Number = protocol
                ' Each path is added before its file is written, so the Finally block deletes
                ' every path even when a write fails part way; File.Delete does nothing for a path
                ' with no file.
                files.Add(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & FileManager.SreFileExtension))
                Gopher.SreFileManager.ActiveFilePathName = files(files.Count - 1)
                Gopher.SreFileManager.Write(files(files.Count - 1), True, True)
            Next
            Dim report As New SreReport(files(1), True, False)
            For Each file As String In files
                ' Read loads the file into the shared gopher, so Gopher.Test.Protocol holds that
                ' file's protocol when it is added next.
                Assert.True(Gopher.SreFileManager.Read(file, False))
                report.AddTestReport(file, Gopher.Test.Protocol, True)
            Next
            ' the title a page printed with is read when the next page starts and when the report ends
            Dim title As FieldInfo = GetType(SreReport).GetField("titleHeading", BindingFlags.Instance Or BindingFlags.NonPublic)
            Dim titles As New List(Of String)
            Dim pages As Integer = 0
            AddHandler report.ReportPageStated, Sub(sender, e)
                                                    ' Pages 1 to 3 are the cover and the two tests: the
                                                    ' start of page 2 records the cover's title as
                                                    ' titles(0), the start of page 3 records page 2's
                                                    ' title, and ReportEnd records page 3's; page 1's
                                                    ' start is skipped, as nothing has printed yet.
                                                    If e.PageNumber > 1 Then titles.Add(CType(title.GetValue(report), mellarex.Drawing.Reporting.Heading).Appearance.Text)
                                                End Sub
            AddHandler report.ReportEnd, Sub(sender, e)
                                             pages = e.PageNumber
                                             titles.Add(CType(title.GetValue(report), mellarex.Drawing.Reporting.Heading).Appearance.Text)
                                         End Sub
            report.Print(False)
            Assert.Equal(3, pages)
            Assert.Equal(Protocol.ReadConfigName(TestProtocol.SreTest), titles(1))
            Assert.Equal(Protocol.ReadConfigName(TestProtocol.SreNoiseTest), titles(2))
        Finally
            ' The loop left the protocol at SreNoiseTest.
            Gopher.Test.Protocol.Number = TestProtocol.SreTest
            ' as a new test does: the header of the files read is let go
            GetType(DataFileHeader).GetMethod("DetachActiveFile", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Gopher.Header, Nothing)
            For Each file As String In files
                IO.File.Delete(file)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub ALicenceFileThatIsNotOneIsRefused()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".license")
        ' A short file of arbitrary bytes must make Read return False with a status message that
        ' names the path.
        IO.File.WriteAllBytes(path, New Byte() {5, AscW("j"c), AscW("u"c), AscW("n"c), AscW("k"c), AscW("!"c), 0, 0, 0, 0})
        Try
            Dim licenser As New LicenseManager()
            Assert.False(licenser.Read(path))
            Assert.Equal(path & " is not a valid license file.", licenser.StatusMessage)
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

End Class

''' <summary> The strip chart, unlicensed with Use Devices on and the simulated board. </summary>
<Collection("Main window")>
Public Class JobStripChartTests

    <Fact>
    Public Sub StripChartStaysIdleAndFindFallsBackWhenTheLicenceDoesNotAuthenticate()
        onWindowThread(Sub()
                           ' as the other window tests start it, but configured to use the devices
                           Dim panel As MainPanel = startWindow(True)
                           ' The board is found, but startWindow declines the licence file, so the
                           ' licence does not authenticate and the program runs simulated.
                           Assert.True(LicenseManager.HardwareExists)
                           Assert.False(mellarex.Sre.Gopher.UsingDevices)
                           Assert.Equal("Operating in simulation mode.", panel.statusStatusBarPanel.Text)
                           For Each page As TabPage In panel.mainTabControl.TabPages
                              If page.Text = "STRIP CHART" Then panel.mainTabControl.SelectedTab = page
                           Next
                           Application.DoEvents()
                           Assert.False(panel.voltageStripChart.Charting)
                           ' Find: the boards are located, but the licence keeps the devices out of use
                           GetType(MainPanel).GetMethod("voltageStripChart_BoardsLocated", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(panel, New Object() {panel.voltageStripChart, EventArgs.Empty})
                           Assert.False(mellarex.Sre.Gopher.UsingDevices)
                           Assert.True(mellarex.Sre.Gopher.Test.InRetrieveState)
                           Assert.False(panel.voltageStripChart.Charting)
                       End Sub, Sub()
                                    ' Runs before the window closes and the gopher is disposed,
                                    ' putting Use Devices back to False.
                                    mellarex.Sre.Gopher.AppConfigScriber.Key = "Use Devices"
                                    mellarex.Sre.Gopher.AppConfigScriber.Value = False
                                End Sub)
    End Sub

End Class

' Runs a simulated SRE test end to end from the toolbar in a fresh temporary folder, then checks
' the results shown and the files written. The retrieve test reloads that file and compares
' labels, and two further tests cover the file dialog's wildcard filter and startup with a
' simulated board and no licence. measure sets the data folder and test timing before Start. It
' answers each modal dialog from a polling timer and spins the message loop until the test is back
' in measure state with only the main window open. Private window methods are reached by
' reflection through invoke.
Imports System.Reflection
Imports mellarex.Sre
Imports mellarex.Sre.Assemblies

''' <summary> Measuring a simulated SRE test from the toolbar, retrieving its file. </summary>
<Collection("Main window")>
Public Class JobMeasureRetrieveTests

    ''' <summary>
    ''' The ParamArray values become the handler's arguments in order. GetMethod returns Nothing if
    ''' the name does not match.
    ''' </summary>
    Private Shared Sub invoke(ByVal panel As MainPanel, ByVal method As String, ByVal ParamArray args() As Object)
        GetType(MainPanel).GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(panel, args)
    End Sub

    ''' <summary>
    ''' Runs a two second SRE test as the operator does: measure mode, SRE, Start; the caution, the
    ''' test description (titled <paramref name="title"/>) and the end-of-test note answered with OK.
    ''' Returns the saved data file.
    ''' </summary>
    Private Shared Function measure(ByVal panel As MainPanel, ByVal folder As String, ByVal title As String) As String
        Dim test As Test = mellarex.Sre.Gopher.Test
        ' Files are saved under the given folder, so the caller can delete them afterwards.
        mellarex.Sre.Gopher.SreFileManager.ParentDataFolderPathName = folder
        panel.modeToolBarButton.DropDownMenu.MenuItems(0).PerformClick()
        panel.sreToolBarButton.Pushed = True
        invoke(panel, "processMeasureRequest", panel.sreToolBarButton)
        ' Timing is set after the measure request and before Start, so the run uses a 5000 Hz rate
        ' and 0.2 second epochs over 2 seconds.
        test.SamplingRate = 5000
        test.EpochDuration = 0.2F
        test.Duration = 2
        Dim dialogs As New List(Of String)
        ' Every 100 ms the first open caution or description form is answered with OK and its type
        ' name recorded. One form is answered per tick, so the list keeps the order of appearance.
        Dim answer As New Timer With {.Interval = 100}
        AddHandler answer.Tick, Sub()
                                    For Each form As Form In Application.OpenForms
                                        If TypeOf form Is NoviceMessagePanel OrElse TypeOf form Is TestDescriptionPanel Then
                                            dialogs.Add(form.GetType().Name)
                                            ' The title is typed before OK so the test's Title
                                            ' later equals it.
                                            If TypeOf form Is TestDescriptionPanel Then form.Controls.Find("testTitleTextBox", True)(0).Text = title
                                            CType(form.Controls.Find("okButton", True)(0), Button).PerformClick()
                                            Exit For
                                        End If
                                    Next
                                End Sub
        answer.Start()
        panel.startStopToolBarButton.Pushed = True
        invoke(panel, "processStateTransition", TestSignal.Start)
        ' DoEvents keeps the message loop, and with it the answering timer, running while the test
        ' waits. After 30 seconds the wait ends regardless, and the dialog order assertion reports
        ' the failure.
        Dim until As Date = Date.Now.AddSeconds(30)
        Do While Not (test.InMeasureState AndAlso Application.OpenForms.Count = 1) AndAlso Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        answer.Stop()
        ' The caution, the description and the end-of-test note must appear exactly in this order.
        Assert.Equal(New String() {"NoviceMessagePanel", "TestDescriptionPanel", "NoviceMessagePanel"}, dialogs.ToArray())
        Return mellarex.Sre.Gopher.SreFileManager.ActiveFilePathName
    End Function

    Private Shared Function tempFolder() As String
        ' A GUID in "N" format (32 hex digits, no hyphens) gives a folder name unique to this run.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Return folder
    End Function

    <Fact>
    Public Sub ASimulatedSreTestStartedFromTheToolbarShowsItsResultsAndSavesItsFiles()
        Dim folder As String = tempFolder()
        Try
            onWindowThread(Sub()
                               Dim panel As MainPanel = startWindow(False)
                               Dim file As String = measure(panel, folder, "Job three run")
                               Dim sensor As DPSensor = mellarex.Sre.Gopher.Test.DirectMountSensor
                               Assert.True(mellarex.Sre.Gopher.Test.HasViableAnnualData)
                               Assert.Equal(mellarex.Sre.Gopher.Test.EpochCount, mellarex.Sre.Gopher.Test.CurrentEpochNumber)
                               Assert.Equal(45.0, sensor.AveragedDP, 0)
                               Assert.Equal(sensor.PercentSreCaption, panel.srePercentLabel.Text)
                               Assert.Equal(sensor.AnnualSreCostCaption, panel.annualSreCostLabel.Text)
                               Assert.StartsWith(folder, file)
                               Assert.True(IO.File.Exists(file))
                               ' The run also writes a companion ".ini" file beside the data file.
                               Assert.True(IO.File.Exists(file & ".ini"))
                               Assert.Equal("Job three run", mellarex.Sre.Gopher.Test.Title)
                           End Sub)
        Finally
            ' The folder and everything in it are deleted even when an assertion fails.
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub RetrievingAMeasuredFileShowsTheSameResultsAgain()
        Dim folder As String = tempFolder()
        Try
            onWindowThread(Sub()
                               Dim panel As MainPanel = startWindow(False)
                               measure(panel, folder, "Job four run")
                               Dim measured As New List(Of String)
                               ' A non-empty label guards against the comparison below passing on
                               ' blanks alone.
                               Assert.NotEqual(String.Empty, panel.peakFrequencyLabel.Text)
                               ' The texts are recorded and then blanked, so matching them after
                               ' the retrieve shows that the retrieve rewrote each label.
                               For Each label As Control In New Control() {panel.srePercentLabel, panel.sreDPLabel, panel.sreFlowLabel, panel.annualSreFlowLabel, panel.annualSreCostLabel, panel.segmentSreLabel(0), panel.segmentSreLabel(9), panel.peakFrequencyLabel, panel.peakAmplitudeLabel}
                                   measured.Add(label.Text)
                                   label.Text = String.Empty
                               Next
                               invoke(panel, "retrieveData", True)
                               Assert.True(mellarex.Sre.Gopher.Test.InRetrieveState)
                               Assert.Equal(TestProtocol.SreTest, mellarex.Sre.Gopher.Test.Protocol.Number)
                               Assert.Equal("Job four run", mellarex.Sre.Gopher.Test.Title)
                               Assert.Equal(measured.ToArray(), New String() {panel.srePercentLabel.Text, panel.sreDPLabel.Text, panel.sreFlowLabel.Text, panel.annualSreFlowLabel.Text, panel.annualSreCostLabel.Text, panel.segmentSreLabel(0).Text, panel.segmentSreLabel(9).Text, panel.peakFrequencyLabel.Text, panel.peakAmplitudeLabel.Text})
                           End Sub)
        Finally
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub AWildcardTypedInTheOpenDialogFiltersItsFileList()
        onWindowThread(Sub()
                           ' The dialog type is non-public, so it is found by name in the Test
                           ' type's assembly, and its instance comes from a non-public static
                           ' property.
                           Dim dialogType As Type = GetType(Test).Assembly.GetType("mellarex.Sre.DataFileDialog")
                           Dim dialog As Object = dialogType.GetProperty("DefInstance", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
                           ' The dialog's controls are exposed as non-public instance properties,
                           ' read by name.
                           Dim control = Function(name As String) dialogType.GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dialog)
                           CType(control("filePathNameTextBox"), TextBox).Text = "*.sre"
                           Assert.Equal("*.sre", CType(control("dataFileListBox"), Microsoft.VisualBasic.Compatibility.VB6.FileListBox).Pattern)
                           ' The dialog is an Object here, so Dispose is a late-bound call.
                           dialog.Dispose()
                       End Sub)
    End Sub

    <Fact>
    Public Sub WithDevicesOnAndABoardFoundTheUnlicensedProgramGoesOnInSimulation()
        ' The previous value is kept so the Finally block can restore it.
        Dim board As String = Environment.GetEnvironmentVariable("SRE_SIMULATED_BOARD")
        Environment.SetEnvironmentVariable("SRE_SIMULATED_BOARD", "boards=1;ch0=2.5,0.5,60,0.01")
        Try
            onWindowThread(Sub()
                               Dim panel As MainPanel = startWindow(True)
                               Assert.True(LicenseManager.HardwareExists)
                               Assert.False(mellarex.Sre.Gopher.Licenser.Authenticated)
                               Assert.False(mellarex.Sre.Gopher.UsingDevices)
                               Assert.True(mellarex.Sre.Gopher.UsingSimulation)
                               Assert.True(panel.modeToolBarButton.DropDownMenu.MenuItems(0).Enabled)
                           End Sub)
        Finally
            ' "Use Devices" is written back as False, then the board variable is restored, so
            ' later tests start without devices.
            mellarex.Sre.Gopher.AppConfigScriber.Key = "Use Devices"
            mellarex.Sre.Gopher.AppConfigScriber.Value = False
            Environment.SetEnvironmentVariable("SRE_SIMULATED_BOARD", board)
        End Try
    End Sub

End Class

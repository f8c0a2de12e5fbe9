' Sets up the main window tests and holds ProgramTests. The Main window collection runs without
' parallel tests and, by the orderer named in the assembly attribute, after every other
' collection. A test passes its body to onWindowThread, which runs it on a new STA thread; the
' body calls startWindow, acts on the window, and may use refused to run a Validating handler or
' pump to let timers fire. Cleanup then closes the window, disposes the gopher and writes the
' saved settings text back, and any failure is rethrown on the test's thread.
Imports System.Reflection
Imports mellarex.Sre
Imports mellarex.Sre.Assemblies
Imports Xunit.Abstractions

<Assembly: TestCollectionOrderer("SreStation.Tests.MainWindowLast", "SreStation.Tests")>

''' <summary> The main window shares the Sre Gopher's test with other tests, so it runs alone. </summary>
<CollectionDefinition("Main window", DisableParallelization:=True)>
Public Class MainWindowCollection
End Class

''' <summary>
''' Runs the main window's collection last: as in the program, its log route and a form made for a
''' late message stay attached to the Sre Gopher, whose file manager the other tests share.
''' </summary>
Public Class MainWindowLast
    Implements ITestCollectionOrderer

    Public Function OrderTestCollections(ByVal collections As IEnumerable(Of ITestCollection)) As IEnumerable(Of ITestCollection) Implements ITestCollectionOrderer.OrderTestCollections
        ' OrderBy on a Boolean key puts False before True and keeps the given order among equal
        ' keys: for Simulated board and Main window the keys are False and True, so Main window
        ' runs last.
        Return collections.OrderBy(Function(c) c.DisplayName.Contains("Main window"))
    End Function

End Class

''' <summary> The main window as Startup.Main runs it, shared by the tests of the program's jobs. </summary>
Friend Module MainWindow

    ''' <summary>
    ''' Runs the body on a thread of its own, where the window lives and its messages are pumped,
    ''' keeping the program's settings file as it was.
    ''' </summary>
    Friend Sub onWindowThread(ByVal body As Action, Optional ByVal beforeClose As Action = Nothing)
        Dim settings As String = FileManager.SettingsFilePathName
        ' Nothing marks that there was no settings file, and then nothing is written back.
        Dim saved As String = If(IO.File.Exists(settings), IO.File.ReadAllText(settings), Nothing)
        Dim failure As Exception = Nothing
        Dim thread As New Threading.Thread(Sub()
                                               Try
                                                   body()
                                               Catch ex As Exception
                                                   ' Caught on the thread, since an exception escaping
                                                   ' a thread of its own would end the test process
                                                   ' instead of failing the test.
                                                   failure = ex
                                               Finally
                                                   If beforeClose IsNot Nothing Then beforeClose()
                                                   ' as Startup.Main ends: the window closes, then the gophers are disposed
                                                   If MainPanel.Instantiated Then MainPanel.DefInstance.Close()
                                                   mellarex.Sre.Gopher.GetInstance.Dispose()
                                                   ' Runs after the window closed and the gopher was
                                                   ' disposed, so settings written on closing are
                                                   ' replaced by the text read before the test.
                                                   If saved IsNot Nothing Then IO.File.WriteAllText(settings, saved)
                                               End Try
                                           End Sub)
        ' Windows Forms needs a single-threaded apartment for its windows.
        thread.SetApartmentState(Threading.ApartmentState.STA)
        thread.Start()
        thread.Join()
        ' The message carries the full text with the window thread's stack trace, and the original
        ' stays as the inner exception.
        If failure IsNot Nothing Then Throw New Exception(failure.ToString(), failure)
    End Sub

    ''' <summary>
    ''' Starts the window as Startup.Main does, configured for the devices or not, with the user
    ''' declining the licence file the program asks for.
    ''' </summary>
    Friend Function startWindow(Optional ByVal useDevices As Boolean = False) As MainPanel
        ' With the licence file declined the licence fails, so the window starts in simulation
        ' even when useDevices is True, as the strip chart test expects.
        GetType(LicenseManager).GetField("_userAborted", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(mellarex.Sre.Gopher.Licenser, True)
        mellarex.Sre.Gopher.AppConfigScriber.Key = "Use Devices"
        ' The key is set before the value, which is stored under it.
        mellarex.Sre.Gopher.AppConfigScriber.Value = useDevices
        mellarex.Sre.Assemblies.Gopher.AddTraceListeners()
        Dim gopher As mellarex.Sre.Assemblies.Gopher = mellarex.Sre.Assemblies.Gopher.GetInstance
        Dim panel As MainPanel = MainPanel.DefInstance
        panel.Show()
        ' DoEvents runs the messages queued by Show, so the window has loaded before the test
        ' acts.
        Application.DoEvents()
        Return panel
    End Function

    ''' <summary> Runs the window's Validating handler of the box as leaving it does; True when refused. </summary>
    Friend Function refused(ByVal panel As MainPanel, ByVal handler As String, ByVal box As TextBox, ByVal text As String) As Boolean
        box.Text = text
        Dim e As New ComponentModel.CancelEventArgs()
        ' The box is the sender; a new CancelEventArgs starts with Cancel False, so True means the
        ' handler refused.
        GetType(MainPanel).GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(panel, New Object() {box, e})
        Return e.Cancel
    End Function

    Friend Sub pump(ByVal seconds As Double)
        Dim until As Date = Date.Now.AddSeconds(seconds)
        ' Wall-clock loop of DoEvents and 10 ms sleeps, so window timers fire while the caller
        ' waits; three seconds give at most about 300 turns.
        Do While Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

End Module

<Collection("Main window")>
Public Class ProgramTests

    Private Shared Sub signal(ByVal panel As MainPanel, ByVal value As TestSignal)
        ' The private processStateTransition takes the signal as its only argument.
        GetType(MainPanel).GetMethod("processStateTransition", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(panel, New Object() {value})
    End Sub

    <Fact>
    Public Sub StartsToItsTabsInSimulationMode()
        onWindowThread(Sub()
                           Dim panel As MainPanel = startWindow()
                           Dim tabs As New List(Of String)
                           For Each page As TabPage In panel.mainTabControl.TabPages
                               tabs.Add(page.Text)
                           Next
                           Assert.Equal(New String() {"SETTINGS", "CALIBRATION", "SRE", "STRIP CHART", "MESSAGES"}, tabs.ToArray())
                           Assert.True(mellarex.Sre.Gopher.UsingSimulation)
                           Assert.True(mellarex.Sre.Gopher.Test.InRetrieveState)
                           Assert.Equal("Operating in simulation mode.", panel.statusStatusBarPanel.Text)
                       End Sub)
    End Sub

    <Fact>
    Public Sub ModeMenuAndMeasureButtonsMoveBetweenRetrieveReadyAndMeasure()
        onWindowThread(Sub()
                           Dim panel As MainPanel = startWindow()
                           Dim test As Test = mellarex.Sre.Gopher.Test
                           Assert.False(panel.startStopToolBarButton.Visible)
                           panel.modeToolBarButton.DropDownMenu.MenuItems(0).PerformClick()
                           Assert.True(test.InReadyState)
                           Assert.Equal("MEASURE MODE", panel.modeToolBarButton.Text)
                           panel.sreToolBarButton.Pushed = True
                           ' The pushed SRE button as sender makes the request choose the SRE
                           ' protocol.
                           GetType(MainPanel).GetMethod("processMeasureRequest", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(panel, New Object() {panel.sreToolBarButton})
                           Assert.True(test.InMeasureState)
                           Assert.Equal(TestProtocol.SreTest, test.Protocol.Number)
                           Assert.True(panel.startStopToolBarButton.Visible)
                           ' The second Mode item goes back to Retrieve and hides the start/stop
                           ' button again.
                           panel.modeToolBarButton.DropDownMenu.MenuItems(1).PerformClick()
                           Assert.True(test.InRetrieveState)
                           Assert.False(panel.startStopToolBarButton.Visible)
                       End Sub)
    End Sub

    <Fact>
    Public Sub SimulatedTestProcessesEpochsOnTheTimerUntilStopped()
        onWindowThread(Sub()
                           Dim panel As MainPanel = startWindow()
                           Dim test As Test = mellarex.Sre.Gopher.Test
                           signal(panel, TestSignal.Stop)
                           ' Stop then Measure bring the test from Retrieve to Measure before
                           ' measuring starts.
                           signal(panel, TestSignal.Measure)
                           test.Protocol.Number = TestProtocol.SreTest
                           GetType(MainPanel).GetMethod("enterMeasuringState", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(panel, Nothing)
                           Assert.True(test.InMeasuringState)
                           pump(3)
                           ' Three seconds let the timer process some epochs but not all: at least
                           ' one and fewer than EpochCount.
                           Assert.InRange(test.CurrentEpochNumber, 1, test.EpochCount - 1)
                           Assert.NotEqual(String.Empty, panel.currentSreLabel.Text)
                           signal(panel, TestSignal.Stop)
                           Assert.True(test.InMeasureState)
                           ' Stopped before the last epoch, so no annual data can be had.
                           Assert.False(test.HasViableAnnualData)
                       End Sub)
    End Sub

    <Fact>
    Public Sub ClosingTheWindowEndsInTheNoneStateAndSavesTheSettings()
        onWindowThread(Sub()
                           Dim panel As MainPanel = startWindow()
                           Dim settings As String = mellarex.Sre.FileManager.SettingsFilePathName
                           ' Deleted first so that the file found afterwards can only come from
                           ' Close; onWindowThread writes the old text back later.
                           If IO.File.Exists(settings) Then IO.File.Delete(settings)
                           panel.Close()
                           Assert.True(panel.IsDisposed)
                           Assert.True(mellarex.Sre.Gopher.Test.InNoneState)
                           Assert.True(IO.File.Exists(settings))
                       End Sub)
    End Sub

End Class

' Drives the SETTINGS tab, the message list and log, and closing the main window through the
' MainWindow helpers. Each test runs on the window's own thread and starts the window; most pick
' the first Mode menu item to reach Ready state before editing. Entries are checked by calling the
' private Validating handlers through refused, and pages are switched because leaving a page
' applies its entries. The restart test closes the window and disposes the gopher between two
' startWindow calls, so what it reads the second time came from the settings saved on closing.
Imports System.Reflection
Imports mellarex.Sre
Imports mellarex.Sre.Assemblies

''' <summary> The SETTINGS tab, the messages and log, closing the window. </summary>
<Collection("Main window")>
Public Class JobSettingsTests

    <Fact>
    Public Sub SettingsTypedInAreCheckedWrittenAndShownAgainAfterARestart()
        onWindowThread(Sub()
                           Dim panel As MainPanel = startWindow()
                           panel.modeToolBarButton.DropDownMenu.MenuItems(0).PerformClick()
                           panel.settingsTabControl.SelectedTab = panel.stationTabPage
                           ' A slash is one of the characters a file name cannot hold; ST-7 passes
                           ' and is checked again after the restart.
                           Assert.True(refused(panel, "stationNumberTextBox_Validating", panel.stationNumberTextBox, "ST/7"))
                           Assert.False(refused(panel, "stationNumberTextBox_Validating", panel.stationNumberTextBox, "ST-7"))
                           panel.settingsTabControl.SelectedTab = panel.optionsSttingsTabPage
                           panel.optionsTabControl.SelectedTab = panel.programOptionsTabPage
                           ' Picking MCF makes the meter flow rate read in MCF/day, which the
                           ' label shows.
                           panel.mcfRadioButton.Checked = True
                           panel.settingsTabControl.SelectedTab = panel.meterTabPage
                           Assert.Contains("[MCF/DAY]", panel.meterFlowRateTextBoxLabel.Text)
                           panel.meterFlowRateTextBox.Text = "20000"
                           panel.meterFlowingPressureTextBox.Text = "1500"
                           Assert.False(refused(panel, "orificeCoefficientCalculation_Validating", panel.meterDPTextBox, "50"))
                           ' 20000 MCF/day is 833333 cubic feet an hour, over the root of 1500 psig by 50 inH2O
                           Assert.Equal(3042.9, Double.Parse(panel.meterOrificeCoefficientTextBox.Text, Globalization.CultureInfo.InvariantCulture), 1)
                           panel.meterNumberTextBox.Text = "M-22"
                           panel.settingsTabControl.SelectedTab = panel.stationTabPage
                           ' Close writes the settings file, as the closing tests check, and the
                           ' gopher is disposed before the window starts again.
                           panel.Close()
                           mellarex.Sre.Gopher.GetInstance.Dispose()

                           panel = startWindow()
                           panel.settingsTabControl.SelectedTab = panel.meterTabPage
                           Assert.Equal("M-22", panel.meterNumberTextBox.Text)
                           ' The flow rate comes back formatted with two decimals, not as typed.
                           Assert.Equal("20000.00", panel.meterFlowRateTextBox.Text)
                           Assert.Contains("[MCF/DAY]", panel.meterFlowRateTextBoxLabel.Text)
                           Assert.Equal(3042.9, Double.Parse(panel.meterOrificeCoefficientTextBox.Text, Globalization.CultureInfo.InvariantCulture), 1)
                           panel.settingsTabControl.SelectedTab = panel.stationTabPage
                           Assert.Equal("ST-7", panel.stationNumberTextBox.Text)
                       End Sub)
    End Sub

    <Fact>
    Public Sub EntriesTheHandlersRefuseAreHeldInTheirBoxes()
        onWindowThread(Sub()
                           Dim panel As MainPanel = startWindow()
                           panel.modeToolBarButton.DropDownMenu.MenuItems(0).PerformClick()
                           ' Refused entries: a question mark in a meter number, a number of
                           ' blanks only, a blank operator name and a price that is not a number;
                           ' a refusal sets Cancel, which keeps focus in the box.
                           Assert.True(refused(panel, "meterNumberTextBox_Validating", panel.meterNumberTextBox, "M?1"))
                           Assert.True(refused(panel, "meterNumberTextBox_Validating", panel.meterNumberTextBox, "  "))
                           Assert.True(refused(panel, "operatorTextBox_Validating", panel.operatorNameTextBox, " "))
                           Assert.True(refused(panel, "numeric_Validating", panel.stationGasPriceTextBox, "abc"))
                           Assert.False(refused(panel, "numeric_Validating", panel.testSessionDurationTextBox, "60"))
                           ' An accepted duration is committed to the shared test as a Single at
                           ' once.
                           Assert.Equal(60.0F, mellarex.Sre.Gopher.Test.Duration)
                           ' a coefficient is computed only from three numbers
                           Dim coefficient As String = panel.meterOrificeCoefficientTextBox.Text
                           panel.meterFlowingPressureTextBox.Text = "1500"
                           panel.meterDPTextBox.Text = "50"
                           Assert.True(refused(panel, "orificeCoefficientCalculation_Validating", panel.meterFlowRateTextBox, "lots"))
                           Assert.Equal(coefficient, panel.meterOrificeCoefficientTextBox.Text)
                       End Sub)
    End Sub

    <Fact>
    Public Sub LeavingTheSettingsWithANonNumberIsRefusedAndAValidEntryIsCommitted()
        onWindowThread(Sub()
                           Dim panel As MainPanel = startWindow()
                           panel.settingsTabControl.SelectedTab = panel.stationTabPage
                           Dim price As Decimal = mellarex.Sre.Gopher.Station.GasPrice
                           panel.ActiveControl = panel.stationGasPriceTextBox
                           panel.stationGasPriceTextBox.Text = "abc"
                           ' focus leaves the settings tab control, as Tab from the last box does
                           panel.ActiveControl = panel.mainTabControl
                           ' Setting ActiveControl validates the box being left; the handler
                           ' cancels, so focus stays in the gas price box and the station price is
                           ' unchanged.
                           Assert.Same(panel.stationGasPriceTextBox, panel.ActiveControl)
                           Assert.Equal(price, mellarex.Sre.Gopher.Station.GasPrice)
                           panel.stationGasPriceTextBox.Text = "14.5"
                           panel.ActiveControl = panel.mainTabControl
                           ' A number is committed as the Decimal 14.5 when focus leaves.
                           Assert.Equal(14.5D, mellarex.Sre.Gopher.Station.GasPrice)
                           ' closing while a file is reviewed (the substate Compute and RETRIEVE set) validates the whole window, with focus in the refused entry:
                           ' nothing is committed or thrown
                           mellarex.Sre.Gopher.Test.CurrentSubState = mellarex.Sre.Gopher.Test.ReviewingSubstate
                           Dim thrown As Exception = Nothing
                           ' Exceptions on this thread that reach the message loop go to
                           ' Application.ThreadException; the handler keeps the last one so the
                           ' assertion can see it.
                           Dim handler As Threading.ThreadExceptionEventHandler = Sub(sender, e) thrown = e.Exception
                           AddHandler Application.ThreadException, handler
                           panel.ActiveControl = panel.stationGasPriceTextBox
                           panel.stationGasPriceTextBox.Text = "abc"
                           panel.Close()
                           ' Removed before asserting, as the handler captures this test's local.
                           RemoveHandler Application.ThreadException, handler
                           Assert.Null(thrown)
                       End Sub)
    End Sub

    <Fact>
    Public Sub DescriptionDirectMountOnlyAndDataFolderOptionsApply()
        onWindowThread(Sub()
                           Dim panel As MainPanel = startWindow()
                           Dim test As Test = mellarex.Sre.Gopher.Test
                           panel.modeToolBarButton.DropDownMenu.MenuItems(0).PerformClick()
                           test.Protocol.Number = TestProtocol.SreTest
                           panel.settingsTabControl.SelectedTab = panel.testSettingTabPage
                           panel.testTitleTextBox.Text = "my title"
                           ' The default replaces the typed title both in the test and in the box;
                           ' the protocol was set first because the default is that protocol's
                           ' configured title.
                           panel.restoreDefaultDescriptionButton.PerformClick()
                           Assert.Equal(test.Protocol.ConfigTestTitle, test.Title)
                           Assert.Equal(test.Protocol.ConfigTestTitle, panel.testTitleTextBox.Text)

                           panel.settingsTabControl.SelectedTab = panel.optionsSttingsTabPage
                           panel.optionsTabControl.SelectedTab = panel.programOptionsTabPage
                           Dim files As FileManager = mellarex.Sre.Gopher.SreFileManager
                           Dim directOnly As Boolean = files.UsingDirectMountOnly
                           ' The option follows the check box both ways, and the box ends at its
                           ' first value.
                           panel.usingDirectMountOnlyCheckBox.Checked = Not directOnly
                           Assert.Equal(Not directOnly, files.UsingDirectMountOnly)
                           panel.usingDirectMountOnlyCheckBox.Checked = directOnly
                           Assert.Equal(directOnly, files.UsingDirectMountOnly)
                           Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "sre" & Guid.NewGuid.ToString("N"))
                           IO.Directory.CreateDirectory(folder)
                           Try
                               panel.parentDataFolderLabel.Text = folder
                               ' Leaving the options page applies the folder label; an existing
                               ' folder is taken.
                               panel.settingsTabControl.SelectedTab = panel.operatorTabPage
                               Assert.Equal(folder, files.ParentDataFolderPathName)
                               panel.settingsTabControl.SelectedTab = panel.optionsSttingsTabPage
                               panel.parentDataFolderLabel.Text = IO.Path.Combine(folder, "missing")
                               panel.settingsTabControl.SelectedTab = panel.operatorTabPage
                               ' A folder that does not exist is not taken, and the earlier one
                               ' stays.
                               Assert.Equal(folder, files.ParentDataFolderPathName)
                           Finally
                               ' Recursive, so the folder goes even if something was written into
                               ' it.
                               IO.Directory.Delete(folder, True)
                           End Try
                       End Sub)
    End Sub

    <Fact>
    Public Sub MessagesAreListedOnTheMessagesTabAndWrittenToTheLogFile()
        onWindowThread(Sub()
                           Dim panel As MainPanel = startWindow()
                           Dim message As String = "pressure check " & Guid.NewGuid.ToString("N")
                           mellarex.Sre.Assemblies.Gopher.logMessage(True, mellarex.Support.IO.Category.Warning, message)
                           ' The newest message is on the first line, a warning prefixed by w. and
                           ' a space.
                           Assert.Contains("w. " & message, panel.notesMessageList.MessagesTextBox.Lines(0))
                           ' The warning shows on the main tab control until the messages tab is
                           ' selected, which clears it.
                           Assert.Equal(message, panel.warningEnunciator.GetError(panel.mainTabControl))
                           panel.mainTabControl.SelectedTab = panel.messagesTabPage
                           Assert.Equal(String.Empty, panel.warningEnunciator.GetError(panel.mainTabControl))
                           Dim log As String = mellarex.Sre.Assemblies.Gopher.LogWriter.FilePathName
                           ' The log file sits in a folder named Logs and holds a line with the
                           ' category, a comma and the message.
                           Assert.Equal("Logs", IO.Path.GetFileName(IO.Path.GetDirectoryName(log)))
                           Assert.Contains("Warning, " & message, IO.File.ReadAllText(log))
                       End Sub)
    End Sub

    <Fact>
    Public Sub ClosingTheWindowDuringATestStopsItAndSavesTheSettings()
        onWindowThread(Sub()
                           Dim panel As MainPanel = startWindow()
                           Dim test As Test = mellarex.Sre.Gopher.Test
                           panel.modeToolBarButton.DropDownMenu.MenuItems(0).PerformClick()
                           test.Protocol.Number = TestProtocol.SreTest
                           ' The private enterMeasuringState starts measuring directly, without
                           ' the toolbar.
                           GetType(MainPanel).GetMethod("enterMeasuringState", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(panel, Nothing)
                           Assert.True(test.InMeasuringState)
                           ' A random suffix makes the name found in the settings file this test's
                           ' own.
                           Dim name As String = "Operator " & Guid.NewGuid.ToString("N").Substring(0, 8)
                           mellarex.Sre.Gopher.User.Name = name
                           panel.Close()
                           Assert.True(test.InNoneState)
                           ' The simulation timer is a private property, read by reflection; it
                           ' must be stopped once the window is closed.
                           Assert.False(CType(GetType(MainPanel).GetProperty("simulationTimer", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(panel), Timer).Enabled)
                           Assert.Contains("Name=" & name, IO.File.ReadAllText(FileManager.SettingsFilePathName))
                       End Sub)
    End Sub

End Class

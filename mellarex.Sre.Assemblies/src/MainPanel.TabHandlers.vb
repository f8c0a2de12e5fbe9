#Region " Imports "


Imports System.ComponentModel
Imports System.Math
Imports System.IO

Imports mellarex.Support
Imports mellarex.Support.Text
Imports mellarex.Support.IO
Imports mellarex.Support.Collections
Imports mellarex.Drivers

Imports mellarex.Sre
Imports mellarex.Sre.Gopher

#End Region


Partial Friend Class MainPanel
	Inherits System.Windows.Forms.Form

#Region " Private "


#Region " Variables "

#End Region

#Region " Enumerations "

	''' <summary>
	''' Implicit values run from BiasUp = 0 to Zero = 15; no member takes 16, and from Previous = 17
	''' the numbering continues to ComputeUp = 27.
	''' </summary>
	Private Enum imageIndex

		' these images are returned from the resource 
		' manager to the main Main form.
		BiasUp
		BookMark
		NoiseUp
		NoiseDown
		FastOff
		FastOn
		GleUp
		GleDown
		Go
		StartUp
		StartDown
		Print
		Report
		SreUp
		SreDown
		Zero

		''' <summary>
		''' An alias, so [First] and Zero both equal 15 and compare equal.
		''' </summary>
		[First] = Zero
		''' <summary>
		''' Setting this value explicitly restarts the implicit count, so [Next] is 18 and Last is
		''' 19.
		''' </summary>
		Previous = 17
		[Next]
		Last
		Patient
		Authorize
		FolderUp
		BiasDown
		StopDown
		MeasureDown
		RetrieveDown
		ComputeUp
	End Enum

#End Region

#Region " EVENT HANDLERS "

#Region " MAIN PANEL"

	''' <summary>
	''' While False, the three SelectedIndexChanged handlers return at once, so nothing is saved or
	''' entered until it is set.
	''' </summary>
	Private loaded As Boolean
	''' <summary>
	''' The leave routines read these to decide which page's entries to commit; Nothing means there
	''' is nothing to save.
	''' </summary>
	Private previousOptionsTabPage As TabPage
	Private previousMainTabPage As TabPage
	Private previousSettingTabPage As TabPage

	''' <summary>
	''' Saves changes if any to the main tab.
	''' </summary>	
	Private Sub leaveMainTab()

		' Nothing to manage when leaving this tab.
		If previousMainTabPage Is Nothing Then

			Return

		End If

		' Only the settings page has work to do on leave; the other listed pages commit nothing,
		' and any page not listed also falls through silently.
		Select Case previousMainTabPage.Name

			Case SettingTabPage.Name

				' Settings entries are copied into the model first, so the file written below
				' holds the current text.
				leaveSettingsTab()

				' Settings go to disk only in the measure or ready state; in any other state they
				' stay in memory only.
				If Test.InMeasureState OrElse Test.InReadyState Then

					statusStatusBarPanel.Text = "Saving settings..."

					' write the settings.
					SreFileManager.WriteSettings()

					' Shown only after WriteSettings returns, so an exception from the write
					' leaves "Saving settings..." on the status bar.
					statusStatusBarPanel.Text = "Settings saved."

				End If

			Case sreTabPage.Name

			Case gleTabPage.Name

			Case calibrationTabPage.Name

			Case stripChartTabPage.Name

			Case messagesTabPage.Name

		End Select

	End Sub

	''' <summary>
	''' Commits the options page being left: volume units and the parent data folder. Both paths end
	''' by refreshing the main and settings status displays.
	''' </summary>
	Private Sub leaveOptionsTab()

		' Nothing to manage when leaving this tab.
		If previousOptionsTabPage Is Nothing Then

			Return

		End If

		Select Case previousOptionsTabPage.Name

			Case programOptionsTabPage.Name

				' set the units according to the 
				If mcfRadioButton.Checked Then

					' Checked Mcf selects Mcf per day; otherwise cubic feet per day. The time unit
					' is Day in both branches.
					Units.UserVolumeUnits = VolumeUnit.Mcf
					Units.UserTimeUnits = TimeUnit.Day

				Else

					Units.UserVolumeUnits = VolumeUnit.MMCF
					Units.UserTimeUnits = TimeUnit.Day

				End If

				' Runs after both unit properties are set, so the flow displays pick up the new
				' pair together.
				applyFlowUnits()

				Dim newParentDataFolderPathName As String = parentDataFolderLabel.Text

				' The ArgumentException handler covers both the folder check and the property
				' setter; either failure falls back to the verified folder.
				Try

					' An empty path skips the existence check and takes the verify branch, so the
					' label never keeps an empty path.
					If newParentDataFolderPathName.Length > 0 AndAlso mellarex.Support.IO.Manager.FolderExists(newParentDataFolderPathName) Then

						SreFileManager.ParentDataFolderPathName = newParentDataFolderPathName
						_statusMessage = "Parent folder located."

						' log the new parent folder to the Events log.
						Gopher.LogVerboseUserMessage(_statusMessage)

					Else

						_statusMessage = "Parent folder not located.  Verifying..."
						Gopher.LogWarningWarningMessage(_statusMessage)

						' The label is overwritten with whatever path the file manager verifies,
						' so a rejected entry is replaced rather than kept.
						parentDataFolderLabel.Text = SreFileManager.VerifyParentDataFolder


					End If

				Catch ex As ArgumentException

					' display error message and reset to existing path
					_statusMessage = "Failed setting Parent folder.  Verifying..."
					Gopher.LogWarningWarningMessage(_statusMessage)

					parentDataFolderLabel.Text = SreFileManager.VerifyParentDataFolder

				End Try

				' Shows the last message set above: located, not located, or failed.
				statusStatusBarPanel.Text = _statusMessage


			Case sreOptionsTabPage.Name

			Case gleOptionsTabPage.Name

			' A page that is not listed gets a warning in both the status bar and the log, but the
			' status refresh below still runs.
			Case Else

				_statusMessage = "Unhandled case number leaving the Options Tab."
				statusStatusBarPanel.Text = _statusMessage
				Gopher.LogWarningWarningMessage(_statusMessage)

		End Select

		updateMainStatusPanel()
		updateSettingsStatusBar()

	End Sub

	Private Sub leaveSettingsTab()

		' Nothing to manage when leaving this tab.
		If previousSettingTabPage Is Nothing Then

			Return

		End If

		' Each case copies one page's text boxes into the shared model objects, trimming free
		' text. Parse calls rely on the Validating handlers having already rejected non-numeric
		' text, because Parse throws on bad input.
		Select Case previousSettingTabPage.Name

			Case operatorTabPage.Name

				' set the operator 
				User.Name = operatorNameTextBox.Text.Trim
				User.Id = operatorIdTextBox.Text.Trim

			Case organizationTabPage.Name

				Organization.Name = organizationNameTextBox.Text.Trim
				Organization.Address = organizationAddressTextBox.Text.Trim
				Organization.City = organizationCityTextBox.Text.Trim
				Organization.State = organizationStateTextBox.Text.Trim
				Organization.ZipCode = organizationZipTextBox.Text.Trim

			Case stationTabPage.Name

				Station.Name = stationNameTextBox.Text.Trim
				Station.Number = stationNumberTextBox.Text.Trim
				Station.LocationOne = stationLocationOneTextBox.Text.Trim
				Station.LocationTwo = stationLocationTwoTextBox.Text.Trim
				' Parsed as Decimal with the program culture, so the decimal separator follows
				' Gopher.CultureInfo rather than the machine's locale.
				Station.GasPrice = Decimal.Parse(stationGasPriceTextBox.Text, Gopher.CultureInfo)

			Case meterTabPage.Name

				' set the Meter information
				Meter.Flow = Convert.ToSingle(Units.ToProgramFlow(Single.Parse(meterFlowRateTextBox.Text, Gopher.CultureInfo)))
				Meter.Size = Single.Parse(meterSizeTextBox.Text, Gopher.CultureInfo)
				Meter.Pressure = Single.Parse(meterFlowingPressureTextBox.Text, Gopher.CultureInfo)
				Meter.DP = Single.Parse(meterDPTextBox.Text, Gopher.CultureInfo)
				' Stores whatever the coefficient box holds, whether typed by hand or written by
				' the orifice coefficient calculation.
				Meter.OrificeCoefficient = Single.Parse(meterOrificeCoefficientTextBox.Text, Gopher.CultureInfo)
				Meter.PulsationDescription = meterPulsationTextBox.Text.Trim
				Meter.Number = meterNumberTextBox.Text.Trim

			Case testSettingTabPage.Name

				' Title and details are committed here only when the protocol is not Other;
				' testTextBox_Validating still stores them on each valid edit regardless of
				' protocol.
				If Not Test.Protocol.Number = TestProtocol.None Then

					Test.Title = testTitleTextBox.Text
					Test.Details = testDetailsTextBox.Text

				End If

			Case optionsSttingsTabPage.Name

				' The options pages are nested inside the settings page, so leaving it also
				' commits the options page that was showing.
				leaveOptionsTab()

			Case Else

				_statusMessage = "Unhandled case number leaving the Settings Tab."
				statusStatusBarPanel.Text = _statusMessage
				Gopher.LogWarningWarningMessage(_statusMessage)

		End Select

		' leaveOptionsTab also refreshes these, so on that path they run twice, which is harmless.
		updateMainStatusPanel()
		updateSettingsStatusBar()

	End Sub

	''' <summary>
	''' Leave runs before enter, so the outgoing page is committed before enterMainTab handles the
	''' new selection.
	''' </summary>
	Private Sub mainTabControl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mainTabControl.SelectedIndexChanged

		' Get out if form not completely loaded yet
		If Not loaded Then Exit Sub

		leaveMainTab()
		enterMainTab()


	End Sub

	''' <summary>
	''' Fires when focus moves out of the whole options control without a tab change, so the visible
	''' page is still committed.
	''' </summary>
	Private Sub optionsTabControl_Leave( _
		 ByVal sender As Object, _
		 ByVal e As System.EventArgs) Handles optionsTabControl.Leave

		leaveOptionsTab()

	End Sub

	''' <summary>
	''' The same leave-then-enter order as the main tab control, gated by the loaded flag.
	''' </summary>
	Private Sub optionsTabControl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optionsTabControl.SelectedIndexChanged

		' Get out if form not completely loaded yet
		If Not loaded Then Exit Sub

		leaveOptionsTab()
		enterOptionsTab()

	End Sub

	''' <summary>
	''' Prepares the calibration controls.
	''' </summary>
	Private Sub prepareCalibrationTabPage()

		' enable calibration for the direct mount sensor
		directMountCalGroupBox.Visible = True
		' Each sensor's calibration line builds its own context menu, and the hand cursor marks
		' the group as clickable.
		directMountCalGroupBox.ContextMenu = Test.DirectMountSensor.CalibrationLine.CreateCalibrationLineContextMenu()
		directMountCalGroupBox.Cursor = Cursors.Hand

		' The remote group gets a menu and cursor only when a remote sensor is in use; otherwise
		' it is hidden.
		If UsingRemoteSensor Then

			' load and visible needed here to have font setting work.
			remoteMountCalGroupBox.Visible = True
			remoteMountCalGroupBox.ContextMenu = Test.RemoteMountSensor.CalibrationLine.CreateCalibrationLineContextMenu()
			remoteMountCalGroupBox.Cursor = Cursors.Hand

		Else

			remoteMountCalGroupBox.Visible = False

		End If

		' Both buttons are made visible but left disabled, so they appear without being usable
		' until enabled elsewhere.
		lowPressureCalibrationButton.Visible = True
		highPressureCalibrationButton.Visible = True
		highPressureCalibrationButton.Enabled = False
		lowPressureCalibrationButton.Enabled = False

		' turn off the calibration groups
		directMountCalGroupBox.Enabled = False
		remoteMountCalGroupBox.Enabled = False

		' Runs after every visibility change above, so layout sees the final set of shown controls
		' before the display status is refreshed.
		repositionControls()

		' set master status
		updateCalibrationDisplay()

	End Sub

	''' <summary>
	''' Like the options Leave handler, this commits the current settings page when focus leaves the
	''' control without a tab change. It runs once the boxes left have validated, as Leave comes
	''' before their Validating; a validation of the whole form leaves focus inside and commits
	''' nothing.
	''' </summary>
	Private Sub settingsTabControl_Leave( _
		 ByVal sender As System.Object, _
		 ByVal e As System.EventArgs) Handles settingsTabControl.Validated

		If Not settingsTabControl.Contains(ActiveControl) Then leaveSettingsTab()

	End Sub

	Private Sub settingsTabControl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles settingsTabControl.SelectedIndexChanged

		' Get out if form not completely loaded yet
		If Not loaded Then Exit Sub

		leaveSettingsTab()
		enterSettingsTab()

	End Sub

	''' <summary>
	''' shows the Scope Chart (Dp Signal) properties form.
	''' </summary>
	Private Sub openDpSignelChartPropertiesButton_Click( _
	 ByVal sender As System.Object, ByVal e As System.EventArgs) _
	  Handles openDpSignelChartPropertiesButton.Click

		' Each chart button only opens that chart's own properties form; no values are read back
		' here.
		ScopeChart.ShowProperties()

	End Sub

	''' <summary>
	''' shows the Spectrum Chart (DP Spectrum) properties form.
	''' </summary>
	Private Sub openSpectrumChartPropertiesButton_Click( _
		  ByVal sender As System.Object, ByVal e As System.EventArgs) _
		  Handles openSpectrumChartPropertiesButton.Click

		SpectrumChart.ShowProperties()

	End Sub

	''' <summary>
	''' shows the Dp Chart (DP Histogram) properties form.
	''' </summary>
	Private Sub openDpChartPropertiesButton_Click( _
	 ByVal sender As System.Object, ByVal e As System.EventArgs) _
	  Handles openDpChartPropertiesButton.Click

		DPChart.ShowProperties()

	End Sub

	''' <summary>
	''' shows the Gle Chart properties form.
	''' </summary>
	Private Sub openGleChartPropertiesButton_Click( _
	 ByVal sender As System.Object, ByVal e As System.EventArgs) _
	  Handles openGleChartPropertiesButton.Click

		GleChart.ShowProperties()

	End Sub

	''' <summary>
	''' shows the gle spectrum properties form.
	''' </summary>
	Private Sub openSpectrumPropertiesButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles openSpectrumPropertiesButton.Click

		' Opens the spectrum properties of the direct mount sensor only, even when a remote sensor
		' is in use.
		Test.DirectMountSensor.Spectrum.ShowProperties()

	End Sub

	''' <summary>
	''' Selects the organization text on entering the box.
	''' </summary>
	Private Sub organizationTextBox_Enter(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) _
		Handles organizationZipTextBox.Enter, _
		organizationStateTextBox.Enter, _
		organizationCityTextBox.Enter, _
		organizationAddressTextBox.Enter, _
		organizationNameTextBox.Enter

		' Selecting all the text on entry lets typing replace the whole value; for an empty box
		' the length is 0 and nothing is selected.
		Dim box As TextBox
		box = CType(sender, System.Windows.Forms.TextBox)
		box.SelectionStart = 0
		box.SelectionLength = box.Text.Length

	End Sub

	''' <summary>
	''' Selects the meter text on entering the box.
	''' </summary>
	Private Sub meterTextBox_Enter(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) _
		Handles meterPulsationTextBox.Enter, _
		meterSizeTextBox.Enter, _
		meterFlowRateTextBox.Enter, _
		meterFlowingPressureTextBox.Enter, _
		meterDPTextBox.Enter, _
		meterOrificeCoefficientTextBox.Enter

		Dim box As TextBox
		box = CType(sender, System.Windows.Forms.TextBox)
		box.SelectionStart = 0
		box.SelectionLength = box.Text.Length

	End Sub

	''' <summary>
	''' Selects the operator text on entering the box.
	''' </summary>
	Private Sub operatorTextBox_Enter(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) _
		Handles operatorNameTextBox.Enter, _
		operatorIdTextBox.Enter

		Dim box As TextBox
		box = CType(sender, System.Windows.Forms.TextBox)
		box.SelectionStart = 0
		box.SelectionLength = box.Text.Length

	End Sub

	''' <summary>
	''' Selects the station text on entering the box.
	''' </summary>
	Private Sub stationTextBox_Enter(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) _
		Handles stationNameTextBox.Enter, _
		stationNumberTextBox.Enter, _
		stationLocationOneTextBox.Enter, _
		stationLocationTwoTextBox.Enter, _
		stationGasPriceTextBox.Enter

		Dim box As TextBox
		box = CType(sender, System.Windows.Forms.TextBox)
		box.SelectionStart = 0
		box.SelectionLength = box.Text.Length

	End Sub

	''' <summary>
	''' Selects the test text on entering the box.
	''' </summary>
	Private Sub testTextBox_Enter(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) _
		Handles testSessionDurationTextBox.Enter

		Dim box As TextBox
		box = CType(sender, System.Windows.Forms.TextBox)
		box.SelectionStart = 0
		box.SelectionLength = box.Text.Length

	End Sub

	''' <summary>
	''' Validates the meter number.
	''' </summary>
	Private Sub meterNumberTextBox_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles meterNumberTextBox.Validating

		' Valid means non-empty after trimming and free of the characters
		' IncludesIllegalFileCharacters rejects.
		Dim box As TextBox
		box = CType(sender, System.Windows.Forms.TextBox)

		' clear any error message
		enunciate(box, String.Empty)

		If box.Text.Trim.Length = 0 Then

			' tell them they must enter the number
			_statusMessage = "Meter number must not be empty."
			enunciate(box, _statusMessage)
			' Cancelling keeps focus in the box until the entry passes.
			e.Cancel = True
			Exit Sub
		ElseIf IncludesIllegalFileCharacters(box.Text) Then

			' illegal characters.
			_statusMessage = String.Format(Gopher.CultureInfo, "Meter number must not include the '{0}' characters", "/\:*?""<>|") ' these are the illegal characters
			enunciate(box, _statusMessage)
			e.Cancel = True
			Exit Sub
		End If

	End Sub

	''' <summary>
	''' Validates the station number.
	''' </summary>
	Private Sub stationNumberTextBox_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles stationNumberTextBox.Validating

		Dim box As TextBox
		box = CType(sender, System.Windows.Forms.TextBox)

		' clear any error message
		enunciate(box, String.Empty)

		' The same rules as the meter number: text of only spaces, such as "  ", trims to length 0
		' and is rejected.
		If box.Text.Trim.Length = 0 Then

			' tell them they must enter the number
			_statusMessage = "Station number must not be empty."
			enunciate(box, _statusMessage)
			e.Cancel = True
			Exit Sub
		ElseIf IncludesIllegalFileCharacters(box.Text) Then

			' illegal characters.
			_statusMessage = String.Format(Gopher.CultureInfo, "Station number must not include the '{0}' characters", "/\:*?""<>|") ' these are the illegal characters
			enunciate(box, _statusMessage)
			e.Cancel = True
			Exit Sub
		End If

	End Sub

	''' <summary>
	''' Validates the text and converts it to a program setting.
	''' </summary>
	Private Sub numeric_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _
testSessionDurationTextBox.Validating, _
meterSizeTextBox.Validating, _
meterOrificeCoefficientTextBox.Validating, _
stationGasPriceTextBox.Validating

		Dim box As TextBox
		box = CType(sender, System.Windows.Forms.TextBox)

		' clear any error message
		enunciate(box, String.Empty)

		' Checked in order: all-blank text is rejected before IsNumber is asked.
		If box.Text.Trim.Length = 0 OrElse Not mellarex.Support.Text.Manager.IsNumber(box.Text) Then

			' tell them they must enter the number
			_statusMessage = "Enter a numeric value"
			enunciate(box, _statusMessage)
			e.Cancel = True

		ElseIf box Is testSessionDurationTextBox Then

			' set the test duration if changed
			Test.Duration = Single.Parse(testSessionDurationTextBox.Text, Gopher.CultureInfo)

			rescaleChartsIfChanged()

		End If

	End Sub

	''' <summary>
	''' Validates all of the calibration items.  If all are valid, the orifice coefficient is calculated.
	''' </summary>
	Private Sub orificeCoefficientCalculation_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _
	  meterFlowRateTextBox.Validating, _
	  meterFlowingPressureTextBox.Validating, _
	  meterDPTextBox.Validating

		Dim box As TextBox
		box = CType(sender, System.Windows.Forms.TextBox)

		' Sets the ErrorProvider directly, with the icon at the top right and no padding, instead
		' of going through enunciate.
		errorEnunciator.SetIconAlignment(box, ErrorIconAlignment.TopRight)
		errorEnunciator.SetIconPadding(box, 0)
		errorEnunciator.SetError(box, String.Empty)

		' The sender must be numeric itself; the other two boxes are then checked only so the
		' calculation can run.
		If box.Text.Trim.Length > 0 AndAlso mellarex.Support.Text.Manager.IsNumber(box.Text) Then

			' For example, flow "12.5" with pressure "abc" passes the sender check, fails here,
			' computes nothing and puts no error on the pressure box until that box is validated.
			If mellarex.Support.Text.Manager.IsNumber(meterFlowRateTextBox.Text) AndAlso _
			mellarex.Support.Text.Manager.IsNumber(meterFlowingPressureTextBox.Text) AndAlso _
			mellarex.Support.Text.Manager.IsNumber(meterDPTextBox.Text) Then

				' if all are valid numbers, then calculate the orifice coefficient
				meterOrificeCoefficientTextBox.Text = Meter.CalculateOrificeCoefficientText(Single.Parse(meterFlowingPressureTextBox.Text, Gopher.CultureInfo), _
				Single.Parse(meterDPTextBox.Text, Gopher.CultureInfo), Convert.ToSingle(Units.ToProgramFlow(Single.Parse(meterFlowRateTextBox.Text, Gopher.CultureInfo))))

				' Set the last orifice coefficient calculation date and time.
				Meter.OrificeCoefficientDateTime = DateTime.Now

				_statusMessage = "Calculated a new orifice coefficient."
				statusStatusBarPanel.Text = _statusMessage
				Gopher.LogInfoUserMessage(_statusMessage)

			End If

		Else

			' tell them they must enter the number
			errorEnunciator.SetError(box, "Enter a numeric value")

			' Cancelling holds focus on the offending box only; the other two boxes are not
			' marked.
			e.Cancel = True

		End If

	End Sub


	''' <summary>
	''' Validates organization information.
	''' </summary>
	Private Sub organizationTextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _
organizationZipTextBox.Validating, _
organizationStateTextBox.Validating, _
organizationCityTextBox.Validating, _
organizationAddressTextBox.Validating, _
organizationNameTextBox.Validating

		Dim box As TextBox
		box = CType(sender, System.Windows.Forms.TextBox)

		' clear any error message
		enunciate(box, String.Empty)

		' Every organization field is required; only emptiness after trimming is checked, not
		' format.
		If box.Text.Trim.Length = 0 Then

			' tell them they must enter the number
			_statusMessage = "Organization information must not be empty."
			enunciate(box, _statusMessage)
			e.Cancel = True
			Exit Sub
		End If

	End Sub

	''' <summary>
	''' Validates meter information.
	''' </summary>
	Private Sub meterTextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles meterPulsationTextBox.Validating

		Dim box As TextBox
		box = CType(sender, System.Windows.Forms.TextBox)

		' clear any error message
		enunciate(box, String.Empty)

		' Only the pulsation box uses this rule; the numeric meter boxes use the numeric and
		' orifice coefficient validators instead.
		If box.Text.Trim.Length = 0 Then

			' tell them they must enter the number
			_statusMessage = "Meter information must not be empty."
			enunciate(box, _statusMessage)
			e.Cancel = True
			Exit Sub
		End If

	End Sub

	''' <summary>
	''' Validates operator information.
	''' </summary>
	Private Sub operatorTextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles operatorNameTextBox.Validating, _
																			   operatorIdTextBox.Validating

		Dim box As TextBox
		box = CType(sender, System.Windows.Forms.TextBox)

		' clear any error message
		enunciate(box, String.Empty)

		' Both operator fields, name and id, must be non-empty after trimming.
		If box.Text.Trim.Length = 0 Then

			' tell them they must enter the number
			_statusMessage = "Operator information must not be empty."
			enunciate(box, _statusMessage)
			e.Cancel = True
			Exit Sub
		End If

	End Sub

	''' <summary>
	''' Validates station information.
	''' </summary>
	Private Sub stationTextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles stationNameTextBox.Validating, _
																		   stationLocationOneTextBox.Validating, _
																		   stationLocationTwoTextBox.Validating

		Dim box As TextBox
		box = CType(sender, System.Windows.Forms.TextBox)

		' clear any error message
		enunciate(box, String.Empty)

		' The station number is excluded here because its own validator also checks for illegal
		' file characters.
		If box.Text.Trim.Length = 0 Then

			' tell them they must enter the number
			_statusMessage = "Station information must not be empty."
			enunciate(box, _statusMessage)
			e.Cancel = True
			Exit Sub
		End If

	End Sub

	''' <summary>
	''' Validates test information.
	''' </summary>
	Private Sub testTextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles testDetailsTextBox.Validating, _
																			   testTitleTextBox.Validating

		Dim box As TextBox
		box = CType(sender, System.Windows.Forms.TextBox)

		' clear any error message
		enunciate(box, String.Empty)

		If box.Text.Trim.Length = 0 Then

			' tell them they must enter the number
			_statusMessage = "Test information must not be empty."
			enunciate(box, _statusMessage)
			e.Cancel = True
			Exit Sub
		Else

			' set the test details
			If box Is testDetailsTextBox Then

				Test.Details = testDetailsTextBox.Text

			End If

			' set the test title
			If box Is testTitleTextBox Then

				Test.Title = testTitleTextBox.Text

			End If

		End If

	End Sub


#End Region


#End Region


#End Region

#Region "TEST CONTROLS"

#End Region

End Class

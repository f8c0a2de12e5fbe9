Imports System.Threading
Imports mellarex.Support
Imports mellarex.Drawing
''' <summary>
''' Allows Setting or getting the properties of the spectrum.
''' </summary>
Public Class SpectrumProperties


    ''' <summary>
    ''' The constructor stores itself as the shared instance only when that slot is empty and either
    ''' DefInstance is building it or this form type declares the assembly's entry point. Forms
    ''' created with New by other callers stay independent and leave _instance untouched.
    ''' </summary>
    Sub New()

        If _instance Is Nothing Then
            If _initializingDefInstance Then
                _instance = Me
            ElseIf System.Reflection.Assembly.GetExecutingAssembly().EntryPoint IsNot Nothing AndAlso System.Reflection.Assembly.GetExecutingAssembly().EntryPoint.DeclaringType Is Me.GetType() Then
                _instance = Me
            End If
        End If

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region " FORM INSTANCE "

    ''' <summary>
    ''' The shared default form, read by DefInstance and Instantiated.
    ''' </summary>
    Private Shared _instance As SpectrumProperties
    ''' <summary>
    ''' Set only around the New call in DefInstance, so the constructor can tell that it is building
    ''' the default instance.
    ''' </summary>
    Private Shared _initializingDefInstance As Boolean

    ''' <summary>
    ''' Returns the shared form, and builds a new one when none exists or the previous one has been
    ''' disposed.
    ''' </summary>
    Public Shared ReadOnly Property DefInstance() As SpectrumProperties
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                ' The flag makes the constructor assign _instance itself; the assignment on the
                ' next line stores the same object.
                _initializingDefInstance = True
                _instance = New SpectrumProperties()
                _initializingDefInstance = False
            End If
            Return _instance
        End Get
    End Property

#End Region
    ''' <summary>
    ''' The spectrum being edited, set by ShowDialog(Spectrum). The Validating handler and the OK
    ''' handler both dereference it, so the form must be opened through that overload.
    ''' </summary>
    Private _callingSpectrum As Spectrum
    ''' <summary>
    ''' Copies the spectrum's filter settings into the controls, then shows the form modally. The
    ''' result is OK only after okButton_Click has written the values back; callOffButton returns
    ''' Cancel.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal callingSpectrum As Spectrum) As System.Windows.Forms.DialogResult

        _callingSpectrum = callingSpectrum
        Me.lowFrequencyTextBox.Text = _callingSpectrum.ResonanceFilterLowFrequency.ToString(Gopher.CultureInfo)
        Me.highFrequencyTextBox.Text = _callingSpectrum.ResonanceFilterHighFrequency.ToString(Gopher.CultureInfo)
        Me.transitionBandTextBox.Text = _callingSpectrum.ResonanceFilterTransitionBand.ToString(Gopher.CultureInfo)
        ' Setting SelectedIndex raises SelectedIndexChanged, which swaps the picture, enables the
        ' fields and validates. It runs last so that validation reads the spectrum's values rather
        ' than the "1.00" defaults. The event does not fire if the index is unchanged, which can
        ' happen when the shared instance is reused. The enum value must match the combo order: No
        ' Filter, Low, High, Band Pass, Band Stop.
        Me.FilterTypeComboBox.SelectedIndex = CType(_callingSpectrum.ResonanceFilterType, Integer)
        ' Validation also runs directly, because the event above may not fire.
        validateTaperFilter()

        Return Me.ShowDialog()
    End Function
    Private _statusMessage As String = String.Empty
    Public ReadOnly Property StatusMessage() As String
        Get
            Return _statusMessage
        End Get
    End Property
    ''' <summary>
    ''' Checks the whole combination against the sensor sampling rate through
    ''' TaperFilter.ValidateFilterFrequencies. It shows any failure reason on the combo box and
    ''' disables OK until the combination is valid. All three boxes are parsed whether or not they
    ''' are enabled, and Double.Parse throws on text that is not numeric.
    ''' </summary>
    Private Sub validateTaperFilter()
        Dim samplingRate As Double = Gopher.Test.DirectMountSensor.SamplingRate
        Dim filterType As mellarex.Dsp.TaperFilterType = CType(Me.FilterTypeComboBox.SelectedIndex, mellarex.Dsp.TaperFilterType)
        Dim lowFrequency As Double = Double.Parse(Me.lowFrequencyTextBox.Text, Gopher.CultureInfo)
        Dim highFrequency As Double = Double.Parse(Me.highFrequencyTextBox.Text, Gopher.CultureInfo)
        Dim transitionBand As Double
        If Not Double.TryParse(Me.transitionBandTextBox.Text, System.Globalization.NumberStyles.Float Or System.Globalization.NumberStyles.AllowThousands, Gopher.CultureInfo, transitionBand) Then
            Me.validationErrorProvider.SetError(Me.FilterTypeComboBox, "Please enter numeric value")
            Me.okButton.Enabled = False
            Return
        End If
        Dim outcome As mellarex.Dsp.ValidationOutcome = mellarex.Dsp.TaperFilter.ValidateFilterFrequencies(filterType, samplingRate, lowFrequency, highFrequency, transitionBand)
        If outcome.Validated Then
            ' An empty string clears the error icon.
            Me.validationErrorProvider.SetError(Me.FilterTypeComboBox, String.Empty)
            Me.okButton.Enabled = True
        Else
            Me.validationErrorProvider.SetError(Me.FilterTypeComboBox, outcome.FailureReason)
            Me.okButton.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Indicates whether this form was instantiated.
    ''' </summary>
    Public Shared ReadOnly Property Instantiated() As Boolean
        Get
            ' True only while a shared instance exists and has not been disposed.
            Return Not (_instance Is Nothing OrElse _instance.IsDisposed)
        End Get
    End Property

    ''' <summary>
    ''' Runs the closed event.
    ''' </summary>
    Private Sub form_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
    End Sub


    ''' <summary>
    ''' Occurs when the form is being closed
    ''' </summary>
    ''' <param name="sender">Sender of the event</param>
    ''' <param name="e">Cancel event argument to optionally cancel the form close event</param>
    Private Sub form_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Sleep(0) gives up the rest of the thread's time slice; the close is never cancelled
        ' here.
        Thread.Sleep(0)
    End Sub

    ''' <summary>
    ''' Runs the form load event.
    ''' </summary>
    Private Sub form_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The bare Throw rethrows unchanged, and Finally restores the cursor even if the caption
        ' lookup fails.
        Try
            Me.Cursor = Cursors.WaitCursor

            Me.Text = Support.Product.File.ExtendedCaption()

            Me.CenterToScreen()

        Catch
            Throw
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' For each filter type, this shows its image, enables only the fields that type uses and sets
    ''' their tooltips. It then revalidates so that the OK button reflects the new type.
    ''' </summary>
    Private Sub filterTypeComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilterTypeComboBox.SelectedIndexChanged
        Dim filterType As mellarex.Dsp.TaperFilterType
        filterType = CType(Me.FilterTypeComboBox.SelectedIndex, mellarex.Dsp.TaperFilterType)
        ' The ImageList index is the enum value, so the images must be stored in the same order as
        ' the combo items.
        Me.filterPictureBox.Image = Me.ImageList1.Images(CType(filterType, Integer))
        Select Case filterType
            Case mellarex.Dsp.TaperFilterType.BandPass
                Me.highFrequencyTextBox.Enabled = True
                Me.tipsToolTip.SetToolTip(Me.highFrequencyTextBox, "The high frequency of the pass band. The filter stops frequencies above this frequency.")
                Me.lowFrequencyTextBox.Enabled = True
                Me.tipsToolTip.SetToolTip(Me.lowFrequencyTextBox, "The low frequency of the pass band. The filter stops frequencies below this frequency.")
                Me.transitionBandTextBox.Enabled = True
                Me.tipsToolTip.SetToolTip(Me.transitionBandTextBox, "The range of frequencies between the pass and stop bands.")
            Case mellarex.Dsp.TaperFilterType.BandReject
                Me.highFrequencyTextBox.Enabled = True
                Me.tipsToolTip.SetToolTip(Me.highFrequencyTextBox, "The high frequency of the stop band. The filter stops frequencies below this frequency and above the low frequency.")
                Me.lowFrequencyTextBox.Enabled = True
                Me.tipsToolTip.SetToolTip(Me.lowFrequencyTextBox, "The low frequency of the stop band. The filter stops frequencies above this frequency and below the high frequency.")
                Me.transitionBandTextBox.Enabled = True
                Me.tipsToolTip.SetToolTip(Me.transitionBandTextBox, "The range of frequencies between the pass and stop bands.")
            Case mellarex.Dsp.TaperFilterType.HighPass
                Me.highFrequencyTextBox.Enabled = True
                Me.tipsToolTip.SetToolTip(Me.highFrequencyTextBox, "The frequency of the filter. The filter stops frequencies below this frequency.")
                Me.lowFrequencyTextBox.Enabled = False
                Me.tipsToolTip.SetToolTip(Me.lowFrequencyTextBox, String.Empty)
                Me.transitionBandTextBox.Enabled = True
                Me.tipsToolTip.SetToolTip(Me.transitionBandTextBox, "The range of frequencies between the pass and stop band.")
            ' For a low-pass filter, only the low box holds the cutoff. The second SetToolTip on
            ' lowFrequencyTextBox replaces the first, so the tip that shows reads "above".
            Case mellarex.Dsp.TaperFilterType.LowPass
                Me.highFrequencyTextBox.Enabled = False
                Me.tipsToolTip.SetToolTip(Me.highFrequencyTextBox, String.Empty)
                Me.tipsToolTip.SetToolTip(Me.lowFrequencyTextBox, "The frequency of the filter. The filter stops frequencies below this frequency.")
                Me.lowFrequencyTextBox.Enabled = True
                Me.tipsToolTip.SetToolTip(Me.lowFrequencyTextBox, "The frequency of the filter. The filter stops frequencies above this frequency.")
                Me.transitionBandTextBox.Enabled = True
                Me.tipsToolTip.SetToolTip(Me.transitionBandTextBox, "The range of frequencies between the pass and stop band.")
            ' No Filter (index 0) and any value not matched above disable all three boxes.
            Case Else
                Me.highFrequencyTextBox.Enabled = False
                Me.tipsToolTip.SetToolTip(Me.highFrequencyTextBox, String.Empty)
                Me.lowFrequencyTextBox.Enabled = False
                Me.tipsToolTip.SetToolTip(Me.lowFrequencyTextBox, String.Empty)
                Me.transitionBandTextBox.Enabled = False
                Me.tipsToolTip.SetToolTip(Me.transitionBandTextBox, String.Empty)
        End Select
        validateTaperFilter()

    End Sub


    ''' <summary>
    ''' If WinForms.Manager.ValidatedControls reports a failure, DialogResult is reset to None so
    ''' the dialog stays open and nothing is written.
    ''' </summary>
    Private Sub okButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles okButton.Click

        If Not WinForms.Manager.ValidatedControls(Me) Then
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End If

        Dim transitionBand As Single
        If Not Single.TryParse(Me.transitionBandTextBox.Text, System.Globalization.NumberStyles.Float Or System.Globalization.NumberStyles.AllowThousands, Gopher.CultureInfo, transitionBand) Then
            Me.validationErrorProvider.SetError(Me.FilterTypeComboBox, "Please enter numeric value")
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End If

        ' The values are stored as Single, while validateTaperFilter checked them as Double, so a
        ' value can round slightly when it is saved.
        _callingSpectrum.ResonanceFilterType = CType(Me.FilterTypeComboBox.SelectedIndex, mellarex.Dsp.TaperFilterType)
        _callingSpectrum.ResonanceFilterLowFrequency = Single.Parse(Me.lowFrequencyTextBox.Text, Gopher.CultureInfo)
        _callingSpectrum.ResonanceFilterHighFrequency = Single.Parse(Me.highFrequencyTextBox.Text, Gopher.CultureInfo)
        _callingSpectrum.ResonanceFilterTransitionBand = transitionBand
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Runs for the low and high boxes only; the transition band box has no Validating handler. It
    ''' applies a numeric check, an upper bound of FrequencyRange and, for the low box, a lower
    ''' bound. The first failure sets the error and cancels, which keeps focus in the box.
    ''' </summary>
    Private Sub textBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles lowFrequencyTextBox.Validating, highFrequencyTextBox.Validating
        Dim testBox As TextBox = CType(sender, TextBox)
        validationErrorProvider.SetError(CType(testBox, Control), String.Empty)
        If Support.Text.Manager.IsNumber(testBox.Text) Then
            ' OK
        Else
            validationErrorProvider.SetError(CType(testBox, Control), "Please enter numeric value")
            e.Cancel = True
            Return
        End If

        Dim value As Single = Single.Parse(testBox.Text, Gopher.CultureInfo)
        Dim frequencyRange As Single = _callingSpectrum.FrequencyRange
        ' Only values strictly above the range fail. With FrequencyRange 500, 600 is rejected and
        ' 500 is accepted.
        If value > frequencyRange Then
            validationErrorProvider.SetError(CType(testBox, Control), String.Format(Gopher.CultureInfo, "Please enter frequency below {0} Hz", frequencyRange))
            e.Cancel = True
            Return
        Else
            ' OK
        End If

        ' The lower bound is the chart's AbscissaMin plus 2. With AbscissaMin 0, FrequencyMin is
        ' 2, so a low frequency of 1.5 is rejected; the high box skips this check.
        Dim FrequencyMin As Single = Convert.ToSingle(Gopher.SpectrumChart.AbscissaMin.Value) + 2
        If testBox Is Me.lowFrequencyTextBox AndAlso value < FrequencyMin Then
            validationErrorProvider.SetError(CType(testBox, Control), String.Format(Gopher.CultureInfo, "Please enter frequency above {0} Hz", FrequencyMin))
            e.Cancel = True
            Return
        Else
            ' OK
        End If
        ' Once this box passes its own checks, the full filter combination is revalidated.
        validateTaperFilter()

    End Sub

End Class

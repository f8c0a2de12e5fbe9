Imports System.ComponentModel
Imports mellarex.Drawing
Imports mellarex.Support

Friend Class ChartProperties

  ''' <summary>
  ''' Registers this object as the shared default instance only when none exists yet, and only if
  ''' DefInstance is creating it or this form's type declares the assembly's entry point; other
  ''' instances created with New stay independent.
  ''' </summary>
  Public Sub New()
    MyBase.New()

    If _instance Is Nothing Then
      If _initializingDefInstance Then
        _instance = Me
      ElseIf System.Reflection.Assembly.GetExecutingAssembly().EntryPoint IsNot Nothing AndAlso System.Reflection.Assembly.GetExecutingAssembly().EntryPoint.DeclaringType Is Me.GetType() Then
        _instance = Me
      End If
    End If

    'This call is required by the Windows Form Designer.
    InitializeComponent()

  End Sub

  '''<summary> the default instance </summary>
  Private Shared _instance As ChartProperties

  '''<summary> The Default instance, which is created if was closed or not instantiated. </summary>
  Public Shared ReadOnly Property DefInstance() As ChartProperties
    Get

      ' A closed modal form is not disposed automatically, so the same instance is normally reused
      ' across openings and is rebuilt only after something disposes it.
      If _instance Is Nothing OrElse _instance.IsDisposed Then
        ' Because the form is used modally this disposal is never called automatically.
        _initializingDefInstance = True
        ' The flag raised around this New is what makes the constructor adopt the new object as
        ' _instance.
        _instance = New ChartProperties
        _initializingDefInstance = False
      End If
      Return _instance
    End Get

  End Property

  '''<summary>Used for the instantiation of the default instance</summary>
  Private Shared _initializingDefInstance As Boolean
  Private _callingChart As Chart
  ''' <summary>
  ''' Overloads the base ShowDialog: it stores the chart, sets which fields are editable for its kind,
  ''' copies the chart's four limits into the fields, and then shows the form modally through the
  ''' base overload.
  ''' </summary>
  Public Overloads Function ShowDialog(ByVal callingChart As Chart) As DialogResult

    Me._callingChart = callingChart
    ' Because the default instance is reused, a kind not listed here keeps whatever Enabled states
    ' the previous opening left behind.
    Select Case Me._callingChart.Kind
      Case ChartKind.DP
        ' not show the abscissa.
        Me.abscissaGroupBox.Enabled = False
        ' modify the ordinate.
        Me.ordinateGroupBox.Enabled = True
        Me.minimumOrdinateCheckBox.Enabled = True
        Me.maximumOrdinateCheckBox.Enabled = True
      Case ChartKind.Gle
        ' not show the abscissa.
        Me.abscissaGroupBox.Enabled = False
        ' modify the ordinate.
        Me.ordinateGroupBox.Enabled = True
        Me.minimumOrdinateCheckBox.Enabled = True
        Me.maximumOrdinateCheckBox.Enabled = True
      Case ChartKind.Spectrum
        ' set the abscissa for the spectrum chart.
        ' show the abscissa
        Me.abscissaGroupBox.Enabled = True
        ' force autoscale
        Me.minimumAbscissaTextBox.Enabled = False
        ' For spectrum charts only the maximum abscissa text can be edited; its Auto Range box is
        ' locked, so its checked state stays as loaded from the chart.
        Me.minimumAbscissaCheckBox.Enabled = False
        Me.maximumAbscissaTextBox.Enabled = True
        Me.maximumAbscissaCheckBox.Enabled = False
        ' modify the ordinate.
        Me.ordinateGroupBox.Enabled = True
        ' The minimum ordinate Auto Range box is locked for spectrum charts while its text box
        ' stays editable.
        Me.minimumOrdinateCheckBox.Enabled = False
        Me.maximumOrdinateCheckBox.Enabled = True
      Case ChartKind.Scope
        ' not show the abscissa.
        Me.abscissaGroupBox.Enabled = False
        ' modify the ordinate.
        Me.ordinateGroupBox.Enabled = True
        Me.minimumOrdinateCheckBox.Enabled = True
        Me.maximumOrdinateCheckBox.Enabled = True
    End Select

    ' get current values
    Me._callingChart.AbscissaChanged = False
    ' All four limits are loaded on every opening, even for disabled groups, and each chart change
    ' flag is reset to False before its axis is loaded.
    Me.minimumAbscissaTextBox.Text = Me._callingChart.AbscissaMin.Caption(2)
    Me.minimumAbscissaCheckBox.Checked = Me._callingChart.AbscissaMin.AutoScale
    Me.maximumAbscissaTextBox.Text = Me._callingChart.AbscissaMax.Caption(2)
    Me.maximumAbscissaCheckBox.Checked = Me._callingChart.AbscissaMax.AutoScale
    Me._callingChart.OrdinateChanged = False
    Me.minimumOrdinateTextBox.Text = Me._callingChart.OrdinateMin.Caption(2)
    Me.minimumOrdinateCheckBox.Checked = Me._callingChart.OrdinateMin.AutoScale
    Me.maximumOrdinateTextBox.Text = Me._callingChart.OrdinateMax.Caption(2)
    Me.maximumOrdinateCheckBox.Checked = Me._callingChart.OrdinateMax.AutoScale
    Return Me.ShowDialog()

  End Function
  Private _statusMessage As String = String.Empty
  Public ReadOnly Property StatusMessage() As String
    Get
      Return Me._statusMessage
    End Get
  End Property

  '''<summary>Returns true if the default instance is still valid</summary>
  Public Shared ReadOnly Property Instantiated() As Boolean
    Get

      ' True only while a default instance exists and has not been disposed.
      Return Not (_instance Is Nothing OrElse _instance.IsDisposed)

    End Get

  End Property

  Private Sub form_Closed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Closed

  End Sub

  Private Sub form_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
    System.Threading.Thread.Sleep(0)
  End Sub

  Private Sub form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    Try

      Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

      ' instantiate the form caption to that of the product
      Me.Text = mellarex.Support.Product.File.ExtendedCaption

      ' center the form
      Me.CenterToScreen()

    Catch
      Throw
    Finally
      ' restore the cursor
      Me.Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub okButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles okButton.Click

    Try
      ' Setting DialogResult to None keeps the modal dialog open so the user can correct the
      ' flagged fields.
      If Not mellarex.Support.WinForms.Manager.ValidatedControls(Me) Then
        Me.DialogResult = Windows.Forms.DialogResult.None
        Return
      End If
      ' set the abscissa
      If Me.abscissaGroupBox.Enabled Then

        ' Only enabled groups are written back to the chart; each value is parsed as a Single with
        ' Gopher.CultureInfo and then widened to Double, so it carries only single precision.
        Me._callingChart.AbscissaMin = _
          New mellarex.Drawing.AutoValueR(CType(Single.Parse(Me.minimumAbscissaTextBox.Text, Gopher.CultureInfo), Double), _
                                     Me.minimumAbscissaCheckBox.Checked)
        Me._callingChart.AbscissaMax = _
          New mellarex.Drawing.AutoValueR(CType(Single.Parse(Me.maximumAbscissaTextBox.Text, Gopher.CultureInfo), Double), _
                                     Me.maximumAbscissaCheckBox.Checked)

      End If

      ' set the ordinate
      If Me.ordinateGroupBox.Enabled Then

        Me._callingChart.OrdinateMin = _
          New mellarex.Drawing.AutoValueR(CType(Single.Parse(Me.minimumOrdinateTextBox.Text, Gopher.CultureInfo), Double), _
                                     Me.minimumOrdinateCheckBox.Checked)
        Me._callingChart.OrdinateMax = _
          New mellarex.Drawing.AutoValueR(CType(Single.Parse(Me.maximumOrdinateTextBox.Text, Gopher.CultureInfo), Double), _
                                     Me.maximumOrdinateCheckBox.Checked)

      End If

      Me.DialogResult = Windows.Forms.DialogResult.OK
      Me.Close()
    Catch ex As BaseException
      ' The text is kept for StatusMessage and also shown to the user.
      Me._statusMessage = String.Format(Windows.Forms.Application.CurrentCulture, "Failed closing {0}{1}", Environment.NewLine, ex.Message)
      MessageBox.Show(Me._statusMessage, Me.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
    Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
      Me.DialogResult = Windows.Forms.DialogResult.None
      Me._statusMessage = String.Format(Windows.Forms.Application.CurrentCulture, "Failed closing {0}{1}", Environment.NewLine, ex.Message)
      MessageBox.Show(Me._statusMessage, Me.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try

  End Sub

  ''' <summary>
  ''' The button's designer DialogResult is Cancel, and it is also the form's CancelButton, so
  ''' Escape takes the same path.
  ''' </summary>
  Private Sub callOffButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles callOffButton.Click
    Me.DialogResult = Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub

  '''<summary>
  '''Validates the frequency values entered for the spectrum chart.
  '''</summary>
  Private Sub frequencyTestBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles maximumAbscissaTextBox.Validating, minimumAbscissaTextBox.Validating
    ' Frequency checks apply only to spectrum charts; for other kinds both abscissa boxes pass
    ' validation.
    If Me._callingChart.Kind <> ChartKind.Spectrum Then
      Return
    End If
    Dim box As System.Windows.Forms.TextBox = CType(sender, System.Windows.Forms.TextBox)
    ' Any earlier error is cleared first, so a corrected entry loses its mark.
    Me.validationErrorProvider.SetError(box, String.Empty)
    If Not mellarex.Support.Text.Manager.IsNumber(box.Text) Then
      ' cancel if the value is not a number.
      validationErrorProvider.SetError(box, "Please enter numeric value")
      e.Cancel = True
      Return
    End If
    Dim value As Single = Single.Parse(box.Text, Gopher.CultureInfo)
    ' check the high end.
    Dim maximumFrequency As Single = Gopher.Test.DirectMountSensor.Spectrum.FrequencyRange
    If value > maximumFrequency Then
      validationErrorProvider.SetError(box, _
        String.Format(Gopher.CultureInfo, _
        "Please enter frequency below {0} Hz", maximumFrequency))
      e.Cancel = True
      Return
    End If
    ' The lower bound comes from Gopher.SpectrumChart's current minimum abscissa, not from the
    ' chart passed to ShowDialog.
    Dim minimumFrequency As Single = Convert.ToSingle(Gopher.SpectrumChart.AbscissaMin.Value)
    minimumFrequency += 2
    ' For example, with a minimum abscissa of 10, the bound becomes 12, so an entry of 11.5 is
    ' rejected and an entry of 12 is accepted.
    If value < minimumFrequency Then
      validationErrorProvider.SetError(box, _
        String.Format(Gopher.CultureInfo, _
        "Please enter frequency above {0} Hz", minimumFrequency))
      e.Cancel = True
      Return
    End If

  End Sub

End Class

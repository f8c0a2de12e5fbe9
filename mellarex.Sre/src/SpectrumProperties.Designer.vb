Partial Public Class SpectrumProperties
    Inherits System.Windows.Forms.Form

    Friend WithEvents okButton As System.Windows.Forms.Button
    Friend WithEvents callOffButton As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tipsToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents validationErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents filterTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ResonanceFilterFrequenciesGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents filterPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents FilterTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents transitionBandTextBoxLabel As System.Windows.Forms.Label
    Friend WithEvents transitionBandTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lowFrequencyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lowFrequencyTextBoxLabel As System.Windows.Forms.Label
    Friend WithEvents highFrequencyTextBoxLabel As System.Windows.Forms.Label
    Friend WithEvents highFrequencyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents VisualStyleProvider1 As Skybound.VisualStyles.VisualStyleProvider

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Clean up any resources being used. 
    ''' </summary>
    Protected Overrides Sub Dispose( _
        ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If

                ' Note that the Dispose method indicates to the garbage collector that 
                ' the object's finalizer should not be called. This allows allocated system resources 
                ' to be cleaned up. If the garbage collector is allowed to both finalize 
                ' the instance and to clean up the system resources, the resources might be cleaned 
                ' up twice, leading to possible unexpected errors in the program. 
                ' By calling Dispose and then allowing the garbage collector to call Finalize, 
                ' you can have deterministic program finalization while still avoiding the critical 
                ' issue of duplicate Finalize calls.
                GC.SuppressFinalize(Me)
            End If
        Finally
            ' Invoke the base class dispose
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SpectrumProperties))
        Me.okButton = New System.Windows.Forms.Button
        Me.callOffButton = New System.Windows.Forms.Button
        Me.validationErrorProvider = New System.Windows.Forms.ErrorProvider
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tipsToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.FilterTypeComboBox = New System.Windows.Forms.ComboBox
        Me.transitionBandTextBox = New System.Windows.Forms.TextBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.filterTabPage = New System.Windows.Forms.TabPage
        Me.ResonanceFilterFrequenciesGroupBox = New System.Windows.Forms.GroupBox
        Me.filterPictureBox = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.transitionBandTextBoxLabel = New System.Windows.Forms.Label
        Me.lowFrequencyTextBox = New System.Windows.Forms.TextBox
        Me.lowFrequencyTextBoxLabel = New System.Windows.Forms.Label
        Me.highFrequencyTextBoxLabel = New System.Windows.Forms.Label
        Me.highFrequencyTextBox = New System.Windows.Forms.TextBox
        Me.VisualStyleProvider1 = New Skybound.VisualStyles.VisualStyleProvider
        Me.TabControl1.SuspendLayout()
        Me.filterTabPage.SuspendLayout()
        Me.ResonanceFilterFrequenciesGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'okButton
        '
        Me.okButton.Location = New System.Drawing.Point(119, 312)
        Me.okButton.Name = "okButton"
        Me.okButton.TabIndex = 4
        Me.okButton.Text = "&OK"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.okButton, True)
        '
        'callOffButton
        '
        Me.callOffButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.callOffButton.Location = New System.Drawing.Point(231, 312)
        Me.callOffButton.Name = "callOffButton"
        Me.callOffButton.TabIndex = 3
        Me.callOffButton.Text = "&Cancel"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.callOffButton, True)
        '
        'validationErrorProvider
        '
        Me.validationErrorProvider.ContainerControl = Me
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(234, 110)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.SystemColors.Control
        '
        'FilterTypeComboBox
        '
        Me.FilterTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FilterTypeComboBox.Items.AddRange(New Object() {"No Filter", "Low Pass Filter", "High Pass Filter", "Band Pass Filter", "Band Stop Filter"})
        Me.FilterTypeComboBox.Location = New System.Drawing.Point(152, 21)
        Me.FilterTypeComboBox.Name = "FilterTypeComboBox"
        Me.FilterTypeComboBox.Size = New System.Drawing.Size(200, 21)
        Me.FilterTypeComboBox.TabIndex = 5
        Me.tipsToolTip.SetToolTip(Me.FilterTypeComboBox, "Select the filter type")
        '
        'transitionBandTextBox
        '
        Me.transitionBandTextBox.Location = New System.Drawing.Point(152, 103)
        Me.transitionBandTextBox.Name = "transitionBandTextBox"
        Me.transitionBandTextBox.Size = New System.Drawing.Size(48, 20)
        Me.transitionBandTextBox.TabIndex = 3
        Me.transitionBandTextBox.Text = "1.00"
        Me.tipsToolTip.SetToolTip(Me.transitionBandTextBox, "The wide of the band of transition from stopping to passing or passing to stoppi" & _
                "ng")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.transitionBandTextBox, True)
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.filterTabPage)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(432, 296)
        Me.TabControl1.TabIndex = 6
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TabControl1, True)
        '
        'filterTabPage
        '
        Me.filterTabPage.Controls.Add(Me.ResonanceFilterFrequenciesGroupBox)
        Me.filterTabPage.Location = New System.Drawing.Point(4, 22)
        Me.filterTabPage.Name = "filterTabPage"
        Me.filterTabPage.Size = New System.Drawing.Size(424, 270)
        Me.filterTabPage.TabIndex = 0
        Me.filterTabPage.Text = "Filter"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.filterTabPage, True)
        '
        'ResonanceFilterFrequenciesGroupBox
        '
        Me.ResonanceFilterFrequenciesGroupBox.Controls.Add(Me.filterPictureBox)
        Me.ResonanceFilterFrequenciesGroupBox.Controls.Add(Me.FilterTypeComboBox)
        Me.ResonanceFilterFrequenciesGroupBox.Controls.Add(Me.Label2)
        Me.ResonanceFilterFrequenciesGroupBox.Controls.Add(Me.transitionBandTextBoxLabel)
        Me.ResonanceFilterFrequenciesGroupBox.Controls.Add(Me.transitionBandTextBox)
        Me.ResonanceFilterFrequenciesGroupBox.Controls.Add(Me.lowFrequencyTextBox)
        Me.ResonanceFilterFrequenciesGroupBox.Controls.Add(Me.lowFrequencyTextBoxLabel)
        Me.ResonanceFilterFrequenciesGroupBox.Controls.Add(Me.highFrequencyTextBoxLabel)
        Me.ResonanceFilterFrequenciesGroupBox.Controls.Add(Me.highFrequencyTextBox)
        Me.ResonanceFilterFrequenciesGroupBox.Location = New System.Drawing.Point(8, 8)
        Me.ResonanceFilterFrequenciesGroupBox.Name = "ResonanceFilterFrequenciesGroupBox"
        Me.ResonanceFilterFrequenciesGroupBox.Size = New System.Drawing.Size(408, 256)
        Me.ResonanceFilterFrequenciesGroupBox.TabIndex = 6
        Me.ResonanceFilterFrequenciesGroupBox.TabStop = False
        Me.ResonanceFilterFrequenciesGroupBox.Text = "Resonance  Filter Settings"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ResonanceFilterFrequenciesGroupBox, True)
        '
        'filterPictureBox
        '
        Me.filterPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.filterPictureBox.Location = New System.Drawing.Point(87, 136)
        Me.filterPictureBox.Name = "filterPictureBox"
        Me.filterPictureBox.Size = New System.Drawing.Size(234, 110)
        Me.filterPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.filterPictureBox.TabIndex = 6
        Me.filterPictureBox.TabStop = False
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.filterPictureBox, True)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(35, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 23)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Filter Type: "
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Label2, True)
        '
        'transitionBandTextBoxLabel
        '
        Me.transitionBandTextBoxLabel.Location = New System.Drawing.Point(27, 102)
        Me.transitionBandTextBoxLabel.Name = "transitionBandTextBoxLabel"
        Me.transitionBandTextBoxLabel.Size = New System.Drawing.Size(120, 23)
        Me.transitionBandTextBoxLabel.TabIndex = 2
        Me.transitionBandTextBoxLabel.Text = "Transition Band in Hz: "
        Me.transitionBandTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.transitionBandTextBoxLabel, True)
        '
        'lowFrequencyTextBox
        '
        Me.lowFrequencyTextBox.Location = New System.Drawing.Point(152, 49)
        Me.lowFrequencyTextBox.Name = "lowFrequencyTextBox"
        Me.lowFrequencyTextBox.Size = New System.Drawing.Size(48, 20)
        Me.lowFrequencyTextBox.TabIndex = 1
        Me.lowFrequencyTextBox.Text = "1.00"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.lowFrequencyTextBox, True)
        '
        'lowFrequencyTextBoxLabel
        '
        Me.lowFrequencyTextBoxLabel.Location = New System.Drawing.Point(27, 48)
        Me.lowFrequencyTextBoxLabel.Name = "lowFrequencyTextBoxLabel"
        Me.lowFrequencyTextBoxLabel.Size = New System.Drawing.Size(120, 23)
        Me.lowFrequencyTextBoxLabel.TabIndex = 0
        Me.lowFrequencyTextBoxLabel.Text = "Low Frequency in Hz: "
        Me.lowFrequencyTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.lowFrequencyTextBoxLabel, True)
        '
        'highFrequencyTextBoxLabel
        '
        Me.highFrequencyTextBoxLabel.Location = New System.Drawing.Point(27, 75)
        Me.highFrequencyTextBoxLabel.Name = "highFrequencyTextBoxLabel"
        Me.highFrequencyTextBoxLabel.Size = New System.Drawing.Size(120, 23)
        Me.highFrequencyTextBoxLabel.TabIndex = 0
        Me.highFrequencyTextBoxLabel.Text = "High Frequency in Hz: "
        Me.highFrequencyTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.highFrequencyTextBoxLabel, True)
        '
        'highFrequencyTextBox
        '
        Me.highFrequencyTextBox.Location = New System.Drawing.Point(152, 76)
        Me.highFrequencyTextBox.Name = "highFrequencyTextBox"
        Me.highFrequencyTextBox.Size = New System.Drawing.Size(48, 20)
        Me.highFrequencyTextBox.TabIndex = 1
        Me.highFrequencyTextBox.Text = "1.00"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.highFrequencyTextBox, True)
        '
        'SpectrumProperties
        '
        Me.AcceptButton = Me.okButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.callOffButton
        Me.ClientSize = New System.Drawing.Size(434, 344)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.okButton)
        Me.Controls.Add(Me.callOffButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SpectrumProperties"
        Me.Text = "Spectrum Properties"
        Me.TabControl1.ResumeLayout(False)
        Me.filterTabPage.ResumeLayout(False)
        Me.ResonanceFilterFrequenciesGroupBox.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

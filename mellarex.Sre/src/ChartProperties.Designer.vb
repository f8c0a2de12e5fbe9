Partial Class ChartProperties
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing Then
        If Not (components Is Nothing) Then
          components.Dispose()
        End If
        GC.SuppressFinalize(Me)
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  Friend WithEvents callOffButton As System.Windows.Forms.Button
  Friend WithEvents okButton As System.Windows.Forms.Button
  Friend WithEvents ordinateGroupBox As System.Windows.Forms.GroupBox
  Friend WithEvents maxOrdinateLabel As System.Windows.Forms.Label
  Friend WithEvents maximumOrdinateTextBox As System.Windows.Forms.TextBox
  Friend WithEvents minimumOrdinateLabel As System.Windows.Forms.Label
  Friend WithEvents minimumOrdinateTextBox As System.Windows.Forms.TextBox
  Friend WithEvents abscissaGroupBox As System.Windows.Forms.GroupBox
  Friend WithEvents maximumAbscissaTextBox As System.Windows.Forms.TextBox
  Friend WithEvents maximumAbscissa As System.Windows.Forms.Label
  Friend WithEvents minimumAbscissaLabel As System.Windows.Forms.Label
  Friend WithEvents minimumAbscissaTextBox As System.Windows.Forms.TextBox
  Friend WithEvents validationErrorProvider As System.Windows.Forms.ErrorProvider
  Friend WithEvents maximumOrdinateCheckBox As System.Windows.Forms.CheckBox
  Friend WithEvents minimumOrdinateCheckBox As System.Windows.Forms.CheckBox
  Friend WithEvents minimumAbscissaCheckBox As System.Windows.Forms.CheckBox
  Friend WithEvents maximumAbscissaCheckBox As System.Windows.Forms.CheckBox
  Friend WithEvents propertiesTabControl As System.Windows.Forms.TabControl
  Friend WithEvents rangesTabPage As System.Windows.Forms.TabPage
  Friend WithEvents tipsToolTip As System.Windows.Forms.ToolTip

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ChartProperties))
    Me.ordinateGroupBox = New System.Windows.Forms.GroupBox
    Me.maximumOrdinateCheckBox = New System.Windows.Forms.CheckBox
    Me.maximumOrdinateTextBox = New System.Windows.Forms.TextBox
    Me.maxOrdinateLabel = New System.Windows.Forms.Label
    Me.minimumOrdinateLabel = New System.Windows.Forms.Label
    Me.minimumOrdinateTextBox = New System.Windows.Forms.TextBox
    Me.minimumOrdinateCheckBox = New System.Windows.Forms.CheckBox
    Me.callOffButton = New System.Windows.Forms.Button
    Me.okButton = New System.Windows.Forms.Button
    Me.abscissaGroupBox = New System.Windows.Forms.GroupBox
    Me.maximumAbscissaTextBox = New System.Windows.Forms.TextBox
    Me.maximumAbscissa = New System.Windows.Forms.Label
    Me.minimumAbscissaLabel = New System.Windows.Forms.Label
    Me.minimumAbscissaTextBox = New System.Windows.Forms.TextBox
    Me.minimumAbscissaCheckBox = New System.Windows.Forms.CheckBox
    Me.maximumAbscissaCheckBox = New System.Windows.Forms.CheckBox
    Me.validationErrorProvider = New System.Windows.Forms.ErrorProvider
    Me.propertiesTabControl = New System.Windows.Forms.TabControl
    Me.rangesTabPage = New System.Windows.Forms.TabPage
    Me.tipsToolTip = New System.Windows.Forms.ToolTip(Me.components)
    Me.VisualStyleProvider1 = New Skybound.VisualStyles.VisualStyleProvider
    Me.ordinateGroupBox.SuspendLayout()
    Me.abscissaGroupBox.SuspendLayout()
    Me.propertiesTabControl.SuspendLayout()
    Me.rangesTabPage.SuspendLayout()
    Me.SuspendLayout()
    '
    'ordinateGroupBox
    '
    Me.ordinateGroupBox.Controls.Add(Me.maximumOrdinateCheckBox)
    Me.ordinateGroupBox.Controls.Add(Me.maximumOrdinateTextBox)
    Me.ordinateGroupBox.Controls.Add(Me.maxOrdinateLabel)
    Me.ordinateGroupBox.Controls.Add(Me.minimumOrdinateLabel)
    Me.ordinateGroupBox.Controls.Add(Me.minimumOrdinateTextBox)
    Me.ordinateGroupBox.Controls.Add(Me.minimumOrdinateCheckBox)
    Me.ordinateGroupBox.Location = New System.Drawing.Point(41, 35)
    Me.ordinateGroupBox.Name = "ordinateGroupBox"
    Me.ordinateGroupBox.Size = New System.Drawing.Size(346, 96)
    Me.ordinateGroupBox.TabIndex = 0
    Me.ordinateGroupBox.TabStop = False
    Me.ordinateGroupBox.Text = "Ordinate (Y Axis)"
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ordinateGroupBox, True)
    '
    'maximumOrdinateCheckBox
    '
    Me.maximumOrdinateCheckBox.Location = New System.Drawing.Point(232, 22)
    Me.maximumOrdinateCheckBox.Name = "maximumOrdinateCheckBox"
    Me.maximumOrdinateCheckBox.TabIndex = 2
    Me.maximumOrdinateCheckBox.Text = "Auto Range"
    Me.tipsToolTip.SetToolTip(Me.maximumOrdinateCheckBox, "Check to have the software set this value automatically")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.maximumOrdinateCheckBox, True)
    '
    'maximumOrdinateTextBox
    '
    Me.maximumOrdinateTextBox.Location = New System.Drawing.Point(112, 24)
    Me.maximumOrdinateTextBox.Name = "maximumOrdinateTextBox"
    Me.maximumOrdinateTextBox.TabIndex = 1
    Me.maximumOrdinateTextBox.Text = "1.00"
    Me.tipsToolTip.SetToolTip(Me.maximumOrdinateTextBox, "maximum Y axis value")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.maximumOrdinateTextBox, True)
    '
    'maxOrdinateLabel
    '
    Me.maxOrdinateLabel.Location = New System.Drawing.Point(13, 23)
    Me.maxOrdinateLabel.Name = "maxOrdinateLabel"
    Me.maxOrdinateLabel.Size = New System.Drawing.Size(96, 23)
    Me.maxOrdinateLabel.TabIndex = 0
    Me.maxOrdinateLabel.Text = "Maximum: "
    Me.maxOrdinateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.maxOrdinateLabel, True)
    '
    'minimumOrdinateLabel
    '
    Me.minimumOrdinateLabel.Location = New System.Drawing.Point(13, 55)
    Me.minimumOrdinateLabel.Name = "minimumOrdinateLabel"
    Me.minimumOrdinateLabel.Size = New System.Drawing.Size(96, 23)
    Me.minimumOrdinateLabel.TabIndex = 0
    Me.minimumOrdinateLabel.Text = "Minimum: "
    Me.minimumOrdinateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.minimumOrdinateLabel, True)
    '
    'minimumOrdinateTextBox
    '
    Me.minimumOrdinateTextBox.Location = New System.Drawing.Point(112, 56)
    Me.minimumOrdinateTextBox.Name = "minimumOrdinateTextBox"
    Me.minimumOrdinateTextBox.TabIndex = 1
    Me.minimumOrdinateTextBox.Text = "1.00"
    Me.tipsToolTip.SetToolTip(Me.minimumOrdinateTextBox, "minimum Y axis value")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.minimumOrdinateTextBox, True)
    '
    'minimumOrdinateCheckBox
    '
    Me.minimumOrdinateCheckBox.Location = New System.Drawing.Point(232, 54)
    Me.minimumOrdinateCheckBox.Name = "minimumOrdinateCheckBox"
    Me.minimumOrdinateCheckBox.TabIndex = 2
    Me.minimumOrdinateCheckBox.Text = "Auto Range"
    Me.tipsToolTip.SetToolTip(Me.minimumOrdinateCheckBox, "Check to have the software set this value automatically")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.minimumOrdinateCheckBox, True)
    '
    'callOffButton
    '
    Me.callOffButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.callOffButton.Location = New System.Drawing.Point(248, 312)
    Me.callOffButton.Name = "callOffButton"
    Me.callOffButton.TabIndex = 1
    Me.callOffButton.Text = "&Cancel"
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.callOffButton, True)
    '
    'okButton
    '
    Me.okButton.Location = New System.Drawing.Point(136, 312)
    Me.okButton.Name = "okButton"
    Me.okButton.TabIndex = 2
    Me.okButton.Text = "&OK"
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.okButton, True)
    '
    'abscissaGroupBox
    '
    Me.abscissaGroupBox.Controls.Add(Me.maximumAbscissaTextBox)
    Me.abscissaGroupBox.Controls.Add(Me.maximumAbscissa)
    Me.abscissaGroupBox.Controls.Add(Me.minimumAbscissaLabel)
    Me.abscissaGroupBox.Controls.Add(Me.minimumAbscissaTextBox)
    Me.abscissaGroupBox.Controls.Add(Me.minimumAbscissaCheckBox)
    Me.abscissaGroupBox.Controls.Add(Me.maximumAbscissaCheckBox)
    Me.abscissaGroupBox.Location = New System.Drawing.Point(41, 139)
    Me.abscissaGroupBox.Name = "abscissaGroupBox"
    Me.abscissaGroupBox.Size = New System.Drawing.Size(346, 96)
    Me.abscissaGroupBox.TabIndex = 0
    Me.abscissaGroupBox.TabStop = False
    Me.abscissaGroupBox.Text = "Abscissa (X Axis)"
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.abscissaGroupBox, True)
    '
    'maximumAbscissaTextBox
    '
    Me.maximumAbscissaTextBox.Location = New System.Drawing.Point(112, 24)
    Me.maximumAbscissaTextBox.Name = "maximumAbscissaTextBox"
    Me.maximumAbscissaTextBox.TabIndex = 1
    Me.maximumAbscissaTextBox.Text = "1.00"
    Me.tipsToolTip.SetToolTip(Me.maximumAbscissaTextBox, "maximum X axis value")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.maximumAbscissaTextBox, True)
    '
    'maximumAbscissa
    '
    Me.maximumAbscissa.Location = New System.Drawing.Point(13, 23)
    Me.maximumAbscissa.Name = "maximumAbscissa"
    Me.maximumAbscissa.Size = New System.Drawing.Size(96, 23)
    Me.maximumAbscissa.TabIndex = 0
    Me.maximumAbscissa.Text = "Maximum: "
    Me.maximumAbscissa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.maximumAbscissa, True)
    '
    'minimumAbscissaLabel
    '
    Me.minimumAbscissaLabel.Location = New System.Drawing.Point(13, 55)
    Me.minimumAbscissaLabel.Name = "minimumAbscissaLabel"
    Me.minimumAbscissaLabel.Size = New System.Drawing.Size(96, 23)
    Me.minimumAbscissaLabel.TabIndex = 0
    Me.minimumAbscissaLabel.Text = "Minimum: "
    Me.minimumAbscissaLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.minimumAbscissaLabel, True)
    '
    'minimumAbscissaTextBox
    '
    Me.minimumAbscissaTextBox.Location = New System.Drawing.Point(112, 56)
    Me.minimumAbscissaTextBox.Name = "minimumAbscissaTextBox"
    Me.minimumAbscissaTextBox.TabIndex = 1
    Me.minimumAbscissaTextBox.Text = "1.00"
    Me.tipsToolTip.SetToolTip(Me.minimumAbscissaTextBox, "minimum X axis value")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.minimumAbscissaTextBox, True)
    '
    'minimumAbscissaCheckBox
    '
    Me.minimumAbscissaCheckBox.Location = New System.Drawing.Point(232, 54)
    Me.minimumAbscissaCheckBox.Name = "minimumAbscissaCheckBox"
    Me.minimumAbscissaCheckBox.TabIndex = 2
    Me.minimumAbscissaCheckBox.Text = "Auto Range"
    Me.tipsToolTip.SetToolTip(Me.minimumAbscissaCheckBox, "Check to have the software set this value automatically")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.minimumAbscissaCheckBox, True)
    '
    'maximumAbscissaCheckBox
    '
    Me.maximumAbscissaCheckBox.Location = New System.Drawing.Point(232, 22)
    Me.maximumAbscissaCheckBox.Name = "maximumAbscissaCheckBox"
    Me.maximumAbscissaCheckBox.TabIndex = 2
    Me.maximumAbscissaCheckBox.Text = "Auto Range"
    Me.tipsToolTip.SetToolTip(Me.maximumAbscissaCheckBox, "Check to have the software set this value automatically")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.maximumAbscissaCheckBox, True)
    '
    'validationErrorProvider
    '
    Me.validationErrorProvider.ContainerControl = Me
    '
    'propertiesTabControl
    '
    Me.propertiesTabControl.Controls.Add(Me.rangesTabPage)
    Me.propertiesTabControl.Location = New System.Drawing.Point(12, 8)
    Me.propertiesTabControl.Name = "propertiesTabControl"
    Me.propertiesTabControl.SelectedIndex = 0
    Me.propertiesTabControl.Size = New System.Drawing.Size(436, 296)
    Me.propertiesTabControl.TabIndex = 3
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.propertiesTabControl, True)
    '
    'rangesTabPage
    '
    Me.rangesTabPage.Controls.Add(Me.ordinateGroupBox)
    Me.rangesTabPage.Controls.Add(Me.abscissaGroupBox)
    Me.rangesTabPage.Location = New System.Drawing.Point(4, 22)
    Me.rangesTabPage.Name = "rangesTabPage"
    Me.rangesTabPage.Size = New System.Drawing.Size(428, 270)
    Me.rangesTabPage.TabIndex = 0
    Me.rangesTabPage.Text = "Ranges"
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.rangesTabPage, True)
    '
    'ChartProperties
    '
    Me.AcceptButton = Me.okButton
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.CancelButton = Me.callOffButton
    Me.ClientSize = New System.Drawing.Size(458, 352)
    Me.Controls.Add(Me.propertiesTabControl)
    Me.Controls.Add(Me.okButton)
    Me.Controls.Add(Me.callOffButton)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "ChartProperties"
    Me.Text = "Chart Properties"
    Me.ordinateGroupBox.ResumeLayout(False)
    Me.abscissaGroupBox.ResumeLayout(False)
    Me.propertiesTabControl.ResumeLayout(False)
    Me.rangesTabPage.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents VisualStyleProvider1 As Skybound.VisualStyles.VisualStyleProvider

End Class

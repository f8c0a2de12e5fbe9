Partial Class TestDescriptionPanel
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            GC.SuppressFinalize(Me)
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private WithEvents testDetailsTextBox As System.Windows.Forms.TextBox
    Private WithEvents testTitleTextBox As System.Windows.Forms.TextBox
    Private WithEvents callOffButton As System.Windows.Forms.Button
    Private WithEvents okButton As System.Windows.Forms.Button
    Private WithEvents testDetailsTextBoxLabel As System.Windows.Forms.Label
    Private WithEvents testTitleTextBoxLabel As System.Windows.Forms.Label
    Friend WithEvents VisualStyleProvider1 As Skybound.VisualStyles.VisualStyleProvider
    Friend WithEvents nameLabel As System.Windows.Forms.Label
    Friend WithEvents restoreDefaultDescriptionButton As System.Windows.Forms.Button
    Friend WithEvents restoreDefaultFullDescriptionButton As System.Windows.Forms.Button
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private tipsTooltip As System.Windows.Forms.ToolTip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TestDescriptionPanel))
        Me.tipsTooltip = New System.Windows.Forms.ToolTip(components)
        Me.testDetailsTextBox = New System.Windows.Forms.TextBox
        Me.testTitleTextBox = New System.Windows.Forms.TextBox
        Me.callOffButton = New System.Windows.Forms.Button
        Me.okButton = New System.Windows.Forms.Button
        Me.restoreDefaultDescriptionButton = New System.Windows.Forms.Button
        Me.restoreDefaultFullDescriptionButton = New System.Windows.Forms.Button
        Me.testDetailsTextBoxLabel = New System.Windows.Forms.Label
        Me.testTitleTextBoxLabel = New System.Windows.Forms.Label
        Me.VisualStyleProvider1 = New Skybound.VisualStyles.VisualStyleProvider
        Me.nameLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'testDetailsTextBox
        '
        Me.testDetailsTextBox.AcceptsReturn = True
        Me.testDetailsTextBox.AutoSize = False
        Me.testDetailsTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.testDetailsTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.testDetailsTextBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.testDetailsTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.testDetailsTextBox.Location = New System.Drawing.Point(8, 115)
        Me.testDetailsTextBox.MaxLength = 256
        Me.testDetailsTextBox.Multiline = True
        Me.testDetailsTextBox.Name = "testDetailsTextBox"
        Me.testDetailsTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.testDetailsTextBox.Size = New System.Drawing.Size(421, 180)
        Me.testDetailsTextBox.TabIndex = 5
        Me.testDetailsTextBox.Text = "Text1"
        Me.tipsTooltip.SetToolTip(Me.testDetailsTextBox, "Describe special test conditions such as pulsation sources and sensor location an" & _
                "d mounting.")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.testDetailsTextBox, True)
        '
        'testTitleTextBox
        '
        Me.testTitleTextBox.AcceptsReturn = True
        Me.testTitleTextBox.AutoSize = False
        Me.testTitleTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.testTitleTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.testTitleTextBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.testTitleTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.testTitleTextBox.Location = New System.Drawing.Point(8, 57)
        Me.testTitleTextBox.MaxLength = 64
        Me.testTitleTextBox.Name = "testTitleTextBox"
        Me.testTitleTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.testTitleTextBox.Size = New System.Drawing.Size(424, 25)
        Me.testTitleTextBox.TabIndex = 3
        Me.testTitleTextBox.Text = "Text1"
        Me.tipsTooltip.SetToolTip(Me.testTitleTextBox, "Enter a title or short description for the test.  ")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.testTitleTextBox, True)
        '
        'callOffButton
        '
        Me.callOffButton.BackColor = System.Drawing.SystemColors.Control
        Me.callOffButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.callOffButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.callOffButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.callOffButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.callOffButton.Location = New System.Drawing.Point(226, 304)
        Me.callOffButton.Name = "callOffButton"
        Me.callOffButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.callOffButton.Size = New System.Drawing.Size(201, 37)
        Me.callOffButton.TabIndex = 7
        Me.callOffButton.Text = "&IGNORE and ABORT TEST"
        Me.tipsTooltip.SetToolTip(Me.callOffButton, "Select to ignore the description and abort the test.")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.callOffButton, True)
        '
        'okButton
        '
        Me.okButton.BackColor = System.Drawing.SystemColors.Control
        Me.okButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.okButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.okButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.okButton.Location = New System.Drawing.Point(10, 304)
        Me.okButton.Name = "okButton"
        Me.okButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.okButton.Size = New System.Drawing.Size(201, 37)
        Me.okButton.TabIndex = 6
        Me.okButton.Text = "&ACCEPT and START TEST"
        Me.tipsTooltip.SetToolTip(Me.okButton, "Select to accept the changes and start the test.")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.okButton, True)
        '
        'restoreDefaultDescriptionButton
        '
        Me.restoreDefaultDescriptionButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.restoreDefaultDescriptionButton.Location = New System.Drawing.Point(184, 32)
        Me.restoreDefaultDescriptionButton.Name = "restoreDefaultDescriptionButton"
        Me.restoreDefaultDescriptionButton.Size = New System.Drawing.Size(248, 23)
        Me.restoreDefaultDescriptionButton.TabIndex = 9
        Me.restoreDefaultDescriptionButton.Text = "&RESTORE DEFAULT DESCRIPTION"
        Me.tipsTooltip.SetToolTip(Me.restoreDefaultDescriptionButton, "Click to restore the default short description for this test.")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.restoreDefaultDescriptionButton, True)
        '
        'restoreDefaultFullDescriptionButton
        '
        Me.restoreDefaultFullDescriptionButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.restoreDefaultFullDescriptionButton.Location = New System.Drawing.Point(184, 90)
        Me.restoreDefaultFullDescriptionButton.Name = "restoreDefaultFullDescriptionButton"
        Me.restoreDefaultFullDescriptionButton.Size = New System.Drawing.Size(248, 23)
        Me.restoreDefaultFullDescriptionButton.TabIndex = 10
        Me.restoreDefaultFullDescriptionButton.Text = "RESTORE DEFAULT &DESCRIPTION"
        Me.tipsTooltip.SetToolTip(Me.restoreDefaultFullDescriptionButton, "Click to restore the default long description for this test.")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.restoreDefaultFullDescriptionButton, True)
        '
        'testDetailsTextBoxLabel
        '
        Me.testDetailsTextBoxLabel.BackColor = System.Drawing.Color.Transparent
        Me.testDetailsTextBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.testDetailsTextBoxLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.testDetailsTextBoxLabel.ForeColor = System.Drawing.Color.DimGray
        Me.testDetailsTextBoxLabel.Location = New System.Drawing.Point(8, 97)
        Me.testDetailsTextBoxLabel.Name = "testDetailsTextBoxLabel"
        Me.testDetailsTextBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.testDetailsTextBoxLabel.Size = New System.Drawing.Size(130, 17)
        Me.testDetailsTextBoxLabel.TabIndex = 4
        Me.testDetailsTextBoxLabel.Text = "DE&TAILS: "
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.testDetailsTextBoxLabel, True)
        '
        'testTitleTextBoxLabel
        '
        Me.testTitleTextBoxLabel.BackColor = System.Drawing.Color.Transparent
        Me.testTitleTextBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.testTitleTextBoxLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.testTitleTextBoxLabel.ForeColor = System.Drawing.Color.DimGray
        Me.testTitleTextBoxLabel.Location = New System.Drawing.Point(8, 40)
        Me.testTitleTextBoxLabel.Name = "testTitleTextBoxLabel"
        Me.testTitleTextBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.testTitleTextBoxLabel.Size = New System.Drawing.Size(128, 17)
        Me.testTitleTextBoxLabel.TabIndex = 2
        Me.testTitleTextBoxLabel.Text = "TITL&E:"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.testTitleTextBoxLabel, True)
        '
        'nameLabel
        '
        Me.nameLabel.Location = New System.Drawing.Point(8, 8)
        Me.nameLabel.Name = "nameLabel"
        Me.nameLabel.Size = New System.Drawing.Size(424, 23)
        Me.nameLabel.TabIndex = 8
        Me.nameLabel.Text = "Label1"
        Me.nameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.nameLabel, True)
        '
        'TestDescriptionPanel
        '
        Me.AcceptButton = Me.okButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.callOffButton
        Me.ClientSize = New System.Drawing.Size(437, 348)
        Me.Controls.Add(Me.restoreDefaultFullDescriptionButton)
        Me.Controls.Add(Me.restoreDefaultDescriptionButton)
        Me.Controls.Add(Me.nameLabel)
        Me.Controls.Add(Me.testDetailsTextBox)
        Me.Controls.Add(Me.testTitleTextBox)
        Me.Controls.Add(Me.callOffButton)
        Me.Controls.Add(Me.okButton)
        Me.Controls.Add(Me.testDetailsTextBoxLabel)
        Me.Controls.Add(Me.testTitleTextBoxLabel)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(473, 218)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TestDescriptionPanel"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Test Description"
        Me.ResumeLayout(False)

    End Sub

End Class

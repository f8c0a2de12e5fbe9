Imports System
Imports System.Drawing
Imports System.Windows
Imports System.ComponentModel
Imports System.Resources
Imports Skybound.VisualStyles

Partial Class NoviceMessagePanel
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Cleans up all resources.
  ''' </summary>
  ''' <remarks>
  ''' Due to clean up operations, Overrides should be Protected and not Public
  ''' </remarks>
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing Then
        If components IsNot Nothing Then
          components.Dispose()
        End If
        GC.SuppressFinalize(Me)
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

#Region " WINDOWS FORM DESIGNER GENERATED CODE "

  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.

  <DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(NoviceMessagePanel))
    Me.tipsTooltip = New System.Windows.Forms.ToolTip(Me.components)
    Me.okButton = New System.Windows.Forms.Button()
    Me.callOffButton = New System.Windows.Forms.Button()
    Me.noviceCheckBox = New System.Windows.Forms.CheckBox()
    Me.noviceMessageTextBox = New System.Windows.Forms.TextBox()
    Me.VisualStyleProvider1 = New Skybound.VisualStyles.VisualStyleProvider()
    Me.SuspendLayout()
    '
    'okButton
    '
    Me.okButton.BackColor = System.Drawing.SystemColors.Control
    Me.okButton.Cursor = System.Windows.Forms.Cursors.Default
    Me.okButton.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.okButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.okButton.ForeColor = System.Drawing.SystemColors.ControlText
    Me.okButton.Location = New System.Drawing.Point(115, 196)
    Me.okButton.Name = "okButton"
    Me.okButton.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.okButton.Size = New System.Drawing.Size(77, 25)
    Me.okButton.TabIndex = 2
    Me.okButton.Tag = "OK"
    Me.okButton.Text = "&OK"
    Me.tipsTooltip.SetToolTip(Me.okButton, "Click to Proceed")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.okButton, True)
    '
    'callOffButton
    '
    Me.callOffButton.BackColor = System.Drawing.SystemColors.Control
    Me.callOffButton.Cursor = System.Windows.Forms.Cursors.Default
    Me.callOffButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.callOffButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.callOffButton.ForeColor = System.Drawing.SystemColors.ControlText
    Me.callOffButton.Location = New System.Drawing.Point(203, 196)
    Me.callOffButton.Name = "callOffButton"
    Me.callOffButton.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.callOffButton.Size = New System.Drawing.Size(77, 25)
    Me.callOffButton.TabIndex = 3
    Me.callOffButton.Tag = "OK"
    Me.callOffButton.Text = "&CANCEL"
    Me.tipsTooltip.SetToolTip(Me.callOffButton, "Click to cancel")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.callOffButton, True)
    '
    'noviceCheckBox
    '
    Me.noviceCheckBox.BackColor = System.Drawing.SystemColors.Control
    Me.noviceCheckBox.Cursor = System.Windows.Forms.Cursors.Default
    Me.noviceCheckBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.noviceCheckBox.ForeColor = System.Drawing.SystemColors.ControlText
    Me.noviceCheckBox.Location = New System.Drawing.Point(6, 163)
    Me.noviceCheckBox.Name = "noviceCheckBox"
    Me.noviceCheckBox.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.noviceCheckBox.Size = New System.Drawing.Size(321, 21)
    Me.noviceCheckBox.TabIndex = 1
    Me.noviceCheckBox.Text = "Do not display this message again"
    Me.tipsTooltip.SetToolTip(Me.noviceCheckBox, "Click to prevent this message from appearing again")
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.noviceCheckBox, True)
    '
    'noviceMessageTextBox
    '
    Me.noviceMessageTextBox.AcceptsReturn = True
    Me.noviceMessageTextBox.AutoSize = False
    Me.noviceMessageTextBox.BackColor = System.Drawing.SystemColors.Window
    Me.noviceMessageTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.noviceMessageTextBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.noviceMessageTextBox.ForeColor = System.Drawing.SystemColors.WindowText
    Me.noviceMessageTextBox.Location = New System.Drawing.Point(7, 8)
    Me.noviceMessageTextBox.MaxLength = 0
    Me.noviceMessageTextBox.Multiline = True
    Me.noviceMessageTextBox.Name = "noviceMessageTextBox"
    Me.noviceMessageTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.noviceMessageTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.noviceMessageTextBox.Size = New System.Drawing.Size(381, 141)
    Me.noviceMessageTextBox.TabIndex = 0
    Me.noviceMessageTextBox.TabStop = False
    Me.noviceMessageTextBox.Text = "Text1"
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.noviceMessageTextBox, True)
    '
    'NoviceMessagePanel
    '
    Me.AcceptButton = Me.okButton
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.BackColor = System.Drawing.SystemColors.Control
    Me.CancelButton = Me.callOffButton
    Me.ClientSize = New System.Drawing.Size(394, 232)
    Me.Controls.Add(Me.callOffButton)
    Me.Controls.Add(Me.noviceCheckBox)
    Me.Controls.Add(Me.okButton)
    Me.Controls.Add(Me.noviceMessageTextBox)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Location = New System.Drawing.Point(368, 385)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "NoviceMessagePanel"
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.ShowInTaskbar = False
    Me.Tag = ""
    Me.Text = "Application Message"
    Me.TopMost = True
    Me.ResumeLayout(False)

  End Sub
  Private WithEvents callOffButton As System.Windows.Forms.Button
  Private WithEvents noviceMessageTextBox As System.Windows.Forms.TextBox
  Private WithEvents noviceCheckBox As System.Windows.Forms.CheckBox
  Private WithEvents okButton As System.Windows.Forms.Button
  Private tipsTooltip As System.Windows.Forms.ToolTip
  Friend WithEvents VisualStyleProvider1 As Skybound.VisualStyles.VisualStyleProvider

#End Region

End Class

Namespace WinForms
Partial Class MessageListBox
	Inherits System.Windows.Forms.UserControl

	''' <summary>
	'''     Releases the unmanaged resources used by the 
	'''     <see cref="System.Windows.Forms.Control" /> and its child controls and optionally
	'''     releases the managed resources.
	''' </summary>
	''' <param name="disposing"><c>true</c> to release both managed and unmanaged
	'''                         resources; <c>false</c> to release only unmanaged
	'''                         resources.</param>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing Then
				If Not (Me.components Is Nothing) Then
					Me.components.Dispose()
				End If
			End If
		Finally

			'Invoke the base class dispose method
			MyBase.Dispose(disposing)

		End Try
	End Sub

	Public WithEvents MessagesTextBox As System.Windows.Forms.TextBox

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.MessagesTextBox = New System.Windows.Forms.TextBox
		Me.SuspendLayout()
		'
		'MessagesTextBox
		'
		Me.MessagesTextBox.AutoSize = False
		Me.MessagesTextBox.BackColor = System.Drawing.SystemColors.Control
		Me.MessagesTextBox.CausesValidation = False
		Me.MessagesTextBox.Cursor = System.Windows.Forms.Cursors.Default
		Me.MessagesTextBox.Dock = System.Windows.Forms.DockStyle.Fill
		Me.MessagesTextBox.Location = New System.Drawing.Point(0, 0)
		Me.MessagesTextBox.Multiline = True
		Me.MessagesTextBox.Name = "MessagesTextBox"
		Me.MessagesTextBox.ReadOnly = True
		Me.MessagesTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.MessagesTextBox.Size = New System.Drawing.Size(150, 150)
		Me.MessagesTextBox.TabIndex = 0
		Me.MessagesTextBox.Text = ""
		'
		'MessageListBox
		'
		Me.Controls.Add(Me.MessagesTextBox)
		Me.Name = "MessageListBox"
		Me.ResumeLayout(False)

	End Sub

End Class
End Namespace

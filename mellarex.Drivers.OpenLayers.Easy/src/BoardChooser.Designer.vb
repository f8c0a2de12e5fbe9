Partial Class BoardChooser

#Region " WINDOWS FORM DESIGNER GENERATED CODE "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            GC.SuppressFinalize(Me)
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public WithEvents findBoardsButton As System.Windows.Forms.Button

    Public WithEvents availableBoardsComboBox As System.Windows.Forms.ComboBox
    Public WithEvents availableBoardsComboBoxLabel As System.Windows.Forms.Label
    Friend WithEvents okButton As System.Windows.Forms.Button
    Friend WithEvents cancelButton1 As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
Private Sub InitializeComponent()
        Me.findBoardsButton = New System.Windows.Forms.Button()
        Me.availableBoardsComboBox = New System.Windows.Forms.ComboBox()
        Me.availableBoardsComboBoxLabel = New System.Windows.Forms.Label()
        Me.okButton = New System.Windows.Forms.Button()
        Me.cancelButton1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'findBoardsButton
        '
        Me.findBoardsButton.BackColor = System.Drawing.SystemColors.Control
        Me.findBoardsButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.findBoardsButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.findBoardsButton.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.findBoardsButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.findBoardsButton.Location = New System.Drawing.Point(18, 8)
        Me.findBoardsButton.Name = "findBoardsButton"
        Me.findBoardsButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.findBoardsButton.Size = New System.Drawing.Size(160, 30)
        Me.findBoardsButton.TabIndex = 21
        Me.findBoardsButton.Text = "&Find Board(s)"
        '
        'availableBoardsComboBox
        '
        Me.availableBoardsComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.availableBoardsComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.availableBoardsComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.availableBoardsComboBox.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.availableBoardsComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.availableBoardsComboBox.Location = New System.Drawing.Point(18, 56)
        Me.availableBoardsComboBox.Name = "availableBoardsComboBox"
        Me.availableBoardsComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.availableBoardsComboBox.Size = New System.Drawing.Size(160, 22)
        Me.availableBoardsComboBox.TabIndex = 19
        '
        'availableBoardsComboBoxLabel
        '
        Me.availableBoardsComboBoxLabel.BackColor = System.Drawing.SystemColors.Control
        Me.availableBoardsComboBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.availableBoardsComboBoxLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.availableBoardsComboBoxLabel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.availableBoardsComboBoxLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.availableBoardsComboBoxLabel.Location = New System.Drawing.Point(18, 40)
        Me.availableBoardsComboBoxLabel.Name = "availableBoardsComboBoxLabel"
        Me.availableBoardsComboBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.availableBoardsComboBoxLabel.Size = New System.Drawing.Size(102, 16)
        Me.availableBoardsComboBoxLabel.TabIndex = 20
        Me.availableBoardsComboBoxLabel.Text = "Select a board"
        Me.availableBoardsComboBoxLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'okButton
        '
        Me.okButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.okButton.Location = New System.Drawing.Point(106, 88)
        Me.okButton.Name = "okButton"
        Me.okButton.TabIndex = 22
        Me.okButton.Text = "&OK"
        '
        'cancelButton1
        '
        Me.cancelButton1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cancelButton1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cancelButton1.Location = New System.Drawing.Point(18, 88)
        Me.cancelButton1.Name = "cancelButton1"
        Me.cancelButton1.TabIndex = 23
        Me.cancelButton1.Text = "&Cancel"
        '
        'BoardChooser
        '
        Me.AcceptButton = Me.okButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cancelButton1
        Me.ClientSize = New System.Drawing.Size(194, 120)
        Me.Controls.Add(Me.cancelButton1)
        Me.Controls.Add(Me.okButton)
        Me.Controls.Add(Me.findBoardsButton)
        Me.Controls.Add(Me.availableBoardsComboBox)
        Me.Controls.Add(Me.availableBoardsComboBoxLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "BoardChooser"
        Me.Text = "Select a board"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

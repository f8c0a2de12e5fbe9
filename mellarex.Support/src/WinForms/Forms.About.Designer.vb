Namespace WinForms
Partial Class About
    Inherits System.Windows.Forms.Form

#Region " WINDOWS FORM DESIGNER SUPPORT "

    '''<summary>
    ''' Dispose is used here to cleanup components contained in the form.
    '''</summary>
    ''' <param name="disposing">Indicates if the instance is disposing.</param>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If (Not (components Is Nothing)) Then
                    components.Dispose()
                End If
                ' Explicitly calling GC may help garbage collection of this form in NT.
                GC.SuppressFinalize(Me)
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '''<summary>Dialog box components.</summary>
    Private WithEvents exitButton As System.Windows.Forms.Button
    Private WithEvents iconPicture As System.Windows.Forms.PictureBox
    Private WithEvents productNameLabel As System.Windows.Forms.Label
    Private WithEvents descriptionLabel As System.Windows.Forms.Label
    Private WithEvents licenseLabel As System.Windows.Forms.Label
    Private WithEvents productTitleLabel As System.Windows.Forms.Label
    Private WithEvents copyrightLabel As System.Windows.Forms.Label
    Private components As System.ComponentModel.IContainer

    '''<summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(About))
        Me.iconPicture = New System.Windows.Forms.PictureBox
        Me.productNameLabel = New System.Windows.Forms.Label
        Me.descriptionLabel = New System.Windows.Forms.Label
        Me.licenseLabel = New System.Windows.Forms.Label
        Me.copyrightLabel = New System.Windows.Forms.Label
        Me.exitButton = New System.Windows.Forms.Button
        Me.productTitleLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'iconPicture
        '
        Me.iconPicture.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.iconPicture.BackColor = System.Drawing.Color.FromArgb(CType(232, Byte), CType(243, Byte), CType(255, Byte))
        Me.iconPicture.Location = New System.Drawing.Point(316, 6)
        Me.iconPicture.Name = "iconPicture"
        Me.iconPicture.Size = New System.Drawing.Size(16, 16)
        Me.iconPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.iconPicture.TabIndex = 0
        Me.iconPicture.TabStop = False
        '
        'productNameLabel
        '
        Me.productNameLabel.BackColor = System.Drawing.Color.FromArgb(CType(232, Byte), CType(243, Byte), CType(255, Byte))
        Me.productNameLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.productNameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.productNameLabel.ForeColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(148, Byte))
        Me.productNameLabel.Location = New System.Drawing.Point(6, 33)
        Me.productNameLabel.Name = "productNameLabel"
        Me.productNameLabel.Size = New System.Drawing.Size(330, 18)
        Me.productNameLabel.TabIndex = 1
        Me.productNameLabel.Text = "Product Name"
        Me.productNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'descriptionLabel
        '
        Me.descriptionLabel.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.descriptionLabel.BackColor = System.Drawing.Color.FromArgb(CType(232, Byte), CType(243, Byte), CType(255, Byte))
        Me.descriptionLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.descriptionLabel.ForeColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(148, Byte))
        Me.descriptionLabel.Location = New System.Drawing.Point(6, 60)
        Me.descriptionLabel.Name = "descriptionLabel"
        Me.descriptionLabel.Size = New System.Drawing.Size(330, 36)
        Me.descriptionLabel.TabIndex = 2
        Me.descriptionLabel.Text = "File description, copyrights, trademarks, revision"
        '
        'licenseLabel
        '
        Me.licenseLabel.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.licenseLabel.BackColor = System.Drawing.Color.FromArgb(CType(232, Byte), CType(243, Byte), CType(255, Byte))
        Me.licenseLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.licenseLabel.ForeColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(148, Byte))
        Me.licenseLabel.Location = New System.Drawing.Point(6, 140)
        Me.licenseLabel.Name = "licenseLabel"
        Me.licenseLabel.Size = New System.Drawing.Size(330, 33)
        Me.licenseLabel.TabIndex = 5
        Me.licenseLabel.Text = "This product is licensed to"
        '
        'copyrightLabel
        '
        Me.copyrightLabel.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.copyrightLabel.BackColor = System.Drawing.Color.FromArgb(CType(232, Byte), CType(243, Byte), CType(255, Byte))
        Me.copyrightLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.copyrightLabel.ForeColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(148, Byte))
        Me.copyrightLabel.Location = New System.Drawing.Point(6, 180)
        Me.copyrightLabel.Name = "copyrightLabel"
        Me.copyrightLabel.Size = New System.Drawing.Size(330, 29)
        Me.copyrightLabel.TabIndex = 4
        Me.copyrightLabel.Text = "This program is protected by US and international copyright laws"
        Me.copyrightLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'exitButton
        '
        Me.exitButton.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.exitButton.BackColor = System.Drawing.Color.FromArgb(CType(232, Byte), CType(243, Byte), CType(255, Byte))
        Me.exitButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.exitButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.exitButton.Location = New System.Drawing.Point(288, 96)
        Me.exitButton.Name = "exitButton"
        Me.exitButton.Size = New System.Drawing.Size(32, 32)
        Me.exitButton.TabIndex = 6
        '
        'productTitleLabel
        '
        Me.productTitleLabel.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.productTitleLabel.BackColor = System.Drawing.Color.FromArgb(CType(232, Byte), CType(243, Byte), CType(255, Byte))
        Me.productTitleLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.productTitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.productTitleLabel.ForeColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(148, Byte))
        Me.productTitleLabel.Location = New System.Drawing.Point(6, 2)
        Me.productTitleLabel.Name = "productTitleLabel"
        Me.productTitleLabel.Size = New System.Drawing.Size(290, 18)
        Me.productTitleLabel.TabIndex = 7
        Me.productTitleLabel.Text = "Product Title"
        Me.productTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'About
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(232, Byte), CType(243, Byte), CType(255, Byte))
        Me.CancelButton = Me.exitButton
        Me.ClientSize = New System.Drawing.Size(338, 216)
        Me.Controls.Add(Me.iconPicture)
        Me.Controls.Add(Me.productTitleLabel)
        Me.Controls.Add(Me.descriptionLabel)
        Me.Controls.Add(Me.licenseLabel)
        Me.Controls.Add(Me.copyrightLabel)
        Me.Controls.Add(Me.exitButton)
        Me.Controls.Add(Me.productNameLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "About"
        Me.Text = "About"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
End Namespace

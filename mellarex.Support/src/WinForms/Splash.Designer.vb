Namespace WinForms

Partial Class Splash
  Inherits System.Windows.Forms.Form

#Region " IDisposable Support "

  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
      GC.SuppressFinalize(Me)
    End If
    MyBase.Dispose(disposing)
  End Sub

#End Region

#Region " CONTROLS "

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  Private WithEvents statusLabel As System.Windows.Forms.Label
  Private WithEvents companyNameLabel As System.Windows.Forms.Label
  Private WithEvents copyrightLabel As System.Windows.Forms.Label
  Private WithEvents copyrightWarningLabel As System.Windows.Forms.Label
  Private WithEvents productVersionLabel As System.Windows.Forms.Label
  Private WithEvents platformTitleLabel As System.Windows.Forms.Label
  Private WithEvents productNameLabel As System.Windows.Forms.Label
  Private WithEvents exitButton As System.Windows.Forms.Button
  Private WithEvents licenseeLabel As System.Windows.Forms.Label
  Private WithEvents productFamilyLabel As System.Windows.Forms.Label
  Private WithEvents productTitleLabel As System.Windows.Forms.Label
  Private WithEvents mellarexImage As System.Windows.Forms.PictureBox
  Private WithEvents DisksImage As System.Windows.Forms.PictureBox

#End Region

  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Splash))
    Me.statusLabel = New System.Windows.Forms.Label
    Me.mellarexImage = New System.Windows.Forms.PictureBox
    Me.companyNameLabel = New System.Windows.Forms.Label
    Me.productFamilyLabel = New System.Windows.Forms.Label
    Me.copyrightLabel = New System.Windows.Forms.Label
    Me.copyrightWarningLabel = New System.Windows.Forms.Label
    Me.productVersionLabel = New System.Windows.Forms.Label
    Me.platformTitleLabel = New System.Windows.Forms.Label
    Me.productNameLabel = New System.Windows.Forms.Label
    Me.DisksImage = New System.Windows.Forms.PictureBox
    Me.exitButton = New System.Windows.Forms.Button
    Me.licenseeLabel = New System.Windows.Forms.Label
    Me.productTitleLabel = New System.Windows.Forms.Label
    Me.SuspendLayout()
    '
    'statusLabel
    '
    Me.statusLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.statusLabel.BackColor = System.Drawing.Color.FromArgb(CType(232, Byte), CType(243, Byte), CType(255, Byte))
    Me.statusLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.statusLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.statusLabel.ForeColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(148, Byte))
    Me.statusLabel.Location = New System.Drawing.Point(0, 272)
    Me.statusLabel.Name = "statusLabel"
    Me.statusLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.statusLabel.Size = New System.Drawing.Size(480, 27)
    Me.statusLabel.TabIndex = 21
    Me.statusLabel.Tag = "Warning"
    Me.statusLabel.Text = "status"
    Me.statusLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
    Me.statusLabel.UseMnemonic = False
    '
    'mellarexImage
    '
    Me.mellarexImage.BackColor = System.Drawing.Color.Transparent
    Me.mellarexImage.Cursor = System.Windows.Forms.Cursors.Default
    Me.mellarexImage.Image = CType(resources.GetObject("mellarexImage.Image"), System.Drawing.Image)
    Me.mellarexImage.Location = New System.Drawing.Point(0, 17)
    Me.mellarexImage.Name = "mellarexImage"
    Me.mellarexImage.Size = New System.Drawing.Size(156, 128)
    Me.mellarexImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
    Me.mellarexImage.TabIndex = 22
    Me.mellarexImage.TabStop = False
    '
    'companyNameLabel
    '
    Me.companyNameLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.companyNameLabel.AutoSize = True
    Me.companyNameLabel.BackColor = System.Drawing.Color.FromArgb(CType(232, Byte), CType(243, Byte), CType(255, Byte))
    Me.companyNameLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.companyNameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.companyNameLabel.ForeColor = System.Drawing.Color.FromArgb(CType(214, Byte), CType(159, Byte), CType(66, Byte))
    Me.companyNameLabel.Location = New System.Drawing.Point(400, 200)
    Me.companyNameLabel.Name = "companyNameLabel"
    Me.companyNameLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.companyNameLabel.Size = New System.Drawing.Size(76, 22)
    Me.companyNameLabel.TabIndex = 18
    Me.companyNameLabel.Tag = "Company"
    Me.companyNameLabel.Text = "Company"
    Me.companyNameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.companyNameLabel.UseMnemonic = False
    '
    'productFamilyLabel
    '
    Me.productFamilyLabel.AutoSize = True
    Me.productFamilyLabel.BackColor = System.Drawing.Color.FromArgb(CType(232, Byte), CType(243, Byte), CType(255, Byte))
    Me.productFamilyLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.productFamilyLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.productFamilyLabel.ForeColor = System.Drawing.Color.FromArgb(CType(69, Byte), CType(138, Byte), CType(214, Byte))
    Me.productFamilyLabel.Location = New System.Drawing.Point(0, 0)
    Me.productFamilyLabel.Name = "productFamilyLabel"
    Me.productFamilyLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.productFamilyLabel.Size = New System.Drawing.Size(204, 16)
    Me.productFamilyLabel.TabIndex = 20
    Me.productFamilyLabel.Text = "Member of MELLAREX Software Components   "
    Me.productFamilyLabel.UseMnemonic = False
    '
    'copyrightLabel
    '
    Me.copyrightLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.copyrightLabel.BackColor = System.Drawing.Color.FromArgb(CType(232, Byte), CType(243, Byte), CType(255, Byte))
    Me.copyrightLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.copyrightLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.copyrightLabel.ForeColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(148, Byte))
    Me.copyrightLabel.Location = New System.Drawing.Point(0, 248)
    Me.copyrightLabel.Name = "copyrightLabel"
    Me.copyrightLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.copyrightLabel.Size = New System.Drawing.Size(480, 27)
    Me.copyrightLabel.TabIndex = 19
    Me.copyrightLabel.Tag = "Copyright"
    Me.copyrightLabel.Text = "Copyright"
    Me.copyrightLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
    Me.copyrightLabel.UseMnemonic = False
    '
    'copyrightWarningLabel
    '
    Me.copyrightWarningLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.copyrightWarningLabel.BackColor = System.Drawing.Color.FromArgb(CType(232, Byte), CType(243, Byte), CType(255, Byte))
    Me.copyrightWarningLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.copyrightWarningLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.copyrightWarningLabel.ForeColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(148, Byte))
    Me.copyrightWarningLabel.Location = New System.Drawing.Point(0, 304)
    Me.copyrightWarningLabel.Name = "copyrightWarningLabel"
    Me.copyrightWarningLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.copyrightWarningLabel.Size = New System.Drawing.Size(480, 27)
    Me.copyrightWarningLabel.TabIndex = 17
    Me.copyrightWarningLabel.Tag = "Warning"
    Me.copyrightWarningLabel.Text = "Warning"
    Me.copyrightWarningLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
    Me.copyrightWarningLabel.UseMnemonic = False
    '
    'productVersionLabel
    '
    Me.productVersionLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.productVersionLabel.AutoSize = True
    Me.productVersionLabel.BackColor = System.Drawing.Color.FromArgb(CType(232, Byte), CType(243, Byte), CType(255, Byte))
    Me.productVersionLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.productVersionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.productVersionLabel.ForeColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(148, Byte))
    Me.productVersionLabel.Location = New System.Drawing.Point(414, 144)
    Me.productVersionLabel.Name = "productVersionLabel"
    Me.productVersionLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.productVersionLabel.Size = New System.Drawing.Size(62, 22)
    Me.productVersionLabel.TabIndex = 16
    Me.productVersionLabel.Tag = "Version"
    Me.productVersionLabel.Text = "Version"
    Me.productVersionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.productVersionLabel.UseMnemonic = False
    '
    'platformTitleLabel
    '
    Me.platformTitleLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.platformTitleLabel.AutoSize = True
    Me.platformTitleLabel.BackColor = System.Drawing.Color.FromArgb(CType(232, Byte), CType(243, Byte), CType(255, Byte))
    Me.platformTitleLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.platformTitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.platformTitleLabel.ForeColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(148, Byte))
    Me.platformTitleLabel.Location = New System.Drawing.Point(430, 168)
    Me.platformTitleLabel.Name = "platformTitleLabel"
    Me.platformTitleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.platformTitleLabel.Size = New System.Drawing.Size(46, 16)
    Me.platformTitleLabel.TabIndex = 15
    Me.platformTitleLabel.Tag = "Platform"
    Me.platformTitleLabel.Text = "Platform"
    Me.platformTitleLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
    Me.platformTitleLabel.UseMnemonic = False
    '
    'productNameLabel
    '
    Me.productNameLabel.BackColor = System.Drawing.Color.FromArgb(CType(232, Byte), CType(243, Byte), CType(255, Byte))
    Me.productNameLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.productNameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.productNameLabel.ForeColor = System.Drawing.Color.FromArgb(CType(214, Byte), CType(159, Byte), CType(66, Byte))
    Me.productNameLabel.Location = New System.Drawing.Point(160, 80)
    Me.productNameLabel.Name = "productNameLabel"
    Me.productNameLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.productNameLabel.Size = New System.Drawing.Size(320, 61)
    Me.productNameLabel.TabIndex = 13
    Me.productNameLabel.Tag = "Product"
    Me.productNameLabel.Text = "Product"
    Me.productNameLabel.UseMnemonic = False
    '
    'DisksImage
    '
    Me.DisksImage.BackColor = System.Drawing.Color.Transparent
    Me.DisksImage.Cursor = System.Windows.Forms.Cursors.Default
    Me.DisksImage.Image = CType(resources.GetObject("DisksImage.Image"), System.Drawing.Image)
    Me.DisksImage.Location = New System.Drawing.Point(32, 146)
    Me.DisksImage.Name = "DisksImage"
    Me.DisksImage.Size = New System.Drawing.Size(79, 88)
    Me.DisksImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
    Me.DisksImage.TabIndex = 23
    Me.DisksImage.TabStop = False
    '
    'exitButton
    '
    Me.exitButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.exitButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.exitButton.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.exitButton.Location = New System.Drawing.Point(490, 24)
    Me.exitButton.Name = "exitButton"
    Me.exitButton.Size = New System.Drawing.Size(32, 32)
    Me.exitButton.TabIndex = 24
    '
    'licenseeLabel
    '
    Me.licenseeLabel.BackColor = System.Drawing.Color.FromArgb(CType(232, Byte), CType(243, Byte), CType(255, Byte))
    Me.licenseeLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.licenseeLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.licenseeLabel.ForeColor = System.Drawing.Color.FromArgb(CType(69, Byte), CType(138, Byte), CType(214, Byte))
    Me.licenseeLabel.Location = New System.Drawing.Point(256, 0)
    Me.licenseeLabel.Name = "licenseeLabel"
    Me.licenseeLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.licenseeLabel.Size = New System.Drawing.Size(216, 32)
    Me.licenseeLabel.TabIndex = 25
    Me.licenseeLabel.Text = "Licensee"
    Me.licenseeLabel.UseMnemonic = False
    '
    'productTitleLabel
    '
    Me.productTitleLabel.AutoSize = True
    Me.productTitleLabel.BackColor = System.Drawing.Color.FromArgb(CType(232, Byte), CType(243, Byte), CType(255, Byte))
    Me.productTitleLabel.Cursor = System.Windows.Forms.Cursors.Default
    Me.productTitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.productTitleLabel.ForeColor = System.Drawing.Color.FromArgb(CType(69, Byte), CType(138, Byte), CType(214, Byte))
    Me.productTitleLabel.Location = New System.Drawing.Point(192, 48)
    Me.productTitleLabel.Name = "productTitleLabel"
    Me.productTitleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.productTitleLabel.Size = New System.Drawing.Size(163, 25)
    Me.productTitleLabel.TabIndex = 26
    Me.productTitleLabel.Text = "Company Product"
    Me.productTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.productTitleLabel.UseMnemonic = False
    '
    'Splash
    '
    Me.AcceptButton = Me.exitButton
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.BackColor = System.Drawing.Color.FromArgb(CType(232, Byte), CType(243, Byte), CType(255, Byte))
    Me.CancelButton = Me.exitButton
    Me.ClientSize = New System.Drawing.Size(480, 334)
    Me.ControlBox = False
    Me.Controls.Add(Me.licenseeLabel)
    Me.Controls.Add(Me.productTitleLabel)
    Me.Controls.Add(Me.companyNameLabel)
    Me.Controls.Add(Me.productFamilyLabel)
    Me.Controls.Add(Me.productVersionLabel)
    Me.Controls.Add(Me.platformTitleLabel)
    Me.Controls.Add(Me.exitButton)
    Me.Controls.Add(Me.statusLabel)
    Me.Controls.Add(Me.mellarexImage)
    Me.Controls.Add(Me.copyrightLabel)
    Me.Controls.Add(Me.copyrightWarningLabel)
    Me.Controls.Add(Me.productNameLabel)
    Me.Controls.Add(Me.DisksImage)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "Splash"
    Me.Text = "Splash"
    Me.TopMost = True
    Me.ResumeLayout(False)

  End Sub

End Class
End Namespace

Partial Class DataFileDialog
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
                GC.SuppressFinalize(Me)
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private tipsTooltip As System.Windows.Forms.ToolTip
#Region " Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DataFileDialog))
        Me.tipsTooltip = New System.Windows.Forms.ToolTip(Me.components)
        Me.filePathNameTextBox = New System.Windows.Forms.TextBox
        Me.filePatternComboBox = New System.Windows.Forms.ComboBox
        Me.callOffButton = New System.Windows.Forms.Button
        Me.exitButton = New System.Windows.Forms.Button
        Me.dataFileListBox = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox
        Me.folderTextBox = New System.Windows.Forms.TextBox
        Me.selectFolderButton = New System.Windows.Forms.Button
        Me.refreshButton = New System.Windows.Forms.Button
        Me.operatorLabel = New System.Windows.Forms.TextBox
        Me.organizationLabel = New System.Windows.Forms.TextBox
        Me.stationLabel = New System.Windows.Forms.TextBox
        Me.stationNumberLabel = New System.Windows.Forms.TextBox
        Me.locationLabel = New System.Windows.Forms.TextBox
        Me.meterLabel = New System.Windows.Forms.TextBox
        Me.fileDateLabel = New System.Windows.Forms.TextBox
        Me.testLabel = New System.Windows.Forms.TextBox
        Me.gleLabel = New System.Windows.Forms.TextBox
        Me.sreLabel = New System.Windows.Forms.TextBox
        Me.stationNumberLabelLabel = New System.Windows.Forms.Label
        Me.testLabelLabel = New System.Windows.Forms.Label
        Me.fileDateLabelLabel = New System.Windows.Forms.Label
        Me.meterLabelLabel = New System.Windows.Forms.Label
        Me.locationLabelLabel = New System.Windows.Forms.Label
        Me.stationLabelLabel = New System.Windows.Forms.Label
        Me.OrganizationLabelLabel = New System.Windows.Forms.Label
        Me.operatorLabelLabel = New System.Windows.Forms.Label
        Me.fileListBoxLabel = New System.Windows.Forms.Label
        Me.fileNamePatternCheckBoxLabel = New System.Windows.Forms.Label
        Me.folderTextBoxLabel = New System.Windows.Forms.Label
        Me.filePathNameTextBoxLabel = New System.Windows.Forms.Label
        Me.dataGroupBox = New System.Windows.Forms.GroupBox
        Me.peakLabelLabel = New System.Windows.Forms.Label
        Me.peakLabel = New System.Windows.Forms.TextBox
        Me.frequencyLabelLabel = New System.Windows.Forms.Label
        Me.frequencyLabel = New System.Windows.Forms.TextBox
        Me.sreLabelLabel = New System.Windows.Forms.Label
        Me.gleLabelLabel = New System.Windows.Forms.Label
        Me.VisualStyleProvider1 = New Skybound.VisualStyles.VisualStyleProvider
        Me.errorEnunciator = New System.Windows.Forms.ErrorProvider
        Me.dataGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'filePathNameTextBox
        '
        Me.filePathNameTextBox.AcceptsReturn = True
        Me.filePathNameTextBox.AutoSize = False
        Me.filePathNameTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.filePathNameTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.filePathNameTextBox.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filePathNameTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.filePathNameTextBox.Location = New System.Drawing.Point(2, 66)
        Me.filePathNameTextBox.MaxLength = 0
        Me.filePathNameTextBox.Name = "filePathNameTextBox"
        Me.filePathNameTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.filePathNameTextBox.Size = New System.Drawing.Size(246, 25)
        Me.filePathNameTextBox.TabIndex = 4
        Me.filePathNameTextBox.Text = ""
        Me.tipsTooltip.SetToolTip(Me.filePathNameTextBox, "The name of the file that was selected or entered")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.filePathNameTextBox, True)
        Me.filePathNameTextBox.WordWrap = False
        '
        'filePatternComboBox
        '
        Me.filePatternComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.filePatternComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.filePatternComboBox.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filePatternComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.filePatternComboBox.Items.AddRange(New Object() {"SRE Files (*.sre)", "Legacy SRE FIles (*.dat)", "All Files (*.*)"})
        Me.filePatternComboBox.Location = New System.Drawing.Point(2, 349)
        Me.filePatternComboBox.Name = "filePatternComboBox"
        Me.filePatternComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.filePatternComboBox.Size = New System.Drawing.Size(184, 23)
        Me.filePatternComboBox.TabIndex = 8
        Me.filePatternComboBox.Text = "*.sre"
        Me.tipsTooltip.SetToolTip(Me.filePatternComboBox, "Determines the type listed in the file list")
        '
        'callOffButton
        '
        Me.callOffButton.BackColor = System.Drawing.SystemColors.Control
        Me.callOffButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.callOffButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.callOffButton.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.callOffButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.callOffButton.Location = New System.Drawing.Point(536, 340)
        Me.callOffButton.Name = "callOffButton"
        Me.callOffButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.callOffButton.Size = New System.Drawing.Size(104, 32)
        Me.callOffButton.TabIndex = 10
        Me.callOffButton.Text = "E&XIT"
        Me.tipsTooltip.SetToolTip(Me.callOffButton, "Select to ignore your selection and return to the previous Window")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.callOffButton, True)
        '
        'exitButton
        '
        Me.exitButton.BackColor = System.Drawing.SystemColors.Control
        Me.exitButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.exitButton.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.exitButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.exitButton.Location = New System.Drawing.Point(332, 339)
        Me.exitButton.Name = "exitButton"
        Me.exitButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.exitButton.Size = New System.Drawing.Size(176, 33)
        Me.exitButton.TabIndex = 9
        Me.exitButton.Text = "&RETRIEVE"
        Me.tipsTooltip.SetToolTip(Me.exitButton, "Select to read the data from the file and return to the previous Window")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.exitButton, True)
        '
        'dataFileListBox
        '
        Me.dataFileListBox.BackColor = System.Drawing.SystemColors.Window
        Me.dataFileListBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.dataFileListBox.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dataFileListBox.ForeColor = System.Drawing.Color.Black
        Me.dataFileListBox.Location = New System.Drawing.Point(2, 112)
        Me.dataFileListBox.Name = "dataFileListBox"
        Me.dataFileListBox.Pattern = "*.SRE"
        Me.dataFileListBox.ReadOnly = False
        Me.dataFileListBox.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.dataFileListBox.Size = New System.Drawing.Size(248, 214)
        Me.dataFileListBox.TabIndex = 6
        Me.tipsTooltip.SetToolTip(Me.dataFileListBox, "Select one file to retrieve or multiple files for a report.")
        '
        'folderTextBox
        '
        Me.folderTextBox.AcceptsReturn = True
        Me.folderTextBox.AutoSize = False
        Me.folderTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.folderTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.folderTextBox.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.folderTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.folderTextBox.Location = New System.Drawing.Point(2, 20)
        Me.folderTextBox.MaxLength = 0
        Me.folderTextBox.Name = "folderTextBox"
        Me.folderTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.folderTextBox.Size = New System.Drawing.Size(604, 25)
        Me.folderTextBox.TabIndex = 1
        Me.folderTextBox.Text = ""
        Me.tipsTooltip.SetToolTip(Me.folderTextBox, "The name of the file you have selected or entered")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.folderTextBox, True)
        '
        'selectFolderButton
        '
        Me.selectFolderButton.Font = New System.Drawing.Font("Arial Black", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.selectFolderButton.Location = New System.Drawing.Point(608, 20)
        Me.selectFolderButton.Name = "selectFolderButton"
        Me.selectFolderButton.Size = New System.Drawing.Size(36, 24)
        Me.selectFolderButton.TabIndex = 2
        Me.selectFolderButton.Text = "..."
        Me.tipsTooltip.SetToolTip(Me.selectFolderButton, "Click to select a folder")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.selectFolderButton, True)
        '
        'refreshButton
        '
        Me.refreshButton.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.refreshButton.Location = New System.Drawing.Point(200, 340)
        Me.refreshButton.Name = "refreshButton"
        Me.refreshButton.Size = New System.Drawing.Size(104, 32)
        Me.refreshButton.TabIndex = 29
        Me.refreshButton.Text = "REFRES&H"
        Me.tipsTooltip.SetToolTip(Me.refreshButton, "Click to select a folder")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.refreshButton, True)
        '
        'operatorLabel
        '
        Me.operatorLabel.AcceptsReturn = True
        Me.operatorLabel.AutoSize = False
        Me.operatorLabel.BackColor = System.Drawing.SystemColors.Info
        Me.operatorLabel.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.operatorLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.operatorLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.operatorLabel.Location = New System.Drawing.Point(114, 24)
        Me.operatorLabel.MaxLength = 0
        Me.operatorLabel.Name = "operatorLabel"
        Me.operatorLabel.ReadOnly = True
        Me.operatorLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.operatorLabel.Size = New System.Drawing.Size(270, 20)
        Me.operatorLabel.TabIndex = 36
        Me.operatorLabel.Text = ""
        Me.tipsTooltip.SetToolTip(Me.operatorLabel, "The name of the operator")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.operatorLabel, True)
        Me.operatorLabel.WordWrap = False
        '
        'organizationLabel
        '
        Me.organizationLabel.AcceptsReturn = True
        Me.organizationLabel.AutoSize = False
        Me.organizationLabel.BackColor = System.Drawing.SystemColors.Info
        Me.organizationLabel.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.organizationLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.organizationLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.organizationLabel.Location = New System.Drawing.Point(114, 47)
        Me.organizationLabel.MaxLength = 0
        Me.organizationLabel.Name = "organizationLabel"
        Me.organizationLabel.ReadOnly = True
        Me.organizationLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.organizationLabel.Size = New System.Drawing.Size(270, 20)
        Me.organizationLabel.TabIndex = 37
        Me.organizationLabel.Text = ""
        Me.tipsTooltip.SetToolTip(Me.organizationLabel, "The name of the organization")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.organizationLabel, True)
        Me.organizationLabel.WordWrap = False
        '
        'stationLabel
        '
        Me.stationLabel.AcceptsReturn = True
        Me.stationLabel.AutoSize = False
        Me.stationLabel.BackColor = System.Drawing.SystemColors.Info
        Me.stationLabel.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.stationLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stationLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.stationLabel.Location = New System.Drawing.Point(114, 70)
        Me.stationLabel.MaxLength = 0
        Me.stationLabel.Name = "stationLabel"
        Me.stationLabel.ReadOnly = True
        Me.stationLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.stationLabel.Size = New System.Drawing.Size(270, 20)
        Me.stationLabel.TabIndex = 38
        Me.stationLabel.Text = ""
        Me.tipsTooltip.SetToolTip(Me.stationLabel, "The name of the station")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.stationLabel, True)
        Me.stationLabel.WordWrap = False
        '
        'stationNumberLabel
        '
        Me.stationNumberLabel.AcceptsReturn = True
        Me.stationNumberLabel.AutoSize = False
        Me.stationNumberLabel.BackColor = System.Drawing.SystemColors.Info
        Me.stationNumberLabel.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.stationNumberLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stationNumberLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.stationNumberLabel.Location = New System.Drawing.Point(114, 93)
        Me.stationNumberLabel.MaxLength = 0
        Me.stationNumberLabel.Name = "stationNumberLabel"
        Me.stationNumberLabel.ReadOnly = True
        Me.stationNumberLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.stationNumberLabel.Size = New System.Drawing.Size(270, 20)
        Me.stationNumberLabel.TabIndex = 39
        Me.stationNumberLabel.Text = ""
        Me.tipsTooltip.SetToolTip(Me.stationNumberLabel, "The station number.")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.stationNumberLabel, True)
        Me.stationNumberLabel.WordWrap = False
        '
        'locationLabel
        '
        Me.locationLabel.AcceptsReturn = True
        Me.locationLabel.AutoSize = False
        Me.locationLabel.BackColor = System.Drawing.SystemColors.Info
        Me.locationLabel.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.locationLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.locationLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.locationLabel.Location = New System.Drawing.Point(114, 116)
        Me.locationLabel.MaxLength = 0
        Me.locationLabel.Name = "locationLabel"
        Me.locationLabel.ReadOnly = True
        Me.locationLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.locationLabel.Size = New System.Drawing.Size(270, 20)
        Me.locationLabel.TabIndex = 40
        Me.locationLabel.Text = ""
        Me.tipsTooltip.SetToolTip(Me.locationLabel, "The location of the station")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.locationLabel, True)
        Me.locationLabel.WordWrap = False
        '
        'meterLabel
        '
        Me.meterLabel.AcceptsReturn = True
        Me.meterLabel.AutoSize = False
        Me.meterLabel.BackColor = System.Drawing.SystemColors.Info
        Me.meterLabel.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.meterLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.meterLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.meterLabel.Location = New System.Drawing.Point(114, 139)
        Me.meterLabel.MaxLength = 0
        Me.meterLabel.Name = "meterLabel"
        Me.meterLabel.ReadOnly = True
        Me.meterLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.meterLabel.Size = New System.Drawing.Size(270, 20)
        Me.meterLabel.TabIndex = 41
        Me.meterLabel.Text = ""
        Me.tipsTooltip.SetToolTip(Me.meterLabel, "The meter number")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.meterLabel, True)
        Me.meterLabel.WordWrap = False
        '
        'fileDateLabel
        '
        Me.fileDateLabel.AcceptsReturn = True
        Me.fileDateLabel.AutoSize = False
        Me.fileDateLabel.BackColor = System.Drawing.SystemColors.Info
        Me.fileDateLabel.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.fileDateLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fileDateLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.fileDateLabel.Location = New System.Drawing.Point(114, 162)
        Me.fileDateLabel.MaxLength = 0
        Me.fileDateLabel.Name = "fileDateLabel"
        Me.fileDateLabel.ReadOnly = True
        Me.fileDateLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fileDateLabel.Size = New System.Drawing.Size(270, 20)
        Me.fileDateLabel.TabIndex = 42
        Me.fileDateLabel.Text = ""
        Me.tipsTooltip.SetToolTip(Me.fileDateLabel, "The test date and time")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.fileDateLabel, True)
        Me.fileDateLabel.WordWrap = False
        '
        'testLabel
        '
        Me.testLabel.AcceptsReturn = True
        Me.testLabel.AutoSize = False
        Me.testLabel.BackColor = System.Drawing.SystemColors.Info
        Me.testLabel.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.testLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.testLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.testLabel.Location = New System.Drawing.Point(114, 185)
        Me.testLabel.MaxLength = 0
        Me.testLabel.Name = "testLabel"
        Me.testLabel.ReadOnly = True
        Me.testLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.testLabel.Size = New System.Drawing.Size(270, 20)
        Me.testLabel.TabIndex = 43
        Me.testLabel.Text = ""
        Me.tipsTooltip.SetToolTip(Me.testLabel, "The name of the test")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.testLabel, True)
        Me.testLabel.WordWrap = False
        '
        'gleLabel
        '
        Me.gleLabel.AcceptsReturn = True
        Me.gleLabel.AutoSize = False
        Me.gleLabel.BackColor = System.Drawing.SystemColors.Info
        Me.gleLabel.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.gleLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gleLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gleLabel.Location = New System.Drawing.Point(33, 232)
        Me.gleLabel.MaxLength = 0
        Me.gleLabel.Name = "gleLabel"
        Me.gleLabel.ReadOnly = True
        Me.gleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gleLabel.Size = New System.Drawing.Size(78, 22)
        Me.gleLabel.TabIndex = 44
        Me.gleLabel.Text = ""
        Me.gleLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.tipsTooltip.SetToolTip(Me.gleLabel, "GLE value")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.gleLabel, True)
        Me.gleLabel.WordWrap = False
        '
        'sreLabel
        '
        Me.sreLabel.AcceptsReturn = True
        Me.sreLabel.AutoSize = False
        Me.sreLabel.BackColor = System.Drawing.SystemColors.Info
        Me.sreLabel.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.sreLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sreLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.sreLabel.Location = New System.Drawing.Point(115, 232)
        Me.sreLabel.MaxLength = 0
        Me.sreLabel.Name = "sreLabel"
        Me.sreLabel.ReadOnly = True
        Me.sreLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sreLabel.Size = New System.Drawing.Size(78, 22)
        Me.sreLabel.TabIndex = 45
        Me.sreLabel.Text = ""
        Me.sreLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.tipsTooltip.SetToolTip(Me.sreLabel, "GLE value")
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.sreLabel, True)
        Me.sreLabel.WordWrap = False
        '
        'stationNumberLabelLabel
        '
        Me.stationNumberLabelLabel.BackColor = System.Drawing.Color.Transparent
        Me.stationNumberLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.stationNumberLabelLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stationNumberLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.stationNumberLabelLabel.Location = New System.Drawing.Point(12, 95)
        Me.stationNumberLabelLabel.Name = "stationNumberLabelLabel"
        Me.stationNumberLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.stationNumberLabelLabel.Size = New System.Drawing.Size(100, 16)
        Me.stationNumberLabelLabel.TabIndex = 26
        Me.stationNumberLabelLabel.Text = "STATION #: "
        Me.stationNumberLabelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.stationNumberLabelLabel, True)
        '
        'testLabelLabel
        '
        Me.testLabelLabel.BackColor = System.Drawing.Color.Transparent
        Me.testLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.testLabelLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.testLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.testLabelLabel.Location = New System.Drawing.Point(12, 187)
        Me.testLabelLabel.Name = "testLabelLabel"
        Me.testLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.testLabelLabel.Size = New System.Drawing.Size(100, 16)
        Me.testLabelLabel.TabIndex = 25
        Me.testLabelLabel.Text = "TEST: "
        Me.testLabelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.testLabelLabel, True)
        '
        'fileDateLabelLabel
        '
        Me.fileDateLabelLabel.BackColor = System.Drawing.Color.Transparent
        Me.fileDateLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.fileDateLabelLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fileDateLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.fileDateLabelLabel.Location = New System.Drawing.Point(12, 164)
        Me.fileDateLabelLabel.Name = "fileDateLabelLabel"
        Me.fileDateLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fileDateLabelLabel.Size = New System.Drawing.Size(100, 16)
        Me.fileDateLabelLabel.TabIndex = 23
        Me.fileDateLabelLabel.Text = "DATE and TIME: "
        Me.fileDateLabelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.fileDateLabelLabel, True)
        '
        'meterLabelLabel
        '
        Me.meterLabelLabel.BackColor = System.Drawing.Color.Transparent
        Me.meterLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.meterLabelLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.meterLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.meterLabelLabel.Location = New System.Drawing.Point(12, 141)
        Me.meterLabelLabel.Name = "meterLabelLabel"
        Me.meterLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.meterLabelLabel.Size = New System.Drawing.Size(100, 16)
        Me.meterLabelLabel.TabIndex = 21
        Me.meterLabelLabel.Text = "METER #: "
        Me.meterLabelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.meterLabelLabel, True)
        '
        'locationLabelLabel
        '
        Me.locationLabelLabel.BackColor = System.Drawing.Color.Transparent
        Me.locationLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.locationLabelLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.locationLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.locationLabelLabel.Location = New System.Drawing.Point(12, 118)
        Me.locationLabelLabel.Name = "locationLabelLabel"
        Me.locationLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.locationLabelLabel.Size = New System.Drawing.Size(100, 16)
        Me.locationLabelLabel.TabIndex = 19
        Me.locationLabelLabel.Text = "LOCATION: "
        Me.locationLabelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.locationLabelLabel, True)
        '
        'stationLabelLabel
        '
        Me.stationLabelLabel.BackColor = System.Drawing.Color.Transparent
        Me.stationLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.stationLabelLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stationLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.stationLabelLabel.Location = New System.Drawing.Point(12, 72)
        Me.stationLabelLabel.Name = "stationLabelLabel"
        Me.stationLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.stationLabelLabel.Size = New System.Drawing.Size(100, 16)
        Me.stationLabelLabel.TabIndex = 17
        Me.stationLabelLabel.Text = "STATION: "
        Me.stationLabelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.stationLabelLabel, True)
        '
        'OrganizationLabelLabel
        '
        Me.OrganizationLabelLabel.BackColor = System.Drawing.Color.Transparent
        Me.OrganizationLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.OrganizationLabelLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OrganizationLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.OrganizationLabelLabel.Location = New System.Drawing.Point(12, 49)
        Me.OrganizationLabelLabel.Name = "OrganizationLabelLabel"
        Me.OrganizationLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OrganizationLabelLabel.Size = New System.Drawing.Size(100, 16)
        Me.OrganizationLabelLabel.TabIndex = 15
        Me.OrganizationLabelLabel.Text = "ORGANIZATION: "
        Me.OrganizationLabelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.OrganizationLabelLabel, True)
        '
        'operatorLabelLabel
        '
        Me.operatorLabelLabel.BackColor = System.Drawing.Color.Transparent
        Me.operatorLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.operatorLabelLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.operatorLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.operatorLabelLabel.Location = New System.Drawing.Point(12, 26)
        Me.operatorLabelLabel.Name = "operatorLabelLabel"
        Me.operatorLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.operatorLabelLabel.Size = New System.Drawing.Size(100, 16)
        Me.operatorLabelLabel.TabIndex = 12
        Me.operatorLabelLabel.Text = "OPERATOR: "
        Me.operatorLabelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.operatorLabelLabel, True)
        '
        'fileListBoxLabel
        '
        Me.fileListBoxLabel.BackColor = System.Drawing.Color.Transparent
        Me.fileListBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.fileListBoxLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fileListBoxLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.fileListBoxLabel.Location = New System.Drawing.Point(2, 93)
        Me.fileListBoxLabel.Name = "fileListBoxLabel"
        Me.fileListBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fileListBoxLabel.Size = New System.Drawing.Size(72, 17)
        Me.fileListBoxLabel.TabIndex = 5
        Me.fileListBoxLabel.Text = "&FILES:"
        Me.fileListBoxLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.fileListBoxLabel, True)
        '
        'fileNamePatternCheckBoxLabel
        '
        Me.fileNamePatternCheckBoxLabel.BackColor = System.Drawing.Color.Transparent
        Me.fileNamePatternCheckBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.fileNamePatternCheckBoxLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fileNamePatternCheckBoxLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.fileNamePatternCheckBoxLabel.Location = New System.Drawing.Point(2, 330)
        Me.fileNamePatternCheckBoxLabel.Name = "fileNamePatternCheckBoxLabel"
        Me.fileNamePatternCheckBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fileNamePatternCheckBoxLabel.Size = New System.Drawing.Size(72, 17)
        Me.fileNamePatternCheckBoxLabel.TabIndex = 7
        Me.fileNamePatternCheckBoxLabel.Text = "FILE T&YPE: "
        Me.fileNamePatternCheckBoxLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.fileNamePatternCheckBoxLabel, True)
        '
        'folderTextBoxLabel
        '
        Me.folderTextBoxLabel.BackColor = System.Drawing.Color.Transparent
        Me.folderTextBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.folderTextBoxLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.folderTextBoxLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.folderTextBoxLabel.Location = New System.Drawing.Point(2, 2)
        Me.folderTextBoxLabel.Name = "folderTextBoxLabel"
        Me.folderTextBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.folderTextBoxLabel.Size = New System.Drawing.Size(72, 17)
        Me.folderTextBoxLabel.TabIndex = 0
        Me.folderTextBoxLabel.Text = "F&OLDER:"
        Me.folderTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.folderTextBoxLabel, True)
        '
        'filePathNameTextBoxLabel
        '
        Me.filePathNameTextBoxLabel.BackColor = System.Drawing.Color.Transparent
        Me.filePathNameTextBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.filePathNameTextBoxLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filePathNameTextBoxLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.filePathNameTextBoxLabel.Location = New System.Drawing.Point(2, 47)
        Me.filePathNameTextBoxLabel.Name = "filePathNameTextBoxLabel"
        Me.filePathNameTextBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.filePathNameTextBoxLabel.Size = New System.Drawing.Size(72, 17)
        Me.filePathNameTextBoxLabel.TabIndex = 3
        Me.filePathNameTextBoxLabel.Text = "F&ILE:"
        Me.filePathNameTextBoxLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.filePathNameTextBoxLabel, True)
        '
        'dataGroupBox
        '
        Me.dataGroupBox.Controls.Add(Me.sreLabel)
        Me.dataGroupBox.Controls.Add(Me.gleLabel)
        Me.dataGroupBox.Controls.Add(Me.testLabel)
        Me.dataGroupBox.Controls.Add(Me.fileDateLabel)
        Me.dataGroupBox.Controls.Add(Me.meterLabel)
        Me.dataGroupBox.Controls.Add(Me.locationLabel)
        Me.dataGroupBox.Controls.Add(Me.stationNumberLabel)
        Me.dataGroupBox.Controls.Add(Me.stationLabel)
        Me.dataGroupBox.Controls.Add(Me.organizationLabel)
        Me.dataGroupBox.Controls.Add(Me.operatorLabel)
        Me.dataGroupBox.Controls.Add(Me.peakLabelLabel)
        Me.dataGroupBox.Controls.Add(Me.peakLabel)
        Me.dataGroupBox.Controls.Add(Me.frequencyLabelLabel)
        Me.dataGroupBox.Controls.Add(Me.frequencyLabel)
        Me.dataGroupBox.Controls.Add(Me.sreLabelLabel)
        Me.dataGroupBox.Controls.Add(Me.gleLabelLabel)
        Me.dataGroupBox.Controls.Add(Me.stationNumberLabelLabel)
        Me.dataGroupBox.Controls.Add(Me.testLabelLabel)
        Me.dataGroupBox.Controls.Add(Me.fileDateLabelLabel)
        Me.dataGroupBox.Controls.Add(Me.meterLabelLabel)
        Me.dataGroupBox.Controls.Add(Me.locationLabelLabel)
        Me.dataGroupBox.Controls.Add(Me.stationLabelLabel)
        Me.dataGroupBox.Controls.Add(Me.OrganizationLabelLabel)
        Me.dataGroupBox.Controls.Add(Me.operatorLabelLabel)
        Me.dataGroupBox.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dataGroupBox.Location = New System.Drawing.Point(256, 56)
        Me.dataGroupBox.Name = "dataGroupBox"
        Me.dataGroupBox.Size = New System.Drawing.Size(392, 272)
        Me.dataGroupBox.TabIndex = 28
        Me.dataGroupBox.TabStop = False
        Me.dataGroupBox.Text = "DATA FILE INFORMATION"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.dataGroupBox, True)
        '
        'peakLabelLabel
        '
        Me.peakLabelLabel.BackColor = System.Drawing.Color.Transparent
        Me.peakLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.peakLabelLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.peakLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.peakLabelLabel.Location = New System.Drawing.Point(279, 216)
        Me.peakLabelLabel.Name = "peakLabelLabel"
        Me.peakLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.peakLabelLabel.Size = New System.Drawing.Size(80, 16)
        Me.peakLabelLabel.TabIndex = 35
        Me.peakLabelLabel.Text = "PEAK"
        Me.peakLabelLabel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.peakLabelLabel, True)
        '
        'peakLabel
        '
        Me.peakLabel.BackColor = System.Drawing.SystemColors.Info
        Me.peakLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.peakLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.peakLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.peakLabel.Location = New System.Drawing.Point(279, 232)
        Me.peakLabel.Name = "peakLabel"
        Me.peakLabel.ReadOnly = True
        Me.peakLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.peakLabel.Size = New System.Drawing.Size(80, 21)
        Me.peakLabel.TabIndex = 34
        Me.peakLabel.Text = ""
        Me.peakLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.peakLabel, True)
        '
        'frequencyLabelLabel
        '
        Me.frequencyLabelLabel.BackColor = System.Drawing.Color.Transparent
        Me.frequencyLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frequencyLabelLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frequencyLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.frequencyLabelLabel.Location = New System.Drawing.Point(196, 216)
        Me.frequencyLabelLabel.Name = "frequencyLabelLabel"
        Me.frequencyLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frequencyLabelLabel.Size = New System.Drawing.Size(80, 16)
        Me.frequencyLabelLabel.TabIndex = 33
        Me.frequencyLabelLabel.Text = "PULSATION"
        Me.frequencyLabelLabel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.frequencyLabelLabel, True)
        '
        'frequencyLabel
        '
        Me.frequencyLabel.BackColor = System.Drawing.SystemColors.Info
        Me.frequencyLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frequencyLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frequencyLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frequencyLabel.Location = New System.Drawing.Point(196, 232)
        Me.frequencyLabel.Name = "frequencyLabel"
        Me.frequencyLabel.ReadOnly = True
        Me.frequencyLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frequencyLabel.Size = New System.Drawing.Size(80, 21)
        Me.frequencyLabel.TabIndex = 32
        Me.frequencyLabel.Text = ""
        Me.frequencyLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.frequencyLabel, True)
        '
        'sreLabelLabel
        '
        Me.sreLabelLabel.BackColor = System.Drawing.Color.Transparent
        Me.sreLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.sreLabelLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sreLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.sreLabelLabel.Location = New System.Drawing.Point(115, 216)
        Me.sreLabelLabel.Name = "sreLabelLabel"
        Me.sreLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sreLabelLabel.Size = New System.Drawing.Size(78, 16)
        Me.sreLabelLabel.TabIndex = 31
        Me.sreLabelLabel.Text = "SRE"
        Me.sreLabelLabel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.sreLabelLabel, True)
        '
        'gleLabelLabel
        '
        Me.gleLabelLabel.BackColor = System.Drawing.Color.Transparent
        Me.gleLabelLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.gleLabelLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gleLabelLabel.ForeColor = System.Drawing.Color.DimGray
        Me.gleLabelLabel.Location = New System.Drawing.Point(33, 216)
        Me.gleLabelLabel.Name = "gleLabelLabel"
        Me.gleLabelLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gleLabelLabel.Size = New System.Drawing.Size(78, 16)
        Me.gleLabelLabel.TabIndex = 29
        Me.gleLabelLabel.Text = "GLE"
        Me.gleLabelLabel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.gleLabelLabel, True)
        '
        'errorEnunciator
        '
        Me.errorEnunciator.ContainerControl = Me
        '
        'DataFileDialog
        '
        Me.AcceptButton = Me.exitButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.callOffButton
        Me.ClientSize = New System.Drawing.Size(650, 384)
        Me.Controls.Add(Me.refreshButton)
        Me.Controls.Add(Me.selectFolderButton)
        Me.Controls.Add(Me.dataGroupBox)
        Me.Controls.Add(Me.filePathNameTextBox)
        Me.Controls.Add(Me.folderTextBox)
        Me.Controls.Add(Me.filePatternComboBox)
        Me.Controls.Add(Me.callOffButton)
        Me.Controls.Add(Me.exitButton)
        Me.Controls.Add(Me.dataFileListBox)
        Me.Controls.Add(Me.fileListBoxLabel)
        Me.Controls.Add(Me.fileNamePatternCheckBoxLabel)
        Me.Controls.Add(Me.folderTextBoxLabel)
        Me.Controls.Add(Me.filePathNameTextBoxLabel)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(300, 149)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DataFileDialog"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Select File to Retrieve"
        Me.dataGroupBox.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

    Private WithEvents filePathNameTextBoxLabel As System.Windows.Forms.Label
    Friend WithEvents gleLabelLabel As System.Windows.Forms.Label
    Friend WithEvents sreLabelLabel As System.Windows.Forms.Label
    Private WithEvents dataGroupBox As System.Windows.Forms.GroupBox
    Private WithEvents fileListBoxLabel As System.Windows.Forms.Label
    Private WithEvents folderTextBox As System.Windows.Forms.TextBox
    Private WithEvents fileNamePatternCheckBoxLabel As System.Windows.Forms.Label
    Private WithEvents filePathNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents sreLabel As System.Windows.Forms.TextBox
    Friend WithEvents gleLabel As System.Windows.Forms.TextBox
    Friend WithEvents testLabel As System.Windows.Forms.TextBox
    Friend WithEvents fileDateLabel As System.Windows.Forms.TextBox
    Friend WithEvents meterLabel As System.Windows.Forms.TextBox
    Friend WithEvents locationLabel As System.Windows.Forms.TextBox
    Friend WithEvents stationNumberLabel As System.Windows.Forms.TextBox
    Private WithEvents selectFolderButton As System.Windows.Forms.Button
    Private WithEvents folderTextBoxLabel As System.Windows.Forms.Label
    Friend WithEvents VisualStyleProvider1 As Skybound.VisualStyles.VisualStyleProvider
    Private WithEvents filePatternComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents stationLabel As System.Windows.Forms.TextBox
    Private WithEvents exitButton As System.Windows.Forms.Button
    Private WithEvents dataFileListBox As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
    Friend WithEvents refreshButton As System.Windows.Forms.Button
    Friend WithEvents peakLabelLabel As System.Windows.Forms.Label
    Friend WithEvents frequencyLabelLabel As System.Windows.Forms.Label
    Friend WithEvents organizationLabel As System.Windows.Forms.TextBox
    Friend WithEvents peakLabel As System.Windows.Forms.TextBox
    Friend WithEvents frequencyLabel As System.Windows.Forms.TextBox
    Friend WithEvents operatorLabel As System.Windows.Forms.TextBox
    Friend WithEvents errorEnunciator As System.Windows.Forms.ErrorProvider
    Private WithEvents callOffButton As System.Windows.Forms.Button
    Private WithEvents stationNumberLabelLabel As System.Windows.Forms.Label
    Private WithEvents testLabelLabel As System.Windows.Forms.Label
    Private WithEvents fileDateLabelLabel As System.Windows.Forms.Label
    Private WithEvents meterLabelLabel As System.Windows.Forms.Label
    Private WithEvents locationLabelLabel As System.Windows.Forms.Label
    Private WithEvents stationLabelLabel As System.Windows.Forms.Label
    Private WithEvents OrganizationLabelLabel As System.Windows.Forms.Label
    Private WithEvents operatorLabelLabel As System.Windows.Forms.Label

End Class

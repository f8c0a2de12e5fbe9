Namespace IO

Partial Public Class SelectorConnector
    Inherits System.Windows.Forms.UserControl

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            GC.SuppressFinalize(Me)
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents availableNamesComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents findButton As System.Windows.Forms.Button
    Friend WithEvents tipsToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents connectToggleButton As System.Windows.Forms.CheckBox
    Friend WithEvents clearButton As System.Windows.Forms.Button
    Friend WithEvents VisualStyleProvider1 As Skybound.VisualStyles.VisualStyleProvider
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents VisualStyleProvider2 As Skybound.VisualStyles.VisualStyleProvider

    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SelectorConnector))
        Me.availableNamesComboBox = New System.Windows.Forms.ComboBox()
        Me.findButton = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tipsToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.connectToggleButton = New System.Windows.Forms.CheckBox()
        Me.clearButton = New System.Windows.Forms.Button()
        Me.VisualStyleProvider2 = New Skybound.VisualStyles.VisualStyleProvider()
        Me.SuspendLayout()
        '
        'availableNamesComboBox
        '
        Me.availableNamesComboBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.availableNamesComboBox.Location = New System.Drawing.Point(25, 0)
        Me.availableNamesComboBox.Name = "availableNamesComboBox"
        Me.availableNamesComboBox.Size = New System.Drawing.Size(203, 21)
        Me.availableNamesComboBox.TabIndex = 0
        Me.tipsToolTip.SetToolTip(Me.availableNamesComboBox, "Select a Names Item")
        '
        'findButton
        '
        Me.findButton.Dock = System.Windows.Forms.DockStyle.Right
        Me.findButton.ImageIndex = 3
        Me.findButton.ImageList = Me.ImageList1
        Me.findButton.Location = New System.Drawing.Point(228, 0)
        Me.findButton.Name = "findButton"
        Me.findButton.Size = New System.Drawing.Size(25, 26)
        Me.findButton.TabIndex = 1
        Me.tipsToolTip.SetToolTip(Me.findButton, "Find Named Items")
        Me.VisualStyleProvider2.SetVisualStyleSupport(Me.findButton, True)
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.SystemColors.Control
        '
        'connectToggleButton
        '
        Me.connectToggleButton.Appearance = System.Windows.Forms.Appearance.Button
        Me.connectToggleButton.Dock = System.Windows.Forms.DockStyle.Right
        Me.connectToggleButton.Enabled = False
        Me.connectToggleButton.ImageIndex = 1
        Me.connectToggleButton.ImageList = Me.ImageList1
        Me.connectToggleButton.Location = New System.Drawing.Point(253, 0)
        Me.connectToggleButton.Name = "connectToggleButton"
        Me.connectToggleButton.Size = New System.Drawing.Size(25, 26)
        Me.connectToggleButton.TabIndex = 3
        Me.tipsToolTip.SetToolTip(Me.connectToggleButton, "Depress to connect or release to disconnect")
        Me.VisualStyleProvider2.SetVisualStyleSupport(Me.connectToggleButton, True)
        '
        'clearButton
        '
        Me.clearButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.clearButton.Enabled = False
        Me.clearButton.ImageIndex = 0
        Me.clearButton.ImageList = Me.ImageList1
        Me.clearButton.Location = New System.Drawing.Point(0, 0)
        Me.clearButton.Name = "clearButton"
        Me.clearButton.Size = New System.Drawing.Size(25, 26)
        Me.clearButton.TabIndex = 4
        Me.tipsToolTip.SetToolTip(Me.clearButton, "Clear Selected Named Item")
        Me.VisualStyleProvider2.SetVisualStyleSupport(Me.clearButton, True)
        '
        'SelectorConnector
        '
        Me.Controls.Add(Me.availableNamesComboBox)
        Me.Controls.Add(Me.findButton)
        Me.Controls.Add(Me.connectToggleButton)
        Me.Controls.Add(Me.clearButton)
        Me.Name = "SelectorConnector"
        Me.Size = New System.Drawing.Size(278, 26)
        Me.VisualStyleProvider2.SetVisualStyleSupport(Me, True)
        Me.ResumeLayout(False)

    End Sub

End Class

End Namespace

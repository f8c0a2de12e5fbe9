Partial Class LineChart
    Inherits System.Windows.Forms.UserControl

    ''' <summary>clean up any resources being used.</summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
            ' Free other state (managed objects).
            GC.SuppressFinalize(Me)
        End If

        ' Free your own state (unmanaged objects).
        onDisposeUnmanagedResources()

        ' Call MyBase.Dispose to invoke the finalizers of derived classes.
        MyBase.Dispose(disposing)

    End Sub
    Friend WithEvents _chart As AxDTPlot32Lib.AxDTPlot32
    Friend WithEvents topPanel As System.Windows.Forms.Panel
    Friend WithEvents bottomPanel As System.Windows.Forms.Panel
    Public WithEvents TitleLabel As System.Windows.Forms.Label
    Public WithEvents XAxisMinLabel As System.Windows.Forms.Label
    Public WithEvents XAxisMaxLabel As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents XAxisLabel As System.Windows.Forms.Label
    Public WithEvents YAxisLabel As System.Windows.Forms.Label
    Public WithEvents YAxisMaxLabel As System.Windows.Forms.Label
    Public WithEvents YAxisMinLabel As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(LineChart))
        Me._chart = New AxDTPlot32Lib.AxDTPlot32
        Me.topPanel = New System.Windows.Forms.Panel
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.bottomPanel = New System.Windows.Forms.Panel
        Me.XAxisMaxLabel = New System.Windows.Forms.Label
        Me.XAxisMinLabel = New System.Windows.Forms.Label
        Me.XAxisLabel = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.YAxisMaxLabel = New System.Windows.Forms.Label
        Me.YAxisLabel = New System.Windows.Forms.Label
        Me.YAxisMinLabel = New System.Windows.Forms.Label
        CType(Me._chart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.topPanel.SuspendLayout()
        Me.bottomPanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        '_chart
        '
        Me._chart.Dock = System.Windows.Forms.DockStyle.Fill
        Me._chart.Enabled = True
        Me._chart.Location = New System.Drawing.Point(37, 24)
        Me._chart.Name = "_chart"
        Me._chart.OcxState = CType(resources.GetObject("_chart.OcxState"), System.Windows.Forms.AxHost.State)
        Me._chart.Size = New System.Drawing.Size(411, 208)
        Me._chart.TabIndex = 0
        '
        'topPanel
        '
        Me.topPanel.Controls.Add(Me.TitleLabel)
        Me.topPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.topPanel.Location = New System.Drawing.Point(37, 0)
        Me.topPanel.Name = "topPanel"
        Me.topPanel.Size = New System.Drawing.Size(411, 24)
        Me.topPanel.TabIndex = 1
        '
        'TitleLabel
        '
        Me.TitleLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TitleLabel.Location = New System.Drawing.Point(0, 0)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(411, 24)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "Title"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'bottomPanel
        '
        Me.bottomPanel.Controls.Add(Me.XAxisMaxLabel)
        Me.bottomPanel.Controls.Add(Me.XAxisMinLabel)
        Me.bottomPanel.Controls.Add(Me.XAxisLabel)
        Me.bottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.bottomPanel.Location = New System.Drawing.Point(37, 232)
        Me.bottomPanel.Name = "bottomPanel"
        Me.bottomPanel.Size = New System.Drawing.Size(411, 24)
        Me.bottomPanel.TabIndex = 4
        '
        'XAxisMaxLabel
        '
        Me.XAxisMaxLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.XAxisMaxLabel.Location = New System.Drawing.Point(323, 0)
        Me.XAxisMaxLabel.Name = "XAxisMaxLabel"
        Me.XAxisMaxLabel.Size = New System.Drawing.Size(88, 24)
        Me.XAxisMaxLabel.TabIndex = 1
        Me.XAxisMaxLabel.Text = "1000"
        Me.XAxisMaxLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'XAxisMinLabel
        '
        Me.XAxisMinLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.XAxisMinLabel.Location = New System.Drawing.Point(0, 0)
        Me.XAxisMinLabel.Name = "XAxisMinLabel"
        Me.XAxisMinLabel.Size = New System.Drawing.Size(64, 24)
        Me.XAxisMinLabel.TabIndex = 0
        Me.XAxisMinLabel.Text = "0"
        Me.XAxisMinLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'XAxisLabel
        '
        Me.XAxisLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XAxisLabel.Location = New System.Drawing.Point(0, 0)
        Me.XAxisLabel.Name = "XAxisLabel"
        Me.XAxisLabel.Size = New System.Drawing.Size(411, 24)
        Me.XAxisLabel.TabIndex = 2
        Me.XAxisLabel.Text = "Caption"
        Me.XAxisLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.YAxisMaxLabel)
        Me.Panel1.Controls.Add(Me.YAxisLabel)
        Me.Panel1.Controls.Add(Me.YAxisMinLabel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(37, 256)
        Me.Panel1.TabIndex = 5
        '
        'YAxisMaxLabel
        '
        Me.YAxisMaxLabel.Location = New System.Drawing.Point(3, 17)
        Me.YAxisMaxLabel.Name = "YAxisMaxLabel"
        Me.YAxisMaxLabel.Size = New System.Drawing.Size(30, 16)
        Me.YAxisMaxLabel.TabIndex = 6
        Me.YAxisMaxLabel.Text = "10"
        Me.YAxisMaxLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'YAxisLabel
        '
        Me.YAxisLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.YAxisLabel.AutoSize = True
        Me.YAxisLabel.Location = New System.Drawing.Point(16, 120)
        Me.YAxisLabel.Name = "YAxisLabel"
        Me.YAxisLabel.Size = New System.Drawing.Size(12, 16)
        Me.YAxisLabel.TabIndex = 5
        Me.YAxisLabel.Text = "Y"
        Me.YAxisLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'YAxisMinLabel
        '
        Me.YAxisMinLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.YAxisMinLabel.Location = New System.Drawing.Point(8, 221)
        Me.YAxisMinLabel.Name = "YAxisMinLabel"
        Me.YAxisMinLabel.Size = New System.Drawing.Size(22, 16)
        Me.YAxisMinLabel.TabIndex = 6
        Me.YAxisMinLabel.Text = "0"
        Me.YAxisMinLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LineChart
        '
        Me.Controls.Add(Me._chart)
        Me.Controls.Add(Me.bottomPanel)
        Me.Controls.Add(Me.topPanel)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "LineChart"
        Me.Size = New System.Drawing.Size(448, 256)
        CType(Me._chart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.topPanel.ResumeLayout(False)
        Me.bottomPanel.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

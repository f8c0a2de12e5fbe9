Partial Class Subsystem
    Inherits System.Windows.Forms.UserControl

#Region " DISPOSE "

    ''' <summary> Cleans up resources after the last reference to this object
    '''   is removed.  We override the form's 
    '''   Dispose(Boolean) method to clean up our component list in case the 
    '''   caller forgets to call Dispose.  
    ''' </summary>
    ''' <param name="disposing"> true if disposing. </param>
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

#Region " INITIALIZE COMPONENTS (WIDNOWS FORM DESIGNER) "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private WithEvents _subsystem As AxDTAcq32Lib.AxDTAcq32

    ''' <summary>Important Information Regarding The Code Modify this using the Win Form designer only.</summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Subsystem))
        Me._subsystem = New AxDTAcq32Lib.AxDTAcq32
        CType(Me._subsystem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_subsystem
        '
        Me._subsystem.Dock = System.Windows.Forms.DockStyle.Fill
        Me._subsystem.Enabled = True
        Me._subsystem.Location = New System.Drawing.Point(0, 0)
        Me._subsystem.Name = "_subsystem"
        Me._subsystem.OcxState = CType(resources.GetObject("_subsystem.OcxState"), System.Windows.Forms.AxHost.State)
        Me._subsystem.Size = New System.Drawing.Size(150, 64)
        Me._subsystem.TabIndex = 18
        '
        'Subsystem
        '
        Me.Controls.Add(Me._subsystem)
        Me.Name = "Subsystem"
        Me.Size = New System.Drawing.Size(150, 64)
        CType(Me._subsystem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

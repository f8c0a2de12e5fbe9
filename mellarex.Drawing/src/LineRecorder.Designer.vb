Partial Class LineRecorder
  Inherits System.Windows.Forms.UserControl

  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing Then
        Me.onDisposeManagedResources()
        ' Do not re-create Dispose clean-up code here.
        If components IsNot Nothing Then
          components.Dispose()
        End If
        GC.SuppressFinalize(Me)
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  Private components As System.ComponentModel.IContainer

  <DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    components = New System.ComponentModel.Container()
  End Sub

End Class

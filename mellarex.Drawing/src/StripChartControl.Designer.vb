Partial Class StripChartControl
  Inherits System.Windows.Forms.UserControl

  ' You need to dispose of everything that you create that implements IDisposable,
  ' such as System.Windows.Forms.Timer objects
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing Then
        Me._stripChartPane.Dispose()
        If Not (components Is Nothing) Then
          components.Dispose()
        End If
        GC.SuppressFinalize(Me)
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  Private components As System.ComponentModel.IContainer

  <DebuggerStepThrough()> Private Sub InitializeComponent()
    components = New System.ComponentModel.Container()
  End Sub

End Class

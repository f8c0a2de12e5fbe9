''' <summary>
''' holds static attributes such as local culture settings.
''' </summary>
''' <remarks>By default, the current thread culture is used.
''' </remarks>
Friend NotInheritable Class Gopher
  ''' <summary>
  ''' Shared cache, Nothing until the CultureInfo getter first runs.
  ''' </summary>
  Private Shared _cultureInfo As Globalization.CultureInfo
  Private Sub New()
  End Sub

  ''' <summary>Gets the <see cref="_cultureInfo">current culture</see>.</summary>
  Public Shared ReadOnly Property CultureInfo() As Globalization.CultureInfo
    Get
      ' The first read captures the calling thread's culture; later reads on any thread return
      ' that same object, whatever their own culture.
      If _cultureInfo Is Nothing Then
        _cultureInfo = Threading.Thread.CurrentThread.CurrentCulture
      End If
      Return _cultureInfo
    End Get
  End Property

End Class

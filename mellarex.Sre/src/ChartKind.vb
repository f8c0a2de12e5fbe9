''' <summary>
''' Enumerates the current chart being displayed.
''' </summary>
Public Enum ChartKind

  ''' <summary>
  ''' As the first member, None has the value zero, which is the default of an uninitialised
  ''' ChartKind.
  ''' </summary>
  None

  ''' <summary>
  ''' DP chart
  ''' </summary>
  DP

  ''' <summary>
  ''' Load collar extension
  ''' </summary>
  Gle

  ''' <summary>
  ''' Noise spectrum
  ''' </summary>
  Spectrum

  Scope
End Enum

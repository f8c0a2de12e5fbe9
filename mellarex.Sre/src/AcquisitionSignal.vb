''' <summary>
''' Commands sent to the procedure to control its execution
''' </summary>
Public Enum AcquisitionSignal

  ''' <summary>
  ''' None is explicitly zero, so a default-initialised field holds no command; Stop and Exit follow
  ''' as 1 and 2.
  ''' </summary>
  None = 0

  ''' <summary> Stop data acquisition. </summary>
  [Stop]

  ''' <summary> Exit thread. </summary>
  [Exit]

End Enum

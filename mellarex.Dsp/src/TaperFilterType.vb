''' <summary>
''' Lists available filter
''' </summary>
Public Enum TaperFilterType
    ''' <summary>
    ''' Zero, so an unassigned TaperFilterType variable holds None.
    ''' </summary>
    None
    LowPass
    HighPass
    BandPass
    BandReject
End Enum

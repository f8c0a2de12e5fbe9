''' <summary>
''' Lists available windows.
''' </summary>
Public Enum TaperWindowType
    ''' <summary>
    ''' Zero, so an unassigned TaperWindowType variable holds None.
    ''' </summary>
    None
    Bartlett
    Blackman
    Cosine
    Hamming
    Hanning
End Enum

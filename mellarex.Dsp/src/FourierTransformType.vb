''' <summary>
''' Lists available transform types.
''' </summary>
Public Enum FourierTransformType
    None
    ''' <summary>
    ''' DiscreteFourierTransform passes Dft to its base constructor as its type.
    ''' </summary>
    Dft
    MixedRadix
    Sliding
End Enum

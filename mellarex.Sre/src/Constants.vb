#Region " TEST EXECUTIVE IN PROCESS MESSAGES "

''' <summary>Subject Message Definitions for an interprocess message.</summary>
Public Enum TestSignal
    ''' <summary>Not defined.</summary>
    None
    ''' <summary>Calibrate test.</summary>
    Calibrate
    ''' <summary>Exit process command.</summary>
    [Exit]
    ''' <summary>Measure in response to the reception of a pulse.</summary>
    Measure
    ''' <summary>Report specified data.</summary>
    Retrieve
    ''' <summary>Start an SRE/GLE test.</summary>
    Start
    ''' <summary>Stop the SRE/GLE test.</summary>
    [Stop]
End Enum

#End Region

#Region " Legacy "

''' <summary>Identifies the type of sensor measuring the measurand</summary>
Public Enum LegacyTransmitter

    ''' <summary>Not defined.</summary>
    None

    ''' <summary>Identifies a direct transmitter.</summary>
    Direct

    ''' <summary>Identifies a remote transmitter.</summary>
    Remote

    ''' <summary>Identifies the SRE supply transmitter.</summary>
    Sre

    ''' <summary>Identifies the GLE supply transmitter.</summary>
    Gle
End Enum

''' <summary>Identifies the test protocols.</summary>
Public Enum LegacyTestProtocol
    ''' <summary>Not defined.</summary>
    None

    ''' <summary>Mixed mode test protocol.</summary>
    GleSreNoiseTest

    ''' <summary>GLE based controller test.</summary>
    GleTest

    ''' <summary>SRE Based controller test.</summary>
    SreTest

    ''' <summary>SRE + GLE test protocol.</summary>
    GleSreTest

    ''' <summary>SRE + noise mode test.</summary>
    SreNoiseTest
End Enum

#End Region

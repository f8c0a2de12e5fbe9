''' <summary>Defines the product options, i.e. test protocols.</summary>
<Flags()> _
Public Enum ProductOptions

    ''' <summary>Indicates no test capabilities.</summary>
    None = 0

    ''' <summary>Indicates that GLE tests are included.</summary>
    GLE = 1

End Enum

''' <summary>Enumerates the test protocol options.</summary>
<Flags()> _
Public Enum TestProtocols

    ''' <summary>Not defined.</summary>
    None = 0

    ''' <summary>Identifies the SRE test protocol.</summary>
    Sre = 1

    ''' <summary>Identifies the GLE test protocol.</summary>
    Gle = 2

    ''' <summary>Identifies the Bias test protocol.</summary>
    Bias = 4

    ''' <summary>Identifies the Noise test protocol.</summary>
    Noise = 8

End Enum

''' <summary>Enumerates the test protocols.</summary>
Public Enum TestProtocol

    ''' <summary>Not defined.</summary>
    None = 0

    ''' <summary>Identifies the SRE test protocol.</summary>
    SreTest = 1

    ''' <summary>Identifies the GLE test protocol.</summary>
    GleTest = 2

    ''' <summary>Identifies the GLE SRE test protocol.</summary>
    GleSreTest = 3

    ''' <summary>Identifies the GLE Bias test protocol.</summary>
    GleBiasTest = 6

    ''' <summary>Identifies the SRE Noise test protocol.</summary>
    SreNoiseTest = 9

    ''' <summary>Identifies the GLE SRE Noise test protocol.</summary>
    GleSreNoiseTest = 11

End Enum


''' <summary>Enumerates the sensor kinds</summary>
Public Enum SensorKind

    ''' <summary>Not defined</summary>
    None

    ''' <summary>Direct measurement.</summary>
    Direct

    ''' <summary>Remote measurement.</summary>
    Remote

    ''' <summary>Supply measurement.</summary>
    Supply

End Enum

''' <summary>Enumerates the available spans</summary>
Public Enum Span
    ''' <summary>
    ''' Span has no explicit values, so its members are numbered from 0 in the order written.
    ''' None is 0, which is also the value an unassigned Span field holds. Zero is 1, Half is 2
    ''' and Full is 3, so an integer cast to Span must not read 0 as the Zero span.
    ''' </summary>
    None
    Zero
    Half
    ''' <summary>
    ''' Full is the last member, at 3. A member added after it takes 4 and leaves the existing
    ''' values alone. A member inserted above it renumbers every span that follows, which
    ''' changes what any stored or cast integer means.
    ''' </summary>
    Full
End Enum

''' <summary>Enumerates the file type or version.</summary>
Public Enum FileType

    ''' <summary>File type is undefined.</summary>
    None

    ''' <summary>File type is unknown.</summary>
    Unknown

    ''' <summary>Legacy version 3 file type.</summary>
    Sre3

    ''' <summary>Legacy version 4 file type.</summary>
    Sre4

    ''' <summary>Legacy version 5 file type.</summary>
    Sre5

    ''' <summary>Version 6 type file type.</summary>
    Sre6

End Enum

''' <summary>Defines the release date of the product or a version thereof.</summary>
Public Enum ReleaseDay

    ''' <summary>Undefined or no date specified.</summary>
    None

    ''' <summary>SRE 4 Release day.</summary>
    Sre4 = -766

    ''' <summary>SRE 5 Release day.</summary>
    Sre5 = 550

    ''' <summary>SRE 6 v.2 Release Day.</summary>
    Sre6 = 2215

End Enum

#Region " MAP FILE ITEMS "

''' <summary>Defines the SRE Map files locations.</summary>
Public Enum FileMapLocation

    ''' <summary>
    ''' Every position is given an explicit value, so reordering these lines does not change any
    ''' number. The language allows two names to share a value, and they would then point to the
    ''' same slot, so a new position must be checked against every value already listed.
    ''' </summary>
    FileType = 0
    FileProductVersion = 1
    FileMapSize = 2
    FileMap = 3

    ''' <summary>
    ''' File and environment header positions run from 4 through 17. The values 18 through 24
    ''' have no name.
    ''' </summary>
    FileProductName = 4
    ProgramProductName = 5
    ProgramProductVersion = 6
    OriginalFileTitle = 7
    FileTitle = 8
    BoardId = 9
    MachineName = 10
    OSVersion = 11
    UserDomainName = 12
    UserName = 13
    SiteId = 14
    ModuleName = 15
    BoardDriverVersion = 16
    BoardSoftwareVersion = 17

    ''' <summary>
    ''' The operator block starts at 25, leaving the gap from 18 to 24 above it. Enum.IsDefined
    ''' returns False for a value that falls in any such gap, and ToString returns only the
    ''' number.
    ''' </summary>
    OperatorUniqueId = 25
    OperatorName = 26
    OperatorId = 27

    ''' <summary>
    ''' Organization positions run from 30 through 35. The values 36 through 39 have no name.
    ''' </summary>
    OrganizationUniqueId = 30
    OrganizationName = 31
    OrganizationAddress = 32
    OrganizationCity = 33
    OrganizationState = 34
    OrganizationZipCode = 35

    StationNumber = 40
    StationName = 41
    StationLocationOne = 42
    StationLocationTwo = 43
    StationGasPrice = 44

    ''' <summary>
    ''' Meter positions run from 50 through 59. Nothing is named from 60 through 69.
    ''' </summary>
    MeterNumber = 50
    MeterSize = 51
    MeterFlow = 52
    MeterPressure = 53
    MeterDP = 54
    MeterOrificeCoefficient = 55
    MeterTemperature = 56
    MeterPulsationDescription = 57
    MeterOrificeCoefficientDateTime = 58
    MeterTestDate = 59

    ''' <summary>
    ''' The test block has two runs, 70 through 74 and then 80 through 85. The values 75 through
    ''' 79 have no name.
    ''' </summary>
    TestProtocol = 70
    TestUniqueId = 71
    TestStartTime = 72
    TestDuration = 73
    TestSensorCount = 74
    TestTitle = 80
    TestDetails = 81
    TestAverageGleFlow = 82
    TestCumulativeRootGleDP = 83
    TestEpochGleDP = 84
    TestEpochGleRootDP = 85

    ''' <summary>
    ''' The supply sensor takes only 90 through 92, so this block leaves the most room before
    ''' the next one, at 100.
    ''' </summary>
    SupplySensorKind = 90
    SupplySensorOutput = 91
    SupplySensorVoltage = 92

    ''' <summary>
    ''' Direct sensor positions are grouped by tens. Sampling and epoch settings are at 100
    ''' through 106, averages and counts at 110 through 116, time-span and SRE results at 120
    ''' through 125, calibration at 130 through 136, and spectrum at 140 through 146.
    ''' </summary>
    DirectSensorKind = 100
    DirectSensorSamplingRate = 101
    DirectSensorEpochDuration = 102
    DirectSensorEpochSampleCount = 103
    DirectSensorEpochCount = 104
    DirectSensorEpochNumber = 105
    DirectSensorSreEpochCount = 106
    DirectSensorAveragedDP = 110
    DirectSensorAverageFlow = 111
    DirectSensorCumulativeDP = 112
    DirectSensorCumulativeRootDP = 113
    DirectSensorNegativePressureSampleCount = 114
    DirectSensorUnderflowCount = 115
    DirectSensorOverflowCount = 116
    DirectSensorNegativeMeasurandTimeSpan = 120
    DirectSensorCumulativeSre = 121
    DirectSensorAverageSre = 122
    DirectSensorEpochDP = 123
    DirectSensorEpochRootDP = 124
    DirectSensorEpochSre = 125
    DirectSensorCalibrationDateTime = 130
    DirectSensorCalibrationConversionLineOriginX = 131
    DirectSensorCalibrationConversionLineOriginY = 132
    DirectSensorCalibrationConversionLineInsertionX = 133
    DirectSensorCalibrationConversionLineInsertionY = 134
    DirectSensorCalibrationConversionLineSlope = 135
    DirectSensorCalibrationConversionLineOffset = 136
    DirectSensorSpectrumExists = 140
    DirectSensorSpectrumFrequencyRange = 141
    DirectSensorSpectrumTimeSeriesLength = 142
    DirectSensorSpectrumOverlap = 143
    DirectSensorSpectrumWindowType = 144
    DirectSensorSpectrumPeakFrequency = 145
    DirectSensorSpectrumPeakAmplitude = 146

    ''' <summary>
    ''' Each remote position is its direct counterpart plus 50. For example, DirectSensorEpochDP
    ''' is 123 and RemoteSensorEpochDP is 173, and the spectrum peak amplitude moves from 146 to
    ''' 196. A field added to one sensor block needs a partner at the same offset in the other
    ''' to keep this pairing.
    ''' </summary>
    RemoteSensorKind = 150
    RemoteSensorSamplingRate = 151
    RemoteSensorEpochDuration = 152
    RemoteSensorEpochSampleCount = 153
    RemoteSensorEpochCount = 154
    RemoteSensorEpochNumber = 155
    RemoteSensorSreEpochCount = 156
    RemoteSensorAveragedDP = 160
    RemoteSensorAverageFlow = 161
    RemoteSensorCumulativeDP = 162
    RemoteSensorCumulativeRootDP = 163
    RemoteSensorNegativePressureSampleCount = 164
    RemoteSensorUnderflowCount = 165
    RemoteSensorOverflowCount = 166
    RemoteSensorNegativeMeasurandTimeSpan = 170
    RemoteSensorCumulativeSre = 171
    RemoteSensorAverageSre = 172
    RemoteSensorEpochDP = 173
    RemoteSensorEpochRootDP = 174
    RemoteSensorEpochSre = 175
    RemoteSensorCalibrationDateTime = 180
    RemoteSensorCalibrationConversionLineOriginX = 181
    RemoteSensorCalibrationConversionLineOriginY = 182
    RemoteSensorCalibrationConversionLineInsertionX = 183
    RemoteSensorCalibrationConversionLineInsertionY = 184
    RemoteSensorCalibrationConversionLineSlope = 185
    RemoteSensorCalibrationConversionLineOffset = 186
    RemoteSensorSpectrumExists = 190
    RemoteSensorSpectrumFrequencyRange = 191
    RemoteSensorSpectrumTimeSeriesLength = 192
    RemoteSensorSpectrumOverlap = 193
    RemoteSensorSpectrumWindowType = 194
    RemoteSensorSpectrumPeakFrequency = 195
    RemoteSensorSpectrumPeakAmplitude = 196

    ''' <summary>
    ''' In this series block the remote entries sit 10 above their direct counterparts, not 50.
    ''' For example, DirectSensorDPs is 234 and RemoteSensorDPs is 244, and the end times move
    ''' from 230 to 240.
    ''' </summary>
    TestEpochGleAverages = 220
    DirectSensorEpochEndTimes = 230
    DirectSensorEpochRealTimes = 231
    DirectSensorEpochDPAverages = 232
    DirectSensorEpochSreAverages = 233
    DirectSensorDPs = 234
    DirectSensorDensities = 235
    RemoteSensorEpochEndTimes = 240
    RemoteSensorEpochRealTimes = 241
    RemoteSensorEpochDPAverages = 242
    RemoteSensorEpochSreAverages = 243
    RemoteSensorDPs = 244
    RemoteSensorDensities = 245

    ''' <summary>
    ''' Voltages, at 255, is the highest explicit position and the last one before MapSize.
    ''' </summary>
    Voltages = 255

    ''' <summary>
    ''' MapSize has no explicit value, so it takes the value of the member just before it plus
    ''' one: 255 + 1 = 256. That makes it one past the highest position, so slots 0 through 255
    ''' all fall below it. A member inserted between Voltages and MapSize moves MapSize to that
    ''' member's value plus one. If that value were below 255, MapSize would end up below
    ''' Voltages.
    ''' </summary>
    MapSize
End Enum

#End Region

'''<summary> Units that can be used to express time. </summary>
Public Enum TimeUnit

    ''' <summary>Undefined.</summary>
    None

    ''' <summary>Expressed in hours.</summary>
    Hour

    ''' <summary>Expressed in days.</summary>
    Day

    ''' <summary>Expressed in years.</summary>
    Year
End Enum

'''<summary> Units that can be used to express volume. </summary>
Public Enum VolumeUnit

    ''' <summary>Undefined.</summary>
    None

    ''' <summary>Expressed in cubic feet (CF).</summary>
    CF

    ''' <summary>Expressed in thousand cubic feet (MCF)</summary>
    MCF

    ''' <summary>Expressed in million cubic feet (MMCF)</summary>
    MMCF

End Enum

Imports System.Runtime.InteropServices

#Region " DATA MANAGER CLASS "

''' <summary>
''' <b>Manager</b> is a class holding data acquisition utilities.
''' </summary>
''' <remarks>
''' <b>mellarex.Drivers.OpenLayers.Easy.Manager</b> implements the data acquisition manager functions of the 
''' Open Layers API.
''' <p>
''' <para>
''' Data:
''' </para><para>
''' &lt;Subsystem - TAnalogInput type of the open layers DAAcq32 control. Provides for 
''' controlling analog input subsystems.&gt;.
''' </para><para>
''' The Open Layers API sets a value of 125 to indicate that no board is currently selected
''' for a given operation.
''' </para></p>
''' </remarks>
Public NotInheritable Class Manager

#Region " DATA "

  ''' <summary> The maximum OL DA error length.</summary>
  Private Shared maxErrorLength As Short = 255

  ''' <summary>Default error length.</summary>
  Private Shared defaultErrorLength As Short = 80

#End Region

#Region " PRIVATE METHODS "

  ''' <summary>
  ''' Prevents a default instance from being created.
  ''' </summary>
  ''' <remarks>
  ''' Use <b>Manager.ToVoltage</b> to convert raw data to voltage based on the type of
  ''' encoding.
  ''' Use <b>Manager.ToReading</b> to convert voltage data or voltage to a native 16-bit
  ''' (short) value.
  ''' </remarks>
  Private Sub New()

  End Sub

#End Region

#Region " SHARED CONVERSIONS METHODS "

  ''' <summary>
  ''' Use this method to convert samples returned in the form of native 16-bit values into
  ''' analog voltages.
  ''' </summary>
  ''' <param name="value">Specifies the voltage to convert to a sample value.</param>
  ''' <param name="encoding">Specifies the encoding type, either: Binary or 2s-compliment.
  '''   The sample encoding type is reported in the hardware capabilities for the subsystem.</param>
  ''' <param name="minVolts">Specifies the low voltage of the voltage range. This may be one
  '''   member of the array which returns the available voltage ranges</param>
  ''' <param name="maxVolts">Specifies the high voltage of the voltage range. This may be one
  '''   member of the array which returns the available voltage ranges.</param>
  ''' <param name="resolution">Specifies the resolution of the returned sample values. This 
  ''' may be obtained from the device's hardware capabilities.</param>
  ''' <remarks>
  ''' Use <see cref="Manager.ToVoltage(Subsystem, Integer) (ToVoltage)">
  ''' Overloaded</see> to convert using the subsystem.
  ''' <Example>
  ''' Dim value As Double =Manager.ToVoltage(value, Encoding.TwoComplement, -5.0, 5.0, 12)
  ''' </Example>
  ''' <seealso cref="Manager.ToReading(Single, Encoding, Double, Double, Integer)">To reading</seealso>
  ''' <seealso cref="Manager.ToVoltage(Subsystem, Integer)">ToVoltage</seealso>
  ''' </remarks>
  Public Overloads Shared Function ToVoltage(ByVal value As Integer, ByVal encoding As Encoding, ByVal minVolts As Double, _
      ByVal maxVolts As Double, ByVal resolution As Integer) As Double
    ' Works in counts of 2^resolution codes spread over rangeWidth volts, so one code step is
    ' rangeWidth/counts volts; two's-complement codes are measured from the range center and
    ' binary codes from minVolts. value is ByVal, so the masking below changes only the local
    ' copy.
    Dim rangeCenter As Double
    Dim rangeWidth As Double
    Dim counts As Integer
    Dim reading As Integer

    ' 2 raised to resolution gives the number of distinct codes, e.g. 12 bits give 4096 and 16
    ' bits give 65536. The power is computed as a Double and narrowed by Convert.ToInt32, which
    ' throws OverflowException for a resolution of 31 or more.
    counts = Convert.ToInt32(2 ^ resolution)
    ' For a -5 V to +5 V range, rangeCenter is 0 and rangeWidth is 10, so at 12 bits each code
    ' step is 10/4096, about 2.44 mV.
    rangeCenter = 0.5 * (maxVolts + minVolts)
    rangeWidth = maxVolts - minVolts

    If encoding = Encoding.TwoComplement Then

      ' Masking with counts - 1 keeps only the low resolution bits, so a sign-extended or wider
      ' value becomes a code between 0 and counts - 1; at 12 bits, -1 becomes 4095.
      value = value And (counts - 1)
      ' Codes in the upper half are negative in two's complement: at 12 bits, 4095 becomes -1
      ' and 2048 becomes -2048, while 2047 stays positive. counts / 2 uses floating division, so
      ' the comparison is made in Double.
      If value >= counts / 2 Then
        reading = value - counts
      Else
        reading = value
      End If

      ' Worked example at 12 bits on -5..5 V: code 2048 gives -2048 * 10 / 4096 + 0 = -5.0 V,
      ' code 4095 gives about -0.00244 V, and code 2047 gives about 4.99756 V, so +5 V itself is
      ' never returned.
      Return reading * rangeWidth / counts + rangeCenter
    Else
      ' Binary codes are unsigned; a negative value is read as a code whose top bit landed in
      ' the sign of Integer, and adding counts restores it, e.g. at 16 bits -1 becomes 65535. No
      ' mask is applied in this branch, so a value of counts or more is scaled as it stands.
      If value >= 0 Then
        reading = value
      Else
        reading = value + counts
      End If

      ' Binary codes count up from minVolts: at 12 bits on -5..5 V, code 0 gives -5 V, 2048
      ' gives 0 V and 4095 gives about 4.99756 V.
      Return reading * rangeWidth / counts + minVolts
    End If
  End Function

  ''' <summary>
  ''' Use this method to convert volts to raw data of the expected type.
  ''' </summary>
  ''' <param name="voltage">Specifies the voltage to convert to a data sample.</param>
  ''' <param name="encoding">Specifies the encoding type, either: Binary or 2s-compliment.
  '''   The sample encoding type is reported in the hardware capabilities for the subsystem.</param>
  ''' <param name="minVolts">Specifies the low voltage of the voltage range. This may be one
  '''   member of the array which returns the available voltage ranges</param>
  ''' <param name="maxVolts">Specifies the high voltage of the voltage range. This may be one
  '''   member of the array which returns the available voltage ranges.</param>
  ''' <param name="resolution">Specifies the resolution of the returned sample values. This 
  ''' may be obtained from the device's hardware capabilities.</param>
  ''' <remarks>
  ''' Use <see cref="Manager.ToReading(Subsystem, Single) (ToReading)">
  ''' Overloaded</see> to convert using the subsystem.
  ''' <Example>
  ''' Dim value As Short =Manager.ToReading(value, Encoding.TwoComplement, -5.0, 5.0, 12)
  ''' </Example>
  ''' <seealso cref="Manager.ToVoltage(Int32, Encoding, Double, Double, Integer)">To voltage</seealso>
  ''' <seealso cref="Manager.ToReading(Subsystem, Single)">ToReading</seealso>
  ''' </remarks>
  Public Overloads Shared Function ToReading(ByVal voltage As Single, ByVal encoding As Encoding, _
          ByVal minVolts As Double, ByVal maxVolts As Double, ByVal resolution As Integer) As Integer

    ' Inverts ToVoltage: the voltage is clamped into the range, scaled by counts/rangeWidth and
    ' rounded, then the single value lying one past the top code is pulled back inside.
    ' Two's-complement results are signed codes from -counts/2 to counts/2 - 1, not masked bit
    ' patterns.
    Dim rangeCenter As Double
    Dim rangeWidth As Double
    Dim counts As Integer
    Dim reading As Integer
    Dim volts As Double

    ' Same derivation as in ToVoltage; resolution 12 gives 4096 codes, and a resolution of 31 or
    ' more overflows Convert.ToInt32.
    counts = Convert.ToInt32(2 ^ resolution)
    rangeCenter = 0.5 * (maxVolts + minVolts)
    rangeWidth = maxVolts - minVolts

    ' Clamping makes out-of-range input saturate instead of wrap: on -5..5 V a request of 7.2 V
    ' is treated as 5 V and -9 V as -5 V. The Single voltage widens to Double for the
    ' comparison.
    volts = Math.Max(Math.Min(voltage, maxVolts), minVolts)

    If encoding = encoding.TwoComplement Then
      ' Convert.ToInt32 rounds half to even, so at 12 bits on -5..5 V, 1.0 V gives 409.6 and
      ' rounds to 410, while a result ending in exactly .5 goes to the nearest even code.
      reading = Convert.ToInt32((volts - rangeCenter) * counts / rangeWidth)
      ' The clamped top voltage maps exactly to counts/2, one beyond the largest positive
      ' two's-complement code: 5.0 V gives 2048, which is stepped back to 2047. The bottom, -5.0
      ' V, gives -2048, already a valid code.
      If reading = counts / 2 Then
        reading -= 1
      End If
    Else
      ' The binary scale starts at minVolts: 0 V on -5..5 V at 12 bits gives 5 * 4096 / 10 =
      ' 2048.
      reading = Convert.ToInt32((volts - minVolts) * counts / rangeWidth)
      ' maxVolts maps to counts, one past the last code, so 5 V gives 4096 and is stepped back
      ' to 4095; minVolts gives 0.
      If reading = counts Then
        reading -= 1
      End If
    End If

    Return reading

  End Function

#End Region

#Region " FUNCTIONS "

  ''' <summary>Fetches an Open Layers Data Acquisition Error.</summary>
  ''' <param name="errorCode">Specifies the particular Open Layers 
  ''' error code to fetch the error for.</param>
  ''' <param name="maxLength">Specifies the maximum error length.</param>
  ''' <returns>Error text from Open Layers.</returns>
  ''' <remarks>
  ''' Use this method to get the error text of the error value returned by a function.
  ''' </remarks>
  Public Shared Function FetchDAErrorMessage(ByVal errorCode As Integer, _
                                             ByVal maxLength As Short) As String
    ' Initialize memory 
    Dim errorMessage As String = String.Empty.PadRight(maxErrorLength)

    ' set error length
    If maxLength > maxErrorLength Then
      ' The cap keeps the length told to the driver within the 255-character buffer prepared
      ' above; smaller requests, including the 80 of the single-argument overload, pass through
      ' unchanged.
      maxLength = maxErrorLength
    End If

    ' Retrieve error string
    Try
      ' The padded string serves as the output buffer. Only a COMException is turned into the
      ' fixed message below; any other exception reaches the caller, and the text is returned
      ' without trimming.
      SafeNativeMethods.olDaGetErrorString(errorCode, errorMessage, maxLength)
    Catch ex As COMException
      errorMessage = "Failed fetching the error from the Open Layers DA driver."
    End Try
    Return errorMessage

  End Function

  ''' <summary>Fetches an Open Layers Data Acquisition Error.</summary>
  ''' <param name="errorCode">Specifies the particular Open Layers 
  ''' error code to fetch the error for.</param>
  ''' <returns>Error text from Open Layers.</returns>
  ''' <remarks>Use this method to get the error text of the error value returned by a function.</remarks>
  Public Shared Function FetchDAErrorMessage(ByVal errorCode As Integer) As String
    ' Delegates with the default length of 80 characters, so a longer driver message arrives cut
    ' to that length.
    Return Manager.FetchDAErrorMessage(errorCode, defaultErrorLength)
  End Function

  ''' <summary>retrieves the open layers device name for the device with this handle.</summary>
  ''' <returns>Name of a device.</returns>
  ''' <remarks>
  ''' A device handle is obtained using the function <see cref="subsystem.DeviceHandle()">
  ''' Device Handle</see>. The function returns 0 if no board is open.
  ''' </remarks>
  Public Shared Function FetchDeviceName(ByVal deviceHandle As Integer) As String

    ' The device-name, driver-version, board-info and software-version readers share one
    ' pattern: pad a string to the buffer size, let the native call fill it, raise
    ' DataAcquisitionException with the native function name on any nonzero code, otherwise
    ' strip padding and NUL characters.
    Dim errCode As Integer 'holds error code

    Dim maxCount As Short = 20 'holds device name max length
    ' Padding to maxCount makes the string as long as the length passed to the driver.
    Dim boardName As String = String.Empty.PadRight(maxCount)

    errCode = SafeNativeMethods.olDaGetDeviceName(deviceHandle, boardName, maxCount)
    ' Any nonzero code, 125 included, raises a DataAcquisitionException carrying
    ' "olDaGetDeviceName" and that code, so callers tell the cases apart only by the code inside
    ' the exception.
    If errCode <> 0 Then
      If errCode = 125 Then ' device not open
        Throw New DataAcquisitionException("olDaGetDeviceName", errCode)
      Else
        Throw New DataAcquisitionException("olDaGetDeviceName", errCode)
      End If
    Else
      ' The first Trim drops the space padding but leaves NUL characters, which Trim does not
      ' count as white space; turning them into spaces (Keys.Space converts to character 32)
      ' lets the second Trim remove them. So "BOARD0" followed by NULs and padding comes back as
      ' "BOARD0", while a NUL inside the name would become a space.
      Return boardName.Trim.Replace(Convert.ToChar(0), Convert.ToChar(Keys.Space)).Trim
    End If

  End Function

  ''' <summary>
  ''' Returns the device driver version.
  ''' </summary>
  ''' <param name="deviceHandle">Specifies the Device Handle. A device handle Is
  ''' obtained using the function <see cref="subsystem.DeviceHandle()"> 
  ''' Device Handle</see>. The function returns 0 if no board is open.</param>
  ''' <remarks>
  ''' The driver version returns the major and minor revision of the driver for the
  ''' board.
  ''' </remarks>
  Public Overloads Shared Function DeviceDriverVersion(ByVal deviceHandle As Integer) As String

    ' Ten characters are reserved for the major and minor revision text.
    Dim errCode As Integer 'holds error code

    Dim maxCount As Short = 10 'holds device version max length
    Dim boardVersion As String = String.Empty.PadRight(maxCount)

    errCode = SafeNativeMethods.olDaGetDriverVersion(deviceHandle, boardVersion, maxCount)

    ' As with the device name, every nonzero code raises DataAcquisitionException naming
    ' olDaGetDriverVersion.
    If errCode <> 0 Then
      If errCode = 125 Then ' device not open
        Throw New DataAcquisitionException("olDaGetDriverVersion", errCode)
      Else
        Throw New DataAcquisitionException("olDaGetDriverVersion", errCode)
      End If
    Else
      ' Same cleanup as FetchDeviceName, split into three steps: trim padding, turn NULs into
      ' spaces, trim again.
      Dim value As String = boardVersion.Trim
      value = value.Replace(Convert.ToChar(0), Convert.ToChar(Keys.Space))
      Return value.Trim
    End If

  End Function

  ''' <summary>
  ''' Returns the board's hardware information.
  ''' </summary>
  ''' <param name="deviceHandle">Specifies the Device Handle. A device handle is obtained 
  ''' using the function <see cref="subsystem.DeviceHandle">Device Handle</see>. The function
  ''' returns 0 if no board is open.</param>
  ''' <returns>A five-element array containing the following items in the order listed.
  '''   <para> BoardType - The board type</para>
  '''   <para> BaseAddress - The base address of the board</para>
  '''   <para> InputInterrupt - The input interrupt used by the board</para>
  '''   <para> UniqueId - The serial number that can be used to uniquely identify the board, 
  '''         or BoardID</para>
  '''   <para> BusType - The bus type the board resides on</para>
  ''' </returns>
  ''' <remarks>Use this function to return the device's base parameters as well as a unique
  ''' identifier.</remarks>
  Public Overloads Shared Function DeviceHardwareInfo(ByVal deviceHandle As Integer) As Int64()

    ' The native call fills each local through its own output argument; the locals keep the
    ' driver's unsigned widths and are widened into the Int64 array only after success.
    Dim errCode As Integer 'holds error code

    Dim baseAddress As UInteger
    Dim busType As SafeNativeMethods.BusType
    Dim boardType As UShort
    ' A 32-element array whose first element is handed to the driver as the module list output;
    ' its contents are not copied into the result.
    Dim moduleList(31) As UInteger
    Dim inputInt As UShort
    Dim uniqueID As UInteger
    Dim vendorId As UShort

    ' Five slots are filled in this order: board type, vendor id, input interrupt, unique id,
    ' base address. DeviceUniqueId reads slot 3 and IsConnected reads slots 0 and 2, so
    ' reordering the slots changes their results.
    Dim hardwareInfo(4) As Int64

    errCode = SafeNativeMethods.olDaGetHardwareInfo(deviceHandle, _
                                             busType, boardType, vendorId, _
                                             inputInt, uniqueID, baseAddress, _
                                             moduleList(0))

    If errCode = 0 Then
      ' Each unsigned value is converted through its text form under Gopher.CultureInfo; Int64
      ' holds every UShort and UInteger value, so none of these conversions can overflow, e.g. a
      ' UInteger of 4294967295 stays 4294967295.
      hardwareInfo(0) = Convert.ToInt64(boardType.ToString(Gopher.CultureInfo), Gopher.CultureInfo)
      hardwareInfo(1) = Convert.ToInt64(vendorId.ToString(Gopher.CultureInfo), Gopher.CultureInfo)
      hardwareInfo(2) = Convert.ToInt64(inputInt.ToString(Gopher.CultureInfo), Gopher.CultureInfo)
      hardwareInfo(3) = Convert.ToInt64(uniqueID.ToString(Gopher.CultureInfo), Gopher.CultureInfo)
      hardwareInfo(4) = Convert.ToInt64(baseAddress.ToString(Gopher.CultureInfo), Gopher.CultureInfo)
      Return hardwareInfo
    Else
      ' An unopened device (code 125) and any other failure reach the caller as the same
      ' exception type, differing only in the code it carries.
      If errCode = 125 Then ' device not open
        Throw New DataAcquisitionException("olDaGetHardwareInfo", errCode)
      Else
        Throw New DataAcquisitionException("olDaGetHardwareInfo", errCode)
      End If
    End If

  End Function

  ''' <summary>
  ''' Returns the device's unique ID.
  ''' </summary>
  ''' <param name="deviceHandle">Specifies the Device Handle. A device handle is obtained 
  ''' using the function <see cref="subsystem.DeviceHandle">Device Handle</see>. The function
  ''' returns 0 if no board is open.</param>
  ''' <remarks>Use this function to check if two boards in the system are or are not the 
  ''' same.</remarks>
  Public Overloads Shared Function DeviceUniqueId(ByVal deviceHandle As Integer) As Long
    ' Slot 3 of the hardware array holds the unique id; driver errors propagate as
    ' DataAcquisitionException rather than yielding a default value.
    Dim info() As Int64 = DeviceHardwareInfo(deviceHandle)
    Return info(3)
  End Function

  ''' <summary>
  ''' Flushes in-process from the buffer.
  ''' </summary>
  ''' <remarks>
  ''' This function clears the data from the buffer and returns the number of valid samples 
  ''' in the buffer.
  ''' </remarks>
  Public Overloads Shared Function FlushFromBufferInProcess(ByVal subsystemHandle As Integer, ByVal bufferHandle As Integer, ByVal sampleCount As Integer) As Integer
    ' Any nonzero code raises DataAcquisitionException naming olDaFlushFromBufferInprocess; the
    ' subsystem overload forwards here with the control's hDass handle.
    Dim errorCode As Integer = SafeNativeMethods.olDaFlushFromBufferInprocess(subsystemHandle, bufferHandle, sampleCount)
    If errorCode <> 0 Then
      Throw New DataAcquisitionException("olDaFlushFromBufferInprocess", errorCode)
    End If
    Return Manager.GetValidSamples(bufferHandle)
  End Function

  ''' <summary>Returns the board information for the device (driver) with the specified 
  ''' name.</summary>
  ''' <param name="boardName">Specifies the Device Name. A device handle is obtained 
  ''' using the function <see cref="Manager.FetchDeviceName">Device Name</see>. 
  ''' The function returns empty string if no board is open.</param>
  ''' <returns>An array of the following values
  '''   <para> factory name of the device</para>
  '''   <para> available boards driver name</para>
  '''   <para> Single index number used to select a specific instance of an Open Layers board.</para>
  ''' </returns>
  Public Shared Function FetchBoardInfo(ByVal boardName As String) As String()

    ' Factory and driver names share one 20-character limit; the board index comes back through
    ' its own output argument.
    Dim errCode As Integer 'holds error code

    Dim factoryName As String ' holds factory name max length
    Dim driverName As String 'holds driver name max length
    Dim index As Integer 'holds device index

    Dim maxNameLength As Short = 20 ' holds maximum driver name length
    factoryName = String.Empty.PadRight(maxNameLength) ' holds factory name
    driverName = String.Empty.PadRight(maxNameLength) ' holds driver name

    'initialize return values
    Dim boardInfo(2) As String
    ' The entries start as empty strings, but every failure throws before the array is returned,
    ' so callers receive only a fully filled array.
    boardInfo(0) = String.Empty
    boardInfo(1) = String.Empty
    boardInfo(2) = String.Empty

    errCode = SafeNativeMethods.olDaGetBoardInfo(boardName, factoryName, driverName, _
                                          maxNameLength, index)
    If errCode <> 0 Then
      If errCode = 125 Then ' device not open
        Throw New DataAcquisitionException("olDaGetBoardInfo", errCode)
      Else
        Throw New DataAcquisitionException("olDaGetBoardInfo", errCode)
      End If
    Else
      ' Names are cleaned as in FetchDeviceName; the index is formatted with Gopher.CultureInfo,
      ' so element 2 holds its decimal text, e.g. index 0 gives "0".
      boardInfo(0) = factoryName.Trim.Replace(Convert.ToChar(0), Convert.ToChar(Keys.Space)).Trim
      boardInfo(1) = driverName.Trim.Replace(Convert.ToChar(0), Convert.ToChar(Keys.Space)).Trim
      boardInfo(2) = index.ToString(Gopher.CultureInfo)
      Return boardInfo
    End If

  End Function

  ''' <summary>
  ''' Returns true if connected to the devices.
  ''' </summary>
  ''' <param name="deviceHandle">Specifies the Device Handle. A device handle is obtained 
  ''' using the function <see cref="subsystem.DeviceHandle">Device Handle</see>. The function
  ''' returns 0 if no board is open.</param>
  ''' <remarks>Use this function to check if two boards in the system are or are not the 
  ''' same.</remarks>
  Public Overloads Shared Function IsConnected(ByVal deviceHandle As Integer) As Boolean

    ' A driver error in DeviceHardwareInfo propagates as an exception, so this method does not
    ' return False for it; False comes only when the driver succeeds yet reports a zero board
    ' type or a zero input interrupt.
    Dim hardwareInfo() As Int64 = DeviceHardwareInfo(deviceHandle)
    Return (Not (hardwareInfo(0) = 0 OrElse hardwareInfo(2) = 0))

  End Function

  ''' <summary>
  ''' Gets the Open Layers software version.
  ''' </summary>
  ''' <remarks>This verison is read off the Open Layers DLL/bar</remarks>
  Public Shared ReadOnly Property SoftwareVersion() As String
    Get
      ' The version query takes no device handle, so this property needs no subsystem or board
      ' handle from the caller.
      Dim errCode As Integer 'holds error code

      Dim maxCount As Short = 20 ' holds maximum product string length
      Dim buildVersion As String = String.Empty.PadRight(maxCount) 'holds version product string

      ' Twenty characters are allowed for the version text; any nonzero code raises
      ' DataAcquisitionException naming olDaGetVersion.
      errCode = SafeNativeMethods.olDaGetVersion(buildVersion, maxCount)

      If errCode <> 0 Then
        If errCode = 125 Then ' device not open
          Throw New DataAcquisitionException("olDaGetVersion", errCode)
        Else
          Throw New DataAcquisitionException("olDaGetVersion", errCode)
        End If
      Else
        ' Padding, NULs and surrounding spaces are stripped as in DeviceDriverVersion.
        Dim value As String = buildVersion.Trim
        value = value.Replace(Convert.ToChar(0), Convert.ToChar(Keys.Space))
        Return value.Trim
      End If
    End Get
  End Property

#End Region

#Region " SIGNAL PROCESSING OPERATIONS "

  ''' <summary>
  ''' Fetches an Open Layers Data Processing Error.
  ''' </summary>
  ''' <param name="errorCode">Specifies the particular Open Layers 
  ''' error code to fetch the error for.</param>
  ''' <param name="maxLength">Specifies the maximum error length.</param>
  ''' <returns>Error text from Open Layers.</returns>
  ''' <remarks>
  ''' Use this method to get the error text of the error value returned by a 
  ''' function of <b>Data Processing</b> operations.
  ''' </remarks>
  Public Shared Function FetchDspErrorMessage(ByVal errorCode As Integer, _
                                              ByVal maxLength As Short) As String
    ' Initialize memory 
    Dim errorMessage As String = String.Empty.PadRight(maxErrorLength)

    ' set error length
    If maxLength > maxErrorLength Then
      ' Capped to the 255-character buffer, exactly as in FetchDAErrorMessage.
      maxLength = maxErrorLength
    End If

    ' Retrieve error string
    Try
      ' Only the native reader differs from FetchDAErrorMessage: olDspGetErrorString is the one
      ' that matches the codes carried by DataProcessingException from the windowing, FFT,
      ' decibel and InputToVolts calls.
      SafeNativeMethods.olDspGetErrorString(errorCode, errorMessage, maxLength)
    Catch ex As COMException
      errorMessage = "Failed fetching the error from the Open Layers DA driver."
    End Try
    Return errorMessage


  End Function

  ''' <summary>
  ''' Fetches an Open Layers Data Processing Error.
  ''' </summary>
  ''' <param name="errorCode">Specifies the particular Open Layers 
  ''' error code to fetch the error for.</param>
  ''' <returns>Error text from Open Layers.</returns>
  ''' <remarks>
  ''' Use this method to get the error text of the error value returned by a 
  ''' function of <b>Data Processing</b> operations.
  ''' </remarks>
  Public Shared Function FetchDspErrorMessage(ByVal errorCode As Integer) As String
    ' Uses the 80-character default, like the other single-argument error readers.
    Return Manager.FetchDspErrorMessage(errorCode, defaultErrorLength)
  End Function

  ''' <summary>
  ''' Applies a window onto the specified buffer.
  ''' </summary>
  ''' <param name="inputBufferHandle">The handle of the buffer to be windowed.
  ''' Buffer data must be of type Short, short, or single.</param>
  ''' <param name="outputBufferHandle">The handle of a buffer into which the windowed data 
  ''' is written. This handle may be the same as inputBufferHandle.</param>
  ''' <param name="windowSize">The number of samples in the input and output buffers 
  ''' to be windowed. Typically this value is the same as the length of the buffer or half the 
  ''' buffer length.</param>
  ''' <param name="windowType">The type of window to be applied in the call.</param>
  ''' <param name="dataType">Specifies buffer data type, either: Short, short, or 
  ''' single.</param>
  ''' <param name="inputOffset">The offset in the input buffer where the data to be windowed 
  ''' starts. The offset is given in samples. For most cases, the offset is 0.</param>
  ''' <remarks>
  ''' You apply a window to data when you want to change, or filter, the data for any reason.
  ''' The following window types are supported:
  ''' <see cref="WindowType.Hann"/>
  ''' <see cref="WindowType.Hamming"/>
  ''' <see cref="WindowType.Blackman"/> .
  ''' </remarks>
  Public Shared Sub ApplyTaperWindow(ByVal inputBufferHandle As Integer, _
                          ByVal outputBufferHandle As Integer, _
                          ByVal windowSize As Short, _
                          ByVal windowType As WindowType, _
                          ByVal dataType As DataType, _
                          ByVal inputOffset As Integer)

    ' All arguments pass straight to olDspWindow; windowSize is a Short, so at most 32767
    ' samples can be windowed in one call, and input and output may be the same buffer for
    ' in-place windowing.
    Dim returnCode As Integer = SafeNativeMethods.olDspWindow(inputBufferHandle, _
                                                       outputBufferHandle, _
                                                       windowSize, _
                                                       windowType, _
                                                       dataType, _
                                                       inputOffset)
    ' A nonzero code raises DataProcessingException naming olDspWindow rather than a
    ' DataAcquisitionException.
    If returnCode <> 0 Then
      Throw New DataProcessingException("olDspWindow", returnCode)
    End If

  End Sub

  ''' <summary>
  ''' Applies a <b>real fast Fourier Transform</b> to the specified buffer.
  ''' </summary>
  ''' <param name="inputBufferHandle">The handle to the data buffer to be 
  ''' transformed. This buffer should be filled with data values 
  ''' stored as single values before the transform takes place. 
  ''' The data may represent an input signal 
  ''' with any baseline.</param>
  ''' <param name="magnitudeBufferHandle">The handle to where the magnitude 
  ''' data buffer values are written. Tjis buffer consists of single
  ''' values. Occasionally this handle may be the same as the 
  ''' input buffer handle.</param>
  ''' <param name="phaseBufferHandle">The handle to where the phase data 
  ''' buffer values are written. This buffer consists of either unsigned 
  ''' short or short values. Occasionally this handle may be the 
  ''' same as the input buffer handle.</param>
  ''' <param name="fftSize">The size, in samples, of time domain and 
  ''' frequency domain buffers.</param>
  ''' <remarks>
  ''' The transform does a real fast Fourier transform of the input data to the 
  ''' output buffers. You should fill the input buffer with data before 
  ''' calling this Sub.
  ''' </remarks>
  Public Shared Sub RealFft(ByVal inputBufferHandle As Integer, _
                         ByVal magnitudeBufferHandle As Integer, _
                         ByVal phaseBufferHandle As Integer, _
                         ByVal fftSize As Short)

    ' fftSize is a Short, so 32767 is the largest size that can be passed; the input buffer is
    ' expected to hold Single values, which the 4-byte buffers from AllocatedFftBuffer provide
    ' room for.
    Dim returnCode As Integer = SafeNativeMethods.olDspRealFFT(inputBufferHandle, _
                                                        magnitudeBufferHandle, _
                                                        phaseBufferHandle, fftSize)
    ' A nonzero code raises DataProcessingException naming olDspRealFFT.
    If returnCode <> 0 Then
      Throw New DataProcessingException("olDspRealFFT", returnCode)
    End If

  End Sub

  ''' <summary>
  ''' Converts magnitude to decibels.
  ''' </summary>
  ''' <param name="inputBufferHandle">Points to the handle of the buffer to be converted. 
  ''' Buffer data must be of type long (The type <b>long</b> is the same as 
  ''' <b>int</b>.)</param>
  ''' <param name="outputBufferHandle">Points to the handle of a buffer into which the converted 
  ''' data is written (that is, the data in decibels). This buffer must also contain data of
  ''' type long. This handle may be the same as inputBufferHandle.</param>
  ''' <remarks>
  ''' This function converts magnitude values to decibels. 
  ''' <example> The following code shows this procedure:
  ''' <code>
  ''' Dim inputBufferHandle As Integer
  ''' Dim outputBufferHandle As Integer
  ''' ' assume that buffers have been allocated
  ''' Manager.MagnitudeToDecibel(inputBufferHandle, outputBufferHandle)
  '''  </code>
  ''' </example>
  ''' </remarks>
  Public Shared Sub MagnitudeToDecibel(ByVal inputBufferHandle As Integer, _
                                       ByVal outputBufferHandle As Integer)

    ' Input and output may be the same handle; a nonzero code raises DataProcessingException
    ' naming olDspMagToDB.
    Dim returnCode As Integer = SafeNativeMethods.olDspMagToDB(inputBufferHandle, outputBufferHandle)
    If returnCode <> 0 Then
      Throw New DataProcessingException("olDspMagToDB", returnCode)
    End If

  End Sub

#End Region

#Region " ALLOCATE MEMORY BUFFER "

  ''' <summary>
  ''' Allocated buffers for use with the subsystem.
  ''' </summary>
  ''' <param name="subsystem">Specifies a <see cref="Subsystem">subsystem</see>.</param>
  ''' <param name="bufferCount">Specifies the number of buffers to allocate.</param>
  ''' <param name="bufferLength">Specifies the number of samples in each buffer.</param>
  ''' <remarks>Use this method to allocate all buffers required to store the samples.</remarks>
  Public Shared Sub AllocatedBuffers(ByVal subsystem As Subsystem, _
                                     ByVal bufferCount As Integer, _
                                     ByVal bufferLength As Integer)

    ' Checked before any allocation, so a missing subsystem fails without creating any buffers.
    If subsystem Is Nothing Then
      Throw New ArgumentNullException("subsystem")
    End If
    Dim bufferHandle As Integer

    ' The loop runs bufferCount times, so zero or a negative count allocates nothing. Each
    ' buffer's sample size follows the subsystem's resolution through the subsystem overload of
    ' AllocateBuffer.
    For i As Integer = 1 To bufferCount
      bufferHandle = Manager.AllocateBuffer(subsystem, bufferLength)
      ' Assigning to Queue hands the new buffer to the acquisition control's queue, where
      ' FreeBuffers and FlushBuffers later find it by reading Queue. If an allocation fails
      ' partway, the buffers already queued stay queued and the MemoryException propagates.
      subsystem.AcquisitionControl.Queue = bufferHandle
    Next
  End Sub

  ''' <summary>
  ''' Allocates a buffer and returns its handle.
  ''' </summary>
  ''' <param name="allocationOptions">Specifies bit mapped options to use on memory allocation.
  ''' See <see cref="MemoryAllocationOptions">Memory Allocation Options</see></param>
  ''' <param name="extendedFlags">Specifies whether it is an extended memory buffer 
  ''' (greater than 32MB) or a regular memory buffer. Extended buffers require special 
  ''' commands. The default value is 0, or use regular memory buffers.</param>
  ''' <param name="sampleCount">Specifies the number of samples (not bytes) in the buffer.</param>
  ''' <param name="sampleSize">Specifies the size, in bytes, of each sample. The value must be at 
  ''' least one. Open Layers uses two bytes per sample in this flag. Applications that process samples 
  ''' may want to allocate four bytes per sample. A sample is equivalent to a short (a signed 16-bit word), 
  ''' and a sample (byte) is equivalent to a char.</param>
  Public Overloads Shared Function AllocateBuffer(ByVal allocationOptions As MemoryAllocationOptions, _
                                                  ByVal extendedFlags As Short, _
                                                  ByVal sampleCount As Integer, _
                                                  ByVal sampleSize As Short) As Integer

    ' Receives the driver's handle through the last argument of olDmCallocBuffer; it is returned
    ' only when the call reports success.
    Dim bufferHandle As Integer

    Dim errorCode As Integer = SafeNativeMethods.olDmCallocBuffer(allocationOptions, extendedFlags, _
                                                  sampleCount, sampleSize, bufferHandle)
    ' Any nonzero code raises MemoryException naming olDmCallocBuffer; FetchMemoryErrorMessage
    ' reads the text for such memory codes.
    If errorCode <> 0 Then
      Throw New MemoryException("olDmCallocBuffer", errorCode)
    End If

    Return bufferHandle

  End Function

  ''' <summary>
  ''' Allocates a buffer and returns its handle.
  ''' </summary>
  ''' <param name="allocationOptions">Specifies bit mapped options to use on memory allocation.
  ''' See <see cref="MemoryAllocationOptions">Memory Allocation Options</see></param>
  ''' <param name="sampleCount">Specifies the number of samples (not bytes) in the buffer.</param>
  ''' <param name="sampleSize">Specifies the size, in bytes, of each sample. The value must be at 
  ''' least one. Open Layers uses two bytes per sample in this flag. Applications that process samples 
  ''' may want to allocate four bytes per sample. A sample is equivalent to a short (a signed 16-bit word), 
  ''' and a sample (byte) is equivalent to a char.</param>
  Public Overloads Shared Function AllocateBuffer(ByVal allocationOptions As MemoryAllocationOptions, _
                                                  ByVal sampleCount As Integer, _
                                                  ByVal sampleSize As Short) As Integer
    ' Every shorter overload funnels through here with extendedFlags 0, so the four-argument
    ' form is the only way to request an extended buffer.
    Return Manager.AllocateBuffer(allocationOptions, 0, sampleCount, sampleSize)
  End Function

  ''' <summary>
  ''' Allocates a buffer and returns its handle.
  ''' </summary>
  ''' <param name="subsystem">Specifies a <see cref="Subsystem">subsystem</see>.</param>
  ''' <param name="sampleCount">Specifies the number of samples (not bytes) in the buffer.</param>
  Public Overloads Shared Function AllocateBuffer(ByVal subsystem As Subsystem, _
                                                  ByVal sampleCount As Integer) As Integer
    If subsystem Is Nothing Then
      Throw New ArgumentNullException("subsystem")
    End If

    Dim sampleSize As Short
    ' Two bytes hold codes of up to 16 bits and four bytes anything wider: a 12- or 16-bit board
    ' gets 2-byte samples, an 18- or 24-bit board 4-byte samples.
    If subsystem.Resolution <= 16 Then
      sampleSize = 2
    Else
      sampleSize = 4
    End If

    Return Manager.AllocateBuffer(MemoryAllocationOptions.Fixed, sampleCount, sampleSize)

  End Function

  ''' <summary>
  ''' Allocates a buffer and returns its handle.
  ''' </summary>
  Public Overloads Shared Function AllocateBuffer(ByVal sampleCount As Integer) As Integer
    ' Fixed at two bytes per sample, which fits boards of 16 bits or less; wider boards need the
    ' subsystem overload or an explicit size.
    Return Manager.AllocateBuffer(MemoryAllocationOptions.Fixed, sampleCount, 2)
  End Function

  ''' <summary>
  ''' Allocates a buffer and returns its handle.
  ''' </summary>
  ''' <param name="sampleCount">Specifies the number of samples (not bytes) in the buffer.</param>
  ''' <param name="sampleSize">Specifies the size, in bytes, of each sample. The value must be at 
  ''' least one. Open Layers uses two bytes per sample in this flag. Applications that process samples 
  ''' may want to allocate four bytes per sample. A sample is equivalent to a short (a signed 16-bit word), 
  ''' and a sample (byte) is equivalent to a char.</param>
  Public Overloads Shared Function AllocateBuffer(ByVal sampleCount As Integer, _
                                                  ByVal sampleSize As Short) As Integer
    Return Manager.AllocateBuffer(MemoryAllocationOptions.Fixed, sampleCount, sampleSize)
  End Function

  ''' <summary>
  ''' Allocates a buffer for FFT and returns its handle.
  ''' </summary>
  ''' <param name="bufferLength">Specifies the number of samples (not bytes) in the buffer.
  ''' Is sample in a 32-bit word.</param>
  Public Shared Function AllocatedFftBuffer(ByVal bufferLength As Integer) As Integer
    ' Four bytes per sample fit the Single values used by RealFft; bufferLength counts samples,
    ' so 1024 samples take 4096 bytes.
    Return Manager.AllocateBuffer(bufferLength, 4)
  End Function

  ''' <summary>
  ''' Allocates a buffer for voltage processing and returns its handle.
  ''' </summary>
  ''' <param name="bufferLength">Specifies the number of samples (not bytes) in the buffer.
  ''' Is sample in a 32-bit word.</param>
  Public Shared Function AllocatedVoltageBuffer(ByVal bufferLength As Integer) As Integer
    ' Same four-byte layout as the FFT buffer, sized for Single voltage values such as those
    ' read back by the Single overloads of FetchData.
    Return Manager.AllocateBuffer(bufferLength, 4)
  End Function

#End Region

#Region " READ DATA FROM THE BUFFER"

  ''' <summary>
  ''' Fetches data from the buffer.
  ''' </summary>
  ''' <param name="bufferHandle">Specifies the handle for the buffer to copy data 
  ''' to or from. To process multiple buffers with a single call, specify the buffers 
  ''' with a single handle.</param>
  ''' <param name="maxSamples">Specifies the maximum number of samples to copy.</param>
  ''' <param name="data">Specifies where to write the data read from the buffer.</param>
  ''' <returns>Number of samples copied.</returns>
  Public Overloads Shared Function FetchData(ByVal bufferHandle As Integer, _
                                        ByVal maxSamples As Integer, _
                                        ByVal data As Short()) As Integer

    ' Copies up to maxSamples samples into data, which is expected to hold at least that many
    ' elements; a nonzero code raises MemoryException before any count is read.
    Dim errorCode As Integer = SafeNativeMethods.olDmCopyFromBuffer(bufferHandle, data, maxSamples)

    If errorCode <> 0 Then
      Throw New MemoryException("olDmCopyFromBuffer", errorCode)
    End If

    ' The result comes from a second driver call, GetValidSamples, not from the copy itself, so
    ' it reports the buffer's valid samples and can differ from maxSamples.
    Return Manager.GetValidSamples(bufferHandle)

  End Function

  ''' <summary>
  ''' Fetches an aggregate of channels data from the buffer.
  ''' </summary>
  ''' <param name="bufferHandle">Specifies the handle for the buffer to copy data 
  ''' to or from. To process multiple buffers with a single call, specify the buffers 
  ''' with a single handle.</param>
  ''' <param name="channelCount">Specifies the channel count which defines the number 
  ''' of channels aggregated in the buffer.</param>
  ''' <param name="sampleCount">Specified the number of samples read for all channels</param>
  ''' <param name="data">Specifies the array to hold all channels data.</param>
  ''' <returns>Number of samples copied.</returns>
  Public Overloads Shared Function FetchData(ByVal bufferHandle As Integer, _
                                        ByVal channelCount As Short, _
                                        ByVal sampleCount As Integer, _
                                        ByVal data()() As Short) As Integer
    ' samplesCopied is overwritten on every pass, so the result is the count for the last
    ' channel; with a channelCount of zero the loop is skipped and 0 is returned.
    Dim samplesCopied As Integer
    ' Each pass copies channel chan out of a buffer holding channelCount aggregated channels
    ' into row data(chan); data needs channelCount rows already allocated. For 4 channels, rows
    ' 0 to 3 are each filled by a separate call passing the same sampleCount.
    For chan As Short = 0 To channelCount - 1
      samplesCopied = Manager.FetchData(bufferHandle, chan, _
             channelCount, CType(data(chan), Short()), sampleCount)
    Next chan
    Return samplesCopied
  End Function

  ''' <summary>
  ''' Fetches data from the buffer.
  ''' </summary>
  ''' <param name="bufferHandle">Specifies the handle for the buffer to copy data 
  ''' to or from. To process multiple buffers with a single call, specify the buffers 
  ''' with a single handle.</param>
  ''' <param name="maxSamples">Specifies the maximum number of samples to copy.</param>
  ''' <param name="data">Specifies where to write the data read from the buffer.</param>
  ''' <returns>Number of samples copied.</returns>
  Public Overloads Shared Function FetchData(ByVal bufferHandle As Integer, _
                                        ByVal maxSamples As Integer, _
                                        ByVal data As Single()) As Integer

    ' Mirrors the Short overload: copy up to maxSamples values into the Single array, then
    ' report the buffer's valid-sample count.
    Dim errorCode As Integer = SafeNativeMethods.olDmCopyFromBuffer(bufferHandle, _
                                                             data, maxSamples)

    If errorCode <> 0 Then
      Throw New MemoryException("olDmCopySingleFromBuffer", errorCode)
    End If

    ' As in the Short overload, the returned count comes from GetValidSamples, not from the
    ' copy.
    Return Manager.GetValidSamples(bufferHandle)

  End Function

  ''' <summary>
  ''' Fetches aggregate of channels data from the buffer.
  ''' </summary>
  ''' <param name="bufferHandle">Specifies the handle for the buffer to copy data 
  ''' to or from. To process multiple buffers with a single call, specify the buffers 
  ''' with a single handle.</param>
  ''' <param name="channelCount">Specifies the channel count which defines the number 
  ''' of channels aggregated in the buffer.</param>
  ''' <param name="sampleCount">Specified the number of samples read for all channels</param>
  ''' <param name="data">Specifies the array to hold all channels data.</param>
  ''' <returns>Number of samples copied.</returns>
  Public Overloads Shared Function FetchData(ByVal bufferHandle As Integer, _
                                            ByVal channelCount As Short, _
                                            ByVal sampleCount As Integer, _
                                          ByVal data()() As Single) As Integer
    ' Same per-channel loop as the Short aggregate overload; the returned value is the last
    ' channel's count, or 0 when channelCount is zero.
    Dim samplesCopied As Integer
    For chan As Short = 0 To channelCount - 1
      samplesCopied = Manager.FetchData(bufferHandle, chan, _
             channelCount, CType(data(chan), Single()), sampleCount)
    Next chan
    Return samplesCopied
  End Function

  ''' <summary>Returns a two dimensional array of readings.</summary>
  ''' <remarks>Use this method to unpack the data stored in the buffer to a collection of voltage readings,
  ''' for display and average calculation.</remarks>
  Public Overloads Shared Function FetchData(ByVal bufferHandle As Integer, _
                                            ByVal channelCount As Short, _
                                            ByVal sampleCount As Integer) As Single()()

    ' Since we have a buffer the length of the samples for all selected channels,
    ' we create a buffer array to hold all the data samples.
    ' We want a new buffer array for each channel. Therefore, create the array for 
    ' channel counts. Then for each channel, create the buffer array of the actual 
    ' count of samples.
    Dim channelsData(channelCount - 1)() As Single
    ' channelsData is a jagged array with one row per channel; declaring it with channelCount -
    ' 1 as the upper bound gives channelCount rows, and a channelCount of 0 gives an empty
    ' array.
    Dim channelData() As Single

    Dim chan As Integer
    For chan = 0 To channelCount - 1
      ' Each channel gets its own array of sampleCount Singles, e.g. two separate 500-element
      ' arrays for 2 channels and 500 samples, all allocated before any copy so every row exists
      ' when the driver writes into it.
      channelData = New Single(sampleCount - 1) {}
      channelsData(chan) = channelData
    Next

    ' Copy data to userData array
    For chan = 0 To channelCount - 1
      ' The count returned by each call is ignored; the arrays carry the result, and a failure
      ' on any channel throws MemoryException so the partly filled rows are never returned.
      Manager.FetchData(bufferHandle, chan, channelCount, CType(channelsData(chan), Single()), sampleCount)
    Next
    Return channelsData

  End Function

  ''' <summary>
  ''' Copies specified number of samples of data from the designated channel, 
  ''' from the acquisition buffer to the system memory. 
  ''' </summary>
  ''' <param name="bufferHandle">Specifies the handle for the buffer to copy data 
  ''' to or from. To process multiple buffers with a single call, specify the buffers 
  ''' with a single handle.</param>
  ''' <param name="channelNumber">Specifies the channel number corresponding to the 
  ''' data to be fetched</param>
  ''' <param name="channelCount">Specifies the channel count.</param>
  ''' <param name="data">Specifies the array to receive the data values.</param>
  ''' <param name="sampleCount">Specifies the number of samples expected.</param>
  ''' <returns>Number of samples copied.</returns>
  Public Overloads Shared Function FetchData(ByVal bufferHandle As Integer, _
                                        ByVal channelNumber As Short, _
                                        ByVal channelCount As Short, _
                                        ByVal data As Short(), _
                                        ByVal sampleCount As Integer) As Integer

    ' The driver picks channelNumber's samples out of a buffer holding channelCount channels;
    ' the aggregate overloads supply channel numbers from 0 to channelCount - 1.
    Dim errorCode As Integer = SafeNativeMethods.olDmCopyChannelFromBuffer(bufferHandle, _
                 channelNumber, channelCount, data, sampleCount)
    If errorCode <> 0 Then
      Throw New MemoryException("olDmCopyChannelToBuffer", errorCode)
    End If
    ' Returns the requested sampleCount, not a driver-reported count, so the value is the same
    ' however many valid samples the buffer held.
    Return sampleCount
  End Function

  ''' <summary>
  ''' Copies specified number of samples of data from the designated channel, 
  ''' from the acquisition buffer to the system memory. 
  ''' </summary>
  ''' <param name="bufferHandle">Specifies the handle for the buffer to copy data 
  ''' to or from. To process multiple buffers with a single call, specify the buffers 
  ''' with a single handle.</param>
  ''' <param name="channelCount">Specifies the channel count.</param>
  ''' <param name="channelNumber">Specifies the channel number corresponding to the 
  ''' data to be fetched</param>
  ''' <param name="data">Specifies the array to receive the data values.</param>
  ''' <param name="sampleCount">Specifies the number of samples expected.</param>
  ''' <returns>Number of samples copied.</returns>
  Public Overloads Shared Function FetchData(ByVal bufferHandle As Integer, _
                                        ByVal channelNumber As Short, _
                                        ByVal channelCount As Short, _
                                        ByVal data As Single(), _
                                        ByVal sampleCount As Integer) As Integer

    ' Same channel copy for Single data; the CType to Single() converts an array that already
    ' has that type.
    Dim errorCode As Integer = SafeNativeMethods.olDmCopyChannelFromBuffer(bufferHandle, channelNumber, _
                                                            channelCount, CType(data, Single()), _
                                                            sampleCount)
    If errorCode <> 0 Then
      Throw New MemoryException("olDmCopySingleChannelToBuffer", errorCode)
    End If
    ' As in the Short overload, success returns the requested sampleCount.
    Return sampleCount
  End Function

#End Region

#Region " CLOSE MEMORY MANAGER"

  ''' <summary>
  ''' Fetches an Open Layers Memory Error.
  ''' </summary>
  ''' <param name="errorCode">Specifies the particular Open Layers 
  ''' error code to fetch the error for.</param>
  ''' <param name="maxLength">Specifies the maximum error length.</param>
  ''' <returns>Error text from Open Layers.</returns>
  ''' <remarks>
  ''' Use this method to get the error text of the error value returned by a 
  ''' function of <b>Memory</b> operations.
  ''' </remarks>
  Public Shared Function FetchMemoryErrorMessage(ByVal errorCode As Integer, _
                                              ByVal maxLength As Short) As String
    ' Initialize memory 
    Dim errorMessage As String = String.Empty.PadRight(maxErrorLength)

    ' set error length
    If maxLength > maxErrorLength Then
      ' The 255-character cap again keeps the driver within the prepared buffer.
      maxLength = maxErrorLength
    End If

    ' Retrieve error string
    Try
      ' This reader goes with the codes that MemoryException carries from AllocateBuffer,
      ' FetchData, FreeBuffer and GetValidSamples, all of which call olDm functions.
      SafeNativeMethods.olDmGetErrorString(errorCode, errorMessage, maxLength)
    Catch ex As COMException
      errorMessage = "Failed fetching the error from the Open Layers DA driver."
    End Try
    Return errorMessage


  End Function

  ''' <summary>
  ''' Fetches an Open Layers Memory Error.
  ''' </summary>
  ''' <param name="errorCode">Specifies the particular Open Layers 
  ''' error code to fetch the error for.</param>
  ''' <returns>Error text from Open Layers.</returns>
  ''' <remarks>
  ''' Use this method to get the error text of the error value returned by a 
  ''' function of <b>Memory</b> operations.
  ''' </remarks>
  Public Shared Function FetchMemoryErrorMessage(ByVal errorCode As Integer) As String
    ' Default 80-character length, as in the other single-argument error readers.
    Return Manager.FetchMemoryErrorMessage(errorCode, defaultErrorLength)
  End Function

  ''' <summary>
  ''' Frees a buffer.
  ''' </summary>
  ''' <param name="bufferHandle">Specifies the buffer handle for the 
  ''' buffer or buffers to be freed. To free multiple buffers with a single call, 
  ''' specify the buffers with a single handle.</param>
  ''' <remarks>
  ''' Use this function to free allocated buffers. This function merely decrements the 
  ''' internal counter; a reference count of zero in the 
  ''' counter indicates the buffer is free. Precise actions also depend on the currently 
  ''' allocated mode.
  ''' </remarks>
  Public Shared Sub FreeBuffer(ByVal bufferHandle As Integer)

    ' FreeBuffers dequeues each handle by reading Queue before passing it here; any nonzero code
    ' raises MemoryException naming olDmFreeBuffer.
    Dim errorCode As Integer = SafeNativeMethods.olDmFreeBuffer(bufferHandle)
    If errorCode <> 0 Then
      Throw New MemoryException("olDmFreeBuffer", errorCode)
    End If

  End Sub


  ''' <summary>
  ''' Determines the number of valid samples stored in the specified buffer.
  ''' </summary>
  ''' <param name="bufferHandle">Specifies the handle for the buffer to check.</param>
  ''' <remarks>
  ''' A buffer can contain valid samples if:
  '''   <para> The buffer is output buffer and it has not yet been converted to analog output</para>
  '''   <para> The buffer is an input buffer and it has been filled</para>
  '''   <para> The buffer is filled externally to the system memory </para>
  ''' <example> This example checks the number of samples in a buffer:
  ''' <code>
  ''' Dim samples As Integer
  ''' Dim buffer As Integer
  ''' 'assume buffer has been allocated and filled in
  ''' samples = Manager.GetValidSamples(buffer)
  ''' </code>
  ''' </example>
  ''' </remarks>
  Public Shared Function GetValidSamples(ByVal bufferHandle As Integer) As Integer

    Dim validSamples As Integer 'holds the sample count
    ' validSamples is filled through the driver's output argument and returned only on success;
    ' any nonzero code raises MemoryException naming olDmGetValidSamples.
    Dim errorCode As Integer = SafeNativeMethods.olDmGetValidSamples(bufferHandle, validSamples)

    If errorCode = 0 Then
      Return validSamples
    Else
      Throw New MemoryException("olDmGetValidSamples", errorCode)
    End If

  End Function

#End Region

#Region " HARDWARE CAPABILITIES "

  ''' <summary>
  ''' Returns an array list of available board names.
  ''' </summary>
  ''' <remarks>Use this collection of board names when selecting a board via the
  ''' Selection dialog.</remarks>
  Public Shared Function BoardNames() As ArrayList

    ' A throwaway Subsystem is created just for enumeration; HardwareExists calls EnumBoards on
    ' it before NumBoards and BoardList are read below.
    Dim subsystem As New Subsystem

    If HardwareExists(subsystem) Then

      Dim names As New ArrayList
      ' Names are copied by index from 0 to NumBoards - 1, with the bound read once before the
      ' loop. SelectBoard(subsystem, boardName) checks names against this list with
      ' ArrayList.Contains, which compares strings exactly and case-sensitively.
      For i As Short = 0 To subsystem.AcquisitionControl.NumBoards - 1
        names.Add(subsystem.AcquisitionControl.get_BoardList(i))
      Next i
      ' Disposed once the names are copied, since the returned list holds only the name strings.
      subsystem.Dispose()
      subsystem = Nothing
      Return names

    Else

      ' With no boards found, or a COMException during enumeration, the caller gets an empty
      ' list rather than Nothing.
      subsystem.Dispose()
      Return New ArrayList

    End If

  End Function

  ''' <summary>
  ''' Gets the number of channels.
  ''' </summary>
  ''' <param name="subsystem">Specifies a reference to a <see cref="Subsystem">subsystem</see>.</param>
  ''' <remarks>
  ''' If the channel type is differential, then the channel count is the maximum 
  ''' available differential channels. If this value is single ended, the channel count is
  ''' the maximum available single ended channels.
  ''' </remarks>
  Public Shared ReadOnly Property ChannelCount(ByVal subsystem As Subsystem) As Short
    Get
      ' The count depends on the control's current ChannelType, so switching between
      ' differential and single-ended changes the value returned.
      If subsystem Is Nothing Then
        Throw New ArgumentNullException("subsystem")
      End If
      ' Differential inputs report the NumberOfDifferentialChannels capability and any other
      ' channel type the single-ended one; Convert.ToInt16 throws OverflowException should a
      ' capability exceed 32767.
      If subsystem.AcquisitionControl.ChannelType = ChannelType.Differential Then
        Return Convert.ToInt16(subsystem.AcquisitionControl.GetSSCaps(SubsystemCapability.MaxDifferentialChannels))
      Else
        Return Convert.ToInt16(subsystem.AcquisitionControl.GetSSCaps(SubsystemCapability.MaxSingleEndedChannels))
      End If
    End Get
  End Property

  ''' <summary>
  ''' Gets the collection of channel numbers.
  ''' </summary>
  ''' <param name="subsystem">Specifies a reference to a <see cref="Subsystem">subsystem</see>.</param>
  ''' <remarks>Returns a collection of the count of channels.</remarks>
  Public Shared ReadOnly Property Channels(ByVal subsystem As Subsystem) As ArrayList
    Get
      If subsystem Is Nothing Then
        Throw New ArgumentNullException("subsystem")
      End If
      Dim channelNumbers As New ArrayList
      ' The upper bound is evaluated once, so a board reporting 16 channels yields the boxed
      ' Integers 0 through 15 and a board reporting 0 yields an empty list.
      For channelNumber As Integer = 0 To Manager.ChannelCount(subsystem) - 1
        channelNumbers.Add(channelNumber)
      Next
      Return channelNumbers
    End Get
  End Property

#End Region

#Region " CONVERSIONS "

  ''' <summary>
  ''' Use this method to convert samples returned in the form of native 16-bit values into
  ''' analog voltages.
  ''' </summary>
  ''' <param name="subsystem">Specifies a reference to a <see cref="Subsystem">subsystem</see>.</param>
  ''' <param name="value">Specifies the voltage to convert to a sample value.</param>
  ''' <remarks>
  ''' Use <see cref="Manager.ToReading(Subsystem, Single) (ToReading)">
  ''' Overloaded</see> To convert from voltage to reading.
  ''' <Example>
  ''' Dim subsystem As New Subsystem
  ''' Dim volts as Single =Manager.ToVoltage(subsystem, value)
  ''' </Example>
  ''' <seealso cref="Manager.ToVoltage(Int32, Encoding, Double, Double, Integer)">ToVoltage</seealso>
  ''' <seealso cref="Manager.ToReading(Single, Encoding, Double, Double, Integer)">ToReading</seealso>
  ''' </remarks>
  Public Overloads Shared Function ToVoltage(ByVal subsystem As Subsystem, _
        ByVal value As Integer) As Double
    ' Encoding, range and resolution are read from the acquisition control at call time, so a
    ' conversion made after a range change uses the new range.
    If subsystem Is Nothing Then
      Throw New ArgumentNullException("subsystem")
    End If
    ' On a -10..10 V range at 16 bits two's complement, code 16384 converts to 16384 * 20 /
    ' 65536 + 0 = 5 V.
    Return Manager.ToVoltage(value, subsystem.AcquisitionControl.Encoding, _
                             subsystem.AcquisitionControl.MinRange, subsystem.AcquisitionControl.MaxRange, _
                             subsystem.AcquisitionControl.Resolution)
  End Function

  ''' <summary>
  ''' Use this method to convert volts to raw data of the expected type.
  ''' </summary>
  ''' <param name="subsystem">Specifies a reference to a <see cref="Subsystem">subsystem</see>.</param>
  ''' <param name="voltage">Specifies the voltage to convert to a data sample.</param>
  ''' <remarks>
  ''' Use <see cref="Manager.ToVoltage(Subsystem, Integer) (ToVoltage)">
  ''' Overloaded</see> to convert from reading to voltage.
  ''' <Example>
  ''' Dim subsystem As New Subsystem
  ''' Dim value as Integer =Manager.ToReading(subsystem, value)
  ''' </Example>
  ''' <seealso cref="Manager.ToVoltage(Subsystem, Integer)">ToVoltage</seealso>
  ''' <seealso cref="Manager.ToReading(Single, Encoding, Double, Double, Integer)">ToReading</seealso>
  ''' </remarks>
  Public Overloads Shared Function ToReading(ByVal subsystem As Subsystem, _
        ByVal voltage As Single) As Integer
    ' Like the ToVoltage overload, this reads the control's settings on each call.
    If subsystem Is Nothing Then
      Throw New ArgumentNullException("subsystem")
    End If
    ' With the same -10..10 V, 16-bit two's-complement settings, 5 V becomes (5 - 0) * 65536 /
    ' 20 = 16384, the inverse of the ToVoltage example.
    Return Manager.ToReading(voltage, subsystem.AcquisitionControl.Encoding, _
                             subsystem.AcquisitionControl.MinRange, subsystem.AcquisitionControl.MaxRange, _
                             subsystem.AcquisitionControl.Resolution)
  End Function

#End Region

#Region " DEVICE INFORMATION "

  ''' <summary>Returns the device driver version.</summary>
  ''' <returns>Returns the device driver version.</returns>
  ''' <param name="boardName">Specifies the board's name.</param>
  ''' <remarks>
  ''' The driver version contains the major and minor revision number of the Open Layers
  ''' series driver used to interface the board.
  ''' </remarks>
  Public Overloads Shared Function DeviceDriverVersion(ByVal boardName As String) As String

    ' Left unassigned when no hardware is found, in which case the function returns Nothing.
    Dim driverVersion As String ' holds the driver version
    Dim subsystem As New Subsystem
    ' A temporary subsystem spares the caller from opening one; SelectBoard(boardName) returns
    ' the name unchanged when it is listed, otherwise the single board's name or the chooser
    ' dialog's choice. Board is set on the temporary control before its DeviceHandle is read.
    Try
      If HardwareExists(subsystem) Then
        subsystem.AcquisitionControl.Board = SelectBoard(boardName)
        driverVersion = DeviceDriverVersion(subsystem.DeviceHandle)
      End If
    Finally
      ' Disposal runs whether or not hardware was found, and also when DeviceDriverVersion
      ' throws.
      subsystem.Dispose()
    End Try
    subsystem = Nothing
    Return driverVersion

  End Function

  ''' <summary>
  ''' Returns the board's hardware information.
  ''' </summary>
  ''' <param name="subsystem">Specifies a reference to a <see cref="Subsystem">subsystem</see>.</param>
  ''' <returns>A five-element array containing the following items in the order listed.
  '''   <para> BoardType - The board type</para>
  '''   <para> BaseAddress - The base address of the board</para>
  '''   <para> InputInterrupt - The input interrupt used by the board</para>
  '''   <para> UniqueId - The serial number that can be used to uniquely identify the board, 
  '''         or BoardID</para>
  '''   <para> BusType - The bus type the board resides on</para>
  ''' </returns>
  ''' <remarks>
  ''' Use this function to return the device's base parameters as well as a unique 
  ''' identifier. This identifier is the hardware serial number, which can be used to compare to
  ''' the serial number on the physical board.
  ''' </remarks>
  Public Overloads Shared Function DeviceHardwareInfo(ByVal subsystem As Subsystem) As Int64()
    ' Uses the control's hDev, the device handle that the handle-based overload passes to
    ' olDaGetHardwareInfo.
    If subsystem Is Nothing Then
      Throw New ArgumentNullException("subsystem")
    End If
    Return Manager.DeviceHardwareInfo(subsystem.AcquisitionControl.hDev)
  End Function

  ''' <summary>Returns the board's hardware information.</summary>
  ''' <returns>A five-element array containing the following items in the order listed.
  '''   <para> BoardType - The board type</para>
  '''   <para> BaseAddress - The base address of the board</para>
  '''   <para> InputInterrupt - The input interrupt used by the board</para>
  '''   <para> UniqueId - The serial number that can be used to uniquely identify the board, 
  '''         or BoardID</para>
  '''   <para> BusType - The bus type the board resides on</para>
  ''' </returns>
  ''' <param name="boardName">Specifies the board's name.</param>
  ''' <remarks>
  ''' Use this function to return the device's base parameters as well as a unique 
  ''' identifier.
  ''' </remarks>
  Public Overloads Shared Function DeviceHardwareInfo(ByVal boardName As String) As Int64()
    ' This default array is returned unchanged when no hardware is found.
    Dim hardwareInfo() As Int64 = {0, 0, 0, 0, 0}
    Dim subsystem As New Subsystem
    ' Same temporary-subsystem sequence as DeviceDriverVersion(boardName): enumerate, select the
    ' named board (possibly through the dialog), read, then dispose.
    Try
      If HardwareExists(subsystem) Then
        subsystem.AcquisitionControl.Board = SelectBoard(boardName)
        hardwareInfo = Manager.DeviceHardwareInfo(subsystem)
      End If
    Finally
      subsystem.Dispose()
    End Try
    subsystem = Nothing
    Return hardwareInfo
  End Function

  ''' <summary>
  ''' Returns the device's unique ID (serial number or board id).
  ''' </summary>
  ''' <param name="subsystem">Specifies a reference to a <see cref="Subsystem">subsystem</see>.</param>
  ''' <remarks>Use this function to check if two boards (DAC001)in the system are or 
  ''' are not the same.</remarks>
  Public Overloads Shared Function DeviceUniqueId(ByVal subsystem As Subsystem) As Long
    If subsystem Is Nothing Then
      Throw New ArgumentNullException("subsystem")
    End If
    ' Reads slot 3 of the hardware array, the unique id; driver errors propagate as exceptions.
    Dim hardwareInfo() As Int64 = Manager.DeviceHardwareInfo(subsystem.AcquisitionControl.hDev)
    Return hardwareInfo(3)
  End Function

  ''' <summary>
  ''' Returns the device's unique ID (serial number or board id).
  ''' </summary>
  ''' <param name="boardName">Specifies the board's name.</param>
  ''' <remarks>Use this function to check if two boards (DAC001)in the system are or are not the 
  ''' same.</remarks>
  Public Overloads Shared Function DeviceUniqueId(ByVal boardName As String) As Long
    ' Stays 0 when no hardware is found, so callers of this overload get 0 rather than an
    ' exception in that case.
    Dim uniqueId As Long
    Dim subsystem As New Subsystem
    ' Follows the enumerate, select, read, dispose sequence of the other name-based overloads.
    Try
      If HardwareExists(subsystem) Then
        subsystem.AcquisitionControl.Board = SelectBoard(boardName)
        uniqueId = DeviceUniqueId(subsystem)
      End If
    Finally
      subsystem.Dispose()
    End Try
    subsystem = Nothing
    Return uniqueId
  End Function

#End Region

#Region " FLUSH BUFFERS IN PROCESS "

  ''' <summary>
  ''' Flushes in-process from the buffer.
  ''' </summary>
  ''' <param name="subsystem">Specifies a reference to a <see cref="Subsystem">subsystem</see>.</param>
  ''' <param name="bufferHandle">Specifies the data buffer to set the current valid samples.</param>
  ''' <param name="sampleCount">Specifies a reference to number of valid samples in the buffer.</param>
  ''' <remarks>
  ''' This function clears the data from the buffer and returns the number of valid samples 
  ''' in the buffer.
  ''' </remarks>
  Public Overloads Shared Function FlushFromBufferInProcess(ByVal subsystem As Subsystem, _
      ByVal bufferHandle As Integer, ByVal sampleCount As Integer) As Integer
    ' Forwards the control's subsystem handle hDass, not the device handle hDev used by the
    ' hardware-information calls.
    If subsystem Is Nothing Then
      Throw New ArgumentNullException("subsystem")
    End If
    Return Manager.FlushFromBufferInProcess(subsystem.AcquisitionControl.hDass, bufferHandle, sampleCount)
  End Function

#End Region

#Region " FREE BUFFERS "

  ''' <summary>
  ''' Flushes and Free all buffer handles set to the queue.
  ''' </summary>
  ''' <param name="subsystem">Specifies a reference to a <see cref="Subsystem">subsystem</see>.</param>
  ''' <remarks>
  ''' Under normal conditions closing the subsystem will flush and free all memory buffers it 
  ''' maintains. Sub FreeBuffers performs the same functions as closing the subsystem.
  ''' </remarks>
  Public Shared Sub FreeBuffers(ByVal subsystem As Subsystem)
    ' Nothing is done for a closed subsystem: IsOpen must see a non-empty Board and a nonzero
    ' hDass before any buffer is touched.
    If subsystem Is Nothing Then
      Throw New ArgumentNullException("subsystem")
    End If

    If Manager.IsOpen(subsystem) Then

      ' flush the buffers do to clear all values
      subsystem.AcquisitionControl.Flush()

      ' get next queued buffer
      Dim bufferHandle As Integer = subsystem.AcquisitionControl.Queue
      ' Reading Queue yields the next handle and 0 ends the loop; each handle is freed as it is
      ' taken. If FreeBuffer throws, the loop stops and the handles not yet read stay queued.
      Do While bufferHandle <> 0

        ' Free buffers
        Manager.FreeBuffer(bufferHandle)

        ' Get next queued buffer.
        bufferHandle = subsystem.AcquisitionControl.Queue

      Loop

    End If

    ' at this point all buffer handles removed and freed from memory.

  End Sub

  ''' <summary>
  ''' Flushes all buffer handles and returns them to the queue.
  ''' </summary>
  ''' <param name="subsystem">Specifies a reference to a <see cref="Subsystem">subsystem</see>.</param>
  ''' <remarks>
  ''' The buffers are flushed to clear all values and then queued again for reuse.
  ''' </remarks>
  Public Shared Sub FlushBuffers(ByVal subsystem As Subsystem)

    ' Unlike FreeBuffers, there is no IsOpen check, so the control is flushed even when no board
    ' is open.
    If subsystem Is Nothing Then
      Throw New ArgumentNullException("subsystem")
    End If

    ' flush the buffers do to clear all values
    subsystem.AcquisitionControl.Flush()

    ' get next queued buffer
    Dim bufferHandle As Integer = subsystem.AcquisitionControl.Queue
    ' Each handle read from Queue is written straight back, so the buffers stay allocated and
    ' queued for reuse; the loop ends only once reading Queue returns 0, after every flushed
    ' handle has been taken.
    Do While bufferHandle <> 0
      ' Add buffer handle as last of the queue
      subsystem.AcquisitionControl.Queue = bufferHandle
      ' Get next queued buffer
      bufferHandle = subsystem.AcquisitionControl.Queue
    Loop

    ' At this point all buffer handles remain in the queue.

  End Sub

#End Region

#Region " LIMITS "

  ''' <summary>
  ''' Gets an array list of available gains depending on the hardware configuration.
  ''' </summary>
  ''' <param name="subsystem">Specifies a reference to a <see cref="Subsystem">subsystem</see>.</param>
  ''' <remarks>If the <see cref="Manager.SupportsProgrammableGain"> 
  ''' Programmable gain</see> capability is true, then this array holds all of the available 
  ''' gains. Otherwise the array is empty.</remarks>
  Public Shared ReadOnly Property Gains(ByVal subsystem As Subsystem) As ArrayList
    Get
      ' The values come straight from the control's GainValues table.
      If subsystem Is Nothing Then
        Throw New ArgumentNullException("subsystem")
      End If
      Dim gainValues As New ArrayList
      ' Without programmable gain the list is empty rather than holding a single unity gain.
      If Manager.SupportsProgrammableGain(subsystem) Then
        ' Indices run from 0 to NumGains - 1; a board with gains 1, 2, 4 and 8 yields those four
        ' values in the driver's order.
        For value As Short = 0 To subsystem.AcquisitionControl.NumGains - 1
          gainValues.Add(subsystem.AcquisitionControl.get_GainValues(value))
        Next
      End If
      Return gainValues
    End Get
  End Property

#End Region

#Region " PROCESS DATA "


  ''' <summary>
  ''' Converts raw A/D input values to analog voltages.
  ''' </summary>
  ''' <param name="subsystem">Specifies a reference to a <see cref="Subsystem">subsystem</see>.</param>
  ''' <param name="inputBufferHandle">Specifies a reference to the handle of the 
  ''' buffer containing the raw input array length. The length of the buffer must match the 
  ''' length of voltsBuffer.</param>
  ''' <param name="voltsBufferHandle">Specifies a reference to the handle of the buffer to 
  ''' be scaled. The length of the buffer must match the length of inputBuffer.</param>
  ''' <remarks>You should call either olDaSetRange or olDaSetGain to set the appropriate range of 
  ''' the data used for determining voltage values from the input buffer. 
  ''' Essentially, olDspInputToVolts converts the input buffer values, coded in terms of bits, 
  ''' and converts the values to the analog equivalent. In binary encoding, you specify the 
  ''' peak-to-peak values in volts with the minimum range being zero. For 2's compliment 
  ''' encoding, supply the high and Low limits.</remarks>
  Public Overloads Shared Sub InputToVolts(ByVal subsystem As Subsystem, _
                                          ByVal inputBufferHandle As Integer, _
                                          ByVal voltsBufferHandle As Integer)

    ' Both InputToVolts overloads take encoding and resolution from the control; only this one
    ' also takes the range from it, so it follows whatever range is currently set.
    If subsystem Is Nothing Then
      Throw New ArgumentNullException("subsystem")
    End If

    ' The native conversion reads raw codes from inputBufferHandle and writes volts to
    ' voltsBufferHandle using the same encoding, range and resolution that ToVoltage applies to
    ' a single value.
    Dim errorCode As Integer = _
                          SafeNativeMethods.olDspInputToVolts(inputBufferHandle, _
                                   voltsBufferHandle, _
                                   subsystem.AcquisitionControl.Encoding, _
                                   subsystem.AcquisitionControl.MinRange, subsystem.AcquisitionControl.MaxRange, _
                                   subsystem.AcquisitionControl.Resolution)
    ' A nonzero code raises DataProcessingException naming olDspInputToVolts.
    If errorCode <> 0 Then
      Throw New DataProcessingException("olDspInputToVolts", errorCode)
    End If

  End Sub

  ''' <summary>
  ''' Converts raw A/D input values to analog voltages.
  ''' </summary>
  ''' <param name="subsystem">Specifies a reference to a <see cref="Subsystem">subsystem</see>.</param>
  ''' <param name="voltsBufferHandle">Specifies a reference to the handle of the buffer to be 
  ''' scaled. 
  ''' The length of the buffer must match the length of inputBuffer.</param>
  ''' <param name="minRange">Specifies the minimum voltage range.</param>
  ''' <param name="maxRange">Specifies the maximum voltage range.</param>
  ''' <param name="inputBufferHandle">Specifies a reference to the handle of the buffer containing 
  ''' the raw input array length. The length of the buffer must match the 
  ''' length of voltsBuffer.</param>
  ''' <remarks><para>
  ''' Use this function to convert samples returned in the form of native 16-bit values into
  ''' analog voltages. The maximum and minimum range values may be supported attributes in 
  ''' Gains property found in the subsystem.
  ''' </para><para>
  ''' You should call either olDaSetRange or olDaSetGain to set the appropriate range of the 
  ''' data used for determining voltage values from the input buffer. Essentially, 
  ''' olDspInputToVolts converts the input buffer values, coded in terms of bits, and converts 
  ''' the values to the analog equivalent. In binary encoding, you specify the peak-to-peak 
  ''' values in volts with the minimum range being zero. For 2's complement encoding, you 
  ''' supply the high and low limits.
  ''' </para></remarks>
  Public Overloads Shared Sub InputToVolts(ByVal subsystem As Subsystem, _
                                          ByVal inputBufferHandle As Integer, _
                                          ByVal voltsBufferHandle As Integer, _
                                          ByVal minRange As Single, _
                                          ByVal maxRange As Single)

    ' This overload takes minRange and maxRange from the caller, for instance a gain-scaled
    ' maximum as MaxRangeValues computes it.
    If subsystem Is Nothing Then
      Throw New ArgumentNullException("subsystem")
    End If

    ' Encoding and resolution still come from the control; on ranges symmetric around 0,
    ' converting with a span different from the one acquired with scales every sample by the
    ' ratio, e.g. data taken on a 20 V span but converted with a 10 V span comes out at half the
    ' voltage.
    Dim errorCode As Integer = _
                          SafeNativeMethods.olDspInputToVolts(inputBufferHandle, _
                                   voltsBufferHandle, _
                                   subsystem.AcquisitionControl.Encoding, _
                                   minRange, maxRange, _
                                   subsystem.AcquisitionControl.Resolution)
    If errorCode <> 0 Then
      Throw New DataProcessingException("olDspInputToVolts", errorCode)
    End If

  End Sub

#End Region

#Region " PROPERTIES "

  ''' <summary>Returns true if the device is located and identified within a collection of 
  ''' devices and false otherwise.</summary>
  ''' <returns>Returns true if the device is located and identified within a collection of 
  ''' devices and false otherwise.</returns>
  ''' <param name="subsystem">Specifies a reference to a <see cref="Subsystem">subsystem</see>.</param>
  Public Overloads Shared Function IsConnected(ByVal subsystem As Subsystem) As Boolean
    ' Checks the control's device handle hDev, so the answer reflects the board the subsystem
    ' currently holds.
    If subsystem Is Nothing Then
      Throw New ArgumentNullException("subsystem")
    End If
    Return Manager.IsConnected(subsystem.AcquisitionControl.hDev)
  End Function

  ''' <summary>Returns true if the device is located and identified within a collection of 
  ''' devices and false otherwise.</summary>
  ''' <returns>Returns true if the device is located and identified within a collection of 
  ''' devices and false otherwise.</returns>
  ''' <param name="boardName">Specifies the board's name.</param>
  Public Overloads Shared Function IsConnected(ByVal boardName As String) As Boolean

    ' Stays False when no hardware is found; otherwise the handle-based result is used, and that
    ' overload throws rather than returning False on a driver error.
    Dim value As Boolean
    Dim subsystem As New Subsystem
    Try
      If HardwareExists(subsystem) Then
        subsystem.AcquisitionControl.Board = SelectBoard(boardName)
        value = Manager.IsConnected(subsystem.AcquisitionControl.hDev)
      End If
    Finally
      subsystem.Dispose()
    End Try
    subsystem = Nothing
    Return value

  End Function

  ''' <summary>
  ''' Returns the range(s) available for this device.
  ''' </summary>
  ''' <param name="subsystem">Specifies a reference to a <see cref="Subsystem">subsystem</see>.</param>
  ''' <remarks>If the  Programmable gain hardware capability is 
  ''' true, the Gains property which returns an array of gains of length defined by 
  ''' PPI_NumGains property. Used in conjunction with the MaxRangeValues and MinRangeValues property 
  ''' array of subsystem capabilities to return multiple device range property values.</remarks>
  Public Shared ReadOnly Property Ranges(ByVal subsystem As Subsystem) As ArrayList
    Get
      If subsystem Is Nothing Then
        Throw New ArgumentNullException("subsystem")
      End If
      ' Each span is range 0's width divided by a gain: with range 0 at -10..10 V (span 20) and
      ' gains 1, 2, 4, 8 the list is 20, 10, 5 and 2.5 volts. Only range 0 is used, so a board
      ' with several ranges reports spans of its first range.
      Dim rangeSpans As New ArrayList
      If Manager.SupportsProgrammableGain(subsystem) Then
        ' NumRanges guards the reads of index 0; with no ranges or no programmable gain the list
        ' is empty.
        If subsystem.AcquisitionControl.NumRanges > 0 Then
          Dim span As Double = subsystem.AcquisitionControl.get_MaxRangeValues(0) - subsystem.AcquisitionControl.get_MinRangeValues(0)
          For i As Short = 0 To subsystem.AcquisitionControl.NumGains - 1
            rangeSpans.Add(span / subsystem.AcquisitionControl.get_GainValues(i))
          Next
        End If
      End If
      Return rangeSpans
    End Get
  End Property

  ''' <summary>
  ''' Returns the range maximum value for this subsystem in volts.
  ''' </summary>
  ''' <param name="subsystem">Specifies a reference to a <see cref="Subsystem">subsystem</see>.</param>
  ''' <remarks>Used in conjunction with the NumRanges property is an array of Ranges. 
  ''' These parameters contain the maximum and low value in volts of the acquisition board 
  ''' when the specified range is selected. These values are set to non zero values in the 
  ''' number of ranges is declared greater than zero. Each range has a maximum and minimum 
  ''' voltage value.</remarks>
  Public Shared ReadOnly Property MaxRangeValues(ByVal subsystem As Subsystem) As ArrayList
    Get
      If subsystem Is Nothing Then
        Throw New ArgumentNullException("subsystem")
      End If
      Dim rangeValues As New ArrayList
      If Manager.SupportsProgrammableGain(subsystem) Then
        If subsystem.AcquisitionControl.NumRanges > 0 Then
          ' Only the maximum of range 0 is scaled: with a 10 V maximum and gains 1, 2, 4, 8 the
          ' list is 10, 5, 2.5 and 1.25 volts, in the same order as Gains and Ranges, so index i
          ' of each list describes the same gain.
          Dim maxValue As Double = subsystem.AcquisitionControl.get_MaxRangeValues(0)
          For index As Short = 0 To subsystem.AcquisitionControl.NumGains - 1
            rangeValues.Add(maxValue / subsystem.AcquisitionControl.get_GainValues(index))
          Next
        End If
      End If
      Return rangeValues
    End Get
  End Property

#End Region

#Region " RELEASE AND CLOSE "

  ''' <summary>Returns true if the hardware is found.</summary>
  Public Overloads Shared Function HardwareExists(ByVal subsystem As Subsystem) As Boolean
    If subsystem Is Nothing Then
      Throw New ArgumentNullException("subsystem")
    End If
    ' EnumBoards runs before NumBoards is read, so each call counts boards afresh; a
    ' COMException from the control is reported as no hardware instead of propagating.
    Try
      subsystem.AcquisitionControl.EnumBoards()
      Return subsystem.AcquisitionControl.NumBoards > 0
    Catch ex As COMException
      Return False
    End Try
  End Function

  ''' <summary>Returns true if the hardware is found.</summary>
  Public Overloads Shared Function HardwareExists() As Boolean
    ' Creates and disposes its own subsystem, so the caller needs none.
    Dim value As Boolean
    Dim subsystem As New Subsystem
    value = Manager.HardwareExists(subsystem)
    subsystem.Dispose()
    subsystem = Nothing
    Return value
  End Function

  ''' <summary>
  ''' Returns true if the subsystem is open.
  ''' </summary>
  ''' <param name="subsystem">Specifies a reference to a <see cref="Subsystem">subsystem</see>.</param>
  Public Shared Function IsOpen(ByVal subsystem As Subsystem) As Boolean
    Try
      ' OrElse short-circuits, so each later member is read only when the earlier ones exist: a
      ' Nothing subsystem or control, an empty Board name, or a zero hDass all mean closed. An
      ' InvalidComObjectException, raised when the control's COM wrapper has been released, also
      ' reads as closed.
      Return (Not ((subsystem Is Nothing) OrElse _
                   (subsystem.AcquisitionControl Is Nothing) OrElse _
                   (subsystem.AcquisitionControl.Board.Length <= 0) OrElse _
                   (subsystem.AcquisitionControl.hDass = 0)))
    Catch ex As InvalidComObjectException
      Return False
    End Try
  End Function

  ''' <summary>Flushes and releases the handle.</summary>
  ''' <param name="subsystem">Specifies a reference to a <see cref="Subsystem">subsystem</see>.</param>
  Public Shared Sub ReleaseHandle(ByVal subsystem As Subsystem)
    If subsystem Is Nothing Then
      Throw New ArgumentNullException("subsystem")
    End If
    ' olDaReleaseDASS is called only for an open subsystem, so calling this on a closed one does
    ' nothing.
    If Manager.IsOpen(subsystem) Then SafeNativeMethods.olDaReleaseDASS(subsystem.AcquisitionControl.hDass)
  End Sub

#End Region

#Region " SELECT BOARD "

  ''' <summary>
  ''' Selects a board via the board selection dialog.
  ''' </summary>
  ''' <param name="subsystem">Specifies a reference to a <see cref="Subsystem">subsystem</see>.</param>
  ''' <remarks>
  ''' An external selection board form opens with a drop down list of board names found on the
  ''' hardware.
  ''' </remarks>
  Public Overloads Shared Function SelectBoard(ByVal subsystem As Subsystem) As String
    If subsystem Is Nothing Then
      Throw New ArgumentNullException("subsystem")
    End If
    ' HardwareExists enumerates on this subsystem before NumBoards and BoardList are read.
    If HardwareExists(subsystem) Then
      ' A single board is chosen without asking; with two or more the shared
      ' BoardChooser.DefInstance form is shown modally, and any result other than OK yields an
      ' empty string, as does finding no hardware.
      If subsystem.AcquisitionControl.NumBoards = 1 Then
        Return subsystem.AcquisitionControl.get_BoardList(0)
      Else
        If BoardChooser.DefInstance.ShowDialog() = Windows.Forms.DialogResult.OK Then
          Return BoardChooser.DefInstance.BoardName
        Else
          Return String.Empty
        End If
      End If
    Else
      Return String.Empty
    End If
  End Function

  ''' <summary>
  ''' Selects a board by name.
  ''' </summary>
  ''' <param name="subsystem">Specifies a reference to a <see cref="Subsystem">subsystem</see>.</param>
  ''' <remarks>
  ''' The board name will always correspond to host adapter numbering where zero denoted the 
  ''' zero adapter.
  ''' </remarks>
  Public Overloads Shared Function SelectBoard(ByVal subsystem As Subsystem, ByVal boardName As String) As String
    If subsystem Is Nothing Then
      Throw New ArgumentNullException("subsystem")
    End If
    If boardName Is Nothing Then
      Throw New ArgumentNullException("boardName")
    End If
    If HardwareExists(subsystem) Then
      ' BoardNames enumerates again on its own subsystem; a listed name is returned as given,
      ' and an unknown name falls back to SelectBoard(subsystem), which shows the dialog when
      ' several boards exist. Contains compares exactly, so "board0" does not match "BOARD0".
      If Manager.BoardNames.Contains(boardName) Then
        Return boardName
      Else
        Return Manager.SelectBoard(subsystem)
      End If
    Else
      Return String.Empty
    End If
  End Function

  ''' <summary>
  ''' Selects a board via the board selection dialog.
  ''' </summary>
  Public Overloads Shared Function SelectBoard() As String
    ' A fresh Subsystem supplies the enumeration; the name-based Manager methods assign the
    ' returned name to a control's Board property.
    Dim subsystem As New Subsystem
    Try
      Return Manager.SelectBoard(subsystem)
    Finally
      subsystem.Dispose()
    End Try
  End Function

  ''' <summary>Returns the board name of an existing hardware</summary>
  Public Overloads Shared Function SelectBoard(ByVal boardName As String) As String
    ' Returns boardName when it is among the enumerated boards; otherwise the sole board's name,
    ' the dialog's choice, or an empty string.
    Dim subsystem As New Subsystem
    Try
      Return Manager.SelectBoard(subsystem, boardName)
    Finally
      subsystem.Dispose()
    End Try
  End Function

  ''' <summary>Returns true if the subsystem support programmable gain.</summary>
  ''' <param name="subsystem">Specifies a reference to a <see cref="Subsystem">subsystem</see>.</param>
  ''' <remarks>Check the value of Programmable gain and if true, create the Gains property 
  ''' which returns an array of gains of length defined by NumGains property.</remarks>
  Public Shared ReadOnly Property SupportsProgrammableGain(ByVal subsystem As Subsystem) _
                                                           As Boolean
    Get
      If subsystem Is Nothing Then
        Throw New ArgumentNullException("subsystem")
      End If
      ' Any nonzero ProgrammableGain capability counts as support; Gains, Ranges and
      ' MaxRangeValues return empty lists when this is False.
      Return subsystem.AcquisitionControl.GetSSCaps(SubsystemCapability.ProgrammableGain) <> 0
    End Get
  End Property

#End Region

End Class

#End Region

#Region " IMPORTS "

Imports System.Runtime.InteropServices
Imports mellarex.Drivers.OpenLayers.Easy.SafeNativeMethods

#End Region

''' <summary>
''' Holds only Shared native declarations for three vendor libraries: the data acquisition API
''' for errors, versions and board details, the signal processing library, and the memory
''' library for buffers. Every declaration is Friend, so only code in the same assembly can call
''' them. Handles for devices, subsystems and buffers cross as plain 32-bit integers. Text
''' outputs come back through strings marshaled by reference, so callers must create each output
''' string at full length before the call.
''' </summary>
<System.AttributeUsage( _
    System.AttributeTargets.Class Or System.AttributeTargets.Method _
    Or System.AttributeTargets.Interface)> _
Public NotInheritable Class SafeNativeMethods

    ''' <summary>
    ''' Writes the text for errorCode into message. VBByRefStr passes the string's own
    ''' characters to the native side as an ANSI buffer and copies the result back. For that
    ''' reason message must already hold at least maxLength characters, for example New String("
    ''' "c, 255) with maxLength 255. This is declared as a Sub with PreserveSig off, so a
    ''' failing native return is raised as a managed exception rather than handed back.
    ''' </summary>
    <DllImport("OLDAAPI32.DLL", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True, PreserveSig:=False)> _
    Friend Shared Sub olDaGetErrorString _
        (ByVal errorCode As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef message As String, ByVal maxLength As Short)
    End Sub

    ' flush the samples on the local stream buffer
    <DllImport("OLDAAPI32.DLL")> _
    Friend Shared Function olDaFlushFromBufferInprocess(ByVal subSystemHandle As Integer, ByVal bufferHandle As Integer, ByVal sampleCount As Integer) As Integer
    End Function

    ''' <summary>
    ''' Fills version with the text of the library's own version, bounded by maxLength. It
    ''' follows the same presized-string rule as olDaGetErrorString. Unlike
    ''' olDaGetDriverVersion, it needs no device handle.
    ''' </summary>
    <DllImport("OLDAAPI32.DLL", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True, PreserveSig:=True)> _
    Friend Shared Function olDaGetVersion(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef version As String, ByVal maxLength As Short) As Integer
    End Function

    ''' <summary>
    ''' Reports the version of the driver behind deviceHandle, so the caller must already hold a
    ''' valid device handle. version must be presized to at least maxLength characters.
    ''' SetLastError lets Marshal.GetLastWin32Error read the native error right after the call.
    ''' </summary>
    <DllImport("OLDAAPI32.DLL", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True, PreserveSig:=True)> _
    Friend Shared Function olDaGetDriverVersion(ByVal deviceHandle As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef version As String, ByVal maxLength As Short) As Integer
    End Function

    ' release a subsystem
    <DllImport("OLDAAPI32.DLL")> _
    Friend Shared Function olDaReleaseDASS(ByVal subsystemHandle As Integer) As Integer
    End Function

    ''' <summary>
    ''' Every output is ByRef, so the native side receives a pointer to each variable and the
    ''' caller reads the values after the call returns. busType arrives as a 32-bit integer
    ''' mapped onto the BusType enum. The three IDs are 16-bit, while serialNumber, reserved and
    ''' driverInfoArray are 32-bit, so their order and widths must match the native signature
    ''' exactly. SetLastError is not set here, so Marshal.GetLastWin32Error does not reflect
    ''' this call, and the Integer result is the only status returned.
    ''' </summary>
    <DllImport("OLDAAPI32.DLL")> _
    Friend Shared Function olDaGetHardwareInfo(ByVal deviceHandle As Integer, ByRef busType As BusType, ByRef vendorId As UShort, ByRef deviceId As UShort, ByRef productId As UShort, ByRef serialNumber As UInteger, ByRef reserved As UInteger, ByRef driverInfoArray As UInteger) As Integer
    End Function

#Region " FUNCTIONS "

    ''' <summary>
    ''' Numbers the bus kinds reported by olDaGetHardwareInfo. The values travel as raw
    ''' integers, so each member's explicit number must match the native code regardless of its
    ''' position in the list.
    ''' </summary>
    Friend Enum BusType As Integer
        Usb = 0
        Pci = 1
        Pcmcia = 2
        ''' <summary>
        ''' A native value outside 0 through 3 still arrives as an unnamed BusType, so code that
        ''' branches on it needs a default case.
        ''' </summary>
        Isa = 3
    End Enum

#End Region

    ''' <summary>
    ''' board is passed by value as an ANSI copy and is only read. driver and model come back
    ''' through presized strings that share the single maxLength, so both must hold at least
    ''' that many characters. instanceNumber is written back through its reference.
    ''' </summary>
    <DllImport("OLDAAPI32.DLL", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True, PreserveSig:=True)> _
    Friend Shared Function olDaGetBoardInfo _
    (ByVal board As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef driver As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef model As String, ByVal maxLength As Short, ByRef instanceNumber As Integer) As Integer
    End Function

    ''' <summary>
    ''' Returns the name of the device behind deviceHandle into deviceName, up to maxLength
    ''' characters. It uses the same presizing rule as the other string calls here.
    ''' </summary>
    <DllImport("OLDAAPI32.DLL", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True, PreserveSig:=True)> _
    Friend Shared Function olDaGetDeviceName(ByVal deviceHandle As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef deviceName As String, ByVal maxLength As Short) As Integer
    End Function

#Region " OLDSP Function Prototypes "

    '*****************************************************************************
    '* FUNCTION: void olDspGetErrorString (ErrCode, ErrString)                   *
    '* ARGUMENTS: ErrCode - the error to return information for                  *
    '*            ErrString - The string used to return information             *
    '* RETURNS: void                                                             *
    '* DESCRIPTION:  Return the detail information for the error                 *
    '*****************************************************************************
    <DllImport("oldsp32.dll", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True, PreserveSig:=False)> _
    Friend Shared Sub olDspGetErrorString _
    (ByVal errorCode As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef message As String, ByVal maxLength As Short)
    End Sub

    '********************************************************************************************
    '* FUNCTION: ECODE olDspInputToVolts(in_buf, volts_buf, bits, data_type, min_range, max_range) *
    '* ARGUMENTS:  in_buf - input buffer with data                                               *
    '*             volts_buf - output buffer for the voltage                               *
    '*	           bits			  - number of bits for the A/D system                        *
    '*	           min_range	- the minimum range of the input                             *
    '*             max_range	- the maximum range of the input                             *
    '* RETURNS: Error code                                                                       *
    '* DESCRIPTION: Convert the buffer data from raw data to voltage data                        *
    '*              If the different specified parameters do not agee, then return ERR_BADPARAM  *
    '********************************************************************************************
    <DllImport("oldsp32.dll")> _
    Friend Shared Function olDspInputToVolts(ByVal inputBufferHandle As Integer, ByVal voltsBufferHandle As Integer, ByVal dataType As Integer, ByVal minRange As Single, ByVal maxRange As Single, ByVal bits As Short) As Integer
    End Function

    '*****************************************************************************
    '* FUNCTION: olDspWindow(in_buf, out_buf, size, win_type, data_type)         *
    '* ARGUMENTS: in_buf   - input buffer with only the foreground data          *
    '*            out_buf  - output buffer with the windowed data                *
    '*            size     - size of the input data                              *
    '*            win_type - window type to be used                              *
    '*                       WINHANN - Hanning window                            *
    '*                       WINBART - Bartlett(triangle) window                 *
    '*            data_type- the type of the buffer data                         *
    '* DESCRIPTION: Perform windowing function on the data                       *
    '*****************************************************************************
    <DllImport("oldsp32.dll")> _
    Friend Shared Function olDspWindow(ByVal inputBufferHandle As Integer, ByVal outputBufferHandle As Integer, ByVal windowSize As Short, ByVal windowType As Short, ByVal dataType As Short, ByVal inputOffset As Integer) As Integer
    End Function

    '*******************************************************************************************
    '* FUNCTION: olDspRealFFT(in_buf, mag_buf, phase_buf, size)                                *
    '* ARGUMENTS: in_buf   - input buffer with only the foreground data                        *
    '*            mag_buf  - magnitude output buffer with the FFT output                       *
    '*            size     - size of the input data                                            *
    '* DESCRIPTION: Perform 1D FFT function on the data and return the magnitude (phase not  *
    '* calculated yet.                                                                         *
    '*******************************************************************************************
    <DllImport("oldsp32.dll")> _
    Friend Shared Function olDspRealFFT(ByVal inputBufferHandle As Integer, ByVal magBufferHandle As Integer, ByVal phaseBufferHandle As Integer, ByVal fftSize As Integer) As Integer
    End Function

    '**************************************************************************
    '* FUNCTION: olDspMagToDB(in_buf, out_buf)                                *
    '* ARGUMENTS: in_buf  - input buffer that contains magnitude data         *
    '*            out_buf - output buffer of foat source and convert to DB    *
    '* DESCRIPTION: Convert the magnitude value to db                         *
    '**************************************************************************
    <DllImport("oldsp32.dll")> _
    Friend Shared Function olDspMagToDB(ByVal inputBufferHandle As Integer, ByVal outputBufferHandle As Integer) As Integer
    End Function

#End Region

#Region " OLMEM Function Prototypes "

    '*****************************************************************************
    '* FUNCTION: void olDmGetErrorString (ErrCode, ErrString)                    *
    '* ARGUMENTS: ErrCode - the error to return information for                  *
    '*            ErrString - The string used to return information             *
    '* RETURNS: void                                                             *
    '* DESCRIPTION:  Return the detail information for the error                 *
    '*****************************************************************************
    <DllImport("OLMEM32.DLL", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True, PreserveSig:=False)> _
    Friend Shared Sub olDmGetErrorString _
            (ByVal errorCode As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef message As String, ByVal maxLength As Short)
    End Sub

    ' Create a "C" style buffer
    '(calloc initializes the bits the user requested (badly named))
    ' allocate the buffer
    <DllImport("OLMEM32.DLL")> _
    Friend Shared Function olDmCallocBuffer(ByVal windowsFlags As Short, ByVal extendedFlags As Short, ByVal sampleCount As Integer, ByVal sampleSize As Short, ByRef bufferHandle As Integer) As Integer
    End Function

    'Free a buffer
    <DllImport("OLMEM32.DLL")> _
    Friend Shared Function olDmFreeBuffer(ByVal bufferHandle As Integer) As Integer
    End Function

    '* Support Routines *
    <DllImport("OLMEM32.DLL", SetLastError:=True)> _
    Friend Shared Function olDmGetValidSamples(ByVal bufferHandle As Integer, ByRef size As Integer) As Integer
    End Function

    ' copy data from buffer
    <DllImport("OLMEM32.DLL", SetLastError:=True)> _
    Friend Shared Function olDmCopyFromBuffer(ByVal bufferHandle As Integer, ByVal data As Short(), ByVal maxSamples As Integer) As Integer
    End Function

    ' copy data from buffer
    <DllImport("OLMEM32.DLL", SetLastError:=True)> _
    Friend Shared Function olDmCopyFromBuffer(ByVal bufferHandle As Integer, ByVal data As Single(), ByVal maxSamples As Integer) As Integer
    End Function

    ' copy samples from buffer
    <DllImport("OLMEMSUP.DLL", SetLastError:=True)> _
    Friend Shared Function olDmCopyChannelFromBuffer(ByVal bufferHandle As Integer, ByVal channelNumber As Short, ByVal channelCount As Short, ByVal data As Short(), ByRef sampleCount As Integer) As Integer
    End Function

    ' copy samples from buffer
    <DllImport("OLMEMSUP.DLL", SetLastError:=True)> _
    Friend Shared Function olDmCopyChannelFromBuffer(ByVal bufferHandle As Integer, ByVal channelNumber As Short, ByVal channelCount As Short, ByVal data As Single(), ByRef sampleCount As Integer) As Integer
    End Function

#End Region

    ''' <summary>
    ''' The private constructor, together with NotInheritable, keeps the class from being
    ''' created or derived from, so its members are reached only as SafeNativeMethods.member.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Groups a device handle with two 16-bit values. A structure's default layout is
    ''' sequential, so if it is handed to native code it is a 4-byte handle followed by two
    ''' 2-byte fields, 8 bytes in all with no padding.
    ''' </summary>
    Friend Structure DASubSystemInfo
        ''' <summary>
        ''' Uses the same 32-bit handle type that olDaGetDriverVersion, olDaGetHardwareInfo and
        ''' olDaGetDeviceName take as deviceHandle.
        ''' </summary>
        Friend deviceHandle As Int32
        Friend SSType As Short
        ''' <summary>
        ''' Pairs with SSType. Both are Short, so values above 32767 cannot be stored.
        ''' </summary>
        Friend SSElement As Short
    End Structure

End Class

''' <summary>
''' Implements Open Layers for a digital output with the following 
''' properties:
''' <list type="bullet">
''' <item> Open - Enables access to the hardware</item>
''' <item> 
''' Configure - Configures the board. Sets the device to port 0.  </item>
''' <item> SingleReading - writes a value.    </item>
''' <item> Close - Closes the interface and frees the resources.</item>
''' </list>
''' </summary>
<System.ComponentModel.Description("Open Layers Easy Digital Output - Windows Forms Custom Control")> _
Public Class DigitalOutput

#Region " Construction and Cleanup "
    ''' <summary>
    ''' Builds only the designer container; no board is contacted until Open is called.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
#End Region

#Region " METHODS AND PROPERTIES "

    ''' <summary>
    ''' Opens an Open Layers device via an Open Layers board.
    ''' </summary>
    ''' <param name="boardName">The board name.</param>
    Public Overloads Function Open(ByVal boardName As String) As Boolean

        ' Nothing and the empty string are rejected before the base class is asked to open
        ' anything; a name made of spaces passes this check.
        If String.IsNullOrEmpty(boardName) Then
            ' Throwing instead of returning False means a missing name never reaches the driver.
            Throw New InvalidOperationException("Failed opening a board because the board name was not specified.")
        End If

        ' The defaults below are applied only when the base open succeeds, so after a failed open
        ' Gain, ChannelNumber and the subsystem settings keep whatever they held before.
        If MyBase.Open(boardName) Then
            ' <SingleReading> Sets default gain for converting counts to volts.
            Gain = 1.0
            ' <SingleReading> Sets default channel
            ChannelNumber = 0
            ' Sets this subsystem's type to digital output
            AcquisitionControl.SubSysType = 3
            ' Sets the element number to the first element
            AcquisitionControl.SubSysElement = 0
        End If
        ' Reports IsOpen rather than the base result, so the caller sees the state the base class
        ' holds after the attempt; Configure and SingleReading check nothing themselves, so call
        ' them only after this returns True.
        Return Me.IsOpen

    End Function

    ''' <summary>
    ''' Configures the device:<para>
    ''' *   Sets the Open Layers device to the first element of digital I/O.
    ''' *   Update the board Configuration </para>
    ''' </summary>
    Public Sub Configure()

        ' Sets the element number to the first element
        AcquisitionControl.SubSysElement = 0 ' Fine because only 1 reading

        ' Set the Data Flow property to single value.
        AcquisitionControl.DataFlow = 1

        ' Updates changes to the board configuration and verifies your selections.
        AcquisitionControl.Config()

    End Sub

    ''' <summary>
    ''' Sets a single reading.
    ''' </summary>
    Public WriteOnly Property SingleReading() As Integer
        Set(ByVal Value As Integer)
            ' stores the single reading
            _lastSingleReading = Value

            ' Converts the counts to volts and outputs the value
            AcquisitionControl.PutSingleValue(ChannelNumber, Gain, _lastSingleReading)
        End Set
    End Property

#End Region

End Class

Imports System.ComponentModel
''' <summary>
''' Analog output control over the inherited Subsystem. Open prepares the digital-to-analog
''' subsystem, and values are then written either as raw codes through SingleReading or as volts
''' through SingleVoltage, always on the inherited ChannelNumber and Gain.
''' </summary>
<Description("Open Layers Easy Analog Output - Windows Forms Custom Control")> _
Public Class AnalogOutput

  Inherits Subsystem

#Region " COMPONENT FACTORY "

#Region " COMPONENT MODEL "

      Public Sub New()
          MyBase.New()

          'This call is required by the Windows Form Designer.
          InitializeComponent()

          'Add any initialization after the InitializeComponent() call.

      End Sub

#End Region

#End Region

      ''' <summary>Opens the specified board.</summary>
      ''' <param name="boardName">The string board Name.</param>
      Public Function Open(ByVal boardName As String) As Boolean

          ' A missing name throws before any board is touched, so a False result means the base
          ' open itself failed.
          If boardName Is Nothing OrElse boardName.Length = 0 Then
              Throw New System.InvalidOperationException("Failed opening a board because the board name was not specified.")
          End If

          ' The subsystem type and element are set only after a successful base open. IsOpen
          ' decides the return value either way.
          If MyBase.Open(boardName) Then

              ' set the subsystem type
              Me.AcquisitionControl.SubSysType = SubsystemType.DigitalToAnalog

              ' set default subsystem element
              Me.AcquisitionControl.SubSysElement = 0

          End If

          Return Me.IsOpen

      End Function


      ''' <summary>
      ''' Holds the last volts passed to SingleVoltage. It stays 0 until then, and writing
      ''' SingleReading directly never updates it.
      ''' </summary>
      Private _lastSingleVoltage As Single
      ''' <summary>Returns the last single voltage.</summary>
      <Browsable(False)> _
      Public ReadOnly Property LastSingleVoltage() As Single
          Get
              Return Me._lastSingleVoltage
          End Get
      End Property

      ''' <summary>Outputs a single reading to the specified channel and gain.</summary>
      Public WriteOnly Property SingleReading() As Integer
          Set(ByVal Value As Integer)
              ' The code is cached before output, so the inherited _lastSingleReading shows the
              ' last value sent on the current ChannelNumber and Gain.
              Me._lastSingleReading = Value
              Me.AcquisitionControl.PutSingleValue(Me.ChannelNumber, Me.Gain, Me._lastSingleReading)
          End Set
      End Property

      ''' <summary>Outputs a single voltage to the specified channel and gain.</summary>
      Public WriteOnly Property SingleVoltage() As Single
          Set(ByVal Value As Single)
              Me._lastSingleVoltage = Value
              ' The inherited ToReading turns volts into a code, which is then sent through
              ' SingleReading, so one voltage write updates both cached values.
              Me.SingleReading = Me.ToReading(Me._lastSingleVoltage)
          End Set
      End Property

  End Class

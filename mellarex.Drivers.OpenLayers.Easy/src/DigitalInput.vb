Imports System.ComponentModel
''' <summary>
''' Digital input control over the inherited Subsystem. Open, then Configure, prepare what
''' SingleReading uses: Open sets the digital-input type, element 0, channel 0 and gain 1, and
''' Configure applies single-value dataflow through Config.
''' </summary>
<Description("Open Layers Easy Digital Input - Windows Forms Custom Control")> _
Public Class DigitalInput
  Inherits Subsystem

#Region " COMPONENT FACTORY "

#Region " COMPONENT MODEL "

      ''' <summary>
      ''' InitializeComponent only creates the components container that the designer Dispose
      ''' later releases.
      ''' </summary>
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

          ' A null or empty name throws InvalidOperationException before the base class is
          ' called, so Open never returns False for that case.
          If boardName Is Nothing OrElse boardName.Length = 0 Then
              Throw New System.InvalidOperationException("Failed opening a board because the board name was not specified.")
          End If

          ' The defaults below are written only after a successful base open. Either way, the
          ' result is whatever IsOpen reports.
          If MyBase.Open(boardName) Then

              ' set the gain to 1
              Me.Gain = 1.0

              ' set the channel to 0
              Me.ChannelNumber = 0

              ' set the subsystem type
              Me.AcquisitionControl.SubSysType = SubsystemType.DigitalInput

              ' set default subsystem element
              Me.AcquisitionControl.SubSysElement = 0

          End If

          Return Me.IsOpen

      End Function

      ''' <summary>
      ''' Set the digital channels parameters for a single read. 
      ''' </summary>
      Public Sub Configure()

          ' sets the element
          Me.AcquisitionControl.SubSysElement = 0

          ' Set the dataflow
          Me.AcquisitionControl.DataFlow = Dataflow.SingleValue

          ' config the subsystem
          Me.AcquisitionControl.Config()

      End Sub

      ''' <summary>Returns a single reading from the specified channel and gain.</summary>
      <Browsable(False)> _
      Public ReadOnly Property SingleReading() As Integer
          Get
              ' Every get performs a new hardware read on the current ChannelNumber and Gain and
              ' stores it in the inherited _lastSingleReading. Browsable(False) keeps the
              ' property grid from showing it, so the grid never triggers this read.
              Me._lastSingleReading = Me.AcquisitionControl.GetSingleValue(Me.ChannelNumber, Me.Gain)
              Return Me._lastSingleReading
          End Get
      End Property

  End Class

Imports System.Threading
Imports mellarex.Drivers.OpenLayers.Easy

''' <summary>
''' The board control's interop path: the AxDTAcq32 wrapper (AxDTAcq32Lib) on the simulated board, with
''' the buffers of the driver library as mellarex.Drivers.OpenLayers.Easy allocates and reads them. The simulated board reads
''' SRE_SIMULATED_BOARD, so the tests that set it share one collection and run one at a time.
''' </summary>
<Collection("Simulated board")>
Public Class BoardInteropTests

    ''' <summary>
    ''' A filled buffer reaches the wrapper's BufferDone handlers through the sink the wrapper
    ''' connects itself (CreateSink, its event multicaster, RaiseOnBufferDone); with no buffer
    ''' left the operation ends with QueueDone; the done buffer comes back from Queue holding the
    ''' voltage the setting gives the channel.
    ''' </summary>
    <Fact>
    Public Sub BufferDoneAndQueueDoneReachTheWrapperThroughItsOwnSink()
        Dim setting As String = Environment.GetEnvironmentVariable("SRE_SIMULATED_BOARD")
        Environment.SetEnvironmentVariable("SRE_SIMULATED_BOARD", "boards=1;ch0=2.5,0,0,0")
        Try
            Using control As New AxDTAcq32Lib.AxDTAcq32
                CType(control, ComponentModel.ISupportInitialize).BeginInit()
                CType(control, ComponentModel.ISupportInitialize).EndInit()
                Dim buffersDone As Integer
                Dim queueDone As New ManualResetEvent(False)
                AddHandler control.BufferDone, Sub() Interlocked.Increment(buffersDone)
                AddHandler control.QueueDone, Sub() queueDone.Set()
                control.Board = "SimBoard0"
                control.ListSize = 1
                control.set_ChannelList(0, 0)
                control.Frequency = 1000
                Dim buffer As Integer = Manager.AllocateBuffer(50)
                control.Queue = buffer
                control.Config()
                control.Start()

                Assert.True(queueDone.WaitOne(5000))
                Assert.Equal(1, buffersDone)
                Assert.Equal(buffer, control.Queue)
                Assert.Equal(0, control.Queue)
                Dim data(49) As Short
                Assert.Equal(50, Manager.FetchData(buffer, 50, data))
                Assert.Equal(2.5, Manager.ToVoltage(data(49) And &HFFFF, control.Encoding, control.MinRange, control.MaxRange, control.Resolution), 3)
                Manager.FreeBuffer(buffer)
            End Using
        Finally
            Environment.SetEnvironmentVariable("SRE_SIMULATED_BOARD", setting)
        End Try
    End Sub

End Class

Namespace Processes

    ''' <summary> Adds TimeSpan Timer functionality. </summary>
    ''' <remarks>
    ''' Could not replace TickCount because it
    ''' turn around every 49 days.
    ''' </remarks>
    Public Class TimeSpanner : Implements IDisposable
        ' Support for IDisposable implementation.
        Private disposed As Boolean

#Region " CONSTRUCTION & CLEANUP "

        ''' <summary> Required Class Destructor. </summary>
        ''' <remarks> </remarks>
        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            ' this code cleans up this class and all base classes
            ' all that is left for the object to be destroyed by garbage collection
            Dispose(True)
        End Sub

        ''' <summary> Disposes the object. </summary>
        ''' <param name="disposing"> True if the object is being disposed. </param>
        ''' <remarks> </remarks>
        Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
            ' Holds no unmanaged resources, so disposing only records the state and suppresses
            ' finalization, and repeated calls do nothing.
            If Not Me.disposed Then
                ' run dispose code here for dispose = true
                If disposing Then
                    ' prevent finalize from being called since already disposed
                    GC.SuppressFinalize(Me)
                End If
                Me.disposed = True
            End If
        End Sub

        ''' <summary> Default constructor. </summary>
        ''' <remarks> </remarks>
        Public Sub New()
            ' Until a StartCountdown overload runs, the start time is DateTime's default, so
            ' ElapsedTime is huge and CountedDown is already True.
            MyBase.New()
        End Sub

#End Region

#Region " COUNTDOWN CLOCK "

        ''' <summary> Starts countdown clock. </summary>
        ''' <remarks> </remarks>
        Public Sub StartCountdown()
            ' Restarts from now with the current Duration, which stays zero unless set, so
            ' CountedDown becomes True almost at once.
            Me._startTime = DateTime.Now
        End Sub

        ''' <summary> Starts countdown clock. </summary>
        ''' <param name="duration"> Specifies the time span that this class will use to determine if the
        '''   clock has run out. </param>
        ''' <remarks> </remarks>
        Public Sub StartCountdown(ByVal duration As TimeSpan)
            Me.Duration = duration
            Me._startTime = DateTime.Now
        End Sub

        ''' <summary> Starts countdown clock. </summary>
        ''' <param name="duration"> Specifies the time span (in seconds) that this class
        '''   will use to determine if the clock has run out. </param>
        ''' <remarks> </remarks>
        Public Sub StartCountdown(ByVal duration As Double)
            ' For example, 1.5 gives a duration of 1500 ms, and a negative value gives a countdown
            ' that has already expired.
            Me.Duration = TimeSpan.FromSeconds(duration)
            Me._startTime = DateTime.Now
        End Sub

        ''' <summary> Returns True upon expiration of the duration. </summary>
        ''' <remarks> </remarks>
        Public Function CountedDown() As Boolean
            ' The countdown has expired once the elapsed time equals or passes the duration, which
            ' happens immediately when the duration is zero.
            Return TimeSpan.Compare(Me.ElapsedTime, Me._duration) >= 0
        End Function

#End Region

#Region " AWAIT TIME SPAN "

        ''' <summary>
        ''' Awaits for a wait time <paramref name="waitTimeSpan">time span</paramref>.  
        ''' The sleep time <paramref name="sleepTimeSpan"/> is the minimum time between activations 
        ''' of other windows events.   
        ''' </summary>
        ''' <param name="waitTimeSpan">The total time delay.</param>
        ''' <param name="sleepTimeSpan">The sampling time delay.  Must be between 
        ''' 1 ms and 1/10th of the total delay.
        ''' Typically at least one millisecond.
        ''' Use delay no less than 20 ms to prevent the application from activating events 
        ''' too often.</param>
        Public Function AwaitTimeSpan(ByVal waitTimeSpan As TimeSpan, _
                                    ByVal sleepTimeSpan As TimeSpan) As TimeSpan

            ' Reuses this instance's own countdown, replacing any Duration and start time set by
            ' an earlier StartCountdown call.
            Me.Duration = waitTimeSpan
            Me.StartCountdown()
            ' The wait is split into sample periods with DoEvents between them only when it is
            ' longer than the sample period; otherwise the thread spins without processing window
            ' messages.
            If waitTimeSpan.CompareTo(sleepTimeSpan) > 0 Then

                ' A second TimeSpanner times each sample period, so this instance keeps the
                ' overall countdown.
                Dim sleepTimer As TimeSpanner = New TimeSpanner()
                sleepTimer.Duration = sleepTimeSpan

                Do
                    ' Each pass spins the CPU until the sample period expires and then lets the
                    ' message loop run; for example, a 1 s wait with 20 ms samples gives about 50
                    ' DoEvents calls.
                    sleepTimer.StartCountdown()
                    Do
                        ' Do Nothing
                    Loop Until sleepTimer.CountedDown
                    ' DoEvents lets queued window messages and their handlers run on this thread
                    ' before the overall countdown is checked again.
                    Application.DoEvents()
                Loop Until Me.CountedDown
            Else
                Do
                    ' Do Nothing
                Loop Until Me.CountedDown
            End If

            ' Returns the measured elapsed time, which is at least the requested wait and can
            ' exceed it by up to one sample period plus the time DoEvents took.
            Return Me.ElapsedTime

        End Function

        ''' <summary>
        ''' Awaits for a wait time <paramref name="waitSeconds">time span</paramref>.  
        ''' The sleep time <paramref name="sleepSeconds"/> is the minimum time between activations 
        ''' of other windows events.   
        ''' </summary>
        ''' <param name="waitSeconds">The total time delay in seconds.</param>
        ''' <param name="sleepSeconds">The sampling time delay in seconds.  Must be between 
        ''' 1 ms and 1/10th of the total delay.
        ''' Typically at least one millisecond.
        ''' Use delay no less than 20 ms to prevent the application from activating events 
        ''' too often.</param>
        Public Function AwaitTimeSpan(ByVal waitSeconds As Double, _
                                    ByVal sleepSeconds As Double) As Double
            ' Converts both values with TimeSpan.FromSeconds and returns the elapsed time in
            ' seconds.
            Return Me.AwaitTimeSpan(TimeSpan.FromSeconds(waitSeconds), TimeSpan.FromSeconds(sleepSeconds)).TotalSeconds
        End Function

        ''' <summary>Awaits for a wait time 
        ''' <paramref name="waitTimeSpan">time span</paramref>.  
        ''' </summary>
        ''' <param name="waitTimeSpan">The total time delay. Sample rate of 20 ms is set by default.  Use
        ''' AwaitTimeSpan* methods to set custom sampling time. 
        ''' </param>
        Public Function AwaitTimeSpan(ByVal waitTimeSpan As TimeSpan) As TimeSpan
            ' For example, a 15 ms wait is not longer than the 20 ms sample, so it spins without
            ' calling DoEvents.
            Return AwaitTimeSpan(waitTimeSpan, TimeSpan.FromSeconds(0.02))
        End Function

        ''' <summary>Awaits for a wait time 
        ''' <paramref name="waitSeconds">time span in seconds</paramref>.  
        ''' </summary>
        ''' <param name="waitSeconds">The total time delay in seconds. The sample rate is the lesser of 20 ms
        ''' and a tenth of the total delay. 
        ''' Use
        ''' AwaitTimeSpan* methods to set custom sampling time.
        ''' </param>
        Public Function AwaitTimeSpan(ByVal waitSeconds As Double) As Double
            ' For example, a 1 s wait samples every 20 ms and a 0.1 s wait every 10 ms; zero or
            ' negative waits return at once, because the sample is not shorter than the wait and
            ' the countdown has already expired.
            Return AwaitTimeSpan(TimeSpan.FromSeconds(waitSeconds), TimeSpan.FromSeconds(Math.Min(0.02, 0.1 * waitSeconds))).TotalSeconds
        End Function
#End Region

#Region " PROPERTIES "

        ''' <summary>
        ''' Zero by default, so a countdown started without a duration expires immediately.
        ''' </summary>
        Private _duration As TimeSpan = New TimeSpan(0L)

        ''' <summary>Get or set the duration of the countdown clock.
        ''' </summary>
        Public Property Duration() As TimeSpan
            Get
                Return Me._duration
            End Get
            Set(ByVal value As TimeSpan)
                Me._duration = value
            End Set
        End Property

        ''' <summary> Returns the time elapsed since the countdown started. </summary>
        ''' <remarks> </remarks>
        Public ReadOnly Property ElapsedTime() As TimeSpan
            Get
                ' Computed on every read as the tick difference between DateTime.Now and the
                ' stored start time.
                Return TimeSpan.FromTicks(DateTime.Now.Ticks - Me._startTime.Ticks)
            End Get
        End Property

        ''' <summary>
        ''' Set only by the StartCountdown overloads, including the one that AwaitTimeSpan calls.
        ''' </summary>
        Private _startTime As DateTime

        ''' <summary>Gets the start time.
        ''' </summary>
        Public ReadOnly Property StartTime() As DateTime
            Get
                Return Me._startTime
            End Get
        End Property

#End Region

    End Class

End Namespace

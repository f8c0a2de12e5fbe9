Imports System.Diagnostics

#Region " TAPER WINDOW TYPE "

#End Region

#Region " TAPER WINDOW BASE CLASS "

''' <summary>
''' Defines a Taper wndow base component upon which different numerical taper window can be created.
''' </summary>
Public MustInherit Class TaperWindow
    Implements IDisposable

#Region " CONSTRUCTORS and DESTRUCTORS "

    ''' <summary>
    ''' Constructs a window of a specific type
    ''' </summary>
    Protected Sub New(ByVal windowType As TaperWindowType)
        ' The window type is fixed here and is exposed only through the read-only WindowType
        ' property. VB name matching ignores case, so this assigns the _WindowType field
        ' declared below.
        _windowType = windowType
    End Sub

#Region " IDisposable Support "

    ' To detect redundant calls
    Private disposed As Boolean

    ''' <summary>
    ''' Disposes of the resources (other than memory) used by the 
    ''' <see cref="Window">window</see>.
    ''' </summary>
    ''' <remarks>
    ''' Call <see cref="Dispose">Dispose</see> when you are finished using the 
    ''' <see cref="Window">window</see>.  The <see cref="Dispose">Dispose</see> method
    ''' leaves the <see cref="Window">window</see> in an unusable state.  
    ''' After calling <see cref="Dispose">Dispose</see>, you must release all 
    ''' references to the <see cref="Window">window</see> so the memory used by the 
    ''' <see cref="Window">window</see> can be reclaimed by garbage collection.
    ''' </remarks>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Passing True releases managed state. In a derived window the override runs first and
        ' then reaches this class's Dispose(Boolean) through its Finally block.
        Dispose(True)
    End Sub

    ''' <summary>
    ''' Disposes the resources used by this instance of the
    ''' <see cref="Window">window</see>.
    ''' <see cref="Dispose">Dispose</see> passing true in <paramref name="disposing" />.
    ''' </summary>
    ''' <param name="disposing">
    ''' True if called from the <see cref="Dispose">Dispose</see> method; 
    ''' false if called from the Finalize method.
    ''' </param>
    ''' <remarks>
    ''' Dispose(Boolean) executes in two distinct scenarios.
    ''' If disposing equals true, the method has been called directly
    ''' or indirectly by the user's code, and managed and unmanaged resources
    ''' can be disposed.
    ''' If disposing equals false, the method has been called by the 
    ''' runtime from inside the finalizer, and you should not reference (access) 
    ''' other managed objects, as they already have been garbage collected.
    ''' If disposing equals false, only unmanaged resources should be disposed.
    ''' </remarks>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' The flag makes repeat calls do nothing, so this level clears its state at most once.
        If Not Me.disposed Then
            ' If disposing equals true, dispose all managed 
            ' and unmanaged resources.
            If disposing Then

                ' Dropping the array reference leaves Amplitudes returning Nothing after
                ' disposal. The element count and the stored power keep their values.
                _Amplitudes = Nothing

                '  Call suppress finalize in case a descendant implements a finalizer.
                GC.SuppressFinalize(Me)
            End If


        End If
        ' The flag is set whether or not disposing is True.
        Me.disposed = True
    End Sub

#End Region

#End Region

#Region " PROPERTIES AND METHODS "

    ''' <summary>
    ''' Create fills this with one value per time-series element. It is mirrored about the
    ''' centre, so only the left half is ever computed through Amplitude.
    ''' </summary>
    Private _Amplitudes() As Double
    ''' <summary>
    ''' Returns the array of taper window amplitudes.
    ''' </summary>
    Public Function Amplitudes() As Double()
        ' The stored array itself is returned, not a copy, so a caller writing into it changes
        ' the values Apply multiplies by.
        Return _Amplitudes
    End Function

    ''' <summary>
    ''' Returns the taper window amplitude for the specified element.
    ''' </summary>
    Public Overridable Function Amplitude(ByVal element As Integer) As Double
    End Function

    ''' <summary>
    ''' Mean square of the amplitudes, computed by Create and handed back by Apply and Power. It
    ''' is zero until the first Create.
    ''' </summary>
    Private _Power As Double
    ''' <summary>
    ''' Create the taper window for the length of the time series.  This is 
    ''' the overloaded method which creates the time series the same number of 
    ''' elements in the data array length.
    ''' </summary>
    ''' <param name="elementCount">Specifies the number of source time series elements.</param>
    ''' <remarks>Assures that the window has the proper length by recreating the 
    ''' array if the lengths are different.  Use +Create(ElementCount As Integer) 
    ''' where <c>ElementCount>(=DataArray.Length*2)</c> to create zero padded
    ''' Fourier transforms.
    ''' </remarks>
    Public Function Create(ByVal elementCount As Integer) As Double

        ' Counts below 2 are rejected. The derived ElementCount setters divide by the count
        ' minus one, so a count of 1 would give an infinite phase step.
        If elementCount < 2 Then
            Throw New ArgumentOutOfRangeException("elementCount", elementCount, _
                "Must be greater than 1")
        End If

        ' A repeat call with the current count returns the stored power without recomputing
        ' anything. The count starts at zero and zero is rejected above, so the first valid
        ' call always builds the window.
        If Me.ElementCount = elementCount Then

            ' The window already exists.
            Return _Power

        Else

            ' Create the window
            Me.ElementCount = elementCount

            ' create the amplitude window
            ReDim Me._Amplitudes(elementCount - 1)

            ' The count was assigned through the overridable property before this point, so
            ' the derived setter has already updated the BasePhase that Amplitude reads. The
            ' two indices start at 0 and n-1 and walk toward each other.
            Dim leftIndex As Integer = Me._Amplitudes.GetLowerBound(0)
            Dim rightIndex As Integer = Me._Amplitudes.GetUpperBound(0)

            ' Only the left half is summed here. The right half's share is added by doubling
            ' after the loop.
            Dim power As Double = 0
            Dim A As Double

            ' Do...Loop While runs the body at least once, so a two-element window still
            ' computes element 0 and copies it to element 1. For 5 elements the pairs are
            ' (0,4) and (1,3), leaving index 2 for the odd case. For 4 elements the pairs are
            ' (0,3) and (1,2).
            Do

                ' calculate the window for both sides.
                A = Me.Amplitude(leftIndex)
                ' Each left-half amplitude is squared once here and counted for its mirror by
                ' the doubling below.
                power += A * A
                Me._Amplitudes(leftIndex) = A
                ' The mirror copy relies on Amplitude(k) equalling Amplitude(n-1-k). The
                ' derived formulas give this because their phase covers a full cosine period,
                ' or the range 0 to 2, over n-1 steps.
                Me._Amplitudes(rightIndex) = A

                ' repeat the loop till passing the half point.
                leftIndex += 1
                rightIndex -= 1

            Loop While leftIndex < rightIndex

            ' Double the power
            power += power

            ' Add the middle point when elementCount is odd
            ' Role played by the last point seems to be important
            ' in the resulting power of the signal.
            If elementCount Mod 2 = 1 Then
                ' After the loop leftIndex equals rightIndex, the centre index (n-1)/2, which
                ' is computed and counted once without doubling. For a 3-element Hanning
                ' window the loop gives A(0)=0, doubling keeps 0, the centre adds A(1)=1, and
                ' the power is 1/3.
                A = Me.Amplitude(leftIndex)
                power += A * A
                Me._Amplitudes(leftIndex) = A
            End If

            ' Set In the taper power 
            Me._Power = power / elementCount

            ' return the taper power
            Return Me._Power

        End If

    End Function

    ''' <summary>
    ''' Acts the taper window on a double Time Series Array and normalizes the window in 
    ''' accordance with the requirement, preserving the total energy.
    ''' </summary>
    ''' <param name="timeSeries">An array to apply to the taper window.</param>
    ''' <remarks><para>
    ''' Taper window after normalization preserves the total energy since
    ''' a taper window is always smaller than unity.
    ''' </para><para>
    ''' The array length of the <paramref name="timeSeries">source</paramref>
    ''' array and this window must be the same.</para>
    ''' </remarks>
    Public Function Apply(ByVal timeSeries() As Double) As Double

        ' A null or empty series returns 0 and leaves the window and its cached state
        ' untouched.
        If timeSeries Is Nothing OrElse timeSeries.Length = 0 Then Return 0

        ' if the array length is different from the windowArray, resize the window.
        If Me._ElementCount <> timeSeries.Length Then

            ' Rebuilding through Create updates the amplitudes, the count and the stored
            ' power. A one-element series makes Create throw ArgumentOutOfRangeException. The
            ' returned power is not kept because _Power is read at the end.
            Me.Create(timeSeries.Length)

        End If

        Dim i As Integer
        ' After the length check the count equals the array length, so every sample is
        ' multiplied by its amplitude. Samples are scaled by the amplitudes only, and the
        ' power is returned rather than applied.
        For i = 0 To Me._ElementCount - 1
            ' Apply the window onto the target array and normalize the window 
            ' so that it preserves the power (variance) of the target array.
            timeSeries(i) *= Me._Amplitudes(i)
        Next i

        ' Return the original power of this window.
        Return Me._Power

    End Function

    ''' <summary>
    ''' Acts the taper window on a Single Time Series Array and normalizes the window in 
    ''' accordance with the requirement, preserving the total energy.
    ''' </summary>
    ''' <param name="timeSeries">An array to apply to the taper window.</param>
    ''' <remarks><para>
    ''' Taper window after normalization preserves the total energy since
    ''' a taper window is always smaller than unity.
    ''' </para><para>
    ''' The array length of the <paramref name="timeSeries">source</paramref>
    ''' array and this window must be the same.</para>
    ''' </remarks>
    Public Function Apply(ByVal timeSeries() As Single) As Single

        ' Same flow as the Double overload. Each product is computed in Double and narrowed to
        ' Single when stored back.
        If timeSeries Is Nothing OrElse timeSeries.Length = 0 Then Return 0

        ' if the array length is different from the windowArray, resize the window.
        If Me._ElementCount <> timeSeries.Length Then

            Me.Create(timeSeries.Length)

        End If

        Dim i As Integer
        ' The loop bound equals the array length once the window has been resized above.
        For i = 0 To Me._ElementCount - 1
            ' Apply the window onto the target array and normalize the window 
            ' so that it preserves the power (variance) of the target array.
            timeSeries(i) = CSng(timeSeries(i) * Me._Amplitudes(i))
        Next i

        ' Return the original power of this window.
        Return CSng(Me._Power)

    End Function

    ''' <summary>
    ''' Phase step per element, set by each derived ElementCount setter. Amplitude multiplies it
    ''' by the element index.
    ''' </summary>
    Private _BasePhase As Double
    Protected Property BasePhase() As Double
        Get
            Return Me._BasePhase
        End Get
        Set(ByVal Value As Double)
            Me._BasePhase = Value
        End Set
    End Property

    ''' <summary>
    ''' Always equal to the element count, since the ElementCount setter writes both fields.
    ''' </summary>
    Private _TimeSeriesLength As Integer
    ''' <summary>
    ''' Returns the length of the time series used to construct the taper window.
    ''' </summary>
    Public ReadOnly Property TimeSeriesLength() As Integer
        Get
            Return Me._TimeSeriesLength
        End Get
    End Property

    Private _ElementCount As Integer
    ''' <summary>
    ''' Overridable so that a derived window recomputes BasePhase whenever the count changes.
    ''' Create assigns it through Me, so the override runs before any Amplitude call.
    ''' </summary>
    Protected Overridable Property ElementCount() As Integer
        Get
            Return Me._ElementCount
        End Get
        Set(ByVal Value As Integer)
            Me._ElementCount = Value
            Me._TimeSeriesLength = Value
        End Set
    End Property


    ''' <summary>
    ''' Returns the taper power as a fraction between zero and one.
    ''' </summary>
    Public ReadOnly Property Power() As Double
        Get
            ' Create divides the summed squares by the element count. For windows whose
            ' amplitudes lie between zero and one, this value also lies between zero and one.
            Return Me._Power
        End Get
    End Property

    Private _WindowType As TaperWindowType
    Public ReadOnly Property WindowType() As TaperWindowType
        Get
            Return Me._WindowType
        End Get
    End Property

#End Region

End Class

#End Region

#Region " TAPER WINDOWS "

''' <summary>
''' Creates a <see remarks="Bartlett Window">taper windows</see> 
''' </summary>
Public Class BartlettTaperWindow
    Inherits TaperWindow

#Region " CONSTRUCTORS and DESTRUCTORS "

    ''' <summary>
    ''' Constructs a window of a specific type
    ''' </summary>
    Public Sub New()
        ' Passes the Bartlett tag, which the base stores for WindowType.
        MyBase.New(TaperWindowType.Bartlett)
    End Sub

#Region " IDisposable Support "

    ' To detect redundant calls
    Private disposed As Boolean

    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over this method rather than into it.
    ''' </summary>
    <Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' This class keeps its own disposed flag, separate from the base flag. The Finally
        ' block calls the base Dispose(Boolean) on every call, even a repeat one, and the base
        ' guard stops that from clearing anything twice.
        Try
            If Not Me.disposed Then

                ' If disposing equals true, dispose all managed 
                ' and unmanaged resources.
                If disposing Then

                    '  Call suppress finalize in case a descendant implements a finalizer.
                    GC.SuppressFinalize(Me)
                End If

            End If
            Me.disposed = True
        Finally

            ' MyBase.Dispose(disposing) must occur as the last statement.
            MyBase.Dispose(disposing)

        End Try
    End Sub

#End Region

#End Region

#Region " PROPERTIES AND METHODS "

    Private Const a0 As Double = 0.42
    Private Const a1 As Double = 0.5
    Private Const a2 As Double = 0.08
    Private Const a3 As Double = 0.0

    Protected Overrides Property ElementCount() As Integer
        Get
            Return MyBase.ElementCount
        End Get
        Set(ByVal Value As Integer)
            MyBase.ElementCount = Value
            ' A step of 2/(n-1) makes BasePhase*element run from 0 at the first element to 2
            ' at the last. For n=5 the step is 0.5.
            Me.BasePhase = 2 / Convert.ToDouble(Value - 1)
        End Set
    End Property

    ' Returns the taper window amplitude at the given element 
    Public Overrides Function Amplitude(ByVal element As Integer) As Double

        ' This gives a triangle that is 0 at both ends and 1 where BasePhase*element equals 1.
        ' For n=5 the amplitudes are 0, 0.5, 1, 0.5, 0, and Create gives power
        ' ((0+0.25)*2+1)/5 = 0.3.
        Return 1.0 - Math.Abs(Me.BasePhase * element - 1.0)

    End Function

#End Region

End Class

''' <summary>
''' Creates a <see remarks="Blackman Window">taper windows</see> 
''' </summary>
Public Class BlackmanTaperWindow
    Inherits TaperWindow

#Region " CONSTRUCTORS and DESTRUCTORS "

    ''' <summary>
    ''' Constructs a window of a specific type
    ''' </summary>
    Public Sub New()
        ' Passes the Blackman tag to the base.
        MyBase.New(TaperWindowType.Blackman)
    End Sub

#Region " IDisposable Support "

    ' To detect redundant calls
    Private disposed As Boolean

    <Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' As in every derived window, the Finally block always passes on to the base, which
        ' releases the amplitude array.
        Try
            If Not Me.disposed Then

                ' If disposing equals true, dispose all managed 
                ' and unmanaged resources.
                If disposing Then

                    '  Call suppress finalize in case a descendant implements a finalizer.
                    GC.SuppressFinalize(Me)
                End If

            End If
            Me.disposed = True
        Finally

            ' MyBase.Dispose(disposing) must occur as the last statement.
            MyBase.Dispose(disposing)

        End Try
    End Sub

#End Region

#End Region

#Region " PROPERTIES AND METHODS "

    ''' <summary>
    ''' These are the cosine-sum weights used by Amplitude. At the ends both cosines are 1,
    ''' giving 0.42-0.5+0.08 = 0. At the centre cos θ is -1 and cos 2θ is 1, giving
    ''' 0.42+0.5+0.08 = 1.
    ''' </summary>
    Private Const a0 As Double = 0.42
    Private Const a1 As Double = 0.5
    Private Const a2 As Double = 0.08
    Private Const a3 As Double = 0.0

    Protected Overrides Property ElementCount() As Integer
        Get
            Return MyBase.ElementCount
        End Get
        Set(ByVal Value As Integer)
            MyBase.ElementCount = Value
            ' A step of 2π/(n-1) makes the cosine argument cover one full period from the
            ' first element to the last, so both ends get the same value.
            Me.BasePhase = 2 * Math.PI / Convert.ToDouble(Value - 1)
        End Set
    End Property

    ' Returns the taper window amplitude at the given element 
    Public Overrides Function Amplitude(ByVal element As Integer) As Double

        ' calculate window elements
        Dim x1 As Double = Math.Cos(Me.BasePhase * element)
        ' The double-angle identity gives cos 2θ from cos θ without a second Cos call.
        Dim x2 As Double = 2 * x1 * x1 - 1.0

        ' return the window value
        Return (a0 - (a1 * x1) + (a2 * x2))

    End Function

#End Region

End Class

''' <summary>
''' Creates a <see remarks="Cosine Window">taper windows</see> 
''' </summary>
Public Class CosineTaperWindow
    Inherits TaperWindow

#Region " CONSTRUCTORS and DESTRUCTORS "

    ''' <summary>
    ''' Constructs a window of a specific type
    ''' </summary>
    Public Sub New()
        ' Passes the Cosine tag. The default coefficients below match the Blackman window with
        ' A3 zero, so the amplitudes are the same until a coefficient changes.
        MyBase.New(TaperWindowType.Cosine)
    End Sub

#Region " IDisposable Support "

    ' To detect redundant calls
    Private disposed As Boolean

    <Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Same disposal chain: the local flag first, then always the base in Finally.
        Try
            If Not Me.disposed Then

                ' If disposing equals true, dispose all managed 
                ' and unmanaged resources.
                If disposing Then

                    '  Call suppress finalize in case a descendant implements a finalizer.
                    GC.SuppressFinalize(Me)
                End If

            End If
            Me.disposed = True
        Finally

            ' MyBase.Dispose(disposing) must occur as the last statement.
            MyBase.Dispose(disposing)

        End Try
    End Sub

#End Region

#End Region

#Region " PROPERTIES AND METHODS "

    ''' <summary>
    ''' Amplitude reads the coefficients on every call. Changing a coefficient rebuilds a
    ''' window already built by Create, so its amplitudes and power follow the new value.
    ''' </summary>
    Private _A0 As Double = 0.42
    Public Property A0() As Double
        Get
            Return Me._A0
        End Get
        Set(ByVal Value As Double)
            Me._A0 = Value
            Me.Rebuild()
        End Set
    End Property

    Private _A1 As Double = 0.5
    Public Property A1() As Double
        Get
            Return Me._A1
        End Get
        Set(ByVal Value As Double)
            Me._A1 = Value
            Me.Rebuild()
        End Set
    End Property

    Private _A2 As Double = 0.08
    Public Property A2() As Double
        Get
            Return Me._A2
        End Get
        Set(ByVal Value As Double)
            Me._A2 = Value
            Me.Rebuild()
        End Set
    End Property

    Private _A3 As Double = 0.0
    Public Property A3() As Double
        Get
            Return Me._A3
        End Get
        Set(ByVal Value As Double)
            Me._A3 = Value
            Me.Rebuild()
        End Set
    End Property

    ' Recomputes the amplitudes and power of a window that has already been built.
    Private Sub Rebuild()
        Dim count As Integer = MyBase.ElementCount
        If count > 1 Then
            MyBase.ElementCount = 0
            Me.Create(count)
        End If
    End Sub

    Protected Overrides Property ElementCount() As Integer
        Get
            Return MyBase.ElementCount
        End Get
        Set(ByVal Value As Integer)
            MyBase.ElementCount = Value
            ' Same full-period phase step as the Blackman window.
            Me.BasePhase = 2 * Math.PI / Convert.ToDouble(Value - 1)
        End Set
    End Property

    ' Returns the taper window amplitude at the given element 
    Public Overrides Function Amplitude(ByVal element As Integer) As Double

        ' calculate window elements
        Dim x1 As Double = Math.Cos(Me.BasePhase * element)
        ' cos 2θ from the double-angle identity.
        Dim x2 As Double = 2 * x1 * x1 - 1.0
        ' cos 3θ written as cos θ times (2 cos 2θ - 1), which equals 4cos³θ - 3cos θ, so the
        ' A3 term needs no further Cos call.
        Dim x3 As Double = x1 * (2 * x2 - 1.0)

        ' return the window value
        Return (Me._A0 - (Me._A1 * x1) + (Me._A2 * x2) - (Me._A3 * x3))

    End Function
#End Region

End Class

''' <summary>
''' Creates a <see remarks="Hamming Window">taper windows</see> 
''' </summary>
Public Class HammingTaperWindow
    Inherits TaperWindow

#Region " CONSTRUCTORS and DESTRUCTORS "

    ''' <summary>
    ''' Constructs a window of a specific type
    ''' </summary>
    Public Sub New()
        ' Passes the Hamming tag to the base.
        MyBase.New(TaperWindowType.Hamming)
    End Sub

#Region " IDisposable Support "

    ' To detect redundant calls
    Private disposed As Boolean

    <Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposal follows the same local-flag-then-base order.
        Try
            If Not Me.disposed Then

                ' If disposing equals true, dispose all managed 
                ' and unmanaged resources.
                If disposing Then

                    '  Call suppress finalize in case a descendant implements a finalizer.
                    GC.SuppressFinalize(Me)
                End If

            End If
            Me.disposed = True
        Finally

            ' MyBase.Dispose(disposing) must occur as the last statement.
            MyBase.Dispose(disposing)

        End Try
    End Sub

#End Region

#End Region

#Region " PROPERTIES AND METHODS "

    ''' <summary>
    ''' With 0.54 and 0.46 the amplitude is 0.54-0.46 = 0.08 at both ends rather than zero, and
    ''' 0.54+0.46 = 1 at the centre.
    ''' </summary>
    Private Const a0 As Double = 0.54
    Private Const a1 As Double = 0.46

    Protected Overrides Property ElementCount() As Integer
        Get
            Return MyBase.ElementCount
        End Get
        Set(ByVal Value As Integer)
            MyBase.ElementCount = Value
            Me.BasePhase = 2 * Math.PI / Convert.ToDouble(Value - 1)
        End Set
    End Property

    ' Returns the taper window amplitude at the given element 
    Public Overrides Function Amplitude(ByVal element As Integer) As Double

        ' For n=5 the step is π/2, so elements 0, 1 and 2 give cosines 1, 0 and -1, and
        ' amplitudes 0.08, 0.54 and 1.0. Create mirrors elements 3 and 4.
        Dim x As Double = Math.Cos(Me.BasePhase * element)

        Return (a0 - (a1 * x))

    End Function
#End Region

End Class

''' <summary>
''' Creates a <see remarks="Hanning Window">taper windows</see> 
''' </summary>
Public Class HanningTaperWindow
    Inherits TaperWindow

#Region " CONSTRUCTORS and DESTRUCTORS "

    ''' <summary>
    ''' Constructs a window of a specific type
    ''' </summary>
    Public Sub New()
        ' Passes the Hanning tag to the base.
        MyBase.New(TaperWindowType.Hanning)
    End Sub

#Region " IDisposable Support "

    ' To detect redundant calls
    Private disposed As Boolean

    <Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposal follows the same local-flag-then-base order.
        Try
            If Not Me.disposed Then

                ' If disposing equals true, dispose all managed 
                ' and unmanaged resources.
                If disposing Then

                    '  Call suppress finalize in case a descendant implements a finalizer.
                    GC.SuppressFinalize(Me)
                End If

            End If
            Me.disposed = True
        Finally

            ' MyBase.Dispose(disposing) must occur as the last statement.
            MyBase.Dispose(disposing)

        End Try
    End Sub

#End Region

#End Region

#Region " PROPERTIES AND METHODS "

    ''' <summary>
    ''' Equal coefficients take the amplitude from 0 at both ends to 1 at the centre.
    ''' </summary>
    Private Const a0 As Double = 0.5
    Private Const a1 As Double = 0.5

    Protected Overrides Property ElementCount() As Integer
        Get
            Return MyBase.ElementCount
        End Get
        Set(ByVal Value As Integer)
            MyBase.ElementCount = Value
            ' One full cosine period over n-1 intervals, as in the other cosine windows.
            Me.BasePhase = 2 * Math.PI / Convert.ToDouble(Value - 1)
        End Set
    End Property

    ' Returns the taper window amplitude at the given element 
    Public Overrides Function Amplitude(ByVal element As Integer) As Double
        ' For n=3 the step is π, giving amplitudes 0, 1, 0 and a Create power of 1/3.
        Return ( _
            a0 _
            - (a1 * Math.Cos(Me.BasePhase * element)) _
            )
    End Function

#End Region

End Class

#End Region

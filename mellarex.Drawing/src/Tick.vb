#Region " X TICK CLASS "

'--------------------------------------------------------------------------------
' Tick.vb
'
' Encapsulates the attributes and methods used to define and draw the ticks 
' of an axis. Each axis contains two tick objects (a major tick and a minor 
' tick object).
'--------------------------------------------------------------------------------

Option Strict On
Option Explicit On 

Imports System
Imports System.Drawing

#Region " TICKS "
''' <summary>
''' Specifies the attributes of the <see cref="Axis">axis</see>
''' <see cref="Tick">tick</see>.
''' </summary>
Public Class Tick
    Implements System.ICloneable, System.IDisposable

#Region " TICK INTERVAL "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the hourly interval
    ''' </summary>
    ''' <param name="hour">Specifies the hour</param>
    ''' -----------------------------------------------------------------------------
    Public Shared Function SelectHourSpacing(ByVal hour As Double) As Double
        ' Picks a whole-hour step from a rough hour count. The value is floored first; above 12
        ' becomes 24, above 6 becomes 12, above 3 becomes 6, and 1 to 3 pass through. E.g., 7.9
        ' floors to 7 and yields 12, while 4.8 floors to 4 and yields 6.
        hour = Math.Floor(hour)
        If hour > 12 Then
            Return 24.0
        ElseIf hour > 6 Then
            Return 12.0
        ElseIf hour > 3 Then
            Return 6.0
        Else
            ' Inputs under one hour, such as 0.4, are raised to the smallest step of 1.
            If hour < 1 Then
                SelectHourSpacing = 1
            Else
                SelectHourSpacing = hour
            End If
        End If
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the minute interval
    ''' </summary>
    ''' <param name="minute">Specifies the minutes</param>
    ''' -----------------------------------------------------------------------------
    Public Shared Function SelectMinuteSpacing(ByVal minute As Double) As Double
        ' Uses the same banding as the hour version but with 30, 15 and 5 minute steps; e.g., 4.7
        ' floors to 4, which exceeds 1, so 5 minutes is chosen.
        minute = Math.Floor(minute)
        If minute > 15 Then
            Return 30.0
        ElseIf minute > 5 Then
            Return 15.0
        ElseIf minute > 1 Then
            Return 5.0
        Else
            ' After the floor only 1 or smaller values reach here, and anything under 1 becomes 1.
            If minute < 1 Then
                SelectMinuteSpacing = 1
            Else
                SelectMinuteSpacing = minute
            End If
        End If
    End Function
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the monthly interval
    ''' </summary>
    ''' <param name="month">Specifies the month</param>
    ''' -----------------------------------------------------------------------------
    Public Shared Function SelectMonthSpacing(ByVal month As Double) As Double
        ' Floored months above 6 become 12 and above 3 become 6; floored values of 3 or less come
        ' back unchanged, e.g., 2.9 gives 2.
        month = Math.Floor(month)
        If month > 6 Then
            Return 12.0
        ElseIf month > 3 Then
            Return 6.0
        Else
            Return month
        End If
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the seconds interval.
    ''' </summary>
    ''' <param name="second">Specifies the seconds</param>
    ''' -----------------------------------------------------------------------------
    Public Shared Function SelectSecondSpacing(ByVal second As Double) As Double
        ' Mirrors the minute banding: above 15 gives 30, above 5 gives 15, above 1 gives 5. E.g.,
        ' 12.3 floors to 12 and yields 15.
        second = Math.Floor(second)
        If second > 15 Then
            Return 30.0
        ElseIf second > 5 Then
            Return 15.0
        ElseIf second > 1.0 Then
            Return 5.0
        Else
            If second < 1 Then
                SelectSecondSpacing = 1
            Else
                SelectSecondSpacing = second
            End If
        End If
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Determines the standard tick interval spacing.
    ''' </summary>
    ''' <param name="spacing">Specifies the preliminary tick spacing</param>
    ''' -----------------------------------------------------------------------------
    Public Shared Function SelectStandardSpacing(ByVal spacing As Double) As Double

        ' When called from getSpacing the argument lies between 1 and 10. Flooring it first means
        ' the fractional thresholds act on integers: 8 and 9 give 10, 3 to 7 give 5, 2 gives 2 and
        ' 1 gives 1. E.g., 2.9 floors to 2, so the step is 2 rather than 5.
        spacing = Math.Floor(spacing)

        If spacing > 7.5 Then
            Return 10.0
        ElseIf spacing > 2.5 Then
            Return 5.0
        ElseIf spacing > 1.5 Then
            Return 2.0
        Else
            Return 1.0
        End If

    End Function

#End Region

#Region " CONSTRUCTOR, CLONE, AND DISPOSE "

    ''' <summary>
    ''' Constructs a new instance of the <see cref="Tick">tick</see>.
    ''' </summary>
    ''' <param name="major">Determines whether this is a major or minor tick.</param>
    Public Sub New(ByVal major As Boolean)
        ' Default setup is delegated to onInstantiate, which loads either the major or the minor
        ' tick defaults.
        MyBase.New()
        Me.onInstantiate(major)
    End Sub

    ''' <summary>
    ''' Copy constructor.  This is used over New to provide a proper inheritance
    ''' of derived objects.
    ''' </summary>
    ''' <param name="model"></param>
    Public Sub New(ByVal model As Tick)

        ' Starts from the defaults of the model's major or minor kind, then overwrites the
        ' appearance and spacing settings below. Computed state such as counts, values, locations
        ' and origin starts fresh. _isBottom keeps its default and _scaleFormat is left unset, so
        ' reading ScaleFormat yields the default format.
        Me.New(model._isMajor)

        Me._autoSpacing = model._autoSpacing
        Me._inside = model._inside
        Me._isTop = model._isTop
        Me._isOutside = model._isOutside
        Me._visible = model._visible
        Me._lineColor = model._lineColor
        Me._lineWidth = model._lineWidth
        Me._length = model._length
        Me._spacing = model._spacing
        Me._timeIntervalType = model._timeIntervalType

    End Sub

    ''' <summary>Releases the unmanaged resources used by the 
    ''' <see cref="Tick">Tick</see> and optionally releases the managed 
    ''' resources.</summary>
    ''' <param name="disposing">Presently not used.  Reserved for children classes.</param>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' Only marks the object as disposed; the flag makes repeated calls do nothing, and
        ' SuppressFinalize runs only on the public Dispose path.
        If Not Me.disposed Then
            If disposing Then GC.SuppressFinalize(Me)
            Me.disposed = True
        End If
    End Sub

    ''' <summary>Clears this object to its blank/initial state.</summary>
    Public Overloads Sub Dispose() Implements System.IDisposable.Dispose
        ' Public entry point; it passes True so that finalization is suppressed.
        Me.Dispose(True)
    End Sub

    ''' <summary>
    ''' Set once by Dispose(Boolean) so that later calls have no effect.
    ''' </summary>
    Private disposed As Boolean
    ''' <summary>Clones this object to a new object of this class.</summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' ICloneable support goes through Copy, which uses the copy constructor.
        Return Me.Copy()
    End Function

    ''' <summary>Returns a copy of this <see cref="Tick">tick</see>.</summary>
    Public Function Copy() As Tick
        ' The new Tick carries the settings but none of the computed tick values or locations.
        Return New Tick(Me)
    End Function

#End Region

#Region " DRAWING "

    ''' <summary>Draws a tick on the mark line.</summary>
    ''' <remarks>The left side of the tick is positioned over the point.</remarks>
    ''' <param name="graphicsDevice">Specifies the graphics surface to draw.</param>
    ''' <param name="tickPen">Specifies the pen use to draw the tick.</param>
    ''' <param name="x">Specifies the X coordinate.</param>
    ''' <param name="transformedArea">Specifies the rectangle holding the transformed area.</param>
    ''' <param name="tickSize">Specifies the tick size.</param>
    Private Sub Draw(ByVal graphicsDevice As System.Drawing.Graphics, ByVal tickPen As System.Drawing.Pen, _
                      ByVal x As Single, ByVal transformedArea As RectangleF, _
                      ByVal tickSize As Single)

        ' Hidden ticks draw nothing, even when an argument is missing, because the visibility
        ' check comes before the null check.
        If Not Me._visible Then
            Return
        End If

        If graphicsDevice Is Nothing Then
            Throw New ArgumentNullException("graphicsDevice")
        End If

        ' Axis-line ticks are drawn relative to y = 0 in the coordinate system currently set on
        ' graphicsDevice. Outside extends to +tickSize and inside to -tickSize; with both set, one
        ' line spans both sides. E.g., tickSize 5 with both flags draws from y = -5 to y = 5.
        If Me._inside OrElse Me._isOutside Then

            Dim y0 As Single = 0
            Dim y1 As Single = 0
            If Me._isOutside Then
                y1 = tickSize
            End If

            If Me._inside Then
                y0 = -tickSize
            End If

            'The tick is drawn above the 0 axis
            graphicsDevice.DrawLine(tickPen, x, y0, x, y1)

        End If

        ' Top border ticks start at transformedArea.Top and extend by +tickSize.
        If Me._isTop Then
            'Top X axis border
            Dim y0 As Single = transformedArea.Top
            graphicsDevice.DrawLine(tickPen, x, y0, x, y0 + tickSize)
        End If

        ' Bottom border ticks start at transformedArea.Bottom and extend by -tickSize, toward the
        ' top edge, so top and bottom ticks point toward each other.
        If Me._isBottom Then
            'Bottom X axis border
            Dim y0 As Single = transformedArea.Bottom
            graphicsDevice.DrawLine(tickPen, x, y0, x, y0 - tickSize)
        End If

    End Sub
    ''' <summary>Draws the tick.</summary>
    ''' <param name="graphicsDevice">Specifies the graphics surface to draw.</param>
    ''' <param name="axis">Specifies the axis to which this tick belongs.</param>
    ''' <param name="scaleFactor">Specifies the scaleFactor used in drawing the tick</param>
    ''' <remarks>Calculates the screen coordinates then draws the tick in the 
    ''' defined pen</remarks>
    Public Sub Draw(ByVal graphicsDevice As System.Drawing.Graphics, ByVal axis As Axis, _
     ByVal scaleFactor As Double)

        ' A hidden tick skips the argument checks and draws nothing.
        If Not Me._visible Then
            Return
        End If

        If axis Is Nothing Then
            Throw New ArgumentNullException("axis")
        End If

        If graphicsDevice Is Nothing Then
            Throw New ArgumentNullException("graphicsDevice")
        End If

        If axis Is Nothing Then
            Throw New ArgumentNullException("axis")
        End If

        ' The pixel length is worked out once from scaleFactor and shared by every tick in the
        ' loop.
        Dim tickSize As Single = Me.getScaledLength(scaleFactor)
        ' One pen with this tick's color and width is built per call and used for every tick line.
        Using tickPen As New Pen(Me._lineColor, Me._lineWidth)
        Dim i As Integer
        ' Only the first _validTickCount locations are drawn, so layout must have run first. For
        ' minor and strip chart ticks SetLocations sets that count; for other major ticks
        ' SetValues sets it. Any later slots in _locations are ignored.
        For i = 0 To Me._validTickCount - 1
            ' Each tick is drawn at its X location by the private overload, which handles the
            ' axis-line and border placements.
            Draw(graphicsDevice, tickPen, Me._locations(i), axis.TransformedArea, tickSize)
        Next
        End Using

    End Sub

#End Region '/ DRAWING 

#Region " TICK SPACING "

    ''' <summary>
    ''' Returns the calendar date closest to the specified date value that is
    ''' an even multiple of the time spacing.  
    ''' (Even dates are defines as dates with no time element for times with a 
    ''' date interval and even hours, minutes, or seconds for spacing intervals 
    ''' with these units.)
    ''' </summary>
    ''' <param name="dateValue">Specifies the date value.</param>
    ''' <param name="direction">Specifies the rounding direction: 0 rounds down, 1 rounds up.</param>
    Friend Function getEvenDateSpacing(ByVal dateValue As Double, ByVal direction As Integer) As Double

        ' The date is broken into calendar parts so that the parts finer than the interval can be
        ' zeroed and the interval's own part bumped.
        Dim year As Int32, month As Int32, dayOfMonth As Int32
        Dim hourOfDay As Int32, minuteOfHour As Int32, secondOfMinute As Int32
        Dim millisecond As Int32

        JulianDate.ToCalendarDate(dateValue, year, month, dayOfMonth, hourOfDay, minuteOfHour, secondOfMinute, millisecond)

        ' make sure direction is 0 or 1
        If direction < 0 Then direction = 0
        ' Each branch zeroes everything finer than the tick interval and adds direction to the
        ' interval's own part. When rounding up, a date already on a boundary is returned
        ' unchanged. E.g., 14:25:10 with Hour gives 14:00:00 for direction 0 and 15:00:00 for
        ' direction 1, while exactly 15:00:00 with direction 1 stays 15:00:00.
        Select Case Me._timeIntervalType
            Case JulianDate.IntervalType.Year
                If direction = 1 AndAlso month = 1 AndAlso dayOfMonth = 1 AndAlso _
                  hourOfDay = 0 AndAlso minuteOfHour = 0 AndAlso secondOfMinute = 0 Then
                    ' return the same date since it is an even date. 
                    Return dateValue
                Else
                    ' if direction = 0 round down else round up
                    Return JulianDate.FromArbitraryCalendarDate(year + direction, 1, 1, 0, 0, 0, 0)
                End If
            ' month + direction can become 13 when rounding up from December; the value is handed
            ' to FromArbitraryCalendarDate as is.
            Case JulianDate.IntervalType.Month
                If direction = 1 AndAlso dayOfMonth = 1 AndAlso _
                   hourOfDay = 0 AndAlso minuteOfHour = 0 AndAlso secondOfMinute = 0 Then
                    ' return the same date since it is an even date. 
                    Return dateValue
                Else
                    ' if direction = 0 round down; if = 1 round up
                    Return JulianDate.FromArbitraryCalendarDate(year, month + direction, 1, 0, 0, 0, 0)
                End If
            ' dayOfMonth + direction can pass the month's last day; it too goes to
            ' FromArbitraryCalendarDate unchanged.
            Case JulianDate.IntervalType.Day
                If direction = 1 AndAlso hourOfDay = 0 AndAlso _
                   minuteOfHour = 0 AndAlso secondOfMinute = 0 Then
                    ' return the same date since it is an even date. 
                    Return dateValue
                Else
                    ' if direction = 0 round down else round up
                    Return JulianDate.FromArbitraryCalendarDate(year, month, dayOfMonth + direction, 0, 0, 0, 0)
                End If
            Case JulianDate.IntervalType.Hour
                If direction = 1 AndAlso _
                   minuteOfHour = 0 AndAlso secondOfMinute = 0 Then
                    ' return the same date since it is an even date. 
                    Return dateValue
                Else
                    ' if direction = 0 round down else round up
                    Return JulianDate.FromArbitraryCalendarDate(year, month, dayOfMonth, hourOfDay + direction, 0, 0, 0)
                End If
            Case JulianDate.IntervalType.Minute
                If direction = 1 AndAlso secondOfMinute = 0 Then
                    ' return the same date since it is an even date. 
                    Return dateValue
                Else
                    ' if direction = 0 round down else round up
                    Return JulianDate.FromArbitraryCalendarDate(year, month, dayOfMonth, hourOfDay, minuteOfHour + direction, 0, 0)
                End If
            ' Seconds have no boundary check: milliseconds are dropped and direction is added to
            ' the second. Interval types not listed here reach End Function and return 0.
            Case JulianDate.IntervalType.Second
                Return JulianDate.FromArbitraryCalendarDate(year, month, dayOfMonth, hourOfDay, minuteOfHour, secondOfMinute + direction, 0)
        End Select

    End Function

    ''' <summary>
    ''' Returns the date value of the first major tick.
    ''' </summary>
    ''' <param name="axis">The <see cref="Axis">axis</see> for which the locations are calculated.</param>
    ''' <remarks>
    ''' Both the date and time scales are broken down into their components 
    ''' values and round at the next <see cref="JulianDate.IntervalType">component</see>.
    ''' </remarks>
    ''' <example>
    ''' <code>   
    ''' Dim firstMajorTickValue as Double = AxisClass.Major.TickClass.FirstMajorTickValue(axis)
    ''' </code>
    ''' </example>
    Private Function getFirstMajorTickValue(ByVal axis As Axis) As Double

        If axis Is Nothing Then
            Throw New ArgumentNullException("axis")
        End If

        ' The result is an axis value for Date, Linear and StripChart scales, the ceiling of a
        ' base-10 log for Log, and an ordinal for Text. Unlisted scale types fall through and
        ' return 0.
        Select Case axis.CoordinateScale.Type
            Case CoordinateScaleType.Date
                ' The first major tick value is obtained by first rounding up
                ' the axes value to the next even tick time.  To do this, the 
                ' axes value is broken down into its component values and then
                ' 1 is added to the component of the tick time interval
                ' followed by an even-interval adjustment if the multiply is
                ' greater than 1.  For days, 1 is added if the number of 
                ' hours minutes and seconds is greater than 0.
                ' For example, if the minimum value is 12/11/2000 12:01:00 
                ' and the major tick time interval is minutes by 10 minutes
                ' the minimum is converted to Year=2000, Month=12, 
                ' Day=11, Hour = 12, Minute=01, Second = 00. the minute component
                ' is rounded up to the next 10 minutes, e.g., minute = 10.

                Dim year As Integer
                Dim month As Integer, day As Integer
                Dim hour As Integer, minute As Integer, second As Integer
                Dim millisecond As Integer
                ' Min is split into calendar parts; the truncation and the round-up below work on
                ' these parts.
                JulianDate.ToCalendarDate(axis.Min.Value, year, month, day, hour, minute, second, millisecond)

                ' set values less than the time spacing interval
                Select Case Me._timeIntervalType
                    ' Each case truncates to the start of the current interval unit. E.g., Min
                    ' 2000-12-11 12:01:30 becomes 12:01:00 with Minute, and 2000-12-11 00:00:00
                    ' with Day.
                    Case JulianDate.IntervalType.Year
                        month = 1
                        day = 1
                        hour = 0
                        minute = 0
                        second = 0
                    Case JulianDate.IntervalType.Month
                        day = 1
                        hour = 0
                        minute = 0
                        second = 0
                    Case JulianDate.IntervalType.Day
                        hour = 0
                        minute = 0
                        second = 0
                    Case JulianDate.IntervalType.Hour
                        minute = 0
                        second = 0
                    Case JulianDate.IntervalType.Minute
                        second = 0
                    Case JulianDate.IntervalType.Second
                        ' keep the seconds
                End Select

                ' do not readjust:
                ' return the same value if the date is on even tick.
                ' Always round up.  
                Dim value As Double = JulianDate.FromArbitraryCalendarDate(year, month, day, hour, minute, second, 0)
                ' Truncation can only move the date down, so when it falls below Min the interval
                ' part is bumped by one unit. E.g., Min 12:01:30 with Minute becomes 12:02:00,
                ' while a Min already on a boundary such as 12:01:00 is returned as is. The bump
                ' is one unit, not one spacing.
                If value < axis.Min.Value Then
                    Select Case Me._timeIntervalType
                        Case JulianDate.IntervalType.Year
                            year += 1
                        Case JulianDate.IntervalType.Month
                            month += 1
                        Case JulianDate.IntervalType.Day
                            day += 1
                        Case JulianDate.IntervalType.Hour
                            hour += 1
                        Case JulianDate.IntervalType.Minute
                            minute += 1
                        Case JulianDate.IntervalType.Second
                            second += 1
                    End Select
                    ' Bumped parts can overflow, e.g. month 13 or minute 60; they are passed to
                    ' FromArbitraryCalendarDate unchanged.
                    value = JulianDate.FromArbitraryCalendarDate(year, month, day, hour, minute, second, 0)
                End If
                Return value

            ' Math.Round uses banker's rounding and picks the nearest multiple, which may lie
            ' below Min. E.g., Min 3.2 with spacing 2 gives Round(1.6) = 2, so 4; Min 2.9 gives
            ' Round(1.45) = 1, so 2. SetValues stores only values that pass its range check.
            Case CoordinateScaleType.Linear, CoordinateScaleType.StripChart
                ' for linear charts, the first tick is 
                ' rounded to the spacing.
                Return (Me._spacing * Math.Round(axis.Min.Value / Me._spacing))

            ' The small subtraction keeps an exact power of ten, whose log may come out a hair
            ' above the integer, from moving up a decade. E.g., Min 100 gives 2 and Min 150 gives
            ' Ceiling(2.18) = 3.
            Case CoordinateScaleType.Log
                ' the first tick is rounded to the respective bin
                ' is rounded down to the respective bin
                Return Math.Ceiling(Scale.SafeLogBase10(axis.Min.Value) - 0.00000001)

            ' Text axes number their labels from 1.
            Case CoordinateScaleType.Text
                Return 1

        End Select

    End Function

    ''' <summary>
    ''' Returns how many minor steps the axis Min lies from firstMajorTickValue; the result is
    ''' negative when Min lies below the first major tick. SetOtherLocations steps forward from this
    ''' ordinal and skips negative ones. Unlisted scale types return 0.
    ''' </summary>
    Private Shared Function getFirstMinorTickOrdinal(ByVal axis As Axis, ByVal firstMajorTickValue As Double) As Integer

        If axis Is Nothing Then
            Throw New ArgumentNullException("axis")
        End If

        Select Case axis.CoordinateScale.Type

            Case CoordinateScaleType.Date

                ' minor tick interval for the min value and round the result down.
                Dim dateDifference As Double = axis.Min.Value - firstMajorTickValue
                ' The day difference is converted to whole units of the major tick's interval,
                ' with years taken as 365 days and months as 28, then floored. E.g., Min half a
                ' day before the first major tick with an Hour interval gives Floor(-0.5 * 24) =
                ' -12.
                Select Case axis.MajorTick.TimeIntervalType
                    Case JulianDate.IntervalType.Year
                        Return System.Convert.ToInt32(Math.Floor(dateDifference / 365))
                    Case JulianDate.IntervalType.Month
                        Return System.Convert.ToInt32(Math.Floor(dateDifference / 28))
                    Case JulianDate.IntervalType.Day
                        Return System.Convert.ToInt32(Math.Floor(dateDifference))
                    Case JulianDate.IntervalType.Hour
                        Return System.Convert.ToInt32(Math.Floor(dateDifference * 24))
                    Case JulianDate.IntervalType.Minute
                        Return System.Convert.ToInt32(Math.Floor(dateDifference * 1440))
                    Case JulianDate.IntervalType.Second
                        Return System.Convert.ToInt32(Math.Floor(dateDifference * 86400))
                End Select

            Case CoordinateScaleType.Linear, CoordinateScaleType.StripChart

                ' determine the integer number of minor ticks between the first major 
                ' tick value and the axis Minimum
                Dim value As Double = axis.Min.Value
                ' E.g., Min 3.2, first major tick 4 and minor spacing 0.5 give Floor(-1.6) = -2.
                Dim count As Integer = System.Convert.ToInt32(Math.Floor((value - firstMajorTickValue) / axis.MinorTick.Spacing))
                Return count

            Case CoordinateScaleType.Text   ' in case it is...
                Return 0

            ' Log walks start at ordinal -9, and getMinorTickValue cycles its multiplier every 9
            ' ordinals.
            Case CoordinateScaleType.Log
                ' 0 is the first minor tick
                Return -9

        End Select

    End Function

    ''' <summary>
    ''' Returns the spacing for date axis such that the number of ticks 
    ''' approximates the <see cref="Axis.MajorTick.TargetTickCount">target tick spacing count</see>.
    ''' </summary>
    ''' <param name="axis">The <see cref="Axis">axis</see> for which the locations are calculated.</param>
    ''' <param name="targetSpacingCount">Specifies the count to space the ticks.</param>
    ''' <remarks>The algorithm automatically steps the tick marks by their interval. For
    ''' example, it will select 5, 10, or 15 minutes time spacing but values
    ''' at 30 or 45 minutes.</remarks>
    ''' <example>
    ''' <code>   
    ''' Dim tickSpacing As Double = AxisClass.Major.TickClass.MajorDateSpacing(axis, 10)
    ''' </code>
    ''' </example>
    Friend Function getMajorDateSpacing(ByVal axis As Axis, ByVal targetSpacingCount As Integer) As Double

        If axis Is Nothing Then
            Throw New ArgumentNullException("axis")
        End If

        ' The first band whose TickDefaults threshold the range exceeds, tested from widest to
        ' narrowest, fixes the interval type, label format and step. The range is in days, so
        ' spacingIncrement starts as days per tick; e.g., 2 days over 10 ticks is 0.2 days.
        Dim spacingIncrement As Double = axis.Range / targetSpacingCount
        ' sets the range
        Dim range As Double = axis.Range


        If range > TickDefaults.RangeYearYear Then

            Me._timeIntervalType = JulianDate.IntervalType.Year
            Me._scaleFormat = "&yyyy"
            ' Whole years per tick, never below 1: in this band, 3650 days over 10 ticks is 365
            ' days, giving 1.
            spacingIncrement = Math.Max(Math.Floor(spacingIncrement / 365), 1)

        ElseIf range > TickDefaults.RangeYearMonth Then

            Me._timeIntervalType = JulianDate.IntervalType.Year
            Me._scaleFormat = "&mmm-&yy"
            ' In this band and the other fixed bands the step is one unit of the chosen interval,
            ' whatever the target count.
            spacingIncrement = 1

        ElseIf range > TickDefaults.RangeMonthMonth Then

            Me._timeIntervalType = JulianDate.IntervalType.Month
            Me._scaleFormat = "&mmm-&yy"
            ' Months are taken as 30 days here: in this band, 900 days over 10 ticks is 90 days,
            ' giving 3 months.
            spacingIncrement = Math.Max(Math.Floor(spacingIncrement / 30), 1)

        ElseIf range > TickDefaults.RangeDayDay Then

            Me._timeIntervalType = JulianDate.IntervalType.Day
            ' Goes through the ScaleFormat setter, which stores the same field that the other
            ' bands assign directly.
            Me.ScaleFormat = "&d-&mmm"
            ' Whole days per tick, at least 1: in this band, 25 days over 10 ticks gives
            ' Floor(2.5) = 2.
            spacingIncrement = Math.Max(Math.Floor(spacingIncrement), 1)

        ElseIf range > TickDefaults.RangeDayHour Then

            Me._timeIntervalType = JulianDate.IntervalType.Day
            Me._scaleFormat = "&d-&mmm &hh:&nn"
            spacingIncrement = 1

        ElseIf range > TickDefaults.RangeHourHour Then

            Me._timeIntervalType = JulianDate.IntervalType.Hour
            Me._scaleFormat = "&hh:&nn"
            ' Days per tick are converted to hours and snapped: in this band, 2 days over 10 ticks
            ' is 4.8 hours, which floors to 4 and snaps to 6.
            spacingIncrement = SelectHourSpacing(spacingIncrement * 24)

        ElseIf range > TickDefaults.RangeHourMinute Then

            Me._timeIntervalType = JulianDate.IntervalType.Hour
            Me._scaleFormat = "&hh:&nn"
            spacingIncrement = 1

        ElseIf range > TickDefaults.RangeMinuteMinute Then

            Me._timeIntervalType = JulianDate.IntervalType.Minute
            Me._scaleFormat = "&hh:&nn"
            ' Converted to minutes and snapped: in this band, 0.05 days over 10 ticks is 7.2
            ' minutes, which becomes 15.
            spacingIncrement = SelectMinuteSpacing(spacingIncrement * 1440)

        ElseIf range > TickDefaults.RangeMinuteSecond Then

            Me._timeIntervalType = JulianDate.IntervalType.Minute
            Me._scaleFormat = "&nn:&ss"
            spacingIncrement = 1

        Else

            Me._timeIntervalType = JulianDate.IntervalType.Second
            Me._scaleFormat = "&nn:&ss"
            ' Converted to seconds and snapped: 0.001 days over 10 ticks is 8.64 seconds, which
            ' becomes 15.
            spacingIncrement = SelectSecondSpacing(spacingIncrement * 86400)

        End If

        ' The step is in units of _timeIntervalType, which this call has just set, not in days.
        ' getMajorTickValue passes both to JulianDate.Add as a pair.
        Return spacingIncrement

    End Function

    ''' <summary>
    ''' Returns the tick count for the given axis.
    ''' </summary>
    ''' <param name="axis">The <see cref="Axis">axis</see> for which the locations are calculated.</param>
    ''' <remarks>The tick count references the major tick spacing.  Thus, this 
    ''' referencing needs to be taken account for in the minor tick count.</remarks>
    Private Function getTickCount(ByVal axis As Axis) As Integer
        If axis Is Nothing Then
            Throw New ArgumentNullException("axis")
        End If

        ' Date counts come from calendar parts, and the other scales use the axis range and
        ' spacing. The result sizes _values and _locations; unlisted scale types return 0.
        Select Case axis.CoordinateScale.Type

            Case CoordinateScaleType.Date

                Dim range As Double = axis.Range

                Dim minYear As Integer, minMonth As Integer, minDay As Integer
                Dim minHour As Integer, minMinute As Integer, minSecond As Integer
                Dim minMillisecond As Integer
                JulianDate.ToCalendarDate(axis.Min.Value, minYear, minMonth, minDay, minHour, minMinute, minSecond, minMillisecond)
                Dim maxYear As Integer, maxMonth As Integer, maxDay As Integer
                Dim maxHour As Integer, maxMinute As Integer, maxSecond As Integer
                Dim maxMillisecond As Integer
                JulianDate.ToCalendarDate(axis.Max.Value, maxYear, maxMonth, maxDay, maxHour, maxMinute, maxSecond, maxMillisecond)

                Select Case Me._timeIntervalType
                    Case JulianDate.IntervalType.Year
                        ' Counts the calendar years touched, inclusive, per spacing, with at least
                        ' 1: 2001 to 2010 with spacing 2 gives Floor(10 / 2) = 5.
                        Dim years As Integer = maxYear - minYear + 1
                        Return System.Math.Max(1, System.Convert.ToInt32(Math.Floor(years / Me._spacing)))
                    Case JulianDate.IntervalType.Month
                        ' Counts the months touched, inclusive, across year boundaries: Nov 2000
                        ' to Feb 2001 gives 2 - 11 + 12 + 1 = 4.
                        Dim months As Integer = maxMonth - minMonth + 12 * (maxYear - minYear) + 1
                        Return System.Math.Max(1, System.Convert.ToInt32(Math.Floor(months / Me._spacing)))
                    Case JulianDate.IntervalType.Day
                        ' The day range plus one, divided by the spacing: 9 days with spacing 2
                        ' gives Floor(5) = 5.
                        Return System.Math.Max(1, System.Convert.ToInt32(Math.Floor((range + 1) / Me._spacing)))
                    Case JulianDate.IntervalType.Hour
                        ' Hour, minute and second counts use the range in that unit plus one and
                        ' do not divide by _spacing; e.g., 0.5 days gives 13 hour ticks.
                        Return System.Math.Max(1, System.Convert.ToInt32(Math.Floor(range * 24 + 1)))
                    Case JulianDate.IntervalType.Minute
                        Return System.Math.Max(1, System.Convert.ToInt32(Math.Floor(range * 1440 + 1)))
                    Case JulianDate.IntervalType.Second
                        Return System.Math.Max(1, System.Convert.ToInt32(Math.Floor(range * 86400 + 1)))
                End Select

            Case CoordinateScaleType.Linear

                ' The range is rounded to two places beyond the tick's precision before dividing.
                ' The places are clamped to 0 to 15, the digits Math.Round accepts. E.g., range
                ' 10.0000000001 with spacing 2 rounds to 10, so Round(5) + 1 = 6 ticks, counting
                ' both ends.
                Dim places As Integer = Me.DecimalPlaces(axis) + 2
                If places < 0 Then places = 0
                If places > 15 Then places = 15
                Return System.Convert.ToInt32(Math.Round(Math.Round(axis.Range, places) / Me._spacing) + 1)

            Case CoordinateScaleType.Log
                ' Counts whole decades as the floor of log Max minus the ceiling of log Min, plus
                ' one: Min 1 and Max 1000 give 3 - 0 + 1 = 4. This case takes its places from
                ' axis.DecimalPlaces, not from the tick's DecimalPlaces.
                Dim places As Integer = axis.DecimalPlaces + 2
                If places < 0 Then places = 0
                If places > 15 Then places = 15
                Return System.Convert.ToInt32(Math.Floor(Scale.SafeLogBase10(Math.Round(axis.Max.Value, places)))) - _
                  System.Convert.ToInt32(Math.Ceiling(Scale.SafeLogBase10(Math.Round(axis.Min.Value, places)))) + 1

            Case CoordinateScaleType.StripChart
                ' Strip charts have a fixed count, one more than the defaults' spacing count, so
                ' that both ends get a tick.
                If Me._isMajor Then
                    Return MajorTickDefaults.TimeSeriesSpacingCount + 1
                Else
                    Return MinorTickDefaults.TimeSeriesSpacingCount + 1
                End If

            Case CoordinateScaleType.Text
                ' Without text labels a Text axis falls back to 10 ticks; otherwise there is one
                ' tick per label.
                If axis.TickLabels.TextLabels() Is Nothing Then
                    Return 10
                End If
                Return axis.TickLabels.TextLabels().Length

        End Select

    End Function

    ''' <summary>
    ''' Returns the value for a major tick location.
    ''' </summary>
    ''' <param name="axis">The <see cref="Axis">axis</see> for which the locations are calculated.</param>
    ''' <param name="firstMajorTickValue">Specifies the value of the first major tick.</param>
    ''' <param name="tickItem">The zero based span index.</param>
    ''' <remarks>Returns the tick times for date-time plots.</remarks>
    ''' <example>
    ''' <code>   
    ''' Dim firstMajorTickValue as Double = AxisClass.Major.TickClass.FirstMajorTickValue(axis)
    ''' Dim majorTickLocation as Single = AxisClass.Major.TickClass.MajorTickLocation(axis, firstMajorTickValue, 0) 
    ''' </code>
    ''' </example>
    Private Function getMajorTickValue(ByVal axis As Axis, _
               ByVal firstMajorTickValue As Double, _
               ByVal tickItem As Integer) As Double

        If axis Is Nothing Then
            Throw New ArgumentNullException("axis")
        End If

        Select Case axis.CoordinateScale.Type

            Case CoordinateScaleType.Date

                ' Tick i is found by passing tickItem * _spacing units of _timeIntervalType to
                ' JulianDate.Add.
                Dim value As New JulianDate(firstMajorTickValue)
                Dim result As JulianDate = JulianDate.Add(value, tickItem * Me._spacing, Me._timeIntervalType)
                Return result.JulianDay

            Case CoordinateScaleType.Linear, CoordinateScaleType.StripChart, CoordinateScaleType.Text
                ' Ticks are evenly spaced: first tick 4 with spacing 2 gives 4, 6 and 8 for
                ' tickItem 0, 1 and 2.
                Return firstMajorTickValue + Me._spacing * tickItem

            Case CoordinateScaleType.Log
                ' Log ticks raise ten to the first exponent plus the step. Unlisted scales
                ' return 0.
                Return Math.Pow(10, firstMajorTickValue + tickItem)


        End Select

    End Function

#End Region

#Region " SPACING "

    ''' <summary>
    ''' Returns the spacing for date axis such that the number of ticks 
    ''' approximates the <see cref="Axis.MajorTick.TargetTickCount">target tick spacing count</see>.
    ''' </summary>
    ''' <param name="axis">The <see cref="Axis">axis</see> for which the locations are calculated.</param>
    ''' <param name="targetSpacingCount">Specifies the count to space the ticks.</param>
    ''' <example>
    ''' <code>   
    ''' Dim tickSpacing As Double = AxisClass.Major.TickClass.MinorDateSpacing(axis, 40)
    ''' </code>
    ''' </example>
    Friend Function getMinorDateSpacing(ByVal axis As Axis, ByVal targetSpacingCount As Integer) As Double

        If axis Is Nothing Then
            Throw New ArgumentNullException("axis")
        End If

        ' Minor steps come from the same range bands as getMajorDateSpacing, often with a finer
        ' interval type than the major tick. tickSpacing starts as the major step divided by the
        ' target count, and every band then replaces it.
        Dim majorSpacing As Double = axis.MajorTick.Spacing
        Dim tickSpacing As Double = majorSpacing / targetSpacingCount
        ' sets the range
        Dim range As Double = axis.Range

        If range > TickDefaults.RangeYearYear Then

            ' use duration in years with the major spacing
            Me._scaleFormat = "&yyyy"
            Me._timeIntervalType = JulianDate.IntervalType.Year

            ' A one-year major step gets quarter-year minor steps; larger steps are split by
            ' getSpacing, e.g., a 10-year major step over 5 targets gives 2 years.
            If majorSpacing = 1.0 Then
                tickSpacing = 0.25
            Else
                tickSpacing = getSpacing(majorSpacing, targetSpacingCount)
            End If

        ElseIf range > TickDefaults.RangeYearMonth Then

            Me._scaleFormat = "&mmm-&yy"
            Me._timeIntervalType = JulianDate.IntervalType.Month
            ' The range in days is divided by three times the target count and converted to months
            ' of 30 days before snapping. E.g., 1800 days with target 5 gives Ceiling(4) = 4,
            ' which snaps to 6.
            tickSpacing = SelectMonthSpacing(Math.Ceiling(range / (targetSpacingCount * 3) / 30))

        ElseIf range > TickDefaults.RangeMonthMonth Then

            Me._scaleFormat = "&mmm-&yy"
            Me._timeIntervalType = JulianDate.IntervalType.Month
            ' Fixed fractional steps such as 0.25 are in units of _timeIntervalType;
            ' SetOtherLocations converts them to days through GetDaysPerTimeInterval before
            ' comparing them with the major step.
            tickSpacing = 0.25

        ElseIf range > TickDefaults.RangeDayDay Then

            Me._scaleFormat = "&d-&mmm"
            Me._timeIntervalType = JulianDate.IntervalType.Day
            tickSpacing = 1.0

        ElseIf range > TickDefaults.RangeDayHour Then

            Me._scaleFormat = "&d-&mmm &hh:&nn"
            Me._timeIntervalType = JulianDate.IntervalType.Hour
            ' The range over three times the target, in hours, is rounded up, snapped and capped
            ' at 12. E.g., 1.5 days with target 5 gives 0.1 days, or 2.4 hours, with ceiling 3, so
            ' 3 hours.
            tickSpacing = SelectHourSpacing(Math.Ceiling(range / (targetSpacingCount * 3) * 24))
            tickSpacing = System.Math.Min(tickSpacing, 12)

        ElseIf range > TickDefaults.RangeHourHour Then

            Me._scaleFormat = "&hh:&nn"
            Me._timeIntervalType = JulianDate.IntervalType.Hour
            tickSpacing = 0.25

        ElseIf range > TickDefaults.RangeHourMinute Then

            Me._scaleFormat = "&hh:&nn"
            Me._timeIntervalType = JulianDate.IntervalType.Minute
            ' Same scheme in minutes: 0.2 days with target 5 gives 0.2 / 15 * 1440 = 19.2, with
            ' ceiling 20, which snaps to 30.
            tickSpacing = SelectMinuteSpacing(Math.Ceiling(range / (targetSpacingCount * 3) * 1440))

        ElseIf range > TickDefaults.RangeMinuteMinute Then

            Me._scaleFormat = "&hh:&nn"
            Me._timeIntervalType = JulianDate.IntervalType.Minute
            tickSpacing = 0.25

        ElseIf range > TickDefaults.RangeMinuteSecond Then

            Me._scaleFormat = "&nn:&ss"
            Me._timeIntervalType = JulianDate.IntervalType.Second
            ' Same scheme in seconds: 0.002 days with target 5 gives 11.52 seconds, with ceiling
            ' 12, which snaps to 15.
            tickSpacing = SelectSecondSpacing(Math.Ceiling(range / (targetSpacingCount * 3) * 86400))

        Else

            Me._scaleFormat = "&nn:&ss"
            Me._timeIntervalType = JulianDate.IntervalType.Second
            tickSpacing = 0.25

        End If

        ' Like the major version, this also overwrites _scaleFormat and _timeIntervalType, here on
        ' the minor tick.
        Return tickSpacing

    End Function

    ''' <summary>
    ''' Returns the value for the minor tick location.
    ''' </summary>
    ''' <param name="axis">The <see cref="Axis">axis</see> for which the locations are calculated.</param>
    ''' <param name="firstMajorTickValue">Specifies the value of the first major tick.</param>
    ''' <param name="tickItem">The zero based span index.</param>
    Private Function getMinorTickValue(ByVal axis As Axis, _
               ByVal firstMajorTickValue As Double, _
               ByVal tickItem As Integer) As Double

        If axis Is Nothing Then
            Throw New ArgumentNullException("axis")
        End If

        Select Case axis.CoordinateScale.Type

            Case CoordinateScaleType.Date

                ' Steps like getMajorTickValue but with the minor tick's own spacing and interval,
                ' counted from the first major tick.
                Dim value As New JulianDate(firstMajorTickValue)
                Dim result As JulianDate = JulianDate.Add(value, tickItem * Me._spacing, Me._timeIntervalType)
                Return result.JulianDay

            Case CoordinateScaleType.Linear, CoordinateScaleType.StripChart
                ' E.g., first major tick 4 and minor spacing 0.5 give 3.0 for tickItem -2 and 5.5
                ' for tickItem 3.
                Return firstMajorTickValue + Me._spacing * tickItem

            Case CoordinateScaleType.Log
                ' The factor 1 + (tickItem Mod 9) cycles through 1 to 9 as a non-negative tickItem
                ' advances.
                Return firstMajorTickValue * Math.Pow(10, Math.Floor(tickItem / 9)) * (1 + (((tickItem Mod 9) + 9) Mod 9))

        End Select

    End Function

    ''' <summary>
    ''' Returns the spacing for double precision axes such that the number of ticks 
    ''' approximates the <see cref="Axis.MajorTick.TargetTickCount">target tick spacing count</see>.
    ''' </summary>
    ''' <param name="range">Specifies the range for which the spacing is specified.</param>
    ''' <param name="targetSpacingCount">Specifies the target spacing count.</param>
    Private Shared Function getSpacing(ByVal range As Double, ByVal targetSpacingCount As Double) As Double

        ' This allows you to specify the number of ticks between major values in the area bewteen major values

        Dim preliminarySpacing As Double = range / targetSpacingCount
        'preliminary is broken up into a chunk of numbers (standard 
        'e.g. 2-4-5) and an order of magnitude which is 
        'computed next

        Dim orderOfMagnitude As Double = Math.Floor(Math.Log10(preliminarySpacing))
        ' The rough step is split into a power of ten and a mantissa between 1 and 10; the
        ' mantissa is snapped and scaled back. Range 37 over 10 gives 3.7, power 1, mantissa 3,
        ' step 5. Range 0.8 over 10 gives 0.08, power 0.01, mantissa 8, step 0.1.
        Dim power As Double = Math.Pow(10, orderOfMagnitude)
        Dim standardSpacing As Double = SelectStandardSpacing(preliminarySpacing / power)
        Return standardSpacing * power

    End Function
    ''' <summary>
    ''' Scale the tick length in pixels.
    ''' </summary>
    ''' <param name="scaleFactor">Specifies the scale factor.</param>
    Friend Function getScaledLength(ByVal scaleFactor As Double) As Single
        ' The length is scaled and half a unit is added before conversion; e.g., length 4 with
        ' factor 1.5 gives 6.5.
        Return Convert.ToSingle(Me._length * scaleFactor + 0.5)
    End Function

    ''' <summary>
    ''' Gets the location of the tick at the given tick item index.
    ''' </summary>
    ''' <param name="tickItem">Specifies the zero based index.</param>
    Friend Function getLocation(ByVal tickItem As Integer) As Single
        ' Reads a location filled by SetLocations; an index past the array's end throws
        ' IndexOutOfRangeException.
        Return Me._locations(tickItem)
    End Function

    ''' <summary>
    ''' Gets the value of the tick at the given tick item index.
    ''' </summary>
    ''' <param name="tickItem">Specifies the zero based index.</param>
    Friend Function getValue(ByVal tickItem As Integer) As Double
        ' Reads a value filled by SetValues; SetOtherLocations reads index 0 of the major tick to
        ' anchor the minor ticks.
        Return Me._values(tickItem)
    End Function

    ''' <summary>
    ''' Specifies the tick location for a strip chart.  
    ''' Only major ticks are visible.  Minor ticks are unit spacing.
    ''' </summary>
    ''' <param name="axis">The <see cref="Axis">axis</see> for which the locations are calculated.</param>
    Private Sub setStripChartLocations(ByVal axis As Axis)

        If axis Is Nothing Then
            Throw New ArgumentNullException("axis")
        End If

        ' Major ticks are laid out in whole screen units from _tickOrigin, and only this branch
        ' sets _validTickCount.
        If Me._isMajor Then

            ' this swaps the major and minor ticks
            Me.SetSpacing(axis)

            ' SetSpacing has just refreshed _spacing and _tickCount from the screen range, so the
            ' array matches the tick count.
            ReDim Me._locations(Me._tickCount - 1)   'start at 0
            ' The spacing is rounded to whole screen units, so every location is an integer.
            Dim tickSpacing As Integer = Convert.ToInt32(Me._spacing)
            ' A negative origin, whether reached through IncrementOrigin or set through
            ' TickOrigin, restarts one spacing in; e.g., spacing 100 resets the origin to 100.
            If Me._tickOrigin < 0 Then Me._tickOrigin = tickSpacing
            Dim tickLocation As Integer = Me._tickOrigin
            Me._validTickCount = 0
            Dim i As Integer
            ' Example: a screen range of 400 split into 4 gives spacing 100 and 5 ticks. With
            ' origin 100 the locations run from 100 to 500; 400 is below 400.5 but 500 is not, so
            ' _validTickCount ends at 4.
            For i = 0 To Me._tickCount - 1
                Me._locations(i) = tickLocation
                'the ticks are just transformed since all the minor ticks
                'are 0 and the major ticks are 0 through n-1 
                If tickLocation < axis.ScreenScaleRange.Range + 0.5 Then
                    Me._validTickCount = i + 1
                End If
                tickLocation += tickSpacing
            Next

        ElseIf Me._visible Then

            ' this handles the minor ticks
            Me.SetSpacing(axis)
            Dim tickSpacing As Integer = Convert.ToInt32(Me._spacing)
            ' Minor locations cover every minor step across the major spans, starting from this
            ' tick's own origin. With 5 major ticks and 5 minor ticks the upper bound is 4 * 4 + 1
            ' = 17, giving 18 slots.
            ReDim Me._locations((axis.MajorTick.TickCount - 1) * (Me._tickCount - 1) + 1)  'start at 0
            ' Same origin reset as for major ticks, but using the minor spacing.
            If Me._tickOrigin < 0 Then Me._tickOrigin = tickSpacing
            Dim tickLocation As Integer = Me._tickOrigin
            Dim i As Integer
            For i = 0 To Me._locations.Length - 1
                Me._locations(i) = tickLocation
                tickLocation += tickSpacing
            Next

        End If

    End Sub


    ''' <summary>
    ''' Specifies the tick location for other scales.
    ''' </summary>
    ''' <param name="axis">The <see cref="Axis">axis</see> for which the locations are calculated.</param>
    ''' <remarks>
    ''' Initially assumes that the <see cref="Axis.IsAutoScale">axis is autoscaled</see>.  
    ''' Then checks if the axis size has been set or autoscale turn off and 
    ''' the figures are resized as necessary.
    ''' </remarks>
    Private Sub SetOtherLocations(ByVal axis As Axis)

        If axis Is Nothing Then
            Throw New ArgumentNullException("axis")
        End If

        Dim major As Boolean = Me._isMajor
        Dim tickItem As Integer, value As Double
        ' Major ticks map each stored value to a screen position, so SetValues must already have
        ' filled _values for the same _tickCount.
        If major Then

            ReDim Me._locations(Me._tickCount - 1)   'start at 0

            ' simples
            For tickItem = 0 To Me._tickCount - 1
                ' axis.LocalTransform maps each value; Draw later uses only the first
                ' _validTickCount entries.
                Me._locations(tickItem) = axis.LocalTransform(Me._values(tickItem))
            Next

        Else
            ' to minimize mistakes, always set the locations to zero length
            ReDim Me._locations(-1)

            ' Hidden minor ticks keep the empty array. Visible ones are anchored on the major
            ' tick's first value, so the major tick's SetValues must run before this.
            If Me._visible Then
                Dim firstMajorTickValue As Double
                ' With no major ticks the anchor falls back to 0.
                If axis.MajorTick.TickCount > 0 Then
                    firstMajorTickValue = axis.MajorTick.getValue(0)
                Else
                    firstMajorTickValue = 0
                End If
                ' sets the range
                Dim majorSpacing As Double = axis.MajorTick.Spacing
                Dim minorSpacing As Double = Me._spacing
                With axis.CoordinateScale
                    If .IsDate Then
                        ' On date scales both steps are in units of their own interval types, so
                        ' both are converted to days through GetDaysPerTimeInterval before they
                        ' are compared.
                        majorSpacing = majorSpacing * JulianDate.GetDaysPerTimeInterval(axis.MajorTick.TimeIntervalType)
                        minorSpacing = minorSpacing * JulianDate.GetDaysPerTimeInterval(Me._timeIntervalType)
                    End If
                End With
                ' Minor ticks are laid out only on log scales or when their step is finer than the
                ' major step; otherwise the location array stays empty.
                With axis.CoordinateScale
                    ' for logs as well as if the minor spacing less than major
                    If .IsLog OrElse minorSpacing < majorSpacing Then
                        ' get the first tick
                        tickItem = getFirstMinorTickOrdinal(axis, firstMajorTickValue)
                        ' The walk starts at the ordinal of Min relative to the first major tick,
                        ' which may be negative.
                        value = getMinorTickValue(axis, firstMajorTickValue, tickItem)
                        ' The count is recomputed from the minor spacing and bounds both the array
                        ' and the walk; e.g., a linear range of 10 with minor spacing 0.5 gives
                        ' 21.
                        Me._tickCount = Me.getTickCount(axis)
                        ReDim Me._locations(Me._tickCount - 1)   'start at 0
                        ' Half a minor step is passed to Contains as the second argument of the
                        ' range test.
                        Dim halfSpacing As Double = Me._spacing / 2

                        ' collect all ticks that match the axis
                        Me._validTickCount = 0
                        ' The walk stops at the first value that fails the range test or when
                        ' tickItem reaches the count; negative ordinals are stepped over without
                        ' being stored. _validTickCount grows only for non-negative tickItem, so
                        ' it never exceeds tickItem and every write stays within the _tickCount
                        ' slots.
                        Do While axis.UserScaleRange.Contains(value, halfSpacing) AndAlso tickItem < Me._tickCount
                            If tickItem >= 0 Then
                                Me._locations(Me._validTickCount) = axis.LocalTransform(value)
                                Me._validTickCount += 1
                            End If
                            tickItem += 1
                            value = getMinorTickValue(axis, firstMajorTickValue, tickItem)
                        Loop

                    End If
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the tick locations.
    ''' </summary>
    ''' <param name="axis">The <see cref="Axis">axis</see> for which the locations are calculated.</param>
    Friend Sub SetLocations(ByVal axis As Axis)

        If axis Is Nothing Then
            Throw New ArgumentNullException("axis")
        End If

        ' Strip charts lay ticks out in screen units from the origin; all other scales transform
        ' computed values.
        If axis.CoordinateScale.Type = CoordinateScaleType.StripChart Then

            Me.setStripChartLocations(axis)

        Else

            Me.SetOtherLocations(axis)

        End If

    End Sub

    ''' <summary>
    ''' Sets the tick values for scales other than strip chart time series.
    ''' </summary>
    ''' <param name="axis">The <see cref="Axis">axis</see> for which the locations are calculated.</param>
    Friend Sub SetValues(ByVal axis As Axis)
        If axis Is Nothing Then
            Throw New ArgumentNullException("axis")
        End If

        ' The count is recomputed from the current spacing and axis before the value array is
        ' sized.
        Me._tickCount = Me.getTickCount(axis)
        ' A zero or negative count leaves an empty value array.
        If Me._tickCount <= 0 Then
            ReDim Me._values(-1)
            Return
        End If
        ReDim Me._values(Me._tickCount - 1)

        ' Only major ticks of non-strip-chart scales get values here. Minor ticks keep a zeroed
        ' array because SetOtherLocations computes their values directly.
        If axis.CoordinateScale.Type <> CoordinateScaleType.StripChart AndAlso Me._isMajor Then

            ' only major ticks
            Dim halfSpacing As Double = Me._spacing / 100
            ' The first tick depends on the scale: a rounded date, the nearest multiple of the
            ' spacing, the ceiling of a log, or an ordinal.
            Dim firstMajorTickValue As Double = Me.getFirstMajorTickValue(axis)
            ReDim Me._values(Me._tickCount - 1)
            Dim i As Integer
            Dim value As Double
            i = 0
            Me._validTickCount = 0
            ' The guard above keeps _tickCount at least 1, so i reaches _tickCount exactly and the
            ' Loop Until ends.
            Do
                value = Me.getMajorTickValue(axis, firstMajorTickValue, i)
                ' A value is stored only when it lies inside the user range, and _validTickCount
                ' becomes one past the last stored index. E.g., values 0 to 10 in steps of 2 on a
                ' 0 to 10 axis all pass, giving 6.
                If axis.UserScaleRange.Contains(value, halfSpacing) Then
                    Me._values(Me._validTickCount) = value
                    Me._validTickCount += 1
                End If
                i += 1
            Loop Until i = Me._tickCount

        End If
    End Sub

    ''' <summary>
    ''' Sets the tick values and locations for strip chart time series.
    ''' </summary>
    ''' <param name="axis">The <see cref="Axis">axis</see> for which the locations are calculated.</param>
    ''' <param name="timeSeriesPointer">Specifies the head pointer to the strip chart data</param>
    ''' <param name="timeSeries">Holds the values to plot</param>
    Friend Sub SetValues(ByVal axis As Axis, ByVal timeSeriesPointer As Integer, _
             ByVal timeSeries() As TimeSeriesPointR)
        If axis Is Nothing Then
            Throw New ArgumentNullException("axis")
        End If

        Me._tickCount = Me.getTickCount(axis)
        If Me._tickCount <= 0 Then
            ReDim Me._values(-1)
            Return
        End If

        ReDim Me._values(Me._tickCount - 1)

        ' Strip chart values come from the sample ring buffer and depend on this tick's
        ' _locations, so setStripChartLocations must run before this overload; minor strip ticks
        ' get no values.
        If axis.CoordinateScale.Type = CoordinateScaleType.StripChart Then
            ' Strip charts fit to whatever the display
            ' dimension is.
            If Me._isMajor Then
                ' The buffer length is the wrap amount for indexes that run off the start of the
                ' buffer.
                Dim lastPointer As Integer = timeSeries.Length
                Dim tickItem As Integer
                Dim i As Integer
                For tickItem = 0 To Me._tickCount - 1
                    ' A tick's distance from the right end of the screen is the number of samples
                    ' back from the head pointer. E.g., pointer 50, screen range 400 and location
                    ' 100 give 50 - 300 = -250, which wraps to 750 in a 1000-sample buffer.
                    i = timeSeriesPointer - Convert.ToInt32(axis.ScreenScaleRange.Range - Me._locations(tickItem))
                    If i < 0 Then
                        i += lastPointer
                    End If
                    ' An index past the end falls back to the head pointer.
                    If i >= timeSeries.Length Then
                        i = timeSeriesPointer
                    End If
                    ' The tick value is taken from the sample's Seconds field.
                    Me._values(tickItem) = timeSeries(i).Seconds
                Next
            End If
        Else
            ' for all other scales. 
            Me.SetValues(axis)
        End If
    End Sub

    ''' <summary>
    ''' Decrements the tick origin to the next tick.
    ''' </summary>
    ''' <remarks>
    ''' Used to move strip chart ticks to the left of the chart.
    ''' </remarks>
    Friend Sub IncrementOrigin()
        ' Subtracts one screen unit so that the strip chart ticks slide left at the next layout;
        ' once the origin goes below 0, setStripChartLocations restarts it at one spacing.
        Me._tickOrigin -= 1
    End Sub

    ''' <summary>
    ''' Updates the spacing and number of ticks for the given axis.
    ''' </summary>
    ''' <param name="axis">The <see cref="Axis">axis</see> for which the ticks are to be return assuming the defaults screen spacing.</param>
    Friend Sub SetSpacing(ByVal axis As Axis)

        If axis Is Nothing Then
            Throw New ArgumentNullException("axis")
        End If

        Dim range As Double
        Select Case axis.CoordinateScale.Type

            ' Date steps are recomputed only while auto spacing is on. The helpers also set the
            ' interval type and label format, so an explicit Spacing keeps whatever interval type
            ' was set before.
            Case CoordinateScaleType.Date

                ' if time interval, exit
                If Me._autoSpacing Then
                    If Me._isMajor Then
                        Me._spacing = Me.getMajorDateSpacing(axis, MajorTickDefaults.TargetSpacingCount)
                    Else
                        Me._spacing = Me.getMinorDateSpacing(axis, MinorTickDefaults.TargetSpacingCount)
                    End If
                End If

            Case CoordinateScaleType.StripChart

                ' The major strip step splits the screen range into the default count; e.g., 400
                ' over 4 gives 100. Without a screen range it is rebuilt from the minor step times
                ' the minor count.
                If Me._isMajor Then
                    If axis.ScreenScaleRange Is Nothing Then
                        Me._spacing = axis.MinorTick.Spacing * MinorTickDefaults.TimeSeriesSpacingCount
                    Else
                        Me._spacing = Math.Round(axis.ScreenScaleRange.Range / MajorTickDefaults.TimeSeriesSpacingCount)
                    End If
                Else
                    ' The minor strip step divides the major step, so the major tick's SetSpacing
                    ' must run first; e.g., 100 with a count of 4 gives 25.
                    Me._spacing = Math.Round(axis.MajorTick.Spacing / MinorTickDefaults.TimeSeriesSpacingCount)
                End If

            Case CoordinateScaleType.Linear

                range = axis.Range
                If Me._autoSpacing Then
                    ' handles auto scaling
                    If Me._isMajor Then
                        ' The major linear step comes from the axis range; e.g., range 37 with a
                        ' target of 10 gives 5.
                        Me._spacing = getSpacing(range, MajorTickDefaults.TargetSpacingCount)
                    Else
                        ' Minor steps subdivide the major step: a major step of 2 with a target of
                        ' 5 gives 0.4, which snaps to 0.5.
                        Me._spacing = getSpacing(axis.MajorTick.Spacing, MinorTickDefaults.TargetSpacingCount)
                    End If
                End If

            Case CoordinateScaleType.Log

                ' Log and Text scales always use unit steps, regardless of AutoSpacing or any
                ' explicit Spacing.
                Me._spacing = 1

            Case CoordinateScaleType.Text
                Me._spacing = 1

        End Select

        ' The count is refreshed for every scale, whether or not the step changed.
        Me._tickCount = Me.getTickCount(axis)

    End Sub

#End Region

#Region " TICK PROPERTIES "

    ''' <summary>
    ''' Returns the number of decimal places
    ''' </summary>
    ''' <param name="axis">The <see cref="Axis">axis</see> for which the locations are calculated.</param>
    ''' <returns>The number of decimal places</returns>
    Default Friend ReadOnly Property DecimalPlaces(ByVal axis As Axis) As Integer
        Get
            ' Takes the larger of axis.DecimalPlaces and Scale.DecimalPlaces of the current
            ' spacing; getTickCount adds 2 to this for its rounding.
            Return Math.Max(axis.DecimalPlaces, Scale.DecimalPlaces(Me._spacing))
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the auto spacing state of the tick.  
    ''' </summary>
    ''' <remarks>
    ''' AutoSpacing is set to false when you explicitly specify the
    ''' <see cref="Tick.Spacing">tick spacing</see>.  It must be set to true
    ''' in order for the spacing to be reset.
    ''' </remarks>
    Public Property AutoSpacing() As Boolean
        Get
            Return Me._autoSpacing
        End Get
        Set(ByVal Value As Boolean)
            ' Turning this back on lets the next SetSpacing recompute Date and Linear steps; the
            ' Spacing setter turns it off.
            Me._autoSpacing = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or set the status at the bottom of the axis.
    ''' </summary>
    Public Property IsBottom() As Boolean
        Get
            Return Me._isBottom
        End Get
        Set(ByVal Value As Boolean)
            ' When set, Draw adds ticks that run from the bottom edge of the transformed area
            ' toward the top.
            Me._isBottom = Value
        End Set
    End Property

    ''' <summary>
    '''   Gets the major or minor state.
    '''   True = major.
    ''' </summary>
    Public ReadOnly Property IsMajor() As Boolean
        Get
            ' Fixed at construction; it selects the major or minor defaults and the major-only
            ' paths in layout.
            Return Me._isMajor
        End Get
    End Property

    ''' <summary>
    ''' Gets or set the Visible state.
    ''' </summary>
    Public Property Visible() As Boolean
        Get
            Return Me._visible
        End Get
        Set(ByVal Value As Boolean)
            ' Hidden ticks skip drawing, and hidden minor ticks also skip location layout.
            Me._visible = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or set the status at the outside of the axis.
    ''' </summary>
    Public Property IsOutside() As Boolean
        Get
            Return Me._isOutside
        End Get
        Set(ByVal value As Boolean)
            ' Together with IsInside, this decides which sides of y = 0 the axis-line tick covers.
            Me._isOutside = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or set the status at the inside of the axis.
    ''' </summary>
    Public Property IsInside() As Boolean
        Get
            Return Me._inside
        End Get
        Set(ByVal value As Boolean)
            ' Extends axis-line ticks toward negative y.
            Me._inside = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or set the status at the top of the axis
    ''' </summary>
    Public Property IsTop() As Boolean
        Get
            Return Me._isTop
        End Get
        Set(ByVal Value As Boolean)
            ' Adds ticks that run from the top edge of the transformed area.
            Me._isTop = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets and sets the tick line length in vector units.
    ''' </summary>
    Public Property Length() As Single
        Get
            Return Me._length
        End Get
        Set(ByVal Value As Single)
            ' Multiplied by the scale factor in getScaledLength at draw time.
            Me._length = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the tick line color.
    ''' </summary>
    Public Property LineColor() As Color
        Get
            Return Me._lineColor
        End Get
        Set(ByVal Value As Color)
            Me._lineColor = Value
        End Set
    End Property

    ''' <summary>Gets or sets the width of the line.</summary>
    ''' <value>Width of the line.</value>
    Public Property LineWidth() As Single
        Get
            Return Me._lineWidth
        End Get
        Set(ByVal Value As Single)
            ' Used with LineColor to build the pen on each Draw.
            Me._lineWidth = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or set the <see cref="Tick">Tick</see>'s label string format.  
    ''' </summary>
    ''' <remarks>
    ''' The time stamp formats are as follows:
    ''' <pre>
    '''    Code  Duration        Description               Example
    '''  Major Time Item (&)
    '''  =========== ================ ===========
    '''    &yy      years 60-    Year numbers 60-99      67
    '''    &yy      years 00-59      Year numbers 00-59      13
    '''    &yyyy      4-digit years      Year numbers         1967, 2013
    '''    &yyy      1-digit      Century                9 
    '''    &yyyy      4-digit      Century                19, 20
    '''    &mm      first letter      First letter of month name  J
    '''    &mmmmm      months      Month number with leading 0  01- 12
    '''    &mmm      month      Three-letter month name      Jan-Dec
    '''    &mmmm      month      Full month name          January-December 
    '''    &m      month      Month number without leading 0  1- 12 
    '''  &dd      day      Day number with leading 0    01-31
    '''    &d      day      Day number without leading 0  1-31
    ''' &ddd      day of week      Three-letter day name      Sun-Mon
    '''    &dddd      day of week      Full day name          Sunday-Saturday
    '''    &q      quarter      Quarter number          1-4
    '''    &w      week      Week number of the year      1-52
    '''  Minor Time Item
    '''  ================== ======== ============
    '''  &hh      hour      Hour number          00-23
    '''  &nn      minute      Minute number          00-59
    '''  &ss      second      Second number          00-59
    '''  </pre></remarks>
    Public Property ScaleFormat() As String
        Get
            ' A missing format is filled from TickDefaults.ScaleFormat on the first read; the date
            ' spacing helpers overwrite it whenever they run.
            If Me._scaleFormat Is Nothing Then
                Me._scaleFormat = TickDefaults.ScaleFormat
            End If
            Return Me._scaleFormat
        End Get
        Set(ByVal Value As String)
            Me._scaleFormat = Value
        End Set
    End Property


    ''' <summary>
    ''' Gets or set the <see cref="Tick">spacing</see> between ticks 
    ''' in axis units.  Major Tick spacing can also be used to reference the number 
    ''' of minor ticks between the major. 
    ''' </summary>
    ''' <remarks>
    ''' Major tick interval is reduced over the range if insufficient 
    ''' ticks are available.
    ''' </remarks>
    ''' <value>Property is set by the axis, and is scaled according to 
    ''' the major tick target interval count property of the axis.</value>
    Public Property Spacing() As Double
        Get
            Return Me._spacing
        End Get
        Set(ByVal Value As Double)
            ' Any value is stored as is; SetSpacing still replaces it for strip chart, Log and
            ' Text scales.
            Me._spacing = Value
            ' when explicitly assigning spacing, set auto spacing to false
            ' so that the spacing stays constant.
            ' This also allows setting new spacing when the range changes.
            Me._autoSpacing = False
        End Set
    End Property

    ''' <summary>
    ''' Gets or set the status message.
    ''' </summary>
    Public Property StatusMessage() As String
        Get
            Return Me._statusMessage
        End Get
        Set(ByVal Value As String)
            Me._statusMessage = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets the <see cref="Tick">tick</see>'s count.  Tick count is
    ''' based on the tick interval such that the tick count will vary over the
    ''' range.
    ''' </summary>
    ''' <value>Property is set by the algorithm and is based on the referenced  
    ''' interval.</value>
    Public ReadOnly Property TickCount() As Integer
        Get
            ' Recomputed by SetSpacing, SetValues and SetOtherLocations; for strip charts it is
            ' the fixed default count plus one.
            Return Me._tickCount
        End Get
    End Property

    ''' <summary>
    ''' Gets or set The <see cref="Tick">tick</see> origin 
    ''' to location the first strip chart major tick.  Strip chart minor ticks-- 
    ''' those equal to or less than the time series unit interval spacing--
    ''' are offset this amount.  This value is disregarded for other
    ''' scales.
    ''' </summary>
    Public Property TickOrigin() As Integer
        Get
            Return Me._tickOrigin
        End Get
        Set(ByVal Value As Integer)
            ' Screen offset of the first strip chart tick; a negative value is reset to one
            ' spacing at the next layout.
            Me._tickOrigin = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or set The <see cref="Tick">tick</see> date time interval 
    ''' type.
    ''' </summary>
    Public Property TimeIntervalType() As JulianDate.IntervalType
        Get
            Return Me._timeIntervalType
        End Get
        Set(ByVal Value As JulianDate.IntervalType)
            ' Date layout pairs this with Spacing, and auto spacing overwrites it.
            Me._timeIntervalType = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets the valid tick count.  Mainly used to restrict the valid 
    ''' tick count to strip chart time series ticks.
    ''' </summary>
    Public ReadOnly Property ValidTickCount() As Integer
        Get
            ' Only this many leading locations are drawn.
            Return Me._validTickCount
        End Get
    End Property

#End Region

#Region " CLASS CONSTRUCTOR "

    ''' <summary>
    ''' While true, SetSpacing recomputes Date and Linear steps.
    ''' </summary>
    Private _autoSpacing As Boolean
    Private _isBottom As Boolean
    ''' <summary>
    ''' Chosen at construction and passed on by the copy constructor.
    ''' </summary>
    Private _isMajor As Boolean
    Private _visible As Boolean

    Private _isOutside As Boolean

    ''' <summary>
    ''' The inside and outside flags together choose the span of the axis-line tick around y = 0.
    ''' </summary>
    Private _inside As Boolean
    Private _isTop As Boolean
    Private _length As Single
    Private _lineColor As Color
    Private _lineWidth As Single
    ''' <summary>
    ''' Screen coordinates per tick, filled by SetLocations; Draw reads the first _validTickCount of
    ''' them.
    ''' </summary>
    Private _locations() As Single
    Private _scaleFormat As String
    ''' <summary>
    ''' In axis units for Linear scales, screen units for strip charts, and units of
    ''' _timeIntervalType for dates.
    ''' </summary>
    Private _spacing As Double
    Private _statusMessage As String = String.Empty
    ''' <summary>
    ''' The number of slots sized for the current layout, which can include ticks outside the range.
    ''' </summary>
    Private _tickCount As Integer
    ''' <summary>
    ''' Strip chart start offset in screen units, moved down by IncrementOrigin.
    ''' </summary>
    Private _tickOrigin As Integer
    Private _timeIntervalType As JulianDate.IntervalType
    ''' <summary>
    ''' The number of leading entries of _locations that Draw renders.
    ''' </summary>
    Private _validTickCount As Integer
    ''' <summary>
    ''' Tick values in axis units, filled by SetValues.
    ''' </summary>
    Private _values() As Double

    ''' <summary>
    ''' Instantiates this class
    ''' </summary>
    ''' <param name="major">Determines whether this is a major or minor tick.</param>
    ''' <remarks>
    ''' Sets the default tick constructors.
    ''' </remarks>
    Private Sub onInstantiate(ByVal major As Boolean)

        ' Names the step in progress for the error message.
        Dim activity As String = Nothing
        Try

            activity = "instantiating"
            ' The major flag picks which defaults class seeds every setting below.
            Me._isMajor = major
            'Set the tick and label default values.
            If major Then
                Me._inside = MajorTickDefaults.IsInside
                Me._isBottom = MajorTickDefaults.IsBottom
                Me._isTop = MajorTickDefaults.IsTop
                Me._isOutside = MajorTickDefaults.IsOutside
                Me._visible = MajorTickDefaults.Visible
                Me._lineColor = MajorTickDefaults.LineColor
                Me._lineWidth = MajorTickDefaults.LineWidth
                Me._length = MajorTickDefaults.Length
                Me._spacing = MajorTickDefaults.Spacing
                Me._autoSpacing = MajorTickDefaults.AutoSpacing
                Me._timeIntervalType = MajorTickDefaults.TimeIntervalType
            Else
                Me._inside = MinorTickDefaults.IsInside
                Me._isBottom = MinorTickDefaults.IsBottom
                Me._isTop = MinorTickDefaults.IsTop
                Me._isOutside = MinorTickDefaults.IsOutside
                Me._visible = MinorTickDefaults.Visible
                Me._lineColor = MinorTickDefaults.LineColor
                Me._lineWidth = MinorTickDefaults.LineWidth
                Me._length = MinorTickDefaults.Length
                Me._spacing = MinorTickDefaults.Spacing
                Me._autoSpacing = MinorTickDefaults.AutoSpacing
                Me._timeIntervalType = MinorTickDefaults.TimeIntervalType
            End If

        Catch ex As BaseException

            ' Only BaseException is caught. It is wrapped with the type name and activity and
            ' rethrown, and the message is also kept in StatusMessage.
            Me._statusMessage = String.Format(System.Globalization.CultureInfo.CurrentCulture, "{0} failed {1}", Me.GetType(), activity)
            Throw (New BaseException(Me._statusMessage, ex))

        End Try

    End Sub

#End Region

End Class
#End Region

#End Region

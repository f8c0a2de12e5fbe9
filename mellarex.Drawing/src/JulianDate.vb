''' <summary>
''' A date held as a Julian day number: days, with their fraction, since noon of 1 January
''' 4713 BC. Date axes keep their limits and tick values in this form.
''' </summary>
''' <remarks>
''' The calendar is the proleptic Gregorian one, so any day number converts, including the 0
''' and 1 limits an empty date axis starts from.
''' </remarks>
Public Class JulianDate

#Region " TYPES "

    ''' <summary>Specifies the calendar unit of a date tick interval.</summary>
    Public Enum IntervalType
        ''' <summary>Calendar years.</summary>
        Year
        ''' <summary>Calendar months.</summary>
        Month
        ''' <summary>Days.</summary>
        Day
        ''' <summary>Hours.</summary>
        Hour
        ''' <summary>Minutes.</summary>
        Minute
        ''' <summary>Seconds.</summary>
        Second
    End Enum

#End Region

#Region " CONSTRUCTION "

    ''' <summary>Constructs a date from its Julian day number.</summary>
    ''' <param name="julianDay">The Julian day number.</param>
    Public Sub New(ByVal julianDay As Double)
        MyBase.New()
        Me._julianDay = julianDay
    End Sub

#End Region

#Region " SHARED "

    ''' <summary>Julian day number of 1 January 1970 at midnight.</summary>
    Private Const _unixEpochJulianDay As Double = 2440587.5

    ''' <summary>Julian day number of 1 January of year 1 at midnight.</summary>
    Private Const _dateTimeEpochJulianDay As Double = 1721425.5

    ''' <summary>
    ''' Adds a number of interval units to a date. Years and months step through the calendar,
    ''' so one month from 31 January lands on 3 March (February's overflow carries on); a
    ''' fraction of a year or month is added as that fraction of its average length in days.
    ''' </summary>
    ''' <param name="value">The date to start from.</param>
    ''' <param name="count">The number of units; may be negative or fractional.</param>
    ''' <param name="interval">The unit.</param>
    Public Shared Function Add(ByVal value As JulianDate, ByVal count As Double, ByVal interval As IntervalType) As JulianDate

        If value Is Nothing Then Throw New ArgumentNullException("value")
        Select Case interval
            Case IntervalType.Year, IntervalType.Month
                Dim whole As Double = Math.Truncate(count)
                Dim year, month, day, hour, minute, second, millisecond As Integer
                ToCalendarDate(value._julianDay, year, month, day, hour, minute, second, millisecond)
                If interval = IntervalType.Year Then
                    year += Convert.ToInt32(whole)
                Else
                    month += Convert.ToInt32(whole)
                End If
                Return New JulianDate(FromArbitraryCalendarDate(year, month, day, hour, minute, second, millisecond) + _
                                      (count - whole) * GetDaysPerTimeInterval(interval))
            Case Else
                Return New JulianDate(value._julianDay + count * GetDaysPerTimeInterval(interval))
        End Select

    End Function

    ''' <summary>
    ''' Returns the Julian day number of a calendar date whose parts may run past their usual
    ''' range: month 13 is January of the next year, day 0 the last day of the previous month,
    ''' minute 60 the next hour, and so on.
    ''' </summary>
    Public Shared Function FromArbitraryCalendarDate(ByVal year As Integer, ByVal month As Integer, ByVal day As Integer, _
                                                     ByVal hour As Integer, ByVal minute As Integer, ByVal second As Integer, _
                                                     ByVal millisecond As Integer) As Double

        ' carry whole years out of the month, so that the month is 1 to 12
        Dim monthIndex As Long = month - 1L
        Dim years As Long = CLng(Math.Floor(monthIndex / 12.0))
        monthIndex -= 12L * years

        ' days before the first of the month, then the day, hour and smaller parts as a run of days
        Dim days As Long = daysFromCivil(year + years, monthIndex + 1L, 1L) + day - 1L
        Dim dayFraction As Double = (hour * 3600.0 + minute * 60.0 + second + millisecond / 1000.0) / 86400.0
        Return _unixEpochJulianDay + days + dayFraction

    End Function

    ''' <summary>Returns the Julian day number of a <see cref="DateTime"/>.</summary>
    Public Shared Function FromDateTime(ByVal value As DateTime) As Double
        Return _dateTimeEpochJulianDay + value.Ticks / TimeSpan.TicksPerDay
    End Function

    ''' <summary>
    ''' Returns the length in days of one interval unit: a year is 365.25 days and a month a
    ''' twelfth of that.
    ''' </summary>
    Public Shared Function GetDaysPerTimeInterval(ByVal interval As IntervalType) As Double
        Select Case interval
            Case IntervalType.Year
                Return 365.25
            Case IntervalType.Month
                Return 365.25 / 12
            Case IntervalType.Hour
                Return 1 / 24.0
            Case IntervalType.Minute
                Return 1 / 1440.0
            Case IntervalType.Second
                Return 1 / 86400.0
            Case Else
                Return 1
        End Select
    End Function

    ''' <summary>
    ''' Splits a Julian day number into its calendar parts, rounded to the millisecond.
    ''' </summary>
    Public Shared Sub ToCalendarDate(ByVal julianDay As Double, ByRef year As Integer, ByRef month As Integer, _
                                     ByRef day As Integer, ByRef hour As Integer, ByRef minute As Integer, _
                                     ByRef second As Integer, ByRef millisecond As Integer)

        Dim value As Double = julianDay - _unixEpochJulianDay
        Dim days As Long = CLng(Math.Floor(value))
        Dim milliseconds As Long = CLng(Math.Round((value - days) * 86400000.0))
        ' rounding can reach the next midnight
        If milliseconds >= 86400000L Then
            days += 1
            milliseconds -= 86400000L
        End If

        Dim y, m, d As Long
        civilFromDays(days, y, m, d)
        year = CInt(y) : month = CInt(m) : day = CInt(d)
        hour = CInt(milliseconds \ 3600000L)
        minute = CInt((milliseconds \ 60000L) Mod 60L)
        second = CInt((milliseconds \ 1000L) Mod 60L)
        millisecond = CInt(milliseconds Mod 1000L)

    End Sub

    ''' <summary>Returns the <see cref="DateTime"/> of a Julian day number.</summary>
    Public Shared Function ToDateTime(ByVal julianDay As Double) As DateTime
        Dim year, month, day, hour, minute, second, millisecond As Integer
        ToCalendarDate(julianDay, year, month, day, hour, minute, second, millisecond)
        Return New DateTime(year, month, day, hour, minute, second, millisecond)
    End Function

    ''' <summary>Days from 1 January 1970 to a proleptic Gregorian date.</summary>
    Private Shared Function daysFromCivil(ByVal year As Long, ByVal month As Long, ByVal day As Long) As Long
        If month <= 2 Then year -= 1
        Dim era As Long = CLng(Math.Floor(year / 400.0))
        Dim yearOfEra As Long = year - era * 400L
        Dim monthIndex As Long = If(month > 2, month - 3L, month + 9L)
        Dim dayOfYear As Long = (153L * monthIndex + 2L) \ 5L + day - 1L
        Dim dayOfEra As Long = yearOfEra * 365L + yearOfEra \ 4L - yearOfEra \ 100L + dayOfYear
        Return era * 146097L + dayOfEra - 719468L
    End Function

    ''' <summary>The proleptic Gregorian date that lies a number of days from 1 January 1970.</summary>
    Private Shared Sub civilFromDays(ByVal days As Long, ByRef year As Long, ByRef month As Long, ByRef day As Long)
        days += 719468L
        Dim era As Long = CLng(Math.Floor(days / 146097.0))
        Dim dayOfEra As Long = days - era * 146097L
        Dim yearOfEra As Long = (dayOfEra - dayOfEra \ 1460L + dayOfEra \ 36524L - dayOfEra \ 146096L) \ 365L
        Dim dayOfYear As Long = dayOfEra - (365L * yearOfEra + yearOfEra \ 4L - yearOfEra \ 100L)
        Dim monthIndex As Long = (5L * dayOfYear + 2L) \ 153L
        day = dayOfYear - (153L * monthIndex + 2L) \ 5L + 1L
        month = If(monthIndex < 10L, monthIndex + 3L, monthIndex - 9L)
        year = yearOfEra + era * 400L + If(month <= 2L, 1L, 0L)
    End Sub

#End Region

#Region " PROPERTIES "

    Private _julianDay As Double
    ''' <summary>Gets the Julian day number.</summary>
    Public ReadOnly Property JulianDay() As Double
        Get
            Return Me._julianDay
        End Get
    End Property

#End Region

End Class

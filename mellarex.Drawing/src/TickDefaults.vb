''' <summary>
''' Provides the default values for the Tick properties.
''' </summary>
Public NotInheritable Class TickDefaults

#Region " Construction "

    #Disable Warning CA1053 ' Static holder types should not have constructors
  Private Sub New()
    #Enable Warning CA1053 ' Static holder types should not have constructors
    'eliminate default constructor
  End Sub

#End Region

#Region " Defaults "

    ''' <summary>
    ''' The ! suffix makes 5.0 a Single literal, widened to Double in the product, so this default
    ''' is five times whatever JulianDate.GetDaysPerTimeInterval returns for a year. It is computed
    ''' once, when the type is first touched.
    ''' </summary>
    Private Shared _rangeYearYear As Double = 5.0! * JulianDate.GetDaysPerTimeInterval(JulianDate.IntervalType.Year)
    ''' <summary>
    ''' Gets or sets time range at which x-axis ticks are defined at a rate of a year to a year.
    ''' </summary>
  Public Shared Property RangeYearYear() As Double
    Get
      Return _rangeYearYear
    End Get
    Set(value As Double)
      ' Setters store any value, including zero or a negative number, and never compare it with
      ' the neighbouring ranges. Keeping RangeYearYear above RangeYearMonth, and the rest in
      ' falling order, is up to the caller.
      _rangeYearYear = value
    End Set
  End Property

  ''' <summary>
  ''' Exactly one year's worth of the JulianDate interval, so by default this threshold is one fifth
  ''' of RangeYearYear.
  ''' </summary>
  Private Shared _rangeYearMonth As Double = JulianDate.GetDaysPerTimeInterval(JulianDate.IntervalType.Year)
    ''' <summary>
    ''' Gets or sets time range at which x-axis ticks are defined at a rate of a year into months.
    ''' </summary>
  Public Shared Property RangeYearMonth() As Double
    Get
      Return _rangeYearMonth
    End Get
    Set(value As Double)
      _rangeYearMonth = value
    End Set
  End Property

  ''' <summary>
  ''' Three months' worth of the JulianDate month interval.
  ''' </summary>
  Private Shared _rangeMonthMonth As Double = 3 * JulianDate.GetDaysPerTimeInterval(JulianDate.IntervalType.Month)
    ''' <summary>
    ''' Gets or sets the time range at which
    ''' x-axis ticks are defined at a rate
    ''' of a month to a month,
    ''' rather than month to day.
    ''' </summary>
  Public Shared Property RangeMonthMonth() As Double
    Get
      Return _rangeMonthMonth
    End Get
    Set(value As Double)
      _rangeMonthMonth = value
    End Set
  End Property

  ''' <summary>
  ''' Unlike its neighbours, this default and RangeDayHour are plain literals rather than multiples
  ''' of a JulianDate interval.
  ''' </summary>
  Private Shared _rangeDayDay As Double = 10
    ''' <summary>
    ''' Gets or sets the time range at which 
    ''' x-axis ticks are defined 
    ''' at a rate of a day to a day, 
    ''' rather than day to hour.
    ''' </summary>
  Public Shared Property RangeDayDay() As Double
    Get
      Return _rangeDayDay
    End Get
    Set(value As Double)
      _rangeDayDay = value
    End Set
  End Property

  Private Shared _rangeDayHour As Double = 3
    ''' <summary>
    ''' Gets or sets the time range at which 
    ''' x-axis ticks are defined 
    ''' at a rate of 1 day to 1 hour, 
    ''' rather than 1 day to 3 hours.
    ''' </summary>
  Public Shared Property RangeDayHour() As Double
    Get
      Return _rangeDayHour
    End Get
    Set(value As Double)
      _rangeDayHour = value
    End Set
  End Property

  ''' <summary>
  ''' Ten hours' worth of the JulianDate hour interval. The field is Shared, so every reader in the
  ''' process sees the same value.
  ''' </summary>
  Private Shared _rangeHourHour As Double = 10 * JulianDate.GetDaysPerTimeInterval(JulianDate.IntervalType.Hour)
    ''' <summary>
    ''' Gets or sets the time range at which 
    ''' x-axis ticks are defined 
    ''' at a rate of an hour to an hour, 
    ''' rather than hour to minute.
    ''' </summary>
  Public Shared Property RangeHourHour() As Double
    Get
      Return _rangeHourHour
    End Get
    Set(value As Double)
      _rangeHourHour = value
    End Set
  End Property

  ''' <summary>
  ''' Three hours' worth, so by default this range is three tenths of RangeHourHour.
  ''' </summary>
  Private Shared _rangeHourMinute As Double = 3 * JulianDate.GetDaysPerTimeInterval(JulianDate.IntervalType.Hour)
    ''' <summary>
    ''' Gets or sets the time range at which 
    ''' x-axis ticks are defined at a rate of an hour to 30 minutes, 
    ''' Rather than an hour to a minute.
    ''' </summary>
  Public Shared Property RangeHourMinute() As Double
    Get
      Return _rangeHourMinute
    End Get
    Set(value As Double)
      _rangeHourMinute = value
    End Set
  End Property

  ''' <summary>
  ''' Ten minutes' worth of the JulianDate minute interval.
  ''' </summary>
  Private Shared _rangeMinuteMinute As Double = 10 * JulianDate.GetDaysPerTimeInterval(JulianDate.IntervalType.Minute)
    ''' <summary>
    ''' Gets or sets the time range at which 
    ''' X-axis ticks are defined at a rate of a minute to a minute,
    ''' rather than minute to second.
    ''' </summary>
  Public Shared Property RangeMinuteMinute() As Double
    Get
      Return _rangeMinuteMinute
    End Get
    Set(value As Double)
      _rangeMinuteMinute = value
    End Set
  End Property

  ''' <summary>
  ''' Built from the minute interval, at three times its length, despite the hour wording in the
  ''' summary below.
  ''' </summary>
  Private Shared _RangeMinuteSecond As Double = 3 * JulianDate.GetDaysPerTimeInterval(JulianDate.IntervalType.Minute)
    ''' <summary>
    ''' Gets or sets the time range at which 
    ''' x-axis ticks are defined 
    ''' At a rate of an hour to 10 minutes (a factor of 6), 
    ''' rather than an hour to 30 minutes (a factor of 2).
    ''' </summary>
  Public Shared Property RangeMinuteSecond() As Double
    Get
      Return _RangeMinuteSecond
    End Get
    Set(value As Double)
      _RangeMinuteSecond = value
    End Set
  End Property

  ''' <summary>
  ''' Stored and returned exactly as given; nothing in this class parses or checks the format
  ''' tokens.
  ''' </summary>
  Private Shared _scaleFormat As String = "&dd-&mmm-&yy &hh:&nn"
    ''' <summary>
    ''' Gets or sets the default Tick format
    ''' </summary>
  Public Shared Property ScaleFormat() As String
    Get
      Return _scaleFormat
    End Get
    Set(value As String)
      _scaleFormat = value
    End Set
  End Property

#End Region

End Class

Namespace Product

  ''' <summary>Implements a four part version number.</summary>
  ''' <history>
  ''' 08/06/03, 2.0.1050, add functions causing attempting to read running executable path to fail with
  ''' ArgumentException in unparenting mode by the Common Language Runtime.
  ''' </history>
  Public Class Version

#Region " SHARED "

    ''' <summary>Returns the product version.</summary>
    Public Shared Function ProductVersion() As String
      ' Reads the running executable's product version.
      Return ProductVersion(Application.ExecutablePath)
    End Function

    ''' <summary>Returns the product version.</summary>
    Public Shared Function ProductVersion(ByVal executablePathName As String) As String
      If executablePathName Is Nothing OrElse executablePathName.Length = 0 Then Throw New ArgumentNullException("executablePathName")
      ' Returns the product version text from the Win32 version resource, whatever format the
      ' build writes there.
      Return System.Diagnostics.FileVersionInfo.GetVersionInfo(executablePathName).ProductVersion
    End Function

    ''' <summary>
    ''' Returns the revision date from the start day of the year 2000.
    ''' </summary>
    Public Shared Function RevisionDate(ByVal revisionDay As Integer) As Date
      ' Day 0 is the base date itself, and 1/1 reads the same whether the culture puts the month
      ' or the day first. Day 366 lands on the same calendar day one year later, since the base
      ' year is a leap year.
      Return Date.Parse("1/1/2000", Gopher.CultureInfo).Add(TimeSpan.FromDays(revisionDay))
    End Function

    ''' <summary>
    ''' Returns the revision day from the start date in the year 2000 given
    ''' the revision date.
    ''' </summary>
    Public Shared Function RevisionDay(ByVal revisionDate As Date) As Integer
      ' Counts whole days since the base date, rounded down. A time of day is dropped, and a
      ' moment twelve hours before the base gives -1, not 0.
      Return CType(Math.Floor(revisionDate.Subtract(Date.Parse("1/1/2000", Gopher.CultureInfo)).TotalDays), Integer)
    End Function

    ''' <summary>
    ''' Returns the revision day from the start date in the year 2000 given
    ''' the revision date.
    ''' </summary>
    Public Shared Function RevisionDay(ByVal revisionDate As String) As Integer
      ' Parses the text with the same culture before counting.
      Return RevisionDay(Date.Parse(revisionDate, Gopher.CultureInfo))
    End Function

#End Region

#Region " INSTANCE "

    Private _build As String
    Private _day As String
    Private _major As String
    Private _minor As String
    Private _version As String

    Public Sub New()
      MyBase.New()
      _version = mellarex.Support.Product.Version.ProductVersion
      ' Parse overwrites _version with the same string and fills the parts. A file with no version
      ' information gives Nothing here, and Parse then throws ArgumentNullException.
      Me.Parse(_version)
    End Sub

    Public Sub New(ByVal executablePathName As String)
      MyBase.New()
      _version = mellarex.Support.Product.Version.ProductVersion(executablePathName)
      Me.Parse(_version)
    End Sub

    ''' <summary>Parses the version into its components.</summary>
    Public Sub Parse(ByVal version As String)
      If version Is Nothing OrElse version.Length <= 0 Then Throw New ArgumentNullException("version")
      _version = version
      ' Defaults keep every part defined when the version has fewer than four parts, so "2.1"
      ' gives Day "0" and Build "00000". Parts after the fourth are ignored.
      _major = "0"
      _minor = "0"
      _day = "0"
      _build = "00000"
      Dim parts() As String = version.Split(New Char() {"."c})
      If parts.Length > 0 Then
        _major = parts(0)
        If parts.Length > 1 Then
          _minor = parts(1)
          If parts.Length > 2 Then
            _day = parts(2)
            If parts.Length > 3 Then
              _build = parts(3)
            End If
          End If
        End If
      End If
    End Sub

    ''' <summary>Returns the old style version string.</summary>
    Public Overloads Overrides Function ToString() As String
      ' Returns the exact string passed to Parse, the same text as Value.
      Return _version
    End Function

    ''' <summary>Gets the build number (minute from midnight).</summary>
    Public ReadOnly Property Build() As String
      Get
        ' Raw text of the fourth part, not checked for being a number.
        Return _build
      End Get
    End Property

    ''' <summary>Gets the revision day.</summary>
    ''' <remarks>Counts days from January 1st, 2000.</remarks>
    Public ReadOnly Property Day() As String
      Get
        Return _day
      End Get
    End Property

    Public Function RevisionDate() As Date
      ' Converts Day to a date; a non-numeric day makes Convert.ToInt32 throw FormatException.
      Return RevisionDate(Convert.ToInt32(_day, Gopher.CultureInfo))
    End Function

    ''' <summary>Gets the major version.</summary>
    Public ReadOnly Property Major() As String
      Get
        Return _major
      End Get
    End Property

    ''' <summary>Gets the minor version.</summary>
    Public ReadOnly Property Minor() As String
      Get
        Return _minor
      End Get
    End Property

    ''' <summary>Gets the full version string.</summary>
    Public ReadOnly Property Value() As String
      Get
        Return _version
      End Get
    End Property

#End Region

  End Class

End Namespace

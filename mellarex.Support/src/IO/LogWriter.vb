Imports System.Globalization
Imports System.IO
Imports System.Text
Namespace IO
''' <summary>
''' Writes activities to a logging device.
''' </summary>
Public Class LogWriter

#Region " Construction "

    ''' <summary>
    ''' Initializes a new instance.
    ''' </summary>
    ''' <remarks>
    ''' Use this constructor to instantiate the class.
    ''' </remarks>
    Public Sub New(ByVal traceSwitch As System.Diagnostics.TraceSwitch)

        MyBase.New()
        ' The switch is kept by reference, so level changes made on it later take effect on the
        ' next write.
        Me.onInstantiate(traceSwitch)

    End Sub
#End Region

#Region " New entry building "

    ''' <summary>
    ''' Returns a new file title.
    ''' </summary>
    ''' <param name="prefix">Specifies the filePathName prefix.</param>
    ''' <param name="dateFormat">Specifies the date format.</param>
    ''' <param name="useApplicationFileTitle">Specifies if we should use the application filePathName as the suffix.</param>
    Public Shared Function BuildFileTitle(ByVal prefix As String, ByVal dateFormat As String, ByVal useApplicationFileTitle As Boolean) As String

        ' Parts are concatenated with no separators: prefix, executable name, then the date;
        ' prefix "run", executable "Meter.Tool.exe" and format yyyyMMdd give "runMeter" followed
        ' by eight date digits.
        Dim filetitleBuilder As New StringBuilder

        If prefix IsNot Nothing Then
            filetitleBuilder.Append(prefix)
        End If

        If useApplicationFileTitle Then
            Dim fileInfo As FileInfo = New FileInfo(System.Windows.Forms.Application.ExecutablePath)
            ' Only the text before the first dot of the executable file name is used.
            filetitleBuilder.Append(fileInfo.Name.Split("."c)(0))
        End If

        If dateFormat IsNot Nothing AndAlso dateFormat.Length > 0 Then
            ' The date is taken at call time in Gopher.CultureInfo, so the title changes when the
            ' local day changes.
            filetitleBuilder.Append(System.DateTime.Now.ToString(dateFormat, Gopher.CultureInfo))
        End If

        Return filetitleBuilder.ToString

    End Function

    ''' <summary>
    ''' Returns a new filePathName.
    ''' </summary>
    ''' <param name="prefix">Specifies the filePathName prefix.</param>
    ''' <param name="fileExtension">Specifies the filePathName extension.</param>
    ''' <param name="dateFormat">Specifies the date format.</param>
    ''' <param name="useApplicationFileTitle">Specifies if we should use the application filePathName as the suffix.</param>
    Public Shared Function BuildFilePathName(ByVal prefix As String, ByVal fileExtension As String, ByVal dateFormat As String, ByVal useApplicationFileTitle As Boolean) _
        As String

        ' Unlike BuildFileTitle, this overload rejects Nothing for each text argument with
        ' ArgumentNullException; empty strings are accepted.
        If prefix Is Nothing Then
            Throw New ArgumentNullException("prefix")
        End If

        If fileExtension Is Nothing Then
            Throw New ArgumentNullException("fileExtension")
        End If

        If dateFormat Is Nothing Then
            Throw New ArgumentNullException("dateFormat")
        End If

        ' Get the location of the application and us it as a name for the log file.
        Dim fileInfo As FileInfo = New FileInfo(System.Windows.Forms.Application.ExecutablePath)

        Dim fileBuilder As New StringBuilder

        ' Add the directory
        fileBuilder.Append(fileInfo.Directory.FullName)

        ' Add the path separator
        fileBuilder.Append("\")

        ' Add the file title
        fileBuilder.Append(BuildFileTitle(prefix, dateFormat, useApplicationFileTitle))

        ' Add the file extension
        fileBuilder.Append(fileExtension)

        ' With the executable in X\App\bin the result is X\App\bin\ plus the title plus the
        ' extension; the extension is appended as is, so it carries its own dot, as the default
        ' ".log" does.
        Return fileBuilder.ToString

    End Function

    ''' <summary>
    ''' Returns a new file title.
    ''' </summary>
    Public Function BuildFileTitle() As String

        ' Uses the configured prefix, date format and application-title flag; FilePathName is not
        ' consulted.
        Return BuildFileTitle(Me._fileTitlePrefix, Me._dateFormat, Me._usingApplicationFileTitle)

    End Function

    ''' <summary>
    ''' Returns a new filePathName.
    ''' </summary>
    Public Function BuildFilePathName() As String

        ' Always yields a path in the executable's folder, whatever folder FilePathName pointed at
        ' before.
        Return BuildFilePathName(Me._fileTitlePrefix, Me._fileExtension, Me._dateFormat, Me._usingApplicationFileTitle)

    End Function

#End Region

#Region " Writing "

    ''' <summary>Writes a data line to the Log writer.</summary>
    Public Sub WriteLine(ByVal category As Category, ByVal data As String)

        ' Category.None acts as an off value and is dropped before any file is touched.
        If category = IO.Category.None Then
            Return
        End If

        ' check if we have valid data
        If data Is Nothing OrElse data.Length = 0 Then
            Return
        End If

        Dim writer As StreamWriter
        ' The path is rebuilt when it is empty or lacks today's date, so a long run moves to a new
        ' file when the day changes; the rebuilt path is always in the executable's folder.
        If Me.UseNewDataFile Then
            Me._filePathName = Me.BuildFilePathName
        End If

        ' The file is opened and closed for every line, so nothing stays buffered between calls;
        ' an existing file is appended to.
        If File.Exists(Me._filePathName) Then
            writer = New StreamWriter(Me._filePathName, True)
        Else
            ' A new file starts with two header lines: the caption from
            ' Product.File.ExtendedCaption and a column header, "Time, Category, Message(s)" with
            ' the default delimiter and header.
            writer = File.CreateText(Me._filePathName)
            writer.WriteLine(Product.File.ExtendedCaption)
            writer.WriteLine(String.Format(Gopher.CultureInfo, "Time{0}Category{0}{1}", _
                Me._delimiter, Me._extendedHeader))
        End If

        ' add the time and type fields
        Dim timestamp As DateTime = DateTime.Now
        data = String.Format(Gopher.CultureInfo, "{0:hh:mm:ss}.{1:000}{2}{3}{2}{4}", _
            timestamp, timestamp.Millisecond, Me._delimiter, category.ToString(Gopher.CultureInfo), data)

        ' write to the file
        writer.WriteLine(data)
        ' Each line reads like "02:05:09.007, Warning, text"; hh is a 12-hour clock with no AM/PM
        ' mark, and the category is written by its enum name.
        writer.Close()

    End Sub

    ''' <summary>Writes a data line to the Log writer.</summary>
    Public Sub WriteLine(ByVal category As Category, ByVal ParamArray data() As String)

        If category = IO.Category.None Then
            Return
        End If

        ' check if we have valid data
        If data Is Nothing OrElse data.Length = 0 Then
            Return
        End If

        ' Entries are joined with the current Delimiter, so ("a", "b", "c") becomes "a, b, c"; no
        ' delimiter is added until the text is non-empty, so ("", "b") gives "b" while ("a",
        ' Nothing, "c") gives "a, , c".
        Dim builder As New StringBuilder
        For Each entry As String In data
            If builder.Length > 0 Then
                builder.Append(Me.Delimiter)
            End If
            builder.Append(entry)
        Next

        ' A single empty entry leaves the builder empty and nothing is written.
        If builder.Length > 0 Then
            Me.WriteLine(category, builder.ToString)
        End If

    End Sub

    ''' <summary>Writes a data line to the Log writer if the condition is true.</summary>
    Public Sub WriteLineIf(ByVal condition As Boolean, ByVal category As Category, ByVal data As String)

        ' Category and data are checked before the condition, so None or empty data is a no-op
        ' whatever the condition.
        If category = IO.Category.None Then
            Return
        End If

        ' check if we have valid data
        If data Is Nothing OrElse data.Length = 0 Then
            Return
        End If

        ' check if we need to write the data
        If condition Then
            ' Goes to the single-string overload, which adds the time and category and writes the
            ' line.
            Me.WriteLine(category, data)
        End If

    End Sub

    ''' <summary>Writes a data line to the Log writer if the condition is true.</summary>
    Public Sub WriteLineIf(ByVal condition As Boolean, ByVal category As Category, ByVal ParamArray data() As String)

        If category = IO.Category.None Then
            Return
        End If

        ' check if we have valid data
        If data Is Nothing OrElse data.Length = 0 Then
            Return
        End If

        ' check if we need to write the data
        If condition Then
            ' data is a String array here, so this reaches the ParamArray WriteLine overload that
            ' joins the entries.
            Me.WriteLine(category, data)
        End If

    End Sub

    ''' <summary>
    ''' Writes a line of developer message to the log file.
    ''' </summary>
    ''' <remarks>
    ''' This is used to write verbose message.
    ''' </remarks>
    Public Sub WriteDeveloperLine(ByVal ParamArray data() As String)

        ' check if we have valid data
        If data Is Nothing OrElse data.Length = 0 Then
            Return
        End If

        ' TraceVerbose is true only at Verbose (4), so developer lines appear at that level alone.
        Me.WriteLineIf(Me._traceSwitch.TraceVerbose, IO.Category.Developer, data)

    End Sub

    ''' <summary>
    ''' Writes a line of error message to the log file.
    ''' </summary>
    Public Sub WriteErrorLine(ByVal ParamArray data() As String)

        ' check if we have valid data
        If data Is Nothing OrElse data.Length = 0 Then
            Return
        End If

        ' TraceError is true from Error (1) through Verbose, so error lines are written unless the
        ' switch is Off.
        Me.WriteLineIf(Me._traceSwitch.TraceError, IO.Category.Error, data)

    End Sub

    ''' <summary>
    ''' Writes a line of user information message to the log file.
    ''' </summary>
    ''' <remarks>
    ''' Is referred to as info trace level and up.
    ''' </remarks>
    Public Sub WriteUserInfoLine(ByVal ParamArray data() As String)

        ' check if we have valid data
        If data Is Nothing OrElse data.Length = 0 Then
            Return
        End If

        ' TraceInfo is true at Info (3) and Verbose; these entries are tagged with the User
        ' category.
        Me.WriteLineIf(Me._traceSwitch.TraceInfo, IO.Category.User, data)

    End Sub

    ''' <summary>
    ''' Writes a line of warning info to the log file.
    ''' </summary>
    ''' <remarks>
    '''  Includes error and warning info.
    ''' </remarks>
    Public Sub WriteWarningLine(ByVal ParamArray data() As String)

        ' check if we have valid data
        If data Is Nothing OrElse data.Length = 0 Then
            Return
        End If

        ' TraceWarning is true from Warning (2) upward.
        Me.WriteLineIf(Me._traceSwitch.TraceWarning, IO.Category.Warning, data)

    End Sub

#End Region

#Region " Fields, Delimiters and headers "

    ''' <summary>
    ''' Used both in file titles and by UseNewDataFile, so changing it mid-run changes the text that
    ''' UseNewDataFile looks for in the current path.
    ''' </summary>
    Private _dateFormat As String = "yyyyMMdd"
    ''' <summary>
    ''' Gets or sets the <see cref="System.DateTime.ToString(System.String,System.IFormatProvider)">date and time format</see> 
    ''' for the new filePathName.
    ''' </summary>
    ''' <value>DateFormat is a String property.</value>
    ''' <remarks>Use this property to get or set the DateFormat.</remarks>
    Public Property DateFormat() As String
        Get
            Return Me._dateFormat
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then
                Throw New ArgumentNullException("value")
            End If
            Me._dateFormat = Value
        End Set
    End Property

    ''' <summary>
    ''' Separates time, category and message on each line, the header columns, and the entries
    ''' joined by the ParamArray overloads.
    ''' </summary>
    Private _delimiter As String = ", "
    ''' <summary>
    ''' Gets or sets the delimeter separating each field.
    ''' </summary>
    ''' <value><c>Delimiter</c> is a string property delimiting each field.
    ''' </value>
    ''' <remarks>
    ''' Use this property to get or set the delimeter.  
    ''' </remarks>
    Public Property Delimiter() As String
        Get
            Return Me._delimiter
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then
                Throw New ArgumentNullException("value")
            End If
            Me._delimiter = Value
        End Set
    End Property

    ''' <summary>
    ''' Only written when a new file is created, so a change shows up in the next new file only.
    ''' </summary>
    Private _extendedHeader As String = "Message(s)"
    ''' <summary>
    ''' Gets or sets the new column header for this field.
    ''' </summary>
    ''' <value><c>ExtendHeader</c> is a string property.</value>
    ''' <remarks>
    ''' Requires that a datafile was either created or assigned.
    ''' </remarks>
    Public Property ExtendedHeader() As String
        Get
            Return Me._extendedHeader
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then
                Throw New ArgumentNullException("value")
            End If
            Me._extendedHeader = Value
        End Set
    End Property

    ''' <summary>
    ''' Placed first in every title that BuildFileTitle builds, with no separator after it.
    ''' </summary>
    Private _fileTitlePrefix As String = String.Empty
    ''' <summary>
    ''' Gets or sets the filePathName prefix.
    ''' </summary>
    ''' <value>FileTitlePrefix is a String property.</value>
    ''' <remarks>Use this property to get or set the FileTitlePrefix</remarks>
    Public Property FileTitlePrefix() As String
        Get
            Return Me._fileTitlePrefix
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then
                Throw New ArgumentNullException("value")
            End If
            Me._fileTitlePrefix = Value
        End Set
    End Property

    ''' <summary>
    ''' Appended as is after the title, so it includes the dot.
    ''' </summary>
    Private _fileExtension As String = ".log"
    ''' <summary>
    ''' Gets or sets the filePathName extension.
    ''' </summary>
    ''' <value>FileExtension is a String property.</value>
    ''' <remarks>Use this property to get or set the FileExtension.</remarks>
    Public Property FileExtension() As String
        Get
            Return Me._fileExtension
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then
                Throw New ArgumentNullException("value")
            End If
            Me._fileExtension = Value
        End Set
    End Property

    ''' <summary>
    ''' Empty until assigned; an empty value, or one that UseNewDataFile judges out of date, is
    ''' replaced by BuildFilePathName on the next write.
    ''' </summary>
    Private _filePathName As String = String.Empty
    ''' <summary>
    ''' Gets or sets the full filePathName and logger path for the datafile.
    ''' </summary>
    ''' <remarks>Use this property to get or set the full filePathName for the data file.</remarks>
    Public Property FilePathName() As String
        Get
            Return Me._filePathName
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                Throw New ArgumentNullException("value")
            End If
            Me._filePathName = value
        End Set
    End Property

    ''' <summary>
    ''' Read by the instance BuildFileTitle and BuildFilePathName; False leaves the executable name
    ''' out of the title.
    ''' </summary>
    Private _usingApplicationFileTitle As Boolean
    ''' <summary>
    ''' Gets or sets the flag telling if using to use application name as part of the filePathName.
    ''' </summary>
    ''' <value>Use this property to get or set the UseApplicationFileTitle.</value>
    ''' <remarks>Use this property to get or set the UseApplicationFileTitle.</remarks>
    Public Property UsingApplicationPathName() As Boolean
        Get
            Return Me._usingApplicationFileTitle
        End Get
        Set(ByVal Value As Boolean)
            Me._usingApplicationFileTitle = Value
        End Set
    End Property

    ''' <summary>
    ''' Created with the configured name "Log Writer" as each instance is built, independent of the
    ''' switch passed to the constructor.
    ''' </summary>
    Private _logWriterSwitch As New System.Diagnostics.TraceSwitch("Log Writer", "Controls writing to the application log file")
    ''' <summary>
    ''' The <see cref="System.Diagnostics.TraceSwitch">switch</see> used to control data logging.
    ''' Set to zero (0) to supress output to the file. 
    ''' Set to Error (1) to allow only error level message, 
    ''' Set to Warning (2) to show error and Warning level messages.    
    ''' Set to Informational (3) to show all error and Informationl messages. 
    ''' Set to Verbose (4) to show error, warning, information, as well as Verbose data logging.
    ''' </summary>
    ''' <remarks>Use this property to get or set the LogWriterSwitch.</remarks>
    Public Property LogWriterSwitch() As System.Diagnostics.TraceSwitch
        Get
            Return Me._logWriterSwitch
        End Get
        Set(ByVal Value As System.Diagnostics.TraceSwitch)
            Me._logWriterSwitch = Value
        End Set
    End Property

    ''' <summary>
    ''' Set only by the constructor; the level checks in WriteDeveloperLine, WriteErrorLine,
    ''' WriteUserInfoLine and WriteWarningLine read it.
    ''' </summary>
    Private _traceSwitch As System.Diagnostics.TraceSwitch

    ''' <summary>
    ''' Gets a reference to the trace switch.
    ''' </summary>
    ''' <value>TraceSwitch is a System.Diagnostics.TraceSwitch read only property.</value>
    ''' <remarks>Use this read only property to reference switch level.</remarks>
    Public ReadOnly Property TraceSwitch() As System.Diagnostics.TraceSwitch
        Get
            Return Me._traceSwitch
        End Get
    End Property

    ''' <summary>
    ''' Returns true of a new data file should be created.
    ''' </summary>
    ''' <value>UseNewDataFile is a Boolean property.</value>
    ''' <remarks>Use this property to find whether to use a new data file. the file will
    ''' be check for containing today's date.  If not contained, then a new data file must be created. </remarks>
    Public ReadOnly Property UseNewDataFile() As Boolean
        Get
            ' True when the path is Nothing or empty, or when Text.Manager.Contains does not
            ' report today's date, formatted with DateFormat and Gopher.CultureInfo, inside it.
            Return Me._filePathName Is Nothing OrElse Me._filePathName.Length = 0 OrElse Not Text.Manager.Contains(Me._filePathName, _
                DateTime.Now.ToString(Me._dateFormat, Gopher.CultureInfo))
        End Get
    End Property

#End Region

#Region " On..."

    Private Sub onInstantiate(ByVal traceSwitch As System.Diagnostics.TraceSwitch)
        ' Only stores the switch; no file is created until the first write.
        Me._traceSwitch = traceSwitch
    End Sub

#End Region

End Class
End Namespace

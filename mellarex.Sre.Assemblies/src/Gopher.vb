Imports System.Reflection
Imports System.IO
Imports System.Windows.Forms
Imports mellarex.Sre
Imports mellarex.Support
Imports mellarex.Support.IO

''' <summary>
''' Defines the application gopher responsible for high level interactions between
''' the user and the application.
''' </summary>
''' <remarks>
''' The application has some attributes shared between the various classes that need to access them.
''' This class defines static properties that are global to the applications.
''' <para>
''' The <see cref="Gopher">gopher class</see> follows the singleton pattern
''' used to allow only one instance of the class.
''' Singletons implement a shared method to instantiate or allow access to the class.
''' The singleton class is sealed so that nobody can derive a class from it and create instances.
''' </para>
''' </remarks>
Friend NotInheritable Class Gopher
    Inherits mellarex.Sre.Gopher

    ' declare an instance of this gopher
    Private Shared _instance As Gopher

    ''' <summary>
    ''' Initializes the gopher and joins the shared code log.
    ''' </summary>
    Private Sub New()
        ' _sre is Shared but assigned here. Because GetInstance builds only one instance, it is
        ' set once per run, and it stays Nothing until the first GetInstance call.
        _sre = mellarex.Sre.Gopher.GetInstance
        ' From here on, every Log event raised by the shared-code gopher is routed to this
        ' instance's logMessage handler, until Dispose removes it.
        AddHandler mellarex.Sre.Gopher.Log, AddressOf Me.logMessage
    End Sub

    ''' <summary>
    ''' Gets reference to this class.
    ''' </summary>
    ''' <value>Returns an instance of the class.</value>
    ''' <remarks>
    ''' Implements a shared method to instantiate or allow access to the class in a singleton
    ''' pattern.
    ''' </remarks>
    Public Shared ReadOnly Property GetInstance() As Gopher
        Get
            ' if the instance was allocated, do not reallocate.
            If _instance Is Nothing Then
                ' The instance is created on first access. Main reads GetInstance only after
                ' AddTraceListeners, so LogWriter and TraceLevelSwitch already exist when the Log
                ' handler is attached.
                _instance = New Gopher()
            End If
            Return _instance
        End Get
    End Property

#Region " DISPOSABLE SUPPORT "

    ' To detect redundant calls
    Private disposed As Boolean

    ''' <summary>
    ''' Handles object removal.
    ''' </summary>
    ''' <param name="disposing">
    ''' Explicit call or not.
    ''' </param>
    ''' <remarks>
    ''' Executed by the sub Dispose and Finalize methods.
    ''' </remarks>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      ' The Finally makes sure the base class Dispose runs even if releasing _sre throws.
      Try
         ' The flag makes repeated calls no-ops for this class's own cleanup, while MyBase.Dispose
         ' is still called each time.
         If Not Me.disposed Then
            ' On the finalizer path (disposing False) no other objects are touched, and only the
            ' disposed flag is set.
            If disposing Then

               ' Free other state (managed objects).
               If _sre IsNot Nothing Then
                  ' remove log event handlers 
                  RemoveHandler mellarex.Sre.Gopher.Log, AddressOf Me.logMessage
                  ' The handler is removed before _sre is disposed, so no Log event can reach this
                  ' instance while or after the shared-code gopher shuts down.
                  _sre.Dispose()
                  _sre = Nothing
               End If
               ' RemoveTraceListeners also clears _traceLevelSwitch, so a later TraceLevelSwitch
               ' read builds a new switch from configuration.
               Gopher.RemoveTraceListeners()
               _traceLevelSwitch = Nothing

               ' This method is usually used to dispose of managed resources.
               If _logWriter IsNot Nothing Then
                  ' After this, LogWriter returns Nothing until AddTraceListeners runs again.
                  _logWriter = Nothing
               End If

               ' release the trace level.
               If _traceLevelSwitch IsNot Nothing Then
                  _traceLevelSwitch = Nothing
               End If

               ' Unregister this object from the finalization queue in case 
               ' dispose is called by the user. This will prevent it from
               ' being called twice.
               GC.SuppressFinalize(Me)

            End If

            Me.disposed = True
         End If
      Finally

         ' Invoke the base class dispose method
         MyBase.Dispose(disposing)

      End Try
    End Sub

#End Region

#Region " DESIGN MODE "

    ''' <summary>
    ''' The culture is captured once and kept, so later changes to the thread's culture are not
    ''' picked up.
    ''' </summary>
    Private Shared _cultureInfo As Globalization.CultureInfo

    ''' <summary>
    ''' Gets the culture info for handling numeric and date values robustly.
    ''' </summary>
    Public Shared ReadOnly Property CultureInfo() As Globalization.CultureInfo
        Get
            If _cultureInfo Is Nothing Then
                ' This takes the culture of whichever thread reads the property first. During
                ' startup in Main, that is the thread that runs Application.Run.
                _cultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
            End If
            Return _cultureInfo
        End Get
    End Property

    Private Shared _designMode As String
    Private Shared _inDesignMode As Boolean
    ''' <summary>
    ''' Returns True if design mode is <c>true</c>.
    ''' </summary>
    Public Shared ReadOnly Property InDesignMode() As Boolean
        Get
            ' for fast processing, if the status is not saved, then save it
            ' this is equivalent to the singleton pattern.
            If _designMode Is Nothing Then
                _designMode = _inDesignMode.ToString(Gopher.CultureInfo)
            End If

            ' return the result
            Return _inDesignMode
        End Get
    End Property
#End Region

#Region " INSTRUMENTS, ERROR PROVIDERS, AND LOG "

    ''' <summary>
    ''' _sre is filled by the constructor and cleared by Dispose, so Sre returns Nothing before
    ''' GetInstance is first called and after disposal.
    ''' </summary>
    Private Shared _sre As mellarex.Sre.Gopher
    ''' <summary>
    ''' Gets reference the shared code gopher class.
    ''' </summary>
    ''' <value>The Shared code gopher.</value>
    ''' <remarks>
    ''' </remarks>
    Public Shared ReadOnly Property Sre() As mellarex.Sre.Gopher
        Get
            Return _sre
        End Get
    End Property

#End Region

#Region " COMMAND LINE "

    Private Shared _processedCommandArguments As Boolean
    ''' <summary>
    ''' Gets or sets the condition for processing command arguments
    ''' </summary>
    Public Shared Property ProcessedCommandArguments() As Boolean
        Get
            Return _processedCommandArguments
        End Get
        Set(ByVal value As Boolean)
            _processedCommandArguments = value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores the array reference that Main received, and the getter hands out that same
    ''' array, not a copy.
    ''' </summary>
    Private Shared _commandArguments() As String
    ''' <summary>
    ''' Gets or sets the command line arguments.
    ''' </summary>
    Public Shared Property CommandArguments() As String()
        Get
            Return _commandArguments
        End Get
        Set(ByVal value As String())
            _commandArguments = value
        End Set
    End Property

#End Region

#Region " LOG AND LOGGING "

    ''' <summary>
    ''' Adds a user message to the user log.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub logMessage(ByVal sender As Object, ByVal e As LogEventArgs)
        ' The two flags act independently. Log sends the message to the main panel log and the log
        ' file, while Show puts it on the main panel status line, so an event can do both, either
        ' or neither.
        If e.Log Then logMessage(e)

        If e.Show Then
            MainPanel.DefInstance.ShowStatusMessage(e.Message)
        End If

    End Sub

    ''' <summary>
    ''' Adds a message to the user and log.
    ''' </summary>
    Private Shared Sub logMessage(ByVal e As LogEventArgs)
        ' This unpacks the event data into the three-argument overload, which applies the
        ' condition to both the panel log and the log file.
        logMessage(e.Condition, e.Category, e.Message)
    End Sub

    ''' <summary>
    ''' Adds a message to the Test and Log.
    ''' </summary>
    Public Shared Sub logMessage(ByVal condition As Boolean, ByVal category As Category, ByVal message As String)

        ' add to the user log and display
        MainPanel.DefInstance.LogMessage(condition, category, message)

        ' add to the log 
        Gopher.LogWriter.WriteLineIf(condition, category, message)

    End Sub

    ''' <summary>
    ''' Adds a message to the error log.
    ''' </summary>
    ''' <param name="message">Message or nothing</param>
    ''' <param name="ex">Error or nothing</param>
    ''' <remarks>
    ''' </remarks>
    Public Shared Sub logMessage(ByVal message As String, ByVal ex As Exception)

        ' The message and the exception are handled independently. Either may be empty or Nothing,
        ' and when both are given, both are logged.
        If Not String.IsNullOrEmpty(message) Then
            ' The condition is the switch's TraceError value, which is True when the configured
            ' level is Error, Warning, Info or Verbose, and False only when the level is Off.
            Gopher.logMessage(_traceLevelSwitch.TraceError, Category.Error, message)
        End If

        If ex IsNot Nothing Then
            ' The short message goes to both the panel and the file, and the full ToString text
            ' with the stack trace is written to the log file only.
            Gopher.logMessage(_traceLevelSwitch.TraceError, Category.Error, ex.Message)
            Gopher.LogWriter.WriteLineIf(_traceLevelSwitch.TraceError, Category.Error, ex.ToString)
        End If

    End Sub


    ''' <summary>
    ''' Adds information to the TEST log
    ''' </summary>
    Public Shared Sub LogInfoUserMessage(ByVal message As String)
        ' Each of these wrappers fixes a level and a category. For example, this one writes only
        ' when the configured level is Info or Verbose, while the warning wrappers also write at
        ' the Warning level.
        Gopher.logMessage(TraceLevelSwitch.TraceInfo, Category.User, message)
    End Sub


    ''' <summary>
    ''' Adds information to the TEST log
    ''' </summary>
    Public Shared Sub LogVerboseUserMessage(ByVal message As String)
        Gopher.logMessage(TraceLevelSwitch.TraceVerbose, Category.User, message)
    End Sub


    ''' <summary>
    ''' Adds warning to the TEST log
    ''' </summary>
    Public Shared Sub LogWarningDeveloperMessage(ByVal message As String)
        Gopher.logMessage(TraceLevelSwitch.TraceWarning, Category.Developer, message)
    End Sub

    ''' <summary>
    ''' Adds warning to the TEST log
    ''' </summary>
    Public Shared Sub LogWarningWarningMessage(ByVal message As String)
        Gopher.logMessage(TraceLevelSwitch.TraceWarning, Category.Warning, message)
    End Sub

    ''' <summary>
    ''' This is assigned in AddTraceListeners and cleared in Dispose, so it is Nothing before
    ''' listeners are added.
    ''' </summary>
    Private Shared _logWriter As LogWriter
    ''' <summary>
    ''' Gets the log writer instance
    ''' </summary>
    Public Shared ReadOnly Property LogWriter() As LogWriter
        Get
            Return _logWriter
        End Get
    End Property

#End Region

#Region " TEXT WRITER AND EVENT LOG TRACING "

    ''' <summary>
    ''' These are kept in shared fields so RemoveTraceListeners can hand the same stream, event log
    ''' and listeners back to Tracers for removal.
    ''' </summary>
    Private Shared _traceLog As Stream
    Private Shared _textWriterTraceListener As TextWriterTraceListener
    Private Shared _eventLog As EventLog
    Private Shared _eventLogTraceListener As EventLogTraceListener

    Private Shared _textWriterSwitch As BooleanSwitch
    ''' <summary>
    ''' Returns true if using the a Text writing Trace Listener.
    ''' </summary>
    ''' <value>
    ''' The display value is determined by setting the system environment
    ''' variable <c>Trace + applicationname</c> to <c>True</c> or <c>1</c> (true) or
    ''' <c>False</c> or 0 (false).
    ''' </value>
    Public Shared ReadOnly Property UsingTextWriter() As Boolean
        Get
            ' for fast processing, if the status is not saved, then save it
            ' this is equivalent to the singleton pattern.
            If _textWriterSwitch Is Nothing Then
                ' Enabled is read from the configured value for the switch name TraceTextWriter.
                ' With no configured value, BooleanSwitch defaults to False and no text writer
                ' listener is added.
                _textWriterSwitch = New BooleanSwitch("TraceTextWriter", "True(1) if using a Trace Text Writer")
            End If

            ' return the result
            Return _textWriterSwitch.Enabled
        End Get
    End Property

    Private Shared _eventLogSwitch As BooleanSwitch
    ''' <summary>
    ''' Returns true if using the Event Log Trace Listener.
    ''' </summary>
    ''' <value>
    ''' The display value is determined by setting the system environment
    ''' variable <c>Trace + applicationname</c> to <c>True</c> or <c>1</c> (true) or
    ''' <c>False</c> or 0 (false).
    ''' </value>
    Public Shared ReadOnly Property UsingEventLog() As Boolean
        Get
            ' for fast processing, if the status is not saved, then save it
            ' this is equivalent to the singleton pattern.
            If _eventLogSwitch Is Nothing Then
                ' The same rule applies to the switch name TraceEventLog, which decides whether
                ' AddTraceListeners adds the event log listener.
                _eventLogSwitch = New BooleanSwitch("TraceEventLog", "True(1) if using a Trace Event Log")
            End If

            ' return the result
            Return _eventLogSwitch.Enabled
        End Get
    End Property

    Private Shared _traceLevelSwitch As TraceSwitch
    ''' <summary>
    ''' Gets refernce to the trace level switch.
    ''' </summary>
    ''' <remarks>
    ''' This switch is defined in <c>My Project-Properties-Debugging</c>.
    ''' </remarks>
    Public Shared ReadOnly Property TraceLevelSwitch() As TraceSwitch
        Get

            ' for fast processing, if the status is not saved, then save it
            ' this is equivalent to the singleton pattern.

            If _traceLevelSwitch Is Nothing Then
                ' The level comes from the configured value for the switch name TraceLevel, and it
                ' is Off when unconfigured. When it is Off, every TraceError, TraceInfo and
                ' TraceVerbose condition used for logging is False.
                _traceLevelSwitch = New TraceSwitch("TraceLevel", "Trace Level Switch")
            End If

            ' Return the result
            Return _traceLevelSwitch

        End Get
    End Property

    ''' <summary>
    ''' Creates a folder under the application parent folder.
    ''' </summary>
    Friend Overloads Shared Function CreateApplicationSiblingFolder(ByVal folderName As String) As String

        ' determine path to one level back
        Dim folderPath As String = New FileInfo(System.Windows.Forms.Application.ExecutablePath).Directory.Parent.FullName

        ' get reference to the parent directory
        Dim parentFolder As New DirectoryInfo(folderPath)

        ' if the parent folder exists
        If parentFolder.Exists Then

            ' get reference to the new sub-directory
            parentFolder = parentFolder.CreateSubdirectory(folderName)

            ' The new folder sits beside the executable's own folder. For example, an executable
            ' in C:\App\bin gives C:\App\Logs. An empty string is returned when the parent or the
            ' new folder is not found, and callers check for that length.
            If parentFolder.Exists Then

                ' set the path to the new folder
                folderPath = parentFolder.FullName

            Else

                ' set the folder path to nothing
                folderPath = String.Empty

            End If

        Else

            ' set the folder path to nothing
            folderPath = String.Empty

        End If

        ' return the new folder path
        Return folderPath

    End Function

    ''' <summary>
    ''' Adds the trace listeners.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Friend Shared Sub AddTraceListeners()

        ' Notes: When using a single trace source, we could add a textwriter listener, an
        '        event log listener, and our own console listener at one time and display  
        '        messages might appear several time or not appear at all.

        ' Enabling Tracing using a Text Writer
        If UsingTextWriter Then Tracers.AddTextWriterTracer(_traceLog, _textWriterTraceListener)

        ' Enable tracing using the event log
        If UsingEventLog Then Tracers.AddEventLogTracer(_eventLog, _eventLogTraceListener, FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly.Location).ToString)

        ' set up the log writer
        _logWriter = New LogWriter(TraceLevelSwitch)

        ' get the path to the sibling folder Logs.
        Dim path As String = CreateApplicationSiblingFolder("Logs")

        ' if we have a folder path to the Logs folder, use it otherwise, the log file path name will be 
        ' set to the temp or local user's directory in the log writer constructor.
        If path.Length > 0 Then
            ' The full name is the Logs folder, a directory separator, the title that BuildFileTitle builds
            ' from an empty prefix and the writer's date format, and then the writer's file
            ' extension.
            path = String.Format(Gopher.CultureInfo, "{0}{3}{1}{2}", path, LogWriter.BuildFileTitle(String.Empty, _logWriter.DateFormat, False), _logWriter.FileExtension, System.IO.Path.DirectorySeparatorChar)
            ' The path is set after construction, so the writer's own default location is replaced
            ' only when the Logs folder was found.
            _logWriter.FilePathName = path
        End If

    End Sub

    ''' <summary>
    ''' Removes trace listeners.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Friend Shared Sub RemoveTraceListeners()

        ' remove the handlers
        Tracers.RemoveTextWriterTraceListener(_traceLog, _textWriterTraceListener)
        ' Dispose calls this routine, and it detaches both listeners whether or not the switches
        ' had enabled them.
        Tracers.RemoveEventLogTraceListener(_eventLog, _eventLogTraceListener)
        If _traceLevelSwitch IsNot Nothing Then
            _traceLevelSwitch = Nothing
        End If

    End Sub

#End Region

End Class

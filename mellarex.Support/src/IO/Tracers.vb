Option Strict On
Option Explicit On

Imports mellarex.Support.Processes
Imports System.String
Imports System.IO

Imports System.Diagnostics
Imports System.Globalization

Namespace IO
''' <summary>
''' Methods for setting event and text log tracers and listeners.
''' </summary>
''' <remarks>
''' To save the trace information, follow the standard .Net here and build the configuration file as follows:
''' <code language="XML">
''' &lt;configuration&gt;
'''      &lt;system.diagnostics&gt;
'''            &lt;trace autoflush="true" indentsize="3"&gt;
'''                  &lt;listeners&gt;
'''                  &lt;/listeners&gt;
'''            &lt;/trace&gt;
'''      &lt;/system.diagnostics&gt;
'''&lt;/configuration&gt;
''' </code></remarks>
Public NotInheritable Class Tracers

#Region " CONSTRUCTION "

    ''' <summary>
    ''' Private constructor for this class to make it not instantiable.
    ''' </summary>
    Private Sub New()
        ' All members are shared, and the private constructor keeps callers from creating
        ' instances.
        MyBase.New()
    End Sub

#End Region

#Region " METHODS "

    ''' <summary>
    ''' Adds a traced text listener.
    ''' </summary>
    ''' <param name="traceLog">
    ''' The <see cref="System.IO.Stream">stream</see> instance where tracing might go to.
    ''' </param>
    ''' <param name="textWriterTraceListener">
    ''' The <see cref="System.Diagnostics.TextWriterTraceListener">textWriter Traced
    ''' Listener</see> instance to receive the trace statements..
    ''' </param>
    ''' <exception cref="mellarex.Support.TracerException"></exception>
    ''' <remarks>
    ''' To save the trace information to a file add the following entries to the 
    ''' application configuration file:
    ''' <code language="XML">
    ''' &lt;configuration&gt;
    '''      &lt;system.diagnostics&gt;
    '''            &lt;trace autoflush="true" indentsize="3"&gt;
    '''                  &lt;listeners&gt;
    '''                  &lt;/listeners&gt;
    '''            &lt;/trace&gt;
    '''      &lt;/system.diagnostics&gt;
    '''&lt;/configuration&gt;
    ''' </code>
    ''' </remarks>
    Public Shared Sub AddTextWriterTracer(ByRef traceLog As Stream, ByRef textWriterTraceListener As TextWriterTraceListener)

        Dim failureCaption As String = String.Empty
        Dim logFileName As String = String.Empty
        Try

            ' The name is tl, then a four-digit year, a zero-padded two-digit month and day, then
            ' .log, so all runs on the same day share one file; it has no directory, so it
            ' resolves against the current working directory.
            Dim durationDateTime As DateTime = DateTime.Now
            logFileName = String.Format(CultureInfo.CurrentCulture, "tl{0}{1}{2}{3}", _
                    durationDateTime.Year.ToString(CultureInfo.CurrentCulture), _
                    durationDateTime.Month.ToString(CultureInfo.CurrentCulture).PadLeft(2, "0"c), _
                    durationDateTime.Day.ToString(CultureInfo.CurrentCulture).PadLeft(2, "0"c), _
                    ".log")
            ' Opens the file in Append mode, creating it when it is missing, and adds a listener
            ' for it to the shared Trace.Listeners collection.
            addTextWriterTraceListener(logFileName, traceLog, textWriterTraceListener)

        Catch ex As Exception

            ' On failure the caller's stream and listener are passed to the removal routine; the
            ' empty Finally catches nothing, so an exception there propagates in place of the
            ' TracerException.
            Try
                RemoveTextWriterTraceListener(traceLog, textWriterTraceListener)
            Finally
            End Try

            failureCaption = "Failed adding text writer trace listener to log program execution."

            ' The original exception becomes the inner exception, so any failure from opening the
            ' file or setting up the listener surfaces as TracerException.
            Throw New Support.TracerException(failureCaption, ex)

        End Try

    End Sub

    ''' <summary>Adds an event log listener to the trace listeners collection.
    ''' </summary>
    ''' <param name="eventLog">
    ''' An <see cref="System.Diagnostics.EventLog">event log</see> instance. This value must not be nothing.
    ''' </param>
    ''' <param name="eventLogTraceListener">
    ''' An <see cref="System.Diagnostics.EventLogTraceListener">event log trace listener</see>
    ''' instance.  This value must not be nothing.
    ''' </param>
    ''' <param name="applicationPathName">
    ''' The full path and name of the application.  The name of the log will be
    ''' taken from this.  Events will be logged in the Application log.
    ''' </param>
    ''' <exception cref="mellarex.Support.TracerException"></exception>
    ''' <remarks>
    ''' The <paramref name="eventLog">eventLog</paramref> and
    ''' <paramref name="eventLogTraceListener">eventLogTraceListener</paramref> so that
    ''' they can be disposed of properly.
    ''' </remarks>
    Public Shared Sub AddEventLogTracer(ByRef eventLog As EventLog, _
        ByRef eventLogTraceListener As EventLogTraceListener, _
        ByVal applicationPathName As String)

        Dim failureCaption As String = String.Empty
        Dim logName As String = String.Empty
        Try

            ' For example, "Tool.exe" yields "Tool"; the folders are dropped and the file name is
            ' cut at its first dot, and Nothing or empty falls back to "generic".
            If applicationPathName Is Nothing OrElse applicationPathName.Length = 0 Then
                logName = "generic"
            Else
                logName = Path.GetFileName(applicationPathName).Split(New Char() {"."c})(0)
            End If
            ' The same name serves as both the event log name and the event source name.
            addEventLogTraceListener(logName, logName, eventLog, eventLogTraceListener)

        Catch ex As Exception

            Try
                ' As in AddTextWriterTracer, exceptions from this cleanup are not caught and would
                ' replace the TracerException.
                RemoveEventLogTraceListener(eventLog, eventLogTraceListener)
            Finally
            End Try

            ' The inner exception keeps the original cause, such as a failed source registration.
            failureCaption = "Failed adding trace listeners to log program execution."

            Throw New Support.TracerException(failureCaption, ex)

        End Try
    End Sub

    ''' <summary>Safely removes a trace listener.
    ''' </summary>
    ''' <param name="eventLog">
    ''' An <see cref="System.Diagnostics.EventLog">event log</see> instance to release.
    ''' </param>
    ''' <param name="eventLogTraceListener">
    ''' An <see cref="System.Diagnostics.EventLogTraceListener">event log trace listener</see>
    ''' instance to release.
    ''' </param>
    ''' <remarks>
    ''' Use this method to remove a trace listener.
    ''' </remarks>
    Public Shared Sub RemoveEventLogTraceListener(ByVal eventLog As System.ComponentModel.Component, _
                                    ByVal eventLogTraceListener As System.Diagnostics.TraceListener)
        ' Nothing is done when the listener is Nothing, including disposing the event log;
        ' otherwise the listener is detached from Trace before it is disposed, so later Trace
        ' calls do not reach it.
        If eventLogTraceListener IsNot Nothing Then
            Trace.Listeners.Remove(eventLogTraceListener)
            eventLogTraceListener.Dispose()
            eventLogTraceListener = Nothing
            eventLog.Dispose()
            eventLog = Nothing
        End If
    End Sub

    ''' <summary>Safely disposes of text write trace listener and closes its file.
    ''' </summary>
    ''' <param name="traceLog">
    ''' A the <see cref="System.IO.Stream">Stream</see> instance to dispose of.</param>
    ''' <param name="textWriterTraceListener">
    ''' A the <see cref="System.Diagnostics.TextWriterTraceListener">TextWriter Trace Listener</see>
    ''' instance to dispose of.</param>
    Public Shared Sub RemoveTextWriterTraceListener(ByVal traceLog As Stream, _
                                            ByVal textWriterTraceListener As System.Diagnostics.TraceListener)

        ' The listener and the stream are handled independently, so either may be Nothing; the
        ' listener is removed and disposed before the stream is flushed and closed.
        If textWriterTraceListener IsNot Nothing Then
            Trace.Listeners.Remove(textWriterTraceListener)
            textWriterTraceListener.Dispose()
            textWriterTraceListener = Nothing
        End If
        If traceLog IsNot Nothing Then
            traceLog.Flush()
            traceLog.Close()
            traceLog = Nothing
        End If
    End Sub

    ''' <summary>Adds an event log listener to the trace listeners collection.
    ''' </summary>
    ''' <param name="logName">
    ''' Specifies the name of a custom event log to create or use.
    ''' </param>
    ''' <param name="sourceName">
    ''' Specifies the source name with which to create or 
    ''' identify the event log 
    ''' by registering it as an event source.
    ''' </param>
    ''' <param name="newEventLog">
    ''' Sets an <see cref="System.Diagnostics.EventLog">event log</see> instance. 
    ''' on return to the new event log. 
    ''' </param>
    ''' <param name="newEventLogTraceListener">
    ''' Sets an <see cref="System.Diagnostics.EventLogTraceListener">event log trace listener</see>
    ''' instance on return to the new event log trace listener.
    ''' </param>
    Private Shared Function addEventLogTraceListener(ByVal logName As String, ByVal sourceName As String, _
        ByRef newEventLog As EventLog, ByRef newEventLogTraceListener As EventLogTraceListener) As Boolean

        ' Empty names are rejected as well as Nothing, both with ArgumentNullException, which
        ' AddEventLogTracer wraps into TracerException.
        If logName Is Nothing OrElse logName.Length = 0 Then
            Throw New ArgumentNullException("logName")
        End If
        If sourceName Is Nothing OrElse sourceName.Length = 0 Then
            Throw New ArgumentNullException("sourceName")
        End If

        ' A trace event source must be registered for each program setting the trace to an event log.
        If Not EventLog.SourceExists(sourceName) Then
            ' Registering a new source needs administrative rights; once the source exists, later
            ' runs skip this step.
            EventLog.CreateEventSource(sourceName, logName)
        End If

        ' By default, if the event source has not been used yet, then the account 
        ' running this code will need administrative privilege to write to the event log.
        newEventLog = New EventLog(logName)
        ' The listener writes through this EventLog, so its entries carry the source name and go
        ' to the named log.
        newEventLog.Source = sourceName
        newEventLogTraceListener = New EventLogTraceListener(newEventLog)

        Trace.Listeners.Add(newEventLogTraceListener)
        ' AutoFlush is process-wide, so from here on every listener in Trace.Listeners is flushed
        ' after each write.
        Trace.AutoFlush = True

        ' Always returns True when it returns at all; failures surface only as exceptions.
        Return True

    End Function

    ''' <summary>Enables the trace log.
    ''' </summary>
    ''' <remarks>
    ''' The caller is responsible for disposing of these resources once trace logging
    ''' is done.
    ''' </remarks>
    Private Shared Function addTextWriterTraceListener(ByVal pathName As String, ByRef newTraceLog As Stream, _
                    ByRef newTextWriterTraceListener As System.Diagnostics.TextWriterTraceListener) As Boolean

        ' The path is the date-based name built by AddTextWriterTracer; an empty path is rejected
        ' just like Nothing.
        If pathName Is Nothing OrElse pathName.Length = 0 Then
            Throw New ArgumentNullException("pathName")
        End If

        ' Create new trace log file stream
        newTraceLog = New FileStream(pathName, FileMode.Append)
        ' Set up a text write traced listener using the trace log stream
        newTextWriterTraceListener = New TextWriterTraceListener(newTraceLog)
        ' Set the trace to this listener
        Trace.Listeners.Add(newTextWriterTraceListener)
        ' enable auto flush capability
        Trace.AutoFlush = True

        ' Like addEventLogTraceListener, it either returns True or throws.
        Return True

    End Function

#End Region

End Class

End Namespace

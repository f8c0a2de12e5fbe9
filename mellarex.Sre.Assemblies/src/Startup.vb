Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO
Imports mellarex.Sre
Imports mellarex.Support
Imports mellarex.Support.IO
Imports mellarex.Support.Exceptions

''' <summary>
''' Provides the <see cref="Startup">Application startup class</see>.
''' </summary>
''' <remarks>
''' </remarks>
Class Startup

    Private Shared _statusMessage As String

    ''' <summary>
    ''' Starts the application.
    ''' </summary>
    ''' <remarks>
    ''' Instantiting the global error handler at the beginning of the main routine prevents  
    ''' dependent components from being loaded and initiated before the error handler is 
    ''' instantiated. This allows trapping possible loading errors.
    ''' </remarks>
    Friend Shared Sub Main( _
                ByVal cmdArgs() As String)
        ' When the call returns True, this process exits with code 0 before the error handler,
        ' trace listeners, log writer or gopher exist, so nothing is traced or logged for the
        ' duplicate start.
        If Support.Processes.Manager.ActivatedPreviousInstance(Process.GetCurrentProcess.ProcessName) Then
            Environment.Exit(0)
            Application.Exit()
        End If

        ' the statements above must execute before the handler below because the 
        ' handler is in a different thread. In addition, the debugger does not handle VB exceptions and always stops at the exception
        If Not Gopher.InDesignMode Then AddHandler Application.ThreadException, AddressOf Application_ThreadException


        ' show the hourglass cursor
        Cursor.Current = Cursors.AppStarting
        ' Sleep(0) gives up the rest of this thread's time slice to other ready threads before the
        ' startup work begins.
        System.Threading.Thread.Sleep(0)

        Dim exitCode As Integer = 0

        Try
            ' The inner Try splits startup failures in two: errors already of type BaseException
            ' are shown as they are, and any other exception is first wrapped so the same display
            ' receives a BaseException.
            Try
                ' set trace listeners
                Gopher.AddTraceListeners()

                ' this must be before calling the application.
                Dim mc As Gopher = Gopher.GetInstance

                ' log that application started
                Trace.WriteLineIf(Gopher.TraceLevelSwitch.TraceVerbose, "Application gopher started")

                ' saved the command arguments
                Gopher.CommandArguments = cmdArgs

                ' turn off the hourglass cursor since all should be okay at this point.
                Cursor.Current = Cursors.Default

                ' Called before MainPanel.DefInstance is fetched and run, so the styles are in
                ' place before the main window is shown.
                Skybound.VisualStyles.VisualStyleProvider.EnableVisualStyles()

                ' start the application
                Application.Run(MainPanel.DefInstance())

                ' Application.Run returns only when the main window's message loop ends, and the
                ' process then ends with exit code 0.
                Return

            Catch ex As BaseException
                ' If showing the ExceptionDisplay itself throws, a plain message box is shown
                ' instead, so the user still learns the program is ending.
                Try
                    ' display the error.
                    ' if fail to show exception, use a message box
                    Dim disp As New mellarex.Support.Exceptions.ExceptionDisplay
                    ' An Abort result ends the process at once with code -1, skipping the trace
                    ' and log lines below. Any other result falls through to logging and the same
                    ' exit code.
                    If disp.ShowDialog(ex) = Windows.Forms.DialogResult.Abort Then
                        Environment.Exit(-1)
                        Application.Exit()
                    End If
                Catch statusException As Exception
                    ' The text joins the error message, a comma and two line breaks before the
                    ' notice. For example, "Bad file" becomes "Bad file," then a blank line, then
                    ' "Program will end after this message." The caption is the product file
                    ' title.
                    MessageBox.Show(String.Format(Gopher.CultureInfo, "{0},{1}{1}Program will end after this message.", ex.Message, Environment.NewLine), Support.Product.File.Title(), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                End Try

                ' log any error
                Trace.WriteLineIf(Gopher.TraceLevelSwitch.TraceError, ex.Message)
                ' Logging happens only after the user has dismissed the dialog, and the process
                ' then ends with -1 whatever the dialog returned.
                Gopher.LogWriter.WriteErrorLine(ex.Message)
                exitCode = -1 : Return

            Catch ex As Exception

                ' This fixed notice becomes the message of the wrapping exception, and the caught
                ' exception is passed along with it.
                _statusMessage = "Program will end after this message."

                ' The wrapper lets ExceptionDisplay receive the same BaseException type as in the
                ' branch above, whatever exception was actually thrown.
                Dim baseEx As New BaseException(_statusMessage, ex)
                Try
                    ' display the error.
                    ' if fail to show exception, use a message box
                    Dim disp As New mellarex.Support.Exceptions.ExceptionDisplay
                    If disp.ShowDialog(baseEx) = Windows.Forms.DialogResult.Abort Then
                        Environment.Exit(-1)
                        Application.Exit()
                    End If
                Catch statusException As Exception
                    ' Unlike the first branch, this fallback shows the message of the failure
                    ' raised by the display itself.
                    MessageBox.Show(statusException.Message, Support.Product.File.Title(), MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

                ' log any error
                Trace.WriteLineIf(Gopher.TraceLevelSwitch.TraceError, ex.Message)
                ' The trace gets the caught exception's message and the log file its full text,
                ' and then the process ends with -1.
                Gopher.LogWriter.WriteErrorLine(ex.ToString)
                exitCode = -1 : Return

            End Try
        Finally

            ' show the default cursor
            Cursor.Current = Cursors.Default

            ' restore the application gopher on exit
            Gopher.GetInstance.Dispose()

            ' remove custom error handler
            RemoveHandler Application.ThreadException, AddressOf Application_ThreadException

            ' clean up.
            GC.Collect()

            Environment.Exit(exitCode)

        End Try

    End Sub

    ''' <summary>
    ''' Handles the thread exceptions.
    ''' </summary>
    ''' <param name="sender">
    ''' The source of the event
    ''' </param>
    ''' <param name="e">
    ''' A <see cref="System.Threading.ThreadExceptionEventArgs"/> 
    ''' that contains the event data.
    ''' </param>
    Friend Shared Sub Application_ThreadException(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)

        ' The error is traced and logged before any dialog is tried, so it reaches the log even if
        ' displaying it fails. The trace gets only the message, while the log file gets the full
        ' ToString text with the stack trace.
        Trace.WriteLineIf(Gopher.TraceLevelSwitch.TraceError, e.Exception.Message)
        Gopher.LogWriter.WriteErrorLine(e.Exception.ToString)

        Try
            Dim disp As New mellarex.Support.Exceptions.ExceptionDisplay
            ' Abort ends the process. Any other result returns from the handler, and Windows Forms
            ' then keeps running the message loop after the exception.
            If disp.ShowDialog(e.Exception) = Windows.Forms.DialogResult.Abort Then
                Environment.Exit(-1)
                Application.Exit()
            End If

        Catch ex As Exception
            ' This runs only when the ExceptionDisplay could not be shown. It shows the full text
            ' of the innermost exception, and the Finally ends the process with -1 even if this
            ' message box fails too.
            Try
                MessageBox.Show(String.Format(Gopher.CultureInfo, "Fatal Error{0}{0}{1}", Environment.NewLine, e.Exception.GetBaseException.ToString), _
                        "Fatal Error", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error, _
                        MessageBoxDefaultButton.Button1, _
                        MessageBoxOptions.DefaultDesktopOnly)
            Finally
                ' if control got here, tell the operating system to exit since the
                ' state of the application might be non-deterministic.
                Environment.Exit(-1)
                Application.Exit()
            End Try

        End Try

    End Sub

End Class

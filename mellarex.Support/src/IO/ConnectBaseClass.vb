Namespace IO
''' <summary> Base classs for <see cref="IMessageBased">message based</see> classes.
''' </summary>
Public MustInherit Class ConnectBaseClass
    Implements IDisposable

#Region "Construction and destruction"

    ''' <summary>
    ''' Initializes a new instance of the <see cref="ConnectBaseClass" /> class.
    ''' </summary>
    Protected Sub New()
        ' Delegates to the named constructor with an empty name, so ToString falls back to the
        ' type name.
        MyClass.new(String.Empty)
    End Sub

    ''' <summary>Initializes a new instance of the <see cref="ConnectBaseClass" /> class.</summary>
    ''' <param name="instanceName">Name of the instance.</param>
    Protected Sub New(ByVal instanceName As String)

        MyBase.New()
        ' The name is stored as given; ToString tests for Nothing and empty and falls back to the
        ' type name in both cases.
        Me._instanceName = instanceName

    End Sub

    ''' <summary>Disposes of the resources (other than memory) used by the <see cref="ConnectBaseClass" />.</summary>
    ''' <remarks>Executes in two distinct scenarios as determined by its disposing parameter.  
    ''' If True, the method has been called directly or indirectly by a user's code--managed and unmanaged 
    ''' resources can be disposed.  If False, the method has been called by the runtime from inside 
    ''' the finalizer and you should not reference other objects--only unmanaged resources can be disposed.</remarks>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)

        If Not Me.disposed Then

            ' If disposing equals true, dispose all managed and unmanaged resources.
            If (disposing) Then

                ' Dispose managed resources.
                Me._statusMessage = String.Empty
                ' After clearing, ToString, and so any log folder or switch name built from it
                ' later, reverts to the type name.
                Me._instanceName = String.Empty

                ' Note that this is not be thread safe.
                GC.SuppressFinalize(Me)
            End If

        End If
        ' The flag is set outside the test, so the finalizer path, which releases nothing here,
        ' also marks the object disposed and repeat calls do nothing.
        Me.disposed = True

    End Sub

    ''' <summary> Disposes of the resources (other than memory) used by the <see
    ''' cref="ConnectBaseClass" />.</summary>
    ''' <remarks> Because Win98 does not support Overrides.  The
    ''' <see cref="IDisposable.Dispose">Dispose</see> procedure is overload instead of Overridable.  
    ''' This is Ok when we dispose of this class directly.  However, when this class is inherited,
    ''' the inheriting class must designate is Dispose procedure as Overloads overriding the 
    ''' base class <see cref="IDisposable.Dispose">Dispose</see>.</remarks>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose

        ' Runs the managed clean-up path, which is also the only path that suppresses the
        ' finalizer.
        Dispose(True)

    End Sub

    ''' <summary>
    ''' Shared by both Dispose paths; False until the first call.
    ''' </summary>
    Dim disposed As Boolean

    ''' <summary>
    ''' This destructor will run only if the Dispose method 
    ''' does not get called.
    ''' </summary>
    ''' <remarks>Do not provide destructors in types derived from this class.</remarks>
    Protected Overrides Sub Finalize()

        ' Do not re-create Dispose clean-up code here.
        ' Calling Dispose(false) is required for readibility 
        ' and maintainability.
        Dispose(False)

    End Sub

#End Region

#Region " Connect "

    ''' <summary>
    ''' Connect the device
    ''' </summary>
    Public Overridable Function Connect() As Boolean
        ' This base version only records the state and reports True; an override can open the real
        ' link before setting the flag.
        Me.IsConnected = True
        Return Me.IsConnected
    End Function

    ''' <summary>
    ''' Disconnect the device from the controller.
    ''' </summary>
    Public Overridable Function Disconnect() As Boolean
        Me.IsConnected = False
        ' Returns True once the flag is cleared, so both Connect and Disconnect report success as
        ' True.
        Return Not Me.IsConnected
    End Function

#End Region

#Region " Instance name"

    ''' <summary>
    ''' Holds the instance name.
    ''' </summary>
    Private _instanceName As String = String.Empty

    Public Overrides Function ToString() As String
        ' The instance name doubles as the device folder name under Logs and as part of the
        ' LogWriterSwitch name, so characters invalid in a path make the folder creation fail.
        If Me._instanceName IsNot Nothing AndAlso Me._instanceName.Length > 0 Then
            Return Me._instanceName
        Else
            ' Object.ToString gives the full type name.
            Return MyBase.ToString
        End If
    End Function


#End Region

#Region " Log writer "

    ''' <summary>
    ''' Created on the first read of LogWriter and then kept; later changes to TraceLevelSwitch or
    ''' the instance name do not reach it.
    ''' </summary>
    Private _logWriter As LogWriter
    ''' <summary>
    ''' Gets an instance of the LogWriter.
    ''' </summary>
    ''' <value>LogWriter is a System.Object.</value>
    ''' <remarks>Use this property to get an instance of LogWriter.</remarks>
    Protected ReadOnly Property LogWriter() As LogWriter
        Get
            If Me._logWriter Is Nothing Then
                ' TraceLevelSwitch has to be assigned before this first read, because the writer
                ' keeps the switch it is given.
                Me._logWriter = New LogWriter(Me.TraceLevelSwitch)
                ' Build the path to the application path + sibling folder
                Dim path As String = Manager.CreateApplicationSiblingFolder("Logs")
                ' For instance "Meter1" with the executable in X\App\bin, the sibling folder is
                ' X\App\Logs, the device folder X\App\Logs\Meter1, and the file that folder plus
                ' the date in DateFormat and ".log"; an empty sibling path leaves FilePathName
                ' empty, so the first write builds a path beside the executable.
                If path.Length > 0 Then
                    ' appened a device folder
                    path = path & "\" & Me.ToString & "\"
                    ' create the folder if necessary
                    path = Manager.CreateFolder(path)
                    ' add the path to the file name
                    path = String.Format(Gopher.CultureInfo, _
                                "{0}\{1}{2}", path, mellarex.Support.IO.LogWriter.BuildFileTitle(String.Empty, Me._logWriter.DateFormat, False), Me._logWriter.FileExtension)
                    ' Set the full file path name
                    Me._logWriter.FilePathName = path
                End If
            End If
            ' The file name carries the day it was built; on a later day LogWriter.WriteLine
            ' rebuilds the path with BuildFilePathName, which places it beside the executable
            ' rather than in the device folder.
            Return Me._logWriter
        End Get
    End Property

    ''' <summary>
    ''' Inserts an enty into the log file.
    ''' </summary>
    ''' <param name="category">Specifies the <see cref="Category">entry category</see>.</param>
    ''' <param name="message">Specifies the message</param>
    Protected Sub LogMessage(ByVal category As Category, ByVal message As String)
        ' While the switch is disabled nothing is written and the LogWriter is never created; a
        ' BooleanSwitch with no configured value starts disabled.
        If Me.UsingLogWriter Then
            Me.LogWriter.WriteLine(category, message)
        End If
    End Sub

    Private _logWriterSwitch As System.Diagnostics.BooleanSwitch
    ''' <summary>
    ''' The <see cref="System.Diagnostics.BooleanSwitch">switch</see> used to control
    ''' data logging.
    ''' </summary>
    ''' <value>Boolean value type.</value>
    ''' <remarks>
    ''' True if using the Log writer; otherwise, False.
    ''' </remarks>
    Public Property LogWriterSwitch() As Diagnostics.BooleanSwitch
        Get
            If Me._logWriterSwitch Is Nothing Then
                ' The name is "Datalog" followed by ToString, for example "DatalogMeter1", which
                ' is the name looked up in the configuration switches; it is fixed at the first
                ' read.
                Dim name As String = String.Format(Gopher.CultureInfo, "Datalog{0}", Me)
                Me._logWriterSwitch = New System.Diagnostics.BooleanSwitch(name, "True(1) if using a Log Writer")
            End If
            Return Me._logWriterSwitch
        End Get
        Set(ByVal Value As Diagnostics.BooleanSwitch)
            Me._logWriterSwitch = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns true if using the Log writer; otherwise, False.
    ''' </summary>
    ''' <value>Boolean value type.</value>
    ''' <remarks>
    ''' The <see cref="System.Diagnostics.BooleanSwitch">switch</see> used to control
    ''' data logging.
    ''' </remarks>
    Public Property UsingLogWriter() As Boolean
        Get
            ' Reading this creates the switch on first use, so the instance name has to be set
            ' before the first check.
            Return Me.LogWriterSwitch.Enabled
        End Get
        Set(ByVal value As Boolean)
            Me.LogWriterSwitch.Enabled = value
        End Set
    End Property

    Private _traceLevelSwitch As Diagnostics.TraceSwitch
    ''' <summary>
    ''' The <see cref="System.Diagnostics.TraceSwitch">Switch</see> used to control
    ''' the information presented to the user. 
    ''' </summary>
    ''' <value>TraceSwitchTextReader is a System.Diagnostics.TraceSwitch.</value>
    Protected Property TraceLevelSwitch() As System.Diagnostics.TraceSwitch
        Get
            If Me._traceLevelSwitch Is Nothing Then
                ' Every instance uses the same configured name "TraceLevel", so one configuration
                ' entry sets the level for all devices unless a caller assigns its own switch.
                Me._traceLevelSwitch = New Diagnostics.TraceSwitch("TraceLevel", "Trace Level Switch")
            End If
            Return Me._traceLevelSwitch
        End Get
        Set(ByVal Value As System.Diagnostics.TraceSwitch)
            Me._traceLevelSwitch = Value
        End Set
    End Property

#End Region

#Region " message based "

    ''' <summary> Returns true if the instrument is connected. </summary>
    Public Property IsConnected() As Boolean

    ''' <summary> Gets or sets the instance name. </summary>
    Public Property InstanceName() As String
        Get

            ' if we have an instance name, just report it.
            If Me._instanceName IsNot Nothing AndAlso Me._instanceName.Length > 0 Then
                Return Me._instanceName
            Else
                ' MyBase here is Object, so the fallback is the full type name, the same as
                ' ToString gives.
                Return MyBase.ToString()
            End If

        End Get
        Set(ByVal value As String)
            Me._instanceName = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the status message.
    ''' </summary>
    Dim _statusMessage As String = String.Empty
    Public Property StatusMessage() As String
        Get
            Return Me._statusMessage
        End Get
        Set(ByVal value As String)
            Me._statusMessage = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True and is only stored here.
    ''' </summary>
    Dim _usingDevices As Boolean = True
    Public Property UsingDevices() As Boolean
        Get
            Return Me._usingDevices
        End Get
        Set(ByVal value As Boolean)
            Me._usingDevices = value
        End Set
    End Property

#End Region

End Class

End Namespace

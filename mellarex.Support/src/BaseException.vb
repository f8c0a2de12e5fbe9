Imports System.Security.Permissions
Imports System.Security.Principal
Imports System.Collections.Specialized
Imports System.Runtime.Serialization
Imports System.Threading

''' <summary>
''' An exception which allows neat collected information to be transmitted to a dialog for the user
''' Reporting.  (Conversely, does not allow the user to receive a dump in some potentially unfriendly form.)
''' </summary>
''' <remarks>
''' Sets up the infrastructure needed to allow Application's ThreadException handler to create a neat
''' dialog for user response.
''' </remarks>
<Serializable()> _
Public Class BaseException
    Inherits System.Exception

#Region " Construction "

    ''' <summary>
    ''' Default message used only by the parameterless constructor; derived classes declare their
    ''' own constant of the same name and pass it up through the message constructor instead.
    ''' </summary>
    Private Const _defMessage As String = "failed support operation."

    Public Sub New()
        MyBase.New(_defMessage)
        ' Each public constructor gathers machine, identity, domain and OS details at the moment
        ' of construction, after the field initializers have already stamped CreatedDateTime with
        ' the local time.
        obtainEnvironmentInformation()
    End Sub

    Public Sub New(ByVal message As String)
        MyBase.New(message)
        obtainEnvironmentInformation()
    End Sub

    ''' <summary> Initializes a new instance of the mellarex.Exceptions object </summary>
    Public Sub New(ByVal message As String, ByVal innerException As System.Exception)
        ' The inner exception is kept by System.Exception; the environment details are read here,
        ' so a wrapping exception reports the machine and identities of the thread that wrapped
        ' it.
        MyBase.New(message, innerException)
        obtainEnvironmentInformation()
    End Sub

    ''' <summary>
    ''' Required for serializable classes; uses base implementation to restore private fields.  Not implementable, therefore vanilla
    ''' version.
    ''' </summary>
    <Security.Permissions.SecurityPermission(SecurityAction.LinkDemand, Flags:=SecurityPermissionFlag.SerializationFormatter)> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' The base constructor restores message, inner exception and stack trace; the statements
        ' below then restore the added fields, so the details describe where the exception was
        ' created, not the process that deserializes it.
        MyBase.New(info, context)
        If info Is Nothing Then Return

        ' Exception Support: restore serialized properties.
        _machineName = info.GetString("machineName")
        ' Keys read here must match, letter for letter, those written in GetObjectData (note the
        ' spelling "OSversion"); the SerializationInfo getters throw SerializationException when a
        ' key is absent, so renaming one side breaks the other.
        _createdDateTime = info.GetDateTime("createdDateTime")
        _appDomainName = info.GetString("appDomainName")
        _threadIdentity = info.GetString("threadIdentity")
        _windowsIdentity = info.GetString("windowsIdentity")
        _OSVersion = info.GetString("OSversion")
        ' GetValue returns the object stored under the key as the requested type, and the cast
        ' recovers the collection; any pairs that catchers added before serialization arrive with
        ' it.
        _additionalInformation = DirectCast(info.GetValue("additionalInformation", GetType(System.Collections.Specialized.NameValueCollection)), System.Collections.Specialized.NameValueCollection)
    End Sub

#End Region

#Region " System Exception implemtation "

    ''' <summary>
    ''' Adds add'l info slots to the SOAP fault
    ''' </summary>
    <Security.Permissions.SecurityPermission(SecurityAction.Demand, SerializationFormatter:=True)> _
    Public Overrides Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        If info Is Nothing Then Return

        If info Is Nothing Then Exit Sub

        ' Exception Support: add serialized properties.
        info.AddValue("machineName", _machineName, GetType(String))
        ' Stored as a DateTime value so the receiving side reads it back with GetDateTime rather
        ' than parsing text.
        info.AddValue("createdDateTime", _createdDateTime)
        info.AddValue("appDomainName", _appDomainName, GetType(String))
        info.AddValue("threadIdentity", _threadIdentity, GetType(String))
        info.AddValue("windowsIdentity", _windowsIdentity, GetType(String))
        info.AddValue("OSversion", _OSVersion, GetType(String))
        ' The whole collection is written under one key, so every name/value pair added by
        ' catchers crosses the serialization boundary.
        info.AddValue("additionalInformation", _additionalInformation, GetType(System.Collections.Specialized.NameValueCollection))

        ' Exception Support: allow base classes to add their own.
        MyBase.GetObjectData(info, context)
    End Sub

#End Region

#Region " Additional mellarex.Exceptions Properties "

    ''' <summary>
    ''' Lets any catcher add to this information to pass it on to another function higher up the stack
    ''' </summary>
    Private _additionalInformation As New System.Collections.Specialized.NameValueCollection()

    ''' <summary>
    ''' Lets any catcher add to this information to pass it on to another function higher up the stack
    ''' </summary>
    Public ReadOnly Property AdditionalInformation() As System.Collections.Specialized.NameValueCollection
        Get
            ' Returns the field itself, so callers add entries directly and every later holder of
            ' this exception sees them.
            Return _additionalInformation
        End Get

    End Property

    ''' <summary>
    ''' Returns current AppDomain value.
    ''' </summary>
    Private _appDomainName As String = String.Empty

    ''' <summary>
    ''' Returns current AppDomain value.
    ''' </summary>
    Public ReadOnly Property AppDomainName() As String
        Get
            Return _appDomainName
        End Get
    End Property

    ''' <summary>
    ''' The DateTime at which this exceptin was created.
    ''' </summary>
    Private _createdDateTime As DateTime = System.DateTime.Now

    ''' <summary>
    ''' The DateTime at which this exceptin was created.
    ''' </summary>
    Public ReadOnly Property CreatedDateTime() As DateTime
        Get
            ' Set by the field initializer when the instance is built, in local time; the
            ' deserializing constructor overwrites it with the sender's value.
            Return _createdDateTime
        End Get
    End Property

    ''' <summary>
    ''' The machine on which this exception occurred.
    ''' </summary>
    Private _machineName As String = String.Empty

    ''' <summary>
    ''' The machine on which this exception occurred.
    ''' </summary>
    Public ReadOnly Property MachineName() As String
        Get
            Return _machineName
        End Get
    End Property

    ''' <summary> Shows the operating system version. </summary>
    Private _OSVersion As String = Environment.OSVersion.ToString()


    ''' <summary> Shows the operating system version. </summary>
    Public ReadOnly Property OSVersion() As String

        Get
            ' Filled twice on construction: first by the field initializer, then again in
            ' obtainEnvironmentInformation, which substitutes N/A for an empty value.
            Return _OSVersion
        End Get
    End Property

    ''' <summary> Returns current ThreadIdentity value. </summary>
    Private _threadIdentity As String = String.Empty

    ''' <summary> Returns current ThreadIdentity value. </summary>
    Public ReadOnly Property ThreadIdentityName() As String
        Get
            Return _threadIdentity
        End Get
    End Property

    ''' <summary> Returns current WindowsIdentity value. suitable for event log </summary>
    Private _windowsIdentity As String = String.Empty

    ''' <summary> Returns current WindowsIdentity value. suitable for event log </summary>
    Public ReadOnly Property WindowsIdentityName() As String
        Get
            Return _windowsIdentity
        End Get

    End Property

    ''' <summary>
    ''' Collects information from the system necessary to fill in
    ''' mellarex.Exceptions properties above.
    ''' </summary>
    Private Sub obtainEnvironmentInformation()

        Try
            ' Each lookup sits in its own Try so one failure does not stop the rest; the empty
            ' Catch swallows the error, and Finally turns the field's initial empty string into
            ' N/A, so a failed or empty lookup reads N/A.
            _machineName = System.Environment.MachineName
        Catch
        Finally
            If _machineName.Length = 0 Then
                _machineName = "N/A"
            End If
        End Try

        Try
            ' Thread.CurrentPrincipal belongs to the constructing thread; an unnamed identity
            ' gives an empty name, which becomes N/A below.
            _threadIdentity = Thread.CurrentPrincipal.Identity.Name
        Catch
        Finally
            If _threadIdentity.Length = 0 Then
                _threadIdentity = "N/A"
            End If
        End Try

        Try
            _windowsIdentity = WindowsIdentity.GetCurrent().Name
        Catch
        Finally
            If _windowsIdentity.Length = 0 Then
                _windowsIdentity = "N/A"
            End If
        End Try

        Try
            ' FriendlyName of the default application domain is normally the executable file name.
            _appDomainName = System.AppDomain.CurrentDomain.FriendlyName
        Catch
        Finally
            If _appDomainName.Length = 0 Then
                _appDomainName = "N/A"
            End If
        End Try

        Try
            ' Repeats the value already taken by the field initializer, inside the same Try and
            ' N/A pattern as the other fields.
            _OSVersion = System.Environment.OSVersion.ToString
        Catch
        Finally
            If _OSVersion.Length = 0 Then
                _OSVersion = "N/A"
            End If
        End Try
    End Sub

#End Region

End Class
''' <summary>
''' An exception which allows neat collected information to be transmitted to a dialog for the user
''' Reporting.  (Conversely, does not allow the user to receive a dump in some potentially unfriendly form.)
''' </summary>
<Serializable()> _
Public Class TracerException
    Inherits BaseException
#Region " Construction "

    ''' <summary>
    ''' Shadows the base constant; the parameterless constructor passes it to the base message
    ''' constructor, so the environment details are still gathered.
    ''' </summary>
    Private Const _defMessage As String = "failed tracer operation."

    Public Sub New()
        MyBase.New(_defMessage)
    End Sub

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    ''' <summary> Initializes a new instance of the mellarex.Exceptions object </summary>
    Public Sub New(ByVal message As String, ByVal innerException As System.Exception)
        ' Environment details are gathered by the BaseException constructor this call reaches.
        MyBase.New(message, innerException)
    End Sub

    ''' <summary>
    ''' Required for serializable classes; uses base implementation to restore private fields.
    ''' </summary>
    <Security.Permissions.SecurityPermission(SecurityAction.LinkDemand, Flags:=SecurityPermissionFlag.SerializationFormatter)> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' All restoring of the added fields happens in BaseException; this class keeps no state of
        ' its own to serialize.
        MyBase.New(info, context)
    End Sub

#End Region

End Class
''' <summary>
''' An exception which allows neat collected information to be transmitted to a dialog for the user
''' Reporting.  (Conversely, does not allow the user to receive a dump in some potentially unfriendly form.)
''' </summary>
<Serializable()> _
Public Class ConfigurationException
    Inherits BaseException

#Region "Construction "
    ''' <summary>
    ''' Shadows the base constant and is passed up by the parameterless constructor, which still
    ''' gathers the environment details.
    ''' </summary>
    Private Const _defMessage As String = "failed configuration operation."

    Public Sub New()
        MyBase.New(_defMessage)
    End Sub

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    ''' <summary> Initializes a new instance of the mellarex.Exceptions object </summary>
    Public Sub New(ByVal message As String, ByVal innerException As System.Exception)
        MyBase.New(message, innerException)
    End Sub

    ''' <summary>
    ''' Required for serializable classes; uses base implementation to restore private fields.
    ''' </summary>
    <Security.Permissions.SecurityPermission(SecurityAction.LinkDemand, Flags:=SecurityPermissionFlag.SerializationFormatter)> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Delegates completely to BaseException, which restores message, stack and environment
        ' fields.
        MyBase.New(info, context)
    End Sub
#End Region

End Class

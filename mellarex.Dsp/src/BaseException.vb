Imports System.Runtime.Serialization
Imports System.Collections.Specialized

Imports System.Globalization ' = Culture Info
Imports System.Threading ' = thread principal
Imports System.Security.Principal ' = Windows identity
Imports System.AppDomain ' = App Domain

''' <summary>
''' Serializable together with the serialization constructor and GetObjectData, so the
''' environment fields below travel with the exception when it is serialized.
''' </summary>
<Serializable()> _
Public Class BaseException
    Inherits Exception

#Region " CONSTRUCTORS "

    ''' <summary>
    ''' Message used by the parameterless constructor.
    ''' </summary>
    Private Const _defMessage As String = "Failed Calculating the Fourier transform."

    ''' <summary>
    ''' The formatting constructors build the message with String.Format under
    ''' Gopher.CultureInfo and never call obtainEnvironmentInformation. Their machine, identity
    ''' and domain names therefore stay empty strings. Only the OS version and creation time get
    ''' values, from their field initializers.
    ''' </summary>
    Protected Sub New( _
                    ByVal messageFormat As String, _
                    ByVal data1 As String)
        MyBase.New(String.Format(Gopher.CultureInfo, messageFormat, data1))
    End Sub

    Protected Sub New( _
                    ByVal messageFormat As String, _
                    ByVal data1 As String, _
                    ByVal data2 As String)
        ' The {0} and {1} placeholders in messageFormat take data1 and data2.
        MyBase.New(String.Format(Gopher.CultureInfo, messageFormat, data1, data2))
    End Sub

    ''' <summary>
    ''' The default constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New(_defMessage)
        ' Environment details are gathered after the base message is set. Every public
        ' constructor does this.
        obtainEnvironmentInformation()
    End Sub

    ''' <summary>
    ''' Creates the base exception with information.
    ''' </summary>
    ''' <param name="message">Specifies the exception message.</param>
    Public Sub New(ByVal message As String)
        MyBase.New(message)
        obtainEnvironmentInformation()
    End Sub

    ''' <summary>
    ''' Inner exceptions.  Requires an existing or empty inner exception.
    ''' </summary>
    ''' <param name="message">Message on this level.</param>
    ''' <param name="innerException">Inner exceptions item</param>
    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        ' The inner exception is passed to the base unchanged and is exposed through
        ' InnerException.
        MyBase.New(message, innerException)
        obtainEnvironmentInformation()
    End Sub

    ''' <summary>
    ''' Deserializers this object instance.
    ''' </summary>
    ''' <param name="info">Specifies the serialization information.</param>
    ''' <param name="context">Specifies the serialization context.</param>
    Protected Sub New(ByVal info As SerializationInfo, _
     ByVal context As StreamingContext)
        ' The base restores the message and inner exception. The field initializers run after
        ' this call, and the stored values below then overwrite them.
        MyBase.New(info, context)

        ' if the serialization information is empty, quietly return no data.
        If info Is Nothing Then Return

        ' Deserialize everything
        If Not info Is Nothing Then

            ' These keys must match those written by GetObjectData, including the casing of
            ' OSversion. A missing key makes the SerializationInfo getters throw
            ' SerializationException.
            _machineName = info.GetString("machineName")
            ' The stored creation time replaces the one the initializer took during
            ' deserialization.
            _createdDateTime = info.GetDateTime("createdDateTime")
            _appDomainName = info.GetString("appDomainName")
            _threadIdentity = info.GetString("threadIdentity")
            _windowsIdentity = info.GetString("windowsIdentity")
            _OSVersion = info.GetString("OSversion")
            _additionalInformation = CType(info.GetValue("additionalInformation", _
                GetType(NameValueCollection)), NameValueCollection)

        End If

    End Sub

#End Region

#Region " ENVIRONMENT INFORMATION "

    ''' <summary>
    ''' Serializes this instance.
    ''' </summary>
    ''' <param name="info">Specifies the serialization information.</param>
    ''' <param name="context">Specifies the serialization context.</param>
    <Security.Permissions.SecurityPermission(Security.Permissions.SecurityAction.Demand, SerializationFormatter:=True)> _
    Public Overrides Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext)

        ' if the serialization information is empty, quietly return no data.
        If info Is Nothing Then Return

        ' Serialize everything to the serialization output buffer.
        If Not info Is Nothing Then

            ' These seven keys are exactly what the serialization constructor reads back. The
            ' base data is added after them.
            info.AddValue("machineName", _machineName, GetType(String))
            info.AddValue("createdDateTime", _createdDateTime)
            info.AddValue("appDomainName", _appDomainName, GetType(String))
            info.AddValue("threadIdentity", _threadIdentity, GetType(String))
            info.AddValue("windowsIdentity", _windowsIdentity, GetType(String))
            info.AddValue("OSversion", _OSVersion, GetType(String))
            info.AddValue("additionalInformation", _additionalInformation, GetType(NameValueCollection))

        End If

        ' finished serializing base information.
        MyBase.GetObjectData(info, context)

    End Sub

    ''' <summary>
    ''' The initializer creates this per instance, so callers add entries directly through the
    ''' reference the property returns.
    ''' </summary>
    Private _additionalInformation As New NameValueCollection
    ''' <summary>
    ''' Returns the additional information collection.
    ''' </summary>
    ''' <value>The name value collection.</value>
    ''' <remarks>
    ''' Additional information is stored in a <see cref="NameValueCollection">name value collection.</see>
    ''' </remarks>
    Public ReadOnly Property AdditionalInformation() As NameValueCollection
        Get
            Return _additionalInformation
        End Get
    End Property

    Private _appDomainName As String = String.Empty
    ''' <summary>
    ''' Returns the Application Domain name.
    ''' </summary>
    ''' <value>A string.</value>
    Public ReadOnly Property AppDomainName() As String
        Get
            Return _appDomainName
        End Get
    End Property

    ''' <summary>
    ''' Local time from DateTime.Now, taken when the instance is built.
    ''' </summary>
    Private _createdDateTime As DateTime = DateTime.Now
    ''' <summary>
    ''' Returns the date time at which this instance was created.
    ''' </summary>
    ''' <value>A data time.</value>
    ''' <remarks>Occurs when the instance is created.</remarks>
    Public ReadOnly Property CreatedDateTime() As DateTime
        Get
            Return _createdDateTime
        End Get
    End Property

    Private _machineName As String = String.Empty
    ''' <summary>
    ''' Returns the machine name.
    ''' </summary>
    ''' <value>A String.</value>
    ''' <remarks>Returns the machine name to help identify the system.</remarks>
    Public ReadOnly Property MachineName() As String
        Get
            Return _machineName
        End Get
    End Property

    ''' <summary>
    ''' The initializer captures this so the formatting constructors also carry an OS version.
    ''' obtainEnvironmentInformation reads it again.
    ''' </summary>
    Private _OSVersion As String = Environment.OSVersion.ToString
    ''' <summary>
    ''' Returns the Operating system (OS) version.
    ''' </summary>
    ''' <value>A string.</value>
    Public ReadOnly Property OSVersion() As String
        Get
            Return _OSVersion
        End Get
    End Property

    Private _threadIdentity As String = String.Empty
    ''' <summary>
    ''' Returns the current thread's identity name.
    ''' </summary>
    ''' <value>A string.</value>
    ''' <remarks>
    ''' The thread identity is helpful in cases where the program generated thread different
    ''' from the thread that called the object.
    ''' </remarks>
    Public ReadOnly Property ThreadIdentityName() As String
        Get
            Return _threadIdentity
        End Get
    End Property

    Private _windowsIdentity As String = String.Empty
    ''' <summary>
    ''' Returns the current windows identity name.
    ''' </summary>
    ''' <value>A string.</value>
    ''' <remarks>
    ''' The windows identity will help when running under alternative identities.
    ''' Note that since .NET sitches identity, the windows identity may differ
    ''' from the thread identity.
    ''' </remarks>
    Public ReadOnly Property WindowsIdentityName() As String
        Get
            Return _windowsIdentity
        End Get
    End Property

    ''' <summary>
    ''' Each lookup has its own Try with an empty Catch, so one failure leaves the others
    ''' running. Each Finally replaces an empty result, whether from a failure or an empty name,
    ''' with N/A.
    ''' </summary>
    Private Sub obtainEnvironmentInformation()

        Try
            ' Environment.MachineName throws InvalidOperationException when the name cannot be
            ' read. The field then keeps its empty initial value and becomes N/A.
            _machineName = Environment.MachineName
        Catch
        Finally
            If _machineName.Length = 0 Then _machineName = "N/A"
        End Try

        Try
            ' This is the principal attached to the current thread, which can differ from the
            ' Windows account read next. An unauthenticated principal has an empty name and is
            ' recorded as N/A.
            _threadIdentity = Thread.CurrentPrincipal.Identity.Name
        Catch
        Finally
            If _threadIdentity.Length = 0 Then _threadIdentity = "N/A"
        End Try

        Try
            ' WindowsIdentity.GetCurrent returns the Windows account the code runs under. A
            ' SecurityException here leaves the value as N/A.
            _windowsIdentity = WindowsIdentity.GetCurrent().Name
        Catch
        Finally
            If _windowsIdentity.Length = 0 Then _windowsIdentity = "N/A"
        End Try

        Try
            ' Friendly name of the application domain the exception was created in.
            _appDomainName = AppDomain.CurrentDomain.FriendlyName
        Catch
        Finally
            If _appDomainName.Length = 0 Then _appDomainName = "N/A"
        End Try

        Try
            _OSVersion = Environment.OSVersion.ToString
        Catch
        Finally
            If _OSVersion.Length = 0 Then _OSVersion = "N/A"
        End Try

    End Sub

#End Region

End Class

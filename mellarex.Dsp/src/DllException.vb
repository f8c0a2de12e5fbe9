Imports System.Runtime.Serialization

''' <summary>
''' Defines an exception class that includes an error number value.
''' </summary>
<Serializable()> Public Class DllException
    Inherits BaseException

#Region " CONSTRUCTOR "

    ''' <summary>
    ''' Constructor for class <see cref="DllException"/>
    ''' that uses a default error message.
    ''' </summary>
    Public Sub New()
        ' Leaves ErrorNumber at zero, as do all constructors that take no error number.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructor for class <see cref="DllException"/>
    ''' that uses the specified message.
    ''' </summary>
    ''' <param name="message">The message string.<seealso cref="Exception.Message"/></param>
    Public Sub New( _
    ByVal message As String)

        ' The message is passed through unformatted and ErrorNumber stays zero.
        MyBase.New(message)

    End Sub

    ''' <summary>
    ''' Constructor for class <see cref="DllException"/>
    ''' that uses the specified message and Inner <see cref="Exception">exception</see>
    ''' </summary>
    ''' <param name="message">The message string.<seealso cref="Exception.Message"/></param>
    ''' <param name="innerException">A reference the inner (chained) 
    ''' <see cref="Exception">exception</see>.</param>
    ''' <seealso cref="Exception.InnerException"/>
    Public Sub New(ByVal message As String, ByVal innerException As Exception)

        ' Chains the inner exception without formatting; ErrorNumber stays zero.
        MyBase.New(message, innerException)

    End Sub

    ''' <summary>
    ''' Constructor for class <see cref="DllException"/>
    ''' that uses the specified message and error number.
    ''' </summary>
    ''' <param name="message">The message string.<seealso cref="Exception.Message"/></param>
    ''' <param name="errorNumber">The error number.</param>
    Public Sub New( _
    ByVal message As String, _
    ByVal errorNumber As Integer)

        ' The error number is folded into the message with the shared format, e.g. message
        ' "Open failed" and number 7 give "Open failed. The DLL returned error number 7". The
        ' format can be used in this base call, before the instance exists, only because it is
        ' a constant.
        MyBase.New(String.Format(Gopher.CultureInfo, _messageFormat, message, errorNumber))

        ' Assigned after the base call because MyBase.New must be the first statement;
        ' ErrorNumber returns this value.
        Me._errorNumber = errorNumber

    End Sub

    ''' <summary>
    ''' Constructor for class <see cref="DllException"/>
    ''' that uses the specified message, Inner <see cref="Exception">exception</see>
    ''' and error number.
    ''' </summary>
    ''' <param name="message">The message string.<seealso cref="Exception.Message"/></param>
    ''' <param name="errorNumber">The error number.</param>
    ''' <param name="innerException">A reference the inner (chained) 
    ''' <see cref="Exception">exception</see>.</param>
    ''' <seealso cref="Exception.InnerException"/>
    Public Sub New(ByVal message As String, ByVal errorNumber As Integer, ByVal innerException As Exception)

        ' Formats the message as the two-argument number constructor does and chains the inner
        ' exception, so the original failure stays reachable through InnerException.
        MyBase.New(String.Format(Gopher.CultureInfo, _messageFormat, message, errorNumber), innerException)

        Me._errorNumber = errorNumber

    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="Exception" /> class with serialized data.
    ''' </summary>
    ''' <param name="info">The <see cref="SerializationInfo"/> that holds the serialized object data about the exception being thrown.</param>
    ''' <param name="context">The <see cref="StreamingContext"/> that contains contextual information about the source or destination.</param>
    ''' <exception cref="ArgumentNullException">The <paramref name="info"/> parameter is null. </exception>
    ''' <exception cref="SerializationException">The class name is null or <see cref="Exception.HResult"/> is zero (0). </exception>
    ''' <filterpriority>1</filterpriority>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' The runtime calls this when rebuilding a serialized instance; the base class reads
        ' its own data and the error number is read here.
        MyBase.New(info, context)
        Me._errorNumber = info.GetInt32("ErrorNumber")
    End Sub


#End Region

#Region " Serialization "

    ''' <summary>
    ''' Gets the error number.
    ''' </summary>
    ''' <value>The error number returned by the library.</value>
    Public ReadOnly Property ErrorNumber() As Integer
        Get
            ' Zero unless one of the constructors taking an errorNumber was used.
            Return Me._errorNumber
        End Get
    End Property
    Private _errorNumber As Integer

    ''' <summary>
    ''' Gets the System information for serialization.
    ''' </summary>
    ''' <param name="info">The <see cref="System.Runtime.Serialization.SerializationInfo" /> parameter.</param>
    ''' <param name="context">The <see cref="System.Runtime.Serialization.StreamingContext" /> parameter.</param>
    Public Overrides Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.GetObjectData(info, context)
        info.AddValue("ErrorNumber", Me._errorNumber)
    End Sub

#End Region

#Region " CONSTANTS "

    ''' <summary>
    ''' Placeholder 0 takes the caller's message and 1 the error number. The period follows the
    ''' message directly, so a message already ending in a period shows two.
    ''' </summary>
    Private Const _messageFormat As String = "{0}. The DLL returned error number {1}"

#End Region

End Class

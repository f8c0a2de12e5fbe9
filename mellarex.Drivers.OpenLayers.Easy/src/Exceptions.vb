''' <summary>
''' Holds errors and programming exceptions from the Easy Smart Driver 
''' OpenLayers Module.  
''' </summary>
''' <remarks>Values are based on OlDaErrorCodes table...</remarks>
''' <history>
''' 3.1     12/06/03    3.1.2046. Changed to use Open Layers Common v. 9.2.1325.4743.
''' </history>
<Serializable()> _
Public Class DataAcquisitionException
    Inherits BaseException

    ''' <summary>
    ''' Message used when the exception is raised with no arguments; derived types supply their own
    ''' text through the message constructor instead.
    ''' </summary>
    Private Const _defMessage As String = "Failed accessing Open Layers data acquisition subsystem."
    ''' <summary>
    ''' Template with three placeholders: {0} the failing Open Layers function name, {1} the numeric
    ''' error code, {2} the driver's text for that code.
    ''' </summary>
    Private Const _messageFormat As String = "Failed accessing Open Layers data acquisition subsystem using the function '<{0}>' which returned error code '{1}' saying: '{2}'"

    ''' <summary>Initializes a new instance of the exception.</summary>
    Public Sub New()
        ' The parameterless form carries only the fixed text, with no function name or code.
        MyBase.New(_defMessage)
    End Sub

    ''' <summary>Initializes a new instance of the exception.</summary>
    ''' <param name="message">The message describing the exception conditions.</param>
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    ''' <summary>Initializes a new instance of the exception.</summary>
    ''' <param name="message">The message describing the exception conditions.</param>
    Public Sub New(ByVal message As String, ByVal innerException As System.Exception)
        MyBase.New(message, innerException)
    End Sub

    ''' <summary>Initializes a new instance of the exception.</summary>
    ''' <param name="callingFunction">Holds the function invoking this error code.</param>
    ''' <param name="errorCode">Holds the error code returned from this function.</param>
    Public Sub New(ByVal callingFunction As String, ByVal errorCode As Integer)
        ' Formats the template with its three arguments in placeholder order for BaseException; the text
        ' for {2} comes from Manager.FetchDAErrorMessage, so a call with a function name and code
        ' 5 carries that name, '5' and whatever message the manager returns for 5.
        MyBase.New(String.Format(Gopher.CultureInfo, _messageFormat, callingFunction, _
            errorCode, Manager.FetchDAErrorMessage(errorCode)))
    End Sub

    ''' <summary>Initializes a new instance of the exception from the Serialization Info.</summary>
    Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
        ' Deserialization constructor that lets the Serializable attribute restore the exception;
        ' this class adds no fields, so all restored state belongs to BaseException.
        MyBase.New(info, context)
    End Sub

End Class

''' <summary>
''' Thrown when failing to connect to an Open Layers data acquisition 
''' subsystem.
''' </summary>
<Serializable()> _
Public Class ConnectDataAcquisitionException
    Inherits DataAcquisitionException

    ''' <summary>
    ''' Replaces the acquisition default text; this class only ever chains through the base message
    ''' and serialization constructors, never the function-and-code one.
    ''' </summary>
    Private Const _defMessage As String = "Failed connecting to an Open Layers data acquisition subsystem."
    ''' <summary>
    ''' The single placeholder {0} is filled with the subsystem's board name.
    ''' </summary>
    Private Const _messageFormat As String = "Failed connecting to an Open Layers data acquisition subsystem on the {0} board."

    ''' <summary>Initializes a new instance of the exception.</summary>
    Public Sub New()
        ' The parameterless form uses this class's own connection text rather than the acquisition
        ' default.
        MyBase.New(_defMessage)
    End Sub

    ''' <summary>Initializes a new instance of the exception.</summary>
    ''' <param name="message">The message describing the exception conditions.</param>
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    ''' <summary>Initializes a new instance of the exception.</summary>
    ''' <param name="dataSubsystem">The subsystem that failed to connect.</param>
    Public Sub New(ByVal dataSubsystem As Subsystem)
        ' Formats with the culture Gopher cached, then hands the finished text to the base message
        ' constructor, e.g. BoardName "Board0" gives "... on the Board0 board."; a Nothing
        ' subsystem raises NullReferenceException here, before any base constructor runs.
        MyBase.New(String.Format(Gopher.CultureInfo, _messageFormat, dataSubsystem.BoardName))
    End Sub

    ''' <summary>Initializes a new instance of the exception.</summary>
    ''' <param name="message">The message describing the exception conditions.</param>
    Public Sub New(ByVal message As String, _
            ByVal innerException As System.Exception)
        MyBase.New(message, innerException)
    End Sub

    ''' <summary>Initializes a new instance of the exception from the Serialization Info.</summary>
    Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, _
            ByVal context As Runtime.Serialization.StreamingContext)
        ' Restores the exception through the DataAcquisitionException serialization constructor.
        MyBase.New(info, context)
    End Sub

End Class

''' <summary>
''' Thrown when failing to access an Open Layers data processing 
''' subsystem.
''' </summary>
<Serializable()> _
Public Class DataProcessingException
    Inherits BaseException

    ''' <summary>
    ''' Same structure as DataAcquisitionException, but it derives straight from BaseException, so a
    ''' handler catching DataAcquisitionException does not catch this one.
    ''' </summary>
    Private Const _defMessage As String = "failed accessing Open Layers data processing subsystem."
    Private Const _messageFormat As String = "failed accessing Open Layers data processing subsystem using the function '<{0}>' which returned error code '{1}' saying: '{2}'"

    ''' <summary>Initializes a new instance of the exception.</summary>
    Public Sub New()
        MyBase.New(_defMessage)
    End Sub

    ''' <summary>Initializes a new instance of the exception.</summary>
    ''' <param name="message">The message describing the exception conditions.</param>
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    ''' <summary>Initializes a new instance of the exception.</summary>
    ''' <param name="message">The message describing the exception conditions.</param>
    Public Sub New(ByVal message As String, _
            ByVal innerException As System.Exception)
        MyBase.New(message, innerException)
    End Sub

    ''' <summary>Initializes a new instance of the exception.</summary>
    ''' <param name="callingFunction">Holds the function invoking this error code.</param>
    ''' <param name="errorCode">Holds the error code returned from this function.</param>
    Public Sub New(ByVal callingFunction As String, ByVal errorCode As Integer)
        ' Same argument order as the acquisition variant, but the {2} text comes from
        ' Manager.FetchDspErrorMessage for the given code.
        MyBase.New(String.Format(Gopher.CultureInfo, _messageFormat, callingFunction, _
            errorCode, Manager.FetchDspErrorMessage(errorCode)))
    End Sub

    ''' <summary>Initializes a new instance of the exception from the Serialization Info.</summary>
    Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, _
            ByVal context As Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

End Class

''' <summary>
''' Thrown when failing to access an Open Layers Memory Management
''' subsystem.
''' </summary>
<Serializable()> _
Public Class MemoryException
    Inherits BaseException

    ''' <summary>
    ''' Also derives directly from BaseException, so it is caught neither as
    ''' DataAcquisitionException nor as DataProcessingException.
    ''' </summary>
    Private Const _defMessage As String = "failed accessing Open Layers memory management subsystem."
    Private Const _messageFormat As String = "failed accessing Open Layers memory management subsystem using the function '<{0}>' which returned error code '{1}' saying: '{2}'"

    ''' <summary>Initializes a new instance of the exception.</summary>
    Public Sub New()
        MyBase.New(_defMessage)
    End Sub

    ''' <summary>Initializes a new instance of the exception.</summary>
    ''' <param name="message">The message describing the exception conditions.</param>
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    ''' <summary>Initializes a new instance of the exception.</summary>
    ''' <param name="message">The message describing the exception conditions.</param>
    Public Sub New(ByVal message As String, _
            ByVal innerException As System.Exception)
        MyBase.New(message, innerException)
    End Sub

    ''' <summary>Initializes a new instance of the exception.</summary>
    ''' <param name="callingFunction">Holds the function invoking this error code.</param>
    ''' <param name="errorCode">Holds the error code returned from this function.</param>
    Public Sub New(ByVal callingFunction As String, ByVal errorCode As Integer)
        ' Only the lookup differs from the processing variant: the {2} text comes from
        ' Manager.FetchMemoryErrorMessage for the given code.
        MyBase.New(String.Format(Gopher.CultureInfo, _messageFormat, callingFunction, _
            errorCode, Manager.FetchMemoryErrorMessage(errorCode)))
    End Sub

    ''' <summary>Initializes a new instance of the exception from the Serialization Info.</summary>
    Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, _
            ByVal context As Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

End Class

''' <summary>
''' Thrown when a subsystem fails opening its board; Subsystem.Open names the failing step.
''' </summary>
<Serializable()> _
Public Class OperationOpenException
    Inherits BaseException

    ''' <summary>Initializes a new instance of the exception.</summary>
    ''' <param name="message">The message describing the exception conditions.</param>
    Public Sub New(ByVal message As String, ByVal innerException As System.Exception)
        MyBase.New(message, innerException)
    End Sub

End Class

''' <summary>
''' Thrown when a subsystem fails closing its board; Subsystem.Close names the failing step.
''' </summary>
<Serializable()> _
Public Class OperationCloseException
    Inherits BaseException

    ''' <summary>Initializes a new instance of the exception.</summary>
    ''' <param name="message">The message describing the exception conditions.</param>
    Public Sub New(ByVal message As String, ByVal innerException As System.Exception)
        MyBase.New(message, innerException)
    End Sub

End Class

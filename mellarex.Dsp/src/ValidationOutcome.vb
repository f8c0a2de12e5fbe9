''' <summary>
''' Specifies the outcome of a validation scenario.
''' </summary>
''' <remarks>
''' Use this structure to hold validation outcome and a failure reason if any, 
''' for instance if a value is expected to be null if not enough data was
''' collected.  
''' </remarks>
Public Structure ValidationOutcome

#Region " CONSTRUCTORS "

    Public Sub New(ByVal validated As Boolean, ByVal failureReason As String)
        ' Me.New() zero-initializes the structure first. A default ValidationOutcome, built
        ' without this constructor, reports Validated False and FailureReason Nothing.
        Me.New()
        Me._validated = validated
        Me._failureReason = failureReason
    End Sub

#End Region

#Region " PROPERTIES "

    Private _validated As Boolean

    ''' <summary>
    ''' Returns True if the value was validated.
    ''' </summary>
    Public ReadOnly Property Validated() As Boolean
        Get
            Return Me._validated
        End Get
    End Property

    ''' <summary>
    ''' Nothing for a default instance, and whatever the caller passed otherwise, including
    ''' Nothing.
    ''' </summary>
    Private _failureReason As String

    ''' <summary>
    ''' Returns the reason for validation failure.
    ''' </summary>
    Public ReadOnly Property FailureReason() As String
        Get
            Return Me._failureReason
        End Get
    End Property

#End Region

End Structure

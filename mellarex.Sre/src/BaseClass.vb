''' <summary>
''' Gives derived classes such as CalibrationLine the dispose pattern, an instance name and a status
''' message.
''' </summary>
Public MustInherit Class BaseClass : Implements IDisposable

#Region " I DISPOSABLE "

  ''' <summary>
  ''' Keep track of when the object is disposed.
  ''' </summary>
  Private disposed As Boolean

  ''' <summary>
  ''' This function disposes unmanaged resources.
  ''' </summary>
  Public Sub Dispose() Implements IDisposable.Dispose
    ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean).
    Dispose(True)
  End Sub

  ''' <summary>
  ''' dispose method for derived classes.  Should be overridden and should always call 
  ''' the base class.
  ''' </summary>
  ''' <param name="disposing">
  ''' Must be True if the dispose was invoked by the Public Dispose() method or False if
  ''' invoked by the class finalizer.
  ''' </param>
  Protected Overridable Sub Dispose(ByVal disposing As Boolean)

    ' The flag makes repeated Dispose calls no-ops; CalibrationLine keeps its own flag and calls
    ' this from a Finally block.
    If Not Me.disposed Then

      If disposing Then

        ' The strings are reset to empty rather than Nothing, so ToString and InstanceName still
        ' return text after disposal.
        Me._statusMessage = String.Empty
        Me._instanceName = String.Empty

        GC.SuppressFinalize(Me)

      End If

      ' Set state to disposed
      Me.disposed = True

    End If

  End Sub

#End Region

#Region " CONSTRUCTORS and DESTRUCTORS "

  ''' <summary>
  ''' Constructor for this class.
  ''' </summary>
  ''' <remarks>
  ''' Use this explicit constructor to initialize entities to there at instantiation.
  ''' </remarks>
  Protected Sub New()
    ' Chains to the named constructor with an empty name, so InstanceName falls back to the
    ' default ToString text.
    Me.New(String.Empty)
  End Sub

  ''' <summary>
  ''' Constructor for this class.
  ''' </summary>
  ''' <remarks>
  ''' Use this explicit constructor to initialize entities to there at instantiation.
  ''' </remarks>
  Protected Sub New(ByVal instanceName As String)
    MyBase.New()
    Me._instanceName = instanceName
  End Sub

#End Region

  Private _instanceName As String = String.Empty

  ''' <summary>
  ''' Returns the instance name if set; otherwise the default output of ToString.
  ''' </summary>
  ''' <remarks>
  ''' Overrides MyBase.ToString to allow the instancename Property to define the Output of ToString
  ''' </remarks>
  Public Overrides Function ToString() As String
    ' Also guards against Nothing, since the InstanceName setter accepts any value.
    If _instanceName IsNot Nothing AndAlso _instanceName.Length > 0 Then
      Return Me._instanceName
    Else
      Return MyBase.ToString
    End If
  End Function

  ''' <summary>
  ''' Gets or sets the instance  name which is used to identify this instance of the class.
  ''' </summary>
  Public Property InstanceName() As String
    Get
      ' MyBase.ToString here is Object.ToString, not this class's override, so an empty name
      ' yields the default type text without recursion.
      If Me._instanceName IsNot Nothing AndAlso Me._instanceName.Length > 0 Then
        Return Me._instanceName
      Else
        Return MyBase.ToString
      End If
    End Get
    Set(ByVal Value As String)
      Me._instanceName = Value
    End Set
  End Property

  Private _statusMessage As String = String.Empty
  Public Property StatusMessage() As String
    Get
      Return Me._statusMessage
    End Get
    Set(ByVal Value As String)
      Me._statusMessage = Value
    End Set
  End Property

End Class

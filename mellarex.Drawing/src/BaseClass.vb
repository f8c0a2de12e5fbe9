#Region " BASE CLASS "

''' <summary>
''' Provides a base class for the library objects.
''' </summary>
Public MustInherit Class BaseClass
	Implements IDisposable

#Region " CONSTRUCTION and CLEANUP "

	''' <summary>
	''' Construction performed here and at child classes.
	''' </summary>
	Protected Sub New()
		' Chains to the named constructor with an empty name, so ToString and InstanceName
		' fall back to the type name until a name is set.
		MyClass.New(String.Empty)
	End Sub

	''' <summary>
	''' Construction to explicitly set the instance name
	''' </summary>
	''' <param name="instanceName">The instance name</param>
	''' <remarks></remarks>
	Protected Sub New(ByVal instanceName As String)

		MyBase.New()

		'Assign the instance name
		Me._instanceName = instanceName

	End Sub

	''' <summary>
	''' Clean up here and at child classes
	''' </summary>
	''' <remarks></remarks>
	Public Overloads Sub Dispose() Implements IDisposable.Dispose

		' Passes True, so the fields are cleared and finalization is suppressed in one step.
		Dispose(True)

	End Sub

	''' <summary>
	''' Dispose the object
	''' </summary>
	''' <param name="disposing">true if disposing; false if not.</param>
	Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)

		' Later calls return here, so the fields are cleared only once.
		If Me.disposed Then Exit Sub

		' If disposing equals true, dispose all managed
		' and unmanaged resources.
		If disposing Then

			Me._statusMessage = String.Empty
			' Once this is cleared, ToString and InstanceName report the type name.
			Me._instanceName = String.Empty

			' Tell the garbage collector not to call the finalizer
			' because all the cleanup will already be done.
			GC.SuppressFinalize(Me)
		End If

		' Set on both paths, so a call with disposing False marks the object disposed without
		' clearing its fields.
		Me.disposed = True

	End Sub

	''' <summary>
	''' Is object disposed
	''' </summary>
	Private disposed As Boolean

#End Region

#Region " PRIVATE "

	''' <summary>
	''' The InstanceName setter can store Nothing here, so readers test for Nothing as well as
	''' for zero length.
	''' </summary>
	Private _instanceName As String = String.Empty
	Private _statusMessage As String = String.Empty

#End Region

#Region " PUBLIC "

	''' <summary>
	''' Handles display of the instance name
	''' </summary>
	Public Overrides Function ToString() As String

		' return instance name if defined; otherwise, use the base class method.
		If Me._instanceName IsNot Nothing AndAlso Me._instanceName.Length > 0 Then
			Return Me._instanceName
		Else
			' Object.ToString gives the full type name of the derived class.
			Return MyBase.ToString
		End If

	End Function

	''' <summary>
	''' Gets or sets the instance name.
	''' </summary>
	Public Property InstanceName() As String
		Get
			' Uses the same fallback as ToString, so after setting an empty string the getter
			' returns the type name and not the stored value.
			Return If(Me._instanceName IsNot Nothing AndAlso Me._instanceName.Length > 0, Me._instanceName, MyBase.ToString)
		End Get
		Set(ByVal value As String)
			' Stores the value with no check; Nothing or an empty string both trigger the
			' fallback.
			Me._instanceName = value
		End Set
	End Property

	''' <summary>
	''' Gets or sets the status message that is usually last error.
	''' </summary>
	Public Property StatusMessage() As String
		Get
			' Returns the stored value exactly as set, including Nothing.
			Return Me._statusMessage
		End Get
		Set(ByVal value As String)
			Me._statusMessage = value
		End Set
	End Property

#End Region

End Class

#End Region

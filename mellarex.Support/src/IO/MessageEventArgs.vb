Namespace IO
    ''' <summary>
    ''' Carries one status message and its trace level; both are fixed by the constructor and can
    ''' only be read afterwards.
    ''' </summary>
    Public Class MessageEventArgs
        Inherits System.EventArgs

#Region " CONSTRUCTION & CLEANUP "

        ''' <summary>
        ''' Stores both values as given, without checks, so a Nothing message stays Nothing instead
        ''' of the empty default.
        ''' </summary>
        Public Sub New(ByVal eventMessage As String, ByVal traceLevel As TraceLevel)
            MyBase.New()
            Me._eventMessage = eventMessage
            Me._traceLevel = traceLevel
        End Sub


#End Region

#Region " PROPERTIES "

        Private _eventMessage As String = ""

        Public ReadOnly Property EventMessage() As String
            Get
                Return Me._eventMessage
            End Get
        End Property

        Private _traceLevel As TraceLevel

        Public ReadOnly Property TraceLevel() As System.Diagnostics.TraceLevel
            Get
                Return Me._traceLevel
            End Get
        End Property

#End Region

    End Class

End Namespace

''' <summary>
''' Carries a message that the library's <see cref="Gopher.Log">Log</see> event hands to the program:
''' whether to log it, whether to show it, the trace condition, the category and the text.
''' </summary>
Public Class LogEventArgs
  Inherits System.EventArgs

  Public Sub New(ByVal log As Boolean, ByVal show As Boolean, ByVal condition As Boolean, _
                 ByVal category As mellarex.Support.IO.Category, ByVal message As String)
    MyBase.New()
    Me._log = log
    Me._show = show
    Me._condition = condition
    Me._category = category
    Me._message = message
  End Sub

  Private _log As Boolean
  ''' <summary>True if the message goes to the log.</summary>
  Public ReadOnly Property Log() As Boolean
    Get
      Return Me._log
    End Get
  End Property

  Private _show As Boolean
  ''' <summary>True if the message is shown to the user.</summary>
  Public ReadOnly Property Show() As Boolean
    Get
      Return Me._show
    End Get
  End Property

  Private _condition As Boolean
  ''' <summary>True if the trace level lets the message be written.</summary>
  Public ReadOnly Property Condition() As Boolean
    Get
      Return Me._condition
    End Get
  End Property

  Private _category As mellarex.Support.IO.Category
  ''' <summary>The message category.</summary>
  Public ReadOnly Property Category() As mellarex.Support.IO.Category
    Get
      Return Me._category
    End Get
  End Property

  Private _message As String
  ''' <summary>The message text.</summary>
  Public ReadOnly Property Message() As String
    Get
      Return Me._message
    End Get
  End Property

End Class

#Region " Imports "

Imports System.Math
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms

#End Region

Namespace WinForms
''' <summary>
''' Wraps the read-only multiline text box created in InitializeComponent. Messages come in through
''' AppendMessage or PushMessage and are formatted by PrefixedLastMessage from the bullet and time
''' settings. The opposite end of the text is then trimmed using ResetCount and PresetCount, so the
''' newest lines are kept.
''' </summary>
Public Class MessageListBox

#Region " Construction and Cleanup "

	''' <summary>
	''' Instantiates an empty listbox class.
	''' </summary>
	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

		Me.onInstantiate()

	End Sub

#End Region

#Region " Management methods "

	''' <summary> Appends a new message to the bottom of the list. </summary>
	''' <remarks>Applies only the size if the message list cannot fit into the display.</remarks>
	Public Overloads Sub AppendMessage(ByVal newMessage As String)
		' The raw message is stored first because PrefixedLastMessage reads _lastMessage to build
		' the line that is added.
		Me._lastMessage = newMessage
		Me.MessagesTextBox.Text = String.Format(Gopher.CultureInfo, "{0}{1}{2}", Me.MessagesTextBox.Text, Environment.NewLine, Me.PrefixedLastMessage)
		' Appended lines sit at the bottom, so trimming keeps the last lines and drops the oldest
		' from the top.
		Me.ResizeStart(Me._resetCount, Me._presetCount)
		Me.MessagesTextBox.Invalidate()
	End Sub

	''' <summary>
	''' Adds nothing when condition is False, so a caller can log conditionally in one call.
	''' </summary>
	Public Overloads Sub AppendMessageIf(ByVal condition As Boolean, ByVal newMessage As String)
		If condition Then Me.AppendMessage(newMessage)
	End Sub

	''' <summary> Adds a new message to the top of the list. </summary>
	''' <remarks>Applies only the size if the message list cannot fit into the display.</remarks>
	Public Overloads Sub PushMessage(ByVal newMessage As String)
		Me._lastMessage = newMessage
		Me.MessagesTextBox.Text = String.Format(Gopher.CultureInfo, "{0}{1}{2}", Me.PrefixedLastMessage, Environment.NewLine, Me.MessagesTextBox.Text)
		' Pushed lines sit at the top, so trimming keeps the first lines and drops the oldest from
		' the bottom.
		Me.ResizeEnd(Me._resetCount, Me._presetCount)
		Me.MessagesTextBox.Invalidate()
	End Sub

	Public Overloads Sub PushMessageIf(ByVal condition As Boolean, ByVal newMessage As String)
		If condition Then Me.PushMessage(newMessage)
	End Sub

	''' <summary>
	'''     Resets the message box to the latest preset amount of message lines.
	''' </summary>
	''' <param name="resetCount">
	'''     The number of lines at which the list is reset.
	''' </param>
	''' <param name="presetCount">
	'''     The number of lines to which the list is reset.
	''' </param>
	Public Sub ResizeEnd(ByVal resetCount As Integer, ByVal presetCount As Integer)
		' Trimming starts only once the line count exceeds resetCount. ReDim Preserve with upper
		' bound presetCount keeps presetCount + 1 lines. With 101 lines, resetCount 100 and
		' presetCount 50, indices 0 to 50 remain, so the first 51 lines are kept.
		If Me.MessagesTextBox.Lines.Length > resetCount Then
			Dim lines() As String = Me.MessagesTextBox.Lines
			ReDim Preserve lines(presetCount)
			Me.MessagesTextBox.Lines = lines
		End If
	End Sub

	''' <summary>
	'''     Resets the message box to the latest preset amount of message lines.
	''' </summary>
	''' <param name="resetCount">
	'''     The number of lines at which the list is reset.
	''' </param>
	''' <param name="presetCount">
	'''     The number of lines to which the list is reset.
	''' </param>
	Public Sub ResizeStart(ByVal resetCount As Integer, ByVal presetCount As Integer)
		If Me.MessagesTextBox.Lines.Length > resetCount Then
			Dim lines() As String = Me.MessagesTextBox.Lines
			Array.Reverse(lines)
			ReDim Preserve lines(presetCount)
			Array.Reverse(lines)
			Me.MessagesTextBox.Lines = lines
		End If
	End Sub

#End Region

#Region " Properties "

	''' <summary>
	'''   Defines the bullet used to mark the messages.
	''' </summary>
	Public Property Bullet() As String
		Get
			Return Me._bullet
		End Get
		Set(ByVal value As String)
			Me._bullet = value
		End Set
	End Property
	''' <summary>
	''' Used only when UsingTimeBullet is False, as PrefixedLastMessage shows.
	''' </summary>
	Private _bullet As String = "* "

	''' <summary>
	'''   Specifies the use of a message bullet.
	''' </summary>
	Public Property UsingBullet() As Boolean
		Get
			Return Me._usingBullet
		End Get
		Set(ByVal value As Boolean)
			Me._usingBullet = value
		End Set
	End Property
	Private _usingBullet As Boolean = True

	''' <summary>
	'''   Specifies the use of a time marker in place of the message bullet.
	''' </summary>
	Public Property UsingTimeBullet() As Boolean
		Get
			Return Me._usingTimeBullet
		End Get
		Set(ByVal value As Boolean)
			Me._usingTimeBullet = value
		End Set
	End Property
	''' <summary>
	''' Takes effect only while UsingBullet is True. Both flags default to True, so lines start with
	''' the time by default.
	''' </summary>
	Private _usingTimeBullet As Boolean = True

	''' <summary>
	''' Gets the last message added to the messages.
	''' </summary>
	Public ReadOnly Property LastMessage() As String
		Get
			Return Me._lastMessage
		End Get
	End Property

	Private _lastMessage As String = String.Empty

	''' <summary> Gets or sets the number of lines that triggers message reset. </summary>
	Public Property ResetCount() As Integer
		Get
			Return Me._resetCount
		End Get
		Set(ByVal Value As Integer)
			Me._resetCount = Value
		End Set
	End Property
	''' <summary>
	''' ResetCount and PresetCount are passed unchanged to the trimming methods, and each trim
	''' leaves PresetCount + 1 lines.
	''' </summary>
	Private _resetCount As Integer = 100

	''' <summary>
	'''   Returns the latest message prefixed with a bullet and possibly a time marker.
	''' </summary>
	Public ReadOnly Property PrefixedLastMessage() As String
		Get
			' The time marker replaces the bullet rather than adding to it. DateTime.Now is read
			' on each call, so the stamp is the time the property is read. With the default
			' format, "Ready" becomes something like "14:05:09. Ready".
			If Me._usingBullet Then
				If Me._usingTimeBullet Then
					Return String.Format(Gopher.CultureInfo, "{0}{1}", DateTime.Now.ToString(Me._timeFormat, Gopher.CultureInfo), Me._lastMessage)
				Else
					Return String.Format(Gopher.CultureInfo, "{0}{1}", Me._bullet, Me._lastMessage)
				End If
			Else
				Return Me._lastMessage
			End If
		End Get
	End Property

	''' <summary> Gets or sets the number of lines to add when resetting messages. </summary>
	Public Property PresetCount() As Integer
		Get
			Return Me._presetCount
		End Get
		Set(ByVal Value As Integer)
			Me._presetCount = Value
		End Set
	End Property
	Private _presetCount As Integer = 50

	Public ReadOnly Property StatusMessage() As String
		Get
			Return Me._statusMessage
		End Get
	End Property
	Private _statusMessage As String = String.Empty

	''' <summary>
	''' Gets or sets the time format.
	''' </summary>
	Public Property TimeFormat() As String
		Get
			Return Me._timeFormat
		End Get
		Set(ByVal Value As String)
			' test the time format 
			DateTime.Now.ToString(Value, Gopher.CultureInfo)
			' The formatting call above raises a FormatException for an invalid pattern before
			' this assignment runs, so the previous format stays in place.
			Me._timeFormat = Value
		End Set
	End Property
	''' <summary>
	''' The trailing ". " separates the time from the message text.
	''' </summary>
	Private _timeFormat As String = "HH:mm:ss. "

#End Region

#Region " Private computation methods "

	''' <summary>
	'''   Call this method from the constructors to make sure
	'''   all instances are created the same way.
	''' </summary>
	Private Sub onInstantiate()
		' Sets the user control's own paint styles so it repaints fully, double-buffered,
		' including after a resize.
		Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
	End Sub


#End Region

End Class
End Namespace

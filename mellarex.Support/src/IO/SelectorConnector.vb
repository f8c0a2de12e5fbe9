Imports mellarex.Support.IO

Namespace IO
''' <summary>
''' Defines a Named Resource Connector type resource using a combo box, refresh, 
''' and Connect/Release button.
''' </summary>
''' <remarks>
''' Use this class to select a named resource allocator to connect or disconnect to or from.
''' </remarks>
<System.ComponentModel.DefaultEvent("Selected"), System.ComponentModel.Description("Named Resource Connector Control")> Partial Public Class SelectorConnector

    ''' <summary>
    ''' Raised by the toggle handler when the connect button is released while it is enabled;
    ''' Connect is raised when it is pressed while enabled.
    ''' </summary>
    Public Event Disconnect As DisconnectEventHandler

    ''' <summary>
    ''' Raised whenever the combo box's selected index changes to a non-null item.
    ''' </summary>
    Public Event Selected As SelectedEventHandler

    Public Event Connect As ConnectEventHandler

    ''' <summary>
    ''' Carries the status text from DisplayNames, always at Verbose level in the shown code.
    ''' </summary>
    Public Event MessageAvailable As MessageAvailableEventHandler

    ''' <summary>
    ''' Raised from the find button click while the wait cursor shows; handlers run synchronously,
    ''' so the cursor returns only after they finish.
    ''' </summary>
    Public Event FindNames As FindNamesEventHandler

    ''' <summary>
    ''' Raised by the clear button, which is enabled only while IsConnected was last set to True.
    ''' </summary>
    Public Event Clear As ClearEventHandler

    ''' <summary>
    ''' Holds the last text DisplayNames wrote; each branch ends by storing the tooltip hint, not
    ''' the text sent through MessageAvailable.
    ''' </summary>
    Private _statusMessage As String

    Public Sub New()
        MyBase.new()

        'This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

#Region " PROPERTIES "

    ''' <summary>
    ''' The getter reads the clear button's enabled state, which the setter keeps equal to the
    ''' value, so it reports the last value assigned; a user press of the toggle leaves it unchanged
    ''' until the host assigns it.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Property IsConnected() As Boolean
        Get
            Return Me.clearButton.Enabled
        End Get
        Set(ByVal value As Boolean)
            If Me.connectToggleButton.Checked <> value Then
                ' Disabling the toggle around the change makes its CheckStateChanged handler skip
                ' raising Connect or Disconnect, so a programmatic set only updates the tooltip
                ' and image.
                If Me.connectToggleButton.Enabled Then
                    Me.connectToggleButton.Enabled = False
                    Me.connectToggleButton.Checked = value
                    Me.connectToggleButton.Enabled = True
                Else
                    ' A disabled toggle already suppresses the events, so the checked state is
                    ' changed directly.
                    Me.connectToggleButton.Checked = value
                End If
            End If
            ' While connected, the list and the find button are locked and only clear is
            ' available; the toggle's enabled state is left as it was.
            Me.availableNamesComboBox.Enabled = Not value
            Me.clearButton.Enabled = value
            Me.findButton.Enabled = Not value
        End Set
    End Property

#End Region

#Region " LIST METHODS "

    ''' <summary>
    ''' Displays the <paramref name="names">names</paramref> of the class
    ''' of named resource items.
    ''' </summary>
    ''' <param name="names">List resource names to display.</param>
    Public Sub DisplayNames(ByVal names As String())

        ' reset the existing values
        Me.availableNamesComboBox.DataSource = Nothing
        ' The data source is released first because Items cannot be cleared while the combo box is
        ' data bound.
        Me.availableNamesComboBox.Items.Clear()

        ' A Nothing array leaves the list empty and the toggle unchanged, whereas an empty array
        ' still enables the toggle below.
        If names Is Nothing Then

            ' if no names found (null), update status
            Me._statusMessage = "Resource names are empty"
            Me.OnMessageAvailable(Me._statusMessage, TraceLevel.Verbose)
        Else

            ' set data bound drop down list to the names
            Me.availableNamesComboBox.DataSource = names

            ' enable the connection button once the list is assigned
            Me.connectToggleButton.Enabled = True

            ' Both branches send one status through MessageAvailable, then reuse _statusMessage
            ' for the tooltip text shown over the combo box.
            If names.Length = 0 Then

                ' if no names found, update status
                Me._statusMessage = "Resource not found"
                Me.OnMessageAvailable(Me._statusMessage, TraceLevel.Verbose)

                ' and add a note to the user, shown on mouse over
                Me._statusMessage = "No resources to select from"

                Me.tipsToolTip.SetToolTip(Me.availableNamesComboBox, _statusMessage)

            Else
                ' if some found, update status and tooltip on combo
                Me._statusMessage = "Resource names listed"
                Me.OnMessageAvailable(Me._statusMessage, TraceLevel.Verbose)

                ' add a note to the user
                Me._statusMessage = "Select a name from the list"

                Me.tipsToolTip.SetToolTip(Me.availableNamesComboBox, Me._statusMessage)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads the combo box text, so the value can be typed text that is not in the list; setting
    ''' Nothing only disables the toggle, and setting an empty string clears the text and disables
    ''' it.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Property SelectedName() As String
        Get
            Return Me.availableNamesComboBox.Text
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                Me.connectToggleButton.Enabled = False
            Else
                Me.availableNamesComboBox.Text = value
                Me.connectToggleButton.Enabled = (value.Length > 0)
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public ReadOnly Property StatusMessage() As String
        Get
            Return Me._statusMessage
        End Get
    End Property

#End Region

#Region " EVENT HANDLERS "

    ''' <summary>
    ''' When an item is selected, Selected is raised before the toggle is enabled, so a Selected
    ''' handler may still see the toggle disabled.
    ''' </summary>
    Private Sub availableNamesComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles availableNamesComboBox.SelectedIndexChanged

        If Me.availableNamesComboBox.SelectedItem Is Nothing Then
            Me.connectToggleButton.Enabled = False
        Else
            Me.OnSelected(New System.EventArgs)
            Me.connectToggleButton.Enabled = True
        End If

    End Sub

    Private Sub clearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clearButton.Click

        Me.OnClear(New System.EventArgs)

    End Sub

    ''' <summary>
    ''' Fires for user clicks and for IsConnected sets alike; events are raised only while the
    ''' toggle is enabled, but the tooltip and image always follow the checked state.
    ''' </summary>
    Private Sub connectToggleButton_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles connectToggleButton.CheckStateChanged

        If Me.connectToggleButton.Enabled Then
            If Me.connectToggleButton.Checked Then
                Me.OnConnect(New System.EventArgs)
            Else
                Me.OnDisconnect(New System.EventArgs)
            End If
        End If

        ' update the tooltip depending on the state of the 
        ' Connect Toggle button.
        If Me.connectToggleButton.Checked Then
            '   if latched then indicates that upon release the channel will be disconnected.
            Me.tipsToolTip.SetToolTip(Me.connectToggleButton, "Release to disconnect")
            Me.connectToggleButton.ImageIndex = 2
        Else
            '   if released then indicates that upon release the channel will connect.
            Me.tipsToolTip.SetToolTip(Me.connectToggleButton, "Press to connect")
            Me.connectToggleButton.ImageIndex = 1
        End If

    End Sub

    Private Sub findButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles findButton.Click

        ' The wait cursor shows while FindNames handlers run; the Finally restores the default
        ' cursor even when a handler throws, and the Catch rethrows the exception unchanged.
        Me.Cursor = Cursors.WaitCursor
        Try
            Me.OnFindNames(New System.EventArgs)
        Catch
            Throw
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

#End Region

#Region " EVENT DEFINITIONS "

    Public Delegate Sub SelectedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Delegate Sub DisconnectEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Delegate Sub ConnectEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Delegate Sub MessageAvailableEventHandler(ByVal sender As Object, ByVal e As mellarex.Support.IO.MessageEventArgs)

    Public Delegate Sub FindNamesEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Delegate Sub ClearEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

#Region " ON EVENTS "

    Protected Sub OnClear(ByVal e As System.EventArgs)
        RaiseEvent Clear(Me, e)
    End Sub

    Protected Sub OnConnect(ByVal e As System.EventArgs)
        RaiseEvent Connect(Me, e)
    End Sub

    Protected Sub OnDisconnect(ByVal e As System.EventArgs)
        RaiseEvent Disconnect(Me, e)
    End Sub

    Protected Sub OnFindNames(ByVal e As System.EventArgs)
        RaiseEvent FindNames(Me, e)
    End Sub

    Protected Sub OnSelected(ByVal e As System.EventArgs)
        RaiseEvent Selected(Me, e)
    End Sub

    Protected Sub OnMessageAvailable(ByVal e As mellarex.Support.IO.MessageEventArgs)
        RaiseEvent MessageAvailable(Me, e)
    End Sub
    ''' <summary>
    ''' Wraps the text and level in a new MessageEventArgs before raising MessageAvailable.
    ''' </summary>
    Protected Sub OnMessageAvailable(ByVal message As String, ByVal traceLevel As TraceLevel)
        Me.OnMessageAvailable(New mellarex.Support.IO.MessageEventArgs(message, traceLevel))
    End Sub

#End Region

#Region " IMAGE LIST "

    Private Enum ImageIndex
        None
        Clear
        Connect
        Connected
        Search
    End Enum

#End Region

End Class

End Namespace

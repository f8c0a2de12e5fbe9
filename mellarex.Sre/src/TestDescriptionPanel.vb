Imports mellarex.Sre.TestProtocol

Public Class TestDescriptionPanel
    Inherits System.Windows.Forms.Form

#Region " CONSTRUCTION AND CLEANUP "

    ' form useful properties for using the form as an object. 
    Private Shared _instance As TestDescriptionPanel
    ''' <summary>
    ''' Set only while DefInstance is constructing the form, so the constructor can tell that call
    ''' apart from any other construction.
    ''' </summary>
    Private Shared _initializingDefInstance As Boolean

    ''' <summary>
    ''' Creates a new form on first use or after the cached one has been disposed, so callers always
    ''' receive a usable instance.
    ''' </summary>
    Public Shared ReadOnly Property DefInstance() As TestDescriptionPanel
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _initializingDefInstance = True
                _instance = New TestDescriptionPanel()
                _initializingDefInstance = False
            End If
            Return _instance
        End Get
    End Property

    Private Sub New()
        MyBase.New()

        ' The constructor records itself as the shared instance only when none exists and it is
        ' being built through DefInstance or this type declares the entry point.
        If (_instance Is Nothing) Then
            If _initializingDefInstance Then
                _instance = Me
            Else
                If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint IsNot Nothing AndAlso System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                    _instance = Me
                End If
            End If
        End If

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Opens the form only through this overload, because it creates the _protocol that the OK and
    ''' restore buttons read; the base ShowDialog leaves _protocol Nothing after an earlier close.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal selectedTestProtocol As TestProtocol, ByVal description As String, ByVal fullDescription As String) As DialogResult

        _protocol = New Protocol("temp", selectedTestProtocol)
        nameLabel.Text = _protocol.ConfigName
        ' A null or empty title falls back to the configured default, so passing "" shows
        ' ConfigTestTitle, while "Run 3" is shown as given.
        If (description Is Nothing) OrElse (description.Length = 0) Then
            Me.testTitleTextBox.Text = _protocol.ConfigTestTitle
        Else
            Me.testTitleTextBox.Text = description
        End If
        If (fullDescription Is Nothing) OrElse (fullDescription.Length = 0) Then
            Me.testDetailsTextBox.Text = _protocol.ConfigTestDetails
        Else
            Me.testDetailsTextBox.Text = fullDescription
        End If

        ' Blocks until closed; the result is OK from the accept button and Cancel from the abort
        ' button or the Escape key.
        Return MyBase.ShowDialog()

    End Function

    Private _statusMessage As String = String.Empty
    Public ReadOnly Property StatusMessage() As String
        Get
            Return _statusMessage
        End Get
    End Property

    Public Shared ReadOnly Property Instantiated() As Boolean
        Get
            ' Uses the same test as DefInstance, so checking it never creates the form.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Private Sub initializeUserInterface()

        ' set maximum allowed length
        testDetailsTextBox.MaxLength = 256
        ' Repeats the designer limits of 256 and 64 characters.
        testTitleTextBox.MaxLength = 64

    End Sub

#End Region

#Region " OBJECTS "

    ''' <summary>Disposes objects.</summary>
    Private Sub terminateObjects()

        ' Runs on every close, so the temporary protocol never outlives one showing and the text
        ' boxes start empty next time.
        If Not _protocol Is Nothing Then
            _protocol.Dispose()
            _protocol = Nothing
        End If

        Me.testTitleTextBox.Text = String.Empty
        Me.testDetailsTextBox.Text = String.Empty

    End Sub

    Private _protocol As Protocol

#End Region

#Region " FORM EVENT HANDLERS "

    Private Sub form_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
    End Sub

    ''' <summary>Terminate when closing the form.</summary>
    Private Sub form_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' let thread end
        System.Threading.Thread.Sleep(0)
        ' Closing fires for both accept and abort, so anything needed from _protocol must be
        ' copied out before Close is called.
        terminateObjects()
    End Sub

    ''' <summary>
    ''' Occurs before a form is displayed for the first time.  
    ''' Use the Load event to set up data bindings and initialize variables.
    ''' </summary>
    Private Sub form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The catch only rethrows; the Finally restores the normal cursor even when setup throws.
        Try

            Me.Cursor = Cursors.WaitCursor

            Me.Text = "Test Description"

            initializeUserInterface()

            ' center the form
            CenterToScreen()

        Catch

            Throw

        Finally

            Me.Cursor = Cursors.Default

        End Try

    End Sub

    Private Sub okButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles okButton.Click
        ' make sure that the new data are OK.
        If Not mellarex.Support.WinForms.Manager.ValidatedControls(Me) Then

            ' if something is wrong, then reset the dialog result
            DialogResult = DialogResult.None

            ' Setting None keeps the modal form open so the operator can correct the entries.
            Return

        Else

            ' These copies must come before Close and the DialogResult (which closes a modal form
            ' under Mono), because Closing disposes _protocol and sets it to Nothing.
            Gopher.Test.Protocol.Number = _protocol.Number
            Gopher.Test.Title = testTitleTextBox.Text
            Gopher.Test.Details = testDetailsTextBox.Text
            DialogResult = DialogResult.OK
            Me.Close()

        End If

    End Sub

    Private Sub callOffButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles callOffButton.Click

        ' The caller sees Cancel and aborts the test; the current test is left untouched.
        DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub restoreDefaultDescriptionButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles restoreDefaultDescriptionButton.Click
        ' Both restore buttons read defaults from _protocol, so they work only while the form is
        ' open from the ShowDialog overload.
        Me.testTitleTextBox.Text = Me._protocol.ConfigTestTitle
    End Sub

    Private Sub restoreDefaultFullDescriptionButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles restoreDefaultFullDescriptionButton.Click
        Me.testDetailsTextBox.Text = Me._protocol.ConfigTestDetails
    End Sub

#End Region

End Class

Imports System.ComponentModel
''' <summary>Lets the user choose a board from the list of available boards.</summary>
Friend Class BoardChooser
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the shared form that DefInstance returns. It is replaced once the held form has been
    ''' disposed.
    ''' </summary>
    Private Shared _instance As BoardChooser
    ''' <summary>
    ''' True only while DefInstance is constructing, which makes the constructor adopt that new form
    ''' as _instance.
    ''' </summary>
    Private Shared _initializingDefInstance As Boolean
    Public Sub New()
        MyBase.New()

        ' A form created directly with New becomes _instance only when none is held and this form
        ' type is the entry point's declaring type. Otherwise the form stays independent of
        ' DefInstance.
        If _instance Is Nothing Then
            If _initializingDefInstance Then
                _instance = Me
            Else
                Dim entryPoint As System.Reflection.MethodInfo = System.Reflection.Assembly.GetExecutingAssembly.EntryPoint
                Dim t As Type = Nothing
                If Not entryPoint Is Nothing Then t = entryPoint.DeclaringType

                ' Normal forms don't have VB$StaticProcedures Class/module
                If t Is Me.GetType Then
                    _instance = Me
                End If

            End If

        End If

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Creates the shared form on first use and again whenever the held one is disposed, so callers
    ''' always get a form that can be shown.
    ''' </summary>
    Public Shared ReadOnly Property DefInstance() As BoardChooser
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _initializingDefInstance = True
                _instance = New BoardChooser()
                _initializingDefInstance = False
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' With the DropDownList style the text is the selected board name. It is an empty string when
    ''' no board was listed.
    ''' </summary>
    Public ReadOnly Property BoardName() As String
        Get
            Return Me.availableBoardsComboBox.Text
        End Get
    End Property

    Private Sub findBoardsButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles findBoardsButton.Click
        initializeUserInterface()
    End Sub

    Private Sub okButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles okButton.Click
        ' DialogResult tells a ShowDialog caller whether BoardName holds an accepted choice.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cancelButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cancelButton1.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub form_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed

    End Sub

    Private Sub form_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Application.DoEvents()
    End Sub

    Private Sub form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The wait cursor covers the board search. Finally restores the default cursor even
            ' when the search throws, and the exception reaches the caller unchanged.
            Me.Cursor = Cursors.WaitCursor
            initializeUserInterface()
            Me.CenterToScreen()
        Catch
            Throw
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub initializeUserInterface()
        ' The list is bound to the board names only when hardware is found. Otherwise it keeps
        ' what it held, which is empty on first load, and the Find Boards button repeats this same
        ' search.
        If Manager.HardwareExists() Then Me.availableBoardsComboBox.DataSource = Manager.BoardNames()
    End Sub

End Class

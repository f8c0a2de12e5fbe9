Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Reflection

Public Class NoviceMessagePanel

  Inherits System.Windows.Forms.Form

#Region " CONSTRUCTION and CLEANUP "

  ''' <summary>
  ''' The constructor is private, so callers go through DefInstance. It records itself as the shared
  ''' instance only when DefInstance is building it, or when the program's entry point is declared
  ''' on this form.
  ''' </summary>
  Private Sub New()
    MyBase.New()
    If _instance Is Nothing Then
      If _initializingDefInstance Then
        _instance = Me
      Else
        If Reflection.Assembly.GetExecutingAssembly.EntryPoint IsNot Nothing AndAlso Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
          _instance = Me
        End If
      End If
    End If
    ' This call is required by the Windows Form Designer.
    InitializeComponent()
  End Sub

#End Region

#Region " SHARED METHODS "

  Private Shared _instance As NoviceMessagePanel
  Private Shared _initializingDefInstance As Boolean
  Public Shared ReadOnly Property DefInstance() As NoviceMessagePanel
    Get
      ' If the form has never been built or has been closed and disposed, a new one is made. The
      ' flag tells the constructor to store itself before InitializeComponent runs.
      If _instance Is Nothing OrElse _instance.IsDisposed Then
        _initializingDefInstance = True
        _instance = New NoviceMessagePanel()
        _initializingDefInstance = False
      End If
      DefInstance = _instance
    End Get
  End Property
#End Region

#Region " PROPERTIES "

  Private _statusMessage As String = String.Empty

  Public ReadOnly Property StatusMessage() As String
    Get
      Return _statusMessage
    End Get
  End Property

  ''' <summary>
  ''' True only while a shared form exists that has not been disposed; reading this never creates
  ''' one.
  ''' </summary>
  Public Shared ReadOnly Property Instantiated() As Boolean
    Get
      Return Not (_instance Is Nothing OrElse _instance.IsDisposed)
    End Get
  End Property

  Private _canceled As Boolean
  Public ReadOnly Property Canceled() As Boolean
    Get
      Return _canceled
    End Get
  End Property
#End Region

#Region " I GUI "

  Private _iniScriber As mellarex.Configuration.IniSettings.Scriber

  ''' <summary>
  ''' A missing or empty message shows nothing and leaves the earlier Canceled and DialogResult
  ''' values as they were. The tick box is cleared on every showing, so an earlier tick does not
  ''' carry over.
  ''' </summary>
  Private Overloads Sub ShowDialog(ByVal showNoviceCheck As Boolean, ByVal message As String, ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber, ByVal messageStyle As System.Windows.Forms.MessageBoxButtons)
    If (message IsNot Nothing) AndAlso message.Length <> 0 Then
      Me._canceled = False
      Me._iniScriber = iniScriber
      Me.noviceCheckBox.Visible = showNoviceCheck
      Me.noviceCheckBox.Checked = False
      Me.noviceMessageTextBox.Text = message
      Select Case messageStyle
        Case MessageBoxButtons.OK
          Me.okButton.Enabled = True
          Me.callOffButton.Enabled = False
        Case MessageBoxButtons.OKCancel
          Me.okButton.Enabled = True
          Me.callOffButton.Enabled = True
        ' Button styles other than OK and OKCancel, such as YesNo, fall back to OK only.
        Case Else
          Me.okButton.Enabled = True
          Me.callOffButton.Enabled = False
      End Select
      Me.ShowDialog()
    End If
  End Sub

  Public Enum NoviceMessage
    None
    ProcessSre
    TestDuration
  End Enum

  ''' <summary>
  ''' None and any unlisted value give an empty string, which makes the private ShowDialog skip the
  ''' dialog.
  ''' </summary>
  Private Shared Function GetNoviceMessage(ByVal messageType As NoviceMessagePanel.NoviceMessage) As String
    Select Case messageType
      Case NoviceMessagePanel.NoviceMessage.ProcessSre
        Return "The Spectrum Graph context (or right-click) menu allows changing the " & _
        "spectrum display ranges for filtering out excess resonance or narrowing the range of " & _
        "frequencies used in the SRE calculation."
      Case NoviceMessagePanel.NoviceMessage.TestDuration
        Return Gopher.Test.TestDurationWarning
      Case Else
        Return String.Empty
    End Select
  End Function

  Public Overloads Function ShowDialog(ByVal messageType As NoviceMessagePanel.NoviceMessage, _
    ByVal messageStyle As System.Windows.Forms.MessageBoxButtons) As DialogResult

    ' The setting is named after the enum value, for example "ProcessSre" under "Novice Options".
    ' When the setting is absent, it defaults to True, so the tip is shown.
    Dim iniScriber As mellarex.Configuration.IniSettings.Scriber = _
        New mellarex.Configuration.IniSettings.Scriber("Novice Options")
    iniScriber.FilePathName = FileManager.SettingsFilePathName
    iniScriber.SectionName = "Novice Options"
    iniScriber.DefaultValue = True
    iniScriber.SettingName = messageType.ToString
    If System.Convert.ToBoolean(iniScriber.SettingValue, Gopher.CultureInfo) Then
      Me.ShowDialog(True, GetNoviceMessage(messageType), iniScriber, messageStyle)
      ' Set from the DialogResult of the button that closed the form: OK for okButton, or Cancel
      ' for callOffButton and the Escape key.
      Return Me.DialogResult
    Else
      ' A tip the user has turned off counts as accepted, without showing the form.
      Return DialogResult.OK
    End If
  End Function

  Private Sub form_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
  End Sub

  ''' <summary>
  ''' Handles form closing before closing the form.
  ''' </summary>
  Private Sub form_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles MyBase.Closing

    ' Clears the text on every close, so a reused instance never shows old text before the next
    ' message is set.
    Me.noviceMessageTextBox.Text = String.Empty

  End Sub

  Private Sub form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      ' The Finally block restores the default cursor even if building the caption throws.
      Me.Cursor = Cursors.WaitCursor
      Me.Text = mellarex.Support.Product.File.ExtendedCaption()
      Me.CenterToScreen()
    Catch
      Throw
    Finally
      Me.Cursor = Cursors.Default
    End Try
  End Sub

  ''' <summary>
  ''' Sets the status byte value showing cancel.
  ''' </summary>
  Private Sub callOffButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles callOffButton.Click

    ' The tick box is not saved on this path, so cancelling keeps the tip enabled.
    Me._canceled = True
    Me.Close()

  End Sub

  ''' <summary>
  ''' Sets the status byte value showing OK.
  ''' </summary>
  Private Sub okButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles okButton.Click
    ' Only OK saves the tick. Writing False makes the public ShowDialog return OK without showing
    ' the tip next time.
    If Me.noviceCheckBox.Checked Then
      Me._iniScriber.SettingValue = False
    End If
    Me.Close()
  End Sub

#End Region

End Class

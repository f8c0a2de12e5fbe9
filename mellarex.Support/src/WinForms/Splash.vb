#Region " imports "

Imports mellarex.Support.Product
Imports System.ComponentModel

#End Region

Namespace WinForms

''' <summary>
''' A form that takes an assembly plus product-family and licence strings before it is shown, and
''' fills its labels from that assembly's name and file version information when it loads. Unload
''' then holds the form up until a minimum time has passed since loading.
''' </summary>
Public Class Splash
#Region " CONSTRUCTION and CLEANUP "

#Region " construction "

  ''' <summary>
  ''' Holds the assembly whose name and file version information fill the labels. It must be set
  ''' before Load runs, because instantiateObjects dereferences it without a check.
  ''' </summary>
  Private _executionAssembly As System.Reflection.Assembly
  ''' <summary>
  ''' InitializeComponent must run first, because onInstantiate works on the Controls collection
  ''' that InitializeComponent fills.
  ''' </summary>
  Public Sub New()
    MyBase.New()

    'This call is required by the Class Designer.
    Me.InitializeComponent()

    'Add any initialization after the InitializeComponent() call
    Me.onInstantiate()

  End Sub

#End Region

#End Region

#Region " METHODS "

  ''' <summary> Private variable to hold statusMessage </summary>
  Private _statusMessage As String = String.Empty

  ''' <summary>
  ''' Starts at construction time, but instantiateObjects resets it at the end of Load. Unload
  ''' therefore measures the display time from when the labels were filled.
  ''' </summary>
  Private _splashStartTime As DateTime = DateTime.Now
  ''' <summary>
  ''' Validates every argument and stores the values before calling MyBase.Show. Show raises Load,
  ''' and form_Load reads these values, so the order cannot be swapped. Empty strings are accepted;
  ''' only Nothing is rejected.
  ''' </summary>
  <CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1032:ImplementStandardExceptionConstructors")> _
    Public Overloads Sub Show(ByVal executionAssembly As Reflection.Assembly, ByVal productFamilyName As String, ByVal licenseeName As String, ByVal licenseCode As String, ByVal licenseHeader As String)

    If executionAssembly Is Nothing Then
      Throw New ArgumentNullException("executionAssembly")
    End If

    If productFamilyName Is Nothing Then
      Throw New ArgumentNullException("productFamilyName")
    End If

    If licenseeName Is Nothing Then
      Throw New ArgumentNullException("licenseeName")
    End If

    If licenseCode Is Nothing Then
      Throw New ArgumentNullException("licenseCode")
    End If

    If licenseHeader Is Nothing Then
      Throw New ArgumentNullException("licenseHeader")
    End If

    Me.beforeFormLoad(executionAssembly, productFamilyName, licenseeName, licenseCode, licenseHeader)

    MyBase.Show()
    Me.Invalidate()
  End Sub
  ''' <summary>
  ''' Modal counterpart of Show with the same validation and ordering. It blocks until the dialog
  ''' ends. The exit button carries DialogResult.Cancel and is both the accept and cancel button, so
  ''' Enter and Esc act on it as well.
  ''' </summary>
  <CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1032:ImplementStandardExceptionConstructors")> _
    Public Shadows Function ShowDialog(ByVal executionAssembly As Reflection.Assembly, ByVal productFamilyName As String, ByVal licenseeName As String, ByVal licenseCode As String, ByVal licenseHeader As String) As System.Windows.Forms.DialogResult

    If executionAssembly Is Nothing Then
      Throw New ArgumentNullException("executionAssembly")
    End If

    If productFamilyName Is Nothing Then
      Throw New ArgumentNullException("productFamilyName")
    End If

    If licenseeName Is Nothing Then
      Throw New ArgumentNullException("licenseeName")
    End If

    If licenseCode Is Nothing Then
      Throw New ArgumentNullException("licenseCode")
    End If

    If licenseHeader Is Nothing Then
      Throw New ArgumentNullException("licenseHeader")
    End If

    Me.beforeFormLoad(executionAssembly, productFamilyName, licenseeName, licenseCode, licenseHeader)

    Return MyBase.ShowDialog()

  End Function

  ''' <summary>
  ''' Busy-waits while pumping the message queue, so the splash keeps repainting and the exit button
  ''' still works. For example, if Load finished 1.2 seconds ago and unloadDelaySeconds is 3, it
  ''' loops for about 1.8 more seconds. A zero or negative delay, or a delay that has already
  ''' elapsed, skips the loop and hides the form at once.
  ''' </summary>
  Public Function Unload(ByVal unloadDelaySeconds As Integer) As Boolean
    Do While DateTime.Now.Subtract(_splashStartTime).TotalSeconds < unloadDelaySeconds
      Windows.Forms.Application.DoEvents()
    Loop
    Me.Cursor = Windows.Forms.Cursors.Default
    Me.Visible = False
  End Function

  ''' <summary> Gets or sets the status message. </summary>
  ''' <value> A <see cref="System.String">String</see> data type. </value>
  Public ReadOnly Property StatusMessage() As String
    Get
      Return Me._statusMessage
    End Get
  End Property

  Public Property ExecutionAssembly() As Reflection.Assembly
    Get
      Return _executionAssembly
    End Get
    Set(ByVal value As Reflection.Assembly)
      _executionAssembly = value
    End Set
  End Property


  Private _licenseHeader As String = String.Empty
  Public Property LicenseHeader() As String
    Get
      Return _licenseHeader
    End Get
    Set(ByVal value As String)
      _licenseHeader = value
    End Set
  End Property

  Private _licenseCode As String = String.Empty
  Private Property LicenseCode() As String
    Get
      Return _licenseCode
    End Get
    Set(ByVal value As String)
      _licenseCode = value
    End Set
  End Property

  Private _licenseeName As String = String.Empty
  Private Property LicenseeName() As String
    Get
      Return _licenseeName
    End Get
    Set(ByVal value As String)
      _licenseeName = value
    End Set
  End Property

  Private _platformTitle As String = String.Empty
  Public Property PlatformTitle() As String
    Get
      ' An empty value is replaced by the fixed default the first time it is read, and the default
      ' is stored back. Assigning an empty string therefore brings the default back on the next
      ' read.
      If _platformTitle.Length = 0 Then
        _platformTitle = "for 32-Bit Operating Systems"
      End If
      Return _platformTitle
    End Get
    Set(ByVal value As String)
      _platformTitle = value
    End Set
  End Property

  ''' <summary>
  ''' Exposes the designer's picture box so that a caller can replace the image shown.
  ''' SecondaryPictureBox below does the same for the second image.
  ''' </summary>
  Public ReadOnly Property PrimaryPictureBox() As System.Windows.Forms.PictureBox
    Get
      Return Me.mellarexImage
    End Get
  End Property

  Public ReadOnly Property SecondaryPictureBox() As System.Windows.Forms.PictureBox
    Get
      Return Me.DisksImage
    End Get
  End Property


  Private _productFamilyName As String = String.Empty
  Public Property ProductFamilyName() As String
    Get
      Return _productFamilyName
    End Get
    Set(ByVal value As String)
      _productFamilyName = value
    End Set
  End Property

  ''' <summary> Gets or sets the status message. </summary>
  ''' <value> A <see cref="System.String">String</see> data type. </value>
  Public Property [Status]() As System.String
    Get
      ' Has no backing field; the label's own text is the stored value.
      Return Me.statusLabel.Text
    End Get
    Set(ByVal value As System.String)
      With Me.statusLabel
        .Text = value
        ' Invalidate only queues a repaint. While the caller's thread is busy, the new text
        ' appears when messages are next pumped, for example inside Unload.
        .Invalidate()
      End With
    End Set
  End Property

  Private Sub onInstantiate()
    Manager.ApplySystemFlatStyle(Me.Controls)
  End Sub

  ''' <summary>
  ''' Copies the validated arguments into the properties that instantiateObjects reads during Load.
  ''' LicenseCode and LicenseeName can only be set through here.
  ''' </summary>
  Private Overloads Sub beforeFormLoad(ByVal executionAssembly As Reflection.Assembly, ByVal productFamilyName As String, ByVal licenseeName As String, ByVal licenseCode As String, ByVal licenseHeader As String)
    If executionAssembly Is Nothing Then
      Throw New ArgumentNullException("executionAssembly")
    End If

    If productFamilyName Is Nothing Then
      Throw New ArgumentNullException("productFamilyName")
    End If

    If licenseeName Is Nothing Then
      Throw New ArgumentNullException("licenseeName")
    End If

    If licenseCode Is Nothing Then
      Throw New ArgumentNullException("licenseCode")
    End If

    If licenseHeader Is Nothing Then
      Throw New ArgumentNullException("licenseHeader")
    End If

    Me.ExecutionAssembly = executionAssembly
    Me.ProductFamilyName = productFamilyName
    Me.LicenseCode = licenseCode
    Me.LicenseeName = licenseeName
    Me.LicenseHeader = licenseHeader

  End Sub

#End Region

#Region " EVENT HANDLERS "

#Region " FORM "

  Private Sub form_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed
  End Sub

  ''' <summary>
  ''' Pumps pending messages before the form closes.
  ''' </summary>
  Private Sub form_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
    Application.DoEvents()
  End Sub

  ''' <summary>
  ''' Shows the wait cursor while the labels are filled. Finally restores the default cursor even
  ''' when an exception occurs, and the exception is rethrown unchanged. The form is centred only
  ''' after the labels are filled.
  ''' </summary>
  Private Sub form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      Me.Cursor = Windows.Forms.Cursors.WaitCursor
      Me.instantiateObjects()
      Me.Text = File.ExtendedCaption()
      Me.CenterToScreen()
    Catch
      Throw
    Finally
      Me.Cursor = Windows.Forms.Cursors.Default
    End Try

  End Sub

  ''' <summary>
  ''' Hides the form after clicking on the exit button.
  ''' </summary>
  Private Sub exitButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles exitButton.Click
    ' Hides the form rather than closing it, so the form object stays alive after the user
    ' dismisses it.
    Me.Visible = False
  End Sub

#End Region

#End Region

#Region " FORM CONTROL EVENT HANDLERS "

  Private Sub instantiateObjects()
    Dim fileInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(Me.ExecutionAssembly.Location)

    Me.productFamilyLabel.Text = Me.ProductFamilyName

    Me.productTitleLabel.Text = Me.ExecutionAssembly.GetName.Name

    Me.productNameLabel.Text = fileInfo.ProductName

    With Me.productVersionLabel
      .Text = "Version " & fileInfo.FileVersion
      ' These labels are AutoSize, so setting Text has already resized them. Moving Left keeps
      ' their right edge 1 pixel inside the client area. For example, a width of 62 in a 480-wide
      ' client gives Left = 417.
      .Left = Me.ClientSize.Width - .Width - 1
      .Invalidate()
    End With

    With Me.platformTitleLabel
      .Text = Me.PlatformTitle
      .Left = Me.ClientSize.Width - .Width - 1
      .Invalidate()
    End With

    With Me.companyNameLabel
      .Text = fileInfo.CompanyName
      .Left = Me.ClientSize.Width - .Width - 1
      .Invalidate()
    End With

    Me.copyrightLabel.Text = fileInfo.LegalCopyright
    Me.copyrightWarningLabel.Text = fileInfo.LegalTrademarks

    ' add the licensee name and code.
    Dim licenseText As New System.Text.StringBuilder("")
    ' If a trimmed name or code is present, the text is the header line (if it is non-blank)
    ' followed by each non-blank item on its own line, indented by one space. If neither is
    ' present, only the header is used. For example, a header of "Licensed to:", a name of "Lab 7
    ' " and an empty code give "Licensed to:" + NewLine + " Lab 7" + NewLine.
    If Me.LicenseeName.Trim.Length > 0 Or Me.LicenseCode.Trim.Length > 0 Then
      ' add the licensee name and code
      If Me.LicenseHeader.Trim.Length > 0 Then
        ' The header is tested trimmed but appended untrimmed, unlike the name and code.
        licenseText.AppendFormat("{1}{0}", Environment.NewLine, Me.LicenseHeader)

      End If
      If Me.LicenseeName.Trim.Length > 0 Then
        licenseText.AppendFormat(" {1}{0}", Environment.NewLine, Me.LicenseeName.Trim)

      End If
      If Me.LicenseCode.Trim.Length > 0 Then
        licenseText.AppendFormat(" {1}{0}", Environment.NewLine, Me.LicenseCode.Trim)

      End If
    ElseIf Me.LicenseHeader.Trim.Length > 0 Then
      licenseText.AppendFormat("{1}{0}", Environment.NewLine, Me.LicenseHeader)

    End If
    ' set the sizes.
    With Me.licenseeLabel
      .Text = licenseText.ToString
      ' licenseeLabel is not AutoSize, so its size is measured from the text in its font.
      ' Convert.ToInt32 rounds the float to the nearest whole number, and 1 pixel is added to the
      ' width. The label is then placed flush with the right edge, with no margin.
      .Width = 1 + Convert.ToInt32(Me.CreateGraphics.MeasureString(Me.licenseeLabel.Text, Me.licenseeLabel.Font).Width)
      .Height = Convert.ToInt32(Me.CreateGraphics.MeasureString(Me.licenseeLabel.Text, Me.licenseeLabel.Font).Height)
      .Left = Me.ClientSize.Width - .Width
      .Invalidate()
    End With
    ' The designer makes the form TopMost. Clearing it here stops the splash from staying above
    ' other windows once it has loaded. The start time used by Unload is reset right after this.
    Me.TopMost = False
    ' set the start time
    Me._splashStartTime = DateTime.Now

  End Sub

#End Region


End Class
End Namespace

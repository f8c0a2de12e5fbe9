Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.CompilerServices
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.IO
Imports System.Windows.Forms

Namespace WinForms
''' <summary> Template for the help about dialog. </summary>
Public Class About

#Region " INITIALIZATION "

    '''<summary>
    ''' Public constructor
    '''</summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs after InitializeComponent because it walks the controls that call creates, setting
        ' FlatStyle.System on every button, group box and label, including those nested inside
        ' containers.
        onInstantiate()
    End Sub

#End Region

#Region " FIELDS "

    '''<summary>Holds the status message of the last function.</summary>
    Private _statusMessage As String = String.Empty
#End Region

#Region " CONTROL EVENT HANDLERS "

    ''' <summary>
    ''' The button's DialogResult is Cancel and it is the form's CancelButton, so Esc also triggers
    ''' it; under ShowDialog the returned result is Cancel, and Close also ends a modeless Show.
    ''' </summary>
    Private Sub exitButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles exitButton.Click
        Me.Close()
    End Sub

#End Region

#Region " METHODS AND PROPERTIES "

    ''' <summary> Executes the instantiate action. </summary>
    Private Sub onInstantiate()
        WinForms.Manager.ApplySystemFlatStyle(Me.Controls)
    End Sub

    ''' <summary> Executes Before Form Load actions. </summary>
    ''' <param name="executionAssembly">   Specifies the reference to the execution assembly. </param>
    ''' <param name="licenseeName">        Specifies the name of the licensee. </param>
    ''' <param name="licenseCode">         Specifies the licensing code. </param>
    ''' <param name="systemId">            Specifies the system ID, computer name, MAC address or other
    '''                                    unique system identifier. </param>
    ''' <param name="licenseHeader">       Specifies the licensing term. </param>
    ''' <param name="caption">             Specifies the form caption. </param>
    ''' <remarks>
    ''' <list>
    ''' <listheader><item>Remarks</item></listheader>
    ''' <item>For shared library assemblies the license code may be empty indicating that the
    ''' assembly is licensed for inclusion in other commercial products.</item>
    ''' </list>
    ''' </remarks>
    Private Sub beforeFormLoad(ByVal executionAssembly As System.Reflection.Assembly, ByVal licenseeName As String, ByVal licenseCode As String, ByVal systemId As String, ByVal licenseHeader As String, ByVal caption As String)
        ' The public Show and ShowDialog check the same arguments first; these checks repeat them
        ' because the code below calls Trim on each string. The caption is not checked and must
        ' not be Nothing, since its Length is read below.
        If executionAssembly Is Nothing Then Throw New ArgumentNullException("executionAssembly", "null reference detected in the About form argument -- application aborted.")
        If licenseeName Is Nothing Then Throw New ArgumentNullException("licenseeName", "null reference detected in the About form argument -- application aborted.")
        If licenseCode Is Nothing Then Throw New ArgumentNullException("licenseCode", "null reference detected in the About form argument -- application aborted.")
        If systemId Is Nothing Then Throw New ArgumentNullException("systemId", "null reference detected in the About form argument -- application aborted.")
        If licenseHeader Is Nothing Then Throw New ArgumentNullException("licenseHeader", "null reference detected in the About form argument -- application aborted.")
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Hide the exit button until we finish CenterToScreen controls because otherwise
            ' the Exit button is shown at the caption line.
            ' Though hiding the form also works, the form message could be delayed until we can
            ' Show a new message.
            exitButton.Top = -exitButton.Height
            ' All product text except the title comes from the version resource of the assembly's
            ' file, so the assembly needs a file location; GetVersionInfo fails on an empty path
            ' and that failure is wrapped by the Catch below.
            Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(executionAssembly.Location)
            ' Labels are stacked top to bottom with a running top position. The gap between them
            ' is half of the title label's designer height, taken before that label is resized, so
            ' with its 18 pixel height the gap is 18 \ 2 = 9.
            Dim HalfLineHeight As Integer
            Dim sb As New System.Text.StringBuilder("")
            Dim StartTopPosition As Integer
            StartTopPosition = 1
            ' An empty caption falls back to a fixed title; the Load handler sets the caption
            ' again when the form is first shown.
            If caption.Length > 0 Then
                Me.Text = caption
            Else
                Me.Text = "Registration Information"
            End If
            With productTitleLabel
                ' Leave a half line between controls (should be compatible with Ctrl=F4)
                HalfLineHeight = .Height \ 2
                ' The title is the assembly's simple name, while the next label shows the
                ' ProductName from the version resource.
                .Text = executionAssembly.GetName.Name
                .Refresh()
                .Top = CInt(StartTopPosition)
                ' Resize the control according to text length, then adjust top after the spacing
                .Height = Convert.ToInt32(Me.CreateGraphics.MeasureString(productTitleLabel.Text, .Font).Height, Gopher.CultureInfo)
                .Invalidate()
                ' Each label advances the running position by its measured height plus the gap; a
                ' title at top 1 measuring 13 pixels puts the product name at 1 + 13 + 9 = 23.
                StartTopPosition = .Top + .Height + HalfLineHeight
            End With
            With productNameLabel
                ' Resize the label according to text length, then adjust top after the spacing
                .Text = fvi.ProductName
                .Refresh()
                .Height = Convert.ToInt32(.CreateGraphics.MeasureString(productNameLabel.Text, .Font).Height, Gopher.CultureInfo)
                .Top = CInt(StartTopPosition)
                .Invalidate()
                StartTopPosition = .Top + .Height + HalfLineHeight
            End With

            With iconPicture
                ' The icon takes the row below the product name, but the running position is not
                ' advanced, so the icon sits beside the description label that follows at the same
                ' top, held at the right edge by its anchor.
                .Top = CInt(StartTopPosition)
            End With


            ' Place a registration description line in the dialog box.
            If fvi.Comments.Trim.Length > 0 Then
                ' The description is built in order: comments, file description, system id and
                ' version. Each part after the comments is prefixed with a line break even when
                ' nothing precedes it.
                sb.Append(fvi.Comments.Trim)
            End If
            If fvi.FileDescription.Trim.Length > 0 Then
                ' The file description is skipped when, after trimming, it equals the comments, so
                ' identical values show once; the comparison is case-sensitive.
                If Not fvi.FileDescription.Trim.Equals(fvi.Comments.Trim) Then
                    sb.AppendFormat("{0}{1}", Environment.NewLine, fvi.FileDescription.Trim)
                End If

            End If
            If systemId.Trim.Length > 0 Then
                sb.AppendFormat("{0}{1}", Environment.NewLine, systemId.Trim)
            End If
            ' The version line is always added. Its date is File.GetLastWriteTime of
            ' Application.StartupPath, the startup folder, turned into text with the current
            ' culture's default date format.
            sb.AppendFormat("{0}Version: {1} updated {2}", Environment.NewLine, fvi.FileVersion, File.GetLastWriteTime(Application.StartupPath))
            With descriptionLabel
                .Text = sb.ToString
                .Refresh()
                ' Resize the label according to the text length, then adjust top after the spacing
                .Height = Convert.ToInt32(Me.CreateGraphics.MeasureString(descriptionLabel.Text, .Font).Height, Gopher.CultureInfo)
                .Top = CInt(StartTopPosition)
                .Invalidate()
                StartTopPosition = .Top + .Height + HalfLineHeight
            End With
            ' Place the license line in this dialog box.
            sb = New System.Text.StringBuilder("")
            ' The license text is the header, then the trimmed licensee with one leading space,
            ' then the trimmed code with two, each on its own line: header 'Licensed to', licensee
            ' 'N' and code 'C' give 'Licensed to', ' N', '  C'. When licensee and code are both
            ' blank only the header shows, and when all three are blank the label is empty.
            If licenseeName.Trim.Length > 0 _
                Or licenseCode.Trim.Length > 0 Then
                If licenseHeader.Trim.Length > 0 Then
                    ' The header is appended untrimmed, unlike the licensee and code, so its own
                    ' spacing is kept.
                    sb.Append(licenseHeader)
                End If
                If licenseeName.Trim.Length > 0 Then
                    If sb.Length > 0 Then
                        sb.Append(Environment.NewLine)
                    End If
                    sb.AppendFormat(" {0}", licenseeName.Trim)
                End If
                If licenseCode.Trim.Length > 0 Then
                    If sb.Length > 0 Then
                        sb.Append(Environment.NewLine)
                    End If
                    sb.AppendFormat("  {0}", licenseCode.Trim)
                End If
            ElseIf licenseHeader.Trim.Length > 0 Then
                sb.Append(licenseHeader)
            End If
            'Place the license text in the dialog box label
            With licenseLabel
                .Text = sb.ToString
                .Refresh()
                ' Resize the label according to the text length, then adjust top after the spacing
                .Height = Convert.ToInt32(Me.CreateGraphics.MeasureString(licenseLabel.Text, .Font).Height, Gopher.CultureInfo)
                .Top = CInt(StartTopPosition)
                .Invalidate()
                StartTopPosition = .Top + .Height + HalfLineHeight
            End With
            ' Place the copy right in this dialog box.
            With copyrightLabel
                .Text = fvi.LegalCopyright.Trim
                .Refresh()
                .Top = CInt(StartTopPosition)
                .Invalidate()
                StartTopPosition += .Height + HalfLineHeight \ 2
            End With

            ' The running position is the content bottom in client coordinates. Adding the caption
            ' and border height, Height minus ClientSize.Height, sizes the whole window; a 216
            ' client height inside a 240 high window adds 24.
            Me.Height = StartTopPosition + (Me.Height - Me.ClientSize.Height)

        Catch ex As Exception

            ' set the status message
            _statusMessage = "Failed to show main form"

            ' Any failure in the layout is wrapped with the status message, which StatusMessage
            ' then reports. This is the only place that message is set.
            Throw New BaseException(_statusMessage, ex)

        Finally

            ' The wait cursor set at the start is restored on both success and failure.
            Me.Cursor = Cursors.Default

        End Try

    End Sub

    ''' <summary> Shows the form with the specified parameters. </summary>
    ''' <param name="executionAssembly">   Specifies the reference to the execution assembly. </param>
    ''' <param name="licenseeName">        Specifies the name of the licensee. </param>
    ''' <param name="licenseCode">         Specifies the licensing code. </param>
    ''' <param name="systemId">            Specifies the system ID, computer name, MAC address or other
    '''                                    unique system identifier. </param>
    ''' <param name="licenseHeader">       Specifies the licensing term. </param>
    ''' <remarks>
    ''' <list>
    ''' <listheader><item>Remarks</item></listheader>
    ''' <item>This method hides its window.</item>
    ''' <item>For shared library assemblies the license code may be empty indicating that the
    ''' assembly is licensed for inclusion in other commercial products.</item>
    ''' </list>
    ''' </remarks>
    Public Overloads Sub Show(ByVal executionAssembly As System.Reflection.Assembly, ByVal licenseeName As String, ByVal licenseCode As String, ByVal systemId As String, ByVal licenseHeader As String)
        If executionAssembly Is Nothing Then Throw New ArgumentNullException("executionAssembly", "null reference detected in the About form argument -- application aborted.")
        If licenseeName Is Nothing Then Throw New ArgumentNullException("licenseeName", "null reference detected in the About form argument -- application aborted.")
        If licenseCode Is Nothing Then Throw New ArgumentNullException("licenseCode", "null reference detected in the About form argument -- application aborted.")
        If systemId Is Nothing Then Throw New ArgumentNullException("systemId", "null reference detected in the About form argument -- application aborted.")
        If licenseHeader Is Nothing Then Throw New ArgumentNullException("licenseHeader", "null reference detected in the About form argument -- application aborted.")
        ' The layout is done before the form is shown. Showing then raises Load, whose handler
        ' replaces the caption just set and resets the icon picture from the form's Icon.
        beforeFormLoad(executionAssembly, licenseeName, licenseCode, systemId, licenseHeader, "Product Information")
        ' This call is modeless and returns at once, leaving the form open until the exit button
        ' or the close box closes it.
        MyBase.Show()
    End Sub

    ''' <summary> Shows the form with the specified parameters. </summary>
    ''' <param name="executionAssembly">   Specifies the reference to the execution assembly. </param>
    ''' <param name="licenseeName">        Specifies the name of the licensee. </param>
    ''' <param name="licenseCode">         Specifies the licensing code. </param>
    ''' <param name="systemId">            Specifies the system ID, computer name, MAC address or other
    '''                                    unique system identifier. </param>
    ''' <param name="licenseHeader">       Specifies the licensing term. </param>
    ''' <remarks>
    ''' <list>
    ''' <listheader><item>Remarks</item></listheader>
    ''' <item>This method hides its window.</item>
    ''' <item>For shared library assemblies the license code may be empty indicating that the
    ''' assembly is licensed for inclusion in other commercial products.</item>
    ''' </list>
    ''' </remarks>
    Public Overloads Function ShowDialog(ByVal executionAssembly As System.Reflection.Assembly, ByVal licenseeName As String, ByVal licenseCode As String, ByVal systemId As String, ByVal licenseHeader As String) As DialogResult
        If executionAssembly Is Nothing Then Throw New ArgumentNullException("executionAssembly", "null reference detected in the About form argument -- application aborted.")
        If licenseeName Is Nothing Then Throw New ArgumentNullException("licenseeName", "null reference detected in the About form argument -- application aborted.")
        If licenseCode Is Nothing Then Throw New ArgumentNullException("licenseCode", "null reference detected in the About form argument -- application aborted.")
        If systemId Is Nothing Then Throw New ArgumentNullException("systemId", "null reference detected in the About form argument -- application aborted.")
        If licenseHeader Is Nothing Then Throw New ArgumentNullException("licenseHeader", "null reference detected in the About form argument -- application aborted.")
        beforeFormLoad(executionAssembly, licenseeName, licenseCode, systemId, licenseHeader, "Product Information")
        ' Blocks until the dialog closes and returns its result, which is Cancel when the exit
        ' button or Esc closes it.
        ShowDialog = MyBase.ShowDialog
    End Function

    ''' <summary> Gets the status message of the last function. </summary>
    Public ReadOnly Property StatusMessage() As String
        Get
            ' Empty until the layout in beforeFormLoad fails.
            Return _statusMessage
        End Get
    End Property

    ''' <summary> Sets the icon. </summary>
    Public Property Image() As System.Drawing.Icon
        Get
            Icon.ToBitmap()
        End Get
        Set(ByVal value As System.Drawing.Icon)
            ' A null icon is ignored. The picture box auto-sizes to the bitmap. If it then reaches
            ' past the form's width while narrower than a fifth of it, it moves to 5 pixels in
            ' from the client right edge: a 32 pixel icon at Left 316 in a 344 wide form with 338
            ' client width moves to 338 - 32 - 5 = 301.
            If value IsNot Nothing Then
                With iconPicture
                    .Image = value.ToBitmap
                    .Invalidate()
                    If .Left + .Width > Me.Width Then
                        If .Width < 0.2 * Me.Width Then
                            .Left = Me.ClientSize.Width - .Width - 5
                        End If
                    End If
                End With
            End If
        End Set
    End Property

    ''' <summary> Initializes the user interface. </summary>
    Private Sub initializeUserInterface()
        ' Runs from Load, so on first display an icon assigned through Image before Show is
        ' replaced by the form's own Icon.
        iconPicture.Image = Icon.ToBitmap()
    End Sub

#End Region

#Region " FORM EVENT HANDLERS "

    Private Sub form_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
    End Sub

    Private Sub form_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
    End Sub
    Private Sub form_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Processes pending window messages before the form closes.
        Application.DoEvents()
    End Sub

    Private Sub form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Cursor = Cursors.WaitCursor
            ' read the form caption from the executing assembly.
            Me.Text = Product.File.ExtendedCaption
            initializeUserInterface()
            ' Load runs on the first Show or ShowDialog, after beforeFormLoad has laid out the
            ' labels and sized the form, so centering here uses the final size.
            CenterToScreen()
        Catch
            ' Rethrows the original exception unchanged; the Finally still restores the cursor.
            Throw
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

End Class
End Namespace

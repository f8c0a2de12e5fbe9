Partial Class DataFileDialog

    ''' <summary>
    ''' Lists files from a folder in a VB6-style file list box, shows header details of the file
    ''' named in the file text box, and hands the chosen file or files back to the caller through
    ''' DialogResult and the Selected properties. A list selection copies the name into the file
    ''' text box; SelectedFilePathName joins it with the list's Path, and updateData reads that file
    ''' through a lazily created FileManager to fill the read-only boxes. Folder changes from
    ''' typing, browsing or refreshing all go through the SelectedPathName setter. A shared default
    ''' instance is rebuilt after disposal, and _statusMessage keeps the last validation text for
    ''' callers.
    ''' </summary>
    Friend Sub AddFilePattern(ByVal pattern As String)
        If pattern Is Nothing OrElse pattern.Length = 0 Then
            Me.filePatternComboBox.Items.Clear()
        Else
            Me.filePatternComboBox.Items.Add(pattern)
        End If
    End Sub

    Friend Property Caption() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal Value As String)
            Me.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' _instance is the shared default form; _initializingDefInstance tells the constructor that
    ''' DefInstance is the one creating it.
    ''' </summary>
    Private Shared _instance As DataFileDialog
    Private Shared _initializingDefInstance As Boolean

    ''' <summary>
    ''' Returns the shared form, building a new one when none exists or the previous one was
    ''' disposed, so callers never get a disposed form from here.
    ''' </summary>
    Friend Shared ReadOnly Property DefInstance() As DataFileDialog
        Get
            ' Re-create the instance if it was disposed of by the user.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _initializingDefInstance = True
                _instance = New DataFileDialog
                _initializingDefInstance = False
            End If
            Return _instance
        End Get
    End Property

    Public Sub New()
        MyBase.New()

        ' A new form registers itself as the shared instance only when none exists and either
        ' DefInstance is building it or this form type declares the assembly's entry point; other
        ' direct constructions stay independent of DefInstance.
        If _instance Is Nothing Then
            If _initializingDefInstance Then
                _instance = Me
            ElseIf System.Reflection.Assembly.GetExecutingAssembly.EntryPoint IsNot Nothing AndAlso System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                _instance = Me
            End If
        End If

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

    End Sub

    ''' <summary>
    ''' Holds the last message set by verifyFileName or updateData; only those two methods assign
    ''' it.
    ''' </summary>
    Private _statusMessage As String = String.Empty

    Friend Property SelectionMode() As System.Windows.Forms.SelectionMode
        Get
            Return Me.dataFileListBox.SelectionMode
        End Get
        Set(ByVal Value As System.Windows.Forms.SelectionMode)
            Me.dataFileListBox.SelectionMode = Value
        End Set
    End Property

    Friend ReadOnly Property SelectedCount() As Integer
        Get
            Return Me.dataFileListBox.SelectedItems.Count
        End Get
    End Property

    ''' <summary>
    ''' The array is sized to the selection count, so no selection gives an empty array; items are
    ''' bare file names in SelectedItems order.
    ''' </summary>
    Friend Function SelectedFiles() As String()
        Dim values(Me.dataFileListBox.SelectedItems.Count - 1) As String
        Me.dataFileListBox.SelectedItems.CopyTo(values, 0)
        Return values
    End Function

    ''' <summary>
    ''' Prefixes each non-empty name with the list's current Path, e.g. folder X and name a.sre give
    ''' X\a.sre; empty names are left as they are.
    ''' </summary>
    Friend Function SelectedFilePathNames() As String()
        Dim values() As String = Me.SelectedFiles()
        Dim value As String
        For i As Integer = 0 To values.Length - 1
            value = values(i)
            If value.Length > 0 Then values(i) = String.Format(Gopher.CultureInfo, "{0}\{1}", Me.SelectedPathName, value)
        Next
        Return values
    End Function

    ''' <summary>
    ''' The getter reads the list's Path, not the folder text box, so typed text that is not an
    ''' existing folder never becomes the selected path.
    ''' </summary>
    Friend Property SelectedPathName() As String
        Get
            Return Me.dataFileListBox.Path
        End Get
        Set(ByVal Value As String)
            ' When this changes the text, folderTextBox_TextChanged re-enters this setter once
            ' with the same value; the inner assignment sets the text to itself and raises no
            ' further event.
            Me.folderTextBox.Text = Value
            If mellarex.Support.IO.Manager.FolderExists(Value) Then
                ' Switching to the current directory first makes the final assignment a real
                ' change of Path even when the target equals the old path, which
                ' refreshButton_Click relies on; when the target is the current directory itself
                ' the hop changes nothing.
                Me.dataFileListBox.Path = Environment.CurrentDirectory
                Me.dataFileListBox.Invalidate()
                Dim i As Integer
                ' Pumps pending window messages between the two Path assignments, so user input
                ' can also be processed during this loop.
                For i = 1 To 1000
                    Application.DoEvents()
                Next
                Me.dataFileListBox.Path = Value
                Me.dataFileListBox.Invalidate()
            End If
        End Set
    End Property

    Friend Property SelectedFilename() As String
        Get
            Return Me.filePathNameTextBox.Text
        End Get

        Set(ByVal Value As String)
            Me.filePathNameTextBox.Text = Value
        End Set
    End Property

    Friend ReadOnly Property SelectedFilePathName() As String
        Get
            ' Uses the file text box as typed, so an empty name gives the folder followed by a
            ' trailing backslash.
            Return String.Format(Gopher.CultureInfo, "{0}\{1}", Me.SelectedPathName, Me.SelectedFilename)
        End Get
    End Property

    ''' <summary>
    ''' Strips only the last extension: run.1.sre gives run.1, a name without a dot is returned
    ''' whole, and empty text gives an empty string.
    ''' </summary>
    Friend ReadOnly Property SelectedFileTitle() As String
        Get

            Dim value As String = Me.filePathNameTextBox.Text

            If value.Length > 0 Then
                Dim dotIndex As Integer = value.LastIndexOf(".")
                If dotIndex < 0 Then Return value
                Return value.Substring(0, dotIndex)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    ''' <summary>
    ''' The getter returns the combo text, while the setter also derives the list filter from the
    ''' text inside parentheses.
    ''' </summary>
    Friend Property Pattern() As String
        Get
            Return Me.filePatternComboBox.Text
        End Get
        Set(ByVal Value As String)
            Me.filePatternComboBox.Text = Value
            ' For SRE Files (*.sre) the open parenthesis is at 10, so startIndex is 11 and the
            ' close is at 16, giving length 5 and the filter *.sre; without both parentheses the
            ' length is negative and Substring throws.
            Dim startIndex As Int32 = Value.IndexOf("(") + 1
            Dim length As Int32 = Value.IndexOf(")", startIndex) - startIndex
            Me.dataFileListBox.Pattern = Value.Substring(startIndex, length)
        End Set
    End Property

    Friend ReadOnly Property StatusMessage() As String
        Get
            Return Me._statusMessage
        End Get
    End Property

    Friend Shared ReadOnly Property Instantiated() As Boolean
        Get
            Return DataFileDialog._instance IsNot Nothing AndAlso Not DataFileDialog._instance.IsDisposed
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when the trimmed name has at least two characters and the untrimmed name
    ''' joined to the list path exists; each failing branch clears the error icon before setting its
    ''' message.
    ''' </summary>
    Private Function verifyFileName() As Boolean

        Dim fn As String = Me.filePathNameTextBox.Text.Trim

        Me.errorEnunciator.SetError(Me.filePathNameTextBox, String.Empty)

        If fn Is Nothing OrElse fn.Length < 2 Then

            Me._statusMessage = "Please select or enter a file name or use Cancel to exit this dialog box."
            Me.errorEnunciator.SetIconAlignment(Me.filePathNameTextBox, ErrorIconAlignment.TopRight)
            Me.errorEnunciator.SetError(Me.filePathNameTextBox, String.Empty)
            Me.errorEnunciator.SetError(Me.filePathNameTextBox, Me._statusMessage)
            Return False

        Else

            Try
                ' A False result from FileExists sets no message and no error icon, so the dialog
                ' stays open with no explanation.
                Return mellarex.Support.IO.Manager.FileExists(Me.SelectedFilePathName)
            Catch ex As System.IO.IOException
                Me._statusMessage = "Please enter a correct file name!"
                Me.errorEnunciator.SetIconAlignment(Me.filePathNameTextBox, ErrorIconAlignment.TopLeft)
                Me.errorEnunciator.SetError(Me.filePathNameTextBox, String.Empty)
                Me.errorEnunciator.SetError(Me.filePathNameTextBox, Me._statusMessage)
                Return False
            End Try

        End If

    End Function

    ''' <summary> updates the data based on the filenam </summary>
    ''' <param name="filePathName">the path and name of the file</param>
    Private Sub updateData(ByVal filePathName As String)

        ' A missing file sets the message and returns early, so the detail boxes keep the previous
        ' file's values.
        Me.errorEnunciator.SetError(Me.filePathNameTextBox, String.Empty)
        If Not System.IO.File.Exists(filePathName) Then
            Me.errorEnunciator.SetIconAlignment(Me.filePathNameTextBox, ErrorIconAlignment.TopLeft)
            Me.errorEnunciator.SetError(Me.filePathNameTextBox, String.Empty)
            Me._statusMessage = "File not found"
            Me.errorEnunciator.SetError(Me.filePathNameTextBox, Me._statusMessage)
            Return
        End If

        Try

            ' The FileManager and its settings are created once and reused for every later
            ' selection.
            If Me._fileManager Is Nothing Then
                Me._fileManager = New FileManager
                Me._fileManager.ReadSettings()
            End If
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Dim outcome As ValidationOutcome = Me._fileManager.Header.Identify(filePathName)

            ' AndAlso means Read runs only after the header has been identified as valid.
            If outcome.Validated AndAlso Me._fileManager.Read(filePathName, False) Then

                Me.operatorLabel.Text = Me._fileManager.User.Name
                Me.organizationLabel.Text = Me._fileManager.Organization.Name
                Me.stationLabel.Text = Me._fileManager.Station.Name
                Me.stationNumberLabel.Text = Me._fileManager.Station.Number.ToString(Gopher.CultureInfo)
                Me.locationLabel.Text = Me._fileManager.Station.LocationOne
                Me.meterLabel.Text = Me._fileManager.Meter.Number
                Me.testLabel.Text = Me._fileManager.Test.Protocol.ConfigName
                ' The date comes from the file system's creation time, not from the file contents;
                ' hh is the 12-hour field and no AM/PM designator is written.
                Me.fileDateLabel.Text = System.IO.File.GetCreationTime(filePathName).ToString("MM/dd/yyyy hh:mm", Gopher.CultureInfo)
                ' Each measurement box is filled only when the test protocol measures it and
                ' blanked otherwise, so values from a previously shown file do not remain.
                If Me._fileManager.Test.Protocol.MeasuresGle() Then
                    Me.gleLabel.Text = Me._fileManager.Test.PercentGleCaption
                Else
                    Me.gleLabel.Text = String.Empty
                End If

                If Me._fileManager.Test.Protocol.MeasuresSre() Then
                    Me.sreLabel.Text = Me._fileManager.Test.DirectMountSensor.PercentSreCaption
                    Me.frequencyLabel.Text = Me._fileManager.Test.DirectMountSensor.Spectrum.PeakFrequencyCaption
                    Me.peakLabel.Text = Me._fileManager.Test.DirectMountSensor.Spectrum.PeakAmplitudeCaption
                Else
                    Me.sreLabel.Text = String.Empty
                    Me.frequencyLabel.Text = String.Empty
                    Me.peakLabel.Text = String.Empty
                End If

            Else

                ' The operator box is reused to show why the file was rejected; a reason
                ' containing "type" is also flagged on the file type combo.
                If Not outcome.Validated Then

                    Me.operatorLabel.Text = outcome.FailureReason
                    If Support.Text.Manager.Contains(outcome.FailureReason, "type") Then
                        Me._statusMessage = outcome.FailureReason
                        Me.errorEnunciator.SetIconAlignment(Me.filePatternComboBox, ErrorIconAlignment.TopRight)
                        Me.errorEnunciator.SetError(Me.filePatternComboBox, String.Empty)
                        Me.errorEnunciator.SetError(Me.filePatternComboBox, Me._statusMessage)
                    End If

                ElseIf Not Me._fileManager.Header.SreFile Then
                    Me.operatorLabel.Text = "NOT AN SRE FILE"
                Else
                    Me.operatorLabel.Text = "READING FAILED"
                End If

                ' All other detail boxes are blanked for any failed file.
                Me.organizationLabel.Text = String.Empty
                Me.stationLabel.Text = String.Empty
                Me.stationNumberLabel.Text = String.Empty
                Me.locationLabel.Text = String.Empty
                Me.meterLabel.Text = String.Empty
                Me.testLabel.Text = String.Empty
                Me.fileDateLabel.Text = String.Empty
                Me.gleLabel.Text = String.Empty
                Me.sreLabel.Text = String.Empty

                Me.frequencyLabel.Text = String.Empty
                Me.peakLabel.Text = String.Empty

            End If

        Catch
            ' The rethrow keeps the caller's exception while Finally still restores the cursor.
            Throw
        Finally
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    Private Sub form_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

    End Sub

    Private Sub form_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Yields the rest of the thread's time slice; closing is not cancelled or delayed
        ' otherwise.
        Threading.Thread.Sleep(0)
    End Sub

    Private Sub form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' Centres the form every time it loads, overriding the designer's manual start
            ' position.
            Me.CenterToScreen()

        Catch
            Throw
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The button is the form's AcceptButton but has no DialogResult of its own, so Enter also runs
    ''' this handler; the form closes with OK only when the file name check and control validation
    ''' both pass, and stays open otherwise.
    ''' </summary>
    Private Sub exitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exitButton.Click
        If Me.verifyFileName Then
            If Not mellarex.Support.WinForms.Manager.ValidatedControls(Me) Then
                Me.DialogResult = Windows.Forms.DialogResult.None
            Else
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub

    Private Sub callOffButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles callOffButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dataFileListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dataFileListBox.SelectedIndexChanged

        ' Details follow the name the list reports as FileName; when more than one item is
        ' selected the button caption switches to REPORT, which callers can tell apart through
        ' SelectedCount.
        Me.filePathNameTextBox.Text = Me.dataFileListBox.FileName
        Me.updateData(Me.SelectedFilePathName)
        If Me.dataFileListBox.SelectedItems.Count > 1 Then
            Me.exitButton.Text = "&REPORT"
            Me.tipsTooltip.SetToolTip(Me.exitButton, "Select to print a report for the selected files")
        Else
            Me.exitButton.Text = "&RETRIEVE"
            Me.tipsTooltip.SetToolTip(Me.exitButton, "Select to read the data from the file and return to the previous Window")
        End If

    End Sub

    ''' <summary>
    ''' A double-click first refreshes the file name and details, then runs the same validation and
    ''' close path as the RETRIEVE button.
    ''' </summary>
    Private Sub dataFileListBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dataFileListBox.DoubleClick
        'this updates the data when the listbox is double clicked 
        dataFileListBox_SelectedIndexChanged(dataFileListBox, New System.EventArgs)
        System.Threading.Thread.Sleep(0)
        'this proceeds with the retrieval
        Me.exitButton.PerformClick()
    End Sub

    Private Sub filePatternComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles filePatternComboBox.SelectedIndexChanged
        Me.errorEnunciator.SetError(Me.filePatternComboBox, String.Empty)
        Me.errorEnunciator.SetError(Me.filePathNameTextBox, String.Empty)
        ' Goes through the Pattern setter, so every combo item must carry its filter in
        ' parentheses.
        Me.Pattern = Me.filePatternComboBox.Text
    End Sub

    Private Sub fileTitleTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles filePathNameTextBox.TextChanged
        Me.errorEnunciator.SetError(Me.filePathNameTextBox, String.Empty)
        Dim value As String = Me.filePathNameTextBox.Text
        ' Text containing a star or a question mark anywhere, such as *.sre, a* or ab*, becomes
        ' the list filter.
        If value.IndexOf("*") >= 0 OrElse value.IndexOf("?") >= 0 Then Me.dataFileListBox.Pattern = value
    End Sub

    ''' <summary>
    ''' Selecting all the text on entry lets the next keystroke replace the whole name or folder.
    ''' </summary>
    Private Sub fileTitleTextBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles filePathNameTextBox.Enter, folderTextBox.Enter
        Dim tb As TextBox = CType(sender, TextBox)
        tb.SelectionStart = 0
        tb.SelectionLength = tb.Text.Length
    End Sub

    Private Sub folderTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles folderTextBox.TextChanged
        ' Only text that names an existing folder is applied, so partially typed paths leave the
        ' list unchanged.
        If mellarex.Support.IO.Manager.FolderExists(Me.folderTextBox.Text) Then
            Me.SelectedPathName = Me.folderTextBox.Text
        End If
    End Sub

    Private Sub refreshButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles refreshButton.Click
        Me.errorEnunciator.SetError(Me.filePathNameTextBox, String.Empty)
        ' Reassigning the same path reloads the listing through the directory hop in the
        ' SelectedPathName setter.
        Me.SelectedPathName = Me.SelectedPathName
    End Sub


    Private Sub selectFolderButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selectFolderButton.Click
        Me.errorEnunciator.SetError(Me.filePathNameTextBox, String.Empty)
        Dim folderDialog As New System.Windows.Forms.FolderBrowserDialog()
        folderDialog.RootFolder = Environment.SpecialFolder.MyComputer
        ' The browser opens at the parent data folder when it exists, else at the list's current
        ' folder; only an OK result changes the selected folder.
        If mellarex.Support.IO.Manager.FolderExists(Gopher.SreFileManager.ParentDataFolderPathName) Then
            folderDialog.SelectedPath = Gopher.SreFileManager.ParentDataFolderPathName
        Else
            folderDialog.SelectedPath = Me.dataFileListBox.Path
        End If
        folderDialog.ShowNewFolderButton = True
        If folderDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.SelectedPathName = folderDialog.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Created on first use by updateData and shared by all later selections while the form lives.
    ''' </summary>
    Private _fileManager As FileManager

End Class

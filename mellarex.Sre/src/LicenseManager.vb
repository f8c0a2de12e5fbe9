' Manages a site license: it locates a license file in the product configuration folder, offers an
' open-file dialog to copy one from installation media when it is missing, and reads or writes its
' binary fields. Each license holds a version, an upgrade flag, a site ID, a board ID, a dotted
' option list and an Int32 check value taken from the hash of the Digest string. The
' licensed-value getters call Read lazily whenever their backing field is empty, and Read may in
' turn call Install, so any getter can raise dialogs. Authentication then asks the OpenLayers Easy
' Manager for the board's vendor, product, device and unique numbers, formats them into a board ID
' and matches it against the licensed board ID.
#Region " IMPORTS "

Imports mellarex.Drivers.OpenLayers.Easy

#End Region

''' <summary>
''' Provides service for programming hardware identification codes.  
''' </summary>
Public NotInheritable Class LicenseManager

#Region " FILE "

    ''' <summary>
    ''' Extension passed to the product configuration to build the license path, and used as the
    ''' dialog's default extension.
    ''' </summary>
    Private Const extension As String = ".license"
    ''' <summary>
    ''' Set once the user declines to retrieve a license, so later lazy Read calls return at once
    ''' instead of reopening the dialogs.
    ''' </summary>
    Private _userAborted As Boolean

    ''' <summary>
    ''' Cached license path; Read clears it when a file fails the header check, so the next access
    ''' resolves it again.
    ''' </summary>
    Private _filePathName As String
    ''' <summary>Returns the license file path and name saved in the Product Info folder.</summary>
    Private ReadOnly Property FilePathName() As String
        Get
            ' Resolves the path only when the cache is null or empty, so clearing the field forces
            ' a fresh lookup.
            If _filePathName Is Nothing OrElse _filePathName.Length = 0 Then
                _filePathName = mellarex.Support.Product.Config.FilePathName(extension)
            End If
            Return _filePathName
        End Get
    End Property

    ''' <summary>
    ''' Holds the trimmed first string read from the file; ValidLicenseFile compares it with
    ''' licenseFileId.
    ''' </summary>
    Private _fileTypeId As String = String.Empty
    ''' <summary>Returns the license file type header.</summary>
    Public ReadOnly Property FileTypeId() As String
        Get
            Return Me._fileTypeId
        End Get
    End Property
    ''' <summary>
    ''' Obtains a license file from the Master Data Directory.
    ''' </summary>
    ''' <remarks>
    ''' ISSUES: In this program, we need to be able to easily copy a license file from 
    ''' installation media for system specific protection. 
    ''' </remarks>
    Public Function Install() As Boolean

        ' Returns False without any dialog after an earlier refusal, which keeps lazy getters that
        ' call Read from prompting the user again.
        If Me._userAborted Then
            Return False
        End If

        Dim getFileResult As New System.Windows.Forms.OpenFileDialog

        ' Restricts the dialog to existing files in existing folders; the first filter entry,
        ' shown by default, lists only *.license files.
        With getFileResult
            .CheckFileExists = True
            .CheckPathExists = True
            .DefaultExt = Extension
            .Filter = "license files (*.license)|*.license|All files (*.*)|*.*"
            .FilterIndex = 1
            .RestoreDirectory = True
            .Title = "Get SRE Site License File from Installation Media"
        End With

        Dim fileName As String
        Dim message As String
        Dim saveName As String
        ' Only a confirmed selection leads to a copy; closing the dialog falls through to the
        ' retry prompt below.
        If getFileResult.ShowDialog() = Windows.Forms.DialogResult.OK Then
            fileName = getFileResult.FileName
            ' An existing license is never overwritten without a prompt: the user either keeps it
            ' under a backup name or cancels the copy.
            If System.IO.File.Exists(Me.FilePathName) Then
                message = "License file already exists.  Select OK to rename this file to {0} " _
                    & "or Cancel to skip copying the license file at this time."
                ' The backup name appends a dot, the date as MMddyy and the time as hhmmss to the
                ' current path; hh is the 12-hour clock, so a morning and an evening backup on the
                ' same day can share a name.
                saveName = Me.FilePathName & "." & Date.Now.ToString("MMddyy", Gopher.CultureInfo) _
                    & Date.Now.ToString("hhmmss", Gopher.CultureInfo)
                message = String.Format(Gopher.CultureInfo, message, saveName)
                ' The second button, Cancel, is the default, so pressing Enter keeps the existing
                ' license and makes Install return False.
                If Windows.Forms.MessageBox.Show(message, _
                    "License Already Exists", Windows.Forms.MessageBoxButtons.OKCancel, _
                    Windows.Forms.MessageBoxIcon.Information, _
                    Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.OK Then
                    ' The old file is moved aside first so that the copy below finds the
                    ' destination free; File.Copy without overwrite throws if the target exists.
                    System.IO.File.Move(Me.FilePathName, saveName)
                    System.IO.File.Copy(fileName, Me.FilePathName)
                Else
                    Return False
                End If
            Else
                ' No license is present yet, so the selected file is copied straight to the
                ' configured path.
                System.IO.File.Copy(fileName, Me.FilePathName)
            End If
            Return True
        End If
        message = "A license file is required.  Do you wish to retrieve the license file from " _
            & "the installation or distribution media?"
        ' Yes calls Install again and reopens the file dialog; No falls through to the final
        ' notice.
        If Windows.Forms.MessageBox.Show(message, "Retrieve License File", Windows.Forms.MessageBoxButtons.YesNo, _
            Windows.Forms.MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
            Return Install()
        End If
        message = "The program will now open for data retrieval.  You could try again retrieving the " _
            & "license file the next time you start the program."
        Windows.Forms.MessageBox.Show(message, "Program Will Open", Windows.Forms.MessageBoxButtons.OK, _
            Windows.Forms.MessageBoxIcon.Information, Windows.Forms.MessageBoxDefaultButton.Button1)
        ' Records the refusal checked at the top of this method.
        Me._userAborted = True
        Return False
    End Function

#End Region

#Region " READ/WRITE "

    ''' <summary>
    ''' Holds the last failure text; Read, Write, Equals and Authenticated overwrite it, and
    ''' Authenticated clears it on success.
    ''' </summary>
    Private _statusMessage As String = String.Empty
    ''' <summary>Returns the Process Failed Status message.</summary>
    Public ReadOnly Property StatusMessage() As String
        Get
            Return _statusMessage
        End Get
    End Property
    ''' <summary>Returns true if the files type header is valid.</summary>
    Private ReadOnly Property ValidLicenseFile() As Boolean
        Get
            ' Uses an ordinal, case-sensitive comparison of the trimmed header against the
            ' constant that Write puts first in the file.
            Return String.Equals(licenseFileId, Me._fileTypeId)
        End Get
    End Property

#End Region

#Region " LICENSED FEATURES "

    Private _productVersion As Support.Product.Version
    ''' <summary>Returns the current Product Version.</summary>
    Public ReadOnly Property ProductVersion() As Support.Product.Version
        Get
            Return _productVersion
        End Get
    End Property

    Private _licensedBoardId As String = String.Empty
    ''' <summary>Returns or set the licensed board IDs.</summary>
    ''' <remarks>The licenser should provide a list of board IDs
    ''' available to licensee.  The licensee selects one of the licensed board IDs.</remarks>
    Public Property LicensedBoardId() As String
        Get
            ' An empty ID triggers a full Read, which may show the install dialog; after a failed
            ' read the field stays empty, so the next access tries again.
            If Me._licensedBoardId Is Nothing OrElse _
                    Me._licensedBoardId.Length = 0 Then
                Me.Read()
            End If
            Return Me._licensedBoardId
        End Get
        Set(ByVal Value As String)
            Me._licensedBoardId = Value
        End Set
    End Property
    Private _licensedSiteId As String = String.Empty
    ''' <summary>Returns or set the licensed site ID.</summary>
    ''' <remarks>Encripted and depends on the licensee SN.</remarks>
    Public Property LicensedSiteId() As String
        Get
            If Me._licensedSiteId Is Nothing OrElse _
                    Me._licensedSiteId.Length = 0 Then
                Me.Read()
            End If
            Return Me._licensedSiteId
        End Get
        Set(ByVal Value As String)
            Me._licensedSiteId = Value
        End Set
    End Property

    ''' <summary>
    ''' Raw dotted option text as stored in the license; the setter also turns it into
    ''' ProductOptions flags.
    ''' </summary>
    Private _licensedOptions As String
    ''' <summary>Returns or set the program options retrieved from the license.</summary>
    ''' <remarks>The program options are: GLE</remarks>
    Public Property LicensedOptions() As String
        Get
            ' Same lazy pattern as the ID getters: an empty value causes Read, which may prompt
            ' for a license file.
            If Me._licensedOptions Is Nothing OrElse _
                Me._licensedOptions.Length = 0 Then
                Me.Read()
            End If
            Return Me._licensedOptions
        End Get
        Set(ByVal value As String)
            Me._licensedOptions = value

            ' The field is assigned before these checks, so a null or empty value is stored and
            ' then rejected with a BaseException.
            If value Is Nothing Then
                Throw New BaseException("License option is null")
            ElseIf value.Length = 0 Then
                Throw New BaseException("License option is empty")
            End If

            ' Splits on dots, e.g. "GLE" gives one part and "A.B" gives two; each part that names
            ' a ProductOptions member sets that flag.
            Dim values As String() = Me._licensedOptions.Split(New Char() {"."c})
            Dim i As Integer
            For i = 0 To values.Length - 1
                If [Enum].IsDefined(GetType(ProductOptions), values(i)) Then
                    ' Flags are ORed into the current value, so flags set by earlier assignments
                    ' stay set.
                    Me._productOptions = Me._productOptions Or _
                        CType([Enum].Parse(GetType(ProductOptions), values(i)), ProductOptions)
                End If
            Next

        End Set
    End Property

    Public Shared Function LicensedToCurrentVersion(ByVal silent As Boolean) As Boolean
        Dim valid As Boolean = True
        Return valid
    End Function

    Private _licensedProductVersion As Support.Product.Version
    ''' <summary>Returns or set the program version retrieved from the license.</summary>
    Public Property LicensedProductVersion() As Support.Product.Version
        Get
            ' Treats both a missing version object and an empty version value as not loaded, and
            ' reads the file in either case.
            If Me._licensedProductVersion Is Nothing OrElse _
                    Me._licensedProductVersion.Value.Length = 0 Then
                Me.Read()
            End If
            Return Me._licensedProductVersion
        End Get
        Set(ByVal value As Support.Product.Version)
            Me._licensedProductVersion = value
        End Set
    End Property
    Private _licensedUpgrade As Boolean
    ''' <summary>Returns or set the program upgrade from the license.</summary>
    Public Property LicensedUpgrade() As Boolean
        Get
            Return Me._licensedUpgrade
        End Get
        Set(ByVal value As Boolean)
            Me._licensedUpgrade = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the digest combining the product version, upgrade, site and board Print ID.
    ''' </summary>
    Private ReadOnly Property Digest() As String
        Get
            ' Joins the licensed fields in file order with colons, e.g. version "2.1", upgrade
            ' False, site "S", board "B", options "GLE" gives "2.1:False:S:B:GLE"; Read and Write
            ' both hash this string to check a license.
            Dim buffer As New System.Text.StringBuilder
            Dim delimiter As Char = ":"c
            buffer.Append(Me._licensedProductVersion.Value)
            buffer.Append(delimiter)
            ' Boolean.ToString yields "True" or "False", so the upgrade flag enters the digest as
            ' a word.
            buffer.Append(Me._licensedUpgrade.ToString)
            buffer.Append(delimiter)
            buffer.Append(Me._licensedSiteId)
            buffer.Append(delimiter)
            buffer.Append(Me._licensedBoardId)
            buffer.Append(delimiter)
            buffer.Append(Me._licensedOptions)
            Return buffer.ToString
        End Get
    End Property

    ''' <summary>Records a header string to enable detecting if this
    ''' is a valid file.</summary>
    Private Const licenseFileId As String = "<license>"

    ''' <summary>Reads license data from a binary file.</summary>
    Public Function Read() As Boolean
        ' Reads the configured file if present; otherwise it tries to install one first.
        If System.IO.File.Exists(Me.FilePathName) Then
            Return Me.Read(Me.FilePathName)
        End If
        ' if not licensed, install a license file.
        If Me.Install Then
            If System.IO.File.Exists(Me.FilePathName) Then
                Return Me.Read(Me.FilePathName)
            End If
            _statusMessage = "Cancelled - License file not found."
            Gopher.LogShowInfoUser(_statusMessage)
            Return False
        End If
        ' Reached when Install returns False, either because the user refused or because a
        ' previous refusal is remembered.
        _statusMessage = "Cancelled - license file not located."
        Gopher.LogShowInfoUser(_statusMessage)
        Return False
    End Function
    ''' <summary>Reads license data from a binary file.</summary>
    ''' <param name="filePathName">Specifies the drive, path and full name of the file.</param>
    ''' <returns>Returns True if success; false on error.</returns>
    ''' <remarks>On return, the license has the licensed values.</remarks>
    Public Function Read(ByVal filePathName As String) As Boolean
        ' Fails without opening anything when the path does not exist, and logs a warning.
        If Not System.IO.File.Exists(filePathName) Then
            _statusMessage = "License file was not found."
            Gopher.LogShowWarning(_statusMessage)
            Return False
        End If
        ' Opened read-only; both the reader and the stream are closed in the Finally block on
        ' every path.
        Dim stream As New IO.FileStream(filePathName, IO.FileMode.Open, IO.FileAccess.Read)
        Dim reader As New IO.BinaryReader(stream)
        Try
            ' BinaryReader.ReadString reads a length-prefixed string, matching
            ' BinaryWriter.Write(String) in Write, so the field order here must stay the same as
            ' in Write.
            Me._fileTypeId = reader.ReadString.Trim
            If Not Me.ValidLicenseFile Then
                ' Clearing the cached path makes FilePathName resolve it again on the next access.
                Me._filePathName = String.Empty
                _statusMessage = "Invalid license file."
                Gopher.LogShowWarning(_statusMessage)
                _statusMessage = "{0} is not a valid license file."
                _statusMessage = String.Format(Gopher.CultureInfo, _statusMessage, filePathName)
                Gopher.LogInfoUser(_statusMessage)
                Return False
            Else
                ' The fields are read in the order Write stores them: version, upgrade, site,
                ' board, options, then the Int32 check value.
                Dim licenseProductVersion As String = reader.ReadString.Trim
                Me.LicensedUpgrade = reader.ReadBoolean
                Me.LicensedSiteId = reader.ReadString.Trim
                Me.LicensedBoardId = reader.ReadString.Trim
                ' Options go into the field directly so they are not parsed into flags until the
                ' check value has matched.
                Me._licensedOptions = reader.ReadString.Trim
                Dim licenseResult As Integer = reader.ReadInt32
                ' The version object is built from the text only after all fields are read, so the
                ' emptiness checks below see the parsed value.
                Me._licensedProductVersion = New Support.Product.Version
                Me._licensedProductVersion.Parse(licenseProductVersion)
                ' validate the license
                Dim buffer As New System.Text.StringBuilder
                ' Collects one line for each empty required field; any line makes the read fail
                ' before authentication is attempted.
                If Me._licensedSiteId Is Nothing OrElse Me._licensedSiteId.Length = 0 Then
                    buffer.Append("Failed reading site id.")
                End If
                If Me._licensedBoardId Is Nothing OrElse Me._licensedBoardId.Length = 0 Then
                    buffer.Append(Environment.NewLine)
                    buffer.Append("Failed reading board id.")
                End If
                If Me._licensedOptions Is Nothing OrElse Me._licensedOptions.Length = 0 Then
                    buffer.Append(Environment.NewLine)
                    buffer.Append("Failed reading product options.")
                End If
                If Me._licensedProductVersion Is Nothing OrElse Me._licensedProductVersion.Value.Length = 0 Then
                    buffer.Append(Environment.NewLine)
                    buffer.Append("Failed reading product version.")
                End If
                ' An empty buffer means every field is present, so the check value decides the
                ' result.
                _statusMessage = buffer.ToString
                If _statusMessage.Length > 0 Then
                    Gopher.LogInfoUser(_statusMessage)
                    _statusMessage = "Failed reading license file."
                    Gopher.LogShowWarning(_statusMessage)
                    Return False
                ElseIf Me.Digest.GetHashCode = licenseResult Then
                    ' Assigning through the property parses the dotted options into ProductOptions
                    ' flags now that the data has been authenticated.
                    Me.LicensedOptions = Me._licensedOptions
                    Return True
                Else
                    _statusMessage = "Failed authenticating license data."
                    Gopher.LogShowInfoUser(_statusMessage)
                    Return False
                End If
            End If
        Catch ex As System.IO.IOException
            ' I/O errors during reading return False without changing _statusMessage, so it keeps
            ' whatever text it held before.
            Return False
        Finally
            If Not reader Is Nothing Then
                reader.Close()
            End If
            If Not stream Is Nothing Then
                stream.Close()
            End If
        End Try
    End Function


    Public Function Write(ByVal license As LicenseManager) As Boolean
        ' Writes to the configured license path; see the two-argument overload for the
        ' verification step.
        Return Me.Write(Me.FilePathName, license)
    End Function

    ''' <summary>
    ''' Compares this instance's fields with another license field by field and keeps one line per
    ''' mismatch in _statusMessage. The other license is read through its properties, so an empty
    ''' field there triggers that instance's Read.
    ''' </summary>
    Public Function Equals(ByVal license As LicenseManager) As Boolean

        If license Is Nothing Then
            Throw New System.ArgumentNullException("license")
        End If

        Dim authenticated As Boolean
        Dim buffer As New System.Text.StringBuilder
        authenticated = True
        ' Each mismatch appends a labelled line with both values, separated by new lines, and
        ' clears the result flag; every field is checked even after a mismatch.
        If Me._licensedProductVersion.Value <> license.LicensedProductVersion.Value Then
            authenticated = False
            buffer.Append(String.Format(Gopher.CultureInfo, "PRODUCT VERSION MISMATCH: {0} {1}", _
                Me._licensedProductVersion.Value, license.LicensedProductVersion.Value))
        End If
        If Me._licensedUpgrade <> license.LicensedUpgrade Then
            authenticated = False
            If buffer.Length > 0 Then
                buffer.Append(Environment.NewLine)
            End If
            buffer.Append(String.Format(Gopher.CultureInfo, "PRODUCT UPGATE MISMATCH: {0} {1}", _
                Me._licensedUpgrade, license.LicensedUpgrade))
        End If
        If Me._licensedSiteId <> license.LicensedSiteId Then
            authenticated = False
            If buffer.Length > 0 Then
                buffer.Append(Environment.NewLine)
            End If
            buffer.Append(String.Format(Gopher.CultureInfo, "SITE ID MISMATCH: {0} {1}", _
                Me._licensedSiteId, license.LicensedSiteId))
        End If
        If Me._licensedBoardId <> license.LicensedBoardId Then
            authenticated = False
            If buffer.Length > 0 Then
                buffer.Append(Environment.NewLine)
            End If
            buffer.Append(String.Format(Gopher.CultureInfo, "BOARD ID MISMATCH: {0} {1}", _
                Me._licensedBoardId, license.LicensedBoardId))
        End If
        If Me._licensedOptions <> license.LicensedOptions Then
            authenticated = False
            If buffer.Length > 0 Then
                buffer.Append(Environment.NewLine)
            End If
            buffer.Append(String.Format(Gopher.CultureInfo, "OPTIONS MISMATCH: {0} {1}", _
                Me._licensedOptions, license.LicensedOptions))
        End If
        ' An empty message means all fields matched.
        Me._statusMessage = buffer.ToString
        Return authenticated
    End Function


    ''' <summary>Writes the License information to a stream at the specified path</summary>
    ''' <param name="filePathName">Specifies the drive, path and full name of the file.</param>
    ''' <returns>Returns True if success; false on error.</returns>
    Public Function Write(ByVal filePathName As String, ByVal license As LicenseManager) As Boolean

        ' The path must have at least two characters; shorter names are rejected before any file
        ' is created.
        If license Is Nothing Then
            Throw New System.ArgumentNullException("license")
        End If
        If filePathName Is Nothing Then
            Throw New System.ArgumentNullException("filePathName")
        ElseIf filePathName.Length < 2 Then
            Throw New System.ArgumentOutOfRangeException("filePathName", filePathName, "File name must not be empty.")
        End If

        ' FileMode.Create replaces an existing file of the same name.
        Dim stream As New IO.FileStream(filePathName, IO.FileMode.Create)
        Dim writer As New IO.BinaryWriter(stream)
        Try
            ' The header goes first so that Read can reject files of another type before it reads
            ' any fields.
            writer.Write(licenseFileId)
            writer.Write(license.LicensedProductVersion.Value)
            writer.Write(license.LicensedUpgrade)
            writer.Write(license.LicensedSiteId)
            writer.Write(license.LicensedBoardId)
            writer.Write(license.LicensedOptions)
            ' Stores the hash of the source license's digest as the check value that Read
            ' recomputes.
            writer.Write(license.Digest.GetHashCode)
        Catch ex As IO.IOException
            _statusMessage = "Failed writing license due to I/O exception."
            Return False
        Finally
            If Not writer Is Nothing Then
                writer.Close()
            End If
            If Not stream Is Nothing Then
                stream.Close()
            End If
        End Try

        ' The written file is read back into this instance and compared with the source, so
        ' success means a round trip through the file reproduces every field. This also replaces
        ' this instance's licensed values with those of the file.
        If Me.Read(filePathName) Then
            ' On mismatch, Equals has put the differing fields in _statusMessage, which is logged
            ' before returning False.
            If Me.Equals(license) Then
                Return True
            Else
                Gopher.LogVerboseUser(_statusMessage)
                Return False
            End If
        Else
            Return False
        End If

    End Function

#End Region

#Region " HARDWARE ID IMPLEMENTATION "

    ''' <summary>
    ''' Index 0 is the vendor, 1 the device, 2 the product and 3 the unique number; -1 marks a value
    ''' that has not been fetched, which the board getters use to decide whether to call
    ''' FetchBoardInfo.
    ''' </summary>
    Private _hardwareInfo() As Long = New Long() {-1, -1, -1, -1}
    Private _boardDriverVersion As String = String.Empty
    ''' <summary>Returns True if the licensed board ID matches the board ID returned by the hardware.
    ''' </summary>
    ''' <remarks>Requires hardware.</remarks>
    Public ReadOnly Property Authenticated() As Boolean
        Get
            Dim success As Boolean
            ' Without hardware the result stays False, its default, and only the status message is
            ' set.
            If Me.HardwareExists Then
                Dim fetchedBoardId As String
                ' tests the license.
                If Me.LicensedBoardId Is Nothing Then
                    Me._statusMessage = "Failed reading license file."
                    Gopher.LogShowWarning(Me._statusMessage)
                    success = False
                ElseIf Me.LicensedBoardId.Length = 0 Then
                    Me._statusMessage = "License information is empty."
                    Gopher.LogShowWarning(Me._statusMessage)
                    success = False
                ElseIf Me.FetchBoardInfo Then
                    fetchedBoardId = Me.BoardId()
                    ' tests if fetched board info
                    If fetchedBoardId Is Nothing Then
                        Me._statusMessage = "Fetched null board information."
                        Gopher.LogShowWarning(Me._statusMessage)
                        success = False
                    ElseIf fetchedBoardId.Length = 0 Then
                        Me._statusMessage = "Fetched empty board information."
                        Gopher.LogShowWarning(Me._statusMessage)
                        success = False
                    ElseIf Gopher.Contained(fetchedBoardId, Me.LicensedBoardId) Then
                        Me._statusMessage = String.Empty
                        success = True
                    Else
                        Me._statusMessage = "License mismatch."
                        Gopher.LogShowWarning(Me._statusMessage)
                        success = False
                    End If
                Else
                    ' Checks the connection again to tell a failed fetch from a board that cannot
                    ' be reached.
                    If Me.IsConnected Then
                        Me._statusMessage = "Failed fetching board information."
                        Gopher.LogShowWarning(Me._statusMessage)
                    Else
                        Me._statusMessage = "Failed connecting to the board."
                        Gopher.LogShowWarning(Me._statusMessage)
                    End If
                    success = False
                End If
            Else
                ' Lets the message loop run after the hardware check even though authentication is
                ' abandoned.
                Application.DoEvents()
                Me._statusMessage = "Unable to authenticate - hardware not found."
            End If
            Return success
        End Get
    End Property

    ''' <summary>Return true if licensed to this product.</summary>
    ''' <param name="opt"></param>
    Default Public ReadOnly Property LicensedTo(ByVal opt As ProductOptions) As Boolean
        Get
            ' Loads the license first when no options are held, so the flag test uses the file's
            ' options.
            If Me._licensedOptions Is Nothing OrElse _
                Me._licensedOptions.Length = 0 Then
                Me.Read()
            End If
            ' True only when every bit of opt is set, so combined options require all of their
            ' flags.
            Return (Me._productOptions And opt) = opt
        End Get
    End Property

    ''' <summary>Return true if licensed to GLE.</summary>
    Public ReadOnly Property LicensedToGle() As Boolean
        Get
            Return Me.LicensedTo(ProductOptions.GLE)
        End Get
    End Property

    ''' <summary>Returns the board driver version.</summary>
    ''' <remarks>
    ''' Requires a LIcensed board. </remarks>
    Public ReadOnly Property BoardDriverVersion() As String
        Get
            Return Me._boardDriverVersion
        End Get
    End Property

    Private _boardName As String = String.Empty
    ''' <summary>Returns the board ID built from the vendor, product, device and unique numbers.
    ''' </summary>
    Public Overloads Shared Function BoardId(ByVal vendor As Long, ByVal product As Long, ByVal device As Long, ByVal number As Long) As String
        Return String.Format(Gopher.CultureInfo, "{0}.{1}.{2}.{3}", vendor, product, device, number)
    End Function

    ''' <summary>Returns the board ID returned by the hardware.
    ''' </summary>
    ''' <remarks>Requires hardware.</remarks>
    Public Overloads Function BoardId() As String
        If BoardUniqueId = 0 Then
        End If
        ' Each of the four getters calls FetchBoardInfo when its slot still holds -1, so the first
        ' call may query the hardware.
        Return BoardId(BoardVendorId, BoardProductId, BoardDeviceId, BoardUniqueId)
    End Function

    Private _boardInstanceNumber As Int32
    ''' <summary>Returns the driven board Instance Number.</summary>
    Public ReadOnly Property BoardInstanceNumber() As Int32
        Get
            Return _boardInstanceNumber
        End Get
    End Property

    ''' <summary>Returns the board name.</summary>
    ''' <remarks>Requires a LIcensed board. </remarks>
    Public ReadOnly Property BoardName() As String
        Get
            ' Selects the board named in the application configuration on every access, then lets
            ' pending window messages run.
            Me._boardName = mellarex.Drivers.OpenLayers.Easy.Manager.SelectBoard(Me.ConfigBoardName)
            Application.DoEvents()
            Return Me._boardName
        End Get
    End Property

    ''' <summary>Returns Board part ID.</summary>
    Private ReadOnly Property BoardDeviceId() As Long
        Get
            ' The empty If exists for its side effect: AndAlso calls FetchBoardInfo only when the
            ' cached value is negative.
            If Me._hardwareInfo(1) < 0 AndAlso Me.FetchBoardInfo Then
            End If
            Return Me._hardwareInfo(1)
        End Get
    End Property

    ''' <summary>Returns board Product ID.</summary>
    Private ReadOnly Property BoardProductId() As Long
        Get
            If Me._hardwareInfo(2) < 0 AndAlso Me.FetchBoardInfo Then
            End If
            Return Me._hardwareInfo(2)
        End Get
    End Property

    ''' <summary>Returns the unique number of the board.</summary>
    Public ReadOnly Property BoardUniqueId() As Long
        Get
            If Me._hardwareInfo(3) < 0 AndAlso Me.FetchBoardInfo Then
            End If
            ' Keeps the low 16 bits of a non-negative value, e.g. 70000 Mod 65536 gives 4464; a
            ' value of exactly 65536 gives 0, and a negative value such as -1 stays negative.
            Return Me._hardwareInfo(3) Mod Convert.ToInt32(2 ^ 16)
        End Get
    End Property

    Private _boardSoftwareVersion As String = String.Empty
    ''' <summary>Returns the Software Version.</summary>
    Public ReadOnly Property BoardSoftwareVersion() As String
        Get
            Return Me._boardSoftwareVersion
        End Get
    End Property

    ''' <summary>Returns the board vendor ID.</summary>
    Private ReadOnly Property BoardVendorId() As Long
        Get
            If Me._hardwareInfo(0) < 0 AndAlso Me.FetchBoardInfo Then
            End If
            Return Me._hardwareInfo(0)
        End Get
    End Property

    Private _configBoardName As String
    ''' <summary>Returns the Open Layer board configured name.</summary>
    Public ReadOnly Property ConfigBoardName() As String
        Get
            ' Reads the "Board Name" key with an empty default, and caches the value only once it
            ' is non-empty, so an empty setting is looked up again on each access.
            If Me._configBoardName Is Nothing OrElse Me._configBoardName.Length = 0 Then
                Gopher.AppConfigScriber.DefaultValue = String.Empty
                Gopher.AppConfigScriber.Key = "Board Name"
                Me._configBoardName = CStr(Gopher.AppConfigScriber.Value)
            End If
            Return Me._configBoardName
        End Get
    End Property

    Private _driverName As String = String.Empty
    ''' <summary>Returns the Open Layer driver name.</summary>
    Public ReadOnly Property DriverName() As String
        Get
            Return Me._driverName
        End Get
    End Property

    ''' <summary>Returns the instance number and version.</summary>
    ''' <remarks>Requires a driven board. </remarks>
    Public Function FetchBoardInfo() As Boolean
        Const unspecifiedData As String = "N/A"
        Dim valueArray() As String
        Dim instanceNumber As String
        ' Reading BoardName selects the configured board; an empty name stops the fetch before any
        ' hardware query.
        Dim selectedBoard As String = Me.BoardName
        If selectedBoard.Length = 0 Then
            Return False
        End If
        ' The board must be present and connected before the driver, version and hardware details
        ' are queried.
        If Not Me.HardwareExists() Then
            Return False
        End If
        If Not Me.IsConnected() Then
            Return False
        End If
        ' Application.DoEvents after each driver call lets pending window messages run while the
        ' slower hardware queries proceed.
        Me._boardDriverVersion = mellarex.Drivers.OpenLayers.Easy.Manager.DeviceDriverVersion(selectedBoard)
        Application.DoEvents()

        Me._boardSoftwareVersion = mellarex.Drivers.OpenLayers.Easy.Manager.SoftwareVersion
        Application.DoEvents()

        valueArray = mellarex.Drivers.OpenLayers.Easy.Manager.FetchBoardInfo(Me.BoardName)
        Application.DoEvents()

        ' Expects exactly three entries, namely driver, module and instance; any other count sets
        ' all three to "N/A".
        If valueArray.Length = 3 Then
            Me._driverName = valueArray(0)
            Me._moduleName = valueArray(1)
            instanceNumber = valueArray(2)
        Else
            Me._driverName = unspecifiedData
            Me._moduleName = unspecifiedData
            instanceNumber = unspecifiedData
        End If

        ' transfer the values to variables
        If mellarex.Support.Text.Manager.IsNumber(instanceNumber) Then
            Me._boardInstanceNumber = Int32.Parse(instanceNumber, Gopher.CultureInfo)
        Else
            Me._boardInstanceNumber = -1
        End If
        ' Replaces the whole hardware array, so the board getters then return the new values
        ' instead of fetching again.
        Me._hardwareInfo = mellarex.Drivers.OpenLayers.Easy.Manager.DeviceHardwareInfo(Me._boardName)
        Application.DoEvents()

        ' return true if fetched the board info
        Return (Me.BoardUniqueId > 0)
    End Function

    ''' <summary>Returns true if the board was found.</summary>
    Public Shared ReadOnly Property HardwareExists() As Boolean
        Get
            ' Shared, so it queries the driver manager directly without needing a selected board.
            HardwareExists = mellarex.Drivers.OpenLayers.Easy.Manager.HardwareExists()
            Application.DoEvents()
        End Get
    End Property

    ''' <summary>Returns true if the board is connected.</summary>
    ''' <remarks>Requires hardware.</remarks>
    Public Function IsConnected() As Boolean
        ' Passing BoardName selects the configured board again before the connection is checked.
        IsConnected = mellarex.Drivers.OpenLayers.Easy.Manager.IsConnected(Me.BoardName)
        Application.DoEvents()
    End Function

    Private _moduleName As String = String.Empty
    ''' <summary>Returns the Open Layer module name.</summary>
    Public ReadOnly Property ModuleName() As String
        Get
            Return Me._moduleName
        End Get
    End Property

    Private _productName As String = String.Empty
    ''' <summary>Returns the Current Product Name.</summary>
    Public ReadOnly Property ProductName() As String
        Get
            Return Me._productName
        End Get
    End Property

#End Region

#Region " PRODUCT OPTIONS "

    ''' <summary>
    ''' Bit flags built from the license options; LicensedTo tests against this value.
    ''' </summary>
    Private _productOptions As ProductOptions
    ''' <summary>Returns or set the Product Options.</summary>
    Public Property ProductOptions() As ProductOptions
        Get
            Return Me._productOptions
        End Get
        Set(ByVal value As ProductOptions)
            Me._productOptions = value
            ' Builds the dotted option string from every name defined in ProductOptions, joined by
            ' dots, regardless of which flags value sets.
            Dim values As String() = [Enum].GetNames(GetType(ProductOptions))
            Dim buffer As New System.Text.StringBuilder
            Dim index As Integer
            For index = 0 To values.Length - 1
                If (values(index).Length > 0) Then
                    If buffer.Length > 0 Then
                        buffer.Append("."c)
                    End If
                    buffer.Append(values(index))
                End If
            Next
            ' Written to the field directly, bypassing the LicensedOptions setter, so the flags
            ' just assigned are not parsed again.
            Me._licensedOptions = buffer.ToString
        End Set
    End Property

#End Region

End Class

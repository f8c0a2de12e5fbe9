Imports System.ComponentModel

''' <summary>Holds the data file header.</summary>
''' <history date="12/04/95" revision="2.0.2193.x">
''' Data Version 200
''' </history>
Public Class DataFileHeader

#Region " Construction "

  ''' <summary>
  ''' Only the program version is created here. The file version is made on the first read of
  ''' FileVersion, and the file map is not allocated until FileType changes.
  ''' </summary>
  Public Sub New()
    MyBase.new()
    Me._programVersion = New Support.Product.version
  End Sub

#End Region

  ''' <summary>
  ''' These fixed version strings are parsed into the file version by ReadVariants when a file of
  ''' type Sre3, Sre4 or Sre5 is read.
  ''' </summary>
  Private sre3FileVersion As String = "3.00.00.-766"
  Private sre4FileVersion As String = "4.00.00.0549"
  Private sre5FileVersion As String = "5.00.00.2199"

#Region " Variants "

#Region " Legacy "

  ''' <summary>
  ''' Reads variants from a legacy file.
  ''' </summary>
  ''' <param name="ini">Settings scriber of the legacy file</param>
  ''' <returns></returns>
  ''' <remarks>This method needs to be modeled once we retrieve legacy files.</remarks>
  Public Function ReadVariants(ByVal ini As Configuration.IniSettings.Scriber) As Boolean

    ' Fills the header for a legacy file. The title comes from the settings file, but the machine,
    ' user, site and board details come from the current computer and licenser, not from the file.
    ' Returns True on every path that does not throw.
    If ini Is Nothing Then Throw New ArgumentNullException("ini")

    ' The title is the file name without folder or extension, so a path ending in run1.ini gives
    ' run1. Both title fields start out equal.
    Me._originalFileTitle = IO.Path.GetFileNameWithoutExtension(ini.FilePathName)
    Me._fileTitle = Me._originalFileTitle

    Me._machineName = Environment.MachineName
    Me._osVersion = Environment.OSVersion.ToString
    Me._userDomainName = Environment.UserDomainName
    Me._userName = Environment.UserName
    Me._siteId = Sre.Gopher.Licenser.LicensedSiteId

    ' Read the board type and version
    Me._moduleName = "DAQP12"
    ' Module name and board ID get fixed text here, rather than being read from the licenser as
    ' UpdateProductInformation does.
    Me._boardId = "N/A"

    Me._boardDriverVersion = Sre.Gopher.Licenser.BoardDriverVersion
    Me._boardSoftwareVersion = Sre.Gopher.Licenser.BoardSoftwareVersion
    ' The product name is the upper-cased name of the current FileType, so FileType must already
    ' be set. For example, Sre4 gives SRE4.
    Me._fileProductName = Me.FileTypeSaved.ToUpper(Gopher.CultureInfo)
    Me._programProductName = Me._fileProductName

    Me._fileVersion = New Support.Product.Version
    Dim message As String
    ' Select Case True takes the first case whose property is True. For Sre6, or any type outside
    ' 3 to 6, a warning is logged and the file version stays a default new Version.
    Select Case True
      Case Me.SreFileVersion6
        message = "Trying to read legacy data from non legacy file"
        Sre.Gopher.LogShowWarning(message)
      Case Me.SreFileVersion5
        Me._fileVersion.Parse(Me.sre5FileVersion)
      Case Me.SreFileVersion4
        Me._fileVersion.Parse(Me.sre4FileVersion)
      Case Me.SreFileVersion3
        Me._fileVersion.Parse(Me.sre3FileVersion)
      Case Else
        message = "Unhandled file type in reading variants"
        Sre.Gopher.LogShowWarning(message)
    End Select
    Me._programVersion = New Support.Product.Version
    ' The program version is parsed from the file version's text, so both report the same version
    ' for legacy data.
    Me._programVersion.Parse(Me._fileVersion.Value)

    ' Marking the data as read from disk makes a later PrepareFile with isNew True throw, until
    ' DetachActiveFile clears the flag.
    _dataFromDisk = True
    _variantsChanged = False

    Return True

  End Function

#End Region

#Region " SRE 6 "

  ''' <summary>
  ''' Identifies the file type from the identity written at the start of the data file, and sets
  ''' <see cref="FileType"/> to it.
  ''' </summary>
  ''' <param name="filePathName">The data file.</param>
  Public Function Identify(ByVal filePathName As String) As ValidationOutcome
    If filePathName Is Nothing Then Throw New ArgumentNullException("filePathName")
    If Not IO.File.Exists(filePathName) Then
      Return New ValidationOutcome(False, "file not found")
    End If
    Dim fileId As String = String.Empty
    Dim reader As IO.BinaryReader = FileManager.OpenBinaryReader(filePathName)
    Try
      If reader.BaseStream.Length > fileTypeIdLength Then
        fileId = DataFileHeader.ReadFileID(reader)
      End If
    Finally
      FileManager.CloseBinaryReader(reader)
    End Try
    Me.FileTypeSaved = fileId
    If Me.SreFile Then
      Return New ValidationOutcome(True, String.Empty)
    Else
      Return New ValidationOutcome(False, "file type not recognized")
    End If
  End Function

  ''' <summary>
  ''' Reads the file type, the file version and the file map from the start of the file, leaving
  ''' the reader at the header variants.
  ''' </summary>
  Public Sub ReadDataFileHeader(ByVal reader As IO.BinaryReader)
    If reader Is Nothing Then Throw New ArgumentNullException("reader")
    Me.FileTypeSaved = DataFileHeader.ReadFileID(reader)
    Me._fileVersion = New Support.Product.Version
    Me._fileVersion.Parse(reader.ReadString.Trim)
    Dim mapSize As Integer = reader.ReadInt32
    Me._fileMap = FileManager.ReadInt64(reader, mapSize)
    Me._dataFromDisk = True
  End Sub

  ''' <summary>Reads the header variants that follow the file map.</summary>
  Public Function ReadVariants(ByVal reader As IO.BinaryReader) As Boolean
    If reader Is Nothing Then Throw New ArgumentNullException("reader")
    Me._fileProductName = reader.ReadString.Trim
    Me._programProductName = reader.ReadString.Trim
    Me._programVersion = New Support.Product.Version
    Me._programVersion.Parse(reader.ReadString.Trim)
    Me._originalFileTitle = reader.ReadString.Trim
    Me._fileTitle = reader.ReadString.Trim
    Me._boardId = reader.ReadString.Trim
    Me._machineName = reader.ReadString.Trim
    Me._osVersion = reader.ReadString.Trim
    Me._userDomainName = reader.ReadString.Trim
    Me._userName = reader.ReadString.Trim
    Me._siteId = reader.ReadString.Trim
    Me._moduleName = reader.ReadString.Trim
    Me._boardDriverVersion = reader.ReadString.Trim
    Me._boardSoftwareVersion = reader.ReadString.Trim
    Me._variantsChanged = False
    Return True
  End Function

  ''' <summary>Writes a string of fixed length and records its location in the file map.</summary>
  Private Sub write(ByVal writer As IO.BinaryWriter, ByVal value As String, ByVal length As Integer, ByVal location As FileMapLocation)
    Me(location) = writer.BaseStream.Position
    If value Is Nothing Then value = String.Empty
    FileManager.Write(writer, value, length)
  End Sub

  ''' <summary>
  ''' Writes the header from the start of the file: the file type, the file version, room for the
  ''' file map and the header variants, recording their locations in the file map.
  ''' </summary>
  Public Sub WriteVariants(ByVal writer As IO.BinaryWriter)
    If writer Is Nothing Then Throw New ArgumentNullException("writer")
    writer.BaseStream.Seek(0, IO.SeekOrigin.Begin)
    Me.write(writer, Me.FileTypeSaved, fileTypeIdLength, FileMapLocation.FileType)
    Me.write(writer, Me.FileVersion.Value, productVersionLength, FileMapLocation.FileProductVersion)
    Me(FileMapLocation.FileMapSize) = writer.BaseStream.Position
    writer.Write(Me._fileMap.Length)
    Me(FileMapLocation.FileMap) = writer.BaseStream.Position
    For Each location As Long In Me._fileMap
      writer.Write(location)
    Next
    Me.write(writer, Me._fileProductName, productNameLength, FileMapLocation.FileProductName)
    Me.write(writer, Me._programProductName, productNameLength, FileMapLocation.ProgramProductName)
    Me.write(writer, Me.ProgramVersion.Value, productVersionLength, FileMapLocation.ProgramProductVersion)
    Me.write(writer, Me._originalFileTitle, fileNameLength, FileMapLocation.OriginalFileTitle)
    Me.write(writer, Me._fileTitle, fileNameLength, FileMapLocation.FileTitle)
    Me.write(writer, Me._boardId, BoardIdLength, FileMapLocation.BoardId)
    Me.write(writer, Me._machineName, productNameLength, FileMapLocation.MachineName)
    Me.write(writer, Me._osVersion, productNameLength, FileMapLocation.OSVersion)
    Me.write(writer, Me._userDomainName, productNameLength, FileMapLocation.UserDomainName)
    Me.write(writer, Me._userName, productNameLength, FileMapLocation.UserName)
    Me.write(writer, Me._siteId, siteNumberLength, FileMapLocation.SiteId)
    Me.write(writer, Me._moduleName, moduleNameLength, FileMapLocation.ModuleName)
    Me.write(writer, Me._boardDriverVersion, boardVersionLength, FileMapLocation.BoardDriverVersion)
    Me.write(writer, Me._boardSoftwareVersion, boardVersionLength, FileMapLocation.BoardSoftwareVersion)
    Me._variantsChanged = False
  End Sub

  ''' <summary>Writes the file map in the room the header keeps for it.</summary>
  Public Sub WriteFileMap(ByVal writer As IO.BinaryWriter)
    If writer Is Nothing Then Throw New ArgumentNullException("writer")
    Dim position As Long = writer.BaseStream.Position
    writer.BaseStream.Seek(Me(FileMapLocation.FileMap), IO.SeekOrigin.Begin)
    For Each location As Long In Me._fileMap
      writer.Write(location)
    Next
    writer.BaseStream.Seek(position, IO.SeekOrigin.Begin)
  End Sub

#End Region

  Private _boardDriverVersion As String = String.Empty
  Private _boardId As String = String.Empty
  Private _boardSoftwareVersion As String = String.Empty
  Public Const Sre5VoltageFileHeaderSize As Integer = 128

#End Region

#Region " Lengths "

  Private Const boardVersionLength As Integer = 16
  Private Const fileNameLength As Integer = 64
  Private Const fileTypeIdLength As Integer = 16
  Private Const moduleNameLength As Integer = 32
  Private Const BoardIdLength As Integer = 32
  Private Const productVersionLength As Integer = 32
  Private Const productNameLength As Integer = 64
  Private Const siteNumberLength As Integer = 16


#End Region

#Region " Properties - Friend "

  ''' <summary>Builds a file map.</summary>
  Private _fileMap() As Long

  ''' <summary>
  ''' Indexes the offset table by FileMapLocation value. The table has 256 entries (0 to 255) and
  ''' exists only after FileType has been set to a value different from its current one; before
  ''' that, access fails on a null array.
  ''' </summary>
  Default Property FileLocation(ByVal location As FileMapLocation) As Long
    Get
      Return Me._fileMap(location)
    End Get
    Set(ByVal Value As Long)
      Me._fileMap(location) = Value
    End Set
  End Property

  ''' <summary>
  ''' Rewinds to the start and reads one length byte. Only when that byte equals fileTypeIdLength
  ''' (16) does it read that many characters and trim them. Any other length returns an empty string
  ''' after consuming just that byte.
  ''' </summary>
  Private Shared Function ReadFileID(ByVal reader As IO.BinaryReader) As String

    If reader.BaseStream.Position > 0 Then
      reader.BaseStream.Seek(0, IO.SeekOrigin.Begin)
    End If

    Dim str As String
    Dim values As Char()
    Dim len As Byte = reader.ReadByte

    If len = fileTypeIdLength Then

      values = reader.ReadChars(len)
      str = New String(values)
      Return str.Trim

    End If

    Return String.Empty

  End Function

  ''' <summary>
  ''' Returns the board driver version.
  ''' </summary>
  Public ReadOnly Property BoardDriverVersion() As String
    Get
      Return Me._boardDriverVersion
    End Get
  End Property

  ''' <summary>Returns the board ID.</summary>
  Public ReadOnly Property BoardId() As String
    Get
      Return Me._boardId
    End Get
  End Property

  ''' <summary>
  ''' Returns the board software version.
  ''' </summary>
  Public ReadOnly Property BoardSoftwareVersion() As String
    Get
      Return Me._boardSoftwareVersion
    End Get
  End Property

  ''' <summary>Detaches active file.</summary>
  ''' <remarks>Detaches the file enabling alterations of the header information
  '''  by a new file.</remarks>
  Friend Sub DetachActiveFile()
    ' Clearing this flag is what lets PrepareFile accept isNew True again for a header that was
    ' loaded from disk.
    Me._dataFromDisk = False
  End Sub

  Private _fileTitle As String

  ''' <summary>
  ''' Returns the current file title.
  ''' </summary>
  Public ReadOnly Property FileTitle() As String
    Get
      Return Me._fileTitle
    End Get
  End Property

  Private _fileProductName As String = String.Empty

  ''' <summary>
  ''' Returns or displays the file product name.
  ''' </summary>
  ''' <value>The file type.</value>
  ''' <returns>The file product name.</returns>
  Public ReadOnly Property FileProductName() As String
    Get
      Return Me._fileProductName
    End Get
  End Property

  Private _fileType As FileType = FileType.None        ' Saves the file type

  ''' <summary>
  ''' Returns or displays the current file type.
  ''' </summary>
  ''' <value>The file type.</value>
  ''' <returns>The file type.</returns>
  Public Property FileType() As FileType
    Get
      Return _fileType
    End Get
    Set(ByVal Value As FileType)
      ' Changing the type replaces the file map with 256 zeroed offsets, so offsets stored under
      ' the old type are discarded. Assigning the same type keeps the map as it is.
      If Me._fileType <> Value Then
        Me._fileType = Value
        Me._fileMap = New Long(255) {}
      End If
    End Set
  End Property

  ''' <summary>Gets or sets the file type.</summary>
  ''' <value>File type.</value>
  Public Property FileTypeSaved() As String
    Get
      Return Me._fileType.ToString
    End Get
    Set(ByVal value As String)
      ' Only a name that Enum.IsDefined matches exactly gets through, so the case-insensitive
      ' Parse only ever sees exact names. For example, Sre5 sets Sre5, while sre5, an empty string
      ' or Nothing all set Unknown.
      If value IsNot Nothing AndAlso value.Length > 0 AndAlso
        [Enum].IsDefined(GetType(FileType), value) Then
        Me.FileType = CType([Enum].Parse(GetType(FileType), value, True), FileType)
      Else
        Me.FileType = FileType.Unknown
      End If
    End Set
  End Property

  Private _fileVersion As Support.Product.version     ' Saves the file version

  ''' <summary>
  ''' Gets or sets the file version.
  ''' </summary>
  ''' <value>The file version.</value>
  ''' <returns>The file version.</returns>
  Public ReadOnly Property FileVersion() As Support.Product.Version
    Get
      ' Created lazily, so callers never get Nothing, even before ReadVariants or
      ' UpdateProductInformation has run.
      If _fileVersion Is Nothing Then
        _fileVersion = New Support.Product.Version
      End If
      Return _fileVersion
    End Get
  End Property

  Private _dataFromDisk As Boolean     ' True When the data was read from the disk

  ''' <summary>
  ''' Returns True if data from disk.
  ''' </summary>
  Public ReadOnly Property DataFromDisk() As Boolean
    Get
      Return Me._dataFromDisk
    End Get
  End Property

  ''' <summary>Returns true if the file is an 3, 4, 5, or 6 file.</summary>
  Public ReadOnly Property SreFile() As Boolean
    Get
      ' True for the types Sre3 through Sre6; any other FileType gives False.
      Return Me.SreFileVersion5 OrElse Me.SreFileVersion6 OrElse
          Me.SreFileVersion4 OrElse Me.SreFileVersion3
    End Get
  End Property

  ''' <summary>Returns true if the file is an 3 file.</summary>
  Public ReadOnly Property SreFileVersion3() As Boolean
    Get
      Return Me._fileType = FileType.Sre3
    End Get
  End Property

  ''' <summary>Returns true if the file is an 4 file.</summary>
  Public ReadOnly Property SreFileVersion4() As Boolean
    Get
      Return Me._fileType = FileType.Sre4
    End Get
  End Property

  ''' <summary>Returns true if the file is an 5 file.</summary>
  Public ReadOnly Property SreFileVersion5() As Boolean
    Get
      Return Me._fileType = FileType.Sre5
    End Get
  End Property

  ''' <summary>Returns true if the file is an 6 file.</summary>
  Public ReadOnly Property SreFileVersion6() As Boolean
    Get
      Return Me._fileType = FileType.Sre6
    End Get
  End Property

  ''' <summary>Read only property to access the legacy version number.</summary>
  Private _legacyVersionNumber As Integer
  Public ReadOnly Property LegacyVersionNumber() As Integer
    Get
      Return Me._legacyVersionNumber
    End Get
  End Property

  Private _machineName As String
  ''' <summary>Returns the machine name.</summary>
  Public ReadOnly Property MachineName() As String
    Get
      Return Me._machineName
    End Get
  End Property

  Private _moduleName As String = String.Empty
  ''' <summary>Returns the Daq12 model number.</summary>
  Public ReadOnly Property ModuleName() As String
    Get
      Return Me._moduleName
    End Get
  End Property

  ''' <summary>
  ''' Returns the original file name.
  ''' </summary>
  Private _originalFileTitle As String
  Public ReadOnly Property OriginalFileTitle() As String
    Get
      Return Me._originalFileTitle
    End Get
  End Property

  ''' <summary>Returns the operating system version.</summary>
  Private _osVersion As String
  Public ReadOnly Property OSVersion() As String
    Get
      Return Me._osVersion
    End Get
  End Property

  ''' <summary>Prepares the current file.</summary>
  ''' <param name="isNew">True if the file was not created.  False if writing
  ''' variants and data other than data.</param>
  ''' <exception cref="ArgumentOutOfRangeException" guarantee="strong"></exception>
  Public Sub PrepareFile(ByVal isNew As Boolean)

    ' The title is the active file name without folder or extension. A missing active name raises
    ' BaseException before any field changes.
    If Gopher.SreFileManager.ActiveFileName Is Nothing Then Throw New BaseException("Active file name not specified")
    Me.PrepareFile(IO.Path.GetFileNameWithoutExtension(Gopher.SreFileManager.ActiveFileName), isNew)

  End Sub

  ''' <summary>Prepares to save a file.</summary>
  ''' <param name="isNew">True if the file was not created.  False if writing
  ''' variants and data other than data.</param>
  ''' <exception cref="ArgumentOutOfRangeException" guarantee="strong"></exception>
  Public Sub PrepareFile(ByVal dataFileTitle As String, ByVal isNew As Boolean)

    ' does not allow changing data from disk, otherwise file pointers will shift.
    If Me._dataFromDisk And isNew Then
      ' Thrown before any field is touched, so the header is left exactly as it was.
      Throw New System.ArgumentOutOfRangeException("isNew", isNew, _
       "Attempt to alter read only header information.  Check program logic.")
    End If

    ' A new file resets the header: the file map is zeroed, which needs FileType to have allocated
    ' it, and both titles take the given title. VariantsChanged is always set on this path.
    If isNew Then

      Me._variantsChanged = True

      System.Array.Clear(Me._fileMap, 0, Me._fileMap.Length)
      ' Build title name

      Me._fileTitle = dataFileTitle
      Me._originalFileTitle = dataFileTitle
      Me._dataFromDisk = False

    Else

      ' always save with the current version.
      ' updating the version means that none of the calibration information is carried over.
      ' this also required adding the current version field but is needed because new
      ' information was introduced
      If Not Me._fileProductName.Equals(Support.Product.File.ProductName) Then
        ' On this path each field is compared before it is replaced, so VariantsChanged turns True
        ' only when the product name, version or title actually differs. DataFromDisk is left as
        ' it was.
        Me._variantsChanged = True
        Me._fileProductName = Support.Product.File.ProductName
      End If


      ' The file version is reset to a default new Version, and any stored version that differs
      ' from that default counts as a change. Equals is called on _fileVersion directly, so it
      ' must already exist, for example from ReadVariants, UpdateProductInformation or the
      ' FileVersion getter.
      Dim noVersion As New Support.Product.Version
      If Not Me._fileVersion.Equals(noVersion) Then
        Me._variantsChanged = True
        Me._fileVersion = noVersion
      End If

      ' _fileTitle must be set before this comparison; the isNew path and ReadVariants both set
      ' it.
      If Not Me._fileTitle.Equals(dataFileTitle) Then
        Me._variantsChanged = True
        Me._fileTitle = dataFileTitle
      End If
    End If

  End Sub

  Private _programProductName As String = String.Empty
  ''' <summary>
  ''' Returns the program product name.
  ''' </summary>
  Public ReadOnly Property ProgramProductName() As String
    Get
      Return Me._programProductName
    End Get
  End Property

  ''' <summary>
  ''' Gets or sets the program version.
  ''' </summary>
  ''' <value>The program version.</value>
  ''' <returns>The program version.</returns>
  Private _programVersion As Support.Product.version
  Public ReadOnly Property ProgramVersion() As Support.Product.Version
    Get
      If _programVersion Is Nothing Then
        _programVersion = New Support.Product.Version
      End If
      Return _programVersion
    End Get
  End Property

  ''' <summary>Returns the licensed site ID.</summary>
  Private _siteId As String = String.Empty
  Public ReadOnly Property SiteId() As String
    Get
      Return Me._siteId
    End Get
  End Property

  ''' <summary>
  ''' Stamps the header with the running program's product name and version, the current computer
  ''' and user, and the licensed site and board. Setting FileType to Sre6 also replaces the file map
  ''' when the type was different. VariantsChanged is not touched.
  ''' </summary>
  Public Sub UpdateProductInformation()
    Me._programProductName = Support.Product.File.ProductName
    Me._fileProductName = Me._programProductName
    Me._programVersion = New Support.Product.Version
    Me._fileVersion = New Support.Product.Version
    Me.FileType = FileType.Sre6
    Me._machineName = Environment.MachineName
    Me._osVersion = Environment.OSVersion.ToString
    Me._userDomainName = Environment.UserDomainName
    Me._userName = Environment.UserName
    Me._siteId = Gopher.Licenser.LicensedSiteId
    Me._moduleName = Gopher.Licenser.ModuleName
    Me._boardId = Gopher.Licenser.BoardId
    Me._boardDriverVersion = Gopher.Licenser.BoardDriverVersion
    Me._boardSoftwareVersion = Gopher.Licenser.BoardSoftwareVersion
  End Sub

  Private _userDomainName As String
  ''' <summary>Returns the current user domain name.</summary>
  Public ReadOnly Property UserDomainName() As String
    Get
      Return Me._userDomainName
    End Get
  End Property

  Private _userName As String
  ''' <summary>Returns the current user name.</summary>
  Public ReadOnly Property UserName() As String
    Get
      Return Me._userName
    End Get
  End Property

  ''' <summary>True if these variants were changed.</summary>
  Private _variantsChanged As Boolean
  ''' <summary>
  ''' Set by PrepareFile when it resets or alters header fields, and cleared by ReadVariants.
  ''' UpdateProductInformation and DetachActiveFile leave it unchanged.
  ''' </summary>
  Public ReadOnly Property VariantsChanged() As Boolean
    Get
      Return Me._variantsChanged
    End Get
  End Property

#End Region

End Class

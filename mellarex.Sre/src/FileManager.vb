Imports mellarex.Support.IO
Imports mellarex.Configuration.IniSettings.Extensions
''' <summary>
''' Manages subject data files.
''' </summary>
''' <remarks>
''' <pre>
''' Split class from procedures for Version 1.22.
''' </pre></remarks>
Public Class FileManager

    Inherits BaseClass

#Region " CONSTRUCTION and CLEANUP "

    ''' <summary> Creates new instance </summary>
    ''' <remarks>  </remarks>
    Public Sub New()

        MyBase.New()

        ' The header and all five component objects are created up front, because the read,
        ' write and settings methods below call into them without checking for Nothing.
        Me._header = New DataFileHeader

        Me._meter = New Meter()

        Me._user = New User()

        Me._organization = New Organization()

        Me._test = New Test

        Me._station = New Station

    End Sub

    ''' <summary>
    ''' Set at the end of the first Dispose pass, whether or not disposing is True, so any later
    ''' call skips the release block and only reaches the base class Dispose.
    ''' </summary>
    Private disposed As Boolean

    ''' <summary> Disposes of the resources. </summary>
    ''' <param name="disposing"></param>
    ''' <remarks>Version 1.0.2016.30 </remarks>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base class Dispose runs even if one of the component
        ' Dispose calls throws part way through the release sequence.
        Try
            ' releases unmanaged and if disposing, also the managed resources
            If Not Me.disposed Then
                If disposing Then

                    ' The header is only released by dropping the reference, while the other
                    ' components below are disposed first and then cleared.
                    If Me._header IsNot Nothing Then

                        Me._header = Nothing

                    End If

                    If Me._meter IsNot Nothing Then

                        Me._meter.Dispose()

                        Me._meter = Nothing

                    End If

                    If Me._user IsNot Nothing Then

                        Me._user.Dispose()

                        Me._user = Nothing

                    End If

                    If Me._organization IsNot Nothing Then

                        Me._organization.Dispose()

                        Me._organization = Nothing

                    End If

                    If Me._test IsNot Nothing Then

                        Me._test.Dispose()

                        Me._test = Nothing

                    End If

                    If Me._station IsNot Nothing Then

                        Me._station.Dispose()

                        Me._station = Nothing

                    End If

                    ' The meta settings scriber exists only after MetaSettingsScriber has been
                    ' read at least once, so this field can still be Nothing when the object
                    ' is disposed.
                    If Me._metaSettingsScriber IsNot Nothing Then

                        Me._metaSettingsScriber.Dispose()

                        Me._metaSettingsScriber = Nothing

                    End If

                    ' Take this object off the finalization queue and prevent finalization code for this object from executing a second time.
                    GC.SuppressFinalize(Me)
                End If

                ' content disposed successfully
                Me.disposed = True
            End If
        Finally
            ' Invoke the base class dispose method
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region

#Region " MEMBERS "

    ''' <summary>
    ''' The .ini extension is used in two different ways: SettingsFilePathName swaps it in for a
    ''' file's own extension (x.dat becomes x.ini), while MetafilePathName appends it to the
    ''' whole name (x.sre becomes x.sre.ini).
    ''' </summary>
    Public Const IniFileExtension As String = ".ini"
    ''' <summary>
    ''' Legacy files keep their data in a .dat file paired with a separate .ini settings file,
    ''' while .sre files carry the settings inside the binary file itself, as the two Read paths
    ''' show.
    ''' </summary>
    Public Const LegacyDataFileExtension As String = ".dat"
    Public Const SreFileExtension As String = ".sre"

    ''' <summary>
    ''' Gets the active data file name.
    ''' </summary>
    Public ReadOnly Property ActiveFileName() As String
        Get
            ' This property, ActiveFileTitle and ActiveFolderPathName are all derived from the
            ' single stored path on every read and are never cached, so assigning
            ' ActiveFilePathName changes all of them at once.
            Return System.IO.Path.GetFileName(Me._activeFilePathName)
        End Get
    End Property

    ''' <summary>
    ''' Gets the active data file name without path or extension.
    ''' </summary>
    Public ReadOnly Property ActiveFileTitle() As String
        Get
            Return System.IO.Path.GetFileNameWithoutExtension(Me._activeFilePathName)
        End Get
    End Property

    ''' <summary>
    ''' Gets the full path name of the SRE data file.
    ''' </summary>
    ' ActiveFilePathName
    Public Property ActiveFilePathName() As String
        Get
            Return Me._activeFilePathName
        End Get
        Set(ByVal value As String)
            ' The setter stores the value as given without any validation; Read,
            ' Write(createNew, writeBuffers) and SaveToNewActiveFile are the callers here that
            ' assign it.
            Me._activeFilePathName = value
        End Set
    End Property
    ' ActiveFilePathName
    Private _activeFilePathName As String

    ' ActiveDataFilePathName
    ''' <summary>
    ''' Gets the full path name of the data file in the current set folder.
    ''' </summary>
    Public ReadOnly Property ActiveDataFilePathName() As String
        Get
            ' Me(...) binds to the String overload of the default DataFilePathName property,
            ' so the result is the active path with its extension replaced according to
            ' Header.SreFileVersion6; for example, x.sre becomes x.dat when the header is not
            ' version 6.
            Return Me(Me._activeFilePathName)
        End Get
    End Property

    Public ReadOnly Property ActiveFolderPathName() As String
        Get
            Return System.IO.Path.GetDirectoryName(Me._activeFilePathName)
        End Get
    End Property
    ' ActiveDataFilePathName

    ' ActiveSettingsFilePathName
    ''' <summary>
    ''' Gets the full path name of the settings file in the current set folder.
    ''' </summary>
    Public ReadOnly Property ActiveSettingsFilePathName() As String
        Get
            ' This is the legacy settings file that sits next to the data file, not the
            ' product settings file returned by the parameterless SettingsFilePathName.
            Return FileManager.SettingsFilePathName(Me._activeFilePathName)
        End Get
    End Property
    ' ActiveSettingsFilePathName

    ' ActiveVoltagesFilePathName
    ''' <summary>
    ''' Gets the full path name of the voltages file: the temporary file while measuring.
    ''' </summary>
    Public ReadOnly Property ActiveVoltagesFilePathName() As String
        Get
            ' While a test is measuring, data are written to the temporary file (see
            ' Write(createNew, writeBuffers)), so the voltages path points there instead of at
            ' the .sre file next to the active file.
            If Gopher.Test.InMeasuringState Then
                Return Me.TempActiveFilePathName
            End If
            Return FileManager.VoltagesFilePathName(Me._activeFilePathName)
        End Get
    End Property
    ' ActiveVoltagesFilePathName

    ' BackupFolderPathName
    ''' <summary>
    ''' Gets the backup folder path name: Active file folder\Backup.
    ''' </summary>
    Public ReadOnly Property BackupFolderPathName() As String
        Get
            ' The backup folder sits inside the active file's own folder; for an active file
            ' Data\x.sre this gives Data\Backup, and BackupFilePathName then gives
            ' Data\Backup\x.sre.
            Return String.Format(Gopher.CultureInfo, "{0}\{1}", Me.ActiveFolderPathName, FileManager.backupFolderTitle)
        End Get
    End Property
    Private Const backupFolderTitle As String = "Backup"
    ' BackupFolderPathName

    ' BackupFilePathName
    ''' <summary>
    ''' Gets the backup file path: Backupfolder\ActiveFileName.
    ''' </summary>
    Public ReadOnly Property BackupFilePathName() As String
        Get
            Return String.Format(Gopher.CultureInfo, "{0}\{1}", Me.BackupFolderPathName, Me.ActiveFileName)
        End Get
    End Property
    ' BackupFilePathName

    ' IsArchiveActiveDataFile
    Private _isArchiveActiveDataFile As Boolean
    ''' <summary>
    ''' Gets True if using an archival file as the active file.
    ''' </summary>
    Public Property IsArchiveActiveDataFile() As Boolean
        Get
            Return Me._isArchiveActiveDataFile
        End Get
        Set(ByVal value As Boolean)
            Me._isArchiveActiveDataFile = value
        End Set
    End Property
    ' IsArchiveActiveDataFile

    ' DataFilePathName
    ''' <summary>
    ''' Gets the full path name for the file containing the data based of the 
    ''' test start time.
    ''' </summary>
    Default Public ReadOnly Property DataFilePathName(ByVal testStartTime As DateTime) As String
        Get
            ' In the retrieve state the dialog's current selection is returned and
            ' testStartTime is ignored; otherwise the name is built inside DateFolderPathName,
            ' which in turn depends on the station, meter and parent folder settings.
            If Gopher.Test.InRetrieveState Then
                Return DataFileDialog.DefInstance.SelectedFilePathName
            Else
                ' Example: with configuration abbreviation AB and a start time of 14:05:09,
                ' the result is DateFolder\AB-<eight date digits>-140509.sre. Because the time
                ' only resolves to whole seconds, two new files started within the same second
                ' get the same name.
                Return String.Format(Gopher.CultureInfo, _
                                "{0}\{1}{2}", _
                                DateFolderPathName, DataFileTitle(testStartTime), FileManager.SreFileExtension)
            End If
        End Get
    End Property
    ' DataFilePathName

    ' DataFileDateTitle
    ''' <summary>
    ''' Gets the date part of the file name.
    ''' </summary>
    Public Shared ReadOnly Property DataFileDateTitle(ByVal testStartTime As DateTime) As String
        Get
            ' The same two-way choice as DataFileTitle applies here, but only the date is
            ' formatted, and a literal "..." is appended after it, giving AB-<eight date
            ' digits>... for abbreviation AB.
            If Gopher.Test.InRetrieveState Then
                Return DataFileDialog.DefInstance.SelectedFileTitle
            Else
                Return String.Format(Gopher.CultureInfo, "{0}-{1}...", _
                Gopher.Test.Protocol.ConfigAbbreviation, _
                testStartTime.ToString(FileManager._dataFileTitleDateFormat, Gopher.CultureInfo))
            End If
        End Get
    End Property
    ' DataFileDateTitle

    ' DataFileTitle
    ''' <summary>
    ''' Gets the time part of the file name.
    ''' </summary>
    Public Shared ReadOnly Property DataFileTitle(ByVal testStartTime As DateTime) As String
        Get
            If Gopher.Test.InRetrieveState Then
                Return DataFileDialog.DefInstance.SelectedFilename
            Else
                ' The title has three parts: abbreviation, date and time, joined by hyphens.
                ' It carries no extension; DataFilePathName appends .sre to it.
                Return String.Format(Gopher.CultureInfo, "{0}-{1}-{2}", _
                Gopher.Test.Protocol.ConfigAbbreviation, _
                testStartTime.ToString(FileManager._dataFileTitleDateFormat, Gopher.CultureInfo), _
                testStartTime.ToString(FileManager._dataFileTitleTimeFormat, Gopher.CultureInfo))
            End If
        End Get
    End Property

    ''' <summary>
    ''' These fixed-width formats give eight date digits and six 24-hour time digits, so titles
    ''' that share an abbreviation sort in time order inside a date folder.
    ''' </summary>
    Private Shared _dataFileTitleDateFormat As String = "yyyyMMdd"
    Private Shared _dataFileTitleTimeFormat As String = "HHmmss"
    ' DataFileTitle

    ' DateFolderPathName
    ''' <summary>
    ''' Gets the full folder for the current date under the base data folder.
    ''' </summary>
    Public ReadOnly Property DateFolderPathName() As String
        Get
            ' This is the last link in the folder chain parent\station\meter\date. Each
            ' level's property builds on the one above it, so a change to any of the settings
            ' above moves every level below it.
            Return String.Format(Gopher.CultureInfo, "{0}\{1}", Me.MeterFolderPathName, Me._meter.DateFolderTitle)
        End Get
    End Property
    ' DateFolderPathName

    ' DataFilePathName
    ''' <summary>
    ''' Gets the full path name of the SRE data file with the specified path.
    ''' </summary>
    Default Public ReadOnly Property DataFilePathName(ByVal filePathName As String) As String
        Get
            ' Both Nothing and an empty string raise ArgumentNullException here, unlike
            ' MetafilePathName(String), which only rejects Nothing.
            If filePathName Is Nothing OrElse filePathName.Length = 0 Then
                Throw New ArgumentNullException("filePathName")
            Else
                ' The new extension follows the header's current version flag and not the
                ' extension of the input, so a caller must identify the file before using this
                ' property to map it.
                If Me.Header.SreFileVersion6 Then
                    Return filePathName.Replace(System.IO.Path.GetExtension(filePathName), FileManager.SreFileExtension)
                Else
                    Return filePathName.Replace(System.IO.Path.GetExtension(filePathName), FileManager.LegacyDataFileExtension)
                End If
            End If
        End Get
    End Property
    ' DataFilePathName

    Private Shared _defaultParentDataFolderTitle As String = "SREGLE6"
    ''' <summary>
    ''' Gets the default parent data folder. 
    ''' </summary>
    Public Shared ReadOnly Property DefaultParentDataFolderPathName() As String
        Get
            ' The shared title is recomputed from the licence check on every read, so its
            ' initial value only stands until the first call. The folder is always placed
            ' directly under the user's Documents folder.
            If Gopher.Licenser.LicensedToGle Then
                _defaultParentDataFolderTitle = "SREGLE6"
            Else
                _defaultParentDataFolderTitle = "SRE6"
            End If
            Return Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & FileManager._defaultParentDataFolderTitle
        End Get
    End Property

    Public ReadOnly Property HasSavedData() As Boolean
        Get
            ' This is True only when an active path is set and that file exists on disk;
            ' DetachActiveFile sets the path to empty, which makes this False.
            Return Me._activeFilePathName IsNot Nothing AndAlso Me._activeFilePathName.Length > 0 AndAlso Manager.FileExists(Me._activeFilePathName)
        End Get
    End Property

    ' MetafilePathName
    ''' <summary>
    ''' Gets the path name for the metafile for the active file.
    ''' </summary>
    Public ReadOnly Property MetafilePathName() As String
        Get
            ' This property uses the active path as it is stored, so the metafile name keeps
            ' whichever data extension the active file has.
            Return FileManager.MetafilePathName(Me._activeFilePathName)
        End Get
    End Property

    ''' <summary>
    ''' Gets the path name for the metafile based on the specified file path name.
    ''' </summary>
    Public Shared ReadOnly Property MetafilePathName(ByVal filePathName As String) As String
        Get
            If filePathName Is Nothing Then
                Throw New ArgumentNullException("filePathName")
            End If
            ' The whole name, including its extension, is kept and .ini is appended, so x.sre
            ' gives x.sre.ini; a .dat and a .sre file with the same title therefore get
            ' separate metafiles.
            Return filePathName & FileManager.IniFileExtension
        End Get
    End Property
    ' MetafilePathName

    ' MeterFolderPathName
    ''' <summary>
    ''' Gets the full path name of the current Meter folder under the base data folder.
    ''' </summary>
    Public ReadOnly Property MeterFolderPathName() As String
        Get
            ' This is the middle level of the folder chain: it joins the station folder with
            ' the meter's folder title.
            Return String.Format(Gopher.CultureInfo, "{0}\{1}", Me.StationFolderPathName, Me._meter.MeterFolderTitle)
        End Get
    End Property
    ' MeterFolderPathName

    ' ParentDataFolderPathName
    Private _parentDataFolderPathName As String = String.Empty

    ''' <summary>
    ''' Gets the top level folder where all SRE data is saved.
    ''' </summary>
    Public Property ParentDataFolderPathName() As String
        Get
            ' The value is loaded lazily, the first time the backing field is empty. Because
            ' the settings scriber is shared across the application, its section, default
            ' value and setting name are set in that order before SettingValue is read.
            If _parentDataFolderPathName Is Nothing OrElse _parentDataFolderPathName.Length = 0 Then
                Const settingName As String = FileManager.parentDataFolderSettingName
                Dim value As String
                applySectionName(Gopher.MySettingsScriber)
                Gopher.MySettingsScriber.DefaultValue = FileManager.DefaultParentDataFolderPathName
                Gopher.MySettingsScriber.SettingName = settingName
                value = Gopher.MySettingsScriber.SettingValue.ToString.Trim
                Try
                    ' A saved folder is used only if it still exists; otherwise the
                    ' per-licence default is used. The value is assigned through the property
                    ' rather than the field, so the setter also writes the result back to the
                    ' settings file.
                    If value.Length > 0 AndAlso Manager.FolderExists(value) Then
                        Me.ParentDataFolderPathName = value
                    Else
                        Me.ParentDataFolderPathName = FileManager.DefaultParentDataFolderPathName
                    End If
                Catch ex As ArgumentException
                    ' if failed, use the default path name
                    Me.ParentDataFolderPathName = FileManager.DefaultParentDataFolderPathName
                End Try
            End If
            Return Me._parentDataFolderPathName
        End Get
        Set(ByVal value As String)
            Const settingName As String = FileManager.parentDataFolderSettingName
            ' An empty or Nothing value is refused with a warning and the previous folder is
            ' kept, so the getter never hands back an empty path after a bad assignment.
            If value Is Nothing OrElse value.Length = 0 Then
                Me.StatusMessage = "Setting parent data folder path name to empty was averted."
                Gopher.LogShowWarning(Me.StatusMessage)
            ElseIf Me._parentDataFolderPathName Is Nothing OrElse Not Me._parentDataFolderPathName.Equals(value) Then
                Me._parentDataFolderPathName = value
                applySectionName(Gopher.MySettingsScriber)
                Gopher.MySettingsScriber.SettingName = settingName
                Gopher.MySettingsScriber.SettingValue = Me._parentDataFolderPathName
            End If
        End Set
    End Property
    Private Const parentDataFolderSettingName As String = "Parent Data Folder"
    ' ParentDataFolderPathName

    Public Function ProcessCommandLine(ByVal commandArguments() As String) As Boolean

        ' Only a single argument naming an existing file is accepted, and it becomes the
        ' active path directly through the field. The archive flag and the header are left
        ' unchanged. No arguments, a missing file, or two or more arguments all return False,
        ' the default value for the function.
        If (commandArguments Is Nothing) OrElse (commandArguments.Length = 0) Then
            Return False
        ElseIf commandArguments.Length = 1 Then
            Dim fileName As String = commandArguments(0)
            If Manager.FileExists(fileName) Then
                Me._activeFilePathName = fileName
                Return True
            Else
                Me.StatusMessage = "File not found"
                Gopher.LogShowWarning(Me.StatusMessage)
            End If
        End If

    End Function

    Public Shared ReadOnly Property SettingsFilePathName() As String
        Get
            ' This is the product-wide settings file, resolved by the product configuration
            ' helper with the .ini extension; it is not tied to any data file.
            Return Support.Product.Config.FilePathName(FileManager.IniFileExtension)
        End Get
    End Property


    Public Shared ReadOnly Property SettingsFilePathName(ByVal filePathName As String) As String
        Get
            If filePathName Is Nothing OrElse filePathName.Length = 0 Then
                Throw New ArgumentNullException("filePathName")
            Else
                ' This swaps the data file's extension for .ini, so x.dat becomes x.ini;
                ' legacy Read uses this name to find the settings that go with the data.
                Return filePathName.Replace(System.IO.Path.GetExtension(filePathName), FileManager.IniFileExtension)
            End If
        End Get
    End Property
    ' SettingsFilePathName

    ' StationFolderPathName
    ''' <summary>
    ''' Gets the full path name of the current station folder under the base data folder.
    ''' </summary>
    Public ReadOnly Property StationFolderPathName() As String
        Get
            ' This is the top level below the parent folder: it joins the parent data folder
            ' with the station's folder title. Reading ParentDataFolderPathName here can
            ' trigger that property's lazy load from settings.
            Return String.Format(Gopher.CultureInfo, "{0}\{1}", Me.ParentDataFolderPathName, Me._station.FolderTitle)
        End Get
    End Property
    ' StationFolderPathName

    ' TempActiveFilePathName
    Private _tempActiveFilePathName As String
    ''' <summary>
    ''' Gets the temporary file used for writing SRE data during measurements.
    ''' </summary>
    Public ReadOnly Property TempActiveFilePathName() As String
        Get
            ' This stays Nothing until SelectNewTempActiveFile runs, which happens only when
            ' Write(createNew, writeBuffers) starts a new file.
            Return Me._tempActiveFilePathName
        End Get
    End Property
    ' TempActiveFilePathName

    ''' <summary>
    ''' Returns true if the folder exists or was successfully created.
    ''' </summary>
    Public Function VerifyFolder(ByVal pathName As String, ByVal raiseException As Boolean) As Boolean

        ' If the folder is already there, this returns True without logging anything.
        Dim di As New System.IO.DirectoryInfo(pathName)
        If di.Exists Then
            Return True
        Else
            ' DirectoryInfo.Create also creates any missing parent folders in the path. If
            ' creation fails, it throws, and that exception propagates whatever raiseException
            ' is set to.
            di.Create()
            ' A fresh DirectoryInfo is needed because the first instance cached its Exists
            ' value before Create ran and would still report False.
            di = New System.IO.DirectoryInfo(pathName)
            If di.Exists Then
                Me.StatusMessage = "Folder created at {0}"
                Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, di.FullName)
                Gopher.LogShowVerboseUser(Me.StatusMessage)
                Return True
            Else
                ' When raiseException is False, a folder that still does not exist after
                ' Create simply returns False, with no message logged.
                If raiseException Then
                    Me.StatusMessage = String.Format(Gopher.CultureInfo, "Failed creating folder {0}.", di.FullName)
                    Throw New BaseException(Me.StatusMessage)
                End If
            End If
        End If
        Return False

    End Function

    ''' <summary>
    ''' Returns true if the folder exists or was successfully created.
    ''' </summary>
    Public Function VerifyFolder(ByVal pathName As String) As Boolean
        Return VerifyFolder(pathName, False)
    End Function

    ''' <summary>
    ''' Verifies the folder path names.
    ''' </summary>
    Public Function VerifyDataFolder() As Boolean

        Dim folderExists As Boolean = False
        ' The four levels are verified from the top down because each path lies inside the
        ' previous one. The first level that fails stops the chain and records a message
        ' naming that level.
        If Me.VerifyFolder(Me.ParentDataFolderPathName) Then
            If Me.VerifyFolder(Me.StationFolderPathName) Then
                If Me.VerifyFolder(Me.MeterFolderPathName) Then
                    If Me.VerifyFolder(Me.DateFolderPathName) Then
                        folderExists = True
                        Me.StatusMessage = String.Format(Gopher.CultureInfo, "Folder for data verified at '{0}'.", Me.DateFolderPathName)
                    Else
                        Me.StatusMessage = String.Format(Gopher.CultureInfo, "Failed creating the date folder at '{0}'.", Me.DateFolderPathName)
                    End If
                Else
                    Me.StatusMessage = String.Format(Gopher.CultureInfo, "Failed creating the Meter folder at '{0}'.", Me.MeterFolderPathName)
                End If
            Else
                Me.StatusMessage = String.Format(Gopher.CultureInfo, "Failed creating the station folder at '{0}'.", Me.StationFolderPathName)
            End If
        Else
            Me.StatusMessage = String.Format(Gopher.CultureInfo, "Failed creating the parent folder at '{0}'.", Me.ParentDataFolderPathName)
        End If

        ' A success is logged at verbose level and a failure as a warning; in both cases
        ' StatusMessage keeps the text for callers to read.
        If folderExists Then
            Gopher.LogShowVerboseUser(Me.StatusMessage)
        Else
            Gopher.LogShowWarning(Me.StatusMessage)
        End If

        Return folderExists

    End Function

    ''' <summary>
    ''' Checks if the parent folder exists.  If not, it creates it and returns the path name.
    ''' </summary>
    Public Function VerifyParentDataFolder() As String

        ' The configured folder is tried first and is created if it is missing; if that works,
        ' it is returned at once and no messages are logged.
        If Me.ParentDataFolderPathName IsNot Nothing AndAlso Me.ParentDataFolderPathName.Length > 0 Then
            If Me.VerifyFolder(Me.ParentDataFolderPathName, False) Then
                Return Me.ParentDataFolderPathName
            End If
        ElseIf Me.VerifyFolder(FileManager.DefaultParentDataFolderPathName, False) Then
            Me._parentDataFolderPathName = FileManager.DefaultParentDataFolderPathName
            Return Me.ParentDataFolderPathName
        End If

        ' The code from here on runs only when the quick check failed. It repeats the attempt
        ' with logging at each step, then falls back to the default folder, and throws if
        ' neither can be used.
        Dim di As System.IO.DirectoryInfo
        If Me.ParentDataFolderPathName IsNot Nothing AndAlso Me.ParentDataFolderPathName.Length > 0 Then
            di = New System.IO.DirectoryInfo(Me.ParentDataFolderPathName)
        Else
            di = New System.IO.DirectoryInfo(FileManager.DefaultParentDataFolderPathName)
        End If
        ' The first candidate's full name is saved here because di is reassigned to the
        ' default folder below, and the final error message has to name both folders.
        Dim originalName As String = di.FullName
        If di.Exists Then
            Me._parentDataFolderPathName = di.FullName
            Me.StatusMessage = "Parent folder {0} located."
            Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, di.FullName)
            Gopher.LogShowVerboseUser(Me.StatusMessage)
        Else
            Me.StatusMessage = "Parent folder {0} not located.  Attempting to create this folder..."
            Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, di.FullName)
            Gopher.LogShowWarning(Me.StatusMessage)
            ' As in VerifyFolder, the DirectoryInfo is rebuilt after Create so that Exists
            ' reflects the new state on disk rather than the value cached before creation.
            di.Create()
            di = New System.IO.DirectoryInfo(di.FullName)
            If di.Exists Then
                Me.StatusMessage = "Parent folder {0} created successfully."
                Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, di.FullName)
                Gopher.LogShowVerboseUser(Me.StatusMessage)
            Else
                Me.StatusMessage = "Failed creating parent folder {0}.  Attempting to use default folder..."
                Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, di.FullName)
                Gopher.LogShowWarning(Me.StatusMessage)
                ' When falling back to the default, the backing field is assigned directly
                ' instead of going through the property setter, so the fallback path is not
                ' written to the settings file.
                di = New System.IO.DirectoryInfo(FileManager.DefaultParentDataFolderPathName)
                If di.Exists Then
                    ' if we using the default temp folder path name, set the class property to 
                    ' this new value.  This will result in using the default temp folder
                    ' path name always.
                    Me._parentDataFolderPathName = di.FullName
                    Me.StatusMessage = "Default parent folder {0} located."
                    Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, di.FullName)
                    Gopher.LogShowVerboseUser(Me.StatusMessage)
                Else
                    Me.StatusMessage = "Default parent folder {0} not located.  Attempting to create this folder..."
                    Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, di.FullName)
                    Gopher.LogShowWarning(Me.StatusMessage)
                    di.Create()
                    di = New System.IO.DirectoryInfo(di.FullName)
                    If di.Exists Then
                        Me._parentDataFolderPathName = di.FullName
                    Else
                        Me.StatusMessage = "Failed selecting '{0}' or alternative '{1}' folders for data."
                        Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, originalName, di.FullName)
                        ' This is reached only when neither the configured folder nor the
                        ' default folder exists or could be created; the BaseException names
                        ' both of them.
                        Throw New BaseException(Me.StatusMessage)
                    End If
                End If
            End If
        End If
        Return Me.ParentDataFolderPathName
    End Function

    ''' <summary>
    ''' Gets the path name for the voltages file based on the specified file path name.
    ''' </summary>
    Public Shared ReadOnly Property VoltagesFilePathName(ByVal filePathName As String) As String
        Get
            If filePathName Is Nothing OrElse filePathName.Length = 0 Then
                Throw New ArgumentNullException("filePathName")
            Else
                ' This always maps to .sre, whatever the header version, unlike the String
                ' overload of DataFilePathName, which uses .dat for non-version-6 headers.
                Return filePathName.Replace(System.IO.Path.GetExtension(filePathName), FileManager.SreFileExtension)
            End If
        End Get
    End Property


#End Region

#Region " READ/WRITE CONFIGURATION and MANAGER FILE "

    Private Shared Sub applySectionName(ByVal iniscriber As Configuration.IniSettings.Scriber)
        ' Every setting this class reads or writes lives in the System section. Because the
        ' settings scriber is shared, this has to be applied again before each SettingName
        ' assignment.
        iniscriber.SectionName = "System"
    End Sub

    ''' <summary>Returns the meta settings file .ini file path name.</summary>
    Public ReadOnly Property MetaSettingsScriberFilePathName() As String
        Get
            ' Reading this property runs MetaSettingsScriber's selection logic, which can
            ' replace the cached scriber before its path is returned.
            Return Me.MetaSettingsScriber.FilePathName
        End Get
    End Property

    ''' <summary>
    ''' Holds the .ini file scriber.
    ''' </summary>
    Private _metaSettingsScriber As Configuration.IniSettings.Scriber

    ''' <summary>Gets the current settings file Scriber. </summary>
    Public ReadOnly Property MetaSettingsScriber() As Configuration.IniSettings.Scriber
        Get
            ' While reviewing or retrieving, the scriber targets the active file's metafile;
            ' otherwise it targets the product settings file. The cached scriber is reused
            ' until its path no longer matches, so changing the active file during a review
            ' creates a new scriber on the new metafile.
            If Gopher.Test.InReviewingSubstate OrElse Gopher.Test.InRetrievingSubstate Then
                If Me._metaSettingsScriber Is Nothing _
                    OrElse Not Me.MetafilePathName.Equals(Me._metaSettingsScriber.FilePathName) Then
                    If Me._metaSettingsScriber IsNot Nothing Then
                        Me._metaSettingsScriber.Dispose()
                    End If
                    Me._metaSettingsScriber = New Configuration.IniSettings.Scriber(Me.MetafilePathName)
                End If
            Else
                If Me._metaSettingsScriber Is Nothing _
                    OrElse Not FileManager.SettingsFilePathName.Equals(Me._metaSettingsScriber.FilePathName) Then
                    If Me._metaSettingsScriber IsNot Nothing Then
                        Me._metaSettingsScriber.Dispose()
                    End If
                    Me._metaSettingsScriber = New Configuration.IniSettings.Scriber(FileManager.SettingsFilePathName)
                End If
            End If
            Return Me._metaSettingsScriber
        End Get
    End Property

    ''' <summary>
    ''' Reads the metafile from the expected file location.
    ''' </summary>
    Public Sub ReadMetafile()

        Dim metafilePath As String = Me.MetafilePathName
        ' Metadata are treated as available for any version 6 header, or for an older file
        ' whose metafile exists next to it; mda simply turns that condition into 1 or 0.
        Dim mda As Integer = If(Me.Header.SreFileVersion6 OrElse Manager.FileExists(metafilePath), 1, 0)
        Dim metaDataAvailable As Boolean = mda <> 0

        ' The chart flags are set before the early exit so that the charts also learn when no
        ' metadata are available.
        Gopher.DPChart.UsingMetadata = metaDataAvailable
        Gopher.GleChart.UsingMetadata = metaDataAvailable
        Gopher.ScopeChart.UsingMetadata = metaDataAvailable
        Gopher.SpectrumChart.UsingMetadata = metaDataAvailable

        If Not metaDataAvailable Then
            Exit Sub
        End If

        ' This file has its own management file.
        Me._test.ReadMetafile(Me.MetaSettingsScriber)

        ' The preceding Test call went through the MetaSettingsScriber property, which creates
        ' or refreshes the cached field. This call and the ones after it use that field
        ' directly, so they must stay after the Test call.
        Me._station.ReadMetafile(Me._metaSettingsScriber)

        Gopher.Charts.ReadMetafile(Me._metaSettingsScriber)

        Gopher.Units.ReadMetafile(Me._metaSettingsScriber)

        ' The event carries False as its readBuffers value together with the path of the
        ' metafile that was just read.
        Me.OnDoneReadingSettings(New ReadingEventArgs(False, Me._metaSettingsScriber.FilePathName))

    End Sub

    ''' <summary>
    ''' Reads the last saved settings from the .ini configuration file.
    ''' </summary>
    Public Sub ReadSettings()

        ' While an archive file is active, the product settings are not read at all, so values
        ' loaded from the archive are not replaced.
        If Me.IsArchiveActiveDataFile Then
            Me.StatusMessage = "INI File access not allowed when reviewing an archive file. Detach the file first."
            Gopher.LogShowWarning(Me.StatusMessage)
        Else
            ' The components are read in this order from the shared settings scriber: test,
            ' user, organization, station and meter, then the header, then charts, printer and
            ' units.
            Me._test.ReadSettings(Gopher.MySettingsScriber)
            Me._user.ReadSettings(Gopher.MySettingsScriber)
            Me._organization.ReadSettings(Gopher.MySettingsScriber)
            Me._station.ReadSettings(Gopher.MySettingsScriber)
            Me._meter.ReadSettings(Gopher.MySettingsScriber)
            ' After its product information is updated, the header is detached in the same way
            ' DetachActiveFile detaches it, so freshly read settings are not shown as
            ' belonging to a data file.
            Me._header.UpdateProductInformation()
            Me._header.DetachActiveFile()
            Gopher.Charts.ReadSettings(Gopher.MySettingsScriber)
            Gopher.Printer.ReadSettings(Gopher.MySettingsScriber)
            Gopher.Units.ReadSettings(Gopher.MySettingsScriber)

            Me.OnDoneReadingSettings(New ReadingEventArgs(False, Gopher.MySettingsScriber.FilePathName))

        End If
    End Sub

    Public Sub WriteMetafile()
        ' A new scriber is created for the metafile on every call. The same four parts that
        ' ReadMetafile reads are written in the same order, so the two methods stay
        ' symmetrical.
        Dim iniscriber As New Configuration.IniSettings.Scriber(Me.MetafilePathName)
        Try
            Me._test.WriteMetafile(iniscriber)

            Me._station.WriteMetafile(iniscriber)

            Gopher.Charts.WriteMetafile(iniscriber)

            Gopher.Units.WriteMetafile(iniscriber)
        Finally
            iniscriber.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Writes the settings to the .ini configuration file.
    ''' </summary>
    Public Sub WriteSettings()
        ' The skip is decided by the header of the manager held in Gopher.SreFileManager, not
        ' by this instance's own header. When that header reports data from disk, no settings
        ' are written.
        If Gopher.SreFileManager.Header.DataFromDisk Then
            Exit Sub
        End If
        ' The components are written in the same order ReadSettings reads them; the header is
        ' the only part that is read but never written here.
        Me._test.WriteSettings(Gopher.MySettingsScriber)
        Me._user.WriteSettings(Gopher.MySettingsScriber)
        Me._organization.WriteSettings(Gopher.MySettingsScriber)
        Me._station.WriteSettings(Gopher.MySettingsScriber)
        Me._meter.WriteSettings(Gopher.MySettingsScriber)
        Gopher.Charts.WriteSettings(Gopher.MySettingsScriber)
        Gopher.Printer.WriteSettings(Gopher.MySettingsScriber)
        Gopher.Units.WriteSettings(Gopher.MySettingsScriber)
    End Sub

#End Region

#Region " READ "

#Region " CLOSE / OPEN"

    ''' <summary>
    ''' Closes the binary reader.
    ''' </summary>
    Public Shared Sub CloseBinaryReader(ByVal reader As System.IO.BinaryReader)
        ' The reader is expected to wrap a FileStream, as OpenBinaryReader creates it; any
        ' other stream type makes CType throw InvalidCastException. A Nothing reader is
        ' accepted and does nothing.
        Dim stream As IO.FileStream
        If reader IsNot Nothing Then
            stream = CType(reader.BaseStream, IO.FileStream)
            ' Closing the BinaryReader also closes its base stream, and closing an already
            ' closed FileStream again has no effect, so the second Close is harmless.
            reader.Close()
            reader = Nothing
            If stream IsNot Nothing Then
                stream.Close()
                stream = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes the binary writer.
    ''' </summary>
    Public Shared Sub CloseBinaryWriter(ByVal writer As System.IO.BinaryWriter)
        Dim stream As IO.FileStream
        If writer IsNot Nothing Then
            ' The writer must wrap a FileStream, as OpenBinaryWriter creates it. Closing the
            ' writer flushes any pending bytes to the file before the stream is closed.
            stream = CType(writer.BaseStream, IO.FileStream)
            writer.Close()
            writer = Nothing
            If stream IsNot Nothing Then
                stream.Close()
                stream = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Open a binary reader for the file.
    ''' </summary>
    Public Shared Function OpenBinaryReader(ByVal filePathName As String) As System.IO.BinaryReader

        If filePathName Is Nothing Then
            Throw New ArgumentNullException("filePathName")
        End If

        Dim stream As IO.FileStream

        ' The existence check produces a FileNotFoundException that carries the path. If the
        ' file disappears between the check and the open, FileStream throws its own exception
        ' instead.
        If Not System.IO.File.Exists(filePathName) Then
            Dim openBinaryReaderFileNotfoundMessage As String = "Failed opening a binary reader -- file not found."
            Throw New System.IO.FileNotFoundException(openBinaryReaderFileNotfoundMessage, filePathName)
        End If

        Dim reader As IO.BinaryReader
        Try
            ' The file is opened read-only with FileMode.Open; this constructor lets other
            ' readers share the file but not writers while the stream is open.
            stream = New IO.FileStream(filePathName, IO.FileMode.Open, IO.FileAccess.Read)
            reader = New IO.BinaryReader(stream)
            Return reader
        Catch ioException As IO.IOException
            ' Only an IOException is caught here: any partly built objects are closed and the
            ' exception is rethrown. Other exception types pass through untouched. On success,
            ' the caller owns the reader and should release it with CloseBinaryReader.
            If reader IsNot Nothing Then
                reader.Close()
                reader = Nothing
            End If
            If stream IsNot Nothing Then
                stream.Close()
                stream = Nothing
            End If
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Open a binary writer for the file.
    ''' </summary>
    Public Shared Function OpenBinaryWriter(ByVal filePathName As String, ByVal fileMode As System.IO.FileMode) As System.IO.BinaryWriter

        If filePathName Is Nothing Then
            Throw New ArgumentNullException("filePathName")
        End If

        Dim stream As IO.FileStream
        Dim writer As IO.BinaryWriter

        ' The folder must already exist, and a missing folder gives a
        ' DirectoryNotFoundException that names it; Write(createNew, writeBuffers) calls
        ' VerifyDataFolder first to build the folder tree.
        If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(filePathName)) Then
            Dim openBinaryWriterNewFileErrorMessage As String = "Failed opening a binary reader -- folder {0} not found."
            openBinaryWriterNewFileErrorMessage = _
            String.Format(Gopher.CultureInfo, openBinaryWriterNewFileErrorMessage, System.IO.Path.GetDirectoryName(filePathName))
            Throw New System.IO.DirectoryNotFoundException(openBinaryWriterNewFileErrorMessage)
        End If

        Try
            ' The constructor with only a FileMode opens the file for read and write access.
            ' CreateNew fails with an IOException if the file exists; OpenOrCreate keeps
            ' existing bytes and length and overwrites only where data are written.
            stream = New IO.FileStream(filePathName, fileMode)
            writer = New IO.BinaryWriter(stream)
            Return writer
        Catch ioException As IO.IOException
            If writer IsNot Nothing Then
                writer.Close()
                writer = Nothing
            End If
            If stream IsNot Nothing Then
                stream.Close()
                stream = Nothing
            End If
            Throw
        End Try
    End Function

#End Region

#Region " READ : ARRAYS "

    ''' <summary>
    ''' Read Double-precision floating-point number. Returns an array from the file.
    ''' </summary>
    Public Shared Function ReadDouble(ByVal reader As System.IO.BinaryReader) As Double()
        If reader Is Nothing Then
            Throw New ArgumentNullException("reader")
        End If
        ' The array is stored as a 32-bit count followed by that many values. For example,
        ' three doubles take 4 + 3×8 = 28 bytes. A negative count can only come from bad data,
        ' so it is reported as a corrupt file rather than as an argument error.
        Dim elementCount As Integer = reader.ReadInt32
        If elementCount < 0 Then
            Dim errorMessage As String = "Corrupt file.  Program encountered a negative array length of {0}."
            errorMessage = String.Format(Gopher.CultureInfo, errorMessage, elementCount)
            Throw New BaseException(errorMessage)
        Else
            Return FileManager.ReadDouble(reader, elementCount)
        End If
    End Function

    ''' <summary>
    ''' Read Double-precision floating-point number. Returns an array from the file.
    ''' </summary>
    ''' <remarks>Returns the number of elements (zero) if can store the length of the array.</remarks>
    Public Shared Function ReadDouble(ByVal reader As System.IO.BinaryReader, ByVal elementCount As Integer) As Double()
        ' This overload reads elementCount values from the current position with no length
        ' prefix; the single-argument overload calls it after reading the prefix itself.
        If reader Is Nothing Then
            Throw New ArgumentNullException("reader")
        End If
        If elementCount < 0 Then
            Dim errorMessage As String = "Array size must be non-negative {0}."
            errorMessage = String.Format(Gopher.CultureInfo, errorMessage, elementCount)
            Throw New ArgumentOutOfRangeException("elementCount", elementCount, errorMessage)
        ElseIf elementCount = 0 Then
            ' A zero count returns an empty array without reading anything from the stream.
            Return New Double(-1) {}
        Else
            ' In VB the array bound is the upper index, so elementCount - 1 gives exactly
            ' elementCount slots. If the stream ends early, BinaryReader throws
            ' EndOfStreamException.
            Dim values(elementCount - 1) As Double
            Dim i As Integer
            For i = 0 To elementCount - 1
                values(i) = reader.ReadDouble
            Next
            Return values
        End If
    End Function

    ''' <summary>
    ''' Read Double-precision floating-point number. Returns an array from the file.
    ''' </summary>
    ''' <remarks>Verifies length of the array to be exactly the same as the element count specified.</remarks>
    Public Shared Function ReadDouble(ByVal reader As System.IO.BinaryReader, ByVal elementCount As Integer, ByVal verifyLength As Boolean) As Double()
        If reader Is Nothing Then
            Throw New ArgumentNullException("reader")
        End If
        If verifyLength Then
            Dim values() As Double = FileManager.ReadDouble(reader)
            ' The stored array is read in full before the lengths are compared. For example,
            ' if 100 values are expected and the file stores 99, all 99 are read, leaving the
            ' reader past the array, and then the exception is thrown.
            If values.Length <> elementCount Then
                Dim errorMessage As String = "Data length stored in file of {0} elements does not match the expected data length of {1} elements."
                errorMessage = String.Format(Gopher.CultureInfo, errorMessage, values.Length, elementCount)
                Throw New ArgumentOutOfRangeException("elementCount", elementCount, errorMessage)
            Else
                Return values
            End If
        Else
            ' Without verification, elementCount is ignored completely and the length prefix
            ' stored in the file decides how many values are read.
            Return FileManager.ReadDouble(reader)
        End If
    End Function

    ''' <summary>
    ''' Reads Double from the specified location
    ''' </summary>
    Public Shared Function ReadDouble(ByVal reader As System.IO.BinaryReader, ByVal location As Long) As Double
        ' This overload is chosen only when the second argument is a Long. An Integer argument
        ' binds to the element-count overload instead, and returns an array read from the
        ' current position.
        If reader Is Nothing Then
            Throw New ArgumentNullException("reader")
        End If
        ' The seek is absolute, from the start of the stream. Afterwards the reader sits just
        ' past the value, so any sequential read that follows continues from there.
        reader.BaseStream.Seek(location, IO.SeekOrigin.Begin)
        Return reader.ReadDouble()
    End Function

    ''' <summary>
    ''' Reads Integer from the specified location
    ''' </summary>
    Public Shared Function ReadInt32(ByVal reader As System.IO.BinaryReader, ByVal location As Long) As Integer
        If reader Is Nothing Then
            Throw New ArgumentNullException("reader")
        End If
        reader.BaseStream.Seek(location, IO.SeekOrigin.Begin)
        Return reader.ReadInt32()
    End Function

    ''' <summary>
    ''' Read Long integer. Returns an array from the file.
    ''' </summary>
    Public Shared Function ReadInt64(ByVal reader As System.IO.BinaryReader) As Long()
        If reader Is Nothing Then
            Throw New ArgumentNullException("reader")
        End If
        ' The layout is the same as for Double arrays: a 32-bit count followed by 8 bytes per
        ' value, so two longs take 4 + 2×8 = 20 bytes.
        Dim elementCount As Integer = reader.ReadInt32
        If elementCount < 0 Then
            Dim errorMessage As String = "Corrupt file.  Program encountered a negative array length of {0}."
            errorMessage = String.Format(Gopher.CultureInfo, errorMessage, elementCount)
            Throw New BaseException(errorMessage)
        Else
            Return FileManager.ReadInt64(reader, elementCount)
        End If
    End Function

    ''' <summary>
    ''' Read Long integer. Returns an array from the file.
    ''' </summary>
    Public Shared Function ReadInt64(ByVal reader As System.IO.BinaryReader, ByVal elementCount As Integer) As Long()
        If reader Is Nothing Then
            Throw New ArgumentNullException("reader")
        End If
        ' As with the Double version, zero returns an empty array and a negative count is
        ' rejected before anything is read.
        If elementCount < 0 Then
            Dim errorMessage As String = "Array size must be non-negative {0}."
            errorMessage = String.Format(Gopher.CultureInfo, errorMessage, elementCount)
            Throw New ArgumentOutOfRangeException("elementCount", elementCount, errorMessage)
        ElseIf elementCount = 0 Then
            Return New Long(-1) {}
        Else
            Dim values(elementCount - 1) As Long
            Dim i As Integer
            For i = 0 To elementCount - 1
                values(i) = reader.ReadInt64
            Next
            Return values
        End If
    End Function

    ''' <summary>
    ''' Read Long integer. Returns an array from the file.
    ''' </summary>
    Public Shared Function ReadInt64(ByVal reader As System.IO.BinaryReader, ByVal elementCount As Integer, ByVal verifyLength As Boolean) As Long()
        If reader Is Nothing Then
            Throw New ArgumentNullException("reader")
        End If
        ' The verification rule matches the Double and Single versions: the stored length must
        ' equal elementCount exactly, or the exception is thrown after the values have been
        ' read.
        If verifyLength Then
            Dim values() As Long = FileManager.ReadInt64(reader)
            If values.Length <> elementCount Then
                Dim errorMessage As String = "Data length stored in file of {0} elements does not match the expected data length of {1} elements."
                errorMessage = String.Format(Gopher.CultureInfo, errorMessage, values.Length, elementCount)
                Throw New ArgumentOutOfRangeException("elementCount", elementCount, errorMessage)
            Else
                Return values
            End If
        Else
            Return FileManager.ReadInt64(reader)
        End If
    End Function

    ''' <summary>
    ''' Reads Long from the specified location
    ''' </summary>
    Public Shared Function ReadInt64(ByVal reader As System.IO.BinaryReader, ByVal location As Long) As Long
        If reader Is Nothing Then
            Throw New ArgumentNullException("reader")
        End If
        ' A Long location selects this overload; passing an Integer would bind to
        ' ReadInt64(reader, elementCount) instead.
        reader.BaseStream.Seek(location, IO.SeekOrigin.Begin)
        Return reader.ReadInt64()
    End Function

    ''' <summary>
    ''' Read Single-precision floating-point number. Returns an array from the file.
    ''' </summary>
    Public Shared Function ReadSingle(ByVal reader As System.IO.BinaryReader) As Single()
        If reader Is Nothing Then
            Throw New ArgumentNullException("reader")
        End If
        ' Singles take 4 bytes each, so an array of five is stored as 4 + 5×4 = 24 bytes,
        ' count included.
        Dim elementCount As Integer = reader.ReadInt32
        If elementCount < 0 Then
            Dim errorMessage As String = "Corrupt file.  Program encountered a negative array length of {0}."
            errorMessage = String.Format(Gopher.CultureInfo, errorMessage, elementCount)
            Throw New BaseException(errorMessage)
        Else
            Return FileManager.ReadSingle(reader, elementCount)
        End If
    End Function

    ''' <summary>
    ''' Read Single-precision floating-point number. Returns an array from the file.
    ''' </summary>
    ''' <remarks>Returns the number of elements (zero) if can store the length of the array.</remarks>
    Public Shared Function ReadSingle(ByVal reader As System.IO.BinaryReader, ByVal elementCount As Integer) As Single()
        If reader Is Nothing Then
            Throw New ArgumentNullException("reader")
        End If
        ' As with the other array readers, zero returns an empty array without reading and a
        ' negative count is rejected.
        If elementCount < 0 Then
            Dim errorMessage As String = "Array size must be non-negative {0}."
            errorMessage = String.Format(Gopher.CultureInfo, errorMessage, elementCount)
            Throw New ArgumentOutOfRangeException("elementCount", elementCount, errorMessage)
        ElseIf elementCount = 0 Then
            Return New Single(-1) {}
        Else
            Dim values(elementCount - 1) As Single
            Dim i As Integer
            For i = 0 To elementCount - 1
                values(i) = reader.ReadSingle
            Next
            Return values
        End If
    End Function

    ''' <summary>
    ''' Read Single-precision floating-point number. Returns an array from the file.
    ''' </summary>
    ''' <remarks>Verifies length of the array to be exactly the same as the element count specified.</remarks>
    Public Shared Function ReadSingle(ByVal reader As System.IO.BinaryReader, ByVal elementCount As Integer, ByVal verifyLength As Boolean) As Single()
        If reader Is Nothing Then
            Throw New ArgumentNullException("reader")
        End If
        ' The verification rule is the same as in the Double and Long versions of this
        ' overload.
        If verifyLength Then
            Dim values() As Single = FileManager.ReadSingle(reader)
            If values.Length <> elementCount Then
                Dim errorMessage As String = "Data length stored in file of {0} elements does not match the expected data length of {1} elements."
                errorMessage = String.Format(Gopher.CultureInfo, errorMessage, values.Length, elementCount)
                Throw New ArgumentOutOfRangeException("elementCount", elementCount, errorMessage)
            Else
                Return values
            End If
        Else
            Return FileManager.ReadSingle(reader)
        End If
    End Function

    ''' <summary>
    ''' Reads array of Single from the specified location
    ''' </summary>
    Public Shared Function ReadSingle(ByVal reader As System.IO.BinaryReader, ByVal count As Integer, ByVal channelNumber As Integer, ByVal channelCount As Integer) As Single()
        If reader Is Nothing Then
            Throw New ArgumentNullException("reader")
        End If
        ' The count stored in the file must equal count exactly; it is checked before the
        ' array is allocated and before any samples are read.
        Dim elementCount As Integer = reader.ReadInt32
        If elementCount <> count Then
            Dim errorMessage As String = "Data length stored in file of {0} elements does not match the expected data length of {1} elements."
            errorMessage = String.Format(Gopher.CultureInfo, errorMessage, elementCount, count)
            Throw New ArgumentOutOfRangeException("count", count, errorMessage)
        End If
        Dim values(count - 1) As Single

        Dim j As Integer
        Dim i As Integer

        ' skip over reading from the buffer if its not the first channel
        If channelNumber > 0 Then
            ' channelNumber is zero-based: channel 0 skips nothing, and channel 1 skips one
            ' value so that reading starts at the second value of the first frame.
            For j = 1 To channelNumber
                reader.ReadSingle()
            Next
        End If

        ' The values are interleaved by channel. With channelCount 3 and channelNumber 1, and
        ' a layout of a0 b0 c0 a1 b1 c1, the loop reads b0, skips c0 and a1, then reads b1, so
        ' it always steps forward by channelCount values.
        For i = 0 To count - 1
            values(i) = reader.ReadSingle
            ' skip reading from the buffer if its not the first channel
            If channelCount > 1 Then
                For j = 2 To channelCount
                    reader.ReadSingle()
                Next
            End If
        Next
        Return values
    End Function

    ''' <summary>
    ''' Reads Single from the specified location
    ''' </summary>
    Public Shared Function ReadSingle(ByVal reader As System.IO.BinaryReader, ByVal location As Long) As Single
        If reader Is Nothing Then
            Throw New ArgumentNullException("reader")
        End If
        ' The rules for this overload are the same as for the Double and Int32 location reads:
        ' an absolute seek, then one 4-byte value.
        reader.BaseStream.Seek(location, IO.SeekOrigin.Begin)
        Return reader.ReadSingle()
    End Function

    ''' <summary>
    ''' Read string from buffer.
    ''' </summary>
    Public Shared Function ReadString(ByVal reader As System.IO.BinaryReader, ByVal location As Long) As String
        If reader Is Nothing Then
            Throw New ArgumentNullException("reader")
        End If
        ' BinaryReader.ReadString reads a length-prefixed string, so the bytes at this
        ' location must have been written with BinaryWriter.Write(String), as the string Write
        ' overloads below do.
        reader.BaseStream.Seek(location, IO.SeekOrigin.Begin)
        Return reader.ReadString()
    End Function

#End Region

#End Region

#Region " WRITE "

#Region " SHARED : ARRAYS "

    ''' <summary>
    ''' Writes Double array into the buffer.
    ''' </summary>
    ''' <remarks>Creates a file if the file does not exist.</remarks>
    Public Shared Sub Write(ByVal writer As System.IO.BinaryWriter, ByVal data() As Double)
        If writer Is Nothing Then
            Throw New ArgumentNullException("writer")
        End If
        If data Is Nothing Then
            Throw New ArgumentNullException("data")
        End If
        ' The 32-bit count is written first so that ReadDouble(reader) can read the array
        ' back. An empty array writes only a zero count, because GetUpperBound returns -1 and
        ' the loop does not run.
        writer.Write(Convert.ToInt32(data.Length))
        Dim i As Integer
        For i = 0 To data.GetUpperBound(0)
            writer.Write(data(i))
        Next
    End Sub

    ''' <summary>
    ''' Writes Long array into the buffer.
    ''' </summary>
    ''' <remarks>Creates a file if the file does not exist.</remarks>
    Public Shared Sub Write(ByVal writer As System.IO.BinaryWriter, ByVal data() As Long)
        If writer Is Nothing Then
            Throw New ArgumentNullException("writer")
        End If
        If data Is Nothing Then
            Throw New ArgumentNullException("data")
        End If
        ' The layout mirrors ReadInt64(reader): a 32-bit count followed by one 8-byte value
        ' per element.
        writer.Write(Convert.ToInt32(data.Length))
        Dim i As Integer
        For i = 0 To data.GetUpperBound(0)
            writer.Write(data(i))
        Next
    End Sub

    ''' <summary>
    ''' Writes Single array into the buffer.
    ''' </summary>
    ''' <remarks>Creates a file if the file does not exist.</remarks>
    Public Shared Sub Write(ByVal writer As System.IO.BinaryWriter, ByVal data() As Single)
        If writer Is Nothing Then
            Throw New ArgumentNullException("writer")
        End If
        If data Is Nothing Then
            Throw New ArgumentNullException("data")
        End If
        ' The layout mirrors ReadSingle(reader): a 32-bit count followed by one 4-byte value
        ' per element.
        writer.Write(Convert.ToInt32(data.Length))
        Dim i As Integer
        For i = 0 To data.GetUpperBound(0)
            writer.Write(data(i))
        Next
    End Sub

    ''' <summary>
    ''' Writes string into the buffer.
    ''' </summary>
    Public Shared Sub Write(ByVal writer As System.IO.BinaryWriter, ByVal data As String, ByVal length As Integer)
        If writer Is Nothing Then
            Throw New ArgumentNullException("writer")
        End If
        If data Is Nothing Then
            Throw New ArgumentNullException("data")
        End If
        ' The text is padded with spaces or cut to exactly length characters before being
        ' written with its length prefix. For example, with length 5, "AB" becomes "AB   " and
        ' "ABCDEFG" becomes "ABCDE". A negative length makes PadRight throw.
        writer.Write(data.PadRight(length).Substring(0, length))
    End Sub

#End Region

#Region " SHARED : PODS "

    ''' <summary>
    ''' Writes Double into the buffer.
    ''' </summary>
    ''' <remarks>
    ''' It should not be necessary to open and close a file for every write operation.
    ''' Just do it once at the stating of the reading, write and close the buffer upon
    ''' stopping the reading.
    ''' </remarks>
    Public Shared Sub Write(ByVal writer As System.IO.BinaryWriter, ByVal value As Double, ByVal location As Long)
        If writer Is Nothing Then
            Throw New ArgumentNullException("writer")
        End If
        ' The seek is absolute. Seeking past the current end and writing there extends the
        ' file, and the writer is left positioned just after the value.
        writer.BaseStream.Seek(location, IO.SeekOrigin.Begin)
        writer.Write(value)
    End Sub

    ''' <summary>
    ''' Writes Integer into the buffer.
    ''' </summary>
    ''' <remarks>
    ''' It should not be necessary to open and close a file for every write operation.
    ''' Just do it once at the stating of the reading, write and close the buffer upon
    ''' stopping the reading.
    ''' </remarks>
    Public Shared Sub Write(ByVal writer As System.IO.BinaryWriter, ByVal value As Integer, ByVal location As Long)
        If writer Is Nothing Then
            Throw New ArgumentNullException("writer")
        End If
        ' This follows the same seek-then-write rule; the Integer value is written as 4 bytes.
        writer.BaseStream.Seek(location, IO.SeekOrigin.Begin)
        writer.Write(value)
    End Sub

    ''' <summary>
    ''' Writes Long into the buffer.
    ''' </summary>
    ''' <remarks>
    ''' It should not be necessary to open and close a file for every write operation.
    ''' Just do it once at the stating of the reading, write and close the buffer upon
    ''' stopping the reading.
    ''' </remarks>
    Public Shared Sub Write(ByVal writer As System.IO.BinaryWriter, ByVal value As Long, ByVal location As Long)
        If writer Is Nothing Then
            Throw New ArgumentNullException("writer")
        End If
        ' This follows the same seek-then-write rule; the Long value is written as 8 bytes.
        writer.BaseStream.Seek(location, IO.SeekOrigin.Begin)
        writer.Write(value)
    End Sub

    ''' <summary>
    ''' Write Single-precision floating-point number into the buffer.
    ''' </summary>
    ''' <remarks>
    ''' It should not be necessary to open and close a file for every write operation.
    ''' Just do it once at the stating of the reading, write and close the buffer upon
    ''' stopping the reading.
    ''' </remarks>
    Public Shared Sub Write(ByVal writer As System.IO.BinaryWriter, ByVal value As Single, ByVal location As Long)
        If writer Is Nothing Then
            Throw New ArgumentNullException("writer")
        End If
        ' This follows the same seek-then-write rule; the Single value is written as 4 bytes.
        writer.BaseStream.Seek(location, IO.SeekOrigin.Begin)
        writer.Write(value)
    End Sub

    ''' <summary>
    ''' Write string into buffer.
    ''' </summary>
    ''' <remarks>It should not be necessary to open and close a file for every write operation.
    ''' Just do it once at the stating of the reading, write and close the buffer upon
    ''' stopping the reading.
    ''' </remarks>
    Public Shared Sub Write(ByVal writer As System.IO.BinaryWriter, ByVal value As String, ByVal location As Long)
        If writer Is Nothing Then
            Throw New ArgumentNullException("writer")
        End If
        If value Is Nothing Then
            Throw New ArgumentNullException("value")
        End If
        ' The string is written length-prefixed at an absolute position, so ReadString(reader,
        ' location) can read it back from the same offset.
        writer.BaseStream.Seek(location, IO.SeekOrigin.Begin)
        writer.Write(value)
    End Sub

#End Region

#Region " LOCATION BASED - Public : PODS "

    ''' <summary>
    ''' Reads a persistable from the specified location.
    ''' </summary>
    Public Function ReadDouble(ByVal reader As System.IO.BinaryReader, ByVal fileMapIndex As FileMapLocation) As Double
        If reader Is Nothing Then
            Throw New ArgumentNullException("reader")
        End If
        ' The header's default indexer turns the file map index into a position, and the
        ' shared overload of the same name then reads from that position. These instance
        ' overloads therefore depend on the header's file map being loaded for the open file.
        Return ReadDouble(reader, Me._header(fileMapIndex))
    End Function

    ''' <summary>
    ''' Reads a persistable from the specified location.
    ''' </summary>
    Public Function ReadInt32(ByVal reader As System.IO.BinaryReader, ByVal fileMapIndex As FileMapLocation) As Integer
        If reader Is Nothing Then
            Throw New ArgumentNullException("reader")
        End If
        ' This resolves the position through the header's file map, as ReadDouble does, and
        ' then reads one 32-bit value there.
        Return ReadInt32(reader, Me._header(fileMapIndex))
    End Function

    ''' <summary>
    ''' Reads a persistable from the specified location.
    ''' </summary>
    Public Function ReadInt64(ByVal reader As System.IO.BinaryReader, ByVal fileMapIndex As FileMapLocation) As Long
        If reader Is Nothing Then
            Throw New ArgumentNullException("reader")
        End If
        Return ReadInt64(reader, Me._header(fileMapIndex))
    End Function

    ''' <summary>
    ''' Reads a persistable from the specified location.
    ''' </summary>
    Public Function ReadSingle(ByVal reader As System.IO.BinaryReader, ByVal fileMapIndex As FileMapLocation) As Single
        If reader Is Nothing Then
            Throw New ArgumentNullException("reader")
        End If
        ' This uses the same file map lookup as the other location-based reads and then reads
        ' one 4-byte value.
        Return ReadSingle(reader, Me._header(fileMapIndex))
    End Function

    ''' <summary>
    ''' Read string from buffer.
    ''' </summary>
    Public Function ReadString(ByVal reader As System.IO.BinaryReader, ByVal fileMapIndex As FileMapLocation) As String
        If reader Is Nothing Then
            Throw New ArgumentNullException("reader")
        End If
        ' This uses the same file map lookup, then reads the length-prefixed string stored at
        ' that position.
        Return ReadString(reader, Me._header(fileMapIndex))
    End Function

    ''' <summary>
    ''' Write Double into file.
    ''' </summary>
    Public Sub Write(ByVal writer As System.IO.BinaryWriter, ByVal value As Double, ByVal fileMapIndex As FileMapLocation)
        If writer Is Nothing Then
            Throw New ArgumentNullException("writer")
        End If
        ' The header's file map supplies the position, and the value is written there by the
        ' shared seek-then-write overload.
        Write(writer, value, Me._header(fileMapIndex))
    End Sub

    ''' <summary>
    ''' Write Integer into file.
    ''' </summary>
    Public Sub Write(ByVal writer As System.IO.BinaryWriter, ByVal value As Integer, ByVal fileMapIndex As FileMapLocation)
        If writer Is Nothing Then
            Throw New ArgumentNullException("writer")
        End If
        Write(writer, value, Me._header(fileMapIndex))
    End Sub

    ''' <summary>
    ''' Write Long into file.
    ''' </summary>
    Public Sub Write(ByVal writer As System.IO.BinaryWriter, ByVal value As Long, ByVal fileMapIndex As FileMapLocation)
        If writer Is Nothing Then
            Throw New ArgumentNullException("writer")
        End If
        Write(writer, value, Me._header(fileMapIndex))
    End Sub

    ''' <summary>
    ''' Write Single file.
    ''' </summary>
    Public Sub Write(ByVal writer As System.IO.BinaryWriter, ByVal value As Single, ByVal fileMapIndex As FileMapLocation)
        If writer Is Nothing Then
            Throw New ArgumentNullException("writer")
        End If
        Write(writer, value, Me._header(fileMapIndex))
    End Sub

    ''' <summary>
    ''' Write String into file.
    ''' </summary>
    Public Sub Write(ByVal writer As System.IO.BinaryWriter, ByVal value As String, ByVal fileMapIndex As FileMapLocation)
        If value Is Nothing Then
            Throw New ArgumentNullException("value")
        End If
        If writer Is Nothing Then
            Throw New ArgumentNullException("writer")
        End If
        ' Unlike the other instance writes, the value is checked for Nothing before the writer
        ' is checked.
        Write(writer, value, Me._header(fileMapIndex))
    End Sub

#End Region

#End Region

#Region " SRE DATA FILE METHODS "

    ''' <summary>
    ''' Reads binary data from the specified binary file.
    ''' </summary>
    ''' <returns>True if success</returns>
    ''' <remarks>
    ''' 07/14/06, 1.1.2588 Fixes failure to close measurements if losing data on
    ''' binary reading.
    ''' </remarks>
    Public Function Read(ByVal filePathName As String, ByVal readBuffers As Boolean) As Boolean

        Dim reader As System.IO.BinaryReader

        Dim ini As Configuration.IniSettings.Scriber = Nothing

        Dim success As Boolean

        If filePathName Is Nothing Then
            Throw New ArgumentNullException("filePathName")
        Else
            ' The missing-file exception is thrown before StartedReading is raised, so
            ' listeners see neither a started nor a failed event for it.
            If Not System.IO.File.Exists(filePathName) Then
                Me.StatusMessage = "Failed reading data -- file not found."
                Throw New System.IO.FileNotFoundException(Me.StatusMessage, filePathName)
            End If
        End If

        ' validate the file type
        Dim outcome As ValidationOutcome = Me.Header.Identify(filePathName)

        ' DataFilePathName picks .sre or .dat from Header.SreFileVersion6 as it stands after
        ' Identify. For example, a legacy file chosen by its .sre name becomes the .dat file
        ' with the same title.
        If outcome.Validated Then
            Me.ActiveFilePathName = Me.DataFilePathName(filePathName)
        Else
            Me.StatusMessage = "Failed identifying {0} as an SRE file: {1}"
            Me.StatusMessage = _
                String.Format(Gopher.CultureInfo, Me.StatusMessage, _
                    System.IO.Path.GetFileNameWithoutExtension(filePathName), _
                    outcome.FailureReason)
            Gopher.LogShowWarning(Me.StatusMessage)
            ' A file that fails validation returns False with a warning, before StartedReading
            ' is raised; no FailedReading event follows.
            Return False
        End If


        Try

            ' From this point on, the Finally block always raises either DoneReading or
            ' FailedReading, including when an exception escapes.
            Me.OnStartedReading(New ReadingEventArgs(readBuffers, filePathName))

            If Me._header.SreFileVersion6 Then

                ' read the file settings and buffers.
                reader = FileManager.OpenBinaryReader(Me.ActiveFilePathName)
                success = Me.Read(reader, readBuffers)

            ElseIf Me._header.SreFileVersion5 OrElse Me._header.SreFileVersion4 Then

                ' Legacy files need both the .ini settings file and the .dat data file, both
                ' derived from the active path. A missing one throws FileNotFoundException,
                ' which still passes through the Finally block and raises FailedReading.
                Dim settingsPathName As String = Me.ActiveSettingsFilePathName
                If Not System.IO.File.Exists(settingsPathName) Then
                    Me.StatusMessage = "Failed reading legacy settings -- file not found"
                    Throw New System.IO.FileNotFoundException(Me.StatusMessage, settingsPathName)
                End If

                ' read the file
                Dim dataFilePathName As String = Me.ActiveDataFilePathName
                If Not System.IO.File.Exists(dataFilePathName) Then
                    Me.StatusMessage = "Failed reading legacy data -- file not found"
                    Throw New System.IO.FileNotFoundException(Me.StatusMessage, dataFilePathName)
                End If

                ' read from the data file.
                reader = FileManager.OpenBinaryReader(dataFilePathName)

                ini = New Configuration.IniSettings.Scriber(settingsPathName)

                success = Me.Read(reader, ini, readBuffers)

            Else

                ' Any other version is not read; success stays False, so the Finally block
                ' raises FailedReading, adding a warning for version 3 files.
                success = False

            End If

        Catch

            ' The bare Throw rethrows the original exception with its stack intact, after the
            ' Finally block has closed the files and raised FailedReading.
            Throw

        Finally

            ' The legacy settings scriber is disposed here whenever it was created, whether
            ' reading succeeded or not.
            If ini IsNot Nothing Then
                ini.Dispose()
                ini = Nothing
            End If

            ' The reader is still Nothing when the file was never opened; CloseBinaryReader
            ' accepts that.
            FileManager.CloseBinaryReader(reader)

            If success Then
                Me.OnDoneReading(New ReadingEventArgs(readBuffers, filePathName))
            Else
                If Me._header.SreFileVersion3 Then
                    Me.StatusMessage = "Use legacy application for reading Pipepeer 3 files."
                    Gopher.LogShowWarning(Me.StatusMessage)
                End If
                Me.OnFailedReading(New ReadingEventArgs(readBuffers, filePathName))
            End If

        End Try

        Return success
    End Function

    ''' <summary>
    ''' Reads binary data from the specified binary file.
    ''' </summary>
    ''' <returns>True if success</returns>
    Private Function Read(ByVal reader As System.IO.BinaryReader, ByVal readBuffers As Boolean) As Boolean

        If reader Is Nothing Then
            Throw New ArgumentNullException("reader")
        End If

        ' reads the file type flag
        ' and the file is a file type
        Me.Header.ReadDataFileHeader(reader)
        Me._header.ReadVariants(reader)
        Me._user.ReadVariants(reader, Me)
        Me._organization.ReadVariants(reader, Me)
        Me._station.ReadVariants(reader, Me)
        Me._meter.ReadVariants(reader, Me)
        Me._test.ReadVariants(reader, Me)

        ' Passing False for readBuffers gives a settings-only read: the buffered data are left
        ' in the file and the reader stops after the test variants.
        If readBuffers Then
            Me._test.ReadBuffers(reader, Me)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Reads binary data from the specified binary file.
    ''' </summary>
    ''' <returns>True if success</returns>
    ''' <remarks>
    ''' 03/16/06, 1.1.2347 Allow reading from no readings were set. This is a part of
    ''' accepting files with No readings. 
    ''' 07/12/06, 1.1.2586 Added temp file reading.
    ''' </remarks>
    Private Function Read(ByVal reader As System.IO.BinaryReader, ByVal ini As Configuration.IniSettings.Scriber, ByVal readBuffers As Boolean) As Boolean

        If reader Is Nothing Then
            Throw New ArgumentNullException("reader")
        End If
        If ini Is Nothing Then
            Throw New ArgumentNullException("ini")
        End If


        ' reads the file type flag
        ' and the file is a file type
        Me._header.ReadVariants(ini)
        Me._user.ReadVariants(ini)
        Me._organization.ReadVariants(ini)
        Me._station.ReadVariants(ini)
        Me._meter.ReadVariants(ini)

        ' The test's variant read decides the result: if it fails, the buffers are not read
        ' and False goes back to the public Read, which then raises FailedReading.
        If Me._test.ReadVariants(reader, ini, Me) Then

            If readBuffers Then
                Me._test.ReadBuffers(reader, Me)
                Return True
            Else
                Return True
            End If

        Else

            ' reading the time did not fail beyond this point.
            Return False

        End If

    End Function

    ''' <summary>
    ''' Reads binary data from the specified binary file.
    ''' </summary>
    ''' <returns>True if success</returns>
    Public Function Read(ByVal readBuffers As Boolean) As Boolean
        ' This rereads the current active path. Because Read stores the DataFilePathName form
        ' of the path, calling this again resolves to the same file.
        Dim filePathName As String = Me.ActiveFilePathName
        Return Me.Read(filePathName, readBuffers)
    End Function

    ''' <summary>
    ''' Writes binary data to the active binary file.
    ''' </summary>
    ''' <remarks>Creates a file if the file does not exist.</remarks>
    Public Sub Write(ByVal filePathName As String, ByVal createNew As Boolean, ByVal writeBuffers As Boolean)

        ' Creating a new file while an archive file is active is skipped silently: nothing is
        ' written, no exception is thrown and no event is raised.
        If createNew AndAlso Me.IsArchiveActiveDataFile Then
            Exit Sub
        End If

        Dim canUseEmptyFile As Boolean = False
        Dim writer As System.IO.BinaryWriter

        If createNew Then
            ' An existing file is accepted only if it is empty. Path.GetTempFileName creates
            ' such a zero-byte file, so the temp file from SelectNewTempActiveFile can be
            ' reused; any non-empty file raises a BaseException.
            If System.IO.File.Exists(filePathName) Then
                Dim fi As New System.IO.FileInfo(filePathName)
                If fi.Length = 0 Then
                    canUseEmptyFile = True
                Else
                    Throw New BaseException("Failed writing data--file already exists")
                End If
            End If
        End If

        ' The header prepares its file state before the file is opened, and it is told whether
        ' this write starts a new file.
        Me._header.PrepareFile(createNew)

        ' open the file writer.
        If createNew AndAlso Not canUseEmptyFile Then
            ' CreateNew still fails with an IOException if another process creates the file
            ' after the existence check above.
            writer = FileManager.OpenBinaryWriter(filePathName, IO.FileMode.CreateNew)
        Else
            ' OpenOrCreate keeps the existing bytes and length, so updating an existing file
            ' relies on writing at positions from the header's file map rather than rewriting
            ' it from the start.
            writer = FileManager.OpenBinaryWriter(filePathName, IO.FileMode.OpenOrCreate)
        End If

        ' Nothing is written unless the file is new or some component reports changed
        ' variants. When nothing changed, the buffers and the file map are skipped too and the
        ' file is left as it was.
        Try
            ' write the header
            ' write all the arrangement data.
            ' write the buffered data
            If Me.WriteVariants(writer, createNew) Then

                If writeBuffers Then
                    Me._test.WriteBuffers(writer, Me)
                End If

                ' The file map is written last, after the variants and any buffers have been
                ' written.
                Me._header.WriteFileMap(writer)

            End If

        Catch ioException As IO.IOException

            ' Only an IOException is wrapped, with the original kept as its inner exception;
            ' other exceptions propagate unchanged, and the writer is closed in both cases.
            Throw New IO.IOException("Failed writing SRE data", ioException)

        Finally

            ' close the file.
            FileManager.CloseBinaryWriter(writer)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the temporary active file.
    ''' </summary>
    Private Sub deleteTempActiveFile()
        ' A failed delete is ignored only when it raises an IOException; other exceptions,
        ' such as a denied access, propagate to the caller.
        If Not Me.TempActiveFilePathName Is Nothing AndAlso Manager.FileExists(Me.TempActiveFilePathName) Then
            Try
                System.IO.File.Delete(Me.TempActiveFilePathName)
            Catch ex As System.IO.IOException
                ' ignore exceptions
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Renames the temp file to the active file
    ''' </summary>
    Public Sub MoveTempToActiveFile()

        If Not Me.TempActiveFilePathName Is Nothing AndAlso Manager.FileExists(Me.TempActiveFilePathName) Then
            Try
                ' File.Move throws an IOException if the active file already exists. That case
                ' is logged as an error and rethrown, and the temp file is left in place so
                ' its data are kept.
                System.IO.File.Move(Me.TempActiveFilePathName, Me.ActiveFilePathName)
            Catch ex As System.IO.IOException
                Me.StatusMessage = "Failed moving temporary file {0} to data file {1}.  The program reports for following exception: {2}"
                Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, _
                  Me.TempActiveFilePathName, Me.ActiveFilePathName, ex.Message)
                Gopher.LogShowError(Me.StatusMessage)
                ' do not erase but keep the file for dealing with the error.
                Throw
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Creates a new temporary file and deletes an old one, if any, from the prior
    ''' test.
    ''' </summary>
    ''' <remarks>
    ''' Call this only to create a new active file.  Retrieve Mode does not call this
    ''' function.
    ''' </remarks>
    Private Sub SelectNewTempActiveFile()

        ' The old temp file is deleted first, then a new one is created. GetTempFileName makes
        ' a uniquely named zero-byte file in the user's temp folder, which the file-level
        ' Write accepts as an empty file it may reuse.
        Me.deleteTempActiveFile()

        ' create a new temp file path name
        Me._tempActiveFilePathName = System.IO.Path.GetTempFileName()

    End Sub

    ''' <summary>
    ''' Writes binary data to the active binary file.
    ''' </summary>
    Public Function Write(ByVal createNew As Boolean, ByVal writeBuffers As Boolean) As Boolean

        ' verify that the folder exists
        If Not Me.VerifyDataFolder Then
            ' The data folder tree is verified and created even when createNew is False, and a
            ' failure returns False before any file is touched.
            Me.StatusMessage = String.Format(Gopher.CultureInfo, _
            "Failed verifying data folder {0}.", Me.DateFolderPathName)
            Gopher.LogShowWarning(Me.StatusMessage)
            Return False
        End If

        ' if creating a new file, does not allow over writing the existing file.
        If createNew Then
            ' The name comes from the current time, to the second. A second new test started
            ' within the same second maps to the same name and is refused here with a warning.
            Dim candidateFilePathName As String = Me.DataFilePathName(DateTime.Now)
            If Manager.FileExists(candidateFilePathName) Then
                Me.StatusMessage = _
                String.Format(Gopher.CultureInfo, _
                "File {0} already exists.", candidateFilePathName)
                Gopher.LogShowWarning(Me.StatusMessage)
                Return False
            End If
            ' The active path, the archive flag and the temp file are all updated before
            ' anything is written, so a later write failure leaves them pointing at the new,
            ' unwritten file.
            Me.ActiveFilePathName = candidateFilePathName
            Me.IsArchiveActiveDataFile = False
            Me.SelectNewTempActiveFile()
        End If

        ' While measuring, all writes go to the temp file; MoveTempToActiveFile later renames
        ' it to the active path.
        If Gopher.Test.InMeasuringState Then
            ' write to temp file
            Me.Write(Me.TempActiveFilePathName, createNew, writeBuffers)
        Else
            ' write the active files.
            Me.Write(Me.ActiveFilePathName, createNew, writeBuffers)
        End If

        ' True is returned once the write has been dispatched, even if the file-level Write
        ' skipped writing because nothing had changed. Exceptions from that Write propagate to
        ' the caller.
        Return True
    End Function

    ''' <summary>
    ''' Writes binary data to the specified binary file.
    ''' </summary>
    Public Function WriteVariants(ByVal writer As System.IO.BinaryWriter, ByVal isNew As Boolean) As Boolean
        If writer Is Nothing Then
            Throw New ArgumentNullException("writer")
        End If
        ' The change test covers the same components that the SettingsChanged property checks,
        ' with isNew added so that a new file always gets its variants written.
        If isNew OrElse Me._header.VariantsChanged OrElse Me._user.VariantsChanged OrElse _
           Me._organization.VariantsChanged OrElse Me._station.VariantsChanged OrElse _
           Me._meter.VariantsChanged OrElse Me._test.VariantsChanged Then

            ' The write order must match the order used by the binary Read. isNew is passed
            ' only to the user, organization and test writers.
            Me._header.WriteVariants(writer)
            Me._user.WriteVariants(writer, isNew, Me)
            Me._organization.WriteVariants(writer, isNew, Me)
            Me._station.WriteVariants(writer, Me)
            Me._meter.WriteVariants(writer, Me)
            Me._test.WriteVariants(writer, isNew, Me)

            Return True

        Else

            Return False

        End If

    End Function

#End Region

#Region " SRE DATA FILE EVENTS and FUNCTIONS "


    ''' <summary>
    ''' Raised at the end of a successful Read(filePathName, readBuffers), from its Finally
    ''' block.
    ''' </summary>
    Public Event DoneReading(ByVal sender As Object, ByVal e As ReadingEventArgs)

    ''' <summary>
    ''' Raised after ReadMetafile or ReadSettings; the event data carry the path of the settings
    ''' file that was just read.
    ''' </summary>
    Public Event DoneReadingSettings(ByVal sender As Object, ByVal e As ReadingEventArgs)
    Public Event FailedReading(ByVal sender As Object, ByVal e As ReadingEventArgs)
    Public Event StartedReading(ByVal sender As Object, ByVal e As ReadingEventArgs)

    ''' <summary>
    ''' These Friend helpers let other types in the assembly raise the events on this manager's
    ''' behalf.
    ''' </summary>
    Friend Sub OnDoneReading(ByVal e As ReadingEventArgs)

        RaiseEvent DoneReading(Me, e)

    End Sub

    Friend Sub OnDoneReadingSettings(ByVal e As ReadingEventArgs)

        RaiseEvent DoneReadingSettings(Me, e)

    End Sub

    Friend Sub OnFailedReading(ByVal e As ReadingEventArgs)

        RaiseEvent FailedReading(Me, e)

    End Sub

    Friend Sub OnStartedReading(ByVal e As ReadingEventArgs)

        RaiseEvent StartedReading(Me, e)

    End Sub

    ''' <summary>
    ''' Backups the active file to the Backup folder using the same file name.
    ''' </summary>
    ''' <returns></returns>
    Public Function BackupActiveFile() As Boolean

        ' The Backup folder is created under the active file's folder if it is missing. If
        ' that fails, a warning is logged and False is returned.
        If VerifyFolder(Me.BackupFolderPathName, False) Then
            ' An existing backup is never overwritten; when one is already present, nothing is
            ' copied and the method still returns True.
            If Not System.IO.File.Exists(Me.BackupFilePathName) Then
                Me.StatusMessage = "Backuping up active file {0}"
                Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, Me.ActiveFileTitle)
                Gopher.LogShowInfoUser(Me.StatusMessage)
                ' Exceptions from File.Copy, such as a missing active file, propagate to the
                ' caller.
                System.IO.File.Copy(Me.ActiveFilePathName, Me.BackupFilePathName)
                If System.IO.File.Exists(Me.MetafilePathName) Then
                    ' The backup metafile name follows the MetafilePathName rule, so
                    ' Backup\x.sre gets Backup\x.sre.ini. An existing backup metafile is also
                    ' left as it is.
                    Dim backupMetaFilePathName As String = Me.BackupFilePathName & FileManager.IniFileExtension
                    If System.IO.File.Exists(backupMetaFilePathName) Then
                        ' do not replace existing files.
                    Else
                        System.IO.File.Copy(Me.MetafilePathName, backupMetaFilePathName)
                    End If
                End If
            End If
            Return True
        Else
            Me.StatusMessage = "Failed backuping up active file to {0}"
            Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, Me.BackupFilePathName)
            Gopher.LogShowWarning(Me.StatusMessage)
        End If

        Return False

    End Function

    ''' <summary>
    ''' Allows the user to select a new active file name and paths
    ''' for SRE data
    ''' </summary>
    Public Function SaveToNewActiveFile() As Boolean

        Dim dlg As New System.Windows.Forms.SaveFileDialog()
        ' The dialog only chooses a name: the active path is set and nothing is written.
        ' OverwritePrompt asks for confirmation when an existing file is picked.
        dlg.CheckFileExists = False
        dlg.CheckPathExists = True
        dlg.FileName = Me.ActiveFilePathName
        dlg.Filter = "sre files (*.sre)|*.sre|All files (*.*)|*.*"
        dlg.FilterIndex = 1
        dlg.RestoreDirectory = True
        dlg.OverwritePrompt = True
        dlg.Title = "Enter a File Name to Use as the new Active File"
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.ActiveFilePathName = dlg.FileName
            Return True
        End If

        Return False

    End Function

    Public Function BrowseActiveFile() As Boolean


        ' The starting folder is chosen in order of preference: the dialog's previous
        ' selection, the last retrieve folder, and then the date, meter, station and parent
        ' data folders. The previous selection is kept only if it exists and Gopher.Contained
        ' does not report it against the current directory.
        If DataFileDialog.DefInstance.SelectedPathName.Length > 0 AndAlso _
            Manager.FolderExists(DataFileDialog.DefInstance.SelectedPathName) AndAlso _
            Not Gopher.Contained(DataFileDialog.DefInstance.SelectedPathName, Environment.CurrentDirectory) Then

            DataFileDialog.DefInstance.SelectedPathName = DataFileDialog.DefInstance.SelectedPathName

        ElseIf Manager.FolderExists(FileManager.RetrievedFolderPathName) Then

            ' Reading RetrievedFolderPathName can load it from settings, defaulting to the
            ' per-licence parent data folder.
            DataFileDialog.DefInstance.SelectedPathName = FileManager.RetrievedFolderPathName

        ElseIf Manager.FolderExists(Me.DateFolderPathName) Then

            DataFileDialog.DefInstance.SelectedPathName = Me.DateFolderPathName

        ElseIf Manager.FolderExists(Me.MeterFolderPathName) Then

            DataFileDialog.DefInstance.SelectedPathName = Me.MeterFolderPathName

        ElseIf Manager.FolderExists(Me.StationFolderPathName) Then

            DataFileDialog.DefInstance.SelectedPathName = Me.StationFolderPathName

        ElseIf Manager.FolderExists(Me.ParentDataFolderPathName) Then

            DataFileDialog.DefInstance.SelectedPathName = Me.ParentDataFolderPathName

        Else

            ' else use the default directory
            DataFileDialog.DefInstance.SelectedPathName = Environment.CurrentDirectory

        End If

        ' Multiple selection is allowed so that several files can be chosen for a report; the
        ' previous file name is cleared first.
        DataFileDialog.DefInstance.SelectionMode = Windows.Forms.SelectionMode.MultiExtended
        DataFileDialog.DefInstance.SelectedFilename = String.Empty

        ' The patterns are added as "<label> (*<extension>)", for example "Legacy SRE Files
        ' (*.dat)" followed by "SRE Files (*.sre)".
        DataFileDialog.DefInstance.AddFilePattern(String.Empty)
        Dim filePattern As String
        Dim pattern As String
        Const filePatternForm As String = "*{0}"
        Const pattern1 As String = "{0} ({1})"

        filePattern = String.Format(Gopher.CultureInfo, filePatternForm, FileManager.LegacyDataFileExtension)
        pattern = String.Format(Gopher.CultureInfo, pattern1, "Legacy SRE Files", filePattern)
        DataFileDialog.DefInstance.AddFilePattern(pattern)

        filePattern = String.Format(Gopher.CultureInfo, filePatternForm, FileManager.SreFileExtension)
        pattern = String.Format(Gopher.CultureInfo, pattern1, "SRE Files", filePattern)
        DataFileDialog.DefInstance.AddFilePattern(pattern)

        If DataFileDialog.DefInstance.Pattern Is Nothing OrElse _
            DataFileDialog.DefInstance.Pattern.Length = 0 Then
            ' When no pattern has been chosen yet, the last one built, the .sre pattern,
            ' becomes the default.
            DataFileDialog.DefInstance.Pattern = pattern
        End If

        DataFileDialog.DefInstance.Caption = "Select File(s) to Retrieve or Report"
        DataFileDialog.DefInstance.ShowDialog()

        If DataFileDialog.DefInstance.DialogResult = Windows.Forms.DialogResult.OK Then

            ' The file comes from the dialog and is marked as an archive file, which stops
            ' ReadSettings and new-file writes from replacing its values.
            Me._activeFilePathName = DataFileDialog.DefInstance.SelectedFilePathName

            ' mark as reviewed; this signals settings not to overwrite the settings file.
            Me._isArchiveActiveDataFile = True

            ' Assigning through the shared property also saves the folder to the Retrieve From
            ' setting.
            FileManager.RetrievedFolderPathName = DataFileDialog.DefInstance.SelectedPathName

            ' The report file list is assigned only when the dialog reports at least one
            ' selected file.
            Me._reportFileCount = DataFileDialog.DefInstance.SelectedCount
            If Me._reportFileCount > 0 Then
                Me._reportFiles = DataFileDialog.DefInstance.SelectedFilePathNames()
            End If

            Return True

        End If

        Return False

    End Function


    Public Function BrowseParentFolder(ByVal ownerForm As System.Windows.Forms.IWin32Window) As Boolean

        Dim dlg As New System.Windows.Forms.FolderBrowserDialog()
        dlg.Description = "Select Parent Folder for SRE Data"
        ' The browser opens on the current parent folder, which may trigger its lazy load from
        ' settings; assigning the chosen path through the property saves it.
        dlg.SelectedPath = Me.ParentDataFolderPathName
        dlg.RootFolder = Environment.SpecialFolder.MyComputer
        dlg.ShowNewFolderButton = True

        If dlg.ShowDialog(ownerForm) = Windows.Forms.DialogResult.OK Then
            Me.ParentDataFolderPathName = dlg.SelectedPath
            Return True
        End If

        Return False

    End Function

    Public Sub DetachActiveFile()

        ' Clearing the path to an empty string makes HasSavedData return False, and clearing
        ' the archive flag allows settings reads and new-file writes again.
        Me._isArchiveActiveDataFile = False
        Me._activeFilePathName = String.Empty

        ' reset the info box
        Me._header.DetachActiveFile()

    End Sub

#End Region

#Region " HEADER "

    ' Header

    ''' <summary>
    ''' Gets the file header.
    ''' </summary>
    Public Property Header() As DataFileHeader
        Get
            Return Me._header
        End Get
        Set(ByVal value As DataFileHeader)
            Me._header = value
        End Set
    End Property
    Private _header As DataFileHeader

    ' Header

#End Region

#Region " PRECISION "

    ' UsingDirectMountOnly
    ''' <summary>
    ''' Gets the setting which uses direct mount controls in the entry of voltages
    ''' and currents, such as in setting the current source value, bias value.
    ''' </summary>
    Public Property UsingDirectMountOnly() As Boolean
        Get
            ' The string field is used as a "not loaded yet" marker: the setting is read from
            ' the System section only while that string is Nothing or empty.
            If Me.UsingDirectMountOnlySetting Is Nothing OrElse Me.UsingDirectMountOnlySetting.Length = 0 Then
                Const settingName As String = FileManager.usingDirectMountOnlySettingName
                ' The default passed to the scriber is the current Boolean as text, which is
                ' "False" on a fresh instance, so a missing setting leaves the value
                ' unchanged.
                Dim value As String = Convert.ToString(Me._usingDirectMountOnly, Gopher.CultureInfo)
                Gopher.MySettingsScriber.DefaultValue = value
                applySectionName(Gopher.MySettingsScriber)
                Gopher.MySettingsScriber.SettingName = settingName
                Me.UsingDirectMountOnlySetting = Gopher.MySettingsScriber.SettingValue.ToString
                If Me.UsingDirectMountOnlySetting.Length = 0 Then
                    Me.UsingDirectMountOnlySetting = value
                End If
                ' Convert.ToBoolean accepts "True" or "False" in any letter case; any other
                ' stored text throws a FormatException.
                Me._usingDirectMountOnly = Convert.ToBoolean(Me.UsingDirectMountOnlySetting, Gopher.CultureInfo)
            End If
            Return Me._usingDirectMountOnly
        End Get
        Set(ByVal value As Boolean)
            Const settingName As String = FileManager.usingDirectMountOnlySettingName
            ' The setting is written only when the value changes, and the cached string is
            ' updated too, so the getter does not reload the value from settings.
            If Me._usingDirectMountOnly <> value Then
                Me._usingDirectMountOnly = value
                Me.UsingDirectMountOnlySetting = Convert.ToString(Me._usingDirectMountOnly, Gopher.CultureInfo)
                applySectionName(Gopher.MySettingsScriber)
                Gopher.MySettingsScriber.SettingName = settingName
                Gopher.MySettingsScriber.SettingValue = Me._usingDirectMountOnly
            End If
        End Set
    End Property
    Private UsingDirectMountOnlySetting As String
    Private Const usingDirectMountOnlySettingName As String = "Direct Mount Only"
    Private _usingDirectMountOnly As Boolean

#End Region

#Region " Meter : SETTINGS "

    ''' <summary>
    ''' Gets or sets the Meter that generated these measurements.
    ''' </summary>
    Public Property Meter() As Meter
        Get
            Return Me._meter
        End Get
        Set(ByVal value As Meter)
            Me._meter = value
        End Set
    End Property
    ''' <summary>
    ''' The meter supplies both MeterFolderTitle and DateFolderTitle to the folder chain, so
    ''' replacing it through the Meter property changes where new data files are placed.
    ''' </summary>
    Private _meter As Meter
#End Region

#Region " User : SETTINGS "

    ''' <summary>
    ''' Gets or sets the user who is testing the SRE.
    ''' </summary>
    Public Property User() As User
        Get
            Return Me._user
        End Get
        Set(ByVal value As User)
            Me._user = value
        End Set
    End Property
    Private _user As User

#End Region

#Region " ORGANIZATION : SETTINGS "

    ''' <summary>
    ''' Gets or sets the organization using the SRE.
    ''' </summary>
    Public Property Organization() As Organization
        Get
            Return Me._organization
        End Get
        Set(ByVal value As Organization)
            Me._organization = value
        End Set
    End Property
    Private _organization As Organization

#End Region

#Region " Retrieve : INFO BOX "

    ' ReportFiles
    Private _reportFiles() As String
    ''' <summary>
    ''' Return a list of files to report or review.  
    ''' </summary>
    Public Function ReportFiles() As String()
        ' This returns the array field itself; it stays Nothing until BrowseActiveFile ends
        ' with at least one file selected.
        Return Me._reportFiles
    End Function

    Private _reportFileCount As Integer
    Public ReadOnly Property ReportFileCount() As Integer
        Get
            Return Me._reportFileCount
        End Get
    End Property


#End Region

#Region " RETRIEVED : FOLDER NAME "

    ' RetrievedFolderPathName
    Private Shared _retrievedFolderPathName As String
    ''' <summary>
    ''' Sets or gets the Data folder used to retrieve SRE data.
    ''' </summary>
    Public Shared Property RetrievedFolderPathName() As String
        Get
            ' The value is shared by all instances and loaded lazily from the Retrieve From
            ' setting, falling back to the per-licence default parent folder.
            If _retrievedFolderPathName Is Nothing OrElse _retrievedFolderPathName.Length = 0 Then
                Const settingName As String = FileManager.retrieveFolderPathNameSettingName
                applySectionName(Gopher.MySettingsScriber)
                Gopher.MySettingsScriber.DefaultValue = FileManager.DefaultParentDataFolderPathName
                Gopher.MySettingsScriber.SettingName = settingName
                _retrievedFolderPathName = Gopher.MySettingsScriber.SettingValue.ToString
            End If
            Return _retrievedFolderPathName
        End Get
        Set(ByVal value As String)
            Const settingName As String = FileManager.retrieveFolderPathNameSettingName
            ' An empty or Nothing value is refused with a warning and the previous folder is
            ' kept.
            If value Is Nothing OrElse value.Length = 0 Then
                Dim message As String = "Setting retrieve folder path name to empty was averted."
                Gopher.LogShowWarning(message)
            ElseIf _retrievedFolderPathName Is Nothing OrElse Not _retrievedFolderPathName.Equals(value) Then
                ' The setting is written only when the value changes, in the System section of
                ' the shared settings scriber.
                _retrievedFolderPathName = value
                applySectionName(Gopher.MySettingsScriber)
                Gopher.MySettingsScriber.SettingName = settingName
                Gopher.MySettingsScriber.SettingValue = _retrievedFolderPathName
            End If
        End Set
    End Property
    Private Const retrieveFolderPathNameSettingName As String = "Retrieve From"
    ' RetrievedFolderPathName

#End Region

#Region " TEST: SETTINGS "

    ''' <summary>
    ''' Gets or sets reference to the test settings.
    ''' </summary>
    Public Property Test() As Test
        Get
            Return Me._test
        End Get
        Set(ByVal value As Test)
            Me._test = value
        End Set
    End Property
    Private _test As Test


#End Region

#Region " Station : SETTINGS "

    ''' <summary>
    ''' Gets or sets the station that generated these measurements.
    ''' </summary>
    Public Property Station() As Station
        Get
            Return Me._station
        End Get
        Set(ByVal value As Station)
            Me._station = value
        End Set
    End Property
    ''' <summary>
    ''' The station supplies FolderTitle, the first level below the parent folder, and also
    ''' reads and writes metafile settings in ReadMetafile and WriteMetafile.
    ''' </summary>
    Private _station As Station

#End Region

#Region " METAFILE "

    Private _metadataChanged As Boolean
    ''' <summary>
    ''' Gets the condition indicating if any meta data changed.
    ''' </summary>
    Public ReadOnly Property MetadataChanged() As Boolean
        Get
            ' The metadata count as changed when the local flag is set or when any of the four
            ' parts that WriteMetafile writes reports a metafile change.
            Return Me._metadataChanged _
                OrElse Me._station.MetafileSettingsChanged _
                OrElse Me._test.MetafileSettingsChanged _
                OrElse Gopher.Charts.MetafileSettingsChanged _
                OrElse Gopher.Units.MetafileSettingsChanged
        End Get
    End Property

#End Region

#Region " SETTINGS "

    ''' <summary>
    ''' Gets the condition indicating if any parameters changed.
    ''' </summary>
    Public ReadOnly Property SettingsChanged() As Boolean
        Get
            ' This combines each component's VariantsChanged flag; it is the same set of
            ' checks WriteVariants uses to decide whether to write anything at all.
            Return Me._header.VariantsChanged _
                OrElse Me._user.VariantsChanged _
                OrElse Me._organization.VariantsChanged _
                OrElse Me._station.VariantsChanged _
                OrElse Me._meter.VariantsChanged _
                OrElse Me._test.VariantsChanged
        End Get
    End Property

    ''' <summary>
    ''' Gets the condition indicating if any parameters changed.
    ''' </summary>
    Public ReadOnly Property VariantsChanged() As Boolean
        Get
            ' This combines each component's SettingsChanged flag, those of the charts and the
            ' printer, and the units' metafile flag, which together cover the parts handled by
            ' WriteSettings.
            Return Me._user.SettingsChanged _
                OrElse Me._organization.SettingsChanged _
                OrElse Me._station.SettingsChanged _
                OrElse Me._meter.SettingsChanged _
                OrElse Me._test.SettingsChanged _
                OrElse Gopher.Charts.SettingsChanged _
                OrElse Gopher.Printer.SettingsChanged _
                OrElse Gopher.Units.MetafileSettingsChanged
        End Get
    End Property

#End Region

End Class

#Region " prologue "

Option Explicit On
Option Strict On

' mellarex.Configuration.Scriber

#End Region

Namespace UserPreferences

    ''' <summary>
    ''' Reads and writes user preference key/value pairs for the application
    ''' to and from a binary or SOAP formatted preferences file.
    ''' </summary>
    ''' <remarks>Use this class to read and write user preferences</remarks>
    Public Class Scriber
        Implements IDisposable

#Region " Construction and Destruction "

        ''' <summary>
        ''' Construct this class
        ''' </summary>
        Public Sub New()

            ' Both constructors start here, so every instance begins with the executable path plus
            ' ".preferences" as its preferences file, beside the application's own XML ".config".
            ' For example, "C:\App\App.exe" becomes "C:\App\App.exe.preferences". The instance
            ' name is set to the same path.
            MyBase.New()

            ' set the default file name
            _filePathName = Windows.Forms.Application.ExecutablePath & ".preferences"

            ' set the instance name to the executable path name.
            _instanceName = _filePathName

        End Sub

        ''' <summary>
        ''' The given path is used only when it is non-empty. Nothing or an empty string keeps the
        ''' default set by the parameterless constructor. The instance name is reassigned
        ''' afterwards, so it always matches the final path.
        ''' </summary>
        Public Sub New(ByVal filePathName As String)

            Me.New()

            If Not filePathName Is Nothing AndAlso filePathName.Length > 0 Then

                ' save the file name
                _filePathName = filePathName

            End If

            ' set the instance name to the executable path name.
            _instanceName = _filePathName

        End Sub


        ''' <summary>
        ''' True if disposed
        ''' </summary>
        Private disposed As Boolean

        ''' <summary>
        ''' Disposes of the resources (other than memory) used by the 
        ''' <see cref="Scriber">class</see>
        ''' </summary>
        ''' <param name="disposing">True if disposing or false if the 
        ''' garbage collector is calling dispose</param>
        Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
            ' The disposed flag makes every call after the first do nothing.
            If Not Me.disposed Then
                ' Only the explicit Dispose path clears fields. Afterwards the preference table is
                ' Nothing, so Value, KeyExists and ValueExists fail until ReadAll loads a new
                ' table. WriteAll writes nothing, because writeUserPreferences exits on a Nothing
                ' table.
                If disposing Then

                    'Free shared resources (disposable objects)

                    ' Clear locally held values
                    Me._statusMessage = String.Empty
                    Me._instanceName = String.Empty

                    ' clear the preferences collection
                    Me._preferences = Nothing


                    ' the class is disposing, so there is no need to have Finalize
                    ' or Terminate called.
                    System.GC.SuppressFinalize(Me)

                End If

                'Free unmanaged resources
                Me.disposed = True

            End If
        End Sub

        ''' <summary>
        ''' Unconditional releasing of the resources.
        ''' </summary>
        Public Overloads Sub Dispose() Implements IDisposable.Dispose

            ' Sub Dispose(Boolean) disposes unmanaged resources and this class's 
            ' other managed resources.
            Dispose(True)

        End Sub

#End Region

#Region " Instance Class "

        ''' <summary>
        ''' Reports the status of the <see cref="Scriber">Scribers</see>.
        ''' </summary>
        ''' <returns>The <see cref="InstanceName">instance name</see> if it is not empty;
        ''' otherwise, the base string representation of the instance.</returns>
        Public Overrides Function ToString() As String
            ' This checks for Nothing as well as empty, so a name set to Nothing still lets
            ' ToString fall back to the base representation.
            If Not _instanceName Is Nothing AndAlso _instanceName.Length > 0 Then
                Return _instanceName
            Else
                Return MyBase.ToString()
            End If
        End Function

        ''' <summary>
        ''' Return or set the <see cref="Scriber">Scribers</see>
        ''' name.
        ''' </summary>
        ''' <remarks>The name is reported as the base string representation 
        ''' of the instance if not set. This distinguishes instances of the 
        ''' <see cref="Scriber">Scribers</see>.</remarks>
        Private _instanceName As String = String.Empty
        Public Property InstanceName() As String
            Get
                ' An empty name makes the getter report the base representation, which is the
                ' type's full name, instead of an empty string.
                If Not _instanceName Is Nothing AndAlso _instanceName.Length > 0 Then
                    Return _instanceName
                Else
                    Return MyBase.ToString()
                End If
            End Get
            Set(ByVal Value As String)
                _instanceName = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns the status message.
        ''' </summary>
        Private _statusMessage As String = String.Empty
        Public Property StatusMessage() As String
            Get
                Return _statusMessage
            End Get
            Set(ByVal Value As String)
                _statusMessage = Value
            End Set
        End Property

#End Region

#Region " Encoding "

        '' create a standard encoding for the file
        Protected Shared ReadOnly Property EncodingPage() As System.Text.Encoding
            Get
                Return Scriber._encodingPage
            End Get
        End Property
        ''' <summary>
        ''' This shared field is initialised once per application domain with the code page given by
        ''' the number. Every Scriber sees the same instance through EncodingPage.
        ''' </summary>
        Private Shared _encodingPage As System.Text.Encoding = System.Text.Encoding.GetEncoding(1252)

#End Region

#Region " Data Handlers "

        '' This section is for Data Handlers to insure compatibility
        ' when adding new support for Database type options. Please add
        ' the entries to these shared routines
#Region " Database Handlers "

        Private Shared Sub DeleteDataItem(ByVal Setting As SettingData)

            Throw New BaseException("DeleteDataItem is not coded!")

        End Sub

        Private Shared Sub SaveNewDataItem(ByVal Setting As SettingData)

            Throw New BaseException("SaveNewDataItem is not coded!")

        End Sub

        Private Shared Sub UpdateDataItem(ByVal Setting As SettingData)

            Throw New BaseException("UpdateDataItem is not coded!")

        End Sub

#End Region

#End Region

#Region " File Handlers "

#Region " Format "
        ' This is the format class that is serialized.
        <Serializable()> _
        Private Structure PersistData

            ''' <summary>
            ''' The binary and SOAP formatters serialize both fields whatever their access level, so
            ''' these two fields are the stored file layout. Renaming, retyping or adding a field
            ''' changes what the file holds.
            ''' </summary>
            Public _key As String
            Private _value As String

            Public Property Key() As String
                Get
                    Return _key
                End Get
                Set(ByVal Value As String)
                    _key = Value
                End Set
            End Property

            Public Property Value() As String
                Get
                    Return _value
                End Get
                Set(ByVal Value As String)
                    _value = Value
                End Set
            End Property

        End Structure

        ' Restricts deserialization to the persisted preference types.
        Private NotInheritable Class PersistDataBinder
            Inherits System.Runtime.Serialization.SerializationBinder

            ''' <summary>
            ''' The formatter calls this for every type named in the stream. Returning Nothing lets
            ''' the formatter resolve the type normally, so only two kinds pass: names that start
            ''' with the PersistData full name, such as
            ''' "mellarex.Configuration.UserPreferences.Scriber+PersistData" and its array form
            ''' ending in "[]", and System.String. Any other name throws SerializationException,
            ''' which readUserPreferences wraps in BaseException.
            ''' </summary>
            Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As System.Type
                Dim allowedName As String = GetType(PersistData).FullName
                ' CompareOrdinal with the allowed name's length compares only that many leading
                ' characters. This is how the array type name, which adds "[]" to the end, is
                ' accepted.
                If Not typeName Is Nothing AndAlso _
                    (String.CompareOrdinal(typeName, 0, allowedName, 0, allowedName.Length) = 0 OrElse _
                     String.CompareOrdinal(typeName, GetType(String).FullName) = 0) Then
                    ' allowed type: let the formatter resolve it as usual.
                    Return Nothing
                End If
                Throw New System.Runtime.Serialization.SerializationException("Unexpected type in preferences file: " & typeName)
            End Function

        End Class

#End Region

        ''' <summary>Reads all values from file.</summary>
        Public Function ReadAll() As Boolean

            ' fetch data from file
            _preferences = readUserPreferences(Me.FilePathName)

            ' ReadAll replaces the whole in-memory table, so changes made before the call are
            ' lost. A missing file gives an empty table. Open and format errors arrive as
            ' BaseException, so the result is always True when the call returns.
            Return True

        End Function

        ''' <summary>Writes all values to file if values changed.</summary>
        Public Function WriteAll() As Boolean

            ' The file is written only when something changed since the last load or write. The
            ' dirty flag is set by updateUserPreference on any add, change or removal.
            If _dirty Then

                ' save data to file
                writeUserPreferences(Me.FilePathName, _preferences)

                ' No longer dirty.
                _dirty = False

            End If

            Return True

        End Function

#End Region

#Region " INI File value handler "

        ''' <summary>
        ''' Key and DefaultValue are stored on the instance before Value is read, because the Value
        ''' getter takes both from those fields. They stay set after the call. For example,
        ''' Fetch("Width", 100) returns 100 when no "Width" entry exists and leaves DefaultValue at
        ''' 100.
        ''' </summary>
        Public Function Fetch(ByVal keyName As String, ByVal defaultValue As Object) As Object
            Me.Key = keyName
            Me.DefaultValue = defaultValue
            Return Me.Value
        End Function

        ''' <summary>Upsert values if missing and store the key name and value.  Set persist so that
        ''' the values are saved. Set auto save to true if want permanent changes saved.
        ''' </summary>
        Public Function Update(ByVal keyName As String, ByVal value As Object, ByVal persist As Boolean) As Boolean
            ' The order matters: the Value setter reads _key and _persist, so both must be
            ' assigned first. Passing Nothing as the value removes the entry. The result is always
            ' True.
            Me.Key = keyName
            Me.Persist = persist
            Me.Value = value
            Return True
        End Function

        ''' <summary>Get or set the file path name to save the setting.</summary>
        Private _filePathName As String = String.Empty
        ''' <summary>
        ''' Paths shorter than four characters, including the empty string, are replaced by the
        ''' per-user default in both readUserPreferences and writeUserPreferences.
        ''' </summary>
        Public Property FilePathName() As String
            Get
                Return Me._filePathName
            End Get
            Set(ByVal Value As String)
                Me._filePathName = value
            End Set
        End Property

        ''' <summary>Set or return saving SaveNewDataItem to data store.</summary>
        Private _autoSave As Boolean
        Public Property AutoSave() As Boolean
            Get
                Return Me._autoSave
            End Get
            Set(ByVal Value As Boolean)
                Me._autoSave = value
            End Set
        End Property

        ''' <summary>
        ''' Returns or sets the default value.  The default value is required and no 
        ''' default value is assigned.
        ''' </summary>
        ''' <remarks>
        ''' The default value is immediately set when fetching the value to 
        ''' enable attaching the return without having to assign the 
        '''  default to a variable.
        ''' </remarks>
        Private _defaultValue As Object
        ''' <summary>
        ''' Value returns this object unchanged when the key is missing. When the key exists, it is
        ''' passed to Conversions.Deserialize along with the stored text.
        ''' </summary>
        Public Property DefaultValue() As Object
            Get
                Return _defaultValue
            End Get
            Set(ByVal Value As Object)
                _defaultValue = Value
            End Set
        End Property

        ''' <summary>
        ''' True if values have changed
        ''' </summary>
        Public ReadOnly Property HasPendingChanges() As Boolean
            Get
                ' This becomes True on any add, change or removal made through Value or Update. It
                ' becomes False again after WriteAll.
                Return Me._dirty
            End Get
        End Property

        ''' <summary>True if key value exists</summary>
        Public ReadOnly Property KeyExists() As Boolean
            Get
                ' The lookup uses the case-insensitive hash of the current Key, so "Width" and
                ' "WIDTH" test the same entry. ReadAll must be called first, because the table is
                ' Nothing until then.
                Dim keyHash As Integer = SettingData.HashCode(_key)
                Return Me._preferences.ContainsKey(keyHash)
            End Get
        End Property

        ''' <summary>true if value exists</summary>
        Public ReadOnly Property ValueExists(ByVal keyValue As Object) As Boolean
            Get
                ' This compares text, not objects. keyValue is converted with
                ' Conversions.Serialize and matched against the stored string, which is the same
                ' form updateUserPreference stores. So a value matches only if it serializes to
                ' identical text.
                Dim keyHash As Integer = SettingData.HashCode(_key)
                If Me._preferences.ContainsKey(keyHash) Then
                    Dim serialized As String = Conversions.Serialize(keyValue)
                    Dim dataItem As SettingData = CType(Me._preferences(keyHash), SettingData)
                    Return dataItem.Value = serialized
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>Set or return applications configuration key name used for
        ''' initialization.</summary>
        Private _key As String = String.Empty
        Public Property Key() As String
            Get
                Return Me._key
            End Get
            Set(ByVal Value As String)
                Me._key = value
            End Set
        End Property

        ''' <summary>Gets and sets the application persistence value. Set
        ''' to true to write changes to file.  Set auto save to true
        ''' to have changes permanently saved to the data store.</summary>
        Private _persist As Boolean = True
        ''' <summary>
        ''' Persist defaults to True, and Update sets it on each call. It is copied into a
        ''' SettingData only when the entry is first created, so changing Persist later does not
        ''' alter entries that already exist.
        ''' </summary>
        Public Property Persist() As Boolean
            Get
                Return _persist
            End Get
            Set(ByVal Value As Boolean)
                _persist = value
            End Set
        End Property

        ''' <summary>True to use the SOAP format rather than the binary format.</summary>
        Private _useSoap As Boolean
        ''' <summary>
        ''' This chooses the formatter for both reading and writing, so a file must be read with the
        ''' same setting it was written with.
        ''' </summary>
        Public Property UseSoap() As Boolean
            Get
                Return Me._useSoap
            End Get
            Set(ByVal Value As Boolean)
                Me._useSoap = value
            End Set
        End Property

        ''' <summary>Gets and sets the values.  If 
        ''' the value does not exist, the default value is returned.
        ''' Set the default value prior to fetching the value if you 
        ''' want to assign a value if missing.  Set auto save to True
        ''' to save missing values.</summary>
        Public Property Value() As Object
            Get
                ' A missing key returns DefaultValue as is and adds nothing to the table.
                Return fetchUserPreference(_key, _defaultValue, _preferences)
            End Get
            Set(ByVal Value As Object)
                ' The setter uses the current Key and Persist fields. See updateUserPreference for
                ' the add, change and remove rules.
                updateUserPreference(_key, Value, _persist, _autoSave, _preferences)
            End Set
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Maps the key hash from SettingData.HashCode to its SettingData. It stays Nothing until
        ''' ReadAll assigns it, so every lookup and update requires ReadAll first.
        ''' </summary>
        Private _preferences As System.Collections.Hashtable
        Private _dirty As Boolean

        ''' <summary>
        ''' This method is shared, so it works only on the table passed in. The key is hashed twice,
        ''' once for the test and once for the fetch, and both give the same value.
        ''' </summary>
        Private Shared Function fetchUserPreference(ByVal keyName As String, ByVal defaultValue As Object, ByVal preferences As System.Collections.Hashtable) As Object

            If preferences.ContainsKey(SettingData.HashCode(keyName)) Then
                Dim setting As SettingData = CType(preferences(SettingData.HashCode(keyName)), SettingData)
                Return Conversions.Deserialize(setting.Value, defaultValue)
            Else
                Return defaultValue
            End If

        End Function

        ''' <summary>
        ''' There are three cases. Nothing removes an existing entry. A new key adds a SettingData
        ''' carrying the persist flag. An existing key is updated only if its serialized text
        ''' differs. Every real change sets _dirty so WriteAll saves it. Setting an unchanged value
        ''' leaves the flag alone: if the entry holds "10" and 10 serializes to "10", nothing
        ''' happens.
        ''' </summary>
        Private Sub updateUserPreference(ByVal keyName As String, ByVal value As Object, ByVal persist As Boolean, ByVal autoSave As Boolean, ByVal preferences As System.Collections.Hashtable)

            Dim Setting As SettingData
            Dim keyHash As Integer

            ' locate the instance in the collection.
            keyHash = SettingData.HashCode(keyName)

            ' Removing a key that is not present does nothing and does not set the dirty flag.
            If value Is Nothing Then

                If preferences.ContainsKey(keyHash) Then
                    Setting = CType(preferences(keyHash), SettingData)
                    preferences.Remove(keyHash)
                    ' set dirty condition so that the removal is saved.
                    _dirty = True
                    If persist Then
                        If autoSave Then DeleteDataItem(Setting)
                    End If
                End If

            Else

                ' value not set. Convert to the string so that we can save values
                ' such as colors or sizes, etc., that are not serializable.
                Dim newValue As String = Conversions.Serialize(value)

                If preferences.ContainsKey(keyHash) Then

                    Setting = CType(preferences(keyHash), SettingData)

                    ' Comparing the text avoids marking the table dirty when the value did not
                    ' really change.
                    If Setting.Value <> newValue Then

                        Setting.Value = newValue
                        ' set dirty condition
                        'user is responsible for updating and destroying instances.
                        _dirty = True
                        If persist Then
                            If autoSave Then UpdateDataItem(Setting)
                        End If
                    End If
                Else

                    ' SettingData's constructor sets Persist to False, so the flag is overwritten
                    ' right after. Entries added with persist False live only in memory and are
                    ' skipped by writeUserPreferences.
                    Setting = New SettingData(keyName, newValue)
                    Setting.Persist = persist
                    preferences.Add(keyHash, Setting)
                    ' set dirty condition
                    ' the user is responsible for updating and destroying instances.
                    _dirty = True
                    If persist Then
                        If autoSave Then SaveNewDataItem(Setting)
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Builds a per-user path under the roaming application data folder. For product name
        ''' MyProduct this gives "&lt;ApplicationData&gt;\MyProduct\Preferences.dat".
        ''' </summary>
        Private Shared Function defaultFilePathName() As String
            Dim filePathName As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            filePathName &= "\" & System.Windows.Forms.Application.ProductName & "\Preferences.dat"
            Return filePathName
        End Function


        ''' <summary>
        ''' Returns a new table every time. A missing file is not an error and yields an empty
        ''' table. Every entry loaded from the file is marked Persist True, so it is written again
        ''' on the next save.
        ''' </summary>
        Private Function readUserPreferences(ByVal filePathName As String) As System.Collections.Hashtable

            ' Paths of fewer than four characters, such as "" or "a.b", fall back to the default
            ' per-user file.
            If filePathName.Length < 4 Then
                ' get the default file path.
                filePathName = Scriber.defaultFilePathName()
            End If

            Dim preferences As New System.Collections.Hashtable()

            'Check that file exists
            If System.IO.File.Exists(filePathName) Then

                ' open the file to read from.
                Dim fileStream As IO.FileStream

                ' An IOException while opening is wrapped in BaseException, with the original kept
                ' as the inner exception.
                Try
                    fileStream = System.IO.File.OpenRead(filePathName)
                Catch e As System.IO.IOException
                    Throw New BaseException("Unable to read from file: " & e.Message, e)
                End Try

                Dim listing As PersistData()

                Try
                ' Construct a Formatter and use it to deserialize the data from the stream.
                If Me.UseSoap Then

                    ' use the soap 
                    Dim formatter As New System.Runtime.Serialization.Formatters.Soap.SoapFormatter
                    ' The binder limits the types the formatter will resolve from the stream to
                    ' PersistData, its array and String.
                    formatter.Binder = New PersistDataBinder

                    ' read back
                    Try
                        ' The stream must hold a PersistData array exactly as writeUserPreferences
                        ' stores it. A different root type fails the cast with
                        ' InvalidCastException, which is not wrapped.
                        listing = CType(formatter.Deserialize(fileStream), PersistData())
                    Catch e As System.Runtime.Serialization.SerializationException
                        Throw New BaseException("Unable to deserialize: " & e.Message, e)
                    End Try

                Else

                    ' use the binary 
                    Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                    ' The binary path uses the same binder, so both formats accept the same types.
                    formatter.Binder = New PersistDataBinder

                    ' read back
                    Try
                        listing = CType(formatter.Deserialize(fileStream), PersistData())
                    Catch e As System.Runtime.Serialization.SerializationException
                        Throw New BaseException("Unable to deserialize: " & e.Message, e)
                    End Try

                End If

                Finally
                    ' close the file.
                    fileStream.Close()
                End Try

                ' create a setting for each element in the array.
                Dim settings As SettingData
                ' Entries are keyed by SettingData.GetHashCode, which is the same case-insensitive
                ' key hash used for lookups. Hashtable.Add throws ArgumentException if two stored
                ' keys hash alike, for example "Width" and "WIDTH".
                Dim readIndex As Integer

                ' enumerate instantiated list data
                For readIndex = 0 To listing.Length - 1

                    ' allocate a new record
                    settings = New SettingData(listing(readIndex))

                    ' add the setting to the collection.
                    preferences.Add(settings.GetHashCode(), settings)

                Next
            End If

            ' return the value
            Return preferences
        End Function

        ''' <summary>
        ''' Rewrites the whole file from the persisted entries. The old file is deleted first, and a
        ''' new one is created only if at least one entry has Persist set. With none, the file is
        ''' just removed.
        ''' </summary>
        Private Sub writeUserPreferences(ByVal filePathName As String, ByVal preferences As System.Collections.Hashtable)

            ' A table that was never read is Nothing, so nothing is written and no file is
            ' touched.
            If preferences Is Nothing Then
                Exit Sub
            End If

            ' This uses the same short-path fallback as readUserPreferences, so reading and
            ' writing target the same file.
            If filePathName.Length < 4 Then
                ' get the default file path.
                filePathName = Scriber.defaultFilePathName()
            End If

            Dim de As System.Collections.DictionaryEntry

            ' allocate the buffer to store the data
            Dim listPointer As Integer = 0
            ' VB sizes arrays by upper bound, so this holds Count + 1 elements, enough for every
            ' entry. For example, 3 entries give 4 slots; if 2 of them persist, the array is
            ' trimmed to 2 below.
            Dim dataList As PersistData() = New PersistData(preferences.Count) {}

            ' copy all settings that are to be persisted to the setting data list.
            Dim setting As SettingData
            For Each de In preferences
                setting = CType(de.Value, SettingData)
                ' Entries with Persist False are kept in memory only and never reach the file.
                If setting.Persist Then
                    dataList(listPointer) = setting.GetData()
                    listPointer += 1
                End If
            Next

            ' erase the old file
            If System.IO.File.Exists(filePathName) Then

                ' delete the file
                Try
                    ' A failed deletion is wrapped in BaseException, with a message naming the
                    ' file and the original error.
                    System.IO.File.Delete(filePathName)
                Catch e As System.IO.IOException
                    Throw New BaseException(String.Format(Gopher.CultureInfo, _
                        "Unable to remove file: {0}{1}{2}", filePathName, Environment.NewLine, e.Message), e)
                End Try

            End If

            ' re-dimension the data array to meet the number of entries.
            If listPointer > 0 Then
                ' Trims the unused tail so that no default-valued PersistData is written.
                ReDim Preserve dataList(listPointer - 1)
                ' The target folder is created if it is missing, as the default path under
                ' application data may be on first save.
                Dim fileInfo As New System.IO.FileInfo(filePathName)
                ' Check if directory exists
                If Not IO.Directory.Exists(fileInfo.Directory.FullName) Then
                    ' Create the missing directory
                    IO.Directory.CreateDirectory(fileInfo.Directory.FullName)
                End If
                ' File.Create would overwrite an existing file, but the earlier delete has already
                ' removed it.
                Dim fileStream As System.IO.FileStream = System.IO.File.Create(filePathName)

                ' Construct a Formatter and use it to serialize the data to the stream.
                If Me.UseSoap Then

                    ' use the soap 
                    Dim formatter As New System.Runtime.Serialization.Formatters.Soap.SoapFormatter()

                    ' save the data
                    formatter.Serialize(fileStream, dataList)

                Else

                    ' use the binary 
                    Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()

                    ' save the data
                    formatter.Serialize(fileStream, dataList)

                End If

                ' indicate that changes have been written
                _dirty = False

                ' close the file.
                Try
                    fileStream.Close()
                Finally
                End Try

            End If ' If listPointer > 0 Then

        End Sub

#End Region

#Region " Key Setting entry "

        ''' <summary>
        ''' Holds one preference in memory. ID, Group and Changed are tracked, but only Key, Value
        ''' and Persist affect lookup, reading and writing in this class.
        ''' </summary>
        Private Class SettingData

            ' private fields

            ' ID of item
            Private _id As Integer

            ' group for item
            Private _group As String

            ' key name for item
            Private _key As String

            ' indicates whether this item should be persisted
            Private _persist As Boolean

            ' indicates that this item has changed from what we originally read
            ' this is only required for database access
            Private _changed As Boolean

            ' value for item
            Private _value As String

            ' create from persisted data
            Public Sub New(ByVal data As PersistData)
                MyBase.New()

                ' store properties
                Me._key = data.Key
                Me._value = data.Value
                ' Entries loaded from the file are always persisted again on the next write.
                Me._persist = True

            End Sub

            ' create from parameters
            Public Sub New(ByVal keyName As String, ByVal value As String)
                MyBase.New()

                ' store properties
                Me.Key = keyName
                Me.Value = value
                ' this is a new record, so we did "change"
                Me._changed = True
                ' New entries start unpersisted. updateUserPreference replaces this with the
                ' caller's flag right after construction.
                Me.Persist = False

            End Sub

            ' public properties

            ' ID of this item in the database
            Public Property ID() As Integer
                Get
                    Return Me._id
                End Get
                Set(ByVal Value As Integer)
                    Me._id = value
                End Set
            End Property

            ' Application group for this item
            Public Property Group() As String
                Get
                    Return Me._group
                End Get
                Set(ByVal Value As String)
                    Me._group = value
                End Set
            End Property
            ' Key name for this item
            Public Property Key() As String
                Get
                    Return Me._key
                End Get
                Set(ByVal Value As String)
                    Me._key = value
                End Set
            End Property

            ' Indicates whether this item should be persisted to the database
            Public Property Persist() As Boolean
                Get
                    Return Me._persist
                End Get
                Set(ByVal Value As Boolean)
                    Me._persist = value
                End Set
            End Property

            ' Indicates whether the values of this item have changed
            ' This is used on database access to determine whether the item should be updated.
            Public ReadOnly Property Changed() As Boolean
                Get
                    Return Me._changed
                End Get
            End Property

            ' Value for this item
            Public Property Value() As String
                Get
                    Return Me._value
                End Get
                Set(ByVal Value As String)
                    ' Assigning the same text leaves Changed untouched.
                    If Me._value <> Value Then
                        _changed = True
                        Me._value = Value
                    End If
                End Set
            End Property

            ' methods

            Public Function GetData() As PersistData
                ' PersistData is a structure, so this local starts with both fields Nothing and is
                ' returned by value.
                Dim data As PersistData
                data.Key = Me.Key
                data.Value = Me.Value
                Return data
            End Function

            ''' <summary>
            ''' This overloads rather than overrides Object.GetHashCode, so only calls made through
            ''' a SettingData reference reach it. readUserPreferences uses it to compute the integer
            ''' table key.
            ''' </summary>
            Public Overloads Function GetHashCode() As Integer
                Return SettingData.HashCode(Me._key)
            End Function

            Public Overloads Shared Function HashCode(ByVal keyName As String) As Integer
                ' Uppercasing with the Gopher.CultureInfo culture before hashing makes keys
                ' case-insensitive. A Nothing key name fails here, so Key must hold a string
                ' before Value, KeyExists or ValueExists is used.
                Return keyName.ToUpper(Gopher.CultureInfo).GetHashCode()
            End Function
        End Class ' SettingData

#End Region

    End Class

End Namespace

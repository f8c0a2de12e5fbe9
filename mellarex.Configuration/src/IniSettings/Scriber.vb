#Region " prologue "

Option Explicit On 
Option Strict On

' mellarex.Configuration.IniSettings

#End Region

Imports System.Collections.Specialized

Namespace IniSettings

    ''' <summary>
    ''' Implements reading and writing application settings from and to 
    ''' mellarex ini files and Windows settings files 
    ''' 'Win.ini.  The Windows setting file C:\Windows\win.ini contains 
    ''' application initialization information based on the following format:
    ''' [Section Name]
    ''' Item = Value
    ''' Item2 = Value2
    ''' In addition to reading ini settings from ini files, this class provides
    ''' access to the application initialization information residing in
    ''' the system directory win.ini file. This is done using 
    ''' the <see cref="SafeNativeMethods">windows interfaces</see>.
    ''' </summary>
    Partial Public Class Scriber
        Implements IDisposable

#Region " Construction and Destruction "

        ''' <summary>
        ''' Constructors
        ''' </summary>
        Public Sub New()

            ' Both constructors start here. The default file is the executable path with ".ini"
            ' appended, so "C:\App\App.exe" gives "C:\App\App.exe.ini", the same as
            ' DefaultFilePathName.
            MyBase.New()

            ' set the default file name
            _filePathName = Windows.Forms.Application.ExecutablePath & fileExtension

            ' set the instance name to the executable path name.
            _instanceName = _filePathName

        End Sub

        ''' <summary>
        ''' Nothing or an empty string keeps the default path, so this constructor never selects
        ''' win.ini. Assign an empty FilePathName afterwards to work with win.ini.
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
            ' Every call after the first does nothing. Disposing clears the cached setting value
            ' along with the names, so SettingValue reads the file again on its next access.
            If Not Me.disposed Then
                If disposing Then

                    'Free shared resources (disposable objects)

                    ' Clear locally held values
                    Me._statusMessage = String.Empty
                    Me._instanceName = String.Empty
                    Me._settingValue = Nothing

                    ' the class is disposing, so there is no need to have Finalize
                    ' or Terminate called.
                    System.GC.SuppressFinalize(Me)

                End If

                'Free unmanaged resources
                Me.disposed = True

            End If
        End Sub

        ''' <summary>
        ''' Releases managed resources.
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
                ' type's full name.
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

#Region " API Class access to the Win.ini file "

        ' extension of the default settings file.
        Private Const fileExtension As String = ".ini"

#End Region

#Region " Configuration data methods "

        ''' <summary>
        ''' Returns the default ini file path name
        ''' </summary>
        ''' <returns>A settings ini file path based on the executable file name and  
        ''' with the ini extension</returns>
        ''' <remarks>Use the default constructor to assign the object ini file path
        ''' name to the default</remarks>
        Public Shared Function DefaultFilePathName() As String
            ' Appends the extension to the full executable path rather than replacing ".exe", so
            ' "C:\App\App.exe" gives "C:\App\App.exe.ini".
            Return Windows.Forms.Application.ExecutablePath & fileExtension
        End Function

        ''' <summary>Reads the lines of the requested section.</summary>
        Public Shared Function ReadSection(ByVal filePathName As String, ByVal sectionName As String) As StringCollection

            ' Both arguments are required. An empty path, not Nothing, selects win.ini through the
            ' Profile API instead of a private file.
            If filePathName Is Nothing Then
                Throw New ArgumentNullException("filePathName")
            End If

            If sectionName Is Nothing Then
                Throw New ArgumentNullException("sectionName")
            End If

            Dim value As New StringCollection

            ' Since the section size isn't fixed, provide an array here large 
            ' enough to hold a large section.
            Dim buf(32768) As Byte
            Dim iRetval As Integer = 0


            If filePathName.Length = 0 Then
                ' VB declares the array by upper bound, so it has 32769 bytes, and the size
                ' passed, 32768, leaves one byte spare. The API fills the buffer with the
                ' section's key=value lines, each ending in a null, and returns how many
                ' characters it copied. A longer section is cut short.
                iRetval = SafeNativeMethods.GetProfileSection(sectionName, buf, buf.GetUpperBound(0))
            Else
                iRetval = SafeNativeMethods.GetPrivateProfileSection( _
                    sectionName, buf, buf.GetUpperBound(0), filePathName)
            End If

            ' split the null delimited buffer into strings.
            If iRetval > 0 Then
                ' Splits the buffer on nulls, turning each byte straight into the character with
                ' that code. For example, "a=1\0b=2\0\0" yields "a=1" and "b=2". Empty pieces are
                ' skipped, so consecutive nulls add nothing.
                Dim s As New Text.StringBuilder
                Dim i As Integer
                For i = 0 To iRetval - 1
                    If buf(i) <> 0 Then
                        s.Append(Convert.ToChar(buf(i)))
                    Else
                        If s.Length > 0 Then
                            value.Add(s.ToString)
                            ' A new builder starts the next line, so pieces never run together.
                            s = New Text.StringBuilder
                        End If
                    End If
                Next
            End If

            ' Returns an empty collection, never Nothing, when the section is missing, empty or
            ' unreadable.
            Return value

        End Function

        ''' <summary>Reads the section names.</summary>
        ''' <remarks>The win.ini file is read if the file path name is empty.</remarks>
        Public Shared Function ReadSectionNames(ByVal filePathName As String) As StringCollection

            ' Unlike ReadSection, this accepts Nothing for the path and treats it like an empty
            ' path.
            Dim value As New StringCollection

            ' Since the list of section names isn't fixed, provide an array here large 
            ' enough to hold a large list.
            Dim buf(32768) As Byte
            Dim iRetval As Integer = 0

            If Not filePathName Is Nothing AndAlso filePathName.Length > 0 Then
                ' The buffer size rule is the same as in ReadSection: 32769 bytes with 32768
                ' reported to the API.
                iRetval = SafeNativeMethods.GetPrivateProfileSectionNames(buf, buf.GetUpperBound(0), filePathName)
            Else
                ' Without a file, the win.ini in the system directory is read by explicit path
                ' through the private-file API.
                iRetval = SafeNativeMethods.GetPrivateProfileSectionNames(buf, buf.GetUpperBound(0), profileFilePathName)
            End If

            ' split the null delimited buffer into strings.
            If iRetval > 0 Then
                ' The same null-splitting as ReadSection, giving one entry per section name in
                ' file order.
                Dim s As New Text.StringBuilder
                Dim i As Integer
                For i = 0 To iRetval - 1
                    If buf(i) <> 0 Then
                        s.Append(Convert.ToChar(buf(i)))
                    Else
                        If s.Length > 0 Then
                            value.Add(s.ToString)
                            s = New Text.StringBuilder
                        End If
                    End If
                Next
            End If

            Return value

        End Function


        ''' <summary>
        ''' Return the character string equivalent of the setting from the ini file or the win.ini file 
        ''' at the requested section and key.
        ''' </summary>
        ''' <param name="filePathName">Name of the ini file from which to read or an empty string
        ''' to read from the win.ini file.</param>
        ''' <param name="sectionName">Name of the section from which to read.</param>
        ''' <param name="keyName">Name of the keyword for which to read the setting.</param>
        ''' <returns>Returns the character string equivalent for a setting. If the settings value
        ''' of ini file pathname length is zero, the setting is pulled from the win.ini . Otherwise, 
        ''' the setting is read from the ini file.</returns>
        Public Shared Function Read(ByVal filePathName As String, ByVal sectionName As String, ByVal keyName As String) As String

            ' A missing key comes back as an empty string, because this overload passes
            ' String.Empty as the default.
            If filePathName Is Nothing Then
                Throw New ArgumentNullException("filePathName")
            End If

            If sectionName Is Nothing Then
                Throw New ArgumentNullException("sectionName")
            End If

            If keyName Is Nothing Then
                Throw New ArgumentNullException("keyName")
            End If

            ' String.Empty is typed String, so this call binds to the string overload rather than
            ' the Object one.
            Return Read(filePathName, sectionName, keyName, String.Empty)

        End Function

        ''' <summary>
        ''' Return the character string equivalent of the setting that is contained at the requested 
        ''' Section and the Setting key in the requested INI file or Win.ini file. 
        ''' </summary>
        ''' <param name="filePathName">Name of the ini file from which to read or an empty string
        ''' to read from the win.ini file.</param>
        ''' <param name="sectionName">Name of the section from which to read.</param>
        ''' <param name="keyName">Name of the keyword for which to read the setting.</param>
        ''' <param name="defaultValue">Default value assigned if the setting is not found.</param>
        ''' <returns>Returns the character string equivalent for a setting or the requested default value.</returns>
        ''' <remarks>If the SettingName does not exist, the returned value is the 
        ''' requested defaultValue. The file name must be an INI file no greater than 
        ''' 255 characters. The function calls the GetPrivateProfileString function
        ''' to do this. Refer to Microsoft documentation for more details on 
        ''' that function.</remarks>
        Public Shared Function Read(ByVal filePathName As String, ByVal sectionName As String, ByVal keyName As String, ByVal defaultValue As String) As String

            Dim iRetval As Integer

            ' All four arguments are required, including the default. Passing Nothing for any of
            ' them throws before the file is touched.
            If filePathName Is Nothing Then
                Throw New ArgumentNullException("filePathName")
            End If

            If sectionName Is Nothing Then
                Throw New ArgumentNullException("sectionName")
            End If

            If keyName Is Nothing Then
                Throw New ArgumentNullException("keyName")
            End If

            If defaultValue Is Nothing Then
                Throw New ArgumentNullException("defaultValue")
            End If

            ' The buffer capacity comes from SettingsBufferSize, 256 by default. The API writes at
            ' most that many characters including the terminating null, so a longer value comes
            ' back cut short.
            Dim buf As New Text.StringBuilder(_settingsBufferSize)

            If filePathName.Length > 0 Then
                ' The API returns the number of characters copied. Zero means an empty result, so
                ' an existing key with an empty value also yields defaultValue. For a missing key
                ' the API copies defaultValue itself, so both outcomes give the default.
                iRetval = SafeNativeMethods.GetPrivateProfileString(sectionName, keyName, defaultValue, buf, buf.Capacity, filePathName)
                If iRetval > 0 Then
                    Return buf.ToString
                Else
                    Return defaultValue
                End If
            Else
                ' With an empty path, the Profile API reads win.ini under the same buffer and
                ' return rules.
                iRetval = SafeNativeMethods.GetProfileString(sectionName, keyName, defaultValue, buf, buf.Capacity)
                If iRetval > 0 Then
                    Return buf.ToString
                Else
                    Return defaultValue
                End If
            End If

        End Function

        ''' <summary>
        ''' Return the object setting from the requested section and key in 
        ''' the requested INI file or Win.ini file. If the setting does not exist, the requested
        ''' default value is returned. The object type must be set. 
        ''' </summary>
        ''' <param name="filePathName">Name of the INI file from which to read or an empty string to access
        ''' the Win.ini file.</param>
        ''' <param name="sectionName">Name of the section from which to read.</param>
        ''' <param name="keyName">Name of the keyword for which to read the setting.</param>
        ''' <param name="defaultValue">Default value requested if the setting does not exist.</param>
        ''' <returns>Returns the object setting or the default value if the setting was not found.</returns>
        ''' <remarks>If the keyName does not exist, the returned value is the 
        ''' default value. The file name must be an INI file no greater than 
        ''' 255 characters. </remarks>
        Public Shared Function Read(ByVal filePathName As String, ByVal sectionName As String, _
                                    ByVal keyName As String, ByVal defaultValue As Object) As Object

            Dim result As String

            If filePathName Is Nothing Then
                Throw New ArgumentNullException("filePathName")
            End If

            If sectionName Is Nothing Then
                Throw New ArgumentNullException("sectionName")
            End If

            If keyName Is Nothing Then
                Throw New ArgumentNullException("keyName")
            End If

            If defaultValue Is Nothing Then
                Throw New ArgumentNullException("defaultValue")
            End If

            ' The default is serialized first so the API can return it as text when the key is
            ' missing. The text, whether found or the default, is then passed to
            ' Conversions.Deserialize together with defaultValue. For example, a default of 5 goes
            ' in as its serialized text, and a missing key returns that same text.
            result = Scriber.Read(filePathName, sectionName, keyName, Conversions.Serialize(defaultValue))

            Return Conversions.Deserialize(result, defaultValue)

        End Function

        ''' <summary>Returns a data type setting.</summary>
        Public Shared Function Read(ByVal filePathName As String, ByVal sectionName As String, _
                                    ByVal keyName As String, ByVal dataType As System.Type) As Object

            Dim result As String

            If filePathName Is Nothing Then
                Throw New ArgumentNullException("filePathName")
            End If

            If sectionName Is Nothing Then
                Throw New ArgumentNullException("sectionName")
            End If

            If keyName Is Nothing Then
                Throw New ArgumentNullException("keyName")
            End If

            If dataType Is Nothing Then
                Throw New ArgumentNullException("dataType")
            End If

            ' Reads with an empty default, so a missing key reaches Conversions.Deserialize as an
            ' empty string together with dataType.
            result = Scriber.Read(filePathName, sectionName, keyName)

            Return Conversions.Deserialize(result, dataType)

        End Function

        ''' <summary>
        ''' Return a whole number setting from the requested ini file or win.ini file 
        ''' at the requested Section and Setting key.
        ''' </summary>
        ''' <returns>Returns the setting if found or '-1' if not.</returns>
        ''' <param name="filePathName">Name of the INI file from which to read or an empty string to access
        ''' the Win.ini file.</param>
        ''' <param name="sectionName">Name of the section from which to read.</param>
        ''' <param name="keyName">Name of the keyword for which to read the setting.</param>
        ''' <remarks>The file name must be an ini file no greater than 
        ''' 255 characters. 
        ''' The function calls the GetPrivateProfileInt function to do this. Refer 
        ''' to Microsoft for more detail on that function.</remarks>
        Public Shared Function ReadWholeNumber(ByVal filePathName As String, ByVal sectionName As String, ByVal keyName As String) As Integer

            ' -1 marks a missing key. GetPrivateProfileInt parses the leading digits of a present
            ' value, so "12px" gives 12, and a value without digits gives 0, not -1.
            Dim notFoundValue As Integer = -1

            If filePathName Is Nothing Then
                Throw New ArgumentNullException("filePathName")
            End If

            If sectionName Is Nothing Then
                Throw New ArgumentNullException("sectionName")
            End If

            If keyName Is Nothing Then
                Throw New ArgumentNullException("keyName")
            End If

            Return SafeNativeMethods.GetPrivateProfileInt(sectionName, keyName, notFoundValue, filePathName)

        End Function

        ''' <summary>
        ''' Return a whole number setting from the requested ini file or win.ini file 
        ''' at the requested Section and Setting key. If the setting is not 
        ''' found, return the default value.
        ''' </summary>
        ''' <returns>Returns the setting if found the default value if not.</returns>
        ''' <param name="filePathName">Name of the INI file from which to read or an empty string to access
        ''' the Win.ini file.</param>
        ''' <param name="sectionName">Name of the section from which to read.</param>
        ''' <param name="keyName">Name of the keyword for which to read the setting.</param>
        ''' <param name="defaultValue">Value returned if the setting is not found</param>
        ''' <remarks>If the SettingName does not exist, the returned value is the 
        ''' requested defaultValue. The file name must be an ini file no greater than 
        ''' 255 characters. The function calls the GetPrivateProfileInt function
        ''' to do this. Refer to Microsoft for more detail on that function.</remarks>
        Public Shared Function ReadWholeNumber(ByVal filePathName As String, ByVal sectionName As String, _
                                                ByVal keyName As String, ByVal defaultValue As Integer) As Integer

            If filePathName Is Nothing Then
                Throw New ArgumentNullException("filePathName")
            End If

            If sectionName Is Nothing Then
                Throw New ArgumentNullException("sectionName")
            End If

            If keyName Is Nothing Then
                Throw New ArgumentNullException("keyName")
            End If

            ' The default comes back only when the key is missing. A present value is parsed by
            ' its leading digits, so "7 days" gives 7.
            Return SafeNativeMethods.GetPrivateProfileInt(sectionName, keyName, defaultValue, filePathName)

        End Function

        ''' <summary>
        ''' Save the character string value of the setting in the settings ini file or win.ini file as the 
        ''' Setting key in the requested Section of the requested INI file.
        ''' </summary>
        ''' <param name="filePathName">Name of the INI file in which to write or an empty string to access
        ''' the Win.ini file.</param>
        ''' <param name="sectionName">Name of the section in which to save the setting.</param>
        ''' <param name="keyName">Name of the keyword in which to save the setting.</param>
        ''' <param name="value">String value of setting to save.</param>
        ''' <remarks>File name must be an INI file that does not exceed 255 characters.
        ''' The function calls the WritePrivateProfileString function to do this. 
        ''' Refer to the Microsoft documentation comments for more detail on that function.</remarks>
        Public Shared Function Write(ByVal filePathName As String, ByVal sectionName As String, ByVal keyName As String, ByVal value As String) As Boolean

            ' value may be Nothing. It is passed on unchanged, and the Windows profile API deletes
            ' the key when given a null string.
            If filePathName Is Nothing Then
                Throw New ArgumentNullException("filePathName")
            End If

            If sectionName Is Nothing Then
                Throw New ArgumentNullException("sectionName")
            End If

            If keyName Is Nothing Then
                Throw New ArgumentNullException("keyName")
            End If

            ' An empty path writes to win.ini through WriteProfileString. Otherwise the API
            ' creates or updates the named file. The result is the API's success flag.
            If filePathName.Length > 0 Then
                Return SafeNativeMethods.WritePrivateProfileString(sectionName, keyName, value, filePathName)
            Else
                Return SafeNativeMethods.WriteProfileString(sectionName, keyName, value)
            End If

        End Function

        ''' <summary>
        ''' Save the object value of the setting in the win.ini for on the 
        ''' Setting key in the requested Section of the requested ini file.
        ''' </summary>
        ''' <param name="filePathName">Name of the INI file in which to write or an empty string to access
        ''' the Win.ini file.</param>
        ''' <param name="sectionName">Name of the section in which to save the setting.</param>
        ''' <param name="keyName">Name of the keyword in which to save the setting.</param>
        ''' <param name="value">Value of setting to save.</param>
        ''' <remarks>File name must be an INI file that does not exceed 255 characters.
        ''' The function calls the WritePrivateProfileString function to do this. 
        ''' Refer to the Microsoft documentation comments for more detail on that function.</remarks>
        Public Shared Function Write(ByVal filePathName As String, ByVal sectionName As String, _
                                     ByVal keyName As String, ByVal value As Object) As Boolean

            If filePathName Is Nothing Then
                Throw New ArgumentNullException("filePathName")
            End If

            If sectionName Is Nothing Then
                Throw New ArgumentNullException("sectionName")
            End If

            If keyName Is Nothing Then
                Throw New ArgumentNullException("keyName")
            End If

            ' Converts the value to text with Conversions.Serialize, the same form that Read with
            ' an Object default converts back, then writes it through the string overload.
            Return Scriber.Write(filePathName, sectionName, keyName, Conversions.Serialize(value))

        End Function

        ''' <summary>
        ''' Save a list of values in the requested section of the ini file, and if
        ''' file name supplied, in the Win.ini file.
        ''' </summary>
        ''' <param name="items">String collection instance that contains the 
        ''' key=value entries to save in the section of the INI file.</param>
        ''' <param name="filePathName">Name of the INI file to which to save the section 
        ''' of name value pairs or an empty string to access the Win.ini file.</param>
        ''' <param name="sectionName">Name of the section to which to save the section of key value pairs.</param>
        ''' <returns>Returns true if successful. The Section values do not exceed 32768 or 32k bytes.</returns>
        ''' <remarks>
        ''' The settings are saved in the INI file using the WritePrivateProfileSection 
        ''' API.  The section is an array of key=value pairs.  To write these key=value
        ''' pairs, this method requires an array of the encoded key=value pairs to 
        ''' write. If there are duplicate key entries in the same SectionName, only 
        ''' the last entry (the most recent) is written to the file.
        ''' The Win.ini file is accessed if the FileName is empty (="").
        '''</remarks>
        Public Shared Function WriteSection(ByVal filePathName As String, ByVal sectionName As String, _
                                         ByVal items As System.Collections.Specialized.StringCollection) As Boolean

            If filePathName Is Nothing Then
                Throw New ArgumentNullException("filePathName")
            End If

            If sectionName Is Nothing Then
                Throw New ArgumentNullException("sectionName")
            End If

            ' The collection is required, but it may be empty.
            If items Is Nothing Then
                Throw New ArgumentNullException("items")
            End If

            Dim buf(32768) As Byte
            ' ONE WORD OF CAUTION. 
            ' Specifying an array Li elements creates the array whose elements are 
            ' 0 to Li. Therefore, the length of the array, which is given 
            ' by the Length property, is Li + 1 and the buffer is set as Buf(Li)
            ' This means that if you want the array to have a length LpBuffer
            ' you assign Buf(lpBuffer - 1)

            ' The pointer to the next free item in the buffer
            Dim bufferPtr As Integer = 0
            Dim item As String

            ' Packs the lines into the double-null-terminated byte list that the section API
            ' expects: each line's ASCII bytes, then a null, then one more null after the last
            ' line. For example, "a=1" and "b=2" fill bytes 0 to 8 as a=1\0b=2\0\0, and bufferPtr
            ' ends at 8.
            For Each item In items
                ' ASCII encoding gives one byte per character, so advancing by item.Length stays
                ' in step. Characters outside ASCII are stored as "?".
                Text.Encoding.ASCII.GetBytes(item, 0, item.Length, buf, bufferPtr)
                bufferPtr += item.Length
                ' All lines, plus one null each and the final null, must fit within the 32769-byte
                ' buffer; writing past its end throws.
                buf(bufferPtr) = 0
                bufferPtr += 1
            Next
            buf(bufferPtr) = 0

            ' If the file name is empty, use the default windows setting file;
            ' otherwise, use the file.

            If filePathName.Length = 0 Then
                ' The API replaces the section's existing keys with these lines, so an empty
                ' collection leaves the section with no keys.
                Return SafeNativeMethods.WriteProfileSection(sectionName, buf)
            Else
                Return SafeNativeMethods.WritePrivateProfileSection(sectionName, buf, filePathName)
            End If

        End Function

        ''' <summary>
        ''' Save a list of values in the requested section of the ini file, and if
        ''' file name supplied, in the Win.ini file.
        ''' </summary>
        ''' <param name="sectionValue">String value to save in the IniFile.</param>
        ''' <param name="filePathName">Name of the INI file to which to save the section 
        ''' of name value pairs or an empty string to access the Win.ini file.</param>
        ''' <param name="sectionName">Name of the section to which to save the section of
        ''' name value pairs.</param>
        ''' <returns>Returns true if successful. The Section values do not exceed 32768 or 32k bytes.</returns>
        ''' <remarks>
        ''' The settings are saved in the INI file using the WritePrivateProfileSection 
        ''' API.  The section is an array of key=value pairs.  To write these key=value
        ''' pairs, this method requires an array of the encoded key=value pairs to 
        ''' write. If there are duplicate key entries in the same SectionName, only 
        ''' the last entry (the most recent) is written to the file.
        ''' The Win.ini file is accessed if the FileName is empty (="").
        ''' </remarks>
        Public Shared Function WriteSection(ByVal filePathName As String, ByVal sectionName As String, _
                                         ByVal sectionValue As String) As Boolean

            ' The string is handed to the API unchanged. Callers must already separate lines with
            ' null characters and end with an extra null, because this overload does no packing.
            If filePathName Is Nothing Then
                Throw New ArgumentNullException("filePathName")
            End If

            If sectionName Is Nothing Then
                Throw New ArgumentNullException("sectionName")
            End If

            ' If the file name is empty, use the default windows setting file;
            ' otherwise, use the file.

            If filePathName.Length > 0 Then
                Return SafeNativeMethods.WritePrivateProfileSection(sectionName, sectionValue, filePathName)
            Else
                Return SafeNativeMethods.WriteProfileSection(sectionName, sectionValue)
            End If

        End Function

        ''' <summary>Holds the settings buffer size.</summary>
        Private Shared _settingsBufferSize As Integer = 256
        ''' <summary>
        ''' Shared by all instances and read on every call to the four-argument string Read. A
        ''' larger value lets longer single values come back whole.
        ''' </summary>
        Public Shared Property SettingsBufferSize() As Integer
            Get
                Return _settingsBufferSize
            End Get
            Set(ByVal Value As Integer)
                _settingsBufferSize = value
            End Set
        End Property

        ''' <summary>Holds the section buffer size.</summary>
        ''' <remarks>
        ''' Value was larger, but this could not save values
        ''' larger than 65535.
        ''' </remarks>
        Private Shared _sectionBufferSize As Integer = &HFFFF
        Public Shared Property SectionBufferSize() As Integer
            Get
                Return _sectionBufferSize
            End Get
            Set(ByVal Value As Integer)
                _sectionBufferSize = value
            End Set
        End Property

        ''' <summary>
        ''' Reads the numbered keys SettingName1, SettingName2 and so on through the default
        ''' ListSetting property. It starts at firstItemIndex and stops at the first value that
        ''' reads as empty text. DefaultValue is cleared on the instance and stays Nothing
        ''' afterwards, so each read goes through the SettingType overload of Read.
        ''' </summary>
        Public Function ReadList(ByVal firstItemIndex As Integer) As StringCollection

            Dim listIndex As Integer
            Dim item As String
            Dim settingList As New StringCollection()

            ' fetch the first item
            listIndex = firstItemIndex
            item = String.Empty

            ' null this value so that strings are not trimmed.
            _defaultValue = Nothing

            Do
                ' returns the all non empty values
                item = Convert.ToString(Me(listIndex), Gopher.CultureInfo)
                ' The index advances only on a non-empty value, so a gap ends the list. With File1
                ' and File3 present but no File2, only File1's value is returned.
                If item.Length > 0 Then
                    settingList.Add(item)
                    ' bump the item counter for the next read
                    listIndex += 1
                End If
            Loop Until item.Length = 0

            Return settingList

        End Function

        ''' <summary>
        ''' Numbering starts at 1, so SettingName "File" reads File1, File2 and so on.
        ''' </summary>
        Public Function ReadList() As StringCollection
            Return Me.ReadList(1)
        End Function

        ''' <summary>
        ''' Uses the instance's file and section, so an empty FilePathName reads from win.ini.
        ''' </summary>
        Public Function ReadSection() As StringCollection
            Return Scriber.ReadSection(Me._filePathName, Me._sectionName)
        End Function

        ''' <summary>
        ''' Numbering starts at 1, matching ReadList().
        ''' </summary>
        Public Function WriteList(ByVal valueCollection As StringCollection) As Boolean
            Return Me.WriteList(valueCollection, 1)
        End Function

        ''' <summary>
        ''' Writes the numbered keys SettingName1, SettingName2 and so on from firstItemIndex, and
        ''' deletes the key after the last so that ReadList reads back the same list.
        ''' </summary>
        Public Function WriteList(ByVal valueCollection As StringCollection, ByVal firstItemIndex As Integer) As Boolean

            If valueCollection Is Nothing Then
                Throw New ArgumentNullException("valueCollection")
            End If

            Dim listIndex As Integer = firstItemIndex
            For Each item As String In valueCollection
                If Not Write(_filePathName, _sectionName, ListSettingName(listIndex), item) Then Return False
                listIndex += 1
            Next
            Return Write(_filePathName, _sectionName, ListSettingName(listIndex), CType(Nothing, String))

        End Function

        ''' <summary>
        ''' Passes the instance's file and section to the shared overload, which packs the lines and
        ''' replaces the section.
        ''' </summary>
        Public Function WriteSection(ByVal items As System.Collections.Specialized.StringCollection) As Boolean

            Return Me.WriteSection(_filePathName, _sectionName, items)

        End Function

        Private _defaultValue As Object
        ''' <summary>
        ''' When this is set, SettingValue and ListSetting read through the Object overload of Read
        ''' using this value. When it is Nothing, they fall back to SettingType.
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
        ''' Initialised to the default path before the constructors run; the constructors then
        ''' assign it again.
        ''' </summary>
        Private _filePathName As String = Scriber.DefaultFilePathName()
        Public Property FilePathName() As String
            Get
                Return _filePathName
            End Get
            Set(ByVal Value As String)
                ' Only non-empty names go through the existence check, and its result is not used,
                ' so a file that does not exist yet is accepted. Nothing or an empty string is
                ' stored as is. An empty path then sends the shared calls to win.ini, while
                ' Nothing makes them throw ArgumentNullException.
                If Not Value Is Nothing AndAlso Value.Length > 0 Then
                    ' verify file existence so as to handle new file situations.
                    Try
                        System.IO.File.Exists(Value)
                        _filePathName = Value
                    Catch e As System.IO.IOException
                        Me.StatusMessage = String.Format(Gopher.CultureInfo, _
                            "{0} failed to set file name.", Me.InstanceName)
                        Throw New System.IO.IOException(Me.StatusMessage, e)
                    End Try
                Else
                    _filePathName = value
                End If
            End Set
        End Property

        ''' <summary>Returns or set the name of the current Setting.</summary>
        Private _settingName As String = String.Empty
        ''' <summary>
        ''' Names the key for SettingValue and serves as the prefix of the numbered keys used by
        ''' ListSetting and ReadList.
        ''' </summary>
        Public Property SettingName() As String
            Get
                Return _settingName
            End Get
            Set(ByVal Value As String)
                _settingName = Value
            End Set
        End Property

        ''' <summary>Returns or set the Section name for working with  the Ini Class. 
        ''' This is required for using the ini class instance, through 
        ''' all but the Win.ini file calling procedures.
        ''' </summary>
        ''' <value>String name for setting file section.</value>
        ''' <returns>String name for setting file section.</returns>
        Private _sectionName As String = String.Empty
        ''' <summary>
        ''' Every instance read and write uses this as given. Nothing throws ArgumentNullException
        ''' in the shared methods.
        ''' </summary>
        Public Property SectionName() As String
            Get
                Return _sectionName
            End Get
            Set(ByVal Value As String)
                _sectionName = Value
            End Set
        End Property

        ''' <summary>Returns all the lines in the requested section in the selected setting file.</summary>
        ''' <value>Returns the collection of strings found at the
        ''' FileName on the Section SectionName.</value>
        ''' <remarks>
        ''' This will cause the Win.ini file to be accessed
        ''' if the FileName assigned to this Class Instance
        ''' using the property FilePathName is an empty string.
        ''' </remarks>
        Public ReadOnly Property SectionCollection() As StringCollection
            Get
                ' Reads the file on every access; nothing is cached.
                Return ReadSection(_filePathName, _sectionName)
            End Get
        End Property

        Private _settingValue As Object
        Public Property SettingValue() As Object
            Get
                ' There are three paths. With DefaultValue set, the Object overload converts using
                ' that default. With no default and a SettingType, the Type overload converts the
                ' text. With neither, the raw text comes back, with an empty string as the
                ' default. SettingType starts as Int32, so the raw-text path is reached only after
                ' SettingType is set to Nothing.
                If _defaultValue Is Nothing Then
                    If _settingType Is Nothing Then
                        ' Use default value from the ini file. Will return a string
                        ' that can be converted by the user into any type.
                        _settingValue = Read(_filePathName, _sectionName, _settingName, String.Empty)
                    Else
                        ' Asking for _settingType returns a value of Type.
                        _settingValue = Read(_filePathName, _sectionName, _settingName, _settingType)
                    End If
                Else
                    _settingValue = Read(_filePathName, _sectionName, _settingName, _defaultValue)
                End If

                Return _settingValue
            End Get
            Set(ByVal Value As Object)
                ' Writes immediately through the Object overload, which serializes the value. The
                ' cached field only records the last value written or read.
                Write(_filePathName, _sectionName, _settingName, Value)
                _settingValue = Value
            End Set
        End Property

        ''' <summary>Returns or sets the type of the Setting value</summary>
        Private _settingType As System.Type = System.Type.GetType("System.Int32")
        ''' <summary>
        ''' Starts as System.Int32, so reads without a DefaultValue convert to that type until it is
        ''' changed.
        ''' </summary>
        Public Property SettingType() As System.Type
            Get
                Return _settingType
            End Get
            Set(ByVal Value As System.Type)
                _settingType = value
            End Set
        End Property

        ''' <summary>
        ''' This is the default property: scriber(3) reads or writes the key SettingName followed by
        ''' 3 in the current section. Reads use DefaultValue when it is set and SettingType
        ''' otherwise. The last value read or written goes into the same cache that SettingValue
        ''' uses.
        ''' </summary>
        Default Public Property ListSetting(ByVal itemNumber As Integer) As Object

            Get
                If DefaultValue Is Nothing Then
                    _settingValue = Read(_filePathName, _sectionName, ListSettingName(itemNumber), _settingType)
                Else
                    _settingValue = Read(_filePathName, _sectionName, ListSettingName(itemNumber), _defaultValue)
                End If
                Return _settingValue
            End Get

            Set(ByVal Value As Object)
                Write(_filePathName, _sectionName, ListSettingName(itemNumber), Value)
                _settingValue = Value
            End Set

        End Property

        Private ReadOnly Property ListSettingName(ByVal itemNumber As Integer) As String
            Get
                ' Joins the name and the number with no separator, so "Recent" and 3 give
                ' "Recent3".
                Return String.Format(Gopher.CultureInfo, "{0}{1}", Me._settingName, itemNumber)
            End Get
        End Property

        Private Shared ReadOnly Property profileFilePathName() As String
            Get
                ' Used only by ReadSectionNames. The other win.ini calls go through the Profile
                ' API functions, which locate win.ini themselves.
                Return System.Environment.SystemDirectory & "\win.ini"
            End Get
        End Property

#End Region

    End Class

End Namespace

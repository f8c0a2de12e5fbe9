Imports Microsoft.Win32

Namespace Product

  ''' <summary>Provides extended support to the My registry objects.</summary>
  ''' <history>
  ''' x2.0.07/10/03, 2.0.1191, x1.0.0 based on mellarex VB.PRS.Support.Registry
  ''' </history>
  Public NotInheritable Class Registry


    ' Company name under which the execution count is stored
    Private Shared mellarex As String = "mellarex"

#Region " METHODS AND PROPERTIES "

    ''' <summary>
    ''' Private constructor; the class has only Shared members.
    ''' </summary>
    Private Sub New()
      MyBase.New()
    End Sub

    ''' <summary>Returns the version sub key name for the current product.</summary>
    Public Shared Function SubkeyName() As String
      ' Uses the running executable's product name and version.
      Return SubkeyName(Application.ExecutablePath)
    End Function

    ''' <summary>Returns the version sub key name for the current product.</summary>
    Public Shared Function SubkeyName(ByVal executablePathName As String) As String

      ' Null and empty paths are both rejected with ArgumentNullException.
      If executablePathName Is Nothing OrElse executablePathName.Length = 0 Then Throw New ArgumentNullException("executablePathName")

      ' The product version string must have at least two dot-separated parts, otherwise the index
      ' 1 lookup throws IndexOutOfRangeException.
      Dim versionInfo As String = Version.ProductVersion(executablePathName)
      ' Joins the product name with major.minor only, so every build of product version 2.1 shares
      ' one subkey; later parts are ignored here.
      Return String.Format(Gopher.CultureInfo, "{0}\\{1}.{2}", File.ProductName(executablePathName), versionInfo.Split(New Char() {"."c})(0), versionInfo.Split(New Char() {"."c})(1))

    End Function

    ''' <summary>Returns the sub key name for the current software and company.</summary>
    Public Shared Function CompanySubkeyName(ByVal company As String) As String
      If company Is Nothing OrElse company.Length = 0 Then Throw New ArgumentNullException("company")
      ' Places the product subkey of the running executable under Software and the given company.
      Return String.Format(Gopher.CultureInfo, "Software\\{0}\\{1}", company, SubkeyName)
    End Function

    ''' <summary>Returns the sub key name for the current software and company.</summary>
    Public Shared Function CompanySubkeyName(ByVal company As String, ByVal executablePathName As String) As String
      If company Is Nothing OrElse company.Length = 0 Then Throw New ArgumentNullException("company")
      If executablePathName Is Nothing OrElse executablePathName.Length = 0 Then Throw New ArgumentNullException("executablePathName")
      Return String.Format(Gopher.CultureInfo, "Software\\{0}\\{1}", company, SubkeyName(executablePathName))
    End Function

    ''' <summary> Returns the registry entry name given the item name 
    ''' and my company. </summary>
    Public Shared Function CompanyEntryName(ByVal name As String, ByVal company As String) As String
      If company Is Nothing OrElse company.Length = 0 Then Throw New ArgumentNullException("company")
      If name Is Nothing OrElse name.Length = 0 Then Throw New ArgumentNullException("name")
      ' Appends the item name as a final segment under the company subkey of the running
      ' executable.
      Return String.Format(Gopher.CultureInfo, "{0}\\{1}", CompanySubkeyName(company), name)
    End Function

    ''' <summary> Returns the registry entry name given the item name 
    ''' and my company. </summary>
    Public Shared Function CompanyEntryName(ByVal name As String, ByVal company As String, ByVal executablePathName As String) As String
      If name Is Nothing OrElse name.Length = 0 Then Throw New ArgumentNullException("name")
      If company Is Nothing OrElse company.Length = 0 Then Throw New ArgumentNullException("company")
      If executablePathName Is Nothing OrElse executablePathName.Length = 0 Then Throw New ArgumentNullException("executablePathName")
      ' Same as above, but the product subkey comes from the given executable.
      Return String.Format(Gopher.CultureInfo, "{0}\\{1}", CompanySubkeyName(company, executablePathName), name)
    End Function

#Region " LOCAL "

    ' The following codes seem to be a good method to track the number of 
    ' times a program is executed. We want to write to HKEY_LOCAL_MACHINE but
    ' there is no MyHKLM. The following class solves the problem (finally!).

    ''' <summary>
    ''' Returns the number of times the local computer was turned on
    ''' or the cold boot count.
    ''' </summary>
    ''' <value>Cold machine boot count.</value>
    Public Shared Property LocalMachineRunCount() As Integer
      Get
        ' The registry value name is the third part of the product version. Version 2.1.1191.300
        ' stores its count as value 1191 under the 2.1 subkey of the company held in the mellarex
        ' field. A missing key or value reads as 0.
        Dim value As Object = LocalMachineRegistryValue(mellarex, Version.ProductVersion.Split(New Char() {"."c})(2))
        If value Is Nothing Then
          Return 0
        Else
          Return CInt(value)
        End If
      End Get
      Set(ByVal Value As Integer)
        ' Stores the integer as given and increments nothing, so counting means reading, adding
        ' one and writing back. An Integer is written as a DWORD, which CInt reads back.
        LocalMachineRegistryValue(mellarex, Version.ProductVersion.Split(New Char() {"."c})(2)) = Value
      End Set
    End Property

    ''' <summary>Gets or set a value for a registry key under LOCAL MACHINE.</summary>
    Public Shared Property LocalMachineRegistryValue(ByVal company As String, ByVal itemName As String) As Object
      Get
        If itemName Is Nothing OrElse itemName.Length = 0 Then Throw New ArgumentNullException("itemName")
        If company Is Nothing OrElse company.Length = 0 Then Throw New ArgumentNullException("company")

        Dim item As Object
        ' Opens HKEY_LOCAL_MACHINE plus the company subkey of the running executable; a missing
        ' subkey yields Nothing.
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(CompanySubkeyName(company), False)
        If key Is Nothing Then
          item = Nothing
        Else
          ' GetValue returns Nothing for an absent value, so callers cannot tell a missing key
          ' from a missing value.
          item = key.GetValue(itemName)
          key.Close()
        End If
        Return item
      End Get

      Set(ByVal Value As Object)

        If itemName Is Nothing OrElse itemName.Length = 0 Then Throw New ArgumentNullException("itemName")
        If company Is Nothing OrElse company.Length = 0 Then Throw New ArgumentNullException("company")

        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(CompanySubkeyName(company), True)

        ' if key is nothing, then first need to create key
        If key Is Nothing Then
          ' CreateSubKey builds any missing intermediate keys in the path. Writing under
          ' HKEY_LOCAL_MACHINE normally needs administrator rights.
          key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(CompanySubkeyName(company))
          ' failed to create key?
          If key Is Nothing Then
            ' If no key could be created, the setter returns without storing the value and without
            ' raising an error.
            Return
          End If
        End If

        ' now we may set the value
        key.SetValue(itemName, Value)
        ' Closing releases the handle after SetValue has written the value.
        key.Close()

      End Set
    End Property


#End Region

#End Region

  End Class

End Namespace

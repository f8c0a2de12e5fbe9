Imports System.Xml
Imports System.Configuration

Namespace Product

  ''' <summary>
  ''' Methods to access the application configuration file.
  ''' </summary>
  ''' <history>
  ''' 08/06/03, 2.0.1050, Needs testing.
  ''' </history>
  Public NotInheritable Class Config

    ''' <summary>
    ''' Appended to the full executable or assembly path, so Tool.exe maps to Tool.exe.config in the
    ''' same folder.
    ''' </summary>
    Const defaultConfigExtension As String = ".config"

    ''' <summary>
    ''' Private constructor; the class exposes only Shared members.
    ''' </summary>
    Private Sub New()
    End Sub

#Region " SHARED "

#Region " DOCUMENT "

    ''' <summary>
    ''' Returns the configuration document for the current application.
    ''' </summary>
    Public Shared Function XmlDocument() As XmlDocument
      ' Resolves the running executable's path and loads its .config file through the string
      ' overload.
      Return XmlDocument(FilePathName())
    End Function

    ''' <summary>
    ''' Returns the configuration document for the given execution assembly.
    ''' </summary>
    Public Shared Function XmlDocument(ByVal executionAssembly As System.Reflection.Assembly) As XmlDocument
      If executionAssembly Is Nothing Then Throw New ArgumentNullException("executionAssembly")
      ' Builds the path from the assembly location plus the default extension, then loads that
      ' file.
      Return XmlDocument(FilePathName(executionAssembly))
    End Function

    ''' <summary>
    ''' Returns the configuration document for the given configuration file.
    ''' </summary>
    ''' <param name="configFilePathName">Specifies the configuration file name.</param>
    Public Shared Function XmlDocument(ByVal configFilePathName As String) As XmlDocument
      ' A missing file, or a null or empty path for which File.Exists returns False, raises
      ' FileNotFoundException carrying the path.
      If System.IO.File.Exists(configFilePathName) Then
        Dim document As New XmlDocument
        ' Clearing the resolver stops the load from fetching external DTDs or entities that the
        ' file references.
        document.XmlResolver = Nothing
        document.Load(configFilePathName)
        Return document
      Else
        Throw New System.IO.FileNotFoundException("Config file not found.", configFilePathName)
      End If
    End Function

#End Region

#Region " FILE NAME "

    ''' <summary>
    ''' Returns the configuration file name based on the application executable name.
    ''' </summary>
    Public Shared Function FilePathName() As String
      ' Uses the same naming rule as the assembly overloads but starts from
      ' Application.ExecutablePath, the Windows Forms host executable.
      Return Application.ExecutablePath & defaultConfigExtension
    End Function

    ''' <summary>
    ''' Returns the configuration file name based on the application executable name and extension.
    ''' </summary>
    ''' <param name="configFileExtension">Specifies the configuration file extension.</param>
    Public Shared Function FilePathName(ByVal configFileExtension As String) As String
      ' The extension is appended as given, so the caller supplies the leading dot. VB treats
      ' Nothing as an empty string here, which yields the bare executable path.
      Return Application.ExecutablePath & configFileExtension
    End Function

    ''' <summary>
    ''' Returns the configuration file name based on the assembly contained in the application executable name.
    ''' </summary>
    Public Shared Function FilePathName(ByVal executionAssembly As System.Reflection.Assembly) As String
      If executionAssembly Is Nothing Then Throw New ArgumentNullException("executionAssembly")
      Return executionAssembly.Location & defaultConfigExtension
    End Function

    ''' <summary>
    ''' Returns the configuration file name based on the assembly contained in the application executable name.
    ''' and configuration file extension.
    ''' </summary>
    ''' <param name="executionAssembly">Specifies the executable assembly.</param>
    ''' <param name="configFileExtension">Specifies the configuration file extension.
    ''' If null the default extension is used.
    ''' </param>
    Public Shared Function FilePathName(ByVal executionAssembly As System.Reflection.Assembly, _
      ByVal configFileExtension As String) As String
      If executionAssembly Is Nothing Then Throw New ArgumentNullException("executionAssembly")
      ' Only Nothing selects the default extension; an empty string returns the bare assembly
      ' location.
      If configFileExtension Is Nothing Then
        Return executionAssembly.Location & defaultConfigExtension
      Else
        Return executionAssembly.Location & configFileExtension
      End If
    End Function

#End Region

#Region " WRITE "

    ''' <summary>
    ''' Writes a key value to the configuration file.
    ''' </summary>
    ''' <param name="configFilePathName">Specifies the configuration file name.
    ''' </param>
    ''' <param name="configKey">Specifies the configuration key name.</param>
    ''' <param name="configValue">Specified the configuration parameter value.</param>
    ''' <param name="mustExist">True if the key has to exist before writing.</param>
    ''' <returns>True if success or false if failed.</returns>
    Public Shared Function Write(ByVal configFilePathName As String, ByVal configKey As String, ByVal configValue As String, ByVal mustExist As Boolean) As Boolean

      ' Every argument is checked before the file is touched. An empty value string is allowed;
      ' only Nothing is rejected.
      If String.IsNullOrEmpty(configFilePathName) Then Throw New ArgumentNullException("configFilePathName")
      If String.IsNullOrEmpty(configKey) Then Throw New ArgumentNullException("configKey")
      If configValue Is Nothing Then Throw New ArgumentNullException("configValue")

      Dim xmlDoc As New XmlDocument
      Dim isUpdated As Boolean = False
      Dim xmlElem As XmlNode

      ' Loads through XmlDocument, so a missing file throws FileNotFoundException before anything
      ' is changed.
      xmlDoc = Config.XmlDocument(configFilePathName)

      isUpdated = False
      ' Walks the children of configuration/appSettings and updates every add element whose key
      ' attribute equals configKey exactly, so duplicate entries all receive the new value.
      For Each xmlElem In xmlDoc.Item("configuration").Item("appSettings")
        If xmlElem.Name = "add" Then
          If xmlElem.Attributes.GetNamedItem("key").Value = configKey Then
            xmlElem.Attributes.GetNamedItem("value").Value = configValue
            isUpdated = True
          End If
        End If
      Next

      ' Every path either saves the file and returns True or throws; no path returns False.
      If Not isUpdated Then
        If mustExist Then
          ' With mustExist set, an absent key raises ConfigurationException and the file on disk
          ' is left unchanged.
          Throw New ConfigurationException(String.Format(Gopher.CultureInfo, "Config file does not contain key '{0}'", configKey))
        Else
          ' Otherwise a new add element with key and value attributes is appended at the end of
          ' appSettings, and the whole document is written back.
          Dim addElement As XmlElement = xmlDoc.CreateElement("add")
          addElement.SetAttribute("key", configKey)
          addElement.SetAttribute("value", configValue)
          xmlDoc.Item("configuration").Item("appSettings").AppendChild(addElement)
          xmlDoc.Save(configFilePathName)
          Return True
        End If
      Else
        ' The document is saved once after the loop, which covers all matched entries.
        xmlDoc.Save(configFilePathName)
        Return True
      End If

    End Function

    ''' <summary>
    ''' Writes a key value to the configuration file.
    ''' </summary>
    ''' <param name="executionAssembly">Specifies the execution assembly whose file location
    ''' will be used as the configuration file name.
    ''' </param>
    ''' <param name="configKey">Specifies the configuration key name.</param>
    ''' <param name="configValue">Specified the configuration parameter value.</param>
    ''' <param name="mustExist">True if the key has to exist before writing.</param>
    ''' <returns>True if success or false if failed.</returns>
    Public Shared Function Write(ByVal executionAssembly As System.Reflection.Assembly, _
      ByVal configKey As String, ByVal configValue As String, ByVal mustExist As Boolean) As Boolean
      ' Repeats the checks so that a null assembly is reported before FilePathName resolves its
      ' location. Writes to the assembly location plus .config.
      If executionAssembly Is Nothing Then Throw New ArgumentNullException("executionAssembly")
      If String.IsNullOrEmpty(configKey) Then Throw New ArgumentNullException("configKey")
      If configValue Is Nothing Then Throw New ArgumentNullException("configValue")
      Return Write(Config.FilePathName(executionAssembly), configKey, configValue, mustExist)
    End Function

    ''' <summary>
    ''' Writes a key value to the current application configuration file.
    ''' </summary>
    ''' <param name="configKey">Specifies the configuration key name.</param>
    ''' <param name="configValue">Specified the configuration parameter value.</param>
    Public Shared Function Write(ByVal configKey As String, ByVal configValue As String, ByVal mustExist As Boolean) As Boolean
      If String.IsNullOrEmpty(configKey) Then Throw New ArgumentNullException("configKey")
      If configValue Is Nothing Then Throw New ArgumentNullException("configValue")
      ' Targets the running executable's .config file.
      Return Write(Config.FilePathName, configKey, configValue, mustExist)
    End Function

#End Region

#End Region

  End Class

End Namespace

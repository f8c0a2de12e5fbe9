Namespace Product

  ''' <summary>
  ''' Methods to access the application file information.
  ''' </summary>
  ''' <history>
  ''' 08/06/03, 2.0.1050, add functions causing attempting to read running executable path to fail with
  ''' ArgumentException in unparenting mode by the Common Language Runtime.
  ''' </history>
  Public NotInheritable Class File

#Region " METHODS AND PROPERTIES "

    ''' <summary>
    ''' Private constructor; all members are Shared.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Returns the executable name given the executable file name.
    ''' </summary>
    Public Shared Function ExeName(ByVal executablePath As String) As String
      If executablePath Is Nothing Then Throw New ArgumentNullException("executablePath")
      Dim fileInfo As System.IO.FileInfo
      fileInfo = New System.IO.FileInfo(executablePath)
      ' Keeps the text before the first dot of the file name, so My.Tool.exe returns My and
      ' Tool.exe returns Tool. FileInfo.Name has already dropped the directory part.
      Return fileInfo.Name.Split(New Char() {"."c})(0)
    End Function

    ''' <summary>
    ''' Returns the executable name based on the application executable name.
    ''' </summary>
    Public Shared Function ExeName() As String
      Return ExeName(Application.ExecutablePath)
    End Function

    ''' <summary>
    ''' Returns the executable name based on the application executable name.
    ''' </summary>
    Public Shared Function ExeName(ByVal executionAssembly As System.Reflection.Assembly) As String
      If executionAssembly Is Nothing Then Throw New ArgumentNullException("executionAssembly")
      ' Takes the original file name recorded in the version resource rather than the current file
      ' name, so a renamed file still returns its built name, cut at the first dot in the same
      ' way.
      Return VersionInfo(executionAssembly).OriginalFilename.Split(New Char() {"."c})(0)
    End Function

    ''' <summary>
    ''' Returns the caption of the run mode given the executable file name.
    ''' </summary>
    Public Shared Function ExtendedCaption(ByVal executablePathName As String) As String

      If executablePathName Is Nothing Then Throw New ArgumentNullException("executablePathName")

      ' Version here is this namespace's Version class, which reads the product version string
      ' from the file's version resource and splits it into text parts.
      Dim fileVersion As New Version(executablePathName)

      Dim builder As New System.Text.StringBuilder
      builder.Append(ProductName(executablePathName))
      builder.Append(" ")
      builder.Append(fileVersion.ToString)

      ' Only major versions below 1 get a release-stage suffix. Major and Minor are strings, so
      ' non-numeric parts make Convert.ToInt32 throw FormatException.
      If Convert.ToInt32(fileVersion.Major, Gopher.CultureInfo) < 1 Then
        builder.Append(".")
        ' Minor 0 appends alpha, 1 beta, 2 to 8 a release candidate numbered minor minus one, and
        ' any other minor Gold. Product Tool with version 0.3.1234.5678 gives "Tool
        ' 0.3.1234.5678.RC2", while 1.3.1234.5678 gives "Tool 1.3.1234.5678".
        Select Case Convert.ToInt32(fileVersion.Minor, Gopher.CultureInfo)
          Case 0
            builder.Append(Convert.ToChar(945)) ' Alfa
          Case 1
            builder.Append(Convert.ToChar(946)) ' Beta
          Case 2, 3, 4, 5, 6, 7, 8
            builder.Append(String.Format(Gopher.CultureInfo, "RC{0}", Convert.ToInt32(fileVersion.Minor, Gopher.CultureInfo) - 1))
          Case Else
            builder.Append("Gold")
        End Select
      End If

      Return builder.ToString

    End Function

    ''' <summary>
    ''' Returns the caption of the run mode based on the execution file name.
    ''' </summary>
    Public Shared Function ExtendedCaption(ByVal executionAssembly As System.Reflection.Assembly) As String
      If executionAssembly Is Nothing Then Throw New ArgumentNullException("executionAssembly")
      ' Uses the assembly's file location, so the version resource read is that of the assembly's
      ' file.
      Return ExtendedCaption(executionAssembly.Location)
    End Function

    ''' <summary>
    ''' Returns the caption of the run mode based on the application executable name.
    ''' </summary>
    ''' <value>Application Run Mode</value>
    Public Shared Function ExtendedCaption() As String
      Return ExtendedCaption(Application.ExecutablePath)
    End Function

    ''' <summary>
    ''' Returns the version info for the current application.
    ''' </summary>
    ''' <value>The version info for the current application.</value>
    Public Shared Function VersionInfo() As System.Diagnostics.FileVersionInfo
      ' Reads the Win32 version resource of the running executable, not the assembly metadata.
      Return System.Diagnostics.FileVersionInfo.GetVersionInfo(Application.ExecutablePath)
    End Function

    Public Shared Function VersionInfo(ByVal executionAssembly As System.Reflection.Assembly) As System.Diagnostics.FileVersionInfo
      ' A null assembly falls back to the running executable instead of throwing, unlike the other
      ' assembly overloads.
      If executionAssembly Is Nothing Then Return VersionInfo()
      Return System.Diagnostics.FileVersionInfo.GetVersionInfo(executionAssembly.Location)
    End Function

    ''' <summary>
    ''' Returns the manifest resource stream for the current
    ''' application given the resource name.
    ''' </summary>
    Public Shared Function ManifestResourceStream(ByVal resourceName As String, ByVal executionAssembly As System.Reflection.Assembly) As System.IO.Stream
      If executionAssembly Is Nothing Then Throw New ArgumentNullException("executionAssembly")
      If String.IsNullOrEmpty(resourceName) Then Throw New ArgumentNullException("resourceName")
      ' The manifest name joins the assembly simple name directly to resourceName with no
      ' separator, so resourceName must begin with a dot. For example, ".Images.Logo.png" in
      ' assembly Tool gives "Tool.Images.Logo.png". An unmatched name returns Nothing.
      Return executionAssembly.GetManifestResourceStream(String.Format(Gopher.CultureInfo, "{0}{1}", executionAssembly.GetName.Name, resourceName))
    End Function

    ''' <summary>
    ''' Returns the application folder path.
    ''' </summary>
    ''' <value>Application folder path</value>
    Public Shared Function FolderPathName() As String

      Dim fileInfo As New System.IO.FileInfo(Application.ExecutablePath)

      ' FileInfo.Directory gives the containing folder, and FullName returns it without a trailing
      ' separator.
      Return fileInfo.Directory.FullName

    End Function

    ''' <summary>
    ''' Returns the assembly folder path.
    ''' </summary>
    ''' <value>Assembly folder path</value>
    Public Shared Function FolderPathName(ByVal executionAssembly As System.Reflection.Assembly) As String
      If executionAssembly Is Nothing Then Throw New ArgumentNullException("executionAssembly")
      ' Gets the same kind of folder path from the assembly location by string handling.
      Return System.IO.Path.GetDirectoryName(executionAssembly.Location)
    End Function

    ''' <summary>
    ''' Returns the product name based on the application executable name.
    ''' </summary>
    ''' <value>Product Name</value>
    Public Shared Function ProductName() As String
      Return ProductName(Application.ExecutablePath)
    End Function

    ''' <summary>
    ''' Returns the product name given the executable file name.
    ''' </summary>
    Public Shared Function ProductName(ByVal executablePathName As String) As String
      If executablePathName Is Nothing Then Throw New ArgumentNullException("executablePathName")
      ' Product name from the version resource; ExtendedCaption and Registry.SubkeyName build on
      ' it.
      Return System.Diagnostics.FileVersionInfo.GetVersionInfo(executablePathName).ProductName
    End Function

    ''' <summary>
    ''' Returns the title of the current application.
    ''' </summary>
    ''' <value>Application description or document title</value>
    Public Shared Function Title() As String
      ' The file description in the version resource serves as the title.
      Return System.Diagnostics.FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileDescription
    End Function

    ''' <summary>
    ''' Returns the title of the current application.
    ''' </summary>
    ''' <value>Application description or document title</value>
    Public Shared Function Title(ByVal executionAssembly As System.Reflection.Assembly) As String
      If executionAssembly Is Nothing Then Throw New ArgumentNullException("executionAssembly")
      Return VersionInfo(executionAssembly).FileDescription
    End Function

#End Region

  End Class

End Namespace

Imports System.Globalization
Imports System.Security.Principal
Imports System.IO
Imports Microsoft.Win32

Namespace IO
''' <summary>
''' Directory File Naming capabilities.
''' </summary>
Public NotInheritable Class Manager

#Region " CONSTRUCTION and CLEANUP "

    ''' <summary>
    ''' A private constructor for this tierce class to prevent its instantiation.
    ''' </summary>
    ''' <remarks>Use shared methods this class.</remarks>
    Private Sub New()
        MyBase.New()
    End Sub

#End Region

#Region " Folder Manager Functions "

    ''' <summary>
    ''' Create a folder in an application sibling folder.
    ''' </summary>
    Public Shared Function CreateApplicationSiblingFolder(ByVal folderName As String) As String
        ' The parent of the executable's folder: for X\App\bin\Tool.exe this is X\App, so the new
        ' folder is X\App plus folderName, alongside bin.
        Dim parentFolder As String = (New System.IO.FileInfo(System.Windows.Forms.Application.ExecutablePath).Directory.Parent).FullName
        Dim appFolder As New DirectoryInfo(parentFolder)

        If appFolder.Exists Then
            ' CreateSubdirectory returns the folder even when it exists already; an empty string
            ' is returned when the parent or the new folder is not found, which callers test by
            ' length, as ConnectBaseClass.LogWriter does.
            appFolder = appFolder.CreateSubdirectory(folderName)
            If appFolder.Exists Then
                Return appFolder.FullName
            Else
                Return String.Empty
            End If
        Else
            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' Create the folder for the log
    ''' </summary>
    ''' <param name="folderPathName"></param>
    Public Shared Function CreateFolder(ByVal folderPathName As String) As String
        If folderPathName Is Nothing Then
            Return String.Empty
        End If

        ' make sure the path ends as a folder
        If folderPathName.LastIndexOf("\") < folderPathName.Length - 1 Then
            ' A trailing backslash makes FileInfo treat the whole text as a folder, so
            ' "X\Logs\Dev" becomes "X\Logs\Dev\" with Directory "X\Logs\Dev"; an empty string
            ' fails this test and reaches FileInfo, which rejects it with an ArgumentException.
            folderPathName &= "\"
        End If

        Dim fi As FileInfo = New FileInfo(folderPathName)
        If Not fi.Directory.Exists Then
            ' Directory.Create also makes any missing parent folders.
            fi.Directory.Create()
        End If

        ' The directory path comes back without a trailing backslash, so callers add their own
        ' separator.
        Return fi.Directory.ToString
    End Function

    ''' <summary>
    ''' Return the relative path of a folder relative to the APplication sibling of the application executable.
    ''' </summary>
    Public Shared Function GetApplicationSiblingFolderPathName(ByVal folderName As String) As String
        Dim fi As System.IO.FileInfo = New FileInfo(System.Windows.Forms.Application.ExecutablePath)
        ' Gives the same path as CreateApplicationSiblingFolder, but nothing is created or
        ' checked.
        Return fi.Directory.Parent.FullName & "\" & folderName
    End Function

#End Region

#Region " File Manager Functions "

    ''' <summary>
    ''' Returns the file info for the entry or the default file (usually the application).
    ''' </summary>
    ''' <param name="pathName"></param>
    ''' <param name="defaultPathName"></param>
    Public Shared Function GetFileInfo(ByVal pathName As String, ByVal defaultPathName As String) As System.IO.FileInfo
        ' The first non-empty argument wins, falling back to the running executable; the file need
        ' not exist, since FileInfo only describes a path.
        If pathName IsNot Nothing AndAlso pathName.Length > 0 Then
            Return New System.IO.FileInfo(pathName)
        ElseIf defaultPathName IsNot Nothing AndAlso defaultPathName.Length > 0 Then
            Return New System.IO.FileInfo(defaultPathName)
        Else
            Return New System.IO.FileInfo(System.Windows.Forms.Application.ExecutablePath)
        End If
    End Function

    ''' <summary>
    ''' Returns the file title.
    ''' </summary>
    ''' <param name="pathName"></param>
    Public Shared Function GetFileTitle(ByVal pathName As String) As String

        If pathName IsNot Nothing AndAlso pathName.Length > 0 Then
            ' Strips the folder and the last extension: "X\data.v2.csv" gives "data.v2".
            Return Path.GetFileNameWithoutExtension(pathName)
        Else
            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' Returns the next available file path name.
    ''' </summary>
    ''' <param name="pathName"></param>
    Public Shared Function GetNextFilePathName(ByVal pathName As String) As String
        ' "D" formats the counter as plain digits with no padding.
        Return GetNextFilePathName(pathName, "D")
    End Function

    ''' <summary>
    ''' Returns the next available file title format is a fleXXXXXX.log.
    ''' </summary>
    ''' <param name="pathName"></param>
    ''' <param name="fileCountFormat"></param>
    Public Shared Function GetNextFilePathName(ByVal pathName As String, ByVal fileCountFormat As String) As String

        ' check that we have a file plan name
        If pathName Is Nothing OrElse pathName.Length = 0 Then
            Return String.Empty
        End If

        Dim counter As Int64
        ' The template is built from the original name: "X\data.csv" with format "D3" becomes
        ' "X\data{0:D3}.csv".
        Dim format As String = System.IO.Directory.GetParent(pathName).ToString & "\" & _
            Path.GetFileNameWithoutExtension(pathName) & "{0:" & fileCountFormat & "}" & _
            Path.GetExtension(pathName)
        ' A path that does not exist is returned unchanged; otherwise counters 1, 2 and so on are
        ' tried, giving "X\data001.csv", "X\data002.csv" and so on, until a name that does not
        ' exist is found.
        Do While System.IO.File.Exists(pathName)
            counter += 1
            pathName = String.Format(Gopher.CultureInfo, format, counter)
        Loop

        Return pathName

    End Function

    ''' <summary>
    ''' Returns true if file exists.
    ''' </summary>
    ''' <param name="pathName">The file path name.</param>
    Public Shared Function FileExists(ByVal pathName As String) As Boolean
        ' Empty or Nothing paths give False instead of reaching File.Exists.
        If pathName IsNot Nothing AndAlso pathName.Length > 0 Then
            Return System.IO.File.Exists(pathName)
        Else
            Return False
        End If
    End Function

#End Region

#Region " Directory Manager Functions "

    ''' <summary>
    ''' Returns true if folder exists.
    ''' </summary>
    ''' <param name="folderPathName">The folder name.</param>
    Public Shared Function FolderExists(ByVal folderPathName As String) As Boolean
        ' Empty or Nothing paths give False instead of reaching Directory.Exists.
        If folderPathName IsNot Nothing AndAlso folderPathName.Length > 0 Then
            Return System.IO.Directory.Exists(folderPathName)
        Else
            Return False
        End If
    End Function

#End Region

End Class
End Namespace

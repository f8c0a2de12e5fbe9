' Stand-in for the Windows kernel32 profile functions (GetPrivateProfileString and its kin), which
' Mono does not have. Compiled into mellarex.Configuration; keeps the Windows behaviour that
' IniSettings.Scriber relies on: sections and keys match without regard to case, values are
' trimmed, a write creates the file, a Nothing value deletes the key, a Nothing key deletes the
' section, and section buffers hold null-separated lines ending in a second null.
' The win.ini forms use a win.ini file in the user's application data folder.

Imports System.Collections.Generic
Imports System.IO

Friend NotInheritable Class SafeNativeMethods

    Private Sub New()
    End Sub

    Private Shared ReadOnly Property winIniPathName() As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "win.ini")
        End Get
    End Property

    ''' <summary>Reads the file as its section names in order, each with its lines.</summary>
    Private Shared Function load(ByVal filePathName As String, ByRef names As List(Of String)) As List(Of List(Of String))
        names = New List(Of String)
        Dim sections As New List(Of List(Of String))
        If Not File.Exists(filePathName) Then Return sections
        Dim lines As List(Of String) = Nothing
        ' This stub drops lines before the first section header and blank lines, and save rewrites
        ' the whole file from what was loaded, so any write loses them. The Windows functions
        ' change only the affected entry and keep the rest of the file as it was.
        For Each line As String In File.ReadAllLines(filePathName)
            Dim trimmed As String = line.Trim
            If trimmed.StartsWith("[", StringComparison.Ordinal) AndAlso trimmed.EndsWith("]", StringComparison.Ordinal) Then
                names.Add(trimmed.Substring(1, trimmed.Length - 2).Trim)
                lines = New List(Of String)
                sections.Add(lines)
            ElseIf lines IsNot Nothing AndAlso trimmed.Length > 0 Then
                lines.Add(trimmed)
            End If
        Next
        Return sections
    End Function

    Private Shared Function save(ByVal filePathName As String, ByVal names As List(Of String), ByVal sections As List(Of List(Of String))) As Boolean
        Try
            Dim text As New System.Text.StringBuilder
            For i As Integer = 0 To names.Count - 1
                text.AppendFormat("[{0}]{1}", names(i), Environment.NewLine)
                For Each line As String In sections(i)
                    text.AppendLine(line)
                Next
            Next
            File.WriteAllText(filePathName, text.ToString)
            Return True
        Catch ex As IOException
            Return False
        Catch ex As UnauthorizedAccessException
            Return False
        End Try
    End Function

    Private Shared Function indexOf(ByVal names As List(Of String), ByVal name As String) As Integer
        Return names.FindIndex(Function(n) String.Equals(n, name.Trim, StringComparison.OrdinalIgnoreCase))
    End Function

    Private Shared Function keyOf(ByVal line As String) As String
        Dim at As Integer = line.IndexOf("="c)
        Return If(at < 0, line, line.Substring(0, at)).Trim
    End Function

    ''' <summary>Copies the text into the buffer, cut to size less one for the null.</summary>
    Private Shared Function copy(ByVal text As String, ByVal buffer As System.Text.StringBuilder, ByVal size As Integer) As Integer
        If text.Length > size - 1 Then text = text.Substring(0, Math.Max(0, size - 1))
        buffer.Length = 0
        buffer.Append(text)
        Return text.Length
    End Function

    ''' <summary>Copies the lines into the buffer, each ending in a null, then one more null.</summary>
    Private Shared Function copy(ByVal lines As IEnumerable(Of String), ByVal buffer As Byte(), ByVal size As Integer) As Integer
        Dim count As Integer = 0
        For Each line As String In lines
            If count + line.Length + 2 > size Then Exit For
            System.Text.Encoding.Default.GetBytes(line, 0, line.Length, buffer, count)
            count += line.Length
            buffer(count) = 0
            count += 1
        Next
        buffer(count) = 0
        Return count
    End Function

    Private Shared Function splitLines(ByVal value As String) As List(Of String)
        Dim lines As New List(Of String)
        For Each line As String In value.Split(ControlChars.NullChar)
            If line.Length = 0 Then Exit For
            lines.Add(line.Trim)
        Next
        Return lines
    End Function

    ''' <summary>
    ''' Unlike Windows, a Nothing section or key name does not return the list of section or key
    ''' names. Here name.Trim or keyName.Trim throws once the file has a section, or once the found
    ''' section has a line.
    ''' </summary>
    Friend Shared Function GetPrivateProfileString(ByVal sectionName As String, ByVal keyName As String, ByVal defaultValue As String, _
                                                  ByVal returnedString As System.Text.StringBuilder, ByVal size As Integer, ByVal filePathName As String) As Integer
        Dim names As List(Of String) = Nothing
        Dim sections As List(Of List(Of String)) = load(filePathName, names)
        Dim index As Integer = indexOf(names, sectionName)
        If index >= 0 Then
            For Each line As String In sections(index)
                If String.Equals(keyOf(line), keyName.Trim, StringComparison.OrdinalIgnoreCase) Then
                    Dim value As String = line.Substring(line.IndexOf("="c) + 1).Trim
                    If value.Length > 1 AndAlso value.StartsWith("""", StringComparison.Ordinal) AndAlso value.EndsWith("""", StringComparison.Ordinal) Then
                        value = value.Substring(1, value.Length - 2)
                    End If
                    Return copy(value, returnedString, size)
                End If
            Next
        End If
        Return copy(If(defaultValue, String.Empty).TrimEnd, returnedString, size)
    End Function

    Friend Shared Function GetProfileString(ByVal sectionName As String, ByVal keyName As String, ByVal defaultValue As String, _
                                           ByVal returnedString As System.Text.StringBuilder, ByVal size As Integer) As Integer
        Return GetPrivateProfileString(sectionName, keyName, defaultValue, returnedString, size, winIniPathName)
    End Function

    ''' <summary>Returns the whole number at the start of the value, or the default.</summary>
    Friend Shared Function GetPrivateProfileInt(ByVal sectionName As String, ByVal keyName As String, ByVal defaultValue As Integer, ByVal filePathName As String) As Integer
        Dim buffer As New System.Text.StringBuilder(256)
        If GetPrivateProfileString(sectionName, keyName, String.Empty, buffer, 256, filePathName) = 0 Then Return defaultValue
        Dim digits As String = System.Text.RegularExpressions.Regex.Match(buffer.ToString, "^[-+]?\d*").Value
        Dim value As Integer
        Return If(Integer.TryParse(digits, value), value, 0)
    End Function

    Friend Shared Function GetPrivateProfileSection(ByVal sectionName As String, ByVal returnedString As Byte(), ByVal size As Integer, ByVal filePathName As String) As Integer
        Dim names As List(Of String) = Nothing
        Dim sections As List(Of List(Of String)) = load(filePathName, names)
        Dim index As Integer = indexOf(names, sectionName)
        Return copy(If(index < 0, New List(Of String), sections(index)), returnedString, size)
    End Function

    Friend Shared Function GetProfileSection(ByVal sectionName As String, ByVal returnedString As Byte(), ByVal size As Integer) As Integer
        Return GetPrivateProfileSection(sectionName, returnedString, size, winIniPathName)
    End Function

    Friend Shared Function GetPrivateProfileSectionNames(ByVal returnedString As Byte(), ByVal size As Integer, ByVal filePathName As String) As Integer
        Dim names As List(Of String) = Nothing
        load(filePathName, names)
        Return copy(names, returnedString, size)
    End Function

    Friend Shared Function WritePrivateProfileString(ByVal sectionName As String, ByVal keyName As String, ByVal value As String, ByVal filePathName As String) As Boolean
        Dim names As List(Of String) = Nothing
        Dim sections As List(Of List(Of String)) = load(filePathName, names)
        Dim index As Integer = indexOf(names, sectionName)
        If keyName Is Nothing Then
            If index >= 0 Then
                names.RemoveAt(index)
                sections.RemoveAt(index)
            End If
            Return save(filePathName, names, sections)
        End If
        If index < 0 Then
            If value Is Nothing Then Return True
            names.Add(sectionName)
            sections.Add(New List(Of String))
            index = names.Count - 1
        End If
        Dim lines As List(Of String) = sections(index)
        Dim at As Integer = lines.FindIndex(Function(line) String.Equals(keyOf(line), keyName.Trim, StringComparison.OrdinalIgnoreCase))
        If value Is Nothing Then
            If at >= 0 Then lines.RemoveAt(at)
        ElseIf at >= 0 Then
            lines(at) = keyName.Trim & "=" & value
        Else
            lines.Add(keyName.Trim & "=" & value)
        End If
        Return save(filePathName, names, sections)
    End Function

    Friend Shared Function WriteProfileString(ByVal sectionName As String, ByVal keyName As String, ByVal value As String) As Boolean
        Return WritePrivateProfileString(sectionName, keyName, value, winIniPathName)
    End Function

    Friend Shared Function WritePrivateProfileSection(ByVal sectionName As String, ByVal value As String, ByVal filePathName As String) As Boolean
        Dim names As List(Of String) = Nothing
        Dim sections As List(Of List(Of String)) = load(filePathName, names)
        Dim index As Integer = indexOf(names, sectionName)
        If index < 0 Then
            names.Add(sectionName)
            sections.Add(splitLines(value))
        Else
            sections(index) = splitLines(value)
        End If
        Return save(filePathName, names, sections)
    End Function

    Friend Shared Function WritePrivateProfileSection(ByVal sectionName As String, ByVal value As Byte(), ByVal filePathName As String) As Boolean
        Return WritePrivateProfileSection(sectionName, System.Text.Encoding.Default.GetString(value), filePathName)
    End Function

    Friend Shared Function WriteProfileSection(ByVal sectionName As String, ByVal value As String) As Boolean
        Return WritePrivateProfileSection(sectionName, value, winIniPathName)
    End Function

    Friend Shared Function WriteProfileSection(ByVal sectionName As String, ByVal value As Byte()) As Boolean
        Return WritePrivateProfileSection(sectionName, value, winIniPathName)
    End Function

End Class

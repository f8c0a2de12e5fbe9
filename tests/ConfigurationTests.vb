' Round-trips settings through the INI scriber and the preferences scriber, each test on its own
' fresh temporary file name. The INI tests use the shared Read, Write and section members, then an
' instance bound to one file and section for storing a list. The preferences test writes with one
' scriber, disposes it and reads back with a second, once for each serialization mode the theory
' supplies.
Imports System.Collections.Specialized
Imports IniScriber = mellarex.Configuration.IniSettings.Scriber
Imports PreferencesScriber = mellarex.Configuration.UserPreferences.Scriber

Public Class ConfigurationTests

    Private Shared Function tempFile(ByVal extension As String) As String
        ' The "N" format gives 32 hex digits with no hyphens, so each call names a different file;
        ' the file itself is not created here.
        Return System.IO.Path.Combine(System.IO.Path.GetTempPath, Guid.NewGuid.ToString("N") & extension)
    End Function

    <Fact>
    Public Sub IniSettingIsWrittenReadBackAndDeleted()
        Dim file As String = tempFile(".ini")
        Assert.True(IniScriber.Write(file, "Station", "Number", "12"))
        Assert.True(IniScriber.Write(file, "Station", "Color", CObj(Color.Red)))
        ' Section and key are given in a different case from how they were written, so this relies
        ' on lookups ignoring case.
        Assert.Equal("12", IniScriber.Read(file, "STATION", "number", "none"))
        Assert.Equal(Color.Red, IniScriber.Read(file, "Station", "Color", CObj(Color.Blue)))
        ' The third argument is a Type rather than a default, and the stored text "12" comes back
        ' as the Integer 12.
        Assert.Equal(12, IniScriber.Read(file, "Station", "Number", GetType(Integer)))
        ' a Nothing value deletes the key; an empty section replaces all of its keys
        IniScriber.Write(file, "Station", "Number", CType(Nothing, String))
        Assert.Equal("none", IniScriber.Read(file, "Station", "Number", "none"))
        ' With Number deleted only Color is left, hence one entry.
        Assert.Equal(1, IniScriber.ReadSection(file, "Station").Count)
        IniScriber.WriteSection(file, "Station", New StringCollection)
        Assert.Equal(0, IniScriber.ReadSection(file, "Station").Count)
    End Sub

    <Fact>
    Public Sub IniSectionAndListAreWrittenAndReadBack()
        Dim file As String = tempFile(".ini")
        Dim items As New StringCollection
        items.AddRange(New String() {"a=1", "b = 2 "})
        Assert.True(IniScriber.WriteSection(file, "First", items))
        IniScriber.Write(file, "Second", "c", "3")
        ' The trailing space of "b = 2 " is gone on read-back, and the section is found under its
        ' lower-case name.
        Assert.Equal(New String() {"a=1", "b = 2"}, IniScriber.ReadSection(file, "first").Cast(Of String).ToArray)
        Assert.Equal("2", IniScriber.Read(file, "First", "B", String.Empty))
        Assert.Equal(New String() {"First", "Second"}, IniScriber.ReadSectionNames(file).Cast(Of String).ToArray)

        Dim scriber As New IniScriber(file)
        scriber.SectionName = "Recent"
        scriber.SettingName = "File"
        scriber.SettingType = GetType(String)
        Dim files As New StringCollection
        files.AddRange(New String() {"x.sre", "y.sre", "z.sre"})
        scriber.WriteList(files)
        files.RemoveAt(2)
        ' Writing the two-item list over the three-item one must leave no stale third entry, as
        ' ReadList then shows.
        Assert.True(scriber.WriteList(files))
        Assert.Equal(New String() {"x.sre", "y.sre"}, scriber.ReadList.Cast(Of String).ToArray)
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub UserPreferenceIsSavedAndReadBack(ByVal useSoap As Boolean)
        Dim file As String = tempFile(".config")
        Using scriber As New PreferencesScriber(file)
            scriber.UseSoap = useSoap
            scriber.ReadAll()
            scriber.Key = "Size"
            scriber.Value = New Size(10, 20)
            scriber.Key = "Simulate"
            scriber.Value = True
            Assert.True(scriber.WriteAll())
        End Using
        Using scriber As New PreferencesScriber(file)
            scriber.UseSoap = useSoap
            scriber.ReadAll()
            scriber.Key = "Size"
            ' DefaultValue is set after Key; the Missing key below shows it is what Value returns
            ' for a key the file lacks.
            scriber.DefaultValue = Size.Empty
            Assert.Equal(New Size(10, 20), scriber.Value)
            scriber.Key = "Simulate"
            scriber.DefaultValue = False
            Assert.Equal(True, scriber.Value)
            scriber.Key = "Missing"
            scriber.DefaultValue = 7
            Assert.Equal(7, scriber.Value)
        End Using
        ' without a file name the preferences keep clear of the executable's XML .config
        Using scriber As New PreferencesScriber()
            Assert.True(IO.File.Exists(Application.ExecutablePath & ".config"))
            Assert.True(scriber.ReadAll())
        End Using
    End Sub

End Class

' Tests for the support library: the log writer's file output, the exception detail text, and
' whether the forms and connector can be built and disposed.
Imports mellarex.Support

Public Class SupportTests

    <Fact>
    Public Sub LogLineIsWrittenUnderItsCategory()
        Dim writer As New IO.LogWriter(New Diagnostics.TraceSwitch("test", "test", "Verbose"))
        ' A unique prefix keeps each run on its own log file.
        writer.FileTitlePrefix = "test" & Guid.NewGuid.ToString("N")
        writer.WriteWarningLine("pressure too high")
        writer.WriteLine(IO.Category.None, "dropped")
        Dim lines() As String = System.IO.File.ReadAllLines(writer.FilePathName)
        ' Deleting before the asserts means a failed assert leaves no file behind.
        System.IO.File.Delete(writer.FilePathName)
        ' Three lines ending with the warning means the None-category line must not appear after
        ' it.
        Assert.Equal(3, lines.Length)
        Assert.EndsWith("Warning, pressure too high", lines(2))
    End Sub

    <Fact>
    Public Sub ExceptionDisplayListsTheMessagesOfTheChain()
        Dim text As String = Exceptions.ExceptionDisplay.BuildDetails(New BaseException("outer", New InvalidOperationException("inner")))
        Assert.Contains("BaseException: outer", text)
        Assert.Contains("InvalidOperationException: inner", text)
    End Sub

    <Fact>
    Public Sub FormsWithResourcesOpen()
        ' Using disposes all three objects even when the assert fails.
        Using about As New WinForms.About, splash As New WinForms.Splash, connector As New IO.SelectorConnector
            Assert.NotNull(about.Icon)
        End Using
    End Sub

End Class

Public Class Module1Tests
    Private ReadOnly home As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    ' Runs the built helper under mono as its own process on this test's HOME and returns
    ' the value it left, read from Mono's registry files (a key opened here would be cached).
    Private Function RunHelper(commandLine As String) As String
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ThumbsRemHelper.exe") & """ " & commandLine) With {.UseShellExecute = False}
        info.EnvironmentVariables("HOME") = home
        Using helper As Process = Process.Start(info)
            helper.WaitForExit()
            Assert.Equal(0, helper.ExitCode)
        End Using
        Dim values As String = Path.Combine(home, ".mono/registry/CurrentUser/software/policies/microsoft/windows/explorer/values.xml")
        If Not File.Exists(values) Then Return Nothing
        Return XDocument.Load(values).Root.Element("value").Value
    End Function

    <Fact>
    Public Sub W8UpdateTogglesTheValueAndOtherCommandLinesLeaveIt()
        Directory.CreateDirectory(home)
        Assert.Equal("1", RunHelper("-w8update"))
        Assert.Equal("0", RunHelper("-w8update"))
        Assert.Equal("0", RunHelper("-W8UPDATE"))
        Assert.Equal("1", RunHelper("-w8update"))
    End Sub
End Class

Public Class StartTests

    Private ReadOnly NoSettings As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    ' Starts PhotoWizz as the README does, from the folder that the build of stubs/ fills, with no
    ' settings, so that the first instance waits at "The destination folder has not been set".
    Private Function Start() As Process
        Dim folder = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "bin", "Debug", "net48"))
        Dim info As New ProcessStartInfo(Path.Combine(folder, "PhotoWizz"), "PhotoWizz.exe") With {.WorkingDirectory = folder, .UseShellExecute = False}
        info.EnvironmentVariables("XDG_DATA_HOME") = NoSettings
        Return Process.Start(info)
    End Function

    <Fact>
    Public Sub ASecondStartQuitsWhileTheFirstRuns()
        Dim first = Start()
        Try
            Threading.Thread.Sleep(8000)
            Dim second = Start()
            Assert.True(second.WaitForExit(20000))
            Assert.False(first.HasExited)
        Finally
            first.Kill()
        End Try
    End Sub
End Class

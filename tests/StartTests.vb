Public Class StartTests

    ' Starts PhotoWizz as the README does, from the folder that the build of stubs/ fills.
    Private Function Start() As Process
        Dim folder = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "bin", "Debug", "net48"))
        Return Process.Start(New ProcessStartInfo(Path.Combine(folder, "PhotoWizz"), "PhotoWizz.exe") With {.WorkingDirectory = folder, .UseShellExecute = False})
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

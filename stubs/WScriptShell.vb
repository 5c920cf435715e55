' Stand-in for the Windows Script Host's WScript.Shell object, which CreateObject finds by its
' ProgId when this dll lies beside PhotoWizz.exe. Run starts a command line as Windows would.
<Runtime.InteropServices.ProgId("WScript.Shell")>
Public Class WScriptShell

    ' The command is a program, quoted when it holds spaces, followed by its arguments.
    Public Function Run(ByVal command As String, Optional ByVal windowStyle As Integer = 1, Optional ByVal waitOnReturn As Boolean = False) As Integer
        command = command.Trim()
        Dim split As Integer = If(command.StartsWith(Chr(34)), command.IndexOf(Chr(34), 1) + 1, command.IndexOf(" "))
        If split < 0 Then split = command.Length
        ' The window style has no meaning for a program started here.
        Dim started As Process = Process.Start(New ProcessStartInfo(command.Substring(0, split).Trim(Chr(34)), command.Substring(split).Trim()) With {.UseShellExecute = False})
        If waitOnReturn Then
            started.WaitForExit()
            Return started.ExitCode
        End If
        Return 0
    End Function
End Class

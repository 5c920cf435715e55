' Stand-in for the Windows Script Host's WScript.Shell object, which CreateObject finds by its
' ProgId when this dll lies beside PhotoWizz.exe. Run starts a command line as Windows would.
<Runtime.InteropServices.ProgId("WScript.Shell")>
Public Class WScriptShell

    ' The command is a program, quoted when it holds spaces, followed by its arguments.
    Public Function Run(ByVal command As String, Optional ByVal windowStyle As Integer = 1, Optional ByVal waitOnReturn As Boolean = False) As Integer
        Dim program As String
        Dim arguments As String = ""
        command = command.Trim()
        If command.StartsWith(Chr(34)) Then
            program = command.Substring(1, command.IndexOf(Chr(34), 1) - 1)
            arguments = command.Substring(program.Length + 2).Trim()
        ElseIf command.Contains(" ") Then
            program = command.Substring(0, command.IndexOf(" "))
            arguments = command.Substring(program.Length + 1).Trim()
        Else
            program = command
        End If
        Dim started As Process = Process.Start(New ProcessStartInfo(program, arguments) With {.UseShellExecute = False, .WindowStyle = If(windowStyle = 0, ProcessWindowStyle.Hidden, ProcessWindowStyle.Normal)})
        If waitOnReturn Then
            started.WaitForExit()
            Return started.ExitCode
        End If
        Return 0
    End Function
End Class

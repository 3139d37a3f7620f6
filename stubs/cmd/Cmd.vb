' Stand-in for Windows' cmd.exe: "cmd.exe /C <program> <arguments>" runs the program, found on PATH
' with ".exe" added as Windows does, on the same output, and then ends with its exit code. With /K
' the shell stays open after the program, as Windows' does, until it is ended: no further command
' comes to it here.
Module Cmd

    Function Main(ByVal args() As String) As Integer
        Dim Program As String = args(1)
        If Path.GetExtension(Program) = "" Then
            Program &= ".exe"
        End If
        Dim Arguments As New List(Of String)
        For Each Argument As String In args.Skip(2)
            Arguments.Add(If(Argument.Contains(" "), Chr(34) & Argument & Chr(34), Argument))
        Next
        Dim Command As Process = Process.Start(New ProcessStartInfo(Program, String.Join(" ", Arguments)) With {.UseShellExecute = False})
        Command.WaitForExit()
        If args(0).ToUpperInvariant() = "/K" Then
            Threading.Thread.Sleep(Threading.Timeout.Infinite)
        End If
        Return Command.ExitCode
    End Function
End Module

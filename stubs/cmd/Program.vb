' Stand-in for Windows' cmd.exe: "cmd.exe /c <command>" runs the command, waits, and exits with its exit code.
Module Program
    Function Main(args As String()) As Integer
        If args.Length < 2 OrElse Not args(0).Equals("/c", StringComparison.OrdinalIgnoreCase) Then
            Console.Error.WriteLine("Usage: cmd /c <command>")
            Return 1
        End If
        Dim rest = args.Skip(2).Select(Function(a) If(a.Contains(" "), """" & a & """", a))
        Dim proc As Process = Process.Start(New ProcessStartInfo(args(1), String.Join(" ", rest)) With {.UseShellExecute = False})
        proc.WaitForExit()
        Return proc.ExitCode
    End Function
End Module

' Plain stand-in of the Windows command processor: "cmd.exe /C program [arguments]" runs the program, looked up as
' cmd does (the working folder, then each PATH folder; the name as given or with .exe), with the same standard
' output, and ends with its exit code.
Imports System.Diagnostics
Imports System.IO

Namespace Cmd

    Module Program
        Function Main(args As String()) As Integer
            If args.Length < 2 OrElse Not args(0).Equals("/C", StringComparison.OrdinalIgnoreCase) Then
                Console.Error.WriteLine("usage: cmd.exe /C program [arguments]")
                Return 1
            End If
            Dim name = args(1)
            Dim folders = {Environment.CurrentDirectory}.Concat(If(Environment.GetEnvironmentVariable("PATH"), "").Split(Path.PathSeparator))
            Dim program = folders.Where(Function(f) f <> "").SelectMany(Function(f) {Path.Combine(f, name), Path.Combine(f, name & ".exe")}).FirstOrDefault(AddressOf File.Exists)
            If program Is Nothing Then
                Console.Error.WriteLine("'" & name & "' is not recognized as an internal or external command, operable program or batch file.")
                Return 1
            End If
            Dim start As New ProcessStartInfo(program, String.Join(" ", args.Skip(2))) With {.UseShellExecute = False}
            Using p = Process.Start(start)
                p.WaitForExit()
                Return p.ExitCode
            End Using
        End Function
    End Module

End Namespace

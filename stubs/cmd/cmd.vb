' Stand-in for Windows' cmd.exe, for the one use the program makes of it: "cmd.exe /c osmconvert.exe <args> >file".
' The command after /c runs with the program of that name without ".exe" (Debian's osmconvert), backslashes in its
' arguments taken as "/"; an argument ">file" sends its standard output to that file. Exits with the command's code.
Module Cmd

    Function Main(ByVal args As String()) As Integer
        If args.Length < 2 OrElse args(0).ToLower() <> "/c" Then Return 1
        Dim program As String = args(1)
        If program.ToLower().EndsWith(".exe") Then program = program.Substring(0, program.Length - 4)
        Dim arguments As New List(Of String)
        Dim outputFile As String = Nothing
        For i As Integer = 2 To args.Length - 1
            Dim arg As String = args(i).Replace("\"c, "/"c)
            If arg = ">" AndAlso i < args.Length - 1 Then
                outputFile = args(i + 1).Replace("\"c, "/"c)
                Exit For
            ElseIf arg.StartsWith(">") Then
                outputFile = arg.Substring(1)
            Else
                arguments.Add("""" & arg & """")
            End If
        Next

        Dim info As New ProcessStartInfo(program, String.Join(" ", arguments))
        info.UseShellExecute = False
        info.RedirectStandardOutput = outputFile IsNot Nothing
        Using child As Process = Process.Start(info)
            If outputFile IsNot Nothing Then
                Using output As FileStream = File.Create(outputFile)
                    child.StandardOutput.BaseStream.CopyTo(output)
                End Using
            End If
            child.WaitForExit()
            Return child.ExitCode
        End Using
    End Function

End Module

' Plain stand-in for Windows' command interpreter (cmd.exe): "cmd /c archivo.bat" runs the lines that norraNix's key and certificate handlers write (@echo off, cd\, cd "<carpeta>", one command) with this machine's programs (Debian's openssl).
Module Programa

    ''' <summary>
    ''' Runs each line of the batch file in turn and ends with the exit code of the last command, as cmd does. A cd line
    ''' changes the current folder ("\" is the root, "\" separates folders); any other line starts its program, found on the
    ''' PATH, with the rest of the line as its arguments, in the current folder and with this process' environment.
    ''' </summary>
    Function Main(Argumentos As String()) As Integer
        Dim Codigo = 0
        For Each Linea In File.ReadAllLines(Argumentos(1).Replace("\"c, "/"c))
            Linea = Linea.Trim().TrimStart("@"c)
            Dim Orden = Linea.Split(" "c)(0).ToLowerInvariant()
            If Linea = "" OrElse Linea.ToLowerInvariant() = "echo off" Then Continue For
            If Orden = "cd" OrElse Orden.StartsWith("cd\") Then
                Directory.SetCurrentDirectory(Linea.Substring(2).Trim().Trim(""""c).Replace("\"c, "/"c))
            Else
                Using Proceso = Process.Start(New ProcessStartInfo(Orden, Linea.Substring(Orden.Length).Trim()) With {.UseShellExecute = False})
                    Proceso.WaitForExit()
                    Codigo = Proceso.ExitCode
                End Using
            End If
        Next
        Return Codigo
    End Function
End Module

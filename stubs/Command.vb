' Stand-in for Microsoft.VisualBasic's Command(), compiled into src/GarleVik.vbproj. Mono's runtime
' rebuilds the text from the parsed arguments and quotes an empty one, so the association's command
' line `"<exe>" "file" ` came back as `"file" ""`. This returns the command line after the program's
' name as it was given, as Command() does on Windows.
Namespace Global.Microsoft.VisualBasic
    Friend Module CommandLine
        Friend Function Command() As String
            Dim line = Environment.CommandLine
            Dim program = Environment.GetCommandLineArgs()(0)
            If line.StartsWith("""") Then program = """" & program & """"
            line = line.Substring(Math.Min(line.Length, program.Length))
            Return If(line.StartsWith(" "), line.Substring(1), line)
        End Function
    End Module
End Namespace

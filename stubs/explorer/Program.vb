' STAND-IN for explorer.exe, Windows' file manager, which Help > Find log file runs as
' explorer.exe "/select,<log file>". It reports the file that it was asked to show, and whether
' that file is there.
Module Program

    Function Main(ByVal Args() As String) As Integer
        Dim Target As String = String.Join(" ", Args)
        If Target.StartsWith("/select,") Then Target = Target.Substring(8)
        Target = Target.Replace("\", "/")
        If System.IO.File.Exists(Target) Then
            Console.WriteLine("explorer: showing " & Target)
            Return 0
        End If
        Console.WriteLine("explorer: not found: " & Target)
        Return 1
    End Function

End Module

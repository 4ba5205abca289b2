' STAND-IN for 7za.exe, the 7-Zip command line that MobileHelp.EPUBCreateZipFile runs twice: "a" to
' put the mimetype file into a new zip archive, stored, then "u" to add the rest of the ePUB folder.
' The program relies on the second call appending to the archive, so that mimetype stays the first
' entry. Debian's 7za sorts the entries by name on every update, so this stand-in hands the work on
' to Info-ZIP's zip (Debian package zip), which appends. It takes the 7-Zip switches that the program
' gives (-tzip, -mx<level>, -mtc=off, -x!<name>), turns the Windows-form paths into this machine's
' form, and returns zip's exit code.
Module Program

    Function Main(ByVal Args() As String) As Integer
        Dim Switches As New List(Of String)
        Dim Exclusions As String = ""
        Dim Names As New List(Of String)
        For Each Arg As String In Args.Skip(1)
            Arg = Arg.Replace("\", "/")
            If Arg.StartsWith("-mx") Then
                Switches.Add("-" & Arg.Substring(3))
            ElseIf Arg = "-mtc=off" Then
                Switches.Add("-X")
            ElseIf Arg.StartsWith("-x!") Then
                Exclusions = Exclusions & " """ & Arg.Substring(3) & """"
            ElseIf Not Arg.StartsWith("-") Then
                Names.Add(Arg)
            End If
        Next
        If Names.Count < 2 Then
            Console.Error.WriteLine("Usage: 7za a|u [switches] <archive> <files>")
            Return 7
        End If

        ' Each file is added from its own folder, so the archive holds it by its name there; a
        ' folder's "*" adds everything below that folder.
        Dim Archive As String = System.IO.Path.GetFullPath(Names(0))
        Dim ExitCode As Integer = 0
        For Each Name As String In Names.Skip(1)
            Dim Entry As String = """" & System.IO.Path.GetFileName(Name) & """"
            If Entry = """*""" Then Entry = "-r ."
            Dim Arguments As String = "-q " & String.Join(" ", Switches) & " """ & Archive & """ " & Entry
            If Exclusions <> "" Then Arguments = Arguments & " -x" & Exclusions
            Dim StartInfo As New ProcessStartInfo("/usr/bin/zip", Arguments)
            StartInfo.WorkingDirectory = System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(Name))
            StartInfo.UseShellExecute = False
            Dim Zip As Process = Process.Start(StartInfo)
            Zip.WaitForExit()
            If Zip.ExitCode <> 0 Then ExitCode = Zip.ExitCode
        Next
        Return ExitCode
    End Function

End Module

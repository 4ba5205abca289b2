' STAND-IN for gettoc.exe, the helper that turns a publish folder's toc.json into the TOC file that
' MobileHelp.LoadTOCCSV reads. It reads a plain toc.json: an array of entries, each with a title,
' an href and optional children (an array of the same). It writes one line per entry, in book
' order, its fields joined by Chr(30): code (from 1), level (1 at the top), "Yes" when the entry
' has children, the parent's code (0 at the top), href and title.
' Usage: gettoc.exe --file="<folder>\toc.json" --output="<folder>\toc.toc" (Windows-form paths).
Module Program

    Function Main(ByVal Args() As String) As Integer
        Dim JsonFile As String = "", OutputFile As String = ""
        For Each Arg As String In Args
            If Arg.StartsWith("--file=") Then JsonFile = LocalPath(Arg.Substring(7))
            If Arg.StartsWith("--output=") Then OutputFile = LocalPath(Arg.Substring(9))
        Next
        If JsonFile = "" Or OutputFile = "" Then
            Console.Error.WriteLine("Usage: gettoc --file=<toc.json> --output=<toc file>")
            Return 1
        End If

        Dim Entries As Object = New System.Web.Script.Serialization.JavaScriptSerializer().DeserializeObject(System.IO.File.ReadAllText(JsonFile))
        Dim Lines As New List(Of String)
        AddEntries(Entries, 1, 0, Lines)
        System.IO.File.WriteAllLines(OutputFile, Lines)
        Return 0
    End Function

    Private Function LocalPath(ByVal WindowsPath As String) As String
        Return WindowsPath.Replace("\", "/")
    End Function

    Private Sub AddEntries(ByVal Entries As Object(), ByVal Level As Integer, ByVal ParentCode As Integer, ByVal Lines As List(Of String))
        For Each Entry As Dictionary(Of String, Object) In Entries
            Dim Code As Integer = Lines.Count + 1
            Dim Children As Object() = New Object() {}
            If Entry.ContainsKey("children") Then Children = Entry("children")
            Lines.Add(String.Join(Chr(30), Code, Level, If(Children.Length > 0, "Yes", "No"), ParentCode, Entry("href"), Entry("title")))
            AddEntries(Children, Level + 1, Code, Lines)
        Next
    End Sub

End Module

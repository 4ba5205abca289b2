Imports System.Xml.Linq

''' <summary>
''' The sample published book under tests/book, and the licence and log that frmMain sets up for a
''' job, set here behind the licence check.
''' </summary>
Friend Module Book

    ''' <summary>
    ''' A fresh copy of the sample book, in a folder named Guide.
    ''' </summary>
    Public Function NewBook() As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName(), "Guide")
        FileIO.FileSystem.CopyDirectory(Path.Combine(Path.GetDirectoryName(GetType(Book).Assembly.Location), "book"), Folder)
        Return Folder
    End Function

    Public Sub License(ByVal Functions As Integer, Optional ByVal Trial As Boolean = False)
        Dim Main As frmMain = renvotor.My.MyProject.Forms.frmMain
        Main.ApplicationLicence = New Licence("", "")
        Main.ApplicationLicence.FunctionMatrix = Functions
        Main.ApplicationLicence.IsTrial = Trial
        Main.DEBUG_LEVEL = 1
        Logs.LogDir = Path.GetTempPath()
        Logs.strLogFileName = Path.GetRandomFileName() & ".log"
    End Sub

    Public Function Text(ByVal Epub As ZipArchive, ByVal Name As String) As String
        Using Reader As New StreamReader(Epub.GetEntry(Name).Open())
            Return Reader.ReadToEnd()
        End Using
    End Function

    Public Function Xml(ByVal Epub As ZipArchive, ByVal Name As String) As XDocument
        Return XDocument.Parse(Text(Epub, Name))
    End Function

End Module

' Publishes a folder of already-generated help pages as an EPUB book, as a jQuery Mobile help
' site, or both. Main makes a temporary folder and runs an external tool that turns toc.json into
' a delimited TOC file. It loads that file into BookTopics, reads metadata tables from the
' metadata topics, then calls EPUBPublish and MHPublish, each behind a licence check. Both
' publishers read module state filled earlier: BookTopics, the metadata lists, the HasCover,
' HasIndex and HasCustomStyleSheet flags, and DefaultExtension, which the most recent
' GetHTMLorPHPFile lookup sets. The EPUB path fills EPUBManifest while it copies content, writes
' metadata.opf and toc.ncx from that state, and zips the folder with the mimetype entry stored
' first.
Imports System.IO

''' <summary>
''' All state lives in the module. Main resets the metadata lists and flags for each run, but
''' DefaultExtension, MHPHPRestrictCode and BatchFileString carry over between runs in one
''' process.
''' </summary>
Module MobileHelp

#Region "Constants"

    ''' <summary>
    ''' toc.json is read from the publishing folder and handed to gettoc. Its output, toc.toc, is
    ''' written inside the temporary folder.
    ''' </summary>
    Private Const TocJsonFilename As String = "toc.json"
    Private Const TOCFileName As String = "toc.toc"
    ''' <summary>
    ''' TocPageFileName is the HREF of the code-0 pseudo-topic and also the name of the generated
    ''' EPUB contents page. toc.ncx and metadata.opf hard-code "content/toc.htm", so these must
    ''' change together.
    ''' </summary>
    Private Const TocPageFileName As String = "toc.htm"
    Private Const SearchJsonFilename As String = "search.json"
    ''' <summary>
    ''' Compared with the raw TOC HREF to spot the cover. A cover listed with a fragment or another
    ''' extension is treated as an ordinary topic. The mobile output skips this file.
    ''' </summary>
    Private Const CoverFileName As String = "cover.htm"
    Private Const IndexpageFileName As String = "indexpage.htm"
    ''' <summary>
    ''' Metadata page names carry no extension. GetHTMLorPHPFile adds .htm, .html or .php to find
    ''' the real file.
    ''' </summary>
    Private Const BasicMetadataFileName As String = "basicmetadata"
    Private Const RoleMetadataFileName As String = "rolemetadata"
    ''' <summary>
    ''' Every generated EPUB page links this name. EPUBCreateFolderStructure copies one of the two
    ''' resource sheets below under it.
    ''' </summary>
    Private Const EPUBStyleSheet As String = "epub_styles.css"
    Private Const EPUBStyleSheetWithAIT As String = "epub_styles_with_ait.css"
    Private Const EPUBStyleSheetClean As String = "epub_styles_clean.css"
    ''' <summary>
    ''' When this file exists in the publishing folder, the *.css copy pass brings it into the book
    ''' and each page links it after epub_styles.css, so its rules come later in the cascade.
    ''' </summary>
    Private Const EPUBStyleSheetCustom As String = "epub_styles_custom.css"
    ''' <summary>
    ''' Copied into the mobile folder only when present in the publishing folder.
    ''' </summary>
    Private Const PHPRestrictFile As String = "restrict.php"

#End Region

#Region "Module Variables"

#Region "Main"

    ''' <summary>
    ''' Starts as "htm". Each GetHTMLorPHPFile call that finds a file overwrites it, so its value
    ''' comes from whichever lookup last succeeded. For example, finding index.php in GetMetaData
    ''' leaves "php", and the mobile index, jumpto links and indexpage name then use ".php".
    ''' </summary>
    Private DefaultExtension As Object = "htm"
    ''' <summary>
    ''' After Main this always ends in "\". Paths that add another "\" get a doubled separator.
    ''' LoadTOCCSV's metadata comparison still matches because both sides of it are built the same
    ''' way.
    ''' </summary>
    Private PublishingFolder As String
    ''' <summary>
    ''' Holds "tmp" only until CreateTmpDirectory replaces it, through ByRef, with the full path of
    ''' the created folder ending in "\".
    ''' </summary>
    Private TmpFolderName As String
    Private HasCover, HasIndex As Boolean
    Private HasBasicMetadata, HasRoleMetadata, HasCustomStyleSheet As Boolean
    ''' <summary>
    ''' Keyed by lower-case metadata name and holding the first value seen. It decides which
    ''' duplicates are dropped and which defaults are still needed. BasicMetadata keeps table order
    ''' and may hold repeated subject and identifier entries.
    ''' </summary>
    Private MetadataValues As Dictionary(Of String, Metadata)
    Private BasicMetadata As List(Of Metadata)
    Private RoleMetadata As List(Of Metadata)
    ''' <summary>
    ''' Every external command line is appended here by AppendBatchFile, whether or not it is run.
    ''' </summary>
    Private BatchFileString As String

#End Region

#Region "ePUB"

    Private EPUBFolder, EPUBContentFolder, EPUBMetaFolder As String
    ''' <summary>
    ''' Keyed by bare file name, with the full OPF &lt;item&gt; element as the value. The key set
    ''' also stops the same file from being copied or listed twice.
    ''' </summary>
    Private EPUBManifest As Dictionary(Of String, String)
    ''' <summary>
    ''' Numbers media items as media_1, media_2 and so on. EPUBPublish resets it to 1.
    ''' </summary>
    Private EPUBManifestCount As Integer
    ''' <summary>
    ''' EPUBMimetypeFileName is remembered so the zip step can add that file on its own. EPUBCoverID
    ''' takes the cover topic's code.
    ''' </summary>
    Private EPUBMimetypeFileName, EPUBBookIdentifier, EPUBFileName, EPUBCoverID As String
    Private EPUBUseAITStylesheet, EPUBIncludeIndex As Boolean

#End Region

#Region "Mobile Help"

    Private MHFolder As String
    ''' <summary>
    ''' MHProcessAndCopyHTMLFiles sets these two fields when a page begins with a PHP block.
    ''' MHCreateIndexHTML writes that block at the top of the mobile index, so content copying must
    ''' run before the index is written.
    ''' </summary>
    Private MHHasPHPRestrict As Boolean = False
    Private MHPHPRestrictCode As String

#End Region

    ''' <summary>
    ''' Keyed by topic code, filled in TOC-file order: code 0 first, then each TOC line, then the
    ''' optional index. Entries are only ever added, and the later passes enumerate it expecting
    ''' that order.
    ''' </summary>
    Private BookTopics As Dictionary(Of Integer, Topic)
    ''' <summary>
    ''' Maps a file name without fragment to its toc.ncx playOrder. Numbering starts at 3 because
    ''' the cover and contents page take 1 and 2. Topics that share a file share a number.
    ''' </summary>
    Private PlayOrder As Dictionary(Of String, Long)
    Private TOCFile As String
    ''' <summary>
    ''' Deepest TOC level kept in toc.ncx and toc.htm. Entries deeper than 3 are left out.
    ''' </summary>
    Private TOCLevelLimit As Object = 3

#End Region

#Region "Main"

    ''' <summary>
    ''' Runs one publish of one folder. It stops after a log entry if the folder is missing or no
    ''' TOC file appears. Otherwise it loads topics and metadata once, runs each requested publisher
    ''' that the licence allows, and then removes the temporary folder unless debugging is high.
    ''' </summary>
    Public Sub Main(ByVal InputPublishingFolder As String, ByVal PublishEPUB As Boolean, ByVal PublishMobileHelp As Boolean, ByVal UseAITCSS As Boolean, ByVal IncludeIndex As Boolean)

        ' The trailing separator lets file names be appended directly, as in PublishingFolder &
        ' "indexpage.htm".
        PublishingFolder = InputPublishingFolder & "\"
        WriteLogDebug(1, "Publishing Folder: " & PublishingFolder)
        'Check folder exists
        If Not My.Computer.FileSystem.DirectoryExists(PublishingFolder) Then
            WriteLogDebug(1, "ERROR: Publishing folder does not exist.")
            Exit Sub
        End If

        ' The log moves into the publishing folder and is named after the folder: C:\out\MyBook\
        ' gives MyBook.log. ClearLog then empties it, which is why the folder is logged a second
        ' time below.
        LogDir = PublishingFolder
        strLogFileName = My.Computer.FileSystem.GetDirectoryInfo(PublishingFolder).Name & ".log"
        ClearLog()

        WriteLogDebug(1, "Publishing Folder: " & PublishingFolder)
        ' Reset to the bare name on every run, because the previous CreateTmpDirectory call
        ' replaced it with a full path.
        TmpFolderName = "tmp"
        CreateTmpDirectory(PublishingFolder, TmpFolderName)
        ' Per-run state is rebuilt here. DefaultExtension and BatchFileString are not among it.
        MetadataValues = New Dictionary(Of String, Metadata)
        BasicMetadata = New List(Of Metadata)
        RoleMetadata = New List(Of Metadata)
        EPUBBookIdentifier = ""
        HasBasicMetadata = False
        HasRoleMetadata = False
        HasCover = False
        HasIndex = False
        HasCustomStyleSheet = False
        MHHasPHPRestrict = False
        EPUBUseAITStylesheet = UseAITCSS
        EPUBIncludeIndex = IncludeIndex

        ' With a temporary folder of C:\out\MyBook\tmp\ this gives C:\out\MyBook\tmp\toc.toc, the
        ' path GenerateTocFile passes to gettoc as --output.
        TOCFile = TmpFolderName & TOCFileName
        WriteLogDebug(2, "Calling GetToc")
        GenerateTocFile()
        ' GenerateTocFile only logs its own failures, so whether the output file exists is the
        ' real test of success.
        If Not My.Computer.FileSystem.FileExists(TOCFile) Then
            WriteLogDebug(1, "ERROR: TOC CSV file does not exist: " & TOCFile)
            Exit Sub
        End If
        WriteLogDebug(2, "Calling LoadTOCCSV")
        LoadTOCCSV()
        ' GetMetaData must run after LoadTOCCSV. LoadTOCCSV sets HasBasicMetadata and
        ' HasRoleMetadata when the TOC lists a metadata topic. Called earlier, both tables would
        ' be skipped and only the defaults would be used.
        GetMetaData(PublishEPUB)

        ' Each publisher checks the licence on its own. A refused or failed EPUB run does not stop
        ' the Mobile Help run.
        If PublishEPUB Then
            WriteLogDebug(1, "Publishing to ePUB...")
            If frmMain.ApplicationLicence.AccessToFunction(frmMain.ApplicationLicence.FunctionMatrix, AvailFunctions.Ebooks) = True Then
                EPUBPublish()
            Else
                WriteLogDebug(1, "ERROR: Invalid licence. Cannot publish to ePUB.")
            End If
        End If

        If PublishMobileHelp Then
            WriteLogDebug(1, "Publishing to Mobile Help...")
            If frmMain.ApplicationLicence.AccessToFunction(frmMain.ApplicationLicence.FunctionMatrix, AvailFunctions.MobileHelp) = True Then
                MHPublish()
            Else
                WriteLogDebug(1, "ERROR: Invalid licence. Cannot publish to Mobile Help.")
            End If
        End If

        ' At debug level 2 or above the temporary folder and its intermediate files are kept for
        ' inspection.
        If frmMain.DEBUG_LEVEL < 2 Then
            WriteLogDebug(1, "Deleting temp folder: " & TmpFolderName)
            DeleteDirectory(TmpFolderName)
        Else
            WriteLogDebug(1, "Not deleting temp folder.")
        End If
        WriteLogDebug(1, "Complete.")

    End Sub

    ''' <summary>
    ''' Reads the basic and role metadata tables, fills BasicMetadata, RoleMetadata and
    ''' MetadataValues, and fixes EPUBBookIdentifier. It then falls back to the index page's
    ''' &lt;title&gt; and, when there was no usable basic table, to default values. The header row
    ''' of each table is skipped, and each cell's text comes from the first &lt;p&gt; inside its
    ''' &lt;td&gt;.
    ''' </summary>
    Public Sub GetMetaData(PublishEPUB As Boolean)
        ' One object matches tables and rows, a second matches the cells inside each row. Both
        ' ignore case and return all matches.
        Dim RegExpr As New VBScript_RegExp_55.RegExp
        Dim RegExprName As New VBScript_RegExp_55.RegExp
        RegExpr.IgnoreCase = True
        RegExpr.Global = True
        RegExprName.IgnoreCase = True
        RegExprName.Global = True
        Dim TopicHTML As String
        If HasBasicMetadata Then
            ' HasBasicMetadata is only set when LoadTOCCSV matched a TOC HREF against the path
            ' this same lookup returns, so the file is expected to exist here.
            Dim MetadataFile As String = GetHTMLorPHPFile(PublishingFolder & "\" & BasicMetadataFileName)
            WriteLogDebug(1, "Reading Basic Metadata file: " & MetadataFile)
            Dim FileReader As System.IO.StreamReader = New System.IO.StreamReader(MetadataFile)
            TopicHTML = FileReader.ReadToEnd()
            FileReader.Close()

            Dim Pattern As String
            Dim HTMLTable As String
            Dim HTMLTableMatches As VBScript_RegExp_55.MatchCollection
            Dim TableMatch As VBScript_RegExp_55.Match
            Dim Matches As VBScript_RegExp_55.MatchCollection

            ' Only the first table with class tableintopic is read. The lazy match stops at the
            ' first </table>, so a table nested inside it would end the match early.
            Pattern = "<table class=""tableintopic"".*?>([\s\S]*?)</table>"
            WriteLogDebug(3, "Pattern String: " & Pattern)
            RegExpr.Pattern = Pattern
            HTMLTableMatches = RegExpr.Execute(TopicHTML)
            ' A page without the table counts as no basic metadata, so the default values below
            ' are added.
            If HTMLTableMatches.Count < 1 Then
                HasBasicMetadata = False
            Else
                TableMatch = HTMLTableMatches.Item(0)
                HTMLTable = TableMatch.SubMatches(0)

                Dim sName, sValue As String
                ' [\s\S] lets a row span lines. The cell pattern that follows uses ".", which does
                ' not cross a line break in this regex library, so a cell paragraph broken over
                ' lines is not matched.
                Pattern = "<tr.*?>([\s\S]*?)</tr>"
                WriteLogDebug(3, "Pattern String: " & Pattern)
                RegExpr.Pattern = Pattern
                Matches = RegExpr.Execute(HTMLTable)
                WriteLogDebug(3, "Found " & Matches.Count & " metadata items")
                Pattern = "<td.*?><p.*?>(.*?)</p>"
                ' The first row is the header and is skipped.
                Dim FirstItem As Boolean = True
                Dim ThisMetadata As Metadata
                For Each TableMatch In Matches
                    If FirstItem = False Then
                        RegExprName.Pattern = Pattern
                        Dim ItemMatches As VBScript_RegExp_55.MatchCollection = RegExprName.Execute(TableMatch.SubMatches(0))

                        WriteLogDebug(3, TableMatch.SubMatches(0))
                        ' Each data row needs at least two cells that each contain a <p>: the name
                        ' from the first, the value from the second.
                        sName = Trim(ItemMatches(0).SubMatches(0))
                        sValue = Trim(ItemMatches(1).SubMatches(0))
                        ' The empty-cell check compares the raw cell text, so it must run before
                        ' entities are rewritten; afterwards "&nbsp;" would read "&#160;".
                        If sValue <> "&nbsp;" Then
                            ThisMetadata = New Metadata
                            With ThisMetadata
                                .Name = sName
                                'Check for "file as" in name
                                'Syntax is <name>:<fileas>
                                If InStr(.Name, ":") > 0 Then
                                    .FileAs = Mid(sName, InStr(sName, ":") + 1)
                                    .Name = Mid(sName, 1, InStr(sName, ":") - 1)
                                End If
                                ' &quot; is turned into a literal quote. The other named entities
                                ' become numeric references in ReplaceHTMLEntities.
                                sValue = Replace(sValue, "&quot;", """")
                                sValue = ReplaceHTMLEntities(sValue)
                                .Name = LCase(.Name)
                                .Value = sValue

                                'Check for book identifier
                                If .Name = "identifier" And .FileAs = "" Then
                                    EPUBBookIdentifier = .Value
                                End If
                            End With
                            ' subject and identifier may repeat, and every copy is added to
                            ' BasicMetadata. MetadataValues keeps the first. Any other repeated
                            ' name keeps only its first value.
                            If MetadataValues.ContainsKey(ThisMetadata.Name) Then
                                If ThisMetadata.Name = "subject" Or ThisMetadata.Name = "identifier" Then
                                    WriteLogDebug(2, "   Adding Basic Metadata:")
                                    WriteLogDebug(2, "       Name:    " & ThisMetadata.Name)
                                    WriteLogDebug(2, "       Value:   " & ThisMetadata.Value)
                                    WriteLogDebug(2, "       File As: " & ThisMetadata.FileAs)
                                    BasicMetadata.Add(ThisMetadata)
                                Else
                                    WriteLogDebug(1, "WARNING: Metadata item occurs more than once. Using first value in table: " & ThisMetadata.Name)
                                End If
                            Else
                                WriteLogDebug(2, "   Adding Basic Metadata:")
                                WriteLogDebug(2, "       Name:    " & ThisMetadata.Name)
                                WriteLogDebug(2, "       Value:   " & ThisMetadata.Value)
                                WriteLogDebug(2, "       File As: " & ThisMetadata.FileAs)
                                BasicMetadata.Add(ThisMetadata)
                                MetadataValues.Add(ThisMetadata.Name, ThisMetadata)
                            End If
                        End If
                    Else
                        FirstItem = False
                    End If
                Next
            End If
        Else
            WriteLogDebug(1, "INFORMATION: No Basic Metadata file: " & BasicMetadataFileName)
        End If

        If HasRoleMetadata Then
            ' The role table goes through the same reading steps as the basic table, with four
            ' columns per row.
            Dim MetadataFile As String = GetHTMLorPHPFile(PublishingFolder & "\" & RoleMetadataFileName)
            WriteLogDebug(1, "Reading Role Metadata file: " & MetadataFile)

            Dim FileReader As System.IO.StreamReader = New System.IO.StreamReader(MetadataFile)
            TopicHTML = FileReader.ReadToEnd()
            FileReader.Close()

            Dim Pattern As String
            Dim HTMLTable As String
            Dim HTMLTableMatches As VBScript_RegExp_55.MatchCollection
            Dim TableMatch As VBScript_RegExp_55.Match
            Dim Matches As VBScript_RegExp_55.MatchCollection

            Pattern = "<table class=""tableintopic"".*?>([\s\S]*?)</table>"
            WriteLogDebug(3, "Pattern String: " & Pattern)
            RegExpr.Pattern = Pattern
            HTMLTableMatches = RegExpr.Execute(TopicHTML)
            If HTMLTableMatches.Count < 1 Then
                HasRoleMetadata = False
            Else
                TableMatch = HTMLTableMatches.Item(0)
                HTMLTable = TableMatch.SubMatches(0)
                WriteLogDebug(3, "File contents: " & HTMLTable)

                Dim sName, sValue, sFileAs, sRoleType As String
                Pattern = "<tr.*?>([\s\S]*?)</tr>"
                WriteLogDebug(3, "Pattern String: " & Pattern)
                RegExpr.Pattern = Pattern
                Matches = RegExpr.Execute(HTMLTable)
                WriteLogDebug(3, "Found " & Matches.Count & " metadata items")
                Pattern = "<td.*?><p.*?>(.*?)</p>"
                Dim FirstItem As Boolean = True
                Dim ThisMetadata As Metadata
                For Each TableMatch In Matches
                    If FirstItem = False Then
                        RegExprName.Pattern = Pattern
                        Dim ItemMatches As VBScript_RegExp_55.MatchCollection = RegExprName.Execute(TableMatch.SubMatches(0))
                        WriteLogDebug(3, TableMatch.SubMatches(0))
                        ' Columns are read by position: name, role, value, file-as. A row with
                        ' fewer than four cells that each contain a <p> cannot be read.
                        sName = Trim(ItemMatches(0).SubMatches(0)) 'Name
                        sRoleType = Trim(ItemMatches(1).SubMatches(0)) 'Role
                        sValue = Trim(ItemMatches(2).SubMatches(0)) 'Value
                        sFileAs = Trim(ItemMatches(3).SubMatches(0)) 'File As

                        ' A row is skipped when its value or role cell holds only the
                        ' non-breaking-space placeholder. This comparison runs before entity
                        ' rewriting.
                        If sValue <> "&nbsp;" And sRoleType <> "&nbsp;" Then
                            ThisMetadata = New Metadata
                            With ThisMetadata
                                .Name = sName
                                sValue = Replace(sValue, "&quot;", """")
                                sValue = ReplaceHTMLEntities(sValue)
                                .Name = LCase(.Name)
                                .Value = sValue
                                .FileAs = sFileAs
                                .RoleType = sRoleType
                            End With
                            WriteLogDebug(2, "   Adding Role Metadata:")
                            WriteLogDebug(2, "       Name:    " & ThisMetadata.Name)
                            WriteLogDebug(2, "       Role:    " & ThisMetadata.RoleType)
                            WriteLogDebug(2, "       Value:   " & ThisMetadata.Value)
                            WriteLogDebug(2, "       File As: " & ThisMetadata.FileAs)
                            RoleMetadata.Add(ThisMetadata)
                            ' Every role row goes to RoleMetadata. Its name is recorded in
                            ' MetadataValues only if absent, so a role name also blocks the later
                            ' default of that name.
                            If Not MetadataValues.ContainsKey(ThisMetadata.Name) Then MetadataValues.Add(ThisMetadata.Name, ThisMetadata)
                        End If
                    Else
                        FirstItem = False
                    End If
                Next
            End If
        Else
            WriteLogDebug(1, "INFORMATION: No Role Metadata file: " & RoleMetadataFileName)
        End If

        ' When no table gave a title, the <title> of the published index page is used, but only
        ' when exactly one is found. With zero or several matches the title stays missing, and
        ' GetBasicMetadataValue later returns "" with a warning.
        If Not MetadataValues.ContainsKey("title") Then
            Dim sIndexFile As String = PublishingFolder & "\index"
            sIndexFile = GetHTMLorPHPFile(sIndexFile)
            If Not My.Computer.FileSystem.FileExists(sIndexFile) Then
                WriteLogDebug(1, "WARNING: Published index.htm/html/php file not found.")
            Else
                Dim FileReader As System.IO.StreamReader = New System.IO.StreamReader(sIndexFile)
                TopicHTML = FileReader.ReadToEnd()
                FileReader.Close()

                ' A fresh object is used so no setting from the table parsing carries over.
                RegExpr = New VBScript_RegExp_55.RegExp
                RegExpr.IgnoreCase = True
                RegExpr.Global = True
                Dim Pattern As String = "<title>(.*?)</title>"
                Dim Matches As VBScript_RegExp_55.MatchCollection
                WriteLogDebug(3, "Pattern String: " & Pattern)
                RegExpr.Pattern = Pattern
                Matches = RegExpr.Execute(TopicHTML)
                If Matches.Count = 1 Then
                    WriteLogDebug(1, "Found Title from index.htm/html/php: " & Matches(0).submatches(0))
                    Dim ThisMetadata As New Metadata
                    With ThisMetadata
                        .Name = "title"
                        .Value = Matches(0).submatches(0)
                    End With
                    BasicMetadata.Add(ThisMetadata)
                    MetadataValues.Add(ThisMetadata.Name, ThisMetadata)
                End If
            End If
        End If

        ' When no plain identifier was found, a new random GUID string becomes the book
        ' identifier. It is added to BasicMetadata even if a scheme-qualified identifier already
        ' holds the key, so the OPF always has an identifier with no file-as.
        If EPUBBookIdentifier = "" Then
            Dim ThisMetadata As New Metadata
            With ThisMetadata
                .Name = "identifier"
                .Value = System.Guid.NewGuid.ToString
            End With
            EPUBBookIdentifier = ThisMetadata.Value
            BasicMetadata.Add(ThisMetadata)
            If Not MetadataValues.ContainsKey(ThisMetadata.Name) Then MetadataValues.Add(ThisMetadata.Name, ThisMetadata)
        End If

        ' Without a usable basic table, title and publisher default to "" and language to "en".
        ' Each default is added only when that name is not already known, for example from the
        ' index title or the role table.
        If Not HasBasicMetadata Then
            'Give warning that none exists
            If PublishEPUB Then WriteLogDebug(1, "WARNING: Metadata file DOES NOT exist: " & BasicMetadataFileName)

            Dim ThisMetadata As New Metadata
            With ThisMetadata
                .Name = "identifier"
                .Value = System.Guid.NewGuid.ToString
            End With
            If Not MetadataValues.ContainsKey(ThisMetadata.Name) Then
                MetadataValues.Add(ThisMetadata.Name, ThisMetadata)
                BasicMetadata.Add(ThisMetadata)
                EPUBBookIdentifier = ThisMetadata.Value
            End If

            ThisMetadata = New Metadata
            With ThisMetadata
                .Name = "title"
                .Value = ""
            End With
            If Not MetadataValues.ContainsKey(ThisMetadata.Name) Then
                MetadataValues.Add(ThisMetadata.Name, ThisMetadata)
                BasicMetadata.Add(ThisMetadata)
            End If

            ThisMetadata = New Metadata
            With ThisMetadata
                .Name = "publisher"
                .Value = ""
            End With
            If Not MetadataValues.ContainsKey(ThisMetadata.Name) Then
                MetadataValues.Add(ThisMetadata.Name, ThisMetadata)
                BasicMetadata.Add(ThisMetadata)
            End If

            ThisMetadata = New Metadata
            With ThisMetadata
                .Name = "language"
                .Value = "en"
            End With
            If Not MetadataValues.ContainsKey(ThisMetadata.Name) Then
                MetadataValues.Add(ThisMetadata.Name, ThisMetadata)
                BasicMetadata.Add(ThisMetadata)
            End If
        End If

        ' Final lists are written to the log at debug level 2.
        For Each ThisMetadata As Metadata In BasicMetadata
            WriteLogDebug(2, "   Basic Metadata List:")
            WriteLogDebug(2, "       Name:    " & ThisMetadata.Name)
            WriteLogDebug(2, "       Value:   " & ThisMetadata.Value)
            WriteLogDebug(2, "       File As: " & ThisMetadata.FileAs)
        Next

        For Each ThisMetadata As Metadata In RoleMetadata
            WriteLogDebug(2, "   Role Metadata List:")
            WriteLogDebug(2, "       Name:    " & ThisMetadata.Name)
            WriteLogDebug(2, "       Role:    " & ThisMetadata.RoleType)
            WriteLogDebug(2, "       Value:   " & ThisMetadata.Value)
            WriteLogDebug(2, "       File As: " & ThisMetadata.FileAs)
        Next

        WriteLogDebug(2, "   Book Identifier: " & EPUBBookIdentifier)
    End Sub

    ''' <summary>
    ''' Runs gettoc.exe from the gettoc folder beside the application to turn toc.json into TOCFile.
    ''' It waits up to one minute through CallExternalProcess. The exit code is only logged; Main
    ''' checks the output file instead.
    ''' </summary>
    Public Sub GenerateTocFile()

        Dim TOCJson As String = PublishingFolder & "\" & TocJsonFilename
        Dim GetTocExe As String = My.Application.Info.DirectoryPath & "\gettoc\gettoc.exe"

        WriteLogDebug(1, "Generating TOC file.")
        If Not My.Computer.FileSystem.FileExists(GetTocExe) Then
            WriteLogDebug(1, "ERROR: gettoc.exe is not in application directory.")
            Exit Sub
        End If

        If Not My.Computer.FileSystem.FileExists(TOCJson) Then
            WriteLogDebug(1, "ERROR: JSON TOC file cannot be found: " & TOCJson)
            Exit Sub
        End If

        Dim args As String
        Dim ReturnCode As Long
        ' With C:\out\MyBook\ this gives --file="C:\out\MyBook\\toc.json"
        ' --output="C:\out\MyBook\tmp\toc.toc". The quotes keep paths with spaces as one argument.
        args = "--file=""" & PublishingFolder & "\" & TocJsonFilename & """ --output=""" & TOCFile & """"
        WriteLogDebug(2, "gettoc Executable: " & GetTocExe)
        WriteLogDebug(2, "Arguments: " & args)
        ReturnCode = CallExternalProcess(GetTocExe, args, 1)
        WriteLogDebug(2, "GetTOC exit code: " & ReturnCode)

    End Sub

    ''' <summary>
    ''' Builds BookTopics from TOCFile. Each line holds six fields split on character 30: code,
    ''' level, a "Yes" flag for children, parent code, HREF and heading. It also sets HasCover,
    ''' HasIndex, HasCustomStyleSheet and the two metadata flags, which GetMetaData and both
    ''' publishers read.
    ''' </summary>
    Public Sub LoadTOCCSV()
        Dim f As New System.IO.StreamReader(TOCFile)
        Dim s As String
        Dim LastTopicCode As Integer = 0
        BookTopics = New Dictionary(Of Integer, Topic)
        HasCover = False
        HasCustomStyleSheet = False

        'Add top level Table of Contents pseudo-Topic

        Dim arrCSV() As String
        ' Pseudo-topic code 0 stands for the contents page. Its type is TOC, so the passes that
        ' take only Topic-type entries skip it, and top-level topics name it as parent 0.
        Dim ThisTopic As New Topic
        With ThisTopic
            .Code = 0
            .Level = 1
            .HasChildren = False
            .Parent = 0
            .HREF = TocPageFileName
            .Heading = "Table of Contents"
            .TopicType = Topic.TopicTypeCode.TOC
            .StartNewPage = True
        End With
        BookTopics.Add(ThisTopic.Code, ThisTopic)

        Do
            ' ReadLine returns Nothing at end of file, which ends the loop. Entities are rewritten
            ' on the whole line before it is split.
            s = f.ReadLine

            s = ReplaceHTMLEntities(s)
            If Not s Is Nothing Then
                ' Writing the separator as |, the line "12|2|No|5|install.htm#step1|Step one"
                ' gives Code 12, Level 2, HasChildren False, Parent 5, and the HREF and heading as
                ' written.
                arrCSV = Split(s, Chr(30))

                ThisTopic = New Topic
                With ThisTopic
                    ' Int truncates numeric text. A field that is not numeric makes the conversion
                    ' throw.
                    .Code = Int(arrCSV(0))
                    .Level = CInt(Int(arrCSV(1)))
                    .HasChildren = (arrCSV(2) = "Yes")
                    .Parent = CInt(Int(arrCSV(3)))
                    .HREF = arrCSV(4)
                    .Heading = arrCSV(5)
                End With
                ' Only an HREF with no fragment starts a page. "install.htm" is True and
                ' "install.htm#step1" is False. The spine uses this flag.
                If GetBaseHREF(ThisTopic.HREF) = ThisTopic.HREF Then
                    ThisTopic.StartNewPage = True
                Else
                    ThisTopic.StartNewPage = False
                End If

                ' Both sides are built with the same doubled separator, so a TOC HREF of
                ' "basicmetadata.htm" matches the lookup result. Each lookup that finds the file
                ' also sets DefaultExtension, and it runs once per TOC line.
                If PublishingFolder & "\" & ThisTopic.HREF = GetHTMLorPHPFile(PublishingFolder & "\" & BasicMetadataFileName) Then
                    WriteLogDebug(1, "Book has Basic Metadaa file")
                    HasBasicMetadata = True
                    ThisTopic.TopicType = Topic.TopicTypeCode.BasicMetadata
                ElseIf PublishingFolder & "\" & ThisTopic.HREF = GetHTMLorPHPFile(PublishingFolder & "\" & RoleMetadataFileName) Then
                    WriteLogDebug(1, "Book has Role Metadaa file")
                    HasRoleMetadata = True
                    ThisTopic.TopicType = Topic.TopicTypeCode.RoleMetadata
                ElseIf ThisTopic.HREF = CoverFileName Then
                    WriteLogDebug(1, "Book has Cover file")
                    ThisTopic.TopicType = Topic.TopicTypeCode.Cover
                    HasCover = True
                Else
                    ThisTopic.TopicType = Topic.TopicTypeCode.Topic
                End If

                ' The text key is converted to the Integer key type. A code repeated in the TOC
                ' file makes Add throw.
                BookTopics.Add(arrCSV(0), ThisTopic)

                ' The code of the last line, not the highest code. The index topic takes this plus
                ' one, so a last code of 57 gives the index 58. If 58 is already taken, Add
                ' throws.
                LastTopicCode = CInt(ThisTopic.Code)

            End If
        Loop Until s Is Nothing
        f.Close()

        'Add in Index topic if it exists
        Dim IndexFile As String = PublishingFolder & IndexpageFileName
        ' The index joins the book only when the option is on and the page exists. HasIndex is
        ' then read by the EPUB manifest, spine, guide and nav map.
        If EPUBIncludeIndex And My.Computer.FileSystem.FileExists(IndexFile) Then
            WriteLogDebug(2, "Book has index page and shoud be included.")
            HasIndex = True

            ThisTopic = New Topic
            With ThisTopic
                .Code = LastTopicCode + 1
                .Level = 1
                .HasChildren = False
                .Parent = 0
                .HREF = IndexpageFileName
                .Heading = "Index"
                .TopicType = Topic.TopicTypeCode.Index
            End With
            BookTopics.Add(ThisTopic.Code, ThisTopic)
        Else
            HasIndex = False
        End If

        ' Only the presence of the file is recorded here. The *.css pass copies it and each page
        ' links it.
        If System.IO.File.Exists(PublishingFolder & "\" & EPUBStyleSheetCustom) Then
            WriteLogDebug(1, "Book has custom stylesheet: " & EPUBStyleSheetCustom)
            HasCustomStyleSheet = True
        End If


        ' The topic type is written twice per line in this debug dump.
        WriteLogDebug(2, "================= BookTopics =====================")
        For Each kvp As KeyValuePair(Of Integer, Topic) In BookTopics
            ThisTopic = kvp.Value
            WriteLogDebug(2, "   --> " & ThisTopic.TopicType & " | " & ThisTopic.Code & " | " & ThisTopic.HREF & " | " & ThisTopic.Parent & " | " & ThisTopic.TopicType)
        Next

    End Sub

    ''' <summary>
    ''' Finds the first free name by appending 1, 2 and so on. If tmp and tmp1 exist, tmp2 is
    ''' created. The full path with a trailing "\" is returned through the ByRef argument.
    ''' </summary>
    Public Sub CreateTmpDirectory(ByVal BaseFolder As String, ByRef FolderName As String)
        Dim i As Long = 0
        Dim tmpFolderName As String = BaseFolder & FolderName
        Do While My.Computer.FileSystem.DirectoryExists(tmpFolderName)
            WriteLogDebug(2, "Temp folder name exists. Incrementing folder number: " & tmpFolderName)
            i = i + 1
            tmpFolderName = BaseFolder & FolderName & i
        Loop
        FolderName = tmpFolderName & "\"
        WriteLogDebug(2, "Creating temp folder: " & FolderName)
        My.Computer.FileSystem.CreateDirectory(FolderName)
    End Sub

    ''' <summary>
    ''' Retries up to 30 times, 100 ms apart, about three seconds in all, for example while files
    ''' are still held open. The loop condition is never true, so the loop ends only through Exit
    ''' Do, either after success or after the last failure.
    ''' </summary>
    Public Sub DeleteDirectory(ByVal FolderName As String)
        Dim ErrorCount As Long = 0
        Do
            Try
                If My.Computer.FileSystem.DirectoryExists(FolderName) Then
                    WriteLogDebug(2, "Deleting folder: " & FolderName)
                    System.IO.Directory.Delete(FolderName, True)
                End If
                Exit Do
            Catch ex As Exception
                Threading.Thread.Sleep(100)
                ErrorCount = ErrorCount + 1
                If ErrorCount >= 30 Then
                    WriteLogDebug(1, "ERROR: Could not delete froms from " & FolderName)
                    Exit Do
                Else
                    WriteLogDebug(1, "WARNING: Could not delete files from " & FolderName & ". Trying again...")
                End If
            End Try
        Loop Until 1 = 2

    End Sub

#End Region

#Region "EPUB"

    ''' <summary>
    ''' The steps depend on each other in order. Folders come first. The mimetype file must exist
    ''' before zipping. Copying content fills EPUBManifest, which the OPF writer lists. toc.ncx also
    ''' writes content\toc.htm, which the OPF already lists as a fixed item. Writing the OPF or NCX
    ''' returning False stops the run before zipping.
    ''' </summary>
    Public Sub EPUBPublish()
        EPUBManifest = New Dictionary(Of String, String)
        EPUBManifestCount = 1
        ' The book is named after the publishing folder: C:\out\MyBook\ gives MyBook.epub.
        EPUBFileName = My.Computer.FileSystem.GetDirectoryInfo(PublishingFolder).Name & ".epub"

        WriteLogDebug(1, "========================================================")
        WriteLogDebug(1, "Settings")
        WriteLogDebug(1, "Use Author-it Stylesheet: " & EPUBUseAITStylesheet)
        WriteLogDebug(1, "Include Index: " & EPUBIncludeIndex)

        WriteLogDebug(1, "========================================================")
        WriteLogDebug(1, "Creating ePUB: " & EPUBFileName)
        WriteLogDebug(1, "Creating folder structure...")
        EPUBCreateFolderStructure()
        WriteLogDebug(1, "Creating 'mimetype' file...")
        EPUBCreateMimetypeFile()
        WriteLogDebug(1, "Creating 'META-INF\container.xml' file...")
        EPUBCreateContainerXmlFile()
        WriteLogDebug(1, "Copying content files...")
        EPUBCopyContentFiles()
        WriteLogDebug(1, "Creating metadata.opf file...")
        If Not EPUBCreateMetadataOpf() Then
            WriteLogDebug(1, "ERROR: Error creating metadata.opf file.")
            Exit Sub
        End If
        WriteLogDebug(1, "Creating toc.ncx file...")
        If Not EPUBCreateTocNcx() Then
            WriteLogDebug(1, "ERROR: Error creating toc.ncx file.")
            Exit Sub
        End If
        WriteLogDebug(1, "Creating ePUB zip file...")
        EPUBCreateZipFile()

    End Sub

    ''' <summary>
    ''' Lays out the book under the temporary folder: mimetype, metadata.opf and toc.ncx at the root
    ''' of epub\, container.xml in META-INF\, and all pages, images and styles in content\. The
    ''' chosen resource stylesheet is always saved as epub_styles.css.
    ''' </summary>
    Public Sub EPUBCreateFolderStructure()
        Dim ResourcesFolder As String = My.Application.Info.DirectoryPath & "\resources\epub\"
        EPUBFolder = TmpFolderName & "epub\"
        EPUBContentFolder = EPUBFolder & "content\"
        EPUBMetaFolder = EPUBFolder & "META-INF\"
        WriteLogDebug(2, "Creating ePUB folder: " & EPUBFolder)
        My.Computer.FileSystem.CreateDirectory(EPUBFolder)
        WriteLogDebug(2, "Creating 'content' sub folder: " & EPUBContentFolder)
        My.Computer.FileSystem.CreateDirectory(EPUBContentFolder)

        If EPUBUseAITStylesheet Then
            WriteLogDebug(2, "Copying epub_styles_clean.css to 'content' sub folder.")
            My.Computer.FileSystem.CopyFile(ResourcesFolder & EPUBStyleSheetClean, EPUBContentFolder & EPUBStyleSheet, True)
        Else
            WriteLogDebug(2, "Copying epub_styles_with_ait.css to 'content' sub folder.")
            My.Computer.FileSystem.CopyFile(ResourcesFolder & EPUBStyleSheetWithAIT, EPUBContentFolder & EPUBStyleSheet, True)
        End If

        WriteLogDebug(2, "Creating 'META-INF' sub folder: " & EPUBMetaFolder)
        My.Computer.FileSystem.CreateDirectory(EPUBMetaFolder)
    End Sub

    ''' <summary>
    ''' The file must hold exactly "application/epub+zip". Write adds no line break, and ASCII
    ''' encoding writes no byte-order mark.
    ''' </summary>
    Public Sub EPUBCreateMimetypeFile()
        EPUBMimetypeFileName = EPUBFolder & "mimetype"
        WriteLogDebug(2, "Writing to: " & EPUBMimetypeFileName)
        Dim tmpFile As New System.IO.StreamWriter(EPUBMimetypeFileName, False, System.Text.Encoding.ASCII)
        tmpFile.Write("application/epub+zip")
        tmpFile.Close()
    End Sub

    ''' <summary>
    ''' One pass over the filtered topics writes both the toc.ncx nav map and the readable
    ''' content\toc.htm page. Only Topic-type entries are kept, at or above TOCLevelLimit and with a
    ''' non-blank heading. Nesting follows the Level values, closing open navPoints whenever the
    ''' level drops.
    ''' </summary>
    Public Function EPUBCreateTocNcx() As Boolean

        Dim BookTopicsLimited As New Dictionary(Of Integer, Topic)
        ' Rebuilt on every call, so the playOrder numbers match only this run's filtering.
        PlayOrder = New Dictionary(Of String, Long)

        Dim EPUBTocFile As System.IO.StreamWriter
        Dim TocPageFile As System.IO.StreamWriter
        Dim ThisTopic As Topic
        Dim EPUBTocFileName As String = EPUBFolder & "toc.ncx"
        Dim EPUBTocPageFileName As String = EPUBContentFolder & TocPageFileName

        Dim PrevLevel As Integer
        Dim ThisPlayOrder, ThisPageOrder As Long
        WriteLogDebug(2, "Writing to: " & EPUBTocFileName)
        WriteLogDebug(2, "Writing to: toc.toc")

        EPUBTocFile = New System.IO.StreamWriter(EPUBTocFileName, False, System.Text.Encoding.UTF8)
        TocPageFile = New System.IO.StreamWriter(EPUBTocPageFileName, False, System.Text.Encoding.UTF8)
        PrevLevel = 1
        EPUBTocFile.WriteLine("<ncx xmlns=""http://www.daisy.org/z3986/2005/ncx/"" version=""2005-1"">")
        EPUBTocFile.WriteLine("	<head>")
        ' dtb:uid repeats the identifier GetMetaData settled on, which the OPF also marks as
        ' bookid. The depth meta is always written as 1.
        EPUBTocFile.WriteLine("		<meta name=""dtb:uid"" content=""" & EPUBBookIdentifier & """/>")
        EPUBTocFile.WriteLine("		<meta name=""dtb:depth"" content=""1""/>")
        EPUBTocFile.WriteLine("		<meta name=""dtb:totalPageCount"" content=""0""/>")
        EPUBTocFile.WriteLine("		<meta name=""dtb:maxPageNumber"" content=""0""/>")
        EPUBTocFile.WriteLine("	</head>")
        EPUBTocFile.WriteLine("	<docTitle>")
        EPUBTocFile.WriteLine("		<text>" & GetBasicMetadataValue("title") & "</text>")
        EPUBTocFile.WriteLine("	</docTitle>")
        EPUBTocFile.WriteLine("	<navMap>")
        ' The cover and contents navPoints are always written with playOrder 1 and 2, whether or
        ' not HasCover is set.
        EPUBTocFile.WriteLine(StrDup(1, vbTab) & "<navPoint id=""navpoint-1"" playOrder=""1"">")
        EPUBTocFile.WriteLine(StrDup(1, vbTab) & "	<navLabel>")
        EPUBTocFile.WriteLine(StrDup(1, vbTab) & "		<text>Cover</text>")
        EPUBTocFile.WriteLine(StrDup(1, vbTab) & "	</navLabel>")
        EPUBTocFile.WriteLine(StrDup(1, vbTab) & "	<content src=""content/cover.htm"" />")
        EPUBTocFile.WriteLine(StrDup(1, vbTab) & "</navPoint>")
        EPUBTocFile.WriteLine(StrDup(1, vbTab) & "<navPoint id=""navpoint-2"" playOrder=""2"">")
        EPUBTocFile.WriteLine(StrDup(1, vbTab) & "	<navLabel>")
        EPUBTocFile.WriteLine(StrDup(1, vbTab) & "		<text>Table of Contents</text>")
        EPUBTocFile.WriteLine(StrDup(1, vbTab) & "	</navLabel>")
        EPUBTocFile.WriteLine(StrDup(1, vbTab) & "	<content src=""content/toc.htm"" />")
        EPUBTocFile.WriteLine(StrDup(1, vbTab) & "</navPoint>")

        WriteLogDebug(2, "Writing nav map...")
        TocPageFile.WriteLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
        TocPageFile.WriteLine("<html xmlns=""http://www.w3.org/1999/xhtml"">")
        TocPageFile.WriteLine("	<head>")
        TocPageFile.WriteLine("		<title></title>")
        TocPageFile.WriteLine("		<link href=""epub_styles.css"" rel=""stylesheet"" type=""text/css"" />")
        If HasCustomStyleSheet Then
            TocPageFile.WriteLine("		<link href=""epub_styles_custom.css"" rel=""stylesheet"" type=""text/css"" />")
        End If
        TocPageFile.WriteLine("	</head>")
        TocPageFile.WriteLine("<body>")
        TocPageFile.WriteLine("<h1>Table of Contents</h1>")
        TocPageFile.WriteLine("<p>")

        'Cycle through BookTopics and remove those topics that are too low in the hierarchy
        ThisPageOrder = 3
        ThisPlayOrder = 3
        For Each kvp As KeyValuePair(Of Integer, Topic) In BookTopics
            ThisTopic = kvp.Value
            ' Example: a.htm gets 3, a.htm#x is kept but shares 3, and b.htm gets 4.
            If ThisTopic.TopicType = Topic.TopicTypeCode.Topic And ThisTopic.Level <= TOCLevelLimit And Not Trim(ThisTopic.Heading) = "" Then
                BookTopicsLimited.Add(kvp.Key, ThisTopic)
                If Not PlayOrder.ContainsKey(GetBaseHREF(ThisTopic.HREF)) Then
                    PlayOrder.Add(GetBaseHREF(ThisTopic.HREF), ThisPlayOrder)
                    ThisPlayOrder = ThisPlayOrder + 1
                End If
            End If
        Next

        For Each kvp As KeyValuePair(Of Integer, Topic) In BookTopicsLimited
            ThisTopic = kvp.Value
            WriteLogDebug(3, "This level: " & ThisTopic.Level)
            ' Coming from a level-3 leaf to a level-1 topic, this writes two closing tags,
            ' indented 2 and then 1. They close the open level-2 and level-1 parents and leave
            ' PrevLevel at 1.
            If PrevLevel > ThisTopic.Level Then
                WriteLogDebug(3, "PREVLEVEL > THISLEVEL.LEVEL")
                Do While PrevLevel <> ThisTopic.Level
                    WriteLogDebug(3, "CLOSING NAVPOINT")
                    EPUBTocFile.WriteLine(StrDup(PrevLevel - 1, vbTab) & "</navPoint>")
                    PrevLevel = PrevLevel - 1
                Loop
            End If
            WriteLogDebug(3, "LEVEL: " & ThisTopic.Level & ", PREV LEVEL: " & PrevLevel)
            ' The first kept topic gets id "navpoint-3-3" with playOrder 3. Two topics in one file
            ' repeat the playOrder but differ in the second number.
            EPUBTocFile.WriteLine(StrDup(ThisTopic.Level, vbTab) & "<navPoint id=""navpoint-" & PlayOrder.Item(GetBaseHREF(ThisTopic.HREF)) & "-" & ThisPageOrder & """ playOrder=""" & PlayOrder.Item(GetBaseHREF(ThisTopic.HREF)) & """>")
            EPUBTocFile.WriteLine(StrDup(ThisTopic.Level, vbTab) & "	<navLabel>")
            EPUBTocFile.WriteLine(StrDup(ThisTopic.Level, vbTab) & "		<text>" & ThisTopic.Heading & "</text>")
            EPUBTocFile.WriteLine(StrDup(ThisTopic.Level, vbTab) & "	</navLabel>")
            ' The fragment is dropped, so every entry points at the start of its file.
            EPUBTocFile.WriteLine(StrDup(ThisTopic.Level, vbTab) & "	<content src=""content/" & GetBaseHREF(ThisTopic.HREF) & """/>")
            ' Entries with children stay open so that later, deeper entries nest inside them. The
            ' closing tag comes when the level drops or after the loop. No deeper entries are kept
            ' past the depth limit, so a navPoint at the limit closes straight after its label.
            If Not ThisTopic.HasChildren Or ThisTopic.Level = TOCLevelLimit Then
                EPUBTocFile.WriteLine(StrDup(ThisTopic.Level, vbTab) & "</navPoint>")
            End If

            ' In toc.htm, level-1 links are bold. Deeper ones are indented by four &#160; per
            ' level below 1, so level 3 gets eight.
            If ThisTopic.Level = 1 Then
                TocPageFile.WriteLine("<b>")
            End If
            TocPageFile.WriteLine(Replace(StrDup(ThisTopic.Level - 1, vbTab), vbTab, "&#160;&#160;&#160;&#160;") & "<a href=""" & GetBaseHREF(ThisTopic.HREF) & """>" & ThisTopic.Heading & "</a><br />")
            If ThisTopic.Level = 1 Then
                TocPageFile.WriteLine("</b>")
            End If

            PrevLevel = ThisTopic.Level
            ThisPageOrder = ThisPageOrder + 1
        Next

        ' Closes whatever parents are still open after the last entry, stepping down one level at
        ' a time.
        If PrevLevel > 1 Then
            WriteLogDebug(3, "PREVLEVEL > THISLEVEL.LEVEL")
            Do While PrevLevel <> 1
                WriteLogDebug(3, "CLOSING NAVPOINT")
                EPUBTocFile.WriteLine(StrDup(PrevLevel - 1, vbTab) & "</navPoint>")
                PrevLevel = PrevLevel - 1
            Loop
        End If

        'Add index
        If HasIndex Then
            ' The index uses the next play and page numbers left after the loop. It has no entry
            ' in PlayOrder.
            EPUBTocFile.WriteLine("	<navPoint id=""navpoint-" & ThisPlayOrder & "-" & ThisPageOrder & """ playOrder=""" & ThisPlayOrder & """>")
            EPUBTocFile.WriteLine("		<navLabel>")
            EPUBTocFile.WriteLine("			<text>Index</text>")
            EPUBTocFile.WriteLine("		</navLabel>")
            EPUBTocFile.WriteLine("		<content src=""content/indexpage.htm""/>")
            EPUBTocFile.WriteLine("	</navPoint>")
        End If

        EPUBTocFile.WriteLine("	</navMap>")
        EPUBTocFile.WriteLine("</ncx>")
        TocPageFile.WriteLine("</p>")
        TocPageFile.WriteLine("</body>")
        TocPageFile.WriteLine("</html>")
        EPUBTocFile.Close()
        TocPageFile.Close()

        EPUBCreateTocNcx = True

    End Function

    ''' <summary>
    ''' Writes the OPF 2.0 package in four parts: metadata from the two lists, a manifest from the
    ''' fixed items plus EPUBManifest, a spine in reading order, and a guide entry for the index.
    ''' unique-identifier="bookid" refers to the dc:identifier written with id="bookid".
    ''' </summary>
    Public Function EPUBCreateMetadataOpf() As Boolean
        Dim EPUBmetadataopfFileName As String = EPUBFolder & "metadata.opf"
        WriteLogDebug(2, "Writing to: " & EPUBmetadataopfFileName)

        Dim EPUBmetadataopfFile As System.IO.StreamWriter

        EPUBmetadataopfFile = New System.IO.StreamWriter(EPUBmetadataopfFileName, False, System.Text.Encoding.UTF8)
        EPUBmetadataopfFile.WriteLine("<package xmlns=""http://www.idpf.org/2007/opf"" version=""2.0"" unique-identifier=""bookid"">")
        EPUBmetadataopfFile.WriteLine("	<metadata xmlns:dc=""http://purl.org/dc/elements/1.1/"" xmlns:opf=""http://www.idpf.org/2007/opf"">")

        Dim ThisMetadata As Metadata
        Dim Line As String
        ' Each basic entry becomes a dc element named after it. Its value is written as it stands,
        ' so "language" with "en" gives <dc:language>en</dc:language>.
        For Each ThisMetadata In BasicMetadata
            Line = "<dc:" & LCase(ThisMetadata.Name)

            'opf:event="digitization" opf:scheme="ISBN"

            Select Case ThisMetadata.Name
                ' A date's file-as part becomes opf:event, so "date:publication" gives
                ' opf:event="publication". An identifier with no file-as gets id="bookid". One
                ' with a file-as part, such as ISBN, gets opf:scheme instead. For other names the
                ' file-as part is not written.
                Case "date"
                    Line = Line & " opf:event=""" & ThisMetadata.FileAs & """"
                Case "identifier"
                    If ThisMetadata.FileAs = "" Then
                        Line = Line & " id=""bookid"""
                    Else
                        Line = Line & " opf:scheme=""" & ThisMetadata.FileAs & """"
                    End If
            End Select
            Line = Line & ">" & ThisMetadata.Value & "</dc:" & LCase(ThisMetadata.Name) & ">"
            EPUBmetadataopfFile.WriteLine("		" & Line)
        Next

        'opf:role="aut" 
        For Each ThisMetadata In RoleMetadata
            Line = "<dc:" & LCase(ThisMetadata.Name)
            If Not ThisMetadata.RoleType = "" Then Line = Line & " opf:role=""" & ThisMetadata.RoleType & """"
            If Not ThisMetadata.FileAs = "" Then Line = Line & " opf:file-as=""" & ThisMetadata.FileAs & """"
            Line = Line & ">" & ThisMetadata.Value & "</dc:" & LCase(ThisMetadata.Name) & ">"
            EPUBmetadataopfFile.WriteLine("		" & Line)
        Next

        ' Written only when the TOC listed cover.htm.
        If HasCover Then EPUBmetadataopfFile.WriteLine("		<meta name=""item_cover"" content=""cover-image""/>")
        EPUBmetadataopfFile.WriteLine("	</metadata>")

        'Create manifest
        WriteLogDebug(2, "Writing manifest...")
        ' Three fixed items come first. The rest follow in the order EPUBCopyContentFiles added
        ' them: images and stylesheets, then pages.
        EPUBmetadataopfFile.WriteLine("	<manifest>")
        EPUBmetadataopfFile.WriteLine("		<item id=""ncx"" href=""toc.ncx"" media-type=""application/x-dtbncx+xml""/>")
        EPUBmetadataopfFile.WriteLine("		<item id=""item_toc"" href=""content/toc.htm"" media-type=""application/xhtml+xml""/>")
        EPUBmetadataopfFile.WriteLine("		<item id=""epubstyles"" href=""content/epub_styles.css"" media-type=""text/css""/>")
        For Each kvp As KeyValuePair(Of String, String) In EPUBManifest
            WriteLogDebug(2, "    ... " & kvp.Value)
            EPUBmetadataopfFile.WriteLine("		" & kvp.Value)
        Next
        EPUBmetadataopfFile.WriteLine("	</manifest>")

        'Create spine
        EPUBmetadataopfFile.WriteLine("	<spine toc=""ncx"">")
        WriteLogDebug(2, "Writing spine...")

        Dim ThisTopic As Topic

        ' Reading order is cover if present, contents page, topic pages in TOC order, then the
        ' index.
        If HasCover Then
            WriteLogDebug(2, "Adding cover to spine")
            EPUBmetadataopfFile.WriteLine("		<itemref idref=""item_cover""  linear=""yes"" />")
        End If

        WriteLogDebug(2, "Adding TOC to spine")
        EPUBmetadataopfFile.WriteLine("		<itemref idref=""item_toc"" />")
        ' Spine order follows the TOC file order. Only entries that start a page are listed, each
        ' file once, and their idref must match the item_<code> id given in EPUBCopyContentFiles
        ' by the file's first entry.
        Dim SpineFiles As New List(Of String)
        For Each kvp As KeyValuePair(Of Integer, Topic) In BookTopics
            ThisTopic = kvp.Value
            If ThisTopic.TopicType = Topic.TopicTypeCode.Topic And ThisTopic.StartNewPage AndAlso Not SpineFiles.Contains(ThisTopic.HREF) Then
                SpineFiles.Add(ThisTopic.HREF)
                WriteLogDebug(2, "Adding topic to spine: " & ThisTopic.HREF & " (" & ThisTopic.Code & ")")
                EPUBmetadataopfFile.WriteLine("		<itemref idref=""item_" & ThisTopic.Code & """ />")
            End If
        Next
        If HasIndex Then
            WriteLogDebug(2, "Adding index to spine")
            EPUBmetadataopfFile.WriteLine("		<itemref idref=""item_index"" />")
        End If
        EPUBmetadataopfFile.WriteLine("	</spine>")

        ' The guide lets readers find the index page when it was included.
        If HasIndex = True Then
            WriteLogDebug(2, "Adding index page to Guide tags")
            EPUBmetadataopfFile.WriteLine("	<guide>")
            EPUBmetadataopfFile.WriteLine("		<reference href=""content/indexpage.htm"" title=""Index"" type=""index"" />")
            EPUBmetadataopfFile.WriteLine("	</guide>")
        End If

        EPUBmetadataopfFile.WriteLine("</package>")
        EPUBmetadataopfFile.Close()

        EPUBCreateMetadataOpf = True

    End Function

    ''' <summary>
    ''' container.xml names metadata.opf by a path relative to the root of the zip, which is
    ''' EPUBFolder. The OPF must therefore stay at that level.
    ''' </summary>
    Public Sub EPUBCreateContainerXmlFile()
        Dim EPUBContainerxmlFileName As String = EPUBMetaFolder & "container.xml"
        WriteLogDebug(2, "Writing to: " & EPUBContainerxmlFileName)

        Dim EPUBContainerxmlFile As New System.IO.StreamWriter(EPUBContainerxmlFileName, False, System.Text.Encoding.UTF8)

        EPUBContainerxmlFile.WriteLine("<?xml version=""1.0""?>")
        EPUBContainerxmlFile.WriteLine("<container version=""1.0"" xmlns=""urn:oasis:names:tc:opendocument:xmlns:container"">")
        EPUBContainerxmlFile.WriteLine("   <rootfiles>")
        EPUBContainerxmlFile.WriteLine("      <rootfile full-path=""metadata.opf"" media-type=""application/oebps-package+xml""/>")
        EPUBContainerxmlFile.WriteLine("   </rootfiles>")
        EPUBContainerxmlFile.WriteLine("</container>")

        EPUBContainerxmlFile.Close()
    End Sub

    ''' <summary>
    ''' Media files are copied first, so each gets a media_N id. Topic, cover and index pages
    ''' follow, and each gets its manifest entry as it is processed.
    ''' </summary>
    Public Sub EPUBCopyContentFiles()
        WriteLogDebug(2, "Copying JPG files to: " & EPUBContentFolder)
        EPUBCopyFilesWildcard(PublishingFolder, EPUBContentFolder, "*.jpg", "image/jpeg")
        WriteLogDebug(2, "Copying JPEG files to: " & EPUBContentFolder)
        EPUBCopyFilesWildcard(PublishingFolder, EPUBContentFolder, "*.jpeg", "image/jpeg")
        WriteLogDebug(2, "Copying PNG files to: " & EPUBContentFolder)
        EPUBCopyFilesWildcard(PublishingFolder, EPUBContentFolder, "*.png", "image/png")
        WriteLogDebug(2, "Copying GIF files to: " & EPUBContentFolder)
        EPUBCopyFilesWildcard(PublishingFolder, EPUBContentFolder, "*.gif", "image/gif")
        WriteLogDebug(2, "Copying BMP files to: " & EPUBContentFolder)
        EPUBCopyFilesWildcard(PublishingFolder, EPUBContentFolder, "*.bmp", "image/bmp")
        WriteLogDebug(2, "Copying CSS files to: " & EPUBContentFolder)
        ' File patterns are case-sensitive outside Windows, so the lower-case name is matched.
        EPUBCopyFilesWildcard(PublishingFolder, EPUBContentFolder, "*.css", "text/css")
        WriteLogDebug(2, "Copying topic files (HTML) to: " & EPUBContentFolder)

        Dim FileName, manifestId As String
        Dim ThisTopic As Topic
        For Each kvp As KeyValuePair(Of Integer, Topic) In BookTopics
            ThisTopic = kvp.Value
            FileName = GetBaseHREF(ThisTopic.HREF)
            ' The contents pseudo-topic and the metadata topics are left out, so metadata pages
            ' never enter the book. A file already in the manifest is skipped, so a second topic
            ' that points into the same file does not process it again.
            If ((ThisTopic.TopicType = Topic.TopicTypeCode.Index) Or (ThisTopic.TopicType = Topic.TopicTypeCode.Cover) Or (ThisTopic.TopicType = Topic.TopicTypeCode.Topic)) AndAlso Not EPUBManifest.ContainsKey(FileName) Then
                WriteLogDebug(2, "Processing file: " & FileName)
                EPUBProcessAndCopyHTMLFiles(ThisTopic, FileName)
                If ThisTopic.TopicType = Topic.TopicTypeCode.Cover Then
                    EPUBCoverID = ThisTopic.Code
                    manifestId = "item_cover"
                    WriteLogDebug(2, "Cover ID: " & EPUBCoverID)
                ElseIf ThisTopic.TopicType = Topic.TopicTypeCode.Index Then
                    manifestId = "item_index"
                Else
                    ' The id comes from the first topic that brought in the file, for example
                    ' item_12. Cover and index use fixed ids that the spine writes directly.
                    manifestId = "item_" & ThisTopic.Code
                End If
                EPUBManifest.Add(FileName, "<item id=""" & manifestId & """ href=""content/" & FileName & """ media-type=""application/xhtml+xml""/>")
            End If
        Next

    End Sub

    ''' <summary>
    ''' Rewrites one published page as an XHTML content document in content\. It takes the body,
    ''' strips or reshapes markup with regex replacements in a set order, rewrites entities, and
    ''' wraps the result in a new head that links the chosen stylesheets. The topic's type decides
    ''' the cover wrapper and the trial notice.
    ''' </summary>
    Public Sub EPUBProcessAndCopyHTMLFiles(ByRef ThisTopic As Topic, ByRef FileName As String)

        Dim Contents As String

        'Set flags for cover and index pages
        Dim IsCoverPage, IsIndexPage As Boolean
        If FileName = CoverFileName Then
            IsCoverPage = True
        Else
            IsCoverPage = False
        End If
        If FileName = IndexpageFileName Then
            IsIndexPage = True
        Else
            IsIndexPage = False
        End If

        'No need to process the index file if we're not including it
        If IsIndexPage And Not EPUBIncludeIndex Then Exit Sub

        'Open source file for reading
        Dim TopicHTML As String
        Dim SourceFile As String = PublishingFolder & FileName
        Dim TargetFile As String = EPUBContentFolder & FileName
        Dim FileReader As System.IO.StreamReader = New System.IO.StreamReader(SourceFile)
        TopicHTML = FileReader.ReadToEnd()
        FileReader.Close()

        'Define regex object
        Dim RegExpr As New VBScript_RegExp_55.RegExp
        RegExpr.IgnoreCase = True
        RegExpr.Global = True

        Dim Pattern As String
        ' A page with no <body tag is used whole. Otherwise ".*" is greedy but stops at a line
        ' break, so everything up to the last ">" on the body tag's line counts as part of the
        ' tag.
        If InStr(TopicHTML, "<body") > 0 Then
            Pattern = "<body.*>([\w\W]*?)</body>"
            WriteLogDebug(3, "Pattern String: " & Pattern)
            RegExpr.Pattern = Pattern
            Contents = RegExpr.Execute(TopicHTML)(0).submatches(0)
        Else
            Contents = TopicHTML
        End If

        'Remove Related Topics table at the beginning of the linked topic
        Pattern = "<table class=""relatedtopics[\w\W]*?</table>"
        WriteLogDebug(3, "Pattern String: " & Pattern)
        RegExpr.Pattern = Pattern
        Contents = RegExpr.Replace(Contents, "")

        'Change images with captions to EPUB format
        Pattern = "<img .*?src=""(.*?)"".*?alt=""(.*?)"".*?>"
        WriteLogDebug(3, "Pattern String: " & Pattern)
        RegExpr.Pattern = Pattern
        Contents = RegExpr.Replace(Contents, "<img src=""$1"" alt=""$2"" />")
        ' These removals apply to any element, not only images. width="50%" is removed from the
        ' attribute name through its closing quote.
        Pattern = "width=.*?"".*?"""
        WriteLogDebug(3, "Pattern String: " & Pattern)
        RegExpr.Pattern = Pattern
        Contents = RegExpr.Replace(Contents, "")
        Pattern = "height=.*?"".*?"""
        WriteLogDebug(3, "Pattern String: " & Pattern)
        RegExpr.Pattern = Pattern
        Contents = RegExpr.Replace(Contents, "")
        'Remove fragment IDs from images
        Pattern = "fragmentId=.*?"".*?"""
        WriteLogDebug(3, "Pattern String: " & Pattern)
        RegExpr.Pattern = Pattern
        Contents = RegExpr.Replace(Contents, "")

        'Replace underline codes with spans
        Pattern = "<u .*?class=""(.*?)"".*?>"
        WriteLogDebug(3, "Pattern String: " & Pattern)
        RegExpr.Pattern = Pattern
        Contents = RegExpr.Replace(Contents, "<span class=""$1"">")
        Pattern = "</u>"
        WriteLogDebug(3, "Pattern String: " & Pattern)
        RegExpr.Pattern = Pattern
        Contents = RegExpr.Replace(Contents, "</span>")

        'Remove background colour declarations: 
        Pattern = "bgcolor="".*?"""
        WriteLogDebug(3, "Pattern String: " & Pattern)
        RegExpr.Pattern = Pattern
        Contents = RegExpr.Replace(Contents, "")

        'Remove empty <a name> anchors: 
        Pattern = "<a name="".*?""></a>"
        WriteLogDebug(3, "Pattern String: " & Pattern)
        RegExpr.Pattern = Pattern
        Contents = RegExpr.Replace(Contents, "")

        'Change anchor name (named ids) to anchor id
        Pattern = "<a name=""(.*?)"""
        WriteLogDebug(3, "Pattern String: " & Pattern)
        RegExpr.Pattern = Pattern
        Contents = RegExpr.Replace(Contents, "<a id=""$1""")

        'Remove bookmarks from HREFs: 
        Pattern = "href=""(.*?.htm)#.*?"""
        WriteLogDebug(3, "Pattern String: " & Pattern)
        RegExpr.Pattern = Pattern
        Contents = RegExpr.Replace(Contents, "href=""$1""")

        'Make internal hyperlinks activate in current window: 
        Contents = Replace(Contents, """_blank""", """_self""")

        'Remove form inputs
        Pattern = "<input .*?/>"
        WriteLogDebug(3, "Pattern String: " & Pattern)
        RegExpr.Pattern = Pattern
        Contents = RegExpr.Replace(Contents, "")
        Pattern = "<input .*?>"
        WriteLogDebug(3, "Pattern String: " & Pattern)
        RegExpr.Pattern = Pattern
        Contents = RegExpr.Replace(Contents, "")
        'Remove +/- images
        Pattern = "<img .*?class=""expandicon"" .*?>"
        WriteLogDebug(3, "Pattern String: " & Pattern)
        RegExpr.Pattern = Pattern
        Contents = RegExpr.Replace(Contents, "")

        'Remove meta data links
        If IsIndexPage Then
            Pattern = "<tr valign=""top""><td class=""indexlink""><a href=""basicmetadata.*?"" style=""white-space:normal"">.*?</a></td></tr>"
            WriteLogDebug(3, "Pattern String: " & Pattern)
            RegExpr.Pattern = Pattern
            Contents = RegExpr.Replace(Contents, "")
            Pattern = "<tr valign=""top""><td class=""indexlink""><a href=""rolemetadata.*?"" style=""white-space:normal"">.*?</a></td></tr>"
            WriteLogDebug(3, "Pattern String: " & Pattern)
            RegExpr.Pattern = Pattern
            Contents = RegExpr.Replace(Contents, "")
            Pattern = "<tr valign=""top""><td class=""indexlink""><a href=""cover.htm.*?"" style=""white-space:normal"">.*?</a></td></tr>"
            WriteLogDebug(3, "Pattern String: " & Pattern)
            RegExpr.Pattern = Pattern
            Contents = RegExpr.Replace(Contents, "")
        End If

        'Replace break codes  
        Contents = Replace(Contents, "<br>", "<br />")
        Contents = ReplaceHTMLEntities(Contents)

        WriteLogDebug(2, "Writing to: " & TargetFile)
        Dim TopicFile As System.IO.StreamWriter = New System.IO.StreamWriter(TargetFile, False, System.Text.Encoding.UTF8)
        TopicFile.WriteLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
        TopicFile.WriteLine("<html xmlns=""http://www.w3.org/1999/xhtml"">")
        TopicFile.WriteLine("	<head>")
        TopicFile.WriteLine("		<title></title>")

        ' The cover image is scaled to fit the reader screen.
        If IsCoverPage Then
            TopicFile.WriteLine("		<style type=""text/css""> img {max-width:100%; max-height:100%; display:block; } </style>")
        End If

        ' stylesheet.css is linked only when the option is on. The custom sheet comes last, so its
        ' rules win over the others.
        If EPUBUseAITStylesheet Then TopicFile.WriteLine("		<link href=""stylesheet.css"" rel=""stylesheet"" type=""text/css"" />")
        TopicFile.WriteLine("		<link href=""epub_styles.css"" rel=""stylesheet"" type=""text/css"" />")
        'Add custom stylesheet if it exists
        If HasCustomStyleSheet Then TopicFile.WriteLine("		<link href=""epub_styles_custom.css"" rel=""stylesheet"" type=""text/css"" />")
        TopicFile.WriteLine("	</head>")
        TopicFile.WriteLine("<body>")

        ' Cover content goes inside the cover-image div. Ordinary topics in a trial licence get a
        ' notice paragraph before their content.
        If ThisTopic.TopicType = Topic.TopicTypeCode.Cover Then
            TopicFile.WriteLine("<div id=""cover-image"">")
        Else
            If ThisTopic.TopicType = Topic.TopicTypeCode.Topic Then
                If frmMain.ApplicationLicence.IsTrial = True Then
                    TopicFile.WriteLine("<p>Generated by Trial version of <a href=""http://vendor.example/site/author-it/84-author-it-epub-publishing-extension"">Author-it ePUB Publishing Extension</a> by <a href=""http://vendor.example"">http://vendor.example</a>.</p>")
                End If
            End If
        End If

        TopicFile.WriteLine(Contents)

        If IsCoverPage Then TopicFile.WriteLine("</div>")

        TopicFile.WriteLine("</body>")
        TopicFile.WriteLine("</html>")
        TopicFile.Close()
    End Sub

    ''' <summary>
    ''' Turns &amp;copy;, &amp;reg; and &amp;nbsp; into numeric references and removes character
    ''' code 14. "&amp;nbsp;&amp;reg;" becomes "&amp;#160;&amp;#174;". Used on TOC lines, metadata
    ''' values and page contents.
    ''' </summary>
    Public Function ReplaceHTMLEntities(ByRef HTML) As Object
        ReplaceHTMLEntities = Replace(HTML, "&copy;", "&#169;")
        ReplaceHTMLEntities = Replace(ReplaceHTMLEntities, "&reg;", "&#174;")
        ReplaceHTMLEntities = Replace(ReplaceHTMLEntities, "&nbsp;", "&#160;")
        ReplaceHTMLEntities = Replace(ReplaceHTMLEntities, Chr(14), "")
    End Function

    ''' <summary>
    ''' Copies matching files from the top level only, overwriting. Nothing is recorded, unlike the
    ''' EPUB version.
    ''' </summary>
    Public Sub CopyFilesWildcard(ByVal FromFolder As String, ByVal ToFolder As String, ByVal Wildcard As String)
        Dim file, filename As String
        For Each file In My.Computer.FileSystem.GetFiles(FromFolder, FileIO.SearchOption.SearchTopLevelOnly, Wildcard)
            filename = My.Computer.FileSystem.GetName(file)
            My.Computer.FileSystem.CopyFile(file, ToFolder & filename, True)
        Next
    End Sub

    ''' <summary>
    ''' Copies matching top-level files not already listed and gives each a numbered manifest item.
    ''' The first three images copied become media_1, media_2 and media_3. A name seen before is
    ''' neither copied again nor renumbered.
    ''' </summary>
    Public Sub EPUBCopyFilesWildcard(ByVal FromFolder As String, ByVal ToFolder As String, ByVal Wildcard As String, ByVal MediaType As String)
        Dim file, filename As String
        For Each file In My.Computer.FileSystem.GetFiles(FromFolder, FileIO.SearchOption.SearchTopLevelOnly, Wildcard)
            filename = My.Computer.FileSystem.GetName(file)
            If Not EPUBManifest.ContainsKey(filename) Then
                My.Computer.FileSystem.CopyFile(file, ToFolder & filename, True)
                EPUBManifest.Add(filename, "<item id=""media_" & EPUBManifestCount & """ href=""content/" & filename & """ media-type=""" & MediaType & """/>")
                EPUBManifestCount = EPUBManifestCount + 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds the archive in two passes. The first adds only mimetype, stored without compression
    ''' or timestamps, so it becomes the first entry. The second updates the same archive with the
    ''' rest of EPUBFolder, leaving mimetype out. Any runtime error jumps to the log entry at the
    ''' end.
    ''' </summary>
    Public Sub EPUBCreateZipFile()
        On Error GoTo ZipError

        Dim ZipargString As String
        Dim ZipExe As String = My.Application.Info.DirectoryPath & "\7za.exe"
        ' The zip is built in the temporary folder and then copied as, for example,
        ' C:\out\MyBook\MyBook.epub, overwriting an older copy.
        Dim EPUBZipFile As String = TmpFolderName & "epub.zip"
        Dim FinalEPUBFile As String = PublishingFolder & EPUBFileName
        If Not My.Computer.FileSystem.FileExists(ZipExe) Then
            WriteLogDebug(1, "ERROR: 7Zip executable 7za..exe is not in application directory.")
            Exit Sub
        End If

        ZipargString = "a -tzip """ & EPUBZipFile & """ """ & EPUBMimetypeFileName & """ -mx0 -mtc=off"
        WriteLogDebug(2, "Command: " & ZipExe)
        WriteLogDebug(2, "ZIP Arguments: " & ZipargString)
        CallExternalProcess(ZipExe, ZipargString, 1)

        ' The wildcard takes the folder's whole content, including the content and META-INF
        ' subfolders.
        ZipargString = "u """ & EPUBZipFile & """ """ & EPUBFolder & "*"" " & "-x!mimetype"
        WriteLogDebug(2, "Command: " & ZipExe)
        WriteLogDebug(2, "ZIP Arguments: " & ZipargString)
        CallExternalProcess(ZipExe, ZipargString, 1)

        WriteLogDebug(1, "Copying ePUB file to: " & FinalEPUBFile)
        My.Computer.FileSystem.CopyFile(EPUBZipFile, FinalEPUBFile, True)

        Exit Sub
ZipError:
        WriteLogDebug(1, "ERROR: Couuld not create ePUB file: " & Err.Number & ": " & Err.Description)
    End Sub

#End Region

#Region "UI"

    ''' <summary>
    ''' Returns the part before the first "#". "a.htm#x" gives "a.htm", "a.htm" is returned
    ''' unchanged, and "#x" gives "".
    ''' </summary>
    Public Function GetBaseHREF(ByVal HREF As String)
        If InStr(HREF, "#") > 0 Then
            GetBaseHREF = Mid(HREF, 1, InStr(HREF, "#") - 1)
        Else
            GetBaseHREF = HREF
        End If
    End Function

    ''' <summary>
    ''' Returns the first BasicMetadata entry with exactly this name. Names are stored in lower
    ''' case, so callers pass lower case. A missing name logs a warning and gives "".
    ''' </summary>
    Public Function GetBasicMetadataValue(ByVal MetadataItem As String) As String
        Dim ThisMetadata As Metadata
        For Each ThisMetadata In BasicMetadata
            If ThisMetadata.Name = MetadataItem Then
                GetBasicMetadataValue = ThisMetadata.Value
                Exit Function
            End If
        Next
        WriteLogDebug(1, "WARNING: Metadata item has no value: " & MetadataItem)
        GetBasicMetadataValue = ""
    End Function

    ''' <summary>
    ''' Tries .htm, then .html, then .php, returning the first that exists and setting
    ''' DefaultExtension to it. If none exists it returns the .htm path and leaves DefaultExtension
    ''' unchanged.
    ''' </summary>
    Public Function GetHTMLorPHPFile(ByVal FileNameWithoutExtension As String) As String
        Dim FileName As String = FileNameWithoutExtension & ".htm"
        GetHTMLorPHPFile = FileName

        If My.Computer.FileSystem.FileExists(FileName) Then
            DefaultExtension = "htm"
            GetHTMLorPHPFile = FileName
        Else
            FileName = FileNameWithoutExtension & ".html"
            If My.Computer.FileSystem.FileExists(FileName) Then
                DefaultExtension = "html"
                GetHTMLorPHPFile = FileName
            Else
                FileName = FileNameWithoutExtension & ".php"
                If My.Computer.FileSystem.FileExists(FileName) Then
                    DefaultExtension = "php"
                    GetHTMLorPHPFile = FileName
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Runs a command and waits for it, polling every 250 ms and pumping UI messages meanwhile.
    ''' Timeout is in minutes, and zero or less means no limit. It returns the exit code, or -1 when
    ''' the task was killed for timing out or not responding. Every command is recorded in
    ''' BatchFileString first.
    ''' </summary>
    Public Function CallExternalProcess(ByVal Command As String, ByVal args As String, ByVal Timeout As Long) As Long
        Dim JobMode As Integer

        On Error GoTo RunTimeError

        Dim Prcs As System.Diagnostics.Process
        Dim ProcessStartInfo As New System.Diagnostics.ProcessStartInfo
        Dim TimeLimited As Boolean
        If Timeout <= 0 Then
            TimeLimited = False
        Else
            TimeLimited = True
        End If

        AppendBatchFile(Command & " " & args)

        If Not IsOptionSet(JobMode, JOBMODE_DONTRUN) Then
            ' With a Timeout of 1, the deadline is one minute after the start.
            Dim TimeOutTime As DateTime = Now
            TimeOutTime = TimeOutTime.AddMinutes(Timeout)
            WriteLogDebug(2, "Timeout (Minues): " & Timeout)
            With ProcessStartInfo
                .Arguments = args
                .FileName = Command
            End With
            Prcs = Process.Start(ProcessStartInfo)

            Do While Not Prcs.HasExited
                If TimeLimited Then
                    If Now > TimeOutTime Then
                        WriteLog("ERROR: TImeout reached. Killing task.")
                        Prcs.Kill()
                        CallExternalProcess = -1
                        Exit Function
                    End If
                End If
                ' A process with a main window that is reported as not responding is killed at
                ' once, without waiting for the timeout. One without a window counts as responding.
                If Prcs.MainWindowHandle <> IntPtr.Zero AndAlso Prcs.Responding = False Then
                    WriteLog("Task is not responding. Killing task.")
                    Prcs.Kill()
                    CallExternalProcess = -1
                    Exit Function
                End If
                Threading.Thread.Sleep(250)
                My.Application.DoEvents()
            Loop
            ' Read only after HasExited is true, so the exit code is final.
            CallExternalProcess = Prcs.ExitCode
        Else
            CallExternalProcess = 0
        End If

        Exit Function

' Logs the error and continues with the statement after the failing one. The result is then
' whatever was last assigned, 0 when nothing was.
RunTimeError:
        WriteRunTimeError()
        Resume Next
    End Function

    ''' <summary>
    ''' Commands are separated by a blank line. The text grows for as long as the process runs.
    ''' </summary>
    Private Sub AppendBatchFile(ByVal Line As String)
        BatchFileString = BatchFileString & vbNewLine & vbNewLine & Line
    End Sub


    ''' <summary>
    ''' Writes Err's number, description, source, last DLL error and line number between separator
    ''' lines.
    ''' </summary>
    Private Sub WriteRunTimeError()
        Call WriteLog("=============================================")
        Call WriteLog("RUNTIME ERROR:")
        Call WriteLog(CStr(Err.Number))
        Call WriteLog(Err.Description)
        Call WriteLog(Err.Source)
        Call WriteLog(CStr(Err.LastDllError))
        Call WriteLog("Line Number: " & Err.Erl)
        Call WriteLog("=============================================")
    End Sub

#End Region

#Region "Mobile Help"

    ''' <summary>
    ''' The order matters. The folder and library files come first. Copying content then records any
    ''' PHP preamble and leaves DefaultExtension set. The index is written last, from both.
    ''' </summary>
    Public Sub MHPublish()

        WriteLogDebug(1, "========================================================")
        WriteLogDebug(1, "Creating Mobile Help...")
        WriteLogDebug(1, "Creating folder structure...")
        MHCreateFolderStructure()
        WriteLogDebug(1, "Copying content files...")
        MHCopyContentFiles()
        WriteLogDebug(1, "Creating index.htm/html/php file...")
        MHCreateIndexHTML()
    End Sub

    ''' <summary>
    ''' Writes one multi-page jQuery Mobile document. It has a home page listing the top-level
    ''' topics, one page for each topic with listed children, and a search page. A topic with
    ''' children links to its in-document page "#topics&lt;code&gt;", a leaf to its HREF. Titles and
    ''' footers come from the title and publisher metadata.
    ''' </summary>
    Public Sub MHCreateIndexHTML()
        Dim Line As String
        Dim ChildTopics As New Dictionary(Of String, String)
        Dim ThisTopic As Topic
        ' The extension follows the last successful HTML or PHP lookup, so it is index.php when
        ' that lookup found a .php file.
        Dim IndexFileName As String = MHFolder & "index." & DefaultExtension
        WriteLogDebug(2, "Writing to: " & IndexFileName)
        Dim IndexFile As System.IO.StreamWriter = New System.IO.StreamWriter(IndexFileName, False, System.Text.Encoding.UTF8)

        ' The PHP block is taken from the most recent page processed that began with one. It goes
        ' before the doctype so the server runs it before any output.
        If MHHasPHPRestrict Then
            IndexFile.WriteLine(MHPHPRestrictCode)
        End If
        IndexFile.WriteLine("<!DOCTYPE html>")
        IndexFile.WriteLine("<html>")
        IndexFile.WriteLine("<head>")
        IndexFile.WriteLine("	<meta charset=""utf-8"">")
        IndexFile.WriteLine("	<meta name=""viewport"" content=""width=device-width, initial-scale=1"">")
        IndexFile.WriteLine("	<title>" & GetBasicMetadataValue("title") & "</title>")
        IndexFile.WriteLine("	<link type=""text/css"" rel=""stylesheet"" media=""screen"" href=""jquery/jquery.mobile.min.css"">")
        IndexFile.WriteLine("	<script src=""jquery/jquery.min.js""></script>")
        IndexFile.WriteLine("	<script src=""jquery/jquery.mobile.min.js""></script>")
        IndexFile.WriteLine("	<script src=""jquery/ext-all.js""></script>")
        IndexFile.WriteLine("	<link type=""text/css"" rel=""stylesheet"" media=""screen"" href=""stylesheet.css"">")
        IndexFile.WriteLine("	<link type=""text/css"" rel=""stylesheet"" media=""screen"" href=""mobile_styles.css"">")
        IndexFile.WriteLine("</head>")
        IndexFile.WriteLine("<body>")

        ' Topic-type entries are grouped under their parent's code as text, in TOC order. Parent 5
        ' with children 6 and 7 gets both list lines joined by a line break.
        For Each kvp As KeyValuePair(Of Integer, Topic) In BookTopics
            ThisTopic = kvp.Value
            'Get topics
            If ThisTopic.TopicType = Topic.TopicTypeCode.Topic Then
                If ThisTopic.HasChildren Then
                    Line = "			<li data-icon=""plus""><a href=""#topics" & ThisTopic.Code & """><img src=""jquery/images/plus.png"" alt=""Sub Topics"" class=""ui-li-icon"">" & ThisTopic.Heading & "</a></li>"
                Else
                    Line = "			<li><a href=""" & ThisTopic.HREF & """><img src=""jquery/images/topic.png"" alt=""Topic"" class=""ui-li-icon"">" & ThisTopic.Heading & "</a></li>"
                End If
                If ChildTopics.ContainsKey(ThisTopic.Parent) Then
                    ChildTopics.Item(ThisTopic.Parent) = ChildTopics.Item(ThisTopic.Parent) & vbNewLine & Line
                Else
                    ChildTopics.Add(ThisTopic.Parent, Line)
                End If
            End If
        Next

        IndexFile.WriteLine()
        IndexFile.WriteLine("<div data-role=""page"" id=""topicshome"" data-add-back-btn=""true"">")
        IndexFile.WriteLine("	<div data-role=""header"">")
        IndexFile.WriteLine("		<h1>" & GetBasicMetadataValue("title") & "</h1>")
        IndexFile.WriteLine("	</div><!-- /header -->")
        IndexFile.WriteLine("	<div data-role=""content"" id=""one"">")
        IndexFile.WriteLine("		<h1>" & GetBasicMetadataValue("title") & "</h1>")
        IndexFile.WriteLine("		<ul data-role=""listview"">")
        ' Key "0" holds the top-level topics. With none, this lookup throws.
        IndexFile.WriteLine(ChildTopics.Item(0))
        IndexFile.WriteLine("		</ul>")
        IndexFile.WriteLine("	</div><!-- /content -->")
        IndexFile.WriteLine("	<div data-role=""footer"">")
        IndexFile.WriteLine("		<div data-role=""controlgroup"" data-type=""horizontal"" class=""ui-btn-left"" >")
        IndexFile.WriteLine("			<a href=""index." & DefaultExtension & "#search"" data-role=""button"" data-icon=""search"" data-iconpos=""notext""></a>")
        IndexFile.WriteLine("		<a href=""jumpto." & DefaultExtension & """ data-role=""button"" data-rel=""dialog"" data-transition=""slideup"">Jump to...</a>")

        IndexFile.WriteLine("		</div><!-- /page -->")
        IndexFile.WriteLine("		<h4>" & GetBasicMetadataValue("publisher") & "</h4>")
        IndexFile.WriteLine("	</div><!-- /footer -->")
        IndexFile.WriteLine("</div><!-- /page -->")


        ' Every code that appears as a parent gets its own page. This includes the code-0
        ' pseudo-topic, whose page is headed "Table of Contents".
        For Each kvp As KeyValuePair(Of Integer, Topic) In BookTopics
            ThisTopic = kvp.Value

            If ChildTopics.ContainsKey(CStr(ThisTopic.Code)) Then
                IndexFile.WriteLine()
                IndexFile.WriteLine("<div data-role=""page"" id=""topics" & ThisTopic.Code & """ data-add-back-btn=""true"">")
                IndexFile.WriteLine("	<div data-role=""header"">")
                IndexFile.WriteLine("		<h1>" & ThisTopic.Heading & "</h1>")
                IndexFile.WriteLine("		<a href=""index." & DefaultExtension & """ data-icon=""home"" class=""ui-btn-right"">Home</a>")
                IndexFile.WriteLine("	</div><!-- /header -->")
                IndexFile.WriteLine("	<div data-role=""content"" id=""one"">")
                IndexFile.WriteLine("		<ul data-role=""listview"">")
                IndexFile.WriteLine("<li data-role=""list-divider"">This Topic</li>")
                ' Each sub-page first links its own topic, then lists its children.
                IndexFile.WriteLine("<li><a href=""" & ThisTopic.HREF & """><img src=""jquery/images/topic.png"" alt=""Topic"" class=""ui-li-icon"">" & ThisTopic.Heading & "</a></li>")
                IndexFile.WriteLine("<li data-role=""list-divider"">Sub Topics</li>")
                IndexFile.WriteLine(ChildTopics.Item(CStr(ThisTopic.Code)))
                IndexFile.WriteLine("		</ul>")
                IndexFile.WriteLine("	</div><!-- /content -->")
                IndexFile.WriteLine("	<div data-role=""footer"">")
                IndexFile.WriteLine("		<div data-role=""controlgroup"" data-type=""horizontal"" class=""ui-btn-left"" >")
                IndexFile.WriteLine("			<a href=""index." & DefaultExtension & "#search"" data-role=""button"" data-icon=""search"" data-iconpos=""notext""></a>")
                IndexFile.WriteLine("		<a href=""jumpto." & DefaultExtension & """ data-role=""button"" data-rel=""dialog"" data-transition=""slideup"">Jump to...</a>")

                IndexFile.WriteLine("		</div><!-- /page -->")
                IndexFile.WriteLine("		<h4>" & GetBasicMetadataValue("publisher") & "</h4>")
                IndexFile.WriteLine("	</div><!-- /footer -->")
                IndexFile.WriteLine("</div><!-- /page -->")
            End If
        Next

        ' The search page is reached through the "#search" footer buttons. Its script is loaded
        ' from the jquery folder copied by MHCreateFolderStructure.
        IndexFile.WriteLine("<div data-role=""page"" id=""search"" data-add-back-btn=""true"">")
        IndexFile.WriteLine("	<div data-role=""header"">")
        IndexFile.WriteLine("		<h1>Tasks</h1>")
        IndexFile.WriteLine("		<a href=""index." & DefaultExtension & """ data-icon=""home"" class=""ui-btn-right"">Home</a>")
        IndexFile.WriteLine("	</div><!-- /header -->")
        IndexFile.WriteLine("	<div data-role=""content"" id=""one"">")
        IndexFile.WriteLine("		<h1>Search</h1>")
        IndexFile.WriteLine("		<input type=""text"" name=""textsearch"" id=""textsearchid"" value=""""  />")
        IndexFile.WriteLine("		<div id=""searchResults"">")
        IndexFile.WriteLine("			<p>Enter a search term in the above field</p>")
        IndexFile.WriteLine("		</div>")
        IndexFile.WriteLine("	</div><!-- /content -->")
        IndexFile.WriteLine("	<div data-role=""footer"">")
        IndexFile.WriteLine("		<a class=""ui-btn-left"" href=""jumpto." & DefaultExtension & """ data-rel=""dialog"" data-transition=""slideup"">Jump to...</a>")
        IndexFile.WriteLine("		<h4></h4>")
        IndexFile.WriteLine("	</div><!-- /footer -->")
        IndexFile.WriteLine("</div><!-- /page one -->")
        IndexFile.WriteLine("<script src=""jquery/webhelp_search.js""></script>")

        IndexFile.WriteLine("</body>")
        IndexFile.WriteLine("</html>")
        IndexFile.Close()
    End Sub

    ''' <summary>
    ''' Creates a mobile folder inside the publishing folder. The jQuery Mobile resources are copied
    ''' to mobile\jquery and the support files into mobile itself, overwriting files of the same
    ''' name.
    ''' </summary>
    Public Sub MHCreateFolderStructure()
        MHFolder = PublishingFolder & "mobile\"
        Dim ResourcesFolder As String = My.Application.Info.DirectoryPath & "\resources\jqmobile"
        Dim MHTargetFolder As String = MHFolder & "\jquery"

        WriteLogDebug(1, "Creating Mobile Help folder: " & MHFolder)
        My.Computer.FileSystem.CreateDirectory(MHFolder)

        WriteLogDebug(2, "Copying JQuery Mobile files...")
        WriteLogDebug(2, "From: " & ResourcesFolder)
        WriteLogDebug(2, "To: " & MHTargetFolder)
        My.Computer.FileSystem.CopyDirectory(ResourcesFolder, MHTargetFolder, True)

        ResourcesFolder = My.Application.Info.DirectoryPath & "\resources\mobilehelp"
        MHTargetFolder = MHFolder & "\"
        WriteLogDebug(2, "Copying Mobile Help support files...")
        WriteLogDebug(2, "From: " & ResourcesFolder)
        WriteLogDebug(2, "To: " & MHTargetFolder)
        My.Computer.FileSystem.CopyDirectory(ResourcesFolder, MHTargetFolder, True)
    End Sub

    ''' <summary>
    ''' Copies images and stylesheets, then rewrites each topic and index page and copies
    ''' search.json and restrict.php. The cover, the contents pseudo-topic and the metadata topics
    ''' are not written. Topics sharing a file rewrite it each time, so the last one's heading
    ''' becomes its title.
    ''' </summary>
    Public Sub MHCopyContentFiles()
        WriteLogDebug(2, "Copying JPG files to: " & MHFolder)
        CopyFilesWildcard(PublishingFolder, MHFolder, "*.jpg")
        WriteLogDebug(2, "Copying JPEG files to: " & MHFolder)
        CopyFilesWildcard(PublishingFolder, MHFolder, "*.jpeg")
        WriteLogDebug(2, "Copying PNG files to: " & MHFolder)
        CopyFilesWildcard(PublishingFolder, MHFolder, "*.png")
        WriteLogDebug(2, "Copying GIF files to: " & MHFolder)
        CopyFilesWildcard(PublishingFolder, MHFolder, "*.gif")
        WriteLogDebug(2, "Copying BMP files to: " & MHFolder)
        CopyFilesWildcard(PublishingFolder, MHFolder, "*.bmp")
        WriteLogDebug(2, "Copying CSS files to: " & MHFolder)
        CopyFilesWildcard(PublishingFolder, MHFolder, "*.css")
        WriteLogDebug(2, "Copying topic files (HTML) to: " & MHFolder)

        Dim FileName, SourceFile, TargetFile As String
        Dim ThisTopic As Topic
        For Each kvp As KeyValuePair(Of Integer, Topic) In BookTopics
            ThisTopic = kvp.Value
            FileName = GetBaseHREF(ThisTopic.HREF)
            If (ThisTopic.TopicType = Topic.TopicTypeCode.Index) Or (ThisTopic.TopicType = Topic.TopicTypeCode.Topic) Then
                If Not FileName = CoverFileName Then
                    WriteLogDebug(2, "Processing file: " & FileName)
                    MHProcessAndCopyHTMLFiles(FileName, ThisTopic.Heading)
                End If
            End If

        Next

        WriteLogDebug(2, "Copying book's index file (indexpage.htm/html/php): " & MHFolder)
        ' The book's index page is processed when it exists, using the extension from the last
        ' HTML/PHP lookup.
        FileName = GetBaseHREF("indexpage." & DefaultExtension)
        ' search.json is copied without checking that it exists. If it is missing, CopyFile
        ' throws.
        SourceFile = PublishingFolder & SearchJsonFilename
        TargetFile = MHFolder & SearchJsonFilename
        WriteLogDebug(2, "Copying search file  (" & SearchJsonFilename & ").")
        My.Computer.FileSystem.CopyFile(SourceFile, TargetFile, True)

        ' When the index topic was also in BookTopics, this pass writes its page again, titled
        ' "Index".
        If My.Computer.FileSystem.FileExists(PublishingFolder & FileName) Then
            WriteLogDebug(2, "Processing file: " & FileName)
            MHProcessAndCopyHTMLFiles(FileName, "Index")
        End If

        SourceFile = PublishingFolder & PHPRestrictFile
        TargetFile = MHFolder & PHPRestrictFile
        If My.Computer.FileSystem.FileExists(SourceFile) Then
            WriteLogDebug(2, "Copying PHP restrict file (" & PHPRestrictFile & ").")
            My.Computer.FileSystem.CopyFile(SourceFile, TargetFile, True)
        End If
    End Sub

    ''' <summary>
    ''' Rewrites one published page as a jQuery Mobile page in the mobile folder. It keeps a leading
    ''' PHP block, takes the body, removes A-Z keyword tables and target="_self" attributes, and
    ''' wraps the result in a header with a Home link, an aitdata content div and a footer.
    ''' </summary>
    Public Sub MHProcessAndCopyHTMLFiles(ByVal FileName As String, ByVal Title As String)

        Dim Contents, PHPPreamble As String

        'Open source file for reading
        Dim TopicHTML As String
        Dim SourceFile As String = PublishingFolder & FileName
        Dim TargetFile As String = MHFolder & FileName
        Dim FileReader As System.IO.StreamReader = New System.IO.StreamReader(SourceFile)
        TopicHTML = FileReader.ReadToEnd()
        FileReader.Close()

        'Define regex object
        Dim RegExpr As New VBScript_RegExp_55.RegExp
        RegExpr.IgnoreCase = True
        RegExpr.Global = True

        'Get PHP preamble if it exists
        Dim Matches As VBScript_RegExp_55.MatchCollection
        ' Without multiline mode, ^ matches only at the very start of the file. So only a PHP
        ' block that opens the page is taken, up to its first "?>".
        Dim Pattern As String = "(^<\?php[\w\W]*?\?>)"
        WriteLogDebug(3, "Pattern String: " & Pattern)
        RegExpr.Pattern = Pattern
        Matches = RegExpr.Execute(TopicHTML)
        If Matches.Count > 0 Then
            PHPPreamble = Matches(0).submatches(0)
            WriteLogDebug(3, "PHP Preamble: " & PHPPreamble)
            ' Stored for the mobile index as a side effect. A later page with its own block
            ' replaces it.
            MHPHPRestrictCode = PHPPreamble
            MHHasPHPRestrict = True
        Else
            PHPPreamble = ""
        End If

        ' Body extraction works as in the EPUB version: the whole file when there is no <body tag.
        If InStr(TopicHTML, "<body") > 0 Then
            Pattern = "<body.*>([\w\W]*?)</body>"
            WriteLogDebug(3, "Pattern String: " & Pattern)
            RegExpr.Pattern = Pattern
            Contents = RegExpr.Execute(TopicHTML)(0).submatches(0)
        Else
            Contents = TopicHTML
        End If

        'Remove keyword tables
        Pattern = "<table class=""tableindexatoz""[\w\W]*?</table>"
        WriteLogDebug(3, "Pattern String: " & Pattern)
        RegExpr.Pattern = Pattern
        Contents = RegExpr.Replace(Contents, "")
        Contents = Replace(Contents, " target=""_self""", "")

        WriteLogDebug(2, "Writing to: " & TargetFile)
        Dim TopicFile As System.IO.StreamWriter = New System.IO.StreamWriter(TargetFile, False, System.Text.Encoding.UTF8)
        ' The preamble goes before the doctype, so the server runs it before any page output.
        If Not PHPPreamble = "" Then TopicFile.WriteLine(PHPPreamble)
        TopicFile.WriteLine("<!DOCTYPE html>")
        TopicFile.WriteLine("<html>")
        TopicFile.WriteLine("<head>")
        TopicFile.WriteLine("	<meta charset=""utf-8"">")
        TopicFile.WriteLine("	<meta name=""viewport"" content=""width=device-width, initial-scale=1"">")
        TopicFile.WriteLine("	<title>" & Title & "</title>")
        TopicFile.WriteLine("	<script src=""jquery/jquery.min.js""></script>")
        TopicFile.WriteLine("	<script src=""jquery/jquery.mobile.min.js""></script>")
        TopicFile.WriteLine("	<link rel=""stylesheet"" href=""jquery/jquery.mobile.min.css"" />")
        TopicFile.WriteLine("	<link type=""text/css"" rel=""stylesheet"" media=""screen"" href=""stylesheet.css"">")
        TopicFile.WriteLine("	<link type=""text/css"" rel=""stylesheet"" media=""screen"" href=""mobile_styles.css"">")
        TopicFile.WriteLine("</head>")
        TopicFile.WriteLine("<body>")
        TopicFile.WriteLine("	<div data-role=""page"" id=""main"" data-add-back-btn=""true"" data-theme=""f"">")
        TopicFile.WriteLine("		<div data-role=""header"">")
        TopicFile.WriteLine("			<h1>" & Title & "</h1>")
        TopicFile.WriteLine("			<a href=""index." & DefaultExtension & """ data-icon=""home"" class=""ui-btn-right"">Home</a>")
        TopicFile.WriteLine("		</div><!-- /header -->")
        'This div is required by TinySearch
        TopicFile.WriteLine("		<div data-role=""content"" id=""one"">")
        TopicFile.WriteLine("			<div id=""aitdata"">")
        TopicFile.WriteLine(Contents)
        TopicFile.WriteLine("			</div>")
        TopicFile.WriteLine("		</div><!-- /content -->")
        TopicFile.WriteLine("		<div data-role=""footer"">")
        TopicFile.WriteLine("		<div data-role=""controlgroup"" data-type=""horizontal"" class=""ui-btn-left"" >")
        TopicFile.WriteLine("			<a href=""index." & DefaultExtension & "#search"" data-role=""button"" data-icon=""search"" data-iconpos=""notext""></a>")
        TopicFile.WriteLine("		<a href=""jumpto." & DefaultExtension & """ data-role=""button"" data-rel=""dialog"" data-transition=""slideup"">Jump to...</a>")

        TopicFile.WriteLine("		</div><!-- /page -->")
        TopicFile.WriteLine("		<h4>" & GetBasicMetadataValue("publisher") & "</h4>")
        TopicFile.WriteLine("		</div><!-- /footer -->")
        TopicFile.WriteLine("	</div><!-- /page one -->")
        TopicFile.WriteLine("</body>")
        TopicFile.WriteLine("</html>")
        TopicFile.Close()

    End Sub

#End Region

End Module

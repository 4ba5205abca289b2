Imports System.Xml.Linq

''' <summary>
''' MobileHelp.Main, the job behind the eBook and Mobile Help windows and the command line, run on
''' the sample book.
''' </summary>
Public Class PublishingTests

    ''' <summary>
    ''' The TOC (NCX) and package (OPF) documents are namespaced, so each element lookup on them
    ''' needs its namespace.
    ''' </summary>
    Private Shared ReadOnly Ncx As XNamespace = "http://www.daisy.org/z3986/2005/ncx/"
    Private Shared ReadOnly Opf As XNamespace = "http://www.idpf.org/2007/opf"

    <Fact>
    Public Sub EpubJobWritesTheBook()
        Dim Folder As String = Book.NewBook()
        Book.License(AvailFunctions.Ebooks)
        ' The first flag asks for the ePUB and the second for Mobile Help, as the other tests bear
        ' out. The stylesheet and index page asserted below are expected with the last two flags
        ' on.
        MobileHelp.Main(Folder, True, False, True, True)

        Using Epub As ZipArchive = ZipFile.OpenRead(Path.Combine(Folder, "Guide.epub"))
            ' The ePUB container rule is checked here: mimetype must be the first entry and stored
            ' uncompressed, which shows as equal stored and compressed lengths.
            Dim First As ZipArchiveEntry = Epub.Entries(0)
            Assert.Equal("mimetype", First.FullName)
            Assert.Equal(First.Length, First.CompressedLength)
            Assert.Equal("application/epub+zip", Book.Text(Epub, "mimetype"))

            ' Title, ISBN and author with its file-as form all come from the book's metadata
            ' pages.
            Dim Package As XDocument = Book.Xml(Epub, "metadata.opf")
            Dim Metadata As String = Package.Root.Element(Opf + "metadata").ToString()
            Assert.Contains(">The Sample Guide</dc:title>", Metadata)
            Assert.Contains(" opf:scheme=""ISBN"">978-0-00-000000-2<", Metadata)
            Assert.Contains(" opf:role=""aut"" opf:file-as=""Writer, Jane"">Jane Writer<", Metadata)
            Dim Manifest As IEnumerable(Of String) = Package.Descendants(Opf + "item").Select(Function(Item) Item.@href)
            Assert.Contains("content/stylesheet.css", Manifest)
            Assert.Contains("content/pic.png", Manifest)
            ' The spine follows the TOC; the section a.htm#s1 is no page of its own.
            Assert.Equal({"item_cover", "item_toc", "item_4", "item_5", "item_7", "item_index"},
                         Package.Descendants(Opf + "itemref").Select(Function(Item) Item.@idref))

            ' Single both finds the Getting Started point and proves that it appears only once;
            ' its child points must follow the TOC's nesting and order.
            Dim Started As XElement = Book.Xml(Epub, "toc.ncx").Descendants(Ncx + "navPoint").Single(Function(Point) Point.Element(Ncx + "navLabel").Value = "Getting Started")
            Assert.Equal({"Installing", "First Steps"}, Started.Elements(Ncx + "navPoint").Select(Function(Point) Point.Element(Ncx + "navLabel").Value))

            ' Parsing proves that the page is well-formed XML. The assertions then check that the
            ' page keeps its stylesheet link, picture, anchor and same-window link, and has no
            ' related-topics block, input element or trial mark, since this licence is not a
            ' trial.
            Dim Page As String = Book.Text(Epub, "content/a.htm")
            XDocument.Parse(Page)
            Assert.Contains("<link href=""stylesheet.css""", Page)
            Assert.Contains("<img src=""pic.png"" alt=""A picture"" />", Page)
            Assert.Contains("<a id=""s1"">", Page)
            Assert.Contains("<a href=""b.htm"" target=""_self"">", Page)
            Assert.DoesNotContain("relatedtopics", Page)
            Assert.DoesNotContain("<input", Page)
            Assert.DoesNotContain("Trial version", Page)
        End Using
        ' The job's tmp working folder must be gone from the book folder once the ePUB is written.
        Assert.False(Directory.Exists(Path.Combine(Folder, "tmp")))
    End Sub

    <Fact>
    Public Sub MobileHelpJobWritesTheSite()
        Dim Folder As String = Book.NewBook()
        Book.License(AvailFunctions.MobileHelp)
        ' Only Mobile Help is asked for, so no ePUB may appear, as the last assertion checks.
        MobileHelp.Main(Folder, False, True, False, False)

        Dim Mobile As String = Path.Combine(Folder, "mobile")
        Dim Home As String = File.ReadAllText(Path.Combine(Mobile, "index.htm"))
        Assert.Contains("<title>The Sample Guide</title>", Home)
        ' An entry with children links to a list page whose id is topics followed by the entry's
        ' code in the TOC file. Here topics4 lists Installing (b.htm) and the section a.htm#s1.
        Assert.Contains("<a href=""#topics4"">", Home)
        Assert.Contains("<a href=""c.htm"">", Home)
        Dim ListPage As String = Home.Substring(Home.IndexOf("<div data-role=""page"" id=""topics4"""))
        Assert.Contains("<a href=""b.htm"">", ListPage)
        Assert.Contains("<a href=""a.htm#s1"">", ListPage)
        For Each Name As String In {"a.htm", "b.htm", "c.htm", "indexpage.htm", "search.json", "stylesheet.css", "pic.png", "jumpto.htm", "mobile_styles.css",
                                    "jquery/jquery.min.js", "jquery/jquery.mobile.min.js", "jquery/jquery.mobile.min.css", "jquery/webhelp_search.js", "jquery/images/plus.png"}
            Assert.True(File.Exists(Path.Combine(Mobile, Name)), Name)
        Next
        ' The cover page is left out of the site. Topic pages, the index page, search data,
        ' styles, pictures and the jQuery files must all be present.
        Assert.False(File.Exists(Path.Combine(Mobile, "cover.htm")))
        Dim Page As String = File.ReadAllText(Path.Combine(Mobile, "b.htm"))
        ' Topic pages keep their heading and carry no A-to-Z index table.
        Assert.Contains("<h1>Installing</h1>", Page)
        Assert.DoesNotContain("tableindexatoz", Page)
        Assert.False(File.Exists(Path.Combine(Folder, "Guide.epub")))
    End Sub

    <Fact>
    Public Sub EpubIsRefusedWithoutTheEbooksFunction()
        Dim Folder As String = Book.NewBook()
        Book.License(AvailFunctions.MobileHelp)
        ' The licence grants only MobileHelp, so the ePUB request is refused. The refusal is
        ' logged in Guide.log, which by then sits in the book folder.
        MobileHelp.Main(Folder, True, False, True, False)

        Assert.False(File.Exists(Path.Combine(Folder, "Guide.epub")))
        Assert.Contains("ERROR: Invalid licence. Cannot publish to ePUB.", File.ReadAllText(Path.Combine(Folder, "Guide.log")))
    End Sub

    <Fact>
    Public Sub MissingPublishFolderStopsWithItsError()
        Book.License(AvailFunctions.Ebooks Or AvailFunctions.MobileHelp)
        Dim Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        ' Nothing is created for a missing folder. The refusal is the last line of the log, so the
        ' job wrote nothing after it.
        MobileHelp.Main(Folder, True, True, False, False)

        Assert.False(Directory.Exists(Folder))
        Assert.EndsWith("ERROR: Publishing folder does not exist." & vbNewLine, File.ReadAllText(Logs.FullLogFileName(Logs.strLogFileName)))
    End Sub

    <Fact>
    Public Sub BookWithoutMetadataPagesTakesItsTitleFromTheIndexPage()
        Dim Folder As String = Book.NewBook()
        ' With both metadata pages gone and none named in the TOC, the title comes from the index
        ' page and the language falls back to en. The book id is a generated GUID: 32 hex digits
        ' and 4 hyphens, 36 characters.
        File.Delete(Path.Combine(Folder, "basicmetadata.htm"))
        File.Delete(Path.Combine(Folder, "rolemetadata.htm"))
        File.WriteAllText(Path.Combine(Folder, "toc.json"), "[{""title"": ""Reference"", ""href"": ""c.htm""}]")
        Book.License(AvailFunctions.Ebooks)
        MobileHelp.Main(Folder, True, False, False, False)

        Using Epub As ZipArchive = ZipFile.OpenRead(Path.Combine(Folder, "Guide.epub"))
            Dim Metadata As String = Book.Xml(Epub, "metadata.opf").Root.Element(Opf + "metadata").ToString()
            Assert.Contains(">Sample Guide</dc:title>", Metadata)
            Assert.Contains(">en</dc:language>", Metadata)
            Assert.Matches("id=""bookid"">[0-9a-f-]{36}<", Metadata)
            ' Without Author-it's stylesheet the pages link only the book's own styles.
            Assert.DoesNotContain("stylesheet.css", Book.Text(Epub, "content/c.htm"))
            Assert.Contains("h1 {", Book.Text(Epub, "content/epub_styles.css"))
        End Using
    End Sub

    <Fact>
    Public Sub PageWrittenOnOneLineIsPublishedWithAnEmptyBody()
        Dim Folder As String = Book.NewBook()
        ' The body pattern takes such a page's body as empty, and Replace turns "" into Nothing.
        File.WriteAllText(Path.Combine(Folder, "cover.htm"), "<html><head><title>Cover</title></head><body><p><img src=""pic.png"" width=""90"" height=""120"" alt=""Cover picture""></p></body></html>")
        Book.License(AvailFunctions.Ebooks Or AvailFunctions.MobileHelp)
        ' Both outputs are asked for, so the empty body has to get through both the ePUB path and
        ' the Mobile Help path; the test passes if both outputs are written.
        MobileHelp.Main(Folder, True, True, False, False)

        Assert.True(File.Exists(Path.Combine(Folder, "Guide.epub")))
        Assert.True(File.Exists(Path.Combine(Folder, "mobile", "index.htm")))
    End Sub

    <Fact>
    Public Sub TocRowsSharingAPageOrPassingTheDepthLimitKeepBothOutputsWhole()
        Dim Folder As String = Book.NewBook()
        ' b.htm is a page twice, and Details, at the depth limit, has a child below it.
        File.WriteAllText(Path.Combine(Folder, "toc.json"), "[{""title"": ""Getting Started"", ""href"": ""a.htm"", ""children"": [{""title"": ""Installing"", ""href"": ""b.htm"", ""children"": [" &
                          "{""title"": ""Details"", ""href"": ""b.htm#d"", ""children"": [{""title"": ""Deeper"", ""href"": ""b.htm#e""}]}]}]}, {""title"": ""Installing again"", ""href"": ""b.htm""}]")
        Book.License(AvailFunctions.Ebooks Or AvailFunctions.MobileHelp)
        ' gettoc numbers the entries in book order: Getting Started 1, Installing 2, Details 3,
        ' Deeper 4, Installing again 5.
        MobileHelp.Main(Folder, True, True, False, False)

        Using Epub As ZipArchive = ZipFile.OpenRead(Path.Combine(Folder, "Guide.epub"))
            ' Only a.htm (item_1) and b.htm (item_2) get itemrefs. The sections b.htm#d and
            ' b.htm#e are no pages, and the second b.htm row adds no second itemref.
            Assert.Equal({"item_toc", "item_1", "item_2"}, Book.Xml(Epub, "metadata.opf").Descendants(Opf + "itemref").Select(Function(Item) Item.@idref))
            Assert.Empty(Book.Xml(Epub, "toc.ncx").Descendants(Ncx + "navPoint").Single(Function(Point) Point.Element(Ncx + "navLabel").Value = "Details").Elements(Ncx + "navPoint"))
        End Using
        ' Details, code 3, has a child, so the home page links its list page topics3 even though
        ' the ePUB TOC drops that child.
        Assert.Contains("<a href=""#topics3"">", File.ReadAllText(Path.Combine(Folder, "mobile", "index.htm")))
    End Sub

    <Fact>
    Public Sub MobileHelpForAPhpBookWithoutAnIndexPageLinksItsOwnHomePage()
        Dim Folder As String = Book.NewBook()
        ' With index.php as the home page and no index page, no link may name index.htm; the home
        ' page's search link and the jump page both use .php.
        File.Delete(Path.Combine(Folder, "indexpage.htm"))
        For Each Name As String In {"index", "basicmetadata", "rolemetadata"}
            File.Move(Path.Combine(Folder, Name & ".htm"), Path.Combine(Folder, Name & ".php"))
        Next
        ' The TOC's links to the metadata pages are renamed to match the moved files.
        File.WriteAllText(Path.Combine(Folder, "toc.json"), File.ReadAllText(Path.Combine(Folder, "toc.json")).Replace("metadata.htm", "metadata.php"))
        Book.License(AvailFunctions.MobileHelp)
        MobileHelp.Main(Folder, False, True, False, False)

        Dim Mobile As String = Path.Combine(Folder, "mobile")
        Dim Home As String = File.ReadAllText(Path.Combine(Mobile, "index.php"))
        Assert.Contains("<a href=""index.php#search""", Home)
        Assert.DoesNotContain("index.htm", Home)
        Assert.DoesNotContain("index.htm", File.ReadAllText(Path.Combine(Mobile, "b.htm")))
        Assert.True(File.Exists(Path.Combine(Mobile, "jumpto.php")))
    End Sub

    <Fact>
    Public Sub TrialLicenceMarksTopicPagesOnly()
        Dim Folder As String = Book.NewBook()
        ' With a trial licence the trial mark goes into topic pages such as a.htm, but not into
        ' the cover or the index page.
        Book.License(AvailFunctions.Ebooks, Trial:=True)
        MobileHelp.Main(Folder, True, False, True, True)

        Using Epub As ZipArchive = ZipFile.OpenRead(Path.Combine(Folder, "Guide.epub"))
            Assert.Contains("Trial version", Book.Text(Epub, "content/a.htm"))
            Assert.DoesNotContain("Trial version", Book.Text(Epub, "content/cover.htm"))
            Assert.DoesNotContain("Trial version", Book.Text(Epub, "content/indexpage.htm"))
        End Using
    End Sub

End Class

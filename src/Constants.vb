''' <summary>
''' Holds shared values: four command-line switch tokens as true Const strings, plus five
''' module-level Object variables that, unlike the Consts, can be reassigned at run time by any
''' code.
''' </summary>
Module Constants

    Public Const CLO_MOBILE_HELP As String = "/mh"
    Public Const CLO_EPUB As String = "/epub"
    Public Const CLO_EPUB_CSS As String = "/css"
    Public Const CLO_PUBLISHING_FOLDER As String = "/pf"

    Public AIT_NAME As Object = "Author-it"
    Public JOBMODE_SILENT As Object = 1
    Public JOBMODE_DONTRUN As Object = 2
    Public DOWNLOAD_ADDRESS As Object = "http://www.vendor-site.example/site/authorit/talnonias/"
    Public HELP_ADDRESS As Object = "http://www.vendor-site.example/site/authorit/help/talnonias/"

End Module

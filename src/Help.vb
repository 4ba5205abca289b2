''' <summary>
''' The help pages of the program's topics, on the help site at Constants.HELP_ADDRESS.
''' </summary>
Module Help

    Public Const HELP_MAIN As String = "index.htm"
    Public Const HELP_LICENCE As String = "licence.htm"
    Public Const HELP_EPUB As String = "epub.htm"
    Public Const HELP_EPUB_CSS As String = "epub_stylesheet.htm"

    Public Sub ShowHelp(ByVal Topic As String)
        System.Diagnostics.Process.Start(Constants.HELP_ADDRESS & Topic)
    End Sub

End Module

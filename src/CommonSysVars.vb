Module CommonSysVars

    ''' <summary>
    ''' When the program was built: the time its program file was written.
    ''' </summary>
    Public ReadOnly BUILD_DATE As Date = System.IO.File.GetLastWriteTime(GetType(CommonSysVars).Assembly.Location)
    Public Const EMAIL As String = "support@vendor-site.example"
    Public Const WEBSITE As String = "http://www.vendor-site.example/"
    Public Const BASE_VERSION As String = "1.0"

End Module

Module sysvars

    Public Const APP_NAME As String = "Talnonias"
    Public ReadOnly APP_VERSION As String = GetType(sysvars).Assembly.GetName().Version.ToString()

    ''' <summary>
    ''' The functions a licence can grant. A licence's function matrix packs them into one integer,
    ''' one bit each (see General.IsOptionSet).
    ''' </summary>
    Public Enum AvailFunctions As Integer
        SuperUser = 1
        MobileHelp = 2
        Ebooks = 4
        Jobs = 8
    End Enum

End Module

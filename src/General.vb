Module General
    Public Function GetCommandLineOption(ByVal CommandLineOption As String) As String
        Dim OptionFound As String = ""
        ' Later matches overwrite earlier ones, so a repeated switch returns the value after its
        ' last occurrence, and a switch with nothing after it returns "".
        For i = 0 To My.Application.CommandLineArgs.Count - 1
            If My.Application.CommandLineArgs.Item(i) = CommandLineOption AndAlso (i + 1) < My.Application.CommandLineArgs.Count Then
                OptionFound = My.Application.CommandLineArgs.Item(i + 1)
            End If
        Next i
        Return OptionFound
    End Function
    Public Function CommandLineOptionExists(ByVal CommandLineOption As String) As Boolean
        Dim OptionFound As Boolean = False
        For i = 0 To My.Application.CommandLineArgs.Count - 1
            If My.Application.CommandLineArgs.Item(i) = CommandLineOption Then
                OptionFound = True
            End If
        Next i
        Return OptionFound
    End Function
    ''' <summary>
    ''' If OptionBit holds several bits, True means at least one of them is set.
    ''' </summary>
    Public Function IsOptionSet(ByVal OptionInteger As Integer, ByVal OptionBit As Integer)

        ' Returns True or False depending on whether a packed preference integer has a specified
        ' bit set or not, where OptionInteger is the preference integer, and OptionBit is the bit mask to be inspected.

        Return CBool(OptionInteger And OptionBit)
    End Function

    Public Function JoinDelimiteredString(ByVal FirstString As String, ByVal SecondString As String, ByVal Delimiter As String)
        ' Nothing compares equal to "" here, so it counts as empty. The delimiter appears only
        ' when both pieces have text.
        If FirstString = "" And SecondString = "" Then
            Return ""
        ElseIf FirstString <> "" And SecondString <> "" Then
            Return FirstString + Delimiter + SecondString
        ElseIf FirstString = "" Then
            Return SecondString
        Else
            Return FirstString
        End If
    End Function

End Module

' STAND-IN for the VBScript regular expression COM library (VBScript_RegExp_55), which is not to
' be had here. Only the members that MobileHelp calls, doing the work with
' System.Text.RegularExpressions.
Namespace VBScript_RegExp_55

    Public Class RegExp

        Public Pattern As String = ""
        Public IgnoreCase As Boolean = False
        ' False means the first match only, for Execute and Replace alike.
        Public [Global] As Boolean = False

        Private Function GetRegex() As System.Text.RegularExpressions.Regex
            Return New System.Text.RegularExpressions.Regex(Pattern, If(IgnoreCase, System.Text.RegularExpressions.RegexOptions.IgnoreCase, System.Text.RegularExpressions.RegexOptions.None))
        End Function

        ' Like the COM library, Execute and Replace take a Nothing source string as "".
        Public Function Execute(ByVal SourceString As String) As MatchCollection
            If SourceString Is Nothing Then SourceString = ""
            Dim Found As New List(Of Match)
            Dim ThisMatch As System.Text.RegularExpressions.Match = GetRegex().Match(SourceString)
            Do While ThisMatch.Success
                Found.Add(New Match(ThisMatch))
                If Not [Global] Then Exit Do
                ThisMatch = ThisMatch.NextMatch()
            Loop
            Return New MatchCollection(Found)
        End Function

        Public Function Replace(ByVal SourceString As String, ByVal ReplaceString As String) As String
            If SourceString Is Nothing Then SourceString = ""
            Return GetRegex().Replace(SourceString, ReplaceString, If([Global], -1, 1))
        End Function

    End Class

    Public Class MatchCollection
        Implements IEnumerable

        Private pMatches As List(Of Match)

        Friend Sub New(ByVal Matches As List(Of Match))
            pMatches = Matches
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return pMatches.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Match
            Get
                Return pMatches(Index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return pMatches.GetEnumerator()
        End Function

    End Class

    Public Class Match

        Private pMatch As System.Text.RegularExpressions.Match

        Friend Sub New(ByVal FoundMatch As System.Text.RegularExpressions.Match)
            pMatch = FoundMatch
        End Sub

        ' SubMatches(0) is the first capturing group.
        Public ReadOnly Property SubMatches(ByVal Index As Integer) As String
            Get
                Return pMatch.Groups(Index + 1).Value
            End Get
        End Property

    End Class

End Namespace

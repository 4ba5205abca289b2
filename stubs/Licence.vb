' STAND-IN for the maker's licence-key check, which cannot be had here.
' It accepts no key: IsValidKey always answers False, so the program's licence check stays in
' force and no start, setting or date gets past it. It answers unpaid (IsTrial) and grants no
' function (FunctionMatrix 0); only a test's own code sets these, to begin behind the check.
Public Class Licence

    Public FunctionMatrix As Integer = 0
    Public IsTrial As Boolean = True
    Private pKeyEncrypted As String
    Private pFolder As String

    Public Sub New(ByVal Key As String, ByVal Folder As String)
        pKeyEncrypted = Key
        pFolder = Folder
    End Sub

    Public Property KeyEncrypted() As String
        Get
            KeyEncrypted = pKeyEncrypted
        End Get
        Set(ByVal value As String)
            pKeyEncrypted = value
        End Set
    End Property

    Public Function IsValidKey(ByVal Company As String) As Boolean
        Return False
    End Function

    Public Function AccessToFunction(ByVal Matrix As Integer, ByVal FunctionBit As Integer) As Boolean
        Return General.IsOptionSet(Matrix, FunctionBit)
    End Function

End Class

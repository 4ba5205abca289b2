''' <summary>
''' Holds one metadata entry as four independent strings (name, value, file-as form and role type),
''' each behind a plain get/set property with no validation. Any field stays Nothing until it is
''' set, and empty or duplicate values are stored as given.
''' </summary>
Public Class Metadata

    Private pName As String
    Private pFileAs As String
    Private pValue As String
    Private pRoleType As String

    Public Property Name() As String
        Get
            Name = pName
        End Get
        Set(ByVal value As String)
            pName = value
        End Set
    End Property

    Public Property Value() As String
        Get
            Value = pValue
        End Get
        Set(ByVal value As String)
            pValue = value
        End Set
    End Property

    Public Property FileAs() As String
        Get
            FileAs = pFileAs
        End Get
        Set(ByVal value As String)
            pFileAs = value
        End Set
    End Property

    Public Property RoleType() As String
        Get
            RoleType = pRoleType
        End Get
        Set(ByVal value As String)
            pRoleType = value
        End Set
    End Property

End Class

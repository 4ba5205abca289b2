''' <summary>
''' Stores one topic entry as plain get/set properties with no validation. The entry covers identity
''' and text (a Long code, heading and HREF), position (an Integer parent and level), two flags, and
''' a type. TopicTypeCode numbers its members from 1, so a new Topic's TopicType holds 0, which
''' matches none of them, until it is assigned. Nothing here ties HasChildren or Level to other
''' topics' Parent values, so the code that builds a set of topics must keep them consistent.
''' </summary>
Public Class Topic

    Public Enum TopicTypeCode As Integer
        Topic = 1
        BasicMetadata = 2
        RoleMetadata = 3
        Cover = 4
        Index = 5
        TOC = 6
    End Enum

    Private pCode As Long
    Private pHeading As String
    Private pHref As String
    Private pParent As Integer
    Private pLevel As Integer
    Private pHasChildren As Boolean
    Private pTopicType As TopicTypeCode
    Private pStartNewPage As Boolean

    Public Property Code() As Long
        Get
            Code = pCode
        End Get
        Set(ByVal value As Long)
            pCode = value
        End Set
    End Property

    Public Property Heading() As String
        Get
            Heading = pHeading
        End Get
        Set(ByVal value As String)
            pHeading = value
        End Set
    End Property

    Public Property HREF() As String
        Get
            HREF = pHref
        End Get
        Set(ByVal value As String)
            pHref = value
        End Set
    End Property

    Public Property Parent() As Integer
        Get
            Parent = pParent
        End Get
        Set(ByVal value As Integer)
            pParent = value
        End Set
    End Property

    Public Property Level() As Integer
        Get
            Level = pLevel
        End Get
        Set(ByVal value As Integer)
            pLevel = value
        End Set
    End Property

    Public Property HasChildren() As Boolean
        Get
            HasChildren = pHasChildren
        End Get
        Set(ByVal value As Boolean)
            pHasChildren = value
        End Set
    End Property

    Public Property TopicType() As TopicTypeCode
        Get
            TopicType = pTopicType
        End Get
        Set(ByVal value As TopicTypeCode)
            pTopicType = value
        End Set
    End Property

    Public Property StartNewPage() As Boolean
        Get
            StartNewPage = pStartNewPage
        End Get
        Set(ByVal value As Boolean)
            pStartNewPage = value
        End Set
    End Property

End Class

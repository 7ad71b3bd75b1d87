''' <summary>
''' Holds the parameters and the results of an actor search.
''' </summary>
Public Class ActorSearchResultsParams

    Private _URL As String 'URL to actor detail
    Private _ID As String 'Site ID stored as string
    Private _UID As String 'Site UID
    Private _IsAdult As Boolean 'Determines if actor is adult
    ''' <summary>
    ''' Created empty by the constructor, so results can be added without a null check. Assigning
    ''' through the property can replace it with another dictionary or with Nothing.
    ''' </summary>
    Private _CastPerformerSearchResultsList As Dictionary(Of String, Cast_Performer) 'Search results of each actor
    ''' <summary>
    ''' A separate flag that the constructor sets to False. Nothing in this class keeps it in step
    ''' with the dictionary's count, so whoever fills the results must set it.
    ''' </summary>
    Private _HasResults As Boolean
    Private _tagcategory As String 'Tag category of the search
    Private _bio As String 'Actor biography
    Private _img As String 'URL for the actor image
    Private _search As String 'Actor name to search
    Private _MySelectedData As String 'Selected data from the search results
    ''' <summary>
    ''' Only the adult flag, the tag category and the search text come from the caller. URL, ID,
    ''' UID, Bio, Img and MySelectedData start as "" rather than Nothing. All values are assigned
    ''' through the properties, not the fields.
    ''' </summary>
    Public Sub New(__isadult As Boolean, __tagcategory As String, __search As String)
        URL = ""
        ID = ""
        UID = ""
        IsAdult = __isadult
        Tagcategory = __tagcategory
        Bio = ""
        Img = ""
        Search = __search
        MySelectedData = ""

        HasResults = False
        CastPerformerSearchResultsList = New Dictionary(Of String, Cast_Performer)
    End Sub

    Public Property URL As String
        Get
            Return _URL
        End Get
        Set(value As String)
            _URL = value
        End Set
    End Property
    Public Property ID As String
        Get
            Return _ID
        End Get
        Set(value As String)
            _ID = value
        End Set
    End Property
    Public Property UID As String
        Get
            Return _UID
        End Get
        Set(value As String)
            _UID = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the dictionary instance itself, so entries a caller adds through it are visible to
    ''' every other holder of this object.
    ''' </summary>
    Public Property CastPerformerSearchResultsList As Dictionary(Of String, Cast_Performer)
        Get
            Return _CastPerformerSearchResultsList
        End Get
        Set(value As Dictionary(Of String, Cast_Performer))
            _CastPerformerSearchResultsList = value
        End Set
    End Property

    Public Property HasResults As Boolean
        Get
            Return _HasResults
        End Get
        Set(value As Boolean)
            _HasResults = value
        End Set
    End Property

    Public Property IsAdult As Boolean
        Get
            Return _IsAdult
        End Get
        Set(value As Boolean)
            _IsAdult = value
        End Set
    End Property

    Public Property Tagcategory As String
        Get
            Return _tagcategory
        End Get
        Set(value As String)
            _tagcategory = value
        End Set
    End Property

    Public Property Bio As String
        Get
            Return _bio
        End Get
        Set(value As String)
            _bio = value
        End Set
    End Property

    Public Property Img As String
        Get
            Return _img
        End Get
        Set(value As String)
            _img = value
        End Set
    End Property

    Public Property Search As String
        Get
            Return _search
        End Get
        Set(value As String)
            _search = value
        End Set
    End Property

    Public Property MySelectedData As String
        Get
            Return _MySelectedData
        End Get
        Set(value As String)
            _MySelectedData = value
        End Set
    End Property
End Class

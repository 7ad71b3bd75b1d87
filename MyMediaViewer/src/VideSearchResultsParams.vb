''' <summary>
''' The parameters and the results of an online video search (Adult DVD Empire or TMDb) for one
''' video, as ActorSearchResultsParams is for an actor.
''' </summary>
Public Class VideSearchResultsParams

    Private _IsAdult As Boolean 'Adult DVD Empire (True) or TMDb (False)
    Private _Mediatype As Integer 'TMDb media type of the match: 1 movie, 2 tv
    Private _OnlineVideoSearchResultsList As Dictionary(Of String, OnlineVideo_SearchResults)
    Private _HasResults As Boolean
    Private _FirstID As String 'Site ID of the chosen result; Nothing until one is chosen
    Private _MySelectedData As String 'Key of the result picked in the dialog

    ''' <summary>
    ''' The results dictionary starts empty and FirstID Nothing (the callers test IsNothing before
    ''' taking it from the picked row).
    ''' </summary>
    Public Sub New(__isadult As Boolean, __mediatype As Integer)
        IsAdult = __isadult
        Mediatype = __mediatype
        OnlineVideoSearchResultsList = New Dictionary(Of String, OnlineVideo_SearchResults)
        HasResults = False
        FirstID = Nothing
        MySelectedData = ""
    End Sub

    Public Property IsAdult As Boolean
        Get
            Return _IsAdult
        End Get
        Set(value As Boolean)
            _IsAdult = value
        End Set
    End Property

    Public Property Mediatype As Integer
        Get
            Return _Mediatype
        End Get
        Set(value As Integer)
            _Mediatype = value
        End Set
    End Property

    Public Property OnlineVideoSearchResultsList As Dictionary(Of String, OnlineVideo_SearchResults)
        Get
            Return _OnlineVideoSearchResultsList
        End Get
        Set(value As Dictionary(Of String, OnlineVideo_SearchResults))
            _OnlineVideoSearchResultsList = value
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

    Public Property FirstID As String
        Get
            Return _FirstID
        End Get
        Set(value As String)
            _FirstID = value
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

''' <summary>
''' Carries a media item's id, name and type along with the title, description, string tags, box
''' cover, fanart and rating for it; the constructor starts text empty, collections empty and rating
''' 0.0.
''' </summary>
Public Class NFOImportData
    Public mediaID As Integer
    Public mediaName As String
    Public mediaType As mediaTypes

    Public Title As String
    Public Description As String
    Public Tags As Dictionary(Of String, String)
    Public Boxcover As String
    Public Fanart As Collection
    Public Rating As Double

    Public Sub New(_mediaID As Integer, _mediaName As String, _mediaType As mediaTypes)
        mediaID = _mediaID
        mediaName = _mediaName
        mediaType = _mediaType

        Title = ""
        Description = ""
        Tags = New Dictionary(Of String, String)
        Boxcover = ""
        Fanart = New Collection
        Rating = 0.0
    End Sub
End Class

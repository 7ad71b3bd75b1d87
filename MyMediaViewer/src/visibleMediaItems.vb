''' <summary>
''' The media written to the current pages (g_VisibleMediaItems): ID to full file name, for the
''' thumbnail layout and the grid layout of the video and the picture page.
''' </summary>
Public Class visibleMediaItems
    Public videoThumb As New Dictionary(Of Integer, String)
    Public videoGrid As New Dictionary(Of Integer, String)
    Public imageThumb As New Dictionary(Of Integer, String)
    Public imageGrid As New Dictionary(Of Integer, String)

    ''' <summary>
    ''' mtype: 0 (or mediaTypes.movie/videos) for a video, anything else a picture. layout:
    ''' pageDisplaySettingsLayout, 0 thumbnails, 1 grid.
    ''' </summary>
    Private Function getItems(ByVal mtype As Integer, ByVal layout As Integer) As Dictionary(Of Integer, String)
        Dim isVideo As Boolean = (mtype = 0 OrElse mtype = mediaTypes.movie OrElse mtype = mediaTypes.videos)
        If isVideo Then
            Return If(layout = pageDisplaySettingsLayout.movielist, videoGrid, videoThumb)
        End If
        Return If(layout = pageDisplaySettingsLayout.movielist, imageGrid, imageThumb)
    End Function

    ''' <summary>A second add of the same ID keeps the newer name.</summary>
    Public Sub addMediaItem(ByVal mtype As Integer, ByVal layout As Integer, ByVal id As Integer, ByVal name As String)
        getItems(mtype, layout)(id) = name
    End Sub

    Public Sub removeMediaItem(ByVal mtype As Integer, ByVal layout As Integer, ByVal id As Integer)
        getItems(mtype, layout).Remove(id)
    End Sub

    Public Sub clearVideoItems()
        videoThumb.Clear()
        videoGrid.Clear()
    End Sub

    Public Sub clearImageItems()
        imageThumb.Clear()
        imageGrid.Clear()
    End Sub
End Class

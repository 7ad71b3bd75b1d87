''' <summary>
''' Filters of the video folder page (folder name pattern, hide empty folders) and the folder count
''' before filtering. Kept per navigation level in videonavigationObj, which is serialized.
''' </summary>
<Serializable()> Public Class ezfp_videofolder_filters
    Public ezfp_filter_foldername As String = ""
    Public ezfp_filter_emptyfolders As Boolean = False
    Public hasFilters As Boolean = False
    Public originalCount As Integer = 0
End Class

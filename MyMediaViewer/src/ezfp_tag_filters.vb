''' <summary>
''' The filter of a tag category page (g_ezfp_videotag_filters, g_ezfp_imagetag_filters). A leading
''' or trailing * or % in ezfp_filter_tag matches the end or the start of the tag.
''' </summary>
Public Class ezfp_tag_filters
    Public hasFilters As Boolean
    Public ezfp_filter_tag As String = ""
    Public originalCount As Integer
End Class

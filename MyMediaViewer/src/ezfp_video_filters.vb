''' <summary>
''' The filter panel of the video page (setVideoFilterValue). The options are the 1-based positions
''' of the entries offered by doCreateFilterControls, 0 when not set. originalCount is the number of
''' videos before filtering.
''' </summary>
Public Class ezfp_video_filters
    Public hasFilters As Boolean
    Public ezfp_filter_category_option As Integer
    Public ezfp_filter_folder_option As Integer
    Public ezfp_filter_filename As String = ""
    Public ezfp_filter_tags As String = ""
    ''' <summary>IDs of the tags matching ezfp_filter_tags; Nothing until they are looked up.</summary>
    Public ezfp_filter_tagids As List(Of Integer)
    Public ezfp_filter_length_option As Integer
    Public ezfp_filter_size_option As Integer
    Public ezfp_filter_width_option As Integer
    Public ezfp_filter_orientation_option As Integer
    Public ezfp_filter_kbps_option As Integer
    Public ezfp_filter_rating_option As Integer
    Public ezfp_filter_type_option As Integer
    Public originalCount As Integer
End Class

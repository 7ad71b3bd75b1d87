''' <summary>
''' Category name by category id (EZFP_MediaFolderCache.g_videoCategoryLookup / g_imageCategoryLookup).
''' </summary>
<Serializable()> Public Class mediaCategoryLookup
    Public category As String = ""
End Class

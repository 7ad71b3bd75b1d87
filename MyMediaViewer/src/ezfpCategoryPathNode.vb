''' <summary>
''' A library folder of a category (paths table): the folder path, the category id and its name.
''' Kept in EZFP_MediaFolderCache, which is saved with BinaryFormatter.
''' </summary>
<Serializable()> Public Class ezfpCategoryPathNode
    Public path As String = ""
    Public categoryid As Integer = -1
    Public category As String = ""
End Class

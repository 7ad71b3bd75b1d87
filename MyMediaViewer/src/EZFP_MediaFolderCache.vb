''' <summary>
''' Holds, as one serializable object, the folder lists and category lookups for two media kinds.
''' The fields above the photos comment pair an integer-keyed video category lookup with ArrayList
''' folder lists, and the photo group repeats that layout for images. The last two dictionaries map
''' a string key to a list of category path nodes and match keys without regard to case. The class
''' has no methods: other code fills and reads its public fields directly.
''' </summary>
<Serializable()> Public Class EZFP_MediaFolderCache
    Public g_videoCategoryLookup As New Dictionary(Of Integer, mediaCategoryLookup)
    Public videoFoldersOnly_completefolderList As New ArrayList
    Public videoFoldersOnly_folderDirList As New ArrayList
    Public videoFoldersOnly_subfolderDirList As New ArrayList
    Public videoFoldersOnly_base_subfolderDirList As New ArrayList

    Public folderDirList As New ArrayList
    Public subfolderDirList As New ArrayList
    Public base_subfolderDirList As New ArrayList

    'photos
    Public g_imageCategoryLookup As New Dictionary(Of Integer, mediaCategoryLookup)
    Public imageFoldersOnly_completefolderList As New ArrayList
    Public imageFoldersOnly_folderDirList As New ArrayList
    Public imageFoldersOnly_subfolderDirList As New ArrayList
    Public imageFoldersOnly_base_subfolderDirList As New ArrayList

    Public picfolderDirList As New ArrayList
    Public picsubfolderDirList As New ArrayList
    Public base_picsubfolderDirList As New ArrayList

    Public ezfp_ImageCategoryFolderList As New Dictionary(Of String, List(Of ezfpCategoryPathNode))(StringComparer.OrdinalIgnoreCase)
    Public ezfp_VideoCategoryFolderList As New Dictionary(Of String, List(Of ezfpCategoryPathNode))(StringComparer.OrdinalIgnoreCase)

End Class

''' <summary>
''' The tag categories (searchCrit) and the tag category page last shown, saved to the cache folder
''' (tag.bin) with BinaryFormatter by doSetTagCategoryCollectionCache and read back at start-up.
''' </summary>
<Serializable()> Public Class TagCategoryCollectionCache
    Public searchCrit As searchCriteriaList
    Public tagCategoryPageHTML As New System.Text.StringBuilder
End Class

''' <summary>
''' Cached count of one folder (g_vidFolderCount / g_imgFolderCount, keyed by the folder id),
''' saved with BinaryFormatter in vfcache.bin and fcache.bin. count is the display text, e.g.
''' "12 videos" or "3 folders".
''' </summary>
<Serializable()> Public Structure ezfpFolderCntParams
    Dim id As String
    Dim count As String
    Dim isMultiFolder As Boolean
    Dim isRootFolder As Boolean
    Dim path As String
End Structure

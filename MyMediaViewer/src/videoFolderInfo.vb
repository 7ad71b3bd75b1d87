''' <summary>
''' The folders listed on the folder page: l_videoFolderInfo and l_pictureFolderInfo. The root
''' folders are the library paths of the category; totalFolders are the folders shown (a root
''' entry carries the EZFP_ROOT_FOLDER prefix). Saved with BinaryFormatter (vlastviewf.bin).
''' </summary>
<Serializable()> Public Class videoFolderInfo
    Public totalFolders As New List(Of String)
    Public totalRootFolders As New List(Of String)
End Class

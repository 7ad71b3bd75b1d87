''' <summary>
''' One level of the video folder navigation (vidnavigationObj, keyed 0 to Count-1). Kept in
''' VideoHistoryObj, which is saved with BinaryFormatter, so it is serializable.
''' </summary>
<Serializable()> Public Class videonavigationObj
    Public category As String = ""
    Public displayname As String = ""
    Public fpath As String = ""
    Public page As Integer = 1
    Public totalFolders As New List(Of String)
    Public totalRootFolders As New List(Of String)
    Public ezfp_videofolder_filters As New ezfp_videofolder_filters
End Class

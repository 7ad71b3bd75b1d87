''' <summary>
''' One level of the picture folder navigation (imgnavigationObj, keyed 0 to Count-1). Kept in
''' ImageHistoryObj, which is saved with BinaryFormatter, so it is serializable.
''' </summary>
<Serializable()> Public Class imagenavigationObj
    Public category As String = ""
    Public displayname As String = ""
    Public fpath As String = ""
    Public page As Integer = 1
    Public totalFolders As New List(Of String)
    Public totalRootFolders As New List(Of String)
    Public ezfp_imagefolder_filters As New ezfp_imagefolder_filters
End Class

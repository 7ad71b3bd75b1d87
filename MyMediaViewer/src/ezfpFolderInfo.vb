''' <summary>A folder and its creation time, for sorting the folder pages by date.</summary>
Public Class ezfpFolderInfo
    Public folder As String = ""
    Public createdate As Date
End Class

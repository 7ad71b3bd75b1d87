''' <summary>
''' One database of the list in g_ezfpDatabases: path is the folder (ending with a slash), dbname
''' the file name, so path &amp; dbname is the full path.
''' </summary>
Public Class ezfpDatabases
    Public path As String = ""
    Public dbname As String = ""
End Class

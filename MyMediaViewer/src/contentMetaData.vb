''' <summary>
''' Tags, title and rating read from a file's own metadata (getMetadatainfo).
''' </summary>
Public Class contentMetaData
    ''' <summary>Values separated by ";".</summary>
    Public tags As String = ""
    Public Title As String = ""
    ''' <summary>0 to 10, as the library stores ratings.</summary>
    Public rating As Integer = 0
End Class

''' <summary>
''' The query behind the media shown (ezfpSQLObjectVideo, ezfpSQLObjectImage) or behind a slideshow
''' (ezfpSQLObjectSlideshow): the SQL text, its parameters in order ({0}, {1}... as in
''' getImagesBySQLMain, 1-based Collection) and the comma list hasKeywordData loads into tmp_keyword
''' before the query runs ("{HASDATA}" when tmp_keyword2 already holds the rows).
''' </summary>
<Serializable()> Public Class ezfpSQLObject
    Public SQL As String
    Public params As Microsoft.VisualBasic.Collection
    Public keywords As String = ""
End Class

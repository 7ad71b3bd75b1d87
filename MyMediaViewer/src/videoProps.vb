''' <summary>
''' One row of the video list (g_videoGridRows, keyed by the 0-based row index), filled from a
''' movies row by populateVPropsFromVideo. convertVPropstoDisplayString turns a member into the
''' text the pages and the grid show. "U" in tags, rawtags, cast, rawcast, playlists and
''' videoclips means the value has not been read yet; the grid reads it on first render.
''' </summary>
Public Class videoProps
    Public ID As Integer
    Public fileName As String = ""
    ''' <summary>Folder of the file, ending with a separator, so fullpath &amp; fileName is the file.</summary>
    Public fullpath As String = ""
    Public title As String = ""
    Public checksum As String = ""
    Public extension As String = ""
    Public thumbname As String = ""
    Public mpaa As String = ""
    Public categoryid As Integer
    Public filesize As Double
    Public filedate As Date
    Public addeddate As Date
    Public width As Integer
    Public height As Integer
    ''' <summary>Kbps (movies.kbps).</summary>
    Public bitrate As Integer
    ''' <summary>Length in seconds (movies.length).</summary>
    Public duration As Integer
    ''' <summary>Length as text, hh:mm:ss (movies.lengthstring).</summary>
    Public durstring As String = ""
    Public fps As Double
    ''' <summary>0 to 10, two per star (movies.rating).</summary>
    Public rating As Integer
    ''' <summary>Play count (movies.plays).</summary>
    Public views As Integer
    ''' <summary>1 when the video has clips (movies.renamed holds that flag), otherwise 0.</summary>
    Public bookmarks As Integer
    Public tags As String = "U"
    Public rawtags As String = "U"
    Public cast As String = "U"
    Public rawcast As String = "U"
    Public playlists As String = "U"
    ''' <summary>Clip preview HTML of the row.</summary>
    Public videoclips As String = "U"
End Class

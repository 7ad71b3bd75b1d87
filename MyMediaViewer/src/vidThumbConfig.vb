''' <summary>
''' The settings of the video thumbnail sheets being made (the global vtc): grid, size, fonts
''' ("name:size:bold:italic:underline"), header colours ("#rrggbb"), timestamp corner (0 none, 1
''' top left, 2 top right, 3 bottom left, 4 bottom right) and the generator (2 frames through
''' ffmpeg, 3 mtn first). Filled by initVidThumbConfig from the settings, or by frmCustomThumbnail.
''' </summary>
Public Class vidThumbConfig
    Public filename As Boolean
    Public filesize As Boolean
    Public resolution As Boolean
    Public duration As Boolean
    Public tcols As Integer
    Public trows As Integer
    Public twidth As Integer
    Public theight As Integer
    Public borderwidth As Integer
    Public timestamp As Integer
    Public thumbtolerance As Integer
    Public snapshotpause As Integer
    Public thumbnailfont As String = ""
    Public timestampfont As String = ""
    Public headergradient As Boolean
    Public headerbackcolor As String = ""
    Public headerforecolor As String = ""
    Public uselogo As Boolean
    Public useheader As Boolean
    Public genversion As Integer
    Public mtnpath As String = ""
End Class

''' <summary>
''' The demuxers, video codecs and audio codecs mplayer lists (-demuxer help, -vc help, -ac help),
''' name to description. Serialized to the cache file mplayer.bin.
''' </summary>
<Serializable>
Public Class MPlayerSettings
    Public mplayer_demuxer As Dictionary(Of String, String)
    Public mplayer_video As Dictionary(Of String, String)
    Public mplayer_audio As Dictionary(Of String, String)
End Class

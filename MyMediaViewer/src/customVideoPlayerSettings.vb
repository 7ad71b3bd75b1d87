''' <summary>
''' A row of customplayersettings (g_customVideoPlayerSettings) with the player's icon.
''' clipcommandline is "asx", "m3u" or options with [start] [end] [startm] [endm] [startd] [endd];
''' instancetype is "Always", "Clips" or "Never"; active is 1 for the player chosen.
''' </summary>
Public Class customVideoPlayerSettings
    Public mediaplayername As String = ""
    Public exename As String = ""
    Public commandline As String = ""
    Public clipcommandline As String = ""
    Public instancetype As String = ""
    Public hotkey As String = ""
    Public active As Integer = 0
    Public playerIcon As Image
End Class

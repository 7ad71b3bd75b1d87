''' <summary>Size of a clip thumbnail and the second of the video it is taken at (genSnapshotThumb).</summary>
Public Class vthumbnailProps
    Public width As Integer
    Public height As Integer
    Public starttime As Integer
End Class

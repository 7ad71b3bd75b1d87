''' <summary>
''' Library totals for the status bar (gmediaContentInfo), cached with BinaryFormatter in
''' mcscache.bin. The display values are those of the media currently listed.
''' </summary>
<Serializable()> Public Class mediaContentInfo
    Public totalVideos As Integer
    Public totalVideoSize As Double
    Public displayVideos As Integer
    Public displayVideoSize As Double
    Public totalPictures As Integer
    Public totalPictureSize As Double
    Public displayPictures As Integer
    Public displayPictureSize As Double
End Class

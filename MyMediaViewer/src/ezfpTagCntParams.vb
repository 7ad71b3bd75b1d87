''' <summary>
''' One tag of a tag category page and its media count (g_vidTagCount, g_imgTagCount). count holds
''' the display text ("12 videos") once the background count has processed the tag.
''' </summary>
Public Structure ezfpTagCntParams
    Public tagid As String
    Public tag As String
    Public thumb As String
    Public count As String
    Public processed As Boolean
End Structure

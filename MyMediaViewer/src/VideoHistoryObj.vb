''' <summary>
''' One entry of the video navigation history (ezfp_VideoHistoryCollection) and of the recent
''' video searches. Saved with BinaryFormatter (vlastview.bin, video_rs.bin), so every member type
''' must be serializable. A Structure: doInitVideoHistoryObj fills defaults ByRef and
''' addVideoSearchPageToHistory stores the changed copy back.
''' </summary>
<Serializable()> Public Structure VideoHistoryObj
    Dim name As String
    Dim videoHistoryType As videoHistoryType
    ''' <summary>
    ''' The view a NAVHOMEVIDEOS entry came from; doNavigateVideoHistory replays that view instead.
    ''' </summary>
    Dim prevHistoryType As videoHistoryType
    Dim page As Integer
    Dim idx As Integer
    Dim quickFilter As String
    Dim savedSearch As String
    Dim selectedVideoFolderIDs As Microsoft.VisualBasic.Collection
    Dim currentvnavData As navigationData
    Dim navData As pageNavData
    ''' <summary>
    ''' Copy of the folder navigation levels at the time of the entry (keys 0 to Count-1).
    ''' </summary>
    Dim vidnavigationObj As Dictionary(Of Integer, videonavigationObj)
    Dim sql As String
    Dim parameters As String()
    Dim tmpParams As String
    Dim bHasVideoSearchCriteria As Boolean
    Dim videoFiltered As Boolean
    ''' <summary>
    ''' 1 to 5: which of optVidOptions1..5 was checked.
    ''' </summary>
    Dim videoDisplayType As Integer
    Dim videoClipSearch As Boolean
    Dim SearchSettingsID As Integer
End Structure

''' <summary>
''' One entry of the picture navigation history (ezfp_ImageHistoryCollection) and of the recent
''' picture searches. Saved with BinaryFormatter like VideoHistoryObj, so every member type must be
''' serializable. A Structure: doInitImageHistoryObj fills defaults ByRef and
''' addImageSearchPageToHistory stores the changed copy back.
''' </summary>
<Serializable()> Public Structure ImageHistoryObj
    Dim name As String
    Dim imageHistoryType As imageHistoryType
    Dim page As Integer
    ''' <summary>
    ''' Tag category of a TAGCATEGORY entry.
    ''' </summary>
    Dim idx As Integer
    Dim quickFilter As String
    Dim savedSearch As String
    Dim selectedImageFolderIDs As Microsoft.VisualBasic.Collection
    Dim currentinavData As navigationData
    Dim navData As pageNavData
    ''' <summary>
    ''' Copy of the folder navigation levels at the time of the entry (keys 0 to Count-1).
    ''' </summary>
    Dim imgnavigationObj As Dictionary(Of Integer, imagenavigationObj)
    ''' <summary>
    ''' Query of a search entry with its parameters and the keywords put into tmp_keyword.
    ''' </summary>
    Dim sql As String
    Dim parameters As String()
    Dim tmpParams As String
    Dim bHasPictureSearchCriteria As Boolean
    ''' <summary>
    ''' Set while the entry is replayed from the recent searches list.
    ''' </summary>
    Dim isRecentSearch As Boolean
    Dim SearchSettingsID As Integer
End Structure

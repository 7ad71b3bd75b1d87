''' <summary>
''' The folder view being shown: currentvnavData (videos) and currentinavData (pictures). A
''' Structure, so a history entry keeps its own copy. Saved inside the history objects with
''' BinaryFormatter.
''' </summary>
<Serializable()> Public Structure navigationData
    Dim category As String
    Dim fpath As String
    Dim displayname As String
    Dim backdisplay As String
    Dim selectedFolderID As String
    Dim page As Integer
    Dim ivideopage As Integer
    Dim ipicturepage As Integer
    ''' <summary>
    ''' True only while a page reached through the back navigation is being shown.
    ''' </summary>
    Dim navigateback As Boolean
    Dim use As Boolean
    Dim isrootfolder As Boolean
    Dim ismultifolder As Boolean
    Dim favoritefolders As Boolean
    Dim quickaccess As Boolean
End Structure

''' <summary>
''' A folder node of the folder tree waiting for its subfolder check (gFolderListing, keyed by
''' mtype followed by folder).
''' </summary>
Public Structure folderNodeInfo
    Dim folder As String
    Dim mtype As Integer
    Dim hassubdirs As Boolean
    Dim processed As Boolean
End Structure

''' <summary>
''' One group of the folder tree entries checked for a search (performMediaSearch), keyed by
''' category: type 1 is a whole category (node its name), type 2 folders of the category (node
''' path UDELIM subfolders flag, further folders after a double UDELIM).
''' </summary>
Public Structure folderNodeSearchObj
    Public type As Integer
    Public node As String
End Structure

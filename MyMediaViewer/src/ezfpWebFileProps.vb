''' <summary>
''' Name, extension, size and address of a file on the web (getFileDownloadProperties). A structure,
''' so an omitted value (Nothing) reads as empty with length 0.
''' </summary>
Public Structure ezfpWebFileProps
    Public url As String
    Public name As String
    Public ext As String
    ''' <summary>Bytes; -1 when the server sends no length.</summary>
    Public length As Long
End Structure

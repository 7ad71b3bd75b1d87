''' <summary>
''' The picture page request (navData), carried through the "parsedata:" url built by setPNavData
''' and read back by parseNavData: action, key (the folder path), page, backurl, lastfolder,
''' folderpage, ismultifolder, favoritefolders, quickaccess.
''' </summary>
<Serializable()> Public Structure pageNavData
    Dim action As String
    Dim key As String
    Dim page As Integer
    Dim backurl As String
    Dim lastfolder As String
    Dim folderpage As Integer
    Dim multifolderpage As Integer
    Dim ismultifolder As Boolean
    Dim favoritefolders As Boolean
    Dim quickaccess As Boolean
End Structure

''' <summary>
''' Title and tags of one picture of the picture page, looked up by bgwImageProps
''' (g_ezfpImageProps, keyed by the picture's position in tblPictures).
''' </summary>
Public Structure ezfpImageProps
    Dim imgID As Integer
    Dim position As Integer
    Dim ptags As String
    Dim ptitle As String
    Dim processed As Boolean
End Structure

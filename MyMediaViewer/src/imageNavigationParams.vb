''' <summary>
''' The request tmrNavImages_Tick runs (ezfpImageNavigationData): key selects the command and the
''' other fields are its arguments.
''' </summary>
Public Structure imageNavigationParams
    Dim key As Integer
    Dim cmd As Integer
    Dim idx As Integer
    Dim page As Integer
    Dim category As String
    Dim path As String
    Dim loadmore As Boolean
    Dim loadmoreType As Integer
    Dim refresh As Boolean
    Dim forceRefresh As Boolean
    Dim tPictureCount As Integer
    Dim genthumbsonly As Boolean
End Structure

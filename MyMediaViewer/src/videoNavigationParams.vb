''' <summary>
''' The request tmrNavMovies_Tick runs (ezfpVideoNavigationData): key selects the command and the
''' other fields are its arguments. navigating is True from the request until the page is done.
''' </summary>
Public Structure videoNavigationParams
    Dim key As Integer
    Dim cmd As Integer
    Dim idx As Integer
    Dim page As Integer
    Dim category As String
    Dim extradata As String
    Dim playlist As String
    Dim t As String
    Dim smovie As String
    Dim navInline As String
    Dim bypasswait As Boolean
    Dim loadmore As Boolean
    Dim loadmoreType As Integer
    Dim rememberLastPosition As Boolean
    Dim navigating As Boolean
End Structure

''' <summary>
''' State of the background count of the other media in a folder (g_backgroundContentCountByFolder):
''' cancel stops it, maxreached tells that it stopped at the maximum, total is the count so far.
''' </summary>
Public Structure backgroundContentCount
    Dim cancel As Boolean
    Dim maxreached As Boolean
    Dim total As Integer
End Structure

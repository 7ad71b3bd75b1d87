''' <summary>
''' Win32 RECT: the edges of a window in screen pixels (GetWindowRect).
''' </summary>
Public Structure RECT
    Public Left As Integer
    Public Top As Integer
    Public Right As Integer
    Public Bottom As Integer
End Structure

''' <summary>
''' Win32 POINT: a screen or client position in pixels.
''' </summary>
Public Structure POINTAPI
    Public X As Integer
    Public Y As Integer
End Structure

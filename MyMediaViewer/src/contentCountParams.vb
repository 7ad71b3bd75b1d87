''' <summary>
''' Result of the background media counts: mtype 0 videos, 1 pictures; path is the folder
''' counted, when one was.
''' </summary>
Public Structure contentCountParams
    Dim mtype As Integer
    Dim count As Integer
    Dim path As String
End Structure

''' <summary>
''' A video whose frame rate bgwVideoFPSGenerator reads (g_videoFPSDict, keyed by movieID). A
''' Structure: callers fill a plain Dim and store changed copies back into the dictionary.
''' </summary>
Public Structure videoFPSObject
    Dim movieID As String
    ''' <summary>Row index of the video in the list.</summary>
    Dim idx As Integer
    ''' <summary>Full path and name of the file.</summary>
    Dim videoname As String
    Dim fps As Double
    Dim completed As Boolean
End Structure

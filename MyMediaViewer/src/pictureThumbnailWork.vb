''' <summary>
''' A picture thumbnail to be made by the picture thumbnail workers (thumbWorker, thumbWorkerHQ,
''' keyed by mpos, the picture's position in tblPictures). A Structure: callers fill one declared
''' as Nothing, and the workers store the changed copy back. newfileName becomes the URI shown on
''' the page once the file origthumbname is written.
''' </summary>
Public Structure pictureThumbnailWork
    Dim fileName As String
    Dim newfileName As String
    Dim origthumbname As String
    Dim filesize As Double
    Dim imgID As Integer
    Dim mpos As Integer
    Dim pwidth As Integer
    Dim pheight As Integer
    Dim percentResize As Double
    Dim tSize As Double
    Dim updateDB As Boolean
    Dim updatepage As Boolean
    Dim done As Boolean
    Dim HQ As Boolean
    Dim isLQThumb As Boolean
End Structure

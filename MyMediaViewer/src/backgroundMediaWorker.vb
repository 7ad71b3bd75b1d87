''' <summary>
''' State of the media scan and download run in the background (backgroundMediaWorkerObject):
''' cancel is set by the cancel button and read by the loops, running while one is busy.
''' </summary>
Public Structure backgroundMediaWorker
    Dim cancel As Boolean
    Dim running As Boolean
End Structure

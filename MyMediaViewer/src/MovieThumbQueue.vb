''' <summary>
''' One entry of frmMakeVidThumbs' queue (MTQ), parallel to lstThumbQueue: status 0 queued, 1
''' being made, 2 done.
''' </summary>
Public Class MovieThumbQueue
    Public ID As Integer
    Public url As String = ""
    Public status As Integer
End Class

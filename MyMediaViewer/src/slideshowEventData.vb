''' <summary>
''' A slideshow command raised from a page (ezfpSlideshowEventData, doRaiseSlideshowEvent) and run
''' by doProcessSlideshowEvent: 1 page, 2 folders, 3 last, 4 saved slideshow data, 5 configure.
''' </summary>
Public Structure slideshowEventData
    Dim cmd As Integer
    Dim data As String
End Structure

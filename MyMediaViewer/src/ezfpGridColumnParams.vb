''' <summary>
''' One column of the video or picture grid (SlickGrid). columnId is the field name in the grid's
''' JSON rows, columnName the header text, columnVisibility "visible" or "hidden". Saved as
''' name:id:width:visibility (videogrid_doSaveGridColumnData, picturegrid_doSaveGridColumnData).
''' </summary>
Public Structure ezfpGridColumnParams
    Dim columnId As String
    Dim columnName As String
    Dim columnWidth As Integer
    Dim columnVisibility As String
End Structure

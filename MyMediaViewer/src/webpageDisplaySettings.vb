''' <summary>
''' Display settings of one kind of library page (pageDisplaySettingsKey): thumbnail size and page
''' zoom in percent, items per page for the Isotope layout, and columns x rows for the plain
''' layout. A copy is handed out, so changes go through the doSetWebDisplay... methods.
''' </summary>
Public Structure webpageDisplaySettings
    Dim thumbSize As Integer
    Dim isoThumbsPerPage As Integer
    Dim layoutColumns As Integer
    Dim layoutRows As Integer
    Dim webZoom As Integer
End Structure

''' <summary>
''' What the custom title bar allows for one form, filled by
''' doGlobalFormControls_getFormObjectReference.
''' </summary>
Public Class ezfpGlobalFormControls
    ''' <summary>
    ''' Borders and corners resize the form, and the title bar toggles full screen.
    ''' </summary>
    Public resizable As Boolean = False
    ''' <summary>
    ''' Dragging the form to a screen edge offers to snap it there.
    ''' </summary>
    Public snappable As Boolean = False
End Class

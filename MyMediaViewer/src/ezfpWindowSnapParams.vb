''' <summary>
''' Snap state of one window, kept per window handle by doGetWindowSnapObj/doSetWindowSnapObj.
''' snapkey is the edge being offered while dragging (0 none, 1 left, 2 whole screen, 3 right).
''' While snapping, snapRect is the target, initRect the bounds the window had when the offer
''' began and drawRect what the overlay shows. Once snapped, isSnapped is set and snapRect holds
''' the bounds to give back when the window is dragged away again.
''' </summary>
Public Structure ezfpWindowSnapParams
    Public snapkey As Integer
    Public isSnapped As Boolean
    Public initRect As Rectangle
    Public snapRect As Rectangle
    Public drawRect As Rectangle
End Structure

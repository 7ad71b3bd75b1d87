Imports System.Drawing.Drawing2D
''' <summary>
''' An image filter: ExecuteFilter returns the filtered image, scaled with the background colour
''' and interpolation set here.
''' </summary>
Public Interface IFilter
    Function ExecuteFilter(img As Image) As Image
    Property BackgroundColor() As Color
    Property Interpolation() As InterpolationMode
End Interface

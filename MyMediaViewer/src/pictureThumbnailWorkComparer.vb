''' <summary>
''' Orders pictureThumbnailWork items ascending by mpos, using mpos's own CompareTo.
''' </summary>
Public Class pictureThumbnailWorkComparer
    Implements IComparer(Of pictureThumbnailWork)

    Public Function Compare(p1 As pictureThumbnailWork, p2 As pictureThumbnailWork) As Integer Implements IComparer(Of pictureThumbnailWork).Compare
        Return p1.mpos.CompareTo(p2.mpos)
    End Function
End Class

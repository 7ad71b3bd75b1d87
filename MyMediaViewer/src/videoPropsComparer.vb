''' <summary>
''' Comparer sub-class for sorting matching entries
''' </summary>
Public Class videoPropsComparer
    Implements IComparer(Of videoProps)

    'Compare
    Function Compare(ByVal p1 As videoProps, ByVal p2 As videoProps) As Integer Implements IComparer(Of videoProps).Compare
        'Return the comparison
        Return p2.ID.CompareTo(p1.ID)
    End Function
End Class

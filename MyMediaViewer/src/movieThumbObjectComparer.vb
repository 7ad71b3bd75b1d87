' Sorts movieThumbObject items by descending ID, because Compare swaps its operands so the larger
' ID comes first.
Imports System.Collections.Generic

Public Class movieThumbObjectComparer

    Implements IComparer(Of movieThumbObject)

    Public Function Compare(ByVal p1 As movieThumbObject, ByVal p2 As movieThumbObject) As Integer Implements System.Collections.Generic.IComparer(Of movieThumbObject).Compare
        Return p2.ID.CompareTo(p1.ID)
    End Function
End Class

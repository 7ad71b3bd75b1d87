''' <summary>
''' Treats two pictures as equal when their IDs are equal and hashes by ID, so collections using
''' this comparer collapse same-ID pictures.
''' </summary>
Public Class PictureComparer
    Implements IEqualityComparer(Of pictures)

    Public Function Equals1(x As pictures, y As pictures) As Boolean Implements IEqualityComparer(Of pictures).Equals
        Return x.ID.Equals(y.ID)
    End Function

    Public Function GetHashCode1(obj As pictures) As Integer Implements IEqualityComparer(Of pictures).GetHashCode
        Return obj.ID.GetHashCode
    End Function
End Class

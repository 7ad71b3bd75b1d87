''' <summary>
''' Treats two movies as equal when their IDs are equal and hashes by ID, so collections using this
''' comparer collapse same-ID movies.
''' </summary>
Public Class MovieComparer
    Implements IEqualityComparer(Of movies)

    Public Function Equals1(x As movies, y As movies) As Boolean Implements IEqualityComparer(Of movies).Equals
        Return x.ID.Equals(y.ID)
    End Function

    Public Function GetHashCode1(obj As movies) As Integer Implements IEqualityComparer(Of movies).GetHashCode
        Return obj.ID.GetHashCode
    End Function
End Class

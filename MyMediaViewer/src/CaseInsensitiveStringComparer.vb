''' <summary>
''' Compares strings for equality ignoring case under invariant-culture rules. It hashes with the
''' matching framework comparer, so equal strings such as "Actor" and "ACTOR" always fall into the
''' same dictionary bucket.
''' </summary>
Public Class CaseInsensitiveStringComparer
    Implements IEqualityComparer(Of String)
    Public Overloads Function Equals(ByVal x As String, ByVal y As String) As Boolean Implements IEqualityComparer(Of String).Equals
        If String.Compare(x, y, StringComparison.InvariantCultureIgnoreCase) = 0 Then
            Return True
        End If
        Return False
    End Function
    Public Overloads Function GetHashCode(ByVal obj As String) As Integer Implements System.Collections.Generic.IEqualityComparer(Of String).GetHashCode
        Return StringComparer.InvariantCultureIgnoreCase.GetHashCode(obj)
    End Function
End Class

''' <summary>
''' Gives a random but repeatable order. Each item's GetHashCode is run through SHA1, the 20-byte
''' digest is folded into an Int32 by XORing its five 4-byte chunks, and the result is XORed with a
''' per-instance random salt. One instance orders consistently, a new instance orders differently,
''' and items with equal hash codes compare equal.
''' </summary>
Public Class Randomizer(Of T)
    Implements IComparer(Of T)

    Private Shared Salter As New Random
    Private Shared sha As New System.Security.Cryptography.SHA1CryptoServiceProvider()

    Private Salt As Integer = Salter.Next(Int32.MinValue, Int32.MaxValue)

    Private Function HashNSalt(ByVal x As Integer) As Integer
        Dim num() As Byte = sha.ComputeHash(BitConverter.GetBytes(x))
        Dim res As Integer = 0
        For i As Integer = 0 To num.Length - 1 Step 4
            res = res Xor BitConverter.ToInt32(num, i)
        Next
        Return res Xor Salt
    End Function

    Public Function Compare(ByVal x As T, ByVal y As T) As Integer Implements System.Collections.Generic.IComparer(Of T).Compare
        Return HashNSalt(x.GetHashCode()).CompareTo(HashNSalt(y.GetHashCode()))
    End Function
End Class

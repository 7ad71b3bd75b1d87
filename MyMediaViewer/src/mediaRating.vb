''' <summary>
''' A rating of 0 to 10 (two per star) as whole stars and a half star.
''' </summary>
Public Class mediaRating
    Public fullstars As Integer
    Public halfstar As Boolean
End Class

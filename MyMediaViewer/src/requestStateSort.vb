''' <summary>
''' Orders pairs by their RequestState's createdate, earliest first; keys are ignored, and equal
''' dates compare as 0.
''' </summary>
Public Class RequestStateSort
    Implements System.Collections.Generic.IComparer(Of System.Collections.Generic.KeyValuePair(Of String, RequestState))

    Public Function Compare(x As KeyValuePair(Of String, RequestState), y As KeyValuePair(Of String, RequestState)) As Integer Implements IComparer(Of KeyValuePair(Of String, RequestState)).Compare
        Return Date.Compare(x.Value.createdate, y.Value.createdate)
    End Function

End Class

Partial Public Class frmMain

    ''' <summary>
    ''' Star image of star i (1 to 5) for a rating of 0 to 10, two per star, in the graphics folder.
    ''' noCache adds a query so that the page loads the image again.
    ''' </summary>
    Public Function getRatingImg(ByVal i As Integer, ByVal rating As Object, ByVal noCache As Boolean) As String
        Dim img As String
        Select Case getRatingClass(i, rating)
            Case "vro"
                img = "ostar-on.png"
            Case "vrh"
                img = "ostar-half.png"
            Case Else
                img = "ostar-off.png"
        End Select
        Return img & If(noCache, "?" & Now.Ticks.ToString, "")
    End Function

End Class

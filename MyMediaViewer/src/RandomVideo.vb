''' <summary>
''' Deals indices 0 to count-1 in shuffled order, each once per round, then reshuffles. The deck is
''' built lazily on the first call, uses a Fisher-Yates shuffle, and shows a shuffling message on
''' each build. The deck size is fixed until the next reshuffle or clear, so a changed count takes
''' effect only then. With more than one item, it reshuffles until the first index differs from
''' lastidx, so no index repeats back to back, even across rounds. A count of zero or less returns
''' 0.
''' </summary>
Public Class RandomVideo
    Private rndList As New List(Of Integer)
    Private rndcnt As Integer = 0
    Private lastidx As Integer = -1

    Public Sub New()

    End Sub
    Public Sub clear()
        rndcnt = 0
        rndList.Clear()
        lastidx = -1
    End Sub
    Private Sub init(ByVal totalVideoItems As Integer)
        frmEmbeddedWMP.doShowWMPMessage("Shuffling...", -1, False)
        rndcnt = 0
        rndList.Clear()
        For i As Integer = 0 To totalVideoItems - 1
            rndList.Add(i)
        Next

        If rndList.Count > 0 Then
            shuffle()
        End If
    End Sub

    Private Sub shuffle()
        Dim provider As New Random
        Dim n As Integer = rndList.Count

        While (n > 1)
            Dim k As Integer = provider.Next(n)
            n -= 1
            Dim temp As Integer = rndList(n)
            rndList(n) = rndList(k)
            rndList(k) = temp
        End While
    End Sub

    Public Function getRandomVideoIndex(ByVal totalVideoItems As Integer) As Integer
        Dim idx As Integer
        If totalVideoItems > 0 Then
            If rndList.Count = 0 Then init(totalVideoItems)
            idx = rndList(rndcnt)
            If totalVideoItems > 1 Then
                Do While idx = lastidx ' (make sure the next pic is not the previous pic)
                    init(totalVideoItems)
                    idx = rndList(rndcnt)
                Loop
            End If
            getRandomVideoIndex = idx
            lastidx = idx
            rndcnt += 1
            'reinitialize if at end
            If rndcnt = rndList.Count Then init(totalVideoItems)
        Else
            getRandomVideoIndex = 0
        End If
    End Function
End Class

''' <summary>
''' Tag image window that is hidden through doGlobalHideTagImage once the pointer enters the form or
''' its picture, or after a short Timer1 countdown started by enableDelayHide.
''' </summary>
Public Class frmTagImage
    Dim delayhide As Integer = 0
    Public Sub enableDelayHide()
        delayhide = 2
        Timer1.Enabled = True
    End Sub

    Private Sub picTagCategoryImage_MouseEnter(sender As Object, e As EventArgs) Handles picTagCategoryImage.MouseEnter
        doGlobalHideTagImage()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Counting down from 2, the hide and the timer stop happen on the second tick.
        delayhide -= 1
        If delayhide = 0 Then
            doGlobalHideTagImage()
            Timer1.Enabled = False
        End If
    End Sub

    Private Sub frmTagImage_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Any exception while detaching the owner is ignored.
            Me.Owner = Nothing
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmTagImage_MouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter
        doGlobalHideTagImage()
    End Sub
End Class

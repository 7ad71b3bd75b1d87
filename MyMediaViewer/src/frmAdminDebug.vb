''' <summary>
''' Debug window with a top-most toggle and a list that can be cleared; a close request is cancelled
''' and replaced by a fade-out unless g_ApplicationExit is above zero.
''' </summary>
Public Class frmAdminDebug

    Private Sub cbToggleTopMost_Click(sender As System.Object, e As System.EventArgs) Handles cbToggleTopMost.Click
        ' The button text always names the action the next click will take.
        If Me.TopMost = True Then Me.TopMost = False : cbToggleTopMost.Text = "Enable TopMost" Else Me.TopMost = True : cbToggleTopMost.Text = "Disable TopMost"
    End Sub

    Private Sub frmAdminDebug_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' At zero or below the close is cancelled and the form fades out instead of closing.
        If g_ApplicationExit <= 0 Then e.Cancel = True : doFadeOutForm(Me, False)
    End Sub

    Private Sub cbClearList_Click(sender As Object, e As System.EventArgs) Handles cbClearList.Click
        lstAdminDebug.Items.Clear()
    End Sub

End Class

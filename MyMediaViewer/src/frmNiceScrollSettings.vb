''' <summary>
''' Collects smooth-scroll options, stores them as a comma-separated key:value string in a shared
''' setting and the config, then asks the settings form to toggle smooth scrolling.
''' </summary>
Public Class frmNiceScrollSettings

    Private Sub frmNiceScrollSettings_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing by the user is cancelled, so the dialog is not disposed here; doFadeOutForm takes
        ' over instead.
        If e.CloseReason <> CloseReason.UserClosing Then Return
        e.Cancel = True
        doFadeOutForm(Me, False)
    End Sub

    Private Sub cbApply_Click(sender As Object, e As EventArgs) Handles cbApply.Click
        ' Values are joined in a fixed order; for example speed 5, width 8, mouse speed 3 and
        ' autohide unchecked give "scrollspeed:5, scrollbarwidth:8, mousescrollspeed:3,
        ' autohide:false".
        EZFP_NICESCROLL_SETTINGS =
            "scrollspeed:" & nScrollSpeed.Value & ", " &
            "scrollbarwidth:" & nScrollWidth.Value & ", " &
            "mousescrollspeed:" & nMouseScrollSpeed.Value & ", " &
            "autohide:" & IIf(chkAutoHideScroll.Checked, "true", "false")

        setConfigValueByParam("smoothscrollsettings", EZFP_NICESCROLL_SETTINGS, Nothing, False, False)

        frmSettings.doToggleSmoothScroll()
    End Sub

    Private Sub cbClose_Click(sender As Object, e As EventArgs) Handles cbClose.Click
        Me.Close()
    End Sub

    Private Sub frmNiceScrollSettings_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Fires on every Visible change, hiding included, and passes True where the close handler
        ' passes False.
        doFadeOutForm(Me, True)
    End Sub
End Class

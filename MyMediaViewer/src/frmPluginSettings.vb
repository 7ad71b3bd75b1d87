''' <summary>
''' Settings window for the Movie Thumbnailer (mtn) plugin. It lets the user switch between the
''' bundled executable under LocalAppDataFolder\plugins\mtn and a custom path, download the plugin,
''' and open its website, license and source. Every path choice is saved with setConfigValueByParam
''' and applied with doSetMTNTHPath. Both radio buttons and the path text box go through this route.
''' The form also sets radio buttons on frmSettings so that its thumbnail generator choice follows
''' the plugin state.
''' </summary>
Public Class frmPluginSettings
    Inherits EZFPManagedContainer

    Private Sub cbClose_Click(sender As Object, e As EventArgs) Handles cbClose.Click
        Me.Close()
    End Sub

    Private Sub btnMTNSelect_Click(sender As Object, e As EventArgs) Handles btnMTNSelect.Click
        ' The dialog result is not checked here; the chosen file reaches the text box through the
        ' FileOk handler.
        OpenFileDialog1.ShowDialog()
    End Sub

    Private Sub OpenFileDialog1_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        'update the text on the screen
        If OpenFileDialog1.FileName <> "" Then txtMTNPath.Text = OpenFileDialog1.FileName
    End Sub

    Private Sub txtMTNPath_TextChanged(sender As Object, e As EventArgs) Handles txtMTNPath.TextChanged
        ' While bypassUpdateConfig is True, text changes neither save mtnpath nor alter the active
        ' path or radio buttons.
        If bypassUpdateConfig = True Then Exit Sub

        ' Each edit is stored, including an empty string, before the path is applied.
        Call setConfigValueByParam("mtnpath", txtMTNPath.Text, Nothing, False, False)

        'set the mtn exec path
        If txtMTNPath.Text <> "" Then
            Call doSetMTNTHPath(txtMTNPath.Text)
        Else
            ' Clearing the box falls back to the bundled-path option and to the second generator
            ' on frmSettings. If this radio button was not already checked, its CheckedChanged
            ' handler then sets the bundled path.
            rbMovieThumbnailerPath1.Checked = True
            frmSettings.rbThumbnailGenerator2.Checked = True
        End If
    End Sub

    Private Sub llWebsite_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llWebsite.LinkClicked
        Call doLaunchHyperlink("http://moviethumbnail.sourceforge.net/")
    End Sub

    Private Sub llLicense_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llLicense.LinkClicked
        'launch http://www.gnu.org/licenses/old-licenses/gpl-2.0-standalone.html in the default browser
        If IO.File.Exists(LocalAppDataFolder & "\plugins\mtn\gpl-2.0.txt") Then
            System.Diagnostics.Process.Start(LocalAppDataFolder & "\plugins\mtn\gpl-2.0.txt")
            Exit Sub
        Else
            Call doLaunchHyperlink("http://www.gnu.org/licenses/old-licenses/gpl-2.0-standalone.html")
        End If
    End Sub

    Private Sub frmPluginSettings_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is cancelled, so Close never disposes this form and the same instance is
        ' reused on the next show. Shown as a dialog it closes: Mono enables the windows its
        ' ShowDialog disabled only then.
        e.Cancel = Not Me.Modal
        ' The fade runs whether or not closing was cancelled.
        Call doFadeOutForm(Me, False)
        ' When the settings window is still showing, it is brought to the front so it is not left
        ' hidden behind other windows.
        If frmSettings.Visible Then frmSettings.BringToFront()
    End Sub

    Private Sub llSource_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llSource.LinkClicked
        Call doLaunchHyperlink("http://sourceforge.net/projects/moviethumbnail/")
    End Sub

    Private Sub Panel2_Paint(sender As Object, e As PaintEventArgs) Handles Panel2.Paint
        ' The border colour is derived from the page header back colour, given as a "#"-prefixed
        ' hex string.
        Dim HighlightBorder As Color = calcHighlightBorder("#" & g_programColors.cPageHdrBackcolor, Nothing, 40, True)
        ' The top, left and right edges have width 0, so only a 1-pixel highlight line along the
        ' bottom of the panel is drawn.
        ControlPaint.DrawBorder(e.Graphics, New Rectangle(0, 0, Panel2.Width, Panel2.Height), Color.White, 0, ButtonBorderStyle.Solid, Color.White, 0, ButtonBorderStyle.Solid, Color.White, 0, ButtonBorderStyle.Solid, HighlightBorder, 1, ButtonBorderStyle.Solid)
    End Sub

    Private Sub cbDownloadMTNPlugin_Click(sender As Object, e As EventArgs) Handles cbDownloadMTNPlugin.Click
        ' An existing mtn.exe ends the handler with a message, so nothing is downloaded or
        ' overwritten.
        If IO.File.Exists(LocalAppDataFolder & "\plugins\mtn\mtn.exe") Then
            frmEZFPMessageBox.showEZFPMsgBox(LocalAppDataFolder & "\plugins\mtn\mtn.exe already exists.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            Exit Sub
        Else
            'confirm the download
            If frmEZFPMessageBox.showEZFPMsgBox("Download and install Movie Thumbnailer?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = vbYes Then
                'try to automatically download and install mtn
                doValidateMovieThumbnailerPlugin()
                Call frmMain.displayStatus("", False, -1, False) 'reset status

                'select mtn radio buttons
                frmSettings.rbThumbnailGenerator3.Checked = True

                'load mtn settings
                Call doLoadMTNSettings()

                frmEZFPMessageBox.showEZFPMsgBox("Done", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switching options raises CheckedChanged on both radio buttons, so the update runs twice. The
    ''' later call sees the final state.
    ''' </summary>
    Private Sub rbMovieThumbnailerPath2_CheckedChanged(sender As Object, e As EventArgs) Handles rbMovieThumbnailerPath2.CheckedChanged
        Call doUpdateMovieThumbnailerPathSelection()
    End Sub

    Private Sub rbMovieThumbnailerPath1_CheckedChanged(sender As Object, e As EventArgs) Handles rbMovieThumbnailerPath1.CheckedChanged
        Call doUpdateMovieThumbnailerPathSelection()
    End Sub

    Private Sub doUpdateMovieThumbnailerPathSelection()
        'update database with current selection
        Call setConfigValueByParam("useprogrammtnpath", CStr(IIf(rbMovieThumbnailerPath1.Checked, "X", "")), Nothing, False, False)

        If rbMovieThumbnailerPath1.Checked Then
            ' The bundled path is applied without checking that the file exists.
            Call doSetMTNTHPath(LocalAppDataFolder & "\plugins\mtn\mtn.exe")
        Else
            ' The text box value is applied as it stands, and it may be empty.
            Call doSetMTNTHPath(txtMTNPath.Text)
        End If
    End Sub

    Private Sub frmPluginSettings_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' This runs on every visibility change, both showing and hiding.
        Call doFadeOutForm(Me, True)
    End Sub
End Class

' Manages the settings form's video thumbnail folder controls and the clean-up after the
' background move of video thumbnails. When the move worker ends, it resets the move state,
' reloads global video settings, re-enables the button for the command that ran, rebuilds the main
' video page if needed, and reports completion.
Imports System.Data.SqlServerCe
Imports System.Drawing.Imaging
Imports System.Collections.Concurrent
Imports System.ComponentModel
Imports MediaInfoLib
Imports MyMediaFileInfo
Imports WMPLib
Imports System.IO.Compression

Partial Public Class frmSettings
    Inherits EZFPManagedContainer

#Region "paste here"

    Private Sub bgwMoveVideoThumbnails_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwMoveVideoThumbnails.RunWorkerCompleted
        _moveVideoThumbnailParams.movingVideoThumbnails = 0
        Call doInitGlobalVideoSettings()

        GroupBox1.Text = "Thumbnail settings"
        ' Commands 1 to 3 re-enable the location button and 4 re-enables the name button; any
        ' other value leaves both unchanged.
        Select Case _moveVideoThumbnailParams.cmd
            Case 1, 2, 3
                cbApplyThumbLocation.Text = "Update"
                cbApplyThumbLocation.Enabled = True
            Case 4
                cbApplyThumbname.Text = "Update"
                cbApplyThumbname.Enabled = True
        End Select

        ' The main form's video page is rebuilt with "FORCE" only when iVideoPage is 2.
        If iVideoPage = 2 Then
            Call frmMain.doGenerateVideoPage("ALL", 1, "", True, False, "FORCE", 0, False)
        End If

        frmEZFPMessageBox.showEZFPMsgBox("Done", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New System.Drawing.Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on unchecking as well as checking, so videoThumbDirSelection receives
    ''' the button in either state.
    ''' </summary>
    Private Sub rbThumbDirCustom_CheckedChanged(sender As Object, e As System.EventArgs) Handles rbThumbDirCustom.CheckedChanged
        Call videoThumbDirSelection(rbThumbDirCustom)
    End Sub

    Private Sub rbThumbDirDatabase_CheckedChanged(sender As Object, e As System.EventArgs) Handles rbThumbDirDatabase.CheckedChanged
        Call videoThumbDirSelection(rbThumbDirDatabase)
    End Sub

    Private Sub rbThumbDirSame_CheckedChanged(sender As Object, e As System.EventArgs) Handles rbThumbDirSame.CheckedChanged
        Call videoThumbDirSelection(rbThumbDirSame)
    End Sub

    Private Sub cbThumbnailDirPrompt_Click(sender As Object, e As System.EventArgs) Handles cbThumbnailDirPrompt.Click
        If globalShowFolderBrowserDialog(Me) = DialogResult.OK Then
            ' Setting Checked raises the custom button's CheckedChanged before txtThumbDir
            ' receives the chosen path.
            rbThumbDirCustom.Checked = True
            txtThumbDir.Text = frmFolderBrowser.txtSelectedFolder.Text
        End If

    End Sub

#End Region

End Class

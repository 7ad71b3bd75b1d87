' Settings-form handlers that store the chosen video player and thumbnail folder options, and that
' start a background worker to rename or relocate existing thumbnails. Option buttons write their
' Tag value to config. The two Apply buttons use their caption as state: "Update" prompts the
' user, fills the shared _moveVideoThumbnailParams with a command number (1–4) and starts
' bgwMoveVideoThumbnails, while "Cancel" sets movingVideoThumbnails to 2. Worker progress text is
' shown as the GroupBox1 caption.
Partial Public Class frmSettings
    Inherits EZFPManagedContainer


    ''' <summary>
    ''' Hides a node's checkbox by sending TVM_SETITEM straight to the tree view's window, since
    ''' TreeView has no per-node way to do this.
    ''' </summary>
    Public Sub HideCheckBox(ByVal tvw As System.Windows.Forms.TreeView,
                            ByVal node As System.Windows.Forms.TreeNode)
        Dim tvi As New TVITEM
        tvi.hItem = node.Handle
        ' TVIF_STATE makes the control read only state and stateMask; the mask limits the change
        ' to the state-image bits, and state 0 selects no state image, so no checkbox is drawn.
        tvi.mask = TVIF_STATE
        tvi.stateMask = TVIS_STATEIMAGEMASK
        tvi.state = 0
        SendMessage(tvw.Handle, TVM_SETITEM, IntPtr.Zero, tvi)
    End Sub

    Public Sub InitAndShow()
        Me.Show()
    End Sub

    ''' <summary>
    ''' Ignored until bLoadInitComplete is set; after that, a checked button stores its Tag and
    ''' always stops playback, even when the Tag is empty.
    ''' </summary>
    Private Sub videoPlayerSelection(ByVal optVideoPlayer As System.Windows.Forms.RadioButton)
        If bLoadInitComplete Then
            If optVideoPlayer.Checked Then
                If optVideoPlayer.Tag <> "" Then
                    setConfigValueByParam("customvideoplayeropt", optVideoPlayer.Tag)
                    'turn everything off
                    If optVideoPlayer.Tag = "0" Then
                        ExecSQL("UPDATE customplayersettings SET active = 0")


                        doLoadCustomMediaPlayerSettings()
                    End If
                End If
                KillVidProcess() 'make the media stop playing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same Tag-to-config pattern as the player handler, but without the bLoadInitComplete check.
    ''' </summary>
    Private Sub videoThumbDirSelection(ByVal optThumbDir As System.Windows.Forms.RadioButton)
        If optThumbDir.Checked Then
            If optThumbDir.Tag <> "" Then
                setConfigValueByParam("thumbpathopt", optThumbDir.Tag)
            End If
        End If
    End Sub

    Private Sub cbApplyThumbname_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbApplyThumbname.Click

        ' The caption is the button's state: "Update" starts work, "Cancel" requests a stop, and
        ' "Canceling" ignores repeated clicks.
        Select Case cbApplyThumbname.Text

            Case "Update" ' Update Video Thumb Name here

                doRenameThumbnailNamePrompt()

            Case "Cancel"

                ' Disabling the button blocks further clicks, and movingVideoThumbnails = 2
                ' records the cancel request in the params shared with the worker; DoEvents lets
                ' the new caption paint at once.
                cbApplyThumbname.Text = "Canceling"
                cbApplyThumbname.Refresh()
                cbApplyThumbname.Enabled = False
                _moveVideoThumbnailParams.movingVideoThumbnails = 2
                DoEvents()

            Case "Canceling"

        End Select

    End Sub

    Private Sub cbApplyThumbLocation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbApplyThumbLocation.Click

        ' Same caption-driven states as the thumbnail-name button, sharing the same cancel flag.
        Select Case cbApplyThumbLocation.Text

            Case "Update" 'Update Video Thumb Location Here

                doUpdateVideoThumbnailLocation()

            Case "Cancel"

                cbApplyThumbLocation.Text = "Canceling"
                cbApplyThumbLocation.Refresh()
                cbApplyThumbLocation.Enabled = False
                _moveVideoThumbnailParams.movingVideoThumbnails = 2
                DoEvents()

            Case "Canceling"

        End Select

    End Sub

    ''' <summary>
    ''' Compares the previous and current name templates and offers a rename only when they differ.
    ''' </summary>
    Private Sub doRenameThumbnailNamePrompt()
        If bLoadInitComplete Then
            Dim oldThumbnailConfig As String = getConfigValueByParam("oldvidthumbname")
            ' Blank values fall back to the same default, so if both settings are empty, or one is
            ' empty and the other holds the default, the templates match and no prompt appears.
            If oldThumbnailConfig = "" Then oldThumbnailConfig = "[moviename][ext]_thumbs*"
            Dim thumbnailConfig As String = getConfigValueByParam("vidthumbname")
            If thumbnailConfig = "" Then thumbnailConfig = "[moviename][ext]_thumbs*"

            If Not oldThumbnailConfig.Equals(thumbnailConfig) Then

                Dim dlgAns As MsgBoxResult = frmEZFPMessageBox.showEZFPMsgBox("Update existing thumbnails with the new thumbnail name configuration?" _
                                                    & vbCrLf _
                                                    & vbCrLf _
                                                    & "<b>Previous thumbnail name:</b>" _
                                                    & vbCrLf _
                                                    & oldThumbnailConfig _
                                                    & vbCrLf _
                                                    & vbCrLf _
                                                    & "<b>New thumbnail name:</b>" _
                                                    & vbCrLf _
                                                    & thumbnailConfig _
                                                    , MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)

                If dlgAns = MsgBoxResult.Yes Then

                    ' The old template goes to the worker so it has the naming rule existing
                    ' thumbnails were saved under.
                    _moveVideoThumbnailParams.config = oldThumbnailConfig

                    'now rename the thumbs to meet the new naming criteria
                    If thumbnailConfig <> oldThumbnailConfig AndAlso Not bgwMoveVideoThumbnails.IsBusy Then
                        _moveVideoThumbnailParams.cmd = 4 'if this runs it's to move thumbs to a new location, or rename them to fit new naming criteria
                        bgwMoveVideoThumbnails.RunWorkerAsync()
                    End If


                End If


            End If


        End If

    End Sub

    ''' <summary>
    ''' Picks a prompt from the selected destination. The "same" and "custom" options need non-empty
    ''' folder text, while the database option does not. If no case matches, promptStr stays empty
    ''' and nothing runs.
    ''' </summary>
    Private Sub doUpdateVideoThumbnailLocation()
        If bLoadInitComplete Then
            Dim promptStr As String = ""
            Dim input As Boolean = False
            If rbThumbDirSame.Checked And txtThumbDir.Text.Trim.Length > 0 Then

                promptStr = "Would you like to move all video thumbnails to the same folder as the video?"

            ElseIf rbThumbDirCustom.Checked And txtThumbDir.Text.Trim.Length > 0 Then

                promptStr = "Would you like to move all video thumbnails to the custom video folder?" _
                                                    & vbCrLf _
                                                    & vbCrLf _
                                                    & "NOTE: You may need to add <b>[movieid]</b> to the thumbnail name so it's unique."

                input = True

            ElseIf rbThumbDirDatabase.Checked Then

                promptStr = "Would you like to move all video thumbnails to the database?"

            End If

            ' Skips the prompt entirely while a move is already in progress.
            If promptStr.Length > 0 AndAlso Not bgwMoveVideoThumbnails.IsBusy Then
                If frmEZFPMessageBox.showEZFPMsgBox(promptStr, MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", input, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
                    GroupBox1.Text = "Processing..."
                    GroupBox1.Refresh()
                    ' The "Cancel" caption makes the next click on this button go to the cancel
                    ' branch.
                    cbApplyThumbLocation.Text = "Cancel"

                    doInitGlobalVideoSettings()

                    ' The command numbers map to destinations as follows: 1 means beside the
                    ' video, 2 means the custom folder, and 3 means the database.
                    If rbThumbDirSame.Checked Then

                        g_videoDisplayObject.rbThumbDirCustom = True
                        _moveVideoThumbnailParams.cmd = 1 'move thumb to the video
                        bgwMoveVideoThumbnails.RunWorkerAsync()

                    ElseIf rbThumbDirCustom.Checked Then

                        g_videoDisplayObject.rbThumbDirCustom = False
                        _moveVideoThumbnailParams.cmd = 2  'move to custom folder
                        bgwMoveVideoThumbnails.RunWorkerAsync()

                    ElseIf rbThumbDirDatabase.Checked Then

                        _moveVideoThumbnailParams.cmd = 3  'move to the database
                        bgwMoveVideoThumbnails.RunWorkerAsync()

                    End If
                End If

            End If

        End If

    End Sub

    Private Sub bgwMoveVideoThumbnails_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwMoveVideoThumbnails.DoWork

    End Sub

    Private Sub bgwMoveVideoThumbnails_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwMoveVideoThumbnails.ProgressChanged

        ' BackgroundWorker raises ProgressChanged on the thread that created it, so the caption
        ' can be set directly. UserState carries the status text.
        GroupBox1.Text = e.UserState
        GroupBox1.Refresh()

    End Sub

End Class

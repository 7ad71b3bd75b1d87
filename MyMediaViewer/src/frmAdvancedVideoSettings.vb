' Lets the user choose an MPlayer demuxer, video codec and audio codec for each video file
' extension or for one specific movie file, storing them in the videosettings table, and edits
' MPlayer options such as its path, output driver, command line and fontconfig flag.
' doLoadAndShowMe clears the pick lists, loads the MPlayer lists, fills lstvUser through
' doLoadUserSettings, preselects the current movie and shows the form modally. Selecting an
' lstvUser row selects the matching entries in the three lists, and doApplySettings writes them
' back. Most option controls save on every change unless bypassUpdateConfig is set.
' EZFPGlobalMovieName is read throughout: when it is non-empty, a file row is ensured and the
' player is restarted after applying.
Imports System.IO
Public Class frmAdvancedVideoSettings

#Region "            main functions"

    ''' <summary>
    ''' Entry point for showing the dialog. The current movie's row is selected before the dialog
    ''' is shown. Any exception in the whole sequence is reported in a message box.
    ''' </summary>
    Public Sub doLoadAndShowMe(ByRef ownerForm As Form, ByVal isplayer As Boolean)
        ' Only an invisible form is loaded and shown, so a second call while it is open does
        ' nothing.
        If Me.Visible = False Then
            Try
                ' Paired with the call passing True in FormClosing, so the two calls must stay
                ' matched.
                doToggleTopMostV3Player(False)
                ' Selections left over from a previous showing are dropped before the lists are
                ' refilled.
                lstvUser.SelectedItems.Clear()
                lstvAudioCodec.SelectedItems.Clear()
                lstvDemuxer.SelectedItems.Clear()
                lstvVideoCodec.SelectedItems.Clear()
                ' Fills the window from the saved settings and the lists of mplayer (or its cache).
                doLoadMPlayerSettings(False)
                doLoadUserSettings(isplayer)
                ' Selecting a row raises lstvUser_SelectedIndexChanged, which moves the three pick
                ' lists to that row's stored values. The loop has no Exit For, so every row whose
                ' text equals the movie name gets selected.
                If EZFPGlobalMovieName <> "" Then
                    For Each item As Object In lstvUser.Items
                        If item.Text = EZFPGlobalMovieName Then
                            item.Selected = True
                            item.EnsureVisible()
                        End If
                    Next
                End If
                ' Blocks until the form closes; FormClosing then undoes the topmost change made
                ' above.
                Me.ShowDialog(ownerForm)
            Catch ex As Exception
                frmEZFPMessageBox.showEZFPMsgBox(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            End Try
        End If
    End Sub
    Private Sub cbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbClose.Click

        Me.Close()

    End Sub
    ''' <summary>
    ''' Rows built by doLoadUserSettings hold sub-items in a fixed order: 0 media, 1 demuxer, 2
    ''' video, 3 audio, 4 type ("e" for an extension, "f" for a single file). When nothing is
    ''' selected, as during a change of selection, nothing is updated.
    ''' </summary>
    Private Sub lstvUser_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstvUser.SelectedIndexChanged
        Dim temptxt As String

        If lstvUser.SelectedItems.Count > 0 Then
            lblVideoSettings.Text = "Settings for: " & lstvUser.SelectedItems(0).SubItems(0).Text
            ' Looking up the sub-item by the name "type" works only because doLoadUserSettings
            ' names sub-item 4 that way.
            Select Case lstvUser.SelectedItems(0).SubItems("type").Text
                Case "f"
                    ' The default button is offered only for a file row whose file exists on disk.
                    ' For example, "C:\m\a.mkv" gives the caption "Default to .mkv settings".
                    If File.Exists(lstvUser.SelectedItems(0).SubItems(0).Text) Then
                        cbDefault.Text = "Default to " & Path.GetExtension(lstvUser.SelectedItems(0).SubItems(0).Text) & " settings"
                        cbDefault.Visible = True
                    End If
                Case Else : cbDefault.Visible = False
            End Select
            ' An empty stored value selects item 0 of each list, so each list must hold at least
            ' one item and item 0 stands for no explicit choice.
            temptxt = If(lstvUser.SelectedItems(0).SubItems(1).Text, "")
            If temptxt = "" Then
                lstvDemuxer.Items(0).Selected = True
                lstvDemuxer.Items(0).EnsureVisible()
            Else
                ' Matching is by exact item text; a stored value with no matching item leaves the
                ' selection in that list untouched.
                For Each cboItem As Object In lstvDemuxer.Items
                    If cboItem.text = temptxt Then
                        cboItem.Selected = True
                        cboItem.EnsureVisible()
                        Exit For
                    End If
                Next
            End If

            temptxt = If(lstvUser.SelectedItems(0).SubItems(2).Text, "")
            If temptxt = "" Then
                lstvVideoCodec.Items(0).Selected = True
                lstvVideoCodec.Items(0).EnsureVisible()
            Else
                For Each cboItem As Object In lstvVideoCodec.Items
                    If cboItem.text = temptxt Then
                        cboItem.Selected = True
                        cboItem.EnsureVisible()
                        Exit For
                    End If
                Next
            End If

            temptxt = If(lstvUser.SelectedItems(0).SubItems(3).Text, "")
            If temptxt = "" Then
                lstvAudioCodec.Items(0).Selected = True
                lstvAudioCodec.Items(0).EnsureVisible()
            Else
                For Each cboItem As Object In lstvAudioCodec.Items
                    If cboItem.text = temptxt Then
                        cboItem.Selected = True
                        cboItem.EnsureVisible()
                        Exit For
                    End If
                Next
            End If

            temptxt = If(lstvUser.SelectedItems(0).SubItems(3).Text, "")
        End If

    End Sub
#End Region
    ''' <summary>
    ''' Saved on every keystroke; bypassUpdateConfig lets code that fills the box skip the write.
    ''' </summary>
    Private Sub txtv3MediaPlayerCommandLine_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtv3MediaPlayerCommandLine.TextChanged
        If bypassUpdateConfig = False Then
            setConfigValueByParam("v3commandline", txtv3MediaPlayerCommandLine.Text, Nothing, False, False)
        End If
    End Sub

    Private Sub cbResetv3CommandLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbResetv3CommandLine.Click
        If frmEZFPMessageBox.showEZFPMsgBox("Reset command line to default?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
            ' The default command line is whatever string is kept in the box's Tag. Assigning it
            ' raises TextChanged, which saves it.
            txtv3MediaPlayerCommandLine.Text = CType(txtv3MediaPlayerCommandLine.Tag, String)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the text handlers, this one saves even while bypassUpdateConfig is set.
    ''' </summary>
    Private Sub cmboMplayerVideoOutputDriver_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboMplayerVideoOutputDriver.SelectedIndexChanged
        setConfigValueByParam("v3outputdriver", cmboMplayerVideoOutputDriver.Text, Nothing, False, False)

        ' Collection indexes start at 1, hence SelectedIndex + 1 below; entry order must match the
        ' combo's item order. For example, index 2 gives "-vo gl:yuv=2:force-pbo".
        Dim driverValues As New Collection
        driverValues.Add("-vo directx", "-vo directx")
        driverValues.Add("-vo direct3d", "-vo direct3d")
        driverValues.Add("-vo gl:yuv=2:force-pbo", "-vo gl:yuv=2:force-pbo")
        driverValues.Add("-vo gl:yuv=2:force-pbo:ati-hack", "-vo gl:yuv=2:force-pbo:ati-hack")
        driverValues.Add("", "user defined")

        ' Index 4 is "user defined": its value is empty, and only then is the box shown for typing
        ' a custom driver command.
        If cmboMplayerVideoOutputDriver.SelectedIndex = 4 Then
            txtOutputDriverCmd.Visible = True
        Else
            txtOutputDriverCmd.Visible = False
        End If
        ' SelectedIndex -1 (no selection) leaves the command box unchanged. Setting its text
        ' raises txtOutputDriverCmd_TextChanged, which saves it.
        If cmboMplayerVideoOutputDriver.SelectedIndex >= 0 Then
            txtOutputDriverCmd.Text = CType(driverValues(cmboMplayerVideoOutputDriver.SelectedIndex + 1), String)
        End If
    End Sub

    Private Sub txtOutputDriverCmd_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOutputDriverCmd.LostFocus

    End Sub

    Private Sub txtOutputDriverCmd_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOutputDriverCmd.TextChanged
        If bypassUpdateConfig = False Then
            setConfigValueByParam("v3outputdrivercmd", txtOutputDriverCmd.Text, Nothing, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Restarts the player on the current movie at its current position, so applied settings take
    ''' effect without losing the place. CInt rounds the position to a whole number.
    ''' </summary>
    Private Sub doRefreshV3Player()
        If EZFPGlobalMovieName <> "" Then
            doStartEZFPv3MediaPlayer(EZFPGlobalMovieName, CInt(v3MediaPlayerCommandParams.currentPosition))
        End If
    End Sub

    Public Sub doLoadUserSettings(ByVal isplayer As Boolean)
        ' Normalises the configured extensions to lowercase with one leading dot each. For
        ' example, "avi; .MKV;mp4" becomes "avi;.MKV;mp4", then "avi;MKV;mp4", then
        ' "avi;.MKV;.mp4", then "avi;.mkv;.mp4", is prefixed to ".avi;.mkv;.mp4" and is split into
        ' three items. A trailing ";" yields an extra "." item.
        Dim audioPlayerExt As String() = Split("." & frmSettings.txtVideoFileTypes.Text.Replace(" ", "").Replace(".", "").Replace(";", ";.").ToLower, ";")

        ' Drops duplicates such as "avi;AVI", which become identical after lowercasing.
        Dim uniqueExts As New Dictionary(Of String, String)

        For Each item As String In audioPlayerExt
            If uniqueExts.ContainsKey(item) = False Then
                uniqueExts.Add(item, item)
            End If
        Next
        lstvUser.Items.Clear()

        Dim ext As List(Of String)
        ext = uniqueExts.Keys.ToList : ext.Sort()
        Dim advsettings As New advancedMediaSettings

        For Each item As String In ext
            Dim bItem As Boolean

            bItem = True ' default 
            ' In player mode with a current movie, only the extension row matching that movie is
            ' listed. Path.GetExtension includes the dot, matching the format built above.
            If isplayer And EZFPGlobalMovieName <> "" Then
                If LCase(Path.GetExtension(EZFPGlobalMovieName)) = LCase(item) Then
                    bItem = True
                Else
                    bItem = False
                End If
            End If

            If bItem = True Then
                With lstvUser.Items.Add(item)
                    .Name = "media"

                    advsettings = getAdvancedVideoSettingsByMedia(item)

                    .SubItems.Add(advsettings.demuxer)
                    .SubItems(1).Name = "demuxer"
                    .SubItems.Add(advsettings.video)
                    .SubItems(2).Name = "video"
                    .SubItems.Add(advsettings.audio)
                    .SubItems(3).Name = "audio"
                    ' "e" marks an extension row; doApplySettings stores this value as itype.
                    .SubItems.Add("e") 'default = ext
                    .SubItems(4).Name = "type"
                End With

            End If
        Next

        ' A direct SQL Server Compact connection is opened on the store connection string
        ' underlying the entity context db.
        Dim conn As New Data.SqlServerCe.SqlCeConnection
        Dim cmd2 As Data.SqlServerCe.SqlCeCommand = Nothing
        Dim cmd As Data.SqlServerCe.SqlCeCommand = Nothing
        Dim sdr3 As Data.SqlServerCe.SqlCeDataReader = Nothing
        Try
        Dim storeConnection As Data.EntityClient.EntityConnection = DirectCast(db.Connection, Data.EntityClient.EntityConnection)

        conn.ConnectionString = storeConnection.StoreConnection.ConnectionString
        conn.Open()

        ' Ensures the current movie has a file row, so the query below always lists it. The bottom
        ' panel is shown only when a movie is current.
        If EZFPGlobalMovieName <> "" Then
            cmd2 = New Data.SqlServerCe.SqlCeCommand("SELECT count(*) FROM videosettings WHERE itype = 'f' and item = @item", conn)
            cmd2.Parameters.AddWithValue("@item", EZFPGlobalMovieName)
            If CType(cmd2.ExecuteScalar, Integer) = 0 Then
                ' Single quotes in the name are doubled so they stay inside the SQL string
                ' literal.
                ExecSQL("INSERT INTO videosettings (item,itype) VALUES ('" & Replace(EZFPGlobalMovieName, "'", "''") & "','f')")
            End If
            pnlBottomFill.Visible = True
        Else
            pnlBottomFill.Visible = False
        End If

        'now get specific video data
        cmd = New Data.SqlServerCe.SqlCeCommand("SELECT * FROM videosettings WHERE itype = 'f' ORDER BY item asc", conn)
        sdr3 = cmd.ExecuteReader
        Do While sdr3.Read
            ' The same advsettings object is reused for every row; each field is overwritten
            ' before being read.
            advsettings.media = sdr3("item").ToString
            advsettings.itype = sdr3("itype").ToString
            advsettings.demuxer = sdr3("demuxer").ToString
            advsettings.video = sdr3("video").ToString
            advsettings.audio = sdr3("audio").ToString
            Dim bItem As Boolean
            bItem = True ' default 
            ' In player mode only the current movie's own row is listed, compared
            ' case-insensitively on the full name. Together with the filter above, the list then
            ' holds at most its extension row plus its file row.
            If isplayer And EZFPGlobalMovieName <> "" Then
                If LCase(EZFPGlobalMovieName) = LCase(advsettings.media) Then
                    bItem = True
                Else
                    bItem = False
                End If
            End If
            If bItem = True Then
                With lstvUser.Items.Add(advsettings.media)
                    .Name = "media"
                    .SubItems.Add(advsettings.demuxer)
                    .SubItems(1).Name = "demuxer"
                    .SubItems.Add(advsettings.video)
                    .SubItems(2).Name = "video"
                    .SubItems.Add(advsettings.audio)
                    .SubItems(3).Name = "audio"
                    .SubItems.Add("f")
                    .SubItems(4).Name = "type"
                End With
            End If
        Loop
        sdr3.Close()

        Finally
            ' Runs even when opening or reading throws; closing a connection that never opened is
            ' harmless.
            If sdr3 IsNot Nothing Then sdr3.Dispose()
            If cmd IsNot Nothing Then cmd.Dispose()
            If cmd2 IsNot Nothing Then cmd2.Dispose()
            conn.Close()
            conn.Dispose()
        End Try
    End Sub

    Private Sub cbApplySettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbApplySettings.Click
        doApplySettings()
    End Sub
    ''' <summary>
    ''' Passing True stores empty values for all three settings, so the row falls back to item 0 of
    ''' each list when selected again.
    ''' </summary>
    Private Sub doApplySettings(Optional ByVal forcedefaultfiletype As Boolean = False)
        If lstvUser.SelectedItems.Count > 0 Then
            Dim advSetting As New advancedMediaSettings
            advSetting.audio = ""
            advSetting.video = ""
            advSetting.demuxer = ""
            If lstvAudioCodec.SelectedItems.Count > 0 Then
                advSetting.audio = lstvAudioCodec.SelectedItems(0).Text
            End If
            If lstvVideoCodec.SelectedItems.Count > 0 Then
                advSetting.video = lstvVideoCodec.SelectedItems(0).Text
            End If
            If lstvDemuxer.SelectedItems.Count > 0 Then
                advSetting.demuxer = lstvDemuxer.SelectedItems(0).Text
            End If
            advSetting.media = lstvUser.SelectedItems(0).Text
            advSetting.itype = lstvUser.SelectedItems(0).SubItems(4).Text
            If forcedefaultfiletype Then
                advSetting.audio = ""
                advSetting.video = ""
                advSetting.demuxer = ""
            End If
            ' Delete-then-insert keeps one row per item and itype, whether or not a row already
            ' existed.
            ExecSQL("DELETE videosettings WHERE item = {0} AND itype = {1}", advSetting.media, advSetting.itype)
            ExecSQL("INSERT INTO videosettings (item,itype,demuxer,video,audio) VALUES ('" & Replace(advSetting.media, "'", "''") & "','" & Replace(advSetting.itype, "'", "''") & "','" & Replace(advSetting.demuxer, "'", "''") & "','" & Replace(advSetting.video, "'", "''") & "','" & Replace(advSetting.audio, "'", "''") & "')")

            ' Updates the visible row to match what was stored, so reselecting it shows the new
            ' values without reloading.
            lstvUser.SelectedItems(0).SubItems(3).Text = advSetting.audio
            lstvUser.SelectedItems(0).SubItems(2).Text = advSetting.video
            lstvUser.SelectedItems(0).SubItems(1).Text = advSetting.demuxer
            If EZFPGlobalMovieName <> "" Then
                doRefreshV3Player()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A non-empty path is saved and the MPlayer lists are reloaded from it. Clearing the path
    ''' switches the settings form to media player 2.
    ''' </summary>
    Private Sub txtMPlayerPath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMPlayerPath.TextChanged
        If bypassUpdateConfig = False Then
            setConfigValueByParam("mplayerpath", txtMPlayerPath.Text, Nothing, False, False)
            If txtMPlayerPath.Text <> "" Then
                doLoadMPlayerSettings(True)
            Else
                frmSettings.rbEZFPMediaPlayer2.Checked = True
            End If
        End If
    End Sub

    Private Sub btnMPlayerSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMPlayerSelect.Click
        OpenFileDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Assigning the path raises txtMPlayerPath_TextChanged, which saves it and reloads the lists.
    ''' </summary>
    Private Sub OpenFileDialog1_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        If OpenFileDialog1.FileName <> "" Then
            txtMPlayerPath.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub frmAdvancedVideoSettings_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Runs only while g_ApplicationExit is zero or less.
        If g_ApplicationExit <= 0 Then
            ' Shown as a dialog it closes: Mono enables the windows its ShowDialog disabled only then.
            e.Cancel = Not Me.Modal
            doToggleTopMostV3Player(True)
            doFadeOutForm(Me, False)
            If frmSettings.Visible Then
                frmSettings.BringToFront()
            End If
        End If
    End Sub

    Private Sub cbHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbHelp.Click
        frmEZFPMessageBox.showEZFPMsgBox("1) Select a video file type or a specific video in the User-defined Settings list." & vbCrLf & vbCrLf & "2) Select its Demuxer, Video and Audio settings below." & vbCrLf & vbCrLf & "3) Apply the settings.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "Advanced MPlayer Settings", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)

    End Sub

    Private Sub llWebsite_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llWebsite.LinkClicked
        doLaunchHyperlink("http://www.mplayerhq.hu/design7/info.html")
    End Sub

    Private Sub llLicense_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llLicense.LinkClicked
        If File.Exists(LocalAppDataFolder & "\plugins\mplayer\licenses\GNU General Public License v2.0.htm") Then
            doLaunchHyperlink(LocalAppDataFolder & "\plugins\mplayer\licenses\GNU General Public License v2.0.htm")
        Else
            doLaunchHyperlink("http://www.gnu.org/licenses/old-licenses/gpl-2.0-standalone.html")
        End If
    End Sub

    Private Sub llSource_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llSource.LinkClicked
        doLaunchHyperlink("http://www.mplayerhq.hu/design7/dload.html")
    End Sub

    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        Dim bordercolor As Color
        ' The border colour is derived from the page header back colour. Only the bottom edge is
        ' drawn, 1 pixel wide; the other edges have width 0.
        bordercolor = calcHighlightBorder("#" & g_programColors.cPageHdrBackcolor, Nothing, 40, True)
        ControlPaint.DrawBorder(e.Graphics, New Rectangle(0, 0, Panel3.Width, Panel3.Height), Color.White, 0, ButtonBorderStyle.Solid, Color.White, 0, ButtonBorderStyle.Solid, Color.White, 0, ButtonBorderStyle.Solid, bordercolor, 1, ButtonBorderStyle.Solid)

    End Sub

    Private Sub cbDownloadMPlayerPlugin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDownloadMPlayerPlugin.Click

        ' The download is offered only when mplayer.exe is not already in the plugin folder.
        If File.Exists(LocalAppDataFolder & "\plugins\mplayer\mplayer.exe") Then
            frmEZFPMessageBox.showEZFPMsgBox(LocalAppDataFolder & "\plugins\mplayer\mplayer.exe already exists.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
        Else
            If frmEZFPMessageBox.showEZFPMsgBox("Download and install MPlayer?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
                doValidateMPlayerPlugin(True)
                frmMain.displayStatus("", False, -1, False)
                ' The path is read back from config after installing. Assigning it also raises
                ' txtMPlayerPath_TextChanged, which reloads the lists unless bypassUpdateConfig is
                ' set.
                txtMPlayerPath.Text = getConfigValueByParam("mplayerpath")
                frmSettings.rbEZFPMediaPlayer3.Checked = True
                doLoadMPlayerSettings(True)
                frmEZFPMessageBox.showEZFPMsgBox("Done", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            End If
        End If
    End Sub

    Private Sub cbDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDefault.Click
        doApplySettings(True)
    End Sub

    Private Sub rbMPlayerPath1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbMPlayerPath1.CheckedChanged
        doUpdateMPlayerPathSelection()
    End Sub

    Private Sub rbMPlayerPath2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbMPlayerPath2.CheckedChanged
        doUpdateMPlayerPathSelection()
    End Sub

    Private Sub doUpdateMPlayerPathSelection()
        ' "X" is stored when rbMPlayerPath1 is checked, otherwise empty. Both radio handlers fire
        ' on a switch, writing the same value twice.
        setConfigValueByParam("useprogrammplayerpath", IIf(rbMPlayerPath1.Checked = True, "X", ""), Nothing, False, False)
    End Sub

    Private Sub frmAdvancedVideoSettings_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Runs on every visibility change, both when shown and when hidden.
        doFadeOutForm(Me, True)
    End Sub

    Private Sub chkMplayerDisableFontConfig_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkMplayerDisableFontConfig.CheckedChanged
        If bypassUpdateConfig = False Then
            setConfigValueByParam("v3fontconfig", chkMplayerDisableFontConfig.Checked, Nothing, False, False)
        End If
    End Sub
End Class

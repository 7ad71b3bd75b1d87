' Shows one help tip, chosen by index, as an HTML page in an embedded browser, and keeps that
' single form instance alive between tips. showTips checks the settings checkbox, the allowed tip
' ids and the remembered "never show" flags. It then copies any pictures the tip refers to into
' the local temp folder, fills the tip table and writes and opens tips.htm before sizing, centring
' and showing the form. FormClosing cancels the close unless g_ApplicationExit is positive,
' records the checkbox choices and moves focus to another window depending on the tip.
' current_tip_id links showTips, FormClosing and doRefresh, and myWidth/myHeight carry the user's
' size from one showing to the next.
Imports System.IO

Public Class frmDidYouKnow
    Inherits EZFPManagedContainer
    ''' <summary>Cleared when the player tip is closed with "don't show" checked.</summary>
    Public EZFP_SHOW_PLAYER_TIP As Boolean = True

    ''' <summary>
    ''' One tip: a plain header and a message that is an HTML fragment; both are pasted into the
    ''' page without escaping, so their tags render.
    ''' </summary>
    Structure tips
        Dim tip_header As String
        Dim tip_msg As String
    End Structure

    ''' <summary>
    ''' Set by showTips before the suppression check, so a suppressed tip still becomes current;
    ''' FormClosing and doRefresh act on this value.
    ''' </summary>
    Dim current_tip_id As Integer
    ''' <summary>
    ''' Upper bound 19 gives 20 slots, ids 0 to 19; enableEZFPTips loops to UBound, so it clears one
    ''' config key per slot.
    ''' </summary>
    Dim myTips(19) As tips
    Dim nevershowtips As Boolean = False
    ''' <summary>
    ''' In-memory list of suppressed ids, each wrapped in colons, e.g. closing tips 2 then 16 gives
    ''' ":2::16:"; the colons on both sides keep a search for ":1:" from matching ":16:".
    ''' </summary>
    Dim nevershowthesetips As String = ""
    ''' <summary>
    ''' Zero means the form has not been closed yet; FormClosing stores the last size so the next
    ''' showTips reuses it instead of the DPI defaults.
    ''' </summary>
    Dim myWidth As Integer = 0
    Dim myHeight As Integer = 0

    Private Sub frmDidYouKnow_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        myWidth = Me.Width
        myHeight = Me.Height

        ' Unless the application is exiting, the close is cancelled, so this instance and its
        ' fields (size, suppressed list, current tip) survive for the next tip.
        If g_ApplicationExit <= 0 Then
            e.Cancel = True

            ' Unchecking the settings box turns every tip off, because showTips returns at once
            ' when it is unchecked and the tip is not forced.
            If chkDontShowAny.Checked Then
                frmSettings.chkShowEazyflixpixTips.Checked = False
            End If

            ' Recorded both in memory and in config; showTips checks the memory list first and
            ' only then the stored "X", so the choice holds after a restart.
            If chkDontShowMe.Checked = True Then
                nevershowthesetips &= ":" & current_tip_id & ":"
                setConfigValueByParam("nevershowthistip" & current_tip_id, "X")
            End If

            doFadeOutForm(Me, False)
            doNavigateBlankPage(WebBrowser1)

            ' Where focus goes after closing depends on the tip just shown; tip 12 leaves focus
            ' where it is.
            Select Case current_tip_id
                Case 12

                ' For these tips the movie options view is opened and the left video panel is
                ' toggled open, mirroring showTips, which toggles it closed for tip 2 when the
                ' splitter is fixed.
                Case 2, 9
                    'Options/Sort
                    frmMain.doMovieOptions("pageview1")

                    'open video options
                    If Not frmMain.SplitContainer3.IsSplitterFixed Then
                        frmMain.doToggleLeftSideVideoPanel(True)
                    End If

                    ' Slides the right-hand display options panel out of view, but only if it is
                    ' currently visible, so a hidden panel is not toggled open.
                    execJSScript(frmMain.WebBrowser1, "if($('#ezfp-displayoptions-panel').is(':Visible')){$('#ezfp-displayoptions-panel').toggle('slide', {direction: 'right'}, 'fast');}")

                    Me.Owner.BringToFront()
                    Me.Owner.Focus()
                Case 8, 10
                    Me.Owner.BringToFront()
                    Me.Owner.Focus()
                Case 7
                    If frmEmbeddedWMP.Visible Then
                        'set focus back to frmEmbeddedWMP
                        frmEmbeddedWMP.BringToFront()
                        frmEmbeddedWMP.Focus()
                    End If
                Case 11
                    ' Only the player tip feeds back into the public flag, so the player can skip
                    ' this tip once "don't show" was checked.
                    EZFP_SHOW_PLAYER_TIP = Not chkDontShowMe.Checked
                    frmEmbeddedWMP.BringToFront()
                    frmEmbeddedWMP.Focus()
                Case 16
                    If frmEmbeddedWMP.Visible Then
                        ' For the transform tip, focus is left alone and the player's mouse/key
                        ' handling is paused while it is visible.
                        frmEmbeddedWMP.pauseMouseKeyEvents = True
                    End If
                Case Else
                    Me.Owner.BringToFront()
                    Me.Owner.Focus()

            End Select


        End If
    End Sub

    ''' <summary>
    ''' Exposing the form as ObjectForScripting lets page script reach its public methods such as
    ''' doClose and doRefresh through window.external.
    ''' </summary>
    Private Sub frmDidYouKnow_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        'set the scripting object so javascript calls to this form work
        WebBrowser1.ObjectForScripting = Me


    End Sub

    ''' <summary>
    ''' Rebuilds all twenty entries on each showTips call. Bare image names such as
    ''' 'context_menu.png' resolve against the folder of tips.htm, which is why showTips writes
    ''' those pictures into LocalAppDataTempFolder first; '../graphics/' paths point one level above
    ''' that folder.
    ''' </summary>
    Private Sub doInitTips()

        myTips(0).tip_header = "Viewing Images"
        myTips(0).tip_msg = "Use the keyboard or on-screen arrows to navigate between images.<br><br>Use your mousewheel to navigate images or toggle it to zoom in/out. <br><br>Move your mouse to the screen edges for navigation and image selection controls. <br><br>Right-click the image for more options."


        myTips(1).tip_header = "Images"
        myTips(1).tip_msg = "Use the Sort menu to change the display order.<br><br>Use the View menu to change the display layout.<br><br>Use the left-side panel to view the image library and tags.<br><br>Use the top-right icons to toggle <img class='infoimage' src='../graphics/ezfp_dynamic_off.png'> dynamic layout and <img class='infoimage' src='../graphics/ezfp_tooltip_off.png'> hover info.<br><br>Right-click images for more options."

        myTips(2).tip_header = "Display and Options"
        myTips(2).tip_msg = "Use the <b>Sort</b> and <b>View</b> menus to change the display order and layout.<br><br>Use the options panel on the right to configure the display options.<br><br><b>Right-click</b> media for more options: <br><img style='margin-top:20px;' src='context_menu.png'>"

        myTips(3).tip_header = "Saving Searches"
        myTips(3).tip_msg = "When saving searches, the search query is saved, not the search results.<br><br>So when new content is added that matches the same search query, that content will also be displayed.<br><br>Saved searches will show up in the search menu."

        myTips(4).tip_header = "Playing videos"
        myTips(4).tip_msg = "Mouse move actions are turned on. <br><br>You can fast forward (move mouse to the far right), rewind (move mouse to the far left), play random (move mouse to upper left corner), etc. <br><br>You can toggle this on/off in the Video Settings."

        myTips(5).tip_header = "Video Clips And Bookmarks"
        myTips(5).tip_msg = "You can add bookmarks and create clips of favorite scenes in videos and add them to playlists.<ol><li>Bookmarks: Click the Create Bookmark button to add bookmarks: <br><img style='margin-top:20px;' src='bookmarks.png'></li><br><br><li>Video Clips: Click the timers to set the start and end times then click the Create Clip button: <br><img style='margin-top:20px;' src='clip_timers.png'></li></ol>"

        myTips(6).tip_header = "Adding Tags to Videos"
        myTips(6).tip_msg = "You can select Multiple videos in the list and add tags to all at once.<br><br>You can also create/import tag categories and values in the Search Tag settings and parse the filename into tags."

        myTips(7).tip_header = "Take video screenshot"
        myTips(7).tip_msg = "Use the EazyFlixPix media player to capture a screenshot and set it as the video thumbnail.<br><br>Pause the video at the desired point and use the capture button to set that image as the video thumbnail."

        myTips(8).tip_header = "Mousewheel controls Both Rewind/Fast Forward and Volume"
        myTips(8).tip_msg = "Move mouse to the left side of the player to control Rewind/Fast Forward<br><br>Move mouse to the right side of the player to control the Volume."

        myTips(9).tip_header = "Display settings"
        myTips(9).tip_msg = "Use the right-side panel to change the Videos per page and Thumbnail size."


        myTips(10).tip_header = "EazyFlixPix Browser"
        myTips(10).tip_msg = "Use the EazyFlixPix Browser to search the web for media.<br><br>Videos and Images are automatically detected as you browse.<br><br>An icon <div style='display:inline-block;' class='ezfp-saveicon'></div> will be displayed when content is found allowing you to select a save destination folder.<br><br>A highlighted icon <div style='display:inline-block;' class='ezfp-saveicon-link'></div> will be displayed when thumbnail images are found allowing you to save the original image.<br><br>When videos are found, they will be displayed in a panel in the bottom right."

        myTips(11).tip_header = "EazyFlixPix Media Player"
        ' The player tip is built as a two-column table, one row per input and its action.
        myTips(11).tip_msg = "<table style='width:100%; height:100%; border:0px;' cellpadding=7>"
        myTips(11).tip_msg &= "<tr><td valign='top'>Left mouse button<br>OR Space</td><td valign='top'>Play / Pause</td></tr>"
        myTips(11).tip_msg &= "<tr><td valign='top'>Right mouse button</td><td valign='top'>Nothing</td></tr>"
        myTips(11).tip_msg &= "<tr><td valign='top'>Mousewheel</td><td valign='top'>Left-side of player = Rewind/Fast forward<br>Right-side of player = Volume</td></tr>"
        myTips(11).tip_msg &= "<tr><td valign='top'>X-button 1<br>OR Left</td><td valign='top'>Small jump back</td></tr>"
        myTips(11).tip_msg &= "<tr><td valign='top'>X-button 2<br>OR Right</td><td valign='top'>Small jump forward</td></tr>"
        myTips(11).tip_msg &= "</table>"
        myTips(11).tip_msg &= "<br>You can configure these options in the <b>Keyboard/Mouse settings</b>"


        myTips(12).tip_header = "Renaming Content"
        myTips(12).tip_msg = "You can also rename content by editing the name in the main display:<br><img style='margin-top:20px;' src='rename_media.png'>"


        myTips(13).tip_header = "Download Videos"
        myTips(13).tip_msg = "You can easily download videos and add them to your media collection:<br><br><ol><li><b>Drag the url of a webpage</b> that contains a video from your web browser and drop it into EazyFlixPix</li><br>OR<br><br><li>Select <b>Download video</b> from the Add menu</li></ol><br>EazyFlixPix will search the webpage for a video and add it to your collection."

        myTips(14).tip_header = "Download Images"
        myTips(14).tip_msg = "You can easily download images and add them to your media collection:<br><br><ol><li><b>Drag an image from your web browser</b> and drop it into EazyFlixPix</li><br>OR<br><br><li>Select <b>Download image</b> from the Add menu</li></ol>"

        myTips(15).tip_header = "Selecting Items"
        myTips(15).tip_msg = "To select items:<ul style='margin-top:10px;'><li style='margin-bottom:10px;'>Click the <img src='..\graphics\ezfp_select_checked.png'> selection toggle</li><li style='margin-bottom:10px;'>Hold <b>Ctrl</b> or <b>Shift</b> to select multiple items</li><li style='margin-bottom:10px;'>Or click and drag to use the selection tool</li></ul><br><center><img style='margin-top:20px;' src='multi_select.png'></center>"

        myTips(16).tip_header = "Transform controls"
        myTips(16).tip_msg = "Use the transform controls to reposition and zoom the display and save it at specific times."
        myTips(16).tip_msg &= "<br><br>"
        myTips(16).tip_msg &= "Mouse controls:"
        myTips(16).tip_msg &= "<ol>"
        myTips(16).tip_msg &= "<li>Mouse wheel = Zoom in and out</li>"
        myTips(16).tip_msg &= "<li>Left mouse button = Hold and drag to move the display. Click to toggle play/pause</li>"
        myTips(16).tip_msg &= "<li>Right mouse button = Save the position at the current time</li>"
        myTips(16).tip_msg &= "<li>X1 mouse button = small jump back</li>"
        myTips(16).tip_msg &= "<li>X2 mouse button = small jump forward</li>"
        myTips(16).tip_msg &= "</ol>"
        myTips(16).tip_msg &= "<br><img style='margin-top:20px;' src='transforms.png'>"

        myTips(17).tip_header = "Matching Content Found"
        myTips(17).tip_msg = "When matching content is found based on your search criteria, a link will be displayed in the top-right allowing you to navigate to that media."

        myTips(18).tip_header = "Import data from TMDb"
        myTips(18).tip_msg = "Use The Movie Database to import movie and tv data into EazyFlixPix.<br><br>The <b>Show import panel</b> button will be highlighted when data is available for import."
        myTips(18).tip_msg &= "<br><br>"
        myTips(18).tip_msg &= "<img style='margin-top:20px;' src='tmdb.png'>"

        myTips(19).tip_header = "Create New Video From Clip"
        myTips(19).tip_msg = "<b>Steps to create a new video:</b>"
        myTips(19).tip_msg &= "<ol>"
        myTips(19).tip_msg &= "<li>Video settings:</li>"
        myTips(19).tip_msg &= "<ul>"
        myTips(19).tip_msg &= "<li>Enter an output video name</li>"
        myTips(19).tip_msg &= "<li>Select a video type</li>"
        myTips(19).tip_msg &= "<li>Select a video quality</li>"
        myTips(19).tip_msg &= "<li>Set the start and end times</li>"
        myTips(19).tip_msg &= "<li>Crop a portion of the video <i>(optional)</i></li>"
        myTips(19).tip_msg &= "</ul>"
        myTips(19).tip_msg &= "<br>"
        myTips(19).tip_msg &= "</li>"
        myTips(19).tip_msg &= "<li>Type in any additional command line parameters <i>(optional)</i></li>"
        myTips(19).tip_msg &= "<br>"
        myTips(19).tip_msg &= "<li>Click <b>'Add to queue'</b> to add the video to the queue for processing</li>"
        myTips(19).tip_msg &= "</ol>"

    End Sub

    ''' <summary>
    ''' Serverside-tip switch kept in a Static local, so it starts True and keeps its value across
    ''' calls on this instance: flag 1 clears it, 2 sets it, 0 or any other value just reads it.
    ''' </summary>
    Private Function checkServerForTips(flag As Integer) As Boolean

        Static serverTipsFlag As Boolean = True

        Select Case flag
            Case 1
                serverTipsFlag = False
            Case 2
                serverTipsFlag = True
            Case 0
                'return value
        End Select

        Return serverTipsFlag

    End Function

    ''' <summary>
    ''' Returns the tip as a Structure, so the caller gets a copy; changing the result does not
    ''' alter myTips.
    ''' </summary>
    Private Function doGetTipInfo(ByVal tipid As Integer) As tips

        Try
            Return myTips(tipid)
        Catch ex As Exception
            Return myTips(tipid)
        End Try

    End Function

    ''' <summary>
    ''' Shows tip tipid owned by frmOwner; forcetip bypasses both the settings checkbox and the
    ''' stored suppression, useMsgBox shows plain text in a message box, useModal blocks with
    ''' ShowDialog, and executeJS runs script on wb before the tip page is built.
    ''' </summary>
    Public Sub showTips(tipid As Integer, ByRef frmOwner As Form, Optional forcetip As Boolean = False, Optional useMsgBox As Boolean = False, Optional useModal As Boolean = False, Optional executeJS As Boolean = False, Optional ByRef wb As WebBrowser = Nothing, Optional script As String = "")

        ' Tips are off in settings, and only a forced call goes on.
        If frmSettings.chkShowEazyflixpixTips.Checked = False And Not forcetip Then Exit Sub
        Select Case tipid
            ' Ids 1 and 3 through 12 return here even when forced, e.g. showTips(7, ...) does
            ' nothing, while 0, 2 and 13 to 19 continue.
            Case 1, 3 To 12
                'do nothing
                Exit Sub
            Case Else
                'do something
        End Select

        ' Hidden and recoloured before new content is built, so the old page is not visible while
        ' the form is updated.
        Me.Visible = False
        recolorMe()

        current_tip_id = tipid


        ' Suppression applies only to unforced tips: the memory list is checked first, then the
        ' config key "nevershowthistip<id>"; a config hit is copied into memory so later calls
        ' skip the config lookup.
        If forcetip = False Then
            If InStr(nevershowthesetips, ":" & current_tip_id & ":") > 0 Then
                Me.Hide()
                Exit Sub
            ElseIf getConfigValueByParam("nevershowthistip" & current_tip_id) = "X" Then
                nevershowthesetips &= ":" & current_tip_id & ":"
                Me.Hide()
                Exit Sub
            End If
        End If

        ' Each picture referenced by the chosen tip's HTML is extracted from resources to the temp
        ' folder, normally only when the file is not already there.
        Select Case current_tip_id
            Case 2
                If frmMain.SplitContainer3.IsSplitterFixed Then
                    frmMain.doToggleLeftSideVideoPanel(False)
                End If
                'Need to copy the img to disk since it is a resource and the browser only works with resource on disk
                If Not File.Exists(LocalAppDataTempFolder & "\context_menu.png") Then My.Resources.context_menu.Save(getNativePath(LocalAppDataTempFolder & "\context_menu.png"), System.Drawing.Imaging.ImageFormat.Png)
            Case 5
                If Not File.Exists(LocalAppDataTempFolder & "\clip_timers.png") Then My.Resources.didyouknow_ezfpplayer_clips.Save(getNativePath(LocalAppDataTempFolder & "\clip_timers.png"), System.Drawing.Imaging.ImageFormat.Png)
                If Not File.Exists(LocalAppDataTempFolder & "\bookmarks.png") Then My.Resources.didyouknow_ezfpplayer_bookmarks.Save(getNativePath(LocalAppDataTempFolder & "\bookmarks.png"), System.Drawing.Imaging.ImageFormat.Png)
            Case 12
                If Not File.Exists(LocalAppDataTempFolder & "\rename_media.png") Then My.Resources.rename_media.Save(getNativePath(LocalAppDataTempFolder & "\rename_media.png"), System.Drawing.Imaging.ImageFormat.Png)
            Case 15
                ' Unlike the others, this picture is written on every call, overwriting any
                ' existing file.
                My.Resources.multi_select.Save(getNativePath(LocalAppDataTempFolder & "\multi_select.png"), System.Drawing.Imaging.ImageFormat.Png)
            Case 16
                If Not File.Exists(LocalAppDataTempFolder & "\transforms.png") Then My.Resources.didyouknow_ezfpplayer_transforms.Save(getNativePath(LocalAppDataTempFolder & "\transforms.png"), System.Drawing.Imaging.ImageFormat.Png)
            Case 18
                If Not File.Exists(LocalAppDataTempFolder & "\tmdb.png") Then My.Resources.didyouknow_tmdb.Save(getNativePath(LocalAppDataTempFolder & "\tmdb.png"), System.Drawing.Imaging.ImageFormat.Png)
        End Select

        ' The table is filled only now, after all early exits.
        doInitTips()

        ' The message box path marks the tip as never-show at once, because there is no checkbox
        ' to consult. Only <br> is turned into line breaks and any other tags stay as text. It
        ' returns before any HTML is written.
        If useMsgBox Then

            setConfigValueByParam("nevershowthistip" & current_tip_id, "X")

            frmEZFPMessageBox.showEZFPMsgBox(myTips(tipid).tip_msg.Replace("<br>", Environment.NewLine), MsgBoxStyle.Information, MsgBoxStyle.OkOnly, myTips(tipid).tip_header.Replace("<br>", Environment.NewLine))

            Me.Hide()
            Exit Sub

        ElseIf executeJS Then
            'used to run the ezfpdemo when the enter-key is hit by a user on the frmMain tip
            execJSScript(wb, script)
        End If

        ' "Don't show me" starts checked, so closing without unchecking suppresses this tip.
        chkDontShowAny.Checked = False
        chkDontShowMe.Checked = True

        ' Forced tips hide both boxes, but chkDontShowMe stays checked, so FormClosing still
        ' records a forced tip as never-show.
        chkDontShowAny.Visible = Not forcetip
        chkDontShowMe.Visible = Not forcetip

        Select Case tipid
            Case 2
                ' Tip 2 never offers turning off all tips.
                chkDontShowAny.Visible = False
        End Select

        Dim stb As New System.Text.StringBuilder


        ' The shared header is followed by a closing HEAD tag here, so it must leave the head
        ' open.
        stb.Append(doGenerateHeaderStyleAndScripts("", False, 0, False, False, False, " style='height:100%' ", True, True, "", False))
        stb.Append("</HEAD>")

        stb.Append("<style type='text/css'>")
        stb.Append(" .infoimage{")
        stb.Append(" padding:3px;")
        stb.Append(" background-color: #" & g_programColors.cPageHdrBackcolor & ";")
        stb.Append(" border: 1px solid #" & g_programColors.cPageHdrBackcolor & ";")
        stb.Append(" border-radius:3px;")
        stb.Append(" margin-left:2px; ")
        stb.Append(" margin-right:2px; ")
        stb.Append(" vertical-align:middle;")
        stb.Append(" }")
        stb.Append(" .infoicon{")
        stb.Append(" vertical-align:middle;")
        ' The icon colour is either the page header's fore or back colour, chosen by isLightColor
        ' with threshold 220.
        stb.Append(" font-size:28px; padding-bottom:5px; margin-right:10px; color:#" & If(isLightColor(Nothing, False, 220), g_programColors.cPageHdrForecolor, g_programColors.cPageHdrBackcolor) & ";")
        stb.Append(" }")
        stb.Append("</style>")
        stb.Append("<BODY style='background-color:#ffffff; color:#1B1B1B; margin:1px; padding:0; height:98%; overflow:hidden;'>")

        stb.Append("<div style='background-color:#ffffff; min-height:100%; overflow:hidden;'>")

        ' The tip is read again by current_tip_id, which equals tipid at this point.
        Dim myTip As tips = doGetTipInfo(current_tip_id)

        stb.Append("<span style='display:inline-block; padding-left:20px; margin-top:12px; color:#282828' class='hh5bold'><span class='infoicon glyphicon glyphicon-info-sign'></span>" & myTip.tip_header & "</span>")
        stb.Append("<hr style='width:97%;'>")
        stb.Append("<span style='display:inline-block; padding-left:10px; padding-right:10px; margin-top:5px;' class='hh3'>" & myTip.tip_msg & "</span>")

        stb.Append("</div>")

        stb.Append("</body></html>")

        ' The page is always written to the same file in the temp folder, where the extracted
        ' pictures sit, so their relative paths resolve.
        QuickWriteFile(LocalAppDataTempFolder & "\tips.htm", stb.ToString)

        WebBrowser1.Navigate(LocalAppDataTempFolder & "\tips.htm")


        ' Saved size wins over the DPI-based default.
        If myHeight > 0 Then
            Me.Height = myHeight
        Else
            Me.Height = getMyDefaultHeight()
        End If

        If myWidth > 0 Then
            Me.Width = myWidth
        Else
            Me.Width = getMyDefaultWidth()
        End If

        'set coordinates
        Me.Left = CInt((Screen.FromControl(Me).WorkingArea.Width - Me.Width) / 2)
        Me.Top = CInt((Screen.FromControl(Me).WorkingArea.Height - Me.Height) / 2)


        Me.TopMost = False

        ' Any failure while showing is swallowed, and the form may then remain hidden.
        Try

            If useModal Then
                Me.ShowDialog(frmOwner)
            Else
                Me.Show(frmOwner)

                Me.Visible = True

                'bring the form to the front
                If ezfpMyAppHasFocus Then
                    Me.BringToFront()
                End If
            End If

        Catch ex As Exception
            'do nothing

        End Try


    End Sub


    ''' <summary>
    ''' Width grows with EZFP_DPI in steps of 50; cases are tested in order, so the first bound that
    ''' holds wins, e.g. 110 falls to "&lt;= 120" and gives 800.
    ''' </summary>
    Private Function getMyDefaultWidth() As Integer

        getMyDefaultWidth = 750

        Select Case EZFP_DPI
            Case Is <= 96 '1080p (default)
                getMyDefaultWidth = 750
            Case Is <= 120 '1440p
                getMyDefaultWidth = 800
            Case Is <= 144 '4K
                getMyDefaultWidth = 850
            Case Is <= 168 '4K
                getMyDefaultWidth = 900
            Case Is <= 192 '4K
                getMyDefaultWidth = 950
            Case Is > 192 '4K
                getMyDefaultWidth = 1000
        End Select

    End Function

    ''' <summary>
    ''' Same steps as the width, e.g. DPI 144 gives 700 and anything above 192 gives 850.
    ''' </summary>
    Private Function getMyDefaultHeight() As Integer

        getMyDefaultHeight = 600

        Select Case EZFP_DPI
            Case Is <= 96 '1080p (default)
                getMyDefaultHeight = 600
            Case Is <= 120 '1440p
                getMyDefaultHeight = 650
            Case Is <= 144 '4K
                getMyDefaultHeight = 700
            Case Is <= 168 '4K
                getMyDefaultHeight = 750
            Case Is <= 192 '4K
                getMyDefaultHeight = 800
            Case Is > 192 '4K
                getMyDefaultHeight = 850
        End Select

    End Function

    ''' <summary>
    ''' Goes through FormClosing, so unless the application is exiting the form is kept and the
    ''' checkbox choices are recorded.
    ''' </summary>
    Public Sub doClose()
        'used to close the main window when the ESC key is pressed
        Me.Close()
    End Sub

    ''' <summary>
    ''' Re-shows the current tip with frmMain as owner and default options: it is not forced, so a
    ''' tip just suppressed will not appear again.
    ''' </summary>
    Public Sub doRefresh()

        showTips(current_tip_id, frmMain)
        Exit Sub

    End Sub


    ''' <summary>
    ''' Clears every stored suppression (the global key, one key per tip id 0 to 19 and the panel
    ''' options help key) and the in-memory list; the settings checkbox is not changed.
    ''' </summary>
    Public Sub enableEZFPTips()

        setConfigValueByParam("nevershowtips", "")

        For i As Integer = 0 To UBound(myTips)
            setConfigValueByParam("nevershowthistip" & i, "")
        Next

        nevershowtips = False
        nevershowthesetips = ""
        setConfigValueByParam("ezfppaneloptionshelp", "")

    End Sub


    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        doClose()
    End Sub

    ''' <summary>
    ''' While shown, btnClose is wired as the default button; on hiding AcceptButton is cleared so
    ''' Enter no longer closes it. doFadeOutForm runs on every visibility change either way.
    ''' </summary>
    Private Sub frmDidYouKnow_VisibleChanged(sender As Object, e As System.EventArgs) Handles Me.VisibleChanged

        If Me.Visible = True Then
            EnableDefaultButtons(btnClose, Nothing)
        Else
            Me.AcceptButton = Nothing
        End If

        doFadeOutForm(Me, True)

    End Sub
End Class

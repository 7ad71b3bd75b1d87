' Builds the HTML pieces for the display-options panel of the main page. A set of builder
' functions each return a UDELIM-delimited list of option labels, such as thumbnail counts,
' intervals, percentages, players and hover-preview modes. The media-player builder also writes
' 16x16 PNG icons for the player entries. doCreateDisplayControls takes one of these lists and
' emits a table cell that holds either a jQuery ddslick dropdown or a switch. It preselects the
' entry from the current application state and wires each change back to the host through
' window.external. doAddPlaylistLinkEventListeners adds a delegated click handler for playlist
' links.
Imports System.IO
Imports System.IO.Compression
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Xml.Serialization
Imports Microsoft.SqlServer.Server
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Data.odbc
Imports System.Runtime.Serialization.Formatters.Binary
Imports Microsoft.Win32
Imports SharpCompress.Common
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Imaging

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

#Region "Create Display Options Controls"

    ''' <summary>
    ''' Returns 17 entries in a fixed order: 5, 10 … 60 thumbnails, then 5, 10 … 50 seconds, then 1,
    ''' 2, 5 and 10 minutes. The entries are plain display text, so whatever receives a selection
    ''' from this list gets exactly this text.
    ''' </summary>
    Private Function doBuildVideoScenesIntervalSelection() As String
        Dim optVal As New StringBuilder()
        optVal.Append("5 thumbnails")
        ' The length guard is always true here because "5 thumbnails" is already in the buffer.
        ' That is also why the explicit delimiter before "5 seconds" is needed: the loops only add
        ' a delimiter ahead of their own items.
        For i As Integer = 10 To 60 Step 10
            If optVal.Length > 0 Then optVal.Append(UDELIM)
            optVal.Append(i & " thumbnails")
        Next
        optVal.Append(UDELIM)
        optVal.Append("5 seconds")
        For i As Integer = 10 To 50 Step 10
            If optVal.Length > 0 Then optVal.Append(UDELIM)
            optVal.Append(i & " seconds")
        Next
        optVal.Append(UDELIM)
        optVal.Append("1 minute")
        optVal.Append(UDELIM)
        optVal.Append("2 minutes")
        optVal.Append(UDELIM)
        optVal.Append("5 minutes")
        optVal.Append(UDELIM)
        optVal.Append("10 minutes")
        Return optVal.ToString
    End Function

    ''' <summary>
    ''' Maps a preview mode to its display label. Any value outside the three known modes shows as
    ''' "Off", so the label is never empty.
    ''' </summary>
    Private Function getHoverPreviewText(_videoThumbnailPreview As Integer) As String
        Dim txt As String = ""
        Select Case _videoThumbnailPreview
            Case VideoThumbnailPreviewOptions.Off
                txt = "Off"
            Case VideoThumbnailPreviewOptions.Slideshow
                txt = "Image slideshow"
            Case VideoThumbnailPreviewOptions.Video
                txt = "Video"
            Case Else
                txt = "Off"
        End Select
        Return txt
    End Function

    ''' <summary>
    ''' Inverse of getHoverPreviewText. The case labels are produced by getHoverPreviewText itself,
    ''' so the two mappings cannot drift apart. Text that matches no label maps back to Off.
    ''' </summary>
    Private Function getHoverPreviewIdx(_videoThumbnailPreview As String) As Integer
        Dim txt As Integer = 0
        Select Case _videoThumbnailPreview
            Case getHoverPreviewText(VideoThumbnailPreviewOptions.Off)
                txt = VideoThumbnailPreviewOptions.Off
            Case getHoverPreviewText(VideoThumbnailPreviewOptions.Slideshow)
                txt = VideoThumbnailPreviewOptions.Slideshow
            Case getHoverPreviewText(VideoThumbnailPreviewOptions.Video)
                txt = VideoThumbnailPreviewOptions.Video
            Case Else
                txt = VideoThumbnailPreviewOptions.Off
        End Select
        Return txt
    End Function

    ''' <summary>
    ''' Tooltips are positional: each entry is read by the same index as the option it belongs to.
    ''' Options that need no tooltip get a single space, which keeps the positions aligned.
    ''' </summary>
    Private Function doBuildHoverPreviewSelectionTooltip() As String
        Dim optTooltip As New StringBuilder()
        optTooltip.Append(" ")
        optTooltip.Append(UDELIM)
        optTooltip.Append(" ")
        optTooltip.Append(UDELIM)
        optTooltip.Append("Highest quality video, slower performance")
        optTooltip.Append(UDELIM)
        optTooltip.Append("Lower quality video, faster performance")
        Return optTooltip.ToString
    End Function

    ''' <summary>
    ''' The order Off, Slideshow, Video defines the option indexes that positional tooltip lists
    ''' must follow.
    ''' </summary>
    Private Function doBuildHoverPreviewSelection() As String
        ' VideoThumbnailPreviewOptions 
        Dim optVal As New StringBuilder()
        optVal.Append(getHoverPreviewText(VideoThumbnailPreviewOptions.Off))
        optVal.Append(UDELIM)
        optVal.Append(getHoverPreviewText(VideoThumbnailPreviewOptions.Slideshow))
        optVal.Append(UDELIM)
        optVal.Append(getHoverPreviewText(VideoThumbnailPreviewOptions.Video))
        Return optVal.ToString
    End Function

    ''' <summary>
    ''' Produces 20, 30, 40 and then 50 to 500 in steps of 50, which is 13 entries. On the first
    ''' pass the buffer is empty, so the guard keeps a leading delimiter out.
    ''' </summary>
    Private Function doBuildItemsPerPageSelection() As String
        Dim optVal As New StringBuilder()
        ' no need to go beyond 40 since thumbnails will display really small (5 per row at 200% zoom or 3-4 per row at 300%
        For i As Integer = 20 To 40 Step 10
            If optVal.Length > 0 Then optVal.Append(UDELIM)
            optVal.Append(i)
        Next
        For i As Integer = 50 To 500 Step 50
            If optVal.Length > 0 Then optVal.Append(UDELIM)
            optVal.Append(i)
        Next
        Return optVal.ToString
    End Function

    ''' <summary>
    ''' The first entry is the "no rotate" text, followed by "10 secs" … "120 secs". These are
    ''' exactly the formats that doCreateDisplayControls derives from nRotatePlaylist, so the
    ''' current interval can be found in the list.
    ''' </summary>
    Private Function doBuildMediaPlayerRotateIntervalSelection() As String
        Dim optVal As New StringBuilder()
        optVal.Append(frmEmbeddedWMP.getNoRotateIntervalText())
        For i As Integer = 10 To 120 Step 10
            If optVal.Length > 0 Then optVal.Append(UDELIM)
            optVal.Append(i & " secs")
        Next
        Return optVal.ToString
    End Function
    ''' <summary>
    ''' The default player is listed only when EZFP_WMP_INSTALLED is set. EZFPMPlayer is always
    ''' listed, followed by one entry per custom player name. As a side effect, a PNG named after
    ''' each entry is written to LocalAppDataTempFolder so the dropdown can show an icon. Each file
    ''' is written only when missing, so an existing icon is never refreshed.
    ''' </summary>
    Private Function doBuildMediaPlayerSelection() As String
        Dim optVal As New StringBuilder()
        If EZFP_WMP_INSTALLED Then
            optVal.Append(EZFPDefaultPlayer & UDELIM)
            If Not File.Exists(LocalAppDataTempFolder & "\default.png") Then My.Resources.ezfplogo16.Save(getNativePath(LocalAppDataTempFolder & "\default.png"), ImageFormat.Png)
        End If
        optVal.Append(EZFPMPlayer)
        If Not File.Exists(LocalAppDataTempFolder & "\Mplayer plugin.png") Then My.Resources.mplayer.Save(getNativePath(LocalAppDataTempFolder & "\Mplayer plugin.png"), ImageFormat.Png)
        For Each p As KeyValuePair(Of String, customVideoPlayerSettings) In g_customVideoPlayerSettings
            If optVal.Length > 0 Then optVal.Append(UDELIM)
            optVal.Append(p.Value.mediaplayername)
            ' The player name is appended before the Try, so a failure while writing its icon is
            ' swallowed and the entry still appears in the list.
            Try
                If frmSettings.imlVideoPlayers.Images.ContainsKey(p.Value.exename) AndAlso Not File.Exists(LocalAppDataTempFolder & "\" & p.Value.mediaplayername & ".png") Then
                    ' The Or means a mismatch in either dimension triggers the redraw. For
                    ' example, a 32x32 image is drawn scaled into a new 16x16 bitmap before it is
                    ' saved.
                    If frmSettings.imlVideoPlayers.Images(frmSettings.imlVideoPlayers.Images.IndexOfKey(p.Value.exename)).Width <> 16 Or frmSettings.imlVideoPlayers.Images(frmSettings.imlVideoPlayers.Images.IndexOfKey(p.Value.exename)).Height <> 16 Then
                        Using bmp As New Bitmap(16, 16)
                            Using g As Graphics = Graphics.FromImage(bmp)
                                g.DrawImage(frmSettings.imlVideoPlayers.Images(frmSettings.imlVideoPlayers.Images.IndexOfKey(p.Value.exename)), 0, 0, 16, 16)
                                bmp.Save(getNativePath(LocalAppDataTempFolder & "\" & p.Value.mediaplayername & ".png"), ImageFormat.Png)
                            End Using
                        End Using
                    Else
                        ' Images that are already 16x16 are saved unchanged.
                        frmSettings.imlVideoPlayers.Images(frmSettings.imlVideoPlayers.Images.IndexOfKey(p.Value.exename)).Save(getNativePath(LocalAppDataTempFolder & "\" & p.Value.mediaplayername & ".png"), ImageFormat.Png)
                    End If
                End If
            Catch ex As Exception
            End Try
        Next
        Return optVal.ToString
    End Function
    ''' <summary>
    ''' The "Custom (VALUE)" placeholder is entry 0 and is followed by 10% … 200%, giving 21
    ''' entries. doCreateDisplayControls later either fills in the placeholder with the current
    ''' value or strips it out.
    ''' </summary>
    Private Function doBuildThumbnailPercentageSelection() As String
        Dim optVal As New StringBuilder()
        optVal.Append("Custom (VALUE)")
        For i As Integer = 10 To 200 Step 10
            If optVal.Length > 0 Then optVal.Append(UDELIM)
            optVal.Append(i).Append("%")
        Next
        Return optVal.ToString
    End Function

    ''' <summary>
    ''' The list is Custom, then 25%, 50% and 75%, then 100% … 200% in steps of 10, giving 15
    ''' entries. The guard inside the loop is always true because the fixed entries come first.
    ''' </summary>
    Private Function doBuildZoomPercentageSelection() As String
        Dim optVal As New StringBuilder()
        optVal.Append("Custom (VALUE)").Append(UDELIM)
        optVal.Append("25").Append("%").Append(UDELIM)
        optVal.Append("50").Append("%").Append(UDELIM)
        optVal.Append("75").Append("%")
        For i As Integer = 100 To 200 Step 10
            If optVal.Length > 0 Then optVal.Append(UDELIM)
            optVal.Append(i).Append("%")
        Next
        Return optVal.ToString
    End Function


    ''' <summary>
    ''' Emits one table cell. key selects the settings group: 100 is the player, 200 is a font whose
    ''' current value the caller passes in dropdownvalue, and any other value is a
    ''' g_webpageDisplaySettings page. settingstype picks the setting within that group. typ 2 or 3
    ''' produces a dropdown built from optionv, and typ 4 produces a switch. Any other typ leaves
    ''' only the label in the cell.
    ''' </summary>
    Public Sub doCreateDisplayControls(ByRef vPageHTML As StringBuilder, key As Integer, settingstype As Integer, clsid As String, typ As Integer, label As String, Optional optionv As String = "", Optional tdColSpan As String = "", Optional dropdownWidth As Integer = 200, Optional dropdownHeight As Integer = 0, Optional dropdownvalue As String = "", Optional additionalSwitcheryHTML As String = "", Optional labelButton As String = "", Optional optiont As String = "", Optional bGenerateForMainVideoOnly As Boolean = False)
        vPageHTML.Append("<td" & tdColSpan & ">")
        If label.Trim.Length > 0 Then vPageHTML.Append("<div class='ezfp-filter-label'>" & label & labelButton & "</div>")
        ' For switch-backed settings "X" means on and an empty string means off. Any combination
        ' with no branch below keeps the empty string.
        Dim currval As String = ""
        Select Case key
            Case 100
                Select Case settingstype
                    Case 10
                    Case 0
                        ' Version 3, or no WMP installed, reports EZFPMPlayer as current. This
                        ' agrees with the player list, which leaves out the default player when
                        ' WMP is absent.
                        currval = If(EZFPMediaPlayerVersion = 3 Or Not EZFP_WMP_INSTALLED, EZFPMPlayer, EZFPDefaultPlayer)

                    Case 1
                        ' Two decimals are required because the value must match an option label.
                        ' For example, a rate of 1.5 becomes "1.50".
                        currval = Strings.Format(frmEmbeddedWMP.playbackrate, "0.00")
                    Case 2
                        currval = If(frmEmbeddedWMP.tbAutoPlay.Checked, "X", "")
                    Case 3
                        currval = If(frmEmbeddedWMP.tbShufflePlay.Checked, "X", "")
                    Case 4
                        currval = If(frmEmbeddedWMP.chkRepeat.Checked, "X", "")
                    Case 5
                        currval = If(frmEmbeddedWMP.chkVidPreview.Checked, "X", "")
                    Case 6
                        currval = If(frmEmbeddedWMP.chkLastPosition.Checked, "X", "")
                    Case 7
                        currval = If(frmEmbeddedWMP.chkRememberVolume.Checked, "X", "")
                    Case 8
                        currval = If(frmEmbeddedWMP.chkPlayerMessages.Checked, "X", "")
                    Case 9
                        currval = If(frmEmbeddedWMP.chkPlayerAutoHideControls.Checked, "X", "")
                    Case 11
                        currval = If(frmEmbeddedWMP.chkPlayClipsOnly.Checked, "X", "")
                    Case 12
                        currval = If(frmEmbeddedWMP.chkPlayerRandomPosition.Checked, "X", "")
                    Case 101
                        ' A value of 0 maps to the no-rotate text and 30 maps to "30 secs", which
                        ' mirrors doBuildMediaPlayerRotateIntervalSelection.
                        currval = If(frmEmbeddedWMP.nRotatePlaylist.Value = 0, frmEmbeddedWMP.getNoRotateIntervalText(), frmEmbeddedWMP.nRotatePlaylist.Value & " secs")
                End Select
            Case 200
                currval = dropdownvalue
            Case Else
                Select Case settingstype
                    Case 0
                        ' The settings entry is looked up by name. For example, key 3 reads
                        ' "webdisplaysettings3".
                        currval = g_webpageDisplaySettings("webdisplaysettings" & key).isoThumbsPerPage
                    Case 1
                        currval = g_webpageDisplaySettings("webdisplaysettings" & key).thumbSize
                        If Not bGenerateForMainVideoOnly Then
                            ' Besides reading the stored size, this call pushes it through
                            ' setThumbnailDisplayPercentage. Callers generating controls for the
                            ' main video only skip that side effect.
                            setThumbnailDisplayPercentage(currval)
                        End If
                    Case 2
                        currval = g_webpageDisplaySettings("webdisplaysettings" & key).webZoom
                    Case 3
                        ' Within settingstype 3, the meaning depends on key, and each key reads a
                        ' different checkbox or config value.
                        Select Case key
                            Case 1
                                currval = getHoverPreviewText(videoThumbnailPreview)
                            Case 4
                                currval = If(frmSettings.chkPictureFullPath.Checked, "X", "")
                            Case 5
                                currval = If(frmSettings.chkAnimatedGif.Checked, "X", "")
                            Case 6
                                currval = getConfigValueByParam("alwaysgeneratevideoscenes")
                            Case 8
                                currval = If(frmSettings.chkVideoFullPath.Checked, "X", "")
                        End Select
                    Case 4
                        Select Case key
                            Case 1
                            Case 4
                                currval = If(frmSettings.chkFolderOnlyLastSubfolder.Checked, "X", "")
                        End Select
                    Case 5
                        Select Case key
                            Case 1
                        End Select
                    Case 6
                        Select Case key
                            Case 1
                        End Select
                    Case 7
                        Select Case key
                            Case 1
                        End Select
                    Case 8
                        Select Case key
                            Case 1
                                currval = If(frmSettings.chkDisplayVideoTitle.Checked, "X", "")
                            Case 3
                                ' Inverted: the switch shows on when the clip checkbox is
                                ' unchecked. The same inversion applies to keys 4, 7, 8, 9 and 10
                                ' here.
                                currval = If(Not frmSettings.chkClipCategoryThumbnail.Checked, "X", "")
                            Case 4
                                currval = If(Not frmSettings.chkClipFolderThumbnail.Checked, "X", "")
                            Case 7
                                currval = If(Not frmSettings.chkClipVideoCategoryThumbnail.Checked, "X", "")
                            Case 8
                                currval = If(Not frmSettings.chkClipVideoFolderThumbnail.Checked, "X", "")
                            Case 9
                                currval = If(Not frmSettings.chkClipVideoTagCategoryThumbnail.Checked, "X", "")
                            Case 10
                                currval = If(Not frmSettings.chkClipImageTagCategoryThumbnail.Checked, "X", "")
                        End Select
                    Case 9
                        Select Case key
                            Case 6 ' video scenes
                                ' The current scene interval comes from getVideoSceneInterval for
                                ' g_VideoSceneID, with -1 as its second argument.
                                currval = getVideoSceneInterval(g_VideoSceneID, -1)
                            Case 7 'show counts on hover
                                currval = If(frmSettings.chkShowVideoCategoryCounts.Checked, "X", "")
                            Case 3 'show counts on hover
                                currval = If(frmSettings.chkShowImageCategoryCounts.Checked, "X", "")
                            Case 8 'show counts on hover
                                currval = If(frmSettings.chkShowVideoFolderCounts.Checked, "X", "")
                            Case 4 'show counts on hover
                                currval = If(frmSettings.chkShowImageFolderCounts.Checked, "X", "")
                            Case 9
                                currval = If(frmSettings.chkShowVideoTagCategoryCounts.Checked, "X", "")
                            Case 10
                                currval = If(frmSettings.chkShowImageTagCategoryCounts.Checked, "X", "")
                        End Select
                    Case 10
                        Select Case key
                            Case 6
                                currval = EZProcVideoSceneCount
                            Case 9, 10
                                currval = If(frmSettings.chkAutoGenTagThumbnail.Checked, "X", "")
                        End Select
                    Case 11
                        currval = If(frmSettings.chkProperCaseFolderNames.Checked, "X", "")
                End Select

        End Select

        Select Case typ
            Case 2, 3
                vPageHTML.Append("<div class='ezfp-filter-options'>")
                ' ddslick renders into this div, so clsid must be unique on the page and usable as
                ' a jQuery "#" selector.
                vPageHTML.Append("<div id=""" & clsid & """>")
                vPageHTML.Append("</div>") 'ezfp-filter-options
                ' x holds the index of the option that matches the current value, and -1 means no
                ' option matched.
                Dim x As Integer = -1
                vPageHTML.Append("</div>")
                vPageHTML.Append("<script type='text/javascript'>")
                vPageHTML.Append("$(document).ready(function() { ")
                vPageHTML.Append("var ddData = [ ")

                ' An empty optionv still yields one empty entry, so the dropdown always gets at
                ' least one item.
                Dim catfilters() As String = Split(optionv, UDELIM)
                For i As Integer = 0 To catfilters.Length - 1
                    If i > 0 Then vPageHTML.Append(", ")
                    ' The comparison is case-insensitive and strips "%" from the option only. For
                    ' example, option "120%" matches currval "120". If several options match, the
                    ' last one wins because the loop never exits early.
                    If (LCase(catfilters(i))).Replace("%", "").Equals(LCase(currval)) Then ' this is the current filter

                        x = i
                    End If
                    ' Player names longer than 22 characters are shown as their first 22
                    ' characters plus "...". The full name, with quotes removed, becomes the
                    ' tooltip. The value field is 1-based (i + 1).
                    If key = 100 And settingstype = 0 Then 'watch out for long strings
                        If catfilters(i).Length > 22 Then
                            vPageHTML.Append("    { text: """ & safeSubstring(catfilters(i), 0, 22) & "...""" & ", value: " & i + 1)
                            vPageHTML.Append(", tooltip: """ & catfilters(i).Replace("""", "") & """")
                        Else
                            vPageHTML.Append("    { text: """ & catfilters(i) & """" & ", value: " & i + 1)
                            If catfilters(i).Equals("Mplayer plugin") Then
                                vPageHTML.Append(", tooltip: ""Mplayer plugin is configured to work with the RenreTec Media Player""")
                            Else
                                vPageHTML.Append(", tooltip: """"")
                            End If

                        End If

                        ' The icon is shown only when a PNG named exactly after the option text
                        ' exists, which is the naming doBuildMediaPlayerSelection uses.
                        If File.Exists(LocalAppDataTempFolder & "\" & catfilters(i) & ".png") Then
                            vPageHTML.Append(", isbackgroundimg: false, imageSrc: """ & catfilters(i) & ".png""")
                        End If
                    Else
                        vPageHTML.Append("    { text: """ & catfilters(i) & """" & ", value: " & i + 1)
                        ' String.Count counts characters, so any non-empty optiont enables
                        ' tooltips. optiont must then hold at least as many delimited entries as
                        ' optionv, or the index lookup fails.
                        If optiont.Count > 0 Then
                            vPageHTML.Append(", tooltip: """ & Split(optiont, UDELIM)(i).ToString & """")
                        Else
                            vPageHTML.Append(", tooltip: """"")
                        End If
                    End If
                    vPageHTML.Append(" }")
                Next
                vPageHTML.Append("]; ")
                ' With no match, the first entry is selected and the placeholder is filled in. For
                ' example, currval "125" turns "Custom (VALUE)" into "Custom (125%)". Replace acts
                ' on the whole page buffer, so every "(VALUE)" written so far is rewritten, not
                ' just the one in this control.
                If x = -1 Then
                    x = 0
                    vPageHTML = vPageHTML.Replace("(VALUE)", "(" & currval & "%)")
                Else
                    ' On a match the placeholder is removed, which leaves "Custom " as the label.
                    vPageHTML = vPageHTML.Replace("(VALUE)", "")
                End If
                ' The height option is emitted only when dropdownHeight is positive. selectText is
                ' a non-breaking space so that no prompt text shows.
                vPageHTML.Append("$(""#" & clsid & """).ddslick({data: ddData, defaultSelectedIndex:" & x & ", background:'#fff', width:" & dropdownWidth & ", " & If(dropdownHeight > 0, "height:" & dropdownHeight & ", ", "") & "selectText: '&nbsp;' ")
                Select Case key
                    Case 100
                        ' The player callback receives the settingstype, the option text and the
                        ' 0-based ddslick index.
                        vPageHTML.Append(",onSelected: function(ddData){window.external.setPlayerOption(" & settingstype & ", ddData.selectedData.text, ddData.selectedIndex);}")
                    Case 200
                        ' Only the part of clsid before "__" is passed to the font callback. For
                        ' example, "abc__1" sends "abc".
                        vPageHTML.Append(",onSelected: function(ddData){window.external.setFont(" & settingstype & ", ddData.selectedData.text, '" & Split(clsid, "__")(0) & "');}")
                    Case Else
                        Select Case settingstype
                            Case 9
                                ' Settingstype 9 navigates with the selected text, and 10 sets the
                                ' scene process count. Every other case reports clsid together
                                ' with the text, so clsid is what identifies the setting to the
                                ' host.
                                vPageHTML.Append(",onSelected: function(ddData){window.external.doMovieNavigate(30, ddData.selectedData.text);}")
                            Case 10
                                vPageHTML.Append(",onSelected: function(ddData){window.external.setVideoSceneProcessCount(ddData.selectedData.text);}")
                            Case Else
                                vPageHTML.Append(",onSelected: function(ddData){window.external.setDisplayOptionValue('" & clsid & "', ddData.selectedData.text);}")
                        End Select

                End Select
                ' This closes the ddslick options object, and the next line closes the
                ' document-ready handler.
                vPageHTML.Append("}); ")
                vPageHTML.Append("  }); ")
                vPageHTML.Append("</script>")
            Case 4
                ' A key and settingstype pair with no case below leaves both strings empty, so the
                ' switch gets no toggle script or tooltip.
                Dim switchfunc As String = ""
                Dim tooltipLabel As String = ""
                Select Case key
                    Case 1
                        Select Case settingstype
                            Case 4
                                switchfunc = "window.external.doMovieOptions('overlayduration');"
                            Case 5
                                switchfunc = "window.external.doMovieOptions('overlayhdicon');"
                            Case 6
                                switchfunc = "window.external.doMovieOptions('overlayvideoclips');"
                            Case 7
                                switchfunc = "window.external.doMovieOptions('multiline');"
                            Case 8
                                tooltipLabel = "show title instead of filename"
                                switchfunc = "window.external.doMovieOptions('toggletitle');"
                        End Select
                    Case 9
                        Select Case settingstype
                            Case 8
                                ' Inside a VB string "\n" is a literal backslash and n. It only
                                ' becomes a line break once the text is emitted into a JavaScript
                                ' string. The "\'" in later labels works the same way.
                                tooltipLabel = "ON = show full thumbnail\nOFF = zoom thumbnail to fit"
                                switchfunc = "window.external.doVideoTagCategoryOptions(2);"
                            Case 9
                                tooltipLabel = "ON = always show tag totals\nOFF = show totals on hover"
                                switchfunc = "window.external.doVideoTagCategoryOptions(3);"
                            Case 10
                                tooltipLabel = "ON = auto-generate thumbnail if no tag image exists\nOFF = show tag image only"
                                switchfunc = "window.external.doVideoTagCategoryOptions(6);"
                        End Select
                    Case 10
                        Select Case settingstype
                            Case 8
                                tooltipLabel = "ON = show full thumbnail\nOFF = zoom thumbnail to fit"
                                switchfunc = "window.external.doImageTagCategoryOptions(2);"
                            Case 9
                                tooltipLabel = "ON = always show tag totals\nOFF = show totals on hover"
                                switchfunc = "window.external.doImageTagCategoryOptions(3);"
                            Case 10
                                tooltipLabel = "ON = auto-generate thumbnail if no tag image exists\nOFF = show tag image only"
                                switchfunc = "window.external.doImageTagCategoryOptions(6);"
                        End Select
                    Case 3
                        Select Case settingstype
                            Case 8
                                tooltipLabel = "ON = show full thumbnail\nOFF = zoom thumbnail to fit"
                                switchfunc = "window.external.doPictureOptions(33);"
                            Case 9
                                tooltipLabel = "ON = always show category totals\nOFF = show totals on hover"
                                switchfunc = "window.external.doMediaOptions('showimagecategorycounts');"

                        End Select
                    Case 4
                        Select Case settingstype
                            Case 3
                                tooltipLabel = "ON = show folder path \nOFF = show folder name"
                                switchfunc = "window.external.doPictureOptions(30);"
                            Case 4
                                tooltipLabel = "Display only the last subfolder"
                                switchfunc = "window.external.doPictureOptions(31);"
                            Case 8
                                tooltipLabel = "ON = show full thumbnail\nOFF = zoom thumbnail to fit"
                                switchfunc = "window.external.doPictureOptions(34);"
                            Case 9
                                tooltipLabel = "ON = always show folder totals\nOFF = show totals on hover"
                                switchfunc = "window.external.doMediaOptions('showimagefoldercounts');"
                            Case 11
                                tooltipLabel = "ON = capitalize the first letter of the folder name\nOFF = don\'t change the case"
                                switchfunc = "window.external.doMediaOptions('useproperfoldernames');"
                        End Select
                    Case 5
                        Select Case settingstype
                            Case 3
                                tooltipLabel = "ON = animated gifs will always play\nOFF = animated gifs will play on mouse hover"
                                switchfunc = "window.external.doPictureOptions(32);"
                        End Select
                    Case 6
                        Select Case settingstype
                            Case 3
                                tooltipLabel = "Always generate scenes if they don\'t exist"
                                switchfunc = "window.external.doMovieOptions('alwaysgeneratevideoscenes');"
                        End Select
                    Case 7
                        Select Case settingstype
                            Case 8
                                tooltipLabel = "ON = show full thumbnail\nOFF = zoom thumbnail to fit"
                                switchfunc = "window.external.doMovieOptions('videocategoryzoomthumbnail');"
                            Case 9
                                tooltipLabel = "ON = always show category totals\nOFF = show totals on hover"
                                switchfunc = "window.external.doMediaOptions('showvideocategorycounts');"
                        End Select
                    Case 8
                        Select Case settingstype
                            Case 10
                            Case 3
                                tooltipLabel = "ON = show folder path \nOFF = show folder name"
                                switchfunc = "window.external.doMovieOptions('videofolderfullpath');"
                            Case 8
                                tooltipLabel = "ON = show full thumbnail\nOFF = zoom thumbnail to fit"
                                switchfunc = "window.external.doMovieOptions('videofolderzoomthumbnail');"
                            Case 9
                                tooltipLabel = "ON = always show folder totals\nOFF = show totals on hover"
                                switchfunc = "window.external.doMediaOptions('showvideofoldercounts');"
                            Case 11
                                tooltipLabel = "ON = capitalize the first letter of the folder name\nOFF = don\'t change the case"
                                switchfunc = "window.external.doMediaOptions('useproperfoldernames');"
                        End Select
                    Case 100
                        ' Every player switch calls setPlayerOption with its settingstype and an
                        ' empty value. Only the tooltip differs from one settingstype to another.
                        switchfunc = "window.external.setPlayerOption(" & settingstype & ", '');"
                        Select Case settingstype
                            Case 5
                                tooltipLabel = "Show video preview when hovering over timeline"
                            Case 6
                                tooltipLabel = "Save last position in videos"
                            Case 7
                                tooltipLabel = "Save volume in videos"
                            Case 8
                                tooltipLabel = "Toggle on-screen messages"
                            Case 9
                                tooltipLabel = "Toggle auto-hide controls"
                            Case 11
                                tooltipLabel = "Only play clips if they exist"
                            Case 12
                                tooltipLabel = "Play from random position when auto playing videos"
                        End Select
                    Case 2
                End Select
                vPageHTML.Append("<div style=""position:relative;"">")
                ' The switch markup is given currval, which the earlier branches set to "X" or an
                ' empty string for the checkbox-backed settings.
                createSwitcheryOptionsControl(vPageHTML, clsid, currval, tooltipLabel, switchfunc)
                ' Extra caller markup goes inside the same relatively positioned div as the
                ' switch.
                If additionalSwitcheryHTML.Length > 0 Then
                    vPageHTML.Append(additionalSwitcheryHTML)
                End If
                vPageHTML.Append("</div>")
        End Select
        ' The cell is closed on every path, including a typ that matches no case.
        vPageHTML.Append("</td>")
    End Sub

#End Region

#Region "EventClickHandler"
    ''' <summary>
    ''' The handler is delegated from body, so playlist spans inserted after page load are still
    ''' handled. Each click sends the span's text with 0 as the first argument. bypassScriptTag lets
    ''' a caller insert only the handler into a script and ready block it has already opened.
    ''' </summary>
    Public Sub doAddPlaylistLinkEventListeners(ByRef vPageHTML As StringBuilder, Optional bypassScriptTag As Boolean = False)
        If Not bypassScriptTag Then
            vPageHTML.Append("<script type='text/javascript'>")
            vPageHTML.Append("$(document).ready(function() { ")
        End If
        vPageHTML.Append("$('body').on('click', 'span.ezfpvplaylists', function(){ ")
        vPageHTML.Append("      window.external.doUserSelectPlaylist(0, $(this).text()); ")
        vPageHTML.Append("}); ") 'end click event
        If Not bypassScriptTag Then
            vPageHTML.Append("  }); ")
            vPageHTML.Append("</script>")
        End If
    End Sub

#End Region

End Class

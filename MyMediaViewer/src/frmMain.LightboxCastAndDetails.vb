' Drives the lightbox panel shown in WebBrowser1 and builds the HTML for its rows. Button commands
' are dispatched by media type and command number. Cast commands load the cast record, may fetch
' and save a bio and image, and then show the cast view again. The cast view is opened and closed
' by running jQuery snippets in the page. The open step stores which main container it hid in the
' data-main-id attribute, and the close step reads it back to restore that container. A page flag,
' lightboxCastUpdated, is set after cast changes so that closing the cast view refreshes the open
' panel.
Imports System.Data.Entity
Imports MyMediaViewer.EZFPEntDb
Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Data.SqlClient
Imports Microsoft.WindowsAPICodePack
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Tooltip
Imports System.Text

Partial Public Class frmMain
    Inherits EZFPExtendedForm

#Region "Consts"


#End Region

#Region "Lightbox Buttons"

    ''' <summary>
    ''' Dispatches first on typ and then on cmd. For typ 1 (movie), cmd 1 opens the info editor and
    ''' cmd 2 downloads video info. For typ 2 (cast), cmd 1 opens the cast editor and cmd 2
    ''' downloads cast info. Any other pair does nothing except clear the status line. For example,
    ''' typ=2, cmd=1 and isAutoDownload=False opens the modal editor and then redraws the bio once
    ''' the dialog closes.
    ''' </summary>
    Public Sub lightboxPanelButtonEvent(ByVal ID As Integer, ByVal cmd As Integer, ByVal typ As Integer, Optional ByVal isAutoDownload As Boolean = False)

        Select Case typ
            Case 1 'dtcMovie

                Select Case cmd
                    Case 1 'cmdEditMediaInfo
                        doShowMovieInfo(ID, -1, False)
                    Case 2 'cmdDownloadMediaInfo
                        doDownloadVideoInfo(ID)
                    Case Else

                End Select

            Case 2 'Cast
                ' The record is loaded before cmd is checked so both commands share it. It is
                ' passed ByRef to the download, which can write a new Bio onto it.
                Dim _EZFPMediaArtData As EZFPMediaArtData = getCastFromMediaArt(ID, False)
                Dim lIsAutoDownloadSuccess As Boolean = False

                Select Case cmd
                    Case 1 'cmdEditCast
                        ' The editor receives the src of the cast thumbnail currently in the page,
                        ' read through eval of a jQuery expression, so it starts with the picture
                        ' the user is looking at.
                        My.Forms.frmEditCast.setMyMediaArtData(_EZFPMediaArtData, WebBrowser1.Document.InvokeScript("eval", New Object() {"$('#panel-img-thumbnail-img-c').attr('src');"}), 1, True)
                        My.Forms.frmEditCast.ShowDialog(Me)
                    Case 2 'cmdDownloadCast
                        lIsAutoDownloadSuccess = lightboxDownloadCastInfo(_EZFPMediaArtData, isAutoDownload)
                    Case Else

                End Select

                ' A manual action always refreshes the cast view. An automatic download refreshes
                ' it only when something was saved; for example, isAutoDownload=True with no new
                ' data leaves the view as it is. Setting lightboxCastUpdated makes
                ' hideLightBoxCastBio refresh the main panel when the cast view is later closed.
                If Not isAutoDownload OrElse (isAutoDownload And lIsAutoDownloadSuccess) Then
                    execJSScript(WebBrowser1, "lightboxCastUpdated = true;", False)
                    showLightBoxCastBio(ID)
                End If

            Case Else
        End Select

        ' Runs on every path, so any wait message left by the branches above is cleared.
        displayStatus("", False, -1, False)

    End Sub

    ''' <summary>
    ''' Asks frmMediaInfo for a bio and an image for the record's category and tag, which come back
    ''' through l_Bio and l_Image. Returns True when either value is non-empty after trimming. For
    ''' example, a bio of "  " with an image of "a.jpg" skips the bio, saves the image and returns
    ''' True. If the fetch reports failure, nothing is saved and the result is False.
    ''' </summary>
    Private Function lightboxDownloadCastInfo(ByRef _EZFPMediaArtData As EZFPMediaArtData, Optional ByVal isAutoDownload As Boolean = False) As Boolean

        Dim lbBio As Boolean = False
        Dim l_Bio As String = ""
        Dim l_Image As String = ""

        If My.Forms.frmMediaInfo.downloadPerformerInformation(_EZFPMediaArtData.Category, _EZFPMediaArtData.Tag, l_Bio, l_Image, isAutoDownload) Then

            ' Guards against either output being left as Nothing before Trim is called on it.
            If IsNothing(l_Bio) Then l_Bio = ""
            If IsNothing(l_Image) Then l_Image = ""

            l_Bio = l_Bio.Trim()
            l_Image = l_Image.Trim()

            ' A non-empty bio is placed on the in-memory record and also stored as a tag
            ' description under the key "TAG:" & Category & ":" & Tag. For example, category
            ' "Actors" with tag "X" gives "TAG:Actors:X".
            If l_Bio.Length > 0 Then
                _EZFPMediaArtData.Bio = l_Bio
                lbBio = True

                'save bio global
                setMediaDescription(l_Bio, mediaTypes.tag, "TAG:" & _EZFPMediaArtData.Category & ":" & _EZFPMediaArtData.Tag, "", False, False)

            End If

            ' An image alone is enough to report success. It is registered as the tag image for
            ' the same category and tag pair.
            If l_Image.Length > 0 Then
                lbBio = True

                My.Forms.frmSettings.doAddNewTagImage(_EZFPMediaArtData.Category, _EZFPMediaArtData.Tag, l_Image)

            End If

        End If

        Return lbBio

    End Function

#End Region

#Region "Keyboard Navigation"

    Public Sub doToggleKeyboardNavWrapper(ByVal bypassnav As Integer)
        doGlobalToggleKeyboardNav(bypassnav)
    End Sub

#End Region

#Region "Lightbox Cast"

    ''' <summary>
    ''' Reverses showLightBoxCastBio. It hides the cast container, shows the container whose id was
    ''' saved in data-main-id, restores the navigation arrows and the main close button, and swaps
    ''' the two scroll toggles back. The attribute is only read here, so its value is still the one
    ''' saved when the cast view opened.
    ''' </summary>
    Public Sub hideLightBoxCastBio()
        execJSScript(WebBrowser1, "lightboxShowingCast = false;", False)
        execJSScript(WebBrowser1, "$(""#panel-container-c"").hide();", False)
        execJSScript(WebBrowser1, "$(""#"" + $(""#panel-container-c"").attr(""data-main-id"")).show();", False)
        execJSScript(WebBrowser1, "$(""#ezfp-panel-navleft"").show();", False)
        execJSScript(WebBrowser1, "$(""#ezfp-panel-navright"").show();", False)
        execJSScript(WebBrowser1, "$(""#ezfp-panel-header-close-main"").show();", False)
        execJSScript(WebBrowser1, "$(""#ezfp-panel-header-close-cast"").hide();", False)
        execJSScript(WebBrowser1, "doToggleLightBoxScrollMain(false);", False)
        execJSScript(WebBrowser1, "doToggleLightBoxScrollCast(true);", False)
        ' The flag is cleared before refreshOpenPanel runs, so only the first close after a cast
        ' change triggers a refresh.
        execJSScript(WebBrowser1, "if(lightboxCastUpdated){lightboxCastUpdated = false; refreshOpenPanel()};", False)
    End Sub

    ''' <summary>
    ''' Runs a quick tag search on the cast member's tag text.
    ''' </summary>
    Public Sub searchLightBoxCast(ByVal ID As Integer)
        doGlobalAdvancedQuickTagSearch(getCastFromMediaArt(ID, True).Tag, 0)
    End Sub

    ''' <summary>
    ''' If no cast record is found for ID, nothing in the page changes. Otherwise it fills the cast
    ''' view and then swaps it in for the main container. It also starts a script lookup of web
    ''' links for the tag, may start an auto download, and finally runs doTagAssignedProcess for the
    ''' tag.
    ''' </summary>
    Public Sub showLightBoxCastBio(ByVal ID As Integer)

        Dim _EZFPMediaArtData As EZFPMediaArtData = getCastFromMediaArt(ID, True)
        Dim l_CastImage As String

        If Not IsNothing(_EZFPMediaArtData) Then

            ' Only a non-empty bio is passed through formatDescription, which is given the
            ' lightbox highlight color.
            If _EZFPMediaArtData.Bio.Length > 0 Then _EZFPMediaArtData.Bio = formatDescription(_EZFPMediaArtData.Bio, "#" & g_programColors.cLightboxHighlightForeColor, False, True)

            l_CastImage = getTagImageByCategory(_EZFPMediaArtData.Category, _EZFPMediaArtData.Tag, False)
            ' Relative "../graphics/" paths are turned into paths under LocalAppDataFolder so
            ' getPictureDimensions can open the file. showLightBoxCastImage checks for both forms
            ' to recognise these built-in images.
            l_CastImage = l_CastImage.Replace("../graphics/", LocalAppDataFolder & "\graphics\")

            Dim lH As Integer, lV As Integer

            getPictureDimensions(l_CastImage, lH, lV, Nothing)

            ' The small style is applied only when both sides are under 300. For example, 250x400
            ' keeps the normal style because the height fails the test.
            If lH < 300 And lV < 300 Then
                execJSScript(WebBrowser1, "$(""#panel-img-thumbnail-img-c"").addClass(""panel-img-thumbnail-small"");", False)
            Else
                execJSScript(WebBrowser1, "$(""#panel-img-thumbnail-img-c"").removeClass(""panel-img-thumbnail-small"");", False)
            End If

            execJSScript(WebBrowser1, "lightboxShowingCast = true;", False)

            ' Stores ID on the edit and download buttons of the cast view, so both act on the cast
            ' member currently shown.
            execJSScript(WebBrowser1, "$(""#panel-container-edit-cast"").attr(""data-id"", """ & ID & """);", False)
            execJSScript(WebBrowser1, "$(""#panel-container-download-cast"").attr(""data-id"", """ & ID & """);", False)

            execJSScript(WebBrowser1, "$(""#panel-img-thumbnail-img-c"").attr(""src"",""" & getRandomURI(l_CastImage) & """);", False)

            execJSScript(WebBrowser1, "$(""#panel-castname"").html(""" & EscapeHTML(_EZFPMediaArtData.Tag) & """);", False)

            'hide IMDB links
            execJSScript(WebBrowser1, "$(""#cast-row-links"").css(""display"", ""none"");", False)

            ' The links row was hidden just above, so it becomes visible only for cast categories
            ' that are not adult. Links from a previously shown cast member therefore never stay
            ' on screen.
            If isTagCategoryCast(_EZFPMediaArtData.Category) AndAlso Not isAdultTagCategory(_EZFPMediaArtData.Category) Then
                execJSScript(WebBrowser1, "$(""#cast-links"").html(""" & EscapeHTML(getActorIMDBHTMLLink("", "", 1)) & """);", False)
                execJSScript(WebBrowser1, "$(""#cast-row-links"").css(""display"", ""block"");", False)
            End If

            execJSScript(WebBrowser1, "$(""#panel-castcharacter"").html(""" & EscapeHTML(_EZFPMediaArtData.Description) & """);", False)
            execJSScript(WebBrowser1, "$(""#panel-castbio"").html(""" & EscapeHTML(_EZFPMediaArtData.Bio) & """);", False)
            execJSScript(WebBrowser1, "$(""#panel-castbio"").scrollTop(0);", False)

            ' Saves which main container was visible into data-main-id before hiding it, either
            ' panel-container-l or otherwise panel-container-p. hideLightBoxCastBio depends on
            ' this value to restore the right one.
            execJSScript(WebBrowser1, "if($('#panel-container-l').is(':visible')) {$(""#panel-container-c"").attr(""data-main-id"",""panel-container-l""); $(""#panel-container-l"").hide();}else{$(""#panel-container-c"").attr(""data-main-id"",""panel-container-p""); $(""#panel-container-p"").hide();}", False)
            execJSScript(WebBrowser1, "$(""#ezfp-panel-navleft"").hide();", False)
            execJSScript(WebBrowser1, "$(""#ezfp-panel-navright"").hide();", False)
            execJSScript(WebBrowser1, "$(""#ezfp-panel-header-close-main"").hide();", False)
            execJSScript(WebBrowser1, "$(""#ezfp-panel-header-close-cast"").show();", False)
            execJSScript(WebBrowser1, "$(""#panel-container-c"").show();", False)
            execJSScript(WebBrowser1, "doLightBoxCastInit();", False)
            execJSScript(WebBrowser1, "doToggleLightBoxScrollMain(true);", False)
            execJSScript(WebBrowser1, "doToggleLightBoxScrollCast(false);", False)
            ' Puts a waiting message in the details area before the web link lookup is started.
            execJSScript(WebBrowser1, "$(""#panel-castassigned"").html(""Searching web for links..."");", False)

            ' Tag and category go through encodeJSString because they are placed inside
            ' double-quoted JavaScript string literals, where a quote or backslash would otherwise
            ' end the literal.
            execJSScript(WebBrowser1, " getCastWebLinksByTag(""" & encodeJSString(_EZFPMediaArtData.Tag) & """, """ & encodeJSString(_EZFPMediaArtData.Category) & """);", False)

            ' The decision uses the already formatted Bio together with the category and tag. The
            ' page script is then called with the same ID.
            If IsCastTagForAutoDownload(_EZFPMediaArtData.Bio, _EZFPMediaArtData.Category, _EZFPMediaArtData.Tag) Then
                execJSScript(WebBrowser1, " autoDownloadCastInfoById(" & ID & ");", False)
            End If

            doTagAssignedProcess(_EZFPMediaArtData.Tag, lightboxPanelCategory.Cast)

        End If

    End Sub

    Private Shared Function encodeJSString(ByVal value As String) As String
        Dim sb As New StringBuilder()
        For Each c As Char In If(value, "")
            If Char.IsLetterOrDigit(c) OrElse c = " "c Then
                sb.Append(c)
            Else
                sb.Append("\u" & Convert.ToInt32(c).ToString("x4"))
            End If
        Next
        Return sb.ToString()
    End Function

    Public Sub getCastWebLinksWrapper(ByVal tag As String, ByVal category As String)
        ' Forwards to getCastWebLinks with a fixed third argument of 1.
        getCastWebLinks(tag, category, 1)
    End Sub

    ''' <summary>
    ''' When doAutoDownloadCastInfo returns True, re-enters the button handler as cast (typ 2),
    ''' download (cmd 2) with isAutoDownload=True. The incoming cmd and typ are not passed on.
    ''' </summary>
    Public Sub autoDownloadCastInfo(ByVal ID As Integer, ByVal cmd As Integer, ByVal typ As Integer)

        If doAutoDownloadCastInfo() Then
            lightboxPanelButtonEvent(ID, 2, 2, True)
        End If

    End Sub

    ''' <summary>
    ''' Turns a file: URI into a local path and strips any query string, so "pic.gif?v=2" becomes
    ''' "pic.gif". Built-in graphics, in either relative or resolved form, are not opened; any other
    ''' image is shown with doShowMaxMediaImage. The "file:" check is case-sensitive.
    ''' </summary>
    Public Sub showLightBoxCastImage(ByVal src As String)

        If src.StartsWith("file:") Then
            Dim _Uri As New Uri(src)
            src = _Uri.LocalPath
        End If

        'ignore IMDB gif
        If src.Contains("?") Then src = src.Substring(0, src.IndexOf("?"))

        If Not src.Contains("../graphics/") And Not src.Contains(LocalAppDataFolder & "\graphics\") Then
            doShowMaxMediaImage("", src, False)
        End If

    End Sub

#End Region

#Region "Lightbox Details"

    Public Sub navigateHyperlink(ByVal link As String)
        doNavigateHyperlink(link)
    End Sub

    ''' <summary>
    ''' Prompts with the file name without its extension. If the user declines, nothing else
    ''' happens. If the user accepts, a wait status is shown while the download runs with the file's
    ''' directory and name and the list "0,1,2,3,4". The open panel is refreshed only on success,
    ''' and the status is cleared either way.
    ''' </summary>
    Public Sub doDownloadVideoInfo(ByVal ID As Integer)

        Dim l_FullFileName As String = getMovieNameById(ID)

        If doPromptDownloadVideoInfo(Path.GetFileNameWithoutExtension(l_FullFileName)) Then
            displayStatus(EZFP_PLEASE_WAIT, False, -1, False)

            If doDownloadVideoInformation(ID, Path.GetDirectoryName(l_FullFileName), Path.GetFileName(l_FullFileName), "0,1,2,3,4", True, False) Then
                execJSScript(WebBrowser1, "refreshOpenPanel();", False)
            End If

            displayStatus("", False, -1, False)

        End If

    End Sub

#End Region

#Region "HTML Layout"

    ''' <summary>
    ''' Returns a span holding a download icon and an edit icon. An id attribute is written only
    ''' when one is supplied, which avoids an empty id. Both icons start with an empty data-id;
    ''' showLightBoxCastBio fills data-id for the cast buttons later.
    ''' </summary>
    Private Function addLightBoxButtons(Optional ByVal downloadTitle As String = "download info for this video", Optional ByVal downloadid As String = "", Optional ByVal editid As String = "") As String

        Dim vReturn As New StringBuilder()

        vReturn.Append("<span class=""panel-container-buttons"">")
        vReturn.Append("<span " & If(downloadid.Length > 0, "id=""" & downloadid & """ ", "") & "class=""panel-container-download glyphicon glyphicon-download-alt ezfp-tooltip"" data-toggle=""tooltip"" data-placement=""bottom"" title=""" & downloadTitle & """ data-id=""""></span>")
        vReturn.Append("<span " & If(editid.Length > 0, "id=""" & editid & """ ", "") & "class=""panel-container-edit glyphicon glyphicon-pencil ezfp-tooltip"" data-toggle=""tooltip"" data-placement=""bottom"" title=""edit"" data-id=""""></span>")
        vReturn.Append("</span>")

        Return vReturn.ToString()

    End Function

    ''' <summary>
    ''' Returns the HTML for one named section, and an empty string for an unknown typ. Sections
    ''' with a heading append a title row and a rule row that share the section's row class. This
    ''' lets script address the heading and the content together through that class. flag is
    ''' appended to element ids so several copies can coexist; for example, "tags" with flag "p"
    ''' gives a content column with id panel-tags-p.
    ''' </summary>
    Private Function getLightBoxRowColumnDetailByType(ByVal typ As String, ByVal flag As String) As String

        Dim vReturn As New StringBuilder()

        Select Case typ

            Case "cast"
                vReturn.Append("<div class=""row panel-cast-row"">")
                vReturn.Append("<div class=""col-xs-12"">")
                vReturn.Append("<div class=""lightbox-header-small"" style=""margin-top:10px; margin-bottom:5px !important; color:#" & g_programColors.cLightboxHighlightForeColor & ";"">Cast" & EZFP_SEP & "</div>")
                vReturn.Append("</div>")
                vReturn.Append("</div>")

                vReturn.Append("<div class=""row panel-cast-row"">")
                vReturn.Append("<div class=""col-xs-12"">")
                vReturn.Append("<div style=""border-bottom:1px solid #" & g_programColors.cLightboxHighlightForeColor & "; margin-bottom:10px;""></div>")
                vReturn.Append("</div>")
                vReturn.Append("</div>")

                ' Every section passes the same constant as colWidth, so each content column gets
                ' the same col-xs class.
                getLightBoxRowColumnDetail(vReturn, SEE_MASK_INVOKEIDLIST, , "panel-cast-" & flag, "panel-cast-row", "panel-cast")

            Case "castweblinks"
                getLightBoxRowColumnDetail(vReturn, SEE_MASK_INVOKEIDLIST, , "cast-links", , , , , "cast-row-links")

            ' The cast image uses the fixed id panel-img-thumbnail-img-c. This is the element that
            ' showLightBoxCastBio sets and that the cast edit command reads.
            Case "castimage"
                getLightBoxRowColumnDetail(vReturn, SEE_MASK_INVOKEIDLIST, "<div style=""position:relative; display:inline-block;""><img data-position=""0"" id=""panel-img-thumbnail-img-c"" class=""img-responsive panel-img-thumbnail-img"" src="""" /></div>", , , , , "overflow:hidden;")

            Case "castname"
                getLightBoxRowColumnDetail(vReturn, SEE_MASK_INVOKEIDLIST, "", "panel-castname", , "panel-castname lightbox-header-large", , "color:#" & g_programColors.cLightboxHighlightForeColor & " !important;")

            Case "castcharacter"
                getLightBoxRowColumnDetail(vReturn, SEE_MASK_INVOKEIDLIST, , "panel-castcharacter", , "panel-castcharacter lightbox-header-small", , "color:#" & g_programColors.cLightboxHighlightForeColor & " !important;")

            Case "castassigned"
                vReturn.Append("<div class=""row panel-castassigned-row"">")
                vReturn.Append("<div class=""col-xs-12"">")
                vReturn.Append("<div class=""lightbox-header-small"" style=""margin-top:10px; margin-bottom:5px !important; color:#" & g_programColors.cLightboxHighlightForeColor & ";"">Details" & EZFP_SEP & "</div>")
                vReturn.Append("</div>")
                vReturn.Append("</div>")

                vReturn.Append("<div class=""row panel-castassigned-row"">")
                vReturn.Append("<div class=""col-xs-12"">")
                vReturn.Append("<div style=""border-bottom:1px solid #" & g_programColors.cLightboxHighlightForeColor & "; margin-bottom:10px;""></div>")
                vReturn.Append("</div>")
                vReturn.Append("</div>")

                getLightBoxRowColumnDetail(vReturn, SEE_MASK_INVOKEIDLIST, , "panel-castassigned", "panel-castassigned-row", "panel-castassigned")

            Case "castbio"
                vReturn.Append("<div class=""row panel-castbio-row"">")
                vReturn.Append("<div class=""col-xs-12"">")
                vReturn.Append("<div class=""lightbox-header-small"" style=""margin-top:10px; margin-bottom:5px !important; color:#" & g_programColors.cLightboxHighlightForeColor & ";"">Biography" & EZFP_SEP & "</div>")
                vReturn.Append("</div>")
                vReturn.Append("</div>")

                vReturn.Append("<div class=""row panel-castbio-row"">")
                vReturn.Append("<div class=""col-xs-12"">")
                vReturn.Append("<div style=""border-bottom:1px solid #" & g_programColors.cLightboxHighlightForeColor & "; margin-bottom:10px;""></div>")
                vReturn.Append("</div>")
                vReturn.Append("</div>")

                getLightBoxRowColumnDetail(vReturn, SEE_MASK_INVOKEIDLIST, , "panel-castbio", "panel-castbio-row", "panel-castbio")

            Case "details"
                getLightBoxRowColumnDetail(vReturn, SEE_MASK_INVOKEIDLIST, , , , "panel-filedetails")

            Case "description"
                vReturn.Append("<div class=""row panel-description-row"">")
                vReturn.Append("<div class=""col-xs-12"">")
                vReturn.Append("<div class=""lightbox-header-small"" style=""margin-top:10px; margin-bottom:5px !important; color:#" & g_programColors.cLightboxHighlightForeColor & ";"">Description" & EZFP_SEP & "</div>")
                vReturn.Append("</div>")
                vReturn.Append("</div>")

                vReturn.Append("<div class=""row panel-description-row"">")
                vReturn.Append("<div class=""col-xs-12"">")
                vReturn.Append("<div style=""border-bottom:1px solid #" & g_programColors.cLightboxHighlightForeColor & "; margin-bottom:10px;""></div>")
                vReturn.Append("</div>")
                vReturn.Append("</div>")

                getLightBoxRowColumnDetail(vReturn, SEE_MASK_INVOKEIDLIST, , "panel-description-" & flag, "panel-description-row", "panel-description")

            Case "filename"
                getLightBoxRowColumnDetail(vReturn, SEE_MASK_INVOKEIDLIST, , , , "panel-filename lightbox-header-small", , "color:#" & g_programColors.cLightboxHighlightForeColor & " !important;")

            Case "image"
                ' flag is appended to the ids of the wrapper, the play icon and the image. Flag
                ' "p" makes the wrapper inline-block; any other flag makes it block.
                getLightBoxRowColumnDetail(vReturn, SEE_MASK_INVOKEIDLIST, "<div data-position=""0"" id=""panel-img-thumbnail-div-" & flag & """ class=""panel-img-thumbnail-div"" style=""position:relative; " & If(flag = "p", "display:inline-block;", "display:block;") & """><span class=""ezfp-centerme panel-play-icon glyphicons glyphicons-play-button"" id=""ezfp-panel-play-" & flag & """ style=""display:none;""></span><img data-max=""0"" id=""panel-img-thumbnail-img-" & flag & """ class=""img-responsive panel-img-thumbnail-img"" src="""" /></div>", , , , , "overflow:hidden;")

            Case "mediaart"
                vReturn.Append("<div class=""row panel-mediaart-row"">")
                vReturn.Append("<div class=""col-xs-12"">")
                vReturn.Append("<div class=""lightbox-header-small"" style=""margin-top:10px; margin-bottom:5px !important; color:#" & g_programColors.cLightboxHighlightForeColor & ";"">Media Art" & EZFP_SEP & "</div>")
                vReturn.Append("</div>")
                vReturn.Append("</div>")

                vReturn.Append("<div class=""row panel-mediaart-row"">")
                vReturn.Append("<div class=""col-xs-12"">")
                vReturn.Append("<div style=""border-bottom:1px solid #" & g_programColors.cLightboxHighlightForeColor & "; margin-bottom:10px;""></div>")
                vReturn.Append("</div>")
                vReturn.Append("</div>")

                getLightBoxRowColumnDetail(vReturn, SEE_MASK_INVOKEIDLIST, , "panel-mediaart-" & flag, "panel-mediaart-row", "panel-mediaart")

            Case "tags"
                vReturn.Append("<div class=""row panel-tags-row"">")
                vReturn.Append("<div class=""col-xs-12"">")
                ' Unlike the other headings, the tags heading uses a 40px top margin instead of
                ' 10px.
                vReturn.Append("<div class=""lightbox-header-small"" style=""margin-bottom:5px !important; margin-top:40px; color:#" & g_programColors.cLightboxHighlightForeColor & ";"">Tags" & EZFP_SEP & "</div>")
                vReturn.Append("</div>")
                vReturn.Append("</div>")

                vReturn.Append("<div class=""row panel-tags-row"">")
                vReturn.Append("<div class=""col-xs-12"">")
                vReturn.Append("<div style=""border-bottom:1px solid #" & g_programColors.cLightboxHighlightForeColor & "; margin-bottom:10px;""></div>")
                vReturn.Append("</div>")
                vReturn.Append("</div>")

                getLightBoxRowColumnDetail(vReturn, SEE_MASK_INVOKEIDLIST, , "panel-tags-" & flag, "panel-tags-row", "panel-tags")

            Case "title"
                getLightBoxRowColumnDetail(vReturn, SEE_MASK_INVOKEIDLIST, , , , "panel-title lightbox-header-large", , "color:#" & g_programColors.cLightboxHighlightForeColor & " !important;")

        End Select

        Return vReturn.ToString()

    End Function

    ''' <summary>
    ''' Appends one row div containing one column div to the caller's builder. The column class is
    ''' "col-xs-" plus colWidth. Empty optional arguments produce no attribute at all. colData is
    ''' inserted as given, without escaping. For example, colID "cast-links" with rowID
    ''' "cast-row-links" produces the row and column that showLightBoxCastBio shows, hides and
    ''' fills.
    ''' </summary>
    Private Sub getLightBoxRowColumnDetail(ByRef vPageHtml As StringBuilder, ByVal colWidth As Integer, Optional ByVal colData As String = "", Optional ByVal colID As String = "", Optional ByVal rowClass As String = "", Optional ByVal colClass As String = "", Optional ByVal rowCSS As String = "", Optional ByVal colCSS As String = "", Optional ByVal rowID As String = "")

        vPageHtml.Append("                      <div class=""row" & If(rowClass.Length > 0, " " & rowClass, "") & """" & If(rowCSS.Length > 0, " style=""" & rowCSS & """", "") & If(rowID.Length > 0, " id=""" & rowID & """", "") & ">")
        vPageHtml.Append("                          <div class=""col-xs-" & colWidth & If(colClass.Length > 0, " " & colClass, "") & """" & If(colCSS.Length > 0, " style=""" & colCSS & """", "") & If(colID.Length > 0, " id=""" & colID & """", "") & ">")

        If colData.Length > 0 Then
            vPageHtml.Append(colData)
        End If

        vPageHtml.Append("                          </div>")
        vPageHtml.Append("                      </div>")

    End Sub

#End Region

End Class

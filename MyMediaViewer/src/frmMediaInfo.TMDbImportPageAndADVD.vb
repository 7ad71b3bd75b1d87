' Adds an import side panel to the embedded TMDb browser and imports catalogue data scraped from a
' DVD listing page. doSetTMDbParams reads the TMDb ID and kind (movie or TV) from the visited URL
' and injects a floating toggle button into that page. The button's script calls back through
' window.external into doToggleImportPanel, which opens the panel and has doInitTMDBImportPage
' write and load a local HTML option list. That list's import button hands the chosen option
' indexes back through window.external, and doParseTMDbURL fills the panel's title, season and
' episode fields from the current URL. doImportADVDData works on its own: it loads a listing page,
' downloads its cover images and builds the description, title, tags and cast, either with UI
' updates or as a background process.
Imports System.Security.Permissions
Imports System.IO
Imports System.Threading
Imports System.Management
Imports Ionic.Zip
Imports SharpCompress
Imports System.Text.RegularExpressions
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports WMPLib
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Color
Imports HtmlAgilityPack
Imports Newtonsoft.Json
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.FileIO
Imports MadMilkman.Ini

Partial Public Class frmMediaInfo
    Inherits EZFPManagedContainer

    ''' <summary>
    ''' Derives a display name, season and episode from the TMDb browser's current URL and shows
    ''' them in the import panel by running jQuery there. Example: after the TV base URL is removed,
    ''' "1399-game-of-thrones/season/1/episode/2" gives name "Game Of Thrones", season "1" and
    ''' episode "2". Any exception is swallowed, so the panel simply keeps its old values.
    ''' </summary>
    Private Sub doParseTMDbURL()
        Try
            ' No page is loaded yet, so there is no URL to read.
            If IsNothing(wbTMDb.Document) Then Exit Sub
            Dim seasonNum As String = ""
            Dim episodeNum As String = ""
            Dim showName As String = ""
            Dim jsscript As String = ""
            Dim tmpURL As String = wbTMDb.Document.Url.AbsoluteUri.ToString()
            ' Only the base URL for the current TMDB_TYPE is removed. Any other URL is left whole,
            ' and the steps below then work on the full text.
            tmpURL = tmpURL.Replace(If(TMDB_TYPE = 1, TMDB_MOVIE_URL, TMDB_TV_URL), "")
            If tmpURL.Contains("-") Then
                ' The substring starts at the first dash and still includes it. That dash turns
                ' into a leading space, which Trim removes, so the numeric ID in front of it never
                ' reaches the name. Proper case is applied before the cut at the first slash, so
                ' the path segments that follow are dropped anyway.
                showName = StrConv(tmpURL.Substring(tmpURL.IndexOf("-")).Replace("-", " "), VbStrConv.ProperCase).Replace("""", "").Trim()
                If showName.Contains("/") Then showName = showName.Substring(0, showName.IndexOf("/"))
                Select Case TMDB_TYPE
                    Case 1 'Movie
                        ' JsonConvert.ToString produces a quoted and escaped JavaScript string
                        ' literal, so quotes or backslashes in the name cannot break the injected
                        ' script. Showing one row and hiding the other keeps the movie and TV rows
                        ' from appearing together.
                        jsscript = "$(""#tmdb_movie_name"").text(" & JsonConvert.ToString(showName) & "); $(""#tmdb_movie"").show(); $(""#tmdb_tv"").hide();"
                    Case 2 'TV
                        jsscript = "$(""#tmdb_tv_name"").text(" & JsonConvert.ToString(showName) & "); $(""#tmdb_movie"").hide(); $(""#tmdb_tv"").show();"
                        If tmpURL.Contains("/season/") Then
                            ' Takes the text after "/season/" up to the next slash. Example:
                            ' "/season/3/episode/7" becomes "3/episode/7" and then "3".
                            seasonNum = tmpURL.Substring(tmpURL.IndexOf("/season/")).Replace("/season/", "")
                            If seasonNum.Contains("/") Then seasonNum = seasonNum.Substring(0, seasonNum.IndexOf("/"))
                            If tmpURL.Contains("/episode/") Then
                                ' The episode is looked for only inside a season URL. A bare
                                ' "/episode/" path without a season leaves both values empty.
                                episodeNum = tmpURL.Substring(tmpURL.IndexOf("/episode/")).Replace("/episode/", "")
                                If episodeNum.Contains("/") Then episodeNum = episodeNum.Substring(0, episodeNum.IndexOf("/"))
                            End If
                        End If
                        ' The season row is hidden when no season was found, so the value from an
                        ' earlier page does not stay visible.
                        If seasonNum.Trim.Length > 0 Then
                            jsscript = jsscript & " $(""#tmdb_tv_season"").text(" & JsonConvert.ToString(seasonNum) & "); $(""#tmdb_tv_season_label"").show(); $(""#tmdb_tv_season"").show();"
                        Else
                            jsscript = jsscript & " $(""#tmdb_tv_season_label"").hide(); $(""#tmdb_tv_season"").hide();"
                        End If

                        If episodeNum.Trim.Length > 0 Then
                            jsscript = jsscript & " $(""#tmdb_tv_episode"").text(" & JsonConvert.ToString(episodeNum) & "); $(""#tmdb_tv_episode_label"").show(); $(""#tmdb_tv_episode"").show();"
                        Else
                            jsscript = jsscript & " $(""#tmdb_tv_episode_label"").hide(); $(""#tmdb_tv_episode"").hide();"
                        End If
                End Select
                ' The script runs in the import-controls browser, not the TMDb browser. That page
                ' must already be loaded for the element IDs to exist.
                If jsscript.Trim.Length > 0 Then execJSScript(wbTMDbImportControls, jsscript, False)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sets TMDB_TYPE and TMDB_ID from a visited URL (0 for YouTube, 1 for movie, 2 for TV). When a
    ''' usable ID results, it makes sure the page has the toggle button. Otherwise it collapses the
    ''' import panel. Example: a movie URL whose remainder is "603-the-matrix" gives TMDB_ID "603".
    ''' </summary>
    Private Sub doSetTMDbParams(_url As String, typ As Integer)
        TMDB_TYPE = typ
        TMDB_ID = ""
        Select Case TMDB_TYPE
            Case 0 'YouTube
                TMDB_YOUTUBE_URL = ""
            Case 1, 2
                Dim tmpURL As String = If(TMDB_TYPE = 1, TMDB_MOVIE_URL, TMDB_TV_URL)
                TMDB_ID = _url.Replace(tmpURL, "")
                ' The ID is the text before the first dash. A remainder without a dash is treated
                ' as not being a title page, and the type drops back to 0.
                If TMDB_ID.Contains("-") Then
                    TMDB_ID = TMDB_ID.Substring(0, TMDB_ID.IndexOf("-"))
                Else 'invalid url
                    TMDB_ID = ""
                    TMDB_TYPE = 0
                End If
        End Select
        ' An ID must be longer than one character to count. Shorter or empty IDs fall through and
        ' collapse the panel.
        If TMDB_ID.Trim.Length > 1 Then
            Try
                ' Asks jQuery in the page how many toggle buttons exist, so the button is added
                ' only once per loaded page. A new page needs it injected again.
                If wbTMDb.Document.InvokeScript("eval", {"$('#EZFP_TOGGLE_IMPORT_PANEL').length;"}) = 0 Then
                    Dim btn As HtmlElement = wbTMDb.Document.CreateElement("div")
                    btn.Id = "EZFP_TOGGLE_IMPORT_PANEL"
                    btn.Style = "top:4px; right:20px; cursor:pointer; font-family: Arial, sans-serif; font-size: 16px; font-weight: bold; position:fixed; padding:10px 15px; background-color:#01D277; color:white; border-radius:4px; z-index:19999999999;"
                    btn.InnerHtml = getImportPanelToggleButtonText()
                    wbTMDb.Document.Body.AppendChild(btn)
                    ' The click handler calls back into this form through window.external, which
                    ' is why doToggleImportPanel is Public.
                    execJSScript(wbTMDb, "$(""#EZFP_TOGGLE_IMPORT_PANEL"").click(function() {window.external.doToggleImportPanel();});", False)
                End If
            Catch ex As Exception

            End Try
            ' Leaves here so that a page with a valid ID keeps the panel in its current state.
            Exit Sub
        End If
        If splitTMDbMainPanel.Panel2Collapsed = False Then splitTMDbMainPanel.Panel2Collapsed = True
    End Sub

    ''' <summary>
    ''' Flips the import panel between collapsed and open, and is reached from both the in-page
    ''' button and the form's checkbox. Opening it sets its width and rebuilds the options page each
    ''' time, which also restarts tmrTMDb.
    ''' </summary>
    Public Sub doToggleImportPanel()
        Select Case splitTMDbMainPanel.Panel2Collapsed
            Case True
                splitTMDbMainPanel.Panel2Collapsed = False
                pnlTMDBImportControls.Visible = True
                setTMDBImportPanelWidth(True)
                doInitTMDBImportPage(False)
            Case False
                splitTMDbMainPanel.Panel2Collapsed = True
        End Select
        ' The label is read after the panel state changes, so the page button shows the label for
        ' the new state. The label uses only single quotes, which keeps the double-quoted
        ' JavaScript string intact.
        execJSScript(wbTMDb, "$(""#EZFP_TOGGLE_IMPORT_PANEL"").html(""" & getImportPanelToggleButtonText() & """);", False)
    End Sub

    Private Sub cbShowImportPanel_Click(sender As Object, e As EventArgs) Handles cbShowImportPanel.Click
        doToggleImportPanel()
    End Sub

    ''' <summary>
    ''' Returns the toggle button's inner HTML. An open panel gets an arrow icon, and a collapsed
    ''' panel gets the icon plus the import label.
    ''' </summary>
    Private Function getImportPanelToggleButtonText() As String
        If splitTMDbMainPanel.Panel2Collapsed = False Then Return "<span class='glyphicons glyphicons-arrow-right'></span>"
        Return "<span class='glyphicons glyphicons-disk-import' style='margin-right:10px;'></span>Import to EazyFlixPix"
    End Function

    ''' <summary>
    ''' Builds the import-options page as a local HTML file and loads it into wbTMDbImportControls.
    ''' Each of the five TMDBOptions becomes a list item whose position matches its option index,
    ''' and options missing from TMDBAllowedOptions are rendered disabled. The movie and TV rows
    ''' start hidden until doParseTMDbURL fills and shows them.
    ''' </summary>
    Private Sub doInitTMDBImportPage(Optional refresh As Boolean = False)
        ' YouTube media has no TMDb data to import, so no panel page is built. tmrTMDb is not
        ' started either.
        If mediaType = mediaTypes.YouTube Then Exit Sub
        Try
            TMDBOptions(0) = "Description"
            TMDBOptions(1) = "Genres & Keywords"
            TMDBOptions(2) = "Cast"
            TMDBOptions(3) = "Poster as thumbnail"
            TMDBOptions(4) = "Poster as media art"
            Dim html As New StringBuilder
            ' Supplies the document head and shared styles and scripts. The page relies on jQuery
            ' and the glyph icon classes from this header.
            html.Append(doGenerateHeaderStyleAndScripts("", True, 0, False, False, False, "", True, True, "", False, "window", False, 0, False, -1, False, False, True, False, False, False, False, True, False, True, False, False, False, False, False, False))
            html.Append("<style type='text/css'>")
            html.Append("   .state-icon { ")
            html.Append("       left: -5px; ")
            html.Append("   } ")
            html.Append("   .lbl1 { ")
            html.Append("       font-size:16; ")
            html.Append("       font-weight:600; ")
            html.Append("   } ")
            html.Append("   .lbl2 { ")
            html.Append("       font-size:14; ")
            html.Append("       font-weight:500; ")
            html.Append("   } ")
            html.Append("   .list-group-item { ")
            html.Append("       background-color: #ffffff; ")
            html.Append("       border-color: #dddddd; ")
            html.Append("       color: #000000; ")
            html.Append("   } ")
            html.Append("   .list-group-item.active, .list-group-item.active:hover, .list-group-item.active:focus { ")
            html.Append("       background-color: #01D277; ")
            html.Append("       border-color: #01D277; ")
            html.Append("       color: #ffffff; ")
            html.Append("   } ")
            html.Append(" #ezfpimport.btn-primary{ ")
            html.Append("       background-color: #01D277; ")
            html.Append("       border-color: #01D277; ")
            html.Append("       color: #ffffff; ")
            html.Append("   } ")
            html.Append("</style>")
            html.Append(" <script type='text/javascript'> ")
            html.Append("   $(function () { ")
            ' Turns every list item that is not disabled into a toggle with a hidden checkbox and
            ' a check or unchecked icon. Disabled items get no handlers, so they can never become
            ' active and are never sent for import.
            html.Append("       $('.list-group.checked-list-box .list-group-item').each(function () { ")
            html.Append("           if (!$(this).hasClass('disabled')){")
            html.Append("           var $widget = $(this), ")
            html.Append("               $checkbox = $('<input type=""checkbox"" class=""hidden"" />'), ")
            html.Append("               color = ($widget.data('color') ? $widget.data('color') : ""primary""), ")
            html.Append("               style = ($widget.data('style') == ""button"" ? ""btn-"" : ""list-group-item-""), ")
            html.Append("               settings = { ")
            html.Append("                   on: { ")
            html.Append("                       icon: 'glyphicon glyphicon-check' ")
            html.Append("                   }, ")
            html.Append("                   off: { ")
            html.Append("                       icon: 'glyphicon glyphicon-unchecked' ")
            html.Append("                   } ")
            html.Append("               }; ")
            html.Append("           $widget.css('cursor', 'pointer'); ")
            html.Append("           $widget.append($checkbox); ")
            html.Append("           $widget.on('click', function () { ")
            html.Append("               $checkbox.prop('checked', !$checkbox.is(':checked')); ")
            html.Append("               $checkbox.triggerHandler('change'); ")
            html.Append("               updateDisplay(); ")
            html.Append("           }); ")
            html.Append("           $checkbox.on('change', function () { ")
            html.Append("               updateDisplay(); ")
            html.Append("           }); ")
            html.Append("           function updateDisplay() { ")
            html.Append("               var isChecked = $checkbox.is(':checked'); ")
            html.Append("    ")
            html.Append("               $widget.data('state', (isChecked) ? ""on"" : ""off""); ")
            html.Append("    ")
            html.Append("               $widget.find('.state-icon') ")
            html.Append("                   .removeClass() ")
            html.Append("                   .addClass('state-icon ' + settings[$widget.data('state')].icon); ")
            html.Append("    ")
            html.Append("               if (isChecked) { ")
            html.Append("                   $widget.addClass(style + color + ' active'); ")
            html.Append("               } else { ")
            html.Append("                   $widget.removeClass(style + color + ' active'); ")
            html.Append("               } ")
            html.Append("           } ")
            html.Append("    ")
            html.Append("           function init() { ")
            html.Append("                ")
            ' An item marked data-checked starts selected. updateDisplay then sets the matching
            ' icon and active class before the icon span is added.
            html.Append("               if ($widget.data('checked') == true) { ")
            html.Append("                   $checkbox.prop('checked', !$checkbox.is(':checked')); ")
            html.Append("               } ")
            html.Append("                ")
            html.Append("               updateDisplay(); ")
            html.Append("    ")
            ' Adds the state icon only when the item lacks one, so running init again does not
            ' stack icons.
            html.Append("               if ($widget.find('.state-icon').length == 0) { ")
            html.Append("                   $widget.prepend('<span class=""state-icon ' + settings[$widget.data('state')].icon + '""></span>'); ")
            html.Append("               } ")
            html.Append("           } ")
            html.Append("           init(); ")
            html.Append("      }")
            html.Append("       }); ")
            html.Append("        ")
            ' preventDefault stops the button's default action, so only the import callback runs.
            html.Append("       $('#ezfpimport').on('click', function(event) { ")
            html.Append("           event.preventDefault();  ")
            html.Append("           var checkedItems = {}, counter = 0; ")
            html.Append("           var idxs = ''; ")
            ' Iterates every li, disabled ones included, so idx equals the TMDBOptions index of
            ' that item.
            html.Append("           $(""#check-list-box li"").each(function(idx, li) { ")
            html.Append("               if ($(li).hasClass('active')){ ")
            html.Append("                  checkedItems[counter] = $(li).text(); ")
            ' Builds a comma list with a trailing comma. Example: selecting Description, Cast and
            ' "Poster as media art" sends "0,2,4,".
            html.Append("                  idxs += idx + ','; ")
            html.Append("                  counter++; ")
            html.Append("               } ")
            html.Append("           }); ")
            html.Append("           window.external.doImportTMDbData(idxs); ")
            html.Append("       }); ")
            html.Append("  }); ")
            html.Append(" </script> ")
            ' The body and the markup below close the head that the generated header opened.
            html.Append("</HEAD><BODY style=""white-space:nowrap !important; padding-bottom:40px; height:100%;"">")
            html.Append("       <div class=""container""> ")
            html.Append("       	<div id=""" & "tmdb_movie" & """ class=""row"" style=""margin-bottom:10px; display:none;""> ")
            html.Append("               <div class=""col-xs-4""> ")
            html.Append("                   <span class=""" & "lbl1" & """>" & "Movie:" & "</span> ")
            html.Append("               </div> ")
            html.Append("               <div class=""col-xs-8""> ")
            html.Append("                   <span id=""" & "tmdb_movie_name" & """ class=""" & "lbl2" & """>" & "" & "</span> ")
            html.Append("               </div> ")
            html.Append("          </div> ")
            html.Append("       	<div id=""" & "tmdb_tv" & """ class=""row"" style=""margin-bottom:10px; display:none;""> ")
            html.Append("               <div class=""col-xs-4""> ")
            html.Append("                   <span class=""" & "lbl1" & """>" & "TV Show:" & "</span> ")
            html.Append("               </div> ")
            html.Append("               <div class=""col-xs-8""> ")
            html.Append("                   <span id=""" & "tmdb_tv_name" & """ class=""" & "lbl2" & """>" & "" & "</span> ")
            html.Append("               </div> ")
            html.Append("               <div class=""col-xs-4""> ")
            html.Append("                   <span id=""" & "tmdb_tv_season_label" & """ class=""" & "lbl1" & """>" & "Season:" & "</span> ")
            html.Append("               </div> ")
            html.Append("               <div class=""col-xs-8""> ")
            html.Append("                   <span id=""" & "tmdb_tv_season" & """ class=""" & "lbl2" & """>" & "" & "</span> ")
            html.Append("               </div> ")
            html.Append("               <div class=""col-xs-4""> ")
            html.Append("                   <span id=""" & "tmdb_tv_episode_label" & """ class=""" & "lbl1" & """>" & "Episode:" & "</span> ")
            html.Append("               </div> ")
            html.Append("               <div class=""col-xs-8""> ")
            html.Append("                   <span id=""" & "tmdb_tv_episode" & """ class=""" & "lbl2" & """>" & "" & "</span> ")
            html.Append("               </div> ")
            html.Append("          </div> ")
            html.Append("       	<div class=""row""> ")
            html.Append("               <div class=""col-xs-12""> ")
            html.Append("                   <h4 class=""text-center"">" & "Select TMDb data to import:" & "</h4> ")
            html.Append("                   <div class=""well"" style=""max-height: 300px;overflow: auto;""> ")
            html.Append("               		<ul id=""check-list-box"" class=""list-group checked-list-box"" style=""margin-bottom:0px !important;""> ")
            For x As Integer = 0 To 4
                ' The ID suffix and the list position both equal x, which keeps item indexes
                ' aligned with TMDBOptions. A Contains check on x's string form decides whether
                ' the item is disabled.
                html.Append("                         <li id=""" & "tmdb_controls" & CStr(x) & """ class=""" & "list-group-item" & If(TMDBAllowedOptions.Contains(x.ToString) = False, " disabled", "") & """>" & TMDBOptions(x) & "</li> ")
            Next
            html.Append("                       </ul> ")
            html.Append("                   </div> ")
            html.Append("                  <button id=""ezfpimport"" type=""button"" class=""btn btn-primary btn-lg btn-block""><span style=""margin-right:10px;"" class=""glyphicon glyphicon-import""></span>Import to EazyFlixPix</button>")
            html.Append("               </div> ")
            html.Append("       	</div> ")
            html.Append("</body></html>")
            ' The page is written to the local temp folder and loaded from disk rather than set as
            ' document text. The same file name is overwritten on every rebuild.
            QuickWriteFile(LocalAppDataTempFolder & "\tmdbcontrols.htm", html.ToString, False, False)
            wbTMDbImportControls.Navigate(LocalAppDataTempFolder & "\tmdbcontrols.htm")
            html.Clear()
            html = Nothing
        Catch ex As Exception

        End Try
        ' The timer is enabled even when building the page threw, because it sits outside the Try.
        tmrTMDb.Enabled = True
    End Sub

    ''' <summary>
    ''' Stores the content type, info and ID used by later imports. A background caller sets these
    ''' before calling an import method without the form's normal setup.
    ''' </summary>
    Public Sub doInitBackgroundVideoDownloadVariables(_currentContentType As mediaTypes, _currentContentInfo As String, _currentContentID As String)
        currentContentType = _currentContentType
        currentContentInfo = _currentContentInfo
        currentContentID = _currentContentID
    End Sub

    ''' <summary>
    ''' Combines the content setup above with the TMDb ID and type, so a background TMDb import can
    ''' run without going through doSetTMDbParams.
    ''' </summary>
    Public Sub doInitBackgroundTMDbVariables(_currentContentType As mediaTypes, _currentContentInfo As String, _currentContentID As String, _TMDB_ID As String, _TMDB_TYPE As Integer)
        doInitBackgroundVideoDownloadVariables(_currentContentType, _currentContentInfo, _currentContentID)
        TMDB_ID = _TMDB_ID
        TMDB_TYPE = _TMDB_TYPE
    End Sub

    ''' <summary>
    ''' Scrapes a DVD listing page into the current media item. It takes the back and front covers
    ''' as media art (the front also as thumbnail), the description, the title, category and
    ''' performer tags, and the cast. With isbackgroundprocess set it skips status text, text boxes
    ''' and message boxes and uses direct setters. Any exception stops the rest of the scrape
    ''' silently, but the closing UI cleanup still runs.
    ''' </summary>
    Public Sub doImportADVDData(_OnlineVideo_SearchResults As OnlineVideo_SearchResults, Optional isbackgroundprocess As Boolean = False, Optional saveCurrentThumbnailAsMediaArt As Boolean = False)
        Dim memMsg As Boolean = False
        ' An empty URL skips the scrape but still runs the foreground cleanup at the end.
        If _OnlineVideo_SearchResults.URL.Length > 0 Then
            If isbackgroundprocess = False Then frmMain.displayStatus(EZFP_PLEASE_WAIT, False, -1, False)
            Try
                Dim hw As New HtmlWeb()
                Dim doc As HtmlAgilityPack.HtmlDocument = hw.Load(_OnlineVideo_SearchResults.URL)
                Dim XPath As String = ""
                Dim strDESCRIPTION As String = ""
                Dim MyTags As New Dictionary(Of String, String)
                Dim MyActor As New Dictionary(Of String, TMDB_People)
                ' HtmlAgilityPack's SelectNodes returns Nothing rather than an empty list when
                ' nothing matches. That is why each query here first checks SelectSingleNode
                ' before looping or reading attributes.
                XPath = "//div[@id='Boxcover']//a[@id='back-cover']"
                If Not IsNothing(doc.DocumentNode.SelectSingleNode(XPath)) Then
                    Dim node As HtmlNode = doc.DocumentNode.SelectSingleNode(XPath)
                    If node.Attributes.Contains("href") = True Then
                        Dim url As String = node.Attributes.Item("href").Value
                        Dim artpath As String = LocalAppDataTempFolder & "\boxcover.jpg"
                        ' The temp file is deleted before downloading. The existence check below
                        ' then proves this download succeeded, and a failed download cannot insert
                        ' an older image.
                        KillFiles(artpath, False)
                        downloadfile(url, artpath, "", "", "boxcover", True, isbackgroundprocess, "", False, False, False, False, "", False)
                        If System.IO.File.Exists(artpath) Then
                            ' CInt(currentContentID) assumes the stored ID is numeric. A
                            ' non-numeric ID throws and ends the whole import through the outer
                            ' Catch.
                            insertImageAsMediaArt(CInt(currentContentID), artpath, mediaArtType.Backcover, True, Not isbackgroundprocess, False, "", "", "", "", "", False, True)
                        End If
                    End If
                End If
                ' The front cover comes from the img src inside the link, not the link's href as
                ' for the back cover.
                XPath = "//div[@id='Boxcover']//a[@id='front-cover']//img"
                If Not IsNothing(doc.DocumentNode.SelectSingleNode(XPath)) Then
                    Dim node As HtmlNode = doc.DocumentNode.SelectSingleNode(XPath)
                    If node.Attributes.Contains("src") = True Then
                        Dim url As String = doc.DocumentNode.SelectSingleNode(XPath).Attributes.Item("src").Value
                        Dim artpath As String = LocalAppDataTempFolder & "\boxcover.jpg"
                        ' The front cover reuses the back cover's temp path, so deleting it here
                        ' prevents the back image from being taken as the front.
                        KillFiles(artpath, False)
                        downloadfile(url, artpath, "", "", "boxcover", True, isbackgroundprocess, "", False, False, False, False, "", False)
                        If System.IO.File.Exists(artpath) Then
                            ' The front cover becomes both the thumbnail and the Poster art.
                            updateMediaThumbnail(artpath, True)
                            insertImageAsMediaArt(CInt(currentContentID), artpath, mediaArtType.Poster, True, Not isbackgroundprocess, False, "", "", "", "", "", False, True)
                        End If
                    End If
                End If

                ' Builds the description one line per fact. Each section adds a newline only when
                ' text already exists, so it never starts with a blank line. The studio is also
                ' added as a tag, deduplicated by its formatted form.
                If _OnlineVideo_SearchResults.Studio.Length > 0 Then
                    If strDESCRIPTION.Length > 0 Then strDESCRIPTION = strDESCRIPTION & vbNewLine
                    strDESCRIPTION = strDESCRIPTION & "Studio: " & _OnlineVideo_SearchResults.Studio
                    AddDescriptorText("Studio")
                    Dim T As String = formatTag(_OnlineVideo_SearchResults.Studio, False)
                    If Not MyTags.ContainsKey(T) Then MyTags.Add(T, T)
                End If

                If _OnlineVideo_SearchResults.RunTime.Length > 0 Then
                    If strDESCRIPTION.Length > 0 Then strDESCRIPTION = strDESCRIPTION & vbNewLine
                    strDESCRIPTION = strDESCRIPTION & "Run time: " & _OnlineVideo_SearchResults.RunTime & ""
                    AddDescriptorText("Run time")
                End If
                If _OnlineVideo_SearchResults.Releasedate.Length > 0 Then
                    If strDESCRIPTION.Length > 0 Then strDESCRIPTION = strDESCRIPTION & vbNewLine
                    strDESCRIPTION = strDESCRIPTION & "Release date: " & _OnlineVideo_SearchResults.Releasedate
                    AddDescriptorText("Release date")
                End If
                If _OnlineVideo_SearchResults.DirectedBy.Length > 0 Then
                    If strDESCRIPTION.Length > 0 Then strDESCRIPTION = strDESCRIPTION & vbNewLine
                    strDESCRIPTION = strDESCRIPTION & "Directed by: " & _OnlineVideo_SearchResults.DirectedBy
                    AddDescriptorText("Directed by")
                End If

                XPath = "//h4[contains(@class, 'synopsis')]//p"
                If Not IsNothing(doc.DocumentNode.SelectSingleNode(XPath)) Then
                    ' Synopsis paragraphs are appended with their inner HTML, not plain text, and
                    ' are separated by a blank line.
                    For Each node In doc.DocumentNode.SelectNodes(XPath)
                        If strDESCRIPTION.Length > 0 Then strDESCRIPTION = strDESCRIPTION & vbNewLine & vbNewLine
                        strDESCRIPTION = strDESCRIPTION & node.InnerHtml
                    Next
                End If

                ' Scenes are links labelled "Scene Title", numbered from 1 in page order. Example:
                ' the second one adds "Scene 2: title" after a blank line.
                XPath = "//a"
                Dim scenes As Integer = 0
                If Not IsNothing(doc.DocumentNode.SelectSingleNode(XPath)) Then
                    For Each node In doc.DocumentNode.SelectNodes(XPath)
                        If node.Attributes.Contains("label") = True Then
                            If node.Attributes.Item("label").Value.Equals("Scene Title") = True Then
                                scenes += 1
                                If strDESCRIPTION.Length > 0 Then strDESCRIPTION = strDESCRIPTION & vbNewLine & vbNewLine
                                strDESCRIPTION = strDESCRIPTION & "Scene " & CStr(scenes) & ": " & node.InnerText.Replace(vbNewLine, "").Replace(vbTab, "").Trim()
                                AddDescriptorText("Scene " & CStr(scenes))
                                Try
                                    ' The scene's extra links are searched relative to the link's
                                    ' great-grandparent. A missing ancestor or a failed lookup
                                    ' skips only that scene's extras.
                                    If Not IsNothing(node.ParentNode) AndAlso Not IsNothing(node.ParentNode.ParentNode) AndAlso Not IsNothing(node.ParentNode.ParentNode.ParentNode) Then
                                        XPath = "div[contains(@class, 'text-right')]//a"
                                        If Not IsNothing(node.ParentNode.ParentNode.ParentNode.SelectSingleNode(XPath)) Then
                                            ' Reassigning XPath inside the loop does not affect
                                            ' the outer loop, which enumerates a node list that
                                            ' was already selected. Each extra link text goes on
                                            ' its own line under the scene.
                                            For Each subnode In node.ParentNode.ParentNode.ParentNode.SelectNodes(XPath)
                                                strDESCRIPTION = strDESCRIPTION & vbNewLine & subnode.InnerText.Replace(vbNewLine, "").Replace(vbTab, "").Trim()
                                            Next
                                        End If
                                    End If
                                Catch ex As Exception

                                End Try

                            End If
                        End If
                    Next
                End If

                ' The description is saved only when something was gathered, so a page with none
                ' of these parts leaves the existing description untouched.
                If strDESCRIPTION.Length > 0 Then
                    If isbackgroundprocess = False Then txtDescription.Text = strDESCRIPTION
                    setMediaDescription(strDESCRIPTION, currentContentType, currentContentInfo, currentContentID, True, False)
                End If

                If _OnlineVideo_SearchResults.Title.Length > 0 Then
                    ' Only the "&#39;" entity is converted; any other entity stays as it is.
                    _OnlineVideo_SearchResults.Title = _OnlineVideo_SearchResults.Title.Replace("&#39;", "'")
                    ' In the foreground the title is applied through doReTitleFile only while the
                    ' title box is editable. Background runs always set the title directly.
                    If isbackgroundprocess = False Then
                        If txtTitle.Enabled = True Then
                            doReTitleFile(_OnlineVideo_SearchResults.Title)
                        End If
                    Else
                        doSetMediaTitle(_OnlineVideo_SearchResults.Title)
                    End If
                End If

                ' Category links become tags. Formatting first and checking the key avoids adding
                ' the same tag twice.
                XPath = "//a"
                If Not IsNothing(doc.DocumentNode.SelectSingleNode(XPath)) Then
                    For Each node In doc.DocumentNode.SelectNodes(XPath)
                        If node.Attributes.Contains("label") = True Then
                            If node.Attributes.Item("label").Value.Equals("Category") = True Then
                                ' A category link with empty text falls back to its next sibling,
                                ' when there is one; otherwise the empty link is skipped.
                                If node.InnerText.Trim.Length = 0 AndAlso Not IsNothing(node.NextSibling) Then node = node.NextSibling
                                If node.InnerText.Trim.Length > 0 Then
                                    Dim T As String = formatTag(node.InnerText.Replace(vbNewLine, "").Replace(vbTab, "").Trim(), False)
                                    If Not MyTags.ContainsKey(T) Then MyTags.Add(T, T)
                                End If
                            End If
                        End If
                    Next
                End If

                ' Performer links must also carry the "Performers - detail" label. Each name
                ' becomes a tag and a cast entry.
                XPath = "//a[contains(@class, 'PerformerName')]"
                If Not IsNothing(doc.DocumentNode.SelectSingleNode(XPath)) Then
                    For Each node In doc.DocumentNode.SelectNodes(XPath)
                        If node.Attributes.Contains("label") = True Then
                            If node.Attributes.Item("label").Value.Equals("Performers - detail") = True Then
                                Dim T As String = node.InnerText.Replace(vbNewLine, "").Replace(vbTab, "").Trim()
                                T = formatTag(T, False)
                                If Not MyTags.ContainsKey(T) Then MyTags.Add(T, T)
                                Try
                                    ' Each cast entry starts with gender 1, id 0 and no image. A
                                    ' failure while reading the href leaves those defaults.
                                    Dim TT As New TMDB_People(node.InnerText.Replace(vbNewLine, "").Replace(vbTab, "").Trim())
                                    With TT
                                        .character = ""
                                        .gender = 1
                                        .id = 0
                                        .img = ""
                                        Try
                                            If node.Attributes.Contains("href") = True Then
                                                Dim helper_url As String = node.Attributes.Item("href").Value
                                                ' The performer ID is the first path segment.
                                                ' Example: "/12345/name" gives "12345/name", then
                                                ' "12345", so id is 12345. An href with no further
                                                ' slash keeps id 0, and a non-numeric segment throws
                                                ' before the image URL is set.
                                                If helper_url.StartsWith("/") = True Then
                                                    helper_url = helper_url.Substring(1)
                                                    If helper_url.Contains("/") Then
                                                        helper_url = helper_url.Substring(0, helper_url.IndexOf("/"))
                                                        .id = CInt(helper_url)
                                                        .img = "https://imgs2cdn.adultempire.com/actors/" & .id & ".jpg"
                                                    End If
                                                End If
                                            End If
                                        Catch ex As Exception

                                        End Try
                                    End With
                                    ' The key joins the id and fullname with UDELIM, so repeated
                                    ' links to the same performer add only one entry.
                                    If Not MyActor.ContainsKey(TT.id & UDELIM & TT.fullname) Then MyActor.Add(TT.id & UDELIM & TT.fullname, TT)
                                Catch ex As Exception

                                End Try
                            End If
                        End If
                    Next
                End If

                ' The cast is passed on even when empty. Tags are added only if at least one was
                ' collected.
                doAddAdultCastToTagCategories(MyActor, isbackgroundprocess)
                If MyTags.Count > 0 Then addTagsToMovie(MyTags, False)

            Catch ex As Exception

            End Try
        End If
        ' Foreground cleanup runs whether or not the scrape succeeded, so the form is enabled
        ' again and the status text is cleared. Details are reloaded only if the form is visible.
        If isbackgroundprocess = False Then
            Me.Enabled = True
            If Me.Visible = True Then
                doInitMediaInfoMainDetails()
            End If
            frmMain.displayStatus("", False, -1, False)
            If memMsg = True Then frmEZFPMessageBox.showEZFPMsgBox("Import complete", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End If

    End Sub

End Class

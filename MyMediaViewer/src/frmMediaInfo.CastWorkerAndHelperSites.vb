' Fetches actor details from online sources, builds the cast panel and handles the detail tabs,
' split panels and helper-website menu of the media info form. An actor search runs
' getIAFDCastPerformerList, shows the hits in frmEZFPProcessFiles, and passes the confirmed choice
' to ProcessActorSearchResults, which supplies bio and img. Cast markup is built on the bgwCast
' worker; its count relabels lblCast through ReportProgress. The completion handler wraps the
' markup in a page that it writes to the temp folder and loads into wbCast. Clicks in that page
' call back to the host through window.external.doCastOptions.
Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Text
Imports AxWMPLib
Imports HtmlAgilityPack
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class frmMediaInfo
    Inherits EZFPManagedContainer

    ''' <summary>
    ''' Read only in popupHelperWebsites_Opening; while it is False, every opening of that menu
    ''' re-initializes all four website items.
    ''' </summary>
    Private og As Boolean

#Region "TMDB"

    ''' <summary>
    ''' Asks the TMDB person endpoint for the actor whose ID is in the params, with English text,
    ''' and stores the JSON "biography" value in Bio. Any network or parse failure is swallowed and
    ''' leaves Bio as it was.
    ''' </summary>
    Private Sub getActorEnglishBio(ByRef _ActorSearchResultsParams As ActorSearchResultsParams)

        Try

            ' The key constant is appended directly after "?", followed by "&language=en-US".
            Dim request As HttpWebRequest = WebRequest.Create(TMDB_BASE_API_URL & "person/" & _ActorSearchResultsParams.ID & "?" & TMDB_API_KEY & "&language=en-US")
            request.UserAgent = EZFPUserAgent
            request.Method = "GET"
            Using reader As New StreamReader(request.GetResponse.GetResponseStream)
                Dim outtext As String = reader.ReadToEnd()
                reader.Close()
                request.GetResponse.Close()
                Dim parsedObject As JObject = JObject.Parse(outtext)
                Dim JRoot As JObject = JsonConvert.DeserializeObject(Of JObject)(outtext)
                ' HasValues is true when the response object has at least one property, so an
                ' empty JSON object leaves Bio untouched.
                If JRoot.HasValues Then
                    _ActorSearchResultsParams.Bio = JRoot.GetValue("biography")
                End If
            End Using

        Catch ex As System.Exception
        End Try

    End Sub

    ''' <summary>
    ''' Runs an IAFD performer search for _search, lets the user confirm a result, and returns the
    ''' processed bio and image through the ByRef arguments. The return value only reports whether
    ''' the search found anything: it can be True even when the user cancels the dialog and bio and
    ''' img stay unchanged.
    ''' </summary>
    Public Function getIAFDActorInfo(tagcategory As String, _search As String, ByRef bio As String, ByRef img As String, Optional ByVal bypassUI As Boolean = False, Optional ByVal isAutoDownload As Boolean = False) As Boolean

        Dim success As Boolean = False

        initWebsiteSelectors(False)

        ' When IAFD is not allowed, no search runs and False is returned, with an error box unless
        ' bypassUI is set.
        If g_downloadVideoSelectors.allowIAFD = True Then
            Try

                Dim mySearchParams As New ActorSearchResultsParams(True, tagcategory, _search)

                mySearchParams.CastPerformerSearchResultsList = getIAFDCastPerformerList(_search)

                If mySearchParams.CastPerformerSearchResultsList.Count > 0 Then
                    success = True
                End If

                ' The dialog is skipped only for an empty result during auto download. For
                ' example, auto download with 0 hits returns False silently, but an interactive
                ' search with 0 hits still opens the dialog with an empty list, and auto download
                ' with hits still shows it.
                If mySearchParams.CastPerformerSearchResultsList.Count = 0 And isAutoDownload = True Then

                    success = False

                    'If auto download just bypass the UI.

                Else

                    ' Clears the dialog's list so rows from an earlier search do not mix with
                    ' these results.
                    frmEZFPProcessFiles.lvwProcessFiles.Items.Clear()

                    If mySearchParams.CastPerformerSearchResultsList.Count > 0 Then
                        frmEZFPProcessFiles.doAddCastSearchResultsToList(mySearchParams.CastPerformerSearchResultsList)
                    End If

                    ' The multiple-results message is chosen only when more than one performer
                    ' came back; a single hit gets the plain search-results message.
                    frmEZFPProcessFiles.initMe(11, If(mySearchParams.CastPerformerSearchResultsList.Count > 1, EZFP_MULTIPLE_RESULTS_MSG, EZFP_SEARCH_RESULTS_MSG), "Import data", "", False, _search)

                    ' The dialog is owned by frmEditCast if it is showing, otherwise by this form
                    ' if visible, otherwise by frmMain.
                    If frmEZFPProcessFiles.ShowDialog(If(Not frmEditCast.Visible, If(Not Me.Visible, frmMain, Me), frmEditCast)) = DialogResult.Yes Then

                        ' The dialog's own result list replaces the search list, so the processed
                        ' data reflects what the user confirmed.
                        mySearchParams.CastPerformerSearchResultsList = frmEZFPProcessFiles.mySearchResultList
                        mySearchParams.IsAdult = frmEZFPProcessFiles.mySearchResultIsAdult

                        If mySearchParams.CastPerformerSearchResultsList.Count > 0 Then
                            ' HasResults is set only here, so ProcessActorSearchResults runs only
                            ' after a Yes answer with a non-empty list.
                            mySearchParams.HasResults = True
                            mySearchParams.MySelectedData = frmEZFPProcessFiles.mySelectedData
                        End If

                    End If

                End If

                ' Resets the dialog's stored results so the next search starts empty; an exception
                ' above skips this step.
                frmEZFPProcessFiles.clearMySearchResultList()

                If mySearchParams.HasResults = True Then

                    ProcessActorSearchResults(mySearchParams, isAutoDownload)
                    bio = mySearchParams.Bio
                    img = mySearchParams.Img

                End If

            Catch ex As System.Exception

            End Try

        Else

            If bypassUI = False Then
                frmEZFPMessageBox.showEZFPMsgBox("Unable to download info", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
            End If

        End If
        Return success

    End Function

#End Region

#Region "Cast"

    ''' <summary>
    ''' Runs on the worker thread and builds the cast markup. Cmd 0 builds it from the movie or
    ''' picture keyword list, chosen by mediaType. Cmd 1 builds it from media art for
    ''' bgParams.Keywords. Any other Cmd leaves Cast as it was passed in. The type code is "V" for
    ''' clips and "T" otherwise.
    ''' </summary>
    Private Sub bgwCast_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwCast.DoWork

        Dim bgParams As CastBackgroundParams = DirectCast(e.Argument, CastBackgroundParams)
        Dim _type As String = "T"
        If currentContentType = mediaTypes.clips Then
            _type = "V"
        End If

        ' found is passed to the builders and read afterwards as the number of cast entries they
        ' produced.
        Dim found As Integer = 0

        Select Case bgParams.Cmd
            Case 0
                bgParams.Cast = doGetTagsAsCast(If(mediaType = mediaTypes.movies, g_movieInfoKeywords, g_pictureInfoKeywords), found)
            Case 1
                bgParams.Cast = doGetMediaArtAsCast(bgParams.Keywords, _type, found, True, False, False)
        End Select

        ' Because e.Cancel is never set, a pending cancellation still reaches the completion
        ' handler's render path and produces an empty container rather than a cancelled result.
        If found = 0 Or bgwCast.CancellationPending Then
            bgParams.Cast = ""
        End If

        ' The cast count is sent as the progress value so the label can be updated on the UI
        ' thread.
        bgwCast.ReportProgress(found)
        e.Result = bgParams

    End Sub

    Private Sub bgwCast_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwCast.ProgressChanged

        ' For example, 7 entries give "Cast (7)", and 0 entries give plain "Cast".
        If e.ProgressPercentage > 0 Then
            lblCast.Text = "Cast (" & e.ProgressPercentage & ")"
        Else
            lblCast.Text = "Cast"
        End If
        ' Repaints the label immediately instead of waiting for the next paint cycle.
        lblCast.Refresh()

    End Sub

    ''' <summary>
    ''' Wraps the cast markup in a full HTML page with shared header scripts and cast CSS, then
    ''' loads it into wbCast from a temp file.
    ''' </summary>
    Private Sub bgwCast_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwCast.RunWorkerCompleted

        If Not e.Cancelled Then

            Dim bgParams As CastBackgroundParams = DirectCast(e.Result, CastBackgroundParams)
            Dim sCastBuilder As New StringBuilder

            sCastBuilder.Append(doGenerateHeaderStyleAndScripts("", True, 0, False, False, True, "", True, True, "", True, "castcontainer", False, 0, False, 0, False, False, False, False, False, False, False, True, False, False, False, False, False, False, False, False))
            sCastBuilder.Append("</HEAD>")
            sCastBuilder.Append("<style type='text/css'>")
            sCastBuilder.Append(getSharedCastCSS())
            sCastBuilder.Append(getISOCastCSS())
            sCastBuilder.Append("</style>")
            sCastBuilder.Append("<BODY style ='background-color:#ffffff; color:#1C1C1C; padding:0px; 5px; 0px; 5px;'>")
            sCastBuilder.Append("<div id='castcontainer' style='overflow-x:hidden !important;'>")
            sCastBuilder.Append("<div id='container' style='margin-left:0 !important; margin-right:0 !important;'>")
            sCastBuilder.Append(bgParams.Cast)
            sCastBuilder.Append("</div>")
            sCastBuilder.Append("</div>")
            sCastBuilder.Append("<script type='text/javascript'>")
            sCastBuilder.Append("function scrollSelectedElementIntoView (id) { ")
            sCastBuilder.Append("  var pElement = $(id)[0]; ")
            sCastBuilder.Append("  if(!isScrolledIntoView(pElement)){ ")
            sCastBuilder.Append("  scrollElementIntoView(id, 100);")
            sCastBuilder.Append("  }")
            sCastBuilder.Append("} ")
            sCastBuilder.Append(" $(document).ready(function() { ")
            ' Isotope lays out every .castitem inside #container in masonry style on a 10-pixel
            ' column grid.
            sCastBuilder.Append("$('#container').isotope({itemSelector: '.castitem', animationEngine: 'best-available', masonry: {columnWidth: 10}, itemPositionDataEnabled: true}); ")
            ' "[NONE]" means no highlight. Otherwise the first div.mcontainer whose data-name
            ' equals the name is scrolled into view, and returning false stops the each loop after
            ' that match.
            If bgParams.HighlightCastByName.Equals("[NONE]") = False Then
                sCastBuilder.Append("          $('div.mcontainer').each(function(){ ")
                sCastBuilder.Append("              if ($(this).attr('data-name') == """ & bgParams.HighlightCastByName & """){ ")
                sCastBuilder.Append("                  scrollSelectedElementIntoView('#' + $(this).attr('id')); ")
                sCastBuilder.Append("                  return false;")
                sCastBuilder.Append("              }  ")
                sCastBuilder.Append("           });  ")
            End If
            ' Clicking a cast image sends its data-id with command 3. A .cast-options element
            ' sends its parent's data-id with its own data-cmd. Hovering a container shows its
            ' #cast-options-<id> element, and leaving hides it again.
            sCastBuilder.Append("  $('body').on('click', 'img.cast', function(){ ")
            sCastBuilder.Append("      window.external.doCastOptions($(this).attr('data-id'), 3); ")
            sCastBuilder.Append("  }).on('click', '.cast-options', function(){ ")
            sCastBuilder.Append("      window.external.doCastOptions($(this).parent().attr('data-id'), $(this).attr('data-cmd')); ")
            sCastBuilder.Append("  }).on('mouseenter', 'div.mcontainer', function(){ ")
            sCastBuilder.Append("      $('#cast-options-' + $(this).attr('data-id')).css('visibility','visible'); ")
            sCastBuilder.Append("  }).on('mouseleave', 'div.mcontainer', function(){ ")
            sCastBuilder.Append("      $('#cast-options-' + $(this).attr('data-id')).css('visibility','hidden'); ")
            sCastBuilder.Append("  }); ")
            sCastBuilder.Append("  }); ")
            sCastBuilder.Append("</script>")
            sCastBuilder.Append("</body></html>")

            ' Each run writes to the same cast.htm, so the new page replaces the previous one
            ' before navigation.
            QuickWriteFile(LocalAppDataTempFolder & "\cast.htm", sCastBuilder.ToString, False, False)
            wbCast.Navigate(LocalAppDataTempFolder & "\cast.htm")

            sCastBuilder.Clear()
            sCastBuilder = Nothing


        End If

    End Sub

#End Region

    ''' <summary>
    ''' The second panel of splitDescriptionAndCast is collapsed for pictures and shown for every
    ''' other media type. The top filename panel follows show.
    ''' </summary>
    Public Sub ToggleVideoImageSingleFilePanels(ByVal show As Boolean, ismultiselect As Boolean, iscategoriesfolders As Boolean)

        splitDescriptionAndCast.Panel2Collapsed = If(mediaType = mediaTypes.pictures, True, False)
        pnlFilenameAndInfoTop.Visible = show

    End Sub

    ''' <summary>
    ''' Unchecks every EZFP_Label found under pnlDetailsTopButtons, then checks the given one, so
    ''' exactly one tab label appears selected. Keyboard shortcuts stay enabled only on the overview
    ''' tab.
    ''' </summary>
    Private Sub doSelectEZFPTab(ByRef _EZFP_Label As EZFP_Label)

        Dim mControls As New List(Of Control)
        For Each _Control In GetAllControlsRecursive(mControls, pnlDetailsTopButtons)
            ' The exact type comparison skips classes derived from EZFP_Label, so those are not
            ' unchecked.
            If _Control.GetType Is GetType(EZFP_Label) Then
                DirectCast(_Control, EZFP_Label).IsChecked = False
                _Control.Refresh()
            End If
        Next

        Select Case _EZFP_Label.Name
            Case "lblShowOverview"
                g_bypassKeyboardShortcuts = False
            Case Else
                g_bypassKeyboardShortcuts = True
        End Select

        _EZFP_Label.IsChecked = True
        _EZFP_Label.Refresh()

    End Sub

    ''' <summary>
    ''' Shows only the second side of splitDetailsAndTag, the first side of splitMediaArt and the
    ''' second side of splitTMDB, and hides the second panel of splitDetailsAndAssignedTags.
    ''' </summary>
    Private Sub doCustomWebToggle()

        splitDetailsAndTag.Panel2Collapsed = False
        splitDetailsAndTag.Panel1Collapsed = True

        splitMediaArt.Panel1Collapsed = False
        splitMediaArt.Panel2Collapsed = True
        splitTMDB.Panel2Collapsed = False
        splitTMDB.Panel1Collapsed = True

        splitDetailsAndAssignedTags.Panel2Collapsed = True

    End Sub

    ''' <summary>
    ''' Opens the page currently shown in wbTMDb in the external browser. Failures such as a missing
    ''' Url are ignored.
    ''' </summary>
    Private Sub lblLaunchWebbrowser_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblLaunchWebbrowser.LinkClicked

        Try
            If Not IsNothing(wbTMDb.Document) Then
                doLaunchHyperlink(wbTMDb.Document.Url.AbsoluteUri.ToString)
            End If
        Catch ex As System.Exception
        End Try

    End Sub

    Public Sub doEditTagInfoWrapper(id As Integer)
        doEditTagInfo(id, 1, "", "", False)
    End Sub

    ''' <summary>
    ''' The import panel width is only recalculated when the panel is being expanded.
    ''' </summary>
    Private Sub pbToggleTMDbImportPanel_Click(sender As Object, e As System.EventArgs) Handles pbToggleTMDbImportPanel.Click

        Select Case splitTMDbMainPanel.Panel2Collapsed
            Case True
                splitTMDbMainPanel.Panel2Collapsed = False
                setTMDBImportPanelWidth(True)
            Case False
                splitTMDbMainPanel.Panel2Collapsed = True
        End Select

    End Sub

#Region "Helper Websites Menu"

    Private Sub popupHelperWebsites_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles popupHelperWebsites.Opening

        ' The IAFD entry is re-evaluated on every opening, so it appears only when the adult
        ' plugin is present.
        IAFDToolStripMenuItem.Visible = doesAdultPluginExist()

        If Not og Then
            ' The indices 1–4 match the ones the click handlers below pass to HelperMenuClick for
            ' the same sites.
            initHelperWebsiteMenu(1, TMDbToolStripMenuItem)
            initHelperWebsiteMenu(2, IMDbToolStripMenuItem)
            initHelperWebsiteMenu(3, IAFDToolStripMenuItem)
            initHelperWebsiteMenu(4, GoogleToolStripMenuItem)
        End If

    End Sub

    Private Sub TMDbToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles TMDbToolStripMenuItem.Click
        Me.HelperMenuClick(1, lblShowTMDB)
    End Sub

    Private Sub IMDbToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles IMDbToolStripMenuItem.Click
        Me.HelperMenuClick(2, lblShowIMDB)
    End Sub

    Private Sub IAFDToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles IAFDToolStripMenuItem.Click
        Me.HelperMenuClick(3, lblShowIAFD)
    End Sub

    Private Sub GoogleToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles GoogleToolStripMenuItem.Click
        Me.HelperMenuClick(4, lblShowGoogle)
    End Sub

    Private Sub HelperWebLabel_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs)

        Dim currenttooltip As String = ""

        ' While the pointer is over the label's drop-down part, the tooltip offers the site
        ' choice; elsewhere it shows the text stored in the label's Tag.
        If DirectCast(sender, EZFP_Label).isDropDownClick Then
            currenttooltip = "choose website"
        Else
            currenttooltip = CStr(sender.tag)
        End If
        ' The tooltip is reassigned only when its text changes, so continuous mouse movement does
        ' not reset it repeatedly.
        If Not ToolTip1.GetToolTip(sender).Equals(currenttooltip) Then
            ToolTip1.SetToolTip(sender, currenttooltip)
        End If

    End Sub

    Private Sub wbInfo_DocumentCompleted(sender As Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbInfo.DocumentCompleted
        ' Clears the wait flag once wbInfo has finished loading a document.
        bWebWait = False
    End Sub

#End Region

    Public Sub initMediaInfoMainDetails(_mediatype As mediaTypes, _imgfile As String, showFilenameAndTitle As Boolean, Optional isMulti As Boolean = False, Optional disableThumbnailOptions As Boolean = False, Optional ByRef _MediaInfoDetails As MediaInfoDetails = Nothing, Optional allowTMDBImport As Boolean = False, Optional autoEditMode As Boolean = False)
        ' The parameters must be stored before doInitMediaInfoMainDetails runs, because that call
        ' works from _MediaInfoParameters.
        _MediaInfoParameters = New MediaInfoParameters(_mediatype, _imgfile, showFilenameAndTitle, isMulti, disableThumbnailOptions, _MediaInfoDetails, allowTMDBImport, autoEditMode)
        doInitMediaInfoMainDetails()
    End Sub

End Class

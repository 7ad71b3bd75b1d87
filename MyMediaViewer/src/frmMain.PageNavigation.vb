' Maintains back-navigation history for the image and video folder browsers, builds the HTML for
' the page header's navigation cells, and re-highlights earlier tag and folder selections in the
' embedded browser pages. History entries are kept in imgnavigationObj and vidnavigationObj, with
' the newest entry last. Page changes and filter snapshots are written into that last entry. Going
' back truncates the list to a chosen entry, restores its folder lists and filters, then
' redisplays it. Image tag counts are cached in g_imgTagCount, which this file reads and writes
' only under myDataLock.
Imports System.Runtime.InteropServices
Imports Microsoft.WindowsAPICodePack.Shell
Imports SharpCompress

Imports System.Data.SqlServerCe
Imports System.Security.Permissions
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports MetadataExtractor
Imports MetadataExtractor.Formats.Jpeg
Imports SHDocVw
Imports Imazen.WebP
Imports Newtonsoft.Json
Imports MediaInfoNET

Partial Public Class frmMain : Inherits MyMediaViewer.EZFPExtendedForm : Implements FormSnapToggleFullScreen

#Region "NAVIGATION HISTORY CODE"

    ''' <summary>
    ''' Copies the current global video folder filter into a new object and stores it on the newest
    ''' video history entry, so going back to that entry can restore the same filter. Does nothing
    ''' when the history is empty.
    ''' </summary>
    Private Sub doUpdateNavigationVideoFolderFilterObject()
        Dim ezfp_videofolder_filtersObj As ezfp_videofolder_filters = New ezfp_videofolder_filters
        ezfp_videofolder_filtersObj.ezfp_filter_emptyfolders = g_ezfp_videofolder_filters.ezfp_filter_emptyfolders
        ' Concatenating with an empty string turns a Nothing folder-name filter into "", so the
        ' stored snapshot never holds Nothing.
        ezfp_videofolder_filtersObj.ezfp_filter_foldername = (g_ezfp_videofolder_filters.ezfp_filter_foldername & "")
        ezfp_videofolder_filtersObj.hasFilters = g_ezfp_videofolder_filters.hasFilters
        ezfp_videofolder_filtersObj.originalCount = g_ezfp_videofolder_filters.originalCount

        If vidnavigationObj.Count > 0 Then

            ' The newest history entry is the last one; it is read, changed and written back into
            ' the same slot.
            Dim vidnavObj As videonavigationObj = vidnavigationObj.Item(vidnavigationObj.Count - 1)
            vidnavObj.ezfp_videofolder_filters = ezfp_videofolder_filtersObj
            vidnavigationObj.Item(vidnavigationObj.Count - 1) = vidnavObj

        End If
    End Sub


    ''' <summary>
    ''' Copies a history entry's saved image folder filter back into the global filter.
    ''' doFilterImageFolders runs only when the saved state had filters, so an unfiltered entry
    ''' shows its restored folder list as it is.
    ''' </summary>
    Private Sub doApplyNavigationFolderFilterObject(ByRef imgnavObj As imagenavigationObj)
        With imgnavObj.ezfp_imagefolder_filters
            g_ezfp_imagefolder_filters.ezfp_filter_emptyfolders = .ezfp_filter_emptyfolders
            g_ezfp_imagefolder_filters.ezfp_filter_foldername = .ezfp_filter_foldername & ""
            g_ezfp_imagefolder_filters.hasFilters = .hasFilters
            g_ezfp_imagefolder_filters.originalCount = .originalCount
        End With
        If g_ezfp_imagefolder_filters.hasFilters Then
            doFilterImageFolders()
        End If
    End Sub

    ''' <summary>
    ''' Video counterpart of doApplyNavigationFolderFilterObject. doNavigateVideosBack calls it
    ''' after the folder lists are restored, so the filter runs against the restored list.
    ''' </summary>
    Private Sub doApplyNavigationVideoFolderFilterObject(ByRef vidnavObj As videonavigationObj)
        With vidnavObj.ezfp_videofolder_filters
            g_ezfp_videofolder_filters.ezfp_filter_emptyfolders = .ezfp_filter_emptyfolders
            g_ezfp_videofolder_filters.ezfp_filter_foldername = .ezfp_filter_foldername & ""
            g_ezfp_videofolder_filters.hasFilters = .hasFilters
            g_ezfp_videofolder_filters.originalCount = .originalCount
        End With

        If g_ezfp_videofolder_filters.hasFilters Then
            doFilterVideoFolders()
        End If
    End Sub

    ''' <summary>
    ''' Image counterpart of doUpdateNavigationVideoFolderFilterObject, snapshotting
    ''' g_ezfp_imagefolder_filters onto the newest image history entry.
    ''' </summary>
    Private Sub doUpdateNavigationFolderFilterObject()
        Dim ezfp_imagefolder_filtersObj As ezfp_imagefolder_filters = New ezfp_imagefolder_filters
        ezfp_imagefolder_filtersObj.ezfp_filter_emptyfolders = g_ezfp_imagefolder_filters.ezfp_filter_emptyfolders
        ezfp_imagefolder_filtersObj.ezfp_filter_foldername = (g_ezfp_imagefolder_filters.ezfp_filter_foldername & "")
        ezfp_imagefolder_filtersObj.hasFilters = g_ezfp_imagefolder_filters.hasFilters
        ezfp_imagefolder_filtersObj.originalCount = g_ezfp_imagefolder_filters.originalCount

        If imgnavigationObj.Count > 0 Then

            Dim imgnavObj As imagenavigationObj = imgnavigationObj.Item(imgnavigationObj.Count - 1)
            imgnavObj.ezfp_imagefolder_filters = ezfp_imagefolder_filtersObj
            imgnavigationObj.Item(imgnavigationObj.Count - 1) = imgnavObj

        End If
    End Sub

    ''' <summary>
    ''' Records the page number on the newest image history entry, so navigating back to it reopens
    ''' the same page. Does nothing on an empty history.
    ''' </summary>
    Private Sub doUpdateNavigationBackPage(ByVal page As Integer)
        If (imgnavigationObj.Count > 0) Then
            Dim imgnavObj As imagenavigationObj = imgnavigationObj.Item(imgnavigationObj.Count - 1)
            imgnavObj.page = page
            imgnavigationObj.Item(imgnavigationObj.Count - 1) = imgnavObj
        End If
    End Sub
    ''' <summary>
    ''' The page is written to currentinavData and to the newest history entry before the page event
    ''' is raised. This way, a later back step returns to the new page. loadmore and loadmoreType
    ''' are only passed through.
    ''' </summary>
    Public Sub doNavigateFolderPage(ByVal page As Integer, Optional ByVal loadmore As Boolean = False, Optional ByVal loadmoreType As Integer = 0)
        currentinavData.page = page
        doUpdateNavigationBackPage(page)
        ' The current view is appended to history only when the image history collection already
        ' has entries.
        If ezfp_ImageHistoryCollection.Count > 0 Then
            addNavImageFoldersToHistory(currentinavData)
        End If
        doRaiseImageFolderPageEvent(currentinavData.category, currentinavData.page, loadmore, loadmoreType)
    End Sub
    ''' <summary>
    ''' Video counterpart of doUpdateNavigationBackPage.
    ''' </summary>
    Private Sub doUpdateNavigationVideoBackPage(ByVal page As Integer)
        If (vidnavigationObj.Count > 0) Then
            Dim vidnavObj As videonavigationObj = vidnavigationObj.Item(vidnavigationObj.Count - 1)
            vidnavObj.page = page
            vidnavigationObj.Item(vidnavigationObj.Count - 1) = vidnavObj
        End If
    End Sub
    ''' <summary>
    ''' Tag category paging updates the newest history entry's page but, unlike
    ''' doNavigateFolderPage, leaves currentinavData unchanged. The category index and page go
    ''' straight to the history and the event.
    ''' </summary>
    Public Sub doNavigateImageTagPage(ByVal tagcategoryidx As Integer, ByVal page As Integer, Optional ByVal loadmore As Boolean = False, Optional ByVal loadmoreType As Integer = 0)

        doUpdateNavigationBackPage(page)
        If ezfp_ImageHistoryCollection.Count > 0 Then
            addNavImageTagCategoriesToHistory(tagcategoryidx, page)
        End If
        doRaiseImageTagCategoryPageEvent(tagcategoryidx, page, loadmore, loadmoreType)
    End Sub
    ''' <summary>
    ''' Video counterpart of doNavigateImageTagPage, using the video history collection and the
    ''' video tag event.
    ''' </summary>
    Public Sub doNavigateVideoTagPage(ByVal tagcategoryidx As Integer, ByVal page As Integer, Optional ByVal loadmore As Boolean = False, Optional ByVal loadmoreType As Integer = 0)

        doUpdateNavigationVideoBackPage(page)
        If ezfp_VideoHistoryCollection.Count > 0 Then
            addNavVideoTagCategoriesToHistory(tagcategoryidx, page)
        End If
        doRaiseVideoTagCategoryPageEvent(tagcategoryidx, page, loadmore, loadmoreType)
    End Sub
    ''' <summary>
    ''' Video counterpart of doNavigateFolderPage; it keeps currentvnavData.page and the newest
    ''' video history entry in step before raising the event.
    ''' </summary>
    Public Sub doNavigateVideoFolderPage(ByVal page As Integer, Optional ByVal loadmore As Boolean = False, Optional ByVal loadmoreType As Integer = 0)
        currentvnavData.page = page
        doUpdateNavigationVideoBackPage(page)
        If ezfp_VideoHistoryCollection.Count > 0 Then
            addNavVideoFoldersToHistory(currentvnavData)
        End If
        doRaiseVideoFolderPageEvent(currentvnavData.category, currentvnavData.page, loadmore, loadmoreType)
    End Sub
#End Region
#Region "HEADER BUTTON/RADIO CODE"

    ''' <summary>
    ''' Builds the header table cell for the back link. The sprite icon at offset 0 -80px is moved
    ''' to -16px -80px by the hover script pair from addEZFPHdrStyle, and moved back on leave. The
    ''' title and onclick attributes are written only when their strings are non-empty.
    ''' </summary>
    Private Function addBackNavHeaderLink(ByRef onclick As String, ByRef displayText As String, ByRef title As String, Optional ByVal notopmargin As Boolean = False) As String
        Dim link As String = ""

        link = link & "<td class=""ezfp-header-cell-space ezfp-hover ezfp-header-cell-addpad"" " & addEZFPHdrStyle("$('#backicon').css('background-position','-16px -80px');", "$('#backicon').css('background-position','0 -80px');") & " " & If(title.Length > 0, "title=""" & title & """", "") & " " & If(onclick.Length > 0, "onclick=""" & onclick & """", "") & ">"
        link = link & "<div style=""display:inline-block; position:relative;"">"
        link = link & "<span id=""backicon"" style=""display:inline-block; vertical-align:middle; margin-bottom:2px; width:16px; height:16px; background: url('../graphics/ezfp-controls.png') no-repeat 0 -80px;""></span>"
        ' For IEVersion below 9 the text span omits margin-top:2px.
        link = link & "<span style=""padding-left:9px;" & If(IEVersion < 9, "", "margin-top:2px;") & " display:inline-block; vertical-align:middle;"">" & displayText & "</span>"
        link = link & "</div>"
        link = link & "</td>"

        Return link
    End Function
    ''' <summary>
    ''' Builds a header cell with a clock glyph. A selected cell gets the selected classes and no
    ''' hover script. An unselected cell gets the hover class, extra padding and the script pair
    ''' that shifts #watchlatericon's background position. id and additionalClass are added only
    ''' when non-empty.
    ''' </summary>
    Private Function addHeaderNavWatchListLink(ByRef onclick As String, ByRef displayText As String, ByRef title As String, ByRef selected As Boolean, Optional ByVal notopmargin As Boolean = False, Optional ByVal id As String = "", Optional ByVal additionalClass As String = "") As String
        Dim link As String = ""
        Dim icon As String = ""

        link = link & "<td " & If(id.Length > 0, "id = """ & id & """", "") & " class=""" & If(additionalClass.Length > 0, additionalClass & " ", "") & "ezfp-header-cell-space " & If(selected, "ezfp-header-selected ezfpmenubar-selected", "ezfp-hover ezfp-header-cell-addpad") & """ " & If(selected, "", addEZFPHdrStyle("$('#watchlatericon').css('background-position','-16px -160px');", "$('#watchlatericon').css('background-position','0 -160px');")) & " " & If(title.Length > 0, "title=""" & title & """", "") & " " & If(onclick.Length > 0, "onclick=""" & onclick & """", "") & ">"
        link = link & "<div style=""display:inline-block; position:relative;"">"
        icon = "<span id=""watchlatericon"" class=""glyphicons glyphicons-clock"" style=""display:inline-block; vertical-align:middle; font-size:14px;""></span>"
        link = link & icon
        ' Selected cells and IEVersion below 9 both drop the 2px top margin.
        link = link & "<span style=""padding-left:7px;" & If(selected Or IEVersion < 9, "", "margin-top:2px;") & " display:inline-block; vertical-align:middle;"">" & displayText & "</span>"
        link = link & "</div>"
        link = link & "</td>"
        Return link
    End Function
    ''' <summary>
    ''' Uses the same layout as addHeaderNavWatchListLink but with a sprite icon in row -128px. The
    ''' selected state uses the column at -32px plus a 2px bottom margin; otherwise the column is 0.
    ''' noiconid leaves the icon without the favicon id, so the hover script's #favicon selector
    ''' does not match this span.
    ''' </summary>
    Private Function addHeaderNavFavoriteLink(ByRef onclick As String, ByRef displayText As String, ByRef title As String, ByRef selected As Boolean, Optional ByVal notopmargin As Boolean = False, Optional ByVal id As String = "", Optional ByVal additionalClass As String = "", Optional ByVal ismenu As Boolean = False, Optional ByVal noiconid As Boolean = False) As String
        Dim link As String = ""
        Dim icon As String = ""

        link = link & "<td " & If(id.Length > 0, "id = """ & id & """", "") & " class=""" & If(additionalClass.Length > 0, additionalClass & " ", "") & "ezfp-header-cell-space " & If(selected, "ezfp-header-selected ezfpmenubar-selected", "ezfp-hover ezfp-header-cell-addpad") & """ " & If(selected, "", addEZFPHdrStyle("$('#favicon').css('background-position','-16px -128px');", "$('#favicon').css('background-position','0 -128px');")) & " " & If(title.Length > 0, "title=""" & title & """", "") & " " & If(onclick.Length > 0, "onclick=""" & onclick & """", "") & ">"
        link = link & "<div style=""display:inline-block; position:relative;"">"
        icon = "<span " & If(noiconid, "", "id=""favicon""") & " style=""display:inline-block;" & If(selected, "margin-bottom:2px;", "") & " vertical-align:middle; width:16px; height:16px; background: url('../graphics/ezfp-controls.png') no-repeat " & If(selected, "-32px", "0") & " -128px;""></span>"
        link = link & icon
        link = link & "<span style=""padding-left:7px;" & If(selected Or IEVersion < 9, "", "margin-top:2px;") & " display:inline-block; vertical-align:middle;"">" & displayText & "</span>"
        link = link & "</div>"
        link = link & "</td>"
        Return link
    End Function
    ''' <summary>
    ''' Builds a drop-down style header cell with a down arrow after the text. The id argument is
    ''' overwritten with allvideosmenu before use, so every cell from this function gets that id. No
    ''' hover script is attached in either state.
    ''' </summary>
    Private Function addHeaderNavAllVideosLink(ByRef onclick As String, ByRef displayText As String, ByRef title As String, ByRef selected As Boolean, Optional ByVal notopmargin As Boolean = False, Optional ByVal id As String = "", Optional ByVal additionalClass As String = "") As String
        Dim link As String = ""
        id = "allvideosmenu"
        link = link & "<td " & If(id.Length > 0, "id = """ & id & """", "") & " class=""" & If(additionalClass.Length > 0, additionalClass & " ", "") & "ezfp-header-cell-space ezfpmenuheader " & If(selected, "ezfp-header-selected ezfpmenubar-selected", "ezfp-hover ezfp-header-cell-addpad") & """ " & If(selected, "", "") & " " & If(title.Length > 0, "title=""" & title & """", "") & " " & If(onclick.Length > 0, "onclick=""" & onclick & """", "") & ">"
        link = link & "<div style=""display:inline-block; position:relative;"">"
        link = link & "<span style=""" & If(selected Or IEVersion < 9, "", "margin-top:2px;") & " display:inline-block; vertical-align:middle;"">" & displayText & "<span class='smalldownarrow'>&#9660;</span></span>"
        link = link & "</div>"
        link = link & "</td>"
        Return link
    End Function
    ''' <summary>
    ''' Returns the home glyph span that addHeaderNavHomeLink places before its text.
    ''' </summary>
    Private Function addHeaderHomeIcon() As String
        Return "<span id=""homeicon"" class=""glyphicon glyphicon-home"" style=""margin-right:10px;""></span>"
    End Function
    ''' <summary>
    ''' Builds the home header cell. Selection and hover follow the same scheme as the other header
    ''' links, with the hover script moving #homeicon's background position.
    ''' </summary>
    Private Function addHeaderNavHomeLink(ByRef onclick As String, ByRef displayText As String, ByRef title As String, ByRef selected As Boolean, Optional ByVal notopmargin As Boolean = False, Optional ByVal id As String = "", Optional ByVal additionalClass As String = "") As String
        Dim link As String = ""

        link = link & "<td " & If(id.Length > 0, "id = """ & id & """", "") & " class=""" & If(additionalClass.Length > 0, additionalClass & " ", "") & "ezfp-header-cell-space " & If(selected, "ezfp-header-selected ezfpmenubar-selected", "ezfp-hover ezfp-header-cell-addpad") & """ " & If(selected, "", addEZFPHdrStyle("$('#homeicon').css('background-position','-16px -112px');", "$('#homeicon').css('background-position','0 -112px');")) & " " & If(title.Length > 0, "title=""" & title & """", "") & " " & If(onclick.Length > 0, "onclick=""" & onclick & """", "") & ">"
        link = link & "<div style=""display:inline-block;"">"
        link = link & addHeaderHomeIcon()
        link = link & "<span>" & displayText & "</span>"
        link = link & "</div>"
        link = link & "</td>"
        Return link
    End Function
    ''' <summary>
    ''' Builds the refresh cell, which starts hidden by display:none !important. Its left and right
    ''' borders use a color derived from the page header back color through calcHighlightBorder.
    ''' When disabled is set, the hover class, hover script, onclick and title are all left out, so
    ''' the cell shows the icon but does nothing.
    ''' </summary>
    Private Function addHeaderRefreshLink(ByRef onclick As String, ByRef title As String, Optional ByVal disabled As Boolean = False, Optional ByVal addRefreshSpan As Boolean = False) As String
        Dim contentBorderColor As String = ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageHdrBackcolor, Nothing, 10))
        Dim link As String = ""
        link = link & "<td id=""td-refresh-content"" style='display:none !important; position:relative; border-left: 2px solid " & contentBorderColor & "; border-right: 2px solid " & contentBorderColor & ";' class='ezfp-header-cell-space-refresh " & If(disabled, "", "ezfp-hover") & " ezfp-header-cell-addpad' " & If(disabled, "", addEZFPHdrStyle("$('#refresh-content').css('background-position','-16px -144px');", "$('#refresh-content').css('background-position','0 -144px');")) & " " & If(disabled, "", "onclick='" & onclick & "'") & ">"
        link = link & "<div id=""refresh-content"" "
        If Not disabled Then
            link = link & "title=""" & title & """ "
        End If
        link = link & "style=""margin-right:15px; margin-left:15px; width:16px; height:16px; background: url('../graphics/ezfp-controls.png') no-repeat 0 -144px;""> "
        link = link & "</div>"
        ' The optional refresh_span is added hidden and absolutely positioned in the cell's
        ' top-right corner.
        If addRefreshSpan Then
            link = link & "<span id='refresh_span' style='position:absolute; top:2px; right:4px; display:none;' class='hh2'></span>"
        End If
        link = link & "</td>"
        Return link
    End Function
#End Region
    ''' <summary>
    ''' Acts only when a selection is pending in selectImageTagByID. It scrolls that id's "_td"
    ''' element in WebBrowser2 into view if it is not already visible, then reselects the stored tag
    ''' category and position. Finally it clears the id, so later calls do nothing until a new id is
    ''' set.
    ''' </summary>
    Public Sub doHighlightLastSelectedImageTag()
        If selectImageTagByID.Trim.Length > 0 Then
            execJSScript(WebBrowser2, "var pElement = document.getElementById(""" & selectImageTagByID & "_td""); if (pElement != null){if (!isScrolledIntoView(pElement)){scrollElementIntoView('#" & selectImageTagByID & "_td', 100);}  }")
            doSelectImageTagCategory(g_ImageTagCategoryidx, currentImageTagPosition, False, False)
            selectImageTagByID = ""
        End If

    End Sub
    ''' <summary>
    ''' Video counterpart of doHighlightLastSelectedImageTag, working in WebBrowser1 with
    ''' selectVideoTagByID.
    ''' </summary>
    Public Sub doHighlightLastSelectedVideoTag()
        If selectVideoTagByID.Trim.Length > 0 Then
            execJSScript(WebBrowser1, "var pElement = document.getElementById(""" & selectVideoTagByID & "_td""); if (pElement != null){if (!isScrolledIntoView(pElement)){scrollElementIntoView('#" & selectVideoTagByID & "_td', 100);}  }")
            doSelectVideoTagCategory(g_VideoTagCategoryidx, currentVideoTagPosition, False, False)
            selectVideoTagByID = ""
        End If

    End Sub
    ''' <summary>
    ''' Walks selectedVideoFolderIDs from the last entry back to the first and re-highlights the
    ''' most recent one whose folder cell exists on the current page. The element id is built from
    ''' the folder path: EZFP_ROOT_FOLDER is removed, the result passes through addSlash and
    ''' stripCharacters, and "_td" is appended. Only that first match is scrolled to, toggled and
    ''' removed from the list. Any exception ends the method silently.
    ''' </summary>
    Public Sub doHighlightLastSelectedVideoFolder()
        Try
            Dim fid As String

            Dim idx As Integer = selectedVideoFolderIDs.Count
            Dim exists As Integer = 0
            For idx = selectedVideoFolderIDs.Count To 1 Step -1
                If idx <= selectedVideoFolderIDs.Count Then
                    fid = stripCharacters(addSlash(l_videoFolderInfo.totalFolders(CInt(selectedVideoFolderIDs(idx))).Replace(EZFP_ROOT_FOLDER, ""))) & "_td"
                    ' The page's doesFolderIDExist result is converted to an integer; a value
                    ' above zero means the cell is present.
                    exists = CInt(WebBrowser1.Document.InvokeScript("eval", New Object() {"doesFolderIDExist('" & fid & "');"}))
                    If exists > 0 Then
                        ' highlightingFolder is True only while the selection toggle runs.
                        highlightingFolder = True
                        execJSScript(WebBrowser1, "var pElement = document.getElementById(""" & fid & """); if (pElement != null){if (!isScrolledIntoView(pElement)){scrollElementIntoView('#" & fid & "', 100);}  }")
                        doToggleVideoFolderSelection(CInt(selectedVideoFolderIDs(idx)), fid)
                        selectedVideoFolderIDs.Remove(idx)
                        highlightingFolder = False
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Image counterpart of doHighlightLastSelectedVideoFolder. It also skips stored indexes that
    ''' are not below the current totalFolders count, so a folder list that has shrunk since the
    ''' selection is not indexed past its end.
    ''' </summary>
    Public Sub doHighlightLastSelectedImageFolder()
        Try
            Dim fid As String
            Dim idx As Integer = selectedImageFolderIDs.Count
            Dim exists As Integer = 0
            For idx = selectedImageFolderIDs.Count To 1 Step -1
                If idx <= selectedImageFolderIDs.Count AndAlso selectedImageFolderIDs(idx) < l_pictureFolderInfo.totalFolders.Count Then
                    fid = stripCharacters(addSlash(l_pictureFolderInfo.totalFolders(CInt(selectedImageFolderIDs(idx))).Replace(EZFP_ROOT_FOLDER, ""))) & "_td"
                    exists = CInt(WebBrowser2.Document.InvokeScript("eval", New Object() {"doesFolderIDExist('" & fid & "');"}))
                    If exists > 0 Then
                        highlightingFolder = True
                        execJSScript(WebBrowser2, "var pElement = document.getElementById(""" & fid & """); if (pElement != null){if (!isScrolledIntoView(pElement)){scrollElementIntoView('#" & fid & "', 100);}  }")
                        doToggleImageFolderSelection(CInt(selectedImageFolderIDs(idx)), fid)
                        selectedImageFolderIDs.Remove(idx)
                        highlightingFolder = False
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Returns the video browser to history entry idx. Entries after idx are removed so idx becomes
    ''' the newest; then its saved folder lists and filter are restored and the view is redisplayed.
    ''' cmd decides when filters are cleared: 1 clears them before the folder list is restored, 0
    ''' after it, and any other value does not clear them before the saved filter is applied.
    ''' </summary>
    Public Sub doNavigateVideosBack(ByVal idx As Integer, ByVal cmd As Integer)
        ' Current folder selections and the background count process are dropped first because
        ' they belong to the view being left.
        g_selectedVideoFolders.Clear()
        doStopFolderVideoCountBackgroundProcess()
        Dim vdata As videonavigationObj = New videonavigationObj
        vdata = vidnavigationObj.Item(idx)

        ' Removing from the end backwards keeps lower indexes stable. For example, with five
        ' entries and idx 2, indexes 4 and then 3 are removed, leaving 0 to 2.
        For i As Integer = vidnavigationObj.Count - 1 To idx + 1 Step -1
            vidnavigationObj.Remove(i)
        Next
        If cmd = 1 Then
            doClearVideoFolderFilters(0)
        End If
        l_videoFolderInfo.totalFolders.Clear()
        ' The live list is cleared and the saved entries are copied into it, rather than the saved
        ' list being assigned.
        cloneGenericList(vdata.totalFolders, l_videoFolderInfo.totalFolders)

        If cmd = 0 Then
            doClearVideoFolderFilters(0)
        End If
        l_videoFolderInfo.totalRootFolders.Clear()
        cloneGenericList(vdata.totalRootFolders, l_videoFolderInfo.totalRootFolders)

        ' Filters are applied after both folder lists are restored, so they act on the restored
        ' lists.
        doApplyNavigationVideoFolderFilterObject(vdata)

        ' A favorites entry is rebuilt through doShowVideoLibraryFolders from page 1 after the
        ' video data cache is cleared, instead of raising the page event with the saved page.
        If vdata.category.Equals(EZFP_FAVORITE_FOLDERS) And vdata.displayname = EZFP_FAVORITE_FOLDERS_STRING Then
            doClearNavigationVideoDataCache(True)
            currentvnavData.navigateback = True
            doShowVideoLibraryFolders(EZFP_FAVORITE_FOLDERS, "", 1, False, "", False)
        Else
            ' Any other entry becomes current again, is added back to the history as the newest
            ' entry, and its saved page is requested through the page event.
            currentvnavData.category = vdata.category
            currentvnavData.displayname = vdata.displayname
            addNavVideoFoldersToHistory(currentvnavData)
            currentvnavData.navigateback = True
            doRaiseVideoFolderPageEvent(vdata.category, vdata.page, False, 0)
        End If
        ' navigateback is set True just before the display call and reset here, so it stays True
        ' only across that call.
        currentvnavData.navigateback = False

    End Sub
    ''' <summary>
    ''' Image counterpart of doNavigateVideosBack. It also stops the category image count process
    ''' and treats the quick access view the same way as favorites.
    ''' </summary>
    Public Sub doNavigateImagesBack(ByVal idx As Integer, ByVal cmd As Integer)

        g_selectedImageFolders.Clear()

        doStopFolderImageCountBackgroundProcess()
        doStopCategoryImageCountBackgroundProcess()
        Dim idata As imagenavigationObj = New imagenavigationObj
        idata = imgnavigationObj.Item(idx)

        For i As Integer = imgnavigationObj.Count - 1 To idx + 1 Step -1
            imgnavigationObj.Remove(i)
        Next
        If cmd = 1 Then
            doClearImageFolderFilters(0)
        End If
        l_pictureFolderInfo.totalFolders.Clear()
        cloneGenericList(idata.totalFolders, l_pictureFolderInfo.totalFolders)

        If cmd = 0 Then
            doClearImageFolderFilters(0)
        End If
        l_pictureFolderInfo.totalRootFolders.Clear()
        cloneGenericList(idata.totalRootFolders, l_pictureFolderInfo.totalRootFolders)
        doApplyNavigationFolderFilterObject(idata)


        If idata.category.Equals(EZFP_FAVORITE_FOLDERS) And idata.displayname = EZFP_FAVORITE_FOLDERS_STRING Then
            doClearNavigationImageDataCache(True)
            currentinavData.navigateback = True
            doShowImageLibraryFolders(EZFP_FAVORITE_FOLDERS, "", 1, False, "", False)
        ElseIf idata.category.Equals(EZFP_QUICKACCESS_FOLDERS) And idata.displayname = EZFP_QUICKACCESS_FOLDERS_STRING Then
            doClearNavigationImageDataCache(True)
            currentinavData.navigateback = True
            doShowImageLibraryFolders(EZFP_QUICKACCESS_FOLDERS, "", 1, False, "", False)
        Else
            currentinavData.category = idata.category
            currentinavData.displayname = idata.displayname
            addNavImageFoldersToHistory(currentinavData)
            currentinavData.navigateback = True
            doRaiseImageFolderPageEvent(idata.category, idata.page, False, 0)
        End If
        currentinavData.navigateback = False

    End Sub
    ''' <summary>
    ''' Decides, from a folder and its direct subfolders, whether the folder counts as holding
    ''' several image folders. The result is True only when the final count is non-zero and no
    ''' branch marked the folder as a plain folder. Root folders, folders without subfolders, and
    ''' any exception while reading the directory all give False. A status message naming the folder
    ''' is shown first.
    ''' </summary>
    Private Function isFolderAMultiFolder(ByVal fpath As String, ByVal isrootfolder As Boolean) As Boolean

        Dim loopidx As Integer = 0
        Dim totalfolders As Integer = 0
        Dim ezfp_folder_list As List(Of String) = New List(Of String)
        Dim ezfp_subFolderArr As List(Of String) = New List(Of String)
        Dim ismultifolder As Boolean = False
        displayStatus("Loading " & fpath & "...", False, -1, False)


        Try
            loopidx = 1
            ezfp_folder_list.Add(fpath)


            If isrootfolder Then
                'skip because root folders cannot be considered multi-folders
                ismultifolder = True
            Else
                Select Case loopidx
                    Case 1
                        ' Only direct subfolders are listed; deeper levels are not examined.
                        ezfp_subFolderArr = System.IO.Directory.GetDirectories(ezfp_folder_list(0)).ToList

                        Select Case ezfp_subFolderArr.Count
                            Case 0
                                'if there are no subfolders then this should be a folder
                                'consider it as a folder
                                ismultifolder = True
                            ' With one subfolder, the result is True only when both the folder and
                            ' that subfolder have images. For example, a parent with images and a
                            ' subfolder without gives totalfolders 1, which is marked a plain
                            ' folder.
                            Case 1

                                If directoryHasImages(ezfp_folder_list(0)) Then
                                    totalfolders = totalfolders + 1
                                End If
                                'if first folder has images and second folder has images
                                'then that means that the first folder is a a multi-folder folder

                                If directoryHasImages(ezfp_subFolderArr(0)) Then
                                    Select Case totalfolders
                                        Case 0
                                            'consider it as a folder
                                            ismultifolder = True
                                        Case 1
                                            totalfolders = 2
                                        Case Else

                                    End Select
                                Else
                                    If totalfolders = 1 Then
                                        'consider it as a folder
                                        ismultifolder = True
                                    End If
                                End If
                            ' With two or more subfolders, counting stops once two subfolders with
                            ' images are found. Exactly one such subfolder leads to the parent
                            ' check below; zero or two lead to the other branch.
                            Case Is > 1
                                If fpath.Length > 0 Then
                                    For Each subfolder As String In ezfp_subFolderArr
                                        If directoryHasImages(subfolder) Then

                                            totalfolders = totalfolders + 1
                                            If totalfolders > 1 Then
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If

                                If totalfolders = 1 Then
                                    'if one folder has images then this can potentially
                                    'be a multi-folder folder. Check if the parent folder has images too
                                    For Each folder As String In ezfp_folder_list
                                        If directoryHasImages(folder) Then

                                            totalfolders = totalfolders + 1
                                            If totalfolders > 1 Then
                                                'to be considered a multi-folder the parent folder can have no images
                                                Exit For
                                            End If
                                        End If
                                    Next
                                    If totalfolders = 1 Then
                                        'if the parent folder has no images then show books/drawers/magazines
                                        'consider it as a folder
                                        ismultifolder = True

                                    Else
                                        'if the parent folder has images then do not show books/drawers/magazines
                                        totalfolders = totalfolders + ezfp_subFolderArr.Count
                                    End If

                                Else
                                    ' Here either zero or at least two subfolders had images. The
                                    ' parent adds 1 if it has images, then the subfolder count is
                                    ' added. For example, three image-less subfolders and an
                                    ' image-less parent give a total of 3, so the result is True.
                                    totalfolders = 0
                                    For Each folder As String In ezfp_folder_list
                                        If directoryHasImages(folder) Then

                                            totalfolders = totalfolders + 1
                                            If totalfolders > 1 Then
                                                Exit For
                                            End If
                                        End If
                                    Next
                                    totalfolders = totalfolders + ezfp_subFolderArr.Count
                                End If

                        End Select

                    Case Is > 1


                        totalfolders = totalfolders + loopidx
                End Select

            End If

        Catch ex As Exception
            ' A failure while listing or checking directories resets the count, which the check
            ' below turns into False.
            totalfolders = 0
        End Try

        ezfp_subFolderArr.Clear()
        ezfp_folder_list.Clear()
        ' A zero count always ends as a plain folder; this covers the one-subfolder case where
        ' neither folder has images.
        If totalfolders = 0 Then
            ismultifolder = True
        End If

        ' The flag is inverted on return: True means the folder was not marked as a plain folder.
        Return Not ismultifolder
    End Function
    ''' <summary>
    ''' Single entry point for changing the image tag count cache under myDataLock. cmd 0 copies the
    ''' current values into _g_imgTagCount as a new list; 1 adds an entry only when tagid is absent;
    ''' 2 replaces an existing entry only; 3 removes one; 4 clears all; other values do nothing.
    ''' Checking the key inside the lock keeps an add from failing on a duplicate key when two
    ''' callers race.
    ''' </summary>
    Private Sub doImageTagCountCommand(ByVal cmd As Integer, Optional ByRef _g_imgTagCount As List(Of ezfpTagCntParams) = Nothing, Optional ByVal tagid As String = "", Optional ByRef _ezfpTagCntParams As ezfpTagCntParams = Nothing)
        SyncLock myDataLock
            Select Case cmd
                Case 0
                    _g_imgTagCount = g_imgTagCount.Values.ToList
                Case 1
                    If Not g_imgTagCount.ContainsKey(tagid) Then
                        g_imgTagCount.Add(tagid, _ezfpTagCntParams)
                    End If
                Case 2
                    If g_imgTagCount.ContainsKey(tagid) Then
                        g_imgTagCount(tagid) = _ezfpTagCntParams
                    End If

                Case 3
                    If g_imgTagCount.ContainsKey(tagid) Then
                        g_imgTagCount.Remove(tagid)
                    End If
                Case 4
                    g_imgTagCount.Clear()
                Case Else
            End Select
        End SyncLock
    End Sub
    ''' <summary>
    ''' Reads a tag's entry from a tag count cache (g_imgTagCount or g_vidTagCount) under myDataLock.
    ''' </summary>
    Private Function getTagCountEntry(ByVal counts As Dictionary(Of String, ezfpTagCntParams), ByVal tagid As String, ByRef entry As ezfpTagCntParams) As Boolean
        ' Uses the same myDataLock as doImageTagCountCommand, so a lookup never runs during a
        ' change to the dictionary.
        SyncLock myDataLock
            Return counts.TryGetValue(tagid, entry)
        End SyncLock
    End Function
    ''' <summary>
    ''' Returns the image count for a tag and sets tcnt to its display text, first creating an entry
    ''' for an unseen tag. When isbackgroundprocess is True, the count is queried from the database
    ''' once per tag and stored. Otherwise only the cached text is read back, so before the
    ''' background pass has run the result is 0 and tcnt is the empty count.
    ''' </summary>
    Public Function doGetTagStatsForImages(ByVal tag As String, ByVal tagid As String, ByRef tcnt As String, ByRef thumb As String, Optional ByRef mediaSQL As String = "", Optional ByVal isbackgroundprocess As Boolean = False) As Integer
        Dim mcnt As Integer = 0
        Dim existingEntry As ezfpTagCntParams = Nothing
        ' The lookup and the add are separate lock sections, but command 1 re-checks the key, so
        ' an entry added in between is kept rather than duplicated.
        If Not getTagCountEntry(g_imgTagCount, tagid, existingEntry) Then
            Dim ezfp_imgtagscnt As New ezfpTagCntParams With {
                .tagid = tagid,
                .tag = tag,
                .thumb = thumb,
                .processed = False,
                .count = ""}
            doImageTagCountCommand(1, Nothing, tagid, ezfp_imgtagscnt)
        End If
        ' An entry already marked processed is not queried again; in that case this path returns 0
        ' and leaves tcnt as it was passed in.
        If isbackgroundprocess Then
            Dim ezfp_imgtagscnt1 As ezfpTagCntParams = Nothing
            If getTagCountEntry(g_imgTagCount, tagid, ezfp_imgtagscnt1) Then

                'get media count for tag

                If Not ezfp_imgtagscnt1.processed Then
                    Dim ezfp_imgtagSQL As New System.Text.StringBuilder
                    ezfp_imgtagSQL.Clear()
                    ' Matches rows whose keytags text contains the tag wrapped in double quotes.
                    ' The tag passes through escapeLikePattern, with '!' as the ESCAPE character,
                    ' and single quotes are doubled for the SQL literal. For example, the tag a'b
                    ' becomes '%"a''b"%'.
                    ezfp_imgtagSQL.Append(" ( keytags LIKE '%""" & Replace(escapeLikePattern(tag), "'", "''") & """%' ESCAPE '!' ) ")
                    'this call gets here because we are using the link from "Images by Tag" - this is the case for ALL TAGGED IMAGES.
                    'the count that is retrieved below is NOT DEPENDENT on whether user has 
                    'already visited a folder and navigated the file tag categories of a specific folder

                    Dim mcnt1 As Integer = 0
                    'this function should look for files that are their own file and that are in an event or multi-file folder
                    mcnt1 = getMediaCountByTag(1, ezfp_imgtagSQL, mediaSQL)

                    mcnt = mcnt1
                    ' With a comma group separator, 1234 gives "1,234 images", 1 gives "1 image"
                    ' and 0 gives "0 images"; only a count of exactly 1 drops the s.
                    tcnt = Format(mcnt1, "###,###,##0") & " image" & If(mcnt1 > 1 Or mcnt1 = 0, "s", "")
                    ezfp_imgtagscnt1.count = tcnt
                    ezfp_imgtagscnt1.processed = True
                    ' The updated entry, now marked processed, is written back through command 2,
                    ' which only replaces an entry that still exists.
                    doImageTagCountCommand(2, Nothing, tagid, ezfp_imgtagscnt1)
                End If

            End If
        Else
            'reads tag count from cache
            Dim cachedEntry As ezfpTagCntParams = Nothing
            ' A cached read takes the number from the text before the first space, so "1,234
            ' images" gives "1,234". An empty text or a failed conversion leaves the result at 0.
            If getTagCountEntry(g_imgTagCount, tagid, cachedEntry) Then
                tcnt = cachedEntry.count
                Try
                    If tcnt.Trim.Length > 0 Then
                        mcnt = CInt(Split(tcnt, " ")(0))
                    End If
                Catch ex As Exception

                End Try

            End If


        End If

        Return mcnt
    End Function


End Class

Imports System.ComponentModel
Imports System.Threading
Imports MediaInfoDotNet
Imports MyMediaViewer.frmMain.navObj
Imports MyMediaViewer.MediaDBContext
Imports ExpTreeLib
Imports System.Runtime.InteropServices
Imports System.Globalization


Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen


    Public Sub doMovieSavedSearch(ByVal opt As String, Optional page As Integer = 1)
        displayStatus("Loading " & IIf(opt = "{EZFPLASTVIDSEARCH}", "Last Search", opt) & "...")

        ' Movie Saved Searches have their own special parameters they expect to be set (defined in defaultParamArray)
        Dim ar(30) As Object
        Dim arctr As Integer
        For ctr As Integer = 0 To UBound(ar)
            ar(ctr) = Nothing
        Next

        Dim filterParams As String = ""
        Dim keywordfilterparams As String = ""
        Dim bFiltered As Boolean = False
        Dim searchRecs = From recset In db.searchcriteria Where _
                        recset.movie = "{EZFPSEARCHVIDS}" And _
                        recset.category = opt Order By recset.ID
        arctr = 0
        ' Rows are read in ID order. Values before the SSPARAMS row are joined with no separator
        ' into the SQL text. Later values fill ar(1), ar(2) and so on in turn, and every value
        ' after the KEYWORDS row joins a comma list. For example, "SELECT ... WHERE ", "x = ?",
        ' SSPARAMS, "5", KEYWORDS, "cat", "dog" gives ar(0) = "SELECT ... WHERE x = ?", ar(1) =
        ' "5" and keywords "cat,dog".
        For Each filter As searchcriteria In searchRecs
            Select Case filter.value1
                Case "SSPARAMS"
                    ' video search doesn't require any of the parameters to be set
                    ar(0) = filterParams
                    arctr = 1
                Case "KEYWORDS"
                    bFiltered = True
                Case Else
                    If bFiltered Then
                        ' video search doesn't require any of the parameters to be set, so either we should be directly appending the value OR we should be writing to the filterparams
                        If keywordfilterparams.Length > 0 Then
                            keywordfilterparams &= ","
                        End If
                        keywordfilterparams &= filter.value1
                    Else
                        If arctr > 0 Then
                            ar(arctr) = filter.value1
                            ' ar has slots 0 to 30, so at most 30 parameter values fit after
                            ' SSPARAMS; one more raises IndexOutOfRangeException.
                            arctr += 1
                        Else
                            filterParams &= filter.value1
                        End If
                    End If
            End Select

        Next

        ' Without an SSPARAMS row nothing is cleared or loaded; only the status text is reset.
        If arctr > 0 Then

            EZFPCurrentMediaInfo_Videos.Clear()

            ' set global search quicklabel for future tool tip reference
            g_MovieSavedSearch = opt
            ' set search settings id
            g_VideoSearchSettingsID = 0

            ' do keyword search in subquery if required
            If bFiltered Then
                Call hasKeywordData(keywordfilterparams, False, 0)
            End If

            ' Add random/shuffle structural sort if it exists
            updateVideosSQLOrderBy(ar(0))

            bAddToSearchHistory = True
            tblMovies = getVideosBySQLMain(ar(0), ar(1), ar(2), ar(3), ar(4), ar(5), ar(6), ar(7),
                                               ar(8), ar(9), ar(10), ar(11), ar(12), ar(13), ar(14), ar(15),
                                               ar(16), ar(17), ar(18), ar(19), ar(20), ar(21), ar(22), ar(23),
                                               ar(24), ar(25), ar(26), ar(27), ar(28), ar(29), ar(30))

            gVideoFiltered = True

            ' load data and empty global table
            loadMovies()
            tblMovies = Nothing
            ar = Nothing
            doVideoSearchPostEvent()

            ' populate last search settings
            g_VideoSearchSettingsID = getSearchSettingsID("{EZFPSEARCHVIDS}", opt)
            If g_VideoSearchSettingsID > 0 Then
                PopulateVideoSaveSearchSettings(g_VideoSearchSettingsID)
            End If

            doGenerateVideoPage("", page)
        End If
        displayStatus()
    End Sub

    Public Sub updateVideosSQLOrderBy(ByRef sql As String)
        ' update order by if ORDER BY exists ; otherwise, we've selected a
        ' saved search and don't want to overwrite any sort params they may
        ' have listed
        If IsNothing(sql) OrElse InStr(sql.ToLower(CultureInfo.InvariantCulture), "order by") <= 0 Then
            Return
        End If
        ' InStr is 1-based, so this keeps the text before the first "order by" in any letter case.
        ' For example, "SELECT * FROM m ORDER BY title" becomes "SELECT * FROM m " followed by the
        ' current sort params, and sql is ByRef so the caller sees the new text.
        sql = Mid(sql, 1, InStr(sql.ToString.ToLower(CultureInfo.InvariantCulture), "order by") - 1) & getVideoSortParams()
    End Sub

    ' this is used in the router to load the saved search indirectly
    ' it takes the saved seach sql and totals it, gets the page count, then
    ' passes the page count, the sql statement and the params back to the 
    ' generatePage method
    Public Sub loadPictureSavedSearch(ByRef totalCount As Integer, skipint As Integer, takeint As Integer, ByVal opt As String)
        ' Picture Saved Searches have their own special parameters they expect to be set (defined in defaultParamArray)
        If skipint = 0 Then
            displayStatus("Loading " & IIf(opt = "{EZFPLASTPICSEARCH}", "Last Search", opt) & "...")
        End If
        Dim ar(30) As Object
        Dim arctr As Integer
        Dim filterParams As String = ""
        Dim keywordfilterparams As String = ""
        Dim bFiltered As Boolean = False

        filterpics = ""

        Dim searchRecs = From recset In db.searchcriteria Where _
                        recset.movie = "{EZFPSEARCHPICS}" And _
                        recset.category = opt Order By recset.ID
        For ctr As Integer = 0 To UBound(ar)
            ar(ctr) = Nothing
        Next
        arctr = 0
        ' Same row layout as the video saved search: SQL text before SSPARAMS, positional
        ' parameters after it, keywords after KEYWORDS.
        For Each filter As searchcriteria In searchRecs
            Select Case filter.value1
                Case "SSPARAMS"
                    ar(0) = filterParams
                    arctr = 1
                Case "KEYWORDS"
                    bFiltered = True
                Case Else
                    If bFiltered Then
                        If keywordfilterparams.Length > 0 Then
                            keywordfilterparams &= ","
                        End If
                        keywordfilterparams &= filter.value1
                    Else
                        If arctr > 0 Then
                            ar(arctr) = filter.value1
                            arctr += 1
                        Else
                            filterParams &= filter.value1
                        End If
                    End If
            End Select

        Next

        If arctr > 0 Then

            ' set global search quicklabel for future tool tip reference
            g_PictureSavedSearch = opt
            ' set search settings id
            g_ImageSearchSettingsID = 0
            ' clear quick filters unless this is slideshow related (in which our parameter overrides this)
            If bSlideShowOn = False Then
                doClearImageFilters(0)
            End If


            ' do keyword search in subquery if required
            If bFiltered Then
                Call hasKeywordData(keywordfilterparams, False, 1)
            End If

            ' Replace changes every " WHERE " with spaces on both sides, including any in
            ' subqueries, and inserts the quick filter text verbatim before the existing
            ' condition. SQL without that exact spacing gets no quick filter.
            ar(0) = Replace(ar(0), " WHERE ", " WHERE " & g_QuickImagefilter & " ")

            tblPictures = getImagesBySQLMain(totalCount, skipint, takeint, ar(0), ar(1), ar(2), ar(3), ar(4), ar(5), ar(6),
                                           ar(7), ar(8), ar(9), ar(10), ar(11), ar(12), ar(13), ar(14), ar(15), ar(16),
                                           ar(17), ar(18), ar(19), ar(20), ar(21), ar(22), ar(23), ar(24), ar(25), ar(26),
                                           ar(27), ar(28), ar(29), ar(30))

            ar = Nothing

            ' populate last search settings
            g_ImageSearchSettingsID = getSearchSettingsID("{EZFPSEARCHPICS}", opt)
            If g_ImageSearchSettingsID > 0 Then
                PopulateImageSaveSearchSettings(g_ImageSearchSettingsID)
            End If

        End If
        displayStatus()
    End Sub
    Public Sub doPictureSavedSearch(ByVal opt As String)
        g_PictureSavedSearch = opt

        ' reset image count
        totalPictureCount = 0

        ' reset images page
        brefreshPicsPage = True

        ' run database navigation
        ezfpImageNavigationData.key = 5
        tmrNavImages.Enabled = True

    End Sub

    ' sets the clipsview param option (clipsview or grid) and refreshes the page (same as playlist) 
    ' - determines the source for doClipsViewOptions
    Public Sub doClipsViewOptions(opt As Integer)
        ' only view modes 1 and 2 are valid
        If opt < 1 OrElse opt > 2 Then
            Return
        End If
        ' value has not changed, so return
        If Not clipsPageView <> opt Then
            Return
        End If

        clipsPageView = opt
        setConfigValueByParam("clipspageview", clipsPageView)
        doRaiseVideoClipsPageEvent()
    End Sub
    ' sets the playlistview param option (list or grid) and refreshes the page - determines the source for doPlaylistViewOptions
    Public Sub doPlaylistViewOptions(opt As Integer)

        ' Values other than 1, 2 and 3 are ignored.
        Select Case opt
            Case 1, 2
                ' value has not changed, so return
                If playlistPageView = opt Then
                    Return
                End If
                playlistPageView = opt
                setConfigValueByParam("playlistpageview", playlistPageView)
                doRaiseVideoPlaylistPageEvent(currentplaylist)
            ' Option 3 flips the sort direction instead of the view and always refreshes. The
            ' Boolean is stored as text, e.g. "position:True".
            Case 3
                g_videoplaylistsort.asc = Not g_videoplaylistsort.asc
                setConfigValueByParam("videoplaylistsort", "position:" & g_videoplaylistsort.asc)
                doRaiseVideoPlaylistPageEvent(currentplaylist)
        End Select
    End Sub

    Public Sub doMediaOptions(ByVal opt As String)
        ' Matching is case-insensitive and unknown options do nothing. Each case flips the
        ' checkbox on the settings form rather than changing a stored value directly.
        Select Case LCase(opt)
            Case "showvideocategorycounts"
                ' delegate to the settings form
                frmSettings.chkShowVideoCategoryCounts.Checked = Not frmSettings.chkShowVideoCategoryCounts.Checked
            Case "showvideofoldercounts"
                frmSettings.chkShowVideoFolderCounts.Checked = Not frmSettings.chkShowVideoFolderCounts.Checked
            Case "showimagecategorycounts"
                frmSettings.chkShowImageCategoryCounts.Checked = Not frmSettings.chkShowImageCategoryCounts.Checked
            Case "showimagefoldercounts"
                frmSettings.chkShowImageFolderCounts.Checked = Not frmSettings.chkShowImageFolderCounts.Checked
            Case "useproperfoldernames"
                frmSettings.chkProperCaseFolderNames.Checked = Not frmSettings.chkProperCaseFolderNames.Checked
        End Select
    End Sub

    Private Sub doToggleDetailFieldSelect(ByRef wb As WebBrowser)
        ' The quotes are part of the value because the selector is pasted straight into $(...) in
        ' the script.
        Dim sSelector As String = "'#detail-fields-select'"
        Dim sArrow As String = "'#ezfp-detail-arrow'"

        ' grid mode (3) uses the grid-fields-select ID; media type 0 is video
        If (mediaType = mediaTypes.movies AndAlso videoPageView = 3) OrElse _
            (mediaType <> mediaTypes.movies AndAlso imagePageView = 3) Then
            sSelector = "'#grid-fields-select'"
            sArrow = "'#ezfp-grid-arrow'"
        End If

        ' wb must hold an EZFP_Webbrowser; any other WebBrowser fails this conversion with
        ' InvalidCastException.
        Dim ezfpwb As EZFP_Webbrowser = wb
        ' Showing the chooser points the arrow up at top 1px; hiding it points the arrow down at
        ' top 2px.
        Dim sScript As String = "if ($(" & sSelector & ").is(':hidden')){$(" & sSelector & ").show('fast'); $(" & sArrow & ").removeClass('glyphicon-triangle-bottom').addClass('glyphicon-triangle-top').css('top','1px');}else{$(" & sSelector & ").hide('fast'); $(" & sArrow & ").removeClass('glyphicon-triangle-top').addClass('glyphicon-triangle-bottom').css('top','2px');}"
        execJSScript(ezfpwb, sScript)

        wb = ezfpwb
    End Sub

End Class

' Pulls metadata for the current media item from the TMDb web API and applies it locally,
' alongside a few form event handlers. doImportTMDbData builds one request URL, parses the JSON
' reply, and assembles description text, a set of tags and a cast dictionary, according to digit
' flags in idxs. It hands the cast to doAddCastToTagCategories, which files each person under an
' actor or actress tag category, downloads a profile image and links it to the video as media art.
' A poster can become the thumbnail or media art. A US certification is written to the movies
' table and pushed into every open browser view. With isbackgroundprocess set, dialogs, status
' text and form controls are left alone.
Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports System.Environment
Imports Ionic.Zip
Imports System.Net
Imports System.Runtime.InteropServices.ComTypes
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Security
Imports System.Security.Permissions
Imports HtmlAgilityPack
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class frmMediaInfo
    Inherits EZFPManagedContainer

#Region "Lib_Gecko"
#End Region

#Region "Properties"
#Region "TMDb Variables"
#End Region

#End Region

#Region "TMDb"
    ''' <summary>
    ''' idxs is a comma list of digit flags, tested with Contains: 0 sets description and title, 1
    ''' adds genre and keyword tags, 2 adds cast tags and cast categories, 3 sets the poster as
    ''' thumbnail, and 4 adds the poster as media art. Because Contains is a plain substring test,
    ''' any occurrence of a digit enables its step. Nothing runs unless both idxs and TMDB_ID are
    ''' non-empty after trimming. The closing UI reset still runs in the foreground even when
    ''' nothing was imported.
    ''' </summary>
    Public Sub doImportTMDbData(idxs As String, Optional isbackgroundprocess As Boolean = False, Optional saveCurrentThumbnailAsMediaArt As Boolean = False) 'save current media frame as thumbnail, otherwise it uses the poster image
        idxs = idxs.Trim
        TMDB_ID = TMDB_ID.Trim

        Dim metadataSaved As Boolean = False

        If idxs.Length > 0 And TMDB_ID.Length > 0 Then
            ' The wait status is shown only for interactive imports and is cleared by
            ' displayStatus() after the import.
            If Not isbackgroundprocess Then frmMain.displayStatus(EZFP_PLEASE_WAIT)
            Try
                'import selected metadata
                Dim img_base_url As String = doGetTMDBImageBaseURL()
                Dim strbr As String = ""
                Dim sstrbr As String = ""
                ' Set when the embedded browser is showing a TV episode page. The request then
                ' targets that episode, and the air date and poster handling change.
                Dim isep As Boolean = False

                'build url
                If idxs.EndsWith(",") Then idxs = idxs.Substring(0, idxs.Length - 1)
                Select Case TMDB_TYPE
                    Case 1
                        strbr = TMDB_MOVIE_API_URL
                    Case 2
                        strbr = TMDB_TV_API_URL
                        'check if contentid is a tvepisode
                        Try
                            If Not isbackgroundprocess Then
                                If Not IsNothing(wbTMDb.Document) Then
                                    Dim url As String = wbTMDb.Document.Url.AbsoluteUri.ToString.Trim
                                    If url.Contains("/season/") And url.Contains("/episode/") Then
                                        ' Trace for a page path
                                        ' ".../tv/1234/season/2/episode/5/cast": sstrbr becomes
                                        ' "/season/2/episode/5/cast" and ep becomes "5/cast", then
                                        ' "5". sstrbr is cut to "/season/2/episode/" and "5" is
                                        ' appended, giving "/season/2/episode/5".
                                        sstrbr = url.Substring(url.IndexOf("/season/"))
                                        Dim ep As String = sstrbr.Substring(sstrbr.IndexOf("/episode/") + 9)
                                        sstrbr = sstrbr.Substring(0, sstrbr.IndexOf("/episode/") + 9)
                                        If ep.Contains("/") Then ep = ep.Substring(0, ep.IndexOf("/"))
                                        sstrbr &= ep
                                        isep = True
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                End Select
                ' Movie example with ID 550: TMDB_MOVIE_API_URL & "550?" & key &
                ' "&append_to_response=keywords,credits,release_dates&language=" & language. A TV
                ' episode puts the season/episode suffix between the ID and "?". Only movies
                ' request release_dates, so the MPAA step below finds nothing for TV.
                strbr &= TMDB_ID & If(isep, sstrbr & "?", "?") & TMDB_API_KEY & "&append_to_response=keywords,credits" & If(TMDB_TYPE = 1, ",release_dates", "") & "&language=" & EZFP_TMDB_LANGUAGE

                Try
                    Dim hwRequest As HttpWebRequest = HttpWebRequest.Create(strbr)
                    hwRequest.UserAgent = EZFPUserAgent
                    hwRequest.Method = "GET"
                    Using sreader As New StreamReader(hwRequest.GetResponse.GetResponseStream)
                        Dim resp As String = sreader.ReadToEnd()
                        sreader.Close()
                        hwRequest.GetResponse.Close()

                        ' A malformed reply throws here, outside the inner Try. The outer handler
                        ' then shows "Error retrieving data" when running interactively.
                        Dim jtoken = JObject.Parse(resp)
                        Dim _jobj = JsonConvert.DeserializeObject(Of JObject)(resp)

                        Dim content As String = ""
                        Dim new_title As String = ""
                        Dim new_credits As String = ""
                        Dim new_tags As New Dictionary(Of String, String)
                        Dim new_tag As String = ""
                        Dim release_date As String = ""
                        Dim new_thumbnail As String = ""
                        Dim new_cast_list As New Dictionary(Of String, TMDB_People)
                        ' Any exception after parsing is swallowed silently. metadataSaved stays
                        ' False, so no "Import complete" message appears, but steps that already
                        ' ran (description, title, tags) are not undone.
                        Try
                            Select Case TMDB_TYPE
                                Case 1
                                    ' Movies take original_title and release_date. TV shows take
                                    ' name and either air_date (episode) or first_air_date (show).
                                    new_title = _jobj.GetValue("original_title").ToString
                                    content &= "Title: " & new_title & vbNewLine & vbNewLine
                                    content &= "Release date: " & _jobj.GetValue("release_date").ToString & vbNewLine
                                    release_date = _jobj.GetValue("release_date").ToString
                                Case 2
                                    new_title = _jobj.GetValue("name").ToString
                                    content &= "Title: " & new_title & vbNewLine & vbNewLine
                                    If isep Then
                                        content &= "Air date: " & _jobj.GetValue("air_date").ToString & vbNewLine
                                        release_date = _jobj.GetValue("air_date").ToString
                                    Else
                                        content &= "First air date: " & _jobj.GetValue("first_air_date").ToString & vbNewLine
                                        release_date = _jobj.GetValue("first_air_date").ToString
                                    End If
                            End Select
                            content &= vbNewLine & "Overview: " & _jobj.GetValue("overview").ToString & vbNewLine & vbNewLine
                            ' The poster is taken only for shows and movies. For an episode
                            ' new_thumbnail stays empty, so flags 3 and 4 do nothing.
                            If Not isep Then new_thumbnail = img_base_url & "original" & _jobj.GetValue("poster_path").ToString
                            'add new tags
                            'YEAR OF RELEASE
                            If release_date.Length > 0 Then
                                ' Only the year is kept for the tag, e.g. "2010-07-16" becomes
                                ' "2010". A date without "-" is used whole.
                                If release_date.Contains("-") Then release_date = release_date.Substring(0, release_date.IndexOf("-"))
                                new_tag = formatTag(release_date)
                                If Not new_tags.ContainsKey(new_tag) Then new_tags.Add(new_tag, new_tag)
                            End If

                            'CREATED BY
                            new_credits = ""
                            ' Newtonsoft's GetValue returns Nothing for an absent key, so
                            ' responses without created_by skip this block. Each creator is listed
                            ' in the text and always tagged, whatever idxs holds.
                            If Not IsNothing(_jobj.GetValue("created_by")) Then
                                For i As Integer = 0 To _jobj.GetValue("created_by").Count - 1
                                    new_credits &= _jobj.GetValue("created_by")(i)("name").ToString & vbNewLine
                                    new_tag = formatTag(_jobj.GetValue("created_by")(i)("name").ToString)
                                    If Not new_tags.ContainsKey(new_tag) Then new_tags.Add(new_tag, new_tag)
                                Next
                            End If
                            If new_credits.Length > 0 Then content &= "Created by: " & vbNewLine & new_credits & vbNewLine

                            'GENRES
                            If idxs.Contains("1") Then
                                If Not IsNothing(_jobj.GetValue("genres")) Then
                                    For i As Integer = 0 To _jobj.GetValue("genres").Count - 1
                                        new_tag = formatTag(_jobj.GetValue("genres")(i)("name").ToString)
                                        If Not new_tags.ContainsKey(new_tag) Then new_tags.Add(new_tag, new_tag)
                                    Next
                                End If
                                ' Keywords are read only from keywords.results. Genres and
                                ' keywords are merged into the same de-duplicated tag dictionary,
                                ' keyed by the formatted tag.
                                If Not IsNothing(_jobj.GetValue("keywords")) AndAlso Not IsNothing(_jobj.GetValue("keywords")("results")) Then
                                    For i As Integer = 0 To _jobj.GetValue("keywords")("results").Count - 1
                                        new_tag = formatTag(_jobj.GetValue("keywords")("results")(i)("name").ToString)
                                        If Not new_tags.ContainsKey(new_tag) Then new_tags.Add(new_tag, new_tag)
                                    Next
                                End If
                            End If

                            new_credits = ""
                            If Not IsNothing(_jobj.GetValue("credits")) Then
                                If Not IsNothing(_jobj.GetValue("credits")("cast")) Then
                                    ' Every cast member goes into the description text. Tags and
                                    ' TMDB_People entries are created only when flag 2 is present.
                                    For i As Integer = 0 To _jobj.GetValue("credits")("cast").Count - 1
                                        new_credits &= _jobj.GetValue("credits")("cast")(i)("name").ToString & " - " & _jobj.GetValue("credits")("cast")(i)("character").ToString & vbNewLine
                                        If idxs.Contains("2") Then
                                            Dim person_name As String = _jobj.GetValue("credits")("cast")(i)("name").ToString
                                            'add cast to tags
                                            new_tag = formatTag(person_name)

                                            If Not new_tags.ContainsKey(new_tag) Then new_tags.Add(new_tag, new_tag)
                                            ' Each person is parsed in their own Try, so a bad
                                            ' gender or missing field drops only that person,
                                            ' after their tag has already been added.
                                            Try
                                                Dim person As New TMDB_People(person_name)
                                                person.character = _jobj.GetValue("credits")("cast")(i)("character").ToString
                                                With person
                                                    ' An empty gender becomes 0, which is treated as
                                                    ' unknown downstream; any other value goes through
                                                    ' CInt.
                                                    .gender = If(_jobj.GetValue("credits")("cast")(i)("gender").ToString = "", 0, CInt(_jobj.GetValue("credits")("cast")(i)("gender").ToString))
                                                    .id = _jobj.GetValue("credits")("cast")(i)("id").ToString
                                                    .img = _jobj.GetValue("credits")("cast")(i)("profile_path").ToString
                                                    ' Keys are id & UDELIM & name, so a person listed
                                                    ' both in cast and in guest_stars is kept once, with
                                                    ' the first character name seen.
                                                    If Not new_cast_list.ContainsKey(person.id & UDELIM & person.fullname) Then new_cast_list.Add(person.id & UDELIM & person.fullname, person)
                                                End With
                                            Catch ex As Exception
                                            End Try
                                        End If

                                    Next
                                End If
                                ' guest_stars is handled exactly like cast. It is added to the
                                ' same text block and the same dictionary.
                                If Not IsNothing(_jobj.GetValue("credits")("guest_stars")) Then
                                    For i As Integer = 0 To _jobj.GetValue("credits")("guest_stars").Count - 1
                                        new_credits &= _jobj.GetValue("credits")("guest_stars")(i)("name").ToString & " - " & _jobj.GetValue("credits")("guest_stars")(i)("character").ToString & vbNewLine
                                        If idxs.Contains("2") Then
                                            Dim person_name As String = _jobj.GetValue("credits")("guest_stars")(i)("name").ToString
                                            'add cast to tags
                                            new_tag = formatTag(person_name)

                                            If Not new_tags.ContainsKey(new_tag) Then new_tags.Add(new_tag, new_tag)
                                            Try
                                                Dim person As New TMDB_People(person_name)
                                                person.character = _jobj.GetValue("credits")("guest_stars")(i)("character").ToString
                                                With person
                                                    .gender = If(_jobj.GetValue("credits")("guest_stars")(i)("gender").ToString = "", 0, CInt(_jobj.GetValue("credits")("guest_stars")(i)("gender").ToString))
                                                    .id = _jobj.GetValue("credits")("guest_stars")(i)("id").ToString
                                                    .img = _jobj.GetValue("credits")("guest_stars")(i)("profile_path").ToString
                                                    If Not new_cast_list.ContainsKey(person.id & UDELIM & person.fullname) Then new_cast_list.Add(person.id & UDELIM & person.fullname, person)
                                                End With
                                            Catch ex As Exception
                                            End Try
                                        End If

                                    Next
                                End If
                            End If
                            If new_credits.Length > 0 Then content &= "Cast: " & vbNewLine & new_credits & vbNewLine

                            new_credits = ""
                            ' Crew is only listed in the text as "name - job". It never produces
                            ' tags.
                            If Not IsNothing(_jobj.GetValue("credits")) AndAlso Not IsNothing(_jobj.GetValue("credits")("crew")) Then
                                For i As Integer = 0 To _jobj.GetValue("credits")("crew").Count - 1
                                    new_credits &= _jobj.GetValue("credits")("crew")(i)("name").ToString & " - " & _jobj.GetValue("credits")("crew")(i)("job").ToString & vbNewLine
                                Next
                            End If
                            If new_credits.Length > 0 Then content &= "Credits: " & vbNewLine & new_credits & vbNewLine

                            ' The trim removes the trailing blank lines left by the last section
                            ' appended.
                            content = content.Trim

                            'add description
                            If idxs.Contains("0") Then
                                If content.Length > 0 Then
                                    If Not isbackgroundprocess Then
                                        txtDescription.Text = content
                                    End If
                                    setMediaDescription(content, currentContentType, currentContentInfo, currentContentID, True, False)
                                End If
                                'add title
                                If new_title.Length > 0 Then
                                    If Not isbackgroundprocess Then
                                        ' Interactively the title goes through doReTitleFile, and
                                        ' only when txtTitle is enabled. In background mode
                                        ' doSetMediaTitle is used instead.
                                        If txtTitle.Enabled Then doReTitleFile(new_title)
                                    Else
                                        doSetMediaTitle(new_title)
                                    End If
                                End If
                            End If

                            'Get People Details
                            doAddCastToTagCategories(new_cast_list, isbackgroundprocess)
                            'add all new tags
                            If new_tags.Count > 0 Then Me.addTagsToMovie(new_tags, False)

                            'add new thumblail image
                            new_thumbnail = new_thumbnail.Trim
                            If (idxs.Contains("3") Or idxs.Contains("4")) And new_thumbnail.Length > 0 Then
                                ' A fixed temp file is deleted before download, so the File.Exists
                                ' check below only succeeds if this download wrote it.
                                Dim strprm As String = LocalAppDataTempFolder & "\poster.jpg"
                                KillFiles(strprm)
                                downloadfile(new_thumbnail, strprm, "", "", "poster", True, isbackgroundprocess)
                                If File.Exists(strprm) Then
                                    If idxs.Contains("3") Then updateMediaThumbnail(strprm, True)
                                    If idxs.Contains("4") Then insertImageAsMediaArt(currentContentID, strprm, 3, True, Not isbackgroundprocess, False, "", "", "", "", "", False, True)
                                End If
                            End If

                            'Get MPAA
                            Dim mpaa As String = ""
                            ' The search takes the first non-empty certification in the first "US"
                            ' entry that has one. The inner Exit For ends the date loop, and the
                            ' check on mpaa ends the country loop.
                            If Not IsNothing(_jobj.GetValue("release_dates")) AndAlso Not IsNothing(_jobj.GetValue("release_dates")("results")) Then
                                For i As Integer = 0 To _jobj.GetValue("release_dates")("results").Count - 1
                                    If _jobj.GetValue("release_dates")("results")(i)("iso_3166_1").ToString.Equals("US") Then
                                        For ii As Integer = 0 To _jobj.GetValue("release_dates")("results")(i)("release_dates").Count - 1
                                            If _jobj.GetValue("release_dates")("results")(i)("release_dates")(ii)("certification").ToString <> "" Then
                                                mpaa = _jobj.GetValue("release_dates")("results")(i)("release_dates")(ii)("certification").ToString : Exit For
                                            End If
                                        Next
                                    End If
                                    If mpaa.Length > 0 Then Exit For
                                Next
                            End If
                            'update mpaa
                            If mpaa.Length > 0 Then
                                'update movies table
                                ExecSQL("UPDATE movies SET mpaa = {0} WHERE ID = {1}", mpaa, currentContentID)

                                ' JsonConvert.ToString turns the rating into a double-quoted,
                                ' escaped JavaScript string literal, e.g. PG-13 becomes "PG-13"
                                ' with quotes. It is concatenated into each jQuery call below.
                                Dim mpaaLiteral As String = JsonConvert.ToString(mpaa)

                                'update main window
                                With frmMain
                                    ' The rating is pushed into each main-window element whose id
                                    ' combines a prefix and the content ID. The light-box element
                                    ' is updated only while that view is showing.
                                    execJSScript(.WebBrowser1, "$(""#mpaa_" & currentContentID & """).text(" & mpaaLiteral & ").addClass(""mpaa"");")
                                    execJSScript(.WebBrowser1, "$(""#mpaa_d" & currentContentID & """).text(" & mpaaLiteral & ").addClass(""mpaa"");")
                                    execJSScript(.WebBrowser1, "$(""#mpaa_g" & currentContentID & """).text(" & mpaaLiteral & ").addClass(""mpaa"");")
                                    If .isShowingVideoLightBox Then execJSScript(.WebBrowser1, "$(""#mpaa_lb" & currentContentID & """).text(" & mpaaLiteral & ").addClass(""mpaa"");")
                                End With
                                'update main window movie ratings
                                frmMain.doGetMovieRatings(currentContentID, If(isbackgroundprocess, 1, 2), "#ffffff", True)
                                'update mediainfo window
                                If Not isbackgroundprocess AndAlso Visible Then
                                    execJSScript(Me.wbMediaInfoMainDetails, "$(""#mpaa_m" & currentContentID & """).text(" & mpaaLiteral & ").addClass(""mpaa"");")
                                    ' The cached details HTML is cleared before doBuildInfoPage,
                                    ' so the page is rebuilt with the new rating rather than
                                    ' reused.
                                    _MediaInfoParameters._MediaInfoDetails.displayHTML.Clear()
                                    doBuildInfoPage(currentContentID, False, False, "", False, _MediaInfoParameters._MediaInfoDetails)
                                End If
                                ' The player's details pane is updated only when it is visible and
                                ' showing this same item.
                                If frmEmbeddedWMP.Visible AndAlso EZFPGlobalMovieID = currentContentID Then execJSScript(frmEmbeddedWMP.wbMovieDetails, "$(""#mpaa_p" & currentContentID & """).text(" & mpaaLiteral & ").addClass(""mpaa"");")
                            End If

                            metadataSaved = True
                        Catch ex As Exception
                        End Try
                    End Using
                Catch ex As Exception
                    If Not isbackgroundprocess Then frmEZFPMessageBox.showEZFPMsgBox("Error retrieving data", MsgBoxStyle.Critical)
                End Try
            Catch ex As Exception
            End Try
        End If

        ' The UI restore runs whenever the import was interactive, including when the inputs were
        ' empty or the request failed. It re-enables the form, refreshes visible details and
        ' clears the wait status.
        If Not isbackgroundprocess Then
            Me.Enabled = True
            If Me.Visible Then doInitMediaInfoMainDetails()
            frmMain.displayStatus()
            If metadataSaved Then frmEZFPMessageBox.showEZFPMsgBox("Import complete", MsgBoxStyle.Information)
        End If
    End Sub
    ''' <summary>
    ''' Forwards to frmMain.doGetMovieRatings with the same arguments.
    ''' </summary>
    Public Sub doGetMovieRatings(_id As Integer, src As Integer, Optional _color As String = "#ffffff", Optional bypassStatus As Boolean = False)
        frmMain.doGetMovieRatings(_id, src, _color, bypassStatus)
    End Sub
    Public Sub updateMyThumbnailImage(ByRef img As String)
    End Sub
    ''' <summary>
    ''' Scans searchCrit entries, whose second item is a tag category, and strips any assignment
    ''' prefix with doParseAssignmentAndTagCategory. It then compares the name case-insensitively
    ''' with "actors" and "actresses". The flags are only ever set to True, so callers must pass
    ''' them in as False.
    ''' </summary>
    Private Sub checkActorActressTagCategories(ByRef hasActorCategory As Boolean, ByRef hasActressCategory As Boolean)
        If Not IsNothing(searchCrit) Then
            For i As Integer = 0 To searchCrit.Count - 1
                Dim tagCategory As String = CStr(searchCrit.Item(i).Item(1))
                Dim newAssignment As String = ""
                doParseAssignmentAndTagCategory(newAssignment, tagCategory)
                Select Case LCase(tagCategory)
                    Case "actors"
                        hasActorCategory = True
                    Case "actresses"
                        hasActressCategory = True
                End Select
            Next
        End If
    End Sub
    ''' <summary>
    ''' Every person is filed under the single category from getAdultPerformerTagCategory. A tag
    ''' image is downloaded only when the tag has none yet. updateTagInformation runs once, at the
    ''' end, and only if a tag value was actually added.
    ''' </summary>
    Private Sub doAddAdultCastToTagCategories(ByRef _cast As Dictionary(Of String, TMDB_People), Optional bypassUpdateUI As Boolean = False)
        If Not IsNothing(_cast) AndAlso _cast.Count > 0 Then
            Dim newTagCategoryAdded As Boolean = False
            Dim tagCategory As String = getAdultPerformerTagCategory()
            For Each person In _cast.Values
                Try
                    ' An unknown gender (0) is treated as 1 here, whereas doAddCastToTagCategories
                    ' treats it as 2. Values other than 1 or 2 are skipped.
                    If person.gender = 0 Then person.gender = 1
                    If person.gender = 1 Or person.gender = 2 Then 'specified gender only
                        Dim newtag As String = person.fullname
                        newtag = formatTag(newtag)
                        If addNewTagValueToCategory(newtag, tagCategory, True, True) Then newTagCategoryAdded = True
                        If getTagImageFilename(tagCategory, newtag).Length = 0 Then
                            Dim img_path As String = person.img.Trim
                            If img_path.Length > 0 Then
                                'download image
                                Dim img As String = LocalAppDataTempFolder & "\timg.jpg"
                                KillFiles(img)
                                ' downloadfile returns the path it wrote to, so img is reassigned.
                                ' The image is registered only if that file exists.
                                img = downloadfile(img_path, img, "", "", newtag, True, bypassUpdateUI)
                                If File.Exists(img) Then
                                    frmSettings.doAddNewTagImage(tagCategory, newtag, img)
                                End If
                            End If
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next
            If newTagCategoryAdded Then updateTagInformation(True)
        End If
    End Sub
    ''' <summary>
    ''' The Actors and Actresses presets are imported first if either category is missing. Each
    ''' person is then placed in an existing category for their tag, or else in one chosen by
    ''' gender. A w500 profile image is downloaded and registered as the tag image, and that image
    ''' is linked as media art to the current item or to each selected video.
    ''' </summary>
    Private Sub doAddCastToTagCategories(ByRef _cast As Dictionary(Of String, TMDB_People), Optional bypassUpdateUI As Boolean = False)
        If Not IsNothing(_cast) AndAlso _cast.Count > 0 Then
            Dim tmdb_base_url As String = doGetTMDBImageBaseURL()
            Dim hasActorCategory As Boolean = getActorCategory() <> ""
            Dim hasActressCategory As Boolean = getActressCategory() <> ""
            If Not hasActorCategory Then frmSettings.doImportTagPreset("Actors", True, False, False, False, "", False)
            If Not hasActressCategory Then frmSettings.doImportTagPreset("Actresses", True, False, False, False, "", False)
            ' After a preset import both categories are looked up again. On a single-line If, the
            ' statement after ":" belongs to the If as well, so both lookups run only in this
            ' case.
            If Not hasActorCategory Or Not hasActressCategory Then hasActorCategory = getActorCategory() <> "" : hasActressCategory = getActressCategory() <> ""
            If hasActorCategory Or hasActressCategory Then
                Dim newTagCategoryAdded As Boolean = False
                For Each person In _cast.Values
                    ' An unknown gender (0) defaults to 2, so that person lands in the actor
                    ' category.
                    If person.gender = 0 Then person.gender = 2
                    If person.gender = 1 Or person.gender = 2 Then 'specified gender only
                        Dim newtag As String = person.fullname
                        newtag = formatTag(newtag)
                        ' A tag already filed under some category keeps that category. Only tags
                        ' with no category are added to the actor (gender 2) or actress (gender 1)
                        ' category.
                        Dim tagCategory As String = getTagCategoryFromTag(newtag).Trim
                        If tagCategory.Length = 0 Then
                            tagCategory = If(person.gender = 2, getActorCategory(), getActressCategory())
                            If addNewTagValueToCategory(newtag, tagCategory, True, True) Then newTagCategoryAdded = True
                        End If
                        If tagCategory.Length > 0 Then
                            Dim newtagimg As String = ""
                            If newtagimg.Length = 0 Then
                                Dim img_path As String = person.img.Trim
                                If img_path.Length > 0 Then
                                    'download image
                                    img_path = tmdb_base_url & "w500" & img_path
                                    Dim img As String = LocalAppDataTempFolder & "\timg.jpg"
                                    KillFiles(img)
                                    img = downloadfile(img_path, img, "", "", newtag, True, bypassUpdateUI)
                                    ' doAddNewTagImage returns the stored image file name. The
                                    ' full path is rebuilt below as tag image
                                    ' folder\category\name.
                                    Dim newImg As String = frmSettings.doAddNewTagImage(tagCategory, newtag, img)
                                    If newImg.Length > 0 Then newtagimg = newImg
                                End If
                            End If
                            ' Media art is linked only for a valid video item. A non-empty
                            ' currentContentInfo targets the current item. Otherwise each entry of
                            ' g_videoSelectedParams receives the same tag image and character
                            ' name.
                            If frmMain.isValidVideoItem() AndAlso newtagimg.Length > 0 Then
                                newtagimg = LocalAppTagImageFolder & "\" & tagCategory & "\" & newtagimg
                                If File.Exists(newtagimg) Then
                                    If currentContentInfo <> "" Then
                                        insertTagImageAsMediaArt(currentContentID, tagCategory, newtag, person.character, isCastForVideoClip())
                                    ElseIf g_videoSelectedParams.Count > 0 Then
                                        For iii = 0 To g_videoSelectedParams.Count - 1
                                            insertTagImageAsMediaArt(g_videoSelectedParams(g_videoSelectedParams.Keys(iii)).ID, tagCategory, newtag, person.character, False)
                                        Next
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                ' The tag list is refreshed once after the loop, and only if a new tag value was
                ' added.
                If newTagCategoryAdded Then updateTagInformation(True)
            End If
        End If
    End Sub
#End Region

#Region "IMDB/Trakt.tv"
#End Region

#Region "Add Tag"
    Private Sub cbClearAllCast_Click(sender As System.Object, e As System.EventArgs) Handles cbClearAllCast.Click
        doClearCast()
    End Sub

    Private Sub cbAddNewCast_Click(sender As System.Object, e As System.EventArgs) Handles cbAddNewCast.Click
        ' Clicking the add button and pressing Enter in either text box all use
        ' doAddNewTagToMedia. Cast names and plain tags therefore take the same path.
        doAddNewTagToMedia(txtAddNewCast.Text)
    End Sub

    Private Sub txtAddNewCast_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtAddNewCast.KeyUp
        If e.KeyCode = Keys.Enter Then
            doAddNewTagToMedia(txtAddNewCast.Text)
        End If
    End Sub

    Private Sub txtAddNewTag_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtAddNewTag.KeyUp
        If e.KeyCode = Keys.Enter Then
            doAddNewTagToMedia(txtAddNewTag.Text)
        End If
    End Sub

    Private Sub cbAddNewTag_Click(sender As System.Object, e As System.EventArgs) Handles cbAddNewTag.Click
        doAddNewTagToMedia(txtAddNewTag.Text)
    End Sub

    Private Sub cbClearAllTags_Click(sender As System.Object, e As System.EventArgs) Handles cbClearAllTags.Click
        doClearKeywords()
    End Sub
#End Region

#Region "Movie Details"
    ''' <summary>
    ''' The toggle acts only while lblShowOverview is visible. It passes 2 when that label is
    ''' checked and 1 otherwise.
    ''' </summary>
    Private Sub btnShowTagCategories_Click(sender As System.Object, e As System.EventArgs) Handles btnShowTagCategories.Click
        If lblShowOverview.Visible Then
            If lblShowOverview.IsChecked Then doToggleDetailsInfo(2) Else doToggleDetailsInfo(1)
        End If
    End Sub
#End Region

#Region "Browsers"
    Private Sub setTMDBImportPanelWidth(Optional forceSize As Boolean = False)
        ' The Static flag keeps its value across calls on this form instance. The width is set
        ' once, unless forceSize is passed.
        Static TMDBPanelWidthSet As Boolean
        If Not TMDBPanelWidthSet Or forceSize Then
            TMDBPanelWidthSet = True
            ' The splitter is placed 350 pixels from the right edge, e.g. width 1000 gives a
            ' SplitterDistance of 650. Widths of 350 or less leave the splitter unchanged.
            If (splitTMDbMainPanel.Width - 350) > 0 Then splitTMDbMainPanel.SplitterDistance = splitTMDbMainPanel.Width - 350
        End If
    End Sub

#End Region

End Class

' Computes and caches media counts for folders and tags, filters the video and image folder lists
' by name and emptiness, and queues folder-page generation. Folder counts live in g_vidFolderCount
' and g_imgFolderCount, keyed by the id that determineFolderParams derives from a path. In this
' code those caches are filled only when the stats methods run as a background process; foreground
' calls just read them. Tag counts live in g_vidTagCount, and all writes to it go through
' doVideoTagCountCommand under myDataLock. A tag entry is first added as an unprocessed
' placeholder and is later given a formatted count. The filter routines start the background
' folder counting, wait for it to finish, and then replace the folder lists that the pages are
' built from.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Security.Permissions
Imports System.Runtime.InteropServices
Imports Ionic.Zip
Imports System.Text
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Threading
Imports MadMilkman.Ini
Imports HtmlAgilityPack
Imports ExpTreeLib
Imports System.Management
Imports Microsoft.WindowsAPICodePack
Imports System.Data.Entity.Validation
Imports System.Dynamic
Imports Newtonsoft.Json.Linq
Imports Microsoft.Win32
Imports WMPLib
Imports AxWMPLib
Imports Shell32
Imports System.Data.SqlServerCe
Imports System.Data.Common
Imports System.Security.Cryptography
Imports System.Data.Entity
Imports System.Net.Mail
Imports Ionic.Zip.ZipFile
Imports System.Drawing.Drawing2D

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' Single entry point for changes to g_vidTagCount, serialised by myDataLock. cmd 0 copies
    ''' every cached entry into _g_vidTagCount as a new list. cmd 1 adds _ezfpTagCntParams under
    ''' tagid only if the key is absent. cmd 2 replaces the entry only if it is present. cmd 3
    ''' removes tagid, and cmd 4 clears the cache. Any other cmd value does nothing, and the
    ''' ContainsKey checks keep add and update from throwing on a duplicate or missing key.
    ''' </summary>
    Private Sub doVideoTagCountCommand(ByVal cmd As Integer, Optional ByRef _g_vidTagCount As List(Of ezfpTagCntParams) = Nothing, Optional ByVal tagid As String = "", Optional ByRef _ezfpTagCntParams As ezfpTagCntParams = Nothing)
        SyncLock myDataLock
            Select Case cmd
                Case 0 'list
                    ' ToList hands the caller a snapshot, so it can be enumerated outside the lock
                    ' while other threads keep changing the dictionary.
                    _g_vidTagCount = g_vidTagCount.Values.ToList()
                Case 1 'add
                    If Not g_vidTagCount.ContainsKey(tagid) Then
                        g_vidTagCount.Add(tagid, _ezfpTagCntParams)
                    End If
                Case 2 'update
                    If g_vidTagCount.ContainsKey(tagid) Then
                        g_vidTagCount.Item(tagid) = _ezfpTagCntParams
                    End If
                Case 3 'remove
                    If g_vidTagCount.ContainsKey(tagid) Then
                        g_vidTagCount.Remove(tagid)
                    End If
                Case 4 'clear
                    g_vidTagCount.Clear()
            End Select
        End SyncLock
    End Sub

    ''' <summary>
    ''' Works in two modes, and both first make sure a cache entry exists for tagid. With
    ''' isbackgroundprocess False it only reads: the cached count text goes to tcnt and its leading
    ''' number is returned. With isbackgroundprocess True it runs the database count for an
    ''' unprocessed tag and stores the formatted text back in the cache.
    ''' </summary>
    Public Function doGetTagStatsForVideos(ByVal tag As String, ByVal tagid As String, ByRef tcnt As String, ByRef thumb As String, Optional ByRef mediaSQL As String = "", Optional isbackgroundprocess As Boolean = False) As Integer
        Dim retVal As Integer = 0
        Dim cachedEntry As ezfpTagCntParams = Nothing
        ' The first time tagid is seen, an unprocessed placeholder with an empty count is
        ' registered. The add command skips it if another thread added the key between this check
        ' and taking the lock.
        If Not getTagCountEntry(g_vidTagCount, tagid, cachedEntry) Then
            Dim _ezfpTagCntParams As ezfpTagCntParams = Nothing
            _ezfpTagCntParams.tagid = tagid
            _ezfpTagCntParams.tag = tag
            _ezfpTagCntParams.thumb = thumb
            _ezfpTagCntParams.processed = False
            _ezfpTagCntParams.count = ""
            doVideoTagCountCommand(1, Nothing, tagid, _ezfpTagCntParams)
        End If
        ' Returns whatever the cache holds. An entry that is not yet processed has count "", so
        ' tcnt becomes "" and 0 is returned.
        If Not isbackgroundprocess Then 'get count
            If getTagCountEntry(g_vidTagCount, tagid, cachedEntry) Then
                tcnt = cachedEntry.count
                Try
                    If tcnt.Trim().Length > 0 Then
                        ' The text before the first space is converted implicitly, so "12 videos"
                        ' gives 12. A conversion failure is swallowed and the result stays 0.
                        retVal = Split(tcnt, " ")(0)
                    End If
                Catch ex As Exception

                End Try
            End If
        Else 'load count
            If getTagCountEntry(g_vidTagCount, tagid, cachedEntry) Then
                Dim _ezfpTagCntParams = cachedEntry
                ' Processed entries are skipped, so each tag is counted in the database at most
                ' once until its entry is removed or the cache is cleared.
                If Not _ezfpTagCntParams.processed Then
                    Dim sql As New StringBuilder
                    sql.Clear()
                    ' Matches the tag as a double-quoted token inside keytags. The tag goes
                    ' through escapeLikePattern, paired with the ESCAPE '!' clause. Single quotes
                    ' are doubled so the tag cannot close the SQL string literal.
                    sql.Append(" ( keytags LIKE '%""" & Replace(escapeLikePattern(tag), "'", "''") & """%' ESCAPE '!' ) ")
                    Dim tcount As Integer = getMediaCountByTag(0, sql, mediaSQL)
                    retVal = tcount
                    ' Pluralises every count except 1: 0 gives "0 videos", 1 gives "1 video", and
                    ' 1500 gives "1,500 videos" with the current culture's group separator.
                    tcnt = Format(tcount, "###,###,##0") & " video" & (If(tcount > 1 Or tcount = 0, "s", ""))

                    _ezfpTagCntParams.count = tcnt
                    _ezfpTagCntParams.processed = True
                    ' The update command stores the new count only if the entry is still in the
                    ' cache, for example if it was not removed in the meantime.
                    doVideoTagCountCommand(2, Nothing, tagid, _ezfpTagCntParams)
                End If
            End If
        End If
        ' In background mode the result is the fresh database count, or 0 when the entry was
        ' already processed.
        Return retVal
    End Function

    '//Returns whether category stats (ie. item count for folder category) was accurately retrieved
    Public Function doGetFolderStatsForVideos(ByRef result As String, ByRef ln As String, ByRef fcntid As String, ByRef fcount As String, ByRef vidfolderid As String, ByRef isrootfolder As Boolean, ByRef ismultifolder As Boolean, ByRef hasDefaultFolderThumb As Boolean, ByRef thumb As String, ByRef imgThumb As String, ByRef category As String, ByRef bNoVideos As Boolean, defaultFolderThumb As String, Optional bypassDisplayUpdate As Boolean = False, Optional ByVal isbackgroundprocess As Boolean = False, Optional ByRef alreadyexists As Boolean = False) As Boolean
        ' Returns True on a cache hit or a successful background count. A foreground call for an
        ' uncached folder returns False and leaves fcount and bNoVideos as the caller passed them.
        Dim bGetFolderStatsIsSuccessful As Boolean = False
        ' Derives the root-folder flag, the folder id and the cache key fcntid from the path in
        ' result. fcntid is the key the rest of the method looks up in g_vidFolderCount.
        determineFolderParams(result, isrootfolder, vidfolderid, fcntid)

        If Not g_vidFolderCount.ContainsKey(fcntid) Then
            Try
                If isbackgroundprocess Then
                    Dim fName As String = gvCategory
                    ' Favourite and quick-access folders are not real categories, so the category
                    ' used for counting is worked out from the folder path instead.
                    If fName.Equals(EZFP_FAVORITE_FOLDERS) Or fName.Equals(EZFP_QUICKACCESS_FOLDERS) Then
                        fName = doGetCategoryFromMediaPath(result, 0)
                    End If

                    fcount = getVideoFolderCount(fName, result, isrootfolder, ismultifolder)

                    Dim _ezfpFolderCntParams As ezfpFolderCntParams = Nothing
                    ' The stored id is the folder id with "_cnt" appended, while the dictionary
                    ' key is fcntid.
                    _ezfpFolderCntParams.id = vidfolderid & "_cnt"
                    _ezfpFolderCntParams.count = fcount
                    _ezfpFolderCntParams.isMultiFolder = ismultifolder
                    _ezfpFolderCntParams.isRootFolder = isrootfolder
                    _ezfpFolderCntParams.path = result
                    ' Checked again just before adding, so a key added meanwhile does not make Add
                    ' throw. Without this check, that exception would land in the Catch and the
                    ' method would report failure.
                    If Not g_vidFolderCount.ContainsKey(fcntid) Then
                        g_vidFolderCount.Add(fcntid, _ezfpFolderCntParams)
                    End If

                    bNoVideos = Not doesFolderHaveSubFoldersForMedia(fcount)
                    bGetFolderStatsIsSuccessful = True
                Else
                    bGetFolderStatsIsSuccessful = False
                End If
            Catch ex As Exception

            End Try
        Else
            ' On a cache hit, the cached path replaces result and the cached count and
            ' multi-folder flag are restored. isrootfolder keeps the value that
            ' determineFolderParams gave.
            alreadyexists = True
            bGetFolderStatsIsSuccessful = True
            fcount = g_vidFolderCount(fcntid).count
            result = g_vidFolderCount(fcntid).path
            ismultifolder = g_vidFolderCount(fcntid).isMultiFolder
            bNoVideos = Not doesFolderHaveSubFoldersForMedia(fcount)
        End If

        ' Runs on every path, failures included. The path gets a trailing slash and ln becomes its
        ' stripped form. The thumbnail outputs are reset to no thumbnail and the empty-folder
        ' image before determineVideoFolderThumbnail sets the final values.
        result = addSlash(result)
        hasDefaultFolderThumb = False
        ln = stripCharacters(result)
        thumb = ""
        imgThumb = "../graphics/empty-folder.png"
        determineVideoFolderThumbnail(thumb, imgThumb, hasDefaultFolderThumb, result, category, bNoVideos, ln, isbackgroundprocess, defaultFolderThumb, bypassDisplayUpdate, alreadyexists)

        Return bGetFolderStatsIsSuccessful
    End Function

    ''' <summary>
    ''' Image counterpart of doGetFolderStatsForVideos, with the same cache and return rules, backed
    ''' by g_imgFolderCount. getImageFolderCount receives an empty category and counts image files
    ''' without reference to any category.
    ''' </summary>
    Public Function doGetFolderStatsForImages(ByRef result As String, ByRef ln As String, ByRef fcntid As String, ByRef fcount As String, ByRef imgfolderid As String, ByRef isrootfolder As Boolean, ByRef ismultifolder As Boolean, ByRef hasDefaultFolderThumb As Boolean, ByRef thumb As String, ByRef imgThumb As String, ByRef category As String, ByRef bNoImages As Boolean, defaultFolderThumb As String, Optional bypassDisplayUpdate As Boolean = False, Optional isbackgroundprocess As Boolean = False, Optional ByRef alreadyexists As Boolean = False) As Boolean
        Dim bGetFolderStatsIsSuccessful As Boolean = False
        determineFolderParams(result, isrootfolder, imgfolderid, fcntid)
        If Not g_imgFolderCount.ContainsKey(fcntid) Then
            Try
                If isbackgroundprocess Then
                    fcount = getImageFolderCount("", result, isrootfolder, ismultifolder)

                    Dim _ezfpFolderCntParams As ezfpFolderCntParams = Nothing
                    _ezfpFolderCntParams.id = imgfolderid & "_cnt"
                    _ezfpFolderCntParams.count = fcount
                    _ezfpFolderCntParams.isMultiFolder = ismultifolder
                    _ezfpFolderCntParams.isRootFolder = isrootfolder
                    _ezfpFolderCntParams.path = result
                    If Not g_imgFolderCount.ContainsKey(fcntid) Then
                        g_imgFolderCount.Add(fcntid, _ezfpFolderCntParams)
                    End If

                    bNoImages = Not doesFolderHaveSubFoldersForMedia(fcount)
                    bGetFolderStatsIsSuccessful = True
                Else
                    bGetFolderStatsIsSuccessful = False
                End If
            Catch ex As Exception

            End Try
        Else
            alreadyexists = True
            bGetFolderStatsIsSuccessful = True
            fcount = g_imgFolderCount(fcntid).count
            result = g_imgFolderCount(fcntid).path
            ismultifolder = g_imgFolderCount(fcntid).isMultiFolder
            bNoImages = Not doesFolderHaveSubFoldersForMedia(fcount)
        End If

        ' As in the video version, the thumbnail step runs even when the stats could not be
        ' obtained.
        result = addSlash(result)
        hasDefaultFolderThumb = False
        ln = stripCharacters(result)
        thumb = ""
        imgThumb = "../graphics/empty-folder.png"
        determineImageFolderThumbnail(thumb, imgThumb, hasDefaultFolderThumb, result, category, bNoImages, ln, isbackgroundprocess, defaultFolderThumb, bypassDisplayUpdate, alreadyexists)

        Return bGetFolderStatsIsSuccessful
    End Function

    ''' <summary>
    ''' True when the formatted count names at least one item. "" and any text starting with "0 "
    ''' give False, so "0 videos" and "0 images" mean no media, while "3 videos" or "2 folders" give
    ''' True.
    ''' </summary>
    Private Function doesFolderHaveSubFoldersForMedia(fcount As String) As Boolean '//Determines whether folder has sub-folders with media or not
        If fcount = "" Or fcount.StartsWith("0 ") Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Builds the display text for one folder from two numbers: the video files directly in it, and
    ''' its sub-directories unless it is a root folder. ismultifolder is only ever set to True here,
    ''' so a caller that passes False keeps False for a single-level folder. An exception thrown
    ''' before the text is built returns "".
    ''' </summary>
    Private Function getVideoFolderCount(ByVal category As String, ByVal result As String, Optional ByVal isrootfolder As Boolean = False, Optional ByRef ismultifolder As Boolean = True, Optional backgroundprocess As Boolean = False) As String
        Dim folderCount As String = ""
        Try
            Dim folder As String = result.Replace(EZFP_ROOT_FOLDER, "")
            Dim catid As Integer = getCategoryIdByName(category, 0)
            ' Counts only the folder's top level and passes along the category id resolved from
            ' the category name.
            Dim filecount As Integer = getFolderVideoCount(folder, catid, SearchOption.TopDirectoryOnly, True)
            Dim subfoldercount As Integer = 0
            If Not isrootfolder Then
                subfoldercount = getFolderDirectoryCount(folder)
            End If

            ' Cases, traced: 0 files and 0 sub-folders give "0 videos"; 0 files and 1 sub-folder
            ' give "1 folder". 5 files and no sub-folders give "5 videos". 5 files and 2
            ' sub-folders give "3 folders", because the folder's own files count as one more
            ' folder and the video count is dropped.
            If filecount = 0 Then
                If subfoldercount = 0 Then
                    folderCount = "0 videos"
                Else
                    ismultifolder = True
                    folderCount = Format(subfoldercount, "###,###,##0") & " folder" & (If(subfoldercount > 1, "s", ""))
                End If
            Else
                folderCount = Format(filecount, "###,###,##0") & " video" & (If(filecount > 1, "s", ""))
                If subfoldercount <> 0 Then
                    ismultifolder = True
                    subfoldercount = subfoldercount + 1 '//include current folder as its own
                    folderCount = Format(subfoldercount, "###,###,##0") & " folder" & (If(subfoldercount > 1, "s", ""))
                End If
            End If
        Catch ex As Exception

        End Try

        Return folderCount
    End Function

    ''' <summary>
    ''' Same rules and text forms as getVideoFolderCount, but counting image files with no category
    ''' involved. For example, 0 files and 0 sub-folders give "0 images", and 7 files with 1
    ''' sub-folder give "2 folders".
    ''' </summary>
    Private Function getImageFolderCount(ByVal category As String, ByVal result As String, Optional ByVal isrootfolder As Boolean = False, Optional ByRef ismultifolder As Boolean = True, Optional backgroundprocess As Boolean = False) As String
        Dim folderCount As String = ""
        Try
            Dim filecount As Integer = getFolderImageCount(result.Replace(EZFP_ROOT_FOLDER, ""), SearchOption.TopDirectoryOnly)
            Dim subfoldercount As Integer = 0
            If Not isrootfolder Then
                subfoldercount = getFolderDirectoryCount(result.Replace(EZFP_ROOT_FOLDER, ""))
            End If

            If filecount = 0 Then
                If subfoldercount = 0 Then
                    folderCount = "0 images"
                Else
                    ismultifolder = True
                    folderCount = Format(subfoldercount, "###,###,##0") & " folder" & (If(subfoldercount > 1, "s", ""))
                End If
            Else
                folderCount = Format(filecount, "###,###,##0") & " image" & (If(filecount > 1, "s", ""))
                If subfoldercount <> 0 Then
                    ismultifolder = True
                    subfoldercount = subfoldercount + 1 '//include current folder as its own
                    folderCount = Format(subfoldercount, "###,###,##0") & " folder" & (If(subfoldercount > 1, "s", ""))
                End If
            End If
        Catch ex As Exception

        End Try

        Return folderCount
    End Function

    ''' <summary>
    ''' Rebuilds l_videoFolderInfo.totalFolders so it holds only the folders that pass the name
    ''' filter and, when enabled, the empty-folder filter, in their original order. The list is
    ''' replaced in place, so a later call starts from the already filtered list. The form stays
    ''' disabled while this runs.
    ''' </summary>
    Private Sub doFilterVideoFolders()
        Dim category As String = gvCategory
        Dim isrootfolder As Boolean = False

        Dim folderCount As String = ""
        Dim vidfolderid As String = ""
        Dim fcntid As String = ""
        Dim result As String

        Dim pageId As Integer = 0
        Dim pageFolders As New List(Of String)
        Dim colRow As Integer = 0
        Dim folderIndex As Integer = 0

        Dim pageDisplaySettings = doGetWebpageDisplaySettings(pageDisplaySettingsKey.video_folders)
        Dim getMaxPageItems = pageDisplaySettings.layoutColumns * pageDisplaySettings.layoutRows
        Me.Enabled = False
        ' The empty-folder test reads counts from g_vidFolderCount, so background counting is
        ' started first. The UI thread then pumps messages until areFolderVideoCountsRunning
        ' reports that it has finished.
        If g_ezfp_videofolder_filters.ezfp_filter_emptyfolders Then

            doStartFolderVideoCountBackgroundProcess()

            While areFolderVideoCountsRunning(False)
                DoEvents(False)
            End While
        End If

        For Each result In l_videoFolderInfo.totalFolders
            Dim folderName As String = result
            colRow = colRow + 1
            Dim bdisplayfolder As Boolean = True


            ' Per-folder defaults: a folder that is missing from the count cache is treated as "0
            ' videos".
            folderCount = "0 videos"
            vidfolderid = ""
            fcntid = ""
            isrootfolder = False

            determineFolderParams(result, isrootfolder, vidfolderid, fcntid)
            If g_vidFolderCount.ContainsKey(fcntid) Then
                folderCount = g_vidFolderCount(fcntid).count
            End If

            If g_ezfp_videofolder_filters.ezfp_filter_foldername.Length > 0 Then
                Dim sDisplayName As String = ""
                sDisplayName = LCase(getVideoFolderDisplayNameByPath(result, False, True))

                ' A trailing * or % means starts-with; otherwise a leading one means ends-with;
                ' otherwise the test is contains, and all three are case-insensitive. Every * and
                ' % is stripped and the trailing test is checked first, so "*trip*" becomes a
                ' starts-with test for "trip". The contains branch keeps inner wildcard characters
                ' as literal text.
                If g_ezfp_videofolder_filters.ezfp_filter_foldername.EndsWith("*") Or g_ezfp_videofolder_filters.ezfp_filter_foldername.EndsWith("%") Then
                    If Not sDisplayName.StartsWith(LCase(g_ezfp_videofolder_filters.ezfp_filter_foldername.Replace("*", "").Replace("%", ""))) Then
                        bdisplayfolder = False
                    End If
                ElseIf g_ezfp_videofolder_filters.ezfp_filter_foldername.StartsWith("*") Or g_ezfp_videofolder_filters.ezfp_filter_foldername.StartsWith("%") Then
                    If Not sDisplayName.EndsWith(LCase(g_ezfp_videofolder_filters.ezfp_filter_foldername.Replace("*", "").Replace("%", ""))) Then
                        bdisplayfolder = False
                    End If
                Else
                    If Not sDisplayName.Contains(LCase(g_ezfp_videofolder_filters.ezfp_filter_foldername)) Then
                        bdisplayfolder = False
                    End If
                End If
            End If

            If bdisplayfolder Then
                If g_ezfp_videofolder_filters.ezfp_filter_emptyfolders Then '//Display folders with atleast 1 video
                    Dim bDisplayEmtpyFolder As Boolean = True
                    Try
                        ' Strips the unit words, spaces and commas and reads what remains as a
                        ' number. "1,204 videos" gives 1204 and the folder stays; "0 folders"
                        ' gives 0 and it is hidden. Plural words are removed before singular ones,
                        ' so "videos" leaves no stray "s".
                        If CType(folderCount.Replace("videos", "").Replace("folders", "").Replace("video", "").Replace("folder", "").Replace(" ", "").Replace(",", ""), Integer) = 0 Then
                            bDisplayEmtpyFolder = False
                        End If
                    Catch ex As Exception
                        ' Text that fails to convert, such as "", falls back to comparing against
                        ' the literal empty forms. "" matches neither, so such a folder is kept.
                        If folderCount = "0 videos" Or folderCount = "0 folders" Then
                            bDisplayEmtpyFolder = False
                        End If
                    End Try

                    If bDisplayEmtpyFolder Then
                        '//Make sure folder contains atleast 1 preview image, otherwise skip adding the current folder to the page
                        Dim thumb As String = ""
                        Dim imgThumb As String = ""

                        Dim ln As String = stripCharacters(result)
                        Dim hasDefaultFolderThumb As Boolean = False
                        thumb = ""
                        imgThumb = "../graphics/empty-folder.png"
                        ' A folder with media is still hidden if no preview thumbnail is found.
                        ' The thumbnail lookup runs in foreground mode with bNoVideos False and
                        ' the default folder thumb.
                        determineVideoFolderThumbnail(thumb, imgThumb, hasDefaultFolderThumb, result, category, False, ln, False, EZFP_FOLDER_THUMB, False, False)
                        If thumb = "" Then
                            bDisplayEmtpyFolder = False '//don't display folder
                        End If
                    End If

                    If Not bDisplayEmtpyFolder Then '//don't display folder
                        bdisplayfolder = False
                    End If
                End If
            End If

            If bdisplayfolder Then '//continue add folder to current page
                ' folderIndex counts items on the current page and wraps at the page size; pageId
                ' counts pages, including a partly filled last page. With a 3 by 2 layout (6 per
                ' page) and 14 visible folders, folderIndex wraps twice and ends at 2, so pageId
                ' ends at 3.
                folderIndex = folderIndex + 1 '//iterate the item display count
                pageFolders.Add(folderName)
                If folderIndex = getMaxPageItems Then '//increase page count when max item per page count has been reached
                    pageId = pageId + 1
                    folderIndex = 0
                End If
            End If

        Next
        If folderIndex > 0 Then
            pageId = pageId + 1
        End If

        ' After this, callers that read totalFolders see only the folders that passed, in their
        ' original order.
        l_videoFolderInfo.totalFolders = pageFolders '//reset value with list of only folders that will be displayed
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Image version of doFilterVideoFolders, working on l_pictureFolderInfo.totalFolders and
    ''' g_imgFolderCount. In the favourite-folders category, entries ending with EZFP_CATEGORY stand
    ''' for image categories rather than disk folders. Their count comes from
    ''' doGetImageCategoryStats and their display name is the entry minus that suffix. They also
    ''' skip the thumbnail check.
    ''' </summary>
    Private Sub doFilterImageFolders()
        Dim category As String = gCategory
        Dim isrootfolder As Boolean = False

        Dim folderCount As String = ""
        Dim imgfolderid As String = ""
        Dim fcntid As String = ""
        Dim result As String

        Dim pageId As Integer = 0
        Dim pageFolders As New List(Of String)
        Dim colRow As Integer = 0
        Dim folderIndex As Integer = 0

        Dim pageDisplaySettings = doGetWebpageDisplaySettings(pageDisplaySettingsKey.image_folders)
        Dim getMaxPageItems = pageDisplaySettings.layoutColumns * pageDisplaySettings.layoutRows
        Dim bGetFolderStatsIsSuccessful As Boolean

        Dim isVirtualCategoryFolder As Boolean = False

        Me.Enabled = False
        If g_ezfp_imagefolder_filters.ezfp_filter_emptyfolders Then

            doStartFolderImageCountBackgroundProcess()

            While areFolderImageCountsRunning()
                DoEvents(False)
            End While
        End If

        For Each result In l_pictureFolderInfo.totalFolders
            Dim folderName As String = result
            colRow = colRow + 1
            Dim bdisplayfolder As Boolean = True


            folderCount = "0 images"
            imgfolderid = ""
            fcntid = ""
            isrootfolder = False
            Dim folderImgCount As Integer = 0
            isVirtualCategoryFolder = False
            If gCategory.Equals(EZFP_FAVORITE_FOLDERS) Then
                If result.EndsWith(EZFP_CATEGORY) Then
                    isVirtualCategoryFolder = True
                End If
            End If

            If isVirtualCategoryFolder Then '//is virtual category folder
                folderImgCount = 0
                ' folderImgCount ends as the 1-based position of the matching pair in
                ' ezfp_ImageCategoryFolderList and is passed on with the pair's value. If no pair
                ' matches, folderCount stays "0 images".
                For Each _pair In gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList
                    folderImgCount = folderImgCount + 1
                    If result.Equals(_pair.Key & EZFP_CATEGORY) Then
                        ' A category's cache key is EZFP_CATEGORY followed by the stripped
                        ' category name, rather than a key from determineFolderParams.
                        fcntid = EZFP_CATEGORY & stripCharacters(_pair.Key)
                        bGetFolderStatsIsSuccessful = False
                        doGetImageCategoryStats(folderCount, bGetFolderStatsIsSuccessful, fcntid, folderImgCount, _pair.Value, False)
                        Exit For
                    End If
                Next
            Else '//is physical folder
                determineFolderParams(result, isrootfolder, imgfolderid, fcntid)
                If g_imgFolderCount.ContainsKey(fcntid) Then
                    folderCount = g_imgFolderCount(fcntid).count
                End If
            End If


            If g_ezfp_imagefolder_filters.ezfp_filter_foldername.Length > 0 Then
                Dim sDisplayName As String = ""
                If isVirtualCategoryFolder Then '//is virtual category folder
                    sDisplayName = LCase(result.Replace(EZFP_CATEGORY, ""))
                Else '//is physical folder
                    sDisplayName = LCase(getImageFolderDisplayNameByPath(result, False, True))
                End If

                If g_ezfp_imagefolder_filters.ezfp_filter_foldername.EndsWith("*") Or g_ezfp_imagefolder_filters.ezfp_filter_foldername.EndsWith("%") Then
                    If Not sDisplayName.StartsWith(LCase(g_ezfp_imagefolder_filters.ezfp_filter_foldername.Replace("*", "").Replace("%", ""))) Then
                        bdisplayfolder = False
                    End If
                ElseIf g_ezfp_imagefolder_filters.ezfp_filter_foldername.StartsWith("*") Or g_ezfp_imagefolder_filters.ezfp_filter_foldername.StartsWith("%") Then
                    If Not sDisplayName.EndsWith(LCase(g_ezfp_imagefolder_filters.ezfp_filter_foldername.Replace("*", "").Replace("%", ""))) Then
                        bdisplayfolder = False
                    End If
                Else
                    If Not sDisplayName.Contains(LCase(g_ezfp_imagefolder_filters.ezfp_filter_foldername)) Then
                        bdisplayfolder = False
                    End If
                End If
            End If

            If bdisplayfolder Then
                If g_ezfp_imagefolder_filters.ezfp_filter_emptyfolders Then '//Display folders with atleast 1 photo
                    Dim bDisplayEmtpyFolder As Boolean = True
                    Try
                        ' Same parsing as in the video filter, using the image unit words and
                        ' again removing plural forms first.
                        If CType(folderCount.Replace("images", "").Replace("folders", "").Replace("image", "").Replace("folder", "").Replace(" ", "").Replace(",", ""), Integer) = 0 Then
                            bDisplayEmtpyFolder = False
                        End If
                    Catch ex As Exception
                        If folderCount = "0 images" Or folderCount = "0 folders" Then
                            bDisplayEmtpyFolder = False
                        End If
                    End Try

                    ' Category entries are not checked for a thumbnail, so they are shown whenever
                    ' their count is not zero.
                    If bDisplayEmtpyFolder And Not isVirtualCategoryFolder Then
                        '//Make sure folder contains atleast 1 preview image, otherwise skip adding the current folder to the page
                        Dim thumb As String = ""
                        Dim imgThumb As String = ""

                        Dim ln As String = stripCharacters(result)
                        Dim hasDefaultFolderThumb As Boolean = False
                        thumb = ""
                        imgThumb = "../graphics/empty-folder.png"
                        determineImageFolderThumbnail(thumb, imgThumb, hasDefaultFolderThumb, result, category, False, ln, False, EZFP_FOLDER_THUMB, False, False)
                        If thumb = "" Then
                            bDisplayEmtpyFolder = False '//don't display folder
                        End If
                    End If

                    If Not bDisplayEmtpyFolder Then '//don't display folder
                        bdisplayfolder = False
                    End If
                End If
            End If

            If bdisplayfolder Then '//continue add folder to current page
                folderIndex = folderIndex + 1 '//iterate the item display count
                pageFolders.Add(folderName)
                If folderIndex = getMaxPageItems Then '//increase page count when max item per page count has been reached
                    pageId = pageId + 1
                    folderIndex = 0
                End If
            End If

        Next
        If folderIndex > 0 Then
            pageId = pageId + 1
        End If

        ' As in the video version, the filtered list replaces the source list.
        l_pictureFolderInfo.totalFolders = pageFolders '//reset value with list of only folders that will be displayed
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' During navigation-history replay, or when gEZFP_TestJQErrorEnabled is set, the page is
    ''' generated at once on the calling thread. Otherwise the request is stored in the shared
    ''' ezfpVideoNavigationData fields, tagged with the F7 key, and tmrNavMovies is enabled. A
    ''' second call before the timer fires overwrites the stored request.
    ''' </summary>
    Public Sub doRaiseVideoFolderPageEvent(category As String, page As Integer, Optional loadmore As Boolean = False, Optional loadmoreType As Integer = 0)
        If gIsNavigationHistoryEvent Or gEZFP_TestJQErrorEnabled Then
            doGenerateVideoFolderPage(category, page, loadmore, loadmoreType)
            Exit Sub
        End If

        ezfpVideoNavigationData.category = category
        ezfpVideoNavigationData.page = page
        ezfpVideoNavigationData.loadmore = loadmore
        ezfpVideoNavigationData.loadmoreType = loadmoreType
        ezfpVideoNavigationData.key = VirtualKeyInteger.KeyF7

        tmrNavMovies.Enabled = True
    End Sub

    ''' <summary>
    ''' Same flow as doRaiseVideoFolderPageEvent, using ezfpImageNavigationData, the F1 key and
    ''' tmrNavImages. A second call before the timer fires likewise overwrites the stored request.
    ''' </summary>
    Public Sub doRaiseImageFolderPageEvent(category As String, page As Integer, Optional loadmore As Boolean = False, Optional loadmoreType As Integer = 0)
        If gIsNavigationHistoryEvent Or gEZFP_TestJQErrorEnabled Then
            doGenerateImageFolderPage(category, page, loadmore, loadmoreType)
            Exit Sub
        End If

        ezfpImageNavigationData.category = category
        ezfpImageNavigationData.page = page
        ezfpImageNavigationData.loadmore = loadmore
        ezfpImageNavigationData.loadmoreType = loadmoreType
        ezfpImageNavigationData.key = VirtualKeyInteger.KeyF1
        tmrNavImages.Enabled = True
    End Sub

End Class

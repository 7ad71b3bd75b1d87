' Turns filter and display-option values, keyed by string ids, into the shared g_ezfp_* filter
' structures, and then refreshes the affected video, image, folder or tag-category view. Each
' set...FilterValue method follows the same order: it shows a status message, sets hasFilters to
' False, stores the one changed field, rebuilds hasFilters from every field, and then calls the
' matching doApplyFilterTo... routine. setDisplayOptionValue changes thumbnail size, hover preview
' and per-page layout. For the image thumbnail view it resizes thumbnails in place with injected
' jQuery. That script calls back into addImageForThumbnailRegeneration for each image, which
' queues thumbnail work for thumbWorker.
Imports System.Data.Entity
Imports System.Data.SqlServerCe
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.AccessControl
Imports System.Security.Cryptography
Imports System.Security.Permissions
Imports HtmlAgilityPack
Imports Microsoft.VisualBasic.FileIO
Imports Newtonsoft.Json
Imports SharpCompress
Imports System.Data.SqlClient
Imports MetadataExtractor


Imports Ionic.Zip
Imports Microsoft.WindowsAPICodePack

Imports MediaInfoNET
Imports AxWMPLib
Imports TAFactory.IconPack
Imports WMPLib
Imports System.ComponentModel
Imports System.Timers

Partial Public Class frmMain
    Inherits EZFPExtendedForm

    ''' <summary>
    ''' Set to False before a dynamic resize queues new thumbnail work. No code in this file reads
    ''' it.
    ''' </summary>
    Public bCancelPictureThumbnails As Boolean


#Region "Ezfp Search Criteria Functions"


    ''' <summary>
    ''' Resets the image tag-category filter. Only cmd = 1 reapplies it right away. Any other value
    ''' just resets the state, so callers that clear many filters can avoid refreshing the view each
    ''' time.
    ''' </summary>
    Public Sub doClearImageTagCategoryFilters(cmd As Integer)

        With g_ezfp_imagetag_filters
            .hasFilters = False
            .ezfp_filter_tag = ""
            .originalCount = 0
        End With

        If cmd = 1 Then
            doApplyFilterToImageTagCategories()
        End If


    End Sub
    ''' <summary>
    ''' Passes 0 to every clear routine, so each filter is reset without its view being refreshed.
    ''' </summary>
    Public Sub doClearAllMediaFilters()
        doClearVideoFilters(0)
        doClearImageFilters(0, True)
        doClearVideoFolderFilters(0)
        doClearImageFolderFilters(0)
        doClearVideoTagCategoryFilters(0)
        doClearImageTagCategoryFilters(0)
    End Sub
    ''' <summary>
    ''' Reloads the filtered video data first and then rebuilds the page from it, so the page shows
    ''' the new filter result.
    ''' </summary>
    Private Sub doApplyFilterToVideos()
        Call doReloadVideoObject(False, False)
        Call remakeVideoPage(False, False)
    End Sub
    Private Sub doApplyFilterToImages(Optional rebuildPage As Boolean = True)
        Call doReloadImageObject(rebuildPage, "", False)
    End Sub
    ''' <summary>
    ''' When a filter is active, originalCount is one less than the entry count of the tag-category
    ''' search criteria (11 entries gives 10), and the current selections are cleared. The page
    ''' event fires for page 1 in both cases.
    ''' </summary>
    Private Sub doApplyFilterToImageTagCategories()

        If g_ezfp_imagetag_filters.hasFilters Then
            g_ezfp_imagetag_filters.originalCount = searchCrit(g_ImageTagCategoryidx).Count - 1
            Call doClearAllSelectedImageTagCategories(True, False)
        End If
        doRaiseImageTagCategoryPageEvent(-1, 1, False, 0)

    End Sub

    Private Sub doApplyFilterToVideoTagCategories()

        If g_ezfp_videotag_filters.hasFilters Then
            g_ezfp_videotag_filters.originalCount = searchCrit(g_VideoTagCategoryidx).Count - 1
            Call doClearAllSelectedVideoTagCategories(True, False)
        End If
        doRaiseVideoTagCategoryPageEvent(-1, 1, False, 0)

    End Sub

    ''' <summary>
    ''' Puts back the folder list saved in the newest navigation entry before filtering. Each filter
    ''' change then starts from that saved list instead of narrowing the previous result. When there
    ''' is no navigation entry, the current list is filtered as it stands.
    ''' </summary>
    Private Sub doApplyFilterToVideoFolders()

        'Return the filter to previous state
        If vidnavigationObj.Count > 0 Then
            cloneGenericList(vidnavigationObj(vidnavigationObj.Count - 1).totalFolders, l_videoFolderInfo.totalFolders)
        End If


        If g_ezfp_videofolder_filters.hasFilters Then
            If vidnavigationObj.Count > 0 Then
                g_ezfp_videofolder_filters.originalCount = vidnavigationObj(vidnavigationObj.Count - 1).totalFolders.Count
            End If
            Call doClearAllSelectedVideoFolders(True, False)
            Call doFilterVideoFolders()
        End If
        ' Always shows page 1 of the current category, even when the filter was just cleared.
        doRaiseVideoFolderPageEvent(currentvnavData.category, 1, False, 0)
    End Sub

    ''' <summary>
    ''' Works the same way as the video folder version, using the image navigation stack and picture
    ''' folder list.
    ''' </summary>
    Private Sub doApplyFilterToImageFolders()

        'Return the filter to previous state
        If imgnavigationObj.Count > 0 Then
            cloneGenericList(imgnavigationObj(imgnavigationObj.Count - 1).totalFolders, l_pictureFolderInfo.totalFolders)
        End If


        If g_ezfp_imagefolder_filters.hasFilters Then
            If imgnavigationObj.Count > 0 Then
                g_ezfp_imagefolder_filters.originalCount = imgnavigationObj(imgnavigationObj.Count - 1).totalFolders.Count
            End If
            Call doClearAllSelectedImageFolders(True, False)
            Call doFilterImageFolders()
        End If
        doRaiseImageFolderPageEvent(currentinavData.category, 1, False, 0)
    End Sub
#End Region

    ''' <summary>
    ''' Builds one thumbnail work item for the picture with this ID and passes it to the worker with
    ''' command 1. The ID must exist in tblPictures, and filesize, width and height must hold
    ''' values, because Find's result and each .Value are read without checks. mpos is the picture's
    ''' index in tblPictures.
    ''' </summary>
    Public Sub addImageForThumbnailRegeneration(ByVal ID As Integer)
        Dim pics As pictures = tblPictures.Find(New Predicate(Of pictures)(Function(reg As pictures) reg.id = ID))
        Dim d As pictureThumbnailWork = Nothing
        Dim filename As String = getImageThumbnailByID(ID)
        Dim i As Integer = tblPictures.FindIndex(New Predicate(Of pictures)(Function(reg As pictures) reg.id = ID))

        validateImageThumbFilenameLength(filename)

        d.fileName = pics.fullpath + pics.filename
        d.filesize = pics.filesize.Value
        ' newfileName and origthumbname are the same path, so the regenerated thumbnail takes the
        ' place of the old file.
        d.newfileName = ezfpImageThumbFolder + filename
        d.origthumbname = ezfpImageThumbFolder + filename
        d.percentResize = 0
        d.updateDB = True
        d.pwidth = pics.width.Value
        d.pheight = pics.height.Value
        d.imgID = ID
        d.done = False
        ' The work item is marked to update the database and the page once it is done.
        d.tSize = 1
        d.mpos = i
        d.updatepage = True

        doThumbnailWorkerCommand(1, False, Nothing, d.mpos, d)

    End Sub
    ''' <summary>
    ''' Resizes image thumbnails in place instead of rebuilding the page. It stops background image
    ''' work, deletes the thumbnail files, and then runs script that queues regeneration for each
    ''' shown image and scales its box by new/current. For example, with current 100 and new 150, a
    ''' 180px-wide image becomes (180 / 1) * 1.5 = 270px.
    ''' </summary>
    Private Sub doDynamicResizeImageThumbnails(ByVal currentThumbSize As Integer, ByVal newThumbSize As Integer)

        Try

            displayStatus(EZFP_PLEASE_WAIT, False, -1, False)

            ' Background image work is stopped before the thumbnail files are deleted, so the two
            ' do not overlap.
            Call doStopImageBackgroundProcess()
            ' Deletes the existing thumb_*.jpg files before the script queues their regeneration.
            KillFiles(ezfpImageThumbFolder + "thumb_*.jpg", False)

            bCancelPictureThumbnails = False

            Dim sb As New Text.StringBuilder
            sb.Append("$('img.ezfp-thumbview-image').each(function(){")
            sb.Append("  _id = $(this).attr('data-id'); ")
            ' The page calls back into addImageForThumbnailRegeneration for each image, so
            ' thumbWorker is filled from the images actually on the page.
            sb.Append(" window.external.addImageForThumbnailRegeneration(_id); ")
            sb.Append("  _width = $(this).width(); ")
            sb.Append("  _height = $(this).height(); ")
            ' InvariantCulture makes sure the ratios reach JavaScript with a '.' decimal point,
            ' such as 1.5. A culture that writes "1,5" would break the script syntax.
            sb.Append("  _width = (_width / " & (currentThumbSize / 100).ToString(Globalization.CultureInfo.InvariantCulture) & ") * " & (newThumbSize / 100).ToString(Globalization.CultureInfo.InvariantCulture) & "; ")
            sb.Append("  _height = (_height / " & (currentThumbSize / 100).ToString(Globalization.CultureInfo.InvariantCulture) & ") * " & (newThumbSize / 100).ToString(Globalization.CultureInfo.InvariantCulture) & "; ")
            sb.Append("  $(this).width(_width).height(_height); ")
            sb.Append("  $('#ezfp-container-' + _id).width(_width).height(_height); ")
            sb.Append("});")

            ' Isotope must recompute its grid after the item sizes change, or the thumbnails would
            ' overlap or leave gaps.
            sb.Append("$('#container').isotope( 'reLayout' ); ")

            execJSScript(WebBrowser2, sb.ToString, False)

            ' Discards any prebuilt next-page HTML, so it is rebuilt instead of reused after the
            ' size change.
            If g_imageDisplayObject.hasValidCachePage Then
                g_imageDisplayObject.hasValidCachePage = False
                g_imageDisplayObject.nextImagePageHTML.Clear()
            End If

            ' The thumbnail process is started only when thumbWorker holds queued work.
            If thumbWorker.Count > 0 Then
                doLaunchImageThumbnailProcess(False)
            End If

        Catch ex As Exception

        End Try

        ' Runs whether or not the resize failed, because the empty Catch swallows any exception.
        ' The wait message is cleared in both cases.
        displayStatus("", False, -1, False)

    End Sub
    ''' <summary>
    ''' Applies one display option chosen by id. Thumbnail sizes are accepted only from 1 to 200
    ''' percent, and the refresh that follows depends on mediaType and the current page.
    ''' </summary>
    Public Sub setDisplayOptionValue(ByVal id As String, ByVal val As String)

        Dim val2 As Integer
        Dim val3 As Integer
        Dim doption As webpageDisplaySettings = doGetWebpageDisplaySettings(g_webpageCurrentKey)

        Select Case id
            Case Is = "ezfp-displayoptions-hoverthumbnails"
                ' The value is mapped to a hover preview index, and the matching settings radio
                ' button is checked. Indices other than 0, 1 and 2 leave the settings unchanged.
                Dim hoverIdx As Integer = getHoverPreviewIdx(val)
                Select Case hoverIdx
                    Case Is = 0
                        frmSettings.rbThumbnailHoverPreview0.Checked = True
                    Case Is = 1
                        frmSettings.rbThumbnailHoverPreview1.Checked = True
                    Case Is = 2
                        frmSettings.rbThumbnailHoverPreview2.Checked = True
                End Select
            Case Is = "ezfp-displayoptions-iso-option"
                ' The selected thumbs-per-page count is stored before the layout is rebuilt with
                ' it.
                Call doSetWebDisplayISOSelectedThumbsPerPage(val, True)
                doRebuildPageLayout()

            Case Is = "ezfp-displayoptions-thumbnail-option"
                ' "Custom" asks the user for a percentage. Cancel or an empty entry leaves without
                ' any change.
                If val.Contains("Custom") Then
                    With frmEZFPMessageBox
                        Call .doSetNumberSelectionCriteria(doption.thumbSize, 200, 10, 0, 1, True)
                        Call .showEZFPInputBox("Enter a new Thumbnail %", "EazyFlixPix", "", MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "", True, False, False, False, Nothing, 0, False, 0, False, 0, New Size(), False, False, "", "", False)

                        Dim valx As String = ""

                        If .UserCancel Then Exit Sub
                        valx = .nClipPosition.Value

                        If valx.Trim.Length = 0 Then Exit Sub
                        Try
                            val2 = Math.Abs(CInt(valx))
                        Catch ex As Exception
                            val2 = 0
                        End Try
                    End With
                Else
                    Try
                        ' "150%" becomes 150 and "-50%" becomes 50. Text that is not a number
                        ' becomes 0, which the range check below rejects.
                        val2 = Math.Abs(CInt(Replace(val, "%", "")))
                    Catch ex As Exception
                        val2 = 0
                    End Try
                End If

                ' Rejects 0 (failed parsing) and anything above 200, so nothing is stored or
                ' redrawn.
                If val2 <= 0 Or val2 > 200 Then Exit Sub

                val3 = -1

                Call doSetWebDisplayLayoutSelectedThumbsize(val2, True, val3)

                Select Case mediaType
                    Case Is = 0
                        ' Clip and playlist views resize their own thumbnails and return. They
                        ' skip the full page regeneration below.
                        If bShowingVideoClips Or bShowingPlaylist Then
                            doVideoClipResizeThumbnails(val2)
                            updateBookmarkPlaylistDisplay()
                            Exit Sub
                        End If

                        If iVideoPage = 3 Or optVidOptions6.Checked Or optVidOptions7.Checked Then
                            rebuildVideoPage()
                            Exit Sub
                        End If
                        ' The cache and preview thumbnails are cleared before the video page is
                        ' regenerated with "FORCE", so thumbnails at the old size are not reused.
                        Call doClearVCache()
                        Call dokillEZFPThumbPreviewThumbnails(True)
                        doGenerateVideoPage("ALL", 1, "", True, False, "FORCE", 0, False)
                    Case Is = 1

                        Select Case iImagePage
                            Case Is = 0
                                ' The category and folder views reset their base thumbnail size to
                                ' 180 and rebuild the page.
                                ezfpImageCategoriesThumbnailSize = 180
                                rebuildPicturePage(-1, True)
                            Case Is = 1
                                ezfpImageFoldersThumbnailSize = 180
                                rebuildPicturePage(-1, True)

                            Case Is = 2
                                ' The image base size is 180 scaled by the percentage. For
                                ' example, 150 gives 180 * 1.5 = 270.
                                ezfpImagesThumbnailSize = (180 * (val2 / 100))

                                doDynamicResizeImageThumbnails(val3, val2)

                            Case Is = 3
                                rebuildPicturePage(-1, True)

                        End Select


                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Updates one video filter field and reapplies all video filters. hasFilters is rebuilt from
    ''' every field, so clearing one field leaves it True while any other field is active. The ids
    ''' must match exactly: the category and folder ids use underscores, while the others use
    ''' hyphens.
    ''' </summary>
    Public Sub setVideoFilterValue(ByVal id As String, ByVal val As String)

        If val.Trim.Length = 0 Then
            displayStatus("Clearing filter...", False, -1, False)
        Else
            displayStatus("Filtering...", False, -1, False)
        End If

        g_ezfp_video_filters.hasFilters = False

        Select Case id
            Case Is = "ezfp_filter_category_option"
                ' IIf returns Object, so an empty value stores 0 and any other value is converted
                ' on assignment to the field.
                g_ezfp_video_filters.ezfp_filter_category_option = IIf(val.Length = 0, 0, val)
            Case Is = "ezfp_filter_folder_option"
                g_ezfp_video_filters.ezfp_filter_folder_option = IIf(val.Length = 0, 0, val)
            Case Is = "ezfp-filter-filename"
                Dim v As String = val.Trim
                g_ezfp_video_filters.ezfp_filter_filename = v
            Case Is = "ezfp-filter-tags"
                ' Asterisks are removed from the tag text, and ezfp_filter_tagids is set to
                ' Nothing whenever the tag text changes.
                g_ezfp_video_filters.ezfp_filter_tags = val.Trim.Replace("*", "")
                g_ezfp_video_filters.ezfp_filter_tagids = Nothing
            Case Is = "ezfp-filter-length-option"
                g_ezfp_video_filters.ezfp_filter_length_option = IIf(val.Length = 0, 0, val)
            Case Is = "ezfp-filter-size-option"
                g_ezfp_video_filters.ezfp_filter_size_option = IIf(val.Length = 0, 0, val)
            Case Is = "ezfp-filter-width-option"
                g_ezfp_video_filters.ezfp_filter_width_option = IIf(val.Length = 0, 0, val)
            Case Is = "ezfp-filter-orientation-option"
                g_ezfp_video_filters.ezfp_filter_orientation_option = IIf(val.Length = 0, 0, val)
            Case Is = "ezfp-filter-kbps-option"
                g_ezfp_video_filters.ezfp_filter_kbps_option = IIf(val.Length = 0, 0, val)
            Case Is = "ezfp-filter-rating-option"
                g_ezfp_video_filters.ezfp_filter_rating_option = IIf(val.Length = 0, 0, val)
            Case Is = "ezfp-filter-type-option"
                g_ezfp_video_filters.ezfp_filter_type_option = IIf(val.Length = 0, 0, val)

        End Select
        ' Only values greater than zero, or non-empty strings, count as active filters. Zero means
        ' that option is off.
        If g_ezfp_video_filters.ezfp_filter_category_option > 0 Then g_ezfp_video_filters.hasFilters = True
        If g_ezfp_video_filters.ezfp_filter_folder_option > 0 Then g_ezfp_video_filters.hasFilters = True
        If g_ezfp_video_filters.ezfp_filter_filename.Length > 0 Then g_ezfp_video_filters.hasFilters = True
        If g_ezfp_video_filters.ezfp_filter_tags.Length > 0 Then g_ezfp_video_filters.hasFilters = True
        If g_ezfp_video_filters.ezfp_filter_length_option > 0 Then g_ezfp_video_filters.hasFilters = True
        If g_ezfp_video_filters.ezfp_filter_size_option > 0 Then g_ezfp_video_filters.hasFilters = True
        If g_ezfp_video_filters.ezfp_filter_width_option > 0 Then g_ezfp_video_filters.hasFilters = True
        If g_ezfp_video_filters.ezfp_filter_kbps_option > 0 Then g_ezfp_video_filters.hasFilters = True
        If g_ezfp_video_filters.ezfp_filter_rating_option > 0 Then g_ezfp_video_filters.hasFilters = True
        If g_ezfp_video_filters.ezfp_filter_orientation_option > 0 Then g_ezfp_video_filters.hasFilters = True
        If g_ezfp_video_filters.ezfp_filter_type_option > 0 Then g_ezfp_video_filters.hasFilters = True


        Call doApplyFilterToVideos()

    End Sub
    ''' <summary>
    ''' Works the same way as the video version, but with the image fields. imagesize replaces
    ''' length, width and kbps, and the page is rebuilt after the reload.
    ''' </summary>
    Public Sub setImageFilterValue(ByVal id As String, ByVal val As String)

        If val.Trim.Length = 0 Then
            displayStatus("Clearing filter...", False, -1, False)
        Else
            displayStatus("Filtering...", False, -1, False)
        End If

        g_ezfp_image_filters.hasFilters = False

        Select Case id
            Case Is = "ezfp_filter_category_option"
                g_ezfp_image_filters.ezfp_filter_category_option = IIf(val.Length = 0, 0, val)
            Case Is = "ezfp_filter_folder_option"
                g_ezfp_image_filters.ezfp_filter_folder_option = IIf(val.Length = 0, 0, val)
            Case Is = "ezfp-filter-filename"
                g_ezfp_image_filters.ezfp_filter_filename = val.Trim
            Case Is = "ezfp-filter-tags"
                ' Asterisks are removed and ezfp_filter_tagids is set to Nothing, as in the video
                ' tag filter.
                g_ezfp_image_filters.ezfp_filter_tags = val.Trim.Replace("*", "")
                g_ezfp_image_filters.ezfp_filter_tagids = Nothing
            Case Is = "ezfp_filter_imagesize_option"
                g_ezfp_image_filters.ezfp_filter_imagesize_option = IIf(val.Length = 0, 0, val)
            Case Is = "ezfp-filter-size-option"
                g_ezfp_image_filters.ezfp_filter_size_option = IIf(val.Length = 0, 0, val)
            Case Is = "ezfp-filter-rating-option"
                g_ezfp_image_filters.ezfp_filter_rating_option = IIf(val.Length = 0, 0, val)
            Case Is = "ezfp-filter-type-option"
                g_ezfp_image_filters.ezfp_filter_type_option = IIf(val.Length = 0, 0, val)
            Case Is = "ezfp-filter-orientation-option"
                g_ezfp_image_filters.ezfp_filter_orientation_option = IIf(val.Length = 0, 0, val)

        End Select
        ' hasFilters is rebuilt from all image filter fields, not only the one just changed.
        If g_ezfp_image_filters.ezfp_filter_category_option > 0 Then g_ezfp_image_filters.hasFilters = True
        If g_ezfp_image_filters.ezfp_filter_folder_option > 0 Then g_ezfp_image_filters.hasFilters = True
        If g_ezfp_image_filters.ezfp_filter_filename.Length > 0 Then g_ezfp_image_filters.hasFilters = True
        If g_ezfp_image_filters.ezfp_filter_tags.Length > 0 Then g_ezfp_image_filters.hasFilters = True
        If g_ezfp_image_filters.ezfp_filter_imagesize_option > 0 Then g_ezfp_image_filters.hasFilters = True
        If g_ezfp_image_filters.ezfp_filter_size_option > 0 Then g_ezfp_image_filters.hasFilters = True
        If g_ezfp_image_filters.ezfp_filter_rating_option > 0 Then g_ezfp_image_filters.hasFilters = True
        If g_ezfp_image_filters.ezfp_filter_type_option > 0 Then g_ezfp_image_filters.hasFilters = True
        If g_ezfp_image_filters.ezfp_filter_orientation_option > 0 Then g_ezfp_image_filters.hasFilters = True


        Call doApplyFilterToImages(True)

    End Sub

    ''' <summary>
    ''' Stores a folder-name or empty-folder filter and refilters the video folder list. The status
    ''' message depends only on whether val is blank.
    ''' </summary>
    Public Sub setVideoFolderFilterValue(ByVal id As String, ByVal val As String)

        If val.Trim.Length = 0 Then
            displayStatus("Clearing filter...", False, -1, False)
        Else
            displayStatus("Filtering...", False, -1, False)
        End If


        g_ezfp_videofolder_filters.hasFilters = False

        Select Case id
            Case Is = "ezfp-filter-foldername"
                g_ezfp_videofolder_filters.ezfp_filter_foldername = val.Trim
            Case Is = "ezfp-filter-emptyfolders"
                ' Only the exact value "X" turns on the empty-folder filter. Any other value turns
                ' it off.
                g_ezfp_videofolder_filters.ezfp_filter_emptyfolders = IIf(val.Equals("X"), 1, 0)
        End Select

        If g_ezfp_videofolder_filters.ezfp_filter_foldername.Length > 0 Then g_ezfp_videofolder_filters.hasFilters = True
        ' The 0/1 field is tested as a Boolean, so 1 marks a filter as active.
        If g_ezfp_videofolder_filters.ezfp_filter_emptyfolders Then g_ezfp_videofolder_filters.hasFilters = True

        'filter video folders
        Call doApplyFilterToVideoFolders()


    End Sub

    ''' <summary>
    ''' Works the same way as the video folder version, for image folders.
    ''' </summary>
    Public Sub setImageFolderFilterValue(ByVal id As String, ByVal val As String)

        If val.Trim.Length = 0 Then
            displayStatus("Clearing filter...", False, -1, False)
        Else
            displayStatus("Filtering...", False, -1, False)
        End If

        g_ezfp_imagefolder_filters.hasFilters = False

        Select Case id
            Case Is = "ezfp-filter-foldername"
                g_ezfp_imagefolder_filters.ezfp_filter_foldername = val.Trim
            Case Is = "ezfp-filter-emptyfolders"
                ' Only "X" turns on the empty-folder filter. The field is then tested as a Boolean
                ' when hasFilters is rebuilt.
                g_ezfp_imagefolder_filters.ezfp_filter_emptyfolders = IIf(val.Equals("X"), 1, 0)
        End Select
        If g_ezfp_imagefolder_filters.ezfp_filter_foldername.Length > 0 Then g_ezfp_imagefolder_filters.hasFilters = True
        If g_ezfp_imagefolder_filters.ezfp_filter_emptyfolders Then g_ezfp_imagefolder_filters.hasFilters = True

        'filter image folders
        Call doApplyFilterToImageFolders()

    End Sub


End Class

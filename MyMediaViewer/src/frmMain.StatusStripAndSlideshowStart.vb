' Builds the status-strip text for the video and image views and starts image slideshows.
' updateStatusStrip shows either overall totals or filtered subtotals from gmediaContentInfo, and
' uses getFolderStatusDisplay to show one shared folder when the current items' paths merge into a
' single path. The slideshow entry points pass their parameters to execSlideshow, which stores
' them in g_slideshowParams and only enables tmrSlideshow. execImagesSlideshow first copies the
' image query and its tmp_keyword rows into the slideshow objects.
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports EazyFlixPix.TmpIniFile
Imports System.IO
Imports System.IO.Compression
Imports SharpCompress
Imports SharpCompress.Archive
Imports SharpCompress.Common
Imports SharpCompress.Reader
Imports Microsoft.WindowsAPICodePack
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Shell.PropertySystem
Imports Microsoft.WindowsAPICodePack.Dialogs


Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' typ 0 means videos and 1 means images. Any other value only refreshes the database name and
    ''' the folder label. Each case exits early when mediaType does not match, which leaves tsStatus
    ''' unchanged.
    ''' </summary>
    Public Overloads Sub updateStatusStrip(typ As Integer, Optional bShowSubTotals As Boolean = False, Optional description As String = "")

        Dim statusMsg As String = ""
        Dim statusSpacing As String = "   "
        ' Two three-space runs on each side of " | " give the separator that is appended after
        ' each status message.
        Dim statusSpacer As String = statusSpacing + statusSpacing + " | " + statusSpacing + statusSpacing
        Dim folderNameStr As String = ""
        Dim isMultipleFolders As Boolean = False

        ' filterStr is never assigned again, so it adds nothing where it is concatenated below.
        Dim filterStr = ""

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' show active database name
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        tsDatabaseName.Text = "Database: " + splitFileAndPath(ezfpDBName).ToString.Replace(".sdf", "")

        Select Case typ

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' videos status
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Case 0

                If mediaType <> ezfpMediaTypes.video Then Exit Select

                If bShowingVideoClips Then

                    ' The "s" is added only when the count is over 1, so a count of 0 reads "0
                    ' clip".
                    tsStatus.Text = Format(g_ezfpVideoObject.Count, "###,###,##0") + " clip" + If(g_ezfpVideoObject.Count > 1, "s", "") + statusSpacer

                ElseIf bShowingPlaylist Then

                    tsStatus.Text = Format(g_PlaylistParams.totalItems, "###,###,##0") + " video" + If(g_PlaylistParams.totalItems > 1, "s", "") + statusSpacer

                Else

                    ' While the stats worker is still running, the totals may be stale, so a
                    ' placeholder message is shown instead.
                    If bgwGetMediaContentStats.IsBusy Then

                        statusMsg = "Refreshing video content totals..."

                    Else

                        statusMsg = Format(gmediaContentInfo.totalVideos, "###,###,##0") + " video" + If(gmediaContentInfo.totalVideos > 1, "s", "") + statusSpacing + filterStr + convertNumbertoData(gmediaContentInfo.totalVideoSize)

                    End If

                    ' A caller's request for subtotals is kept only when a search, the favorites
                    ' view or one of video options 2 to 5 is active. Otherwise the overall totals
                    ' are shown. The image case does no such check.
                    If bShowSubTotals Then

                        If hasVideoSearchCriteria() Or bViewingVideoFavorites Or optVidOptions2.Checked Or optVidOptions3.Checked Or optVidOptions4.Checked Or optVidOptions5.Checked Then

                            bShowSubTotals = True

                        Else

                            bShowSubTotals = False

                        End If

                    End If

                    If bShowSubTotals Then

                        If (EZFPCurrentMediaInfo_Videos.Count > 0) Then

                            ' A non-empty result means the current videos' paths merged into one
                            ' folder. That is what sets the "Y" tag below.
                            folderNameStr = getFolderStatusDisplay(0)

                            If folderNameStr.Trim.Length > 0 Then

                                isMultipleFolders = True

                            End If

                        End If

                        ' When no merged folder exists, the caller's description becomes the
                        ' folder label.
                        If folderNameStr.Trim.Length = 0 Then

                            folderNameStr = description

                        End If

                    End If

                    ' IIf evaluates both string branches before choosing one. The subtotal starts
                    ' with a separator only when a folder label is shown. Format "###,###,##0"
                    ' turns 1234 into "1,234" and 0 into "0".
                    tsStatus.Text = IIf(bShowSubTotals, (If(folderNameStr.Length > 0, statusSpacer, "") + Format(gmediaContentInfo.displayVideos, "###,###,##0") + " video" + If(gmediaContentInfo.displayVideos > 1, "s", "") + statusSpacing + filterStr + convertNumbertoData(gmediaContentInfo.displayVideoSize)), statusMsg) & statusSpacer

                End If

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' images status
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Case 1

                If mediaType <> ezfpMediaTypes.photo Then Exit Select

                If bgwGetMediaContentStats.IsBusy Then

                    statusMsg = "Refreshing image content totals..."

                Else

                    statusMsg = Format(gmediaContentInfo.totalPictures, "###,###,##0") + " image" + If(gmediaContentInfo.totalPictures > 1, "s", "") + statusSpacing + filterStr + convertNumbertoData(gmediaContentInfo.totalPictureSize)

                End If

                ' For images, the caller's flag alone decides whether subtotals are shown.
                If bShowSubTotals Then

                    If EZFPCurrentMediaInfo_Images.Count > 0 Then


                        folderNameStr = getFolderStatusDisplay(1)

                        If folderNameStr.Trim.Length > 0 Then

                            isMultipleFolders = True

                        End If

                    End If

                    If folderNameStr.Trim.Length = 0 Then

                        folderNameStr = description

                    End If

                End If

                Dim imgSubtotalsStr = If(folderNameStr.Length > 0, statusSpacer, "") + Format(gmediaContentInfo.displayPictures, "###,###,##0") + " image" + If(gmediaContentInfo.displayPictures > 1, "s", "") + statusSpacing + filterStr + convertNumbertoData(gmediaContentInfo.displayPictureSize)
                tsStatus.Text = IIf(bShowSubTotals, imgSubtotalsStr, statusMsg) & statusSpacer

        End Select

        ' The folder label is hidden and cleared whenever no folder text was produced, including
        ' for a typ other than 0 or 1.
        If folderNameStr.Trim.Length > 0 Then

            tsFolderName.Text = folderNameStr
            tsFolderName.Visible = True

        Else

            tsFolderName.Text = ""
            tsFolderName.Visible = False

        End If

        ' The tag is "Y" only when getFolderStatusDisplay produced the text, and "N" when the text
        ' came from description or is empty.
        tsFolderName.Tag = If(isMultipleFolders, "Y", "N")

        tsStatus.Text = tsStatus.Text

    End Sub

    ''' <summary>
    ''' Collects the path of every item in the chosen dictionary and merges them repeatedly with
    ''' doCombineFolders. It returns the single remaining path, or "" when more than one is left or
    ''' there are no items.
    ''' </summary>
    Private Function getFolderStatusDisplay(typ As Integer) As String

        Dim listofCategoriesStr = ""
        Dim categories As ArrayList = New ArrayList

        For Each fndrNode In If(typ = 0, EZFPCurrentMediaInfo_Videos.Values, EZFPCurrentMediaInfo_Images.Values)
            categories.Add(fndrNode.path)
        Next

        Dim catCnt = 0
        ' The loop stops once a pass no longer lowers the count or one path or none remains. For
        ' example, 3 paths become 2 and then 1, and the loop exits. With no items, the count is
        ' already 0, so the loop never runs.
        While catCnt <> categories.Count
            catCnt = categories.Count
            categories = doCombineFolders(categories, "")
            If categories.Count <= 1 Then
                Exit While
            End If
        End While

        If categories.Count = 1 Then
            listofCategoriesStr = categories(0)
        End If

        Return listofCategoriesStr

    End Function

    ''' <summary>
    ''' Replays the stored page slideshow parameters unchanged.
    ''' </summary>
    Public Sub execPageSlideshow()

        With g_picslideshowParams

            execSlideshow(.cmd, .mdata, .totalcnt, .mcmd)

        End With
    End Sub

    Public Sub execImagesSlideshow()

        With ezfpSQLObjectSlideshow

            .keywords = ezfpSQLObjectImage.keywords
            .SQL = ezfpSQLObjectImage.SQL
            ' The slideshow gets its own new collection, filled only with the non-null image
            ' parameters.
            .params = New Collection
            .params.Clear()
            If Not IsNothing(ezfpSQLObjectImage.params) Then
                For Each parm In ezfpSQLObjectImage.params
                    If Not isNull(parm) Then
                        .params.Add(parm)
                    End If
                Next
            End If
            ' The table is emptied before it is refilled, so the slideshow's copy of the keyword
            ' rows holds no rows left from an earlier run.
            ExecSQL("DELETE tmp_keyword2")
            ExecSQL("INSERT INTO tmp_keyword2 SELECT * from tmp_keyword")
            doReplaceImageObjTableWithSlideshowObj(ezfpSQLObjectSlideshow.SQL)

            ' Uses the same stored parameters as execPageSlideshow, after the query state has been
            ' copied.
            execSlideshow(g_picslideshowParams.cmd, g_picslideshowParams.mdata, g_picslideshowParams.totalcnt, g_picslideshowParams.mcmd)

        End With
    End Sub

    ''' <summary>
    ''' Stores the request and enables the timer. The slideshow itself runs from tmrSlideshow, not
    ''' from this call.
    ''' </summary>
    Public Sub execSlideshow(cmd As Integer, mdata As String, ByVal totalcnt As Integer, mcmd As Integer)

        With g_slideshowParams

            .cmd = cmd
            .mdata = mdata
            ' A negative totalcnt means the current totalPictureCount is used instead.
            If totalcnt < 0 Then
                .totalcnt = totalPictureCount
            Else
                .totalcnt = totalcnt
            End If
            .mcmd = mcmd

            ' Last check - if cmd = 3 (categories) and nothing has been selected yet - prompt user if they want to view ALL items.
            If .cmd = 3 And LCase(.mdata) = "categories" Then

                ' The prompt appears only when no category is selected. Answering No returns
                ' before the timer is enabled, so no slideshow starts, although g_slideshowParams
                ' has already been overwritten.
                If g_selectedImageCategories.Count = 0 Then

                    If frmEZFPMessageBox.showEZFPMsgBox("Play slideshow of all image categories?", vbQuestion, vbYesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.No Then
                        Exit Sub
                    End If

                End If

            End If

            ' tmrSlideshow starts it (doSlideshow) once the caller has returned.
            tmrSlideshow.Enabled = True

        End With

    End Sub
End Class

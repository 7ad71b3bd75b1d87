' Keeps the in-memory picture list tblPictures and the HTML picture grid in WebBrowser2 in step by
' building JavaScript calls from record values. Titles and tags stored as "U" are treated as not
' yet loaded and are fetched on first request, then cached on the record. A background worker
' walks gFolderListing, checks each folder for subfolders and hands each node to the UI thread,
' which resets the matching lazy node in the folder tree. Other members show a tag thumbnail on
' hover and set the tag page background colour.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing.Imaging
Imports MetadataExtractor
Imports MetadataExtractor.Formats.Exif
Imports ExpTreeLib
Imports System.Math
Imports System.Net
Imports System.Data.Entity

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' Finds the record by ID and does nothing if no record has it. Otherwise it stores the new
    ''' value and, unless bypassWebUpdate is set, pushes the formatted cell text into the grid row.
    ''' </summary>
    Public Sub picturegrid_doUpdateData(ByVal id As Integer, ByVal columnName As String, ByVal columnValue As String, Optional ByVal bypassWebUpdate As Boolean = False) Implements FormSnapToggleFullScreen.picturegrid_doUpdateData
        Dim idx As Integer = tblPictures.FindIndex(Function(x) x.ID = id)

        If idx > -1 Then
            Select Case columnName

                Case "filename"
                    tblPictures(idx).filename = columnValue
                    If Not bypassWebUpdate Then execJSScript(WebBrowser2, "updateRowDataById(""" & id & """,""filename"",""" & convertmPicturestoDisplayString(tblPictures(idx), "filename", idx, False) & """);", True)

                Case "filedate"
                    tblPictures(idx).filedate = CDate(columnValue)
                    If Not bypassWebUpdate Then execJSScript(WebBrowser2, "updateRowDataById(""" & id & """,""filedate"",""" & convertmPicturestoDisplayString(tblPictures(idx), "filedate", idx, False) & """);", True)

                Case "dimensions"
                    ' columnValue must have the form width x height, for example "1920x1080",
                    ' which gives width 1920 and height 1080. Without an "x" there is no second
                    ' part to read.
                    tblPictures(idx).width = CInt(columnValue.Split("x"c)(0))
                    tblPictures(idx).height = CInt(columnValue.Split("x"c)(1))
                    ' The grid addresses the dimensions cell by the "width" column key, not by
                    ' "dimensions".
                    If Not bypassWebUpdate Then execJSScript(WebBrowser2, "updateRowDataById(""" & id & """,""width"",""" & convertmPicturestoDisplayString(tblPictures(idx), "dimensions", idx, False) & """);", True)

                Case "rating"
                    tblPictures(idx).rating = CByte(columnValue)
                    If Not bypassWebUpdate Then execJSScript(WebBrowser2, "updateRowDataById(""" & id & """,""rating"",""" & convertmPicturestoDisplayString(tblPictures(idx), "rating", idx, False) & """);", True)

                Case "tags"
                    tblPictures(idx).tags = columnValue
                    ' Tags and title are HTML-encoded here instead of going through
                    ' convertmPicturestoDisplayString.
                    If Not bypassWebUpdate Then execJSScript(WebBrowser2, "updateRowDataById(""" & id & """,""tags"",""" & System.Net.WebUtility.HtmlEncode(tblPictures(idx).tags) & """);", True)

                Case "title"
                    tblPictures(idx).title = columnValue
                    If Not bypassWebUpdate Then execJSScript(WebBrowser2, "updateRowDataById(""" & id & """,""title"",""" & System.Net.WebUtility.HtmlEncode(tblPictures(idx).title) & """);", True)

            End Select
        End If
    End Sub

    Public Sub picturegrid_doToggleRowSelection(idx As Integer, selected As Boolean, Optional ByVal toggleit As Boolean = False, Optional ByVal scrollintoview As Boolean = True) Implements FormSnapToggleFullScreen.picturegrid_doToggleRowSelection
        ' In toggle mode the selected argument is ignored: the row is deselected if its ID is
        ' already selected, and selected otherwise.
        If toggleit Then
            selected = True
            If getSelectedImages_ContainsID(tblPictures(idx).ID) Then selected = False
        End If
        execJSScript(WebBrowser2, "doToggleRowSelection(" & idx & "," & IIf(selected, "1", "0") & "," & IIf(scrollintoview, "1", "0") & ");", True)
    End Sub

    ''' <summary>
    ''' Reloads the image object, then stamps every grid element with its current list index as
    ''' data-position so the grid order matches tblPictures. It also resolves each thumbnail path,
    ''' rebuilds the grid data and clears the selection.
    ''' </summary>
    Public Sub doRefreshPictureRecordset(ByVal status As String)
        doReloadImageObject(False, status, False)

        For i As Integer = 0 To tblPictures.Count - 1
            Dim bImageExists As Boolean = False
            Dim thumbFilename As String = ""

            ' Once all pictures are loaded, the per-image check in the page is skipped.
            If bAllPicsLoaded = True Then
                bImageExists = True
            Else
                ' Asks the page whether the image element exists and counts it only when the
                ' script returns 1. Records without an element keep their old thumbname.
                If WebBrowser2.Document.InvokeScript("eval", New Object() {addExecScriptErrorHandling("doesEZFPImageExist(" & tblPictures(i).ID & ");")}) = 1 Then bImageExists = True
            End If

            If bImageExists = True Then

                'Fix the data-position for the image location in the grid
                If g_UseImageISOLayout = True Then execJSScript(WebBrowser2, "$('#" & tblPictures(i).ID & "_td').attr('data-position', '" & i & "');", True)
                execJSScript(WebBrowser2, "$('#" & tblPictures(i).ID & "').attr('data-position', '" & i & "');", True)
                execJSScript(WebBrowser2, "$('#" & tblPictures(i).ID & "_cbx').attr('data-position', '" & i & "');", True)

                thumbFilename = getImageThumbnailByID(CInt(tblPictures(i).ID))
                validateImageThumbFilenameLength(thumbFilename)
                tblPictures(i).thumbname = ezfpImageThumbFolder & thumbFilename

            End If
        Next

        execJSScript(WebBrowser2, "initColorbox();", True)
        If g_UseImageISOLayout = True Then
            ' updateSortData must run before the sortBy call so that isotope sorts on the new
            ' data-position values rather than the old ones.
            execJSScript(WebBrowser2, "$('#container').isotope('updateSortData', $('.item') ); $('#container').isotope('reLayout');", True)
            execJSScript(WebBrowser2, "$('#container').isotope({ sortBy: 'position', sortAscending: true });", True)
        End If
        doExportPictureDataToJson()
        execJSScript(WebBrowser2, "doAddGridData(0);", True)

        doUnselectAllPictures(False, False)
        doUpdateImageTotalsOnPage()

        displayStatus("", False, -1, False)

    End Sub

    Private Sub doUpdateImageTotalsOnPage()
        ' The format "###,###,##0" turns 12345 into "12,345". With filters active the header
        ' reads, for example, "12 of 345 images".
        If g_ezfp_image_filters.hasFilters = True Then
            execJSScript(Me.WebBrowser2, "$('#ezfp-image-header-cnt-display').text('" & Format(totalPictureCount, "###,###,##0") & " of " & Format(g_ezfp_image_filters.originalCount, "###,###,##0") & " images')", True)
        Else
            execJSScript(Me.WebBrowser2, "$('#ezfp-image-header-cnt-display').text('" & Format(totalPictureCount, "###,###,##0") & " images')", True)
        End If
    End Sub

    ''' <summary>
    ''' Returns "" when tblPictures is Nothing. Otherwise the cached title is returned, loaded first
    ''' if it is still "U".
    ''' </summary>
    Public Function picturegrid_doGetTitle(pfullpath As String, pfilename As String, pid As String, idx As Integer, Optional forceget As Boolean = False, Optional rawonly As Boolean = False, Optional bypassUIUpdate As Boolean = False) As String Implements FormSnapToggleFullScreen.picturegrid_doGetTitle
        Dim sDefault As String = ""

        If IsNothing(tblPictures) = False Then
            If tblPictures(idx).title.Equals("U") = True Then
                ' If titles are hidden and forceget is not set, the title becomes "". It is then
                ' no longer "U" and will not be looked up on later calls.
                If showImageTitle() Or forceget Then
                    tblPictures(idx).title = doGetImageTitle(pfullpath & pfilename, rawonly)
                    ' Saves the title so that the record and the stored value agree.
                    saveImageTitle(CInt(pid), pfullpath & pfilename, tblPictures(idx).title, bypassUIUpdate, False)
                Else
                    tblPictures(idx).title = ""
                End If
            End If
            Return tblPictures(idx).title
        End If

        Return sDefault
    End Function

    ''' <summary>
    ''' Builds the tag HTML for one picture, loading the keywords only while the record's tags are
    ''' still "U". typ 1 returns the bare tag markup; any other value wraps it in a div with id "g"
    ''' &amp; pid &amp; "_tags".
    ''' </summary>
    Public Function picturegrid_doGetTagInfo(pfullpath As String, pfilename As String, pid As String, idx As Integer, typ As Integer, Optional highlightpicture As Boolean = False, Optional bypassRecordUpdate As Boolean = False) As String Implements FormSnapToggleFullScreen.picturegrid_doGetTagInfo
        Dim tagCrits As New Dictionary(Of String, String)
        Dim strTagOutput As String = ""
        Dim tagDivBegin = "<div class='advanced_tags scrolltheme ezfp-tag-gdetails' id='g" & pid & "_tags'>"

        If tblPictures(idx).tags = "U" Then

            loadAssignedKeywords(pfullpath & pfilename, tagCrits, Nothing, Nothing, 3, False, True, pid, False)
            If tagCrits.Count > 0 Then
                doBuildMediaTags(pid, tagCrits, strTagOutput, "", highlightpicture, 0, False, 2, False, "")
            End If
            ' The dictionary is only a scratch holder for this call.
            tagCrits.Clear()

            ' With bypassRecordUpdate the record stays "U", so the next call loads the keywords
            ' again.
            If bypassRecordUpdate = False Then tblPictures(idx).tags = strTagOutput

            Select Case typ
                Case 1 'This returns the tags only if it has been initialized
                    Return strTagOutput
                Case Else 'This returns and creates the tags if it hasn't been initialized
                    Return tagDivBegin & strTagOutput & "</div>"
            End Select
        Else
            Select Case typ
                Case 1 'This returns the tags only if it has been initialized
                    Return tblPictures(idx).tags
                Case Else 'This returns and creates the tags if it hasn't been initialized
                    Return tagDivBegin & tblPictures(idx).tags & "</div>"
            End Select
        End If

    End Function

    ''' <summary>
    ''' Repeats full passes over gFolderListing until a pass finds no unprocessed node, so nodes
    ''' added while the worker runs are also picked up.
    ''' </summary>
    Private Sub bgwFolderListing_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwFolderListing.DoWork

        Dim flagVal As Boolean = True
        Dim x As Integer

        Do While flagVal = True
            flagVal = False

            For x = 0 To gFolderListing.Count - 1
                If gFolderListing.Values(x).processed = False Then
                    flagVal = True

                    Dim gNode As folderNodeInfo = gFolderListing.Values(x)
                    gNode.processed = True
                    ' Sets processed before the subfolder check, and the updated node is written
                    ' back under the key made of mtype followed by folder.
                    gNode.hassubdirs = doesFolderHaveSubFolders(gNode.folder, 2)

                    gFolderListing(gNode.mtype & gNode.folder) = gNode

                    'Call the progress changed event
                    bgwFolderListing.ReportProgress(1, gNode)
                End If

            Next
        Loop

    End Sub

    ''' <summary>
    ''' Runs on the UI thread for each node the worker reports. It resets the tree node only when
    ''' the folder has subfolders, so expanding that node loads its children again.
    ''' </summary>
    Private Sub bgwFolderListing_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgwFolderListing.ProgressChanged
        Dim gNode As folderNodeInfo = CType(e.UserState, folderNodeInfo)
        Dim subscrpt As String = ""

        ' The tree key comes from gFolderNodeIDs when the folder is registered there; otherwise it
        ' is derived from the folder path with stripCharacters.
        If gFolderNodeIDs.ContainsKey(gNode.folder) Then
            subscrpt = gFolderNodeIDs(gNode.folder)
        Else
            subscrpt = stripCharacters(gNode.folder)
        End If

        If gNode.hassubdirs = True Then
            ' mtype 0 selects the video folder tree; any other value selects the picture folder
            ' tree.
            Dim ex As EZFP_Webbrowser = IIf(gNode.mtype = 0, wbFolderVids, wbFolderPics)
            execJSScript(ex, "$(""#tree"").fancytree(""getTree"").getNodeByKey(""" & subscrpt & """).resetLazy();", False)
        End If

    End Sub

    Private Sub bgwFolderListing_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwFolderListing.RunWorkerCompleted
        ' Empties the listing after the worker finishes, so the next run starts with only newly
        ' added folders.
        gFolderListing.Clear()
    End Sub

    Public Sub doLogFolderEvent(e As String) Implements FormSnapToggleFullScreen.doLogFolderEvent
    End Sub

    Public Sub doShowTreeTagThumbnail(tagkey As String, extraclasses As String)
        ' A tag edit sets this flag. The next hover is swallowed once and the flag is cleared.
        If g_IsEditTagEvent = True Then
            g_IsEditTagEvent = False
            Exit Sub
        End If

        Dim bShowMouseoverFolderThumb As Boolean = frmSettings.chkShowMouseoverFolderThumbnail.Checked
        If bShowMouseoverFolderThumb = False Then Exit Sub

        Try
            ' The key is split on "_", and parts 1 and 2 index into searchCrit. For example, a key
            ' ending "_2_5" reads searchCrit(2)(5) as the tag name.
            Dim tKeyParts = Split(tagkey, "_")

            If extraclasses.Contains("ezfpshowpics") = True Then 'Is Media Tag Directory

                ' sortIdx starts at -1, and an image is shown only when hasCustomTagImage leaves
                ' it at a valid index.
                Dim sortIdx As Integer = -1
                Dim sTagName As String = CStr(searchCrit(CInt(tKeyParts(1)))(CInt(tKeyParts(2))))
                hasCustomTagImage(sTagName, "", "", "", False, sortIdx, "", False, False, False)
                If sortIdx > -1 Then doGlobalShowTagImageByIdx(sortIdx, sTagName, Me)

            End If

        Catch msgex As Exception
        End Try
    End Sub


    Public Sub doToggleTagPageBackground(mtype As Integer) Implements FormSnapToggleFullScreen.doToggleTagPageBackground
        ' The alternative colour is the page background shifted by calcHighlightBorder with an
        ' amount of 30.
        Dim sFieldBackColor As String = ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageBackcolor, Nothing, 30, True))

        ' mtype 2 targets the video tag browser; any other value targets the picture one. While
        ' search mode is checked, the list uses the plain page background with "#" prepended;
        ' otherwise it uses the shifted colour.
        execJSScript(If(mtype = 2, wbTagsVids, wbTagsPics), "$('ul.fancytree-container').css('background-color','" & _
                     If(If(mtype = 2, rbVidTagsSearch.Checked, rbPicTagsSearch.Checked) = True, "#" & g_programColors.cPageBackcolor, sFieldBackColor) & "');", False)
    End Sub

End Class

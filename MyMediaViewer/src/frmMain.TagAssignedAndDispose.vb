' Builds an HTML list of the keyword rows whose keytags contain a given tag, on a background
' worker, and hands that HTML either to the cast editor or to the main web view. The HTML is
' grouped into categories, folders and individual media items. The DoWork handler reads the form's
' mediaType and db connection and appends into the argument's MyHTML builder. RunWorkerCompleted
' receives the same object through e.Result. The rest of the file handles lightbox menu commands,
' switches video tool menu items while the video tools window is open, bulk-sets video or image
' titles to their file names with progress shown, and disposes designer components.
Imports System.Threading
Imports System.ComponentModel
Imports System.IO
Imports System.Data.SqlServerCe
Imports MyMediaviewer.frmMain
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports System.Math
Imports ExpTreeLib
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports ThreadState = System.Threading.ThreadState

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen


    'Required by the Windows Form Designer

#Region "Tag assignments"

    ''' <summary>
    ''' Runs three queries in a fixed order (categories, folders, single media items), each followed
    ''' by a header and its sorted rows, and returns the filled TagAssignedObject through e.Result;
    ''' if cancellation is already pending on entry nothing is built.
    ''' </summary>
    Private Sub bgwTagAssigned_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwTagAssigned.DoWork
        If Not bgwTagAssigned.CancellationPending = True Then

            ' MyHTML is appended to, never reset, so anything already in the builder stays ahead
            ' of the generated list.
            Dim l_TagAssignedObject As TagAssignedObject = e.Argument
            Dim cnt As Integer = 0
            ' Counts every row read across all three groups, whether or not it produced a visible
            ' entry; zero triggers the "Not assigned" message at the end.
            Dim ro_cnt As Integer = 0
            Dim detailTable As New Dictionary(Of String, String)
            ' Set when a group emitted rows, so the next group with rows gets a spacer div before
            ' its header.
            Dim blHasData As Boolean = False
            Dim lvTagTotal As Integer = 0
            ' Only the first 100 group-3 rows get a name lookup; later ones are counted and
            ' dropped, e.g. 130 matches give at most 100 entries plus "(30 more not shown)".
            Dim lvTagTotalLimit As Integer = 100

            For l_keywordtype As Integer = 1 To 3
                If Not bgwTagAssigned.CancellationPending = True Then
                    Dim sqlWhere As String = ""
                    Dim rowdata As String = ""
                    ' Maps sort key to label, remote ID and group number joined with UDELIM;
                    ' cleared for each group so every group is sorted on its own.
                    detailTable.Clear()

                    ' Group 1 picks the category keyword type, group 2 both single and multiple
                    ' folder types, group 3 the per-item type, with separate enum values for video
                    ' and image mode.
                    Select Case mediaType
                        Case Is = mediaTypeEnum.VIDEO
                            'MOVIES
                            Select Case l_keywordtype
                                Case Is = 1 'CATEGORIES
                                    sqlWhere = "type = " & keywordTypeEnum.CATEGORY
                                Case Is = 2 'FOLDERS
                                    sqlWhere = "(type = " & keywordTypeEnum.FOLDER & " OR type = " & keywordTypeEnum.MULTIPLEFOLDER & ")"
                                Case Is = 3 'JUST "Movies"
                                    sqlWhere = "type = " & keywordTypeEnum.MOVIE
                            End Select

                        Case Is = mediaTypeEnum.IMAGE
                            'IMAGES
                            Select Case l_keywordtype
                                Case Is = 1 'CATEGORIES
                                    sqlWhere = "type = " & keywordTypeEnum.PICTURE_CATEGORY
                                Case Is = 2 'FOLDERS
                                    sqlWhere = "(type = " & keywordTypeEnum.PICTURE_FOLDER & " OR type = " & keywordTypeEnum.PICTURE_MULTIPLEFOLDER & ")"
                                Case Is = 3 'JUST "Pictures"
                                    sqlWhere = "type = " & keywordTypeEnum.PICTURE
                            End Select
                    End Select

                    'GET ALL KEYWORDS AVAILABLE
                    Dim tmpEntityServerConnection As New SqlCeConnection
                    ' Opens its own SqlCeConnection from the store connection string underlying
                    ' db's EntityConnection; the Finally block disposes it even when the query
                    ' throws.
                    Try
                        tmpEntityServerConnection.ConnectionString = DirectCast(db.Connection, System.Data.EntityClient.EntityConnection).StoreConnection.ConnectionString
                        Using gkw_cmd As SqlCeCommand = New SqlCeCommand
                            gkw_cmd.Connection = tmpEntityServerConnection
                            ' sqlWhere is built only from enum constants; the tag itself travels
                            ' as a parameter.
                            gkw_cmd.CommandText = "SELECT * FROM keyword WHERE " & sqlWhere & " AND keytags LIKE @tag ESCAPE '!' ORDER BY keyword"
                            ' The escaped tag is wrapped in double quotes and matched anywhere in
                            ' keytags, so it matches only a whole quoted occurrence, e.g. tag red
                            ' does not match a keytags value holding "reddish".
                            gkw_cmd.Parameters.AddWithValue("@tag", "%" & """" & escapeLikePattern(l_TagAssignedObject.Tag) & """" & "%")
                            tmpEntityServerConnection.Open()

                            ' ExecuteResultSet returns a SqlCeResultSet, used here through its
                            ' SqlCeDataReader base for HasRows and Read.
                            Using gkw_rsultset As SqlCeDataReader = gkw_cmd.ExecuteResultSet(ResultSetOptions.Scrollable)

                                ' The header is written as soon as the query returns rows, even if
                                ' none of them later reach detailTable, which leaves a header with
                                ' no rows under it.
                                If gkw_rsultset.HasRows = True Then

                                    If blHasData = True Then
                                        blHasData = False
                                        ' Separates this group from the previous one; the flag is
                                        ' cleared and set again only if this group also produces
                                        ' rows.
                                        l_TagAssignedObject.MyHTML.Append("<div class=""ezfp-row-spacer""></div>")
                                    End If

                                    'ADD THE HEADER
                                    l_TagAssignedObject.MyHTML.Append("<div class='ezfp-header-row'>")
                                    ' Group 3's header depends on media mode; any other mediaType
                                    ' leaves the header div empty.
                                    Select Case l_keywordtype
                                        Case Is = 1 'CATEGORIES
                                            l_TagAssignedObject.MyHTML.Append("Categories")
                                        Case Is = 2 'FOLDERS
                                            l_TagAssignedObject.MyHTML.Append("Folders")
                                        Case Is = 3
                                            Select Case mediaType
                                                Case Is = mediaTypeEnum.VIDEO
                                                    l_TagAssignedObject.MyHTML.Append("Videos")
                                                Case Is = mediaTypeEnum.IMAGE
                                                    l_TagAssignedObject.MyHTML.Append("Images")
                                            End Select
                                    End Select
                                    l_TagAssignedObject.MyHTML.Append("</div>")


                                    Do While (gkw_rsultset.Read)
                                        ro_cnt += 1

                                        Dim l_label As String = ""
                                        Dim l_sortFld As String = ""
                                        Select Case l_keywordtype
                                            ' For categories and folders the keyword text, with
                                            ' its "Category: ", "Folder: " or "Multiple Folders: "
                                            ' prefix removed, is both label and sort key, so a
                                            ' repeated name keeps only its first row.
                                            Case Is = 1, 2 'CATEGORIES, FOLDERS
                                                If Not IsDBNull(gkw_rsultset.Item("keyword")) Then
                                                    l_sortFld = gkw_rsultset.Item("keyword").ToString
                                                    l_sortFld = l_sortFld.Replace("Category: ", "").Replace("Folder: ", "").Replace("Multiple Folders: ", "")
                                                    l_label = l_sortFld
                                                End If
                                            Case Is = 3 '"Movies"
                                                ' Only group 3 increments this, so the limit and the
                                                ' truncation note apply to media items alone.
                                                lvTagTotal += 1

                                                'CHECK TO SKIP GETTING LABEL
                                                If lvTagTotal > lvTagTotalLimit Then
                                                    ' Blank key means the row is skipped below, though
                                                    ' it still counts toward ro_cnt and lvTagTotal.
                                                    l_label = ""
                                                    l_sortFld = ""
                                                Else
                                                    Select Case mediaType
                                                        Case Is = mediaTypeEnum.VIDEO
                                                            'Get Movie Name
                                                            Dim g As String = getMovieNameById(gkw_rsultset.Item("remoteID"))
                                                            If g Is Nothing Then g = ""
                                                            l_sortFld = g
                                                        Case Is = mediaTypeEnum.IMAGE
                                                            'Get Picture Name
                                                            Dim g As String = getPictureNameById(gkw_rsultset.Item("remoteID"))
                                                            If g Is Nothing Then g = ""
                                                            l_sortFld = g
                                                    End Select

                                                    If IsNothing(l_sortFld) = False Then
                                                        l_label = l_sortFld

                                                        ' The label keeps the full name while the sort key
                                                        ' is derived from it by splitFileAndPath; repeated
                                                        ' keys get "1" appended until unique, so two items
                                                        ' with key a.mp4 become a.mp4 and a.mp41 and both
                                                        ' are listed.
                                                        l_sortFld = "" & "" & splitFileAndPath(l_label, False)

                                                        While (detailTable.ContainsKey(l_sortFld))
                                                            l_sortFld &= "1"
                                                        End While
                                                    End If
                                                End If

                                        End Select

                                        If IsNothing(l_sortFld) Then l_sortFld = ""
                                        ' Blank keys are never added, and for groups 1 and 2 a key
                                        ' already present is dropped.
                                        If l_sortFld.Trim.Length > 0 AndAlso detailTable.ContainsKey(l_sortFld) = False Then
                                            ' Stored as label, remote ID and group number; split
                                            ' again below into v(0), v(1) and v(2).
                                            detailTable.Add(l_sortFld, "" & l_label & UDELIM & gkw_rsultset.Item("remoteID") & UDELIM & l_keywordtype)
                                        End If

                                    Loop 'READ

                                    If detailTable.Count > 0 Then

                                        blHasData = True

                                        ' List.Sort with the default string comparer orders keys
                                        ' culture-sensitively, not by ordinal value.
                                        Dim ll As List(Of String) = detailTable.Keys.ToList()
                                        ll.Sort()

                                        ' Restarted for each group, so the second, fourth and
                                        ' other even rows of every group get the oddrow class.
                                        cnt = 0
                                        For Each ky As String In ll
                                            cnt += 1

                                            Dim v() As String = Split(detailTable.Item(ky), UDELIM)

                                            'ADD
                                            l_TagAssignedObject.MyHTML.Append("<div data-type=""" & v(2) & """ data-id=""" & v(1) & """ class=""" & IIf(cnt Mod 2 = 0, "oddrow ", "") & "ezfp-row drow hh2""")
                                            ' v(2) is a string, and VB converts it to compare
                                            ' against the integer cases.
                                            Select Case v(2)
                                                Case Is = 1, 2 'FOLDER, CATEGORIES
                                                    l_TagAssignedObject.MyHTML.Append(">")
                                                    l_TagAssignedObject.MyHTML.Append(v(0))
                                                Case Is = 3
                                                    'GET THE TITLE
                                                    Dim titleTitle As String = getMediaDataByID(v(1), "title", mediaType, "")
                                                    Dim titleFilename As String = System.IO.Path.GetFileNameWithoutExtension(v(0))
                                                    If String.Compare(titleFilename, titleTitle, StringComparison.InvariantCultureIgnoreCase) = 0 Then titleTitle = ""

                                                    ' The full label becomes the tooltip; the bottom
                                                    ' border is added only for Movies requests.
                                                    l_TagAssignedObject.MyHTML.Append(" title=" & """" & v(0) & """ style=""padding:20px 0px 20px 0px;" & IIf(l_TagAssignedObject.Typ = ItemCategoryAssignmentTypeEnum.Movies, " border-bottom:1px solid #1F2127;", "") & """>")

                                                    Select Case mediaType
                                                        Case mediaTypeEnum.VIDEO
                                                            'THUMBNAIL
                                                            Dim vtn = g_VideoThumbnailTools.getVideoThumbnail(v(0), v(1), False, "")
                                                            If System.IO.File.Exists(vtn) Then l_TagAssignedObject.MyHTML.Append("<img " & "style=""height:100px; width:auto;"" " & "src=""" & vtn & """>")

                                                        Case mediaTypeEnum.IMAGE

                                                    End Select

                                                    'TITLE
                                                    l_TagAssignedObject.MyHTML.Append("<span" & IIf(mediaType = mediaTypeEnum.IMAGE, "", " style=""display:block; margin-top:8px;""") & IIf(l_TagAssignedObject.Typ = ItemCategoryAssignmentTypeEnum.Movies, " class=""lightbox-detail""", "") & ">" & titleFilename & IIf(titleTitle.Length > 0, " - " & titleTitle, "") & "</span>")
                                                Case Else

                                            End Select

                                            l_TagAssignedObject.MyHTML.Append("</div>")
                                        Next

                                        'ADD TRUNCATED
                                        If lvTagTotal > lvTagTotalLimit Then
                                            l_TagAssignedObject.MyHTML.Append("<div class=""hh2bold"">")
                                            l_TagAssignedObject.MyHTML.Append("<span" & IIf(mediaType = mediaTypeEnum.IMAGE, "", " style=""display:block; margin-top:8px;""") & IIf(l_TagAssignedObject.Typ = ItemCategoryAssignmentTypeEnum.Movies, " class=""lightbox-detail""", "") & ">" & "(" & lvTagTotal - lvTagTotalLimit & " more not shown)" & "</span>")

                                            l_TagAssignedObject.MyHTML.Append("</div>")
                                        End If

                                    End If  'detailtable


                                End If  'hasrows
                                ' The reader is closed before the Using blocks dispose it and the
                                ' command.
                                gkw_rsultset.Close()
                            End Using   'using reader
                        End Using   'using cmd
                        tmpEntityServerConnection.Close()
                    Finally
                        If Not tmpEntityServerConnection Is Nothing Then
                            tmpEntityServerConnection.Dispose()
                        End If
                    End Try


                End If  'cancel
            Next

            ' The message appears only when no group returned any row and the work was not
            ' cancelled.
            If Not bgwTagAssigned.CancellationPending = True Then
                If ro_cnt = 0 Then
                    l_TagAssignedObject.MyHTML.Append("<div style='margin-top:15px;' class='ezfp-row hh2'>" & "Not assigned to any " & IIf(mediaType = mediaTypeEnum.IMAGE, "images", "videos") & "</div>")
                End If
            End If

            ' Returns the same object whose builder was filled, for RunWorkerCompleted to consume.
            e.Result = l_TagAssignedObject

        End If
    End Sub

    ''' <summary>
    ''' Runs after DoWork; Cast requests go to frmEditCast only if it is visible, Movies requests go
    ''' into #panel-castassigned in WebBrowser1, and any other Typ is ignored.
    ''' </summary>
    Private Sub bgwTagAssigned_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwTagAssigned.RunWorkerCompleted
        If Not bgwTagAssigned.CancellationPending = True Then
            Dim l_TagAssignedObject As TagAssignedObject = e.Result

            Select Case l_TagAssignedObject.Typ
                Case ItemCategoryAssignmentTypeEnum.Cast
                    If frmEditCast.Visible Then
                        frmEditCast.doSetAssignedDetails(l_TagAssignedObject.MyHTML.ToString())
                    End If
                Case ItemCategoryAssignmentTypeEnum.Movies

                    With WebBrowser1
                        ' The HTML is placed inside a double-quoted script string after
                        ' EscapeHTML; in this panel header rows carry the
                        ' ezfp-tagassigned-header-row class instead.
                        .execJSScript("$(""#panel-castassigned"").html(""" & EscapeHTML(l_TagAssignedObject.MyHTML.ToString.Replace("ezfp-header-row", "ezfp-tagassigned-header-row")) & """);", False)
                        ' Resets the panel to the top so the new list starts in view.
                        .execJSScript("$(""#panel-castassigned"").scrollTop(0);", False)
                    End With
            End Select
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Opens the lightbox for the video at the selected grid row, passing its id and row index.
    ''' </summary>
    Private Sub LightboxViewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LightboxViewToolStripMenuItem.Click
        If videogrid_getSelectedGridRowsCount() > 0 Then
            doShowVideoThumbnail(0, videogrid_getRowDataByIndex(videogrid_getIndexOfSelectedRow(), "id"), videogrid_getIndexOfSelectedRow, False)
        End If
    End Sub

    Private Sub LightboxViewToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles LightboxViewToolStripMenuItem1.Click
        If getSelectedImages_Count() > 0 Then
            With WebBrowser2
                ' Passes the position in tblPictures of the first selected picture.
                .execJSScript("showImageLightboxByPosition(" & tblPictures.FindIndex(Function(t) t.selected) & ");", False)
            End With
        End If
    End Sub

    ''' <summary>
    ''' While frmVideoTools is visible, the combine item is renamed "Add to combine list" and every
    ''' other menu item is disabled; when it is hidden, the combine text comes from the descriptions
    ''' table and the others are enabled again. Separators and other non-menu items are left alone.
    ''' </summary>
    Public Sub VideoToolsMenuItemDropDownOpening(sender As Object, e As EventArgs)
        For Each i As ToolStripItem In sender.dropdown.items
            If TypeOf (i) Is ToolStripMenuItem Then
                If i.Name.Equals("mnuVideoTools" & VIDEO_TOOL_COMBINEVIDEOS) Then
                    If frmVideoTools.Visible Then
                        i.Text = "Add to combine list"
                    Else
                        i.Text = EZFP_VIDEO_TOOL_DESCRIPTIONS(CInt(VIDEO_TOOL_COMBINEVIDEOS))
                    End If
                Else
                    i.Enabled = Not frmVideoTools.Visible
                End If
            End If
        Next
    End Sub

    Private Sub SetTitleToFilenameToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetTitleToFilenameToolStripMenuItem.Click
        ' Runs only when media is selected and the user confirms; the count in the prompt is taken
        ' before any update starts.
        If ensureMediaIsSelected(False) Then
            Dim selectedcount As Integer = g_videoSelectedParams.Count
            Select Case frmEZFPMessageBox.showEZFPMsgBox("Set the title to the filename for " & selectedcount & " selected video(s)?", vbQuestion, vbYesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                Case MsgBoxResult.Yes
                    ' An exception ends the loop for the rest of the selection. The status is
                    ' still cleared and the error is shown instead of "Done".
                    Try
                        ' Each step looks up the dictionary key at the same position in Keys, so
                        ' the order follows the dictionary's enumeration order.
                        For l_rowIDX As Integer = 0 To g_videoSelectedParams.Count - 1
                            ' Percent is rounded by CInt, e.g. item 3 of 8 gives 37.5, which
                            ' rounds to 38.
                            displayStatus("Updating: " & l_rowIDX + 1 & " of " & selectedcount, False, CInt((l_rowIDX + 1) / selectedcount * 100), False)
                            ' The new title is the file name without its extension; the full path
                            ' is built from fullpath and filename.
                            saveVideoTitle(CInt(g_videoSelectedParams(g_videoSelectedParams.Keys(l_rowIDX)).ID), IO.Path.Combine(g_videoSelectedParams(g_videoSelectedParams.Keys(l_rowIDX)).fullpath, g_videoSelectedParams(g_videoSelectedParams.Keys(l_rowIDX)).filename), IO.Path.GetFileNameWithoutExtension(g_videoSelectedParams(g_videoSelectedParams.Keys(l_rowIDX)).filename), False, False)
                        Next
                    Catch ex As Exception
                        ' Clears the progress display before reporting the error and leaving, so
                        ' "Done" is not shown.
                        displayStatus("", False, -1, False)
                        doShowMessage(ex.Message)
                        Exit Sub
                    End Try
                    displayStatus("", False, -1, False)
                    doShowMessage("Done")
            End Select
        End If
    End Sub

    Private Sub SetTitleToFilenameToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SetTitleToFilenameToolStripMenuItem1.Click
        If ensureMediaIsSelected(False) Then
            ' The prompt and percentages use getSelectedImages_Count, while the loop walks the
            ' pictures flagged selected in tblPictures.
            Dim selectedcount As Integer = getSelectedImages_Count()
            Select Case frmEZFPMessageBox.showEZFPMsgBox("Set the title to the filename for " & selectedcount & " selected images(s)?", vbQuestion, vbYesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                Case MsgBoxResult.Yes
                    Try
                        Dim cnt As Integer = 0
                        For Each i In tblPictures.FindAll(Function(t) t.selected)
                            cnt += 1
                            ' E.g. item 1 of 3 gives 33.33, shown as 33.
                            displayStatus("Updating: " & cnt & " of " & selectedcount, False, CInt(cnt / selectedcount * 100), False)
                            ' Like the video case, the title becomes the file name without its
                            ' extension.
                            saveImageTitle(i.ID, IO.Path.Combine(i.fullpath, i.filename), IO.Path.GetFileNameWithoutExtension(i.filename), False, False)
                        Next
                    Catch ex As Exception
                        displayStatus("", False, -1, False)
                        doShowMessage(ex.Message)
                        Exit Sub
                    End Try
                    displayStatus("", False, -1, False)
                    doShowMessage("Done")
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Disposes the designer components only on an explicit dispose, and always calls the base
    ''' Dispose in the Finally block, even if that throws.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

' Builds the JSON node lists that the picture-folder tree loads when a node is expanded, and
' writes each list to a file under LocalAppDataTempFolder. doFolderPicExpanded handles the root,
' the Slideshows, Saved Searches and Recent Searches nodes and category folders, and hands "Image
' Folders" to imageFoldersOnly_doFolderPicExpanded, which lists drive roots or the subfolders of a
' path. Both fill a list in gEZFP_MediaFolderCache whose entries hold a path, UDELIM, and then a
' "1"/"0" subfolder flag or EZFP_CATEGORY, and then turn each entry into a node object. Each
' object is left open: " }, " is written before every later object and a single " } " after the
' loop. Expanding the root also runs doBuildFolderWebPage after the file is written.
#Region "Imports Statements"

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.IO
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Windows.Forms
Imports MyMediaViewer.module1
Imports MyMediaViewer.module2
Imports Ionic.Zip
Imports MetadataExtractor
Imports Color = System.Drawing.Color
Imports Directory = System.IO.Directory
Imports File = System.IO.File
Imports Image = System.Drawing.Image
Imports Path = System.IO.Path
Imports Point = System.Drawing.Point
Imports MediaInfoNET

#End Region

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

#Region "Event Handlers"

    ''' <summary>
    ''' Writes picfoldersource.json for the folders-only view. For "Image Folders" it emits one lazy
    ''' node per distinct drive root. For any other path it emits that path's immediate child
    ''' folders, and marks a child lazy only when it has subfolders of its own.
    ''' </summary>
    Public Sub imageFoldersOnly_doFolderPicExpanded(ByVal activeNode As String, ByVal mtype As Integer)
        ' When the settings form asks for the old logic, that routine does all the work and
        ' nothing below runs.
        If frmSettings.chkUseOldFolderLogic.Checked Then
            imageFoldersOnly_doFolderPicExpandedOLD(activeNode, mtype)
            Exit Sub
        End If
        Dim parentNodeFullPath As String = ""
        Dim parentNodeName As String = ""
        Dim parentKeyID As String = ""
        Dim jsonImageFolderOnlyMediaSource As New System.Text.StringBuilder
        Select Case activeNode
            Case "Image Folders"

                ' The roots come only from entries already in imageFoldersOnly_subfolderDirList,
                ' which the Case Else branch rebuilds on each expansion. When that list is empty,
                ' the output is "[]".
                Dim rootFolders As New ArrayList
                If gEZFP_MediaFolderCache.imageFoldersOnly_subfolderDirList.Count > 0 Then

                    For Each fld As String In gEZFP_MediaFolderCache.imageFoldersOnly_subfolderDirList
                        ' Each entry is "path" & UDELIM & flag, so index 0 is the folder path.
                        parentNodeFullPath = Split(fld, UDELIM)(0)
                        ' Path.GetPathRoot turns "D:\Photos\2020" into "D:\", so every folder on
                        ' the same drive adds that root only once.
                        If Not rootFolders.Contains(Path.GetPathRoot(parentNodeFullPath)) Then
                            rootFolders.Add(Path.GetPathRoot(parentNodeFullPath))
                        End If
                    Next
                End If

                If rootFolders.Count > 0 Then
                    ' Sorting orders the root nodes by drive, e.g. "C:\" before "D:\".
                    rootFolders.Sort()
                    For Each rt As String In rootFolders
                        parentNodeFullPath = rt
                        ' Every object except the first is preceded by " }, ", which closes the
                        ' previous open object. The last one is closed by the " } " appended after
                        ' the Select.
                        If jsonImageFolderOnlyMediaSource.Length > 0 Then jsonImageFolderOnlyMediaSource.Append(" }, ")

                        Dim rtlbl As String = getRootFolderVolumeLabel(parentNodeFullPath)
                        ' Backslashes are doubled so that the path is a valid JSON string: "C:\"
                        ' becomes "C:\\".
                        parentNodeName = Replace(parentNodeFullPath, "\", "\\")
                        parentKeyID = stripCharacters(parentNodeFullPath)
                        jsonImageFolderOnlyMediaSource.Append("{ ""key"": """ & parentKeyID & """, ""title"": """ & parentNodeName & rtlbl & """, ""tooltip"": """ & parentNodeName & """, ""folder"": true")

                        jsonImageFolderOnlyMediaSource.Append(",  ""extraClasses"": ""ezfpcustomfolder ezfpselect ezfpfolderonlyview""")
                        ' Root nodes are always lazy, so their children are requested through
                        ' another call with the root path as activeNode.
                        jsonImageFolderOnlyMediaSource.Append(", ""lazy"": true")
                    Next
                End If

            Case Else
                ' The list is rebuilt from scratch for each expanded path, so entries from a
                ' previously expanded node are dropped.
                gEZFP_MediaFolderCache.imageFoldersOnly_subfolderDirList.Clear()
                Dim filteredFolders As New ArrayList
                For Each folder As String In gEZFP_MediaFolderCache.imageFoldersOnly_completefolderList
                    ' The comparison is case-insensitive, and a separator is appended only when
                    ' activeNode lacks one. With activeNode "D:\Pics", "d:\pics\2020\trip"
                    ' matches, but "D:\PicsOld" does not.
                    If LCase(folder).StartsWith(LCase(activeNode & If(activeNode.EndsWith("\") OrElse activeNode.EndsWith("/"), "", "\"))) Then
                        ' The prefix is removed with a text (case-insensitive) comparison, leaving
                        ' the relative part, e.g. "2020\trip". An empty remainder means the folder
                        ' is activeNode itself, and it is skipped.
                        Dim folderMinusRoot As String = Replace(folder, activeNode & IIf(activeNode.EndsWith("\"), "", "\"), "", 1, -1, CompareMethod.Text)
                        If folderMinusRoot.Trim.Length > 0 Then
                            If Not ArrayListContainsIgnoreCase(filteredFolders, folderMinusRoot) Then
                                filteredFolders.Add(folderMinusRoot)
                            End If
                        End If
                    End If
                Next
                ' The relative paths go through doCombineFolders before being turned back into
                ' full paths below.
                filteredFolders = doCombineFolders(filteredFolders, activeNode)
                For Each fld As String In filteredFolders
                    fld = activeNode & IIf(activeNode.EndsWith("\"), "", "\") & fld
                    ' The flag stored after UDELIM is "1" when doesFolderHaveSubFolders reports
                    ' children. It later decides whether the node is lazy.
                    gEZFP_MediaFolderCache.imageFoldersOnly_subfolderDirList.Add(fld & UDELIM & IIf(doesFolderHaveSubFolders(fld, mtype), "1", "0"))
                Next

                If gEZFP_MediaFolderCache.imageFoldersOnly_subfolderDirList.Count = 0 Then
                    ' When the cached complete folder list yields nothing under this path,
                    ' GetFolderDirectories fills the list instead.
                    GetFolderDirectories(activeNode, gEZFP_MediaFolderCache.imageFoldersOnly_subfolderDirList, 1)
                End If
                ' The sort runs on the whole "path & UDELIM & flag" string, which in practice
                ' orders the nodes by path.
                gEZFP_MediaFolderCache.imageFoldersOnly_subfolderDirList.Sort()
                If gEZFP_MediaFolderCache.imageFoldersOnly_subfolderDirList.Count > 0 Then
                    For Each fld As String In gEZFP_MediaFolderCache.imageFoldersOnly_subfolderDirList
                        Dim pts() As String = Split(fld, UDELIM)
                        parentNodeFullPath = pts(0)
                        ' A trailing backslash is removed, except on a drive root: "D:\Pics\"
                        ' becomes "D:\Pics", while "D:\" stays as it is.
                        If parentNodeFullPath.EndsWith("\") Then
                            If Not isFolderRootDrive(parentNodeFullPath) Then
                                parentNodeFullPath = parentNodeFullPath.Substring(0, parentNodeFullPath.Length - 1)
                            End If
                        End If

                        If jsonImageFolderOnlyMediaSource.Length > 0 Then jsonImageFolderOnlyMediaSource.Append(" }, ")
                        parentNodeName = Replace(parentNodeFullPath, "\", "\\")
                        ' Below the root, a key already recorded in gFolderNodeIDs is reused so
                        ' that the node keeps the same key between expansions. Otherwise the key
                        ' is derived from the path.
                        If activeNode <> EZFP_ROOT_FOLDER Then
                            If gFolderNodeIDs.ContainsKey(parentNodeFullPath) Then
                                parentKeyID = gFolderNodeIDs(parentNodeFullPath)
                            Else
                                parentKeyID = stripCharacters(parentNodeFullPath)
                            End If
                        Else
                            parentKeyID = stripCharacters(parentNodeFullPath)
                        End If

                        ' The title is made relative to the expanded node: with activeNode
                        ' "D:\Pics", "D:\Pics\2020" gets the title "2020". The tooltip keeps the
                        ' full path.
                        parentNodeFullPath = parentNodeFullPath.Replace(IIf(activeNode.EndsWith("\"), activeNode, activeNode & "\"), "")
                        parentNodeFullPath = parentNodeFullPath.Replace("\", "\\")
                        jsonImageFolderOnlyMediaSource.Append("{ ""key"": """ & parentKeyID & """, ""title"": """ & parentNodeFullPath & """, ""tooltip"": """ & parentNodeName & """, ""folder"": true")
                        jsonImageFolderOnlyMediaSource.Append(",  ""extraClasses"": ""ezfpcustomfolder ezfpselect ezfpfolderonlyview""")
                        If CInt(pts(1)) > 0 Then jsonImageFolderOnlyMediaSource.Append(", ""lazy"": true")

                    Next
                End If

        End Select
        ' Closes the last open object. When there are no nodes, the builder stays empty and the
        ' file holds "[]".
        If jsonImageFolderOnlyMediaSource.Length > 0 Then jsonImageFolderOnlyMediaSource.Append(" } ")

        QuickWriteFile(LocalAppDataTempFolder & "\picfoldersource.json", "[" & jsonImageFolderOnlyMediaSource.ToString & "]", False, False)
        ' The folder web page is rebuilt only when the tree root itself was expanded.
        If activeNode.Equals(EZFP_ROOT_FOLDER) Then doBuildFolderWebPage(mtype, True)
    End Sub


    ''' <summary>
    ''' Produces the JSON for one expanded node of the picture tree. category selects which
    ''' ezfp_ImageCategoryFolderList entry supplies the folders when a path is expanded. mtype
    ''' decides both which root nodes appear and which file receives the result.
    ''' </summary>
    Public Sub doFolderPicExpanded(ByVal activeNode As String, ByVal mtype As Integer, Optional ByVal category As String = "")
        Select Case activeNode
            ' For the root and the special nodes, picsubfolderDirList is not touched here, so
            ' whatever entries it already holds are rendered by the Case Else branch further down.
            Case EZFP_ROOT_FOLDER, EZFP_FAVORITE_IMAGES_STRING, EZFP_FAVORITE_FOLDERS_STRING, EZFP_QUICKACCESS_FOLDERS_STRING, "Slideshows", "Saved Searches", "Recent Searches", EZFP_IMAGE_CATEGORIES

            Case "Image Folders"
                imageFoldersOnly_doFolderPicExpanded(activeNode, mtype)
                ' Exit Sub is needed because the helper writes its own file. Without it, the code
                ' below would overwrite that file.
                Exit Sub

            Case Else
                gEZFP_MediaFolderCache.picsubfolderDirList.Clear()
                Dim filteredFolders As New ArrayList
                For Each folder In gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList(category)
                    ' The same prefix filter as in the folders-only view, except that it runs over
                    ' the folders of the chosen category and reads each item's path property.
                    If LCase(folder.path).StartsWith(LCase(activeNode & If(activeNode.EndsWith("\"), "", "\"))) Then
                        Dim folderMinusRoot As String = Replace(folder.path, activeNode & IIf(activeNode.EndsWith("\"), "", "\"), "", 1, -1, CompareMethod.Text)
                        If folderMinusRoot.Trim.Length > 0 Then
                            If Not ArrayListContainsIgnoreCase(filteredFolders, folderMinusRoot) Then
                                filteredFolders.Add(folderMinusRoot)
                            End If
                        End If
                    End If
                Next
                ' With mtype 3, a single matching subfolder is discarded, so the list stays empty
                ' and the GetFolderDirectories fallback below produces the children instead.
                If filteredFolders.Count = 1 And mtype.Equals(3) Then
                    filteredFolders.Clear()
                Else
                    filteredFolders = doCombineFolders(filteredFolders, activeNode)
                    For Each fld In filteredFolders
                        fld = activeNode & IIf(activeNode.EndsWith("\"), "", "\") & fld
                        gEZFP_MediaFolderCache.picsubfolderDirList.Add(fld & UDELIM & IIf(doesFolderHaveSubFolders(fld, mtype), "1", "0"))
                    Next

                End If
                If gEZFP_MediaFolderCache.picsubfolderDirList.Count = 0 Then
                    ' The fallback applies only to mtype 3. For mtype 101 an empty list produces
                    ' no child nodes.
                    Select Case mtype
                        Case 3
                            GetFolderDirectories(activeNode, gEZFP_MediaFolderCache.picsubfolderDirList, 1)
                    End Select

                End If
        End Select

        Dim parentNodeFullPath As String = ""
        Dim parentNodeName As String = ""
        Dim parentKeyID As String = ""
        Dim jsonPictureExpandedMediaSource As New StringBuilder
        Dim needToCloseParent As Boolean = False
        Dim needJsonChildren As Boolean = False
        ' Only the root gets the fixed top-level nodes. needJsonChildren records that the
        ' categories node is still open and waiting for a children array.
        If activeNode.Equals(EZFP_ROOT_FOLDER) Then
            Select Case mtype
                Case 3
                    ' The favourites and quick-access nodes carry no "key". The nodes that do have
                    ' keys use fixed strings, so the page can identify them on later expansion.
                    jsonPictureExpandedMediaSource.Append("{ ""title"": """ & EZFP_FAVORITE_IMAGES_STRING & """, ""tooltip"": """ & EZFP_FAVORITE_IMAGES_STRING & """, ""folder"": true, " & " ""hideCheckbox"": true, " & " ""extraClasses"": ""ezfpcustomfavorite""")
                    jsonPictureExpandedMediaSource.Append(" }, ")
                    jsonPictureExpandedMediaSource.Append("{ ""title"": """ & EZFP_FAVORITE_FOLDERS_STRING & """, ""tooltip"": """ & EZFP_FAVORITE_FOLDERS_STRING & """, ""folder"": true, " & " ""hideCheckbox"": true, " & " ""extraClasses"": ""ezfpcustomfavoritefolders""")
                    jsonPictureExpandedMediaSource.Append(" }, ")
                    jsonPictureExpandedMediaSource.Append("{ ""title"": """ & EZFP_QUICKACCESS_FOLDERS_STRING & """, ""tooltip"": """ & EZFP_QUICKACCESS_FOLDERS_STRING & """, ""folder"": true, " & " ""hideCheckbox"": true, " & " ""extraClasses"": ""ezfpcustomquickaccess""")
                    jsonPictureExpandedMediaSource.Append(" }, ")
                    jsonPictureExpandedMediaSource.Append("{ ""key"": ""ezfpslideshows"", ""title"": ""Slideshows" & doAddEditSettingsNodeOptions("ezfpslideshows", 5, False) & """, ""tooltip"": ""Slideshows"", ""folder"": true, " & " ""hideCheckbox"": true, " & " ""extraClasses"": ""ezfpcustomslideshow ezfpnoselect"", ""lazy"": true")
                    jsonPictureExpandedMediaSource.Append(" }, ")
                    jsonPictureExpandedMediaSource.Append("{ ""key"": ""ezfpsearches"", ""title"": ""Saved Searches" & doAddEditSettingsNodeOptions("ezfpsearches", 3, False) & """, ""tooltip"": ""Saved Searches"", ""folder"": true, " & " ""hideCheckbox"": true, " & " ""extraClasses"": ""ezfpcustomsearch ezfpnoselect"", ""lazy"": true")
                    jsonPictureExpandedMediaSource.Append(" }, ")
                    jsonPictureExpandedMediaSource.Append("{ ""key"": ""ezfprecentsearches"", ""title"": ""Recent Searches" & doAddEditSettingsNodeOptions("ezfprecentsearches", 1, True) & """, ""tooltip"": ""Recent Searches"", ""folder"": true, " & " ""hideCheckbox"": true, " & " ""extraClasses"": ""ezfpcustomrecentsearch ezfpnoselect"", ""lazy"": true")
                    jsonPictureExpandedMediaSource.Append(" }, ")
                    jsonPictureExpandedMediaSource.Append("{ ""key"": ""ezfpimagefolders"", ""title"": ""Image Folders"", ""tooltip"": ""Image Folders"", ""folder"": true, " & " ""hideCheckbox"": true, " & " ""extraClasses"": ""ezfpcustomfolder ezfpnoselect"", ""lazy"": true")
                    jsonPictureExpandedMediaSource.Append(" }, ")

            End Select

            ' The categories node is added at the root for every mtype, is shown expanded, and is
            ' deliberately left open so that category entries can be nested inside it.
            jsonPictureExpandedMediaSource.Append("{""key"": ""ezfpimagecategories"", ""title"": """ & EZFP_IMAGE_CATEGORIES & """, ""tooltip"": """ & EZFP_IMAGE_CATEGORIES & """, ""folder"": true, " & " ""expanded"": true, " & " ""hideCheckbox"": true, " & " ""extraClasses"": ""ezfprootcategory ezfpcustomcategory ezfpnoselect""")

            needJsonChildren = True
        End If
        Dim i As Integer
        Select Case activeNode
            Case "Slideshows"

                ' Slideshow nodes are keyed "i0", "i1", … by their position in
                ' ezfpUserMediaCollection(3). The title is inserted without JSON escaping.
                For i = 0 To ezfpUserMediaCollection(3).Count - 1
                    If jsonPictureExpandedMediaSource.Length > 0 Then jsonPictureExpandedMediaSource.Append(" }, ")
                    jsonPictureExpandedMediaSource.Append("{ ""key"": ""i" & i & """, ""title"": """ & ezfpUserMediaCollection(3)(i) & """, ""tooltip"": """ & ezfpUserMediaCollection(3)(i) & """, ""folder"": true, " & " ""hideCheckbox"": true, " & " ""extraClasses"": ""ezfpcustomslideshow""")

                Next

            Case "Saved Searches"

                For i = 0 To ezfpUserMediaCollection(2).Count - 1
                    If jsonPictureExpandedMediaSource.Length > 0 Then jsonPictureExpandedMediaSource.Append(" }, ")
                    ' JsonConvert.ToString returns an already quoted and escaped JSON string,
                    ' which is why no surrounding quote characters are added here.
                    jsonPictureExpandedMediaSource.Append("{ ""key"": ""s" & i & """, ""title"": " & Newtonsoft.Json.JsonConvert.ToString(ezfpUserMediaCollection(2)(i)) & ", ""tooltip"": " & Newtonsoft.Json.JsonConvert.ToString(ezfpUserMediaCollection(2)(i)) & ", ""folder"": true, " & " ""hideCheckbox"": true, " & " ""extraClasses"": ""ezfpcustomsearch""")

                Next
            Case "Recent Searches"

                For i = 0 To ezfpUserMediaCollection(5).Count - 1
                    If jsonPictureExpandedMediaSource.Length > 0 Then jsonPictureExpandedMediaSource.Append(" }, ")
                    ' The history entry is looked up with the value stored at position i of
                    ' ezfpUserMediaCollection(5). Nodes are keyed "r0", "r1", … by that position.
                    Dim ih As ImageHistoryObj = ezfp_ImageSearchHistoryCollection.Values(ezfpUserMediaCollection(5)(i))
                    Dim fixedName As String = ih.name.Replace("<br>", " ")
                    ' Truncating before HtmlEncode keeps an entity such as "&amp;" from being
                    ' cut in half. The limit is 67 characters plus "...", 70 in all.
                    If fixedName.Length > 70 Then
                        fixedName = fixedName.Substring(0, 67) & "..."
                    End If
                    fixedName = WebUtility.HtmlEncode(fixedName)
                    ' Backslashes are doubled after HTML encoding, because HtmlEncode leaves them
                    ' alone and the title must still be a valid JSON string.
                    fixedName = fixedName.Replace("\", "\\")
                    ' In the tooltip, "<br>" becomes the two characters \n, which the JSON reader
                    ' turns into a line break.
                    jsonPictureExpandedMediaSource.Append("{ ""key"": ""r" & i & """, ""title"": """ & fixedName & """, ""tooltip"": """ & EscapeHTMLForTitle(ih.name).Replace("<br>", "\n") & """, ""folder"": true, " & " ""hideCheckbox"": true, " & " ""extraClasses"": ""ezfpcustomrecentsearch""")

                Next
            Case Else

                If gEZFP_MediaFolderCache.picsubfolderDirList.Count > 0 Then
                    If activeNode.Equals(EZFP_ROOT_FOLDER) Then
                        ' At the root, the entries become the children of the open categories
                        ' node. The opening "[" is written when the first category entry arrives.
                        jsonPictureExpandedMediaSource.Append(", ""children"": ")
                    End If


                    For Each fld As String In gEZFP_MediaFolderCache.picsubfolderDirList

                        Dim pts() As String = Split(fld, UDELIM)
                        parentNodeFullPath = pts(0)
                        ' Category entries keep their name exactly as given. Only folder entries
                        ' lose a trailing backslash, with a drive root again left as it is.
                        If Not pts(1) = EZFP_CATEGORY AndAlso parentNodeFullPath.EndsWith("\") Then
                            If Not isFolderRootDrive(parentNodeFullPath) Then
                                parentNodeFullPath = parentNodeFullPath.Substring(0, parentNodeFullPath.Length - 1)
                            End If
                        End If

                        parentNodeName = Replace(parentNodeFullPath, "\", "\\")
                        If activeNode = EZFP_ROOT_FOLDER Then
                            If pts(1) = EZFP_CATEGORY Then

                                ' A new GUID is mixed into every root-level key, so repeated names
                                ' still get distinct keys, and the keys change on each rebuild.
                                parentKeyID = stripCharacters(parentNodeName & Guid.NewGuid.ToString)
                                ' A previous category's folder list is still open. "}] " closes
                                ' its last folder object and its children array before the next
                                ' category starts.
                                If needToCloseParent Then
                                    needToCloseParent = False
                                    jsonPictureExpandedMediaSource.Append("}] ")
                                End If
                                If jsonPictureExpandedMediaSource.Length > 0 Then
                                    ' The first category opens the categories node's children
                                    ' array instead of closing a previous object.
                                    If needJsonChildren Then
                                        needJsonChildren = False
                                        jsonPictureExpandedMediaSource.Append(" [ ")
                                    Else
                                        jsonPictureExpandedMediaSource.Append(" }, ")
                                    End If


                                End If
                                Dim ops As String = ""
                                Select Case mtype
                                    Case 101
                                        ops = doAddCategoryNodeOptions(parentKeyID)
                                End Select
                                jsonPictureExpandedMediaSource.Append("{ ""key"": """ & parentKeyID & """, ""title"": """ & parentNodeName & ops & """, ""tooltip"": """ & parentNodeName & """, ""folder"": true, " & " ""extraClasses"": ""ezfpcustomcategory""")

                            Else

                                parentKeyID = stripCharacters(parentNodeFullPath & Guid.NewGuid.ToString)
                                ' The first folder after a category opens that category's children
                                ' array. Later folders close their sibling instead.
                                ' needToCloseParent records that the array must be closed.
                                If Not needToCloseParent Then
                                    jsonPictureExpandedMediaSource.Append(", ""children"": [")
                                Else
                                    If jsonPictureExpandedMediaSource.Length > 0 Then jsonPictureExpandedMediaSource.Append(" }, ")
                                End If
                                needToCloseParent = True
                                Dim ops As String = ""
                                Select Case mtype
                                    Case 101

                                        ops = doAddFolderNodeOptions(parentKeyID)
                                End Select
                                ' At the root the title is the full path. Elsewhere it is the path
                                ' relative to activeNode, with backslashes doubled.
                                jsonPictureExpandedMediaSource.Append("{ ""key"": """ & parentKeyID & """, ""title"": """ & IIf(activeNode = EZFP_ROOT_FOLDER, parentNodeName, Replace(parentNodeFullPath.Replace(activeNode + "\", ""), "\", "\\")) & ops & """, ""tooltip"": """ & parentNodeName & """, ""folder"": true, " & " ""extraClasses"": ""ezfpcustomfolder""")

                                If CInt(pts(1)) > 0 Then jsonPictureExpandedMediaSource.Append(", ""lazy"": true")
                            End If

                        Else
                            If jsonPictureExpandedMediaSource.Length > 0 Then jsonPictureExpandedMediaSource.Append(" }, ")
                            ' Below the root, keys come from gFolderNodeIDs when known, so the
                            ' same folder keeps its key across expansions.
                            If gFolderNodeIDs.ContainsKey(parentNodeFullPath) Then
                                parentKeyID = gFolderNodeIDs(parentNodeFullPath)
                            Else
                                parentKeyID = stripCharacters(parentNodeFullPath)
                            End If
                            Dim ops As String = ""
                            Select Case mtype
                                Case 101
                                    ops = doAddFolderNodeOptions(parentKeyID)
                            End Select
                            jsonPictureExpandedMediaSource.Append("{ ""key"": """ & parentKeyID & """, ""title"": """ & IIf(activeNode = EZFP_ROOT_FOLDER, parentNodeName, Replace(parentNodeFullPath.Replace(activeNode + "\", ""), "\", "\\")) & ops & """, ""tooltip"": """ & parentNodeName & """, ""folder"": true, " & " ""extraClasses"": ""ezfpcustomfolder""")

                            If CInt(pts(1)) > 0 Then jsonPictureExpandedMediaSource.Append(", ""lazy"": true")

                        End If

                    Next

                End If


        End Select
        ' Closes the last category's folder array if one is still open. The " } " that follows
        ' closes the final object.
        If needToCloseParent Then
            jsonPictureExpandedMediaSource.Append("}] ")
        End If
        If jsonPictureExpandedMediaSource.Length > 0 Then jsonPictureExpandedMediaSource.Append(" } ")
        ' At the root, " ]} " closes the categories node's children array and the categories node
        ' itself. Without entries, that node was already closed by the " } " above.
        If activeNode = EZFP_ROOT_FOLDER Then
            If gEZFP_MediaFolderCache.picsubfolderDirList.Count > 0 Then jsonPictureExpandedMediaSource.Append(" ]} ")
        End If
        ' mtype picks the destination. 3 always writes picfoldersource.json. 101 writes
        ' picfoldersourcemain.json for the root and otherwise a file named by
        ' globalGetUniqueJSONurl. Any other mtype writes nothing.
        Select Case mtype
            Case 3
                QuickWriteFile(LocalAppDataTempFolder & "\picfoldersource.json", "[" & jsonPictureExpandedMediaSource.ToString & "]", False, False)
            Case 101
                If activeNode.Equals(EZFP_ROOT_FOLDER) Then
                    QuickWriteFile(LocalAppDataTempFolder & "\picfoldersourcemain.json", "[" & jsonPictureExpandedMediaSource.ToString & "]", False, False)
                Else
                    QuickWriteFile(LocalAppDataTempFolder & "\" & globalGetUniqueJSONurl(activeNode, 1), "[" & jsonPictureExpandedMediaSource.ToString & "]", False, False)
                End If
        End Select

        ' The folder web page is rebuilt only when the tree root was expanded, after the JSON file
        ' exists.
        If activeNode = EZFP_ROOT_FOLDER Then doBuildFolderWebPage(mtype, True)
    End Sub

#Region "EditTagPopup Functions"

    Public Sub doEditSettingsByType(ByVal x As Integer)
        doMenuOptions(x)
    End Sub


    Public Sub doEditTagFromCategoriesWrapper(ByVal x As Integer, ByVal i As Integer)
        ' The global flag is set before the edit starts and is not cleared in this method.
        g_IsEditTagEvent = True
        doEditTagFromCategories(x, i, 1)
    End Sub

    ''' <summary>
    ''' Starts the background folder listing. A request that arrives while it is already running is
    ''' ignored.
    ''' </summary>
    Public Sub doFolderNodeSubfolders() Implements FormSnapToggleFullScreen.doFolderNodeSubfolders
        ' BackgroundWorker.RunWorkerAsync throws InvalidOperationException when the worker is
        ' busy, so the check must come first.
        If bgwFolderListing.IsBusy Then
            Exit Sub
        End If

        bgwFolderListing.RunWorkerAsync()
    End Sub

#End Region

#End Region

End Class

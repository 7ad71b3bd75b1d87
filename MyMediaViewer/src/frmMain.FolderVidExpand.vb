' Builds the JSON node lists that the folder and tag tree views in the form's web browser controls
' load, writes each list to a file in the local temp folder, and handles a few browser, tray and
' grid events. doFolderVidExpanded takes child entries from
' gEZFP_MediaFolderCache.subfolderDirList. For most nodes it first rebuilds that list from
' category paths or from disk. It then writes the entries out as nested or flat nodes, and for the
' root node it also rebuilds the folder page. doTagNodeLoadJSONData turns one searchCrit entry
' into tag nodes and can ask the browsers to reload that node by script. The grid helpers read the
' shared dictionaries g_videoGridRows (row index to videoProps) and g_videoSelectedParams
' (selected rows), and they pass selection changes to WebBrowser1 through execJSScript.
Imports MyMediaViewer.module1
Imports MyMediaViewer.module2

Imports System.IO
Imports System.Text
Imports System.Math
Imports System.Net
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.ComTypes
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports Microsoft.Win32 '<--required for accessing MS registry easily.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Security.Permissions
Imports MadMilkman.Ini
Imports System.Net.Mail
Imports Newtonsoft.Json
Imports SharpCompress

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen


    ''' <summary>
    ''' mtype selects the output: 2 builds the plain video folder tree and 100 builds the tree with
    ''' option markup and selection status. Any other mtype builds the string but writes no file.
    ''' </summary>
    Public Sub doFolderVidExpanded(ByVal activeNode As String, ByVal mtype As Integer, Optional ByVal category As String = "")
        'the idea: pass in a node in the tree (physical path) and return all of the drive/folders in that path
        'the parent node is then rebuilt -with only the children of requested folder and categories retained]

        'restrict to root drives only
        Select Case activeNode
            ' These fixed node names fall through with no action, so subfolderDirList keeps its
            ' earlier contents. For the root node, the list must already be filled for any
            ' categories or folders to appear.
            Case EZFP_ROOT_FOLDER
            Case EZFP_FAVORITE_VIDEOS_STRING
            Case "Video Playlists"
            Case "Saved Searches"
            Case "Recent Searches"
            Case EZFP_VIDEO_CATEGORIES
            ' "Video Folders" is handled entirely by videoFoldersOnly_doFolderVidExpanded, and the
            ' method exits before any JSON is built or written here.
            Case "Video Folders"
                videoFoldersOnly_doFolderVidExpanded(activeNode, mtype)
                Exit Sub
            Case Else
                ' Every other node is a physical path, so the list is rebuilt from scratch for it.
                gEZFP_MediaFolderCache.subfolderDirList.Clear()

                Dim t As String

                'this will filter out all sub-folders of any categories selected by the user
                Dim templist As New ArrayList
                For Each catNode As ezfpCategoryPathNode In gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList.Item(category)
                    If LCase(catNode.path).StartsWith(LCase(activeNode & If(activeNode.EndsWith("\"), "", "\"))) Then
                        t = Replace(catNode.path, activeNode & If(activeNode.EndsWith("\"), "", "\"), "", , , CompareMethod.Text)
                        ' An empty remainder means the category path is activeNode itself, so it
                        ' adds no child.
                        If t.Trim.Length > 0 Then
                            ' Repeated relative paths are added once, so two categories sharing a
                            ' folder do not produce duplicate nodes.
                            If Not ArrayListContainsIgnoreCase(templist, t) Then templist.Add(t)
                        End If
                    End If
                Next
                If templist.Count = 1 And mtype.Equals(2) Then 'get rid of the child node if its the category name
                    templist.Clear()
                Else
                    ' The relative paths go through doCombineFolders with activeNode, and its
                    ' result replaces the list before each path is made absolute again below.
                    templist = doCombineFolders(templist, activeNode)
                    For Each m In templist
                        ' Rejoins the path with exactly one backslash, whether or not activeNode
                        ' already ends in one.
                        If activeNode.EndsWith("\") Then
                            m = activeNode & m
                        Else
                            m = activeNode & "\" & m
                        End If
                        ' Each entry is "path" & UDELIM & "1" or "0". The flag records whether the
                        ' folder has subfolders and later decides whether the node is lazy.
                        gEZFP_MediaFolderCache.subfolderDirList.Add(m & UDELIM & If(doesFolderHaveSubFolders(m, mtype), "1", "0"))
                    Next
                End If

                ' When no category path lies under the node, mtype 2 falls back to reading the
                ' folder's directories into the same list. Other mtype values leave it empty.
                If gEZFP_MediaFolderCache.subfolderDirList.Count = 0 Then
                    Select Case mtype
                        Case 2
                            GetFolderDirectories(activeNode, gEZFP_MediaFolderCache.subfolderDirList, 0)
                    End Select
                End If
        End Select

        ' sData collects the JSON objects. openedfolder is true while a category's "children"
        ' array of folders is open. openedcategory is true while the root categories node still
        ' needs its array opened.
        Dim sTemp As String = ""
        Dim s As String = ""
        Dim k As String = ""
        Dim sData As New StringBuilder
        Dim openedfolder As Boolean = False
        Dim openedcategory As Boolean = False
        Dim iCategoryID As Integer = -1
        Dim folderSelectionStatus As Integer
        ' iCategoryID stays -1 when no category name is given. It is passed to
        ' getVideoFolderSelectionStatus for mtype 100.
        If category.Trim.Length > 0 Then
            iCategoryID = getCategoryIdByName(category, 0)
        End If

        'build the grand parentnode and then do the children
        If activeNode.Equals(EZFP_ROOT_FOLDER) Then

            ' For mtype 2, the root also gets the favourites, favourite folders, playlists, saved
            ' searches, recent searches and video folders nodes. Each is closed with " }, " so the
            ' categories node can follow, and the lazy ones load their children when expanded.
            Select Case mtype
                Case 2
                    sData.Append("{ ""title"": """ & EZFP_FAVORITE_VIDEOS_STRING & """, ""tooltip"": """ & EZFP_FAVORITE_VIDEOS_STRING & """, ""folder"": true,  ""hideCheckbox"": true,  ""extraClasses"": ""ezfpcustomfavorite""")
                    sData.Append(" }, ")
                    sData.Append("{ ""title"": """ & EZFP_FAVORITE_FOLDERS_STRING & """, ""tooltip"": """ & EZFP_FAVORITE_FOLDERS_STRING & """, ""folder"": true,  ""hideCheckbox"": true,  ""extraClasses"": ""ezfpcustomfavoritefolders""")
                    sData.Append(" }, ")

                    sData.Append("{ ""key"": ""ezfpplaylists"", ""title"": ""Playlists" & doAddEditSettingsNodeOptions("ezfpplaylists", 4, False) & """, ""tooltip"": ""Video Playlists"", ""folder"": true,  ""hideCheckbox"": true,  ""extraClasses"": ""ezfpcustomplaylist ezfpnoselect"", ""lazy"": true")
                    sData.Append(" }, ")

                    sData.Append("{ ""key"": ""ezfpsearches"", ""title"": ""Saved Searches" & doAddEditSettingsNodeOptions("ezfpsearches", 2, False) & """, ""tooltip"": ""Saved Searches"", ""folder"": true,  ""hideCheckbox"": true,  ""extraClasses"": ""ezfpcustomsearch ezfpnoselect"", ""lazy"": true")
                    sData.Append(" }, ")

                    sData.Append("{ ""key"": ""ezfprecentsearches"", ""title"": ""Recent Searches" & doAddEditSettingsNodeOptions("ezfprecentsearches", 0, True) & """, ""tooltip"": ""Recent Searches"", ""folder"": true,  ""hideCheckbox"": true,  ""extraClasses"": ""ezfpcustomrecentsearch ezfpnoselect"", ""lazy"": true")
                    sData.Append(" }, ")

                    sData.Append("{ ""key"": ""ezfpvideofolders"", ""title"": ""Video Folders"", ""tooltip"": ""Video Folders"", ""folder"": true,  ""hideCheckbox"": true,  ""extraClasses"": ""ezfpcustomfolder ezfpnoselect"", ""lazy"": true")
                    sData.Append(" }, ")
            End Select

            sData.Append("{ ""key"": ""ezfpvideocategories"", ""title"": """ & EZFP_VIDEO_CATEGORIES & """, ""tooltip"": """ & EZFP_VIDEO_CATEGORIES & """, ""folder"": true,  ""expanded"": true,  ""hideCheckbox"": true,  ""extraClasses"": ""ezfprootcategory ezfpcustomcategory ezfpnoselect""")
            openedcategory = True
        End If

        Select Case activeNode
            Case "Video Playlists"
                For i = 0 To ezfpUserMediaCollection(enuUMEListType.Playlist).Count - 1
                    If sData.Length > 0 Then
                        sData.Append(" }, ")
                    End If
                    ' Each playlist entry is split on UDELIM: field 0 is the name and tooltip, and
                    ' field 1 is shown in parentheses after it.
                    sData.Append("{ ""key"": ""p" & i & """, ""title"": """ & Split(ezfpUserMediaCollection(enuUMEListType.Playlist).Item(i), UDELIM)(0) & " (" & Split(ezfpUserMediaCollection(enuUMEListType.Playlist).Item(i), UDELIM)(1) & ")"", ""tooltip"": """ & ezfpUserMediaCollection(enuUMEListType.Playlist).Item(i).Split(UDELIM)(0) & """, ""folder"": true,  ""hideCheckbox"": true,  ""extraClasses"": ""ezfpcustomplaylist""")
                Next
            Case "Saved Searches"
                For i = 0 To ezfpUserMediaCollection(enuUMEListType.Search).Count - 1
                    If sData.Length > 0 Then
                        sData.Append(" }, ")
                    End If
                    ' JsonConvert.ToString returns a quoted and escaped JSON string literal, so no
                    ' quotes are added around title and tooltip here.
                    sData.Append("{ ""key"": ""s" & i & """, ""title"": " & JsonConvert.ToString(ezfpUserMediaCollection(enuUMEListType.Search).Item(i)) & ", ""tooltip"": " & JsonConvert.ToString(ezfpUserMediaCollection(enuUMEListType.Search).Item(i)) & ", ""folder"": true,  ""hideCheckbox"": true,  ""extraClasses"": ""ezfpcustomsearch""")
                Next
            Case "Recent Searches"
                Dim item As String
                For i = 0 To ezfpUserMediaCollection(enuUMEListType.VideoSearches).Count - 1
                    If sData.Length > 0 Then
                        sData.Append(" }, ")
                    End If
                    ' The stored value for position i is used to look up the matching search
                    ' history entry, whose name supplies the text.
                    Dim eB As VideoHistoryObj = ezfp_VideoSearchHistoryCollection.Values(ezfpUserMediaCollection(enuUMEListType.VideoSearches).Item(i))
                    item = eB.name.Replace("<br>", " ")
                    ' Names longer than 70 characters are cut to 67 plus "...", so an 85-character
                    ' name becomes exactly 70. The cut happens before HTML encoding, so it counts
                    ' visible characters.
                    If item.Length > 70 Then item = item.Substring(0, 67) & "..."
                    item = System.Net.WebUtility.HtmlEncode(item)

                    ' Backslashes are doubled so the title stays a valid JSON string.
                    item = item.Replace("\", "\\")
                    ' The tooltip turns each "<br>" into the two characters \n, which JSON reads
                    ' as a line break. The title turned them into spaces.
                    sData.Append("{ ""key"": """ & "r" & CStr(i) & """, ""title"": """ & item & """, ""tooltip"": """ & EscapeHTMLForTitle((eB.name)).Replace("<br>", "\n") & """, ""folder"": true,  ""hideCheckbox"": true,  ""extraClasses"": ""ezfpcustomrecentsearch""")
                Next
            Case Else

                If gEZFP_MediaFolderCache.subfolderDirList.Count > 0 Then
                    If activeNode.Equals(EZFP_ROOT_FOLDER) Then
                        sData.Append(", ""children"": ")
                    End If


                    For Each dir As String In gEZFP_MediaFolderCache.subfolderDirList
                        ' element(0) is a path or category name. element(1) is either the
                        ' EZFP_CATEGORY marker or the "1"/"0" subfolder flag.
                        Dim element() As String = Split(dir, UDELIM)
                        s = element(0)
                        If Not element(1) = EZFP_CATEGORY Then
                            If s.EndsWith("\") Then
                                If Not isFolderRootDrive(s) Then 'if it is a driveletter folder-  do not strip the \ off, otherwise it means the "D" drive instead of "D" network share
                                    s = s.Substring(0, s.Length - 1)
                                End If
                            End If
                        Else
                            ' A category entry becomes the current category, so the folders listed
                            ' after it get their selection status against that category's ID.
                            If Not category.Equals(element(0)) Then 'avoid reselecting the category if the same
                                category = element(0)
                                iCategoryID = getCategoryIdByName(category, 0)
                            End If
                        End If

                        ' sTemp is the JSON-escaped text used in titles and tooltips.
                        sTemp = Replace(s, "\", "\\")

                        ' At the root, entries form two levels: category nodes, each holding the
                        ' folder entries that follow it. Below the root, every entry is a flat
                        ' sibling.
                        If activeNode = EZFP_ROOT_FOLDER Then
                            If element(1) = EZFP_CATEGORY Then
                                ' A new GUID is appended before stripCharacters, so category keys
                                ' change on every rebuild.
                                k = stripCharacters(sTemp & Guid.NewGuid.ToString)
                                ' A new category first closes the previous category's last folder
                                ' and its array with "}]", which leaves that category object open
                                ' for the " }, " below.
                                If openedfolder Then
                                    openedfolder = False
                                    sData.Append("}] ")
                                End If
                                If sData.Length > 0 Then
                                    If openedcategory Then
                                        openedcategory = False
                                        sData.Append(" [ ")
                                    Else

                                        sData.Append(" }, ")
                                    End If
                                End If

                                Dim s1 As String = ""
                                Select Case mtype
                                    Case 100
                                        s1 = doAddCategoryNodeOptions(k)
                                End Select

                                sData.Append("{ ""key"": """ & k & """, ""title"": """ & sTemp & s1 & """, ""tooltip"": """ & sTemp & """, ""folder"": true")
                                Select Case mtype
                                    Case 2
                                        sData.Append(",  ""extraClasses"": ""ezfpcustomcategory""")
                                    Case 100
                                        ' An empty folder path asks for the status of the whole
                                        ' category. Status 1 adds the partial-selection class and
                                        ' status 2 marks the node selected.
                                        folderSelectionStatus = getVideoFolderSelectionStatus("", iCategoryID)
                                        sData.Append(",  ""extraClasses"": """ & If(folderSelectionStatus = 1, "fancytree-partsel ", "") & "ezfpcustomcategory""")
                                        If folderSelectionStatus = 2 Then sData.Append(", ""selected"": true")

                                End Select
                            Else
                                k = stripCharacters(s & Guid.NewGuid.ToString)
                                ' The first folder after a category opens that category's children
                                ' array. Later folders close the previous folder node first.
                                If Not openedfolder Then
                                    openedfolder = True
                                    sData.Append(", ""children"": [")
                                Else
                                    If sData.Length > 0 Then
                                        sData.Append(" }, ")
                                    End If
                                End If

                                Dim s1 As String = ""
                                Select Case mtype
                                    Case 100
                                        s1 = doAddFolderNodeOptions(k)
                                End Select

                                sData.Append("{ ""key"": """ & k & """, ""title"": """ & If(activeNode = EZFP_ROOT_FOLDER, sTemp, Replace(s.Replace(activeNode & "\", ""), "\", "\\")) & s1 & """, ""tooltip"": """ & sTemp & """, ""folder"": true")
                                Select Case mtype
                                    Case 2
                                        sData.Append(",  ""extraClasses"": ""ezfpcustomfolder ezfpselect""")
                                    Case 100
                                        folderSelectionStatus = getVideoFolderSelectionStatus(element(0), iCategoryID)
                                        sData.Append(",  ""extraClasses"": """ & If(folderSelectionStatus = 1, "fancytree-partsel ", "") & "ezfpcustomfolder ezfpselect""")
                                        If folderSelectionStatus = 2 Then sData.Append(", ""selected"": true")
                                End Select

                                ' A flag above zero makes the node lazy, so its children are
                                ' requested when it is expanded.
                                If CInt(element(1)) > 0 Then
                                    sData.Append(", ""lazy"": true")
                                End If
                            End If

                        Else

                            ' Flat list below the root: each node is preceded by the closing of
                            ' the one before it.
                            If sData.Length > 0 Then
                                sData.Append(" }, ")
                            End If
                            'if folders were assigned the same photostr### for tracking their selection status during changes
                            'if it is in the dictionary - associate to key for selecting nodes, otherwise create a unique id
                            If gFolderNodeIDs.ContainsKey(s) Then
                                k = gFolderNodeIDs(s)
                            Else
                                ' Without a GUID, a path not in gFolderNodeIDs gets the same key
                                ' on every rebuild.
                                k = stripCharacters(s)
                            End If

                            Dim s1 As String = ""
                            Select Case mtype
                                Case 100
                                    s1 = doAddFolderNodeOptions(k)
                            End Select

                            ' The title drops the activeNode prefix. With activeNode "D:\Media"
                            ' and s "D:\Media\Movies", the title is "Movies" and the tooltip is
                            ' "D:\\Media\\Movies".
                            sData.Append("{ ""key"": """ & k & """, ""title"": """ & If(activeNode = EZFP_ROOT_FOLDER, sTemp, Replace(s.Replace(activeNode & If(activeNode.EndsWith("\"), "", "\"), ""), "\", "\\")) & s1 & """, ""tooltip"": """ & sTemp & """, ""folder"": true")
                            Select Case mtype
                                Case 2
                                    sData.Append(",  ""extraClasses"": ""ezfpcustomfolder ezfpselect""")
                                Case 100
                                    folderSelectionStatus = getVideoFolderSelectionStatus(element(0), iCategoryID)
                                    sData.Append(",  ""extraClasses"": """ & If(folderSelectionStatus = 1, "fancytree-partsel ", "") & "ezfpcustomfolder ezfpselect""")
                                    If folderSelectionStatus = 2 Then sData.Append(", ""selected"": true")
                            End Select
                            If CInt(element(1)) > 0 Then
                                sData.Append(", ""lazy"": true")
                            End If
                        End If
                    Next

                End If
        End Select

        ' Closes any folder array still open under the last category, then closes the last node
        ' written.
        If openedfolder Then
            sData.Append("}] ")
        End If
        If sData.Length > 0 Then
            sData.Append(" } ")
        End If

        If activeNode = EZFP_ROOT_FOLDER Then
            If gEZFP_MediaFolderCache.subfolderDirList.Count > 0 Then
                sData.Append(" ]} ")
            End If
        End If

        ' The whole list is wrapped in [ ]. For mtype 2 it goes to vidfoldersource.json, and for
        ' mtype 100 it goes to vidfoldersourcemain.json for the root or to a name from
        ' globalGetUniqueJSONurl for other nodes.
        Select Case mtype
            Case 2
                QuickWriteFile(LocalAppDataTempFolder & "\" & "vidfoldersource.json", "[" & sData.ToString & "]", False, False)
            Case 100
                If activeNode.Equals(EZFP_ROOT_FOLDER) Then
                    QuickWriteFile(LocalAppDataTempFolder & "\" & "vidfoldersourcemain.json", "[" & sData.ToString & "]", False, False)
                Else
                    QuickWriteFile(LocalAppDataTempFolder & "\" & globalGetUniqueJSONurl(activeNode, 0), "[" & sData.ToString & "]", False, False)
                End If

        End Select


        ' The folder web page is rebuilt only after the root list is written.
        If activeNode = EZFP_ROOT_FOLDER Then
            doBuildFolderWebPage(mtype, True)
        End If


    End Sub

    ''' <summary>
    ''' The tag category is shown only when the tag-search option for the current media type is
    ''' checked. The second argument is 0 for videos and 1 for pictures.
    ''' </summary>
    Public Sub doShowTagCategoryViewByNode(ByVal X As Integer)
        Select Case mediaType
            Case mediaTypes.movies
                If rbVidTagsSearch.Checked Then
                    doShowTagCategory(X, 0)
                End If
            Case mediaTypes.pictures
                If rbPicTagsSearch.Checked Then
                    doShowTagCategory(X, 1)
                End If
        End Select
    End Sub

    Public Sub doTagNodeLoadJSONData(ByVal activeNode As String, Optional ByVal forceloadchildren As Boolean = False)
        ' Node keys have the form "tg_<number>", so "tg_5" gives catID 5. A key with anything else
        ' after "tg_" makes CInt throw.
        Dim catID As Integer = CInt(activeNode.Replace("tg_", ""))
        Dim iLast As Integer

        Dim k As String
        Dim eResult As String
        Dim activeTagType As String = ""
        Dim sTemp As String = ""
        Dim sData As New StringBuilder

        ' Item 1 of the entry holds the assignment and tag type, which
        ' doParseAssignmentAndTagCategory writes into activeTagType. Items 2 to Count are the tag
        ' names.
        sTemp = searchCrit.Item(catID).Item(1)
        Call doParseAssignmentAndTagCategory(activeTagType, sTemp)

        iLast = searchCrit.Item(catID).Count
        For i = 2 To iLast
            sTemp = searchCrit.Item(catID).Item(i).Trim

            ' A comma goes before every node except the first, because each node object is closed
            ' as soon as it is written.
            If i > 2 And sData.Length > 0 Then sData.Append(",")
            ' Keys combine the category and item position, for example "tg_5_2" for the first tag
            ' of category 5.
            k = "tg_" & CStr(catID) & "_" & CStr(i)
            eResult = doAddTagNodeOptions(k, catID, i)
            sData.Append("{ ""key"": """ & k & """, ""title"": """ & sTemp.Replace("\", "\\") & eResult & """, ""folder"": true, ""extraClasses"": ""ezfpcustomtag ezfpshowpics"" }")

        Next

        'write out json
        QuickWriteFile(LocalAppDataTempFolder & "\" & activeNode & ".json", "[" & sData.ToString & "]", False, False)
        sData.Clear()


        ' Two separate Select blocks let type "B" refresh both browsers, while "V" refreshes only
        ' the video tree and "P" only the picture tree.
        If forceloadchildren Then
            Select Case activeTagType
                Case "B", "V"
                    execJSScript(wbTagsVids, "doUpdateNodeDataByKey(""" & activeNode & """);", False)

            End Select

            Select Case activeTagType
                Case "B", "P"
                    execJSScript(wbTagsPics, "doUpdateNodeDataByKey(""" & activeNode & """);", False)
            End Select
        End If
    End Sub


    Private Sub TrayMenu_Opening(sender As Object, e As CancelEventArgs)
        ' The tray menu stays closed until initial loading has finished.
        If Not bLoadInitComplete Then
            e.Cancel = True
        End If
    End Sub


    Private Sub wbFolderVids_DocumentCompleted(sender As System.Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbFolderVids.DocumentCompleted
        ' Marks the video folder page as loaded, hooks mouse-over handling and unmasks its panel.
        ' The picture handler below does the same with 1 in place of 0.
        bWebVideoFoldersComplete = True
        attachWebBrowserMouseOverEvent(Me, wbFolderVids)

        doUnMaskDisplayForNavigate(wbFolderVids, pnlFolderVids, 0, False, True)
    End Sub

    'lets user open the selected folder in Explorer
    Private Sub OpenFolderInExplorerToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OpenFolderInExplorerToolStripMenuItem.Click
        ' The folder open itself is done by script in the browser that matches the current media
        ' type.
        Select Case mediaType
            Case mediaTypes.movies
                execJSScript(wbFolderVids, "doOpenFolderNodeInExplorer();")
            Case mediaTypes.pictures
                execJSScript(wbFolderPics, "doOpenFolderNodeInExplorer();")
        End Select

    End Sub
    Private Sub wbFolderPics_DocumentCompleted(sender As System.Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbFolderPics.DocumentCompleted
        bWebImageFoldersComplete = True
        attachWebBrowserMouseOverEvent(Me, wbFolderPics)

        doUnMaskDisplayForNavigate(wbFolderPics, pnlFolderPics, 1, False, True)
    End Sub

#Region "grid helper"
    ''' <summary>
    ''' Returns -1 when nothing matches. With checkAllVideos, it tries the ID-to-row dictionary
    ''' first, then scans every grid row for a matching ID and returns that row's key. Otherwise it
    ''' searches only the selected rows.
    ''' </summary>
    Public Function videogrid_getIndexById(ByVal ID As Integer, Optional ByVal checkAllVideos As Boolean = False) As Integer
        videogrid_getIndexById = -1
        If checkAllVideos Then
            If g_videoGridRowsByID.ContainsKey(ID) Then
                videogrid_getIndexById = g_videoGridRowsByID(ID)
            Else
                For Each kv As KeyValuePair(Of Integer, MyMediaViewer.videoProps) In g_videoGridRows
                    If kv.Value.ID = ID Then
                        videogrid_getIndexById = kv.Key
                        Exit For
                    End If
                Next
            End If
        Else
            For Each gRow In g_videoSelectedParams.Values
                If CInt(gRow.ID) = ID Then
                    videogrid_getIndexById = gRow.idx
                    Exit For
                End If
            Next
        End If
    End Function
    ''' <summary>
    ''' Returns the idx of the first entry in g_videoSelectedParams, or -1 when nothing is selected.
    ''' </summary>
    Public Function videogrid_getIndexOfSelectedRow() As Integer
        If videogrid_getSelectedGridRowsCount() > 0 Then
            videogrid_getIndexOfSelectedRow = g_videoSelectedParams.Values(0).idx
        Else
            videogrid_getIndexOfSelectedRow = -1
        End If
    End Function

    Public Function videogrid_getRowDataByIndex(ByVal idx As Integer, ByVal columnname As String) As String
        'always assume a Datasource row

        If g_videoGridRows.Count > 0 Then
            Dim ts As New videoProps
            ' A missing index leaves ts as a new videoProps, so the conversion runs on default
            ' values rather than failing.
            If g_videoGridRows.ContainsKey(idx) Then ts = g_videoGridRows(idx)

            videogrid_getRowDataByIndex = convertVPropstoDisplayString(ts, columnname, idx)
        Else
            videogrid_getRowDataByIndex = ""
        End If

    End Function

    ''' <summary>
    ''' Adds the file sizes of selected rows that still exist in g_videoGridRows and skips the rest.
    ''' If an exception occurs, the sum collected up to that point is returned.
    ''' </summary>
    Public Function getSelectedVideos_Size() As Double
        getSelectedVideos_Size = 0

        Try
            For Each gRow In g_videoSelectedParams.Values

                If g_videoGridRows.ContainsKey(gRow.idx) Then
                    getSelectedVideos_Size += g_videoGridRows(gRow.idx).filesize

                End If
            Next

        Catch ex As Exception
            'bad value - bypass

        End Try

    End Function
    Public Function videogrid_getSelectedGridRowsCount() As Integer
        videogrid_getSelectedGridRowsCount = g_videoSelectedParams.Count

    End Function
    Public Sub videogrid_doClearSelectedRows()
        'remove any selected rows without calling rebinddblistitemsRT
        If Not bLoadInitComplete Then Exit Sub
        ' The browser-side selection is cleared only when iVideoPage is 2. The dictionary is
        ' always cleared and the display refreshed once loading is complete.
        If iVideoPage = 2 Then
            execJSScript(WebBrowser1, "doClearSelectedRows();", True)
        End If
        g_videoSelectedParams.Clear()
        doUpdateSelectedMediaDisplay(mediaTypes.movie, False)
    End Sub

    Public Sub videogrid_doSelectAllGridRows()
        ' The browser selects the rows and reports the selection back itself, so only the display
        ' update may be needed here.
        execJSScript(WebBrowser1, "doSelectAllGridRows();", True)
        If Not bListSelectionAllEvent Then 'this avoids an infinite loop of kicking back and forth between us and the webbrowser to select/deselect multiple rows
            'everything processed inside the javascript cos is has index references
            doUpdateSelectedMediaDisplay(mediaTypes.movie, False)
        End If
    End Sub

    Public Sub videogrid_doSelectRowByIndex(ByVal idx As String, Optional ByVal scrollintoview As Boolean = True, Optional ByVal bypassSelectEvent As Boolean = False)

        ' The index is passed as a quoted script string, and each flag is sent as "1" or "0".
        execJSScript(WebBrowser1, "doSelectRowByIndex('" & idx & "', " & IIf(scrollintoview, "1", "0") & ", " & IIf(bypassSelectEvent, "1", "0") & ");", True)
    End Sub

    Public Sub videogrid_doShowMessage(ByVal msg As String)
    End Sub
#End Region


End Class

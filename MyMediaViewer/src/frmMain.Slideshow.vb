' Runs the full-screen picture slideshow. doSlideshow first saves a copy of tblPictures. It then
' fills tblPictures from a source chosen by g_slideshowParams.cmd, often by putting folder paths
' into the tmp_keyword2 table and joining pictures against it. It then loops over the pictures
' until bSlideShowOn is false. frmMaxPic draws each picture. Shared flags (bSlideShowOn,
' bPauseSlideShow, bMaxNav and the pause menu item's Tag) let code outside the loop steer it. On
' exit the method restores the saved list, the main window and the picture box's context menu,
' except when it ends the application instead.
Imports MyMediaViewer.Pictures_noUI
Imports System.ServiceProcess
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Data.EntityClient

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' Eight slots, indexes 0 to 7, because VB array bounds are inclusive; each slideshow start
    ''' clears all of them.
    ''' </summary>
    Private slidethumbs(7) As String
    ''' <summary>
    ''' Blocks until the slideshow ends, keeping the UI alive through DoEvents and
    ''' SleepWithDoEvents. Nothing inside the loop sets bSlideShowOn to False. The loop therefore
    ''' ends only by the "no images" exit or when code run during those event-pumping calls clears
    ''' the flag.
    ''' </summary>
    Public Sub doSlideshow()
        Dim x As pictures
        Dim autoSlideShowSpeed As Double
        Dim ss As Integer = 0 ' Current slideshow image index
        ' Passed as the first argument to every getImagesBySQLMain call. The code tests it right
        ' afterwards to choose a sub-folder fallback and later to bound pn, so it is expected to
        ' carry the row count back.
        Dim totalpics As Integer = 0
        Dim thumbNo As Integer
        ' Not a time value: it is a 0/1 toggle that is 1 while the first of a pair of portrait
        ' pictures is on screen and its partner has not yet been drawn.
        Dim secs As Integer = 0
        ' Index into tblPictures. It starts at -1 in "in order" mode or at a random position, and
        ' is wrapped into 0..totalpics-1 before use.
        Dim pn As Integer = 0
        Dim displayBottomText As String
        ' False until the first picture has been drawn. It is passed to A_MaxPicIt, so the first
        ' picture is drawn with a different flag than all the later ones.
        Dim lastPicShown As Boolean = False
        Dim loadNewImages As Boolean = True
        Dim lastPicStr As String = ""
        Dim Pics() As String
        Dim allDirs As New ArrayList
        ' Copy of the list shown before the slideshow; it is put back into tblPictures when the
        ' slideshow ends, unless it has been set to Nothing.
        Dim tmpTblPictures As New List(Of pictures)

        ' Copies the elements into a separate List, so reassigning tblPictures below does not
        ' affect the saved copy.
        If Not IsNothing(tblPictures) Then
            For Each el In tblPictures
                tmpTblPictures.Add(el)
            Next
        End If

        'If the number of images in the current table is already set then use it.
        If g_slideshowParams.totalcnt > 0 Then
            ' Only a preset count above zero is used. Case 6 overwrites it with the current list's
            ' count, and the other cases pass it on to getImagesBySQLMain.
            totalpics = g_slideshowParams.totalcnt
        End If

        ' Starts this run's collection empty before addSlideshowPicToCollection adds shown picture
        ' IDs.
        g_SlideshowPics.Clear()

        'Clear previously shown picture
        slideshowPicture = ""

        'Clear the flag that indicates if the last image shown was maximized
        bShowingMax = False

        'Clear thumb image display after pressing ESC while browsing slideshow
        For thumbNo = 0 To 7
            slidethumbs(thumbNo) = ""
        Next

        'Remove the context menu from the picturebox so the mouse
        If bIsMainSlideShow Then
            ' The main slideshow runs with no context menu on the picture box; other slideshows
            ' get PopupMenu1. Both kinds get PopupMenu2 after the slideshow, unless the main
            ' slideshow exits the application first.
            frmMaxPic.ZoomPictureBox1.ContextMenuStrip = Nothing

        Else
            frmMaxPic.ZoomPictureBox1.ContextMenuStrip = frmMaxPic.PopupMenu1

        End If

        bPauseSlideShow = False
        lastPicStr = ""
        displayStatus("", False, -1, False)

        'Make sure the slideshow screen is initialized properly
        frmMaxPic.initializeSlideshowScreen()

        ' Must be set before loading so the loop below starts; the loop runs for as long as this
        ' stays True.
        bSlideShowOn = True

        'When the slideshow starts it should always load images from the database
        If loadNewImages Then
            loadNewImages = False
            'Need to flag the slideshow to load new images
            g_slideshowParams.useimagefilter = False

            ' cmd picks the source: 1 saved search, single folder or category filter; 2 folder
            ' lists; 3 selected categories; 4 a folder with prefix fallback; 5 a tagged tree node;
            ' 6 the current screen list; 7 and 9 the folder SQL; 8 and 10 folder trees put into
            ' tmp_keyword2.
            Select Case g_slideshowParams.cmd
                Case 1
                    g_slideshowParams.useimagefilter = True

                    ' Checked in priority order: a saved search wins, then an mdata value not
                    ' starting with "*", and only then the filterpics category path.
                    If Not g_PictureSavedSearch = "" Then
                        loadPictureSavedSearch(totalpics, 0, 0, g_PictureSavedSearch)
                    ElseIf Not Mid(g_slideshowParams.mdata, 1, 1) = "*" Then
                        ' If a list is already loaded it is reused as the slideshow source. The
                        ' snapshot is dropped, so no list is put back at the end.
                        If tblPictures.Count > 0 Then
                            tmpTblPictures = Nothing
                        Else
                            ' mdata is compared trimmed and lower-cased; any value other than the
                            ' two keywords is taken as a folder path.
                            Select Case g_slideshowParams.mdata.ToLower(CultureInfo.InvariantCulture).Trim
                                Case "filtered search"
                                    usedSavedPicObjs = True
                                    tblPictures = getImagesBySQLMain(totalpics, 0, 0, "", Nothing)

                                Case "showfavpics"
                                    ' The combo box value is doubled to get the stored rating,
                                    ' e.g. "3" gives rating >= 6. The text must parse as a number
                                    ' or CDbl throws.
                                    tblPictures = getImagesBySQLMain(totalpics, 0, 0, "SELECT * FROM pictures WHERE " & g_QuickImagefilter & " rating >= {0}", CDbl(frmSettings.cmboPicFavRating.Text) * 2)


                                Case Else
                                    ' g_QuickImagefilter is pasted in before the condition, so for
                                    ' the SQL to parse it must be empty or a condition that ends
                                    ' in a connective such as AND.
                                    tblPictures = getImagesBySQLMain(totalpics, 0, 0, "SELECT * FROM pictures WHERE " & g_QuickImagefilter & " fullpath = {0}", g_slideshowParams.mdata)
                            End Select
                        End If
                    Else ' Deal with pic category and filtered search
                        ' filterpics is split on ":PATH:" into category, folder and file pattern,
                        ' e.g. "CATEGORY:Trips:PATH:C:\a\:PATH:*.jpg" gives folder "C:\a\" and
                        ' pattern "%.jpg" after "*" becomes "%". Fewer than two markers would
                        ' leave Pics(2) out of range.
                        If Not Trim(filterpics) = "" Then
                            filterpics = Replace(filterpics, "/", "\")
                            Pics = Split(Replace(filterpics, ":PATH:", "###"), "###")
                            Pics(0) = Replace(Pics(0), "CATEGORY:", "")
                            tblPictures = getImagesBySQLMain(totalpics, 0, 0, "SELECT * FROM pictures WHERE " & g_QuickImagefilter & " fullpath = {0} AND filename LIKE {1}", Pics(1), Replace(Pics(2), "*", "%"))

                        End If

                    End If
                Case 2


                    ' Folder slideshow: each folder path is put into tmp_keyword2, then pictures
                    ' are joined on fullpath against that table.
                    If g_selectedImageFolders.Count > 0 Then
                        ' A second connection to the same store as db is used only to read
                        ' distinct fullpaths, while ExecSQL does the inserts.
                        Dim cn1 As New SqlServerCe.SqlCeConnection
                        Dim dbconn As EntityConnection = db.Connection
                        cn1.ConnectionString = dbconn.StoreConnection.ConnectionString
                        cn1.Open()

                        ' Emptied first so that paths staged by an earlier slideshow do not join
                        ' into this one.
                        ExecSQL("DELETE FROM tmp_keyword2")

                        For Each p In g_selectedImageFolders
                            ' Each entry is trimmed, cut to its first 255 characters and given a
                            ' trailing backslash, so exact fullpath matches line up with stored
                            ' folder paths.
                            Dim tmpStr As String = Mid(p.Trim, 1, 255)
                            If Not tmpStr.EndsWith("\") Then tmpStr = tmpStr & "\"

                            ' An entry whose first six characters equal EZFP_MULTI_FOLDER is
                            ' expanded: the prefix is removed and every distinct stored fullpath
                            ' that starts with the rest is put into the table. Other entries are
                            ' put in as they are.
                            If Mid(tmpStr, 1, 6) = EZFP_MULTI_FOLDER Then
                                tmpStr = Mid(tmpStr, 7)

                                ' Single quotes are doubled because the path is placed inside a
                                ' SQL string literal; "%" makes the pattern a prefix match.
                                Dim insertPicTblCmd As New SqlServerCe.SqlCeCommand("SELECT distinct fullpath FROM pictures WHERE fullpath like '" & Replace(tmpStr, "'", "''") & "%'", cn1)
                                Dim insertPicTblRdr As SqlServerCe.SqlCeDataReader = insertPicTblCmd.ExecuteReader()

                                While insertPicTblRdr.Read()
                                    ExecSQL("INSERT INTO tmp_keyword2 (tmpkeyword) VALUES ('" & Replace(insertPicTblRdr.Item("fullpath"), "'", "''") & "')")
                                End While

                                insertPicTblCmd.Dispose()
                                insertPicTblRdr.Close()
                            Else
                                ExecSQL("INSERT INTO tmp_keyword2 (tmpkeyword) VALUES ('" & Replace(tmpStr, "'", "''") & "')")
                            End If

                        Next

                        cn1.Close()
                        cn1.Dispose()

                        ' Favorite and quick-access folders are not limited to a category; other
                        ' views add a categoryid filter for the current category.
                        If currentinavData.category = EZFP_FAVORITE_FOLDERS Or currentinavData.category = EZFP_QUICKACCESS_FOLDERS Then
                            ' Find the pictures in the favorite folders
                            tblPictures = getImagesBySQLMain(totalpics, 0, 0, "SELECT * FROM pictures INNER JOIN tmp_keyword2 t1 ON pictures.fullpath = t1.tmpkeyword")
                            ' If the exact match finds nothing, it retries with a prefix LIKE so
                            ' that pictures in sub-folders of the staged paths are found.
                            If totalpics = 0 Then
                                ' The pictures may be in a sub-folder
                                tblPictures = getImagesBySQLMain(totalpics, 0, 0, "SELECT * FROM pictures INNER JOIN tmp_keyword2 t1 ON pictures.fullpath like t1.tmpkeyword + '%'")
                            End If
                        Else
                            ' Find the pictures in the folders and the root category
                            tblPictures = getImagesBySQLMain(totalpics, 0, 0, "SELECT * FROM pictures INNER JOIN tmp_keyword2 t1 ON pictures.fullpath = t1.tmpkeyword WHERE categoryid = {0}", getCategoryIdByName(currentinavData.category, 1))
                            If totalpics = 0 Then
                                ' The pictures may be in a sub-folder
                                tblPictures = getImagesBySQLMain(totalpics, 0, 0, "SELECT * FROM pictures INNER JOIN tmp_keyword2 t1 ON pictures.fullpath like t1.tmpkeyword + '%' WHERE categoryid = {0}", getCategoryIdByName(currentinavData.category, 1))
                            End If
                        End If
                    Else
                        ' With no folders selected, mdata names the source: the favorite list, the
                        ' quick-access list or a single folder or category.
                        If g_slideshowParams.mdata = EZFP_FAVORITE_FOLDERS Then

                            Dim cn1 As New SqlServerCe.SqlCeConnection
                            Dim dbconn As EntityConnection = db.Connection
                            cn1.ConnectionString = dbconn.StoreConnection.ConnectionString
                            cn1.Open()

                            ExecSQL("DELETE FROM tmp_keyword2")

                            For Each p In favoriteImageFolders
                                Dim tmpStr As String = Mid(p.Trim, 1, 255)

                                ' The test here is the reverse of the folder-list case: entries
                                ' without a trailing backslash are expanded as prefixes, and
                                ' entries ending in "\" are put in exactly. For example "D:\Pics"
                                ' matches both "D:\Pics\" and "D:\Pics2\".
                                If RightS(tmpStr, 1) <> "\" Then
                                    Dim insertPicTblCmd As New SqlServerCe.SqlCeCommand("SELECT distinct fullpath FROM pictures WHERE fullpath like '" & Replace(tmpStr, "'", "''") & "%'", cn1)
                                    Dim insertPicTblRdr As SqlServerCe.SqlCeDataReader = insertPicTblCmd.ExecuteReader()

                                    While insertPicTblRdr.Read()
                                        ExecSQL("INSERT INTO tmp_keyword2 (tmpkeyword) VALUES ('" & Replace(insertPicTblRdr.Item("fullpath"), "'", "''") & "')")
                                    End While

                                    insertPicTblCmd.Dispose()
                                    insertPicTblRdr.Close()
                                Else
                                    ExecSQL("INSERT INTO tmp_keyword2 (tmpkeyword) VALUES ('" & Replace(tmpStr, "'", "''") & "')")
                                End If

                            Next

                            cn1.Close()
                            cn1.Dispose()

                            ' Unlike the folder-list case, there is no sub-folder retry and no
                            ' category filter here.
                            tblPictures = getImagesBySQLMain(totalpics, 0, 0, "SELECT * FROM pictures INNER JOIN tmp_keyword2 t1 ON pictures.fullpath = t1.tmpkeyword")

                        ElseIf g_slideshowParams.mdata = EZFP_QUICKACCESS_FOLDERS Then

                            Dim cn1 As New SqlServerCe.SqlCeConnection
                            Dim dbconn As EntityConnection = db.Connection
                            cn1.ConnectionString = dbconn.StoreConnection.ConnectionString
                            cn1.Open()

                            ExecSQL("DELETE FROM tmp_keyword2")

                            ' Same steps as for favorites, but each entry is a key/value pair and
                            ' the folder path is its Value.
                            For Each p In ezfpQuickAccessImageFolders
                                Dim tmpStr As String = Mid(p.Value.Trim, 1, 255)

                                If RightS(tmpStr, 1) <> "\" Then
                                    Dim insertPicTblCmd As New SqlServerCe.SqlCeCommand("SELECT distinct fullpath FROM pictures WHERE fullpath like '" & Replace(tmpStr, "'", "''") & "%'", cn1)
                                    Dim insertPicTblRdr As SqlServerCe.SqlCeDataReader = insertPicTblCmd.ExecuteReader()

                                    While insertPicTblRdr.Read()
                                        ExecSQL("INSERT INTO tmp_keyword2 (tmpkeyword) VALUES ('" & Replace(insertPicTblRdr.Item("fullpath"), "'", "''") & "')")
                                    End While

                                    insertPicTblCmd.Dispose()
                                    insertPicTblRdr.Close()
                                Else
                                    ExecSQL("INSERT INTO tmp_keyword2 (tmpkeyword) VALUES ('" & Replace(tmpStr, "'", "''") & "')")
                                End If

                            Next

                            cn1.Close()
                            cn1.Dispose()

                            tblPictures = getImagesBySQLMain(totalpics, 0, 0, "SELECT * FROM pictures INNER JOIN tmp_keyword2 t1 ON pictures.fullpath = t1.tmpkeyword")

                        Else

                            ' With mcmd = 1, mdata is a directory. Every stored fullpath starting
                            ' with it is put into the table, then the same category rules and
                            ' sub-folder retry as for a folder list apply.
                            If g_slideshowParams.mcmd = 1 Then
                                ' Show the pictures in the given directory
                                Dim cn1 As New SqlServerCe.SqlCeConnection
                                Dim dbconn As EntityConnection = db.Connection
                                cn1.ConnectionString = dbconn.StoreConnection.ConnectionString
                                cn1.Open()

                                ExecSQL("DELETE FROM tmp_keyword2")
                                ' mdata gets no trailing backslash here, so the LIKE also matches
                                ' sibling folders whose names start with the same text.
                                Dim insertPicTblCmd As New SqlServerCe.SqlCeCommand("SELECT distinct fullpath FROM pictures WHERE fullpath like '" & Replace(g_slideshowParams.mdata, "'", "''") & "%'", cn1)
                                Dim insertPicTblRdr As SqlServerCe.SqlCeDataReader = insertPicTblCmd.ExecuteReader()

                                While insertPicTblRdr.Read()
                                    ExecSQL("INSERT INTO tmp_keyword2 (tmpkeyword) VALUES ('" & Replace(insertPicTblRdr.Item("fullpath"), "'", "''") & "')")

                                End While

                                insertPicTblCmd.Dispose()
                                insertPicTblRdr.Close()
                                cn1.Close()
                                cn1.Dispose()

                                ' Same rules as for a folder list: no category filter for favorite
                                ' or quick-access views, and a prefix retry when the exact join
                                ' returns no rows.
                                If currentinavData.category = EZFP_FAVORITE_FOLDERS Or currentinavData.category = EZFP_QUICKACCESS_FOLDERS Then
                                    tblPictures = getImagesBySQLMain(totalpics, 0, 0, "SELECT * FROM pictures INNER JOIN tmp_keyword2 t1 ON pictures.fullpath = t1.tmpkeyword")
                                    If totalpics = 0 Then
                                        tblPictures = getImagesBySQLMain(totalpics, 0, 0, "SELECT * FROM pictures INNER JOIN tmp_keyword2 t1 ON pictures.fullpath like t1.tmpkeyword + '%'")
                                    End If
                                Else
                                    tblPictures = getImagesBySQLMain(totalpics, 0, 0, "SELECT * FROM pictures INNER JOIN tmp_keyword2 t1 ON pictures.fullpath = t1.tmpkeyword WHERE categoryid = {0}", getCategoryIdByName(currentinavData.category, 1))
                                    If totalpics = 0 Then
                                        tblPictures = getImagesBySQLMain(totalpics, 0, 0, "SELECT * FROM pictures INNER JOIN tmp_keyword2 t1 ON pictures.fullpath like t1.tmpkeyword + '%' WHERE categoryid = {0}", getCategoryIdByName(currentinavData.category, 1))
                                    End If

                                End If

                            Else
                                ' Show the folder and subfolders
                                tblPictures = getImagesBySQLMain(totalpics, 0, 0, "SELECT * FROM pictures WHERE categoryid = {0}", getCategoryIdByName(g_slideshowParams.mdata, 1))
                                ' If mdata finds no rows as a category name, it is tried as a path
                                ' prefix and filtered by the category named in navData.backurl.
                                If tblPictures.Count = 0 Then
                                    Dim cn1 As New SqlServerCe.SqlCeConnection
                                    Dim dbconn As EntityConnection = db.Connection
                                    cn1.ConnectionString = dbconn.StoreConnection.ConnectionString
                                    cn1.Open()

                                    ExecSQL("DELETE FROM tmp_keyword2")

                                    Dim insertPicTblCmd As New SqlServerCe.SqlCeCommand("SELECT distinct fullpath FROM pictures WHERE fullpath like '" & Replace(g_slideshowParams.mdata, "'", "''") & "%'", cn1)
                                    Dim insertPicTblRdr As SqlServerCe.SqlCeDataReader = insertPicTblCmd.ExecuteReader()

                                    While insertPicTblRdr.Read()
                                        ExecSQL("INSERT INTO tmp_keyword2 (tmpkeyword) VALUES ('" & Replace(insertPicTblRdr.Item("fullpath"), "'", "''") & "')")

                                    End While

                                    insertPicTblCmd.Dispose()
                                    insertPicTblRdr.Close()
                                    cn1.Close()
                                    cn1.Dispose()

                                    tblPictures = getImagesBySQLMain(totalpics, 0, 0, "SELECT * FROM pictures INNER JOIN tmp_keyword2 t1 ON pictures.fullpath = t1.tmpkeyword WHERE categoryid = {0}", getCategoryIdByName(navData.backurl, 1))
                                End If

                            End If
                        End If
                    End If

                Case 3 ' Current Category
                    ' Builds an OR of category ids, e.g. two categories with ids 4 and 9 give
                    ' "(categoryid = 4 OR categoryid = 9)". With none selected, every picture is
                    ' used. lastPicStr is only reused as a string builder here.
                    If g_selectedImageCategories.Count > 0 Then
                        lastPicStr = ""
                        For Each p In g_selectedImageCategories
                            If lastPicStr <> "" Then
                                lastPicStr = lastPicStr & " OR "
                            End If
                            lastPicStr = lastPicStr & "categoryid = " & getCategoryIdByName(p, 1)
                        Next
                        tblPictures = getImagesBySQLMain(totalpics, 0, 0, "SELECT * FROM pictures WHERE (" & lastPicStr & ")")
                    Else
                        tblPictures = getImagesBySQLMain(totalpics, 0, 0, "SELECT * FROM pictures")
                    End If

                Case 4 ' Get pictures for the given folder and it's sub-folders
                    ' Exact folder first; if no rows come back, any fullpath starting with mdata
                    ' is accepted, which takes in sub-folders.
                    tblPictures = getImagesBySQLMain(totalpics, 0, 0, "SELECT * FROM pictures WHERE " & g_QuickImagefilter & " fullpath = {0}", g_slideshowParams.mdata)
                    If totalpics = 0 Then
                        tblPictures = getImagesBySQLMain(totalpics, 0, 0, "SELECT * FROM pictures WHERE " & g_QuickImagefilter & " fullpath like {0}", g_slideshowParams.mdata & "%")
                    End If

                Case 5 ' Get pictures for the given tagged tree-node
                    ' Each "&&" in mdata is collapsed to a single "&" before the lookup.
                    tblPictures = getSlideShowImages(Replace(g_slideshowParams.mdata, "&&", "&"), totalpics, False, 0)

                Case 6 ' Get pictures for current screen results
                    g_slideshowParams.useimagefilter = True
                    ' Nothing is loaded: the list already on screen is shown, and its count bounds
                    ' the loop.
                    totalpics = tblPictures.Count

                Case 7 ' Folder Tab

                    tblPictures = getImagesBySQLMain(totalpics, 0, 0, getImageFolderSQL(), getCategoryIdByName(g_slideshowParams.category, 1))
                Case 8 ' currentinavdata slideshow - any pics in sub-folders will be picked up
                    ExecSQL("DELETE FROM tmp_keyword2")
                    ' Uses the last navigation entry. If it has a folder path, that folder and all
                    ' its sub-folders are put into the table; otherwise each folder in
                    ' totalFolders is handled the same way. The folder itself is added if the
                    ' enumeration did not return it.
                    If imgnavigationObj(imgnavigationObj.Count - 1).fpath <> "" Then
                        allDirs.Clear()
                        GetAllFolderDirectories(imgnavigationObj(imgnavigationObj.Count - 1).fpath, allDirs)
                        If Not allDirs.Contains(imgnavigationObj(imgnavigationObj.Count - 1).fpath) Then
                            allDirs.Add(imgnavigationObj(imgnavigationObj.Count - 1).fpath)
                        End If
                        For Each el In allDirs
                            doInsertFolderInSlideshowTempTable(CStr(el), False)
                        Next
                    Else
                        For Each folder In imgnavigationObj(imgnavigationObj.Count - 1).totalFolders
                            allDirs.Clear()
                            GetAllFolderDirectories(folder, allDirs)
                            If Not allDirs.Contains(folder) Then
                                allDirs.Add(folder)
                            End If
                            For Each el In allDirs
                                doInsertFolderInSlideshowTempTable(CStr(el), False)
                            Next

                        Next
                    End If
                    ' Favorite and quick-access categories are joined without a category filter;
                    ' any other category is limited to its id.
                    If g_slideshowParams.category.Equals(EZFP_FAVORITE_FOLDERS) Or _
                            g_slideshowParams.category.Equals(EZFP_QUICKACCESS_FOLDERS) Then
                        tblPictures = getImagesBySQLMain(totalpics, 0, 0, "SELECT * FROM pictures INNER JOIN tmp_keyword2 t1 ON pictures.fullpath = t1.tmpkeyword")
                    Else
                        tblPictures = getImagesBySQLMain(totalpics, 0, 0, "SELECT * FROM pictures INNER JOIN tmp_keyword2 t1 ON pictures.fullpath = t1.tmpkeyword WHERE categoryid = {0}", getCategoryIdByName(g_slideshowParams.category, 1))
                    End If

                Case 9 ' Current Category
                    tblPictures = getImagesBySQLMain(totalpics, 0, 0, getImageFolderSQL())

                Case 10 ' Subfolders
                    ExecSQL("DELETE FROM tmp_keyword2")
                    ' fpath may carry the EZFP_ROOT_FOLDER and EZFP_MULTI_FOLDER markers. The root
                    ' marker means only that folder is used; without it, the folder and all its
                    ' sub-folders are. Both markers are removed wherever they occur, and a
                    ' trailing backslash is added.
                    Dim tmpStr As String = g_slideshowParams.fpath
                    Dim showRoot As Boolean
                    If tmpStr.ToString.StartsWith(EZFP_ROOT_FOLDER) Then
                        showRoot = True
                    Else
                        showRoot = False
                    End If

                    tmpStr = tmpStr.ToString.Replace(EZFP_MULTI_FOLDER, "").Replace(EZFP_ROOT_FOLDER, "")
                    If Not tmpStr.ToString.EndsWith("\") Then tmpStr = tmpStr & "\"
                    If showRoot Then
                        doInsertFolderInSlideshowTempTable(tmpStr, False)
                    Else
                        allDirs.Clear()
                        GetAllFolderDirectories(tmpStr, allDirs)
                        If Not allDirs.Contains(tmpStr) Then
                            allDirs.Add(tmpStr)
                        End If
                        For Each el In allDirs
                            doInsertFolderInSlideshowTempTable(CStr(el), False)
                        Next
                    End If

                    If g_slideshowParams.category.Equals(EZFP_FAVORITE_FOLDERS) Or _
                            g_slideshowParams.category.Equals(EZFP_QUICKACCESS_FOLDERS) Then
                        tblPictures = getImagesBySQLMain(totalpics, 0, 0, "SELECT * FROM pictures INNER JOIN tmp_keyword2 t1 ON pictures.fullpath = t1.tmpkeyword")
                    Else
                        tblPictures = getImagesBySQLMain(totalpics, 0, 0, "SELECT * FROM pictures INNER JOIN tmp_keyword2 t1 ON pictures.fullpath = t1.tmpkeyword WHERE categoryid = {0}", getCategoryIdByName(g_slideshowParams.category, 1))
                    End If
            End Select
        End If

        ' The start position is set only when there are pictures. "in order" starts at -1, and any
        ' other display setting starts at a random index from getRnd.
        If totalpics > 0 Then
            Select Case LCase(frmSettings.cmboSlideshowDisplay.Text)
                Case "in order"
                    pn = -1
                Case Else
                    pn = CInt(getRnd(totalpics, True))
            End Select
        End If
        ' bgwSlideshowPreview checks the pictures' files meanwhile and says how many can be shown.
        If Not bgwSlideshowPreview.IsBusy Then bgwSlideshowPreview.RunWorkerAsync(tblPictures.Select(Function(t) t.fullpath & t.filename).ToList)
        ' "###,###,###" groups thousands, e.g. 12345 shows as "12,345". The text goes with the
        ' first picture and is then cleared, so later pictures show no bottom text.
        displayBottomText = "Total images:  " & Format(totalpics, "###,###,###") & vbCrLf & "Right-click for options" & vbCrLf & "ESC or click to stop"

        ' Each pass shows at most one picture or skips one; every skip jumps to nextLoop, which
        ' pumps events before the next pass.
        While bSlideShowOn

            ' While bPauseSlideShow is set, nothing advances; the loop only shows the cursor and
            ' pumps events.
            If Not bPauseSlideShow Then
                If totalpics > 0 Then
                    ' With the pause item checked, the user steps by hand and the item's Tag is
                    ' the request: 0 waits, 1 moves on through doGetSlideShowPosition, and -1
                    ' steps back one. Tags 1 and -1 are reset to 0, and any other Tag value shows
                    ' the current pn again. secs is reset so portrait pairing starts over.
                    If frmMaxPic.PauseSlideshowToolStripMenuItem.Checked Then
                        bMaxNav = True
                        showGlobalMouseCursor(True)
                        secs = 0
                        Select Case frmMaxPic.PauseSlideshowToolStripMenuItem.Tag
                            Case 0
                                GoTo nextLoop
                            Case 1
                                frmMaxPic.PauseSlideshowToolStripMenuItem.Tag = 0
                                doGetSlideShowPosition(ss, pn, totalpics)

                            Case -1
                                pn = pn - 1
                                frmMaxPic.PauseSlideshowToolStripMenuItem.Tag = 0
                        End Select
                    Else
                        bMaxNav = False
                        doGetSlideShowPosition(ss, pn, totalpics)
                    End If
                    ' Wraps the position, e.g. with totalpics = 10, pn = -1 becomes 9 and pn = 10
                    ' becomes 0.
                    If pn < 0 Then pn = totalpics - 1
                    If pn >= totalpics Then pn = 0
                End If

                ' With an empty source the user is told, frmMaxPic is unloaded and the loop ends;
                ' the cleanup after the loop still runs.
                If totalpics <= 0 Then
                    showGlobalMouseCursor(True)
                    frmEZFPMessageBox.showEZFPMsgBox("No images found to create slidehow", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)

                    frmMaxPic.unloadme()
                    Exit While

                End If

                ' totalpics can come from a preset or a query count and may exceed the list
                ' actually held, e.g. totalpics 50 with 40 rows clamps pn 45 to 39.
                If pn >= tblPictures.Count Then pn = tblPictures.Count - 1

                x = tblPictures.Item(pn)

                ' A missing file is skipped when the archive setting is 1. Otherwise the method
                ' tries to extract it from the archive, and skips it if it is still missing.
                If Not System.IO.File.Exists(x.fullpath & x.filename) Then

                    Select Case g_ImageArchiveTools.ImageArchiveSetting
                        Case 1 ' Do NOT show the image
                            GoTo nextLoop
                    End Select

                    g_ImageArchiveTools.extractImageFileFromArchive(x.fullpath & x.filename, False, True)

                    If Not System.IO.File.Exists(x.fullpath & x.filename) Then GoTo nextLoop

                End If
                ' Pictures whose dimensions cannot be updated are skipped; width and height decide
                ' the portrait pairing below.
                If Not updatePictureDimensions(x) Then GoTo nextLoop

                Try
                    ' Non-numeric speed text falls back to 1. The value is the wait passed to
                    ' SleepWithDoEvents.
                    autoSlideShowSpeed = CDbl(frmSettings.cmboSlideShowSpeed1.Text)
                Catch ex As Exception
                    autoSlideShowSpeed = 1
                End Try

                ' The check's result is read from frmMaxPic.isAnimatedGifImage; when GIF
                ' animations are turned off, the flag is forced to False.
                If Not frmSettings.chkNoGifAnimations.Checked Then
                    frmMaxPic.isAnimatedGif(x.fullpath & x.filename)
                Else
                    frmMaxPic.isAnimatedGifImage = False
                End If

                If frmMaxPic.isAnimatedGifImage Then displayBottomText = ""
                ' Portrait pictures (width < height) are shown two at a time when the picture is
                ' not animated and not paused, and single-picture mode is off. The first is drawn
                ' with mode 1 with no wait. The next portrait is drawn with mode 2, followed by
                ' the wait or pan-and-zoom. For example 800x1200 then 900x1300 gives one wait for
                ' both.
                If frmMaxPic.isAnimatedGifImage = False AndAlso frmMaxPic.PauseSlideshowToolStripMenuItem.Checked = False AndAlso frmMaxPic.SinglePictureToolStripMenuItem.Checked = False AndAlso x.width < x.height Then
                    If secs = 0 Then
                        addSlideshowPicToCollection(x.ID)
                        frmMaxPic.A_MaxPicIt(x.fullpath & x.filename, 1, False, displayBottomText, False, Nothing, -1, False, False, 1, "", False, False, False, False, False, False)
                        secs = 1
                    Else
                        addSlideshowPicToCollection(x.ID)
                        frmMaxPic.A_MaxPicIt(x.fullpath & x.filename, 2, lastPicShown, displayBottomText, False, Nothing, -1, False, False, 1, "", False, False, False, False, False, False)
                        ' slideshowPicture is set only when the second picture of the pair is
                        ' drawn.
                        slideshowPicture = x.ID
                        secs = 0
                        ' Pan-and-zoom replaces the timed wait, but only once the bottom text has
                        ' been cleared, so the first picture shown always waits.
                        If frmMaxPic.PanAndZoomToolStripMenuItem.Checked And displayBottomText = "" Then
                            Dim zoomFactor As Boolean
                            zoomFactor = frmMaxPic.getPanZoomFactor
                            frmMaxPic.PanZoomImage(zoomFactor)
                        Else
                            SleepWithDoEvents(autoSlideShowSpeed, bSlideShowOn)
                        End If
                        displayBottomText = ""

                    End If
                Else
                    ' While a lone portrait waits for its partner, non-portrait pictures are
                    ' skipped without resetting secs. So portrait, landscape, portrait shows the
                    ' two portraits together and drops the landscape.
                    If secs = 1 And frmMaxPic.SinglePictureToolStripMenuItem.Checked = False And frmMaxPic.isAnimatedGifImage = False Then GoTo nextLoop
                    addSlideshowPicToCollection(x.ID)
                    ' Mode 0 draws a single picture; when paused, False is passed instead of
                    ' lastPicShown.
                    frmMaxPic.A_MaxPicIt(x.fullpath & x.filename, 0, IIf(frmMaxPic.PauseSlideshowToolStripMenuItem.Checked, False, lastPicShown), displayBottomText, False, Nothing, -1, False, False, 1, "", False, False, False, False, False, False)

                    slideshowPicture = x.ID
                    ' When paused there is no wait; the loop goes straight back to checking the
                    ' Tag request.
                    If frmMaxPic.PauseSlideshowToolStripMenuItem.Checked = False Then
                        If frmMaxPic.PanAndZoomToolStripMenuItem.Checked And displayBottomText = "" And frmMaxPic.isAnimatedGifImage = False Then
                            Dim zoomFactor As Boolean
                            zoomFactor = frmMaxPic.getPanZoomFactor
                            frmMaxPic.PanZoomImage(zoomFactor)
                        Else
                            SleepWithDoEvents(autoSlideShowSpeed, bSlideShowOn)
                        End If
                    End If
                    displayBottomText = ""
                End If

                ' Extra sleep if the pic is a gif animation. Just enough to show the start of the animation.
                If frmMaxPic.isAnimatedGifImage Then
                    ' Animated GIFs skip the alpha fade and get an extra half second so the
                    ' animation visibly starts.
                    frmMaxPic.bypassAlphaFade = True
                    Dim sleepTime As Double
                    sleepTime = 0.5

                    SleepWithDoEvents(sleepTime, bSlideShowOn)
                End If

                lastPicShown = True


                ' The cursor is hidden only while the slideshow is running unpaused; a paused
                ' slideshow keeps it visible.
                If Not frmMaxPic.PauseSlideshowToolStripMenuItem.Checked And Not bPauseSlideShow Then showGlobalMouseCursor(False)

                ' Called after each picture shown, so a long slideshow keeps the screen saver from
                ' starting.
                deactivateScreenSaver()
            Else
                showGlobalMouseCursor(True) ' Show the cursor if the slideshow was paused.
            End If
nextLoop:
            ' Runs on every pass, including skips and pauses, so UI events such as stop or step
            ' requests are handled.
            DoEvents(False)
        End While

        showGlobalMouseCursor(True)

        'Remove Graphics from frmMaxPic and dispose
        'of Stream
        frmMaxPic.graphicsCleanup()

        ' The main slideshow ends the application here, so none of the restore steps below run for
        ' it.
        If bIsMainSlideShow Then
            Application.Exit()
            Exit Sub
        End If


        displayStatus("", False, -1, False)


        ' Also cleared here because the "no images" exit leaves the loop with the flag still True.
        bSlideShowOn = False


        ' The main window is shown again unless it is hidden or minimized.
        If Not bHideMe Then
            If Not WindowState = FormWindowState.Minimized Then
                Visible = True
                Show()
                Focus()
            End If
        End If

        x = Nothing

        ' The saved list is put back unless filterpics is "SLIDESHOW" or the snapshot was dropped
        ' because an existing list was reused.
        If Not filterpics = "SLIDESHOW" Then
            If Not IsNothing(tmpTblPictures) Then tblPictures = tmpTblPictures
        End If

        ' Unchecked so the next slideshow starts in running mode, not paused.
        frmMaxPic.PauseSlideshowToolStripMenuItem.Checked = False
        DoEvents(True)
        bMaxNav = False
        tmpTblPictures = Nothing

        [slideshowPicture] = ""

        frmMaxPic.ZoomPictureBox1.ContextMenuStrip = frmMaxPic.PopupMenu2

    End Sub

End Class

' Persists the uncategorized-tags dictionary to a DES-encrypted cache file, resets the shared
' image and video navigation state, builds the themed drop-down menus for thumbnail targets and
' image saving, and checks and formats hotkeys. The two cache methods share one binary layout: an
' Int32 count, then for each entry the key, a Boolean "has value" flag and the value only when
' that flag is set. Both methods take their key and IV from cacheCryptoKey, so it must be set
' before either runs. Each menu builder hands every item to the same click handler, and that
' handler tells the actions apart by each item's Tag number.
Imports System.Management
Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Reflection

Partial Module module1

    ''' <summary>
    ''' Its ASCII bytes serve as both the DES key and the IV, so the string must encode to exactly 8
    ''' bytes for DES to accept it; otherwise the assignment throws.
    ''' </summary>
    Public cacheCryptoKey As String

#Region "Uncategorized Tags Caching"

    ''' <summary>
    ''' Replaces uncategorizedTags with the cached copy only after the whole file has been read, so
    ''' a short or corrupt file leaves the current dictionary untouched.
    ''' </summary>
    Public Sub doGetUncategorizedTagsCache()
        If System.IO.File.Exists(ezfpCacheFolder & "\utcache.bin") Then
            Try
                Using DES As New DESCryptoServiceProvider
                    DES.Key = ASCIIEncoding.ASCII.GetBytes(cacheCryptoKey)
                    DES.IV = ASCIIEncoding.ASCII.GetBytes(cacheCryptoKey)
                    Using sFile As New FileStream(ezfpCacheFolder & "\utcache.bin", FileMode.Open)
                        Using cryptostream As ICryptoTransform = DES.CreateDecryptor()
                            Using decryptedStream As Stream = New CryptoStream(sFile, cryptostream, CryptoStreamMode.Read)
                                Using reader As New BinaryReader(decryptedStream)
                                    Dim tags As New Dictionary(Of String, String)
                                    ' The count comes first so the loop knows how many
                                    ' key/flag/value records follow.
                                    Dim tagCount As Integer = reader.ReadInt32()
                                    For i As Integer = 1 To tagCount
                                        Dim tagKey As String = reader.ReadString()
                                        Dim tagValue As String = Nothing
                                        ' The flag written by doSetUncategorizedTagsCache tells a
                                        ' Nothing value apart from an empty string, so Nothing
                                        ' round-trips as Nothing.
                                        If reader.ReadBoolean() Then tagValue = reader.ReadString()
                                        ' The indexer is used rather than Add, so a key that
                                        ' appears twice in the file keeps its last value instead
                                        ' of throwing.
                                        tags(tagKey) = tagValue
                                    Next
                                    uncategorizedTags = tags
                                End Using
                            End Using
                        End Using
                        sFile.Close()
                    End Using
                End Using
            Catch ex As Exception
                ' Any failure, including a wrong key or padding error during decryption, discards
                ' the cache file so the next start does not fail on it again.
                If File.Exists(ezfpCacheFolder & "\utcache.bin") Then File.Delete(ezfpCacheFolder & "\utcache.bin")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes uncategorizedTags in the layout that doUncategorizedTagsCache expects;
    ''' FileMode.Create truncates any previous cache.
    ''' </summary>
    Public Sub doSetUncategorizedTagsCache()
        ' With nothing to store, the file is removed, so a later read finds no file and keeps
        ' whatever dictionary is already loaded.
        If uncategorizedTags.Count = 0 Then
            If File.Exists(ezfpCacheFolder & "\utcache.bin") Then File.Delete(ezfpCacheFolder & "\utcache.bin")
            Exit Sub
        End If
        Try
            Using DES As New DESCryptoServiceProvider
                DES.Key = ASCIIEncoding.ASCII.GetBytes(cacheCryptoKey)
                DES.IV = ASCIIEncoding.ASCII.GetBytes(cacheCryptoKey)
                Using sFile As New FileStream(ezfpCacheFolder & "\utcache.bin", FileMode.Create)
                    Using cryptoStream As ICryptoTransform = DES.CreateEncryptor()
                        Using encryptedStream As Stream = New CryptoStream(sFile, cryptoStream, CryptoStreamMode.Write)
                            Using writer As New BinaryWriter(encryptedStream)
                                writer.Write(uncategorizedTags.Count)
                                For Each tag In uncategorizedTags
                                    writer.Write(tag.Key)
                                    ' The Boolean flag goes before the optional value, because
                                    ' BinaryWriter cannot write a Nothing string.
                                    writer.Write(tag.Value IsNot Nothing)
                                    If tag.Value IsNot Nothing Then writer.Write(tag.Value)
                                Next
                            End Using
                        End Using
                    End Using
                    ' The inner Using blocks end first, so the CryptoStream writes its final
                    ' padded block before the file stream is closed.
                    sFile.Close()
                End Using
            End Using
        Catch ex As Exception
            ' A half-written encrypted file could not be decrypted, so it is deleted rather than
            ' left for the next read.
            If File.Exists(ezfpCacheFolder & "\utcache.bin") Then File.Delete(ezfpCacheFolder & "\utcache.bin")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Returns video navigation to its start state, with an empty history and page 1. Pass True to
    ''' keep the selected folder IDs, for example when only the history needs rebuilding.
    ''' </summary>
    Public Sub doClearNavigationVideoDataCache(Optional ByVal keepselectedfolders As Boolean = False)
        vidnavigationObj.Clear()
        If Not keepselectedfolders Then selectedVideoFolderIDs.Clear()
        currentvnavData.navigateback = False
        currentvnavData.use = False
        currentvnavData.category = ""
        currentvnavData.fpath = ""
        currentvnavData.isrootfolder = False
        currentvnavData.favoritefolders = False
        currentvnavData.ismultifolder = False
        currentvnavData.quickaccess = False
        currentvnavData.page = 1
    End Sub

    ''' <summary>
    ''' Image counterpart of doClearNavigationVideoDataCache; it resets currentinavData and
    ''' imgnavigationObj in the same way.
    ''' </summary>
    Public Sub doClearNavigationImageDataCache(Optional ByVal keepselectedfolders As Boolean = False)
        imgnavigationObj.Clear()
        If Not keepselectedfolders Then selectedImageFolderIDs.Clear()
        currentinavData.navigateback = False
        currentinavData.use = False
        currentinavData.category = ""
        currentinavData.fpath = ""
        currentinavData.isrootfolder = False
        currentinavData.favoritefolders = False
        currentinavData.quickaccess = False
        currentinavData.ismultifolder = False
        currentinavData.page = 1
    End Sub

    ''' <summary>
    ''' Fills tsMenuItem with a drop-down of folders an image can be set as thumbnail for. The
    ''' current category gets Tag itag and each history folder gets Tag itag + 1, so the shared
    ''' handler can tell the two kinds apart.
    ''' </summary>
    Public Sub doCreateThumbnailMenuSelection(ByRef tsMenuItem As ToolStripMenuItem, ByVal itag As Integer)


        Dim cms As New CustomizableContextMenuStrip
        cms.Appearance = frmMain.AppearanceControl1

        ' Favorite, quick-access and blank categories are left out because they have no single
        ' category to attach a thumbnail to; And evaluates all three tests, so category must not
        ' be Nothing.
        If Not currentinavData.category.Equals(EZFP_FAVORITE_FOLDERS) And Not currentinavData.category.Equals(EZFP_QUICKACCESS_FOLDERS) And Not currentinavData.category.Trim.Equals("") Then
            With cms.Items
                Dim newitem As System.Windows.Forms.ToolStripItem = .Add(currentinavData.category, Nothing, New EventHandler(AddressOf frmMain.SetAsImageThumbnail_OnClick))
                newitem.Tag = itag
                newitem.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
                newitem.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
            End With
        End If

        If Not IsNothing(imgnavigationObj) AndAlso imgnavigationObj.Count > 0 Then
            Dim navitems = imgnavigationObj.GetEnumerator()
            While navitems.MoveNext
                If navitems.Current.Value.fpath.Trim.Length > 0 Then
                    ' Marker strings for multi-folder and root views are stripped, so only the
                    ' real path remains as the caption.
                    Dim breadcrumb = navitems.Current.Value.fpath.Trim.Replace(EZFP_MULTI_FOLDER, "").Replace(EZFP_ROOT_FOLDER, "")
                    breadcrumb = addSlash(breadcrumb)
                    ' The item Name is set to the breadcrumb so ContainsKey can detect it; two
                    ' history entries with the same path, for example, yield a single menu item.
                    ' The category item has no Name, so it is not part of this check.
                    If Not cms.Items.ContainsKey(breadcrumb) Then
                        With cms.Items
                            Dim newitem As System.Windows.Forms.ToolStripItem = .Add(breadcrumb, Nothing, New EventHandler(AddressOf frmMain.SetAsImageThumbnail_OnClick))
                            newitem.Tag = itag + 1
                            newitem.Name = breadcrumb
                            newitem.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
                            newitem.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
                        End With
                    End If
                End If
            End While
        End If

        ' With no category and no usable history, the parent item is hidden instead of showing an
        ' empty drop-down.
        If cms.Items.Count > 0 Then
            cms.ShowImageMargin = False
            cms.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
            cms.ShowCheckMargin = False
            tsMenuItem.DropDown = cms
            tsMenuItem.Visible = True
        Else
            tsMenuItem.Visible = False
        End If

        ' Only the local reference is cleared; the menu stays alive through tsMenuItem.DropDown.
        cms = Nothing

    End Sub

    ''' <summary>
    ''' Builds the "save image to" drop-down. Each action has two Tag numbers, chosen by
    ''' isEntireScreenshot: File 6/9, current folder 5/8 and wallpaper 10/11, while Replace is
    ''' always 7.
    ''' </summary>
    Public Sub doCreateSaveImageToMenuSelection(ByRef tsMenuItem As ToolStripMenuItem, ByVal isEntireScreenshot As Boolean)


        Dim cms As New CustomizableContextMenuStrip
        cms.Appearance = frmMain.AppearanceControl1

        With cms.Items
            Dim newitem As System.Windows.Forms.ToolStripItem

            newitem = .Add("File...", Nothing, New EventHandler(AddressOf frmMain.SetAsImageThumbnail_OnClick))
            newitem.Name = "File"
            newitem.Tag = If(isEntireScreenshot, 6, 9)
            newitem.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
            newitem.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)

            ' Folder and replace targets only make sense while browsing pictures, so other media
            ' types get just File and wallpaper.
            If mediaType = mediaTypes.pictures Then
                Dim breadcrumb As String = ""
                ' The history entry at index Count - 1 is taken as the folder currently shown.
                If Not IsNothing(imgnavigationObj) AndAlso imgnavigationObj.Count > 0 AndAlso imgnavigationObj(imgnavigationObj.Count - 1).fpath <> "" Then
                    breadcrumb = imgnavigationObj(imgnavigationObj.Count - 1).fpath.Trim().Replace(EZFP_MULTI_FOLDER, "").Replace(EZFP_ROOT_FOLDER, "")
                End If

                ' Fallback for when there is no navigation history, for example an image opened
                ' straight in the viewer: use the folder frmMaxPic reports.
                If breadcrumb.Length = 0 And frmMaxPic.currentIMGFolder.Length > 0 Then
                    breadcrumb = frmMaxPic.currentIMGFolder
                End If

                If breadcrumb.Length > 0 Then
                    newitem = .Add("-") : newitem.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor) : newitem.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
                    breadcrumb = addSlash(breadcrumb)
                    newitem = .Add(breadcrumb, Nothing, New EventHandler(AddressOf frmMain.SetAsImageThumbnail_OnClick))
                    newitem.Tag = If(isEntireScreenshot, 5, 8)
                    newitem.Name = breadcrumb
                    newitem.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
                    newitem.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
                End If

                ' Overwriting the original is offered only for a cropped image, and the item Name
                ' carries that image's path for the handler.
                If frmMaxPic.maxImage_IsCropped Then
                    newitem = .Add("-") : newitem.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor) : newitem.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
                    newitem = .Add("Replace current image", Nothing, New EventHandler(AddressOf frmMain.SetAsImageThumbnail_OnClick))
                    newitem.Tag = 7
                    newitem.Name = frmMaxPic.currentIMG
                    newitem.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
                    newitem.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
                End If
            End If

            newitem = .Add("-") : newitem.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor) : newitem.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
            newitem = .Add("Set As Desktop Wallpaper", Nothing, New EventHandler(AddressOf frmMain.SetAsImageThumbnail_OnClick))
            newitem.Tag = If(isEntireScreenshot, 10, 11)
            newitem.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
            newitem.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
        End With

        ' File and wallpaper are added unconditionally, so this method always ends with at least
        ' two items and the menu shown.
        If cms.Items.Count > 0 Then
            cms.ShowImageMargin = False
            cms.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
            cms.ShowCheckMargin = False
            tsMenuItem.DropDown = cms
            tsMenuItem.Visible = True
        Else
            tsMenuItem.Visible = False
        End If

        cms = Nothing

    End Sub

    ''' <summary>
    ''' Returns True when keys is already taken by another hotkey box or a custom player. The box
    ''' being edited (txt) is skipped, so re-entering its own combination is not a conflict; for
    ''' example, "CTRL+P" in hkNext conflicts when hkPlayPause already shows "CTRL+P".
    ''' </summary>
    Public Function isHotKeyInUse(ByRef keys As String, ByRef txt As EZFP_HotKey) As Boolean
        If keys.Length = 0 Then Return False

        Select Case keys
            ' F1 to F3 count as in use no matter which box asks, so they can never be assigned.
            Case "F1", "F2", "F3"
                Return True
        End Select

        If frmSettings.hkPrevious.Text = keys And txt.Equals(frmSettings.hkPrevious) = False Then Return True
        If frmSettings.hkNext.Text = keys And txt.Equals(frmSettings.hkNext) = False Then Return True
        If frmSettings.hkPlayPause.Text = keys And txt.Equals(frmSettings.hkPlayPause) = False Then Return True
        If frmSettings.hkClipStart.Text = keys And txt.Equals(frmSettings.hkClipStart) = False Then Return True
        If frmSettings.hkClipEnd.Text = keys And txt.Equals(frmSettings.hkClipEnd) = False Then Return True
        If frmSettings.hkClipCreate.Text = keys And txt.Equals(frmSettings.hkClipCreate) = False Then Return True
        If frmSettings.hkBookmarkCreate.Text = keys And txt.Equals(frmSettings.hkBookmarkCreate) = False Then Return True
        If frmSettings.hkBookmarkToggle.Text = keys And txt.Equals(frmSettings.hkBookmarkToggle) = False Then Return True
        If frmSettings.hkBookmarkPrevious.Text = keys And txt.Equals(frmSettings.hkBookmarkPrevious) = False Then Return True
        If frmSettings.hkBookmarkNext.Text = keys And txt.Equals(frmSettings.hkBookmarkNext) = False Then Return True
        If frmSettings.hkFullScreenHotKey.Text = keys And txt.Equals(frmSettings.hkFullScreenHotKey) = False Then Return True
        If frmSettings.hkForwardSmall.Text = keys And txt.Equals(frmSettings.hkForwardSmall) = False Then Return True
        If frmSettings.hkForwardLarge.Text = keys And txt.Equals(frmSettings.hkForwardLarge) = False Then Return True
        If frmSettings.hkBackwardSmall.Text = keys And txt.Equals(frmSettings.hkBackwardSmall) = False Then Return True
        If frmSettings.hkBackwardLarge.Text = keys And txt.Equals(frmSettings.hkBackwardLarge) = False Then Return True
        If frmSettings.txtHideMeHotkey.Text = keys And txt.Equals(frmSettings.txtHideMeHotkey) = False Then Return True
        If frmSettings.txtShowMeHotKey.Text = keys And txt.Equals(frmSettings.txtShowMeHotKey) = False Then Return True
        If frmSettings.txtCloseWindowsHotKey.Text = keys And txt.Equals(frmSettings.txtCloseWindowsHotKey) = False Then Return True
        If frmSettings.hkSaveScreenshotHotKey.Text = keys And txt.Equals(frmSettings.hkSaveScreenshotHotKey) = False Then Return True
        If frmSettings.hkToggleSlowMoHotKey.Text = keys And txt.Equals(frmSettings.hkToggleSlowMoHotKey) = False Then Return True
        If frmSettings.hkFrameBackward.Text = keys And txt.Equals(frmSettings.hkFrameBackward) = False Then Return True
        If frmSettings.hkFrameBackward.Text = keys And txt.Equals(frmSettings.hkFrameBackward) = False Then Return True

        ' Custom video player hotkeys are checked without skipping txt, so any match there is a
        ' conflict.
        For Each cvp In g_customVideoPlayerSettings
            If keys = cvp.Value.hotkey Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Builds the display text in a fixed ALT, SHIFT, CTRL order, joined by "+". The modifier parts
    ''' come from the shared hotkey flags, not from e; with alt and ctrl set and key D5, the result
    ''' is "ALT+CTRL+5".
    ''' </summary>
    Private Function convertHotkeyArgToString(ByRef e As System.Windows.Forms.KeyEventArgs) As String

        'prepare KeyboardShortcuts using the user chosen variables
        Dim keyrepresentation As String = ""
        If hotkey.alt Then keyrepresentation = "ALT"
        If hotkey.shift Then
            If keyrepresentation.Length > 0 Then keyrepresentation &= "+"
            keyrepresentation &= "SHIFT"
        End If
        If hotkey.ctrl Then
            If keyrepresentation.Length > 0 Then keyrepresentation &= "+"
            keyrepresentation &= "CTRL"
        End If
        ' The separator is added only after at least one modifier, so a bare key such as F5 stays
        ' "F5".
        If keyrepresentation.Length > 0 Then keyrepresentation &= "+"
        ' Top-row and numpad digits map to the same character, so D7 and NumPad7 both give "7" and
        ' count as one hotkey.
        Select Case UCase(e.KeyCode.ToString())
            Case "D1", "NUMPAD1"
                keyrepresentation &= "1"
            Case "D2", "NUMPAD2"
                keyrepresentation &= "2"
            Case "D3", "NUMPAD3"
                keyrepresentation &= "3"
            Case "D4", "NUMPAD4"
                keyrepresentation &= "4"
            Case "D5", "NUMPAD5"
                keyrepresentation &= "5"
            Case "D6", "NUMPAD6"
                keyrepresentation &= "6"
            Case "D7", "NUMPAD7"
                keyrepresentation &= "7"
            Case "D8", "NUMPAD8"
                keyrepresentation &= "8"
            Case "D9", "NUMPAD9"
                keyrepresentation &= "9"
            Case "D0", "NUMPAD0"
                keyrepresentation &= "0"
            Case Else
                ' Any other key keeps the enum name with its original casing, such as "A" or
                ' "PageUp".
                keyrepresentation &= e.KeyCode.ToString()
        End Select

        Return keyrepresentation
    End Function


End Module

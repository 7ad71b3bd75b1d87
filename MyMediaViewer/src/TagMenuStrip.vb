' Builds a tag context menu for a host ToolStripMenuItem and refreshes it lazily. It has submenus
' for recently used tags and for video or image tag groups. doBuildTagMenuItems wires the host
' once and records the current owner. After that, AddTags_Opening runs on each opening and
' rebuilds a menu only when its dirty flag is set or the menu colours have changed. It then picks
' the video or image group submenu. The recent-tags submenu is filled later, by its own opening
' handler. Every item is created through doAddNewTagMenuItem, which stores a command and data on
' the item and routes clicks to frmMain.addTagFromMenu_OnClick.
Imports System.Text.RegularExpressions

Public Class TagMenuStrip

    ''' <summary>
    ''' The main strip plus three submenu strips. These persist for the life of this object; only
    ''' their items are cleared and rebuilt.
    ''' </summary>
    Public tagCustomizableContextMenuStrip As New EZFP_CustomizableContextMenuStrip
    Public recentTagsCustomizableContextMenuStrip As New EZFP_CustomizableContextMenuStrip
    Public videoTagGroupsCustomizableContextMenuStrip As New EZFP_CustomizableContextMenuStrip
    Public imageTagGroupsCustomizableContextMenuStrip As New EZFP_CustomizableContextMenuStrip

    ''' <summary>
    ''' These two items are passed ByRef to doAddNewTagMenuItem, so each rebuild of the main menu
    ''' replaces them with fresh instances. Any code that sets their DropDown must run after that
    ''' rebuild.
    ''' </summary>
    Private tagGroupItem As New EZFP_ToolStripMenuItem
    Private tagRecentItem As New EZFP_ToolStripMenuItem
    ''' <summary>
    ''' The menu colours used at the last rebuild. AddTags_Opening compares them with
    ''' g_programColors, and any mismatch forces all three menus to be rebuilt.
    ''' </summary>
    Private currentMenuForecolor As String = ""
    Private currentMenuBackcolor As String = ""
    Private _isVideo As Boolean = False
    Private _ownerType As Integer = 0
    Private _tagmenuitm As ToolStripMenuItem
    Private _mainmenuitmtext As String
    Private _recentmenuitmtext As String
    ''' <summary>
    ''' Dirty flags that AddTags_Opening checks and then clears. The public ones can be set from
    ''' outside this class to request a rebuild on the next opening.
    ''' </summary>
    Public recentTagsChanged As Boolean = False
    ''' <summary>
    ''' Set by doRebuildContextMenu each time it builds a fresh recent-tags item, and cleared once
    ''' AddRecentTags_Opening has filled that submenu.
    ''' </summary>
    Private rebuildRecentTagMenu As Boolean = False
    Public videoTagGroupsChanged As Boolean = False
    Public imageTagGroupsChanged As Boolean = False

    ''' <summary>
    ''' All strips share frmMain.AppearanceControl1. Every dirty flag starts True, so the first
    ''' opening builds each menu.
    ''' </summary>
    Sub New()
        tagCustomizableContextMenuStrip.Appearance = frmMain.AppearanceControl1
        tagCustomizableContextMenuStrip.ShowCheckMargin = False

        recentTagsCustomizableContextMenuStrip.Appearance = frmMain.AppearanceControl1
        recentTagsCustomizableContextMenuStrip.ShowCheckMargin = False

        videoTagGroupsCustomizableContextMenuStrip.Appearance = frmMain.AppearanceControl1
        videoTagGroupsCustomizableContextMenuStrip.ShowCheckMargin = False

        imageTagGroupsCustomizableContextMenuStrip.Appearance = frmMain.AppearanceControl1
        imageTagGroupsCustomizableContextMenuStrip.ShowCheckMargin = False

        recentTagsChanged = True
        videoTagGroupsChanged = True
        imageTagGroupsChanged = True
        rebuildRecentTagMenu = True
    End Sub

    ''' <summary>
    ''' Queries keywords with the SQL pattern presetType &amp; "%", which matches keywords that
    ''' begin with the prefix. Duplicates are removed in memory and the list is sorted by the query.
    ''' The prefix is then stripped, so a keyword "&lt;prefix&gt;Holiday" becomes an item titled
    ''' "Holiday" with data "Holiday". A separator follows only when at least one group exists. The
    ''' Settings item is always added last.
    ''' </summary>
    Private Sub doRebuildTagGroupMenu(ByRef cms As EZFP_CustomizableContextMenuStrip, presetType As String)

        Dim tagGroupItemDynamic As EZFP_ToolStripMenuItem
        Dim tagGroupList As List(Of String)
        Dim tagGroupItemStr As String = ""

        cms.Items.Clear()

        ' The {0} placeholder is filled by ExecuteStoreQuery as a query parameter, not by string
        ' concatenation.
        tagGroupList = db.ExecuteStoreQuery(Of String)("SELECT keyword FROM keyword WHERE keyword like {0} ORDER BY keyword ASC", presetType & "%").Distinct.ToList

        If (tagGroupList.Count > 0) Then

            For Each tagGroupItemStr In tagGroupList

                ' Replace removes every occurrence of presetType in the keyword, not only the
                ' leading one.
                tagGroupItemStr = Replace(tagGroupItemStr, presetType, "")

                ' The command chosen depends on which prefix was passed; any prefix other than
                ' EZFP_VIDEO_TAG_GROUP is treated as an image group. The local item variable only
                ' receives each new item through ByRef.
                doAddNewTagMenuItem(cms, tagGroupItemDynamic,
                                If(presetType = EZFP_VIDEO_TAG_GROUP, usertagactions.addTagGroup, usertagactions.addImageTagGroup),
                                tagGroupItemStr,
                                tagGroupItemStr, True)
            Next

            cms.Items.Add("-")

        End If

        tagGroupList = Nothing

        doAddNewTagMenuItem(cms, tagGroupItemDynamic, usertagactions.editTagGroups, "", "Settings", True)

        doMenuStripConfig(cms)

    End Sub

    ''' <summary>
    ''' Lists up to 20 recent tags, from collection positions 2 through 21. A tag with a custom
    ''' image file gets an icon, scaled to fit a square of scaledImageDimension pixels and centred.
    ''' The image margin is shown only if at least one icon loaded.
    ''' </summary>
    Private Sub doRebuildRecentTagsMenu()

        recentTagsCustomizableContextMenuStrip.Items.Clear()

        Dim tagGroupIdx As Integer = -1

        Dim TagGroupItemDynamic As EZFP_ToolStripMenuItem

        Dim scaledImageDimension As Integer = getDPIElementValue(37, 0, "") * 2

        Dim myIconDir As String = ""

        Dim menuNoImages As Boolean = True

        If Not IsNothing(searchCrit) Then

            tagGroupIdx = getTagCategoryIdxByName(EZFP_RECENT_TAGS)

            ' The loop starts at position 2, so the list's first entry is never shown as a tag.
            For i As Integer = 2 To searchCrit(tagGroupIdx).Count

                doAddNewTagMenuItem(recentTagsCustomizableContextMenuStrip,
                                    TagGroupItemDynamic,
                                    usertagactions.addTag,
                                    searchCrit(tagGroupIdx)(i),
                                    searchCrit(tagGroupIdx)(i),
                                    True)

                ' myIconDir is passed in and afterwards tested as a file path. The item is only
                ' given an image when that file exists.
                If (hasCustomTagImage(searchCrit(tagGroupIdx)(i), "", "", "", False, -1, myIconDir, False, False, False)) Then

                    Try

                        If System.IO.File.Exists(myIconDir) Then

                            Dim imgWidth As Integer
                            Dim imgHeight As Integer

                            menuNoImages = False

                            Try

                                getPictureDimensions(myIconDir, imgWidth, imgHeight, Nothing)

                                ' Scales the longer side to scaledImageDimension and keeps the
                                ' aspect ratio. With 32 and an image of 200x100, height =
                                ' (32/200)*100 = 16 and width = 32, so it is drawn at (0, 8). The
                                ' Double results are rounded when assigned to Integer.
                                If imgHeight < imgWidth Then
                                    imgHeight = (scaledImageDimension / imgWidth) * imgHeight
                                    imgWidth = scaledImageDimension
                                Else
                                    imgWidth = (scaledImageDimension / imgHeight) * imgWidth

                                    imgHeight = scaledImageDimension
                                End If

                                Using myImageOriginal As New Bitmap(myIconDir)

                                    Using myImageThumb As New Bitmap(scaledImageDimension, scaledImageDimension)

                                        Using alpha1 As Graphics = Graphics.FromImage(myImageThumb)

                                            alpha1.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
                                            alpha1.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                                            alpha1.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

                                            alpha1.DrawImage(myImageOriginal, _
                                                            New Rectangle((scaledImageDimension - imgWidth) / 2, (scaledImageDimension - imgHeight) / 2, imgWidth, imgHeight), _
                                                            New Rectangle(0, 0, myImageOriginal.Width, myImageOriginal.Height), _
                                                            GraphicsUnit.Pixel)

                                            ' Clone is needed because myImageThumb is disposed
                                            ' when its Using block ends.
                                            TagGroupItemDynamic.Image = myImageThumb.Clone

                                            setMenuIconAppearance(TagGroupItemDynamic)

                                        End Using

                                    End Using

                                End Using

                            Catch ex As Exception

                            End Try

                        End If

                    Catch ex As Exception

                    End Try

                End If

                ' Positions 2 to 21 give at most 20 tags.
                If i = 21 Then Exit For 'only need to show top 20 recent tags

            Next

            ' Count > 1 means at least one tag was listed above the separator.
            If (searchCrit(tagGroupIdx).Count > 1) Then
                recentTagsCustomizableContextMenuStrip.Items.Add("-")
            End If

        End If

        doAddNewTagMenuItem(recentTagsCustomizableContextMenuStrip,
                            TagGroupItemDynamic,
                            usertagactions.rmvRecentTags,
                            "",
                            "Clear recently used",
                            True)

        doMenuStripConfig(recentTagsCustomizableContextMenuStrip)
        ' Must come after doMenuStripConfig, which always turns the image margin off.
        recentTagsCustomizableContextMenuStrip.ShowImageMargin = Not menuNoImages

        tagRecentItem.DropDown = recentTagsCustomizableContextMenuStrip

    End Sub

    ''' <summary>
    ''' Colours are stored as hex strings without "#", so the prefix is added before
    ''' ColorTranslator.FromHtml parses them.
    ''' </summary>
    Private Sub doMenuStripConfig(ByRef cms As EZFP_CustomizableContextMenuStrip)
        cms.ShowImageMargin = False
        cms.ShowCheckMargin = False
        cms.BackColor = System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
        cms.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
    End Sub

    ''' <summary>
    ''' Gives the main strip at least one item before the host's first opening, so that it has a
    ''' drop-down to open. The Clear in doRebuildContextMenu removes the placeholder on that first
    ''' opening.
    ''' </summary>
    Private Sub BuildBlankContextMenu()

        If tagCustomizableContextMenuStrip.Items.Count = 0 Then
            tagCustomizableContextMenuStrip.Items.Add("Placeholder", Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the main menu in a fixed order. The names "tagmenuitem_importnfodata" and
    ''' "tagmenuitem_clearcast" are looked up later with IndexOfKey in AddTags_Opening, so those
    ''' items must keep their names. The recent-tags submenu is only given a placeholder here and is
    ''' filled when it first opens.
    ''' </summary>
    Private Sub doRebuildContextMenu()

        Dim tagGroupIdx As Integer
        Dim TagGroupItemDynamic As EZFP_ToolStripMenuItem

        tagCustomizableContextMenuStrip.Items.Clear()

        '-----------------------------------------------------------------
        'ADD NEW TAG
        doAddNewTagMenuItem(tagCustomizableContextMenuStrip, TagGroupItemDynamic, usertagactions.addNewTag, "", "New...", True, "tagmenuitem_addnewtag", "T")
        tagCustomizableContextMenuStrip.Items.Add("-")

        '-----------------------------------------------------------------

        If Not IsNothing(searchCrit) Then

            tagGroupIdx = getTagCategoryIdxByName(EZFP_RECENT_TAGS)

            ' Shows the top 3 recent tags inline, from positions 2 to 4.
            For i As Integer = 2 To searchCrit(tagGroupIdx).Count

                doAddNewTagMenuItem(tagCustomizableContextMenuStrip,
                                    TagGroupItemDynamic,
                                    usertagactions.addTag,
                                    searchCrit(tagGroupIdx)(i),
                                    searchCrit(tagGroupIdx)(i),
                                    True)

                If i = 4 Then Exit For 'only need to show top 3 recent tags
            Next

        End If


        If Not IsNothing(searchCrit) Then


            ' The angle brackets are stripped and the name is lowercased, so a name "<Abc Def>"
            ' gives "Add abc def".
            _recentmenuitmtext = "Add " & LCase(EZFP_RECENT_TAGS.Replace("<", "").Replace(">", ""))
            doAddNewTagMenuItem(tagCustomizableContextMenuStrip, tagRecentItem,
                                          usertagactions.DropDownMenu,
                                          "",
                                          _recentmenuitmtext,
                                          False)

            ' The placeholder lets the fresh submenu open and raise DropDownOpening, which then
            ' fills it through doRebuildRecentTagsMenu.
            recentTagsCustomizableContextMenuStrip.Items.Clear()
            recentTagsCustomizableContextMenuStrip.Items.Add("Placeholder", Nothing, Nothing)

            tagRecentItem.DropDown = recentTagsCustomizableContextMenuStrip
            rebuildRecentTagMenu = True

            ' The handler is attached to the new tagRecentItem created by the call above, not to
            ' an earlier instance.
            AddHandler tagRecentItem.DropDownOpening, AddressOf AddRecentTags_Opening

        End If

        tagCustomizableContextMenuStrip.Items.Add("-")

        'tag groups
        doAddNewTagMenuItem(tagCustomizableContextMenuStrip, tagGroupItem,
                                          usertagactions.DropDownMenu,
                                          "",
                                          "Add tag group",
                                          False)


        'add tag category
        doAddNewTagMenuItem(tagCustomizableContextMenuStrip, TagGroupItemDynamic, usertagactions.addTagCategoryTags, "", "Add using tag categories..." & Space(18), True)

        tagCustomizableContextMenuStrip.Items.Add("-")

        'import metadata
        doAddNewTagMenuItem(tagCustomizableContextMenuStrip, TagGroupItemDynamic, usertagactions.importMetadata, "", "Import metadata", True, "tagmenuitem_importmetadata")

        'parse filename
        doAddNewTagMenuItem(tagCustomizableContextMenuStrip, TagGroupItemDynamic, usertagactions.parseFilenameToTags, "", "Parse filename...", True, "tagmenuitem_parsefilename")

        'import NFO data
        doAddNewTagMenuItem(tagCustomizableContextMenuStrip, TagGroupItemDynamic, usertagactions.importNfo, "", "Import NFO data", True, "tagmenuitem_importnfodata")

        tagCustomizableContextMenuStrip.Items.Add("-")

        'copy tags
        doAddNewTagMenuItem(tagCustomizableContextMenuStrip, TagGroupItemDynamic, usertagactions.copyTags, "", "Copy tags", True)
        'paste tags
        doAddNewTagMenuItem(tagCustomizableContextMenuStrip, TagGroupItemDynamic, usertagactions.pasteTags, "", "Paste tags", True)

        'remove tags
        tagCustomizableContextMenuStrip.Items.Add("-")
        doAddNewTagMenuItem(tagCustomizableContextMenuStrip, TagGroupItemDynamic, usertagactions.rmvSelectedTags, "", "Remove tag...", True)

        'clear tags
        doAddNewTagMenuItem(tagCustomizableContextMenuStrip, TagGroupItemDynamic, usertagactions.clearAllTags, "", "Clear tags", True)

        'clear cast tags
        doAddNewTagMenuItem(tagCustomizableContextMenuStrip, TagGroupItemDynamic, usertagactions.clearCast, "", "Clear cast", True, "tagmenuitem_clearcast")
        '-----------------------------------------------------------------


        doMenuStripConfig(tagCustomizableContextMenuStrip)

    End Sub

    ''' <summary>
    ''' tsItem is ByRef and always receives a new item, so the caller's variable, including the
    ''' tagRecentItem and tagGroupItem fields, ends up pointing at the item just added. Items with
    ''' addOnClickEvent False (the drop-down hosts) get no click handler.
    ''' </summary>
    Private Sub doAddNewTagMenuItem(ByRef cms As EZFP_CustomizableContextMenuStrip,
                                    ByRef tsItem As EZFP_ToolStripMenuItem,
                                    _cmd As Integer,
                                    _data As String,
                                    _title As String,
                                    addOnClickEvent As Boolean,
                                    Optional _name As String = "",
                                    Optional shortcutDisplayString As String = "")

        tsItem = New EZFP_ToolStripMenuItem
        tsItem.Text = _title
        tsItem.data = _data
        tsItem.cmd = _cmd
        ' An empty name leaves the item's default Name, so it cannot be found by IndexOfKey.
        If _name.Length > 0 Then
            tsItem.Name = _name
        End If
        If shortcutDisplayString.Length > 0 Then
            tsItem.ShortcutKeyDisplayString = shortcutDisplayString 'display string for usability purposes only, individual item must handle keydown event
        End If

        If addOnClickEvent Then
            AddHandler tsItem.Click, AddressOf frmMain.addTagFromMenu_OnClick
        End If

        tsItem.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
        tsItem.BackColor = System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)

        cms.Items.Add(tsItem)

    End Sub

    ''' <summary>
    ''' Uses the host item's Tag as a one-time flag. Nothing or 0 means not yet wired, and it is
    ''' then set to 1. This means the drop-down and DropDownOpening handler are attached once,
    ''' however often this is called. Owner data is refreshed on every call.
    ''' </summary>
    Public Sub doBuildTagMenuItems(ByRef tagmenuitm As ToolStripMenuItem, ownerType As Integer)

        If IsNothing(tagmenuitm.Tag) Then
            tagmenuitm.Tag = 0
        End If

        If tagmenuitm.Tag = 0 Then
            tagmenuitm.Tag = 1
            BuildBlankContextMenu()
            tagmenuitm.DropDown = tagCustomizableContextMenuStrip

            AddHandler tagmenuitm.DropDownOpening, AddressOf AddTags_Opening

        End If

        _tagmenuitm = tagmenuitm
        _mainmenuitmtext = tagmenuitm.Text
        _ownerType = ownerType
        ' The menu is treated as video when the owner is a video or playlist thumbnail, or when
        ' the global mediaType is VIDEO, even if the owner is an image.
        _isVideo = (_ownerType = ownerthumb.mediaVid Or _ownerType = ownerthumb.mediaPlaylist Or mediaType = modeEnum.VIDEO)

    End Sub

    ''' <summary>
    ''' Shows a loading suffix and runs DoEvents so the new text can paint before the slower
    ''' rebuild. Until doRebuildContextMenu sets the flag again, later openings reuse the built
    ''' submenu.
    ''' </summary>
    Public Sub AddRecentTags_Opening(ByVal sender As Object, ByVal e As System.EventArgs)
        If rebuildRecentTagMenu Then
            tagRecentItem.Text = _recentmenuitmtext & " (loading...)"
            DoEvents(False)
            doRebuildRecentTagsMenu()
        End If
        tagRecentItem.Text = _recentmenuitmtext
        rebuildRecentTagMenu = False
    End Sub

    ''' <summary>
    ''' Rebuilds the main menu and each group menu only when the colours changed or that menu's flag
    ''' is set. Group menus are rebuilt independently of the main menu. Afterwards the current owner
    ''' type is stamped on all four strips, the flags are cleared and the colours are recorded.
    ''' </summary>
    Public Sub AddTags_Opening(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim colorsChanged As Boolean = False

        If currentMenuForecolor <> g_programColors.cMenuForecolor Or currentMenuBackcolor <> g_programColors.cMenuBackcolor Then
            colorsChanged = True
        End If

        If colorsChanged Or recentTagsChanged Then
            _tagmenuitm.Text = _mainmenuitmtext & " (loading...)"
            DoEvents(False)
            doRebuildContextMenu()
        End If

        If colorsChanged Or videoTagGroupsChanged Then
            doRebuildTagGroupMenu(videoTagGroupsCustomizableContextMenuStrip, EZFP_VIDEO_TAG_GROUP)
        End If

        If colorsChanged Or imageTagGroupsChanged Then
            doRebuildTagGroupMenu(imageTagGroupsCustomizableContextMenuStrip, EZFP_IMAGE_TAG_GROUP)
        End If

        tagCustomizableContextMenuStrip.ownerType = _ownerType
        recentTagsCustomizableContextMenuStrip.ownerType = _ownerType
        videoTagGroupsCustomizableContextMenuStrip.ownerType = _ownerType
        imageTagGroupsCustomizableContextMenuStrip.ownerType = _ownerType

        imageTagGroupsChanged = False
        recentTagsChanged = False
        videoTagGroupsChanged = False
        currentMenuForecolor = g_programColors.cMenuForecolor
        currentMenuBackcolor = g_programColors.cMenuBackcolor

        ' Runs after any rebuild, so it targets the current tagGroupItem instance. NFO import and
        ' cast clearing are shown only for video.
        If _isVideo Then
            tagGroupItem.DropDown = videoTagGroupsCustomizableContextMenuStrip
            tagCustomizableContextMenuStrip.Items.Item(tagCustomizableContextMenuStrip.Items.IndexOfKey("tagmenuitem_importnfodata")).Visible = True
            tagCustomizableContextMenuStrip.Items.Item(tagCustomizableContextMenuStrip.Items.IndexOfKey("tagmenuitem_clearcast")).Visible = True
        Else
            tagGroupItem.DropDown = imageTagGroupsCustomizableContextMenuStrip
            tagCustomizableContextMenuStrip.Items.Item(tagCustomizableContextMenuStrip.Items.IndexOfKey("tagmenuitem_importnfodata")).Visible = False
            tagCustomizableContextMenuStrip.Items.Item(tagCustomizableContextMenuStrip.Items.IndexOfKey("tagmenuitem_clearcast")).Visible = False
        End If

        ' Restores the text without the loading suffix and re-points the host at the main strip.
        _tagmenuitm.Text = _mainmenuitmtext
        _tagmenuitm.DropDown = tagCustomizableContextMenuStrip

    End Sub

End Class

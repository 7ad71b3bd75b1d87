' Builds and caches the drop-down listing players that can open the current video.
' doBuildPlayVideoMenuItems sets the main play item's icon and hooks the drop-down's opening event
' once. Each opening compares the menu colors, a settings-changed flag and the selected media's
' extension with those of the last build, and rebuilds only when one differs. Every entry routes
' to frmMain.PlayVideoCustom_OnClick, which can tell them apart only by Tag. The one strip serves
' as the drop-down of two frmMain menu items.
Imports System.Windows.Forms
Imports System.Collections.ObjectModel
Imports System.Drawing.Text
Imports System.Drawing.Imaging

Public Class PlayVideoMenuStrip
    Public playCustomizableContextMenuStrip As New CustomizableContextMenuStrip
    Private _playvideowithmenuitm As ToolStripMenuItem
    ''' <summary>
    ''' Public so outside code can force the next opening to rebuild; it is cleared after each
    ''' opening.
    ''' </summary>
    Public customVideoPlayerSettingsChanged As Boolean = False
    ''' <summary>
    ''' Menu colors the strip was last built with, compared against the current program colors on
    ''' opening.
    ''' </summary>
    Private currentMenuForecolor As String = "", currentMenuBackcolor As String = ""
    ''' <summary>
    ''' Extension used for the last build versus the one selected now; a change triggers a rebuild.
    ''' </summary>
    Private currentMediaExtension As String = "", selectedMediaExtension As String = ""
    ''' <summary>
    ''' Original caption, restored after the temporary "(loading...)" suffix.
    ''' </summary>
    Private _mainmenuitmtext As String

    Public Sub New()
        playCustomizableContextMenuStrip.Appearance = frmMain.AppearanceControl1
        playCustomizableContextMenuStrip.ShowCheckMargin = False

        ' Starting true makes the first opening build the full menu instead of showing the
        ' placeholder.
        customVideoPlayerSettingsChanged = True
    End Sub

    Private Sub doRebuildContextMenu(Optional ByVal _ext As String = "")
        Dim m As ToolStripMenuItem
        Dim exenames As New Collection
        Dim appicons As Image
        Dim cnt As Integer = 0

        ' Items are copied out first so the collection is not changed while it is being
        ' enumerated.
        Dim oldItems As New List(Of ToolStripItem)
        For Each itm As ToolStripItem In playCustomizableContextMenuStrip.Items
            oldItems.Add(itm)
        Next
        playCustomizableContextMenuStrip.Items.Clear()
        ' Custom player icons and the checkbox image are shared, so only the other images are released.
        For Each itm As ToolStripItem In oldItems
            Dim t As String = TryCast(itm.Tag, String)
            If Not IsNothing(itm.Image) AndAlso (t Is Nothing OrElse Not t.StartsWith("CUSTOM", StringComparison.Ordinal)) Then itm.Image.Dispose()
            itm.Dispose()
        Next

        ' The built-in entry uses the icon of the application's own executable.
        appicons = GetShellIconAsImage(Application.StartupPath + "\EazyFlixPix.exe")
        m = playCustomizableContextMenuStrip.Items.Add("EazyFlixPix Media Player", appicons, New EventHandler(AddressOf frmMain.PlayVideoCustom_OnClick))
        ' Marks the built-in player for the shared click handler.
        m.Tag = "EZFP"
        m.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
        m.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
        setMenuIconAppearance(m)

        'Add any custom video player menu items		

        For Each cvp As KeyValuePair(Of String, customVideoPlayerSettings) In g_customVideoPlayerSettings
            ' Collects distinct executable names; the Contains check is needed because adding a
            ' duplicate key to a Collection throws.
            If Not exenames.Contains(cvp.Value.exename) Then exenames.Add(cvp.Value.exename, cvp.Value.exename)

            m = playCustomizableContextMenuStrip.Items.Add(cvp.Value.mediaplayername,
                                    cvp.Value.playerIcon, New EventHandler(AddressOf frmMain.PlayVideoCustom_OnClick))
            setMenuIconAppearance(m)
            ' Tags run CUSTOM0, CUSTOM1 and so on in dictionary order; the CUSTOM prefix also
            ' keeps these shared icons from being disposed on the next rebuild.
            m.Tag = "CUSTOM" & cnt
            cnt += 1
            m.ShortcutKeyDisplayString = cvp.Value.hotkey
            m.ToolTipText = cvp.Value.exename
            m.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
            m.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
        Next
        buildVideoFileAssociationMenu(playCustomizableContextMenuStrip, exenames, _ext)

        ' The checkbox image appears only when the setting is on and the image exists. Its
        ' CUSTOMDEFAULT tag starts with CUSTOM, so the shared image survives rebuilds.
        m = playCustomizableContextMenuStrip.Items.Add("Always make custom player the default",
                                If(frmSettings.chkAlwaysMakeCustomPlayerDefault.Checked, If(Not IsNothing(ezfpMenuCheckbox), ezfpMenuCheckbox, Nothing), Nothing),
                                New EventHandler(AddressOf frmMain.PlayVideoCustom_OnClick))
        setMenuIconAppearance(m)
        m.Tag = "CUSTOMDEFAULT"
        m.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
        m.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)

        ''add whatever else's needed before this
        m = playCustomizableContextMenuStrip.Items.Add("Settings...", Nothing, New EventHandler(AddressOf frmMain.PlayVideoCustom_OnClick))
        m.Tag = "SETTINGS"
        m.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
        m.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)

        ' The image margin follows the menu-icon setting, so icons stay assigned but are hidden
        ' when it is off.
        playCustomizableContextMenuStrip.ShowImageMargin = frmSettings.chkEnableMenuIcons.Checked
        playCustomizableContextMenuStrip.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
        playCustomizableContextMenuStrip.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
        ' Both menu items share this one strip, so a rebuild updates both.
        frmMain.PlayVideoWithToolStripMenuItem.DropDown = playCustomizableContextMenuStrip
        frmMain.BookmarkPlayVideoWith.DropDown = playCustomizableContextMenuStrip
    End Sub

    Private Sub BuildBlankContextMenu()
        ' Adds a placeholder only to an empty strip so the item has something to drop down; the
        ' first rebuild clears it.
        If playCustomizableContextMenuStrip.Items.Count = 0 Then
            playCustomizableContextMenuStrip.Items.Add("Placeholder", Nothing, Nothing)
        End If
    End Sub

    Public Sub doBuildPlayVideoMenuItems(ByRef PlayVideo As ToolStripMenuItem, ByRef PlayVideoWith As ToolStripMenuItem)
        _mainmenuitmtext = PlayVideoWith.Text

        ' PlayVideo.Tag records what its icon was built for: the menu forecolor in the built-in
        ' player mode, or the player path in custom mode. The icon is regenerated only when that
        ' value changes.
        If IsNothing(PlayVideo.Tag) Then PlayVideo.Tag = ""
        If frmSettings.rbMoviePlayerWMP.Checked Then
            If PlayVideo.Tag <> g_programColors.cMenuForecolor Then
                setMenuIconAppearance(PlayVideo)
                Dim dim_size As Integer = getDPIElementValue(37, 0, "")
                ' The logo is recolored to the menu forecolor at a DPI-scaled size. A clone is
                ' kept because the Using block disposes the original.
                Using dmy As Bitmap = doRecolorImage(My.Resources.ezfp_menuicon_ezfplogo, ColorTranslator.FromHtml("#1B2838"), ColorTranslator.FromHtml("#" + g_programColors.cMenuForecolor),
                                            dim_size, dim_size, Nothing, False, RotateFlipType.RotateNoneFlipNone, -1)
                    PlayVideo.Image = DirectCast(dmy.Clone, Bitmap)
                End Using
                PlayVideo.Tag = g_programColors.cMenuForecolor
            End If
            PlayVideo.ToolTipText = ""
        ElseIf frmSettings.rbMoviePlayerCustom.Checked Then
            If frmSettings.txtCustomVideoPlayer.Text <> "" Then
                If PlayVideo.Tag <> frmSettings.txtCustomVideoPlayer.Text Then
                    Dim appicons As Image = GetShellIconAsImage(frmSettings.txtCustomVideoPlayer.Text)
                    setMenuIconAppearance(PlayVideo)
                    PlayVideo.Image = appicons
                    PlayVideo.ToolTipText = frmSettings.txtCustomVideoPlayer.Text
                    PlayVideo.Tag = frmSettings.txtCustomVideoPlayer.Text
                End If
            End If
        End If

        ' Tag 0 means not yet wired; setting it to 1 ensures the opening handler is attached once,
        ' not again on every call.
        If IsNothing(PlayVideoWith.Tag) Then PlayVideoWith.Tag = 0
        If PlayVideoWith.Tag = 0 Then
            PlayVideoWith.Tag = 1
            BuildBlankContextMenu()
            PlayVideoWith.DropDown = playCustomizableContextMenuStrip
            AddHandler PlayVideoWith.DropDownOpening, AddressOf PlayVideoWith_Opening
        End If
        ' Kept so the opening handler can change this item's caption.
        Me._playvideowithmenuitm = PlayVideoWith
    End Sub

    Public Sub PlayVideoWith_Opening(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim _rebuildMenu As Boolean = False
        ' For example, if the last build was for mp4 and an mkv is now selected, the menu is
        ' rebuilt even when colors and settings are unchanged.
        selectedMediaExtension = getCurrentItemExtension()
        If currentMenuForecolor <> g_programColors.cMenuForecolor Or currentMenuBackcolor <> g_programColors.cMenuBackcolor Then
            _rebuildMenu = True
        End If
        If _rebuildMenu Or customVideoPlayerSettingsChanged Or currentMediaExtension <> selectedMediaExtension Then
            _playvideowithmenuitm.Text = _mainmenuitmtext & " (loading...)"
            ' Lets the loading caption repaint before the rebuild, which can be slow because it
            ' extracts icons.
            DoEvents(False)
            doRebuildContextMenu(selectedMediaExtension)
        End If
        ' The caches update even when no rebuild happened, so an unchanged state on the next
        ' opening skips the rebuild.
        customVideoPlayerSettingsChanged = False
        currentMenuForecolor = g_programColors.cMenuForecolor
        currentMenuBackcolor = g_programColors.cMenuBackcolor
        currentMediaExtension = selectedMediaExtension
        _playvideowithmenuitm.Text = _mainmenuitmtext
    End Sub
End Class

''' <summary>
''' Builds the "Open image with" drop-down of the picture menu, next to "View image". Its items
''' carry the tags frmMain.PictureOpenWith_OnClick reads: "CHOOSE:" asks for a program, and any
''' other tag opens the picture with the system's default application. The drop-down is rebuilt
''' only when the menu colours change.
''' </summary>
Public Class ViewImageMenuStrip
    Public viewCustomizableContextMenuStrip As New CustomizableContextMenuStrip
    Private _viewimagewithmenuitm As ToolStripMenuItem
    Private currentMenuForecolor As String = "", currentMenuBackcolor As String = ""

    Public Sub New()
        viewCustomizableContextMenuStrip.Appearance = frmMain.AppearanceControl1
        viewCustomizableContextMenuStrip.ShowCheckMargin = False
    End Sub

    Private Sub doRebuildContextMenu()
        Dim m As ToolStripItem
        viewCustomizableContextMenuStrip.Items.Clear()

        m = viewCustomizableContextMenuStrip.Items.Add("Default application", Nothing, New EventHandler(AddressOf frmMain.PictureOpenWith_OnClick))
        m.Tag = "DEFAULT"
        m.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
        m.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
        setMenuIconAppearance(m)

        m = viewCustomizableContextMenuStrip.Items.Add("Choose program...", Nothing, New EventHandler(AddressOf frmMain.PictureOpenWith_OnClick))
        m.Tag = "CHOOSE:"
        m.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
        m.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
        setMenuIconAppearance(m)

        viewCustomizableContextMenuStrip.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
        currentMenuForecolor = g_programColors.cMenuForecolor
        currentMenuBackcolor = g_programColors.cMenuBackcolor
    End Sub

    ''' <summary>
    ''' Called each time the picture menu opens. The menu item is added once, right after "View
    ''' image" in the same menu; later calls only refresh its colours.
    ''' </summary>
    Public Sub doBuildViewImageMenuItems()
        Try
            If IsNothing(_viewimagewithmenuitm) Then
                Dim viewItem As ToolStripMenuItem = frmMain.ViewImageToolStripMenuItem
                Dim owner As ToolStrip = viewItem.Owner
                If IsNothing(owner) Then Exit Sub
                _viewimagewithmenuitm = New ToolStripMenuItem("Open image with")
                _viewimagewithmenuitm.DropDown = viewCustomizableContextMenuStrip
                owner.Items.Insert(owner.Items.IndexOf(viewItem) + 1, _viewimagewithmenuitm)
            End If
            If currentMenuForecolor <> g_programColors.cMenuForecolor Or currentMenuBackcolor <> g_programColors.cMenuBackcolor Then
                doRebuildContextMenu()
            End If
            _viewimagewithmenuitm.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
            _viewimagewithmenuitm.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
        Catch ex As Exception
        End Try
    End Sub
End Class

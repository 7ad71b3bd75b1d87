' Draws and drives a status box in the main form's top border panel, and builds the grid
' stylesheet and script tags for generated HTML pages. The box geometry, status text and progress
' value are kept in the shared g_ezfpStatusDisplayParams, which doInitezfpStatusDisplayParams
' resets and doRecalcezfpStatusDisplayParamsCoords sizes. displayStatus updates those values and
' then repaints only the box's strip of the panel, unless a wizard import is running.
' resizeControls hides the form or repositions the header on resize.
Imports System.Security.Cryptography
Imports System.Text
Imports MadMilkman.Ini
Imports Microsoft.WindowsAPICodePack
Imports TAFactory.IconPack
Imports System.IO.Compression
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports System.Runtime.CompilerServices

Imports System.Data.Entity
Imports Newtonsoft.Json

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    Public Sub doInitezfpStatusDisplayParams()
        g_ezfpStatusDisplayParams.progress = 0
        g_ezfpStatusDisplayParams.status = ""
        g_ezfpStatusDisplayParams.barheight = 6
        ' Recomputing the coordinates also replaces the barheight of 6 set above with one tenth of
        ' the box height.
        doRecalcezfpStatusDisplayParamsCoords()
    End Sub
    Private Sub doRecalcezfpStatusDisplayParamsCoords()
        Dim boxwidth As Integer
        Dim boxleft As Integer
        Dim boxtop = pnlTopBorder.Height
        Dim bordersize As Integer = 0
        Dim bordertop As Integer = 1
        ' The box sits 1 pixel below the panel top and ends 1 pixel above its bottom, so its
        ' height is the panel height minus 2.
        boxtop = boxtop - bordertop
        bordersize = bordersize + bordertop
        boxtop = boxtop - bordersize
        boxleft = ToolBarStrip1.Right
        Dim hardcodeMaxWidth As Integer = Me.Width * 0.35
        ' Width is the form width minus twice the toolbar's right edge, raised to at least 500 and
        ' then capped at 35% of the form. For example, a width of 2000 with the toolbar ending at
        ' 200 gives 1600, which is capped to 700 and centred at left 650. The cap is applied last,
        ' so on a 1000-wide form the box is 350 wide despite the 500 minimum.
        boxwidth = Me.Width - ToolBarStrip1.Right * 2
        If boxwidth < 500 Then
            boxwidth = 500
        End If
        If boxwidth > hardcodeMaxWidth Then
            boxwidth = hardcodeMaxWidth
            boxleft = (Me.Width - boxwidth) / 2
            If boxleft < ToolBarStrip1.Right Then
                boxleft = ToolBarStrip1.Right
            End If
        End If
        g_ezfpStatusDisplayParams.coords = New Rectangle(boxleft, bordersize, boxwidth, boxtop)
        ' The progress bar height follows the box height, so a box 40 pixels high gives a bar 4
        ' pixels high.
        g_ezfpStatusDisplayParams.barheight = g_ezfpStatusDisplayParams.coords.Height * 0.1
    End Sub
    Public Sub displayStatus(Optional ByVal s As String = "",
                             Optional ByVal bypasscursor As Boolean = False,
                             Optional ByVal progressindicator As Integer = -1,
                             Optional ByVal forceStatusUpdate As Boolean = False)
        ' g_bypassStatusUpdate suppresses every call unless forceStatusUpdate is set.
        If g_bypassStatusUpdate And forceStatusUpdate = False Then
            Exit Sub
        End If
        g_ezfpStatusDisplayParams.status = s
        ' -99 is stored unchanged, any other value of zero or below becomes 0, and positive values
        ' pass through.
        Select Case progressindicator
            Case -99
                g_ezfpStatusDisplayParams.progress = -99
            Case Is <= 0
                g_ezfpStatusDisplayParams.progress = 0
            Case Else
                g_ezfpStatusDisplayParams.progress = progressindicator
        End Select
        If g_isWizardImport = True And g_ezfpStatusDisplayParams.status <> "" Then
            updateWizardImportStatus()
        Else
            ' Only the status box's columns are invalidated, over the full panel height, and
            ' Update paints them at once instead of waiting for the message loop.
            pnlTopBorder.Invalidate(New Rectangle(g_ezfpStatusDisplayParams.coords.X, 0, g_ezfpStatusDisplayParams.coords.Width, pnlTopBorder.Height))
            pnlTopBorder.Update()
        End If
        ' A non-empty message calls showCursor(1) and an empty one calls showCursor(0), unless
        ' bypasscursor is set.
        If s <> "" Then
            If bypasscursor = False Then
                showCursor(1)
            End If
        Else
            If bypasscursor = False Then
                showCursor(0)
            End If
        End If
    End Sub

    Public Sub resizeControls()
        ' Resizing is skipped entirely while either bypass flag is set.
        If Not bypassResize AndAlso Not bypassUpdateConfig Then
            If WindowState = FormWindowState.Minimized Then
                If My.Forms.frmSettings.chkMinimizeTaskbar.Checked Then
                    Me.Hide()
                End If
            Else
                repositionHeaderControls(False)
            End If
        End If
    End Sub

    Private Sub doAddEZFPGridIncludes(ByRef vPageHtml As StringBuilder, ByVal typ As Integer)
        Const a_crlf = True
        ' typ picks a numbered stylesheet, so typ 2 links slick.grid.eazyflixpix.2.css.
        appendToStringBuilder(a_crlf, vPageHtml, "<link rel=""stylesheet"" href=""../plugins/slickgrid/slick.grid.css"" type=""text/css""/> ")
        appendToStringBuilder(a_crlf, vPageHtml, "<link rel=""stylesheet"" href=""../plugins/slickgrid/slick.grid.extra.css"" type=""text/css""/> ")
        appendToStringBuilder(a_crlf, vPageHtml, "<link rel=""stylesheet"" href=""../plugins/slickgrid/slick.grid.eazyflixpix." & typ & ".css"" type=""text/css""/> ")

        ' Scripts run in the order they are appended, so the drag events and SlickGrid core come
        ' before the data view, plugins and customised grid files that build on them.
        appendToStringBuilder(a_crlf, vPageHtml, "<script type='text/javascript' src='../plugins/slickgrid/lib/jquery.event.drag-2.2.js'></script>")
        appendToStringBuilder(a_crlf, vPageHtml, "<script type='text/javascript' src='../plugins/slickgrid/slick.core.js'></script>")
        appendToStringBuilder(a_crlf, vPageHtml, "<script type='text/javascript' src='../plugins/slickgrid/slick.dataview.js'></script>")
        appendToStringBuilder(a_crlf, vPageHtml, "<script type='text/javascript' src='../plugins/slickgrid/plugins/slick.rowselectionmodel.js'></script>")
        appendToStringBuilder(a_crlf, vPageHtml, "<script type='text/javascript' src='../plugins/slickgrid/slick.formatters.js'></script>")

        appendToStringBuilder(a_crlf, vPageHtml, "<script type='text/javascript' src='../plugins/slickgrid/slick.grid.eazyflixpix.js'></script>")
        appendToStringBuilder(a_crlf, vPageHtml, "<script type='text/javascript' src='../plugins/slickgrid/plugins/slick.headermenu.eazyflixpix.js'></script>")
        appendToStringBuilder(a_crlf, vPageHtml, "<script type='text/javascript' src='../plugins/slickgrid/plugins/slick.autotooltips.eazyflixpix.js'></script>")
    End Sub

End Class

Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Data.SqlServerCe
Imports System.Data.EntityClient

Partial Module module2

#Region "Theme colours"

    ''' <summary>
    ''' The colours of the current theme, hex without '#'. configuration() starts from a fresh set
    ''' (initgProgramColors) and then applies the stored colour rows.
    ''' </summary>
    Public g_programColors As New ezfpProgramColors

    ''' <summary>
    ''' Theme names by lower-case name; the value is the name as saved. Filled by
    ''' doLoadGlobalColorThemes.
    ''' </summary>
    Public g_colorThemes As New Dictionary(Of String, String)

    ''' <summary>
    ''' Complete CSS colours (with '#') derived from the page back colour: the scrollbar track and
    ''' the borders drawn on the pages. Set by setGlobalPageHighlightColors.
    ''' </summary>
    Public g_highlightColor As String = "#253242"
    Public g_highlightBorderColor As String = "#435060"

    ''' <summary>
    ''' The theme used while the "ezfpcolortheme" setting is empty; its colours are the defaults of
    ''' ezfpProgramColors when no saved theme of that name exists.
    ''' </summary>
    Public Const EZFP_DEFAULT_COLOR_THEME As String = "ezfp ambiance"

    ''' <summary>
    ''' The parameter names of the 26 colours in the order doSaveColors writes them into a theme.
    ''' </summary>
    Private ReadOnly EZFP_THEME_COLOR_PARAMS() As String = Split("cpagehighlight:cpagehighlightforecolor:cpagebackcolor:cmovielistrowselected:cmovielistrowselectedforecolor:cmovielistrowhighlight:cmovielistrowhighlightforecolor:cpagehdrbackcolor:cpagehdrselected:cpagehdrforecolor:cmainbackcolor:cmainforecolor:cstatusbackcolor:cstatusforecolor:cratingcolor:cpagefontcolor:cpagelinkfontcolor:cthumbnailbordercolor:cmovielistrow:cmovielistrowforecolor:cdropshadow:cmenubackcolor:cmenuforecolor:cimagecolor:cmediadetailslabel:clightboxhighlightforecolor", ":")

    Public Const EZFP_RED_HIGHLIGHT_COLOR As String = "#C9302C"
    Public Const EZFP_GREEN_HIGHLIGHT_COLOR As String = "#3C9A3C"

    ''' <summary>
    ''' Colorize the player buttons with the header colours (EZFP_MediaButton).
    ''' </summary>
    Public g_ezfpColorizeEZFPPlayer As Boolean = True
    ''' <summary>
    ''' "colorizemenuicons": menu icons take the menu text colour.
    ''' </summary>
    Public ColorizeMenuIcons As Boolean = True

    ''' <summary>
    ''' Page background pattern ("none", "blend 1" ... "tiles", "custom"), its stretch and tile flags
    ''' and the image file the pages use for it.
    ''' </summary>
    Public g_ezfppagebackground As String = "none"
    Public g_ezfppagebackground_stretch As Boolean = False
    Public g_ezfppagebackground_tile As Boolean = True
    Public ezfpWebBackground As String = ""
    ''' <summary>
    ''' The choices of the background list: key as stored in "ezfppagebackground", value as shown.
    ''' "choose" asks for a file, which is then stored as "custom".
    ''' </summary>
    Public g_pagebackgrounds As New Dictionary(Of String, String) From {
        {"none", "none"}, {"blend 1", "blend 1"}, {"blend 2", "blend 2"}, {"blend 3", "blend 3"}, {"blend 4", "blend 4"},
        {"blend 5", "blend 5"}, {"carbon-fibre", "carbon-fibre"}, {"diamond", "diamond"}, {"grid", "grid"},
        {"micro-carbon", "micro-carbon"}, {"tiles", "tiles"}, {"custom", "custom"}, {"choose", "choose file..."}}

    ''' <summary>
    ''' Starts the colours from the default palette, derives the page highlight colours and reads
    ''' the list of themes.
    ''' </summary>
    Public Sub initgProgramColors()
        g_programColors = New ezfpProgramColors
        setGlobalPageHighlightColors()
        doLoadGlobalColorThemes()
        ' A database without colour rows gets the default theme applied in full, so the windows,
        ' menus and generated images take its colours as they would from stored rows.
        Try
            If getConfigValueByParam("cpagebackcolor").Trim.Length = 0 Then loadColorTheme(EZFP_DEFAULT_COLOR_THEME)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub setGlobalPageHighlightColors()
        Try
            g_highlightColor = ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageBackcolor, Nothing, 10, True))
            g_highlightBorderColor = ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageBackcolor, Nothing, 40, True))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills g_colorThemes with the default theme and every theme saved as an "ezfptheme:name"
    ''' row, sorted by name.
    ''' </summary>
    Public Sub doLoadGlobalColorThemes()
        Dim names As New List(Of String)
        names.Add(EZFP_DEFAULT_COLOR_THEME)
        Try
            Using conn As New SqlCeConnection
                conn.ConnectionString = CType(db.Connection, EntityConnection).StoreConnection.ConnectionString
                conn.Open()
                Using cmd As New SqlCeCommand("SELECT parameter FROM configsettings WHERE parameter LIKE 'ezfptheme:%'", conn)
                    Using t As SqlCeDataReader = cmd.ExecuteResultSet(ResultSetOptions.None)
                        While t.Read
                            Dim n As String = Mid(CStr(t.Item("parameter")), Len("ezfptheme:") + 1)
                            If n.Trim.Length > 0 Then names.Add(n)
                        End While
                    End Using
                End Using
                conn.Close()
            End Using
        Catch ex As Exception
        End Try
        names.Sort(StringComparer.OrdinalIgnoreCase)
        g_colorThemes.Clear()
        For Each n As String In names
            If Not g_colorThemes.ContainsKey(LCase(n)) Then g_colorThemes.Add(LCase(n), n)
        Next
    End Sub

    ''' <summary>
    ''' Reads theme "name" (26 colours as doSaveColors writes them). With bPreviewOnly only
    ''' colorHex is set, to the header back colour that stands for the theme in the picker.
    ''' Otherwise the theme becomes the current one and every colour goes through
    ''' frmSettings.updateProgramColors, which stores it and redraws what uses it. The default theme
    ''' is used from the built-in colours when it was never saved.
    ''' </summary>
    Public Sub loadColorTheme(ByVal themeName As String, Optional ByVal bPreviewOnly As Boolean = False, Optional ByRef colorHex As String = "")
        Dim values As New List(Of String)
        Try
            Dim sTheme As String = getConfigValueByParam("ezfptheme:" & themeName)
            If sTheme.Trim.Length > 0 Then
                Dim parts() As String = Split(sTheme, ":")
                ' The rating colour is "h:s:l" and brings two more separators, so its parts are
                ' joined back into one value.
                Dim extra As Integer = parts.Length - EZFP_THEME_COLOR_PARAMS.Length
                If extra < 0 Then Exit Sub
                Dim ratingIdx As Integer = Array.IndexOf(EZFP_THEME_COLOR_PARAMS, "cratingcolor")
                For i As Integer = 0 To parts.Length - 1
                    If i > ratingIdx AndAlso i <= ratingIdx + extra Then
                        values(ratingIdx) &= ":" & parts(i)
                    Else
                        values.Add(parts(i))
                    End If
                Next
            ElseIf LCase(themeName) = EZFP_DEFAULT_COLOR_THEME Then
                Dim defaults As New ezfpProgramColors
                For Each p As String In EZFP_THEME_COLOR_PARAMS
                    values.Add(CStr(getProgramColorField(p).GetValue(defaults)))
                Next
            Else
                Exit Sub
            End If

            If bPreviewOnly Then
                colorHex = values(Array.IndexOf(EZFP_THEME_COLOR_PARAMS, "cpagehdrbackcolor"))
                Exit Sub
            End If

            If Not bypassUpdateConfig Then setConfigValueByParam("ezfpcolortheme", themeName, Nothing, True, False)
            For i As Integer = 0 To EZFP_THEME_COLOR_PARAMS.Length - 1
                Select Case EZFP_THEME_COLOR_PARAMS(i)
                    Case "cratingcolor"
                        ' updateProgramColors leaves the rating colour alone, so it is set here.
                        g_programColors.cRatingColor = values(i)
                        If Not bypassUpdateConfig Then setConfigValueByParam("cratingcolor", values(i), Nothing, True, False)
                    Case Else
                        frmSettings.updateProgramColors(EZFP_THEME_COLOR_PARAMS(i), values(i), True, True)
                End Select
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Function getProgramColorField(ByVal param As String) As FieldInfo
        Return GetType(ezfpProgramColors).GetField(param, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
    End Function

    ''' <summary>
    ''' Makes sure the menu colours hold a value before they are parsed; blanks take the default
    ''' palette's menu colours.
    ''' </summary>
    Public Sub ensureMenuColors()
        If IsNothing(g_programColors) Then g_programColors = New ezfpProgramColors
        Dim defaults As New ezfpProgramColors
        If IsNothing(g_programColors.cMenuBackcolor) OrElse g_programColors.cMenuBackcolor.Trim = "" Then g_programColors.cMenuBackcolor = defaults.cMenuBackcolor
        If IsNothing(g_programColors.cMenuForecolor) OrElse g_programColors.cMenuForecolor.Trim = "" Then g_programColors.cMenuForecolor = defaults.cMenuForecolor
    End Sub

    Public Function getMenuBorderColor() As Color
        Return calcHighlightBorder(g_programColors.cMenuBackcolor, Nothing, 40, True)
    End Function

    ''' <summary>
    ''' Hex without '#' for the 1px border round images on the pages: the thumbnail border colour.
    ''' </summary>
    Public Function getImageBorderColor() As String
        If IsNothing(g_programColors.cThumbnailBorderColor) OrElse g_programColors.cThumbnailBorderColor.Trim = "" Then Return "666666"
        Return g_programColors.cThumbnailBorderColor
    End Function

    ''' <summary>
    ''' Shifts each channel by incr: darker for a positive incr, lighter for a negative one,
    ''' clamped to 0..255. With calcOpposite a dark colour (R+G+B under 200) is lightened instead.
    ''' sColor may be hex with or without '#'; an empty sColor uses inColor. The forms built on
    ''' EZFPManagedContainer reach the same function there.
    ''' </summary>
    Public Function calcHighlightBorder(Optional ByRef sColor As String = "", Optional ByRef inColor As Color = Nothing, Optional ByVal incr As Integer = 40, Optional ByVal calcOpposite As Boolean = False) As Color
        Return EZFPManagedContainer.calcHighlightBorder(sColor, inColor, incr, calcOpposite)
    End Function

    ''' <summary>
    ''' True when the colour is light: perceived brightness (0..255) above threshold. Without
    ''' useInColor the page header back colour is tested, which is what decides whether header
    ''' colours can be used as text on the light pages.
    ''' </summary>
    Public Function isLightColor(Optional ByVal inColor As Color = Nothing, Optional ByVal useInColor As Boolean = False, Optional ByVal threshold As Integer = 128) As Boolean
        Dim c As Color = inColor
        If Not useInColor Then
            Try
                c = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor)
            Catch ex As Exception
                Return False
            End Try
        End If
        Return (CInt(c.R) * 299 + CInt(c.G) * 587 + CInt(c.B) * 114) / 1000 > threshold
    End Function

#End Region

#Region "Image recolouring"

    ''' <summary>
    ''' Returns a recoloured copy of img: every pixel is moved by the difference between oldColor
    ''' and newColor, so pixels of oldColor become newColor and shades around it keep their
    ''' texture; alpha is kept. With tolerance 0 or more only pixels within that distance of
    ''' oldColor (per channel) change. Afterwards transparentColor is made transparent when
    ''' makeTransparent is set, the copy is resized when width and height are above 0, and rFlip
    ''' is applied.
    ''' </summary>
    Public Function doRecolorImage(ByVal img As Image, ByVal oldColor As Color, ByVal newColor As Color, Optional ByVal width As Integer = 0, Optional ByVal height As Integer = 0, Optional ByVal transparentColor As Color = Nothing, Optional ByVal makeTransparent As Boolean = False, Optional ByVal rFlip As RotateFlipType = RotateFlipType.RotateNoneFlipNone, Optional ByVal tolerance As Integer = -1) As Bitmap
        Dim bmp As Bitmap = copyToArgbBitmap(img)
        Dim dr As Integer = CInt(newColor.R) - oldColor.R
        Dim dg As Integer = CInt(newColor.G) - oldColor.G
        Dim db As Integer = CInt(newColor.B) - oldColor.B
        processPixels(bmp, Sub(px() As Byte, i As Integer)
                               If px(i + 3) = 0 Then Return
                               If tolerance >= 0 Then
                                   If Math.Abs(px(i + 2) - CInt(oldColor.R)) > tolerance OrElse Math.Abs(px(i + 1) - CInt(oldColor.G)) > tolerance OrElse Math.Abs(px(i) - CInt(oldColor.B)) > tolerance Then Return
                               End If
                               px(i + 2) = clampByte(px(i + 2) + dr)
                               px(i + 1) = clampByte(px(i + 1) + dg)
                               px(i) = clampByte(px(i) + db)
                           End Sub)
        If makeTransparent Then bmp.MakeTransparent(transparentColor)
        If width > 0 AndAlso height > 0 Then
            Dim resized As Bitmap = resizeImageHQ(bmp, width, height)
            bmp.Dispose()
            bmp = resized
        End If
        If rFlip <> RotateFlipType.RotateNoneFlipNone Then bmp.RotateFlip(rFlip)
        Return bmp
    End Function

    ''' <summary>
    ''' Lightens the bitmap in place: each channel moves amount (0..1) of the way to white.
    ''' </summary>
    Public Sub lightenImage(ByVal bmp As Bitmap, Optional ByVal amount As Double = 0.3)
        If IsNothing(bmp) Then Exit Sub
        processPixels(bmp, Sub(px() As Byte, i As Integer)
                               For c As Integer = 0 To 2
                                   px(i + c) = clampByte(CInt(px(i + c) + (255 - px(i + c)) * amount))
                               Next
                           End Sub)
    End Sub

    ''' <summary>
    ''' Darkens the bitmap in place: each channel is multiplied by factor (0.8 keeps 80%).
    ''' </summary>
    Public Sub darkenImage(ByVal bmp As Bitmap, ByVal factor As Double)
        If IsNothing(bmp) Then Exit Sub
        processPixels(bmp, Sub(px() As Byte, i As Integer)
                               For c As Integer = 0 To 2
                                   px(i + c) = clampByte(CInt(px(i + c) * factor))
                               Next
                           End Sub)
    End Sub

    ''' <summary>
    ''' Hue (degrees), saturation and lightness (-100..100) applied to a copy of img, as stored in
    ''' the rating colour "h:s:l".
    ''' </summary>
    Public Function _hslEZFPImages(ByVal hue As Integer, ByVal saturation As Integer, ByVal lightness As Integer, ByVal img As Image) As Bitmap
        Dim filter As New HSLFilter
        filter.Hue = hue
        filter.Saturation = saturation
        filter.Lightness = lightness
        Return New Bitmap(filter.ExecuteFilter(copyToArgbBitmap(img)))
    End Function

    ''' <summary>
    ''' Gives every visible pixel of img the colour c, keeping alpha: a one-colour icon of any
    ''' original colour. Resized to size x size when size is above 0.
    ''' </summary>
    Private Function tintImage(ByVal img As Image, ByVal c As Color, Optional ByVal size As Integer = 0) As Bitmap
        Dim bmp As Bitmap = copyToArgbBitmap(img)
        processPixels(bmp, Sub(px() As Byte, i As Integer)
                               px(i) = c.B
                               px(i + 1) = c.G
                               px(i + 2) = c.R
                           End Sub)
        If size > 0 AndAlso (bmp.Width <> size OrElse bmp.Height <> size) Then
            Dim resized As Bitmap = resizeImageHQ(bmp, size, size)
            bmp.Dispose()
            Return resized
        End If
        Return bmp
    End Function

    Private Function copyToArgbBitmap(ByVal img As Image) As Bitmap
        Dim bmp As New Bitmap(img.Width, img.Height, PixelFormat.Format32bppArgb)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.DrawImage(img, New Rectangle(0, 0, img.Width, img.Height))
        End Using
        Return bmp
    End Function

    Private Function resizeImageHQ(ByVal img As Image, ByVal width As Integer, ByVal height As Integer) As Bitmap
        Dim nb As New Bitmap(width, height, PixelFormat.Format32bppArgb)
        Using g As Graphics = Graphics.FromImage(nb)
            g.CompositingQuality = CompositingQuality.HighQuality
            g.SmoothingMode = SmoothingMode.HighQuality
            g.InterpolationMode = InterpolationMode.HighQualityBicubic
            g.PixelOffsetMode = PixelOffsetMode.HighQuality
            g.DrawImage(img, New Rectangle(0, 0, width, height))
        End Using
        Return nb
    End Function

    ''' <summary>
    ''' Runs action over the 32bpp ARGB pixels of bmp (bytes B, G, R, A at index i) and writes
    ''' them back.
    ''' </summary>
    Private Sub processPixels(ByVal bmp As Bitmap, ByVal action As Action(Of Byte(), Integer))
        Dim rect As New Rectangle(0, 0, bmp.Width, bmp.Height)
        Dim data As BitmapData = bmp.LockBits(rect, ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb)
        Try
            Dim stride As Integer = Math.Abs(data.Stride)
            Dim px(stride * bmp.Height - 1) As Byte
            Marshal.Copy(data.Scan0, px, 0, px.Length)
            For y As Integer = 0 To bmp.Height - 1
                For x As Integer = 0 To bmp.Width - 1
                    action(px, y * stride + x * 4)
                Next
            Next
            Marshal.Copy(px, 0, data.Scan0, px.Length)
        Finally
            bmp.UnlockBits(data)
        End Try
    End Sub

    Private Function clampByte(ByVal v As Integer) As Byte
        If v < 0 Then Return 0
        If v > 255 Then Return 255
        Return CByte(v)
    End Function

    ''' <summary>
    ''' Saves img as a png under graphics, replacing the file, and disposes img.
    ''' </summary>
    Private Sub saveGraphicsImage(ByVal img As Image, ByVal fileName As String)
        Try
            Dim folder As String = LocalAppDataFolder & "\graphics"
            If Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
            KillFiles(folder & "\" & fileName, False)
            img.Save(getNativePath(folder & "\" & fileName), ImageFormat.Png)
        Catch ex As Exception
        Finally
            img.Dispose()
        End Try
    End Sub

#End Region

#Region "Theme images"

    ''' <summary>
    ''' The EZFP logo drawn in the header status area when no status is shown.
    ''' </summary>
    Public headerLogoE As Image
    ''' <summary>
    ''' The tick that stands in for a check mark in menus without a check margin.
    ''' </summary>
    Public ezfpMenuCheckbox As Image

    ''' <summary>
    ''' Header logo in the header text colour, scaled to the DPI. mode 0 makes it only when it does
    ''' not exist yet; any other mode makes it again (after a colour change).
    ''' </summary>
    Public Sub createHeaderEZFPLogo(ByVal mode As Integer)
        If mode = 0 AndAlso Not IsNothing(headerLogoE) Then Exit Sub
        Try
            Dim src As Bitmap = My.Resources.header_logo_e
            Dim w As Integer = Math.Max(1, CInt(src.Width * EZFP_DPI / 96))
            Dim h As Integer = Math.Max(1, CInt(src.Height * EZFP_DPI / 96))
            Dim newLogo As Bitmap = doRecolorImage(src, ColorTranslator.FromHtml("#1B2838"), ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor), w, h)
            Dim oldLogo As Image = headerLogoE
            headerLogoE = newLogo
            If Not IsNothing(oldLogo) Then oldLogo.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The sprite behind the page header icons (graphics\ezfp-controls.png): 16px cells, the left
    ''' column in the header text colour and the right one (hover) in the header selected colour.
    ''' Rows as the pages use them: 32 display settings, 80 back, 128 favorite, 144 refresh, 176
    ''' web browser.
    ''' </summary>
    Public Sub createBannerIcons()
        Try
            Dim fore As Color = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor)
            Dim hover As Color = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrSelected)
            Dim rows As New Dictionary(Of Integer, Image) From {
                {32, My.Resources.ezfp_command_options}, {80, My.Resources.ezfp_nav_back},
                {128, My.Resources.ezfp_favorite}, {144, My.Resources.ezfp_header_refresh},
                {176, My.Resources.ezfp_command_web}}
            Dim sprite As New Bitmap(32, 192, PixelFormat.Format32bppArgb)
            Using g As Graphics = Graphics.FromImage(sprite)
                For Each kvp In rows
                    Using i1 As Bitmap = tintImage(kvp.Value, fore, 16)
                        g.DrawImage(i1, 0, kvp.Key)
                    End Using
                    Using i2 As Bitmap = tintImage(kvp.Value, hover, 16)
                        g.DrawImage(i2, 16, kvp.Key)
                    End Using
                Next
            End Using
            saveGraphicsImage(sprite, "ezfp-controls.png")
        Catch ex As Exception
        End Try
    End Sub

    Private originalItemImages As New Dictionary(Of ToolStripItem, Image)
    Private recoloredItemImages As New Dictionary(Of ToolStripItem, Image)

    ''' <summary>
    ''' Gives the one-colour images of the given items colour c, or back their own colours when c
    ''' is Nothing. The item's own image is kept, so repeated calls always start from it; an image
    ''' the code put on the item since the last call becomes the new own image. Images of several
    ''' colours (program icons) are left as they are.
    ''' </summary>
    Private Sub recolorItemImages(ByVal items As IEnumerable(Of ToolStripItem), ByVal c As Color?)
        For Each itm As ToolStripItem In items
            Try
                If IsNothing(itm.Image) Then Continue For
                If Not recoloredItemImages.ContainsKey(itm) OrElse recoloredItemImages(itm) IsNot itm.Image Then
                    originalItemImages(itm) = itm.Image
                End If
                Dim orig As Image = originalItemImages(itm)
                If Not isOneColorImage(orig) Then Continue For
                itm.Image = If(c.HasValue, tintImage(orig, c.Value), orig)
                recoloredItemImages(itm) = itm.Image
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' True when every visible pixel is within 40 per channel of the first one: a glyph icon.
    ''' </summary>
    Private Function isOneColorImage(ByVal img As Image) As Boolean
        Dim oneColor As Boolean = True
        Dim first() As Integer = Nothing
        Using bmp As Bitmap = copyToArgbBitmap(img)
            processPixels(bmp, Sub(px() As Byte, i As Integer)
                                   If Not oneColor OrElse px(i + 3) < 32 Then Return
                                   If IsNothing(first) Then
                                       first = New Integer() {px(i), px(i + 1), px(i + 2)}
                                   ElseIf Math.Abs(px(i) - first(0)) > 40 OrElse Math.Abs(px(i + 1) - first(1)) > 40 OrElse Math.Abs(px(i + 2) - first(2)) > 40 Then
                                       oneColor = False
                                   End If
                               End Sub)
        End Using
        Return oneColor
    End Function

    ''' <summary>
    ''' Menu icons in the menu text colour while ColorizeMenuIcons is on, in their own colours
    ''' otherwise, and the menu tick image.
    ''' </summary>
    Public Sub createMenuIcons()
        Try
            ensureMenuColors()
            Dim menuFore As Color = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
            Dim sz As Integer = CInt(getDPIElementValue(37, 16, ""))
            If sz <= 0 Then sz = 16
            ezfpMenuCheckbox = tintImage(My.Resources.ezfp_menu_checkbox, menuFore, sz)
            Dim mtlist As New List(Of ToolStripItem)
            Dim mtslist As New List(Of ToolStripSeparator)
            getAllMenuItems(mtlist, mtslist)
            recolorItemImages(mtlist, If(ColorizeMenuIcons, CType(menuFore, Color?), Nothing))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The icons of the main window's tool bars in the header text colour.
    ''' </summary>
    Public Sub createToolbarIcons()
        Try
            Dim fore As Color = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor)
            Dim items As New List(Of ToolStripItem)
            For Each ts As ToolStrip In New ToolStrip() {frmMain.ToolBarStrip1, frmMain.ToolBarStrip2}
                If IsNothing(ts) Then Continue For
                For Each itm As ToolStripItem In ts.Items
                    items.Add(itm)
                Next
            Next
            recolorItemImages(items, fore)
            frmMain.ToolBarStrip1.Invalidate()
            frmMain.ToolBarStrip2.Invalidate()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The video quality badges laid over thumbnails (graphics\ezfp-hd.png, -fhd, -uhd, -8hd) in
    ''' the highlight text colour.
    ''' </summary>
    Public Sub createEZFPMediaContentLogos()
        Try
            Dim c As Color = ColorTranslator.FromHtml("#" & g_programColors.cPageHighlightForecolor)
            Dim logos As New Dictionary(Of String, Image) From {
                {"ezfp-hd.png", My.Resources.ezfp_hd}, {"ezfp-fhd.png", My.Resources.ezfp_fhd},
                {"ezfp-uhd.png", My.Resources.ezfp_uhd}, {"ezfp-8hd.png", My.Resources.ezfp_8hd}}
            For Each kvp In logos
                saveGraphicsImage(tintImage(kvp.Value, c), kvp.Key)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The star images of the rating filter list, graphics\ezfp-filter-rating1.png to 5: n stars
    ''' in the rating colour followed by 5 - n stars in a shade of the header colour.
    ''' </summary>
    Public Sub createFilterRatingIcons()
        Try
            Using starOn As Bitmap = getRatingStar(), starOff As Bitmap = tintImage(My.Resources.ostar_off, calcHighlightBorder(g_programColors.cPageHdrBackcolor, Nothing, 60, True), 16)
                For n As Integer = 1 To 5
                    Dim bmp As New Bitmap(16 * 5, 16, PixelFormat.Format32bppArgb)
                    Using g As Graphics = Graphics.FromImage(bmp)
                        For s As Integer = 0 To 4
                            g.DrawImage(If(s < n, starOn, starOff), s * 16, 0, 16, 16)
                        Next
                    End Using
                    saveGraphicsImage(bmp, "ezfp-filter-rating" & n & ".png")
                Next
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The "on" star with the rating colour ("h:s:l") applied; the plain star when the value can't
    ''' be read.
    ''' </summary>
    Private Function getRatingStar() As Bitmap
        Try
            Dim hsl() As String = Split(g_programColors.cRatingColor, ":")
            Return _hslEZFPImages(CInt(hsl(0)), CInt(hsl(1)), CInt(hsl(2)), My.Resources.ostar_on)
        Catch ex As Exception
            Return copyToArgbBitmap(My.Resources.ostar_on)
        End Try
    End Function

    ''' <summary>
    ''' The arrow of the grid column menus, graphics\menu-down.png, in the header text colour.
    ''' </summary>
    Public Sub doCreateGridMenuArrow()
        Try
            saveGraphicsImage(tintImage(My.Resources.menu_down, ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor)), "menu-down.png")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Images that follow the image colour and the rating colour: the folder tree icons
    ''' (graphics\tree-*.png, sized to the tree font), the tree check boxes and the rating stars.
    ''' </summary>
    Public Sub updateImageColors()
        Try
            Dim imgColor As Color = ColorTranslator.FromHtml("#" & g_programColors.cImageColor)
            Dim sz As Integer = 16
            If ezfpFontsCollection.ContainsKey(".folder-tag-tree-font") Then sz = Math.Max(12, ezfpFontsCollection(".folder-tag-tree-font").fontSize + 2)
            Dim treeIcons As New Dictionary(Of String, Image) From {
                {"tree-folder.png", My.Resources.ezfp_folderbase}, {"tree-category.png", My.Resources.ezfp_categorybase},
                {"tree-tag.png", My.Resources.ezfp_tagbase}, {"tree-playlist.png", My.Resources.ezfp_playlistbase},
                {"tree-quickaccess.png", My.Resources.ezfp_quickaccessbase}, {"tree-search.png", My.Resources.ezfp_searchbase},
                {"tree-slideshow.png", My.Resources.ezfp_slideshow}, {"tree-favorite.png", My.Resources.ezfp_favorite_star},
                {"ezfp_checkbox_on.png", My.Resources.ezfp_checkbox_on}, {"ezfp_checkbox_off.png", My.Resources.ezfp_checkbox_off}}
            For Each kvp In treeIcons
                saveGraphicsImage(tintImage(kvp.Value, imgColor, sz), kvp.Key)
            Next
            saveGraphicsImage(getRatingStar(), "ostar-on.png")
            saveGraphicsImage(copyToArgbBitmap(My.Resources.ostar_off), "ostar-off.png")
            saveGraphicsImage(copyToArgbBitmap(My.Resources.ostar_half), "ostar-half.png")
        Catch ex As Exception
        End Try
    End Sub

    Private lastBackgroundImagesColor As String = ""

    ''' <summary>
    ''' The large video and image logos behind empty pages (graphics\ezfp-background-videos.png and
    ''' -images.png), a faint shade of the page colour. Made again only when the page colour
    ''' changed or a file is missing.
    ''' </summary>
    Public Sub createEZFPBackgroundImages()
        Try
            Dim fVideos As String = LocalAppDataFolder & "\graphics\ezfp-background-videos.png"
            Dim fImages As String = LocalAppDataFolder & "\graphics\ezfp-background-images.png"
            If lastBackgroundImagesColor = g_programColors.cPageBackcolor AndAlso File.Exists(fVideos) AndAlso File.Exists(fImages) Then Exit Sub
            Dim c As Color = calcHighlightBorder(g_programColors.cPageBackcolor, Nothing, 20, True)
            saveGraphicsImage(tintImage(My.Resources.ezfp_toolbar_videos_128, c, 384), "ezfp-background-videos.png")
            saveGraphicsImage(tintImage(My.Resources.ezfp_toolbar_images_128, c, 384), "ezfp-background-images.png")
            lastBackgroundImagesColor = g_programColors.cPageBackcolor
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The question icon of a delete prompt turns warning red.
    ''' </summary>
    Public Sub colorDeleteWarningIcon(ByVal pb As PictureBox)
        Try
            If Not IsNothing(pb.Image) Then pb.Image = tintImage(pb.Image, ColorTranslator.FromHtml(EZFP_RED_HIGHLIGHT_COLOR))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Settings icon for a menu header on the pages; a click runs frmMain.doMenuOptions(cmd).
    ''' </summary>
    Public Function getSettingsMenuIconPNG(ByVal cmd As Integer) As String
        Return "<img class='mnu-hdr-icon' src='../graphics/search-settings.png' title='Settings' style='float:right; width:16px; height:16px; cursor:pointer;' onclick='window.external.doMenuOptions(" & cmd & ");'>"
    End Function

    ''' <summary>
    ''' Clear icon for a menu header on the pages; a click runs frmMain.doMenuOptions(cmd).
    ''' </summary>
    Public Function getClearMenuIconPNG(ByVal cmd As Integer) As String
        Return "<img class='mnu-hdr-icon' src='../graphics/quick-search-clear.png' title='Clear' style='float:right; width:16px; height:16px; cursor:pointer;' onclick='window.external.doMenuOptions(" & cmd & ");'>"
    End Function

#End Region

#Region "Menus"

    Public g_ViewImageMenuStrip As ViewImageMenuStrip
    Public MsgBoxImages As New MessageBoxImages

    ''' <summary>
    ''' Set by the "-usermenu" start argument.
    ''' </summary>
    Public bEZFPAllowMenuCustomize As Boolean = False

    Public Enum MsgBoxAdditionalStyle
        Recycle = 1000
        Videos = 1001
        Images = 1002
        EZFP = 1003
        Download = 1004
        Register = 1005
        InfoBox = 1006
    End Enum

    ''' <summary>
    ''' Menu icons are drawn at the DPI's menu icon size without further scaling.
    ''' </summary>
    Public Sub setMenuIconAppearance(ByVal itm As ToolStripItem)
        Dim sz As Integer = CInt(getDPIElementValue(37, 16, ""))
        If sz <= 0 Then sz = 16
        itm.ImageScaling = ToolStripItemImageScaling.SizeToFit
        itm.ImageAlign = ContentAlignment.MiddleCenter
        If Not IsNothing(itm.Owner) Then itm.Owner.ImageScalingSize = New Size(sz, sz)
    End Sub

    ''' <summary>
    ''' Separators in the menu colours: the back colour with a line in the menu border colour.
    ''' </summary>
    Public Sub CustomToolStripSeparator_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Try
            Dim sep As ToolStripSeparator = DirectCast(sender, ToolStripSeparator)
            Using b As New SolidBrush(ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor))
                e.Graphics.FillRectangle(b, 0, 0, sep.Width, sep.Height)
            End Using
            Using p As New Pen(getMenuBorderColor())
                e.Graphics.DrawLine(p, 4, sep.Height \ 2, sep.Width - 4, sep.Height \ 2)
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Every item and separator of the menus of frmMain and frmMaxPic: all items of their context
    ''' menus and the drop-down items below the menu bar and tool bar buttons (not the buttons
    ''' themselves, which take the header colours).
    ''' </summary>
    Public Sub getAllMenuItems(ByRef mtlist As List(Of ToolStripItem), ByRef mtslist As List(Of ToolStripSeparator))
        Dim seen As New HashSet(Of ToolStripItem)
        For Each frm As Form In New Form() {frmMain, frmMaxPic}
            For Each f As FieldInfo In frm.GetType.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                If Not GetType(ToolStrip).IsAssignableFrom(f.FieldType) Then Continue For
                Dim ts As ToolStrip = TryCast(f.GetValue(frm), ToolStrip)
                If IsNothing(ts) Then Continue For
                For Each itm As ToolStripItem In ts.Items
                    If TypeOf ts Is ToolStripDropDown Then
                        addMenuItem(itm, mtlist, mtslist, seen)
                    ElseIf TypeOf itm Is ToolStripDropDownItem Then
                        For Each child As ToolStripItem In DirectCast(itm, ToolStripDropDownItem).DropDownItems
                            addMenuItem(child, mtlist, mtslist, seen)
                        Next
                    End If
                Next
            Next
        Next
    End Sub

    Private Sub addMenuItem(ByVal itm As ToolStripItem, ByVal mtlist As List(Of ToolStripItem), ByVal mtslist As List(Of ToolStripSeparator), ByVal seen As HashSet(Of ToolStripItem))
        If Not seen.Add(itm) Then Exit Sub
        If TypeOf itm Is ToolStripSeparator Then
            mtslist.Add(DirectCast(itm, ToolStripSeparator))
            Exit Sub
        End If
        mtlist.Add(itm)
        If TypeOf itm Is ToolStripDropDownItem Then
            For Each child As ToolStripItem In DirectCast(itm, ToolStripDropDownItem).DropDownItems
                addMenuItem(child, mtlist, mtslist, seen)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shows the media process window while folder locks hold the media.
    ''' </summary>
    Public doCheckFolderLocks As Boolean = False

    Public Sub doEnableMediaProcessForm()
        If frmEZFPProcessFiles.Visible Then
            frmEZFPProcessFiles.BringToFront()
            frmEZFPProcessFiles.Focus()
        End If
    End Sub

#End Region

#Region "DPI"

    ''' <summary>
    ''' Screen DPI (96 = 100%), set by frmSplash from the device or the DPIScaling setting.
    ''' </summary>
    Public EZFP_DPI As Single = 96

    Private _g_DPISettings As EZFP_DPI_SETTINGS

    ''' <summary>
    ''' The DPI table (ezfp_dpi.ini), read on first use, after frmSplash has set EZFP_DPI.
    ''' </summary>
    Public ReadOnly Property g_DPISettings As EZFP_DPI_SETTINGS
        Get
            If IsNothing(_g_DPISettings) Then _g_DPISettings = New EZFP_DPI_SETTINGS
            Return _g_DPISettings
        End Get
    End Property

    ''' <summary>
    ''' The value of a DPI table entry for the current DPI, by its 1-based index or, when key is
    ''' given, by its name. defaultValue is returned when the entry doesn't exist.
    ''' </summary>
    Public Function getDPIElementValue(ByVal idx As Integer, Optional ByVal defaultValue As Double = 0, Optional ByVal key As String = "") As Double
        Try
            If key.Length > 0 Then idx = g_DPISettings.getIdxByKey(key)
            If idx > 0 AndAlso idx < g_DPISettings.settings.Length Then Return g_DPISettings.settings(idx)
        Catch ex As Exception
        End Try
        Return defaultValue
    End Function

#End Region

#Region "Fonts"

    ''' <summary>
    ''' The page fonts by their CSS class (".folder-tag-tree-font" ...), filled by doLoadFonts.
    ''' </summary>
    Public ezfpFontsCollection As New Dictionary(Of String, ezfpFonts)

    Private ezfpPrivateFonts As New PrivateFontCollection
    Private fontFiles As Dictionary(Of String, String)

    ''' <summary>
    ''' Unpacks the program's own fonts (the "fonts" resource, a zip) into the fonts folder beside
    ''' the program the first time, and loads the font files found there for this process.
    ''' </summary>
    Public Sub doSetupCustomFonts()
        Dim folder As String = LocalAppDataFolder & "\fonts"
        Try
            If Not Directory.Exists(folder) Then
                Directory.CreateDirectory(folder)
                Dim zipBytes() As Byte = My.Resources.fonts
                If Not IsNothing(zipBytes) AndAlso zipBytes.Length > 0 Then
                    Using ms As New MemoryStream(zipBytes)
                        Using zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(ms)
                            zip.ExtractAll(folder, Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
                        End Using
                    End Using
                End If
            End If
            For Each f As String In Directory.GetFiles(folder)
                Select Case LCase(Path.GetExtension(f))
                    Case ".ttf", ".otf"
                        Try
                            ezfpPrivateFonts.AddFontFile(f)
                        Catch ex As Exception
                        End Try
                End Select
            Next
        Catch ex As Exception
        End Try
    End Sub

    Public Function IsFontInstalled(ByVal fontName As String) As Boolean
        Try
            Using ifc As New InstalledFontCollection
                For Each ff As FontFamily In ifc.Families
                    If String.Equals(ff.Name, fontName, StringComparison.OrdinalIgnoreCase) Then Return True
                Next
            End Using
            For Each ff As FontFamily In ezfpPrivateFonts.Families
                If String.Equals(ff.Name, fontName, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The file of a TrueType/OpenType font family, for the thumbnail programs that take a font
    ''' file; "" when no file of that family is found. The font folders are read once.
    ''' </summary>
    Public Function getFontFile(ByVal fontName As String) As String
        If IsNothing(fontFiles) Then
            fontFiles = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim folders As New List(Of String) From {
                Environment.GetFolderPath(Environment.SpecialFolder.Fonts), LocalAppDataFolder & "\fonts",
                "/usr/share/fonts", "/usr/local/share/fonts",
                Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".fonts")}
            For Each folder As String In folders
                If folder = "" OrElse Not Directory.Exists(folder) Then Continue For
                Dim files() As String
                Try
                    files = Directory.GetFiles(folder, "*.*", SearchOption.AllDirectories)
                Catch ex As Exception
                    Continue For
                End Try
                For Each f As String In files
                    Select Case LCase(Path.GetExtension(f))
                        Case ".ttf", ".otf"
                            Try
                                Using pfc As New PrivateFontCollection
                                    pfc.AddFontFile(f)
                                    For Each ff As FontFamily In pfc.Families
                                        ' The regular face is preferred over bold or italic files.
                                        If Not fontFiles.ContainsKey(ff.Name) OrElse Path.GetFileNameWithoutExtension(f).Length < Path.GetFileNameWithoutExtension(fontFiles(ff.Name)).Length Then
                                            fontFiles(ff.Name) = f
                                        End If
                                    Next
                                End Using
                            Catch ex As Exception
                            End Try
                    End Select
                Next
            Next
        End If
        If Not IsNothing(fontName) AndAlso fontFiles.ContainsKey(fontName) Then Return fontFiles(fontName)
        Return ""
    End Function

    ''' <summary>
    ''' The "advancedimagedetails" setting: which extra image details are shown.
    ''' </summary>
    Public g_advancedImageDetails As String = ""

    Public Sub setCurrentContentImgProps(ByVal value As String)
        g_advancedImageDetails = If(value, "")
    End Sub

#End Region

#Region "Form chrome"

    ''' <summary>
    ''' Size of the glyphs of the title bar buttons, scaled by frmSplash for the DPI and kept a
    ''' little smaller than the buttons.
    ''' </summary>
    Public EZFPCONTROL_WIDTH As Integer = 16
    ''' <summary>
    ''' Size of one title bar button: the height of the managed container's title bar and 18 more
    ''' for the width. frmSplash sets both.
    ''' </summary>
    Public EZFPCONTROLBOX_HEIGHT As Integer = 26
    Public EZFPCONTROLBOX_WIDTH As Integer = 44
    ''' <summary>
    ''' How close (px) to the top, left or right edge the title bar resizes, and how long the
    ''' corner zones are.
    ''' </summary>
    Public Const EZFP_BORDER_WIDTH As Integer = 5
    Public Const EZFP_BORDER_RESIZE_DIAGONAL As Integer = 20

    ''' <summary>
    ''' The title bar button under the mouse (0 none, 1 close, 2 maximize/restore, 3 minimize).
    ''' </summary>
    Public formControlHover As Integer = 0
    ''' <summary>
    ''' The main window is a window with borders (True) rather than filling the screen without them.
    ''' </summary>
    Public hasMainContainer As Boolean = True
    Public bEZFPMainContainerInit As Boolean = False
    ''' <summary>
    ''' Set by the "-defaultposition" start argument: saved window positions are ignored.
    ''' </summary>
    Public bEZFPUseDefaultPositions As Boolean = False
    ''' <summary>
    ''' A maximized main window fills the screen without borders.
    ''' </summary>
    Public bAllowWindowlessForm As Boolean = True
    ''' <summary>
    ''' Caption drawn at the right of the main window's header.
    ''' </summary>
    Public bShowHeaderCaption As Boolean = False
    Public g_headerCaptionText As String = ""
    ''' <summary>
    ''' Set once a snap animation was too slow: later snaps jump straight to their target.
    ''' </summary>
    Public EZFP_FAST_SNAP As Boolean = False

    Private formMoveEvent As Boolean = False
    Private windowSnapObjects As New Dictionary(Of IntPtr, ezfpWindowSnapParams)
    Private fullScreenRestoreBounds As New Dictionary(Of IntPtr, Rectangle)
    Private formControlImages As New Dictionary(Of String, Bitmap)
    Private formControlImagesColors As String = ""
    Private colorizedForms As New Dictionary(Of Form, String)

    Public Sub doGlobalFormControls_getFormObjectReference(ByVal frm As Form, ByRef c As ezfpGlobalFormControls)
        If IsNothing(c) Then c = New ezfpGlobalFormControls
        c.resizable = frm.MaximizeBox AndAlso frm.ControlBox
        c.snappable = c.resizable
    End Sub

    ''' <summary>
    ''' The title bar buttons of frm from the right: close, maximize, minimize, each only when the
    ''' form has that box.
    ''' </summary>
    Private Function getFormControlButtons(ByVal frm As Form) As List(Of Integer)
        Dim buttons As New List(Of Integer)
        If frm.ControlBox Then
            buttons.Add(1)
            If frm.MaximizeBox Then buttons.Add(2)
            If frm.MinimizeBox Then buttons.Add(3)
        End If
        Return buttons
    End Function

    Private Function getFormControlRect(ByVal panel As Control, ByVal position As Integer) As Rectangle
        Return New Rectangle(panel.Width - position * EZFPCONTROLBOX_WIDTH, 0, EZFPCONTROLBOX_WIDTH, Math.Min(EZFPCONTROLBOX_HEIGHT, panel.Height))
    End Function

    ''' <summary>
    ''' Works out which title bar button the mouse is over and stores it in the form's
    ''' meControlHover, repainting the buttons when that changes.
    ''' </summary>
    Public Sub doGlobalFormControls_HandleMyFormControlPosition(ByVal frm As Form, ByVal panel As Control, ByVal e As MouseEventArgs)
        Dim hover As Integer = 0
        Dim buttons As List(Of Integer) = getFormControlButtons(frm)
        For i As Integer = 0 To buttons.Count - 1
            If getFormControlRect(panel, i + 1).Contains(e.Location) Then hover = buttons(i)
        Next
        Try
            Dim o As Object = frm
            If CInt(o.meControlHover) <> hover Then
                o.meControlHover = hover
                formControlHover = hover
                doGlobalFormControls_RepaintTopControls(panel)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub doGlobalFormControls_RepaintTopControls(ByVal panel As Control)
        panel.Invalidate(New Rectangle(panel.Width - 3 * EZFPCONTROLBOX_WIDTH, 0, 3 * EZFPCONTROLBOX_WIDTH, Math.Min(EZFPCONTROLBOX_HEIGHT, panel.Height)))
        panel.Update()
    End Sub

    ''' <summary>
    ''' Mouse up on a managed container's title bar: runs the button under the mouse (close,
    ''' maximize/restore, minimize) and ends any drag. A mouse up that finishes a double click
    ''' (bypassMouseUpEvent) only clears the flag. With hideOnClose the close button hides the
    ''' form.
    ''' </summary>
    Public Sub doGlobalFormControls_MouseUp(ByVal frm As Form, ByVal panel As Control, ByRef bypassMouseUpEvent As Boolean, ByVal e As MouseEventArgs, ByRef mouseEvent As Integer, ByRef meControlHover As Integer, ByVal hideOnClose As Boolean)
        mouseEvent = 0
        If bypassMouseUpEvent Then
            bypassMouseUpEvent = False
            Exit Sub
        End If
        If e.Button <> MouseButtons.Left Then Exit Sub
        Dim cmd As Integer = meControlHover
        If cmd <> 0 Then
            meControlHover = 0
            formControlHover = 0
            doGlobalFormControls_RepaintTopControls(panel)
        End If
        Select Case cmd
            Case 1
                If hideOnClose Then frm.Hide() Else frm.Close()
            Case 2
                If TypeOf frm Is FormSnapToggleFullScreen Then DirectCast(frm, FormSnapToggleFullScreen).doToggleFullScreen()
            Case 3
                frm.WindowState = FormWindowState.Minimized
        End Select
    End Sub

    ''' <summary>
    ''' Title bar of a managed container: header gradient, caption, buttons and the outer edge.
    ''' </summary>
    Public Sub doGlobalFormControls_Paint(ByVal frm As Form, ByVal panel As Control, ByVal meControlHover As Integer, ByVal mouseEvent As Integer, ByVal bMouseTopBorder As Boolean, ByVal g As Graphics, ByVal bMaximized As Boolean, ByVal caption As String, ByVal captionLeft As Integer, ByVal bHideCaption As Boolean, ByVal bHideControls As Boolean)
        Try
            gradientFillControl(panel, g, False, g_programColors.cPageHdrBackcolor, 50)
            If Not bHideCaption AndAlso caption.Trim.Length > 0 Then
                Using f As New Font("Tahoma", CSng(getDPIElementValue(18, 7, "")), FontStyle.Bold, GraphicsUnit.Point)
                    Using sf As New StringFormat
                        sf.LineAlignment = StringAlignment.Center
                        sf.Trimming = StringTrimming.EllipsisCharacter
                        sf.FormatFlags = StringFormatFlags.NoWrap
                        Using b As New SolidBrush(ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor))
                            g.TextRenderingHint = TextRenderingHint.ClearTypeGridFit
                            Dim textWidth As Integer = panel.Width - 3 * EZFPCONTROLBOX_WIDTH - 8 - captionLeft
                            If textWidth > 0 Then g.DrawString(caption, f, b, New RectangleF(8 + captionLeft, 0, textWidth, Math.Min(EZFPCONTROLBOX_HEIGHT, panel.Height)), sf)
                        End Using
                    End Using
                End Using
            End If
            If Not bHideControls Then doGlobalFormControlBox_Paint(frm, panel, meControlHover, mouseEvent, bMouseTopBorder, g, bMaximized)
            doPaintBorderPanel(panel, g, "", 1, 1, 1, 0, frm, 25, False, False)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The title bar buttons: the hovered one gets a lighter back (red for close), and with
    ''' bShowRestore the maximize button shows the restore glyph.
    ''' </summary>
    Public Sub doGlobalFormControlBox_Paint(ByVal frm As Form, ByVal panel As Control, ByVal meControlHover As Integer, ByVal mouseEvent As Integer, ByVal bMouseTopBorder As Boolean, ByVal g As Graphics, ByVal bShowRestore As Boolean)
        Try
            Dim colors As String = g_programColors.cPageHdrForecolor & ":" & g_programColors.cPageHdrSelected & ":" & EZFPCONTROL_WIDTH
            If formControlImages.Count = 0 OrElse formControlImagesColors <> colors Then createEzfpFormControls()
            Dim buttons As List(Of Integer) = getFormControlButtons(frm)
            For i As Integer = 0 To buttons.Count - 1
                Dim r As Rectangle = getFormControlRect(panel, i + 1)
                Dim hovered As Boolean = (meControlHover = buttons(i)) AndAlso bMouseTopBorder
                If hovered Then
                    Using b As New SolidBrush(If(buttons(i) = 1, ColorTranslator.FromHtml(EZFP_RED_HIGHLIGHT_COLOR), calcHighlightBorder(g_programColors.cPageHdrBackcolor, Nothing, 30, True)))
                        g.FillRectangle(b, r)
                    End Using
                End If
                Dim key As String = ""
                Select Case buttons(i)
                    Case 1 : key = "close"
                    Case 2 : key = If(bShowRestore, "restore", "maximize")
                    Case 3 : key = "minimize"
                End Select
                If hovered Then key &= "_hover"
                Dim glyph As Bitmap = formControlImages(key)
                g.DrawImage(glyph, r.Left + (r.Width - glyph.Width) \ 2, r.Top + (r.Height - glyph.Height) \ 2)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Draws the title bar glyphs (close, maximize, restore, minimize), EZFPCONTROL_WIDTH square,
    ''' in the header text colour and, for hover, in the header selected colour.
    ''' </summary>
    Public Sub createEzfpFormControls()
        Dim sz As Integer = Math.Max(8, EZFPCONTROL_WIDTH)
        Dim fore As Color = Color.Gainsboro
        Dim hover As Color = Color.White
        Try
            fore = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor)
            hover = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrSelected)
        Catch ex As Exception
        End Try
        For Each img As Bitmap In formControlImages.Values
            img.Dispose()
        Next
        formControlImages.Clear()
        For Each state As String In New String() {"", "_hover"}
            Dim c As Color = If(state = "", fore, hover)
            For Each glyph As String In New String() {"close", "maximize", "restore", "minimize"}
                Dim bmp As New Bitmap(sz, sz, PixelFormat.Format32bppArgb)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.SmoothingMode = SmoothingMode.AntiAlias
                    Dim m As Integer = sz \ 4
                    Using p As New Pen(c, Math.Max(1, sz \ 10))
                        Select Case glyph
                            Case "close"
                                g.DrawLine(p, m, m, sz - m - 1, sz - m - 1)
                                g.DrawLine(p, sz - m - 1, m, m, sz - m - 1)
                            Case "maximize"
                                g.DrawRectangle(p, m, m, sz - 2 * m - 1, sz - 2 * m - 1)
                            Case "restore"
                                Dim s As Integer = sz - 2 * m - 3
                                g.DrawRectangle(p, m + 2, m, s, s)
                                g.DrawRectangle(p, m, m + 2, s, s)
                            Case "minimize"
                                g.DrawLine(p, m, sz - m - 1, sz - m - 1, sz - m - 1)
                        End Select
                    End Using
                End Using
                formControlImages(glyph & state) = bmp
            Next
        Next
        formControlImagesColors = g_programColors.cPageHdrForecolor & ":" & g_programColors.cPageHdrSelected & ":" & EZFPCONTROL_WIDTH
    End Sub

    ''' <summary>
    ''' Border lines round ctrl in a shade of sColor (the header back colour when empty), incr
    ''' darker, or lighter on dark colours with calcOpposite. The active form gets a stronger
    ''' shade unless bypassFocus or the form's BypassBorderFocus is set.
    ''' </summary>
    Public Sub doPaintBorderPanel(ByVal ctrl As Control, ByVal g As Graphics, ByVal sColor As String, ByVal leftWidth As Integer, ByVal topWidth As Integer, ByVal rightWidth As Integer, ByVal bottomWidth As Integer, ByVal frm As Form, ByVal incr As Integer, ByVal calcOpposite As Boolean, ByVal bypassFocus As Boolean)
        Try
            If sColor.Length = 0 Then sColor = g_programColors.cPageHdrBackcolor
            Dim focused As Boolean = Not bypassFocus AndAlso Form.ActiveForm Is frm
            Dim ef As EZFPExtendedForm = TryCast(frm, EZFPExtendedForm)
            If Not IsNothing(ef) Then
                ef.HasFocus = (Form.ActiveForm Is frm)
                If ef.BypassBorderFocus Then focused = False
            End If
            Dim c As Color = calcHighlightBorder(sColor, Nothing, If(focused, incr * 2, incr), calcOpposite)
            ControlPaint.DrawBorder(g, New Rectangle(0, 0, ctrl.Width, ctrl.Height),
                                    c, leftWidth, If(leftWidth > 0, ButtonBorderStyle.Solid, ButtonBorderStyle.None),
                                    c, topWidth, If(topWidth > 0, ButtonBorderStyle.Solid, ButtonBorderStyle.None),
                                    c, rightWidth, If(rightWidth > 0, ButtonBorderStyle.Solid, ButtonBorderStyle.None),
                                    c, bottomWidth, If(bottomWidth > 0, ButtonBorderStyle.Solid, ButtonBorderStyle.None))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Left (1), right (2) or bottom (3) border panel of a managed form: header back colour with
    ''' the outer edge line, and on the bottom panel of a resizable form a grip at the right.
    ''' </summary>
    Public Sub doGlobalPaintBorderPanel(ByVal panel As Control, ByVal g As Graphics, ByVal frm As Form, ByVal side As Integer)
        Try
            Using b As New SolidBrush(ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor))
                g.FillRectangle(b, 0, 0, panel.Width, panel.Height)
            End Using
            Select Case side
                Case 1
                    doPaintBorderPanel(panel, g, "", 1, 0, 0, 0, frm, 25, False, False)
                Case 2
                    doPaintBorderPanel(panel, g, "", 0, 0, 1, 0, frm, 25, False, False)
                Case 3
                    doPaintBorderPanel(panel, g, "", 1, 0, 1, 1, frm, 25, False, False)
                    Dim ef As EZFPExtendedForm = TryCast(frm, EZFPExtendedForm)
                    Dim c As New ezfpGlobalFormControls
                    doGlobalFormControls_getFormObjectReference(frm, c)
                    If c.resizable AndAlso Not (Not IsNothing(ef) AndAlso (ef.NoResizeGrip OrElse ef.AmIMaximized)) Then
                        Using gb As New SolidBrush(calcHighlightBorder(g_programColors.cPageHdrBackcolor, Nothing, 60, True))
                            For d As Integer = 0 To 2
                                g.FillRectangle(gb, panel.Width - 6 - d * 4, panel.Height - 5, 2, 2)
                            Next
                        End Using
                    End If
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Vertical gradient from sColor (hex without '#') to a shade incr away. With useParentBounds
    ''' the gradient spans the parent, so strips lying on a painted panel blend into it.
    ''' </summary>
    Public Sub gradientFillControl(ByVal ctrl As Control, ByVal g As Graphics, ByVal useParentBounds As Boolean, ByVal sColor As String, ByVal incr As Integer)
        Try
            Dim c1 As Color = ColorTranslator.FromHtml("#" & sColor)
            Dim c2 As Color = calcHighlightBorder(sColor, Nothing, incr, True)
            Dim rect As Rectangle = ctrl.ClientRectangle
            If useParentBounds AndAlso Not IsNothing(ctrl.Parent) Then
                rect = New Rectangle(-ctrl.Left, -ctrl.Top, ctrl.Parent.ClientSize.Width, ctrl.Parent.ClientSize.Height)
            End If
            If rect.Width <= 0 OrElse rect.Height <= 0 Then Exit Sub
            Using br As New LinearGradientBrush(rect, c1, c2, LinearGradientMode.Vertical)
                g.FillRectangle(br, ctrl.ClientRectangle)
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The border panels take the header back colour.
    ''' </summary>
    Public Sub doGlobalRecolorMe(ByVal frm As Form)
        Try
            Dim back As Color = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor)
            For Each name As String In New String() {"pnlTopBorder", "pnlLeftBorder", "pnlRightBorder", "pnlBottomBorder"}
                For Each c As Control In frm.Controls.Find(name, False)
                    If c.BackColor <> back Then c.BackColor = back
                Next
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Gives the panels, tab pages and labels of frm the page colours. Runs again only when the
    ''' colours changed since the last time, or with bForce. The EZFP controls colour themselves
    ''' and input controls and browsers keep theirs.
    ''' </summary>
    Public Sub doColorizeFormUsingEZFPTheme(ByVal frm As Form, ByVal bForce As Boolean)
        Try
            Dim sig As String = g_programColors.cPageBackcolor & ":" & g_programColors.cPageFontColor
            If Not bForce AndAlso colorizedForms.ContainsKey(frm) AndAlso colorizedForms(frm) = sig Then Exit Sub
            colorizedForms(frm) = sig
            Dim back As Color = ColorTranslator.FromHtml("#" & g_programColors.cPageBackcolor)
            Dim fore As Color = ColorTranslator.FromHtml("#" & g_programColors.cPageFontColor)
            colorizeControls(frm.Controls, back, fore)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub colorizeControls(ByVal controls As Control.ControlCollection, ByVal back As Color, ByVal fore As Color)
        For Each c As Control In controls
            Select Case c.Name
                Case "pnlTopBorder", "pnlLeftBorder", "pnlRightBorder", "pnlBottomBorder"
                    Continue For
            End Select
            If c.GetType.Name.StartsWith("EZFP", StringComparison.OrdinalIgnoreCase) Then Continue For
            If TypeOf c Is WebBrowser OrElse TypeOf c Is TextBoxBase OrElse TypeOf c Is ListControl OrElse TypeOf c Is ListView OrElse TypeOf c Is TreeView OrElse TypeOf c Is UpDownBase Then Continue For
            If TypeOf c Is Panel OrElse TypeOf c Is TabPage OrElse TypeOf c Is GroupBox OrElse TypeOf c Is SplitContainer Then
                c.BackColor = back
                c.ForeColor = fore
            ElseIf TypeOf c Is Label OrElse TypeOf c Is CheckBox OrElse TypeOf c Is RadioButton Then
                c.ForeColor = fore
            End If
            If c.HasChildren Then colorizeControls(c.Controls, back, fore)
        Next
    End Sub

    ''' <summary>
    ''' Thin lines on the chosen sides of rect, width wide, in sColor ("#rrggbb").
    ''' </summary>
    Public Sub doDrawControlBorder(ByVal bTop As Boolean, ByVal bBottom As Boolean, ByVal bLeft As Boolean, ByVal bRight As Boolean, ByVal g As Graphics, ByVal rect As Rectangle, ByVal width As Integer, ByVal sColor As String)
        Try
            Using p As New Pen(ColorTranslator.FromHtml(sColor), width)
                If bTop Then g.DrawLine(p, rect.Left, rect.Top, rect.Right, rect.Top)
                If bBottom Then g.DrawLine(p, rect.Left, rect.Bottom - width, rect.Right, rect.Bottom - width)
                If bLeft Then g.DrawLine(p, rect.Left, rect.Top, rect.Left, rect.Bottom)
                If bRight Then g.DrawLine(p, rect.Right - width, rect.Top, rect.Right - width, rect.Bottom)
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Resizes frm while a border is dragged. i is the drag mode (1 left, 2 right, 3 bottom,
    ''' 4 bottom-left, 5 bottom-right, 6 top, 7 top-left, 8 top-right); the edges that don't move
    ''' stay where they were at mouse down (the form's meRight/meBottom and grab offsets).
    ''' </summary>
    Public Sub doGlobaleResizeMe(ByVal frm As Form, ByVal i As Integer, ByVal e As MouseEventArgs, ByVal pnlTop As Control, ByVal pnlBottom As Control, ByVal pnlLeft As Control, ByVal pnlRight As Control)
        Try
            Dim o As Object = frm
            Dim p As Point = Control.MousePosition
            Dim minW As Integer = Math.Max(frm.MinimumSize.Width, 3 * EZFPCONTROLBOX_WIDTH + 40)
            Dim minH As Integer = Math.Max(frm.MinimumSize.Height, EZFPCONTROLBOX_HEIGHT + 40)
            Dim l As Integer = frm.Left, t As Integer = frm.Top, r As Integer = frm.Right, b As Integer = frm.Bottom
            Select Case i
                Case 1, 4, 7
                    l = Math.Min(p.X - CInt(o.meLeftPad), CInt(o.meRight) - minW)
                    r = CInt(o.meRight)
                Case 2, 5, 8
                    r = Math.Max(p.X + CInt(o.meRightPad), l + minW)
            End Select
            Select Case i
                Case 3, 4, 5
                    b = Math.Max(p.Y + CInt(o.meBottomPad), t + minH)
                Case 6, 7, 8
                    t = Math.Min(p.Y - CInt(o.meTopPad), CInt(o.meBottom) - minH)
                    b = CInt(o.meBottom)
            End Select
            frm.SetBounds(l, t, r - l, b - t)
            For Each c As Control In New Control() {pnlTop, pnlBottom, pnlLeft, pnlRight}
                If Not IsNothing(c) Then c.Refresh()
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Marks a title bar drag: snapping is only offered while one is in progress.
    ''' </summary>
    Public Sub doToggleFormMoveEvent(ByVal bMoving As Boolean)
        formMoveEvent = bMoving
    End Sub

    Public Function doGetWindowSnapObj(ByVal hwnd As IntPtr) As ezfpWindowSnapParams
        Dim snapObj As ezfpWindowSnapParams
        If windowSnapObjects.TryGetValue(hwnd, snapObj) Then Return snapObj
        Return New ezfpWindowSnapParams
    End Function

    Public Sub doSetWindowSnapObj(ByVal hwnd As IntPtr, ByVal snapObj As ezfpWindowSnapParams)
        windowSnapObjects(hwnd) = snapObj
    End Sub

    Private Function getOpenSnapWindow() As frmSnapWindow
        For Each f As Form In Application.OpenForms
            If TypeOf f Is frmSnapWindow Then Return DirectCast(f, frmSnapWindow)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' While a window is dragged by its title bar, the cursor at the left or right edge of the
    ''' screen offers that half (1, 3) and at the top the whole working area (2); leaving the
    ''' edge withdraws the offer.
    ''' </summary>
    Public Sub doCheckSnapWindow(ByVal frm As Form)
        Try
            If Not formMoveEvent Then Exit Sub
            Dim p As Point = Cursor.Position
            Dim wa As Rectangle = Screen.FromPoint(p).WorkingArea
            Dim cmd As Integer = 0
            If p.X <= wa.Left + 1 Then
                cmd = 1
            ElseIf p.X >= wa.Right - 2 Then
                cmd = 3
            ElseIf p.Y <= wa.Top + 1 Then
                cmd = 2
            End If
            Dim snapObj As ezfpWindowSnapParams = doGetWindowSnapObj(frm.Handle)
            Dim sw As frmSnapWindow = getOpenSnapWindow()
            If cmd <> 0 Then
                If snapObj.snapkey <> cmd OrElse IsNothing(sw) Then
                    If Not IsNothing(sw) Then sw.doUnSnapWindow()
                    Dim snapForm As New frmSnapWindow
                    snapForm.doSnapWindow(cmd, frm)
                End If
            ElseIf snapObj.snapkey <> 0 AndAlso Not IsNothing(sw) Then
                sw.doUnSnapWindow()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mouse up while a snap is offered: the window takes the offered bounds and remembers the
    ''' ones it had, which a later drag gives back.
    ''' </summary>
    Public Sub doSnapMouseUpEvent(ByVal snapObj As ezfpWindowSnapParams, ByVal frm As Form)
        Try
            Dim target As Rectangle = snapObj.snapRect
            Dim restore As Rectangle = snapObj.initRect
            Dim sw As frmSnapWindow = getOpenSnapWindow()
            If Not IsNothing(sw) Then sw.doUnSnapWindow()
            snapObj = doGetWindowSnapObj(frm.Handle)
            snapObj.snapkey = 0
            snapObj.snapRect = restore
            snapObj.isSnapped = True
            doSetWindowSnapObj(frm.Handle, snapObj)
            If target.Width > 0 AndAlso target.Height > 0 Then frm.Bounds = target
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills the working area of the form's screen, or gives back the bounds from before. The
    ''' side and bottom borders are hidden while the form fills the screen.
    ''' </summary>
    Public Sub globalToggleFullScreen(ByVal frm As Form, ByVal forceFullScreen As Boolean)
        Try
            Dim ef As EZFPExtendedForm = TryCast(frm, EZFPExtendedForm)
            If IsNothing(ef) Then Exit Sub
            Dim goFull As Boolean = forceFullScreen OrElse Not ef.AmIMaximized
            If goFull Then
                If Not ef.AmIMaximized Then fullScreenRestoreBounds(frm.Handle) = frm.Bounds
                ef.AmIMaximized = True
                frm.Bounds = Screen.FromControl(frm).WorkingArea
            Else
                ef.AmIMaximized = False
                If fullScreenRestoreBounds.ContainsKey(frm.Handle) Then frm.Bounds = fullScreenRestoreBounds(frm.Handle)
            End If
            For Each name As String In New String() {"pnlLeftBorder", "pnlRightBorder", "pnlBottomBorder"}
                For Each c As Control In frm.Controls.Find(name, False)
                    c.Visible = Not ef.AmIMaximized
                Next
            Next
            For Each c As Control In frm.Controls.Find("pnlTopBorder", False)
                c.Refresh()
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Moves and, where needed, shrinks rect so that it lies inside screen.
    ''' </summary>
    Public Sub ensureFormOnScreen(ByRef rect As Rectangle, ByVal frm As Form, ByVal screen As Rectangle)
        Dim w As Integer = Math.Min(rect.Width, screen.Width)
        Dim h As Integer = Math.Min(rect.Height, screen.Height)
        Dim l As Integer = Math.Max(screen.Left, Math.Min(rect.Left, screen.Right - w))
        Dim t As Integer = Math.Max(screen.Top, Math.Min(rect.Top, screen.Bottom - h))
        rect = New Rectangle(l, t, w, h)
    End Sub

    ''' <summary>
    ''' Switches the main window between a window with borders (its saved bounds) and filling the
    ''' screen without borders; bForceContainer always makes it a window with borders.
    ''' </summary>
    Public Sub doBorderLessContainer(ByVal bForceContainer As Boolean)
        Try
            If bForceContainer OrElse Not hasMainContainer Then
                hasMainContainer = True
                frmMain.AmIMaximized = False
                frmMain.pnlBottomBorder.Visible = True
                frmMain.pnlRightBorder.Visible = True
                frmMain.pnlLeftBorder.Visible = True
                frmMain.initFormProps()
                frmMain.resizeControls()
            Else
                frmMain.saveFormProps()
                hasMainContainer = False
                frmMain.maximizeMe()
            End If
            frmMain.pnlTopBorder.Refresh()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' With bVisibleChanged (the form's VisibleChanged event) a form that comes back is made fully
    ''' opaque again; otherwise the form fades out and is hidden.
    ''' </summary>
    Public Sub doFadeOutForm(ByVal frm As Form, ByVal bVisibleChanged As Boolean)
        Try
            If bVisibleChanged Then
                If frm.Visible AndAlso frm.Opacity < 1 Then frm.Opacity = 1
            Else
                Dim op As Double = frm.Opacity
                While op > 0.1
                    op -= 0.15
                    frm.Opacity = Math.Max(op, 0)
                    frm.Update()
                    Threading.Thread.Sleep(15)
                End While
                frm.Hide()
            End If
        Catch ex As Exception
            If Not bVisibleChanged Then frm.Hide()
        End Try
    End Sub

#End Region

End Module

''' <summary>
''' Types of the main window's hover and drag state fields. Only the start state is named; the
''' code sets and compares the numbers (hover 0 none, 1 close, 2 maximize, 3 minimize, 4 the
''' docked strip's second zone; drag modes 1..9 as in EZFPManagedContainer.mouseEvent).
''' They are Public outside module2 because frmMain exposes fields of these types.
''' </summary>
Public Enum eControlHover
    GotMouse = 0
End Enum
Public Enum eDockedControlHover
    GotMouse = 0
End Enum
Public Enum eMouseEvent
    MouseEnters = 0
End Enum

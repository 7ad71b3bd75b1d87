Imports System.Text
Imports System.Net

Partial Module module2

#Region "HTML globals"

    ''' <summary>
    ''' Content type and extension pairs. doPopulateMimeTypes fills it in one direction at a time.
    ''' </summary>
    Public g_mimeTypes As New Dictionary(Of String, String)

    ''' <summary>
    ''' Major version of the Internet Explorer engine behind the WebBrowser controls. The pages
    ''' test it to pick markup the engine can show.
    ''' </summary>
    Public IEVersion As Integer = getIEEngineVersion()
    ''' <summary>
    ''' IE 8 and below get the plain markup (check boxes instead of the list box plugin, no drag and
    ''' drop, no load-more paging).
    ''' </summary>
    Public oldIEVersion As Integer = 8

    ''' <summary>
    ''' Set before a Navigate and cleared by the browser's DocumentCompleted; the wait loops give up
    ''' after a few seconds.
    ''' </summary>
    Public bWebWait As Boolean

    ''' <summary>
    ''' One-shot messages shown by the next generated page. The element form is "message" &amp;
    ''' UDELIM &amp; "selector".
    ''' </summary>
    Public g_EZFPMessage As String = ""
    Public g_EZFPMessageElement As String = ""

    ''' <summary>
    ''' "name:value" pairs, comma separated (scrollspeed, scrollbarwidth, mousescrollspeed,
    ''' autohide). Empty means the defaults of getDefaultNiceScrollSettings.
    ''' </summary>
    Public EZFP_NICESCROLL_SETTINGS As String = ""
    ''' <summary>
    ''' Zoom percentage of the pages (1 to 200).
    ''' </summary>
    Public EZFP_WEB_ZOOM As Integer = 100

    ' Diagnostic switches.
    Public gEZFP_TestJQErrorEnabled As Boolean
    Public gEZFP_StackOverflowEnabled As Boolean
    Public gEZFP_ForceRefreshEnabled As Boolean
    Public gEZFP_NoZoom As Boolean

    ''' <summary>
    ''' Rows of the video grid as JSON objects, comma separated, written to vidgridsource.json.
    ''' </summary>
    Public videoGridJSONSource As New StringBuilder

    Private Const EZFP_PLUGINS As String = "../plugins/"

#End Region

#Region "Enums"

    ''' <summary>
    ''' Page kind of the new user wizard.
    ''' </summary>
    Public Enum ezFPMediaPageType
        videos = 0
        slideshow = 1
    End Enum

    ''' <summary>
    ''' Events sent by the picture page to doImageMouseOverEvent.
    ''' </summary>
    Public Enum jsEvent
        onTileMouseOut = 0
        onTileMouseOver = 1
        onGalleryTileMouseOut = 2
        onGalleryTileMouseOver = 3
    End Enum

    ''' <summary>
    ''' Values of iVideoPage / iImagePage: 2 is the media page itself.
    ''' </summary>
    Public Enum pageType
        videodetails = 2
        imageSearch = 2
    End Enum

    ''' <summary>
    ''' Argument of doNavigateMediaContent: 0 comes from the video page, 1 from the picture page.
    ''' </summary>
    Public Enum pageContent
        doSearchVideo = 0
        doSearchPicture = 1
    End Enum

    ''' <summary>
    ''' OLECMDEXECOPT values for ExecWB.
    ''' </summary>
    Public Enum execOpt
        OLECMDEXECOPT_DODEFAULT = 0
        OLECMDEXECOPT_PROMPTUSER = 1
        OLECMDEXECOPT_DONTPROMPTUSER = 2
        OLECMDEXECOPT_SHOWHELP = 3
    End Enum

#End Region

#Region "String helpers"

    Public Sub appendToStringBuilder(ByVal addLineFeed As Boolean, ByVal sb As StringBuilder, ByVal text As String)
        If addLineFeed Then
            sb.AppendLine(text)
        Else
            sb.Append(text)
        End If
    End Sub

    ''' <summary>
    ''' Makes text safe inside a JavaScript string literal, single or double quoted: backslashes,
    ''' both quotes and line breaks are escaped.
    ''' </summary>
    Public Function EscapeHTML(ByVal text As String) As String
        If IsNothing(text) Then Return ""
        Return text.Replace("\", "\\").Replace("'", "\'").Replace("""", "\""").Replace(vbCr, "\r").Replace(vbLf, "\n")
    End Function

    ''' <summary>
    ''' Text for a tooltip inside a JSON string: markup other than &lt;br&gt; is dropped, entities
    ''' are decoded and the result escaped for the string literal.
    ''' </summary>
    Public Function EscapeHTMLForTitle(ByVal text As String) As String
        If IsNothing(text) Then Return ""
        Dim s As String = System.Text.RegularExpressions.Regex.Replace(text, "<(?!br\s*/?>)[^>]*>", "", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        s = WebUtility.HtmlDecode(s)
        Return s.Replace("\", "\\").Replace("""", "\""").Replace(vbCr, "").Replace(vbLf, "").Replace(vbTab, " ")
    End Function

    ''' <summary>
    ''' Text for the content of an element: &amp;, &lt;, &gt; and quotes become entities.
    ''' </summary>
    Public Function encodeHTML(ByVal text As String) As String
        If IsNothing(text) Then Return ""
        Return WebUtility.HtmlEncode(text)
    End Function

    ''' <summary>
    ''' For a value="..." attribute.
    ''' </summary>
    Public Function replaceHTMLQuote(ByVal text As String) As String
        If IsNothing(text) Then Return ""
        Return text.Replace("""", "&quot;")
    End Function

    ''' <summary>
    ''' File path as a file URI with a changing query, so the browser loads the file again instead
    ''' of its cached copy. The URI can go straight into a script string.
    ''' </summary>
    Public Function getRandomURI(ByVal path As String) As String
        If IsNothing(path) OrElse path.Trim.Length = 0 Then Return ""
        Dim uri As String = path
        If uri.Contains("?") Then uri = uri.Substring(0, uri.IndexOf("?"))
        If Not (uri.StartsWith("file:", StringComparison.OrdinalIgnoreCase) OrElse uri.Contains("://") OrElse uri.StartsWith("../")) Then
            Try
                uri = New Uri(uri).AbsoluteUri
            Catch ex As Exception
                uri = "file:///" & uri.Replace("\", "/").TrimStart("/"c)
            End Try
        End If
        Return uri & "?" & DateTime.Now.Ticks.ToString
    End Function

    ''' <summary>
    ''' Link that opens outside the page through the form's navigateHyperlink.
    ''' </summary>
    Public Function getNavLink(ByVal url As String, ByVal text As String, ByVal color As String) As String
        Return "<a class='ezfp-navlink' href='' title='" & WebUtility.HtmlEncode(url) & "'" &
            If(IsNothing(color) OrElse color.Trim.Length = 0, "", " style='color:" & color & ";'") &
            " onclick='window.external.navigateHyperlink(""" & WebUtility.HtmlEncode(EscapeHTML(url)) & """); return false;'>" & text & "</a>"
    End Function

    ''' <summary>
    ''' Name (relative to the temp folder) of the JSON file that holds the children of one folder
    ''' node of a settings folder tree; the same path and media type always give the same name.
    ''' </summary>
    Public Function globalGetUniqueJSONurl(ByVal path As String, ByVal mtype As Integer) As String
        Dim key As String = If(path, "").ToLowerInvariant
        Dim hash As String
        Using md5 As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
            hash = BitConverter.ToString(md5.ComputeHash(Encoding.UTF8.GetBytes(key))).Replace("-", "").ToLowerInvariant
        End Using
        Return If(mtype = 0, "vid", "pic") & "foldersource_" & hash & ".json"
    End Function

    Public Function getDefaultNiceScrollSettings() As String
        ' The defaults of the smooth scrolling dialog.
        Return "scrollspeed:80, scrollbarwidth:15, mousescrollspeed:50, autohide:false"
    End Function

    ''' <summary>
    ''' CSS declarations for the page background. With useBackgroundImage the chosen pattern
    ''' (ezfpWebBackground) is used, tiled or stretched as set; otherwise no image.
    ''' </summary>
    Public Function generateBackgroundCSS(ByVal useBackgroundImage As Boolean, ByVal important As Boolean) As String
        Dim imp As String = If(important, " !important", "")
        Dim sb As New StringBuilder
        If useBackgroundImage AndAlso Not IsNothing(g_ezfppagebackground) AndAlso g_ezfppagebackground <> "none" AndAlso g_ezfppagebackground.Length > 0 _
            AndAlso Not IsNothing(ezfpWebBackground) AndAlso ezfpWebBackground.Length > 0 AndAlso IO.File.Exists(ezfpWebBackground) Then
            sb.Append("    background-image: url('" & getRandomURI(ezfpWebBackground) & "')" & imp & "; ")
            sb.Append("    background-repeat: " & If(g_ezfppagebackground_tile, "repeat", "no-repeat") & imp & "; ")
            If g_ezfppagebackground_stretch Then
                sb.Append("    background-size: cover" & imp & "; ")
                sb.Append("    background-attachment: fixed" & imp & "; ")
            End If
        Else
            sb.Append("    background-image: none" & imp & "; ")
        End If
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Sets the top of the dropdown under its menu header; emitted inside ShowMenu where menu,
    ''' position and dd are defined.
    ''' </summary>
    Public Function doAddMenuTopScript() As String
        Return "      try{ dd.style.top = (position.y + menu.offsetHeight) + 'px'; }catch(e){} "
    End Function

    Public Function doAddScrollToTopSpan() As String
        Return "<span id='back_to_top_btn' class='back_to_top glyphicon glyphicon-chevron-up' title='Top' onclick='doEZFPScrollToTop();'></span>"
    End Function

    Public Function isBlankPage(ByVal url As String) As Boolean
        If IsNothing(url) OrElse url.Trim.Length = 0 Then Return True
        Return url.Equals("about:blank", StringComparison.OrdinalIgnoreCase) OrElse url.ToLowerInvariant.Contains("blank.htm")
    End Function

#End Region

#Region "Script bridge"

    ''' <summary>
    ''' Wraps a script so that an error in it stays inside the page. With -testjqerror the error is
    ''' shown.
    ''' </summary>
    Public Function addExecScriptErrorHandling(ByVal script As String) As String
        If gEZFP_TestJQErrorEnabled Then
            Return "try{" & script & vbLf & "}catch(e){alert('script error: ' + e.message);}"
        End If
        Return "try{" & script & vbLf & "}catch(e){}"
    End Function

    ''' <summary>
    ''' Runs a script in the page shown by wb. A browser without a document (not loaded yet, or no
    ''' HTML engine) runs nothing. noErrorHandling sends the script without the try/catch wrapper.
    ''' </summary>
    Public Sub execJSScript(ByVal wb As WebBrowser, ByVal script As String, Optional ByVal noErrorHandling As Boolean = False)
        Try
            If IsNothing(wb) OrElse IsNothing(wb.Document) OrElse IsNothing(script) Then Exit Sub
            wb.Document.Window.DomWindow.execScript(If(noErrorHandling, script, addExecScriptErrorHandling(script)))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the content of the element with the given id. Nothing happens when the page or the
    ''' element is not there.
    ''' </summary>
    Public Sub updateInnerHTML(ByVal wb As WebBrowser, ByVal id As String, ByVal html As String)
        Try
            If IsNothing(wb) OrElse IsNothing(wb.Document) Then Exit Sub
            Dim el As HtmlElement = wb.Document.GetElementById(id)
            If Not IsNothing(el) Then el.InnerHtml = html
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Navigation"

    ''' <summary>
    ''' Shows a page of the video library in the main browser.
    ''' </summary>
    Public Sub wNav(ByVal url As String)
        Try
            frmMain.WebBrowser1.Navigate(url)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Empty page in the page colour, shown while a browser has nothing to show.
    ''' </summary>
    Public Sub doCreateBlankNavPage()
        Try
            QuickWriteFile(LocalAppDataTempFolder & "\blank.htm", "<!DOCTYPE html><html><head><meta http-equiv='X-UA-Compatible' content='IE=edge' /><meta charset='utf-8' /></head><body style='margin:0; background-color:#" & g_programColors.cPageBackcolor & ";'></body></html>", False, False)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub doNavigateBlankPage(ByVal wb As WebBrowser)
        Try
            If Not IO.File.Exists(LocalAppDataTempFolder & "\blank.htm") Then doCreateBlankNavPage()
            wb.Navigate(LocalAppDataTempFolder & "\blank.htm")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens a link or file with the program the system uses for it.
    ''' </summary>
    Public Sub doLaunchHyperlink(ByVal link As String)
        If IsNothing(link) OrElse link.Trim.Length = 0 Then Exit Sub
        Try
            Process.Start(link)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Links clicked in a page (window.external.navigateHyperlink) open outside the program.
    ''' </summary>
    Public Sub doNavigateHyperlink(ByVal link As String)
        doLaunchHyperlink(link)
    End Sub

    ''' <summary>
    ''' Scripts queued while a page was loading run from frmMain's Timer3 once it has loaded.
    ''' </summary>
    Public Sub doRunPageLoadedTasks()
        Try
            If frmMain.execJavascript.Count > 0 Then frmMain.Timer3.Enabled = True
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Display mask"

    Private Class maskState
        Public overlay As PictureBox
        Public hiddenBrowser As WebBrowser
        Public direction As Integer
        Public overlayLeft As Integer
    End Class

    ' Masked panels and how they were masked.
    Private maskedPanels As New Dictionary(Of Control, maskState)

    ''' <summary>
    ''' Covers the browser with a picture of its current page while the next page loads, so the
    ''' half-built page is not seen. With a swipe box the picture is shown in it (direction 0 slides
    ''' it out to the left, 1 to the right, -1 just hides it); without one the browser is hidden and
    ''' the picture becomes the panel background. doUnMaskDisplayForNavigate ends it.
    ''' </summary>
    Public Sub doMaskDisplayForNavigate(ByVal wb As WebBrowser, ByVal pnl As Control, ByVal frm As Form, Optional ByVal swipe As PictureBox = Nothing, Optional ByVal direction As Integer = -1)
        Try
            If IsNothing(wb) OrElse IsNothing(pnl) OrElse maskedPanels.ContainsKey(pnl) Then Exit Sub
            If Not IsNothing(frm) AndAlso (Not frm.Visible OrElse frm.WindowState = FormWindowState.Minimized) Then Exit Sub
            If Not wb.Visible OrElse wb.Width <= 0 OrElse wb.Height <= 0 Then Exit Sub
            ' No page shown yet (always so where the browser has no engine, as under Mono): nothing
            ' to cover, and no DocumentCompleted would take the picture away again.
            If IsNothing(wb.Document) Then Exit Sub

            Dim snap As New Bitmap(wb.Width, wb.Height)
            Using g As Graphics = Graphics.FromImage(snap)
                g.CopyFromScreen(wb.PointToScreen(Point.Empty), Point.Empty, wb.Size)
            End Using

            Dim state As New maskState
            state.direction = direction
            If Not IsNothing(swipe) Then
                swipe.Image = snap
                If swipe.Parent Is wb.Parent Then swipe.Bounds = wb.Bounds
                swipe.Visible = True
                swipe.BringToFront()
                state.overlay = swipe
                state.overlayLeft = swipe.Left
            Else
                pnl.BackgroundImageLayout = ImageLayout.None
                pnl.BackgroundImage = snap
                wb.Visible = False
                state.hiddenBrowser = wb
            End If
            maskedPanels.Add(pnl, state)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Ends the mask of doMaskDisplayForNavigate and shows wb, the browser whose page has loaded
    ''' (the playlist page loads into WebBrowser3 while WebBrowser1 is shown). A panel that is not
    ''' masked only loses a swipe box of frmMain still showing for its media type (0 video, 1 image).
    ''' setFocus gives the browser the focus when its form is active.
    ''' </summary>
    Public Sub doUnMaskDisplayForNavigate(ByVal wb As WebBrowser, ByVal pnl As Control, Optional ByVal mtype As Integer = -1, Optional ByVal forceRedraw As Boolean = False, Optional ByVal setFocus As Boolean = True)
        Try
            If IsNothing(pnl) Then Exit Sub
            If Not IsNothing(wb) Then wb.Visible = True
            Dim state As maskState = Nothing
            If maskedPanels.TryGetValue(pnl, state) Then
                maskedPanels.Remove(pnl)
                If Not IsNothing(state.overlay) Then
                    If state.direction >= 0 AndAlso state.overlay.Width > 0 Then
                        Dim stepX As Integer = CInt(state.overlay.Width / 6) * If(state.direction = 0, -1, 1)
                        For i As Integer = 1 To 6
                            state.overlay.Left += stepX
                            state.overlay.Refresh()
                            Threading.Thread.Sleep(15)
                        Next
                    End If
                    state.overlay.Visible = False
                    If Not IsNothing(state.overlay.Image) Then
                        Dim img As Image = state.overlay.Image
                        state.overlay.Image = Nothing
                        img.Dispose()
                    End If
                    state.overlay.Left = state.overlayLeft
                End If
                If Not IsNothing(state.hiddenBrowser) Then
                    state.hiddenBrowser.Visible = True
                    Dim img As Image = pnl.BackgroundImage
                    pnl.BackgroundImage = Nothing
                    If Not IsNothing(img) Then img.Dispose()
                End If
                If setFocus AndAlso Not IsNothing(wb) AndAlso Not IsNothing(wb.FindForm) AndAlso wb.FindForm Is Form.ActiveForm Then wb.Focus()
            Else
                Dim swipe As PictureBox = Nothing
                Select Case mtype
                    Case 0 : swipe = frmMain.swipeVideoWeb
                    Case 1 : swipe = frmMain.swipeImageWeb
                End Select
                If Not IsNothing(swipe) AndAlso swipe.Visible Then swipe.Visible = False
            End If
            If forceRedraw Then pnl.Refresh()
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Mouse hover focus"

    ''' <summary>
    ''' With "mouse hover focus" on, moving the mouse over the page gives the browser the focus, so
    ''' the wheel scrolls the page under the mouse.
    ''' </summary>
    Public Sub attachWebBrowserMouseOverEvent(ByVal frm As Form, ByVal wb As WebBrowser)
        Try
            If Not My.Settings.EnableMouseHoverFocus Then Exit Sub
            If IsNothing(wb) OrElse IsNothing(wb.Document) Then Exit Sub
            AddHandler wb.Document.MouseOver, Sub(sender As Object, e As HtmlElementEventArgs) htmldocMouseOver(frm, wb)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub htmldocMouseOver(ByVal frm As Form, ByVal wb As WebBrowser)
        Try
            If Not My.Settings.EnableMouseHoverFocus Then Exit Sub
            If IsNothing(frm) OrElse IsNothing(wb) OrElse Not wb.Visible Then Exit Sub
            ' Only while the form is the active window, so another program keeps its focus.
            If Form.ActiveForm Is frm AndAlso Not wb.ContainsFocus Then
                If Not IsNothing(wb.Document) Then
                    wb.Document.Focus()
                Else
                    wb.Focus()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Forms"

    ''' <summary>
    ''' The outermost parent of a control (its form once it is placed on one).
    ''' </summary>
    Public Function UltimateParent(ByVal ctrl As Control) As Control
        Dim c As Control = ctrl
        Do While Not IsNothing(c) AndAlso Not IsNothing(c.Parent)
            c = c.Parent
        Loop
        Return c
    End Function

    ''' <summary>
    ''' Applies the page zoom to every program browser on the form.
    ''' </summary>
    Public Sub setFormWebZoom(ByVal frm As Control)
        If IsNothing(frm) Then Exit Sub
        For Each c As Control In frm.Controls
            If TypeOf c Is EZFP_Webbrowser Then
                DirectCast(c, EZFP_Webbrowser).doSetMyWebZoom()
            ElseIf c.HasChildren Then
                setFormWebZoom(c)
            End If
        Next
    End Sub

    Public Sub update_MultilineText(ByVal param As String, ByVal text As String)
        setConfigValueByParam(param, text, Nothing, False, False)
    End Sub

    ''' <summary>
    ''' Tells the user that the command is locked in this licence.
    ''' </summary>
    Public Sub doMessages()
        frmEZFPMessageBox.showEZFPMsgBox("This feature is not available in the trial version of EazyFlixPix." & vbCrLf & vbCrLf & "Purchase a license to unlock it.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, True)
    End Sub

    ''' <summary>
    ''' Debug lines go to the admin debug window when it is open.
    ''' </summary>
    Public Sub AppendDebugInfo(ByVal text As String)
        Try
            Dim f As frmAdminDebug = TryCast(Application.OpenForms("frmAdminDebug"), frmAdminDebug)
            If Not IsNothing(f) Then f.lstAdminDebug.Items.Add(If(text, "").TrimEnd(ControlChars.Cr, ControlChars.Lf))
        Catch ex As Exception
        End Try
    End Sub

    Public Sub ClearDebugInfo()
        Try
            Dim f As frmAdminDebug = TryCast(Application.OpenForms("frmAdminDebug"), frmAdminDebug)
            If Not IsNothing(f) Then f.lstAdminDebug.Items.Clear()
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Page parts"

    ''' <summary>
    ''' Link colour, and links in descriptions open outside the page through the form's
    ''' navigateHyperlink. Written inside the head, after doGenerateHeaderStyleAndScripts.
    ''' </summary>
    Public Sub doAddHyperlinkHTML(ByVal sb As StringBuilder, ByVal color As String)
        sb.Append("<style type='text/css'>")
        sb.Append(" a.ezfp-navlink, a.ezfp-hyperlink { color:" & color & "; cursor:pointer; text-decoration:none; }")
        sb.Append(" a.ezfp-navlink:hover, a.ezfp-hyperlink:hover { text-decoration:underline; }")
        sb.Append("</style>")
        sb.Append("<script type='text/javascript'>")
        sb.Append("$(document).ready(function(){ ")
        sb.Append("  $('body').on('click', 'a[href^=""http""]', function(e){ ")
        sb.Append("      try{ window.external.navigateHyperlink(this.href); }catch(ex){} ")
        sb.Append("      return false; ")
        sb.Append("  }); ")
        sb.Append("}); ")
        sb.Append("</script>")
    End Sub

    Public Sub doAddMatchHeightJQueryPlugin(ByVal sb As StringBuilder)
        sb.Append("<script type='text/javascript' src='" & EZFP_PLUGINS & "jquery.matchHeight/jquery.matchHeight.js'></script>")
    End Sub

    ''' <summary>
    ''' Head and opening of the list page of frmEZFPProcessFiles and frmMakeVidThumbs: one table row
    ''' per item (number or radio button, thumbnail, name). selectMode wraps the rows in the form of
    ''' the optdata radio buttons.
    ''' </summary>
    Public Sub doAddProcessMediaHTMLTop(ByVal sb As StringBuilder, ByVal selectMode As Boolean)
        sb.Append(doGenerateHeaderStyleAndScripts("", True, 0, False, False, False, "", True, True, "", True, "window", False, 0, False, -1, False, False, False, False, False, False, False, True, False, False, False, False, False, False, False, False))
        sb.Append("<style type='text/css'>")
        sb.Append(" .ezfp-process-table { width:100%; border-collapse:collapse; }")
        sb.Append(" .ezfp-process-table td { padding:4px; vertical-align:middle; }")
        sb.Append(" tr.media-row { border-bottom:1px solid " & ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageBackcolor, Nothing, 20, True)) & "; }")
        sb.Append(" .ezfp-num { display:inline-block; min-width:20px; text-align:right; cursor:default; }")
        sb.Append(" .ezfp-vgen { white-space:nowrap; overflow:hidden; text-overflow:ellipsis; }")
        sb.Append(" img.ezfp-vgenimgp { max-height:48px; max-width:96px; }")
        sb.Append(" .ezfp-noimage { font-size:32px; color:#C7C7C7; }")
        sb.Append(" .spinning { animation: ezfp-spin 1s infinite linear; }")
        sb.Append(" @keyframes ezfp-spin { from { transform: rotate(0deg); } to { transform: rotate(360deg); } }")
        sb.Append("</style>")
        sb.Append("</head><body class='ezfp-body-main'>")
        If selectMode Then sb.Append("<form id='ezfp-process-form'>")
        sb.Append("<table class='ezfp-process-table' border='0' cellpadding='0' cellspacing='0'>")
    End Sub

    Public Sub doAddProcessMediaHTMLBottom(ByVal sb As StringBuilder, ByVal selectMode As Boolean)
        sb.Append("</table>")
        If selectMode Then sb.Append("</form>")
        sb.Append("</body></html>")
    End Sub

    ''' <summary>
    ''' Writes the message page (LocalAppDataTempFolder\filename.htm) with the text in the
    ''' ezfp-msg element, which updateInnerHTML replaces later, and shows it in wb. smallFont
    ''' matches the smaller label of the folder browser.
    ''' </summary>
    Public Sub doGenerateMessageHTML(ByVal wb As WebBrowser, ByVal msg As String, ByVal filename As String, ByVal smallFont As Boolean, ByVal addBootstrap As Boolean)
        Dim sb As New StringBuilder
        sb.Append(doGenerateHeaderStyleAndScripts("", False, 0, False, False, False, " style='height:100%' ", True, True, "", False, "window", False, 0, False, -1, False, False, False, False, False, False, False, addBootstrap, False, addBootstrap, False, False, False, False, False, False))
        sb.Append("<style type='text/css'>")
        sb.Append(" body { margin:0; padding:0; overflow:hidden; background-color:transparent; }")
        sb.Append(" #ezfp-msg { font-family:Arial, sans-serif; font-size:" & If(smallFont, "10pt", "12pt") & "; color:#000000; word-wrap:break-word; }")
        sb.Append("</style>")
        sb.Append("</head><body>")
        sb.Append("<div id='ezfp-msg'>" & msg & "</div>")
        sb.Append("</body></html>")
        Try
            QuickWriteFile(LocalAppDataTempFolder & "\" & filename & ".htm", sb.ToString, False, False)
            wb.Navigate(LocalAppDataTempFolder & "\" & filename & ".htm")
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Page head"

    ''' <summary>
    ''' Opening of every page up to an open HEAD: doctype, html element, meta, title, the plugin
    ''' styles and scripts the page asks for (from the program's plugins folder, ../plugins/...
    ''' relative to the temp folder the pages are written to) and the shared styles and scripts.
    ''' The caller adds its own styles and scripts and closes the head.
    ''' Arguments (from what the pages of each caller use):
    ''' 1 title; 2 themed page (body colours of the colour theme and the user fonts); 5 openpanel
    ''' (video lightbox); 6 isotope; 7 attributes of the html element; 10 extra head markup;
    ''' 11 scrolling page: nicescroll and the back to top button of 12, the scrolling element
    ''' ("window" or an id) that the scroll helpers (isScrolledIntoView, scrollElementIntoView,
    ''' isElementSideInViewport ...) work on; 21 drop overlay of the drag and drop pages; 22 continuous scrolling (load the next
    ''' or previous page at the end of 12); 24 bootstrap and glyphicons styles and the ddslick
    ''' dropdowns; 25 jQuery UI theme (grid headers); 26 bootstrap script (tooltips); 29 lasso
    ''' selection (selectable, ui.selectableScroll); 31 jQuery UI with the header controls
    ''' (switchery, typeahead). The other arguments (3 page, 4, 8, 9, 13 to 20, 23, 27, 28, 30, 32)
    ''' are passed by the callers but no page written by them shows anything they would add, so
    ''' they add nothing.
    ''' </summary>
    Public Function doGenerateHeaderStyleAndScripts(ByVal pageTitle As String, ByVal themedPage As Boolean, ByVal page As Integer, ByVal opt4 As Boolean,
                                                    ByVal addOpenPanel As Boolean, ByVal addIsotope As Boolean, ByVal htmlAttributes As String,
                                                    ByVal opt8 As Boolean, ByVal opt9 As Boolean, ByVal additionalHead As String, ByVal scrollingPage As Boolean,
                                                    Optional ByVal scrollContainer As String = "window", Optional ByVal opt13 As Boolean = False,
                                                    Optional ByVal opt14 As Integer = 0, Optional ByVal opt15 As Boolean = False, Optional ByVal opt16 As Integer = -1,
                                                    Optional ByVal opt17 As Boolean = False, Optional ByVal opt18 As Boolean = False, Optional ByVal opt19 As Boolean = False,
                                                    Optional ByVal opt20 As Boolean = False, Optional ByVal addDropOverlay As Boolean = False, Optional ByVal continuousScroll As Boolean = False,
                                                    Optional ByVal opt23 As Boolean = False, Optional ByVal addBootstrap As Boolean = False, Optional ByVal addJQueryUITheme As Boolean = False,
                                                    Optional ByVal addBootstrapScript As Boolean = False, Optional ByVal opt27 As Boolean = False, Optional ByVal opt28 As Boolean = False,
                                                    Optional ByVal addSelectable As Boolean = False, Optional ByVal opt30 As Boolean = False, Optional ByVal addJQueryUI As Boolean = False,
                                                    Optional ByVal opt32 As Boolean = False) As String
        Dim sb As New StringBuilder
        If IsNothing(scrollContainer) OrElse scrollContainer.Trim.Length = 0 Then scrollContainer = "window"

        sb.AppendLine("<!DOCTYPE html>")
        sb.AppendLine("<html" & If(IsNothing(htmlAttributes) OrElse htmlAttributes.Trim.Length = 0, "", " " & htmlAttributes.Trim) & ">")
        sb.AppendLine("<head>")
        sb.AppendLine("<meta http-equiv='X-UA-Compatible' content='IE=edge' />")
        sb.AppendLine("<meta charset='utf-8' />")
        sb.AppendLine("<title>" & WebUtility.HtmlEncode(If(pageTitle, "")) & "</title>")

        ' styles
        If addBootstrap Then
            sb.AppendLine("<link rel='stylesheet' type='text/css' href='" & EZFP_PLUGINS & "bootstrap/css/bootstrap.min.css' />")
            sb.AppendLine("<link rel='stylesheet' type='text/css' href='" & EZFP_PLUGINS & "glyphicons/css/glyphicons.css' />")
        End If
        If addJQueryUITheme Then sb.AppendLine("<link rel='stylesheet' type='text/css' href='" & EZFP_PLUGINS & "jquery-ui/jquery-ui-1.10.2.custom.min.css' />")
        If addJQueryUI Then sb.AppendLine("<link rel='stylesheet' type='text/css' href='" & EZFP_PLUGINS & "switchery/switchery.min.css' />")
        If addOpenPanel Then sb.AppendLine("<link rel='stylesheet' type='text/css' href='" & EZFP_PLUGINS & "openpanel/openpanel.ezfp.css' />")

        sb.AppendLine("<style type='text/css'>")
        sb.AppendLine(" .hh1, .hh1bold, .hh1cnt { font-family:Arial, Tahoma, sans-serif; font-size:12px; }")
        sb.AppendLine(" .hh2, .hh2bold { font-family:Arial, Tahoma, sans-serif; font-size:14px; }")
        sb.AppendLine(" .hh3 { font-family:Arial, Tahoma, sans-serif; font-size:12px; color:#C00000; }")
        sb.AppendLine(" .hh4 { font-family:Arial, Tahoma, sans-serif; font-size:18px; }")
        sb.AppendLine(" .hh1bold, .hh2bold { font-weight:bold; }")
        sb.AppendLine(" .back_to_top { position:fixed; right:25px; bottom:15px; visibility:hidden; cursor:pointer; z-index:10001; font-size:22px; opacity:0.7; }")
        sb.AppendLine(" .ezfp-info-message { position:fixed; top:10px; left:50%; margin-left:-150px; width:300px; padding:8px; text-align:center; z-index:20001; display:none; border-radius:4px; font-family:Arial, sans-serif; font-size:13px; }")
        sb.AppendLine(" .ezfp-info-element { position:absolute; top:0; left:0; right:0; padding:4px; text-align:center; z-index:20000; font-family:Arial, sans-serif; font-size:12px; color:#ffffff; background-color:rgba(0,0,0,0.75); }")
        sb.AppendLine(" .ezfp-info-element-add { background-color:rgba(0,110,0,0.8); }")
        sb.AppendLine(" .ezfp-info-element-remove { background-color:rgba(150,0,0,0.8); }")
        If themedPage Then
            Dim bg As String = "#" & g_programColors.cPageBackcolor
            Dim fg As String = "#" & g_programColors.cPageFontColor
            sb.AppendLine(" body, body.ezfp-body-main { background-color:" & bg & "; color:" & fg & "; }")
            sb.AppendLine(" body.ezfp-body-main { margin:0; }")
            sb.AppendLine(" .hh1, .hh1bold, .hh1cnt, .hh2, .hh2bold, .hh4 { color:" & fg & "; }")
            sb.AppendLine(" .back_to_top { color:" & fg & "; }")
            sb.AppendLine(" .ezfp-info-message { background-color:#" & g_programColors.cPageHdrBackcolor & "; color:#" & g_programColors.cPageHdrForecolor & "; }")
            Try
                sb.AppendLine(" " & frmSettings.doGetFontCSS())
            Catch ex As Exception
            End Try
        Else
            sb.AppendLine(" .ezfp-info-message { background-color:#333333; color:#ffffff; }")
        End If
        If addDropOverlay Then
            sb.AppendLine(" div.ezfpdropoverlay { display:none; position:fixed; top:0; left:0; width:100%; height:100%; z-index:20002; background:url(../graphics/black75.png); color:#ffffff; }")
            sb.AppendLine(" div.ezfpdropoverlay span { position:absolute; top:50%; left:50%; margin-top:-36px; margin-left:-36px; }")
        End If
        sb.AppendLine("</style>")

        ' scripts
        sb.AppendLine("<script type='text/javascript' src='" & EZFP_PLUGINS & "jquery/jquery-1.11.1.min.js'></script>")
        If addJQueryUI Then sb.AppendLine("<script type='text/javascript' src='" & EZFP_PLUGINS & "jquery-ui/jquery-ui-1.10.2.custom.min.js'></script>")
        If addBootstrap Then sb.AppendLine("<script type='text/javascript' src='" & EZFP_PLUGINS & "ddslick/jquery.ddslick.min.js'></script>")
        If addBootstrapScript Then sb.AppendLine("<script type='text/javascript' src='" & EZFP_PLUGINS & "bootstrap/js/bootstrap.min.js'></script>")
        If scrollingPage Then sb.AppendLine("<script type='text/javascript' src='" & EZFP_PLUGINS & "nicescroll/jquery.nicescroll.min.js'></script>")
        If addIsotope Then sb.AppendLine("<script type='text/javascript' src='" & EZFP_PLUGINS & "isotope/jquery.isotope.min.js'></script>")
        If addOpenPanel Then sb.AppendLine("<script type='text/javascript' src='" & EZFP_PLUGINS & "openpanel/openpanel.js'></script>")
        If addSelectable Then sb.AppendLine("<script type='text/javascript' src='" & EZFP_PLUGINS & "jquery-ui/ui.selectableScroll.js'></script>")
        If addJQueryUI Then
            sb.AppendLine("<script type='text/javascript' src='" & EZFP_PLUGINS & "switchery/switchery.min.js'></script>")
            sb.AppendLine("<script type='text/javascript' src='" & EZFP_PLUGINS & "typeahead/bootstrap3-typeahead.ezfp.js'></script>")
        End If
        If Not IsNothing(additionalHead) AndAlso additionalHead.Length > 0 Then sb.AppendLine(additionalHead)

        sb.AppendLine("<script type='text/javascript'>")
        addSharedScript(sb)
        addScrollScript(sb, scrollContainer, scrollingPage, continuousScroll)
        sb.AppendLine("</script>")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Info messages (showEZFPInfoMessage*) and the text helpers every page can be sent.
    ''' </summary>
    Private Sub addSharedScript(ByVal sb As StringBuilder)
        sb.AppendLine("var ezfp_info_tmr; ")
        sb.AppendLine("function showEZFPInfoMessage(msg){ ")
        sb.AppendLine("  var m = $('#ezfp-info-message'); ")
        sb.AppendLine("  if(m.length == 0){ m = $(""<div id='ezfp-info-message' class='ezfp-info-message'></div>"").appendTo('body'); } ")
        sb.AppendLine("  try{ clearTimeout(ezfp_info_tmr); }catch(e){} ")
        sb.AppendLine("  m.stop(true, true).html(msg).fadeIn(200); ")
        sb.AppendLine("  ezfp_info_tmr = setTimeout(function(){ m.fadeOut(400); }, 3000); ")
        sb.AppendLine("} ")
        sb.AppendLine("function ezfpInfoElement(msg, ele, cls){ ")
        sb.AppendLine("  var p = $(ele); ")
        sb.AppendLine("  if(p.length == 0){ showEZFPInfoMessage(msg); return; } ")
        sb.AppendLine("  if(p.css('position') == 'static'){ p.css('position', 'relative'); } ")
        sb.AppendLine("  p.find('.ezfp-info-element').remove(); ")
        sb.AppendLine("  var m = $(""<div class='ezfp-info-element""+ cls + ""'></div>"").html(msg).appendTo(p); ")
        sb.AppendLine("  p.css('visibility', 'visible'); ")
        sb.AppendLine("  setTimeout(function(){ m.fadeOut(400, function(){ m.remove(); }); }, 2000); ")
        sb.AppendLine("} ")
        sb.AppendLine("function showEZFPInfoMessageElement(msg, ele){ ezfpInfoElement(msg, ele, ''); } ")
        sb.AppendLine("function showEZFPInfoMessageElementAdd(msg, ele){ ezfpInfoElement(msg, ele, ' ezfp-info-element-add'); } ")
        sb.AppendLine("function showEZFPInfoMessageElementRemove(msg, ele){ ezfpInfoElement(msg, ele, ' ezfp-info-element-remove'); } ")
        ' Caret position of a text input (used by the host's cut/copy/paste menu).
        sb.AppendLine("function getInputSelection(el){ ")
        sb.AppendLine("  var start = 0, end = 0; ")
        sb.AppendLine("  try{ ")
        sb.AppendLine("    if(typeof el.selectionStart == 'number' && typeof el.selectionEnd == 'number'){ start = el.selectionStart; end = el.selectionEnd; } ")
        sb.AppendLine("    else if(document.selection){ ")
        sb.AppendLine("      var range = document.selection.createRange(); ")
        sb.AppendLine("      if(range && range.parentElement() == el){ ")
        sb.AppendLine("        var len = el.value.length; var textInputRange = el.createTextRange(); textInputRange.moveToBookmark(range.getBookmark()); ")
        sb.AppendLine("        var endRange = el.createTextRange(); endRange.collapse(false); ")
        sb.AppendLine("        if(textInputRange.compareEndPoints('StartToEnd', endRange) > -1){ start = end = len; } ")
        sb.AppendLine("        else { start = -textInputRange.moveStart('character', -len); ")
        sb.AppendLine("          if(textInputRange.compareEndPoints('EndToEnd', endRange) > -1){ end = len; } else { end = -textInputRange.moveEnd('character', -len); } } ")
        sb.AppendLine("      } ")
        sb.AppendLine("    } ")
        sb.AppendLine("  }catch(e){} ")
        sb.AppendLine("  return { start: start, end: end }; ")
        sb.AppendLine("} ")
        ' Fades a css colour property of an element from one hex colour (without #) to another.
        sb.AppendLine("function colorFade(id, prop, from, to, steps, delay){ ")
        sb.AppendLine("  var el = document.getElementById(id); if(!el){ return; } ")
        sb.AppendLine("  var f = [parseInt(from.substr(0,2),16), parseInt(from.substr(2,2),16), parseInt(from.substr(4,2),16)]; ")
        sb.AppendLine("  var t = [parseInt(to.substr(0,2),16), parseInt(to.substr(2,2),16), parseInt(to.substr(4,2),16)]; ")
        sb.AppendLine("  var i = 0; ")
        sb.AppendLine("  var tmr = setInterval(function(){ ")
        sb.AppendLine("    i++; ")
        sb.AppendLine("    var c = []; for(var k = 0; k < 3; k++){ c[k] = Math.round(f[k] + (t[k] - f[k]) * i / steps); } ")
        sb.AppendLine("    $(el).css(prop, 'rgb(' + c[0] + ',' + c[1] + ',' + c[2] + ')'); ")
        sb.AppendLine("    if(i >= steps){ clearInterval(tmr); } ")
        sb.AppendLine("  }, delay); ")
        sb.AppendLine("} ")
    End Sub

    ''' <summary>
    ''' Viewport and scroll helpers, all working on the scrolling element (window or an id). A
    ''' scrolling page also gets the back to top button and, with continuousScroll, the loading of
    ''' the next or previous page at the ends.
    ''' </summary>
    Private Sub addScrollScript(ByVal sb As StringBuilder, ByVal scrollContainer As String, ByVal scrollingPage As Boolean, ByVal continuousScroll As Boolean)
        sb.AppendLine("var ezfp_scroll_container = '" & EscapeHTML(scrollContainer) & "'; ")
        sb.AppendLine("function ezfpScrollIsWindow(){ return ezfp_scroll_container == 'window' || document.getElementById(ezfp_scroll_container) == null; } ")
        sb.AppendLine("function ezfpScrollElement(){ return ezfpScrollIsWindow() ? $(window) : $('#' + ezfp_scroll_container); } ")
        sb.AppendLine("function ezfpViewRect(){ ")
        sb.AppendLine("  var w = window.innerWidth || document.documentElement.clientWidth; ")
        sb.AppendLine("  var h = window.innerHeight || document.documentElement.clientHeight; ")
        sb.AppendLine("  if(ezfpScrollIsWindow()){ return { top: 0, left: 0, bottom: h, right: w }; } ")
        sb.AppendLine("  var r = document.getElementById(ezfp_scroll_container).getBoundingClientRect(); ")
        sb.AppendLine("  return { top: Math.max(r.top, 0), left: Math.max(r.left, 0), bottom: Math.min(r.bottom, h), right: Math.min(r.right, w) }; ")
        sb.AppendLine("} ")
        sb.AppendLine("function ezfpElement(el){ if(el && el.jquery){ return el[0]; } if(typeof el == 'string'){ return $(el)[0]; } return el; } ")
        ' whole element visible
        sb.AppendLine("function isElementInViewport(el){ ")
        sb.AppendLine("  el = ezfpElement(el); if(!el){ return false; } ")
        sb.AppendLine("  var r = el.getBoundingClientRect(); var v = ezfpViewRect(); ")
        sb.AppendLine("  return r.top >= v.top && r.left >= v.left && r.bottom <= v.bottom && r.right <= v.right; ")
        sb.AppendLine("} ")
        sb.AppendLine("function isScrolledIntoView(el){ return isElementInViewport(el); } ")
        ' any part visible, counting a margin of offset pixels around the view
        sb.AppendLine("function isPartialElementInViewport(el, offset){ ")
        sb.AppendLine("  el = ezfpElement(el); if(!el){ return false; } offset = offset || 0; ")
        sb.AppendLine("  var r = el.getBoundingClientRect(); var v = ezfpViewRect(); ")
        sb.AppendLine("  return r.bottom >= v.top - offset && r.top <= v.bottom + offset && r.right >= v.left - offset && r.left <= v.right + offset; ")
        sb.AppendLine("} ")
        ' side 1 top, 2 left, 3 bottom, 4 right of el inside the element containerId (and inside the view with checkView)
        sb.AppendLine("function isElementSideInViewport(el, side, containerId, checkView){ ")
        sb.AppendLine("  el = ezfpElement(el); if(!el){ return true; } ")
        sb.AppendLine("  var r = el.getBoundingClientRect(); ")
        sb.AppendLine("  var c = document.getElementById(containerId); ")
        sb.AppendLine("  var rects = []; ")
        sb.AppendLine("  if(c){ rects.push(c.getBoundingClientRect()); } ")
        sb.AppendLine("  if(checkView || !c){ rects.push(ezfpViewRect()); } ")
        sb.AppendLine("  for(var i = 0; i < rects.length; i++){ ")
        sb.AppendLine("    var v = rects[i]; ")
        sb.AppendLine("    switch(side){ ")
        sb.AppendLine("      case 1: if(r.top < v.top){ return false; } break; ")
        sb.AppendLine("      case 2: if(r.left < v.left){ return false; } break; ")
        sb.AppendLine("      case 3: if(r.bottom > v.bottom){ return false; } break; ")
        sb.AppendLine("      case 4: if(r.right > v.right){ return false; } break; ")
        sb.AppendLine("    } ")
        sb.AppendLine("  } ")
        sb.AppendLine("  return true; ")
        sb.AppendLine("} ")
        ' scrolls so that the element sits offset pixels below the top of the view
        sb.AppendLine("function ezfpScrollTo(selector, offset, duration){ ")
        sb.AppendLine("  var t = $(selector); if(t.length == 0){ return; } ")
        sb.AppendLine("  var pos; ")
        sb.AppendLine("  if(ezfpScrollIsWindow()){ pos = t.offset().top - offset; $('html, body').stop(true).animate({ scrollTop: Math.max(pos, 0) }, duration); } ")
        sb.AppendLine("  else { var c = ezfpScrollElement(); pos = t.offset().top - c.offset().top + c.scrollTop() - offset; c.stop(true).animate({ scrollTop: Math.max(pos, 0) }, duration); } ")
        sb.AppendLine("} ")
        sb.AppendLine("function scrollElementIntoView(selector, offset){ ezfpScrollTo(selector, offset, 300); } ")
        sb.AppendLine("function scrollElementIntoViewFast(selector, offset){ ezfpScrollTo(selector, offset, 0); } ")
        sb.AppendLine("function doEZFPScrollToTop(){ ")
        sb.AppendLine("  if(ezfpScrollIsWindow()){ $('html, body').stop(true).animate({ scrollTop: 0 }, 300); } else { ezfpScrollElement().stop(true).animate({ scrollTop: 0 }, 300); } ")
        sb.AppendLine("} ")
        sb.AppendLine("function doEZFPScrollToBottom(){ ")
        sb.AppendLine("  if(ezfpScrollIsWindow()){ $('html, body').stop(true).animate({ scrollTop: $(document).height() }, 300); } ")
        sb.AppendLine("  else { var c = ezfpScrollElement(); c.stop(true).animate({ scrollTop: c[0].scrollHeight }, 300); } ")
        sb.AppendLine("} ")
        If Not scrollingPage Then Exit Sub
        sb.AppendLine("$(document).ready(function(){ ")
        sb.AppendLine("  ezfpScrollElement().scroll(function(){ ")
        sb.AppendLine("    var el = ezfpScrollElement(); var top = el.scrollTop(); ")
        sb.AppendLine("    $('#back_to_top_btn').css('visibility', (top > 100 && $('#maincontainer').is(':visible')) ? 'visible' : 'hidden'); ")
        If continuousScroll Then
            ' At the end of the scrolling element the next page is loaded (the previous one at the
            ' top when the page has the top loader); the host sets ezfp_loadingmore back to 0.
            sb.AppendLine("    if(typeof ezfp_allow_more_media_content == 'undefined' || ezfp_allow_more_media_content != 1){ return; } ")
            sb.AppendLine("    if(typeof ezfp_loadingmore != 'undefined' && ezfp_loadingmore != 0){ return; } ")
            sb.AppendLine("    var full = ezfpScrollIsWindow() ? $(document).height() : el[0].scrollHeight; ")
            sb.AppendLine("    if(top + el.innerHeight() >= full - 20){ ")
            sb.AppendLine("      if(typeof ezfp_next_page != 'undefined' && ezfp_next_page > 0){ ezfp_loadingmore = 1; try{ doShowEZFPLoadingIcon(); }catch(e){} doShowEZFPLoading(1, ezfp_next_page); } ")
            sb.AppendLine("    } else if(top == 0 && $('#navtopcontrols').length > 0){ ")
            sb.AppendLine("      if(typeof ezfp_prev_page != 'undefined' && ezfp_prev_page > 0){ ezfp_loadingmore = 1; $('#navtopcontrols').show(); try{ doShowEZFPLoadingIcon(); }catch(e){} doShowEZFPLoading(2, ezfp_prev_page); } ")
            sb.AppendLine("    } ")
        End If
        sb.AppendLine("  }); ")
        sb.AppendLine("}); ")
    End Sub

#End Region

#Region "IE version"

    ''' <summary>
    ''' The installed Internet Explorer (svcVersion from IE 10, Version before). Without an
    ''' installed IE the pages are written for the current engine, the one their
    ''' X-UA-Compatible IE=edge asks for.
    ''' </summary>
    Private Function getIEEngineVersion() As Integer
        Try
            Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Internet Explorer")
                If Not IsNothing(key) Then
                    For Each valueName As String In {"svcVersion", "Version"}
                        Dim v As String = CStr(key.GetValue(valueName, ""))
                        If Not IsNothing(v) AndAlso v.Length > 0 Then
                            Dim major As Integer
                            If Integer.TryParse(v.Split("."c)(0), major) AndAlso major > 0 Then Return major
                        End If
                    Next
                End If
            End Using
        Catch ex As Exception
        End Try
        Return 11
    End Function

#End Region

End Module

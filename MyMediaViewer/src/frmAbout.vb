''' <summary>
''' Builds an About page as HTML, saves it to a temp file and shows it in an embedded WebBrowser,
''' with every link click routed back into this form. On load the form sets itself as the browser's
''' script object, and the class is COM-visible, so page onclick handlers can call
''' window.external.doHelpNav. doHelpNav then opens the buy page for "BUY" or hands any other string
''' to doLaunchHyperlink. The Navigating handler cancels any URL lacking "about.htm", which leaves
''' doHelpNav as the route for links out of the page. Loading passes False to
''' doToggleTopMostV3Player and doClose passes True before hiding the form, so those two calls act
''' as a pair.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
<System.Security.Permissions.PermissionSet(System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
Public Class frmAbout

    Private Sub frmAbout_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
    End Sub

    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Set before showAboutInfo navigates, so that when the page runs, window.external resolves
        ' to this form and each link's onclick reaches its public subs.
        Me.WebBrowser1.ObjectForScripting = Me 'so we can call this form's subs from inside the browser (javascript)
        Me.recolorMe()
        ' doClose sends True again, reversing this while the About form is dismissed.
        doToggleTopMostV3Player(False)

        showAboutInfo()
    End Sub

    ''' <summary>
    ''' Rebuilds the whole page on each call. It appends the head from
    ''' doGenerateHeaderStyleAndScripts, local styles, the version and license rows, fixed contact
    ''' links and third-party credits, plus an FFmpeg entry if present. It then writes the text to
    ''' about.htm in the temp folder and navigates there. The page is read from disk, so the write
    ''' must come before Navigate.
    ''' </summary>
    Private Sub showAboutInfo()
        Dim content As New System.Text.StringBuilder
        ' Separator appended after each row label, e.g. "License" & fld gives "License:".
        Dim fld As String = ":"

        ' Supplies the opening of the document and its head but leaves the head open; the local
        ' style block is appended next and </HEAD> is closed after it, so these appends must stay
        ' in this order.
        content.Append(doGenerateHeaderStyleAndScripts("", False, 0, False, False, False, " style='height:100%' ", True, True, "", False, "window", False, 0, False, -1, False, False, False, False, False, False, False, False, False, False, False, False, False, False, False, False))
        content.Append("<style type='text/css'>")
        content.Append(".about-font{color:#727071; font:10px Tahoma, Calibri, Verdana, Geneva, sans-serif;}")
        content.Append(".about-font-body{padding-left:15px; margin-left:3px; color:#727071; font:10px Tahoma, Calibri, Verdana, Geneva, sans-serif;}")
        content.Append("</style>")
        content.Append("</HEAD><BODY style='padding:0; height:96%; background-color:#ffffff; color:#000000;'>")
        content.Append("<div style='min-height:100%;'>")

        'intro
        content.Append("<center><img src='../graphics/eazyflixpix_logo.png'><br>")
        content.Append("<span style='color:#727071; font: 12px Tahoma, Calibri, Verdana, Geneva, sans-serif;'>" & EZFP_VERSION)
        content.Append("<br>Copyright © 2013-2018 MediaVendor</span></center><hr style='width:97%;'>")

        'info boxes at top
        content.Append("<span style='display:" & IIf(IEVersion > 7, "inline-block", "block") & "; margin-left:5px;'>")
        ' The span opened just before this uses inline-block only when IEVersion is above 7; at 7
        ' or below it falls back to block, e.g. IEVersion 7 gives display:block.
        content.Append("<table border='0' width='100%'>")

        Dim lic As String
        Dim exp As Date
        ' Trial builds show fixed trial text and a purchase link whose onclick passes the literal
        ' BUY, which doHelpNav matches before treating anything as a URL.
        If IsTrialVersion Then
            content.Append("<tr><td width='30%'><span class='about-font'><b>License" & fld & "</b></span></td><td><span class='about-font'>" & TrialLicenseText & " (<a href='' onclick='window.external.doHelpNav(" & Chr(34) & "BUY" & Chr(34) & ")'>purchase</a>)</span></td></tr>")
        Else
            ' lic is reset to empty and passed, with exp, to vGOszVx1QbMlkpfUGB8F;
            ' doGetLicenseText then receives both and its result replaces lic as the text shown in
            ' the row.
            lic = "" : vGOszVx1QbMlkpfUGB8F(lic, exp) : lic = doGetLicenseText(lic, exp)
            content.Append("<tr><td width='30%'><span class='about-font'><b>License" & fld & "</b></span></td><td><span class='about-font'>" & lic & "</span></td></tr>")
        End If

        ' Each link here and below follows one pattern: an empty href and an onclick that passes
        ' the target string, wrapped in Chr(34) quotes, to doHelpNav in this form.
        content.Append("<tr><td width='30%'><span class='about-font'><b>Website" & fld & "</b></span></td><td><span class='about-font'><a href='' onclick='window.external.doHelpNav(" & Chr(34) & "https://www.mediavendor.example" & Chr(34) & ")'>www.mediavendor.example</a></span></td></tr>")
        content.Append("<tr><td width='30%'><span class='about-font'><b>Forums" & fld & "</b></span></td><td><span class='about-font'><a href='' onclick='window.external.doHelpNav(" & Chr(34) & "https://www.mediavendor.example/forums/" & Chr(34) & ")'>www.mediavendor.example/forums/</a></span></td></tr>")
        content.Append("<tr><td width='30%'><span class='about-font'><b>Email" & fld & "</b></span></td><td><span class='about-font'><a href='' onclick='window.external.doHelpNav(" & Chr(34) & "mailto:info@mediavendor.example" & Chr(34) & ")'>info@mediavendor.example</a></span></td></tr>")
        content.Append("</table>")
        content.Append("</span>")

        content.Append("<br><br>")

        'SPECIAL THANKS:
        content.Append("<span style='display:inline-block; *display:inline; *zoom:1; padding-bottom:5px; padding-left:5px; margin-left:3px; color:#727071; font:10px Tahoma, Calibri, Verdana, Geneva, sans-serif;'><b>Additional components and plugins" & fld & "</b></span>")
        ' Each credit is a bold name line followed by attribution and license lines, with a bare
        ' <br> between entries; new entries should reuse the about-font-body spans so the indent
        ' stays aligned.
        content.Append("<br><span class='about-font-body'><b>TMDb</b></span>")
        content.Append("<br><span class='about-font-body'>This product uses the TMDb API but is not endorsed or certified by TMDb.</span>")
        content.Append("<br><span class='about-font-body'><a href='' title='https://www.themoviedb.org/' onclick='window.external.doHelpNav(" & Chr(34) & "https://www.themoviedb.org/" & Chr(34) & ")'>www.themoviedb.org</a></span>")

        content.Append("<br>")

        content.Append("<br><span class='about-font-body'><b>Isotope v1.5.25 Plugin</b></span>")
        content.Append("<br><span class='about-font-body'>Copyright © 2018 - David DeSandro / Metafizzy (<a href='' title='http://isotope.metafizzy.co' onclick='window.external.doHelpNav(" & Chr(34) & "http://isotope.metafizzy.co" & Chr(34) & ")'>isotope.metafizzy.co</a>)</span>")

        content.Append("<br>")

        content.Append("<br><span class='about-font-body'><b>Icons designed by Freepik</b></span>")
        content.Append("<br><span class='about-font-body'><a href='' title='http://www.flaticon.com/packs/material-design' onclick='window.external.doHelpNav(" & Chr(34) & "http://www.flaticon.com/packs/material-design" & Chr(34) & ")'>http://www.flaticon.com/packs/material-design</a></span>")
        content.Append("<br><span class='about-font-body'>Licensed under <a href='' title='http://creativecommons.org/licenses/by/3.0/' onclick='window.external.doHelpNav(" & Chr(34) & "http://creativecommons.org/licenses/by/3.0/" & Chr(34) & ")'>The Creative Commons Attribution 3.0 License </a></span>")

        content.Append("<br>")

        content.Append("<br><span class='about-font-body'><b>Glyphicons</b></span>")
        content.Append("<br><span class='about-font-body'>Copyright © 2010 - 2018 Jan Kovarik <a href='' title='http://glyphicons.com/' onclick='window.external.doHelpNav(" & Chr(34) & "http://glyphicons.com/" & Chr(34) & ")'>Glyphicons</a></span>")
        content.Append("<br><span class='about-font-body'>License <a href='' title='https://glyphicons.com/license/' onclick='window.external.doHelpNav(" & Chr(34) & "https://glyphicons.com/license/" & Chr(34) & ")'>https://glyphicons.com/license/</a></span>")

        content.Append("<br>")

        content.Append("<br><span class='about-font-body'><b>MediaInfo</b></span>")
        content.Append("<br><span class='about-font-body'>Copyright © 2002-2018 <a href='' title='http://mediaarea.net/us/MediaInfo/License' onclick='window.external.doHelpNav(" & Chr(34) & "http://mediaarea.net/us/MediaInfo/License" & Chr(34) & ")'>MediaArea.net SARL.</a> All rights reserved</span>")

        content.Append("<br>")

        content.Append("<br><span class='about-font-body'><b>ColorPicker</b></span>")
        content.Append("<br><span class='about-font-body'>Copyright © 2018 - Martijn W. van der Lee (<a href='' title='https://github.com/vanderlee/colorpicker' onclick='window.external.doHelpNav(" & Chr(34) & "https://github.com/vanderlee/colorpicker" & Chr(34) & ")'>github.com/vanderlee</a>)</span>")
        content.Append("<br><span class='about-font-body'>Licensed under <a href='' title='http://opensource.org/licenses/MIT' onclick='window.external.doHelpNav(" & Chr(34) & "http://opensource.org/licenses/MIT" & Chr(34) & ")'>The MIT License (MIT)</a></span>")

        content.Append("<br>")

        content.Append("<br><span class='about-font-body'><b>Colorbox</b></span>")
        content.Append("<br><span class='about-font-body'>Copyright © 2018 - Jack Moore (<a href='' title='http://www.jacklmoore.com/colorbox/' onclick='window.external.doHelpNav(" & Chr(34) & "http://www.jacklmoore.com/colorbox/" & Chr(34) & ")'>jacklmoore.com/colorbox</a>)</span>")
        content.Append("<br><span class='about-font-body'>Licensed under <a href='' title='http://opensource.org/licenses/mit-license.php' onclick='window.external.doHelpNav(" & Chr(34) & "http://opensource.org/licenses/mit-license.php" & Chr(34) & ")'>The MIT License (MIT)</a></span>")

        content.Append("<br>")

        content.Append("<br><span class='about-font-body'><b>Fancytree</b></span>")
        content.Append("<br><span class='about-font-body'>Copyright © 2018 - Martin Wendt (<a href='' title='https://github.com/mar10/fancytree/' onclick='window.external.doHelpNav(" & Chr(34) & "https://github.com/mar10/fancytree/" & Chr(34) & ")'>fancytree on Github</a>)</span>")
        content.Append("<br><span class='about-font-body'>Licensed under <a href='' title='http://opensource.org/licenses/mit-license.php' onclick='window.external.doHelpNav(" & Chr(34) & "http://opensource.org/licenses/mit-license.php" & Chr(34) & ")'>The MIT License (MIT)</a></span>")

        content.Append("<br>")

        content.Append("<br><span class='about-font-body'><b>Slickgrid</b></span>")
        content.Append("<br><span class='about-font-body'>Copyright © 2018 - Michael Leibman (<a href='' title='https://github.com/mleibman/SlickGrid' onclick='window.external.doHelpNav(" & Chr(34) & "https://github.com/mleibman/SlickGrid" & Chr(34) & ")'>slickgrid on Github</a>)</span>")
        content.Append("<br><span class='about-font-body'>Licensed under <a href='' title='http://opensource.org/licenses/mit-license.php' onclick='window.external.doHelpNav(" & Chr(34) & "http://opensource.org/licenses/mit-license.php" & Chr(34) & ")'>The MIT License (MIT)</a></span>")

        content.Append("<br>")

        content.Append("<br><span class='about-font-body'><b>OpenPanel</b></span>")
        content.Append("<br><span class='about-font-body'>Copyright © 2018 - SONHLAB (<a href='' title='http://sonhlab.com/' onclick='window.external.doHelpNav(" & Chr(34) & "http://sonhlab.com/" & Chr(34) & ")'>sonhlab.com/</a>)</span>")

        content.Append("<br>")

        content.Append("<br><span class='about-font-body'><b>Switchery</b></span>")
        content.Append("<br><span class='about-font-body'>Copyright © 2013-2018 - Alexander Petkov (<a href='' title='https://github.com/abpetkov/switchery' onclick='window.external.doHelpNav(" & Chr(34) & "https://github.com/abpetkov/switchery" & Chr(34) & ")'>switchery on Github</a>)</span>")
        content.Append("<br><span class='about-font-body'>Licensed under <a href='' title='http://opensource.org/licenses/mit-license.php' onclick='window.external.doHelpNav(" & Chr(34) & "http://opensource.org/licenses/mit-license.php" & Chr(34) & ")'>The MIT License (MIT)</a></span>")

        content.Append("<br>")

        content.Append("<br><span class='about-font-body'><b>Bootstrap-Select</b></span>")
        content.Append("<br><span class='about-font-body'>Copyright © 2013-2018 - Bootstrap-Select (<a href='' title='https://github.com/silviomoreto/bootstrap-select' onclick='window.external.doHelpNav(" & Chr(34) & "https://github.com/silviomoreto/bootstrap-select" & Chr(34) & ")'>bootstrap-select on Github</a>)</span>")
        content.Append("<br><span class='about-font-body'>Licensed under <a href='' title='https://github.com/silviomoreto/bootstrap-select/blob/master/LICENSE' onclick='window.external.doHelpNav(" & Chr(34) & "https://github.com/silviomoreto/bootstrap-select/blob/master/LICENSE" & Chr(34) & ")'>The MIT License (MIT)</a></span>")

        ' Added only when the FFmpeg README exists under the local app data plugins folder, so
        ' installs without that file show no FFmpeg entry.
        If IO.File.Exists(LocalAppDataFolder & "\plugins\ffmpeg\README.txt") = True Then
            content.Append("<br>")

            content.Append("<br><span class='about-font-body'><b>FFMPEG</b></span>")
            content.Append("<br><span class='about-font-body'>Zeranoe FFMPEG Build 3.2.2 (<a href='' title='https://ffmpeg.zeranoe.com/builds/' onclick='window.external.doHelpNav(" & Chr(34) & "https://ffmpeg.zeranoe.com/builds/" & Chr(34) & ")'>https://ffmpeg.zeranoe.com/builds/</a>)</span>")
            ' The local file path goes through EscapeHTML before it is placed inside the onclick
            ' attribute; doHelpNav later passes it to doLaunchHyperlink like any web address.
            content.Append("<br><span class='about-font-body'><a href='' onclick='window.external.doHelpNav(" & Chr(34) & EscapeHTML(LocalAppDataFolder & "\plugins\ffmpeg\README.txt") & Chr(34) & ")'>README.txt</a></span>")
        End If
        content.Append("</div>")

        content.Append("<br>") 'some space at the end of the webpage preventing the scrollbar from reaching the bottom immediately
        content.Append("</body></html>")
        ' Written on every call, so doRefresh reflects the current license and plugin state.
        QuickWriteFile(LocalAppDataTempFolder & "\about.htm", content.ToString, False, False)

        ' This URL contains about.htm, so the Navigating handler lets it through.
        WebBrowser1.Navigate(LocalAppDataTempFolder & "\about.htm")
    End Sub

    ''' <summary>
    ''' Hides the form rather than disposing it, after passing True to doToggleTopMostV3Player, the
    ''' reverse of the False sent at load.
    ''' </summary>
    Sub doClose()
        doToggleTopMostV3Player(True)
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Public like doClose and doHelpNav, so the page's script object exposes it too; it
    ''' regenerates the file and reloads the page.
    ''' </summary>
    Sub doRefresh()
        showAboutInfo()
    End Sub
    ''' <summary>
    ''' Called from page script for every link. The string is matched exactly: "BUY" opens the
    ''' purchase page, and anything else goes unchanged to doLaunchHyperlink, whether it is a web
    ''' address, a mailto string or a local file path.
    ''' </summary>
    Sub doHelpNav(ByVal link As String)
        'this sub gets called from inside the webpage. link can be anything:
        Select Case link
            Case "BUY" : doShowEZFPBuyWebpage()
            Case Else : doLaunchHyperlink(link)
        End Select
    End Sub

    Private Sub cbClose_Click(sender As Object, e As EventArgs) Handles cbClose.Click
        doClose()
    End Sub

    Private Sub WebBrowser1_Navigating(sender As Object, e As WebBrowserNavigatingEventArgs) Handles WebBrowser1.Navigating
        ' Any URL not containing about.htm is cancelled, so the browser never leaves the generated
        ' page on its own; about:blank, for example, is stopped here, while the temp about.htm
        ' loads normally.
        If e.Url.ToString.Contains("about.htm") = False Then
            e.Cancel = True
        End If 'as far as I can tell, commit menus pass in about:blank, which calls the load event. just suppress the context menu
    End Sub

    Private Sub frmAbout_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Runs on every visibility change, both when the form is shown and when it is hidden.
        doFadeOutForm(Me, True)
    End Sub

    Private Sub pnlFill_Paint(sender As Object, e As PaintEventArgs) Handles pnlFill.Paint
        Dim borderColor As Color = ColorTranslator.FromHtml("#DDDDDD")
        ' DrawBorder takes the left, top, right and bottom edges in that order; only the bottom
        ' gets a 1-pixel solid #DDDDDD line, and the other three have width 0 and no style.
        ControlPaint.DrawBorder(e.Graphics, pnlFill.ClientRectangle, borderColor, 0, ButtonBorderStyle.None, borderColor, 0, ButtonBorderStyle.None, borderColor, 0, ButtonBorderStyle.None, borderColor, 1, ButtonBorderStyle.Solid)
    End Sub

End Class

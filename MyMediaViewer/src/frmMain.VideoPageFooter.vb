' Appends per-page script and markup to the HTML video listing, writing into the caller's
' StringBuilder. The footer attaches scroll handlers to the #maincontainer element that run
' callback once a page's bottom or middle marker element becomes visible. The divider writes an
' empty div whose id carries the page number. In ISO layout the footer writes nothing.
Imports System.Xml.Serialization
Imports System.Security.Cryptography
Imports System.Text
Imports MyMediaViewer.CustomWebBrowser
Imports AxWMPLib
Imports System.Management
Imports WMPLib
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Permissions
Imports MyMediaViewer.frmVideoPlayer
Imports SharpCompress
Imports System.Linq
Imports System.Text.Encoding
Imports System.Drawing.Text
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports MyMediaViewer.MediaObject
Imports System.Xml.XPath
Imports HtmlAgilityPack
Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    Private Sub doGenerateVideoPageFooter(ByRef vPageHTML As StringBuilder, ByVal page As Integer)
        If Not g_UseVideoISOLayout Then
            vPageHTML.Append("<script type='text/javascript'>")
            ' The bottom handler is added only while a later page exists; with 3 total pages, page
            ' 3 gets none.
            If (page + 1) <= g_videoDisplayObject.totalpages Then
                vPageHTML.Append("var handler" + CStr(page) + " = fireIfElementVisible (document.getElementById('bottom" + CStr(page) + "'), " + CStr(page) + ", callback); ")
                vPageHTML.Append("$('#maincontainer').on('scroll', handler" + CStr(page) + ");  ")
            End If

            ' The middle handler passes page - 1, so page 2 calls back with 1.
            vPageHTML.Append("var handlerm" + CStr(page) + " = fireIfElementVisible (document.getElementById('middle" + CStr(page) + "'), " + CStr(page - 1) + ", callback); ")
            vPageHTML.Append("$('#maincontainer').on('scroll', handlerm" + CStr(page) + ");  ")
            vPageHTML.Append("</script>")
        End If
    End Sub
    Private Sub doGenerateVideoPageDivider(ByRef vPageHTML As StringBuilder, ByVal page As Integer)
        vPageHTML.Append("<div id='morevids" + CStr(page) + "' class='morevids" + CStr(page) + "'></div>")
    End Sub
End Class

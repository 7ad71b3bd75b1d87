' Builds the HTML, CSS and JavaScript fragments for the embedded browser pages by appending to
' caller-supplied StringBuilders. It also pushes small script updates into a live WebBrowser
' through execJSScript. The generated text relies on shared form state: the colors in
' g_programColors, the font entries in ezfpFontsCollection, the monitor the form sits on, and
' settings checkboxes. The tip helpers keep per-feature counters in the configuration store, so
' their results depend on how many times they have been called before. The filter-clearing methods
' reset the global filter structures and reapply the filter only when asked.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports System.Security.Permissions
Imports System.Text
Imports System.Xml.Serialization
Imports Microsoft.Win32
Imports Microsoft.WindowsAPICodePack.Shell
Imports SHDocVw
Imports HtmlAgilityPack
Imports System.Reflection

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

#Region "Simple Form Properties - Part 4"

#Region "HTML Strings"


#Region "EZFP 3.3 Document"

    ''' <summary>
    ''' Appends one complete style element for the lightbox panel. Colors come from g_programColors
    ''' and are placed after a '#', so they must be bare hex digits. Font values are looked up in
    ''' ezfpFontsCollection by the keys ".lightbox-detail" and ".lightbox-header-small", so both
    ''' keys must be present. Several heights are chosen from the working area of the monitor that
    ''' holds the form, so the CSS reflects that screen at the moment it is built.
    ''' </summary>
    Private Sub doAddVideoLightboxPanelCSS(ByRef cStyle As StringBuilder)
        cStyle.Append("<style type='text/css'>")

        cStyle.Append(" #panel-img-thumbnail-background{ ")
        ' This is a relative URL, so it resolves against the document's base location and not the
        ' application folder.
        cStyle.Append("   background: url(../graphics/black95.png); ")
        ' The fixed full-window backdrop sits at z-index 19997, below the navigation arrows and
        ' container buttons at 19999, so those stay clickable above it.
        cStyle.Append("   position:fixed; top:0; left:0; width:100%; height:100%; overflow:hidden; z-index:19997;")
        cStyle.Append(" }")

        'Left and Right Buttons to Switch Media
        cStyle.Append(" .ezfp-panel-nav{ ")
        ' top:50% centres the arrows vertically. Left and right offsets come from the navleft and
        ' navright rules further down.
        cStyle.Append("   position:fixed; top:50%; font-size:30px; cursor:pointer; color:#ccc; z-index:19999;")
        cStyle.Append(" }")

        cStyle.Append(" #ezfp-panel-header{ ")
        cStyle.Append("   font-size:16px; color:#ccc; display:block; margin-bottom:4px; position:relative;")
        cStyle.Append(" }")

        cStyle.Append(" .lb_rating_itm1{ ")
        ' The highlight color is concatenated straight after '#'. If the value already includes
        ' '#', the declaration becomes invalid and the browser ignores it.
        cStyle.Append("   display:block; margin-top:15px; color:#" & g_programColors.cLightboxHighlightForeColor & ";")
        cStyle.Append(" }")
        cStyle.Append(" .lb_rating_itm2{ ")
        cStyle.Append("   color:#ffffff; font-size:14px;")
        cStyle.Append(" }")
        cStyle.Append(" .lb_rating_itm3{ ")
        cStyle.Append("   color:#cccccc; cursor:pointer;")
        cStyle.Append(" }")
        cStyle.Append(" .lb_weblinks1{ ")
        cStyle.Append("   margin:0px !important; color:#" & g_programColors.cLightboxHighlightForeColor & ";")
        cStyle.Append(" }")
        cStyle.Append(" .lb_weblinks2{ ")
        cStyle.Append("   margin:0px 0px 10px 0px !important;")
        cStyle.Append(" }")
        cStyle.Append(" .lb_mpaa{ ")
        cStyle.Append("   margin-left:20px; border-color:#ffffff; color:#ffffff;")
        cStyle.Append(" }")
        cStyle.Append(" .col-lpadding-20{ ")
        cStyle.Append("   padding-left:20px !important;")
        cStyle.Append(" }")
        cStyle.Append(" .col-lpadding-40{ ")
        cStyle.Append("   padding-left:40px !important;")
        cStyle.Append(" }")
        cStyle.Append(" .col-rpadding-20{ ")
        cStyle.Append("   padding-right:20px !important;")
        cStyle.Append(" }")
        cStyle.Append(" .col-rpadding-40{ ")
        cStyle.Append("   padding-right:40px !important;")
        cStyle.Append(" }")

        cStyle.Append(" .lightbox-header-large{ ")
        cStyle.Append("   word-wrap:break-word;")
        cStyle.Append("   margin-bottom:10px;")
        cStyle.Append(" }")
        cStyle.Append(" .lightbox-header-small{ ")
        cStyle.Append("   word-wrap:break-word;")
        cStyle.Append("   margin-bottom:15px;")
        cStyle.Append(" }")
        cStyle.Append(" .lightbox_tagbutton{ ")
        cStyle.Append("   color:#e2e2e2 !important;")
        cStyle.Append("   background-color:transparent !important;")
        cStyle.Append("   border-color:#9f9f9f !important;")
        ' Each font property is read separately from the ".lightbox-detail" entry. The fontSize
        ' gets "px" appended here, so it must be a plain number.
        cStyle.Append(" font-family:" & ezfpFontsCollection(".lightbox-detail").fontName & " !important; ")
        cStyle.Append(" font-weight:" & ezfpFontsCollection(".lightbox-detail").fontWeight & " !important; ")
        cStyle.Append(" font-size:" & ezfpFontsCollection(".lightbox-detail").fontSize & "px !important; ")
        cStyle.Append(" }")

        cStyle.Append(" .panel-max-icon{ ")
        cStyle.Append("   position:absolute;")
        cStyle.Append("   top:4px;")
        cStyle.Append("   right:4px;")
        cStyle.Append("   font-size:24px;")
        cStyle.Append("   cursor:pointer;")
        cStyle.Append("   color:#ffffff;")
        cStyle.Append(" }")
        cStyle.Append(" .panel-play-icon{ ")
        cStyle.Append("   font-size:48px;")
        cStyle.Append("   line-height:48px;")
        cStyle.Append("   width:48px;")
        cStyle.Append("   height:48px;")
        cStyle.Append("   cursor:pointer;")
        cStyle.Append("   color:#ffffff;")
        cStyle.Append(" }")

        'Media Art stuff
        cStyle.Append(" .panel-mediaart-row{ ")
        ' Media art rows start hidden. They appear only when something later changes their
        ' display.
        cStyle.Append("   display:none;")
        cStyle.Append(" }")


        'cast & crew header row
        cStyle.Append(" .ezfp-tagassigned-header-row{ ")
        ' The cast and crew header uses the small-header font entry rather than the detail font
        ' used for body text.
        cStyle.Append(" font-family:" & ezfpFontsCollection(".lightbox-header-small").fontName & "; ")
        cStyle.Append(" font-weight:" & ezfpFontsCollection(".lightbox-header-small").fontWeight & "; ")
        cStyle.Append(" font-size:" & ezfpFontsCollection(".lightbox-header-small").fontSize & "px; ")
        cStyle.Append(" color:#" & g_programColors.cLightboxHighlightForeColor & "; margin-top:5px; margin-bottom:5px; ")
        cStyle.Append(" }")

        cStyle.Append(" #ezfp-panel-header-label{ ")
        cStyle.Append("   white-space:nowrap; text-overflow:ellipsis; overflow:hidden; ")
        cStyle.Append(" }")
        cStyle.Append(" #ezfp-panel-header-cnt{ ")
        cStyle.Append("   position:absolute; bottom:0px; right:0px; font-size:12px;")
        cStyle.Append(" }")

        cStyle.Append(" .panel-container{ ")
        cStyle.Append("   display:none;")
        ' position:relative makes the container the anchor for the absolutely positioned buttons,
        ' maximize icon and header count inside it.
        cStyle.Append("   position:relative;")
        cStyle.Append(" }")
        cStyle.Append(" .panel-container-edit{ ")
        cStyle.Append("   display:inline;")
        cStyle.Append(" }")
        cStyle.Append(" .panel-container-download{ ")
        cStyle.Append("   display:inline;")
        cStyle.Append("   margin-right:20px;")
        cStyle.Append(" }")
        cStyle.Append(" .panel-container-buttons{ ")
        ' right:-70px places the edit and download buttons outside the container's right edge,
        ' next to the panel.
        cStyle.Append("   font-size:16px; position:absolute; top:2px; right:-70px; cursor:pointer; color:#cccccc; z-index:19999;")
        cStyle.Append(" }")
        cStyle.Append(" #panel-img-thumbnail-img-p, #panel-img-thumbnail-img-c{ ")
        ' The image cap is the working-area height divided by 1.8 and rounded by CInt. For
        ' example, 1040 / 1.8 = 577.78, which gives 578px.
        cStyle.Append("   max-height:" & CInt(Screen.FromControl(Me).WorkingArea.Height / 1.8) & "px;")
        cStyle.Append(" }")
        cStyle.Append(" .panel-img-thumbnail-img{ ")
        cStyle.Append("   cursor:pointer;")
        cStyle.Append(" }")
        cStyle.Append(" .panel-img-thumbnail-small{ ")
        cStyle.Append("   width:300px;")
        cStyle.Append(" }")
        cStyle.Append(" .panel-img-thumbnail-img-div{ ")
        cStyle.Append("   display:block; margin:0 auto;")
        cStyle.Append(" }")
        cStyle.Append(" #ezfp-panel-header-play{ ")
        cStyle.Append("   cursor:pointer;")
        cStyle.Append(" }")
        cStyle.Append(" #ezfp-panel-header-close-cast{ ")
        cStyle.Append("   display:none;")
        cStyle.Append("   margin:10px;")
        cStyle.Append(" }")
        cStyle.Append(" .ezfp-panel-header-close{ ")
        cStyle.Append("   font-size:30px; color:#ccc; cursor:pointer;")
        cStyle.Append(" }")
        cStyle.Append(" #ezfp-panel-navleft{ ")
        cStyle.Append("   left:10px;")
        cStyle.Append(" }")
        cStyle.Append(" #ezfp-panel-navright{ ")
        cStyle.Append("   right:10px;")
        cStyle.Append(" }")

        cStyle.Append(" .panel-castbio p{ ")
        cStyle.Append(" font-family:" & ezfpFontsCollection(".lightbox-detail").fontName & " !important; ")
        cStyle.Append(" font-weight:" & ezfpFontsCollection(".lightbox-detail").fontWeight & " !important; ")
        cStyle.Append(" font-size:" & ezfpFontsCollection(".lightbox-detail").fontSize & "px !important; ")
        cStyle.Append(" } ")
        cStyle.Append(" .panel-castbio{ ")
        cStyle.Append("     display:block; ")
        cStyle.Append("     width:100%; ")
        ' Cases are tested in order and the first match wins. A 1040px working area skips the
        ' first case and lands in the second, giving a 300px biography box. Anything above 2000
        ' gets 400px.
        Select Case Screen.FromControl(Me).WorkingArea.Height
            Case Is <= 800 : cStyle.Append("     height:250px; ")
            Case Is <= 1200 : cStyle.Append("     height:300px; ")
            Case Is <= 2000 : cStyle.Append("     height:350px; ")
            Case Else : cStyle.Append("     height:400px; ")
        End Select
        cStyle.Append(" } ")

        cStyle.Append(" .panel-castassigned{")
        cStyle.Append("     display:block; ")
        cStyle.Append("     width:100%; ")
        cStyle.Append("     height:300px; ")
        cStyle.Append(" }")

        cStyle.Append(" .panel-castassigned div.ezfp-row{")
        cStyle.Append("     margin-left:10px; ")
        cStyle.Append(" }")
        cStyle.Append(" .panel-castassigned div.ezfp-row-spacer{")
        cStyle.Append("     margin-bottom:20px; ")
        cStyle.Append(" }")
        cStyle.Append(" .panel-castassigned div.drow{ ")
        cStyle.Append("     cursor:pointer; ")
        cStyle.Append("     margin-bottom:8px; ")
        cStyle.Append(" } ")
        cStyle.Append(" .panel-castassigned div.drow:hover{ ")
        cStyle.Append("     text-decoration:underline; ")
        cStyle.Append(" } ")
        cStyle.Append(" .cast-options{")
        cStyle.Append("      font-size:14px; ")
        cStyle.Append("      margin-right:10px; ")
        cStyle.Append("      cursor:pointer; ")
        cStyle.Append(" }")
        cStyle.Append(" .cast-options-container{")
        cStyle.Append("      visibility:hidden; ")
        cStyle.Append(" }")

        cStyle.Append(" .panel-description p{ ")
        cStyle.Append(" font-family:" & ezfpFontsCollection(".lightbox-detail").fontName & " !important; ")
        cStyle.Append(" font-weight:" & ezfpFontsCollection(".lightbox-detail").fontWeight & " !important; ")
        cStyle.Append(" font-size:" & ezfpFontsCollection(".lightbox-detail").fontSize & "px !important; ")
        cStyle.Append(" } ")
        cStyle.Append(" .panel-description{ ")
        cStyle.Append("     display:block; ")
        cStyle.Append("     width:100%; ")
        ' The thresholds match the biography box, but each height is 50px smaller. A 1040px
        ' working area gives a 250px description.
        Select Case Screen.FromControl(Me).WorkingArea.Height
            Case Is <= 800 : cStyle.Append("     height:200px; ")
            Case Is <= 1200 : cStyle.Append("     height:250px; ")
            Case Is <= 2000 : cStyle.Append("     height:300px; ")
            Case Else : cStyle.Append("     height:350px; ")
        End Select
        cStyle.Append(" } ")
        cStyle.Append(" table.ezfp-panel-table { ")
        cStyle.Append("     border:0; width:60%; font-size:12px; color:#ffffff;")
        cStyle.Append(" } ")
        cStyle.Append(" table.ezfp-panel-table tr { ")
        cStyle.Append("     line-height: 18px;")
        cStyle.Append(" } ")

        cStyle.Append(" .panel-filedetails { ")
        cStyle.Append("     margin-bottom:15px;")
        cStyle.Append(" } ")
        cStyle.Append(" .panel-tags { ")
        cStyle.Append("     height:100px;")
        cStyle.Append(" } ")


        ' The media art and cast blocks use parallel rules under different parent classes. Media
        ' art uses a 140px table with 100px images. The cast table is 200px with 90px images.
        cStyle.Append(" .panel-mediaart > table#mediaart-table{")
        cStyle.Append("      height: 140px; ")
        cStyle.Append(" }")
        cStyle.Append(" .panel-mediaart > table#mediaart-table .aname{")
        cStyle.Append("      color: #ffffff; ")
        cStyle.Append("      display:block; ")
        cStyle.Append(" font-family:" & ezfpFontsCollection(".lightbox-detail").fontName & "; ")
        cStyle.Append(" font-size:" & ezfpFontsCollection(".lightbox-detail").fontSize & "px; ")
        cStyle.Append("      font-weight:700; ")
        cStyle.Append(" }")
        cStyle.Append(" .panel-mediaart > table#mediaart-table .cname{")
        cStyle.Append("      color: #ffffff; ")
        cStyle.Append("      display:block; ")
        cStyle.Append("      margin-top:4px; ")
        cStyle.Append(" font-family:" & ezfpFontsCollection(".lightbox-detail").fontName & "; ")
        ' Subtraction binds tighter than '&', so the size is reduced before "px" is appended. A
        ' detail font size of 14 produces "12px".
        cStyle.Append(" font-size:" & ezfpFontsCollection(".lightbox-detail").fontSize - 2 & "px; ")
        cStyle.Append("      font-weight:400; ")
        cStyle.Append("      max-height:30px; ")
        cStyle.Append("      overflow:hidden; ")
        cStyle.Append(" }")
        cStyle.Append(" .panel-mediaart > table#mediaart-table td{")
        cStyle.Append("      vertical-align:top; ")
        cStyle.Append(" }")
        cStyle.Append(" .panel-mediaart > table#mediaart-table img{")
        cStyle.Append("      height:100px; width:auto; ")
        cStyle.Append(" }")
        cStyle.Append(" .panel-mediaart > table#mediaart-table .mdiv{")
        cStyle.Append("      margin-top:4px; display:block; ")
        cStyle.Append(" }")
        cStyle.Append(" .panel-mediaart > table#mediaart-table div.mcontainer{")
        cStyle.Append("      margin:0px 20px 0px 0px; ")
        cStyle.Append("      min-width:110px; ")
        cStyle.Append(" }")
        cStyle.Append(" .panel-mediaart > .mediaart-label{")
        cStyle.Append("      color:#ffffff; ")
        cStyle.Append("      margin-bottom:10px; font-size:22px; font-weight:400; padding-left:0px; ")
        cStyle.Append(" }")

        cStyle.Append(" .panel-cast > table#cast-table{")
        cStyle.Append("      height: 200px; ")
        cStyle.Append(" }")
        cStyle.Append(" .panel-cast > table#cast-table .aname{")
        cStyle.Append("      color: #ffffff; ")
        cStyle.Append("      display:block; ")
        cStyle.Append(" font-family:" & ezfpFontsCollection(".lightbox-detail").fontName & "; ")
        cStyle.Append(" font-size:" & ezfpFontsCollection(".lightbox-detail").fontSize & "px; ")
        cStyle.Append("      font-weight:700; ")
        cStyle.Append(" }")
        cStyle.Append(" .panel-cast > table#cast-table .cname{")
        cStyle.Append("      color: #ffffff; ")
        cStyle.Append("      display:block; ")
        cStyle.Append("      margin-top:4px; ")
        cStyle.Append(" font-family:" & ezfpFontsCollection(".lightbox-detail").fontName & "; ")
        cStyle.Append(" font-size:" & ezfpFontsCollection(".lightbox-detail").fontSize - 2 & "px; ")
        cStyle.Append("      font-weight:400; ")
        cStyle.Append("      max-height:30px; ")
        cStyle.Append("      overflow:hidden; ")
        cStyle.Append(" }")
        cStyle.Append(" .panel-cast > table#cast-table td{")
        cStyle.Append("      vertical-align:top; ")
        cStyle.Append(" }")
        cStyle.Append(" .panel-cast > table#cast-table img{")
        cStyle.Append("      height:90px; width:auto; ")
        cStyle.Append(" }")
        cStyle.Append(" .panel-cast > table#cast-table .mdiv{")
        cStyle.Append("      margin-top:4px; display:block; ")
        cStyle.Append(" }")
        cStyle.Append(" .panel-cast > table#cast-table div.mcontainer{")
        cStyle.Append("      margin:0px 20px 0px 0px; ")
        cStyle.Append("      min-width:110px; ")
        ' Unlike media art containers, cast containers have a fixed 190px height with overflow
        ' hidden, so long character names are clipped.
        cStyle.Append("      height:190px; ")
        cStyle.Append("      overflow:hidden; ")
        cStyle.Append(" }")
        cStyle.Append(" .panel-cast > .cast-label{")
        cStyle.Append("      color:#ffffff; ")
        cStyle.Append("      margin-bottom:10px; font-size:22px; font-weight:400; padding-left:0px; ")
        cStyle.Append(" }")

        ' Closing the element here means callers receive a self-contained style block they can
        ' append anywhere in the head.
        cStyle.Append("</style>")

    End Sub


    ''' <summary>
    ''' Appends the drop overlay markup, then a script that runs once the document is ready. The
    ''' _mediatype value is only forwarded to the dragenter builder, so the generated handler is
    ''' specific to that media type.
    ''' </summary>
    Private Sub doAddDropTargetComponents(ByRef vPageHtml As StringBuilder, ByRef _mediatype As mediaTypes)

        doAddDropOverlay(vPageHtml, 1, True)

        vPageHtml.Append("<script type='text/javascript'>")

        'drag and drop stuff because current jquery code doesn't seem to work?
        vPageHtml.Append("jQuery(document).ready(function($){ ")
        ' Text selection on the whole body is turned off, so dragging over the page does not
        ' highlight content. The page must provide a disableSelection method on jQuery objects.
        vPageHtml.Append(" $('body').disableSelection();")
        ' The dragenter code is appended inside the ready function body, so it must be statement
        ' code and not a full script element.
        doAddDragEnterEvent(vPageHtml, _mediatype, True)
        vPageHtml.Append("});")

        vPageHtml.Append("</script>")

    End Sub

    ''' <summary>
    ''' Uses the "ezfpdykplayeroptions" counter, which defaults to 0. The first three calls read 0,
    ''' 1 and 2, store the incremented value and show nothing. The fourth call reads 3, shows tip 5
    ''' and stores 4. From then on the counter stays at 4 and tip 5 appears on every call unless
    ''' "nevershowthistip5" holds a non-empty value.
    ''' </summary>
    Private Sub doDidYouKnowPlayerOptions()
        Dim xDYKPlayerOptions As Integer = getConfigValueIntByParam("ezfpdykplayeroptions", 0)
        Dim showFirstTimeTips As Boolean = False
        Select Case xDYKPlayerOptions
            Case Is < 3
                xDYKPlayerOptions += 1
                setConfigValueByParam("ezfpdykplayeroptions", xDYKPlayerOptions, Nothing, False, False)
            Case 3 'this means count is equal to DID YOU KNOW TIP TYPES, so show general tips for first time
                showFirstTimeTips = True
                xDYKPlayerOptions += 1
                setConfigValueByParam("ezfpdykplayeroptions", xDYKPlayerOptions, Nothing, False, False)
            Case Is > 3
                ' Concatenating the number produces the key "nevershowthistip5". The tip is
                ' suppressed whenever that key holds any non-empty text.
                If getConfigValueByParam("nevershowthistip" & 5) = "" Then showFirstTimeTips = True
        End Select

        'Check to see if user qualifies to receive a tip
        If showFirstTimeTips = True Then
            ' Tip 5 is shown with frmEmbeddedWMP passed as an argument. The remaining flags and
            ' the empty string are passed unchanged to showTips.
            frmDidYouKnow.showTips(5, frmEmbeddedWMP, False, False, False, False, Nothing, "")
        End If
    End Sub
    ''' <summary>
    ''' Only reports whether the caller should show the tip; it displays nothing itself. Reads 0
    ''' through 4 return False and store 1 through 5. The sixth call reads 5, returns True and
    ''' stores 6. After that it returns True each time unless "nevershowthistip15" is set.
    ''' </summary>
    Private Function doDidYouKnowSelectMedia() As Boolean
        doDidYouKnowSelectMedia = False
        Dim xDYKSelectMedia As Integer = getConfigValueIntByParam("ezfpdykselectmedia", 0)
        Select Case xDYKSelectMedia
            Case Is < 5
                xDYKSelectMedia += 1
                setConfigValueByParam("ezfpdykselectmedia", xDYKSelectMedia, Nothing, False, False)
            Case 5
                doDidYouKnowSelectMedia = True
                xDYKSelectMedia += 1
                setConfigValueByParam("ezfpdykselectmedia", xDYKSelectMedia, Nothing, False, False)
            Case Is > 5
                If getConfigValueByParam("nevershowthistip" & 15) = "" Then doDidYouKnowSelectMedia = True
        End Select
    End Function
    ''' <summary>
    ''' Keeps a separate counter for each media type by appending the enum's integer value to
    ''' "ezfpdykdownload". The first ten calls for a type return False, and the eleventh returns
    ''' True. After that, movie consults tip 13 and picture consults tip 14. Every other type
    ''' returns False from then on.
    ''' </summary>
    Private Function doDidYouKnowMediaDownload(ByVal mtype As mediaTypes) As Boolean
        doDidYouKnowMediaDownload = False
        Dim xDYKDownload As Integer = getConfigValueIntByParam("ezfpdykdownload" & CInt(mtype), 0)
        Select Case xDYKDownload
            Case Is < 10
                xDYKDownload += 1
                setConfigValueByParam("ezfpdykdownload" & CInt(mtype), xDYKDownload, Nothing, False, False)
            Case 10
                doDidYouKnowMediaDownload = True
                xDYKDownload += 1
                setConfigValueByParam("ezfpdykdownload" & CInt(mtype), xDYKDownload, Nothing, False, False)
            Case Is > 10
                Select Case mtype
                    Case mediaTypes.movie
                        If getConfigValueByParam("nevershowthistip" & 13) = "" Then doDidYouKnowMediaDownload = True
                    Case mediaTypes.picture
                        If getConfigValueByParam("nevershowthistip" & 14) = "" Then doDidYouKnowMediaDownload = True
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Returns True only when the grid has items and "ezfppaneloptionshelp" is still empty. With
    ''' toggleoff set, it writes "X" before returning True, so every later call returns False.
    ''' Without toggleoff, it keeps returning True.
    ''' </summary>
    Private Function showTips1(Optional ByVal toggleoff As Boolean = False) As Boolean
        Dim result = False
        If g_videoGridTotalItems > 0 Then
            If getConfigValueByParam("ezfppaneloptionshelp") = "" Then
                If toggleoff Then setConfigValueByParam("ezfppaneloptionshelp", "X", Nothing, False, False)
                result = True
            End If
        End If
        Return result
    End Function


    ''' <summary>
    ''' Hides the previous button on page 1 and the next button on the last page. With a single
    ''' page, page and totpgs are both 1, so both are hidden.
    ''' </summary>
    Private Sub doRemoveNextPrevPageButtons(ByVal page As Integer, ByVal totpgs As Integer, ByRef wb As WebBrowser)
        If page = 1 Then execJSScript(wb, "$('#ezfppagenavprev').css('display','none');", False)
        If page = totpgs Then execJSScript(wb, "$('#ezfppagenavnext').css('display','none');", False)
    End Sub


#Region "Loading Icon"

    ''' <summary>
    ''' Appends only the opening BODY tag; the caller must close it. createEZFPBackgroundImages runs
    ''' first. The background path is under LocalAppDataFolder\graphics and uses "videos" when
    ''' mediaType is movies and "images" for anything else.
    ''' </summary>
    Private Sub doAddNoMediaFoundBody(ByRef vPageHTML As StringBuilder)
        createEZFPBackgroundImages()
        vPageHTML.Append("<BODY class=""ezfp-body-main"" style=""background-image: url('" & New System.Uri(LocalAppDataFolder & "\graphics\ezfp-background-" & If(mediaType = mediaTypes.movies, "videos", "images") & ".png").AbsoluteUri & "'); background-size: 384px 384px; background-repeat: no-repeat; background-position: center;"">")
    End Sub

    ''' <summary>
    ''' Giving html and body full height and width with no margin or padding lets the nested message
    ''' divs size themselves against the whole window.
    ''' </summary>
    Private Sub doAddNoMediaFoundCSS(ByRef vPageHTML As StringBuilder)
        vPageHTML.Append("<style type='text/css'>")
        vPageHTML.Append("html, body { ")
        vPageHTML.Append("height: 100%; ")
        vPageHTML.Append("width: 100%; ")
        vPageHTML.Append("margin: 0; ")
        vPageHTML.Append("padding: 0; ")
        vPageHTML.Append("} ")
        vPageHTML.Append("</style>")
    End Sub

    ''' <summary>
    ''' The message is appended without escaping, so callers pass it as HTML markup. The three
    ''' nested class names carry the layout that centres it.
    ''' </summary>
    Private Sub doAddNoMediaFoundDiv(ByRef vPageHTML As StringBuilder, ByRef _msg As String)
        vPageHTML.Append("<div class=""ezfp-outer""> ")
        vPageHTML.Append("  <div class=""ezfp-middle""> ")
        vPageHTML.Append("    <div class=""ezfp-inner""> ")
        vPageHTML.Append(_msg)
        vPageHTML.Append("    </div> ")
        vPageHTML.Append("  </div> ")
        vPageHTML.Append("</div> ")
    End Sub

    ''' <summary>
    ''' The top loader is written only when chkAllowScrollUp is checked on the settings form. It
    ''' starts hidden. Its ids are the ones doUpdateLoadingPrevDiv later rewrites or removes.
    ''' </summary>
    Private Sub doAddLoadingMoreTopDiv(ByRef vPageHTML As StringBuilder)
        If frmSettings.chkAllowScrollUp.Checked = True Then
            vPageHTML.Append("<div id=""navtopcontrols"" class=""navcontrols"" style=""display:none; margin-top:10px; padding-bottom:0px;"">")
            ' doGetLoadingSpritePNG's result is placed inside the style attribute, so it must be
            ' CSS declarations that contain no double quote.
            vPageHTML.Append("<div id=""navtoploading"" class=""ezfp-loading ezfp-loadprev"" title=""load more"" style=""cursor:pointer; height:32px; width:32px; " & doGetLoadingSpritePNG() & """></div>")
            vPageHTML.Append("</div>")
        End If
    End Sub
    ''' <summary>
    ''' Unlike the top loader, the bottom loader is always written, with no settings check.
    ''' </summary>
    Private Sub doAddLoadingMoreDiv(ByRef vPageHTML As StringBuilder)
        vPageHTML.Append("<div id=""navcontrols"" class=""navcontrols"">")
        vPageHTML.Append("<div id=""navloading"" class=""ezfp-loading ezfp-loadnext"" title=""load more"" style=""cursor:pointer; height:32px; width:32px; " & doGetLoadingSpritePNG() & """></div>")
        vPageHTML.Append("</div>")
    End Sub
    ''' <summary>
    ''' For pages after the first, the top loader's inner markup is rebuilt and the container is
    ''' kept hidden. On page 1 the container is removed from the document.
    ''' </summary>
    Private Sub doUpdateLoadingPrevDiv(ByRef wb As WebBrowser, ByVal page As Integer, ByVal totpgs As Integer)
        If page > 1 Then

            Dim ppage As String = ""
            ppage &= "<div id=""navtoploading"" class=""ezfp-loading ezfp-loadprev"" title=""load more"" style=""cursor:pointer; height:32px; width:32px; " & doGetLoadingSpritePNG() & """></div>"
            ' The markup passes through EscapeHTML before it is embedded inside a single-quoted
            ' JavaScript string literal in the injected script.
            ppage = EscapeHTML(ppage)
            ' Replacing innerHTML discards the old element and any sprite state on it. The
            ' container is then set back to display:none.
            execJSScript(wb, "document.getElementById('navtopcontrols').innerHTML = '" & ppage & "'; $('#navtopcontrols').css('display','none');", False)

        Else
            execJSScript(wb, "$('#navtopcontrols').remove();", False)
        End If

    End Sub
    Private Sub doUpdateLoadingNextDiv(ByRef wb As WebBrowser, ByVal page As Integer, ByVal totpgs As Integer)
        ' The bottom loader is refreshed on every page except the last, where its container is
        ' removed. Page 2 of 3 refreshes it, and page 3 of 3 removes it.
        If page <> totpgs Then
            Dim npage As String = ""
            npage &= "<div id=""navloading"" class=""ezfp-loading ezfp-loadnext"" title=""load more"" style=""cursor:pointer; height:32px; width:32px; " & doGetLoadingSpritePNG() & """></div>"
            npage = EscapeHTML(npage)
            execJSScript(wb, "document.getElementById('navcontrols').innerHTML = '" & npage & "';", False)
        Else
            execJSScript(wb, "$('#navcontrols').remove();", False)
        End If

    End Sub

    ''' <summary>
    ''' Appends bare JavaScript function definitions with no script tags, so it must be called while
    ''' a script element is open in the builder. With bypassscrollmore set, only the sprite function
    ''' is written.
    ''' </summary>
    Private Sub doAddEZFPLoadingIcon(ByRef vPageHTML As StringBuilder, Optional ByVal bypassscrollmore As Boolean = False)
        'loading
        vPageHTML.Append(" function doShowEZFPLoadingIcon(){ ")
        ' The sprite animation runs the 19 frames 0 through 18 at 12 frames per second and loops.
        ' One cycle lasts about 1.6 seconds.
        vPageHTML.Append("$('.ezfp-loading').animateSprite({ ")
        vPageHTML.Append("  fps: 12, ")
        vPageHTML.Append("  animations: { ")
        vPageHTML.Append("  loading: [0, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18] ")
        vPageHTML.Append("  }, ")
        vPageHTML.Append("  loop: true ")
        vPageHTML.Append("}); ")
        vPageHTML.Append(" $('.ezfp-loading').animateSprite('play', 'loading'); ")
        vPageHTML.Append("} ")


        If Not bypassscrollmore Then
            vPageHTML.Append(" function doShowEZFPLoading(action, page){ ")
            ' window.external reaches the WebBrowser's scripting host object. The page's scroll
            ' action and page number are passed straight to the host's doScrollMore method.
            vPageHTML.Append("  window.external.doScrollMore(action, page);")
            vPageHTML.Append("} ")
        End If

    End Sub

#End Region

#End Region


#Region "Filter Dropdown"

    ''' <summary>
    ''' Resets every field of the video filter structure, including tag ids and the original count.
    ''' Passing 1 reapplies the filter immediately; any other value only clears the fields. The
    ''' video structure also holds bitrate, length, width and tag-id fields that the image structure
    ''' lacks.
    ''' </summary>
    Public Sub doClearVideoFilters(ByVal cmd As Integer)    '1 = apply
        With g_ezfp_video_filters
            .hasFilters = False
            .ezfp_filter_category_option = 0
            .ezfp_filter_folder_option = 0
            .ezfp_filter_filename = ""
            .ezfp_filter_orientation_option = 0
            .ezfp_filter_tags = ""
            .ezfp_filter_kbps_option = 0
            .ezfp_filter_length_option = 0
            .ezfp_filter_rating_option = 0
            .ezfp_filter_size_option = 0
            .ezfp_filter_width_option = 0
            .ezfp_filter_type_option = 0
            .ezfp_filter_tagids = Nothing
            .originalCount = 0
        End With
        If cmd = 1 Then doApplyFilterToVideos()
    End Sub

    ''' <summary>
    ''' The image structure has an image-size option instead of the video-only fields. rebuildPage
    ''' is used only when cmd is 1, because that is the only case in which the filter is reapplied.
    ''' </summary>
    Public Sub doClearImageFilters(ByVal cmd As Integer, Optional ByVal rebuildPage As Boolean = True)   '1 = apply
        With g_ezfp_image_filters
            .hasFilters = False
            .ezfp_filter_category_option = 0
            .ezfp_filter_folder_option = 0
            .ezfp_filter_filename = ""
            .ezfp_filter_orientation_option = 0
            .ezfp_filter_tags = ""
            .ezfp_filter_rating_option = 0
            .ezfp_filter_size_option = 0
            .ezfp_filter_imagesize_option = 0
            .ezfp_filter_type_option = 0
            .originalCount = 0
        End With

        If cmd = 1 Then doApplyFilterToImages(rebuildPage)
    End Sub

    ''' <summary>
    ''' Clears the folder-name text and the empty-folders switch. As with the other reset methods,
    ''' the filter is reapplied only when cmd is 1.
    ''' </summary>
    Public Sub doClearVideoFolderFilters(ByVal cmd As Integer)   '1 = apply
        With g_ezfp_videofolder_filters
            .hasFilters = False
            .ezfp_filter_foldername = ""
            .ezfp_filter_emptyfolders = False
            .originalCount = 0
        End With
        If cmd = 1 Then doApplyFilterToVideoFolders()

    End Sub
    ''' <summary>
    ''' Mirrors the video folder reset but acts on the image folder filter structure and its own
    ''' apply method.
    ''' </summary>
    Public Sub doClearImageFolderFilters(ByVal cmd As Integer)   '1 = apply
        With g_ezfp_imagefolder_filters
            .hasFilters = False
            .ezfp_filter_foldername = ""
            .ezfp_filter_emptyfolders = False
            .originalCount = 0
        End With
        If cmd = 1 Then doApplyFilterToImageFolders()
    End Sub

    ''' <summary>
    ''' The tag category filter has a single tag text field. Clearing it and reapplying with cmd 1
    ''' lists the categories without a tag filter.
    ''' </summary>
    Public Sub doClearVideoTagCategoryFilters(ByVal cmd As Integer)   '1 = apply
        With g_ezfp_videotag_filters
            .hasFilters = False
            .ezfp_filter_tag = ""
            .originalCount = 0
        End With
        If cmd = 1 Then doApplyFilterToVideoTagCategories()
    End Sub


#End Region


#End Region

#End Region

End Class

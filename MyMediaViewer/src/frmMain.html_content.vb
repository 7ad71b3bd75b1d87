' Builds the complete HTML page for the first-time setup wizard shown in the video or image
' browser, using the jQuery SmartWizard plugin. doGenerateNewUserWizardPage appends the shared
' header, the SmartWizard stylesheets and script, inline CSS built from the program colours, the
' page header and drop targets, the step list and step bodies taken from GetWizardStepContent, and
' a startup script that binds clicks to calls on window.external. When the user moves between
' steps, the page script calls setWizardStep, which stores the step in videoWizardStep or
' imageWizardStep. The next page build reads that field as the wizard's selected step, so a
' rebuilt page stays on the same step. addWizardImportProgress adds a hidden progress block to the
' final step.
Imports ExpTreeLib
Imports System.Text
Imports WMPLib
Imports Newtonsoft
Imports MadMilkman.Ini
Imports SharpCompress

Partial Public Class frmMain
    Inherits EZFPExtendedForm

#Region "Public interface methods"
    ''' <summary>
    ''' Returns the wizard page as one HTML string for typ (videos or slideshow). firstTimeUserStep
    ''' is compared only with the string "3", and the result is passed as flags to the header
    ''' generators. Any typ other than videos or slideshow skips every Select Case branch, which
    ''' leaves a page with styles and scripts but no header, steps or drop targets.
    ''' </summary>
    Public Function doGenerateNewUserWizardPage(typ As Integer, firstTimeUserStep As String) As String
        Dim vPageHTML As StringBuilder = New StringBuilder()
        Dim cSelectHighlight As String = ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageBackcolor, Nothing, 40, True))
        ' The video wizard has three steps, or four when the plugin step is shown. With plugins
        ' on, the plugin step is numbered vTotalSteps - 1 = 3 and the confirm step is 4. With
        ' plugins off, confirm is step 3. The image wizard ignores this value and always
        ' hard-codes three steps.
        Dim vTotalSteps As Integer = 3
        Dim vHoverButtonColor As String
        Dim vBtnBorderColor As String
        Dim vDragDropText As String
        ' ShowWizardPlugins changes only the video branch. The image branch never shows a plugin
        ' step.
        If My.Settings.ShowWizardPlugins Then
            vTotalSteps = 4
        End If

        Dim cHighlightForegroundStep As String = ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageHighlight, Nothing, 40, False))
        ' These two colours, taken from the page background with offsets 15 and 60, are appended
        ' without a leading "#". ColorTranslator.ToHtml already returns a complete HTML colour,
        ' unlike the g_programColors fields, which are appended after a literal "#".
        vHoverButtonColor = ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageBackcolor, Nothing, 15, True))
        vBtnBorderColor = ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageBackcolor, Nothing, 60, True))
        ' Shared by both branches as the caption inside the dashed drop zone on step 1.
        vDragDropText = "Drag and drop folders here"

        ' ---- array of plugin icons
        exportWizardPluginIcons()

        ' Nothing appended between here and the SmartWizard script tag loads jQuery, so this
        ' header must supply it and must leave the document head open. The head is closed
        ' explicitly where the BODY tag is written.
        vPageHTML.Append(doGenerateHeaderStyleAndScripts("", True, 0, False, False, False, "", False, False, "", False, "window", False, 0, False, -1, False, False, False, False, True, False, False, True, False, False, False, False, False, False, True, False))

        ' These SmartWizard assets come after the header, so the inline style block that follows
        ' can override the arrows theme.
        vPageHTML.Append("<link href=""../plugins/jquery.smartwizard/css/smart_wizard.css"" rel=""stylesheet"" type=""text/css"" /> ")
        vPageHTML.Append("<link href=""../plugins/jquery.smartwizard/css/smart_wizard_theme_arrows.css"" rel=""stylesheet"" type=""text/css"" /> ")
        vPageHTML.Append("<script type=""text/javascript"" src=""../plugins/jquery.smartwizard/js/jquery.smartWizard.min.js""></script> ")

        ' Most rules for SmartWizard classes use !important so the program colour scheme wins over
        ' the theme stylesheets linked above. Values from g_programColors are bare hex digits and
        ' get a "#" prefix here. g_highlightBorderColor is appended as-is.
        vPageHTML.Append("<style type='text/css'>")
        vPageHTML.Append("html, body { ")
        vPageHTML.Append("height: 93%; ")
        vPageHTML.Append("width: 100%; ")
        vPageHTML.Append("margin: 0; ")
        vPageHTML.Append("padding: 0; ")
        vPageHTML.Append("} ")
        vPageHTML.Append(" .plugin-icon{ ")
        vPageHTML.Append("     border: 0px; ")
        vPageHTML.Append("     width: 48px; ")
        vPageHTML.Append("     height: 48px; ")
        vPageHTML.Append("     margin-right: 10px; ")
        vPageHTML.Append(" } ")
        ' Two thumbnail box sizes, 128x72 and 64x36, both 16:9. Each line-height equals its height
        ' so a single line of text centres vertically.
        vPageHTML.Append(" .ezfp-div-thumb1{ ")
        vPageHTML.Append("     text-align: center; ")
        vPageHTML.Append("     vertical-align: middle; ")
        vPageHTML.Append("     width:128px;  ")
        vPageHTML.Append("     height:72px;  ")
        vPageHTML.Append("     border:1px solid " & g_highlightBorderColor & "; ")
        vPageHTML.Append("     line-height:72px;  ")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .ezfp-div-thumb2{ ")
        vPageHTML.Append("     text-align: center; ")
        vPageHTML.Append("     vertical-align: middle; ")
        vPageHTML.Append("     width:64px;  ")
        vPageHTML.Append("     height:36px;  ")
        vPageHTML.Append("     border:1px solid " & g_highlightBorderColor & "; ")
        vPageHTML.Append("     line-height:36px;  ")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .ezfp-div-thumbhighlight{ ")
        vPageHTML.Append("	   background-color:#" & g_programColors.cPageBackcolor & " !important;")
        vPageHTML.Append("	   color:#" & g_programColors.cPageFontColor & " !important;")
        vPageHTML.Append("	   border: 4px solid #" & g_programColors.cPageFontColor & " !important;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .ezfp-div-thumbnohighlight{ ")
        vPageHTML.Append("	   background-color:#" & g_programColors.cPageBackcolor & " !important;")
        vPageHTML.Append("	   color:#" & g_programColors.cPageFontColor & " !important;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .ezfp-preview-thumb{ ")
        vPageHTML.Append("	   background-repeat:no-repeat; background-position: 0px 0px; background-size: 128px 72px;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .ezfp-step{ ")
        vPageHTML.Append("	   font-size:18px; font-weight:600;")
        vPageHTML.Append(" } ")
        ' Full-screen fixed overlay with a translucent background image, hidden until shown by
        ' script. It sits below the wizard overlay, which uses z-index 10001.
        vPageHTML.Append(" #ezfp-new-user-overlay{ ")
        vPageHTML.Append(" position:fixed; ")
        vPageHTML.Append(" top:0; ")
        vPageHTML.Append(" left:0; ")
        vPageHTML.Append(" background: url(../graphics/black75.png); ")
        vPageHTML.Append(" z-index:5000; ")
        vPageHTML.Append(" width:100%; ")
        vPageHTML.Append(" height:100%; ")
        vPageHTML.Append(" display:none; ")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .ezfp-radio-button{ ")
        vPageHTML.Append("	   vertical-align: middle !important; margin-top:1px !important;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .ezfp-div-scene{ ")
        vPageHTML.Append("	   display:inline-block;margin-top:8px; width:100%; text-align:center;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .sw-theme-arrows{ ")
        vPageHTML.Append("	   border-color:" & g_highlightBorderColor & " !important;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .sw-theme-arrows .step-content{ ")
        vPageHTML.Append("	   background-color:#" & g_programColors.cPageBackcolor & " !important;")
        vPageHTML.Append("	   color:#" & g_programColors.cPageFontColor & " !important;")
        vPageHTML.Append("	   border: 0px !important;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .sw-theme-arrows > ul.step-anchor{ ")
        vPageHTML.Append("	   background-color:#" & g_programColors.cPageBackcolor & " !important;")
        vPageHTML.Append("	   color:#" & g_programColors.cPageFontColor & " !important;")
        vPageHTML.Append("	   border-color:" & g_highlightBorderColor & " !important;")
        vPageHTML.Append(" } ")
        ' Colours the arrow separators between step anchors with the page font colour.
        vPageHTML.Append(" .sw-theme-arrows > ul.step-anchor > li > a:before{ ")
        vPageHTML.Append("	   border-left-color:#" & g_programColors.cPageFontColor & " !important;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .btn-default{ ")
        vPageHTML.Append("	   background-color:#" & g_programColors.cPageHighlight & " !important;")
        vPageHTML.Append("	   color:#" & g_programColors.cPageFontColor & " !important;")
        vPageHTML.Append("	   border-color:" & g_highlightBorderColor & " !important;")
        vPageHTML.Append(" } ")
        ' Each anchor state (active, default, done) sets its background colour and uses the same
        ' colour for the 30px :after border, so the arrow tip matches its tab. Active and done use
        ' cPageHighlight, and the default tabs use vHoverButtonColor.
        vPageHTML.Append(" .sw-theme-arrows > ul.step-anchor > li.active > a{ ")
        vPageHTML.Append("	   background-color:#" & g_programColors.cPageHighlight & " !important;")
        vPageHTML.Append("	   color:#" & g_programColors.cPageFontColor & " !important;")
        vPageHTML.Append("	   border-color:" & g_highlightBorderColor & " !important;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .sw-theme-arrows > ul.step-anchor > li.active > a:after{ ")
        vPageHTML.Append("	   border-left:30px solid #" & g_programColors.cPageHighlight & " !important")
        vPageHTML.Append(" } ")
        ' Disabled steps keep the normal font colour instead of the theme's dimmed colour.
        vPageHTML.Append(" .sw-theme-arrows > ul.step-anchor > li.disabled > a, .sw-theme-arrows > ul.step-anchor > li.disabled > a:hover{ ")
        vPageHTML.Append("	   color:#" & g_programColors.cPageFontColor & " !important;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .sw-theme-arrows > ul.step-anchor > li > a{ ")
        vPageHTML.Append("	   background-color:" & vHoverButtonColor & " !important;")
        vPageHTML.Append("	   color:#" & g_programColors.cPageFontColor & " !important;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .sw-theme-arrows > ul.step-anchor > li > a:after{ ")
        vPageHTML.Append("	   border-left:30px solid " & vHoverButtonColor & " !important")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .sw-theme-arrows > ul.step-anchor > li.done > a{ ")
        vPageHTML.Append("	   background-color:#" & g_programColors.cPageHighlight & " !important;")
        vPageHTML.Append("	   color:#" & g_programColors.cPageFontColor & " !important;")
        vPageHTML.Append("	   border-color:" & g_highlightBorderColor & " !important;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .sw-theme-arrows > ul.step-anchor > li.done > a:after{ ")
        vPageHTML.Append("	   border-left:30px solid #" & g_programColors.cPageHighlight & " !important")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .ezfp-step-inside-div{ ")
        vPageHTML.Append("	   display:inline-block; width:100%; margin-top:30px; margin-left:30px; margin-bottom:30px;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .ezfp-step-inside-div > .btn{ ")
        vPageHTML.Append("	   font-size:18px !important; padding-left:20px; padding-right:20px;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .ezfp-step-inside-div > .btn > span.glyphicon{ ")
        vPageHTML.Append("	   margin-right:16px;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .wizard-dragdrop > .btn{ ")
        vPageHTML.Append("	   font-size:18px !important; padding-left:20px; padding-right:20px;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .wizard-dragdrop > .btn > span.glyphicon{ ")
        vPageHTML.Append("	   margin-right:16px;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" #smartwizard > ul{ ")
        vPageHTML.Append("	   font-size:16px;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .ezfp-wizard-folders{ ")
        vPageHTML.Append("	   font: 14px Arial, sans-serif; margin-left:20px; margin-top:10px; margin-bottom:20px;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .ezfp-wizard-folder-icon{ ")
        vPageHTML.Append("	   margin-right:10px; font-size:14px !important;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .wizard-font1{ ")
        vPageHTML.Append("	   font-size:16px; font-weight:600;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .wizard-font2{ ")
        vPageHTML.Append("	   font-size:14px; font-weight:400;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .wizard-font3{ ")
        vPageHTML.Append("	   margin-left:4px; font-weight:400 !important; font-style:italic;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .wizard-font4{ ")
        vPageHTML.Append("	   font-size:16px; font-weight:600;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .wizard-font5{ ")
        vPageHTML.Append("	   font-size:16px; font-weight:400;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .wizard-font6{ ")
        vPageHTML.Append("	   font-size:18px; font-weight:400;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .wizard-font6-bold{ ")
        vPageHTML.Append("	   font-size:18px; font-weight:600;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .wizard-font7{ ")
        vPageHTML.Append("	   font-size:20px; font-weight:600;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .wizard-final-header{ ")
        vPageHTML.Append("	   margin-bottom:25px; display:block;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .wizard-final{ ")
        vPageHTML.Append("	   margin-bottom:10px; display:block;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .wizard-final-section{ ")
        vPageHTML.Append("	   display:block; margin-bottom:20px; margin-left:20px; margin-top:2px !important;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .wizard-folders{ ")
        vPageHTML.Append("	   text-align:left;")
        vPageHTML.Append("	   margin:30px 0px 10px 20px;")
        vPageHTML.Append("	   color:#" & g_programColors.cPageFontColor & ";")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .wizard-pad{ ")
        vPageHTML.Append("	   margin-top:55px; margin-bottom:10px;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .wizard-desc{ ")
        vPageHTML.Append("	   margin-bottom:12px; width:600px; word-wrap: break-word;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .wizard-pad1{ ")
        vPageHTML.Append("	   margin-bottom:10px;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .wizard-desc1{ ")
        vPageHTML.Append("	   margin-bottom:12px; ")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .wizard-folder-display{ ")
        vPageHTML.Append("	   margin-top:8px; white-space:nowrap;")
        vPageHTML.Append(" } ")
        ' The zero transition duration makes each progress update show its width at once instead
        ' of animating.
        vPageHTML.Append(" .progress-bar { ")
        vPageHTML.Append("     background-color: #" & g_programColors.cPageHighlight & ";")
        vPageHTML.Append("     color: #" & g_programColors.cPageFontColor & ";")
        vPageHTML.Append("     box-shadow: none;")
        vPageHTML.Append("     transition-duration: 0s;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .progress { ")
        vPageHTML.Append("     border-radius: 0px;")
        vPageHTML.Append("     background-color: #" & g_programColors.cPageFontColor & ";")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .wizard-center{ ")
        vPageHTML.Append("	   margin: 0px auto auto auto; ")
        vPageHTML.Append("	   width: 300px; ")
        vPageHTML.Append("	   height: 150px; ")
        vPageHTML.Append("	   text-align:center;")
        vPageHTML.Append("	   border: 2px solid " & vBtnBorderColor & ";")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .folder-center{ ")
        vPageHTML.Append("	   margin: 20px auto auto auto; ")
        vPageHTML.Append("	   width: 600px; ")
        vPageHTML.Append(" } ")
        ' Description links keep a fixed blue colour with an underline, independent of the program
        ' colour scheme.
        vPageHTML.Append(" a.desc-hyperlink{ ")
        vPageHTML.Append("     color:#337ab7 !important;")
        vPageHTML.Append("     text-decoration:underline !important;")
        vPageHTML.Append("     cursor:pointer !important;")
        vPageHTML.Append(" } ")
        ' Dashed drop zone on step 1. Its text and border use the stronger, 60-offset background
        ' colour.
        vPageHTML.Append(" .wizard-dragdrop{ ")
        vPageHTML.Append("	   font-size:18px; font-weight:400; color:" & vBtnBorderColor & ";")
        vPageHTML.Append("	   margin-bottom: 30px; ")
        vPageHTML.Append("	   width: 93%; ")
        vPageHTML.Append("	   text-align:center;")
        vPageHTML.Append("	   border: 2px dashed " & vBtnBorderColor & ";")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .wizard-section{ ")
        vPageHTML.Append("	   display:block; margin-bottom:20px;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .import-progress-status{ ")
        vPageHTML.Append("	   display:block; margin-bottom:8px;")
        vPageHTML.Append(" } ")
        ' Wizard overlay: hidden by default and fixed over the whole window above every other
        ' layer. The click handler in the startup script hides it again.
        vPageHTML.Append(" div.wizard-overlay { ")
        vPageHTML.Append("   background: url(../graphics/black75.png); ")
        vPageHTML.Append("   display:none; width:100%; height:100%; z-index:10001; top:0px; left:0; position:fixed;")
        vPageHTML.Append("	 color:#" & g_programColors.cPageFontColor & ";")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" #import-status-container{ ")
        vPageHTML.Append(" } ")
        vPageHTML.Append("</style>")

        createEZFPBackgroundImages()

        ' Marks the matching browser page as blank and removes the context menu from that browser
        ' control (WebBrowser1 for videos, WebBrowser2 for images).
        Select Case typ
            Case ezFPMediaPageType.videos
                isVideoBlankPage = True
                WebBrowser1.ContextMenuStrip = Nothing
                Dim vVideoBackgroundImage As String = LocalAppDataFolder & "\graphics\ezfp-background-videos.png"
            Case ezFPMediaPageType.slideshow
                isImageBlankPage = True
                WebBrowser2.ContextMenuStrip = Nothing
                Dim vImageBackgroundImage As String = LocalAppDataFolder & "\graphics\ezfp-background-images.png"
        End Select

        ' [EZFPBGIMAGE] is a placeholder inside the body style. It is replaced with an empty
        ' string before the method returns, so this page never gets a background image.
        vPageHTML.Append("</HEAD><BODY style=""background-color:#" & g_programColors.cPageBackcolor & "; color:#" & g_programColors.cPageFontColor & ";[EZFPBGIMAGE]"">")

        Select Case typ
            Case ezFPMediaPageType.videos
                ' Videos pass firstTimeUserStep <> "3" as one flag. Images pass both
                ' firstTimeUserStep = "3" and its negation at different positions. Both branches
                ' then add drop-target components for their media type.
                doGenerateVideoHeader(vPageHTML, 0, False, "", True, firstTimeUserStep <> "3", True)
                doAddDropTargetComponents(vPageHTML, mediaTypes.movie)
            Case ezFPMediaPageType.slideshow
                doGenerateImageHeader(vPageHTML, firstTimeUserStep = "3", "", "", "", "", False, True, firstTimeUserStep <> "3", 5, True)
                doAddDropTargetComponents(vPageHTML, mediaTypes.picture)
        End Select

        vPageHTML.Append("<div class='wizard-overlay'>")
        vPageHTML.Append("</div>")
        vPageHTML.Append("<div class='maincontainer' style='display:inline; width:100%;' id='maincontainer'>")

        vPageHTML.Append("<div id='container' class='container' style='margin-top:0px; max-width:1000px;'>")

        vPageHTML.Append("<div style='display:block; margin-bottom:10px; margin-left:4px;' class='hh4bold'>New To RenreTec?</div>")
        ' IIf picks "videos" only for the videos type. Any other typ reads as images.
        vPageHTML.Append("<div style='display:block; margin-bottom:30px; margin-left:4px;' class='hh4'>Start adding " & IIf(typ = ezFPMediaPageType.videos, "videos", "images") & " to your media collection</div>")
        vPageHTML.Append(" <div id=""smartwizard""> ")

        ' Each step-list anchor's href must match the id of a step div below, and both must use
        ' the same vTotalSteps arithmetic. The content keys passed to GetWizardStepContent are
        ' fixed: 1 for folders, 2 for options, 99 for plugins, 3 for confirm. This holds even when
        ' confirm is shown as step 4.
        Select Case typ
            Case ezFPMediaPageType.videos
                vPageHTML.Append("     <ul> ")
                vPageHTML.Append("         <li><a href=""#step-1"">Step 1<br /><small>Add video folders</small></a></li> ")
                vPageHTML.Append("         <li><a href=""#step-2"">Step 2<br /><small>Configure options</small></a></li> ")
                If My.Settings.ShowWizardPlugins Then
                    vPageHTML.Append("         <li><a href=""#step-" & CStr(vTotalSteps - 1) & """>Step " & CStr(vTotalSteps - 1) & "<br /><small>Choose plugins</small></a></li> ")
                End If
                vPageHTML.Append("         <li><a href=""#step-" & CStr(vTotalSteps) & """>Step " & CStr(vTotalSteps) & "<br /><small>Confirm and import videos</small></a></li> ")
                vPageHTML.Append("     </ul> ")
                vPageHTML.Append("     <div> ")
                vPageHTML.Append("         <div id=""step-1""> ")
                vPageHTML.Append("          <div class=""ezfp-step-inside-div""> ")
                ' Step 1 holds the drop zone and a button with data-wizard 1 and data-idx 0. The
                ' delegated .wizarditem handler sends both attributes to doNewUserSetupWizard. The
                ' folder list from GetWizardStepContent(typ, 1) is rendered inside the zone.
                vPageHTML.Append("<div class=""wizard-dragdrop"">")
                vPageHTML.Append("<div class=""wizard-section"" style=""margin-top:10px;"">" & vDragDropText & "</div>")
                vPageHTML.Append("<div class=""wizard-section"" style=""font-size:16px;"">or</div>")
                vPageHTML.Append("<button data-wizard=""1"" data-idx=""0"" class=""btn btn-default wizarditem"" type=""button""><span class=""glyphicon glyphicon-folder-open""></span>Choose video folders</button>")
                vPageHTML.Append("<div class=""wizard-folders"">")
                vPageHTML.Append(GetWizardStepContent(typ, 1))
                vPageHTML.Append("</div>")
                vPageHTML.Append("</div>")
                vPageHTML.Append("          </div> ")
                vPageHTML.Append("         </div> ")
                vPageHTML.Append("         <div id=""step-2""> ")
                vPageHTML.Append("          <div class=""ezfp-step-inside-div""> ")
                vPageHTML.Append(GetWizardStepContent(typ, 2))
                vPageHTML.Append("          </div> ")
                vPageHTML.Append("         </div> ")
                If My.Settings.ShowWizardPlugins Then
                    vPageHTML.Append("         <div id=""step-" & CStr(vTotalSteps - 1) & """> ")
                    vPageHTML.Append("          <div class=""ezfp-step-inside-div""> ")
                    vPageHTML.Append(GetWizardStepContent(typ, 99))
                    vPageHTML.Append("          </div> ")
                    vPageHTML.Append("         </div> ")
                End If
                vPageHTML.Append("         <div id=""step-" & CStr(vTotalSteps) & """> ")
                ' The hidden import-progress block is placed just before the final step's content,
                ' inside the same step div.
                addWizardImportProgress(vPageHTML)
                vPageHTML.Append("          <div id=""ezfp-final-step"" class=""ezfp-step-inside-div""> ")
                vPageHTML.Append(GetWizardStepContent(typ, 3))
                vPageHTML.Append("          </div> ")
                vPageHTML.Append("         </div> ")
                vPageHTML.Append("     </div> ")
            ' The image wizard has the same structure with three fixed steps and no plugin step.
            Case ezFPMediaPageType.slideshow
                vPageHTML.Append("     <ul> ")
                vPageHTML.Append("         <li><a href=""#step-1"">Step 1<br /><small>Add image folders</small></a></li> ")
                vPageHTML.Append("         <li><a href=""#step-2"">Step 2<br /><small>Configure options</small></a></li> ")
                vPageHTML.Append("         <li><a href=""#step-3"">Step 3<br /><small>Confirm and import images</small></a></li> ")
                vPageHTML.Append("     </ul> ")
                vPageHTML.Append("     <div> ")
                vPageHTML.Append("         <div id=""step-1""> ")
                vPageHTML.Append("          <div class=""ezfp-step-inside-div""> ")
                vPageHTML.Append("<div class=""wizard-dragdrop"">")
                vPageHTML.Append("<div class=""wizard-section"" style=""margin-top:10px;"">" & vDragDropText & "</div>")
                vPageHTML.Append("<div class=""wizard-section"" style=""font-size:16px;"">or</div>")
                vPageHTML.Append("<button data-wizard=""1"" data-idx=""0"" class=""btn btn-default wizarditem"" type=""button""><span class=""glyphicon glyphicon-folder-open""></span>Choose image folders</button>")
                vPageHTML.Append("<div class=""wizard-folders"">")
                vPageHTML.Append(GetWizardStepContent(typ, 1))
                vPageHTML.Append("</div>")
                vPageHTML.Append("</div>")
                vPageHTML.Append("          </div> ")
                vPageHTML.Append("         </div> ")
                vPageHTML.Append("         <div id=""step-2""> ")
                vPageHTML.Append("          <div class=""ezfp-step-inside-div""> ")
                vPageHTML.Append(GetWizardStepContent(typ, 2))
                vPageHTML.Append("          </div> ")
                vPageHTML.Append("         </div> ")
                vPageHTML.Append("         <div id=""step-3""> ")
                addWizardImportProgress(vPageHTML)
                vPageHTML.Append("          <div id=""ezfp-final-step"" class=""ezfp-step-inside-div""> ")
                vPageHTML.Append(GetWizardStepContent(typ, 3))
                vPageHTML.Append("          </div> ")
                vPageHTML.Append("         </div> ")
                vPageHTML.Append("     </div> ")
        End Select

        vPageHTML.Append(" </div> ")

        vPageHTML.Append("</div>")
        vPageHTML.Append("</div>")

        vPageHTML.Append("<script type='text/javascript'>")
        vPageHTML.Append("$(document).ready(function() { ")

        ' Bound before SmartWizard starts so step changes are always reported. The host stores
        ' stepNumber through setWizardStep, and the next build feeds it back as the selected
        ' option, so both use SmartWizard's index.
        vPageHTML.Append(" $(""#smartwizard"").on(""showStep"", function(e, anchorObject, stepNumber, stepDirection, stepPosition) { ")
        vPageHTML.Append("    window.external.setWizardStep(" & typ & ", stepNumber); ")
        vPageHTML.Append(" }); ")

        vPageHTML.Append(" $('#smartwizard').smartWizard({  ")
        ' Opens the wizard on the last step recorded for this media type.
        vPageHTML.Append("         selected: " & CStr(If(typ = ezFPMediaPageType.videos, videoWizardStep, imageWizardStep)) & ",  ")
        vPageHTML.Append("         theme: 'arrows', ")
        vPageHTML.Append("         transitionEffect: 'fade', ")
        vPageHTML.Append("         showStepURLhash: false, ")
        vPageHTML.Append("         keyNavigation: false, ")
        ' SmartWizard indices start at 0. Example: with no video folders and plugins on, [1,2,3]
        ' leaves only index 0, the folder step, reachable. With folders present but
        ' newUserSelectedThumbnailSetup false, indices 0 and 1 stay open and the later steps stay
        ' locked. When neither condition applies, no disabledSteps option is emitted and every
        ' step is open.
        Select Case typ
            Case ezFPMediaPageType.videos
                If gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList.Count() = 0 Then
                    If My.Settings.ShowWizardPlugins Then
                        vPageHTML.Append("         disabledSteps: [1,2,3], ")
                    Else
                        vPageHTML.Append("         disabledSteps: [1,2], ")
                    End If
                Else
                    If Not newUserSelectedThumbnailSetup() Then
                        If My.Settings.ShowWizardPlugins Then
                            vPageHTML.Append("         disabledSteps: [2,3], ")
                        Else
                            vPageHTML.Append("         disabledSteps: [2], ")
                        End If
                    End If
                End If
            ' The image wizard is gated only on having folders: with none, it is locked to step
            ' index 0.
            Case ezFPMediaPageType.slideshow
                If gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList.Count() = 0 Then
                    vPageHTML.Append("         disabledSteps: [1,2], ")
                End If
        End Select
        ' The last option in the object literal carries no trailing comma. Every optional line
        ' above ends with a comma so the options object stays valid whichever branch runs.
        vPageHTML.Append("         toolbarSettings: {toolbarPosition: 'bottom'} ")
        vPageHTML.Append(" }); ")

        ' Menu and breadcrumb handlers are added inside the same ready function. Filter listeners
        ' are added only when filters exist, with 0 for videos and 1 for images.
        Select Case typ
            Case ezFPMediaPageType.videos
                doAddVideoPageMenuClickEventHandlers(vPageHTML, True)
                doAddVideoBreadCrumbListeners(vPageHTML, 1, True)
                If g_ezfp_video_filters.hasFilters Then
                    doAddMediaFilterListeners(vPageHTML, 0, True)
                End If
            Case ezFPMediaPageType.slideshow
                doAddImagePageMenuClickEventHandlers(vPageHTML, True)
                doAddImageBreadCrumbListeners(vPageHTML, 1, True)
                If g_ezfp_image_filters.hasFilters Then
                    doAddMediaFilterListeners(vPageHTML, 1, True)
                End If
        End Select
        doAddHeaderMenuEvents(vPageHTML, True)
        ' Handlers are delegated from body, so elements inserted into the steps after load still
        ' fire them. Most click handlers stop propagation so a click on one wizard element does
        ' not also trigger body-level handlers.
        vPageHTML.Append("  $('body').on('click', '.wizarditem', function(event){ ")
        vPageHTML.Append("      window.external.doNewUserSetupWizard($(this).attr('data-wizard'), $(this).attr('data-idx')); ")
        vPageHTML.Append("      event.stopPropagation(); ")
        ' Settings buttons open the host settings at index 0 for video settings and 2 for image
        ' settings.
        vPageHTML.Append("  }).on('click', '#ezfp-show-videosettings', function(event){ ")
        vPageHTML.Append("      window.external.displaySettings(0); ")
        vPageHTML.Append("      event.stopPropagation(); ")
        vPageHTML.Append("  }).on('click', '#ezfp-show-imagesettings', function(event){ ")
        vPageHTML.Append("      window.external.displaySettings(2); ")
        vPageHTML.Append("      event.stopPropagation(); ")
        ' Both the thumbnail text field and the radio buttons report under wizard code 10. The
        ' field sends index 0 plus its text when it loses focus. A radio button sends its data-v
        ' attribute parsed as an integer.
        vPageHTML.Append("  }).on('blur', '#existing-video-thumbnail', function(event){ ")
        vPageHTML.Append("      window.external.doNewUserSetupWizard(10, 0, $(this).val()); ")
        vPageHTML.Append("  }).on('click', '.ezfp-radio-button', function(event){ ")
        vPageHTML.Append("      window.external.doNewUserSetupWizard(10, parseInt($(this).attr('data-v'))); ")
        vPageHTML.Append("      event.stopPropagation(); ")
        vPageHTML.Append("  }).on('click', 'div.wizard-overlay', function(){ ")
        vPageHTML.Append("      $(this).hide(); ")
        ' Hovering a folder row swaps its folder icon for a remove icon. Both are found by the id
        ' prefix plus the row's data-idx, so those ids must be unique per row.
        vPageHTML.Append("  }).on('mouseenter', '.ezfp-folder', function(){ ")
        vPageHTML.Append("      $('#folder' + $(this).attr('data-idx')).hide(); ")
        vPageHTML.Append("      $('#remove' + $(this).attr('data-idx')).show(); ")
        vPageHTML.Append("  }).on('mouseleave', '.ezfp-folder', function(){ ")
        vPageHTML.Append("      $('#folder' + $(this).attr('data-idx')).show(); ")
        vPageHTML.Append("      $('#remove' + $(this).attr('data-idx')).hide(); ")
        vPageHTML.Append("  }); ")

        ' Closes the document-ready function opened at the start of the script.
        vPageHTML.Append("  }); ")
        vPageHTML.Append("</script>")

        vPageHTML.Append("</body></html>")
        ' Strips the background-image placeholder written into the body style.
        Return vPageHTML.ToString.Replace("[EZFPBGIMAGE]", "")
    End Function

    ''' <summary>
    ''' Called from the page's showStep handler. Keeps the last shown step per media type, and the
    ''' next page build reads it. Types other than videos and slideshow are ignored.
    ''' </summary>
    Sub setWizardStep(typ As Integer, stepNumber As Integer)
        Select Case typ
            Case ezFPMediaPageType.videos
                videoWizardStep = stepNumber
            Case ezFPMediaPageType.slideshow
                imageWizardStep = stepNumber
        End Select
    End Sub

    ''' <summary>
    ''' Writes the import-progress block with fixed element ids, so it must appear only once per
    ''' page. Each branch calls it once, in its final step. The outer container starts with
    ''' display:none. The bar's container uses visibility:hidden, so it keeps its space while
    ''' invisible. The bar starts at 0% with ARIA range 0 to 100.
    ''' </summary>
    Private Sub addWizardImportProgress(ByRef vPageHTML As StringBuilder)
        vPageHTML.Append("  <div id='import-status-container' class='ezfp-step-inside-div' style='display:none;'>")
        vPageHTML.Append("      <div id='import-status-msg-header' class='wizard-font7' style='display:block; margin-bottom:15px;'>Import Progress</div>")
        vPageHTML.Append("      <div id='import-status' class='wizard-font5' style='display:block; margin-bottom:15px; width:450px; overflow:hidden; white-space:nowrap; text-overflow:ellipsis;'>Please wait...</div>")
        vPageHTML.Append("<div class='progress' id='import-progress-container' style='visibility:hidden; width:450px;'>")
        vPageHTML.Append("<div class='progress-bar' id='import-progress' role='progressbar' style='width:0%;' aria-valuenow='0' aria-valuemin='0' aria-valuemax='100'>0%</div>")
        vPageHTML.Append("</div>")
        vPageHTML.Append("  </div>")
    End Sub
#End Region

End Class

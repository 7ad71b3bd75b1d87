' Dialog for viewing and editing one cast member or tag. setMyMediaArtData must run first, because
' every other method reads _EZFPMediaArtData and source; it loads the record into hidden text
' boxes and builds two generated HTML pages. One page, in wbEditTagCast, edits the image, name,
' character, category and description; the other, in wbTagInfo, shows where the tag is assigned.
' Both pages call back into the form through window.external. Name and character edits reach
' txtName and txtCharacter, whose TextChanged handlers either rename the tag at once (source 3 to
' 5) or mark the record for a database update when the form closes (source 1 and 2). The CTRL+E
' and Escape hotkeys are registered while the edit page is built and released in FormClosing.
Option Explicit On
Imports System.Text

<System.Runtime.InteropServices.ComVisible(True), System.Security.Permissions.PermissionSet(Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
Partial Public Class frmEditCast
    Inherits EZFPManagedContainer

    ''' <summary>
    ''' Record being edited. It is held by reference, so changes to Category and Tag made here are
    ''' also seen by whoever passed it in.
    ''' </summary>
    Private _EZFPMediaArtData As EZFPMediaArtData
    ''' <summary>
    ''' Image path shown on the edit page. doInitCastTagInfo, doUpdateCastImage and doClearTagImage
    ''' recompute it, and doClearTagImage compares it against the placeholder images.
    ''' </summary>
    Public _imgfile As String = ""
    ''' <summary>
    ''' Public flag that is True while the pointer is over the side web page, kept up to date by the
    ''' mouse handlers attached in wbTagWebDetails_DocumentCompleted.
    ''' </summary>
    Public htmldocTMDB_Focus As Boolean = False
    ''' <summary>
    ''' Set when a change needs work at close; FormClosing only writes to the database and returns
    ''' OK when this is True.
    ''' </summary>
    Private ismodified As Boolean
    ''' <summary>
    ''' Public and reset by setMyMediaArtData; when it is True at close, a modified record still
    ''' returns DialogResult.Cancel instead of OK.
    ''' </summary>
    Public isnavevent As Boolean
    ''' <summary>
    ''' Marks that the name text changed after loading; for source 1 it decides whether FormClosing
    ''' also runs the global tag rename.
    ''' </summary>
    Private isnamemodified As Boolean
    ''' <summary>
    ''' Database key of the mediaart row, copied from the record and used in the UPDATE issued at
    ''' close.
    ''' </summary>
    Private ID As Integer
    ''' <summary>
    ''' Gate for the TextChanged handlers: it stays False while setMyMediaArtData fills the text
    ''' boxes, so loading a record never counts as an edit.
    ''' </summary>
    Private init As Boolean
    Private hasnoimage As Boolean
    ''' <summary>
    ''' Mode selector used throughout: 1 and 2 edit a performer row (2 opens straight onto the first
    ''' web tab), while 3, 4 and 5 show tag info, rename tags immediately and skip the character
    ''' field.
    ''' </summary>
    Private source As Integer
    Private lastsource As Integer
    Private dimensionsInit As Boolean
    ''' <summary>
    ''' True when the caller edits a real cast entry; it keeps the person placeholder image and
    ''' allows doUpdateMediaInfoCast to refresh the media info cast strip.
    ''' </summary>
    Private IsCast As Boolean = False

    ''' <summary>
    ''' The Load handler has no Handles clause, so it is attached here after the designer controls
    ''' exist.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler Me.Load, AddressOf frmEditCast_Load
    End Sub

    ''' <summary>
    ''' Entry point that loads a record before the form is shown. The record is passed ByRef, so
    ''' category and tag changes made later are visible to the caller. _IsCast defaults to False.
    ''' </summary>
    Public Sub setMyMediaArtData(ByRef EZFPMediaArtData1 As EZFPMediaArtData, ByVal imgfile As String, ByVal _source As Integer, Optional ByVal _IsCast As Boolean = False)
        ' init is cleared first so the text box assignments below do not fire edit logic; it is
        ' set back to True once the fields hold the loaded values.
        init = False
        isnavevent = False
        hasnoimage = False

        _EZFPMediaArtData = EZFPMediaArtData1
        source = _source
        IsCast = _IsCast
        ID = _EZFPMediaArtData.ID
        lblTag.Text = _EZFPMediaArtData.Tag
        ' Drops any query string, such as the "?ticks" suffix doUpdateMediaInfoCast appends to
        ' force a reload, so only the file path is kept.
        If imgfile.Contains("?") Then
            imgfile = imgfile.Substring(0, imgfile.IndexOf("?"))
        End If
        ' Name2 is appended with a single space only when it is non-empty; for example, Name1
        ' "Ann" and Name2 "" give "Ann", not "Ann ".
        txtName.Text = _EZFPMediaArtData.Name1 & If(_EZFPMediaArtData.Name2.Length > 0, " " & _EZFPMediaArtData.Name2, "")

        txtCharacter.Text = _EZFPMediaArtData.Description
        ismodified = False
        isnamemodified = False
        ' From here on, name and character changes count as edits.
        init = True
        _imgfile = imgfile
        lastsource = source
        ' Sources 3, 4 and 5 are titled as tag info, and every other source as a cast edit.
        Select Case source
            Case 3, 4, 5
                Me.Text = "Tag Info"
            Case Else
                Me.Text = "Edit Cast"
        End Select
        Me.CenterToScreen()

        dimensionsInit = True

        ' If this form instance already had the web panel open, the site last shown (its id is
        ' kept in wbTagWebDetails.Tag by doNavWebHelper) is searched again for the newly loaded
        ' name.
        If splitDetailsAndWeb.Panel2Collapsed = False Then
            If wbTagWebDetails.Tag > 0 Then
                doNavWebHelper(wbTagWebDetails.Tag)
            End If
        End If
        ' Source 2 hides the details tab, opens the first website tab and returns before either
        ' HTML page is built; every other source shows the details tab and builds both pages.
        Select Case source
            Case 2
                lblShowDetails.Visible = False
                ' tabClick with a non-zero id collapses the details panel and navigates the web
                ' panel through doNavWebHelper.
                tabClick(1, lblShowTMDB)
                Exit Sub
            Case Else
                lblShowDetails.Visible = True
                tabClick(0, lblShowDetails)
        End Select
        ' The edit page is built before the assigned-details page.
        doInitCastTagInfo()

        doInitCastTagDetails()
    End Sub

    ''' <summary>
    ''' Colours for the .ezfp-header-row rows: cmd 1 gives the background, either #f0f0f0 or the
    ''' program page header colour depending on isLightColor; cmd 2 gives the selected-header colour
    ''' as the text colour. Any other cmd returns an empty string.
    ''' </summary>
    Private Function getTagDetailsHeaderColor(ByVal cmd As Integer) As String
        Dim tcolor As String = ""
        Select Case cmd
            Case 1
                tcolor = If(isLightColor(New Drawing.Color, False, 220), "#f0f0f0", "#" & g_programColors.cPageHdrBackcolor)
            Case 2
                tcolor = "#" & g_programColors.cPageHdrSelected
        End Select
        Return tcolor
    End Function

    Private Shared Function toJSString(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Dim sb As New StringBuilder
        For Each c As Char In value
            Select Case c
                ' Encoding < > and & as well as the quotes keeps a value such as "</script>" from
                ' closing the surrounding script element.
                Case "\"c, """"c, "'"c, "<"c, ">"c, "&"c
                    sb.Append("\u").Append(AscW(c).ToString("x4"))
                Case Else
                    ' Control characters below 32, and U+2028 and U+2029 (which JavaScript treats
                    ' as line terminators), would break a string literal, so they are escaped the
                    ' same way.
                    If AscW(c) < 32 OrElse c = ChrW(&H2028) OrElse c = ChrW(&H2029) Then
                        sb.Append("\u").Append(AscW(c).ToString("x4"))
                    Else
                        sb.Append(c)
                    End If
            End Select
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Fills wbTagInfo with the list of places the tag is assigned. The first time, it writes and
    ''' loads a shell page whose #assigned div shows a processing image. On later calls only that
    ''' div is reset. In both cases it then asks frmMain to compute the assignments for the tag.
    ''' </summary>
    Private Sub doInitCastTagDetails()
        ' A document only exists after the shell page has loaded once, so later records for this
        ' form reuse the page instead of rewriting the file.
        If IsNothing(wbTagInfo.Document) Then
            Dim vPageHTML As New StringBuilder
            vPageHTML.Append(doGenerateHeaderStyleAndScripts("", False, 0, False, False, False, " style='height:100%' ", True, True, "", False, "window", False, 0, False, -1, False, False, False, False, False, False, False, True, False, True, False, False, False, False, False, False))
            vPageHTML.Append(" <style type='text/css'>")
            vPageHTML.Append(" .oddrow{background-color:#F2F2F2;}")
            vPageHTML.Append(" .ezfp-header{font-family:Roboto,arial,sans-serif; font-weight:bold; font-size:24px; color:#000000; margin-bottom:5px;}")
            vPageHTML.Append(" .ezfp-header-category{font-family:Roboto,arial,sans-serif; font-weight:normal; font-size:12px; color:" & If(isLightColor(New Drawing.Color, False, 220), "#" & g_programColors.cPageHdrForecolor, ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageHdrBackcolor, New Drawing.Color, 30, True))) & "; margin-top:4px; margin-bottom:4px;}")
            vPageHTML.Append(" .ezfp-header-row{font-family:""Helvetica Neue"", Helvetica, Arial, sans-serif; font-weight:600; font-size:14px; background-color:" & getTagDetailsHeaderColor(1) & "; color:" & getTagDetailsHeaderColor(2) & "; padding:4px 4px 4px 6px; margin-top:10px; margin-bottom:5px;}")
            vPageHTML.Append(" .ezfp-row{font-family:""Helvetica Neue"", Helvetica, Arial, sans-serif; font-weight:normal; font-size:14px; padding:4px 2px 4px 5px; margin-bottom:5px;}")
            vPageHTML.Append(" .ezfp-row-spacer{padding-bottom:20px; }")
            vPageHTML.Append(" .ezfp-tag-header{display:inline-block; vertical-align:top;}")
            vPageHTML.Append(" .drow{ ")
            vPageHTML.Append("     cursor:pointer; ")
            vPageHTML.Append(" } ")
            vPageHTML.Append(" .drow:hover{ ")
            vPageHTML.Append("     color:#337ab7; ")
            vPageHTML.Append("     text-decoration:underline; ")
            vPageHTML.Append(" } ")
            vPageHTML.Append(" </style>")
            vPageHTML.Append("</HEAD><BODY style='padding:0px 0px 0px 10px; height:96%; background-color:#ffffff;'>")
            vPageHTML.Append("<div style='background-color:#ffffff; min-height:100%;'>")
            vPageHTML.Append("<div id=""assigned"" style=""width:90%; display:inline-block;"">")
            vPageHTML.Append("<img border=0 src='../graphics/processing.gif'>")
            vPageHTML.Append("</div>")
            vPageHTML.Append("</div>")

            'add the script
            vPageHTML.Append("<script type='text/javascript'>")
            ' Any div.drow that is inserted later into #assigned is handled through this delegated
            ' click. It passes the row text and its data-type and data-id attributes to
            ' doNavMediaItemWrapper.
            vPageHTML.Append("jQuery(document).ready(function($){ ")
            vPageHTML.Append("$('body').on('click', 'div.drow', function(){  ")
            vPageHTML.Append("  window.external.doNavMediaItemWrapper($(this).text(), $(this).attr('data-type'), $(this).attr('data-id'));")
            vPageHTML.Append("});")
            vPageHTML.Append("});")
            vPageHTML.Append("</script>")

            vPageHTML.Append("</body></html>")
            ' The page is written to the temp folder and navigated as a file, so relative paths
            ' such as ../graphics/processing.gif resolve against that folder.
            QuickWriteFile(LocalAppDataTempFolder & "\edit_tagcastdetails.htm", vPageHTML.ToString, False, False)

            ' bWebWait is cleared by wbTagInfo_DocumentCompleted. The loop pumps messages with
            ' DoEvents so that event can fire, and gives up once elapsedTime passes 3, so script
            ' run against #assigned afterwards finds a loaded page.
            bWebWait = True
            wbTagInfo.Navigate(LocalAppDataTempFolder & "\edit_tagcastdetails.htm")
            elapsedTimerInit()
            Do While bWebWait
                If elapsedTime() > 3 Then Exit Do
                DoEvents(False)
            Loop
            ' The context menu is switched on only after the wait, whether or not the load
            ' finished.
            wbTagInfo.IsWebBrowserContextMenuEnabled = True
        Else
            ' Puts the processing placeholder back while the new record's assignments are
            ' computed.
            doSetAssignedDetails("<img border=0 src='../graphics/processing.gif'>")
        End If

        ' The second argument, 1, is passed as is to frmMain.doTagAssignedProcess for the current
        ' tag.
        frmMain.doTagAssignedProcess(_EZFPMediaArtData.Tag, 1)
    End Sub

    ''' <summary>
    ''' Replaces the #assigned div's content with the given HTML. The HTML is placed in a
    ''' single-quoted JavaScript string, so backslashes and quotes are escaped first.
    ''' </summary>
    Public Sub doSetAssignedDetails(ByVal assigned As String)
        ' Backslashes must be doubled before the quotes are escaped, otherwise the backslashes
        ' added for the quotes would be doubled too; for example, it's becomes it\'s.
        assigned = Replace(assigned, "\", "\\")
        assigned = Replace(Replace(assigned, "'", "\'"), """", "\""")

        ' The last argument, False, is passed the same way in all three calls.
        execJSScript(wbTagInfo, "document.getElementById('assigned').innerHTML = '" & assigned & "';", False)
        ' The stylesheet colours were fixed when the shell page was written, so the current
        ' program colours are re-applied to the header rows, including rows that were just
        ' inserted.
        execJSScript(wbTagInfo, "$('.ezfp-header-row').css('background-color','" & getTagDetailsHeaderColor(1) & "');", False)
        execJSScript(wbTagInfo, "$('.ezfp-header-row').css('color','" & getTagDetailsHeaderColor(2) & "');", False)
    End Sub

    ''' <summary>
    ''' Appends a category dropdown built with the jQuery ddslick plugin. Its entries are the
    ''' categories from searchCrit, excluding the recent-tags category, and currentValue is
    ''' preselected. When the user picks an entry, its text is sent to doUpdateTagCategory.
    ''' </summary>
    Private Sub addTagCategoryDropdown(ByRef vPageHTML As StringBuilder, ByVal currentValue As String)
        Dim cmdAssignmentIDArray As String = ""
        Dim currentIndex As Integer = 0
        Dim ddw As Integer = 250
        Dim ddh As Integer = 0
        Dim divCategory As String = "ezfp-tag-category"
        Dim tArray() As String

        ' Each searchCrit entry's second field goes through doParseAssignmentAndTagCategory, which
        ' may rewrite ttag ByRef before it is filtered and has its angle brackets stripped.
        For i As Integer = 0 To searchCrit.Count - 1
            Dim tpid As String = ""
            Dim ttag As String = searchCrit(i)(1)
            doParseAssignmentAndTagCategory(tpid, ttag)
            ' The recent-tags pseudo category is not a real destination, so it never appears in
            ' the list.
            If Not ttag = EZFP_RECENT_TAGS Then
                If cmdAssignmentIDArray.Length > 0 Then cmdAssignmentIDArray &= UDELIM
                cmdAssignmentIDArray &= ttag.Replace("<", "").Replace(">", "")
            End If

        Next
        ' The uncategorized entry is added only when the record is currently uncategorized, so the
        ' dropdown can still show the current value.
        If currentValue.Equals(EZFP_UNCATEGORIZED_TAGS) AndAlso cmdAssignmentIDArray.Contains(EZFP_UNCATEGORIZED_TAGS) = False Then
            If cmdAssignmentIDArray.Length > 0 Then cmdAssignmentIDArray &= UDELIM
            cmdAssignmentIDArray &= EZFP_UNCATEGORIZED_TAGS
        End If
        ' With no categories at all, Split returns a single empty entry, so the dropdown then has
        ' one blank item.
        tArray = Split(cmdAssignmentIDArray, UDELIM)
        vPageHTML.Append("<div class='ezfp-filter-options'>")

        vPageHTML.Append("<label style=""display:block !important;"" class=""ezfp-edit-label"" for=""" & divCategory & """>Category</label>")
        vPageHTML.Append("<div id=""" & divCategory & """>")
        vPageHTML.Append("</div>")

        vPageHTML.Append("</div>")

        vPageHTML.Append("<script type='text/javascript'>")
        vPageHTML.Append("$(document).ready(function() { ")
        vPageHTML.Append("var ddData = [ ")
        For i As Integer = 0 To tArray.Length - 1
            If i > 0 Then
                vPageHTML.Append(", ")
            End If

            ' The match ignores case. If nothing matches, currentIndex stays 0 and the first entry
            ' is preselected.
            If LCase(tArray(i)).Equals(LCase(currentValue)) Then currentIndex = i
            ' Item values are 1-based while defaultSelectedIndex is 0-based; for example,
            ' categories Cast and Genre with current value "genre" give data [{Cast,1},{Genre,2}]
            ' and index 1.
            vPageHTML.Append("{ text: """ & toJSString(tArray(i)) & """, value: " & i + 1 & " }")
        Next
        vPageHTML.Append("]; ")
        ' The width is fixed at 250, and a height option is written only when ddh is positive,
        ' which it never is here.
        vPageHTML.Append("$(""#" & divCategory & """).ddslick({data: ddData, defaultSelectedIndex:" & currentIndex & ", background:'#fff', width:" & ddw & ", " & If(ddh > 0, "height:" & ddh & ", ", "") & " selectText: '&nbsp;' ")
        ' Only the selected text is passed back, so the category is identified by its name, not by
        ' its value.
        vPageHTML.Append(",onSelected: function(ddData){window.external.doUpdateTagCategory(ddData.selectedData.text);}")
        vPageHTML.Append("}); ")
        vPageHTML.Append("}); ")
        vPageHTML.Append("</script>")
    End Sub
    ''' <summary>
    ''' Callback from the category dropdown. If the chosen category is the current one, compared
    ''' without regard to case, nothing happens. Otherwise it asks the user to confirm and moves the
    ''' tag through frmSettings.
    ''' </summary>
    Public Sub doUpdateTagCategory(ByVal category As String)
        If Not LCase(_EZFPMediaArtData.Category).Equals(LCase(category)) Then
            ' Toggling edit mode twice runs the save branch of toggleEditMode, which pushes
            ' pending description, name and character changes through their callbacks, and then
            ' returns the page to edit mode before the dialog appears.
            execJSScript(wbEditTagCast, "toggleEditMode(); toggleEditMode();", True)
            ' The tag and category names are HTML-encoded because the message box text is rendered
            ' as markup with bold tags.
            If frmEZFPMessageBox.showEZFPMsgBox("Move <b>" & System.Net.WebUtility.HtmlEncode(_EZFPMediaArtData.Tag) & "</b> to <b>" & System.Net.WebUtility.HtmlEncode(category) & "</b>?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
                Dim lCollection As New Collection
                lCollection.Add(_EZFPMediaArtData.Tag, _EZFPMediaArtData.Tag)
                ' Only when the global move reports success are the tag information and the local
                ' Category updated; the page is then rebuilt in edit mode with the new category
                ' preselected.
                If frmSettings.doGlobalMoveTagToNewCategory(_EZFPMediaArtData.Category, lCollection, True, category) = True Then
                    updateTagInformation(True)
                    _EZFPMediaArtData.Category = category
                    doInitCastTagInfo(True)
                End If
            Else
                ' On No, rebuilding the page resets the dropdown to the stored category, undoing
                ' the visible selection.
                doInitCastTagInfo(True)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Builds the main edit page and loads it into wbEditTagCast. The left column holds the image
    ''' and, for non-adult cast categories, web links. The right column holds the name, the
    ''' character (not for sources 3 to 5), a hidden category row and the description.
    ''' toggleEditMode switches between display and edit views and saves changed values through
    ''' window.external. With editmode True, the page opens already in edit view.
    ''' </summary>
    Private Sub doInitCastTagInfo(Optional ByVal editmode As Boolean = False)
        ' Description key used for both reading and saving, in the form "TAG:category:tag"; it is
        ' also written into the textarea's data-tagdescriptionid attribute for the save callback.
        Dim tSearchID As String = "TAG:" & _EZFPMediaArtData.Category & ":" & _EZFPMediaArtData.Tag
        Dim vPageHTML As New StringBuilder

        Dim tDescription As String = getMediaDescription(mediaTypes.tag, tSearchID, "", False)
        ' The image is looked up by category and the current name text.
        _imgfile = getTagImageByCategory(_EZFPMediaArtData.Category, txtName.Text, False)
        ' The person placeholder is kept only for real cast entries; tags get the tag placeholder
        ' instead.
        If _imgfile.Equals(EZFP_THUMBNAIL_PERSON) And IsCast = False Then _imgfile = EZFP_THUMBNAIL_TAG

        ' Keyboard shortcuts are enabled again each time the page is built; the page's own
        ' callbacks toggle keyboard navigation while editing.
        g_bypassKeyboardShortcuts = False

        vPageHTML.Append(doGenerateHeaderStyleAndScripts("", False, 0, False, False, False, "", True, True, "", False, "window", False, 0, False, -1, False, False, False, False, False, False, False, True, False, True, False, False, False, False, False, True))
        vPageHTML.Append(" <style type='text/css'>")
        vPageHTML.Append(" .ezfp-tag-header{display:inline-block; vertical-align:top;}")
        vPageHTML.Append(" textarea { ")
        vPageHTML.Append("     height: 350px !important; ")
        vPageHTML.Append("     word-wrap:break-word !important; ")
        vPageHTML.Append("     white-space:pre !important; ")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" #text_highlight { ")
        vPageHTML.Append("     display:none;")
        vPageHTML.Append("     padding:2px 6px;")
        vPageHTML.Append("     margin-left:10px;")
        vPageHTML.Append("     margin-bottom:5px;")
        vPageHTML.Append("     font-size:12px; cursor:pointer;")
        vPageHTML.Append(" } ")

        'new bootstrap stuff
        vPageHTML.Append(" .ezfp-description{ ")
        vPageHTML.Append("     font-family:Roboto,arial,sans-serif; font-weight:400; font-size:14px;")
        vPageHTML.Append("     display:block; ")
        vPageHTML.Append("     height:350px; ")
        vPageHTML.Append("     width:100%; ")
        vPageHTML.Append("     overflow:auto; ")
        vPageHTML.Append("     padding-right:25px; ")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .ezfp-sep { ")
        vPageHTML.Append("  margin: 0px 0px 10px 0px !important;")
        vPageHTML.Append("  color: #D3D3D3 !important;")
        vPageHTML.Append("  background-color: #D3D3D3 !important;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .ezfp-form-description{ ")
        vPageHTML.Append("     height:100%;")
        vPageHTML.Append("     width:100%; ")
        vPageHTML.Append("     margin-top:15px; ")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .edittaginfo{ ")
        vPageHTML.Append("     margin-left:15px; cursor:pointer; font-size:12px;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" #tagimg{ ")
        vPageHTML.Append("     height:auto; width:100%; ")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" #edit_save{ ")
        vPageHTML.Append("     display:block; font-size:14px; position:absolute; z-index:99; top:4px; right:8px; padding:2px 6px; cursor:pointer;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" #download_tmdb{ ")
        vPageHTML.Append("     display:block; font-size:14px; position:absolute; z-index:99; top:4px; right:44px; padding:2px 6px; cursor:pointer;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" #image_container{ ")
        vPageHTML.Append("     position:relative;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .ezfpeditimgbutton{ ")
        vPageHTML.Append("     font-size:14px; z-index:99; padding:2px 6px; cursor:pointer;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" #image_options{ ")
        vPageHTML.Append("     position:absolute; top:2px; right:4px;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .ezfp-edit-input { ")
        vPageHTML.Append("     font-size:14px; font-weight:400; width:250px;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" #ezfp-tag-category { ")
        vPageHTML.Append("     font-size:14px; font-weight:400; width:250px;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .dd-select { ")
        vPageHTML.Append("     border-radius:4px !important;")
        vPageHTML.Append("     line-height:20px !important;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" .mi_weblinks1{ ")
        vPageHTML.Append("   display:block; margin:0px !important; color:#000000; font-size:12px; font-weight:600;")
        vPageHTML.Append(" }")
        vPageHTML.Append(" .mi_weblinks2{ ")
        vPageHTML.Append("   margin:0px 0px 10px 0px !important; color:#000000; font-weight:500; font-size:14px;")
        vPageHTML.Append(" }")
        vPageHTML.Append(" .ezfp-edit-label{ ")
        vPageHTML.Append("     font-size:14px;")
        vPageHTML.Append(" } ")
        vPageHTML.Append(" #edit_image{ ")
        vPageHTML.Append("     margin-right:8px;")
        vPageHTML.Append(" } ")

        vPageHTML.Append(" </style>")
        doAddHyperlinkHTML(vPageHTML, "#337ab7")
        vPageHTML.Append("</HEAD><BODY style='padding:0; overflow:hidden; background-color:#ffffff;'>")
        ' The media info form's edit hotkey is turned off while this dialog owns CTRL+E;
        ' FormClosing turns it back on.
        doToggleMediaInfoEditHotkey(False)

        ' Ids 400 and 500 are registered on this form's handle; WndProc matches the same ids to
        ' toggle edit mode or close. FormClosing unregisters both.
        ToggleApplicationHotKey(Me.Handle, True, "CTRL+E", 400, True)
        ToggleApplicationHotKey(Me.Handle, True, "Escape", 500, True)
        ' Bootstrap tooltip and glyphicon classes; toggleEditMode swaps the pencil and floppy-disk
        ' icons and the title on this button.
        vPageHTML.Append("<span id=""edit_save"" data-toggle=""tooltip"" data-placement=""left"" title=""edit (CTRL+E)"" class=""btn btn-default glyphicon glyphicon-pencil ezfp-tooltip""></span>")
        ' The download tooltip text depends on whether the category is a cast category.
        vPageHTML.Append("<span id=""download_tmdb"" data-toggle=""tooltip"" data-placement=""left"" title=""" & If(isTagCategoryCast(_EZFPMediaArtData.Category), "download cast info", "download tag info") & """ class=""btn btn-default glyphicon glyphicon-download-alt ezfp-tooltip""></span>")
        vPageHTML.Append("<div class=""container-fluid""> ")
        vPageHTML.Append("    <div class=""row""> ")
        vPageHTML.Append("                <div class=""col-xs-6"">")
        vPageHTML.Append("                  <div class=""row""> ")
        vPageHTML.Append("                  <div class=""col-xs-12"">")
        vPageHTML.Append("                  <div id=""image_container"">")
        vPageHTML.Append("                      <img id=""tagimg"" src=""" & _imgfile & """>")
        vPageHTML.Append("                      <div id=""image_options"" style=""display:none;"">")
        vPageHTML.Append("                          <span id=""edit_image"" data-toggle=""tooltip"" data-placement=""right"" title=""change image"" class=""ezfpeditimgbutton btn btn-default glyphicon glyphicon-camera ezfp-tooltip""></span>")
        vPageHTML.Append("                          <span id=""remove_image"" title=""clear image"" data-toggle=""tooltip"" data-placement=""right"" class=""ezfpeditimgbutton btn btn-default glyphicon glyphicon-remove ezfp-tooltip""></span>")
        vPageHTML.Append("                      </div>")
        vPageHTML.Append("                  </div>")
        vPageHTML.Append("                  </div>")
        vPageHTML.Append("                  </div>")

        'get the links associated with this tag
        If isTagCategoryCast(_EZFPMediaArtData.Category) AndAlso isAdultTagCategory(_EZFPMediaArtData.Category) = False Then
            vPageHTML.Append("                      <div class=""row"" id=""cast-row-links""> ")
            vPageHTML.Append("                          <div class=""col-xs-12"" id=""cast-links"">")
            vPageHTML.Append(getActorIMDBHTMLLink("", "", 2))
            vPageHTML.Append("                          </div>")
            vPageHTML.Append("                      </div>")
        End If

        vPageHTML.Append("                </div>")
        vPageHTML.Append("                <div class=""col-xs-6"">")
        vPageHTML.Append("                      <div class=""row""> ")
        vPageHTML.Append("                          <div class=""col-xs-12"">")
        vPageHTML.Append("                              <div class=""ezfp-media-header1"">")
        vPageHTML.Append("       <div id=""display_name"">")
        vPageHTML.Append(System.Net.WebUtility.HtmlEncode(txtName.Text))
        vPageHTML.Append("       </div>")
        vPageHTML.Append("       <div id=""edit_name"" style=""display:none;"">")
        vPageHTML.Append("           <label class=""ezfp-edit-label"" for=""cast-name"">Name" & EZFP_SEP & "</label>")
        vPageHTML.Append(" <input id=""cast-name"" class=""ezfp-edit-input form-control"" value=""" & replaceHTMLQuote(txtName.Text) & """>")
        vPageHTML.Append("       </div>")
        vPageHTML.Append("                              </div>")
        vPageHTML.Append("                          </div>")
        vPageHTML.Append("                      </div>")
        ' Sources 3, 4 and 5 describe tags, so the character row is left out of the markup, and
        ' the script below also skips every character step for them.
        Select Case source
            Case 3, 4, 5
                'do nothing
            Case Else
                vPageHTML.Append("                      <div class=""row""> ")
                vPageHTML.Append("                          <div class=""col-xs-12"">")
                vPageHTML.Append("                              <div class=""ezfp-media-header2"">")
                ' getCastPropertyWrapper is called with 2 for the colour and 3 for the displayed
                ' text. An empty or blank character hides the row.
                vPageHTML.Append("       <div id=""display_character"" style=""color:" & getCastPropertyWrapper(2, txtCharacter.Text) & ";" & If(txtCharacter.Text.Trim.Length = 0, " display:none;", "") & """>")
                vPageHTML.Append(System.Net.WebUtility.HtmlEncode(getCastPropertyWrapper(3, txtCharacter.Text)))
                vPageHTML.Append("       </div>")
                vPageHTML.Append("       <div id=""edit_character"" style=""display:none;"">")
                vPageHTML.Append("           <label class=""ezfp-edit-label"" for=""cast-character"">Character" & EZFP_SEP & "</label>")
                vPageHTML.Append(" <input id=""cast-character"" class=""ezfp-edit-input form-control"" value=""" & replaceHTMLQuote(txtCharacter.Text) & """>")
                vPageHTML.Append("       </div>")

                vPageHTML.Append("                              </div>")
                vPageHTML.Append("                          </div>")
                vPageHTML.Append("                      </div>")
        End Select


        ' The category row is hidden in display mode and shown only while editing.
        vPageHTML.Append("                      <div id=""edit_tagcategory-row"" class=""row"" style=""display:none; margin-top:0px;""> ")
        vPageHTML.Append("                          <div class=""col-xs-12"">")
        vPageHTML.Append("                              <div class=""ezfp-media-header2"">")
        vPageHTML.Append("       <div id=""edit_tagcategory"">")
        ' The dropdown markup and its own script are appended inline into this row.
        addTagCategoryDropdown(vPageHTML, _EZFPMediaArtData.Category)
        vPageHTML.Append("       </div>")
        vPageHTML.Append("                              </div>")
        vPageHTML.Append("                          </div>")
        vPageHTML.Append("                      </div>")


        vPageHTML.Append("                      <div class=""row""> ")
        vPageHTML.Append("                          <div class=""col-xs-12"">")
        vPageHTML.Append("   <form class=""ezfp-form-description"">")
        vPageHTML.Append("       <div class=""form-group"" style=""position:relative;"">")
        tDescription = tDescription.Trim

        ' Cast tags label the text Biography; all other tags label it Description. The same choice
        ' sets the placeholder text.
        Dim mct As Boolean = isTagCast(_EZFPMediaArtData.Tag, False, False)
        vPageHTML.Append("           <label for=""input-description"" style=""font-size:16px;"">")
        If mct Then
            vPageHTML.Append("Biography" & EZFP_SEP)
        Else
            vPageHTML.Append("Description" & EZFP_SEP)
        End If
        vPageHTML.Append("           </label>")
        vPageHTML.Append("           <span id=""text_highlight"" data-toggle=""tooltip"" data-placement=""right"" title=""text highlight settings"" class=""btn btn-default glyphicon glyphicon-text-color ezfp-tooltip""></span>")
        vPageHTML.Append("       <hr class=""ezfp-sep"">")
        vPageHTML.Append("       <div id=""ezfp-media-display-description"" class=""ezfp-description"">")
        vPageHTML.Append(formatDescriptionWrapper(tDescription))
        vPageHTML.Append("       </div>")

        vPageHTML.Append("       <div id=""edit_description"" style=""display:none;"">")
        ' The description is HTML-encoded inside the textarea, so its markup is edited as plain
        ' text; the display div instead shows formatDescriptionWrapper's formatted output.
        vPageHTML.Append("           <textarea id=""input-description"" data-tagdescriptionid=""" & System.Net.WebUtility.HtmlEncode(tSearchID) & """ class=""form-control"" rows=""10"" cols=""50"" wrap=""hard"" placeholder=""enter custom " & If(mct, "biography", "description") & " here"">" & System.Net.WebUtility.HtmlEncode(tDescription) & "</textarea>")
        vPageHTML.Append("       </div>")
        vPageHTML.Append("       </div>")
        vPageHTML.Append("   </form>")
        vPageHTML.Append("                          </div>")
        vPageHTML.Append("                      </div>")

        vPageHTML.Append("                </div>")
        vPageHTML.Append("     </div> ")

        vPageHTML.Append("</div> ")

        vPageHTML.Append("<script type='text/javascript'>")
        ' These variables hold the values captured on entering edit mode. Saving compares against
        ' them so that a callback fires only for a field that changed.
        vPageHTML.Append("var nameValue = """ & toJSString(txtName.Text) & """; ")
        vPageHTML.Append("var characterValue = """ & toJSString(txtCharacter.Text) & """; ")
        vPageHTML.Append("var descValue = ''; ")
        ' Stretches the description view and the textarea to the bottom of the window; for
        ' example, a 600 pixel window with the view at top 200 gives a height of 390.
        vPageHTML.Append(" function resizeDescription(){ ")
        vPageHTML.Append(" var offset = $('#ezfp-media-display-description').offset();")
        vPageHTML.Append(" var newheight = $( window ).height() - offset.top - 10;")
        vPageHTML.Append(" $('#ezfp-media-display-description').height(newheight);")
        vPageHTML.Append(" offset = $('#input-description').offset();")
        vPageHTML.Append(" newheight = $( window ).height() - offset.top - 40;")
        vPageHTML.Append(" $('#input-description').height(newheight);")
        vPageHTML.Append(" }")

        ' Toggles between edit and display views. Leaving edit view saves: the description, the
        ' character and a non-blank name each go to the host only when they differ from the
        ' captured value. Entering edit view captures the current values and focuses the first
        ' field.
        vPageHTML.Append(" function toggleEditMode(){ ")
        vPageHTML.Append("  if($('#edit_description').is(':visible')){")
        vPageHTML.Append("       var tvalue = '';")
        vPageHTML.Append("       $(""#text_highlight"").css(""display"", ""none"");")
        vPageHTML.Append("       window.external.doToggleKeyboardNavWrapper(1);")
        vPageHTML.Append("       $(""#image_options"").hide();")
        vPageHTML.Append("       $(""#edit_save"").addClass(""glyphicon-pencil"").removeClass(""glyphicon-floppy-disk"");")
        vPageHTML.Append("       $(""#edit_save"").attr(""title"",""edit (CTRL+E)"");")
        vPageHTML.Append("       $(""#edit_save"").tooltip('fixTitle').tooltip('hide');")
        vPageHTML.Append("       tvalue = $(""#input-description"").val();")
        ' Saving passes the textarea's data-tagdescriptionid, so the description is stored under
        ' the key the page was built with.
        vPageHTML.Append("       if (descValue != tvalue){ ")
        vPageHTML.Append("           descValue = tvalue;")
        vPageHTML.Append("           window.external.doSaveTagDescription(tvalue, $(""#input-description"").attr(""data-tagdescriptionid""));")
        vPageHTML.Append("       }")
        vPageHTML.Append("       $(""#ezfp-media-display-description"").html(window.external.formatDescriptionWrapper(tvalue));")
        vPageHTML.Append("       $(""#ezfp-media-display-description"").show();")
        vPageHTML.Append("       $(""#edit_description"").hide();")
        ' The character save steps are generated only for sources without a character field
        ' removed, matching the markup above.
        Select Case source
            Case 3, 4, 5
                'do nothing
            Case Else
                vPageHTML.Append("       tvalue = $(""#cast-character"").val();")
                vPageHTML.Append("       if (characterValue != tvalue){ ")
                vPageHTML.Append("           characterValue = tvalue;")
                vPageHTML.Append("           window.external.doUpdateData(2, characterValue);")
                vPageHTML.Append("       }")

                vPageHTML.Append("       $(""#display_character"").text(window.external.getCastPropertyWrapper(3, tvalue));")
                vPageHTML.Append("       $(""#display_character"").css('color', window.external.getCastPropertyWrapper(2, tvalue));")
                vPageHTML.Append("       if($.trim($(""#display_character"").text()).length > 0){$(""#display_character"").show();}")
                vPageHTML.Append("       $(""#edit_character"").hide();")
        End Select

        ' The name is trimmed first. A blank name restores the previous value instead of being
        ' saved.
        vPageHTML.Append("       tvalue = $(""#cast-name"").val();")
        vPageHTML.Append("       tvalue = $.trim(tvalue);")
        ' doUpdateData(1) sets txtName, whose TextChanged handler for sources 3 to 5 renames the
        ' tag right away and rebuilds this page.
        vPageHTML.Append("       if (tvalue != ''){ ")
        vPageHTML.Append("          if (nameValue != tvalue){ ")
        vPageHTML.Append("               nameValue = tvalue;")
        vPageHTML.Append("               window.external.doUpdateData(1, nameValue);")
        vPageHTML.Append("          }")
        vPageHTML.Append("          $(""#display_name"").text(tvalue);")
        vPageHTML.Append("       }else{")
        vPageHTML.Append("          $(""#cast-name"").val(nameValue);")
        vPageHTML.Append("       }")
        vPageHTML.Append("       $(""#display_name"").show();")
        vPageHTML.Append("       $(""#edit_name"").hide();")
        vPageHTML.Append("       $(""#edit_tagcategory-row"").hide();")
        ' Entering edit view: keyboard navigation is disabled through
        ' doToggleKeyboardNavWrapper(0) so typed keys stay in the fields.
        vPageHTML.Append("  }else{")
        vPageHTML.Append("       $(""#text_highlight"").css(""display"", ""inline-block"");")
        vPageHTML.Append("          $(""#image_options"").show();")
        vPageHTML.Append("          window.external.doToggleKeyboardNavWrapper(0);")
        vPageHTML.Append("          $(""#edit_save"").addClass(""glyphicon-floppy-disk"").removeClass(""glyphicon-pencil"");")
        vPageHTML.Append("          $(""#edit_save"").attr(""title"",""save"");")
        vPageHTML.Append("          $(""#edit_save"").tooltip('fixTitle').tooltip('hide');")
        vPageHTML.Append("          $(""#edit_description"").show();")
        vPageHTML.Append("          $(""#ezfp-media-display-description"").hide();")
        ' The values are captured on entry so the later save can tell whether anything changed.
        vPageHTML.Append("          descValue = $(""#input-description"").val();")
        vPageHTML.Append("          $(""#edit_name"").show();")
        vPageHTML.Append("          $(""#display_name"").hide();")
        vPageHTML.Append("          nameValue = $(""#cast-name"").val();")
        ' Focus goes to the description when there is no character field, and otherwise to the
        ' character field with its text selected.
        Select Case source
            Case 3, 4, 5
                vPageHTML.Append("       $(""#input-description"").focus();")
            Case Else
                vPageHTML.Append("       $(""#edit_character"").show();")
                vPageHTML.Append("       $(""#display_character"").hide();")
                vPageHTML.Append("       characterValue = $(""#cast-character"").val();")
                vPageHTML.Append("       $(""#cast-character"").focus();")
                vPageHTML.Append("       $(""#cast-character"").select();")
        End Select
        vPageHTML.Append("       $(""#edit_tagcategory-row"").show();")
        vPageHTML.Append("  }")
        vPageHTML.Append("resizeDescription();")
        vPageHTML.Append(" }")


        ' Clicks are delegated from body, so they still work after the buttons have been shown,
        ' hidden or had their icons swapped.
        vPageHTML.Append("jQuery(document).ready(function($){ ")
        vPageHTML.Append("$('.ezfp-tooltip').tooltip({trigger : 'hover'});")
        vPageHTML.Append("$( window ).resize(function() {resizeDescription();});")
        ' A rebuild after a category change passes editmode, so the user stays in edit view.
        If editmode Then
            vPageHTML.Append("      toggleEditMode();")
        End If
        vPageHTML.Append("resizeDescription();")
        vPageHTML.Append("  $('body').on('click', 'img#tagimg', function(){ ")
        vPageHTML.Append("      window.external.showTagImage($(this).attr('src'));")
        vPageHTML.Append("  }).on('click', '#edit_save', function(){ ")
        vPageHTML.Append("      toggleEditMode();")
        vPageHTML.Append("  }).on('click', '#edit_image', function(){ ")
        vPageHTML.Append("      window.external.doUpdateTagImage(1);")
        vPageHTML.Append("  }).on('click', '#remove_image', function(){ ")
        vPageHTML.Append("      window.external.doUpdateTagImage(2);")
        vPageHTML.Append("  }).on('click', '#download_tmdb', function(){ ")
        vPageHTML.Append("       window.external.doDownloadCastInfoWrapper();")
        vPageHTML.Append("  }).on('click', '#text_highlight', function(){ ")
        vPageHTML.Append("      window.external.SetDescriptionHighlightWrapper()")
        vPageHTML.Append("  }); ")
        vPageHTML.Append("});")
        'go get assigned cast links
        vPageHTML.Append(" setTimeout(function(){window.external.getCastWebLinksWrapper(""" & toJSString(_EZFPMediaArtData.Tag) & """, """ & toJSString(_EZFPMediaArtData.Category) & """);}, 600);")
        ' The automatic download is scheduled only when IsCastTagForAutoDownload accepts this
        ' description, category and tag. autoDownloadCastInfo then checks doAutoDownloadCastInfo
        ' again.
        If IsCastTagForAutoDownload(tDescription, _EZFPMediaArtData.Category, _EZFPMediaArtData.Tag) Then
            vPageHTML.Append(" setTimeout(function(){window.external.autoDownloadCastInfo();}, 500);")
        End If
        vPageHTML.Append("</script>")
        vPageHTML.Append("</body></html>")
        QuickWriteFile(LocalAppDataTempFolder & "\edit_tagcastinfo.htm", vPageHTML.ToString, False, False)
        ' The tick count makes each URL unique, so the rebuilt file is loaded fresh instead of
        ' from the browser cache.
        wbEditTagCast.Navigate(LocalAppDataTempFolder & "\edit_tagcastinfo.htm?" & Now.Ticks.ToString)
    End Sub

    ''' <summary>
    ''' The Public members from here on are the entry points the generated pages reach through
    ''' window.external; they must stay Public, and the class COM-visible, for the scripting object
    ''' to expose them.
    ''' </summary>
    Public Sub getCastWebLinksWrapper(ByVal tag As String, ByVal category As String)
        getCastWebLinks(tag, category, 2)
    End Sub
    ''' <summary>
    ''' Runs only when doAutoDownloadCastInfo allows it, and passes True so the download is flagged
    ''' as automatic.
    ''' </summary>
    Public Sub autoDownloadCastInfo()
        If doAutoDownloadCastInfo() Then doDownloadCastInfoWrapper(True)
    End Sub

    ''' <summary>
    ''' Called with 0 when edit view opens and 1 when it closes.
    ''' </summary>
    Public Sub doToggleKeyboardNavWrapper(ByVal bypassnav As Integer)
        doGlobalToggleKeyboardNav(bypassnav)
    End Sub
    Public Sub SetDescriptionHighlightWrapper()
        doSetDescriptionHighlight()
    End Sub

    ''' <summary>
    ''' The formatting uses black text, matching the white page background.
    ''' </summary>
    Public Function formatDescriptionWrapper(ByVal _description As String) As String
        Return formatDescription(_description, "#000000", False, False)
    End Function

    Public Sub navigateHyperlink(ByVal link As String)
        doNavigateHyperlink(link)
    End Sub

    ''' <summary>
    ''' cmd 2 returns the colour and cmd 3 the display text for a character value, as used by the
    ''' page script.
    ''' </summary>
    Public Function getCastPropertyWrapper(ByVal cmd As Integer, ByVal txt As String) As String
        Return getCastProperty(cmd, txt)
    End Function

    ''' <summary>
    ''' _type and _id come from the data-type and data-id attributes of the clicked row and are
    ''' converted to Integer on the way in.
    ''' </summary>
    Public Sub doNavMediaItemWrapper(ByVal _text As String, ByVal _type As Integer, ByVal _id As Integer)
        doNavMediaItem(_text, _type, _id)
    End Sub

    ''' <summary>
    ''' Called on every character text change once loading has finished; it marks the record for the
    ''' database update at close.
    ''' </summary>
    Private Sub doEditCharacterEvent()
        If init Then
            ismodified = True
        End If
    End Sub
    ''' <summary>
    ''' Called on every name change once loading has finished. Sources 3 and 4 do not set
    ''' ismodified. Sources 3, 4 and 5 rename the tag straight away across the program and then
    ''' rebuild the page for the new tag.
    ''' </summary>
    Private Sub doEditNameEvent()
        If init Then
            isnamemodified = True
            ' The empty Case 3, 4 branch keeps ismodified unchanged for those sources.
            Select Case source
                Case 3, 4
                Case Else
                    ismodified = True
            End Select

        End If

        ' Because this runs on every TextChanged, each change to the name text triggers a rename;
        ' the page sends the name only once per save through doUpdateData.
        If init And isnamemodified Then
            Select Case source
                Case 3, 4, 5
                    'a rename will possibly affect so many things.
                    frmMain.doRenameTagValueByCategory(_EZFPMediaArtData.Category, _EZFPMediaArtData.Tag, txtName.Text.Trim, source = 5)
                    ' Tag is updated after the rename so the rebuilt page, its description key and
                    ' later renames use the new name.
                    _EZFPMediaArtData.Tag = txtName.Text.Trim
                    doInitCastTagInfo()
                Case Else
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Downloads performer text and image for the current name and category. The description is
    ''' saved under "TAG:category:name", and the image goes through doUpdateCastImage. Any exception
    ''' is swallowed, so a failed download leaves the page unchanged.
    ''' </summary>
    Public Sub doDownloadCastInfoWrapper(Optional ByVal isAutoDownload As Boolean = False)
        Try
            Dim tDescription As String = ""
            Dim tImageFile As String = ""
            Dim ttagupdatesContainer As Boolean = False
            ' downloadPerformerInformation fills the description and image path ByRef. Either may
            ' come back Nothing, so both are normalised to trimmed strings.
            If frmMediaInfo.downloadPerformerInformation(_EZFPMediaArtData.Category, txtName.Text, tDescription, tImageFile, isAutoDownload) = True Then
                If IsNothing(tDescription) Then tDescription = ""
                If IsNothing(tImageFile) Then tImageFile = ""
                tDescription = tDescription.Trim
                tImageFile = tImageFile.Trim
                ' The key is built from txtName.Text, not from Tag, so it matches the name
                ' currently shown.
                If tDescription.Length > 0 Then
                    doSaveTagDescription(tDescription, "TAG:" & _EZFPMediaArtData.Category & ":" & txtName.Text)
                    ttagupdatesContainer = True
                End If
                ' doUpdateCastImage rebuilds the page itself, so the flag is cleared to avoid a
                ' second rebuild; a description alone still causes one rebuild.
                If tImageFile.Length > 0 Then
                    ttagupdatesContainer = False
                    doUpdateCastImage(tImageFile)
                End If
                If ttagupdatesContainer = True Then doInitCastTagInfo()
            End If
        Catch ex As Exception
            'do nothing
        End Try
    End Sub
    ''' <summary>
    ''' Receives values from toggleEditMode: 1 writes the name and 2 the character. Setting the text
    ''' boxes fires their TextChanged handlers, which do the actual work. Any other cmd is ignored.
    ''' </summary>
    Public Sub doUpdateData(ByVal cmd As Integer, ByVal txt As String)
        Select Case cmd
            Case 1
                txtName.Text = txt
            Case 2
                txtCharacter.Text = txt
        End Select
    End Sub

    ''' <summary>
    ''' txtName is the bridge between the page and the rename and modified logic in doEditNameEvent.
    ''' </summary>
    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        doEditNameEvent()
    End Sub

    Private Sub txtCharacter_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCharacter.TextChanged
        doEditCharacterEvent()
    End Sub


    ''' <summary>
    ''' Closing goes through FormClosing, which decides whether to save and what DialogResult to
    ''' return.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Makes sure the record has a real category before an image is stored. The recent and
    ''' uncategorized pseudo categories are replaced by the tag's category found in the global
    ''' collection. Returns False when no category is found, so the caller skips the store.
    ''' </summary>
    Private Function ensureValidTagCategory() As Boolean
        ensureValidTagCategory = False

        Select Case _EZFPMediaArtData.Category
            ' The category is searched using the current mediaType and tag, passing the present
            ' pseudo category as the last argument.
            Case EZFP_RECENT_TAGS, EZFP_UNCATEGORIZED_TAGS
                'try to find the category in the global collection
                Dim ctc As String = frmMain.getTagCategoryFromGlobalCollection(mediaType, _EZFPMediaArtData.Tag, True, False, _EZFPMediaArtData.Category)
                ' An empty result leaves Category unchanged and the function returns False.
                If ctc.Length > 0 Then
                    _EZFPMediaArtData.Category = ctc
                    ensureValidTagCategory = True
                End If
            Case Else
                ensureValidTagCategory = True
        End Select
    End Function

    ''' <summary>
    ''' Callback from the image buttons: 1 picks a new image and 2 clears the current one.
    ''' </summary>
    Public Sub doUpdateTagImage(ByVal cmd As Integer)
        Select Case cmd
            Case 1
                doSelectNewCastImage()
            Case 2
                doClearTagImage()
        End Select
    End Sub

    ''' <summary>
    ''' Stores a new image for the tag and refreshes every view of it. Sources 3 and 4 go through
    ''' frmMain's global image selection. Sources 1, 2 and 5 save it under the tag's category after
    ''' ensureValidTagCategory succeeds. Then the page is rebuilt and the media info cast strip is
    ''' updated.
    ''' </summary>
    Private Sub doUpdateCastImage(ByVal imageFile As String)
        Select Case source
            ' doGlobalSelectTagImage may report a category through ttagcategory, and only a
            ' non-empty one replaces the record's category.
            Case 3, 4
                Dim ttagcategory As String = ""
                frmMain.doGlobalSelectTagImage(imageFile, ttagcategory, False, False)
                If ttagcategory.Length > 0 Then
                    _EZFPMediaArtData.Category = ttagcategory
                End If
            ' Setting ismodified here makes the close return OK, even when no text field changed.
            Case 1, 2, 5
                If ensureValidTagCategory() = True Then
                    frmSettings.doAddNewTagImage(_EZFPMediaArtData.Category, _EZFPMediaArtData.Tag, imageFile)
                    ismodified = True
                End If
        End Select

        ' The rebuild runs even when nothing was stored, so the page always reflects the current
        ' state on disk.
        doInitCastTagInfo()
        _imgfile = getTagImageByCategory(_EZFPMediaArtData.Category, txtName.Text, False)
        doUpdateMediaInfoCast(_imgfile)
    End Sub

    ''' <summary>
    ''' Asks for an image source through a message box in mode 3999, which fills EZFPParseVal ByRef.
    ''' A lowercase prefix of "http" (which covers https) is downloaded first, and its returned
    ''' local path is used. An empty answer does nothing.
    ''' </summary>
    Private Sub doSelectNewCastImage()
        Dim EZFPParseVal As String = ""
        ' The box's own return value is not used; only the text it writes back matters.
        frmEZFPMessageBox.showEZFPMsgBox("", 3999, MsgBoxStyle.OkCancel, "EazyFlixPix", "", False, False, Nothing, 0, EZFPParseVal, False, 0, False, 0, New Size, False, False, Nothing, False, "", False, False, "", False, False, False, False)
        If EZFPParseVal.Length > 0 Then
            ' The comparison lowercases the value, so HTTP and Http are downloaded too.
            If LCase(EZFPParseVal).StartsWith("http") Then
                EZFPParseVal = downloadfile(EZFPParseVal, "", "", "", "", False, False, "", False, False, False, False, "", False)
            End If
            doUpdateCastImage(EZFPParseVal)
        End If
    End Sub

    ''' <summary>
    ''' Updates the image of this cast entry in the media info form's cast strip. This only happens
    ''' for cast entries, in movie mode, while that form is visible. The image element is found by
    ''' the record ID.
    ''' </summary>
    Private Sub doUpdateMediaInfoCast(ByVal imgfile As String)
        If IsCast AndAlso mediaType = mediaTypes.movies AndAlso frmMediaInfo.Visible Then
            ' The tick count appended as a query string forces the browser to load the changed
            ' file; setMyMediaArtData strips such suffixes from incoming paths.
            execJSScript(frmMediaInfo.wbCast, "$(""#cast-img-" & _EZFPMediaArtData.ID & """).attr(""src"", """ & EscapeHTML(imgfile) & "?" & System.DateTime.Now.Ticks.ToString() & """);", False)
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, deletes the tag's stored image file and falls back to the default image
    ''' from getLocalTagCastImage. Sources 3 and 4 also pass the fallback to frmMain, and then the
    ''' page and the cast strip are refreshed.
    ''' </summary>
    Private Sub doClearTagImage()
        ' Nothing happens when the current image is already one of the two placeholders under the
        ' graphics folder, since there is no file of its own to remove.
        If Not _imgfile.Equals(IO.Path.Combine(LocalAppDataFolder, "graphics\person.png")) And Not _imgfile.Equals(IO.Path.Combine(LocalAppDataFolder, "graphics\empty-tag.png")) Then
            If frmEZFPMessageBox.showEZFPMsgBox("Remove this image?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
                Dim tImageFilename As String = ""
                ' The delete runs only when the category and tag are non-empty and the category
                ' folder exists; getTagImageFilename must also return a non-blank name.
                If _EZFPMediaArtData.Category.Length > 0 And _EZFPMediaArtData.Tag.Length > 0 AndAlso IO.Directory.Exists(LocalAppTagImageFolder & "\" & _EZFPMediaArtData.Category) Then
                    tImageFilename = getTagImageFilename(_EZFPMediaArtData.Category, _EZFPMediaArtData.Tag)
                    If tImageFilename.Trim.Length > 0 Then
                        KillFiles(LocalAppTagImageFolder & "\" & _EZFPMediaArtData.Category & "\" & tImageFilename, False)
                    End If
                End If
                ' The fallback is chosen by tag only and is computed even when no file was
                ' deleted.
                _imgfile = getLocalTagCastImage(_EZFPMediaArtData.Tag)
                Select Case source
                    ' Only sources 3 and 4 register the cleared image with frmMain; the other
                    ' sources rely on the deleted file.
                    Case 3, 4
                        frmMain.doGlobalSelectTagImage(_imgfile, "", True, False)
                End Select

                doInitCastTagInfo()
                doUpdateMediaInfoCast(_imgfile)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the clicked image enlarged, using the src attribute from the page.
    ''' </summary>
    Public Sub showTagImage(ByVal src As String)
        doShowMaxMediaImage("", src, False)
    End Sub

    ''' <summary>
    ''' Saves the description text under the given key as a tag description; the key arrives from
    ''' the textarea's data-tagdescriptionid attribute.
    ''' </summary>
    Public Sub doSaveTagDescription(ByVal desc As String, ByVal tagdescriptionid As String)
        setMediaDescription(desc, mediaTypes.tag, tagdescriptionid, "", False, False)
    End Sub


    ''' <summary>
    ''' Handles the hotkeys registered in doInitCastTagInfo. Message 786 carries the registered id
    ''' in WParam: 500 closes the form and 400 toggles edit view on the page.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        ' Other messages pass straight to the base handler.
        If m.Msg = 786 Then


            Dim result As IntPtr = m.WParam
            Try
                ' The ids are acted on only while this application has focus, and any exception is
                ' ignored.
                If doesMyAppHaveFocus(True) Then
                    Select Case result.ToString
                        Case "500"
                            Close()
                        Case "400"
                            ' The final False is the same flag passed in doSetAssignedDetails; the
                            ' call runs the page's toggleEditMode, so CTRL+E behaves like the edit
                            ' and save button.
                            execJSScript(wbEditTagCast, "toggleEditMode();", False)
                    End Select
                End If
            Catch ex As Exception

            End Try
        End If
        ' The base handler runs for every message, hotkey or not.
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Wired up in Sub New. It makes this form the scripting host for both generated pages, adds
    ''' tooltip tracking to the four site labels and applies the program colours.
    ''' </summary>
    Private Sub frmEditCast_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The details and edit pages call this form through window.external.
        wbTagInfo.ObjectForScripting = Me
        wbEditTagCast.ObjectForScripting = Me
        ' The site labels show their site, or "choose website" over the dropdown part.
        For Each l As EZFP_Label In {lblShowTMDB, lblShowIMDB, lblShowIAFD, lblShowGoogle}
            AddHandler l.MouseMove, AddressOf HelperWebLabel_MouseMove
        Next
        recolorMe()
    End Sub

    ''' <summary>
    ''' Applies the edits and restores global state. For sources 1 and 2 with changes, it writes
    ''' names and description to mediaart by ID; for source 1 it also runs the global rename when
    ''' the name differs from Tag. The hotkeys are released and the media info edit hotkey is
    ''' restored in every case.
    ''' </summary>
    Private Sub frmEditCast_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Without changes the result is always Cancel. With changes it is OK, unless isnavevent is
        ' set.
        If ismodified Then
            Select Case source
                Case 1, 2 'normal performer
                    Dim Name1 As String = ""
                    Dim Name2 As String = ""
                    Dim description As String = txtCharacter.Text.Trim
                    ' parseTagIntoNames splits the trimmed name into Name1 and Name2 ByRef.
                    parseTagIntoNames(txtName.Text.Trim, Name1, Name2)
                    ' Values are cut to 100, 100 and 255 characters before the UPDATE; for
                    ' example, a 300-character character text stores its first 255 characters.
                    Name1 = safeSubstring(Name1, 0, 100)
                    Name2 = safeSubstring(Name2, 0, 100)
                    description = safeSubstring(description, 0, 255)
                    ExecSQL("UPDATE mediaart SET name1 = {0}, name2 = {1}, description = {2} WHERE ID = {3}", New Object() {Name1, Name2, description, ID})

                    ' Only source 1 renames the tag globally here; sources 3 to 5 have already
                    ' renamed it in doEditNameEvent.
                    If isnamemodified = True And source = 1 Then
                        If Not _EZFPMediaArtData.Tag.Equals(txtName.Text.Trim) Then
                            frmSettings.doGlobalRenameTagValue(_EZFPMediaArtData.Category, _EZFPMediaArtData.Tag, txtName.Text.Trim, True)

                            'if the media info screen is visible, refresh it if media type is movie
                            If frmMediaInfo.Visible AndAlso mediaType = mediaTypes.movies Then
                                ' Reloads the assigned keywords so the open media info page shows
                                ' the renamed tag.
                                loadAssignedKeywords(frmMediaInfo.currentContentInfo, g_movieInfoKeywords, searchCrit, frmMediaInfo.wbMediaInfo, 2, False, False, frmMediaInfo.currentContentID, False)
                            End If
                        End If
                    End If
                Case Else
                    'do nothing
            End Select

            ' isnavevent turns an otherwise successful close into Cancel.
            If isnavevent Then
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Else
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        ' These steps run on every close, changed or not, so the hotkey ids 400 and 500 are not
        ' left registered to this handle.
        g_bypassKeyboardShortcuts = False
        ToggleApplicationHotKey(Me.Handle, False, "", 400, False)
        ToggleApplicationHotKey(Me.Handle, False, "", 500, False)
        doToggleMediaInfoEditHotkey(True)
    End Sub

#Region "tabs"

    ''' <summary>
    ''' Turns the media info form's edit hotkey on or off, but only when EZFP_MEDIAINFO_EDIT_HOTKEY
    ''' is set and that form is visible.
    ''' </summary>
    Private Sub doToggleMediaInfoEditHotkey(ByVal turnON As Boolean)

        If EZFP_MEDIAINFO_EDIT_HOTKEY Then
            If frmMediaInfo.Visible Then
                frmMediaInfo.doSetMyEditHotKey(turnON, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Searches the site with id cmd (1 to 4) for the current name in the side browser. A collapsed
    ''' web panel is opened to a splitter distance of 450 and the form is re-centred. The id is
    ''' stored in wbTagWebDetails.Tag so setMyMediaArtData can reopen the same site.
    ''' </summary>
    Private Sub doNavWebHelper(ByVal cmd As Integer)

        ' The splitter distance and re-centring apply only when the panel was collapsed, so a
        ' panel the user has resized keeps its size.
        If splitDetailsAndWeb.Panel2Collapsed Then
            splitDetailsAndWeb.Panel2Collapsed = False
            splitDetailsAndWeb.SplitterDistance = 450
            CenterToScreen()
        End If
        ' This Static local keeps the last URL for this form instance, so clicking the same tab
        ' again does not reload the page.
        Static dprevword As String = ""
        ' The search word is lowercased and trimmed, and spaces become plus signs; for example,
        ' "Some Name" becomes "some+name". An empty name skips navigation, but the panel still
        ' opens.
        Dim dword As String = LCase(txtName.Text).Trim.Replace(" ", "+")
        If dword.Length > 0 Then
            Dim dURL As String = getWebsiteSearchURL(cmd, dword, 2)
            wbTagWebDetails.Tag = cmd

            ' Navigation errors are ignored, and dprevword already holds the new URL even if the
            ' navigation fails.
            If dprevword.Equals(dURL) = False Then
                dprevword = dURL
                Try
                    wbTagWebDetails.Navigate(dURL)
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Steps back in the side browser when it has a document and history.
    ''' </summary>
    Private Sub cbBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbBack.Click
        If Not IsNothing(wbTagWebDetails.Document) Then
            ' Not applies to the whole comparison, so this condition means CanGoBack.
            If Not wbTagWebDetails.CanGoBack = False Then
                wbTagWebDetails.GoBack()
            End If
        End If
    End Sub

    Private Sub cbForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbForward.Click
        If Not IsNothing(wbTagWebDetails.Document) Then
            If wbTagWebDetails.CanGoForward Then
                wbTagWebDetails.GoForward()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The site labels have a dropdown part: clicking it pops the site menu just below the label,
    ''' and clicking elsewhere opens that site as a tab.
    ''' </summary>
    Private Sub WebMenuWrapper(ByVal t As Integer, ByRef _EZFP_Label As EZFP_Label)
        ' The popup is placed at the label's screen position, offset by its height.
        If _EZFP_Label.isDropDownClick Then
            Dim p As Point = _EZFP_Label.PointToScreen(New Point(0, 0))
            popupHelperWebsites.Show(p.X, p.Y + _EZFP_Label.Height)
        Else
            tabClick(t, _EZFP_Label)
        End If
    End Sub

    Private Sub lblShowDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblShowDetails.Click
        tabClick(0, lblShowDetails)
    End Sub

    Private Sub lblShowTMDB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblShowTMDB.Click
        WebMenuWrapper(1, lblShowTMDB)
    End Sub
    Private Sub lblShowIMDB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblShowIMDB.Click
        WebMenuWrapper(2, lblShowIMDB)
    End Sub

    Private Sub lblShowIAFD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblShowIAFD.Click
        WebMenuWrapper(3, lblShowIAFD)
    End Sub
    Private Sub lblShowGoogle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblShowGoogle.Click
        WebMenuWrapper(4, lblShowGoogle)
    End Sub

    ''' <summary>
    ''' Makes one label the checked tab. Every EZFP_Label in pnlDetailsTop is unchecked first. Tab 0
    ''' shows only the details panel; any other id shows only the web panel and searches that site.
    ''' </summary>
    Private Sub tabClick(ByVal t As Integer, ByRef _EZFP_Label As EZFP_Label)

        Dim tcontainer As New List(Of Control)
        ' Only controls whose exact type is EZFP_Label are reset, and each is refreshed so its
        ' checked look repaints.
        For Each ctl As Control In GetAllControlsRecursive(tcontainer, pnlDetailsTop)
            If ctl.GetType Is GetType(EZFP_Label) Then
                CType(ctl, EZFP_Label).IsChecked = False
                ctl.Refresh()
            End If
        Next
        _EZFP_Label.IsChecked = True
        _EZFP_Label.Refresh()

        ' The two panels are switched as a pair so exactly one of them is visible.
        Select Case t
            Case 0
                splitDetailsAndWeb.Panel2Collapsed = True
                splitDetailsAndWeb.Panel1Collapsed = False
            Case Else
                splitDetailsAndWeb.Panel2Collapsed = False
                splitDetailsAndWeb.Panel1Collapsed = True
                doNavWebHelper(t)
        End Select


    End Sub

    ''' <summary>
    ''' Draws a one-pixel #D3D3D3 border line. The rectangle stops 3 pixels short of the panel's
    ''' height.
    ''' </summary>
    Private Sub pnlDetailsTop_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlDetailsTop.Paint
        doDrawControlBorder(False, True, False, False, e.Graphics, New Rectangle(0, 0, pnlDetailsTop.Width, pnlDetailsTop.Height - 3), 1, "#D3D3D3")
    End Sub

    Private Sub pnlBottomControls_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlBottomControls.Paint
        doDrawControlBorder(True, False, False, False, e.Graphics, New Rectangle(0, 0, pnlBottomControls.Width, pnlBottomControls.Height), 1, "#D3D3D3")
    End Sub
#End Region

#Region "helper website selectors"


    ''' <summary>
    ''' Chosen from the site menu: all four site labels are hidden, then the chosen one is shown and
    ''' opened, so only one site label is visible at a time.
    ''' </summary>
    Private Sub HelperMenuClick(ByVal t As Integer, ByRef _EZFP_Label As EZFP_Label)
        lblShowTMDB.Visible = False
        lblShowIMDB.Visible = False
        lblShowIAFD.Visible = False
        lblShowGoogle.Visible = False
        _EZFP_Label.Visible = True
        tabClick(t, _EZFP_Label)
    End Sub

    Private Sub TMDbToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TMDbToolStripMenuItem.Click
        HelperMenuClick(1, lblShowTMDB)
    End Sub

    Private Sub IMDbToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IMDbToolStripMenuItem.Click
        HelperMenuClick(2, lblShowIMDB)
    End Sub

    Private Sub IAFDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IAFDToolStripMenuItem.Click
        HelperMenuClick(3, lblShowIAFD)
    End Sub

    Private Sub GoogleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GoogleToolStripMenuItem.Click
        HelperMenuClick(4, lblShowGoogle)
    End Sub
    ''' <summary>
    ''' Shows IAFDToolStripMenuItem only when doesAdultPluginExist is true, and sets up the four
    ''' menu items with site ids 1 to 4, the same ids used by the tabs and by doNavWebHelper.
    ''' </summary>
    Private Sub popupHelperWebsites_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles popupHelperWebsites.Opening
        Static dinithelper As Boolean
        ' Visibility is recalculated on every opening, before the initialisation check.
        IAFDToolStripMenuItem.Visible = doesAdultPluginExist()
        If dinithelper = False Then
            initHelperWebsiteMenu(1, TMDbToolStripMenuItem)
            initHelperWebsiteMenu(2, IMDbToolStripMenuItem)
            initHelperWebsiteMenu(3, IAFDToolStripMenuItem)
            initHelperWebsiteMenu(4, GoogleToolStripMenuItem)
        End If
    End Sub
#End Region


#Region "bottom web browser"



    Private Sub pnlBrowserTopControls_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlBrowserTopControls.Paint
        doDrawControlBorder(False, True, False, False, e.Graphics, pnlBrowserTopControls.ClientRectangle, 1, "#D3D3D3")
    End Sub


    ''' <summary>
    ''' Tooltip for a site label: "choose website" over its dropdown part, and otherwise the label's
    ''' Tag value.
    ''' </summary>
    Private Sub HelperWebLabel_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim tip As String = ""
        If CType(sender, EZFP_Label).isDropDownClick Then
            tip = "choose website"
        Else
            tip = sender.tag
        End If

        ' Setting the tooltip only when its text changes stops repeated MouseMove events from
        ' resetting the tip.
        If Not (ToolTip1.GetToolTip(sender).Equals(tip)) Then
            ToolTip1.SetToolTip(sender, tip)
        End If
    End Sub

    ''' <summary>
    ''' Opens the side browser's current address through doLaunchHyperlink. Failures are ignored.
    ''' </summary>
    Private Sub lblLaunchWebbrowser_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblLaunchWebbrowser.LinkClicked
        Try
            If Not IsNothing(wbTagWebDetails.Document) Then
                doLaunchHyperlink(wbTagWebDetails.Document.Url.AbsoluteUri)
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "simulated click"
    ''' <summary>
    ''' Attached as a document handler in wbTagWebDetails_DocumentCompleted; clears the public hover
    ''' flag when the pointer leaves the page.
    ''' </summary>
    Private Sub htmldocTMDB_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)

        If htmldocTMDB_Focus Then
            htmldocTMDB_Focus = False
        End If
    End Sub
    Private Sub htmldocTMDB_MouseOver(ByVal sender As Object, ByVal e As System.EventArgs)

        If Not htmldocTMDB_Focus Then
            htmldocTMDB_Focus = True
        End If
    End Sub


#End Region

    ''' <summary>
    ''' After each page load in the side browser, the hover handlers are attached when
    ''' EnableMouseHoverFocus is on, and the address box is updated.
    ''' </summary>
    Private Sub wbTagWebDetails_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbTagWebDetails.DocumentCompleted

        If My.Settings.EnableMouseHoverFocus Then
            If Not IsNothing(wbTagWebDetails.Document) Then
                wbTagWebDetails.Document.AttachEventHandler("onmouseover", New EventHandler(AddressOf htmldocTMDB_MouseOver))
                wbTagWebDetails.Document.AttachEventHandler("onmouseout", New EventHandler(AddressOf htmldocTMDB_MouseLeave))
            End If
        End If

        Dim turl As String = wbTagWebDetails.Document.Url.AbsoluteUri
        ' Blank pages, about:blank and URLs containing blank.htm leave the address box showing the
        ' previous URL.
        If Not (turl.Trim.Length = 0 Or turl = "about:blank" Or turl.Contains("blank.htm")) Then
            txtWebUrl.MyText = turl
        End If
    End Sub

    ''' <summary>
    ''' Ends the wait loop in doInitCastTagDetails once the shell page has loaded.
    ''' </summary>
    Private Sub wbTagInfo_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbTagInfo.DocumentCompleted
        bWebWait = False
    End Sub


    ''' <summary>
    ''' Pressing Enter in the address box navigates the side browser to the typed text as entered.
    ''' </summary>
    Private Sub txtWebUrl_WebTextKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtWebUrl.WebTextKeyUp
        If e.KeyCode = Keys.Enter Then
            wbTagWebDetails.Navigate(txtWebUrl.MyText)
        End If
    End Sub

    ''' <summary>
    ''' Opens frmWebSelector as a modal dialog.
    ''' </summary>
    Private Sub cbWebDebug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbWebDebug.Click
        frmWebSelector.ShowDialog()
    End Sub
End Class

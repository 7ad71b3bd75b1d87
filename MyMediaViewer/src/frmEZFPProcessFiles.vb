' Shows a dialog that lists media files, folders or online search results as an HTML page in an
' embedded browser, while the hidden list view holds the rows behind it. Callers fill the list
' view through the doAdd... methods and then call initMe with a type code from 1 to 12. initMe
' sets the buttons, panels and flags for that operation and builds the page from whatever rows are
' already present. Page script calls public methods through window.external to remove a row, after
' which the page is rebuilt from the list view, or to record the chosen search result. The search
' types rerun lookups in doSearch, which clears and refills the list view before rebuilding.
' Window size and the last move folder stay in fields for as long as this instance lives.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.Permissions

''' <summary>
''' COM visibility is what lets the page script reach this form's public methods through
''' window.external once the form is set as the browser's ObjectForScripting in Load.
''' </summary>
<ComVisible(True)> _
<PermissionSet(SecurityAction.Demand, name:="FullTrust")> _
Public Class frmEZFPProcessFiles
    ''' <summary>
    ''' Operation code passed to initMe (1 to 12); doSearch maps it between the standard and adult
    ''' search codes but never writes the result back here.
    ''' </summary>
    Private meType As Integer
    ''' <summary>
    ''' Last folder typed or chosen for a move, saved per media type in FormClosing and restored by
    ''' initFolderCombo the next time a move type is opened.
    ''' </summary>
    Private lastVideoFolder As String = ""
    Private lastImageFolder As String = ""
    ''' <summary>
    ''' True when the page was last built in folder mode; doRemoveItem reuses it so a rebuild after
    ''' a removal keeps the same layout.
    ''' </summary>
    Private _folders As Boolean
    ''' <summary>
    ''' False until the browser's first DocumentCompleted after initMe. Only later rebuilds mask the
    ''' browser before navigating, and chkDeleteNoPrompt changes are only copied to settings once
    ''' this is True.
    ''' </summary>
    Private _init As Boolean
    Private _allowDeleteItems As Boolean
    ''' <summary>
    ''' Set while initMe checks a search radio button in code, so that the CheckedChanged handlers
    ''' do not start a search.
    ''' </summary>
    Private bypassOptionEvents As Boolean
    ''' <summary>
    ''' Zero means no size has been saved yet, so Load falls back to a size taken from the screen's
    ''' working area.
    ''' </summary>
    Private myWidth As Integer = 0
    Private myHeight As Integer = 0
    ''' <summary>
    ''' UID of the selected search result: the first row when the page is built, then whatever radio
    ''' the user picks in the page.
    ''' </summary>
    Public mySelectedData As String = ""
    ''' <summary>
    ''' Holds the dictionary last passed to a doAdd...SearchResultsToList method, keyed the same way
    ''' as the caller's results.
    ''' </summary>
    Public mySearchResultList As Object
    Public mySearchResultIsAdult As Boolean

    ''' <summary>
    ''' Saves state for the next showing and clears the page's main container, so the old content is
    ''' not left in the browser.
    ''' </summary>
    Private Sub frmEZFPProcessFiles_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only movies and pictures remember a folder; any other media type keeps nothing.
        Select Case mediaType
            Case mediaTypes.movies
                lastVideoFolder = Me.txtFolder.Text
            Case mediaTypes.pictures
                lastImageFolder = Me.txtFolder.Text
        End Select

        ' The size is read here, while the form is still sized, so that Load can restore it.
        myWidth = Me.Width
        myHeight = Me.Height

        Call doToggleTopMostV3Player(True)
        Call execJSScript(Me.wbProcessFiles, "$('#maincontainer').empty();", False)
    End Sub

    ''' <summary>
    ''' The form is sized before it is centred, because the centring maths uses the final Width and
    ''' Height.
    ''' </summary>
    Private Sub frmEZFPProcessFiles_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call doToggleTopMostV3Player(False)
        Call Me.recolorMe()

        ' From here on, window.external in the page resolves to this form, which is how
        ' doRemoveItem, setMySelectedData and doHelpNav are reached from script.
        Me.wbProcessFiles.ObjectForScripting = Me
        ' The first showing takes half the working-area width and three quarters of its height.
        ' For example, 1920x1040 gives 960x780.
        If myWidth = 0 Then
            Me.Width = CInt(Screen.FromControl(Me).WorkingArea.Width * 0.5)
        Else
            Me.Width = myWidth
        End If
        If myHeight = 0 Then
            Me.Height = CInt(Screen.FromControl(Me).WorkingArea.Height * 0.75)
        Else
            Me.Height = myHeight
        End If
        ' The form is centred in the working area. With the example above, Left = (1920 - 960) / 2
        ' = 480 and Top = (1040 - 780) / 2 = 130.
        Me.Left = CInt((Screen.FromControl(Me).WorkingArea.Width - Me.Width) / 2)
        Me.Top = CInt((Screen.FromControl(Me).WorkingArea.Height - Me.Height) / 2)
    End Sub

    ''' <summary>
    ''' An empty list returns No even though Yes was pressed, so nothing is processed once the user
    ''' has removed every row.
    ''' </summary>
    Private Sub cbYes_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cbYes.MouseUp
        If Me.lvwProcessFiles.Items.Count = 0 Then
            Me.DialogResult = DialogResult.No
        Else
            Me.DialogResult = DialogResult.Yes
        End If
        Me.Close()
    End Sub

    Private Sub cbNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbNo.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the current recycle-bin and never-prompt settings into the dialog's checkboxes before
    ''' showing them.
    ''' </summary>
    Private Sub initDeleteCheckboxes()
        Me.chkDeleteRecycleBin.Checked = EZFP_DELETE_TO_RECYCLE_BIN
        Me.chkDeleteRecycleBin.Visible = True

        ' While _init is False this assignment is not written back, because
        ' chkDeleteNoPrompt_CheckedChanged checks _init first.
        Me.chkDeleteNoPrompt.Checked = frmSettings.chkNeverPromptOnDelete.Checked
        Me.chkDeleteNoPrompt.Visible = True
    End Sub

    Private Sub initMoveFileCheckbox()
    End Sub

    ''' <summary>
    ''' Must be called after the rows are added, because the page is built from lvwProcessFiles at
    ''' the end of every branch. Types 1, 2 and 7 mark the operation as a delete. Types 4 and 6 are
    ''' moves and need a target folder. Types 9 to 12 are searches.
    ''' </summary>
    Public Sub initMe(ByVal typ As Integer, ByVal msg As String, ByVal title As String, Optional ByVal msg2 As String = "", Optional ByVal allowDeleteItems As Boolean = True, Optional ByVal searchText As String = "")
        Me.Text = title
        Me.meType = typ
        ' Resetting this means the first page of a new operation is shown without the navigate
        ' mask; the browser only becomes visible when the page is built.
        Me._init = False
        Me._allowDeleteItems = allowDeleteItems

        Me.chkMoveRenameIfExists.Visible = False
        Me.chkDeleteRecycleBin.Visible = False
        Me.lvwProcessFiles.Visible = True
        Me.lblMsg2.Visible = False

        Me.pnlSearch.Visible = False
        Me.pnlSearchOptions.Visible = False
        ' The search text is only pre-filled here; no search runs until the user presses search or
        ' Enter or changes the option.
        If searchText.Length > 0 Then Me.txtSearch.MyText = searchText

        If msg2.Trim.Length > 0 Then
            Me.lblMsg2.Text = msg2
            Me.lblMsg2.Visible = True
        End If
        Me.wbProcessFiles.Visible = False

        ' The Tag keeps the message template with its {#} placeholder, so each rebuild can
        ' substitute the current row count again.
        Me.lblMessage.Tag = msg

        ' Cleared first so that only the delete types (1, 2 and 7) leave it set; every other type
        ' runs with it False.
        EZFP_IS_DELETE_MEDIA = False
        cbYes.doShowWarning(False)
        Select Case typ
            Case 1, 2
                'delete orphans or missing
                EZFP_IS_DELETE_MEDIA = True
                Me.cbYes.Text = "Delete"
                cbYes.doShowWarning(True)
                Me.cbNo.Text = "Cancel"
                Me.cbYes.Enabled = True
                Me.pnlFolderSelection.Visible = False
                Me.pnlDateSelection.Visible = False
                Me.PictureBox1.Image = MsgBoxImages.getMsgBoxImage(vbQuestion, -1, -1)

                colorDeleteWarningIcon(PictureBox1)

                Me.chkDeleteRecycleBin.Image = MsgBoxImages.getMsgBoxImage(CType(1000, MsgBoxStyle), 24, 24)
                Call initDeleteCheckboxes()
                Call initProcessFilesMediaPage()

            Case 3
                'delete duplicates
                Me.cbYes.Text = "Yes"
                Me.cbNo.Text = "No"
                Me.cbYes.Enabled = True
                Me.PictureBox1.Image = MsgBoxImages.getMsgBoxImage(vbQuestion, -1, -1)
                Me.pnlFolderSelection.Visible = False
                Me.pnlDateSelection.Visible = False

                Call initProcessFilesMediaPage()

            ' Move stays disabled until initFolderCombo restores a non-blank remembered folder, a
            ' folder is chosen by dialog, or allowMoveMedia finds the typed folder exists.
            Case 4
                'move files
                Me.cbYes.Enabled = False
                Me.cbYes.Text = "Move"
                Me.cbNo.Text = "Cancel"
                Me.pnlFolderSelection.Visible = True
                Me.pnlDateSelection.Visible = False
                Me.PictureBox1.Image = MsgBoxImages.getMsgBoxImage(vbInformation, -1, -1)

                Call initMoveFileCheckbox()
                Call initFolderCombo()
                Call initProcessFilesMediaPage()

            Case 5
                'update media file dates
                Me.cbYes.Enabled = True
                Me.cbYes.Text = "Update"
                Me.cbNo.Text = "Cancel"
                Me.PictureBox1.Image = MsgBoxImages.getMsgBoxImage(vbInformation, -1, -1)
                Me.pnlFolderSelection.Visible = False
                Me.pnlDateSelection.Visible = True

                Call initProcessFilesMediaPage()

            ' Unlike type 4, this builds the page in folder mode, so each row's first sub-item is
            ' treated as a folder path.
            Case 6
                'move duplicates
                Me.cbYes.Enabled = False
                Me.cbYes.Text = "Move"
                Me.cbNo.Text = "Cancel"
                Me.pnlFolderSelection.Visible = True
                Me.pnlDateSelection.Visible = False
                Me.PictureBox1.Image = MsgBoxImages.getMsgBoxImage(vbInformation, -1, -1)
                Call initFolderCombo()

                Call initProcessFilesMediaPage(True)

            Case 7
                'delete duplicates
                EZFP_IS_DELETE_MEDIA = True
                Me.cbYes.Text = "Delete"
                cbYes.doShowWarning(True)
                Me.cbNo.Text = "Cancel"
                Me.cbYes.Enabled = True
                Me.pnlFolderSelection.Visible = False
                Me.pnlDateSelection.Visible = False
                Me.PictureBox1.Image = MsgBoxImages.getMsgBoxImage(vbQuestion, -1, -1)

                colorDeleteWarningIcon(PictureBox1)

                Call initProcessFilesMediaPage(True)

            Case 8
                'globally change metadata sites
                Me.cbYes.Enabled = True
                Me.cbYes.Text = "Yes"
                Me.cbNo.Text = "Cancel"
                Me.pnlFolderSelection.Visible = False
                Me.pnlDateSelection.Visible = False
                Me.PictureBox1.Image = MsgBoxImages.getMsgBoxImage(vbQuestion, -1, -1)
                Call initProcessFilesMediaPage()

            Case 9
                '-----------------------
                'search for actor title
                '-----------------------
                Me.bypassOptionEvents = True
                Me.mySearchResultIsAdult = False
                Me.rbSearchOptionStandard.Checked = True
                Me.bypassOptionEvents = False

                Me.pnlSearch.Visible = True

                Me.cbYes.Enabled = True
                Me.cbYes.Text = "Import data"
                Me.cbNo.Text = "Cancel"
                Me.pnlFolderSelection.Visible = False
                Me.pnlDateSelection.Visible = False
                Me.PictureBox1.Image = MsgBoxImages.getMsgBoxImage(vbInformation, -1, -1)
                ' The third optional argument picks the TMDB result layout: title, tv marker,
                ' release date and description.
                Call initProcessFilesMediaPage(False, -1, True)

            Case 10, 11
                '-----------------
                'search for actors
                '-----------------
                Me.bypassOptionEvents = True
                ' Type 10 starts on the standard option and type 11 on the adult one; the flags
                ' match so later searches start from the same source.
                Select Case typ
                    Case 10
                        Me.mySearchResultIsAdult = False
                        Me.rbSearchOptionStandard.Checked = True

                    Case 11
                        Me.mySearchResultIsAdult = True
                        Me.rbSearchOptionAdult.Checked = True

                End Select
                Me.bypassOptionEvents = False
                Me.pnlSearch.Visible = True

                Me.cbYes.Enabled = True
                Me.cbYes.Text = "Import data"
                Me.cbNo.Text = "Cancel"
                Me.pnlFolderSelection.Visible = False
                Me.pnlDateSelection.Visible = False
                Me.PictureBox1.Image = MsgBoxImages.getMsgBoxImage(vbInformation, -1, -1)
                ' The fourth optional argument picks the cast layout, which shows only the name
                ' and photo.
                Call initProcessFilesMediaPage(False, -1, False, True)

            Case 12
                '----------------------
                'search for adult title 
                '----------------------
                Me.bypassOptionEvents = True
                Me.mySearchResultIsAdult = True
                Me.rbSearchOptionAdult.Checked = True
                Me.bypassOptionEvents = False

                Me.pnlSearch.Visible = True

                Me.cbYes.Enabled = True
                Me.cbYes.Text = "Import data"
                Me.cbNo.Text = "Cancel"
                Me.pnlFolderSelection.Visible = False
                Me.pnlDateSelection.Visible = False
                Me.PictureBox1.Image = MsgBoxImages.getMsgBoxImage(vbInformation, -1, -1)
                ' The fifth optional argument picks the ADVD result layout, the same as TMDB but
                ' without the tv marker.
                Call initProcessFilesMediaPage(False, -1, False, False, True)

        End Select

    End Sub

    ''' <summary>
    ''' Fills the folder combo with each distinct path from every category of the current media
    ''' type's folder cache.
    ''' </summary>
    Private Sub initFolderCombo()
        Me.txtFolder.Text = ""
        Me.txtFolder.Items.Clear()
        ' Any media type other than movies reads the image category list.
        For Each kvp As KeyValuePair(Of String, Generic.List(Of ezfpCategoryPathNode)) In If(mediaType = mediaTypes.movies, _
                                                                                            gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList, _
                                                                                            gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList)
            For Each p As ezfpCategoryPathNode In kvp.Value
                ' The same path can appear under more than one category, so it is added only once.
                If Not Me.txtFolder.Items.Contains(p.path) Then Me.txtFolder.Items.Add(p.path)
            Next
        Next

        'load default
        Select Case mediaType
            Case mediaTypes.movies
                Me.txtFolder.Text = lastVideoFolder

            Case mediaTypes.pictures
                Me.txtFolder.Text = lastImageFolder

        End Select

        ' A remembered folder enables Move straight away; it is not checked for existence until
        ' allowMoveMedia runs.
        If Me.txtFolder.Text.Trim.Length > 0 Then Me.cbYes.Enabled = True

    End Sub

    ''' <summary>
    ''' Rebuilds the whole page from lvwProcessFiles into a temp HTML file and navigates the browser
    ''' to it. The flags are checked in order: folders, TMDB, ADVD, cast, then plain files; the
    ''' first True one decides how each row is rendered. highlightrow is a row index to scroll to
    ''' after a removal.
    ''' </summary>
    Private Sub initProcessFilesMediaPage(Optional ByVal folders As Boolean = False, Optional ByVal highlightrow As Integer = -1, Optional ByVal selectTMDBSearchResults As Boolean = False, Optional selectCastSearchResults As Boolean = False, Optional ByVal selectADVDResults As Boolean = False)
        Dim sb As New System.Text.StringBuilder
        ' Any of the three search layouts switches the rows to radio-button selection instead of
        ' numbered, removable rows.
        Dim doSelectSearchResults As Boolean = selectCastSearchResults Or selectADVDResults Or selectTMDBSearchResults

        If selectCastSearchResults Then
            Call initWebsiteSelectors(False)
            ' The adult/standard option panel appears only when the selector allows that source
            ' and doesAdultPluginExist returns True; otherwise searches stay on the type's own
            ' source.
            If g_downloadVideoSelectors.allowIAFD AndAlso doesAdultPluginExist() Then Me.pnlSearchOptions.Visible = True

        ElseIf selectADVDResults Or selectTMDBSearchResults Then
            Call initWebsiteSelectors(False)
            If g_downloadVideoSelectors.allowADVD AndAlso doesAdultPluginExist() Then Me.pnlSearchOptions.Visible = True

        End If

        'addProcessMediaHTMLTop
        Call doAddProcessMediaHTMLTop(sb, doSelectSearchResults)

        'add contents
        _folders = folders
        ' Cleared before the rows are built; the first search row sets it again, so an empty
        ' result leaves it blank.
        Me.mySelectedData = ""
        Dim cnter As Integer = 0
        ' cnter is each row's position in the list view. It goes into the row's data-x, and
        ' doRemoveItem later uses it as the index to remove.
        For Each itm As ListViewItem In Me.lvwProcessFiles.Items
            Dim name As String = ""
            Dim thumb As String = ""
            Dim id As String = ""
            Dim doShowThumbImgBorder As Boolean = False

            If folders Then
                ' Text from rows is HTML-encoded before it is put into markup; only the fixed
                ' layout tags are added unencoded.
                name = System.Net.WebUtility.HtmlEncode(itm.SubItems(0).Text)
                doShowThumbImgBorder = True
                Call frmMain.determineImageFolderThumbnail("", thumb, False, itm.SubItems(0).Text, gCategory, False, stripCharacters(itm.SubItems(0).Text), False, _
                                                                    EZFP_FOLDER_THUMB, True, False)

            ElseIf selectTMDBSearchResults Then
                name = "<div style=""margin-top:10px; margin-bottom:10px; vertical-align:top;"">"
                name &= "<div style=""display:block; font-size:14px; font-weight:600; margin-bottom:8px;"">" & System.Net.WebUtility.HtmlEncode(itm.SubItems(0).Text)
                ' Sub-item 1 holds the media type, so a "tv" value adds a tv-show marker after the
                ' title.
                If itm.SubItems(1).Text.Equals("tv") Then name &= "<span style=""margin-left:8px; font-style:italic;"">(tv show)</span>"
                ' Sub-items follow the layout from doAdd...SearchResultsToList: 4 is the
                ' description, 5 the image URL, 6 the release date and 7 the UID.
                name &= "<span style=""margin-left:20px;"">" & System.Net.WebUtility.HtmlEncode(itm.SubItems(6).Text) & "</span>"
                name &= "</div>"
                name &= "<div style=""display:block; width:85%; white-space:normal; word-wrap:break-word;"">" & System.Net.WebUtility.HtmlEncode(itm.SubItems(4).Text) & "</div>"
                name &= "</div>"
                thumb = itm.SubItems(5).Text
                doShowThumbImgBorder = True

            ElseIf selectADVDResults Then
                name = "<div style=""margin-top:10px; margin-bottom:10px; vertical-align:top;"">"
                name &= "<div style=""display:block; font-size:14px; font-weight:600; margin-bottom:8px;"">" & System.Net.WebUtility.HtmlEncode(itm.SubItems(0).Text)
                name &= "<span style=""margin-left:20px;"">" & System.Net.WebUtility.HtmlEncode(itm.SubItems(6).Text) & "</span>"
                name &= "</div>"
                name &= "<div style=""display:block; width:85%; white-space:normal; word-wrap:break-word;"">" & System.Net.WebUtility.HtmlEncode(itm.SubItems(4).Text) & "</div>"
                name &= "</div>"
                thumb = itm.SubItems(5).Text
                doShowThumbImgBorder = True

            ElseIf selectCastSearchResults Then
                name = System.Net.WebUtility.HtmlEncode(itm.SubItems(0).Text)
                thumb = itm.SubItems(5).Text
                doShowThumbImgBorder = True

            Else
                ' File rows use the doAddFileToList layout: 1 is the folder, 2 the file name and 3
                ' the database id.
                Dim path As String = itm.SubItems(1).Text
                Dim filename As String = itm.SubItems(2).Text
                name = System.Net.WebUtility.HtmlEncode(path & filename)
                id = itm.SubItems(3).Text

                Select Case mediaType
                    Case mediaTypes.movies
                        ' A cached thumbnail named after the id is used first; the thumbnail tools
                        ' are only consulted when it is missing.
                        If System.IO.File.Exists(ezfpCacheFolder & "\vcache\" & id & ".jpg") Then
                            thumb = ezfpCacheFolder & "\vcache\" & id & ".jpg"

                        Else
                            With g_VideoThumbnailTools.getMyThumbnailObject(path & filename, id)
                                thumb = .thumbnail
                                ' A thumbnail is regenerated only when its path is a real path,
                                ' not a placeholder or none marker, and the file is gone.
                                If Not .thumbnail.Equals(EZFP_THUMBNAIL_PLACEHOLDER) And Not .thumbnail.Equals(EZFP_THUMBNAIL_NONE) Then
                                    If Not System.IO.File.Exists(.thumbnail) Then thumb = g_VideoThumbnailTools.getVideoThumbnail(path & filename, id, True, "")
                                End If

                                If isMP3File(path & filename) Then Call doGetMP3Thumbnail(thumb)
                            End With

                        End If
                        ' A blank or missing thumbnail falls back to the none marker, and only a
                        ' thumbnail file that exists gets a border.
                        If thumb.Trim.Length = 0 Then
                            thumb = EZFP_THUMBNAIL_NONE

                        Else
                            If Not System.IO.File.Exists(thumb) Then
                                thumb = EZFP_THUMBNAIL_NONE

                            Else
                                doShowThumbImgBorder = True

                            End If
                        End If

                    Case mediaTypes.pictures
                        ' For pictures the id is converted to Integer here, so the row must carry
                        ' a numeric id.
                        thumb = getImageThumbnailByID(CInt(id))
                        'shorten file length
                        Do While Len(ezfpImageThumbFolder & thumb) > 260
                            thumb = Mid(thumb, 1, Len(thumb) / 2) & ".jpg"
                        Loop
                        thumb = ezfpImageThumbFolder & thumb
                        If Not System.IO.File.Exists(thumb) Then
                            thumb = "../graphics/noimage.jpg"

                        Else
                            doShowThumbImgBorder = True

                        End If

                End Select
            End If

            ' Every row gets a unique id (ezfp-row-N) so that the removal script can scroll back
            ' to a row after a rebuild.
            sb.Append("<tr class='media-row ezfp-item-row' data-x='" & cnter & "' data-remove='0' id='ezfp-row-" & cnter & "'>")
            ' Column widths add up to 100 in both layouts: 1/15/84 for search results and 5/15/80
            ' for numbered rows.
            sb.Append("<td width='" & If(doSelectSearchResults, "1", "5") & "%'>")
            If doSelectSearchResults Then
                ' The first radio is checked in markup and also stored in mySelectedData, so the
                ' selection is set even if the user never clicks.
                sb.Append("<input style='margin-left:4px;' type='radio' name='optdata' " & If(cnter = 0, "checked ", "") & "value='" & System.Net.WebUtility.HtmlEncode(itm.SubItems(7).Text) & "'>")
                If cnter = 0 Then setMySelectedData(itm.SubItems(7).Text)
            Else
                ' The number span carries data-x too, because the click handler on span.ezfp-num
                ' reads the index from the span itself.
                sb.Append("<span class='hh1 ezfp-num' data-x='" & cnter & "' id='ezfp-item-" & cnter & "'>")
                sb.Append(cnter + 1)
                sb.Append("</span>")
            End If
            sb.Append("</td>")
            sb.Append("<td width='" & If(doSelectSearchResults, "15", "15") & "%'>")
            Select thumb
                ' With no usable thumbnail, a glyph is drawn instead of an img tag: a user icon
                ' for cast results and a film icon otherwise.
                Case "", EZFP_THUMBNAIL_PERSON
                    If selectCastSearchResults Then
                        sb.Append("<center><span class='ezfp-noimage glyphicons glyphicons-user'></span></center>")
                    Else
                        sb.Append("<center><span class='ezfp-noimage glyphicons glyphicons-film'></span></center>")
                    End If
                Case Else
                    sb.Append("<center><img class='ezfp-vgenimgp' " & If(doShowThumbImgBorder, "style='border:1px solid #C7C7C7;' ", "") & "src=""" & System.Net.WebUtility.HtmlEncode(thumb) & """></center>")
            End Select
            sb.Append("</td>")
            sb.Append("<td width='" & If(doSelectSearchResults, "84", "80") & "%'>")
            sb.Append("<span class='hh1 ezfp-vgen'>")
            sb.Append(name)
            sb.Append("</span>")
            sb.Append("</td>")
            sb.Append("</tr>")

            cnter += 1
        Next

        ' The notice is added after the loop, so it only appears when the list view had no rows.
        If lvwProcessFiles.Items.Count = 0 Then
            sb.Append("<div style=""margin:5px 10px;"" class=""hh2bold"">no results found</div>")
        End If

        'addProcessMediaHTMLBottom
        Call doAddProcessMediaHTMLBottom(sb, doSelectSearchResults)

        ' In search mode, changing the radio sends the chosen UID back through window.external,
        ' keeping mySelectedData in step with the page.
        If doSelectSearchResults Then
            sb.Append("<script type='text/javascript'>")
            sb.Append("$(document).ready(function() { ")
            sb.Append("  $('body').on('change', 'input:radio[name=""optdata""]', function(){ ")
            sb.Append("      window.external.setMySelectedData($(this).val());")
            sb.Append("  }); ")
            sb.Append("  }); ")
            sb.Append("</script>")
        Else
            ' The removal script is only added when initMe allowed deletes. Hovering a row swaps
            ' its number for a remove icon, leaving restores the number, and clicking calls
            ' doRemoveItem with the row index.
            If Me._allowDeleteItems Then
                sb.Append("<script type='text/javascript'>")
                sb.Append("$(document).ready(function() { ")
                sb.Append("  $('body').on('mouseenter', 'tr.ezfp-item-row', function(){ ")
                sb.Append("      $('#ezfp-item-' + $(this).attr('data-x')).removeClass('hh1').addClass('hh3'); ")
                sb.Append("      $('#ezfp-item-' + $(this).attr('data-x')).html(""<span title='remove item' style='margin-left:4px; cursor:pointer;' class='glyphicon glyphicon-remove-sign'></span>""); ")
                sb.Append("  }).on('mouseleave', 'tr.ezfp-item-row', function(){ ")
                sb.Append("      $('#ezfp-item-' + $(this).attr('data-x')).removeClass('hh3').addClass('hh1'); ")
                sb.Append("      var itm = parseInt($(this).attr('data-x')) + 1; $('#ezfp-item-' + $(this).attr('data-x')).html(itm); ")
                sb.Append("  }).on('click', 'span.ezfp-num', function(){ ")
                sb.Append("      window.external.doRemoveItem($(this).attr('data-x')); ")
                sb.Append("  }); ")
                ' The scroll runs only when highlightrow is above 0, so removing row 0 or 1 (which
                ' passes 0) does not scroll.
                If highlightrow > 0 Then sb.Append("  scrollElementIntoViewFast('#ezfp-row-" & highlightrow & "', 100);")
                sb.Append("  }); ")
                sb.Append("</script>")
            End If
        End If
        ' After the first load, the browser is masked before each navigation;
        ' wbProcessFiles_DocumentCompleted removes the mask when the new page has loaded.
        If Me._init Then
            Call doMaskDisplayForNavigate(Me.wbProcessFiles, Me.pnlWebBrowser, Me, Nothing, 0)
        Else
            Me.wbProcessFiles.Visible = True
        End If
        QuickWriteFile(LocalAppDataTempFolder & "\processfiles.htm", sb.ToString, False, False)
        Me.lvwProcessFiles.Visible = False
        ' The tick count makes each navigation use a distinct address, even though the file path
        ' never changes between rebuilds.
        Me.wbProcessFiles.Navigate(LocalAppDataTempFolder & "\processfiles.htm?" & DateTime.Now.Ticks.ToString)

        ' For example, a template of "Delete {#} files?" with 3 rows left becomes "Delete 3
        ' files?"; the label is refreshed on every rebuild, including after removals.
        Me.lblMessage.Text = Me.lblMessage.Tag.Replace("{#}", Me.lvwProcessFiles.Items.Count)
    End Sub

    ''' <summary>
    ''' Public so the page script can call it through window.external when a result radio changes.
    ''' </summary>
    Public Sub setMySelectedData(ByVal _data As String)
        Me.mySelectedData = _data
    End Sub

    Public Sub clearMySearchResultList()
        Me.mySearchResultList = Nothing
    End Sub

    ''' <summary>
    ''' Called from page script with a row's data-x. Because the page is rebuilt after each removal,
    ''' every row's data-x is renumbered to match the list view again. Removing row 5 rebuilds with
    ''' highlight 4 and scrolls to ezfp-row-4.
    ''' </summary>
    Public Sub doRemoveItem(ByVal x As Integer)
        Me.lvwProcessFiles.Items.RemoveAt(x)
        'init page - similar to javascript (assigns click events, etc)
        Call initProcessFilesMediaPage(Me._folders, If(x > 0, x - 1, 0))

    End Sub

    Private Sub cbSelectFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSelectFolder.Click
        ' Picking a folder by dialog enables Move without an existence check, unlike typing into
        ' the combo.
        If globalShowFolderBrowserDialog(Me) = DialogResult.OK Then
            Me.txtFolder.Text = frmFolderBrowser.txtSelectedFolder.Text
            Me.cbYes.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Fills the sub-item layout the page builder expects for cast results: name at 0, photo URL at
    ''' 5 and UID at 7, with the other slots blank so the indices line up.
    ''' </summary>
    Public Sub doAddCastSearchResultsToList(ByRef CastPerformerSearchResultsList As Generic.Dictionary(Of String, Cast_Performer))
        Me.mySearchResultList = CastPerformerSearchResultsList
        With Me.lvwProcessFiles
            ' Any exception stops adding the remaining performers; the rows added so far are kept
            ' and the error is dropped.
            Try
                For Each c As Cast_Performer In CastPerformerSearchResultsList.Values
                    With .Items.Add(c.Performer_name)
                        .SubItems.Add("")
                        .SubItems.Add("")
                        .SubItems.Add("")
                        .SubItems.Add("")
                        .SubItems.Add(c.Imgurl)
                        .SubItems.Add("")

                        .SubItems.Add(c.UID)
                    End With
                Next

            Catch ex As Exception
                'ignore
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Uses the same eight-slot layout as the TMDB version. The image at 5 is used as given, and an
    ''' empty image gives a blank slot, which the page draws as a film glyph.
    ''' </summary>
    Public Sub doAddADVDSearchResultsToList(ByRef ADVDSearchResultsList As Generic.Dictionary(Of String, OnlineVideo_SearchResults))
        Me.mySearchResultList = ADVDSearchResultsList
        With Me.lvwProcessFiles
            Try
                For Each d As OnlineVideo_SearchResults In ADVDSearchResultsList.Values
                    With .Items.Add(d.Title)
                        .ToolTipText = d.Title
                        .SubItems.Add(d.Mediatype)
                        .SubItems.Add(d.Title)
                        .SubItems.Add(d.Id)
                        .SubItems.Add(d.Description)
                        If d.Img.Length = 0 Then
                            .SubItems.Add("")
                        Else
                            .SubItems.Add(d.Img)
                        End If
                        .SubItems.Add(d.Releasedate)

                        .SubItems.Add(d.UID)
                    End With
                Next

            Catch ex As Exception
                'ignore
            End Try
        End With
    End Sub

    Public Sub doAddTMDBSearchResultsToList(ByRef TMDBSearchResultsList As Generic.Dictionary(Of String, OnlineVideo_SearchResults))
        Me.mySearchResultList = TMDBSearchResultsList
        With Me.lvwProcessFiles
            Try
                For Each d As OnlineVideo_SearchResults In TMDBSearchResultsList.Values
                    With .Items.Add(d.Title)
                        .ToolTipText = d.Title
                        .SubItems.Add(d.Mediatype)
                        .SubItems.Add(d.Title)
                        .SubItems.Add(d.Id)
                        .SubItems.Add(d.Description)
                        If d.Img.Length = 0 Then
                            .SubItems.Add("")
                        Else
                            ' A TMDB image holds only a path, so it is joined to the base URL with
                            ' the w185 size segment to make a full URL.
                            .SubItems.Add(frmMediaInfo.doGetTMDBImageBaseURL & "w185" & d.Img)
                        End If
                        .SubItems.Add(d.Releasedate)

                        .SubItems.Add(d.UID)
                    End With
                Next

            Catch ex As Exception
                'ignore
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Adds one file row. The id comes from inID when given, otherwise from a lookup chosen by
    ''' mtype: 0 movie, 1 picture, 2 the literal FOLDER. Any other mtype leaves the id blank.
    ''' </summary>
    Public Sub doAddFileToList(ByVal dname As String, ByVal mtype As Integer, Optional ByVal inID As String = "")
        With Me.lvwProcessFiles
            Try
                Dim itmPath As String = splitFileAndPath(dname, True)
                Dim itmFilename As String = splitFileAndPath(dname, False)
                Dim id As String = ""
                If inID.Length = 0 Then
                    Select Case mtype
                        Case 0
                            id = getMovieIDByName(itmPath, itmFilename)

                        Case 1
                            id = getPictureIDByName(itmPath, itmFilename)

                        Case 2
                            id = "FOLDER"

                    End Select
                Else
                    id = inID

                End If

                With .Items.Add(dname)
                    .ToolTipText = dname
                    .SubItems.Add(itmPath)
                    .SubItems.Add(itmFilename)
                    .SubItems.Add(id)
                    ' The fifth slot is filled with "X" so file rows keep a fixed sub-item count.
                    .SubItems.Add("X")
                End With

            Catch ex As Exception
                'ignore
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Writes the choice both to the global flag and to the saved configuration, so it lasts beyond
    ''' this dialog.
    ''' </summary>
    Private Sub chkDeleteRecycleBin_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDeleteRecycleBin.CheckedChanged
        EZFP_DELETE_TO_RECYCLE_BIN = Me.chkDeleteRecycleBin.Checked
        setConfigValueByParam("deletetorecyclebin", CStr(EZFP_DELETE_TO_RECYCLE_BIN), Nothing, False, False)
    End Sub

    Private Sub txtFolder_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFolder.LostFocus
        Call allowMoveMedia()
    End Sub

    Private Sub txtFolder_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFolder.SelectedIndexChanged
        Call allowMoveMedia()
    End Sub

    ''' <summary>
    ''' A blank folder disables Move; a folder that does not exist is cleared and also disables it,
    ''' so Move is only enabled for an existing directory.
    ''' </summary>
    Private Sub allowMoveMedia()
        If Me.txtFolder.Text.Trim.Length = 0 Then
            Me.cbYes.Enabled = False

        Else
            If Not Directory.Exists(Me.txtFolder.Text) Then
                Me.txtFolder.Text = ""
                Me.cbYes.Enabled = False

            Else
                Me.cbYes.Enabled = True
            End If
        End If
    End Sub

    Private Sub chkMoveRenameIfExists_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMoveRenameIfExists.CheckedChanged
        Call setConfigValueByParam("renamewhenmovingfiles", CStr(Me.chkMoveRenameIfExists.Checked), Nothing, False, False)
    End Sub

    ''' <summary>
    ''' Showing the form sets the default buttons and hiding it clears AcceptButton; the fade call
    ''' runs in both cases.
    ''' </summary>
    Private Sub frmEZFPProcessFiles_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible Then
            Call EnableDefaultButtons(Me.cbYes, Me.cbNo)
        Else
            Me.AcceptButton = Nothing
        End If
        Call doFadeOutForm(Me, True)

    End Sub

    ''' <summary>
    ''' On the first load this only sets _init, since nothing was masked; every later load removes
    ''' the mask added in initProcessFilesMediaPage.
    ''' </summary>
    Private Sub wbProcessFiles_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbProcessFiles.DocumentCompleted
        Call attachWebBrowserMouseOverEvent(Me, Me.wbProcessFiles)

        If Me._init Then Call doUnMaskDisplayForNavigate(Me.wbProcessFiles, Me.pnlWebBrowser, -1, False, False)

        Me._init = True
    End Sub


    Private Sub cbSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSearch.Click
        Call doSearch()

    End Sub

    ''' <summary>
    ''' Maps the opening type to the source picked by the option radios when that panel is shown:
    ''' the adult option turns 9 into 12 and 10 into 11, and the standard option turns 11 into 10
    ''' and 12 into 9. A blank search does nothing.
    ''' </summary>
    Private Sub doSearch()
        Dim searchText As String = Me.txtSearch.MyText.Trim
        If searchText.Length > 0 Then
            Dim searchType As Integer = Me.meType
            If Me.pnlSearchOptions.Visible Then
                If Me.rbSearchOptionAdult.Checked Then
                    Select Case searchType
                        Case 9
                            searchType = 12

                        Case 10
                            searchType = 11

                    End Select
                Else
                    Select Case searchType
                        Case 11
                            searchType = 10

                        Case 12
                            searchType = 9

                    End Select
                End If
            End If
            ' The form is disabled during the lookup so no second search or button press can
            ' start. Any exception is dropped, leaving the list and page as they were when it was
            ' thrown, and the form is re-enabled either way.
            Me.Enabled = False
            Try
                Select Case searchType
                    Case 9
                        'search for actor title
                        Me.mySearchResultIsAdult = False
                        Dim d As Generic.Dictionary(Of String, OnlineVideo_SearchResults) = frmMediaInfo.getTMDBVideoResultList(searchText)
                        ' The list is cleared only after the lookup returns, so earlier results
                        ' remain if the lookup throws.
                        Me.lvwProcessFiles.Items.Clear()
                        Call doAddTMDBSearchResultsToList(d)
                        Call initProcessFilesMediaPage(False, -1, True)

                    Case 10
                        'search for actors
                        Me.mySearchResultIsAdult = False
                        Dim d As Generic.Dictionary(Of String, Cast_Performer) = frmMediaInfo.getTMDBCastPerformerList(searchText)
                        Me.lvwProcessFiles.Items.Clear()
                        Call doAddCastSearchResultsToList(d)
                        Call initProcessFilesMediaPage(False, -1, False, True)

                    Case 11
                        'search for adult actors
                        Me.mySearchResultIsAdult = True
                        Dim d As Generic.Dictionary(Of String, Cast_Performer) = frmMediaInfo.getIAFDCastPerformerList(searchText)
                        Me.lvwProcessFiles.Items.Clear()
                        Call doAddCastSearchResultsToList(d)
                        Call initProcessFilesMediaPage(False, -1, False, True)

                    Case 12
                        'search for adult movie title
                        Me.mySearchResultIsAdult = True
                        Dim d As Generic.Dictionary(Of String, OnlineVideo_SearchResults) = frmMediaInfo.getADVDVideoResultList(searchText)
                        Me.lvwProcessFiles.Items.Clear()
                        Call doAddADVDSearchResultsToList(d)
                        Call initProcessFilesMediaPage(False, -1, False, False, True)

                End Select

            Catch ex As Exception
                'ignore
            End Try
            Me.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Public so links in the page can open through window.external.
    ''' </summary>
    Public Sub doHelpNav(ByVal link As String)
        Call doLaunchHyperlink(link)
    End Sub

    ''' <summary>
    ''' Only the radio that becomes checked starts a search, so one switch between options searches
    ''' once, not twice.
    ''' </summary>
    Private Sub rbSearchOptionAdult_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSearchOptionAdult.CheckedChanged
        If Not Me.bypassOptionEvents Then
            If rbSearchOptionAdult.Checked Then
                doSearch()
            End If
        End If
    End Sub

    Private Sub rbSearchOptionStandard_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSearchOptionStandard.CheckedChanged
        If Not Me.bypassOptionEvents Then
            If rbSearchOptionStandard.Checked Then
                doSearch()
            End If
        End If
    End Sub

    Private Sub txtSearch_WebTextKeyUp(e As KeyEventArgs) Handles txtSearch.WebTextKeyUp
        If e.KeyCode = Keys.Enter Then
            doSearch()
        End If
    End Sub

    ''' <summary>
    ''' Guarded by _init so that the value copied in by initDeleteCheckboxes during initMe is not
    ''' written back to settings.
    ''' </summary>
    Private Sub chkDeleteNoPrompt_CheckedChanged(sender As Object, e As EventArgs) Handles chkDeleteNoPrompt.CheckedChanged
        If Me._init Then
            frmSettings.chkNeverPromptOnDelete.Checked = Me.chkDeleteNoPrompt.Checked
        End If
    End Sub

End Class

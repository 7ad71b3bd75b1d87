' Runs one reusable modal dialog that works as a message box, an input prompt and several special
' panels: a feature table, tag info, a media-art picker, screenshot settings, an add-website form
' and a captcha page. Callers enter through showEZFPInputBox or showEZFPMsgBox. Each resets the
' visibility of every control it uses, picks buttons and a body panel from msgBoxButtons and
' msgBoxImage codes, and sizes the form with setMyDimensions. It can then render the message as
' HTML, sets the owner and default buttons, and calls ShowDialog. The answer is read from
' whichever control was active. Side results travel through ezfpResultKey, UserCancel and
' returnData, and the global g_bypassKeyboardShortcuts is set for the lifetime of each dialog.
Imports System.Drawing.Imaging
Imports System.IO

<System.Runtime.InteropServices.ComVisible(True)> _
<System.Security.Permissions.PermissionSet(System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
Public Class frmEZFPMessageBox
    Inherits EZFPManagedContainer

    ''' <summary>
    ''' Mirrors isAutoCompletePrompt for the current input box; message boxes reset it to False.
    ''' </summary>
    Private bIsAutoComplete As Boolean = False

    ''' <summary>
    ''' Seconds left on the refresh countdown; doSetupEZFPRefreshCountdown sets it to 9 and each
    ''' timer tick lowers it by one.
    ''' </summary>
    Private tmrcountdown As Integer = 9

    ''' <summary>
    ''' Copy of the showHTMLMsg argument for the dialog currently being shown.
    ''' </summary>
    Private _showHTMLMsg As Boolean = False
    ''' <summary>
    ''' Captcha state machine. 0 means none, and 1 means requested by showEZFPMsgBox. 2 means the
    ''' page has been navigated in Activated and the code is waiting for the captcha. 3 means the
    ''' captcha has been seen. 4 means the page has moved off the captcha URL, which ends the worker
    ''' and closes the dialog with OK.
    ''' </summary>
    Private _showCaptcha As Integer = 0
    ''' <summary>
    ''' Page loaded into wbMessageText when the captcha state goes from 1 to 2.
    ''' </summary>
    Private _captchaURL As String = ""
    ''' <summary>
    ''' When False, each change to nClipPosition on a visible dialog is pushed straight to the main
    ''' form's clip repositioning instead of only being returned on OK.
    ''' </summary>
    Public usedefaultnumberfunctionality As Boolean = True
    ''' <summary>
    ''' Side-channel result that callers read after the dialog returns: 1 or 2 for the option
    ''' buttons, 2000 for settings, 9000 for entering a registration key. Each show method resets it
    ''' to 0 first.
    ''' </summary>
    Public ezfpResultKey As Integer = 0
    ''' <summary>
    ''' Set through doToggleWebCheckBox, which page script can reach because the form is the
    ''' browser's ObjectForScripting; cleared at the start of each dialog.
    ''' </summary>
    Public webCheckboxIsChecked As Boolean
    ''' <summary>
    ''' Set after an input box closes: True for any result other than OK, so callers can tell a
    ''' cancel apart from an empty answer.
    ''' </summary>
    Public UserCancel As Boolean = False
    Public Sub New()


        InitializeComponent()

    End Sub

    ''' <summary>
    ''' True while a show method is configuring controls. doSaveVideoSnapshotsParams checks it so
    ''' that change events raised by programmatic loading are not written back to config.
    ''' </summary>
    Private isLoading As Boolean = False

    ''' <summary>
    ''' Starts a countdown from 9 down to 0, one step per timer tick, after closing any running
    ''' slideshow.
    ''' </summary>
    Public Sub doSetupEZFPRefreshCountdown()
        tmrcountdown = 9

        If bSlideShowOn Then
            frmMaxPic.unloadme()
        End If
        ' Each tick rewrites the label; at zero the timer stops, the main form runs its navigation
        ' and the dialog closes.
        tmrRefreshCountdown.Enabled = True
    End Sub

    ''' <summary>
    ''' Clears the input controls, sets the icon and chooses which bottom buttons show. Because the
    ''' form instance is reused, every branch sets each button it owns explicitly.
    ''' </summary>
    Private Sub setupMsgBoxStyles(Optional ByVal msgBoxImage As MsgBoxStyle = MsgBoxStyle.Information, Optional ByVal msgBoxButtons As MsgBoxStyle = MsgBoxStyle.OkOnly)
        txtInput.Text = ""
        txtHotKey.Text = ""
        cmboSelect.Text = ""
        txtAutoComplete.Visible = False

        imgMessageBox.Image = MsgBoxImages.getMsgBoxImage(msgBoxImage, -1, -1)
        colorDeleteWarningIcon(imgMessageBox)

        cbOption2.Visible = False
        cbOption1.Visible = False
        ' Spacer is shown by default and hidden only in the layouts that show a single button
        ' (OkOnly and 991).
        pnlSpacer1.Visible = True

        Select Case msgBoxButtons
            Case MsgBoxStyle.OkCancel
                ' Gives the OK button the OK dialog result, so clicking it ends ShowDialog with
                ' OK.
                cbOk.DialogResult = System.Windows.Forms.DialogResult.OK
                cbCancel.Visible = True
                cbOk.Visible = True
                cbYes.Visible = False
                cbNo.Visible = False
            Case MsgBoxStyle.OkOnly
                pnlSpacer1.Visible = False
                cbCancel.Visible = False
                cbOk.Visible = True
                cbYes.Visible = False
                cbNo.Visible = False
            Case MsgBoxStyle.YesNo
                cbCancel.Visible = False
                cbOk.Visible = False
                cbYes.Visible = True
                cbNo.Visible = True
            ' Shows only the Cancel button; handleDefaultButtons binds Escape to it and binds no
            ' accept button.
            Case CType(991, MsgBoxStyle) 'my custom defined msgboxstyle to just display the cancel button
                pnlSpacer1.Visible = False
                cbCancel.Visible = True
                cbOk.Visible = False
                cbYes.Visible = False
                cbNo.Visible = False
            ' Cancel plus the two option buttons, whose captions come from doSetOptionButtonText.
            ' ezfpResultKey is reset so that closing through Cancel leaves the key at 0.
            Case CType(992, MsgBoxStyle)
                ezfpResultKey = 0
                cbCancel.Visible = True
                cbOk.Visible = False
                cbYes.Visible = False
                cbNo.Visible = False
                cbOption1.Visible = True
                cbOption2.Visible = True
            ' Any other code leaves button visibility exactly as the previous use of the form left
            ' it.
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Fills the combo from a comma list, with ";;" as an escaped comma. For example "a;;b,c"
    ''' splits into "a;;b" and "c", and the items become "a,b" and "c". Blank and whitespace-only
    ''' entries are skipped. dft is set as free text and need not match an item. Call this before
    ''' showEZFPInputBox with isCombo, which keeps this text.
    ''' </summary>
    Public Sub doIniComboSelect(ByVal cmb As String, ByVal dft As String, Optional ByVal sorted As Boolean = True)
        Dim opts() As String = Split(cmb, ",")
        cmboSelect.Items.Clear()
        cmboSelect.Sorted = sorted
        For Each o As String In opts
            If o.Trim.Length > 0 Then
                cmboSelect.Items.Add(o.Replace(";;", ","))
            End If
        Next
        cmboSelect.Text = dft
    End Sub

    ''' <summary>
    ''' Returns the trimmed text or hotkey, the combo text, the autocomplete text, or the numeric
    ''' control's text, depending on the mode flags. It returns "" when the result is not OK, and
    ''' UserCancel records which case occurred.
    ''' </summary>
    Public Function showEZFPInputBox(ByVal msg As String,
                                     Optional ByVal title As String = "EazyFlixPix",
                                     Optional ByVal dflt As String = "",
                                     Optional ByVal msgBoxImage As MsgBoxStyle = MsgBoxStyle.Information,
                                     Optional ByVal msgBoxButtons As MsgBoxStyle = MsgBoxStyle.OkCancel,
                                     Optional ByVal noticemsg As String = "",
                                     Optional ByVal isNumSelection As Boolean = False,
                                     Optional ByVal isHotKey As Boolean = False,
                                     Optional ByVal isCombo As Boolean = False,
                                     Optional ByVal isAutoCompletePrompt As Boolean = False,
                                     Optional ByVal ownerForm As Form = Nothing,
                                     Optional ByVal addWidth As Integer = 0,
                                     Optional ByVal showHTMLMsg As Boolean = False,
                                     Optional flag As Integer = 0,
                                     Optional ByVal centerOwner As Boolean = False,
                                     Optional ByVal addHeight As Integer = 0,
                                     Optional ByVal msgboxSize As Size = Nothing,
                                     Optional ByVal webMessageOnly As Boolean = False,
                                     Optional ByVal hideMsgIconPanel As Boolean = False,
                                     Optional ByVal additionalNoticeMsg As String = "",
                                     Optional ByVal additionalHTML As String = "",
                                     Optional ByVal addBootstrap As Boolean = False) As String

        ' Resets the label to Arial 12, since showEZFPMsgBox may have left a caller-supplied font
        ' on the shared form.
        setMyLabelFont()
        ezfpResultKey = 0
        _showCaptcha = 0

        ' Suppresses config saves from change events while controls are being set.
        isLoading = True


        ' Input boxes always dock the HTML message at the top so the input fields stay visible
        ' below it.
        webMessageOnly = False
        bIsAutoComplete = isAutoCompletePrompt

        ' Blocks the application's keyboard shortcuts while the dialog is open; it is cleared
        ' again after ShowDialog returns.
        g_bypassKeyboardShortcuts = True

        Call doToggleMsgIconPanel(hideMsgIconPanel)

        pnlMsgIcon.Visible = True
        ' Hides every panel, button and checkbox that a previous message-box use of this form may
        ' have left visible.
        pnlAlwaysRefreshVideoFolder.Visible = False
        cbPurchaseRegistration.Visible = False
        cbEnterRegistration.Visible = False
        pnlSpacer3.Visible = False
        pnlEZFPFeatures.Visible = False
        cbSettings.Visible = False
        pnlSpacer4.Visible = False
        pnlMediaArt.Visible = False
        pnlAddMediaInfoWebsite.Visible = False
        pnlVideoScreenshots.Visible = False
        chkAutoSwitchPlayerOnError.Visible = False
        ' The top message panel fills the body and is brought to the front above the other docked
        ' panels.
        pnlTopFill.Visible = True
        pnlTopFill.Dock = Windows.Forms.DockStyle.Fill
        pnlTopFill.BringToFront()
        pnlVersionUpdates.Visible = False
        pnlVersionUpdates.Dock = Windows.Forms.DockStyle.None
        chkAlwaysCheckForUpdates.Visible = False
        chkNeverPromptToDownloadVideoInfo.Visible = False
        chkDeleteToRecycleBin.Visible = False

        ' Restores the Yes/No captions, which the delete and update modes of showEZFPMsgBox
        ' rename.
        cbYes.Text = "Yes"
        cbYes.doHighlightMe(False)
        cbNo.Text = "No"

        lblMessage.Text = msg

        Me.Text = title

        webCheckboxIsChecked = False
        UserCancel = False

        _showHTMLMsg = showHTMLMsg

        ' Captured before setupMsgBoxStyles clears cmboSelect.Text, so text set by
        ' doIniComboSelect survives; only the isCombo branch restores it.
        Dim comboText As String = cmboSelect.Text
        setupMsgBoxStyles(msgBoxImage, msgBoxButtons)
        txtAutoComplete.Visible = False
        ' Only one entry control is shown. When several flags are set, the number field wins over
        ' the hotkey, which wins over the combo, then autocomplete; the plain text box is the
        ' fallback.
        If isNumSelection Then

            txtInput.Visible = False
            txtHotKey.Visible = False
            cmboSelect.Visible = False
            nClipPosition.Visible = True
            nClipPosition.Focus()
        ElseIf isHotKey Then

            txtInput.Visible = False
            nClipPosition.Visible = False
            cmboSelect.Visible = False
            txtHotKey.Visible = True
            txtHotKey.Text = dflt
        ElseIf isCombo Then

            txtInput.Visible = False
            nClipPosition.Visible = False
            txtHotKey.Visible = False
            cmboSelect.Visible = True
            cmboSelect.Text = comboText
        ElseIf isAutoCompletePrompt Then

            txtAutoComplete.Visible = True

            txtInput.Visible = False
            nClipPosition.Visible = False
            txtHotKey.Visible = False
            cmboSelect.Visible = False
        Else

            cmboSelect.Visible = False
            txtHotKey.Visible = False
            nClipPosition.Visible = False
            txtInput.Visible = True
            ' The default is prefilled and fully selected so that typing replaces it.
            txtInput.Text = dflt
            txtInput.SelectAll()
        End If

        ' Flag 1 adds the always-refresh-video-folder checkbox, pre-checked.
        Select Case flag
            Case 1
                pnlAlwaysRefreshVideoFolder.Visible = True
                chkAlwaysRefreshVideoFolder.Checked = True
            Case Else
        End Select

        pnlInputFields.Visible = True
        pnlInputFields.Dock = DockStyle.Fill
        pnlInputFields.BringToFront()

        ' The notice box shows only for non-empty text; setMyDimensions adds 130 px of height
        ' whenever it holds text.
        If noticemsg.Length = 0 Then

            txtNoticeMsg.Text = ""
            txtNoticeMsg.Visible = False
        Else

            txtNoticeMsg.Text = noticemsg
            txtNoticeMsg.Visible = True
        End If

        If additionalNoticeMsg.Length = 0 Then

            lblNoticeMsg.Text = ""
            lblNoticeMsg.Visible = False
        Else

            lblNoticeMsg.Text = additionalNoticeMsg
            lblNoticeMsg.Visible = True
        End If

        ' Input boxes are always sized as the Information style, which takes the default 550 px
        ' width plus the DPI adjustment and any addWidth. A non-empty default text adds 21 px of
        ' height.
        Call setMyDimensions(MsgBoxStyle.Information, addWidth, False, addHeight, msgboxSize)

        ' Must run after setMyDimensions, which hides the browser and shows the label;
        ' showHTMLMessage reads the label height and then swaps the two.
        If showHTMLMsg Then
            Call initMyHTMLMessage(webMessageOnly, additionalHTML, addBootstrap)
        End If

        ' Called with False before showing and with True after closing, so the two calls bracket
        ' the dialog.
        Call doToggleTopMostV3Player(False)

        ' Cleared before ShowDialog so that edits made by the user are saved.
        isLoading = False


        SetMyOwnerAndPosition(ownerForm)
        handleDefaultButtons(msgBoxButtons)

        Dim ret As String
        ' Only OK yields an answer. Cancel, Yes, No, the window close box and option-button closes
        ' all return "" and set UserCancel.
        If Me.ShowDialog = DialogResult.OK Then
            If isHotKey Then

                ' Hotkey and plain text are trimmed; combo and autocomplete text are returned as
                ' typed.
                ret = Me.txtHotKey.Text.Trim
            ElseIf isCombo Then

                ret = Me.cmboSelect.Text
            ElseIf isAutoCompletePrompt Then

                ret = Me.txtAutoComplete.Text
            ElseIf isNumSelection Then

                ' Text of the numeric control, so it is formatted to the DecimalPlaces set in
                ' doSetNumberSelectionCriteria.
                ret = Me.nClipPosition.Text
            Else

                ret = Me.txtInput.Text.Trim
            End If
            UserCancel = False
        Else
            ret = ""
            UserCancel = True
        End If

        ' Undoes the settings made before ShowDialog, in reverse order.
        Call doToggleTopMostV3Player(True)

        g_bypassKeyboardShortcuts = False

        Return ret
    End Function

    ''' <summary>
    ''' Public so the page in either browser can call it through window.external.
    ''' </summary>
    Public Sub doToggleWebCheckBox(ByVal toggle As Boolean)
        webCheckboxIsChecked = toggle
    End Sub

    ''' <summary>
    ''' Hiding the icon panel moves the 10 px left padding onto the body so that the text does not
    ''' touch the edge.
    ''' </summary>
    Private Sub doToggleMsgIconPanel(ByRef hideMsgIconPanel As Boolean)
        If hideMsgIconPanel Then
            pnlMsgIcon.Visible = False
            pnlMsgBody.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Else
            pnlMsgIcon.Visible = True
            pnlMsgBody.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        End If
    End Sub

    ''' <summary>
    ''' With no owner given, it falls back to the settings form if visible, then the edit-settings
    ''' form, then the main form, and centers the dialog on that parent.
    ''' </summary>
    Private Sub SetMyOwnerAndPosition(ByRef ownerForm As Form)
        Try


            If IsNothing(ownerForm) Then
                If frmSettings.Visible Then
                    ownerForm = frmSettings
                ElseIf frmEZFPEditSettings.Visible Then
                    ownerForm = frmEZFPEditSettings
                Else

                    ownerForm = frmMain
                End If
            End If

            If Not IsNothing(ownerForm) Then
                Try


                    ' A failing Owner assignment is ignored, and the start position is still set
                    ' to CenterParent.
                    Me.Owner = ownerForm
                Catch ex As Exception

                End Try
                Me.StartPosition = FormStartPosition.CenterParent 'Center MsgBox in parent

            Else

                Me.StartPosition = FormStartPosition.CenterScreen 'Center MsgBox on screen
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new Font only when family, size or style differ, so repeated calls with the font
    ''' already correct allocate nothing.
    ''' </summary>
    Private Sub setMyLabelFont()
        If lblMessage.Font.FontFamily.Name <> "Arial" Or lblMessage.Font.Size <> 12 Or lblMessage.Font.Style <> FontStyle.Regular Then
            lblMessage.Font = New Font("Arial", 12, System.Drawing.FontStyle.Regular)
        End If
    End Sub

    ''' <summary>
    ''' Returns the dialog result as a MsgBoxResult; both enums share numeric values (OK 1, Cancel
    ''' 2, Yes 6, No 7). For image codes 3999, 6000 and 7777, returnData is also filled after
    ''' closing.
    ''' </summary>
    Public Function showEZFPMsgBox(ByVal msg As String, Optional ByVal msgBoxImage As MsgBoxStyle = MsgBoxStyle.Information, Optional ByVal msgBoxButtons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal title As String = "EazyFlixPix", Optional ByVal noticemsg As String = "", Optional ByVal bshowupdatebutton As Boolean = False, Optional ByVal bshowpurchasebutton As Boolean = False, Optional ByVal ownerForm As Form = Nothing, Optional ByVal addWidth As Integer = 0, Optional ByRef returnData As String = "", Optional ByVal showHTMLMsg As Boolean = False, Optional flag As Integer = 0, Optional ByVal centerOwner As Boolean = False, Optional ByVal addHeight As Integer = 0, Optional ByVal msgboxSize As Size = Nothing, Optional ByVal webMessageOnly As Boolean = False, Optional ByVal hideMsgIconPanel As Boolean = False, Optional ByVal lblFont As Font = Nothing, Optional ByVal showCaptcha As Boolean = False, Optional ByVal captchaURL As String = "", Optional ByVal setTopMost As Boolean = False, Optional ByVal showSettingsButton As Boolean = False, Optional ByVal additionalHTML As String = "", Optional ByVal addBootstrap As Boolean = False, Optional ByVal centerScreen As Boolean = False, Optional ByVal showvideodownloadpromptcheckbox As Boolean = False, Optional ByVal showrecyclebincheckbox As Boolean = False) As MsgBoxResult
        ezfpResultKey = 0
        bIsAutoComplete = False
        ' The HTML message starts out filling the body; the notice-message and update-panel paths
        ' set this back to False so the message docks at the top.
        webMessageOnly = True

        isLoading = True

        g_bypassKeyboardShortcuts = True

        _showHTMLMsg = showHTMLMsg
        ' Moves the captcha state to 1; the Activated handler picks it up once the form is on
        ' screen.
        _showCaptcha = If(showCaptcha, 1, 0)
        _captchaURL = captchaURL

        Call doToggleMsgIconPanel(hideMsgIconPanel)

        lblMessage.Text = msg
        ' A caller-supplied font is used as given; otherwise the label is reset to Arial 12.
        If Not IsNothing(lblFont) Then
            lblMessage.Font = lblFont
        Else
            setMyLabelFont()
        End If
        Me.Text = title
        txtInput.Text = ""
        webCheckboxIsChecked = False
        pnlAlwaysRefreshVideoFolder.Visible = False
        pnlMsgIcon.Visible = True
        txtInput.Visible = False
        txtHotKey.Visible = False
        cmboSelect.Visible = False
        nClipPosition.Visible = False
        lblNoticeMsg.Visible = False
        chkAlwaysCheckForUpdates.Visible = False
        chkNeverPromptToDownloadVideoInfo.Visible = False
        chkDeleteToRecycleBin.Visible = False

        ' The purchase and enter-registration buttons and their spacer share one flag.
        cbPurchaseRegistration.Visible = bshowpurchasebutton
        cbEnterRegistration.Visible = bshowpurchasebutton
        pnlSpacer3.Visible = bshowpurchasebutton

        cbSettings.Visible = showSettingsButton
        pnlSpacer4.Visible = showSettingsButton

        ' The global delete mode must be set before the call. It renames Yes/No to Delete/Cancel
        ' with warning styling, and setupMsgBoxStyles below does not touch captions.
        If EZFP_IS_DELETE_MEDIA Then
            cbYes.Text = "Delete"
            cbNo.Text = "Cancel"
            cbYes.doShowWarning(True)
        Else
            cbYes.Text = "Yes"
            cbNo.Text = "No"
            cbYes.doShowWarning(False)
        End If

        cbYes.doHighlightMe(False)

        ' Message boxes turn off WebBrowser1's context menu; showTagInfo turns it back on for the
        ' tag view.
        WebBrowser1.IsWebBrowserContextMenuEnabled = False

        setupMsgBoxStyles(msgBoxImage, msgBoxButtons)

        ' Without a notice message the input panel is removed from docking. The update option then
        ' fills the body with the update page, checked against the settings form, and relabels Yes
        ' as Update.
        If noticemsg.Length = 0 Then

            txtNoticeMsg.Text = ""
            txtNoticeMsg.Visible = False
            pnlInputFields.Visible = False
            pnlInputFields.Dock = DockStyle.None
            If bshowupdatebutton Then

                'add updates
                webMessageOnly = False
                pnlVersionUpdates.Visible = True
                pnlVersionUpdates.Dock = DockStyle.Fill
                pnlVersionUpdates.BringToFront()
                ' Seeded from the settings form while the dialog is hidden; its change handler
                ' writes back only when visible, so seeding does not echo back.
                chkAlwaysCheckForUpdates.Checked = frmSettings.chkAutoUpdate.Checked
                chkAlwaysCheckForUpdates.Visible = True
                wbVersionUpdates.Navigate("https://www.vendor.example/mediaviewer/updates")
                cbYes.Text = "Update"
                cbYes.doHighlightMe(True)
                cbNo.Text = "Close"
            Else
                pnlVersionUpdates.Visible = False
                pnlVersionUpdates.Dock = DockStyle.None
            End If
        Else
            ' A notice message needs the input panel, which hosts the notice text box, so the HTML
            ' message is docked at the top instead.
            txtNoticeMsg.Text = noticemsg
            txtNoticeMsg.Visible = True
            webMessageOnly = False
            pnlInputFields.Visible = True
            pnlInputFields.Dock = DockStyle.Fill
            pnlInputFields.BringToFront()
            pnlVersionUpdates.Visible = False
            pnlVersionUpdates.Dock = DockStyle.None
        End If

        ' Clears the special body panels; the msgBoxImage switch below shows at most one of them.
        pnlTopFill.Visible = False
        pnlEZFPFeatures.Visible = False
        pnlMediaArt.Visible = False
        pnlAddMediaInfoWebsite.Visible = False
        pnlVideoScreenshots.Visible = False
        chkAutoSwitchPlayerOnError.Visible = False

        Dim ret As MsgBoxResult

        ' Flag 77 shows the auto-switch-player checkbox, seeded from the settings form.
        Select Case flag
            Case 77
                chkAutoSwitchPlayerOnError.Visible = True
                chkAutoSwitchPlayerOnError.Checked = frmSettings.chkAutoSwitchPlayer.Checked
        End Select

        ' Inverted mirror: "never prompt" is checked when the settings form's prompt option is
        ' unchecked, and its change handler inverts the value back.
        If showvideodownloadpromptcheckbox Then

            chkNeverPromptToDownloadVideoInfo.Checked = Not frmSettings.chkPromptToDownloadVideoInfo.Checked
            chkNeverPromptToDownloadVideoInfo.Visible = True
        End If

        If showrecyclebincheckbox Then
            ' The recycle-bin checkbox is seeded from the global delete setting, with a 24x24
            ' icon.
            chkDeleteToRecycleBin.Image = MsgBoxImages.getMsgBoxImage(CType(1000, MsgBoxStyle), 24, 24)
            chkDeleteToRecycleBin.Checked = EZFP_DELETE_TO_RECYCLE_BIN
            chkDeleteToRecycleBin.Visible = True
            chkDeleteToRecycleBin.Visible = True
        End If

        ' Code 998 shows the message without an icon panel.
        Select Case msgBoxImage
            Case CType(998, MsgBoxStyle) 'don't display a msgbox icon
                pnlMsgIcon.Visible = False
        End Select

        ' The image code chooses the body. 999 shows the feature table, 3999 the media-art picker,
        ' 4000 the tag-info HTML and 5000 the screenshot settings loaded from config. 6000 shows
        ' the add-website form, and any other code shows the plain message panel.
        Select Case msgBoxImage
            Case CType(999, MsgBoxStyle)
                pnlEZFPFeatures.Visible = True
                pnlEZFPFeatures.Dock = DockStyle.Fill
                pnlEZFPFeatures.BringToFront()
                showEZFPFeatures(msg)
            ' Clears any pasted image and both fields so that an earlier choice is not returned
            ' again.
            Case CType(3999, MsgBoxStyle)
                hasClipboardMediaArt = False
                pbMediaArtPasteImage.Image = Nothing
                txtMediaArtFile.Text = ""
                txtMediaArtURL.Text = ""
                pnlMediaArt.Visible = True
                pnlMediaArt.Dock = DockStyle.Fill
                pnlMediaArt.BringToFront()
                txtMediaArtFile.Focus()
            Case CType(4000, MsgBoxStyle)
                pnlEZFPFeatures.Visible = True
                pnlEZFPFeatures.Dock = DockStyle.Fill
                pnlEZFPFeatures.BringToFront()
                showTagInfo(msg)

            Case CType(5000, MsgBoxStyle)
                pnlVideoScreenshots.Visible = True
                pnlVideoScreenshots.Dock = DockStyle.Fill
                pnlVideoScreenshots.BringToFront()
                ' Runs while isLoading is True, so the change events fired by loading do not save
                ' back.
                Call doLoadVideoSnapshotParams()

            Case CType(6000, MsgBoxStyle)
                txtMediaInfoWebsiteName.Text = ""
                txtMediaInfoWebsiteURL.Text = ""
                pnlAddMediaInfoWebsite.Visible = True
                pnlAddMediaInfoWebsite.Dock = DockStyle.Fill
                pnlAddMediaInfoWebsite.BringToFront()
                txtMediaInfoWebsiteName.Focus()

            Case Else

                pnlTopFill.Visible = True
                pnlTopFill.Dock = DockStyle.Fill
                pnlTopFill.BringToFront()
        End Select

        ' The cancel-plus-two-options layout replaces the caller's addWidth with 30.
        Select Case msgBoxButtons
            Case CType(992, MsgBoxStyle)

                addWidth = 30
        End Select

        Call setMyDimensions(msgBoxImage, addWidth, bshowupdatebutton, addHeight, msgboxSize)

        If showHTMLMsg Then
            Call initMyHTMLMessage(webMessageOnly, additionalHTML, addBootstrap)
        End If

        Call doToggleTopMostV3Player(False)

        isLoading = False


        ' centerScreen skips SetMyOwnerAndPosition, so no owner is assigned by this call.
        If centerScreen Then
            Me.StartPosition = FormStartPosition.CenterScreen
        Else
            SetMyOwnerAndPosition(ownerForm)
        End If

        handleDefaultButtons(msgBoxButtons)

        ret = Me.ShowDialog
        ' Post-processing by image code fills returnData after the dialog closes; every non-OK
        ' result gives "".
        Select Case msgBoxImage
            Case CType(3999, MsgBoxStyle)
                If ret = MsgBoxResult.Ok Then
                    If hasClipboardMediaArt Then
                        ' The source is chosen in priority order: pasted image, then the file
                        ' path, then the URL. A pasted image is written as a JPEG at quality 100
                        ' to a fixed temp path, replacing any earlier file, and that path is
                        ' returned.
                        returnData = LocalAppDataTempFolder & "\mediaart.jpg"
                        If File.Exists(returnData) Then
                            File.Delete(returnData)
                        End If
                        Dim jgpEncoder As Imaging.ImageCodecInfo = GetEncoder(Imaging.ImageFormat.Jpeg)
                        Using myEncoderParameters As New EncoderParameters(1)
                            myEncoderParameters.Param(0) = New EncoderParameter(Encoder.Quality, 100&)
                            Using fs As New FileStream(returnData, FileMode.Create)
                                pbMediaArtPasteImage.Image.Save(fs, jgpEncoder, myEncoderParameters)
                            End Using
                        End Using
                    ElseIf txtMediaArtFile.Text.Length > 0 Then
                        returnData = txtMediaArtFile.Text.Trim
                    ElseIf txtMediaArtURL.Text.Length > 0 Then
                        returnData = txtMediaArtURL.Text.Trim
                    Else
                        returnData = ""
                    End If
                Else
                    returnData = ""
                End If

            Case CType(6000, MsgBoxStyle)
                If ret = MsgBoxResult.Ok Then
                    ' Name and URL are joined with UDELIM when either is non-empty; a name alone
                    ' gives the name followed by UDELIM and nothing after it.
                    If (Me.txtMediaInfoWebsiteName.Text.Trim & Me.txtMediaInfoWebsiteURL.Text.Trim).Length > 0 Then
                        returnData = Me.txtMediaInfoWebsiteName.Text.Trim & UDELIM & Me.txtMediaInfoWebsiteURL.Text.Trim
                    Else
                        returnData = ""
                    End If
                Else
                    returnData = ""
                End If

            ' Reads the checked optcategory radio value from the loaded HTML page through jQuery,
            ' so the page must define $. The value "[USERNEWCATEGORY]" switches to the text typed
            ' in #new-user-category.
            Case CType(7777, MsgBoxStyle)
                If ret = MsgBoxResult.Ok Then
                    Dim o As Object = wbMessageText.Document.InvokeScript("eval", New Object() {"$(""input[name='optcategory']:checked"").val();"})
                    returnData = CStr(o)
                    If returnData.Equals("[USERNEWCATEGORY]") Then
                        returnData = CStr(wbMessageText.Document.InvokeScript("eval", New Object() {"$(""#new-user-category"").val();"}))
                    End If
                Else
                    returnData = ""
                End If
        End Select

        ' Undoes the settings made before ShowDialog, matching the input-box path.
        Call doToggleTopMostV3Player(True)

        g_bypassKeyboardShortcuts = False

        Return ret
    End Function

    ''' <summary>
    ''' Captions for the two option buttons of code 992; setupMsgBoxStyles never sets them, so call
    ''' this before showing.
    ''' </summary>
    Public Sub doSetOptionButtonText(ByVal option1 As String, ByVal option2 As String)
        cbOption1.Text = option1
        cbOption2.Text = option2
    End Sub

    ''' <summary>
    ''' Heading used on the feature page when no message is passed.
    ''' </summary>
    Private MessageTitleEZFPWindow As String = "EazyFlixPix Features"

    ''' <summary>
    ''' Builds the feature comparison page as HTML, writes it to a temp file and navigates
    ''' WebBrowser1 to it, overwriting the file on each call. Relative image paths resolve against
    ''' the folder holding the written file.
    ''' </summary>
    Private Sub showEZFPFeatures(Optional ByVal msg As String = "")
        If bSlideShowOn Then
            frmMaxPic.unloadme()
        End If

        ' Row counter for striping. It starts at -1 and is raised before each row, so the first
        ' row is 0 (plain), the second is 1 (shaded) and so on.
        Dim i As Integer = -1

        Dim sb As New System.Text.StringBuilder

        sb.Append(doGenerateHeaderStyleAndScripts("", False, 0, False, False, False, " style='height:100%' ", True, True, "", False, "window", False, 0, False, -1, False, False, False, False, False, False, False, False, False, False, False, False, False, False, False, False))

        sb.Append(" <style type='text/css'>")
        sb.Append(" .oddrow{background-color:#F0F0F0;}")
        sb.Append(" .limited{text-align:center; font-style: italic;}")
        sb.Append(" .ezfp-option{background-image: url('../graphics/tree-favorite.png'); background-repeat:no-repeat; background-position: center;}")
        sb.Append(" </style>")

        sb.Append("</HEAD><BODY style='padding:0; height:96%; background-color:#ffffff;'>")

        sb.Append("<div style='background-color:#ffffff; min-height:100%;'>")

        sb.Append("<img border=0 style='position:absolute; top:8px; right:4px; width:20%;' src='../graphics/eazyflixpix_logo.png'>")
        ' A non-empty msg replaces the default heading.
        sb.Append("<div style='padding-left:10px; color:#403E3D; width:70%;' class='hh2bold'>" & IIf(msg.Length = 0, MessageTitleEZFPWindow, msg) & "</div>")

        sb.Append("   <table border=0 class='hh1' style='width:100%; margin-top:25px;' cellpadding=8 cellspacing=0> ")
        ' When isLightColor returns True, the header foreground and background colors are swapped,
        ' so the header row uses the foreground color as its background.
        sb.Append("   <tr style='background-color: #" & If(isLightColor(Nothing, False, 220), g_programColors.cPageHdrForecolor, g_programColors.cPageHdrBackcolor) & "; color: #" & If(isLightColor(Nothing, False, 220), g_programColors.cPageHdrBackcolor, g_programColors.cPageHdrForecolor) & ";' class='hh1bold'> ")
        sb.Append("   <td width=70%>Features</td><td style='text-align:center;' width=15%>Free</td><td style='text-align:center;' width=15%>Registered</td> ")
        sb.Append("   </tr> ")

        i += 1
        sb.Append(IIf(i Mod 2 = 0, "   <tr> ", "   <tr class='oddrow'> "))
        ' The ezfp-option class draws a centered tick image; an empty cell means the feature is
        ' not in that column. The first eight rows mark both columns.
        sb.Append("   <td width=70%>Video and Image Collection Manager</td><td class='ezfp-option' width=15%></td><td class='ezfp-option' width=15%></td> ")
        sb.Append("   </tr> ")

        i += 1
        sb.Append(IIf(i Mod 2 = 0, "   <tr> ", "   <tr class='oddrow'> "))
        sb.Append("   <td width=70%>Advanced Searching</td><td class='ezfp-option' width=15%></td><td class='ezfp-option' width=15%></td> ")
        sb.Append("   </tr> ")

        i += 1
        sb.Append(IIf(i Mod 2 = 0, "   <tr> ", "   <tr class='oddrow'> "))
        sb.Append("   <td width=70%>EazyFlixPix Media Player</td><td class='ezfp-option' width=15%></td><td class='ezfp-option' width=15%></td> ")
        sb.Append("   </tr> ")

        i += 1
        sb.Append(IIf(i Mod 2 = 0, "   <tr> ", "   <tr class='oddrow'> "))
        sb.Append("   <td width=70%>Custom Media Player Integration (play videos with any media player)</td><td class='ezfp-option' width=15%></td><td class='ezfp-option' width=15%></td> ")
        sb.Append("   </tr> ")

        i += 1
        sb.Append(IIf(i Mod 2 = 0, "   <tr> ", "   <tr class='oddrow'> "))
        sb.Append("   <td width=70%>Video Thumbnail Generator</td><td class='ezfp-option' width=15%></td><td class='ezfp-option' width=15%></td> ")
        sb.Append("   </tr> ")

        i += 1
        sb.Append(IIf(i Mod 2 = 0, "   <tr> ", "   <tr class='oddrow'> "))
        sb.Append("   <td width=70%>View Image Slideshows</td><td class='ezfp-option' width=15%></td><td class='ezfp-option' width=15%></td> ")
        sb.Append("   </tr> ")

        i += 1
        sb.Append(IIf(i Mod 2 = 0, "   <tr> ", "   <tr class='oddrow'> "))
        sb.Append("   <td width=70%>View Advanced Media Info</td><td class='ezfp-option' width=15%></td><td class='ezfp-option' width=15%></td> ")
        sb.Append("   </tr> ")

        i += 1
        sb.Append(IIf(i Mod 2 = 0, "   <tr> ", "   <tr class='oddrow'> "))
        sb.Append("   <td width=70%>Custom Thumbnail Creator (create thumbnail sheets for use outside of EazyFlixPix)</td><td class='ezfp-option' width=15%></td><td class='ezfp-option' width=15%></td> ")
        sb.Append("   </tr> ")

        i += 1
        sb.Append(IIf(i Mod 2 = 0, "   <tr> ", "   <tr class='oddrow'> "))
        ' From this row on, only the Registered column is marked.
        sb.Append("   <td width=70%>Export to .csv and .m3u</td><td width=15%></td><td class='ezfp-option' width=15%></td> ")
        sb.Append("   </tr> ")

        i += 1
        sb.Append(IIf(i Mod 2 = 0, "   <tr> ", "   <tr class='oddrow'> "))
        sb.Append("   <td width=70%>Tags (add tags, maintain categories, import/export, create presets)</td><td width=15%></td><td class='ezfp-option' width=15%></td> ")
        sb.Append("   </tr> ")

        i += 1
        sb.Append(IIf(i Mod 2 = 0, "   <tr> ", "   <tr class='oddrow'> "))
        sb.Append("   <td width=70%>Video Clips (create clips of favorite scenes and add to playlists)</td><td width=15%></td><td class='ezfp-option' width=15%></td> ")
        sb.Append("   </tr> ")

        i += 1
        sb.Append(IIf(i Mod 2 = 0, "   <tr> ", "   <tr class='oddrow'> "))
        sb.Append("   <td width=70%>Video Playlists (add clips and videos to playlists)</td><td width=15%></td><td class='ezfp-option' width=15%></td> ")
        sb.Append("   </tr> ")

        i += 1
        sb.Append(IIf(i Mod 2 = 0, "   <tr> ", "   <tr class='oddrow'> "))
        sb.Append("   <td width=70%>Video Bookmarks (bookmark positions in videos)</td><td width=15%></td><td class='ezfp-option' width=15%></td> ")
        sb.Append("   </tr> ")

        i += 1
        sb.Append(IIf(i Mod 2 = 0, "   <tr> ", "   <tr class='oddrow'> "))
        sb.Append("   <td width=70%>Video Scenes</td><td width=15%></td><td class='ezfp-option' width=15%></td> ")
        sb.Append("   </tr> ")

        i += 1
        sb.Append(IIf(i Mod 2 = 0, "   <tr> ", "   <tr class='oddrow'> "))
        sb.Append("   <td width=70%>Duplicate Video Search</td><td width=15%></td><td class='ezfp-option' width=15%></td> ")
        sb.Append("   </tr> ")

        i += 1
        sb.Append(IIf(i Mod 2 = 0, "   <tr> ", "   <tr class='oddrow'> "))
        sb.Append("   <td width=70%>Save Searches (save search queries for quick access)</td><td width=15%></td><td class='ezfp-option' width=15%></td> ")
        sb.Append("   </tr> ")

        i += 1
        sb.Append(IIf(i Mod 2 = 0, "   <tr> ", "   <tr class='oddrow'> "))
        sb.Append("   <td width=70%>Save Image Slideshows</td><td width=15%></td><td class='ezfp-option' width=15%></td> ")
        sb.Append("   </tr> ")

        i += 1
        sb.Append(IIf(i Mod 2 = 0, "   <tr> ", "   <tr class='oddrow'> "))
        sb.Append("   <td width=70%>Daily Refresh Scheduler</td><td width=15%></td><td class='ezfp-option' width=15%></td> ")
        sb.Append("   </tr> ")

        i += 1
        sb.Append(IIf(i Mod 2 = 0, "   <tr> ", "   <tr class='oddrow'> "))
        sb.Append("   <td width=70%>Open/Create New Database</td><td width=15%></td><td class='ezfp-option' width=15%></td> ")
        sb.Append("   </tr> ")
        sb.Append("   </table> ")

        sb.Append("</div>")

        sb.Append("</body></html>")

        ' Written to disk rather than set as DocumentText so the page loads from the temp folder.
        QuickWriteFile(LocalAppDataTempFolder & "\ezfp-features.htm", sb.ToString, False, False)

        WebBrowser1.Navigate(LocalAppDataTempFolder & "\ezfp-features.htm")
    End Sub

    ''' <summary>
    ''' Public so tag-page script can save an edited description for the given tag id.
    ''' </summary>
    Public Sub doSaveTagDescription(desc As String, tagdescriptionid As String)

        setMediaDescription(desc, mediaTypes.tag, tagdescriptionid, "", False, False)

    End Sub

    ''' <summary>
    ''' Wraps msg, which is an HTML body fragment, in the page header and tag styles. The page is
    ''' written to a temp file and navigated in WebBrowser1.
    ''' </summary>
    Private Sub showTagInfo(ByVal msg As String)

        Dim sb As New System.Text.StringBuilder

        sb.Append(doGenerateHeaderStyleAndScripts("", False, 0, False, False, False, " style='height:100%' ", True, True, "", False, "window", False, 0, False, -1, False, False, False, False, False, False, False, True, False, True, False, False, False, False, False, False))

        sb.Append(" <style type='text/css'>")

        sb.Append(" .oddrow{background-color:#F0F0F0;}")
        sb.Append(" .ezfp-header{font-family:Roboto,arial,sans-serif; font-weight:bold; font-size:24px; color:#000000; margin-bottom:5px;}")
        sb.Append(" .ezfp-header-category{font-family:Roboto,arial,sans-serif; font-weight:normal; font-size:12px; color:#" & If(isLightColor(Nothing, False, 220), g_programColors.cPageHdrForecolor, g_programColors.cPageHdrBackcolor) & "; margin-top:4px; margin-bottom:4px;}")
        sb.Append(" .ezfp-header-row{font-family:Roboto,arial,sans-serif; font-weight:normal; font-size:16px; background-color:#" & If(isLightColor(Nothing, False, 220), "f0f0f0", g_programColors.cPageHdrBackcolor) & "; color:#" & g_programColors.cPageHdrSelected & "; padding:4px 4px 4px 4px; margin-top:15px; margin-bottom:10px;}")
        sb.Append(" .ezfp-row{font-family:Roboto,arial,sans-serif; font-weight:normal; font-size:14px; padding:4px 2px 4px 5px; margin-left:10px; margin-bottom:5px;}")
        sb.Append(" .ezfp-tag-header{display:inline-block; vertical-align:top;}")
        ' Text areas grow from 115 to 300 px while focused, with a half-second transition.
        sb.Append(" textarea { ")
        sb.Append("     height: 115px !important; ")
        sb.Append("     transition: all 0.5s ease !important; ")
        sb.Append(" } ")
        sb.Append(" textarea:focus { ")
        sb.Append("     height: 300px !important; ")
        sb.Append(" } ")
        sb.Append(" </style>")

        sb.Append("</HEAD><BODY style='padding:0; height:96%; background-color:#ffffff;'>")

        sb.Append("<div style='background-color:#ffffff; min-height:100%;'>")

        sb.Append(msg)

        sb.Append("</div>")
        sb.Append("</body></html>")

        QuickWriteFile(LocalAppDataTempFolder & "\taginfo.htm", sb.ToString, False, False)

        WebBrowser1.Navigate(LocalAppDataTempFolder & "\taginfo.htm")
        ' The tag page keeps the browser context menu, unlike other message boxes.
        WebBrowser1.IsWebBrowserContextMenuEnabled = True
    End Sub

    Private Sub initMyHTMLMessage(Optional ByVal webMessageOnly As Boolean = False, Optional ByVal additionalHTML As String = "", Optional ByVal addBootstrap As Boolean = False)
        Call showHTMLMessage(webMessageOnly, additionalHTML, addBootstrap)
    End Sub
    ''' <summary>
    ''' Estimates the form size from the visible parts, applies per-code width and height rules,
    ''' then overrides and clamps. For example, a 10 px top border, a 40 px label, a 50 px button
    ''' panel and a 10 px bottom border give h = 190. The default style adds 30 (220). Height
    ''' becomes 220 + 40 + addHeight + 40 = 300, and width becomes 550 + DPI + addWidth + 20.
    ''' </summary>
    Private Sub setMyDimensions(Optional ByVal msgBoxImage As MsgBoxStyle = MsgBoxStyle.Information, Optional ByVal addWidth As Integer = 0, Optional ByVal bshowupdatebutton As Boolean = False, Optional ByVal addHeight As Integer = 0, Optional ByVal msgboxSize As Size = Nothing)
        wbMessageText.Visible = False
        lblMessage.Visible = True

        Dim h As Integer = pnlTopBorder.Height
        h += lblMessage.Height
        If pnlAlwaysRefreshVideoFolder.Visible Then
            h += 30
        End If

        ' At this point only the input-box path can have text here: a non-empty default adds a 21
        ' px row.
        If txtInput.Text.Length > 0 Then
            h += 21
        End If

        If txtNoticeMsg.Text.Length > 0 Then
            h += 130
        End If

        If bshowupdatebutton Then
            ' The update view adds 600 px of height and replaces the caller's addWidth with 700.
            h = h + 600
            addWidth = 700
        End If

        h += pnlBottomButtons.Height
        h += pnlBottomBorder.Height
        h += 80

        Select Case msgBoxImage
            ' The feature page takes half the working-area width and 80% of its height, discarding
            ' the estimate.
            Case CType(999, MsgBoxStyle)
                Me.Width = CInt(Screen.FromControl(Me).WorkingArea.Width * 0.5)
                h = CInt(Screen.FromControl(Me).WorkingArea.Height * 0.8)

            Case CType(1999, MsgBoxStyle)
                Me.Width = 600
                h += 80

            Case CType(2000, MsgBoxStyle)
                Me.Width = 600
                h = h + 570

            Case CType(3999, MsgBoxStyle)
                Me.Width = 600
                h = h + 100

            ' Tag info uses a fixed base of 750 x 650 whatever the content.
            Case CType(4000, MsgBoxStyle)
                Me.Width = 750
                h = 650

            ' The screenshot panel sets only the width and keeps the estimated height.
            Case CType(5000, MsgBoxStyle)
                Me.Width = 520

            Case CType(6000, MsgBoxStyle)
                Me.Width = 600
                h += 50

            Case Else

                Me.Width = 550
                h += 30

                ' The DPI adjustment applies only to the default style.
                Me.Width = CInt(Me.Width + getDPIElementValue(8, 0, ""))
        End Select

        Me.Width += addWidth

        Me.Height = h + 40
        Me.Height += addHeight

        Me.Width += 20
        Me.Height += 40

        ' A Size left at its default has zero width and height, so the override applies only when
        ' both are positive.
        If Not IsNothing(msgboxSize) AndAlso msgboxSize.Width > 0 And msgboxSize.Height > 0 Then
            Me.Size = msgboxSize
        End If

        ' Never larger than the working area of the screen showing the form.
        If Me.Width > Screen.FromControl(Me).WorkingArea.Width Then
            Me.Width = Screen.FromControl(Me).WorkingArea.Width
        End If
        If Me.Height > Screen.FromControl(Me).WorkingArea.Height Then
            Me.Height = Screen.FromControl(Me).WorkingArea.Height
        End If
        ' Sizes under 100 px fall back to a quarter of the working area.
        If Me.Width < 100 Then
            Me.Width = CInt(Screen.FromControl(Me).WorkingArea.Width * 0.25)
        End If
        If Me.Height < 100 Then
            Me.Height = CInt(Screen.FromControl(Me).WorkingArea.Height * 0.25)
        End If

        ' Height 0 leaves label height unlimited, so text wraps at the form width minus 100.
        Me.lblMessage.MaximumSize = New Size(Me.Width - 100, 0)
    End Sub

    Public Sub doResizeMyHeight(ByVal height As Integer)
    End Sub

    ''' <summary>
    ''' True when the last generated message page included bootstrap, so the next call rebuilds the
    ''' page rather than patching it.
    ''' </summary>
    Private hq As Boolean

    ''' <summary>
    ''' Turns CRLF into &lt;br&gt; and appends additionalHTML. When message.htm exists and has an
    ''' ezfp-msg element, only that element's inner HTML is replaced. The page is regenerated when
    ''' the browser has no scripting object yet, when the lookup throws, when the file is missing,
    ''' or when bootstrap was or is wanted.
    ''' </summary>
    Private Sub showHTMLMessage(ByVal webMessageOnly As Boolean, Optional ByVal additionalHTML As String = "", Optional ByVal addBootstrap As Boolean = False)

        Dim msg As String = lblMessage.Text.Replace(vbCrLf, "<br>") & additionalHTML

        Dim bnewfile As Boolean = False

        ' On first use, and after the captcha path clears it, the scripting object is attached and
        ' a fresh page is forced.
        If wbMessageText.ObjectForScripting Is Nothing Then
            wbMessageText.ObjectForScripting = Me
            bnewfile = True
        End If

        Dim filename As String = "message"

        If File.Exists(LocalAppDataTempFolder & "\" & filename & ".htm") Then
            Try
                If Not IsNothing(wbMessageText.Document.GetElementById("ezfp-msg")) Then
                    updateInnerHTML(wbMessageText, "ezfp-msg", msg)
                End If
            Catch ex As Exception
                bnewfile = True
            End Try
        Else
            bnewfile = True
        End If


        ' For example, a bootstrap page followed by a plain message is rebuilt because hq is still
        ' True, which drops bootstrap.
        If bnewfile Or hq Or addBootstrap Then
            doGenerateMessageHTML(wbMessageText, msg, filename, False, addBootstrap)

        End If
        hq = addBootstrap
        wbMessageText.Visible = True

        ' Message-only boxes fill the body; otherwise the browser is docked at the top, 20 px
        ' taller than the label it replaces.
        If webMessageOnly Then
            wbMessageText.Dock = DockStyle.Fill
        Else
            wbMessageText.Dock = DockStyle.Top
            wbMessageText.Height = lblMessage.Height + 20
        End If

        ' Hidden last, because its height was needed above.
        lblMessage.Visible = False
    End Sub
    ''' <summary>
    ''' Runs on each activation. The captcha block fires once, since the state moves from 1 to 2. It
    ''' deletes message.htm and detaches scripting so the next HTML message is rebuilt, loads the
    ''' captcha page at 75% x 50% of the screen, and restarts the polling worker. Focus then goes to
    ''' the visible entry control.
    ''' </summary>
    Private Sub frmEZFPMessageBox_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        If _showCaptcha = 1 Then
            _showCaptcha = 2
            wbMessageText.Visible = True

            KillFiles(LocalAppDataTempFolder & "\message.htm", False)
            wbMessageText.ObjectForScripting = Nothing
            wbMessageText.Navigate(_captchaURL)
            wbMessageText.Dock = DockStyle.Fill
            wbMessageText.BringToFront()
            Me.Width = CInt(Screen.FromControl(Me).WorkingArea.Width * 0.75)
            Me.Height = CInt(Screen.FromControl(Me).WorkingArea.Height * 0.5)
            Me.CenterToScreen()

            bgwCaptcha_Stop()

            bgwCaptcha.RunWorkerAsync()
        End If

        ' Focus is set here because the focus calls in the show methods run before the form is on
        ' screen.
        If Me.txtInput.Visible Then
            Me.txtInput.Focus()
            Me.txtInput.SelectAll()
        ElseIf Me.txtHotKey.Visible Then
            Me.txtHotKey.Focus()
        ElseIf Me.cmboSelect.Visible Then
            Me.cmboSelect.Focus()
        ElseIf Me.txtAutoComplete.Visible Then
            Me.txtAutoComplete.Focus()
            Me.txtAutoComplete.SelectAll()
        End If
    End Sub
    ''' <summary>
    ''' Unless g_ApplicationExit is 99, the settings form is brought forward if visible, otherwise
    ''' the main form; failures are ignored.
    ''' </summary>
    Private Sub frmEZFPMessageBox_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If g_ApplicationExit <> 99 Then
            Try


                If frmSettings.Visible Then
                    frmSettings.BringToFront()
                ElseIf frmMain.Visible Then
                    frmMain.BringToFront()
                End If
            Catch ex As Exception

            End Try
        End If


    End Sub

    ''' <summary>
    ''' Stops the countdown and the captcha worker so neither acts on a closed dialog.
    ''' </summary>
    Private Sub frmEZFPMessageBox_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        tmrRefreshCountdown.Enabled = False
        bgwCaptcha_Stop()
    End Sub

    Private Sub frmEZFPMessageBox_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Clears TopMost on a full-screen slideshow so the dialog can appear above it.
        If frmMaxPic.Visible And bSlideShowOn Then
            frmMaxPic.TopMost = False
        End If

        ' Both browsers expose this form's public members to page script through window.external,
        ' for example doToggleWebCheckBox, doSaveTagDescription, showTagImage and doCloseMe.
        wbMessageText.ObjectForScripting = Me
        WebBrowser1.ObjectForScripting = Me

        popupMediaArtImage.Appearance = frmMain.AppearanceControl1
        Me.recolorMe()
    End Sub

    ''' <summary>
    ''' Setting DialogResult on a modal form closes it, so releasing the mouse on Yes ends
    ''' ShowDialog with Yes.
    ''' </summary>
    Private Sub cbYes_MouseUp(sender As Object, e As MouseEventArgs) Handles cbYes.MouseUp
        Me.DialogResult = Windows.Forms.DialogResult.Yes
    End Sub
    Private Sub cbYes_Click(sender As Object, e As EventArgs) Handles cbYes.Click
    End Sub

    Private Sub cbCancel_Click(sender As Object, e As EventArgs) Handles cbCancel.Click
    End Sub

    Private Sub cbNo_Click(sender As Object, e As EventArgs) Handles cbNo.Click
    End Sub

    Private Sub cbOk_Click(sender As Object, e As EventArgs) Handles cbOk.Click
    End Sub

    ''' <summary>
    ''' Enter in the text box accepts with OK; the Visible check ignores key-ups that reach a hidden
    ''' box.
    ''' </summary>
    Private Sub txtInput_KeyUp(sender As Object, e As KeyEventArgs) Handles txtInput.KeyUp
        If Me.txtInput.Visible Then
            If e.KeyCode = Keys.Enter Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Visible check keeps values set by doSetNumberSelectionCriteria before showing from being
    ''' pushed to the main form.
    ''' </summary>
    Private Sub nClipPosition_ValueChanged(sender As Object, e As EventArgs) Handles nClipPosition.ValueChanged
        If Me.Visible And Me.usedefaultnumberfunctionality = False Then
            g_clipPositionParams.newposition = CInt(nClipPosition.Value)

            Call frmMain.doRepositionClipInPlaylistEvent()
        End If
    End Sub

    ''' <summary>
    ''' Opens the updates page in the default browser.
    ''' </summary>
    Private Sub cbShowUpdates_Click(sender As Object, e As EventArgs) Handles cbShowUpdates.Click
        Call doLaunchHyperlink("https://www.vendor.example/mediaviewer/updates")
    End Sub

    ''' <summary>
    ''' Opens the purchase page after closing any slideshow; the dialog stays open.
    ''' </summary>
    Public Sub doPurchaseRegistrationKey()
        If bSlideShowOn Then
            frmMaxPic.unloadme()
        End If
        Call doShowEZFPBuyWebpage()
    End Sub

    ''' <summary>
    ''' Close without a DialogResult ends a modal form as Cancel, so callers see Cancel with key
    ''' 9000.
    ''' </summary>
    Public Sub doEnterRegistrationKey()
        ezfpResultKey = 9000 'enter registration key
        Me.Close()
    End Sub

    Private Sub cbPurchaseRegistration_Click(sender As Object, e As EventArgs) Handles cbPurchaseRegistration.Click
        Call doPurchaseRegistrationKey()
    End Sub

    Private Sub cbEnterRegistration_Click(sender As Object, e As EventArgs) Handles cbEnterRegistration.Click
        Call doEnterRegistrationKey()
    End Sub

    ''' <summary>
    ''' The label shows the value before it is decremented: starting at 9, it shows 9 down to 0 over
    ''' ten ticks, then the main form navigates with code 14 and the dialog closes.
    ''' </summary>
    Private Sub tmrRefreshCountdown_Tick(sender As Object, e As EventArgs) Handles tmrRefreshCountdown.Tick
        lblMessage.Text = "Scheduler: Running content refresh in: " & tmrcountdown & " secs..."
        lblMessage.Refresh()
        If tmrcountdown <= 0 Then
            tmrRefreshCountdown.Enabled = False
            Call frmMain.doMovieNavigate(14, "")
            Me.Close()
        Else
            tmrcountdown += -1
        End If
    End Sub

    ''' <summary>
    ''' Settings closes the dialog as Yes with key 2000, so callers must check the key to tell it
    ''' apart from Yes.
    ''' </summary>
    Private Sub cbSettings_Click(sender As Object, e As EventArgs) Handles cbSettings.Click
        ezfpResultKey = 2000
        Me.DialogResult = DialogResult.Yes
        Me.Close()
    End Sub

    ''' <summary>
    ''' Option buttons close the dialog as Cancel; callers read 1 or 2 from ezfpResultKey.
    ''' </summary>
    Private Sub cbOption1_Click(sender As Object, e As EventArgs) Handles cbOption1.Click
        ezfpResultKey = 1
        Me.Close()
    End Sub

    Private Sub cbOption2_Click(sender As Object, e As EventArgs) Handles cbOption2.Click
        ezfpResultKey = 2
        Me.Close()
    End Sub

    Private Sub cbRefreshMakeThumbnails_Click(sender As Object, e As EventArgs)
        ezfpResultKey = 1
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fades on every visibility change, both showing and hiding.
    ''' </summary>
    Private Sub frmEZFPMessageBox_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        Call doFadeOutForm(Me, True)
    End Sub

    ''' <summary>
    ''' Public so page script can close the dialog.
    ''' </summary>
    Public Sub doCloseMe()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes back to the settings form only while visible, so seeding during setup does not loop.
    ''' </summary>
    Private Sub chkAlwaysCheckForUpdates_CheckedChanged(sender As Object, e As EventArgs) Handles chkAlwaysCheckForUpdates.CheckedChanged
        If Me.Visible Then
            frmSettings.chkAutoUpdate.Checked = Me.chkAlwaysCheckForUpdates.Checked
        End If
    End Sub

    ''' <summary>
    ''' Stores the inverse, matching the inverted seeding in showEZFPMsgBox.
    ''' </summary>
    Private Sub chkNeverPromptToDownloadVideoInfo_CheckedChanged(sender As Object, e As EventArgs) Handles chkNeverPromptToDownloadVideoInfo.CheckedChanged
        If Me.Visible Then
            frmSettings.chkPromptToDownloadVideoInfo.Checked = Not Me.chkNeverPromptToDownloadVideoInfo.Checked
        End If
    End Sub

    ''' <summary>
    ''' Updates the global, saves it to config and syncs the process-files form's checkbox when that
    ''' form is open.
    ''' </summary>
    Private Sub chkDeleteToRecycleBin_CheckedChanged(sender As Object, e As EventArgs) Handles chkDeleteToRecycleBin.CheckedChanged
        If Me.Visible Then
            EZFP_DELETE_TO_RECYCLE_BIN = chkDeleteToRecycleBin.Checked
            Call setConfigValueByParam("deletetorecyclebin", CStr(EZFP_DELETE_TO_RECYCLE_BIN), Nothing, False, False)
            If frmEZFPProcessFiles.Visible Then
                frmEZFPProcessFiles.chkDeleteRecycleBin.Checked = EZFP_DELETE_TO_RECYCLE_BIN
            End If
        End If
    End Sub

    ''' <summary>
    ''' Choosing the "Configure presets" item accepts at once, so showEZFPInputBox returns that
    ''' text.
    ''' </summary>
    Private Sub cmboSelect_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmboSelect.SelectedIndexChanged
        If Me.cmboSelect.Text.Equals("Configure presets") Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Clears the global bWebWait flag whenever the message browser finishes loading a document.
    ''' </summary>
    Private Sub wbMessageText_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles wbMessageText.DocumentCompleted
        bWebWait = False
    End Sub

    ''' <summary>
    ''' Cancels and pumps messages until the worker ends. IsBusy turns False only after completion
    ''' is handled on the UI thread, so a plain wait loop would never finish.
    ''' </summary>
    Private Sub bgwCaptcha_Stop()
        If bgwCaptcha.IsBusy Then
            bgwCaptcha.CancelAsync()
            While bgwCaptcha.IsBusy
                DoEvents(False)
            End While
        End If
    End Sub

    ''' <summary>
    ''' Only a timer: every 500 ms it reports progress until cancelled or the state reaches 4. The
    ''' page checks run in ProgressChanged on the UI thread, where the WebBrowser control may be
    ''' used.
    ''' </summary>
    Private Sub bgwCaptcha_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwCaptcha.DoWork
        While Not (bgwCaptcha.CancellationPending Or _showCaptcha = 4)
            bgwCaptcha.ReportProgress(1)
            Sleep(500)
        End While
    End Sub


    ''' <summary>
    ''' Each tick runs the selector script p(21) on the page, then advances the state. State 2
    ''' becomes 3 when script p(22) evaluates to "Captcha", and state 3 becomes 4 once the browser
    ''' URL differs from _captchaURL. Errors, such as a page still loading, are ignored and retried
    ''' on the next tick.
    ''' </summary>
    Private Sub bgwCaptcha_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwCaptcha.ProgressChanged
        'look for #ppform_sitekey or .g-recaptcha where #ppform_sitekey is value of class- when captcha done, remove
        If Not (bgwCaptcha.CancellationPending Or _showCaptcha = 4) Then
            Try


                execJSScript(wbMessageText, g_downloadVideoSelectors.p(21), False)
                Select Case _showCaptcha
                    Case 2 'wait for captcha
                        If wbMessageText.Document.InvokeScript("eval", New Object() {g_downloadVideoSelectors.p(22)}) = "Captcha" Then
                            _showCaptcha = 3
                        End If
                    Case 3 'wait for captcha to disappear or for page to change
                        If _captchaURL <> wbMessageText.Url.OriginalString Then
                            _showCaptcha = 4
                        End If
                End Select
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Only state 4 closes the dialog with OK; cancellations from FormClosing or a restart leave it
    ''' open.
    ''' </summary>
    Private Sub bgwCaptcha_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwCaptcha.RunWorkerCompleted
        If _showCaptcha = 4 Then
            _showCaptcha = 0
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Configures the number field before showing. Value is set last and must lie between min and
    ''' max, or NumericUpDown throws. The dialog is not yet visible, so setting it does not reach
    ''' the live clip repositioning.
    ''' </summary>
    Public Sub doSetNumberSelectionCriteria(val As Double, max As Integer, Optional min As Integer = 1, Optional decimalplaces As Integer = 0, Optional increment As Double = 1, Optional _usedefaultnumberfunctionality As Boolean = True)
        Me.usedefaultnumberfunctionality = _usedefaultnumberfunctionality
        nClipPosition.Maximum = max
        nClipPosition.Minimum = min
        nClipPosition.DecimalPlaces = decimalplaces
        nClipPosition.Increment = increment
        nClipPosition.Value = val
    End Sub

    ''' <summary>
    ''' Each screenshot setting saves only its own field through a code from 1 to 4, and only after
    ''' the global load flag is set.
    ''' </summary>
    Private Sub txtVideoSnapshotsDirectory_LostFocus(sender As Object, e As EventArgs) Handles txtVideoSnapshotsDirectory.LostFocus
        If bLoadInitComplete Then
            Call doSaveVideoSnapshotsParams(1)
        End If
    End Sub

    ''' <summary>
    ''' A confirmed folder choice is copied from the folder browser form and saved at once.
    ''' </summary>
    Private Sub cbVideoSnapshotsDirectory_Click(sender As Object, e As EventArgs) Handles cbVideoSnapshotsDirectory.Click
        If globalShowFolderBrowserDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.txtVideoSnapshotsDirectory.Text = frmFolderBrowser.txtSelectedFolder.Text
            Call doSaveVideoSnapshotsParams(1)
        End If
    End Sub

    Private Sub chkVideoSnapshotsSeqNumbering_CheckedChanged(sender As Object, e As EventArgs) Handles chkVideoSnapshotsSeqNumbering.CheckedChanged
        If bLoadInitComplete Then
            Call doSaveVideoSnapshotsParams(2)
        End If
    End Sub

    Private Sub txtVideoSnapshotsPrefix_LostFocus(sender As Object, e As EventArgs) Handles txtVideoSnapshotsPrefix.LostFocus
        If bLoadInitComplete Then
            Call doSaveVideoSnapshotsParams(3)
        End If
    End Sub

    Private Sub txtVideoSnapshotsFormat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtVideoSnapshotsFormat.SelectedIndexChanged
        If bLoadInitComplete Then
            Call doSaveVideoSnapshotsParams(4)
        End If
    End Sub

    ''' <summary>
    ''' Skipped while isLoading. Code 1 replaces a missing directory with the default one, 3 strips
    ''' invalid file-name characters, and 4 turns any format other than "jpg" or "png" into "png"
    ''' (so "bmp" becomes "png"). After any code, all four fields are pushed to the global config
    ''' object.
    ''' </summary>
    Private Sub doSaveVideoSnapshotsParams(i As Integer)
        If Not isLoading Then

            Select Case i
                Case 1
                    If Not Directory.Exists(Me.txtVideoSnapshotsDirectory.Text) Then
                        Me.txtVideoSnapshotsDirectory.Text = doGetDefaultVideoSnapshotFolder()
                    End If

                    Call setConfigValueByParam("videoscreenshots-directory", Me.txtVideoSnapshotsDirectory.Text.Trim, Nothing, False, False)
                Case 2
                    Call setConfigValueByParam("videoscreenshots-seqnumbering", CStr(Me.chkVideoSnapshotsSeqNumbering.Checked), Nothing, False, False)
                Case 3
                    Me.txtVideoSnapshotsPrefix.Text = stripInvalidFileChars(Me.txtVideoSnapshotsPrefix.Text.Trim, False, False)

                    Call setConfigValueByParam("videoscreenshots-prefix", Me.txtVideoSnapshotsPrefix.Text, Nothing, False, False)
                Case 4
                    If Me.txtVideoSnapshotsFormat.Text.Trim <> "jpg" And Me.txtVideoSnapshotsFormat.Text.Trim <> "png" Then
                        Me.txtVideoSnapshotsFormat.Text = "png"
                    End If

                    Call setConfigValueByParam("videoscreenshots-format", Me.txtVideoSnapshotsFormat.Text.Trim, Nothing, False, False)
            End Select

            g_videoScreenshotsConfig.setUserConfig(txtVideoSnapshotsDirectory.Text, chkVideoSnapshotsSeqNumbering.Checked, txtVideoSnapshotsPrefix.Text, txtVideoSnapshotsFormat.Text)
        End If
    End Sub

    ''' <summary>
    ''' Copies the global screenshot config into the panel; the caller holds isLoading True so no
    ''' save follows.
    ''' </summary>
    Private Sub doLoadVideoSnapshotParams()
        Me.txtVideoSnapshotsDirectory.Text = g_videoScreenshotsConfig.txtVideoSnapshotsDirectory
        Me.chkVideoSnapshotsSeqNumbering.Checked = g_videoScreenshotsConfig.chkVideoSnapshotsSeqNumbering
        Me.txtVideoSnapshotsPrefix.Text = g_videoScreenshotsConfig.txtVideoSnapshotsPrefix
        Me.txtVideoSnapshotsFormat.Text = g_videoScreenshotsConfig.txtVideoSnapshotsFormat
    End Sub

    ''' <summary>
    ''' Each import error is split on UDELIM and its first two parts go on separate lines, with a
    ''' blank line between entries, so every entry must contain the delimiter.
    ''' </summary>
    Public Sub CopyImportErrorsToClipboard()
        Dim cliperrors As String = ""
        For Each str As Object In colImportErrors
            Dim strRA() As String = Split(str.ToString, UDELIM)
            cliperrors = cliperrors & strRA(0) & vbCrLf & strRA(1) & vbCrLf & vbCrLf
        Next
        Clipboard.SetText(cliperrors)
    End Sub

    ''' <summary>
    ''' Set by a successful paste and reset each time the media-art panel opens; a pasted image
    ''' takes precedence over the file and URL fields.
    ''' </summary>
    Private hasClipboardMediaArt As Boolean = False

    ''' <summary>
    ''' The main form does the paste into the preview and reports success.
    ''' </summary>
    Private Sub cbMediaArtPaste_Click(sender As Object, e As EventArgs) Handles cbMediaArtPaste.Click
        If frmMain.PasteImageToMediaArt Then
            hasClipboardMediaArt = True
        End If
    End Sub

    Private Sub MediaArtImage_FileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MediaArtImage_FileToolStripMenuItem.Click
        doSelectMediaArtImage()
    End Sub

    ''' <summary>
    ''' Opens the image-source menu at the mouse position.
    ''' </summary>
    Private Sub cbMediaArtSelectFile_Click(sender As Object, e As EventArgs) Handles cbMediaArtSelectFile.Click
        popupMediaArtImage.Show(Cursor.Position.X, Cursor.Position.Y)
    End Sub

    ''' <summary>
    ''' Starts in the folder held in Tag, or C:\ when there is none, and fills the file field on OK.
    ''' DialogResult is reset to None so that choosing a file does not close the media-art dialog.
    ''' </summary>
    Public Sub doSelectMediaArtImage()
        If Not IsNothing(SelectImageDialog.Tag) Then
            SelectImageDialog.InitialDirectory = CStr(SelectImageDialog.Tag)
        Else
            SelectImageDialog.InitialDirectory = "C:\"
        End If

        SelectImageDialog.Title = "Select image"
        SelectImageDialog.FileName = ""
        If SelectImageDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtMediaArtFile.Text = SelectImageDialog.FileName
            SelectImageDialog.InitialDirectory = Path.GetDirectoryName(SelectImageDialog.FileName)
        End If
        Me.DialogResult = DialogResult.None
    End Sub

    ''' <summary>
    ''' Public so page script can open a tag image full size.
    ''' </summary>
    Public Sub showTagImage(ByVal src As String)
        Call doShowMaxMediaImage("", src, False)
    End Sub

    ''' <summary>
    ''' Clears both default buttons, then binds Enter/Escape by button code. OkOnly also names the
    ''' hidden Cancel as the cancel button, 991 and 992 bind only Escape, and any other code leaves
    ''' both unbound.
    ''' </summary>
    Private Sub handleDefaultButtons(ByVal msgBoxButtons As MsgBoxStyle)
        Me.AcceptButton = Nothing
        Me.CancelButton = Nothing
        Select Case msgBoxButtons
            Case MsgBoxStyle.OkCancel
                Call EnableDefaultButtons(cbOk, cbCancel)
            Case MsgBoxStyle.OkOnly
                Call EnableDefaultButtons(cbOk, cbCancel)
            Case MsgBoxStyle.YesNo
                Call EnableDefaultButtons(cbYes, cbNo)

            Case CType(991, MsgBoxStyle)
                Call EnableDefaultButtons(Nothing, cbCancel)

            Case CType(992, MsgBoxStyle)
                Call EnableDefaultButtons(Nothing, cbCancel)
        End Select
    End Sub
End Class

' Builds HTML fragments for a fixed page header whose text colour swaps on hover using
' g_programColors, matches configured hotkeys to embedded-player actions, and hides or restores
' the main window from application hotkeys. The header helpers return attribute strings and a div
' opening tag for callers to join into page markup. doEZFPHotKeyCheck uses isValidHotKey to check
' the modifier flags and strip the modifier words, then turns the rest into a key and tests
' whether it is pressed. On hide, handleApplicationHotKeys closes open windows, sets bHideMe and
' records in a static flag whether the player was showing; on show it restores the player and
' calls doShowMeFromHidden.
Option Strict Off
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.ComponentModel
Imports System.Data.SqlServerCe
Imports AxWMPLib
Imports MyMediaViewer.EZFPanimatedGif
Imports MetadataExtractor
Imports System.Runtime.Serialization.Formatters.Binary

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen


    ''==============================================================================
    Public Function addEZFPHdrStyle(Optional onMouseOver As String = "",
                                    Optional onMouseOut As String = "") As String
        ' The caller's script is inserted verbatim between double quotes; the leading and trailing
        ' spaces let the result sit between other attributes, e.g. ("a()", "b()") gives `
        ' onmouseover="a()" onmouseout="b()" `.
        addEZFPHdrStyle = " onmouseover=""" & onMouseOver & """" &
                            " onmouseout=""" & onMouseOut & """ "
    End Function


    ''==============================================================================
    Public Function addHdrStyle(Optional style As String = "",
                                Optional onMouseOver As String = "",
                                Optional onMouseOut As String = "",
                                Optional addclass As String = "") As String
        ' The class always starts with hh1hdr, and a non-empty addclass is trimmed and appended,
        ' e.g. " x " gives class='hh1hdr x'. The caller's style is followed directly by the
        ' colour, so it needs a trailing semicolon. The caller's hover script runs before the
        ' built-in colour change in each handler.
        addHdrStyle = " class='hh1hdr" & IIf(addclass.Length > 0, " " & addclass.Trim, "") & "' style='" & style & " color:#" & g_programColors.cPageHdrForecolor & ";'" & _
            " onmouseover=" & Chr(34) & onMouseOver & " this.style.color = '#" & g_programColors.cPageHdrSelected & "';" & Chr(34) & _
            " onmouseout=" & Chr(34) & onMouseOut & " this.style.color = '#" & g_programColors.cPageHdrForecolor & "';" & Chr(34) & " "
    End Function


    ''==============================================================================
    Public Function addHdrOptStyle(toggle As Boolean) As String
        ' True paints the option in the selected header colour, False in the normal header
        ' forecolor.
        addHdrOptStyle = " style='color:#" & IIf(toggle, g_programColors.cPageHdrSelected, g_programColors.cPageHdrForecolor) & ";' class='hh1hdropt' "
    End Function


    ' Header height when addHdrDiv is given none; addPictureHeaderInfo places its text below it at top:35px.
    Private pageHeaderHeight As Integer = 35

    ''==============================================================================
    Public Function addHdrDiv(Optional additionalStyle As String = "",
                              Optional height As Integer = 0) As String
        ' The version padding goes first so a padding-top in the caller's style comes later and
        ' wins under CSS ordering.
        additionalStyle = IIf(IEVersion <= 7, "padding-top: 2px;", "padding-top: 8px;") & " " & additionalStyle
        ' Returns only the opening tag with id 'header', so the caller must close the div. Minimum
        ' width is 75% of the working area of the screen showing this form, e.g. 1920 gives
        ' 1440px. A height of zero or less falls back to pageHeaderHeight (35).
        addHdrDiv = "<div style='" & additionalStyle &
        " cursor:pointer; white-space:nowrap; border-bottom: 1px solid " & ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageHdrBackcolor, Nothing, 40, True)) & " !important; background-color:#" & g_programColors.cPageHdrBackcolor & "; min-width:" & CInt(Screen.FromControl(Me).WorkingArea.Width * 0.75) & "px; text-overflow: ellipsis; overflow: hidden; z-index:299; top: 0px; width: 100%; height: " & IIf(height > 0, height, pageHeaderHeight) & "px; float:none; position: fixed; color:#" & _
        g_programColors.cPageHdrSelected & "; left:0px;' id='header'>"
    End Function


    ''==============================================================================
    Private Function isValidHotKey(ByRef hkey As String, ctrlkey As Boolean, shiftkey As Boolean, altkey As Boolean) As Boolean
        ' Valid only when each modifier word appears exactly when its flag is set; empty or blank
        ' text is invalid. Because hkey is ByRef, a valid call leaves just the key name, e.g.
        ' "CTRL+SHIFT+F" with ctrl and shift True and alt False becomes "F".
        Dim bValid As Boolean = True
        If hkey.Trim.Length = 0 Then bValid = False
        ' The tests are upper-cased, so detection ignores case.
        Dim has_key_shift As Boolean = hkey.ToUpper.Contains("SHIFT")
        Dim has_key_alt As Boolean = hkey.ToUpper.Contains("ALT")
        Dim has_key_ctrl As Boolean = hkey.ToUpper.Contains("CTRL")

        If shiftkey = True Then
            If has_key_shift = False Then bValid = False
        Else
            If has_key_shift = True Then bValid = False
        End If

        If altkey = True Then
            If has_key_alt = False Then bValid = False
        Else
            If has_key_alt = True Then bValid = False
        End If

        If ctrlkey = True Then
            If has_key_ctrl = False Then bValid = False
        Else
            If has_key_ctrl = True Then bValid = False
        End If

        ' Stripping happens only on a match, so the caller's string is unchanged when False is
        ' returned.
        If bValid Then
            ' The fourth argument is the start position, so every occurrence is replaced. The
            ' default binary compare removes only upper-case words.
            hkey = VB.Replace(hkey, "SHIFT", "", 1)
            hkey = VB.Replace(hkey, "ALT", "", 1)
            hkey = VB.Replace(hkey, "CTRL", "", 1)
            hkey = VB.Replace(hkey, "+", "", 1)
            hkey = VB.Trim(hkey)
        End If
        isValidHotKey = bValid
    End Function

    ''' <summary>
    ''' Returns True when the hotkey text matches the modifiers and its key is pressed. cmd values
    ''' without a Case, such as 4, still return True but run no action.
    ''' </summary>
    Private Function doEZFPHotKeyCheck(ByRef hk As EZFP_HotKey, ctrlkey As Boolean, shiftkey As Boolean, altkey As Boolean, cmd As Integer) As Boolean
        Dim ret As Boolean = False
        Dim bok As Boolean = True
        ' These statics form a cooldown: after cmd 23, ct is 2 and dt is that moment. A call 1.5
        ' seconds later is rejected without checking keys. A call at 2.1 seconds resets ct to 0
        ' and proceeds.
        Static ct As Integer = 0
        Static dt As Date
        If ct > 0 Then
            If Now.Subtract(dt).TotalSeconds < ct Then bok = False Else ct = 0
        End If
        If bok Then

            ' KeysConverter turns the stripped name such as "F" into a Forms Keys value. Its name
            ' is then parsed case-insensitively into the WPF Key enum, and Enum.Parse throws for
            ' names that enum lacks.
            Dim k As System.Windows.Forms.KeysConverter = New System.Windows.Forms.KeysConverter
            If hk.HasHotKey Then

                Dim s As String = hk.Text
                If isValidHotKey(s, ctrlkey, shiftkey, altkey) Then

                    Dim mykey As Windows.Input.Key = [Enum].Parse(GetType(Windows.Input.Key), k.ConvertFromString(s).ToString, True)
                    ' The action runs only if isKeyPressed reports the key down at this moment.
                    If isKeyPressed(mykey) Then
                        ret = True
                        Select Case cmd
                            Case 1
                                frmEmbeddedWMP.doMouseButtonAction(FullScreenToggleMouseClickActions.backwards5)
                            Case 2
                                frmEmbeddedWMP.doMouseButtonAction(FullScreenToggleMouseClickActions.fwds5)
                            Case 3
                                frmEmbeddedWMP.doMouseButtonAction(FullScreenToggleMouseClickActions.fwds30)
                            Case 5
                                frmEmbeddedWMP.toggleFullScreen(True)
                            Case 6
                                frmEmbeddedWMP.doMouseButtonAction(FullScreenToggleMouseClickActions.doMute)
                            Case 7
                                frmEmbeddedWMP.doMouseButtonAction(FullScreenToggleMouseClickActions.volup)
                            Case 8
                                frmEmbeddedWMP.doMouseButtonAction(FullScreenToggleMouseClickActions.voldown)
                            Case 9
                                frmEmbeddedWMP.doMouseButtonAction(FullScreenToggleMouseClickActions.doPlayPause)
                            Case 10
                                frmEmbeddedWMP.doMouseButtonAction(FullScreenToggleMouseClickActions.doPrevMovie)
                            Case 11
                                frmEmbeddedWMP.doMouseButtonAction(FullScreenToggleMouseClickActions.doNextMovie)
                            Case 12
                                frmEmbeddedWMP.doMouseButtonAction(FullScreenToggleMouseClickActions.showEVSearch)
                            Case 13
                                frmEmbeddedWMP.doMouseButtonAction(FullScreenToggleMouseClickActions.gotoStart)
                            Case 20
                                frmEmbeddedWMP.doMouseButtonAction(FullScreenToggleMouseClickActions.setHotStartPoint)
                            Case 21
                                frmEmbeddedWMP.doMouseButtonAction(FullScreenToggleMouseClickActions.setHotEndPoint)
                            Case 22
                                frmEmbeddedWMP.doMouseButtonAction(FullScreenToggleMouseClickActions.miniEnable)
                            Case 23
                                ' The cooldown starts before the GIF creator opens, so a held key
                                ' does not trigger it again for two seconds.
                                ct = 2
                                dt = Now
                                frmEmbeddedWMP.doMouseButtonAction(FullScreenToggleMouseClickActions.showGIFcreator)
                            Case 24
                                frmEmbeddedWMP.doMouseButtonAction(FullScreenToggleMouseClickActions.showCLIPcreator)
                            Case 25
                                frmEmbeddedWMP.doMouseButtonAction(FullScreenToggleMouseClickActions.showPLAYLISTmanager)
                            Case 26
                                frmEmbeddedWMP.doMouseButtonAction(FullScreenToggleMouseClickActions.addMarker)
                            Case 27
                                ' Slow motion is toggled directly rather than through
                                ' doMouseButtonAction.
                                frmEmbeddedWMP.doToggleSlowMo()
                        End Select
                    End If
                End If
            End If

        End If
        doEZFPHotKeyCheck = ret
    End Function

    ''==============================================================================
    Private Sub doShowMeFromHidden()
        ' Clearing bHideMe and showing the tray icon undo the last two steps of the hide branch in
        ' handleApplicationHotKeys.
        bHideMe = False
        Tray.Visible = True
        ' With a main container the form is only shown. Otherwise it is focused, messages are
        ' pumped, and it is brought to front and maximised.
        If hasMainContainer Then
            Me.Show()
            Me.Visible = True
        Else
            Me.Visible = True
            Me.Focus()
            DoEvents(False)
            Me.Show()
            Me.BringToFront()
            maximizeMe()
        End If
        ' Pending messages are processed before resizeControls so it runs on the shown window.
        DoEvents(False)
        resizeControls()
    End Sub

    ''==============================================================================
    Private Sub doHandleWebMouseBackForward(ByRef _focus As Boolean, ByRef _wb As WebBrowser)
        ' Nothing happens unless _focus is set. Back is tested first, so it wins if both keys
        ' report; the Can checks limit navigation to existing history.
        If _focus Then
            If Win32.GetAsyncKeyState(Windows.Forms.Keys.BrowserBack) <> 0 Then
                If _wb.CanGoBack Then _wb.GoBack()
            ElseIf Win32.GetAsyncKeyState(Windows.Forms.Keys.BrowserForward) <> 0 Then
                If _wb.CanGoForward Then _wb.GoForward()
            End If
        End If
    End Sub


    Private Sub handleApplicationHotKeys(_ezfpAppHotKey As ezfpAppHotKey)
        ' Keeps across calls whether hide closed a visible or docked player, so show restores it
        ' only in that case and resets the flag.
        Static _frmEmbeddedWMP_WasVisible As Boolean
        Select Case _ezfpAppHotKey
            Case ezfpAppHotKey.show
                ' Show does nothing unless an earlier hide set bHideMe.
                If bHideMe Then
                    If _frmEmbeddedWMP_WasVisible Then
                        _frmEmbeddedWMP_WasVisible = False
                        frmEmbeddedWMP.Visible = True
                    End If
                    doShowMeFromHidden()
                End If
            Case ezfpAppHotKey.hide
                ' Hide is ignored while the settings box for the hide hotkey has focus, so
                ' recording that shortcut does not hide the program.
                If Not (frmSettings.Visible AndAlso
                    frmSettings.txtHideMeHotkey.Focused) Then
                    bHideMe = True

                    ' When the player or its overlay has focus and the player is maximised, this
                    ' press only leaves full screen and returns, so another press is needed to
                    ' hide.
                    If ezfpFocusedWindow = frmEmbeddedWMP.Handle Or
                        ezfpFocusedWindow = frmEZFPPlayerOverlay.Handle Then
                        If frmEmbeddedWMP.isEZFPPlayerMaximized() Then
                            frmEmbeddedWMP.toggleFullScreen(False)
                            Exit Sub
                        End If
                    End If

                    If frmEZFPMessageBox.Visible Then frmEZFPMessageBox.Close()
                    If frmEZFPProcessFiles.Visible Then frmEZFPProcessFiles.Close()
                    If frmFolderBrowser.Visible Then frmFolderBrowser.Close()
                    If frmClipCreator.Visible Then frmClipCreator.Close()
                    If frmVideoTools.Visible Then frmVideoTools.Close()
                    If frmDatabase.Visible Then frmDatabase.Close()
                    If frmMaxPic.Visible Then frmMaxPic.unloadme()
                    If frmEmbeddedWMP.Visible Or frmEmbeddedWMP.myezfpMediaDockState = frmEmbeddedWMP.ezfpMediaDockState.docked Then
                        ' Playback is paused only if a movie name is set and getPlayState returns
                        ' 3. Version 2 pauses the control directly, version 3 calls
                        ' doPlayMe(False), and other versions are not paused.
                        If EZFPGlobalMovieName <> "" AndAlso frmEmbeddedWMP.getPlayState() = 3 Then
                            Select Case EZFPMediaPlayerVersion
                                Case 2
                                    frmEmbeddedWMP.mvplayer.Ctlcontrols.pause()
                                Case 3
                                    frmEmbeddedWMP.doPlayMe(False)
                            End Select
                        End If

                        _frmEmbeddedWMP_WasVisible = True
                        frmEmbeddedWMP.Hide()
                    Else
                        ' Without a visible or docked player, KillVidProcess(False) runs instead.
                        KillVidProcess(False)
                    End If
                    If frmEZFPPlayerOverlay.Visible Then frmEZFPPlayerOverlay.Close()
                    If frmSnapWindow.Visible Then frmSnapWindow.Close()
                    If VideoSearch.Visible Then VideoSearch.Close()
                    If frmMediaInfo.Visible Then frmMediaInfo.Close()
                    If frmParseFilenameToTags.Visible Then frmParseFilenameToTags.Close()
                    If frmDidYouKnow.Visible Then frmDidYouKnow.Close()
                    If frmAbout.Visible Then frmAbout.Close()
                    If frmCustomThumbnail.Visible Then frmCustomThumbnail.Close()
                    If frmUpdateInfo.Visible Then frmUpdateInfo.Close()
                    If frmRegistration.Visible Then frmRegistration.Close()
                    If frmNiceScrollSettings.Visible Then frmNiceScrollSettings.Close()
                    If frmParseFilenameToTags.Visible Then frmParseFilenameToTags.Close()
                    If frmAdvancedVideoSettings.Visible Then frmAdvancedVideoSettings.Close()
                    If frmEZFPEditSettings.Visible Then frmEZFPEditSettings.Close()
                    If frmSettings.Visible Then frmSettings.Close()

                    ' The main form and tray icon are hidden last, after the other windows are
                    ' closed.
                    Me.Hide()
                    Tray.Visible = False
                End If
        End Select
    End Sub

#Region " Windows Form Designer generated code "



#End Region

End Class

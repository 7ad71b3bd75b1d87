Partial Module module2

#Region "Variables"

    ''' <summary>
    ''' Library shown: 0 videos, 1 pictures.
    ''' </summary>
    Public mediaType As Integer = 0

    Public bLoadInitComplete As Boolean = False
    Public g_AppLifecycleComplete As Boolean = False
    ''' <summary>
    ''' 0 while running; 1 exit, 2 exit and restart (cleanupAndUnload); 99 once unloading has started.
    ''' </summary>
    Public g_ApplicationExit As Integer = 0
    Public APP_IS_RUNNING As Boolean = False
    ''' <summary>
    ''' Set by "-restart": PrevInstance then lets this copy start although another one runs.
    ''' </summary>
    Public gEZFP_AllowNewInstance As Boolean = False
    Public gEZFPDeveloperMode As Boolean = False
    Public gEZFPSuppressInfoMessages As Boolean = False
    Public UI_THREAD_EXCEPTION As Boolean = False
    Public SHOWING_FOLDER_BROWSER As Boolean = False

    Public g_bypassKeyboardShortcuts As Boolean = False
    Public g_bypassKeyboardShortcutsAllowPlayer As Boolean = False
    Public g_bypassStatusUpdate As Boolean = False
    Public g_ezfpStatusDisplayParams As New ezfpStatusDisplayParams
    Public bRunEZFPAutoRefresh As Boolean = False
    Public gEZFP_NoBackgroundCheck As Boolean = False
    Public gIsRunningClickEvent As Boolean = False
    Public bHideMe As Boolean = False
    Public EZFP_MEDIAINFO_EDIT_HOTKEY As Boolean = False
    Public bProcessingUniqueID As Boolean = False
    Public runOnDifferentThread As Boolean = False
    Public g_NewContentFound As Boolean = False
    Public g_bObjectSetError As Boolean = False

    ''' <summary>
    ''' Errors of the last import, each "file UDELIM message" (see frmEZFPMessageBox.CopyImportErrorsToClipboard).
    ''' </summary>
    Public colImportErrors As New List(Of String)

    ''' <summary>
    ''' Modifier keys of the hotkey being set or sent.
    ''' </summary>
    Public hotkey As New ezfpHotKeyModifiers

    ' Cursor codes for showCursor.
    Public Const wcNormal As Integer = 0
    Public Const wcWait As Integer = 1
    Public Const hcurDefault As Integer = 0
    Public Const hcurWait As Integer = 1

#End Region

#Region "Types"

    Public Class ezfpStatusDisplayParams
        Public coords As Rectangle
        Public status As String = ""
        ''' <summary>
        ''' Percent; 0 none, -99 busy without a percentage.
        ''' </summary>
        Public progress As Integer = 0
        Public barheight As Integer = 6
    End Class

    Public Class ezfpHotKeyModifiers
        Public alt As Boolean
        Public ctrl As Boolean
        Public shift As Boolean
    End Class

    Public Enum CurrentCursor
        NORMAL = 0
        WAIT = 1
    End Enum

    Public Enum eumCursorType
        Arrow = 0
        WaitCursor = 1
    End Enum

    ''' <summary>
    ''' Ids the show and hide hotkeys are registered with (WM_HOTKEY's wParam).
    ''' </summary>
    Public Enum ezfpAppHotKey
        show = 100
        hide = 200
    End Enum

    ''' <summary>
    ''' Commands of frmMain.doEZFPHotKeyCheck.
    ''' </summary>
    Public Enum eMediaHotKeys
        eBackwardSmall = 1
        eForewardSmall = 2
        eForwardLarge = 3
        eBackwardLarge = 4
        eFullScreen = 5
        ePlayPause = 9
        ePrevious = 10
        eNext = 11
        eSaveScreenShot = 14
        eFrameBackwardShortcut = 15
        eFrameForwardShortcut = 16
        eSwitchMouseWheelMode = 17
        eBookmarkToggle = 18
        eBookmarkPrevious = 19
        eClipStart = 20
        eClipEnd = 21
        eClipCreate = 24
        eBookmarkCreate = 26
        eToggleSlowMo = 27
        eBookmarkNext = 28
    End Enum

    ''' <summary>
    ''' typ of frmMain.doShowEZFPInformationMsg: 1 shows the message on the picture page.
    ''' </summary>
    Public Enum ezfpInformationMessageLength
        info = 1
    End Enum

    ''' <summary>
    ''' Values of settingsTab (frmSettings.LoadCloseAndThumbnailCache): Asc("a") opens Video Settings > Thumbnail Settings.
    ''' </summary>
    Public Enum EZFPSettingsFormTab
        videoremakethumbnails = 97
    End Enum

#End Region

#Region "Cursor and messages"

    ''' <summary>
    ''' 1 shows the wait cursor, 0 the normal one.
    ''' </summary>
    Public Sub showCursor(Optional ByVal cursorType As Integer = 0)
        Try
            If cursorType = 1 Then
                Cursor.Current = Cursors.WaitCursor
            Else
                Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Wait or normal cursor; allForms sets it on every open form until it is reset.
    ''' </summary>
    Public Sub setCursor(ByVal wait As Boolean, ByVal allForms As Boolean)
        showCursor(If(wait, 1, 0))
        If allForms Then Application.UseWaitCursor = wait
    End Sub

    Public Sub doAddImportError(ByVal msg As String, ByVal filename As String)
        colImportErrors.Add(filename & UDELIM & msg)
    End Sub

    ''' <summary>
    ''' 1: lists the errors of the last import, if there were any.
    ''' </summary>
    Public Sub showEZFPMessage(ByVal typ As Integer)
        Select Case typ
            Case 1
                If colImportErrors.Count = 0 Then Exit Sub
                Dim sb As New System.Text.StringBuilder
                sb.Append("<b>" & colImportErrors.Count & " file(s) could not be imported:</b><br><br>")
                For Each importError As String In colImportErrors
                    Dim strRA() As String = Split(importError, UDELIM)
                    sb.Append(System.Net.WebUtility.HtmlEncode(strRA(0)) & "<br>" & System.Net.WebUtility.HtmlEncode(If(strRA.Length > 1, strRA(1), "")) & "<br><br>")
                Next
                sb.Append("<a href='#' onclick='window.external.CopyImportErrorsToClipboard(); return false;'>Copy to clipboard</a>")
                frmEZFPMessageBox.showEZFPMsgBox(sb.ToString, MsgBoxStyle.Exclamation, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True)
        End Select
    End Sub

    Public Sub doShowMessage(ByVal msg As String)
        frmEZFPMessageBox.showEZFPMsgBox(msg, MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix")
    End Sub

    Public Sub showDebugMsg(ByVal msg As String)
        Debug.WriteLine(msg)
    End Sub

    ''' <summary>
    ''' Appends msg to debuglog.txt in the program folder; clearLog starts the file anew.
    ''' </summary>
    Public Sub DebugLogIt(ByVal msg As String, ByVal clearLog As Boolean)
        QuickWriteFile(LocalAppDataFolder & "\debuglog.txt", Now.ToString & vbTab & msg, Not clearLog, False)
    End Sub

    ''' <summary>
    ''' Appends msg to errorlog.txt in the program folder; append False starts the file anew.
    ''' </summary>
    Public Sub ErrorLogIt(ByVal msg As String, ByVal append As Boolean)
        QuickWriteFile(LocalAppDataFolder & "\errorlog.txt", Now.ToString & vbCrLf & msg & vbCrLf, append, False)
    End Sub

    Public Function validateStackTrace(ByVal stackTrace As String) As String
        Return If(stackTrace, "")
    End Function

#End Region

#Region "Program"

    ''' <summary>
    ''' Waits waitTime seconds while the slideshow runs (returning early once isRunning turns False);
    ''' with isRunning False the time is in milliseconds. Messages are pumped meanwhile.
    ''' </summary>
    Public Sub SleepWithDoEvents(ByVal waitTime As Double, ByRef isRunning As Boolean)
        Dim untilTime As DateTime = Now.AddMilliseconds(If(isRunning, waitTime * 1000, waitTime))
        Dim checkRunning As Boolean = isRunning
        Do While Now < untilTime
            DoEvents(False)
            If checkRunning AndAlso Not isRunning Then Exit Do
            System.Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Stops the background counts of content by tag and by folder.
    ''' </summary>
    Public Sub doCancelContentAsyncProcess()
        For Each bgw As System.ComponentModel.BackgroundWorker In {frmMain.bgwContentCountByTag, frmMain.bgwContentCountByFolder}
            If Not IsNothing(bgw) AndAlso bgw.IsBusy AndAlso bgw.WorkerSupportsCancellation Then bgw.CancelAsync()
        Next
    End Sub

    ''' <summary>
    ''' Opens the settings window on settingsPage, a settingsTab value (mysettingsPages); 100 opens it on
    ''' the page settingsTab holds (tab 1 after a nested page was opened).
    ''' </summary>
    Public Sub doMainProgramSettingsOptions(ByVal settingsPage As Integer)
        frmMain.displaySettings(If(settingsPage = 100, settingsTab, settingsPage), frmMain)
    End Sub

    ''' <summary>
    ''' Registers (or releases) a system-wide hotkey such as "ALT+SHIFT+F1" on hwnd with the given id;
    ''' WndProc gets WM_HOTKEY with the id. Without user32 (Mono) nothing is registered.
    ''' </summary>
    Public Sub ToggleApplicationHotKey(ByVal hwnd As IntPtr, ByVal register As Boolean, ByVal hotkeyText As String, ByVal id As Integer, ByVal noRepeat As Boolean)
        Try
            UnregisterHotKey(hwnd, id)
            If Not register OrElse IsNothing(hotkeyText) OrElse hotkeyText.Trim.Length = 0 Then Exit Sub
            Dim modifiers As Integer = If(noRepeat, MOD_NOREPEAT, 0)
            Dim keyName As String = ""
            For Each part As String In Split(hotkeyText, "+")
                Select Case UCase(Trim(part))
                    Case "ALT" : modifiers = modifiers Or MOD_ALT
                    Case "CTRL" : modifiers = modifiers Or MOD_CONTROL
                    Case "SHIFT" : modifiers = modifiers Or MOD_SHIFT
                    Case Else : keyName = Trim(part)
                End Select
            Next
            Dim k As Keys = CType(New KeysConverter().ConvertFromString(keyName), Keys)
            RegisterHotKey(hwnd, id, modifiers, CInt(k))
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Module

Partial Module module2

#Region "Declares"

    ' Where user32/kernel32/shell32/dwmapi do not exist (Mono) the calls throw DllNotFoundException or
    ' EntryPointNotFoundException; the functions below then take the path of a failed call.
    Private Declare Function apiGetForegroundWindow Lib "user32" Alias "GetForegroundWindow" () As IntPtr
    Private Declare Function apiSetForegroundWindow Lib "user32" Alias "SetForegroundWindow" (ByVal hWnd As IntPtr) As Boolean
    Private Declare Function apiBringWindowToTop Lib "user32" Alias "BringWindowToTop" (ByVal hWnd As IntPtr) As Boolean
    Private Declare Auto Function apiFindWindow Lib "user32" Alias "FindWindow" (ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    Private Declare Function apiGetWindowRect Lib "user32" Alias "GetWindowRect" (ByVal hWnd As IntPtr, ByRef lpRect As RECT) As Boolean
    Private Declare Auto Function apiShellExecuteEx Lib "shell32" Alias "ShellExecuteEx" (ByRef lpExecInfo As frmMain.SHELLEXECUTEINFO) As Boolean
    Private Declare Function RegisterHotKey Lib "user32" (ByVal hWnd As IntPtr, ByVal id As Integer, ByVal fsModifiers As Integer, ByVal vk As Integer) As Boolean
    Private Declare Function UnregisterHotKey Lib "user32" (ByVal hWnd As IntPtr, ByVal id As Integer) As Boolean
    Private Declare Sub keybd_event Lib "user32" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As IntPtr)
    Private Declare Function SetThreadExecutionState Lib "kernel32" (ByVal esFlags As Integer) As Integer
    Private Declare Function SetProcessWorkingSetSize Lib "kernel32" (ByVal hProcess As IntPtr, ByVal dwMinimumWorkingSetSize As IntPtr, ByVal dwMaximumWorkingSetSize As IntPtr) As Boolean
    Public Declare Function DwmIsCompositionEnabled Lib "dwmapi" (ByRef pfEnabled As Boolean) As Integer

    Private Const MOD_ALT As Integer = &H1
    Private Const MOD_CONTROL As Integer = &H2
    Private Const MOD_SHIFT As Integer = &H4
    Private Const MOD_WIN As Integer = &H8
    Private Const MOD_NOREPEAT As Integer = &H4000
    Private Const KEYEVENTF_KEYUP As Integer = &H2
    Private Const ES_SYSTEM_REQUIRED As Integer = &H1
    Private Const ES_DISPLAY_REQUIRED As Integer = &H2

#End Region

#Region "Variables"

    ''' <summary>
    ''' Window that had the focus at the last check (GetForegroundWindow).
    ''' </summary>
    Public ezfpFocusedWindow As IntPtr = IntPtr.Zero
    Public ezfpMyAppHasFocus As Boolean = False

    Private globalCursorHidden As Boolean = False

    ''' <summary>
    ''' Keys of the navigation timers (frmMain.tmrNavMovies/tmrNavImages): the folder page of the
    ''' video (36) and picture (18) library.
    ''' </summary>
    Public Enum VirtualKeyInteger
        KeyF1 = 18
        KeyF7 = 36
    End Enum

#End Region

#Region "Windows"

    ''' <summary>
    ''' Without user32 the active form of this program stands for the foreground window.
    ''' </summary>
    Public Function GetForegroundWindow() As IntPtr
        Try
            Return apiGetForegroundWindow()
        Catch ex As Exception
            Dim f As Form = Form.ActiveForm
            Return If(IsNothing(f), IntPtr.Zero, f.Handle)
        End Try
    End Function

    Public Function SetForegroundWindow(ByVal hWnd As IntPtr) As Boolean
        Try
            Return apiSetForegroundWindow(hWnd)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub BringWindowToTop(ByVal hWnd As IntPtr)
        Try
            apiBringWindowToTop(hWnd)
        Catch ex As Exception
            Dim c As Control = Control.FromHandle(hWnd)
            If Not IsNothing(c) Then c.BringToFront()
        End Try
    End Sub

    Public Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
        Try
            Return apiFindWindow(lpClassName, lpWindowName)
        Catch ex As Exception
            Return findX11Window(lpWindowName)
        End Try
    End Function

    Public Function GetWindowRect(ByVal hWnd As IntPtr, ByRef lpRect As RECT) As Boolean
        Try
            Return apiGetWindowRect(hWnd, lpRect)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function ShellExecuteEx(ByRef lpExecInfo As frmMain.SHELLEXECUTEINFO) As Boolean
        Try
            Return apiShellExecuteEx(lpExecInfo)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True when the focused window belongs to this program; checkNow reads the focused window first
    ''' instead of using the one the main timer stored. The result is also kept in ezfpMyAppHasFocus.
    ''' </summary>
    Public Function doesMyAppHaveFocus(Optional ByVal checkNow As Boolean = False) As Boolean
        If checkNow Then ezfpFocusedWindow = GetForegroundWindow()
        Dim hasFocus As Boolean = False
        If ezfpFocusedWindow <> IntPtr.Zero Then
            For Each f As Form In Application.OpenForms
                If f.IsHandleCreated AndAlso f.Handle = ezfpFocusedWindow Then
                    hasFocus = True
                    Exit For
                End If
            Next
        End If
        ezfpMyAppHasFocus = hasFocus
        Return hasFocus
    End Function

    ''' <summary>
    ''' True when another copy of the program runs (unless "-restart" allowed a new one); showwindow
    ''' brings that copy to the front.
    ''' </summary>
    Public Function PrevInstance(Optional ByVal showwindow As Boolean = False) As Boolean
        If gEZFP_AllowNewInstance Then Return False
        Dim found As Boolean = False
        Try
            Dim me_ As Process = Process.GetCurrentProcess
            For Each p As Process In Process.GetProcessesByName(me_.ProcessName).Concat(getMonoCopiesOfMe())
                If p.Id <> me_.Id Then
                    found = True
                    If showwindow AndAlso p.MainWindowHandle <> IntPtr.Zero Then SetForegroundWindow(p.MainWindowHandle)
                    ' Without user32 the running copy is asked to show itself (frmMain.SB_StringOK "2").
                    If showwindow AndAlso Environment.OSVersion.Platform <> PlatformID.Win32NT Then Call New BuildString().PostString(0, 1024, 0, "2")
                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try
        Return found
    End Function

    ''' <summary>
    ''' Moves frm back onto a screen when its title bar (the top topBorderHeight pixels) is on none,
    ''' e.g. after a screen was removed; center always centers it on the nearest screen.
    ''' </summary>
    Public Sub repositionInScreen(ByVal frm As Form, ByVal center As Boolean, ByVal topBorderHeight As Integer)
        Try
            If IsNothing(frm) OrElse frm.WindowState <> FormWindowState.Normal Then Exit Sub
            Dim titleBar As New Rectangle(frm.Left, frm.Top, frm.Width, Math.Max(topBorderHeight, 1))
            Dim onScreen As Boolean = Screen.AllScreens.Any(Function(s) s.WorkingArea.IntersectsWith(titleBar))
            If center OrElse Not onScreen Then
                Dim area As Rectangle = Screen.FromControl(frm).WorkingArea
                frm.Location = New Point(area.Left + Math.Max(0, (area.Width - frm.Width) \ 2), area.Top + Math.Max(0, (area.Height - frm.Height) \ 2))
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Function GetAllControlsRecursive(ByVal list As List(Of Control), ByVal parent As Control) As List(Of Control)
        If IsNothing(parent) Then Return list
        For Each c As Control In parent.Controls
            list.Add(c)
            If c.HasChildren Then GetAllControlsRecursive(list, c)
        Next
        Return list
    End Function

    ''' <summary>
    ''' Fits every column to its content, but never narrower than its header.
    ''' </summary>
    Public Sub AutoResizeListView(ByVal lv As ListView)
        Try
            For Each col As ColumnHeader In lv.Columns
                col.AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
                Dim contentWidth As Integer = col.Width
                col.AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
                If contentWidth > col.Width Then col.Width = contentWidth
            Next
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Keyboard and mouse"

    ''' <summary>
    ''' True while key is held down.
    ''' </summary>
    Public Function isKeyPressed(ByVal key As System.Windows.Input.Key) As Boolean
        Return (Win32.GetAsyncKeyState(getVirtualKey(key)) And &H8000) <> 0
    End Function

    ''' <summary>
    ''' Windows virtual-key code of a WPF key (KeyInterop is not implemented under Mono).
    ''' </summary>
    Private Function getVirtualKey(ByVal key As System.Windows.Input.Key) As Integer
        Select Case key
            Case System.Windows.Input.Key.LeftCtrl : Return Keys.LControlKey
            Case System.Windows.Input.Key.RightCtrl : Return Keys.RControlKey
            Case System.Windows.Input.Key.LeftShift : Return Keys.LShiftKey
            Case System.Windows.Input.Key.RightShift : Return Keys.RShiftKey
            Case System.Windows.Input.Key.LeftAlt : Return Keys.LMenu
            Case System.Windows.Input.Key.RightAlt : Return Keys.RMenu
        End Select
        Dim k As Keys
        If [Enum].TryParse(key.ToString, k) Then Return k
        Try
            Return System.Windows.Input.KeyInterop.VirtualKeyFromKey(key)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Presses and releases key with the given modifiers in the focused window.
    ''' </summary>
    Public Sub sendKeyPress(ByVal key As Keys, ByVal alt As Boolean, ByVal ctrl As Boolean, Optional ByVal win As Boolean = False, Optional ByVal shift As Boolean = False)
        Dim modifierKeys As New List(Of Keys)
        If ctrl Then modifierKeys.Add(Keys.ControlKey)
        If alt Then modifierKeys.Add(Keys.Menu)
        If shift Then modifierKeys.Add(Keys.ShiftKey)
        If win Then modifierKeys.Add(Keys.LWin)
        Try
            For Each m As Keys In modifierKeys
                keybd_event(CByte(m), 0, 0, IntPtr.Zero)
            Next
            keybd_event(CByte(key And Keys.KeyCode), 0, 0, IntPtr.Zero)
            keybd_event(CByte(key And Keys.KeyCode), 0, KEYEVENTF_KEYUP, IntPtr.Zero)
            For Each m As Keys In modifierKeys
                keybd_event(CByte(m), 0, KEYEVENTF_KEYUP, IntPtr.Zero)
            Next
        Catch ex As Exception
            ' No user32: SendKeys (which has no Windows key).
            Try
                Dim k As String = (key And Keys.KeyCode).ToString
                If k.Length = 2 AndAlso k.StartsWith("D") AndAlso Char.IsDigit(k(1)) Then k = k.Substring(1)
                SendKeys.SendWait(If(ctrl, "^", "") & If(alt, "%", "") & If(shift, "+", "") & If(k.Length = 1, LCase(k), "{" & UCase(k) & "}"))
            Catch ex2 As Exception

            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the mouse cursor; repeated calls with the same value change nothing.
    ''' </summary>
    Public Sub showGlobalMouseCursor(ByVal show As Boolean)
        Try
            If show AndAlso globalCursorHidden Then
                Cursor.Show()
                globalCursorHidden = False
            ElseIf Not show AndAlso Not globalCursorHidden Then
                Cursor.Hide()
                globalCursorHidden = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Keeps the screen saver and display sleep off (called on every slideshow picture).
    ''' </summary>
    Public Sub deactivateScreenSaver()
        Try
            SetThreadExecutionState(ES_DISPLAY_REQUIRED Or ES_SYSTEM_REQUIRED)
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Memory"

    Public Sub releaseGCMemory(ByVal waitForFinalizers As Boolean)
        GC.Collect()
        If waitForFinalizers Then GC.WaitForPendingFinalizers()
    End Sub

    ''' <summary>
    ''' Frees unreferenced memory and trims the process's working set.
    ''' </summary>
    Public Sub FlushMemory()
        Try
            GC.Collect()
            GC.WaitForPendingFinalizers()
            SetProcessWorkingSetSize(Process.GetCurrentProcess.Handle, New IntPtr(-1), New IntPtr(-1))
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Module

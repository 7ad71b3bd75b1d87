Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' Hands a string to the copy of the program that is already running. On Windows the string goes
''' as one window message per character (lParam = character code, 0 ends the string); the running
''' copy's WndProc passes each LParam to addCharacter, which raises StringOK once the string is complete.
''' Where user32 cannot be called (Mono on Linux), PostString leaves the string as a file in the
''' "messages" folder beside the program instead, and every BuildString that has a StringOK handler
''' looks there once a second and raises StringOK for each file it finds.
''' </summary>
Public Class BuildString

    Public Delegate Sub StringOKEventHandler(ByVal Result As String)

    Private _received As New System.Text.StringBuilder
    Private _handlers As StringOKEventHandler
    Private WithEvents _mailTimer As Timer

    <DllImport("user32.dll", CharSet:=CharSet.Auto)>
    Private Shared Function PostMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' The first handler attached starts the watch on the messages folder, so only the copy that
    ''' listens (frmMain) picks strings up; the sending copy's splash attaches none.
    ''' </summary>
    Public Custom Event StringOK As StringOKEventHandler
        AddHandler(ByVal value As StringOKEventHandler)
            _handlers = CType([Delegate].Combine(_handlers, value), StringOKEventHandler)
            If IsNothing(_mailTimer) Then
                _mailTimer = New Timer
                _mailTimer.Interval = 1000
                _mailTimer.Enabled = True
            End If
        End AddHandler
        RemoveHandler(ByVal value As StringOKEventHandler)
            _handlers = CType([Delegate].Remove(_handlers, value), StringOKEventHandler)
        End RemoveHandler
        RaiseEvent(ByVal Result As String)
            If Not IsNothing(_handlers) Then _handlers.Invoke(Result)
        End RaiseEvent
    End Event

    ''' <summary>
    ''' One character per call; a zero lParam ends the string and raises StringOK with it.
    ''' </summary>
    Public Sub addCharacter(ByVal lParam As IntPtr)
        Dim code As Integer = lParam.ToInt32
        If code = 0 Then
            Dim result As String = _received.ToString
            _received.Clear()
            RaiseEvent StringOK(result)
        Else
            _received.Append(ChrW(code))
        End If
    End Sub

    Public Sub PostString(ByVal hwnd As Integer, ByVal msg As Integer, ByVal wParam As Integer, ByVal s As String)
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            Try
                For Each ch As Char In s
                    PostMessage(New IntPtr(hwnd), msg, New IntPtr(wParam), New IntPtr(AscW(ch)))
                Next
                PostMessage(New IntPtr(hwnd), msg, New IntPtr(wParam), IntPtr.Zero)
                Return
            Catch ex As Exception
                ' user32 not callable: the string goes through the messages folder below.
            End Try
        End If
        Try
            Dim folder As String = getMessagesFolder()
            If Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
            ' Written under a temporary name and renamed, so the reader never sees half a file.
            Dim name As String = Now.ToString("yyyyMMddHHmmssfff") & "_" & Guid.NewGuid.ToString("N")
            Dim tmpFile As String = Path.Combine(folder, name & ".tmp")
            File.WriteAllText(tmpFile, s, System.Text.Encoding.UTF8)
            File.Move(tmpFile, Path.Combine(folder, name & ".msg"))
        Catch ex As Exception
        End Try
    End Sub

    Private Shared Function getMessagesFolder() As String
        Return Path.Combine(LocalAppDataFolder, "messages")
    End Function

    Private Sub _mailTimer_Tick(sender As Object, e As EventArgs) Handles _mailTimer.Tick
        Dim folder As String = getMessagesFolder()
        If Not Directory.Exists(folder) Then Exit Sub
        Dim files() As String = Directory.GetFiles(folder, "*.msg")
        ' The names start with the time they were written, so sorting keeps the sending order.
        Array.Sort(files)
        For Each f As String In files
            Dim s As String
            Try
                s = File.ReadAllText(f, System.Text.Encoding.UTF8)
                File.Delete(f)
            Catch ex As Exception
                Continue For
            End Try
            RaiseEvent StringOK(s)
        Next
    End Sub
End Class

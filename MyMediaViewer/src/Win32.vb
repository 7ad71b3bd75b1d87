''' <summary>
''' user32's GetAsyncKeyState. Where there is no user32 (Mono) the state comes from what this
''' program's windows received: modifier keys and mouse buttons from Control, other keys from the
''' key messages seen since the first call.
''' </summary>
Public Class Win32

    Private Declare Function apiGetAsyncKeyState Lib "user32" Alias "GetAsyncKeyState" (ByVal vKey As Integer) As Short

    Private Shared hasUser32 As Boolean = True
    Private Shared keyFilter As KeyStateFilter

    Public Shared Function GetAsyncKeyState(ByVal vKey As Integer) As Short
        If hasUser32 Then
            Try
                Return apiGetAsyncKeyState(vKey)
            Catch ex As Exception
                hasUser32 = False
            End Try
        End If
        Return If(isKeyDown(vKey), &H8000S, 0S)
    End Function

    Private Shared Function isKeyDown(ByVal vKey As Integer) As Boolean
        Select Case CType(vKey, Keys)
            Case Keys.ShiftKey, Keys.LShiftKey, Keys.RShiftKey
                Return (Control.ModifierKeys And Keys.Shift) = Keys.Shift
            Case Keys.ControlKey, Keys.LControlKey, Keys.RControlKey
                Return (Control.ModifierKeys And Keys.Control) = Keys.Control
            Case Keys.Menu, Keys.LMenu, Keys.RMenu
                Return (Control.ModifierKeys And Keys.Alt) = Keys.Alt
            Case Keys.LButton
                Return (Control.MouseButtons And MouseButtons.Left) = MouseButtons.Left
            Case Keys.RButton
                Return (Control.MouseButtons And MouseButtons.Right) = MouseButtons.Right
            Case Keys.MButton
                Return (Control.MouseButtons And MouseButtons.Middle) = MouseButtons.Middle
            Case Keys.XButton1
                Return (Control.MouseButtons And MouseButtons.XButton1) = MouseButtons.XButton1
            Case Keys.XButton2
                Return (Control.MouseButtons And MouseButtons.XButton2) = MouseButtons.XButton2
        End Select
        If IsNothing(keyFilter) Then
            keyFilter = New KeyStateFilter
            Application.AddMessageFilter(keyFilter)
        End If
        ' A key released while another program had the focus never sends its key-up here.
        If IsNothing(Form.ActiveForm) Then keyFilter.keysDown.Clear()
        Return keyFilter.keysDown.Contains(vKey)
    End Function

    Private Class KeyStateFilter
        Implements IMessageFilter

        Private Const WM_KEYDOWN As Integer = &H100
        Private Const WM_KEYUP As Integer = &H101
        Private Const WM_SYSKEYDOWN As Integer = &H104
        Private Const WM_SYSKEYUP As Integer = &H105

        Public keysDown As New HashSet(Of Integer)

        Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            Select Case m.Msg
                Case WM_KEYDOWN, WM_SYSKEYDOWN
                    keysDown.Add(m.WParam.ToInt32)
                Case WM_KEYUP, WM_SYSKEYUP
                    keysDown.Remove(m.WParam.ToInt32)
            End Select
            Return False
        End Function
    End Class

End Class

Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Security.Permissions

Namespace ListViewCheckBoxes
''' <summary>
''' List view that can stop a double-click from toggling a checkbox. It can also show header
''' tooltips from each column's Tag.
''' </summary>
Friend Class MyListView
    Inherits EZFP_Listview


    Private m_doubleClickDoesCheck As Boolean = True


    ''' <summary>
    ''' Reads the NMHDR from a reflected WM_NOTIFY. On NM_DBLCLK it arms the flag checked in
    ''' WndProc. It does this only when DoubleClickDoesCheck is False and CheckBoxes is True.
    ''' </summary>
    Private Sub OnWmReflectNotify(ByRef m As Message)

        'Your objective in this function is to determine whether we want to intercept or pass through the
        'double-click notification.  Once you intercept it, you must set a flag to
        'determine when to "pass through" the next LVM_HITTEST message.

        If Not Me.DoubleClickDoesCheck AndAlso Me.CheckBoxes Then

            'Determine if this is a NM_DBLCLK notification.  If so, set flag.
            Dim hdr As NativeMethods.NMHDR = Nothing
            Dim hdrObj As Object = System.Runtime.InteropServices.Marshal.PtrToStructure(m.LParam, GetType(NativeMethods.NMHDR))
            If hdrObj IsNot Nothing Then
                hdr = DirectCast(hdrObj, NativeMethods.NMHDR)
            End If
            If hdr.code = NativeMethods.NM_DBLCLK Then
                m_inDoubleClickCheckHack = True
            End If

        End If
    End Sub


    <SecurityPermission(SecurityAction.LinkDemand, Flags:=SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        Select Case m.Msg
            Case NativeMethods.LVM_HITTEST
                ' The flag clears on the first hit test, so each double-click fails exactly one
                ' LVM_HITTEST. Returning skips MyBase.WndProc.
                If m_inDoubleClickCheckHack Then
                    m_inDoubleClickCheckHack = False

                    'Here, we will indicate to the system that the hit test failed, 
                    'with the effect of this message that an ItemActivated event
                    'is not generated.  Note that in order for this to work, you
                    'need to have CheckBoxes = True, DoubleBuffered = False, and
                    'have manifest styles enabled.
                    'This needs only to be done in the details view; in any other
                    'view, subitemaccess must be used for a hit to fail.
                    m.Result = CType(-1, IntPtr)
                    Return
                End If

            ' WM_REFLECT is &H400+&H1C00=&H2000, plus WM_NOTIFY &H4E. The message still goes on to
            ' MyBase.WndProc.
            Case NativeMethods.WM_REFLECT + NativeMethods.WM_NOTIFY
                Me.OnWmReflectNotify(m)
        End Select

        MyBase.WndProc(m)
    End Sub


    Private m_inDoubleClickCheckHack As Boolean = False

    <Browsable(True), _
     Description("When CheckBoxes is true, this controls whether or not double clicking will toggle the check."), _
     Category("My Controls"), _
     DefaultValue(True)> _
    Public Property DoubleClickDoesCheck() As Boolean
        Get
            Return m_doubleClickDoesCheck
        End Get
        Set(ByVal value As Boolean)
            m_doubleClickDoesCheck = value
        End Set
    End Property

    '----------------------------------

    Private myhwndHeader As IntPtr
    Private Const GWL_WNDPROC As Integer = (-4)
    Private Const WM_LBUTTONDOWN As Integer = &H201
    Private Const WM_MOUSEMOVE As Integer = &H200
    Private Const WM_MOUSEHOVER As Integer = &H21A
    Private Const WM_MOUSELEAVE As Integer = &H2A3
    Private oldWndProc As IntPtr = IntPtr.Zero
    ''' <summary>
    ''' Holding the delegate in a field keeps it from being garbage-collected while native code
    ''' still calls through its pointer.
    ''' </summary>
    Private newWndProc As Win32WndProc = Nothing


    Private Delegate Function Win32WndProc(ByVal hWnd As IntPtr, ByVal Msg As UInteger, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    <DllImport("user32.dll", SetLastError:=True)> _
    Private Shared Function SetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal newProc As Win32WndProc) As IntPtr
    End Function

    <DllImport("user32.dll", SetLastError:=True)> _
    Private Shared Function SetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal newProc As IntPtr) As IntPtr
    End Function


    <DllImport("user32.dll")> _
    Private Shared Function CallWindowProc(ByVal lpPrevWndFunc As IntPtr, ByVal hWnd As IntPtr, ByVal Msg As UInteger, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    End Function

    <DllImport("user32.dll", SetLastError:=True, CharSet:=CharSet.Auto)> _
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As UInteger, ByVal wParam As Integer, ByVal lParam As Integer) As IntPtr
    End Function


    Private Sub SubclassHWnd(ByVal hWnd As IntPtr)
        newWndProc = New Win32WndProc(AddressOf MyWndProc)
        oldWndProc = SetWindowLong(hWnd, GWL_WNDPROC, newWndProc)
    End Sub

    ''' <summary>
    ''' Header subclass procedure. Every message is forwarded to oldWndProc afterwards, even when
    ''' the tooltip code throws.
    ''' </summary>
    Private Function MyWndProc(ByVal hWnd As IntPtr, ByVal Msg As UInteger, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        Static previousColIdx As Integer = -1
        Try
            Select Case Msg
                Case WM_MOUSEMOVE
                    Dim fullPos As Integer = lParam
                    ' The low 16 bits of lParam are the client X coordinate.
                    Dim xPos As Integer = fullPos And 65535
                    Dim accumulatedX As Integer = 0
                    Dim columnIdx As Integer = 0
                    ' Finds the column by summing widths in Columns index order. Example: widths
                    ' 100, 80 and x=150 gives column 1. Past the last column, columnIdx ends at
                    ' Count and nothing is shown.
                    For columnIdx = 0 To MyBase.Columns.Count - 1
                        accumulatedX += MyBase.Columns(columnIdx).Width
                        If xPos <= accumulatedX Then
                            Exit For
                        End If
                    Next
                    If columnIdx < MyBase.Columns.Count Then
                        If MyBase.Columns(columnIdx).Tag IsNot Nothing AndAlso MyBase.Columns(columnIdx).Tag.ToString.Length > 0 Then
                            ' The tooltip is re-shown only when it is hidden or the column
                            ' changed, not on every move.
                            If Not frmEZFPTooltip.Visible Or Not columnIdx = previousColIdx Then
                                previousColIdx = columnIdx
                                doGlobalShowEZFPTooltip(frmSettings, CStr(MyBase.Columns(columnIdx).Tag), True, 4, False, 0, Nothing)
                            End If
                        ElseIf frmEZFPTooltip.Visible Then
                            doGlobalHideEZFPTooltip()
                        End If
                    End If
                Case WM_MOUSELEAVE
                    If frmEZFPTooltip.Visible Then doGlobalHideEZFPTooltip()
            End Select
        Catch ex As Exception
        End Try

        Return CallWindowProc(oldWndProc, hWnd, Msg, wParam, lParam)
    End Function


    Public Sub Hook()
        ' Without user32 (Mono) the header keeps no tooltips.
        Try
            myhwndHeader = SendMessage(Me.Handle, 4127, 0, 0)
            SubclassHWnd(myhwndHeader)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Restores the procedure saved by Hook. Hook must run first, or oldWndProc is still Zero.
    ''' </summary>
    Public Sub Unhook()
        If oldWndProc = IntPtr.Zero Then Exit Sub
        SetWindowLong(myhwndHeader, GWL_WNDPROC, oldWndProc)
    End Sub
End Class


''' <summary>
''' NMHDR field order and types must match the native layout for PtrToStructure to read code
''' correctly.
''' </summary>
Public Class NativeMethods
    ' Methods   
    Public Const WM_USER As Integer = &H400
    Public Const WM_REFLECT As Integer = (WM_USER + &H1C00)
    Public Const WM_NOTIFY As Integer = &H4E

    Public Const LVM_HITTEST As Integer = (&H1000 + 18)
    Public Const NM_DBLCLK As Integer = -3

    ' Nested Types   
    Public Structure NMHDR
        Public hwndFrom As IntPtr
        Public idFrom As UIntPtr
        Public code As Integer
    End Structure

End Class
End Namespace

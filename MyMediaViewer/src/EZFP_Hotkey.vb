' A TextBox used to capture one named hotkey. When HotKeyName is set, key down stores the Alt,
' Ctrl and Shift states in the shared hotkey object, and key up hands the key and this box to
' handleSetHotKey. toggleMyDisplay runs on text changes and on focus loss. It keeps HasHotKey and
' the colors in step with the text and puts a gray 'set hotkey' placeholder in an empty box that
' has lost focus.
Imports System.ComponentModel

' recreate a textbox for setting of a hotkey.

Public Class EZFP_HotKey
    Inherits TextBox
    ''' <summary>
    ''' While empty, key events are passed through without touching the shared hotkey state.
    ''' </summary>
    Dim _hotkeyname As String = ""
    Dim hasfocus As Boolean = False
    ''' <summary>
    ''' Gray used for the placeholder text.
    ''' </summary>
    Dim colorNoHotKey As Color = Drawing.ColorTranslator.FromHtml("#C7C8CA")
    Public HasHotKey As Boolean = False
    Public Sub New()
        MyBase.New()
        _hotkeyname = ""
        HasHotKey = False
        Me.BackColor = System.Drawing.Color.White
        Me.ForeColor = colorNoHotKey
    End Sub
    <Browsable(True)> _
    <Category("Default")> _
    <Description("Hotkey Name.")> _
    Public Property HotKeyName() As String
        Get
            Return _hotkeyname
        End Get
        Set(ByVal value As String)
            _hotkeyname = value
        End Set
    End Property
    ''' <summary>
    ''' Modifier states are captured on key down, before handleSetHotKey runs on key up.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(kevent As System.Windows.Forms.KeyEventArgs)
        If _hotkeyname.Length > 0 Then
            hotkey.alt = kevent.Alt
            hotkey.ctrl = kevent.Control
            hotkey.shift = kevent.Shift
        End If
        MyBase.OnKeyDown(kevent)
    End Sub
    Protected Overrides Sub OnKeyUp(kevent As System.Windows.Forms.KeyEventArgs)
        If _hotkeyname.Length > 0 Then handleSetHotKey(_hotkeyname, kevent, Me)
        MyBase.OnKeyUp(kevent)
    End Sub
    Protected Overrides Sub OnTextChanged(e As System.EventArgs)
        toggleMyDisplay()
        MyBase.OnTextChanged(e)
    End Sub
    Protected Overrides Sub OnGotFocus(e As System.EventArgs)
        hasfocus = True
        ' Clears the placeholder on focus, so the box is empty for the new key.
        If Me.Text = "set hotkey" Then Me.Text = ""
        MyBase.OnGotFocus(e)
    End Sub
    Protected Overrides Sub OnMouseEnter(e As System.EventArgs)
        Dim myForm As Form = Me.FindForm
        doGlobalShowEZFPTooltip(myForm, "Use backspace to unset", False, 4, False, 0, Nothing)
        MyBase.OnMouseEnter(e)
    End Sub
    Protected Overrides Sub OnMouseLeave(e As System.EventArgs)
        frmEZFPTooltip.hideTooltip()
        MyBase.OnMouseLeave(e)
    End Sub
    Protected Overrides Sub OnLostFocus(e As System.EventArgs)
        hasfocus = False
        toggleMyDisplay()
        MyBase.OnLostFocus(e)
    End Sub
    Private Sub toggleMyDisplay()
        Select Case Me.Text
            Case ""
                HasHotKey = False
                If hasfocus Then
                    Me.BackColor = System.Drawing.Color.White
                    Me.ForeColor = System.Drawing.Color.Black
                Else
                    ' Setting Text here fires OnTextChanged again, which re-enters this method
                    ' through the 'set hotkey' case and keeps the gray color.
                    Me.Text = "set hotkey"
                    Me.BackColor = System.Drawing.Color.White
                    Me.ForeColor = colorNoHotKey
                End If
            Case "set hotkey"
                HasHotKey = False
                If hasfocus Then
                    Me.BackColor = System.Drawing.Color.White
                    Me.ForeColor = System.Drawing.Color.Black
                Else
                    Me.BackColor = System.Drawing.Color.White
                    Me.ForeColor = colorNoHotKey
                End If
            Case Else
                ' Any text other than empty or the placeholder counts as a set hotkey.
                HasHotKey = True
                Me.BackColor = System.Drawing.Color.White
                Me.ForeColor = System.Drawing.Color.Black
        End Select
    End Sub
End Class

' TextBox that shows grey helper text while it is empty and unfocused, and can select all of its
' text on the first keyboard or mouse entry. Gaining and losing focus go through updateMyDisplay,
' which swaps the helper text in and out, and each text change recolors the box by comparing its
' content with the helper text. Focus also drives the shared g_bypassKeyboardShortcuts flag: it is
' set on focus and cleared on blur. The shared bypassUpdateConfig flag can suppress the focus
' handling altogether.
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class EZFP_TextBox
    Inherits TextBox

    Private _UseHelperText As Boolean
    Private _SelectAllFocus As Boolean
    Private _HelperText As String
    Private _focused As Boolean

    ''' <summary>
    ''' UseHelperText is set first, so the box starts grey even though its Text stays empty until
    ''' updateMyDisplay(False) fills in the helper text.
    ''' </summary>
    Public Sub New()
        UseHelperText = True
        SelectAllFocus = False
        HelperText = "type here"

    End Sub

    <Browsable(True)> _
    <Category("Default")> _
    <Description("Helper text.")> _
    Public Property HelperText As String
        Get
            Return _HelperText
        End Get
        Set(value As String)
            _HelperText = value

        End Set
    End Property

    <Browsable(True)> _
    <Category("Behavior")> _
    <Description("Use helper text.")> _
    Public Property UseHelperText As Boolean
        Get
            Return _UseHelperText
        End Get
        Set(value As Boolean)
            _UseHelperText = value
            If _UseHelperText Then
                MyBase.ForeColor = System.Drawing.ColorTranslator.FromHtml("#cccccc")
            Else
                MyBase.ForeColor = System.Drawing.Color.Black
            End If
        End Set
    End Property

    <Browsable(True)> _
    <Category("Behavior")> _
    <Description("Select all on focus.")> _
    Public Property SelectAllFocus As Boolean
        Get
            Return _SelectAllFocus
        End Get
        Set(value As Boolean)
            _SelectAllFocus = value

        End Set
    End Property

    ''' <summary>
    ''' Compares trimmed text with the helper text. On focus, a box holding the helper text is
    ''' cleared and turned black, even when the user typed those exact words. On blur, empty or
    ''' whitespace-only text is replaced with the helper text in grey.
    ''' </summary>
    Public Sub updateMyDisplay(ByVal focus As Boolean)
        Select Case True
            Case focus
                If UseHelperText AndAlso MyBase.Text.Trim() = HelperText Then
                    MyBase.Text = ""
                    MyBase.ForeColor = System.Drawing.Color.Black
                End If
            Case Else
                If UseHelperText AndAlso MyBase.Text.Trim() = "" Then
                    MyBase.Text = HelperText
                    MyBase.ForeColor = System.Drawing.ColorTranslator.FromHtml("#cccccc")
                End If
        End Select
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        ' While bypassUpdateConfig is set, nothing runs here, including the base call, so GotFocus
        ' handlers are not raised.
        If Not bypassUpdateConfig Then
            g_bypassKeyboardShortcuts = True
            updateMyDisplay(True)
            MyBase.OnGotFocus(e)
        End If
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        ' Clears the shortcut bypass unconditionally, even when focus was gained during a bypass.
        g_bypassKeyboardShortcuts = False
        updateMyDisplay(False)
        MyBase.OnLostFocus(e)
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        ' Coloring by content means that assigning the helper text from code turns the box grey,
        ' and any other text turns it black.
        If UseHelperText Then
            If MyBase.Text.Trim() <> HelperText Then
                MyBase.ForeColor = System.Drawing.Color.Black
            Else
                MyBase.ForeColor = System.Drawing.ColorTranslator.FromHtml("#cccccc")
            End If
        End If

        MyBase.OnTextChanged(e)
    End Sub

    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        MyBase.OnEnter(e)

        ' Selects all only on keyboard entry, with no mouse button down; mouse entry is handled in
        ' OnMouseUp. _focused records that the selection is done.
        If SelectAllFocus AndAlso Control.MouseButtons = Windows.Forms.MouseButtons.None Then
            Me.SelectAll()
            _focused = True
        End If
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        MyBase.OnLeave(e)
        _focused = False
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal mevent As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(mevent)

        ' The first mouse up after entry selects all unless the user dragged out a selection.
        ' Later clicks then place the caret normally until OnLeave resets _focused.
        If SelectAllFocus AndAlso Not _focused Then
            If Me.SelectionLength = 0 Then
                Me.SelectAll()
            End If
            _focused = True
        End If
    End Sub

End Class

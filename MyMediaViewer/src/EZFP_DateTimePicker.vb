' Date picker that paints itself so that its back color, and a separate color when disabled,
' actually show. OnPaint fills the whole client area, writes Text at the top left in
' CalendarForeColor, draws a themed drop-down button at the right edge, and adds a one-pixel
' #ABADB3 border.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Windows.Forms.VisualStyles
Imports System

Public Class EZFP_DateTimePicker
    Inherits DateTimePicker

    Private _backDisabledColor As Color

    Public Sub New()
        MyBase.New()
        ' Without UserPaint the native control draws itself and this OnPaint is not used.
        Me.SetStyle(ControlStyles.UserPaint, True)
        _backDisabledColor = Color.FromKnownColor(KnownColor.Control)
    End Sub

    <Browsable(True)> _
    <Category("Default")> _
    <Description("BackColor")> _
    Public Overrides Property BackColor() As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(value As Color)
            MyBase.BackColor = value
        End Set
    End Property

    <Browsable(True)> _
   <Category("Default")> _
   <Description("BackDisabledColor")> _
    Public Property BackDisabledColor() As Color
        Get
            Return _backDisabledColor
        End Get
        Set(value As Color)
            _backDisabledColor = value
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = Me.CreateGraphics()

        ' create a rectangle that encloses the down arrow
        Dim rect As New System.Drawing.Rectangle(Me.ClientRectangle.Width - 18, 1, 17, 16)
        Dim bb As Brush
        ' state follows Enabled so that the drop-down button looks disabled together with the
        ' disabled background.
        Dim state As ComboBoxState
        Dim borderColor As Color = ColorTranslator.FromHtml("#ABADB3")
        If Me.Enabled Then
            bb = New SolidBrush(Me.BackColor)
            state = ComboBoxState.Normal
        Else
            bb = New SolidBrush(_backDisabledColor)
            state = ComboBoxState.Disabled
        End If
        g.FillRectangle(bb, 0, 0, Me.ClientRectangle.Width, Me.ClientRectangle.Height)
        Using textBrush As New SolidBrush(Me.CalendarForeColor)
            g.DrawString(Me.Text, Me.Font, textBrush, 0, 2)
        End Using
        ' The button sits in a 17x16 box that starts 18 px from the right edge, for example x 102
        ' to 118 on a 120 px wide control.
        ComboBoxRenderer.DrawDropDownButton(g, rect, state)
        ControlPaint.DrawBorder(g, Me.ClientRectangle, borderColor, 1, ButtonBorderStyle.Solid, borderColor, 1, ButtonBorderStyle.Solid, borderColor, 1, ButtonBorderStyle.Solid, borderColor, 1, ButtonBorderStyle.Solid)

        g.Dispose()
        bb.Dispose()
    End Sub

End Class

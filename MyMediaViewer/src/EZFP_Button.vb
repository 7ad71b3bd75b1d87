' A flat Button whose OnPaint never calls the base drawing and paints everything itself: a
' background and one-pixel border from a chosen palette, an optional icon with a grayed copy for
' the disabled state, the text, and an optional drop-down arrow in an 18-pixel strip at the right
' edge. The palette depends on UseCustomColors, Enabled and the hovering flag set by the mouse
' enter and leave handlers. The highlight, warning and alert flags then override it. Several
' setters and the doShow/doHighlight methods call Refresh so a change appears at once. Mouse
' movement keeps isDropDownClick in step with the pointer's position over the arrow strip.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Public Class EZFP_Button
    Inherits Button
    ''' <summary>
    ''' Set on mouse enter and cleared on mouse leave; OnPaint reads it to pick the hover colors.
    ''' </summary>
    Dim hovering As Boolean = False
    ''' <summary>
    ''' HTML color strings that replace the default background and text colors. They apply only when
    ''' the button is enabled and UseCustomColors is off; a blank or whitespace value keeps the
    ''' default.
    ''' </summary>
    Public cBackColor As String = ""
    Public cForeColor As String = ""
    ''' <summary>
    ''' Recomputed on every mouse move. It is true over the arrow strip, or anywhere on the button
    ''' when AlwaysShowDropdownMenu is set, and false whenever no arrow is shown.
    ''' </summary>
    Public isDropDownClick As Boolean = False
    ''' <summary>
    ''' These three flags are applied after the palette in the order highlight, warning, alert, so
    ''' the last true one wins. With ShowWarning and ShowAlert both set, the button is green.
    ''' </summary>
    Public HighlightMe As Boolean = False
    Public ShowWarning As Boolean = False
    Public ShowAlert As Boolean = False
    ''' <summary>
    ''' Width of the arrow strip, used both for drawing it and for hit-testing the pointer in
    ''' OnMouseMove.
    ''' </summary>
    Const dropDownRectWidth As Integer = 18
    ''' <summary>
    ''' Distance the icon, or the text area, is moved left so it clears the arrow.
    ''' </summary>
    Const dropDownShift As Integer = 8
    Dim _UseCustomColors As Boolean
    Dim _UseCustomFont As Boolean
    Dim _UseCustomTooltip As Boolean
    Dim _ShowDropdownArrow As Boolean
    Dim _AlwaysShowDropdownMenu As Boolean
    Dim _leftPadding As Integer = 0
    ''' <summary>
    ''' Grayed copy of Image shown while disabled. disabledImageSource holds the Image it was built
    ''' from, so a replaced Image is detected by reference and the copy is rebuilt.
    ''' </summary>
    Dim disabledImage As Image = Nothing
    Dim disabledImageSource As Image = Nothing
    ''' <summary>
    ''' Overwritten at the start of every paint, so any value set here lasts only until the next
    ''' repaint.
    ''' </summary>
    Dim baseFontSize As Integer = 9

    ''' <summary>
    ''' Tooltips are on by default; colors and the arrow start off.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.FlatStyle = Windows.Forms.FlatStyle.Flat
        Me.Cursor = Cursors.Hand
        Me.TabStop = False
        UseCustomTooltip = True
        UseCustomColors = False
        ShowDropdownArrow = False
        AlwaysShowDropdownMenu = False
    End Sub
    <Browsable(True)> _
    <Category("Default")> _
    <Description("Additional left padding.")> _
    Public Property LeftPadding() As Integer
        Get
            Return _leftPadding
        End Get
        Set(ByVal value As Integer)
            _leftPadding = value
            Me.Refresh()
        End Set
    End Property
    <Browsable(True)> _
    <Category("Behavior")> _
    <Description("Show dropdown arrow.")> _
    Public Property ShowDropdownArrow() As Boolean
        Get
            Return _ShowDropdownArrow
        End Get
        Set(ByVal value As Boolean)
            _ShowDropdownArrow = value
            Me.Refresh()
        End Set
    End Property
    <Browsable(True)> _
    <Category("Behavior")> _
    <Description("Always shows menu when dropdown arrow.")> _
    Public Property AlwaysShowDropdownMenu() As Boolean
        Get
            Return _AlwaysShowDropdownMenu
        End Get
        Set(ByVal value As Boolean)
            _AlwaysShowDropdownMenu = value
            Me.Refresh()
        End Set
    End Property
    <Browsable(True)> _
    <Category("Behavior")> _
    <Description("Use custom colors.")> _
    Public Property UseCustomColors() As Boolean
        Get
            Return _UseCustomColors
        End Get
        Set(ByVal value As Boolean)
            _UseCustomColors = value
        End Set
    End Property
    <Browsable(True)> _
    <Category("Behavior")> _
    <Description("Use custom font.")> _
    Public Property UseCustomFont() As Boolean
        Get
            Return _UseCustomFont
        End Get
        Set(ByVal value As Boolean)
            _UseCustomFont = value
        End Set
    End Property
    <Browsable(True)> _
    <Category("Behavior")> _
    <Description("Use custom EZFP tooltip.")> _
    Public Property UseCustomTooltip() As Boolean
        Get
            Return _UseCustomTooltip
        End Get
        Set(ByVal value As Boolean)
            _UseCustomTooltip = value
        End Set
    End Property

    ''' <summary>
    ''' Repaints at once so the disabled palette and grayed icon appear as soon as Enabled changes.
    ''' </summary>
    Protected Overrides Sub OnEnabledChanged(e As System.EventArgs)
        Refresh()
        MyBase.OnEnabledChanged(e)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim myBackground As String = ""
        Dim myForeground As String = ""
        Dim myBorder As Color
        Dim dpiScaleFactor As Double = 1
        Dim myRectangle As Rectangle = New Rectangle(0, 0, Me.Width, Me.Height)
        Dim myButtonbgColor As String = "#F0F0F0"
        Dim myButtonBorderColor As String = "#DEDEDE"
        ' In design mode fixed defaults are used instead of getDPIElementValue. Its results set
        ' the icon scale and the font size below.
        If Me.DesignMode Then
            baseFontSize = 9
            dpiScaleFactor = 1
        Else
            dpiScaleFactor = getDPIElementValue(17, 1, "")
            baseFontSize = CInt(getDPIElementValue(13, 9, ""))
        End If
        ' If resolving any color fails, the catch falls back to the default gray palette. The
        ' override flags and drawing then still run in the next block.
        Try
            If UseCustomColors Then
                ' Both tints come from the page header background. The shift is 5 for the fill and
                ' 40 for the border. With calcOpposite, a dark header yields lighter tints and a
                ' light header yields darker ones.
                Dim myGridLineColor As String = Drawing.ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageHdrBackcolor, Nothing, 5, True))
                Dim myBottomBorderColor As String = Drawing.ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageHdrBackcolor, Nothing, 40, True))
                If Me.Enabled Then
                    If hovering Then
                        myBackground = myGridLineColor
                        ' The program color strings get a '#' prepended here before they reach
                        ' FromHtml.
                        myForeground = "#" & g_programColors.cPageHdrSelected
                        ' Hovering strengthens the border shift to 80 so the outline stands out
                        ' against the same fill.
                        myBorder = calcHighlightBorder(g_programColors.cPageHdrBackcolor, Nothing, 80, True)
                    Else
                        myBackground = myGridLineColor
                        myForeground = "#" & g_programColors.cPageHdrForecolor
                        myBorder = Drawing.ColorTranslator.FromHtml(myBottomBorderColor)
                    End If
                Else
                    myBackground = myGridLineColor
                    ' Disabled text reuses the border tint, so it reads as muted against the fill.
                    myForeground = myBottomBorderColor
                    myBorder = Drawing.ColorTranslator.FromHtml(myBottomBorderColor)
                End If
            Else
                If Me.Enabled Then
                    If hovering Then
                        myBackground = "#E5F1FB"
                        myBorder = Drawing.ColorTranslator.FromHtml("#B4D3ED")
                        myForeground = "#707070"
                    Else
                        myBackground = myButtonbgColor
                        myBorder = Drawing.ColorTranslator.FromHtml(myButtonBorderColor)
                        myForeground = "#707070"
                    End If
                    ' Caller overrides are applied after the hover choice, so a custom background
                    ' also replaces the hover background.
                    If Not (cBackColor.Trim = "") Then
                        myBackground = cBackColor
                    End If
                    If Not (Me.cForeColor.Trim = "") Then
                        myForeground = cForeColor
                    End If
                Else
                    myBackground = "#FCFCFC"
                    myForeground = "#D2D2D5"
                    myBorder = Drawing.ColorTranslator.FromHtml(myButtonBorderColor)
                End If
            End If
        Catch ex As Exception
            myBackground = myButtonbgColor
            myBorder = Drawing.ColorTranslator.FromHtml(myButtonBorderColor)
            myForeground = "#707070"
        End Try
        Try
            If HighlightMe Then
                myBackground = "#136C9A"
                myBorder = Drawing.ColorTranslator.FromHtml("#076CB0")
                myForeground = "#FFFFFF"
            End If
            If ShowWarning Then
                myBackground = EZFP_RED_HIGHLIGHT_COLOR
                myBorder = Drawing.ColorTranslator.FromHtml(EZFP_RED_HIGHLIGHT_COLOR)
                myForeground = "#FFFFFF"
            End If
            If ShowAlert Then
                myBackground = EZFP_GREEN_HIGHLIGHT_COLOR
                myBorder = Drawing.ColorTranslator.FromHtml(EZFP_GREEN_HIGHLIGHT_COLOR)
                myForeground = "#FFFFFF"
            End If

            ' Text made only of whitespace counts as no text and switches to the icon-only layout.
            Dim myButtonText As String = Me.Text.Trim
            Dim hasText As Boolean = myButtonText.Length > 0
            'clear background
            Using b As New SolidBrush(Drawing.ColorTranslator.FromHtml(myBackground))
                e.Graphics.FillRectangle(b, myRectangle)
            End Using
            ControlPaint.DrawBorder(e.Graphics, _
                myRectangle, _
                myBorder, 1, ButtonBorderStyle.Solid, _
                myBorder, 1, ButtonBorderStyle.Solid, _
                myBorder, 1, ButtonBorderStyle.Solid, _
                myBorder, 1, ButtonBorderStyle.Solid _
            )

            'get icon, if enabled, else use disabled icon
            If Not (IsNothing(Me.Image)) Then
                ' The disabled image is built from the current Image and rebuilt when Image is
                ' replaced. In design mode it is a plain clone, not a doRecolorImage result.
                If IsNothing(disabledImage) OrElse disabledImageSource IsNot Me.Image Then
                    disabledImageSource = Me.Image
                    If Me.DesignMode Then
                        disabledImage = CType(Me.Image.Clone, Image)
                    Else
                        ' Outside design mode the clone is recolored with the enabled text gray
                        ' and the disabled text gray used elsewhere in this palette.
                        disabledImage = doRecolorImage(
                            CType(Me.Image.Clone, Bitmap), Drawing.ColorTranslator.FromHtml("#707070"), Drawing.ColorTranslator.FromHtml("#D2D2D5"), 0, 0, Nothing, False, RotateFlipType.RotateNoneFlipNone, -1
                        )
                    End If
                End If
                Dim textSize As Integer = 0
                Dim useImages As Image = If(Me.Enabled, Me.Image, disabledImage)
                If hasText Then
                    ' Measured with the same font used for drawing, so the icon and text can be
                    ' centered together as one group.
                    Using f As Font = If(_UseCustomFont, _
                  New Font(Me.Font.FontFamily, Me.Font.Size, Me.Font.Style), _
                  New Font("Arial", baseFontSize, FontStyle.Bold))
                        textSize = e.Graphics.MeasureString(myButtonText, f).Width
                    End Using
                End If

                Const buttonImageHeightWant As Integer = 14
                ' The icon is a 14-pixel square scaled by DPI. At a factor of 1.25 that gives
                ' 17.5, which the Integer conversion rounds to 18.
                Dim buttonImageHeight As Integer = buttonImageHeightWant * dpiScaleFactor
                Dim buttonTextPadding As Integer = 8
                Dim baseLeftPadding As Integer = If(hasText, 2, 0)
                ' Centers the icon-plus-text group. For width 100, a 14-pixel icon and 50-pixel
                ' text, fullWidth is 14+8+50=72 and x is 14+2=16. The text then starts at
                ' 16+14+8=38.
                Dim fullWidth As Integer = buttonImageHeight + If(hasText, buttonTextPadding + textSize, 0)
                Dim x As Integer = CInt((Me.Width - fullWidth) / 2) + baseLeftPadding
                ' Centers the icon vertically; at height 24 a 14-pixel icon gets y=5.
                Dim y As Integer = (Me.Height - buttonImageHeight) / 2

                If _ShowDropdownArrow Then
                    x -= dropDownShift
                End If
                ' draw image
                e.Graphics.DrawImage(useImages, New Rectangle(x, y, buttonImageHeight, buttonImageHeight))

                'draw text
                If hasText Then
                    Using f As Font = If(_UseCustomFont, _
                        New Font(Me.Font.FontFamily, Me.Font.Size, Me.Font.Style, GraphicsUnit.Point), _
                        New Font("Arial", baseFontSize, FontStyle.Bold, GraphicsUnit.Point))

                        Using sf As New StringFormat()
                            sf.LineAlignment = StringAlignment.Center
                            Using b As New SolidBrush(Drawing.ColorTranslator.FromHtml(myForeground))
                                e.Graphics.DrawString(myButtonText, f, b, _
                                    New Rectangle(x + buttonImageHeight + buttonTextPadding, 0, Me.Width, Me.Height), _
                                        sf)
                            End Using

                        End Using
                    End Using
                End If
            ElseIf hasText Then
                ' Narrowing the rectangle by 8 moves the centered text 4 pixels left, away from
                ' the arrow. Text too long for it is cut with an ellipsis.
                If _ShowDropdownArrow Then
                    myRectangle.Width -= dropDownShift
                End If
                Using f As Font = If(_UseCustomFont, _
                    New Font(Me.Font.FontFamily, Me.Font.Size, Me.Font.Style, GraphicsUnit.Point), _
                    New Font("Arial", baseFontSize, FontStyle.Bold, GraphicsUnit.Point))
                    Using sf As New StringFormat()
                        sf.Alignment = StringAlignment.Center
                        sf.LineAlignment = StringAlignment.Center
                        sf.Trimming = StringTrimming.EllipsisCharacter
                        Using b As New SolidBrush(Drawing.ColorTranslator.FromHtml(myForeground))
                            e.Graphics.DrawString(myButtonText, f, b, myRectangle, sf)
                        End Using
                    End Using
                End Using
            End If


            If _ShowDropdownArrow Then
                ' The strip is the rightmost 18 pixels. Its center is Width-9, and the Mod 2 step
                ' adds 1 only for an odd strip width, which 18 is not.
                Dim rcDropDown As New Rectangle(Me.Width - dropDownRectWidth, 0, dropDownRectWidth, Me.Height)
                Dim ptOrig As New Point()
                ptOrig.X = Convert.ToInt32(rcDropDown.Left + rcDropDown.Width / 2)
                ptOrig.Y = Convert.ToInt32(rcDropDown.Top + rcDropDown.Height / 2)
                ptOrig.X += rcDropDown.Width Mod 2
                Dim myListPoint As List(Of Point) = New List(Of Point)
                ' The three points form a small downward triangle 5 pixels wide and 3 tall, filled
                ' in the text color.
                myListPoint.Add(New Point(ptOrig.X - 2, ptOrig.Y - 1))
                myListPoint.Add(New Point(ptOrig.X + 3, ptOrig.Y - 1))
                myListPoint.Add(New Point(ptOrig.X, ptOrig.Y + 2))
                Using b As New SolidBrush(Drawing.ColorTranslator.FromHtml(myForeground))
                    e.Graphics.FillPolygon(b, myListPoint.ToArray())
                End Using
                Using br As New SolidBrush(Drawing.ColorTranslator.FromHtml("#C3C3C3"))
                    Using p As New Pen(br)
                        ' A light separator at the strip's left edge, inset 3 pixels top and
                        ' bottom.
                        e.Graphics.DrawLine(p, New Point(rcDropDown.X, 3), New Point(rcDropDown.X, Me.Height - 3))
                    End Using
                End Using
            End If
        Catch ex As Exception
        End Try
    End Sub
    Protected Overrides Sub OnMouseDown(mevent As MouseEventArgs)
        ' Moving the control down 1 pixel gives a pressed look. OnMouseUp moves it back, so the
        ' two must stay paired.
        Me.Top += 1
        MyBase.OnMouseDown(mevent)
    End Sub
    Protected Overrides Sub OnMouseMove(mevent As MouseEventArgs)
        If _ShowDropdownArrow Then
            If _AlwaysShowDropdownMenu Then
                isDropDownClick = True
            Else
                ' For a 100-pixel-wide button, pointer X of 82 or more counts as the arrow.
                If mevent.X >= Me.Width - dropDownRectWidth Then
                    isDropDownClick = True
                Else
                    isDropDownClick = False
                End If
            End If
        Else
            isDropDownClick = False
        End If
        MyBase.OnMouseMove(mevent)
    End Sub
    Protected Overrides Sub OnMouseUp(mevent As MouseEventArgs)
        Me.Top -= 1
        MyBase.OnMouseUp(mevent)
    End Sub
    Protected Overrides Sub OnMouseEnter(e As System.EventArgs)
        If _UseCustomTooltip Then
            Dim myForm As Form = Me.FindForm
            ' The tooltip text is taken from Tag.
            doGlobalShowEZFPTooltip(myForm, CStr(Me.Tag), False, 4, False, 0, Nothing)
        End If
        ' Refresh after changing hovering so the hover palette is painted immediately.
        hovering = True
        Refresh()
        MyBase.OnMouseEnter(e)
    End Sub
    Protected Overrides Sub OnMouseLeave(e As System.EventArgs)
        If _UseCustomTooltip Then
            frmEZFPTooltip.hideTooltip()
        End If
        hovering = False
        Refresh()
        MyBase.OnMouseLeave(e)
    End Sub
    ''' <summary>
    ''' The public flags do not repaint by themselves. These methods set a flag and refresh
    ''' together.
    ''' </summary>
    Public Sub doShowWarning(ByVal warning As Boolean)
        ShowWarning = warning
        Refresh()
    End Sub
    Public Sub doShowAlert(ByVal alert As Boolean)
        ShowAlert = alert
        Refresh()
    End Sub
    Public Sub doHighlightMe(ByVal highlight As Boolean)
        HighlightMe = highlight
        Refresh()
    End Sub

End Class

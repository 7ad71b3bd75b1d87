' Flat, custom-painted label. When checked it draws bold text and a 3 px underline in the theme
' color, and an optional drop-down zone on the right shows a small arrow and a divider. OnPaint
' draws either a scaled image or trimmed, centered text, re-reading the font size from the DPI
' table on each paint. OnMouseMove records in isDropDownClick whether the pointer is over the 24
' px drop-down zone.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel

Public Class EZFP_Label
    Inherits Label

    Private _Checked As Boolean
    Private _UseCustomColors As Boolean
    Private baseFontSize As Integer = 10
    Private Const dropDownRectWidth As Integer = 24
    Private Const dropDownShift As Integer = 8

    ''' <summary>
    ''' Updated on each mouse move, so at click time it tells whether the pointer was last inside
    ''' the drop-down zone.
    ''' </summary>
    Public isDropDownClick As Boolean = False
    Private _ShowDropdownArrow As Boolean

    <Browsable(True)> _
    <Category("Behavior")> _
    <Description("Use Custom Colors.")> _
    Public Property UseCustomColors() As Boolean
        Get
            Return _UseCustomColors
        End Get
        Set(ByVal value As Boolean)
            _UseCustomColors = value
            ' These setters call Refresh so that a change repaints at once.
            Refresh()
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
            Refresh()
        End Set
    End Property

    <Browsable(True)> _
    <Category("Behavior")> _
    <Description("Is Checked.")> _
    Public Property IsChecked() As Boolean
        Get
            Return _Checked
        End Get
        Set(ByVal value As Boolean)
            _Checked = value
            Refresh()
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        With Me
            .FlatStyle = FlatStyle.Flat
            .Cursor = Cursors.Hand
            .TabStop = False
            .Font = New Font("Arial", baseFontSize, FontStyle.Regular)
            .TextAlign = ContentAlignment.MiddleCenter
            .BackColor = Color.White
            .ForeColor = Color.Black
            .ShowDropdownArrow = False
            .AutoSize = False
            .IsChecked = False
        End With
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim fontColor As Color

        If Me.DesignMode Then
            ' Design mode paints the checked color in red and skips the global DPI and color
            ' tables.
            fontColor = Color.Red
        Else
            ' The size is looked up by key on each paint, with the current size passed as the
            ' fallback.
            baseFontSize = getDPIElementValue(g_DPISettings.getIdxByKey("ezfp_label_base_font"), baseFontSize)
            ' The checked color is the header fore color when isLightColor is true, and the header
            ' back color otherwise.
            fontColor = ColorTranslator.FromHtml("#" & If(isLightColor, g_programColors.cPageHdrForecolor, g_programColors.cPageHdrBackcolor))
        End If
        Try
            If _UseCustomColors Then
                Me.BackColor = Me.BackColor
            Else
                ' Without custom colors the background is forced to white, and the text is dark
                ' gray #4A4A4A, or fontColor when checked.
                Me.BackColor = Color.White
            End If
            If Not IsNothing(Me.Image) Then
                Dim imageHeight As Integer = Me.Image.Height - 10
                ' The image is scaled to 10 px less than its own height while keeping its aspect
                ' ratio. For example, a 40x20 image draws at 20x10 at (40, 10) in a 100x30 label,
                ' or at x 32 when the arrow is shown.
                Dim imageWidth As Integer = Me.Image.Width * (imageHeight / Me.Image.Height)
                e.Graphics.DrawImage(Me.Image, New Rectangle((Me.Width - imageWidth) / 2 - If(_ShowDropdownArrow, dropDownShift, 0), (Me.Height - imageHeight) / 2, imageWidth, imageHeight), New Rectangle(0, 0, Me.Image.Width, Me.Image.Height), GraphicsUnit.Pixel)
            Else
                Using f As Font = New Font("Arial", baseFontSize, If(_Checked, FontStyle.Bold, FontStyle.Regular), GraphicsUnit.Point)
                    Using sf As StringFormat = New StringFormat
                        e.Graphics.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
                        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                        e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                        e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
                        sf.Alignment = StringAlignment.Center
                        sf.LineAlignment = StringAlignment.Center
                        sf.Trimming = StringTrimming.EllipsisCharacter
                        Using fontBrush2 As SolidBrush = New SolidBrush(If(_UseCustomColors, Me.ForeColor, If(_Checked, fontColor, ColorTranslator.FromHtml("#4A4A4A"))))
                            ' The text box narrows by 8 px when the arrow is shown, so centered
                            ' text moves away from the arrow.
                            e.Graphics.DrawString(Me.Text.Trim, f, fontBrush2, New Rectangle(0, 0, Me.Width - If(_ShowDropdownArrow, dropDownShift, 0), Me.Height), sf)
                        End Using
                    End Using
                End Using
            End If

            'BORDERED
            If _ShowDropdownArrow Then
                Dim ddRect As New Rectangle(Me.Width - dropDownRectWidth, 0, dropDownRectWidth, Me.Height)
                ' On a 100x30 label the zone starts at 76 and its center is (88, 15); the width
                ' Mod 2 nudge adds 0 because 24 is even.
                Dim ddCenter As New Point(Convert.ToInt32((ddRect.Left + ddRect.Width / 2.0)), _
                 Convert.ToInt32((ddRect.Top + ddRect.Height / 2.0)))
                ddCenter.X += ddRect.Width Mod 2
                Dim TrianglePoints As New List(Of Point)
                ' The points form a 5 px wide downward triangle, for example (86,14), (91,14) and
                ' (88,17).
                TrianglePoints.Add(New Point(ddCenter.X - 2, ddCenter.Y - 1))
                TrianglePoints.Add(New Point(ddCenter.X + 3, ddCenter.Y - 1))
                TrianglePoints.Add(New Point(ddCenter.X, ddCenter.Y + 2))
                Using newBrush As New SolidBrush(ColorTranslator.FromHtml("#000000"))
                    e.Graphics.FillPolygon(newBrush, TrianglePoints.ToArray)
                End Using

                Using newBrush As New SolidBrush(ColorTranslator.FromHtml("#C3C3C3"))
                    Using newpen As New Pen(newBrush)
                        ' The divider runs along the zone's left edge, from y 5 down to 8 px above
                        ' the bottom.
                        e.Graphics.DrawLine(newpen, New Point(ddRect.X, 5), New Point(ddRect.X, Me.Height - 8))
                    End Using
                End Using
            End If
            If _Checked Then
                Using newBrush As New SolidBrush(fontColor)
                    Using newpen As New Pen(newBrush, 3)
                        ' The underline is 3 px thick, drawn 3 px above the bottom and inset 5 px
                        ' at each end.
                        e.Graphics.DrawLine(newpen, New Point(5, Me.Height - 3), New Point(Me.Width - 5, Me.Height - 3))
                    End Using
                End Using
            End If

        Catch ex As Exception
        End Try
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal mevent As System.Windows.Forms.MouseEventArgs)
        If _ShowDropdownArrow Then
            ' Pixels from Width - 24 to the right edge count as the drop-down zone, for example X
            ' 76 and above on a 100 px label.
            If mevent.X >= Me.Width - dropDownRectWidth Then
                isDropDownClick = True
            Else
                isDropDownClick = False
            End If
        Else
            isDropDownClick = False
        End If
        MyBase.OnMouseMove(mevent)
    End Sub

End Class

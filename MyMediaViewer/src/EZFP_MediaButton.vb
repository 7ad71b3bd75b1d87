' Draws a flat button whose icon is recoloured for each state (normal, hover, highlighted,
' disabled) and laid out with optional text, plus an animated red underline while highlighted. The
' normal, hover and disabled bitmaps are cached in fields and built lazily by initMouseImages,
' which mouse enter, mouse leave and OnPaint all call; setNewImage and recolorMyImages clear that
' cache so it is rebuilt from the current Image. highlightMe and unhighlightme flip bHighlightMe
' and start the BackgroundWorker, whose progress reports grow or shrink hightlightAmt and trigger
' repaints. OnPaint picks a cached bitmap from Enabled, bHighlightMe and bmouseover, then places
' icon and text according to TextAlign.
Imports System.Drawing.Drawing2D
Public Class EZFP_MediaButton

    Inherits Button
    ''' <summary>
    ''' Read once per image in initMouseImages; it resizes Image itself and also multiplies the icon
    ''' size used for layout in OnPaint.
    ''' </summary>
    Dim iconSizeDPIMultiplier As Double
    ''' <summary>
    ''' originalImage, mouseoverImage and disabledImage stay cached until recolorMyImages sets them
    ''' back to Nothing; highlightImage is rebuilt by doBuildHighlightImage whenever highlighting
    ''' starts.
    ''' </summary>
    Dim originalImage, mouseoverImage, disabledImage, highlightImage As Bitmap
    Dim bmouseover As Boolean
    Dim _UseCustomTooltip As Boolean
    Dim _CustomTooltip As String = ""
    Dim bHighlightMe As Boolean
    Dim highlightColorArg As String = ""
    ''' <summary>
    ''' Current underline width in pixels, moved by the worker between 0 and Width - aniwidth and
    ''' read by OnPaint.
    ''' </summary>
    Dim hightlightAmt As Integer = 0
    Dim _leftPadding, _txtLeftPadding, _txtTopPadding As Integer
    ''' <summary>
    ''' Passed unchanged to doGlobalShowEZFPTooltip when the custom tooltip is shown.
    ''' </summary>
    Dim _customTooltipPosition As Int32 = 0

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("Default")> _
    <System.ComponentModel.Description("Custom tooltip position.")> _
    Public Property CustomTooltipPosition As Int32
        Get
            Return _customTooltipPosition
        End Get
        Set(ByVal value As Int32)
            _customTooltipPosition = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("Default")> _
    <System.ComponentModel.Description("Additional left padding.")> _
    Public Property LeftPadding As Int32
        Get
            Return _leftPadding
        End Get
        Set(ByVal value As Int32)
            ' Repaints at once; only the default alignment branch of OnPaint adds this offset,
            ' since MiddleLeft recomputes its positions and MiddleCenter centres the icon.
            _leftPadding = value
            Me.Refresh()
        End Set
    End Property


#Disable Warning
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("Default")> _
    <System.ComponentModel.Description("Additional left text padding.")> _
 Public Property TextLeftPadding As Int32
        Get
            Return _txtLeftPadding
        End Get
        Set(ByVal value As Int32)
            ' Offsets the origin of the centred text rectangle, which OnPaint draws only for
            ' MiddleCenter alignment.
            _txtLeftPadding = value
            Me.Refresh()
        End Set
    End Property


    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("Default")> _
    <System.ComponentModel.Description("Additional left top padding.")> _
    Public Property TextTopPadding As Int32
        Get
            Return _txtTopPadding
        End Get
        Set(ByVal value As Int32)
            _txtTopPadding = value
            Me.Refresh()
        End Set
    End Property
#Enable Warning

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("Behavior")> _
    <System.ComponentModel.Description("Use custom EZFP tooltip.")> _
    Public Property UseCustomTooltip As Boolean
        Get
            Return _UseCustomTooltip
        End Get
        Set(ByVal value As Boolean)
            ' Checked on both mouse enter and mouse leave, so changing it while the tooltip is
            ' visible can leave it shown.
            _UseCustomTooltip = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("Default")> _
    <System.ComponentModel.Description("Custom Tooltip text.")> _
    Public Property CustomTooltip As String
        Get
            Return _CustomTooltip
        End Get
        Set(ByVal value As String)
            ' Showing and hiding also require this text to be non-empty.
            _CustomTooltip = value
            Me.Refresh()
        End Set
    End Property


    ''' <summary>
    ''' RunWorkerAsync throws while the worker is busy, so a running animation is cancelled and the
    ''' loop calls DoEvents(False) until IsBusy clears. The new run restarts from the far end (0 or
    ''' Width - aniwidth) in the direction bHighlightMe now indicates, not from the current width.
    ''' </summary>
    Private Sub doAnimateMe()
        If animateMe.IsBusy Then
            animateMe.CancelAsync()
            While animateMe.IsBusy
                DoEvents(False)
            End While
        End If
        animateMe.RunWorkerAsync()
    End Sub

    Public Sub unhighlightme()
        ' Acts only while highlighted; the worker then shrinks the underline back to 0.
        If bHighlightMe = True Then
            bHighlightMe = False
            doAnimateMe()
        End If
    End Sub
    Public Sub highlightMe(Optional ByVal hcolor As String = "")
        ' Calls made while already highlighted are ignored, including a different hcolor, so
        ' unhighlightme must come first to change colour. highlightImage is built before the
        ' animation starts, so the first animated repaint already has it.
        If bHighlightMe = False Then
            bHighlightMe = True
            highlightColorArg = hcolor
            doBuildHighlightImage()
            doAnimateMe()
        End If
    End Sub

    ''' <summary>
    ''' Recolors a clone of Image into highlightImage with the colour highlightMe was given.
    ''' </summary>
    Private Sub doBuildHighlightImage()
        Dim hcolor As String = highlightColorArg
        ' An empty argument falls back to the theme's selected header colour, and a missing '#' is
        ' prefixed so a bare hex code parses with ColorTranslator.FromHtml.
        If hcolor.Length = 0 Then
            hcolor = "#" & g_programColors.cPageHdrSelected
        End If
        If hcolor.StartsWith("#") = False Then
            hcolor = "#" & hcolor
        End If
        calcMyBaseColor()
        ' The source colour is myBaseColorCode, the same one originalImage and mouseoverImage are
        ' recoloured from.
        highlightImage = doRecolorImage(DirectCast(Me.Image.Clone(), Bitmap), ColorTranslator.FromHtml(myBaseColorCode), ColorTranslator.FromHtml(hcolor), 0, 0, Nothing, False, RotateFlipType.RotateNoneFlipNone, -1)
    End Sub

    Public Sub setNewImage(ByRef newimg As Bitmap)
        ' Resetting resizeimageDPI before recolorMyImages lets initMouseImages scale the new image
        ' once; assigning Image directly skips both the rescale and the cache rebuild.
        Me.Image = newimg
        resizeimageDPI = False
        recolorMyImages()
        Me.Refresh()
    End Sub
    Public Sub recolorMyImages()
        ' Clearing the three caches forces initMouseImages to rebuild them from the current Image
        ' and theme colours.
        originalImage = Nothing
        mouseoverImage = Nothing
        disabledImage = Nothing
        initMouseImages()
        ' highlightImage is rebuilt only while highlighted and an image exists; otherwise
        ' highlightMe builds it later.
        If bHighlightMe = True AndAlso IsNothing(Me.Image) = False Then doBuildHighlightImage()
    End Sub

    ''' <summary>
    ''' The colour the icon bitmaps are recoloured from; myBaseFontColorCode is the hover and
    ''' highlight text colour when theme colouring is off, and myBaseColor is the target colour for
    ''' the normal state.
    ''' </summary>
    Dim myBaseColorCode As String = "#646463"
    Dim myBaseFontColorCode As String = "#AAAAA8"
    Dim myBaseColor As Color = ColorTranslator.FromHtml(myBaseColorCode)
    Private Sub calcMyBaseColor()
        ' myBaseColor changes only when g_ezfpColorizeEZFPPlayer is on; an exception while reading
        ' or parsing the theme colour resets it to the default code.
        If g_ezfpColorizeEZFPPlayer = True Then
            Try
                If IsNothing(g_programColors) = False Then
                    myBaseColor = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor)
                End If
            Catch ex As Exception
                myBaseColor = ColorTranslator.FromHtml(myBaseColorCode)
            End Try
        End If
    End Sub

    Private Function ResizeMyImage() As Image
        ' Width and height are scaled separately and converted to Integer, e.g. a 16x16 image with
        ' multiplier 1.5 becomes 24x24.
        Return New Bitmap(Image, New Size(Image.Width * iconSizeDPIMultiplier, Image.Height * iconSizeDPIMultiplier))
    End Function
    Dim resizeimageDPI As Boolean = False
    Private Sub initMouseImages()
        If IsNothing(Image) = False Then
            ' Scaling is skipped in the designer and done once per image; without the flag every
            ' enter, leave and paint would enlarge the icon again.
            If Me.DesignMode = False AndAlso resizeimageDPI = False Then
                resizeimageDPI = True
                iconSizeDPIMultiplier = getDPIElementValue(0, 0, "ezfp_media_button_icon_multiplier")
                If iconSizeDPIMultiplier <> 1 Then
                    Me.Image = ResizeMyImage()
                End If
            End If
            If IsNothing(originalImage) = True Then
                ' With theme colouring on, the normal icon is recoloured from the base code to
                ' myBaseColor; otherwise it is a plain copy.
                If g_ezfpColorizeEZFPPlayer = True Then
                    calcMyBaseColor()
                    originalImage = doRecolorImage(DirectCast(Me.Image.Clone(), Bitmap), ColorTranslator.FromHtml(myBaseColorCode), myBaseColor, 0, 0, Nothing, False, RotateFlipType.RotateNoneFlipNone, -1)
                Else
                    originalImage = DirectCast(Me.Image.Clone(), Bitmap)
                End If
            End If
            If IsNothing(mouseoverImage) = True Then
                ' With theming on, the hover icon is recoloured from Me.Image to the theme's
                ' selected colour, falling back to the base code if that cannot be read; otherwise
                ' it is a lightened copy of originalImage.
                If g_ezfpColorizeEZFPPlayer = True Then
                    Dim rcolor As Color = ColorTranslator.FromHtml(myBaseColorCode)
                    Try
                        If IsNothing(g_programColors) = False Then
                            rcolor = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrSelected)
                        End If
                    Catch ex As Exception
                        rcolor = ColorTranslator.FromHtml(myBaseColorCode)
                    End Try
                    mouseoverImage = doRecolorImage(DirectCast(Me.Image.Clone(), Bitmap), ColorTranslator.FromHtml(myBaseColorCode), rcolor, 0, 0, Nothing, False, RotateFlipType.RotateNoneFlipNone, -1)
                Else
                    mouseoverImage = DirectCast(originalImage.Clone(), Bitmap)
                    lightenImage(mouseoverImage)
                End If
            End If
            If IsNothing(disabledImage) = True Then
                ' Built from originalImage, so in theme mode the darkened icon starts from the
                ' recoloured normal one.
                disabledImage = DirectCast(originalImage.Clone(), Bitmap)
                darkenImage(disabledImage, 0.8)
            End If
        End If
    End Sub
    Protected Overrides Sub OnMouseEnter(e As System.EventArgs)
        ' bmouseover is set before the base call so the hover bitmap is chosen on the next paint.
        bmouseover = True
        initMouseImages()

        If _UseCustomTooltip = True AndAlso _CustomTooltip.Length > 0 Then
            doGlobalShowEZFPTooltip(Me.FindForm(), _CustomTooltip, False, 4, False, _customTooltipPosition, Me)
        End If
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(e As System.EventArgs)
        bmouseover = False
        initMouseImages()
        If _UseCustomTooltip = True AndAlso _CustomTooltip.Length > 0 Then
            frmEZFPTooltip.hideTooltip()
        End If

        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnEnabledChanged(e As System.EventArgs)
        ' Repaint so OnPaint switches to or from disabledImage.
        Me.Refresh()
        MyBase.OnEnabledChanged(e)
    End Sub
    ''' <summary>
    ''' Recomputed on every paint: 9 in the designer, otherwise getDPIElementValue(15, 6, "") for
    ''' MiddleCenter and getDPIElementValue(16, 9, "") for any other alignment.
    ''' </summary>
    Dim baseFontSize As Int32 = 6
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' In the designer the standard Button painting is used and none of the state bitmaps are
        ' built.
        If Me.DesignMode Then
            baseFontSize = 9
            MyBase.OnPaint(e)
        Else
            Select Case Me.TextAlign
                Case ContentAlignment.MiddleCenter
                    baseFontSize = getDPIElementValue(15, 6, "")
                Case Else
                    baseFontSize = getDPIElementValue(16, 9, "")
            End Select


            ' Everything below depends on an Image; without one this override paints nothing
            ' itself.
            If IsNothing(Image) = False Then
                Dim r As New Rectangle(0, 0, Me.Width, Me.Height)
                ' Clearing with the nearest non-transparent ancestor colour makes the button blend
                ' into its container.
                Dim c As Color = doGetParentBackColor(Me)
                Dim bDoneIcon As Boolean = False
                ' The first paint can come before any mouse event, so the cached bitmaps are made
                ' sure to exist before one is chosen.
                initMouseImages()
                e.Graphics.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
                e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                e.Graphics.InterpolationMode = InterpolationMode.HighQualityBicubic
                e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                e.Graphics.Clear(c)

                Dim fc As Color = Me.ForeColor

                If g_ezfpColorizeEZFPPlayer = True Then
                    Try
                        If IsNothing(g_programColors) = False Then
                            fc = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor)
                        End If
                    Catch ex As Exception
                        fc = Me.ForeColor
                    End Try
                End If

                Dim i As Bitmap
                ' Priority is disabled, then highlighted, then hover, then normal; a highlighted
                ' button under the mouse still shows highlightImage.
                If Me.Enabled = True Then
                    If bHighlightMe = True Then
                        i = highlightImage
                        If g_ezfpColorizeEZFPPlayer = False Then
                            fc = ColorTranslator.FromHtml(myBaseFontColorCode)
                        Else
                            If IsNothing(g_programColors) = False Then
                                fc = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrSelected)
                            End If
                        End If
                    ElseIf bmouseover = True Then
                        i = mouseoverImage
                        If g_ezfpColorizeEZFPPlayer = False Then
                            fc = ColorTranslator.FromHtml(myBaseFontColorCode)
                        Else
                            If IsNothing(g_programColors) = False Then
                                fc = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrSelected)
                            End If
                        End If
                    Else
                        i = originalImage
                    End If
                Else
                    i = disabledImage
                End If
                ' In theme mode the chosen colour is written back to ForeColor as well as used for
                ' the text brush.
                If g_ezfpColorizeEZFPPlayer = True Then
                    Me.ForeColor = fc
                End If

                Dim bdc As Color = c
                ' The border is drawn in the background colour so the flat button outline does not
                ' show.
                ControlPaint.DrawBorder(e.Graphics, r, bdc, 1, ButtonBorderStyle.Solid, bdc, 1, ButtonBorderStyle.Solid, bdc, 1, ButtonBorderStyle.Solid, bdc, 1, ButtonBorderStyle.Solid)
                Try
                    ' Example: Width 100 and aniwidth 10 give a full width of 90, so xl = 5 and a
                    ' 4-pixel red line runs from x 5 to 95 along the bottom edge.
                    If hightlightAmt > 0 Then
                        Using sb As New SolidBrush(Color.Red)
                            Using p As New Pen(sb, 4)
                                Dim xl As Integer = (r.Width - hightlightAmt) / 2
                                e.Graphics.DrawLine(p, xl, r.Bottom, xl + hightlightAmt, r.Bottom)
                            End Using
                        End Using
                    End If
                Catch ex As Exception
                End Try


                ' Whitespace-only text counts as no text, and the icon is then drawn at its own
                ' pixel size.
                If Me.Text.Trim.Length > 0 Then
                    If IsNothing(Me.Image) = False Then
                        Dim textWidth As Integer = 0
                        ' 16 pixels unless customImageWidth is set, then times the DPI multiplier,
                        ' e.g. 20 with multiplier 1.5 gives 30.
                        Dim iconSize As Int32 = 16
                        If Me.customImageWidth > 0 Then
                            iconSize = Me.customImageWidth
                        End If
                        iconSize = iconSize * iconSizeDPIMultiplier
                        Using f As New Font("Arial", baseFontSize, Me.Font.Style, GraphicsUnit.Point)
                            Dim stringSize As SizeF = e.Graphics.MeasureString(Me.Text, f)
                            textWidth = stringSize.Width
                            Dim textHeight As Integer = stringSize.Height
                        End Using
                        ' Example: Width 120, measured text 40 and icon 16 give textWidth 46 and
                        ' totalWidth 66, so the start is (120 - 66) / 2 = 27.
                        Dim padding As Int32 = 6
                        Dim totalWidth As Int32
                        If textWidth <= 0 Then
                            totalWidth = iconSize
                        Else
                            textWidth = textWidth + padding
                            totalWidth = textWidth + iconSize + 4
                        End If

                        Dim startPos_CenterLeft As Int32 = (Me.Width - totalWidth) / 2

                        If Me.Text.Length > 0 Then
                            ' Inside this branch Text is non-blank, so this 6-pixel shift always
                            ' applies: 27 becomes 21, before LeftPadding is added.
                            startPos_CenterLeft = startPos_CenterLeft - 6
                        End If

                        startPos_CenterLeft = startPos_CenterLeft + _leftPadding
                        Select Case Me.TextAlign
                            Case ContentAlignment.MiddleLeft
                                ' Text goes on the left and the icon on the right; both positions
                                ' are recomputed and ignore the shift and LeftPadding. With the
                                ' numbers above the icon sits at 120 - 27 - 16 = 77 and the text
                                ' starts at 27.
                                Dim posy As Int32 = (Me.Height - iconSize) / 2
                                startPos_CenterLeft = Me.Width - CInt((Me.Width - totalWidth) / 2) - iconSize
                                e.Graphics.DrawImage(i, New Rectangle(startPos_CenterLeft, posy, iconSize, iconSize))
                                Using tabLeftFont As New Font("Arial", baseFontSize, Me.Font.Style, GraphicsUnit.Point)
                                    Using sFormat As New StringFormat()
                                        sFormat.LineAlignment = StringAlignment.Center
                                        startPos_CenterLeft = ((Me.Width - totalWidth) / 2)

                                        Using sb As New SolidBrush(fc)
                                            e.Graphics.DrawString(Me.Text, tabLeftFont, sb, New Rectangle(startPos_CenterLeft, 0, Me.Width, Me.Height), sFormat)
                                        End Using
                                    End Using
                                End Using

                            Case ContentAlignment.MiddleCenter
                                ' Only the icon is drawn here; bDoneIcon makes the block below
                                ' draw the text centred over the whole button.
                                e.Graphics.DrawImage(i, New Rectangle((Me.Width - iconSize) / 2, (Me.Height - iconSize) / 2, iconSize, iconSize))
                                bDoneIcon = True
                            Case Else

                                Dim posy As Int32 = (Me.Height - iconSize) / 2
                                e.Graphics.DrawImage(i, New Rectangle(startPos_CenterLeft, posy, iconSize, iconSize))

                                Using tabLeftFont As New Font("Arial", baseFontSize, Me.Font.Style, GraphicsUnit.Point)
                                    Using sFormat As New StringFormat()
                                        sFormat.LineAlignment = StringAlignment.Center
                                        Using sb As New SolidBrush(fc)
                                            e.Graphics.DrawString(Me.Text, tabLeftFont, sb, New Rectangle(startPos_CenterLeft + iconSize + 4, 0, Me.Width, Me.Height), sFormat)
                                        End Using
                                    End Using
                                End Using

                        End Select
                    Else
                        bDoneIcon = True
                    End If

                    ' Ellipsis trimming shortens text that does not fit; the padding moves the
                    ' rectangle's origin but keeps its size.
                    If bDoneIcon = True Then

                        Using tabLeftFont As New Font("Arial", baseFontSize, Me.Font.Style, GraphicsUnit.Point)
                            Using sFormat As New StringFormat()
                                sFormat.Alignment = StringAlignment.Center
                                sFormat.LineAlignment = StringAlignment.Center
                                sFormat.Trimming = StringTrimming.EllipsisCharacter
                                r.X = r.X + _txtLeftPadding
                                r.Y = r.Y + _txtTopPadding
                                Using sb As New SolidBrush(fc)
                                    e.Graphics.DrawString(Me.Text, tabLeftFont, sb, r, sFormat)

                                End Using
                            End Using

                        End Using

                    End If
                Else
                    ' Native size, centred with integer division, e.g. a 24-pixel image in a
                    ' 40-pixel button starts at x 8.
                    e.Graphics.DrawImage(i, (Me.Width - i.Width) \ 2, (Me.Height - i.Height) \ 2, i.Width, i.Height)
                End If

            End If
        End If
    End Sub

    Private Function doGetParentBackColor(ByRef c As Control) As Color
        ' Walks up through Transparent parents until one has a real colour; a control with no
        ' parent yields the default Color value.
        If IsNothing(c.Parent) = False Then
            If c.Parent.BackColor = Color.Transparent Then
                Return doGetParentBackColor(c.Parent)
            Else
                Return c.Parent.BackColor
            End If
        End If
    End Function

    ''' <summary>
    ''' anitime is the sleep in milliseconds per 2-pixel step, and aniwidth is the number of pixels
    ''' the full underline leaves unfilled.
    ''' </summary>
    Dim WithEvents animateMe As New System.ComponentModel.BackgroundWorker
    Dim anitime As Integer = 5
    Dim aniwidth As Integer = 10
    Private Sub animateMe_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles animateMe.DoWork
        ' Each run starts at the end opposite its target and moves 2 pixels per step, e.g. Width
        ' 100 takes 45 steps of at least 5 ms each. The step that reaches the target exits before
        ' reporting, leaving the exact end to RunWorkerCompleted.
        If bHighlightMe = True Then
            hightlightAmt = 0
        Else
            hightlightAmt = Me.Width - aniwidth
        End If
        While bHighlightMe = True AndAlso hightlightAmt < Me.Width - aniwidth OrElse bHighlightMe = False AndAlso hightlightAmt > 0
            If animateMe.CancellationPending Then
                Exit While
            End If
            If bHighlightMe = True Then
                hightlightAmt += 2
            Else
                hightlightAmt -= 2
            End If
            If bHighlightMe = True AndAlso hightlightAmt >= Me.Width - aniwidth OrElse bHighlightMe = False AndAlso hightlightAmt <= 0 Then
                Exit While
            End If

            System.Threading.Thread.Sleep(anitime)
            animateMe.ReportProgress(hightlightAmt)
        End While

    End Sub
    Private Sub animateMe_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles animateMe.ProgressChanged
        ' Runs on the UI thread; a cancelled run skips the repaint.
        If animateMe.CancellationPending = False Then
            Me.Refresh()
        End If
    End Sub
    Private Sub animateMe_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles animateMe.RunWorkerCompleted
        ' Snaps to the exact endpoint because 2-pixel steps can overshoot, e.g. Width 101 gives
        ' target 91, the loop stops at 92 and is set back to 91.
        If animateMe.CancellationPending = False Then
            If bHighlightMe = True Then
                hightlightAmt = Me.Width - aniwidth
            Else
                hightlightAmt = 0
            End If
            Me.Refresh()
        End If
    End Sub

    Public Sub New()

        Me.FlatStyle = Windows.Forms.FlatStyle.Flat
        MyBase.Cursor = Cursors.Hand
        Me.TabStop = False
        ' Both settings are needed; without them ReportProgress and CancelAsync throw
        ' InvalidOperationException.
        animateMe.WorkerReportsProgress = True
        animateMe.WorkerSupportsCancellation = True

    End Sub
    ''' <summary>
    ''' When positive, replaces the 16-pixel icon size in OnPaint before the DPI multiplier is
    ''' applied.
    ''' </summary>
    Public customImageWidth As Int32 = 0
End Class

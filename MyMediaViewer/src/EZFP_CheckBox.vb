' Flat checkbox that takes its colors from the global g_programColors. updateMyColors sets the
' fore, highlight and back colors and builds an unchecked and a checked copy of the image by
' asking doRecolorImage to map the base gray #646463. It also sets the hover and pressed
' backgrounds. doUpdateMyCheckedColors then applies the image variant, text color and border that
' match Checked. OnCheckedChanged repeats this on each toggle, can swap in built-in on/off images,
' and saves the state under ConfigParam. Hovering shows TooltipOn or TooltipOff depending on the
' state.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel

Public Class EZFP_Checkbox
    Inherits CheckBox

    Private originalImage As Bitmap
    Private defaultImage As Bitmap
    Private highlightImage As Bitmap

    Private bmouseover As Boolean
    Private _forecolor As Color = Color.White
    Private _highlightforecolor As Color = Color.Yellow
    Private _backcolor As Color = ColorTranslator.FromHtml("#646463")

    Private _UseDefaultCheckImage As Boolean = False
    Private _ConfigParam As String = ""
    Private _CheckedForeColor As String = ""
    Private _TooltipOn As String = ""
    Private _TooltipOff As String = ""

    Public Sub New()
        MyBase.New()

        With Me
            .FlatStyle = FlatStyle.Flat
            .Cursor = Cursors.Hand
            .TabStop = False
            .FlatAppearance.BorderSize = 0
            .Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        End With
    End Sub

    Public Sub updateMyColors()
        If Not IsNothing(g_programColors) Then
            _forecolor = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor)
            ' When isLightColor is true at threshold 220, the highlight is plain white; otherwise
            ' it is the palette's selected header color.
            _highlightforecolor = If(isLightColor(, False, 220), Color.White, ColorTranslator.FromHtml("#" & g_programColors.cPageHdrSelected))
            _backcolor = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor)
        End If

        If Not IsNothing(Me.Image) Then
            ' originalImage is captured once, so each recolor starts from the untouched image
            ' rather than from an already recolored one.
            If IsNothing(originalImage) Then originalImage = Me.Image
            ' Recoloring clones leaves originalImage intact for later calls with new palette
            ' colors.
            defaultImage = doRecolorImage(originalImage.Clone, ColorTranslator.FromHtml("#646463"), _forecolor, , , , , , )
            highlightImage = doRecolorImage(originalImage.Clone, ColorTranslator.FromHtml("#646463"), _highlightforecolor, , , , , , )
        End If

        Dim tempColor = _backcolor
        ' In the designer the hover, checked and pressed backgrounds equal the back color. At
        ' runtime they get a shade from calcHighlightBorder: amount 10, or 90 with the extra flag
        ' when the back color is light.
        If Not Me.DesignMode Then tempColor = If(Not isLightColor(, False, 220), calcHighlightBorder(, _backcolor, 10), calcHighlightBorder(, _backcolor, 90, True))
        With Me.FlatAppearance
            .MouseOverBackColor = tempColor
            .CheckedBackColor = tempColor
            .MouseDownBackColor = tempColor
        End With

        ' Reapplying the state makes new colors and images show without waiting for a toggle.
        doUpdateMyCheckedColors()
    End Sub

    <Browsable(True)> _
   <Category("Default")> _
   <Description("Use checkbox image.")> _
    Public Property UseDefaultCheckImage As Boolean
        Get
            Return _UseDefaultCheckImage
        End Get
        Set(value As Boolean)
            _UseDefaultCheckImage = value
        End Set
    End Property

    <Browsable(True)> _
    <Category("Default")> _
    <Description("DB config param.")> _
    Public Property ConfigParam As String
        Get
            Return _ConfigParam
        End Get
        Set(value As String)
            _ConfigParam = value
        End Set
    End Property

    <Browsable(True)> _
   <Category("Default")> _
   <Description("Checked forecolor.")> _
    Public Property CheckedForeColor As String
        Get
            Return _CheckedForeColor
        End Get
        Set(value As String)
            _CheckedForeColor = value
        End Set
    End Property

    <Browsable(True)> _
   <Category("Default")> _
   <Description("Tooltip on.")> _
    Public Property TooltipOn As String
        Get
            Return _TooltipOn
        End Get
        Set(value As String)
            _TooltipOn = value
        End Set
    End Property

    <Browsable(True)> _
   <Category("Default")> _
   <Description("Tooltip off.")> _
    Public Property TooltipOff As String
        Get
            Return _TooltipOff
        End Get
        Set(value As String)
            _TooltipOff = value
        End Set
    End Property

    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        bmouseover = True
        If Me.Checked Then
            If _TooltipOn.Length > 0 Then
                ' The tooltip text follows the state at hover time and is not refreshed if Checked
                ' changes while the pointer stays over the box.
                doGlobalShowEZFPTooltip(Me.FindForm, _TooltipOn, False, 4, False, 1, Me)
            End If
        Else
            If _TooltipOff.Length > 0 Then
                doGlobalShowEZFPTooltip(Me.FindForm, _TooltipOff, False, 4, False, 1, Me)
            End If
        End If
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        bmouseover = False
        If _TooltipOn.Length > 0 Or _TooltipOff.Length > 0 Then frmEZFPTooltip.hideTooltip()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnCheckedChanged(ByVal e As System.EventArgs)
        If Not DesignMode Then
            If Not IsNothing(Me.Image) Then
                ' The built-in images replace originalImage on each toggle, and updateMyColors
                ' rebuilds both recolored variants from them; this happens only when an Image is
                ' already set.
                If _UseDefaultCheckImage Then
                    originalImage = If(Me.Checked, My.Resources.check_on, My.Resources.check_off)
                    updateMyColors()
                Else
                    If IsNothing(originalImage) Then originalImage = Me.Image
                End If
            End If
            doUpdateMyCheckedColors()
            ' Each toggle is written straight to the config value named by ConfigParam, and a
            ' blank name skips saving.
            If _ConfigParam.Trim.Length > 0 Then
                setConfigValueByParam(_ConfigParam, Me.Checked)
            End If
        End If
        MyBase.OnCheckedChanged(e)
    End Sub

    Private Sub doUpdateMyCheckedColors()
        If Me.Checked Then
            If _CheckedForeColor.Trim.Length > 0 Then
                Try
                    ' FromHtml throws on text it cannot parse, such as a misspelled color name, so
                    ' the highlight color serves as the fallback.
                    Me.ForeColor = ColorTranslator.FromHtml(_CheckedForeColor)
                Catch ex As Exception
                    Me.ForeColor = _highlightforecolor
                End Try
            Else
                Me.ForeColor = _highlightforecolor
            End If
            If Not IsNothing(Me.Image) Then Me.Image = highlightImage
            ' The checked border uses larger shade amounts than the hover background: 30 versus
            ' 10, or 120 versus 90 for light backs.
            Me.FlatAppearance.BorderColor = If(Not isLightColor(, False, 220), calcHighlightBorder(, _backcolor, 30), calcHighlightBorder(, _backcolor, 120, True))
            Me.FlatAppearance.BorderSize = 1

        Else
            Me.ForeColor = _forecolor
            If Not IsNothing(Me.Image) Then Me.Image = defaultImage
            ' When unchecked, the border takes the back color so it blends in, while BorderSize
            ' stays 1 and the layout does not shift between states.
            Me.FlatAppearance.BorderColor = _backcolor
            Me.FlatAppearance.BorderSize = 1
        End If
    End Sub

End Class

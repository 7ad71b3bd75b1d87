Imports System.ComponentModel

''' <summary>
''' Holds the colours of the customizable strips and hands out a professional renderer that paints
''' with them. Every strip whose Appearance points here shares the renderer, so a colour set at run
''' time (updateMenuColors) shows on the next paint of each strip. Colours not set keep the
''' system's professional colours. The int* properties are the same colours as ARGB numbers, the
''' form designers write those.
''' </summary>
Public Class AppearanceControl
    Inherits Component

    Public Enum enumPresetStyles
        Custom
    End Enum

    Private _CustomAppearance As New AppearanceProperties
    Private _Renderer As ToolStripProfessionalRenderer
    Private _ColorTable As AppearanceColorTable

    Public Sub New()
        MyBase.New()
        _ColorTable = New AppearanceColorTable(Me)
        _Renderer = New ToolStripProfessionalRenderer(_ColorTable)
    End Sub

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public ReadOnly Property CustomAppearance As AppearanceProperties
        Get
            Return _CustomAppearance
        End Get
    End Property

    ''' <summary>
    ''' Only Custom exists: the colours always come from CustomAppearance.
    ''' </summary>
    Public Property Preset As enumPresetStyles = enumPresetStyles.Custom

    Public ReadOnly Property Renderer As ToolStripProfessionalRenderer
        Get
            Return _Renderer
        End Get
    End Property

    Friend ReadOnly Property ColorTable As AppearanceColorTable
        Get
            Return _ColorTable
        End Get
    End Property

#Region "Appearance groups"
    Public Class AppearanceProperties
        Public ReadOnly Property ButtonAppearance As New ButtonAppearanceProperties
        Public ReadOnly Property GripAppearance As New GripAppearanceProperties
        Public ReadOnly Property ImageMarginAppearance As New ImageMarginAppearanceProperties
        Public ReadOnly Property MenuItemAppearance As New MenuItemAppearanceProperties
        Public ReadOnly Property MenuStripAppearance As New MenuStripAppearanceProperties
        Public ReadOnly Property OverflowButtonAppearance As New GradientAppearanceProperties
        Public ReadOnly Property RaftingContainerAppearance As New GradientAppearanceProperties
        Public ReadOnly Property SeparatorAppearance As New GripAppearanceProperties
        Public ReadOnly Property StatusStripAppearance As New GradientAppearanceProperties
        Public ReadOnly Property ToolStripAppearance As New ToolStripAppearanceProperties

        Public Sub New()
            Dim pc As New ProfessionalColorTable
            With ButtonAppearance.SelectedAppearance
                .Border = pc.ButtonSelectedBorder
                .BorderHighlight = pc.ButtonSelectedHighlightBorder
                .GradientBegin = pc.ButtonSelectedGradientBegin
                .GradientMiddle = pc.ButtonSelectedGradientMiddle
                .GradientEnd = pc.ButtonSelectedGradientEnd
                .Highlight = pc.ButtonSelectedHighlight
            End With
            With ButtonAppearance.PressedAppearance
                .Border = pc.ButtonPressedBorder
                .BorderHighlight = pc.ButtonPressedHighlightBorder
                .GradientBegin = pc.ButtonPressedGradientBegin
                .GradientMiddle = pc.ButtonPressedGradientMiddle
                .GradientEnd = pc.ButtonPressedGradientEnd
                .Highlight = pc.ButtonPressedHighlight
            End With
            With ButtonAppearance.CheckedAppearance
                .Background = pc.CheckBackground
                .BorderHighlight = pc.ButtonCheckedHighlightBorder
                .GradientBegin = pc.ButtonCheckedGradientBegin
                .GradientMiddle = pc.ButtonCheckedGradientMiddle
                .GradientEnd = pc.ButtonCheckedGradientEnd
                .Highlight = pc.ButtonCheckedHighlight
                .PressedBackground = pc.CheckPressedBackground
                .SelectedBackground = pc.CheckSelectedBackground
            End With
            GripAppearance.Dark = pc.GripDark
            GripAppearance.Light = pc.GripLight
            With ImageMarginAppearance.Normal
                .GradientBegin = pc.ImageMarginGradientBegin
                .GradientMiddle = pc.ImageMarginGradientMiddle
                .GradientEnd = pc.ImageMarginGradientEnd
            End With
            With ImageMarginAppearance.Revealed
                .GradientBegin = pc.ImageMarginRevealedGradientBegin
                .GradientMiddle = pc.ImageMarginRevealedGradientMiddle
                .GradientEnd = pc.ImageMarginRevealedGradientEnd
            End With
            With MenuItemAppearance
                .Border = pc.MenuItemBorder
                .PressedGradientBegin = pc.MenuItemPressedGradientBegin
                .PressedGradientMiddle = pc.MenuItemPressedGradientMiddle
                .PressedGradientEnd = pc.MenuItemPressedGradientEnd
                .Selected = pc.MenuItemSelected
                .SelectedGradientBegin = pc.MenuItemSelectedGradientBegin
                .SelectedGradientEnd = pc.MenuItemSelectedGradientEnd
            End With
            With MenuStripAppearance
                .Border = pc.MenuBorder
                .GradientBegin = pc.MenuStripGradientBegin
                .GradientEnd = pc.MenuStripGradientEnd
            End With
            With OverflowButtonAppearance
                .GradientBegin = pc.OverflowButtonGradientBegin
                .GradientMiddle = pc.OverflowButtonGradientMiddle
                .GradientEnd = pc.OverflowButtonGradientEnd
            End With
            RaftingContainerAppearance.GradientBegin = pc.RaftingContainerGradientBegin
            RaftingContainerAppearance.GradientEnd = pc.RaftingContainerGradientEnd
            SeparatorAppearance.Dark = pc.SeparatorDark
            SeparatorAppearance.Light = pc.SeparatorLight
            StatusStripAppearance.GradientBegin = pc.StatusStripGradientBegin
            StatusStripAppearance.GradientEnd = pc.StatusStripGradientEnd
            With ToolStripAppearance
                .Border = pc.ToolStripBorder
                .ContentPanelGradientBegin = pc.ToolStripContentPanelGradientBegin
                .ContentPanelGradientEnd = pc.ToolStripContentPanelGradientEnd
                .DropDownBackground = pc.ToolStripDropDownBackground
                .GradientBegin = pc.ToolStripGradientBegin
                .GradientMiddle = pc.ToolStripGradientMiddle
                .GradientEnd = pc.ToolStripGradientEnd
                .PanelGradientBegin = pc.ToolStripPanelGradientBegin
                .PanelGradientEnd = pc.ToolStripPanelGradientEnd
            End With
        End Sub
    End Class

    Public Class ButtonAppearanceProperties
        Public ReadOnly Property SelectedAppearance As New ButtonStateAppearanceProperties
        Public ReadOnly Property PressedAppearance As New ButtonStateAppearanceProperties
        Public ReadOnly Property CheckedAppearance As New ButtonCheckedAppearanceProperties
    End Class

    ''' <summary>
    ''' Three-colour gradient: the begin, middle and end colours of a vertical fill.
    ''' </summary>
    Public Class GradientAppearanceProperties
        Public Property GradientBegin As Color
        Public Property GradientMiddle As Color
        Public Property GradientEnd As Color

        Public Property intGradientBegin As Integer
            Get
                Return GradientBegin.ToArgb
            End Get
            Set(value As Integer)
                GradientBegin = Color.FromArgb(value)
            End Set
        End Property
        Public Property intGradientMiddle As Integer
            Get
                Return GradientMiddle.ToArgb
            End Get
            Set(value As Integer)
                GradientMiddle = Color.FromArgb(value)
            End Set
        End Property
        Public Property intGradientEnd As Integer
            Get
                Return GradientEnd.ToArgb
            End Get
            Set(value As Integer)
                GradientEnd = Color.FromArgb(value)
            End Set
        End Property
    End Class

    Public Class ButtonStateAppearanceProperties
        Inherits GradientAppearanceProperties
        Public Property Border As Color
        Public Property BorderHighlight As Color
        Public Property Highlight As Color

        Public Property intBorder As Integer
            Get
                Return Border.ToArgb
            End Get
            Set(value As Integer)
                Border = Color.FromArgb(value)
            End Set
        End Property
        Public Property intBorderHighlight As Integer
            Get
                Return BorderHighlight.ToArgb
            End Get
            Set(value As Integer)
                BorderHighlight = Color.FromArgb(value)
            End Set
        End Property
        Public Property intHighlight As Integer
            Get
                Return Highlight.ToArgb
            End Get
            Set(value As Integer)
                Highlight = Color.FromArgb(value)
            End Set
        End Property
    End Class

    Public Class ButtonCheckedAppearanceProperties
        Inherits GradientAppearanceProperties
        Public Property Background As Color
        Public Property BorderHighlight As Color
        Public Property Highlight As Color
        Public Property PressedBackground As Color
        Public Property SelectedBackground As Color

        Public Property intBackground As Integer
            Get
                Return Background.ToArgb
            End Get
            Set(value As Integer)
                Background = Color.FromArgb(value)
            End Set
        End Property
        Public Property intBorderHighlight As Integer
            Get
                Return BorderHighlight.ToArgb
            End Get
            Set(value As Integer)
                BorderHighlight = Color.FromArgb(value)
            End Set
        End Property
        Public Property intHighlight As Integer
            Get
                Return Highlight.ToArgb
            End Get
            Set(value As Integer)
                Highlight = Color.FromArgb(value)
            End Set
        End Property
        Public Property intPressedBackground As Integer
            Get
                Return PressedBackground.ToArgb
            End Get
            Set(value As Integer)
                PressedBackground = Color.FromArgb(value)
            End Set
        End Property
        Public Property intSelectedBackground As Integer
            Get
                Return SelectedBackground.ToArgb
            End Get
            Set(value As Integer)
                SelectedBackground = Color.FromArgb(value)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Dark and light line colours, used for the grip and for separators.
    ''' </summary>
    Public Class GripAppearanceProperties
        Public Property Dark As Color
        Public Property Light As Color

        Public Property intDark As Integer
            Get
                Return Dark.ToArgb
            End Get
            Set(value As Integer)
                Dark = Color.FromArgb(value)
            End Set
        End Property
        Public Property intLight As Integer
            Get
                Return Light.ToArgb
            End Get
            Set(value As Integer)
                Light = Color.FromArgb(value)
            End Set
        End Property
    End Class

    Public Class ImageMarginAppearanceProperties
        Public ReadOnly Property Normal As New GradientAppearanceProperties
        Public ReadOnly Property Revealed As New GradientAppearanceProperties
    End Class

    Public Class MenuItemAppearanceProperties
        Public Property Border As Color
        Public Property PressedGradientBegin As Color
        Public Property PressedGradientMiddle As Color
        Public Property PressedGradientEnd As Color
        Public Property Selected As Color
        Public Property SelectedGradientBegin As Color
        Public Property SelectedGradientEnd As Color

        Public Property intBorder As Integer
            Get
                Return Border.ToArgb
            End Get
            Set(value As Integer)
                Border = Color.FromArgb(value)
            End Set
        End Property
        Public Property intPressedGradientBegin As Integer
            Get
                Return PressedGradientBegin.ToArgb
            End Get
            Set(value As Integer)
                PressedGradientBegin = Color.FromArgb(value)
            End Set
        End Property
        Public Property intPressedGradientMiddle As Integer
            Get
                Return PressedGradientMiddle.ToArgb
            End Get
            Set(value As Integer)
                PressedGradientMiddle = Color.FromArgb(value)
            End Set
        End Property
        Public Property intPressedGradientEnd As Integer
            Get
                Return PressedGradientEnd.ToArgb
            End Get
            Set(value As Integer)
                PressedGradientEnd = Color.FromArgb(value)
            End Set
        End Property
        Public Property intSelected As Integer
            Get
                Return Selected.ToArgb
            End Get
            Set(value As Integer)
                Selected = Color.FromArgb(value)
            End Set
        End Property
        Public Property intSelectedGradientBegin As Integer
            Get
                Return SelectedGradientBegin.ToArgb
            End Get
            Set(value As Integer)
                SelectedGradientBegin = Color.FromArgb(value)
            End Set
        End Property
        Public Property intSelectedGradientEnd As Integer
            Get
                Return SelectedGradientEnd.ToArgb
            End Get
            Set(value As Integer)
                SelectedGradientEnd = Color.FromArgb(value)
            End Set
        End Property
    End Class

    Public Class MenuStripAppearanceProperties
        Inherits GradientAppearanceProperties
        Public Property Border As Color

        Public Property intBorder As Integer
            Get
                Return Border.ToArgb
            End Get
            Set(value As Integer)
                Border = Color.FromArgb(value)
            End Set
        End Property
    End Class

    Public Class ToolStripAppearanceProperties
        Inherits GradientAppearanceProperties
        Public Property Border As Color
        Public Property ContentPanelGradientBegin As Color
        Public Property ContentPanelGradientEnd As Color
        Public Property DropDownBackground As Color
        Public Property PanelGradientBegin As Color
        Public Property PanelGradientEnd As Color

        Public Property intBorder As Integer
            Get
                Return Border.ToArgb
            End Get
            Set(value As Integer)
                Border = Color.FromArgb(value)
            End Set
        End Property
        Public Property intContentPanelGradientBegin As Integer
            Get
                Return ContentPanelGradientBegin.ToArgb
            End Get
            Set(value As Integer)
                ContentPanelGradientBegin = Color.FromArgb(value)
            End Set
        End Property
        Public Property intContentPanelGradientEnd As Integer
            Get
                Return ContentPanelGradientEnd.ToArgb
            End Get
            Set(value As Integer)
                ContentPanelGradientEnd = Color.FromArgb(value)
            End Set
        End Property
        Public Property intDropDownBackground As Integer
            Get
                Return DropDownBackground.ToArgb
            End Get
            Set(value As Integer)
                DropDownBackground = Color.FromArgb(value)
            End Set
        End Property
        Public Property intPanelGradientBegin As Integer
            Get
                Return PanelGradientBegin.ToArgb
            End Get
            Set(value As Integer)
                PanelGradientBegin = Color.FromArgb(value)
            End Set
        End Property
        Public Property intPanelGradientEnd As Integer
            Get
                Return PanelGradientEnd.ToArgb
            End Get
            Set(value As Integer)
                PanelGradientEnd = Color.FromArgb(value)
            End Set
        End Property
    End Class
#End Region

    ''' <summary>
    ''' The colour table the renderer asks: every colour is read from CustomAppearance at paint
    ''' time, so nothing has to be rebuilt when a colour changes.
    ''' </summary>
    Friend Class AppearanceColorTable
        Inherits ProfessionalColorTable

        Private ReadOnly _owner As AppearanceControl

        Public Sub New(ByVal owner As AppearanceControl)
            _owner = owner
            Me.UseSystemColors = False
        End Sub

        Private ReadOnly Property ca As AppearanceProperties
            Get
                Return _owner.CustomAppearance
            End Get
        End Property

        Public Overrides ReadOnly Property ButtonSelectedBorder As Color
            Get
                Return ca.ButtonAppearance.SelectedAppearance.Border
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonSelectedHighlightBorder As Color
            Get
                Return ca.ButtonAppearance.SelectedAppearance.BorderHighlight
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonSelectedGradientBegin As Color
            Get
                Return ca.ButtonAppearance.SelectedAppearance.GradientBegin
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonSelectedGradientMiddle As Color
            Get
                Return ca.ButtonAppearance.SelectedAppearance.GradientMiddle
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonSelectedGradientEnd As Color
            Get
                Return ca.ButtonAppearance.SelectedAppearance.GradientEnd
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonSelectedHighlight As Color
            Get
                Return ca.ButtonAppearance.SelectedAppearance.Highlight
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonPressedBorder As Color
            Get
                Return ca.ButtonAppearance.PressedAppearance.Border
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonPressedHighlightBorder As Color
            Get
                Return ca.ButtonAppearance.PressedAppearance.BorderHighlight
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonPressedGradientBegin As Color
            Get
                Return ca.ButtonAppearance.PressedAppearance.GradientBegin
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonPressedGradientMiddle As Color
            Get
                Return ca.ButtonAppearance.PressedAppearance.GradientMiddle
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonPressedGradientEnd As Color
            Get
                Return ca.ButtonAppearance.PressedAppearance.GradientEnd
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonPressedHighlight As Color
            Get
                Return ca.ButtonAppearance.PressedAppearance.Highlight
            End Get
        End Property
        Public Overrides ReadOnly Property CheckBackground As Color
            Get
                Return ca.ButtonAppearance.CheckedAppearance.Background
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonCheckedHighlightBorder As Color
            Get
                Return ca.ButtonAppearance.CheckedAppearance.BorderHighlight
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonCheckedGradientBegin As Color
            Get
                Return ca.ButtonAppearance.CheckedAppearance.GradientBegin
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonCheckedGradientMiddle As Color
            Get
                Return ca.ButtonAppearance.CheckedAppearance.GradientMiddle
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonCheckedGradientEnd As Color
            Get
                Return ca.ButtonAppearance.CheckedAppearance.GradientEnd
            End Get
        End Property
        Public Overrides ReadOnly Property ButtonCheckedHighlight As Color
            Get
                Return ca.ButtonAppearance.CheckedAppearance.Highlight
            End Get
        End Property
        Public Overrides ReadOnly Property CheckPressedBackground As Color
            Get
                Return ca.ButtonAppearance.CheckedAppearance.PressedBackground
            End Get
        End Property
        Public Overrides ReadOnly Property CheckSelectedBackground As Color
            Get
                Return ca.ButtonAppearance.CheckedAppearance.SelectedBackground
            End Get
        End Property
        Public Overrides ReadOnly Property GripDark As Color
            Get
                Return ca.GripAppearance.Dark
            End Get
        End Property
        Public Overrides ReadOnly Property GripLight As Color
            Get
                Return ca.GripAppearance.Light
            End Get
        End Property
        Public Overrides ReadOnly Property ImageMarginGradientBegin As Color
            Get
                Return ca.ImageMarginAppearance.Normal.GradientBegin
            End Get
        End Property
        Public Overrides ReadOnly Property ImageMarginGradientMiddle As Color
            Get
                Return ca.ImageMarginAppearance.Normal.GradientMiddle
            End Get
        End Property
        Public Overrides ReadOnly Property ImageMarginGradientEnd As Color
            Get
                Return ca.ImageMarginAppearance.Normal.GradientEnd
            End Get
        End Property
        Public Overrides ReadOnly Property ImageMarginRevealedGradientBegin As Color
            Get
                Return ca.ImageMarginAppearance.Revealed.GradientBegin
            End Get
        End Property
        Public Overrides ReadOnly Property ImageMarginRevealedGradientMiddle As Color
            Get
                Return ca.ImageMarginAppearance.Revealed.GradientMiddle
            End Get
        End Property
        Public Overrides ReadOnly Property ImageMarginRevealedGradientEnd As Color
            Get
                Return ca.ImageMarginAppearance.Revealed.GradientEnd
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemBorder As Color
            Get
                Return ca.MenuItemAppearance.Border
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemPressedGradientBegin As Color
            Get
                Return ca.MenuItemAppearance.PressedGradientBegin
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemPressedGradientMiddle As Color
            Get
                Return ca.MenuItemAppearance.PressedGradientMiddle
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemPressedGradientEnd As Color
            Get
                Return ca.MenuItemAppearance.PressedGradientEnd
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemSelected As Color
            Get
                Return ca.MenuItemAppearance.Selected
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemSelectedGradientBegin As Color
            Get
                Return ca.MenuItemAppearance.SelectedGradientBegin
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemSelectedGradientEnd As Color
            Get
                Return ca.MenuItemAppearance.SelectedGradientEnd
            End Get
        End Property
        Public Overrides ReadOnly Property MenuBorder As Color
            Get
                Return ca.MenuStripAppearance.Border
            End Get
        End Property
        Public Overrides ReadOnly Property MenuStripGradientBegin As Color
            Get
                Return ca.MenuStripAppearance.GradientBegin
            End Get
        End Property
        Public Overrides ReadOnly Property MenuStripGradientEnd As Color
            Get
                Return ca.MenuStripAppearance.GradientEnd
            End Get
        End Property
        Public Overrides ReadOnly Property OverflowButtonGradientBegin As Color
            Get
                Return ca.OverflowButtonAppearance.GradientBegin
            End Get
        End Property
        Public Overrides ReadOnly Property OverflowButtonGradientMiddle As Color
            Get
                Return ca.OverflowButtonAppearance.GradientMiddle
            End Get
        End Property
        Public Overrides ReadOnly Property OverflowButtonGradientEnd As Color
            Get
                Return ca.OverflowButtonAppearance.GradientEnd
            End Get
        End Property
        Public Overrides ReadOnly Property RaftingContainerGradientBegin As Color
            Get
                Return ca.RaftingContainerAppearance.GradientBegin
            End Get
        End Property
        Public Overrides ReadOnly Property RaftingContainerGradientEnd As Color
            Get
                Return ca.RaftingContainerAppearance.GradientEnd
            End Get
        End Property
        Public Overrides ReadOnly Property SeparatorDark As Color
            Get
                Return ca.SeparatorAppearance.Dark
            End Get
        End Property
        Public Overrides ReadOnly Property SeparatorLight As Color
            Get
                Return ca.SeparatorAppearance.Light
            End Get
        End Property
        Public Overrides ReadOnly Property StatusStripGradientBegin As Color
            Get
                Return ca.StatusStripAppearance.GradientBegin
            End Get
        End Property
        Public Overrides ReadOnly Property StatusStripGradientEnd As Color
            Get
                Return ca.StatusStripAppearance.GradientEnd
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripBorder As Color
            Get
                Return ca.ToolStripAppearance.Border
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripContentPanelGradientBegin As Color
            Get
                Return ca.ToolStripAppearance.ContentPanelGradientBegin
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripContentPanelGradientEnd As Color
            Get
                Return ca.ToolStripAppearance.ContentPanelGradientEnd
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripDropDownBackground As Color
            Get
                Return ca.ToolStripAppearance.DropDownBackground
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripGradientBegin As Color
            Get
                Return ca.ToolStripAppearance.GradientBegin
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripGradientMiddle As Color
            Get
                Return ca.ToolStripAppearance.GradientMiddle
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripGradientEnd As Color
            Get
                Return ca.ToolStripAppearance.GradientEnd
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripPanelGradientBegin As Color
            Get
                Return ca.ToolStripAppearance.PanelGradientBegin
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripPanelGradientEnd As Color
            Get
                Return ca.ToolStripAppearance.PanelGradientEnd
            End Get
        End Property
    End Class

End Class

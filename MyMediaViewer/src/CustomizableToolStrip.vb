''' <summary>
''' Tool bar painted with the colours of an AppearanceControl. It keeps its own renderer over the
''' shared colours so that RoundedEdges can differ from the other strips.
''' </summary>
Public Class CustomizableToolStrip
    Inherits ToolStrip

    Private _Appearance As AppearanceControl
    Private _RoundedEdges As Boolean = True

    Public Sub New()
        MyBase.New()
    End Sub

    Public Property Appearance As AppearanceControl
        Get
            Return _Appearance
        End Get
        Set(value As AppearanceControl)
            _Appearance = value
            applyRenderer()
        End Set
    End Property

    Public Property RoundedEdges As Boolean
        Get
            Return _RoundedEdges
        End Get
        Set(value As Boolean)
            _RoundedEdges = value
            applyRenderer()
        End Set
    End Property

    Private Sub applyRenderer()
        If IsNothing(_Appearance) Then
            Me.RenderMode = ToolStripRenderMode.ManagerRenderMode
        Else
            Dim r As New ToolStripProfessionalRenderer(_Appearance.ColorTable)
            r.RoundedEdges = _RoundedEdges
            Me.Renderer = r
        End If
    End Sub
End Class

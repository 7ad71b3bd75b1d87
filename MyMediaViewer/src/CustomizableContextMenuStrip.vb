''' <summary>
''' Context menu painted with the colours of an AppearanceControl. Without one it falls back to
''' the manager renderer, like a plain ContextMenuStrip.
''' </summary>
Public Class CustomizableContextMenuStrip
    Inherits ContextMenuStrip

    Private _Appearance As AppearanceControl

    Public Sub New()
        MyBase.New()
    End Sub

    Public Property Appearance As AppearanceControl
        Get
            Return _Appearance
        End Get
        Set(value As AppearanceControl)
            _Appearance = value
            If IsNothing(value) Then
                Me.RenderMode = ToolStripRenderMode.ManagerRenderMode
            Else
                Me.Renderer = value.Renderer
            End If
        End Set
    End Property
End Class

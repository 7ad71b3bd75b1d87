' Draws menus with the standard professional renderer, then sets each item's back color to a fixed
' pale blue after its background is painted.
Imports System.Windows.Forms

Public Class CustomMenuRenderer
    Inherits ToolStripProfessionalRenderer

    Protected Overrides Sub OnRenderMenuItemBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
        MyBase.OnRenderMenuItemBackground(e)
        e.Item.BackColor = System.Drawing.Color.FromArgb(222, 227, 249)
    End Sub
    Protected Overrides Sub OnRenderItemText(ByVal e As System.Windows.Forms.ToolStripItemTextRenderEventArgs)
        MyBase.OnRenderItemText(e)
    End Sub

End Class

''' <summary>
''' Paints tool strip arrows in the header foreground colour, or black if converting that colour
''' throws, then lets the base renderer draw them.
''' </summary>
Public Class myCustomEZFPToolStripArrowRenderer
    Inherits ToolStripRenderer

    Protected Overrides Sub OnRenderArrow(ByVal e As System.Windows.Forms.ToolStripArrowRenderEventArgs)
        Try
            e.ArrowColor = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor)
        Catch ex As Exception
            e.ArrowColor = Color.Black
        End Try
        MyBase.OnRenderArrow(e)
    End Sub
End Class

' Renders tool strips with the given color table but paints arrows in the program's page-header
' foreground color, falling back to black when that value cannot be converted.
Imports System.Windows.Forms

Public Class myCustomEZFPToolStripRenderer
    Inherits ToolStripProfessionalRenderer
    Public Sub New(ByVal MyColourTable As Windows.Forms.ProfessionalColorTable)
        MyBase.New(MyColourTable)
        'just the constructor - and nothing else.
    End Sub

    Protected Overrides Sub OnRenderArrow(ByVal e As System.Windows.Forms.ToolStripArrowRenderEventArgs)
        Try
            e.ArrowColor = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor)
        Catch ex As Exception
            ' ColorTranslator throws on a malformed hex value, so black is used instead.
            e.ArrowColor = Color.Black
        End Try
        MyBase.OnRenderArrow(e)
    End Sub
End Class

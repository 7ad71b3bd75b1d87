' Caches header drawing resources derived from g_programColors.cPageHdrBackcolor: three shades
' computed by calcHighlightBorder and a recolored waiting bitmap. updateMyConfig rebuilds them
' only when that color string changes, and it measures the status line height once, with the
' Graphics it is given, before any drawing relies on it.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Public Class HeaderStatusConfig
    
    Public waitBitmap As Bitmap
    Public lineHeight As Integer = 0

    Public lastBackColor As String = ""
    Public backColor10 As Color
    Public backColor40 As Color
    Public backColor120 As Color
    Public Sub updateMyConfig(ByRef g As Graphics)
        ' The shades and bitmap are rebuilt only when the header color differs from the one last
        ' stored, so repeated calls with the same color cost one string comparison.
        If Not lastBackColor.Equals(g_programColors.cPageHdrBackcolor) Then
            lastBackColor = g_programColors.cPageHdrBackcolor
            backColor10 = calcHighlightBorder(g_programColors.cPageHdrBackcolor, Nothing, 10, False)
            backColor40 = calcHighlightBorder(g_programColors.cPageHdrBackcolor, Nothing, 40, True)
            backColor120 = calcHighlightBorder(g_programColors.cPageHdrBackcolor, Nothing, 120, True)

            ' The waiting bitmap is rebuilt from progress_bar_waiting with black and backColor40
            ' as its color arguments, so it follows the header color.
            waitBitmap = doRecolorImage(My.Resources.progress_bar_waiting, ColorTranslator.FromHtml("#000000"), backColor40, 0, 0, Nothing, False, RotateFlipType.RotateNoneFlipNone, -1)

        End If

        ' Measured once: the height of "Processing..." in bold Tahoma, plus 2, rounded, then plus
        ' 3. For example, a measured height of 13.4 gives CInt(15.4) = 15, then 18.
        If lineHeight = 0 Then
            Using proccessingFont As Font = New Font("Tahoma", getDPIElementValue(19, 8, ""), FontStyle.Bold, GraphicsUnit.Pixel)
                Dim tstMeasurement As SizeF = g.MeasureString("Processing...", proccessingFont)
                lineHeight = CInt(tstMeasurement.Height + 2)
            End Using
            lineHeight += 3
        End If
    End Sub

End Class

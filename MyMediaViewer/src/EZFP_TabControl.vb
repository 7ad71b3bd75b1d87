''' <summary>
''' Tab control whose tab headers are drawn in the page-header colours of the theme: the selected
''' tab takes the header back colour with the selected text colour, the others a lighter shade
''' with the header text colour. The pages themselves are left to the control.
''' </summary>
Public Class EZFP_TabControl
    Inherits TabControl

    Public Sub New()
        MyBase.New()
        Me.DrawMode = TabDrawMode.OwnerDrawFixed
    End Sub

    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
        Dim backColor As Color = Color.FromArgb(96, 97, 97)
        Dim foreColor As Color = Color.Gainsboro
        Dim selectedForeColor As Color = Color.White
        Dim inactiveColor As Color = Color.FromArgb(136, 137, 137)

        ' In the designer, or with an unreadable colour, the grey defaults above are used.
        If Not Me.DesignMode Then
            Try
                backColor = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor)
                foreColor = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor)
                selectedForeColor = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrSelected)
                inactiveColor = calcHighlightBorder(g_programColors.cPageHdrBackcolor, Nothing, 20, True)
            Catch ex As Exception
            End Try
        End If

        Dim isSelected As Boolean = (e.Index = Me.SelectedIndex)
        Dim r As Rectangle = e.Bounds
        Using b As New SolidBrush(If(isSelected, backColor, inactiveColor))
            e.Graphics.FillRectangle(b, r)
        End Using
        Using sf As New StringFormat()
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Center
            sf.Trimming = StringTrimming.EllipsisCharacter
            sf.FormatFlags = StringFormatFlags.NoWrap
            Using tb As New SolidBrush(If(isSelected, selectedForeColor, foreColor))
                If e.Index >= 0 AndAlso e.Index < Me.TabPages.Count Then
                    e.Graphics.DrawString(Me.TabPages(e.Index).Text, Me.Font, tb, r, sf)
                End If
            End Using
        End Using
    End Sub
End Class

' Owner-drawn TabControl with its tabs in a column at the left edge. OnPaint draws everything onto
' an off-screen bitmap and copies it to the screen in one step. Colors come from the shared
' g_programColors header settings, which are hex strings without "#", with gray defaults when they
' are empty or cannot be read. calcHighlightBorder turns those settings into dark and light border
' colors. The selected tab gets a filled box, a border and a white pointer triangle, while the
' other tabs get a flat strip; both draw an optional icon and centered text.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Friend Class DotNetBarTabcontrol
    Inherits TabControl
    ''' <summary>
    ''' Set on every paint to the strip width, ItemSize.Height + 4 (140 with the default 136).
    ''' </summary>
    Public myTabControlWidth As Integer = 0
    ''' <summary>
    ''' The light border color last used to fill the tab strip, updated on every paint.
    ''' </summary>
    Public myTabBackcolor As Color
    Public Sub New()
        ' UserPaint sends all drawing through OnPaint; AllPaintingInWmPaint and double buffering
        ' avoid a separate background erase and flicker.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Me.DoubleBuffered = True
        Me.SizeMode = TabSizeMode.Fixed
        ' With left alignment, Height 136 is each tab's horizontal extent and Width 44 its
        ' vertical one, which is why OnPaint uses ItemSize.Height for x positions.
        Me.ItemSize = New Size(44, 136)
    End Sub

    Protected Overrides Sub CreateHandle()
        MyBase.CreateHandle()
        Me.Alignment = TabAlignment.Left
    End Sub
    ''' <summary>
    ''' Each call returns a new Pen that the caller must dispose; ToBrush works the same way.
    ''' </summary>
    Public Function ToPen(ByVal color As Color) As Pen
        Return New Pen(color)
    End Function

    Public Function ToBrush(ByVal color As Color) As Brush
        Return New SolidBrush(color)
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)

        ' The whole control is drawn onto this bitmap and copied at the end, after which g and b
        ' are disposed.
        Dim b As New Bitmap(Width, Height)
        Dim g As Graphics = Graphics.FromImage(b)

        Dim col1 As String = ""
        Dim col2 As String = ""
        Dim col3 As String = ""
        Dim cHighlightBorderDark As Color
        Dim cHighlightBorderLight As Color


        Try

            ' A set header color fills both gradient stops; the Catch restores all three defaults
            ' if reading the settings throws.
            If g_programColors.cPageHdrBackcolor = "" Then
                col1 = "#f5f5f5"
                col2 = "#dcdcdc"
            Else
                col1 = "#" & g_programColors.cPageHdrBackcolor
                col2 = "#" & g_programColors.cPageHdrBackcolor
            End If
            If g_programColors.cPageHdrForecolor = "" Then
                col3 = "#777777"
            Else
                col3 = "#" & g_programColors.cPageHdrForecolor
            End If
        Catch ex As Exception
            col1 = "#f5f5f5"
            col2 = "#dcdcdc"
            col3 = "#777777"
        End Try
        Try
            Dim tmpColor As New System.Drawing.Color
            ' The dark border comes from col2 with 40 and the light one from col1 with 20; any
            ' exception falls back to black and white.
            cHighlightBorderDark = calcHighlightBorder(col2, tmpColor, 40, True)
            tmpColor = New System.Drawing.Color
            cHighlightBorderLight = calcHighlightBorder(col1, tmpColor, 20, True)
        Catch ex As Exception
            cHighlightBorderDark = System.Drawing.Color.Black
            cHighlightBorderLight = System.Drawing.Color.White

        End Try

        myTabBackcolor = cHighlightBorderLight

        Try
            ' Throws and is ignored when no tab is selected.
            Me.SelectedTab.BackColor = System.Drawing.Color.White
        Catch

        End Try
        g.Clear(Color.White)
        myTabControlWidth = ItemSize.Height + 4
        Using p = New SolidBrush(cHighlightBorderLight)
            g.FillRectangle(p, New Rectangle(0, 0, ItemSize.Height + 4, Height))
        End Using
        Using p = New Pen(cHighlightBorderDark)
            ' The divider sits at x = ItemSize.Height + 3 and is drawn to y 999 whatever the
            ' control's height.
            g.DrawLine(p, New Point(ItemSize.Height + 3, 0), New Point(ItemSize.Height + 3, 999))
        End Using

        For i As Integer = 0 To TabCount - 1

            If i = SelectedIndex Then

                ' The tab rect is moved 2 px up and left, made 3 wider and 1 shorter: a rect at
                ' (2,2) sized 136x44 becomes (0,0) sized 139x43.
                Dim Rectangle = New Rectangle(New Point(GetTabRect(i).Location.X - 2, GetTabRect(i).Location.Y - 2), New Size(GetTabRect(i).Width + 3, GetTabRect(i).Height - 1))
                Dim b1 As New ColorBlend()

                ' All three blend stops are col1, so the fill is solid; the Black colors in the
                ' brush constructor are replaced by InterpolationColors.
                b1.Colors = New Color() {ColorTranslator.FromHtml(col1), ColorTranslator.FromHtml(col1), ColorTranslator.FromHtml(col1)}
                b1.Positions = New Single() {0.0F, 0.5F, 1.0F}
                Using brush2 = New LinearGradientBrush(Rectangle, Color.Black, Color.Black, 90.0F)
                    brush2.InterpolationColors = b1
                    g.FillRectangle(brush2, Rectangle)
                End Using


                Using p = New Pen(cHighlightBorderDark)
                    g.DrawRectangle(p, Rectangle)
                End Using


                g.SmoothingMode = SmoothingMode.HighQuality
                Dim triangle As Point() = New Point(2) {}
                ' With the default height 136 the triangle's point is at (133, top+20) and its
                ' base runs along x 140 from top+14 to top+27, straddling the divider.
                triangle(0) = New Point((Me.ItemSize.Height) - 3, GetTabRect(i).Location.Y + 20)
                triangle(1) = New Point(Me.ItemSize.Height + 4, GetTabRect(i).Location.Y + 14)
                triangle(2) = New Point(Me.ItemSize.Height + 4, GetTabRect(i).Location.Y + 27)

                g.FillPolygon(Brushes.White, triangle)
                Using p = New Pen(cHighlightBorderDark)
                    g.DrawPolygon(p, triangle)
                End Using

                If Not Me.ImageList Is Nothing Then

                    Try
                        ' Any exception from the lookup, such as an ImageIndex outside the list,
                        ' goes to the Catch, which draws bold text with no icon.
                        Using tabIcon As Image = Me.ImageList.Images(TabPages(i).ImageIndex)
                        If Not tabIcon Is Nothing Then
                            g.DrawImage(tabIcon, New Point(Rectangle.Location.X + 8, Rectangle.Location.Y + 6))

                            Using p = New SolidBrush(ColorTranslator.FromHtml(col3))
                                Using sf = New StringFormat() With {
                                    .LineAlignment = StringAlignment.Center,
                                    .Alignment = StringAlignment.Center
                                }
                                    ' The six leading spaces push the centered text right, clear
                                    ' of the icon drawn at X+8.
                                    g.DrawString("      " & TabPages(i).Text, Me.Font, p, Rectangle, sf)
                                End Using
                            End Using
                        Else
                            Using p = New SolidBrush(ColorTranslator.FromHtml(col3))
                                Using sf = New StringFormat() With {
                                    .LineAlignment = StringAlignment.Center,
                                    .Alignment = StringAlignment.Center
                                }
                                    ' Without an icon, the selected tab's text is drawn bold;
                                    ' unselected tabs use the regular font.
                                    Using f = New Font(Me.Font.FontFamily, Me.Font.Size, FontStyle.Bold)
                                        g.DrawString(TabPages(i).Text, f, p, Rectangle, sf)
                                    End Using
                                End Using
                            End Using


                        End If
                        End Using
                    Catch ex As Exception

                        'image may be no longer there, etc
                        Using p = New SolidBrush(ColorTranslator.FromHtml(col3))
                            Using sf = New StringFormat() With {
                                .LineAlignment = StringAlignment.Center,
                                .Alignment = StringAlignment.Center
                            }
                                Using f = New Font(Me.Font.FontFamily, Me.Font.Size, FontStyle.Bold)
                                    g.DrawString(TabPages(i).Text, f, p, Rectangle, sf)
                                End Using
                            End Using
                        End Using

                    End Try


                Else
                    Using p = New SolidBrush(ColorTranslator.FromHtml(col3))
                        Using sf = New StringFormat() With {
                            .LineAlignment = StringAlignment.Center,
                            .Alignment = StringAlignment.Center
                        }
                            Using f = New Font(Me.Font.FontFamily, Me.Font.Size, FontStyle.Bold)
                                g.DrawString(TabPages(i).Text, f, p, Rectangle, sf)
                            End Using
                        End Using
                    End Using
                End If
                Using p = New Pen(cHighlightBorderLight)
                    ' Two one-pixel light strokes at the top-left and bottom-left corners of the
                    ' selected box.
                    g.DrawLine(p, New Point(Rectangle.Location.X - 1, Rectangle.Location.Y - 1), New Point(Rectangle.Location.X, Rectangle.Location.Y))
                    g.DrawLine(p, New Point(Rectangle.Location.X - 1, Rectangle.Bottom - 1), New Point(Rectangle.Location.X, Rectangle.Bottom))

                End Using
            Else
                ' Unselected tabs use the same offset but are 1 px taller than GetTabRect instead
                ' of 1 px shorter.
                Dim Rectang = New Rectangle(New Point(GetTabRect(i).Location.X - 2, GetTabRect(i).Location.Y - 2), New Size(GetTabRect(i).Width + 3, GetTabRect(i).Height + 1))

                Using p = New SolidBrush(cHighlightBorderLight)
                    g.FillRectangle(p, Rectang)
                End Using
                Using p = New Pen(cHighlightBorderDark)
                    ' The right edge continues the divider line beside each unselected tab.
                    g.DrawLine(p, New Point(Rectang.Right, Rectang.Top), New Point(Rectang.Right, Rectang.Bottom))


                End Using
                If Not Me.ImageList Is Nothing Then

                    Try
                        Using tabIcon As Image = Me.ImageList.Images(TabPages(i).ImageIndex)
                        If Not tabIcon Is Nothing Then
                            g.DrawImage(tabIcon, New Point(Rectang.Location.X + 8, Rectang.Location.Y + 6))

                            Using p = New SolidBrush(ColorTranslator.FromHtml(col3))
                                Using sf = New StringFormat() With {
                                    .LineAlignment = StringAlignment.Center,
                                    .Alignment = StringAlignment.Center
                                }
                                    g.DrawString("      " & TabPages(i).Text, Me.Font, p, Rectang, sf)
                                End Using
                            End Using
                        Else
                            Using p = New SolidBrush(ColorTranslator.FromHtml(col3))
                                Using sf = New StringFormat() With {
                                    .LineAlignment = StringAlignment.Center,
                                    .Alignment = StringAlignment.Center
                                }
                                    g.DrawString(TabPages(i).Text, Me.Font, p, Rectang, sf)
                                End Using
                            End Using


                        End If
                        End Using
                    Catch ex As Exception

                        'image may be no longer there, etc
                        Using p = New SolidBrush(ColorTranslator.FromHtml(col3))
                            Using sf = New StringFormat() With {
                                .LineAlignment = StringAlignment.Center,
                                .Alignment = StringAlignment.Center
                            }
                                g.DrawString(TabPages(i).Text, Me.Font, p, Rectang, sf)
                            End Using
                        End Using

                    End Try


                Else
                    Using p = New SolidBrush(ColorTranslator.FromHtml(col3))
                        Using sf = New StringFormat() With {
                            .LineAlignment = StringAlignment.Center,
                            .Alignment = StringAlignment.Center
                        }
                            g.DrawString(TabPages(i).Text, Me.Font, p, Rectang, sf)
                        End Using
                    End Using
                End If
            End If
        Next
        ' One copy of the finished bitmap to the screen, then the bitmap and its Graphics are
        ' released.
        e.Graphics.DrawImage(b, 0, 0)
        g.Dispose()
        b.Dispose()

    End Sub

End Class

' Paints an owner-drawn ListView: each cell gets its background, an optional checkbox image, an
' optional row icon and trimmed text, and each column header gets a flat gray face with aligned
' text. OnDrawSubItem lays out a cell left to right by advancing one X position through the
' checkbox, icon and text steps. While painting, it records the checkbox's X position in
' checkboxPositionX. The hover handler later reads that value to decide whether the pointer is
' over a checkbox and a tooltip should show, so hover detection only works after at least one cell
' with a checkbox has been painted.
Imports System.Runtime.InteropServices

Public Class EZFP_Listview
    Inherits System.Windows.Forms.ListView

    Private _SortKey As String
    Private _SortDesc As String
    Private _HasIcon As Boolean
    Private _UseCheckboxIcons As Boolean
    ''' <summary>
    ''' Index of the column that receives the row's icon, or the checkbox image when
    ''' UseCheckboxIcons is set.
    ''' </summary>
    Private _IconIdx As Integer = 0
    ''' <summary>
    ''' Index of the column that holds the checkbox image, and the only column where the hover
    ''' tooltip is offered.
    ''' </summary>
    Private _CheckboxIdx As Integer = 0
    Private _CheckboxTooltip As String = ""
    ''' <summary>
    ''' Every sub-item paint replaces this with 16 or 32 based on the display DPI, so values set
    ''' through IconSize last only until the next paint.
    ''' </summary>
    Private _IconSize As Integer = 16
    ''' <summary>
    ''' Both checkbox images are loaded and resized on the first paint and then cached, keeping the
    ''' size that applied at that moment.
    ''' </summary>
    Private _CheckBoxOnImg As Image
    Private _CheckBoxOffImg As Image
    ''' <summary>
    ''' Left edge of the most recently painted checkbox image. Every row shares the same column, so
    ''' one value serves all rows in the hover test.
    ''' </summary>
    Private checkboxPositionX As Integer
    Public IsMouseOver As Boolean
    Public IsLoadingItems As Boolean
    ' Height of the column headers as last painted, shared by every list.
    Public Shared MovieListColumnHeaderHeight As Integer = 0

#Region "Properties"
    Property CheckboxIdx() As Integer
        Get
            Return _CheckboxIdx
        End Get
        Set(ByVal value As Integer)
            _CheckboxIdx = value
        End Set
    End Property
    Property IconSize() As Integer
        Get
            Return _IconSize
        End Get
        Set(ByVal value As Integer)
            _IconSize = value
        End Set
    End Property
    Property IconIdx() As Integer
        Get
            Return _IconIdx
        End Get
        Set(ByVal value As Integer)
            _IconIdx = value
        End Set
    End Property
    Property HasIcon() As Boolean
        Get
            Return _HasIcon
        End Get
        Set(ByVal value As Boolean)
            _HasIcon = value
        End Set
    End Property
    Property UseCheckboxIcons() As Boolean
        Get
            Return _UseCheckboxIcons
        End Get
        Set(ByVal value As Boolean)
            _UseCheckboxIcons = value
        End Set
    End Property
    Property CheckboxTooltip() As String
        Get
            Return _CheckboxTooltip
        End Get
        Set(ByVal value As String)
            _CheckboxTooltip = value
        End Set
    End Property
    Property SortKey() As String
        Get
            Return _SortKey
        End Get
        Set(ByVal value As String)
            _SortKey = value
        End Set
    End Property
    Property SortDesc() As String
        Get
            Return _SortDesc
        End Get
        Set(ByVal value As String)
            _SortDesc = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' OwnerDraw routes painting through the overrides below. DoubleBuffered avoids flicker while
    ''' cells are painted piece by piece. Grid lines stay off because OnDrawSubItem draws its own
    ''' cell borders.
    ''' </summary>
    Public Sub New()
        OwnerDraw = True
        DoubleBuffered = True
        GridLines = False
    End Sub

    Protected Overrides Sub OnDrawSubItem(e As DrawListViewSubItemEventArgs)
        Dim backColorEvenMovies As Color = Color.White
        Dim backColorOddShows As Color = Color.White
        Dim backColorItemsEven As Color = Color.Black
        Dim backColorItemsOdd As Color = Color.Black
        Dim selectedItemColor As Color = ColorTranslator.FromHtml("#D6D6D8")
        Dim selectedTextColor As Color = Color.Black

        ' set icon sizes based on display scale
        If EZFP_DPI < 168 Then
            _IconSize = 16
        Else
            _IconSize = 32
        End If

        If IsNothing(_CheckBoxOnImg) Then
            _CheckBoxOnImg = My.Resources.ezfp_checkbox_on
            Dim thisIcon As Bitmap = CType(_CheckBoxOnImg, Bitmap)

            ' The bitmap is passed by reference, so thisIcon may come back as a different, resized
            ' bitmap, which is then cached.
            resizeBitmapByRef(thisIcon, _IconSize, _IconSize)
            _CheckBoxOnImg = thisIcon
        End If
        If IsNothing(_CheckBoxOffImg) Then
            _CheckBoxOffImg = My.Resources.ezfp_checkbox_off
            Dim thisIcon As Bitmap = CType(_CheckBoxOffImg, Bitmap)

            resizeBitmapByRef(thisIcon, _IconSize, _IconSize)
            _CheckBoxOffImg = thisIcon
        End If

        ' Selected rows are filled with a flat gray and skip DrawBackground, so the item's stored
        ' BackColor is left untouched for them.
        If e.Item.Selected Then
            Using selBrush As New SolidBrush(selectedItemColor)
                e.Graphics.FillRectangle(selBrush, e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
            End Using

        Else
            ' Each color is assigned only when it differs, so repeated paints do not keep setting
            ' an unchanged value on the item or sub-item.
            If IsNothing(e.Item.Tag) Then
                If e.Item.Index Mod 2 = 0 Then
                    If e.SubItem.BackColor <> backColorOddShows Then e.SubItem.BackColor = backColorOddShows
                    If e.Item.BackColor <> backColorOddShows Then e.Item.BackColor = backColorOddShows
                Else
                    If e.SubItem.BackColor <> backColorEvenMovies Then e.SubItem.BackColor = backColorEvenMovies
                    If e.Item.BackColor <> backColorEvenMovies Then e.Item.BackColor = backColorEvenMovies
                End If
            Else
                If e.Item.Index Mod 2 = 0 Then
                    If e.SubItem.BackColor <> backColorOddShows Then e.SubItem.BackColor = backColorOddShows
                    If e.Item.BackColor <> backColorOddShows Then e.Item.BackColor = backColorOddShows
                Else
                    If e.SubItem.BackColor <> backColorEvenMovies Then e.SubItem.BackColor = backColorEvenMovies
                    If e.Item.BackColor <> backColorEvenMovies Then e.Item.BackColor = backColorEvenMovies
                End If
            End If

            e.DrawBackground()

        End If

        If e.Item.Selected Then
            If e.SubItem.ForeColor <> selectedTextColor Then e.SubItem.ForeColor = selectedTextColor
            If e.Item.ForeColor <> selectedTextColor Then e.Item.ForeColor = selectedTextColor
        Else
            If e.Item.Index Mod 2 = 0 Then
                If e.SubItem.ForeColor <> backColorItemsOdd Then e.SubItem.ForeColor = backColorItemsOdd
                If e.Item.ForeColor <> backColorItemsOdd Then e.Item.ForeColor = backColorItemsOdd
            Else
                If e.SubItem.ForeColor <> backColorItemsEven Then e.SubItem.ForeColor = backColorItemsEven
                If e.Item.ForeColor <> backColorItemsEven Then e.Item.ForeColor = backColorItemsEven
            End If
        End If

        ' All drawing below is manual, so the default rendering is turned off.
        e.DrawDefault = False
        Dim itemText As String = e.SubItem.Text.Trim()
        Dim allowDrawing As Boolean = True
        Dim isCheckbox As Integer = -1

        Dim itemLoc As Point = e.SubItem.Bounds.Location
        ' Vertically centers the image: a 20-pixel-high cell with a 16-pixel icon gives an offset
        ' of (20 - 16) / 2 = 2. The division yields a Double, which is rounded back to Integer.
        itemLoc.Y = itemLoc.Y + (e.SubItem.Bounds.Height - _IconSize) / 2

        ' Only an EZFP_ListviewSubitem flagged IsCheckbox becomes a checkbox cell. In that case
        ' isCheckbox holds 1 for checked and 0 for unchecked; otherwise it stays at -1.
        If e.SubItem.GetType() Is GetType(EZFP_ListviewSubitem) AndAlso DirectCast(e.SubItem, EZFP_ListviewSubitem).IsCheckbox Then
            'this is a checkbox. center it in the cell and add it
            If DirectCast(e.SubItem, EZFP_ListviewSubitem).Checked Then
                isCheckbox = 1
            Else
                isCheckbox = 0
            End If
        End If

        ' Example: a 100-pixel column with a 16-pixel icon places the image at X + 42. Cells with
        ' text instead start 10 pixels in.
        If itemText.Length = 0 Or isCheckbox > -1 Then
            'column with no text -- center the icon in the cell
            itemLoc.X = itemLoc.X + ((Columns(e.ColumnIndex).Width - _IconSize) / 2)
        Else
            'the cell will have text -- add a little padding before the icon
            itemLoc.X = itemLoc.X + 10
        End If

        ' And binds tighter than Or, so this means "(the list shows checkboxes and this is the
        ' checkbox column) or the sub-item is itself a checkbox".
        If Me.CheckBoxes And e.ColumnIndex = _CheckboxIdx Or isCheckbox > -1 Then
            checkboxPositionX = itemLoc.X
            e.Graphics.DrawImage(If(e.Item.Checked Or isCheckbox = 1, _CheckBoxOnImg, _CheckBoxOffImg), itemLoc)
            ' Moves past the image plus a 10-pixel gap, so a following icon or text does not
            ' overlap it.
            itemLoc.X = itemLoc.X + _IconSize + 10
        End If

        ' AndAlso has lower precedence than And, so the ImageIndex test runs only when icons are
        ' enabled and this is the icon column. An ImageIndex of -1 suppresses the icon unless
        ' checkbox icons are in use.
        If (HasIcon Or _UseCheckboxIcons) And e.ColumnIndex = _IconIdx AndAlso (Not e.Item.ImageIndex = -1 Or _UseCheckboxIcons) Then
            itemLoc.Y = e.SubItem.Bounds.Location.Y + (e.SubItem.Bounds.Height - _IconSize) / 2
            If _UseCheckboxIcons Then
                e.Graphics.DrawImage(If(e.Item.Checked, _CheckBoxOnImg, _CheckBoxOffImg), itemLoc.X, itemLoc.Y, _IconSize, _IconSize)
            Else
                ' The image is disposed once drawn. The ImageList returns its images as separate
                ' bitmap objects.
                Using itemIcon As Image = e.Item.ImageList.Images(e.Item.ImageIndex)
                    e.Graphics.DrawImage(itemIcon, itemLoc.X, itemLoc.Y, _IconSize, _IconSize)
                End Using
            End If
            itemLoc.X = itemLoc.X + _IconSize + 10
        End If

        ' Checkbox cells never draw their text, even when they have some.
        If itemText.Length > 0 And isCheckbox = -1 Then
            Using brush As New SolidBrush(e.SubItem.ForeColor)
                Using sf As New StringFormat()
                    If e.Header.TextAlign = HorizontalAlignment.Center Then
                        'text is meant to be centered
                        sf.Alignment = StringAlignment.Center
                        ' Centered text removes the 10-pixel left padding so it centers within the
                        ' cell. Right-aligned text shifts a further 5 pixels left so it sits clear
                        ' of the right border.
                        itemLoc.X = itemLoc.X - 10
                    ElseIf e.Header.TextAlign = HorizontalAlignment.Right Then
                        'text is meant to be right aligned
                        sf.Alignment = StringAlignment.Far
                        itemLoc.X = itemLoc.X - 15  'pad the right.. looks nicer
                    ElseIf e.Header.TextAlign = HorizontalAlignment.Left Then
                        sf.Alignment = StringAlignment.Near
                    End If

                    sf.LineAlignment = StringAlignment.Near
                    sf.Trimming = StringTrimming.EllipsisCharacter
                    sf.FormatFlags = StringFormatFlags.NoWrap
                    ' The rectangle starts at the shifted X but keeps the full sub-item width.
                    ' Text that does not fit is cut with an ellipsis on a single line, 2 pixels
                    ' below the cell top.
                    e.Graphics.DrawString(itemText, e.SubItem.Font, brush, New Rectangle(itemLoc.X, e.SubItem.Bounds.Location.Y + 2, e.SubItem.Bounds.Width, e.SubItem.Bounds.Height), sf)
                End Using
            End Using
        End If

        Dim subItemBorderColor As Color = ColorTranslator.FromHtml("#F0F0F0")
        ' Left and top widths are 0 and right and bottom widths are 1, so only the right and
        ' bottom edges are drawn. This gives each cell a light grid line without doubling lines
        ' between neighbors.
        ControlPaint.DrawBorder(e.Graphics, e.Bounds, subItemBorderColor, 0, ButtonBorderStyle.Solid, subItemBorderColor, 0, ButtonBorderStyle.Solid, subItemBorderColor, 1, ButtonBorderStyle.Solid, subItemBorderColor, 1, ButtonBorderStyle.Solid)

        MyBase.OnDrawSubItem(e)
    End Sub

    Protected Overrides Sub OnDrawColumnHeader(e As DrawListViewColumnHeaderEventArgs)
        ' Zero-size headers, such as collapsed columns, are skipped entirely, so they also do not
        ' update the shared header height.
        If e.Bounds.Width <= 0 Or e.Bounds.Height <= 0 Then
            Exit Sub
        End If

        MovieListColumnHeaderHeight = e.Bounds.Height
        ' The text rectangle is 5 pixels narrower than the header, so right-aligned or long text
        ' stays off the border drawn on the header's right edge.
        Dim drawRect As Rectangle = New Rectangle(e.Bounds.X, e.Bounds.Y, e.Bounds.Width - 5, e.Bounds.Height)
        Using backBrush As New SolidBrush(ColorTranslator.FromHtml("#F2F2F2"))
            e.Graphics.FillRectangle(backBrush, e.Bounds)
        End Using

        Dim borderColor = ColorTranslator.FromHtml("#D5D5D5")
        ControlPaint.DrawBorder(e.Graphics, e.Bounds, borderColor, 0, ButtonBorderStyle.Solid, borderColor, 0, ButtonBorderStyle.Solid, borderColor, 1, ButtonBorderStyle.Solid, borderColor, 1, ButtonBorderStyle.Solid)
        ' A fixed 8-point Arial is used for every header, independent of the control's Font.
        Using headerFont As New Font("Arial", 8, FontStyle.Regular)
            Using sf As New StringFormat()
                Dim HeaderText As String = e.Header.Text

                If e.Header.TextAlign = HorizontalAlignment.Center Then
                    'text is meant to be centered
                    sf.Alignment = StringAlignment.Center
                ElseIf e.Header.TextAlign = HorizontalAlignment.Right Then
                    'text is meant to be right aligned
                    sf.Alignment = StringAlignment.Far
                    ' A trailing space keeps right-aligned header text off the right edge. A
                    ' leading space does the same for left-aligned text.
                    HeaderText = HeaderText & " "   'pad the right.. looks nicer
                ElseIf e.Header.TextAlign = HorizontalAlignment.Left Then
                    sf.Alignment = StringAlignment.Near
                    HeaderText = " " & HeaderText   'pad the left
                End If

                sf.LineAlignment = StringAlignment.Center

                Using brush As New SolidBrush(Color.Black)
                    e.Graphics.DrawString(HeaderText, headerFont, brush, drawRect, sf)
                End Using
            End Using
        End Using

        MyBase.OnDrawColumnHeader(e)
    End Sub

    Protected Overrides Sub OnItemMouseHover(e As ListViewItemMouseHoverEventArgs)
        ' The tooltip is offered only when checkboxes are on, tooltip text is set, and the pointer
        ' lies within the recorded checkbox area.
        If Me.CheckBoxes AndAlso _CheckboxTooltip.Length > 0 AndAlso isHoveringOverCheckbox() Then
            doGlobalShowEZFPTooltip(frmSettings, _CheckboxTooltip, False, 1, True, 0, Nothing)
        End If

        MyBase.OnItemMouseHover(e)
    End Sub

    Protected Overrides Sub OnMouseEnter(e As EventArgs)
        IsMouseOver = True

        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(e As System.EventArgs)
        ' Leaving the control hides any checkbox tooltip still on screen.
        IsMouseOver = False
        hideTooltip()

        MyBase.OnMouseLeave(e)
    End Sub

    ''' <summary>
    ''' Hit-tests the current cursor position and returns the sub-item's index within its row, or -1
    ''' when no item is under the cursor.
    ''' </summary>
    Private Function GetSubItemIndexAt() As Integer
        Dim pos As Point = Me.PointToClient(Control.MousePosition)
        Dim info As ListViewHitTestInfo = Me.HitTest(pos)
        If info.Item IsNot Nothing Then
            Return info.Item.SubItems.IndexOf(info.SubItem)
        Else
            Return -1
        End If
    End Function

    Private Sub hideTooltip()
        ' The tooltip form is hidden only when the conditions for showing it held and it is
        ' currently visible.
        If Me.CheckBoxes AndAlso _CheckboxTooltip.Length > 0 AndAlso frmEZFPTooltip.Visible Then
            doGlobalHideEZFPTooltip()
        End If
    End Sub

    Private Function isHoveringOverCheckbox() As Boolean
        Dim ret As Boolean = False
        Dim pos As Point = Me.PointToClient(Control.MousePosition)

        ' Only the X range is checked. For example, with checkboxPositionX at 42 and a 16-pixel
        ' icon, X values from 42 through 58 inclusive count as over the checkbox, at any height
        ' within the checkbox column.
        If GetSubItemIndexAt() = _CheckboxIdx AndAlso pos.X >= checkboxPositionX And pos.X <= checkboxPositionX + _IconSize Then
            ret = True
        End If

        Return ret
    End Function

End Class

Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' Picture box of the picture viewer (frmMaxPic.ZoomPictureBox1): draws Image at ImagePosition
''' scaled by ZoomFactor, zooms with the mouse wheel and pans by dragging. A new Image is fitted
''' into the control and centered.
''' </summary>
Public Class ZoomPictureBox
    Inherits PictureBox

    ''' <summary>
    ''' The point a change of ZoomFactor keeps in place: the mouse, or customZoomPoint (the
    ''' slideshow's pan and zoom).
    ''' </summary>
    Public Enum ZoomType
        MousePosition
        CustomPosition
    End Enum

    Private _image As Image
    Private _zoomFactor As Double = 1.0
    Private _imagePosition As Point = Point.Empty
    Private _dragStart As Point
    Private _dragging As Boolean = False

    Public EnableMouseDragging As Boolean = True
    Public EnableMouseWheelZooming As Boolean = True
    Public MaximumZoomFactor As Double = 64.0
    Public MinimumImageWidth As Integer = 10
    Public MinimumImageHeight As Integer = 10
    ''' <summary>
    ''' One wheel notch (Delta 120) changes the zoom by 120 / MouseWheelDivisor of itself.
    ''' </summary>
    Public MouseWheelDivisor As Integer = 4000
    Public ZoomMode As ZoomType = ZoomType.MousePosition
    ''' <summary>
    ''' Control coordinates of the point kept in place when ZoomMode is CustomPosition.
    ''' </summary>
    Public customZoomPoint As Point = Point.Empty
    ''' <summary>
    ''' While True the control leaves its surface as it is when asked to repaint.
    ''' </summary>
    Public bypassPaint As Boolean = False

    Public Sub New()
        MyBase.New()
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.Selectable, True)
    End Sub

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Image() As Image
        Get
            Return _image
        End Get
        Set(value As Image)
            _image = value
            If Not IsNothing(_image) AndAlso _image.Width > 0 AndAlso _image.Height > 0 AndAlso Me.Width > 0 AndAlso Me.Height > 0 Then
                _zoomFactor = Math.Min(Me.Width / _image.Width, Me.Height / _image.Height)
                _imagePosition = New Point(CInt((Me.Width - _image.Width * _zoomFactor) / 2), CInt((Me.Height - _image.Height * _zoomFactor) / 2))
            End If
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Scale of the image on screen (1 = one image pixel per screen pixel). Values at or below 0
    ''' are ignored; the image never grows past MaximumZoomFactor nor shrinks below the minimum
    ''' image size.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ZoomFactor() As Double
        Get
            Return _zoomFactor
        End Get
        Set(value As Double)
            If value <= 0 Then Exit Property
            If value > MaximumZoomFactor Then value = MaximumZoomFactor
            If Not IsNothing(_image) Then
                If _image.Width * value < MinimumImageWidth Then value = MinimumImageWidth / _image.Width
                If _image.Height * value < MinimumImageHeight Then value = MinimumImageHeight / _image.Height
                Dim p As Point = getZoomPoint()
                ' The image pixel under the zoom point stays under it.
                Dim ix As Double = (p.X - _imagePosition.X) / _zoomFactor
                Dim iy As Double = (p.Y - _imagePosition.Y) / _zoomFactor
                _imagePosition = New Point(CInt(p.X - ix * value), CInt(p.Y - iy * value))
            End If
            _zoomFactor = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Top left corner of the drawn image in control coordinates.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ImagePosition() As Point
        Get
            Return _imagePosition
        End Get
        Set(value As Point)
            _imagePosition = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Where the image is drawn in control coordinates.
    ''' </summary>
    Public ReadOnly Property ImageBounds() As Rectangle
        Get
            If IsNothing(_image) Then Return New Rectangle(_imagePosition, Size.Empty)
            Return New Rectangle(_imagePosition.X, _imagePosition.Y, CInt(_image.Width * _zoomFactor), CInt(_image.Height * _zoomFactor))
        End Get
    End Property

    Private Function getZoomPoint() As Point
        Select Case ZoomMode
            Case ZoomType.CustomPosition
                Return customZoomPoint
            Case Else
                Dim p As Point = Me.PointToClient(Control.MousePosition)
                If Not Me.ClientRectangle.Contains(p) Then p = New Point(CInt(Me.Width / 2), CInt(Me.Height / 2))
                Return p
        End Select
    End Function

    Protected Overrides Sub OnPaint(pe As PaintEventArgs)
        If bypassPaint Then Exit Sub
        If Not IsNothing(_image) AndAlso _zoomFactor > 0 Then
            Try
                pe.Graphics.InterpolationMode = If(_zoomFactor < 1, InterpolationMode.HighQualityBicubic, InterpolationMode.NearestNeighbor)
                pe.Graphics.PixelOffsetMode = PixelOffsetMode.Half
                pe.Graphics.DrawImage(_image, ImageBounds)
            Catch ex As Exception
                ' The image was disposed while a repaint was pending.
            End Try
        End If
        MyBase.OnPaint(pe)
    End Sub

    Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
        If EnableMouseWheelZooming AndAlso Not IsNothing(_image) AndAlso MouseWheelDivisor > 0 Then
            ZoomFactor = _zoomFactor + _zoomFactor * e.Delta / MouseWheelDivisor
        End If
        MyBase.OnMouseWheel(e)
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        If e.Button = MouseButtons.Left AndAlso EnableMouseDragging Then
            _dragStart = e.Location
            _dragging = True
        End If
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        If _dragging AndAlso EnableMouseDragging AndAlso e.Button = MouseButtons.Left Then
            _imagePosition = New Point(_imagePosition.X + e.X - _dragStart.X, _imagePosition.Y + e.Y - _dragStart.Y)
            _dragStart = e.Location
            Me.Invalidate()
        End If
        MyBase.OnMouseMove(e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        _dragging = False
        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnMouseEnter(e As EventArgs)
        ' The wheel reaches the control only while it has the focus.
        If Not Me.Focused AndAlso Me.CanFocus Then Me.Focus()
        MyBase.OnMouseEnter(e)
    End Sub

End Class

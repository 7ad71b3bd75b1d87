''' <summary>
''' Shows a short growing play or pause icon over the video area of frmEmbeddedWMP as a topmost,
''' semi-transparent owned form. ShowPlayPauseOverlay measures the target area into myBounds and
''' starts bgwShowOverlay. The worker steps the icon size upward, sending form bounds (progress 1)
''' and a resized bitmap (progress 2) to the UI thread for each step. On completion the form is
''' cleared and hidden, and frmEmbeddedWMP.AlwaysBypassOverlay is set to whether the animation ran
''' past three seconds.
''' </summary>
Public Class frmPlayPauseOverlay

    ''' <summary>
    ''' Screen-space area of the video panel. It is written by ShowPlayPauseOverlay before the
    ''' worker starts and read by the worker afterwards.
    ''' </summary>
    Private myBounds As Rectangle = New Rectangle
    Private myBoundsOffset As Rectangle = New Rectangle
    ''' <summary>
    ''' The number of animation steps and the final icon edge in pixels; overlayPause is the sleep
    ''' in milliseconds between steps.
    ''' </summary>
    Private overlaySize As Integer = 32 ' inital default size
    Private overlayPause As Integer = 8 ' inital default pause

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frmPlayPauseOverlay_Click(sender As Object, e As EventArgs) Handles Me.Click
        Me.Visible = False
    End Sub

    Public Sub ShowPlayPauseOverlay(isPlay As Boolean)
        Try
            ' A second request while an animation is still running is dropped rather than queued.
            If bgwShowOverlay.IsBusy = False Then
                ' get sizes
                If frmEmbeddedWMP.Width * frmEmbeddedWMP.Height > CInt(Screen.FromHandle(frmEmbeddedWMP.Handle).Bounds.Width * Screen.FromHandle(frmEmbeddedWMP.Handle).Bounds.Height / 2) Then
                    overlaySize = 48
                    overlayPause = 5
                Else
                    overlaySize = 32
                    overlayPause = 8
                End If
                ' Panel2 origin converted to screen coordinates, since the overlay is a separate
                ' top-level form.
                Dim _myUpperLeft As Point = frmEmbeddedWMP.PlayerSplitContainer.Panel2.PointToScreen(New Point(0, 0))

                If frmEmbeddedWMP.AmIMaximized Or frmEmbeddedWMP.chkPlayerAutoHideControls.Checked Then
                    If frmEmbeddedWMP.pnlTopButtons.Visible Then
                        _myUpperLeft.Y += frmEmbeddedWMP.pnlTopButtons.Height
                    End If
                End If
                With myBounds
                    .X = _myUpperLeft.X
                    .Y = _myUpperLeft.Y
                    .Width = frmEmbeddedWMP.PlayerSplitContainer.Panel2.Width
                    ' In maximized or auto-hide mode, the top buttons and bottom controls lie over
                    ' the panel, so their heights are removed from the usable area.
                    If frmEmbeddedWMP.AmIMaximized Or frmEmbeddedWMP.chkPlayerAutoHideControls.Checked Then
                        ' use entire area
                        .Height = frmEmbeddedWMP.PlayerSplitContainer.Panel2.Height - frmEmbeddedWMP.pnlBottomControls.Height - If(frmEmbeddedWMP.pnlTopButtons.Visible, frmEmbeddedWMP.pnlTopButtons.Height, 0)
                    Else
                        ' just the video part
                        .Height = frmEmbeddedWMP.PlayerSplitContainer.Panel2.Height
                    End If
                End With

                ' Each progress-1 step lowers opacity by 0.01 from here; 32 steps end at 0.48 and
                ' 48 steps at 0.32.
                Me.Opacity = 0.8
                Me.Owner = frmEmbeddedWMP
                Me.Refresh()
                Me.BackgroundImageLayout = ImageLayout.Center
                Me.TopMost = True
                bgwShowOverlay.RunWorkerAsync(If(isPlay, My.Resources.overlay_play, My.Resources.overlay_pause))
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The ByRef parameters shadow the fields of the same names. Called from DoWork with those
    ''' fields, it overwrites the field myBoundsOffset. Example: a region 800x600 with an overlay of
    ''' 65x33 gives an offset of X+368 (CInt rounds 367.5 to even) and Y+284.
    ''' </summary>
    Private Sub CalcPlayPauseBounds(ByRef myBounds As Rectangle, ByRef myBoundsOffset As Rectangle, overlayWidth As Integer, overlayHeight As Integer)
        myBoundsOffset = myBounds
        myBoundsOffset.X = myBounds.X + CInt((myBounds.Width - overlayWidth) / 2)
        myBoundsOffset.Y = myBounds.Y + CInt((myBounds.Height - overlayHeight) / 2)
        myBoundsOffset.Width = overlayWidth
        myBoundsOffset.Height = overlayHeight
    End Sub

    Private Sub bgwShowOverlay_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwShowOverlay.DoWork
        Dim myBitMap As Bitmap = CType(e.Argument, Bitmap)
        Dim startTime As Date
        Dim didTooLong As Boolean = False
        startTime = Now
        For i As Integer = 1 To overlaySize
            ' set bounds
            CalcPlayPauseBounds(myBounds, myBoundsOffset, (overlaySize * 2) + i, overlaySize + i)
            ' migrate to UI does work (assume this is fine)
            bgwShowOverlay.ReportProgress(1, myBoundsOffset)

            ' The icon is drawn i by i pixels, growing one pixel per step up to overlaySize.
            Using myResized As New Bitmap(i, i)
                Using myGraphic As Graphics = Graphics.FromImage(myResized)
                    myGraphic.CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.HighQuality
                    myGraphic.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
                    myGraphic.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                    myGraphic.DrawImage(myBitMap, New Rectangle(0, 0, i, i), New Rectangle(0, 0, myBitMap.Width, myBitMap.Height), GraphicsUnit.Pixel)
                    ' A clone is sent because myResized is disposed when this Using ends. The UI
                    ' handler takes ownership of the clone and disposes the previous image.
                    bgwShowOverlay.ReportProgress(2, myResized.Clone())
                    Sleep(overlayPause)
                End Using
            End Using
            ' If the steps run past three seconds, the loop stops early and the result records it.
            If Now.Subtract(startTime).TotalSeconds > 3 Then
                ' taking to long
                didTooLong = True
                Exit For
            End If
        Next
        e.Result = didTooLong

    End Sub

    Private Sub bgwShowOverlay_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwShowOverlay.ProgressChanged
        Select e.ProgressPercentage
            Case 1
                ' UserState holds a boxed copy of the Rectangle, so later changes to the field do
                ' not affect it.
                Me.Bounds = CType(e.UserState, Rectangle)
                If Me.Opacity > 0 Then
                    Me.Opacity -= 0.01
                End If
            Case 2
                Dim oldImage As Image = Me.BackgroundImage
                Me.BackgroundImage = CType(e.UserState, Image)
                If oldImage IsNot Nothing Then oldImage.Dispose()
                If Not Me.Visible Then
                    Me.Visible = True
                    Me.BringToFront()
                End If
                Me.Refresh()
        End Select
    End Sub

    Private Sub bgwShowOverlay_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwShowOverlay.RunWorkerCompleted
        ' done with overlay - determine if we needed to overlay for too long, so stop because it will not display and slow down processing
        Try
            ' A blank transparent bitmap replaces the last icon frame, so the form's next showing
            ' does not start with an old frame.
            Using myResized As New Bitmap(overlaySize, overlaySize)
                Using myGraphic As Graphics = Graphics.FromImage(myResized)
                    myGraphic.CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.HighQuality
                    myGraphic.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
                    myGraphic.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                    myGraphic.Clear(Color.Transparent)
                    Dim oldImage As Image = Me.BackgroundImage
                    Me.BackgroundImage = CType(myResized.Clone(), Image)
                    If oldImage IsNot Nothing Then oldImage.Dispose()
                    Me.Refresh()
                End Using
            End Using
        Catch ex As Exception

        End Try
        ' e.Result is True only when the three-second limit was hit.
        frmEmbeddedWMP.AlwaysBypassOverlay = CBool(e.Result)

        Me.Visible = False

    End Sub

End Class

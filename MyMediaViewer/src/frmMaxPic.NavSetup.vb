' Part of a full-screen picture viewer form that holds its navigation and display state, turns on
' double buffering, places the control panels and previous/next arrows against the current
' screen's edges, stops animated GIF playback, and maps an image-space rectangle into zoomed
' control coordinates. setupMaxNav does its layout from the bounds of whichever screen holds the
' form, then calls doHideMaxControls(False).
Imports System.Threading
Partial Public Class frmMaxPic
    Inherits EZFPExtendedForm

    Public animating As Boolean = False
    Public currentMAXID As Integer = -1
    Public currentIMG As String = ""
    Public currentIMGFolder As String = ""
    Dim rotateimgdir As Integer = 0


    Dim totalimgs As Integer = 0

    Public isAnimatedGifImage As Boolean = False
    Dim isThumbSheetOnly As Boolean = False
    Dim isZoomOnly As Boolean = False
    Public bRefreshImagesInDisplay As Boolean = False
    Dim showingOverlayImageDetails As Boolean = False

    Dim cropImage As Boolean = False
    Dim slideshowPopUp As Boolean = False

    Dim imgSelectorCol As Collection = New Collection
    Dim angRotate As Integer = 0
    Dim showingOverlayMsg As Integer = 0
    Dim bypassShowNav As Boolean = False
    Public Sub New()
        InitializeComponent()
        ' Painting only in WM_PAINT into a back buffer reduces flicker, and ResizeRedraw repaints
        ' the whole form on resize.
        Me.SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        SetDoubleBuffered(ZoomPictureBox1)

    End Sub

    Private Sub frmMaxPic_Click(sender As Object, e As System.EventArgs) Handles Me.Click

        unloadme()
    End Sub

    Public Sub setupMaxNav()

        pnlControls.Top = 0
        pnlControls.Left = Screen.FromControl(Me).Bounds.Width - pnlControls.Width


        pnlMousewheel.Top = pnlControls.Bottom
        pnlMousewheel.Left = Screen.FromControl(Me).Bounds.Width - pnlMousewheel.Width


        picPreviousImg.Left = 0
        ' Centres the arrow vertically, e.g. screen height 1080 and arrow height 80 give Top 500;
        ' an odd difference gives a fractional result that is rounded when stored.
        picPreviousImg.Top = (Screen.FromControl(Me).Bounds.Height - picPreviousImg.Height) / 2

        picNextImg.Left = Screen.FromControl(Me).Bounds.Width - picNextImg.Width
        picNextImg.Top = (Screen.FromControl(Me).Bounds.Height - picNextImg.Height) / 2


        doHideMaxControls(False)

    End Sub

    Private Sub disableAnimatedGif()
        Try
            If Not IsNothing(animatedGIFImage) Then
                animatedGIFImage.Dispose()
                animatedGIFImage = Nothing


            End If
            ' The timer is disabled and its Tag cleared even when no GIF image is held.
            tmrAnimatedGif.Enabled = False
            tmrAnimatedGif.Tag = ""
        Catch ex As Exception

        End Try

    End Sub


    Public Sub calcMaxImageCurrentRect()

        ' Scales by ZoomFactor, then offsets by the displayed image origin, e.g. X 100, zoom 1.5
        ' and ImageBounds.X 20 give 170, and width 200 gives 300.
        maxImage_CurrentRect = New Rectangle(
            maxImage_OriginalRect.X * ZoomPictureBox1.ZoomFactor + ZoomPictureBox1.ImageBounds.X,
            maxImage_OriginalRect.Y * ZoomPictureBox1.ZoomFactor + ZoomPictureBox1.ImageBounds.Y,
            maxImage_OriginalRect.Width * ZoomPictureBox1.ZoomFactor,
            maxImage_OriginalRect.Height * ZoomPictureBox1.ZoomFactor)
    End Sub

End Class

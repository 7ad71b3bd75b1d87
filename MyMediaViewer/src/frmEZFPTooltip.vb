''' <summary>
''' The program's own tooltip: one borderless window reused by every control with a custom
''' tooltip (doGlobalShowEZFPTooltip places it and sets the fields below, doGlobalHideEZFPTooltip
''' closes it).
''' </summary>
Public Class frmEZFPTooltip
    ''' <summary>The form of the control that asked for the tip; the tip goes when it closes or hides.</summary>
    Public myButtonForm As Form
    ''' <summary>Shown until hidden by the caller, with no countdown.</summary>
    Public alwayson As Boolean = False
    ''' <summary>Seconds the tip stays up once shown with the countdown on.</summary>
    Public secondsToShow As Integer = 4

    Private secondsLeft As Integer = 0
    Private autoHide As Boolean = False

    ''' <summary>Label text padding inside the window, in pixels.</summary>
    Private Const TIP_PADDING As Integer = 6
    ''' <summary>Longer texts wrap at this width.</summary>
    Private Const TIP_MAX_WIDTH As Integer = 400

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>The tip never takes the focus from the window it describes.</summary>
    Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Shows the tip where the caller placed it. With startHideTimer it closes after secondsToShow
    ''' seconds; without it (always on) it stays until hideTooltip.
    ''' </summary>
    Public Sub doShowMyTip(ByVal startHideTimer As Boolean)
        Timer2.Enabled = False
        If Label1.Text.Trim.Length = 0 Then Exit Sub
        ' The control's window may have gone while the show was delayed.
        If Not IsNothing(myButtonForm) AndAlso (myButtonForm.IsDisposed OrElse Not myButtonForm.Visible) Then Exit Sub

        Try
            Me.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor)
            Label1.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrSelected)
        Catch ex As Exception
        End Try
        sizeToLabel()

        autoHide = startHideTimer AndAlso Not alwayson
        secondsLeft = If(secondsToShow > 0, secondsToShow, 4)

        If Not Me.Visible Then Me.Show()
        Me.BringToFront()
        Me.Refresh()
        ' Timer1 also runs for an always-on tip, to drop it when its window goes.
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Called when the mouse leaves a control: cancels a tip still waiting to show and closes one
    ''' that is showing.
    ''' </summary>
    Public Sub hideTooltip()
        Timer2.Enabled = False
        Timer1.Enabled = False
        Try
            If Me.Visible Then Me.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>The window is the label's size plus the padding; long texts wrap at TIP_MAX_WIDTH.</summary>
    Private Sub sizeToLabel()
        Label1.MaximumSize = New Size(TIP_MAX_WIDTH, 0)
        Dim sz As Size = Label1.GetPreferredSize(New Size(TIP_MAX_WIDTH, 0))
        If sz.Width > TIP_MAX_WIDTH Then sz.Width = TIP_MAX_WIDTH
        Label1.Location = New Point(TIP_PADDING, TIP_PADDING)
        Me.ClientSize = New Size(sz.Width + TIP_PADDING * 2, sz.Height + TIP_PADDING * 2)
    End Sub

    Private Sub Label1_TextChanged(sender As Object, e As EventArgs) Handles Label1.TextChanged
        ' The caller reads Width and Height to place the tip before it is shown.
        sizeToLabel()
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        ' The hover delay is over.
        doShowMyTip(True)
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If Not IsNothing(myButtonForm) AndAlso (myButtonForm.IsDisposed OrElse Not myButtonForm.Visible OrElse myButtonForm.WindowState = FormWindowState.Minimized) Then
            hideTooltip()
            Exit Sub
        End If
        If autoHide Then
            secondsLeft -= 1
            If secondsLeft <= 0 Then hideTooltip()
        End If
    End Sub

    Private Sub frmEZFPTooltip_MouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter, Label1.MouseEnter
        ' A tip under the cursor would hide what it points at.
        If Not alwayson Then hideTooltip()
    End Sub

    Private Sub frmEZFPTooltip_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Try
            Using p As New Pen(ColorTranslator.FromHtml("#" & g_programColors.cThumbnailBorderColor))
                e.Graphics.DrawRectangle(p, 0, 0, Me.ClientSize.Width - 1, Me.ClientSize.Height - 1)
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmEZFPTooltip_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Timer1.Enabled = False
        Timer2.Enabled = False
        myButtonForm = Nothing
    End Sub
End Class

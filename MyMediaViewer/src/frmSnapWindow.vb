''' <summary>
''' Shows a translucent overlay that previews where an owner form will be snapped, then animates it
''' into place. doSnapWindow must run first: it records the owner, works out the target rectangle
''' from cmd (1 left half, 2 whole working area, 3 right half), stores the snap parameters under the
''' owner's handle and calls Show, which raises Load. Load parks the overlay off-screen, lifts the
''' owner above it and starts a 200 ms timer. Its single tick grows the overlay from the owner's
''' bounds to the target. Moving the mouse over the overlay, or calling doUnSnapWindow, clears the
''' snap and restores the owner's TopMost.
''' </summary>
Public Class frmSnapWindow
    Inherits EZFPExtendedForm

    Private drawSnap As Boolean
    ''' <summary>
    ''' Owner's TopMost value before Load forced it on, restored by doUnSnapWindow.
    ''' </summary>
    Private myOwnerTopMost As Boolean
    Private myFormOwner As Form
    ''' <summary>
    ''' Start time of the current tick's animation, used for the 0.4 s cutoff.
    ''' </summary>
    Private snapTimer As Date
    Public mySnapPoint As Point

    Private Sub frmSnapWindow_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        drawSnap = False
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        ' Any exception from setting Opacity is ignored, so loading continues with an opaque
        ' overlay.
        Try
            Me.Opacity = 0.3
        Catch ex As Exception

        End Try

        ' Starts as a 1x1 window off-screen, so nothing shows until the timer tick sizes it.
        Me.Width = 1
        Me.Height = 1
        Me.Left = -500
        Me.Top = -500

        ' Toggling TopMost raises the overlay in the z-order without leaving it permanently
        ' topmost.
        Me.TopMost = True
        Me.BringToFront()
        Me.TopMost = False

        DoEvents(False)

        Timer1.Interval = 200
        Timer1.Enabled = True
        ' The owner is made topmost so it stays above the overlay while the preview is drawn; its
        ' old value is kept for restoring.
        myOwnerTopMost = myFormOwner.TopMost
        myFormOwner.TopMost = True
        myFormOwner.BringToFront()
    End Sub

    Private Sub frmSnapWindow_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        doUnSnapWindow()
    End Sub
    ''' <summary>
    ''' Setting snapkey to 0 matches none of the cases doSnapWindow handles, which marks the owner
    ''' as unsnapped in its stored parameters.
    ''' </summary>
    Public Sub doUnSnapWindow()
        Dim snapObj As ezfpWindowSnapParams = doGetWindowSnapObj(myFormOwner.Handle)
        snapObj.snapkey = 0
        Call doSetWindowSnapObj(myFormOwner.Handle, snapObj)
        If Me.Visible Then Me.Close()
        myFormOwner.TopMost = myOwnerTopMost
    End Sub

    Public Sub doSnapWindow(cmd As Integer, ByRef frm As Form)
        myFormOwner = frm
        mySnapPoint = Cursor.Position
        Dim snapObj As ezfpWindowSnapParams = doGetWindowSnapObj(frm.Handle)
        ' The 10 px padding is applied on every side. For a 1920x1040 working area at (0,0), case
        ' 1 gives (10,10,940,1020), case 3 gives (970,10,940,1020) and case 2 gives
        ' (10,10,1900,1020).
        Dim tmpPadding As Integer = 10
        Dim tmpPaddingAll As Integer = tmpPadding * 2

        snapObj.snapkey = cmd
        ' Any cmd other than 1, 2 or 3 leaves snapRect as it was returned by doGetWindowSnapObj.
        Select Case snapObj.snapkey

            Case 1  'Left
                snapObj.snapRect = New Rectangle(Screen.FromControl(Me.myFormOwner).WorkingArea.Left + tmpPadding, _
                                                 Screen.FromControl(Me.myFormOwner).WorkingArea.Top + tmpPadding, _
                                                 CInt(Screen.FromControl(Me.myFormOwner).WorkingArea.Width / 2) - tmpPaddingAll, _
                                                 Screen.FromControl(Me.myFormOwner).WorkingArea.Height - tmpPaddingAll)

            Case 2  'Center
                snapObj.snapRect = New Rectangle(Screen.FromControl(Me.myFormOwner).WorkingArea.Left + tmpPadding, _
                                                 Screen.FromControl(Me.myFormOwner).WorkingArea.Top + tmpPadding, _
                                                 Screen.FromControl(Me.myFormOwner).WorkingArea.Width - tmpPaddingAll, _
                                                 Screen.FromControl(Me.myFormOwner).WorkingArea.Height - tmpPaddingAll)

            Case 3  'right
                snapObj.snapRect = New Rectangle(Screen.FromControl(Me.myFormOwner).WorkingArea.Left + CInt(Screen.FromControl(Me.myFormOwner).WorkingArea.Width / 2) + tmpPadding, _
                                                 Screen.FromControl(Me.myFormOwner).WorkingArea.Top + tmpPadding, _
                                                 CInt(Screen.FromControl(Me.myFormOwner).WorkingArea.Width / 2) - tmpPaddingAll, _
                                                 Screen.FromControl(Me.myFormOwner).WorkingArea.Height - tmpPaddingAll)

        End Select

        ' The owner's current bounds are the starting rectangle for the timer's animation.
        snapObj.initRect = myFormOwner.Bounds
        Call doSetWindowSnapObj(frm.Handle, snapObj)
        MyBase.Show()
    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        drawSnap = True
        snapTimer = Now

        Dim snapObj As ezfpWindowSnapParams = doGetWindowSnapObj(myFormOwner.Handle)


        ' EZFP_FAST_SNAP is shared state. Once one animation runs too slowly, later snaps jump
        ' straight to the target.
        If Not EZFP_FAST_SNAP Then
            Dim steps As Integer = 5
            ' Each edge moves in five equal steps. For initRect.X 500 and snapRect.X 10, the step
            ' is CInt(490/5)=98, giving 402, 304, 206, 108, 10. Rounding can leave the last step
            ' slightly off target, which the assignment after the loop corrects.
            For i As Integer = 1 To steps
                If snapObj.snapRect.X < snapObj.initRect.X Then
                    snapObj.drawRect.X = snapObj.initRect.X - (CInt((snapObj.initRect.X - snapObj.snapRect.X) / steps) * i)
                Else
                    snapObj.drawRect.X = snapObj.initRect.X + (CInt((snapObj.snapRect.X - snapObj.initRect.X) / steps) * i)
                End If

                If snapObj.snapRect.Y < snapObj.initRect.Y Then
                    snapObj.drawRect.Y = snapObj.initRect.Y - (CInt((snapObj.initRect.Y - snapObj.snapRect.Y) / steps) * i)
                Else
                    snapObj.drawRect.Y = snapObj.initRect.Y + (CInt((snapObj.snapRect.Y - snapObj.initRect.Y) / steps) * i)
                End If

                If snapObj.snapRect.Width < snapObj.initRect.Width Then
                    snapObj.drawRect.Width = snapObj.initRect.Width - (CInt((snapObj.initRect.Width - snapObj.snapRect.Width) / steps) * i)
                Else
                    snapObj.drawRect.Width = snapObj.initRect.Width + (CInt((snapObj.snapRect.Width - snapObj.initRect.Width) / steps) * i)
                End If

                If snapObj.snapRect.Height < snapObj.initRect.Height Then
                    snapObj.drawRect.Height = snapObj.initRect.Height - (CInt((snapObj.initRect.Height - snapObj.snapRect.Height) / steps) * i)
                Else
                    snapObj.drawRect.Height = snapObj.initRect.Height + (CInt((snapObj.snapRect.Height - snapObj.initRect.Height) / steps) * i)
                End If

                ' Each intermediate drawRect is also stored under the owner's handle, so the
                ' shared parameters follow the animation.
                Call doSetWindowSnapObj(myFormOwner.Handle, snapObj)
                Me.SetBounds(snapObj.drawRect.X, snapObj.drawRect.Y, snapObj.drawRect.Width, snapObj.drawRect.Height)
                Me.Refresh()

                ' If the steps take longer than 0.4 s from the start of this tick, the flag is set
                ' and the rest of the animation is skipped.
                If Now.Subtract(snapTimer).TotalSeconds > 0.4 Then
                    EZFP_FAST_SNAP = True
                    Exit For
                End If
            Next
        End If

        ' The overlay always ends exactly on snapRect, whether the loop ran, stopped early or was
        ' skipped.
        snapObj.drawRect = snapObj.snapRect
        Me.SetBounds(snapObj.drawRect.X, snapObj.drawRect.Y, snapObj.drawRect.Width, snapObj.drawRect.Height)
        Me.Refresh()

        Call doSetWindowSnapObj(myFormOwner.Handle, snapObj)
        ' Disabling the timer makes the tick run once per Load.
        Timer1.Enabled = False
    End Sub

End Class

''' <summary>
''' Collects a 25-character registration key typed or pasted into five 5-character boxes, enables
''' validation only when every box is full, and passes the joined key to TprAEXzDAUFyepckUzvQlnKPr.
''' When isNag is set before loading, the form shows a trial-expired message and Timer1 counts down,
''' holding Close disabled and cancelling any close attempt until the count reaches nagcnt. The
''' registered indicator shows the check image as is, or a gray recolored copy when unregistered.
''' </summary>
Public Class frmRegistration
    Public isNag As Boolean = False
    ''' <summary>
    ''' Number of Timer1 ticks before Close is enabled: with 10, the button reads "Close (10)" at
    ''' load, "Close (9)" after the first tick, and plain "Close" on the tenth.
    ''' </summary>
    Private nagcnt As Integer = 10

    Private Sub txtRegKey1_TextChanged(sender As Object, e As EventArgs) Handles txtRegKey1.TextChanged
        ' Moving focus once a box holds five characters lets the user type the key straight
        ' through without tabbing.
        If txtRegKey1.TextLength = 5 Then
            txtRegKey2.Focus()
        End If
        checkRegKey()
    End Sub

    Private Sub txtRegKey2_TextChanged(sender As Object, e As EventArgs) Handles txtRegKey2.TextChanged
        If txtRegKey2.TextLength = 5 Then
            txtRegKey3.Focus()
        End If
        checkRegKey()
    End Sub

    Private Sub txtRegKey3_TextChanged(sender As Object, e As EventArgs) Handles txtRegKey3.TextChanged
        If txtRegKey3.TextLength = 5 Then
            txtRegKey4.Focus()
        End If
        checkRegKey()
    End Sub

    Private Sub txtRegKey4_TextChanged(sender As Object, e As EventArgs) Handles txtRegKey4.TextChanged
        If txtRegKey4.TextLength = 5 Then
            txtRegKey5.Focus()
        End If
        checkRegKey()
    End Sub

    Private Sub txtRegKey5_TextChanged(sender As Object, e As EventArgs) Handles txtRegKey5.TextChanged
        checkRegKey()
    End Sub

    Private Sub checkRegKey()
        ' Validation stays disabled unless all five boxes are exactly five characters long; this
        ' runs on every edit, so clearing any box disables it again.
        If txtRegKey1.TextLength = 5 And txtRegKey2.TextLength = 5 And txtRegKey3.TextLength = 5 And txtRegKey4.TextLength = 5 And txtRegKey5.TextLength = 5 Then
            cbValidateRegKey.Enabled = True
        Else
            cbValidateRegKey.Enabled = False
        End If
    End Sub

    Private Sub linkLanbeTia_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkLanbeTia.LinkClicked
        doShowEZFPBuyWebpage()
    End Sub

    Private Sub frmRegistration_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If isNag = True Then
            ' While nagging, closing is cancelled and the form is handed to doFadeOutForm instead.
            e.Cancel = True
            doFadeOutForm(Me, False)
        End If
    End Sub

    Private Sub frmRegistration_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        If isNag = True Then
            Label1.Text = "Trial Period Expired. Please Register."
            cbClose.Enabled = False

            Timer1.Enabled = True

            cbClose.Text = "Close (" & nagcnt & ")"
        Else
            Label1.Text = "EazyFlixPix Registration"
        End If

        checkRegKey()

        SetRegistrationCheck(Not IsUnregistered)

    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Static keeps the tick count across ticks; it is reset when the countdown ends so a later
        ' nag run starts again from zero.
        Static cnt As Integer = 0
        cnt += 1
        cbClose.Text = "Close (" & (nagcnt - cnt) & ")"
        If cnt = nagcnt Then
            cnt = 0
            cbClose.Text = "Close"
            cbClose.Enabled = True
            Timer1.Enabled = False
            ' Clearing isNag stops FormClosing from cancelling closes.
            isNag = False
        End If

    End Sub

    Private Sub cbValidateRegKey_Click(sender As Object, e As EventArgs) Handles cbValidateRegKey.Click

        ' Refresh forces the disabled state to repaint before the synchronous validation call
        ' blocks the UI thread.
        cbValidateRegKey.Enabled = False
        cbValidateRegKey.Refresh()

        ' Parts are joined without separators, giving exactly 25 characters since the button is
        ' only enabled when every box is full.
        Call TprAEXzDAUFyepckUzvQlnKPr(txtRegKey1.Text & txtRegKey2.Text & txtRegKey3.Text & txtRegKey4.Text & txtRegKey5.Text)

        cbValidateRegKey.Enabled = True
        cbValidateRegKey.Refresh()


    End Sub

    Private Sub cbClose_Click(sender As Object, e As EventArgs) Handles cbClose.Click
        Me.Hide()
        My.Forms.frmMain.BringToFront()
        My.Forms.frmMain.Focus()
    End Sub

    Private Sub cbCopy_Click(sender As Object, e As EventArgs) Handles cbCopy.Click
        Clipboard.SetText(txtRegKey1.Text & "-" & txtRegKey2.Text & "-" & txtRegKey3.Text & "-" & txtRegKey4.Text & "-" & txtRegKey5.Text)
    End Sub


    Private Sub cbPaste_Click(sender As Object, e As EventArgs) Handles cbPaste.Click
        Dim s As String = Clipboard.GetText
        ' Dashes are removed before splitting, so "ABCDE-FGHIJ-..." yields 25 characters; a
        ' 12-character result fills only boxes 1 and 2 and leaves the others unchanged.
        s = Trim(Replace(s, "-", ""))
        If s.Length >= 5 Then
            txtRegKey1.Text = Mid(s, 1, 5)
        End If
        If s.Length >= 10 Then
            txtRegKey2.Text = Mid(s, 6, 5)
        End If
        If s.Length >= 15 Then
            txtRegKey3.Text = Mid(s, 11, 5)
        End If
        If s.Length >= 20 Then
            txtRegKey4.Text = Mid(s, 16, 5)
        End If
        If s.Length >= 25 Then
            txtRegKey5.Text = Mid(s, 21, 5)
        End If


    End Sub

    Private Sub frmRegistration_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Runs on every visibility change, both when shown and when hidden.
        doFadeOutForm(Me, True)
    End Sub


    Public Sub SetRegistrationCheck(ByVal isregistered As Boolean)
        Select Case isregistered
            Case True
                imgRegistered.Image = My.Resources.Resources.Check_24
            Case Else
                ' Unregistered state recolors the green check to gray; the result is cloned
                ' because the Using block disposes the recolored bitmap.
                Using i As Bitmap = doRecolorImage(My.Resources.Resources.Check_24, ColorTranslator.FromHtml("#2CBD1C"), ColorTranslator.FromHtml("#696969"), 0, 0, Nothing, False, RotateFlipType.RotateNoneFlipNone, -1)
                    imgRegistered.Image = i.Clone
                End Using
        End Select
    End Sub

End Class

''' <summary>
''' Prompts for a password and closes with DialogResult.OK only when the trimmed input matches the
''' value dGbgDFT56rfgwdWq21ITY3rws returns for security_pwd; Cancel closes with
''' DialogResult.Cancel. The OK button and the Enter key both run the same check, and a failed check
''' shows an error label, clears the box and keeps the form open.
''' </summary>
Public Class frmSecurityPassword
    Private Sub doValidatePassword()
        Dim pwd As String = dGbgDFT56rfgwdWq21ITY3rws(security_pwd)
        Dim tmpPWD As String = ""
        tmpPWD = Trim(txtPWD.Text)

        ' Passing False for ignoreCase makes the match case-sensitive, so "Abc" does not match
        ' "abc"; only surrounding spaces in the typed text are forgiven, by the Trim above.
        If String.Compare(pwd, tmpPWD, False, System.Globalization.CultureInfo.InvariantCulture) <> 0 Then
            lblErrorMessage.Visible = True

            txtPWD.Text = ""
            txtPWD.Focus()
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub


    Private Sub cbOk_Click(sender As System.Object, e As System.EventArgs) Handles cbOk.Click
        Call doValidatePassword()
    End Sub

    Private Sub cbCancel_Click(sender As System.Object, e As System.EventArgs) Handles cbCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Call Me.Close()
    End Sub

    Private Sub frmSecurityPassword_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        txtPWD.Focus()
    End Sub

    Private Sub frmSecurityPassword_Activated(sender As Object, e As System.EventArgs) Handles MyBase.Activated
        txtPWD.Focus()
    End Sub

    Private Sub txtPWD_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtPWD.KeyUp
        ' Any key release hides the error, so it goes away once the user starts retyping. On Enter
        ' it is hidden before validating, so a failed attempt shows it again.
        If lblErrorMessage.Visible Then
            lblErrorMessage.Visible = False
        End If

        If e.KeyCode = Keys.Enter Then
            doValidatePassword()
        End If
    End Sub

End Class

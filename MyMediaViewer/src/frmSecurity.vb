''' <summary>
''' Password dialog that closes with OK only when the trimmed entry matches the value
''' dGbgDFT56rfgwdWq21ITY3rws returns for security_pwd; the end button closes it with Cancel, and a
''' wrong entry keeps it open for another try.
''' </summary>
Public Class frmSecurity
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub cbEnd_Click(sender As System.Object, e As System.EventArgs) Handles cbEnd.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cbLogin_Click(sender As System.Object, e As System.EventArgs) Handles cbLogin.Click
        Dim userpwd As String = dGbgDFT56rfgwdWq21ITY3rws(security_pwd)
        Dim txt As String = ""
        txt = Trim(txtPWD.Text)
        ' The match is case-sensitive and culture-invariant, and only the entry is trimmed, so "
        ' abc " matches "abc" but "ABC" does not.
        If String.Compare(userpwd, txt, False, Globalization.CultureInfo.InvariantCulture) <> 0 Then
            frmEZFPMessageBox.showEZFPMsgBox("Password is incorrect!", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            ' Clearing the field without setting DialogResult keeps the dialog open.
            txtPWD.Text = ""
            Return
        End If
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmSecurity_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub frmSecurity_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        recolorMe()
    End Sub

    Private Sub frmSecurity_VisibleChanged(sender As Object, e As System.EventArgs) Handles Me.VisibleChanged
        ' Enter triggers login only while the form is visible.
        If Me.Visible = True Then
            Me.EnableDefaultButtons(cbLogin, Nothing)
        Else
            Me.AcceptButton = Nothing
        End If
        ' Runs on both showing and hiding.
        doFadeOutForm(Me, True)
    End Sub


End Class

''' <summary>
''' While open, this dialog shows the wizard-overlay div in the main form's browser page through
''' jQuery, and the close handler hides it again. Load also attaches a paint handler that draws two
''' lines along the bottom of the top panel.
''' </summary>
Public Class frmTrial
    Private Sub cbClose_Click(sender As System.Object, e As System.EventArgs) Handles cbClose.Click
        Me.Close()
    End Sub

    Private Sub PanelBorder_Paint(sender As Object, e As PaintEventArgs)
        'strip border
        Using p As New Pen(ColorTranslator.FromHtml("#293B52"))
            ' Two adjacent one-pixel lines, at Height-1 and Height-2, form the bottom edge; sender
            ' is an Object, so Height and Width are resolved late.
            e.Graphics.DrawLine(p, New Point(0, sender.Height - 1), New Point(sender.Width, sender.Height - 1))
        End Using

        Using p As New Pen(ColorTranslator.FromHtml("#141E2A"))
            e.Graphics.DrawLine(p, New Point(0, sender.Height - 2), New Point(sender.Width, sender.Height - 2))
        End Using
    End Sub

    Private Sub frmTrial_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        execJSScript(frmMain.WebBrowser1, "$('div.wizard-overlay').hide();", False)
    End Sub

    Private Sub frmTrial_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        execJSScript(frmMain.WebBrowser1, "$('div.wizard-overlay').show();", False)
        AddHandler pnlTop.Paint, AddressOf PanelBorder_Paint
    End Sub
End Class

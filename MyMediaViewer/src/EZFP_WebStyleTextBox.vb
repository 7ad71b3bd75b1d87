' Composite control that wraps the inner txtWebTextbox in the pnlTextOuter panel, so the panel's
' padding forms a frame around the box. Most properties forward to the inner controls, and their
' getters read back from those controls, so the private fields act only as caches. On load the
' inner box is told it is unfocused, so the helper text appears at once. Key-up events from the
' inner box are raised again to the outside as WebTextKeyUp.
Imports System.ComponentModel
Imports System.Windows.Forms


Public Class EZFP_WebStyleTextBox


    Private _UseHelperText As Boolean
    Private _SelectAllFocus As Boolean
    Private _HelperText As String
    Private _MyText As String
    Private _WrapperPadding As Padding

    ''' <summary>
    ''' InitializeComponent must run before any property is set, because every setter touches
    ''' pnlTextOuter or txtWebTextbox.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <Browsable(True)> _
    <Category("Default")> _
    <Description("Wrapper padding.")> _
    Public Property WrapperPadding As Padding
        Get
            _WrapperPadding = pnlTextOuter.Padding
            Return _WrapperPadding
        End Get
        Set(value As Padding)
            _WrapperPadding = value
            pnlTextOuter.Padding = _WrapperPadding
        End Set
    End Property

    <Browsable(True)> _
    <Category("Default")> _
    <Description("Helper text.")> _
    Public Property HelperText As String
        Get
            _HelperText = txtWebTextbox.HelperText
            Return _HelperText
        End Get
        Set(value As String)
            _HelperText = value
            txtWebTextbox.HelperText = value
        End Set
    End Property

    <Browsable(True)> _
    <Category("Behavior")> _
    <Description("Use helper text.")> _
    Public Property UseHelperText As Boolean
        Get
            Return _UseHelperText
        End Get
        Set(value As Boolean)
            ' Unlike the other properties, this keeps its own flag and only recolors the inner
            ' box; the inner box's own UseHelperText flag is not changed.
            _UseHelperText = value
            If _UseHelperText Then
                txtWebTextbox.ForeColor = System.Drawing.ColorTranslator.FromHtml("#cccccc")
            Else
                txtWebTextbox.ForeColor = System.Drawing.Color.Black
            End If

        End Set
    End Property

    <Browsable(True)> _
    <Category("Behavior")> _
    <Description("Select all on focus.")> _
    Public Property SelectAllFocus As Boolean
        Get
            _SelectAllFocus = txtWebTextbox.SelectAllFocus
            Return _SelectAllFocus
        End Get
        Set(value As Boolean)
            _SelectAllFocus = value
            txtWebTextbox.SelectAllFocus = value

        End Set
    End Property

    ''' <summary>
    ''' Reading MyText returns whatever the inner box holds, including the helper text while it is
    ''' shown.
    ''' </summary>
    Public Property MyText As String
        Get
            _MyText = txtWebTextbox.Text
            Return _MyText
        End Get
        Set(value As String)
            _MyText = value
            txtWebTextbox.Text = value
        End Set
    End Property

    Private Sub EZFP_WebStyleTextBox_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        txtWebTextbox.AutoSize = True
        ' Forces the unfocused state so an empty box shows its helper text before the user first
        ' enters and leaves it.
        txtWebTextbox.updateMyDisplay(False)
    End Sub

    Public Event WebTextKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)

    Private Sub txtWebTextbox_KeyUp(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyEventArgs)  _
        Handles txtWebTextbox.KeyUp

        ' Only the key arguments are passed on, so subscribers never see the inner box as the
        ' sender.
        RaiseEvent WebTextKeyUp(e)

    End Sub
End Class

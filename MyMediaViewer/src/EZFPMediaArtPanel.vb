''' <summary>
''' A single media art entry is shown as a user control: an image, a type combo box, a description
''' box, a position label, and buttons for move up, move down, set as thumbnail, save to file and
''' remove. Every user action is reported through the MediaArtCommand event as a numeric command,
''' together with the panel's ID, remote ID, selection state, image type, description and local
''' flag. The parent reacts to these events, so the panel never changes the list itself. setData
''' loads values while the init flag keeps the change events quiet. A timer hides the button column
''' shortly after the pointer leaves the panel.
''' </summary>
Public Class EZFPMediaArtPanel
    ''' <summary>
    ''' Holds the image type as it was before the latest combo change, so the change handler can
    ''' compare the old and new types; it stays -1 until setData or the first SelectedIndexChanged.
    ''' </summary>
    Private currentimagetype As Integer = -1
    'local member variables with their Property Procedures
    Private _ID As Integer
    Public Property ID() As Int32
        Get
            Return _ID
        End Get
        Set(ByVal value As Int32)
            _ID = value
        End Set
    End Property
    Private _remoteID As Integer
    Public Property remoteID() As Int32
        Get
            Return _remoteID
        End Get
        Set(ByVal value As Int32)
            _remoteID = value
        End Set
    End Property
    Private _position As Integer
    Public Property position() As Int32
        Get
            Return _position
        End Get
        Set(ByVal value As Int32)
            _position = value
            ' The position label always mirrors the value, so setting 3 shows "3".
            lblPosition.Text = CStr(_position)
        End Set
    End Property
    Private _selected As Boolean
    Public Property selected() As Boolean
        Get
            Return _selected
        End Get
        Set(ByVal value As Boolean)
            _selected = value
            ' This setter only repaints and raises no event, unlike doHighlightMe, so a parent can
            ' clear the highlight on other panels without starting another round of selection
            ' events.
            toggleHighlight()
        End Set
    End Property

    Private _isLocalImage As Boolean
    Public Property isLocalImage() As Boolean
        Get
            Return _isLocalImage
        End Get
        Set(ByVal value As Boolean)
            _isLocalImage = value
        End Set
    End Property

    Private _hasImage As Boolean
    Public Property hasImage() As Boolean
        Get
            Return _hasImage
        End Get
        Set(ByVal value As Boolean)
            _hasImage = value
        End Set
    End Property

    ''' <summary>
    ''' Selected panels paint every nested control light grey and unselected ones white, but combo
    ''' boxes and text boxes always stay white. GetType Is matches the exact type only, so a
    ''' subclass of ComboBox or TextBox would be greyed.
    ''' </summary>
    Private Sub toggleHighlight()
        Dim highlightcolor = Color.White
        If _selected Then
            highlightcolor = ColorTranslator.FromHtml("#F0F0F0")
        End If
        'set background color of all controls
        For Each ctrl In GetAllControlsRecursive(New List(Of Control), Me)
            If ctrl.GetType Is GetType(ComboBox) Or ctrl.GetType Is GetType(TextBox) Then
                ctrl.BackColor = Color.White
            Else
                ctrl.BackColor = highlightcolor
            End If
        Next
    End Sub
    Private Sub tlpMediaArt_Click(sender As Object, e As EventArgs) Handles tlpMediaArt.Click
        doHighlightMe()
    End Sub
    Private Sub pbMediaArt_Click(sender As Object, e As EventArgs) Handles pbMediaArt.Click
        doHighlightMe()
        ' A click on the image raises two events in order: command 1 (selected) from
        ' doHighlightMe, then command 2 (open).
        doRaiseEventCommand(2)
    End Sub
    Public Sub doHighlightMe()
        ' The backing field is set directly; repainting and signalling are then done explicitly
        ' below.
        _selected = True
        toggleHighlight()
        'send signal to change highlight status of other media art controls
        doRaiseEventCommand(1)
    End Sub
    Private Sub lblMediaArtImageType_Click(sender As Object, e As EventArgs) Handles lblMediaArtImageType.Click
        doHighlightMe()
    End Sub
    Private Sub lblMediaArtDescription_Click(sender As Object, e As EventArgs) Handles lblMediaArtDescription.Click
        doHighlightMe()
    End Sub
    Private Sub txtMediaArtDescription_GotFocus(sender As Object, e As EventArgs) Handles txtMediaArtDescription.GotFocus
        doHighlightMe()
    End Sub
    Private Sub cmboMediaArtImageType_GotFocus(sender As Object, e As EventArgs) Handles cmboMediaArtImageType.GotFocus
        doHighlightMe()
    End Sub
    ''' <summary>
    ''' Stays False until the first setData completes, so combo and description events from the
    ''' initial fill or the designer raise no change command.
    ''' </summary>
    Private init As Boolean = False
    Public Sub setData(imagetype As Integer, description As String)
        ' Assigning SelectedIndex below fires SelectedIndexChanged synchronously; clearing init
        ' first keeps that programmatic change from being reported as a user edit.
        init = False
        cmboMediaArtImageType.SelectedIndex = imagetype
        txtMediaArtDescription.Text = description
        currentimagetype = imagetype
        init = True
    End Sub

    Private Sub cmboMediaArtImageType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmboMediaArtImageType.SelectedIndexChanged
        If init = True Then
            ' updateCast is True when either the new or the previous type index is 4 or 5. For
            ' example, changing from 4 to 1 gives True because currentimagetype is still 4 at this
            ' point.
            doRaiseEventCommand(3, cmboMediaArtImageType.SelectedIndex = 4 Or cmboMediaArtImageType.SelectedIndex = 5 Or currentimagetype = 4 Or currentimagetype = 5)
        End If
        ' This runs after the event is raised, so the comparison above still sees the old type; it
        ' also runs when init is False, which keeps the tracked value in step.
        currentimagetype = cmboMediaArtImageType.SelectedIndex
    End Sub

    Private Sub txtMediaArtDescription_LostFocus(sender As Object, e As EventArgs) Handles txtMediaArtDescription.LostFocus
        If init = True Then
            ' The type is unchanged here, so only the current index is tested for 4 or 5.
            doRaiseEventCommand(3, cmboMediaArtImageType.SelectedIndex = 4 Or cmboMediaArtImageType.SelectedIndex = 5)
        End If
    End Sub
    ''' <summary>
    ''' 0 means idle, 1 means the pointer is over the panel, and 2 means it has left and the timer
    ''' has yet to hide the buttons.
    ''' </summary>
    Private _mouseevent As Integer = 0
    Private Sub doRaiseEventCommand(cmd As Integer, Optional updateCast As Boolean = False)
        ' Each event carries the current field and control values, so the listener can act without
        ' reading the panel back.
        RaiseEvent MediaArtCommand(cmd, _ID, _remoteID, _selected, cmboMediaArtImageType.SelectedIndex, txtMediaArtDescription.Text, _isLocalImage, updateCast) '1 selected, 2 open, 3 change, 4 move up, 5 move down, 6 set as thumbnail, 7 save to file, 8 remove
    End Sub
    Public Event MediaArtCommand(cmd As Integer, ID As Integer, remoteID As Integer, selected As Boolean, imagetype As Integer, description As String, isLocalImage As Boolean, updateCast As Boolean)
    Private Sub pnlDescriptionBack_Paint(sender As Object, e As PaintEventArgs) Handles pnlDescriptionBack.Paint
        Dim bordercolor As Color = ColorTranslator.FromHtml("#D3D3D3")
        ' Draws a one-pixel light grey frame on all four sides of the description backing panel.
        ControlPaint.DrawBorder(e.Graphics, pnlDescriptionBack.ClientRectangle, bordercolor, 1, ButtonBorderStyle.Solid, bordercolor, 1, ButtonBorderStyle.Solid, bordercolor, 1, ButtonBorderStyle.Solid, bordercolor, 1, ButtonBorderStyle.Solid)
    End Sub

    Private Sub pnlComboBack_Paint(sender As Object, e As PaintEventArgs) Handles pnlComboBack.Paint
        Dim bordercolor As Color = ColorTranslator.FromHtml("#D3D3D3")
        ControlPaint.DrawBorder(e.Graphics, pnlComboBack.ClientRectangle, bordercolor, 1, ButtonBorderStyle.Solid, bordercolor, 1, ButtonBorderStyle.Solid, bordercolor, 1, ButtonBorderStyle.Solid, bordercolor, 1, ButtonBorderStyle.Solid)
    End Sub
    Private Sub pnlMediaArtColumn2_Resize(sender As Object, e As EventArgs) Handles pnlMediaArtColumn2.Resize
        ' Repaints the combo box whenever its column is resized.
        Me.cmboMediaArtImageType.Refresh()
    End Sub

    Protected Overrides Sub OnLoad(e As System.EventArgs)
        ' The height is set before the base OnLoad, so Load handlers, including the one below, run
        ' with the final height.
        Me.Height = CInt(getDPIElementValue(3, 200, ""))
        MyBase.OnLoad(e)
    End Sub
    Public Sub SaveImageToTempFolder()
        ' Nothing is written when the panel has no image.
        If _hasImage Then
            extractMediaArtToFile(_ID, False, "")
        End If
    End Sub

    ''' <summary>
    ''' The listener receives command 1 first and then the button's own command.
    ''' </summary>
    Private Sub doCmd(i As Integer)
        doHighlightMe()
        doRaiseEventCommand(i)
    End Sub

    Private Sub cbRemove_Click(sender As Object, e As EventArgs) Handles cbRemove.Click
        doCmd(8)
    End Sub

    Private Sub cbMoveUp_Click(sender As Object, e As EventArgs) Handles cbMoveUp.Click
        doCmd(4)
    End Sub

    Private Sub cbMoveDown_Click(sender As Object, e As EventArgs) Handles cbMoveDown.Click
        doCmd(5)
    End Sub

    Private Sub cbSetAsThumbnail_Click(sender As Object, e As EventArgs) Handles cbSetAsThumbnail.Click
        doCmd(6)
    End Sub

    Private Sub cbSaveToFile_Click(sender As Object, e As EventArgs) Handles cbSaveToFile.Click
        doCmd(7)
    End Sub

    Private Sub EZFPMediaArtPanel_MouseEnter(sender As Object, e As EventArgs)
        ' Entering any part of the panel cancels a pending hide. Moving between child controls
        ' fires a leave on one and then an enter on the next, so the buttons stay visible.
        If Timer1.Enabled = True Then
            Timer1.Enabled = False
        End If
        If pnlMediaArtColumn3.Visible = False Then
            pnlMediaArtColumn3.Visible = True
        End If
        _mouseevent = 1
    End Sub

    Private Sub EZFPMediaArtPanel_MouseLeave(sender As Object, e As EventArgs)
        ' The hide is deferred to the timer rather than done here, so it can be cancelled by a
        ' following enter.
        _mouseevent = 2
        If Timer1.Enabled = False Then
            Timer1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Mouse enter and leave do not bubble up from child controls, so every child is wired to the
    ''' same pair of handlers.
    ''' </summary>
    Private Sub EZFPMediaArtPanel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AddHandler Me.MouseEnter, AddressOf EZFPMediaArtPanel_MouseEnter
        AddHandler tlpMediaArt.MouseEnter, AddressOf EZFPMediaArtPanel_MouseEnter
        AddHandler pbMediaArt.MouseEnter, AddressOf EZFPMediaArtPanel_MouseEnter
        AddHandler txtMediaArtDescription.MouseEnter, AddressOf EZFPMediaArtPanel_MouseEnter
        AddHandler lblMediaArtDescription.MouseEnter, AddressOf EZFPMediaArtPanel_MouseEnter
        AddHandler lblMediaArtImageType.MouseEnter, AddressOf EZFPMediaArtPanel_MouseEnter
        AddHandler lblPosition.MouseEnter, AddressOf EZFPMediaArtPanel_MouseEnter
        AddHandler cmboMediaArtImageType.MouseEnter, AddressOf EZFPMediaArtPanel_MouseEnter
        AddHandler cbMoveDown.MouseEnter, AddressOf EZFPMediaArtPanel_MouseEnter
        AddHandler cbMoveUp.MouseEnter, AddressOf EZFPMediaArtPanel_MouseEnter
        AddHandler cbRemove.MouseEnter, AddressOf EZFPMediaArtPanel_MouseEnter
        AddHandler cbSaveToFile.MouseEnter, AddressOf EZFPMediaArtPanel_MouseEnter
        AddHandler cbSetAsThumbnail.MouseEnter, AddressOf EZFPMediaArtPanel_MouseEnter
        AddHandler pnlMediaArtColumn1.MouseEnter, AddressOf EZFPMediaArtPanel_MouseEnter
        AddHandler pnlMediaArtColumn2.MouseEnter, AddressOf EZFPMediaArtPanel_MouseEnter
        AddHandler pnlMediaArtColumn3.MouseEnter, AddressOf EZFPMediaArtPanel_MouseEnter


        AddHandler Me.MouseLeave, AddressOf EZFPMediaArtPanel_MouseLeave
        AddHandler tlpMediaArt.MouseLeave, AddressOf EZFPMediaArtPanel_MouseLeave
        AddHandler pbMediaArt.MouseLeave, AddressOf EZFPMediaArtPanel_MouseLeave
        AddHandler txtMediaArtDescription.MouseLeave, AddressOf EZFPMediaArtPanel_MouseLeave
        AddHandler lblMediaArtDescription.MouseLeave, AddressOf EZFPMediaArtPanel_MouseLeave
        AddHandler lblMediaArtImageType.MouseLeave, AddressOf EZFPMediaArtPanel_MouseLeave
        AddHandler lblPosition.MouseLeave, AddressOf EZFPMediaArtPanel_MouseLeave
        AddHandler cmboMediaArtImageType.MouseLeave, AddressOf EZFPMediaArtPanel_MouseLeave
        AddHandler cbMoveDown.MouseLeave, AddressOf EZFPMediaArtPanel_MouseLeave
        AddHandler cbMoveUp.MouseLeave, AddressOf EZFPMediaArtPanel_MouseLeave
        AddHandler cbRemove.MouseLeave, AddressOf EZFPMediaArtPanel_MouseLeave
        AddHandler cbSaveToFile.MouseLeave, AddressOf EZFPMediaArtPanel_MouseLeave
        AddHandler cbSetAsThumbnail.MouseLeave, AddressOf EZFPMediaArtPanel_MouseLeave
        AddHandler pnlMediaArtColumn1.MouseLeave, AddressOf EZFPMediaArtPanel_MouseLeave
        AddHandler pnlMediaArtColumn2.MouseLeave, AddressOf EZFPMediaArtPanel_MouseLeave
        AddHandler pnlMediaArtColumn3.MouseLeave, AddressOf EZFPMediaArtPanel_MouseLeave
    End Sub
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The timer is one-shot: it disables itself on each tick and is only re-armed by the next
        ' mouse leave.
        Timer1.Enabled = False
        Select Case _mouseevent
            ' When the pointer is over the panel, the tick changes nothing and the buttons stay
            ' shown.
            Case 1

            Case 2
                If pnlMediaArtColumn3.Visible = True Then
                    pnlMediaArtColumn3.Visible = False
                End If
                _mouseevent = 0
        End Select
    End Sub

    Private Sub pnlMediaArtColumn3_Click(sender As Object, e As EventArgs) Handles pnlMediaArtColumn3.Click
        doHighlightMe()
    End Sub

    Private Sub tlpMediaArt_Paint(sender As Object, e As PaintEventArgs) Handles tlpMediaArt.Paint
        Dim bordercolor As Color = ColorTranslator.FromHtml("#D3D3D3")
        ' Only the bottom edge has a width, giving a one-pixel separator line under each entry.
        ControlPaint.DrawBorder(e.Graphics, tlpMediaArt.ClientRectangle, bordercolor, 0, ButtonBorderStyle.Solid, bordercolor, 0, ButtonBorderStyle.Solid, bordercolor, 0, ButtonBorderStyle.Solid, bordercolor, 1, ButtonBorderStyle.Solid)
    End Sub

    Private Sub lblPosition_Click(sender As Object, e As EventArgs) Handles lblPosition.Click
        doHighlightMe()
    End Sub
End Class

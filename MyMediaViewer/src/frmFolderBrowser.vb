''' <summary>
''' A folder picker form that, on load, recolors itself, fills the path combo, shows an optional
''' header message and refreshes the shell tree. Picking a tree node copies its path into the combo
''' text, and the new-folder button creates a folder from that text and expands the tree to it.
''' allowComboSelection and useCurrentFolders must be set before the form loads, because
''' initFolderCombo reads them and then clears them. The last folder chosen for each media type is
''' kept in fields and restored into the combo text on the next load of the same instance.
''' </summary>
Public Class frmFolderBrowser

    Public myHeaderMessage As String = "" 'webbrowser message
    Private lastVideoFolder As String = ""
    Private lastImageFolder As String = ""
    Private lastMediaType As Integer = -1
    Public allowComboSelection As Boolean
    Public useCurrentFolders As Boolean

    Private Sub showHTMLMessage()
        'not using HTML help here;
        lblMessage.Text = Me.myHeaderMessage
        ' Cleared once copied, so the message shows only on the load right after it was set, and
        ' later loads hide the message area.
        Me.myHeaderMessage = ""
        ' The text is shown as HTML, so line breaks must become <br> tags.
        Dim sMessage As String = lblMessage.Text.Replace(vbNewLine, "<br>")
        Dim sTitle As String = "foldermessage"
        ' The element's inner HTML is replaced only when the page file exists and the browser
        ' already holds a document. Otherwise the whole page is generated again.
        If IO.File.Exists(LocalAppDataTempFolder & "\" & sTitle & ".htm") And Not IsNothing(Me.wbMessageText.Document) Then
            updateInnerHTML(Me.wbMessageText, "ezfp-msg", sMessage)
        Else
            doGenerateMessageHTML(Me.wbMessageText, sMessage, sTitle, True, False)
        End If
        Me.wbMessageText.Visible = True
        ' The browser takes the label's height, so the label serves only to size the message and
        ' is then hidden.
        Me.wbMessageText.Height = Me.lblMessage.Height
        Me.lblMessage.Visible = False
    End Sub

    Private Sub frmFolderBrowser_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only movies and pictures remember their folder. Any other media type stores nothing.
        Select Case mediaType
            Case mediaTypes.movies
                'current video
                lastVideoFolder = Me.txtSelectedFolder.Text
            Case mediaTypes.pictures
                'current images/photos
                lastImageFolder = Me.txtSelectedFolder.Text
        End Select
        lastMediaType = mediaType
        ' Resetting the flag means a later load clears the combo list unless the flag is set again
        ' first.
        allowComboSelection = False
    End Sub

    Private Sub frmFolderBrowser_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Any exception is swallowed. The form still opens, but the steps after the failing one
        ' are skipped.
        Try
            meControlHover = 0
            mouseEvent = 0
            AmIMaximized = False

            recolorMe()
            initFolderCombo()
            If Me.myHeaderMessage.Trim.Length > 0 Then
                showHTMLMessage()
            Else
                wbMessageText.Visible = False
                lblMessage.Visible = False
            End If
            Me.ExpTree1.RefreshTree(Nothing)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub ExpTree1_ExpTreeNodeSelected(ByVal SelPath As String, ByVal Item As ExpTreeLib.CShItem) Handles ExpTree1.ExpTreeNodeSelected
        ' Cleared first, so a node that is not an existing directory, or whose check throws,
        ' leaves the text empty.
        Me.txtSelectedFolder.Text = ""
        Try
            If IO.Directory.Exists(SelPath) Then
                Me.txtSelectedFolder.Text = SelPath
            End If
        Catch ex As Exception
            'IO.Directory.Exists can generate an exception when a network share is called but doesn't exist
        End Try
    End Sub

    Private Sub frmFolderBrowser_VisibleChanged(sender As Object, e As System.EventArgs) Handles Me.VisibleChanged
        doFadeOutForm(Me, True)
    End Sub

    Private Sub cbNewFolder_Click(sender As System.Object, e As System.EventArgs) Handles cbNewFolder.Click
        If Me.txtSelectedFolder.Text.Trim.Length > 0 Then
            Dim newFolderpath As String = Me.txtSelectedFolder.Text
            If createNewFolder(newFolderpath) Then
                Me.ExpTree1.RefreshTree(Nothing)
                Me.ExpTree1.ExpandANode(ExpTreeLib.CShItem.GetCShItem(newFolderpath))
                Me.txtSelectedFolder.Text = newFolderpath
            End If
            ' Setting DialogResult to None keeps a modally shown form open after this click.
            Me.DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub

    Private Sub cbRefresh_Click(sender As System.Object, e As System.EventArgs) Handles cbRefresh.Click
        'refresh expTree
        Me.ExpTree1.RefreshTree(Nothing)
    End Sub

    Private Sub initFolderCombo()
        Try
            Me.txtSelectedFolder.Text = ""
            ' Both flags are used once: they are cleared here, so the next load needs them set
            ' again.
            If allowComboSelection Then
                allowComboSelection = False
                lastMediaType = mediaType
                Me.txtSelectedFolder.Items.Clear()
                If useCurrentFolders Then
                    useCurrentFolders = False
                    Dim ezfpCurrentArray As Generic.Dictionary(Of String, ezfpCategoryPathNode).ValueCollection
                    ' Any media type other than movies uses the image lists.
                    ezfpCurrentArray = If(mediaType = mediaTypes.movies, EZFPCurrentMediaInfo_Videos.Values, EZFPCurrentMediaInfo_Images.Values)
                    For Each node As ezfpCategoryPathNode In ezfpCurrentArray
                        ' Paths are deduplicated, so two nodes with the same path add a single
                        ' entry.
                        If Not Me.txtSelectedFolder.Items.Contains(node.path) Then
                            Me.txtSelectedFolder.Items.Add(node.path)
                        End If
                    Next
                Else
                    Dim ezfpArray As Generic.Dictionary(Of String, Generic.List(Of ezfpCategoryPathNode))
                    ezfpArray = If(mediaType = mediaTypes.movies, gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList, gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList)
                    For Each node In ezfpArray
                        For Each childnode As ezfpCategoryPathNode In node.Value
                            If Not Me.txtSelectedFolder.Items.Contains(childnode.path) Then
                                Me.txtSelectedFolder.Items.Add(childnode.path)
                            End If
                        Next
                    Next
                End If
                showDebugMsg(CStr(Me.txtSelectedFolder.Items.Count))
            Else
                Me.txtSelectedFolder.Items.Clear()
            End If
            ' The remembered folder replaces the cleared text. On the first load these fields are
            ' empty, so the text stays empty.
            Select Case mediaType
                Case mediaTypes.movies
                    'current video
                    Me.txtSelectedFolder.Text = lastVideoFolder
                Case mediaTypes.pictures
                    'current images/photos
                    Me.txtSelectedFolder.Text = lastImageFolder
            End Select
        Catch ex As Exception

        End Try
    End Sub
End Class

' Handles the main form's events around the video-scenes browser panel: the scene interval
' setting, playing and highlighting scenes, painting the panel headers, an edit menu for web input
' fields, status-strip links and deferred menu commands. The scene interval comes from a config
' default, which the interval stored in the videoscenes table for the current video can override.
' Changing the interval rewrites that table and regenerates the scenes. Playing a scene either
' seeks the embedded player in place or restarts playback through Playit, then highlights the
' matching tile in each scenes browser whose Tag holds that video id. Several handlers share
' form-level state such as g_VideoSceneID, allowVideoSceneHighlight and bWebWait.
#Region "Imports"

Imports Ionic.Zip
Imports MadMilkman.Ini
Imports MyMediaViewer.ApplicationSettings
Imports MyMediaViewer.Library
Imports SharpCompress.Common
Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Management
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports AxWMPLib

#End Region ' Imports

Partial Public Class frmMain
    Inherits EZFPExtendedForm

#Region "Local Movies Player - Video Scenes"

#Region "Initialization"

#End Region ' Initialization

#Region "Local Movies Player Menu Options"

    ''' <summary>
    ''' Draws the vertical header image, recoloured from black to the current page-header forecolor
    ''' and scaled by the DPI factor, centred under lblPictureLeftPanel. The Static variables keep
    ''' the recoloured bitmap between paints; it is rebuilt only when the colour string changes or
    ''' no image exists yet.
    ''' </summary>
    Private Sub pnlPictureLeftHeader_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles pnlPictureLeftHeader.Paint

        Static lastHeaderForecolor As String = ""
        Static imgHeader As Bitmap
        If Not lastHeaderForecolor.Equals(g_programColors.cPageHdrForecolor) Or IsNothing(imgHeader) Then
            lastHeaderForecolor = g_programColors.cPageHdrForecolor
            Using cImg As Bitmap = doRecolorImage(My.Resources.vertical_text_imagetags, System.Drawing.ColorTranslator.FromHtml("#000000"), System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor), My.Resources.vertical_text_imagetags.Width * getDPIElementValue(25), My.Resources.vertical_text_imagetags.Height * getDPIElementValue(25))
                ' Clone keeps a copy that outlives the Using block, which disposes the bitmap
                ' returned by doRecolorImage.
                imgHeader = cImg.Clone
            End Using
        End If
        If Not (IsNothing(imgHeader)) Then
            ' Centring example: panel width 60 and image width 24 give x = 18; the image's top
            ' sits 10 pixels below the label's bottom edge.
            e.Graphics.DrawImage(imgHeader, CInt((pnlPictureLeftHeader.Width - imgHeader.Width) / 2), lblPictureLeftPanel.Bottom + 10)
        End If

    End Sub
#End Region ' Local Movies Player Menu Options

#Region "Local Movies Player Web Calls"

    Private Sub wbVideoScenes_DocumentCompleted(sender As System.Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbVideoScenes.DocumentCompleted

        ' Static, so it remembers across events which HtmlDocument already has the mouse handlers
        ' attached.
        Static boundDocument As System.Windows.Forms.HtmlDocument = Nothing
        ' Handlers are attached once per loaded document, so repeated
        ' DocumentCompleted events do not stack duplicate handlers.
        If Not IsNothing(wbVideoScenes.Document) AndAlso (IsNothing(boundDocument) OrElse boundDocument <> wbVideoScenes.Document) Then
            boundDocument = wbVideoScenes.Document
            AddHandler wbVideoScenes.Document.MouseOver, AddressOf myWebbrowser_MouseOver
            AddHandler wbVideoScenes.Document.MouseLeave, AddressOf myWebbrowser_MouseLeave
        End If
        ' Clears bWebWait once the page has loaded, then calls doUnMaskDisplayForNavigate for this
        ' browser and its panel.
        bWebWait = False

        doUnMaskDisplayForNavigate(wbVideoScenes, pnlVideoScenes)

    End Sub

    ''' <summary>
    ''' Paired with the MouseOver handler below; both are attached to each new document in
    ''' DocumentCompleted. Leaving the scenes document turns scene highlighting back on.
    ''' </summary>
    Private Sub myWebbrowser_MouseLeave(sender As System.Object, e As System.Windows.Forms.HtmlElementEventArgs)
        allowVideoSceneHighlight = True
    End Sub
    Private Sub myWebbrowser_MouseOver(sender As System.Object, e As System.Windows.Forms.HtmlElementEventArgs)
        ' Highlighting is switched off on mouse-over only while the scenes browser is visible.
        If wbVideoScenes.Visible Then
            allowVideoSceneHighlight = False
        End If
        ' Runs on every mouse-over, visible or not.
        htmldocMouseOver(Me, wbVideoScenes)
    End Sub

    Public Sub setVideoSceneDefault(ByVal dft As String)
        doSetVideoSceneDefault(dft)
    End Sub

    ''' <summary>
    ''' Returns the interval text, such as "20 thumbnails", and puts its numeric value in the ByRef
    ''' argument: a thumbnail count, or seconds when the text is in seconds or minutes. The sources
    ''' are checked in order: the built-in default, then the config value, then the value stored for
    ''' the video when id is not -1.
    ''' </summary>
    Private Function getVideoSceneInterval(ByVal id As Integer, Optional ByRef _videosceneinterval As Integer = -1) As String

        getVideoSceneInterval = "20 thumbnails"
        Dim bMinutesInterval As Boolean = False
        Try
            ' An empty config value is replaced by the default and written back, so later reads
            ' find it.
            getVideoSceneInterval = getConfigValueByParam("videoscenesdefaultinterval")
            If getVideoSceneInterval = "" Then
                getVideoSceneInterval = "20 thumbnails"
                setConfigValueByParam("videoscenesdefaultinterval", getVideoSceneInterval)
            End If
            ' if this video already has a setting, use it
            If id <> -1 Then
                Using cnSQLCE As New SqlCeConnection

                    ' Opens a separate SQL CE connection that uses the same store connection
                    ' string as the entity context db.
                    cnSQLCE.ConnectionString = CType(db.Connection, System.Data.EntityClient.EntityConnection).StoreConnection.ConnectionString

                    ' When several distinct intervals are stored, the loop keeps the last row
                    ' read. When there are none, the config value stays.
                    Dim sql As String = "SELECT DISTINCT interval FROM videoscenes WHERE videoid = @videoid"
                    Using cmdSql As New SqlCeCommand(sql, cnSQLCE)
                        cmdSql.Parameters.Add("@videoid", SqlDbType.Int).Value = id

                        cnSQLCE.Open()
                        Using drw As SqlCeDataReader = cmdSql.ExecuteResultSet(ResultSetOptions.Scrollable)
                            While (drw.Read)
                                getVideoSceneInterval = drw.Item("interval")
                            End While
                        End Using
                    End Using
                    cnSQLCE.Close()
                End Using
            End If
        Catch ex As Exception

        End Try

        ' Every call clears g_FastVideoSceneGenerator, whatever the outcome.
        g_FastVideoSceneGenerator = False
        If getVideoSceneInterval.Contains("minute") Then
            bMinutesInterval = True
        End If

        ' Strips the unit words and converts the rest to an integer: "20 thumbnails" gives 20, "30
        ' seconds" gives 30, and "2 minutes" gives 2, which becomes 120 below. " minutes" is
        ' removed before " minute", so no stray "s" is left. Text that does not reduce to a number
        ' fails this conversion outside the Try, and the exception reaches the caller.
        _videosceneinterval = getVideoSceneInterval.Replace("" & " thumbnails", "").Replace(" seconds", "").Replace(" minutes", "").Replace(" minute", "").Trim

        If bMinutesInterval Then
            ' Minute intervals become seconds; for example "1 minute" gives 1 × 60 = 60.
            _videosceneinterval = _videosceneinterval * 60
        End If

    End Function
    ''' <summary>
    ''' Replaces all videoscenes rows for g_VideoSceneID with one row at secs 0 that carries the new
    ''' interval. getVideoSceneInterval later reads the interval back from this row. The delete runs
    ''' first so that only the new interval remains.
    ''' </summary>
    Private Sub resetVideoSceneInterval(ByVal newVideoSceneInterval As String)


        ExecSQL("DELETE videoscenes WHERE videoid = {0}", g_VideoSceneID)
        ' getNextVideoSceneId supplies the new row's id.
        ExecSQL("INSERT INTO videoscenes (id, videoid, secs, interval) values ({0},{1},{2},{3})", getNextVideoSceneId, g_VideoSceneID, 0, newVideoSceneInterval)

    End Sub
    ''' <summary>
    ''' Does nothing when the requested interval equals the current one. Otherwise it shows the wait
    ''' status, calls doGenerateVideoScenesPage, stores the new interval, clears the current scene
    ''' id and name, and regenerates scenes for the video. Errors go to a message box.
    ''' </summary>
    Public Sub setVideoScenesInterval(ByVal newVideoSceneInterval As String)

        Try
            Dim curID = g_VideoSceneID
            Dim curIntervalSeconds As Integer = -1
            Dim curInterval As String = getVideoSceneInterval(curID, curIntervalSeconds)
            ' Captures the video id before g_VideoSceneID is set to -1 below, so the regenerate
            ' call still knows which video to rebuild.
            Dim curVideoID As Integer = g_VideoSceneID

            If curInterval <> newVideoSceneInterval Then

                displayStatus(EZFP_PLEASE_WAIT, False)
                doGenerateVideoScenesPage()
                ' Must run before g_VideoSceneID is reset, because both SQL statements in
                ' resetVideoSceneInterval use that global.
                resetVideoSceneInterval(newVideoSceneInterval)

                ' when g_videscenes are reset, the file is not referentially linked..so we must force option re-evaluation against the data
                g_VideoSceneID = -1
                g_VideoSceneName = ""

                ' Uses the id captured earlier, since g_VideoSceneID is now -1.
                doVideoScenes_Generate(curVideoID, False, True, True, False)
            End If
        Catch ex As Exception
            frmEZFPMessageBox.showEZFPMsgBox(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End Try
        ' Runs on both the success and the error path, clearing the wait message.
        displayStatus("", False)

    End Sub

    Private Sub ShowScenesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ShowScenesToolStripMenuItem.Click
        doVideoScenes_Regenerate(3)
    End Sub
    ''' <summary>
    ''' When the call does not come from the player, a collapsed scenes sidebar is expanded first.
    ''' Calls from the player leave the sidebar as it is. Both flags are passed on to
    ''' doVideoScenes_Generate.
    ''' </summary>
    Public Sub doVideoScenes_ShowById(ByVal ID As Integer, Optional ByVal isFromPlayer As Boolean = False, Optional ByVal onlyShowIfScenesExist As Boolean = False)

        If Not isFromPlayer Then
            If g_sidebarPanelSettings.vidScenesPanelCollapsed Then
                doToggleScenesVideoPanel(False)
            End If
        End If
        doVideoScenes_Generate(ID, onlyShowIfScenesExist, True, , isFromPlayer)
    End Sub
    Private Sub ShowScenesToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ShowScenesToolStripMenuItem1.Click

        Dim movieID As Integer = doGetValidMovieIDFromVideoClipObject()
        ' A negative id means the clip has no valid movie, and nothing is shown.
        If movieID >= 0 Then
            doVideoScenes_ShowById(movieID)
        End If

    End Sub
    ''' <summary>
    ''' When the embedded player is visible, it saves the player's user config first, then either
    ''' restarts the movie through Playit or seeks within the current one. Afterwards it switches
    ''' the player to full screen. When the player is hidden, Playit starts it with extra arguments.
    ''' The scene is highlighted in every case.
    ''' </summary>
    Public Sub doVideoScenes_Play(ByVal sceneid As Integer, ByVal movieID As Integer, ByVal starttime As Integer)

        Dim curP = getMovieNameById(movieID)
        If frmEmbeddedWMP.Visible = True Then
            frmEmbeddedWMP.doSaveVideoUserConfig(False)
            Select Case frmEmbeddedWMP.getPlayState()
                ' Play state 1 always restarts through Playit at the scene's start time.
                Case Is = 1
                    Playit(movieID, curP, False, False, False, False, True, starttime)
                Case Else
                    Select Case EZFPMediaPlayerVersion
                        Case Is = 2
                            ' A different movie is always reloaded through Playit. For the same
                            ' movie, the player version decides how the seek is done.
                            If EZFPGlobalMovieName <> curP Then
                                Playit(movieID, curP, False, False, False, False, True, starttime)
                            Else
                                ' The Windows Media Player control's currentPosition is in
                                ' seconds, so starttime is treated as seconds here.
                                frmEmbeddedWMP.mvplayer.Ctlcontrols.currentPosition = starttime
                                frmEmbeddedWMP.mvplayer.Ctlcontrols.play()
                            End If
                        Case Is = 3
                            If EZFPGlobalMovieName <> curP Then
                                Playit(movieID, curP, False, False, False, False, True, starttime)
                            Else
                                ' Version 3 does not touch a control directly. It stores the new
                                ' position in v3MediaPlayerCommandParams and then sets
                                ' v3MediaPlayerCommand.
                                v3MediaPlayerCommandParams.setnewPosition = starttime
                                v3MediaPlayerCommand = 5
                            End If
                    End Select

            End Select
            EmbedPlayerFullScreen()
        Else
            Playit(movieID, curP, False, False, False, False, True, starttime, -1, True)
        End If
        ' Runs after every branch above.
        doHighlightVideoSceneItem(sceneid, movieID)

    End Sub
    ''' <summary>
    ''' Applies the same jQuery highlight to the main scenes browser and, when it is visible, to the
    ''' embedded player's scenes browser. Each browser changes only if its Tag equals videoid,
    ''' meaning it is showing that video. For sceneid 42 the selectors are '.mediaitem.ezfp-vc42'
    ''' and '.mediaitemtext.ezfp-vc42'.
    ''' </summary>
    Public Sub doHighlightVideoSceneItem(ByVal sceneid As Integer, ByVal videoid As Integer, Optional scrollintoview As Boolean = False)

        If videoid = wbVideoScenes.Tag Then
            ' Removes the highlight class from every item first, so only the chosen scene stays
            ' highlighted.
            execJSScript(wbVideoScenes, "$('.mediaitem').removeClass('mediaitemhighlight');")
            execJSScript(wbVideoScenes, "$('.mediaitem.ezfp-vc" & sceneid & "').each(function(){ $(this).addClass('mediaitemhighlight'); });")
            execJSScript(wbVideoScenes, "$('.mediaitemtext.ezfp-vc" & sceneid & "').each(function(){ $(this).addClass('mediaitemtexthighlight'); });")
            If scrollintoview Then
                ' Scrolls only when the element with id ezfp-vc<sceneid> is out of view. It uses
                ' the isScrolledIntoView and scrollElementIntoView functions defined in the page,
                ' passing 100 as the second argument.
                execJSScript(wbVideoScenes, "var pElement = document.getElementById(""ezfp-vc" & sceneid & """); if (!isScrolledIntoView(pElement)){scrollElementIntoView('#ezfp-vc" & sceneid & "', 100);}")
            End If

        End If
        If frmEmbeddedWMP.Visible Then
            If videoid = frmEmbeddedWMP.wbVideoScenes.Tag Then
                execJSScript(frmEmbeddedWMP.wbVideoScenes, "$('.mediaitem').removeClass('mediaitemhighlight');")
                execJSScript(frmEmbeddedWMP.wbVideoScenes, "$('.mediaitem.ezfp-vc" & sceneid & "').each(function(){ $(this).addClass('mediaitemhighlight'); });")
                execJSScript(frmEmbeddedWMP.wbVideoScenes, "$('.mediaitemtext.ezfp-vc" & sceneid & "').each(function(){ $(this).addClass('mediaitemtexthighlight'); });")
                If scrollintoview Then
                    execJSScript(frmEmbeddedWMP.wbVideoScenes, "var pElement = document.getElementById(""ezfp-vc" & sceneid & """); if (!isScrolledIntoView(pElement)){scrollElementIntoView('#ezfp-vc" & sceneid & "', 100);}")
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' Same cached recolour-and-centre scheme as the picture header, with its own Static cache. It
    ''' draws the video-scenes header image under lblVidScenesHeaderEC.
    ''' </summary>
    Private Sub pnlVidScenesHeader_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles pnlVidScenesHeader.Paint

        Static lastHeaderForecolor As String = ""
        Static imgHeader As Bitmap
        If Not lastHeaderForecolor.Equals(g_programColors.cPageHdrForecolor) Or IsNothing(imgHeader) Then
            lastHeaderForecolor = g_programColors.cPageHdrForecolor
            Using cImg As Bitmap = doRecolorImage(My.Resources.vertical_text_videoscenes, System.Drawing.ColorTranslator.FromHtml("#000000"), System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor), My.Resources.vertical_text_videoscenes.Width * getDPIElementValue(25), My.Resources.vertical_text_videoscenes.Height * getDPIElementValue(25))
                imgHeader = cImg.Clone
            End Using
        End If
        If Not (IsNothing(imgHeader)) Then
            e.Graphics.DrawImage(imgHeader, CInt((pnlVidScenesHeader.Width - imgHeader.Width) / 2), lblVidScenesHeaderEC.Bottom + 10)
        End If

    End Sub
    Public Sub doToggleFullScreen() Implements FormSnapToggleFullScreen.doToggleFullScreen
        doBorderLessContainer(False)
    End Sub

#End Region ' Local Movies Player Web Calls

#End Region ' Local Movies Player

#Region "Playlists"

    Private Sub OpenContainingFolderToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles OpenContainingFolderToolStripMenuItem2.Click
        doPlaylistOpenFolder()
    End Sub
#End Region

    ''' <summary>
    ''' Only page views 1 and 2 get the flag. It sets a JavaScript global in WebBrowser1's page when
    ''' pnlVideoWeb is resized.
    ''' </summary>
    Private Sub doVideoPanelResizeEvent()

        Select Case videoPageView
            Case Is = 1, 2
                execJSScript(WebBrowser1, "ezfp_panel_resize_event = true;")
        End Select

    End Sub
    ''' <summary>
    ''' Maps command codes to tree expand/collapse calls, to toggling the scenes display-options
    ''' panel (8), or to navigation (9). Unknown codes do nothing, and the function returns True
    ''' whatever cmd is.
    ''' </summary>
    Public Function doPanelClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs, ByVal cmd As Integer) As Boolean

        Select Case cmd
            Case Is = 1
                doExpandCollapseTree(0)
            Case Is = 2
                doExpandCollapseTree(1)
            Case Is = 3
                doExpandCollapseTree(0, 1)
            Case Is = 4
                doExpandCollapseTree(0, 2)
            Case Is = 5
                doExpandCollapseTree(1, 1)
            Case Is = 6
                doExpandCollapseTree(1, 2)
            Case Is = 7
                doExpandCollapseTree(0, 3)
            Case Is = 8
                ' For command 8, a collapsed scenes panel is expanded before the toggle script
                ' runs.
                If g_sidebarPanelSettings.vidScenesPanelCollapsed Then
                    doToggleScenesVideoPanel(False)
                End If
                execJSScript(wbVideoScenes, "ezfpToggleDisplayOptionsPanel();")
            Case Is = 9
                doMovieNavigate(31)
            Case Else
        End Select
        Return True
    End Function
    ''' <summary>
    ''' Has no Handles clause, so it serves whichever panel it is attached to. It draws sender.Tag
    ''' as bold Arial text in the header forecolor, centred vertically and left-aligned. Because
    ''' sender is used late-bound, it must expose Width, Height and Tag.
    ''' </summary>
    Private Sub pnlLibraryTagsPaintEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim rect As New Rectangle(0, 0, sender.Width, sender.Height)
        ' The DPI-scaled size is truncated to a whole point size.
        Using lfont As New Font("Arial", CInt(getDPIElementValue(24)), FontStyle.Bold)
            Using stringFormat As New StringFormat
                stringFormat.Alignment = StringAlignment.Near
                stringFormat.LineAlignment = StringAlignment.Center
                Using TextBrush As SolidBrush = New SolidBrush(ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor))
                    ' The text area is inset 5 pixels from the left and trimmed 2 pixels at the
                    ' bottom.
                    e.Graphics.DrawString(sender.Tag, lfont, TextBrush, New Rectangle(rect.X + 5, rect.Y, rect.Width - 5, rect.Height - 2), stringFormat)
                End Using
            End Using
        End Using

    End Sub
    Public Sub setVideoSceneProcessCount(ByVal cnt As String)
        doSetVideoSceneProcessCount(cnt)
    End Sub

#Region "Drop Folder"

    Private Sub pnlVideoWeb_Resize(sender As Object, e As System.EventArgs) Handles pnlVideoWeb.Resize
        doVideoPanelResizeEvent()
    End Sub
#End Region ' Drop Folder

#Region "Input field option menu"
    ''' <summary>
    ''' All five edit items share handleInputOptionsMenu, which chooses the action from the clicked
    ''' item's text.
    ''' </summary>
    Private Sub CutToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CutToolStripMenuItem.Click
        handleInputOptionsMenu(sender)
    End Sub
    Private Sub CopyToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        handleInputOptionsMenu(sender)
    End Sub
    Private Sub PasteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        handleInputOptionsMenu(sender)
    End Sub
    Private Sub DeleteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        handleInputOptionsMenu(sender)
    End Sub
    Private Sub ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem1.Click
        handleInputOptionsMenu(sender)
    End Sub
    ''' <summary>
    ''' Emulates cut, copy, paste, delete and select-all on the input whose id is EZFPInputFieldID
    ''' inside EZFPInputFieldBrowser. It reads the value and selection through eval, builds the new
    ''' text in .NET and writes it back with jQuery val(). It does nothing when the id is blank, and
    ''' any exception is swallowed.
    ''' </summary>
    Private Sub handleInputOptionsMenu(sender As Object)

        Try
            If EZFPInputFieldID.Trim.Length > 0 Then
                ' Prefixing "" turns a Nothing result into an empty string.
                Dim fieldcontents As String = "" & EZFPInputFieldBrowser.Document.InvokeScript("eval", {"$('#" & EZFPInputFieldID & "').val();"})
                Dim selstart As Integer = EZFPInputFieldBrowser.Document.InvokeScript("eval", {"var el = document.getElementById('" & EZFPInputFieldID & "'); var sel = getInputSelection(el); sel.start;"})
                Dim selend As Integer = EZFPInputFieldBrowser.Document.InvokeScript("eval", {"var el = document.getElementById('" & EZFPInputFieldID & "'); var sel = getInputSelection(el); sel.end;"})

                Dim clipContents As String = ""
                Dim remainingContents As String = ""
                Dim pasteContents As String = ""
                ' Example: value "abcdef" with selection 2 to 4 gives clip "cd" and remaining
                ' "abef". With an empty selection, both stay empty.
                If selend > selstart Then
                    clipContents = fieldcontents.Substring(selstart, selend - selstart)
                    remainingContents = fieldcontents.Substring(0, selstart) & fieldcontents.Substring(selend)
                End If
                ' Paste replaces the selection: "abcdef" with selection 2 to 4 and clipboard "X"
                ' gives "abXef". With no selection, the clipboard text is inserted at the caret.
                pasteContents = fieldcontents.Substring(0, selstart) & Clipboard.GetText & fieldcontents.Substring(selend)
                ' Backslashes, double quotes and line breaks are escaped because the value is placed
                ' inside a double-quoted JS string literal.
                pasteContents = pasteContents.Replace("\", "\\").Replace("""", "\""").Replace(vbCr, "\r").Replace(vbLf, "\n")
                remainingContents = remainingContents.Replace("\", "\\").Replace("""", "\""").Replace(vbCr, "\r").Replace(vbLf, "\n")

                ' Branches match the menu item's exact display text, including case, so renaming
                ' an item changes which branch runs.
                Select Case sender.text
                    Case Is = "Copy"
                        ' With no selection clipContents is empty. Clipboard.SetText rejects an
                        ' empty string, so the exception is caught below and the field is not
                        ' refocused.
                        Clipboard.Clear()
                        Clipboard.SetText(clipContents)
                    Case Is = "Paste"
                        execJSScript(EZFPInputFieldBrowser, "$(""#" & EZFPInputFieldID & """).val(""" & pasteContents & """);")
                    Case Is = "Cut"
                        Clipboard.Clear()
                        Clipboard.SetText(clipContents)
                        execJSScript(EZFPInputFieldBrowser, "$(""#" & EZFPInputFieldID & """).val(""" & remainingContents & """);")
                    Case Is = "Delete"
                        execJSScript(EZFPInputFieldBrowser, "$(""#" & EZFPInputFieldID & """).val(""" & remainingContents & """);")
                    Case Is = "Select all"
                        execJSScript(EZFPInputFieldBrowser, "$('#" & EZFPInputFieldID & "').select();")
                End Select
                ' Returns focus to the input after every action.
                execJSScript(EZFPInputFieldBrowser, "$('#" & EZFPInputFieldID & "').focus(); ")

            End If
        Catch ex As Exception
        End Try

    End Sub

#End Region

    Private Sub tsFolderName_Click(sender As System.Object, e As System.EventArgs) Handles tsFolderName.Click
        ' A Tag of "Y" marks the folder label as a live link. The click and hover handlers act
        ' only under that condition, opening Explorer on the trimmed label text.
        If tsFolderName.Tag = "Y" Then
            Process.Start("explorer.exe", tsFolderName.Text.Trim)
        End If
    End Sub

    Private Sub tsFolderName_MouseEnter(sender As System.Object, e As System.EventArgs) Handles tsFolderName.MouseEnter
        If tsFolderName.Tag = "Y" Then
            ' Builds a new Font each time, replacing the whole style with Underline alone;
            ' MouseLeave sets Regular alone.
            tsFolderName.Font = New System.Drawing.Font(tsFolderName.Font.FontFamily, tsFolderName.Font.Size, System.Drawing.FontStyle.Underline)
            StatusStrip1.Cursor = Cursors.Hand
        End If
    End Sub

    Private Sub tsFolderName_MouseLeave(sender As System.Object, e As System.EventArgs) Handles tsFolderName.MouseLeave
        If tsFolderName.Tag = "Y" Then
            tsFolderName.Font = New System.Drawing.Font(tsFolderName.Font.FontFamily, tsFolderName.Font.Size, System.Drawing.FontStyle.Regular)
            StatusStrip1.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' The database label always acts as a link, with no Tag check.
    ''' </summary>
    Private Sub tsDatabaseName_Click(sender As System.Object, e As System.EventArgs) Handles tsDatabaseName.Click
        displayContainingFolder(True)
    End Sub

    Private Sub tsDatabaseName_MouseEnter(sender As System.Object, e As System.EventArgs) Handles tsDatabaseName.MouseEnter
        tsDatabaseName.Font = New System.Drawing.Font(tsDatabaseName.Font.FontFamily, tsDatabaseName.Font.Size, System.Drawing.FontStyle.Underline)
        StatusStrip1.Cursor = Cursors.Hand
    End Sub

    Private Sub tsDatabaseName_MouseLeave(sender As System.Object, e As System.EventArgs) Handles tsDatabaseName.MouseLeave
        tsDatabaseName.Font = New System.Drawing.Font(tsDatabaseName.Font.FontFamily, tsDatabaseName.Font.Size, System.Drawing.FontStyle.Regular)
        StatusStrip1.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Stores the command in the timer's Tag and enables the timer, so the command runs on a later
    ''' tick instead of inside the caller's event. A second call before the tick overwrites the
    ''' first command.
    ''' </summary>
    Public Sub doMenuOptions(ByVal cmd As Integer)
        tmrMenuCommand.Tag = cmd
        tmrMenuCommand.Enabled = True
    End Sub

    Private Sub tmrMenuCommand_Tick(sender As System.Object, e As System.EventArgs) Handles tmrMenuCommand.Tick

        ' The timer is disabled first, so each request runs once.
        tmrMenuCommand.Enabled = False
        Select Case tmrMenuCommand.Tag
            Case Is = 0
                doClearRecentSearches(0)
            Case Is = 1
                doClearRecentSearches(1)
            Case Is = 2
                doConfigureSearchSettings(2)
            Case Is = 3
                doConfigureSearchSettings(3)
            Case Is = 4
                customizeVideoPlaylists()
            Case Is = 5
                doRaiseSlideshowEvent(5, "")
            Case Is = 6
                displaySettingsByValue("Tag Settings", Me)
            Case Is = 7
            ' Codes 7 to 10, and any value outside 0 to 11, are accepted but do nothing.
            Case Is = 8
            Case Is = 9
            Case Is = 10
            Case Is = 11
                doConfigureSearchSettings(11)
        End Select
    End Sub

    ''' <summary>
    ''' Sets the selected-folder parameters, clears search filters and resets the picture count.
    ''' Unless a select-all-media event is in progress, it also marks the pictures page for refresh
    ''' and points navigation at page 1 of "Selected Folders" in the current category. The page
    ''' event is raised last, after this state is ready.
    ''' </summary>
    Public Sub doShowAllImagesInFoldersEvent(Optional ByVal cmd As Integer = 0)
        Me.doPopulateSelectedFolderParams(cmd)
        clearSearchFilters()
        totalPictureCount = 0
        If Not gIsSelectAllMediaInFoldersEvent Then
            brefreshPicsPage = True
            bShowAllImagesInFolders = True
            With currentinavData
                .category = gCategory
                .page = 1
                .displayname = "Selected Folders"
                .use = True
            End With
        End If
        doRaiseImagePageEvent("", 1)
    End Sub

#Region "Public Class Module Methods"

#End Region

End Class


#Region "App Class"


#End Region ' App Class

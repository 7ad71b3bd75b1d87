' Queues videos for thumbnail generation and shows their progress in a list box, an HTML status
' page in an embedded browser and a hand-painted progress bar. Callers run init first, then
' addToQueue for each video, then initStatusPage, which builds one page row per queue entry. Three
' BackgroundWorker handlers each call doMakeVideoThumbnails with their own generator number (1, 2
' or 3). Each finished job flows through doVideoThumbWorkerCompleted into updateQueue and
' updateStats. The list box items and the MTQ array are kept index-aligned, so a queue index names
' the same video in the list, in MTQ and in the page element IDs.
Imports System.IO

Public Class frmMakeVidThumbs

    Inherits EZFPManagedContainer
    Public totVidThumbsMade As Integer = 0
    ''' <summary>
    ''' Total items, used as the divisor for the taskbar percentage and the painted bar; it is not
    ''' assigned in this class.
    ''' </summary>
    Public totalcnt As Integer
    ''' <summary>
    ''' Counts items started, raised by updateStatus; completedcnt counts items finished, raised by
    ''' updateQueue.
    ''' </summary>
    Public processcnt As Integer
    Public completedcnt As Integer
    Public bStopThumbs As Boolean
    Public updateSingle As Boolean
    Public customThumbnails As Boolean = False
    Public suppressMsg As Boolean
    Public onlyIfNeeded As Boolean
    ''' <summary>
    ''' Time of the last one-second countdown step in updateStats.
    ''' </summary>
    Public cntTimer As DateTime
    ''' <summary>
    ''' Seconds elapsed, read by updateStats for the display and by updateQueue for the
    ''' remaining-time estimate.
    ''' </summary>
    Public totalElaspedTime As Double
    Public NumThumbnailGenerators As Integer
    Public timeRemaining As Double

    ''' <summary>
    ''' Appends the URL to the list and grows MTQ by one so the new MovieThumbQueue sits at the same
    ''' index as its list item, with status 0.
    ''' </summary>
    Public Sub addToQueue(ByVal ID As Integer, ByVal url As String)
        lstThumbQueue.Items.Add(url)
        ReDim Preserve MTQ(lstThumbQueue.Items.Count - 1)
        MTQ(lstThumbQueue.Items.Count - 1) = New MovieThumbQueue
        MTQ(lstThumbQueue.Items.Count - 1).ID = ID
        MTQ(lstThumbQueue.Items.Count - 1).url = url
        MTQ(lstThumbQueue.Items.Count - 1).status = 0
    End Sub
    ''' <summary>
    ''' Resets counters, captions and timing; pass bypassClear to keep the existing queue and MTQ
    ''' entries.
    ''' </summary>
    Public Sub init(Optional ByVal bypassClear As Boolean = False)
        If Not bypassClear Then
            lstThumbQueue.Items.Clear()
            MTQ = Nothing
        End If
        Me.cbStopThumbs.Text = "Cancel"
        Me.Text = "Video Thumbnail Generator"
        tsCount.Text = ""
        tsTimeElapsed.Text = "Time Elapsed: 00:00:00"
        tsTimeRemaining.Text = "Time Remaining: 00:00:00"
        processcnt = 0
        completedcnt = 0
        recolorMe()
        ' Height becomes 60% of the working area, overriding the 65% set in the Load handler.
        Me.Height = (Screen.FromControl(Me).WorkingArea.Height * 0.6)
        Me.CenterToScreen()
        tsProgress.Invalidate()
        timeRemaining = 0
        bStopThumbs = False
        ' Get the number of thumbmail generators we need.
        Try
            ' The combo text is converted implicitly to Integer; text that will not convert raises
            ' an exception, and the Catch falls back to 2.
            NumThumbnailGenerators = Trim(frmSettings.cmboNumVideoThumbProcesses.Text)
        Catch ex As Exception
            NumThumbnailGenerators = 2
        End Try
        ' Only 1 to 3 generators are allowed because there are three worker handlers; any other
        ' value becomes 2.
        If NumThumbnailGenerators > 3 Or NumThumbnailGenerators < 1 Then
            NumThumbnailGenerators = 2
        End If
    End Sub
    ''' <summary>
    ''' Writes createthumbs.htm to the temp folder and loads it into WebBrowser1, so updateQueue can
    ''' later address each row by its index-based element IDs.
    ''' </summary>
    Public Sub initStatusPage()
        Dim sb As New System.Text.StringBuilder
        ' Start the HTML page
        doAddProcessMediaHTMLTop(sb, False)
        ' Build thumbnail placeholders
        '----------------------------
        Dim thumbSrc As String = EZFP_THUMBNAIL_PLACEHOLDER_LOCAL
        ' Makes a small copy of the placeholder image, limited to a height of 48, which the row
        ' images reference.
        Dim thumbSrcDest As String = EZFP_THUMBNAIL_PLACEHOLDER_SMALL_LOCAL
        Dim imgsize As Double = 1.0
        Dim useAspect As Boolean = False
        Dim imgWidthP As Integer = 0
        Dim imgHeightP As Integer = 0
        Dim padSize As Integer = 0
        Dim squareSize As Boolean = False
        Dim imgWidthL As Integer = 0
        Dim imgHeightL As Integer = 0
        Dim fillWhiteSpaceColor As Boolean = False
        Dim resizedImage As Bitmap = Nothing
        Dim maxWidth As Integer = 0
        Dim maxHeight As Integer = 48
        Dim addBorder As Boolean = False
        Dim addPadding As Boolean = False
        Dim addShadow As Boolean = False
        Dim useJPG As Boolean = False
        ResizeImage(thumbSrc, thumbSrcDest, imgsize, useAspect, imgWidthP, imgHeightP, padSize, squareSize, imgWidthL, imgHeightL, _
                              fillWhiteSpaceColor, resizedImage, maxWidth, maxHeight, addBorder, addPadding, _
                              addShadow, useJPG, -1, False, False)
        'Build status page
        For i As Integer = 0 To lstThumbQueue.Items.Count - 1
            ' Write the row
            '---------------
            sb.Append("<tr id='" & i & "_span' class='media-row'>")
            sb.Append("<td width='5%'>")
            sb.Append("<span class='hh1 ezfp-num'>")
            sb.Append(i + 1)
            sb.Append("</span>")
            sb.Append("</td>")
            ' Add thumbnail
            sb.Append("<td width='15%'>")
            sb.Append("<center>")
            sb.Append("<img id='" & i & "_imgp' class='ezfp-vgenimgp' src='" & EZFP_THUMBNAIL_PLACEHOLDER_SMALL & "'>")
            sb.Append("</center>")
            sb.Append("</td>")

            ' Add name
            sb.Append("<td width='80%'>")
            sb.Append("<span class='hh1 ezfp-vgen'>")
            ' Only the first NumThumbnailGenerators rows show a spinner and a bold name, matching
            ' the number of items that run at once. With 2 generators, rows 0 and 1 start as
            ' active.
            sb.Append("<span style='margin-right:10px; visibility:" & IIf(i < NumThumbnailGenerators, "visible", "hidden") & ";' id='" & i & "_img' class='glyphicon glyphicon-refresh spinning'></span>")
            sb.Append("<span id='" & i & "_lbl' style='" & IIf(i < NumThumbnailGenerators, "font-weight: bold;", "font-weight: normal;") & "'>" & lstThumbQueue.Items(i).ToString & "</span>")
            sb.Append("</span>")

            ' End the row
            '--------------
            sb.Append("</td></tr>")
        Next

        ' Finish the HTML page
        doAddProcessMediaHTMLBottom(sb, False)
        QuickWriteFile(LocalAppDataTempFolder & "\createthumbs.htm", sb.ToString, False, False)

        ' Navigate
        '---------
        elapsedTimerInit()
        ' DocumentCompleted clears bWebWait. DoEvents keeps messages flowing so that event can
        ' fire, and the loop gives up once elapsedTime() exceeds 4 so a page that never completes
        ' cannot hang the form.
        bWebWait = True
        WebBrowser1.Navigate(LocalAppDataTempFolder & "\createthumbs.htm")
        Do Until Not bWebWait
            If elapsedTime() > 4 Then
                Exit Do
            End If
            DoEvents(False)
        Loop

    End Sub
    Public Sub updateStatus()
        processcnt += 1
        updateStats()
        tsProgress.Invalidate()
    End Sub
    ''' <summary>
    ''' Shows counts and timing. With countdown set, it lowers timeRemaining by one each time more
    ''' than a second has passed since cntTimer, so the display ticks down between completions.
    ''' </summary>
    Public Sub updateStats(Optional ByVal countdown As Boolean = False)

        ' A zero or negative estimate is raised to 5, so the countdown never starts from nothing.
        If timeRemaining <= 0 Then timeRemaining = 5

        If countdown Then
            If Now.Subtract(cntTimer).TotalSeconds > 1 Then
                timeRemaining -= 1
                cntTimer = Now()
            End If
        End If

        Dim tss As TimeSpan
        Dim remain As String = ""
        Dim elapsed As String = ""
        tss = TimeSpan.FromSeconds(timeRemaining)
        remain = tss.Hours.ToString.PadLeft(2, "0") & ":" & tss.Minutes.ToString.PadLeft(2, "0") & ":" & tss.Seconds.ToString.PadLeft(2, "0")
        tss = TimeSpan.FromSeconds(totalElaspedTime)
        elapsed = tss.Hours.ToString.PadLeft(2, "0") & ":" & tss.Minutes.ToString.PadLeft(2, "0") & ":" & tss.Seconds.ToString.PadLeft(2, "0")
        tsCount.Text = "Processing: " & processcnt & " of " & totalcnt
        ' The percentage uses floating division. For example, 3 of 12 gives 25, shown as "25%" on
        ' the taskbar and in the title.
        frmMain.doUpdateMyTaskbarProgress(True, processcnt / totalcnt * 100, 100, CInt((processcnt / totalcnt) * 100) & "%")
        frmMain.setApplicationTitle(CInt((processcnt / totalcnt) * 100) & "%")
        tsTimeElapsed.Text = IIf(totalElaspedTime > 0, "Time Elapsed: " & elapsed, "")
        ' Remaining time is shown only after one item has finished, since the estimate in
        ' updateQueue needs at least one completion.
        If completedcnt > 0 Then
            tsTimeRemaining.Text = IIf(timeRemaining > 0, "Time Remaining: " & remain, "")
        End If
    End Sub
    Private Sub cbStopThumbs_Click(sender As Object, e As EventArgs) Handles cbStopThumbs.Click
        Me.cbStopThumbs.Text = "Canceling..."
        ' Only raises the flag and relabels the button; init clears the flag for the next run.
        bStopThumbs = True
        DoEvents(False)
    End Sub
    ''' <summary>
    ''' Marks the MTQ entry with the given ID as finished, then updates the list text and the HTML
    ''' row at the same index.
    ''' </summary>
    Public Sub updateQueue(ByVal ID As Integer, ByVal status As Integer, ByVal vthumbname As String)
        ' Updates the queue status
        '-------------------------
        Dim idx As Integer = -1
        idx = Array.FindIndex(MTQ, Function(_mtq As MovieThumbQueue) _mtq.ID.Equals(ID))
        If idx > -1 Then
            completedcnt += 1
            MTQ(idx).status = status
            lstThumbQueue.SetItemChecked(idx, True)
            ' Adds a "Done: " prefix and removes "Processing: ", so "(96%) clip.mp4" becomes
            ' "Done: (96%) clip.mp4".
            lstThumbQueue.Items(idx) = "Done: " & Replace(lstThumbQueue.Items(idx), "Processing: ", "")
            ' Replaces the spinning refresh icon with an OK icon on the finished row.
            execJSScript(WebBrowser1, "$(""#" & idx & "_img"").removeClass(""glyphicon-refresh"").removeClass(""spinning"").addClass(""glyphicon-ok-sign"");", False)
            If vthumbname.Length > 0 Then
                ' Backslashes are doubled so the Windows path stays intact inside the JavaScript
                ' string literal.
                execJSScript(WebBrowser1, "$(""#" & idx & "_imgp"").attr(""src"", """ & Replace(vthumbname, "\", "\\") & """);", False)
            End If
            ' Scrolls the finished row into view only when it is not already visible.
            execJSScript(WebBrowser1, "var pElement = document.getElementById('" & idx & "_span'); if (!isScrolledIntoView(pElement)){scrollElementIntoView('#" & idx & "_span', 0);}", False)
        End If
        ' Estimate of seconds left: average seconds per finished item times the items still
        ' counted as left, using MTQ.Length. Example: 11 entries, 4 completed, 80 s elapsed
        ' gives ((11 - 4) / 4) * 80 = 140 s.
        timeRemaining = ((MTQ.Length - completedcnt) / completedcnt) * CInt(totalElaspedTime)
        updateStats()
    End Sub
    ''' <summary>
    ''' The worker reports a queue index through ProgressPercentage, and idx receives it. Each
    ''' report adds one grid cell's share of 100 to the percentage prefix on that list item.
    ''' </summary>
    Private Sub updateVidThumbProgress(ByRef idx As Integer)
        ' Updates UI with percent total progress to completion
        '-----------------------------------------------------
        Dim txt As String = lstThumbQueue.Items(idx)
        ' The result is rounded to an integer. For a grid of 4 columns and 3 rows, 100 / 12 = 8.33
        ' becomes 8.
        Dim basePercent As Integer = 100 / (vtc.tcols * vtc.trows)
        txt = Replace(txt, "Processing: ", "")
        If InStr(1, txt, "%)") <= 0 Then
            txt = "(" & basePercent & "%) " & txt
        Else
            ' The percentage is read from the first space-delimited token. "(16%) clip.mp4" gives
            ' 16, plus 8 makes 24, and the total is capped at 100.
            Dim curPercent As Integer = CType(Replace(Replace(Replace(Mid(txt, 1, InStr(txt, " ") - 1), "(", ""), ")", ""), "%", ""), Integer) + basePercent
            If curPercent > 100 Then curPercent = 100
            txt = "(" & curPercent & "%) " & Mid(txt, InStr(txt, " ") + 1)
        End If
        lstThumbQueue.Items(idx) = txt
    End Sub
    Private Sub bwMakeVideoThumbnails1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwMakeVideoThumbnails1.DoWork
        ' e.Argument is accessed late-bound, so any object passed to RunWorkerAsync needs these
        ' members. The 1 marks this as generator one.
        Dim retVal As Boolean = doMakeVideoThumbnails(e.Argument.ID, e.Argument.thumbName, e.Argument.thumbPath, _
                                                      e.Argument.movieName, 1, e.Argument.idx, e.Argument.highRes, True, True, e.Argument.onlyIfNeeded, e.Argument.updateSingle, e.Argument.suppressMsg, e.Argument.useMPC, customThumbnails)
        ' Packs the fields into one UDELIM-joined string: ID, path, name, result and movie name.
        ' doVideoThumbWorkerCompleted splits them by these positions.
        e.Result = e.Argument.ID & UDELIM & e.Argument.thumbPath & UDELIM & e.Argument.thumbName & UDELIM & retVal & UDELIM & e.Argument.movieName
    End Sub
    Private Sub bwMakeVideoThumbnails1_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwMakeVideoThumbnails1.ProgressChanged
        ' Updates the UI progress for one of the thumbgeneration processes
        '------------------------------------------------------------------
        updateVidThumbProgress(e.ProgressPercentage)
    End Sub
    ''' <summary>
    ''' Runs on the UI thread from each worker's RunWorkerCompleted event.
    ''' </summary>
    Private Sub doVideoThumbWorkerCompleted(ByVal result As String)
        ' Completed a thumbgeneration process
        '------------------------------------
        Dim ret As String() = Split(result, UDELIM)
        ' Path and file name are joined directly, so thumbPath must already end with a directory
        ' separator.
        Dim imgsrc As String = ret(1) & ret(2)
        If File.Exists(imgsrc) Then
            If vtc.useheader Then
                doAddWatermarksToThumbnail(imgsrc, True, False)
            End If
            ' Standard thumbnails are registered and pushed to the main page. Custom ones only
            ' have their display URI changed by getRandomURI.
            If Not customThumbnails Then
                g_VideoThumbnailTools.addNewThumbnail(ret(4), ret(0), imgsrc, False, True)
                frmMain.doUpdateMovieThumbnailOnPage(imgsrc, CType(ret(0), Integer), 0, 0, True, False)
            Else
                imgsrc = getRandomURI(imgsrc)
            End If
        End If
        ' Status 2 is written into MTQ. imgsrc is passed even when the file was not found, so the
        ' row image is still pointed at it.
        updateQueue(CType(ret(0), Integer), 2, imgsrc)
    End Sub
    Private Sub bwMakeVideoThumbnails1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwMakeVideoThumbnails1.RunWorkerCompleted
        doVideoThumbWorkerCompleted(e.Result)
    End Sub

    Private Sub bwMakeVideoThumbnails2_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwMakeVideoThumbnails2.DoWork
        Dim retVal As Boolean = doMakeVideoThumbnails(e.Argument.ID, e.Argument.thumbName, e.Argument.thumbPath, _
                                                      e.Argument.movieName, 2, e.Argument.idx, e.Argument.highRes, True, True, e.Argument.onlyIfNeeded, e.Argument.updateSingle, e.Argument.suppressMsg, e.Argument.useMPC, customThumbnails)
        e.Result = e.Argument.ID & UDELIM & e.Argument.thumbPath & UDELIM & e.Argument.thumbName & UDELIM & retVal & UDELIM & e.Argument.movieName
    End Sub
    Private Sub bwMakeVideoThumbnails2_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwMakeVideoThumbnails2.ProgressChanged
        updateVidThumbProgress(e.ProgressPercentage)
    End Sub
    Private Sub bwMakeVideoThumbnails2_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwMakeVideoThumbnails2.RunWorkerCompleted
        doVideoThumbWorkerCompleted(e.Result)
    End Sub

    Private Sub bwMakeVideoThumbnails3_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwMakeVideoThumbnails3.DoWork
        Dim retVal As Boolean = doMakeVideoThumbnails(e.Argument.ID, e.Argument.thumbName, e.Argument.thumbPath,
                                                      e.Argument.movieName, 3, e.Argument.idx, e.Argument.highRes, True, True, e.Argument.onlyIfNeeded, e.Argument.updateSingle, e.Argument.suppressMsg, e.Argument.useMPC, customThumbnails)
        e.Result = e.Argument.ID & UDELIM & e.Argument.thumbPath & UDELIM & e.Argument.thumbName & UDELIM & retVal & UDELIM & e.Argument.movieName
    End Sub
    Private Sub bwMakeVideoThumbnails3_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwMakeVideoThumbnails3.ProgressChanged
        updateVidThumbProgress(e.ProgressPercentage)
    End Sub
    Private Sub bwMakeVideoThumbnails3_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwMakeVideoThumbnails3.RunWorkerCompleted
        doVideoThumbWorkerCompleted(e.Result)
    End Sub

    Private Sub frmMakeVidThumbs_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Unloads the status page when the form closes.
        doNavigateBlankPage(WebBrowser1)
    End Sub

    Private Sub rbMakeThumbsSelection2_CheckedChanged(sender As Object, e As EventArgs) Handles rbMakeThumbsSelection2.CheckedChanged
        ' Both radio handlers read rbMakeThumbsSelection2, so onlyIfNeeded is true exactly when
        ' the second option is selected, whichever button fired.
        onlyIfNeeded = Me.rbMakeThumbsSelection2.Checked
        DoEvents(False)
    End Sub

    Private Sub rbMakeThumbsSelection1_CheckedChanged(sender As Object, e As EventArgs) Handles rbMakeThumbsSelection1.CheckedChanged
        onlyIfNeeded = Me.rbMakeThumbsSelection2.Checked
        DoEvents(False)
    End Sub

    Private Sub tsProgress_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles tsProgress.Paint
        Dim c As Color
        ' Sums the R, G and B values of the main background. A sum above 200 counts as light and
        ' uses a stronger shift (120) for the border colour; darker backgrounds use 40.
        If CInt(System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cMainBackcolor).R) + CInt(System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cMainBackcolor).G) + CInt(System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cMainBackcolor).B) > 200 Then
            calcHighlightBorder(g_programColors.cMainBackcolor, Nothing, 40, True)
            c = calcHighlightBorder(g_programColors.cMainBackcolor, Nothing, 120, True)
        Else
            calcHighlightBorder(g_programColors.cMainBackcolor, Nothing, 70, True)
            c = calcHighlightBorder(g_programColors.cMainBackcolor, Nothing, 40, True)
        End If
        Using b As New SolidBrush(Color.White)
            e.Graphics.FillRectangle(b, New Rectangle(1, 1, Me.tsProgress.Width - 2, Me.tsProgress.Height - 2))
        End Using
        ControlPaint.DrawBorder(e.Graphics, New Drawing.Rectangle(0, 0, Me.tsProgress.Width, Me.tsProgress.Height), c, 1, ButtonBorderStyle.Solid, c, 1, ButtonBorderStyle.Solid, c, 1, ButtonBorderStyle.Solid, c, 1, ButtonBorderStyle.Solid)
        Using b As New SolidBrush(calcHighlightBorder(g_programColors.cMainBackcolor, Nothing, 40, True))
            ' Fill width is (Width - 2) * processcnt / (totalcnt + 1). The +1 avoids dividing by
            ' zero. For example, width 202, 5 done and 9 total gives 200 * 5 / 10 = 100 pixels.
            e.Graphics.FillRectangle(b, New Rectangle(1, 1, CInt(((Me.tsProgress.Width - 2) * (processcnt / (totalcnt + 1)))), Me.tsProgress.Height - 2))
        End Using
    End Sub

    Private Sub StatusStrip1_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles StatusStrip1.Paint
        ' Only the top edge has width 1, so this draws a single gray line along the top of the
        ' status strip.
        ControlPaint.DrawBorder(e.Graphics, New Drawing.Rectangle(0, 0, Me.StatusStrip1.Width, Me.StatusStrip1.Height), Color.Gray, 0, ButtonBorderStyle.Solid, Color.Gray, 1, ButtonBorderStyle.Solid, Color.Gray, 0, ButtonBorderStyle.Solid, Color.Gray, 0, ButtonBorderStyle.Solid)
    End Sub

    Private Sub frmMakeVidThumbs_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        doFadeOutForm(Me, True)
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(sender As Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        ' Ends the wait loop in initStatusPage.
        bWebWait = False
    End Sub

    Private Sub frmMakeVidThumbs_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Width = (Screen.FromControl(Me).WorkingArea.Width * 0.65)
        Me.Height = (Screen.FromControl(Me).WorkingArea.Height * 0.65)
        ' Centres the form within the working area's size at 65% of its width and height; init
        ' later resizes and recentres it.
        Me.Left = (Screen.FromControl(Me).WorkingArea.Width - Me.Width) / 2
        Me.Top = (Screen.FromControl(Me).WorkingArea.Height - Me.Height) / 2
    End Sub
End Class

' Queues background hover-preview generation for videos, writes a "Video Not Found" overlay into
' page HTML, and keeps the back/forward toolbar buttons in step with the separate image and video
' history lists. The history helpers record a changed search page by rewriting the newest history
' entry and passing it back through the matching add routine. A wizard overlay is shown or hidden
' by running jQuery in the browser for the current media type.
Option Strict On

Imports System.IO

Partial Public Class frmMain
    Inherits EZFPExtendedForm

    '----------------------------------------------------------------------------------------------
    '--------------------------Begin Video Applications--------------------------------------------
    '----------------------------------------------------------------------------------------------

    Private Sub doAddVideoToPreviewThumbnailCollection(ByVal id As Integer, ByVal duration As Integer, ByVal videoname As String, ByVal videowidth As Integer, ByVal videoheight As Integer)

        ' Any failure, such as non-numeric text in the settings boxes reaching CDbl, is swallowed,
        ' so that video just gets no preview queued.
        Try
            Dim vExt As String = LCase(Path.GetExtension(videoname))
            ' MP3 files have no picture to preview, so they are skipped.
            If vExt = ".mp3" Then Exit Sub
            Dim vPath As String = videoname
            Dim useFFMpeg As Boolean = False
            Dim vName As String = getVideoThumbnailPreviewFilename(vPath, useFFMpeg)
            ' An existing preview file on disk means the work is already done.
            If File.Exists(vName) Then Exit Sub
            'check for the file in the background worker collection, if not in progress then queue it

            If g_videoThumbPreviewDict.ContainsKey(CStr(id)) Then Exit Sub


            Dim vdo As webpageDisplaySettings = doGetWebpageDisplaySettings(pageDisplaySettingsKey.videos)

            Dim d As New videoThumbPreviewData
            d.id = id
            d.duration = duration
            d.videoname = videoname
            d.completed = False
            d.videoheight = videoheight
            d.videowidth = videowidth

            ' Scales the base size from the settings form by the videos page thumbnail percentage,
            ' e.g. 320 at thumbSize 50 gives 320 * 50 / 100 = 160.
            d.width = CInt(CDbl(My.Forms.frmSettings.txtVidThumbWidth.Text) * vdo.thumbSize / 100)
            d.height = CInt(CDbl(My.Forms.frmSettings.txtVidThumbHeight.Text) * vdo.thumbSize / 100)
            d.ezfphoverpreviewgifhq = My.Forms.frmSettings.chkBackgroundGenerateVideoPreviewHighQuality.Checked
            ' The id goes in as a string key, the same form checked against
            ' g_videoThumbPreviewDict above, so a given id is queued once.
            doThumbnailPreviewWorkerCommand(1, CStr(id), d)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub doAddVideoNotFoundOverlay(ByRef videoExists As Boolean, ByRef vPageHTML As System.Text.StringBuilder, ByRef vid As String)
        ' Both the missing file and the highlight setting are needed; vid becomes the wrapper
        ' span's element id.
        If Not videoExists And g_videoDisplayObject.chkHighlightVideoNotFound Then
            vPageHTML.Append("<span id='" & vid & "' class='ezfp-centerme ezfp-vnfc'>")
            vPageHTML.Append("<span class='hh2bold ezfp-centerme ezfp-vnfo'>Video Not Found</span>")
            vPageHTML.Append("</span>")
        End If
    End Sub

    '----------------------------------------------------------------------------------------------
    '--------------------------Begin Image Applications--------------------------------------------
    '----------------------------------------------------------------------------------------------

    Public Sub doToggleNavigationControls(ByVal imediaType As Integer, Optional ByVal isUserNavEvent As Boolean = False)
        Select Case imediaType
            Case 0
                ' Outside user navigation, the position jumps to the newest entry, e.g. Count 3
                ' gives position 2: back on, forward off. With an empty list the position becomes
                ' -1 and both buttons turn off.
                If Not isUserNavEvent Then ezfp_VideoHistoryPosition = ezfp_VideoHistoryCollection.Count - 1
                If ezfp_VideoHistoryCollection.Count > 1 And ezfp_VideoHistoryPosition > 0 Then
                    tbNavBack.Enabled = True
                Else
                    tbNavBack.Enabled = False
                End If
                If ezfp_VideoHistoryPosition = ezfp_VideoHistoryCollection.Count - 1 Then
                    tbNavForward.Enabled = False
                Else
                    tbNavForward.Enabled = True
                End If
            Case 1
                ' Same rules as the video case, applied to the image history.
                If Not isUserNavEvent Then ezfp_ImageHistoryPosition = ezfp_ImageHistoryCollection.Count - 1
                If ezfp_ImageHistoryCollection.Count > 1 And ezfp_ImageHistoryPosition > 0 Then
                    tbNavBack.Enabled = True
                Else
                    tbNavBack.Enabled = False
                End If
                If ezfp_ImageHistoryPosition = ezfp_ImageHistoryCollection.Count - 1 Then
                    tbNavForward.Enabled = False
                Else
                    tbNavForward.Enabled = True
                End If
        End Select
    End Sub

    Private Sub addImageSearchPageToHistory(ByVal page As Integer)
        ' Nothing to update without history, and during a back/forward move the entries must not
        ' be rewritten.
        If ezfp_ImageHistoryCollection.Count = 0 Or gIsNavigationHistoryEvent Then Exit Sub
        Try
            Dim isUpdate As Boolean = False
            ' Only the newest entry is changed in place, so earlier history keeps the pages it
            ' had.
            Dim oldImg As ImageHistoryObj = ezfp_ImageHistoryCollection(ezfp_ImageHistoryCollection.Count - 1)
            If Not oldImg.page = page Then
                oldImg.page = page
                isUpdate = True
            End If
            ' Re-adding happens only when the page number actually differs.
            If isUpdate Then addImageNavObjToCollection(oldImg, False)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub addVideoSearchPageToHistory(ByVal page As Integer)
        ' Mirrors the image version, using the video history list.
        If ezfp_VideoHistoryCollection.Count = 0 Or gIsNavigationHistoryEvent Then Exit Sub
        Try
            Dim isUpdate As Boolean = False
            Dim oldImg As VideoHistoryObj = ezfp_VideoHistoryCollection(ezfp_VideoHistoryCollection.Count - 1)
            If Not oldImg.page = page Then
                oldImg.page = page
                isUpdate = True
            End If
            If isUpdate Then addVideoNavObjToCollection(oldImg, False)
        Catch ex As Exception

        End Try
    End Sub

    Public Sub ToggleWizardOverlay(show As Boolean)
        ' Movies use WebBrowser1; every other media type uses WebBrowser2.
        Dim wv As EZFP_Webbrowser = If(mediaType = mediaTypes.movies, WebBrowser1, WebBrowser2)
        ' Builds, for example, "$('div.wizard-overlay').show();", which needs jQuery loaded on the
        ' page.
        Dim jScript As String = "$('div.wizard-overlay')." & If(show, "show", "hide") & "();"
        execJSScript(wv, jScript, False)
    End Sub

End Class

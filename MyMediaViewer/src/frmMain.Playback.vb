Partial Public Class frmMain
    Inherits EZFPExtendedForm

    ''' <summary>The "play with" drop-down of the video and bookmark menus (made in frmMain_Load).</summary>
    Public g_PlayVideoMenuStrip As PlayVideoMenuStrip

    ''' <summary>
    ''' Adds a bookmark (a clip starting and ending at secs) to a video, with its thumbnail, and
    ''' sets the video's has-bookmarks flag (movies.renamed). The clip creator marks the start of
    ''' each joined video this way.
    ''' </summary>
    Public Sub GlobalCreateVideoBookmark(ByVal videoID As Integer, ByVal secs As Integer)
        Try
            Dim videos As List(Of movies) = getVideosBySQLHelper("SELECT * FROM movies WHERE ID = {0}", videoID)
            If videos.Count = 0 Then Exit Sub
            Dim v As movies = videos(0)
            Dim newClipID As Integer = getNextVideoClipId(False)
            Dim desc As String = stripCharacters(secs & "_" & Replace(v.filename, " ", "_"))
            desc = Mid(desc.Replace("'", "").Replace("""", "").Trim, 1, 255)

            ExecSQL("INSERT INTO videoclips (ID, checksum, videoid, description, fullpath, filename, starttime, endtime) VALUES ({0}, {1}, {2}, {3}, {4}, {5}, {6}, {7})",
                    newClipID, If(v.checksum, ""), v.ID, desc, v.fullpath, v.filename, secs, secs)

            Dim vthumbProps As New vthumbnailProps
            vthumbProps.width = frmSettings.txtVidThumbWidth.Text / IIf(frmSettings.chkBookmarkDetail.Checked = True, 1, 2)
            vthumbProps.height = frmSettings.txtVidThumbHeight.Text / IIf(frmSettings.chkBookmarkDetail.Checked = True, 1, 2)
            vthumbProps.starttime = secs
            genSnapshotThumb(ezfpVideoClipFolder & newClipID & ".jpg", vthumbProps, False, False, v.fullpath & v.filename)

            ExecSQL("UPDATE movies SET renamed = {0} WHERE ID = {1}", True, v.ID)
        Catch ex As Exception
        End Try
    End Sub

End Class

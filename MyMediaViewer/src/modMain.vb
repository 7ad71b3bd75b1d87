Module modMain

    ''' <summary>
    ''' Shows msg in the page header's matching-content link, or hides the link when msg is empty.
    ''' mtype 0 is the video page (its link leads to images), 1 the picture page (to videos), and
    ''' ezfpMediaType.VIDEOCLIPS the video page's clips link. fadeIn fades a newly found message in;
    ''' a page that has just loaded shows it at once.
    ''' </summary>
    Public Sub doToggleMediaContentLink(ByVal mtype As Integer, ByVal msg As String, ByVal wb As WebBrowser, Optional ByVal fadeIn As Boolean = True)
        Try
            If IsNothing(msg) Then msg = ""
            Dim ele As String = "#ezfpheader-content-link"
            Dim icon As String
            If mtype = ezfpMediaType.VIDEOCLIPS Then
                ele &= "-videoclips"
                icon = g_searchMatchingContent.videoIcon
            ElseIf mtype = 0 Then
                icon = g_searchMatchingContent.imageIcon
            Else
                icon = g_searchMatchingContent.videoIcon
            End If

            Dim js As String
            If msg.Trim.Length > 0 Then
                js = "$(""" & ele & """).html(""" & EscapeHTML(icon & msg) & """)"
                js &= If(fadeIn, ".css('display','none').fadeIn(400, function(){ $(this).css('display','inline-block'); });", ".css('display','inline-block');")
            Else
                js = "$(""" & ele & """).css('display','none');"
            End If
            execJSScript(wb, js, False)
        Catch ex As Exception
        End Try
    End Sub

End Module

' Stand-in for the EazyFlixPix update server (the address in PriveVan's UpdateServerURL setting).
' Usage: EZFPUpdateServer <port> <folder>. Listens on 127.0.0.1 only and answers PriveVan's calls:
'   GET  /eazyflixpix/ezfpclient_updates.zip  the file of that name in <folder>
'   POST /adminphp/get_backup_update_url      the address of the backup copy, <folder>\backup\ezfpclient_updates.zip,
'                                             or an empty answer when there is none
'   GET  /backup/ezfpclient_updates.zip       that backup copy
Module EZFPUpdateServer

    Function Main(args As String()) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: EZFPUpdateServer <port> <folder>")
            Return 1
        End If
        Dim baseURL As String = "http://127.0.0.1:" & CInt(args(0)) & "/"
        Dim folder As String = Path.GetFullPath(args(1))
        Dim listener As New HttpListener
        listener.Prefixes.Add(baseURL)
        listener.Start()
        Console.WriteLine("listening on " & baseURL & " serving " & folder)

        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            Try
                Dim file As String = ""
                Dim answer As String = Nothing
                Select Case ctx.Request.Url.AbsolutePath.ToLowerInvariant
                    Case "/eazyflixpix/ezfpclient_updates.zip"
                        file = Path.Combine(folder, "ezfpclient_updates.zip")
                    Case "/backup/ezfpclient_updates.zip"
                        file = Path.Combine(folder, "backup", "ezfpclient_updates.zip")
                    Case "/adminphp/get_backup_update_url"
                        answer = ""
                        If ctx.Request.HttpMethod = "POST" AndAlso System.IO.File.Exists(Path.Combine(folder, "backup", "ezfpclient_updates.zip")) Then
                            answer = baseURL & "backup/ezfpclient_updates.zip"
                        End If
                End Select
                Console.WriteLine(ctx.Request.HttpMethod & " " & ctx.Request.Url.AbsolutePath)

                If answer IsNot Nothing Then
                    Dim b As Byte() = Text.Encoding.UTF8.GetBytes(answer)
                    ctx.Response.ContentType = "text/plain"
                    ctx.Response.ContentLength64 = b.Length
                    ctx.Response.OutputStream.Write(b, 0, b.Length)
                ElseIf file.Length > 0 AndAlso System.IO.File.Exists(file) Then
                    ctx.Response.ContentType = "application/zip"
                    Using fs As New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.Read)
                        ctx.Response.ContentLength64 = fs.Length
                        fs.CopyTo(ctx.Response.OutputStream)
                    End Using
                Else
                    ctx.Response.StatusCode = 404
                End If
            Catch ex As Exception
                Console.Error.WriteLine(ex.Message)
            End Try
            Try
                ctx.Response.Close()
            Catch ex As Exception
            End Try
        Loop
    End Function

End Module

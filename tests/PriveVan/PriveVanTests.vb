'PriveVan's jobs, each started as the program is: PriveVan.exe <argument> under Mono.
Public Class PriveVanTests

    <Fact>
    Public Sub UpdateDownloadsExtractsAndRunsEZFPUtility()
        Using pv As New PriveVanProgram
            PriveVanProgram.MakeUpdateZip(Path.Combine(pv.ServerFolder, "ezfpclient_updates.zip"), "new")
            File.WriteAllText(pv.FilePath("EazyFlixPix.exe"), "old")
            pv.StartServer()
            Assert.Equal(0, pv.Run("-update"))
            Assert.Equal("plugins new", pv.ReadFile("plugins/readme.txt"))
            Assert.False(File.Exists(pv.FilePath("ezfpclient_updates.zip")))
            Assert.True(PriveVanProgram.WaitFor(Function() pv.ReadFile("EazyFlixPix.exe") = "new"), "EZFPUtility did not rename EazyFlixPix.tmp")
            Assert.False(File.Exists(pv.FilePath("EazyFlixPix.tmp")))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateFallsBackToBackupServer()
        Using pv As New PriveVanProgram
            PriveVanProgram.MakeUpdateZip(Path.Combine(pv.ServerFolder, "backup", "ezfpclient_updates.zip"), "backup")
            pv.StartServer()
            Assert.Equal(0, pv.Run("-update"))
            Assert.Equal("plugins backup", pv.ReadFile("plugins/readme.txt"))
            Assert.True(PriveVanProgram.WaitFor(Function() pv.ReadFile("EazyFlixPix.exe") = "backup"))
        End Using
    End Sub

    'An update zip over 21.5 MB sent chunked (no Content-Length) by a server of the test's own
    <Fact>
    Public Sub UpdateDownloadsALargeZipSentWithoutContentLength()
        Using pv As New PriveVanProgram, site As New Net.HttpListener
            Dim zip As String = Path.Combine(pv.ServerFolder, "ezfpclient_updates.zip")
            PriveVanProgram.MakeUpdateZip(zip, "chunked", 22000000)
            site.Prefixes.Add("http://127.0.0.1:" & pv.Port & "/")
            site.Start()
            site.BeginGetContext(Sub(ar)
                                     Try
                                         Dim c As Net.HttpListenerContext = site.EndGetContext(ar)
                                         c.Response.SendChunked = True
                                         Dim data() As Byte = File.ReadAllBytes(zip)
                                         c.Response.OutputStream.Write(data, 0, data.Length)
                                         c.Response.Close()
                                     Catch ex As Exception
                                     End Try
                                 End Sub, Nothing)
            Assert.Equal(0, pv.Run("-update"))
            Assert.Equal("plugins chunked", pv.ReadFile("plugins/readme.txt"))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateLocalExtractsTheZipInTheFolder()
        Using pv As New PriveVanProgram
            PriveVanProgram.MakeUpdateZip(pv.FilePath("ezfpclient_updates.zip"), "local")
            Assert.Equal(0, pv.Run("-updatelocal"))
            Assert.Equal("plugins local", pv.ReadFile("plugins/readme.txt"))
            Assert.False(File.Exists(pv.FilePath("ezfpclient_updates.zip")))
            Assert.True(PriveVanProgram.WaitFor(Function() pv.ReadFile("EazyFlixPix.exe") = "local"))
        End Using
    End Sub

    <Fact>
    Public Sub GrantAccessRunsEZFPUtility()
        Using pv As New PriveVanProgram
            File.WriteAllText(pv.FilePath("ezfp_dpi.ini"), "[96]")
            File.SetAttributes(pv.FilePath("ezfp_dpi.ini"), FileAttributes.ReadOnly)
            File.WriteAllText(pv.FilePath("EazyFlixPix.tmp"), "pending")
            File.WriteAllText(pv.FilePath("DotNetZip.dll.PendingOverwrite"), "old")
            Assert.Equal(0, pv.Run("-grantaccess"))
            Assert.True(PriveVanProgram.WaitFor(Function() pv.ReadFile("EazyFlixPix.exe") = "pending"))
            Assert.False(File.Exists(pv.FilePath("DotNetZip.dll.PendingOverwrite")))
            Assert.Equal(0, File.GetAttributes(pv.FilePath("ezfp_dpi.ini")) And FileAttributes.ReadOnly)
            Assert.False(File.Exists(pv.FilePath("plugins/readme.txt")))
        End Using
    End Sub

    <Theory>
    <InlineData("")>
    <InlineData("-open")>
    Public Sub NoOrOtherArgumentExits(argument As String)
        Using pv As New PriveVanProgram
            PriveVanProgram.MakeUpdateZip(pv.FilePath("ezfpclient_updates.zip"), "local")
            File.WriteAllText(pv.FilePath("EazyFlixPix.tmp"), "pending")
            Assert.Equal(0, pv.Run(argument))
            Threading.Thread.Sleep(1500)
            Assert.True(File.Exists(pv.FilePath("ezfpclient_updates.zip")))
            Assert.True(File.Exists(pv.FilePath("EazyFlixPix.tmp")))
            Assert.False(File.Exists(pv.FilePath("EazyFlixPix.exe")))
            Assert.False(File.Exists(pv.FilePath("plugins/readme.txt")))
        End Using
    End Sub

End Class

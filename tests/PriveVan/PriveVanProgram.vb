Imports System.Net
Imports System.Net.Sockets
Imports Ionic.Zip

'Runs PriveVan.exe (and the stand-in update server) as programs under Mono, each in a folder of its own.
Public Class PriveVanProgram
    Implements IDisposable

    Public Const DefaultServerURL As String = "https://www.flixpix-updates.example/"
    Public ReadOnly Folder As String
    Public ReadOnly ServerFolder As String
    Public ReadOnly Port As Integer
    Private server As Process

    Private Shared ReadOnly Property BuildFolder As String
        Get
            Return AppDomain.CurrentDomain.BaseDirectory
        End Get
    End Property

    Public Sub New()
        Dim root As String = Path.Combine(Path.GetTempPath(), "ezfp-tests", Guid.NewGuid.ToString("N"))
        Folder = Path.Combine(root, "EazyFlixPix")
        ServerFolder = Path.Combine(root, "server")
        Directory.CreateDirectory(Folder)
        Directory.CreateDirectory(ServerFolder)
        For Each f As String In Directory.GetFiles(BuildFolder)
            Dim name As String = Path.GetFileName(f)
            If name.StartsWith("xunit", StringComparison.OrdinalIgnoreCase) OrElse name.StartsWith("EazyFlixPix.Tests") Then Continue For
            If name.EndsWith(".dll") OrElse name = "PriveVan.exe" OrElse name = "EZFPUtility.exe" Then
                File.Copy(f, Path.Combine(Folder, name))
            End If
        Next
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Port = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        'The update server's address comes from the UpdateServerURL setting; point it at this machine
        Dim config As String = File.ReadAllText(Path.Combine(BuildFolder, "PriveVan.exe.config"))
        Assert.Contains(DefaultServerURL, config)
        File.WriteAllText(Path.Combine(Folder, "PriveVan.exe.config"), config.Replace(DefaultServerURL, "http://127.0.0.1:" & Port & "/"))
    End Sub

    Private Shared Function mono(args As String) As ProcessStartInfo
        Dim si As New ProcessStartInfo("mono", args)
        si.UseShellExecute = False
        si.EnvironmentVariables("MONO_IOMAP") = "all"
        Return si
    End Function

    Public Sub StartServer()
        Dim si As ProcessStartInfo = mono("""" & Path.Combine(BuildFolder, "EZFPUpdateServer.exe") & """ " & Port & " """ & ServerFolder & """")
        si.RedirectStandardOutput = True
        server = Process.Start(si)
        Dim line As String = server.StandardOutput.ReadLine()
        Assert.StartsWith("listening", line)
    End Sub

    'Starts PriveVan.exe with the given arguments and waits for it to end; returns its exit code
    Public Function Run(ParamArray args As String()) As Integer
        Dim si As ProcessStartInfo = mono("""" & Path.Combine(Folder, "PriveVan.exe") & """ " & String.Join(" ", args))
        si.WorkingDirectory = Folder
        Using p As Process = Process.Start(si)
            If Not p.WaitForExit(60000) Then
                p.Kill()
                Throw New TimeoutException("PriveVan.exe " & String.Join(" ", args) & " did not end")
            End If
            Return p.ExitCode
        End Using
    End Function

    Public Function FilePath(name As String) As String
        Return Path.Combine(Folder, name)
    End Function

    Public Function ReadFile(name As String) As String
        Return If(File.Exists(FilePath(name)), File.ReadAllText(FilePath(name)), Nothing)
    End Function

    'EZFPUtility runs on after PriveVan has ended
    Public Shared Function WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 15) As Boolean
        Dim until As DateTime = Now.AddSeconds(seconds)
        Do Until condition()
            If Now > until Then Return False
            Threading.Thread.Sleep(100)
        Loop
        Return True
    End Function

    'An update as the server would hold it: a new EazyFlixPix.exe as .tmp, a file in a subfolder and
    'enough stored data to pass PriveVan's 1,000,000-byte check on downloads (or fillerSize bytes)
    Public Shared Sub MakeUpdateZip(zipFile As String, version As String, Optional fillerSize As Integer = 1000000)
        Directory.CreateDirectory(Path.GetDirectoryName(zipFile))
        Dim filler(fillerSize) As Byte
        Dim r As New Random(7)
        r.NextBytes(filler)
        Using z As New ZipFile
            z.CompressionLevel = Ionic.Zlib.CompressionLevel.None
            z.AddEntry("EazyFlixPix.tmp", version)
            z.AddEntry("plugins/readme.txt", "plugins " & version)
            z.AddEntry("filler.bin", filler)
            z.Save(zipFile)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If server IsNot Nothing Then
            Try
                server.Kill()
                server.WaitForExit(5000)
            Catch ex As Exception
            End Try
            server.Dispose()
        End If
        Try
            Directory.Delete(Path.GetDirectoryName(Folder), True)
        Catch ex As Exception
        End Try
    End Sub
End Class

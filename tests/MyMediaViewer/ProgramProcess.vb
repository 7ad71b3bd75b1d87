Imports System.Data.SqlServerCe
Imports System.Drawing
Imports System.Text
Imports System.Xml.Linq
Imports System.Text.RegularExpressions
Imports Ionic.Zip

'EazyFlixPix run as a program, `mono EazyFlixPix.exe <arguments>` in a program folder of its own as
'the README starts it, for what only a real start shows: frmSplash's command line, a second copy and
'the end of the program. The servers of EazyFlixPix.exe.config point at a closed port on
'127.0.0.1. Windows and keys go through xdotool on the test's X display.
Public Class ProgramProcess
    Implements IDisposable

    Public ReadOnly Folder As String
    Private ReadOnly copies As New List(Of Process)
    Private ReadOnly output As New StringBuilder

    Public Sub New()
        Folder = Path.Combine(Path.GetTempPath(), "ezfp-tests", Guid.NewGuid.ToString("N"), "EazyFlixPix")
        Directory.CreateDirectory(Folder)
        Dim build As String = AppDomain.CurrentDomain.BaseDirectory
        For Each f As String In Directory.GetFiles(build)
            Dim name As String = Path.GetFileName(f)
            If name.StartsWith("xunit", StringComparison.OrdinalIgnoreCase) OrElse name.StartsWith("EazyFlixPix.Tests") Then Continue For
            If name.EndsWith(".dll") OrElse {"EazyFlixPix.exe", "PriveVan.exe", "EZFPUtility.exe", "EazyImageThumbnailGenerator.exe", "explorer.exe"}.Contains(name) Then
                File.Copy(f, Path.Combine(Folder, name))
            End If
        Next
        If File.Exists(Path.Combine(build, "mtn.exe")) Then
            Directory.CreateDirectory(Path.Combine(Folder, "plugins", "mtn"))
            File.Copy(Path.Combine(build, "mtn.exe"), Path.Combine(Folder, "plugins", "mtn", "mtn.exe"))
        End If
        'The plugin folders the build makes beside the program (MakePluginFolders)
        For Each d As String In {"jquery.animateSprite", Path.Combine("colorbox", "images"), Path.Combine("fancytree", "skin-eazyflixpix"), "slickgrid", "jquery-colorpicker"}
            Directory.CreateDirectory(Path.Combine(Folder, "plugins", d))
        Next
        'frmSplash only checks that it is there
        File.WriteAllText(Path.Combine(Folder, "sqlceca40.dll"), "placeholder")
        Dim config As String = File.ReadAllText(Path.Combine(build, "EazyFlixPix.exe.config"))
        File.WriteAllText(Path.Combine(Folder, "EazyFlixPix.exe.config"), Regex.Replace(config, "(<value>)https?://[^/<]+/", "$1http://127.0.0.1:9/"))
    End Sub

    Public Function FilePath(ParamArray names As String()) As String
        Return Path.Combine({Folder}.Concat(names).ToArray)
    End Function

    'Starts a copy of the program; it is killed at the end of the test if it is still running
    Public Function Start(ParamArray args As String()) As Process
        Dim si As New ProcessStartInfo("mono", "EazyFlixPix.exe " & String.Join(" ", args.Select(Function(a) """" & a & """")))
        si.WorkingDirectory = Folder
        si.UseShellExecute = False
        si.RedirectStandardOutput = True
        si.RedirectStandardError = True
        si.EnvironmentVariables("MONO_IOMAP") = "all"
        si.EnvironmentVariables("MONO_BROWSER_ENGINE") = "webkit"
        Dim p As Process = Process.Start(si)
        AddHandler p.OutputDataReceived, AddressOf collect
        AddHandler p.ErrorDataReceived, AddressOf collect
        p.BeginOutputReadLine()
        p.BeginErrorReadLine()
        copies.Add(p)
        Return p
    End Function

    Private Sub collect(sender As Object, e As DataReceivedEventArgs)
        SyncLock output
            If e.Data IsNot Nothing Then output.AppendLine(e.Data)
        End SyncLock
    End Sub

    'What the copies printed, for failure messages
    Public ReadOnly Property Printed As String
        Get
            SyncLock output
                Return output.ToString
            End SyncLock
        End Get
    End Property

    'The main window is up when MainStartup has written the first page of the library (frmSplash
    'empties temp first)
    Public Function WaitForMainWindow(p As Process, Optional seconds As Integer = 120) As Boolean
        Return WaitFor(Function() p.HasExited OrElse File.Exists(FilePath("temp", "videolibrary.htm")), seconds) AndAlso Not p.HasExited
    End Function

    Public Shared Function WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 30) As Boolean
        Dim until As DateTime = Now.AddSeconds(seconds)
        Do Until condition()
            If Now > until Then Return False
            Threading.Thread.Sleep(250)
        Loop
        Return True
    End Function

    Public Shared Function Xdotool(args As String) As String
        Dim si As New ProcessStartInfo("xdotool", args)
        si.UseShellExecute = False
        si.RedirectStandardOutput = True
        si.RedirectStandardError = True
        Using p As Process = Process.Start(si)
            Dim s As String = p.StandardOutput.ReadToEnd
            p.WaitForExit()
            Return s.Trim
        End Using
    End Function

    'The shown windows whose title matches the pattern (the tests' own copy of the program shows
    'its windows on the same display)
    Public Shared Function Windows(pattern As String) As String()
        Return Xdotool("search --onlyvisible --name """ & pattern & """").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    'Clicks at x, y inside a window, or on the screen when win is Nothing, as the mouse does
    Public Shared Sub Click(win As String, x As Integer, y As Integer)
        Xdotool("mousemove " & If(win Is Nothing, "", "--window " & win & " ") & x & " " & y & " click 1")
    End Sub

    Public Shared Sub Key(name As String)
        Xdotool("key " & name)
    End Sub

    'left top width height of a window
    Public Shared Function Geometry(win As String) As Rectangle
        Dim v As New Dictionary(Of String, Integer)
        For Each l As String In Xdotool("getwindowgeometry --shell " & win).Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim kv() As String = l.Split("="c)
            If kv.Length = 2 Then v(kv(0)) = CInt(kv(1))
        Next
        Return New Rectangle(v("X"), v("Y"), v("WIDTH"), v("HEIGHT"))
    End Function

    'Makes the folder's library as the program makes a new one: name.sdf from the template, listed
    'in ezfp_databases.txt
    Public Sub AddDatabase(name As String)
        Using ms As New MemoryStream(MyMediaViewer.My.Resources.Resources.mmvdb)
            Using z As ZipFile = ZipFile.Read(ms)
                Using fs As New FileStream(FilePath(name & ".sdf"), FileMode.CreateNew)
                    z("mmvdb.sdf").Extract(fs)
                End Using
            End Using
        End Using
        File.AppendAllLines(FilePath("ezfp_databases.txt"), {Folder & "\" & name & ".sdf"})
    End Sub

    'One value of a database of the folder
    Public Function Query(db As String, sql As String, ParamArray args As Object()) As Object
        Using conn As New SqlCeConnection("Data Source=" & FilePath(db))
            conn.Open()
            Using cmd As New SqlCeCommand(sql, conn)
                For i As Integer = 0 To args.Length - 1
                    cmd.Parameters.AddWithValue("@" & i, args(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Public Sub Execute(db As String, sql As String, ParamArray args As Object())
        Using conn As New SqlCeConnection("Data Source=" & FilePath(db))
            conn.Open()
            Using cmd As New SqlCeCommand(sql, conn)
                For i As Integer = 0 To args.Length - 1
                    cmd.Parameters.AddWithValue("@" & i, args(i))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    'A user setting as the program keeps it (user.config beside the program)
    Public Sub SetUserSetting(name As String, value As String)
        Dim file As String = FilePath("user.config")
        Dim doc As XDocument = If(IO.File.Exists(file), XDocument.Load(file),
            New XDocument(New XElement("configuration", New XElement("userSettings", New XElement("MyMediaViewer.My.MySettings")))))
        doc.Descendants("MyMediaViewer.My.MySettings").First.Add(New XElement("setting", New XAttribute("name", name), New XAttribute("serializeAs", "String"), New XElement("value", value)))
        doc.Save(file)
    End Sub

    Public Function GetUserSetting(name As String) As String
        If Not File.Exists(FilePath("user.config")) Then Return Nothing
        Return XDocument.Load(FilePath("user.config")).Descendants("setting").Where(Function(s) s.Attribute("name").Value = name).Select(Function(s) s.Element("value").Value).FirstOrDefault
    End Function

    'A 2-second video made with ffmpeg
    Public Function MakeVideo(name As String) As String
        Dim d As String = Path.Combine(Path.GetDirectoryName(Folder), "media")
        Directory.CreateDirectory(d)
        Dim f As String = Path.Combine(d, name)
        Using p As Process = Process.Start(New ProcessStartInfo("ffmpeg", "-loglevel error -y -f lavfi -i testsrc=duration=2:size=160x120:rate=10 -pix_fmt yuv420p """ & f & """") With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
        Assert.True(File.Exists(f))
        Return f
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p As Process In copies
            Try
                If Not p.HasExited Then
                    p.Kill()
                    p.WaitForExit(5000)
                End If
            Catch ex As Exception
            End Try
            p.Dispose()
        Next
        Try
            Directory.Delete(Path.GetDirectoryName(Folder), True)
        Catch ex As Exception
        End Try
    End Sub
End Class

' Stand-in for EZFPUtility.exe, EazyFlixPix's own helper that PriveVan starts with "3" after an
' update and for -grantaccess. It finishes an update in its own folder as PriveVan's message
' describes the manual steps: make the program files writable, delete the *.PendingOverwrite
' files left by the extraction and rename every *.tmp file to *.exe, replacing the old one.
Module EZFPUtility

    Function Main(args As String()) As Integer
        If args.Length = 0 OrElse args(0) <> "3" Then
            Console.Error.WriteLine("usage: EZFPUtility 3")
            Return 1
        End If
        'PriveVan starts it as <folder>\EZFPUtility.exe, which is no folder name on Linux
        Dim exe As String = Reflection.Assembly.GetEntryAssembly().Location
        If Path.DirectorySeparatorChar <> "\"c Then exe = exe.Replace("\"c, Path.DirectorySeparatorChar)
        Dim folder As String = Path.GetDirectoryName(Path.GetFullPath(exe))
        Dim failed As Integer = 0

        'Grant access: clear the read-only flag so the program folder can be updated
        For Each f As String In Directory.GetFiles(folder, "*", SearchOption.AllDirectories)
            Try
                If (File.GetAttributes(f) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                    File.SetAttributes(f, File.GetAttributes(f) And Not FileAttributes.ReadOnly)
                End If
            Catch ex As Exception
                failed += 1
            End Try
        Next

        For Each f As String In Directory.GetFiles(folder, "*.PendingOverwrite")
            Try
                File.Delete(f)
            Catch ex As Exception
                failed += 1
            End Try
        Next

        For Each f As String In Directory.GetFiles(folder, "*.tmp")
            Dim target As String = Path.ChangeExtension(f, ".exe")
            'The program being replaced may still be closing
            For i As Integer = 1 To 20
                Try
                    If File.Exists(target) Then File.Delete(target)
                    File.Move(f, target)
                    Exit For
                Catch ex As Exception
                    If i = 20 Then failed += 1 Else Threading.Thread.Sleep(250)
                End Try
            Next
        Next

        Return If(failed = 0, 0, 2)
    End Function

End Module

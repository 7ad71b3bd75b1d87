' Stand-in for Windows Explorer (explorer.exe), which EazyFlixPix starts to show a folder:
' "explorer.exe <folder>" (the folder may be quoted) shows the folder, "explorer.exe /select,"<file>""
' shows the file's folder with the file selected. It shows the folder by printing its path and then
' its listing, a line an entry: the subfolders (ending in the folder separator), then the files, the
' selected file marked with "*".
Module Explorer

    Function Main(args As String()) As Integer
        ' Explorer takes its command line as one text, so a folder with spaces may come unquoted
        Dim arg As String = String.Join(" ", args).Trim
        Dim selected As String = ""
        If arg.StartsWith("/select,", StringComparison.OrdinalIgnoreCase) Then
            selected = nativePath(arg.Substring(8).Trim.Trim(""""c))
            arg = Path.GetDirectoryName(selected)
        End If
        Dim folder As String = nativePath(arg.Trim(""""c))
        If Not Directory.Exists(folder) Then
            Console.Error.WriteLine("explorer: no such folder: " & folder)
            Return 1
        End If
        Console.WriteLine(folder)
        For Each d As String In Directory.GetDirectories(folder).OrderBy(Function(x) x, StringComparer.OrdinalIgnoreCase)
            Console.WriteLine("  " & Path.GetFileName(d) & Path.DirectorySeparatorChar)
        Next
        For Each f As String In Directory.GetFiles(folder).OrderBy(Function(x) x, StringComparer.OrdinalIgnoreCase)
            Console.WriteLine(If(Path.GetFileName(f) = Path.GetFileName(selected), "* ", "  ") & Path.GetFileName(f))
        Next
        Return 0
    End Function

    ' The caller builds Windows paths; on Linux the backslashes are folder separators.
    Private Function nativePath(p As String) As String
        If Path.DirectorySeparatorChar <> "\"c Then p = p.Replace("\"c, Path.DirectorySeparatorChar)
        Return p
    End Function

End Module

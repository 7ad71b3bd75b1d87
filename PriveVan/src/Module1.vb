' Shared helpers for a Windows Forms app: trailing-backslash handling, UI message pumping with
' optional garbage collection, double buffering, registry value checks, an elapsed-seconds
' stopwatch and wildcard file deletion. KillFiles relies on splitFileAndPath, which uses addSlash
' so the folder part ends in a backslash. elapsedTimerInit must run before elapsedTime, since both
' share one module-level start time. Several helpers swallow exceptions and return a default
' result.
Imports System.Reflection
Imports Microsoft.Win32
Module Module1
    Public Function addSlash(ByVal inString As String) As String
            ' Empty or whitespace-only input is returned unchanged, so it never becomes a lone
            ' "\".
            If Not inString.Trim.Length = 0 Then
                If Not inString.EndsWith("\") Then
                    inString = inString & "\"
                End If
            End If
            Return inString
        End Function
        Public Function removeSlash(ByVal inString As String) As String
            Try
                If Not IsNothing(inString) Then
                    If Not inString.Trim.Length = 0 Then
                        If inString.EndsWith("\") Then
                            ' Only one trailing backslash is removed, so "C:\dir\\" becomes
                            ' "C:\dir\".
                            inString = inString.Substring(0, inString.Length - 1)
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try
            Return inString
        End Function
        Public Sub DoEvents(Optional ByVal flushMemory As Boolean = False)
            Try
                Application.DoEvents()
            Catch ex As ApplicationException

            End Try
            ' True also frees memory that is no longer referenced (the "flush memory" action).
            If flushMemory Then
                GC.Collect()
                ' Blocks until finalizers of the collected objects have run.
                GC.WaitForPendingFinalizers()
            End If
        End Sub
    Public Sub SetDoubleBuffered(ByVal c As Control)
        If Not SystemInformation.TerminalServerSession Then
            ' DoubleBuffered is protected on Control, so it is reached by reflection with
            ' NonPublic binding. Inside a Terminal Services session the control is left unchanged.
            Dim aProp As Reflection.PropertyInfo = GetType(Control).GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            aProp.SetValue(c, True, Nothing)
        End If
    End Sub

    Public Function doesRegistryKeyValueExist(ByVal keyname As String, ByVal valuename As String, Optional ByVal comparevalue As String = "") As Boolean
        Dim wasValueMatch As Boolean = False
        Try
            Dim resultString As String = ""
            ' A missing value yields the "" default, and a missing key yields Nothing. CStr keeps
            ' that as Nothing, which VB compares equal to "", so both cases return False.
            resultString = CStr(Registry.GetValue(keyname, valuename, ""))
            If Not resultString = "" Then
                ' With no compare value, any non-empty value counts as existing. Otherwise
                ' equality is exact and case-sensitive: stored "1" matches "1" but not "01".
                If comparevalue.Length > 0 Then
                    If comparevalue.Equals(resultString) Then
                        wasValueMatch = True
                    Else
                        wasValueMatch = False
                    End If
                Else
                    wasValueMatch = True
                End If
            End If
        Catch ex As Exception

        End Try
        Return wasValueMatch
    End Function
    Public EZFPUserAgent As String = "Mozilla/5.0 (compatible; MSIE 10.0; Windows NT 6.2; Trident/6.0)"
    Public EZFPReferer As String = "http://www.flixpix-updates.example/"
    Public LocalAppDataFolder As String = Application.StartupPath
    Private elapsedTimer As DateTime

    Public Sub elapsedTimerInit()
        elapsedTimer = Now()
    End Sub

    Public Function elapsedTime() As Double
        ' Fractional seconds are kept, so 1500 ms after init gives 1.5.
        elapsedTime = Now().Subtract(elapsedTimer).TotalSeconds
    End Function

    Public Sub Sleep(ByVal millisecs As Integer)
        System.Threading.Thread.Sleep(millisecs)
    End Sub

    Public Sub KillFiles(files As String, Optional filterEZCustom As Boolean = False)
        Dim path As String
        Dim filter As String

        Try
            ' The argument is a folder plus a wildcard: "C:\tmp\*.jpg" splits into "C:\tmp\" and
            ' "*.jpg".
            path = splitFileAndPath(files, True)
            filter = splitFileAndPath(files, False)

            For Each FoundFile As String In My.Computer.FileSystem.GetFiles(
                    path, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, filter)
                If filterEZCustom = True Then
                    ' Files whose name contains "_ezc_" are kept, so "a_ezc_1.jpg" survives.
                    If Not (System.IO.Path.GetFileName(FoundFile).Contains("_ezc_")) Then
                        My.Computer.FileSystem.DeleteFile(FoundFile)
                    End If
                Else
                    My.Computer.FileSystem.DeleteFile(FoundFile)
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

    Public Function splitFileAndPath(ByRef filename As String, Optional ByRef returnPath As Boolean = False) As String
        Dim path As String
        Dim f As String

        ' GetDirectoryName drops the trailing slash, so addSlash restores it. A bare file name
        ' gives "", which addSlash leaves empty.
        path = addSlash(System.IO.Path.GetDirectoryName(filename))
        f = System.IO.Path.GetFileName(filename)
        If returnPath Then
            splitFileAndPath = path
        Else
            splitFileAndPath = f
        End If

    End Function
End Module

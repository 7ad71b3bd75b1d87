''' <summary>
''' Walks a folder tree with the VB Dir function and reports each visited folder and each matching
''' file through events, so a handler can act on them or cancel. BeginSearch resets the counters and
''' calls RecurseFolders on the start folder. Each level lists its subfolders and then the files for
''' every pattern in the semicolon list, raises NewFile for those files, and then descends into the
''' subfolders when Recursive is on. The ByRef Cancel argument of NewFolder and NewFile writes
''' straight into m_Cancel, so one handler setting it stops the whole walk, and Done still follows
''' with the totals.
''' </summary>
Public Class CDirDrill

    Public Event NewFile(ByVal filespec As String, ByRef Cancel As Boolean)
    Public Event NewFolder(ByVal FolderSpec As String, ByRef Cancel As Boolean)
    Public Event Done(ByVal TotalFiles As Long, ByVal TotalFolders As Long)
    Public Event ProcessingFile(ByVal filename As String)  'Should be defined at form.

    Private Const INVALID_FILE_ATTRIBUTES As Long = -1
    Private Const defPattern = "*.*"
    Private Const defRecurse = True
    ''' <summary>
    ''' Zero is FileAttribute.Normal when handed to Dir, so by default only plain files are listed.
    ''' </summary>
    Private Const defAttrMask As Long = 0
    Private m_Cancel As Boolean 'Set True to abort drill.
    Private m_Pattern As String 'May be semicolon-delimited list of patterns.
    Private m_Recurse As Boolean
    Private m_Folder As String
    ''' <summary>
    ''' These three totals are public fields, reset by BeginSearch and added to at each folder
    ''' level.
    ''' </summary>
    Public m_TotalFiles As Long
    Public m_TotalDirs As Long
    Public m_TotalProcessed As Long
    Private m_AttrMask As Long
    Private m_SingleFile As Boolean 'Limit files to 1

    ''' <summary>
    ''' Passed unchanged as the attribute argument of Dir when files are listed, so adding flags
    ''' such as Hidden widens what is found.
    ''' </summary>
    Public Property AttributeMask() As Long
        Get
            Return m_AttrMask
        End Get
        Set(ByVal Value As Long)
            m_AttrMask = Value
        End Set
    End Property
    Public Property SingleFile() As Boolean
        Get
            Return m_SingleFile
        End Get
        Set(ByVal Value As Boolean)
            m_SingleFile = Value
        End Set
    End Property
    Public Property Folder() As String
        Get
            Folder = m_Folder
        End Get
        Set(ByVal Value As String)
            ' A path that is not an existing directory is ignored without error and the previous
            ' folder is kept; IsDirectory yields False if the check throws.
            If IsDirectory(Value) Then m_Folder = Value
        End Set
    End Property
    Public Property Pattern() As String
        Get
            Pattern = m_Pattern
        End Get
        Set(ByVal Value As String)
            'Remove any embedded blanks. May be comma-delimited or semicolon-delimited.
            m_Pattern = Replace(Replace(Value, " ", ""), ",", ";")
        End Set
    End Property
    ''' <summary>
    ''' The Boolean field goes through VB string conversion, so "True", "False" or a number work and
    ''' other text throws; the getter returns "True" or "False".
    ''' </summary>
    Public Property Recursive() As String
        Get
            Recursive = m_Recurse
        End Get
        Set(ByVal Value As String)
            m_Recurse = Value
        End Set
    End Property
    Private Declare Function GetFileAttributes Lib "kernel32" _
       Alias "GetFileAttributesA" (ByVal lpFileName As String) As Long

    Public Sub BeginSearch(Optional ByVal StartFolder As String = "")
        ' A non-empty StartFolder goes through the Folder setter, so a bad path leaves the walk
        ' starting from the previous Folder.
        If Len(StartFolder) Then Folder = StartFolder
        m_Cancel = False
        m_TotalFiles = 0
        m_TotalProcessed = 0
        m_TotalDirs = 1    'Includes the original 'Start' folder.
        RecurseFolders(m_Folder)
        RaiseEvent Done(m_TotalFiles, m_TotalDirs)
        Dim SpecOut As String = Dir("nul", FileAttribute.Normal)
    End Sub

    '----------------------------------------------------------------------------
    ' Purpose....: Extract filename from a pathname/filename string.
    Public Function ExtractName(ByVal SpecIn As String, Optional ByVal BaseOnly As Boolean = False) As String
        'If BaseOnly is True, anything after the LAST period is removed.
        Dim Posn As Long
        ' Returns "" when SpecIn is an existing directory; with BaseOnly, "C:\a\b.c.jpg" gives
        ' "b.c", while a name ending in "." keeps its period.
        Dim SpecOut As String = ""
        If Not IsDirectory(SpecIn) Then
            Posn = InStrRev(SpecIn, "\")
            If Posn < Len(SpecIn) Then
                SpecOut = Microsoft.VisualBasic.Mid(SpecIn, Posn + 1)
            Else
                SpecOut = SpecIn
            End If
            If BaseOnly Then
                Posn = InStrRev(SpecOut, ".")
                If Posn > 0 AndAlso Posn < Len(SpecOut) Then
                    SpecOut = Microsoft.VisualBasic.Left(SpecOut, Posn - 1)
                End If
            End If
        End If
        Return SpecOut
    End Function

    '----------------------------------------------------------------------------
    ' Purpose....: Extract path from a pathname/filename string.
    Public Function ExtractPath(ByVal SpecIn As String) As String
        ' An existing directory comes back with a trailing backslash; otherwise everything up to
        ' and including the last backslash, or "" if there is none.
        Dim Posn As Long
        Dim SpecOut As String = ""
        If IsDirectory(SpecIn) Then
            SpecOut = Backslashed(SpecIn)
        Else
            Posn = InStrRev(SpecIn, "\")
            If Posn Then
                SpecOut = Microsoft.VisualBasic.Left(SpecIn, Posn)
            End If
        End If
        Return SpecOut
    End Function

    ''' <summary>
    ''' The backslash is added only when the path exists as a directory, so file paths and missing
    ''' folders pass through unchanged.
    ''' </summary>
    Private Function Backslashed(ByVal SpecIn As String) As String
        'Only meaningful with a directory spec!
        If IsDirectory(SpecIn) Then
            If Microsoft.VisualBasic.Right(SpecIn, 1) <> "\" Then
                SpecIn = SpecIn & "\"
            End If
        End If
        Return SpecIn
    End Function

    ''' <summary>
    ''' Returns 0 if the API call throws.
    ''' </summary>
    Private Function GetAttr(ByVal PathName As String) As Long
        Try
            GetAttr = GetFileAttributes(PathName)
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Returns False (the Function default) if the check throws.
    ''' </summary>
    Private Function IsDirectory(ByVal PathName As String) As Boolean
        Try
            Return IO.Directory.Exists(PathName)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Dir keeps one shared enumeration, so all names for this level are collected into arrays
    ''' before any handler runs or any recursive call restarts Dir.
    ''' </summary>
    Private Sub RecurseFolders(ByVal StartPath As String)
        Dim FolderNames() As String
        Dim FileNames() As String
        Dim Patterns As Object
        Dim FolderCount As Long
        Dim FileCount As Long
        Dim filename As String
        Dim filespec As String
        Dim K As Long

        Dim singleImage As Boolean

        StartPath = Backslashed(StartPath)
        ' If the handler cancels here, both counts stay 0, so nothing is added, reported or
        ' descended into, and the still-set m_Cancel also stops the callers.
        RaiseEvent NewFolder(StartPath, m_Cancel) 'Allow user to abort.
        If Not m_Cancel Then
            ReDim FolderNames(0 To 99)
            ' The Directory flag makes Dir return normal files too, hence the IsDirectory test on
            ' each name.
            filename = Dir(StartPath & defPattern, FileAttribute.Directory)
            Do While Len(filename)
                filespec = StartPath & filename
                If IsDirectory(filespec) Then
                    ' Any folder whose name starts with a period is skipped, not only . and ..
                    If Microsoft.VisualBasic.Left(filename, 1) <> "." Then 'Exclude . and ..
                        ' The array grows in blocks of 100: the 101st folder (index 100) resizes
                        ' it to 0..199.
                        If FolderCount > UBound(FolderNames) Then
                            ReDim Preserve FolderNames(0 To UBound(FolderNames) + 100)
                        End If
                        FolderNames(FolderCount) = filespec
                        FolderCount = FolderCount + 1
                    End If
                End If
                filename = Dir()
                ' In single-file mode, listing stops once two folders are collected.
                If FolderCount >= 2 And m_SingleFile Then Exit Do
            Loop
            'Now collect filenames of requested pattern type(s)
            Patterns = Split(m_Pattern, ";")
            ReDim FileNames(0 To 99)
            For K = LBound(Patterns) To UBound(Patterns)
                ' Each pattern is searched separately, so a file matching two patterns is listed
                ' twice.
                filename = Dir(StartPath & Patterns(K), m_AttrMask)
                Do While Len(filename)
                    singleImage = True
                    ' Only the exact pattern "*.jpg" is run through filterPic; a True result drops
                    ' the file.
                    If Patterns(K) = "*.jpg" Then
                        If filterPic(filename, EZFP_IMAGE_FILTER) Then
                            singleImage = False
                        End If
                    End If
                    If singleImage Then
                        filespec = StartPath & filename
                        If Not IsDirectory(filespec) Then
                            If FileCount > UBound(FileNames) Then
                                ReDim Preserve FileNames(0 To UBound(FileNames) + 100)
                            End If
                            FileNames(FileCount) = filespec
                            FileCount = FileCount + 1
                            ' In single-file mode, the first kept file ends this pattern, and the
                            ' check after the loop skips the remaining patterns.
                            If m_SingleFile Then Exit Do
                        End If
                    End If
                    filename = Dir()
                Loop
                If FileCount = 1 And m_SingleFile Then Exit For
            Next
        End If
        ' Totals are added before any NewFile is raised, so handlers already see this folder's
        ' full count.
        m_TotalFiles = m_TotalFiles + FileCount
        m_TotalDirs = m_TotalDirs + FolderCount
        'Process all qualifying files in this folder...
        For K = 0 To FileCount - 1
            ' Counts each file handed to NewFile, including the one whose handler cancels.
            m_TotalProcessed += 1
            RaiseEvent NewFile(FileNames(K), m_Cancel)
            If m_Cancel Then Exit For
        Next
        'Recurse into subfolders...
        If m_Recurse Then
            For K = 0 To FolderCount - 1
                RecurseFolders(FolderNames(K))
                If m_Cancel Then Exit For
            Next
        End If
    End Sub

    Public Sub New()
        ' Defaults: current directory, "*.*", recursive, normal files.
        m_Folder = CurDir$()
        m_Pattern = defPattern
        m_Recurse = defRecurse
        m_AttrMask = defAttrMask
    End Sub
End Class

' Builds a machine identifier from the serial number of the drive the application runs from, and
' keeps it in HardDriveSerial. GetHardDriveSerialNumber picks its path from GetOSVersion: either a
' direct volume query through GetVolumeSerial, or a walk through related management objects. When
' that walk throws or finds nothing, it falls back to GetPhysicalMediaSerial. The module also
' holds many shared string constants, a SHA-1 hex helper and a selector of fixed public key texts.
Imports MyMediaViewer.Imaging

Imports SharpCompress
Imports SharpCompress.Common
Imports SharpCompress.Reader

Imports MyMediaViewer.module3
Imports MyMediaViewer.module2
Imports MyMediaViewer.Globals
Imports MyMediaViewer.module7
Imports Newtonsoft.Json
Imports MyMediaViewer.ShellDll

Imports System.Text
Imports MadMilkman.Ini

Partial Module module1

    Public CounterA As Integer
    Public CounterB As Integer

    Public KeyFragmentA As String = "TGV1AeuUhnahj5m881wyy66lkibtrlmn"
    Public KeyFragmentB As String = "R6AlF2NBumyWR4n2GFXhGJC2hhj5Dp74"
    Private CachedValueA As String = ""
    Private CachedValueB As String = ""
    Public KeyFragmentC As String = "UmyWR4n2GFXhGJCQt1GVBksR9B1AeuUhna2/jsIybj7xy9vfwifN9mHZY+LA/R6AlF2NB"
    Public LicenceTextA As String = ""
    Public LicenceTextB As String = ""
    Public HardDriveSerial As String = ""
    Public KeyFragmentD As String = "daEE089vimv90uv0rkmflr903fokeFEvhn"
    Public KeyFragmentE As String = "3fdj90fudfnnfdFerirtQere8e97unnvu4"
    Public KeyFragmentF As String = "Gtrp08RrmgojgRTR44fWSFDfeferpew"
    Public KeyFragmentG As String = "Mfdnk9hh7feDSpe90dS9ef80w23eDeN"
    Public KeyFragmentH As String = "SiE89reRENre89f8eWWe0ewBfd9g73E"
    Public Code01 As String = "J9aD5ZWRk0gKRq9B2wof5Kcnu"
    Public Code02 As String = "D8NkmhxQaEf9Jtg8Ej90sGjG6"
    Public Code03 As String = "KDpUhJVG33eLhhs0cug8l0cSU"
    Public Code04 As String = "GtqhJXwEP39d8pQj8eoM9xXn2"
    Public Code05 As String = "BI4bv6jZUEbYVw778mbJckdU7"
    Public Code06 As String = "4n2GFXhGJCQt1GVBksR9B1Aeu"
    Public Code07 As String = "Wdc02DSCQtLhhs0cug8lAeuaD"
    Public Code08 As String = "E5mWqwasfr4fLhh93F52r6en8"
    Public Code09 As String = "Bw08ewdosEWmwod12jmn3Swqi"
    Public Code10 As String = "UhJVG33ench34r9Irk09jENre"
    Public Code11 As String = "Vsfr49aPDwwGFBGyturyh90w3"
    Public Code12 As String = "UpWgqzob93F52r6h5TpDzRAgA"
    Public Code13 As String = "Ucj756oYNKxj2d1I1BrEwNEtv"
    Public Code14 As String = "DsTDhSVnch34r9I8jmIsE7Rik"
    Public Code15 As String = "I8jmIsoYNKxj2d1I1E7RikDsT"
    Public Code16 As String = "9PyE5mWqwI8jmIsoYNKywe86f"
    Public Code17 As String = "VNiduy8eaEe3rfesw9d98Asdw"
    Public Code18 As String = "REWfif9f897wernwekruhriew"
    Public Code19 As String = "erygwurEWR987ewr25rbuifwe"
    Public Code20 As String = "YR9uYta9PyE5mWqwafTF5k3w8"
    Public Code21 As String = "CKkOeKCngj1xM9x1pdZ54sELs"
    Public Code22 As String = "BFdsfsodfi93rfASDrt4gvfdv"
    Public Code23 As String = "1xM9x1pdZEe3rfesw9d94sELs"
    Public Code24 As String = "wzN3K8oCDwwGFBGytuj1xM9xW"
    Public Code25 As String = "489fjdkioywe86fdfasFr9ere"
    Public Code26 As String = "RErk09jrGFBcxe02dDSewt4E1"
    Public SCode0 As String = "Mba4ewzN3K8oCJh2n9Ks8eArQ"
    Public SCode1 As String = "Mba1ewzN3K8oCJh2n9Ks8eArQ"
    Public SCode2 As String = "TRoigf0954gfdfdsff43tsfGr"
    Public SCode3 As String = "VMDfdou9dufdeRASd034fdEQ5"
    Public SCode4 As String = "WEf08fkweojlwFCDEWWme843c"
    Public SCode5 As String = "54FSFr309fis09kfFSD3AWe85"
    Public SCode6 As String = "VTRTr08rvegWERG08ib032rff"
    Public SCode7 As String = "EWRvc8er7w98fcnsdskfdu334"
    Public SCode8 As String = "QWEF9u093fmklCEe984312FFR"
    Public SCode9 As String = "VRT9i0we9rfWFEDE3Peropr39"
    Public Code27 As String = "FIOwru8w9weer3n2j4FDSFr85"
    Public Code28 As String = "EWREofuwer9e8374fSD3rrfd9"
    Public LicenceFlag As Boolean = False
    Public UDELIM As String = "DT5ttEr9RE90reFjmw"
    ''' <summary>
    ''' Captured once, when the module's fields are first initialized, not on each read.
    ''' </summary>
    Public StartTime As DateTime = Now
    ''' <summary>
    ''' Keys compare without regard to case, so "Photo.JPG" and "photo.jpg" share one entry.
    ''' </summary>
    Public mediafileattrs As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
    Private unallowableIDS As New Collection
    Private allowableIDS As New Collection

    <System.Runtime.InteropServices.DllImport("kernel32.dll", EntryPoint:="GetVolumeInformation")>
    Private Function GetVolumeInformation( _
                ByVal PathName As String, ByVal VolumeNameBuffer As System.Text.StringBuilder, _
                ByVal VolumeNameSize As Integer, ByRef VolumeSerialNumber As Integer, _
                ByRef MaximumComponentLength As Integer, ByRef FileSystemFlags As Integer, _
                ByVal FileSystemNameBuffer As System.Text.StringBuilder, _
                ByVal FileSystemNameSize As Integer) As Long
    End Function

    Private Function GetVolumeSerial(ByVal driveName As String) As String
        Dim intDriveSerial As Integer = 0

        Dim intMaxPathLength As Integer = 0
        Dim strVolName As New System.Text.StringBuilder(256)
        Dim intVolFlags As Integer

        Dim strFSName As New System.Text.StringBuilder(256)

        ' Normalizes any of "C", "C:" or "C:\" to the single letter, so that the next line always
        ' yields "C:\".
        driveName = driveName.Replace(":", "").Replace("\", "")
        driveName = driveName + ":\"

        ' The return value is not checked; if the call fails, intDriveSerial keeps its initial 0.
        GetVolumeInformation(driveName, _
                                strVolName, _
                                strVolName.Capacity, _
                                intDriveSerial, _
                                intMaxPathLength, _
                                intVolFlags, _
                                strFSName, _
                                strFSName.Capacity)

        ' Formats as eight uppercase hex digits; a negative Integer shows its two's-complement
        ' bits, so -1 gives "FFFFFFFF" and 0 gives "00000000".
        Return intDriveSerial.ToString("X8")
    End Function

    Public Function GetHardDriveSerialNumber() As String
        Dim SerialNumber As String
        Try
            ' Late-bound COM call; for a startup path on drive C it yields a drive name like "C:",
            ' which both branches below compare or query with.
            Dim sDriveName As String = CreateObject("Scripting.FileSystemObject").GetDriveName(Application.StartupPath)
            SerialNumber = ""
            ' Only when GetOSVersion reports 4 or more is the volume serial used; otherwise the
            ' management-object walk below runs.
            If GetOSVersion() >= 4 Then
                'Use the nifty method in versions 4+
                SerialNumber = GetVolumeSerial(sDriveName)
            Else
                Dim sDisk As String = "FmYbNbCDSjZQyjU4P7DBQunBAyjEh+DDf+1FsZuD0JBueo2Hg+4GEpwtPKTY37YEmmp7BQn5z0BLyxSK34arxQ=="
                Dim moc As System.Management.ManagementObjectCollection
                Dim mbo As System.Management.ManagementObject
                ' Each encoded string is turned into a query text by XLaBjHBSA9Gs9Pa4d7U2UMtkCXYQ
                ' just before use, and sDisk is reused for every one of them.
                moc = (New System.Management.ManagementClass(XLaBjHBSA9Gs9Pa4d7U2UMtkCXYQ(sDisk))).GetInstances
                For Each mbo In moc
                    sDisk = "mFt6rSxPfizkKyzEz8rCcHqSujQRiZdU7E0ucNeGDNzAuHdgXTQ3to57KwPh5udq7fX4V5M0rcLwp28NRaHIaDHRIfT/Fpw7OkbUOvKskDc2BGENzI52b2+iwhYVUkhy"
                    For Each associate As System.Management.ManagementObject In mbo.GetRelated(XLaBjHBSA9Gs9Pa4d7U2UMtkCXYQ(sDisk))
                        sDisk = "/5zR7Eyj39SSAuDXggG7aAgem7doon5C6l1myrebUwIy8QwANw54cqCHs7ohgFO4ujw2ayVoofHCStSlRZMrVCxCvQ3FfywHcuhiHFdKO6TUJYAkyflgtjRRVhIl4PrQ"
                        For Each logical As Management.ManagementBaseObject In associate.GetRelated(XLaBjHBSA9Gs9Pa4d7U2UMtkCXYQ(sDisk))
                            sDisk = "kYnuckE6RSsQeSA+cy8THOzPgKTkmyjyxdSZWI/IPM1ELapwCbHayQkUTj3e4XvP0j+w3FlsIcoh3lNeqnRRhQ=="
                            ' The match trims both sides and ignores case, so " c: " equals "C:";
                            ' the serial is read from the outermost object mbo, not from the
                            ' logical object that matched.
                            If Trim(UCase(sDriveName)) = Trim(UCase(logical.Item(XLaBjHBSA9Gs9Pa4d7U2UMtkCXYQ(sDisk)))) Then
                                sDisk = "bL+zDztXQ+OR0sHa5ZwnYRPCX3Kvo8ylVCTX6UEsqa2caJRte3+qRDsZKrv3qtZkNzhV4Sz+sItmNhTYASuong=="
                                SerialNumber = Trim(mbo.Item(XLaBjHBSA9Gs9Pa4d7U2UMtkCXYQ(sDisk)))
                                ' Leaves only the innermost loop; the two checks for a non-empty
                                ' SerialNumber below carry the exit out through the other two
                                ' loops.
                                Exit For
                            End If
                        Next
                        If SerialNumber <> "" Then Exit For
                    Next
                    If SerialNumber <> "" Then Exit For
                Next
            End If
        Catch exp As Exception
            ' Any exception in either branch, including a failed COM or management call, sends
            ' control here rather than to the caller.
            SerialNumber = GetPhysicalMediaSerial()
        End Try
        ' Also runs when the fallback above already returned "", so GetPhysicalMediaSerial can be
        ' called twice in one pass.
        If SerialNumber = "" Then SerialNumber = GetPhysicalMediaSerial()

        ' The same value is returned and also stored in the module-wide HardDriveSerial, so later
        ' code can read it without querying again.
        GetHardDriveSerialNumber = SerialNumber
        HardDriveSerial = SerialNumber
    End Function

    Private Function GetPhysicalMediaSerial() As String
        GetPhysicalMediaSerial = ""
        Try
            Dim sPath As String = "ni7pAN4ALo8zipvaUh8EUmr+6XFtr6TDdi+Q4W9Fc3JLXjwIVRDNP5MjqiC8zNgQO97w7ZQqa7BpZWgTPaM/mQ=="
            ' Late binding: GetObject returns an untyped COM object, and InstancesOf and
            ' SerialNumber are resolved at run time.
            Dim objWmiService As Object = GetObject(XLaBjHBSA9Gs9Pa4d7U2UMtkCXYQ(sPath))
            sPath = "W51WM9B9Abd/ggybUBhraE3UEuUwUI1hH9MxNtkg8jEj+HkYpHHws9CTZQzXOUiZkGzoaaeE/2JDVKzIXr+J8w=="
            Dim colItems As Object = objWmiService.InstancesOf(XLaBjHBSA9Gs9Pa4d7U2UMtkCXYQ(sPath))
            Dim objItem As Object
            For Each objItem In colItems
                ' Takes the first item whose SerialNumber is present and non-empty; items without
                ' one are skipped, and if none has one the function returns "".
                If objItem.SerialNumber IsNot Nothing AndAlso objItem.SerialNumber.ToString.Length > 0 Then
                    GetPhysicalMediaSerial = objItem.SerialNumber
                    Exit For
                End If
            Next
        Catch Exp As Exception
            ' Errors are shown to the user in a message box and not rethrown, so callers still get
            ' "" and carry on.
            MsgBox("ERROR in GetPhysicalMediaSerial: " + Exp.ToString)
        End Try
    End Function

    Private Function GetSha1Hash(ByVal strToHash As String) As String
        Dim Sha As New System.Security.Cryptography.SHA1CryptoServiceProvider
        ' ASCII encoding turns any non-ASCII character into '?', so strings that differ only in
        ' such characters hash the same.
        Dim AsciiStr() As Byte = System.Text.Encoding.ASCII.GetBytes(strToHash)
        AsciiStr = Sha.ComputeHash(AsciiStr)

        GetSha1Hash = ""
        ' The 20-byte SHA-1 digest becomes 40 lowercase hex characters, two per byte; for example,
        ' byte 10 gives "0a".
        For Each Bt As Byte In AsciiStr
            GetSha1Hash &= Bt.ToString("x2")
        Next
    End Function

    Private Function GetPublicKey(ByVal i As Integer) As String
        ' Any i other than 1 or 2, including 0 and negative values, falls through to the third
        ' text. Each text contains embedded spaces, which are returned as they are.
        Select Case i
            Case 1
                GetPublicKey = "MIGfMA0GCSqGSIb3DQEBAQUAA4GNADCBiQKBgQDRNtDQB3Yr0Ttf/FkfrhDdFCrC74gYFdjbjaCu TM6QympG3LmnDpvurtUpSsD/JqWLNcCj3qibrjO7uqdZG5aQboHPRJ0PVkMNJyYzoRpElpfg01Z3 R/2dV0mIpZUwrQ5YpjtzW+e+gYIXjZiXopCUykAc7JTiRdQqKTePBnFW6wIDAQAB"
            Case 2
                GetPublicKey = "MIGfMA0GCSqGSIb3DQEBAQUAA4GNADCBiQKBgQC0DGG9I0Qt1GV1AeuUhna2/jsIybj7xy9vfwif BksR9BN9mHZY+LA/R6AlF2NBumyWR4n2GFXhGJCQj7y0fsfnglCXQKtdVB4mNndWfm0OB5/ybwul D7gLfELpdx/8C1OrWHk87gLoRBq+eJvYRIn1oVp2AZYrX0ZkPGQBZm2nHwIDAQAB"
            Case Else
                GetPublicKey = "MIGfMA0GCSqGSIb3DQEBAQUAA4GNADCBiQKBgQDbYJNPlcYZJXt0U1u/sl30x9ZvuaGPMuAfoIiu LEhgEU6s4TrBFpdCaA1RRaKfO1o+QhNIi3asWswAoRsKAzzT5PB+Fq+qc/JCoD4oxLwxKFwL9Edx gyLQt25b1nZ9oRPwhVdD8oygL8dhFO9UKUCGrIY32VqgVIkuERl+ROybbwIDAQAB"
        End Select
    End Function

End Module

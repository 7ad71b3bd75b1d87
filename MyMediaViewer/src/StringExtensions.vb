Imports System.Runtime.InteropServices
Imports System.Text
Module StringExtensions

    'Windows function that formats a file size as a string
    <DllImport("shlwapi", CharSet:=CharSet.Auto)> _
    Private Function StrFormatByteSize(ByVal fileSize As Long, ByVal buffer As StringBuilder, ByVal bufferSize As Integer) As Long
    End Function

    'Return the formatted byte-size string based on the StrFormatByteSize function
    Public Function ToFileSizeApi(ByVal file_size As Integer) As String
        'New string builder
        Dim sb As New System.Text.StringBuilder(20)

        'Write the formatted size into the buffer
        StrFormatByteSize(file_size, sb, 20)

        'Return the formatted string
        Return sb.ToString()
    End Function

    ' Convert a file size to a friendly value
    Public Function ToFileSize(ByVal value As Double) As [String]
        Dim suf As [String]() = {"bytes" , "KB" , "MB" , "GB" , "TB" , "PB" , "EB" , "ZB" , "YB"}
        For i As Integer = 0 To suf.Length - 1
            ' The <= test keeps a value equal to the next power in the lower unit: 1024 gives
            ' "1,024 bytes", while 1536 gives "1.50 KB".
            If value <= (Math.Pow(1024, i + 1)) Then
                Return ThreeNonZeroDigits(value / Math.Pow(1024, i)) + " " + suf(i)
            End If
        Next

        ' Only values above 1024^9 reach here, and they stay in YB, so the number may exceed
        ' 1,024.
        Return ThreeNonZeroDigits(value / Math.Pow(1024, suf.Length - 1)) + " " + suf(suf.Length - 1)
    End Function

    'Format the string
    Private Function ThreeNonZeroDigits(ByVal value As Double) As [String]
        'If 100 or more, return the value with no decimal point
        If value >= 100 Then
            ' The "0,0" format uses the current culture's group separator and rounds away
            ' decimals.
            Return value.ToString("0,0")

            'If between 10 and 99.9, return 1 decimal point
        ElseIf value >= 10 Then
            Return value.ToString("0.0")
        End If

        'If less than 10, return 2 decimal points
        Return value.ToString("0.00")
    End Function

    'Multiple Contains() function (searches for one or more values)
    Public Function MultiContains(ByVal str As String, ByVal ParamArray values() As String) As Boolean
        'If values is nothing, return false
        If IsNothing(values) Then
            ' An empty array also yields False, and str must not be Nothing once values has
            ' elements.
            Return False
        End If

        'Check to see if one or more of the string values exist
        Return values.Any(Function(val) str.Contains(val))
    End Function

End Module

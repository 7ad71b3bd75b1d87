Imports System.Reflection
Imports Microsoft.Win32
Module Module1
    Public Function addSlash(ByVal inString As String) As String
            ' Nothing throws here. Blank input is returned unchanged.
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
                            ' Only one backslash is stripped, so "C:\" becomes "C:".
                            inString = inString.Substring(0, inString.Length - 1)
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try
            Return inString
        End Function
        Public Sub DoEvents()
            Try
                Application.DoEvents()
            Catch ex As ApplicationException

            End Try
        End Sub
    Public Sub SetDoubleBuffered(ByVal c As Control)
        If Not SystemInformation.TerminalServerSession Then
            ' DoubleBuffered is protected, so it is set through reflection. The call is skipped in
            ' Remote Desktop sessions.
            Dim aProp As Reflection.PropertyInfo = GetType(Control).GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            aProp.SetValue(c, True, Nothing)
        End If
    End Sub

    Public Function doesRegistryKeyValueExist(ByVal keyname As String, ByVal valuename As String, Optional ByVal comparevalue As String = "") As Boolean
        Dim wasValueMatch As Boolean = False
        ' Any exception yields False.
        Try
            Dim resultString As String = ""
            ' A missing key gives Nothing and a missing value gives "". Both read as absent, as
            ' does an empty value.
            resultString = CStr(Registry.GetValue(keyname, valuename, ""))
            If Not resultString = "" Then
                If comparevalue.Length > 0 Then
                    ' This comparison is case-sensitive.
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
End Module

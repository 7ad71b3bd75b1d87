' Builds a JSON array with one entry per picture in tblPictures and writes it to
' picgridsource.json in the local temp folder. The same pass totals file sizes and records the
' picture count in gmediaContentInfo. Any exception is shown in a message box.
Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements module2.FormSnapToggleFullScreen


    Private Sub doExportPictureDataToJson()
        Try
            Dim result As New System.Text.StringBuilder
            Dim i As Integer = 1
            ' Reset so the total covers only the pictures in this pass.
            gmediaContentInfo.displayPictureSize = 0
            For Each strpicture As pictures In tblPictures
                ' Adds a comma before every entry except the first, so the bracketed text forms an
                ' array.
                If result.Length > 0 Then
                    result.Append(",")
                End If
                result.Append("{")
                ' Numbers start at 1 and both values are written as quoted strings, so the third
                ' picture gives "itemnum": "3".
                result.Append("""itemnum"": """ & i & """")
                result.Append(",""id"": """ & strpicture.ID & """")
                result.Append("}")
                i += 1
                gmediaContentInfo.displayPictureSize += strpicture.filesize
            Next

            gmediaContentInfo.displayPictures = tblPictures.Count

            QuickWriteFile(LocalAppDataTempFolder & "\picgridsource.json", "[" & result.ToString & "]", False, False)

            result.Clear()
        Catch ex As Exception
            frmEZFPMessageBox.showEZFPMsgBox(ex.ToString, MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End Try
    End Sub

End Class

' Supplies the icons for the program's message boxes, recoloured to match the page header colours
' and cached per style. getMsgBoxImage first works out a target colour from g_programColors. When
' that colour differs from the one the cache was built for, it empties the cache through
' initImages. It then renders the requested icon on first use from a bundled resource, keeps it in
' the matching field, and can resize the result.
Imports System.Drawing.Bitmap
Public Class MessageBoxImages

    ''' <summary>
    ''' One cached, recoloured image per style, where Nothing means it is rebuilt on the next
    ''' request. _Information serves Information, InfoBox and every unmatched style.
    ''' </summary>
    Dim _Critical As Image
    Dim _Download As Image
    Dim _Exclamation As Image
    Dim _Information As Image
    Dim _Question As Image
    Dim _Recycle As Image
    Dim _Register As Image
    Dim _Videos As Image
    Dim _Images As Image
    Dim _EZFP As Image
    Dim msgBoxImage As MsgBoxStyle
    ''' <summary>
    ''' Colour the cached images were rendered in; getMsgBoxImage compares the current target colour
    ''' with it to decide whether the cache is stale.
    ''' </summary>
    Dim myImageColor As Color

    ''' <summary>
    ''' Empties the whole cache and resets the stored colour to red, which only acts as a starting
    ''' value for the next comparison.
    ''' </summary>
    Private Sub initImages()
        _Download = Nothing
        _Critical = Nothing
        _Exclamation = Nothing
        _Information = Nothing
        _Question = Nothing
        _Recycle = Nothing
        _Register = Nothing
        _Videos = Nothing
        _Images = Nothing
        _EZFP = Nothing
        myImageColor = Color.Red
    End Sub

    ''' <summary>
    ''' Without a size, the caller receives the cached instance itself, so that object is shared
    ''' with every later call for the same style and colour.
    ''' </summary>
    Public Function getMsgBoxImage(ByVal msgBoxImage As MsgBoxStyle, Optional ByVal _width As Integer = -1, Optional ByVal _height As Integer = -1) As Image
        ' Fills in black and white when a header colour is Nothing, so FromHtml is not handed a
        ' bare #.
        If IsNothing(g_programColors.cPageHdrBackcolor) Then g_programColors.cPageHdrBackcolor = "000000"
        If IsNothing(g_programColors.cPageHdrForecolor) Then g_programColors.cPageHdrForecolor = "ffffff"
        Dim tmpImage As Image
        Dim imgColor As Color = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor)
        ' Icons normally take the header background colour; when isLightColor(Nothing) returns
        ' True, the header foreground colour is used instead.
        If isLightColor(Nothing) Then
            imgColor = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor)
        End If
        ' A new target colour discards every cached icon, e.g. after the background changes from
        ' 000000 to 1B2838 each style is rendered again on its next request.
        If myImageColor <> imgColor Then
            initImages()
            myImageColor = imgColor
        End If

        Select Case msgBoxImage
            Case MsgBoxStyle.Critical
                If IsNothing(_Critical) Then
                    ' Black pixels become the target colour, using the _64 resource up to EZFP_DPI
                    ' 144 and the _128 one above it. A clone is stored because the Using block
                    ' disposes the recoloured bitmap.
                    Using tmpBitmap As Bitmap = doRecolorImage(If(EZFP_DPI <= 144, My.Resources.ezfp_message_error_64, My.Resources.ezfp_message_error_128), ColorTranslator.FromHtml("#000000"), imgColor, 0, 0)
                        _Critical = tmpBitmap.Clone
                    End Using
                End If
                tmpImage = _Critical
            Case MsgBoxStyle.Exclamation
                If IsNothing(_Exclamation) Then
                    Using tmpBitmap As Bitmap = doRecolorImage(If(EZFP_DPI <= 144, My.Resources.ezfp_message_exclamation_64, My.Resources.ezfp_message_exclamation_128), ColorTranslator.FromHtml("#000000"), imgColor, 0, 0)
                        _Exclamation = tmpBitmap.Clone
                    End Using
                End If
                tmpImage = _Exclamation
            Case MsgBoxStyle.Information, MsgBoxAdditionalStyle.InfoBox
                If IsNothing(_Information) Then
                    Using tmpBitmap As Bitmap = doRecolorImage(If(EZFP_DPI <= 144, My.Resources.ezfp_message_information_64, My.Resources.ezfp_message_information_128), ColorTranslator.FromHtml("#000000"), imgColor, 0, 0)
                        _Information = tmpBitmap.Clone
                    End Using
                End If
                tmpImage = _Information
            Case MsgBoxStyle.Question
                If IsNothing(_Question) Then
                    Using tmpBitmap As Bitmap = doRecolorImage(If(EZFP_DPI <= 144, My.Resources.ezfp_message_question_64, My.Resources.ezfp_message_question_128), ColorTranslator.FromHtml("#000000"), imgColor, 0, 0)
                        _Question = tmpBitmap.Clone
                    End Using
                End If
                tmpImage = _Question
            Case MsgBoxAdditionalStyle.Register
                If IsNothing(_Register) Then
                    Using tmpBitmap As Bitmap = doRecolorImage(If(EZFP_DPI <= 144, My.Resources.ezfp_message_register_64, My.Resources.ezfp_message_register_128), ColorTranslator.FromHtml("#000000"), imgColor, 0, 0)
                        _Register = tmpBitmap.Clone
                    End Using
                End If
                tmpImage = _Register
            Case MsgBoxAdditionalStyle.Recycle
                If IsNothing(_Recycle) Then
                    Using tmpBitmap As Bitmap = doRecolorImage(If(EZFP_DPI <= 144, My.Resources.ezfp_message_recycle_64, My.Resources.ezfp_message_recycle_128), ColorTranslator.FromHtml("#000000"), imgColor, 0, 0)
                        _Recycle = tmpBitmap.Clone
                    End Using
                End If
                tmpImage = _Recycle
            Case MsgBoxAdditionalStyle.Videos
                If IsNothing(_Videos) Then
                    ' The video and image icons use their _128 toolbar resource at every DPI.
                    Using tmpBitmap As Bitmap = doRecolorImage(My.Resources.ezfp_toolbar_videos_128, ColorTranslator.FromHtml("#000000"), imgColor, 0, 0)
                        _Videos = tmpBitmap.Clone
                    End Using
                End If
                tmpImage = _Videos
            Case MsgBoxAdditionalStyle.Images
                If IsNothing(_Images) Then
                    Using tmpBitmap As Bitmap = doRecolorImage(My.Resources.ezfp_toolbar_images_128, ColorTranslator.FromHtml("#000000"), imgColor, 0, 0)
                        _Images = tmpBitmap.Clone
                    End Using
                End If
                tmpImage = _Images
            Case MsgBoxAdditionalStyle.EZFP
                If IsNothing(_EZFP) Then
                    ' The logo is recoloured from #1B2838 rather than from black.
                    Using tmpBitmap As Bitmap = doRecolorImage(My.Resources.header_logo_e, ColorTranslator.FromHtml("#1B2838"), imgColor, 0, 0)
                        _EZFP = tmpBitmap.Clone
                    End Using
                End If
                tmpImage = _EZFP
            Case MsgBoxAdditionalStyle.Download
                If IsNothing(_Download) Then
                    Using tmpBitmap As Bitmap = doRecolorImage(If(EZFP_DPI <= 144, My.Resources.ezfp_message_download_64, My.Resources.ezfp_message_download_128), ColorTranslator.FromHtml("#000000"), imgColor, 0, 0)
                        _Download = tmpBitmap.Clone
                    End Using
                End If
                tmpImage = _Download
            ' Any other style value falls back to the information icon and shares its cache field.
            Case Else
                If IsNothing(_Information) Then
                    Using tmpBitmap As Bitmap = doRecolorImage(If(EZFP_DPI <= 144, My.Resources.ezfp_message_information_64, My.Resources.ezfp_message_information_128), ColorTranslator.FromHtml("#000000"), imgColor, 0, 0)
                        _Information = tmpBitmap.Clone
                    End Using
                End If
                tmpImage = _Information
        End Select

        ' Resizing happens only when both sizes are 0 or more, so leaving either at -1 skips it.
        ' The value left in tmpBitmap after resizeBitmapByRef is what gets returned.
        If _width > -1 And _height > -1 Then
            Dim tmpBitmap As Bitmap = tmpImage
            resizeBitmapByRef(tmpBitmap, _width, _height)
            tmpImage = tmpBitmap
        End If

        Return tmpImage
    End Function

    Public Sub New()
        initImages()
    End Sub

End Class

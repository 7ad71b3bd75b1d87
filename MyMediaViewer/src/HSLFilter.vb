' Shifts hue and adds to saturation and lightness for each pixel of a 24- or 32-bit RGB image, and
' passes other pixel formats through untouched. The three properties hold the adjustments and are
' read when ExecuteFilter runs. ExecuteFilter dispatches on pixel format to ExecuteRgb8, which
' copies the image, converts each pixel to hue, saturation and lightness on a 0..255 scale,
' applies the adjustments with clamping, and converts back in place.
Imports System
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

' Adjust hue, saturation and lightness filter
Public Class HSLFilter
    Inherits BasicFilter
    Private _hue As Double = 0
    Private _saturation As Double = 0
    Private _lightness As Double = 0

    Public Sub New()
        ' nothing to do.
    End Sub

    ''' <summary>
    ''' Hue shift amount, in degrees.
    ''' Valid range: 0-360.
    ''' </summary>
    Public Property Hue() As Double
        Get
            Return _hue
        End Get

        Set(value As Double)
            ' Wraps any value into 0 up to but not including 360, e.g. -30 becomes 330 and 725
            ' becomes 5.
            _hue = value

            ' adjust hue value to the restricted range
            Do While _hue < 0
                _hue += 360
            Loop

            Do While _hue >= 360
                _hue -= 360
            Loop
        End Set
    End Property

    ''' <summary>
    ''' Saturation change amount.
    ''' Valid range: -100..100.
    ''' </summary>
    Public Property Saturation() As Double
        Get
            Return _saturation
        End Get

        Set(value As Double)

            ' Out-of-range values are ignored rather than clamped, so the previous setting stays;
            ' Lightness follows the same rule.
            If (value >= -100) And (value <= 100) Then
                _saturation = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lightness change amount.
    ''' Valid range: -100..100.
    ''' </summary>
    Public Property Lightness() As Double
        Get
            Return _lightness

        End Get

        Set(value As Double)

            If (value >= -100) And (value <= 100) Then
                _lightness = value

            End If

        End Set

    End Property

    ''' <summary>
    ''' Process the filter.
    ''' </summary>
    Public Overrides Function ExecuteFilter(img As Image) As Image

        ' Only the three RGB formats get a new bitmap; every other format returns the same image
        ' object the caller passed in.
        Select Case img.PixelFormat

            Case PixelFormat.Format16bppGrayScale

                Return (img)

            Case PixelFormat.Format48bppRgb

                Return (img)

            Case PixelFormat.Format24bppRgb, PixelFormat.Format32bppRgb, PixelFormat.Format32bppArgb
                Return (ExecuteRgb8(img))

            Case Else
                Return (img)
        End Select

    End Function

    Private Function ExecuteRgb8(img As Image) As Image
        ' Working on a copy leaves the input image unchanged; its resolution is carried over
        ' explicitly.
        Dim bmSrc As New Bitmap(img)
        Dim res As Single = img.HorizontalResolution,
            resV As Single = img.VerticalResolution
        bmSrc.SetResolution(res, resV)
        Dim bmData As BitmapData = bmSrc.LockBits(New Rectangle(0, 0, bmSrc.Width, bmSrc.Height), ImageLockMode.ReadWrite, img.PixelFormat)
        ' 3 for 24-bit and 4 for the 32-bit formats, whose fourth byte is never read or written.
        Dim bpp = System.Drawing.Image.GetPixelFormatSize(img.PixelFormat) \ 8
        Dim scan0 = bmData.Scan0
        Dim stride = bmData.Stride
        ' Rows may be padded, so the buffer size and each pixel offset use Stride rather than
        ' width times bpp.
        Dim size = stride * bmSrc.Height
        Dim Imagebytes = New Byte(size - 1) {}
        Dim p As Integer
        Dim R As Double, G As Double, B As Double
        Dim cMax, cMin As Double
        Dim delta As Double
        Dim H, S, L As Double
        Dim HH, C, X As Double
        Dim hueAdj As Double = _hue
        ' Scales the -100..100 settings onto the 0..255 range of S and L, e.g. a saturation of 50
        ' adds 63.5.
        Dim satAdj As Double = 127 * _saturation / 100
        Dim lumAdj As Double = 127 * _lightness / 100

        System.Runtime.InteropServices.Marshal.Copy(scan0, Imagebytes, 0, size)

        For y As Integer = 0 To bmSrc.Height - 1

            For xPos As Integer = 0 To bmSrc.Width - 1

                p = y * bmData.Stride + (xPos * bpp)

                ' Locked pixel bytes are in blue, green, red order, so offsets 2, 1 and 0 hold R,
                ' G and B.
                R = Imagebytes(p + 2)
                G = Imagebytes(p + 1)
                B = Imagebytes(p + 0)

                cMin = R

                If (G < cMin) Then
                    cMin = G
                End If

                If (B < cMin) Then
                    cMin = B
                End If

                ' H starts at the sector angle of the largest channel (0 red, 120 green, 240 blue)
                ' and X holds the difference of the other two, which places the hue inside that
                ' sector; strict comparisons keep the earlier channel on ties.
                cMax = R
                H = 0.0
                X = G - B

                If (G > cMax) Then
                    cMax = G
                    H = 120.0
                    X = B - R
                End If

                If (B > cMax) Then
                    cMax = B
                    H = 240.0
                    X = R - G

                End If

                delta = cMax - cMin
                ' cMax now holds max+min, so L is their average. Example: R=200, G=100, B=50 gives
                ' delta=150, L=125, S=255*150/250=153 and H=60*50/150=20.
                cMax += cMin
                L = 0.5 * cMax

                If (delta = 0) Then
                    H = 0
                    S = 0
                Else
                    If (L < 127.5) Then
                        S = 255.0 * delta / cMax
                    Else
                        S = 255.0 * delta / (510.0 - cMax)
                    End If

                    H += 60.0 * X / delta
                    If (H < 0) Then
                        H += 360
                    End If

                    If (H >= 360) Then
                        H -= 360
                    End If
                End If

                ' Both H and hueAdj are below 360, so one subtraction brings the sum back under
                ' 360.
                H += hueAdj
                If (H >= 360) Then
                    H -= 360
                End If

                S += satAdj

                If (S < 0) Then
                    S = 0
                ElseIf (S > 255) Then
                    S = 255

                End If

                L += lumAdj

                If (L < 0) Then
                    L = 0
                ElseIf (L > 255) Then
                    L = 255
                End If


                If (S = 0) Then

                    R = L
                    G = L
                    B = L
                Else

                    ' C becomes the largest output channel and X the smallest; with S and L
                    ' clamped to 0..255 both stay within 0..255, so CByte cannot overflow. For
                    ' L=125 and S=153 this gives C=200 and X=50.
                    If (L < 127.5) Then
                        C = 0.00392156862745098 * L * (255.0 + S) 'C = chroma       
                    Else
                        C = L + S - 0.00392156862745098 * S * L
                    End If

                    X = 2.0 * L - C

                    ' Each channel reads the same ramp at its own offset: red at H+120, green at
                    ' H, blue at H-120, each wrapped into 0..360. In the example, H=20 gives back
                    ' R=200, G=100, B=50.
                    HH = H + 120.0

                    If (HH >= 360) Then

                        HH -= 360

                    End If

                    ' The ramp rises from X to C over 0..60, holds C up to 180, falls back to X by
                    ' 240 and stays at X after that.
                    If (HH < 60) Then
                        R = X + (C - X) * HH * 0.0166666666666667
                    ElseIf (HH < 180) Then
                        R = C
                    ElseIf (HH < 240) Then
                        R = X + (C - X) * (4.0 - HH * 0.0166666666666667)
                    Else
                        R = X
                    End If

                    HH = H

                    If (HH < 60) Then '[0 to 60)
                        G = X + (C - X) * HH * 0.0166666666666667
                    ElseIf (HH < 180) Then
                        G = C
                    ElseIf (HH < 240) Then
                        G = X + (C - X) * (4.0 - HH * 0.0166666666666667)
                    Else
                        G = X
                    End If

                    HH = H - 120.0

                    If HH < 0 Then

                        HH += 360.0

                    End If

                    If (HH < 60) Then
                        B = X + (C - X) * HH * 0.0166666666666667
                    ElseIf (HH < 180) Then
                        B = C
                    ElseIf (HH < 240) Then
                        B = X + (C - X) * (4.0 - HH * 0.0166666666666667)
                    Else
                        B = X
                    End If
                End If

                Imagebytes(p + 2) = CByte(R)
                Imagebytes(p + 1) = CByte(G)
                Imagebytes(p + 0) = CByte(B)

            Next xPos

        Next y

        ' The edited buffer has to be copied back before UnlockBits, or the changes never reach
        ' the bitmap.
        System.Runtime.InteropServices.Marshal.Copy(Imagebytes, 0, scan0, size)
        bmSrc.UnlockBits(bmData)
        Return (bmSrc)

    End Function

End Class

''' <summary>
''' Converts hue in degrees plus saturation and value in 0..1 to an opaque Color, using six
''' 60-degree hue sectors.
''' </summary>
Module Utilities

    Public Function getRGBFromHSV(ByVal iHue As Integer, ByVal iSaturation As Single, ByVal iValue As Single) As Color

        Dim hi, v, p, q, t As Integer
        Dim f As Single

        ' Hue 90 gives sector 1 and f 0.5; with saturation and value 1 that is v 255, p 0, q 128
        ' after Integer rounding, so (128, 255, 0). Hue 360 wraps to sector 0, red.
        hi = (Math.Floor(iHue / 60)) Mod 6
        f = iHue / 60 - Math.Floor(iHue / 60)

        v = 255 * iValue
        p = 255 * iValue * (1 - iSaturation)
        q = 255 * iValue * (1 - (f * iSaturation))
        t = 255 * iValue * (1 - ((1 - f) * iSaturation))

        Select Case hi

            Case 0
                Return Color.FromArgb(255, v, t, p)
            Case 1
                Return Color.FromArgb(255, q, v, p)
            Case 2
                Return Color.FromArgb(255, p, v, t)
            Case 3
                Return Color.FromArgb(255, p, q, v)
            Case 4
                Return Color.FromArgb(255, t, p, v)
            Case 5
                Return Color.FromArgb(255, v, p, q)
            ' Mod keeps the dividend's sign, so a negative hue lands here and the function returns
            ' the default Color.
            Case Else

        End Select

    End Function

End Module

' Converts colours between sRGB, CIE XYZ and CIE L*a*b*, splits RGB into CMYK percentages, and
' fills cells with random colours near a base colour. GenerateColor converts the base to Lab once
' with RGBtoCIE, then for each unlocked cell draws a random Lab offset and converts it back with
' CIEtoRGB, retrying until that call reports an in-range colour. Both Lab conversions use the
' reference white in ref_X, ref_Y and ref_Z.
Imports System.Math

Public Class GenoColor


    'This code uses the conversion algorithms from:
    'http://www.easyrgb.com/math.php

    Const ref_X As Double = 95.047
    Const ref_Y As Double = 100.0
    Const ref_Z As Double = 108.883


    ''' <summary>
    ''' Scales channels to 0–1, removes the sRGB gamma, applies the RGB-to-XYZ matrix, then the Lab
    ''' mapping. White (255,255,255) gives X ≈ 95.05, Y = 100 and Z ≈ 108.9, so each ratio is about
    ''' 1 and L = 100, a ≈ b ≈ 0.
    ''' </summary>
    Public Sub RGBtoCIE(ByVal _color As System.Drawing.Color, ByRef L As Double, ByRef a As Double, ByRef b As Double)

        Dim var_R, var_G, var_B, X, Y, Z As Double
        Dim var_X, var_Y, var_Z As Double

        var_R = _color.R / 255.0
        var_G = _color.G / 255.0
        var_B = _color.B / 255.0

        ' Values at or below 0.04045 lie on the straight segment of the sRGB curve, so they are
        ' divided rather than raised to a power.
        If var_R > 0.04045 Then
            var_R = ((var_R + 0.055) / 1.055) ^ 2.4
        Else
            var_R = var_R / 12.92
        End If

        If var_G > 0.04045 Then
            var_G = ((var_G + 0.055) / 1.055) ^ 2.4
        Else
            var_G = var_G / 12.92
        End If

        If var_B > 0.04045 Then
            var_B = ((var_B + 0.055) / 1.055) ^ 2.4
        Else
            var_B = var_B / 12.92
        End If

        var_R = var_R * 100.0
        var_G = var_G * 100.0
        var_B = var_B * 100.0

        'Observer. = 2°, Illuminant = D65
        X = var_R * 0.4124 + var_G * 0.3576 + var_B * 0.1805
        Y = var_R * 0.2126 + var_G * 0.7152 + var_B * 0.0722
        Z = var_R * 0.0193 + var_G * 0.1192 + var_B * 0.9505

        var_X = X / ref_X
        var_Y = Y / ref_Y
        var_Z = Z / ref_Z

        ' Small ratios use the linear form, which gives 16/116 at zero, so black comes out as L =
        ' 0.
        If var_X > 0.008856 Then
            var_X = var_X ^ (1.0 / 3.0)
        Else
            var_X = 7.787 * var_X + 16.0 / 116.0
        End If

        If var_Y > 0.008856 Then
            var_Y = var_Y ^ (1.0 / 3.0)
        Else
            var_Y = 7.787 * var_Y + 16.0 / 116.0
        End If

        If var_Z > 0.008856 Then
            var_Z = var_Z ^ (1.0 / 3.0)
        Else
            var_Z = 7.787 * var_Z + 16.0 / 116.0
        End If

        L = (116.0 * var_Y) - 16.0
        a = 500.0 * (var_X - var_Y)
        b = 200.0 * (var_Y - var_Z)

    End Sub


    ''' <summary>
    ''' Results come back through the ByRef bytes as percentages; the return value is always an
    ''' empty string. Byte assignment rounds, so (255,128,0) gives c = 0, m = 50, y = 100, k = 0.
    ''' </summary>
    Public Function RGBtoCMYK(ByVal r As Byte, ByVal g As Byte, ByVal b As Byte, ByRef c As Byte, ByRef m As Byte, ByRef y As Byte, ByRef k As Byte)
        Dim varC, varM, varY, varK As Double
        ' Pure black would make 1 - varK zero below, so it returns first with c = m = y = 0, k = 100.
        If r = 0 And g = 0 And b = 0 Then
            c = 0
            m = 0
            y = 0
            k = 100
            Return ""
        End If
        varC = 1 - (r / 255)
        varM = 1 - (g / 255)
        varY = 1 - (b / 255)

        ' varK ends as the smallest inverted channel, which is one minus the brightest channel.
        varK = 1
        If (varC < varK) Then
            varK = varC
        End If
        If (varM < varK) Then
            varK = varM
        End If
        If (varY < varK) Then
            varK = varY
        End If

        ' Scales by 100 to give percentages. Pure red gives c = 0, m = 100, y = 100, k = 0.
        c = (varC - varK) / (1 - varK) * 100
        m = (varM - varK) / (1 - varK) * 100
        y = (varY - varK) / (1 - varK) * 100
        k = varK * 100
        Return ""
    End Function

    ''' <summary>
    ''' Runs the RGBtoCIE steps backwards. It returns False and leaves _color unchanged when any
    ''' channel falls outside 0–255, which GenerateColor uses to reject samples. L = 100, a = b = 0
    ''' gives about white.
    ''' </summary>
    Public Function CIEtoRGB(ByVal L As Double, ByVal a As Double, ByVal b As Double, ByRef _color As System.Drawing.Color) As Boolean
        Dim blue, green, red As Integer
        Dim _blue, _green, _red, X, Y, Z, var_X, var_Y, var_Z As Double

        var_Y = (L + 16) / 116.0
        var_X = a / 500.0 + var_Y
        var_Z = var_Y - b / 200.0

        If (var_Y ^ 3 > 0.008856) Then
            var_Y = var_Y ^ 3
        Else
            var_Y = (var_Y - 16 / 116.0) / 7.787
        End If

        If (var_X ^ 3 > 0.008856) Then
            var_X = var_X ^ 3
        Else
            var_X = (var_X - 16 / 116.0) / 7.787
        End If

        If (var_Z ^ 3 > 0.008856) Then
            var_Z = var_Z ^ 3
        Else
            var_Z = (var_Z - 16 / 116.0) / 7.787
        End If

        X = ref_X * var_X
        Y = ref_Y * var_Y
        Z = ref_Z * var_Z

        'X ,Y and Z input refer to a D65/2° standard illuminant.
        var_X = X / ref_Y
        var_Y = Y / ref_Y
        var_Z = Z / ref_Y

        'Observer. = 2°, Illuminant = D65
        _red = var_X * 3.2406 + var_Y * -1.5372 + var_Z * -0.4986
        _green = var_X * -0.9689 + var_Y * 1.8758 + var_Z * 0.0415
        _blue = var_X * 0.0557 + var_Y * -0.204 + var_Z * 1.057


        If _red > 0.0031308 Then
            _red = 1.055 * _red ^ (1 / 2.4) - 0.055
        Else
            _red = 12.92 * _red
        End If

        If _green > 0.0031308 Then
            _green = 1.055 * (_green ^ (1 / 2.4)) - 0.055
        Else
            _green = 12.92 * _green
        End If

        If _blue > 0.0031308 Then
            _blue = 1.055 * (_blue ^ (1 / 2.4)) - 0.055
        Else
            _blue = 12.92 * _blue
        End If

        red = _red * 255
        green = _green * 255
        blue = _blue * 255

        If red > 255 Or green > 255 Or blue > 255 Or red < 0 Or green < 0 Or blue < 0 Then
            Return False
        Else
            _color = Drawing.Color.FromArgb(red, green, blue)
            Return True
        End If

    End Function


    ''' <summary>
    ''' Recolours only unlocked cells and returns the same list.
    ''' </summary>
    Public Function GenerateColor(ByVal rgb As System.Drawing.Color, ByVal dL As Integer, ByVal dC As Integer, ByRef cells As CellList, ByVal _lightness As Integer, ByVal _Chroma As Integer)

        ' dL = 10 with _lightness = 50 becomes 15; dC = 10 with _Chroma = -50 becomes 5. Both are
        ' Integers, so the products are rounded.
        dL = dL * (1 + _lightness / 100)
        dC = dC * (1 + _Chroma / 100)

        Dim L, a, b, _L, _a, _b, _theta, _radius As Double

        ' The base Lab is computed once because CIEtoRGB below overwrites rgb with each accepted
        ' sample.
        RGBtoCIE(rgb, L, a, b)

        For Each cell As Cell In cells.Values
            If cell.isLocked = False Then
                Do
                    _L = L
                    _a = a
                    _b = b
                    ' The radius itself is uniform, not the area, so a and b offsets gather near
                    ' the base.
                    _radius = Rnd()
                    _theta = Rnd() * 2 * PI
                    ' Lightness is uniform between L - dL and L + dL.
                    _L = _L - (dL) + 2 * Rnd() * dL
                    _a = _a + (_radius * dC * Cos(_theta))
                    _b = _b + (_radius * dC * Sin(_theta))
                Loop While CIEtoRGB(_L, _a, _b, rgb) = False
                cell.cColor = rgb
            End If
        Next


        Return cells

    End Function

End Class

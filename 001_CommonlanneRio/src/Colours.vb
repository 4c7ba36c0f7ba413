' Shared helpers for colours held as OLE values in a Long, with red in the lowest byte, then
' green, then blue. setupColours fills the shared palette fields, so it must run before any method
' that reads them; until then every field is 0, which is black. The blending methods unpack each
' channel with Mod and \ 256, mix the channels, and repack them with RGB. rainbowColour and
' scaleColour map a fraction onto a chain of gradeColour segments. getColour turns an OLE value
' back into a System.Drawing.Color for drawing.
Imports System.Drawing
Public Class Colours

    ''' <summary>
    ''' Filled only by setupColours; a palette lookup made before that call yields 0, which is
    ''' black.
    ''' </summary>
    Public Shared vbEOrange, vbEPink, vbECyan, vbEPurple As Long
    Public Shared vbEWhite, vbELGray, vbEGray, vbEDGray, vbEDDGray As Long
    Public Shared vbEBlack, vbELBlue, vbEBlue, vbEDBlue As Long
    Public Shared vbELRed, vbERed, vbEDRed As Long
    Public Shared vbELYellow, vbEYellow, vbEDYellow As Long
    Public Shared vbELBrown, vbEBrown, vbEDBrown As Long
    Public Shared vbELGreen, vbEGreen, vbEDGreen As Long

    ''' <summary>
    ''' Copies the font and sets or clears only the Bold bit, keeping the other style bits;
    ''' Italic|Bold with setToBold False gives Italic.
    ''' </summary>
    Public Shared Function setBoldFont(currentFont As Font, setToBold As Boolean) As Font
        setBoldFont = New Font(currentFont, If(setToBold, currentFont.Style Or FontStyle.Bold, currentFont.Style And Not FontStyle.Bold))
    End Function

    ''' <summary>
    ''' Inverse of the ToOle calls below, so any palette field or RGB result can be used as a
    ''' drawing Color.
    ''' </summary>
    Public Shared Function getColour(tColour As Long) As Color
        getColour = ColorTranslator.FromOle(tColour)
    End Function

    ''' <summary>
    ''' vbECyan and vbELBlue both get SkyBlue, and vbEPink gets Plum, so indexColour 1 and 11 give
    ''' the same colour.
    ''' </summary>
    Public Shared Sub setupColours()

        vbEOrange = ColorTranslator.ToOle(Color.Orange)
        vbEPink = ColorTranslator.ToOle(Color.Plum)
        vbECyan = ColorTranslator.ToOle(Color.SkyBlue)
        vbEPurple = ColorTranslator.ToOle(Color.DarkViolet)

        vbEWhite = ColorTranslator.ToOle(Color.White)
        vbELGray = ColorTranslator.ToOle(Color.LightGray)
        vbEGray = ColorTranslator.ToOle(Color.Silver)
        vbEDGray = ColorTranslator.ToOle(Color.DarkGray)
        vbEDDGray = ColorTranslator.ToOle(Color.Gray)
        vbEBlack = ColorTranslator.ToOle(Color.Black)

        vbELBlue = ColorTranslator.ToOle(Color.SkyBlue)
        vbEBlue = ColorTranslator.ToOle(Color.Blue)
        vbEDBlue = ColorTranslator.ToOle(Color.MediumBlue)
        vbELRed = ColorTranslator.ToOle(Color.Red)
        vbERed = ColorTranslator.ToOle(Color.Firebrick)
        vbEDRed = ColorTranslator.ToOle(Color.DarkRed)
        vbELYellow = ColorTranslator.ToOle(Color.PaleGoldenrod)
        vbEYellow = ColorTranslator.ToOle(Color.Gold)
        vbEDYellow = ColorTranslator.ToOle(Color.Goldenrod)
        vbELBrown = ColorTranslator.ToOle(Color.Khaki)
        vbEBrown = ColorTranslator.ToOle(Color.Chocolate)
        vbEDBrown = ColorTranslator.ToOle(Color.SaddleBrown)
        vbELGreen = ColorTranslator.ToOle(Color.PaleGreen)
        vbEGreen = ColorTranslator.ToOle(Color.LawnGreen)
        vbEDGreen = ColorTranslator.ToOle(Color.Green)
    End Sub

    ''' <summary>
    ''' Splits an OLE value into bytes, lowest first. Orange (255,165,0) is 42495: 42495 Mod 256 =
    ''' 255, 42495 \ 256 = 165, then 0. Colour is ByVal, so the caller's value is unchanged.
    ''' </summary>
    Public Shared Sub getRGB(Colour As Long, ByRef r As Integer, ByRef g As Integer, ByRef b As Integer)
        r = Colour Mod 256
        Colour = Colour \ 256
        g = Colour Mod 256
        Colour = Colour \ 256
        b = Colour Mod 256
    End Sub

    ''' <summary>
    ''' Inverts each channel, so white gives black and RGB(100,50,0) gives RGB(155,205,255).
    ''' </summary>
    Public Shared Function negativeColour(tColour As Long) As Long
        Dim r, g, b As Integer
        getRGB(tColour, r, g, b)
        negativeColour = RGB(255 - r, 255 - g, 255 - b)
    End Function

    ''' <summary>
    ''' Maps indices 0 to 13 onto palette fields; any other value gets vbERed, the same as index 12.
    ''' </summary>
    Public Shared Function indexColour(ByRef Index) As Long
        Select Case Index
            Case 0
                indexColour = vbEWhite
            Case 1
                indexColour = vbELBlue
            Case 2
                indexColour = vbEDBlue
            Case 3
                indexColour = vbEPurple
            Case 4
                indexColour = vbEYellow
            Case 5
                indexColour = vbEOrange
            Case 6
                indexColour = vbEBrown
            Case 7
                indexColour = vbELGray
            Case 8
                indexColour = vbEDGray
            Case 9
                indexColour = vbEBlue
            Case 10
                indexColour = vbEGreen
            Case 11
                indexColour = vbECyan
            Case 12
                indexColour = vbERed
            Case 13
                indexColour = vbEPink
            Case Else
                indexColour = vbERed
        End Select
    End Function

    ''' <summary>
    ''' Blends colour1 toward colour2 by tPercent, on a 0 to 100 scale. Slot 1 holds colour1's
    ''' channels, slot 2 holds colour2's, and slot 0 holds the result.
    ''' </summary>
    Public Shared Function gradeColour(colour1 As Long, colour2 As Long, ByRef tPercent As Double) As Long
        Dim r(2) As Integer
        Dim g(2) As Integer
        Dim b(2) As Integer
        Dim i As Integer

        ' The two ends return the inputs unchanged, with no round trip through the channel maths.
        If tPercent = 0 Then
            gradeColour = colour1
            Exit Function
        ElseIf tPercent = 100 Then
            gradeColour = colour2
            Exit Function
        End If

        i = colour1
        r(1) = i Mod 256
        i = i \ 256
        g(1) = i Mod 256
        i = i \ 256
        b(1) = i Mod 256

        i = colour2
        r(2) = i Mod 256
        i = i \ 256
        g(2) = i Mod 256
        i = i \ 256
        b(2) = i Mod 256

        ' Linear mix per channel, rounded on assignment to Integer: green 0 to 127 at 50 gives
        ' 63.5, which rounds to 64.
        r(0) = r(1) + (r(2) - r(1)) * tPercent / 100
        g(0) = g(1) + (g(2) - g(1)) * tPercent / 100
        b(0) = b(1) + (b(2) - b(1)) * tPercent / 100

        gradeColour = RGB(r(0), g(0), b(0))
    End Function

    ''' <summary>
    ''' tRate runs from 0 (black) through 0.5 (the base colour unchanged) to 1 (white).
    ''' </summary>
    Public Shared Function lightDarkColour(baseColour As Long, tRate As Double) As Long
        Dim r(2) As Integer
        Dim g(2) As Integer
        Dim b(2) As Integer
        Dim i As Long
        i = baseColour
        r(1) = i Mod 256
        i = i \ 256
        g(1) = i Mod 256
        i = i \ 256
        b(1) = i Mod 256

        ' Below 0.5 the channel is scaled toward 0; above 0.5 it moves toward 255. For r = 100:
        ' tRate 0.25 gives 50, and tRate 0.75 gives 255 - 155*0.25/0.5 = 177.5, which rounds to
        ' 178.
        r(0) = IIf(tRate <= 0.5, r(1) * tRate / 0.5, 255 - ((255 - r(1)) * (1 - tRate) / 0.5))
        g(0) = IIf(tRate <= 0.5, g(1) * tRate / 0.5, 255 - ((255 - g(1)) * (1 - tRate) / 0.5))
        b(0) = IIf(tRate <= 0.5, b(1) * tRate / 0.5, 255 - ((255 - b(1)) * (1 - tRate) / 0.5))

        lightDarkColour = RGB(r(0), g(0), b(0))
    End Function

    ''' <summary>
    ''' Turns a 1-based position among numberValues items into a fraction for the Double overload,
    ''' which uses the full 0 to 12 range.
    ''' </summary>
    Public Shared Function rainbowColour(currentValue As Integer, numberValues As Integer)
        ' Position 0 and position 1 both give fraction 0. Position 5 of 4 gives 1.0, the last
        ' colour.
        If currentValue = 0 Then
            Return rainbowColour(currentValue / (numberValues + 1))
        Else
            Return rainbowColour((currentValue - 1) / numberValues)

        End If
    End Function

    ''' <summary>
    ''' Start and end are clamped to 0 to 12, so a fraction between 0 and 1 sweeps from red through
    ''' orange, yellow, green, cyan, blue and magenta and back toward red.
    ''' </summary>
    Public Shared Function rainbowColour(iPercent As Double, Optional startColour As Integer = 0, Optional endColour As Integer = 12) As Long
        Dim tPercent As Double
        Dim tValue As Double
        If startColour < 0 Then startColour = 0
        If startColour > 12 Then startColour = 12
        If endColour < 0 Then endColour = 0
        If endColour > 12 Then endColour = 12

        tPercent = startColour + iPercent * (endColour - startColour) 'start and end are the colours for the range


        ' The fractional part becomes the blend percent within the segment; 0.125 gives tPercent
        ' 1.5, so orange to yellow at 50, and green 127 + 128*0.5 = 191.
        tValue = (tPercent - Int(tPercent)) * 100

        ' A whole tPercent falls into the next segment with tValue 0, which returns that segment's
        ' first colour: 0.5 gives 6, which gives cyan RGB(0,255,255).
        Select Case tPercent
            Case Is < 1
                rainbowColour = gradeColour(RGB(255, 0, 0), RGB(255, 127, 0), tValue)
            Case Is < 2
                rainbowColour = gradeColour(RGB(255, 127, 0), RGB(255, 255, 0), tValue)
            Case Is < 3
                rainbowColour = gradeColour(RGB(255, 255, 0), RGB(127, 255, 0), tValue)
            Case Is < 4
                rainbowColour = gradeColour(RGB(127, 255, 0), RGB(0, 255, 0), tValue)
            Case Is < 5
                rainbowColour = gradeColour(RGB(0, 255, 0), RGB(0, 255, 127), tValue)
            Case Is < 6
                rainbowColour = gradeColour(RGB(0, 255, 127), RGB(0, 255, 255), tValue)
            Case Is < 7
                rainbowColour = gradeColour(RGB(0, 255, 255), RGB(0, 127, 255), tValue)
            Case Is < 8
                rainbowColour = gradeColour(RGB(0, 127, 255), RGB(0, 0, 255), tValue)
            Case Is < 9
                rainbowColour = gradeColour(RGB(0, 0, 255), RGB(127, 0, 255), tValue)
            Case Is < 10
                rainbowColour = gradeColour(RGB(127, 0, 255), RGB(255, 0, 255), tValue)
            Case Is < 11
                rainbowColour = gradeColour(RGB(255, 0, 255), RGB(255, 0, 127), tValue)
            ' Reached from 11 upward. At exactly 12, tValue is 0, so the result is RGB(255,0,127),
            ' not the closing red.
            Case Else
                rainbowColour = gradeColour(RGB(255, 0, 127), RGB(255, 0, 0), tValue)
        End Select

    End Function

    ''' <summary>
    ''' Maps value onto a colour ramp in which 0 is the low end and 1 is the top. xOrder picks the
    ''' direction, and an xOrder other than -1, 1 or 2 leaves iPercent at 0. Zero-width ranges
    ''' return black.
    ''' </summary>
    Public Shared Function scaleColour(value As Double, xMin As Double, xMax As Double, xOrder As Short, Optional xLogScale As Boolean = False,
                               Optional expandedScale As Boolean = False) As Long
        Dim iPercent As Double
        Select Case xOrder
            ' Reversed: xMax maps to 0 and xMin maps to 1.
            Case -1
                If xMin = xMax Then scaleColour = vbEBlack : Exit Function
                If xLogScale Then iPercent = (Math.Log10(value) - Math.Log10(xMax)) / (Math.Log10(xMin) - Math.Log10(xMax)) Else _
                iPercent = (value - xMax) / (xMin - xMax)
            Case 1
                ' Two-sided around 1: both xMin and xMax map to 0, and value 1 maps to the top of
                ' the ramp.
                If value < 1 Then
                    If xMin = 1 Then scaleColour = vbEBlack : Exit Function
                    iPercent = (value - xMin) / (1 - xMin)
                    If xLogScale Then iPercent = (Math.Log10(value) - Math.Log10(xMin)) / (Math.Log10(1) - Math.Log10(xMin)) Else _
                    iPercent = (value - xMin) / (1 - xMin)
                Else
                    If xMax = 1 Then scaleColour = vbEBlack : Exit Function
                    If xLogScale Then iPercent = (Math.Log10(value) - Math.Log10(xMax)) / (Math.Log10(1) - Math.Log10(xMax)) Else _
                    iPercent = (value - xMax) / (1 - xMax)
                End If
            ' Ascending: xMin maps to 0 and xMax maps to 1.
            Case 2
                If xMin = xMax Then scaleColour = vbEBlack : Exit Function
                If xLogScale Then
                    ' Non-positive bounds are raised to 0.0001 so that Log10 has a positive input.
                    If xMin <= 0 Then xMin = 0.0001
                    If xMax <= 0 Then xMax = 0.0001
                    iPercent = (Math.Log10(value) - Math.Log10(xMin)) / (Math.Log10(xMax) - Math.Log10(xMin))
                Else
                    iPercent = (value - xMin) / (xMax - xMin)
                End If
        End Select
        ' The expanded ramp uses 7 segments, starting from black; the plain ramp uses 4, starting
        ' from dark red. Fractions below 0 give black and fractions above 1 give dark green.
        If expandedScale Then
            Dim tPercent As Double
            Dim tValue As Double
            tPercent = iPercent * 7
            tValue = (tPercent - Int(tPercent)) * 100

            Select Case tPercent
                Case Is < 0
                    scaleColour = vbEBlack
                Case Is < 1
                    scaleColour = gradeColour(vbEBlack, vbEDBlue, tValue)
                Case Is < 2
                    scaleColour = gradeColour(vbEDBlue, vbEPurple, tValue)
                Case Is < 3
                    scaleColour = gradeColour(vbEPurple, vbEDRed, tValue)
                Case Is < 4
                    scaleColour = gradeColour(vbEDRed, vbERed, tValue)
                Case Is < 5
                    scaleColour = gradeColour(vbERed, vbEOrange, tValue)
                Case Is < 6
                    scaleColour = gradeColour(vbEOrange, vbEYellow, tValue)
                Case Is < 7
                    scaleColour = gradeColour(vbEYellow, vbEGreen, tValue)
                Case Is = 7
                    scaleColour = vbEGreen
                Case Else
                    scaleColour = vbEDGreen
            End Select
        Else
            Dim tPercent As Double
            Dim tValue As Double
            tPercent = iPercent * 4
            tValue = (tPercent - Int(tPercent)) * 100

            ' iPercent 0.6 gives 2.4, which lands in the orange to yellow segment at about 40
            ' percent.
            Select Case tPercent
                Case Is < 0
                    scaleColour = vbEBlack
                Case Is < 1
                    scaleColour = gradeColour(vbEDRed, vbERed, tValue)
                Case Is < 2
                    scaleColour = gradeColour(vbERed, vbEOrange, tValue)
                Case Is < 3
                    scaleColour = gradeColour(vbEOrange, vbEYellow, tValue)
                Case Is < 4
                    scaleColour = gradeColour(vbEYellow, vbEGreen, tValue)
                Case Is = 4
                    scaleColour = vbEGreen
                Case Else
                    scaleColour = vbEDGreen
            End Select
        End If
    End Function

    ''' <summary>
    ''' Colour for a layer, shifted by 12 per channel for each lane step. On layer 0, lane 2 gives
    ''' RGB(231,231,231). Channels are passed to RGB as computed.
    ''' </summary>
    Public Shared Function getColour(ByRef tLayer, ByRef tLane) As Color
        Dim r, g, b As Integer
        Select Case tLayer
            Case 0
                getRGB(ColorTranslator.ToOle(Color.White), r, g, b)
                ' RGB returns a number, so this call resolves to the single-value getColour
                ' overload.
                getColour = Colours.getColour(RGB(r - tLane * 12, g - tLane * 12, b - tLane * 12))
            Case 1
                getRGB(vbERed, r, g, b)
                getColour = Colours.getColour(RGB(r - tLane * 12, g + tLane * 12, b + tLane * 12))
            Case 2
                getRGB(vbEBlue, r, g, b)
                getColour = Colours.getColour(RGB(r - tLane * 12, g - tLane * 12, b - tLane * 12))
            Case 3
                getRGB(vbEYellow, r, g, b)
                getColour = Colours.getColour(RGB(r - tLane * 12, g - tLane * 12, b + tLane * 12))
            Case Else
                getRGB(vbEGreen, r, g, b)
                getColour = Colours.getColour(RGB(r + tLane * 12, g - tLane * 12, b + tLane * 12))
        End Select

    End Function

    ''' <summary>
    ''' Scales each channel to 70 percent, rounding, so 200 becomes 140.
    ''' </summary>
    Public Shared Function muteColour(ByRef tColour) As Integer
        Dim r, g, b As Integer
        getRGB(tColour, r, g, b)
        muteColour = RGB(CInt(r * 0.7), CInt(g * 0.7), CInt(b * 0.7))
    End Function

End Class

' Shared numeric helpers for trigonometry, hyperbolic functions, polynomials, descriptive
' statistics, rounding, interpolation and plane geometry; no state is kept between calls. Several
' routines build on each other: percentile uses RoundUp, newPercentile chooses between percentile
' and percentile2, findPoint wraps Interp, rotateCoord uses getSlope and Pythag,
' closestPointToLine uses intersect, and pointInPolygon sums GetAngleLines, which combines
' DotProduct, CrossProductLength and ATan2. Most array routines walk LBound to UBound, but poly,
' Extrap, areaPolygon, getCoord and the array pointInPolygon read fixed indices starting at 1.
' midPoint, rotateCoord, linearRegression, closestPointToCircle and closestPointToLine are
' instance members, so they need an instance to be called.
Imports System.Drawing

Public Class MathFunctions
''' <summary>
''' Centres both series on their means in two passes, then returns twice the cross-deviation sum
''' over the two squared-deviation sums plus the squared gap between the means. ys is read on xs's
''' bounds, so it needs at least as many elements. Example: xs = ys = {1,2,3} gives sxy = sxx = syy
''' = 2 with equal means, so 4/4 = 1.
''' </summary>
Public Shared Function calcCorrel(xs() As Double, ys() As Double) As Double
    Dim sx As Double, sy As Double
    Dim sxx As Double, syy As Double, sxy As Double
    Dim i As Long
    Dim ax As Double, ay As Double

    Dim n As Long = UBound(xs) - LBound(xs) + 1

    For i = LBound(xs) To UBound(xs)
        sx += xs(i)
        sy += ys(i)
    Next i

    ax = sx / n
    ay = sy / n

    For i = LBound(xs) To UBound(xs)
        sxy += (xs(i) - ax) * (ys(i) - ay)
        sxx += (xs(i) - ax) ^ 2
        syy += (ys(i) - ay) ^ 2
    Next i

    calcCorrel = 2 * sxy / (sxx + syy + (ax - ay) ^ 2)

End Function
Public Shared Function Sec(ByRef x As Double) As Double
    Sec = 1 / Math.Cos(x)
End Function
Public Shared Function Cosec(ByRef x As Double) As Double
    Cosec = 1 / Math.Sin(x)
End Function
Public Shared Function Cotan(ByRef x As Double) As Double
    Cotan = 1 / Math.Tan(x)
End Function
''' <summary>
''' Arcsine through arctangent of x/sqrt(1-x²); at x = 1 the quotient is infinite and Atan returns
''' π/2, while |x| &gt; 1 makes the square root NaN.
''' </summary>
Public Shared Function ArcSin(ByRef x As Double) As Double
    ArcSin = Math.Atan(x / Math.Sqrt(-x * x + 1))
End Function
Public Shared Function ArcCos(ByRef x As Double) As Double
    ' 2*Atan(1) is π/2, so this is π/2 minus the arcsine, giving results from 0 to π.
    ArcCos = Math.Atan(-x / Math.Sqrt(-x * x + 1)) + 2 * Math.Atan(1)
End Function
Public Shared Function ArcSec(ByRef x As Double) As Double
    ' The square root needs |x| > 1; at |x| = 1 the quotient becomes infinite.
    ArcSec = Math.Atan(x / Math.Sqrt(x * x - 1)) + Math.Sign(x - 1) * (2 * Math.Atan(1))
End Function
Public Shared Function ArcCosec(ByRef x As Double) As Double
    ArcCosec = Math.Atan(x / Math.Sqrt(x * x - 1)) + (Math.Sign(x) - 1) * (2 * Math.Atan(1))
End Function
Public Shared Function ArcCotan(ByRef x As Double) As Double
    ' Atan(x) lies strictly between -π/2 and π/2, so adding π/2 keeps the result between 0 and π.
    ArcCotan = Math.Atan(x) + 2 * Math.Atan(1)
End Function
''' <summary>
''' The hyperbolic functions here are built straight from Math.Exp(x) and Math.Exp(-x).
''' </summary>
Public Shared Function HSin(ByRef x As Double) As Double
    HSin = (Math.Exp(x) - Math.Exp(-x)) / 2
End Function
Public Shared Function HCos(ByRef x As Double) As Double
    HCos = (Math.Exp(x) + Math.Exp(-x)) / 2
End Function
Public Shared Function HTan(ByRef x As Double) As Double
    HTan = (Math.Exp(x) - Math.Exp(-x)) / (Math.Exp(x) + Math.Exp(-x))
End Function
Public Shared Function HSec(ByRef x As Double) As Double
    HSec = 2 / (Math.Exp(x) + Math.Exp(-x))
End Function
Public Shared Function HCosec(ByRef x As Double) As Double
    HCosec = 2 / (Math.Exp(x) - Math.Exp(-x))
End Function
Public Shared Function HCotan(ByRef x As Double) As Double
    HCotan = (Math.Exp(x) + Math.Exp(-x)) / (Math.Exp(x) - Math.Exp(-x))
End Function
''' <summary>
''' The inverse hyperbolic functions use logarithm forms: HArcCos needs x &gt;= 1, HArctan needs |x|
''' &lt; 1, HArcsec needs 0 &lt; x &lt;= 1 and HArccotan needs |x| &gt; 1.
''' </summary>
Public Shared Function HArcSin(ByRef x As Double) As Double
    HArcSin = Math.Log(x + Math.Sqrt(x * x + 1))
End Function
Public Shared Function HArcCos(ByRef x As Double) As Double
    HArcCos = Math.Log(x + Math.Sqrt(x * x - 1))
End Function
Public Shared Function HArctan(ByRef x As Double) As Double
    HArctan = Math.Log((1 + x) / (1 - x)) / 2
End Function
Public Shared Function HArcsec(ByRef x As Double) As Double
    HArcsec = Math.Log((Math.Sqrt(-x * x + 1) + 1) / x)
End Function
Public Shared Function HArccosec(ByRef x As Double) As Double
    HArccosec = Math.Log((Math.Sign(x) * Math.Sqrt(x * x + 1) + 1) / x)
End Function
Public Shared Function HArccotan(ByRef x As Double) As Double
    HArccotan = Math.Log((x + 1) / (x - 1)) / 2
End Function
''' <summary>
''' Change of base, for example LogN(8, 2) = Log(8)/Log(2) = 3.
''' </summary>
Public Shared Function LogN(ByRef x As Double, ByRef n As Double) As Double
    LogN = Math.Log(x) / Math.Log(n)
End Function
Public Shared Function quadratic(ByRef inX As Double, ByRef a As Double, ByRef Bx As Double, ByRef cx2 As Double) As Double
    ' Coefficients run constant, linear, square: quadratic(2, 1, 3, 4) = 1 + 6 + 16 = 23.
    quadratic = a + Bx * inX + cx2 * inX ^ 2
End Function
Public Shared Function cubic(ByRef inX As Double, ByRef a As Double, ByRef Bx As Double _
        , ByRef cx2 As Double, ByRef dx3 As Double) As Double
    cubic = a + Bx * inX + cx2 * inX ^ 2 + dx3 * inX ^ 3
End Function
''' <summary>
''' a(1) is the constant term and a(i) multiplies x^(i-1), so element 0 is never read. Example: n =
''' 3, a = {_,1,2,3}, x = 2 gives 1 + 4 + 12 = 17.
''' </summary>
Public Shared Function poly(ByRef x As Double, ByRef n As Double, ByRef a() As Double) As Double
    Dim i As Integer
    poly = 0
    For i = 1 To CInt(n)
        poly = poly + a(i) * x ^ (i - 1)
    Next i
End Function
''' <summary>
''' Straight-line interpolation through two points via Interp, so x outside the span returns y1 or
''' y2. Interp expects ascending xs, so x1 should not exceed x2.
''' </summary>
Public Shared Function findPoint(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef x As Double) As Double
    Dim xs(1) As Double
    Dim ys(1) As Double

    xs(0) = x1
    xs(1) = x2
    ys(0) = y1
    ys(1) = y2

    findPoint = Interp(x, xs, ys)

End Function
Public Sub midPoint(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef xout As Double, ByRef yout As Double)
    xout = (x1 + x2) / 2
    yout = (y1 + y2) / 2
End Sub
''' <summary>
''' Writes each line as a*x + c*y + e = 0 and solves both by Cramer's rule; these are infinite
''' lines, not segments. Example: (0,0)-(2,2) against (0,2)-(2,0) gives ç = -8 and a crossing at
''' (1,1).
''' </summary>
Public Shared Function intersect(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double _
                                 , ByRef y2 As Double, ByRef x3 As Double, ByRef y3 As Double _
                                 , ByRef x4 As Double, ByRef y4 As Double, ByRef iX As Double _
                                 , ByRef iY As Double) As Boolean

    Dim a, b, c, d, e, f, ç As Double

    a = y2 - y1
    c = x1 - x2
    e = x2 * y1 - x1 * y2

    b = y4 - y3
    d = x3 - x4
    f = x4 * y3 - x3 * y4

    ç = a * d - b * c

    ' A zero determinant means parallel or coincident lines; iX and iY then keep whatever the
    ' caller passed in.
    If ç = 0 Then
        intersect = False
    Else
        intersect = True
        iX = (c * f - d * e) / ç
        iY = (b * e - a * f) / ç
    End If

End Function

''' <summary>
''' Nearest-rank percentile over indices a to b inclusive, where -1 means the array bound. No
''' sorting is done here, so the range must already be ascending.
''' </summary>
Public Shared Function percentile(ByRef xs() As Double, ByRef p As Double, Optional ByVal a As Integer = -1 _
                                  , Optional ByVal b As Integer = -1) As Double

    Dim ncount As Integer
    Dim t As Double
    Dim tindex As Integer

    If a = -1 Then a = LBound(xs)
    If b = -1 Then b = UBound(xs)

    ncount = b - a + 1

    If ncount = 0 Then
        percentile = 0
        Exit Function
    End If

    If ncount = 1 Or p = 0 Then
        percentile = xs(a)
        Exit Function
    End If

    ' Example: ten values at 0..9 with p = 0.25 give t = 2.5, RoundUp makes 3, and tindex = -1 + 3
    ' = 2, the third value. p = 1 reaches the last value.
    t = p * ncount
    tindex = (a - 1) + RoundUp(t)

    percentile = xs(tindex)

End Function
''' <summary>
''' Copies the list into a zero-based array and hands it to the array overload.
''' </summary>
Public Shared Function percentile2(xs As List(Of Double), p As Double) As Double

    Dim i As Long

    Dim a = New Double(xs.Count - 1) {}

    For i = 0 To xs.Count - 1
        a(i) = xs(i)
    Next

    Return percentile2(a, p)

End Function
''' <summary>
''' Linear-interpolated percentile on an ascending array. Example: five values with p = 0.3 give t =
''' 1.2, so the result is xs(1) + 0.2*(xs(2) - xs(1)). p = 1 lands exactly on the last value, so no
''' neighbour beyond it is read.
''' </summary>
Public Shared Function percentile2(ByRef xs() As Double, ByRef p As Double) As Double

    Dim ncount As Integer
    Dim t As Double
    Dim tindex As Integer, tfrac As Double

    ncount = UBound(xs) - LBound(xs) + 1

    If ncount = 1 Then
        percentile2 = xs(LBound(xs))
        Return percentile2
    End If


    t = p * (ncount - 1)
    tindex = Int(t) + LBound(xs)
    tfrac = t - Int(t)

    percentile2 = xs(tindex)

    If tfrac > 0 Then
        percentile2 = percentile2 + tfrac * (xs(tindex + 1) - xs(tindex))
    End If

End Function
Public Shared Function newPercentile(ByRef xs() As Double, ByRef p As Double, ByRef f As Double) As Double

    Dim ncount As Integer, nlim As Double

    'old way, if 100th 50th 25th 15th or 5th percentile
    'eg if a norm
    ncount = UBound(xs) - LBound(xs) + 1
    ' nlim is the sample size needed before the tail rank is meaningful. Example: p = 0.95 gives
    ' min 0.05 and nlim = 20, so 20 or fewer values return the median times f, and larger samples
    ' use percentile.
    nlim = 1 / Math.Min(1 - p, p)

    If ncount <= nlim Then
        newPercentile = percentile2(xs, 0.5) * f
    Else
        newPercentile = percentile(xs, p)
    End If

End Function
''' <summary>
''' Average function that trims off n highest and n lowest items
''' </summary>
''' <param name="xs"></param>
''' <param name="tTrim"></param>
''' <returns></returns>
Public Shared Function newAverage(ByRef xs() As Double, ByRef tTrim As Short) As Double
    ' Trimming is by position, so it drops the extremes only when xs is sorted. The divisor equals
    ' the count summed: ten values with tTrim = 2 sum indices 2..7 and divide by 6.
    Dim i As Integer, tSum As Double

    tSum = 0
    For i = LBound(xs) + tTrim To UBound(xs) - tTrim
        tSum = tSum + xs(i)
    Next i

    newAverage = tSum / (UBound(xs) - LBound(xs) - 2 * tTrim + 1)

End Function
''' <summary>
''' Scales to whole units, then compares with Math.Round, whose default rounds halves to even.
''' Example: 2.7 rounds to 3, the difference is -0.3, and Round(2.2) gives 2. For 3.5, Round gives
''' 4, the difference is -0.5, and Round(3.0) gives 3.
''' </summary>
Public Shared Function RoundDown(ByRef Number As Double, Optional ByRef NumDigitsAfterDecimal As Integer = 0) As Double
    Dim tnum As Double, tdif As Double

    tnum = Number * Math.Pow(10, NumDigitsAfterDecimal)
    tdif = tnum - Math.Round(tnum)

    If tdif < 0 Then
        tnum = Math.Round(tnum - 0.5)
    Else
        tnum = Math.Round(tnum)
    End If

    RoundDown = tnum / (Math.Pow(10, NumDigitsAfterDecimal))

End Function
''' <summary>
''' Mirror of RoundDown. Example: RoundUp(1.234, 2) scales to 123.4, the difference is 0.4 &gt; 0,
''' Round(123.9) is 124, and the result is 1.24. For 2.5, Round gives 2 and the positive difference
''' pushes it to 3.
''' </summary>
Public Shared Function RoundUp(ByRef Number As Double, Optional ByRef NumDigitsAfterDecimal As Integer = 0) As Double
    Dim tnum As Double, tdif As Double

    tnum = Number * Math.Pow(10, NumDigitsAfterDecimal)
    tdif = tnum - Math.Round(tnum)

    If tdif > 0 Then
        tnum = Math.Round(tnum + 0.5)
    Else
        tnum = Math.Round(tnum)
    End If

    RoundUp = tnum / (Math.Pow(10, NumDigitsAfterDecimal))
End Function

''' <summary>
''' Takes the slope between the points at indices 1 and 2 and extends it from the index-2 point, so
''' arrays need at least those indices.
''' </summary>
Public Shared Function Extrap(ByRef x As Double, ByRef xs() As Double, ByRef ys() As Double) As Double
    Dim tt As Double


    tt = (ys(2) - ys(1)) / (xs(2) - xs(1))

    Extrap = ys(2) + (x - xs(2)) * tt

End Function
''' <summary>
''' Example: xs = {0,10}, ys = {100,200}, x = 2.5 gives 100 + 100*2.5/10 = 125.
''' </summary>
Public Shared Function Interp(ByRef x As Double, ByRef xs() As Double, ByRef ys() As Double) As Double
    ' Interpolation: xs() and ys() must be sorted in
    ' ascending order of xs(). x is the desired point.
    ' If x is outside the range of xs(), the nearest end value
    ' of ys() is returned.
    Dim ilow As Integer
    Dim ihi As Integer
    Dim i As Integer

    ilow = LBound(xs, 1)
    If x < xs(ilow) Then Interp = ys(ilow) : Exit Function

    ihi = UBound(xs, 1)
    If x > xs(ihi) Then Interp = ys(ihi) : Exit Function

    For i = ilow To ihi
        If x = xs(i) Then Interp = ys(i) : Exit Function
        ' An exact match on a knot is caught on the line above, so only strictly interior points
        ' are blended here.
        If x > xs(i) And x < xs(i + 1) Then
            Interp = ys(i) + (ys(i + 1) - ys(i)) * (x - xs(i)) / (xs(i + 1) - xs(i))
            Exit Function
        End If
    Next i

    'This code is never executed.
    Interp = -1

End Function

Public Shared Function rad(ByRef deg As Double) As Double
    rad = deg * Math.PI / 180
End Function
Public Shared Function deg(ByRef rad As Double) As Double
    deg = rad * 180 / Math.PI
End Function


Public Shared Function Pythag(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double) As Double
    Dim xd As Double, yd As Double
    xd = x2 - x1
    yd = y2 - y1

    On Error Resume Next
    Pythag = Math.Sqrt(xd * xd + yd * yd)
    On Error GoTo 0

End Function

''' <summary>
''' Shoelace sum over rows 1..m of tCoords; x and y select the coordinate columns, and the last
''' vertex wraps back to row 1. Example: unit square (0,0),(1,0),(1,1),(0,1) gives SA = 2, so the
''' area is 1. Abs makes vertex order irrelevant.
''' </summary>
Public Shared Function areaPolygon(ByRef tCoords(,) As Double, ByRef m As Integer, ByRef x As Integer, ByRef y As Integer) As Double
    'planar
    Dim A As Double, Ak As Double, Akx As Double, Aky As Double, i As Integer

    'm-points that define polygon
    Dim SA As Double, SAx As Double, SAy As Double

    SA = 0'=SUM(Ak)
    SAx = 0'=SUM(Akx)
    SAy = 0'=SUM(Aky)

    For i = 1 To m
        If (i < m) Then
            Ak = tCoords(i, x) * tCoords(i + 1, y) - tCoords(i + 1, x) * tCoords(i, y)  '=1/2*(xk*yk+1-xk+1*yk)
            Akx = (tCoords(i, x) + tCoords(i + 1, x)) * Ak           '=(xk+xk+1)/3*Ak
            Aky = (tCoords(i, y) + tCoords(i + 1, y)) * Ak           '=(yk+yk+1)/3*Ak
        Else
            Ak = tCoords(i, x) * tCoords(1, y) - tCoords(1, x) * tCoords(i, y)
            Akx = (tCoords(i, x) + tCoords(1, x)) * Ak
            Aky = (tCoords(i, y) + tCoords(1, y)) * Ak
        End If
        SA += Ak
        SAx += Akx
        SAy += Aky
    Next
    A = 0.5 * SA    '=SUM(A)

    areaPolygon = Math.Abs(A)

End Function

''' <summary>
''' Works in 1 direction
''' </summary>
''' <param name="Ax"></param>
''' <param name="Ay"></param>
''' <param name="Bx"></param>
''' <param name="By"></param>
''' <returns></returns>
''' <remarks></remarks>
Public Shared Function getSlope(ByRef Ax As Double, ByRef Ay As Double, ByRef Bx As Double, ByRef By As Double) As Double

    Dim ccPythag As Double, caPythag As Double, aPythag As Double

    ' Returns the direction from A to B in radians, counterclockwise from +x in [0, 2π). -9 flags
    ' identical points, which would otherwise divide zero by zero below.
    If Ay = By Then
        If Ax < Bx Then
            getSlope = 0

        ElseIf Ax > Bx Then
            getSlope = Math.PI
        Else
            getSlope = -9
        End If

    Else


        ' Get the length of each of the vectors.
        caPythag = Pythag(Ax, Ay, Bx, Ay) 'just distance between ax-bx
        ccPythag = Pythag(Ax, Ay, Bx, By)
        ' The horizontal leg over the hypotenuse is the cosine of the angle to the x axis, so
        ' ArcCos gives an angle in [0, π/2].
        aPythag = caPythag / ccPythag  'cos = adjacent/hypotenuse-percent that's x
        getSlope = ArcCos(aPythag)

        ' Reflects that first-quadrant angle into the quadrant of B. Example: A(0,0), B(-1,-1)
        ' gives π/4, then π + π/4 = 5π/4.
        If Bx >= Ax Then
            If By >= Ay Then
            Else
                getSlope = 2 * Math.PI - getSlope
            End If
        Else
            If By > Ay Then
                getSlope = Math.PI - getSlope
            Else
                getSlope = Math.PI + getSlope
            End If

        End If

    End If

End Function
Public Sub rotateCoord(ByRef tX As Double, ByRef tY As Double, ByRef oX As Double, ByRef oY As Double, ByRef nX As Double, ByRef nY As Double, ByRef tAngle As Double, Optional ByRef tScale As Double = 1)

    Dim tempSlope As Double
    Dim newAngle As Double
    Dim tempLine As Double
    Dim newDist As Double

    ' nX and nY come out as offsets from (oX, oY); the origin is not added back. A point equal to
    ' the origin gives distance 0, so the -9 slope has no effect.
    tempSlope = getSlope(oX, oY, tX, tY) 'angle of old line
    newAngle = tempSlope + tAngle
    tempLine = Pythag(oX, oY, tX, tY) 'dist old line
    newDist = tempLine * tScale

    'rotate the line-this change is distance and angle
    nX = newDist * Math.Cos(newAngle)
    nY = newDist * Math.Sin(newAngle)

End Sub
''' <summary>
''' Maps (tX, tY) using two control points whose old coordinates are in tGPS columns 1-2 and new
''' coordinates in columns 3-4, rows 1 and 2. The point keeps its position as fractions along and
''' across the old base line, transferred to the new base line.
''' </summary>
Public Shared Sub getCoord(ByRef tX As Double, ByRef tY As Double, ByRef tGPS(,) As Double, ByRef newX As Double, ByRef newY As Double _
                           , Optional ByRef flipCoords As Boolean = False)

    'Given old coords (3rd and 4th)
    'Get new x and y for new coord system and return into nX and nY

    Dim distOldLine As Double, distOldA As Double, distOldB As Double, halfArea As Double

    Dim oX1 As Double, oY1 As Double, oX2 As Double, oY2 As Double

    oX1 = tGPS(1, 1)
    oY1 = tGPS(1, 2)
    oX2 = tGPS(2, 1)
    oY2 = tGPS(2, 2)

    distOldLine = Math.Sqrt((oX2 - oX1) ^ 2 + (oY2 - oY1) ^ 2)
    distOldA = Math.Sqrt((tX - oX1) ^ 2 + (tY - oY1) ^ 2)
    distOldB = Math.Sqrt((tX - oX2) ^ 2 + (tY - oY2) ^ 2)
    ' Heron's formula gives the triangle area from its three sides; the next line recomputes it in
    ' factored form, and that value is the one used.
    halfArea = 0.25 * Math.Sqrt((distOldLine + distOldA + distOldB) * (-distOldLine + distOldA + distOldB) * (distOldLine - distOldA + distOldB) * (distOldLine + distOldA - distOldB)) 'heron's formula

    halfArea = 0.25 * Math.Sqrt(((distOldA + distOldB) ^ 2 - distOldLine ^ 2) * (distOldLine ^ 2 - (distOldA - distOldB) ^ 2))

    oX1 = tGPS(1, 3)
    oY1 = tGPS(1, 4)
    oX2 = tGPS(2, 3)
    oY2 = tGPS(2, 4)

    ' Because the area is unsigned, the side of the base is set by the sign of the perpendicular
    ' term. Example: identical old and new bases (0,0)-(2,0) map (1,1) to (1,-1), or to (1,1) when
    ' flipCoords is True.
    If flipCoords = False Then
        newX = 0.5 * (oX2 + oX1) + 0.5 * (oX2 - oX1) * (distOldA ^ 2 - distOldB ^ 2) / distOldLine ^ 2 + 2 * (oY2 - oY1) * halfArea / distOldLine ^ 2
        newY = 0.5 * (oY2 + oY1) + 0.5 * (oY2 - oY1) * (distOldA ^ 2 - distOldB ^ 2) / distOldLine ^ 2 + -2 * (oX2 - oX1) * halfArea / distOldLine ^ 2

    Else
        newX = 0.5 * (oX2 + oX1) + 0.5 * (oX2 - oX1) * (distOldA ^ 2 - distOldB ^ 2) / distOldLine ^ 2 - 2 * (oY2 - oY1) * halfArea / distOldLine ^ 2
        newY = 0.5 * (oY2 + oY1) + 0.5 * (oY2 - oY1) * (distOldA ^ 2 - distOldB ^ 2) / distOldLine ^ 2 - -2 * (oX2 - oX1) * halfArea / distOldLine ^ 2

    End If



End Sub
''' <summary>
''' Reads digits right to left, with ir as the power of 16: "1F" gives 15 + 16 = 31. Any other
''' character returns -1.
''' </summary>
Public Shared Function hex2dec(ByRef tHex As String) As Double
    Dim i As Integer, j As Integer, ir As Integer

    ir = -1

    For i = Len(tHex) To 1 Step -1
        j = Asc(UCase(Mid(tHex, i, 1)))
        ir = ir + 1

        If (j >= 48) And (j <= 57) Then
            hex2dec = hex2dec + (16 ^ ir) * (j - 48)
        ElseIf (j >= 65) And (j <= 70) Then
            hex2dec = hex2dec + (16 ^ ir) * (j - 65 + 10)
        Else
            hex2dec = -1
            Exit Function
        End If

    Next i


End Function
''' <summary>
''' Sample standard deviation with divisor n-1; mean is written back to the caller. Example: {2,4,6}
''' gives mean 4, squares summing to 8, and sqrt(8/2) = 2. With one value or none, 0 is returned and
''' mean is left unchanged.
''' </summary>
Public Shared Function stdDev(ByRef xs() As Double, Optional ByRef mean As Double = 0) As Double
    Dim i As Integer
    Dim tsum As Double
    Dim n As Integer

    n = UBound(xs) - LBound(xs) + 1
    If (n <= 1) Then
        stdDev = 0
        Exit Function
    End If

    tsum = 0
    For i = LBound(xs) To UBound(xs)
        tsum = tsum + xs(i)
    Next i

    mean = tsum / n
    tsum = 0
    For i = LBound(xs) To UBound(xs)
        tsum = tsum + (xs(i) - mean) ^ 2
    Next i

    stdDev = Math.Sqrt(tsum / (n - 1))
End Function
Public Sub linearRegression(ByRef xs() As Double, ByRef ys() As Double, Optional ByRef m As Double = 0, Optional ByRef b As Double = 0, Optional ByRef r As Double = 0, Optional ByRef r2 As Double = 0)
    'xs and xy Double array of data points ,
    'm As Double slope of the best fit line
    'b As Double intercept of the best fit line
    'r As Double correlation coefficient
    'r2 As Double r squared of linear regression
    Dim tmpI As Integer
    Dim sx As Double, sy As Double, sxy As Double
    Dim sxx As Double, syy As Double

    Dim n As Integer = UBound(xs) - LBound(xs) + 1

    For tmpI = LBound(xs) To UBound(xs)
        sx = sx + xs(tmpI)
        sy = sy + ys(tmpI)
        sxy = sxy + xs(tmpI) * ys(tmpI)
        sxx = sxx + xs(tmpI) ^ 2
        syy = syy + ys(tmpI) ^ 2
    Next tmpI

    ' Closed-form least squares. Example: xs {1,2,3}, ys {2,4,6} give m = 12/6 = 2, b = 0 and r =
    ' 12/sqrt(6*24) = 1. If all xs are equal, the denominators are zero.
    m = (n * sxy - sx * sy) / (n * sxx - sx ^ 2)
    b = (sy - m * sx) / n
    r = (n * sxy - sx * sy) / Math.Sqrt((n * sxx - sx ^ 2) * (n * syy - sy ^ 2))
    r2 = r ^ 2

End Sub
Public Sub closestPointToCircle(ByRef a_x1 As Double, ByRef a_y1 As Double, ByRef radius As Double _
                                , ByRef b_x1 As Double, ByRef b_y1 As Double, ByRef x_found As Double, ByRef y_found As Double)

    Dim angle As Double, ang2 As Double

    ' Finds the point on the circle around a that faces b. The Atan slope angle loses the
    ' quadrant, so 180 is added when b lies left of a, and negatives are wrapped into 0..360.
    ' Example: a(0,0), b(-1,0) gives 180°, so the point is (-radius, 0).
    If (a_x1 = b_x1) Then
        If (b_y1 > a_y1) Then angle = 90 Else angle = 270
    Else
        ang2 = Math.Atan((a_y1 - b_y1) / (a_x1 - b_x1))
        angle = deg(ang2)
        If (b_x1 < a_x1) Then angle = angle + 180
    End If

    If (angle < 0) Then angle = angle + 360

    x_found = a_x1 + Math.Cos(rad(angle)) * radius
    y_found = a_y1 + Math.Sin(rad(angle)) * radius

End Sub
Public Sub closestPointToLine(ByRef a_x1 As Double, ByRef a_y1 As Double, ByRef a_x2 As Double _
                            , ByRef a_y2 As Double, ByRef b_x1 As Double, ByRef b_y1 As Double _
                            , ByRef x_found As Double, ByRef y_found As Double)
    Dim b_x2 As Double, b_y2 As Double
    Dim norm As Boolean
    Dim m1 As Double, m2 As Double

    ' A nonzero x difference converts to True, so this branch handles non-vertical segments.
    If (a_x2 - a_x1) Then

        norm = False
        m1 = (a_y2 - a_y1) / (a_x2 - a_x1)

        If (m1 = 0) Then
            ' A horizontal segment has no finite perpendicular slope, so a very steep one stands
            ' in.
            m2 = -100000000
        Else
            m2 = -1 / m1
        End If

        ' Builds a second point on the perpendicular through b, so intersect can find the foot of
        ' that perpendicular on the segment's line.
        b_x2 = b_x1 + 1
        b_y2 = b_y1 + m2

        Dim X As Double, Y As Double, intersection As Boolean

        intersection = intersect(a_x1, a_y1, a_x2, a_y2, b_x1, b_y1, b_x2, b_y2, X, Y)

        ' The foot counts only inside the segment's bounding box; otherwise the endpoint on the
        ' side where X falls is returned.
        If (X >= Math.Min(a_x1, a_x2)) And (X <= Math.Max(a_x1, a_x2)) And _
           (Y >= Math.Min(a_y1, a_y2)) And (Y <= Math.Max(a_y1, a_y2)) Then

            x_found = X
            y_found = Y
        ElseIf (X < Math.Min(a_x1, a_x2)) Then
            'outside of line
            If (a_x1 < a_x2) Then
                x_found = a_x1
                y_found = a_y1
            Else
                x_found = a_x2
                y_found = a_y2
            End If

        ElseIf (X > Math.Max(a_x1, a_x2)) Then

            If (a_x1 > a_x2) Then
                x_found = a_x1
                y_found = a_y1
            Else
                x_found = a_x2
                y_found = a_y2

            End If
        Else
            ' X lies within the x range but Y does not, so Y is clamped to the segment's y span.
            x_found = X
            y_found = Math.Min(Math.Max(Y, Math.Min(a_y1, a_y2)), Math.Max(a_y1, a_y2))
        End If

    Else
        'line is completely vertical,
        norm = True
        ' For a vertical segment, b's y is taken as it stands, with x fixed to the segment.
        x_found = a_x1
        y_found = b_y1

    End If

End Sub

''' <summary>
''' Winding test: sums the signed angles at (x, y) between consecutive vertices. The total is near
''' ±2π inside and near 0 outside, so π splits them. There is no wrap from the last vertex to the
''' first, so the closing vertex must be repeated, and this overload starts at index 1.
''' </summary>
Public Shared Function pointInPolygon(ByRef x As Double, ByRef y As Double, ByRef xs() As Double, ByRef ys() As Double) As Boolean
    Dim i As Integer, angle As Single

    angle = 0
    For i = 1 To UBound(xs) - 1
        angle = angle + GetAngleLines(CSng(xs(i)), CSng(ys(i)), CSng(x), CSng(y), CSng(xs(i + 1)), CSng(ys(i + 1)))
    Next i

    Return (Math.Abs(angle) > Math.PI)

End Function
''' <summary>
''' Same winding test on a zero-based PointF list, again without wrapping to the first point.
''' </summary>
Public Shared Function pointInPolygon(ByRef x As Double, ByRef y As Double, ByRef tList As List(Of PointF)) As Boolean
    Dim i As Integer, angle As Single

    angle = 0
    For i = 0 To tList.Count - 2
        angle = angle + GetAngleLines(tList(i).X, tList(i).Y, CSng(x), CSng(y), tList(i + 1).X, tList(i + 1).Y)
    Next i

    Return (Math.Abs(angle) > Math.PI)

End Function
''' <summary>
''' Works with the vectors from B to A and from B to C, so B is the corner.
''' </summary>
Public Shared Function DotProduct(ByVal Ax As Single, ByVal Ay As Single, ByVal Bx As Single, ByVal By As Single, ByVal cx As Single, ByVal cy As Single) As Single

    ' Get the vectors' coordinates.
    Dim BAx As Single = Ax - Bx
    Dim BAy As Single = Ay - By
    Dim BCx As Single = cx - Bx
    Dim BCy As Single = cy - By

    ' Return the dot product. (A dot product is a scalar)
    Return BAx * BCx + BAy * BCy

End Function
''' <summary>
''' Its sign tells which side of BA the point C lies on, which gives GetAngleLines its sign.
''' </summary>
Public Shared Function CrossProductLength(ByVal Ax As Single, ByVal Ay As Single, ByVal Bx As Single, ByVal By As Single, ByVal cx As Single, ByVal cy As Single) As Single

    ' Get the vectors' coordinates.
    Dim BAx As Single = Ax - Bx
    Dim BAy As Single = Ay - By
    Dim BCx As Single = cx - Bx
    Dim BCy As Single = cy - By

    ' Calculate the Z coordinate of the cross product.
    Return BAx * BCy - BAy * BCx

End Function
''' <summary>
''' Takes x first and y second, the reverse of Math.Atan2, and returns values from -π to π. Example:
''' (-1, 1) gives π - π/4 = 3π/4. Both zero gives π/2.
''' </summary>
Public Shared Function ATan2(ByVal Arg1 As Double, ByVal Arg2 As Double) As Double
    ' Calculate the angle from the line made by the 0x zero point to the tan point, 0y to ty
    If Arg1 = 0 Then
        ATan2 = Math.PI / 2
    Else
        ATan2 = System.Math.Abs(System.Math.Atan(Arg2 / Arg1))
    End If

    ' All of our conditions to alter the angle
    If Arg1 < 0 Then
        ATan2 = Math.PI - ATan2
    End If
    If Arg2 < 0 Then
        ATan2 = -ATan2
    End If
End Function
''' <summary>
''' Passes the dot product as the cosine part and the cross product as the sine part, giving the
''' signed angle ABC at B.
''' </summary>
Public Shared Function GetAngleLines(ByVal Ax As Single, ByVal Ay As Single, ByVal Bx As Single, ByVal By As Single, ByVal cx As Single, ByVal cy As Single) As Single
    Dim dotProd, crossProd As Single

    dotProd = DotProduct(Ax, Ay, Bx, By, cx, cy)
    crossProd = CrossProductLength(Ax, Ay, Bx, By, cx, cy)

    ' Calculate the angle.
    Return ATan2(dotProd, crossProd)
End Function
''' <summary>
''' tX is clamped up to the curve's start and, being ByRef, the clamped value is written back to the
''' caller. At that start the exponent is 0, so the squared factor is 0 and the result is 0, or tA
''' in the four-parameter form, where every other parameter shifts one place.
''' </summary>
Public Shared Function pulseCum(ByRef tX As Double, ByRef tA As Double, ByRef tB As Double, ByRef tC As Double, Optional ByRef tD As Double = 0) As Double

    If tD = 0 Then
        If tX < tB + tC * -1.22794717729952 Then
            tX = tB + tC * -1.22794717729952
        End If

        pulseCum = tA * (1 - Math.Exp(-(tX - tC * -1.22794717729952 - tB) / tC)) ^ 2

    Else
        If tX < tC + tD * -1.22794717729952 Then
            tX = tC + tD * -1.22794717729952
        End If

        pulseCum = tA + tB * (1 - Math.Exp(-(tX - tD * -1.22794717729952 - tC) / tD)) ^ 2
    End If


End Function
''' <summary>
''' Rises from tA toward tA + tB; at tX = tC the arctangent is 0, giving tA + tB/2.
''' </summary>
Public Shared Function lorCum(ByRef tX As Double, ByRef tA As Double, ByRef tB As Double, ByRef tC As Double, ByRef tD As Double) As Double
    'lor reps guess+amp/pi * atan((x-center)/wid)+pi/2
    lorCum = tA + tB * (Math.Atan((tX - tC) / tD) + Math.PI / 2) / Math.PI
End Function
Public Shared Function weibullCum(ByRef tX As Double, ByRef tA As Double, ByRef tB As Double, ByRef tC As Double, ByRef tD As Double) As Double
    ' ^ binds before *, so the constant is raised to 1/tD before scaling by tC. The curve rises
    ' from 0 toward tA, and for non-integer tD a negative bracket makes the power NaN.
    weibullCum = tA * (1 - Math.Exp(-((tX + tC * 0.693147180559945 ^ (1 / tD) - tB) / tC) ^ tD))
End Function
End Class

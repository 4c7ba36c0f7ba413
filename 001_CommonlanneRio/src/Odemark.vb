Public Class Odemark
    ''' <summary>
    ''' Shared by all callers and rewritten by every getFFactors call.
    ''' </summary>
    Public Shared FFactors(15) As Double


    '**************************************************************************************
    '   Subroutine: getFFactors
    '   Purpose   : get fudge factos for Odemark Method 
    '**************************************************************************************

    Public Shared Sub getFFactors(ByRef NLayers As Integer, ByRef h1 As Double, ByRef a As Double)

        If NLayers > 2 Then
            FFactors(0) = 1
            FFactors(1) = 1
        Else
            FFactors(0) = 0.9
            FFactors(1) = 0.9
        End If
        ' FFactors has 16 slots, so NLayers must not exceed 15; slots above NLayers keep values
        ' from earlier calls.
        For I As Integer = 2 To NLayers
            FFactors(I) = 0.8
        Next
        ' Thin top layer under a wide load: with a = 6 and h1 = 3 the factor is 1.1 * 2 ^ 0.3,
        ' about 1.35. And evaluates both sides, so h1 = 0 gives an infinite factor.
        If NLayers > 1 And h1 < a Then FFactors(0) = 1.1 * (a / h1) ^ 0.3


    End Sub

    Public Shared Function calcCombinedModulus(ByRef E1 As Double, ByRef h1 As Double, ByRef E2 As Double, ByRef h2 As Double) As Double
        ' Layer 1 thickness converted to layer 2 material, plus h2. Example: E1 = 8 * E2 and h1 =
        ' h2 = 5 give 15, so the result is 3375 / 1000 * E2 = 3.375 * E2.
        Dim Va00 As Double = h1 * (E1 / E2) ^ (1 / 3) + h2
        calcCombinedModulus = Va00 ^ 3 * E2 / (h1 + h2) ^ 3
    End Function

    Public Shared Function calcPartialModulus(ByRef Ep As Double, ByRef hP As Double, ByRef eT As Double, ByRef hT As Double) As Double
        ' Inverse of calcCombinedModulus: removes the top part Ep, hP from the total eT, hT and
        ' returns the modulus of the rest; hT = hP divides by zero.
        Dim Va00 As Double = (hT ^ 3 * eT / Ep) ^ (1 / 3) - hP
        calcPartialModulus = Ep * (Va00 / (hT - hP)) ^ 3
    End Function


    '***************************************************************************************************************************
    '   Subroutine: Odemark2014()
    '   Purpose   : performs Odemark Method with equivalent thickness 
    '   Input     : 
    '       NLayers     no. of layers
    '       H()         Array of Layer Thicknesses
    '       E()         Array of Layer Moduli
    '       PP          applied load
    '       so          contact area stress
    '       dw          distance to coincidental load
    '       C0          resilient modulus parameters for rutting
    '       n           resilient modulus parameters for rutting
    '       dz          thickness to take into account
    '   Output    : 
    '       Equivelant Thickness (inches)
    '       dz          thickness to take into account
    '       dsurface    deflection to add to surface due to applied stress (heat) 
    '***************************************************************************************************************************

    Public Shared Sub odemark2014(ByRef NLayers As Integer, ByRef H() As Integer, ByRef E() As Double, ByRef C0 As Double, _
                                  ByRef n As Double, ByRef vStress() As Double, ByRef hStress() As Double, _
                                  ByRef sStress() As Double, ByRef vStrain() As Double, ByRef hStrainBot() As Double, _
                                  ByRef hStrainMid() As Double, Optional ByRef dz As Double = Nothing, _
                                  Optional ByRef dSurface() As Double = Nothing, Optional ByRef pp As Double = -1, _
                                  Optional ByRef so As Double = -1, Optional ByRef dw As Double = -1, _
                                  Optional ByRef equivThick As Integer = 0)
        ' -1 marks an argument that was not given, so a real value of -1 cannot be passed.
        If pp = -1 Then pp = Excel.winPAVEConstants.pp
        If so = -1 Then so = Excel.winPAVEConstants.so
        If dw = -1 Then dw = Excel.winPAVEConstants.dw


        ReDim vStress(NLayers)
        ReDim hStress(NLayers)
        ReDim sStress(NLayers)
        ReDim vStrain(NLayers)
        ReDim hStrainBot(NLayers)
        ReDim hStrainMid(NLayers)
        ' x(0) and y(0) stay zero so the first layer starts at the surface.
        Dim x(NLayers), y(NLayers) As Double
        Dim hsb(15) As Double
        Dim hst(15) As Double
        Dim re As Double, rc As Double
        Dim i As Integer


        ' Contact radius from load and pressure: pp = 9000 and so = 80 give about 5.98.
        getFFactors(NLayers, H(1), (pp / (Math.PI * so)) ^ (1 / 2))

        For i = 1 To NLayers - 1
            'if not the last layer, calculate the from and to depths and fudged moduli			
            If i < NLayers - 1 Then
                ' Depth to the bottom of layer i expressed in layer i + 1 material; a modulus
                ' ratio of 8 doubles it.
                x(i) = (x(i - 1) + H(i)) * (E(i) / E(i + 1)) ^ (1 / 3)
                y(i) = FFactors(i) * x(i)
            End If

            'calculate stresses above and below interface
            boussinesq(y(i - 1), E(i), 0.35, 0, 0, 0, 0, 0, hsb(i), pp, so, dw)
            boussinesq(y(i - 1) + H(i), E(i), 0.35, 0, 0, 0, 0, 0, hst(i), pp, so, dw)

            'calculate stress distributions for rutting calculations, do these calcs at the mid-depth
            boussinesq(FFactors(i) * (x(i - 1) + H(i) / 2), E(i), 0.35, vStress(i), 0, _
                       0, vStrain(i), hStrainMid(i), 0, pp, so, dw)
            boussinesq(y(i), E(i + 1), 0.35, 0, hStress(i), 0, 0, hStrainBot(i), 0, pp, so, dw)

        Next

        'calculate layer modulus for frost layer
        If NLayers > 1 Then re = (FFactors(i - 1) ^ 3 * (x(NLayers - 2) + H(i - 1)) ^ 3 * E(i - 1) / (C0 * (3 * pp / (2 * Math.PI / 10)) ^ n)) ^ ((1 / (3 - 2 * n)))
        ' re stays 0 for a single layer, and a NaN result also fails this test, so the modulus
        ' then falls back to C0.
        If re > 0 Then 'nov2007
            rc = 3 * pp / (2 * Math.PI * re ^ 2)
            Dim coStress As Double
            If dw > 0 Then           'July2007
                Dim f As Double = (re ^ 2 + dw ^ 2) ^ 0.5
                Dim fd As Double = re / f
                coStress = (3 * pp / (2 * Math.PI * re ^ 2)) * fd ^ 3
            Else
                coStress = 0
            End If
            ' Stress-dependent modulus: a stress of 0.1 returns C0.
            rc = C0 * ((rc + coStress) / 0.1) ^ n
        Else
            rc = C0
        End If

        'calculate rutting stresses in the layer for which the load is solving
        boussinesq(re, rc, 0.35, vStress(i), hStress(i - 1), sStress(i), _
                   vStrain(i), hStrainBot(i - 1), hsb(i), pp, so, dw, True)

        ' E is passed ByRef, so the caller's modulus for this layer is replaced by the
        ' stress-dependent value.
        E(i) = rc
        equivThick = Math.Round(re, 0)
        dz = 0
        ' Sum of top-minus-bottom deflections per layer; hsb(NLayers) comes from the frost-layer
        ' call and hst(NLayers) is zero.
        For i = 1 To NLayers
            dz = dz + hsb(i) - hst(i)
        Next
        If Not IsNothing(dSurface) Then
            ' Excel.deflSpac(0) holds the count of offsets; index 1 reuses the under-load total
            ' and offsets are computed from index 2.
            ReDim dSurface(Excel.deflSpac(0))
            dSurface(1) = dz
            For i2 As Integer = 2 To Excel.deflSpac(0)
                Dim z As Double
                Dim fd As Double
                Dim stressR As Double
                Dim modR As Double
                ' Cleared for every offset so values from the previous offset are not summed
                ' again; hst(NLayers) stays zero.
                ReDim hsb(15)    'empty storage
                ReDim hst(15)

                For i = 1 To NLayers - 1
                    z = x(i - 1)
                    rc = Math.Sqrt(Excel.deflSpac(i2) ^ 2 + z ^ 2)
                    ' 1.35 is 1 + u and 1.3 is 2 * (1 - u) for u = 0.35, the same point-load
                    ' deflection form as p6 in boussinesq.
                    hsb(i) = (1.35 * pp / (2 * Math.PI * rc * E(i))) * (1.3 + (z / rc) ^ 2)  'removed / Ev(i+1) July 2007
                    z = z + H(i)
                    rc = Math.Sqrt(Excel.deflSpac(i2) ^ 2 + z ^ 2)
                    hst(i) = (1.35 * pp / (2 * Math.PI * rc * E(i))) * (1.3 + (z / rc) ^ 2)   '/ Ev(i) removed July 2007
                Next

                If NLayers > 1 Then re = (FFactors(i - 1) ^ 3 * (x(i - 2) / FFactors(i - 2) + H(i - 1)) ^ 3 * E(i - 1) / (C0 * (3 * pp / (2 * Math.PI / 10)) ^ n)) ^ ((1 / (3 - 2 * n)))
                ' Past re the depth is set equal to the offset, which puts the point at 45
                ' degrees, so fd is cos 45 = 0.7071.
                z = IIf(Excel.deflSpac(i2) > re, Excel.deflSpac(i2), re)
                rc = Math.Sqrt(Excel.deflSpac(i2) ^ 2 + z ^ 2)
                fd = IIf(Excel.deflSpac(i2) > re, 0.7071067811865475, z / rc)
                stressR = 3 * pp / (2 * Math.PI * rc ^ 2) * fd
                modR = C0 * (stressR / 0.1) ^ n   '15 NOVEMBER 2000
                hsb(i) = (1.35 * pp / (2 * Math.PI * rc * modR)) * (1.3 + fd ^ 2)

                'sum to get deflection offsete
                dSurface(i2) = 0
                For i = 1 To NLayers
                    dSurface(i2) = dSurface(i2) + hsb(i) - hst(i)
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' Stresses, strains and deflection on the axis of a uniform circular load at depth z,
    ''' optionally with a second load dw away. Outputs are ByRef; callers pass 0 for those they do
    ''' not need.
    ''' </summary>
    Public Shared Sub boussinesq( _
                        ByRef z As Object, _
                        ByRef E As Object, _
                        ByRef u As Object, _
                        ByRef sz As Object, _
                        ByRef sr As Object, _
                        ByRef trz As Object, _
                        ByRef ez As Object, _
                        ByRef er As Object, _
                        ByRef dz As Object, _
                        ByRef pp As Object, _
                        ByRef so As Object, _
                        ByRef dw As Object, _
                        Optional ByRef doShearStressCalc As Boolean = False)

        ' A runtime error skips the failing statement and leaves that output as it was.
        On Error Resume Next
        ' Rounded to three decimals, unlike the radius passed to getFFactors.
        Dim a As Double = Math.Round((pp / (Math.PI * so)) ^ 0.5, 3)
        ' At z = 0, m is infinite and c is 1, so sz equals so at the surface.
        Dim m As Double = 1 + (a / z) ^ 2
        Dim c As Double = 1 + (z / a) ^ 2
        Dim X As Double
        Dim k As Double
        Dim p1 As Double
        Dim p2 As Double
        Dim p3 As Double
        Dim p4 As Double
        Dim p5 As Double
        Dim p6 As Double
        Dim xi As Double
        Dim q1 As Double
        Dim q2 As Double
        Dim q3 As Double
        Dim q4 As Double
        Dim q5 As Double
        Dim q6 As Double
        Dim xi2 As Double
        Dim hr As Double
        Dim tzr1f As Double
        Dim tzr1b As Double
        Dim tzr2f As Double
        Dim tzr2b As Double

        sz = so * (1 - 1 / m ^ 1.5)
        sr = so * ((1 + 2 * u) / 2 - (1 + u) / m ^ 0.5 + 0.5 / m ^ 1.5)
        ez = (1 + u) * so / E * (z / a / c ^ 1.5 - (1 - 2 * u) * (z / a / c ^ 0.5 - 1))
        dz = (1 + u) * so * a / E * (1 / c ^ 0.5 + (1 - 2 * u) * (c ^ 0.5 - z / a))
        er = ((1 - u) / (2 * u) * (sz - E * ez) - u * sz) / E
        If dw > 0 Then
            X = (z ^ 2 + dw ^ 2) ^ 0.5       'Radial distance 
            k = z / X       'Cos term of radial distance
            hr = (1 - k ^ 2) ^ 0.5     'Sin term of radial distance
            p1 = 3 * pp / (2 * Math.PI * X ^ 2) * k ^ 3       'Eqn #H.1 
            p2 = pp / (2 * Math.PI * X ^ 2) * (3 * k * hr ^ 2 - (1 - 2 * u) / (1 + k))       'Eqn #H.2 
            p3 = pp / (2 * Math.PI * X ^ 2) * (1 - 2 * u) * (-k + 1 / (1 + k))       'Eqn #H.3 
            xi = (1 + u) * pp / (2 * Math.PI * X ^ 2 * E) * (3 * k ^ 3 - 2 * u * k)
            p4 = (1 + u) * pp / (2 * Math.PI * X ^ 2 * E) * (-3 * k ^ 3 + (3 - 2 * u) * k - (1 - 2 * u) / (1 + k))
            p5 = (1 + u) * pp / (2 * Math.PI * X ^ 2 * E) * (-k + (1 - 2 * u) / (1 + k))
            p6 = (1 + u) * pp / (2 * Math.PI * X * E) * (2 * (1 - u) + k ^ 2)
            sz = sz + p1
            sr = Math.Max(sr + p2, sr + p3)
            ez = ez + xi
            er = Math.Min(er + p4, er + p5)
            dz = dz + p6
            ' Second check at the midpoint between the loads with both loads lumped into 2 * pp;
            ' each output keeps the governing value of the two cases.
            X = (z ^ 2 + (dw / 2) ^ 2) ^ 0.5       'Radial distance to coincidental point
            k = z / X       'Cos term of radial distance
            hr = (1 - k ^ 2) ^ 0.5     'Sin term of radial distance
            q1 = 3 * (2 * pp) / (2 * Math.PI * X ^ 2) * k ^ 3
            q2 = 2 * pp / (2 * Math.PI * X ^ 2) * (3 * k * hr ^ 2 - (1 - 2 * u) / (1 + k))
            q3 = 2 * pp / (2 * Math.PI * X ^ 2) * (1 - 2 * u) * (-k + 1 / (1 + k))
            xi2 = (1 + u) * (2 * pp) / (2 * Math.PI * X ^ 2 * E) * (3 * k ^ 3 - 2 * u * k)
            q4 = (1 + u) * (2 * pp) / (2 * Math.PI * X ^ 2 * E) * (-3 * k ^ 3 + (3 - 2 * u) * k - (1 - 2 * u) / (1 + k))
            q5 = (1 + u) * (2 * pp) / (2 * Math.PI * X ^ 2 * E) * (-k + (1 - 2 * u) / (1 + k))
            q6 = (1 + u) * (2 * pp) / (2 * Math.PI * X * E) * (2 * (1 - u) + k ^ 2)
            sz = Math.Max(CDbl(sz), q1)
            sr = Math.Max(CDbl(sr), Math.Max(q2, q3))
            ez = Math.Max(CDbl(ez), xi2)
            er = Math.Min(CDbl(er), Math.Min(q4, q5))
            dz = Math.Max(CDbl(dz), q6)
        End If


        If doShearStressCalc And z > 0 Then
            Dim tD As Double
            ' Hill climb over the horizontal offset tD: move by kStep while the stress rises at tD
            ' + 1, halve and step back when it rises at tD - 1, stop at a local peak or when kStep
            ' falls below 1.
            Dim kStep As Double = 64    'starting point is 64pp
            Dim trza As Double
            Dim trzb As Double

            'Start at largest value found for either location of load (equals 1/2 the distance to the coincident load)
            'Adjust depth to find if maximum point is located above or below the depth point
            If dw > 0 Then
                tD = dw / 2
            Else
                tD = kStep
            End If

            'find the maximum shear stress in the pavement structure
            'stop search when kStep (the movement) decreases to less than 1 inch
            While kStep >= 1
                trz = calcShearStress(z, tD, pp, dw)    'kStep means that depth increases by 64pp
                tzr1f = calcShearStress(z, tD + 1, pp, dw)
                tzr1b = calcShearStress(z, tD - 1, pp, dw)
                If trz < tzr1f Then
                    tD = tD + kStep
                ElseIf trz < tzr1b Then
                    kStep = kStep / 2
                    tD = tD - kStep
                Else
                    Exit While
                End If
            End While

            trza = trz

            ' trzb stays 0 without a second load, so the Max below returns trza.
            If dw > 0 Then   'no shear stress between the loading configuration with no offset
                'repeat the process as above but for the coincidental point below the original point
                kStep = 64    'starting point is 64pp
                ' Second search starts 64 beyond the second load.
                tD = dw + kStep
                While kStep >= 1.0   'less than one inch uses 1 iteration 
                    trz = calcShearStress(z, tD, pp, dw)    'kStep means that depth increases by 64pp
                    tzr2f = calcShearStress(z, tD + 1, pp, dw)
                    tzr2b = calcShearStress(z, tD - 1, pp, dw)
                    If trz < tzr2f Then
                        tD = tD + kStep
                    ElseIf trz < tzr2b Then
                        kStep = kStep / 2
                        tD = tD - kStep
                    Else
                        Exit While
                    End If
                End While
                trzb = trz
            End If

            'take the higher stress
            trz = Math.Max(trza, trzb)
        End If
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Point-load shear stress at depth z and offset tD, plus the same from a second load at offset
    ''' dw.
    ''' </summary>
    Public Shared Function calcShearStress(ByRef z As Object, ByRef tD As Object, ByRef pp As Object, ByRef dw As Object) As Object
        Dim k As Double = (z ^ 2 + tD ^ 2) ^ 0.5
        Dim hr As Double = z / k
        Dim chr As Double = (1 - hr ^ 2) ^ 0.5
        calcShearStress = (3 * pp / (2 * Math.PI * k ^ 2)) * hr ^ 2 * chr
        If dw > 0 Then   'no shear stress between the loading configuration with no offset

            k = (z ^ 2 + (tD - dw) ^ 2) ^ 0.5
            hr = z / k
            chr = (1 - hr ^ 2) ^ 0.5
            calcShearStress = calcShearStress + (3 * pp / (2 * Math.PI * k ^ 2)) * hr ^ 2 * chr
        End If
    End Function
End Class

''' <summary>
''' Converts traffic to allowable strains, deflections and curvatures and back. Each "Inv" function
''' inverts its partner, either in closed form or by a stepwise search over log10 of traffic.
''' Traffic is in ESA unless a name says MESA (millions). Most strain curves work in microstrain.
''' </summary>
Public Class ELPRO_Curves
    'Function to calculate overlays using the RPP procedure from ELPRO
    Function calcRPP(designTraffic As Double, DesignLife As Double, E() As Double, vStrain() As Double, hStrain() As Double, tShear() As Double, tLayers As Long, tCDF() As Double, tLDE() As Double, Optional ByRef lifeRPP As Double = 0, Optional ByRef criticalLayer As Integer = 0, Optional cementedModulus As Double = 0, Optional cementedStrain As Double = 0, Optional shearStrainFunctionSubgrade As Double = 0) As Double
        ' Only indexes 1 (base) and 5 (subgrade) are used. tShear, tCDF and tLDE must therefore
        ' have at least six elements. E and vStrain are indexed by layer up to tLayers.
        Dim tMESA(5) As Object
        Dim shearStrainFunctionA As Double, shearStrainFunctionB As Double, shearStrainFunctionC As Double, shearStrainFunctiono As Double, LDEBound As Double, shiftfac As Double
        Dim MESABound As Double
        ' Strains arrive in m/m with tension negative, so they are scaled to microstrain and the
        ' horizontal one is negated. getShear takes the absolute value of eh, so only the scale
        ' matters here.
        tShear(1) = getShear(E(1), vStrain(1) * 1000000, hStrain(1) * -1000000) 'Calculate shear from vertical and radial strains (and modulus as well) 
        ' getMESA works in millions, so the result is multiplied by 1e6 to store ESA in tMESA. It
        ' is divided by 1e6 again wherever a MESA argument is needed.
        tMESA(1) = getMESA(vStrain(1) * 1000000, tShear(1), False) * 1000000 'Solve for MESA from vertical compression and shear 
        tLDE(1) = getLDEfromShear(tMESA(1) / 1000000, tShear(1), False) 'Calculate base layer LDE from shear and (ESA/10^6)

        'handle cementedBase MESA and LDE
        If cementedModulus > 1200 Then
            tShear(1) = 0
            MESABound = getMESABound(hStrain(1) * -1000000, E(1)) * 1000000 'Solve for MESA from radial tension and Young's modulus 
            LDEBound = getLDEBoundfromModulus(MESABound / 1000000, E(1)) 'Solve for LDE from Emesa and Young's modulus
            ' Between 1200 and 2000 the log of life is blended linearly between the shear result
            ' and the tension result. For E = 1600, shiftfac is 0.5, which gives the geometric
            ' mean of the two MESA values. From 2000 upward only the tension result is used.
            If E(1) < 2000 Then
                shiftfac = (E(1) - 1200) / 800
                tMESA(1) = 10 ^ (Math.Log10(MESABound) * shiftfac + Math.Log10(tMESA(1)) * (1 - shiftfac))
                tLDE(1) = LDEBound * shiftfac + tLDE(1) * (1 - shiftfac)
            Else
                tMESA(1) = MESABound
                tLDE(1) = LDEBound
            End If
        End If

        ' CDF is traffic divided by allowable traffic. A value above 1 means the layer is consumed
        ' before the design traffic is reached.
        tCDF(1) = designTraffic / tMESA(1) 'Calculate CDF for the base layer 

        criticalLayer = 1 'Set default critical layer

        ' The subgrade vertical strain is paired with the horizontal strain of the layer above it
        ' (tLayers - 1).
        tShear(5) = getShear(E(tLayers), vStrain(tLayers) * 1000000, hStrain(tLayers - 1) * -1000000) 'Calculate shear (same formula as above)
        ' The divisor is 1 + 0.928n + 0.26n^2, using n from the current detail row. For n = 1 this
        ' is about 2.19, which cuts shear to about 46%. The 0.5 floor means shear can at most be
        ' doubled.
        tShear(5) = tShear(5) / Math.Max(CDbl(1 + 0.9281423 * dataDetail.Rows(currRec)(Excel_LUV.detailLUV.n) + 0.25989 * dataDetail.Rows(currRec)(Excel_LUV.detailLUV.n) ^ 2), 0.5) 'Reduce shear according to Equation 55
        ' Shear below 10 is raised to 10 before solving, so very small or zero shear cannot drive
        ' the fit out of range.
        tMESA(5) = getMESA(vStrain(tLayers) * 1000000, Math.Max(tShear(5), 10), True) * 1000000 'Solve for MESA (taking into account 10 millistrain shear limit)
        tLDE(5) = getLDEfromShear(tMESA(5) / 1000000, Math.Max(tShear(5), 10), True) 'Solve for LDE (taking into account 10 millistrain shear limit)
        tCDF(5) = designTraffic / tMESA(5) 'Calculate CDF for LDE==5

        If tCDF(5) > tCDF(1) Then criticalLayer = 5 'Determine which is more critical - either base layer or layer 5 in 3 layer system

        ' Zero means "not supplied", so the value is taken from the current detail row instead.
        If shearStrainFunctionSubgrade = 0 Then shearStrainFunctionSubgrade = dataDetail.Rows(currRec)(Excel_LUV.detailLUV.shearStrainFunctionSubgrade)
        shearStrainFunctionA = Math.Log10(tMESA(5))
        ' The search runs on log10 of ESA, starting at 10^8.31 and walking down.
        shearStrainFunctiono = 8.31

        Dim stepSize As Double = 1 'we will shrink this
        Dim projectParameter As Double

        ' Coarse-to-fine descent. Steps of 1 are taken while the subgrade value is still above
        ' projectParameter. On the first step where it is not, the step is undone and divided by
        ' 10. The loop ends once the step is at or below 1e-6.
        Do
            shearStrainFunctiono = shearStrainFunctiono - stepSize
            shearStrainFunctionB = 10 ^ ((1.9370901 - 0.30215977 * shearStrainFunctiono) / (1 - 0.11943442 * shearStrainFunctiono))
            shearStrainFunctionC = -3.8263588 - (Math.Exp(shearStrainFunctiono) / 620.388)
            projectParameter = ((Math.Pow((shearStrainFunctionA / shearStrainFunctionB), (1 / shearStrainFunctionC))) * 1000)
            ' If the walk passes zero, the result is pinned to 0.1, which is about 1.26 ESA, and
            ' the loop stops.
            If shearStrainFunctiono < 0 Then
                shearStrainFunctiono = 0.1
                Exit Do
            ElseIf shearStrainFunctionSubgrade > projectParameter Then
                'keep stepping down
            Else
                If stepSize > 0.000001 Then
                    shearStrainFunctiono = shearStrainFunctiono + stepSize
                    stepSize /= 10

                Else
                    Exit Do
                End If
            End If
        Loop

        ' The search result only replaces the subgrade life when it is lower than the life from
        ' strain. It never lengthens it.
        If shearStrainFunctiono < shearStrainFunctionA Then
            tMESA(5) = 10 ^ shearStrainFunctiono
            tLDE(5) = getLDEfromShear(tMESA(5) / 1000000, Math.Max(tShear(5), 10), True) 'Solve for LDE (taking into account 10 millistrain shear limit)
            tCDF(5) = designTraffic / tMESA(5) 'Calculate CDF for LDE==5

            If tCDF(5) > tCDF(1) Then criticalLayer = 5 'Determine which is more critical - either base layer or layer 5 in 3 layer system
        End If

        ' Both outputs are scaled by the governing CDF. For 1e6 design traffic and a worst CDF of
        ' 2, the result is 5e5.
        lifeRPP = DesignLife / Math.Max(tCDF(1), tCDF(5)) 'Calculate RPP allowable number of cycles
        calcRPP = designTraffic / Math.Max(tCDF(1), tCDF(5)) 'Calculate RPP structural number

    End Function

    'Function to calculate shear strain given a vertical compressive strain, radial tensile strain, and modulus of a particular layer
    'Depends upon: nothing
    Function getShear(E As Double, ev As Double, eh As Double) As Double
        'eh and ev are in microstrain
        getShear = Math.Abs(eh) / ev ^ 1 * 1 * (E / 1) ^ 1.0 'Equation 55 from ELPDG
    End Function


    'Function to calculate LDE from shear and MESA at the subgrade or a cemented base
    'Depends upon: getEVfromShear
    Function getLDEfromShear(MESA As Double, Shear As Double, Optional isSubgrade As Boolean = True) As Double
        Dim LDE_MESA_p01 As Double, LDE_MESA_p01_2 As Double 'extra terms for taking derivatives
        Dim tEVL1 As Double, tEVL2 As Double 'for taking derivatives
        Dim SlopeOfLDEvsMESA As Double

        ' The subgrade path is closed form and makes no call back to getEVfromShear. This is what
        ' keeps the mutual calls between these two functions from recursing endlessly.
        If isSubgrade Then
            Dim tLogMESApL6 As Double 'intermediate term (called b7 in SolveLDEFromShear)
            tLogMESApL6 = Math.Log10(MESA) + 6
            ' Math.Log is the natural log. tLogMESApL6 is log10 of ESA, because MESA is in
            ' millions.
            getLDEfromShear = 0.15 * Math.Log(Shear) + 11 - 0.2 * tLogMESApL6 'Equation 95 calculation
            getLDEfromShear = getLDEfromShear / 1.055 ^ Math.Log10(MESA)
        Else
            ' In this branch the floor is 0.01 MESA, which keeps Log10 finite for zero or negative
            ' input.
            MESA = Math.Max(MESA, CDbl(IIf(isSubgrade, 0.001, 0.01)))
            ' Central difference over ±0.01 decades of MESA. LDE is minus the reciprocal of the
            ' slope of log(ev) against log(MESA).
            LDE_MESA_p01 = 10 ^ (Math.Log10(MESA) - 0.01)
            LDE_MESA_p01_2 = 10 ^ (Math.Log10(MESA) + 0.01)
            tEVL1 = getEVfromShear(LDE_MESA_p01, Shear, isSubgrade)
            tEVL2 = getEVfromShear(LDE_MESA_p01_2, Shear, isSubgrade)
            SlopeOfLDEvsMESA = (Math.Log10(tEVL1) - Math.Log10(tEVL2)) _
                            / (Math.Log10(LDE_MESA_p01) - Math.Log10(LDE_MESA_p01_2))

            getLDEfromShear = -1 / SlopeOfLDEvsMESA
        End If
    End Function

    'Function to back-calculate the vertical compressive strain for given MESA, Shear, and (subgrade or cemented base) material flag
    'Depends upon: getLDEfromShear for the subgrade
    Function getEVfromShear(MESA As Double, Shear As Double, Optional isSubgrade As Boolean = True) As Double
        Dim tELD As Double 'check LDE value

        Dim coefA As Double 'coefficient 'a' for the LDE in the shell equation for ELPRO701
        Dim coefB As Double 'coefficient 'b' for the LDE in the shell equation for ELPRO701
        Dim coefC As Double
        Dim tShiftFac As Double

        'set other variables to defaults
        tShiftFac = 1
        ' log10(MESA) + 6 is log10 of ESA, the traffic variable of the cemented fit.
        coefC = Math.Log10(MESA) + 6

        If isSubgrade Then
            tELD = getLDEfromShear(MESA, Shear, isSubgrade)
            getEVfromShear = 27000 * Shear ^ (-0.931) * (tELD / 10) ^ (MESA / 1)
        Else
            coefA = 8.601937 - 0.012745 * coefC ^ 2.186609
            coefB = -1.778489 + 0.055323 * coefC ^ -1.0052
            getEVfromShear = ((Shear / 10 ^ coefA) ^ (1 / coefB)) * 1.0434782608695652 * IIf(isSubgrade, tShiftFac, 1) 'Equation 56
        End If
    End Function

    'Function to back-calculate MESA for given compressive strain and shear (for subgrade or cemented base)
    'Depends upon: getEvfromShear
    Function getMESA(Compression As Double, Shear As Double, Optional isSubgrade As Boolean = True) As Double
        ' Searches log10(MESA) from -5 (10 ESA) upward. It takes steps of 1 while ev at the
        ' current point still exceeds Compression, or while ev is rising with traffic. On passing
        ' the target, it steps back and refines by a factor of 10 until the step is below 0.001.
        Dim bLower As Double, bHigher As Double 'checks for LDE bissection method
        Dim bStep As Double
        Dim bSE As Double 'ev from shear and LDE (looks to see if getEVfromShear is smaller than input compression

        bLower = -5 'initialize

        bStep = 1
        ' The search needs ev to fall with traffic somewhere above 10^-5 MESA so that the target
        ' is crossed.
        While bStep >= 0.001
            bSE = getEVfromShear((10 ^ bLower), Shear, isSubgrade)
            bHigher = getEVfromShear((10 ^ (bLower + 0.01)), Shear, isSubgrade)
            If bSE > Compression Or bHigher > bSE Then
                bLower = bLower + bStep
            Else
                bLower = bLower - bStep
                bStep /= 10
                bLower = bLower + bStep
            End If

        End While
        ' Returns MESA (millions). Callers multiply by 1e6 for ESA.
        getMESA = 10 ^ bLower
    End Function

    'Function to calculate subgrade or 'cemented' base modulus using Equation 68 in Chapter 12
    'Depends upon: nothing
    Function getEHfromModulus(MESA As Double, E As Double) As Double
        Dim c7 As Double, c8 As Double
        Dim tLogMESApL6 As Double 'intermediate term (called b7 in SolveLDEFromShear)
        tLogMESApL6 = Math.Log10(MESA) + 6
        ' The argument of Sqrt turns negative once log10 of ESA goes above about 9.2, that is,
        ' beyond about 1.7e9 ESA. Math.Sqrt then returns NaN.
        c7 = Math.Sqrt(22.951 - 0.02923 * tLogMESApL6 ^ 3) 'Digitized WEAP ELPRO
        c8 = -0.59549 + 0.016767 * tLogMESApL6 + Math.Exp(tLogMESApL6) / 27471
        getEHfromModulus = 10 ^ c7 * E ^ c8 'Equation 68 from ELPDG
    End Function

    'Function to back-calculate MESA for given initial tensile strain and modulus of the cemented or stabilized layer
    '   (that was used for computing getEHfromModulus)
    'Depends upon: getEHfromModulus
    Function getMESABound(hStrain As Double, E As Double) As Double
        Dim bLower As Double, bHigher As Double
        Dim bStep As Double
        Dim bSE As Double 'eh at the lower bound
        ' Same search as getMESA, but starting at 10^-6 MESA (1 ESA). hStrain must be positive
        ' microstrain because getEHfromModulus only returns positive values.
        bLower = -6 'initialize
        bStep = 1
        While bStep >= 0.001
            bSE = getEHfromModulus(10 ^ bLower, E)
            bHigher = getEHfromModulus(10 ^ (bLower + 0.01), E)
            If bSE > hStrain Or bHigher > bSE Then
                bLower = bLower + bStep
            Else
                bLower = bLower - bStep
                bStep /= 10
                bLower = bLower + bStep
            End If

        End While
        getMESABound = 10 ^ bLower
    End Function

    'Function to back-calculate LDE at bound of WEAP computations, for given computed MESA and Young's modulus
    'Depends upon: getEHfromModulus
    Function getLDEBoundfromModulus(MESA As Double, E As Double) As Double
        ' The 0.01 MESA floor keeps the Log10 calls below finite.
        MESA = Math.Max(MESA, 0.01)
        Dim tEV1 As Double, tEV2 As Double 'for taking LDE derivatives
        Dim MESA_p01 As Double, MESA_p01_2 As Double 'for taking LDE derivatives
        Dim bSlopeOfLDEAvsStrain As Double 'derivative of LDE vs strain

        ' Central difference with a total width of 0.02 in log10 of MESA. The slope is negated and
        ' inverted to give LDE.
        MESA_p01 = 10 ^ (Math.Log10(MESA) - 0.01) 'derivative offset (h=.02 in logs)
        MESA_p01_2 = 10 ^ (Math.Log10(MESA) + 0.01)
        tEV1 = getEHfromModulus(MESA_p01, E) 'get corresponding strains
        tEV2 = getEHfromModulus(MESA_p01_2, E)
        bSlopeOfLDEAvsStrain = (Math.Log10(tEV1) - Math.Log10(tEV2)) _
                            / (Math.Log10(MESA_p01) - Math.Log10(MESA_p01_2))
        getLDEBoundfromModulus = -1 / bSlopeOfLDEAvsStrain 'get slope of log(Ebound) vs Log(MESA)
    End Function

    Public Shared Function ELMOD2013Strain(designTraffic As Double, E1 As Double, thinAC As Boolean) As Double
        ' This function calculates the critical strains according to the research performed for the DGAC. January 31, 2013

        Dim a As Double
        Dim b As Double
        Dim c As Double
        Dim strain As Double

        ' Thin and thick asphalt use different fits. Both take log10 of traffic, so designTraffic
        ' must be positive.
        If thinAC Then
            a = Math.Sqrt(246 - 0.15 * Math.Log10(designTraffic) ^ 3)
            b = -0.95
            c = -100 - 27 * Math.Log10(designTraffic) ^ 2
            strain = Math.Exp(a + b * (Math.Log(E1)) + c / E1)

        Else
            a = (10 ^ (1 / (0.294 + Math.Exp(Math.Log10(designTraffic)) / 13450)))
            b = Math.Sqrt(3.377 + designTraffic ^ 0.5 / 1313)
            c = 0.57
            strain = 4 * a * (Math.Exp(-(Math.Log10(E1) - b) / c)) * (1 - Math.Exp(-(Math.Log10(E1) - b) / c))
        End If

        ELMOD2013Strain = strain


    End Function

    Public Shared Function ELMOD2013StrainInv(tenStrain As Double, E1 As Double, thinAC As Boolean) As Double
        ' This function calculates the traffic for a given critical strain according to ELMOD2013Strain

        Dim designTraffic As Double
        Dim designTrafficMultOrder As Double
        Dim tStrain As Double


        designTraffic = 0
        designTrafficMultOrder = 1

        ' Searches log10 of traffic from 0 (1 ESA). It steps up by 1 while strain is above the
        ' target. On undershoot it steps back and shrinks the step by 10. It stops below 0.001
        ' decades, or on an exact match. This assumes strain falls as traffic rises.
        While designTrafficMultOrder >= 0.001
            tStrain = ELMOD2013Strain(10 ^ designTraffic, E1, thinAC)
            If tStrain = tenStrain Then
                Exit While
            ElseIf tStrain > tenStrain Then
                designTraffic = designTraffic + designTrafficMultOrder
            Else
                designTraffic = designTraffic - designTrafficMultOrder
                designTrafficMultOrder = designTrafficMultOrder / 10
            End If
        End While

        ELMOD2013StrainInv = 10 ^ designTraffic

    End Function


    'Function to pass in desired strain limits for 20 year SE relationship
    Public Shared Function Elmod2009Strain(ByRef designTraffic, ByRef isSubgrade, Optional ByRef volcanicFactor = Nothing, Optional ByRef Shift = Nothing)
        Dim a As Double
        Dim b As Double
        If IsNothing(volcanicFactor) Or Not isSubgrade Then volcanicFactor = 1 'There is no volcanic factor for the unbound layers.
        If IsNothing(Shift) Then Shift = 1 'Default shift factor (1) is not using the single shift factor.
        If isSubgrade Then
            a = 5.77
            b = (949 * Shift) * volcanicFactor
            ' Strain equals b at 1e6 ESA, and falls by 10^(1/5.77), about 1.49, for each tenfold
            ' rise in traffic.
            Elmod2009Strain = b * (designTraffic / 1000000) ^ (-1 / a) 'shift factor defaults to 1

        Else
            Elmod2009Strain = Math.Exp(10.3 - designTraffic / 84400000 - 0.166 * Math.Log(designTraffic))

        End If

    End Function

    ' This function makes the calcs as above but uses the strain as input and gives the ESAL's that result in output
    Public Shared Function ELMOD2009StrainInv(ByRef tStrain, ByRef isSubgrade, Optional ByRef volcanicFactor = Nothing, Optional ByRef Shift = Nothing)
        Dim strainCalc As Double
        Dim designTraffic As Double
        Dim designTrafficMultOrder As Double
        Dim b As Double
        Dim c As Double
        Dim A As Object
        Dim B1 As Object
        Dim C1 As Object
        Dim D1 As Object
        If IsNothing(volcanicFactor) Or Not isSubgrade Then volcanicFactor = 1 'There is no volcanic factor for the unbound layers.
        If IsNothing(Shift) Then Shift = 1 'Default shift factor (1) is not using the single shift factor.
        ' Closed-form inverse of the subgrade curve: N = (strain / c)^(-5.77) * 1e6. A strain of
        ' 949 with no shift gives 1e6.
        If isSubgrade Then
            b = 5.77
            c = (949 * Shift) * volcanicFactor
            ELMOD2009StrainInv = (tStrain / c) ^ (-b) * 1000000

        Else
            designTraffic = 0
            designTrafficMultOrder = 1
            While designTrafficMultOrder >= 0.001
                ' Fresh locals are passed because Elmod2009Strain takes its arguments ByRef and
                ' may overwrite them. This keeps the caller's tStrain and isSubgrade untouched.
                A = (10 ^ designTraffic)
                B1 = False
                C1 = Nothing
                D1 = Nothing
                strainCalc = Elmod2009Strain(A, B1, C1, D1)
                If tStrain = strainCalc Then
                    Exit While
                Else
                    ' The unbound curve falls with traffic, so a target below the computed strain
                    ' needs more traffic.
                    If tStrain < strainCalc Then
                        designTraffic = designTraffic + designTrafficMultOrder
                    Else
                        designTraffic = designTraffic - designTrafficMultOrder
                        designTrafficMultOrder = designTrafficMultOrder / 10
                    End If
                End If
            End While
            ELMOD2009StrainInv = 10 ^ designTraffic
        End If


    End Function

    Public Shared Function PSMC5Strain(ByRef designTraffic)
        'Equation = 9300 (N^-1/7) / 1,000,000
        PSMC5Strain = (9300 / (designTraffic ^ 0.14285714285714285)) / 1000000
    End Function

    Public Shared Function PSMC5ESA(ByRef vStrain, Optional ByRef tStrain = Nothing)
        PSMC5ESA = (9300 / (vStrain * 1000000)) ^ 7
    End Function

    Public Shared Function FlexuralStrain(ByRef designTraffic, Optional ByRef Shift = Nothing)
        ' This function calculates the critical strains according to the Flexural model for Rigid Pavements
        If IsNothing(Shift) Then Shift = 1
        ' Example: N = 1e6 gives exp(9.2103 - 0.01 - 2.763) = exp(6.437), about 625.
        FlexuralStrain = Math.Exp(9.2103 - designTraffic / 100000000 - 0.2 * Math.Log(designTraffic))
    End Function

    Public Shared Function FlexuralStrainInv(ByRef tStrain, Optional ByRef Shift = Nothing)
        Dim strainCalc As Double
        Dim designTraffic As Double
        Dim designTrafficMultOrder As Double
        Dim A As Object
        Dim B As Object
        If IsNothing(Shift) Then Shift = 1 'Default shift factor (1) is not using the single shift factor.
        designTraffic = 0
        designTrafficMultOrder = 1
        ' Same decade search as ELMOD2013StrainInv. The result lands within 0.001 decades of the
        ' target, about 0.23% in traffic.
        While designTrafficMultOrder >= 0.001
            A = (10 ^ designTraffic)
            B = False
            strainCalc = FlexuralStrain(A, B)
            If tStrain = strainCalc Then
                Exit While
            Else
                If tStrain < strainCalc Then
                    designTraffic = designTraffic + designTrafficMultOrder
                Else
                    designTraffic = designTraffic - designTrafficMultOrder
                    designTrafficMultOrder = designTrafficMultOrder / 10
                End If
            End If
        End While
        FlexuralStrainInv = 10 ^ designTraffic
    End Function

    ''' <summary>
    ''' Same expression as FlexuralStrain, kept as a separate function so the chip seal curve can
    ''' change on its own.
    ''' </summary>
    Public Shared Function tensileStrainChip(ByRef designTraffic)
        ' This function calculates the critical strains according to the Flexural model for Rigid Pavements
        tensileStrainChip = Math.Exp(9.2103 - designTraffic / 100000000 - 0.2 * Math.Log(designTraffic))
    End Function

    Public Shared Function tensileStrainChipInv(ByRef tenStrain)
        'This function calculates strain//ESAL's similar to above but resulting in ESAL's instead - needs strain as input value
        Dim tenStrainCalc As Double
        Dim designTraffic As Double
        Dim designTrafficMultOrder As Double
        Dim A As Object
        designTraffic = 0
        designTrafficMultOrder = 1
        While designTrafficMultOrder >= 0.001
            A = (10 ^ designTraffic)
            tenStrainCalc = tensileStrainChip(A)
            If tenStrain = tenStrainCalc Then
                Exit While
            Else
                If tenStrain < tenStrainCalc Then
                    designTraffic = designTraffic + designTrafficMultOrder
                Else
                    designTraffic = designTraffic - designTrafficMultOrder
                    designTrafficMultOrder = designTrafficMultOrder / 10
                End If
            End If
        End While
        tensileStrainChipInv = 10 ^ designTraffic
    End Function

    Public Shared Function Elmod2005Strain(ByRef designTraffic, ByRef isSubgrade, Optional ByRef volcanicFactor = Nothing, Optional ByRef Shift = Nothing)
        Dim b As Double
        Dim shiftfac As Double

        If IsNothing(volcanicFactor) Or Not isSubgrade Then volcanicFactor = 1 'There is no volcanic factor for the unbound layers.
        If IsNothing(Shift) Then Shift = 1 'Default shift factor (1) is not using the single shift factor.
        If isSubgrade Then
            b = 6
            shiftfac = 1000 * Shift * volcanicFactor
        Else
            b = 10
            shiftfac = 1600 * Shift
        End If
        ' Power law with strain equal to shiftfac at 1e6 ESA. The subgrade uses exponent 1/6 and
        ' 1000. Unbound layers use 1/10 and 1600.
        Elmod2005Strain = (shiftfac) * (designTraffic / 1000000) ^ (-1 / (b))
    End Function

    Public Shared Function Elmod2005StrainInv(ByRef sgStrain, ByRef isSubgrade, Optional ByRef volcanicFactor = Nothing, Optional ByRef Shift = Nothing)
        Dim a As Double
        Dim b As Double
        If IsNothing(volcanicFactor) Or Not isSubgrade Then volcanicFactor = 1 'There is no volcanic factor for the unbound layers.
        If IsNothing(Shift) Then Shift = 1 'Default shift factor (1) is not using the single shift factor.
        If isSubgrade Then
            a = 6
            b = 1000 * Shift * volcanicFactor
        Else
            ' The unbound inverse switches curves at the strain for 10^6.5 ESA. Both curves give
            ' about 1426 to 1427 microstrain there, so the switch is nearly continuous.
            If sgStrain >= Elmod2005Strain(3162277.6601683795, False) Then
                a = 10
                b = 1600 * Shift
            Else
                a = 1.76
                b = 2745 * Shift
            End If
        End If
        ' Inverse of the power law: N = (strain / b)^(-a) * 1e6.
        Elmod2005StrainInv = (((sgStrain) / (b)) ^ (-(a))) * 1000000
    End Function

    Public Shared Function NZTACurv(ByRef designTraffic, Optional ByRef percentile = Nothing)
        'Substituted equation as per 2012 January NZTA Bulletin

        Dim A As Double
        Dim b As Double
        Dim c As Double
        Dim d As Double

        If IsNothing(percentile) Then percentile = 50 'This most likely "median" as default?
        b = 3.443
        A = 1238.99
        ' Only 5, 50 and 95 are handled. Any other percentile leaves c and d at zero, so the
        ' result is 10^0 = 1.
        Select Case percentile
            Case 5
                c = -3.186
                d = 0.813
            Case 50
                c = -2.726
                d = 0.713
            Case 95
                c = -2.267
                d = 0.613
        End Select

        ' Curvature is log-linear in a subgrade-type strain term A * (MESA)^(-1/3.443).
        NZTACurv = 10 ^ (c + d * Math.Log10(A * (designTraffic / 1000000) ^ (-1 / b)))
    End Function

    Public Shared Function NZTACurvInv(ByRef designCurvature, Optional ByRef percentile = Nothing)
        'Substituted equation as per 2012 January NZTA Bulletin

        Dim A As Double
        Dim b As Double
        Dim c As Double
        Dim d As Double
        Dim CurvatureCalc As Double

        If IsNothing(percentile) Then percentile = 50 'This most likely "median" as default?
        b = 3.443
        A = 1238.99
        Select Case percentile
            Case 5
                c = -3.186
                d = 0.813
            Case 50
                c = -2.726
                d = 0.713
            Case 95
                c = -2.267
                d = 0.613
        End Select


        ' Undoes the outer log-linear step first, then the power law. d must be nonzero, so the
        ' percentile must be one of the three handled.
        CurvatureCalc = 10 ^ ((Math.Log10(designCurvature) - c) / d)

        NZTACurvInv = (CurvatureCalc / A) ^ -b * 1000000
    End Function

    Public Shared Function AustSubStrain(ByRef designTraffic, Optional ByRef Shift = Nothing)
        'Aust Subgrade Strain as per the ATC Part 2: Design Criteria, Dec 2004

        Dim A As Double
        Dim b As Double

        If IsNothing(Shift) Then Shift = 1
        ' Two power laws meet at 1e5 ESA, both giving about 1444 microstrain there.
        If Math.Log10(designTraffic) <= 5 Then
            A = 10.91
            b = 1169 * Shift
        Else
            A = 6.42
            b = 1009 * Shift
        End If
        AustSubStrain = (b) * (designTraffic / 1000000) ^ (-1 / (A))
    End Function

    Public Shared Function AustSubStrainShift(ByRef designTraffic, ByRef subgradeStrain)
        'Aust Subgrade Strain as per the ATC Part 2: Design Criteria, Dec 2004

        Dim A As Double
        Dim b As Double

        If Math.Log10(designTraffic) <= 5 Then
            A = 10.91
            b = 1169
        Else
            A = 6.42
            b = 1009
        End If
        ' Returns the shift factor that makes the unshifted curve pass through the given strain at
        ' the given traffic.
        AustSubStrainShift = subgradeStrain / (b * (designTraffic / 1000000) ^ (-1 / (A)))
    End Function

    Public Shared Function AustSubStrainInv(ByRef sgStrain, Optional ByRef Shift = Nothing)
        'Aust Subgrade Strain as per the ATC Part 2: Design Criteria, Dec 2004 
        'in reverse ie strain to ESA's

        Dim A As Double
        Dim b As Double
        If IsNothing(Shift) Then Shift = 1
        ' The curve is picked by comparing against the shifted strain at 1e5 ESA, the point where
        ' the two laws meet.
        If sgStrain >= AustSubStrain(100000.0#) * Shift Then
            A = 10.91
            b = 1169 * Shift
        Else

            A = 6.42
            b = 1009 * Shift
        End If
        AustSubStrainInv = ((sgStrain) / (b)) ^ (-(A)) * 1000000
    End Function

    Public Shared Function Aust98SubStrain(ByRef designTraffic, Optional ByRef Shift = Nothing)
        'Aust Subgrade Strain as per the limits set out in AustROADS 2002 Pave2004 document 
        If IsNothing(Shift) Then Shift = 1
        Dim A As Double
        Dim b As Double
        A = 7.0#
        b = 1292 * Shift
        Aust98SubStrain = (b) * (designTraffic / 1000000) ^ (-1 / (A))
    End Function

    Public Shared Function ledfaaStrain(ByRef designTraffic, Optional ByRef Shift = Nothing)
        'This strain as per FAA airport pavement design guidelines 2008
        'Base layer: FAA Equation for Coarse Aggregate 3B
        'http://www.faa.gov/airports/engineering/airport_design/
        'Subgrade FAA 5B
        Dim A As Double
        Dim b As Double
        If IsNothing(Shift) Then Shift = 1
        ' Two power laws meet at 12100 ESA, both giving about 1253 microstrain there.
        If designTraffic <= 12100 Then
            A = 8.1
            b = 727 * Shift
        Else
            A = 14.21
            b = 918 * Shift
        End If
        ledfaaStrain = b * (designTraffic / 1000000) ^ (-1 / (A))
    End Function

    Public Shared Function ledfaaStrainInv(ByRef sgStrain, Optional ByRef Shift = Nothing)
        Dim A As Double
        Dim b As Double
        If IsNothing(Shift) Then Shift = 1
        ' The curve is picked at the shifted strain for 12100 ESA, matching the traffic switch in
        ' ledfaaStrain.
        If sgStrain >= ledfaaStrain(12100) * Shift Then
            A = 8.1
            b = 727 * Shift
        Else
            A = 14.21
            b = 918 * Shift
        End If
        ledfaaStrainInv = ((sgStrain) / (b)) ^ (-(A)) * 1000000
    End Function

    Public Shared Function britPortStrain(ByRef remainingLifeTraffic, Optional ByRef Shift = Nothing)
        'BritPort Subgrade Strain uses the difference between subgrade and condition survey ESAL's

        If IsNothing(Shift) Then Shift = 1
        Dim A As Double = 3.57
        Dim b As Double
        b = 451.3 * Shift
        ' Same power-law form as the other subgrade curves. Strain equals b at 1e6 ESA.
        britPortStrain = (b) * (remainingLifeTraffic / 1000000) ^ (-1 / (A))
    End Function

    Public Shared Function britPortStrainInv(ByRef sgStrain, Optional ByRef Shift = Nothing)
        If IsNothing(Shift) Then Shift = 1
        Dim A As Double = 3.57
        Dim b As Double
        b = 451.3 * Shift
        britPortStrainInv = ((sgStrain) / (b)) ^ (-(A)) * 1000000
    End Function

    Public Shared Function ullidtzPCNStrain(ByRef designTraffic, Optional ByRef Shift = Nothing)
        If IsNothing(Shift) Then Shift = 1
        Dim A As Double = 7.25
        Dim b As Double = 1180 * Shift
        ullidtzPCNStrain = (b) * (designTraffic / 1000000) ^ (-1 / (A))
    End Function

    Public Shared Function ullidtzPCNStrainInv(ByRef sgStrain, Optional ByRef Shift = Nothing)
        If IsNothing(Shift) Then Shift = 1
        Dim A As Double = 7.25
        Dim b As Double = 1180 * Shift
        ullidtzPCNStrainInv = ((sgStrain) / (b)) ^ (-(A)) * 1000000
    End Function

    Public Shared Function shell85Strain(ByRef designTraffic, Optional ByRef Shift = Nothing)
        If IsNothing(Shift) Then Shift = 1
        Dim A As Double = 4.0#
        Dim b As Double = 664 * Shift
        ' Example: a strain of 664 gives 1e6 ESA. Halving the strain to 332 gives 2^4 = 16 times
        ' that, 1.6e7.
        shell85Strain = (b) * (designTraffic / 1000000) ^ (-1 / (A))
    End Function

    Public Shared Function shell85StrainInv(ByRef sgStrain, Optional ByRef Shift = Nothing)
        If IsNothing(Shift) Then Shift = 1
        Dim A As Double = 4
        Dim b As Double = 664 * Shift
        shell85StrainInv = ((sgStrain) / (b)) ^ (-(A)) * 1000000
    End Function

    Public Shared Function TNZFig102(ByRef CBR)
        'TNZ pp 151 Fig 102 Design structure for pavemnts with granular bases
        'The equations are polynomial regressions from the data of the graph in Appendix 3 of the above document
        Dim capacity(13) As Double
        ' Below the CBR the inverse curve gives for a 200 overlay, the result is capped at 200. At
        ' CBR 80 or more, no overlay is needed.
        If CBR < TNZFig102Inv(200) Then
            'this is the case for a road that has the CBR so poor it will not last even a week.
            TNZFig102 = 200
        ElseIf CBR >= 80 Then
            'If CBR is greater than 80 then no overlay is required to carry 5 million ESA's.
            TNZFig102 = 0
        Else
            'This is the main polynomial of degree 13 computation.
            capacity(1) = 19538.435
            capacity(2) = -3945.0335
            capacity(3) = 343.27228
            capacity(4) = -16.379111
            capacity(5) = 0.45435138
            capacity(6) = -0.0068543385
            capacity(7) = 0.000032553605
            capacity(8) = 0.00000051277652
            capacity(9) = -0.0000000049332254
            capacity(10) = -0.000000000093933057
            capacity(11) = 0.000000000002014369
            capacity(12) = -0.000000000000014222086
            capacity(13) = 0.000000000000000036663459

            TNZFig102 = MathFunctions.poly(CBR, 13, capacity)
        End If

    End Function

    Public Shared Function TNZFig102Inv(ByRef Overlay) As Double
        'This is the inverse calc of TNZFig102 The main difference is the overlay result is an input parameter
        'and the CBR is calculated.
        Dim capacity(6) As Double

        ' The inverse is only fitted for overlays above 20 and up to 200. Outside that range it
        ' returns the CBR limits 80 and 0.
        If Overlay <= 20 Then
            'If here the CBR is too high
            Return 80
        ElseIf Overlay > 200 Then
            'if here the CBR is to low
            Return 0
        Else
            'This is the main polynomial of degree 6 computation for the desired overlay effect.
            capacity(1) = 77.64996058
            capacity(2) = 0.332311044
            capacity(3) = -0.0124264
            capacity(4) = 0.0000912116
            capacity(5) = -0.00000028774
            capacity(6) = 0.000000000342514

            Return MathFunctions.poly(Overlay, 6, capacity)
        End If
    End Function

    Public Shared Function AustPart2Fig65(ByRef designTraffic As Object, ByRef e As Object, Optional ByRef projectReliability As Double = 0, Optional ByRef shiftFactor As Double = 0)
        'Hot Mix and dense graded tensile strain Equation-Traffic Version CMACC
        'This relates to the equation figure 6.4 or 6.5 in  Aust Road Part 2 (Dec 2004)

        Dim referenceParametera As Double

        If projectReliability = 0 Then projectReliability = winPAVEConstants.projectReliability
        If shiftFactor = 0 Then shiftFactor = 0.2777777777777778

        ' Reliability up to 0.9 uses 26.3 - 27R; above that it uses 20 - 20R. Both are rounded to
        ' 2 places. R = 0.9 gives 2.0, and R = 0.95 gives 1.0, before the shift factor is applied.
        referenceParametera = shiftFactor * (Math.Round((If((projectReliability <= 0.9), (26.3 - 27 * projectReliability), (20 - 20 * projectReliability))), 2))

        ' Strain falls with the twelfth root of traffic. AustPart2Fig65Inv undoes this exactly
        ' with the power 12.
        AustPart2Fig65 = (((113000 / e ^ 0.804) + 191)) / ((designTraffic / referenceParametera) ^ 0.08333333333333333)

    End Function

    Public Shared Function AustPart2Fig65Inv(ByRef tenStrain As Object, ByRef e As Object, Optional ByRef projectReliability As Double = 0, Optional ByRef shiftFactor As Double = 0)
        Dim referenceParametera As Double

        If projectReliability = 0 Then projectReliability = winPAVEConstants.projectReliability
        If shiftFactor = 0 Then shiftFactor = 0.2777777777777778


        referenceParametera = shiftFactor * (Math.Round((If((projectReliability <= 0.9), (26.3 - 27 * projectReliability), (20 - 20 * projectReliability))), 2))


        AustPart2Fig65Inv = referenceParametera * ((((113000 / e ^ 0.804) + 191) / tenStrain) ^ 12)

    End Function


    Public Shared Function AustPart2Fig65Mod(ByRef tA As Double, ByRef tB As Double, ByRef tC As Double, ByRef tD As Double, ByRef tE As Double, ByRef tF As Double, _
                                         ByRef designTraffic As Double, ByRef cementedModulus As Double, _
                                       Optional ByRef projectReliability As Double = 0, Optional ByRef shiftFactor As Double = 1) As Double
        'This function overrides the "AustPart2Fig65 Function" and provides better coefficents

        Dim referenceParametera As Double

        If projectReliability = 0 Then projectReliability = Excel.winPAVEConstants.projectReliability

        referenceParametera = shiftFactor * (Math.Round((If((projectReliability <= 0.9), (26.3 - 27 * projectReliability), (20 - 20 * projectReliability))), 2))

        Dim modulusExponent As Double


        ' With tF nonzero, the modulus exponent grows by 0.21 * tF for every 4 decades of traffic
        ' above 1e4.
        If tF = 0 Then
            modulusExponent = tB

        Else
            modulusExponent = tB + tF * 0.21 * (Math.Log10(designTraffic) - 4) / 4
        End If

        'Traffic above 10^15 ESAL is capped at 10^15 for the analysis

        If designTraffic > 1000000000000000.0# Then
            AustPart2Fig65Mod = ((tA / cementedModulus ^ modulusExponent) + tC) / (1000000000000000.0# / referenceParametera) _
                ^ (1 / (Math.Max(tD - tE * (Math.Log10(1000000000000000.0#) - 4), 0.1)))

        Else

            ' The traffic exponent is 1 / (tD - tE * (log N - 4)), with the denominator floored at
            ' 0.1. With the defaults from tensileStrainStabNZ, 1e6 ESA gives 1/6.166. The floor
            ' applies from about 10^12.07 ESA.
            AustPart2Fig65Mod = ((tA / cementedModulus ^ modulusExponent) + tC) / (designTraffic / referenceParametera) _
                ^ (1 / (Math.Max(tD - tE * (Math.Log10(designTraffic) - 4), 0.1)))

        End If


    End Function


    Public Shared Function AustPart2Fig65ModInv(ByRef a As Object, ByRef b As Object, ByRef c As Object, ByRef d As Object, ByRef e As Object, ByRef f As Object, ByRef tenStrain As Object, ByRef modulusE As Object, _
                                                Optional ByRef projectReliability As Double = 0, Optional ByRef shiftFactor As Double = 0)
        Dim tα As Double
        Dim strainCalc As Double
        Dim designTraffic As Double
        Dim designTrafficMultOrder As Double
        Dim tA As Double
        Dim tB As Double
        Dim tC As Double
        Dim tD As Double
        Dim tE As Double
        Dim tF As Double
        Dim tmodulusE As Double

        If projectReliability = 0 Then projectReliability = winPAVEConstants.projectReliability

        ' The default shift here is 1, not the 0.2778 used by AustPart2Fig65.
        If shiftFactor = 0 Then shiftFactor = 1

        designTraffic = 0
        designTrafficMultOrder = 1
        tα = ((10 ^ designTraffic))
        tA = a
        tB = b
        tC = c
        tD = d
        tE = e
        tF = f
        tmodulusE = modulusE
        ' Typed copies are passed ByRef and copied back, so the caller's Object arguments keep
        ' their values.
        strainCalc = AustPart2Fig65Mod(tA, tB, tC, tD, tE, tF, tα, tmodulusE, projectReliability, shiftFactor)
        modulusE = tmodulusE
        f = tF
        e = tE
        d = tD
        c = tC
        b = tB
        a = tA
        ' A search runs only when strain at 1 ESA is above the target. Otherwise the result is 1
        ' ESA.
        If strainCalc > tenStrain Then
            ' Stops within 0.1 strain units of the target, or once log10 of traffic reaches 15. On
            ' overshoot it steps back 0.9 of a step, then refines by a factor of 10.
            While Math.Abs(strainCalc - tenStrain) > 0.1
                If strainCalc > tenStrain Then
                    designTraffic = designTraffic + designTrafficMultOrder
                Else
                    designTraffic = designTraffic - designTrafficMultOrder * 0.9
                    designTrafficMultOrder = designTrafficMultOrder / 10
                End If
                tα = (10 ^ designTraffic)
                tmodulusE = modulusE
                tF = f
                tE = e
                tD = d
                tC = c
                tB = b
                tA = a
                strainCalc = AustPart2Fig65Mod(tA, tB, tC, tD, tE, tF, tα, tmodulusE, projectReliability, shiftFactor)
                modulusE = tmodulusE
                f = tF
                e = tE
                d = tD
                c = tC
                b = tB
                a = tA
                If designTraffic >= 15 Then
                    Exit While
                End If
            End While
        End If

        AustPart2Fig65ModInv = 10 ^ designTraffic

    End Function

    Public Shared Function tensileStrainStabNZ(designTraffic As Double, E As Double, Optional ByVal projectReliability As Double = 0, Optional ByVal shiftFactor As Double = 0) As Object
        Dim tA As Double, tB As Double, tC As Double, tD As Double, tE As Double, tF As Double

        If projectReliability = 0 Then projectReliability = Excel.winPAVEConstants.projectReliability 'default reliability to primary project reliability if not set

        ' Zero means "not set" for both reliability and shift, so the project defaults are used.
        If shiftFactor = 0 Then shiftFactor = Excel.winPAVEConstants.shiftFactorCementedBase 'Default shiftFactor to Cemented Base default

        'default traffic bound term parameters
        tA = 113000
        tB = 0.6
        tC = 0
        tD = 8.166
        tE = 1
        tF = 0

        tensileStrainStabNZ = AustPart2Fig65Mod(tA, tB, tC, tD, tE, tF, designTraffic, E, projectReliability, shiftFactor)
    End Function

    Public Shared Function tensileStrainStabNZInv(tenStrain As Double, E As Double, Optional ByVal projectReliability As Double = 0, Optional ByVal shiftFactor As Double = 0) As Double
        Dim tsaA As Object, tsaB As Object, tsaC As Object, tsaD As Object, tsaE As Object, tsaF As Object, tsaTenStrain As Object, tsaCementedModulus As Object

        If projectReliability = 0 Then projectReliability = Excel.winPAVEConstants.projectReliability 'default reliability to primary project reliability if not set

        If shiftFactor = 0 Then shiftFactor = Excel.winPAVEConstants.shiftFactorCementedBase 'Default shiftFactor to Cemented Base default

        'default traffic bound term parameters
        tsaA = 113000
        tsaB = 0.6
        tsaC = 0
        tsaD = 8.166
        tsaE = 1
        tsaF = 0

        tsaTenStrain = tenStrain
        tsaCementedModulus = E
        tensileStrainStabNZInv = AustPart2Fig65ModInv(tsaA, tsaB, tsaC, tsaD, tsaE, tsaF, tsaTenStrain, tsaCementedModulus, projectReliability, shiftFactor)
        E = tsaCementedModulus
        tenStrain = tsaTenStrain
    End Function

    Public Shared Function tensileStrainFBS(designTraffic As Double, E As Double) As Double
        Dim tBase0 As Double, tBeta As Double, tGamma As Double 'coefficients

        ' All three coefficients move with log10 of traffic, so designTraffic must be positive.
        tBase0 = 10.911 - 0.0828 * Math.Log10(designTraffic)
        tBeta = -0.403 - 0.05 * Math.Log10(designTraffic)
        tGamma = -1 * 10 ^ (4.005 + 0.0192 * Math.Log10(designTraffic) ^ 2)

        tensileStrainFBS = Math.Exp(tBase0 + tBeta * Math.Log(E) + tGamma / (E ^ 2))
    End Function

    Public Shared Function tensileStrainFBSInv(tenStrain As Double, E As Double) As Double
        ' This calculated the ESA required to reach the tensile strains experienced based on the modulus of the base of surface material
        Dim designTraffic As Double
        Dim designTrafficMultOrder As Double
        Dim strainCalc As Double

        designTraffic = 0
        designTrafficMultOrder = 1
        ' Same decade search as the other inverses. This assumes strain falls as traffic rises for
        ' a fixed E.
        While designTrafficMultOrder >= 0.001
            strainCalc = tensileStrainFBS(10 ^ designTraffic, E)
            If strainCalc = tenStrain Then
                Exit While
            ElseIf strainCalc > tenStrain Then
                designTraffic = designTraffic + designTrafficMultOrder
            Else
                designTraffic = designTraffic - designTrafficMultOrder
                designTrafficMultOrder = designTrafficMultOrder / 10
            End If
        End While

        tensileStrainFBSInv = 10 ^ designTraffic
    End Function

    Public Shared Function NZFlexureThinACInv(hStrainBottomSurface As Double, hStrainTopSurface As Double)
        Dim tlhsb As Double
        Dim tdhsb As Double

        ' Both strains must be positive. The second term uses the ratio of top to bottom strain.
        tlhsb = Math.Log10(hStrainBottomSurface)
        tdhsb = Math.Log10(hStrainTopSurface / hStrainBottomSurface)
        NZFlexureThinACInv = 10 ^ (10.888753 - 5.1199113 * tlhsb - 6.7547113 * tdhsb)
    End Function


    Public Shared Function AustFig611(ByRef remainingLifeTraffic As Double, _
                                  Optional ByRef tWMAPT As Double = 27.5, _
                                  Optional ByRef shiftFactor As Double = 0, _
                                  Optional ByRef volBinder As Double = 12, _
                                  Optional ByRef projectReliability As Double = 0)
        'This is the fatigue relationship between strain and reaming life traffic for asphalt concrete.
        'This relationship uses: 
        '   AC layer stiffness
        '   Volume of binder
        '   SE / Traffic for the AC layer.
        '   This uses the values from Fig 611 used in Austroads 2004
        Dim reliabilityFactor As Double
        Dim modulus As Double
        Dim e As Double

        If shiftFactor = 0 Then shiftFactor = winPAVEConstants.shiftFactorThickAC
        If projectReliability = 0 Then projectReliability = winPAVEConstants.projectReliability
        modulus = temperatureAdjustModulus(winPAVEConstants.modulusAC, 25, tWMAPT)

        ' With reliability 0.95, this gives 10.5 - 9.5 = 1 times the shift factor.
        reliabilityFactor = shiftFactor * (If((projectReliability <= 0.95), (10.5 - 10 * projectReliability), (Math.Round((13.667 - 13.333 * projectReliability), 2))))

        'equation (a) E=6918*(0.856 Vb +1.08)/(TMP^0.36(N/reliability)^0.2)
        'Vb is the volume of binder in the asphalt concrete.
        e = 6918 * (0.856 * volBinder + 1.08) / ((modulus ^ 0.36) * ((remainingLifeTraffic / reliabilityFactor) ^ 0.2))

        ' Returned as negative m/m, following the sign used for tension elsewhere.
        AustFig611 = -e / 1000000
    End Function


    Public Shared Function AustFig611Inv(ByRef tensileStrain As Double, _
                                     Optional ByRef tWMAPT As Double = 27.5, _
                                     Optional ByRef shiftFactor As Double = 0, _
                                     Optional ByRef volBinder As Double = 12, _
                                     Optional ByRef projectReliability As Double = 0)
        'This is the inverse of Aust Fig 611 Above. It is the values remaining life traffic for asphalt concrete


        Dim strainVert As Double
        Dim reliabilityFactor As Double
        Dim modulus As Double

        If shiftFactor = 0 Then shiftFactor = winPAVEConstants.shiftFactorThickAC
        If projectReliability = 0 Then projectReliability = winPAVEConstants.projectReliability
        modulus = temperatureAdjustModulus(winPAVEConstants.modulusAC, 25, tWMAPT)

        reliabilityFactor = shiftFactor * (If((projectReliability <= 0.95), (10.5 - 10 * projectReliability), (Math.Round((13.667 - 13.333 * projectReliability), 2))))
        ' Tension arrives negative in m/m and is turned into positive microstrain.
        strainVert = tensileStrain * -1000000

        ' The power 5 undoes the 0.2 in AustFig611. Abs makes the result positive whatever the
        ' sign of the input.
        AustFig611Inv = Math.Abs(reliabilityFactor * ((6918 * (0.856 * volBinder + 1.08)) / ((modulus ^ 0.36) * (strainVert))) ^ 5)

    End Function


    Public Shared Function AustFig68(ByRef remainingLifeTraffic As Double, ByRef tWMAPT As Object)

        'This is the fatigue relationship between strain and reaming life traffic for asphalt concrete.
        'This relationship uses: 
        '   AC layer stiffness vs temperature (imbeded)
        '   ESAL
        Dim modulus As Double
        Dim offsetto25degC As Double
        Dim strain As Double

        modulus = AustFig68TempStiff(tWMAPT)
        offsetto25degC = AustFig68StiffOffset(modulus)

        ' Example: stiffness 3000 gives an offset of about 3.642. At 1e6 ESA, strain is then
        ' 10^2.442, about 277 microstrain.
        strain = 10 ^ (offsetto25degC - 0.2 * Math.Log10(remainingLifeTraffic))

        AustFig68 = -strain / 1000000
    End Function

    Public Shared Function AustFig68Inv(ByRef tensileStrain As Double, ByRef tWMAPT As Double) As Double

        'This is the inverse calculation for fig 6-8 refering to the relationship of ESAL / Strain relationship.
        Dim offsetto25degC As Double
        Dim strain As Double
        Dim stiffness As Double

        stiffness = AustFig68TempStiff(tWMAPT)
        offsetto25degC = AustFig68StiffOffset(stiffness)

        strain = tensileStrain * -1000000
        ' Inverse of AustFig68. A strain of 277 microstrain at stiffness 3000 gives about 1e6 ESA.
        AustFig68Inv = 10 ^ ((Math.Log10(strain) - offsetto25degC) / -0.2)
    End Function


    Public Shared Function AustFig68StiffOffset(ByRef Stiffness As Double) As Double
        'AC stiffness offset computed according to equation (15) on page 56 from AUSTROADS 2000,
        'Mr = 4.8880534 - 0.15564466 ln(Stiffness)
        Dim intercept As Double = 4.8880534
        Dim slope As Double = -0.15564466
        AustFig68StiffOffset = intercept + slope * Math.Log(Stiffness)


    End Function

    Public Shared Function AustFig68TempStiff(ByRef tWMAPT As Double) As Double
        'Steps 1 and 2 on  Fig 6-8
        AustFig68TempStiff = temperatureAdjustModulus(winPAVEConstants.modulusAC, 25, tWMAPT)

    End Function

    Public Shared Function AustFig84(ByRef CBR As Double, ByRef designTraffic As Double, Optional ByVal thickBC As Double = -1) As Double
        ' This comes from the figure 8.2 of AustRoads 2004  (fig 8.2)
        'It computes two divergent equations based on the traffic.
        'The main calculation is the base asphalt course thickness

        Dim tThickAsphalt As Double 'Base asphalt course thickness
        Dim tCBRLimit As Double
        Dim calcedCBR As Double 'this allows to process a thick BC with this function.

        ' CBR is divided by 0.7 and capped at 30 before it enters the log terms.
        tCBRLimit = Math.Min(CBR / 0.7, 30)
        If (designTraffic >= 100000) Then
            tThickAsphalt = (219 - (211 * Math.Log10(tCBRLimit)) + (58 * Math.Log10(tCBRLimit) ^ 2)) * Math.Log10((designTraffic / 120))
        Else
            ' Below 1e5 ESA a separate curve is used, with a minimum of 100.
            tThickAsphalt = Math.Max(0.475 * (219 - (211 * Math.Log10(tCBRLimit)) + (58 * Math.Log10(tCBRLimit) ^ 2)) _
                                     * (Math.Log10(14 * designTraffic)), 100)
        End If
        tThickAsphalt = Math.Round(tThickAsphalt, 0)

        If thickBC = -1 Then
            thickBC = 0
            calcedCBR = 30
            'determine design thickness of compacted base layer, note that may be a negative number, allow it here.
            AustFig84(calcedCBR, designTraffic, thickBC)
        End If


        Return tThickAsphalt
    End Function


    Public Shared Function AustFig102(ByRef temperature As Double, ByRef tWMAPT As Double, ByRef existingACThickness As Integer) As Double

        Dim a0 As Double
        Dim a1 As Double
        Dim a2 As Double
        Dim a3 As Double
        Dim f0 As Double
        Dim h1 As Double
        Dim tempFactor As Double

        a0 = 0.85037513
        a1 = 2.6494839
        a2 = 1.391726
        a3 = 3.5112054

        f0 = temperature / tWMAPT
        h1 = existingACThickness / 150
        ' When temperature equals WMAPT, tempFactor is about 0.999. A zero thickness gives a
        ' factor of exactly 1.
        tempFactor = (a0 * a1 + a2 * (f0 ^ a3)) / (a1 + f0 ^ a3)

        AustFig102 = 1 - (1 - tempFactor) * h1
    End Function

    Public Shared Function AustFig103(ByRef designTraffic As Double, ByRef cementedBase As Boolean) As Double
        'Refer to figure 10.3 in ARRB Research report 56 (ATC 97), it is asphalt thickness in meters

        If cementedBase = False Then
            ' Three pieces join at 1e8 and 1e5 ESA. The values agree at both joins, for example
            ' about 1.661 at 1e5 and 0.790 at 1e8 without a cemented base.
            If designTraffic > 100000000.0# Then
                AustFig103 = 1.40113 - 0.07636 * Math.Log10(designTraffic)
            ElseIf designTraffic > 100000 Then
                AustFig103 = 0.70146 + (50.6746 * (designTraffic ^ -0.344539))
            ElseIf designTraffic = 0 Then
                AustFig103 = 4.92455
            Else
                AustFig103 = 4.92455 - 0.6527 * Math.Log10(designTraffic)
            End If
        Else

            If designTraffic > 100000000 Then
                AustFig103 = 0.81092 - 0.05711 * Math.Log10(designTraffic)
            ElseIf designTraffic > 100000 Then
                AustFig103 = 0.28909 + 42.2004 * designTraffic ^ -0.351561
            ElseIf designTraffic = 0 Then
                AustFig103 = 3.795678
            Else
                AustFig103 = 3.795678 - 0.55391057 * Math.Log10(designTraffic)
            End If
        End If

    End Function

    Public Shared Function AustFig103Inv(ByRef designDeflection As Double, ByRef cementedBase As Boolean) As Double

        'Inverse of AustFig103: traffic from design deflection
        If cementedBase = False Then

            ' Each piece is picked by comparing against the curve at the joins. The exponent
            ' -2.9024 is -1/0.344539, the inverse of the middle piece.
            If designDeflection <= AustFig103(100000000.0#, cementedBase) Then
                AustFig103Inv = 10 ^ ((designDeflection - 1.40113) / -0.07636)
            ElseIf designDeflection < AustFig103(100000.0#, cementedBase) Then
                AustFig103Inv = ((designDeflection - 0.70146) / 50.6746) ^ -2.9024290428659745
            ElseIf designDeflection > 4.92455 Then
                AustFig103Inv = 0
            Else
                AustFig103Inv = 10 ^ ((designDeflection - 4.92455) / -0.6527)
            End If

        Else

            If designDeflection <= AustFig103(100000000.0#, cementedBase) Then
                AustFig103Inv = 10 ^ ((designDeflection - 0.81092) / -0.05711)

            ElseIf designDeflection < AustFig103(100000.0#, cementedBase) Then
                ' -2.8445 is -1/0.351561, the inverse of the cemented middle piece.
                AustFig103Inv = ((designDeflection - 0.28909) / 42.2004) ^ -2.844456580792522
            ElseIf designDeflection > 3.795678 Then
                AustFig103Inv = 0
            Else
                AustFig103Inv = 10 ^ ((designDeflection - 3.795678) / -0.55391057)
            End If
        End If
    End Function

    Public Shared Function AustFig104(ByRef designTraffic As Double) As Double
        'refer figure 10.4 or 11.3 from Aust Road 2004 thickness in Metres

        Dim tT As Double
        Dim a0 As Double
        Dim a1 As Double
        Dim a2 As Double
        Dim a3 As Double
        Dim tDtraffic As Double

        tT = Math.Log10(designTraffic)
        ' Linear below 1e5 ESA (about 0.307 at the join), cubic in log traffic up to 1e8, and
        ' constant at 0.074 above that.
        If tT < 5 Then
            a0 = 1.015756
            a1 = -0.1416714
            AustFig104 = a0 + a1 * tT 'matches graph. Linear interpolation to two significant figures.
        ElseIf tT > 8 Then
            AustFig104 = 0.074
        Else

            a0 = 1.8851983
            a1 = -0.508862
            a2 = 0.044250985
            a3 = -0.0011179378
            tDtraffic = Math.Log10(designTraffic)
            AustFig104 = MathFunctions.cubic(tDtraffic, a0, a1, a2, a3)
        End If

    End Function

    Public Shared Function AustFig104Inv(ByRef designCurvature As Double) As Double

        Dim calcSlopeA As Double
        Dim a0 As Double
        Dim a1 As Double
        Dim a2 As Double


        ' Pieces are chosen by comparing against the curve at 1e5 and 1e8 ESA. Curvature below the
        ' 1e8 value returns 1e8.
        If designCurvature > AustFig104(100000.0#) Then
            a0 = 7.1698028
            a1 = -7.0585879
            calcSlopeA = a0 + a1 * designCurvature
        ElseIf designCurvature < AustFig104(100000000.0#) Then
            calcSlopeA = 8
        Else
            ' Best fit line 
            a0 = 7.1013594
            a1 = -7.1860354
            a2 = 0.0076999939
            calcSlopeA = a0 + a1 * designCurvature + a2 / (designCurvature ^ 2)
        End If
        AustFig104Inv = 10 ^ calcSlopeA

    End Function


    Public Shared Function AustFig105(ByRef deflection As Double, ByRef overlayDepth As Integer) As Double
        Dim tcFac As Double

        ' Each 25 of overlay multiplies deflection by 0.9387. An overlay of 50 gives 0.881.
        tcFac = 0.9387 ^ (overlayDepth / 25)
        AustFig105 = Math.Round((deflection * tcFac), 3)
    End Function

    Public Shared Function AustFig105Inv(ByRef deflection As Double, ByRef designDeflection As Double) As Double
        Dim tdFac As Double

        ' Inverse of AustFig105. A design-to-measured ratio of 0.881 gives 50. A design deflection
        ' above the measured one gives a negative depth.
        tdFac = 25 * Math.Log(designDeflection / deflection) / Math.Log(0.9387)
        AustFig105Inv = Math.Round(tdFac, 3)

    End Function

    Public Shared Function AustFig107(ByRef deflection As Double, ByRef overlayDepth As Integer) As Double
        Dim tcFac As Double
        tcFac = 0.9003 ^ (overlayDepth / 25)
        AustFig107 = Math.Round((deflection * tcFac), 3)
    End Function

    Public Shared Function AustFig107Depth(ByRef deflection As Double, ByRef designDeflection As Double) As Double
        ' No overlay is needed when the design deflection already exceeds the measured one.
        ' Without this check, the log would give a negative depth.
        If (designDeflection > deflection) Then
            Return 0
        End If

        Dim tdFac As Double

        tdFac = 25 * Math.Log(designDeflection / deflection) / Math.Log(0.9003)
        AustFig107Depth = Math.Round((tdFac), 3)

    End Function

    Public Shared Function AustFig108Depth(ByRef d0_d200 As Double, ByRef dc As Double) As Double
        'reference points of the curve
        '    dc         d0_d200
        '    15        0.89
        '    25        0.8
        '    20        0.85
        '    30        0.775

        ' a polynomial regression of these points gives the coefficients for a cubic curve fit and allows us to
        ' backward calc the required thickness of AC asphalt to reach the threshold then do the deflection/400 rule.
        If (dc > d0_d200) Then
            Return 0

        End If
        Dim a1 As Double
        Dim a2 As Double
        Dim a3 As Double
        Dim tDeflectionRatio As Double
        Dim a0 As Double
        a1 = 210.48
        a2 = -320.12
        a3 = 108.86
        tDeflectionRatio = dc / d0_d200
        a0 = 0
        AustFig108Depth = MathFunctions.cubic(tDeflectionRatio, a1, a2, a3, a0)


    End Function

    Public Shared Function AustFig109(ByRef temperature As Double) As Double
        'This figure was first used in Austroads 2004 up to 2013. Doesnt appear in new version of paper
        Dim a0 As Double
        Dim a1 As Double
        Dim a2 As Double
        Dim a3 As Double
        a0 = 0.6895
        a1 = 0.00506
        a2 = 0.000205
        a3 = 0.00000386
        AustFig109 = MathFunctions.cubic(temperature, a0, a1, a2, a3)
    End Function

    Public Shared Function tnzPremStrain(ByRef designTraffic As Double) As Double
        'TNZ Granular base strain equation page 11
        ' Book: A Guilde to the Structural Design of Pavements in New Zealand, Transit NZ 2004.

        Dim A As Double
        Dim b As Double

        A = 4.35
        b = 875
        ' Val, together with the floor of 1, keeps the power term finite for zero or non-numeric
        ' traffic. At 1e6 ESA the strain is 875.
        tnzPremStrain = b * (Math.Max(Val(designTraffic), 1) / 1000000) ^ (-(1 / A))
    End Function
    'uses above equation to solve for the designTraffic given subgradeStrain
    Public Shared Function tnzPremStrainInv(ByRef sgStrain As Double) As Double
        'TNZ Granular base strain equation page 11
        ' Book: A Guilde to the Structural Design of Pavements in New Zealand, Transit NZ 2004.

        Dim A As Double
        Dim b As Double

        A = 4.35
        b = 875
        ' Inverse of tnzPremStrain: N = (strain / 875)^(-4.35) * 1e6.
        tnzPremStrainInv = ((sgStrain) / (b)) ^ (-A) * 1000000

    End Function

End Class

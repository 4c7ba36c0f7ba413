Imports Xunit
Imports Common.lanneRio

' Table values are the 1-based rows of ELPRO_Aust.Generate_*.
Public Class ElproAustTests
    Public Sub New()
        ELPRO_Aust.Generate_Data()
    End Sub

    <Fact> Public Sub Aust2011ACOverlayFromDeflectionThenCurvature()
        ' d0 = 1.5 * (1.1 + 0.0575 - 0.002575) = 1.732388 (MAT = WMAPT: factor 1); design 3e6: 0.983011
        ' Ovdef: 75 mm 1.004710, 80 mm 0.974394 -> 78.58 -> 80 mm. Curvature 0.2, column 2:
        ' N = (aCurv 0.2^bCurv / aNsa)^(1/bNsa): 80 -> 2.735e6, 85 -> 2.951e6, 90 -> 3.208e6 > 3e6
        Assert.Equal(90.0, CDbl(ELPRO_Aust.Aust2011AC(3000000.0, 50, 0, 1.5, 1.3, 25, 25, 0, 0)))
    End Sub

    <Fact> Public Sub Aust2011ACZeroTrafficAndStiffPavement()
        Assert.Equal(150.0, CDbl(ELPRO_Aust.Aust2011AC(0, 50, 0, 1.5, 1.3, 25, 25, 0, 0)))
        ' d0 = 0.5 * 1.154925 = 0.577 is under the 1e6 design deflection 1.128, so no overlay
        Assert.Equal(0.0, CDbl(ELPRO_Aust.Aust2011AC(1000000.0, 50, 0, 0.5, 0.4, 25, 25, 0, 0)))
    End Sub

    <Fact> Public Sub Aust2011GranularOverlay()
        ' 1.5 * 1.1 = 1.65 against 0.886422 at 1e7: -404 ln(0.886422 / 1.65) = 251.02 -> 250
        Assert.Equal(250.0, CDbl(ELPRO_Aust.Aust2011Gran(10000000.0, 1.5)))
        Assert.Equal(0.0, CDbl(ELPRO_Aust.Aust2011Gran(10000000.0, 0.5)))   ' 0.55 < 0.886
    End Sub

    <Fact> Public Sub DesignDeflectionCurveBands()
        ' middle: 0.7458 + 154.2102 e^-7 = 0.886422
        Assert.Equal(0.886422, CDbl(ELPRO_Aust.AustPart5Fig65(10000000.0)), 6)
        ' above 1e8: (0.7458 + 154.2102 e^-8) - 0.0517 * 1 = 0.745832
        Assert.Equal(0.745832, CDbl(ELPRO_Aust.AustPart5Fig65(1000000000.0)), 6)
        ' below 770000: 1.173996 - 0.4282 * (5 - 5.886491) = 1.553591
        Assert.Equal(1.553591, CDbl(ELPRO_Aust.AustPart5Fig65(100000.0)), 6)
    End Sub

    <Fact> Public Sub OvdefInterpolationMillingAndLimits()
        ' 25 mm: 0.8423 * 1.2^0.9295 = 0.997851 < 1.15 -> 25 * (1.15 - 1.2) / (0.997851 - 1.2)
        Assert.Equal(6.1836, CDbl(ELPRO_Aust.Ovdef(1.15, 1.2, 1.4, 0, 0, 25)), 4)
        ' milled 1.4: 25 mm 1.151577, 30 mm 0.8174 * 1.4^0.919 = 1.113593 -> 25 + 5 * 0.001577 / 0.037984
        Assert.Equal(25.2075, CDbl(ELPRO_Aust.Ovdef(1.15, 1.2, 1.4, 25, 0, 25)), 4)
        Assert.Equal(0.0, CDbl(ELPRO_Aust.Ovdef(1.3, 1.2, 1.4, 0, 0, 25)))     ' already below design
        ' 1.732388 past 75 mm (0.6372 * d^0.8287 = 1.004711): 80 mm 0.6209 * d^0.8201 = 0.974394, the
        ' exponent falling about 0.0085 a step -> 75 + 5 * 0.0217 / 0.030317
        Assert.Equal(78.5788, CDbl(ELPRO_Aust.Ovdef(0.983011, 1.732388, 1.732388, 0, 0, 25)), 4)
        ' 200 mm still gives 0.3663 * 10^0.6555 = 1.657 > 0.5
        Assert.Equal(199.0, CDbl(ELPRO_Aust.Ovdef(0.5, 10, 10, 0, 0, 25)))
    End Sub

    <Fact> Public Sub TemperatureCorrectionRowsAndInterpolation()
        ' 130 mm, ratio 1.5, column 1, rows 5/6, weight 0.2: 1 - 0.0737/4 + 0.2456/2 = 1.104375,
        ' 1 - 0.0622/4 + 0.271/2 = 1.11995 -> 1.10749
        Assert.Equal(1.10749, CDbl(ELPRO_Aust.AustTempCorrDefl(130, 1, 20, 30)), 9)
        ' curvature: 1 - 0.209/4 + 0.8689/2 = 1.3822, 1 - 0.2041/4 + 0.9929/2 = 1.445425 -> 1.394845
        Assert.Equal(1.394845, CDbl(ELPRO_Aust.AustTempCorrCurv(130, 1, 20, 30)), 9)
        Assert.Equal(1.7, CDbl(ELPRO_Aust.AustTempCorrDefl(20, 1.7, 10, 30)), 9)    ' under 25 mm: none
        ' 320 mm, MAT above WMAPT: row 12 column 2, r - 1 = -1/3: 2 * (1 - 0.1913 / 9 - 0.7107 / 3) = 1.483689
        Assert.Equal(1.483689, CDbl(ELPRO_Aust.AustTempCorrDefl(320, 2, 30, 20)), 6)
    End Sub

    <Fact> Public Sub TemperatureCorrectionExtrapolatesBeyondRatio2_5()
        ' 50 mm, ratio 30/10 = 3, row 2 column 1. Deflection: at 2.4, 1 - 0.0368 * 1.96 + 0.1302 * 1.4 = 1.110152;
        ' at 2.5, 1 - 0.0368 * 2.25 + 0.1302 * 1.5 = 1.1125; at 3: 1.1125 + 5 * 0.002348 = 1.12424
        Assert.Equal(1.12424, CDbl(ELPRO_Aust.AustTempCorrDefl(50, 1, 10, 30)), 9)
        ' curvature: 1.325696 and 1.336 -> 1.336 + 5 * 0.010304 = 1.38752
        Assert.Equal(1.38752, CDbl(ELPRO_Aust.AustTempCorrCurv(50, 1, 10, 30)), 9)
    End Sub
End Class

' Defaults: reliability 0.95, thick-AC shift 5.
Public Class ElproCurvesTests
    <Fact> Public Sub SubgradeStrainLawPickedByTrafficAndInverseByStrain()
        Assert.Equal(1009.0, CDbl(ELPRO_Curves.AustSubStrain(1000000.0)), 9)          ' 1009 * 1^x
        ' 1e4 (log <= 5): 1169 * 0.01^(-1/10.91) = 1782.9229
        Assert.Equal(1782.9229, CDbl(ELPRO_Curves.AustSubStrain(10000.0)), 4)
        ' inverse: 1009 < 1443.7 (strain at 1e5) -> (1009/1009)^-6.42 * 1e6; 1782.9 is above -> 1e4
        Assert.Equal(1000000.0, CDbl(ELPRO_Curves.AustSubStrainInv(1009.0)), 3)
        Assert.Equal(10000.0, CDbl(ELPRO_Curves.AustSubStrainInv(1782.92292)), 3)
        Assert.Equal(1000000.0, CDbl(ELPRO_Curves.AustSubStrainInv(2018.0, 2.0)), 3)  ' shift 2 doubles b
    End Sub

    <Fact> Public Sub Fig103DeflectionPiecesAndInverse()
        Dim f = False, t = True
        ' 1e7: 0.70146 + 50.6746 * 1e7^-0.344539 = 0.897804; the inverse exponent is -1/0.344539
        Assert.Equal(0.897804, ELPRO_Curves.AustFig103(10000000.0, f), 6)
        Assert.Equal(10000000.0, ELPRO_Curves.AustFig103Inv(0.8978038620655283, f), 0.01)
        Assert.Equal(0.71389, ELPRO_Curves.AustFig103(1000000000.0, f), 9)            ' 1.40113 - 0.07636 * 9
        Assert.Equal(1000000000.0, ELPRO_Curves.AustFig103Inv(0.71389, f), 1.0)
        Assert.Equal(2.31375, ELPRO_Curves.AustFig103(10000.0, f), 9)                 ' 4.92455 - 0.6527 * 4
        Assert.Equal(4.92455, ELPRO_Curves.AustFig103(0, f), 9)
        Assert.Equal(0.0, ELPRO_Curves.AustFig103Inv(5.0, f))                          ' above the 0-traffic value
        Assert.Equal(0.617148, ELPRO_Curves.AustFig103(1000000.0, t), 6)              ' 0.28909 + 42.2004 * 1e6^-0.351561
    End Sub

    <Fact> Public Sub AsphaltFatigueFig611AndInverse()
        ' modulus 2890 e^(-0.08 * 2.5) = 2366.13, ^0.36 = 16.39283; 6918 (0.856 * 12 + 1.08) = 78533.14
        ' reliability factor 5 * (10.5 - 9.5) = 5: 78533.14 / (16.39283 * (1e6 / 5)^0.2) = 417.0546 µε
        Assert.Equal(-0.0004170546, ELPRO_Curves.AustFig611(1000000.0), 10)
        ' 5 * (78533.14 / (16.39283 * 300))^5 = 5192283
        Assert.Equal(5192283.0, ELPRO_Curves.AustFig611Inv(-0.0003), 0.5)
    End Sub

    <Fact> Public Sub Fig611ReliabilityAbove95UsesSecondFormula()
        ' 97.5 %: round(13.667 - 13.333 * 0.975, 2) = 0.67 (10.5 - 10R would give 0.75; both give 1 at 95 %)
        ' 78533.14 / (16.39283 * (1e6 / 3.35)^0.2) = 384.9532 µε
        Assert.Equal(-0.0003849532, ELPRO_Curves.AustFig611(1000000.0, 27.5, 0, 12, 0.975), 10)
    End Sub

    <Fact> Public Sub CementedFatigueReliabilityBands()
        ' K = 113000 / 3000^0.804 + 191; a = (26.3 - 27R) or (20 - 20R) rounded, times shift 1/3.6
        ' R = 0.9: a = 2 / 3.6, K / (1e6 / 0.5556)^(1/12) = 111.9877; R = 0.95: a = 1 / 3.6 -> 105.7023
        Assert.Equal(111.9877, CDbl(ELPRO_Curves.AustPart2Fig65(1000000.0, 3000, 0.9)), 4)
        Assert.Equal(105.7023, CDbl(ELPRO_Curves.AustPart2Fig65(1000000.0, 3000, 0.95)), 4)
        ' inverse: (1 / 3.6) * (K / 100)^12 = 1945415.5
        Assert.Equal(1945415.5, CDbl(ELPRO_Curves.AustPart2Fig65Inv(100, 3000, 0.95)), 0.5)
    End Sub

    <Fact> Public Sub DecadeSearchInverses()
        ' exp(9.2103 - 0.01 - 0.2 ln 1e6) = 624.654; the search stops below the root within 0.001 decades
        Assert.InRange(CDbl(ELPRO_Curves.FlexuralStrainInv(624.654)), 997700.0, 1000100.0)
        ' stabilised: (113000 / 5000^0.6) / (1e6 / 2.5)^(1 / (8.166 - 2)) = 84.1698; stops within 0.1
        ' strain (0.12 %, about 0.8 % of traffic)
        Assert.InRange(ELPRO_Curves.tensileStrainStabNZInv(84.1698, 5000), 990000.0, 1010000.0)
        Assert.Equal(1.0, ELPRO_Curves.tensileStrainStabNZInv(1000000.0, 5000))   ' above the 1 ESA strain
    End Sub

    <Fact> Public Sub Psmc5EsaInvertsPsmc5Strain()
        ' 9300 * 1e6^(-1/7) / 1e6 = 0.0012922 strain, which the inverse turns back into 1e6 ESA
        Assert.Equal(1000000.0, CDbl(ELPRO_Curves.PSMC5ESA(ELPRO_Curves.PSMC5Strain(1000000.0))), 3)
    End Sub

    <Fact> Public Sub Elmod2005InverseSwitchesCurveAt10To6_5()
        ' switch strain 1600 * 10^-0.05 = 1426.0: 1600 is above -> (1600/1600)^-10 * 1e6
        Assert.Equal(1000000.0, CDbl(ELPRO_Curves.Elmod2005StrainInv(1600, False)), 3)
        Assert.Equal(5913362.9, CDbl(ELPRO_Curves.Elmod2005StrainInv(1000, False)), 0.1)  ' (1000/2745)^-1.76 * 1e6
        Assert.Equal(2985984.0, CDbl(ELPRO_Curves.Elmod2005StrainInv(1000, True, 1.2)), 0.01) ' (1000/1200)^-6 * 1e6
    End Sub
End Class

Imports Xunit
Imports Common.lanneRio

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Loads use pp = 100π and so = 1, so the contact radius a = sqrt(pp / (π so)) = 10.
Public Class OdemarkTests
    Private ReadOnly pp As Double = 100 * Math.PI

    <Fact> Public Sub CombinedModulusAndItsPartialInverse()
        ' (5 * (800/100)^(1/3) + 5)^3 * 100 / 10^3 = 15^3 / 10 = 337.5
        Assert.Equal(337.5, Odemark.calcCombinedModulus(800.0, 5.0, 100.0, 5.0), 9)
        ' (10^3 * 337.5 / 800)^(1/3) - 5 = 2.5; 800 * (2.5 / 5)^3 = 100
        Assert.Equal(100.0, Odemark.calcPartialModulus(800.0, 5.0, 337.5, 10.0), 9)
    End Sub

    <Fact> Public Sub BoussinesqOnAxisAtSurfaceAndAtDepthA()
        Dim sz As Object = 0, sr As Object = 0, ez As Object = 0, er As Object = 0, dz As Object = 0
        ' z = 0, E = 100, u = 0.35: sz = so = 1; sr = (1 + 0.7)/2 = 0.85; dz = 2(1 - u²) so a / E = 0.1755
        ' ez = (1+u)(1-2u) so/E = 0.00405; er = (0.65/0.7 * (1 - 0.405) - 0.35)/100 = 0.002025
        Odemark.boussinesq(0.0, 100.0, 0.35, sz, sr, 0, ez, er, dz, pp, 1.0, 0.0)
        Assert.Equal(1.0, CDbl(sz), 9) : Assert.Equal(0.85, CDbl(sr), 9) : Assert.Equal(0.1755, CDbl(dz), 9)
        Assert.Equal(0.00405, CDbl(ez), 9) : Assert.Equal(0.002025, CDbl(er), 9)
        ' z = a: m = c = 2; sz = 1 - 2^-1.5 = 0.646447; dz = 0.135 * (2^-0.5 + 0.3 (√2 - 1)) = 0.112235
        Odemark.boussinesq(10.0, 100.0, 0.35, sz, sr, 0, ez, er, dz, pp, 1.0, 0.0)
        Assert.Equal(0.646447, CDbl(sz), 6) : Assert.Equal(0.112235, CDbl(dz), 6)
    End Sub

    <Fact> Public Sub BoussinesqSecondLoadAddsPointLoadAndMidpointCheck()
        Dim sz As Object = 0, sr As Object = 0, ez As Object = 0, er As Object = 0, dz As Object = 0
        ' z = 10, dw = 20: far load R = √500, cos k = 0.4472, sin = 0.8944; midpoint R = √200, k = sin = 0.7071.
        ' sz = 0.646447 + 3pp/(2πR²) k³ = 0.646447 + 0.026833 = 0.673279 (q1 = 1.5 * 0.7071³ = 0.530 is less)
        ' dz = max(0.112235 + p6, q6) = q6 = 1.35 * 200π/(2π √200 100) * (1.3 + 0.5) = 0.171827
        ' sr = q2 = 2pp/(2π 200) * (3 * 0.7071 * 0.5 - 0.3/1.7071) = 0.442462, with the midpoint's own
        ' sin (the far load's sin 0.8944 would give 0.76066)
        Odemark.boussinesq(10.0, 100.0, 0.35, sz, sr, 0, ez, er, dz, pp, 1.0, 20.0)
        Assert.Equal(0.673279, CDbl(sz), 6) : Assert.Equal(0.171827, CDbl(dz), 6)
        Assert.Equal(0.442462, CDbl(sr), 6)
    End Sub

    <Fact> Public Sub BoussinesqShearSearchFindsPeakAtHalfDepth()
        ' Point-load shear 3P/(2π) z² t / (z² + t²)^2.5 peaks at t = z/2 = 10 for z = 20; the search
        ' 64 -> 32 -> 16 -> 8 -> 16 -> 12 -> 10 stops there: 150 * 400 * 10 / 500^2.5 = 0.107331
        Dim trz As Object = 0
        Odemark.boussinesq(20.0, 100.0, 0.35, 0, 0, trz, 0, 0, 0, pp, 1.0, 0.0, True)
        Assert.Equal(0.107331, CDbl(trz), 6)
    End Sub

    <Fact> Public Sub FudgeFactorsByLayerCountAndThinTop()
        Odemark.getFFactors(3, 50.0, 6.0)     ' more than 2 layers: 1, 1, then 0.8
        Assert.Equal({1.0, 1.0, 0.8, 0.8}, Odemark.FFactors.Take(4).ToArray())
        Odemark.getFFactors(2, 3.0, 6.0)      ' 2 layers: 0.9, but h1 < a gives 1.1 * (6/3)^0.3 = 1.354259
        Assert.Equal(1.354259, Odemark.FFactors(0), 6)
        Assert.Equal(0.9, Odemark.FFactors(1), 9) : Assert.Equal(0.8, Odemark.FFactors(2), 9)
    End Sub

    <Fact> Public Sub Odemark2014FrostLayerModulusAndDeflection()
        Dim H() As Integer = {0, 20}, C0 = 50.0, n = 0.5, dz As Double
        Dim vS(0), hS(0), sS(0), vE(0), hB(0), hM(0) As Double
        ' 2 layers, E1 = 1000: re = (0.9³ * 20³ * 1000 / (50 * (3pp * 10 / 2π)^0.5))^(1/2) = 54.8783
        ' stress 150 / re² = 0.0498069, so E2 = 50 * (0.498069)^0.5 = 35.2870
        ' dz = dz(0, E1) - dz(20, E1) + dz(re, E2) = 0.0895125
        Dim E() As Double = {0, 1000, 500}
        Odemark.odemark2014(2, H, E, C0, n, vS, hS, sS, vE, hB, hM, dz, Nothing, pp, 1.0, 0.0)
        Assert.Equal(35.287, E(2), 3) : Assert.Equal(0.0895125, dz, 7)
        ' dw = 30 adds 0.0498069 * (re / √(re² + 900))³ = 0.0336477: E2 = 50 * (0.834547)^0.5 = 45.6767;
        ' every Boussinesq call then includes the second load: dz = 0.125874
        E = {0, 1000, 500}
        Odemark.odemark2014(2, H, E, C0, n, vS, hS, sS, vE, hB, hM, dz, Nothing, pp, 1.0, 30.0)
        Assert.Equal(45.6767, E(2), 4) : Assert.Equal(0.125874, dz, 6)
        ' 1 layer: re = 0, so the modulus falls back to C0 and dz = 2 (1 - 0.35²) * 10 / 50 = 0.351
        E = {0, 1000}
        Odemark.odemark2014(1, H, E, C0, n, vS, hS, sS, vE, hB, hM, dz, Nothing, pp, 1.0, 0.0)
        Assert.Equal(50.0, E(1), 9) : Assert.Equal(0.351, dz, 9)
    End Sub
End Class

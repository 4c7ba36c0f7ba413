Imports Xunit
Imports Common.lanneRio

' ESA, lane distribution and PSR from Excel.vb.
Public Class TrafficTests
    <Fact> Public Sub CumulativeESAFromAADT()
        Dim aadt = 1000.0, p = 10.0, e = 1.1, g = 3.0, life = 25.0, dir = 0.5, esa1 = 0.0, cgf = 0.0
        ' 1000 * 0.5 * 365 * 0.10 * 1.1 = 20075; CGF = (1.03^25 - 1) / 0.03 = 36.459264 -> 731919.73
        Assert.Equal(731919.73, Excel.calcESA(aadt, p, e, g, life, dir, esa1, cgf), 0.01)
        Assert.Equal(20075.0, esa1, 6) : Assert.Equal(36.459264, cgf, 6)
    End Sub

    <Fact> Public Sub ESAZeroGrowthMinimumFloorAndDefaults()
        Dim aadt = 1000.0, p = 10.0, e = 1.1, g = 0.0, life = 20.0, dir = 0.5, esa1 = 0.0, cgf = 0.0
        Assert.Equal(401500.0, Excel.calcESA(aadt, p, e, g, life, dir, esa1, cgf), 6)   ' 20075 * 20
        Assert.Equal(20.0, cgf)
        ' 10 AADT: 200.75 * 36.459264 = 7319.2 < 10000 -> 10000, and the first year becomes 10000 / 36.459264
        aadt = 10 : g = 3 : life = 25
        Assert.Equal(10000.0, Excel.calcESA(aadt, p, e, g, life, dir, esa1, cgf))
        Assert.Equal(274.27871, esa1, 5)
        ' an out-of-range %HCV is replaced by 10 and written back
        aadt = 1000 : p = 0
        Assert.Equal(731919.73, Excel.calcESA(aadt, p, e, g, life, dir, esa1, cgf), 0.01)
        Assert.Equal(10.0, p)
        Assert.Equal(0.0, Excel.calcESA(0.0))
    End Sub

    <Fact> Public Sub ESALifeInvertsGrowthAndGuards()
        ' ln(731919.73 / 20075 * 0.03 + 1) / ln(1.03) = ln(2.093778) / ln(1.03) = 25
        Assert.Equal(25.0, Excel.calcESALife(731919.7312602797, 20075.0, 3.0), 6)
        Assert.Equal(5.0, Excel.calcESALife(100000.0, 20000.0, 0.0), 9)     ' no growth: 100000 / 20000
        Assert.Equal(99.0, Excel.calcESALife(100000.0, 0.0, 3.0))           ' no first-year ESA
        Assert.Equal(100.0, Excel.calcESALife(60000.0, 20000.0, -50.0))     ' 3 * -0.5 + 1 < 0
    End Sub

    <Fact> Public Sub AdditionalTrafficCountsOnlyOverlapYears()
        ' design 2020-2044, extra 2025-2029 at 2 %: 1000 * (1.02^5 - 1) / 0.02 = 5204.04 -> 5204
        Assert.Equal(5204.0, CDbl(Excel.calcAdditionalTraffic(2020, 2044, 2025, 2029, 1000, 2)))
        Assert.Equal(0.0, CDbl(Excel.calcAdditionalTraffic(2020, 2044, 2050, 2055, 1000, 2)))
    End Sub

    <Fact> Public Sub PSRWithRutDepthAndDeltaNeverNegative()
        Assert.Equal(2.973, Excel.calcPSR(2))                  ' 5 e^-0.52 = 2.972648
        Assert.Equal(2.536, Excel.calcPSR(2, 20))              ' - 0.002139 * (400 - 196) = 0.436361
        Assert.Equal(3.392, Excel.calcPSR(2, 0))               ' ruts under 14 add: + 0.419245
        Assert.Equal(0.0, Excel.calcPSR(2, 60))                ' - 7.28 clamps to 0
        Assert.Equal(5.0, Excel.calcPSR(0, 0))                 ' 5.419 clamps to 5
        Assert.Equal(1.206, Excel.calcDPSR(2, 4), 9)           ' 2.973 - 5 e^-1.04 (1.767)
        Assert.Equal(0.0, Excel.calcDPSR(4, 2))
    End Sub

    ' lane code in column detailLUV.lane (3), lane count in detailLUV.num_lanes (5)
    Private Shared Function LaneFactor(lane As String, lanes As Integer) As Double
        Excel.dataGeneral = New DataTable()
        For Each c In {"LDF2", "LDF3", "LDF4"} : Excel.dataGeneral.Columns.Add(c) : Next
        Excel.dataGeneral.Rows.Add("", "", "")      ' blank LDF2 -> defaults ",,1,0.8" ",1,0.8,0.6" "1,0.8,0.6,0.4"
        Excel.loadLDF()
        Excel.dataDetail = New DataTable()
        For i = 0 To 5 : Excel.dataDetail.Columns.Add("c" & i, GetType(Object)) : Next
        Excel.dataDetail.Rows.Add(0, 0, 0, lane, 0, lanes)
        Return CDbl(Excel.getLDF(0))
    End Function

    <Fact> Public Sub LaneDistributionFactors()
        Assert.Equal(0.6, LaneFactor("L1", 3))   ' 3 lanes, lane 1: column 5 - 1 = 4 of ",1,0.8,0.6"
        Assert.Equal(1.0, LaneFactor("L3", 3))   ' column 2
        Assert.Equal(0.8, LaneFactor("L1", 2))   ' column 4 of ",,1,0.8"
        Assert.Equal(1.0, LaneFactor("L1", 5))   ' more than 4 lanes
        Assert.Equal(1.0, LaneFactor("L1", 1))   ' one lane carries all the traffic
        Assert.Equal(1.0, LaneFactor("", 3))     ' no lane code
    End Sub
End Class

' Percentiles from MathFunctions.vb and Excel.calcPercentile.
Public Class PercentileTests
    Private Shared ReadOnly Ten As Double() = Enumerable.Range(1, 10).Select(Function(i) CDbl(i)).ToArray()

    <Fact> Public Sub NearestRankInterpolatedAndSmallSample()
        Assert.Equal(3.0, MathFunctions.percentile(Ten, 0.25))     ' ceil(2.5) = rank 3
        Assert.Equal(1.0, MathFunctions.percentile(Ten, 0))
        Assert.Equal(10.0, MathFunctions.percentile(Ten, 1))
        Assert.Equal(4.0, MathFunctions.percentile(Ten, 0.5, 2, 5)) ' items 3..6: rank 2 -> 4
        Dim five = {10.0, 20.0, 30.0, 40.0, 50.0}
        Assert.Equal(22.0, MathFunctions.percentile2(five, 0.3), 9) ' t = 1.2: 20 + 0.2 * 10
        ' 10 items at p = 0.05 (limit 1/0.05 = 20): median (5 + 6)/2 * f 2 = 11
        Assert.Equal(11.0, MathFunctions.newPercentile(Ten, 0.05, 2.0), 9)
        Dim thirty = Enumerable.Range(1, 30).Select(Function(i) CDbl(i)).ToArray()
        Assert.Equal(8.0, MathFunctions.newPercentile(thirty, 0.25, 2.0))  ' 30 > 4: rank ceil(7.5) = 8
    End Sub

    Private Shared Function Table(ParamArray v As Double()) As DataTable
        Dim t As New DataTable()
        t.Columns.Add("v", GetType(Double))
        For Each x In v : t.Rows.Add(x) : Next
        Return t
    End Function

    <Fact> Public Sub CalcPercentileSortsTheWholeRange()
        Dim t = Table(50, 10, 20, 30, 40), col = 0, s = 0, e = 4
        ' sorted 10..50: median rank ceil(2.5) = 3 -> 30; conservative p = 0.3: 20 + 0.2 * 10 = 22
        Assert.Equal(30.0, Excel.calcPercentile(col, 0.5, s, e, 0, t))
        Assert.Equal(22.0, Excel.calcPercentile(col, 0.3, s, e, 0, t, True), 9)
    End Sub

    <Fact> Public Sub CalcPercentileReportsNearestRow()
        Dim t = Table(10, 40, 20, 50, 30), col = 0, s = 0, e = 4, idx = 0
        Assert.Equal(30.0, Excel.calcPercentile(col, 0.5, s, e, idx, t))
        Assert.Equal(4, idx)                                        ' row holding 30
        ' dates in one year: the median (1 May) is matched as a fraction of the year, at row 4
        Dim d As New DataTable()
        d.Columns.Add("v", GetType(Date))
        For Each m In {3, 1, 11, 7, 5} : d.Rows.Add(New Date(2021, m, 1)) : Next
        Excel.calcPercentile(col, 0.5, s, e, idx, d)
        Assert.Equal(4, idx)
    End Sub
End Class

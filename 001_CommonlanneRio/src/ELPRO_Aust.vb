' Computes asphalt and granular overlay thicknesses, and the traffic a pavement can carry, from
' surface deflection D0, the D0 − D200 curvature, asphalt thickness, milling depth, temperature
' and WMAPT. The top-level functions Aust2011AC, Aust2011ACInv, AustPart5Fig65Inv and Aust2011Gran
' each call Generate_Data first. Generate_Data rebuilds the shared 1-based coefficient tables,
' which the table-reading functions find as zeros until it has run. Measurements are then
' corrected for temperature (AustTempCorrDefl, AustTempCorrCurv), asphalt thickness (AustFig63)
' and milling (MillD0, MillD200). Aust2011AC turns traffic into a design deflection, gets a
' deflection-based thickness from Ovdef, and then refines it with OVcurMin and OVcurMax against
' curvature-driven allowable traffic. Intermediate results live in shared fields, so each call
' overwrites what the previous call left there.
Imports Common.ConvertFunctions

Public Class ELPRO_Aust

    ''' <summary>
    ''' Per-step coefficients for Ovdef: entry k (1 to 36) serves an overlay of 20 + 5k mm, that is
    ''' 25 mm to 200 mm, and element 0 is never filled.
    ''' </summary>
    Private Shared acoeff(36) As Double
    Private Shared bcoeff(36) As Double
    ''' <summary>
    ''' Rows 1 to 23 stand for overlays of 40 to 150 mm in 5 mm steps (row = thickness / 5 − 7), and
    ''' columns 1 to 5 are the WMAPT bands. The a and b values here are used in N = (x / a) ^ (1 /
    ''' b) together with bNsa.
    ''' </summary>
    Private Shared aNsa(23, 5) As Double
    Private Shared bNsa(23, 5) As Double
    ''' <summary>
    ''' Rows 1 to 26 stand for 25 to 150 mm (row = thickness / 5 − 4), so row r here and row r − 3
    ''' of aNsa describe the same overlay. The columns are the same WMAPT bands, and each pair gives
    ''' the response a × curvature ^ b.
    ''' </summary>
    Private Shared aCurv(26, 5) As Double
    Private Shared bCurv(26, 5) As Double
    ''' <summary>
    ''' Row r stands for an asphalt thickness of 25r mm (25 to 300 mm). Column 1 applies when the
    ''' measured temperature is below WMAPT, column 2 otherwise. Each row gives a and b of the
    ''' factor 1 + a(ratio − 1)² + b(ratio − 1).
    ''' </summary>
    Private Shared aTempD0FWD(12, 2) As Double
    Private Shared bTempD0FWD(12, 2) As Double
    ''' <summary>
    ''' Same shape and row/column layout as the FWD tables.
    ''' </summary>
    Private Shared aTempD0BB(12, 2) As Double
    Private Shared bTempD0BB(12, 2) As Double
    ''' <summary>
    ''' Curvature counterparts of the deflection temperature tables, read by AustTempCorrCurv with
    ''' the same row and column rules.
    ''' </summary>
    Private Shared aTempCurvFWD(12, 2) As Double
    Private Shared bTempCurvFWD(12, 2) As Double
    Private Shared aTempCurvBB(12, 2) As Double
    Private Shared bTempCurvBB(12, 2) As Double

    ''' <summary>
    ''' Results of the latest Aust2011AC call; designDeflection is also written by
    ''' AustPart5Fig65Inv. Only resultThin is returned, and the rest remain here until the next call
    ''' overwrites them.
    ''' </summary>
    Private Shared designDeflection As Double
    Private Shared overlayRequired As Double
    Private Shared overlayAdjustFactor As Double
    Private Shared overlayAdjusted As Double
    Private Shared initialOverlay As Double
    Private Shared resultThin As Double
    Private Shared resultThick As Double
    Private Shared calcType As Short

    ''' <summary>
    ''' Each generator writes its own arrays, so the order of these calls does not matter, and
    ''' calling again rewrites identical values.
    ''' </summary>
    Public Shared Sub Generate_Data()
        Generate_coeffs()
        Generate_aNsa()
        Generate_bNsa()
        Generate_aCurv()
        Generate_bCurv()
        Generate_aTempD0FWD()
        Generate_bTempD0FWD()
        Generate_aTempCurvFWD()
        Generate_bTempCurvFWD()
        Generate_aTempD0BB()
        Generate_bTempD0BB()
        Generate_aTempCurvBB()
        Generate_bTempCurvBB()
    End Sub

    ''' <summary>
    ''' Copies the zero-based literal lists into elements 1 to 36, so that step k of Ovdef reads
    ''' entry k.
    ''' </summary>
    Public Shared Sub Generate_coeffs()
        Dim i As Integer
        Dim temp_b = {0.8423, 0.8174, 0.7935, 0.7709, 0.7492, 0.7285, 0.7086, 0.6894, 0.6713, 0.6541, 0.6372, 0.6209,
            0.6057, 0.5911, 0.5771, 0.5636, 0.5506, 0.538, 0.5258, 0.5138, 0.5021, 0.4909, 0.48, 0.4695, 0.4589, 0.4488,
            0.4392, 0.4298, 0.4208, 0.412, 0.4036, 0.3955, 0.3877, 0.3803, 0.3731, 0.3663}
        Dim temp_c = {0.9295, 0.919, 0.9086, 0.8982, 0.8878, 0.8775, 0.8673, 0.857, 0.8469, 0.8374, 0.8287, 0.8201, 0.8116,
            0.8035, 0.7955, 0.7874, 0.7794, 0.7714, 0.7635, 0.7562, 0.7489, 0.7417, 0.7346, 0.7274, 0.7206, 0.714, 0.7075,
            0.7011, 0.6949, 0.6888, 0.6829, 0.6771, 0.6715, 0.666, 0.6607, 0.6555}
        For i = 1 To 36
            acoeff(i) = temp_b(i - 1)
            bcoeff(i) = temp_c(i - 1)
        Next i
    End Sub
    ''' <summary>
    ''' Each literal list is one WMAPT-band column, and list element i − 1 becomes row i.
    ''' </summary>
    Public Shared Sub Generate_aNsa()
        Dim i As Integer
        Dim t_a = {3.4476, 3.5784, 3.593, 3.5517, 3.5131, 3.4606, 3.4522, 3.4722, 3.462, 3.461, 3.4637, 3.4748, 3.4345, 3.3619,
            3.2531, 3.1232, 2.9269, 2.7141, 2.5072, 2.2717, 1.9704, 1.7172, 1.4881}
        Dim t_b = {2.8388, 3.0287, 3.1077, 3.1035, 3.0205, 2.9561, 2.9266, 2.8518, 2.7446, 2.6169, 2.5482, 2.4631, 2.3731, 2.281,
            2.2086, 2.1112, 2.0135, 1.9118, 1.7907, 1.6608, 1.5416, 1.4084, 1.2834}
        Dim t_c = {2.4254, 2.5701, 2.6898, 2.7339, 2.7141, 2.6956, 2.657, 2.5467, 2.4434, 2.3091, 2.1665, 2.0213, 1.8826, 1.7522,
            1.6501, 1.5592, 1.4647, 1.387, 1.2966, 1.2196, 1.1425, 1.0691, 0.9947}
        Dim t_d = {2.2002, 2.2865, 2.3585, 2.4116, 2.4224, 2.5375, 2.5107, 2.4223, 2.2877, 2.1355, 1.9861, 1.8325, 1.6844, 1.5556,
            1.4339, 1.311, 1.2006, 1.1091, 1.0259, 0.9657, 0.9039, 0.8439, 0.7857}
        Dim t_e = {1.8839, 2.1025, 2.1601, 2.181, 2.3277, 2.4449, 2.4096, 2.3184, 2.1822, 2.0309, 1.872, 1.71, 1.5581, 1.4329, 1.3018,
            1.1963, 1.0927, 1.0059, 0.927, 0.8542, 0.7941, 0.7328, 0.6798}
        For i = 1 To 23
            aNsa(i, 1) = t_a(i - 1)
            aNsa(i, 2) = t_b(i - 1)
            aNsa(i, 3) = t_c(i - 1)
            aNsa(i, 4) = t_d(i - 1)
            aNsa(i, 5) = t_e(i - 1)
        Next i
    End Sub
    Public Shared Sub Generate_bNsa()
        Dim i As Integer
        Dim t_a = {-0.236, -0.2468, -0.2533, -0.2575, -0.261, -0.2634, -0.2668, -0.2703, -0.2727, -0.2748, -0.2766, -0.2784, -0.2787,
            -0.2781, -0.2766, -0.2744, -0.2704, -0.2656, -0.2606, -0.2542, -0.245, -0.2363, -0.2274}
        Dim t_b = {-0.2041, -0.2176, -0.2265, -0.232, -0.2347, -0.2372, -0.2404, -0.2419, -0.242, -0.2409, -0.241, -0.2402, -0.239,
            -0.2374, -0.2362, -0.234, -0.2315, -0.2287, -0.225, -0.2205, -0.216, -0.2105, -0.2049}
        Dim t_c = {-0.1754, -0.1887, -0.1994, -0.2067, -0.2113, -0.2153, -0.2185, -0.2191, -0.2191, -0.2175, -0.2149, -0.2116, -0.2079,
            -0.2041, -0.201, -0.1981, -0.1947, -0.1918, -0.188, -0.1846, -0.1809, -0.1772, -0.173}
        Dim t_d = {-0.1521, -0.1637, -0.1735, -0.1814, -0.1871, -0.1955, -0.1993, -0.2004, -0.1993, -0.1967, -0.1935, -0.1893, -0.1847,
            -0.1802, -0.1755, -0.1702, -0.165, -0.1603, -0.1558, -0.1524, -0.1487, -0.1448, -0.1408}
        Dim t_e = {-0.1266, -0.1422, -0.1514, -0.1582, -0.1686, -0.1776, -0.1812, -0.1821, -0.1806, -0.1776, -0.1734, -0.1684, -0.163,
            -0.158, -0.1522, -0.1471, -0.1416, -0.1366, -0.1318, -0.1269, -0.1226, -0.1179, -0.1136}
        For i = 1 To 23
            bNsa(i, 1) = t_a(i - 1)
            bNsa(i, 2) = t_b(i - 1)
            bNsa(i, 3) = t_c(i - 1)
            bNsa(i, 4) = t_d(i - 1)
            bNsa(i, 5) = t_e(i - 1)
        Next i
    End Sub
    ''' <summary>
    ''' Same column layout as aNsa, but 26 rows starting at 25 mm instead of 40 mm.
    ''' </summary>
    Public Shared Sub Generate_aCurv()
        Dim i As Integer
        Dim t_a = {0.5541, 0.4909, 0.4353, 0.3868, 0.3439, 0.3062, 0.2743, 0.2465, 0.2225, 0.201, 0.1824, 0.1659, 0.1513,
            0.1384, 0.1266, 0.1163, 0.1072, 0.0992, 0.0916, 0.0849, 0.0789, 0.0736, 0.0685, 0.0639, 0.0599, 0.0562}
        Dim t_b = {0.5877, 0.5283, 0.4742, 0.4265, 0.3839, 0.346, 0.3128, 0.2834, 0.2582, 0.2358, 0.2157, 0.1982, 0.1824,
            0.1682, 0.1556, 0.1442, 0.1341, 0.1248, 0.1165, 0.1089, 0.1021, 0.0959, 0.09, 0.0848, 0.08, 0.0756}
        Dim t_c = {0.6245, 0.5689, 0.5172, 0.4696, 0.4268, 0.389, 0.3549, 0.3246, 0.2974, 0.2736, 0.2526, 0.2338, 0.2168,
            0.2017, 0.1879, 0.1756, 0.1644, 0.1542, 0.1449, 0.1366, 0.129, 0.1219, 0.1155, 0.1096, 0.1043, 0.0994}
        Dim t_d = {0.646, 0.5941, 0.5458, 0.5016, 0.4611, 0.424, 0.3904, 0.3607, 0.3339, 0.3095, 0.2876, 0.2683, 0.2512, 0.2357,
            0.2214, 0.2087, 0.197, 0.1863, 0.1767, 0.1677, 0.1596, 0.1521, 0.1451, 0.1389, 0.133, 0.1277}
        Dim t_e = {0.67, 0.6214, 0.5761, 0.5347, 0.4964, 0.4611, 0.4289, 0.3998, 0.3728, 0.3489, 0.3267, 0.3068, 0.289, 0.2728,
            0.2586, 0.2453, 0.2334, 0.2223, 0.2124, 0.2029, 0.1946, 0.1867, 0.1794, 0.1727, 0.1664, 0.1607}
        For i = 1 To 26
            aCurv(i, 1) = t_a(i - 1)
            aCurv(i, 2) = t_b(i - 1)
            aCurv(i, 3) = t_c(i - 1)
            aCurv(i, 4) = t_d(i - 1)
            aCurv(i, 5) = t_e(i - 1)
        Next i
    End Sub
    Public Shared Sub Generate_bCurv()
        Dim i As Integer
        Dim t_a = {0.8761, 0.8477, 0.8191, 0.7909, 0.763, 0.7354, 0.7095, 0.6846, 0.6607, 0.6375, 0.6153, 0.5937, 0.5726, 0.5525,
            0.5315, 0.5124, 0.4939, 0.4766, 0.4578, 0.4402, 0.4229, 0.407, 0.39, 0.3734, 0.3581, 0.3427}
        Dim t_b = {0.8748, 0.848, 0.8202, 0.7928, 0.7653, 0.7381, 0.7119, 0.6861, 0.6624, 0.6395, 0.617, 0.5957, 0.5749, 0.5545,
            0.5351, 0.5162, 0.498, 0.48, 0.4634, 0.4463, 0.4303, 0.4143, 0.3983, 0.3831, 0.3685, 0.3537}
        Dim t_c = {0.8765, 0.8502, 0.8228, 0.7952, 0.7678, 0.741, 0.7145, 0.6887, 0.6633, 0.6394, 0.6165, 0.5944, 0.5731, 0.5528,
            0.5329, 0.514, 0.4956, 0.4777, 0.4606, 0.4442, 0.4284, 0.4128, 0.3979, 0.3834, 0.3695, 0.3561}
        Dim t_d = {0.8664, 0.84, 0.8127, 0.7854, 0.7578, 0.7303, 0.7031, 0.6774, 0.6526, 0.6281, 0.6042, 0.582, 0.5609, 0.5407,
            0.5205, 0.5018, 0.4836, 0.4661, 0.4496, 0.4332, 0.4177, 0.403, 0.3883, 0.375, 0.3616, 0.349}
        Dim t_e = {0.8564, 0.8287, 0.8008, 0.7734, 0.7459, 0.7184, 0.6914, 0.6652, 0.6388, 0.6138, 0.5889, 0.5633, 0.5431, 0.5218,
            0.5025, 0.4833, 0.4654, 0.4475, 0.4309, 0.4143, 0.3992, 0.3843, 0.3701, 0.3564, 0.3433, 0.331}
        For i = 1 To 26
            bCurv(i, 1) = t_a(i - 1)
            bCurv(i, 2) = t_b(i - 1)
            bCurv(i, 3) = t_c(i - 1)
            bCurv(i, 4) = t_d(i - 1)
            bCurv(i, 5) = t_e(i - 1)
        Next i
    End Sub
    ''' <summary>
    ''' t_a fills column 1 (temperature below WMAPT) and t_b fills column 2, and list position i − 1
    ''' is the 25i mm thickness row.
    ''' </summary>
    Public Shared Sub Generate_aTempD0FWD()
        Dim i As Integer
        Dim t_a = {-0.0169, -0.0368, -0.0482, -0.0613, -0.0737, -0.0622, -0.1096, -0.1245, -0.1306, -0.1363, -0.1415, -0.1464}
        Dim t_b = {-0.1004, -0.0844, -0.1352, -0.2045, -0.1905, -0.2205, -0.2638, -0.089, -0.0344, -0.075, -0.1356, -0.1913}

        For i = 1 To 12
            aTempD0FWD(i, 1) = t_a(i - 1)
            aTempD0FWD(i, 2) = t_b(i - 1)
        Next i
    End Sub
    Public Shared Sub Generate_bTempD0FWD()
        Dim i As Integer
        Dim t_a = {0.0577, 0.1302, 0.1666, 0.2106, 0.2456, 0.271, 0.3834, 0.4218, 0.4418, 0.46, 0.4767, 0.4923}
        Dim t_b = {0.0766, 0.1721, 0.2454, 0.2678, 0.3296, 0.3684, 0.3882, 0.5513, 0.6489, 0.686, 0.7018, 0.7107}
        For i = 1 To 12
            bTempD0FWD(i, 1) = t_a(i - 1)
            bTempD0FWD(i, 2) = t_b(i - 1)
        Next i
    End Sub
    Public Shared Sub Generate_aTempCurvFWD()
        Dim i As Integer
        Dim t_a = {-0.025, -0.0864, -0.1323, -0.174, -0.209, -0.2041, -0.2682, -0.289, -0.2968, -0.3046, -0.3127, -0.3157}
        Dim t_b = {-0.1359, -0.0303, -0.0123, 0.0043, 0.1429, 0.2369, 0.3239, 0.5679, 0.6836, 0.7277, 0.7572, 0.7818}

        For i = 1 To 12
            aTempCurvFWD(i, 1) = t_a(i - 1)
            aTempCurvFWD(i, 2) = t_b(i - 1)
        Next i
    End Sub
    Public Shared Sub Generate_bTempCurvFWD()
        Dim i As Integer
        Dim t_a = {0.1004, 0.3536, 0.5374, 0.7184, 0.8689, 0.9929, 1.2026, 1.2971, 1.3588, 1.4124, 1.4575, 1.494}
        Dim t_b = {0.1168, 0.4428, 0.7189, 0.8983, 1.1053, 1.2602, 1.3837, 1.5841, 1.7007, 1.7635, 1.807, 1.8398}

        For i = 1 To 12
            bTempCurvFWD(i, 1) = t_a(i - 1)
            bTempCurvFWD(i, 2) = t_b(i - 1)
        Next i

    End Sub
    ''' <summary>
    ''' Filled in the same row and column layout as aTempD0FWD.
    ''' </summary>
    Public Shared Sub Generate_aTempD0BB()
        Dim i As Integer
        Dim t_a = {-0.0258, -0.0406, -0.0617, -0.061, -0.0746, -0.089, -0.0746, -0.0957, -0.1654, -0.1802, -0.1929, -0.2051}
        Dim t_b = {0.1007, 0.1616, 0.2284, 0.2427, 0.3041, 0.3738, 0.4356, 0.4979, 0.5533, 0.8561, 0.9991, 1.0329}
        For i = 1 To 12
            aTempD0BB(i, 1) = t_a(i - 1)
            aTempD0BB(i, 2) = t_b(i - 1)
        Next i
    End Sub
    Public Shared Sub Generate_bTempD0BB()
        Dim i As Integer
        Dim t_a = {0.0788, 0.1311, 0.1861, 0.2072, 0.2612, 0.3162, 0.3529, 0.4659, 0.65, 0.7173, 0.7794, 0.8399}
        Dim t_b = {0.1732, 0.2757, 0.3857, 0.4518, 0.5218, 0.613, 0.6975, 0.7774, 0.8491, 1.0946, 1.25, 1.3394}

        For i = 1 To 12
            bTempD0BB(i, 1) = t_a(i - 1)
            bTempD0BB(i, 2) = t_b(i - 1)
        Next i
    End Sub
    Public Shared Sub Generate_aTempCurvBB()
        Dim i As Integer
        Dim t_a = {-0.0288, -0.0726, -0.1245, -0.1411, -0.1739, -0.1978, -0.1875, -0.2075, -0.259, -0.27, -0.2769, -0.2847}
        Dim t_b = {0.1116, 0.315, 0.5184, 0.624, 0.7598, 0.8777, 0.9712, 1.0571, 1.1209, 1.3154, 1.4201, 1.4617}

        For i = 1 To 12
            aTempCurvBB(i, 1) = t_a(i - 1)
            aTempCurvBB(i, 2) = t_b(i - 1)
        Next i
    End Sub
    Public Shared Sub Generate_bTempCurvBB()
        Dim i As Integer
        Dim t_a = {0.0983, 0.2653, 0.4239, 0.5138, 0.6183, 0.7041, 0.7578, 0.8735, 1.0327, 1.1024, 1.1611, 1.2204}
        Dim t_b = {0.2002, 0.4849, 0.7732, 0.9577, 1.1152, 1.2558, 1.3663, 1.4597, 1.5318, 1.6845, 1.7835, 1.8413}

        For i = 1 To 12
            bTempCurvBB(i, 1) = t_a(i - 1)
            bTempCurvBB(i, 2) = t_b(i - 1)
        Next i
    End Sub
    ''' <summary>
    ''' Scales a deflection up by 1.15 per 25 mm of milling; for example, 50 mm gives 1.15² =
    ''' 1.3225, and a depth of 0 returns D0b unchanged.
    ''' </summary>
    Public Shared Function MillD0(ByRef a_Milld, ByRef D0b)
        Return D0b * (1.15 ^ (a_Milld / 25))
    End Function
    ''' <summary>
    ''' Same form as MillD0 but with 1.25 per 25 mm, so 50 mm gives 1.5625; callers pass the
    ''' curvature here.
    ''' </summary>
    Public Shared Function MillD200(ByRef a_Milld, ByRef D200b)
        Return D200b * (1.25 ^ (a_Milld / 25))
    End Function
    ''' <summary>
    ''' Steps the overlay through 25, 30 … 200 mm until the predicted deflection acoeff(k) × D0 ^
    ''' bcoeff(k) drops below the design deflection, then interpolates linearly inside that 5 mm
    ''' step. Example: with D0Base 1.0 and design 0.85, step 1 gives 0.8423, so the result is 25 ×
    ''' (0.85 − 1.0) / (0.8423 − 1.0) ≈ 23.8 mm.
    ''' </summary>
    Public Shared Function Ovdef(ByRef a_Designdef, ByRef a_D0, ByRef a_D0Mill, ByRef a_Milld, ByRef a_designTraffic, ByRef a_WMAPT)

        'This function calculates the required overlay thickness based on
        'deflection, using the milled deflection where milling is applied
        Dim acoeff_temp, bcoeff_temp


        Dim acoeffxs0rsps


        Dim Xs, X0, D0Base
        X0 = 0
        Xs = 0
        acoeffxs0rsps = 0

        ' The milled deflection is used only for a positive milling depth; zero or negative depths
        ' keep the unmilled D0.
        If a_Milld > 0 Then
            D0Base = a_D0Mill
        Else : D0Base = a_D0
        End If

        ' No overlay is needed when the existing deflection already meets the design value;
        ' equality continues into the loop.
        If a_Designdef > D0Base Then Return 0

        Dim asphaltOv As Object = 20
        Dim ovIt As Short = 0 'loops until value found by checking all steps

        ' Xs keeps the previous step's deflection (0 before the first step), and ovIt indexes
        ' acoeff/bcoeff. The loop ends at 200 mm after 36 steps, which is the last filled entry.
        Do

            Xs = X0

            asphaltOv = asphaltOv + 5
            ovIt += 1
            acoeff_temp = acoeff(ovIt)
            bcoeff_temp = bcoeff(ovIt)

            X0 = acoeff_temp * D0Base ^ bcoeff_temp

            acoeffxs0rsps = X0

        Loop Until X0 < a_Designdef Or asphaltOv = 200

        ' A deflection still above the design value at 200 mm returns 199 instead of an
        ' interpolated value.
        If X0 > a_Designdef And asphaltOv = 200 Then Return 199
        ' On the first step the lower point is 0 mm with the unoverlaid D0Base; later steps
        ' interpolate between Xs at asphaltOv − 5 and X0 at asphaltOv.
        If asphaltOv = 25 Then
            Return ((25 * (a_Designdef - D0Base)) / (acoeffxs0rsps - D0Base))
        Else
            Return ((asphaltOv - 5) + ((5 * (a_Designdef - Xs)) / (acoeffxs0rsps - Xs)))
        End If


    End Function
    ''' <summary>
    ''' Starts from the larger of a_OVdef and 40 mm and returns the first 5 mm step whose allowable
    ''' traffic Nreq0 exceeds the design traffic. Nreq0 feeds the curvature response aCurv × Curv ^
    ''' bCurv into the inverse of the Nsa relation. Because bNsa is negative, a smaller response
    ''' gives a larger Nreq0.
    ''' </summary>
    Public Shared Function OVcurMin(ByRef a_WMAPT, ByRef a_designTraffic, ByRef a_OVdef, ByRef a_Curv, ByRef a_D200Mill, ByRef a_Mild, ByRef a_Fatigue)

        'This function calculates the required overlay thickness based on
        'curvature.
        Dim Increment
        Dim coeffRow As Short

        Dim X0, Curv, acoeff_temp, bcoeff_temp

        Dim acoeffxs0rsps, bcoeffxs0rsps

        Dim ncoeffxs0rsps

        Dim Nreq0

        ' A positive milling depth switches to the milled curvature passed in a_D200Mill.
        If a_Mild > 0 Then
            Curv = a_D200Mill
        Else
            Curv = a_Curv
        End If

        X0 = Curv


        Dim MAT_level

        'Determine MAT level
        If a_OVdef > 40 Then
            Increment = a_OVdef
        Else
            Increment = 40
        End If
        'Get coefficients from parent material type Asphalt
        If a_WMAPT >= 15 And a_WMAPT <= 20 Then 'Cool Semi-Arid
            MAT_level = 1
        ElseIf a_WMAPT > 20 And a_WMAPT <= 25 Then 'Warm NonArid
            MAT_level = 2
        ElseIf a_WMAPT > 25 And a_WMAPT <= 30 Then 'Warm Semi-Arid
            MAT_level = 3
        ElseIf a_WMAPT > 30 And a_WMAPT <= 35 Then 'Hot Non-Arid
            MAT_level = 4
        Else

            ' WMAPT 15–20 uses column 1, above 20–25 column 2, above 25–30 column 3 and above
            ' 30–35 column 4. Any other value, including below 15 or above 35, uses column 5.
            MAT_level = 5
        End If

        ' A 40 mm overlay gives Nsa row 1 and Curv row 4, and 150 mm gives rows 23 and 26; the Min
        ' keeps thicker overlays on the last rows. A thickness that is not a multiple of 5 gives a
        ' fractional row, which the conversion to Short rounds.
        coeffRow = Math.Min(Increment / 5 - 7, 23)
        acoeff_temp = aNsa(coeffRow, MAT_level)
        bcoeff_temp = bNsa(coeffRow, MAT_level)


        coeffRow = Math.Min(Increment / 5 - 4, 26)
        acoeffxs0rsps = aCurv(coeffRow, MAT_level)
        bcoeffxs0rsps = bCurv(coeffRow, MAT_level)

        'Calculate N at required deflection with specific thickness overlay
        X0 = acoeffxs0rsps * Curv ^ bcoeffxs0rsps



        ' The fatigue multiplier applies only below 50 mm; Aust2011AC passes 1.
        If Increment < 50 Then ncoeffxs0rsps = a_Fatigue Else ncoeffxs0rsps = 1

        Nreq0 = ncoeffxs0rsps * (X0 / acoeff_temp) ^ (1 / bcoeff_temp)

        ' A starting thickness that already carries the design traffic is returned as is, so this
        ' return is not held to 150 mm.
        If Nreq0 > a_designTraffic Then Return Increment

        ' Rows stay clamped beyond 150 mm, so the loop stops at the first step past 150 mm unless
        ' Nreq0 exceeded the design traffic earlier.
        While True
            Increment = Increment + 5

            coeffRow = Math.Min(Increment / 5 - 7, 23)
            acoeff_temp = aNsa(coeffRow, MAT_level)
            bcoeff_temp = bNsa(coeffRow, MAT_level)

            coeffRow = Math.Min(Increment / 5 - 4, 26)
            acoeffxs0rsps = aCurv(coeffRow, MAT_level)
            bcoeffxs0rsps = bCurv(coeffRow, MAT_level)

            'Calculate N at required deflection with specific thickness overlay
            X0 = acoeffxs0rsps * Curv ^ bcoeffxs0rsps


            If Increment < 50 Then ncoeffxs0rsps = a_Fatigue Else ncoeffxs0rsps = 1

            Nreq0 = ncoeffxs0rsps * (X0 / acoeff_temp) ^ (1 / bcoeff_temp)

            If Nreq0 <= a_designTraffic Then
                If Increment > 150 Then Exit While
            Else
                Exit While
            End If
        End While

        ' A loop that went past 150 mm reports 150.
        If Increment > 150 Then Return 150
        Return Increment

    End Function
    ''' <summary>
    ''' At each 5 mm step, compares the allowable traffic of the current row (Max) with that of the
    ''' row one step thinner (Min). It stops once Max is at least Min and above the design traffic,
    ''' or once the thickness passes 150 mm.
    ''' </summary>
    Public Shared Function OVcurMax(ByRef a_WMAPT, ByRef a_designTraffic, ByRef a_OVMin, ByRef a_Curv, ByRef a_D200Mill, ByRef a_Mild, ByRef a_Fatigue)
        'This function calculates the required overlay thickness based on
        'curvature.
        Dim Ovincrement, IncrTest As Object
        Dim coeffRow As Short
        Dim aCoeffNsaMin, bCoeffNsaMin, aCoeffCurvMin, bCoeffCurvMin

        Dim aCoeffNsaMax, bCoeffNsaMax, aCoeffCurvMax, bCoeffCurvMax


        Dim Overlaycal_NsaRspsMin, Overlaycal_NsaRspsMax

        Dim Overlaycal_Nreq0Min, Overlaycal_Nreq0Max, ncoeffOverlaycal


        Dim Curv, X0

        ' A positive milling depth selects the milled curvature, as in OVcurMin.
        If a_Mild > 0 Then
            X0 = a_D200Mill
        Else
            X0 = a_Curv
        End If
        Curv = X0
        Dim MAT_level

        'Determine MAT level
        If a_OVMin > 40 Then
            Ovincrement = a_OVMin
        Else
            Ovincrement = 40
        End If
        'Get coefficients from parent material type Asphalt
        If a_WMAPT >= 15 And a_WMAPT <= 20 Then
            MAT_level = 1
        ElseIf a_WMAPT > 20 And a_WMAPT <= 25 Then
            MAT_level = 2
        ElseIf a_WMAPT > 25 And a_WMAPT <= 30 Then
            MAT_level = 3
        ElseIf a_WMAPT > 30 And a_WMAPT <= 35 Then
            MAT_level = 4
        Else
            MAT_level = 5
        End If

        ' Before the loop, Min and Max read the same row, because the extra Math.Min changes
        ' nothing once coeffRow is at most 23. Both N values are therefore equal, and the first
        ' test reduces to N > design traffic.
        coeffRow = Math.Min(Ovincrement / 5 - 7, 23)
        aCoeffNsaMin = aNsa(coeffRow, MAT_level)
        bCoeffNsaMin = bNsa(coeffRow, MAT_level)

        aCoeffNsaMax = aNsa(Math.Min(coeffRow, 23), MAT_level)
        bCoeffNsaMax = bNsa(Math.Min(coeffRow, 23), MAT_level)


        coeffRow = Math.Min(Ovincrement / 5 - 4, 26)
        aCoeffCurvMin = aCurv(coeffRow, MAT_level)
        bCoeffCurvMin = bCurv(coeffRow, MAT_level)

        aCoeffCurvMax = aCurv(Math.Min(coeffRow, 26), MAT_level)
        bCoeffCurvMax = bCurv(Math.Min(coeffRow, 26), MAT_level)

        Overlaycal_NsaRspsMin = aCoeffCurvMin * X0 ^ bCoeffCurvMin

        Overlaycal_NsaRspsMax = aCoeffCurvMax * X0 ^ bCoeffCurvMax

        If Ovincrement < 50 Then ncoeffOverlaycal = a_Fatigue Else ncoeffOverlaycal = 1
        Overlaycal_Nreq0Min = ncoeffOverlaycal * (Overlaycal_NsaRspsMin / aCoeffNsaMin) ^ (1 / bCoeffNsaMin)
        Overlaycal_Nreq0Max = ncoeffOverlaycal * (Overlaycal_NsaRspsMax / aCoeffNsaMax) ^ (1 / bCoeffNsaMax)

        IncrTest = 0


        ' A sufficient starting thickness is returned at once; this is 40 when a_OVMin was below
        ' 40.
        If Overlaycal_Nreq0Max >= Overlaycal_Nreq0Min And Overlaycal_Nreq0Max > a_designTraffic Then Return Ovincrement

        Do

            Ovincrement = Ovincrement + 5

            coeffRow = Math.Min(Ovincrement / 5 - 7, 23)
            ' Min reads the row one step thinner than Max, so at 45 mm that is Nsa row 1 and Curv
            ' row 4. Past 150 mm both rows clamp, leaving Min on Nsa 22 / Curv 25 and Max on 23 /
            ' 26.
            aCoeffNsaMin = aNsa(coeffRow - 1, MAT_level)
            bCoeffNsaMin = bNsa(coeffRow - 1, MAT_level)

            aCoeffNsaMax = aNsa(coeffRow, MAT_level)
            bCoeffNsaMax = bNsa(coeffRow, MAT_level)

            coeffRow = Math.Min(Ovincrement / 5 - 4, 26)
            aCoeffCurvMin = aCurv(coeffRow - 1, MAT_level)
            bCoeffCurvMin = bCurv(coeffRow - 1, MAT_level)

            aCoeffCurvMax = aCurv(coeffRow, MAT_level)
            bCoeffCurvMax = bCurv(coeffRow, MAT_level)

            Overlaycal_NsaRspsMin = aCoeffCurvMin * X0 ^ bCoeffCurvMin

            Overlaycal_NsaRspsMax = aCoeffCurvMax * X0 ^ bCoeffCurvMax

            If Ovincrement < 50 Then
                ncoeffOverlaycal = a_Fatigue
            Else
                ncoeffOverlaycal = 1
            End If
            Overlaycal_Nreq0Min = ncoeffOverlaycal * (Overlaycal_NsaRspsMin / aCoeffNsaMin) ^ (1 / bCoeffNsaMin)
            Overlaycal_Nreq0Max = ncoeffOverlaycal * (Overlaycal_NsaRspsMax / aCoeffNsaMax) ^ (1 / bCoeffNsaMax)

            ' IncrTest counts steps whose Max-row traffic falls below the design traffic; only
            ' whether it is zero matters at the end.
            If Overlaycal_Nreq0Max < a_designTraffic Then
                IncrTest = IncrTest + 1
            End If


        Loop Until Overlaycal_Nreq0Max >= Overlaycal_Nreq0Min And Overlaycal_Nreq0Max > a_designTraffic Or Ovincrement > 150

        ' Returns a_OVMin when no step fell short of the design traffic, 150 when the loop ran
        ' past 150 mm, and otherwise the step where the loop stopped.
        If IncrTest = 0 Then Return a_OVMin Else If Ovincrement > 150 Then Return 150 Else Return Ovincrement


    End Function
    ''' <summary>
    ''' Multiplies a_D0 by a temperature factor built from the ratio WMAPT / a_MAT and the asphalt
    ''' thickness. Below 25 mm there is no correction. Up to 300 mm, the quadratic factors of the
    ''' two neighbouring 25 mm rows are interpolated linearly, and from 300 mm the 300 mm row is
    ''' used alone. A ratio of 1 gives a factor of 1 at every thickness.
    ''' </summary>
    Public Shared Function AustTempCorrDefl(ByRef a_AsphaltThick, ByRef a_D0, ByRef a_MAT, ByRef a_WMAPT)

        'This function calculates the deflection temperature correction factor

        Dim aCoeffD0Lower, aCoeffD0Upper, bCoeffD0Lower, bCoeffD0Upper, aCoeffD0Max, bCoeffD0Max, TempCal
        Dim RatioMATWMAPT, D0Lower25, D0Upper25 As Double

        Dim matLevel, lower25, higher25
        Dim lowerThick As Short

        If a_MAT < a_WMAPT Then matLevel = 1 Else matLevel = 2

        If a_AsphaltThick < 25 Then Return a_D0

        ' Floors to the 25 mm row below: 60 mm gives lowerThick 50, rows 2 and 3, and a weight of
        ' (60 − 50) / 25 = 0.4 on row 3. For 275 to 299 mm the upper row is 12, the last filled
        ' row.
        lowerThick = Int(a_AsphaltThick / 25) * 25

        lower25 = lowerThick / 25
        higher25 = lower25 + 1
        Dim lowerTemp As Object = lowerThick
        Dim higherTemp As Object = lowerThick + 25

        ' The 0.1 floor keeps a zero or negative temperature from dividing by zero; such inputs
        ' give a large ratio and take the next branch.
        RatioMATWMAPT = a_WMAPT / Math.Max(CDbl(a_MAT), 0.1)

        ' For ratios above 2.5, recursive calls with a_D0 = 1, temperature 10 and WMAPT 24 and 25
        ' return the plain factors at ratios 2.4 and 2.5, always from column 1. These two points
        ' and (0, 0) go to MathFunctions.Extrap with the actual ratio. Recursion stops after one
        ' level because those ratios are not above 2.5.
        If RatioMATWMAPT > 2.5 Then

            D0Lower25 = AustTempCorrDefl(a_AsphaltThick, 1, 10, 24)
            D0Upper25 = AustTempCorrDefl(a_AsphaltThick, 1, 10, 25)

            TempCal = MathFunctions.Extrap(RatioMATWMAPT, {0, 2.4, 2.5}, {0, D0Lower25, D0Upper25})

        ElseIf a_AsphaltThick < 300 Then
            aCoeffD0Lower = aTempD0FWD(lower25, matLevel)
            aCoeffD0Upper = aTempD0FWD(higher25, matLevel)
            bCoeffD0Lower = bTempD0FWD(lower25, matLevel)
            bCoeffD0Upper = bTempD0FWD(higher25, matLevel)

            ' The factor is quadratic in (ratio − 1), so it equals 1 when the temperature equals
            ' WMAPT.
            D0Lower25 = 1 + aCoeffD0Lower * (RatioMATWMAPT - 1) ^ 2 + bCoeffD0Lower * (RatioMATWMAPT - 1)
            D0Upper25 = 1 + aCoeffD0Upper * (RatioMATWMAPT - 1) ^ 2 + bCoeffD0Upper * (RatioMATWMAPT - 1)

            TempCal = D0Lower25 + ((D0Upper25 - D0Lower25) * (a_AsphaltThick - lowerTemp) / (higherTemp - lowerTemp))
        Else

            aCoeffD0Max = aTempD0FWD(12, matLevel)
            bCoeffD0Max = bTempD0FWD(12, matLevel)
            TempCal = 1 + aCoeffD0Max * (RatioMATWMAPT - 1) ^ 2 + bCoeffD0Max * (RatioMATWMAPT - 1)

        End If

        ' The factor is applied to the input, so passing 1 returns the factor itself.
        Return TempCal * a_D0

    End Function
    ''' <summary>
    ''' Curvature counterpart of AustTempCorrDefl, with the same thresholds, recursion and
    ''' interpolation but reading aTempCurvFWD and bTempCurvFWD.
    ''' </summary>
    Public Shared Function AustTempCorrCurv(ByRef a_AsphaltThick, ByRef a_Curv, ByRef a_MAT, ByRef a_WMAPT)
        'This function calculates the curvature temperature correction factor
        Dim aCoeffCurvLower, aCoeffCurvUpper, bCoeffCurvLower, bCoeffCurvUpper, aCoeffCurvMax, bCoeffCurvMax, tempCal
        Dim ratioMATWMAPT, curvLower25, curvUpper25 As Double

        Dim matLevel
        Dim lowerThick As Short

        Dim clower25, chigher25
        Dim clowerTemp
        Dim chigherTemp


        If a_MAT < a_WMAPT Then matLevel = 1 Else matLevel = 2


        If a_AsphaltThick < 25 Then Return a_Curv


        ' Floors to the 25 mm row below, as in AustTempCorrDefl.
        lowerThick = Int(a_AsphaltThick / 25) * 25

        clower25 = lowerThick / 25
        chigher25 = clower25 + 1

        clowerTemp = lowerThick
        chigherTemp = lowerThick + 25

        ratioMATWMAPT = a_WMAPT / Math.Max(CDbl(a_MAT), 0.1)

        If ratioMATWMAPT > 2.5 Then


            curvLower25 = AustTempCorrCurv(a_AsphaltThick, 1, 10, 24)
            curvUpper25 = AustTempCorrCurv(a_AsphaltThick, 1, 10, 25)

            tempCal = MathFunctions.Extrap(ratioMATWMAPT, {0, 2.4, 2.5}, {0, curvLower25, curvUpper25})

        ElseIf a_AsphaltThick < 300 Then

            aCoeffCurvLower = aTempCurvFWD(clower25, matLevel)
            aCoeffCurvUpper = aTempCurvFWD(chigher25, matLevel)

            bCoeffCurvLower = bTempCurvFWD(clower25, matLevel)
            bCoeffCurvUpper = bTempCurvFWD(chigher25, matLevel)

            curvLower25 = 1 + aCoeffCurvLower * (ratioMATWMAPT - 1) ^ 2 + bCoeffCurvLower * (ratioMATWMAPT - 1)
            curvUpper25 = 1 + aCoeffCurvUpper * (ratioMATWMAPT - 1) ^ 2 + bCoeffCurvUpper * (ratioMATWMAPT - 1)

            tempCal = curvLower25 + ((curvUpper25 - curvLower25) * (a_AsphaltThick - clowerTemp)) / (chigherTemp - clowerTemp)

        Else

            aCoeffCurvMax = aTempCurvFWD(12, matLevel)

            bCoeffCurvMax = bTempCurvFWD(12, matLevel)

            tempCal = 1 + aCoeffCurvMax * (ratioMATWMAPT - 1) ^ 2 + bCoeffCurvMax * (ratioMATWMAPT - 1)
        End If

        Return tempCal * a_Curv
    End Function
    ''' <summary>
    ''' The scale is 1.1 at 0 mm and 1.1 + 0.115 − 0.0103 = 1.2047 at 100 mm.
    ''' </summary>
    Public Shared Function AustFig63(ByRef d0s, ByRef asphaltThick)

        'assumes that 'asphaltThick' is less than 300mm; assumes 'temperature' is set to 1
        Return d0s * (1.1 + 0.00115 * asphaltThick - 0.00000103 * asphaltThick ^ 2)

    End Function
    ''' <summary>
    ''' Returns 1.8 when tPreviousIRI is below 1.8 or tOverlay is outside (0, 80]. Otherwise it
    ''' scales the excess over 1.8 by (tempNum − 1.8) / 3.2; for example, 60 mm and 5.0 give tempNum
    ''' 2.44 and 1.8 + 3.2 / 3.2 × 0.64 = 2.44.
    ''' </summary>
    Public Shared Function AustFigD7(ByRef tOverlay, ByRef tPreviousIRI)

        If tPreviousIRI < 1.8 Or tOverlay <= 0 Or tOverlay > 80 Then Return 1.8

        ' Overlays under 40 mm count as 40, giving tempNum 3.08. At 80 mm tempNum is 1.8, so the
        ' result matches the 1.8 returned above 80 mm.
        Dim tempNum As Double = 4.36 - (0.032 * Math.Max(tOverlay, 40))

        Return 1.8 + (tPreviousIRI - 1.8) / 3.2 * (tempNum - 1.8)

    End Function

    ''' <summary>
    ''' The middle curve 0.7458 + 154.2102 × e^(−log10 N) holds from 770000 to 1e8. Outside it,
    ''' straight lines in log10 N continue from the boundary values with slopes 0.0517 and 0.4282
    ''' per decade, which equal the curve's own slopes there. Both value and slope are therefore
    ''' continuous, and 1e6 gives about 1.128 while 1e8 gives about 0.797.
    ''' </summary>
    Public Shared Function AustPart5Fig65(ByRef designTraffic) 'Green

        'Last Stage:  Design Deflection (34 / nn, E-MPa eqn for small nn)
        'Checks two different linear regions
        'see ELPRO_Aust.xlsm for how functions were derived

        Dim lg_designTraffic As Double = Math.Log10(designTraffic)
        Dim contDeflect As Object
        ' The recursive call gets exactly 1e8 or 770000, both of which take the middle branch.
        ' Zero traffic gives a log of negative infinity and an infinite result, which is why
        ' Aust2011AC tests zero before calling.
        If designTraffic > 1 * 10 ^ 8 Then
            contDeflect = 1 * 10 ^ 8
            Return AustPart5Fig65(contDeflect) - 0.0517 * (lg_designTraffic - 8)
        ElseIf designTraffic < 770000.0 Then
            contDeflect = 770000.0
            Return AustPart5Fig65(contDeflect) - 0.4282 * (lg_designTraffic - Math.Log10(770000.0))
        Else
            Return 0.7458 + 154.2102 * Math.Exp(-lg_designTraffic)
        End If
    End Function

    ''' <summary>
    ''' Corrects d0s for temperature, thickness and milling as Aust2011AC does and stores it in
    ''' designDeflection. It then returns the traffic that deflection supports from three fitted
    ''' pieces. Example: a corrected 2.0 falls in the last piece and gives 10 ^ (1.666 / 0.422) ≈
    ''' 8870.
    ''' </summary>
    Public Shared Function AustPart5Fig65Inv(ByRef asphaltThick, ByRef millingDepth, ByRef d0s, ByRef temperature, ByRef tWMAPT)


        'calls the following functions:
        'A) 'Generate_Data()
        'B) 'AustTempCorrDefl(a_AsphaltThick,  a_D0,  a_MAT, a_WMAPT)
        'C) 'AustFig63(d0s, asphaltThick)
        'D) 'MillD0(a_Milld, D0b)
        'E) 'AustPart5Fig65(designTraffic) - Green


        Call Generate_Data()

        Dim d0Mill As Double
        Dim d0Asphalt As Double = 1 * d0s


        d0Asphalt = AustTempCorrDefl(asphaltThick, d0Asphalt, temperature, tWMAPT)

        d0Asphalt = AustFig63(d0Asphalt, asphaltThick)

        ' The milled value differs only for a nonzero depth, and designDeflection takes it only
        ' for a positive depth.
        d0Mill = If(millingDepth <> 0, MillD0(millingDepth, d0Asphalt), d0Asphalt)

        If millingDepth > 0 Then designDeflection = d0Mill Else designDeflection = d0Asphalt

        ' Below the 1e8 value (about 0.797) the log-linear piece applies and gives about 10^8 at
        ' that boundary. Up to the 1e6 value (about 1.128) the power piece applies and gives about
        ' 1.04e6 at its top, close to the last piece there. Above 3.666 the result is 0.
        If designDeflection < AustPart5Fig65(1 * 10 ^ 8) Then
            Return 10 ^ ((designDeflection - 1.3216) / -0.06555)
        ElseIf designDeflection < AustPart5Fig65(1 * 10 ^ 6) Then
            Return ((designDeflection - 0.731) / 91.202) ^ -2.54841997961264
        ElseIf designDeflection > 3.666 Then
            Return 0
        Else
            Return 10 ^ ((designDeflection - 3.666) / -0.422)
        End If

    End Function
    ''' <summary>
    ''' Decays exponentially with WMAPT; for example, 25 gives 1448.8 × e^(−0.489) ≈ 888.
    ''' </summary>
    Public Shared Function AustFig612(ByRef WMAPT)

        Return 1448.8 * Math.Exp(-WMAPT / 51.1)

    End Function

    ''' <summary>
    ''' Returns exp((log10 N² − x12) / x13). With WMAPT 25, x12 ≈ 16.826 and x13 ≈ −15.626, so N =
    ''' 1e6 gives exp(−1.227) ≈ 0.293.
    ''' </summary>
    Public Shared Function AustFig62X(ByRef designTraffic, ByRef tWMAPT)
        'Last Stage:  Design Curvature (Temp/Thick Corrected; Max Corrected)
        'Central Limit page 15 Pavement Evaluation Report
        Dim x12 As Double = 12.5983 + 0.16911 * tWMAPT
        Dim x13 As Double = -11.76004 - 0.15465 * tWMAPT
        Dim lg_designTraffic As Double = Math.Log10(designTraffic)

        Return Math.Exp((lg_designTraffic ^ 2 - x12) / x13)
    End Function

    ''' <summary>
    ''' Inverts AustFig62X by solving log10 N² = x12 + x13 × ln(curvature), so 0.293 at WMAPT 25
    ''' returns about 1e6.
    ''' </summary>
    Public Shared Function AustFig62XInv(ByRef designCurvature, ByRef tWMAPT)

        Dim x12 As Double = 12.5983 + 0.16911 * tWMAPT
        Dim x13 As Double = -11.76004 - 0.15465 * tWMAPT

        Dim naturalSqrt As Double = x12 + x13 * Math.Log(designCurvature)
        Dim tempVal As Double


        ' When the right-hand side is negative there is no real root, so the exponent becomes 1
        ' and the result is 10.
        If naturalSqrt < 0 Then
            tempVal = 1
        Else
            tempVal = Math.Sqrt(naturalSqrt)
        End If

        Return 10 ^ tempVal

    End Function


    ''' <summary>
    ''' Applies the same corrections as Aust2011AC and writes the milled deflection and curvature
    ''' back through d0s_am and curv_am. It then evaluates, for the given overlay's rows, the
    ''' allowable-traffic expression that OVcurMin uses with no fatigue factor. With no overlay it
    ''' returns the deflection-based AustPart5Fig65Inv result instead.
    ''' </summary>
    Public Shared Function Aust2011ACInv(ByRef asphaltOverlay, ByRef asphaltThick, ByRef millingDepth, ByRef d0s, ByRef d200s, ByRef temperature, ByRef tWMAPT, ByRef overlayShape, ByRef overlayReflection, ByRef d0s_am, ByRef curv_am, Optional ByRef curvCheck = Nothing)

        'attempts to calculate required overlay thickness in mm

        If IsNothing(curvCheck) Then curvCheck = False

        Dim cMill, d0Correct, d0Asphalt As Double
        Dim curve As Double
        ' This local hides the shared calcType field, which is left untouched here.
        Dim calcType As Short


        Generate_Data()
        d0Correct = 1 * d0s
        d0Correct = ELPRO_Aust.AustTempCorrDefl(asphaltThick, d0Correct, temperature, tWMAPT)

        ' Curvature is D0 − D200, floored at 0.001 so that a D200 at or above D0 still gives a
        ' positive base for the power terms.
        cMill = 1 * Math.Max(CDbl(d0s - d200s), 0.001)
        cMill = AustTempCorrCurv(asphaltThick, cMill, temperature, tWMAPT)

        d0Asphalt = AustFig63(d0Correct, asphaltThick)

        d0s_am = If(millingDepth <> 0, MillD0(millingDepth, d0Asphalt), d0Asphalt)
        curv_am = If(millingDepth <> 0, MillD200(millingDepth, cMill), cMill)

        ' Only a positive milling depth selects the milled curvature.
        curve = If(millingDepth > 0, curv_am, cMill)


        ' d0s_am and curv_am are already written before this early return.
        If asphaltOverlay = 0 Then

            Return AustPart5Fig65Inv(asphaltThick, millingDepth, d0s, temperature, tWMAPT)

        ElseIf tWMAPT >= 15 And tWMAPT <= 20 Then
            calcType = 1
        ElseIf tWMAPT > 20 And tWMAPT <= 25 Then
            calcType = 2
        ElseIf tWMAPT > 25 And tWMAPT <= 30 Then
            calcType = 3
        ElseIf tWMAPT > 30 And tWMAPT <= 35 Then
            calcType = 4
        Else
            calcType = 5
        End If

        ' The row comes from the thickness and is held to rows 1 to 23, so overlays under 40 mm
        ' use the 40 mm row and overlays over 150 mm use the 150 mm row.
        Dim MAT_level As Short = Math.Min(Math.Max(CDbl(asphaltOverlay) / 5 - 7, 1), 23)


        Dim aCoeffNsa As Double = aNsa(MAT_level, calcType)

        Dim bCoeffNsa As Double = bNsa(MAT_level, calcType)


        ' The Curv row is the Nsa row plus 3, matching thickness / 5 − 4; a 60 mm overlay reads
        ' Nsa row 5 and Curv row 8.
        Dim aCoeffCurv As Double = aCurv(MAT_level + 3, calcType)

        Dim bCoeffCurv As Double = bCurv(MAT_level + 3, calcType)

        ' Holds the allowable traffic N = (aCurv × curve ^ bCurv / aNsa) ^ (1 / bNsa), not a
        ' thickness.
        Dim NsaoverlayThick As Double = (aCoeffCurv * curve ^ bCoeffCurv / aCoeffNsa) ^ (1 / bCoeffNsa)


        ' With curvCheck, the result is held to the traffic AustFig62XInv allows for this
        ' curvature.
        If curvCheck Then
            Return Math.Min(NsaoverlayThick, AustFig62XInv(curve, tWMAPT))
        Else
            Return NsaoverlayThick
        End If
    End Function

    ''' <summary>
    ''' Corrected, milled deflection gives a deflection-based thickness through AustPart5Fig65 and
    ''' Ovdef. That thickness is scaled for WMAPT, rounded up to 5 mm, and raised to at least 40 mm
    ''' and to the shape and reflection thicknesses. OVcurMin and OVcurMax then check it against
    ''' curvature. Milled values go back through d0s_am and curv_am.
    ''' </summary>
    Public Shared Function Aust2011AC(ByRef designTraffic, ByRef asphaltThick, ByRef millingDepth, ByRef d0s, ByRef d200s, ByRef temperature, ByRef tWMAPT, ByRef overlayShape, ByRef overlayReflection, Optional ByRef d0s_am = Nothing, Optional ByRef curv_am = Nothing, Optional ByRef curvCheck = Nothing)
        '1) Design Deflection
        '2) Overlay with Milling

        If IsNothing(curvCheck) Then curvCheck = False


        Dim cMill, d0Correct, d0Asphalt As Double


        Call Generate_Data()


        d0Correct = 1 * d0s


        d0Correct = AustTempCorrDefl(asphaltThick, d0Correct, temperature, tWMAPT)

        cMill = 1 * Math.Max(CDbl(d0s - d200s), 0.001)
        cMill = AustTempCorrCurv(asphaltThick, cMill, temperature, tWMAPT)

        d0Asphalt = AustFig63(d0Correct, asphaltThick)

        d0s_am = If(millingDepth <> 0, MillD0(millingDepth, d0Asphalt), d0Asphalt)

        'only used if  a_Milld > 0 in 'Ovcurmin' and 'OvCurMax' else just the initial value 'a_curve'
        curv_am = If(millingDepth <> 0, MillD200(millingDepth, cMill), cMill)

        ' Zero traffic skips the calculation and reports 150 for both thicknesses.
        If designTraffic = 0 Then

            resultThin = 150
            resultThick = 150

        Else

            designDeflection = AustPart5Fig65(designTraffic)

            ' Ovdef uses d0s_am when millingDepth is positive and d0Asphalt otherwise.
            overlayRequired = Ovdef(designDeflection, d0Asphalt, d0s_am, millingDepth,
                                    designTraffic, tWMAPT)

            ' The quadratic WMAPT adjustment equals 1.0 at WMAPT 25 (0.635 + 0.1075 + 0.2575).
            overlayAdjustFactor = 0.635 + 0.000172 * tWMAPT ^ 2 + 0.0103 * tWMAPT
            overlayAdjusted = overlayRequired * overlayAdjustFactor
            ' Rounds up to the next 5 mm, so 23.8 becomes 25. Because 0.999 rather than 1 is
            ' added, a value less than 0.005 mm above a multiple of 5 stays on it; for example,
            ' 25.004 gives 25.
            overlayAdjusted = Int(overlayAdjusted / 5 + 0.999) * 5

            ' Zero is reported only when deflection needs no overlay and, with curvCheck, the
            ' milled curvature is below the AustFig62X limit for this traffic.
            If overlayAdjusted = 0 And (If(curvCheck, curv_am < AustFig62X(designTraffic, tWMAPT), True)) Then

                initialOverlay = 0
                resultThin = 0
                resultThick = 0

            Else

                ' Math.Round rounds halves to even here, so 42.5 mm becomes 40 and 47.5 mm becomes
                ' 50.
                initialOverlay = 5 * Math.Round(Math.Max(40, Math.Max(CDbl(overlayShape), Math.Max(CDbl(overlayReflection), overlayAdjusted))) / 5, 0)

                ' cMill is the unmilled corrected curvature. OVcurMin and OVcurMax switch to
                ' curv_am themselves when millingDepth is positive.
                resultThin = OVcurMin(tWMAPT, designTraffic, initialOverlay, cMill, curv_am,
                                  millingDepth, 1)

                resultThick = OVcurMax(tWMAPT, designTraffic, resultThin, cMill, curv_am, millingDepth, 1)

            End If
        End If


        Return resultThin

    End Function
    ''' <summary>
    ''' Scales the deflection only by AustFig63 at 0 mm (×1.1), with no temperature correction. The
    ''' thickness is −404 × ln(traffic deflection / design deflection), rounded to 5 mm. Example:
    ''' d0s 1.5 and traffic 1e6 give 1.65 against about 1.128, ln 0.684 ≈ −0.380, which is 153.6 and
    ''' rounds to 155 mm.
    ''' </summary>
    Public Shared Function Aust2011Gran(ByRef designTraffic, ByRef d0s)
        'Final output: thickness of granular (mm)


        Call Generate_Data()

        ' This local hides the shared designDeflection field, which this function leaves
        ' untouched.
        Dim designDeflection As Double
        Dim d0Correct As Double = 1 * d0s
        Dim trafficDeflection As Double

        designDeflection = AustFig63(d0Correct, 0)
        trafficDeflection = AustPart5Fig65(designTraffic)

        If designDeflection <= trafficDeflection Then
            Return 0
        Else
            Return 5 * Math.Round(-404 * Math.Log(trafficDeflection / designDeflection) / 5, 0)
        End If
    End Function
End Class

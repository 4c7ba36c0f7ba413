Imports Xunit
Imports Common.lanneRio

' OLE colours: r + 256 g + 65536 b. Palette: Firebrick (178,34,34), Orange (255,165,0), Gold (255,215,0),
' LawnGreen (124,252,0), Green (0,128,0).
Public Class ColourTests
    Public Sub New()
        Colours.setupColours()
    End Sub

    <Fact> Public Sub PaletteIndexAndRainbow()
        Assert.Equal(55295L, Colours.indexColour(4))          ' Gold 255 + 215 * 256
        Assert.Equal(16777215L, Colours.indexColour(0))       ' White
        Assert.Equal(2237106L, Colours.indexColour(99))       ' unknown index -> Firebrick
        Assert.Equal(16776960L, Colours.rainbowColour(0.5))   ' 6.0 -> (0,255,255)
        ' 0.3 * 12 = 3.6: (127,255,0) to (0,255,0) at 60 % -> r = 127 - 76.2 = 50.8 -> 51
        Assert.Equal(65331L, Colours.rainbowColour(0.3))
    End Sub

    <Fact> Public Sub ScaleColourBandsOrdersAndLimits()
        ' 6 in 0..10 -> 0.6 * 4 = 2.4: Orange to Gold at 40 %, g = 165 + 20 = 185 -> 255 + 185 * 256
        Assert.Equal(47615L, Colours.scaleColour(6, 0, 10, 2))
        Assert.Equal(47615L, Colours.scaleColour(4, 0, 10, -1))    ' reversed: (4 - 10) / (0 - 10) = 0.6
        Assert.Equal(64636L, Colours.scaleColour(10, 0, 10, 2))    ' exactly 4 -> LawnGreen
        Assert.Equal(32768L, Colours.scaleColour(11, 0, 10, 2))    ' above -> Green
        Assert.Equal(0L, Colours.scaleColour(-1, 0, 10, 2))        ' below -> black
        Assert.Equal(0L, Colours.scaleColour(5, 3, 3, 2))          ' empty range -> black
        Assert.Equal(42495L, Colours.scaleColour(0.5, 0, 2, 1))    ' order 1: 0.5 -> 2.0 -> Orange
        Assert.Equal(42495L, Colours.scaleColour(1.5, 0, 2, 1))    ' (1.5 - 2) / (1 - 2) = 0.5
        ' log 10 in 1..1000 -> 1/3 * 4 = 1.333: Firebrick to Orange at 33.3 % -> (204,78,23)
        Assert.Equal(204L + 78 * 256 + 23 * 65536, Colours.scaleColour(10, 1, 1000, 2, True))
        ' expanded: 0.6 * 7 = 4.2: Firebrick to Orange at 20 % -> (193.4, 60.2, 27.2) -> (193,60,27)
        Assert.Equal(193L + 60 * 256 + 27 * 65536, Colours.scaleColour(6, 0, 10, 2, False, True))
    End Sub

    <Fact> Public Sub LightDarkBlendsToBlackOrWhite()
        Dim grey = RGB(100, 100, 100)
        Assert.Equal(CLng(RGB(50, 50, 50)), Colours.lightDarkColour(grey, 0.25))    ' 100 * 0.25 / 0.5
        Assert.Equal(CLng(RGB(178, 178, 178)), Colours.lightDarkColour(grey, 0.75)) ' 255 - 155 * 0.5 = 177.5 -> 178
    End Sub
End Class

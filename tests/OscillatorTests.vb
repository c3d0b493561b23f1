Imports TechAnal

Public Class OscillatorTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    <Fact>
    Public Sub IchimokuOfASteadyRise()
        ' Over N days the mid-price lies 5 * (N - 1) below the close.
        WriteSteadyRise()
        Dim chart = OpenChart(New SelIchimoku, "9", "26", "52")

        Assert.IsType(Of DrwIchimoku)(chart)
        Assert.Equal(-9999, Tempor.Tnk(8))
        Assert.Equal(-9999, Tempor.SP1(51))
        Assert.Equal(-9999, Tempor.SP2(77))
        Assert.Equal(2600, Tempor.TPN(134))
        Assert.Equal(-9999, Tempor.TPN(135))
        Assert.Equal("2560.0", Box(chart, 7))
        Assert.Equal("2475.0", Box(chart, 8))
        Assert.Equal("2257.5", Box(chart, 9))
        Assert.Equal("2085.0", Box(chart, 10))
    End Sub

    <Fact>
    Public Sub MomentumOfARiseThatSpeedsUp()
        ' 10 yen a day up to day 100, 20 yen a day after it.
        WriteStock(Line(160, 1000, 10).Select(Function(c, k) If(k < 100, c, c + 10 * (k - 99))).ToArray())
        Dim chart = OpenChart(New SelMomentum, "10")

        Assert.IsType(Of DrwMomentum)(chart)
        Assert.Equal(-9999, Tempor.Mom(10))
        Assert.Equal(100, Tempor.Mom(11))
        Assert.Equal(150, Tempor.Mom(105))
        Assert.Equal("200.0", Box(chart, 8))
    End Sub

    <Fact>
    Public Sub MomentumOfASteadyRiseKeepsItsPanel()
        ' Every momentum is 100: the panel spans a yen either side of it.
        WriteStock(Line(160, 1000, 10))
        OpenChart(New SelMomentum, "10")

        Assert.Equal({99, 101}, {DrwAxe.Zmin, DrwAxe.Zmax})
    End Sub

    <Fact>
    Public Sub StochasticsOfASteadyRise()
        ' The close stands 85 yen above the 9-day low in a 90-yen range.
        WriteSteadyRise()
        Dim chart = OpenChart(New SelStochastics, "9", "3", "3")

        Assert.IsType(Of DrwStochastics)(chart)
        Assert.Equal(-9999, Tempor.PCK(8))
        Assert.Equal(-9999, Tempor.PCD(10))
        Assert.Equal(-9999, Tempor.SD(12))
        Assert.Equal(8500 / 90, Tempor.SD(13), 3)
        Assert.Equal("94.4", Box(chart, 7))
        Assert.Equal("94.4", Box(chart, 8))
        Assert.Equal("94.4", Box(chart, 9))
    End Sub

    <Fact>
    Public Sub StochasticsCarryThroughAFlatSpell()
        ' From day 30 on the close stays at 1300: from day 38 the 9-day range is 0.
        WriteStock(Line(160, 1000, 10).Select(Function(c) Math.Min(c, 1300.0!)).ToArray())
        Dim chart = OpenChart(New SelStochastics, "9", "3", "3")

        Assert.Equal(100, Tempor.PCK(160), 3)
        Assert.Equal(100, Tempor.PCD(160), 3)
        Assert.Equal("100.0", Box(chart, 9))
    End Sub

    <Fact>
    Public Sub VolRatioOfAlternatingDays()
        WriteAlternatingDays()
        Dim chart = OpenChart(New SelVolRatio, "24", "14")

        Assert.IsType(Of DrwVolRatio)(chart)
        Assert.Equal(-9999, Tempor.VR(24))
        Assert.Equal(300, Tempor.VR(25), 3)
        Assert.Equal(-9999, Tempor.RSI(14))
        Assert.Equal(200 / 3, Tempor.RSI(15), 3)
        Assert.Equal("300.0", Box(chart, 8))
        Assert.Equal("66.7", Box(chart, 9))
    End Sub

End Class

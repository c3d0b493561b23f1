Imports TechAnal

Public Class RatioTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    <Fact>
    Public Sub RankCorrelationGivesTiedClosesTheirMeanRank()
        ' The zigzag up to day 151, then nine closes with ranks 1, 2.5, 2.5, 5, 5, 5, 7, 8, 9.
        WriteStock(Enumerable.Range(1, 160).Select(Function(d) ZigzagThenTied(d)).ToArray())
        Dim chart = OpenChart(New SelRnkCorInd, "9", "26")

        Assert.IsType(Of DrwRnkCorInd)(chart)
        Assert.Equal(-9999, Tempor.Cr0(8))
        Assert.Equal(-9999, Tempor.Cor(25))
        Assert.Equal(100, Tempor.Cr0(40), 3)
        Assert.Equal(-100, Tempor.Cr0(60), 3)
        ' Both rank lists deviate from their mean 5 by sums of squares 60 and 57.5, and together by 57.5.
        Assert.Equal(100 * Math.Sqrt(57.5 / 60), Tempor.Cr0(160), 3)
        Assert.Equal("97.9", Box(chart, 8))
    End Sub

    Private Shared Function ZigzagThenTied(ByVal d As Integer) As Single
        Dim tied() As Single = {10, 20, 20, 30, 30, 30, 40, 50, 60}
        Return If(d <= 151, If(d <= 40, 1000 + 10 * d, If(d <= 80, 1800 - 10 * d, 200 + 10 * d)), 1500 + tied(d - 152))
    End Function

    <Fact>
    Public Sub ShinoharaRatiosOfASteadyRise()
        ' Down 10 yen a day to day 39, then up 10 yen a day; each day opens 4 under its close, with
        ' its high 6 above and its low 20 under. In the rise each day's high is 16 above the close
        ' before and its low 10 under it; the mid-price before lies 23 under the high, 3 over the low.
        Dim closes = Enumerable.Range(1, 160).Select(Function(d) CSng(If(d < 40, 1400 - 10 * d, 600 + 10 * d))).ToArray()
        WriteStock(closes, closes.Select(Function(c) c + 6).ToArray(), closes.Select(Function(c) c - 20).ToArray(),
                   closes.Select(Function(c) c - 4).ToArray())
        Dim chart = OpenChart(New SelShinohara, "26")

        Assert.IsType(Of DrwShinohara)(chart)
        Assert.Equal(-9999, Tempor.AR(25))
        Assert.Equal(-9999, Tempor.BR(26))
        Assert.Equal(-9999, Tempor.Fuk1(40))
        Assert.Equal(-9999, Tempor.Shu2(112))
        Assert.Equal(62.5, Tempor.AR(160), 3)
        Assert.Equal(160, Tempor.BR(160), 3)
        Assert.Equal(2300 / 3, Tempor.Shu2(160), 2)
        Assert.Equal("62.5", Box(chart, 8))
        Assert.Equal("160.0", Box(chart, 9))
        Assert.Equal("766.7", Box(chart, 10))
        Assert.Equal("766.7", Box(chart, 14))
    End Sub

End Class

Imports TechAnal

Public Class SignalTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    <Fact>
    Public Sub OnBalanceVolumeAddsUpDaysAndKeepsUnchangedOnes()
        WriteAlternatingDays(flatEnd:=True)
        Dim chart = OpenChart(New SelOnBalVol)

        Assert.IsType(Of DrwOnBalVol)(chart)
        Assert.Equal(0, Tempor.OBV(1))
        Assert.Equal(2000, Tempor.OBV(3))
        Assert.Equal(158000, Tempor.OBV(159))
        Assert.Equal("158000", Box(chart, 8))
    End Sub

    <Fact>
    Public Sub ParabolicFlipsAtATopAndABottom()
        WriteZigzag()
        Dim chart = OpenChart(New SelParabo, "0.02", "0.2")

        Assert.IsType(Of DrwParabo)(chart)
        Assert.Equal(-9999, Tempor.Sar(1))
        Assert.Equal(1005, Tempor.Sar(2))
        Dim flips = Enumerable.Range(1, 160).Where(Function(d) Tempor.Sec(d) = 1).ToArray()
        Assert.Equal(2, flips.Length)
        ' The sell flip starts the falling trend at the top's high, the buy flip the rising one at
        ' the bottom's low.
        Assert.InRange(flips(0), 41, 45)
        Assert.Equal(1405, Tempor.Sar(flips(0)))
        Assert.InRange(flips(1), 81, 85)
        Assert.Equal(995, Tempor.Sar(flips(1)))
        Assert.Equal(Format(Tempor.Sar(160), "######.0"), Box(chart, 8))
    End Sub

    <Fact>
    Public Sub PercentROfARiseAfterAFall()
        ' On the last day the close stands 5 yen under the 14-day high in a 140-yen range.
        WriteZigzag()
        Dim chart = OpenChart(New SelPcROscil, "14")

        Assert.IsType(Of DrwPcROscil)(chart)
        Assert.Equal(-9999, Tempor.Pcr(13))
        Assert.Equal(-500 / 140, Tempor.Pcr(160), 3)
        Assert.Equal("-3.6", Box(chart, 7))
    End Sub

    <Fact>
    Public Sub PercentRPanelWithoutAValueSpansTheWholeScale()
        ' A 161-day %R on 160 days has no value.
        WriteZigzag()
        OpenChart(New SelPcROscil, "161")

        Assert.Equal({-100, 0}, {DrwAxe.Zmin, DrwAxe.Zmax})
    End Sub

    <Fact>
    Public Sub PsychologicalLineOfAlternatingDays()
        WriteAlternatingDays()
        Dim chart = OpenChart(New SelPsycol, "12")

        Assert.IsType(Of DrwPsycol)(chart)
        Assert.Equal(-9999, Tempor.Psy(12))
        Assert.Equal(50, Tempor.Psy(13))
        Assert.Equal("50.0", Box(chart, 7))
    End Sub

    <Fact>
    Public Sub RateOfChangeOfARiseAfterAFall()
        WriteZigzag()
        Dim chart = OpenChart(New SelRateChange, "12")

        Assert.IsType(Of DrwRateChange)(chart)
        Assert.Equal(-9999, Tempor.ROC(12))
        Assert.Equal(100 * 120 / 1010, Tempor.ROC(13), 3)
        Assert.Equal(-1200 / 132, Tempor.ROC(60), 3)
        Assert.Equal("7.1", Box(chart, 8))
    End Sub

    <Fact>
    Public Sub RateOfChangeChartDrawsAWindowOfFewPoints()
        ' Closes rising 1 yen a day from 1001: over the newest 150 days the ROC stays near 1 %.
        WriteStock(Line(160, 1000, 1))
        Dim chart = OpenChart(New SelRateChange, "12")

        Assert.IsType(Of DrwRateChange)(chart)
        Assert.Equal(100 * 12 / 1148, Tempor.ROC(160), 3)
        Assert.Equal("1.0", Box(chart, 8))
    End Sub

    <Fact>
    Public Sub RsiCarriesThroughAFlatSpell()
        ' Unchanged from day 120 on: from day 134 no close moves in 14 days.
        WriteZigzag(flatFrom:=120)
        Dim chart = OpenChart(New SelRelStrInd, "14")

        Assert.IsType(Of DrwRelStrInd)(chart)
        Assert.Equal(-9999, Tempor.RSI(14))
        Assert.Equal(100, Tempor.RSI(15))
        Assert.Equal(0, Tempor.RSI(60))
        Assert.Equal(100, Tempor.RSI(160))
        Assert.Equal("100.0", Box(chart, 8))
    End Sub

End Class

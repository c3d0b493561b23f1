Imports TechAnal

Public Class MovingAverageTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    <Fact>
    Public Sub EnvelopeBandsOfASteadyRise()
        WriteStock(Line(160, 1000, 10))
        Dim chart = OpenChart(New SelEnvelope, "25", "3", "5")

        Assert.IsType(Of DrwEnvelope)(chart)
        Assert.Equal(-9999, MovAve.MAV(24))
        Assert.Equal("2480.0", Box(chart, 8))
        Assert.Equal("2554.4", Box(chart, 9))
        Assert.Equal("2356.0", Box(chart, 12))
    End Sub

    <Fact>
    Public Sub EnvelopeDialogRefusesAnOuterBandInsideTheInner()
        Dim dialog As New SelEnvelope
        dialog.Show()
        dialog.TextBox3.Text = "2"
        Click(dialog)
        Assert.True(dialog.Visible)
        Assert.Empty(Application.OpenForms.OfType(Of Meigara))
    End Sub

    <Fact>
    Public Sub KairisenDistancesOfASteadyRise()
        WriteStock(Line(160, 1000, 10))
        Dim chart = OpenChart(New SelKairisen, "5", "25")

        Assert.IsType(Of DrwKairisen)(chart)
        Assert.Equal(-9999, MovAve.SMKR(4))
        Assert.Equal(-9999, Tempor.Bal(24))
        ' Day 160 closes at 2600; its 5-day mean is 2580 and its 25-day mean 2480.
        Assert.Equal(100 * 20 / 2580, MovAve.SMKR(160), 3)
        Assert.Equal(100 * 120 / 2480, MovAve.MKR(160), 3)
        Assert.Equal("2580.0", Box(chart, 8))
        Assert.Equal("4.8", Box(chart, 11))
        Assert.Equal("-4.06", Box(chart, 12))
    End Sub

    <Fact>
    Public Sub MacdOfASteadyRiseIsConstant()
        ' On closes rising 10 yen a day an N-day exponential mean lags the close by 10 * (N - 1) / 2.
        WriteStock(Line(160, 1000, 10))
        Dim chart = OpenChart(New SelMACD, "12", "26", "9")

        Assert.IsType(Of DrwMACD)(chart)
        Assert.Equal(-9999, MovAve.Mav1(11))
        Assert.Equal(-9999, MovAve.MACD(25))
        Assert.Equal(70, MovAve.MACD(26), 3)
        Assert.Equal(-9999, MovAve.Sig(33))
        Assert.Equal(70, MovAve.Sig(34), 3)
        Assert.Equal("2545.0", Box(chart, 8))
        Assert.Equal("70.0", Box(chart, 10))
        Assert.Equal("70.0", Box(chart, 11))
    End Sub

    <Fact>
    Public Sub DirMovOfASteadyRise()
        ' Each day is 10 yen above the day before with a range of 10: +DM 10, -DM 0, true range 15.
        Dim closes = Line(160, 1000, 10)
        WriteStock(closes, closes.Select(Function(c) c + 5).ToArray(), closes.Select(Function(c) c - 5).ToArray())
        Dim chart = OpenChart(New SelDirMov, "14")

        Assert.IsType(Of DrwDirMov)(chart)
        Assert.Equal(-9999, Tempor.Pdi(14))
        Assert.Equal(200 / 3, Tempor.Pdi(15), 3)
        Assert.Equal(-9999, Tempor.Adx(27))
        Assert.Equal(100, Tempor.Adx(28), 3)
        Assert.Equal(-9999, Tempor.Adxr(41))
        Assert.Equal(100, Tempor.Adxr(42), 3)
        Assert.Equal("66.67", Box(chart, 8))
        Assert.Equal(".00", Box(chart, 9))
        Assert.Equal("PDI", chart.Controls("Label8").Text)
        Assert.Equal("MDI", chart.Controls("Label9").Text)
    End Sub

    <Fact>
    Public Sub DirMovCarriesItsValuesThroughAFlatSpell()
        ' Flat closes from day 31 on leave no true range in the 14 days up to day 44 and later.
        Dim closes = Line(160, 1000, 10).Select(Function(c) Math.Min(c, 1300.0!)).ToArray()
        WriteStock(closes)
        OpenChart(New SelDirMov, "14")

        Assert.Equal(100, Tempor.Pdi(43), 3)
        Assert.Equal(100, Tempor.Pdi(160), 3)
        Assert.Equal(0, Tempor.Mdi(160), 3)
    End Sub

    <Fact>
    Public Sub SpwaveTurnsAtATopAfterAFiveFromHundredFall()
        ' 100 days up 10 yen a day to 2000, then 60 days down: the close first lies 5 % under the
        ' top on day 110.
        Dim closes = Enumerable.Range(1, 160).Select(Function(d) CSng(If(d <= 100, 1000 + 10 * d, 3000 - 10 * d))).ToArray()
        WriteStock(closes)
        Dim chart = OpenChart(New SelSpwave, "25", "75", "5")

        Assert.IsType(Of DrwSpwave)(chart)
        Assert.Equal(2, SPWave.Ntnt)
        Assert.Equal({1, 100, 160}, SPWave.Imnx.Skip(1))
        Assert.Equal(0, Tempor.ind0)
        Assert.Equal(100 * 990 / 1010, SPWave.SP(100), 3)
        Assert.Equal(-30, SPWave.SP(160), 3)
        Assert.Equal("-30.00", Box(chart, 7))
    End Sub

    <Fact>
    Public Sub TurningPointsNeedTheWholeTurn()
        ' A first fall of 10 % from day 1, a rise of 4 % that makes no turn, then a rise of 6 %.
        Dim closes = Enumerable.Range(1, 160).Select(Function(d) CSng(If(d <= 10, 1000 - 10 * d,
            If(d <= 14, 900 + 9 * (d - 10), If(d <= 20, 936 - 9 * (d - 14), 882 + 10 * (d - 20)))))).ToArray()
        WriteStock(closes)
        OpenChart(New SelSpwave, "25", "75", "5")

        Assert.Equal(1, Tempor.ind0)
        Assert.Equal({1, 20, 160}, SPWave.Imnx.Skip(1))
    End Sub

    <Fact>
    Public Sub SpwaveOfAFlatStockKeepsItsPanels()
        ' The close stays at 1000: the SP wave and the market momentum stay at 0.
        WriteStock(Enumerable.Repeat(1000!, 160).ToArray(), Enumerable.Repeat(1005!, 160).ToArray(), Enumerable.Repeat(995!, 160).ToArray())
        OpenChart(New SelSpwave, "25", "75", "5")

        Assert.Equal({-1, 1, -1, 1}, {DrwAxe.Wmin, DrwAxe.Wmax, DrwAxe.Umin, DrwAxe.Umax})
    End Sub

End Class
